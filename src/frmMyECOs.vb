''' <summary>
''' List of ECOs (MakeECOList) and also the log viewer (frmConfig's logs). The columns keep their
''' order: 0 PN, 1 Dt (dates, the sort key), 2 Tm, 3 Desc, 4 Usr, 5 Ref.
''' </summary>
Friend Class frmMyECOs
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Double-clicking a row of an ECO list opens that ECO; the logs title column 0 "User", so
	''' their rows open nothing. The opener's own ECO opens for editing (frmECO still checks the
	''' rights), any other in view mode, where approvers sign off.
	''' </summary>
	Private Sub Grid_CellDoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles Grid.CellDoubleClick
		On Error Resume Next
		If eventArgs.RowIndex < 0 Or PN.HeaderText <> "P/N" Then Exit Sub
		' frmECO holds one ECO at a time.
		If frmECO.Visible Then
			frmECO.Activate()
			Exit Sub
		End If
		CurrentKey = CStr(Grid.Rows(eventArgs.RowIndex).Cells(0).Value)
		ECOType = 0
		ECOeditMode = (Trim(CStr(Grid.Rows(eventArgs.RowIndex).Cells(4).Value)) = UserName)
		frmECO.Show()
	End Sub
End Class
