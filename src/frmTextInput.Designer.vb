<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmTextInput
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	Private components As System.ComponentModel.IContainer
	Friend WithEvents Text1 As System.Windows.Forms.TextBox
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Text1 = New System.Windows.Forms.TextBox
		Me.SuspendLayout()
		'
		'Text1
		'
		Me.Text1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Text1.Font = New System.Drawing.Font("Arial", 14.0!, System.Drawing.FontStyle.Bold)
		Me.Text1.ForeColor = System.Drawing.Color.Navy
		Me.Text1.Multiline = True
		Me.Text1.Name = "Text1"
		Me.Text1.ReadOnly = True
		Me.Text1.TabStop = False
		Me.Text1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'frmTextInput
		'
		Me.ClientSize = New System.Drawing.Size(260, 40)
		Me.Controls.Add(Me.Text1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
		Me.Name = "frmTextInput"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.TopMost = True
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
