' Handles the approval and status parts of the ECO form. The approval option buttons pass a letter
' code to ApproveButtonAction on MouseDown and uncheck themselves on MouseUp, so they behave like
' push buttons. SetUndoMenu sets the Undo and Un-implement menus from the user's rights and the
' ECO type. The approval history lives in lstApprovals below a "*****" marker: AddtoApprovals
' inserts entries there, ResetApprovalFile rewrites the entries above it, and the report copies
' the lines below it. The two status combos share statusmousedown and tempstatus so that only
' mouse-driven selections are acted on and can be reverted.
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmECO
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shows the BOM difference button only when both the old and the new part numbers have a BOM
    ''' according to BOMexists.
    ''' </summary>
    Sub CheckBOMDifferences()
        On Error Resume Next
        Dim rtostr As Boolean

        ' And does not short-circuit, so BOMexists runs for both parts every time.
        rtostr = BOMexists(lblOldPart.Text)
        If rtostr And BOMexists(lblNewPart.Text) Then
            cmdBOMDiff.Visible = True
        Else
            cmdBOMDiff.Visible = False
        End If
    End Sub

    Private Sub cmdBOMDiff_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBOMDiff.Click
        On Error Resume Next
        ' The new part is passed first and the old part second.
        MakeRedlineBOM(lblNewPart.Text, lblOldPart.Text)
    End Sub

    Private Sub Check7_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim KeyCode As Integer = e.KeyCode
        On Error Resume Next
        ' F1 opens user help.
        If KeyCode = System.Windows.Forms.Keys.F1 Then LaunchUserHelp()
    End Sub

    Private Sub Check7_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        ' Records this control's help topic in the shared HelpID while the pointer is over it.
        HelpID = "StockDisposition"
    End Sub

    ''' <summary>
    ''' Each approval button sends its own letter (M, F, P or Q), its fore colour as an OLE colour
    ''' value, the mouse arguments and its image key.
    ''' </summary>
    Private Sub optAprvl1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles optAprvl1.MouseDown
        On Error Resume Next
        ApproveButtonAction("M", System.Drawing.ColorTranslator.ToOle(optAprvl1.ForeColor), e, optAprvl1.ImageKey)
    End Sub

    Private Sub optAprvl1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAprvl1.MouseEnter
        On Error Resume Next
        HelpID = "ECOappAck"
    End Sub


    Private Sub optAprvl2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles optAprvl2.MouseDown
        On Error Resume Next
        ApproveButtonAction("F", System.Drawing.ColorTranslator.ToOle(optAprvl2.ForeColor), e, optAprvl2.ImageKey)
    End Sub

    Private Sub optAprvl2_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAprvl2.MouseEnter
        On Error Resume Next
        HelpID = "ECOappAck"
    End Sub


    Private Sub optAprvl3_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles optAprvl3.MouseDown
        On Error Resume Next
        ApproveButtonAction("P", System.Drawing.ColorTranslator.ToOle(optAprvl3.ForeColor), e, optAprvl3.ImageKey)
    End Sub

    Private Sub optAprvl3_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAprvl3.MouseEnter
        On Error Resume Next
        HelpID = "ECOappAck"
    End Sub


    Private Sub optAprvl4_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles optAprvl4.MouseDown
        On Error Resume Next
        ApproveButtonAction("Q", System.Drawing.ColorTranslator.ToOle(optAprvl4.ForeColor), e, optAprvl4.ImageKey)
    End Sub

    Private Sub optAprvl4_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAprvl4.MouseEnter
        On Error Resume Next
        HelpID = "ECOappAck"
    End Sub

    ''' <summary>
    ''' Both menus are disabled first, so any path that grants nothing leaves them off.
    ''' </summary>
    Sub SetUndoMenu() 'This sub determines whether the Undo ECO button is enabled
        On Error Resume Next
        Dim canedit As Boolean
        mnuUndo.Enabled = False
        mnuUnimpl.Enabled = False
        canedit = False
        ' lblOpenBy can hold two names split by "/", and either one may edit. For example,
        ' "ann/bob" lets both ann and bob edit, while a plain "ann" lets only ann edit.
        If InStr(lblOpenBy.Text, "/") > 0 Then
            If UserName = GetLeftOf(lblOpenBy.Text, "/") Or UserName = GetRightOf(lblOpenBy.Text, "/") Then
                canedit = True
            End If
        Else
            If UserName = lblOpenBy.Text Then
                canedit = True
            End If
        End If
        ' Engineering managers, administrators and the opener may undo. Everyone else keeps both
        ' menus disabled.
        If IsUserAllowed(ENG_MGR) Or IsUserAllowed(ADMINISTER) Or canedit Then
            ' Rules by ECO type: type 1 needs topeco(RootECO); type 2 is refused when the first
            ' origin argument is "2LEVEL"; types 7 and 8 are always allowed; type 4 needs opeco
            ' and an origin other than "PNSUB". Any other type leaves Undo disabled.
            If ECOType = 1 And topeco(RootECO) Then
                mnuUndo.Enabled = True
            ElseIf ECOType = 2 And GetLineArg(lblOrigin.Text, 1) <> "2LEVEL" Then
                mnuUndo.Enabled = True
            ElseIf ECOType = 8 Then
                mnuUndo.Enabled = True
            ElseIf ECOType = 4 And opeco And GetLineArg(lblOrigin.Text, 1) <> "PNSUB" Then
                mnuUndo.Enabled = True
            ElseIf ECOType = 7 Then
                mnuUndo.Enabled = True
            End If
            ' The last-step checks run only while cmdNextECO is hidden.
            If Not cmdNextECO.Visible Then
                If InStr(lblNewPart.Text, "~Un-Implemented") > 0 Then mnuUndo.Enabled = False  'Un-implemented entries cannot be undone
                ' And binds tighter than Or, so this reads opeco And ((type 2 and not "2LEVEL") Or
                ' type 1). For example, type 1 with opeco False leaves Un-implement disabled.
                If opeco And (ECOType = 2 And GetLineArg(lblOrigin.Text, 1) <> "2LEVEL" Or ECOType = 1) Then mnuUnimpl.Enabled = True 'Allow to be un-implemented
            End If
        End If
    End Sub

    Private Sub Check8_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim KeyCode As Integer = e.KeyCode
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.F1 Then LaunchUserHelp()
    End Sub

    Private Sub Check8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        HelpID = "StockDisposition"
    End Sub

    ''' <summary>
    ''' Clearing Checked on release lets the option button act as a momentary button and never stay
    ''' selected.
    ''' </summary>
    Private Sub optAprvl1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles optAprvl1.MouseUp
        On Error Resume Next
        optAprvl1.Checked = False
    End Sub

    Private Sub optAprvl2_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles optAprvl2.MouseUp
        On Error Resume Next
        optAprvl2.Checked = False
    End Sub

    Private Sub optAprvl3_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles optAprvl3.MouseUp
        On Error Resume Next
        optAprvl3.Checked = False
    End Sub

    Private Sub optAprvl4_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles optAprvl4.MouseUp
        On Error Resume Next
        optAprvl4.Checked = False
    End Sub

    ''' <summary>
    ''' optAprvl5 is cleared on release the same way.
    ''' </summary>
    Private Sub optAprvl5_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles optAprvl5.MouseUp
        On Error Resume Next
        optAprvl5.Checked = False
    End Sub

    Private Sub mnuUnimpl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuUnimpl.Click
        On Error Resume Next
        ' mnuUndo_Click receives mnuUnimpl rather than mnuUndo as its sender.
        mnuUndo_Click(mnuUnimpl, e)  'Call the actual fuction with this event as the calling parameter
    End Sub

    ''' <summary>
    ''' Rewrites approval entries that hold "1" so they hold "2", logs an edit line and saves the
    ''' approvals.
    ''' </summary>
    Sub ResetApprovalFile()
        On Error Resume Next
        Dim tempstr As String
        Dim Ctr As Integer

        ' With no approval file path, or no such file on disk, nothing is changed, logged or
        ' saved.
        If currentaprvlfile = "" Then Exit Sub
        If Not File.Exists(currentaprvlfile) Then Exit Sub
        ' Only entries above the "*****" marker are examined. The log lines below it are never
        ' rewritten.
        For Ctr = 0 To lstApprovals.Items.Count - 1
            tempstr = lstApprovals.Items(Ctr).ToString
            If tempstr = "*****" Then Exit For
            ' Only lines that begin with M, F, P, Q or T are approval entries.
            If VB.Left(tempstr, 1) = "M" Or VB.Left(tempstr, 1) = "F" Or VB.Left(tempstr, 1) = "P" Or VB.Left(tempstr, 1) = "Q" Or VB.Left(tempstr, 1) = "T" Then
                ' Entries carrying "~W" have their value in argument 3, and the others in argument
                ' 2. The rebuilt line keeps only the letter, the optional "~W" and "2", joined
                ' with TB.
                If InStr(tempstr, "~W") > 0 Then
                    If GetLineArg(tempstr, 3) = "1" Then
                        lstApprovals.Items(Ctr) = VB.Left(tempstr, 1) & " " & TB & "~W" & TB & "2"
                    End If
                Else
                    If GetLineArg(tempstr, 2) = "1" Then
                        lstApprovals.Items(Ctr) = VB.Left(tempstr, 1) & " " & TB & "2"
                    End If
                End If
            End If
        Next Ctr
        ' The log line is added before SaveApproval, so the saved file includes it.
        Call AddtoApprovals(UserName & ", ECO EDIT, " & Today & " " & TimeOfDay)
        Call SaveApproval()
    End Sub

    ''' <summary>
    ''' Inserts a log entry, followed by a blank line, directly under the marker, so the newest
    ''' entry appears first.
    ''' </summary>
    Sub AddtoApprovals(ByVal tstr As String)
        On Error Resume Next
        Dim lineno As Integer

        lineno = StringInList(lstApprovals, "*****", True, 0)
        ' With no marker yet, the marker, the entry and a blank line are appended at the end of
        ' the list.
        If lineno = -1 Then
            lstApprovals.Items.Add("*****")
            lstApprovals.Items.Add(tstr)
            lstApprovals.Items.Add("")
        Else
            ' Inserting the blank line and then tstr at the same index pushes the blank below
            ' tstr. For example, with the marker at 3, the blank goes to 4, then tstr takes 4 and
            ' the blank moves to 5.
            lstApprovals.Items.Insert(lineno + 1, "")
            lstApprovals.Items.Insert(lineno + 1, tstr)
        End If
    End Sub

    ''' <summary>
    ''' Builds the approval report in lstPrint and sends it to the printer, the screen or a file,
    ''' depending on the checked menu.
    ''' </summary>
    Private Sub ApprovalReportToolStripMenuItem_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles ApprovalReportToolStripMenuItem.Click
        On Error Resume Next
        Dim lineno As Integer
        Dim tstr As String
        Dim yinput As System.Windows.Forms.DialogResult

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
        lstPrint.Items.Clear()

        lineno = StringInList(lstApprovals, "*****", True, 0)
        ' Without a marker the header and body are skipped, and the empty lstPrint still goes to
        ' the chosen output.
        If lineno <= -1 Then GoTo EditReportEnd
        lstPrint.Items.Add("")
        lstPrint.Items.Add(CmpnyNm & ", " & VB6.Format(VB.Now, "ddddd ttttt"))
        tstr = "ECO Approval report for: " & DisplayPN(CurrentKey) & ", " & Trim(ReturnDescription(CurrentKey))
        ' The title line is cut to 84 characters.
        If Len(tstr) > 84 Then tstr = VB.Left(tstr, 84)
        lstPrint.Items.Add(tstr)
        lstPrint.Items.Add("----------------------------------------------------------------")
        ' lineno is reused as the loop counter, so copying starts at the line after the marker.
        For lineno = lineno + 1 To lstApprovals.Items.Count - 1
            lstPrint.Items.Add(lstApprovals.Items(lineno))
        Next lineno

