<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmChkdOut
    Inherits System.Windows.Forms.Form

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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmChkdOut))
        Me.GridCOs = New System.Windows.Forms.DataGridView
        Me.DocType = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Number = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Loc = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.rawline = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.cmdChkBack = New System.Windows.Forms.Button
        Me.TimerRefresh = New System.Windows.Forms.Timer(Me.components)
        CType(Me.GridCOs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GridCOs
        '
        Me.GridCOs.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.GridCOs.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GridCOs.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GridCOs.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.GridCOs.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.GridCOs.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DocType, Me.Number, Me.Loc, Me.rawline})
        Me.GridCOs.EnableHeadersVisualStyles = False
        Me.GridCOs.Location = New System.Drawing.Point(6, 28)
        Me.GridCOs.MultiSelect = False
        Me.GridCOs.Name = "GridCOs"
        Me.GridCOs.RowHeadersVisible = False
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.Navy
        Me.GridCOs.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.GridCOs.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.GridCOs.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GridCOs.ShowEditingIcon = False
        Me.GridCOs.Size = New System.Drawing.Size(403, 178)
        Me.GridCOs.TabIndex = 0
        '
        'DocType
        '
        Me.DocType.HeaderText = "Doc Type"
        Me.DocType.Name = "DocType"
        Me.DocType.ReadOnly = True
        Me.DocType.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'Number
        '
        Me.Number.HeaderText = "Number"
        Me.Number.Name = "Number"
        Me.Number.ReadOnly = True
        Me.Number.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        '
        'Loc
        '
        Me.Loc.HeaderText = "Location"
        Me.Loc.Name = "Loc"
        Me.Loc.ReadOnly = True
        Me.Loc.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.Loc.Width = 200
        '
        'rawline
        '
        Me.rawline.HeaderText = "rawline"
        Me.rawline.Name = "rawline"
        Me.rawline.Visible = False
        '
        'cmdChkBack
        '
        Me.cmdChkBack.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.cmdChkBack.ForeColor = System.Drawing.Color.Navy
        Me.cmdChkBack.Location = New System.Drawing.Point(6, 5)
        Me.cmdChkBack.Name = "cmdChkBack"
        Me.cmdChkBack.Size = New System.Drawing.Size(131, 23)
        Me.cmdChkBack.TabIndex = 1
        Me.cmdChkBack.Text = "Check Doc back in"
        Me.cmdChkBack.UseVisualStyleBackColor = False
        '
        'TimerRefresh
        '
        '
        'frmChkdOut
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(453, 212)
        Me.Controls.Add(Me.cmdChkBack)
        Me.Controls.Add(Me.GridCOs)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmChkdOut"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Show
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Checked-Out Docs"
        CType(Me.GridCOs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GridCOs As System.Windows.Forms.DataGridView
    Friend WithEvents cmdChkBack As System.Windows.Forms.Button
    Friend WithEvents TimerRefresh As System.Windows.Forms.Timer
    Friend WithEvents DocType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Number As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Loc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents rawline As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
