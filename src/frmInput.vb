''' <summary>
''' Modal prompt: Label1 holds the question, TextBox1 the (password) answer. Leaving it any way
''' but OK puts "-CANCEL" in TextBox1, which the callers test for.
''' </summary>
Friend Class frmInput
	Inherits System.Windows.Forms.Form
	Private Sub frmInput_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		If DialogResult <> System.Windows.Forms.DialogResult.OK Then TextBox1.Text = "-CANCEL"
	End Sub
End Class
