<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmPDM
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
	Public WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuExit As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuOpen As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuDocs As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuParts As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuWhere As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuPrefixes As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuChkdOut As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuECO As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuNewECO As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuOpenECOs As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuAllECOs As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuECR As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuNewECR As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuAllECRs As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuTools As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuConfig As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuHelp As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuAbout As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents cmdOrg As System.Windows.Forms.Button
	Public WithEvents cmdOrg2 As System.Windows.Forms.Button
	Public WithEvents cmdGuide As System.Windows.Forms.Button
	Public WithEvents GridNotif As System.Windows.Forms.DataGridView
	Public WithEvents colType As System.Windows.Forms.DataGridViewTextBoxColumn
	Public WithEvents colPN As System.Windows.Forms.DataGridViewTextBoxColumn
	Public WithEvents colDesc As System.Windows.Forms.DataGridViewTextBoxColumn
	Public WithEvents colDate As System.Windows.Forms.DataGridViewTextBoxColumn
	Public WithEvents colFrom As System.Windows.Forms.DataGridViewTextBoxColumn
	Public WithEvents colStatus As System.Windows.Forms.DataGridViewTextBoxColumn
	Public WithEvents lstNotif As System.Windows.Forms.ListBox
	Public WithEvents TimerNotifs As System.Windows.Forms.Timer
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.MainMenu1 = New System.Windows.Forms.MenuStrip
		Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuExit = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuOpen = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuDocs = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuParts = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuWhere = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuPrefixes = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuChkdOut = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuECO = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuNewECO = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuOpenECOs = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuAllECOs = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuECR = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuNewECR = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuAllECRs = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuTools = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuConfig = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuHelp = New System.Windows.Forms.ToolStripMenuItem
		Me.mnuAbout = New System.Windows.Forms.ToolStripMenuItem
		Me.cmdOrg = New System.Windows.Forms.Button
		Me.cmdOrg2 = New System.Windows.Forms.Button
		Me.cmdGuide = New System.Windows.Forms.Button
		Me.GridNotif = New System.Windows.Forms.DataGridView
		Me.colType = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.colPN = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.colDesc = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.colDate = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.colFrom = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.colStatus = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.lstNotif = New System.Windows.Forms.ListBox
		Me.TimerNotifs = New System.Windows.Forms.Timer(Me.components)
		Me.MainMenu1.SuspendLayout()
		CType(Me.GridNotif, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'MainMenu1
		'
		Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuOpen, Me.mnuECO, Me.mnuECR, Me.mnuTools, Me.mnuHelp})
		Me.MainMenu1.Name = "MainMenu1"
		'
		'mnuFile
		'
		Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuExit})
		Me.mnuFile.Name = "mnuFile"
		Me.mnuFile.Text = "&File"
		Me.mnuExit.Name = "mnuExit"
		Me.mnuExit.Text = "E&xit"
		'
		'mnuOpen
		'
		Me.mnuOpen.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuDocs, Me.mnuParts, Me.mnuWhere, Me.mnuPrefixes, Me.mnuChkdOut})
		Me.mnuOpen.Name = "mnuOpen"
		Me.mnuOpen.Text = "&Open"
		Me.mnuDocs.Name = "mnuDocs"
		Me.mnuDocs.Text = "&Documents"
		Me.mnuParts.Name = "mnuParts"
		Me.mnuParts.Text = "&Parts"
		Me.mnuWhere.Name = "mnuWhere"
		Me.mnuWhere.Text = "&Search"
		Me.mnuPrefixes.Name = "mnuPrefixes"
		Me.mnuPrefixes.Text = "P&refixes"
		Me.mnuChkdOut.Name = "mnuChkdOut"
		Me.mnuChkdOut.Text = "&Checked-out documents"
		'
		'mnuECO
		'
		Me.mnuECO.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewECO, Me.mnuOpenECOs, Me.mnuAllECOs})
		Me.mnuECO.Name = "mnuECO"
		Me.mnuECO.Text = "&ECO"
		Me.mnuNewECO.Name = "mnuNewECO"
		Me.mnuNewECO.Text = "&New ECO..."
		Me.mnuOpenECOs.Name = "mnuOpenECOs"
		Me.mnuOpenECOs.Text = "&Open ECOs"
		Me.mnuAllECOs.Name = "mnuAllECOs"
		Me.mnuAllECOs.Text = "&All ECOs"
		'
		'mnuECR
		'
		Me.mnuECR.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewECR, Me.mnuAllECRs})
		Me.mnuECR.Name = "mnuECR"
		Me.mnuECR.Text = "EC&R"
		Me.mnuNewECR.Name = "mnuNewECR"
		Me.mnuNewECR.Text = "&New ECR..."
		Me.mnuAllECRs.Name = "mnuAllECRs"
		Me.mnuAllECRs.Text = "&All ECRs"
		'
		'mnuTools
		'
		Me.mnuTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuConfig})
		Me.mnuTools.Name = "mnuTools"
		Me.mnuTools.Text = "&Tools"
		Me.mnuConfig.Name = "mnuConfig"
		Me.mnuConfig.Text = "&Configuration"
		'
		'mnuHelp
		'
		Me.mnuHelp.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAbout})
		Me.mnuHelp.Name = "mnuHelp"
		Me.mnuHelp.Text = "&Help"
		Me.mnuAbout.Name = "mnuAbout"
		Me.mnuAbout.Text = "&About"
		'
		'cmdOrg
		'
		Me.cmdOrg.BackColor = System.Drawing.Color.White
		Me.cmdOrg.Location = New System.Drawing.Point(8, 32)
		Me.cmdOrg.Name = "cmdOrg"
		Me.cmdOrg.Size = New System.Drawing.Size(150, 120)
		Me.cmdOrg.TabIndex = 1
		Me.cmdOrg.Text = "Reference 1"
		Me.cmdOrg.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		'
		'cmdOrg2
		'
		Me.cmdOrg2.BackColor = System.Drawing.Color.White
		Me.cmdOrg2.Location = New System.Drawing.Point(8, 158)
		Me.cmdOrg2.Name = "cmdOrg2"
		Me.cmdOrg2.Size = New System.Drawing.Size(150, 120)
		Me.cmdOrg2.TabIndex = 2
		Me.cmdOrg2.Text = "Reference 2"
		Me.cmdOrg2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
		'
		'cmdGuide
		'
		Me.cmdGuide.BackColor = System.Drawing.Color.White
		Me.cmdGuide.Location = New System.Drawing.Point(8, 284)
		Me.cmdGuide.Name = "cmdGuide"
		Me.cmdGuide.Size = New System.Drawing.Size(150, 32)
		Me.cmdGuide.TabIndex = 3
		Me.cmdGuide.Text = "Configuration"
		'
		'GridNotif
		'
		Me.GridNotif.AllowUserToAddRows = False
		Me.GridNotif.AllowUserToDeleteRows = False
		Me.GridNotif.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
		Me.GridNotif.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
		Me.GridNotif.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colType, Me.colPN, Me.colDesc, Me.colDate, Me.colFrom, Me.colStatus})
		Me.GridNotif.Location = New System.Drawing.Point(166, 32)
		Me.GridNotif.MultiSelect = False
		Me.GridNotif.Name = "GridNotif"
		Me.GridNotif.ReadOnly = True
		Me.GridNotif.RowHeadersVisible = False
		Me.GridNotif.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.GridNotif.Size = New System.Drawing.Size(566, 364)
		Me.GridNotif.TabIndex = 0
		'
		'colType
		'
		Me.colType.HeaderText = "Type"
		Me.colType.Name = "colType"
		Me.colType.Width = 60
		'
		'colPN
		'
		Me.colPN.HeaderText = "P/N"
		Me.colPN.Name = "colPN"
		Me.colPN.Width = 90
		'
		'colDesc
		'
		Me.colDesc.HeaderText = "Description"
		Me.colDesc.Name = "colDesc"
		Me.colDesc.Width = 150
		'
		'colDate
		'
		Me.colDate.HeaderText = "Date"
		Me.colDate.Name = "colDate"
		Me.colDate.Width = 110
		'
		'colFrom
		'
		Me.colFrom.HeaderText = "From"
		Me.colFrom.Name = "colFrom"
		Me.colFrom.Width = 80
		'
		'colStatus
		'
		Me.colStatus.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
		Me.colStatus.HeaderText = "Status"
		Me.colStatus.Name = "colStatus"
		Me.colStatus.Width = 76
		'
		'lstNotif: buffer the notification files are read into
		'
		Me.lstNotif.Name = "lstNotif"
		Me.lstNotif.Visible = False
		'
		'frmPDM
		'
		Me.ClientSize = New System.Drawing.Size(740, 404)
		Me.Controls.Add(Me.GridNotif)
		Me.Controls.Add(Me.cmdOrg)
		Me.Controls.Add(Me.cmdOrg2)
		Me.Controls.Add(Me.cmdGuide)
		Me.Controls.Add(Me.lstNotif)
		Me.Controls.Add(Me.MainMenu1)
		Me.MainMenuStrip = Me.MainMenu1
		Me.Name = "frmPDM"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.MainMenu1.ResumeLayout(False)
		Me.MainMenu1.PerformLayout()
		CType(Me.GridNotif, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
