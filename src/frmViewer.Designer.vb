<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmViewer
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
	Friend WithEvents lblfile As System.Windows.Forms.Label
	Friend WithEvents lstView As System.Windows.Forms.ListBox
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.lblfile = New System.Windows.Forms.Label
		Me.lstView = New System.Windows.Forms.ListBox
		Me.SuspendLayout()
		'
		'lblfile
		'
		Me.lblfile.AutoEllipsis = True
		Me.lblfile.Dock = System.Windows.Forms.DockStyle.Top
		Me.lblfile.ForeColor = System.Drawing.Color.Navy
		Me.lblfile.Name = "lblfile"
		Me.lblfile.Size = New System.Drawing.Size(600, 18)
		'
		'lstView
		'
		Me.lstView.Dock = System.Windows.Forms.DockStyle.Fill
		Me.lstView.Font = New System.Drawing.Font("Courier New", 9.0!)
		Me.lstView.HorizontalScrollbar = True
		Me.lstView.IntegralHeight = False
		Me.lstView.Name = "lstView"
		Me.lstView.TabIndex = 0
		'
		'frmViewer
		'
		Me.ClientSize = New System.Drawing.Size(600, 450)
		Me.Controls.Add(Me.lstView)
		Me.Controls.Add(Me.lblfile)
		Me.Name = "frmViewer"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.ResumeLayout(False)
	End Sub
End Class
