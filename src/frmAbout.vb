''' <summary>
''' About box: program name and version, and the organisation of the open database.
''' </summary>
Friend Class frmAbout
	Inherits System.Windows.Forms.Form
	Private Sub frmAbout_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error Resume Next
		Me.Text = "About " & My.Application.Info.ProductName
		lblInfo.Text = My.Application.Info.ProductName & CRLF & VersionText & CRLF & CRLF & CmpnyNm
	End Sub
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		Me.Close()
	End Sub
End Class
