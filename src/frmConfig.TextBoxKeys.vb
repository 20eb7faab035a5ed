' Filters and mirrors keystrokes in the configuration form's text boxes, and writes the per-button
' document settings out to the configuration file. KeyPress handlers drop a character by setting
' the key character to zero and marking the event handled, uppercase some input, and use Enter or
' Tab to move focus along a fixed user-entry chain. KeyUp handlers copy button fields into the
' shared doc array at doc(butindex, side, slot) when editable is set, and enable the matching
' Apply command. savedocfile reads that same array back, so the slot numbers used here must match
' the key names it writes.
Option Strict Off
Option Explicit On
Partial Friend Class frmConfig
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Uppercases the character first, then keeps it only if the filenamechars table, indexed by
	''' character code, allows it, so the drive box only ever receives uppercase allowed characters.
	''' </summary>
	Private Sub txtNetDrv_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtNetDrv.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
On Error Resume Next
		KeyAscii = Asc(UCase(Chr(KeyAscii)))
		If filenamechars(KeyAscii) = False Then KeyAscii = 0
		eventArgs.KeyChar = Chr(KeyAscii)
		' A zero character together with Handled = True is how every KeyPress handler in this form
		' discards a key.
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	
	
	''' <summary>
	''' Delete raises no KeyPress, so it is blocked here. With the KeyPress handler below, this
	''' keeps the prefix-length box holding one digit.
	''' </summary>
	Private Sub txtPrfxLen_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtPrfxLen.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
On Error Resume Next
		If KeyCode = System.Windows.Forms.Keys.Delete Then KeyCode = 0 : eventArgs.Handled = True : eventArgs.SuppressKeyPress = True
	End Sub
	''' <summary>
	''' Accepts only the digits 1 to 6 (character codes 49 to 54, which equal Keys.D1 to Keys.D6).
	''' It then redraws the sample prefix label with that many X's and moves the lines drawn around
	''' it.
	''' </summary>
	Private Sub txtPrfxLen_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPrfxLen.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
On Error Resume Next
		' Backspace is swallowed rather than applied. The first character is selected, so the
		' current digit stays and is highlighted for overtyping.
		If KeyAscii = System.Windows.Forms.Keys.Back Then
			txtPrfxLen.SelectionStart = 0
			txtPrfxLen.SelectionLength = 1
			KeyAscii = 0
		ElseIf KeyAscii < System.Windows.Forms.Keys.D1 Or KeyAscii > System.Windows.Forms.Keys.D6 Then 
			KeyAscii = 0
		Else
			If KeyAscii = System.Windows.Forms.Keys.D1 Then
				lblPrfx.Text = "X"
			ElseIf KeyAscii = System.Windows.Forms.Keys.D2 Then 
				lblPrfx.Text = "X X"
			ElseIf KeyAscii = System.Windows.Forms.Keys.D3 Then 
				lblPrfx.Text = "X X X"
			ElseIf KeyAscii = System.Windows.Forms.Keys.D4 Then 
				lblPrfx.Text = "X X X X"
			ElseIf KeyAscii = System.Windows.Forms.Keys.D5 Then 
				lblPrfx.Text = "X X X X X"
			ElseIf KeyAscii = System.Windows.Forms.Keys.D6 Then 
				lblPrfx.Text = "X X X X X X"
			End If
			' KeyAscii - 48 is the digit's value. For "3", Left = 109 - 30 = 79 and Width = (4 +
			' 30) * CFGsclW, so the label grows leftward from a fixed right side.
			lblPrfx.Left = CInt(109 - ((KeyAscii - 48) * 10))
			' Only the width is multiplied by CFGsclW; Left and the line positions are not.
			lblPrfx.Width = CInt((4 + ((KeyAscii - 48) * 10)) * CFGsclW)
			' The left-hand lines are placed 4 units left of the label, e.g. at 75 for a prefix of
			' 3.
			Line4.X1 = lblPrfx.Left - 4
			Line1.X1 = lblPrfx.Left - 4
			Line1.X2 = lblPrfx.Left - 4
			' Line3 ends at the horizontal midpoint of the label, computed after Left and Width
			' are set.
			Line3.X2 = CInt((lblPrfx.Width / 2) + lblPrfx.Left)
			' The box is cleared before the accepted key is inserted, so the new digit replaces
			' the old one. Typing "4" then "2" leaves "2".
			txtPrfxLen.Text = ""
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	
	
	''' <summary>
	''' Label characters are limited by the dirnamechars table, indexed by character code. Unlike
	''' the network drive box, case is left unchanged.
	''' </summary>
	Private Sub txtAButLbl_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtAButLbl.KeyPress
		Dim KeyAscii As Integer = Asc(e.KeyChar)
        On Error Resume Next
		KeyAscii = Asc(Chr(KeyAscii))
		If dirnamechars(KeyAscii) = False Then KeyAscii = 0
		e.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then e.Handled = True
	End Sub
	''' <summary>
	''' KeyUp fires after the text box has applied the key, so Text already includes it. The preview
	''' button cmdBut shows the label even when editing is off.
	''' </summary>
	Private Sub txtAButLbl_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtAButLbl.KeyUp
		Dim KeyCode As Integer = eventArgs.KeyCode
		' changes button A label to match ButCap
        On Error Resume Next
		cmdBut.Text = txtAButLbl.Text
		' Slot 2 of the primary side (second index 0) is written by savedocfile as "primary
		' label".
		If editable Then doc(butindex, 0, 2) = txtAButLbl.Text : Command4.Enabled = True
	End Sub
	
	''' <summary>
	''' Slot 11 is saved as "primary copy executable".
	''' </summary>
	Private Sub txtACopy_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtACopy.KeyUp
		Dim KeyCode As Integer = eventArgs.KeyCode
