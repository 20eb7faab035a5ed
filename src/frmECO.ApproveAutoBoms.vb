' Handles ECO sign-off from an approval button and carries a part change into the bills of
' materials that use the part. ApproveButtonAction reads the approval list and the user's
' permissions to pick one path: show the response dialog, record a quick approval, or show a
' message. After a successful save it may close the ECO, in which case getworkdoneby supplies the
' closing name. The three BOM routines rewrite BOM files through the shared ListBOM list,
' reloading it for each affected BOM before editing it. Each line they change is also sent to
' ImpExp when EXTDATA is set.
Option Strict Off
Option Explicit On

Imports System.IO
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class frmECO
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' ApproveCode picks the approval group label (optAprvl1 to 5) and the permission that allows
	''' signing for it; any other code leaves the group empty and grants nothing. bcolor of
	''' &amp;H8000 is read as the already-approved state and 255 as unapproved; other values take
	''' the approved branches nowhere.
	''' </summary>
	Public Sub ApproveButtonAction(ByRef ApproveCode As String, ByRef bcolor As Integer, ByVal e As System.Windows.Forms.MouseEventArgs, ByVal butimg As String)
		' A failing step is skipped and the next one still runs, except that an authorised
		' sign-off stops when its approval cannot be saved.
		On Error Resume Next


		Dim I As Integer
		Dim curalloweddistading As Boolean
		Dim temp1 As Boolean
		Dim curallowedecoauth As Boolean
		Dim authofeco As Boolean

		' Administrators may sign any group, whatever per-group permission they hold.
		curallowedecoauth = False

		If IsUserAllowed(ADMINISTER) Then
			curallowedecoauth = True
		End If


		' This flag is set from ENG_MGR but is not read later in this method.
		Dim curallowedecoauthnodvw As Boolean
		curallowedecoauthnodvw = False
		If IsUserAllowed(ENG_MGR) Then
			curallowedecoauthnodvw = True
		End If

		curalloweddistading = False
		CurrentAprCode = ApproveCode
		If ApproveCode = "M" Then
			CurrentAprGrp = optAprvl1.Text()
			If IsUserAllowed(ECO1_SIGNOFF) Then
				curalloweddistading = True
			End If
		ElseIf ApproveCode = "F" Then
			CurrentAprGrp = optAprvl2.Text()
			If IsUserAllowed(ECO2_SIGNOFF) Then
				curalloweddistading = True
			End If
		ElseIf ApproveCode = "P" Then
			CurrentAprGrp = optAprvl3.Text()
			If IsUserAllowed(ECO3_SIGNOFF) Then
				curalloweddistading = True
			End If
		ElseIf ApproveCode = "Q" Then
			CurrentAprGrp = optAprvl4.Text()
			If IsUserAllowed(ECO4_SIGNOFF) Then
				curalloweddistading = True
			End If
		ElseIf ApproveCode = "T" Then
			CurrentAprGrp = optAprvl5.Text()
			If IsUserAllowed(ENG_MGR) Then
				curalloweddistading = True
			End If
		Else
			CurrentAprGrp = ""
		End If

		If bcolor = &H8000 Then
			currentlyapproved = True
		Else
			currentlyapproved = False
		End If

		authofeco = False
		' The opener label may hold two names split by "/"; matching either one makes the user the
		' ECO author.
		If InStr(lblOpenBy.Text, "/") > 0 Then
			If UserName = GetLeftOf(lblOpenBy.Text, "/") Or UserName = GetRightOf(lblOpenBy.Text, "/") Then
				authofeco = True
			End If
		Else
			If UserName = lblOpenBy.Text Then
				authofeco = True
			End If
		End If

		For I = 0 To lstApprovals.Items.Count() - 1


			If lstApprovals.Items.Item(I).ToString = "*****" Then
				I = lstApprovals.Items.Count()
				Exit For
			End If

			If Strings.Left(lstApprovals.Items.Item(I).ToString, 2) = ApproveCode & " " And Len(lstApprovals.Items.Item(I)) > 2 Then
				currentapproval = I
				Exit For
			End If
		Next I

		' A found entry yields its approver by dropping the leading code letter and space from its
		' first field. With no entry, the current user is shown and currentapproval is -1.
		If I < lstApprovals.Items.Count() Then
			currentapprover = GetLineArg(lstApprovals.Items.Item(currentapproval).ToString, 1)

			currentapprover = Strings.Right(currentapprover, Len(currentapprover) - 2)
		Else
			currentapprover = UserName
			currentapproval = -1
		End If

		' temp1 is False only for this one image name. That case lets a left click record an
		' approval directly, while every other image opens the response dialog.
		If butimg = "discuss-blnk6.jpg" Then
			temp1 = False
		Else
			temp1 = True
		End If

		' On a closed ECO, editors with a non-blank image may open the response form. Everyone
		' else only sees who approved or that no sign-offs are allowed.
		If Not ECOOpen Then
			If IsUserAllowed(EDIT_DOCS) And temp1 Then
				frmECOresp.Show()
			Else
				If bcolor = &H8000 Then
					MsgBox(currentapprover & " has Approved " & CmpnyECOname & " for '" & CurrentAprGrp & "' group.")
				Else
					MsgBox(CmpnyECOname & " is closed.  No signoffs.")
				End If
			End If
		ElseIf (curalloweddistading Or curallowedecoauth) And Not ECOeditMode Then
			currentapprover = UserName
			If bcolor = 255 Then 'if un-approved
				If temp1 Then
					' Closing a visible modeless copy first lets the form be shown modally.
					If (frmECOresp.Visible) Then
						frmECOresp.Close()
					End If
					frmECOresp.ShowDialog()
					frmECOresp.Close()
				Else
					If e.Button = System.Windows.Forms.MouseButtons.Left Then
						If chkDone.Checked Then
							' With chkDone ticked, the new entry is tagged with a tab and "~W". It
							' goes in at index 0, so currentapproval becomes 0.
							lstApprovals.Items.Insert(0, ApproveCode & " " & UserName & TB & "~W")
						Else
							lstApprovals.Items.Insert(0, ApproveCode & " " & UserName)
						End If
						AddtoApprovals(UserName & ", " & CurrentAprGrp & ", " & "Approve, " & Today & " " & TimeOfDay)
						currentapproval = 0
					Else
						If (frmECOresp.Visible) Then
							frmECOresp.Close()
						End If
						frmECOresp.ShowDialog()
						frmECOresp.Close()
					End If
				End If
			Else
				If (frmECOresp.Visible) Then
					frmECOresp.Close()
				End If
				frmECOresp.ShowDialog()
				frmECOresp.Close()
			End If
			If Not SaveApproval() Then Exit Sub


			' Once the whole ECO is approved with chkDone ticked, it closes only if no
			' new-revision document is still checked out. Otherwise this approval is removed again
			' and the user is told which document blocks closing.
			If ECOApproved And chkDone.Checked Then
				Dim outputstring As String
				outputstring = SearchECODocumentsCheckedOut(True)

				If GetLineArg(outputstring, 1) = "" Then
					lblClose.Text = getworkdoneby()
					CloseECO(ApproveCode, True)
				Else
					RemoveApproval(lblNewPart.Text.ToString, ApproveCode)
					lblClose.Text = ""
					MsgBox("The new revision '" & GetLineArg(outputstring, 1) & "' document for '" & DisplayPN2(GetLineArg(outputstring, 3)) & "' is still checked out by " & GetUserFullName(GetLineArg(outputstring, 2)) & ".  It must be checked back in to close " & CmpnyECOname & ".")
					Exit Sub
				End If
			Else

				' With ECOSeqSign equal to 1, the next signer is notified after each non-closing
				' approval.
				If ECOSeqSign = 1 Then
					ECOnotify(Trim(lblNewPart.Text), lblNewRev.Text, 1)
				End If
			End If

		ElseIf authofeco And temp1 Then
			' The author in edit mode signs as the "ECO Author" group; outside edit mode the
			' response form opens modelessly.
			If ECOeditMode Then
				currentapprover = UserName
				CurrentAprGrp = "ECO Author"
				If (frmECOresp.Visible) Then
					frmECOresp.Close()
				End If
				frmECOresp.ShowDialog()
				frmECOresp.Close()
				SaveApproval()
			Else
				frmECOresp.Show()
			End If

		Else


			If bcolor = &H8000 Then
				MsgBox(currentapprover & " has Approved " & CmpnyECOname & " for '" & CurrentAprGrp & "' group.")

			ElseIf curalloweddistading Or curallowedecoauth Then
				MsgBox("You are currently in 'EDIT MODE'.  " & CmpnyECOname & "s can only be approved in 'VIEW ONLY' mode.")
			Else
				MsgBox("You do not have the authority to Approve " & CmpnyECOname & " for: " & CurrentAprGrp)
			End If
		End If

		' Selecting lblDummy moves focus off the clicked button when not editing.
		If Not ECOeditMode Then
			lblDummy.Select()
		End If
	End Sub

	''' <summary>
	''' For ECO type 1, each search row followed by a more-indented row is treated as a parent and
	''' its child. The parent's new revision BOM is created from its old revision file if missing,
	''' and the child's old revision is replaced by its new one. For type 8, every affected BOM
	''' after the first has lblOldPart replaced by lblNewPart. Only the first matching line of a BOM
	''' changes.
	''' </summary>
	Private Sub AutoTransferBOMs()
		On Error Resume Next

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim oldBegRev As String
        Dim newBegRev As String
        Dim oldEndRev As String
		Dim indent As Integer
		Dim newEndRev As String
		Dim bomline As Integer
		Dim qty As String
		Dim refs As String
		Dim index As Integer


		If ECOType = 1 Then
			' The loop stops one row early because each step also reads row index + 1.
			For index = 0 To frmNull.lstSearch.Items.Count - 2
				oldBegRev = GetBegrevFromStr(frmNull.lstSearch.Items.Item(index).ToString)
				oldEndRev = GetEndrevFromStr(frmNull.lstSearch.Items.Item(index).ToString)

				indent = GetIndents(frmNull.lstSearch.Items.Item(index).ToString)


				If GetIndents(frmNull.lstSearch.Items.Item(index + 1).ToString) > indent Then

					newBegRev = GetBegrevFromStr(frmNull.lstSearch.Items.Item(index + 1).ToString)
					newEndRev = GetEndrevFromStr(frmNull.lstSearch.Items.Item(index + 1).ToString)


					GetDescription(newEndRev)


					If Not BOMexists(oldEndRev) Then

						' Copying the old-revision BOM file gives the new revision its parent's
						' contents before the edit. The full new BOM is exported when external
						' data is on.
						CpyFileOverwrite(DBPath & "boms\" & ConverToDocPN(oldBegRev) & ".BOM", DBPath & "boms\" & ConverToDocPN(oldEndRev) & ".BOM", True)
						System.Windows.Forms.Application.DoEvents()

						If EXTDATA Then
							LoadBOMfile(oldEndRev, lstExpBOM)
							Call ImpExp.ExportEntireBOM(oldEndRev, lstExpBOM)
						End If

					End If


					LoadBOMfile(oldEndRev, ListBOM)


					For bomline = 0 To ListBOM.Items.Count() - 1
						If newBegRev = GetBOMLinePN(ListBOM.Items(bomline).ToString) Then
							qty = GetBOMLineQty(ListBOM.Items(bomline).ToString)
							refs = GetBOMLineRefs(ListBOM.Items(bomline).ToString)

							' The line is rebuilt as part, tab, quantity, tab, refs, keeping the
							' old quantity and refs, and the whole BOM is written back at once.
							Microsoft.VisualBasic.Compatibility.VB6.SetItemString(ListBOM, bomline, newEndRev & TB & qty & TB & refs)
							WriteBOMFileList(oldEndRev, ListBOM, False)

							If EXTDATA Then
								ImpExp.ExportBomPartDel(oldEndRev, newBegRev)
								ImpExp.ExportBomPartAdd(oldEndRev, newEndRev, qty, refs)
							End If

							Exit For
						End If
					Next bomline

				End If
			Next index

		ElseIf ECOType = 8 Then
			For index = 1 To lstChgAfcts.Items.Count - 1 'skip this already handled since its the one in ECO
				oldBegRev = GetBegrevFromStr(lstChgAfcts.Items.Item(index).ToString)
				oldEndRev = GetEndrevFromStr(lstChgAfcts.Items.Item(index).ToString)

				GetDescription(oldEndRev)

				If Not BOMexists(oldEndRev) Then

					CpyFileOverwrite(DBPath & "boms\" & ConverToDocPN(oldBegRev) & ".BOM", DBPath & "boms\" & ConverToDocPN(oldEndRev) & ".BOM", True)
					System.Windows.Forms.Application.DoEvents()

					If EXTDATA Then
						LoadBOMfile(oldEndRev, lstExpBOM)
						Call ImpExp.ExportEntireBOM(oldEndRev, lstExpBOM)
					End If

				End If

				LoadBOMfile(oldEndRev, ListBOM)

				For bomline = 0 To ListBOM.Items.Count() - 1
					If lblOldPart.Text = GetBOMLinePN(ListBOM.Items(bomline).ToString) Then
						qty = GetBOMLineQty(ListBOM.Items(bomline).ToString)
						refs = GetBOMLineRefs(ListBOM.Items(bomline).ToString)
						ListBOM.Items.Item(bomline) = lblNewPart.Text & TB & qty & TB & refs
						WriteBOMFileList(oldEndRev, ListBOM, False)

						If EXTDATA Then
							ImpExp.ExportBomPartDel(oldEndRev, lblOldPart.Text)
							ImpExp.ExportBomPartAdd(oldEndRev, lblNewPart.Text, qty, refs)
						End If

						Exit For
					End If
				Next bomline

			Next index
		End If

		System.Windows.Forms.Cursor.Current = Cursors.Default

	End Sub

	''' <summary>
	''' Replaces lblOldPart in each affected BOM after the first with the name after "+&gt;" in
	''' lblNewPart. If the new name already has a line, the two lines merge. For example, an
	''' existing new-name line with quantity 2 and refs R1, merged with a moved line of quantity 3
	''' and refs R2, becomes quantity 5 with refs "R1, R2". Otherwise the moved line is appended.
	''' </summary>
	Private Sub AutoUpdatePNsubBOMs()
		On Error Resume Next
		Dim affectedbom As String
		Dim newename As String
		Dim index As Integer
		Dim tbomline As String
		Dim bomline As Integer
		Dim bomlinecopy As String
		Dim bomlineqty As String
		Dim bomlinerefs As String
		Dim z As Short


		' Sorting is set before loading, so each loaded BOM follows the AlwaysSortBOM setting, and
		' it is reset to unsorted at the end.
		If AlwaysSortBOM Then
			ListBOM.Sorted = True
		Else
			ListBOM.Sorted = False
		End If


		For index = 1 To lstChgAfcts.Items.Count - 1 'skip this already handled since its the one in ECO
			affectedbom = lstChgAfcts.Items.Item(index).ToString

			newename = GetRightOf(lblNewPart.Text, "+>")

			Call LoadBOMfile(affectedbom, ListBOM)

			tbomline = ""

			For bomline = 0 To ListBOM.Items.Count() - 1
				bomlinecopy = ListBOM.Items.Item(bomline).ToString
				If GetLineArg(bomlinecopy, 1) = lblOldPart.Text Then
					' Only the first old-part line is taken. Its part field is swapped for the new
					' name, and the rest after the first tab is kept.
					tbomline = newename & TB & GetRightOf(bomlinecopy, TB)
					ListBOM.Items.RemoveAt(bomline)
					Exit For
				End If
			Next bomline


			If tbomline <> "" Then

				z = 2

				bomlineqty = GetLineArg(tbomline, z)
				z = 3
				bomlinerefs = GetLineArg(tbomline, z)

				For bomline = 0 To ListBOM.Items.Count() - 1

					bomlinecopy = ListBOM.Items.Item(bomline).ToString

					z = 1
					If GetLineArg(bomlinecopy, z) = newename Then

						ListBOM.Items.Item(bomline) = newename & TB & Trim(Str(Val(GetLineArg(bomlinecopy, 2)) + Val(GetLineArg(tbomline, 2)))) & TB & GetLineArg(bomlinecopy, 3) & ", " & GetLineArg(tbomline, 3)

						z = 2
						bomlineqty = GetLineArg(ListBOM.Items(bomline).ToString, z)
						z = 3
						bomlinerefs = GetLineArg(ListBOM.Items(bomline).ToString, z)

						Exit For
					End If
				Next bomline

				' bomline equals Count only when the search ran to the end without a match, so
				' this appends instead of merging.
				If bomline = ListBOM.Items.Count() Then
					ListBOM.Items.Add(tbomline)
				End If

				WriteBOMFileList(affectedbom, ListBOM, False)

				If EXTDATA Then
					ImpExp.ExportBomPartDel(affectedbom, lblOldPart.Text)
					' The quantity and refs exported are the merged values when a merge happened,
					' or else those of the moved line.
					ImpExp.ExportBomPartAdd(affectedbom, newename, bomlineqty, bomlinerefs)
				End If

				RefreshCategoryPN(affectedbom)


			End If
		Next index

		ListBOM.Sorted = False
	End Sub

	''' <summary>
	''' Walks the affected list from last to index 1, replacing the old part with the new part in
	''' each BOM that uses it. silently is ByRef, so a "skip down-rev BOMs" answer also reaches the
	''' caller.
	''' </summary>
	Private Sub AutoUpdateBOMs(ByRef silently As Boolean, ByVal uselatrevbom As Boolean)
		On Error Resume Next
		Dim qty As String
		Dim refs As String
		Dim otheroldrev As String
		Dim bomline As Integer
		Dim oldpartname As String
		Dim newpartname As String
		Dim oldpart As String
		Dim tempans As MsgBoxResult
		Dim alreadybeencheckedignore As Boolean
		Dim index As Integer

		System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

		oldpartname = lblOldPart.Text
		newpartname = lblNewPart.Text

		otheroldrev = ""
		For index = lstChgAfcts.Items.Count() - 1 To 1 Step -1 'skip this already handled since its the one in ECO
			otheroldrev = lstChgAfcts.Items.Item(index).ToString

			If Not IncludeRev Then

				If uselatrevbom Then
					otheroldrev = GetLatestRevPNinclECO(otheroldrev)
				End If

				' Without revisions in part numbers, every BOM file whose name starts with this
				' part's document name is updated, not just one.
				For Each foundFile As String In My.Computer.FileSystem.GetFiles(DBPath & "boms\", FileIO.SearchOption.SearchTopLevelOnly, ConverToDocPN(otheroldrev) & "*.BOM")
					oldpart = ConverDocToPN(GetFileWithoutExtension(getfilefrompath(foundFile)))
					LoadBOMfile(oldpart, ListBOM)

					For bomline = 0 To ListBOM.Items.Count() - 1
						If oldpartname = GetBOMLinePN(ListBOM.Items.Item(bomline).ToString) Then
							qty = GetBOMLineQty(ListBOM.Items(bomline).ToString)
							refs = GetBOMLineRefs(ListBOM.Items(bomline).ToString)
							ListBOM.Items.Item(bomline) = newpartname & TB & qty & TB & refs
							WriteBOMFileList(oldpart, ListBOM, False)

							If EXTDATA Then
								ImpExp.ExportBomPartDel(oldpart, oldpartname)
								ImpExp.ExportBomPartAdd(oldpart, newpartname, qty, refs)
							End If

							Exit For
						End If
					Next bomline

				Next


			Else

				' With revisions included, a BOM that is not the latest revision is handled as a
				' down-rev BOM. The first time, the user is asked whether to skip all of them: Yes
				' skips this one and the rest silently, and No updates this one. Each later one is
				' asked about on its own.
				If uselatrevbom Then
					otheroldrev = GetLatestRevPNinclECO(otheroldrev)
				ElseIf otheroldrev <> GetLatestRevPNinclECO(otheroldrev) Then

					If Not silently Then
						If Not alreadybeencheckedignore Then
							alreadybeencheckedignore = True
							tempans = MsgBox(oldpartname & " is used in " & otheroldrev & ", which is a down-rev BOM.  Skip checking down-rev BOMs altogether?  (NO to check all down-rev BOMs)", MsgBoxStyle.YesNo)
							If tempans = MsgBoxResult.Yes Then
								silently = True
								GoTo skipbomfile
							End If

						Else
							tempans = MsgBox("Apply " & CmpnyECOname & " for " & oldpartname & " to where-used down-rev BOM for " & otheroldrev & " and substitute with " & newpartname & " ?  (NO to skip)", MsgBoxStyle.YesNo)
							If tempans = MsgBoxResult.No Then
								GoTo skipbomfile
							End If
						End If
					Else
						GoTo skipbomfile
					End If
				End If

				LoadBOMfile(otheroldrev, ListBOM)

				For bomline = 0 To ListBOM.Items.Count() - 1
					If oldpartname = GetBOMLinePN(ListBOM.Items(bomline).ToString) Then
						qty = GetBOMLineQty(ListBOM.Items(bomline).ToString)
						refs = GetBOMLineRefs(ListBOM.Items(bomline).ToString)
						ListBOM.Items.Item(bomline) = newpartname & TB & qty & TB & refs
						WriteBOMFileList(otheroldrev, ListBOM, False)

						If EXTDATA Then
							ImpExp.ExportBomPartDel(otheroldrev, oldpartname)
							ImpExp.ExportBomPartAdd(otheroldrev, newpartname, qty, refs)
						End If

						Exit For
					End If
				Next bomline
			End If
skipbomfile:
		Next index


		System.Windows.Forms.Cursor.Current = Cursors.Default

	End Sub

	''' <summary>
	''' Returns the text after the first two characters of the first approval entry starting with
	''' "W", e.g. "W abc" gives "abc". It returns an empty string when no entry matches.
	''' </summary>
	Public Function getworkdoneby() As String
		On Error Resume Next
		Dim Marker As Integer
		getworkdoneby = ""
		For Marker = 0 To lstApprovals.Items.Count() - 1
			Dim tString As String
			tString = lstApprovals.Items.Item(Marker).ToString
			If Strings.Left(tString, 1) = "W" Then
				getworkdoneby = Strings.Right(tString, Len(tString) - 2)
				Exit Function
			End If
		Next Marker
	End Function
End Class
