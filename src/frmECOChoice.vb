' Lets the user pick which kind of ECO to start, shows a preview of that kind as a set of
' controls, and then opens frmECO. Load disables frmPDM and frmDocs and resets the inputs. The
' option checkboxes' MouseUp handlers keep at most one option checked, draw its preview and set
' imagelocked; the MouseEnter/MouseLeave handlers on each option's panel, checkbox and labels show
' a temporary preview only while imagelocked is False. cmdExit_Click maps the checked option to
' the global ECOType (1, 2, 4, 7 or 8), calling CheckPassword first for a design change when
' ECOSecAuthReq is 1, then opens frmECO and closes this form. Cancel re-enables the other forms
' and closes.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Friend Class frmECOChoice
    Inherits System.Windows.Forms.Form
    Dim SmHeight As Integer
    ''' <summary>
    ''' When True, an option has been checked and its preview stays fixed; hover handlers only draw
    ''' or clear previews while it is False.
    ''' </summary>
    Dim imagelocked As Boolean

    ''' <summary>
    ''' Looks up the typed approver name and the password buffered in lblPass in frmNull.lstPass,
    ''' and returns True only for a matching entry whose authority value has the tested flag and
    ''' whose name differs from UserName. As a side effect it leaves the global ECOApprover holding
    ''' the name of the last entry parsed.
    ''' </summary>
    Private Function CheckPassword() As Boolean
        On Error Resume Next
        Dim i As Integer, ItemData As String, Pass As String, Auth As Integer
        ' Every failure path returns False, empties the name, password box and lblPass buffer, and
        ' puts focus back on txtName so the user can retry.
        CheckPassword = False
        ' Each entry is read as name, password and authority value, each followed by TB. For
        ' example, an entry built as "JONES" & TB & "pw1" & TB & "8200" & TB yields ECOApprover
        ' "JONES", Pass "pw1" and Auth 8200.
        For i = 0 To frmNull.lstPass.Items.Count - 1
            ItemData = frmNull.lstPass.Items(i).ToString
            ' If TB is missing, InStr returns 0 and Left gets a length of -1, which raises an
            ' error. On Error Resume Next then skips the whole assignment, so the variable keeps
            ' its previous value.
            ECOApprover = VB.Left(ItemData, InStr(ItemData, TB) - 1)
            ' Drops the field just read and its delimiter, so the next Left call starts at the
            ' following field.
            ItemData = VB.Right(ItemData, Len(ItemData) - InStr(ItemData, TB))
            Pass = VB.Left(ItemData, InStr(ItemData, TB) - 1)
            ItemData = VB.Right(ItemData, Len(ItemData) - InStr(ItemData, TB))
            ' Val turns the leading digits into a number, so a non-numeric field gives 0, which
            ' fails the flag test below.
            Auth = Val(VB.Left(ItemData, InStr(ItemData, TB) - 1))
            ' Compares against lblPass rather than txtPassword, because the box shows only
            ' asterisks and txtPassword_KeyPress builds the real keystrokes in lblPass. Both sides
            ' are trimmed, so surrounding spaces are ignored.
            If Trim(txtName.Text) = Trim(ECOApprover) And Trim(lblPass.Text) = Trim(Pass) Then
                ' This test is neither trimmed nor case-folded, unlike the match above. An
                ' approver who is the ECO's author is refused even with valid credentials.
                If ECOApprover = UserName Then
                    MsgBox("Approver can't be same person as author of ECO.")
                    txtName.Text = ""
                    txtPassword.Text = ""
                    lblPass.Text = ""
                    txtName.Focus()
                    Exit Function
                End If
                ' Tests a single bit of the authority value. For example, 8200 (8192 + 8) passes,
                ' while 4096 or 8191 fails. The search stops at the first entry whose name and
                ' password both match, so a later duplicate entry is never consulted.
                If (Auth And 8192) = 8192 Then
                    CheckPassword = True
                    Exit Function
                Else
                    ' Begin is re-enabled so that the user can try a different approver.
                    cmdExit.Enabled = True
                    MsgBox("Approver not authorized to write ECOs.")
                    txtName.Text = ""
                    txtPassword.Text = ""
                    lblPass.Text = ""
                    txtName.Focus()
                    Exit Function
                End If
            End If
            ' Lets the message loop run between entries so the form keeps painting while a long
            ' list is scanned.
            System.Windows.Forms.Application.DoEvents()
        Next
        ' Reached only when no entry matched both the name and the password.
        MsgBox("Name/Password not recognized.")
        txtName.Text = ""
        txtPassword.Text = ""
        lblPass.Text = ""
        txtName.Focus()
    End Function

    ''' <summary>
    ''' Key code 112 is F1. Every KeyUp handler on this form calls LaunchUserHelp for it and ignores
    ''' all other keys.
    ''' </summary>
    Private Sub Check1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check1.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = 112 Then
            LaunchUserHelp()
        End If
    End Sub
    ''' <summary>
    ''' Each MouseMove handler only stores a help topic key in the global HelpID and changes nothing
    ''' else.
    ''' </summary>
    Private Sub Check1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check1.MouseMove
        On Error Resume Next
        HelpID = "ApplyProdTree"
    End Sub
    ''' <summary>
    ''' Check1 to Check4 act as one exclusive group. Checking one clears the other three, while
    ''' unchecking one leaves none checked, which cmdExit_Click refuses for a design-change ECO.
    ''' </summary>
    Private Sub Check1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check1.MouseUp
        On Error Resume Next
        If Check1.CheckState = 1 Then
            Check2.CheckState = 0
            Check3.CheckState = 0
            Check4.CheckState = 0
        End If
    End Sub
    Private Sub Check2_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check2.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = 112 Then
            LaunchUserHelp()
        End If
    End Sub
    Private Sub Check2_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check2.MouseMove
        On Error Resume Next
        HelpID = "ApplyCategory"
    End Sub
    ''' <summary>
    ''' Same exclusive-group rule as Check1_MouseUp, keyed on Check2.
    ''' </summary>
    Private Sub Check2_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check2.MouseUp
        On Error Resume Next
        If Check2.CheckState = 1 Then
            Check1.CheckState = 0
            Check3.CheckState = 0
            Check4.CheckState = 0
        End If
    End Sub
    Private Sub Check3_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check3.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = 112 Then
            LaunchUserHelp()
        End If
    End Sub
    Private Sub Check3_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check3.MouseMove
        On Error Resume Next
        HelpID = "ApplyAllCategories"
    End Sub
    ''' <summary>
    ''' Same exclusive-group rule, keyed on Check3.
    ''' </summary>
    Private Sub Check3_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check3.MouseUp
        On Error Resume Next
        If Check3.CheckState = 1 Then
            Check2.CheckState = 0
            Check1.CheckState = 0
            Check4.CheckState = 0
        End If
    End Sub
    Private Sub Check4_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check4.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = 112 Then
            LaunchUserHelp()
        End If
    End Sub
    Private Sub Check4_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check4.MouseMove
        On Error Resume Next
        HelpID = "ApplyAllBOMTrees"
    End Sub
    ''' <summary>
    ''' Same exclusive-group rule, keyed on Check4.
    ''' </summary>
    Private Sub Check4_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check4.MouseUp
        On Error Resume Next
        If Check4.CheckState = 1 Then
            Check1.CheckState = 0
            Check2.CheckState = 0
            Check3.CheckState = 0
        End If
    End Sub

    Private Sub chkCorrection_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkCorrection.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = 112 Then
            LaunchUserHelp()
        End If
    End Sub

    ''' <summary>
    ''' Shows the one-level preview while hovering, but only until an option is locked in.
    ''' chkCorrection_MouseLeave clears it again.
    ''' </summary>
    Private Sub chkCorrection_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCorrection.MouseEnter
        If Not imagelocked Then
            SetFor1Level()
        End If
    End Sub

    Private Sub chkCorrection_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkCorrection.MouseMove
        On Error Resume Next
        HelpID = "OpenDocCorECO"
    End Sub
    ''' <summary>
    ''' Runs after the click has toggled the box, so CheckState here is the new state. Assigning
    ''' False to the other four boxes converts to 0 (Unchecked), and the design-only panel is
    ''' hidden, so afterwards either this option alone or nothing is selected.
    ''' </summary>
    Private Sub chkCorrection_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkCorrection.MouseUp
        On Error Resume Next
        PanelECOChoice.Visible = False
        chkDesign.CheckState = False
        chkCorrectionPlus1.CheckState = False
        chkNOLEVEL.CheckState = False
        chkPNsub.CheckState = False
        ' When checked, this enables Begin and pins the one-level preview through imagelocked.
        ' When unchecked, Begin is disabled and hover previews resume.
        If chkCorrection.CheckState = 1 Then
            cmdExit.Enabled = True
            ClearECOimage()
            SetFor1Level()
            imagelocked = True
        Else
            cmdExit.Enabled = False
            imagelocked = False
        End If
    End Sub
    Private Sub chkDesign_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkDesign.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = 112 Then
            LaunchUserHelp()
        End If
    End Sub
    Private Sub chkDesign_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkDesign.MouseMove
        On Error Resume Next
        HelpID = "OpenDesChgECO"
    End Sub
    ''' <summary>
    ''' Design changes are the only option that reveals PanelECOChoice, with its scope boxes and
    ''' approver fields.
    ''' </summary>
    Private Sub chkDesign_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkDesign.MouseUp
        On Error Resume Next
        ' All four tested boxes are clear only when the design box itself was just unchecked,
        ' because checking any other option clears the design box. In that case Begin is disabled,
        ' the panel is hidden and hover previews come back.
        If chkDesign.CheckState = 0 And chkCorrection.CheckState = 0 And _
                chkPNsub.CheckState = 0 And chkNOLEVEL.CheckState = 0 Then
            cmdExit.Enabled = False
            PanelECOChoice.Visible = False
            imagelocked = False
            Exit Sub
        End If
        chkCorrection.CheckState = 0
        chkCorrectionPlus1.CheckState = 0
        chkNOLEVEL.CheckState = 0
        chkPNsub.CheckState = 0
        ' Without IncludeRev, the scope boxes are hidden and Check4 is forced on, so the scope
        ' test in cmdExit_Click passes. The panel appears only when approver sign-off is required.
        If IncludeRev = False Then
            Label6.Visible = False
            Check1.Visible = False
            Check2.Visible = False
            Check3.Visible = False
            Check4.Visible = False
            Check4.CheckState = 1
            If ECOSecAuthReq = 1 Then
                PanelECOChoice.Visible = True
                Label1.Visible = True
                Label2.Visible = True
                Label3.Visible = True
                txtName.Visible = True
                txtPassword.Visible = True
            End If
        Else
            ' With IncludeRev, all four scope boxes are offered, with Check4 as the default.
            PanelECOChoice.Visible = True
            Label6.Visible = True
            Check1.Visible = True
            Check2.Visible = True
            Check3.Visible = True
            Check4.Visible = True
            Check4.CheckState = 1
            ' When the uppercased company name contains either token, the default scope moves from
            ' Check4 to Check1.
            If InStr(UCase(CmpnyNm), "EVBEFEN") > 0 Or InStr(UCase(CmpnyNm), "QUAMEBEX") > 0 Then
                Check1.CheckState = 1
                Check4.CheckState = 0
            End If
            'check if supervisor sing off reqd
            If ECOSecAuthReq = 1 Then
                Label1.Visible = True
                Label2.Visible = True
                Label3.Visible = True
                txtName.Visible = True
                txtPassword.Visible = True
            Else
                Label1.Visible = False
                Label2.Visible = False
                Label3.Visible = False
                txtName.Visible = False
                txtPassword.Visible = False
            End If
        End If
        ' The all-levels preview is drawn and locked whichever branch ran above.
        ClearECOimage()
        SetForAllLevels()
        imagelocked = True
        cmdExit.Enabled = True
        ' Focus goes to cmdExit first and then to txtName. Focus has no effect on a hidden
        ' control, so when the approver fields are hidden the button keeps focus.
        cmdExit.Focus()
        txtName.Focus()
    End Sub
    Private Sub cmdCancel_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmdCancel.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = 112 Then
            LaunchUserHelp()
        End If
    End Sub
    ''' <summary>
    ''' Undoes what Load set up: it clears NewECO, re-enables the two forms that Load disabled,
    ''' resets frmDocs' buttons and the mnuNewDoc check, and replays frmDocs.TreeView_MouseUp with a
    ''' synthetic event that has no button and a zero position, all before closing.
    ''' </summary>
    Private Sub cmdCancel_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles cmdCancel.MouseClick
        On Error Resume Next
        NewECO = False
        frmPDM.Enabled = True
        frmDocs.Enabled = True
        frmDocs.clearbuttons()
        frmDocs.mnuNewDoc.Checked = False
        frmDocs.TreeView_MouseUp(Nothing, New System.Windows.Forms.MouseEventArgs(MouseButtons.None, 0, 0, 0, 0))
        Me.Close()
    End Sub
    Private Sub cmdCancel_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdCancel.MouseMove
        On Error Resume Next
        HelpID = "OpenECO"

    End Sub
    Private Sub cmdExit_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmdExit.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = 112 Then
            LaunchUserHelp()
        End If
    End Sub
    Private Sub cmdExit_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdExit.MouseMove
        On Error Resume Next
        HelpID = "OpenECO"
    End Sub

    ''' <summary>
    ''' Resets every input and the preview each time the form loads, and disables frmPDM and
    ''' frmDocs.
    ''' </summary>
    Private Sub frmECOChoice_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        Dim Offset As Integer
        initializeform(Me)

        ClearECOimage()
        ' Fixed height. The choice panel is placed at top 66 and left 7 and stays hidden until a
        ' design change is chosen.
        Me.Height = 322
        imagelocked = False

        PanelECOChoice.Visible = False
        PanelECOChoice.Top = 66
        PanelECOChoice.Left = 7
        frmDocs.clearbuttons()
        ' Only cmdCancel_MouseClick re-enables these two forms; cmdExit_Click does not.
        frmPDM.Enabled = False
        frmDocs.Enabled = False
        Text = CmpnyECOname & " Choices"

        ' lblPass holds the actual password characters, so it is cleared together with the visible
        ' boxes.
        lblPass.Text = ""
        txtName.Text = ""
        txtPassword.Text = ""
        Check1.CheckState = 0
        Check2.CheckState = 0
        Check3.CheckState = 0
        Check4.CheckState = 0
        ' With no current category, Check4 is the only scope box that can be chosen.
        If CurrentCategory = "" Then
            Check1.Enabled = False
            Check2.Enabled = False
            Check3.Enabled = False
        Else
            Check1.Enabled = True
            Check2.Enabled = True
            Check3.Enabled = True
        End If
        cmdCancel.Text = "Cancel " & CmpnyECOname
        cmdExit.Text = "Begin " & CmpnyECOname

        PanelALLLEVEL.Visible = True
        ' Each option panel, its checkbox and its captions take the same status color, so they
        ' read as one block.
        PanelALLLEVEL.BackColor = GetStatColor("OK")
        chkDesign.BackColor = PanelALLLEVEL.BackColor
        Label4.BackColor = PanelALLLEVEL.BackColor

        PanelDocCor.Visible = True
        PanelDocCor.BackColor = PanelALLLEVEL.BackColor
        chkCorrection.BackColor = PanelALLLEVEL.BackColor
        Label5.BackColor = PanelALLLEVEL.BackColor
        PanelDocCorPlusOneUp.Visible = True
        PanelDocCorPlusOneUp.BackColor = PanelALLLEVEL.BackColor
        chkCorrectionPlus1.BackColor = PanelALLLEVEL.BackColor
        Label15.BackColor = PanelALLLEVEL.BackColor
        PanelPNsub.BackColor = PanelALLLEVEL.BackColor

        lblDC.BackColor = PanelALLLEVEL.BackColor
        lblDR.BackColor = PanelALLLEVEL.BackColor
        LblDRP.BackColor = PanelALLLEVEL.BackColor

        lblPS.BackColor = PanelALLLEVEL.BackColor

        ' For example, a PanelDocCor.Top of 200 gives 298, or 336 when the no-level panel is
        ' shown.
        Offset = PanelDocCor.Top + 98

        If ShowNOLEVELECO = True Then
            PanelNOLEVEL.Visible = True
            PanelNOLEVEL.BackColor = PanelALLLEVEL.BackColor
            chkNOLEVEL.BackColor = PanelNOLEVEL.BackColor
            Label8.BackColor = PanelNOLEVEL.BackColor

            lblTC.BackColor = PanelNOLEVEL.BackColor
            Offset = Offset + 38
        Else
            ' When ShowNOLEVELECO is off, the no-level panel is disabled rather than hidden; its
            ' visibility stays as designed.
            PanelNOLEVEL.Enabled = False
        End If
        'Check company and if so make default a 1 level
        If InStr(UCase(CmpnyNm), "EVBEFEN") > 0 Or InStr(UCase(CmpnyNm), "QUAMEBEX") > 0 Then
            ' Setting Checked in code raises no MouseUp, so the one-level preview and the lock are
            ' applied here directly.
            chkCorrection.Checked = True
            SetFor1Level()
            imagelocked = True
        End If
        ' Begin is enabled even when no option is checked. cmdExit_Click then answers with the
        ' "Make a choice or CANCEL." message.
        cmdExit.Enabled = True
    End Sub
    Private Sub Label1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseMove
        On Error Resume Next
        HelpID = "OpenDesChgECO"
    End Sub
    Private Sub Label2_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseMove
        On Error Resume Next
        HelpID = "OpenDesChgECO"
    End Sub
    Private Sub Label3_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseMove
        On Error Resume Next
        HelpID = "OpenDesChgECO"
    End Sub
    ''' <summary>
    ''' Enter or Tab moves to the password box and empties it. Any other character is uppercased
    ''' before it reaches the box, so a typed "j" appears as "J".
    ''' </summary>
    Private Sub txtName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtName.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If KeyAscii = 13 Or KeyAscii = 9 Then
            txtPassword.Text = ""
            txtPassword.Focus()
        Else
            KeyAscii = AscW(UCase(ChrW(KeyAscii)))
        End If

        eventArgs.KeyChar = ChrW(KeyAscii)
        ' A zero key code is swallowed rather than inserted.
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub txtName_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtName.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = 112 Then
            LaunchUserHelp()
        End If
    End Sub
    Private Sub txtName_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtName.MouseMove
        On Error Resume Next
        HelpID = "OpenDesChgECO"
    End Sub
    ''' <summary>
    ''' The box shows an asterisk for each character, while the real text builds up in lblPass. For
    ''' example, typing "ab" leaves lblPass as "ab" and the box as "**".
    ''' </summary>
    Private Sub txtPassword_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPassword.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        On Error Resume Next
        ' Tab moves focus to Check1, and the Tab character itself is passed on unchanged.
        If KeyAscii = 9 Then
            Check1.Focus()
        ElseIf KeyAscii = 8 Then
            If Len(lblPass.Text) > 0 Then
                lblPass.Text = VB.Left(lblPass.Text, Len(lblPass.Text) - 1)
            End If
        ElseIf KeyAscii = 13 Then
            cmdExit_Click(Me, New System.Windows.Forms.KeyEventArgs(Windows.Forms.Keys.ControlKey))
        Else
            lblPass.Text = lblPass.Text & Chr(KeyAscii)
            KeyAscii = Asc("*")
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub txtPassword_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtPassword.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = 112 Then
            LaunchUserHelp()
        End If
    End Sub
    Private Sub txtPassword_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtPassword.MouseMove
        On Error Resume Next
        HelpID = "OpenDesChgECO"
    End Sub

    Private Sub chkNOLEVEL_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles chkNOLEVEL.KeyUp
        Dim KeyCode As Integer = e.KeyCode
        On Error Resume Next
        If KeyCode = 112 Then
            LaunchUserHelp()
        End If
    End Sub
    ''' <summary>
    ''' Shows the no-level preview while hovering, unless an option is already locked in.
    ''' </summary>
    Private Sub chkNOLEVEL_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNOLEVEL.MouseEnter
        If Not imagelocked Then
            SetForNoLevel()
        End If
    End Sub
    Private Sub chkNOLEVEL_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkNOLEVEL.MouseMove
        On Error Resume Next
        HelpID = "OpenDocCorECO"

    End Sub
    ''' <summary>
    ''' Same pattern as chkCorrection_MouseUp, but it pins the no-level preview and clears the other
    ''' four option boxes.
    ''' </summary>
    Private Sub chkNOLEVEL_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkNOLEVEL.MouseUp
        On Error Resume Next
        PanelECOChoice.Visible = False
        chkDesign.CheckState = False
        chkCorrection.CheckState = False
        chkCorrectionPlus1.CheckState = False
        chkPNsub.CheckState = False
        If chkNOLEVEL.CheckState = 1 Then
            cmdExit.Enabled = True
            ClearECOimage()
            SetForNoLevel()
            imagelocked = True
        Else
            cmdExit.Enabled = False
            imagelocked = False
        End If
    End Sub

    ''' <summary>
    ''' Shows the chkPNsub preview while hovering, unless an option is already locked in.
    ''' </summary>
    Private Sub chkPNsub_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPNsub.MouseEnter
        If Not imagelocked Then
            SetForPNsub()
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as chkCorrection_MouseUp, but it pins the SetForPNsub preview.
    ''' </summary>
    Private Sub chkPNsub_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkPNsub.MouseUp
        On Error Resume Next
        PanelECOChoice.Visible = False
        chkDesign.CheckState = False
        chkCorrection.CheckState = False
        chkCorrectionPlus1.CheckState = False
        chkNOLEVEL.CheckState = False
        If chkPNsub.CheckState = 1 Then
            cmdExit.Enabled = True
            ClearECOimage()
            SetForPNsub()
            imagelocked = True
        Else
            cmdExit.Enabled = False
            imagelocked = False
        End If
    End Sub

    ''' <summary>
    ''' Turns the checked option into ECOType and opens frmECO. Any failed check shows a message and
    ''' leaves this form open.
    ''' </summary>
    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        On Error Resume Next
        ' NewECO is set before any check, so it stays True even when a check below exits early.
        NewECO = True

        If chkDesign.CheckState = 1 Then
            ' Approver sign-off is checked only for design changes, and only when ECOSecAuthReq is
            ' 1.
            If ECOSecAuthReq = 1 Then
                If Not CheckPassword() Then
                    Exit Sub
                End If
            End If
            ' Catches the case where the user cleared every scope box, since their MouseUp
            ' handlers allow it.
            If Check1.CheckState = 0 And Check2.CheckState = 0 And _
                Check3.CheckState = 0 And Check4.CheckState = 0 Then
                MsgBox("Must choose a possible set of part numbers to apply " & CmpnyECOname & " to.")
                Check1.Focus()
                Exit Sub
            End If
            ' Design changes and the plus-one correction disable this form and the two others
            ' before frmECO opens. The other types leave them as they are.
            ECOType = 1
            frmPDM.Enabled = False
            frmDocs.Enabled = False
            Me.Enabled = False
        Else
            ' The non-design options are tested in a fixed order, so if several were checked,
            ' chkCorrectionPlus1 wins, then chkCorrection, chkPNsub and chkNOLEVEL.
            If chkCorrectionPlus1.CheckState = 1 Then
                ECOType = 8
                frmPDM.Enabled = False
                frmDocs.Enabled = False
                Me.Enabled = False
            ElseIf chkCorrection.CheckState = 1 Then
                ECOType = 2
            ElseIf chkPNsub.CheckState = 1 Then
                ECOType = 7
            ElseIf chkNOLEVEL.CheckState = 1 Then
                ECOType = 4
            Else
                MsgBox("Make a choice or CANCEL.")
                Exit Sub
            End If
        End If
        ' frmECO is shown, restored to a normal window and focused before this form closes, and
        ' DoEvents lets it paint first.
        frmECO.Show()
        frmECO.WindowState = FormWindowState.Normal
        frmECO.Focus()
        System.Windows.Forms.Application.DoEvents()
        ' Mono's Close does nothing on a disabled form, as types 1 and 8 left it.
        Me.Enabled = True
        Me.Close()
        System.Windows.Forms.Application.DoEvents()
    End Sub
    ''' <summary>
    ''' Sets HelpID on entering as well as previewing, since this checkbox has no MouseMove handler
    ''' here.
    ''' </summary>
    Private Sub chkCorrectionPlus1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCorrectionPlus1.MouseEnter
        On Error Resume Next
        HelpID = "OpenDocCorECO"
        If Not imagelocked Then
            SetFor2Level()
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as chkCorrection_MouseUp, but it pins the two-level preview through
    ''' SetFor2Level.
    ''' </summary>
    Private Sub chkCorrectionPlus1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkCorrectionPlus1.MouseUp
        On Error Resume Next
        PanelECOChoice.Visible = False
        chkDesign.CheckState = False
        chkCorrection.CheckState = False
        chkNOLEVEL.CheckState = False
        chkPNsub.CheckState = False
        If chkCorrectionPlus1.CheckState = 1 Then
            cmdExit.Enabled = True
            ClearECOimage()
            SetFor2Level()
            imagelocked = True
        Else
            cmdExit.Enabled = False
            imagelocked = False
        End If
    End Sub

    ''' <summary>
    ''' Hides every control that any SetFor routine shows, including the caption labels, and
    ''' restores default colors. Each SetFor routine calls it first and each MouseLeave handler
    ''' calls it to reset, so previews never mix.
    ''' </summary>
    Public Sub ClearECOimage()
        On Error Resume Next
        L10.Visible = False
        L6.Visible = False
        L8.Visible = False
        L9.Visible = False
        L14.Visible = False
        L12.Visible = False
        L19.Visible = False
        L20.Visible = False
        L11.Visible = False
        L13.Visible = False
        L21.Visible = False
        L15.Visible = False
        L23.Visible = False
        L22.Visible = False
        L25.Visible = False
        L24.Visible = False
        L26.Visible = False
        L27.Visible = False
        L31.Visible = False
        L32.Visible = False
        L33.Visible = False
        O12.Visible = False

        L5.Visible = False
        O3.Visible = False
        O5.Visible = False
        O6.Visible = False
        O4.Visible = False
        O2.Visible = False
        O1.Visible = False
        O16.Visible = False
        O14.Visible = False
        O13.Visible = False
        O15.Visible = False
        O17.Visible = False
        O18.Visible = False
        O21.Visible = False
        Label14.Visible = False
        Label12.Visible = False
        Label11.Visible = False
        Label16.Visible = False
        Label17.Visible = False
        Label18.Visible = False
        Label19.Visible = False
        Label20.Visible = False
        ' Undoes the recoloring done by SetForPNsub by copying colors back from O2 and O17, so
        ' later previews use the regular colors.
        O1.BackColor = O2.BackColor
        O1.BorderColor = O2.BackColor
        O18.BackColor = O17.BackColor
        O18.BorderColor = O17.BackColor
    End Sub
    ''' <summary>
    ''' Each option has enter/leave pairs on its panel, its checkbox and its captions, because
    ''' moving onto a child control raises MouseLeave on the panel. The child's MouseEnter then
    ''' redraws the same preview.
    ''' </summary>
    Private Sub PanelALLLEVEL_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelALLLEVEL.MouseEnter
        If Not imagelocked Then
            SetForAllLevels()
        End If
    End Sub
    Private Sub PanelALLLEVEL_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelALLLEVEL.MouseLeave
        If Not imagelocked Then
            ClearECOimage()
        End If
    End Sub

    ''' <summary>
    ''' Hover preview for the plus-one correction option, which uses the two-level drawing.
    ''' </summary>
    Private Sub PanelDocCorPlusOneUp_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelDocCorPlusOneUp.MouseEnter
        If Not imagelocked Then
            SetFor2Level()
        End If
    End Sub
    Private Sub PanelDocCorPlusOneUp_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelDocCorPlusOneUp.MouseLeave
        If Not imagelocked Then
            ClearECOimage()
        End If
    End Sub
    Private Sub PanelDocCor_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelDocCor.MouseEnter
        If Not imagelocked Then
            SetFor1Level()
        End If
    End Sub

    Private Sub PanelDocCor_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelDocCor.MouseLeave
        If Not imagelocked Then
            ClearECOimage()
        End If
    End Sub

    ''' <summary>
    ''' Hover preview for the no-level option.
    ''' </summary>
    Private Sub PanelNOLEVEL_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelNOLEVEL.MouseEnter
        On Error Resume Next
        If Not imagelocked Then
            SetForNoLevel()
        End If
    End Sub
    Private Sub PanelNOLEVEL_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelNOLEVEL.MouseLeave
        If Not imagelocked Then
            ClearECOimage()
        End If
    End Sub

    ''' <summary>
    ''' Clears first, then shows only the controls and Label19 that make up the no-level preview.
    ''' </summary>
    Public Sub SetForNoLevel()
        On Error Resume Next
        ClearECOimage()
        O1.Visible = True
        O2.Visible = True
        O4.Visible = True
        O6.Visible = True
        O5.Visible = True
        O3.Visible = True
        L9.Visible = True
        L8.Visible = True
        L10.Visible = True
        O12.Visible = True
        L5.Visible = True

        Label19.Visible = True
    End Sub
    ''' <summary>
    ''' Label17 is shared by the one-level, two-level and all-levels previews, so each rewrites its
    ''' text; here it is singular.
    ''' </summary>
    Public Sub SetFor1Level()
        On Error Resume Next
        ClearECOimage()
        O1.Visible = True
        O18.Visible = True
        O2.Visible = True
        O4.Visible = True
        O6.Visible = True
        O5.Visible = True
        O3.Visible = True
        L12.Visible = True
        L8.Visible = True
        L10.Visible = True
        L27.Visible = True
        L26.Visible = True
        O12.Visible = True
        L33.Visible = True
        Label11.Visible = True
        Label12.Visible = True
        Label16.Visible = True
        Label17.Text = "New Revision created"
        Label17.Visible = True
    End Sub
    ''' <summary>
    ''' Differs from SetFor1Level by also showing O17, using a different set of L controls and
    ''' giving Label17 plural text.
    ''' </summary>
    Public Sub SetFor2Level()
        On Error Resume Next
        ClearECOimage()
        O1.Visible = True
        O2.Visible = True
        O18.Visible = True
        O17.Visible = True
        O4.Visible = True
        O6.Visible = True
        O5.Visible = True
        O3.Visible = True
        L20.Visible = True
        L14.Visible = True
        L10.Visible = True
        L25.Visible = True
        L24.Visible = True
        L27.Visible = True
        L26.Visible = True
        O12.Visible = True
        L33.Visible = True

        Label11.Visible = True
        Label12.Visible = True
        Label16.Visible = True
        Label17.Text = "New Revisions created"
        Label17.Visible = True
    End Sub
    ''' <summary>
    ''' Shows the largest set of controls and uses Label14 instead of Label11. It is drawn both on
    ''' hover over the design option and when that option is checked.
    ''' </summary>
    Public Sub SetForAllLevels()
        On Error Resume Next
        ClearECOimage()
        O1.Visible = True
        O2.Visible = True
        O4.Visible = True
        O6.Visible = True
        O5.Visible = True
        O3.Visible = True
        O16.Visible = True
        O14.Visible = True
        O13.Visible = True
        O15.Visible = True
        O17.Visible = True
        O18.Visible = True
        L6.Visible = True
        L19.Visible = True
        L20.Visible = True
        L11.Visible = True
        L13.Visible = True
        L21.Visible = True
        L15.Visible = True
        L23.Visible = True
        L22.Visible = True
        L25.Visible = True
        L24.Visible = True
        L27.Visible = True
        L26.Visible = True
        O12.Visible = True
        L33.Visible = True
        Label14.Visible = True
        Label12.Visible = True
        Label16.Visible = True
        Label17.Text = "New Revisions created"
        Label17.Visible = True
    End Sub
    Private Sub chkDesign_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDesign.MouseEnter
        If Not imagelocked Then
            SetForAllLevels()
        End If
    End Sub
    ''' <summary>
    ''' Label8, Label5, Label15 and Label4 follow their option's preview: no level, one level, two
    ''' levels and all levels respectively.
    ''' </summary>
    Private Sub Label8_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label8.MouseEnter
        If Not imagelocked Then
            SetForNoLevel()
        End If
    End Sub
    Private Sub Label5_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label5.MouseEnter
        If Not imagelocked Then
            SetFor1Level()
        End If
    End Sub
    Private Sub Label15_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label15.MouseEnter
        If Not imagelocked Then
            SetFor2Level()
        End If
    End Sub
    Private Sub Label4_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label4.MouseEnter
        If Not imagelocked Then
            SetForAllLevels()
        End If
    End Sub
    ''' <summary>
    ''' This is the only preview that recolors. O1 takes O21's back color and O18 takes O2's, for
    ''' both fill and border. ClearECOimage restores them, and since every SetFor routine calls it
    ''' first, no other preview inherits these colors.
    ''' </summary>
    Public Sub SetForPNsub()
        On Error Resume Next
        ClearECOimage()
        O1.BackColor = O21.BackColor
        O1.BorderColor = O21.BackColor
        O18.BorderColor = O2.BackColor
        O18.BackColor = O2.BackColor
        O1.Visible = True
        O2.Visible = True
        O4.Visible = True
        O6.Visible = True
        O5.Visible = True
        O3.Visible = True
        L9.Visible = True
        L8.Visible = True
        L10.Visible = True
        O21.Visible = True
        L31.Visible = True
        L32.Visible = True
        O18.Visible = True
        L26.Visible = True
        L27.Visible = True
        O12.Visible = True
        L5.Visible = True
        Label20.Visible = True
        Label16.Visible = True
        Label18.Visible = True
    End Sub
    Private Sub PanelPNsub_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelPNsub.MouseEnter
        If Not imagelocked Then
            SetForPNsub()
        End If
    End Sub
    Private Sub PanelPNsub_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles PanelPNsub.MouseLeave
        If Not imagelocked Then
            ClearECOimage()
        End If
    End Sub
    ''' <summary>
    ''' Label13 is tied to the chkPNsub preview, like lblPS.
    ''' </summary>
    Private Sub Label13_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label13.MouseEnter
        If Not imagelocked Then
            SetForPNsub()
        End If
    End Sub

    Private Sub Label13_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label13.MouseLeave
        If Not imagelocked Then
            ClearECOimage()
        End If
    End Sub
    Private Sub chkPNsub_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPNsub.MouseLeave
        If Not imagelocked Then
            ClearECOimage()
        End If
    End Sub
    Private Sub Label8_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label8.MouseLeave
        If Not imagelocked Then
            ClearECOimage()
        End If
    End Sub
    Private Sub chkNOLEVEL_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkNOLEVEL.MouseLeave
        If Not imagelocked Then
            ClearECOimage()
        End If
    End Sub

    Private Sub Label5_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label5.MouseLeave
        If Not imagelocked Then
            ClearECOimage()
        End If
    End Sub

    Private Sub chkCorrection_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCorrection.MouseLeave
        If Not imagelocked Then
            ClearECOimage()
        End If
    End Sub

    Private Sub Label15_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label15.MouseLeave
        If Not imagelocked Then
            ClearECOimage()
        End If
    End Sub

    Private Sub chkCorrectionPlus1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkCorrectionPlus1.MouseLeave
        If Not imagelocked Then
            ClearECOimage()
        End If
    End Sub

    Private Sub Label4_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label4.MouseLeave
        If Not imagelocked Then
            ClearECOimage()
        End If
    End Sub

    Private Sub chkDesign_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkDesign.MouseLeave
        If Not imagelocked Then
            ClearECOimage()
        End If
    End Sub

    ''' <summary>
    ''' The lbl captions mirror their panel's hover behavior: lblDC uses all levels, lblDR one
    ''' level, LblDRP two levels, lblTC no level and lblPS the chkPNsub preview.
    ''' </summary>
    Private Sub lblDC_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDC.MouseEnter
        If Not imagelocked Then
            SetForAllLevels()
        End If
    End Sub

    Private Sub lblDC_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDC.MouseLeave
        If Not imagelocked Then
            ClearECOimage()
        End If
    End Sub

    Private Sub LblDRP_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblDRP.MouseEnter
        If Not imagelocked Then
            SetFor2Level()
        End If
    End Sub
    Private Sub LblDRP_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles LblDRP.MouseLeave
        If Not imagelocked Then
            ClearECOimage()
        End If
    End Sub
    Private Sub lblDR_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDR.MouseEnter
        If Not imagelocked Then
            SetFor1Level()
        End If
    End Sub
    Private Sub lblDR_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblDR.MouseLeave
        If Not imagelocked Then
            ClearECOimage()
        End If
    End Sub
    Private Sub lblTC_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTC.MouseEnter
        If Not imagelocked Then
            SetForNoLevel()
        End If
    End Sub
    Private Sub lblTC_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblTC.MouseLeave
        If Not imagelocked Then
            ClearECOimage()
        End If
    End Sub
    Private Sub lblPS_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblPS.MouseEnter
        If Not imagelocked Then
            SetForPNsub()
        End If
    End Sub
    Private Sub lblPS_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblPS.MouseLeave
        If Not imagelocked Then
            ClearECOimage()
        End If
    End Sub

    ''' <summary>
    ''' Left empty: option exclusivity, previews and the lock are handled in the MouseUp handlers.
    ''' </summary>
    Private Sub chkDesign_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkDesign.CheckedChanged

    End Sub

    Private Sub chkCorrectionPlus1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCorrectionPlus1.CheckedChanged

    End Sub

    Private Sub chkCorrection_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkCorrection.CheckedChanged

    End Sub
End Class
