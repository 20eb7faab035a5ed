''' <summary>
''' Mode banner ("VIEW ONLY", "EDIT MODE", "Emailing.."). It shows ViewOnlyMidText on the OLE
''' colour ViewOnlyMidColor and closes itself after a second, as no caller closes it.
''' </summary>
Friend Class frmViewOnlyMid
	Inherits System.Windows.Forms.Form
	' A closed modal form is only hidden, so the banner is set up on every showing.
	Private Sub frmViewOnlyMid_VisibleChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.VisibleChanged
		On Error Resume Next
		If Not Visible Then Exit Sub
		Label1.Text = ViewOnlyMidText
		Label1.BackColor = System.Drawing.ColorTranslator.FromOle(ViewOnlyMidColor)
		Timer1.Enabled = True
	End Sub
	Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
		Timer1.Enabled = False
		' Mono's Close does nothing while a message box has the banner disabled; Dispose always works.
		If Modal Then Me.Close() Else Me.Dispose()
	End Sub
End Class
