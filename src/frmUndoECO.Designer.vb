<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmUndoECO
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
	''' <summary>
	''' Step marks by step number (UndoPNECO sets Picture1(n).Visible when step n is done); Label1(n)
	''' names the step.
	''' </summary>
	Public Picture1 As New System.Collections.Generic.List(Of System.Windows.Forms.PictureBox)
	Public Label1 As New System.Collections.Generic.List(Of System.Windows.Forms.Label)
	Public WithEvents Command1 As System.Windows.Forms.Button
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		' Steps in the order UndoPNECO does them; the number is the step's index.
		Dim steps() As Integer = {1, 0, 2, 4, 3, 5, 6, 7, 8}
		Dim stepText() As String = {"External data updated", "Where-used BOMs set back to the old revision", _
			"New revision removed from parts list, categories and BOMs", "Change order record removed", _
			"Open change order list updated", "New revision documents removed", _
			"Supplier, compliance, custom and datasheet files removed; notifications cleared", _
			"Approvals and assignments removed", "Old revision status restored"}
		Dim tick As New System.Drawing.Bitmap(16, 16)
		Dim i As Integer
		Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(tick)
			g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.AntiAlias
			g.DrawLines(New System.Drawing.Pen(System.Drawing.Color.Green, 3), New System.Drawing.Point() {New System.Drawing.Point(2, 8), New System.Drawing.Point(6, 13), New System.Drawing.Point(14, 3)})
		End Using
		Me.Command1 = New System.Windows.Forms.Button
		Me.SuspendLayout()
		For i = 0 To 8
			Me.Picture1.Add(New System.Windows.Forms.PictureBox)
			Me.Label1.Add(New System.Windows.Forms.Label)
		Next i
		For i = 0 To 8
			Me.Picture1(steps(i)).Image = tick
			Me.Picture1(steps(i)).Location = New System.Drawing.Point(12, 12 + i * 24)
			Me.Picture1(steps(i)).Name = "Picture1_" & steps(i)
			Me.Picture1(steps(i)).Size = New System.Drawing.Size(16, 16)
			Me.Picture1(steps(i)).Visible = False
			Me.Label1(steps(i)).AutoSize = True
			Me.Label1(steps(i)).Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
			Me.Label1(steps(i)).ForeColor = System.Drawing.Color.Navy
			Me.Label1(steps(i)).Location = New System.Drawing.Point(34, 13 + i * 24)
			Me.Label1(steps(i)).Name = "Label1_" & steps(i)
			Me.Label1(steps(i)).Text = stepText(steps(i))
			Me.Controls.Add(Me.Picture1(steps(i)))
			Me.Controls.Add(Me.Label1(steps(i)))
		Next i
		'
		'Command1
		'
		Me.Command1.Location = New System.Drawing.Point(377, 228)
		Me.Command1.Name = "Command1"
		Me.Command1.Size = New System.Drawing.Size(75, 25)
		Me.Command1.TabIndex = 0
		Me.Command1.Text = "&Close"
		'
		'frmUndoECO
		'
		Me.ClientSize = New System.Drawing.Size(464, 262)
		Me.Controls.Add(Me.Command1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmUndoECO"
		Me.Text = "Undo"
		Me.ResumeLayout(False)
		Me.PerformLayout()
	End Sub
End Class
