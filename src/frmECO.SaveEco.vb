' Checks the ECO form's entries, then saves the ECO with its assignments, new part, approvals and
' notice, and for some ECO types creates or updates follow-on ECOs. Every failed check resets the
' cursor, shows a message, focuses the field to fix and returns False. Types 1 and 8 first give
' each affected entry that has no end revision a new revision through the modal frmNewDesc dialog.
' After the common save, type 1 climbs each parent chain in the affected list, type 8 writes one
' second-level type-2 ECO per affected entry, and type 7 writes one update ECO per substituted
' part. The form's labels and Text1 serve as working fields for each ECO saved, so the original
' values are backed up first and restored before each follow-on ECO is built, and PDM1.ECOType is
' switched temporarily and set back afterwards.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class frmECO
	Inherits System.Windows.Forms.Form
	
	'------------------------------------------------------------------------'
	'Code to save ECO and assign records and prepare to open next ECO.      '
	
	Private Function SaveECO() As Boolean
        ' On Error Resume Next
		Dim pnBegrev, LstRv, pnEndrev, AddText, pnBegLatest, LstRv2 As String
		Dim ind As Integer
		Dim chkBeg As String
		Dim indents, CatIndents, i, p, j, z, m As Integer
		Dim line As String
        ' Every check below exits with False; the result turns True only once all checks pass and
        ' the save begins.
        SaveECO = False
		
        ' The button stays enabled while the checks run, so the user can correct a field and save
        ' again; it is disabled only once saving starts.
        cmdSaveECO.Enabled = True
		
        z = PDM1.ECOType
		
		If txtNewDesc.Text = "" Then
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default 
			MsgBox("Enter 'New Description'")
			txtNewDesc.Focus()
			Exit Function
		End If
		
        If Text1.Text = "" Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Enter 'Description of Change/s'")
            Text1.Focus()
            Exit Function
        End If
		
		' UCase with a binary compare makes these company-name tests case-insensitive. When either
		' marker matches, the Priority Class and Effect of Change groups each need a ticked box
		' unless that frame's ForeColor equals the OLE colour &H8000.
		If InStr(UCase(PDM1.CmpnyNm), "EVBEFEN", CompareMethod.Binary) > 0 Or InStr(UCase(PDM1.CmpnyNm), "QUAMEBEX", CompareMethod.Binary) > 0 Then
			If Me.Frame3.ForeColor <> System.Drawing.ColorTranslator.FromOle(&H8000) And Check3D11.CheckState = System.Windows.Forms.CheckState.Unchecked And Check3D12.CheckState = System.Windows.Forms.CheckState.Unchecked And Check3D13.CheckState = System.Windows.Forms.CheckState.Unchecked And Check3D16.CheckState = System.Windows.Forms.CheckState.Unchecked And Check3D17.CheckState = System.Windows.Forms.CheckState.Unchecked And Check3D18.CheckState = System.Windows.Forms.CheckState.Unchecked And Check3D19.CheckState = System.Windows.Forms.CheckState.Unchecked Then
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default 
				MsgBox("Must choose a 'Priority Class' option")
				Check3D11.Focus()
				Exit Function
			End If
			
			If Me.Frame1.ForeColor <> System.Drawing.ColorTranslator.FromOle(&H8000) And Check3D6.CheckState = System.Windows.Forms.CheckState.Unchecked And Check3D7.CheckState = System.Windows.Forms.CheckState.Unchecked And Check3D8.CheckState = System.Windows.Forms.CheckState.Unchecked And Check3D9.CheckState = System.Windows.Forms.CheckState.Unchecked And Check3D10.CheckState = System.Windows.Forms.CheckState.Unchecked And Check3D14.CheckState = System.Windows.Forms.CheckState.Unchecked And Check3D15.CheckState = System.Windows.Forms.CheckState.Unchecked Then
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default 
				MsgBox("Must choose at least one 'Effect of Change' option")
				Check3D6.Focus()
				Exit Function
			End If
			
			
		End If
		
		If PDM1.ECOType <> 4 Then
			
			' CheckState values are Unchecked = 0, Checked = 1 and Indeterminate = 2, so a sum of
			' 0 means all five disposition boxes are clear. It is an error only if the status
			' combo also still equals the old status, and type 4 ECOs skip the check.
			If Check1.CheckState + Check3.CheckState + Check4.CheckState + Check5.CheckState + Check6.CheckState = 0 And cmbDispStat.Text = lblOldStatus.Text Then
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default 
				MsgBox("Must choose a 'Disposition' option")
				Check5.Focus()
				Exit Function
				
			End If
			
		End If
		
		If chkNoAction.CheckState = System.Windows.Forms.CheckState.Unchecked And Check3D1.CheckState = System.Windows.Forms.CheckState.Unchecked And Check3D2.CheckState = System.Windows.Forms.CheckState.Unchecked And Check3D3.CheckState = System.Windows.Forms.CheckState.Unchecked And Check3D4.CheckState = System.Windows.Forms.CheckState.Unchecked And Check3D5.CheckState = System.Windows.Forms.CheckState.Unchecked Then
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default 
			MsgBox("Must choose at least one 'Action Required By' option")
			chkNoAction.Focus()
			Exit Function
		End If
		
		' When a date is required, the label's double-click handler is run to prompt for it. The
		' function still returns False, so the user must press save again.
		If PDM1.ECOReqImpDate = 1 And Trim(lblImpDate.Text) = "" Then
			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default 
			MsgBox("Must enter an 'Implementation date'.")
			Call lblImpDate_DoubleClick(Me, System.EventArgs.Empty)
			Exit Function
		End If
		
		If PDM1.ECOType = 7 Then 'substitute
			' Index 0 of lstChgAfcts is a header line (the type 7 loop below starts at 1), so a
			' header plus one part, a count of 2, is the minimum.
			If lstChgAfcts.Items.Count < 2 Then
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default 
				MsgBox("For a Part Number Substitution " & PDM1.CmpnyECOname & ", you must have at least one part number listed in 'Affect of Change'.  Must cancel and start " & PDM1.CmpnyECOname & " over again.")
                Check5.Focus()
				Exit Function
			End If
		End If
		
		
		' From here on the save runs: lstDisp is cleared to collect one "new rev<tab>disposition"
		' line per revised part, and DoEvents repaints the form with the wait cursor.
		cmdSaveECO.Enabled = False
		lstDisp.Items.Clear()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
		' ol2nwbak, oldbak and desbak keep the original new part, old part and change description,
		' because the follow-on loops below overwrite these labels and Text1.
		LatestRev = lblNewPart.Text
		Dim ol2nwbak As String
		ol2nwbak = lblNewPart.Text
		Dim desbak As String
		Dim oldbak As String
	
		oldbak = lblOldPart.Text
		desbak = Text1.Text
		
		'under the assumption that if lblImpRef.text is empty, then
		'we haven't pulled a real implementation ref, and therefore
		'there cannot be one in the lstchgafcts because that ref
		'is merely a place holder.
		
		If PDM1.ECOAutoGenRefs = 1 And lblImpRef.Text = "" Then
			' A reference is generated only when the label is empty, so a reference already shown
			' is kept.
			lblImpRef.Text = PDM1.GetECORef
		End If
		
		
		
		' No later step sets the result back to False, so a save that passed the checks reports
		' True.
		SaveECO = True
		
		' Where-used: every entry from index 0 is checked. The root ECO entry is never revised,
		' and entries that already have an end revision only clear PDM1.NewDescription.
		If PDM1.ECOType = 1 Then 'where used
			ind = 0
            System.Windows.Forms.Application.DoEvents()
			For i = ind To lstChgAfcts.Items.Count - 1
				chkBeg = Trim(lstChgAfcts.Items(i).ToString)
				pnBegrev = PDM1.GetBegrevFromStr(chkBeg)
				pnEndrev = PDM1.GetEndrevFromStr(chkBeg)
				If pnBegrev <> PDM1.RootECO Then
					If pnEndrev = "" Then 
						' Each entry without an end revision gets its next revision, and
						' frmNewDesc is filled with the old and new part, the old description and
						' the old status, with its disposition boxes cleared.
						LatestRev = PDM1.AssignNewRev(pnBegrev, False)
                        System.Windows.Forms.Application.DoEvents()
						frmNewDesc.Label1.Text = PDM1.DisplayPN2(chkBeg)
						frmNewDesc.Label4.Text = PDM1.DisplayPN2(LatestRev)
						frmNewDesc.lblDisp.Text = frmNewDesc.Label1.Text
						frmNewDesc.Label3.Text = PDM1.ReturnDescription(pnBegrev)
						frmNewDesc.Check1.CheckState = System.Windows.Forms.CheckState.Unchecked
						frmNewDesc.Check3.CheckState = System.Windows.Forms.CheckState.Unchecked
						frmNewDesc.Check4.CheckState = System.Windows.Forms.CheckState.Unchecked
						If InStr(UCase(PDM1.CmpnyNm), "EVBEFEN", CompareMethod.Binary) > 0 Or InStr(UCase(PDM1.CmpnyNm), "QUAMEBEX", CompareMethod.Binary) > 0 Then
							frmNewDesc.Check5.CheckState = System.Windows.Forms.CheckState.Unchecked
						End If
						frmNewDesc.Check6.CheckState = System.Windows.Forms.CheckState.Unchecked
                        System.Windows.Forms.Application.DoEvents()
						CurPart = PDM1.GetPartAttribs(pnBegrev)
						frmNewDesc.lblOldStatus.BackColor = PDM1.GetStatColor(CurPart.status)
						frmNewDesc.lblOldStatus.Text = CurPart.status
						' ShowDialog blocks until frmNewDesc closes; PDM1.NewDisposition and
						' PDM1.NewDescription are read right after it and used for lstDisp and for
						' creating the new part.
						frmNewDesc.ShowDialog()
						lstDisp.Items.Add(LatestRev & PDM1.TB & PDM1.NewDisposition)
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                        System.Windows.Forms.Application.DoEvents()
						MakeNewPartNumber(LatestRev, PDM1.NewDescription, pnBegrev)
                        System.Windows.Forms.Application.DoEvents()
						' Every entry sharing the new revision's part root gets "~" plus the
						' revision separator and new revision appended, so a part listed several
						' times ends up with the same end revision and is not offered for revision
						' again.
						For p = ind To lstChgAfcts.Items.Count - 1
							chkBeg = Trim(lstChgAfcts.Items(p).ToString)
							pnBegrev = PDM1.GetBegrevFromStr(chkBeg)
							If PDM1.GetPNRoot(pnBegrev) = PDM1.GetPNRoot(LatestRev) Then
							VB6.SetItemString(lstChgAfcts, p, lstChgAfcts.Items(p).ToString & "~" & PDM1.revsepform & PDM1.GetPNRev(LatestRev))
							End If
							
						Next 
						
                        ' Entry i is read again after the list update because its text has just
                        ' changed, and its begin revision is then linked to the new revision by
                        ' category.
                        UpdatelstChgAfctsB()
                        chkBeg = Trim(lstChgAfcts.Items(i).ToString)
                        pnBegrev = PDM1.GetBegrevFromStr(chkBeg)
                        AddToCategory(pnBegrev, LatestRev)
                        System.Windows.Forms.Application.DoEvents()

                    Else
						PDM1.NewDescription = ""
					End If
				Else
                    Line = Me.lstChgAfcts.Items(i).ToString
                    indents = PDM1.GetIndents(Line)
				End If
				
