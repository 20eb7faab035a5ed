<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmTrial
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
	Public WithEvents lblInfo As System.Windows.Forms.Label
	Public WithEvents cmdContinue As System.Windows.Forms.Button
	Public WithEvents cmdRegInfo As System.Windows.Forms.Button
	Public WithEvents cmdCode As System.Windows.Forms.Button
	Public WithEvents cmdExit As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.lblInfo = New System.Windows.Forms.Label
		Me.cmdContinue = New System.Windows.Forms.Button
		Me.cmdRegInfo = New System.Windows.Forms.Button
		Me.cmdCode = New System.Windows.Forms.Button
		Me.cmdExit = New System.Windows.Forms.Button
		Me.SuspendLayout()
		'
		'lblInfo
		'
		Me.lblInfo.Location = New System.Drawing.Point(12, 12)
		Me.lblInfo.Name = "lblInfo"
		Me.lblInfo.Size = New System.Drawing.Size(376, 60)
		Me.lblInfo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'cmdRegInfo
		'
		Me.cmdRegInfo.Location = New System.Drawing.Point(12, 84)
		Me.cmdRegInfo.Name = "cmdRegInfo"
		Me.cmdRegInfo.Size = New System.Drawing.Size(110, 24)
		Me.cmdRegInfo.TabIndex = 2
		Me.cmdRegInfo.Text = "Registration info"
		'
		'cmdCode
		'
		Me.cmdCode.Location = New System.Drawing.Point(128, 84)
		Me.cmdCode.Name = "cmdCode"
		Me.cmdCode.Size = New System.Drawing.Size(110, 24)
		Me.cmdCode.TabIndex = 3
		Me.cmdCode.Text = "Enter code..."
		'
		'cmdContinue
		'
		Me.cmdContinue.Location = New System.Drawing.Point(244, 84)
		Me.cmdContinue.Name = "cmdContinue"
		Me.cmdContinue.Size = New System.Drawing.Size(70, 24)
		Me.cmdContinue.TabIndex = 0
		Me.cmdContinue.Text = "Continue"
		'
		'cmdExit
		'
		Me.cmdExit.Location = New System.Drawing.Point(318, 84)
		Me.cmdExit.Name = "cmdExit"
		Me.cmdExit.Size = New System.Drawing.Size(70, 24)
		Me.cmdExit.TabIndex = 1
		Me.cmdExit.Text = "Exit"
		'
		'frmTrial
		'
		Me.AcceptButton = Me.cmdContinue
		Me.ClientSize = New System.Drawing.Size(400, 120)
		Me.Controls.Add(Me.lblInfo)
		Me.Controls.Add(Me.cmdRegInfo)
		Me.Controls.Add(Me.cmdCode)
		Me.Controls.Add(Me.cmdContinue)
		Me.Controls.Add(Me.cmdExit)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmTrial"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Limited-Time License"
		Me.ResumeLayout(False)
	End Sub
End Class
