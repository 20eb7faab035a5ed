' Runs when the form loads. It resets per-form state and sets captions and layout from global
' settings, then either opens the change record already on file for CurrentKey or starts a new one
' of the kind held in ECOType. For a record on file it loads the latest entry, then uses
' lblOpenBy, user rights and ECOeditMode to decide between edit and view-only mode. For a new
' record each ECOType branch checks ECR approval and revision level, fills the old and new part
' labels, builds the affected list in lstChgAfcts, checks assignments and sets ECOApproved from
' the approval requirement settings. Shared globals such as CurrentKey, CurrentDescription, opeco
' and searchinprogress carry data between the called routines, so the order of calls matters, and
' the abort paths close the form and clear searchinprogress before leaving.
Option Strict Off
Option Explicit On
Partial Friend Class frmECO
	Inherits System.Windows.Forms.Form
    Private Sub frmECO_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' With Resume Next, a runtime error in any statement of this handler, including inside the
        ' called helpers, skips to the following statement instead of stopping the load, so later
        ' steps can run on partly set state.
        On Error Resume Next
        Dim response As MsgBoxResult

        Dim docPNs, temp3 As String
        Dim i As Integer
        Dim test As Boolean
        Dim tempstr2 As String
        Dim j, LinePtr, subindent As Integer
        Dim CurrentIndent As Integer
        Dim tempstr As String
        Dim num1, num, num2 As Integer
        Dim tempstr3 As String
        Dim PN2, tmpstr, tmpstr2, ugh As String
        Dim lcvi, tmpint, ij, lcv, tt, which, indx, itemscounter As Integer
        Dim relpninbom As Boolean

        ' The response form is closed first, so it never stays open next to a freshly loaded
        ' change form.
        If frmECOresp.Visible Then frmECOresp.Close()

        Height = 555

        firsttimesearchdocs = True

        ' Save, exit and navigation flags start cleared for each load. previndex and foundindex
        ' start at -10, which no list index can equal.
        ECOSaveInProcess = False
        TriedtoExit = False
        PresentECO = 0
        previndex = -10
        foundindex = -10


        lstUpdtCat.Items.Clear()
        chgmade = False


        cmdBOMDiff.Visible = False

        ' The five menu icons are taken by position 0 to 4 from ImageList1, so reordering that
        ' list changes which icon each menu shows.
        mnuCommit.Image = ImageList1.Images.Item(0)
        mnuUndo.Image = ImageList1.Images.Item(1)
        mnuExit.Image = ImageList1.Images.Item(2)
        mnuSave.Image = ImageList1.Images.Item(3)
        mnuOpenECO.Image = ImageList1.Images.Item(4)
        ' Menu and button captions are built from CmpnyECOname, so the configured name of the
        ' change record appears throughout the UI.
        mnuECOReport.Text = CmpnyECOname & " Report"

        mnuOpenECO.Text = "&Open " & CmpnyECOname & "s"
        mnuCommit.Text = "&Save " & CmpnyECOname
        mnuUndo.Text = "&Undo " & CmpnyECOname
        mnuExit.Text = "&Cancel " & CmpnyECOname
        cmdSaveECO.Text = "Save " & CmpnyECOname

        ' The doc-done and save buttons share the transfer button's Top here and its Left further
        ' down, so the three sit in one spot and only the visible one shows.
        cmdDocDone.Top = cmdTransferDocs.Top
        cmdSaveECO.Top = cmdTransferDocs.Top

        ' searchinprogress is raised before the open list is refreshed, and the abort paths and
        ' the end of the handler lower it again.
        searchinprogress = True
        UpdateOpenECOList()

        initializeform(Me)
        firsttimeeco = False

        ECOApproved = False
        mnuUndo.Enabled = False
        mnuUnimpl.Enabled = False
        cmdTransferDocs.Visible = False
        cmdSaveECO.Visible = False
        cmdDocDone.Visible = False

        lblOldPart.Top = lblPN1.Top
        lblNewPart.Top = lblPN2.Top
        chkDone.Checked = False

        lblOldStatus.Text = ""
        lblOldStatBy.Text = ""

        cmdSaveECO.Left = cmdTransferDocs.Left
        cmdDocDone.Left = cmdTransferDocs.Left

        cmbStat.Items.Clear()
        ' At most 20 status names are added, and the loop stops at the first empty entry in
        ' statlist. For example, if statlist(3) is empty, only entries 0 to 2 appear in the
        ' combos.
        For i = 0 To 19
            If statlist(i) = "" Then Exit For
            cmbStat.Items.Add(statlist(i))
            cmbDispStat.Items.Add(statlist(i))
        Next i

        ' With IncludeRev set, part numbers carry their revision, so full old and new P/Ns are
        ' shown in lblOldPart and lblNewPart. Otherwise the root P/N and revision get separate
        ' labels and the alternate change list lstChgAfctsB takes the place of lstChgAfcts.
        If IncludeRev = True Then
            lstChgAfctsB.Visible = False
            lstChgAfcts.Visible = True

            lblOldPart.Visible = True
            lblNewPart.Visible = True
            lblOldRev.Visible = False
            lblNewRev.Visible = False
            lblPN1.Visible = False
            lblPN2.Visible = False
            lblOldPart.Visible = True
            lblNewPart.Visible = True
            Label4.Visible = False
            Label6.Visible = False

            Label1.Text = "Old Revision P/N"
            Label10.Text = "New Revision P/N"
        Else
            lblOldPart.Visible = False
            lblNewPart.Visible = False
            lstChgAfctsB.Top = lstChgAfcts.Top
            lstChgAfctsB.Visible = True

            lstChgAfcts.Visible = False
            lblOldRev.Visible = True
            lblNewRev.Visible = True
            lblPN1.Visible = True
            lblPN2.Visible = True
            lblOldPart.Visible = False
            lblNewPart.Visible = False
            Label4.Text = "Old Rev"
            Label6.Text = "New Rev"

            Label4.Visible = True
            Label6.Visible = True

            Label1.Text = "P/N"
            Label10.Text = "P/N"
        End If
        lblOrigin.Text = ""
        Check3D5.Visible = False
        Check3D3.Visible = False
        Check3D1.Visible = False
        Check3D2.Visible = False
        Check3D4.Visible = False
        ' Each approver name goes both to an option button and to a check box, with a crossed
        ' mapping: aprv1 to Check3D5, aprv2 to Check3D3, aprv3 to Check3D1, aprv4 to Check3D2,
        ' aprv5 to Check3D4.
        optAprvl1.Text = ECOaprv1
        optAprvl2.Text = ECOaprv2
        optAprvl3.Text = ECOaprv3
        optAprvl4.Text = ECOaprv4
        optAprvl5.Text = ECOaprv5
        Check3D5.Text = ECOaprv1
        Check3D3.Text = ECOaprv2
        Check3D1.Text = ECOaprv3
        Check3D2.Text = ECOaprv4
        Check3D4.Text = ECOaprv5
        txtImpDate.Visible = False
        txtImpRef.Visible = False
        txtImpDate.Left = lblImpDate.Left
        txtImpRef.Left = lblImpRef.Left
        txtNewDesc.ReadOnly = False

        ' A check box becomes visible only when its approver name is not empty, so unconfigured
        ' approver slots stay hidden.
        If ECOaprv1 <> "" Then Check3D5.Visible = True
        If ECOaprv2 <> "" Then Check3D3.Visible = True
        If ECOaprv3 <> "" Then Check3D1.Visible = True
        If ECOaprv4 <> "" Then Check3D2.Visible = True
        If ECOaprv5 <> "" Then Check3D4.Visible = True

        Label22.Text = CmpnyECOrefname & " #:"
        SetupECOframes()

        ' GetDescription leaves its result in the global CurrentDescription. It is copied to
        ' RootDescription at once because later GetDescription calls in the tree search overwrite
        ' it.
        RootECO = (Trim(CurrentKey))
        GetDescription(RootECO)
        RootDescription = CurrentDescription


        loadecofile(RootECO)

        NewECOinProgress = False
        ' A record is treated as already on file when lstOpenECO holds more than three items after
        ' UpdateOpenECOList and loadecofile. Otherwise a new record is started for CurrentKey.
        If lstOpenECO.Items.Count > 3 Then

            ' testforeco is called for its side effects on shared state before the latest record,
            ' number ECOCount, is loaded into the form.
            testforeco((RootECO))
            mnuExit.Enabled = False
            mnuCommit.Enabled = False
            cmdSaveECO.Visible = False

            LoadECOForm((ECOCount))

            lstChgAfcts.Refresh()

            ' From here on RootECO is the old part shown by the loaded record, not the key the
            ' user selected.
            RootECO = (lblOldPart.Text)

            ECOOpen = True

            ' lblOpenBy holds either "user" or "user/approver". For "AB/CD", tmpstr becomes "AB"
            ' and tmpstr2 becomes "CD", so either person may match UserName. Without a slash,
            ' tmpstr2 stays empty.
            tmpstr = lblOpenBy.Text
            tmpstr2 = ""
            If InStr(tmpstr, "/") <> 0 Then
                tmpstr2 = Microsoft.VisualBasic.Right(tmpstr, Len(tmpstr) - InStr(tmpstr, "/"))
                tmpstr = Microsoft.VisualBasic.Left(tmpstr, InStr(tmpstr, "/") - 1)
            End If
            ' Editing is possible only for the opener, the second approver, an engineering
            ' manager, an administrator or an assignee. Everyone else goes to the view-only branch
            ' below.
            If (tmpstr = (UserName)) Or (tmpstr2 = (UserName)) Or (IsUserAllowed(ENG_MGR)) Or (IsUserAllowed(ADMINISTER)) Or (IsAssignee()) Then
                ' A permitted user who did not ask for edit mode still gets a locked, view-only
                ' form. The Previous button is offered only when there is more than one record to
                ' step back to.
                If Not ECOeditMode Then
                    'read only ECO

                    'hide unnecessary buttons
                    AlertMode("VIEW ONLY", &HC000&)

                    ECOeditMode = False
                    LoadApprovalFile(lblNewPart.Text)

                    If ECOCount > 1 Then
                        cmdPrevECO.Visible = True
                    End If

                    mnuSave.Enabled = False
                    If chkDone.Checked = True Then
                        chkDone.Enabled = True
                    Else
                        chkDone.Enabled = False
                    End If

                    cmdTransferDocs.Visible = False
                    cmdTransferDocs.Enabled = False
                    cmdDocDone.Visible = False

                    ' DisableAllControls locks the form, and chkDone is then forced off, so in
                    ' this view-only branch chkDone always ends disabled.
                    DisableAllControls()

                    chkDone.Enabled = False

                Else

                    ' A NOLEVEL record whose origin line starts with PNSUB came from a P/N
                    ' substitution, so it is not editable here and the user is asked whether to
                    ' view it instead.
                    If ECOType = 4 And GetLineArg(lblOrigin.Text, 1) = "PNSUB" Then

                        ' Yes is the only answer that keeps the form open. No and Cancel both
                        ' close it.
                        response = MsgBox("No editing of this NOLEVEL " & CmpnyECOname & ", as it is a result of a P/N SUBSTITUTION " & CmpnyECOname _
                                & ".  Open in VIEW ONLY mode?", (vbYesNoCancel))
                        If response = MsgBoxResult.Yes Then

                            AlertMode("VIEW ONLY", &HC000&)
                            ECOeditMode = False

                            LoadApprovalFile(lblNewPart.Text)

                            If ECOCount > 1 Then
                                cmdPrevECO.Visible = True
                            End If

                            mnuSave.Enabled = False
                            If chkDone.Checked = True Then
                                chkDone.Enabled = True
                            Else
                                chkDone.Enabled = False
                            End If

                            cmdTransferDocs.Visible = False
                            cmdTransferDocs.Enabled = False
                            cmdDocDone.Visible = False

                            DisableAllControls()

                            chkDone.Enabled = False
                        Else
                            ' searchinprogress is cleared after Close so that no caller sees a
                            ' search still running once the form is gone.
                            Me.Close()
                            searchinprogress = False
                            Return
                        End If
                    Else
                        ' Entering edit mode is logged with the new part as the key, before the
                        ' approval file for that part is loaded.
                        Logevent("EDIT", CmpnyECOname, (lblNewPart.Text))

                        AlertMode("EDIT MODE", &H80FF&)

                        ECOeditMode = True

                        LoadApprovalFile(lblNewPart.Text)

                        mnuSave.Enabled = True
                        ' In edit mode the user stays on the latest record, so the Previous and
                        ' Next navigation buttons are hidden.
                        cmdPrevECO.Visible = False
                        cmdNextECO.Visible = False
                        SetUndoMenu()

                        ' The Window system colour by name: Mono's FromOle turns &H80000005 near-black.
                        txtNewDesc.BackColor = System.Drawing.SystemColors.Window
                        Text1.BackColor = System.Drawing.SystemColors.Window
                        Label2.ForeColor = System.Drawing.Color.Navy
                        cmdSaveECO.Visible = False

                        ' The transfer-docs button is shown unless the record is a P/N
                        ' substitution (type 7) or a one-level record whose origin line starts
                        ' with 2LEVEL. For example, type 2 with origin "2LEVEL ..." hides it,
                        ' while type 2 with any other origin shows it and starts SearchDocuments.
                        If ECOType <> 7 Then  'If P/N SUbstitution ECO, then do not show "XFER DOCs"
                            If ECOType <> 2 Or GetLineArg(lblOrigin.Text, 1) <> "2LEVEL" Then
                                cmdTransferDocs.Visible = True

                                SearchDocuments()

                            End If
                        End If
                    End If
                End If

            Else
                ' A user without rights who asked for edit mode must confirm view-only mode or the
                ' form closes. A user who did not ask for edit mode goes to view-only mode
                ' silently.
                If ECOeditMode Then
                    response = MsgBox(CmpnyECOname & " originally opened by another user and you are currently not assigned to this part number.  Continue in 'View Only' mode?", (vbYesNo))

                    If response = MsgBoxResult.No Then
                        Me.Close()
                        searchinprogress = False
                        Return
                    End If

                End If

                AlertMode("VIEW ONLY", &HC000&)
                ECOeditMode = False

                LoadApprovalFile(lblNewPart.Text)

                If ECOCount > 1 Then
                    cmdPrevECO.Visible = True
                End If

                chkDone.Enabled = False
                cmdTransferDocs.Visible = False
                cmdTransferDocs.Enabled = False
                cmdDocDone.Visible = False

                DisableAllControls()

            End If

            ' The description and new-P/N captions depend on the record type, and only edit mode
            ' advertises that ENTER copies the old description.
            If Not ECOeditMode Then
                If ECOType = 7 Then
                    Label18.Text = "Substitute P/N Description"
                    Label10.Text = "Substitute P/N"
                Else
                    Label18.Text = "New Description"
                    Label10.Text = "New Revision P/N"
                End If
            Else
                If ECOType = 7 Then
                    Label18.Text = "Substitute P/N Description"
                    Label10.Text = "Substitute P/N"
                Else
                    Label18.Text = "New Desc (ENTER to copy Old Desc)"
                    Label10.Text = "New Revision P/N"
                End If
            End If

            ' In both edit and view mode the loaded record is compared against BOM differences
            ' once the labels are set.
            CheckBOMDifferences()

        Else
            cmdPrevECO.Visible = False
            cmdNextECO.Visible = False
            ' A new record starts here. NewECOinProgress and ECOOpen mark it as unsaved work for
            ' the rest of the form.
            NewECOinProgress = True

            ECOOpen = True

            lstChgAfcts.Items.Clear()

            ' multiplepossrev starts as the flag for a where-used path that runs through a
            ' down-rev part. The type 8, 2, 7 and 4 branches reuse it later as a scratch flag for
            ' the approval rules.
            Dim multiplepossrev As Boolean
            multiplepossrev = False

            ' The Window system colour by name: Mono's FromOle turns &H80000005 near-black.
            txtNewDesc.BackColor = System.Drawing.SystemColors.Window
            Text1.BackColor = System.Drawing.SystemColors.Window

            ' FromOle &HFF& is red, so all four frames start red. Frames 1 and 3 turn green
            ' (&H8000&) when hidden.
            Frame1.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
            Frame2.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
            Frame3.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
            Frame4.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)

            ' Nothing else sets the old part's status: it is read from the part master.
            CurPart = GetPartAttribs(IIf(IncludeRev, CurrentKey, GetLatestRevPN(GetPNRoot(CurrentKey))))
            currentstatus = CurPart.status
            currentstatby = CurPart.statby
            lblOldStatus.Text = currentstatus
            lblOldStatus.BackColor = GetStatColor(currentstatus)
            lblOldStatBy.Text = currentstatby
            cmbDispStat.Text = currentstatus
            cmbStat.Text = currentstatus


            If Frame1.Visible = False Then Frame1.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000&)
            If Frame3.Visible = False Then Frame3.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000&)

            ' Type 1 is the all-level record: the affected list is found by walking every BOM tree
            ' selected on frmECOChoice.
            If ECOType = 1 Then
                ' The ECR approval is demanded only when ECOReqECR is 1 ("Require ECR" ticked).
                If ECOReqECR = 1 Then
                    If (ECRapprovalForECO(CurrentKey) = False) Then
                        response = MsgBox(CmpnyECOname & " requires an ECR with 'approved for " & CmpnyECOname & "' status before starting.", (vbOKOnly))
                        Me.Close()
                        previouscurrentkey = ""

                        frmDocs.clearbuttons()
                        frmDocs.Activate()
                        searchinprogress = False

                        Exit Sub
                    End If


                End If

                ' With IncludeRev the exact key must already be the latest revision, or the record
                ' cannot start. Without it, the latest revision is proposed, and No aborts.
                If IncludeRev = True Then
                    lblOldPart.Text = CurrentKey
                    If (GetLatestRevPN(GetPNRoot(CurrentKey)) <> (CurrentKey)) Then
                        response = MsgBox("A higher revision than '" & RootECO & "' already exists.  Use higher revision or make new part number.", MsgBoxStyle.OkOnly)
                        Me.Close()

                        previouscurrentkey = ""

                        frmDocs.clearbuttons()
                        frmDocs.Activate()

                        searchinprogress = False
                        Exit Sub
                    End If
                Else 'assign most recent rev to lblOldPart control

                    lblOldPart.Text = GetLatestRevPN(GetPNRoot(CurrentKey))
                    If lblOldPart.Text <> CurrentKey Then
                        response = MsgBox("A higher revision than '" & DisplayPN2(CurrentKey) & "' already exists.  Use latest revision '" & DisplayPN2(lblOldPart.Text) & "' to write " & CmpnyECOname & " against?", MsgBoxStyle.YesNo)
                        If response = MsgBoxResult.No Then
                            Me.Close()

                            previouscurrentkey = ""

                            frmDocs.clearbuttons()
                            frmDocs.Activate()

                            searchinprogress = False
                            Exit Sub
                        End If

                    End If

                End If

                ' The applied-to list on frmApldTo is cleared here because the tree search below
                ' refills it and shows it as a dialog.
                frmApldTo.lstApTo.Items.Clear()

                Label18.Text = "New Desc (ENTER to copy Old Desc)"
                Label10.Text = "New Revision P/N"
                System.Windows.Forms.Application.DoEvents()

                Me.Text = "ALL LEVEL " & CmpnyECOname
                mnuSave.Enabled = True
                mnuCommit.Enabled = True
                cmdSaveECO.Visible = True
                If ECOReqImpDate = 1 Then Label2.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
                chkDone.Enabled = False
                firsttimeeco = True

                lblPN1.Text = GetPNRoot(lblOldPart.Text)

                lblOldRev.Text = GetPNRev(lblOldPart.Text)

                SetDispositionLabel()

                lblOldDesc.Text = RootDescription
                ' AssignNewRev proposes the next revision of the old part. The revision label and
                ' P/N root label are both derived from that one result.
                LatestRev = AssignNewRev(lblOldPart.Text, False)
                lblNewPart.Text = LatestRev

                lblPN2.Text = GetPNRoot(lblOldPart.Text)
                lblNewRev.Text = GetPNRev((lblNewPart.Text))
                lblDate.Text = CStr(Today) & " " & TimeOfDay
                ' When ECOSecAuthReq is 1 the opener is stored as "user/approver", which is the
                ' format the existing-record branch splits on the slash.
                If ECOSecAuthReq = 1 Then
                    lblOpenBy.Text = UserName & "/" & ECOApprover
                Else
                    lblOpenBy.Text = UserName
                End If

                i = 0


                ' CurrentDocTree, trimmed, seeds the single-tree choice. A missing ">" means the
                ' whole string is used as the top P/N.
                tempstr = Trim(CurrentDocTree)

                frmNull.lstTemp.Items.Clear()


                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                frmNull.lstFileSorted.Items.Clear()

                Dim X4 As String
                ' The check boxes on frmECOChoice choose which top-level P/Ns go into
                ' frmNull.lstFileSorted, and only the first ticked one counts: one tree, the
                ' current category, all categories, or every tree found by where-used.
                If frmECOChoice.Check1.CheckState = 1 Then
                    If InStr(tempstr, ">") > 0 Then
                        ' The text is cut two characters before ">". For "ABC >x", InStr returns
                        ' 5, so Left keeps 4 - 1 = 3 characters, "ABC".
                        X4 = Microsoft.VisualBasic.Left(tempstr, InStr(tempstr, ">") - 2)
                    Else
                        X4 = tempstr
                    End If

                    testforeco(X4)
                    ' If testforeco reports an open record for this P/N, the tree is started from
                    ' oldkey instead.
                    If opeco Then X4 = oldkey
                    frmNull.lstFileSorted.Items.Add(X4)
                ElseIf frmECOChoice.Check2.CheckState = 1 Then

                    LoadfiletoList(DBPath & "CONFIG\Categories\" & CurrentCategory & ".TXT", frmNull.lstFileSorted)

                    If frmNull.lstFileSorted.Items.Count > 0 Then
                        ' A category file whose first line starts with "PREFIX:" names a prefix.
                        ' Its second field is passed to LoadPartfileAppendAllRevs, which fills the
                        ' sorted list.
                        If GetLineArg((frmNull.lstFileSorted.Items.Item(0).ToString), 1) = "PREFIX:" Then
                            docPNs = GetLineArg((frmNull.lstFileSorted.Items.Item(0).ToString), 2)
                            LoadPartfileAppendAllRevs(docPNs, frmNull.lstFileSorted, False)
                        End If
                    End If

                ElseIf frmECOChoice.Check3.CheckState = 1 Then
                    ' Every .TXT file in the Categories folder is read into lstTemp in turn. A
                    ' file headed by PREFIX: is replaced by the part list for that prefix before
                    ' its entries are merged.
                    For Each foundFile As String In My.Computer.FileSystem.GetFiles(DBPath & "CONFIG\Categories\", FileIO.SearchOption.SearchTopLevelOnly, "*.TXT")
                        tmpstr = UCase(getfilefrompath(foundFile))
                        LoadfiletoList(DBPath & "CONFIG\Categories\" + tmpstr, frmNull.lstTemp)


                        If frmNull.lstTemp.Items.Count > 0 Then
                            If GetLineArg((frmNull.lstTemp.Items.Item(0).ToString), 1) = "PREFIX:" Then
                                docPNs = GetLineArg((frmNull.lstTemp.Items.Item(0).ToString), 2)
                                frmNull.lstTemp.Items.Clear()
                                LoadPartfileAppendAllRevs(docPNs, (frmNull.lstTemp), False)
                            End If

                            frmNull.lstTemp.Refresh()


                            ' Each entry's first field is compared with the items already in
                            ' lstFileSorted. The inner For leaves tmpint equal to Count only when
                            ' no item matched, and only then is the converted P/N added.
                            For i = 0 To frmNull.lstTemp.Items.Count - 1

                                docPNs = GetLineArg((frmNull.lstTemp.Items.Item(i).ToString), 1)
                                For tmpint = 0 To frmNull.lstFileSorted.Items.Count - 1

                                    If docPNs = frmNull.lstFileSorted.Items.Item(tmpint).ToString Then Exit For
                                Next
                                If tmpint = frmNull.lstFileSorted.Items.Count Then
                                    frmNull.lstFileSorted.Items.Add(ConverDocToPN(GetLineArg(frmNull.lstTemp.Items.Item(i).ToString, 1)))
                                End If

                            Next
                            frmNull.lstFileSorted.Refresh()

                            System.Windows.Forms.Application.DoEvents()
                        End If
                    Next
                ElseIf frmECOChoice.Check4.CheckState = 1 Then


                    ' WhereUsedAllBOMtrees returning False cancels the record. Otherwise its
                    ' result list supplies the top-level P/Ns.
                    If (WhereUsedAllBOMtrees(RootECO, frmNull.lstTemp4, False)) = False Then
                        response = MsgBox(CmpnyECOname & " cancelled.", (vbOKOnly))
                        Me.Close()

                        searchinprogress = False
                        Exit Sub
                    End If

                    For i = 0 To frmNull.lstTemp4.Items.Count - 1


                        X4 = frmNull.lstTemp4.Items.Item(i).ToString
                        ' Lines that begin with a space are skipped, so only unindented lines
                        ' become tops. The j loop ends at Count only when X4 is not yet in the
                        ' list, which keeps duplicates out.
                        If Microsoft.VisualBasic.Left(X4, 1) = " " Then GoTo skip1

                        For j = 0 To frmNull.lstFileSorted.Items.Count - 1

                            If X4 = frmNull.lstFileSorted.Items.Item(j).ToString Then Exit For
                        Next


                        If j < frmNull.lstFileSorted.Items.Count Then GoTo skip1
                        frmNull.lstFileSorted.Items.Add(X4)
skip1:
                    Next i


                End If
                Cursor.Current = System.Windows.Forms.Cursors.Default

                searchinprogress = True


                ' frmNull works as a progress window and scratch area. The progress bar gets one
                ' step per top-level P/N processed in the loop below.
                frmNull.Show()


                frmNull.lblPN.Text = RootECO

                frmNull.ProgBar.Maximum = frmNull.lstFileSorted.Items.Count


                frmNull.ProgBar.Value = 0
                frmNull.lstFile.Items.Clear()

                Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                ugh = ""

                ' For each top-level P/N, the loop builds an indented tree of its sub-assemblies
                ' in lstSearch, then scans that tree for BOMs that contain RootECO.
                For lcvi = 0 To frmNull.lstFileSorted.Items.Count - 1
                    ' DoEvents lets pending UI events run, so searchinprogress can be cleared
                    ' while the search runs. The check below then abandons the whole record.
                    System.Windows.Forms.Application.DoEvents()

                    If searchinprogress = False Then
                        ECOType = 0 'force ECO to be rereviewed when saving since search aborted
                        Me.Close()
                        If frmECOChoice.Visible Then frmECOChoice.Close()
                        frmNull.Visible = False
                        searchinprogress = False
                        Cursor.Current = System.Windows.Forms.Cursors.Default
                        Exit Sub
                    End If

                    frmNull.lstSearch.Items.Clear()
                    frmNull.lstFile.Items.Clear()

                    CurrentIndent = 0

                    PN2 = ConverDocToPN(frmNull.lstFileSorted.Items.Item(lcvi).ToString)

                    temp3 = "~"

                    ' Anything from "~" onward is dropped, so "P1~x" is searched as "P1".
                    If InStr(PN2, temp3) > 0 Then
                        PN2 = GetLeftOf(PN2, temp3)
                    End If

                    ' Only P/Ns that have their own BOM are expanded. A top without a BOM leaves
                    ' lstSearch empty, so the scan below finds nothing for it.
                    test = BOMexists(PN2)
                    If test = True Then
                        ' lstFile is the work queue for one tree level. Each entry is "indented
                        ' P/N*position", where position is that P/N's index in lstSearch, so the
                        ' root is seeded as "P/N*0".
                        frmNull.lstFile.Items.Add(PN2 & "*" & Trim(Str(0)))
                        CurrentIndent = 2

                        frmNull.lstSearch.Items.Add(PN2)
                        frmNull.lblBOM.Text = PN2
                        frmNull.lblBOM.Refresh()
                        subindent = 0
                        LinePtr = 0
' Each pass takes the ij entries queued for the current level, inserts their sub-assemblies under
' them in lstSearch, and queues those children for the next pass.
Again1:
                        ij = frmNull.lstFile.Items.Count
                        If ij > 0 Then


                            For lcv = 0 To ij - 1

                                ' itemscounter is the parent's stored position plus LinePtr, the
                                ' number of rows inserted earlier in this pass, which shifts later
                                ' parents down.
                                itemscounter = LinePtr + Val(Microsoft.VisualBasic.Right(frmNull.lstFile.Items.Item(lcv).ToString, Len(frmNull.lstFile.Items.Item(lcv)) - InStr(frmNull.lstFile.Items.Item(lcv).ToString, "*")))

                                PN2 = Microsoft.VisualBasic.Left(frmNull.lstFile.Items.Item(lcv).ToString, InStr(frmNull.lstFile.Items.Item(lcv).ToString, "*") - 1)

                                ' Children are indented two spaces deeper than their parent, so
                                ' indentation in lstSearch records depth.
                                CurrentIndent = GetIndents(PN2) + 2

                                PN2 = Trim((PN2))
                                LoadBOMfile(PN2, ListBOM)

                                subindent = 0
                                For i = 0 To ListBOM.Items.Count - 1 ' Load successors to top PN.

                                    tempstr2 = ListBOM.Items.Item(i).ToString

                                    tempstr3 = GetBOMLinePN(tempstr2)

                                    If BOMexists(tempstr3) Then


                                        ' A child goes right after its parent and any siblings
                                        ' already placed (position itemscounter + 1 + subindent),
                                        ' or is appended when that lands past the end. Example:
                                        ' root A at 0 with sub-assemblies B and C gives A, "  B",
                                        ' "  C", queued as "  B*1" and "  C*2".
                                        If (itemscounter + subindent) >= frmNull.lstSearch.Items.Count Then

                                            frmNull.lstSearch.Items.Add(Space(CurrentIndent) & tempstr3)

                                        Else

                                            frmNull.lstSearch.Items.Insert(itemscounter + 1 + subindent, Space(CurrentIndent) & tempstr3)
                                        End If

                                        frmNull.lstFile.Items.Add(Space(CurrentIndent) & tempstr3 & "*" & Trim(Str(itemscounter + 1 + subindent)))
                                        ' Both counters grow per inserted child. subindent orders
                                        ' siblings under one parent and is reset for each parent,
                                        ' while LinePtr carries the shift across the whole pass.
                                        LinePtr = LinePtr + 1
                                        subindent = subindent + 1

                                    End If
                                Next
                            Next

                            ' The first ij entries are the level just expanded, so removing them
                            ' leaves only the new children. Looping stops once a level adds none.
                            For LinePtr = 0 To ij - 1
                                frmNull.lstFile.Items.RemoveAt(0)
                            Next

                            frmNull.lstSearch.Refresh()
                            LinePtr = 0
                            If frmNull.lstFile.Items.Count > 0 Then GoTo Again1


                        End If


                    End If

                    ' The tree is scanned bottom-up. For each entry whose BOM lists RootECO, the
                    ' chain of ancestors from that entry up to the top is collected in lstUndo.
                    For tt = frmNull.lstSearch.Items.Count - 1 To 0 Step -1 ' Changes affecting the root part of the ECO

                        ' The While below moves tt upward to find ancestors, so the position is
                        ' saved here and restored at the end of the iteration. Without that, the
                        ' outer For would skip entries.
                        itemscounter = tt
                        PN2 = Trim(frmNull.lstSearch.Items.Item(tt).ToString)


                        LoadBOMfile(PN2, ListBOM)

                        lstUndo.Items.Clear()

                        For which = 0 To ListBOM.Items.Count - 1


                            tempstr2 = ListBOM.Items.Item(which).ToString

                            tempstr3 = GetBOMLinePN(tempstr2)

                            If RootECO = tempstr3 Then

                                tempstr3 = frmNull.lstSearch.Items.Item(tt).ToString
                                num1 = GetIndents(tempstr3)
                                num = num1

                                GetDescription(RootECO)

                                ' Inserting at 0 each time builds lstUndo top-down: RootECO first
                                ' goes in two spaces deeper than its parent, then the parent goes
                                ' above it.
                                lstUndo.Items.Insert(0, Space(num + 2) & RootECO & TB & CurrentDescription)

                                tempstr3 = Trim((tempstr3))

                                GetDescription(tempstr3)

                                lstUndo.Items.Insert(0, Space(num1) & tempstr3 & TB & CurrentDescription)

                                ' Walking upward, each row with a smaller indent than the last one
                                ' kept is the next ancestor. The walk ends at indent 0 or at the
                                ' top of the list.
                                While num > 0
                                    tt = tt - 1
                                    If tt < 0 Then Exit While
                                    System.Windows.Forms.Application.DoEvents()

                                    tempstr3 = frmNull.lstSearch.Items.Item(tt).ToString
                                    num2 = GetIndents(tempstr3)
                                    tempstr3 = Trim(tempstr3)
                                    If num2 < num Then
                                        GetDescription(tempstr3)

                                        lstUndo.Items.Insert(0, Space(num2) & tempstr3 & TB & CurrentDescription)

                                        num = num2
                                    End If
                                End While

                                Exit For
                            End If
                        Next


                        ' Every chain row except the last, which is RootECO itself, is checked. A
                        ' row not at the latest revision is remembered in ugh and ends the check
                        ' early.
                        For indx = 0 To lstUndo.Items.Count - 2

                            tempstr3 = lstUndo.Items.Item(indx).ToString
                            PN2 = Trim(GetLineArg(tempstr3, 1))
                            tempstr3 = lstUndo.Items.Item(indx).ToString
                            tempstr = GetLineArg(tempstr3, 2)


                            If PN2 <> GetLatestRevPN(GetPNRoot(PN2)) Then


                                ugh = PN2
                                Exit For


                            Else

                                testforeco(PN2)
                            End If


                            ' When testforeco reports an open record for a parent, its row is
                            ' rewritten as "P/N~" followed by revsepform and the revision of
                            ' newkey, keeping the row's indentation and second field.
                            If opeco Then
                                Microsoft.VisualBasic.Compatibility.VB6.Support.SetItemString(lstUndo, indx, Space(GetIndents(lstUndo.Items.Item(indx).ToString)) & PN2 & "~" & revsepform & GetPNRev(newkey) & TB & tempstr)
                            End If
                        Next indx

                        If lstUndo.Items.Count > 1 Then

                            ' A For that runs to the end leaves indx at Count - 1, while Exit For
                            ' leaves it lower. So the chain is copied to the applied-to list only
                            ' when no down-rev parent was found. Otherwise multiplepossrev is set.
                            If indx >= lstUndo.Items.Count - 1 Then
                                For indx = 0 To lstUndo.Items.Count - 1
                                    frmApldTo.lstApTo.Items.Add(lstUndo.Items.Item(indx).ToString)
                                Next indx

                            Else
                                multiplepossrev = True
                            End If
                        End If
                        tt = itemscounter
                    Next

                    frmNull.ProgBar.Value = frmNull.ProgBar.Value + 1
                    System.Windows.Forms.Application.DoEvents()
                Next

                frmNull.Visible = False

                searchinprogress = False
                Cursor.Current = System.Windows.Forms.Cursors.Default

                ' A down-rev parent anywhere stops the record. The message names the last one
                ' found, held in ugh.
                If multiplepossrev = True Then
                    response = MsgBox(DisplayPN2(lblOldPart.Text) & " is used in BOM attached to '" & DisplayPN2(ugh) & "' which is not at the latest revision level.  No " & CmpnyECOname & "s can be created for these where-used downrev part numbers.", MsgBoxStyle.OkOnly)
                    Me.Close()
                    searchinprogress = False
                    Exit Sub
                End If

                ' If no BOM anywhere contained the part, the change list holds only "old~" plus
                ' revsepform and the new revision. Otherwise frmApldTo is shown modally.
                If frmApldTo.lstApTo.Items.Count = 0 Then
                    lstChgAfcts.Items.Add(lblOldPart.Text & "~" & revsepform & GetPNRev(lblNewPart.Text))
                Else
                    frmApldTo.ShowDialog()
                End If

                UpdatelstChgAfctsB()

                ' IsAssigneeList returns the P/Ns in the change list that the user is not assigned
                ' to. Any non-empty result blocks the record.
                ugh = IsAssigneeList(lstChgAfcts)
                If ugh <> "" Then
                    response = MsgBox(CmpnyECOname & " cannot proceed.  You have no assignment/s to: " & ugh, MsgBoxStyle.OkOnly)


                    Me.Close()
                    searchinprogress = False
                    Exit Sub
                End If



                ECOeditMode = True

                LoadApprovalFile((lblNewPart.Text))


                ' When the uppercased CmpnyNm contains either of two fixed strings, Check5 and
                ' chkNoAction start ticked and Frames 4 and 2 turn green. The same block appears
                ' in each new-record branch.
                If InStr(UCase(CmpnyNm), "EVBEFEN") > 0 Or InStr(UCase(CmpnyNm), "QUAMEBEX") > 0 Then
                    Check5.CheckState = System.Windows.Forms.CheckState.Checked
                    Frame4.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000&)
                    chkNoAction.CheckState = System.Windows.Forms.CheckState.Checked
                    Frame2.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000&)
                End If


                System.Windows.Forms.Application.DoEvents()


            ElseIf ECOType = 8 Then '2-level ECO
                ' Type 8 is the 2-level record. Its ECR and revision checks match the all-level
                ' branch, but its affected list comes from AllWhereUsed instead of the tree walk.
                If ECOReqECR = 1 Then
                    If (ECRapprovalForECO(CurrentKey) = False) Then
                        response = MsgBox(CmpnyECOname & " requires an ECR with 'approved for " & CmpnyECOname & "' status before starting.", MsgBoxStyle.OkOnly)
                        Me.Close()
                        previouscurrentkey = ""

                        frmDocs.clearbuttons()
                        frmDocs.Activate()

                        searchinprogress = False

                        Exit Sub
                    End If

                End If

                If IncludeRev = True Then
                    lblOldPart.Text = CurrentKey
                    If (GetLatestRevPN(GetPNRoot(CurrentKey)) <> (CurrentKey)) Then
                        response = MsgBox("A higher revision than '" & RootECO & "' already exists.  Use higher revision or make new part number.", MsgBoxStyle.OkOnly)
                        Me.Close()

                        previouscurrentkey = ""

                        frmDocs.clearbuttons()
                        frmDocs.Activate()

                        searchinprogress = False
                        Exit Sub
                    End If
                Else 'assign most recent rev to lblOldPart control

                    lblOldPart.Text = GetLatestRevPN(GetPNRoot(CurrentKey))
                    If lblOldPart.Text <> CurrentKey Then
                        response = MsgBox("A higher revision than '" & DisplayPN2(CurrentKey) & "' already exists.  Use latest revision '" & DisplayPN2(lblOldPart.Text) & "' to write " & CmpnyECOname & " against?", MsgBoxStyle.YesNo)
                        If response = MsgBoxResult.No Then
                            Me.Close()

                            previouscurrentkey = ""

                            frmDocs.clearbuttons()
                            frmDocs.Activate()

                            searchinprogress = False
                            Exit Sub
                        End If

                    End If

                End If


                Label18.Text = "New Desc (ENTER to copy Old Desc)"
                Label10.Text = "New Revision P/N"
                System.Windows.Forms.Application.DoEvents()

                Me.Text = "2 LEVEL " & CmpnyECOname
                mnuSave.Enabled = True
                mnuCommit.Enabled = True
                cmdSaveECO.Visible = True
                If ECOReqImpDate = 1 Then Label2.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
                chkDone.Enabled = False

                SetDispositionLabel()


                lblPN1.Text = GetPNRoot((lblOldPart.Text))

                lblOldRev.Text = GetPNRev((lblOldPart.Text))


                lblOldDesc.Text = RootDescription
                ' Here the new revision is derived from RootECO, which at this point is the
                ' trimmed CurrentKey, not from lblOldPart.
                LatestRev = AssignNewRev(RootECO, False)
                lblNewPart.Text = LatestRev

                lblPN2.Text = GetPNRoot(lblOldPart.Text)
                lblNewRev.Text = GetPNRev((lblNewPart.Text))
                lblDate.Text = CStr(Today) & " " & TimeOfDay
                lblOpenBy.Text = UserName


                firsttimeeco = True


                ' multiplepossrev is reused as "all approvals satisfied". If it is still True
                ' after the rules below, ECOApproved is set.
                multiplepossrev = True

                ' For a P/N that IsRelPN accepts, any approver requirement below 3 clears the
                ' flag. Otherwise any requirement whose remainder mod 3 is 2 clears it. Example:
                ' requirements 0,3,4,0,0 clear it in the first case (0 < 3) but not in the second
                ' (remainders 0,0,1,0,0).
                If IsRelPN(LatestRev) Then
                    If ECOaprv1req < 3 Then multiplepossrev = False
                    If ECOaprv2req < 3 Then multiplepossrev = False
                    If ECOaprv3req < 3 Then multiplepossrev = False
                    If ECOaprv4req < 3 Then multiplepossrev = False
                    If ECOaprv5req < 3 Then multiplepossrev = False
                Else
                    If ECOaprv1req Mod 3 = 2 Then multiplepossrev = False
                    If ECOaprv2req Mod 3 = 2 Then multiplepossrev = False
                    If ECOaprv3req Mod 3 = 2 Then multiplepossrev = False
                    If ECOaprv4req Mod 3 = 2 Then multiplepossrev = False
                    If ECOaprv5req Mod 3 = 2 Then multiplepossrev = False
                End If

                If multiplepossrev = True Then ECOApproved = True

                lstChgAfcts.Items.Clear()
                ' The first row of lstChgAfcts is the kind marker "2LEVEL", and AllWhereUsed
                ' appends the where-used P/Ns after it.
                lstChgAfcts.Items.Add("2LEVEL")
                test = AllWhereUsed(lblOldPart.Text, True, lstChgAfcts, True, True)

                If test = False Then
                    response = MsgBox(CmpnyECOname & " cancelled.", (vbOKOnly))
                    Me.Close()
                    previouscurrentkey = ""

                    frmDocs.clearbuttons()
                    frmDocs.Activate()

                    searchinprogress = False
                    Exit Sub
                Else
                    UpdatelstChgAfctsB()

                    ' Fewer than two rows means nothing was appended after the marker, so the part
                    ' appears in no BOM.
                    If lstChgAfcts.Items.Count < 2 Then


                        response = MsgBox("Part number not used in any BOMs.  2 LEVEL " & CmpnyECOname & " not appropriate for this part number.", (MsgBoxStyle.OkOnly))

                        Me.Close()
                        searchinprogress = False
                        Exit Sub


                    End If

                    ugh = IsAssigneeList(lstChgAfcts)
                    If ugh <> "" Then
                        response = MsgBox(CmpnyECOname & " cannot proceed.  You have no assignment/s to: " & ugh, MsgBoxStyle.OkOnly)


                        Me.Close()
                        searchinprogress = False
                        Exit Sub
                    End If


                    ECOeditMode = True

                    LoadApprovalFile((lblNewPart.Text))


                    If InStr(UCase(CmpnyNm), "EVBEFEN") > 0 Or InStr(UCase(CmpnyNm), "QUAMEBEX") > 0 Then
                        Check5.CheckState = System.Windows.Forms.CheckState.Checked
                        Frame4.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000&)
                        chkNoAction.CheckState = System.Windows.Forms.CheckState.Checked
                        Frame2.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000&)
                    End If

                    System.Windows.Forms.Application.DoEvents()

                End If


            ElseIf ECOType = 2 Then
                If ECOReqECR = 1 Then
                    If (ECRapprovalForECO(CurrentKey) = False) Then
                        response = MsgBox(CmpnyECOname & " requires an ECR with 'Approved for " & CmpnyECOname & "' status before starting.", MsgBoxStyle.OkOnly)
                        Me.Close()

                        previouscurrentkey = ""
                        frmDocs.clearbuttons()
                        frmDocs.Activate()

                        searchinprogress = False

                        Exit Sub
                    End If

                End If

                If IncludeRev = True Then
                    lblOldPart.Text = CurrentKey
                    If (GetLatestRevPN(GetPNRoot(CurrentKey)) <> (CurrentKey)) Then
                        response = MsgBox("A higher revision than '" & RootECO & "' already exists.  Use higher revision or make new part number.", MsgBoxStyle.OkOnly)
                        Me.Close()

                        previouscurrentkey = ""

                        frmDocs.clearbuttons()
                        frmDocs.Activate()
                        searchinprogress = False
                        Exit Sub
                    End If
                Else 'assign most recent rev to lblOldPart control

                    lblOldPart.Text = GetLatestRevPN(GetPNRoot(CurrentKey))
                    If lblOldPart.Text <> CurrentKey Then
                        response = MsgBox("A higher revision than '" & DisplayPN2(CurrentKey) & "' already exists.  Use latest revision '" & DisplayPN2(lblOldPart.Text) & "' to write " & CmpnyECOname & " against?", MsgBoxStyle.YesNo)
                        If response = MsgBoxResult.No Then
                            Me.Close()

                            previouscurrentkey = ""

                            frmDocs.clearbuttons()
                            frmDocs.Activate()

                            searchinprogress = False
                            Exit Sub
                        End If

                    End If

                End If


                Label18.Text = "New Desc (ENTER to copy Old Desc)"
                Label10.Text = "New Revision P/N"
                System.Windows.Forms.Application.DoEvents()

                ' Type 2 is the 1-level record. It follows the 2-level setup, but AllWhereUsed
                ' gets False as its last argument and the list is marked "1LEVEL".
                Me.Text = "1 LEVEL " & CmpnyECOname
                mnuSave.Enabled = True
                mnuCommit.Enabled = True
                cmdSaveECO.Visible = True
                If ECOReqImpDate = 1 Then Label2.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
                chkDone.Enabled = False

                SetDispositionLabel()

                lblPN1.Text = GetPNRoot((lblOldPart.Text))

                lblOldRev.Text = GetPNRev((lblOldPart.Text))


                lblOldDesc.Text = RootDescription

                LatestRev = AssignNewRev(RootECO, False)
                lblNewPart.Text = LatestRev

                lblPN2.Text = GetPNRoot(lblOldPart.Text)

                lblNewRev.Text = GetPNRev((lblNewPart.Text))
                lblDate.Text = CStr(Today) & " " & TimeOfDay
                lblOpenBy.Text = UserName


                firsttimeeco = True

                multiplepossrev = True

                If IsRelPN(LatestRev) Then
                    If ECOaprv1req < 3 Then multiplepossrev = False
                    If ECOaprv2req < 3 Then multiplepossrev = False
                    If ECOaprv3req < 3 Then multiplepossrev = False
                    If ECOaprv4req < 3 Then multiplepossrev = False
                    If ECOaprv5req < 3 Then multiplepossrev = False
                Else
                    If ECOaprv1req Mod 3 = 2 Then multiplepossrev = False
                    If ECOaprv2req Mod 3 = 2 Then multiplepossrev = False
                    If ECOaprv3req Mod 3 = 2 Then multiplepossrev = False
                    If ECOaprv4req Mod 3 = 2 Then multiplepossrev = False
                    If ECOaprv5req Mod 3 = 2 Then multiplepossrev = False
                End If

                If multiplepossrev = True Then ECOApproved = True

                lstChgAfcts.Items.Clear()
                lstChgAfcts.Items.Add("1LEVEL")
                test = AllWhereUsed(lblOldPart.Text, True, lstChgAfcts, True, False)
                If test = False Then
                    response = MsgBox(CmpnyECOname & " cancelled.", (vbOKOnly))
                    Me.Close()
                    previouscurrentkey = ""
                    frmDocs.clearbuttons()
                    frmDocs.Activate()

                    searchinprogress = False
                    Exit Sub
                Else
                    UpdatelstChgAfctsB()
                    ugh = IsAssigneeList(lstChgAfcts)
                    If ugh <> "" Then
                        response = MsgBox(CmpnyECOname & " cannot proceed.  You have no assignment/s to: " & ugh, MsgBoxStyle.OkOnly)


                        Me.Close()
                        searchinprogress = False
                        Exit Sub
                    End If


                    ECOeditMode = True

                    LoadApprovalFile((lblNewPart.Text))


                    If InStr(UCase(CmpnyNm), "EVBEFEN") > 0 Or InStr(UCase(CmpnyNm), "QUAMEBEX") > 0 Then
                        Check5.CheckState = System.Windows.Forms.CheckState.Checked
                        Frame4.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000&)
                        chkNoAction.CheckState = System.Windows.Forms.CheckState.Checked
                        Frame2.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000&)
                    End If

                    System.Windows.Forms.Application.DoEvents()
                End If
            ElseIf ECOType = 7 Then  'PN SUBSTITUTION
                If ECOReqECR = 1 Then
                    If (ECRapprovalForECO(CurrentKey) = False) Then
                        response = MsgBox(CmpnyECOname & " requires an ECR with 'approved for " & CmpnyECOname & "' status before starting.", (vbOKOnly))
                        Me.Close()

                        previouscurrentkey = ""
                        frmDocs.clearbuttons()
                        frmDocs.Activate()

                        searchinprogress = False
                        Exit Sub
                    End If

                End If

                ' A substitution keeps CurrentKey as given, with no latest-revision check. The
                ' new-description box is read-only because it shows the substitute's description.
                lblOldPart.Text = CurrentKey

                Label4.Text = "Revision"
                Label6.Text = "Revision"
                Label10.Text = "Substitute P/N"
                Label18.Text = "Substitute P/N Description"
                txtNewDesc.ReadOnly = True

                System.Windows.Forms.Application.DoEvents()
                Me.Text = "P/N Substitution " & CmpnyECOname
                mnuSave.Enabled = True
                mnuCommit.Enabled = True
                cmdSaveECO.Visible = True
                If ECOReqImpDate = 1 Then Label2.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
                chkDone.Enabled = False
                SetDispositionLabel()

                lblPN1.Text = GetPNRoot((lblOldPart.Text))

                lblOldRev.Text = GetPNRev((lblOldPart.Text))


                lblOldDesc.Text = RootDescription

