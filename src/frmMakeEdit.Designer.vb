<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmMakeEdit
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
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
	Public WithEvents mnuOptions As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuOpt1 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuOpt2 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuOpt3 As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents Label1 As System.Windows.Forms.Label
	Public WithEvents Grid As System.Windows.Forms.DataGridView
	Public WithEvents ColNo As System.Windows.Forms.DataGridViewTextBoxColumn
	Public WithEvents ColIcon As System.Windows.Forms.DataGridViewImageColumn
	Public WithEvents ColPN As System.Windows.Forms.DataGridViewTextBoxColumn
	Public WithEvents ColQty As System.Windows.Forms.DataGridViewTextBoxColumn
	Public WithEvents ColDesc As System.Windows.Forms.DataGridViewTextBoxColumn
	Public WithEvents ColRefs As System.Windows.Forms.DataGridViewTextBoxColumn
	Public WithEvents ColKey As System.Windows.Forms.DataGridViewTextBoxColumn
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents txtPN As System.Windows.Forms.TextBox
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents txtQty As System.Windows.Forms.TextBox
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents txtRefs As System.Windows.Forms.TextBox
	Public WithEvents cmdAdd As System.Windows.Forms.Button
	Public WithEvents cmdDelete As System.Windows.Forms.Button
	Public WithEvents cmdSave As System.Windows.Forms.Button
	Public WithEvents cmdExit As System.Windows.Forms.Button
	Public WithEvents lstBOM As System.Windows.Forms.ListBox
	Public WithEvents lstBOMs As System.Windows.Forms.ListBox
	Public WithEvents lstExport As System.Windows.Forms.ListBox
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim fnt As New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.MainMenu1 = New System.Windows.Forms.MenuStrip
		Me.mnuOptions = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuOpt1 = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuOpt2 = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuOpt3 = New System.Windows.Forms.ToolStripMenuItem
		Me.Label1 = New System.Windows.Forms.Label
		Me.Grid = New System.Windows.Forms.DataGridView
		Me.ColNo = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.ColIcon = New System.Windows.Forms.DataGridViewImageColumn
		Me.ColPN = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.ColQty = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.ColDesc = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.ColRefs = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.ColKey = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Label2 = New System.Windows.Forms.Label
		Me.txtPN = New System.Windows.Forms.TextBox
		Me.Label3 = New System.Windows.Forms.Label
		Me.txtQty = New System.Windows.Forms.TextBox
		Me.Label4 = New System.Windows.Forms.Label
		Me.txtRefs = New System.Windows.Forms.TextBox
		Me.cmdAdd = New System.Windows.Forms.Button
		Me.cmdDelete = New System.Windows.Forms.Button
		Me.cmdSave = New System.Windows.Forms.Button
		Me.cmdExit = New System.Windows.Forms.Button
		Me.lstBOM = New System.Windows.Forms.ListBox
		Me.lstBOMs = New System.Windows.Forms.ListBox
		Me.lstExport = New System.Windows.Forms.ListBox
		Me.MainMenu1.SuspendLayout()
		CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'MainMenu1: the options filter condensed BOM listings (LoadCondBOM) by prefix while this
		'window is open
		'
		Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOptions})
		Me.MainMenu1.Name = "MainMenu1"
		Me.mnuOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuOpt1, Me.mnuOpt2, Me.mnuOpt3})
		Me.mnuOptions.Name = "mnuOptions"
		Me.mnuOptions.Text = "&Options"
		Me.mnuOpt1.CheckOnClick = True
		Me.mnuOpt1.Name = "mnuOpt1"
		Me.mnuOpt2.CheckOnClick = True
		Me.mnuOpt2.Name = "mnuOpt2"
		Me.mnuOpt3.CheckOnClick = True
		Me.mnuOpt3.Name = "mnuOpt3"
		'
		'Label1
		'
		Me.Label1.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.Color.Navy
		Me.Label1.Location = New System.Drawing.Point(8, 30)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(600, 18)
		'
		'Grid: the columns LoadBOMtoGridData fills and WriteBOMFileGrid reads
		'
		Me.Grid.AllowUserToAddRows = False
		Me.Grid.AllowUserToDeleteRows = False
		Me.Grid.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
			Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.Grid.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
		Me.Grid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ColNo, Me.ColIcon, Me.ColPN, Me.ColQty, Me.ColDesc, Me.ColRefs, Me.ColKey})
		Me.Grid.Font = fnt
		Me.Grid.Location = New System.Drawing.Point(8, 52)
		Me.Grid.MultiSelect = False
		Me.Grid.Name = "Grid"
		Me.Grid.ReadOnly = True
		Me.Grid.RowHeadersVisible = False
		Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.Grid.Size = New System.Drawing.Size(600, 300)
		Me.Grid.TabIndex = 0
		Me.ColNo.HeaderText = "#"
		Me.ColNo.Name = "ColNo"
		Me.ColNo.Width = 30
		Me.ColIcon.DefaultCellStyle.NullValue = Nothing
		Me.ColIcon.HeaderText = ""
		Me.ColIcon.Name = "ColIcon"
		Me.ColIcon.Width = 22
		Me.ColPN.HeaderText = "P/N"
		Me.ColPN.Name = "ColPN"
		Me.ColPN.Width = 120
		Me.ColQty.HeaderText = "Qty"
		Me.ColQty.Name = "ColQty"
		Me.ColQty.Width = 70
		Me.ColDesc.HeaderText = "Description"
		Me.ColDesc.Name = "ColDesc"
		Me.ColDesc.Width = 200
		Me.ColRefs.Width = 150
		Me.ColRefs.HeaderText = "Refs"
		Me.ColRefs.Name = "ColRefs"
		Me.ColKey.Name = "ColKey"
		Me.ColKey.Visible = False
		'
		'Label2, txtPN, Label3, txtQty, Label4, txtRefs: the line being added or changed
		'
		Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
		Me.Label2.Font = fnt
		Me.Label2.Location = New System.Drawing.Point(8, 360)
		Me.Label2.Size = New System.Drawing.Size(120, 15)
		Me.Label2.Text = "P/N"
		Me.txtPN.Anchor = Me.Label2.Anchor
		Me.txtPN.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
		Me.txtPN.Font = fnt
		Me.txtPN.Location = New System.Drawing.Point(8, 376)
		Me.txtPN.Name = "txtPN"
		Me.txtPN.Size = New System.Drawing.Size(120, 20)
		Me.txtPN.TabIndex = 1
		Me.Label3.Anchor = Me.Label2.Anchor
		Me.Label3.Font = fnt
		Me.Label3.Location = New System.Drawing.Point(134, 360)
		Me.Label3.Size = New System.Drawing.Size(60, 15)
		Me.Label3.Text = "Qty"
		Me.txtQty.Anchor = Me.Label2.Anchor
		Me.txtQty.Font = fnt
		Me.txtQty.Location = New System.Drawing.Point(134, 376)
		Me.txtQty.Name = "txtQty"
		Me.txtQty.Size = New System.Drawing.Size(60, 20)
		Me.txtQty.TabIndex = 2
		Me.Label4.Anchor = Me.Label2.Anchor
		Me.Label4.Font = fnt
		Me.Label4.Location = New System.Drawing.Point(200, 360)
		Me.Label4.Size = New System.Drawing.Size(150, 15)
		Me.Label4.Text = "Refs"
		Me.txtRefs.Anchor = Me.Label2.Anchor
		Me.txtRefs.Font = fnt
		Me.txtRefs.Location = New System.Drawing.Point(200, 376)
		Me.txtRefs.Name = "txtRefs"
		Me.txtRefs.Size = New System.Drawing.Size(246, 20)
		Me.txtRefs.TabIndex = 3
		'
		'cmdAdd, cmdDelete, cmdSave, cmdExit
		'
		Me.cmdAdd.Anchor = Me.Label2.Anchor
		Me.cmdAdd.Location = New System.Drawing.Point(452, 374)
		Me.cmdAdd.Name = "cmdAdd"
		Me.cmdAdd.Size = New System.Drawing.Size(75, 24)
		Me.cmdAdd.TabIndex = 4
		Me.cmdAdd.Text = "&Add/Change"
		Me.cmdDelete.Anchor = Me.Label2.Anchor
		Me.cmdDelete.Location = New System.Drawing.Point(533, 374)
		Me.cmdDelete.Name = "cmdDelete"
		Me.cmdDelete.Size = New System.Drawing.Size(75, 24)
		Me.cmdDelete.TabIndex = 5
		Me.cmdDelete.Text = "&Delete"
		Me.cmdSave.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.cmdSave.Location = New System.Drawing.Point(452, 408)
		Me.cmdSave.Name = "cmdSave"
		Me.cmdSave.Size = New System.Drawing.Size(75, 25)
		Me.cmdSave.TabIndex = 6
		Me.cmdSave.Text = "&Save"
		Me.cmdExit.Anchor = Me.cmdSave.Anchor
		Me.cmdExit.Location = New System.Drawing.Point(533, 408)
		Me.cmdExit.Name = "cmdExit"
		Me.cmdExit.Size = New System.Drawing.Size(75, 25)
		Me.cmdExit.TabIndex = 7
		Me.cmdExit.Text = "E&xit"
		'
		'lstBOM, lstBOMs, lstExport: work lists
		'
		Me.lstBOM.Name = "lstBOM"
		Me.lstBOM.Visible = False
		Me.lstBOMs.Name = "lstBOMs"
		Me.lstBOMs.Visible = False
		Me.lstExport.Name = "lstExport"
		Me.lstExport.Visible = False
		'
		'frmMakeEdit
		'
		Me.ClientSize = New System.Drawing.Size(616, 441)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Grid)
		Me.Controls.Add(Me.Label2)
		Me.Controls.Add(Me.txtPN)
		Me.Controls.Add(Me.Label3)
		Me.Controls.Add(Me.txtQty)
		Me.Controls.Add(Me.Label4)
		Me.Controls.Add(Me.txtRefs)
		Me.Controls.Add(Me.cmdAdd)
		Me.Controls.Add(Me.cmdDelete)
		Me.Controls.Add(Me.cmdSave)
		Me.Controls.Add(Me.cmdExit)
		Me.Controls.Add(Me.lstBOM)
		Me.Controls.Add(Me.lstBOMs)
		Me.Controls.Add(Me.lstExport)
		Me.Controls.Add(Me.MainMenu1)
		Me.MainMenuStrip = Me.MainMenu1
		Me.MinimizeBox = False
		Me.Name = "frmMakeEdit"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Edit BOM"
		Me.MainMenu1.ResumeLayout(False)
		Me.MainMenu1.PerformLayout()
		CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
