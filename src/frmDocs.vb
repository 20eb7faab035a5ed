Option Strict Off
Option Explicit On
Imports System.IO
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

''' <summary>
''' Document browser. The tree holds the categories of CONFIG\CAT.CFG with their part numbers from
''' CONFIG\Categories\*.TXT; with View > BOM Tree checked each part also opens into its BOM. Node
''' Name is the category or part key, node Text the category or "P/N, description". Selecting a
''' part shows one button per document type it has; a click opens the document (edit if allowed,
''' right-click view only).
''' </summary>
Friend Class frmDocs
    Inherits System.Windows.Forms.Form

    ' Documents opened from here: key, doc index, app id and process id, so that the docinuse.dat
    ' line is returned when the program ends.
    Private opened As New List(Of Object())

    ''' <summary>
    ''' Second name of the tree used by the ECO forms.
    ''' </summary>
    Public ReadOnly Property TreeView() As System.Windows.Forms.TreeView
        Get
            Return TreeView1
        End Get
    End Property

    ''' <summary>
    ''' GetGridItemIcon reads images 5 to 42 by position; the list holds blank images of that count.
    ''' </summary>
    Private Sub MakeBlankImages()
        ' The inclusive bounds 0 To 42 add 43 bitmaps, so positions 0 through 42 all exist and
        ' position 42 is a valid index.
        Dim i As Integer
        For i = 0 To 42
            ImageList1.Images.Add(New Bitmap(16, 16))
        Next i
    End Sub

    Private Sub frmDocs_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' With Resume Next, a failing step is skipped and the later steps still run, so the tree
        ' can load even if geometry or menu setup fails.
        On Error Resume Next
        initializeform(Me)
        ' A saved height of 0 means no geometry has been stored yet, and the designer size is
        ' kept. The values are held in twips and converted to pixels here, and FormClosed converts
        ' them back.
        If DOCHeight > 0 Then
            Me.Height = VB6.TwipsToPixelsY(DOCHeight)
            Me.Width = VB6.TwipsToPixelsX(DOCWidth)
            Me.Top = VB6.TwipsToPixelsY(DOCTop)
            Me.Left = VB6.TwipsToPixelsX(DOCLeft)
        End If
        mnuNewECO.Text = "New " & CmpnyECOname & "..."
        mnuMyECOs.Text = "My Open " & CmpnyECOname & "s"
        LoadDocArray()
        UpdateDocByRefArrays()
        LoadTree()
        RefreshLastDocsMenu()
    End Sub

    Private Sub frmDocs_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        Dim o() As Object
        ' Geometry is stored only in the Normal state, so minimized or maximized bounds never
        ' replace the remembered window size.
        If Me.WindowState = FormWindowState.Normal Then
            DOCHeight = VB6.PixelsToTwipsY(Me.Height)
            DOCWidth = VB6.PixelsToTwipsX(Me.Width)
            DOCTop = VB6.PixelsToTwipsY(Me.Top)
            DOCLeft = VB6.PixelsToTwipsX(Me.Left)
        End If
        ' Nothing watches the programs any more, so their in-use lines are returned now.
        For Each o In opened
            ' Entries are laid out as {key, doc index, app, process id} by OpenDoc. Only the first
            ' three are needed to return the in-use line.
            ReturnDoc(o(0), o(1), o(2))
        Next
        ' Clearing the list means a later close or timer tick cannot return the same line twice.
        opened.Clear()
    End Sub

    ''' <summary>
    ''' Top level: one node per category of CAT.CFG, each with a blank child so it can be expanded.
    ''' </summary>
    Private Sub LoadTree()
        On Error Resume Next
        Dim i As Integer
        Dim cat As String
        TreeView1.Nodes.Clear()
        ' After a reload no part is selected, so the previous part's document buttons are removed.
        clearbuttons()
        ' lstPNs serves as a scratch buffer here and in BeforeExpand. Each load replaces its
        ' contents, and nothing keeps data in it between calls.
        LoadfiletoList(DBPath & "CONFIG\CAT.CFG", lstPNs)
        For i = 0 To lstPNs.Items.Count - 1
            cat = GetLineArg(lstPNs.Items(i).ToString, 1)
            ' Lines whose first argument is empty are skipped. The category is both the node key
            ' and its text, so NodeClick can read it from either. The blank child only gives the
            ' node an expand glyph, and BeforeExpand replaces it.
            If cat <> "" Then TreeView1.Nodes.Add(cat, cat).Nodes.Add("")
        Next i
    End Sub

    Private Sub AddPNNode(ByVal parent As TreeNode, ByVal pn As String)
        On Error Resume Next
        Dim nd As TreeNode
        ' The key is the raw part number. The text is display form plus description, for example
        ' "A100, Bracket", so code that needs the part reads Name and never Text.
        nd = parent.Nodes.Add(pn, DisplayPN2(pn) & ", " & ReturnDescription(pn))
        If ShowTreeStatColors Then nd.BackColor = GetStatColor(ReturnStatus(pn))
        ' Only parts that have a BOM get a placeholder while BOM Tree is checked, so leaf parts
        ' show no expand glyph. The check runs when the node is made, which is why toggling BOM
        ' Tree reloads the tree.
        If mnuBOMTree.Checked And BOMexists(pn) Then nd.Nodes.Add("")
    End Sub

    ''' <summary>
    ''' Children are rebuilt on every expand, so Collapse/Expand by other forms refreshes a node.
    ''' </summary>
    Private Sub TreeView1_BeforeExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewCancelEventArgs) Handles TreeView1.BeforeExpand
        On Error Resume Next
        Dim i As Integer
        Cursor.Current = Cursors.WaitCursor
        ' Old children are removed first, so any expansion state below this node is lost on each
        ' expand.
        e.Node.Nodes.Clear()
        lstPNs.Items.Clear()
        ' Level 0 nodes are categories keyed by category name. Deeper nodes are parts keyed by
        ' part number. With BOM Tree unchecked, a part node ends up with no children.
        If e.Node.Level = 0 Then
            LoadCategoryPNstoList(e.Node.Name, lstPNs)
            For i = 0 To lstPNs.Items.Count - 1
                AddPNNode(e.Node, lstPNs.Items(i).ToString)
            Next i
        ElseIf mnuBOMTree.Checked Then
            LoadBOMfile(e.Node.Name, lstPNs)
            For i = 0 To lstPNs.Items.Count - 1
                ' Each BOM line's part number is the text left of TB. For example, a line "A100" &
                ' TB & "2" yields child key "A100".
                AddPNNode(e.Node, GetLeftOf(lstPNs.Items(i).ToString, TB))
            Next i
        End If
        Cursor.Current = Cursors.Default
    End Sub

    ''' <summary>
    ''' Selects the node: CurrentCategory is its top category, CurrentDocTree the path of keys
    ''' below the category joined by " > ", and CurrentKey the part (empty for a category).
    ''' </summary>
    Public Sub TreeView1_NodeClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles TreeView1.NodeMouseClick
        On Error Resume Next
        Dim nd As TreeNode
        Dim tpath As String = ""
        If eventArgs.Node Is Nothing Then Exit Sub
        TreeView1.SelectedNode = eventArgs.Node
        nd = eventArgs.Node
        ' The walk collects the clicked node itself as well. Clicking part B under part A in
        ' category C gives tpath "B", then "A > B", and stops at C, so CurrentDocTree is "A > B"
        ' and CurrentCategory is "C".
        Do While Not nd.Parent Is Nothing
            If tpath = "" Then tpath = nd.Name Else tpath = nd.Name & " > " & tpath
            nd = nd.Parent
        Loop
        CurrentCategory = nd.Text
        CurrentDocTree = tpath
        ' A category click clears CurrentKey, which makes MouseUp show the category and no
        ' buttons.
        If eventArgs.Node.Level = 0 Then
            SetKey("")
        Else
            SetKey(eventArgs.Node.Name)
        End If
        GetDescription(CurrentKey)
    End Sub

    ''' <summary>
    ''' Shows the selected part and one button per document type found for it (with New Document
    ''' checked also one for each missing type).
    ''' </summary>
    Public Sub TreeView1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles TreeView1.MouseUp
        ' This relies on NodeClick having already set CurrentKey. NodeMouseClick is raised before
        ' MouseUp, and AfterSelect calls the two in the same order.
        On Error Resume Next
        Dim i As Integer
        Dim app As Integer
        clearbuttons()
        If CurrentKey = "" Then
            lblPN.Text = CurrentCategory
            mnuNewDoc.Enabled = False
            Exit Sub
        End If
        lblPN.Text = DisplayPN2(CurrentKey) & ", " & ReturnDescription(CurrentKey) & vbCrLf & ReturnStatus(CurrentKey)
        lblPN.BackColor = GetStatColor(ReturnStatus(CurrentKey))
        LoadAssignments(CurrentKey)
        ' New-document buttons need both edit rights and assignee status for the part.
        ' LoadAssignments runs just before, so the assignee check uses this part's data.
        mnuNewDoc.Enabled = IsUserAllowed(EDIT_DOCS) And IsEditingAssignee()
        UpdateDocByRefArrays()
        ' testfordocs fills docexists, doccaption and docfilepath for this key. OpenDoc later
        ' reads the path it leaves.
        testfordocs(CurrentKey)
        For i = 0 To maxnumbuttons - 1
            ' A slot whose doc(i, 0, 0) is empty is unused and gets no button.
            If doc(i, 0, 0) <> "" Then
                app = getapp(i)
                ' Types flagged "non-editor exclude" are hidden from users without edit rights.
                If Not (doc(i, app, 14) = "1" And Not IsUserAllowed(EDIT_DOCS)) Then
                    If docexists(i) Then
                        AddDocButton(i, doccaption(i))
                    ElseIf mnuNewDoc.Checked And mnuNewDoc.Enabled Then
                        AddDocButton(i, "New " & doc(i, 0, 2))
                    End If
                End If
            End If
        Next i
        previouscurrentkey = CurrentKey
    End Sub

    Public Sub TreeView_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
        ' Public entry point for other forms. It always passes TreeView1 as the sender.
        TreeView1_MouseUp(TreeView1, eventArgs)
    End Sub

    Private Sub TreeView1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterSelect
        On Error Resume Next
        ' Mouse selection is already handled by NodeMouseClick and MouseUp, so only keyboard moves
        ' are replayed here, to avoid doing the work twice. MouseButtons.None marks these as
        ' synthetic calls.
        If e.Action <> TreeViewAction.ByKeyboard Then Exit Sub
        TreeView1_NodeClick(TreeView1, New TreeNodeMouseClickEventArgs(e.Node, MouseButtons.None, 0, 0, 0))
        TreeView1_MouseUp(TreeView1, New MouseEventArgs(MouseButtons.None, 0, 0, 0, 0))
    End Sub

    Public Sub clearbuttons()
        On Error Resume Next
        ' Disposing a control removes it from pnlDocs.Controls, so the count shrinks and index 0
        ' is always the next button to remove.
        Do While pnlDocs.Controls.Count > 0
            pnlDocs.Controls(0).Dispose()
        Loop
        ' numbuttons is reset to match the now empty panel. AddDocButton increments it for each
        ' button added.
        numbuttons = 0
    End Sub

    Private Sub AddDocButton(ByVal i As Integer, ByVal caption As String)
        Dim b As New Button
        b.Text = caption
        ' The Tag holds the document slot index, which DocButton_MouseUp reads back with CInt.
        b.Tag = i
        b.AutoSize = True
        b.UseVisualStyleBackColor = True
        If doc(i, 0, 0) = TRK_REV_NEL Then
            b.ForeColor = ColorTranslator.FromOle(ABUTTON)
        ElseIf doc(i, 0, 0) = TRK_REV_EL Then
            b.ForeColor = ColorTranslator.FromOle(BBUTTON)
        Else
            b.ForeColor = ColorTranslator.FromOle(CBUTTON)
        End If
        If docexists(i) Then
            ToolTip1.SetToolTip(b, "Click: open (edit if allowed).  Right-click: view only.")
        Else
            ToolTip1.SetToolTip(b, "Create a new " & doc(i, 0, 2) & " document.")
        End If
        ' The handler is attached to MouseUp rather than Click, so a right-button release also
        ' reaches it and can choose view-only.
        AddHandler b.MouseUp, AddressOf DocButton_MouseUp
        pnlDocs.Controls.Add(b)
        numbuttons = numbuttons + 1
    End Sub

    ''' <summary>
    ''' Edit needs a type that is not view-only, and either "always edit" or document editing
    ''' rights as an assignee of the part.
    ''' </summary>
    Private Function CanEdit(ByVal i As Integer, ByVal app As Integer) As Boolean
        ' VIEW_ONLY is read from the app column, while ALWAYS_VIEW and ALWAYS_EDIT are read from
        ' column 0. VB And/Or do not short-circuit, so the rights checks run even when a flag
        ' already decides the result. For example, ALWAYS_EDIT "1" with VIEW_ONLY "" gives True
        ' without rights.
        CanEdit = doc(i, app, VIEW_ONLY) <> "1" And doc(i, 0, ALWAYS_VIEW) <> "1" And _
            (doc(i, 0, ALWAYS_EDIT) = "1" Or (IsUserAllowed(EDIT_DOCS) And IsEditingAssignee()))
    End Function

    Private Sub DocButton_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        On Error Resume Next
        Dim i As Integer = CInt(sender.Tag)
        Dim app As Integer = getapp(i)
        If docexists(i) Then
            ' A right-click forces view. A left-click edits only if CanEdit allows it.
            OpenDoc(i, app, CurrentKey, e.Button <> MouseButtons.Right And CanEdit(i, app))
        Else
            ' A missing document is created whichever button was used.
            NewDoc(i, app)
        End If
    End Sub

    ''' <summary>
    ''' Opens docfilepath(i) (set by testfordocs/scandoc). Check in/out types are edited through
    ''' CheckInOut; views go through a temp copy.
    ''' </summary>
    Private Sub OpenDoc(ByVal i As Integer, ByVal app As Integer, ByVal key As String, ByVal edit As Boolean)
        On Error Resume Next
        Dim target As String = docfilepath(i)
        Dim exe As String
        Dim rline As String
        Cursor.Current = Cursors.WaitCursor
        If edit And doc(i, app, CHKIO) = "1" Then
            ' For check in/out types an empty result stops the open. These opens are never
            ' reserved or added to opened, so the timer does not track them.
            target = CheckInOut(key, i, app, target, True)
            If target = "" Then Exit Sub
            If launchexec(doc(i, app, DOC_EXEC), target, "") Then
                SetLastDocs(i, app, key, True)
                Logevent("EDIT", doc(i, app, APP_LABEL), key)
            End If
            Exit Sub
        End If
        If edit Then
            For Each rline In IsDocReserved(key, i, app)
                ' Field 2 is the reserving user, 3 its start and 8 its mode. Only another user's
                ' EDIT reservation prompts. Answering No cancels the open, and Yes downgrades it
                ' to view.
                If GetLineArg(rline, 2) <> UserName And GetLineArg(rline, 8) = "EDIT" Then
                    If MsgBox(GetUserFullName(GetLineArg(rline, 2)) & " has had this document open for editing since " & GetLineArg(rline, 3) & ".  Open it view-only?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
                    edit = False
                    Exit For
                End If
            Next
        End If
        If edit Then
            exe = doc(i, app, DOC_EXEC)
        Else
            ' Views open a temp copy, so the viewer program never touches the stored file.
            target = copydoctotemp(i, app, target, key)
            If target = "" Then
                MsgBox("Could not make a view copy of '" & docfilepath(i) & "'.")
                Exit Sub
            End If
            exe = doc(i, app, DOC_VIEW)
            ' Types without a viewer fall back to the editor program on the copy.
            If exe = "" Then exe = doc(i, app, DOC_EXEC)
        End If
        If Not launchexec(exe, target, "") Then
            ' An empty program name fails quietly, without a message.
            If exe <> "" Then MsgBox("Can't run '" & exe & "' for '" & target & "'.")
            Exit Sub
        End If
        ' The process details come from curprocid as it stands right after launchexec. If the
        ' lookup fails, Resume Next skips the block and the reservation still follows.
        With Process.GetProcessById(curprocid)
            curprochandle = .Handle
            curprocname = .ProcessName
            curprocwintitle = .MainWindowTitle
        End With
        ReserveDoc(key, i, app, edit)
        ' The entry order must match what FormClosed and TimerInUse_Tick read: index 3 is the
        ' process id.
        opened.Add(New Object() {key, i, app, curprocid})
        ' The timer polls the launched processes and switches itself off when none are left.
        TimerInUse.Enabled = True
        SetLastDocs(i, app, key, edit)
        If edit Then Logevent("EDIT", doc(i, app, APP_LABEL), key) Else Logevent("VIEW", doc(i, app, APP_LABEL), key)
    End Sub

    ''' <summary>
    ''' Creates the part's document of type i: makenewtarget names it, the type's default document
    ''' (getpath "DEF" plus DOC_NEW) is copied there when it exists, and the editor opens it.
    ''' </summary>
    Private Sub NewDoc(ByVal i As Integer, ByVal app As Integer)
        On Error Resume Next
        Dim target As String
        Dim tmpl As String
        target = makenewtarget(i, app, CurrentKey, doc(i, app, DOC_EXT1))
        If target = "" Then Exit Sub
        ' Directory-type documents are folders, so the target itself is created. Other types get
        ' only their parent folder.
        If doc(i, app, DOC_TYPE) = "RPNdir" Or doc(i, app, DOC_TYPE) = "FPNdir" Then
            Directory.CreateDirectory(target)
        Else
            Directory.CreateDirectory(getpathfromfile(target))
            tmpl = getpath(i, app, "DEF") & doc(i, app, DOC_NEW)
            ' The template is copied only when it exists and the target does not, so an existing
            ' document is never overwritten. With no template, the editor still opens the bare
            ' path.
            If File.Exists(tmpl) And Not File.Exists(target) Then File.Copy(tmpl, target)
        End If
        Logevent("NEW", doc(i, app, APP_LABEL), CurrentKey)
        If launchexec(doc(i, app, DOC_EXEC), target, "") Then SetLastDocs(i, app, CurrentKey, True)
        ' Buttons are rebuilt so the new document's button replaces its "New" button.
        TreeView1_MouseUp(TreeView1, New MouseEventArgs(MouseButtons.None, 0, 0, 0, 0))
    End Sub

    Private Sub TimerInUse_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TimerInUse.Tick
        Dim n As Integer
        Dim ended As Boolean
        ' The loop walks backwards so RemoveAt does not shift entries not yet checked. With three
        ' entries where entry 1 has ended, n = 2 is kept, n = 1 is removed, and n = 0 is still at
        ' index 0.
        For n = opened.Count - 1 To 0 Step -1
            Try
                ended = Process.GetProcessById(opened(n)(3)).HasExited
            Catch
                ' A lookup that throws, for example for an id no longer running, counts as ended,
                ' so its line is still returned.
                ended = True
            End Try
            If ended Then
                ReturnDoc(opened(n)(0), opened(n)(1), opened(n)(2))
                opened.RemoveAt(n)
            End If
        Next n
        If opened.Count = 0 Then TimerInUse.Enabled = False
    End Sub

    ''' <summary>
    ''' Reopens a recent document. Registry entry: "key label~index-app-(edit|view)" (SetLastDocs).
    ''' </summary>
    Private Sub mnuLast_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuLast1.Click, mnuLast2.Click, mnuLast3.Click, mnuLast4.Click, mnuLast5.Click, mnuLast6.Click, mnuLast7.Click, mnuLast8.Click
        On Error Resume Next
        Dim tst, key, spec As String
        Dim i, app As Integer
        ' The sender's position in mnuLast picks the registry value, so mnuLast1 reads LastDoc0 if
        ' it is first in the array.
        tst = Trim(ADVAPI32.RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Softricity\rennenia", "LastDoc" & Array.IndexOf(mnuLast, sender)))
        key = GetLeftOf(tst, " ")
        spec = GetRightOf(tst, "~")
        i = Val(GetLeftOf(spec, "-"))
        ' For "A100 Drawing~3-1-(edit)": key is "A100" (text before the first space), spec is
        ' "3-1-(edit)", i is Val("3") = 3 and app is Val("1") = 1. Non-numeric text gives 0.
        app = Val(GetLeftOf(GetRightOf(spec, "-"), "-"))
        ' The part's document state is reloaded without changing the tree selection.
        SetKey(key)
        GetDescription(CurrentKey)
        LoadAssignments(key)
        UpdateDocByRefArrays()
        testfordocs(key)
        ' The caption must still equal the type label, so a slot now holding a different type is
        ' reported as not found rather than opened.
        If docexists(i) And doccaption(i) = doc(i, app, APP_LABEL) Then
            ' Edit needs both the "(edit)" marker from the saved entry and current rights.
            OpenDoc(i, app, key, InStr(tst, "(edit)") > 0 And CanEdit(i, app))
        Else
            MsgBox("'" & doc(i, app, APP_LABEL) & "' document for '" & DisplayPN2(key) & "' not found.")
        End If
    End Sub

    Public Sub UpdateStatusColors()
        On Error Resume Next
        Dim nd As TreeNode
        For Each nd In TreeView1.Nodes
            ' Top-level category nodes are not coloured themselves. Only the nodes below them are
            ' recoloured.
            ColorNodes(nd)
        Next
    End Sub

    Private Sub ColorNodes(ByVal parent As TreeNode)
        Dim nd As TreeNode
        For Each nd In parent.Nodes
            ' Unnamed nodes are the blank expand placeholders, so they and their (empty) subtrees
            ' are skipped.
            If nd.Name <> "" Then
                ' Color.Empty returns a node to the tree's default background when status colours
                ' are off.
                If ShowTreeStatColors Then nd.BackColor = GetStatColor(ReturnStatus(nd.Name)) Else nd.BackColor = Color.Empty
                ColorNodes(nd)
            End If
        Next
    End Sub

    Private Function PartSelected() As Boolean
        PartSelected = CurrentKey <> ""
        ' Callers exit when this is False, so the message is the only feedback the user gets.
        If Not PartSelected Then MsgBox("Select a part number first.")
    End Function

    Public Sub mnuMyECOs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuMyECOs.Click
        On Error Resume Next
        MakeECOList(True, False, False)
    End Sub

    Private Sub mnuNewDoc_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewDoc.Click
        ' Rebuilding the buttons shows or hides the "New" buttons to match the menu's checked
        ' state.
        TreeView1_MouseUp(TreeView1, New MouseEventArgs(MouseButtons.None, 0, 0, 0, 0))
    End Sub

    Private Sub mnuChkdOut_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuChkdOut.Click
        On Error Resume Next
        frmChkdOut.Show()
        ' The refresh timer is switched on whenever the window is shown.
        frmChkdOut.TimerRefresh.Enabled = True
    End Sub

    Private Sub mnuClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        Me.Close()
    End Sub

    Private Sub mnuBOMTree_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuBOMTree.Click, mnuRefresh.Click
        ' Both toggling BOM Tree and Refresh reload the whole tree, since placeholders are decided
        ' only when nodes are built.
        LoadTree()
    End Sub

    Private Sub mnuParts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuParts.Click
        On Error Resume Next
        If Not PartSelected() Then Exit Sub
        frmParts.Show()
        ' IncludeRev decides whether the parts form searches the full key or only its root.
        If IncludeRev Then frmParts.txtPN.Text = CurrentKey Else frmParts.txtPN.Text = GetPNRoot(CurrentKey)
        ' The handler is called directly with a Ctrl key release, so the parts form reacts to the
        ' text just set.
        frmParts.txtPN_KeyUp(Me, New KeyEventArgs(Keys.ControlKey))
        frmParts.Activate()
    End Sub

    Private Sub mnuWhere_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuWhere.Click
        On Error Resume Next
        If Not PartSelected() Then Exit Sub
        ' An open instance is closed first, so the following Show opens it with the new WhereKey.
        If frmWhere.Visible Then frmWhere.Close()
        WhereKey = CurrentKey
        frmWhere.Show()
    End Sub

    Private Sub mnuWatch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuWatch.Click
        On Error Resume Next
        If Not PartSelected() Then Exit Sub
        WatchKey = CurrentKey
        frmWatch.Show()
        frmWatch.Activate()
    End Sub

    Private Sub mnuAssign_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAssign.Click, mnuCompl.Click
        On Error Resume Next
        If Not PartSelected() Then Exit Sub
        frmAssPN = CurrentKey
        ' One handler serves both menus. The sender chooses the mode that frmAss reads.
        If sender Is mnuAssign Then AssWindowFunction = "Assign" Else AssWindowFunction = "Compliance"
        frmAss.ShowDialog()
        If NeedToExportPNData And EXTDATA Then ImpExp.ExportPartListAdd(CurrentKey, "UPD", "")
        ' The flag is cleared whether or not an export ran, so the next dialog starts clean.
        NeedToExportPNData = False
        ' Buttons are rebuilt because the dialog may change assignments, and with them the edit
        ' checks.
        TreeView1_MouseUp(TreeView1, New MouseEventArgs(MouseButtons.None, 0, 0, 0, 0))
    End Sub

    Private Sub mnuNewECO_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewECO.Click
        On Error Resume Next
        If Not PartSelected() Then Exit Sub
        frmECOChoice.Show()
    End Sub

    Private Sub mnuNewECR_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuNewECR.Click, mnuAllECR.Click
        On Error Resume Next
        If Not PartSelected() Then Exit Sub
        If frmECreq.Visible Then frmECreq.Close()
        ' "ALL" selects the all-requests view, and an empty value selects a new request.
        If sender Is mnuAllECR Then currentECR = "ALL" Else currentECR = ""
        frmECreq.Show()
    End Sub
End Class
