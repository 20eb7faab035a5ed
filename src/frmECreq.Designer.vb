<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmECreq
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
	Public WithEvents mnuCopyClip As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuAll As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents mnuReports As System.Windows.Forms.ToolStripMenuItem
	Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
	Public diaImportSave As System.Windows.Forms.SaveFileDialog
	Public WithEvents lstPrint As System.Windows.Forms.ListBox
	Public WithEvents cmdNotify As System.Windows.Forms.CheckBox
	Public WithEvents cmdSubmit As System.Windows.Forms.CheckBox
	Public WithEvents cmdCancel As System.Windows.Forms.CheckBox
	Public WithEvents txtResDept As System.Windows.Forms.TextBox
	Public WithEvents txtDept As System.Windows.Forms.TextBox
	Public WithEvents lstFile As System.Windows.Forms.ListBox
	Public WithEvents txtRes As System.Windows.Forms.TextBox
	Public WithEvents txtResTime As System.Windows.Forms.TextBox
	Public WithEvents txtResDate As System.Windows.Forms.TextBox
	Public WithEvents txtResBy As System.Windows.Forms.TextBox
	Public WithEvents txtTime As System.Windows.Forms.TextBox
	Public WithEvents chkAllEngs As System.Windows.Forms.CheckBox
	Public WithEvents chkECO5 As System.Windows.Forms.CheckBox
	Public WithEvents chkScrap As System.Windows.Forms.CheckBox
	Public WithEvents chkRework As System.Windows.Forms.CheckBox
	Public WithEvents chkECO4 As System.Windows.Forms.CheckBox
	Public WithEvents chkECO3 As System.Windows.Forms.CheckBox
	Public WithEvents chkECO2 As System.Windows.Forms.CheckBox
	Public WithEvents chkECO1 As System.Windows.Forms.CheckBox
	Public WithEvents txtDate As System.Windows.Forms.TextBox
	Public WithEvents txtUser As System.Windows.Forms.TextBox
	Public WithEvents txtReq As System.Windows.Forms.TextBox
	Public WithEvents txtPN As System.Windows.Forms.TextBox
	Public WithEvents Label14 As System.Windows.Forms.Label
	Public WithEvents Label13 As System.Windows.Forms.Label
	Public WithEvents Label12 As System.Windows.Forms.Label
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Label10 As System.Windows.Forms.Label
	Public WithEvents Label9 As System.Windows.Forms.Label
	Public WithEvents Label8 As System.Windows.Forms.Label
	Public WithEvents Label7 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents lblDesc As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle6 = New System.Windows.Forms.DataGridViewCellStyle()
        DataGridViewCellStyle7 = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmECreq))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip()
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuCopyClip = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuReports = New System.Windows.Forms.ToolStripMenuItem()
        Me.mnuAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.diaImportSave = New System.Windows.Forms.SaveFileDialog()
        Me.lstPrint = New System.Windows.Forms.ListBox()
        Me.cmdNotify = New System.Windows.Forms.CheckBox()
        Me.cmdSubmit = New System.Windows.Forms.CheckBox()
        Me.cmdCancel = New System.Windows.Forms.CheckBox()
        Me.txtResDept = New System.Windows.Forms.TextBox()
        Me.txtDept = New System.Windows.Forms.TextBox()
        Me.lstFile = New System.Windows.Forms.ListBox()
        Me.txtRes = New System.Windows.Forms.TextBox()
        Me.txtResTime = New System.Windows.Forms.TextBox()
        Me.txtResDate = New System.Windows.Forms.TextBox()
        Me.txtResBy = New System.Windows.Forms.TextBox()
        Me.txtTime = New System.Windows.Forms.TextBox()
        Me.chkAllEngs = New System.Windows.Forms.CheckBox()
        Me.chkECO5 = New System.Windows.Forms.CheckBox()
        Me.chkScrap = New System.Windows.Forms.CheckBox()
        Me.chkRework = New System.Windows.Forms.CheckBox()
        Me.chkECO4 = New System.Windows.Forms.CheckBox()
        Me.chkECO3 = New System.Windows.Forms.CheckBox()
        Me.chkECO2 = New System.Windows.Forms.CheckBox()
        Me.chkECO1 = New System.Windows.Forms.CheckBox()
        Me.txtDate = New System.Windows.Forms.TextBox()
        Me.txtUser = New System.Windows.Forms.TextBox()
        Me.txtReq = New System.Windows.Forms.TextBox()
        Me.txtPN = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblDesc = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GridECR = New System.Windows.Forms.DataGridView()
        Me.GEpn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GEreq = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GEdate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GEtime = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.chkECO = New System.Windows.Forms.CheckBox()
        Me.MainMenu1.SuspendLayout()
        CType(Me.GridECR, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuReports})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(596, 24)
        Me.MainMenu1.TabIndex = 40
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuCopyClip})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuCopyClip
        '
        Me.mnuCopyClip.Name = "mnuCopyClip"
        Me.mnuCopyClip.Size = New System.Drawing.Size(216, 22)
        Me.mnuCopyClip.Text = "&Copy Request to Clipboard"
        '
        'mnuReports
        '
        Me.mnuReports.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuAll})
        Me.mnuReports.Name = "mnuReports"
        Me.mnuReports.Size = New System.Drawing.Size(59, 20)
        Me.mnuReports.Text = "&Reports"
        '
        'mnuAll
        '
        Me.mnuAll.Name = "mnuAll"
        Me.mnuAll.Size = New System.Drawing.Size(182, 22)
        Me.mnuAll.Text = "All &P/N ECRs   > TXT"
        '
        'lstPrint
        '
        Me.lstPrint.BackColor = System.Drawing.SystemColors.Window
        Me.lstPrint.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstPrint.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstPrint.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstPrint.ItemHeight = 14
        Me.lstPrint.Location = New System.Drawing.Point(468, 176)
        Me.lstPrint.Name = "lstPrint"
        Me.lstPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstPrint.Size = New System.Drawing.Size(81, 16)
        Me.lstPrint.TabIndex = 39
        Me.lstPrint.Visible = False
        '
        'cmdNotify
        '
        Me.cmdNotify.Appearance = System.Windows.Forms.Appearance.Button
        Me.cmdNotify.BackColor = System.Drawing.SystemColors.Control
        Me.cmdNotify.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdNotify.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdNotify.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.cmdNotify.Location = New System.Drawing.Point(124, 442)
        Me.cmdNotify.Name = "cmdNotify"
        Me.cmdNotify.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdNotify.Size = New System.Drawing.Size(229, 21)
        Me.cmdNotify.TabIndex = 38
        Me.cmdNotify.Text = "Notify"
        Me.cmdNotify.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdNotify.UseVisualStyleBackColor = False
        '
        'cmdSubmit
        '
        Me.cmdSubmit.Appearance = System.Windows.Forms.Appearance.Button
        Me.cmdSubmit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSubmit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSubmit.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSubmit.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdSubmit.Location = New System.Drawing.Point(66, 442)
        Me.cmdSubmit.Name = "cmdSubmit"
        Me.cmdSubmit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSubmit.Size = New System.Drawing.Size(53, 21)
        Me.cmdSubmit.TabIndex = 37
        Me.cmdSubmit.Text = "Submit"
        Me.cmdSubmit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdSubmit.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Appearance = System.Windows.Forms.Appearance.Button
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdCancel.Location = New System.Drawing.Point(8, 442)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(53, 21)
        Me.cmdCancel.TabIndex = 36
        Me.cmdCancel.Text = "Cancel"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'txtResDept
        '
        Me.txtResDept.AcceptsReturn = True
        Me.txtResDept.BackColor = System.Drawing.SystemColors.Window
        Me.txtResDept.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtResDept.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResDept.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtResDept.Location = New System.Drawing.Point(432, 369)
        Me.txtResDept.MaxLength = 0
        Me.txtResDept.Name = "txtResDept"
        Me.txtResDept.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtResDept.Size = New System.Drawing.Size(117, 20)
        Me.txtResDept.TabIndex = 35
        Me.txtResDept.Text = "txtResDept"
        '
        'txtDept
        '
        Me.txtDept.AcceptsReturn = True
        Me.txtDept.BackColor = System.Drawing.SystemColors.Window
        Me.txtDept.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDept.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDept.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtDept.Location = New System.Drawing.Point(432, 56)
        Me.txtDept.MaxLength = 0
        Me.txtDept.Name = "txtDept"
        Me.txtDept.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDept.Size = New System.Drawing.Size(117, 20)
        Me.txtDept.TabIndex = 33
        Me.txtDept.Text = "txtDept"
        '
        'lstFile
        '
        Me.lstFile.BackColor = System.Drawing.SystemColors.Window
        Me.lstFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstFile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstFile.ItemHeight = 14
        Me.lstFile.Location = New System.Drawing.Point(176, 128)
        Me.lstFile.Name = "lstFile"
        Me.lstFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstFile.Size = New System.Drawing.Size(57, 18)
        Me.lstFile.TabIndex = 30
        Me.lstFile.Visible = False
        '
        'txtRes
        '
        Me.txtRes.AcceptsReturn = True
        Me.txtRes.BackColor = System.Drawing.SystemColors.Window
        Me.txtRes.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRes.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtRes.Location = New System.Drawing.Point(8, 348)
        Me.txtRes.MaxLength = 0
        Me.txtRes.Multiline = True
        Me.txtRes.Name = "txtRes"
        Me.txtRes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRes.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtRes.Size = New System.Drawing.Size(345, 82)
        Me.txtRes.TabIndex = 1
        Me.txtRes.Text = "txtRes"
        '
        'txtResTime
        '
        Me.txtResTime.AcceptsReturn = True
        Me.txtResTime.BackColor = System.Drawing.SystemColors.Window
        Me.txtResTime.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtResTime.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResTime.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtResTime.Location = New System.Drawing.Point(432, 417)
        Me.txtResTime.MaxLength = 0
        Me.txtResTime.Name = "txtResTime"
        Me.txtResTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtResTime.Size = New System.Drawing.Size(117, 20)
        Me.txtResTime.TabIndex = 29
        Me.txtResTime.Text = "txtResTime"
        '
        'txtResDate
        '
        Me.txtResDate.AcceptsReturn = True
        Me.txtResDate.BackColor = System.Drawing.SystemColors.Window
        Me.txtResDate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtResDate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResDate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtResDate.Location = New System.Drawing.Point(432, 393)
        Me.txtResDate.MaxLength = 0
        Me.txtResDate.Name = "txtResDate"
        Me.txtResDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtResDate.Size = New System.Drawing.Size(117, 20)
        Me.txtResDate.TabIndex = 28
        Me.txtResDate.Text = "txtResDate"
        '
        'txtResBy
        '
        Me.txtResBy.AcceptsReturn = True
        Me.txtResBy.BackColor = System.Drawing.SystemColors.Window
        Me.txtResBy.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtResBy.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtResBy.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtResBy.Location = New System.Drawing.Point(432, 345)
        Me.txtResBy.MaxLength = 0
        Me.txtResBy.Name = "txtResBy"
        Me.txtResBy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtResBy.Size = New System.Drawing.Size(117, 20)
        Me.txtResBy.TabIndex = 27
        Me.txtResBy.Text = "txtResBy"
        '
        'txtTime
        '
        Me.txtTime.AcceptsReturn = True
        Me.txtTime.BackColor = System.Drawing.SystemColors.Window
        Me.txtTime.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTime.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtTime.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtTime.Location = New System.Drawing.Point(432, 104)
        Me.txtTime.MaxLength = 0
        Me.txtTime.Name = "txtTime"
        Me.txtTime.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTime.Size = New System.Drawing.Size(117, 20)
        Me.txtTime.TabIndex = 22
        Me.txtTime.Text = "txtTime"
        '
        'chkAllEngs
        '
        Me.chkAllEngs.BackColor = System.Drawing.SystemColors.Control
        Me.chkAllEngs.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAllEngs.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAllEngs.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkAllEngs.Location = New System.Drawing.Point(368, 248)
        Me.chkAllEngs.Name = "chkAllEngs"
        Me.chkAllEngs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAllEngs.Size = New System.Drawing.Size(153, 18)
        Me.chkAllEngs.TabIndex = 8
        Me.chkAllEngs.Text = "All document editors"
        Me.chkAllEngs.UseVisualStyleBackColor = False
        '
        'chkECO5
        '
        Me.chkECO5.BackColor = System.Drawing.SystemColors.Control
        Me.chkECO5.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkECO5.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkECO5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkECO5.Location = New System.Drawing.Point(368, 232)
        Me.chkECO5.Name = "chkECO5"
        Me.chkECO5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkECO5.Size = New System.Drawing.Size(153, 18)
        Me.chkECO5.TabIndex = 7
        Me.chkECO5.Text = "Engineering Manager"
        Me.chkECO5.UseVisualStyleBackColor = False
        '
        'chkScrap
        '
        Me.chkScrap.BackColor = System.Drawing.SystemColors.Control
        Me.chkScrap.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkScrap.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkScrap.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkScrap.Location = New System.Drawing.Point(368, 184)
        Me.chkScrap.Name = "chkScrap"
        Me.chkScrap.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkScrap.Size = New System.Drawing.Size(81, 18)
        Me.chkScrap.TabIndex = 6
        Me.chkScrap.Text = "Scrap"
        Me.chkScrap.UseVisualStyleBackColor = False
        '
        'chkRework
        '
        Me.chkRework.BackColor = System.Drawing.SystemColors.Control
        Me.chkRework.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkRework.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkRework.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkRework.Location = New System.Drawing.Point(368, 168)
        Me.chkRework.Name = "chkRework"
        Me.chkRework.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkRework.Size = New System.Drawing.Size(81, 18)
        Me.chkRework.TabIndex = 5
        Me.chkRework.Text = "Rework"
        Me.chkRework.UseVisualStyleBackColor = False
        '
        'chkECO4
        '
        Me.chkECO4.BackColor = System.Drawing.SystemColors.Control
        Me.chkECO4.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkECO4.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkECO4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkECO4.Location = New System.Drawing.Point(368, 312)
        Me.chkECO4.Name = "chkECO4"
        Me.chkECO4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkECO4.Size = New System.Drawing.Size(201, 18)
        Me.chkECO4.TabIndex = 12
        Me.chkECO4.Text = "chkECO4"
        Me.chkECO4.UseVisualStyleBackColor = False
        '
        'chkECO3
        '
        Me.chkECO3.BackColor = System.Drawing.SystemColors.Control
        Me.chkECO3.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkECO3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkECO3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkECO3.Location = New System.Drawing.Point(368, 296)
        Me.chkECO3.Name = "chkECO3"
        Me.chkECO3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkECO3.Size = New System.Drawing.Size(201, 18)
        Me.chkECO3.TabIndex = 11
        Me.chkECO3.Text = "chkECO3"
        Me.chkECO3.UseVisualStyleBackColor = False
        '
        'chkECO2
        '
        Me.chkECO2.BackColor = System.Drawing.SystemColors.Control
        Me.chkECO2.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkECO2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkECO2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkECO2.Location = New System.Drawing.Point(368, 280)
        Me.chkECO2.Name = "chkECO2"
        Me.chkECO2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkECO2.Size = New System.Drawing.Size(201, 18)
        Me.chkECO2.TabIndex = 10
        Me.chkECO2.Text = "chkECO2"
        Me.chkECO2.UseVisualStyleBackColor = False
        '
        'chkECO1
        '
        Me.chkECO1.BackColor = System.Drawing.SystemColors.Control
        Me.chkECO1.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkECO1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkECO1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkECO1.Location = New System.Drawing.Point(368, 264)
        Me.chkECO1.Name = "chkECO1"
        Me.chkECO1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkECO1.Size = New System.Drawing.Size(201, 18)
        Me.chkECO1.TabIndex = 9
        Me.chkECO1.Text = "chkECO1"
        Me.chkECO1.UseVisualStyleBackColor = False
        '
        'txtDate
        '
        Me.txtDate.AcceptsReturn = True
        Me.txtDate.BackColor = System.Drawing.SystemColors.Window
        Me.txtDate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDate.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDate.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtDate.Location = New System.Drawing.Point(432, 80)
        Me.txtDate.MaxLength = 0
        Me.txtDate.Name = "txtDate"
        Me.txtDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDate.Size = New System.Drawing.Size(117, 20)
        Me.txtDate.TabIndex = 3
        Me.txtDate.Text = "txtDate"
        '
        'txtUser
        '
        Me.txtUser.AcceptsReturn = True
        Me.txtUser.BackColor = System.Drawing.SystemColors.Window
        Me.txtUser.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtUser.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtUser.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtUser.Location = New System.Drawing.Point(432, 32)
        Me.txtUser.MaxLength = 0
        Me.txtUser.Name = "txtUser"
        Me.txtUser.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUser.Size = New System.Drawing.Size(117, 20)
        Me.txtUser.TabIndex = 2
        Me.txtUser.Text = "txtUser"
        '
        'txtReq
        '
        Me.txtReq.AcceptsReturn = True
        Me.txtReq.BackColor = System.Drawing.SystemColors.Window
        Me.txtReq.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtReq.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtReq.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtReq.Location = New System.Drawing.Point(8, 212)
        Me.txtReq.MaxLength = 0
        Me.txtReq.Multiline = True
        Me.txtReq.Name = "txtReq"
        Me.txtReq.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtReq.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtReq.Size = New System.Drawing.Size(345, 113)
        Me.txtReq.TabIndex = 0
        Me.txtReq.Text = "txtReq" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'txtPN
        '
        Me.txtPN.AcceptsReturn = True
        Me.txtPN.BackColor = System.Drawing.SystemColors.Window
        Me.txtPN.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPN.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPN.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtPN.Location = New System.Drawing.Point(8, 148)
        Me.txtPN.MaxLength = 0
        Me.txtPN.Name = "txtPN"
        Me.txtPN.ReadOnly = True
        Me.txtPN.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPN.Size = New System.Drawing.Size(345, 20)
        Me.txtPN.TabIndex = 4
        Me.txtPN.Text = "txtPN"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(368, 370)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(57, 21)
        Me.Label14.TabIndex = 34
        Me.Label14.Text = "Dept"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(368, 56)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(41, 17)
        Me.Label13.TabIndex = 32
        Me.Label13.Text = "Dept"
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(368, 419)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(65, 18)
        Me.Label12.TabIndex = 26
        Me.Label12.Text = "Res Time"
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(368, 394)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(65, 19)
        Me.Label11.TabIndex = 25
        Me.Label11.Text = "Res Date"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(368, 346)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(57, 17)
        Me.Label10.TabIndex = 24
        Me.Label10.Text = "Res By"
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(8, 332)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(113, 17)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "Resolution:"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(368, 108)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(65, 18)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "ECR Time"
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(8, 28)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(273, 21)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "ECRs:"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(368, 212)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(161, 13)
        Me.Label4.TabIndex = 19
        Me.Label4.Text = "Send request to"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(367, 135)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(162, 29)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "Suggested disposition of existing parts or assys?"
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(368, 84)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(65, 17)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "ECR Date"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(368, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(49, 17)
        Me.Label5.TabIndex = 16
        Me.Label5.Text = "ECR By"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(8, 196)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(80, 13)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "Request:"
        '
        'lblDesc
        '
        Me.lblDesc.BackColor = System.Drawing.SystemColors.Control
        Me.lblDesc.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDesc.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDesc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblDesc.Location = New System.Drawing.Point(8, 169)
        Me.lblDesc.Name = "lblDesc"
        Me.lblDesc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDesc.Size = New System.Drawing.Size(345, 17)
        Me.lblDesc.TabIndex = 14
        Me.lblDesc.Text = "lblDesc"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(8, 132)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(129, 13)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "Part Number:"
        '
        'GridECR
        '
        Me.GridECR.AllowUserToAddRows = False
        Me.GridECR.AllowUserToDeleteRows = False
        Me.GridECR.AllowUserToResizeRows = False
        Me.GridECR.BackgroundColor = System.Drawing.SystemColors.Window
        Me.GridECR.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GridECR.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridECR.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.GridECR.ColumnHeadersHeight = 20
        Me.GridECR.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.GEpn, Me.GEreq, Me.GEdate, Me.GEtime})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Navy
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.GridECR.DefaultCellStyle = DataGridViewCellStyle3
        Me.GridECR.Location = New System.Drawing.Point(8, 44)
        Me.GridECR.MultiSelect = False
        Me.GridECR.Name = "GridECR"
        Me.GridECR.ReadOnly = True
        Me.GridECR.RowHeadersVisible = False
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.Color.Navy
        Me.GridECR.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.GridECR.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridECR.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.Navy
        ' 18: Mono draws no cell text in a row shorter than that.
        Me.GridECR.RowTemplate.Height = 18
        Me.GridECR.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GridECR.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridECR.Size = New System.Drawing.Size(345, 82)
        Me.GridECR.TabIndex = 41
        Me.GridECR.TabStop = False
        '
        'GEpn
        '
        Me.GEpn.HeaderText = "P/N"
        Me.GEpn.Name = "GEpn"
        Me.GEpn.ReadOnly = True
        '
        'GEreq
        '
        Me.GEreq.HeaderText = "Requestor"
        Me.GEreq.Name = "GEreq"
        Me.GEreq.ReadOnly = True
        '
        'GEdate
        '
        DataGridViewCellStyle6.Format = "d"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.GEdate.DefaultCellStyle = DataGridViewCellStyle6
        Me.GEdate.HeaderText = "Date"
        Me.GEdate.Name = "GEdate"
        Me.GEdate.ReadOnly = True
        '
        'GEtime
        '
        DataGridViewCellStyle7.Format = "T"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.GEtime.DefaultCellStyle = DataGridViewCellStyle7
        Me.GEtime.HeaderText = "Time"
        Me.GEtime.Name = "GEtime"
        Me.GEtime.ReadOnly = True
        '
        'chkECO
        '
        Me.chkECO.AutoSize = True
        Me.chkECO.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkECO.ForeColor = System.Drawing.Color.Navy
        Me.chkECO.Location = New System.Drawing.Point(371, 442)
        Me.chkECO.Name = "chkECO"
        Me.chkECO.Size = New System.Drawing.Size(124, 18)
        Me.chkECO.TabIndex = 42
        Me.chkECO.Text = "Approved for ECO"
        Me.chkECO.UseVisualStyleBackColor = True
        '
        'frmECreq
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(596, 485)
        Me.Controls.Add(Me.chkECO)
        Me.Controls.Add(Me.txtResDate)
        Me.Controls.Add(Me.txtResTime)
        Me.Controls.Add(Me.GridECR)
        Me.Controls.Add(Me.lstPrint)
        Me.Controls.Add(Me.cmdNotify)
        Me.Controls.Add(Me.cmdSubmit)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.txtResDept)
        Me.Controls.Add(Me.txtDept)
        Me.Controls.Add(Me.lstFile)
        Me.Controls.Add(Me.txtRes)
        Me.Controls.Add(Me.txtResBy)
        Me.Controls.Add(Me.txtTime)
        Me.Controls.Add(Me.chkAllEngs)
        Me.Controls.Add(Me.chkECO5)
        Me.Controls.Add(Me.chkScrap)
        Me.Controls.Add(Me.chkRework)
        Me.Controls.Add(Me.chkECO4)
        Me.Controls.Add(Me.chkECO3)
        Me.Controls.Add(Me.chkECO2)
        Me.Controls.Add(Me.chkECO1)
        Me.Controls.Add(Me.txtDate)
        Me.Controls.Add(Me.txtUser)
        Me.Controls.Add(Me.txtReq)
        Me.Controls.Add(Me.txtPN)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblDesc)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MainMenu1)
        Me.Controls.Add(Me.Label7)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(15, 55)
        Me.MinimumSize = New System.Drawing.Size(586, 507)
        Me.Name = "frmECreq"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.Text = "Eng. Change Request"
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        CType(Me.GridECR, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GridECR As System.Windows.Forms.DataGridView
    Friend WithEvents GEpn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GEreq As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GEdate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GEtime As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkECO As System.Windows.Forms.CheckBox
#End Region
End Class
