' Event handlers for the BOM, ECO and part-number sections of the configuration form. The Apply
' handlers turn control states into key=value lines, set the matching shared flags and write the
' lines to a CFG file in the CONFIG folder under DBPath. Change handlers re-enable the matching
' Apply button, and Apply disables it again once written. The priority and EOF lists share a
' two-step add mode kept in each Add button's Tag ("+" idle, "<" waiting for typed text), and
' entering one list's add mode resets and locks out the other. Every handler starts with On Error
' Resume Next, so a failing statement is skipped and the rest of the handler still runs.
Option Strict Off
Option Explicit On
Partial Class frmConfig
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds lstfile2 from scratch, so BOM.CFG is rewritten with one line per setting in a fixed
    ''' order rather than merged with its old contents.
    ''' </summary>
    Private Sub cmdBOMApply_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBOMApply.Click
        On Error Resume Next

            Cursor.Current = Cursors.WaitCursor
            lstfile2.Items.Clear()
            'allow all BOM mgrs
            If chkAllBOMs.CheckState = 1 Then
                lstfile2.Items.Add("Allow All BMgr=Y")
                AllowAllBMgr = True
            Else
                lstfile2.Items.Add("Allow All BMgr=N")
                AllowAllBMgr = False
            End If
            'allow all BOM exports
            If chkAllowAllBOMExports.CheckState = 1 Then
                lstfile2.Items.Add("AllowAllBOMExports=Y")
                AllowAllBOMExports = True
            Else
                lstfile2.Items.Add("AllowAllBOMExports=N")
                AllowAllBOMExports = False
            End If
            'always use Excel to open BOM.csv in exported zip package
            If chkUseExcel.CheckState = 1 Then
                lstfile2.Items.Add("AlwaysOpenWithExcel=Y")
                AlwaysOpenWithExcel = True
            Else
                lstfile2.Items.Add("AlwaysOpenWithExcel=N")
                AlwaysOpenWithExcel = False
            End If
            'enable implicit duplicate ref check
            If chkEnDupRefs.CheckState = 1 Then
                lstfile2.Items.Add("EnableChkDupRefs=Y")
                ChkDupRefs = True
            Else
                lstfile2.Items.Add("EnableChkDupRefs=N")
                ChkDupRefs = False
            End If
            'enable ref count check
            If chkEnRefCount.CheckState = 1 Then
            lstfile2.Items.Add("EnableChkRefCount=Y")
            ChkRefCount = True
            Else
                lstfile2.Items.Add("EnableChkRefCount=N")
                ChkRefCount = False
            End If
            'always sort bom items alphabetically then part no
            If chkAlwaysSortBOM.CheckState = 1 Then
                lstfile2.Items.Add("AlwaysSortBOM=Y")
                AlwaysSortBOM = True
            Else
                lstfile2.Items.Add("AlwaysSortBOM=N")
                AlwaysSortBOM = False
            End If
            'BOM quantity format
            lstfile2.Items.Add("BOMqtyFormat=" & cmbQtyFmt.Text)
            BOMqtyFormat = cmbQtyFmt.Text
            ' The final False is passed through to WriteFileList unchanged; the in-memory flags
            ' above are already updated whether or not the write succeeds.
            WriteFileList(DBPath & "CONFIG\BOM.CFG", lstfile2, False)
            ' Stays disabled until a change handler such as chkAllowAllBOMExports_CheckedChanged
            ' turns it back on.
            cmdBOMApply.Enabled = False
            Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' HelpID is shared state: it is also appended as the page anchor in mnuCustHelp_Click, so it
    ''' keeps the topic of the last tab help was asked for.
    ''' </summary>
    Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
        On Error Resume Next

            ' SelectedIndex is zero-based, so the first tab gives 1 and maps to "ConfigUsers", the
            ' fifteenth gives 15 and maps to "ConfigBOMs".
            setconfigframe = TabStrip1.SelectedIndex + 1
            ' The chain is ordered by neither tab nor topic; any number outside 1 to 15 leaves
            ' HelpID empty.
            If setconfigframe = 4 Then HelpID = "ConfigDataFolder" Else _
            If setconfigframe = 5 Then HelpID = "ConfigDocs" Else _
            If setconfigframe = 6 Then HelpID = "ConfigParts" Else _
            If setconfigframe = 7 Then HelpID = "ConfigPNstat" Else _
            If setconfigframe = 8 Then HelpID = "PAttributes2" Else _
            If setconfigframe = 9 Then HelpID = "ConfigOrg" Else _
            If setconfigframe = 10 Then HelpID = "ConfigWorkstations" Else _
            If setconfigframe = 1 Then HelpID = "ConfigUsers" Else _
            If setconfigframe = 11 Then HelpID = "ControlVersions" Else _
            If setconfigframe = 12 Then HelpID = "ConfigECOs" Else _
            If setconfigframe = 2 Then HelpID = "ConfigProdCats" Else _
            If setconfigframe = 3 Then HelpID = "AccessLogs" Else _
            If setconfigframe = 13 Then HelpID = "ECO_Attrib1" Else _
            If setconfigframe = 14 Then HelpID = "config_email" Else _
            If setconfigframe = 15 Then HelpID = "ConfigBOMs" _
            Else HelpID = ""
            LaunchAdminHelp()

    End Sub

    Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
        On Error Resume Next

            LaunchWebsite("http://www.support.example/SupportMain.html")

    End Sub

    ''' <summary>
    ''' Each list item becomes both an array slot and a "PriClass=" or "EOF=" line in ECOS1.CFG, in
    ''' the order shown on screen, so the up and down buttons decide the saved order.
    ''' </summary>
    Private Sub cmdECOApply1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdECOApply1.Click
        On Error Resume Next

            Dim i As Integer
            frmNull.lstFile.Items.Clear()
            For i = 0 To lstPriority.Items.Count - 1
                PriorityClass(i) = lstPriority.Items.Item(i).ToString
                frmNull.lstFile.Items.Add("PriClass=" & lstPriority.Items.Item(i).ToString)
            Next i
            ' After the loop i equals the item count, so this blanks the slot just past the last
            ' entry. With 3 priorities, slots 0 to 2 are filled and slot 3 is set to "". The add
            ' handlers cap each list at 7, so this slot is at most index 7.
            PriorityClass(i) = ""
            For i = 0 To lstEOF.Items.Count - 1
                EffectOfChange(i) = lstEOF.Items.Item(i).ToString
                frmNull.lstFile.Items.Add("EOF=" & lstEOF.Items.Item(i).ToString)
            Next i
            EffectOfChange(i) = ""
            'trivial ECO
            If ChkShowNOLEVELECO.Checked = True Then
                frmNull.lstFile.Items.Add("TrivialECOoption=Y")
                ShowNOLEVELECO = True
            Else
                frmNull.lstFile.Items.Add("TrivialECOoption=N")
                ShowNOLEVELECO = False
            End If
            ' frmNull.lstFile is another form's list used as the line buffer for this file.
            WriteFileList(DBPath & "CONFIG\ECOS1.CFG", frmNull.lstFile, False)
            cmdECOApply1.Enabled = False
            Cursor.Current = Cursors.Default

    End Sub

    ''' <summary>
    ''' Takes the item above the selection and reinserts it one place lower, so the selected item
    ''' rises by one. With [A,B,C] and B selected, i is 0, A is removed giving [B,C], then
    ''' reinserted at 1 giving [B,A,C].
    ''' </summary>
    Private Sub PrioirtyUp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PriorityUp.Click
        On Error Resume Next

            PriorityDown.Enabled = True
            Dim i As Integer = lstPriority.SelectedIndex - 1
            Dim str As String
            str = lstPriority.Items.Item(i).ToString
            lstPriority.Items.RemoveAt(i)
            lstPriority.Items.Insert(i + 1, str)
            cmdECOApply1.Enabled = True
            ' Up is disabled once the selection reaches the top row.
            If lstPriority.SelectedIndex < 1 Then PriorityUp.Enabled = False

    End Sub

    ''' <summary>
    ''' Same swap as PrioirtyUp_Click, applied to the EOF list.
    ''' </summary>
    Private Sub EOFup_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EOFup.Click
        On Error Resume Next

            EOFdown.Enabled = True
            Dim i As Integer = lstEOF.SelectedIndex - 1
            Dim str As String
            str = lstEOF.Items.Item(i).ToString
            lstEOF.Items.RemoveAt(i)
            lstEOF.Items.Insert(i + 1, str)
            cmdECOApply1.Enabled = True
            If lstEOF.SelectedIndex < 1 Then EOFup.Enabled = False

    End Sub

    ''' <summary>
    ''' Takes the item below the selection and reinserts it one place higher, so the selected item
    ''' sinks by one. With [A,B,C] and A selected, B is removed giving [A,C] and reinserted at 0
    ''' giving [B,A,C].
    ''' </summary>
    Private Sub PriorityDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PriorityDown.Click
        On Error Resume Next

            PriorityUp.Enabled = True
            Dim i As Integer = lstPriority.SelectedIndex + 1
            Dim str As String
            str = lstPriority.Items.Item(i).ToString
            lstPriority.Items.RemoveAt(i)
            lstPriority.Items.Insert(i - 1, str)
            cmdECOApply1.Enabled = True
            ' With 3 items Count - 2 is 1, so Down is disabled only when the selection is on the
            ' last row (index 2).
            If lstPriority.SelectedIndex > lstPriority.Items.Count - 2 Then PriorityDown.Enabled = False

    End Sub

    ''' <summary>
    ''' Same swap as PriorityDown_Click, applied to the EOF list.
    ''' </summary>
    Private Sub EOFdown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EOFdown.Click
        On Error Resume Next

            EOFup.Enabled = True
            Dim i As Integer = lstEOF.SelectedIndex + 1
            Dim str As String
            str = lstEOF.Items.Item(i).ToString
            lstEOF.Items.RemoveAt(i)
            lstEOF.Items.Insert(i - 1, str)
            cmdECOApply1.Enabled = True
            If lstEOF.SelectedIndex > lstEOF.Items.Count - 2 Then EOFdown.Enabled = False

    End Sub

    ''' <summary>
    ''' The button means Cancel Add while add mode is open and Delete otherwise, chosen by
    ''' PriorityAdd's Tag.
    ''' </summary>
    Private Sub PriorityDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PriorityDelete.Click
        On Error Resume Next

            If PriorityAdd.Tag.ToString = "<" Then
                txtPriority.Enabled = False
                PriorityAdd.Tag = "+"
                ToolTip1.SetToolTip(PriorityAdd, "Add")
                ToolTip1.SetToolTip(PriorityDelete, "Delete")
                stopflashbuttons()
                PriorityUp.Enabled = False
                PriorityDown.Enabled = False
                Label6.Visible = False
                txtPriority.Visible = False
            Else
                ' Removes the selected entry only from the on-screen list; nothing is saved until
                ' cmdECOApply1 is clicked.
                lstPriority.Items.RemoveAt(lstPriority.SelectedIndex)
                cmdECOApply1.Enabled = True
                lstPriority.Focus()
                Command9.Enabled = False
                Command12.Enabled = False
            End If
            ' Shared tail for both branches: closes the text box state, re-enables the EOF Add
            ' that add mode had locked, and clears the selection.
            PriorityDelete.Enabled = False
            txtPriority.Text = ""
            EOFadd.Enabled = True
            ' Setting -1 raises lstPriority_SelectedIndexChanged, which returns at once on -1, so
            ' the buttons set here are not re-enabled.
            lstPriority.SelectedIndex = -1
            lstPriority.Focus()

    End Sub

    ''' <summary>
    ''' Mirror of PriorityDelete_Click for the EOF list; it also re-enables PriorityAdd, which EOF
    ''' add mode disables.
    ''' </summary>
    Private Sub EOFdelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EOFdelete.Click
        On Error Resume Next

            If EOFadd.Tag.ToString = "<" Then
                txtEOF.Enabled = False
                EOFadd.Tag = "+"
                ToolTip1.SetToolTip(EOFadd, "Add")
                ToolTip1.SetToolTip(EOFdelete, "Delete")
                stopflashbuttons()
                EOFup.Enabled = False
                EOFdown.Enabled = False
                Label7.Visible = False
                txtEOF.Visible = False
            Else
                lstEOF.Items.RemoveAt(lstEOF.SelectedIndex)
                cmdECOApply1.Enabled = True
                lstEOF.Focus()
                Command8.Enabled = False
                Command10.Enabled = False
            End If
            EOFdelete.Enabled = False
            txtEOF.Text = ""
            EOFadd.Enabled = True
            PriorityAdd.Enabled = True
            lstEOF.SelectedIndex = -1
            lstEOF.Focus()

    End Sub

    ''' <summary>
    ''' First click ("+") opens add mode and shows txtPriority. Second click ("&lt;") commits the
    ''' typed text and returns to idle.
    ''' </summary>
    Private Sub PriorityAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PriorityAdd.Click
        On Error Resume Next

            Dim i As Integer
            ' Resets the other list's add mode so only one list can be waiting for input at a
            ' time.
            EOFadd.Tag = "+"
            stopflashbuttons()
            If PriorityAdd.Tag.ToString = "+" Then
                PriorityAdd.Tag = "<"
                PriorityDelete.Enabled = True
                EOFadd.Enabled = False
                EOFdelete.Enabled = False
                ClearUpDowns()
                ToolTip1.SetToolTip(PriorityAdd, "Apply Add")
                ToolTip1.SetToolTip(PriorityDelete, "Cancel Add")
                Label6.Visible = True
                txtPriority.Visible = True
                txtPriority.Enabled = True
                flashbutton(PriorityAdd)
                txtPriority.Focus()
            Else
                ' Empty text just closes add mode without adding anything.
                If Len(txtPriority.Text) > 0 Then
                    For i = 0 To lstPriority.Items.Count - 1
                        ' Duplicate check is an exact, case-sensitive string compare, so "High"
                        ' and "high" are both accepted.
                        If lstPriority.Items.Item(i).ToString = txtPriority.Text Then
                            MsgBox("Priority already in list.")
                            txtPriority.Text = ""
                            txtPriority.Focus()
                            Return
                        End If
                    Next i
                    ' More than 6 means 7 are already present. The early Return leaves add mode
                    ' open with the typed text still in the box.
                    If lstPriority.Items.Count > 6 Then
                        MsgBox("Priority count limited to 7.")
                        Return
                    End If
                    lstPriority.Items.Add(txtPriority.Text)
                    cmdECOApply1.Enabled = True
                End If
                ' Back to idle: the Tag returns to "+", the tooltips and flashing are reset, and
                ' EOF Add is usable again.
                txtPriority.Text = ""
                txtPriority.Enabled = False
                PriorityAdd.Tag = "+"
                ToolTip1.SetToolTip(PriorityAdd, "Add")
                ToolTip1.SetToolTip(PriorityDelete, "Delete")
                stopflashbuttons()
                PriorityDelete.Enabled = False
                PriorityUp.Enabled = False
                PriorityDown.Enabled = False
                Label6.Visible = False
                txtPriority.Visible = False
                EOFadd.Enabled = True
                lstPriority.SelectedIndex = -1
                lstPriority.Focus()
            End If

    End Sub

    ''' <summary>
    ''' Mirror of PriorityAdd_Click for the EOF list, with the same duplicate check and 7-entry
    ''' limit.
    ''' </summary>
    Private Sub EOFadd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EOFadd.Click
        On Error Resume Next

            Dim i As Integer
            PriorityAdd.Tag = "+"
            stopflashbuttons()
            If EOFadd.Tag.ToString = "+" Then
                EOFadd.Tag = "<"
                EOFdelete.Enabled = True
                PriorityAdd.Enabled = False
                PriorityDelete.Enabled = False
                ClearUpDowns()
                ToolTip1.SetToolTip(EOFadd, "Apply Add")
                ToolTip1.SetToolTip(EOFdelete, "Cancel Add")
                Label7.Visible = True
                txtEOF.Visible = True
                txtEOF.Enabled = True
                flashbutton(EOFadd)
                txtEOF.Focus()
            Else
                If Len(txtEOF.Text) > 0 Then
                    For i = 0 To lstEOF.Items.Count - 1
                        If lstEOF.Items.Item(i).ToString = txtEOF.Text Then
                            MsgBox("EOF already in list.")
                            txtEOF.Text = ""
                            txtEOF.Focus()
                            Return
                        End If
                    Next i
                    If lstEOF.Items.Count > 6 Then
                        MsgBox("EOF count limited to 7.")
                        Return
                    End If
                    lstEOF.Items.Add(txtEOF.Text)
                    cmdECOApply1.Enabled = True
                End If
                txtEOF.Text = ""
                txtEOF.Enabled = False
                EOFadd.Tag = "+"
                ToolTip1.SetToolTip(EOFadd, "Add")
                ToolTip1.SetToolTip(EOFdelete, "Delete")
                stopflashbuttons()
                EOFdelete.Enabled = False
                EOFup.Enabled = False
                EOFdown.Enabled = False
                Label7.Visible = False
                txtEOF.Visible = False
                PriorityAdd.Enabled = True
                lstEOF.SelectedIndex = -1
                lstEOF.Focus()
            End If

    End Sub

    ''' <summary>
    ''' Selecting an item abandons any pending add and enables Up or Down only where the item can
    ''' actually move.
    ''' </summary>
    Private Sub lstPriority_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstPriority.SelectedIndexChanged
        On Error Resume Next

            ' Needed because the handlers set SelectedIndex to -1. Without this, -1 < Count - 1
            ' would enable Down and Delete with nothing selected.
            If lstPriority.SelectedIndex = -1 Then Return
            PriorityUp.Enabled = False
            PriorityDown.Enabled = False
            PriorityDelete.Enabled = True
            ' Up needs a row above (index > 0) and Down needs a row below (index < Count - 1). A
            ' single-item list gets neither.
            If lstPriority.SelectedIndex > 0 Then PriorityUp.Enabled = True
            If lstPriority.SelectedIndex < lstPriority.Items.Count - 1 Then PriorityDown.Enabled = True
            PriorityAdd.Tag = "+"
            stopflashbuttons()
            txtPriority.Enabled = False
            Label6.Visible = False
            txtPriority.Visible = False
            txtPriority.Text = ""

    End Sub

    ''' <summary>
    ''' Mirror of lstPriority_SelectedIndexChanged for the EOF list.
    ''' </summary>
    Private Sub lstEOF_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstEOF.SelectedIndexChanged
        On Error Resume Next

            If lstEOF.SelectedIndex = -1 Then Return
            EOFup.Enabled = False
            EOFdown.Enabled = False
            EOFdelete.Enabled = True
            If lstEOF.SelectedIndex > 0 Then EOFup.Enabled = True
            If lstEOF.SelectedIndex < lstEOF.Items.Count - 1 Then EOFdown.Enabled = True
            EOFadd.Tag = "+"
            stopflashbuttons()
            ' Unlike the priority handler, this also re-enables both Add buttons, undoing the
            ' lockout from either list's add mode.
            PriorityAdd.Enabled = True
            EOFadd.Enabled = True
            txtEOF.Enabled = False
            Label7.Visible = False
            txtEOF.Visible = False
            txtEOF.Text = ""

    End Sub

    ''' <summary>
    ''' Clicking the text box restores the Add (commit) button and disables the Delete/Cancel
    ''' button.
    ''' </summary>
    Private Sub txtPriority_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPriority.Click
        On Error Resume Next

            PriorityDelete.Enabled = False
            PriorityAdd.Enabled = True

    End Sub

    Private Sub txtEOF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEOF.Click
        On Error Resume Next

            EOFdelete.Enabled = False
            EOFadd.Enabled = True

    End Sub

    ''' <summary>
    ''' Marks part-number settings as changed; this and the similar handlers below only enable the
    ''' matching Apply button.
    ''' </summary>
    Private Sub chkIcons_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIcons.CheckedChanged
        On Error Resume Next

            cmdPNApply.Enabled = True

    End Sub

    ''' <summary>
    ''' Handles the revision length choice for part numbers. The preview and the characters-left
    ''' label depend on whether chkPN(2) is checked.
    ''' </summary>
    Private Sub cmbRevLen_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbRevLen.SelectedIndexChanged
        On Error Resume Next

            Dim chrs As Short
            ' When checked, the combo text maps to a code in temprevlen (1 to 3 fixed, 4 to 6
            ' variable), a preview pattern, and a divider x position scaled by CFGsclW.
            If chkPN(2).CheckState = 1 Then
                If cmbRevLen.Text = "FIXED 1" Then
                    temprevlen = 1
                    lblRev.Text = "X"
                    Line7.X1 = 215 * CFGsclW
                ElseIf cmbRevLen.Text = "FIXED 2" Then
                    temprevlen = 2
                    lblRev.Text = "X X"
                    Line7.X1 = 225 * CFGsclW
                ElseIf cmbRevLen.Text = "FIXED 3" Then
                    temprevlen = 3
                    lblRev.Text = "X X X"
                    Line7.X1 = 235 * CFGsclW
                ElseIf cmbRevLen.Text = "VAR 1-2" Then
                    temprevlen = 4
                    lblRev.Text = "X - X X"
                    Line7.X1 = 245 * CFGsclW
                ElseIf cmbRevLen.Text = "VAR 2-3" Then
                    temprevlen = 5
                    lblRev.Text = "X X - X X X"
                    Line7.X1 = 265 * CFGsclW
                ElseIf cmbRevLen.Text = "VAR 1-3" Then
                    temprevlen = 6
                    lblRev.Text = "X - X X X"
                    Line7.X1 = 255 * CFGsclW
                End If
                ' Line6 is given the same x at both ends, so it is drawn as a vertical line at
                ' Line7's start.
                Line6.X1 = Line7.X1
                Line6.X2 = Line7.X1
            End If
            ' Uses the temprevlen already held rather than the combo text: codes 1 to 3 count as
            ' that many characters, 4 as 2, and 5 or 6 as 3.
            If chkPN(2).CheckState = 0 Then
                If temprevlen < 4 Then
                    chrs = temprevlen
                ElseIf temprevlen = 4 Then
                    chrs = 2
                Else
                    chrs = 3
                End If
                ' Str puts a leading space before positive numbers, which Trim strips. For
                ' example, code 5 gives 31 - 3 = 28 and the label reads "28 CHARS MAX".
                Label39.Text = Trim(Str(31 - chrs)) & " CHARS MAX"
            End If
            cmdPNApply.Enabled = True

    End Sub

    Private Sub chkPartsExpAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPartsExpAll.CheckedChanged
        On Error Resume Next

            cmdPNApply.Enabled = True

    End Sub

    Private Sub chkAllowAllBOMExports_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAllowAllBOMExports.CheckedChanged
        On Error Resume Next

            cmdBOMApply.Enabled = True

    End Sub

    Private Sub chkECRs_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkECRs.CheckedChanged
        On Error Resume Next

            cmdUserApply.Enabled = True

    End Sub

    ''' <summary>
    ''' Opens a custom help page at the anchor held in HelpID, using the program FindExec returns
    ''' for that file.
    ''' </summary>
    Private Sub mnuCustHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuCustHelp.Click
        On Error Resume Next

            Dim fn As String = ""
            Dim xec As String
            ' Only the first match from the top-level help folder is used; the loop exits after
            ' one file.
            For Each foundFile As String In My.Computer.FileSystem.GetFiles(LocalDataPath & "help\", FileIO.SearchOption.SearchTopLevelOnly, "custom*.htm")
                fn = foundFile
                Exit For
            Next

            ' Returns silently when no custom*.htm exists or no program is found for it.
            If fn = "" Then Exit Sub
            xec = FindExec(fn)
            If xec = "" Then Exit Sub
            ' The anchor is appended as "#" plus HelpID before MakeURL. If HelpID is empty, the
            ' URL ends with a bare "#".
            Call Shell(xec & " " & MakeURL(fn & "#" & HelpID), AppWinStyle.NormalFocus)
            Application.DoEvents()

    End Sub

End Class
