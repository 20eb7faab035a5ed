Option Strict Off
Option Explicit On
''' <summary>
''' Asked by SaveECO for each parent P/N that gets a new revision in an ALL LEVEL or 2 LEVEL ECO.
''' The caller fills the labels and clears the boxes. On closing, NewDescription gets the new
''' revision's description and NewDisposition "&lt;bits&gt;&lt;TB&gt;&lt;status&gt;" for the old revision, which
''' SaveECOfile decodes from lstDisp (1 Scrap, 4 Rework, 8 Modify safety, 16 No changes, 32 Deplete).
''' </summary>
Friend Class frmNewDesc
	Inherits System.Windows.Forms.Form

	Private Sub frmNewDesc_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
		On Error Resume Next
		Dim i As Integer
		If Not Me.Visible Then Exit Sub
		Me.Text = CmpnyECOname & " - New Revision for " & Label1.Text
		txtNewDesc.Text = Label3.Text
		cmbDispStat.Items.Clear()
		' The pending status is set automatically, so it is not offered.
		For i = 0 To 19
			If statlist(i) = "" Then Exit For
			If statlist(i) <> CmpnyECOname & " pending" Then cmbDispStat.Items.Add(statlist(i))
		Next i
		cmbDispStat.Text = lblOldStatus.Text
		txtNewDesc.Focus()
		txtNewDesc.SelectAll()
	End Sub

	Private Sub Check_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Check1.Click, Check3.Click, Check4.Click, Check5.Click, Check6.Click
		On Error Resume Next
		Dim c As System.Windows.Forms.CheckBox = CType(sender, System.Windows.Forms.CheckBox)
		Dim b As System.Windows.Forms.CheckBox
		If Not c.Checked Then Exit Sub
		' As on the ECO form: Scrap, Rework, Deplete and No changes exclude each other, and No
		' changes and Modify safety exclude each other.
		If c Is Check4 Then
			Check5.Checked = False
			Exit Sub
		End If
		For Each b In New System.Windows.Forms.CheckBox() {Check1, Check3, Check5, Check6}
			If b IsNot c Then b.Checked = False
		Next
		If c Is Check5 Then Check4.Checked = False
	End Sub

	Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
		Me.Close()
	End Sub

	Private Sub frmNewDesc_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		On Error Resume Next
		Dim bits As Integer = 0
		If Check1.Checked Then bits = bits + 1
		If Check3.Checked Then bits = bits + 4
		If Check4.Checked Then bits = bits + 8
		If Check5.Checked Then bits = bits + 16
		If Check6.Checked Then bits = bits + 32
		NewDescription = Trim(txtNewDesc.Text)
		NewDisposition = CStr(bits) & TB & cmbDispStat.Text
	End Sub
End Class
