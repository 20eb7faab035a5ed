' Closes out an ECO for one part and tidies related records. CloseoutPN loads the ECO, stamps the
' close date and close-by into the header, and saves it. It then sets the status of the beginning
' revision, and for most ECO types the ending revision, removes the ECO from OPEN.ECO, and adds to
' lstUpdtCat each category file that refers to the part. RemoveAssignments takes the closing user
' or users off the assignment files of both revisions, and both routines set readytocontinue when
' they finish. frmNull's list boxes act as shared scratch buffers, and the closing handler guards
' against leaving during a save or with unsaved changes.
Option Strict Off
Option Explicit On
Partial Friend Class frmECO
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' pnstoclose carries both the beginning and the ending revision in one string, which
    ''' GetBegrevFromStr and GetEndrevFromStr split apart.
    ''' </summary>
    Private Sub CloseoutPN(ByRef pnstoclose As String, ByRef CloseDate As String, ByRef Closeby As String)
        ' On Error Resume Next makes a failing step carry on at the next statement, so
        ' readytocontinue is still set at the end.
        On Error Resume Next
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Dim ii As Integer
        Dim rev As String
        Dim ineco As String
        Dim file As String
        Dim docpn As String
        ineco = PDM1.GetBegrevFromStr(pnstoclose)
        rev = PDM1.GetEndrevFromStr(pnstoclose)
        Dim partbase As String
        ' partbase is the root of the beginning revision, so category entries match any revision
        ' of the part.
        partbase = PDM1.GetPNRoot(ineco)
        'Load the ECO File
        loadecofile(ineco)
        ' The form is filled before the header labels are set, so the close date and close-by
        ' overwrite whatever the load put there and then get saved.
        LoadECOForm(ECOCount)
        'set close date and close by in eco header
        Me.lblCloseDate.Text = CloseDate
        Me.lblClose.Text = Closeby
        Me.lstDisp.Items.Clear()
        SaveECOfile()
        Application.DoEvents()
        'Get Attributes of Initial Part Number
        CurPart = PDM1.GetPartAttribs(ineco)
        ' For ECO type 4 the beginning revision takes the new description and the cmbStat status,
        ' and it gets no separate end-revision update. Other types give the beginning revision the
        ' cmbDispStat status.
        If PDM1.ECOType = 4 Then
            CurPart.desc = Me.txtNewDesc.Text
        End If
        If PDM1.ECOType <> 4 Then
            CurPart.status = Me.cmbDispStat.Text
        Else
            CurPart.status = Me.cmbStat.Text
        End If
        CurPart.statby = Me.lblOldStatBy.Text
        PDM1.SetPartAttribs(CurPart, ineco)
        ''Get attributes for end rev part including the description
        If PDM1.ECOType <> 7 And PDM1.ECOType <> 4 Then
            CurPart = PDM1.GetPartAttribs(rev)
            If Me.cmbStat.Text = "" Then
                CurPart.status = "(no status)"
            Else
                CurPart.status = Me.cmbStat.Text
            End If
            CurPart.statby = Me.lblOldStatBy.Text
            PDM1.SetPartAttribs(CurPart, rev)
        End If
        Dim afile As String
        afile = PDM1.DBPath & "ECO\OPEN.ECO"
        PDM1.LoadfiletoList(afile, Me.lstAllECO)
