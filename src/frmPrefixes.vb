' Edits the list of part-number prefixes shown in Gridprfx, where each row holds a prefix and its
' description and the list is persisted to the rennenia.PRF file under DBPath. The user types a
' prefix in txtPrefix: if it matches a grid row, that row is loaded and the form switches to
' Update mode; otherwise it stays in Add mode. The description box opens once the prefix reaches
' exactly prfxcharlen characters. The Update and Delete buttons change the grid, write it back to
' the file and reload it through LoadPrefixGridData. Every handler that has a body runs under On
' Error Resume Next, so a failing statement is skipped and the next one runs.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Friend Class frmPrefixes
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' cmdDelete is a toggle control. A click that leaves it Checked is reset to Unchecked, and
    ''' that reset raises this event a second time; only the Unchecked pass does the work, so each
    ''' click deletes once.
    ''' </summary>
    Private Sub cmdDelete_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.CheckStateChanged
        Dim response As Object
        Dim i As Integer
        Dim FileN As String
        Dim ConChar As String
        Dim tput As String
        On Error Resume Next

        If cmdDelete.CheckState = System.Windows.Forms.CheckState.Checked Then
            cmdDelete.CheckState = System.Windows.Forms.CheckState.Unchecked
            Exit Sub
        End If
        ' FileN first holds the selected row's prefix for the confirmation text. It is reused
        ' inside the loop below for converted part numbers.
        FileN = Gridprfx.SelectedRows(0).Cells(0).Value.ToString()

        response = MsgBox("Confirm deletion of prefix '" & FileN & "'.", MsgBoxStyle.OkCancel)
        If response = MsgBoxResult.Cancel Then Exit Sub
        ' Loads the prefix's .DAT part list into lstfile. Each line's first argument is converted
        ' to a part number and checked with IsListedPN. The warning appears at most once: No
        ' aborts the whole deletion, and Yes ends the scan and proceeds.
        LoadfiletoList(DBPath & "parts\" & Trim(txtPrefix.Text) & ".DAT", lstfile)
        For i = 0 To lstfile.Items.Count() - 1
            ConChar = lstfile.Items(i).ToString()
            tput = GetLineArg(ConChar, 1)
            FileN = ConverDocToPN(tput)
            If IsListedPN(FileN) = True Then
                response = MsgBox("WARNING!  This prefix contains listed part numbers.  Deleting the prefix will cause those part numbers and all associated documents to be inaccessible.  If prefix is deleted, re-create prefix to regain access to these part numbers and documents.  CONTINUE?", MsgBoxStyle.Critical + MsgBoxStyle.YesNo)
                If response = MsgBoxResult.No Then
                    Exit Sub
                Else
                    Exit For
                End If
            End If
        Next i
        ' The row is removed from the grid first, and the whole grid then overwrites the prefix
        ' file. The file therefore holds exactly the rows that remain.
        Gridprfx.Rows.Remove(Gridprfx.SelectedRows(0))
        WriteFileGridData(DBPath & "parts\rennenia.PRF", Gridprfx, False)
        GoTo Endsub
Errors:
Endsub:
        ' Resets the form to its empty Add state and reloads the grid from storage.
        cmdDelete.Visible = False
        txtPrefix.Text = ""
        txtDesc.Text = ""
        LoadPrefixGridData(Gridprfx)
    End Sub
    Private Sub cmdDelete_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmdDelete.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next

        If KeyCode = System.Windows.Forms.Keys.F1 Then LaunchUserHelp()
Errors:
    End Sub
    Private Sub cmdDelete_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdDelete.MouseMove
        On Error Resume Next

        ' Each MouseMove handler records this form's help topic in the shared HelpID as the
        ' pointer crosses a control.
        HelpID = "PrefixEditor"
Errors:
    End Sub
    ''' <summary>
    ''' Unlike Update and Delete, this closes the form on any state change and does not reset the
    ''' toggle.
    ''' </summary>
    Private Sub cmdExit_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.CheckStateChanged
        On Error Resume Next

        Me.Close()
Errors:
    End Sub
    Private Sub cmdExit_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmdExit.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next

        If KeyCode = System.Windows.Forms.Keys.F1 Then LaunchUserHelp()
Errors:
    End Sub
    Private Sub cmdExit_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdExit.MouseMove
        On Error Resume Next

        HelpID = "PrefixEditor"
Errors:
    End Sub
    ''' <summary>
    ''' Uses the same toggle guard as cmdDelete, so the work runs only on the Unchecked pass. The
    ''' button's caption picks the action: "Add" appends a new two-cell row, and "Update" overwrites
    ''' the selected row's cells.
    ''' </summary>
    Private Sub cmdUpdate_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdUpdate.CheckStateChanged
        Dim prefixArray(2) As String
        On Error Resume Next

        If cmdUpdate.CheckState = System.Windows.Forms.CheckState.Checked Then
            cmdUpdate.CheckState = System.Windows.Forms.CheckState.Unchecked
            Exit Sub
        End If
        If CStr(cmdUpdate.Text) = "Add" Then
            prefixArray(0) = CStr(txtPrefix.Text)
            prefixArray(1) = CStr(txtDesc.Text)
            Gridprfx.Rows.Add(prefixArray)
        ElseIf CStr(cmdUpdate.Text) = "Update" Then
            Gridprfx.SelectedRows(0).Cells(0).Value = CStr(txtPrefix.Text)
            Gridprfx.SelectedRows(0).Cells(1).Value = CStr(txtDesc.Text)
        End If
        ' Persists the edit, clears the inputs and disables the button until the next valid entry.
        ' It then reloads the grid from storage and writes it out once more.
        WriteFileGridData(DBPath & "parts\rennenia.PRF", Gridprfx, False)
        cmdDelete.Visible = False
        cmdUpdate.Enabled = False
        txtPrefix.Text = ""
        txtDesc.Text = ""
        LoadPrefixGridData(Gridprfx)
        WriteFileGridData(DBPath & "parts\rennenia.PRF", Gridprfx, False)

    End Sub
    Private Sub cmdUpdate_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmdUpdate.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next

        If KeyCode = System.Windows.Forms.Keys.F1 Then LaunchUserHelp()
