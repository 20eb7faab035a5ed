<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmMyECOs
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
	Friend WithEvents Grid As System.Windows.Forms.DataGridView
	Friend WithEvents PN As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Dt As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Tm As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Desc As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Usr As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Ref As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents lstFile As System.Windows.Forms.ListBox
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Me.Grid = New System.Windows.Forms.DataGridView
		Me.PN = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Dt = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Tm = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Desc = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Usr = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.Ref = New System.Windows.Forms.DataGridViewTextBoxColumn
		Me.lstFile = New System.Windows.Forms.ListBox
		CType(Me.Grid, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Grid
		'
		Me.Grid.AllowUserToAddRows = False
		Me.Grid.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
		Me.Grid.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
		Me.Grid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.PN, Me.Dt, Me.Tm, Me.Desc, Me.Usr, Me.Ref})
		Me.Grid.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Grid.MultiSelect = False
		Me.Grid.Name = "Grid"
		Me.Grid.ReadOnly = True
		Me.Grid.RowHeadersVisible = False
		Me.Grid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.Grid.TabIndex = 0
		'
		'PN
		'
		Me.PN.FillWeight = 25.0!
		Me.PN.HeaderText = "P/N"
		Me.PN.Name = "PN"
		'
		'Dt
		'
		Me.Dt.FillWeight = 20.0!
		Me.Dt.HeaderText = "Date/Time"
		Me.Dt.Name = "Dt"
		Me.Dt.ValueType = GetType(Date)
		' Year first, so sorting by the shown text (as Mono does) is also date order.
		DataGridViewCellStyle1.Format = "yyyy/MM/dd HH:mm"
		Me.Dt.DefaultCellStyle = DataGridViewCellStyle1
		'
		'Tm
		'
		Me.Tm.HeaderText = "Time"
		Me.Tm.Name = "Tm"
		Me.Tm.Visible = False
		'
		'Desc
		'
		Me.Desc.FillWeight = 35.0!
		Me.Desc.HeaderText = "Description"
		Me.Desc.Name = "Desc"
		'
		'Usr
		'
		Me.Usr.FillWeight = 10.0!
		Me.Usr.HeaderText = "User"
		Me.Usr.Name = "Usr"
		'
		'Ref
		'
		Me.Ref.FillWeight = 12.0!
		Me.Ref.HeaderText = "Type"
		Me.Ref.Name = "Ref"
		'
		'lstFile
		'
		Me.lstFile.Name = "lstFile"
		Me.lstFile.Visible = False
		'
		'frmMyECOs
		'
		Me.ClientSize = New System.Drawing.Size(640, 360)
		Me.Controls.Add(Me.Grid)
		Me.Controls.Add(Me.lstFile)
		Me.Name = "frmMyECOs"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		CType(Me.Grid, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)
	End Sub
End Class
