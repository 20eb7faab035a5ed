Option Strict Off
Option Explicit On
''' <summary>
''' Offers the where-used BOM trees found for an ALL LEVEL ECO (frmECO_Load fills lstApTo with
''' "&lt;indent&gt;&lt;P/N&gt;&lt;TB&gt;&lt;description&gt;" lines, each tree from its top level down to the changed
''' P/N). Apply copies the chosen trees into frmECO.lstChgAfcts as "&lt;indent&gt;&lt;P/N&gt;" lines; any
''' other way of closing leaves the single item "EXIT", which makes frmECO close.
''' </summary>
Friend Class frmApldTo
	Inherits System.Windows.Forms.Form
	Dim applied As Boolean

	Private Sub frmApldTo_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
		On Error Resume Next
		Dim i As Integer
		If Not Me.Visible Then Exit Sub
		applied = False
		Me.Text = "ALL LEVEL " & CmpnyECOname & " for '" & DisplayPN2(RootECO) & "' applies to:"
		' Every tree starts selected.
		For i = 0 To lstApTo.Items.Count - 1
			lstApTo.SetSelected(i, True)
		Next i
		lstApTo.TopIndex = 0
	End Sub

	Private Sub lstApTo_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lstApTo.MouseUp
		On Error Resume Next
		Dim i, first, last As Integer
		Dim seton As Boolean
		i = lstApTo.IndexFromPoint(e.Location)
		If i < 0 Then Exit Sub
		seton = lstApTo.GetSelected(i)
		' A tree runs from its unindented top line to the line before the next unindented line;
		' the clicked line's new state is given to the whole tree.
		first = i
		Do While first > 0 And GetIndents(lstApTo.Items(first).ToString) > 0
			first = first - 1
		Loop
		last = i
		Do While last < lstApTo.Items.Count - 1
			If GetIndents(lstApTo.Items(last + 1).ToString) = 0 Then Exit Do
			last = last + 1
		Loop
		For i = first To last
			lstApTo.SetSelected(i, seton)
		Next i
	End Sub

	Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
		On Error Resume Next
		Dim i As Integer
		Dim tline As String
		frmECO.lstChgAfcts.Items.Clear()
		For i = 0 To lstApTo.Items.Count - 1
			If lstApTo.GetSelected(i) Then
				tline = lstApTo.Items(i).ToString
				' The description is only shown here.
				If InStr(tline, TB) > 0 Then tline = Strings.Left(tline, InStr(tline, TB) - 1)
				' The changed P/N ends each tree and carries its new revision, as frmECO_Load writes
				' it when there is no where-used tree.
				If GetBegrevFromStr(tline) = RootECO Then tline = tline & "~" & revsepform & GetPNRev(frmECO.lblNewPart.Text)
				frmECO.lstChgAfcts.Items.Add(tline)
			End If
		Next i
		If frmECO.lstChgAfcts.Items.Count = 0 Then
			frmECO.lstChgAfcts.Items.Add(frmECO.lblOldPart.Text & "~" & revsepform & GetPNRev(frmECO.lblNewPart.Text))
		End If
		applied = True
		Me.Close()
	End Sub

	Private Sub frmApldTo_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		On Error Resume Next
		If applied Then Exit Sub
		frmECO.lstChgAfcts.Items.Clear()
		frmECO.lstChgAfcts.Items.Add("EXIT")
	End Sub
End Class