On Error Resume Next
		If editable Then doc(butindex, 0, 11) = txtACopy.Text : Command4.Enabled = True
	End Sub
	
	''' <summary>
	''' Any key release, including arrows, enables the organisation Apply command. No text
	''' comparison is made.
	''' </summary>
	Private Sub txtAdmin_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtAdmin.KeyUp
		Dim KeyCode As Integer = eventArgs.KeyCode
On Error Resume Next
		cmdOrgApply.Enabled = True
	End Sub
	
	''' <summary>
	''' Slot 8 is saved as "primary executable".
	''' </summary>
	Private Sub txtAExec_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtAExec.KeyUp
		Dim KeyCode As Integer = eventArgs.KeyCode
On Error Resume Next
		If editable Then doc(butindex, 0, 8) = txtAExec.Text : Command4.Enabled = True
	End Sub
	
	''' <summary>
	''' The three extension boxes map to slots 5, 6 and 7, saved as "primary extension1" to "primary
	''' extension3".
	''' </summary>
	Private Sub txtAExt1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtAExt1.KeyUp
		Dim KeyCode As Integer = eventArgs.KeyCode
On Error Resume Next
		If editable Then doc(butindex, 0, 5) = txtAExt1.Text : Command4.Enabled = True
	End Sub
	
	Private Sub txtAExt2_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtAExt2.KeyUp
		Dim KeyCode As Integer = eventArgs.KeyCode
On Error Resume Next
		If editable Then doc(butindex, 0, 6) = txtAExt2.Text : Command4.Enabled = True
	End Sub
	
	Private Sub txtAExt3_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtAExt3.KeyUp
		Dim KeyCode As Integer = eventArgs.KeyCode
On Error Resume Next
		If editable Then doc(butindex, 0, 7) = txtAExt3.Text : Command4.Enabled = True
	End Sub
	
	''' <summary>
	''' Slot 3 is saved as "primary path".
	''' </summary>
	Private Sub txtAPath_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtAPath.KeyUp
		Dim KeyCode As Integer = eventArgs.KeyCode
