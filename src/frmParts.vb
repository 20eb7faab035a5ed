Imports System.IO
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

''' <summary>
''' Part number editor. Typing a P/N in txtPN loads it (revisions in cmbRev unless IncludeRev) with
''' its attributes from parts\PRFX.DAT and the prefix's part list; Create/Update writes it with
''' SetPartAttribs. TabPage1 edits parts\Supply\DOCPN.DAT (one tab-separated line per source),
''' TabPage2 parts\Custom\DOCPN.DAT ("CustPNAttribN=value", names from CONFIG\CUSTPNATT.CFG).
''' </summary>
Friend Class frmParts
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set by LoadPart and cleared by ClearPart. Save, the supply and custom tabs, and the menus
    ''' all work on this key, and an empty value makes them do nothing.
    ''' </summary>
    Private curkey As String = ""       'loaded part number, revision included
    ''' <summary>
    ''' LoadPart keeps this status so cmdSave can tell whether the status changed (which resets
    ''' statby) and whether the part left ON HOLD.
    ''' </summary>
    Private curstatus As String = ""    'its status as loaded
    ''' <summary>
    ''' The box's text before the key went down. KeyUp compares against it to see whether the key
    ''' changed the text.
    ''' </summary>
    Private lastpn As String = ""
    ''' <summary>
    ''' The prefix now shown in GridParts. LoadPN reloads the grid only when the prefix differs, so
    ''' setting this to "" forces a reload.
    ''' </summary>
    Private gridprfx As String = ""

    Private Sub frmParts_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Dim i As Integer
        ' Sixteen headings match the sixteen fields LoadSupply reads from each supply line and
        ' cmdAddSup creates.
        Dim heads() As String = {"Supplier ID", "Supplier Name", "Supplier Part#", "Mfg Name", "Field 5", "Notes", "Date of Purchase", "Leadtime", _
            "Labor Cost", "Material Cost", "Last Cost", "Last Buy Qty", "Mfg P/N", "Weblink", "MOQ", "MPQ"}
        initializeform(Me)
        ' Bounds are kept in twips. A zero height means none are saved, so the designer size
        ' stays.
        If PARTHeight > 0 Then
            Me.Height = VB6.TwipsToPixelsY(PARTHeight)
            Me.Width = VB6.TwipsToPixelsX(PARTWidth)
            Me.Top = VB6.TwipsToPixelsY(PARTTop)
            Me.Left = VB6.TwipsToPixelsX(PARTLeft)
        End If
        For i = 0 To heads.Length - 1
            GridSupply.Columns.Add("f" & Trim(Str(i + 1)), heads(i))
        Next i
        colIcon.Visible = ShowPartsIcons
        lblRev.Visible = Not IncludeRev
        cmbRev.Visible = Not IncludeRev
        LoadUOM(cmbUOM)
        ' The status and source lists are read up to their first empty entry, at most 20 each.
        For i = 0 To 19
            If statlist(i) = "" Then Exit For
            cmbStatus.Items.Add(statlist(i))
        Next i
        For i = 0 To 19
            If SrcCodeList(i) = "" Then Exit For
            cmbSrc.Items.Add(SrcCodeList(i))
        Next i
        LoadSuppliers(lstTmp2, True)
        CopyListtoCombo(lstTmp2, cmbSupplier)
        ClearPart()
    End Sub

    Private Sub frmParts_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        ' Bounds are stored only in the Normal state, so a maximized or minimized size is not
        ' kept.
        If Me.WindowState = FormWindowState.Normal Then
            PARTHeight = VB6.PixelsToTwipsY(Me.Height)
            PARTWidth = VB6.PixelsToTwipsX(Me.Width)
            PARTTop = VB6.PixelsToTwipsY(Me.Top)
            PARTLeft = VB6.PixelsToTwipsX(Me.Left)
        End If
    End Sub

    ''' <summary>
    ''' Resets everything tied to a loaded part, including curkey, which disables the tabs' save
    ''' actions. txtPN, cmbRev and GridParts stay as they are, so LoadPN and LoadPart can call this
    ''' before filling the fields again.
    ''' </summary>
    Private Sub ClearPart()
        curkey = ""
        curstatus = ""
        txtDesc.Text = ""
        txtNote.Text = ""
        cmbUOM.SelectedIndex = -1
        lblUOM.Text = ""
        chkCrit.Checked = False
        cmbStatus.SelectedIndex = -1
        cmbSrc.SelectedIndex = -1
        lblStatBy.Text = ""
        lblMsg.Text = ""
        cmdSave.Enabled = False
        cmdNewRev.Enabled = False
        mnuPart.Enabled = False
        GridSupply.Rows.Clear()
        GridCustom.Rows.Clear()
    End Sub

    Public Sub txtPN_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtPN.KeyDown
        lastpn = txtPN.Text
        ' Suppressing the key press stops Return from reaching the text box. KeyUp still sees
        ' Return and loads the P/N.
        If eventArgs.KeyCode = Keys.Return Then eventArgs.SuppressKeyPress = True
    End Sub

    ''' <summary>
    ''' Loads the typed P/N when the text changed, on Enter, or when called with the Ctrl key.
    ''' </summary>
    Public Sub txtPN_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtPN.KeyUp
        On Error Resume Next
        If eventArgs.KeyCode = Keys.F1 Then
            LaunchUserHelp()
            Exit Sub
        End If
        ' A key that leaves the text unchanged, such as an arrow key, loads nothing. Return and
        ' Ctrl always reload, which Timer2 uses to force a load of text set in code.
        If txtPN.Text = lastpn And eventArgs.KeyCode <> Keys.Return And eventArgs.KeyCode <> Keys.ControlKey Then Exit Sub
        LoadPN("")
    End Sub

    ''' <summary>
    ''' wantrev names the revision to select. With "", the revision in the typed P/N is used, if
    ''' any, and otherwise the selection LoadRevs makes stands.
    ''' </summary>
    Private Sub LoadPN(ByVal wantrev As String)
        On Error Resume Next
        ' The text is trimmed and uppercased before any lookup, so "abc-1 " and "ABC-1" load the
        ' same part.
        Dim pn As String = UCase(Trim(txtPN.Text))
        ClearPart()
        cmbRev.Items.Clear()
        If Not IsPN(pn) Then Exit Sub
        If GetPNPrfx(pn) <> gridprfx Then
            gridprfx = GetPNPrfx(pn)
            LoadPrefixtoGridData(gridprfx, GridParts, chkLatest.Checked)
        End If
        ' When revisions are part of the P/N, the typed key is loaded as it stands and cmbRev
        ' stays empty.
        If IncludeRev Then
            LoadPart(pn)
            Exit Sub
        End If
        If wantrev = "" And IsRevdPN(pn) Then wantrev = GetPNRev(pn)
        pn = GetPNRoot(pn)
        ' LoadRevs fills cmbRev and selects the last revision, which loads it (cmbRev_SelectedIndexChanged).
        LoadRevs(pn, cmbRev, False)
        ' A root with no revisions is loaded directly. When the wanted revision is in the list,
        ' setting cmbRev.Text selects it, and the selection change loads it.
        If cmbRev.Items.Count = 0 Then
            LoadPart(pn)
        ElseIf wantrev <> "" And cmbRev.Items.Contains(wantrev) Then
            cmbRev.Text = wantrev
        End If
    End Sub

    Private Sub cmbRev_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbRev.SelectedIndexChanged
        On Error Resume Next
        ' Changes while LoadingRevs is set, or with nothing selected, are ignored. Otherwise the
        ' key is rebuilt from the root of the typed text and the chosen revision.
        If LoadingRevs Or cmbRev.SelectedIndex < 0 Then Exit Sub
        LoadPart(CompletePN(GetPNRoot(UCase(Trim(txtPN.Text))), cmbRev.Text))
    End Sub

    Private Sub LoadPart(ByVal key As String)
        On Error Resume Next
        Dim pa As PARTATTRIB
        ' The form is cleared before curkey is set, because ClearPart empties curkey.
        ClearPart()
        curkey = key
        ' A listed part fills the fields and offers Update and New Rev. An unlisted key gets
        ' DefaultStatus and Create, so saving it adds the part.
        If IsListedPN(key) Then
            pa = GetPartAttribs(key)
            txtDesc.Text = pa.desc
            txtNote.Text = pa.note
            cmbUOM.Text = pa.uom
            chkCrit.Checked = pa.crit
            cmbStatus.Text = pa.status
            cmbSrc.Text = pa.srccode
            lblStatBy.Text = pa.statby
            curstatus = pa.status
            cmdSave.Text = "Update"
            cmdNewRev.Enabled = IsUserAllowed(EDIT_PARTS)
            lblMsg.Text = DisplayPN2(key)
        Else
            cmbStatus.Text = DefaultStatus
            cmdSave.Text = "Create"
            lblMsg.Text = "New P/N: " & DisplayPN2(key)
        End If
        ' Save needs EDIT_PARTS for both new and listed parts. The Part menu is enabled for any
        ' loaded key.
        cmdSave.Enabled = IsUserAllowed(EDIT_PARTS)
        mnuPart.Enabled = True
        LoadSupply()
        LoadCustom()
    End Sub

    Private Sub cmbUOM_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbUOM.SelectedIndexChanged
        lblUOM.Text = SetUOM(cmbUOM.Text)
    End Sub

    ''' <summary>
    ''' Rereads the prefix file into lstTmp on every call and compares the first field of each line
    ''' with prfx. It returns False for an empty file or no match.
    ''' </summary>
    Private Function PrefixListed(ByVal prfx As String) As Boolean
        Dim i As Integer
        PrefixListed = False
        LoadfiletoList(DBPath & PartsPath & PARTSPRFXFILE, lstTmp)
        For i = 0 To lstTmp.Items.Count - 1
            If GetLineArg(lstTmp.Items(i).ToString, 1) = prfx Then Return True
        Next i
    End Function

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        On Error Resume Next
        Dim pa As PARTATTRIB
        Dim isnew As Boolean
        If curkey = "" Then Exit Sub
        ' Checks run in order: loaded key, description, then prefix. A part whose prefix is not in
        ' the prefix file is never written.
        If Trim(txtDesc.Text) = "" Then
            MsgBox("Enter a description.")
            Exit Sub
        End If
        If Not PrefixListed(GetPNPrfx(curkey)) Then
            MsgBox("Prefix '" & GetPNPrfx(curkey) & "' is not in the prefix list.  Add it with File > Prefix Editor first.")
            Exit Sub
        End If
        isnew = Not IsListedPN(curkey)
        ' Starting from the stored attributes keeps any field this form does not show. A new part
        ' starts from whatever GetPartAttribs returns for an unlisted key.
        pa = GetPartAttribs(curkey)
        pa.pn = curkey
        pa.desc = SetDescLen(Trim(txtDesc.Text))
        pa.note = Trim(txtNote.Text)
        pa.uom = Trim(cmbUOM.Text)
        pa.crit = chkCrit.Checked
        pa.srccode = cmbSrc.Text
        ' statby changes only on creation or a status change, so editing the description alone
        ' keeps the earlier name.
        If isnew Or cmbStatus.Text <> curstatus Then pa.statby = UserName
        pa.status = cmbStatus.Text
        SetPartAttribs(pa, "")
        If isnew Then Logevent("NEW", "PART", curkey) Else Logevent("EDIT", "PART", curkey)
        ' Only a move out of ON HOLD, to any other status, sends the notice.
        If curstatus = "ON HOLD" And pa.status <> "ON HOLD" Then PNstatusChangeNotify(curkey)
        ' Clearing gridprfx makes LoadPN reload GridParts to show the saved part. lblMsg is set
        ' after the reload because LoadPart overwrites it.
        gridprfx = ""
        LoadPN(GetPNRev(curkey))
        lblMsg.Text = DisplayPN2(pa.pn) & " saved."
    End Sub

    ''' <summary>
    ''' Adds the next revision (AssignNewRev) with the attributes of the loaded one.
    ''' </summary>
    Private Sub cmdNewRev_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdNewRev.Click
        On Error Resume Next
        Dim pa As PARTATTRIB
        Dim oldpn As String = curkey
        Dim newpn As String = AssignNewRev(curkey, False)
        ' An empty result, or the same key back, means no new revision was assigned, so nothing is
        ' created.
        If newpn = "" Or newpn = oldpn Then Exit Sub
        If IsListedPN(newpn) Then
            MsgBox("'" & DisplayPN2(newpn) & "' already exists.")
            Exit Sub
        End If
        If MsgBox("Create '" & DisplayPN2(newpn) & "' from '" & DisplayPN2(oldpn) & "'?", MsgBoxStyle.YesNo) <> MsgBoxResult.Yes Then Exit Sub
        ' The new revision copies every attribute of the loaded one except pn, status (reset to
        ' DefaultStatus) and statby.
        pa = GetPartAttribs(oldpn)
        pa.pn = newpn
        pa.status = DefaultStatus
        pa.statby = UserName
        SetPartAttribs(pa, oldpn)
        Logevent("NEW", "PART", newpn)
        gridprfx = ""
        ' With IncludeRev the full new P/N must go into txtPN, because LoadPN reads the box.
        ' Otherwise the root stays and the revision argument selects the new one.
        If IncludeRev Then txtPN.Text = newpn
        LoadPN(GetPNRev(newpn))
    End Sub

    Private Sub GridParts_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridParts.CellClick
        On Error Resume Next
        Dim key As String
        If e.RowIndex < 0 Then Exit Sub
        ' Cell 3 holds the full key. The box gets the root or the key to match IncludeRev, and the
        ' revision is passed so that the revision clicked is the one selected.
        key = GridParts.Rows(e.RowIndex).Cells(3).Value.ToString
        If IncludeRev Then txtPN.Text = key Else txtPN.Text = GetPNRoot(key)
        LoadPN(GetPNRev(key))
    End Sub

    Private Sub chkLatest_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkLatest.CheckedChanged
        On Error Resume Next
        ' The grid is reloaded only when a prefix is loaded, using the latest-only choice.
        If gridprfx <> "" Then LoadPrefixtoGridData(gridprfx, GridParts, chkLatest.Checked)
    End Sub

    ''' <summary>
    ''' Reloads the chosen tab for the loaded part.
    ''' </summary>
    Public Sub TabMore_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TabMore.MouseClick
        On Error Resume Next
        ' Any tab other than TabPage1 reloads the custom attributes.
        If TabMore.SelectedTab Is TabPage1 Then LoadSupply() Else LoadCustom()
    End Sub

    Private Sub LoadSupply()
        On Error Resume Next
        Dim i, j As Integer
        Dim cells(15) As Object
        GridSupply.Rows.Clear()
        If curkey = "" Then Exit Sub
        ' The file name comes from ConverToDocPN of the full key, so each revision has its own
        ' supply file.
        LoadfiletoList(DBPath & PNSupplyPath & ConverToDocPN(curkey) & ".DAT", lstTmp)
        For i = 0 To lstTmp.Items.Count - 1
            ' Each line is split into its first 16 fields, one per column.
            For j = 0 To 15
                cells(j) = GetLineArg(lstTmp.Items(i).ToString, j + 1)
            Next j
            GridSupply.Rows.Add(cells)
        Next i
        ' Without EDIT_SUPPLY, the grid is read-only and the add, delete and save buttons are off.
        GridSupply.ReadOnly = Not IsUserAllowed(EDIT_SUPPLY)
        cmdAddSup.Enabled = IsUserAllowed(EDIT_SUPPLY)
        cmdDelSup.Enabled = cmdAddSup.Enabled
        cmdSaveSup.Enabled = cmdAddSup.Enabled
    End Sub

    Private Sub cmdAddSup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAddSup.Click
        On Error Resume Next
        Dim cells(15) As Object
        Dim j As Integer
        Dim sup As String
        If curkey = "" Or cmbSupplier.SelectedIndex < 0 Then Exit Sub
        sup = cmbSupplier.Text
        For j = 0 To 15
            cells(j) = ""
        Next j
        ' Field 1 is the supplier ID (Suppliers\ID.DAT) with "-" and the source number.
        cells(0) = GetLineArg(sup, 1) & "-" & Trim(Str(GridSupply.Rows.Count + 1))
        cells(1) = GetLineArg(sup, 2)
        GridSupply.Rows.Add(cells)
    End Sub

    Private Sub cmdDelSup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDelSup.Click
        On Error Resume Next
        If GridSupply.CurrentRow Is Nothing Then Exit Sub
        ' Only the grid changes. The file is rewritten on Save.
        GridSupply.Rows.Remove(GridSupply.CurrentRow)
    End Sub

    Private Sub cmdSaveSup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSaveSup.Click
        On Error Resume Next
        Dim r As DataGridViewRow
        Dim c As DataGridViewCell
        Dim tfile As String
        If curkey = "" Then Exit Sub
        ' EndEdit commits a cell still being edited, so it is written too.
        GridSupply.EndEdit()
        tfile = DBPath & PNSupplyPath & ConverToDocPN(curkey) & ".DAT"
        ' An empty grid deletes the file instead of writing an empty one.
        If GridSupply.Rows.Count = 0 Then
            DeleteFile(tfile, False)
        Else
            For Each r In GridSupply.Rows
                For Each c In r.Cells
                    ' Empty cells get "", so every field is written as text.
                    If c.Value Is Nothing Then c.Value = ""
                Next
            Next
            WriteFileGridData(tfile, GridSupply, False)
        End If
        Logevent("EDIT", "SUPPLY", curkey)
        LoadSupply()
    End Sub

    Private Sub LoadCustom()
        On Error Resume Next
        Dim i As Integer
        Dim tname As String
        GridCustom.Rows.Clear()
        If curkey = "" Then Exit Sub
        ' Attribute names come from the config file and values from the part's own file. Both
        ' files hold "CustPNAttribN=" lines.
        LoadfiletoList(DBPath & "CONFIG\" & PNATTR2FILE, lstTmp2)
        LoadfiletoList(DBPath & PNCustAttribPath & ConverToDocPN(curkey) & ".DAT", lstTmp)
        For i = 1 To 12
            tname = LoadStrParam("CustPNAttrib" & Trim(Str(i)) & "=", lstTmp2)
            ' Only attributes 1 to 12 with a configured name get a row. The third cell keeps the
            ' "CustPNAttribN=" key that cmdSaveCustom writes back.
            If tname <> "" Then GridCustom.Rows.Add(tname, LoadStrParam("CustPNAttrib" & Trim(Str(i)) & "=", lstTmp), "CustPNAttrib" & Trim(Str(i)) & "=")
        Next i
        GridCustom.ReadOnly = Not IsUserAllowed(EDIT_PARTS)
        colAttr.ReadOnly = True
        cmdSaveCustom.Enabled = IsUserAllowed(EDIT_PARTS)
    End Sub

    Private Sub cmdSaveCustom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSaveCustom.Click
        On Error Resume Next
        Dim r As DataGridViewRow
        Dim tfile As String
        If curkey = "" Then Exit Sub
        GridCustom.EndEdit()
        lstTmp.Items.Clear()
        For Each r In GridCustom.Rows
            ' Empty values are dropped, so a row with key "CustPNAttrib2=" and value " x " gives
            ' "CustPNAttrib2=x". If every value is blank, the file is deleted.
            If Trim("" & r.Cells(1).Value) <> "" Then lstTmp.Items.Add(r.Cells(2).Value & Trim("" & r.Cells(1).Value))
        Next
        tfile = DBPath & PNCustAttribPath & ConverToDocPN(curkey) & ".DAT"
        If lstTmp.Items.Count = 0 Then DeleteFile(tfile, False) Else WriteFileList(tfile, lstTmp, False)
        Logevent("EDIT", "MORE INFO", curkey)
        LoadCustom()
    End Sub

    ''' <summary>
    ''' Deferred load of the P/N put in txtPN by the ECO compliance transfer, then its compliances.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        On Error Resume Next
        ' The timer switches itself off first, so it fires once per start.
        Timer2.Enabled = False
        txtPN_KeyUp(Me, New KeyEventArgs(Keys.ControlKey))
        ' The compliance window opens only when the forced load set a key.
        If curkey <> "" Then mnuAssign_Click(mnuCompl, New System.EventArgs())
    End Sub

    Private Sub mnuPrefixes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuPrefixes.Click
        On Error Resume Next
        frmPrefixes.Show()
        frmPrefixes.Activate()
    End Sub

    Private Sub mnuClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuClose.Click
        Me.Close()
    End Sub

    Private Sub mnuWhere_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuWhere.Click
        On Error Resume Next
        ' A visible frmWhere is closed first, so it is shown afresh for the new WhereKey.
        If frmWhere.Visible Then frmWhere.Close()
        WhereKey = curkey
        frmWhere.Show()
    End Sub

    Private Sub mnuWatch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuWatch.Click
        On Error Resume Next
        WatchKey = curkey
        frmWatch.Show()
        frmWatch.Activate()
    End Sub

    Private Sub mnuAssign_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuAssign.Click, mnuCompl.Click
        On Error Resume Next
        frmAssPN = curkey
        ' One handler serves both menus, and the sender picks the mode for frmAss.
        If sender Is mnuAssign Then AssWindowFunction = "Assign" Else AssWindowFunction = "Compliance"
        frmAss.ShowDialog()
        ' After the modal window closes, part data is exported when frmAss set NeedToExportPNData
        ' and EXTDATA is on. The flag is then cleared for the next opening.
        If NeedToExportPNData And EXTDATA Then ImpExp.ExportPartListAdd(curkey, "UPD", "")
        NeedToExportPNData = False
    End Sub
End Class
