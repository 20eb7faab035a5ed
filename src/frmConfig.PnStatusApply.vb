#Region "Imports"

Imports Microsoft.VisualBasic.Compatibility
Imports System.IO
Imports System.Drawing.Printing


#End Region

Partial Friend Class frmConfig
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Checks the part number settings, warns before changing a layout that existing parts files
	''' rely on, and writes PN.CFG. It then copies the same values into the globals the rest of the
	''' program reads. On Error Resume Next means a failing step is skipped rather than reported.
	''' </summary>
	Private Sub cmdPNApply_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPNApply.Click
		Dim response As MsgBoxResult
		Dim n As Short

		On Error Resume Next


		' Trim makes a field that holds only spaces count as blank. Only these three text fields
		' are checked here.
		If ((Trim(txtPrfxLen.Text) = "")) Then
			MsgBox("Prefix length can't be blank.")
			txtPrfxLen.Select()
			Exit Sub
		End If

		If ((Trim(txtPrfxSep.Text) = "")) Then
			MsgBox("Prefix separator can't be blank.")
			txtPrfxSep.Select()
			Exit Sub
		End If

		If ((Trim(txtRevSep.Text) = "")) Then
			MsgBox("Revision separator can't be blank.")
			txtRevSep.Select()
			Exit Sub
		End If


		' Turns the combo text into the stored code from 1 to 6. The fixed lengths keep their own
		' number and the variable ranges take 4, 5 and 6, so "VAR 2-3" gives 5. Any other text
		' leaves 0.
		temprevlen = 0
		If (cmbRevLen.Text = "FIXED 1") Then
			temprevlen = 1
		ElseIf (cmbRevLen.Text = "FIXED 2") Then
			temprevlen = 2
		ElseIf (cmbRevLen.Text = "FIXED 3") Then
			temprevlen = 3
		ElseIf (cmbRevLen.Text = "VAR 1-2") Then
			temprevlen = 4
		ElseIf (cmbRevLen.Text = "VAR 2-3") Then
			temprevlen = 5
		ElseIf (cmbRevLen.Text = "VAR 1-3") Then
			temprevlen = 6
		End If

		' The warning comes up only when PN.CFG already exists, the parts folder holds at least
		' one .DAT file, and one of these differs from the current globals: prefix length,
		' revision separator, revision length code, or the chosen release form. The prefix
		' separator and the optional prefixes never raise it.
		If (File.Exists(DBPath & "CONFIG\PN.CFG")) Then
			If (fdir(DBPath & "parts\*.DAT") <> "") Then
				If ((prfxcharlen <> Val(txtPrfxLen.Text)) Or (revsepform <> txtRevSep.Text) Or (revcharlen <> temprevlen) Or (chkPN(0).CheckState = 1 And nonrelrevform <> "#") Or (chkPN(1).CheckState = 1 And relrevform <> "#")) Then
					' Button style 4 gives Yes and No.
					response = MsgBox("WARNING:  Changing part number configuration is not recommended as any existing part numbers may become inaccessible.  Continue?", 4)
					' On No the controls are reset from the globals now in force and nothing is
					' written. chkPN(0) and chkPN(1) are set as a pair, one checked and one clear,
					' depending on whether nonrelrevform is "#".
					If (response = MsgBoxResult.No) Then
						txtPrfxLen.Text = Trim(Str(prfxcharlen))
						txtRevSep.Text = revsepform
						temprevlen = 0
						If (revcharlen = 1) Then
							temprevlen = 1
							cmbRevLen.Text = "FIXED 1"
						ElseIf (revcharlen = 2) Then
							temprevlen = 2
							cmbRevLen.Text = "FIXED 2"
						ElseIf (revcharlen = 3) Then
							temprevlen = 3
							cmbRevLen.Text = "FIXED 3"
						ElseIf (revcharlen = 4) Then
							temprevlen = 4
							cmbRevLen.Text = "VAR 1-2"
						ElseIf (revcharlen = 5) Then
							temprevlen = 5
							cmbRevLen.Text = "VAR 2-3"
						ElseIf (revcharlen = 6) Then
							temprevlen = 6
							cmbRevLen.Text = "VAR 1-3"
						End If

						If (nonrelrevform = "#") Then
							chkPN(0).CheckState = CheckState.Checked
							chkPN(1).CheckState = CheckState.Unchecked
						Else
							chkPN(0).CheckState = CheckState.Unchecked
							chkPN(1).CheckState = CheckState.Checked
						End If

						Exit Sub
					End If
				End If
			End If
		End If

		' The whole file is built line by line in lstfile2 and then written in a single
		' WriteFileList call.
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		lstfile2.Items.Clear()
		lstfile2.Items.Add("'Part number configurations")
		lstfile2.Items.Add("Prefix Seperator=" & txtPrfxSep.Text)
		lstfile2.Items.Add("Prefix Length=" & txtPrfxLen.Text)
		lstfile2.Items.Add("Rev Seperator=" & txtRevSep.Text)
		' Rev Length holds the 1 to 6 code from above, not a character count.
		lstfile2.Items.Add("Rev Length=" & Trim(Str(temprevlen)))
		' Only chkPN(1) is written, as N when it is checked and L otherwise. chkPN(0) is treated
		' as its opposite.
		If (chkPN(1).CheckState = 1) Then
			lstfile2.Items.Add("Rev Release=N")
		Else
			lstfile2.Items.Add("Rev Release=L")
		End If
		If (chkPN(2).CheckState = 1) Then
			lstfile2.Items.Add("Include Rev=Y")
		Else
			lstfile2.Items.Add("Include Rev=N")
		End If
		If (chkPN(3).CheckState = 1) Then
			lstfile2.Items.Add("Allow Downrev=Y")
		Else
			lstfile2.Items.Add("Allow Downrev=N")
		End If
		If (chkPN(4).CheckState = 1) Then
			lstfile2.Items.Add("Allow Manrev=Y")
		Else
			lstfile2.Items.Add("Allow Manrev=N")
		End If
		If (chkPN(5).CheckState = 1) Then
			lstfile2.Items.Add("Allow All PMgr=Y")
		Else
			lstfile2.Items.Add("Allow All PMgr=N")
		End If
		lstfile2.Items.Add("OptPrefixA=" & txtOptA.Text)
		lstfile2.Items.Add("OptPrefixB=" & txtOptB.Text)
		lstfile2.Items.Add("OptPrefixC=" & txtOptC.Text)

		' Each of these three checkboxes goes to the file and also updates its global straight
		' away.
		If (chkIcons.CheckState = 1) Then
			lstfile2.Items.Add("ShowIcons=Y")
			ShowPartsIcons = True
		Else
			lstfile2.Items.Add("ShowIcons=N")
			ShowPartsIcons = False
		End If

		If (chkRevZero.CheckState = 1) Then
			lstfile2.Items.Add("RevZero=Y")
			AllowRevZero = True
		Else
			lstfile2.Items.Add("RevZero=N")
			AllowRevZero = False
		End If

		If (chkPartsExpAll.CheckState = 1) Then
			lstfile2.Items.Add("AllowAlltoExport=Y")
			AllowAllPNExports = True
		Else
			lstfile2.Items.Add("AllowAlltoExport=N")
			AllowAllPNExports = False
		End If

		' The globals below are updated after the write is attempted. Under On Error Resume Next
		' they still change if the write fails.
		WriteFileList(DBPath & "CONFIG\PN.CFG", lstfile2, False)

		OptPrefixA = txtOptA.Text
		OptPrefixB = txtOptB.Text
		OptPrefixC = txtOptC.Text

		' Val reads the leading number of the text. With "3", prfxcharlen is 3 and prfxlen is 4,
		' which counts one separator character. A separator of "N" means none, so prfxlen stays 3.
		' minpnlen then comes to 6 with a separator and 5 without.
		prfxcharlen = CInt(Val(txtPrfxLen.Text))
		prfxlen = prfxcharlen + 1
		revsepform = txtRevSep.Text
		prfxsepform = txtPrfxSep.Text
		If (prfxsepform = "N") Then
			prfxsepform = ""
			prfxlen = prfxcharlen
		End If
		revcharlen = temprevlen
		minpnlen = prfxlen + 2

		' n is 1 when chkPN(0) is checked. InitPNglobals receives it together with the revision
		' length code.
		If (chkPN(0).CheckState = 1) Then
			n = 1
		Else
			n = 0
		End If
		InitPNglobals(revcharlen, n)

		If (chkPN(4).CheckState = 1) Then
			AllowManrev = True
		Else
			AllowManrev = False
		End If

		If (chkPN(5).CheckState = 1) Then
			AllowAllPMgr = True
		Else
			AllowAllPMgr = False
		End If

		If (chkPN(2).CheckState = 1) Then
			IncludeRev = True
			AllowManrev = True
		Else
			IncludeRev = False
			AllowManrev = False
		End If

		' ExportSepRev can be true only when the revision is left out of the part number and
		' optExpSepRev is checked.
		If (IncludeRev = True) Then
			ExportSepRev = False
		ElseIf (optExpSepRev.Checked = True) Then
			ExportSepRev = True
		Else
			ExportSepRev = False
		End If

		' Disabling Apply marks the settings as saved. The key handlers for the option prefixes
		' enable it again.
		cmdPNApply.Enabled = False
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub

	''' <summary>
	''' Setting the state back to 0 fires this handler again with the box unchecked, and that nested
	''' call runs the body. So each click runs the body once and the button never stays down.
	''' </summary>
	Private Sub cmdRegInfo_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRegInfo.CheckStateChanged
		On Error Resume Next

		If (cmdRegInfo.CheckState = 1) Then
			cmdRegInfo.CheckState = 0
			Exit Sub
		End If


		' REG.CFG is loaded into frmNull.lstFile, which is used as a scratch list so LoadStrParam
		' can find Phone= and Email=. The other lines come from globals.
		LoadfiletoList(DBPath & "CONFIG\REG.CFG", frmNull.lstFile)

		txtReg.Text = "Version=" & VersionText & CRLF
		txtReg.Text = txtReg.Text & "Serial=SERIAL_NUMBER_PLACEHOLDER" & CRLF
		txtReg.Text = txtReg.Text & "Org=" & CmpnyNm & CRLF
		txtReg.Text = txtReg.Text & "Name=" & CompAdmin & CRLF
		txtReg.Text = txtReg.Text & "Phone=" & LoadStrParam("Phone=", frmNull.lstFile) & CRLF
		txtReg.Text = txtReg.Text & "Email=" & LoadStrParam("Email=", frmNull.lstFile) & CRLF
		txtReg.Text = txtReg.Text & "Comp=" & computername & CRLF
		txtReg.Text = txtReg.Text & "MACid=" & macident & CRLF
		txtReg.Text = txtReg.Text & "Editors=" & Trim(Str(max_editors)) & CRLF
		txtReg.Text = txtReg.Text & "FeatureSet= " & Trim(Str(FeatureSet))

		' The text is also left in txtReg after it is copied.
		My.Computer.Clipboard.Clear()
		My.Computer.Clipboard.SetText((txtReg.Text))
		MsgBox("Registration info has been copied to clipboard.")

	End Sub

	Private Sub cmdStatApply_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStatApply.Click
		Dim curline As String
		Dim listnum As Short
		Dim i As Integer

		On Error Resume Next

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

		' The default status must be set before anything is written.
		If (txtDefStat.Text = "") Then
			MsgBox("Must set a default P/N Status.")
			txtDefStat.Select()
			Exit Sub
		End If

		'First configure the default file
		lstFile.Items.Clear()
		' lstStat and lstColor are parallel lists. Each line holds a status, a tab, then its
		' colour, so lstColor needs at least as many items as lstStat.
		For i = 0 To lstStat.Items.Count - 1
			lstFile.Items.Add(lstStat.Items.Item(i).ToString & TB & lstColor.Items.Item(i).ToString)
		Next i

		' Err is cleared so the checks see only errors from these writes. Each later file is
		' written only if the earlier writes succeeded. Any failure stops the method before the
		' globals change, though STAT2.CFG may already have been written.
		Err.Clear()
		WriteFileList(DBPath & "CONFIG\STAT2.CFG", lstFile, False)
		If (Err.Number = 0) Then WriteFileList(DBPath & "CONFIG\SRCCD.CFG", lstSrcCode, False)
		If (Err.Number = 0) Then WriteFileList(DBPath & "CONFIG\COMPL.CFG", lstComp, False)
		If (Err.Number <> 0) Then
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			MsgBox("Unable to save configuration: " & Err.Description)
			Exit Sub
		End If


		UpdateAssignCfgFile()

		' The globals are filled from STAT2.CFG as read back, not from lstFile. In each line,
		' field 1 is the status and field 2 the colour.
		LoadfiletoList(DBPath & "CONFIG\STAT2.CFG", frmNull.lstFile)

		For i = 0 To frmNull.lstFile.Items.Count - 1
			curline = frmNull.lstFile.Items.Item(i).ToString
			listnum = 1
			If (Trim(GetLineArg(curline, listnum) <> "")) Then
				statlist(i) = GetLineArg(frmNull.lstFile.Items.Item(i).ToString, 1)
				statcolor(i) = GetLineArg(frmNull.lstFile.Items.Item(i).ToString, 2)
			End If
		Next i
		' After the loop, i equals the item count, so an empty string marks the end just past the
		' last entry. SrcCodeList and CompCodeList get the same end marker, so each array needs
		' room for count + 1 items.
		statlist(i) = ""
		' ECO options are only switched from Y to N here. An unchecked box turns its option off
		' and a checked box leaves the file line as it is. The match is exact, such as
		' "ActiveECOoption=Y".
		LoadfiletoList(DBPath & "CONFIG\ECOS1.CFG", frmNull.lstFile)
		If (chkAct.Checked = False) Then
			For i = 0 To frmNull.lstFile.Items.Count - 1
				If (frmNull.lstFile.Items.Item(i).ToString = "ActiveECOoption=Y") Then
					frmNull.lstFile.Items.Item(i) = "ActiveECOoption=N"
					ShowActiveECO = False
					Exit For
				End If
			Next i
		End If
		If (chkInact.Checked = False) Then
			For i = 0 To frmNull.lstFile.Items.Count - 1
				If (frmNull.lstFile.Items.Item(i).ToString = "InactiveECOoption=Y") Then
					frmNull.lstFile.Items.Item(i) = "InactiveECOoption=N"
					ShowInactiveECO = False
					Exit For
				End If
			Next i
		End If
		If (chkObs.Checked = False) Then
			For i = 0 To frmNull.lstFile.Items.Count - 1
				If (frmNull.lstFile.Items.Item(i).ToString = "ObsoleteECOoption=Y") Then
					frmNull.lstFile.Items.Item(i) = "ObsoleteECOoption=N"
					ShowObsoleteECO = False
					Exit For
				End If
			Next i
		End If
		WriteFileList(DBPath & "CONFIG\ECOS1.CFG", frmNull.lstFile, False)

		LoadfiletoList(DBPath & "CONFIG\SRCCD.CFG", frmNull.lstFile)
		For i = 0 To frmNull.lstFile.Items.Count - 1
			SrcCodeList(i) = frmNull.lstFile.Items.Item(i).ToString
		Next i
		SrcCodeList(i) = ""

		LoadfiletoList(DBPath & "CONFIG\COMPL.CFG", frmNull.lstFile)
		For i = 0 To frmNull.lstFile.Items.Count - 1
			CompCodeList(i) = frmNull.lstFile.Items.Item(i).ToString
		Next i
		CompCodeList(i) = ""

		' After saving, the status editor fields and the selection are cleared.
		cmdStatApply.Enabled = False
		txtStat.Text = ""
		txtStat.BackColor = System.Drawing.Color.White
		lstStat.SelectedIndex = -1
		txtSrcCode.Text = ""
		txtComp.Text = ""
		ResetAttribsTab()
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub

	''' <summary>
	''' A rename is only staged here: the list item becomes "old~new", and cmdCatApply, which this
	''' enables, takes it from there. A name whose .TXT file already exists is refused and the box
	''' goes back to the selected item.
	''' </summary>
	Private Sub cmdUpdate_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUpdate.Click

		On Error Resume Next

		If (File.Exists(DBPath & "CONFIG\Categories\" & txtCat.Text & ".TXT")) Then
			MsgBox("Category '" & txtCat.Text & "' already exists.  Use a different category name.")
			txtCat.Text = lstCategory.Items.Item(lstCategory.SelectedIndex).ToString
			Exit Sub
		End If

		VB6.SetItemString(lstCategory, lstCategory.SelectedIndex, lstCategory.Items.Item(lstCategory.SelectedIndex).ToString & "~" & txtCat.Text)
		cmdUpdate.Enabled = False
		cmdCatApply.Enabled = True
		cmdCatCancel.Enabled = True
		cmdCatApply.Focus()
	End Sub

	''' <summary>
	''' This uses the same reset-to-0 pattern as cmdRegInfo, so the body runs from the nested
	''' unchecked call.
	''' </summary>
	Private Sub cmdUpdtList_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUpdtList.CheckStateChanged
		Dim histfile As String
		On Error Resume Next

		If (cmdUpdtList.CheckState = 1) Then
			cmdUpdtList.CheckState = 0
			Exit Sub
		End If

		' Named as lstCurVer_SelectedIndexChanged finds it (lower case: file names are case-sensitive on Mono).
		histfile = DBPath & "CONFIG\NVCURRENT\" & LCase(Microsoft.VisualBasic.Left(lstCurVer.Items.Item(lstCurVer.SelectedIndex).ToString, Len(PROGRAMROOTNAME))) & ".hst"

		' The title uses the same prefix of the selected version, as long as PROGRAMROOTNAME, but
		' keeps its case.
		FiletoTextViewer(histfile, ProductName & " - " & CmpnyNm & " - Revision History " & Microsoft.VisualBasic.Left(lstCurVer.Items.Item(lstCurVer.SelectedIndex).ToString, Len(PROGRAMROOTNAME)))

	End Sub

	Private Sub cmdUserApply_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUserApply.Click
		Dim newinfo As String = ""
		Dim i As Integer
		Dim parts() As String

		On Error Resume Next

		' The confirmation box becomes visible only once the password has been typed in, so a
		' password that was not changed skips this check.
		If (txtPassword2.Visible = True And txtPassword.Text <> txtPassword2.Text) Then
			MsgBox("Password not confirmed.  Try again.")
			txtPassword2.Text = ""
			txtPassword.Text = ""
			txtPassword.Focus()
			Exit Sub
		End If

		' When the signed-in administrator edits their own entry without changing the password,
		' Check1(14) is checked again and the save goes on.
		If (txtPassword2.Visible = False And lblUsername.Text = UserName And Check1(14).CheckState = 0) Then
			MsgBox("Current administrator cannot remove themselves from having administrative rights.  To relinquish administrative rights, log in as a different or create another administrator to remove you.")
			Check1(14).CheckState = 1
		End If
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

		' axlev is a bit mask. Each CheckState is multiplied by its own power of two, from 1 to
		' 131072. With only Check1(14) and Check1(12) checked, axlev = 16 + 1 = 17.
		axlev = CInt(Check1((14)).CheckState) * 16 + CInt(Check1((0)).CheckState) * 65536 + CInt(Check1((1)).CheckState) * 8 + CInt(Check1((2)).CheckState) * 4 + CInt(Check1((3)).CheckState) * 2 + CInt(Check1((4)).CheckState) * 8192 + CInt(Check1((6)).CheckState) * 256 + CInt(Check1((7)).CheckState) * 512 + CInt(Check1((8)).CheckState) * 1024 + CInt(Check1((9)).CheckState) * 2048 + CInt(Check1((15)).CheckState) * 4096 + CInt(Check1((10)).CheckState) * 128 + CInt(Check1((11)).CheckState) * 16384 + CInt(Check1((12)).CheckState) * 1 + CInt(Check1((13)).CheckState) * 32 + CInt(Check1((5)).CheckState) * 64 + CInt(Check1((16)).CheckState) * 32768 + CInt(chkECRs.CheckState) * 131072

		' With lblUsername shown, an existing entry is edited. The match uses the name plus a tab,
		' so "bob" does not match "bobby". Otherwise a new line is appended without looking for an
		' existing entry with the same name.
		If (lblUsername.Visible = True) Then
			For i = 0 To frmNull.lstPass.Items.Count - 1
				If (lblUsername.Text & TB = Microsoft.VisualBasic.Left(frmNull.lstPass.Items.Item(i).ToString, 1 + Len(lblUsername.Text))) Then
					' Each entry holds name, password, access level, full name, location and
					' email, separated by tabs.
					ReDim parts(10)
					parts(0) = lblUsername.Text
					parts(1) = TB
					parts(2) = txtPassword.Text
					parts(3) = TB
					parts(4) = Trim(Str(axlev))
					parts(5) = TB
					parts(6) = txtFullName.Text
					parts(7) = TB
					parts(8) = txtLoc.Text
					parts(9) = TB
					parts(10) = txtUserEmail.Text
					newinfo = parts(0) & parts(1) & parts(2) & parts(3) & parts(4) & parts(5) & parts(6) & parts(7) & parts(8) & parts(9) & parts(10)
					VB6.SetItemString(frmNull.lstPass, i, newinfo)

					' Editing one's own entry changes the live level at once.
					If (UserName = lblUsername.Text) Then level = axlev

					' frmPDM's TimerNotifs_Tick is run straight away instead of waiting for its
					' timer.
					frmPDM.TimerNotifs_Tick(Nothing, New System.EventArgs)

					Exit For
				End If
			Next i
		Else
			ReDim parts(10)
			parts(0) = txtUsername.Text
			parts(1) = TB
			parts(2) = txtPassword.Text
			parts(3) = TB
			parts(4) = Trim(Str(axlev))
			parts(5) = TB
			parts(6) = txtFullName.Text
			parts(7) = TB
			parts(8) = txtLoc.Text
			parts(9) = TB
			parts(10) = txtUserEmail.Text
			newinfo = parts(0) & parts(1) & parts(2) & parts(3) & parts(4) & parts(5) & parts(6) & parts(7) & parts(8) & parts(9) & parts(10)
			frmNull.lstPass.Items.Add((newinfo))
		End If

		loadecofile()

		' If the write fails, frmNull.lstPass still holds the change. updateuserlist runs on both
		' paths.
		Err.Clear()
		WritePassFileList(DBPath & "CONFIG\PCHECK2.PSW", frmNull.lstPass, False)
		If (Err.Number <> 0) Then
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			MsgBox("Unable to save user information: " & Err.Description)
			updateuserlist()
			Exit Sub
		End If
		updateuserlist()

		lstUser.SelectedIndex = userindex
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub

	Private Sub cmdViewArchive_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdViewArchive.CheckStateChanged
		Dim LogName As String
		Dim filename As String
		Dim n As Short
		On Error Resume Next

		' The same reset pattern makes this button act as a plain push button.
		If (cmdViewArchive.CheckState = 1) Then
			cmdViewArchive.CheckState = 0
			Exit Sub
		End If

		filename = lstLog.Items.Item(lstLog.SelectedIndex).ToString
		n = 1
		' The first field of the selected line is the file name, upper-cased. The name picks the
		' view: LOG for activity, XFR for import, USR for sign-in. They are tested in that order,
		' so a name that holds both LOG and USR shows as activity. A name with none of them does
		' nothing.
		LogName = UCase(GetLineArg(filename, n))

		If (InStr(LogName, "LOG") > 0) Then
			MakeLogList(DBPath & "CONFIG\logs\" & LogName, "ACTIVITY")
		ElseIf (InStr(LogName, "XFR") > 0) Then
			MakeLogList(DBPath & "CONFIG\logs\" & LogName, "IMPORT")
		ElseIf (InStr(LogName, "USR") > 0) Then
			MakeLogList(DBPath & "CONFIG\logs\" & LogName, "SIGNIN")
		End If

	End Sub
End Class
