''' <summary>
''' Modeless progress window: the callers put the message in the caption and move Prog1.
''' </summary>
Friend Class frmProgress
	Inherits System.Windows.Forms.Form
End Class
