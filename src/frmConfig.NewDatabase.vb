' Handles events on the configuration form. Most checkbox, text and option handlers only enable
' the Apply button for their settings group, so nothing is saved until that button is used. The
' larger routines search the activity log files for a part number and show the matches in the
' frmMyECOs grid, write the assignment settings to ASS.CFG along with their globals, switch the
' domain admin fields on or off, check an admin account by impersonating it, and set up and
' register a new database folder. Shared state includes DBPath, the doc array addressed by
' butindex, the editable flag and the frmNull.lstFile list used as a line buffer.
Imports System.IO
Imports System.ComponentModel
Imports System.Drawing.Printing
Imports System.Management
Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Friend Class frmConfig
    Inherits System.Windows.Forms.Form
    Public WithEvents Label1 As System.Windows.Forms.Label

    Private Sub chkAlwaysSortBOM_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAlwaysSortBOM.CheckedChanged
        ' Any error in this handler is skipped silently. The checkbox value is not stored here;
        ' the handler only marks the BOM group as changed.
        On Error Resume Next
        cmdBOMApply.Enabled = True
    End Sub

    Private Sub optExpSepRev_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optExpSepRev.CheckedChanged
        On Error Resume Next
        cmdStatApply.Enabled = True
    End Sub
    Private Sub UsersManualToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UsersManualToolStripMenuItem.Click
        On Error Resume Next
        ' Resets the shared HelpID to empty before launching help, so the launch does not reuse a
        ' value set by another part of the program.
        HelpID = ""
        LaunchUserHelp()
    End Sub
    Private Sub chkUseExcel_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkUseExcel.CheckedChanged
        On Error Resume Next
        cmdBOMApply.Enabled = True
    End Sub
    ''' <summary>
    ''' The Apply button is enabled when the mouse is released over the combo, not when the
    ''' selection changes, because the SelectedIndexChanged handler below is empty. A change made by
    ''' keyboard alone therefore does not enable Apply.
    ''' </summary>
    Private Sub cmbQtyFmt_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmbQtyFmt.MouseUp
        On Error Resume Next
        cmdBOMApply.Enabled = True
    End Sub
    Private Sub cmbQtyFmt_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbQtyFmt.SelectedIndexChanged
    End Sub
    Private Sub cmdStatColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStatColor.Click
        On Error Resume Next
        ' If the dialog is cancelled, the status colour stays as it was.
        If ColorDialog1.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then Exit Sub
        txtStat.BackColor = ColorDialog1.Color
        ' A tag of ">" means the form is not editing an existing status, so only the text box
        ' colour changes. In any other mode, the stored colour of the matching list entry is
        ' updated as well.
        If cmdAddStat.Tag.ToString = ">" Then Exit Sub
        '*********if in edit mode reset color in the list
        Dim linect As Integer
        Dim irow As Integer
        With Me
            linect = 0
            ' The scan starts at the first row and stops at the first entry whose text matches
            ' exactly. If nothing matches, the colour list is not changed and Apply is not
            ' enabled.
            For irow = linect To .lstStat.Items.Count - 1
                If lstStat.Items(irow).ToString = txtStat.Text Then
                    ' lstColor is kept index-parallel to lstStat, so the matched row index
                    ' addresses that status's colour. The colour is stored as an OLE colour number
                    ' converted with Str, which puts a leading space before non-negative values.
                    SetItemString(lstColor, irow, Str(ColorTranslator.ToOle(txtStat.BackColor)))
                    cmdStatApply.Enabled = True
                    Exit Sub
                End If
            Next
        End With

    End Sub

    Private Sub cmdPNlog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPNlog.Click
        Dim row(6) As Object
        On Error Resume Next
        Dim alog As String
        Dim pn As String
        Dim filect, filename, linect As Integer
        Dim ect, ect2 As Integer

        ' The search text is trimmed and upper-cased in the box itself, so the grid title and the
        ' comparisons below use the normalised form.
        txtAllPNact.Text = Trim(UCase(txtAllPNact.Text))
        ' An empty search stops here, before any log file is read.
        Select Case txtAllPNact.Text
            Case ""
                MsgBox("No Part Number specified to search for.")
                Exit Sub
            Case Else
        End Select

        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()

        'the following reads in items that match the part selected
        lstfile2.Items.Clear()
        ' Only top-level files named log*.DAT under DBPath's CONFIG\logs folder are read. Each
        ' file is loaded into lstFile, and then lstFile is scanned.
        For Each foundFile As String In My.Computer.FileSystem.GetFiles(
            (DBPath & "CONFIG\logs\"), FileIO.SearchOption.SearchTopLevelOnly, "log*.DAT")
            'identifies all the log*.DAT files in the logs directory & adds them to the list lstFile
            LoadfiletoList(foundFile, lstFile) 'populates filename in lstFile listbox
            Cursor.Current = Cursors.WaitCursor
            Application.DoEvents()
            'imports the log file
            For filect = 0 To lstFile.Items.Count - 1
                alog = lstFile.Items(filect).ToString 'gets activity line from list box
                Select Case txtAllPNact.Text
                    ' This is a prefix match on the fourth field, the part number. The first
                    ' Len(search) characters of that field are compared with the search text, so a
                    ' search of "AB" matches "AB", "AB1" and "AB-7", but not "XAB".
                    Case Mid(GetLineArg(alog, 4), 1, Len(txtAllPNact.Text)) 'loads all items with matching part number
                        lstfile2.Items.Add(alog)
                    Case Else
                End Select
            Next
        Next

        'pass the found activity log entries to the frmMyECOs grid
        'sort activity array in reverse - most recent first
        frmMyECOs.Grid.Rows.Clear()
        frmMyECOs.Grid.MultiSelect = True
        frmMyECOs.Text = "Document activity log for: " & txtAllPNact.Text
        frmMyECOs.Grid.Columns(0).HeaderText = "User"
        frmMyECOs.Grid.Columns(1).HeaderText = "Date/Time"
        frmMyECOs.Grid.Columns(3).HeaderText = "Action"
        frmMyECOs.Grid.Columns(4).HeaderText = "Item"
        frmMyECOs.Grid.Columns(5).HeaderText = "Part Number"
        frmMyECOs.Grid.Columns(2).Visible = False
        frmMyECOs.Grid.Columns(4).Visible = True
        frmMyECOs.Grid.Columns(5).Visible = True
        ' Entries are added newest-last-read first. The final display order is still set by the
        ' sort on the Dt column after the form is shown.
        For filect = lstfile2.Items.Count - 1 To 0 Step -1
            alog = lstfile2.Items(filect).ToString 'gets activity line from list box
            row(0) = GetLineArg(alog, 1)
            row(3) = GetLineArg(alog, 2) 'action
            row(4) = GetLineArg(alog, 3) 'item
            row(5) = GetLineArg(alog, 4) 'PN
            pn = GetLineArg(alog, 5) 'breaks out date and time
            ' The fifth field holds the date and time joined by a slash. Scanning from the end
            ' finds the last slash, so for "A/B/C/T" the date part is "A/B/C" and the time part is
            ' "T". The two parts are rejoined with a space for CDate.
            For linect = Len(pn) To 1 Step -1
                If Mid(pn, linect, 1) = "/" Then
                    row(1) = CDate(Strings.Left(pn, linect - 1) & " " & Strings.Right(pn, Len(pn) - linect))
                    Exit For
                End If
            Next
            frmMyECOs.Grid.Rows.Add(row)
        Next
        frmMyECOs.Show()
        ' Sorting descending on the Dt column puts the most recent activity at the top.
        frmMyECOs.Grid.Sort(frmMyECOs.Dt, System.ComponentModel.ListSortDirection.Descending)
        frmMyECOs.WindowState = FormWindowState.Normal
        frmMyECOs.Focus()
        Cursor.Current = Cursors.Default
    End Sub

    Private Sub chkTreeStatColor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkTreeStatColor.CheckedChanged
        On Error Resume Next
        cmdStatApply.Enabled = True
    End Sub
    Private Sub ChkShowNOLEVELECO_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ChkShowNOLEVELECO.MouseClick
        On Error Resume Next
        cmdECOApply1.Enabled = True
    End Sub
    Private Sub ChkShowObsoleteECO_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ChkShowObsoleteECO.MouseClick
        On Error Resume Next
        cmdECOApply1.Enabled = True
    End Sub
    Private Sub ChkShowInactiveECO_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ChkShowInactiveECO.MouseClick
        On Error Resume Next
        cmdECOApply1.Enabled = True
    End Sub
    Private Sub ChkShowActiveECO_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles ChkShowActiveECO.MouseClick
        On Error Resume Next
        cmdECOApply1.Enabled = True
    End Sub
    Private Sub cmdEmailTest_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEmailTest.CheckedChanged
    End Sub
    Private Sub txtUser_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUser.TextChanged
    End Sub
    Private Sub txtPass_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPass.KeyUp
        On Error Resume Next
        cmdEmailApply.Enabled = True
    End Sub

    Private Sub chkEnRefCount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkEnRefCount.Click
        On Error Resume Next
        cmdBOMApply.Enabled = True
    End Sub

    Private Sub cmdSetDefStat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSetDefStat.Click
        On Error Resume Next
        ' Both the text and the colour are cleared first, so with no status selected the
        ' default-status box is left blank and white.
        txtDefStat.Text = ""
        txtDefStat.BackColor = Color.White
        If lstStat.SelectedIndex = -1 Then Exit Sub
        txtDefStat.Text = lstStat.SelectedItems(0).ToString
        ' The colour comes from PDM1.GetStatColor for the chosen status name, not from lstColor.
        txtDefStat.BackColor = PDM1.GetStatColor(txtDefStat.Text)
        cmdStatApply.Enabled = True
    End Sub

    Private Sub chkImpDateReq_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkImpDateReq.CheckedChanged
        On Error Resume Next
        cmdECOApply.Enabled = True
    End Sub
    ''' <summary>
    ''' Each setting is written as one line to CONFIG\ASS.CFG through PDM1.WriteFileLine(path, line,
    ''' flag), and the matching global is updated to the same value. In the Else branches the names
    ''' aline and afile are swapped, but the arguments are still passed path first and line second.
    ''' </summary>
    Public Sub UpdateAssignCfgFile()
        On Error Resume Next
        'updates the ASS.CFG file and global variables
        Dim afile, aline As String
        Dim flag As Boolean
        'Save No Assign No Edit if changed
        If optNoAssEdit.Item(0).Checked Then
            afile = DBPath & "CONFIG\ASS.CFG"
            aline = "NOASSNOEDIT"
            ' Only this first pair of writes, NOASSNOEDIT or NOASSALLEDIT, passes False as the
            ' third argument. Every later write passes True.
            flag = CBool(False)
            Call PDM1.WriteFileLine(afile, aline, flag)
            NoAssNoEdit = CBool(True)
        Else
            aline = DBPath & "CONFIG\ASS.CFG"
            afile = "NOASSALLEDIT"
            flag = CBool(False)
            Call PDM1.WriteFileLine(aline, afile, flag)
            NoAssNoEdit = CBool(False)
        End If
        'Save Autoassign if changed
        If chkAutoAssign.Checked Then
            aline = DBPath & "CONFIG\ASS.CFG"
            afile = "AUTOASSIGN=TRUE"
            flag = CBool(True)
            Call PDM1.WriteFileLine(aline, afile, flag)
            AutoAssign = CBool(True)
        Else
            aline = DBPath & "CONFIG\ASS.CFG"
            afile = "AUTOASSIGN=FALSE"
            flag = CBool(True)
            Call PDM1.WriteFileLine(aline, afile, flag)
            AutoAssign = CBool(False)
        End If
        'Save Exp Sep Rev if changed
        If optExpSepRev.Checked Then
            aline = DBPath & "CONFIG\ASS.CFG"
            afile = "EXPORTSEPREV=TRUE"
            flag = CBool(True)
            Call PDM1.WriteFileLine(aline, afile, flag)
            ExportSepRev = CBool(True)
        Else
            aline = DBPath & "CONFIG\ASS.CFG"
            afile = "EXPORTSEPREV=FALSE"
            flag = CBool(True)
            Call PDM1.WriteFileLine(aline, afile, flag)
            ExportSepRev = CBool(False)
        End If
        'Update Show Tree Comments with Status Color 
        If chkTreeStatColor.Checked Then
            aline = DBPath & "CONFIG\ASS.CFG"
            afile = "SHOWTREESTATCOLOR=TRUE"
            flag = CBool(True)
            Call PDM1.WriteFileLine(aline, afile, flag)
            ShowTreeStatColors = CBool(True)
        Else
            aline = DBPath & "CONFIG\ASS.CFG"
            afile = "SHOWTREESTATCOLOR=FALSE"
            flag = CBool(True)
            Call PDM1.WriteFileLine(aline, afile, flag)
            ShowTreeStatColors = CBool(False)
        End If
        'Save Default Status
        txtDefStat.Text = Trim(txtDefStat.Text)
        aline = DBPath & "CONFIG\ASS.CFG"
        afile = "DEFAULTSTATUS=" & Trim(txtDefStat.Text)
        flag = CBool(True)
        Call PDM1.WriteFileLine(aline, afile, flag)
        DefaultStatus = txtDefStat.Text
    End Sub

    Private Sub chkRevZero_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkRevZero.CheckedChanged
        On Error Resume Next
        cmdPNApply.Enabled = True
    End Sub

    Private Sub txtPort_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPort.KeyUp
        On Error Resume Next
        cmdEmailApply.Enabled = True
    End Sub

    Private Sub chkSSL_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkSSL.MouseUp
        On Error Resume Next
        cmdEmailApply.Enabled = True
    End Sub


    Private Sub chkVwRdOnly_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkVwRdOnly.MouseUp
        On Error Resume Next
        ' Nothing is recorded unless the document settings are editable.
        If Not editable Then Exit Sub
        ' Slot 17 of the current document entry holds the CheckState as text. Trim removes the
        ' space that Str adds, so Unchecked is stored as "0" and Checked as "1".
        doc(butindex, 0, 17) = Trim(Str(chkVwRdOnly.CheckState))
        Command4.Enabled = True
        ' Turning the read-only view option on or off clears the IOA, IOB and all-edit options in
        ' the form.
        chkIOA.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkIOB.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkAllEdit.CheckState = System.Windows.Forms.CheckState.Unchecked
    End Sub
    Private Sub txtDomPass_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDomPass.KeyUp
        On Error Resume Next
        cmdPathApply.Enabled = True
    End Sub

    Private Sub txtDomain_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtDomain.KeyUp
        On Error Resume Next
        cmdPathApply.Enabled = True
    End Sub
    Private Sub cmdVerify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdVerify.Click
        'attempts to impersonate account info and match it with what is in the text boxes
        On Error Resume Next
        Dim imp As New RunAs_Impersonator
        If imp.ImpersonateStart(Me.txtDomain.Text, Me.txtDomPass.Text) Then
            If UCase(System.Security.Principal.WindowsIdentity.GetCurrent().Name) = UCase(txtDomain.Text) Then
                MsgBox("Admin account verified: " & System.Security.Principal.WindowsIdentity.GetCurrent().Name)
            End If
            ' ImpersonateStop is reached only when ImpersonateStart returned True.
            imp.ImpersonateStop()
        End If
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdShowAccount.Click
        MsgBox(System.Security.Principal.WindowsIdentity.GetCurrent().Name)
    End Sub
    Private Sub chkDomain_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDomain.CheckedChanged
        On Error Resume Next
        cmdPathApply.Enabled = True
        ' Apply is enabled first, and then the domain fields follow the checkbox state.
        SetDomAccess()
    End Sub
    Public Sub SetDomAccess()
        On Error Resume Next
        ' When the box is checked, the fields are enabled and filled from the stored AdminAccount
        ' and AdminPass. When unchecked, the fields are disabled and both boxes are blanked.
        ' Setting Text here does not raise the KeyUp handlers that enable Apply.
        If chkDomain.Checked Then
            txtDomain.Enabled = True
            txtDomPass.Enabled = True
            Label25.Enabled = True
            Label26.Enabled = True
            cmdVerify.Enabled = True
            cmdShowAccount.Enabled = True
            txtDomain.Text = AdminAccount
            txtDomPass.Text = AdminPass
            txtDomain.Focus()
        Else
            txtDomain.Enabled = False
            txtDomPass.Enabled = False
            Label25.Enabled = False
            Label26.Enabled = False
            cmdVerify.Enabled = False
            cmdShowAccount.Enabled = False
            txtDomain.Text = ""
            txtDomPass.Text = ""
        End If
    End Sub
    Private Sub chkDocExcl_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkDocExcl.MouseUp
        On Error Resume Next
        If Not editable Then Exit Sub
        ' This follows the same pattern as the read-only view option, but writes slot 18 of the
        ' current document entry.
        doc(butindex, 0, 18) = Trim(Str(chkDocExcl.CheckState))
        Command4.Enabled = True
    End Sub
    Private Sub cmdNewDB_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNewDB.Click
        On Error Resume Next
        Dim ect, ect2 As Integer
        Dim alog, apath, achoice As String
        Dim response As MsgBoxResult
        Dim tmpfile, tmpdb, datapath As String
