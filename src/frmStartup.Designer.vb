<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmStartup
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
	Public WithEvents Check3 As System.Windows.Forms.CheckBox
	Public WithEvents Check1 As System.Windows.Forms.CheckBox
	Public WithEvents Check2 As System.Windows.Forms.CheckBox
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents txtOrg As System.Windows.Forms.TextBox
	Public WithEvents txtAdmin As System.Windows.Forms.TextBox
	Public WithEvents txtPass As System.Windows.Forms.TextBox
	Public WithEvents txtDBName As System.Windows.Forms.TextBox
	Public WithEvents Command1 As System.Windows.Forms.Button
	Public WithEvents Command2 As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.Check3 = New System.Windows.Forms.CheckBox
		Me.Check1 = New System.Windows.Forms.CheckBox
		Me.Check2 = New System.Windows.Forms.CheckBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.txtOrg = New System.Windows.Forms.TextBox
		Me.txtAdmin = New System.Windows.Forms.TextBox
		Me.txtPass = New System.Windows.Forms.TextBox
		Me.txtDBName = New System.Windows.Forms.TextBox
		Me.Command1 = New System.Windows.Forms.Button
		Me.Command2 = New System.Windows.Forms.Button
		Me.SuspendLayout()
		'
		'Check3
		'
		Me.Check3.Location = New System.Drawing.Point(12, 12)
		Me.Check3.Name = "Check3"
		Me.Check3.Size = New System.Drawing.Size(400, 20)
		Me.Check3.TabIndex = 0
		Me.Check3.Text = "First-time installation for the organization: create a new database"
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(32, 40)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(150, 16)
		Me.Label1.Text = "Organization"
		'
		'txtOrg
		'
		Me.txtOrg.Location = New System.Drawing.Point(190, 38)
		Me.txtOrg.Name = "txtOrg"
		Me.txtOrg.Size = New System.Drawing.Size(220, 20)
		Me.txtOrg.TabIndex = 1
		'
		'Label2
		'
		Me.Label2.Location = New System.Drawing.Point(32, 66)
		Me.Label2.Name = "Label2"
		Me.Label2.Size = New System.Drawing.Size(150, 16)
		Me.Label2.Text = "Administrator user name"
		'
		'txtAdmin
		'
		Me.txtAdmin.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.txtAdmin.Location = New System.Drawing.Point(190, 64)
		Me.txtAdmin.Name = "txtAdmin"
		Me.txtAdmin.Size = New System.Drawing.Size(220, 20)
		Me.txtAdmin.TabIndex = 2
		'
		'Label3
		'
		Me.Label3.Location = New System.Drawing.Point(32, 92)
		Me.Label3.Name = "Label3"
		Me.Label3.Size = New System.Drawing.Size(150, 16)
		Me.Label3.Text = "Administrator password"
		'
		'txtPass
		'
		Me.txtPass.Location = New System.Drawing.Point(190, 90)
		Me.txtPass.Name = "txtPass"
		Me.txtPass.PasswordChar = "*"c
		Me.txtPass.Size = New System.Drawing.Size(220, 20)
		Me.txtPass.TabIndex = 3
		'
		'Label4
		'
		Me.Label4.Location = New System.Drawing.Point(32, 118)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(150, 16)
		Me.Label4.Text = "Database name"
		'
		'txtDBName
		'
		Me.txtDBName.Location = New System.Drawing.Point(190, 116)
		Me.txtDBName.Name = "txtDBName"
		Me.txtDBName.Size = New System.Drawing.Size(220, 20)
		Me.txtDBName.TabIndex = 4
		'
		'Check1
		'
		Me.Check1.Location = New System.Drawing.Point(12, 148)
		Me.Check1.Name = "Check1"
		Me.Check1.Size = New System.Drawing.Size(400, 20)
		Me.Check1.TabIndex = 5
		Me.Check1.Text = "Connect this workstation to an existing database"
		'
		'Check2
		'
		Me.Check2.Location = New System.Drawing.Point(12, 172)
		Me.Check2.Name = "Check2"
		Me.Check2.Size = New System.Drawing.Size(400, 20)
		Me.Check2.TabIndex = 6
		Me.Check2.Text = "Install this workstation on an existing database"
		'
		'Command1
		'
		Me.Command1.Location = New System.Drawing.Point(254, 204)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(75, 24)
		Me.Command1.TabIndex = 7
		Me.Command1.Text = "Continue"
		'
		'Command2
		'
		Me.Command2.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.Command2.Location = New System.Drawing.Point(335, 204)
		Me.Command2.Name = "Command2"
		Me.Command2.Size = New System.Drawing.Size(75, 24)
		Me.Command2.TabIndex = 8
		Me.Command2.Text = "Cancel"
		'
		'frmStartup
		'
		Me.AcceptButton = Me.Command1
		Me.CancelButton = Me.Command2
		Me.ClientSize = New System.Drawing.Size(424, 240)
		Me.Controls.Add(Me.Check3)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.txtOrg)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.txtAdmin)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.txtPass)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.txtDBName)
		Me.Controls.Add(Me.Check1)
		Me.Controls.Add(Me.Check2)
		Me.Controls.Add(Me.Command1)
		Me.Controls.Add(Me.Command2)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmStartup"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Setup"
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