On Error Resume Next
		If editable Then doc(butindex, 0, 3) = txtAPath.Text : Command4.Enabled = True
	End Sub
	
	''' <summary>
	''' Slot 9 is saved as "primary nonedit viewer".
	''' </summary>
	Private Sub txtAView_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtAView.KeyUp
		Dim KeyCode As Integer = eventArgs.KeyCode
On Error Resume Next
		If editable Then doc(butindex, 0, 9) = txtAView.Text : Command4.Enabled = True
	End Sub
	
	''' <summary>
	''' Same character filter as the primary label.
	''' </summary>
	Private Sub txtBButLbl_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBButLbl.KeyPress
		Dim KeyAscii As Integer = Asc(e.KeyChar)
        On Error Resume Next
		KeyAscii = Asc(Chr(KeyAscii))
		If dirnamechars(KeyAscii) = False Then KeyAscii = 0
		e.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then e.Handled = True
	End Sub
	''' <summary>
	''' The secondary side uses second index 1 of doc. After storing the label, it re-evaluates
	''' whether the secondary option checkboxes may be used.
	''' </summary>
	Private Sub txtBButLbl_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtBButLbl.KeyUp
		Dim KeyCode As Integer = eventArgs.KeyCode
On Error Resume Next
		cmdBut.Text = txtBButLbl.Text
		If editable Then
			doc(butindex, 1, 2) = txtBButLbl.Text
			Command4.Enabled = True
			' All three of the secondary label, the cmbBDocDir text and the secondary path must be
			' non-empty. If any one is empty, the three checkboxes are disabled.
			If txtBButLbl.Text <> "" And cmbBDocDir.Text <> "" And txtBPath.Text <> "" Then
				chkbyRefB.Enabled = True
				chkB9.Enabled = True
				chkB10.Enabled = True
			Else
				chkbyRefB.Enabled = False
				chkB9.Enabled = False
				chkB10.Enabled = False
			End If
		End If
	End Sub
	
	''' <summary>
	''' Slot 11 on side 1 is saved as "secondary copy executable".
	''' </summary>
	Private Sub txtBCopy_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtBCopy.KeyUp
		Dim KeyCode As Integer = eventArgs.KeyCode
On Error Resume Next
		If editable Then doc(butindex, 1, 11) = txtBCopy.Text : Command4.Enabled = True
	End Sub
	
	Private Sub txtBExec_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtBExec.KeyUp
		Dim KeyCode As Integer = eventArgs.KeyCode
On Error Resume Next
		If editable Then doc(butindex, 1, 8) = txtBExec.Text : Command4.Enabled = True
	End Sub
	
	Private Sub txtBExt1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtBExt1.KeyUp
		Dim KeyCode As Integer = eventArgs.KeyCode
On Error Resume Next
		If editable Then doc(butindex, 1, 5) = txtBExt1.Text : Command4.Enabled = True
	End Sub
	
	Private Sub txtBExt2_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtBExt2.KeyUp
		Dim KeyCode As Integer = eventArgs.KeyCode
On Error Resume Next
		If editable Then doc(butindex, 1, 6) = txtBExt2.Text : Command4.Enabled = True
	End Sub
	
	Private Sub txtBExt3_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtBExt3.KeyUp
		Dim KeyCode As Integer = eventArgs.KeyCode
On Error Resume Next
		If editable Then doc(butindex, 1, 7) = txtBExt3.Text : Command4.Enabled = True
	End Sub
	
	''' <summary>
	''' Repeats the label handler's three-field test, so editing either field refreshes the checkbox
	''' state. Slot 3 on side 1 is saved as "secondary path".
	''' </summary>
	Private Sub txtBPath_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtBPath.KeyUp
		Dim KeyCode As Integer = eventArgs.KeyCode
On Error Resume Next
		If editable Then
			doc(butindex, 1, 3) = txtBPath.Text
			Command4.Enabled = True
			If txtBButLbl.Text <> "" And cmbBDocDir.Text <> "" And txtBPath.Text <> "" Then
				chkbyRefB.Enabled = True
				chkB9.Enabled = True
				chkB10.Enabled = True
			Else
				chkbyRefB.Enabled = False
				chkB9.Enabled = False
				chkB10.Enabled = False
			End If
		End If
	End Sub
	
	Private Sub txtBView_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtBView.KeyUp
		Dim KeyCode As Integer = eventArgs.KeyCode
On Error Resume Next
		If editable Then doc(butindex, 1, 9) = txtBView.Text : Command4.Enabled = True
	End Sub
	
	''' <summary>
	''' Allows only A-Z and 0-9 up to CFGPRFXLEN characters. Lowercase letters are converted to
	''' uppercase, and Backspace always passes.
	''' </summary>
	Private Sub txtOptB_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtOptB.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
On Error Resume Next
		If KeyAscii = System.Windows.Forms.Keys.Back Then 
		ElseIf Len(txtOptB.SelectedText) = 0 And Len(txtOptB.Text) > (CFGPRFXLEN - 1) Then 
			KeyAscii = 0
		ElseIf KeyAscii > 96 And KeyAscii < 123 Then 
			KeyAscii = KeyAscii - 32
		ElseIf (KeyAscii > 64 And KeyAscii < 91) Then 
		ElseIf (KeyAscii > 47 And KeyAscii < 58) Then 
		Else
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	
	
	''' <summary>
	''' Any key release marks the prefix settings as changed by enabling cmdPNApply.
	''' </summary>
	Private Sub txtOptB_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtOptB.KeyUp
		Dim KeyCode As Integer = eventArgs.KeyCode
