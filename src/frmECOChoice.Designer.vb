<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmECOChoice
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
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

    Public WithEvents cmdExit As System.Windows.Forms.CheckBox
    Public WithEvents cmdCancel As System.Windows.Forms.CheckBox
    Public WithEvents Check4 As System.Windows.Forms.CheckBox
    Public WithEvents Check3 As System.Windows.Forms.CheckBox
    Public WithEvents Check2 As System.Windows.Forms.CheckBox
    Public WithEvents lstPass As System.Windows.Forms.ListBox
    Public WithEvents txtPassword As System.Windows.Forms.TextBox
    Public WithEvents txtName As System.Windows.Forms.TextBox
    Public WithEvents Check1 As System.Windows.Forms.CheckBox
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents lblPass As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmECOChoice))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.cmdExit = New System.Windows.Forms.CheckBox()
        Me.cmdCancel = New System.Windows.Forms.CheckBox()
        Me.chkDesign = New System.Windows.Forms.CheckBox()
        Me.Check4 = New System.Windows.Forms.CheckBox()
        Me.Check3 = New System.Windows.Forms.CheckBox()
        Me.Check2 = New System.Windows.Forms.CheckBox()
        Me.lstPass = New System.Windows.Forms.ListBox()
        Me.txtPassword = New System.Windows.Forms.TextBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.Check1 = New System.Windows.Forms.CheckBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblPass = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkCorrection = New System.Windows.Forms.CheckBox()
        Me.chkNOLEVEL = New System.Windows.Forms.CheckBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.PanelALLLEVEL = New System.Windows.Forms.Panel()
        Me.lblDC = New System.Windows.Forms.Label()
        Me.PanelDocCor = New System.Windows.Forms.Panel()
        Me.lblDR = New System.Windows.Forms.Label()
        Me.PanelNOLEVEL = New System.Windows.Forms.Panel()
        Me.lblTC = New System.Windows.Forms.Label()
        Me.PanelECOChoice = New System.Windows.Forms.Panel()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.PanelPNsub = New System.Windows.Forms.Panel()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblPS = New System.Windows.Forms.Label()
        Me.chkPNsub = New System.Windows.Forms.CheckBox()
        Me.ToolTip2 = New System.Windows.Forms.ToolTip(Me.components)
        Me.LblDRP = New System.Windows.Forms.Label()
        Me.PanelDocCorPlusOneUp = New System.Windows.Forms.Panel()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.chkCorrectionPlus1 = New System.Windows.Forms.CheckBox()
        Me.ShapeContainer1 = New Microsoft.VisualBasic.PowerPacks.ShapeContainer()
        Me.L33 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.O21 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.L32 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.L31 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.L27 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.L26 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.L25 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.L24 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.L23 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.L22 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.L21 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.L15 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.L13 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.L11 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.L14 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.L12 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.L20 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.L19 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.L6 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.L10 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.L9 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.L8 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.L5 = New Microsoft.VisualBasic.PowerPacks.LineShape()
        Me.O18 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.O17 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.O16 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.O15 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.O14 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.O13 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.O12 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.O6 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.O5 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.O4 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.O3 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.O2 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.O1 = New Microsoft.VisualBasic.PowerPacks.OvalShape()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.PanelALLLEVEL.SuspendLayout()
        Me.PanelDocCor.SuspendLayout()
        Me.PanelNOLEVEL.SuspendLayout()
        Me.PanelECOChoice.SuspendLayout()
        Me.PanelPNsub.SuspendLayout()
        Me.PanelDocCorPlusOneUp.SuspendLayout()
        Me.SuspendLayout()
        '
        'cmdExit
        '
        Me.cmdExit.Appearance = System.Windows.Forms.Appearance.Button
        Me.cmdExit.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExit.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExit.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdExit.ForeColor = System.Drawing.Color.FromArgb(0, 128, 0)
        Me.cmdExit.Location = New System.Drawing.Point(129, 262)
        Me.cmdExit.Name = "cmdExit"
        Me.cmdExit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExit.Size = New System.Drawing.Size(113, 26)
        Me.cmdExit.TabIndex = 17
        Me.cmdExit.Text = "Begin ECO"
        Me.cmdExit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdExit.UseVisualStyleBackColor = False
        '
        'cmdCancel
        '
        Me.cmdCancel.Appearance = System.Windows.Forms.Appearance.Button
        Me.cmdCancel.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCancel.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdCancel.ForeColor = System.Drawing.Color.FromArgb(192, 0, 0)
        Me.cmdCancel.Location = New System.Drawing.Point(8, 262)
        Me.cmdCancel.Name = "cmdCancel"
        Me.cmdCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCancel.Size = New System.Drawing.Size(113, 26)
        Me.cmdCancel.TabIndex = 16
        Me.cmdCancel.Text = "Cancel ECO"
        Me.cmdCancel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.cmdCancel.UseVisualStyleBackColor = False
        '
        'chkDesign
        '
        Me.chkDesign.BackColor = System.Drawing.SystemColors.Control
        Me.chkDesign.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDesign.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkDesign.ForeColor = System.Drawing.Color.Navy
        Me.chkDesign.Location = New System.Drawing.Point(7, 1)
        Me.chkDesign.Name = "chkDesign"
        Me.chkDesign.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDesign.Size = New System.Drawing.Size(203, 18)
        Me.chkDesign.TabIndex = 15
        Me.chkDesign.Text = "ALL LEVEL"
        Me.chkDesign.UseVisualStyleBackColor = True
        '
        'Check4
        '
        Me.Check4.BackColor = System.Drawing.SystemColors.Control
        Me.Check4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check4.ForeColor = System.Drawing.Color.FromArgb(0, 0, 128)
        Me.Check4.Location = New System.Drawing.Point(15, 84)
        Me.Check4.Name = "Check4"
        Me.Check4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check4.Size = New System.Drawing.Size(217, 18)
        Me.Check4.TabIndex = 12
        Me.Check4.Text = "all BOM trees"
        Me.Check4.UseVisualStyleBackColor = False
        '
        'Check3
        '
        Me.Check3.BackColor = System.Drawing.SystemColors.Control
        Me.Check3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check3.ForeColor = System.Drawing.Color.FromArgb(0, 0, 128)
        Me.Check3.Location = New System.Drawing.Point(15, 66)
        Me.Check3.Name = "Check3"
        Me.Check3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check3.Size = New System.Drawing.Size(217, 18)
        Me.Check3.TabIndex = 4
        Me.Check3.Text = "all products in all categories"
        Me.Check3.UseVisualStyleBackColor = False
        '
        'Check2
        '
        Me.Check2.BackColor = System.Drawing.SystemColors.Control
        Me.Check2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check2.ForeColor = System.Drawing.Color.FromArgb(0, 0, 128)
        Me.Check2.Location = New System.Drawing.Point(15, 48)
        Me.Check2.Name = "Check2"
        Me.Check2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check2.Size = New System.Drawing.Size(217, 18)
        Me.Check2.TabIndex = 3
        Me.Check2.Text = "all products in current category"
        Me.Check2.UseVisualStyleBackColor = False
        '
        'lstPass
        '
        Me.lstPass.BackColor = System.Drawing.SystemColors.Window
        Me.lstPass.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lstPass.Cursor = System.Windows.Forms.Cursors.Default
        Me.lstPass.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lstPass.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lstPass.ItemHeight = 14
        Me.lstPass.Location = New System.Drawing.Point(14, 607)
        Me.lstPass.Name = "lstPass"
        Me.lstPass.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lstPass.Size = New System.Drawing.Size(81, 16)
        Me.lstPass.TabIndex = 6
        Me.lstPass.Visible = False
        '
        'txtPassword
        '
        Me.txtPassword.AcceptsReturn = True
        Me.txtPassword.BackColor = System.Drawing.SystemColors.Window
        Me.txtPassword.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPassword.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtPassword.ForeColor = System.Drawing.Color.FromArgb(0, 0, 64)
        Me.txtPassword.Location = New System.Drawing.Point(79, 151)
        Me.txtPassword.MaxLength = 0
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPassword.Size = New System.Drawing.Size(146, 20)
        Me.txtPassword.TabIndex = 1
        '
        'txtName
        '
        Me.txtName.AcceptsReturn = True
        Me.txtName.BackColor = System.Drawing.SystemColors.Window
        Me.txtName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtName.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtName.ForeColor = System.Drawing.Color.FromArgb(0, 0, 64)
        Me.txtName.Location = New System.Drawing.Point(79, 125)
        Me.txtName.MaxLength = 0
        Me.txtName.Name = "txtName"
        Me.txtName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtName.Size = New System.Drawing.Size(145, 20)
        Me.txtName.TabIndex = 0
        '
        'Check1
        '
        Me.Check1.BackColor = System.Drawing.SystemColors.Control
        Me.Check1.Checked = True
        Me.Check1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.Check1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Check1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check1.ForeColor = System.Drawing.Color.FromArgb(0, 0, 128)
        Me.Check1.Location = New System.Drawing.Point(15, 30)
        Me.Check1.Name = "Check1"
        Me.Check1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Check1.Size = New System.Drawing.Size(217, 18)
        Me.Check1.TabIndex = 2
        Me.Check1.Text = "current product"
        Me.Check1.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(0, 0, 128)
        Me.Label6.Location = New System.Drawing.Point(13, 13)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(226, 14)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "Apply to latest rev PNs where used within:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Navy
        Me.Label5.Location = New System.Drawing.Point(3, 18)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(102, 14)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "Revise only this P/N"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Navy
        Me.Label4.Location = New System.Drawing.Point(3, 18)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(220, 14)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "Revise this P/N + all latest rev ancestor P/Ns"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.FromArgb(0, 0, 128)
        Me.Label3.Location = New System.Drawing.Point(15, 151)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(65, 17)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "Password:"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.FromArgb(0, 0, 128)
        Me.Label2.Location = New System.Drawing.Point(15, 129)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(57, 17)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Name:"
        '
        'lblPass
        '
        Me.lblPass.BackColor = System.Drawing.SystemColors.Window
        Me.lblPass.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPass.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPass.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblPass.Location = New System.Drawing.Point(14, 585)
        Me.lblPass.Name = "lblPass"
        Me.lblPass.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPass.Size = New System.Drawing.Size(81, 17)
        Me.lblPass.TabIndex = 7
        Me.lblPass.Text = "lblPass"
        Me.lblPass.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("Arial", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.FromArgb(0, 0, 128)
        Me.Label1.Location = New System.Drawing.Point(15, 107)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(217, 17)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Second ECO Author:"
        '
        'chkCorrection
        '
        Me.chkCorrection.BackColor = System.Drawing.SystemColors.Control
        Me.chkCorrection.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCorrection.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCorrection.ForeColor = System.Drawing.Color.Navy
        Me.chkCorrection.Location = New System.Drawing.Point(7, 1)
        Me.chkCorrection.Name = "chkCorrection"
        Me.chkCorrection.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCorrection.Size = New System.Drawing.Size(204, 18)
        Me.chkCorrection.TabIndex = 14
        Me.chkCorrection.Text = "1 LEVEL"
        Me.chkCorrection.UseVisualStyleBackColor = True
        '
        'chkNOLEVEL
        '
        Me.chkNOLEVEL.BackColor = System.Drawing.SystemColors.Control
        Me.chkNOLEVEL.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkNOLEVEL.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkNOLEVEL.ForeColor = System.Drawing.Color.Navy
        Me.chkNOLEVEL.Location = New System.Drawing.Point(7, 1)
        Me.chkNOLEVEL.Name = "chkNOLEVEL"
        Me.chkNOLEVEL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkNOLEVEL.Size = New System.Drawing.Size(203, 18)
        Me.chkNOLEVEL.TabIndex = 22
        Me.chkNOLEVEL.Text = "NO LEVEL"
        Me.chkNOLEVEL.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Navy
        Me.Label8.Location = New System.Drawing.Point(3, 18)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(193, 14)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "Document change with no P/N revision"
        '
        'PanelALLLEVEL
        '
        Me.PanelALLLEVEL.BackColor = System.Drawing.SystemColors.Control
        Me.PanelALLLEVEL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelALLLEVEL.Controls.Add(Me.Label4)
        Me.PanelALLLEVEL.Controls.Add(Me.lblDC)
        Me.PanelALLLEVEL.Controls.Add(Me.chkDesign)
        Me.PanelALLLEVEL.ForeColor = System.Drawing.SystemColors.WindowText
        Me.PanelALLLEVEL.Location = New System.Drawing.Point(8, 19)
        Me.PanelALLLEVEL.Name = "PanelALLLEVEL"
        Me.PanelALLLEVEL.Size = New System.Drawing.Size(234, 38)
        Me.PanelALLLEVEL.TabIndex = 23
        '
        'lblDC
        '
        Me.lblDC.AutoSize = True
        Me.lblDC.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDC.Location = New System.Drawing.Point(217, 0)
        Me.lblDC.Name = "lblDC"
        Me.lblDC.Size = New System.Drawing.Size(13, 14)
        Me.lblDC.TabIndex = 16
        Me.lblDC.Text = "?"
        Me.ToolTip2.SetToolTip(Me.lblDC, "Automatically creates new revisions" & vbCrLf & "for all affected part numbers up to" & vbCrLf & "selected or all top levels.  Choose which" & vbCrLf & "BOM trees to implement.  Close or" & vbCrLf & "Undo from top level P/Ns only.")
        '
        'PanelDocCor
        '
        Me.PanelDocCor.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelDocCor.Controls.Add(Me.Label5)
        Me.PanelDocCor.Controls.Add(Me.lblDR)
        Me.PanelDocCor.Controls.Add(Me.chkCorrection)
        Me.PanelDocCor.Location = New System.Drawing.Point(8, 117)
        Me.PanelDocCor.Name = "PanelDocCor"
        Me.PanelDocCor.Size = New System.Drawing.Size(234, 38)
        Me.PanelDocCor.TabIndex = 24
        '
        'lblDR
        '
        Me.lblDR.AutoSize = True
        Me.lblDR.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDR.Location = New System.Drawing.Point(217, 0)
        Me.lblDR.Name = "lblDR"
        Me.lblDR.Size = New System.Drawing.Size(13, 14)
        Me.lblDR.TabIndex = 33
        Me.lblDR.Text = "?"
        Me.ToolTip2.SetToolTip(Me.lblDR, "Creates ECO for this part number only." & vbCrLf & "Where-used BOMs are not updated to" & vbCrLf & "this P/N's new revision until ECO is closed" & vbCrLf & "with 'Work Done' and all approvals.")
        '
        'PanelNOLEVEL
        '
        Me.PanelNOLEVEL.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelNOLEVEL.Controls.Add(Me.Label8)
        Me.PanelNOLEVEL.Controls.Add(Me.lblTC)
        Me.PanelNOLEVEL.Controls.Add(Me.chkNOLEVEL)
        Me.PanelNOLEVEL.Location = New System.Drawing.Point(8, 165)
        Me.PanelNOLEVEL.Name = "PanelNOLEVEL"
        Me.PanelNOLEVEL.Size = New System.Drawing.Size(234, 38)
        Me.PanelNOLEVEL.TabIndex = 25
        '
        'lblTC
        '
        Me.lblTC.AutoSize = True
        Me.lblTC.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTC.Location = New System.Drawing.Point(217, 0)
        Me.lblTC.Name = "lblTC"
        Me.lblTC.Size = New System.Drawing.Size(13, 14)
        Me.lblTC.TabIndex = 33
        Me.lblTC.Text = "?"
        Me.ToolTip2.SetToolTip(Me.lblTC, "A documented change without creating" & vbCrLf & "a new revision of the part number.")
        '
        'PanelECOChoice
        '
        Me.PanelECOChoice.Controls.Add(Me.txtName)
        Me.PanelECOChoice.Controls.Add(Me.txtPassword)
        Me.PanelECOChoice.Controls.Add(Me.Check2)
        Me.PanelECOChoice.Controls.Add(Me.Label1)
        Me.PanelECOChoice.Controls.Add(Me.Label2)
        Me.PanelECOChoice.Controls.Add(Me.Label3)
        Me.PanelECOChoice.Controls.Add(Me.Label6)
        Me.PanelECOChoice.Controls.Add(Me.Check1)
        Me.PanelECOChoice.Controls.Add(Me.Check4)
        Me.PanelECOChoice.Controls.Add(Me.Check3)
        Me.PanelECOChoice.Location = New System.Drawing.Point(6, 308)
        Me.PanelECOChoice.Name = "PanelECOChoice"
        Me.PanelECOChoice.Size = New System.Drawing.Size(235, 190)
        Me.PanelECOChoice.TabIndex = 28
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.Navy
        Me.Label11.Location = New System.Drawing.Point(412, 195)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(67, 28)
        Me.Label11.TabIndex = 30
        Me.Label11.Text = "Close at" & vbCrLf & "same level"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Navy
        Me.Label12.Location = New System.Drawing.Point(265, 195)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(55, 28)
        Me.Label12.TabIndex = 31
        Me.Label12.Text = "Open at" & vbCrLf & "any level"
        Me.Label12.Visible = False
        '
        'PanelPNsub
        '
        Me.PanelPNsub.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelPNsub.Controls.Add(Me.Label13)
        Me.PanelPNsub.Controls.Add(Me.lblPS)
        Me.PanelPNsub.Controls.Add(Me.chkPNsub)
        Me.PanelPNsub.Location = New System.Drawing.Point(8, 214)
        Me.PanelPNsub.Name = "PanelPNsub"
        Me.PanelPNsub.Size = New System.Drawing.Size(234, 38)
        Me.PanelPNsub.TabIndex = 32
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Navy
        Me.Label13.Location = New System.Drawing.Point(3, 18)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(212, 14)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "Substitute P/N in all latest rev parent BOMs"
        '
        'lblPS
        '
        Me.lblPS.AutoSize = True
        Me.lblPS.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblPS.Location = New System.Drawing.Point(216, 0)
        Me.lblPS.Name = "lblPS"
        Me.lblPS.Size = New System.Drawing.Size(13, 14)
        Me.lblPS.TabIndex = 33
        Me.lblPS.Text = "?"
        Me.ToolTip2.SetToolTip(Me.lblPS, resources.GetString("lblPS.ToolTip"))
        '
        'chkPNsub
        '
        Me.chkPNsub.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkPNsub.ForeColor = System.Drawing.Color.Navy
        Me.chkPNsub.Location = New System.Drawing.Point(7, 1)
        Me.chkPNsub.Name = "chkPNsub"
        Me.chkPNsub.Size = New System.Drawing.Size(204, 18)
        Me.chkPNsub.TabIndex = 0
        Me.chkPNsub.Text = "PN SUBSTITUTION"
        Me.chkPNsub.UseVisualStyleBackColor = True
        '
        'ToolTip2
        '
        Me.ToolTip2.AutoPopDelay = 30000
        Me.ToolTip2.ForeColor = System.Drawing.Color.Navy
        Me.ToolTip2.InitialDelay = 500
        Me.ToolTip2.IsBalloon = True
        Me.ToolTip2.ReshowDelay = 100
        '
        'LblDRP
        '
        Me.LblDRP.AutoSize = True
        Me.LblDRP.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.LblDRP.Location = New System.Drawing.Point(217, 0)
        Me.LblDRP.Name = "LblDRP"
        Me.LblDRP.Size = New System.Drawing.Size(13, 14)
        Me.LblDRP.TabIndex = 34
        Me.LblDRP.Text = "?"
        Me.ToolTip2.SetToolTip(Me.LblDRP, resources.GetString("LblDRP.ToolTip"))
        '
        'PanelDocCorPlusOneUp
        '
        Me.PanelDocCorPlusOneUp.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelDocCorPlusOneUp.Controls.Add(Me.Label15)
        Me.PanelDocCorPlusOneUp.Controls.Add(Me.LblDRP)
        Me.PanelDocCorPlusOneUp.Controls.Add(Me.chkCorrectionPlus1)
        Me.PanelDocCorPlusOneUp.Location = New System.Drawing.Point(7, 68)
        Me.PanelDocCorPlusOneUp.Name = "PanelDocCorPlusOneUp"
        Me.PanelDocCorPlusOneUp.Size = New System.Drawing.Size(234, 38)
        Me.PanelDocCorPlusOneUp.TabIndex = 33
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Navy
        Me.Label15.Location = New System.Drawing.Point(3, 18)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(208, 14)
        Me.Label15.TabIndex = 36
        Me.Label15.Text = "Revise this P/N + all latest rev parent P/Ns"
        '
        'chkCorrectionPlus1
        '
        Me.chkCorrectionPlus1.BackColor = System.Drawing.SystemColors.Control
        Me.chkCorrectionPlus1.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkCorrectionPlus1.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.chkCorrectionPlus1.ForeColor = System.Drawing.Color.Navy
        Me.chkCorrectionPlus1.Location = New System.Drawing.Point(7, 1)
        Me.chkCorrectionPlus1.Name = "chkCorrectionPlus1"
        Me.chkCorrectionPlus1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkCorrectionPlus1.Size = New System.Drawing.Size(204, 18)
        Me.chkCorrectionPlus1.TabIndex = 35
        Me.chkCorrectionPlus1.Text = "2 LEVEL"
        Me.chkCorrectionPlus1.UseVisualStyleBackColor = True
        '
        'ShapeContainer1
        '
        Me.ShapeContainer1.Location = New System.Drawing.Point(0, 0)
        Me.ShapeContainer1.Margin = New System.Windows.Forms.Padding(0)
        Me.ShapeContainer1.Name = "ShapeContainer1"
        Me.ShapeContainer1.Shapes.AddRange(New Microsoft.VisualBasic.PowerPacks.Shape() {Me.L33, Me.O21, Me.L32, Me.L31, Me.L27, Me.L26, Me.L25, Me.L24, Me.L23, Me.L22, Me.L21, Me.L15, Me.L13, Me.L11, Me.L14, Me.L12, Me.L20, Me.L19, Me.L6, Me.L10, Me.L9, Me.L8, Me.L5, Me.O18, Me.O17, Me.O16, Me.O15, Me.O14, Me.O13, Me.O12, Me.O6, Me.O5, Me.O4, Me.O3, Me.O2, Me.O1})
        Me.ShapeContainer1.Size = New System.Drawing.Size(494, 514)
        Me.ShapeContainer1.TabIndex = 34
        Me.ShapeContainer1.TabStop = False
        '
        'L33
        '
        Me.L33.BorderColor = System.Drawing.Color.FromArgb(128, 128, 255)
        Me.L33.Name = "L33"
        Me.L33.X1 = 364
        Me.L33.X2 = 390
        Me.L33.Y1 = 236
        Me.L33.Y2 = 215
        '
        'O21
        '
        Me.O21.BackColor = System.Drawing.Color.Lime
        Me.O21.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.O21.BorderColor = System.Drawing.Color.Lime
        Me.O21.FillColor = System.Drawing.SystemColors.Control
        Me.O21.FillGradientColor = System.Drawing.SystemColors.Control
        Me.O21.Location = New System.Drawing.Point(309, 198)
        Me.O21.Name = "O21"
        Me.O21.Size = New System.Drawing.Size(21, 21)
        '
        'L32
        '
        Me.L32.Name = "L32"
        Me.L32.X1 = 335
        Me.L32.X2 = 343
        Me.L32.Y1 = 216
        Me.L32.Y2 = 208
        '
        'L31
        '
        Me.L31.Name = "L31"
        Me.L31.X1 = 335
        Me.L31.X2 = 343
        Me.L31.Y1 = 200
        Me.L31.Y2 = 208
        '
        'L27
        '
        Me.L27.Name = "L27"
        Me.L27.X1 = 375
        Me.L27.X2 = 383
        Me.L27.Y1 = 200
        Me.L27.Y2 = 208
        '
        'L26
        '
        Me.L26.Name = "L26"
        Me.L26.X1 = 375
        Me.L26.X2 = 383
        Me.L26.Y1 = 216
        Me.L26.Y2 = 208
        '
        'L25
        '
        Me.L25.Name = "L25"
        Me.L25.X1 = 375
        Me.L25.X2 = 383
        Me.L25.Y1 = 168
        Me.L25.Y2 = 176
        '
        'L24
        '
        Me.L24.Name = "L24"
        Me.L24.X1 = 375
        Me.L24.X2 = 383
        Me.L24.Y1 = 184
        Me.L24.Y2 = 176
        '
        'L23
        '
        Me.L23.Name = "L23"
        Me.L23.X1 = 375
        Me.L23.X2 = 383
        Me.L23.Y1 = 136
        Me.L23.Y2 = 144
        '
        'L22
        '
        Me.L22.Name = "L22"
        Me.L22.X1 = 375
        Me.L22.X2 = 383
        Me.L22.Y1 = 152
        Me.L22.Y2 = 144
        '
        'L21
        '
        Me.L21.Name = "L21"
        Me.L21.X1 = 375
        Me.L21.X2 = 383
        Me.L21.Y1 = 106
        Me.L21.Y2 = 114
        '
        'L15
        '
        Me.L15.Name = "L15"
        Me.L15.X1 = 375
        Me.L15.X2 = 383
        Me.L15.Y1 = 122
        Me.L15.Y2 = 114
        '
        'L13
        '
        Me.L13.Name = "L13"
        Me.L13.X1 = 374
        Me.L13.X2 = 382
        Me.L13.Y1 = 93
        Me.L13.Y2 = 85
        '
        'L11
        '
        Me.L11.Name = "L11"
        Me.L11.X1 = 374
        Me.L11.X2 = 382
        Me.L11.Y1 = 77
        Me.L11.Y2 = 85
        '
        'L14
        '
        Me.L14.BorderColor = System.Drawing.Color.FromArgb(128, 128, 255)
        Me.L14.Name = "L14"
        Me.L14.X1 = 364
        Me.L14.X2 = 389
        Me.L14.Y1 = 150
        Me.L14.Y2 = 171
        '
        'L12
        '
        Me.L12.BorderColor = System.Drawing.Color.FromArgb(128, 128, 255)
        Me.L12.Name = "L12"
        Me.L12.X1 = 360
        Me.L12.X2 = 389
        Me.L12.Y1 = 177
        Me.L12.Y2 = 202
        '
        'L20
        '
        Me.L20.BorderColor = System.Drawing.Color.FromArgb(255, 128, 0)
        Me.L20.Name = "L20"
        Me.L20.X1 = 397
        Me.L20.X2 = 397
        Me.L20.Y1 = 185
        Me.L20.Y2 = 199
        '
        'L19
        '
        Me.L19.BorderColor = System.Drawing.Color.FromArgb(255, 128, 0)
        Me.L19.Name = "L19"
        Me.L19.X1 = 397
        Me.L19.X2 = 397
        Me.L19.Y1 = 153
        Me.L19.Y2 = 167
        '
        'L6
        '
        Me.L6.BorderColor = System.Drawing.Color.FromArgb(255, 128, 0)
        Me.L6.Name = "L6"
        Me.L6.X1 = 397
        Me.L6.X2 = 397
        Me.L6.Y1 = 96
        Me.L6.Y2 = 137
        '
        'L10
        '
        Me.L10.BorderColor = System.Drawing.Color.FromArgb(128, 128, 255)
        Me.L10.Name = "L10"
        Me.L10.X1 = 359
        Me.L10.X2 = 359
        Me.L10.Y1 = 94
        Me.L10.Y2 = 137
        '
        'L9
        '
        Me.L9.BorderColor = System.Drawing.Color.FromArgb(128, 128, 255)
        Me.L9.Name = "L9"
        Me.L9.X1 = 359
        Me.L9.X2 = 359
        Me.L9.Y1 = 185
        Me.L9.Y2 = 199
        '
        'L8
        '
        Me.L8.BorderColor = System.Drawing.Color.FromArgb(128, 128, 255)
        Me.L8.Name = "L8"
        Me.L8.X1 = 359
        Me.L8.X2 = 359
        Me.L8.Y1 = 154
        Me.L8.Y2 = 168
        '
        'L5
        '
        Me.L5.BorderColor = System.Drawing.Color.FromArgb(128, 128, 255)
        Me.L5.Name = "L5"
        Me.L5.Visible = False
        Me.L5.X1 = 359
        Me.L5.X2 = 359
        Me.L5.Y1 = 217
        Me.L5.Y2 = 231
        '
        'O18
        '
        Me.O18.BackColor = System.Drawing.Color.FromArgb(255, 128, 0)
        Me.O18.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.O18.BorderColor = System.Drawing.Color.FromArgb(255, 128, 0)
        Me.O18.FillColor = System.Drawing.SystemColors.Control
        Me.O18.FillGradientColor = System.Drawing.SystemColors.Control
        Me.O18.Location = New System.Drawing.Point(387, 198)
        Me.O18.Name = "O18"
        Me.O18.Size = New System.Drawing.Size(20, 20)
        '
        'O17
        '
        Me.O17.BackColor = System.Drawing.Color.FromArgb(255, 128, 0)
        Me.O17.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.O17.BorderColor = System.Drawing.Color.FromArgb(255, 128, 0)
        Me.O17.FillColor = System.Drawing.SystemColors.Control
        Me.O17.FillGradientColor = System.Drawing.SystemColors.Control
        Me.O17.Location = New System.Drawing.Point(387, 166)
        Me.O17.Name = "O17"
        Me.O17.Size = New System.Drawing.Size(20, 20)
        '
        'O16
        '
        Me.O16.BackColor = System.Drawing.Color.FromArgb(255, 128, 0)
        Me.O16.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.O16.BorderColor = System.Drawing.Color.FromArgb(255, 128, 0)
        Me.O16.FillColor = System.Drawing.SystemColors.Control
        Me.O16.FillGradientColor = System.Drawing.SystemColors.Control
        Me.O16.Location = New System.Drawing.Point(387, 74)
        Me.O16.Name = "O16"
        Me.O16.Size = New System.Drawing.Size(20, 20)
        '
        'O15
        '
        Me.O15.BackColor = System.Drawing.Color.FromArgb(255, 128, 0)
        Me.O15.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.O15.BorderColor = System.Drawing.Color.FromArgb(255, 128, 0)
        Me.O15.Location = New System.Drawing.Point(387, 134)
        Me.O15.Name = "O15"
        Me.O15.Size = New System.Drawing.Size(20, 20)
        '
        'O14
        '
        Me.O14.BackColor = System.Drawing.Color.FromArgb(255, 128, 0)
        Me.O14.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.O14.BorderColor = System.Drawing.Color.FromArgb(255, 128, 0)
        Me.O14.Location = New System.Drawing.Point(394, 105)
        Me.O14.Name = "O14"
        Me.O14.Size = New System.Drawing.Size(6, 6)
        '
        'O13
        '
        Me.O13.BackColor = System.Drawing.Color.FromArgb(255, 128, 0)
        Me.O13.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.O13.BorderColor = System.Drawing.Color.FromArgb(255, 128, 0)
        Me.O13.Location = New System.Drawing.Point(394, 118)
        Me.O13.Name = "O13"
        Me.O13.Size = New System.Drawing.Size(6, 6)
        '
        'O12
        '
        Me.O12.BackColor = System.Drawing.Color.FromArgb(128, 128, 255)
        Me.O12.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.O12.BorderColor = System.Drawing.Color.FromArgb(128, 128, 255)
        Me.O12.FillColor = System.Drawing.SystemColors.Control
        Me.O12.FillGradientColor = System.Drawing.SystemColors.Control
        Me.O12.Location = New System.Drawing.Point(349, 230)
        Me.O12.Name = "O12"
        Me.O12.Size = New System.Drawing.Size(20, 20)
        Me.O12.Visible = False
        '
        'O6
        '
        Me.O6.BackColor = System.Drawing.Color.FromArgb(128, 128, 255)
        Me.O6.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.O6.BorderColor = System.Drawing.Color.FromArgb(128, 128, 255)
        Me.O6.Location = New System.Drawing.Point(356, 118)
        Me.O6.Name = "O6"
        Me.O6.Size = New System.Drawing.Size(6, 6)
        '
        'O5
        '
        Me.O5.BackColor = System.Drawing.Color.FromArgb(128, 128, 255)
        Me.O5.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.O5.BorderColor = System.Drawing.Color.FromArgb(128, 128, 255)
        Me.O5.Location = New System.Drawing.Point(356, 105)
        Me.O5.Name = "O5"
        Me.O5.Size = New System.Drawing.Size(6, 6)
        '
        'O4
        '
        Me.O4.BackColor = System.Drawing.Color.FromArgb(128, 128, 255)
        Me.O4.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.O4.BorderColor = System.Drawing.Color.FromArgb(128, 128, 255)
        Me.O4.Location = New System.Drawing.Point(349, 134)
        Me.O4.Name = "O4"
        Me.O4.Size = New System.Drawing.Size(20, 20)
        '
        'O3
        '
        Me.O3.BackColor = System.Drawing.Color.FromArgb(128, 128, 255)
        Me.O3.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.O3.BorderColor = System.Drawing.Color.FromArgb(128, 128, 255)
        Me.O3.FillColor = System.Drawing.SystemColors.Control
        Me.O3.FillGradientColor = System.Drawing.SystemColors.Control
        Me.O3.Location = New System.Drawing.Point(349, 74)
        Me.O3.Name = "O3"
        Me.O3.Size = New System.Drawing.Size(20, 20)
        '
        'O2
        '
        Me.O2.BackColor = System.Drawing.Color.FromArgb(128, 128, 255)
        Me.O2.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.O2.BorderColor = System.Drawing.Color.FromArgb(128, 128, 255)
        Me.O2.FillColor = System.Drawing.SystemColors.Control
        Me.O2.FillGradientColor = System.Drawing.SystemColors.Control
        Me.O2.Location = New System.Drawing.Point(349, 166)
        Me.O2.Name = "O2"
        Me.O2.Size = New System.Drawing.Size(20, 20)
        '
        'O1
        '
        Me.O1.BackColor = System.Drawing.Color.FromArgb(128, 128, 255)
        Me.O1.BackStyle = Microsoft.VisualBasic.PowerPacks.BackStyle.Opaque
        Me.O1.BorderColor = System.Drawing.Color.FromArgb(128, 128, 255)
        Me.O1.FillColor = System.Drawing.SystemColors.Control
        Me.O1.FillGradientColor = System.Drawing.SystemColors.Control
        Me.O1.Location = New System.Drawing.Point(349, 198)
        Me.O1.Name = "O1"
        Me.O1.Size = New System.Drawing.Size(20, 20)
        '
        'Label14
        '
        Me.Label14.ForeColor = System.Drawing.Color.Navy
        Me.Label14.Location = New System.Drawing.Point(249, 63)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(95, 49)
        Me.Label14.TabIndex = 35
        Me.Label14.Text = "Close at each" & vbCrLf & "top level"
        Me.Label14.Visible = False
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.ForeColor = System.Drawing.Color.Navy
        Me.Label16.Location = New System.Drawing.Point(323, 31)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(88, 14)
        Me.Label16.TabIndex = 36
        Me.Label16.Text = "Top Level P/Ns"
        '
        'Label17
        '
        Me.Label17.ForeColor = System.Drawing.Color.FromArgb(255, 128, 0)
        Me.Label17.Location = New System.Drawing.Point(384, 229)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(107, 37)
        Me.Label17.TabIndex = 37
        Me.Label17.Text = "New Revisions" & vbCrLf & "created"
        '
        'Label18
        '
        Me.Label18.ForeColor = System.Drawing.Color.FromArgb(0, 192, 0)
        Me.Label18.Location = New System.Drawing.Point(250, 229)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(94, 37)
        Me.Label18.TabIndex = 38
        Me.Label18.Text = "Substitute P/N"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.ForeColor = System.Drawing.Color.Navy
        Me.Label19.Location = New System.Drawing.Point(315, 20)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(107, 42)
        Me.Label19.TabIndex = 39
        Me.Label19.Text = "Open at any level" & vbCrLf & "and close at same" & vbCrLf & "level"
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.ForeColor = System.Drawing.Color.Navy
        Me.Label20.Location = New System.Drawing.Point(377, 164)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(92, 28)
        Me.Label20.TabIndex = 40
        Me.Label20.Text = "Open and close" & vbCrLf & "at replaced P/N"
        '
        'frmECOChoice
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(494, 514)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.PanelECOChoice)
        Me.Controls.Add(Me.cmdExit)
        Me.Controls.Add(Me.cmdCancel)
        Me.Controls.Add(Me.PanelDocCorPlusOneUp)
        Me.Controls.Add(Me.PanelPNsub)
        Me.Controls.Add(Me.PanelALLLEVEL)
        Me.Controls.Add(Me.PanelDocCor)
        Me.Controls.Add(Me.PanelNOLEVEL)
        Me.Controls.Add(Me.lstPass)
        Me.Controls.Add(Me.lblPass)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.ShapeContainer1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.SystemColors.WindowText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(882, 109)
        Me.MaximumSize = New System.Drawing.Size(500, 800)
        Me.Name = "frmECOChoice"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "ECO Choices"
        Me.PanelALLLEVEL.ResumeLayout(False)
        Me.PanelALLLEVEL.PerformLayout()
        Me.PanelDocCor.ResumeLayout(False)
        Me.PanelDocCor.PerformLayout()
        Me.PanelNOLEVEL.ResumeLayout(False)
        Me.PanelNOLEVEL.PerformLayout()
        Me.PanelECOChoice.ResumeLayout(False)
        Me.PanelECOChoice.PerformLayout()
        Me.PanelPNsub.ResumeLayout(False)
        Me.PanelPNsub.PerformLayout()
        Me.PanelDocCorPlusOneUp.ResumeLayout(False)
        Me.PanelDocCorPlusOneUp.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Public WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents PanelALLLEVEL As System.Windows.Forms.Panel
    Friend WithEvents PanelDocCor As System.Windows.Forms.Panel
    Friend WithEvents PanelNOLEVEL As System.Windows.Forms.Panel
    Friend WithEvents PanelECOChoice As System.Windows.Forms.Panel
    Friend WithEvents chkDesign As System.Windows.Forms.CheckBox
    Friend WithEvents chkCorrection As System.Windows.Forms.CheckBox
    Friend WithEvents chkNOLEVEL As System.Windows.Forms.CheckBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents PanelPNsub As System.Windows.Forms.Panel
    Friend WithEvents chkPNsub As System.Windows.Forms.CheckBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblDC As System.Windows.Forms.Label
    Friend WithEvents lblDR As System.Windows.Forms.Label
    Friend WithEvents lblTC As System.Windows.Forms.Label
    Friend WithEvents lblPS As System.Windows.Forms.Label
    Friend WithEvents ToolTip2 As System.Windows.Forms.ToolTip
    Friend WithEvents PanelDocCorPlusOneUp As System.Windows.Forms.Panel
    Public WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents chkCorrectionPlus1 As System.Windows.Forms.CheckBox
    Friend WithEvents LblDRP As System.Windows.Forms.Label
    Friend WithEvents ShapeContainer1 As Microsoft.VisualBasic.PowerPacks.ShapeContainer
    Friend WithEvents L14 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents L12 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents L20 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents L19 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents L6 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents L10 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents L9 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents L8 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents L5 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents O18 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents O17 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents O16 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents O15 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents O14 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents O13 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents O12 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents O6 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents O5 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents O4 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents O3 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents O2 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents O1 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents L27 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents L26 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents L25 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents L24 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents L23 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents L22 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents L21 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents L15 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents L13 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents L11 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents O21 As Microsoft.VisualBasic.PowerPacks.OvalShape
    Friend WithEvents L32 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents L31 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents L33 As Microsoft.VisualBasic.PowerPacks.LineShape
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
End Class
