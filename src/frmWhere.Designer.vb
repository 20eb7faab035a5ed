<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmWhere
    Inherits System.Windows.Forms.Form

#Region "Windows Form Designer generated code "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        'Blank placeholder images: job and supplier rows show image 2.
        ImageList1.Images.AddRange(New Image() {New Bitmap(16, 16), New Bitmap(16, 16), New Bitmap(16, 16)})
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
    Public WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Public WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuPrint As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents mnuClip As System.Windows.Forms.ToolStripMenuItem
    Public WithEvents cmdCancel As System.Windows.Forms.CheckBox
    Public WithEvents lstSearch As System.Windows.Forms.ListBox
    Public WithEvents lstParts As System.Windows.Forms.ListBox
    Public WithEvents chkLatest As System.Windows.Forms.CheckBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents File1 As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
    Public WithEvents lstBOM As System.Windows.Forms.ListBox
    Public WithEvents lstSorted As System.Windows.Forms.ListBox
    Public WithEvents lstFile As System.Windows.Forms.ListBox
    Public WithEvents lstFileSorted As System.Windows.Forms.ListBox
    Public WithEvents lstTemp As System.Windows.Forms.ListBox
    Public WithEvents ProgBar As System.Windows.Forms.ProgressBar
    Public WithEvents List2 As System.Windows.Forms.ListBox
    Public WithEvents Frame As Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray
    Friend WithEvents colIcon As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents GWpn As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GWdesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PNwhole As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmWhere))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPrint = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuClip = New System.Windows.Forms.ToolStripMenuItem
        Me.cmdSearch = New System.Windows.Forms.CheckBox
        Me.cmdCancel = New System.Windows.Forms.CheckBox
        Me.lstSearch = New System.Windows.Forms.ListBox
        Me.lstParts = New System.Windows.Forms.ListBox
        Me.lstPrefixes = New System.Windows.Forms.ListBox
        Me.Check11 = New System.Windows.Forms.CheckBox
        Me.Check10 = New System.Windows.Forms.CheckBox
        Me.Check9 = New System.Windows.Forms.CheckBox
        Me.Check8 = New System.Windows.Forms.CheckBox
        Me.cmbList = New System.Windows.Forms.ComboBox
        Me.lblList = New System.Windows.Forms.Label
        Me.chkLatest = New System.Windows.Forms.CheckBox
        Me.txtRev = New System.Windows.Forms.TextBox
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.Check3 = New System.Windows.Forms.CheckBox
        Me.Check4 = New System.Windows.Forms.CheckBox
        Me.chkAllBOMs = New System.Windows.Forms.CheckBox
        Me.Check2 = New System.Windows.Forms.CheckBox
        Me.lblRev = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblCat = New System.Windows.Forms.Label
        Me.Check13 = New System.Windows.Forms.CheckBox
        Me.Check12 = New System.Windows.Forms.CheckBox
        Me.Check7 = New System.Windows.Forms.CheckBox
        Me.Check6 = New System.Windows.Forms.CheckBox
        Me.Check5 = New System.Windows.Forms.CheckBox
        Me.Text2 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.File1 = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox
        Me.lstBOM = New System.Windows.Forms.ListBox
        Me.lstSorted = New System.Windows.Forms.ListBox
        Me.lstFile = New System.Windows.Forms.ListBox
        Me.lstFileSorted = New System.Windows.Forms.ListBox
        Me.lstTemp = New System.Windows.Forms.ListBox
        Me.ProgBar = New System.Windows.Forms.ProgressBar
        Me.List2 = New System.Windows.Forms.ListBox
        Me.lblSearch = New System.Windows.Forms.Label
        Me.Frame = New Microsoft.VisualBasic.Compatibility.VB6.GroupBoxArray(Me.components)
        Me.TabStrip1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.chkqty = New System.Windows.Forms.CheckBox
        Me.chkRange = New System.Windows.Forms.CheckBox
        Me.txtRevrange = New System.Windows.Forms.TextBox
        Me.txtPNrange = New System.Windows.Forms.TextBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.chkECO = New System.Windows.Forms.CheckBox
        Me.ChkUOM = New System.Windows.Forms.CheckBox
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.chkLatText = New System.Windows.Forms.CheckBox
        Me.GridWhr = New System.Windows.Forms.DataGridView
        Me.colIcon = New System.Windows.Forms.DataGridViewImageColumn
        Me.GWpn = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColStatus = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ColQty = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.GWdesc = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PNwhole = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.lstRange = New System.Windows.Forms.ListBox
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.MainMenu1.SuspendLayout()
        CType(Me.Frame, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabStrip1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        CType(Me.GridWhr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(720, 24)
        Me.MainMenu1.TabIndex = 42
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPrint, Me.mnuClip})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Size = New System.Drawing.Size(37, 20)
        Me.mnuFile.Text = "&File"
        '
        'mnuPrint
        '
        Me.mnuPrint.Name = "mnuPrint"
        Me.mnuPrint.Size = New System.Drawing.Size(211, 22)
        Me.mnuPrint.Text = "&Print"
        '
        'mnuClip
        '
        Me.mnuClip.Name = "mnuClip"
        Me.mnuClip.Size = New System.Drawing.Size(211, 22)
        Me.mnuClip.Text = "&Copy Results to Clipboard"
        '
        'cmdSearch
        '
        Me.cmdSearch.Appearance = System.Windows.Forms.Appearance.Button
        Me.cmdSearch.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSearch.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSearch.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdSearch.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer), CType(CType(0, Byte), Integer))
        Me.cmdSearch.Location = New System.Drawing.Point(208, 352)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSearch.Size = New System.Drawing.Size(177, 25)
        Me.cmdSearch.TabIndex = 0
        Me.cmdSearch.Text = "Search"
        Me.cmdSearch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdSearch.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Appearance = System.Windows.Forms.Appearance.Button
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.Color.Red
        Me.cmdCancel.Location = New System.Drawing.Point(8, 352)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(177, 25)
        Me.cmdCancel.TabIndex = 1
        Me.cmdCancel.TabStop = False
        Me.cmdCancel.Text = "Exit"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'lstSearch
        '
        Me.lstSearch.BackColor = System.Drawing.SystemColors.Window
        Me.lstSearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstSearch.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstSearch.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstSearch.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstSearch.ItemHeight = 14
        Me.lstSearch.Location = New System.Drawing.Point(520, 384)
        Me.lstSearch.Name = "lstSearch"
        Me.lstSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstSearch.Size = New System.Drawing.Size(101, 16)
        Me.lstSearch.TabIndex = 10
        Me.lstSearch.TabStop = False
        Me.lstSearch.Visible = False
        '
        'lstParts
        '
        Me.lstParts.BackColor = System.Drawing.SystemColors.Window
        Me.lstParts.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstParts.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstParts.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstParts.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstParts.ItemHeight = 14
        Me.lstParts.Location = New System.Drawing.Point(520, 364)
        Me.lstParts.Name = "lstParts"
        Me.lstParts.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstParts.Size = New System.Drawing.Size(97, 16)
        Me.lstParts.TabIndex = 40
        Me.lstParts.Visible = False
        '
        'lstPrefixes
        '
        Me.lstPrefixes.BackColor = System.Drawing.SystemColors.Window
        Me.lstPrefixes.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstPrefixes.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstPrefixes.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstPrefixes.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstPrefixes.ItemHeight = 14
        Me.lstPrefixes.Location = New System.Drawing.Point(520, 344)
        Me.lstPrefixes.Name = "lstPrefixes"
        Me.lstPrefixes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstPrefixes.Size = New System.Drawing.Size(97, 16)
        Me.lstPrefixes.TabIndex = 39
        Me.lstPrefixes.Visible = False
        '
        'Check11
        '
        Me.Check11.AutoSize = True
        Me.Check11.BackColor = System.Drawing.SystemColors.Control
        Me.Check11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check11.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Check11.Location = New System.Drawing.Point(196, 49)
        Me.Check11.Name = "Check11"
        Me.Check11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check11.Size = New System.Drawing.Size(119, 18)
        Me.Check11.TabIndex = 37
        Me.Check11.Text = "From Assignee List"
        Me.Check11.UseVisualStyleBackColor = False
        '
        'Check10
        '
        Me.Check10.AutoSize = True
        Me.Check10.BackColor = System.Drawing.SystemColors.Control
        Me.Check10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check10.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Check10.Location = New System.Drawing.Point(6, 91)
        Me.Check10.Name = "Check10"
        Me.Check10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check10.Size = New System.Drawing.Size(126, 18)
        Me.Check10.TabIndex = 36
        Me.Check10.Text = "from Compliance List"
        Me.Check10.UseVisualStyleBackColor = False
        '
        'Check9
        '
        Me.Check9.AutoSize = True
        Me.Check9.BackColor = System.Drawing.SystemColors.Control
        Me.Check9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check9.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Check9.Location = New System.Drawing.Point(6, 70)
        Me.Check9.Name = "Check9"
        Me.Check9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check9.Size = New System.Drawing.Size(134, 18)
        Me.Check9.TabIndex = 35
        Me.Check9.Text = "from Source Code List"
        Me.Check9.UseVisualStyleBackColor = False
        '
        'Check8
        '
        Me.Check8.AutoSize = True
        Me.Check8.BackColor = System.Drawing.SystemColors.Control
        Me.Check8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Check8.Location = New System.Drawing.Point(6, 49)
        Me.Check8.Name = "Check8"
        Me.Check8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check8.Size = New System.Drawing.Size(102, 18)
        Me.Check8.TabIndex = 34
        Me.Check8.Text = "from Status List"
        Me.Check8.UseVisualStyleBackColor = False
        '
        'cmbList
        '
        Me.cmbList.BackColor = System.Drawing.SystemColors.Window
        Me.cmbList.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbList.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmbList.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.cmbList.Location = New System.Drawing.Point(6, 20)
        Me.cmbList.Name = "cmbList"
        Me.cmbList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbList.Size = New System.Drawing.Size(173, 22)
        Me.cmbList.TabIndex = 33
        Me.cmbList.TabStop = False
        Me.cmbList.Text = "cmbList"
        '
        'lblList
        '
        Me.lblList.BackColor = System.Drawing.SystemColors.Control
        Me.lblList.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblList.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblList.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblList.Location = New System.Drawing.Point(6, 3)
        Me.lblList.Name = "lblList"
        Me.lblList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblList.Size = New System.Drawing.Size(186, 15)
        Me.lblList.TabIndex = 38
        Me.lblList.Text = "lblList"
        '
        'chkLatest
        '
        Me.chkLatest.AutoSize = True
        Me.chkLatest.BackColor = System.Drawing.SystemColors.Control
        Me.chkLatest.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkLatest.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkLatest.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkLatest.Location = New System.Drawing.Point(9, 96)
        Me.chkLatest.Name = "chkLatest"
        Me.chkLatest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkLatest.Size = New System.Drawing.Size(107, 18)
        Me.chkLatest.TabIndex = 25
        Me.chkLatest.Text = "Latest Revs only"
        Me.chkLatest.UseVisualStyleBackColor = False
        '
        'txtRev
        '
        Me.txtRev.AcceptsReturn = True
        Me.txtRev.BackColor = System.Drawing.SystemColors.Window
        Me.txtRev.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRev.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRev.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtRev.Location = New System.Drawing.Point(190, 15)
        Me.txtRev.MaxLength = 0
        Me.txtRev.Name = "txtRev"
        Me.txtRev.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRev.Size = New System.Drawing.Size(100, 20)
        Me.txtRev.TabIndex = 24
        Me.txtRev.Text = "txtRev"
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.Text1.Location = New System.Drawing.Point(9, 15)
        Me.Text1.MaxLength = 0
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(164, 20)
        Me.Text1.TabIndex = 23
        Me.Text1.Text = "Text1"
        '
        'Check3
        '
        Me.Check3.AutoSize = True
        Me.Check3.BackColor = System.Drawing.SystemColors.Control
        Me.Check3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Check3.Location = New System.Drawing.Point(189, 60)
        Me.Check3.Name = "Check3"
        Me.Check3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check3.Size = New System.Drawing.Size(186, 18)
        Me.Check3.TabIndex = 17
        Me.Check3.Text = "in Trees of all Product Categories"
        Me.Check3.UseVisualStyleBackColor = False
        '
        'Check4
        '
        Me.Check4.AutoSize = True
        Me.Check4.BackColor = System.Drawing.SystemColors.Control
        Me.Check4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Check4.Location = New System.Drawing.Point(9, 78)
        Me.Check4.Name = "Check4"
        Me.Check4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check4.Size = New System.Drawing.Size(73, 18)
        Me.Check4.TabIndex = 16
        Me.Check4.Text = "in all Jobs"
        Me.Check4.UseVisualStyleBackColor = False
        '
        'chkAllBOMs
        '
        Me.chkAllBOMs.AutoSize = True
        Me.chkAllBOMs.BackColor = System.Drawing.SystemColors.Control
        Me.chkAllBOMs.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAllBOMs.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkAllBOMs.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkAllBOMs.Location = New System.Drawing.Point(9, 60)
        Me.chkAllBOMs.Name = "chkAllBOMs"
        Me.chkAllBOMs.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAllBOMs.Size = New System.Drawing.Size(79, 18)
        Me.chkAllBOMs.TabIndex = 15
        Me.chkAllBOMs.Text = "in all BOMs"
        Me.chkAllBOMs.UseVisualStyleBackColor = False
        '
        'Check2
        '
        Me.Check2.AutoSize = True
        Me.Check2.BackColor = System.Drawing.SystemColors.Control
        Me.Check2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Check2.Location = New System.Drawing.Point(189, 78)
        Me.Check2.Name = "Check2"
        Me.Check2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check2.Size = New System.Drawing.Size(185, 18)
        Me.Check2.TabIndex = 18
        Me.Check2.Text = "in Trees of Products in Category:"
        Me.Check2.UseVisualStyleBackColor = False
        '
        'lblRev
        '
        Me.lblRev.BackColor = System.Drawing.SystemColors.Control
        Me.lblRev.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblRev.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblRev.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblRev.Location = New System.Drawing.Point(187, 1)
        Me.lblRev.Name = "lblRev"
        Me.lblRev.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblRev.Size = New System.Drawing.Size(49, 17)
        Me.lblRev.TabIndex = 22
        Me.lblRev.Text = "Rev"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label1.Location = New System.Drawing.Point(6, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(57, 17)
        Me.Label1.TabIndex = 20
        Me.Label1.Text = "Part#"
        '
        'lblCat
        '
        Me.lblCat.BackColor = System.Drawing.SystemColors.Control
        Me.lblCat.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCat.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblCat.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.lblCat.Location = New System.Drawing.Point(207, 94)
        Me.lblCat.Name = "lblCat"
        Me.lblCat.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCat.Size = New System.Drawing.Size(177, 17)
        Me.lblCat.TabIndex = 19
        '
        'Check13
        '
        Me.Check13.AutoSize = True
        Me.Check13.BackColor = System.Drawing.SystemColors.Control
        Me.Check13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Check13.Location = New System.Drawing.Point(6, 66)
        Me.Check13.Name = "Check13"
        Me.Check13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check13.Size = New System.Drawing.Size(127, 18)
        Me.Check13.TabIndex = 42
        Me.Check13.Text = "in Part Number Notes"
        Me.Check13.UseVisualStyleBackColor = False
        '
        'Check12
        '
        Me.Check12.AutoSize = True
        Me.Check12.BackColor = System.Drawing.SystemColors.Control
        Me.Check12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check12.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Check12.Location = New System.Drawing.Point(6, 43)
        Me.Check12.Name = "Check12"
        Me.Check12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check12.Size = New System.Drawing.Size(153, 18)
        Me.Check12.TabIndex = 31
        Me.Check12.Text = "in Part Number Description"
        Me.Check12.UseVisualStyleBackColor = False
        '
        'Check7
        '
        Me.Check7.AutoSize = True
        Me.Check7.BackColor = System.Drawing.SystemColors.Control
        Me.Check7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check7.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Check7.Location = New System.Drawing.Point(207, 89)
        Me.Check7.Name = "Check7"
        Me.Check7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check7.Size = New System.Drawing.Size(145, 18)
        Me.Check7.TabIndex = 30
        Me.Check7.Text = "in all Supplier Data Fields"
        Me.Check7.UseVisualStyleBackColor = False
        '
        'Check6
        '
        Me.Check6.AutoSize = True
        Me.Check6.BackColor = System.Drawing.SystemColors.Control
        Me.Check6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Check6.Location = New System.Drawing.Point(207, 66)
        Me.Check6.Name = "Check6"
        Me.Check6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check6.Size = New System.Drawing.Size(190, 18)
        Me.Check6.TabIndex = 29
        Me.Check6.Text = "in Part Number Supplier Info Fields"
        Me.Check6.UseVisualStyleBackColor = False
        '
        'Check5
        '
        Me.Check5.AutoSize = True
        Me.Check5.BackColor = System.Drawing.SystemColors.Control
        Me.Check5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Check5.Location = New System.Drawing.Point(207, 43)
        Me.Check5.Name = "Check5"
        Me.Check5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check5.Size = New System.Drawing.Size(176, 18)
        Me.Check5.TabIndex = 28
        Me.Check5.Text = "in Part Number More-Info Fields"
        Me.Check5.UseVisualStyleBackColor = False
        '
        'Text2
        '
        Me.Text2.AcceptsReturn = True
        Me.Text2.BackColor = System.Drawing.SystemColors.Window
        Me.Text2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Text2.Location = New System.Drawing.Point(6, 20)
        Me.Text2.MaxLength = 0
        Me.Text2.Name = "Text2"
        Me.Text2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text2.Size = New System.Drawing.Size(353, 20)
        Me.Text2.TabIndex = 27
        Me.Text2.Text = "Text2"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(3, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(73, 17)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Search Text"
        '
        'File1
        '
        Me.File1.BackColor = System.Drawing.SystemColors.Window
        Me.File1.Cursor = System.Windows.Forms.Cursors.Default
        Me.File1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.File1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.File1.FormattingEnabled = True
        Me.File1.Location = New System.Drawing.Point(520, 308)
        Me.File1.Name = "File1"
        Me.File1.Pattern = "*.*"
        Me.File1.Size = New System.Drawing.Size(97, 32)
        Me.File1.TabIndex = 12
        Me.File1.Visible = False
        '
        'lstBOM
        '
        Me.lstBOM.BackColor = System.Drawing.SystemColors.Window
        Me.lstBOM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstBOM.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstBOM.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstBOM.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstBOM.ItemHeight = 14
        Me.lstBOM.Location = New System.Drawing.Point(400, 388)
        Me.lstBOM.Name = "lstBOM"
        Me.lstBOM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstBOM.Size = New System.Drawing.Size(105, 16)
        Me.lstBOM.TabIndex = 11
        Me.lstBOM.TabStop = False
        Me.lstBOM.Visible = False
        '
        'lstSorted
        '
        Me.lstSorted.BackColor = System.Drawing.SystemColors.Window
        Me.lstSorted.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstSorted.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstSorted.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstSorted.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstSorted.ItemHeight = 14
        Me.lstSorted.Location = New System.Drawing.Point(400, 356)
        Me.lstSorted.Name = "lstSorted"
        Me.lstSorted.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstSorted.Size = New System.Drawing.Size(105, 16)
        Me.lstSorted.TabIndex = 9
        Me.lstSorted.TabStop = False
        Me.lstSorted.Visible = False
        '
        'lstFile
        '
        Me.lstFile.BackColor = System.Drawing.SystemColors.Window
        Me.lstFile.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstFile.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstFile.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstFile.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstFile.ItemHeight = 14
        Me.lstFile.Location = New System.Drawing.Point(400, 340)
        Me.lstFile.Name = "lstFile"
        Me.lstFile.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstFile.Size = New System.Drawing.Size(105, 16)
        Me.lstFile.TabIndex = 8
        Me.lstFile.TabStop = False
        Me.lstFile.Visible = False
        '
        'lstFileSorted
        '
        Me.lstFileSorted.BackColor = System.Drawing.SystemColors.Window
        Me.lstFileSorted.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstFileSorted.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstFileSorted.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstFileSorted.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstFileSorted.ItemHeight = 14
        Me.lstFileSorted.Location = New System.Drawing.Point(400, 324)
        Me.lstFileSorted.Name = "lstFileSorted"
        Me.lstFileSorted.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstFileSorted.Size = New System.Drawing.Size(105, 16)
        Me.lstFileSorted.TabIndex = 7
        Me.lstFileSorted.TabStop = False
        Me.lstFileSorted.Visible = False
        '
        'lstTemp
        '
        Me.lstTemp.BackColor = System.Drawing.SystemColors.Window
        Me.lstTemp.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstTemp.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstTemp.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstTemp.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstTemp.ItemHeight = 14
        Me.lstTemp.Location = New System.Drawing.Point(400, 308)
        Me.lstTemp.Name = "lstTemp"
        Me.lstTemp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstTemp.Size = New System.Drawing.Size(105, 16)
        Me.lstTemp.TabIndex = 6
        Me.lstTemp.TabStop = False
        Me.lstTemp.Visible = False
        '
        'ProgBar
        '
        Me.ProgBar.Location = New System.Drawing.Point(0, 384)
        Me.ProgBar.Name = "ProgBar"
        Me.ProgBar.Size = New System.Drawing.Size(385, 17)
        Me.ProgBar.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.ProgBar.TabIndex = 5
        '
        'List2
        '
        Me.List2.BackColor = System.Drawing.SystemColors.Window
        Me.List2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.List2.Cursor = System.Windows.Forms.Cursors.Default
        Me.List2.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.List2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.List2.ItemHeight = 14
        Me.List2.Location = New System.Drawing.Point(400, 292)
        Me.List2.Name = "List2"
        Me.List2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.List2.Size = New System.Drawing.Size(105, 16)
        Me.List2.TabIndex = 2
        Me.List2.TabStop = False
        Me.List2.Visible = False
        '
        'lblSearch
        '
        Me.lblSearch.BackColor = System.Drawing.SystemColors.Window
        Me.lblSearch.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSearch.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSearch.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblSearch.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.lblSearch.Location = New System.Drawing.Point(0, 408)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSearch.Size = New System.Drawing.Size(385, 17)
        Me.lblSearch.TabIndex = 3
        '
        'TabStrip1
        '
        Me.TabStrip1.Controls.Add(Me.TabPage1)
        Me.TabStrip1.Controls.Add(Me.TabPage2)
        Me.TabStrip1.Controls.Add(Me.TabPage3)
        Me.TabStrip1.Dock = System.Windows.Forms.DockStyle.Top
        Me.TabStrip1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabStrip1.Location = New System.Drawing.Point(0, 24)
        Me.TabStrip1.Name = "TabStrip1"
        Me.TabStrip1.SelectedIndex = 0
        Me.TabStrip1.Size = New System.Drawing.Size(720, 142)
        Me.TabStrip1.TabIndex = 43
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage1.Controls.Add(Me.chkqty)
        Me.TabPage1.Controls.Add(Me.chkRange)
        Me.TabPage1.Controls.Add(Me.txtRevrange)
        Me.TabPage1.Controls.Add(Me.txtPNrange)
        Me.TabPage1.Controls.Add(Me.chkLatest)
        Me.TabPage1.Controls.Add(Me.lblCat)
        Me.TabPage1.Controls.Add(Me.Check4)
        Me.TabPage1.Controls.Add(Me.txtRev)
        Me.TabPage1.Controls.Add(Me.chkAllBOMs)
        Me.TabPage1.Controls.Add(Me.Check2)
        Me.TabPage1.Controls.Add(Me.Text1)
        Me.TabPage1.Controls.Add(Me.Check3)
        Me.TabPage1.Controls.Add(Me.lblRev)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.TabPage1.Location = New System.Drawing.Point(4, 23)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(712, 115)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "Search BOMs for P/Ns"
        '
        'chkqty
        '
        Me.chkqty.Location = New System.Drawing.Point(296, 16)
        Me.chkqty.Name = "chkqty"
        Me.chkqty.Size = New System.Drawing.Size(78, 18)
        Me.chkqty.TabIndex = 29
        Me.chkqty.Text = "Qty only"
        Me.chkqty.UseVisualStyleBackColor = True
        '
        'chkRange
        '
        Me.chkRange.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.chkRange.Location = New System.Drawing.Point(296, 37)
        Me.chkRange.Name = "chkRange"
        Me.chkRange.Size = New System.Drawing.Size(80, 18)
        Me.chkRange.TabIndex = 28
        Me.chkRange.Text = "P/N Range"
        Me.chkRange.UseVisualStyleBackColor = True
        '
        'txtRevrange
        '
        Me.txtRevrange.AcceptsReturn = True
        Me.txtRevrange.BackColor = System.Drawing.SystemColors.Window
        Me.txtRevrange.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtRevrange.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtRevrange.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtRevrange.Location = New System.Drawing.Point(190, 36)
        Me.txtRevrange.MaxLength = 0
        Me.txtRevrange.Name = "txtRevrange"
        Me.txtRevrange.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRevrange.Size = New System.Drawing.Size(100, 20)
        Me.txtRevrange.TabIndex = 27
        Me.txtRevrange.Text = "txtRevrange"
        '
        'txtPNrange
        '
        Me.txtPNrange.AcceptsReturn = True
        Me.txtPNrange.BackColor = System.Drawing.SystemColors.Window
        Me.txtPNrange.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPNrange.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPNrange.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.txtPNrange.Location = New System.Drawing.Point(9, 36)
        Me.txtPNrange.MaxLength = 0
        Me.txtPNrange.Name = "txtPNrange"
        Me.txtPNrange.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPNrange.Size = New System.Drawing.Size(164, 20)
        Me.txtPNrange.TabIndex = 24
        Me.txtPNrange.Text = "txtPNrange"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage2.Controls.Add(Me.chkECO)
        Me.TabPage2.Controls.Add(Me.ChkUOM)
        Me.TabPage2.Controls.Add(Me.Check11)
        Me.TabPage2.Controls.Add(Me.lblList)
        Me.TabPage2.Controls.Add(Me.Check10)
        Me.TabPage2.Controls.Add(Me.cmbList)
        Me.TabPage2.Controls.Add(Me.Check9)
        Me.TabPage2.Controls.Add(Me.Check8)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(712, 115)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Search P/Ns for Attributes"
        '
        'chkECO
        '
        Me.chkECO.AutoSize = True
        Me.chkECO.BackColor = System.Drawing.SystemColors.Control
        Me.chkECO.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkECO.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkECO.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.chkECO.Location = New System.Drawing.Point(196, 91)
        Me.chkECO.Name = "chkECO"
        Me.chkECO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkECO.Size = New System.Drawing.Size(128, 18)
        Me.chkECO.TabIndex = 40
        Me.chkECO.Text = "From ECO Reference"
        Me.chkECO.UseVisualStyleBackColor = False
        '
        'ChkUOM
        '
        Me.ChkUOM.AutoSize = True
        Me.ChkUOM.BackColor = System.Drawing.SystemColors.Control
        Me.ChkUOM.Cursor = System.Windows.Forms.Cursors.Default
        Me.ChkUOM.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ChkUOM.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.ChkUOM.Location = New System.Drawing.Point(196, 70)
        Me.ChkUOM.Name = "ChkUOM"
        Me.ChkUOM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ChkUOM.Size = New System.Drawing.Size(96, 18)
        Me.ChkUOM.TabIndex = 39
        Me.ChkUOM.Text = "From UOM List"
        Me.ChkUOM.UseVisualStyleBackColor = False
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.SystemColors.Control
        Me.TabPage3.Controls.Add(Me.chkLatText)
        Me.TabPage3.Controls.Add(Me.Check7)
        Me.TabPage3.Controls.Add(Me.Check13)
        Me.TabPage3.Controls.Add(Me.Check6)
        Me.TabPage3.Controls.Add(Me.Label3)
        Me.TabPage3.Controls.Add(Me.Check12)
        Me.TabPage3.Controls.Add(Me.Text2)
        Me.TabPage3.Controls.Add(Me.Check5)
        Me.TabPage3.Location = New System.Drawing.Point(4, 23)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(712, 115)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "Search for Text"
        '
        'chkLatText
        '
        Me.chkLatText.AutoSize = True
        Me.chkLatText.ForeColor = System.Drawing.Color.Navy
        Me.chkLatText.Location = New System.Drawing.Point(6, 88)
        Me.chkLatText.Name = "chkLatText"
        Me.chkLatText.Size = New System.Drawing.Size(107, 18)
        Me.chkLatText.TabIndex = 43
        Me.chkLatText.Text = "Latest Revs only"
        Me.chkLatText.UseVisualStyleBackColor = True
        '
        'GridWhr
        '
        Me.GridWhr.AllowUserToAddRows = False
        Me.GridWhr.AllowUserToDeleteRows = False
        Me.GridWhr.AllowUserToResizeRows = False
        Me.GridWhr.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
        Me.GridWhr.BackgroundColor = System.Drawing.SystemColors.Window
        Me.GridWhr.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GridWhr.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(64, Byte), Integer))
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridWhr.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.GridWhr.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridWhr.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colIcon, Me.GWpn, Me.ColStatus, Me.ColQty, Me.GWdesc, Me.PNwhole})
        Me.GridWhr.Dock = System.Windows.Forms.DockStyle.Top
        Me.GridWhr.EnableHeadersVisualStyles = False
        Me.GridWhr.Location = New System.Drawing.Point(0, 188)
        Me.GridWhr.Name = "GridWhr"
        Me.GridWhr.ReadOnly = True
        Me.GridWhr.RowHeadersVisible = False
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Navy
        Me.GridWhr.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.GridWhr.RowTemplate.DefaultCellStyle.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GridWhr.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.Navy
        ' 18: Mono draws no cell text in a row shorter than that.
        Me.GridWhr.RowTemplate.Height = 18
        Me.GridWhr.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GridWhr.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridWhr.Size = New System.Drawing.Size(720, 144)
        Me.GridWhr.TabIndex = 44
        Me.GridWhr.TabStop = False
        '
        'colIcon
        '
        Me.colIcon.HeaderText = ""
        Me.colIcon.Name = "colIcon"
        Me.colIcon.ReadOnly = True
        Me.colIcon.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colIcon.Width = 19
        '
        'GWpn
        '
        Me.GWpn.HeaderText = "P/N"
        Me.GWpn.Name = "GWpn"
        Me.GWpn.ReadOnly = True
        '
        'ColStatus
        '
        Me.ColStatus.HeaderText = "Status"
        Me.ColStatus.Name = "ColStatus"
        Me.ColStatus.ReadOnly = True
        Me.ColStatus.Width = 50
        '
        'ColQty
        '
        Me.ColQty.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.ColQty.HeaderText = "Qty"
        Me.ColQty.Name = "ColQty"
        Me.ColQty.ReadOnly = True
        Me.ColQty.Width = 50
        '
        'GWdesc
        '
        Me.GWdesc.HeaderText = "Description"
        Me.GWdesc.Name = "GWdesc"
        Me.GWdesc.ReadOnly = True
        '
        'PNwhole
        '
        Me.PNwhole.HeaderText = "PNwhole"
        Me.PNwhole.Name = "PNwhole"
        Me.PNwhole.ReadOnly = True
        Me.PNwhole.Visible = False
        '
        'lstRange
        '
        Me.lstRange.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstRange.FormattingEnabled = True
        Me.lstRange.ItemHeight = 14
        Me.lstRange.Location = New System.Drawing.Point(402, 374)
        Me.lstRange.Name = "lstRange"
        Me.lstRange.Size = New System.Drawing.Size(102, 18)
        Me.lstRange.TabIndex = 45
        Me.lstRange.Visible = False
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth8Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 166)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(720, 22)
        Me.Panel1.TabIndex = 46
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(1, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(57, 14)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "Found in:"
        '
        'frmWhere
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(720, 574)
        Me.Controls.Add(Me.GridWhr)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.TabStrip1)
        Me.Controls.Add(Me.lstRange)
        Me.Controls.Add(Me.lstSearch)
        Me.Controls.Add(Me.cmdSearch)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.lstParts)
        Me.Controls.Add(Me.lstPrefixes)
        Me.Controls.Add(Me.File1)
        Me.Controls.Add(Me.lstBOM)
        Me.Controls.Add(Me.lstSorted)
        Me.Controls.Add(Me.lstFile)
        Me.Controls.Add(Me.lstFileSorted)
        Me.Controls.Add(Me.lstTemp)
        Me.Controls.Add(Me.ProgBar)
        Me.Controls.Add(Me.List2)
        Me.Controls.Add(Me.lblSearch)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(681, 253)
        Me.MinimumSize = New System.Drawing.Size(418, 450)
        Me.Name = "frmWhere"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Search"
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        CType(Me.Frame, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabStrip1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        CType(Me.GridWhr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