On Error Resume Next
		cmdPNApply.Enabled = True
	End Sub
	
	''' <summary>
	''' Same rules as txtOptB, applied to its own text and selection.
	''' </summary>
	Private Sub txtOptC_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtOptC.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
On Error Resume Next
		If KeyAscii = System.Windows.Forms.Keys.Back Then 
		ElseIf Len(txtOptC.SelectedText) = 0 And Len(txtOptC.Text) > (CFGPRFXLEN - 1) Then 
			KeyAscii = 0
		ElseIf KeyAscii > 96 And KeyAscii < 123 Then 
			KeyAscii = KeyAscii - 32
		ElseIf (KeyAscii > 64 And KeyAscii < 91) Then 
		ElseIf (KeyAscii > 47 And KeyAscii < 58) Then 
		Else
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	
	Private Sub txtOptC_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtOptC.KeyUp
		Dim KeyCode As Integer = eventArgs.KeyCode
On Error Resume Next
		cmdPNApply.Enabled = True
	End Sub
	
	''' <summary>
	''' The default label shares the preview button with the primary label. It is stored in slot 1
	''' of the primary side, which savedocfile writes as "default label".
	''' </summary>
	Private Sub txtDefBut_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtDefBut.KeyUp
		Dim KeyCode As Integer = eventArgs.KeyCode
On Error Resume Next
		cmdBut.Text = txtDefBut.Text
		If editable Then doc(butindex, 0, 1) = txtDefBut.Text : Command4.Enabled = True
	End Sub
	
	Private Sub txtEngGuide_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtEngGuide.KeyUp
		Dim KeyCode As Integer = eventArgs.KeyCode
On Error Resume Next
		cmdOrgApply.Enabled = True
	End Sub
	
	''' <summary>
	''' Enter or Tab moves focus to txtLoc with all of its text selected, continuing the chain
	''' password, confirmation, full name, location, Apply.
	''' </summary>
	Private Sub txtFullName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtFullName.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
On Error Resume Next
		cmdUserApply.Enabled = True
		If KeyAscii = System.Windows.Forms.Keys.Return Or KeyAscii = System.Windows.Forms.Keys.Tab Then
			txtLoc.Focus()
			txtLoc.SelectionStart = 0
			txtLoc.SelectionLength = Len(txtLoc.Text)
		End If
		' The key is never zeroed here, so Enter and Tab still reach the text box after the focus
		' change.
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	
	''' <summary>
	''' Same rules as txtOptB, applied to its own text and selection.
	''' </summary>
	Private Sub txtOptA_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtOptA.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
