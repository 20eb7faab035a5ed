''' <summary>
''' Modeless notice ("SAVING ECO...") in Text1; the ECO form shows and closes it.
''' </summary>
Friend Class frmTextInput
	Inherits System.Windows.Forms.Form
End Class
