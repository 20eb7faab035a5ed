' Handles the change form's check boxes and buttons that record work done, step through the ECO
' history, and move documents from the old part revision to the new one. CompareDocs looks for the
' first item the old revision has and the new one lacks, in the order datasheet, compliance,
' custom file, supply list, BOM, then indexed documents. It leaves that item in the shared fields
' foundbegrev, foundendrev, foundindex and foundappid, which cmdTransferDocs_Click reads to pick a
' transfer routine before calling SearchDocuments again. chkDone_MouseUp also runs SearchDocuments
' and refuses a work-done signoff while cmdTransferDocs is still enabled or a new document is
' checked out; otherwise it writes a W entry to lstApprovals and saves it. Most of the approval
' loops only look at entries before the "*****" entry.
Imports Microsoft.VisualBasic.Compatibility
Imports System.Management
Imports System.IO
Imports Microsoft.Win32
Partial Friend Class frmECO
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Sets Check6 in edit mode and marks the form changed; outside edit mode the click is
    ''' reverted.
    ''' </summary>
    Private Sub Check6_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check6.MouseUp

        On Error Resume Next

        ' Outside edit mode the click is undone by restoring the state saved in checkarray(21), so
        ' the box acts read-only and chgmade stays untouched.
        If ECOeditMode = False Then

            Me.Check6.CheckState = checkarray(21)
            Exit Sub

        End If

        chgmade = True

        mnuSave.Text = "Save and &Exit"

        ' Checking this box clears Check1, Check3 and Check5, making them exclusive with it;
        ' Check4 is left alone, and unchecking Check6 clears nothing.
        If Me.Check6.CheckState = System.Windows.Forms.CheckState.Checked Then

            Me.Check1.CheckState = System.Windows.Forms.CheckState.Unchecked
            Me.Check3.CheckState = System.Windows.Forms.CheckState.Unchecked
            Me.Check5.CheckState = System.Windows.Forms.CheckState.Unchecked

        End If

        If ECOeditMode = True Then
            ' CheckState values are Unchecked 0, Checked 1 and Indeterminate 2, so a sum of 0
            ' means none of the five boxes is set. Red (&HFF in OLE BGR order) shows the frame
            ' still needs an answer when the status is also unchanged; &H8000 is dark green.
            If Check1.CheckState + Check3.CheckState + Check4.CheckState + Check5.CheckState + Check6.CheckState = 0 And cmbDispStat.Text = lblOldStatus.Text Then 'if no boxes are checked then chk marked then chng forecolor from black to red 9/6/00
                Frame4.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
            Else
                Frame4.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
            End If
        End If

    End Sub
    ''' <summary>
    ''' F1 opens user help from this control; the same handler shape repeats for chkDone,
    ''' chkNoAction, cmdDocDone and both history scroll buttons.
    ''' </summary>
    Private Sub Check6_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check6.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next

        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
        End If
    End Sub

    Private Sub chkDone_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkDone.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode

        On Error Resume Next

        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
        End If
    End Sub
    Private Sub chkDone_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkDone.MouseDown

        On Error Resume Next

        ' Records the box's state before the click. chkDone_MouseUp decides from DoneStat and sets
        ' Checked itself on every path, so whatever the click toggled is overwritten.
        DoneStat = Me.chkDone.Checked

    End Sub
    Private Sub chkDone_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDone.MouseEnter
        On Error Resume Next

        HelpID = "ECOworkDone"

    End Sub
    ''' <summary>
    ''' Toggles the work-done signoff: with DoneStat True it undoes the signoff, otherwise it checks
    ''' preconditions, notifies, records a W entry and may close the ECO once approved.
    ''' </summary>
    Private Sub chkDone_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkDone.MouseUp
        Dim i As Integer
        Dim FoundUnchkdDocs As Boolean
        Dim appstr As String
        On Error Resume Next
        ' Only an open ECO can be signed off, and only by a user whose name appears in lblOpenBy
        ' or who holds ENG_MGR or ADMINISTER. Anyone else gets the box put back and a message.
        If Not ECOOpen = True Or (InStr(Me.lblOpenBy.Text, UserName) = 0 And Not IsUserAllowed(ENG_MGR) And Not IsUserAllowed(ADMINISTER)) Then
            Me.chkDone.Checked = DoneStat
            If DoneStat = True Then
                Dim loopTo As Integer = Me.lstApprovals.Items.Count - 1
                ' For a done ECO the message names the signer: the first entry before "*****" that
                ' starts with W, minus its first two characters, so "W abc" shows "abc". Entries
                ' of two characters or fewer give no message.
                For i = 0 To loopTo
                    If Me.lstApprovals.Items(i).ToString = "*****" Then Exit Sub
                    If Strings.Left(Me.lstApprovals.Items(i).ToString, 1) = "W" Then
                        If Len(Me.lstApprovals.Items(i).ToString) > 2 Then MsgBox(Strings.Right(Me.lstApprovals.Items(i).ToString, Len(Me.lstApprovals.Items(i)) - 2) & " has confirmed " & CmpnyECOname & " work is done.")
                        Exit For
                    End If
                Next
            Else
                If ECOOpen = False Then
                    MsgBox(CmpnyECOname & " is closed.  No signoffs.")
                Else
                    MsgBox("Only an " & CmpnyECOname & " author, Engineering Manager, or Administrator can signoff work done.")
                End If
            End If
            Exit Sub
        End If

        If DoneStat = True Then
            Me.chkDone.Checked = False
            Me.chkDone.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
            Dim loopTo1 As Integer = Me.lstApprovals.Items.Count - 1
            ' Removes every entry before "*****" containing "~W", repainting the matching approval
            ' option red by its leading letter M, F, P, Q or T. After RemoveAt the next entry
            ' shifts into slot i, so i steps back to recheck it; loopTo1 was fixed before any
            ' removal, so the guard on i stops the loop past the shrunken end.
            For i = 0 To loopTo1
                If i >= Me.lstApprovals.Items.Count Then Exit For
                If Me.lstApprovals.Items(i).ToString = "*****" Then Exit For 'NOW RESET APPROVALS
                appstr = lstApprovals.Items(i).ToString
                If InStr(appstr, "~W") <> 0 Then
                    If Strings.Left(appstr, 1) = "M" Then Me.optAprvl1.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                    If Strings.Left(appstr, 1) = "F" Then Me.optAprvl2.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                    If Strings.Left(appstr, 1) = "P" Then Me.optAprvl3.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                    If Strings.Left(appstr, 1) = "Q" Then Me.optAprvl4.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                    If Strings.Left(appstr, 1) = "T" Then Me.optAprvl5.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                    Me.lstApprovals.Items.RemoveAt(i)
                    i = i - 1
                    Me.lstApprovals.Refresh()
                    System.Windows.Forms.Application.DoEvents()
                End If
            Next
            Dim loopTo2 As Integer = Me.lstApprovals.Items.Count - 1
            ' Then drops the first "W " entry before the separator, the marker the done path
            ' inserts.
            For i = 0 To loopTo2
                If Me.lstApprovals.Items(i).ToString = "*****" Then Exit For
                If Strings.Left(Me.lstApprovals.Items(i).ToString, 2) = "W " Then
                    Me.lstApprovals.Items.RemoveAt(i)
                    Me.lstApprovals.Refresh()
                    Exit For

                End If
            Next
            ' The undo is logged and saved before any button changes.
            AddtoApprovals(UserName & ", WORK UNDONE, " & Today & " " & TimeOfDay)
            SaveApproval()
            ' For add-parts ECOs (type 4) the transfer button comes back and CompareDocs is rerun
            ' on the old and new part labels so a pending transfer can be re-enabled.
            If ECOType = 4 Then 'ECO ADD PARTS
                cmdDocDone.Visible = False
                cmdTransferDocs.Visible = True
                cmdTransferDocs.Enabled = True
                CompareDocs(lblOldPart.Text, lblNewPart.Text)
            End If
            Exit Sub
        Else

            'Turn ON W without opening ECO Editor window to mark work Done!!!!
            Me.chkDone.Checked = False
            Me.chkDone.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
            ' A description of change is required before work can be marked done; the box stays
            ' unchecked until every check below passes.
            If Me.Text1.Text = "" Then
                MsgBox("Enter 'Description of Change/s'...")
                Me.Text1.Focus()
                Exit Sub
            End If

            'WHEN ITS CHANGE MACHINE PROGRAM ONLY PARTS ARE AFFECTED DON'T COMPARE DOCS
            If Not ECOType = 7 Then 'ECO CHANGE A MACHINE PROGRAM

                ' Except for machine-program ECOs (type 7), SearchDocuments runs first and
                ' cmdTransferDocs.Enabled is read afterwards; enabled means a transfer is still
                ' pending and the signoff is refused.
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

                SearchDocuments() 'to see if we can toggle displayed lock-status button
                If Me.cmdTransferDocs.Enabled = True Then
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    MsgBox("Document/s still need to be transferred before " & CmpnyECOname & " can be closed.")
                    Exit Sub

                End If
                ' The result is read with GetLineArg: field 1 is the document, field 2 the user id
                ' shown through GetUserFullName, field 3 the part shown through DisplayPN2. An
                ' empty field 1 lets the signoff go on.
                appstr = SearchECODocumentsCheckedOut(True)
                If Not GetLineArg(appstr, 1) = "" Then
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                    MsgBox("The new revision '" & GetLineArg(appstr, 1) & "' document for '" & DisplayPN2(GetLineArg(appstr, 3)) & "' is still checked out by " & GetUserFullName(GetLineArg(appstr, 2)) & ".  It must be checked back in before work can be considered 'done'.")
                    frmChkdOut.Visible = True
                    frmChkdOut.BringToFront()
                    Exit Sub
                End If
            End If

            ' Notification with mode 2 goes out before the box is set and the approval saved.
            ECOnotify(Trim(Me.lblNewPart.Text), Me.lblNewRev.Text, 2) 'notifies work done

            Me.chkDone.Checked = True
            Me.chkDone.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)


            ' Looks for an existing "W " entry before the separator. FoundUnchkdDocs turns True at
            ' "*****", after which later "W " entries are ignored and the loop runs to the end.
            FoundUnchkdDocs = False
            Dim loopTo3 As Integer = Me.lstApprovals.Items.Count - 1
            For i = 0 To loopTo3
                If Me.lstApprovals.Items(i).ToString = "*****" Then FoundUnchkdDocs = True 'ECO WAS FULLY APPROVED
                If Not FoundUnchkdDocs And Strings.Left(Me.lstApprovals.Items(i).ToString, 2) = "W " Then Exit For 'ECO WAS PARTLY APPROVED AND ALREADY MARKED W
            Next

            ' When no Exit For ran, the For leaves i equal to Count, so a new "W user" entry goes
            ' to the top; an empty list gives i = 0 = Count and inserts too.
            If i >= Me.lstApprovals.Items.Count Then Me.lstApprovals.Items.Insert(0, "W " & UserName)

            'found W
            AddtoApprovals(UserName & ", WORK DONE, " & Today & " " & TimeOfDay)
            ' A failed save stops here before the ECO can close. If the ECO is already fully
            ' approved, the signer is written as closer and CloseECO is called.
            If Not SaveApproval() Then Exit Sub
            If ECOApproved = True Then
                Me.lblClose.Text = UserName
                CloseECO("", False)
            End If
        End If
    End Sub

    Private Sub chkNoAction_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkNoAction.MouseEnter

        On Error Resume Next

        HelpID = "ActionRequiredBy"

    End Sub
    Private Sub chkNoAction_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkNoAction.MouseUp

        On Error Resume Next

        ' Outside edit mode the click is undone from checkarray(23), as with Check6.
        If ECOeditMode = False Then

            Me.chkNoAction.CheckState = checkarray(23)
            Exit Sub

        End If

        chgmade = True

        ' Any click in edit mode clears all five Check3D boxes, whether chkNoAction ends up
        ' checked or not.
        Me.Check3D1.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.Check3D2.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.Check3D3.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.Check3D4.CheckState = System.Windows.Forms.CheckState.Unchecked
        Me.Check3D5.CheckState = System.Windows.Forms.CheckState.Unchecked

        mnuSave.Text = "Save and &Exit"

        If ECOeditMode = True Then
            ' A sum of 0 means neither an action box nor No Action is set, so the frame turns red;
            ' otherwise green.
            If Check3D1.CheckState + Check3D2.CheckState + Check3D3.CheckState + Check3D4.CheckState + Check3D5.CheckState + chkNoAction.CheckState = 0 Then
                Frame2.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
            Else
                Frame2.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
            End If
        End If

    End Sub
    Private Sub chkNoAction_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkNoAction.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next

        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
        End If
    End Sub
    Private Sub cmdDocDone_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmdDocDone.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next

        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
        End If
    End Sub

    Private Sub cmdDocDone_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDocDone.MouseEnter
        On Error Resume Next

        HelpID = "TransferDocuments"
    End Sub
    ''' <summary>
    ''' Moves one record forward in the history; Next hides on reaching ECOCount. LoadApprovalFile
    ''' takes the part from the label LoadECOForm has just filled, so the order of these calls
    ''' matters.
    ''' </summary>
    Private Sub cmdNextECO_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdNextECO.Click

        On Error Resume Next

        PresentECO = PresentECO + 1
        Me.cmdPrevECO.Visible = True
        If PresentECO = ECOCount Then Me.cmdNextECO.Visible = False
        LoadECOForm(PresentECO)
        SetUndoMenu()
        LoadApprovalFile(Me.lblNewPart.Text)
        DisableAllControls()
        CheckBOMDifferences()
        ' As cmdPrevECO_Click: open only when both the closer and the close date are blank.
        If Trim(Me.lblClose.Text) = "" And Trim(Me.lblCloseDate.Text) = "" Then
            ECOOpen = True
        Else
            ECOOpen = False
        End If

    End Sub
    Private Sub cmdNextECO_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmdNextECO.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next

        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
        End If
    End Sub
    Private Sub cmdNextECO_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNextECO.MouseEnter
        On Error Resume Next

        HelpID = "ECOhistScrl"
    End Sub
    ''' <summary>
    ''' Moves one record back; Prev hides once PresentECO falls below 2, so 1 is the lowest record
    ''' reached. Undo and Unimpl are turned off here, while cmdNextECO_Click calls SetUndoMenu
    ''' instead.
    ''' </summary>
    Private Sub cmdPrevECO_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdPrevECO.Click
        On Error Resume Next

        PresentECO = PresentECO - 1
        Me.cmdNextECO.Visible = True
        mnuUndo.Enabled = False
        mnuUnimpl.Enabled = False
        If PresentECO < 2 Then Me.cmdPrevECO.Visible = False
        LoadECOForm(PresentECO)
        LoadApprovalFile(Me.lblNewPart.Text)
        DisableAllControls()
        CheckBOMDifferences()
        If Trim(Me.lblClose.Text) = "" And Trim(Me.lblCloseDate.Text) = "" Then
            ECOOpen = True
        Else
            ECOOpen = False
        End If

    End Sub
    Private Sub cmdPrevECO_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmdPrevECO.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next

        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
        End If
    End Sub
    Private Sub cmdPrevECO_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPrevECO.MouseEnter
        On Error Resume Next

        HelpID = "ECOhistScrl"
    End Sub
    ''' <summary>
    ''' Runs the transfer that CompareDocs last recorded. chgmade is saved first and restored at the
    ''' end, so the transfer leaves the form's change flag as it was.
    ''' </summary>
    Private Sub cmdTransferDocs_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdTransferDocs.Click
        Dim oldED As Boolean
        On Error Resume Next
        oldED = chgmade
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' The button is disabled and cmdDocDone hidden before the transfer; the SearchDocuments
        ' call at the end follows the transfer.
        Me.cmdTransferDocs.Enabled = False
        Me.cmdDocDone.Visible = False

        GetDescription(foundendrev)
        ' foundindex codes: -1 BOM, -2 supply list, -3 custom file, -4 compliances, -5 datasheet;
        ' 0 or more is a row of doc, passed with foundappid. GetDescription gets the new revision,
        ' and CurrentDescription goes to every routine.
        If foundindex = -1 Then
            TransferBOM(foundbegrev, foundendrev, CurrentDescription)
        ElseIf foundindex = -2 Then
            TransferSupply(foundbegrev, foundendrev, CurrentDescription)
        ElseIf foundindex = -3 Then
            TransferPNmore(foundbegrev, foundendrev, CurrentDescription)
        ElseIf foundindex = -4 Then
            TransferCompliances(foundbegrev, foundendrev, CurrentDescription)
        ElseIf foundindex = -5 Then
            TransferDatasheet(foundbegrev, foundendrev, CurrentDescription)
        ElseIf foundindex > -1 Then 'document needs to be transferred
            TransferDoc(foundbegrev, foundendrev, CurrentDescription, foundindex, foundappid)

        End If
        SearchDocuments()
        chgmade = oldED
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Returns True when begrev has an item endrev lacks, recording it in the found fields.
    ''' previndex is a high-water mark: a find is acted on (transfer enabled, save hidden, exit)
    ''' only when its code exceeds previndex, so with codes -5 to -1 then rows the search moves
    ''' forward. With previndex -5, a still-missing datasheet sets foundindex -5, is not acted on,
    ''' and the search goes on to compliances, with the result already True.
    ''' </summary>
    Private Function CompareDocs(ByRef begrev As String, ByRef endrev As String) As Boolean
        On Error Resume Next
        Dim i As Integer
        Dim lookstr As String
        Dim startindex As Integer
        Dim found As Boolean
        Dim newcheck As String

        found = False
        CompareDocs = False

        ' Add-parts ECOs (type 4) skip the four folder checks and start at the BOM.
        If Not ECOType = 4 Then 'ECO ADD PARTS
            'FIRST COMPARE DATASHEETS IF THERE ARE ANY
            lookstr = DBPath & "parts\Datasheets\" & ConverToDocPN(begrev) & ".*"
            ' fdir returning "" is treated as no match. The datasheet pattern is the part name
            ' then ".*", while compliance and custom use "*.*", which also matches names with a
            ' suffix after the part.
            If fdir(lookstr) <> "" Then 'BEGREV HAS A DATASHEET
                lookstr = DBPath & "parts\Datasheets\" & ConverToDocPN(endrev) & ".*"
                If fdir(lookstr) = "" Then 'ENDREV DOESN'T
                    CompareDocs = True
                    Me.chkDone.Enabled = False
                    foundbegrev = begrev
                    foundendrev = endrev
                    foundindex = -5
                    If foundindex > previndex Then
                        previndex = foundindex
                        Me.cmdTransferDocs.Enabled = True
                        Me.cmdSaveECO.Visible = False
                        Me.cmdTransferDocs.Refresh() 'make sure  fully displayed on screen
                        Exit Function
                    End If
                End If
            End If
            'IF FOUND A TRANSFER THE DATASHEET AND DON'T CONTINUE DOC SEARCH
            'COMPARE COMPLIANCES
            lookstr = DBPath & "parts\Compliances\" & ConverToDocPN(begrev) & "*.*"
            If fdir(lookstr) <> "" Then 'BEGREV HAS A COMPLIANCE
                lookstr = DBPath & "parts\Compliances\" & ConverToDocPN(endrev) & "*.*"
                If fdir(lookstr) = "" Then 'ENDREV DOESN'T
                    CompareDocs = True
                    Me.chkDone.Enabled = False
                    foundbegrev = begrev
                    foundendrev = endrev
                    foundindex = -4
                    If foundindex > previndex Then
                        previndex = foundindex
                        Me.cmdTransferDocs.Enabled = True
                        Me.cmdSaveECO.Visible = False
                        Me.cmdTransferDocs.Refresh() 'make sure  fully displayed on screen
                        Exit Function
                    End If
                End If
            End If
            'IF FOUND A TRANSFER THE COMPLIANCE AND DON'T CONTINUE DOC SEARCH
            'COMPARE PINNOTES
            lookstr = DBPath & "parts\Custom\" & ConverToDocPN(begrev) & "*.*"
            If fdir(lookstr) <> "" Then 'BEGREV HAS A PIN NOTE
                lookstr = DBPath & "parts\Custom\" & ConverToDocPN(endrev) & "*.*"
                If fdir(lookstr) = "" Then 'ENDREV DOESN'T
                    CompareDocs = True
                    Me.chkDone.Enabled = False
                    foundbegrev = begrev
                    foundendrev = endrev
                    foundindex = -3
                    If foundindex > previndex Then
                        previndex = foundindex
                        Me.cmdTransferDocs.Enabled = True
                        Me.cmdSaveECO.Visible = False
                        Me.cmdTransferDocs.Refresh() 'make sure  fully displayed on screen
                        Exit Function
                    End If
                End If
            End If
            'IF FOUND A TRANSFER THE PINNOTE AND DON'T CONTINUE DOC SEARCH
            'COMPARE WP SUPPLY (CHKLISTS)
            If File.Exists(DBPath & "parts\Supply\" & ConverToDocPN(begrev) & ".DAT") = True Then
                lookstr = DBPath & "parts\Supply\" & ConverToDocPN(begrev) & ".DAT"
                LoadfiletoList(lookstr, frmNull.lstFile)
                If frmNull.lstFile.Items.Count > 0 Then
                    If File.Exists(DBPath & "parts\Supply\" & ConverToDocPN(endrev) & ".DAT") = False Then 'the new WP doesn't exist
                        CompareDocs = True
                        Me.chkDone.Enabled = False
                        foundbegrev = begrev
                        foundendrev = endrev
                        foundindex = -2
                        If foundindex > previndex Then
                            previndex = foundindex
                            Me.cmdTransferDocs.Enabled = True
                            Me.cmdSaveECO.Visible = False
                            Me.cmdTransferDocs.Refresh() 'make sure  fully displayed on screen
                            Exit Function
                        End If

                    End If
                Else
                    DeleteFile(DBPath & "parts\Supply\" & ConverToDocPN(begrev) & ".DAT", False) 'empty file, get rid of it
                End If
            End If
            'IF FOUND A TRANSFER THE WPSUPPLY AND DON'T CONTINUE DOC SEARCH
        End If

        newcheck = endrev
        ' An endrev longer than 7 characters ending in "+update" means the BOM was moved early.
        ' For example, with endrev "12345-01+update", the file looked for is ConverToDocPN(begrev)
        ' & "+update" & ".BOM".
        If Len(newcheck) > 7 And Strings.Right(newcheck, 7) = "+update" Then 'BOM was transfered during ECO develop so check for that BOM
            newcheck = ConverToDocPN(begrev) & "+update"
        Else
            newcheck = ConverToDocPN(endrev)
        End If

        ' The old revision is tested through BOMexists, the new name by a direct file test in the
        ' boms folder.
        If BOMexists(begrev) And Not File.Exists(DBPath & "boms\" & newcheck & ".BOM") Then
            CompareDocs = True
            Me.chkDone.Enabled = False
            foundbegrev = begrev
            foundendrev = endrev
            foundindex = -1
            If foundindex > previndex Then
                previndex = foundindex
                Me.cmdTransferDocs.Enabled = True
                Me.cmdSaveECO.Visible = False
                Me.cmdTransferDocs.Refresh() 'make sure  fully displayed on screen
                Exit Function
            End If
            'IF FOUND A TRANSFER THE BOM AND DON'T CONTINUE DOC SEARCH
        End If

        ' Add-parts ECOs resume after the last acted-on row (previndex + 1, or 0 while previndex
        ' holds a negative code) and test only begrev, requiring scandocNOLEVEL False; other types
        ' scan from row 0 and need begrev present and endrev absent.
        If ECOType = 4 Then 'ECO ADD PARTS
            If previndex < 0 Then
                startindex = 0
            Else
                startindex = previndex + 1
            End If
            For i = startindex To NumberOfDocuments - 1
                ' Only rows whose doc(i, 0, 0) is A or B are compared. foundappid 0 means the part
                ' is listed in slot 0; 1 means it is absent from slot 0 and listed in slot 1,
                ' which is tried only when doc(i, 1, 2) is not empty.
                If doc(i, 0, 0) = "A" Or doc(i, 0, 0) = "B" Then 'BEGREV NOT A DRAWING OR SCHEMATIC OF GND SUPPLIED ASSEMBLY PROGRAM 
                    If scandoc(i, 0, begrev) = True And scandocNOLEVEL(i, 0, begrev) = False Then
                        found = True
                        foundbegrev = begrev
                        foundendrev = endrev
                        foundindex = i
                        foundappid = 0
                        Exit For
                    ElseIf doc(i, 1, 2) <> "" Then 'processdocument has BPs
                        If scandoc(i, 0, begrev) = False And scandocNOLEVEL(i, 0, begrev) = False And scandoc(i, 1, begrev) = True And scandocNOLEVEL(i, 1, begrev) = False Then
                            found = True
                            foundbegrev = begrev
                            foundendrev = endrev
                            foundindex = i
                            foundappid = 1
                            Exit For
                        End If
                    End If
                End If
            Next
        Else
            For i = 0 To NumberOfDocuments - 1
                If doc(i, 0, 0) = "A" Or doc(i, 0, 0) = "B" Then 'BEGREV NOT A DRAWING OR SCHEMATIC OF GND SUPPLIED ASSEMBLY PROGRAM 
                    ' Example: scandoc(i, 0, begrev) True and scandoc(i, 0, endrev) False gives
                    ' foundindex i and foundappid 0; slot 0 absent for both with slot 1 present
                    ' for begrev and absent for endrev gives foundappid 1.
                    If scandoc(i, 0, begrev) = True And scandoc(i, 0, endrev) = False Then
                        found = True
                        foundbegrev = begrev
                        foundendrev = endrev
                        foundindex = i
                        foundappid = 0
                        Exit For
                    ElseIf doc(i, 1, 2) <> "" Then 'processdocument has BPs
                        If scandoc(i, 0, begrev) = False And scandoc(i, 0, endrev) = False And scandoc(i, 1, begrev) = True And scandoc(i, 1, endrev) = False Then
                            found = True
                            foundbegrev = begrev
                            foundendrev = endrev
                            foundindex = i
                            foundappid = 1
                            Exit For
                        End If
                    End If
                End If
            Next
        End If
        ' A document find makes the result True and disables chkDone even when previndex is
        ' already at or past it.
        If found = True Then
            CompareDocs = True

            If foundindex > previndex Then
                previndex = foundindex
                Me.cmdTransferDocs.Enabled = True
                Me.cmdSaveECO.Visible = False
                Me.cmdTransferDocs.Refresh() 'make sure  fully displayed on screen
            End If

            'chkDone is used for both autoapproving when work is done or manually.  If autoapprove then user can
            'unapprove part

            Me.chkDone.Enabled = False
            ' In add-parts ECOs already done, the transfer button is swapped for cmdDocDone. For
            ' other types a pending transfer cancels work done: the box is cleared and the first W
            ' entry anywhere in the list, even past "*****", is removed and saved.
            If ECOType = 4 Then 'ECO ADD PARTS

                If Me.chkDone.Checked Then
                    Me.cmdTransferDocs.Visible = False
                    Me.cmdDocDone.Visible = True
                End If
            Else

                If Me.chkDone.Checked Then
                    Me.chkDone.Checked = False
                    Dim loopTo As Integer = Me.lstApprovals.Items.Count - 1
                    For i = 0 To loopTo
                        If Strings.Left(Me.lstApprovals.Items(i).ToString, 1) = "W" Then
                            Me.lstApprovals.Items.RemoveAt(i)
                            Me.lstApprovals.Refresh()
                            SaveApproval()
                            Exit For

                        End If
                    Next
                End If
            End If

        Else
            ' With nothing found in the document search, chkDone is enabled for types 2, 8, 4 and
            ' 7, and for type 1 only when topeco on the old part is True, since And binds tighter
            ' than Or. Other types get the box cleared with its Enabled state left as it was.
            Dim ischangeMachPgm As Boolean = (ECOType = 2 Or ECOType = 8 Or ECOType = 4)
            Dim ischangeProcess As Boolean = (ECOType = 1)

            If ischangeMachPgm Or ischangeProcess And topeco(lblOldPart.Text) Or ECOType = 7 Then
                Me.chkDone.Enabled = True ' some machine pgm or processdoc changes it needs 'W' only when all docs are transfered or no change when using ECO design tool
            Else
                Me.chkDone.Checked = False
            End If
        End If
    End Function
End Class