EditReportEnd:
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        If mnuToPrinter.Checked Then ' if selected then printer
            If SetupPrinter(Me, lstPrint) = False Then Exit Sub
        Else
            ' Screen output first writes the report to a file in LocalDataPath and then opens it
            ' with ViewFile.
            If mnuToScreen.Checked Then   'if selected then screen, if not, then file
                WriteFileList(LocalDataPath & CmpnyECOname & "RPT.TXT", lstPrint, False)
                ViewFile(LocalDataPath & CmpnyECOname & "RPT.TXT", "")
            Else
                CommonDialog1Save.Title = "Select file for writing " & CmpnyECOname & " Report"
                CommonDialog1Save.Filter = "Text files (*.txt)|*.txt|All files (*.*)|*.*"
                CommonDialog1Save.FileName = CmpnyECOname & "RPT.TXT"
                yinput = CommonDialog1Save.ShowDialog
                ' An empty file name or Cancel leaves without writing anything.
                If CommonDialog1Save.FileName = "" Or yinput = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
                WriteFileList(CommonDialog1Save.FileName, lstPrint, False)
            End If
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Owner-draws each status item: a fill in its status colour, a black border when selected or a
    ''' border in the fill colour otherwise, and navy text.
    ''' </summary>
    Private Sub cmbStat_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbStat.DrawItem
        Dim brush As System.Drawing.SolidBrush, tcolor As System.Drawing.Color, mypen As System.Drawing.Pen
        On Error Resume Next
        ' A negative index means there is no item to draw.
        If e.Index < 0 Then Exit Sub
        brush = New System.Drawing.SolidBrush(GetStatColor(sender.items(e.Index)))
        mypen = New System.Drawing.Pen(GetStatColor(sender.items(e.Index)), 1)
        e.Graphics.FillRectangle(brush, e.Bounds)
        ' Bit &H1 of DrawItemState is Selected.
        If e.State And &H1 Then  '=1 if selected
            e.Graphics.DrawRectangle(System.Drawing.Pens.Black, e.Bounds)
        Else
            e.Graphics.DrawRectangle(mypen, e.Bounds)
        End If
        brush.Dispose()
        mypen.Dispose()
        tcolor = System.Drawing.Color.Navy
        brush = New System.Drawing.SolidBrush(tcolor)
        e.Graphics.DrawString(sender.items(e.Index), e.Font, brush, e.Bounds.X, e.Bounds.Y)
        brush.Dispose()
    End Sub

    ''' <summary>
    ''' The current background colour is saved before the box turns white for the open list, and
    ''' DropDownClosed restores it.
    ''' </summary>
    Private Sub cmbStat_DropDown(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbStat.DropDown
        On Error Resume Next
        currentstatcolor = cmbStat.BackColor
        cmbStat.BackColor = System.Drawing.Color.White
    End Sub

    Private Sub cmbStat_DropDownClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbStat.DropDownClosed
        On Error Resume Next
        cmbStat.BackColor = currentstatcolor
    End Sub

    Private Sub cmbStat_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbStat.Enter
        On Error Resume Next
        HelpID = "PNstatus"
    End Sub

    Private Sub cmbStat_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmbStat.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        On Error Resume Next
        ' F1 opens user help.
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
            Exit Sub
        End If
    End Sub

    Private Sub cmbStat_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmbStat.MouseDown
        On Error Resume Next
        ' The flag and the previous text let SelectedIndexChanged handle only a selection made
        ' with the mouse, and revert it if needed.
        statusmousedown = True
        tempstatus = cmbStat.Text
    End Sub

    Private Sub cmbStat_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbStat.SelectedIndexChanged
        On Error Resume Next
        ' Changes made in code, with no mouse press before them, are ignored. The flag is cleared
        ' before anything else, so the revert below re-enters the handler and exits at once.
        If Not statusmousedown Then Exit Sub
        statusmousedown = False
        ' The pending status cannot be picked by hand, but it may stay selected when it was
        ' already the status.
        If tempstatus <> CmpnyECOname & " pending" And cmbStat.Text = CmpnyECOname & " pending" Then
            MsgBox("'" & CmpnyECOname & " pending' status is automatic and not manually settable.")
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            cmbStat.Text = tempstatus
            Exit Sub
        End If
        ' statcolor is indexed in step with the combo items and holds OLE colour values as text,
        ' which Val turns into numbers.
        cmbStat.BackColor = System.Drawing.ColorTranslator.FromOle(Val(statcolor(cmbStat.SelectedIndex)))
        currentstatus = cmbStat.Text
        ' The change flag is set and the save menu relabelled only in edit mode.
        If ECOeditMode Then
            chgmade = True  'Set change flag if in edit mode
            mnuSave.Text = "Save and &Exit"
        End If
    End Sub

    Private Sub cmbDispStat_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbDispStat.DrawItem
        Dim brush As System.Drawing.SolidBrush, tcolor As System.Drawing.Color, mypen As System.Drawing.Pen
        On Error Resume Next
        If e.Index < 0 Then Exit Sub
        brush = New System.Drawing.SolidBrush(GetStatColor(sender.items(e.Index)))
        mypen = New System.Drawing.Pen(GetStatColor(sender.items(e.Index)), 1)
        e.Graphics.FillRectangle(brush, e.Bounds)
        If e.State And &H1 Then  '=1 if selected
            e.Graphics.DrawRectangle(System.Drawing.Pens.Black, e.Bounds)
        Else
            e.Graphics.DrawRectangle(mypen, e.Bounds)
        End If
        brush.Dispose()
        mypen.Dispose()
        tcolor = System.Drawing.Color.Navy
        brush = New System.Drawing.SolidBrush(tcolor)
        e.Graphics.DrawString(sender.items(e.Index), e.Font, brush, e.Bounds.X, e.Bounds.Y)
        brush.Dispose()
    End Sub

    Private Sub cmbDispStat_DropDownClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbDispStat.DropDownClosed
        On Error Resume Next
        ' CheckStates are never negative, so the sum equals Unchecked (0) only when all five boxes
        ' are unchecked. Frame4 turns red when nothing is checked and the disposition status still
        ' equals lblOldStatus, and green otherwise.
        If Check1.CheckState + Check3.CheckState + Check4.CheckState + Check5.CheckState + Check6.CheckState = System.Windows.Forms.CheckState.Unchecked And cmbDispStat.Text = lblOldStatus.Text Then
            Frame4.ForeColor = System.Drawing.ColorTranslator.FromOle(VB.RGB(255, 0, 0))
        Else
            Frame4.ForeColor = System.Drawing.ColorTranslator.FromOle(VB.RGB(0, 128, 0))
        End If
    End Sub

    Private Sub cmbDispStat_MouseDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmbDispStat.MouseDown
        On Error Resume Next
        tempstatus = cmbDispStat.Text
        statusmousedown = True
    End Sub

    Private Sub cmbDispStat_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbDispStat.SelectedIndexChanged
        On Error Resume Next
        If Not statusmousedown Then Exit Sub
        statusmousedown = False
        ' Uses the same pending-status guard as cmbStat, but currentstatus is left unchanged here.
        If tempstatus <> CmpnyECOname & " pending" And cmbDispStat.Text = CmpnyECOname & " pending" Then
            MsgBox("'" & CmpnyECOname & " pending' status is automatic and not manually settable.")
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            cmbDispStat.Text = tempstatus
            Exit Sub
        End If
        cmbDispStat.BackColor = System.Drawing.ColorTranslator.FromOle(Val(statcolor(cmbDispStat.SelectedIndex)))
        If ECOeditMode Then
            chgmade = True  'Set change flag if in edit mode
            mnuSave.Text = "Save and &Exit"
        End If
    End Sub

    Private Sub optAprvl1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optAprvl1.CheckedChanged

    End Sub
End Class
