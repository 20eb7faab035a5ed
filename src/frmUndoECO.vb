''' <summary>
''' Progress list of an ECO undo: UndoPNECO calls clearall for each entry and ticks each step as it
''' finishes it; mnuUndo_Click enables Command1 when every entry is done.
''' </summary>
Friend Class frmUndoECO
	Inherits System.Windows.Forms.Form

	Public Sub clearall()
		On Error Resume Next
		Dim i As Integer
		For i = 0 To Picture1.Count - 1
			Picture1(i).Visible = False
		Next i
		Application.DoEvents()
	End Sub

	Private Sub Command1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Command1.Click
		Me.Close()
	End Sub
End Class