Errors:
    End Sub
    Private Sub cmdUpdate_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdUpdate.MouseMove
        On Error Resume Next

        HelpID = "PrefixEditor"
Errors:
    End Sub
    Private Sub frmPrefixes_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next

        ' Saves the prefix column group's width in twips to PFXcol0, so frmPrefixes_Load can
        ' restore it the next time the form opens.
        PFXcol0 = VB6.PixelsToTwipsX(GPprfx.Width)

Errors:
    End Sub
    Private Sub frmPrefixes_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        initializeform(Me)
        txtPrefix.Text = ""
        txtDesc.Text = ""
        txtDesc.Enabled = False
        cmdDelete.Visible = False
        cmdUpdate.Enabled = False
        cmdUpdate.Text = "Add"
        LoadPrefixGridData(Gridprfx)

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' Enforces a minimum stored width of 500 twips. For example, a saved width of 300 opens at
        ' 500, while 1200 is kept as it is.
        If PFXcol0 < 500 Then PFXcol0 = 500
        GPprfx.Width = VB6.TwipsToPixelsX(PFXcol0)
        GPdesc.Width = Me.Width
        txtPrefix.Select()
        txtPrefix.Focus()

Errors:
    End Sub
    Private Sub Label1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseMove
        On Error Resume Next

        HelpID = "PrefixEditor"
Errors:
    End Sub
    Private Sub Label2_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseMove
        On Error Resume Next

        HelpID = "PrefixEditor"
Errors:
    End Sub
    Private Sub Label3_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseMove
        On Error Resume Next

        HelpID = "PrefixEditor"
Errors:
    End Sub
    Private Sub txtDesc_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDesc.TextChanged
        On Error Resume Next

        ' The Update button is enabled only while the prefix is exactly prfxcharlen characters
        ' long, so a short prefix cannot be saved.
        If Len(txtPrefix.Text) = (prfxcharlen) Then
            cmdUpdate.Enabled = True
        End If
Errors:
    End Sub
    Private Sub txtDesc_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtDesc.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next

        ' In Add mode, Enter calls the Update handler directly. Because the toggle is then
        ' Unchecked, the guard lets the row be added, and focus returns to the prefix box for the
        ' next entry.
        If CStr(cmdUpdate.Text) = "Add" Then
            If KeyAscii = 13 Then
                cmdUpdate_CheckStateChanged(cmdUpdate, New System.EventArgs())
                txtPrefix.Focus()
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
Errors:
    End Sub
    Private Sub txtDesc_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtDesc.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next

        If KeyCode = System.Windows.Forms.Keys.F1 Then LaunchUserHelp()
Errors:
    End Sub
    Private Sub txtDesc_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtDesc.MouseMove
        On Error Resume Next

        HelpID = "PrefixEditor"
