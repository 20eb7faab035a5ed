<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDocs
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The recent-documents menu is used as an indexed array, slots 1 to 8.
        mnuLast = New System.Windows.Forms.ToolStripMenuItem() {Nothing, mnuLast1, mnuLast2, mnuLast3, mnuLast4, mnuLast5, mnuLast6, mnuLast7, mnuLast8}
        MakeBlankImages()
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
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.mnuFile = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNewDoc = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuChkdOut = New System.Windows.Forms.ToolStripMenuItem
        Me.mnudash3 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuLast1 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuLast2 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuLast3 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuLast4 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuLast5 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuLast6 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuLast7 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuLast8 = New System.Windows.Forms.ToolStripMenuItem
        Me.mnudash4 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuClose = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuView = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuBOMTree = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuRefresh = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuMyECOs = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuPart = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuParts = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWhere = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuWatch = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAssign = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuCompl = New System.Windows.Forms.ToolStripMenuItem
        Me.mnudash5 = New System.Windows.Forms.ToolStripSeparator
        Me.mnuNewECO = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuNewECR = New System.Windows.Forms.ToolStripMenuItem
        Me.mnuAllECR = New System.Windows.Forms.ToolStripMenuItem
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.pnlDocs = New System.Windows.Forms.FlowLayoutPanel
        Me.lblDocFrm = New System.Windows.Forms.Label
        Me.lblPN = New System.Windows.Forms.Label
        Me.lstPNs = New System.Windows.Forms.ListBox
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.CommonDialog1Save = New System.Windows.Forms.SaveFileDialog
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.TimerInUse = New System.Windows.Forms.Timer(Me.components)
        Me.MainMenu1.SuspendLayout()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuFile, Me.mnuView, Me.mnuPart})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(640, 24)
        Me.MainMenu1.TabIndex = 0
        '
        'mnuFile
        '
        Me.mnuFile.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuNewDoc, Me.mnuChkdOut, Me.mnudash3, Me.mnuLast1, Me.mnuLast2, Me.mnuLast3, Me.mnuLast4, Me.mnuLast5, Me.mnuLast6, Me.mnuLast7, Me.mnuLast8, Me.mnudash4, Me.mnuClose})
        Me.mnuFile.Name = "mnuFile"
        Me.mnuFile.Text = "&File"
        '
        'mnuNewDoc
        '
        Me.mnuNewDoc.CheckOnClick = True
        Me.mnuNewDoc.Enabled = False
        Me.mnuNewDoc.Name = "mnuNewDoc"
        Me.mnuNewDoc.Text = "&New Document"
        '
        'mnuChkdOut
        '
        Me.mnuChkdOut.Name = "mnuChkdOut"
        Me.mnuChkdOut.Text = "&Checked-Out Documents..."
        '
        'mnudash3
        '
        Me.mnudash3.Name = "mnudash3"
        Me.mnudash3.Visible = False
        '
        'mnuLast1 .. mnuLast8
        '
        Me.mnuLast1.Name = "mnuLast1"
        Me.mnuLast1.Visible = False
        Me.mnuLast2.Name = "mnuLast2"
        Me.mnuLast2.Visible = False
        Me.mnuLast3.Name = "mnuLast3"
        Me.mnuLast3.Visible = False
        Me.mnuLast4.Name = "mnuLast4"
        Me.mnuLast4.Visible = False
        Me.mnuLast5.Name = "mnuLast5"
        Me.mnuLast5.Visible = False
        Me.mnuLast6.Name = "mnuLast6"
        Me.mnuLast6.Visible = False
        Me.mnuLast7.Name = "mnuLast7"
        Me.mnuLast7.Visible = False
        Me.mnuLast8.Name = "mnuLast8"
        Me.mnuLast8.Visible = False
        '
        'mnudash4
        '
        Me.mnudash4.Name = "mnudash4"
        '
        'mnuClose
        '
        Me.mnuClose.Name = "mnuClose"
        Me.mnuClose.Text = "&Close"
        '
        'mnuView
        '
        Me.mnuView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuBOMTree, Me.mnuRefresh, Me.mnuMyECOs})
        Me.mnuView.Name = "mnuView"
        Me.mnuView.Text = "&View"
        '
        'mnuBOMTree
        '
        Me.mnuBOMTree.CheckOnClick = True
        Me.mnuBOMTree.Name = "mnuBOMTree"
        Me.mnuBOMTree.Text = "&BOM Tree"
        '
        'mnuRefresh
        '
        Me.mnuRefresh.Name = "mnuRefresh"
        Me.mnuRefresh.Text = "&Refresh"
        '
        'mnuMyECOs
        '
        Me.mnuMyECOs.Name = "mnuMyECOs"
        Me.mnuMyECOs.Text = "&My Open ECOs"
        '
        'mnuPart
        '
        Me.mnuPart.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.mnuParts, Me.mnuWhere, Me.mnuWatch, Me.mnuAssign, Me.mnuCompl, Me.mnudash5, Me.mnuNewECO, Me.mnuNewECR, Me.mnuAllECR})
        Me.mnuPart.Name = "mnuPart"
        Me.mnuPart.Text = "&Part"
        '
        'mnuParts
        '
        Me.mnuParts.Name = "mnuParts"
        Me.mnuParts.Text = "Part &Information..."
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
        'mnudash5
        '
        Me.mnudash5.Name = "mnudash5"
        '
        'mnuNewECO
        '
        Me.mnuNewECO.Name = "mnuNewECO"
        Me.mnuNewECO.Text = "New &ECO..."
        '
        'mnuNewECR
        '
        Me.mnuNewECR.Name = "mnuNewECR"
        Me.mnuNewECR.Text = "New EC&R..."
        '
        'mnuAllECR
        '
        Me.mnuAllECR.Name = "mnuAllECR"
        Me.mnuAllECR.Text = "All EC&Rs of Part..."
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SplitContainer1.Location = New System.Drawing.Point(0, 24)
        Me.SplitContainer1.Name = "SplitContainer1"
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.TreeView1)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.pnlDocs)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblDocFrm)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lblPN)
        Me.SplitContainer1.Panel2.Controls.Add(Me.lstPNs)
        Me.SplitContainer1.Size = New System.Drawing.Size(640, 426)
        Me.SplitContainer1.SplitterDistance = 330
        Me.SplitContainer1.TabIndex = 1
        '
        'TreeView1
        '
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.HideSelection = False
        Me.TreeView1.Location = New System.Drawing.Point(0, 0)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(330, 426)
        Me.TreeView1.TabIndex = 0
        '
        'pnlDocs
        '
        Me.pnlDocs.AutoScroll = True
        Me.pnlDocs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDocs.Location = New System.Drawing.Point(0, 60)
        Me.pnlDocs.Name = "pnlDocs"
        Me.pnlDocs.Padding = New System.Windows.Forms.Padding(4)
        Me.pnlDocs.Size = New System.Drawing.Size(306, 366)
        Me.pnlDocs.TabIndex = 2
        '
        'lblDocFrm
        '
        Me.lblDocFrm.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblDocFrm.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblDocFrm.Location = New System.Drawing.Point(0, 40)
        Me.lblDocFrm.Name = "lblDocFrm"
        Me.lblDocFrm.Size = New System.Drawing.Size(306, 20)
        Me.lblDocFrm.TabIndex = 1
        Me.lblDocFrm.Text = "Documents"
        '
        'lblPN
        '
        Me.lblPN.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblPN.Location = New System.Drawing.Point(0, 0)
        Me.lblPN.Name = "lblPN"
        Me.lblPN.Size = New System.Drawing.Size(306, 40)
        Me.lblPN.TabIndex = 0
        '
        'lstPNs
        '
        Me.lstPNs.Name = "lstPNs"
        Me.lstPNs.Visible = False
        '
        'ImageList1
        '
        Me.ImageList1.ColorDepth = System.Windows.Forms.ColorDepth.Depth24Bit
        Me.ImageList1.ImageSize = New System.Drawing.Size(16, 16)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        '
        'TimerInUse
        '
        Me.TimerInUse.Interval = 3000
        '
        'frmDocs
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(640, 450)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Controls.Add(Me.MainMenu1)
        Me.MainMenuStrip = Me.MainMenu1
        Me.Name = "frmDocs"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Documents"
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        Me.SplitContainer1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Friend WithEvents mnuFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewDoc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuChkdOut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnudash3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuLast1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLast2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLast3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLast4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLast5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLast6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLast7 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuLast8 As System.Windows.Forms.ToolStripMenuItem
    Friend mnuLast() As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnudash4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuClose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuBOMTree As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuRefresh As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuMyECOs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuPart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuParts As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWhere As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuWatch As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAssign As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuCompl As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnudash5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents mnuNewECO As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuNewECR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents mnuAllECR As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SplitContainer1 As System.Windows.Forms.SplitContainer
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents pnlDocs As System.Windows.Forms.FlowLayoutPanel
    Friend WithEvents lblDocFrm As System.Windows.Forms.Label
    Friend WithEvents lblPN As System.Windows.Forms.Label
    Friend WithEvents lstPNs As System.Windows.Forms.ListBox
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents CommonDialog1Save As System.Windows.Forms.SaveFileDialog
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents TimerInUse As System.Windows.Forms.Timer
End Class
