<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmECOresp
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
	Public WithEvents lblGroup As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents txtLog As System.Windows.Forms.TextBox
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents txtResp As System.Windows.Forms.TextBox
	Public WithEvents optApprove As System.Windows.Forms.RadioButton
	Public WithEvents optComment As System.Windows.Forms.RadioButton
	Public WithEvents optDisapprove As System.Windows.Forms.RadioButton
	Public WithEvents cmdOK As System.Windows.Forms.Button
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim fnt As New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblGroup = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.txtLog = New System.Windows.Forms.TextBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.txtResp = New System.Windows.Forms.TextBox
		Me.optApprove = New System.Windows.Forms.RadioButton
		Me.optComment = New System.Windows.Forms.RadioButton
		Me.optDisapprove = New System.Windows.Forms.RadioButton
		Me.cmdOK = New System.Windows.Forms.Button
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.SuspendLayout()
		'
		'lblGroup
		'
		Me.lblGroup.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblGroup.ForeColor = System.Drawing.Color.Navy
		Me.lblGroup.Location = New System.Drawing.Point(8, 8)
		Me.lblGroup.Name = "lblGroup"
		Me.lblGroup.Size = New System.Drawing.Size(424, 18)
		'
		'Label1
		'
		Me.Label1.Font = fnt
		Me.Label1.Location = New System.Drawing.Point(8, 30)
		Me.Label1.Size = New System.Drawing.Size(200, 15)
		Me.Label1.Text = "Discussion (newest first):"
		'
		'txtLog
		'
		Me.txtLog.BackColor = System.Drawing.SystemColors.Window
		Me.txtLog.Font = fnt
		Me.txtLog.Location = New System.Drawing.Point(8, 46)
		Me.txtLog.Multiline = True
		Me.txtLog.Name = "txtLog"
		Me.txtLog.ReadOnly = True
		Me.txtLog.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.txtLog.Size = New System.Drawing.Size(424, 170)
		Me.txtLog.TabStop = False
		'
		'Label2
		'
		Me.Label2.Font = fnt
		Me.Label2.Location = New System.Drawing.Point(8, 224)
		Me.Label2.Size = New System.Drawing.Size(200, 15)
		Me.Label2.Text = "Response:"
		'
		'txtResp
		'
		Me.txtResp.Font = fnt
		Me.txtResp.Location = New System.Drawing.Point(8, 240)
		Me.txtResp.Multiline = True
		Me.txtResp.Name = "txtResp"
		Me.txtResp.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
		Me.txtResp.Size = New System.Drawing.Size(424, 80)
		Me.txtResp.TabIndex = 0
		'
		'optApprove
		'
		Me.optApprove.Font = fnt
		Me.optApprove.ForeColor = System.Drawing.Color.Green
		Me.optApprove.Location = New System.Drawing.Point(8, 326)
		Me.optApprove.Name = "optApprove"
		Me.optApprove.Size = New System.Drawing.Size(90, 20)
		Me.optApprove.TabIndex = 1
		Me.optApprove.Text = "Approve"
		'
		'optComment
		'
		Me.optComment.Checked = True
		Me.optComment.Font = fnt
		Me.optComment.Location = New System.Drawing.Point(104, 326)
		Me.optComment.Name = "optComment"
		Me.optComment.Size = New System.Drawing.Size(170, 20)
		Me.optComment.TabIndex = 2
		Me.optComment.Text = "Comment only (not approved)"
		'
		'optDisapprove
		'
		Me.optDisapprove.Font = fnt
		Me.optDisapprove.ForeColor = System.Drawing.Color.Red
		Me.optDisapprove.Location = New System.Drawing.Point(280, 326)
		Me.optDisapprove.Name = "optDisapprove"
		Me.optDisapprove.Size = New System.Drawing.Size(100, 20)
		Me.optDisapprove.TabIndex = 3
		Me.optDisapprove.Text = "Disapprove"
		'
		'cmdOK
		'
		Me.cmdOK.Location = New System.Drawing.Point(276, 354)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.Size = New System.Drawing.Size(75, 25)
		Me.cmdOK.TabIndex = 4
		Me.cmdOK.Text = "&Submit"
		'
		'cmdCancel
		'
		Me.cmdCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
		Me.cmdCancel.Location = New System.Drawing.Point(357, 354)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(75, 25)
		Me.cmdCancel.TabIndex = 5
		Me.cmdCancel.Text = "&Cancel"
		'
		'frmECOresp
		'
		Me.CancelButton = Me.cmdCancel
		Me.ClientSize = New System.Drawing.Size(440, 387)
		Me.Controls.Add(Me.lblGroup)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.txtLog)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.txtResp)
		Me.Controls.Add(Me.optApprove)
		Me.Controls.Add(Me.optComment)
		Me.Controls.Add(Me.optDisapprove)
		Me.Controls.Add(Me.cmdOK)
		Me.Controls.Add(Me.cmdCancel)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmECOresp"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Response"
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
