''' <summary>
''' Hidden holder of the lists every module shares (users, workstations, file buffers, caches).
''' It is shown only as the "Where used" progress window (lblPN, lblBOM, ProgBar, cmdCancel).
''' </summary>
Friend Class frmNull
	Inherits System.Windows.Forms.Form
	' Cancel ends a running search: the search loops poll searchinprogress and hide this window.
	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		searchinprogress = False
	End Sub
	' Closing would dispose the shared lists, so the window is only hidden (and a search ended).
	Private Sub frmNull_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		If e.CloseReason = CloseReason.UserClosing Then
			e.Cancel = True
			searchinprogress = False
			Me.Visible = False
		End If
	End Sub
	' Time-out for the SYNC.DAT wait in the BOM export: switching off tells the loop to give up.
	Private Sub TimerExportSync_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles TimerExportSync.Tick
		TimerExportSync.Enabled = False
	End Sub
	' Started by GetPnInfo: keeps the master-parts cache in the local files LoadtMPL reads back,
	' and lets the next GetPnInfo check the shared tmpl.dat date again.
	Private Sub MPLtimer_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MPLtimer.Tick
		On Error Resume Next
		MPLtimer.Enabled = False
		WriteFileList(LocalDataPath & TMPLFILE, lstMPL, False)
		WriteFileList(LocalDataPath & TPRFFILE, lstPRF, False)
		MPLOK = False
	End Sub
End Class
