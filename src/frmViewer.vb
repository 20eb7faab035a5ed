''' <summary>
''' Text viewer. ListtoTextViewer fills lstView itself; FiletoTextViewer only names a file in
''' lblfile, so the file's lines are loaded here when lblfile is set.
''' </summary>
Friend Class frmViewer
	Inherits System.Windows.Forms.Form
	Private Sub lblfile_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles lblfile.TextChanged
		On Error Resume Next
		Dim viewfile As String = lblfile.Text
		' A missing file leaves the list empty (LoadfiletoList clears it first).
		If viewfile <> "" Then LoadfiletoList(viewfile, lstView)
	End Sub
End Class
