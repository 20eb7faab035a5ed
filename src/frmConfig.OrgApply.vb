Option Strict Off
Option Explicit On

Imports System.IO
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports Microsoft.VisualBasic.FileIO

Partial Friend Class frmConfig
	Inherits System.Windows.Forms.Form
    Private a As Boolean

    Public WithEvents lstfile2 As System.Windows.Forms.ListBox

    'update the defs
    Private Sub cmdNewADef_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNewADef.CheckStateChanged

        ' Errors in any step are skipped and the following steps still run, so the list refresh at
        ' the end happens even if the copy fails.
        On Error Resume Next
        'if this was only a click for response then uncheck it immediately
        If cmdNewADef.CheckState = System.Windows.Forms.CheckState.Checked Then
            ' Setting the box back to Unchecked raises CheckStateChanged again, and that second,
            ' unchecked pass is where the work below runs. The check box acts as a push button;
            ' the checked pass only resets it.
            cmdNewADef.CheckState = System.Windows.Forms.CheckState.Unchecked
            Exit Sub
        End If

        Dim oldp As String

        'if this is actually a new def definition routine...
        If cmdNewADef.Text = "NEW" Then

            'set default path if not set yet
            If Trim(PDM1.LastImportPath) = "" Then
                PDM1.LastImportPath = PDM1.LocalDataPath
            End If
            '   ***** open new definition
            diaImportOpen.Title = "Browse for New Default Document"
            ' Builds a filter such as "Name files (*.ext)|*.ext" from the document type in row 0.
            diaImportOpen.Filter = PDM1.doc(butindex, 0, PDM.D.PC) & " files (*" & PDM1.doc(butindex, 0, PDM.D.XT) & ")|" & "*" & PDM1.doc(butindex, 0, PDM.D.XT)
            diaImportOpen.FileName = "*" & PDM1.doc(butindex, 0, PDM.D.XT)
            diaImportOpen.InitialDirectory = PDM1.LastImportPath 'give it good start point
            Dim response As DialogResult = diaImportOpen.ShowDialog()
            If response = DialogResult.Cancel Then
                Exit Sub
            End If
            Dim tempfoldername As String
            tempfoldername = diaImportOpen.FileName
            If tempfoldername <> "" Then
                ' Saved in memory and in the user's registry so the next browse starts in the same
                ' folder.
                PDM1.LastImportPath = PDM1.getpathfromfile(tempfoldername)

                ADVAPI32.RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "LastImportPath", PDM1.LastImportPath)

                '   ***** remove old def  *****
                oldp = PDM1.getpath(butindex, 0, "DEF") & PDM1.doc(butindex, 0, PDM.D.DN)
                ' Overwrites the existing default under its own stored name, so the chosen file
                ' takes that name whatever it was called.
                System.IO.File.Copy(tempfoldername, oldp, True)
            End If
        Else
            'this is the edit def request, so fire app call for edit
            PDM1.launchapp(butindex, "DEF", 0, False, False)
        End If
        ' Refreshes the selected button's details so they reflect the new or edited default.
        lstButtons_SelectedIndexChanged(lstButtons, New System.EventArgs())
    End Sub

    Private Sub cmdNewBDef_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As EventArgs) Handles cmdNewBDef.CheckStateChanged

        On Error Resume Next
        'if this was only a click for response then uncheck it immediately
        If cmdNewBDef.CheckState = System.Windows.Forms.CheckState.Checked Then
            ' Unchecking raises CheckStateChanged again, and the real work runs on that second,
            ' unchecked pass.
            cmdNewBDef.CheckState = System.Windows.Forms.CheckState.Unchecked
            Exit Sub
        End If

        Dim oldp As String
        'if this is actually a new def definition routine...
        If cmdNewBDef.Text = "NEW" Then

            'set default path if not set yet
            If Trim(PDM1.LastImportPath) = "" Then
                PDM1.LastImportPath = PDM1.LocalDataPath
            End If
            '   ***** open new definition
            diaImportOpen.Title = "Browse for New Default Document"
            ' Same as above, but from row 1 of the selected button's documents.
            diaImportOpen.Filter = PDM1.doc(butindex, 1, PDM.D.PC) & " files (*" & PDM1.doc(butindex, 1, PDM.D.XT) & ")|" & "*" & PDM1.doc(butindex, 1, PDM.D.XT)
            diaImportOpen.FileName = "*" & PDM1.doc(butindex, 1, PDM.D.XT)
            diaImportOpen.InitialDirectory = PDM1.LastImportPath 'give it good start point
            Dim response As DialogResult = diaImportOpen.ShowDialog()
            If response = DialogResult.Cancel Then
                Exit Sub
            End If
            Dim tempfoldername As String
            tempfoldername = diaImportOpen.FileName
            If tempfoldername <> "" Then
                PDM1.LastImportPath = PDM1.getpathfromfile(tempfoldername)

                ADVAPI32.RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "LastImportPath", PDM1.LastImportPath)

                '   ***** remove old def  *****
                oldp = PDM1.getpath(butindex, 1, "DEF") & PDM1.doc(butindex, 1, PDM.D.DN)
                System.IO.File.Copy(tempfoldername, oldp, True)
            End If
        Else
            'this is the edit def request, so fire app call for edit
            PDM1.launchapp(butindex, "DEF", 1, False, True)
        End If
        lstButtons_SelectedIndexChanged(lstButtons, New System.EventArgs)
    End Sub

    'old version selection
    Private Sub cmdOldVersion_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As EventArgs) Handles cmdOldVersion.CheckStateChanged

        On Error Resume Next

        'if this was only a click for response then uncheck it immediately
        If cmdOldVersion.CheckState = System.Windows.Forms.CheckState.Checked Then
            ' Unchecking here re-enters this handler with the box unchecked, and the restore below
            ' runs on that pass.
            cmdOldVersion.CheckState = System.Windows.Forms.CheckState.Unchecked
            Exit Sub
        End If

        ' Both delete buttons stay disabled while the restore runs.
        cmdDelCur.Enabled = False
        cmdDelOld.Enabled = False

        Dim oldfile As String
        oldfile = lstOldVer.Items(lstOldVer.SelectedIndex).ToString()
        '   change cursor
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim tempfile As String
        'remove current file for the specific type from path...

        For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
            PDM1.DBPath & "CONFIG\NVCURRENT\", FileIO.SearchOption.SearchTopLevelOnly, VB.Left(oldfile, 5) & "*.*")
            tempfile = PDM1.getfilefrompath(foundFile)
            'first move current version to history, unless it is same file
            If oldfile <> tempfile Then
                Err.Clear()
                System.IO.File.Copy(foundFile, PDM1.DBPath & "CONFIG\NVHISTORY\" & tempfile, True)
                If Err.Number <> 0 Then Continue For
                System.Windows.Forms.Application.DoEvents()
            End If
            ' Every match is deleted unless its copy to history failed, so after the copy below
            ' NVCURRENT holds only the restored file for that prefix.
            PDM1.DeleteFile(foundFile, False)
        Next

        'then move config of choice into current directory
        System.IO.File.Copy(PDM1.DBPath & "CONFIG\NVHISTORY\" & oldfile, PDM1.DBPath & "CONFIG\NVCURRENT\" & oldfile, True)

        'reload lists, minimally
        loadversions()

        'restore cmd's
        cmdOldVersion.Enabled = False
        cmdMove.Enabled = False

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    'OK, start with path stuff
    Private Sub cmdPathApply_Click(ByVal eventSender As System.Object, ByVal eventArgs As EventArgs) Handles cmdPathApply.Click

        On Error Resume Next
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim i As Integer, oldline As String
        Dim exfile As String = PDM1.DBPath & "CONFIG\ORG.CFG"
        'dump the config path & filename into a control to check out contents..

        PDM1.LoadfiletoList(exfile, lstfile2)

        'this is the adm account line edited
        oldline = ""
        For i = 0 To lstfile2.Items.Count - 1
            ' Lines are stored in encoded form, so each is decoded before searching for the key
            ' and re-encoded with MakePassLine when replaced.
            oldline = PDM1.GetPassLine(lstfile2.Items(i).ToString)
            If InStr(oldline, "AdmAct=") > 0 Then
                lstfile2.Items(i) = PDM1.MakePassLine("AdmAct=" & txtDomain.Text)
                Exit For
            End If
        Next
        'not in file yet or simply first config, so...
        If i >= lstfile2.Items.Count Then
            lstfile2.Items.Add(PDM1.MakePassLine("AdmAct=" & txtDomain.Text))
        End If

        'pass line...
        For i = 0 To lstfile2.Items.Count - 1
            oldline = PDM1.GetPassLine(lstfile2.Items(i).ToString)
            If InStr(oldline, "AdmPass=") > 0 Then
                lstfile2.Items(i) = PDM1.MakePassLine("AdmPass=" & txtDomPass.Text)
                Exit For
            End If
        Next
        'not in file yet or simply first config, so...
        If i >= lstfile2.Items.Count Then
            lstfile2.Items.Add(PDM1.MakePassLine("AdmPass=" & txtDomPass.Text))
        End If

        ' The domain box is checked only when both account and password are non-empty.
        If txtDomain.Text <> "" And txtDomPass.Text <> "" Then
            chkDomain.Checked = True
        Else
            chkDomain.Checked = False
        End If
        PDM1.WriteFileList(PDM1.DBPath & "CONFIG\ORG.CFG", lstfile2, False)
        PDM1.AdminAccount = txtDomain.Text
        PDM1.AdminPass = txtDomPass.Text

        'disable
        cmdPathApply.Enabled = False

    End Sub

    'apply install information changes to the workstation and the passfile
    Private Sub cmdCompApply_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCompApply.Click

        Dim newline As String, authstring As String
        Dim auth As String, l As String

        On Error Resume Next
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Dim ind As Integer = lstComps.SelectedIndex

        ' Uses the same index in both lists, so lstComps must list workstations in the same order
        ' as frmNull.lstComp.
        Dim oldline As String = frmNull.lstComp.Items(ind).ToString
        ' The displayed name must equal the leading characters of the stored line, e.g. "PC7"
        ' against a line starting "PC7".
        If lstComps.Items(ind).ToString = VB.Left(oldline, Len(lstComps.Items(ind).ToString)) Then

            'pass info may have been updated, so reset it
            If chkVerify.CheckState = CheckState.Checked Then
                authstring = "V"
                auth = PDM1.GetLineArg(oldline, 1)
                l = PDM1.GetLineArg(oldline, 2)
                newline = PDM1.GetFullAuth(auth, l)
            Else
                authstring = "U"
                newline = "XX"
            End If

            ' An empty location keeps the stored fourth field instead of writing a blank.
            If txtLocation.Text = "" Then txtLocation.Text = PDM1.GetLineArg(oldline, 4)

            ' Field order is: stored field 1, stored field 2, V or U, location, then the auth
            ' value or "XX". Fields are joined with PDM1.TB.
            oldline = PDM1.GetLineArg(oldline, 1) & PDM1.TB & _
                      PDM1.GetLineArg(oldline, 2) & PDM1.TB & _
                      authstring & PDM1.TB & _
                      txtLocation.Text & PDM1.TB & _
                      newline
            VB6.SetItemString(frmNull.lstComp, ind, oldline)

            ' The whole list is rewritten to the pass file, not just the changed line.
            PDM1.WritePassFileList(PDM1.DBPath & "CONFIG\WRKSTN2.PSW", frmNull.lstComp, False)

            cmdCompApply.Enabled = False
            cmdCompDelete.Enabled = False
            txtLocation.Text = ""
            lblMac.Text = ""
            lblAuth.Text = ""
            chkVerify.CheckState = System.Windows.Forms.CheckState.Unchecked

            loadcomputers()

        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    Private Sub cmdCompDelete_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As EventArgs) Handles cmdCompDelete.CheckStateChanged

        On Error Resume Next
        'if this was only a click for response then uncheck it immediately
        If cmdCompDelete.CheckState = System.Windows.Forms.CheckState.Checked Then
            ' Unchecking re-enters this handler, and the deletion below runs on that second pass.
            cmdCompDelete.CheckState = System.Windows.Forms.CheckState.Unchecked
            Exit Sub
        End If

        'dont allow deletion of only verifieed computer
        If lstComps.Items.Count > 1 And chkVerify.CheckState = CheckState.Checked Then
            Dim rsp As MsgBoxResult
            rsp = MsgBox("WARNING:  Removing a verified workstation reduces the number of workstations from which any new workstation installation can be verified.  Continue with removal of this verified workstation?", MsgBoxStyle.YesNo)
            If rsp = MsgBoxResult.No Then Exit Sub
        ElseIf lstComps.Items.Count = 1 Then
            MsgBox("ERROR:  A minimum of one verified workstation must remain in order to verify any new workstation installation.")
            Exit Sub
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        'find the computer in the computers file..
        Dim i As Integer
        For i = 0 To frmNull.lstComp.Items.Count - 1

            ' Only the first line whose start matches the selected name is removed.
            If lstComps.Items(lstComps.SelectedIndex).ToString = VB.Left(frmNull.lstComp.Items(i).ToString, Len(lstComps.Items(lstComps.SelectedIndex))) Then

                'delete it
                frmNull.lstComp.Items.RemoveAt(i)
                'successfully deleted, so rewrite passfile
                PDM1.WritePassFileList(PDM1.DBPath & "CONFIG\WRKSTN2.PSW", frmNull.lstComp, False)

                cmdCompDelete.Enabled = False
                loadcomputers()

                Exit Sub
            End If
        Next i

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    Private Sub cmdDelStat_Click(ByVal eventSender As System.Object, ByVal eventArgs As EventArgs) Handles cmdDelStat.Click

        On Error Resume Next
        ' A Tag of "<" means the button is in its alternate mode. The click then only restores the
        ' Add and Delete tooltips and the "Status" caption, and no status is removed.
        If cmdAddStat.Tag.ToString = "<" Then
            cmdAddStat.Tag = "+"
            ToolTip1.SetToolTip(cmdAddStat, "Add")
            ToolTip1.SetToolTip(cmdDelStat, "Delete")
            stopflashbuttons()
            Command10.Enabled = False
            Command13.Enabled = False
            lblPNstat.Text = "Status"
        Else
            Dim i As Integer = lstStat.SelectedIndex
            ' If the deleted status was the default, the default is cleared so it does not name a
            ' status that no longer exists.
            If lstStat.Items(i).ToString = txtDefStat.Text Then
                txtDefStat.Text = ""
            End If
            ' lstStat and lstColor are parallel lists, so the same index is removed from both to
            ' keep each status paired with its color.
            lstStat.Items.RemoveAt(i)
            lstColor.Items.RemoveAt(i)
            ' Removal is only in the lists; it is saved when Apply is used.
            cmdStatApply.Enabled = True
            lstStat.Focus()
            Command10.Enabled = False
            Command13.Enabled = False
        End If
        cmdDelStat.Enabled = False
        txtStat.Text = ""
        txtStat.BackColor = Color.White
        cmdAddSrccd.Enabled = True
        cmdAddComp.Enabled = True
        cmdStatColor.Visible = False
        lstStat.SelectedIndex = -1
        lstStat.Focus()

    End Sub

    Private Sub cmdOrgApply_Click(ByVal eventSender As System.Object, ByVal eventArgs As EventArgs) Handles cmdOrgApply.Click

        On Error Resume Next
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' ORG.CFG is rebuilt from scratch, so any line not added here is dropped from the file.
        ' The AdmAct and AdmPass lines are re-added so this apply keeps the admin account.
        lstfile2.Items.Clear()
        lstfile2.Items.Add("'Organization globals")
        lstfile2.Items.Add("Organization=" & txtOrg.Text)
        lstfile2.Items.Add("Administrator=" & txtAdmin.Text)
        lstfile2.Items.Add("Login Image=" & txtLoginImg.Text)
        lstfile2.Items.Add("PDM Image=" & txtPDMImg.Text)
        lstfile2.Items.Add("PDM Image2=" & txtPDMImg2.Text)
        lstfile2.Items.Add("Eng Guide=" & txtEngGuide.Text)
        lstfile2.Items.Add("Eng Guide2=" & txtEngGuide2.Text)
        lstfile2.Items.Add("Ref Title1=" & txtRef1.Text)
        lstfile2.Items.Add("Ref Title2=" & txtRef2.Text)

        'add the admin acct info
        lstfile2.Items.Add(PDM1.MakePassLine("AdmAct=" & txtDomain.Text))

        'add the admin password
        lstfile2.Items.Add(PDM1.MakePassLine("AdmPass=" & txtDomPass.Text))

        lstfile2.Items.Add("DB Name=" & txtDBName.Text)

        ' Written before the folder prompts, so the paths are saved even if the user declines to
        ' create a folder.
        PDM1.WriteFileList(PDM1.DBPath & "CONFIG\ORG.CFG", lstfile2, False)

        PDM1.CmpnyNm = txtOrg.Text
        PDM1.CompAdmin = txtAdmin.Text
        PDM1.DBName = txtDBName.Text

        If txtEngGuide.Text <> "" Then
            If Not System.IO.Directory.Exists(txtEngGuide.Text) Then
                Dim rsp As MsgBoxResult
                rsp = MsgBox("Reference Folder #1, '" & txtEngGuide.Text & "' not found.  Create?", MsgBoxStyle.YesNo)
                If rsp = MsgBoxResult.Yes Then
                    My.Computer.FileSystem.CreateDirectory(txtEngGuide.Text)
                End If
            End If
        End If
        ' The path is kept in memory whether or not the folder exists or was created.
        PDM1.EngGuideline = txtEngGuide.Text

        If txtEngGuide2.Text <> "" Then
            If Not System.IO.Directory.Exists(txtEngGuide2.Text) Then
                Dim rsp As MsgBoxResult
                rsp = MsgBox("Reference Folder #2, '" & txtEngGuide2.Text & "' not found.  Create?", MsgBoxStyle.YesNo)
                If rsp = MsgBoxResult.Yes Then
                    My.Computer.FileSystem.CreateDirectory(txtEngGuide2.Text)
                End If
            End If
        End If
        PDM1.EngGuideline2 = txtEngGuide2.Text

        'set coname and pdm captions
        frmPDM.Text = Me.ProductName & " - " & PDM1.CmpnyNm & " - " & PDM1.VersionText & _
            " (" & PDM1.UserName & ")"

        PDM1.Loginpic = txtLoginImg.Text
        PDM1.PDMpic = txtPDMImg.Text
        PDM1.PDMpic2 = txtPDMImg2.Text
        PDM1.Ref1ButtonTitle = txtRef1.Text
        PDM1.Ref2ButtonTitle = txtRef2.Text
        frmPDM.cmdOrg.Text = txtRef1.Text
        frmPDM.cmdOrg2.Text = txtRef2.Text

        ' Image.FromFile raises for a missing or unreadable file. Under On Error Resume Next the
        ' button then keeps its previous image.
        ' Mono's image loader reads only "/" between folders, so the paths are handed over with "/".
        If PDM1.PDMpic <> "" Then frmPDM.cmdOrg.Image = System.Drawing.Image.FromFile(Replace(PDM1.PDMpic, "\", "/"))
        If PDM1.PDMpic2 <> "" Then frmPDM.cmdOrg2.Image = System.Drawing.Image.FromFile(Replace(PDM1.PDMpic2, "\", "/"))

        cmdOrgApply.Enabled = False

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    Private Sub cmdPN2Apply_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPN2Apply.Click

        Dim txtCustom As TextBox(), ic As Short
        ' This runs before On Error Resume Next, so an error here is raised rather than skipped.
        txtCustom = ADVAPI32.ControlArrayUtils.getControlArray(TabPage5, "txtCustom", "")

        On Error Resume Next
        frmNull.lstTemp3.Items.Clear()
        ' Exactly twelve controls, txtCustom(0) to txtCustom(11), are written as CustPNAttrib1 to
        ' CustPNAttrib12. Str(1) gives " 1", and Trim removes the leading space, so index 0
        ' becomes "CustPNAttrib1=".
        For ic = 0 To 11
            frmNull.lstTemp3.Items.Add("CustPNAttrib" & Trim(Str(ic + 1)) & "=" & txtCustom(ic).Text)
        Next ic
        PDM1.WriteFileList(PDM1.DBPath & "CONFIG\CUSTPNATT.CFG", frmNull.lstTemp3, False)
        cmdPN2Apply.Enabled = False

    End Sub

End Class
