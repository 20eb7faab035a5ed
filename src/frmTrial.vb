Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
''' <summary>
''' Shown after a login in trial mode. Within the trial period (TrialEndDate, on the hex day scale
''' of MakeAbsoluteHexDate) it tells the days left and Continue opens the main window. After the
''' period, or when the end date can't be read, the main window stays shut: the registration info
''' can be copied and an authorization code entered. Leaving without the main window ends the
''' program, since the login window is hidden.
''' </summary>
Friend Class frmTrial
	Inherits System.Windows.Forms.Form
	Private opened As Boolean
	' Days left in the trial, or -1 when it is over or the end date can't be read.
	Private Function DaysLeft() As Long
		On Error GoTo nodate
		DaysLeft = CLng("&H" & TrialEndDate) - CLng("&H" & MakeAbsoluteHexDate(CStr(Today)))
		If DaysLeft < 0 Then DaysLeft = -1
		Exit Function
nodate:
		DaysLeft = -1
	End Function
	Private Sub ShowState()
		Dim d As Long
		If Not trialmode Then
			lblInfo.Text = "Authorization code accepted."
			cmdContinue.Enabled = True
			Exit Sub
		End If
		d = DaysLeft()
		If d >= 0 Then
			lblInfo.Text = "Limited-time license: " & d & " day(s) left, for up to " & max_editors & " document editors."
		Else
			lblInfo.Text = "The limited-time license of this workstation has ended.  Send the registration info to obtain an authorization code, then enter the code."
		End If
		cmdContinue.Enabled = (d >= 0)
	End Sub
	' A closed modal form is only hidden, so each showing starts again.
	Private Sub frmTrial_VisibleChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.VisibleChanged
		On Error Resume Next
		If Not Visible Then Exit Sub
		opened = False
		ShowState()
	End Sub
	Private Sub cmdContinue_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdContinue.Click
		On Error Resume Next
		If trialmode And DaysLeft() < 0 Then Exit Sub
		opened = True
		frmPDM.Show()
		Me.Close()
	End Sub
	Private Sub cmdExit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
		Me.Close()
	End Sub
	Private Sub frmTrial_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		If Not opened Then End
	End Sub
	' The registration text that the authorization-code check (SetPDMoptions) also puts on the clipboard.
	Private Sub cmdRegInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdRegInfo.Click
		On Error Resume Next
		Dim reque As String = RegistrationInfo()
		My.Computer.Clipboard.Clear()
		My.Computer.Clipboard.SetText(reque)
		MsgBox("Registration info for this workstation has been copied to the clipboard:" & CRLF & CRLF & reque)
	End Sub
	' A code's root must be this workstation's own root (CompAuth): CheckCompAuth only looks for
	' the root inside it, which the stored trial code without its "T" (root and end date) passes.
	' It goes into this workstation's line and its license is applied. An "X" seed is no code: it
	' would start a new trial.
	Private Sub cmdCode_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCode.Click
		On Error Resume Next
		Dim reque, trstr As String
		Dim i As Integer
		reque = Trim(InputBox("Enter Authorization Code:", "Authorization", ""))
		If reque = "" Then Exit Sub
		If Strings.Left(reque, 1) = "X" Or getrootauth(reque) <> CompAuth Then
			MsgBox("Incorrect Authorization Code for this workstation.")
			Exit Sub
		End If
		For i = 0 To frmNull.lstComp.Items.Count - 1
			trstr = frmNull.lstComp.Items(i).ToString
			If computername = GetLineArg(trstr, 1) Then
				VB6.SetItemString(frmNull.lstComp, i, computername & TB & macident & TB & GetLineArg(trstr, 3) & TB & GetLineArg(trstr, 4) & TB & reque)
				WritePassFileList(DBPath & "CONFIG\WRKSTN2.PSW", frmNull.lstComp, False)
				Exit For
			End If
		Next
		SetPDMoptions(reque)
		ShowState()
	End Sub
End Class
