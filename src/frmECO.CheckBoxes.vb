' Keeps the form's groups of check boxes consistent while a change order is viewed or edited, and
' expands chained '>' entries into an indented list. Each mouse-up handler first tests
' ECOeditMode. When it is off, the handler resets the box from its slot in checkarray, which
' undoes the click. When it is on, the handler sets chgmade, renames mnuSave, clears any boxes
' that exclude the clicked one, and recolors the group's frame: OLE color &HFF when nothing in the
' group is set, &H8000 otherwise. MouseEnter handlers store a help key in the shared HelpID field,
' and KeyUp handlers call LaunchUserHelp when F1 is released.
Option Strict Off
Option Explicit On
Partial Friend Class frmECO
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Rebuilds outlist from inlist. Each item is split at '&gt;', and each segment goes on its own
    ''' line, indented two spaces per depth. Items no longer than minpnlen are skipped, and the text
    ''' after an item's last '&gt;' is never written. Example: 'A&gt;B&gt;C&gt;X' gives 'A', '  B',
    ''' '    C', and X is dropped.
    ''' </summary>
    Public Sub updatelstchgafcts(ByRef inlist As System.Windows.Forms.ListBox, ByRef outlist As System.Windows.Forms.ListBox)

        ' A failing statement is skipped and the next one runs, so an error on one item does not
        ' stop the loop over the rest.
        On Error Resume Next
        ' outlist is emptied first, so each call replaces the expansion instead of adding to what
        ' an earlier call wrote.
        outlist.Items.Clear()
        ' f holds the segment about to be written, g holds the part of the item not yet consumed,
        ' and level is the depth that sets the indent.
        Dim i As Integer, level As Integer, f As String, g As String
        For i = 0 To inlist.Items.Count - 1
            ' The item's text length must exceed minpnlen. An item exactly minpnlen characters
            ' long is skipped, like a shorter one.
            If Len(inlist.Items.Item(i)) > minpnlen Then
                ' level restarts at zero for each item, so every chain starts flush left.
                level = 0
                g = inlist.Items.Item(i).ToString
                ' The first segment runs up to the first '>'. Each expanded item is expected to
                ' contain at least one '>'.
                f = Strings.Left(g, InStr(g, ">", CompareMethod.Binary) - 1) ' to get rid of active status
                ' An empty f ends the chain. That also happens at two adjacent '>': 'A>>B>C'
                ' writes only 'A', because the segment between them is empty.
                Do While f <> ""
                    ' Space(level * 2) gives the indent, so level 2 adds four spaces before the
                    ' segment.
                    outlist.Items.Add(Space(level * 2) & f)

                    ' Drops everything up to and including the first '>'. Example: 'A>B>C' has Len
                    ' 5 and InStr 2, so Right keeps the last 3 characters, 'B>C'.
                    g = Strings.Right(g, Len(g) - InStr(g, ">", CompareMethod.Binary))
                    ' InStr returns 0 when no '>' is left. Any nonzero position counts as True
                    ' here.
                    If InStr(g, ">", CompareMethod.Binary) Then
                        ' The next segment is the text before the next '>' in what remains.
                        f = Strings.Left(g, InStr(g, ">", CompareMethod.Binary) - 1)
                    Else
                        ' With no '>' left, the rest of g is the trailing part, so the loop ends
                        ' without writing it.
                        f = ""
                    End If
                    ' Each segment written nests one level deeper than the one before it.
                    level = level + 1
                Loop
            End If

        Next i


    End Sub


    'UPGRADE_WARNING: Event Check1.MouseEnter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub Check1_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check1.MouseEnter
        On Error Resume Next
        ' Hovering Check1 stores the StockDisposition key. HelpID reflects the last control the
        ' pointer entered, not the control that has keyboard focus.
        HelpID = "StockDisposition"
    End Sub
    ''' <summary>
    ''' Runs after a mouse click on Check1, and the code reads CheckState as the state the click
    ''' left. In edit mode, checking Check1 unchecks Check3, Check5 and Check6 but not Check4, so
    ''' Check4 can be combined with Check1.
    ''' </summary>
    Private Sub Check1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check1.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = CShort(System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift)
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        On Error Resume Next
        ' Outside edit mode the click is reverted: Check1 takes its state back from
        ' checkarray(16), the slot this form reads for Check1, so clicking cannot change the
        ' displayed record.
        If Not ECOeditMode Then
            ' CType turns the stored number into a CheckState, where 0 is Unchecked and 1 is
            ' Checked.
            Check1.CheckState = CType(checkarray(16), CheckState)
        Else
            ' chgmade marks the record as edited. The menu caption becomes 'Save and &Exit', where
            ' & makes E the access key.
            chgmade = True : mnuSave.Text = "Save and &Exit"
            ' CheckState 1 is Checked. Unchecking Check1 clears nothing, so the other boxes stay
            ' as they were.
            If Check1.CheckState = 1 Then
                Check3.CheckState = 0
                Check5.CheckState = 0
                Check6.CheckState = 0
            End If

            If ECOeditMode Then
                ' Unchecked is 0 and Checked is 1, so a sum of 0 means none of the five boxes is
                ' set. The frame counts as empty only if, in addition, cmbDispStat still shows the
                ' text in lblOldStatus. Example: all boxes clear but the combo changed gives
                ' &H8000.
                If Check1.CheckState + Check3.CheckState + Check4.CheckState + Check5.CheckState + Check6.CheckState = 0 And cmbDispStat.Text = lblOldStatus.Text Then
                    ' In OLE's blue-green-red byte order, &HFF is pure red.
                    Frame4.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                Else
                    ' &H8000 in the same order is dark green, used once the group has an entry.
                    Frame4.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only F1 is acted on. Releasing any other key over Check1 does nothing here.
    ''' </summary>
    Private Sub Check1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check1.KeyUp
        ' KeyCode excludes modifier bits, so Shift+F1 or Ctrl+F1 still compares equal to F1.
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            ' The help request goes to LaunchUserHelp, the same call every KeyUp handler here
            ' makes.
            LaunchUserHelp()
        End If
    End Sub
    'UPGRADE_WARNING: Event Check2.MouseEnter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub Check2_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        ' Check2 uses the same StockDisposition key as Check1, Check3 and Check4 to Check6.
        HelpID = "StockDisposition"
    End Sub
    Private Sub Check2_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs)
    End Sub
    Private Sub Check2_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs)
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        ' F1 on Check2 calls LaunchUserHelp, as it does for the other boxes.
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
        End If
    End Sub
    'UPGRADE_WARNING: Event Check3.MouseEnter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub Check3_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check3.MouseEnter
        On Error Resume Next
        ' Hovering Check3 also selects the stock-disposition help key.
        HelpID = "StockDisposition"
    End Sub
    ''' <summary>
    ''' Mirrors Check1's handler. Checking Check3 unchecks Check1, Check5 and Check6, so Check1 and
    ''' Check3 exclude each other while either may stay beside Check4.
    ''' </summary>
    Private Sub Check3_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check3.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = CShort(System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift)
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        On Error Resume Next
        If Not ECOeditMode Then
            ' In the read-only view Check3 is reset from checkarray(18).
            Check3.CheckState = CType(checkarray(18), CheckState)
        Else
            chgmade = True : mnuSave.Text = "Save and &Exit"
            ' Only a fresh check clears the other boxes. Unchecking Check3 leaves them alone.
            If Check3.CheckState = 1 Then
                Check1.CheckState = 0
                Check5.CheckState = 0
                Check6.CheckState = 0
            End If
            If ECOeditMode Then
                ' This is the same Frame4 test as in the Check1, Check4 and Check5 handlers. The
                ' box list and the status comparison must stay identical in all of them, or the
                ' frame color would depend on which box was clicked last.
                If Check1.CheckState + Check3.CheckState + Check4.CheckState + Check5.CheckState + Check6.CheckState = 0 And cmbDispStat.Text = lblOldStatus.Text Then
                    Frame4.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                Else
                    Frame4.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
                End If
            End If
        End If
    End Sub
    Private Sub Check3_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check3.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        ' F1 released while Check3 has focus calls LaunchUserHelp.
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
        End If


    End Sub
    'UPGRADE_WARNING: Event Check3D1.MouseEnter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub Check3D1_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check3D1.MouseEnter
        On Error Resume Next
        ' The action-required boxes Check3D1 to Check3D5 share the ActionRequiredBy help key.
        HelpID = "ActionRequiredBy"
    End Sub
    ''' <summary>
    ''' Check3D1 to Check3D5 form the action-required group shown in Frame2. They may be checked in
    ''' any combination, but in edit mode any click on one of them clears chkNoAction.
    ''' </summary>
    Private Sub Check3D1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check3D1.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = CShort(System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift)
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        On Error Resume Next
        If Not ECOeditMode Then
            ' Check3D1 to Check3D15 read slots 1 to 15 of checkarray, so Check3D1 uses
            ' checkarray(1).
            Check3D1.CheckState = CType(checkarray(1), CheckState)
        Else
            ' chkNoAction is cleared whether the click checked or unchecked Check3D1, so even
            ' unchecking drops the no-action choice.
            chkNoAction.CheckState = 0
            chgmade = True : mnuSave.Text = "Save and &Exit"
            If ECOeditMode Then
                ' chkNoAction is part of the sum, so that box alone also counts as an entry.
                ' Example: if Check3D1 was just unchecked and nothing else is set, the sum is 0
                ' and Frame2 turns &HFF.
                If Check3D1.CheckState + Check3D2.CheckState + Check3D3.CheckState + Check3D4.CheckState + Check3D5.CheckState + chkNoAction.CheckState = 0 Then
                    Frame2.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                Else
                    Frame2.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
                End If
            End If
        End If
    End Sub
    Private Sub Check3D1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check3D1.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        ' Help opens only on the F1 key-up, not on key-down.
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
        End If


    End Sub
    'UPGRADE_WARNING: Event Check3D10.MouseEnter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub Check3D10_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check3D10.MouseEnter
        On Error Resume Next
        ' The effect-of-change boxes all share the EffectOfChange help key.
        HelpID = "EffectOfChange"
    End Sub
    ''' <summary>
    ''' Check3D6 to Check3D10, Check3D14 and Check3D15 form the effect-of-change group in Frame1. No
    ''' box here clears another, so any combination is allowed.
    ''' </summary>
    Private Sub Check3D10_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check3D10.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = CShort(System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift)
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        On Error Resume Next
        If Not ECOeditMode Then
            ' In the read-only view Check3D10 is restored from checkarray(10).
            Check3D10.CheckState = CType(checkarray(10), CheckState)
        Else
            ' Any edit-mode click counts as a change, even one that leaves the group's overall
            ' state unchanged.
            chgmade = True : mnuSave.Text = "Save and &Exit"
            If ECOeditMode Then
                ' The sum leaves out Check3D11 to Check3D13, which belong to Frame3. A box added
                ' to this group has to be added to this sum in all seven of the group's handlers.
                If Check3D6.CheckState + Check3D7.CheckState + Check3D8.CheckState + Check3D9.CheckState + Check3D10.CheckState + Check3D14.CheckState + Check3D15.CheckState = 0 Then
                    Frame1.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                Else
                    Frame1.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
                End If
            End If
        End If
    End Sub
    Private Sub Check3D10_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check3D10.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        ' F1 help for Check3D10 is handled the same way as for every other box.
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
        End If


    End Sub
    'UPGRADE_WARNING: Event Check3D11.MouseEnter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub Check3D11_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check3D11.MouseEnter
        On Error Resume Next
        ' Check3D11 to Check3D13 use the PriorityClass help key.
        HelpID = "PriorityClass"
    End Sub
    ''' <summary>
    ''' Check3D11 to 13 and Check3D16 to 19 act as one single-choice group shown in Frame3. Checking
    ''' Check3D11 unchecks the other six.
    ''' </summary>
    Private Sub Check3D11_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check3D11.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = CShort(System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift)
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        On Error Resume Next
        If Not ECOeditMode Then
            ' Check3D11 is reset from checkarray(11) when editing is off.
            Check3D11.CheckState = CType(checkarray(11), CheckState)
        Else
            chgmade = True : mnuSave.Text = "Save and &Exit"
            ' Only a check clears the rest. Unchecking Check3D11 can leave the whole group empty,
            ' and the color test below then shows that.
            If Check3D11.CheckState = 1 Then
                Check3D12.CheckState = 0
                Check3D13.CheckState = 0
                Check3D16.CheckState = 0
                Check3D17.CheckState = 0
                Check3D18.CheckState = 0
                Check3D19.CheckState = 0
            End If
            If ECOeditMode Then
                ' Example: with Check3D12 set, clicking Check3D11 makes it 1 and clears Check3D12,
                ' so the sum is 1 and Frame3 shows &H8000.
                If Check3D11.CheckState + Check3D12.CheckState + Check3D13.CheckState + Check3D16.CheckState + Check3D17.CheckState + Check3D18.CheckState + Check3D19.CheckState = 0 Then
                    Frame3.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                Else
                    Frame3.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
                End If
            End If
        End If
    End Sub
    Private Sub Check3D11_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check3D11.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        ' Releasing F1 over Check3D11 triggers LaunchUserHelp.
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
        End If


    End Sub
    'UPGRADE_WARNING: Event Check3D12.MouseEnter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub Check3D12_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check3D12.MouseEnter
        On Error Resume Next
        ' Hovering any priority box sets the same help key.
        HelpID = "PriorityClass"
    End Sub
    ''' <summary>
    ''' Same single-choice rule as Check3D11, except that Check3D12 is the box kept and the other
    ''' six are cleared.
    ''' </summary>
    Private Sub Check3D12_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check3D12.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = CShort(System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift)
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        On Error Resume Next
        If Not ECOeditMode Then
            ' Check3D12 is restored from checkarray(12) when the record is not being edited.
            Check3D12.CheckState = CType(checkarray(12), CheckState)
        Else
            chgmade = True : mnuSave.Text = "Save and &Exit"
            If Check3D12.CheckState = 1 Then
                Check3D11.CheckState = 0
                Check3D13.CheckState = 0
                Check3D16.CheckState = 0
                Check3D17.CheckState = 0
                Check3D18.CheckState = 0
                Check3D19.CheckState = 0
            End If
            If ECOeditMode Then
                ' After the clearing, at most one box in the group is checked, so this sum is 0 or
                ' 1.
                If Check3D11.CheckState + Check3D12.CheckState + Check3D13.CheckState + Check3D16.CheckState + Check3D17.CheckState + Check3D18.CheckState + Check3D19.CheckState = 0 Then
                    Frame3.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                Else
                    Frame3.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
                End If
            End If
        End If
    End Sub
    Private Sub Check3D12_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check3D12.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        ' F1 help for Check3D12.
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
        End If


    End Sub
    'UPGRADE_WARNING: Event Check3D13.MouseEnter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub Check3D13_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check3D13.MouseEnter
        On Error Resume Next
        ' Priority help key for Check3D13.
        HelpID = "PriorityClass"
    End Sub
    ''' <summary>
    ''' Checking Check3D13 keeps it as the only choice in Frame3's group and unchecks Check3D11, 12
    ''' and 16 to 19.
    ''' </summary>
    Private Sub Check3D13_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check3D13.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = CShort(System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift)
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        On Error Resume Next
        If Not ECOeditMode Then
            ' The read-only view restores Check3D13 from checkarray(13).
            Check3D13.CheckState = CType(checkarray(13), CheckState)
        Else
            chgmade = True : mnuSave.Text = "Save and &Exit"
            If Check3D13.CheckState = 1 Then
                Check3D11.CheckState = 0
                Check3D12.CheckState = 0
                Check3D16.CheckState = 0
                Check3D17.CheckState = 0
                Check3D18.CheckState = 0
                Check3D19.CheckState = 0
            End If
            If ECOeditMode Then
                ' When the group is empty, Frame3 shows &HFF until one box is checked again.
                If Check3D11.CheckState + Check3D12.CheckState + Check3D13.CheckState + Check3D16.CheckState + Check3D17.CheckState + Check3D18.CheckState + Check3D19.CheckState = 0 Then
                    Frame3.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                Else
                    Frame3.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
                End If
            End If
        End If
    End Sub
    Private Sub Check3D13_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check3D13.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
        End If


    End Sub
    'UPGRADE_WARNING: Event Check3D14.MouseEnter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub Check3D14_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check3D14.MouseEnter
        On Error Resume Next
        ' Check3D14 belongs to the effect-of-change help topic, even though its number sits after
        ' the priority boxes.
        HelpID = "EffectOfChange"
    End Sub
    ''' <summary>
    ''' Check3D14 is part of Frame1's free-combination group, not of the Check3D11 to 13 priority
    ''' group beside it in numbering.
    ''' </summary>
    Private Sub Check3D14_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check3D14.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = CShort(System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift)
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        On Error Resume Next
        If Not ECOeditMode Then
            ' Check3D14 reads slot 14 of checkarray when editing is off.
            Check3D14.CheckState = CType(checkarray(14), CheckState)
        Else
            chgmade = True : mnuSave.Text = "Save and &Exit"
            If ECOeditMode Then
                ' The seven-box sum for Frame1 is the same one used in every Frame1 handler.
                If Check3D6.CheckState + Check3D7.CheckState + Check3D8.CheckState + Check3D9.CheckState + Check3D10.CheckState + Check3D14.CheckState + Check3D15.CheckState = 0 Then
                    Frame1.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                Else
                    Frame1.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
                End If
            End If
        End If
    End Sub
    Private Sub Check3D14_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check3D14.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        ' F1 released over Check3D14 calls LaunchUserHelp.
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
        End If


    End Sub
    'UPGRADE_WARNING: Event Check3D15.MouseEnter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub Check3D15_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check3D15.MouseEnter
        On Error Resume Next
        ' Check3D15 uses the EffectOfChange help key.
        HelpID = "EffectOfChange"
    End Sub
    ''' <summary>
    ''' Check3D15 changes nothing else when clicked. It marks the record edited and recolors Frame1.
    ''' </summary>
    Private Sub Check3D15_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check3D15.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = CShort(System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift)
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        On Error Resume Next
        If Not ECOeditMode Then
            ' checkarray(15) supplies Check3D15's state in the read-only view.
            Check3D15.CheckState = CType(checkarray(15), CheckState)
        Else
            chgmade = True : mnuSave.Text = "Save and &Exit"
            If ECOeditMode Then
                If Check3D6.CheckState + Check3D7.CheckState + Check3D8.CheckState + Check3D9.CheckState + Check3D10.CheckState + Check3D14.CheckState + Check3D15.CheckState = 0 Then
                    Frame1.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                Else
                    Frame1.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
                End If
            End If
        End If
    End Sub
    Private Sub Check3D15_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check3D15.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        ' F1 help for Check3D15.
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
        End If


    End Sub
    'UPGRADE_WARNING: Event Check3D2.MouseEnter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub Check3D2_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check3D2.MouseEnter
        On Error Resume Next
        ' Action-required help key for Check3D2.
        HelpID = "ActionRequiredBy"
    End Sub
    ''' <summary>
    ''' Behaves like Check3D1's handler: it clears chkNoAction, flags the change and recolors
    ''' Frame2.
    ''' </summary>
    Private Sub Check3D2_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check3D2.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = CShort(System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift)
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        On Error Resume Next
        If Not ECOeditMode Then
            ' checkarray(2) holds Check3D2's state for the read-only view.
            Check3D2.CheckState = CType(checkarray(2), CheckState)
        Else
            ' Clearing chkNoAction comes before the sum below, so the sum never counts a no-action
            ' choice that was just dropped.
            chkNoAction.CheckState = 0
            chgmade = True : mnuSave.Text = "Save and &Exit"
            If ECOeditMode Then
                If Check3D1.CheckState + Check3D2.CheckState + Check3D3.CheckState + Check3D4.CheckState + Check3D5.CheckState + chkNoAction.CheckState = 0 Then
                    Frame2.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                Else
                    Frame2.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
                End If
            End If
        End If
    End Sub
    Private Sub Check3D2_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check3D2.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        ' F1 help for Check3D2.
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
        End If


    End Sub
    'UPGRADE_WARNING: Event Check3D3.MouseEnter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub Check3D3_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check3D3.MouseEnter
        On Error Resume Next
        ' Check3D3 uses the action-required help key.
        HelpID = "ActionRequiredBy"
    End Sub
    Private Sub Check3D3_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check3D3.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = CShort(System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift)
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        On Error Resume Next
        If Not ECOeditMode Then
            ' Check3D3 is restored from checkarray(3) when editing is off.
            Check3D3.CheckState = CType(checkarray(3), CheckState)
        Else
            chkNoAction.CheckState = 0
            chgmade = True : mnuSave.Text = "Save and &Exit"
            If ECOeditMode Then
                ' The six-term sum of Frame2 includes chkNoAction, matching the other
                ' action-required handlers.
                If Check3D1.CheckState + Check3D2.CheckState + Check3D3.CheckState + Check3D4.CheckState + Check3D5.CheckState + chkNoAction.CheckState = 0 Then
                    Frame2.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                Else
                    Frame2.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
                End If
            End If
        End If
    End Sub
    Private Sub Check3D3_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check3D3.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
        End If


    End Sub
    'UPGRADE_WARNING: Event Check3D4.MouseEnter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub Check3D4_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check3D4.MouseEnter
        On Error Resume Next
        ' Check3D4 uses the action-required help key.
        HelpID = "ActionRequiredBy"
    End Sub
    Private Sub Check3D4_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check3D4.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = CShort(System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift)
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        On Error Resume Next
        If Not ECOeditMode Then
            ' Check3D4 is reset from checkarray(4) in the read-only view.
            Check3D4.CheckState = CType(checkarray(4), CheckState)
        Else
            ' As with the other action-required boxes, any click on Check3D4 clears chkNoAction.
            chkNoAction.CheckState = 0
            chgmade = True : mnuSave.Text = "Save and &Exit"
            If ECOeditMode Then
                If Check3D1.CheckState + Check3D2.CheckState + Check3D3.CheckState + Check3D4.CheckState + Check3D5.CheckState + chkNoAction.CheckState = 0 Then
                    Frame2.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                Else
                    Frame2.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
                End If
            End If
        End If
    End Sub
    Private Sub Check3D4_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check3D4.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
        End If


    End Sub
    'UPGRADE_WARNING: Event Check3D5.MouseEnter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub Check3D5_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check3D5.MouseEnter
        On Error Resume Next
        ' Check3D5 uses the action-required help key.
        HelpID = "ActionRequiredBy"
    End Sub
    Private Sub Check3D5_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check3D5.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = CShort(System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift)
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        On Error Resume Next
        If Not ECOeditMode Then
            ' checkarray(5) restores Check3D5 when editing is off.
            Check3D5.CheckState = CType(checkarray(5), CheckState)
        Else
            chkNoAction.CheckState = 0
            chgmade = True : mnuSave.Text = "Save and &Exit"
            If ECOeditMode Then
                ' Example: Check3D5 checked and the rest of Frame2 clear gives a sum of 1, so
                ' Frame2 shows &H8000.
                If Check3D1.CheckState + Check3D2.CheckState + Check3D3.CheckState + Check3D4.CheckState + Check3D5.CheckState + chkNoAction.CheckState = 0 Then
                    Frame2.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                Else
                    Frame2.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
                End If
            End If
        End If
    End Sub
    Private Sub Check3D5_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check3D5.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
        End If


    End Sub
    'UPGRADE_WARNING: Event Check3D6.MouseEnter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub Check3D6_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check3D6.MouseEnter
        On Error Resume Next
        ' Check3D6 uses the effect-of-change help key.
        HelpID = "EffectOfChange"
    End Sub
    Private Sub Check3D6_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check3D6.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = CShort(System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift)
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        On Error Resume Next
        If Not ECOeditMode Then
            ' Check3D6 is restored from checkarray(6) when not editing.
            Check3D6.CheckState = CType(checkarray(6), CheckState)
        Else
            chgmade = True : mnuSave.Text = "Save and &Exit"
            If ECOeditMode Then
                ' Frame1's color depends on the whole group, not just on Check3D6, so it stays
                ' &H8000 while any other member is still checked.
                If Check3D6.CheckState + Check3D7.CheckState + Check3D8.CheckState + Check3D9.CheckState + Check3D10.CheckState + Check3D14.CheckState + Check3D15.CheckState = 0 Then
                    Frame1.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                Else
                    Frame1.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
                End If
            End If
        End If
    End Sub
    Private Sub Check3D6_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check3D6.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
        End If

    End Sub
    'UPGRADE_WARNING: Event Check3D7.MouseEnter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub Check3D7_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check3D7.MouseEnter
        On Error Resume Next
        ' Effect-of-change help key for Check3D7.
        HelpID = "EffectOfChange"
    End Sub
    Private Sub Check3D7_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check3D7.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = CShort(System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift)
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        On Error Resume Next
        If Not ECOeditMode Then
            ' checkarray(7) supplies Check3D7's state when not editing.
            Check3D7.CheckState = CType(checkarray(7), CheckState)
        Else
            chgmade = True : mnuSave.Text = "Save and &Exit"
            If ECOeditMode Then
                If Check3D6.CheckState + Check3D7.CheckState + Check3D8.CheckState + Check3D9.CheckState + Check3D10.CheckState + Check3D14.CheckState + Check3D15.CheckState = 0 Then
                    Frame1.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                Else
                    Frame1.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
                End If
            End If
        End If
    End Sub
    Private Sub Check3D7_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check3D7.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
        End If

    End Sub
    ''' <summary>
    ''' F1 help for Check3D8, handled like the other boxes.
    ''' </summary>
    Private Sub Check3D8_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check3D8.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
        End If


    End Sub
    'UPGRADE_WARNING: Event Check3D8.MouseEnter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub Check3D8_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check3D8.MouseEnter
        On Error Resume Next
        ' Check3D8 uses the effect-of-change help key.
        HelpID = "EffectOfChange"
    End Sub
    Private Sub Check3D8_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check3D8.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = CShort(System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift)
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        On Error Resume Next
        If Not ECOeditMode Then
            ' Check3D8 is reset from checkarray(8) outside edit mode.
            Check3D8.CheckState = CType(checkarray(8), CheckState)
        Else
            chgmade = True : mnuSave.Text = "Save and &Exit"
            If ECOeditMode Then
                If Check3D6.CheckState + Check3D7.CheckState + Check3D8.CheckState + Check3D9.CheckState + Check3D10.CheckState + Check3D14.CheckState + Check3D15.CheckState = 0 Then
                    Frame1.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                Else
                    Frame1.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
                End If
            End If
        End If
    End Sub
    'UPGRADE_WARNING: Event Check3D9.MouseEnter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub Check3D9_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check3D9.MouseEnter
        On Error Resume Next
        ' Check3D9 uses the effect-of-change help key.
        HelpID = "EffectOfChange"
    End Sub
    Private Sub Check3D9_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check3D9.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = CShort(System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift)
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        On Error Resume Next
        If Not ECOeditMode Then
            ' checkarray(9) restores Check3D9 outside edit mode.
            Check3D9.CheckState = CType(checkarray(9), CheckState)
        Else
            chgmade = True : mnuSave.Text = "Save and &Exit"
            If ECOeditMode Then
                ' Same Frame1 sum as Check3D6 to Check3D8, Check3D10, Check3D14 and Check3D15.
                If Check3D6.CheckState + Check3D7.CheckState + Check3D8.CheckState + Check3D9.CheckState + Check3D10.CheckState + Check3D14.CheckState + Check3D15.CheckState = 0 Then
                    Frame1.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                Else
                    Frame1.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
                End If
            End If
        End If
    End Sub
    Private Sub Check3D9_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check3D9.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
        End If


    End Sub
    'UPGRADE_WARNING: Event Check4.MouseEnter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub Check4_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check4.MouseEnter
        On Error Resume Next
        ' Check4 uses the stock-disposition help key.
        HelpID = "StockDisposition"
    End Sub
    ''' <summary>
    ''' Checking Check4 unchecks only Check5, so Check4 can sit beside Check1, Check3 or Check6. It
    ''' also asks the user to describe the safety stock level change.
    ''' </summary>
    Private Sub Check4_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check4.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = CShort(System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift)
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        On Error Resume Next
        If Not ECOeditMode Then
            ' Check4 is restored from checkarray(19) when editing is off.
            Check4.CheckState = CType(checkarray(19), CheckState)
        Else
            chgmade = True : mnuSave.Text = "Save and &Exit"
            If Check4.CheckState = 1 Then
                Check5.CheckState = 0
                ' MsgBox is modal, so Text1 is prepared only after the user closes the message.
                MsgBox("Give details of safety stock level change in 'Description of changes'.")

                ' CRLF is appended so the new details start after any text already present.
                Text1.Text = Text1.Text & CRLF
                ' Setting SelectionStart to the new length puts the caret after the last
                ' character, so the user's typing goes at the end.
                Text1.SelectionStart = Len(Text1.Text)
                ' Focus moves to Text1 so the user can type the details straight away.
                Text1.Focus()
            End If
            If ECOeditMode Then
                ' Check4 is one of the five boxes counted for Frame4, alongside the status
                ' comparison.
                If Check1.CheckState + Check3.CheckState + Check4.CheckState + Check5.CheckState + Check6.CheckState = 0 And cmbDispStat.Text = lblOldStatus.Text Then
                    Frame4.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                Else
                    Frame4.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
                End If
            End If
        End If
    End Sub
    Private Sub Check4_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check4.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
        End If


    End Sub
    'UPGRADE_WARNING: Event Check5.MouseEnter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub Check5_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check5.MouseEnter
        On Error Resume Next
        ' Check5 uses the stock-disposition help key.
        HelpID = "StockDisposition"
    End Sub
    ''' <summary>
    ''' Check5 excludes every other stock-disposition box: checking it clears Check1, Check3, Check4
    ''' and Check6.
    ''' </summary>
    Private Sub Check5_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check5.MouseUp
        Dim Button As Short = eventArgs.Button \ &H100000
        Dim Shift As Short = CShort(System.Windows.Forms.Control.ModifierKeys And System.Windows.Forms.Keys.Shift)
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        On Error Resume Next
        If Not ECOeditMode Then
            ' In the read-only view Check5 is restored from checkarray(20).
            Check5.CheckState = CType(checkarray(20), CheckState)
        Else
            chgmade = True : mnuSave.Text = "Save and &Exit"
            ' Only checking Check5 clears the others. Unchecking it leaves them unchanged.
            If Check5.CheckState = 1 Then
                Check3.CheckState = 0
                Check4.CheckState = 0
                Check1.CheckState = 0
                Check6.CheckState = 0
            End If
            If ECOeditMode Then
                ' With Check5 just checked the sum is exactly 1, so Frame4 shows &H8000 whatever
                ' the status combo holds.
                If Check1.CheckState + Check3.CheckState + Check4.CheckState + Check5.CheckState + Check6.CheckState = 0 And cmbDispStat.Text = lblOldStatus.Text Then
                    Frame4.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                Else
                    Frame4.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
                End If
            End If
        End If
    End Sub
    Private Sub Check5_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check5.KeyUp
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            ' F1 over Check5 calls LaunchUserHelp.
            LaunchUserHelp()

        End If


    End Sub
    'UPGRADE_WARNING: Event Check6.MouseEnter may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub Check6_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check6.MouseEnter
        On Error Resume Next
        ' Hovering Check6 also points HelpID at the stock-disposition help key.
        HelpID = "StockDisposition"
    End Sub


End Class
