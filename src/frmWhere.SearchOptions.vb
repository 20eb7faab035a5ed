' Event handlers for a search options panel that keep the Enabled state of cmdSearch in step with
' two groups of options. One group is text search: Check5, Check6, Check7, Check12 and Check13,
' with the text in Text2. The other is list search: Check8, Check9, Check10, Check11, ChkUOM and
' chkECO, with the value in cmbList. Checking Check8 or Check9 clears the other five options in
' the list group and reloads cmbList from a CFG file under DBPath. For statuses, cmbList is
' owner-drawn in per-status colors from GetStatColor, and On Error Resume Next makes every handler
' skip failures silently.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.PowerPacks

Partial Friend Class frmWhere
	Inherits System.Windows.Forms.Form

	Public WithEvents cmdSearch As System.Windows.Forms.CheckBox
	Public WithEvents Check11 As System.Windows.Forms.CheckBox
	Public WithEvents Check10 As System.Windows.Forms.CheckBox
	Public WithEvents Check9 As System.Windows.Forms.CheckBox
	Public WithEvents Check8 As System.Windows.Forms.CheckBox
	Public WithEvents cmbList As System.Windows.Forms.ComboBox
	Public WithEvents lblList As System.Windows.Forms.Label
	Public WithEvents Check3 As System.Windows.Forms.CheckBox
	Public WithEvents Check4 As System.Windows.Forms.CheckBox
	Public WithEvents chkAllBOMs As System.Windows.Forms.CheckBox
	Public WithEvents Check2 As System.Windows.Forms.CheckBox
	Public WithEvents Check13 As System.Windows.Forms.CheckBox
	Public WithEvents Check12 As System.Windows.Forms.CheckBox
	Public WithEvents Check7 As System.Windows.Forms.CheckBox
	Public WithEvents Check6 As System.Windows.Forms.CheckBox
	Public WithEvents Check5 As System.Windows.Forms.CheckBox
	Public WithEvents Text2 As System.Windows.Forms.TextBox
	Public WithEvents lblSearch As System.Windows.Forms.Label
	Public WithEvents ChkUOM As System.Windows.Forms.CheckBox
	Public WithEvents chkECO As System.Windows.Forms.CheckBox
	''' <summary>
	''' Made visible only when Check5, Check6, Check12 or Check13 is checked; with Check7 as the
	''' only checked option it stays hidden.
	''' </summary>
	Friend WithEvents chkLatText As System.Windows.Forms.CheckBox

	Private Sub Check4_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check4.KeyUp
		Dim KeyCode As Integer = eventArgs.KeyCode

		On Error Resume Next

		' Key code 112 is F1 in the Windows Forms Keys enumeration.
		If KeyCode = 112 Then
			Call PDM1.LaunchUserHelp()
		End If

	End Sub

	Private Sub Check4_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check4.MouseMove
		On Error Resume Next
		PDM1.HelpID = "WhereUsedUtility"
	End Sub

	Private Sub Check4_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check4.MouseUp
		On Error Resume Next
		' CheckState is 0 when unchecked and positive otherwise, so the sum is zero only when all
		' four boxes are clear. Check4 is then checked again, so at least one of these four always
		' stays selected.
		If chkAllBOMs.CheckState + Check2.CheckState + Check3.CheckState + Check4.CheckState = 0 Then
			Check4.CheckState = System.Windows.Forms.CheckState.Checked
		End If

	End Sub

	Private Sub Check5_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check5.MouseUp
		On Error Resume Next
		' Search needs both a non-empty Text2 and at least one checked text option. For example,
		' Text2 = "ABC" with only Check7 checked gives a sum of 1 and enables the button, while an
		' empty Text2 disables it whatever is checked.
		If (Text2.Text <> "") And ((Check5.CheckState + Check6.CheckState + Check7.CheckState + Check12.CheckState + Check13.CheckState) > 0) Then
			cmdSearch.Enabled = True
		Else
			cmdSearch.Enabled = False
		End If
		lblSearch.Text = ""
		chkLatText.Visible = False
		' Check7 is left out of this sum, unlike the enable test above.
		If (Check5.CheckState + Check6.CheckState + Check12.CheckState + Check13.CheckState) > 0 Then
			chkLatText.Visible = True
		End If
	End Sub

	''' <summary>
	''' Same logic as Check5_MouseUp; the three text-option handlers are copies, so a change to the
	''' rule must be made in each.
	''' </summary>
	Private Sub Check6_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check6.MouseUp
		On Error Resume Next
		If (Text2.Text <> "") And ((Check5.CheckState + Check6.CheckState + Check7.CheckState + Check12.CheckState + Check13.CheckState) > 0) Then
			cmdSearch.Enabled = True
		Else
			cmdSearch.Enabled = False
		End If
		lblSearch.Text = ""
		chkLatText.Visible = False
		If (Check5.CheckState + Check6.CheckState + Check12.CheckState + Check13.CheckState) > 0 Then
			chkLatText.Visible = True
		End If
	End Sub

	Private Sub Check7_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check7.MouseUp
		On Error Resume Next
		If (Text2.Text <> "") And ((Check5.CheckState + Check6.CheckState + Check7.CheckState + Check12.CheckState + Check13.CheckState) > 0) Then
			cmdSearch.Enabled = True
		Else
			cmdSearch.Enabled = False
		End If
		lblSearch.Text = ""
		chkLatText.Visible = False
		If (Check5.CheckState + Check6.CheckState + Check12.CheckState + Check13.CheckState) > 0 Then
			chkLatText.Visible = True
		End If
	End Sub

	Private Sub Check8_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check8.MouseUp
		On Error Resume Next

		' Plain drawing and a white background are restored before anything else, so a status
		' color from an earlier selection does not carry over to another list.
		cmbList.DrawMode = System.Windows.Forms.DrawMode.Normal
		cmbList.BackColor = System.Drawing.Color.White
		cmbList.Text = ""
		If Check8.CheckState = System.Windows.Forms.CheckState.Checked Then
			lblList.Text = "Statuses"
			' OwnerDrawVariable routes item painting through cmbList_DrawItem, which colors items
			' only while lblList reads "Statuses".
			cmbList.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
			cmbList.Text = ""
			Call Loadfiletocombo(DBPath & "CONFIG\STAT2.CFG", cmbList)
		Else
			lblList.Text = ""
			cmbList.Items.Clear()
		End If
		' Clearing the other list options lets only Check8 or Check9 be the active list choice
		' after this handler.
		Check9.CheckState = System.Windows.Forms.CheckState.Unchecked
		Check10.CheckState = System.Windows.Forms.CheckState.Unchecked
		Check11.CheckState = System.Windows.Forms.CheckState.Unchecked
		ChkUOM.CheckState = System.Windows.Forms.CheckState.Unchecked
		chkECO.CheckState = System.Windows.Forms.CheckState.Unchecked
		' DropDown style lets the user type a value as well as pick one; typing is caught by
		' cmbList_TextChanged.
		cmbList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
		' Text was cleared above, so cmdSearch stays disabled here unless Loadfiletocombo sets a
		' text.
		If (cmbList.Text <> "") And _
		   ((Check8.CheckState + Check9.CheckState + Check10.CheckState + Check11.CheckState + ChkUOM.CheckState + chkECO.CheckState) > 0) Then
			cmdSearch.Enabled = True
		Else
			cmdSearch.Enabled = False
		End If
		lblSearch.Text = ""
	End Sub

	''' <summary>
	''' Mirrors Check8_MouseUp but leaves DrawMode at Normal, so source codes are drawn without
	''' colors.
	''' </summary>
	Private Sub Check9_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check9.MouseUp
		On Error Resume Next

		cmbList.DrawMode = System.Windows.Forms.DrawMode.Normal
		cmbList.BackColor = System.Drawing.Color.White
		cmbList.Text = ""
		If Check9.CheckState = System.Windows.Forms.CheckState.Checked Then
			lblList.Text = "Source Codes"
			Call Loadfiletocombo(DBPath & "CONFIG\SRCCD.CFG", cmbList)
		Else
			lblList.Text = ""
			cmbList.Items.Clear()
		End If
		Check8.CheckState = System.Windows.Forms.CheckState.Unchecked
		Check10.CheckState = System.Windows.Forms.CheckState.Unchecked
		Check11.CheckState = System.Windows.Forms.CheckState.Unchecked
		ChkUOM.CheckState = System.Windows.Forms.CheckState.Unchecked
		chkECO.CheckState = System.Windows.Forms.CheckState.Unchecked
		cmbList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
		If (cmbList.Text <> "") And _
		   ((Check8.CheckState + Check9.CheckState + Check10.CheckState + Check11.CheckState + ChkUOM.CheckState + chkECO.CheckState) > 0) Then
			cmdSearch.Enabled = True
		Else
			cmdSearch.Enabled = False
		End If
		lblSearch.Text = ""
	End Sub

	''' <summary>
	''' Index is -1 when there is no item to paint, and that case is skipped. For statuses, each
	''' item is filled with its status color and given a black border when selected, or a border in
	''' the same color otherwise. Its text is then drawn in navy at the item's top-left corner, and
	''' all other lists paint nothing here.
	''' </summary>
	Private Sub cmbList_DrawItem(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbList.DrawItem
		Dim itembrush As System.Drawing.SolidBrush
		Dim linepen As System.Drawing.Pen
		Dim linebrush As System.Drawing.SolidBrush
		Dim colour1 As System.Drawing.Color
		Dim lrect As System.Drawing.Rectangle
		On Error Resume Next
		If e.Index < 0 Then
			Exit Sub
		End If

		If lblList.Text = "Statuses" Then
			lrect = e.Bounds
			' sender is Object, so items is resolved late-bound under Option Strict Off.
			colour1 = GetStatColor(sender.items(e.Index))
			itembrush = New System.Drawing.SolidBrush(colour1)
			linepen = New System.Drawing.Pen(colour1, 1)
			e.Graphics.FillRectangle(itembrush, lrect)
			If e.State And DrawItemState.Selected Then
				e.Graphics.DrawRectangle(System.Drawing.Pens.Black, lrect)
			Else
				e.Graphics.DrawRectangle(linepen, lrect)
			End If
			colour1 = System.Drawing.Color.Navy
			linebrush = New System.Drawing.SolidBrush(colour1)
			e.Graphics.DrawString(sender.items(e.Index), e.Font, linebrush, e.Bounds.X, e.Bounds.Y)
			itembrush.Dispose()
			linepen.Dispose()
			linebrush.Dispose()
		End If

	End Sub

	''' <summary>
	''' Uses the same enable rule as the list-option handlers, so typing a value can enable
	''' cmdSearch without another checkbox click.
	''' </summary>
	Private Sub cmbList_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbList.TextChanged
		On Error Resume Next
		If (cmbList.Text <> "") And _
		   ((Check8.CheckState + Check9.CheckState + Check10.CheckState + Check11.CheckState + ChkUOM.CheckState + chkECO.CheckState) > 0) Then
			cmdSearch.Enabled = True
		Else
			cmdSearch.Enabled = False
		End If
	End Sub

	Private Sub cmbList_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbList.SelectedIndexChanged
		On Error Resume Next
		If (cmbList.Text <> "") And _
		   ((Check8.CheckState + Check9.CheckState + Check10.CheckState + Check11.CheckState + ChkUOM.CheckState + chkECO.CheckState) > 0) Then
			cmdSearch.Enabled = True
		Else
			cmdSearch.Enabled = False
		End If
		' The closed combo takes the chosen status color as its background; Check8_MouseUp and
		' Check9_MouseUp reset it to white.
		If lblList.Text = "Statuses" Then
			cmbList.BackColor = GetStatColor(cmbList.Text)
		End If
		lblSearch.Text = ""
	End Sub
End Class
