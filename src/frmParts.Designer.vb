<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmParts
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPrefixes = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPart = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWhere = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWatch = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAssign = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCompl = New System.Windows.Forms.ToolStripMenuItem
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtPN = New System.Windows.Forms.TextBox
        Me.lblRev = New System.Windows.Forms.Label
        Me.cmbRev = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtDesc = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtNote = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.cmbUOM = New System.Windows.Forms.ComboBox
        Me.lblUOM = New System.Windows.Forms.Label
        Me.chkCrit = New System.Windows.Forms.CheckBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbStatus = New System.Windows.Forms.ComboBox
        Me.lblStatBy = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.cmbSrc = New System.Windows.Forms.ComboBox
        Me.cmdSave = New System.Windows.Forms.Button
        Me.cmdNewRev = New System.Windows.Forms.Button
        Me.lblMsg = New System.Windows.Forms.Label
        Me.GridParts = New System.Windows.Forms.DataGridView
        Me.colIcon = New System.Windows.Forms.DataGridViewImageColumn
        Me.colPN = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colDesc = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colWhole = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colSpare = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.chkLatest = New System.Windows.Forms.CheckBox
        Me.TabMore = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GridSupply = New System.Windows.Forms.DataGridView
        Me.cmbSupplier = New System.Windows.Forms.ComboBox
        Me.cmdAddSup = New System.Windows.Forms.Button
        Me.cmdDelSup = New System.Windows.Forms.Button
        Me.cmdSaveSup = New System.Windows.Forms.Button
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.GridCustom = New System.Windows.Forms.DataGridView
        Me.colAttr = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colValue = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colKey = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cmdSaveCustom = New System.Windows.Forms.Button
        Me.lstTmp = New System.Windows.Forms.ListBox
        Me.lstTmp2 = New System.Windows.Forms.ListBox
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.MainMenu1.SuspendLayout()
        CType(Me.GridParts, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabMore.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.GridSupply, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.GridCustom, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuPart})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(760, 24)
        Me.MainMenu1.TabIndex = 0
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuPrefixes, Me.mnuClose})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Text = "&File"
        '
        'mnuPrefixes
        '
        Me.mnuPrefixes.Name = "mnuPrefixes"
        Me.mnuPrefixes.Text = "&Prefix Editor..."
        '
        'mnuClose
        '
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.Text = "&Close"
        '
        'mnuPart
        '
        Me.mnuPart.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuWhere, Me.mnuWatch, Me.mnuAssign, Me.mnuCompl})
        Me.mnuPart.Enabled = False
        Me.mnuPart.Name = "mnuPart"
        Me.mnuPart.Text = "&Part"
        '
        'mnuWhere
        '
        Me.mnuWhere.Name = "mnuWhere"
        Me.mnuWhere.Text = "&Where Used..."
        '
        'mnuWatch
        '
        Me.mnuWatch.Name = "mnuWatch"
        Me.mnuWatch.Text = "W&atch..."
        '
        'mnuAssign
        '
        Me.mnuAssign.Name = "mnuAssign"
        Me.mnuAssign.Text = "A&ssignees..."
        '
        'mnuCompl
        '
        Me.mnuCompl.Name = "mnuCompl"
        Me.mnuCompl.Text = "&Compliances..."
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 33)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 17)
        Me.Label1.Text = "P/N:"
        '
        'txtPN
        '
        Me.txtPN.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
        Me.txtPN.Location = New System.Drawing.Point(90, 30)
        Me.txtPN.Name = "txtPN"
        Me.txtPN.Size = New System.Drawing.Size(160, 20)
        Me.txtPN.TabIndex = 1
        '
        'lblRev
        '
        Me.lblRev.Location = New System.Drawing.Point(262, 33)
        Me.lblRev.Name = "lblRev"
        Me.lblRev.Size = New System.Drawing.Size(34, 17)
        Me.lblRev.Text = "Rev:"
        '
        'cmbRev
        '
        Me.cmbRev.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRev.Location = New System.Drawing.Point(300, 30)
        Me.cmbRev.Name = "cmbRev"
        Me.cmbRev.Size = New System.Drawing.Size(80, 21)
        Me.cmbRev.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(8, 63)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 17)
        Me.Label2.Text = "Description:"
        '
        'txtDesc
        '
        Me.txtDesc.Location = New System.Drawing.Point(90, 60)
        Me.txtDesc.MaxLength = 60
        Me.txtDesc.Name = "txtDesc"
        Me.txtDesc.Size = New System.Drawing.Size(400, 20)
        Me.txtDesc.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(8, 91)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 17)
        Me.Label3.Text = "Note:"
        '
        'txtNote
        '
        Me.txtNote.Location = New System.Drawing.Point(90, 88)
        Me.txtNote.Name = "txtNote"
        Me.txtNote.Size = New System.Drawing.Size(400, 20)
        Me.txtNote.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(8, 119)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(80, 17)
        Me.Label4.Text = "Unit:"
        '
        'cmbUOM
        '
        Me.cmbUOM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUOM.Location = New System.Drawing.Point(90, 116)
        Me.cmbUOM.Name = "cmbUOM"
        Me.cmbUOM.Size = New System.Drawing.Size(70, 21)
        Me.cmbUOM.TabIndex = 5
        '
        'lblUOM
        '
        Me.lblUOM.Location = New System.Drawing.Point(166, 119)
        Me.lblUOM.Name = "lblUOM"
        Me.lblUOM.Size = New System.Drawing.Size(120, 17)
        '
        'chkCrit
        '
        Me.chkCrit.Location = New System.Drawing.Point(300, 116)
        Me.chkCrit.Name = "chkCrit"
        Me.chkCrit.Size = New System.Drawing.Size(100, 21)
        Me.chkCrit.TabIndex = 6
        Me.chkCrit.Text = "Critical part"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(8, 147)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 17)
        Me.Label5.Text = "Status:"
        '
        'cmbStatus
        '
        Me.cmbStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbStatus.Location = New System.Drawing.Point(90, 144)
        Me.cmbStatus.Name = "cmbStatus"
        Me.cmbStatus.Size = New System.Drawing.Size(160, 21)
        Me.cmbStatus.TabIndex = 7
        '
        'lblStatBy
        '
        Me.lblStatBy.Location = New System.Drawing.Point(262, 147)
        Me.lblStatBy.Name = "lblStatBy"
        Me.lblStatBy.Size = New System.Drawing.Size(228, 17)
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 175)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(80, 17)
        Me.Label6.Text = "Source code:"
        '
        'cmbSrc
        '
        Me.cmbSrc.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSrc.Location = New System.Drawing.Point(90, 172)
        Me.cmbSrc.Name = "cmbSrc"
        Me.cmbSrc.Size = New System.Drawing.Size(160, 21)
        Me.cmbSrc.TabIndex = 8
        '
        'cmdSave
        '
        Me.cmdSave.Enabled = False
        Me.cmdSave.Location = New System.Drawing.Point(90, 202)
        Me.cmdSave.Name = "cmdSave"
        Me.cmdSave.Size = New System.Drawing.Size(90, 24)
        Me.cmdSave.TabIndex = 9
        Me.cmdSave.Text = "Create"
        '
        'cmdNewRev
        '
        Me.cmdNewRev.Enabled = False
        Me.cmdNewRev.Location = New System.Drawing.Point(190, 202)
        Me.cmdNewRev.Name = "cmdNewRev"
        Me.cmdNewRev.Size = New System.Drawing.Size(90, 24)
        Me.cmdNewRev.TabIndex = 10
        Me.cmdNewRev.Text = "New Rev"
        '
        'lblMsg
        '
        Me.lblMsg.Location = New System.Drawing.Point(290, 206)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(210, 17)
        '
        'GridParts
        '
        Me.GridParts.AllowUserToAddRows = False
        Me.GridParts.AllowUserToDeleteRows = False
        Me.GridParts.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridParts.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colIcon, Me.colPN, Me.colDesc, Me.colWhole, Me.colSpare})
        Me.GridParts.Location = New System.Drawing.Point(500, 30)
        Me.GridParts.MultiSelect = False
        Me.GridParts.Name = "GridParts"
        Me.GridParts.ReadOnly = True
        Me.GridParts.RowHeadersVisible = False
        Me.GridParts.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridParts.Size = New System.Drawing.Size(252, 175)
        Me.GridParts.TabIndex = 11
        '
        'colIcon
        '
        DataGridViewCellStyle1.NullValue = Nothing
        Me.colIcon.DefaultCellStyle = DataGridViewCellStyle1
        Me.colIcon.HeaderText = ""
        Me.colIcon.Name = "colIcon"
        Me.colIcon.Width = 20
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
        Me.colDesc.Width = 140
        '
        'colWhole
        '
        Me.colWhole.Name = "colWhole"
        Me.colWhole.Visible = False
        '
        'colSpare
        '
        Me.colSpare.Name = "colSpare"
        Me.colSpare.Visible = False
        '
        'chkLatest
        '
        Me.chkLatest.Location = New System.Drawing.Point(500, 206)
        Me.chkLatest.Name = "chkLatest"
        Me.chkLatest.Size = New System.Drawing.Size(200, 21)
        Me.chkLatest.TabIndex = 12
        Me.chkLatest.Text = "Latest revisions only"
        '
        'TabMore
        '
        Me.TabMore.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabMore.Controls.Add(Me.TabPage1)
        Me.TabMore.Controls.Add(Me.TabPage2)
        Me.TabMore.Location = New System.Drawing.Point(8, 236)
        Me.TabMore.Name = "TabMore"
        Me.TabMore.SelectedIndex = 0
        Me.TabMore.Size = New System.Drawing.Size(744, 300)
        Me.TabMore.TabIndex = 13
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GridSupply)
        Me.TabPage1.Controls.Add(Me.cmbSupplier)
        Me.TabPage1.Controls.Add(Me.cmdAddSup)
        Me.TabPage1.Controls.Add(Me.cmdDelSup)
        Me.TabPage1.Controls.Add(Me.cmdSaveSup)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(736, 274)
        Me.TabPage1.Text = "Supplier Info"
        '
        'GridSupply
        '
        Me.GridSupply.AllowUserToAddRows = False
        Me.GridSupply.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridSupply.Location = New System.Drawing.Point(4, 4)
        Me.GridSupply.Name = "GridSupply"
        Me.GridSupply.RowHeadersVisible = False
        Me.GridSupply.Size = New System.Drawing.Size(728, 234)
        Me.GridSupply.TabIndex = 0
        '
        'cmbSupplier
        '
        Me.cmbSupplier.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmbSupplier.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSupplier.Location = New System.Drawing.Point(4, 245)
        Me.cmbSupplier.Name = "cmbSupplier"
        Me.cmbSupplier.Size = New System.Drawing.Size(260, 21)
        Me.cmbSupplier.TabIndex = 1
        '
        'cmdAddSup
        '
        Me.cmdAddSup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdAddSup.Location = New System.Drawing.Point(270, 244)
        Me.cmdAddSup.Name = "cmdAddSup"
        Me.cmdAddSup.Size = New System.Drawing.Size(90, 24)
        Me.cmdAddSup.TabIndex = 2
        Me.cmdAddSup.Text = "Add Supplier"
        '
        'cmdDelSup
        '
        Me.cmdDelSup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdDelSup.Location = New System.Drawing.Point(366, 244)
        Me.cmdDelSup.Name = "cmdDelSup"
        Me.cmdDelSup.Size = New System.Drawing.Size(90, 24)
        Me.cmdDelSup.TabIndex = 3
        Me.cmdDelSup.Text = "Remove Row"
        '
        'cmdSaveSup
        '
        Me.cmdSaveSup.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdSaveSup.Location = New System.Drawing.Point(462, 244)
        Me.cmdSaveSup.Name = "cmdSaveSup"
        Me.cmdSaveSup.Size = New System.Drawing.Size(90, 24)
        Me.cmdSaveSup.TabIndex = 4
        Me.cmdSaveSup.Text = "Save"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GridCustom)
        Me.TabPage2.Controls.Add(Me.cmdSaveCustom)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(736, 274)
        Me.TabPage2.Text = "More Part Info"
        '
        'GridCustom
        '
        Me.GridCustom.AllowUserToAddRows = False
        Me.GridCustom.AllowUserToDeleteRows = False
        Me.GridCustom.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GridCustom.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colAttr, Me.colValue, Me.colKey})
        Me.GridCustom.Location = New System.Drawing.Point(4, 4)
        Me.GridCustom.Name = "GridCustom"
        Me.GridCustom.RowHeadersVisible = False
        Me.GridCustom.Size = New System.Drawing.Size(728, 234)
        Me.GridCustom.TabIndex = 0
        '
        'colAttr
        '
        Me.colAttr.HeaderText = "Attribute"
        Me.colAttr.Name = "colAttr"
        Me.colAttr.ReadOnly = True
        Me.colAttr.Width = 200
        '
        'colValue
        '
        Me.colValue.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colValue.HeaderText = "Value"
        Me.colValue.Name = "colValue"
        '
        'colKey
        '
        Me.colKey.Name = "colKey"
        Me.colKey.Visible = False
        '
        'cmdSaveCustom
        '
        Me.cmdSaveCustom.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmdSaveCustom.Location = New System.Drawing.Point(4, 244)
        Me.cmdSaveCustom.Name = "cmdSaveCustom"
        Me.cmdSaveCustom.Size = New System.Drawing.Size(90, 24)
        Me.cmdSaveCustom.TabIndex = 1
        Me.cmdSaveCustom.Text = "Save"
        '
        'lstTmp
        '
        Me.lstTmp.Name = "lstTmp"
        Me.lstTmp.Visible = False
        '
        'lstTmp2
        '
        Me.lstTmp2.Name = "lstTmp2"
        Me.lstTmp2.Visible = False
        '
        'Timer2
        '
        Me.Timer2.Interval = 300
        '
        'frmParts
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(760, 544)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtPN)
        Me.Controls.Add(Me.lblRev)
        Me.Controls.Add(Me.cmbRev)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtDesc)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtNote)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.cmbUOM)
        Me.Controls.Add(Me.lblUOM)
        Me.Controls.Add(Me.chkCrit)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmbStatus)
        Me.Controls.Add(Me.lblStatBy)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmbSrc)
        Me.Controls.Add(Me.cmdSave)
        Me.Controls.Add(Me.cmdNewRev)
        Me.Controls.Add(Me.lblMsg)
        Me.Controls.Add(Me.GridParts)
        Me.Controls.Add(Me.chkLatest)
        Me.Controls.Add(Me.TabMore)
        Me.Controls.Add(Me.lstTmp)
        Me.Controls.Add(Me.lstTmp2)
        Me.Controls.Add(Me.MainMenu1)
        Me.MainMenuStrip = Me.MainMenu1
        Me.Name = "frmParts"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Part Numbers"
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        CType(Me.GridParts, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabMore.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.GridSupply, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.GridCustom, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPrefixes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWhere As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWatch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAssign As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCompl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtPN As System.Windows.Forms.TextBox
    Friend WithEvents lblRev As System.Windows.Forms.Label
    Friend WithEvents cmbRev As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtDesc As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtNote As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbUOM As System.Windows.Forms.ComboBox
    Friend WithEvents lblUOM As System.Windows.Forms.Label
    Friend WithEvents chkCrit As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbStatus As System.Windows.Forms.ComboBox
    Friend WithEvents lblStatBy As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents cmbSrc As System.Windows.Forms.ComboBox
    Friend WithEvents cmdSave As System.Windows.Forms.Button
    Friend WithEvents cmdNewRev As System.Windows.Forms.Button
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents GridParts As System.Windows.Forms.DataGridView
    Friend WithEvents colIcon As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents colPN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colWhole As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSpare As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents chkLatest As System.Windows.Forms.CheckBox
    Friend WithEvents TabMore As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents GridSupply As System.Windows.Forms.DataGridView
    Friend WithEvents cmbSupplier As System.Windows.Forms.ComboBox
    Friend WithEvents cmdAddSup As System.Windows.Forms.Button
    Friend WithEvents cmdDelSup As System.Windows.Forms.Button
    Friend WithEvents cmdSaveSup As System.Windows.Forms.Button
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents GridCustom As System.Windows.Forms.DataGridView
    Friend WithEvents colAttr As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colValue As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colKey As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents cmdSaveCustom As System.Windows.Forms.Button
    Friend WithEvents lstTmp As System.Windows.Forms.ListBox
    Friend WithEvents lstTmp2 As System.Windows.Forms.ListBox
    Friend WithEvents Timer2 As System.Windows.Forms.Timer
End Class
