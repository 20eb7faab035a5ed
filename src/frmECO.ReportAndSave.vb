' Builds the printable engineering change order text and saves order and approval data for frmECO.
' prepareECOreport rebuilds lstPrint line by line from the form's labels, check boxes, text box
' and lists, choosing sections by ECOType, IncludeRev and ECOeditMode. SaveApproval and
' RemoveApproval write lstApprovals to currentaprvlfile and then reload it through
' LoadApprovalFile. SaveECOfile restores the disposition controls from lstDisp, writes lstAllECO
' to the order's .ECO file under DBPath and logs the save. SearchDocuments compares old and new
' documents for the affected entries and shows either the transfer button or the done button;
' every method runs under On Error Resume Next, so failing statements are skipped and only the
' file writes check Err.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmECO
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Clears and refills lstPrint from top to bottom, so calling it again always gives a fresh
    ''' report that matches the current state of the form.
    ''' </summary>
    Public Sub prepareECOreport()
        ' Any failing statement is skipped, so a missing control value or helper error drops that
        ' line from the report instead of stopping it.
        On Error Resume Next

        Dim lngCount As Integer
        Dim foundindex As Integer
        Dim tempPN As String
        Dim FileList As String
        Dim CommentLine As String
        Dim NewPart As String
        Dim RqstdOptn As String
        Dim OldPart As String

        ' With IncludeRev set, the full part labels are printed; otherwise the revision labels are
        ' printed and a separate Part Number line from lblPN1 is added below.
        If IncludeRev Then
            OldPart = lblOldPart.Text
            NewPart = lblNewPart.Text
        Else
            OldPart = lblOldRev.Text
            NewPart = lblNewRev.Text
        End If

        lstPrint.Items.Clear()
        lstPrint.Items.Add("")
        lstPrint.Items.Add("")
        '** 2/17/04
        lstPrint.Items.Add(CmpnyNm & " Engineering Change Order, as of " & VB.TimeOfDay & ", on " & VB.Today)
        lstPrint.Items.Add("==================================================================")
        lstPrint.Items.Add(" ")
        ' For a substitution only the text after "+>" in the new part is printed, for example
        ' "A+>B" prints "B".
        If ECOType = 7 Then '** Substitution
            lstPrint.Items.Add("Part Number:  " & OldPart & ", " & lblOldDesc.Text)
            lstPrint.Items.Add("Substitution:  " & GetRightOf(NewPart, "+>") & ", " & txtNewDesc.Text)
        Else
            If IncludeRev = False Then lstPrint.Items.Add("Part Number:  " & lblPN1.Text)
            lstPrint.Items.Add("Old Revision:  " & OldPart & ", " & lblOldDesc.Text)
            lstPrint.Items.Add("New Revision:  " & NewPart & ", " & txtNewDesc.Text)
        End If
        lstPrint.Items.Add(CmpnyECOname & " opened by:  " & lblOpenBy.Text & ", on:  " & lblDate.Text)
        lstPrint.Items.Add("Implementation Date:  " & lblImpDate.Text)
        lstPrint.Items.Add("Implementation Reference/Serial #:  " & lblImpRef.Text)
        lstPrint.Items.Add(" ")
        lstPrint.Items.Add("==================================================================")
        lstPrint.Items.Add(" ")
        lstPrint.Items.Add(CmpnyECOname & " Type:")
        ' The type heading maps 2 to 1 LEVEL, 8 to 2 LEVEL, 4 to NO LEVEL and 7 to substitution;
        ' every other value, including 1, prints ALL LEVEL.
        If ECOType = 2 Then
            lstPrint.Items.Add(TB & "1 LEVEL")
        ElseIf ECOType = 8 Then
            lstPrint.Items.Add(TB & "2 LEVEL")
        ElseIf ECOType = 4 Then
            lstPrint.Items.Add(TB & "NO LEVEL")
        ElseIf ECOType = 7 Then '** Substitution
            lstPrint.Items.Add(TB & "P/N Substitution")
        Else
            lstPrint.Items.Add(TB & "ALL LEVEL")
        End If
        lstPrint.Items.Add(" ")
        lstPrint.Items.Add("Priority Class:")
        ' Each checked box adds its entry from PriorityClass in index order 0 to 6, so the check
        ' boxes and the array positions must stay paired.
        If Check3D11.CheckState = System.Windows.Forms.CheckState.Checked Then lstPrint.Items.Add(TB & PriorityClass(0))
        If Check3D12.CheckState = System.Windows.Forms.CheckState.Checked Then lstPrint.Items.Add(TB & PriorityClass(1))
        If Check3D13.CheckState = System.Windows.Forms.CheckState.Checked Then lstPrint.Items.Add(TB & PriorityClass(2))
        If Check3D16.CheckState = System.Windows.Forms.CheckState.Checked Then lstPrint.Items.Add(TB & PriorityClass(3))
        If Check3D17.CheckState = System.Windows.Forms.CheckState.Checked Then lstPrint.Items.Add(TB & PriorityClass(4))
        If Check3D18.CheckState = System.Windows.Forms.CheckState.Checked Then lstPrint.Items.Add(TB & PriorityClass(5))
        If Check3D19.CheckState = System.Windows.Forms.CheckState.Checked Then lstPrint.Items.Add(TB & PriorityClass(6))
        lstPrint.Items.Add(" ")
        '** Stock Disposition
        If ECOType <> 4 Then
            lstPrint.Items.Add("Stock Disposition for '" & lblDisp.Text & "':")
            If Check1.CheckState = System.Windows.Forms.CheckState.Checked Then lstPrint.Items.Add(TB & "Scrap")
            If Check3.CheckState = System.Windows.Forms.CheckState.Checked Then lstPrint.Items.Add(TB & "Rework")
            If Check6.CheckState = System.Windows.Forms.CheckState.Checked Then lstPrint.Items.Add(TB & "Use / Deplete")
            If Check4.CheckState = System.Windows.Forms.CheckState.Checked Then lstPrint.Items.Add(TB & "Safety stock")
            If Check5.CheckState = System.Windows.Forms.CheckState.Checked Then lstPrint.Items.Add(TB & "No change")
            lstPrint.Items.Add(TB & cmbDispStat.Text)
            lstPrint.Items.Add(" ")
        End If
        lstPrint.Items.Add("Action Required By:")
        ' Each checked box prints the matching approver name from ECOaprv1 to ECOaprv5.
        If Check3D5.CheckState = System.Windows.Forms.CheckState.Checked Then lstPrint.Items.Add(TB & ECOaprv1)
        If Check3D3.CheckState = System.Windows.Forms.CheckState.Checked Then lstPrint.Items.Add(TB & ECOaprv2)
        If Check3D1.CheckState = System.Windows.Forms.CheckState.Checked Then lstPrint.Items.Add(TB & ECOaprv3)
        If Check3D2.CheckState = System.Windows.Forms.CheckState.Checked Then lstPrint.Items.Add(TB & ECOaprv4)
        If Check3D4.CheckState = System.Windows.Forms.CheckState.Checked Then lstPrint.Items.Add(TB & ECOaprv5)
        lstPrint.Items.Add(" ")
        lstPrint.Items.Add("Effect of Change:")
        If Check3D6.CheckState = System.Windows.Forms.CheckState.Checked Then lstPrint.Items.Add(TB & EffectOfChange(0))
        If Check3D7.CheckState = System.Windows.Forms.CheckState.Checked Then lstPrint.Items.Add(TB & EffectOfChange(1))
        If Check3D8.CheckState = System.Windows.Forms.CheckState.Checked Then lstPrint.Items.Add(TB & EffectOfChange(2))
        If Check3D9.CheckState = System.Windows.Forms.CheckState.Checked Then lstPrint.Items.Add(TB & EffectOfChange(3))
        If Check3D10.CheckState = System.Windows.Forms.CheckState.Checked Then lstPrint.Items.Add(TB & EffectOfChange(4))
        If Check3D15.CheckState = System.Windows.Forms.CheckState.Checked Then lstPrint.Items.Add(TB & EffectOfChange(5))
        If Check3D14.CheckState = System.Windows.Forms.CheckState.Checked Then lstPrint.Items.Add(TB & EffectOfChange(6))
        lstPrint.Items.Add(" ")
        lstPrint.Items.Add("==================================================================")
        lstPrint.Items.Add(" ")
        lstPrint.Items.Add("Description of Document Changes:")
        lstPrint.Items.Add("")
        ' Splits the description into lines at each CRLF and wraps each line into 66-character
        ' pieces, for example a 150-character line prints as 66, 66 and 18 characters.
        RqstdOptn = Text1.Text
        While InStr(RqstdOptn, CRLF) > 0
            CommentLine = VB.Left(RqstdOptn, InStr(RqstdOptn, CRLF) - 1)
            Do While Len(CommentLine) > 66
                lstPrint.Items.Add(VB.Left(CommentLine, 66))
                CommentLine = VB.Right(CommentLine, Len(CommentLine) - 66)
            Loop
            lstPrint.Items.Add(CommentLine)
            ' Removes the printed line together with the two-character line break that follows it,
            ' so the next pass starts on the next line.
            RqstdOptn = VB.Right(RqstdOptn, Len(RqstdOptn) - (1 + InStr(RqstdOptn, CRLF)))
        End While
        ' Text after the last line break, or all of it when there is no break, is wrapped the same
        ' way; an empty description prints nothing here.
        If Len(RqstdOptn) > 0 Then
            Do While Len(RqstdOptn) > 66
                lstPrint.Items.Add(VB.Left(RqstdOptn, 66))
                RqstdOptn = VB.Right(RqstdOptn, Len(RqstdOptn) - 66)
            Loop
            lstPrint.Items.Add(RqstdOptn)
        End If
        lstPrint.Items.Add(" ")
        lstPrint.Items.Add("==================================================================")
        lstPrint.Items.Add(" ")
        lstPrint.Items.Add("Part Numbers Affected:")
        ' This flag is set once and not read again in this method.
        Dim found As Boolean
        found = False
        For lngCount = 0 To lstChgAfcts.Items.Count - 1
            FileList = Trim(lstChgAfcts.Items.Item(lngCount).ToString)
            ' Entries containing any of the listed markers are skipped, so only part numbers reach
            ' the report; because "ACTIVE" is tested as a substring, any entry containing
            ' "INACTIVE" or "ACTIVE" is left out.
            If InStr(FileList, "DOCCORRECTION") = 0 And InStr(FileList, "1LEVEL") = 0 And InStr(FileList, "2LEVEL") = 0 And InStr(FileList, "NOLEVEL") = 0 And InStr(FileList, "INACTIVE") = 0 And InStr(FileList, "ACTIVE") = 0 And InStr(FileList, "OBSOLETE") = 0 And InStr(FileList, "PNSUBSTITUTION") = 0 Then
                ' For type 1 the beginning revision is taken from the entry text; for other types
                ' the latest revision is looked up unless IncludeRev asks for the entry text as it
                ' stands.
                If ECOType = 1 Then
                    tempPN = GetBegrevFromStr(CStr(lstChgAfcts.Items.Item(lngCount).ToString))
                Else
                    If Not IncludeRev Then
                        tempPN = GetLatestRevPN(FileList)
                    Else
                        tempPN = FileList
                    End If
                End If
                CommentLine = ""
                ' A description is added only for listed part numbers and is prefixed with ", "
                ' only when it is not empty.
                If IsListedPN(tempPN) = True Then CommentLine = ReturnDescription(tempPN)
                If CommentLine <> "" Then CommentLine = ", " & CommentLine
                ' Without IncludeRev only the part root is printed, after the description lookup
                ' has used the full revision.
                If Not IncludeRev Then tempPN = GetPNRoot(tempPN)
                lstPrint.Items.Add(TB & tempPN & CommentLine)
            End If
        Next lngCount
        ' Approvals are left out while the order is being edited.
        If Not ECOeditMode Then
            lstPrint.Items.Add(" ")
            lstPrint.Items.Add("==================================================================")
            lstPrint.Items.Add(" ")
            lstPrint.Items.Add("Approvals:")
            lstPrint.Items.Add(" ")
            ' Only the lines after the "*****" marker in lstApprovals are copied; when no marker
            ' is found (index -1) no approval lines are printed.
            foundindex = StringInList(lstApprovals, "*****", True, 0)
            If foundindex > -1 Then
                For lngCount = foundindex + 1 To lstApprovals.Items.Count - 1
                    lstPrint.Items.Add(lstApprovals.Items.Item(lngCount))
                Next lngCount
            End If
        End If
        ' The closing line appears only once a close date has been filled in.
        If lblCloseDate.Text <> "" Then
            lstPrint.Items.Add(" ")
            lstPrint.Items.Add("==================================================================")
            lstPrint.Items.Add(" ")
            lstPrint.Items.Add(CmpnyECOname & " Closed by:  " & lblClose.Text & ", On:  " & lblCloseDate.Text)
        End If
    End Sub


    ''' <summary>
    ''' Returns True only when the write succeeds; on a write error it shows the message and leaves
    ''' the default False.
    ''' </summary>
    Private Function SaveApproval() As Boolean
        On Error Resume Next

        Dim TmpStr As String

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
        ' Err is cleared first so the check below reflects only the write of the approval list.
        Err.Clear()
        WriteFileList(currentaprvlfile, lstApprovals, False)
        If Err.Number <> 0 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Unable to save approvals: " & Err.Description)
            Exit Function
        End If
        System.Windows.Forms.Application.DoEvents()
        ' The new part label text is passed to LoadApprovalFile and written back to the label
        ' afterwards, so the label holds that value after the reload.
        TmpStr = lblNewPart.Text
        LoadApprovalFile(TmpStr)
        lblNewPart.Text = TmpStr
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        SaveApproval = True
    End Function


    ''' <summary>
    ''' Removes the first approval line that starts with ApproveCode followed by a space, writes the
    ''' list back and reloads the approvals for ECOApprovalToSave.
    ''' </summary>
    Private Sub RemoveApproval(ByRef ECOApprovalToSave As String, ByRef ApproveCode As String)
        On Error Resume Next

        Dim lngCount As Integer
        Dim temp As String
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        For lngCount = 0 To lstApprovals.Items.Count - 1
            temp = lstApprovals.Items(lngCount).ToString
            ' Only the first two characters are compared, so a match is possible only for a
            ' one-character code, for example "3" matches a line starting "3 ".
            If VB.Left(temp, 2) = ApproveCode & " " Then
                lstApprovals.Items.RemoveAt(lngCount)
                ' Leaving after the first removal keeps the loop from reading past the shortened
                ' list.
                Exit For
            End If
        Next
        Err.Clear()
        WriteFileList(currentaprvlfile, lstApprovals, False)
        If Err.Number <> 0 Then
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            MsgBox("Unable to save approvals: " & Err.Description)
            Exit Sub
        End If
        LoadApprovalFile(ECOApprovalToSave)
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    Private Sub SaveECOfile()
        On Error Resume Next

        Dim lngCount As Integer
        Dim tempDisp As Integer
        Dim TempSource As String
        Dim IsNewECO As Boolean


        ' When the company name contains the given text, the effect check box Check3D14 is set and
        ' RMA_ACCESS is on, the upgrade preference file for the old part root is opened, or
        ' created from newupgrade.txt first if it does not exist.
        If InStr(UCase(CmpnyNm), "IXRALIO") > 0 And Check3D14.CheckState = System.Windows.Forms.CheckState.Checked And RMA_ACCESS Then
            If System.IO.File.Exists(DBPath & "Tracking\Upgrades\" & GetPNRoot(lblOldPart.Text) & ".TXT") Then
                If MsgBox("Edit upgrade preferences?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                    ViewFile(DBPath & "Tracking\Upgrades\" & GetPNRoot(lblOldPart.Text) & ".TXT", "")
                End If
            Else
                MsgBox("Create upgrade preferences for returned units.")
                TempSource = DBPath & "tracking\upgrades\newupgrade.txt"
                CpyFile(TempSource, DBPath & "Tracking\Upgrades\" & GetPNRoot(lblOldPart.Text) & ".TXT", False)
                ViewFile(DBPath & "Tracking\Upgrades\" & GetPNRoot(lblOldPart.Text) & ".TXT", "")
            End If
        End If

        ' Resets the disposition controls from the lstDisp line whose first argument equals the
        ' new part; substitution orders skip this.
        If ECOType <> 7 Then
            For lngCount = 0 To lstDisp.Items.Count - 1
                If lblNewPart.Text = GetLineArg(lstDisp.Items.Item(lngCount).ToString, 1) Then
                    Check1.CheckState = System.Windows.Forms.CheckState.Unchecked
                    Check3.CheckState = System.Windows.Forms.CheckState.Unchecked
                    Check4.CheckState = System.Windows.Forms.CheckState.Unchecked
                    Check5.CheckState = System.Windows.Forms.CheckState.Unchecked
                    Check6.CheckState = System.Windows.Forms.CheckState.Unchecked
                    cmbDispStat.Text = "(no status)"
                    ' The second argument is a bit mask, for example 37 = 32 + 4 + 1 checks
                    ' Check6, Check3 and Check1.
                    tempDisp = CInt(Val(GetLineArg(lstDisp.Items.Item(lngCount).ToString, 2)))
                    If (tempDisp And 1) = 1 Then Check1.CheckState = System.Windows.Forms.CheckState.Checked
                    ' Status bits are tested in order, so Active (128) wins over Inactive (64),
                    ' which wins over Obsolete (2); a non-empty third argument overrides all of
                    ' them.
                    If (tempDisp And 2) = 2 Then cmbDispStat.Text = "Obsolete"
                    If (tempDisp And 4) = 4 Then Check3.CheckState = System.Windows.Forms.CheckState.Checked
                    If (tempDisp And 8) = 8 Then Check4.CheckState = System.Windows.Forms.CheckState.Checked
                    If (tempDisp And 16) = 16 Then Check5.CheckState = System.Windows.Forms.CheckState.Checked
                    If (tempDisp And 32) = 32 Then Check6.CheckState = System.Windows.Forms.CheckState.Checked
                    If (tempDisp And 64) = 64 Then cmbDispStat.Text = "Inactive"
                    If (tempDisp And 128) = 128 Then cmbDispStat.Text = "Active"
                    If GetLineArg(lstDisp.Items.Item(lngCount).ToString, 3) <> "" Then
                        cmbDispStat.Text = GetLineArg(lstDisp.Items.Item(lngCount).ToString, 3)
                    End If
                    If GetLineArg(lstDisp.Items.Item(lngCount).ToString, 4) <> "" Then
                        cmbStat.Text = GetLineArg(lstDisp.Items.Item(lngCount).ToString, 4)
                    End If
                End If
            Next lngCount
        End If

        ' The save list is built before writing, because lstAllECO is what gets written to the
        ' file.
        Call MakeECOsaveList()

        ' Whether the file exists must be checked before the write, since the write creates it and
        ' every save would otherwise be logged as an edit.
        IsNewECO = (System.IO.File.Exists(DBPath & "ECO\" & ConverRootToDocPN(GetPNRoot(lblOldPart.Text)) & ".ECO") = False)

        ' Err is cleared so that only a failure of this write stops the save and skips the log and
        ' refresh below.
        Err.Clear()
        WriteFileList(DBPath & "ECO\" & ConverRootToDocPN(GetPNRoot(lblOldPart.Text)) & ".ECO", lstAllECO, False)
        If Err.Number <> 0 Then
            MsgBox("Unable to save " & CmpnyECOname & ": " & Err.Description)
            Exit Sub
        End If

        If IsNewECO Then
            Logevent("NEW", CmpnyECOname, lblOldPart.Text)
        Else
            Logevent("EDIT", CmpnyECOname, lblOldPart.Text)
        End If

        Call RefreshCategoryPN(lblOldPart.Text)

        System.Windows.Forms.Application.DoEvents()

    End Sub

    ''' <summary>
    ''' Starts with the transfer button disabled; each comparison may enable it, and the loops stop
    ''' at the first entry after which it is enabled.
    ''' </summary>
    Private Sub SearchDocuments()
        On Error Resume Next

        Dim TmpStr, FastTrack As String
        Dim PrvLvl, lngCount As Integer
        Dim Found As Boolean

        Found = False
        cmdTransferDocs.Enabled = False
        cmdDocDone.Visible = False
        TmpStr = lblOldPart.Text
        FastTrack = lblNewPart.Text

        ' previndex is set to -10 only on the first search; foundindex is reset on every call and
        ' both are reset again between compared entries.
        If firsttimesearchdocs Then
            previndex = -10
            firsttimesearchdocs = False
        End If
        foundindex = -10

        ' For type 1 every affected entry is compared, but an entry is skipped when its beginning
        ' revision equals the full text of an earlier list item.
        If ECOType = 1 Then
            For lngCount = 0 To lstChgAfcts.Items.Count - 1
                TmpStr = GetBegrevFromStr(lstChgAfcts.Items.Item(lngCount).ToString)
                PrvLvl = -1
                If lngCount > 0 Then
                    PrvLvl = lngCount - 1
                    Do While PrvLvl >= 0
                        If TmpStr = lstChgAfcts.Items.Item(PrvLvl).ToString Then Exit Do
                        PrvLvl = PrvLvl - 1
                    Loop
                End If
                If PrvLvl < 0 Then
                    If TmpStr <> "" Then
                        FastTrack = GetEndrevFromStr(lstChgAfcts.Items.Item(lngCount).ToString)
                        If CompareDocs(TmpStr, FastTrack) Then
                            Found = True
                        End If
                        If cmdTransferDocs.Enabled = True Then Exit For
                    End If
                    previndex = -10
                    foundindex = -10
                End If
            Next lngCount
        ElseIf ECOType = 8 Then
            ' Two-level orders compare the main old and new parts first and then every entry from
            ' index 1 on, without the earlier-item check.
            If CompareDocs(lblOldPart.Text, lblNewPart.Text) Then
                Found = True
            End If
            For lngCount = 1 To lstChgAfcts.Items.Count - 1
                TmpStr = GetBegrevFromStr(lstChgAfcts.Items.Item(lngCount).ToString)
                If TmpStr <> "" Then
                    FastTrack = GetEndrevFromStr(lstChgAfcts.Items.Item(lngCount).ToString)
                    If CompareDocs(TmpStr, FastTrack) Then
                        Found = True
                    End If
                    If cmdTransferDocs.Enabled = True Then Exit For
                End If
                previndex = -10
                foundindex = -10
            Next lngCount
        ElseIf ECOType = 7 Then  '** PN Substitution
            ' Substitution orders start at index 1 and apply the earlier-item check only from
            ' index 2 on.
            For lngCount = 1 To lstChgAfcts.Items.Count - 1
                TmpStr = GetBegrevFromStr(lstChgAfcts.Items.Item(lngCount).ToString)
                PrvLvl = -1
                If lngCount > 1 Then
                    PrvLvl = lngCount - 1
                    Do While PrvLvl >= 0
                        If TmpStr = lstChgAfcts.Items.Item(PrvLvl).ToString Then Exit Do
                        PrvLvl = PrvLvl - 1
                    Loop
                End If
                If PrvLvl < 0 Then
                    If TmpStr <> "" Then
                        FastTrack = GetEndrevFromStr(lstChgAfcts.Items.Item(lngCount).ToString)
                        If CompareDocs(TmpStr, FastTrack) Then
                            Found = True
                        End If
                        If cmdTransferDocs.Enabled = True Then Exit For
                    End If
                    previndex = -10
                    foundindex = -10
                End If
            Next lngCount

            '** check to see if ECO is notice of deletion
        ElseIf ECOType = 4 And GetLineArg(lblOrigin.Text, 1) = "PNSUB" Then
            cmdTransferDocs.Visible = False
            Exit Sub
        Else
            ' All other types compare only the old part label against the new part label.
            If CompareDocs(TmpStr, FastTrack) Then
                Found = True
            End If
        End If

        ' When no comparison found a match, the transfer and save buttons are hidden and the done
        ' button is shown instead.
        If Not Found Then
            cmdTransferDocs.Visible = False
            cmdDocDone.Visible = True
            cmdSaveECO.Visible = False
        Else
            cmdTransferDocs.Visible = True
            cmdTransferDocs.Enabled = True
        End If

    End Sub

End Class