' The scan restarts at index 0 after each removal, because the For bound is fixed when the loop
' starts and removing a row shifts the later ones down. For example, with matches at rows 3 and 4,
' removing row 3 moves the second match to row 3, and the restart finds it.
reload_open_ECO:
        'remove from open eco file
        For ii = 0 To Me.lstAllECO.Items.Count - 1
            ' A row matches when the whole pnstoclose equals the trimmed text before the first
            ' PDM1.TB in that row.
            If pnstoclose = Trim(PDM1.GetLeftOf(Me.lstAllECO.Items(ii).ToString, PDM1.TB)) Then
                Me.lstAllECO.Items.RemoveAt(ii)
                Me.lstAllECO.Refresh()
                GoTo reload_open_ECO
            End If
        Next
        afile = PDM1.DBPath & "ECO\OPEN.ECO"
        ' The filtered list is written back in full over OPEN.ECO.
        PDM1.WriteFileList(afile, Me.lstAllECO, False)

        'use eco to display list of files that reference the pnstoclose
        Dim tempfile As String
        Dim oldpart As String
        Dim kwords As String
        ' Each top-level .TXT file under CONFIG\Categories is a category. Because of Exit For, its
        ' name without extension is added to lstUpdtCat at most once.
        For Each tempfile In My.Computer.FileSystem.GetFiles(PDM1.DBPath & "CONFIG\Categories\", FileIO.SearchOption.SearchTopLevelOnly, "*.TXT")
            'key words
            PDM1.LoadfiletoList(tempfile, frmNull.lstFileSorted)
            If frmNull.lstFileSorted.Items.Count > 0 Then
                kwords = frmNull.lstFileSorted.Items(0).ToString
                Dim tchar As Short
                tchar = 1
                ' If the first argument of the first line is not "PREFIX:", the first argument of
                ' each line is a document file. That file is converted to a part number and
                ' compared with partbase by root.
                If PDM1.GetLineArg(kwords, tchar) <> "PREFIX:" Then
                    For ii = 0 To frmNull.lstFileSorted.Items.Count - 1
                        kwords = frmNull.lstFileSorted.Items(ii).ToString
                        tchar = 1
                        file = PDM1.GetLineArg(kwords, tchar)
                        docpn = PDM1.ConverDocToPN(file)
                        If PDM1.GetPNRoot(docpn) = partbase Then
                            Me.lstUpdtCat.Items.Add(PDM1.GetFileWithoutExtension(PDM1.getfilefrompath(tempfile)))
                            Exit For
                        End If
                    Next
                Else
                    kwords = frmNull.lstFileSorted.Items(0).ToString
                    tchar = 2
                    oldpart = PDM1.GetLineArg(kwords, tchar)
                    file = PDM1.DBPath & "parts\" & oldpart & ".DAT"
                    ' A "PREFIX:" category instead names a part in its second argument. That
                    ' part's .DAT file replaces the category lines in the same scratch list.
                    PDM1.LoadfiletoList(file, frmNull.lstFileSorted)
                    For ii = 0 To frmNull.lstFileSorted.Items.Count - 1
                        ' In this case the match is exact against the converted oldkey or newkey,
                        ' not by root.
                        If frmNull.lstFileSorted.Items(ii).ToString = ConverToDocPN(oldkey) Or
                            frmNull.lstFileSorted.Items(ii).ToString = ConverToDocPN(newkey) Then
                            Me.lstUpdtCat.Items.Add(PDM1.GetFileWithoutExtension(PDM1.getfilefrompath(tempfile)))
                            Exit For
                        End If
                    Next
                End If
            End If
        Next
        If PDM1.ECOType = 4 Then TrivECODocReplace(oldkey, newkey)
        readytocontinue = True
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    '''''''''''''''''''''Part Assignment subroutine
    Private Sub RemoveAssignments(ByRef Closeby As String, ByRef newrevision As String, ByRef oldrevision As String, ByRef silently As Boolean)
        On Error Resume Next
        Dim ii As Integer
        Dim reply As MsgBoxResult
        Dim username As String
        Dim username2 As String
        Dim file As String
        username = Closeby
        username2 = ""
        If InStr(username, "/") Then
            username2 = Strings.Right(username, Len(username) - InStr(username, "/"))
            username = Strings.Left(username, InStr(username, "/") - 1)
        End If
        ' The user is asked only when silently is False, the type is not 4, and the current user
        ' is one of the closers. Every other case forces Yes, so the removal goes ahead without a
        ' prompt.
        If silently = False And PDM1.ECOType <> 4 Then
            If (PDM1.UserName = username Or PDM1.UserName = username2) Then
                If username2 = "" Then
                    ' Type 7 names the root of the old revision. Otherwise IncludeRev decides
                    ' between naming both revisions and naming the root of the new revision.
                    If PDM1.ECOType = 7 Then
                        reply = MsgBox("Remove your assignment to: " & PDM1.GetPNRoot(oldrevision) & "?", MsgBoxStyle.YesNo)
                    Else
                        If PDM1.IncludeRev = True Then
                            reply = MsgBox("Remove your assignment to new rev: " & newrevision & " and old rev: " & oldrevision & "?", MsgBoxStyle.YesNo)
                        Else
                            reply = MsgBox("Remove your assignment to: " & PDM1.GetPNRoot(newrevision) & "?", MsgBoxStyle.YesNo)
                        End If
                    End If
                Else
                    If PDM1.ECOType = 7 Then
                        ' With two closers, the message names whichever one is not the current
                        ' user.
                        If PDM1.UserName = username Then
                            reply = MsgBox("Remove yours and " & username2 & "'s assignments to: " & PDM1.GetPNRoot(oldrevision) & "?", MsgBoxStyle.YesNo)
                        Else
                            reply = MsgBox("Remove yours and " & username & "'s assignments to: " & PDM1.GetPNRoot(oldrevision) & "?", MsgBoxStyle.YesNo)
                        End If
                    Else
                        If PDM1.IncludeRev = True Then
                            If PDM1.UserName = username Then
                                reply = MsgBox("Remove yours and " & username2 & "'s assignments to new rev: " & newrevision & " and old rev: " & oldrevision & "?", MsgBoxStyle.YesNo)
                            Else
                                reply = MsgBox("Remove yours and " & username & "'s assignments to new rev: " & newrevision & " and old rev: " & oldrevision & "?", MsgBoxStyle.YesNo)
                            End If
                        Else
                            If PDM1.UserName = username Then
                                reply = MsgBox("Remove yours and " & username2 & "'s assignments to: " & PDM1.GetPNRoot(newrevision) & "?", MsgBoxStyle.YesNo)
                            Else
                                reply = MsgBox("Remove yours and " & username & "'s assignments to: " & PDM1.GetPNRoot(newrevision) & "?", MsgBoxStyle.YesNo)
                            End If
                        End If
                    End If
                End If
            Else
                reply = MsgBoxResult.Yes
            End If
        Else
            reply = MsgBoxResult.Yes
        End If
        ' Each revision's assignment file is loaded into frmNull.lstAss, and one matching entry
        ' for each closer is removed. The file is then deleted if nothing is left, or rewritten
        ' otherwise.
        If reply = MsgBoxResult.Yes And System.IO.File.Exists(DBPath + "CONFIG\Assignments\" & ConverToDocPN(newrevision) & ".DAT") Then
            PDM1.LoadAssignments(newrevision)
            ' StringInList returns -1 when the name is absent, so an unassigned user leaves the
            ' list unchanged.
            ii = PDM1.StringInList(frmNull.lstAss, username, True, 0)
            If ii > -1 Then frmNull.lstAss.Items.RemoveAt(ii)
            If username2 <> "" Then
                ii = PDM1.StringInList(frmNull.lstAss, username2, True, 0)
                If ii > -1 Then frmNull.lstAss.Items.RemoveAt(ii)
            End If
            If frmNull.lstAss.Items.Count = 0 Then
                file = DBPath + "CONFIG\Assignments\" & ConverToDocPN(newrevision) & ".DAT"
                DeleteFile(file, False)
            Else
                file = DBPath + "CONFIG\Assignments\" & ConverToDocPN(newrevision) & ".DAT"
                PDM1.WriteFileList(file, frmNull.lstAss, False)
            End If
        End If
        If reply = MsgBoxResult.Yes And System.IO.File.Exists(DBPath + "CONFIG\Assignments\" & ConverToDocPN(oldrevision) & ".DAT") Then
            PDM1.LoadAssignments(oldrevision)
            ii = PDM1.StringInList(frmNull.lstAss, username, True, 0)
            If ii > -1 Then frmNull.lstAss.Items.RemoveAt(ii)
            If username2 <> "" Then
                ii = PDM1.StringInList(frmNull.lstAss, username2, True, 0)
                If ii > -1 Then frmNull.lstAss.Items.RemoveAt(ii)
            End If
            If frmNull.lstAss.Items.Count = 0 Then
                file = DBPath + "CONFIG\Assignments\" & ConverToDocPN(oldrevision) & ".DAT"
                DeleteFile(file, False)
            Else
                file = DBPath + "CONFIG\Assignments\" & ConverToDocPN(oldrevision) & ".DAT"
                PDM1.WriteFileList(file, frmNull.lstAss, False)
            End If
        End If
        readytocontinue = True
    End Sub
    ''' <summary>
    ''' Finds the first row in lstChgAfcts whose beginning-revision root equals the root of ineco.
    ''' It returns True only when that row has no indent, and it stops at that first match either
    ''' way. The result is False when no row matches.
    ''' </summary>
    Function topeco(ByRef ineco As String) As Boolean
        On Error Resume Next
        Dim ii As Integer
        topeco = False
        For ii = 0 To Me.lstChgAfcts.Items.Count - 1
            If PDM1.GetPNRoot(PDM1.GetBegrevFromStr(Me.lstChgAfcts.Items(ii).ToString)) = PDM1.GetPNRoot(ineco) Then
                If PDM1.GetIndents(Me.lstChgAfcts.Items(ii).ToString) = 0 Then topeco = True
                Exit Function
            End If
        Next
    End Function
    Private Sub cmdTransferDocs_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmdTransferDocs.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            PDM1.LaunchUserHelp()
        End If
    End Sub
    Private Sub cmdTransferDocs_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTransferDocs.MouseEnter
        On Error Resume Next
        PDM1.HelpID = "TransferDocuments"
    End Sub


    Private Sub frmECO_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        Dim nds As TreeNode
        Dim tnd As TreeNode
        Dim reply As MsgBoxResult
        ' TriedtoExit is set on every close attempt, including ones cancelled below.
        TriedtoExit = True
        ' While a save is running, closing is cancelled and a "SAVING ECO..." notice is shown
        ' instead.
        If ECOSaveInProcess = True Then
            frmTextInput.Show()
            frmTextInput.Text = ""
            frmTextInput.Text1.Text = "SAVING ECO..."
            ' Not DoEvents: Mono disposes the form without FormClosed on a second close click here.
            frmTextInput.Refresh()
            e.Cancel = True
        ElseIf chgmade = True Then
            reply = MsgBox("Changes have been made to current " & PDM1.CmpnyECOname & ".  Save changes before exit?", MsgBoxStyle.YesNoCancel)
            If reply = MsgBoxResult.Yes Then
                'make sure everything is cool
                Me.lblClose.Text = ""
                Me.lblCloseDate.Text = ""
                ' If the save fails, closing is cancelled and the form stays open.
                If SaveECO() = False Then
                    e.Cancel = True
                    Exit Sub
                End If
                ' A node matches when its text before the first comma equals lblOldPart. If its
                ' parent is expanded, the parent is collapsed and expanded again.
                For Each nds In AllTreeNodes(frmDocs.TreeView.Nodes)
                    Dim oldnodetext As String
                    oldnodetext = GetLeftOf(nds.Text, ",")
                    If oldnodetext = Me.lblOldPart.Text Then
                        tnd = nds.Parent
                        If tnd Is Nothing = False Then
                            If tnd.IsExpanded = True Then
                                tnd.Collapse()
                                tnd.Expand()
                            End If
                        End If
                    End If
                Next
            ElseIf reply = MsgBoxResult.Cancel Then
                'cancel exit
                e.Cancel = True
                Exit Sub
            End If
        Else
            ' When nothing is unsaved, the notice form is closed along with this one.
            e.Cancel = False
            frmTextInput.Close()
        End If

    End Sub
    ''' <summary>
    ''' Flattens a tree depth-first, adding each node before its descendants. For example, A with
    ''' children B (which holds C) and D gives A, B, C, D, and an empty collection gives an empty
    ''' list.
    ''' </summary>
    Private Function AllTreeNodes(ByVal nodes As TreeNodeCollection) As System.Collections.Generic.List(Of TreeNode)
        Dim result As New System.Collections.Generic.List(Of TreeNode)
        For Each child As TreeNode In nodes
            result.Add(child)
            result.AddRange(AllTreeNodes(child.Nodes))
        Next
        Return result
    End Function
End Class
