' Maintains the ECO form's change-affects list and closes out an ECO. Hover handlers set HelpID,
' and F1 on the list opens help. MouseDown stores the clicked row and its selection state in
' currentindex and currentstate, and MouseUp copies that state to the row's indented neighbours.
' MakeNewPartNumber marks the old part pending and builds the new part's record. CloseECO disables
' the main forms, updates BOMs by ECOType, builds ListClose, rewrites category files, then closes
' each listed part number in turn before re-enabling the forms and refreshing the document tree.
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.IO

Partial Friend Class frmECO
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Hovering sets HelpID to a topic name for this label; the other MouseEnter handlers do the
    ''' same for their controls.
    ''' </summary>
    Private Sub lblOldDesc_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblOldDesc.MouseEnter
        On Error Resume Next
        HelpID = "FillOutECOForm"
    End Sub

    Private Sub lblOldPart_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblOldPart.MouseEnter
        On Error Resume Next
        HelpID = "FillOutECOForm"
    End Sub

    Private Sub lblOpenBy_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblOpenBy.MouseEnter
        On Error Resume Next
        HelpID = "ViewECO"
    End Sub

    Private Sub lstChgAfcts_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles lstChgAfcts.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        ' F1 opens help and returns, so the Delete handling below never runs for that key.
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
            Exit Sub
        End If
        ' Rows can be deleted only while a new ECO is being edited, and only for AUTOSUB or
        ' SUBONLY, or for AUTOBOM while the Save button is shown.
        If NewECOinProgress And KeyCode = System.Windows.Forms.Keys.Delete And ECOeditMode And (ECOType = AUTOSUB Or ECOType = SUBONLY Or (ECOType = AUTOBOM And cmdSaveECO.Visible = True)) Then
            If lstChgAfcts.SelectedItems.Count > 0 Then
                ' Row 0 is protected: the first selected index must be above 0, and the list must
                ' hold at least three rows. With three rows and row 1 selected, it is removed;
                ' with two rows, nothing is.
                If lstChgAfcts.Items.Count > 2 And lstChgAfcts.SelectedIndices.Item(0) > 0 Then
                    RemoveSelectedListboxItems(lstChgAfcts)
                    ' chgmade records that the list now differs from what was loaded.
                    chgmade = True
                Else
                    Exit Sub
                End If
            Else
                Exit Sub
            End If
        End If
    End Sub

    Private Sub lstChgAfcts_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lstChgAfcts.MouseDown
        Dim e As System.Windows.Forms.MouseEventArgs = eventArgs
        On Error Resume Next
        ' Only EFFECTONLY lists with IncludeRev use the click tracking; MouseUp reads the two
        ' values stored here.
        If ECOType <> EFFECTONLY Then Exit Sub
        If Not IncludeRev Then Exit Sub
        ' The clicked row and whether it was selected at mouse-down are kept for MouseUp to
        ' propagate.
        currentindex = lstChgAfcts.IndexFromPoint(New System.Drawing.Point(e.X, e.Y))
        If lstChgAfcts.GetSelected(currentindex) Then
            currentstate = True
        Else
            currentstate = False
        End If
    End Sub

    Private Sub lstChgAfcts_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lstChgAfcts.MouseEnter
        On Error Resume Next
        HelpID = "EffectOfChange"
    End Sub

    Private Sub lstChgAfcts_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lstChgAfcts.MouseUp
        On Error Resume Next
        If ECOType = EFFECTONLY Then
            Dim i As Integer
            Dim j As Integer
            Dim indents As Integer
            Dim intendented As Boolean
            ' Without IncludeRev, every mouse-up reselects all rows, so the whole list always
            ' stays selected.
            If Not IncludeRev Then
                For index As Integer = 0 To lstChgAfcts.Items.Count - 1
                    lstChgAfcts.SetSelected(index, True)
                Next
                Exit Sub
            End If
            intendented = False
            i = currentindex
            If currentstate Then
                intendented = True
            Else
                intendented = False
            End If
            ' The clicked row's indent count is the starting threshold for the upward walk.
            indents = GetIndents(lstChgAfcts.Items.Item(i).ToString)
            If i > 0 Then
                ' The upward walk stops at the first row that is not shallower than the current
                ' threshold, and each row it passes becomes the new threshold. With indents
                ' 0,1,1,2 and a click on row 3, row 2 (indent 1) takes the state, then row 1
                ' (indent 1) stops the walk, so row 0 is untouched.
                For j = i - 1 To 0 Step -1
                    If GetIndents(lstChgAfcts.Items.Item(j).ToString) < indents Then
                        If intendented Then
                            lstChgAfcts.SetSelected(j, True)
                        Else
                            lstChgAfcts.SetSelected(j, False)
                        End If
                        indents = GetIndents(lstChgAfcts.Items.Item(j).ToString)
                    Else
                        Exit For
                    End If
                Next j
            End If
            If i < lstChgAfcts.Items.Count - 1 Then
                ' The threshold is reset to the clicked row's indent, so only that row's children
                ' take the state.
                indents = GetIndents(lstChgAfcts.Items.Item(i).ToString)
                ' Following rows deeper than the clicked row take its state until one at the same
                ' or lesser indent appears. With indents 0,1,2,2,1 and a click on row 1, rows 2
                ' and 3 change and row 4 stops the walk.
                For j = i + 1 To lstChgAfcts.Items.Count - 1
                    If GetIndents(lstChgAfcts.Items.Item(j).ToString) > indents Then
                        If intendented Then
                            lstChgAfcts.SetSelected(j, True)
                        Else
                            lstChgAfcts.SetSelected(j, False)
                        End If
                    Else
                        Exit For
                    End If
                Next j
            End If
        ElseIf ECOType = AUTOSUB Then
            ' AUTOSUB and any other type leave the selection as the control set it.
            Exit Sub
        End If
    End Sub

    Private Sub MakeNewPartNumber(ByRef newrev As String, ByRef Description As String, ByRef oldrev As String)
        On Error Resume Next
        ' Descriptions longer than 60 characters are cut to their first 60.
        If VB.Len(Description) > 60 Then
            Description = VB.Left(Description, 60)
        End If
        ' These three types produce a new part, so its assignments file is copied and a record is
        ' built for it; other types only mark the old part pending.
        If ECOType = SUBONLY Or ECOType = EFFECTONLY Or ECOType = AUTOBOM Then
            If File.Exists(DBPath & "CONFIG\Assignments\" & ConverToDocPN(oldrev) & ".DAT") Then
                FileCopy(DBPath & "CONFIG\Assignments\" & ConverToDocPN(oldrev) & ".DAT", DBPath & "CONFIG\Assignments\" & ConverToDocPN(newrev) & ".DAT")
            End If
            ' The old part is first saved with a pending status and the current user. The same
            ' in-memory record then gets the new number and description.
            CurPart = GetPartAttribs(oldrev)
            CurPart.status = CmpnyECOname & " pending"
            CurPart.statby = UserName
            SetPartAttribs(CurPart, oldrev)
            CurPart.pn = newrev
            CurPart.desc = Description
            ' Existing notes are carried over unless the user answers No, which clears them from
            ' the record.
            If CurPart.note <> "" Then
                Dim msgr As MsgBoxResult
                msgr = MsgBox("Copy '" & oldrev & "' notes to '" & newrev & "'?  (Notes: " & CurPart.note & ")", MsgBoxStyle.YesNo)
                If msgr = MsgBoxResult.No Then
                    CurPart.note = ""
                End If
            End If
            SetPartAttribs(CurPart, oldrev)
            Logevent("NEW", CmpnyECOname & " PART", newrev)
        Else
            ' Only the status change is saved here; no new-part record is built and no NEW event
            ' is logged.
            CurPart = GetPartAttribs(oldrev)
            CurPart.status = CmpnyECOname & " pending"
            CurPart.statby = UserName
            SetPartAttribs(CurPart, oldrev)
        End If
    End Sub

    Private Function CloseECO(ByRef ApproveCode As String, ByRef silently As Boolean) As Boolean
        On Error Resume Next
        Dim OriginalCloseDate As String
        Dim abegrev As String
        Dim aendrev As String
        ' The result starts as False and nothing later in the function changes it.
        CloseECO = False
        lstUpdtCat.Items.Clear()
        ' PDM, Docs and this form stay disabled through the DoEvents loops below, so the user
        ' cannot act mid-close. They are re-enabled once every ListClose entry is done.
        frmPDM.Enabled = False
        frmDocs.Enabled = False
        Enabled = False
        If ECOType = SUBONLY Then
            Cursor.Current = Cursors.WaitCursor
            Enabled = False
            ' SUBONLY refreshes the affects list and then runs a single BOM update.
            UpdatelstChgAfctsB()
            AutoUpdateBOMs(silently, False)
        ElseIf ECOType = AUTOBOM Then
            Cursor.Current = Cursors.WaitCursor
            Enabled = False

            Dim OriginalOrigPN As String
            Dim OriginalNewPN As String
            Dim abIndx As Integer
            ' Loading each chained ECO overwrites the form, so the close date and part labels are
            ' saved first. The original ECO is then reloaded by its new part number, and its close
            ' date restored.
            OriginalCloseDate = lblClose.Text
            OriginalOrigPN = lblOldPart.Text
            OriginalNewPN = lblNewPart.Text
            lstECOchain.Items.Clear()

            ' Row 0 is skipped. The remaining rows are copied into lstECOchain, so the loop works
            ' from a copy while each ECO load refills the form.
            For abIndx = 1 To lstChgAfcts.Items.Count - 1
                lstECOchain.Items.Add(lstChgAfcts.Items.Item(abIndx).ToString)
            Next abIndx
            For abIndx = 0 To lstECOchain.Items.Count - 1
                abegrev = lstECOchain.Items.Item(abIndx).ToString
                ' Each chained ECO is loaded by the end revision in its entry, shown in the form,
                ' and its BOMs updated with the second argument True.
                loadecofile(GetEndrevFromStr(abegrev))
                LoadECOForm(ECOCount)
                AutoUpdateBOMs(silently, True)
            Next abIndx

            loadecofile(OriginalNewPN)
            LoadECOForm(ECOCount)
            lblClose.Text = OriginalCloseDate

        ElseIf ECOType = AUTOSUB Then
            Cursor.Current = Cursors.WaitCursor
            Enabled = False

            Cursor.Current = Cursors.WaitCursor
            ' Pumping messages lets the wait cursor and the disabled state take effect before the
            ' long substitution update.
            System.Windows.Forms.Application.DoEvents()
            AutoUpdatePNsubBOMs()
        End If

        Cursor.Current = Cursors.WaitCursor
        ' MakeCloseList fills ListClose. Entries starting with "-" are handled differently in both
        ' loops below.
        MakeCloseList()
        ' The close date shown before closing is kept and passed to CloseoutPN together with the
        ' new timestamp.
        OriginalCloseDate = lblClose.Text
        lblCloseDate.Text = Today & " " & TimeOfDay

        Dim CloseBy As String
        Dim CloseDateStr As String

        CloseDateStr = lblCloseDate.Text
        ' CloseBy holds the old part text; it is used only in the final message.
        CloseBy = lblOldPart.Text
        Cursor.Current = Cursors.WaitCursor
        ECOnotify(Trim(lblNewPart.Text), lblNewRev.Text, 3)
        Dim Indx As Integer
        Dim categoryrev As String
        If ECOType = SUBONLY Or ECOType = EFFECTONLY Or ECOType = AUTOBOM Then
            LoadfiletoList(DBPath & "CONFIG\CAT.CFG", lstSorted)
            For x As Integer = 0 To ListClose.Items.Count - 1
                ' A leading "-" is stripped before the begin and end revisions are parsed from the
                ' entry.
                If VB.Left(ListClose.Items.Item(x).ToString, 1) = "-" Then
                    Dim tempstr As String
                    tempstr = VB.Right(ListClose.Items.Item(x).ToString, VB.Len(ListClose.Items.Item(x)) - 1)
                    abegrev = GetBegrevFromStr(tempstr)
                    tempstr = VB.Right(ListClose.Items.Item(x).ToString, VB.Len(ListClose.Items.Item(x)) - 1)
                    aendrev = GetEndrevFromStr(tempstr)
                Else
                    Dim tempstr As String
                    tempstr = ListClose.Items.Item(x).ToString
                    abegrev = GetBegrevFromStr(tempstr)
                    tempstr = ListClose.Items.Item(x).ToString
                    aendrev = GetEndrevFromStr(tempstr)
                End If
                For y As Integer = 0 To lstSorted.Items.Count - 1
                    Dim oldindx As Integer
                    Dim newindx As Boolean
                    oldindx = -1
                    newindx = False
                    ' Every category listed in CAT.CFG is loaded. Empty files and files whose
                    ' first argument is "PREFIX:" are left unchanged.
                    LoadfiletoList(DBPath & "CONFIG\Categories\" & GetLineArg(lstSorted.Items.Item(y).ToString, 1) & ".TXT", lstFile)
                    If lstFile.Items.Count > 0 Then
                        If GetLineArg(lstFile.Items.Item(0).ToString, 1) <> "PREFIX:" Then
                            ' The scan covers the whole file. oldindx ends at the last line
                            ' matching the old revision, and newindx notes whether the new
                            ' revision appears anywhere.
                            For Indx = 0 To lstFile.Items.Count - 1
                                If abegrev = ConverDocToPN(GetLineArg(lstFile.Items.Item(Indx).ToString, 1)) Then
                                    oldindx = Indx
                                End If
                                If aendrev = ConverDocToPN(GetLineArg(lstFile.Items.Item(Indx).ToString, 1)) Then
                                    newindx = True
                                End If
                            Next Indx
                            ' Old revision present, new absent. With IncludeRev the entry is added
                            ' after the old line: interactively only if the user agrees, choosing
                            ' replace or add, and always when silent. Without IncludeRev the old
                            ' line is replaced in place. The written value comes from CurrentKey.
                            If oldindx <> -1 And Not newindx Then
                                Cursor.Current = Cursors.Default
                                If IncludeRev Then
                                    If Not silently Then
                                        Dim ans As MsgBoxResult
                                        ans = MsgBox("Old revision '" & abegrev & "' found in category '" & lstSorted.Items(y).ToString & "'.  Add or replace with new revision?", MsgBoxStyle.YesNo)
                                        If ans = MsgBoxResult.Yes Then
                                            categoryrev = aendrev
                                            GetDescription(categoryrev)
                                            ans = MsgBox("REPLACE old revision with new revision?  (NO to ADD new revision to category)", MsgBoxStyle.YesNo)
                                            If ans = MsgBoxResult.Yes Then
                                                VB6.SetItemString(lstFile, oldindx, ConverToDocPN(CurrentKey))
                                            Else
                                                lstFile.Items.Insert((oldindx + 1), ConverToDocPN(CurrentKey))
                                            End If
                                        End If
                                    Else
                                        lstFile.Items.Insert((oldindx + 1), ConverToDocPN(CurrentKey))
                                    End If
                                Else
                                    VB6.SetItemString(lstFile, oldindx, ConverToDocPN(CurrentKey))
                                End If
                                Cursor.Current = Cursors.WaitCursor
                            ElseIf oldindx <> -1 And newindx Then
                                If IncludeRev Then
                                    If Not silently Then
                                        Dim ans As MsgBoxResult
                                        ans = MsgBox("Old revision '" & abegrev & "' still in category '" & lstSorted.Items(y).ToString & "'.  Remove?", MsgBoxStyle.YesNo)
                                        If ans = MsgBoxResult.Yes Then
                                            lstFile.Items.RemoveAt(oldindx)
                                            lstFile.Refresh()
                                        End If
                                    End If
                                Else
                                    lstFile.Items.RemoveAt(oldindx)
                                    lstFile.Refresh()
                                End If
                            End If

                            ' The file is rewritten for every category that was scanned, whether
                            ' or not a line changed.
                            WriteFileList(DBPath & "CONFIG\Categories\" & GetLineArg(lstSorted.Items.Item(y).ToString, 1) & ".TXT", lstFile, False)
                        End If
                    End If
                Next y
            Next x
        End If
        ' Plain entries load approvals, remove assignments and are closed out by CloseoutPN. "-"
        ' entries only have their assignments removed.
        For Indx = 0 To ListClose.Items.Count - 1
            If VB.Left(ListClose.Items.Item(Indx).ToString, 1) <> "-" Then
                Cursor.Current = Cursors.WaitCursor
                System.Windows.Forms.Application.DoEvents()
                aendrev = GetEndrevFromStr(ListClose.Items.Item(Indx).ToString)
                abegrev = GetBegrevFromStr(ListClose.Items.Item(Indx).ToString)
                LoadApprovalFile(aendrev)
                Cursor.Current = Cursors.WaitCursor
                System.Windows.Forms.Application.DoEvents()
                RemoveAssignments((lblOpenBy.Text), aendrev, abegrev, silently)
                Cursor.Current = Cursors.WaitCursor
                System.Windows.Forms.Application.DoEvents()
                ' The flag is cleared before each entry's work, so the wait loop below waits for
                ' that entry alone.
                readytocontinue = False
                CloseoutPN(ListClose.Items.Item(Indx).ToString, CloseDateStr, OriginalCloseDate)
                UpdateOpenECOList()
            Else
                aendrev = GetEndrevFromStr(VB.Right(ListClose.Items.Item(Indx).ToString, VB.Len(ListClose.Items.Item(Indx)) - 1))
                abegrev = GetBegrevFromStr(VB.Right(ListClose.Items.Item(Indx).ToString, VB.Len(ListClose.Items.Item(Indx)) - 1))
                readytocontinue = False
                RemoveAssignments((lblOpenBy.Text), aendrev, abegrev, silently)
            End If
            ' The loop pumps messages until readytocontinue becomes True, keeping the UI
            ' responsive while it waits.
            While readytocontinue = False
                Cursor.Current = Cursors.WaitCursor
                System.Windows.Forms.Application.DoEvents()
            End While
        Next Indx
        UpdateOpenECOList()
        frmPDM.Enabled = True
        frmDocs.Enabled = True
        Enabled = True
        ' With IncludeRev the message names the full old part text; otherwise it names only its
        ' root from GetPNRoot.
        If IncludeRev Then
            MsgBox("This action closes out " & CmpnyECOname & " for '" & CloseBy & "'.")
        Else
            MsgBox("This action closes out " & CmpnyECOname & " for '" & GetPNRoot(CloseBy) & "'.")
        End If
        frmDocs.clearbuttons()
        Dim node As TreeNode
        ' A node click and a left mouse-up are replayed on the selected tree node so Docs redraws
        ' for it. Nothing is replayed if no node is selected.
        node = frmDocs.TreeView1.SelectedNode
        If Not node Is Nothing Then
            frmDocs.TreeView1_NodeClick(frmDocs.TreeView1, New System.Windows.Forms.TreeNodeMouseClickEventArgs(node, Windows.Forms.MouseButtons.None, 0, 0, 0))
            System.Windows.Forms.Application.DoEvents()
            frmDocs.TreeView1_MouseUp(frmDocs.TreeView1, New System.Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Left, 0, 0, 0, 0))
            System.Windows.Forms.Application.DoEvents()
        End If
        ' This form closes first, and then My ECOs is brought forward if it is open.
        Close()
        If frmMyECOs.Visible Then
            frmMyECOs.Activate()
        End If
        Cursor.Current = Cursors.Default
    End Function
End Class