NextV1bis: 
			Next 
			
			' lstCurECOchain is rebuilt from the tagged list; the parent climb below merges
			' matching lines from it into each parent ECO's chain.
			Call Me.lstCurECOchain.Items.Clear()
            Call Me.makeECOchainList(Me.lstChgAfcts, Me.lstCurECOchain)
            System.Windows.Forms.Application.DoEvents()
			
			
		ElseIf PDM1.ECOType = 8 Then ' construction BOM
			' Construction BOM: the loop starts at 1 to skip the header line. Each entry, after
			' any tagging, is also copied to SrcParList, which is cleared first.
			ind = 1
            System.Windows.Forms.Application.DoEvents()
			SrcParList.Items.Clear()
			For i = ind To lstChgAfcts.Items.Count - 1
				chkBeg = Trim(lstChgAfcts.Items(i).ToString)
				pnBegrev = PDM1.GetBegrevFromStr(chkBeg)
				pnEndrev = PDM1.GetEndrevFromStr(chkBeg)
				If pnEndrev = "" Then 
					LatestRev = PDM1.AssignNewRev(pnBegrev, False)
                    System.Windows.Forms.Application.DoEvents()
					frmNewDesc.Label1.Text = PDM1.DisplayPN2(chkBeg)
					frmNewDesc.Label4.Text = PDM1.DisplayPN2(LatestRev)
					frmNewDesc.lblDisp.Text = frmNewDesc.Label1.Text
					frmNewDesc.Label3.Text = PDM1.ReturnDescription(pnBegrev)
					frmNewDesc.Check1.CheckState = System.Windows.Forms.CheckState.Unchecked
					frmNewDesc.Check3.CheckState = System.Windows.Forms.CheckState.Unchecked
					frmNewDesc.Check4.CheckState = System.Windows.Forms.CheckState.Unchecked
					If InStr(UCase(PDM1.CmpnyNm), "EVBEFEN", CompareMethod.Binary) > 0 Or InStr(UCase(PDM1.CmpnyNm), "QUAMEBEX", CompareMethod.Binary) > 0 Then
						frmNewDesc.Check5.CheckState = System.Windows.Forms.CheckState.Unchecked
					End If
					frmNewDesc.Check6.CheckState = System.Windows.Forms.CheckState.Unchecked
                    System.Windows.Forms.Application.DoEvents()
					CurPart = PDM1.GetPartAttribs(pnBegrev)
					frmNewDesc.lblOldStatus.BackColor = PDM1.GetStatColor(CurPart.status)
					frmNewDesc.lblOldStatus.Text = CurPart.status
					frmNewDesc.ShowDialog()
					lstDisp.Items.Add(LatestRev & PDM1.TB & PDM1.NewDisposition)
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    System.Windows.Forms.Application.DoEvents()
					MakeNewPartNumber(LatestRev, PDM1.NewDescription, pnBegrev)
                    System.Windows.Forms.Application.DoEvents()
					For p = ind To lstChgAfcts.Items.Count - 1
						chkBeg = Trim(lstChgAfcts.Items(p).ToString)
						pnBegrev = PDM1.GetBegrevFromStr(chkBeg)
						If PDM1.GetPNRoot(pnBegrev) = PDM1.GetPNRoot(LatestRev) Then
						VB6.SetItemString(lstChgAfcts, p, lstChgAfcts.Items(p).ToString & "~" & PDM1.revsepform & PDM1.GetPNRev(LatestRev))
						End If
					Next 
					
                    UpdatelstChgAfctsB()
                    chkBeg = Trim(lstChgAfcts.Items(i).ToString)
                    pnBegrev = PDM1.GetBegrevFromStr(chkBeg)
                    AddToCategory(pnBegrev, LatestRev)
                    System.Windows.Forms.Application.DoEvents()
				Else
					PDM1.NewDescription = ""
				End If
				SrcParList.Items.Add(lstChgAfcts.Items(i).ToString)
			Next 
			
            System.Windows.Forms.Application.DoEvents()
			
		End If
		' Every ECO type runs this save sequence for the current form: ECO file, assignments, root
		' description, open-ECO update and creation of the new part from the labels.
		Call SaveECOfile()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
		Call MakeAssignments()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
		Call PDM1.GetDescription(PDM1.RootECO)
		
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
		Call UpdateOpenECO((PDM1.RootECO))
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
		Call MakeNewPartNumber(lblNewPart.Text, txtNewDesc.Text, lblOldPart.Text)
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
		' Approvals are reset and reloaded for the new part only when chgmade is set.
		If chgmade = True Then
			Call ResetApprovalFile()
            System.Windows.Forms.Application.DoEvents()
			Call LoadApprovalFile(lblNewPart.Text)
		End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
		Call ECOnotify(Trim(lblNewPart.Text), lblNewRev.Text, 1)
        ' Types 1, 2 and 8 link the old part to the new part by category; the type 8 subset of
        ' these also did this per entry above.
        If PDM1.ECOType = 2 Or PDM1.ECOType = 1 Or PDM1.ECOType = 8 Then
			Call AddToCategory(lblOldPart.Text, lblNewPart.Text)
		End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		
		' For type 1 ind is still 0, so the whole list is copied to frmNull.lstSearch. The climb
		' reloads lstChgAfcts through loadecofile and LoadECOForm, so it reads the copy instead.
		If PDM1.ECOType = 1 And lstChgAfcts.Items.Count > 1 Then
			frmNull.lstSearch.Items.Clear()
			
			For i = ind To lstChgAfcts.Items.Count - 1
				frmNull.lstSearch.Items.Add(lstChgAfcts.Items(i))
			Next 
			
			' The copy is scanned bottom-up for entries whose begin revision is the original old
			' part. For each match, the labels and description are restored from the backups
			' before its parents are climbed.
			For i = frmNull.lstSearch.Items.Count - 1 To 1 Step -1
				If oldbak = PDM1.GetBegrevFromStr(frmNull.lstSearch.Items(i).ToString) Then
					LstRv = frmNull.lstSearch.Items(i).ToString
                    ' ind becomes the match's indent level; the climb below lowers it one parent
                    ' at a time.
                    ind = PDM1.GetIndents(LstRv)
					lblOldPart.Text = oldbak
					lblPN1.Text = PDM1.GetPNRoot((lblOldPart.Text))
					lblOldRev.Text = PDM1.GetPNRev((lblOldPart.Text))
					lblNewPart.Text = ol2nwbak
					lblPN2.Text = PDM1.GetPNRoot(lblOldPart.Text)
					lblNewRev.Text = PDM1.GetPNRev((lblNewPart.Text))
					Call SetDispositionLabel()
					Text1.Text = desbak
					pnBegLatest = oldbak
                    System.Windows.Forms.Application.DoEvents()
					' i follows j so the outer loop knows where the climb stopped. On a non-parent
					' the Else adds 1 and jumps to the outer Next, whose Step -1 resumes at that
					' entry. Example: indents 0,1,2,2 with the match at index 3 (ind 2): index 2
					' has indent 2, not less than 2, so i becomes 3 and the outer loop continues
					' at 2.
					For j = i - 1 To 0 Step -1
						i = j
						LstRv2 = frmNull.lstSearch.Items(i).ToString
                        CatIndents = PDM1.GetIndents(LstRv2)
						' Only an entry with fewer indents than the last level is a parent.
						' Lowering ind to it makes the climb take one ancestor per level; the first
						' sibling or deeper entry ends the climb (Else below).
						If CatIndents < ind Then
							ind = CatIndents
							pnBegrev = PDM1.GetBegrevFromStr(frmNull.lstSearch.Items(i).ToString)
                            pnEndrev = PDM1.GetEndrevFromStr(frmNull.lstSearch.Items(i).ToString)
							' The child's change text is old part, indented description and new
							' part, each part wrapped in dashes; it is carried into the parent's
							' ECO description.
							AddText = "-" & PDM1.DisplayPN2(lblOldPart.Text) & "-" & PDM1.CRLF & IndentDesc((Text1.Text), 4) & PDM1.CRLF & "-" & PDM1.DisplayPN2(lblNewPart.Text) & "-"
							' When loading the parent's end revision leaves more than three lines
							' in lstOpenECO, that ECO is opened and AddText is prepended to its
							' detail filtered for the child just handled. Otherwise the labels are
							' filled from the parent's begin and end revisions to start a new ECO.
							Call loadecofile(pnEndrev)
                            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                            System.Windows.Forms.Application.DoEvents()
							If lstOpenECO.Items.Count > 3 Then
								LoadECOForm(ECOCount)
								Text1.Text = AddText & PDM1.CRLF & getfilteredecodetail(pnBegLatest, lstOpenECO)
								lstECOchain.Items.Clear()
								Call makeECOchainList(lstChgAfcts, lstECOchain)
								System.Windows.Forms.Application.DoEvents()
							Else
								lblOldPart.Text = pnBegrev
								lblPN1.Text = PDM1.GetPNRoot((lblOldPart.Text))
								lblOldRev.Text = PDM1.GetPNRev((lblOldPart.Text))
								lblNewPart.Text = pnEndrev
								lblPN2.Text = PDM1.GetPNRoot(lblOldPart.Text)
								lblNewRev.Text = PDM1.GetPNRev((lblNewPart.Text))
								If PDM1.ECOAutoGenRefs = 1 Then lblImpRef.Text = PDM1.GetECORef
								Call SetDispositionLabel()
								Call PDM1.GetDescription(pnBegrev)
								lblOldDesc.Text = PDM1.CurrentDescription
								Call PDM1.GetDescription(pnEndrev)
								txtNewDesc.Text = PDM1.CurrentDescription
								Text1.Text = AddText
								lstECOchain.Items.Clear()
                                System.Windows.Forms.Application.DoEvents()
							End If
							' Each line of lstCurECOchain that contains the current old part
							' followed by "~" is added to lstECOchain if missing. The inner loop
							' ends with z equal to Count only when no line matched, and
							' lstChgAfcts is updated after each addition.
							For m = 0 To lstCurECOchain.Items.Count - 1
								If InStr(lstCurECOchain.Items(m).ToString, lblOldPart.Text & "~", CompareMethod.Binary) <> 0 Then
									For z = 0 To lstECOchain.Items.Count - 1
										If lstECOchain.Items(z).ToString = lstCurECOchain.Items(m).ToString Then Exit For
									Next 
									If z = lstECOchain.Items.Count Then
										lstECOchain.Items.Add(lstCurECOchain.Items(m))
										Call updatelstchgafcts(lstECOchain, lstChgAfcts)
									End If
								End If
							Next 
							
							SaveECOfile()
                            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                            System.Windows.Forms.Application.DoEvents()
							' Approvals are reset only for a top ECO with changes made, but are
							' reloaded for every parent. A notice goes out only for a top ECO.
							If topeco((lblOldPart.Text)) And chgmade = True Then
								Call ResetApprovalFile()
							End If
							Call LoadApprovalFile(lblNewPart.Text)
							Call MakeAssignments()
                            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                            System.Windows.Forms.Application.DoEvents()
							Call UpdateOpenECO((lblOldPart.Text))
                            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                            System.Windows.Forms.Application.DoEvents()
							If topeco((lblOldPart.Text)) Then
								Call ECOnotify(Trim(lblNewPart.Text), lblNewRev.Text, 1)
							End If
							
							' The next parent filters its detail by this level's begin revision.
							pnBegLatest = pnBegrev
						Else
							i = i + 1
							GoTo Nextindent
						End If
					Next 
					
				End If
				
