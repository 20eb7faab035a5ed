' Drives the input side of the where-used search form. Tab switches, the part number, revision,
' range and quantity fields, and the list-type check boxes each rebuild the shared search keys
' (WhereKey, WhereKey2, WhereQty) and decide whether cmdSearch is enabled. A key is the part
' number, plus revsepform and the upper-cased revision when revisions are entered separately; an
' empty or "NO REV" revision is left out. Most handlers return early while searchinprogress is
' set, and F1 opens help through LaunchUserHelp. MPR_DotNET_Version resolves a path to its
' universal network name by calling WNetGetUniversalName in mpr.dll, then reading the result from
' an unmanaged buffer into UNIVERSAL_NAME_INFO.
Option Strict Off
Option Explicit On
Imports System.Data
Imports Microsoft.Win32
Imports System.IO
Imports System.IO.File
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO
Imports Microsoft.VisualBasic.PowerPacks
Imports System.Drawing.Color
Imports System.Math
Imports System.Collections.Generic
Imports System.Runtime.InteropServices
Imports System.Drawing

Partial Friend Class frmWhere
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds cmbList's back color while its dropdown is open: cmbList_DropDown saves it before
    ''' switching to white, and cmbList_DropDownClosed puts it back.
    ''' </summary>
    Private currentstatcolor As Color

    Public WithEvents lstPrefixes As ListBox
    Public WithEvents txtRev As TextBox
    Public WithEvents Text1 As TextBox
    Public WithEvents lblRev As Label
    Public WithEvents Label1 As Label
    Public WithEvents lblCat As Label
    Friend WithEvents TabStrip1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents GridWhr As System.Windows.Forms.DataGridView
    Friend WithEvents chkRange As System.Windows.Forms.CheckBox
    Public WithEvents txtRevrange As System.Windows.Forms.TextBox
    Public WithEvents txtPNrange As System.Windows.Forms.TextBox
    Friend WithEvents lstRange As System.Windows.Forms.ListBox
    Friend WithEvents chkqty As System.Windows.Forms.CheckBox
    Friend WithEvents ColStatus As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ColQty As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' Re-checks whether a search can run for the tab now selected. On the first tab it builds the
    ''' candidate key by the same rule the key handlers use, and requires a listed part plus at
    ''' least one of the four BOM boxes. The other two tabs reload lstPrefixes and test their own
    ''' inputs.
    ''' </summary>
    Public Sub TabStrip1_ClickEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TabStrip1.Click
        On Error Resume Next
        Dim text As String
        If TabStrip1.SelectedTab.Name = TabPage1.Name Then
            Text1.Focus()
            If IncludeRev Then
                text = Text1.Text
            Else
                ' With Text1 "ABC" and txtRev "b", the candidate is "ABC", then revsepform, then
                ' "B", all upper-cased. A txtRev of "no rev" in any case counts as no revision, so
                ' the key is Text1 alone.
                If txtRev.Text <> "" And UCase(txtRev.Text) <> "NO REV" Then
                    text = UCase(Text1.Text & revsepform & txtRev.Text)
                Else : text = Text1.Text
                End If
            End If
            ' CheckState Unchecked is 0, so a sum above zero means at least one box is checked or
            ' indeterminate.
            If IsListedPN(text) And (chkAllBOMs.CheckState + Check2.CheckState + Check3.CheckState + Check4.CheckState > 0) Then
                Me.cmdSearch.Enabled = True
                If IncludeRev = False Then
                    ' This handler takes the key from CompletePN with the part and revision, while
                    ' TabStrip1_MouseClick stores the locally built text.
                    WhereKey = CompletePN((Text1.Text), (txtRev.Text))
                Else : WhereKey = Text1.Text
                End If
            Else : Me.cmdSearch.Enabled = False
            End If
        ElseIf TabStrip1.SelectedTab.Name = TabPage3.Name Then
            ' The prefix file under DBPath's parts folder is read into lstPrefixes each time this
            ' tab is chosen, so the list matches the file as it stands at that moment.
            LoadfiletoList(DBPath & "parts\rennenia.PRF", lstPrefixes)
            Text2.Focus()
            If Text2.Text <> "" And (Check5.CheckState + Check6.CheckState + Check7.CheckState + Check12.CheckState + Check13.CheckState > 0) Then
                Me.cmdSearch.Enabled = True
            Else : Me.cmdSearch.Enabled = False
            End If
        ElseIf TabStrip1.SelectedTab.Name = TabPage2.Name Then
            LoadfiletoList(DBPath & "parts\rennenia.PRF", lstPrefixes)
            If cmbList.Text <> "" And (Check8.CheckState + Check9.CheckState + Check10.CheckState + Check11.CheckState + ChkUOM.CheckState + chkECO.CheckState) > 0 Then
                Me.cmdSearch.Enabled = True
            Else : Me.cmdSearch.Enabled = False
            End If
        End If
    End Sub

    Private Sub Text1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text1.DoubleClick
        On Error Resume Next
        ' A double-click selects the whole part number so that the next keystroke replaces it.
        Text1.SelectionStart = 0
        Text1.SelectionLength = Len(Text1.Text)
    End Sub

    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        On Error Resume Next
        ' Upper-cases each typed character unless a search is running; for example "a" (97)
        ' becomes "A" (65).
        If searchinprogress = False Then KeyAscii = Asc(UCase(Chr(KeyAscii)))
        eventArgs.KeyChar = Chr(KeyAscii)
        ' A null character is marked handled, so nothing is inserted for it.
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Text1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyUp
        Dim KeyCode As Integer = CInt(eventArgs.KeyCode)
        On Error Resume Next
        ' Key code 112 is Keys.F1; help is opened and the key does not affect the search state.
        If KeyCode = 112 Then
            LaunchUserHelp()
            Exit Sub
        End If
        If searchinprogress Then Exit Sub
        'delete grid contents
        GridWhr.Rows.Clear()
        If IncludeRev Then
            WhereKey = Text1.Text
        Else
            If txtRev.Text <> "" And UCase(txtRev.Text) <> "NO REV" Then
                WhereKey = UCase(Text1.Text & revsepform & txtRev.Text)
            Else : WhereKey = Text1.Text
            End If
        End If
        Me.cmdSearch.Enabled = False
        ' Modes are tested in priority order. Range mode needs both WhereKey and WhereKey2 to pass
        ' IsPN. Quantity mode needs only non-empty text. Otherwise the key must be a listed part
        ' and at least one BOM box must be set.
        If chkRange.CheckState = CheckState.Checked Then
            If IsPN(WhereKey) And IsPN(WhereKey2) Then
                Me.cmdSearch.Enabled = True
            End If
        ElseIf chkqty.CheckState = CheckState.Checked Then
            If Text1.Text <> "" Then Me.cmdSearch.Enabled = True
        ElseIf IsListedPN(WhereKey) And (chkAllBOMs.CheckState + Check2.CheckState + Check3.CheckState + Check4.CheckState > 0) Then
            Me.cmdSearch.Enabled = True
        End If
        lblSearch.Text = ""
    End Sub

    Private Sub Text1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Text1.MouseMove
        On Error Resume Next
        ' Makes the where-used help topic current whenever the pointer moves over the field.
        HelpID = "WhereUsedUtility"
    End Sub
    Private Sub Text2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Text2.TextChanged
        On Error Resume Next
        ' The third tab needs search text plus at least one of Check5, Check6, Check7, Check12 or
        ' Check13.
        If Text2.Text <> "" And (Check5.CheckState + Check6.CheckState + Check7.CheckState + Check12.CheckState + Check13.CheckState > 0) Then
            Me.cmdSearch.Enabled = True
        Else : Me.cmdSearch.Enabled = False
        End If
        lblSearch.Text = ""
    End Sub

    Private Sub txtRev_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtRev.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        On Error Resume Next
        If searchinprogress = False Then KeyAscii = Asc(UCase(Chr(KeyAscii)))
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds WhereKey when the revision changes, by the same rules as Text1_KeyUp. It does not
    ''' clear the grid and has no quantity branch.
    ''' </summary>
    Private Sub txtRev_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtRev.KeyUp
        Dim KeyCode As Integer = CInt(eventArgs.KeyCode)
        On Error Resume Next
        If KeyCode = 112 Then
            LaunchUserHelp()
            Exit Sub
        End If
        If searchinprogress Then Exit Sub
        If IncludeRev Then
            WhereKey = Text1.Text
        Else
            If txtRev.Text <> "" And UCase(txtRev.Text) <> "NO REV" Then
                WhereKey = UCase(Text1.Text & revsepform & txtRev.Text)
            Else : WhereKey = Text1.Text
            End If
        End If
        Me.cmdSearch.Enabled = False
        If chkRange.CheckState = CheckState.Checked Then
            If IsPN(WhereKey) And IsPN(WhereKey2) Then
                Me.cmdSearch.Enabled = True
            End If
        ElseIf IsListedPN(WhereKey) And (chkAllBOMs.CheckState + Check2.CheckState + Check3.CheckState + Check4.CheckState > 0) Then
            Me.cmdSearch.Enabled = True
        End If
        lblSearch.Text = ""
    End Sub

    ''' <summary>
    ''' Works like TabStrip1_ClickEvent and also sets the grid columns. ColQty and ColStatus are
    ''' shown only on the first tab, the only one whose results carry quantity and status.
    ''' </summary>
    Private Sub TabStrip1_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TabStrip1.MouseClick
        On Error Resume Next
        If TabStrip1.SelectedTab.Name = TabPage1.Name Then
            Text1.Focus()
            Dim text As String
            If IncludeRev Then
                text = Text1.Text
            Else
                If txtRev.Text <> "" And UCase(txtRev.Text) <> "NO REV" Then
                    text = UCase(Text1.Text & revsepform & txtRev.Text)
                Else : text = Text1.Text
                End If
            End If
            If IsListedPN(text) And (chkAllBOMs.CheckState + Check2.CheckState + Check3.CheckState + Check4.CheckState > 0) Then
                Me.cmdSearch.Enabled = True
                ' The key stored is exactly the text that passed IsListedPN.
                WhereKey = text
            Else : Me.cmdSearch.Enabled = False
            End If
            ColQty.Visible = True
            ColStatus.Visible = True
        ElseIf TabStrip1.SelectedTab.Name = TabPage3.Name Then
            LoadfiletoList(DBPath & "parts\rennenia.PRF", lstPrefixes)
            Text2.Focus()
            If Text2.Text <> "" And (Check5.CheckState + Check6.CheckState + Check7.CheckState + Check12.CheckState + Check13.CheckState > 0) Then
                Me.cmdSearch.Enabled = True
            Else : Me.cmdSearch.Enabled = False
            End If
            ColQty.Visible = False
            ColStatus.Visible = False
        ElseIf TabStrip1.SelectedTab.Name = TabPage2.Name Then
            LoadfiletoList(DBPath & "parts\rennenia.PRF", lstPrefixes)
            If cmbList.Text <> "" And (Check8.CheckState + Check9.CheckState + Check10.CheckState + Check11.CheckState + ChkUOM.CheckState + chkECO.CheckState > 0) Then
                Me.cmdSearch.Enabled = True
            Else : Me.cmdSearch.Enabled = False
            End If
            ColQty.Visible = False
            ColStatus.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Feeds the part in a result row back into the inputs so that the user can search where that
    ''' part is used. This works only on the first tab, and only while no search is running.
    ''' </summary>
    Private Sub GridWhr_CellMouseDoubleClick(sender As Object, e As DataGridViewCellMouseEventArgs) Handles GridWhr.CellMouseDoubleClick
        On Error Resume Next

        If TabStrip1.SelectedTab.Name <> TabPage1.Name Then
            Exit Sub
        End If
        If searchinprogress Then Exit Sub
        Dim PN As String
        ' Column index 1 holds the part text. When revisions are separate, that text is split
        ' around ", Rev " and "," to refill txtRev and Text1.
        PN = GridWhr.Rows(e.RowIndex).Cells(1).Value.ToString
        If IncludeRev = False Then
            txtRev.Text = GetRightOf(PN, ", Rev ")
            Text1.Text = GetLeftOf(PN, ",")
            If txtRev.Text <> "" Then
                ' A row with no revision gives a key of the upper-cased part alone, without a
                ' separator.
                PN = UCase(Text1.Text & revsepform & txtRev.Text)
            Else : PN = UCase(Text1.Text)
            End If
        Else : Text1.Text = PN
        End If
        If IsListedPN(PN) Then
            Me.cmdSearch.Enabled = True
            WhereKey = PN
        Else : Me.cmdSearch.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Delete removes the selected rows from the grid display only. The wait cursor is set, and
    ''' DoEvents lets it paint before the loop runs.
    ''' </summary>
    Private Sub GridWhr_KeyDown(sender As Object, e As KeyEventArgs) Handles GridWhr.KeyDown
        On Error Resume Next
        If searchinprogress Then Exit Sub
        If e.KeyCode = Keys.Delete Then
            Cursor.Current = Cursors.WaitCursor
            Application.DoEvents()
            For Each row As DataGridViewRow In GridWhr.SelectedRows
                GridWhr.Rows.Remove(row)
            Next
            Cursor.Current = Cursors.Default
        End If

    End Sub

    Private Sub GridWhr_KeyUp(sender As Object, e As KeyEventArgs) Handles GridWhr.KeyUp
        On Error Resume Next
        If Not (e.KeyCode = Keys.F1) Then Exit Sub
        LaunchUserHelp()
    End Sub

    Private Sub GridWhr_MouseEnter(sender As Object, e As EventArgs) Handles GridWhr.MouseEnter
        On Error Resume Next
        HelpID = "WhereUsedUtility"
        ' Gives the grid keyboard focus on hover so that Delete and F1 reach its key handlers
        ' without a click. GridWhr_MouseLeave hands focus back to cmdSearch.
        GridWhr.Select()
    End Sub

    Private Sub GridWhr_MouseLeave(sender As Object, e As EventArgs) Handles GridWhr.MouseLeave
        On Error Resume Next
        cmdSearch.Select()
    End Sub
    ''' <summary>
    ''' Makes units of measure the only list criterion. It clears cmbList and restores its normal
    ''' look, loads the units through LoadUOM when the box is checked and empties the list
    ''' otherwise, and unchecks the other five list boxes.
    ''' </summary>
    Private Sub ChkUOM_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ChkUOM.MouseUp
        On Error Resume Next
        cmbList.DrawMode = DrawMode.Normal
        cmbList.BackColor = White
        cmbList.Text = ""
        If ChkUOM.CheckState = CheckState.Checked Then
            lblList.Text = "Units of Measure"
            LoadUOM(cmbList)
        Else
            lblList.Text = ""
            cmbList.Items.Clear()
        End If
        Check9.CheckState = System.Windows.Forms.CheckState.Unchecked
        Check10.CheckState = System.Windows.Forms.CheckState.Unchecked
        Check8.CheckState = System.Windows.Forms.CheckState.Unchecked
        Check11.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkECO.CheckState = System.Windows.Forms.CheckState.Unchecked
        ' DropDown style lets the user either type a unit or pick one from the loaded list.
        cmbList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown

        ' The combo text was just cleared, so search stays off until a value is present.
        If cmbList.Text <> "" And (Check8.CheckState + Check9.CheckState + Check10.CheckState + Check11.CheckState + ChkUOM.CheckState + chkECO.CheckState > 0) Then
            Me.cmdSearch.Enabled = True
        Else : Me.cmdSearch.Enabled = False
        End If
        lblSearch.Text = ""
    End Sub

    ''' <summary>
    ''' Makes the ECO reference the only list criterion. The combo is emptied and switched to Simple
    ''' style, so the reference is typed rather than picked, and the label takes its wording from
    ''' CmpnyECOname.
    ''' </summary>
    Private Sub chkECO_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkECO.MouseUp
        On Error Resume Next

        cmbList.DrawMode = DrawMode.Normal
        cmbList.BackColor = White
        cmbList.Text = ""
        cmbList.Items.Clear()
        Check9.CheckState = System.Windows.Forms.CheckState.Unchecked
        Check10.CheckState = System.Windows.Forms.CheckState.Unchecked
        Check8.CheckState = System.Windows.Forms.CheckState.Unchecked
        Check11.CheckState = System.Windows.Forms.CheckState.Unchecked
        ChkUOM.CheckState = System.Windows.Forms.CheckState.Unchecked
        cmbList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        If chkECO.CheckState = CheckState.Checked Then lblList.Text = CmpnyECOname & " Reference"
        If cmbList.Text <> "" And (Check8.CheckState + Check9.CheckState + Check10.CheckState + Check11.CheckState + ChkUOM.CheckState + chkECO.CheckState > 0) Then
            Me.cmdSearch.Enabled = True
        Else : Me.cmdSearch.Enabled = False
        End If
        lblSearch.Text = ""
    End Sub

    ''' <summary>
    ''' Switches between single-part and range entry. Both states first restore the part-number
    ''' layout. Checking the box shows the range end fields, clears lstRange, hides Check2, Check3
    ''' and lblCat, and disables search until txtPNrange_KeyUp validates both ends.
    ''' </summary>
    Private Sub chkRange_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRange.CheckedChanged
        On Error Resume Next
        Text1.Visible = True
        If IncludeRev = False Then
            txtRev.Visible = True
            lblRev.Visible = True
        End If
        Label1.Text = "Part#"
        ' Range and quantity modes exclude each other. Each handler unchecks the other box only
        ' when its own box is checked, so that unchecking one box does not undo the other.
        If chkRange.CheckState = CheckState.Checked Then chkqty.CheckState = System.Windows.Forms.CheckState.Unchecked

        If chkRange.CheckState = CheckState.Unchecked Then
            txtPNrange.Visible = False
            txtRevrange.Visible = False
            If IsListedPN(Text1.Text) And (chkAllBOMs.CheckState + Check2.CheckState + Check3.CheckState + Check4.CheckState > 0) Then
                Me.cmdSearch.Enabled = True
                ' In this path the key is Text1 as typed, with no revision added.
                WhereKey = Text1.Text
            Else : Me.cmdSearch.Enabled = False
            End If
            Check2.Visible = True
            Check3.Visible = True
            lblCat.Visible = True
        Else
            txtPNrange.Visible = True
            If IncludeRev = False Then
                txtRevrange.Visible = True
            End If
            Me.cmdSearch.Enabled = False
            lstRange.Items.Clear()
            ' Focus goes to the start part if it is empty, otherwise to the range end.
            If Text1.Text = "" Then Text1.Select() Else txtPNrange.Select()
            Check2.Visible = False
            Check3.Visible = False
            lblCat.Visible = False
        End If
    End Sub

    Private Sub Text1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text1.TextChanged

    End Sub

    Private Sub txtPNrange_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPNrange.DoubleClick
        On Error Resume Next
        txtPNrange.SelectionStart = 0
        txtPNrange.SelectionLength = Len(txtPNrange.Text)
    End Sub

    Private Sub txtPNrange_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPNrange.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
        On Error Resume Next
        If searchinprogress = False Then KeyAscii = Asc(UCase(Chr(KeyAscii)))
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Builds the range-end key WhereKey2 by the same revision rule as WhereKey. Both ends only
    ''' need to pass IsPN, not IsListedPN, so an end does not have to be a listed part.
    ''' </summary>
    Private Sub txtPNrange_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPNrange.KeyUp
        Dim KeyCode As Integer = CInt(e.KeyCode)
        On Error Resume Next
        If KeyCode = 112 Then
            LaunchUserHelp()
            Exit Sub
        End If
        If searchinprogress Then Exit Sub
        If IncludeRev Then
            WhereKey2 = txtPNrange.Text
        Else
            If txtRevrange.Text <> "" And UCase(txtRevrange.Text) <> "NO REV" Then
                WhereKey2 = UCase(txtPNrange.Text & revsepform & txtRevrange.Text)
            Else : WhereKey2 = txtPNrange.Text
            End If
        End If
        Me.cmdSearch.Enabled = False
        If IsPN(WhereKey) And IsPN(WhereKey2) Then
            Me.cmdSearch.Enabled = True
        End If
        lblSearch.Text = ""
    End Sub

    Private Sub txtPNrange_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtPNrange.MouseMove
        On Error Resume Next
        HelpID = "WhereUsedUtility"
    End Sub

    ''' <summary>
    ''' Rebuilds WhereKey2 when the range-end revision changes, exactly as txtPNrange_KeyUp does.
    ''' </summary>
    Private Sub txtRevrange_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtRevrange.KeyUp
        Dim KeyCode As Integer = CInt(e.KeyCode)
        On Error Resume Next
        If KeyCode = 112 Then
            LaunchUserHelp()
            Exit Sub
        End If
        If searchinprogress Then Exit Sub
        If IncludeRev Then
            WhereKey2 = txtPNrange.Text
        Else
            If txtRevrange.Text <> "" And UCase(txtRevrange.Text) <> "NO REV" Then
                WhereKey2 = UCase(txtPNrange.Text & revsepform & txtRevrange.Text)
            Else : WhereKey2 = txtPNrange.Text
            End If
        End If
        Me.cmdSearch.Enabled = False
        If IsPN(WhereKey) And IsPN(WhereKey2) Then
            Me.cmdSearch.Enabled = True
        End If
        lblSearch.Text = ""
    End Sub

    ''' <summary>
    ''' Switches Text1 between part-number entry and quantity entry. Both directions force
    ''' chkAllBOMs on and clear Text1, so a part number is never read as a quantity or the other way
    ''' round. Search is enabled later from Text1_KeyUp once input is typed.
    ''' </summary>
    Private Sub chkqty_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkqty.CheckedChanged
        On Error Resume Next
        chkAllBOMs.CheckState = CheckState.Checked
        Text1.Text = ""

        If chkqty.CheckState = CheckState.Unchecked Then
            Text1.Visible = True
            If IncludeRev = False Then
                txtRev.Visible = True
                lblRev.Visible = True
            End If
            If IncludeRev = False Then
                txtRevrange.Visible = True
            End If
            Label1.Text = "Part#"
            txtPNrange.Visible = False
            txtRevrange.Visible = False

            If IsListedPN(Text1.Text) And (chkAllBOMs.CheckState + Check2.CheckState + Check3.CheckState + Check4.CheckState > 0) Then
                Me.cmdSearch.Enabled = True
                WhereKey = Text1.Text
            Else : Me.cmdSearch.Enabled = False
            End If
            Check2.Visible = True
            Check3.Visible = True
            lblCat.Visible = True
            Text1.Select()
        Else
            ' Unchecking chkRange fires chkRange_CheckedChanged, which shows txtRev and lblRev
            ' again and sets Label1 to "Part#". The lines that follow must run afterwards so that
            ' they hide those controls and label the field "Qty".
            chkRange.CheckState = CheckState.Unchecked
            Text1.Visible = True
            txtRev.Visible = False
            lblRev.Visible = False
            Label1.Text = "Qty"
            txtPNrange.Visible = False
            txtRevrange.Visible = False
            If Text1.Text <> "" And (chkAllBOMs.CheckState + Check2.CheckState + Check3.CheckState + Check4.CheckState > 0) Then
                Me.cmdSearch.Enabled = True
                ' Val reads only the leading number, so "12abc" gives 12 and text with no leading
                ' digits gives 0.
                WhereQty = Val(Text1.Text)
            Else : Me.cmdSearch.Enabled = False
            End If
            Check2.Visible = False
            Check3.Visible = False
            lblCat.Visible = False
            Text1.Select()

        End If
    End Sub

    Private Sub cmbList_DropDown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbList.DropDown
        On Error Resume Next
        ' Saves the current status color, then shows the open list on white so that its items stay
        ' readable.
        currentstatcolor = cmbList.BackColor
        cmbList.BackColor = White
    End Sub
    Private Sub cmbList_DropDownClosed(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbList.DropDownClosed
        On Error Resume Next
        cmbList.BackColor = currentstatcolor
    End Sub
    Private Sub cmdSearch_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSearch.CheckedChanged

    End Sub
End Class

''' <summary>
''' Wraps one path given at construction and resolves it with a single WNetGetUniversalName call
''' into the buffer allocated for the instance.
''' </summary>
Public Class MPR_DotNET_Version

    ' Enumerator used to specify requested information level.
    Public Enum INFO_LEVEL
        ''' <summary>
        ''' Passed as the info-level argument; only the universal-name level is requested here.
        ''' </summary>
        UNIVERSAL_NAME_INFO_LEVEL = 1
        REMOTE_NAME_INFO_LEVEL = 2
    End Enum

    ' Imports the WNetGetUniversalName function from the MPR.DLL (Multiple Provider Router aka the redirector). 
    Private Declare Auto Function GetUName Lib "mpr.dll" Alias "WNetGetUniversalName" (ByVal Path As String, ByVal outName As INFO_LEVEL, ByVal bObj As IntPtr, ByRef bSize As Integer) As Integer

    ' Unviersal "Name path" buffer size.
    Private bufSize As Integer = 1000

    ' Variable to store the requested path.
    Private myPath As String = ""

    ' Pointer used for unmanaged (not managed by .NET) code block when we make calls to the OS to resolve the universal path.
    ' The call to Marshal.AllocHGlobal is in the constructor, 
    ' but the call to Marshal.FreeHGlobal is in the proc GetUniversalName.
    Private lpBuffer As IntPtr = Marshal.AllocHGlobal(bufSize)

    ' Default constructor that takes a path. 
    Public Sub New(ByVal path As String)
        MyBase.New()
        myPath = path
    End Sub

    ' This method's only job is to call the OS to resolve the Universal path of the provided object, and then release the memory block
    ' we allocated in this object's constructor.
    Public Function GetUnivseralName() As String
        Dim myUniversal As New UNIVERSAL_NAME_INFO

        Try
            ' Translate using MPR.DLL
            Dim path As String = myPath
            ' bufSize is passed by reference because the API may write back the buffer size it
            ' needs. A return of 0 means the buffer now holds a universal-name structure.
            Dim ret As Integer = GetUName(path, INFO_LEVEL.UNIVERSAL_NAME_INFO_LEVEL, lpBuffer, bufSize)

            ' Any other non-zero return leaves myUniversal empty, so the method returns "".
            If ret = 0 Then
                ' Buffer is good set pointer on buffer
                Marshal.PtrToStructure(lpBuffer, myUniversal)
            ElseIf ret = 2250 Then
                ' The thrown exception is caught by the Catch below, so a path that is not
                ' connected also yields "". The Finally frees lpBuffer whichever path is taken.
                Throw New ArgumentException("Not Connected")
            End If

        Catch ex As Exception
            Return ""
        Finally
            Marshal.FreeHGlobal(lpBuffer)
        End Try

        ' UniversalName stays Nothing when the API call failed or the structure was not read.
        If myUniversal.UniversalName Is Nothing Then
            Return ""
        Else
            Return (myUniversal.UniversalName.ToString)
        End If

    End Function
End Class

''' <summary>
''' Sequential layout with the Auto character set lets PtrToStructure read the pointer fields in
''' order with the same character width as the Auto-declared API. Because this is a class,
''' PtrToStructure fills the existing instance in place.
''' </summary>
<System.Serializable()> _
<System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential, CharSet:=System.Runtime.InteropServices.CharSet.Auto)> _
Friend Class UNIVERSAL_NAME_INFO
    ''' <summary>
    ''' LPTStr marshaling copies the string that each pointer in the unmanaged buffer refers to into
    ''' a managed string.
    ''' </summary>
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPTStr)> _
    Public UniversalName As String
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPTStr)> _
    Public ConnectionName As String
    <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPTStr)> _
    Public RemainingPath As String

End Class
