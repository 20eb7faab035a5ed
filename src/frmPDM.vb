Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
''' <summary>
''' Main window after login: the user's notifications (refreshed every NOTIFTIMEINTERVAL), the two
''' reference-folder buttons of ORG.CFG, and the menus opening the program's windows. Closing it
''' ends the program (the login window is only hidden).
''' </summary>
Friend Class frmPDM
	Inherits System.Windows.Forms.Form
	Private Sub frmPDM_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error Resume Next
		Me.Text = Me.ProductName & " - " & CmpnyNm & " - " & VersionText & " (" & UserName & ")"
		' Bounds and column widths are kept in twips, as for the other windows; 0 means none saved.
		If PDMHeight > 0 Then
			Me.SetBounds(VB6.TwipsToPixelsX(PDMLeft), VB6.TwipsToPixelsY(PDMTop), VB6.TwipsToPixelsX(PDMWidth), VB6.TwipsToPixelsY(PDMHeight))
		End If
		If PDMNcol0 > 0 Then GridNotif.Columns(0).Width = VB6.TwipsToPixelsX(PDMNcol0)
		If PDMNcol1 > 0 Then GridNotif.Columns(1).Width = VB6.TwipsToPixelsX(PDMNcol1)
		If PDMNcol2 > 0 Then GridNotif.Columns(2).Width = VB6.TwipsToPixelsX(PDMNcol2)
		If PDMNcol3 > 0 Then GridNotif.Columns(3).Width = VB6.TwipsToPixelsX(PDMNcol3)
		If PDMNcol4 > 0 Then GridNotif.Columns(4).Width = VB6.TwipsToPixelsX(PDMNcol4)
		If Ref1ButtonTitle <> "" Then cmdOrg.Text = Ref1ButtonTitle
		If Ref2ButtonTitle <> "" Then cmdOrg2.Text = Ref2ButtonTitle
		If PDMpic <> "" Then cmdOrg.Image = System.Drawing.Image.FromFile(Replace(PDMpic, "\", "/"))
		If PDMpic2 <> "" Then cmdOrg2.Image = System.Drawing.Image.FromFile(Replace(PDMpic2, "\", "/"))
		checkmincfgfiles()
		' The master-parts cache that frmNull.MPLtimer kept in the local files, when still current.
		LoadtMPL()
		' The document types, which ECOs opened from here transfer and check.
		LoadDocArray()
		LogUser(True)
		TimerNotifs.Interval = NOTIFTIMEINTERVAL
		TimerNotifs_Tick(Nothing, New System.EventArgs())
		TimerNotifs.Enabled = True
	End Sub
	' Checked-out documents stay with the user, so leaving with some asks first.
	Private Sub frmPDM_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		On Error Resume Next
		If UserHasCIOdocs() Then
			If MsgBox("You have documents checked out.  Exit anyway?", MsgBoxStyle.YesNo) = MsgBoxResult.No Then
				e.Cancel = True
				frmChkdOut.Show()
			End If
		End If
	End Sub
	Private Sub frmPDM_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
		On Error Resume Next
		Dim k As String = "HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia\forms"
		TimerNotifs.Enabled = False
		If Me.WindowState = FormWindowState.Normal Then
			PDMHeight = VB6.PixelsToTwipsY(Me.Height)
			PDMWidth = VB6.PixelsToTwipsX(Me.Width)
			PDMTop = VB6.PixelsToTwipsY(Me.Top)
			PDMLeft = VB6.PixelsToTwipsX(Me.Left)
			RegSetValue(k, "PDMFormHeight", CStr(PDMHeight))
			RegSetValue(k, "PDMFormWidth", CStr(PDMWidth))
			RegSetValue(k, "PDMFormTop", CStr(PDMTop))
			RegSetValue(k, "PDMFormLeft", CStr(PDMLeft))
		End If
		RegSetValue(k, "PDMNcol0", CStr(VB6.PixelsToTwipsX(GridNotif.Columns(0).Width)))
		RegSetValue(k, "PDMNcol1", CStr(VB6.PixelsToTwipsX(GridNotif.Columns(1).Width)))
		RegSetValue(k, "PDMNcol2", CStr(VB6.PixelsToTwipsX(GridNotif.Columns(2).Width)))
		RegSetValue(k, "PDMNcol3", CStr(VB6.PixelsToTwipsX(GridNotif.Columns(3).Width)))
		RegSetValue(k, "PDMNcol4", CStr(VB6.PixelsToTwipsX(GridNotif.Columns(4).Width)))
		LogUser(False)
		RemoveUserRecord()
		End
	End Sub
	''' <summary>
	''' Reloads the grid from the notification files this user reads: the user's own and each group
	''' file his rights give him (the same files removenotificationline clears).
	''' </summary>
	Public Sub TimerNotifs_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TimerNotifs.Tick
		On Error Resume Next
		GridNotif.Rows.Clear()
		AddNotifs(UserName)
		If IsUserAllowed(ADMINISTER) Or IsUserAllowed(ENG_MGR) Then AddNotifs(ALLENGSFILE)
		If IsUserAllowed(ECO1_SIGNOFF) And ECOaprv1 <> "" Then AddNotifs(ECO1NOTFILE)
		If IsUserAllowed(ECO2_SIGNOFF) And ECOaprv2 <> "" Then AddNotifs(ECO2NOTFILE)
		If IsUserAllowed(ECO3_SIGNOFF) And ECOaprv3 <> "" Then AddNotifs(ECO3NOTFILE)
		If IsUserAllowed(ECO4_SIGNOFF) And ECOaprv4 <> "" Then AddNotifs(ECO4NOTFILE)
		If IsUserAllowed(ENG_MGR) Then AddNotifs(ECO5NOTFILE)
		If IsUserAllowed(RMA_INVOICES) Then AddNotifs(INVOICEFILE)
	End Sub
	' One row per line, one cell per tab field, so GridLineToString gives the line back.
	Private Sub AddNotifs(ByVal notiffile As String)
		On Error Resume Next
		Dim i As Integer
		LoadNotifFile(notiffile, lstNotif)
		For i = 0 To lstNotif.Items.Count - 1
			GridNotif.Rows.Add(Split(lstNotif.Items(i).ToString, TB))
		Next
	End Sub
	' An ECR row opens that request; an ECO row the list of open ECOs.
	Private Sub GridNotif_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridNotif.CellDoubleClick
		On Error Resume Next
		If e.RowIndex < 0 Then Exit Sub
		With GridNotif.Rows(e.RowIndex)
			If .Cells(0).Value.ToString = "ECR" Then
				' The request line frmECreq looks for: part, description, requester, date and time.
				currentECR = .Cells(1).Value.ToString & TB & .Cells(2).Value.ToString & TB & .Cells(4).Value.ToString & TB & .Cells(3).Value.ToString
				frmECreq.Show()
			ElseIf .Cells(0).Value.ToString = CmpnyECOname Then
				mnuOpenECOs_Click(mnuOpenECOs, New System.EventArgs())
			End If
		End With
	End Sub
	Private Sub cmdOrg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOrg.Click
		On Error Resume Next
		If EngGuideline <> "" Then LaunchFile(EngGuideline) Else MsgBox("No reference folder set.  See administrator.")
	End Sub
	Private Sub cmdOrg2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOrg2.Click
		On Error Resume Next
		If EngGuideline2 <> "" Then LaunchFile(EngGuideline2) Else MsgBox("No reference folder set.  See administrator.")
	End Sub
	' Lit while the configuration is open; frmConfig sets it back when it closes.
	Private Sub cmdGuide_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdGuide.Click, mnuConfig.Click
		On Error Resume Next
		If Not IsUserAllowed(ADMINISTER) Then
			MsgBox("Not authorized to change the configuration.")
			Exit Sub
		End If
		cmdGuide.BackColor = System.Drawing.SystemColors.Highlight
		frmConfig.ShowDialog()
	End Sub
	Private Sub mnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuExit.Click
		Me.Close()
	End Sub
	Private Sub mnuDocs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuDocs.Click
		On Error Resume Next
		frmDocs.Show()
		frmDocs.Activate()
	End Sub
	Private Sub mnuParts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuParts.Click
		On Error Resume Next
		frmParts.Show()
		frmParts.Activate()
	End Sub
	Private Sub mnuWhere_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuWhere.Click
		On Error Resume Next
		frmWhere.Show()
		frmWhere.Activate()
	End Sub
	Private Sub mnuPrefixes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPrefixes.Click
		On Error Resume Next
		frmPrefixes.Show()
		frmPrefixes.Activate()
	End Sub
	Private Sub mnuChkdOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChkdOut.Click
		On Error Resume Next
		frmChkdOut.Show()
		frmChkdOut.Activate()
	End Sub
	' A new ECO starts from the current part number, which is chosen in the Documents window.
	Private Sub mnuNewECO_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewECO.Click
		On Error Resume Next
		If CurrentKey = "" Then
			MsgBox("Choose a part number in the Documents window first.")
			mnuDocs_Click(mnuDocs, New System.EventArgs())
		Else
			frmECOChoice.Show()
		End If
	End Sub
	Private Sub mnuOpenECOs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuOpenECOs.Click
		On Error Resume Next
		UpdateOpenECOList()
		MakeECOList(False, False, True)
	End Sub
	Private Sub mnuAllECOs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAllECOs.Click
		On Error Resume Next
		MakeECOList(False, True, True)
	End Sub
	' A new ECR is for the current part number; "ALL" lists every request.
	Private Sub mnuNewECR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuNewECR.Click
		On Error Resume Next
		If CurrentKey = "" Then
			MsgBox("Choose a part number in the Documents window first.")
			mnuDocs_Click(mnuDocs, New System.EventArgs())
		Else
			currentECR = ""
			frmECreq.Show()
		End If
	End Sub
	Private Sub mnuAllECRs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAllECRs.Click
		On Error Resume Next
		' frmECreq lists the requests of CurrentKey, so a part is asked for first, as for a new ECR.
		If CurrentKey = "" Then
			MsgBox("Choose a part number in the Documents window first.")
			mnuDocs_Click(mnuDocs, New System.EventArgs())
		Else
			currentECR = "ALL"
			frmECreq.Show()
		End If
	End Sub
	Private Sub mnuAbout_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAbout.Click
		On Error Resume Next
		frmAbout.Show()
	End Sub
End Class
