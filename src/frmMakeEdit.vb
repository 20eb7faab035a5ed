Option Strict Off
Option Explicit On
''' <summary>
''' BOM editor for the P/N in EditBOM: loads boms\&lt;EditBOM&gt;.BOM into Grid, lets the user add,
''' change and delete lines (P/N, qty, refs) and writes the file back on Save.
''' </summary>
Friend Class frmMakeEdit
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Set by Add and Delete and cleared on each showing and on Save. FormClosing asks to save only
	''' while it is True.
	''' </summary>
	Dim bomchanged As Boolean

	''' <summary>
	''' Runs on every visibility change, but the early exit limits the work to showing. Each showing
	''' reloads the grid from the BOM and resets the boxes and bomchanged, so a reopened editor
	''' starts unchanged.
	''' </summary>
	Private Sub frmMakeEdit_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
		On Error Resume Next
		Dim tbom As String
		If Not Me.Visible Then Exit Sub
		tbom = EditBOM
		Me.Text = "Edit BOM for '" & DisplayPN2(EditBOM) & "'"
		Label1.Text = LoadBOMtoGridData(tbom, Grid, lstBOM)
		' A prefix option is offered only when its prefix is set up.
		mnuOpt1.Text = "Only '" & OptPrefixA & "' parts" : mnuOpt1.Visible = (OptPrefixA <> "")
		mnuOpt2.Text = "Only '" & OptPrefixB & "' parts" : mnuOpt2.Visible = (OptPrefixB <> "")
		mnuOpt3.Text = "Only '" & OptPrefixC & "' parts" : mnuOpt3.Visible = (OptPrefixC <> "")
		' The Options menu appears when at least one prefix item is visible. For example, with
		' only OptPrefixB set, mnuOpt2 and mnuOptions show and the other two items stay hidden.
		mnuOptions.Visible = mnuOpt1.Visible Or mnuOpt2.Visible Or mnuOpt3.Visible
		txtPN.Text = ""
		txtQty.Text = ""
		txtRefs.Text = ""
		bomchanged = False
	End Sub

	Private Sub Grid_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellClick
		On Error Resume Next
		If e.RowIndex < 0 Then Exit Sub
		' Cell 6 holds the raw P/N and cell 3 holds "qty uom". Appending a space keeps a separator
		' present when the cell holds only a quantity, so "2 EA" and "2" both give "2".
		txtPN.Text = Grid.Rows(e.RowIndex).Cells(6).Value.ToString
		txtQty.Text = Trim(GetLeftOf(Grid.Rows(e.RowIndex).Cells(3).Value.ToString & " ", " "))
		txtRefs.Text = Grid.Rows(e.RowIndex).Cells(5).Value.ToString
	End Sub

	Private Sub cmdAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdAdd.Click
		On Error Resume Next
		Dim tpn As String
		Dim i As Integer
		Dim p As PARTATTRIB
		Dim cfound(6) As Object
		tpn = Trim(txtPN.Text)
		p = GetPartAttribs(tpn)
		' Without revisions the P/N may be typed as its root; the latest revision is used.
		If p.pn = "" Then
			tpn = GetLatestRevPN(GetPNRoot(tpn))
			p = GetPartAttribs(tpn)
		End If
		If p.pn = "" Or Not IsPN(tpn) Then
			MsgBox("'" & txtPN.Text & "' is not in the parts list.")
			Exit Sub
		End If
		' Roots are compared, so no revision of the BOM's own part can be added.
		If GetPNRoot(tpn) = GetPNRoot(EditBOM) Then
			MsgBox("A BOM can't list its own P/N.")
			Exit Sub
		End If
		' Val gives 0 for text that is not a number, so blank, text, zero and negative quantities
		' are all refused here.
		If Val(txtQty.Text) <= 0 Then
			MsgBox("Enter the quantity.")
			txtQty.Focus()
			Exit Sub
		End If
		' If nothing matches, the loop leaves i equal to Rows.Count. With 3 rows and no match, i
		' is 3, and the test below appends a new row.
		For i = 0 To Grid.Rows.Count - 1
			If Grid.Rows(i).Cells(6).Value.ToString = tpn Then Exit For
		Next i
		' Same cells as LoadBOMtoGridData.
		If i < Grid.Rows.Count Then
			' An existing line keeps its place and number. Only its quantity and refs are
			' replaced.
			Grid.Rows(i).Cells(3).Value = FormatBOMqty(Trim(txtQty.Text)) & " " & p.uom
			Grid.Rows(i).Cells(5).Value = Trim(txtRefs.Text)
		Else
			' Cell 0 is the line number, one past the current count: with 4 rows the new line is
			' "5". Trim drops the leading space that Str gives positive numbers.
			cfound(0) = Trim(Str(Grid.Rows.Count + 1))
			cfound(1) = GetGridItemIcon(tpn)
			cfound(2) = DisplayPN(tpn)
			cfound(3) = FormatBOMqty(Trim(txtQty.Text)) & " " & p.uom
			cfound(4) = p.desc
			cfound(5) = Trim(txtRefs.Text)
			cfound(6) = tpn
			Grid.Rows.Add(cfound)
			i = Grid.Rows.Count - 1
			' Cells 2 to 5 of a new row take the colour of the part's status.
			Grid(2, i).Style.BackColor = GetStatColor(p.status)
			Grid(3, i).Style.BackColor = Grid(2, i).Style.BackColor
			Grid(4, i).Style.BackColor = Grid(2, i).Style.BackColor
			Grid(5, i).Style.BackColor = Grid(2, i).Style.BackColor
		End If
		' In both branches i points at the changed row, so that row becomes current.
		Grid.CurrentCell = Grid(0, i)
		bomchanged = True
	End Sub

	Private Sub cmdDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdDelete.Click
		On Error Resume Next
		Dim i As Integer
		If Grid.SelectedRows.Count = 0 Then Exit Sub
		If MsgBox("Remove '" & Grid.SelectedRows(0).Cells(2).Value.ToString & "' from BOM?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
		Grid.Rows.Remove(Grid.SelectedRows(0))
		' After a removal, the lines are renumbered 1 to n in cell 0, as cmdAdd expects when it
		' numbers a new line.
		For i = 0 To Grid.Rows.Count - 1
			Grid.Rows(i).Cells(0).Value = Trim(Str(i + 1))
		Next i
		bomchanged = True
	End Sub

	Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
		On Error Resume Next
		WriteBOMFileGrid(EditBOM, Grid, False)
		Logevent("EDIT", "BOM", EditBOM)
		' bomchanged is cleared before Close, so FormClosing does not ask again about changes
		' already written.
		bomchanged = False
		Me.Close()
	End Sub

	Private Sub cmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExit.Click
		Me.Close()
	End Sub

	Private Sub frmMakeEdit_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		On Error Resume Next
		' The flag is cleared before the question, so it is asked once. e.Cancel is never set, so
		' the window closes whichever answer is given.
		If Not bomchanged Then Exit Sub
		bomchanged = False
		If MsgBox("Save changes to BOM for '" & DisplayPN2(EditBOM) & "'?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
			WriteBOMFileGrid(EditBOM, Grid, False)
			Logevent("EDIT", "BOM", EditBOM)
		End If
	End Sub

	Private Sub mnuOpt_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles mnuOpt1.Click, mnuOpt2.Click, mnuOpt3.Click
		' One prefix at a time.
		If sender IsNot mnuOpt1 Then mnuOpt1.Checked = False
		If sender IsNot mnuOpt2 Then mnuOpt2.Checked = False
		If sender IsNot mnuOpt3 Then mnuOpt3.Checked = False
	End Sub
End Class