' The prompt repeats until the substitute differs from the original and is in the master parts
' list, or until the user answers No.
Again2:
                LatestRev = Trim(UCase(InputBox("Enter substitution part number:", "P/N to Substitute", "")))

                ' Without IncludeRev, whatever is typed is replaced by the latest revision of its
                ' root.
                If IncludeRev = False Then LatestRev = GetLatestRevPN(GetPNRoot(LatestRev))

                If LatestRev = CurrentKey Then
                    response = MsgBox("Substitute Part Number is the same as the original Part Number.  Try again?", MsgBoxStyle.YesNo)

                    If response = MsgBoxResult.No Then
                        Me.Close()

                        previouscurrentkey = ""
                        frmDocs.clearbuttons()
                        frmDocs.Activate()

                        searchinprogress = False
                        Exit Sub
                    Else
                        GoTo Again2
                    End If
                End If

                If Not IsListedPN(LatestRev) Then
                    response = MsgBox("Substitute Part Number not listed in Master Parts List.  Try again?", MsgBoxStyle.YesNo)

                    If response = MsgBoxResult.No Then
                        Me.Close()

                        previouscurrentkey = ""


                        frmDocs.clearbuttons()
                        frmDocs.Activate()

                        searchinprogress = False
                        Exit Sub
                    Else
                        GoTo Again2
                    End If

                End If

                txtNewDesc.Text = ReturnDescription(LatestRev)

                ' The new part is stored as "old+>substitute", for example "P1-A+>P2-B", and
                ' lblPN2 pairs the two roots in the same way.
                lblNewPart.Text = lblOldPart.Text & "+>" & LatestRev

                lblPN2.Text = GetPNRoot(lblOldPart.Text) & "+>" & GetPNRoot(LatestRev)
                lblNewRev.Text = GetPNRev((lblNewPart.Text))
                lblDate.Text = CStr(Today) & " " & TimeOfDay
                lblOpenBy.Text = UserName

                firsttimeeco = True


                lstChgAfcts.Items.Clear()
                lstChgAfcts.Items.Add("PNSUBSTITUTION")
                test = AllWhereUsed(lblOldPart.Text, True, lstChgAfcts, True, True)
                If test = False Then
                    response = MsgBox(CmpnyECOname & " cancelled.", (vbOKOnly))
                    Me.Close()
                    previouscurrentkey = ""
                    frmDocs.clearbuttons()
                    frmDocs.Activate()

                    searchinprogress = False
                    Exit Sub
                End If
                ' frmNull may have been shown by the where-used search, so it is hidden before the
                ' count check.
                If frmNull.Visible Then frmNull.Visible = False
                UpdatelstChgAfctsB()
                If lstChgAfcts.Items.Count < 2 Then


                    response = MsgBox("Part number '" & DisplayPN2(lblOldPart.Text) & "' not used in any BOMs.  Closing P/N Subtitution " & CmpnyECOname & ".", (MsgBoxStyle.OkOnly))

                    Me.Close()

                    previouscurrentkey = ""
                    frmDocs.clearbuttons()
                    frmDocs.Activate()

                    searchinprogress = False
                    Exit Sub


                End If

                ugh = IsAssigneeList(lstChgAfcts)
                If ugh <> "" Then
                    response = MsgBox("P/N Subtitution " & CmpnyECOname & " cannot proceed.  You have no assignment/s to: " & ugh, MsgBoxStyle.OkOnly)


                    Me.Close()

                    previouscurrentkey = ""
                    frmDocs.clearbuttons()
                    frmDocs.Activate()

                    searchinprogress = False
                    Exit Sub
                End If

                ' Every where-used P/N after the marker row is checked for an open record, and the
                ' hits are joined into ugh, each followed by a space.
                ugh = ""
                For i = 1 To lstChgAfcts.Items.Count - 1


                    testforeco(lstChgAfcts.Items.Item(i).ToString)
                    If opeco = True Then
                        ugh = ugh & lstChgAfcts.Items.Item(i).ToString & " "

                    End If

                Next
                If ugh <> "" Then
                    temp3 = " "
                    ' Text right of the first space exists only when there are two or more hits.
                    ' "A " gives "" (singular message), while "A B " gives "B " (plural message).
                    If GetRightOf(ugh, temp3) <> "" Then
                        response = MsgBox("P/N Subtitution " & CmpnyECOname & " cannot proceed.  Where-used P/Ns " _
                            & ugh & "have currently open ECOs.", (MsgBoxStyle.OkOnly))
                    Else
                        response = MsgBox("P/N Subtitution " & CmpnyECOname & " cannot proceed.  Where-used P/N " _
                            & ugh & "has a currently open ECO.", (MsgBoxStyle.OkOnly))
                    End If


                    Me.Close()
                    previouscurrentkey = ""

                    frmDocs.clearbuttons()
                    frmDocs.Activate()

                    searchinprogress = False
                    Exit Sub
                End If
                For i = 1 To lstChgAfcts.Items.Count - 1


                    LoadBOMfile(lstChgAfcts.Items.Item(i).ToString, lstBOM)


                    ' Each where-used BOM is searched for the substitute followed by TB. A hit
                    ' means the substitute is already in that assembly, and the record stops.
                    If StringInList(lstBOM, LatestRev & TB, True, 0) > -1 Then
                        response = MsgBox("P/N Subtitution " & CmpnyECOname & " cannot proceed.  Substitute P/N already contained in BOM of " _
                            & DisplayPN(lstChgAfcts.Items.Item(i).ToString), (MsgBoxStyle.OkOnly))

                        Me.Close()
                        previouscurrentkey = ""

                        frmDocs.clearbuttons()
                        frmDocs.Activate()

                        searchinprogress = False
                        Exit Sub
                    End If
                Next


                'Determine whether any unlocked P/Ns are in BOMS.  If so, then must be at least +2 ECO to 2ECO to occur.

                relpninbom = False

                ' If any where-used P/N passes IsRelPN, the stricter "below 3" approval rule is
                ' used, as the earlier comment says.
                For i = 1 To lstChgAfcts.Items.Count - 1

                    If (IsRelPN(lstChgAfcts.Items.Item(i).ToString)) Then
                        relpninbom = True
                        Exit For
                    End If
                Next i

                multiplepossrev = True

                If relpninbom = True Then
                    If ECOaprv1req < 3 Then multiplepossrev = False
                    If ECOaprv2req < 3 Then multiplepossrev = False
                    If ECOaprv3req < 3 Then multiplepossrev = False
                    If ECOaprv4req < 3 Then multiplepossrev = False
                    If ECOaprv5req < 3 Then multiplepossrev = False
                Else
                    If ECOaprv1req Mod 3 = 2 Then multiplepossrev = False
                    If ECOaprv2req Mod 3 = 2 Then multiplepossrev = False
                    If ECOaprv3req Mod 3 = 2 Then multiplepossrev = False
                    If ECOaprv4req Mod 3 = 2 Then multiplepossrev = False
                    If ECOaprv5req Mod 3 = 2 Then multiplepossrev = False
                End If

                If multiplepossrev = True Then ECOApproved = True

                ECOeditMode = True

                LoadApprovalFile(lblNewPart.Text)

                If InStr(UCase(CmpnyNm), "EVBEFEN") > 0 Or InStr(UCase(CmpnyNm), "QUAMEBEX") > 0 Then
                    Check5.CheckState = System.Windows.Forms.CheckState.Checked
                    Frame4.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000&)
                    chkNoAction.CheckState = System.Windows.Forms.CheckState.Checked
                    Frame2.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000&)
                End If

                ' Label18 turns green and the transfer-docs button stays disabled for
                ' substitutions.
                Label18.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000&)
                cmdTransferDocs.Enabled = False

                System.Windows.Forms.Application.DoEvents()

            ElseIf ECOType = 4 Then

                ' Type 4 is the no-level record. It changes only the part's own data, so no
                ' where-used search runs and the new-part controls are hidden.
                Label4.Text = "Revision"
                Label6.Text = "Revision"

                If IncludeRev = True Then
                    lblOldPart.Text = CurrentKey
                Else
                    lblOldPart.Text = GetLatestRevPN(GetPNRoot(CurrentKey))
                End If


                System.Windows.Forms.Application.DoEvents()

                Me.Text = "NO LEVEL " & CmpnyECOname
                Label1.Text = "P/N"
                Label5.Text = "Description"

                mnuSave.Enabled = True
                mnuCommit.Enabled = True
                cmdSaveECO.Visible = True
                If ECOReqImpDate = 1 Then Label2.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
                chkDone.Enabled = False
                SetDispositionLabel()

                Frame4.Visible = False

                lblPN1.Text = GetPNRoot((lblOldPart.Text))

                lblOldRev.Text = GetPNRev((lblOldPart.Text))


                lblOldDesc.Text = RootDescription
                txtNewDesc.Text = ""
                ' The new part is the old part plus "+update", for example "P1-A+update". The new
                ' revision simply repeats the old one.
                LatestRev = lblOldPart.Text & "+update"
                lblNewPart.Text = LatestRev

                lblPN2.Text = lblOldRev.Text

                lblNewRev.Text = lblOldRev.Text


                Label10.Visible = False
                Label18.Visible = True
                Label18.Text = "New Desc (ENTER to copy Old Desc)"

                Picture2.Visible = False
                lblPN2.Visible = False
                lblNewPart.Visible = False
                Label6.Visible = False
                lblNewRev.Visible = False
                txtNewDesc.Visible = True

                lblDate.Text = CStr(Today) & " " & TimeOfDay
                lblOpenBy.Text = UserName


                firsttimeeco = True

                multiplepossrev = True

                ' Unlike the other branches, the approval rule here is chosen by whether
                ' CurrentKey itself passes IsRelPN.
                If IsRelPN(CurrentKey) Then
                    If ECOaprv1req < 3 Then multiplepossrev = False
                    If ECOaprv2req < 3 Then multiplepossrev = False
                    If ECOaprv3req < 3 Then multiplepossrev = False
                    If ECOaprv4req < 3 Then multiplepossrev = False
                    If ECOaprv5req < 3 Then multiplepossrev = False
                Else
                    If ECOaprv1req Mod 3 = 2 Then multiplepossrev = False
                    If ECOaprv2req Mod 3 = 2 Then multiplepossrev = False
                    If ECOaprv3req Mod 3 = 2 Then multiplepossrev = False
                    If ECOaprv4req Mod 3 = 2 Then multiplepossrev = False
                    If ECOaprv5req Mod 3 = 2 Then multiplepossrev = False
                End If

                If multiplepossrev = True Then ECOApproved = True

                lstChgAfcts.Items.Clear()
                ' The change list holds only the NOLEVEL marker, and the approval file is loaded
                ' for the "+update" key.
                lstChgAfcts.Items.Add("NOLEVEL")
                UpdatelstChgAfctsB()
                ECOeditMode = True
                LoadApprovalFile(LatestRev)


                If InStr(UCase(CmpnyNm), "EVBEFEN") > 0 Or InStr(UCase(CmpnyNm), "QUAMEBEX") > 0 Then
                    Check5.CheckState = System.Windows.Forms.CheckState.Checked
                    Frame4.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000&)
                    chkNoAction.CheckState = System.Windows.Forms.CheckState.Checked
                    Frame2.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000&)
                End If

                System.Windows.Forms.Application.DoEvents()

            Else

                ' Any other ECOType shows records already on file without starting one, and sets
                ' ECOType to 0 so the record is reviewed again when saved.
                NewECOinProgress = False
                ECOOpen = False
                ECOType = 0 'force ECO to be reviewed when saving (if BOM RDs, etc are required, but reqs not yet implemented).
                mnuExit.Enabled = False
                mnuCommit.Enabled = False
                cmdSaveECO.Visible = False
                Label2.ForeColor = System.Drawing.Color.Navy
                chkDone.Enabled = True
                cmdTransferDocs.Visible = False
                cmdTransferDocs.Enabled = False
                cmdDocDone.Visible = False

                LoadECOForm(ECOCount)
                System.Windows.Forms.Application.DoEvents()

                ' When ECOShowLatest is 0, the form steps back one record at a time with
                ' PresentECO until a record's old or new part equals CurrentKey, and each record
                ' is loaded and locked on the way.
                If ECOShowLatest = 0 Then
                    Do Until (lblNewPart.Text = (CurrentKey)) Or (lblOldPart.Text = (CurrentKey))
                        PresentECO = PresentECO - 1
                        ' Reaching record 0 without a match offers a fallback to the latest
                        ' record, number ECOCount. If that record names CurrentKey as its old
                        ' part, it is accepted without asking.
                        If PresentECO = 0 Then
                            If lblOldPart.Text <> CurrentKey Then

                                response = MsgBox("Can't find any ECO record containing revision '" & GetPNRev(CurrentKey) & "' for part number '" & GetPNRoot(CurrentKey) & "'.  Continue to open latest ECO record on file for this part number?  (NO to exit).", MsgBoxStyle.YesNo)
                                If response = MsgBoxResult.No Then
                                    Me.Close()
                                    searchinprogress = False
                                    Exit Sub
                                Else
                                    LoadECOForm(ECOCount)
                                    cmdNextECO.Visible = False
                                End If
                            End If
                            Exit Do
                        End If

                        cmdNextECO.Visible = True
                        mnuUndo.Enabled = False
                        mnuUnimpl.Enabled = False

                        ' The Previous button is hidden once the first record is reached, while
                        ' Next stays available after any backward step.
                        If PresentECO < 2 Then cmdPrevECO.Visible = False

                        LoadECOForm(PresentECO)
                        DisableAllControls()

                        System.Windows.Forms.Application.DoEvents()


                    Loop
                End If


                If ECOType = 7 Then
                    Label18.Text = "Substitute P/N Description"
                    Label10.Text = "Substitute P/N"
                Else
                    Label18.Text = "New Description"
                    Label10.Text = "New Revision P/N"
                End If

                LoadApprovalFile(lblNewPart.Text)

                If PresentECO > 1 Then cmdPrevECO.Visible = True

                System.Windows.Forms.Application.DoEvents()

                DisableAllControls()

                SetUndoMenu()
                ' A no-level record gets the same hidden new-part layout as a new one, and its
                ' caption is prefixed "Un-Implemented" when the new part contains
                ' "~Un-Implemented".
                If ECOType = 4 Then

                    Me.Text = "NO LEVEL " & CmpnyECOname
                    If InStr(lblNewPart.Text, "~Un-Implemented") > 0 Then Me.Text = "Un-Implemented " & Me.Text
                    Label1.Text = "P/N"
                    Label5.Text = "Description"

                    Frame4.Visible = False
                    Label10.Visible = False
                    Picture2.Visible = False
                    lblPN2.Visible = False
                    lblNewPart.Visible = False
                    Label6.Visible = False
                    lblNewRev.Visible = False
                    txtNewDesc.Visible = True

                End If


                CheckBOMDifferences()
            End If

        End If

        System.Windows.Forms.Application.DoEvents()

        Cursor.Current = System.Windows.Forms.Cursors.Default

        ' A change list holding only "EXIT" closes the form and disables frmDocs.mnuNewDoc. Any
        ' other list starts Timer1 for the follow-up work.
        If lstChgAfcts.Items.Count = 1 Then
            If lstChgAfcts.Items.Item(0).ToString = "EXIT" Then
                frmDocs.mnuNewDoc.Enabled = False

                System.Windows.Forms.Application.DoEvents()
                searchinprogress = False
                Me.Close()
            Else
                Timer1.Enabled = True
            End If
        Else
            Timer1.Enabled = True
        End If
        ' searchinprogress is lowered on every path that reaches the end of the handler, including
        ' the EXIT case.
        searchinprogress = False
        Exit Sub
    End Sub
End Class