Errors:
    End Sub
    Private Sub txtPrefix_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPrefix.TextChanged
        Dim GPcnt As Integer
        On Error Resume Next

        ' Any edit to the prefix first drops the current selection state: the description is
        ' cleared, Update is disabled and Delete is hidden.
        txtDesc.Text = ""
        cmdUpdate.Enabled = False
        cmdDelete.Visible = False
        For GPcnt = 0 To Gridprfx.Rows.Count - 1
            ' A row matches when its first prfxcharlen characters equal the typed text. The match
            ' is selected and scrolled into view, and a simulated left click on its first cell
            ' loads it and switches to Update mode.
            If txtPrefix.Text = Microsoft.VisualBasic.Left(Gridprfx.Rows(GPcnt).Cells(0).Value.ToString(), prfxcharlen) Then
                Gridprfx.Rows(GPcnt).Selected = True
                Gridprfx.FirstDisplayedScrollingRowIndex = GPcnt
                Gridprfx_CellMouseClick(Gridprfx, New DataGridViewCellMouseEventArgs(0, GPcnt, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
                Gridprfx.CurrentCell = Gridprfx(0, GPcnt)
                Exit Sub
            Else
                If txtPrefix.Text = Microsoft.VisualBasic.Left(Gridprfx.Text, Len(txtPrefix.Text)) Then
                    Exit Sub
                End If

            End If

        Next
        ' No row matched, so the form stays in Add mode. The description box opens only when the
        ' prefix has exactly prfxcharlen characters.
        cmdUpdate.Text = "Add"
        If Len(txtPrefix.Text) = (prfxcharlen) Then
            txtDesc.Enabled = True
        Else
            txtDesc.Enabled = False
        End If
Errors:
    End Sub
    Private Sub txtPrefix_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPrefix.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        On Error Resume Next

        ' Backspace jumps straight to the label and passes through unchanged. The code after
        ' Errors runs on every path, writing the possibly changed key back to the event.
        If KeyAscii = 8 Then GoTo Errors
        ' When the box is already full and nothing is selected, every key is swallowed. Enter in
        ' Add mode additionally moves focus to the description box.
        If Len(txtPrefix.SelectedText) = 0 And Len(txtPrefix.Text) > (prfxcharlen - 1) Then
            If KeyAscii = 13 And CStr(cmdUpdate.Text) = "Add" Then
                txtDesc.Focus()
            End If
            KeyAscii = 0

        Else
            ' Other keys are upper-cased and accepted only if they are A–Z, 0–9 or a backtick. For
            ' example, "b" becomes "B", while "-" becomes 0 and is marked handled, so it never
            ' reaches the box.
            KeyAscii = Asc(UCase(Chr(KeyAscii)))
            If Not Chr(KeyAscii) Like "[A-Z0-9`]" Then KeyAscii = 0
        End If
Errors:
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub txtPrefix_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtPrefix.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        On Error Resume Next

        If KeyCode = System.Windows.Forms.Keys.F1 Then LaunchUserHelp()
Errors:
    End Sub
    Private Sub txtPrefix_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtPrefix.MouseMove
        On Error Resume Next

        HelpID = "PrefixEditor"
Errors:
    End Sub
    Private Sub Gridprfx_CellMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles Gridprfx.CellMouseClick

        On Error Resume Next

        ' A RowIndex of -1 is a header click, which carries no data.
        If e.RowIndex = -1 Then Exit Sub
        ' Fills both boxes from the clicked row and switches to Update mode. Update stays disabled
        ' until the description is edited, and Delete becomes available.
        txtPrefix.Text = Gridprfx.Rows.Item(e.RowIndex).Cells(0).Value.ToString
        txtDesc.Text = Gridprfx.Rows.Item(e.RowIndex).Cells(1).Value.ToString
        cmdUpdate.Enabled = False
        cmdUpdate.Text = "Update"
        cmdDelete.Visible = True
        If Gridprfx.Rows.Count > 0 Then txtDesc.Enabled = True

Errors:
    End Sub
    Private Sub Gridprfx_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Gridprfx.KeyUp
        On Error Resume Next

        If e.KeyCode = System.Windows.Forms.Keys.F1 Then LaunchUserHelp()
Errors:
    End Sub
    Private Sub Gridprfx_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Gridprfx.MouseEnter
        On Error Resume Next

        HelpID = "PrefixEditor"
        ' Hovering over the grid gives it focus so its key events, such as F1, reach
        ' Gridprfx_KeyUp. Leaving the grid hands focus back to the prefix box.
        Gridprfx.Focus()
Errors:
    End Sub
    Private Sub Gridprfx_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Gridprfx.MouseLeave
        On Error Resume Next

        txtPrefix.Focus()
Errors:
    End Sub
    Private Sub cmdExit_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExit.CheckedChanged

    End Sub


    Private Sub cmdDelete_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDelete.CheckedChanged

    End Sub

    Private Sub cmdUpdate_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdUpdate.CheckedChanged

    End Sub
End Class
