Option Strict Off
Option Explicit On
''' <summary>
''' An approver's response to an ECO, opened by frmECO.ApproveButtonAction after it has set
''' CurrentAprCode, CurrentAprGrp, currentapprover and currentapproval. Shown modal, Submit writes the
''' group's line in frmECO.lstApprovals as "&lt;code&gt; &lt;user&gt;[&lt;TB&gt;~W][&lt;TB&gt;&lt;state&gt;]" (no state: plain
''' approval, 1 approved with response, 2 comment, 3 disapproved) and logs it with
''' frmECO.AddtoApprovals; the caller then saves the approval file. As "ECO Author" it only logs a
''' reply. Shown modeless it is a read-only view of the discussion.
''' </summary>
Friend Class frmECOresp
	Inherits System.Windows.Forms.Form

	Private Sub frmECOresp_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
		On Error Resume Next
		Dim i As Integer
		Dim tlog As String = ""
		If Not Me.Visible Then Exit Sub
		Me.Text = CmpnyECOname & " response for '" & DisplayPN2(frmECO.lblNewPart.Text) & "'"
		lblGroup.Text = CurrentAprGrp & ":  " & currentapprover
		' The log is below the "*****" line of the approval list, newest first.
		i = StringInList(frmECO.lstApprovals, "*****", True, 0)
		If i >= 0 Then
			For i = i + 1 To frmECO.lstApprovals.Items.Count - 1
				tlog = tlog & frmECO.lstApprovals.Items(i).ToString & CRLF
			Next i
		End If
		txtLog.Text = tlog
		txtResp.Text = ""
		optComment.Checked = True
		' The author only replies; an approver also chooses the outcome.
		optApprove.Visible = (CurrentAprGrp <> "ECO Author")
		optComment.Visible = optApprove.Visible
		optDisapprove.Visible = optApprove.Visible
		' Opened with Show (not ShowDialog) the window only shows the discussion.
		txtResp.Enabled = Me.Modal
		optApprove.Enabled = Me.Modal
		optComment.Enabled = Me.Modal
		optDisapprove.Enabled = Me.Modal
		cmdOK.Visible = Me.Modal
		If Me.Modal Then cmdCancel.Text = "&Cancel" Else cmdCancel.Text = "&Close"
	End Sub

	Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
		On Error Resume Next
		Dim tline As String
		Dim taction As String
		Dim tresp As String
		Dim tstate As String = ""
		tresp = Replace(Trim(txtResp.Text), vbCr, "")
		If tresp = "" And Not optApprove.Checked Then
			MsgBox("Enter a response.")
			txtResp.Focus()
			Exit Sub
		End If
		' The response goes into the log indented under its heading line.
		If tresp <> "" Then tresp = CRLF & "    " & Replace(tresp, vbLf, CRLF & "    ")
		If CurrentAprGrp = "ECO Author" Then
			taction = "Response"
		Else
			If optApprove.Checked Then
				taction = "Approve"
				If tresp <> "" Then tstate = "1"
			ElseIf optComment.Checked Then
				taction = "Comment"
				tstate = "2"
			Else
				taction = "Disapprove"
				tstate = "3"
			End If
			tline = CurrentAprCode & " " & UserName
			If optApprove.Checked And frmECO.chkDone.Checked Then tline = tline & TB & "~W"
			If tstate <> "" Then tline = tline & TB & tstate
			If currentapproval >= 0 And currentapproval < frmECO.lstApprovals.Items.Count Then
				frmECO.lstApprovals.Items(currentapproval) = tline
			Else
				frmECO.lstApprovals.Items.Insert(0, tline)
				currentapproval = 0
			End If
		End If
		frmECO.AddtoApprovals(UserName & ", " & CurrentAprGrp & ", " & taction & ", " & Today & " " & TimeOfDay & tresp)
		Me.Close()
	End Sub

	Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
		Me.Close()
	End Sub
End Class
