' Handles the change-affects list's keyboard and mouse behaviour and this form's menu commands.
' lstChgAfctsB and lstChgAfcts are kept parallel: every delete or selection change on the first is
' repeated at the same index on the second, so both must hold the same rows in the same order.
' MouseDown records the clicked row and its selection state, and MouseUp spreads that state to the
' rows around it. Commit and Save both call SaveECO and then refresh the matching branch of
' frmDocs.TreeView; after a commit, mnuSave turns into an Exit command that mnuSave_Click checks
' for.
Option Strict Off
Option Explicit On
Partial Friend Class frmECO
	Inherits System.Windows.Forms.Form
	Private Sub lstChgAfctsB_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles lstChgAfctsB.KeyUp
		Dim KeyCode As Integer = e.KeyCode
		Dim i As Integer
		
		On Error Resume Next
		
		' Key code 112 is F1 and 46 is Delete.
		If KeyCode = 112 Then
			LaunchUserHelp()
		Else
			' And binds tighter than Or, so the cmdSaveECO.Visible test applies only to type 8;
			' types 7 and 2 allow deletes whatever the button's visibility.
			If NewECOinProgress And KeyCode = 46 And ECOeditMode And (ECOType = 7 Or ECOType = 2 Or ECOType = 8 And cmdSaveECO.Visible = True) Then
				If lstChgAfctsB.SelectedItems.Count > 0 Then
					i = lstChgAfctsB.SelectedIndices(0)
					' Row 0 is never removed, and a delete needs at least three rows. For example,
					' with 3 rows, deleting index 2 leaves 2 rows; with 2 rows nothing is removed.
					If lstChgAfctsB.Items.Count > 2 And i > 0 Then 'By definition, you can't delete an assembly being redesigned requested here.
						lstChgAfctsB.Items.RemoveAt(i)
						' The same index is removed from lstChgAfcts so the two lists stay
						' aligned.
						lstChgAfcts.Items.RemoveAt(i)
						chgmade = True
					End If
				End If
			End If
		End If
	End Sub
	
	Private Sub lstChgAfctsB_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lstChgAfctsB.MouseDown
		On Error Resume Next
		
		If ECOType <> 1 Then Exit Sub
		If IncludeRev = False Then Exit Sub
		
		' The clicked row's index and state are kept in form fields for MouseUp, which reads them
		' instead of the live selection.
		currentindex = lstChgAfctsB.SelectedIndex
		If lstChgAfctsB.GetSelected(lstChgAfctsB.SelectedIndex) = True Then
			currentstate = True
		Else
			currentstate = False
		End If
		
	End Sub
	
	Private Sub lstChgAfctsB_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lstChgAfctsB.MouseUp
		On Error Resume Next
		
		If ECOType <> 1 Then Exit Sub
		
		Dim j As Integer
		Dim mtest As Integer
		Dim i As Integer
		Dim seton As Boolean
		Dim x As String
		Dim k As Integer
		
		' Without IncludeRev, every row is reselected, so none can be cleared by clicking.
		If IncludeRev = False Then
			For j = 0 To lstChgAfctsB.Items.Count - 1
				lstChgAfctsB.SetSelected(j, True)
			Next 
			Exit Sub
		End If
		
		seton = False
		j = currentindex
		If currentstate = True Then
			seton = True
		Else
			seton = False
		End If
		x = lstChgAfctsB.Items.Item(j).ToString()
		mtest = GetIndents(x)
		
		If j > 0 Then
			' The upward walk takes each row indented less than the last one taken and stops at
			' the first that isn't. With indents 0,1,2 and index 2 clicked, rows 1 and 0 follow
			' the click; with indents 0,1,1,2 and index 3 clicked, only row 2 follows.
			For i = j - 1 To 0 Step -1
				x = lstChgAfctsB.Items.Item(i).ToString()
				If GetIndents(x) < mtest Then
					If seton = True Then
						lstChgAfctsB.SetSelected(i, True)
					Else
						lstChgAfctsB.SetSelected(i, False)
					End If
					x = lstChgAfctsB.Items.Item(i).ToString()
					' mtest now holds the highest parent's indent; the downward pass resets it
					' to the clicked row's indent so only that row's children take the state.
					mtest = GetIndents(x)
				Else
					Exit For
				End If
			Next 
		End If
		If j < lstChgAfctsB.Items.Count - 1 Then
			mtest = GetIndents(lstChgAfctsB.Items.Item(j).ToString())
			' Rows below follow the click while they are indented deeper than it. With indents
			' 0,1,2,2,1 and index 1 clicked, rows 2 and 3 follow and the walk stops at row 4.
			For i = j + 1 To lstChgAfctsB.Items.Count - 1
				x = lstChgAfctsB.Items.Item(i).ToString()
				
				If GetIndents(x) > mtest Then
					If seton = True Then
						lstChgAfctsB.SetSelected(i, True)
					Else
						lstChgAfctsB.SetSelected(i, False)
					End If
				Else
					Exit For
				End If
			Next 
		End If
		
		' The final selection is copied row by row to the parallel list.
		For k = 0 To lstChgAfctsB.Items.Count - 1
			lstChgAfcts.SetSelected(k, lstChgAfctsB.GetSelected(k))
		Next 
	End Sub
	Public Sub mnuCommit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCommit.Click
		On Error Resume Next
		Dim p As System.Windows.Forms.TreeNode
		Dim s As String
		Dim dummy As Boolean
		Dim leftText As String
		
		lblClose.Text = ""
		lblCloseDate.Text = ""
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		System.Windows.Forms.Application.DoEvents()
		
		' Exit and save stay disabled while the commit runs; each way back to editing re-enables
		' both.
		mnuExit.Enabled = False
		cmdSaveECO.Enabled = False
		' Field 1 of the returned line is shown as a document, field 2 as a user and field 3 as a
		' part number. An empty field 1 lets the save go ahead without asking.
		s = SearchECODocumentsCheckedOut(False)
		If GetLineArg(s, 1) <> "" Then
			Dim lret As Microsoft.VisualBasic.MsgBoxResult
			
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			lret = MsgBox("The '" & GetLineArg(s, 1) & "' document for '" & DisplayPN2(GetLineArg(s, 3)) & "' is still checked out by " & GetUserFullName(GetLineArg(s, 2)) & ".  It must be checked back in before documents can be transferred.  Continue with saving of " & CmpnyECOname & "?", MsgBoxStyle.YesNoCancel)
			frmChkdOut.Visible = True
			frmChkdOut.BringToFront()
			' Yes falls through to the save. No returns to editing. Cancel asks again before
			' closing the form.
			If lret = MsgBoxResult.No Then
				mnuExit.Enabled = True
				cmdSaveECO.Enabled = True
				Exit Sub
			ElseIf lret = MsgBoxResult.Cancel Then
				lret = MsgBox("Confirm cancellation of entire " & CmpnyECOname & "?", MsgBoxStyle.YesNo)
				If lret = MsgBoxResult.Yes Then
					System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
					System.Windows.Forms.Application.DoEvents()
					Me.Close()
				Else
					mnuExit.Enabled = True
					cmdSaveECO.Enabled = True
				End If
				Exit Sub
			End If
		End If
		
		' If SaveECO fails, editing resumes with exit and save enabled again.
		dummy = SaveECO()
		If dummy = False Then
			mnuExit.Enabled = True
			cmdSaveECO.Enabled = True
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			System.Windows.Forms.Application.DoEvents()
			Exit Sub
		Else
			' ECOSaveInProcess stays True only during the refresh and reload below; it is reset
			' after the document search.
			ECOSaveInProcess = True
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			System.Windows.Forms.Application.DoEvents()
			
			' Each tree node whose text before the first comma equals lblOldPart has its parent
			' collapsed and re-expanded, but only if that parent is already expanded, so the
			' branch is redrawn after the save.
			For Each p In AllTreeNodes(frmDocs.TreeView.Nodes)
				leftText = GetLeftOf(p.Text, ",")
				If leftText = lblOldPart.Text Then
					p = p.Parent
					If p Is Nothing = False Then
						If p.IsExpanded = True Then
							p.Collapse()
							p.Expand()
						End If
					End If
				End If
			Next p
			
			loadecofile(lblOldPart.Text) 'this reloads a saved status eco
			PresentECO = ECOCount
			System.Windows.Forms.Application.DoEvents()
			' From here on, mnuSave_Click sees the text "Exit" and just closes the form.
			mnuSave.Enabled = True 'this is exit from now on
			mnuSave.Text = "Exit"
			mnuCommit.Enabled = False
			cmdSaveECO.Visible = False
			' Types 7 and 4 enable chkDone. Every type except 7 shows the transfer button and runs
			' SearchDocuments.
			If ECOType = 7 Then 'disposition ECO
				chkDone.Enabled = True
			Else
				If ECOType = 4 Then
					chkDone.Enabled = True
					cmdTransferDocs.Visible = True
					SearchDocuments()
				Else
					cmdTransferDocs.Visible = True
					SearchDocuments()
				End If
			End If
			ECOSaveInProcess = False
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			' An exit requested while the commit ran is carried out now, closing frmTextInput
			' first.
			If TriedtoExit = True Then
				frmTextInput.Close()
				Me.Close()
			End If
		End If
	End Sub
	
	Public Sub mnuECOReport_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuECOReport.Click
		On Error Resume Next
		Dim d As System.Windows.Forms.DialogResult
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		System.Windows.Forms.Application.DoEvents()
		
		prepareECOreport()
		
		' The report goes to the printer, to the screen through a file under LocalDataPath, or to
		' a file the user picks.
		If mnuToPrinter.Checked = True Then
			If SetupPrinter(Me, lstPrint) = False Then
				Exit Sub
			End If
		ElseIf mnuToScreen.Checked = True Then ' To screen
			WriteFileList(LocalDataPath & CmpnyECOname & "RPT.TXT", lstPrint, False)
			ViewFile(LocalDataPath & CmpnyECOname & "RPT.TXT", "")
		Else
			CommonDialog1Save.Title = "Select file for writing " & CmpnyECOname & " Report"
			CommonDialog1Save.Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
			CommonDialog1Save.FileName = CmpnyECOname & "RPT.TXT"
			d = CommonDialog1Save.ShowDialog()
			
			' An empty file name or a cancelled dialog writes nothing.
			If CommonDialog1Save.FileName = "" Or d = System.Windows.Forms.DialogResult.Cancel Then Return
			WriteFileList(CommonDialog1Save.FileName, lstPrint, False)
		End If
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub
	Public Sub mnuExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuExit.Click
		On Error Resume Next
		Me.Close()
		' frmDocs.mnuNewDoc is disabled after this form is closed.
		frmDocs.mnuNewDoc.Enabled = False
	End Sub
	
	Public Sub mnuOpenECO_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuOpenECO.Click
		On Error Resume Next
		MakeECOList(False, False, True)
	End Sub
	
	Public Sub mnuSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSave.Click
		On Error Resume Next
		Dim p As System.Windows.Forms.TreeNode
		Dim s As String
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		
		' The "Exit" text is set by mnuCommit_Click after a successful commit.
		If mnuSave.Text = "Exit" Then
			Me.Close()
			Exit Sub
		End If
		
		lblClose.Text = ""
		lblCloseDate.Text = ""
		
		' A failed save leaves the form open; a successful one refreshes the tree as Commit does,
		' then closes.
		If SaveECO() = False Then Exit Sub
		
		For Each p In AllTreeNodes(frmDocs.TreeView.Nodes)
			s = GetLeftOf(p.Text, ",")
			If s = lblOldPart.Text Then
				p = p.Parent
				If p Is Nothing = False Then
					If p.IsExpanded = True Then
						p.Collapse()
						p.Expand()
					End If
				End If
			End If
		Next p
		Me.Close()
	End Sub
End Class