On Error Resume Next
		If KeyAscii = System.Windows.Forms.Keys.Back Then 
		ElseIf Len(txtOptA.SelectedText) = 0 And Len(txtOptA.Text) > (CFGPRFXLEN - 1) Then 
			KeyAscii = 0
		ElseIf KeyAscii > 96 And KeyAscii < 123 Then 
			KeyAscii = KeyAscii - 32
		ElseIf (KeyAscii > 64 And KeyAscii < 91) Then 
		ElseIf (KeyAscii > 47 And KeyAscii < 58) Then 
		Else
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	Private Sub txtOptA_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtOptA.KeyUp
		Dim KeyCode As Integer = eventArgs.KeyCode
On Error Resume Next
		cmdPNApply.Enabled = True
	End Sub
	
	''' <summary>
	''' Any key enables Apply. Enter or Tab ends the entry chain on the Apply button.
	''' </summary>
	Private Sub txtLoc_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtLoc.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
On Error Resume Next
		cmdUserApply.Enabled = True
		If KeyAscii = System.Windows.Forms.Keys.Return Or KeyAscii = System.Windows.Forms.Keys.Tab Then cmdUserApply.Focus()
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	
	''' <summary>
	''' Behaves the same as txtLoc.
	''' </summary>
	Private Sub txtLocation_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtLocation.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
On Error Resume Next
		cmdUserApply.Enabled = True
		If KeyAscii = System.Windows.Forms.Keys.Return Or KeyAscii = System.Windows.Forms.Keys.Tab Then cmdUserApply.Focus()
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	
	''' <summary>
	''' These image, drive and organisation boxes only enable their Apply command and store nothing.
	''' </summary>
	Private Sub txtLoginImg_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtLoginImg.KeyUp
		Dim KeyCode As Integer = eventArgs.KeyCode
On Error Resume Next
		cmdOrgApply.Enabled = True
	End Sub
	
	Private Sub txtNetDrv_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtNetDrv.KeyUp
		Dim KeyCode As Integer = eventArgs.KeyCode
On Error Resume Next
		cmdPathApply.Enabled = True
	End Sub
	
	Private Sub txtOrg_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtOrg.KeyUp
		Dim KeyCode As Integer = eventArgs.KeyCode
On Error Resume Next
		cmdOrgApply.Enabled = True
	End Sub
	
	''' <summary>
	''' The user name comes from lblUsername when that label is shown, otherwise from txtUsername.
	''' Apply is enabled only when both name and password are non-empty, and this handler never
	''' disables it.
	''' </summary>
	Private Sub txtPassword_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPassword.TextChanged
On Error Resume Next
		If lblUsername.Visible = True Then
			If lblUsername.Text <> "" And txtPassword.Text <> "" Then cmdUserApply.Enabled = True
		Else
			If txtUsername.Text <> "" And txtPassword.Text <> "" Then cmdUserApply.Enabled = True
		End If
	End Sub
	
	''' <summary>
	''' Every key typed into the password shows the confirmation field and empties it, so the
	''' confirmation must be retyped after any change.
	''' </summary>
	Private Sub txtPassword_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPassword.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
On Error Resume Next
		txtPassword2.Visible = True
		txtPassword2.Text = ""
		lblPassword2.Visible = True
		If KeyAscii = System.Windows.Forms.Keys.Return Or KeyAscii = System.Windows.Forms.Keys.Tab Then txtPassword2.Focus()
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	
	''' <summary>
	''' Enter or Tab moves to the full name with its text selected.
	''' </summary>
	Private Sub txtPassword2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPassword2.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
On Error Resume Next
		If KeyAscii = System.Windows.Forms.Keys.Return Or KeyAscii = System.Windows.Forms.Keys.Tab Then
			txtFullName.Focus()
			txtFullName.SelectionStart = 0
			txtFullName.SelectionLength = Len(txtFullName.Text)
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then eventArgs.Handled = True
	End Sub
	
	
	''' <summary>
	''' Only enables the organisation Apply command.
	''' </summary>
	Private Sub txtPDMImg_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtPDMImg.KeyUp
