<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmLogin
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Public ToolTip1 As System.Windows.Forms.ToolTip
	Public WithEvents mnuChange As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuSpace As System.Windows.Forms.ToolStripSeparator
	Public WithEvents mnuViewer As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuRegister As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuPassword As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
	Public WithEvents cmdStart As System.Windows.Forms.CheckBox
	Public CommonDialog1Open As System.Windows.Forms.OpenFileDialog
	Public WithEvents txtConfirm As System.Windows.Forms.TextBox
	Public WithEvents Picture1 As System.Windows.Forms.PictureBox
	Public WithEvents txtPass As System.Windows.Forms.TextBox
	Public WithEvents txtUser As System.Windows.Forms.TextBox
	Public WithEvents lblConfirm As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLogin))
		Me.ToolTip1 = New System.Windows.Forms.ToolTip(components)
		Me.MainMenu1 = New System.Windows.Forms.MenuStrip
		Me.mnuPassword = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuChange = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuSpace = New System.Windows.Forms.ToolStripSeparator
		Me.mnuViewer = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuRegister = New System.Windows.Forms.ToolStripMenuItem
		Me.SetLanguageToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.EnglishToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.SpanishToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.SelectDatabaseToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
		Me.cmdStart = New System.Windows.Forms.CheckBox
		Me.txtConfirm = New System.Windows.Forms.TextBox
		Me.Picture1 = New System.Windows.Forms.PictureBox
		Me.txtPass = New System.Windows.Forms.TextBox
		Me.txtUser = New System.Windows.Forms.TextBox
		Me.lblConfirm = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.Button1 = New System.Windows.Forms.Button
		Me.CommonDialog1Open = New System.Windows.Forms.OpenFileDialog
		Me.Button2 = New System.Windows.Forms.Button
		Me.MainMenu1.SuspendLayout()
		CType(Me.Picture1, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'MainMenu1
		'
		Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPassword})
		resources.ApplyResources(Me.MainMenu1, "MainMenu1")
		Me.MainMenu1.Name = "MainMenu1"
		'
		'mnuPassword
		'
		Me.mnuPassword.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuChange, Me.mnuSpace, Me.mnuViewer, Me.mnuRegister, Me.SetLanguageToolStripMenuItem, Me.SelectDatabaseToolStripMenuItem})
		Me.mnuPassword.Name = "mnuPassword"
		resources.ApplyResources(Me.mnuPassword, "mnuPassword")
		'
		'mnuChange
		'
		Me.mnuChange.Name = "mnuChange"
		resources.ApplyResources(Me.mnuChange, "mnuChange")
		'
		'mnuSpace
		'
		Me.mnuSpace.Name = "mnuSpace"
		resources.ApplyResources(Me.mnuSpace, "mnuSpace")
		'
		'mnuViewer
		'
		Me.mnuViewer.Name = "mnuViewer"
		resources.ApplyResources(Me.mnuViewer, "mnuViewer")
		'
		'mnuRegister
		'
		Me.mnuRegister.Name = "mnuRegister"
		resources.ApplyResources(Me.mnuRegister, "mnuRegister")
		'
		'SetLanguageToolStripMenuItem
		'
		Me.SetLanguageToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EnglishToolStripMenuItem, Me.SpanishToolStripMenuItem})
		Me.SetLanguageToolStripMenuItem.Name = "SetLanguageToolStripMenuItem"
		resources.ApplyResources(Me.SetLanguageToolStripMenuItem, "SetLanguageToolStripMenuItem")
		'
		'EnglishToolStripMenuItem
		'
		Me.EnglishToolStripMenuItem.Name = "EnglishToolStripMenuItem"
		resources.ApplyResources(Me.EnglishToolStripMenuItem, "EnglishToolStripMenuItem")
		'
		'SpanishToolStripMenuItem
		'
		Me.SpanishToolStripMenuItem.Name = "SpanishToolStripMenuItem"
		resources.ApplyResources(Me.SpanishToolStripMenuItem, "SpanishToolStripMenuItem")
		'
		'SelectDatabaseToolStripMenuItem
		'
		Me.SelectDatabaseToolStripMenuItem.Name = "SelectDatabaseToolStripMenuItem"
		resources.ApplyResources(Me.SelectDatabaseToolStripMenuItem, "SelectDatabaseToolStripMenuItem")
		'
		'cmdStart
		'
		resources.ApplyResources(Me.cmdStart, "cmdStart")
		Me.cmdStart.BackColor = System.Drawing.SystemColors.Control
		Me.cmdStart.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdStart.ForeColor = System.Drawing.Color.FromARGB(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.cmdStart.Name = "cmdStart"
		Me.cmdStart.UseVisualStyleBackColor = False
		'
		'txtConfirm
		'
		Me.txtConfirm.AcceptsReturn = True
		Me.txtConfirm.BackColor = System.Drawing.SystemColors.Menu
		Me.txtConfirm.Cursor = System.Windows.Forms.Cursors.IBeam
		resources.ApplyResources(Me.txtConfirm, "txtConfirm")
		Me.txtConfirm.ForeColor = System.Drawing.Color.FromARGB(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.txtConfirm.Name = "txtConfirm"
		'
		'Picture1
		'
		Me.Picture1.BackColor = System.Drawing.Color.White
		Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
		resources.ApplyResources(Me.Picture1, "Picture1")
		Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Picture1.Name = "Picture1"
		Me.Picture1.TabStop = False
		'
		'txtPass
		'
		Me.txtPass.AcceptsReturn = True
		Me.txtPass.BackColor = System.Drawing.SystemColors.Menu
		Me.txtPass.Cursor = System.Windows.Forms.Cursors.IBeam
		resources.ApplyResources(Me.txtPass, "txtPass")
		Me.txtPass.ForeColor = System.Drawing.Color.FromARGB(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.txtPass.Name = "txtPass"
		'
		'txtUser
		'
		Me.txtUser.AcceptsReturn = True
		Me.txtUser.BackColor = System.Drawing.SystemColors.Menu
		Me.txtUser.Cursor = System.Windows.Forms.Cursors.IBeam
		resources.ApplyResources(Me.txtUser, "txtUser")
		Me.txtUser.ForeColor = System.Drawing.Color.FromARGB(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
		Me.txtUser.Name = "txtUser"
		'
		'lblConfirm
		'
		resources.ApplyResources(Me.lblConfirm, "lblConfirm")
		Me.lblConfirm.BackColor = System.Drawing.Color.Transparent
		Me.lblConfirm.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblConfirm.ForeColor = System.Drawing.Color.FromARGB(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.lblConfirm.Name = "lblConfirm"
		'
		'Label2
		'
		resources.ApplyResources(Me.Label2, "Label2")
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.Color.FromARGB(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.Label2.Name = "Label2"
		'
		'Label1
		'
		resources.ApplyResources(Me.Label1, "Label1")
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.Color.FromARGB(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.Label1.Name = "Label1"
		'
		'Button1
		'
		resources.ApplyResources(Me.Button1, "Button1")
		Me.Button1.Name = "Button1"
		Me.Button1.UseVisualStyleBackColor = True
		'
		'Button2
		'
		resources.ApplyResources(Me.Button2, "Button2")
		Me.Button2.Name = "Button2"
		Me.Button2.UseVisualStyleBackColor = True
		'
		'frmLogin
		'
		resources.ApplyResources(Me, "$this")
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.Color.White
		Me.Controls.Add(Me.Picture1)
		Me.Controls.Add(Me.Button2)
		Me.Controls.Add(Me.txtPass)
		Me.Controls.Add(Me.txtUser)
		Me.Controls.Add(Me.Button1)
		Me.Controls.Add(Me.cmdStart)
		Me.Controls.Add(Me.txtConfirm)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.MainMenu1)
		Me.Controls.Add(Me.lblConfirm)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.ForeColor = System.Drawing.Color.FromARGB(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmLogin"
		Me.MainMenu1.ResumeLayout(False)
		Me.MainMenu1.PerformLayout()
		CType(Me.Picture1, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents Button1 As System.Windows.Forms.Button
	Friend WithEvents SetLanguageToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents EnglishToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents SpanishToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents SelectDatabaseToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
	Friend WithEvents Button2 As System.Windows.Forms.Button
#End Region 
End Class
