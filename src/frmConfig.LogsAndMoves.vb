' Views and archives three log files, and moves entries up or down in several list boxes of the
' configuration form. The log-button handler either passes a log path and a type tag to
' MakeLogList, or, after confirmation, copies a live log to the next free numbered archive name
' found in lstLog and deletes the original. MakeLogList reads the file into frmNull.lstFile,
' parses each line by log type into a reused row array, fills frmMyECOs.Grid and then shows that
' form sorted on frmMyECOs.Dt. The Command handlers swap the selected entry with its neighbour and
' enable the matching apply buttons; Command4 applies document-type edits through a fixed sequence
' of save and reload calls. Every routine runs under On Error Resume Next, so a failing statement
' is skipped rather than raised.
Option Strict Off
Option Explicit On
Imports System.IO
Partial Friend Class frmConfig
	Inherits System.Windows.Forms.Form
	
	Public WithEvents cmdCatApply As System.Windows.Forms.Button
	Public WithEvents lstCategory As System.Windows.Forms.ListBox
	Public WithEvents cmdCatCancel As System.Windows.Forms.Button
	Public WithEvents lstFile As System.Windows.Forms.ListBox
	Public WithEvents lstLog As System.Windows.Forms.ListBox
	''' <summary>
	''' Each branch of the log handler disables this check box before it views or archives anything.
	''' </summary>
	Public WithEvents cmdViewArchive As System.Windows.Forms.CheckBox
	
	''' <summary>
	''' Index 0, 2 and 3 view the activity, transfer and user logs; 4, 6 and 7 archive and clear the
	''' same three logs.
	''' </summary>
	Private Sub cmdViewLog_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdViewLog.CheckStateChanged
		Dim Index As Short = cmdViewLog.GetIndex(eventSender)
		Dim titem As Integer
		Dim sitem, sfolder As String
		Dim mesg As MsgBoxResult
		
		On Error Resume Next
		
		' Setting CheckState here raises this event again with Unchecked, so the work runs once
		' per click, on that second call, and the button springs back up.
		If cmdViewLog(Index).CheckState = System.Windows.Forms.CheckState.Checked Then
			cmdViewLog(Index).CheckState = System.Windows.Forms.CheckState.Unchecked
			Exit Sub
		End If
		If Index = 0 Then
			cmdViewArchive.Enabled = False
			MakeLogList((DBPath & "CONFIG\logs\log.DAT"), "ACTIVITY")
		ElseIf Index = 2 Then 
			cmdViewArchive.Enabled = False
			MakeLogList((DBPath & "CONFIG\logs\xfr.DAT"), "IMPORT")
		ElseIf Index = 3 Then 
			cmdViewArchive.Enabled = False
			MakeLogList((DBPath & "CONFIG\logs\usr.DAT"), "SIGNIN")
		Else
			cmdViewArchive.Enabled = False
			' For an index outside 4, 6 and 7, mesg keeps its default, which is not No, so control
			' reaches the final cursor reset with no branch matched.
			If Index = 4 Then
				mesg = MsgBox("This action will archive and clear the current activity log.  Continue?", MsgBoxStyle.YesNo)
			ElseIf Index = 6 Then 
				mesg = MsgBox("This action will archive and clear the current file transfer log.  Continue?", MsgBoxStyle.YesNo)
			ElseIf Index = 7 Then 
				mesg = MsgBox("This action will archive and clear the current user log.  Continue?", MsgBoxStyle.YesNo)
			End If
			If mesg = MsgBoxResult.No Then Exit Sub
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
			' Starting at 0 makes the first archive number 1 when lstLog holds no numbered entry
			' with this prefix.
			titem = 0
			If Index = 4 Then
				' Finds the highest archive number among lstLog entries, ignoring case. For
				' entries log.DAT, log3.DAT and LOG7.dat, the next archive is LOG8.DAT. The live
				' log.DAT is skipped because its name is no longer than the prefix.
				For i As Integer = 0 To lstLog.Items.Count - 1
					sitem = lstLog.Items(i).ToString
					sitem = Microsoft.VisualBasic.Left(sitem, InStr(sitem, ".") - 1)
					If UCase(Microsoft.VisualBasic.Left(sitem, Len("log"))) = UCase("log") Then
						If Len(sitem) > Len("log") Then
							sitem = Microsoft.VisualBasic.Right(sitem, Len(sitem) - Len("log"))
							' Val yields 0 for a suffix that has no leading digits, so such a name
							' never raises the maximum.
							If Val(sitem) > titem Then titem = Val(sitem)
						End If
					End If
				Next i
				titem = titem + 1
				sfolder = DBPath & "CONFIG\logs\LOG" & Trim(Str(titem)) & ".DAT"
				' If the computed archive name already exists on disk, nothing is copied or
				' deleted, so an existing archive is never overwritten.
				If Not File.Exists(sfolder) Then
					FileCopy((DBPath & "CONFIG\logs\log.DAT"), sfolder)
					System.Windows.Forms.Application.DoEvents()
					' The live log is deleted only after the copy is seen on disk, so a failed
					' copy leaves the current log untouched.
					If File.Exists(sfolder) Then
						DeleteFile((DBPath & "CONFIG\logs\log.DAT"), False)
					End If
					System.Windows.Forms.Application.DoEvents()
					LoadLogs()
				Else
					MsgBox("Error in making activity archive.")
				End If
			ElseIf Index = 6 Then 
				' Same scan as the activity branch with the xfr prefix: for xfr.DAT and XFR2.DAT
				' the next archive is XFR3.DAT.
				For i As Integer = 0 To lstLog.Items.Count - 1
					sitem = lstLog.Items(i).ToString
					sitem = Microsoft.VisualBasic.Left(sitem, InStr(sitem, ".") - 1)
					If UCase(Microsoft.VisualBasic.Left(sitem, Len("xfr"))) = UCase("xfr") Then
						If Len(sitem) > Len("xfr") Then
							sitem = Microsoft.VisualBasic.Right(sitem, Len(sitem) - Len("xfr"))
							If Val(sitem) > titem Then titem = Val(sitem)
						End If
					End If
				Next i
				titem = titem + 1
				sfolder = DBPath & "CONFIG\logs\XFR" & Trim(Str(titem)) & ".DAT"
				If Not File.Exists(sfolder) Then
					FileCopy((DBPath & "CONFIG\logs\xfr.DAT"), sfolder)
					System.Windows.Forms.Application.DoEvents()
					If File.Exists(sfolder) Then
						DeleteFile((DBPath & "CONFIG\logs\xfr.DAT"), False)
					End If
					System.Windows.Forms.Application.DoEvents()
					LoadLogs()
				Else
					MsgBox("Error in making file transfer archive.")
				End If
			ElseIf Index = 7 Then 
				' Same scan with the usr prefix, ignoring case, so usr.DAT is skipped and USR1.DAT
				' leads to USR2.DAT.
				For i As Integer = 0 To lstLog.Items.Count - 1
					sitem = lstLog.Items(i).ToString
					sitem = Microsoft.VisualBasic.Left(sitem, InStr(sitem, ".") - 1)
					If UCase(Microsoft.VisualBasic.Left(sitem, Len("usr"))) = UCase("usr") Then
						
						If Len(sitem) > Len("usr") Then
							sitem = Microsoft.VisualBasic.Right(sitem, Len(sitem) - Len("usr"))
							If Val(sitem) > titem Then titem = Val(sitem)
						End If
					End If
				Next i
				titem = titem + 1
				sfolder = DBPath & "CONFIG\logs\USR" & Trim(Str(titem)) & ".DAT"
				If Not File.Exists(sfolder) Then
					FileCopy((DBPath & "CONFIG\logs\usr.DAT"), sfolder)
					System.Windows.Forms.Application.DoEvents()
					If File.Exists(sfolder) Then
						DeleteFile((DBPath & "CONFIG\logs\usr.DAT"), False)
					End If
					System.Windows.Forms.Application.DoEvents()
					LoadLogs()
				Else
					MsgBox("Error in making user archive.")
				End If
			End If
		End If
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub
	
	
	''' <summary>
	''' The row array is reused for every line and never cleared, so a slot a line does not set
	''' keeps the value from the previous line.
	''' </summary>
	Public Sub MakeLogList(ByRef logfile As String, ByVal logtype As String)
		Dim outarry(6) As Object
		Dim arg, arg2, arg3, arg4, arg5, arg6, tstr As String
		Dim j, i As Integer
		
		On Error Resume Next
		
		' The grid is cleared before the existence check, so a missing file leaves an empty grid
		' and frmMyECOs is not shown.
		frmMyECOs.Grid.Rows.Clear()
		If Not File.Exists(logfile) Then Exit Sub
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		System.Windows.Forms.Application.DoEvents()
		' frmNull.lstFile then holds the lines of the log, and all three branches read it.
		LoadfiletoList(logfile, frmNull.lstFile)
		' arg carries the file's modified date into the title; the IMPORT branch later reuses arg
		' for a per-line value.
		arg = GetFileDateModified(logfile)
		frmMyECOs.Grid.MultiSelect = True
		If logtype = "ACTIVITY" Then
			frmMyECOs.Text = "Document activity log, end date: " & arg
			frmMyECOs.Grid.Columns(0).HeaderText = "User"
			frmMyECOs.Grid.Columns(1).HeaderText = "Date/Time"
			frmMyECOs.Grid.Columns(3).HeaderText = "Action"
			frmMyECOs.Grid.Columns(4).HeaderText = "Item"
			frmMyECOs.Grid.Columns(5).HeaderText = "Part Number"
			frmMyECOs.Grid.Columns(2).Visible = False
			frmMyECOs.Grid.Columns(4).Visible = True
			frmMyECOs.Grid.Columns(5).Visible = True
			' Lines are added from last to first, but the final order comes from the Sort call at
			' the end.
			For i = frmNull.lstFile.Items.Count - 1 To 0 Step -1
				tstr = frmNull.lstFile.Items(i).ToString
				' Fields 1 to 4 fill User, Action, Item and Part Number; field 5 holds the date
				' and time joined by a slash.
				outarry(0) = GetLineArg(tstr, 1)
				outarry(3) = GetLineArg(tstr, 2)
				outarry(4) = GetLineArg(tstr, 3)
				outarry(5) = GetLineArg(tstr, 4)
				arg2 = GetLineArg(tstr, 5)
				' Scanning from the end finds the last slash and turns it into a space, so
				' "D/M/Y/HH:MM" becomes "D/M/Y HH:MM" for CDate.
				For j = Len(arg2) To 1 Step -1
					If Microsoft.VisualBasic.Mid(arg2, j, 1) = "/" Then
						outarry(1) = CDate(Microsoft.VisualBasic.Left(arg2, j - 1) & " " & Microsoft.VisualBasic.Right(arg2, Len(arg2) - j))
						Exit For
					End If
				Next j
				frmMyECOs.Grid.Rows.Add(outarry)
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
			Next i
		ElseIf logtype = "IMPORT" Then 
			frmMyECOs.Text = "File import log, end date: " & arg
			frmMyECOs.Grid.Columns(0).HeaderText = "User"
			frmMyECOs.Grid.Columns(4).HeaderText = "Imported From"
			frmMyECOs.Grid.Columns(1).HeaderText = "Date/Time"
			frmMyECOs.Grid.Columns(2).HeaderText = "Time"
			frmMyECOs.Grid.Columns(3).HeaderText = "Part Number"
			frmMyECOs.Grid.Columns(2).Visible = False
			frmMyECOs.Grid.Columns(4).Visible = True
			frmMyECOs.Grid.Columns(5).Visible = False
			For i = frmNull.lstFile.Items.Count - 1 To 0 Step -1
				' Uppercasing lets the fixed markers below match whatever the case of the line;
				' the parsed values are therefore uppercase too.
				tstr = UCase(frmNull.lstFile.Items(i).ToString)
				arg = GetLineArg(tstr, 1)
				tstr = GetRightOf(tstr, "TRANSFERRED FROM: ")
				' The source text between "TRANSFERRED FROM: " and " TO: " is joined with the
				' line's first field to fill Imported From.
				outarry(4) = GetLeftOf(tstr, " TO: ") & arg
				tstr = GetRightOf(tstr, " TO: ")
				arg2 = GetLeftOf(tstr, ", ")
				' The destination path before the first ", " is reduced to its file name without
				' folder or extension to give the part number.
				outarry(3) = GetFileWithoutExtension(getfilefrompath(arg2))
				tstr = GetRightOf(tstr, ", ")
				' The date and time sit between the first ", " after the path and ", BY: ", and
				' the text after ", BY: " is the user.
				arg3 = GetLeftOf(tstr, ", BY: ")
				For j = Len(arg3) To 1 Step -1
					If Microsoft.VisualBasic.Mid(arg3, j, 1) = "/" Then
						outarry(1) = CDate(Microsoft.VisualBasic.Left(arg3, j - 1) & " " & Microsoft.VisualBasic.Right(arg3, Len(arg3) - j))
						Exit For
					End If
				Next j
				outarry(0) = GetRightOf(tstr, ", BY: ")
				frmMyECOs.Grid.Rows.Add(outarry)
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
			Next i
		ElseIf logtype = "SIGNIN" Then 
			frmMyECOs.Text = "User signin log, end date: " & arg
			frmMyECOs.Grid.Columns(0).HeaderText = "User"
			frmMyECOs.Grid.Columns(3).HeaderText = "Workstation"
			frmMyECOs.Grid.Columns(1).HeaderText = "Date/Time"
			frmMyECOs.Grid.Columns(2).HeaderText = "Time"
			frmMyECOs.Grid.Columns(4).HeaderText = "IN/OUT"
			frmMyECOs.Grid.Columns(2).Visible = False
			frmMyECOs.Grid.Columns(5).Visible = False
			arg6 = ""
			For i = frmNull.lstFile.Items.Count - 1 To 0 Step -1
				tstr = UCase(frmNull.lstFile.Items(i).ToString)
				' A sign-in line reads as user, then LOGGED IN or LOGGED OUT, then WORKSTATION
				' 'name' ON date/time.
				arg4 = GetLeftOf(tstr, " LOGGED")
				' Mid drops the first and last character of the user text, so "'ABC'" becomes ABC.
				outarry(0) = Mid(arg4, 2, Len(arg4) - 2)
				tstr = GetRightOf(tstr, "LOGGED ")
				' Only text starting with IN counts as a sign-in; anything else is recorded as
				' OUT.
				If Microsoft.VisualBasic.Left(tstr, 2) = "IN" Then
					outarry(4) = "IN"
				Else
					outarry(4) = "OUT"
				End If
				tstr = GetRightOf(tstr, "WORKSTATION '")
				outarry(3) = GetLeftOf(tstr, "' ON ")
				arg5 = GetRightOf(tstr, "' ON ")
				For j = Len(arg5) To 1 Step -1
					If Microsoft.VisualBasic.Mid(arg5, j, 1) = "/" Then
						outarry(1) = CDate(Microsoft.VisualBasic.Left(arg5, j - 1) & " " & Microsoft.VisualBasic.Right(arg5, Len(arg5) - j))
						Exit For
					End If
				Next j
				frmMyECOs.Grid.Rows.Add(outarry)
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
			Next i
		End If
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		System.Windows.Forms.Application.DoEvents()
		frmMyECOs.Show()
		' The form is shown before sorting, and the descending sort on frmMyECOs.Dt sets the order
		' no matter how rows were added.
		frmMyECOs.Grid.Sort(frmMyECOs.Dt, System.ComponentModel.ListSortDirection.Descending)
		frmMyECOs.WindowState = System.Windows.Forms.FormWindowState.Normal
		frmMyECOs.Focus()
	End Sub
	
	''' <summary>
	''' Moves the selected lstStat entry down by reinserting the entry below it at the selected
	''' position; lstColor gets the same move so the two lists stay aligned by index.
	''' </summary>
	Private Sub Command10_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command10.Click
		
		Dim i As Integer
		Dim tstr1, tstr2 As String
		
		On Error Resume Next
		
		Command13.Enabled = True
		i = lstStat.SelectedIndex + 1
		tstr1 = lstStat.Items(i).ToString
		lstStat.Items.RemoveAt(i)
		lstStat.Items.Insert((i - 1), tstr1)
		tstr2 = lstColor.Items(i).ToString
		lstColor.Items.RemoveAt(i)
		lstColor.Items.Insert((i - 1), tstr2)
		cmdStatApply.Enabled = True
		
		' Moving down is disabled once the selection is at the last index.
		If lstStat.SelectedIndex > lstStat.Items.Count - 2 Then Command10.Enabled = False
		
	End Sub
	
	''' <summary>
	''' Moves the selected lstCategory entry up: with selection 3, the entry at 2 is removed and
	''' reinserted at 3, so the two trade places.
	''' </summary>
	Private Sub Command11_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command11.Click
		
		Dim i As Integer
		Dim t1 As String
		
		On Error Resume Next
		
		Command12.Enabled = True
		i = lstCategory.SelectedIndex - 1
		t1 = lstCategory.Items(i).ToString
		lstCategory.Items.RemoveAt(i)
		lstCategory.Items.Insert((i + 1), t1)
		cmdCatApply.Enabled = True
		cmdCatCancel.Enabled = True
		
		' Moving up is disabled once the selection is at the first index.
		If lstCategory.SelectedIndex < 1 Then Command11.Enabled = False
		
	End Sub
	
	''' <summary>
	''' Mirror of the move-up handler: the entry below the selection is reinserted at the selected
	''' index.
	''' </summary>
	Private Sub Command12_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command12.Click
		
		Dim i As Integer
		Dim t1 As String
		
		On Error Resume Next
		
		Command11.Enabled = True
		i = lstCategory.SelectedIndex + 1
		t1 = lstCategory.Items(i).ToString
		lstCategory.Items.RemoveAt(i)
		lstCategory.Items.Insert((i - 1), t1)
		cmdCatApply.Enabled = True
		cmdCatCancel.Enabled = True
		
		If lstCategory.SelectedIndex > lstCategory.Items.Count - 2 Then Command12.Enabled = False
		
	End Sub
	
	''' <summary>
	''' Both lists drop the entry above the selection before either reinserts it, so lstStat and
	''' lstColor keep matching indexes.
	''' </summary>
	Private Sub Command13_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command13.Click
		
		Dim i As Integer
		Dim t1, t2 As String
		
		On Error Resume Next
		
		Command10.Enabled = True
		i = lstStat.SelectedIndex - 1
		t1 = lstStat.Items(i).ToString
		t2 = lstColor.Items(i).ToString
		lstColor.Items.RemoveAt(i)
		lstStat.Items.RemoveAt(i)
		lstColor.Items.Insert((i + 1), t2)
		lstStat.Items.Insert((i + 1), t1)
		cmdStatApply.Enabled = True
		
		If lstStat.SelectedIndex < 1 Then Command13.Enabled = False
		
	End Sub
	
	''' <summary>
	''' Moves the selected lstSrcCode entry down by swapping it with the entry below, and enables
	''' the status apply button.
	''' </summary>
	Private Sub Command14_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command14.Click
		
		Dim i As Integer
		Dim t1 As String
		
		On Error Resume Next
		
		Command9.Enabled = True
		i = lstSrcCode.SelectedIndex + 1
		t1 = lstSrcCode.Items(i).ToString
		lstSrcCode.Items.RemoveAt(i)
		lstSrcCode.Items.Insert((i - 1), t1)
		cmdStatApply.Enabled = True
		' Moving down is disabled when the selection index is below 4 or at the last entry.
		If lstSrcCode.SelectedIndex < 4 Or lstSrcCode.SelectedIndex > lstSrcCode.Items.Count - 2 Then Command14.Enabled = False
		
	End Sub
	
	''' <summary>
	''' Moves the selected lstComp entry up; this list also enables cmdStatApply rather than a
	''' button of its own.
	''' </summary>
	Private Sub Command15_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command15.Click
		
		Dim i As Integer
		Dim tstr As String
		
		On Error Resume Next
		
		Command18.Enabled = True
		i = lstComp.SelectedIndex - 1
		tstr = lstComp.Items(i).ToString
		lstComp.Items.RemoveAt(i)
		lstComp.Items.Insert((i + 1), tstr)
		cmdStatApply.Enabled = True
		
		If lstComp.SelectedIndex < 1 Then Command15.Enabled = False
		
	End Sub
	
	''' <summary>
	''' Moves the selected lstComp entry down by reinserting the entry below at the selected index.
	''' </summary>
	Private Sub Command18_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command18.Click
		
		Dim i As Integer
		Dim tstr As String
		
		On Error Resume Next
		
		Command15.Enabled = True
		i = lstComp.SelectedIndex + 1
		tstr = lstComp.Items(i).ToString
		lstComp.Items.RemoveAt(i)
		lstComp.Items.Insert((i - 1), tstr)
		cmdStatApply.Enabled = True
		
		If lstComp.SelectedIndex > lstComp.Items.Count - 2 Then Command18.Enabled = False
		
	End Sub
	
	''' <summary>
	''' doclstindex is reduced along with the swap so it follows the moved entry; the document file
	''' is then saved, the fields cleared and the documents refreshed.
	''' </summary>
	Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
		On Error Resume Next
		If lstButtons.SelectedIndex > 0 Then
			doclstindex = doclstindex - 1
			swapbuttons(lstButtons.SelectedIndex, lstButtons.SelectedIndex - 1)
			savedocfile()
			clearall()
			refreshdocs()
		End If
		If lstButtons.SelectedIndex < 1 Then Command2.Enabled = False
	End Sub
	
	''' <summary>
	''' Mirror of Command2: doclstindex grows by one and the entry trades places with the one below
	''' before saving and refreshing.
	''' </summary>
	Private Sub Command3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command3.Click
		On Error Resume Next
		If lstButtons.SelectedIndex < lstButtons.Items.Count - 1 Then
			doclstindex = doclstindex + 1
			swapbuttons(lstButtons.SelectedIndex, lstButtons.SelectedIndex + 1)
			savedocfile()
			clearall()
			refreshdocs()
		End If
		If lstButtons.SelectedIndex > lstButtons.Items.Count - 2 Then Command3.Enabled = False
	End Sub
	
	Private Sub Command4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command4.Click
		
		Dim resp As MsgBoxResult
		
		On Error Resume Next
		
		' checkminfields must return True before any change is applied.
		If Not checkminfields Then Exit Sub
		' Str of a checked CheckState gives " 1", which Trim turns into "1". The warning is shown
		' only while CIOisused is False, and No or Cancel abandons the apply.
		If (Trim(Str(chkIOA.CheckState)) = "1" Or Trim(Str(chkIOB.CheckState)) = "1") And Not CIOisused Then
			resp = MsgBox("WARNING - Check In/Out option does not work with documents that use or require " & "references to other part number documents.  Check In/Out option only works " & "for documents that are self-contained within the same file or with multiple " & "files of the same part number with different extensions.  Proceed to use Check In/Out?", MsgBoxStyle.YesNoCancel)
			If resp <> MsgBoxResult.Yes Then Exit Sub
		End If
		' Once either box is checked, CIOisused is set so the warning is not shown on later
		' applies.
		If Trim(Str(chkIOA.CheckState)) = "1" Or Trim(Str(chkIOB.CheckState)) = "1" Then CIOisused = True
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		' CmdAdd goes back to its add state: its tag becomes "+", its tooltip reads Add Document
		' Type and it is enabled again.
		CmdAdd.Tag = "+"
		stopflashbuttons()
		ToolTip1.SetToolTip(CmdAdd, "Add Document Type")
		ToolTip1.SetToolTip(Command6, "Delete Document Type")
		CmdAdd.Enabled = True
		
		' The array is filled and re-sorted before it is saved; after the save the fields are
		' cleared, the file is reloaded and the documents are refreshed.
		filldocarray(butindex)
		resortdocs()
		savedocfile()
		clearall()
		loaddocfile()
		refreshdocs()
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub
End Class
