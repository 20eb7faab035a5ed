<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmDirBrowse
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
	Friend WithEvents txtPath As System.Windows.Forms.TextBox
	Friend WithEvents lstDirs As System.Windows.Forms.ListBox
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents cmdNewFolder As System.Windows.Forms.Button
	Friend WithEvents cmdOK As System.Windows.Forms.Button
	Friend WithEvents cmdCancel As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.txtPath = New System.Windows.Forms.TextBox
		Me.lstDirs = New System.Windows.Forms.ListBox
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.cmdNewFolder = New System.Windows.Forms.Button
		Me.cmdOK = New System.Windows.Forms.Button
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.Panel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'txtPath
		'
		Me.txtPath.Dock = System.Windows.Forms.DockStyle.Top
		Me.txtPath.Name = "txtPath"
		Me.txtPath.TabIndex = 0
		'
		'lstDirs
		'
		Me.lstDirs.Dock = System.Windows.Forms.DockStyle.Fill
		Me.lstDirs.IntegralHeight = False
		Me.lstDirs.Name = "lstDirs"
		Me.lstDirs.TabIndex = 1
		'
		'Panel1
		'
		Me.Panel1.Controls.Add(Me.cmdNewFolder)
		Me.Panel1.Controls.Add(Me.cmdOK)
		Me.Panel1.Controls.Add(Me.cmdCancel)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(400, 34)
		'
		'cmdNewFolder
		'
		Me.cmdNewFolder.Location = New System.Drawing.Point(6, 5)
		Me.cmdNewFolder.Name = "cmdNewFolder"
		Me.cmdNewFolder.Size = New System.Drawing.Size(90, 24)
		Me.cmdNewFolder.TabIndex = 2
		Me.cmdNewFolder.Text = "New folder"
		'
		'cmdOK
		'
		Me.cmdOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdOK.Location = New System.Drawing.Point(238, 5)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.Size = New System.Drawing.Size(75, 24)
		Me.cmdOK.TabIndex = 3
		Me.cmdOK.Text = "OK"
		'
		'cmdCancel
		'
		Me.cmdCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.Location = New System.Drawing.Point(319, 5)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(75, 24)
		Me.cmdCancel.TabIndex = 4
		Me.cmdCancel.Text = "Cancel"
		'
		'frmDirBrowse
		'
		Me.AcceptButton = Me.cmdOK
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(400, 320)
		Me.Controls.Add(Me.lstDirs)
		Me.Controls.Add(Me.txtPath)
		Me.Controls.Add(Me.Panel1)
		Me.MinimizeBox = False
		Me.Name = "frmDirBrowse"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Choose Folder"
		Me.Panel1.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