On Error Resume Next
		cmdOrgApply.Enabled = True
	End Sub
	
	''' <summary>
	''' Rebuilds the document control list from the doc array and writes it to CONFIG\DOCS.CFG under
	''' DBPath. An empty slot produces no line, so cleared fields disappear from the file.
	''' </summary>
	Sub savedocfile()
		Dim i As Short
		Dim RegKey As String
		Dim RegName As String
		Dim RegData As String
		Dim RVal As String
		' write the dir ttributes managed by this form back to the global DOC file
		'-----------------------------------------------------------------------------------------
		' modifications
		' 9/5/05 write check in flags to .doc file
		' also check policy for check in, if enabled, write to registry
		'-----------------------------------------------------------------------------------------
On Error Resume Next
		
		' lstFile is used as the line buffer for the file, so its old contents are discarded
		' first.
		lstFile.Items.Clear()
		' The header stays at index 0 because every later line is inserted at index 1.
		lstFile.Items.Insert(0, "'NV_PDM document control list")
		' Buttons 0 to 20, 21 in all, are written.
		For i = 0 To 20
			' Str puts a leading space before positive numbers, and Trim removes it. Button index
			' 4 therefore gives the prefix "5", as in "5primary path=...", with no separator
			' before the key name.
			RVal = Trim(Str(i + 1))
			If doc(i, 0, 0) <> "" Then
				' Inserting at index 1 puts each new line directly under the header and pushes
				' earlier lines down. The file therefore lists entries in reverse of the order
				' written, with button 21's last entry first.
				lstFile.Items.Insert(1, RVal & "button type=" & doc(i, 0, 0))
			End If
			If doc(i, 0, 1) <> "" Then
				lstFile.Items.Insert(1, RVal & "default label=" & doc(i, 0, 1))
			End If
			If doc(i, 0, 13) <> "" Then
				lstFile.Items.Insert(1, RVal & "always edit=" & doc(i, 0, 13))
			End If
			If doc(i, 0, 16) <> "" Then
				lstFile.Items.Insert(1, RVal & "always view=" & doc(i, 0, 16))
			End If
			If doc(i, 0, 17) <> "" Then
				lstFile.Items.Insert(1, RVal & "view by readonly=" & doc(i, 0, 17))
			End If
			If doc(i, 0, 18) <> "" Then
				lstFile.Items.Insert(1, RVal & "doc pkg exclude=" & doc(i, 0, 18))
			End If
			If doc(i, 0, 2) <> "" Then
				lstFile.Items.Insert(1, RVal & "primary label=" & doc(i, 0, 2))
			End If
			If doc(i, 0, 3) <> "" Then
				lstFile.Items.Insert(1, RVal & "primary path=" & doc(i, 0, 3))
			End If
			If doc(i, 0, 4) <> "" Then
				lstFile.Items.Insert(1, RVal & "primary filetype=" & doc(i, 0, 4))
			End If
			If doc(i, 0, 5) <> "" Then
				lstFile.Items.Insert(1, RVal & "primary extension1=" & doc(i, 0, 5))
			End If
			If doc(i, 0, 6) <> "" Then
				lstFile.Items.Insert(1, RVal & "primary extension2=" & doc(i, 0, 6))
			End If
			If doc(i, 0, 7) <> "" Then
				lstFile.Items.Insert(1, RVal & "primary extension3=" & doc(i, 0, 7))
			End If
			If doc(i, 0, 8) <> "" Then
				lstFile.Items.Insert(1, RVal & "primary executable=" & doc(i, 0, 8))
			End If
			If doc(i, 0, 9) <> "" Then
				lstFile.Items.Insert(1, RVal & "primary nonedit viewer=" & doc(i, 0, 9))
			End If
			If doc(i, 0, 11) <> "" Then
				lstFile.Items.Insert(1, RVal & "primary copy executable=" & doc(i, 0, 11))
			End If
			If doc(i, 0, 14) <> "" Then
				lstFile.Items.Insert(1, RVal & "pri non-editor exclude=" & doc(i, 0, 14))
			End If
			If doc(i, 0, 15) <> "" Then
				lstFile.Items.Insert(1, RVal & "pri view only app=" & doc(i, 0, 15))
			End If
			If doc(i, 0, 20) <> "" Then
				lstFile.Items.Insert(1, RVal & "primary check inout=" & doc(i, 0, 20))
			End If
			' Slot 19 is written after slot 20 for the primary side, so it ends up above it in the
			' file.
			If doc(i, 0, 19) <> "" Then
				lstFile.Items.Insert(1, RVal & "pri doc by ref=" & doc(i, 0, 19))
				' Any primary doc-by-ref value sets CheckbyRef to YES under the current user's
				' key. This routine only sets the value and never clears it.
				RegKey = "HKEY_CURRENT_USER\SOFTWARE\Softricity\rennenia"
				RegName = "CheckbyRef"
				RegData = "YES"
				
				Call RegSetValue(RegKey, RegName, RegData)
			End If
			' The secondary side writes slots 2 to 9, 11, 14, 15, 20 and 19. Slots 0, 1, 13, 16,
			' 17 and 18 are written only for the primary side.
			If doc(i, 1, 2) <> "" Then
				lstFile.Items.Insert(1, RVal & "secondary label=" & doc(i, 1, 2))
			End If
			If doc(i, 1, 3) <> "" Then
				lstFile.Items.Insert(1, RVal & "secondary path=" & doc(i, 1, 3))
			End If
			If doc(i, 1, 4) <> "" Then
				lstFile.Items.Insert(1, RVal & "secondary filetype=" & doc(i, 1, 4))
			End If
			If doc(i, 1, 5) <> "" Then
				lstFile.Items.Insert(1, RVal & "secondary extension1=" & doc(i, 1, 5))
			End If
			If doc(i, 1, 6) <> "" Then
				lstFile.Items.Insert(1, RVal & "secondary extension2=" & doc(i, 1, 6))
			End If
			If doc(i, 1, 7) <> "" Then
				lstFile.Items.Insert(1, RVal & "secondary extension3=" & doc(i, 1, 7))
			End If
			If doc(i, 1, 8) <> "" Then
				lstFile.Items.Insert(1, RVal & "secondary executable=" & doc(i, 1, 8))
			End If
			If doc(i, 1, 9) <> "" Then
				lstFile.Items.Insert(1, RVal & "secondary nonedit viewer=" & doc(i, 1, 9))
			End If
			If doc(i, 1, 11) <> "" Then
				lstFile.Items.Insert(1, RVal & "secondary copy executable=" & doc(i, 1, 11))
			End If
			If doc(i, 1, 14) <> "" Then
				lstFile.Items.Insert(1, RVal & "sec non-editor exclude=" & doc(i, 1, 14))
			End If
			If doc(i, 1, 15) <> "" Then
				lstFile.Items.Insert(1, RVal & "sec view only app=" & doc(i, 1, 15))
			End If
			If doc(i, 1, 20) <> "" Then
				lstFile.Items.Insert(1, RVal & "secondary check inout=" & doc(i, 1, 20))
			End If
			' The same registry value is set for a secondary doc-by-ref entry, so either side on
			' any button is enough to set it.
			If doc(i, 1, 19) <> "" Then
				lstFile.Items.Insert(1, RVal & "sec doc by ref=" & doc(i, 1, 19))
				RegKey = "HKEY_CURRENT_USER\SOFTWARE\Softricity\rennenia"
				RegName = "CheckbyRef"
				RegData = "YES"
				
				Call RegSetValue(RegKey, RegName, RegData)
			End If
		Next i
		' save
		WriteFileList(DBPath & "CONFIG\DOCS.CFG", lstFile, False)
	End Sub
End Class