' This is the restart point used when an elevated user asks to retry after a failed folder
' creation.
FillFolderText:
        MsgBox("Locate or create new database folder...")
        frmDirBrowse.ShowDialog()
        ' An empty DirBrowsePath means the browser was closed without choosing a folder.
        If DirBrowsePath = "" Then Exit Sub
        datapath = UCase(DirBrowsePath)
        ' Existence is checked again after CreateDirectory, because a failure there is swallowed
        ' by On Error Resume Next.
        If Not Directory.Exists(datapath) Then
            response = MsgBox("Database folder '" & datapath & "' cannot be found.  Create?", MsgBoxStyle.YesNo)
            If response = MsgBoxResult.Yes Then
                My.Computer.FileSystem.CreateDirectory(datapath)
                Application.DoEvents()
                If Not Directory.Exists(datapath) Then
                    ' A process that is not elevated can only offer a restart as administrator,
                    ' and it exits either way. An elevated process can retry, which goes back to
                    ' the folder browser.
                    If Not isElevated Then
                        response = MsgBox("Database folder creation unsuccessful.  Try again with restart 'as administrator'?", MsgBoxStyle.YesNo)
                        If response = MsgBoxResult.Yes Then
                            elevateprocess(Me.ProductName & " needs to restart 'as administrator' to create new database.  Try again to create new database after the restart.")
                        End If
                        Exit Sub
                    Else
                        response = MsgBox("Database folder creation unsuccessful.  Try again?", MsgBoxStyle.YesNo)
                        If response = MsgBoxResult.Yes Then
                            response = MsgBoxResult.No
                            GoTo FillFolderText
                        Else
                            Exit Sub
                        End If
                    End If
                End If
            Else
                Exit Sub
            End If
        End If
        'Check to see if the target DB is owned by someone else
        'first, check to see if it is password protected "CONFIG\PCHECK2.PSW"
        If File.Exists(datapath & "CONFIG\PCHECK2.PSW") Then
            frmInput.Label1.Text = "WARNING - An existing " & Me.ProductName & " password security file " & _
                    "has been found in the chosen database folder.  Enter any administrative password " & _
                    "for that password security file to continue."
            frmInput.TextBox1.Text = ""
            frmInput.ShowDialog()
            apath = Trim(frmInput.TextBox1.Text)
            ' A blank entry, or one containing "-CANCEL", ends the whole application through End,
            ' not just this routine.
            If apath = "" Or InStr(apath, "-CANCEL") > 0 Then
                End
            Else
            End If
            LoadPassfile(datapath & "CONFIG\PCHECK2.PSW", frmNull.lstFile)
            ' The second field of each line in the password file is compared with the entered
            ' password. If the loop finishes without a match, ect equals the item count, which is
            ' the test on the next line.
            For ect = 0 To frmNull.lstFile.Items.Count - 1
                alog = frmNull.lstFile.Items.Item(ect).ToString 'gets activity line from list box
                If apath = GetLineArg(alog, 2) Then Exit For
            Next
            If ect = frmNull.lstFile.Items.Count Then
                MsgBox("Administrative password on '" & DirBrowsePath & "' not valid.  " & _
                        "Cancelling creation of new database.")
                Exit Sub
            End If
            'gets user name for this line & checks rights
            apath = frmNull.lstFile.Items.Item(ect).ToString
            ' The third field of the matching line is a rights bit mask, and bit 16 is required. A
            ' value of 17 passes because 17 And 16 = 16, while 15 fails because 15 And 16 = 0.
            If Not (CInt(Val(GetLineArg(apath, 3))) And 16) = 16 Then
                MsgBox("This password does not carry administrative rights.  " & _
                "Cancelling creation of new database.")
                Exit Sub
            End If
        End If
        'Check if old files there (no CONFIG dir)
        If Not Directory.Exists(datapath & "CONFIG\") Then
            MakeNewDataPath(datapath)
            'Exit if no new DB name found
            tmpdb = Trim(InputBox("Enter new database name:", Me.ProductName & " Database"))
            ' A blank name exits after MakeNewDataPath has already built the folder structure, so
            ' that folder is left unregistered.
            If tmpdb = "" Then Exit Sub
            'set the db name in ORG.CFG
            'patch the unicode here when required
            If Not IsFileUnicode(datapath & "CONFIG\ORG.CFG") Then
                LoadfiletoList(datapath & "CONFIG\ORG.CFG", frmNull.lstFile)
                WriteFileList(datapath & "CONFIG\ORG.CFG", frmNull.lstFile, False)
            End If
            ' The first line containing "DB Name=" is replaced and the file is rewritten. If no
            ' such line exists, ect ends at the item count and the line is appended instead. If
            ' the file cannot be loaded, nothing is written.
            If LoadfiletoList(datapath & "CONFIG\ORG.CFG", frmNull.lstFile) Then
                For ect = 0 To frmNull.lstFile.Items.Count - 1
                    tmpfile = frmNull.lstFile.Items(ect).ToString
                    If InStr(tmpfile, "DB Name=") > 0 Then
                        frmNull.lstFile.Items(ect) = "DB Name=" & tmpdb
                        WriteFileList(datapath & "CONFIG\ORG.CFG", frmNull.lstFile, False)
                        Exit For
                    End If
                Next
                If ect >= frmNull.lstFile.Items.Count Then
                    WriteFileLine(datapath & "CONFIG\ORG.CFG", "DB Name=" & tmpdb, True)
                End If
            End If
        End If
        ' The folder is registered whether it was newly built or already held a CONFIG folder.
        AddToDBList(datapath)
    End Sub

End Class
