<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmNull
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
	Public WithEvents lstFile As System.Windows.Forms.ListBox
	Public WithEvents lstTemp As System.Windows.Forms.ListBox
	Public WithEvents lstTemp2 As System.Windows.Forms.ListBox
	Public WithEvents lstTemp3 As System.Windows.Forms.ListBox
	Public WithEvents lstTemp4 As System.Windows.Forms.ListBox
	Public WithEvents lstTemp5 As System.Windows.Forms.ListBox
	Public WithEvents lstTPL As System.Windows.Forms.ListBox
	Public WithEvents lstFileSorted As System.Windows.Forms.ListBox
	Public WithEvents lstSearch As System.Windows.Forms.ListBox
	Public WithEvents lstPass As System.Windows.Forms.ListBox
	Public WithEvents lstComp As System.Windows.Forms.ListBox
	Public WithEvents lstAss As System.Windows.Forms.ListBox
	Public WithEvents lstCompliances As System.Windows.Forms.ListBox
	Public WithEvents lstCIO As System.Windows.Forms.ListBox
	Public WithEvents lstInUse As System.Windows.Forms.ListBox
	Public WithEvents lstOpenECOs As System.Windows.Forms.ListBox
	Public WithEvents lstMPL As System.Windows.Forms.ListBox
	Public WithEvents lstPRF As System.Windows.Forms.ListBox
	Public WithEvents lstExport As System.Windows.Forms.ListBox
	Public WithEvents lstPrint As System.Windows.Forms.ListBox
	Public WithEvents lstImpBOM As System.Windows.Forms.ListBox
	Public WithEvents lstBOM As System.Windows.Forms.ListBox
	Public WithEvents lstBOMs As System.Windows.Forms.ListBox
	Public WithEvents lstprev As System.Windows.Forms.ListBox
	Public WithEvents lstnew As System.Windows.Forms.ListBox
	Public WithEvents lstRevs As System.Windows.Forms.ListBox
	Public WithEvents lstSortBOM As System.Windows.Forms.ListBox
	Public WithEvents lstCircBOM As System.Windows.Forms.ListBox
	Public WithEvents lstCatPNs As System.Windows.Forms.ListBox
	Public WithEvents lstCats As System.Windows.Forms.ListBox
	Public WithEvents lstCompsOnline As System.Windows.Forms.ListBox
	Public WithEvents lstWindows As System.Windows.Forms.ListBox
	Public WithEvents lstECR As System.Windows.Forms.ListBox
	Public WithEvents File1 As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
	Public WithEvents ProgBar As System.Windows.Forms.ProgressBar
	Public WithEvents lblPN As System.Windows.Forms.Label
	Public WithEvents lblBOM As System.Windows.Forms.Label
	Public WithEvents cmdCancel As System.Windows.Forms.Button
	Public WithEvents TimerExportSync As System.Windows.Forms.Timer
	Public WithEvents MPLtimer As System.Windows.Forms.Timer
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Me.lstFile = New System.Windows.Forms.ListBox
		Me.lstTemp = New System.Windows.Forms.ListBox
		Me.lstTemp2 = New System.Windows.Forms.ListBox
		Me.lstTemp3 = New System.Windows.Forms.ListBox
		Me.lstTemp4 = New System.Windows.Forms.ListBox
		Me.lstTemp5 = New System.Windows.Forms.ListBox
		Me.lstTPL = New System.Windows.Forms.ListBox
		Me.lstFileSorted = New System.Windows.Forms.ListBox
		Me.lstSearch = New System.Windows.Forms.ListBox
		Me.lstPass = New System.Windows.Forms.ListBox
		Me.lstComp = New System.Windows.Forms.ListBox
		Me.lstAss = New System.Windows.Forms.ListBox
		Me.lstCompliances = New System.Windows.Forms.ListBox
		Me.lstCIO = New System.Windows.Forms.ListBox
		Me.lstInUse = New System.Windows.Forms.ListBox
		Me.lstOpenECOs = New System.Windows.Forms.ListBox
		Me.lstMPL = New System.Windows.Forms.ListBox
		Me.lstPRF = New System.Windows.Forms.ListBox
		Me.lstExport = New System.Windows.Forms.ListBox
		Me.lstPrint = New System.Windows.Forms.ListBox
		Me.lstImpBOM = New System.Windows.Forms.ListBox
		Me.lstBOM = New System.Windows.Forms.ListBox
		Me.lstBOMs = New System.Windows.Forms.ListBox
		Me.lstprev = New System.Windows.Forms.ListBox
		Me.lstnew = New System.Windows.Forms.ListBox
		Me.lstRevs = New System.Windows.Forms.ListBox
		Me.lstSortBOM = New System.Windows.Forms.ListBox
		Me.lstCircBOM = New System.Windows.Forms.ListBox
		Me.lstCatPNs = New System.Windows.Forms.ListBox
		Me.lstCats = New System.Windows.Forms.ListBox
		Me.lstCompsOnline = New System.Windows.Forms.ListBox
		Me.lstWindows = New System.Windows.Forms.ListBox
		Me.lstECR = New System.Windows.Forms.ListBox
		Me.File1 = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox
		Me.ProgBar = New System.Windows.Forms.ProgressBar
		Me.lblPN = New System.Windows.Forms.Label
		Me.lblBOM = New System.Windows.Forms.Label
		Me.cmdCancel = New System.Windows.Forms.Button
		Me.TimerExportSync = New System.Windows.Forms.Timer(Me.components)
		Me.MPLtimer = New System.Windows.Forms.Timer(Me.components)
		Me.SuspendLayout()
		'
		'Shared lists: never shown, only their Items are used. lstFileSorted and lstTPL keep their items sorted.
		'
		Me.lstFile.Name = "lstFile"
		Me.lstFile.Visible = False
		Me.lstTemp.Name = "lstTemp"
		Me.lstTemp.Visible = False
		Me.lstTemp2.Name = "lstTemp2"
		Me.lstTemp2.Visible = False
		Me.lstTemp3.Name = "lstTemp3"
		Me.lstTemp3.Visible = False
		Me.lstTemp4.Name = "lstTemp4"
		Me.lstTemp4.Visible = False
		Me.lstTemp5.Name = "lstTemp5"
		Me.lstTemp5.Visible = False
		Me.lstTPL.Name = "lstTPL"
		Me.lstTPL.Visible = False
		Me.lstFileSorted.Name = "lstFileSorted"
		Me.lstFileSorted.Visible = False
		Me.lstSearch.Name = "lstSearch"
		Me.lstSearch.Visible = False
		Me.lstPass.Name = "lstPass"
		Me.lstPass.Visible = False
		Me.lstComp.Name = "lstComp"
		Me.lstComp.Visible = False
		Me.lstAss.Name = "lstAss"
		Me.lstAss.Visible = False
		Me.lstCompliances.Name = "lstCompliances"
		Me.lstCompliances.Visible = False
		Me.lstCIO.Name = "lstCIO"
		Me.lstCIO.Visible = False
		Me.lstInUse.Name = "lstInUse"
		Me.lstInUse.Visible = False
		Me.lstOpenECOs.Name = "lstOpenECOs"
		Me.lstOpenECOs.Visible = False
		Me.lstMPL.Name = "lstMPL"
		Me.lstMPL.Visible = False
		Me.lstPRF.Name = "lstPRF"
		Me.lstPRF.Visible = False
		Me.lstExport.Name = "lstExport"
		Me.lstExport.Visible = False
		Me.lstPrint.Name = "lstPrint"
		Me.lstPrint.Visible = False
		Me.lstImpBOM.Name = "lstImpBOM"
		Me.lstImpBOM.Visible = False
		Me.lstBOM.Name = "lstBOM"
		Me.lstBOM.Visible = False
		Me.lstBOMs.Name = "lstBOMs"
		Me.lstBOMs.Visible = False
		Me.lstprev.Name = "lstprev"
		Me.lstprev.Visible = False
		Me.lstnew.Name = "lstnew"
		Me.lstnew.Visible = False
		Me.lstRevs.Name = "lstRevs"
		Me.lstRevs.Visible = False
		Me.lstSortBOM.Name = "lstSortBOM"
		Me.lstSortBOM.Visible = False
		Me.lstCircBOM.Name = "lstCircBOM"
		Me.lstCircBOM.Visible = False
		Me.lstCatPNs.Name = "lstCatPNs"
		Me.lstCatPNs.Visible = False
		Me.lstCats.Name = "lstCats"
		Me.lstCats.Visible = False
		Me.lstCompsOnline.Name = "lstCompsOnline"
		Me.lstCompsOnline.Visible = False
		Me.lstWindows.Name = "lstWindows"
		Me.lstWindows.Visible = False
		Me.lstECR.Name = "lstECR"
		Me.lstECR.Visible = False
		Me.lstFileSorted.Sorted = True
		Me.lstTPL.Sorted = True
		Me.File1.Name = "File1"
		Me.File1.Visible = False
		'
		'lblPN
		'
		Me.lblPN.Location = New System.Drawing.Point(12, 9)
		Me.lblPN.Name = "lblPN"
		Me.lblPN.Size = New System.Drawing.Size(296, 18)
		'
		'lblBOM
		'
		Me.lblBOM.Location = New System.Drawing.Point(12, 30)
		Me.lblBOM.Name = "lblBOM"
		Me.lblBOM.Size = New System.Drawing.Size(296, 18)
		'
		'ProgBar
		'
		Me.ProgBar.Location = New System.Drawing.Point(12, 53)
		Me.ProgBar.Name = "ProgBar"
		Me.ProgBar.Size = New System.Drawing.Size(296, 18)
		'
		'cmdCancel
		'
		Me.cmdCancel.Location = New System.Drawing.Point(233, 79)
		Me.cmdCancel.Name = "cmdCancel"
		Me.cmdCancel.Size = New System.Drawing.Size(75, 24)
		Me.cmdCancel.TabIndex = 0
		Me.cmdCancel.Text = "Cancel"
		'
		'TimerExportSync
		'
		Me.TimerExportSync.Interval = 10000
		'
		'MPLtimer
		'
		Me.MPLtimer.Interval = 60000
		'
		'frmNull
		'
		Me.ClientSize = New System.Drawing.Size(320, 112)
		Me.Controls.Add(Me.lblPN)
		Me.Controls.Add(Me.lblBOM)
		Me.Controls.Add(Me.ProgBar)
		Me.Controls.Add(Me.cmdCancel)
		Me.Controls.Add(Me.File1)
		Me.Controls.Add(Me.lstFile)
		Me.Controls.Add(Me.lstTemp)
		Me.Controls.Add(Me.lstTemp2)
		Me.Controls.Add(Me.lstTemp3)
		Me.Controls.Add(Me.lstTemp4)
		Me.Controls.Add(Me.lstTemp5)
		Me.Controls.Add(Me.lstTPL)
		Me.Controls.Add(Me.lstFileSorted)
		Me.Controls.Add(Me.lstSearch)
		Me.Controls.Add(Me.lstPass)
		Me.Controls.Add(Me.lstComp)
		Me.Controls.Add(Me.lstAss)
		Me.Controls.Add(Me.lstCompliances)
		Me.Controls.Add(Me.lstCIO)
		Me.Controls.Add(Me.lstInUse)
		Me.Controls.Add(Me.lstOpenECOs)
		Me.Controls.Add(Me.lstMPL)
		Me.Controls.Add(Me.lstPRF)
		Me.Controls.Add(Me.lstExport)
		Me.Controls.Add(Me.lstPrint)
		Me.Controls.Add(Me.lstImpBOM)
		Me.Controls.Add(Me.lstBOM)
		Me.Controls.Add(Me.lstBOMs)
		Me.Controls.Add(Me.lstprev)
		Me.Controls.Add(Me.lstnew)
		Me.Controls.Add(Me.lstRevs)
		Me.Controls.Add(Me.lstSortBOM)
		Me.Controls.Add(Me.lstCircBOM)
		Me.Controls.Add(Me.lstCatPNs)
		Me.Controls.Add(Me.lstCats)
		Me.Controls.Add(Me.lstCompsOnline)
		Me.Controls.Add(Me.lstWindows)
		Me.Controls.Add(Me.lstECR)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmNull"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Where used"
		Me.ResumeLayout(False)
	End Sub
End Class