Nextindent: 
			Next 
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()
			' After all climbs, the root ECO is reloaded and shown again if loading it produced
			' more than three open-ECO lines.
			loadecofile(PDM1.RootECO)
			If lstOpenECO.Items.Count > 3 Then
				LoadECOForm((ECOCount))
			End If
			
			Call AutoTransferBOMs()
			
		ElseIf PDM1.ECOType = 8 And lstChgAfcts.Items.Count > 1 Then
			
			Call AutoTransferBOMs()
			lstECOchain.Items.Clear()
			
			For i = ind To lstChgAfcts.Items.Count - 1
				lstECOchain.Items.Add(lstChgAfcts.Items(i))
			Next 
			
			' While the loop runs, each ECO is saved as type 2; the type is set back to 8 after
			' the loop.
			PDM1.ECOType = 2
			Dim lineIsPresent As Boolean
			lineIsPresent = False
			
			For i = 0 To lstECOchain.Items.Count - 1
				' The labels and Text1 are restored on each pass because the previous pass
				' overwrote them, and AddText must name the original old part, description and new
				' part.
				lblOldPart.Text = oldbak
				lblPN1.Text = PDM1.GetPNRoot((lblOldPart.Text))
				lblOldRev.Text = PDM1.GetPNRev((lblOldPart.Text))
				lblNewPart.Text = ol2nwbak
				lblPN2.Text = PDM1.GetPNRoot(lblOldPart.Text)
				lblNewRev.Text = PDM1.GetPNRev((lblNewPart.Text))
				Call SetDispositionLabel()
				Text1.Text = desbak
				pnBegLatest = oldbak
                System.Windows.Forms.Application.DoEvents()
				pnBegrev = PDM1.GetBegrevFromStr(lstECOchain.Items(i).ToString)
                pnEndrev = PDM1.GetEndrevFromStr(lstECOchain.Items(i).ToString)
				
				AddText = "2 LEVEL " & PDM1.CmpnyECOname & " origin:" & PDM1.CRLF & "-" & PDM1.DisplayPN2(lblOldPart.Text) & "-" & PDM1.CRLF & IndentDesc((Text1.Text), 4) & PDM1.CRLF & "-" & PDM1.DisplayPN2(lblNewPart.Text) & "-"
				Call loadecofile(pnEndrev)
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                System.Windows.Forms.Application.DoEvents()
				lblOldPart.Text = pnBegrev
				lblPN1.Text = PDM1.GetPNRoot(lblOldPart.Text)
				lblOldRev.Text = PDM1.GetPNRev(lblOldPart.Text)
				lblNewPart.Text = pnEndrev
				lblPN2.Text = PDM1.GetPNRoot(lblOldPart.Text)
				lblNewRev.Text = PDM1.GetPNRev(lblNewPart.Text)
				If PDM1.ECOAutoGenRefs = 1 Then lblImpRef.Text = PDM1.GetECORef
				Call SetDispositionLabel()
				Call PDM1.GetDescription(pnBegrev)
				lblOldDesc.Text = PDM1.CurrentDescription
				Call PDM1.GetDescription(pnEndrev)
				txtNewDesc.Text = PDM1.CurrentDescription
				Text1.Text = AddText
				' The follow-on ECO's affected list is a "1LEVEL" header followed by the
				' where-used entries of its old part, and lblOrigin records "2LEVEL", a tab and
				' the original old part.
				lstChgAfcts.Items.Clear()
				lstChgAfcts.Items.Add("1LEVEL")
				Call PDM1.AllWhereUsed(lblOldPart.Text, False, lstChgAfcts, False, False)
				Call UpdatelstChgAfctsB()
				lblOrigin.Text = "2LEVEL" & PDM1.TB & oldbak
                System.Windows.Forms.Application.DoEvents()
				Call SaveECOfile()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                System.Windows.Forms.Application.DoEvents()
				Call MakeAssignments()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                System.Windows.Forms.Application.DoEvents()
				Call UpdateOpenECO((lblOldPart.Text))
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                System.Windows.Forms.Application.DoEvents()
				pnBegLatest = pnBegrev
			Next 
			
			PDM1.ECOType = 8
			' The ECO of the original new part is reloaded and shown once all follow-ons are
			' written.
			Call loadecofile(ol2nwbak)
			Call LoadECOForm(ECOCount)
			
			
			
		ElseIf PDM1.ECOType = 7 Then
			
			' For type 7, ol2nwbak is set to the old part so the final reload opens that ECO.
			' AddText names only the part after "+>" in the new-part label.
			ol2nwbak = lblOldPart.Text
			AddText = "P/N Substitution " & PDM1.CmpnyECOname & " origin:" & PDM1.CRLF & "-" & PDM1.DisplayPN2(lblOldPart.Text) & "-" & PDM1.CRLF & IndentDesc((Text1.Text), 4) & PDM1.CRLF & "-" & PDM1.DisplayPN2(PDM1.GetRightOf(lblNewPart.Text, "+>")) & "-"
			
			frmNull.lstSearch.Items.Clear()
			' Parts from index 1 (past the header) are copied before lstChgAfcts is cleared.
			' ECOType is 4 while the loop runs, and each ECO is saved as type 4.
			For i = 1 To lstChgAfcts.Items.Count - 1
				frmNull.lstSearch.Items.Add(lstChgAfcts.Items(i))
			Next 
			lstChgAfcts.Items.Clear()
			PDM1.ECOType = 4
			For i = 0 To frmNull.lstSearch.Items.Count - 1
				pnBegrev = frmNull.lstSearch.Items(i).ToString
				loadecofile(pnBegrev)
				' PresentECO is set to one past ECOCount as read after loading the part's ECO
				' file.
				PresentECO = ECOCount + 1
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                System.Windows.Forms.Application.DoEvents()
				lblOldPart.Text = pnBegrev
				lblPN1.Text = PDM1.GetPNRoot(pnBegrev)
				lblOldRev.Text = PDM1.GetPNRev(pnBegrev)
				' Each part gets an update ECO: the new part is the same part with "+update"
				' appended and keeps its revision and description. The list holds only a "NOLEVEL"
				' header, lblOrigin records "PNSUB", a tab and the original old part, and only
				' Check5 is ticked.
				lblNewPart.Text = pnBegrev & "+update"
				lblPN2.Text = PDM1.GetPNRoot(pnBegrev)
				lblNewRev.Text = PDM1.GetPNRev(pnBegrev)
				If PDM1.ECOAutoGenRefs = 1 Then lblImpRef.Text = PDM1.GetECORef
				Call SetDispositionLabel()
				Call PDM1.GetDescription(pnBegrev)
				lblOldDesc.Text = PDM1.CurrentDescription
				txtNewDesc.Text = PDM1.CurrentDescription
				Text1.Text = AddText
                System.Windows.Forms.Application.DoEvents()
				lstChgAfcts.Items.Clear()
				lstChgAfcts.Items.Add("NOLEVEL")
				lblOrigin.Text = "PNSUB" & PDM1.TB & oldbak
				Check1.Checked = False
				Check3.Checked = False
				Check4.Checked = False
				Check5.Checked = True
				Check6.Checked = False
				Call SaveECOfile()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                System.Windows.Forms.Application.DoEvents()
				Call MakeAssignments()
				Call UpdateOpenECO((lblOldPart.Text))
				Call MakeNewPartNumber(lblNewPart.Text, txtNewDesc.Text, lblOldPart.Text)
			Next 
			' The type is set back to 7, and the ECO keyed by the original old part is reloaded
			' and shown.
			PDM1.ECOType = 7
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            System.Windows.Forms.Application.DoEvents()
			Call loadecofile(ol2nwbak)
			Call LoadECOForm(ECOCount)
		End If
		' On every successful save path, PDM1.CurrentKey ends as the original old part and the
		' cursor returns to default.
		PDM1.CurrentKey = oldbak
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Function
End Class
