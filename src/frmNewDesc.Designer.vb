<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmNewDesc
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
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents lblOldStatus As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents txtNewDesc As System.Windows.Forms.TextBox
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
	Public WithEvents lblDisp As System.Windows.Forms.Label
	Public WithEvents Check1 As System.Windows.Forms.CheckBox
	Public WithEvents Check3 As System.Windows.Forms.CheckBox
	Public WithEvents Check6 As System.Windows.Forms.CheckBox
	Public WithEvents Check4 As System.Windows.Forms.CheckBox
	Public WithEvents Check5 As System.Windows.Forms.CheckBox
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents cmbDispStat As System.Windows.Forms.ComboBox
	Public WithEvents cmdOK As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim fnt As New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Dim navy As System.Drawing.Color = System.Drawing.Color.Navy
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.lblOldStatus = New System.Windows.Forms.Label
		Me.Label6 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.txtNewDesc = New System.Windows.Forms.TextBox
		Me.Frame4 = New System.Windows.Forms.GroupBox
		Me.lblDisp = New System.Windows.Forms.Label
		Me.Check1 = New System.Windows.Forms.CheckBox
		Me.Check3 = New System.Windows.Forms.CheckBox
		Me.Check6 = New System.Windows.Forms.CheckBox
		Me.Check4 = New System.Windows.Forms.CheckBox
		Me.Check5 = New System.Windows.Forms.CheckBox
		Me.Label9 = New System.Windows.Forms.Label
		Me.cmbDispStat = New System.Windows.Forms.ComboBox
		Me.cmdOK = New System.Windows.Forms.Button
		Me.Frame4.SuspendLayout()
		Me.SuspendLayout()
		'
		'Label2, Label1: old revision P/N
		'
		Me.Label2.Font = fnt
		Me.Label2.Location = New System.Drawing.Point(8, 10)
		Me.Label2.Size = New System.Drawing.Size(110, 17)
		Me.Label2.Text = "Old Revision P/N:"
		Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label1.Font = fnt
		Me.Label1.ForeColor = navy
		Me.Label1.Location = New System.Drawing.Point(120, 8)
		Me.Label1.Size = New System.Drawing.Size(180, 19)
		'
		'Label5, Label3: old description
		'
		Me.Label5.Font = fnt
		Me.Label5.Location = New System.Drawing.Point(8, 36)
		Me.Label5.Size = New System.Drawing.Size(110, 17)
		Me.Label5.Text = "Old Description:"
		Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label3.Font = fnt
		Me.Label3.ForeColor = navy
		Me.Label3.Location = New System.Drawing.Point(120, 34)
		Me.Label3.Size = New System.Drawing.Size(360, 19)
		'
		'Label7, lblOldStatus: old status
		'
		Me.Label7.Font = fnt
		Me.Label7.Location = New System.Drawing.Point(310, 10)
		Me.Label7.Size = New System.Drawing.Size(74, 17)
		Me.Label7.Text = "Old Status:"
		Me.lblOldStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblOldStatus.Font = fnt
		Me.lblOldStatus.ForeColor = navy
		Me.lblOldStatus.Location = New System.Drawing.Point(386, 8)
		Me.lblOldStatus.Size = New System.Drawing.Size(94, 19)
		'
		'Label6, Label4: new revision P/N
		'
		Me.Label6.Font = fnt
		Me.Label6.Location = New System.Drawing.Point(8, 68)
		Me.Label6.Size = New System.Drawing.Size(110, 17)
		Me.Label6.Text = "New Revision P/N:"
		Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Label4.Font = fnt
		Me.Label4.ForeColor = navy
		Me.Label4.Location = New System.Drawing.Point(120, 66)
		Me.Label4.Size = New System.Drawing.Size(180, 19)
		'
		'Label8, txtNewDesc: new description
		'
		Me.Label8.Font = fnt
		Me.Label8.Location = New System.Drawing.Point(8, 94)
		Me.Label8.Size = New System.Drawing.Size(110, 17)
		Me.Label8.Text = "New Description:"
		Me.txtNewDesc.Font = fnt
		Me.txtNewDesc.ForeColor = navy
		Me.txtNewDesc.Location = New System.Drawing.Point(120, 92)
		Me.txtNewDesc.MaxLength = 60
		Me.txtNewDesc.Name = "txtNewDesc"
		Me.txtNewDesc.Size = New System.Drawing.Size(360, 20)
		Me.txtNewDesc.TabIndex = 0
		'
		'Frame4: disposition for the old revision, as on the ECO form
		'
		Me.Frame4.Controls.Add(Me.lblDisp)
		Me.Frame4.Controls.Add(Me.Check1)
		Me.Frame4.Controls.Add(Me.Check3)
		Me.Frame4.Controls.Add(Me.Check6)
		Me.Frame4.Controls.Add(Me.Check4)
		Me.Frame4.Controls.Add(Me.Check5)
		Me.Frame4.Controls.Add(Me.Label9)
		Me.Frame4.Controls.Add(Me.cmbDispStat)
		Me.Frame4.Font = fnt
		Me.Frame4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
		Me.Frame4.Location = New System.Drawing.Point(8, 122)
		Me.Frame4.Size = New System.Drawing.Size(472, 100)
		Me.Frame4.TabIndex = 1
		Me.Frame4.TabStop = False
		Me.Frame4.Text = "Disposition for Old Revision:"
		Me.lblDisp.ForeColor = navy
		Me.lblDisp.Location = New System.Drawing.Point(8, 18)
		Me.lblDisp.Size = New System.Drawing.Size(200, 17)
		Me.Check1.ForeColor = navy
		Me.Check1.Location = New System.Drawing.Point(8, 40)
		Me.Check1.Name = "Check1"
		Me.Check1.Size = New System.Drawing.Size(90, 17)
		Me.Check1.TabIndex = 0
		Me.Check1.Text = "Scrap"
		Me.Check3.ForeColor = navy
		Me.Check3.Location = New System.Drawing.Point(8, 58)
		Me.Check3.Name = "Check3"
		Me.Check3.Size = New System.Drawing.Size(90, 17)
		Me.Check3.TabIndex = 1
		Me.Check3.Text = "Rework"
		Me.Check6.ForeColor = navy
		Me.Check6.Location = New System.Drawing.Point(8, 76)
		Me.Check6.Name = "Check6"
		Me.Check6.Size = New System.Drawing.Size(90, 17)
		Me.Check6.TabIndex = 2
		Me.Check6.Text = "Deplete"
		Me.Check4.ForeColor = navy
		Me.Check4.Location = New System.Drawing.Point(110, 40)
		Me.Check4.Name = "Check4"
		Me.Check4.Size = New System.Drawing.Size(110, 17)
		Me.Check4.TabIndex = 3
		Me.Check4.Text = "Modify safety"
		Me.Check5.ForeColor = navy
		Me.Check5.Location = New System.Drawing.Point(110, 58)
		Me.Check5.Name = "Check5"
		Me.Check5.Size = New System.Drawing.Size(110, 17)
		Me.Check5.TabIndex = 4
		Me.Check5.Text = "No changes"
		Me.Label9.ForeColor = navy
		Me.Label9.Location = New System.Drawing.Point(250, 42)
		Me.Label9.Size = New System.Drawing.Size(100, 17)
		Me.Label9.Text = "Status:"
		Me.cmbDispStat.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbDispStat.ForeColor = navy
		Me.cmbDispStat.Location = New System.Drawing.Point(250, 60)
		Me.cmbDispStat.Name = "cmbDispStat"
		Me.cmbDispStat.Size = New System.Drawing.Size(150, 21)
		Me.cmbDispStat.TabIndex = 5
		'
		'cmdOK
		'
		Me.cmdOK.Location = New System.Drawing.Point(405, 230)
		Me.cmdOK.Name = "cmdOK"
		Me.cmdOK.Size = New System.Drawing.Size(75, 25)
		Me.cmdOK.TabIndex = 2
		Me.cmdOK.Text = "OK"
		'
		'frmNewDesc
		'
		Me.AcceptButton = Me.cmdOK
		Me.ClientSize = New System.Drawing.Size(488, 263)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Label5)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.Label7)
		Me.Controls.Add(Me.lblOldStatus)
		Me.Controls.Add(Me.Label6)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.Label8)
		Me.Controls.Add(Me.txtNewDesc)
		Me.Controls.Add(Me.Frame4)
		Me.Controls.Add(Me.cmdOK)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmNewDesc"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "New Revision"
		Me.Frame4.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
