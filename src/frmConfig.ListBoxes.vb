Option Strict Off
Option Explicit On
Partial Friend Class frmConfig
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Fills the document-type editor from the doc table for the chosen list entry and leaves it
	''' read-only. The second index of doc picks side A (0) or side B (1), and the third picks the
	''' field, so both sides use the same field numbers. Any error is skipped, so a missing control
	''' or a bad slot leaves the remaining fields as they were.
	''' </summary>
	Private Sub lstButtons_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstButtons.SelectedIndexChanged
		Dim i As Short
		On Error Resume Next
		lstButtons.Refresh()
		System.Windows.Forms.Application.DoEvents()
		Command2.Enabled = False
		Command3.Enabled = False
		' Command2 is enabled only when the selection is not the first entry, and Command3 only
		' when it is not the last. With a single entry at index 0, both stay off.
		If lstButtons.Items.Count > 0 Then
			If lstButtons.SelectedIndex > 0 Then Command2.Enabled = True
			If lstButtons.SelectedIndex < lstButtons.Items.Count - 1 Then Command3.Enabled = True
		End If
		' Changing the selection always leaves the edit mode that a double-click starts.
		EditMode = False
		CmdAdd.Tag = "+" 'Can add button again
		
		Call stopflashbuttons()
		' Sets the tooltips back to their normal wording, because the double-click handler changes
		' Command6's tooltip to "Cancel Update".
		ToolTip1.SetToolTip(CmdAdd, "Add Document Type")
		ToolTip1.SetToolTip(Command6, "Delete Document Type")
		
		
		' The reset above still runs when nothing is selected, so clearing the selection leaves
		' the buttons in their neutral state.
		If lstButtons.SelectedIndex = -1 Then Exit Sub
		' Looks up the selected name against field 1 of side A in doc slots 0 to 20, the slot
		' whose name matches the list text.
		For i = 0 To 20
			''Test for actual string index

			If lstButtons.Items(lstButtons.SelectedIndex).ToString = doc(i, 0, 1) Then
				' butindex and editable are form-level state that the other document-type handlers
				' read after this lookup.
				butindex = i
				editable = True

				Exit For
			End If
		Next 
		' The loop exits early on a match, so i reaches 21 only when no slot matched. For example,
		' a name found in slot 3 leaves i = 3, and an unknown name runs i through 0..20 and ends
		' at 21.
		If i = 21 Then Exit Sub 'Doc type not defined.

		' The list position is stored apart from butindex, since the slot found by the search can
		' differ from the row in the list.
		doclstindex = lstButtons.SelectedIndex
		Command6.Enabled = True 'Enable deletion
		cmdBut.Text = doc(butindex, 0, 1)
		setDocType()
		' Val turns the stored text into a number that becomes the CheckState, so "1" checks the
		' box and "0" or an empty field unchecks it.
		chkAllEdit.CheckState = Val(doc(butindex, 0, 13))
		chkAllView.CheckState = Val(doc(butindex, 0, 16))
		chkVwRdOnly.CheckState = Val(doc(butindex, 0, 17))
		chkDocExcl.CheckState = Val(doc(butindex, 0, 18))
		chkbyRefA.CheckState = Val(doc(butindex, 0, 19))
		chkbyRefB.CheckState = Val(doc(butindex, 1, 19))
		
		txtDefBut.Text = doc(butindex, 0, 1)
		
		cmbADocDir.Text = doc(butindex, 0, 4)
		txtAButLbl.Text = doc(butindex, 0, 2)
		txtAPath.Text = doc(butindex, 0, 3)
		txtAExec.Text = doc(butindex, 0, 8)
		txtAExt1.Text = doc(butindex, 0, 5)
		txtAExt2.Text = doc(butindex, 0, 6)
		txtAExt3.Text = doc(butindex, 0, 7)
		txtAView.Text = doc(butindex, 0, 9)
		txtACopy.Text = doc(butindex, 0, 11)
		chkA9.CheckState = Val(doc(butindex, 0, 14))
		chkA10.CheckState = Val(doc(butindex, 0, 15))
		chkIOA.CheckState = Val(doc(butindex, 0, 20))
		
		
		cmbBDocDir.Text = doc(butindex, 1, 4)
		txtBButLbl.Text = doc(butindex, 1, 2)
		txtBPath.Text = doc(butindex, 1, 3)
		txtBExec.Text = doc(butindex, 1, 8)
		txtBExt1.Text = doc(butindex, 1, 5)
		txtBExt2.Text = doc(butindex, 1, 6)
		txtBExt3.Text = doc(butindex, 1, 7)
		txtBView.Text = doc(butindex, 1, 9)
		txtBCopy.Text = doc(butindex, 1, 11)
		chkB9.CheckState = Val(doc(butindex, 1, 14))
		chkB10.CheckState = Val(doc(butindex, 1, 15))
		chkIOB.CheckState = Val(doc(butindex, 1, 20))
		
		' All fields are locked here. They are unlocked only by the double-click handler's
		' enableall.
		Call disableall()
		
		' The default-file path is the side's DEF folder from PDM1.getpath with field 10 appended.
		' Whether that file exists decides between NEW and EDIT.
		Dim ApathDef As String = PDM1.getpath(butindex, 0, "DEF") & doc(butindex, 0, 10)
		' Sides stored in the FPNdir or RPNdir directory types never get a default file, so both
		' buttons stay off and show NEW.
		If doc(butindex, 0, 4) = "FPNdir" Or doc(butindex, 0, 4) = "RPNdir" Then
			cmdNewADef.Enabled = False
			cmdNewADef.Text = "NEW"
			cmdNewADef.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
			cmdDelADef.Enabled = False
		Else
			If System.IO.File.Exists(ApathDef) Then
				cmdNewADef.Enabled = True
				cmdNewADef.Text = "EDIT"
				cmdNewADef.ForeColor = System.Drawing.ColorTranslator.FromOle(&H40C0)
				cmdDelADef.Enabled = True
			Else
				cmdNewADef.Enabled = True
				cmdNewADef.Text = "NEW"
				cmdNewADef.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
				cmdDelADef.Enabled = False
			End If
		End If
		
		Dim bpathDef As String = PDM1.getpath(butindex, 1, "DEF") & doc(butindex, 1, 10)
		' Side B counts as unused when its path field 3 is empty, so neither of its default-file
		' buttons can be used.
		If doc(butindex, 1, 3) = "" Then
			cmdNewBDef.Enabled = False
			cmdNewBDef.Text = "NEW"
			cmdDelBDef.Enabled = False
		Else
			If doc(butindex, 1, 4) = "FPNdir" Or doc(butindex, 1, 4) = "RPNdir" Then
				cmdNewBDef.Enabled = False
				cmdNewBDef.Text = "NEW"
				cmdNewBDef.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
				cmdDelBDef.Enabled = False
			Else
				If System.IO.File.Exists(bpathDef) Then
					cmdNewBDef.Text = "EDIT"
					cmdNewBDef.ForeColor = System.Drawing.ColorTranslator.FromOle(&H40C0)
					cmdDelBDef.Enabled = True
					cmdNewBDef.Enabled = True
				Else
					cmdNewBDef.Text = "NEW"
					cmdNewBDef.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
					cmdDelBDef.Enabled = False
					cmdNewBDef.Enabled = True
				End If
			End If
		End If
		
		' New document types can be added only while PDM1.numbuttons is 19 or fewer.
		If PDM1.numbuttons > 19 Then
			CmdAdd.Enabled = False
		Else
			CmdAdd.Enabled = True
		End If
		' Command4 is switched on only by the double-click edit mode.
		Command4.Enabled = False
	End Sub
	
	
	''' <summary>
	''' Switches the selected document type into edit mode. The fields unlock, while adding,
	''' reordering and the default-file buttons lock until a new selection resets them.
	''' </summary>
	Private Sub lstButtons_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstButtons.DoubleClick
		On Error Resume Next
		EditMode = True
		enableall()
		cmdNewADef.Enabled = False
		cmdNewBDef.Enabled = False
		cmdDelADef.Enabled = False
		cmdDelBDef.Enabled = False
		CmdAdd.Enabled = False
		Command2.Enabled = False
		Command3.Enabled = False
		Command4.Enabled = True
		ToolTip1.SetToolTip(Command6, "Cancel Update")
	End Sub
	
	
	''' <summary>
	''' Loads the chosen category into txtCat for editing and sets the reorder and delete buttons to
	''' match its position.
	''' </summary>
	Private Sub lstCategory_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstCategory.SelectedIndexChanged
		On Error Resume Next
		If lstCategory.SelectedIndex = -1 Then Exit Sub
		Command11.Enabled = False
		Command12.Enabled = False
		cmdDelCat.Enabled = True
		If lstCategory.SelectedIndex > 0 Then Command11.Enabled = True
		If lstCategory.SelectedIndex < lstCategory.Items.Count - 1 Then Command12.Enabled = True
		cmdAddCat.Tag = "+"
		Call stopflashbuttons()
		' Only field 1 of the stored category line is shown for editing.
		If lstCategory.SelectedIndex > -1 Then txtCat.Text = PDM1.GetLineArg(lstCategory.Items(lstCategory.SelectedIndex).ToString, 1)
		txtCat.Enabled = True
		Label1.Text = "Edit Category"
	End Sub
	
	''' <summary>
	''' Selecting a list entry hides and clears the txtComp entry box, so a half-typed new value is
	''' dropped.
	''' </summary>
	Private Sub lstComp_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstComp.SelectedIndexChanged
		On Error Resume Next
		If lstComp.SelectedIndex = -1 Then Exit Sub
		Command15.Enabled = False
		Command18.Enabled = False
		cmdDelComp.Enabled = True
		If lstComp.SelectedIndex > 0 Then Command15.Enabled = True
		If lstComp.SelectedIndex < lstComp.Items.Count - 1 Then Command18.Enabled = True
		cmdAddComp.Tag = "+"
		Call stopflashbuttons()
		cmdAddStat.Enabled = True
		cmdAddSrccd.Enabled = True
		cmdAddComp.Enabled = True
		txtComp.Enabled = False
		_Label_10.Visible = False
		txtComp.Visible = False
		txtComp.Text = ""
	End Sub
	
	Private Sub lstComps_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstComps.SelectedIndexChanged
		Dim lstvalue As String
		On Error Resume Next
		lblMac.Text = ""
		chkVerify.CheckState = System.Windows.Forms.CheckState.Unchecked
		lblAuth.Text = ""
		txtLocation.Text = ""
		Dim i As Integer = lstComps.SelectedIndex
		' With no selection, the delete button is turned off and the fields cleared above stay
		' blank.
		If i = -1 Then cmdCompDelete.Enabled = False : Exit Sub
		' Reads the full stored line at the same index in frmNull.lstComp, so that list must keep
		' the same order as lstComps.
		lstvalue = frmNull.lstComp.Items(i).ToString
		
		' The entry must match the start of the stored line. Only then are field 2 (shown in
		' lblMac), field 3 ("V" checks chkVerify) and field 4 (the location) loaded and deletion
		' allowed.
		If lstComps.Items(lstComps.SelectedIndex).ToString = Strings.Left(lstvalue, Len(lstComps.Items(lstComps.SelectedIndex))) Then
			If PDM1.GetLineArg(lstvalue, 3) = "V" Then chkVerify.CheckState = System.Windows.Forms.CheckState.Checked
			txtLocation.Text = PDM1.GetLineArg(lstvalue, 4)
			lblMac.Text = PDM1.GetLineArg(lstvalue, 2)
			cmdCompDelete.Enabled = True
		End If
	End Sub
	
	Private Sub lstCurVer_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstCurVer.SelectedIndexChanged
		On Error Resume Next
		cmdOldVersion.Enabled = False
		cmdMove.Enabled = True
		
		' For a blank entry, cmdMove is already on while cmdDelCur and cmdUpdtList keep whatever
		' state they had.
		If lstCurVer.Items(lstCurVer.SelectedIndex).ToString = "" Then Exit Sub
		cmdDelCur.Enabled = True
		' The history is named by the program's name in lower case, as NVPDMHISTORYFILE (file names
		' are case-sensitive on Mono).
		If ((System.IO.File.Exists(PDM1.DBPath & "CONFIG\NVCURRENT\" & LCase(Strings.Left(lstCurVer.Items(lstCurVer.SelectedIndex).ToString, Len(PROGRAMROOTNAME))) & ".hst"))) Then ''added .hst extension.. file saved by cad  10/13/14
			' The entry is cut to the length of PROGRAMROOTNAME before it is lowercased, so text
			' after that prefix does not change which .hst file is checked.
			cmdUpdtList.Enabled = True
		Else
			cmdUpdtList.Enabled = False
		End If
		
	End Sub
	
	Private Sub lstLog_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstLog.SelectedIndexChanged
		On Error Resume Next
		cmdViewArchive.Enabled = True
	End Sub
	
	Private Sub lstLog_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstLog.DoubleClick
		On Error Resume Next
		' Double-clicking a log entry runs the same handler as the archive-view button.
		cmdViewArchive_CheckStateChanged(cmdViewArchive, New System.EventArgs())
	End Sub
	
	Private Sub lstOldVer_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstOldVer.SelectedIndexChanged
		' No error handler is set here, so these early exits keep Items from being read at index
		' -1 or for an empty entry.
		If lstOldVer.SelectedIndex = -1 Then Exit Sub
		If lstOldVer.Items(lstOldVer.SelectedIndex).ToString = "" Then Exit Sub
		' Choosing an old version is the opposite of choosing a current one: the old-version and
		' delete actions turn on and cmdMove turns off.
		cmdOldVersion.Enabled = True
		cmdMove.Enabled = False
		cmdDelOld.Enabled = True
	End Sub
	
	Private Sub lstSrcCode_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstSrcCode.SelectedIndexChanged
		On Error Resume Next
		If lstSrcCode.SelectedIndex = -1 Then Exit Sub
		
		Command9.Enabled = False
		Command14.Enabled = False
		' The first four codes, at indexes 0 to 3, can be neither deleted nor reordered. In the
		' default list written when SRCCD.CFG is missing, these are BUY, MAKE, PHANTOM and
		' DOCUMENT. For example, with seven codes, index 4 enables delete and Command14 but not
		' Command9, and index 6 enables delete and Command9 only.
		If lstSrcCode.SelectedIndex > 3 Then
			cmdDelSrccd.Enabled = True
			If lstSrcCode.SelectedIndex > 4 Then Command9.Enabled = True
			If lstSrcCode.SelectedIndex < lstSrcCode.Items.Count - 1 And lstSrcCode.SelectedIndex > 3 Then Command14.Enabled = True
		Else
			cmdDelSrccd.Enabled = False
		End If
		
		cmdAddStat.Tag = "+"
		cmdAddSrccd.Tag = "+"
		cmdAddComp.Tag = "+"
		Call stopflashbuttons()
		cmdAddStat.Enabled = True
		cmdAddSrccd.Enabled = True
		cmdAddComp.Enabled = True
		_Label_9.Visible = False
		txtSrcCode.Visible = False
		txtSrcCode.Enabled = False
		txtSrcCode.Text = ""
	End Sub
	
	''' <summary>
	''' Draws each status in the colour stored at the same index of lstColor, so lstColor must stay
	''' in step with lstStat. Val turns a blank colour entry into 0.
	''' </summary>
	Private Sub lstStat_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles lstStat.DrawItem
		On Error Resume Next
		If e.Index < 0 Then Exit Sub
		
		Dim itemRect As System.Drawing.Rectangle = e.Bounds
		Dim miscbrush, fgbrush As System.Drawing.SolidBrush
		Dim fontcolor As System.Drawing.Color
		Dim mpen As System.Drawing.Pen
		miscbrush = New System.Drawing.SolidBrush(System.Drawing.ColorTranslator.FromOle(Val(lstColor.Items(e.Index).ToString)))
		mpen = New System.Drawing.Pen(System.Drawing.ColorTranslator.FromOle(Val(lstColor.Items(e.Index).ToString)), 1)
		e.Graphics.FillRectangle(miscbrush, itemRect)
		' A selected row gets a black border. Other rows are outlined in their own fill colour, so
		' no border shows.
		If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
			e.Graphics.DrawRectangle(Pens.Black, itemRect)
		Else
			e.Graphics.DrawRectangle(mpen, itemRect)
		End If
		fontcolor = System.Drawing.Color.Navy
		fgbrush = New System.Drawing.SolidBrush(fontcolor)
		' sender.items is resolved at run time, which Option Strict Off allows.
		e.Graphics.DrawString(sender.items(e.Index), e.Font, fgbrush, e.Bounds.X, e.Bounds.Y)
		miscbrush.Dispose()
		mpen.Dispose()
		fgbrush.Dispose()
	End Sub
	
	Private Sub lstStat_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstStat.SelectedIndexChanged
		On Error Resume Next
		If lstStat.SelectedIndex = -1 Then Exit Sub
		
		' The four built-in statuses "(no status)", "LOCKED", "OBSOLETE" and the change-order
		' pending status can never be deleted. These match the defaults written when STAT2.CFG is
		' missing.
		If lstStat.Items(lstStat.SelectedIndex).ToString <> "(no status)" And lstStat.Items(lstStat.SelectedIndex).ToString <> "LOCKED" And lstStat.Items(lstStat.SelectedIndex).ToString <> "OBSOLETE" And lstStat.Items(lstStat.SelectedIndex).ToString <> PDM1.CmpnyECOname & " pending" Then cmdDelStat.Enabled = True Else cmdDelStat.Enabled = False
		If lstStat.SelectedIndex > 0 Then Command13.Enabled = True Else Command13.Enabled = False
		If lstStat.SelectedIndex < lstStat.Items.Count - 1 Then Command10.Enabled = True Else Command10.Enabled = False
		cmdAddStat.Tag = "+"
		Call stopflashbuttons()
		cmdAddStat.Enabled = True
		cmdAddSrccd.Enabled = True
		cmdAddComp.Enabled = True
		lblPNstat.Text = "Status"
		cmdStatColor.Visible = True
		
		txtStat.Text = lstStat.Items(lstStat.SelectedIndex).ToString
		' A blank colour entry shows as white instead of the colour for 0.
		If Trim(lstColor.Items(lstStat.SelectedIndex).ToString) = "" Then
			txtStat.BackColor = System.Drawing.Color.White
		Else
			txtStat.BackColor = System.Drawing.ColorTranslator.FromOle(Val(lstColor.Items(lstStat.SelectedIndex).ToString))
		End If
		
	End Sub
	
	Private Sub lstUser_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lstUser.SelectedIndexChanged
		Dim k As Integer
		Dim Index As String
		On Error Resume Next

		cmdUserAdd.Enabled = True
		cmdUserCopy.Enabled = True
		cmdUserDel.Enabled = True

		' The fields are cleared before the selection check, so deselecting a user leaves the form
		' blank.
		tcount = editorcount
		txtUsername.Text = ""
		txtPassword.Text = ""
		txtPassword2.Text = ""
		txtFullName.Text = ""
		txtLoc.Text = ""
		txtUserEmail.Text = ""
		lblUsername.Visible = True
		txtUsername.Visible = False
		txtPassword2.Visible = False
		lblPassword2.Visible = False

		If lstUser.SelectedIndex = -1 Then Exit Sub
		' userindex is form-level state, so the match found here stays available to other
		' handlers. The name must be followed by TB, so "bob" does not match a line for "bobby".
		For userindex = 0 To frmNull.lstPass.Items.Count - 1
			If lstUser.Items(lstUser.SelectedIndex).ToString & (TB) = Strings.Left(frmNull.lstPass.Items(userindex).ToString, Len(lstUser.Items(lstUser.SelectedIndex)) + 1) Then Exit For
		Next 
		
		' Without a match the loop ends with userindex equal to the item count. With three stored
		' users and no match, userindex is 3.
		If userindex = frmNull.lstPass.Items.Count Then Exit Sub 'nothing selected
		For k = 0 To 16
			Check1(k).CheckState = System.Windows.Forms.CheckState.Unchecked
		Next k
		chkECRs.CheckState = System.Windows.Forms.CheckState.Unchecked
		' The stored line holds, in order: name, password, rights value, full name, location and
		' email.
		Index = frmNull.lstPass.Items(userindex).ToString
		lblUsername.Text = PDM1.GetLineArg(Index, 1)
		txtPassword.Text = PDM1.GetLineArg(Index, 2)
		axlev = Val(PDM1.GetLineArg(Index, 3))
		txtFullName.Text = PDM1.GetLineArg(Index, 4)
		txtLoc.Text = PDM1.GetLineArg(Index, 5)
		txtUserEmail.Text = PDM1.GetLineArg(Index, 6)
		' Each rights bit sets one box, and the bits do not follow box order. For example, axlev =
		' 24 (16 + 8) checks Check1(14) and Check1(1) only.
		If (axlev And System.Convert.ToInt32(&H10000)) Then Check1(0).CheckState = System.Windows.Forms.CheckState.Checked
		If (axlev And 8) Then Check1(1).CheckState = System.Windows.Forms.CheckState.Checked
		If (axlev And 4) Then Check1(2).CheckState = System.Windows.Forms.CheckState.Checked
		If (axlev And 2) Then Check1(3).CheckState = System.Windows.Forms.CheckState.Checked
		If (axlev And System.Convert.ToInt32(&H2000)) Then Check1(4).CheckState = System.Windows.Forms.CheckState.Checked
		If (axlev And 64) Then Check1(5).CheckState = System.Windows.Forms.CheckState.Checked
		If (axlev And 256) Then Check1(6).CheckState = System.Windows.Forms.CheckState.Checked
		If (axlev And 512) Then Check1(7).CheckState = System.Windows.Forms.CheckState.Checked
		If (axlev And 1024) Then Check1(8).CheckState = System.Windows.Forms.CheckState.Checked
		If (axlev And System.Convert.ToInt32(&H800)) Then Check1(9).CheckState = System.Windows.Forms.CheckState.Checked
		If (axlev And 128) Then Check1(10).CheckState = System.Windows.Forms.CheckState.Checked
		If (axlev And System.Convert.ToInt32(&H4000)) Then Check1(11).CheckState = System.Windows.Forms.CheckState.Checked
		If (axlev And 1) Then Check1(12).CheckState = System.Windows.Forms.CheckState.Checked
		If (axlev And 32) Then Check1(13).CheckState = System.Windows.Forms.CheckState.Checked
		If (axlev And 16) Then Check1(14).CheckState = System.Windows.Forms.CheckState.Checked
		If (axlev And System.Convert.ToInt32(&H1000)) Then Check1(15).CheckState = System.Windows.Forms.CheckState.Checked
		If (axlev And System.Convert.ToInt32(&H8000)) Then Check1(16).CheckState = System.Windows.Forms.CheckState.Checked
		If (axlev And System.Convert.ToInt32(&H20000)) Then chkECRs.CheckState = System.Windows.Forms.CheckState.Checked
		' Apply is turned off last, after every field and box is filled, so a freshly loaded user
		' starts with no pending change.
		cmdUserApply.Enabled = False
	End Sub
	
	Public Sub mnuAbout_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAbout.Click
		On Error Resume Next
		frmAbout.Show()
	End Sub
	
	Public Sub mnuConnect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuConnect.Click
		On Error Resume Next
		' The menu caption (Connect or Disconnect) is chosen during form setup from whether
		' pdmlock.dat exists.
		ControlLink()
	End Sub
	
	
	Private Sub cmdUserAdd_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUserAdd.CheckStateChanged
		Dim k As Short
		On Error Resume Next
		' The button acts as a checkbox. Checking it raises this event, and resetting it to
		' Unchecked raises it again. The second call does the work, so each press runs the body
		' once.
		If cmdUserAdd.CheckState = System.Windows.Forms.CheckState.Checked Then
			cmdUserAdd.CheckState = System.Windows.Forms.CheckState.Unchecked
			Exit Sub
		End If
		' A new user starts with no rights, unlike a copy, which keeps the boxes of the user
		' shown.
		For k = 0 To 16
			Check1(k).CheckState = System.Windows.Forms.CheckState.Unchecked
		Next k
		chkECRs.CheckState = System.Windows.Forms.CheckState.Unchecked
		cmdUserAdd.Enabled = False
		cmdUserDel.Enabled = False
		cmdUserCopy.Enabled = False
		txtUsername.Visible = True
		lblUsername.Visible = False
		txtPassword.Text = ""
		txtPassword2.Text = ""
		txtPassword2.Visible = False
		lblPassword2.Visible = False
		txtFullName.Text = ""
		txtLoc.Text = ""
		txtUserEmail.Text = ""
		txtUsername.Text = ""
		cmdUserApply.Enabled = False
		txtUsername.Focus()
	End Sub
	
	Private Sub cmdusercopy_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUserCopy.CheckStateChanged
		On Error Resume Next
		If cmdUserCopy.CheckState = System.Windows.Forms.CheckState.Checked Then
			cmdUserCopy.CheckState = System.Windows.Forms.CheckState.Unchecked
			Exit Sub
		End If
		' Check1(14) shows bit 16 of the selected user's rights, the same bit IsUserAllowed(&H10)
		' tests for the current user.
		If Check1(14).CheckState = System.Windows.Forms.CheckState.Checked And Not IsUserAllowed(&H10) Then '' if want to copy user with administrative rights
			MsgBox("Can't copy user with Administrative rights.")
			Exit Sub
		End If
		' The rights boxes are left as they are, so the new user takes on the copied user's
		' rights, while name, password and details are cleared.
		cmdUserDel.Enabled = False
		cmdUserCopy.Enabled = False
		txtUsername.Visible = True
		lblUsername.Visible = False
		txtPassword.Text = ""
		txtPassword2.Text = ""
		txtPassword2.Visible = False
		lblPassword2.Visible = False
		txtFullName.Text = ""
		txtLoc.Text = ""
		txtUserEmail.Text = ""
		txtUsername.Text = ""
		cmdUserApply.Enabled = False
		txtUsername.Focus()
	End Sub
	
	Private Sub cmdUserDel_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUserDel.CheckStateChanged
		On Error Resume Next
		' Same check-then-uncheck pattern as cmdUserAdd: only the call that resets the button runs
		' the deletion.
		If cmdUserDel.CheckState = System.Windows.Forms.CheckState.Checked Then
			cmdUserDel.CheckState = System.Windows.Forms.CheckState.Unchecked
			Exit Sub
		End If
		' An administrative user can be removed only by another administrator, and never by the
		' user who is logged in.
		If Check1(14).CheckState = System.Windows.Forms.CheckState.Checked Then
			If Not IsUserAllowed(&H10) Then
				MsgBox("Can't delete administrative user.")
				Exit Sub
			End If
			If lblUsername.Text = UserName Then
				MsgBox("Can't delete current administrative user.  Have another administrator remove you.")
				Exit Sub
			End If
		End If
		Dim k As Integer
		Dim tname As String = lblUsername.Text
		Dim IniFile1 As String

		' Removes only the first line whose name plus TB matches, saves the list to PCHECK2.PSW
		' and reloads it. userindex is reset to -1 because the old index no longer points at the
		' same line. If no line matches, nothing changes.
		For k = 0 To frmNull.lstPass.Items.Count - 1 '10/21/14
			If lblUsername.Text & (TB) = Strings.Left(frmNull.lstPass.Items(k).ToString, Len(lblUsername.Text) + 1) Then ''don't delete user who name inclues the user name you want to delete
				frmNull.lstPass.Items.RemoveAt(k)
				IniFile1 = (DBPath & "CONFIG\PCHECK2.PSW")
				WritePassFileList(IniFile1, frmNull.lstPass, False)
				IniFile1 = (DBPath & "CONFIG\PCHECK2.PSW")
				LoadPassfile(IniFile1, frmNull.lstPass)
				userindex = -1
				updateuserlist()
				cmdUserCopy.Enabled = False
				cmdUserDel.Enabled = False
				Exit Sub
			End If
		Next 

	End Sub

End Class
