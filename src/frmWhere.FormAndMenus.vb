' Runs a where-used search window and turns its results into clipboard text or a print list.
' SearchJob walks the job schedule files matching Prodsked\*.DAT under PDM1.DBPath, loads each
' into List2 and adds a grid row for each job with a line whose part number matches the one
' entered. The module-level cancelflag links the scan to the Cancel button: the scan calls
' DoEvents after each file so a click can set the flag, and the loop tests it before the next
' file. PDM1.searchinprogress tells the Cancel handler whether a click cancels a scan or closes
' the window, and closeflag keeps the close path from running twice. Load, Resize and FormClosing
' set the layout and keep the part-number column width in twips between sessions.
Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6.Support
Partial Friend Class frmWhere
	Inherits System.Windows.Forms.Form
	
	Private Sub cmdSearch_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmdSearch.KeyUp
		Dim KeyCode As Integer = eventArgs.KeyCode
		On Error Resume Next
		' Key code 112 is Keys.F1, so F1 pressed while Search has focus opens the user help.
		If KeyCode = 112 Then
			PDM1.LaunchUserHelp()
		End If
	End Sub
	
	Private Sub cmdSearch_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdSearch.MouseMove
		On Error Resume Next
		' Hovering any of these controls sets the same help topic id on PDM1.
		PDM1.HelpID = "WhereUsedUtility"
	End Sub
	
	Private Sub cmdCancel_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.CheckStateChanged
		On Error Resume Next
		' Once closing has begun, any further state change is ignored, including the one raised
		' when FormClosing calls this handler again.
		If closeflag Then Exit Sub
		' The button acts as a check box, so a click first leaves it Checked; setting it back to
		' Unchecked raises this event a second time. That second pass reaches the cancel/close
		' logic below, so each click runs it once and the button never stays down.
		If cmdCancel.CheckState = System.Windows.Forms.CheckState.Checked Then
			'UPGRADE_WARNING: Couldn't resolve default property of object cmdCancel. Click for more: 'ms-help://MS.VSCC.2003/commoner/redir/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
			cmdCancel.CheckState = System.Windows.Forms.CheckState.Unchecked
			Exit Sub
		End If
		' During a scan the click only raises cancelflag, which SearchJob reads at the top of its
		' next file; otherwise it marks the form as closing and closes it.
		If PDM1.searchinprogress Then
			cancelflag = True
		Else
			closeflag = True
			' Close raises FormClosing, which calls this handler again; closeflag is already True,
			' so that nested call returns at once.
			Me.Close()
		End If
	End Sub
	
	''' <summary>
	''' Scans the job files one at a time and adds one grid row per job that uses the entered part
	''' number. Rows are appended to whatever GridWhr already holds. The inputs and Search button
	''' stay locked until the scan ends or is cancelled.
	''' </summary>
	Private Sub SearchJob()
		Dim Newitem(4) As Object
		Dim j As Integer
		Dim tmppath As String
        Dim Searchpn As String
        Dim TempFile As String

        Dim rootsearch As Boolean
		
		On Error Resume Next
		cancelflag = False
		cmdSearch.Enabled = False
		rootsearch = False
		cancelflag = False
		' Marks a scan as running so the Cancel handler sets cancelflag instead of closing the
		' form.
		PDM1.searchinprogress = True
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		' Part numbers are compared as upper case, so the entry is upper-cased here and every file
		' name from fdir/ndir is upper-cased too.
		Text1.Text = UCase(Text1.Text)
		Label2.Text = "Used in Jobs:"
		Text1.Enabled = False
		cmdSearch.Visible = False
		cmdCancel.Text = "Cancel"
		
		'Setup the new criteria to check if searching for root only
		Searchpn = Text1.Text
        'UPGRADE_WARNING: Couldn't resolve default property of object Searchpn. Click for more: 'ms-help://MS.VSCC.2003/commoner/redir/redirect.htm?keyword="6B35FFD2-A237-48E9-BB37-104B801AD049"'
        If PDM1.IsRootPN(Searchpn) Then
			' A root-only number gets the separator and the first revision appended, so with entry
			' ABC TempFile becomes ABC, then revsepform, then revnaught. Job lines are then
			' matched against that full number or against its root, which is ABC again.
			TempFile = Text1.Text & PDM1.revsepform & PDM1.revnaught
			rootsearch = True
		Else
			TempFile = Text1.Text
		End If
		
		
		'Display the first file
		'UPGRADE_WARNING: Couldn't resolve default property of object fdir(). Click for more: 'ms-help://MS.VSCC.2003/commoner/redir/redirect.htm?keyword="6B35FFD2-A237-48E9-BB37-104B801AD049"'
        tmppath = UCase(PDM1.fdir(PDM1.DBPath & "Prodsked\*.DAT"))
		
        ' fdir starts the listing and ndir returns the next name; the loop treats an empty name as
        ' the end of the listing.
        While tmppath <> ""
            ' Cancel is checked once per file, so a cancel takes effect only after the current
            ' file has been fully tested.
            If cancelflag Then
                Exit While 'this kicks us out of the loop
            End If
			'All we have to do is test for the file TempPN and write those parts to
			'the treeview that include the TempPN
            'UPGRADE_WARNING: Couldn't resolve default property of object List2. Click for more: 'ms-help://MS.VSCC.2003/commoner/redir/redirect.htm?keyword="6B35FFD2-A237-48E9-BB37-104B801AD049"'
            PDM1.LoadfiletoList(PDM1.DBPath & "Prodsked\" & tmppath, List2)
			' The status line strips the four-character .DAT suffix, so 1234.DAT shows as Job#
			' 1234.
			lblSearch.Text = "Searching through Job# " & Microsoft.VisualBasic.Left(tmppath, Len(tmppath) - Len(".DAT")) & "..." 
            'UPGRADE_WARNING: Couldn't resolve default property of object List2.List(). Click for more: 'ms-help://MS.VSCC.2003/commoner/redir/redirect.htm?keyword="6B35FFD2-A237-48E9-BB37-104B801AD049"'
            For j = 0 To List2.Items.Count - 1
                'UPGRADE_WARNING: Couldn't resolve default property of object List2.List(). Click for more: 'ms-help://MS.VSCC.2003/commoner/redir/redirect.htm?keyword="6B35FFD2-A237-48E9-BB37-104B801AD049"'
                'UPGRADE_WARNING: Couldn't resolve default property of object GetJobLinePN(). Click for more: 'ms-help://MS.VSCC.2003/commoner/redir/redirect.htm?keyword="6B35FFD2-A237-48E9-BB37-104B801AD049"'
                If TempFile = PDM1.GetJobLinePN(List2.Items(j).ToString()) Or (rootsearch And PDM1.GetPNRoot(TempFile) = PDM1.GetJobLinePN(List2.Items(j).ToString())) Then
                    ' Newitem is reused for every row; the icon is stored only when icons are
                    ' shown, and slot 4 is never set here.
                    If PDM1.ShowPartsIcons Then
                        Newitem(0) = ImageList1.Images.Item(2)
                    End If
                    Newitem(1) = (Microsoft.VisualBasic.Left(tmppath, Len(tmppath) - Len(".DAT")))
                    Newitem(2) = ("")
                    Newitem(3) = ("")
                    GridWhr.Rows.Add(Newitem)
                    ' One row per job is enough, so the line search stops at the first match and a
                    ' job listing the part twice still appears once.
                    Exit For
                End If
            Next j
            ' Fetches the next file name before DoEvents, so a cancel seen on the next pass leaves
            ' tmppath non-empty.
            tmppath = UCase(PDM1.ndir())
            System.Windows.Forms.Application.DoEvents()
        End While

        ' A finished listing leaves tmppath empty, while Exit While on cancel leaves the last file
        ' name in it; that is how the two outcomes are told apart.
        If tmppath = "" Then
            lblSearch.Text = "Search Complete."
        Else
            lblSearch.Text = "Search Cancelled."
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' The count covers the whole grid, so rows already present keep the not-found note off.
        If GridWhr.Rows.Count < 1 Then lblSearch.Text = lblSearch.Text & "  '" & Text1.Text & "' not found in any Job."
        cmdSearch.Visible = True
        Text1.Enabled = True
        cmdCancel.Text = "Exit"
		cancelflag = False
		cmdSearch.Enabled = True
        ' Cleared last, so from here a Cancel click closes the window instead of flagging a
        ' cancel.
        PDM1.searchinprogress = False

    End Sub
	
	Private Sub cmdCancel_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmdCancel.KeyUp
		Dim KeyCode As Integer = eventArgs.KeyCode
		On Error Resume Next
		' F1 on the Exit/Cancel button opens the same user help as on Search.
		If KeyCode = 112 Then
			PDM1.LaunchUserHelp()
		End If
	End Sub
	
	Private Sub frmWhere_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		On Error Resume Next
		' Reuses the Cancel logic: a running scan is flagged to stop, and otherwise closeflag is
		' set before the column width is saved.
		cmdCancel_CheckStateChanged(cmdCancel, New System.EventArgs())
		
        'saves the column width
        PDM1.WHRcol0 = VB6.PixelsToTwipsX(GWpn.Width)
	
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub
	
	Private Sub frmWhere_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error Resume Next
		closeflag = False
        ' Only X and Y are applied, which puts the form against the right edge and centred
        ' vertically. For a 400 by 480 form on a 1920 by 1080 screen, X is 1520 and Y is (1080 -
        ' 480) \ 2 = 300.
        Me.SetBounds(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - Me.Width, (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - Me.Height) \ 2, 0, 0, System.Windows.Forms.BoundsSpecified.X Or System.Windows.Forms.BoundsSpecified.Y)
        Me.Height = 379
        ' The boxes are emptied before Search is enabled: their Changed handlers disable Search.
        Text2.Text = ""
        cmbList.Items.Clear()
        cmbList.Text = ""
        lblList.Text = ""
        Text2.Text = ""
        txtPNrange.Text = ""
        txtRevrange.Text = ""
        ' Search starts enabled and is disabled again below when the starting key is not a part
        ' number on the first tab.
        cmdSearch.Enabled = True
		
		chkRange.CheckState = System.Windows.Forms.CheckState.Unchecked
		chkqty.CheckState = System.Windows.Forms.CheckState.Unchecked
		chkECO.Text = "From " & PDM1.CmpnyECOname & " Reference"
        ' For these two company names the ECO option is hidden and the latest-revision options are
        ' forced on.
        If (InStr(UCase(PDM1.CmpnyNm), "BLUEHARBOR") > 0 Or InStr(UCase(PDM1.CmpnyNm), "REDSTONE") > 0) Then
            chkECO.Visible = False
            chkLatest.CheckState = System.Windows.Forms.CheckState.Checked
            chkLatText.CheckState = System.Windows.Forms.CheckState.Checked
        End If
        chkLatText.Visible = False 'Latest rev of each part number Is search only option. To always show latest rev output, comment out this statement.
        cmbList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDown
        txtPNrange.Visible = False
        txtRevrange.Visible = False
        ' With IncludeRev the full key, revision included, goes into the part box; otherwise the
        ' key is split into its root and a separate revision box, and the latest-rev option is
        ' checked.
        If PDM1.IncludeRev Then
            lblRev.Visible = False 'show or hide rev. box
            txtRev.Visible = False
            Text1.Text = PDM1.WhereKey
        Else
            Text1.Text = PDM1.GetPNRoot(PDM1.WhereKey)     'Put the search pn root here.
            txtRev.Text = PDM1.GetPNRev(PDM1.WhereKey)     'Show search revision in to be searched box, txtRev.
            chkLatest.CheckState = System.Windows.Forms.CheckState.Checked
        End If
        If PDM1.ShowPartsIcons Then
            colIcon.Visible = True
        Else
            colIcon.Visible = False
        End If
		' Selects the whole entry so typing replaces it.
		Text1.SelectionStart = 0
		Text1.SelectionLength = Len(Text1.Text)
        ' A key that is not a valid part number is not offered for the BOM search, which leaves
        ' the box empty and Search disabled.
        If Not PDM1.IsPN(PDM1.WhereKey) And TabStrip1.SelectedTab.Name = TabPage1.Name Then
            Text1.Text = ""
            cmdSearch.Enabled = False
        End If
        chkAllBOMs.CheckState = System.Windows.Forms.CheckState.Checked 'user can change this to false
        Check2.CheckState = System.Windows.Forms.CheckState.Unchecked
        Check3.CheckState = System.Windows.Forms.CheckState.Unchecked
        cancelflag = False
        ' The category option is offered only when a current category exists, and its label shows
        ' that category.
        If PDM1.CurrentCategory = "" Then
            Check2.Enabled = False
            lblCat.Visible = False
        Else
            lblCat.Text = PDM1.CurrentCategory
            lblCat.Visible = True
            Check2.Enabled = True
        End If
		If Not PDM1.WORK_MGR Then Check4.Visible = False 'the Work List search is not available in runtime version
		cmdCancel.Text = "Exit"
        ' The three supply-related options are hidden unless supply data is included.
        If Not PDM1.IncludeSupply Then
            Check5.Visible = False
            Check6.Visible = False
            Check7.Visible = False
        End If
 

        Me.Width = 418
        Me.Height = 471
        'Initialize the column variables
        If PDM1.WHRcol0 < 500 Then PDM1.WHRcol0 = 500

        GWpn.Width = VB6.TwipsToPixelsX(PDM1.WHRcol0)
        GWdesc.Width = Me.Width

    End Sub
	
	Private Sub frmWhere_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
		On Error Resume Next
		
		' The grid takes all the height except 315 pixels kept for the controls above and below
		' it. At the 471 height set in Load the grid is 156 high.
		GridWhr.Height = Me.Height - 315
		' Each control is stacked 5 pixels below the one above it: buttons under the grid, the
		' progress bar under the buttons, the status label under the bar.
		cmdCancel.Top = GridWhr.Height + GridWhr.Top + 5
		cmdSearch.Top = cmdCancel.Top
		ProgBar.Top = cmdSearch.Top + cmdSearch.Height + 5
		lblSearch.Top = ProgBar.Top + ProgBar.Height + 5
		ProgBar.Width = GridWhr.Width
		lblSearch.Width = GridWhr.Width
        GWdesc.Width = Me.Width

    End Sub
	
	Private Sub Label1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseMove
		On Error Resume Next
		PDM1.HelpID = "WhereUsedUtility"
	End Sub
	
	Private Sub Label2_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseMove
		On Error Resume Next
		PDM1.HelpID = "WhereUsedUtility"
	End Sub
	
	Private Sub lblSearch_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lblSearch.MouseMove
		On Error Resume Next
		PDM1.HelpID = "WhereUsedUtility"
	End Sub
	
	''' <summary>
	''' Builds a plain-text report of the grid and puts it on the clipboard. A header gives the
	''' company name, date, time, report type and part description, then one numbered, tab-separated
	''' line follows per row.
	''' </summary>
	Public Sub mnuClip_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuClip.Click
		Dim tmpstr As String
		Dim i As Integer
		On Error Resume Next
		My.Computer.Clipboard.Clear()
		
		tmpstr = PDM1.CmpnyNm & ", " & Today & ", " & TimeOfDay & PDM1.CRLF
		If chkLatest.CheckState = System.Windows.Forms.CheckState.Checked Then
			tmpstr = tmpstr & "Report:  Where-used in all latest rev BOMs." & PDM1.CRLF
		Else
			tmpstr = tmpstr & "Report:  Where-used in all rev BOMs." & PDM1.CRLF
		End If
		tmpstr = tmpstr & "-------------------------------------------------------------" & PDM1.CRLF
		tmpstr = tmpstr & "Part number: " & Text1.Text & ", " & PDM1.ReturnDescription(Text1.Text) & PDM1.CRLF
		tmpstr = tmpstr & PDM1.CRLF
		' With the quantity column shown, cells 1 to 4 are copied; otherwise only cells 1 and 4.
		If ColQty.Visible Then
			For i = 0 To GridWhr.Rows.Count - 1
				tmpstr = tmpstr & Trim(Str(i + 1)) & PDM1.TB & GridWhr.Rows(i).Cells(1).Value.ToString() & PDM1.TB & GridWhr.Rows(i).Cells(2).Value & PDM1.TB & GridWhr.Rows(i).Cells(3).Value & PDM1.TB & GridWhr.Rows(i).Cells(4).Value & PDM1.CRLF
			Next i
		Else
			For i = 0 To GridWhr.Rows.Count - 1
				tmpstr = tmpstr & Trim(Str(i + 1)) & PDM1.TB & GridWhr.Rows(i).Cells(1).Value.ToString() & PDM1.TB & GridWhr.Rows(i).Cells(4).Value & PDM1.CRLF
			Next i
		End If
		' Drops the final two characters so the text does not end with a line break.
		tmpstr = Microsoft.VisualBasic.Left(tmpstr, Len(tmpstr) - 2) 'clip off the last carraige return
		My.Computer.Clipboard.SetText(tmpstr)
		System.Windows.Forms.Application.DoEvents()
	End Sub
	
	''' <summary>
	''' Fills the shared frmNull.lstTemp list with a report and hands it to PDM1.SetupPrinter along
	''' with this form. An empty grid stops here with a message.
	''' </summary>
	Public Sub mnuPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuPrint.Click
		Dim i As Integer
		Dim tmpstr As String
		On Error Resume Next
		If GridWhr.Rows.Count < 1 Then
			MsgBox("No search items found to print.")
			Exit Sub
		End If
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		frmNull.lstTemp.Items.Clear()
		' Two blank lines go at the top of the printout before the header.
		frmNull.lstTemp.Items.Add("")
		frmNull.lstTemp.Items.Add("")
		' The header depends on the selected tab and on the first checked option in each chain; if
		' none is checked, only the data lines are printed.
		If TabStrip1.SelectedTab.Name = TabPage1.Name Then
			If chkAllBOMs.CheckState = System.Windows.Forms.CheckState.Checked Then
				frmNull.lstTemp.Items.Add(PDM1.CmpnyNm & ", " & Today & ", " & TimeOfDay)
				If chkLatest.CheckState = System.Windows.Forms.CheckState.Checked Then
					frmNull.lstTemp.Items.Add("Report:  Where-used in all latest rev BOMs.")
				Else
					frmNull.lstTemp.Items.Add("Report:  Where-used in all BOMs.")
				End If
				frmNull.lstTemp.Items.Add("-------------------------------------------------------------")
				frmNull.lstTemp.Items.Add("Part number: " & Text1.Text & ", " & PDM1.ReturnDescription(Text1.Text))
			Else
				If Check3.CheckState = System.Windows.Forms.CheckState.Checked Then
					frmNull.lstTemp.Items.Add(PDM1.CmpnyNm & ", " & Today & ", " & TimeOfDay)
					frmNull.lstTemp.Items.Add("Report: Where used in all BOMS of all Product Categories")
					frmNull.lstTemp.Items.Add("-------------------------------------------------------------")
					frmNull.lstTemp.Items.Add("Part number: " & Text1.Text & ", " & PDM1.ReturnDescription(Text1.Text))
				Else
					If Check2.CheckState = System.Windows.Forms.CheckState.Checked Then
						frmNull.lstTemp.Items.Add(PDM1.CmpnyNm & ", " & Today & ", " & TimeOfDay)
						frmNull.lstTemp.Items.Add("Report: Where used in all BOMs of Category: " & lblCat.Text)
						frmNull.lstTemp.Items.Add("-------------------------------------------------------------")
						frmNull.lstTemp.Items.Add("Part number: " & Text1.Text & ", " & PDM1.ReturnDescription(Text1.Text))
					End If
				End If
			End If
		ElseIf TabStrip1.SelectedTab.Name = TabPage3.Name Then 'More-Info Search
			If Check5.CheckState = System.Windows.Forms.CheckState.Checked Then
				frmNull.lstTemp.Items.Add(PDM1.CmpnyNm & ", " & Today & ", " & TimeOfDay)
				frmNull.lstTemp.Items.Add("Report: Text used in Part Number More-Info Fields")
				frmNull.lstTemp.Items.Add("-------------------------------------------------------------")
				frmNull.lstTemp.Items.Add("Text: " & Text2.Text)
			Else
				If Check6.CheckState = System.Windows.Forms.CheckState.Checked Then
					frmNull.lstTemp.Items.Add(PDM1.CmpnyNm & ", " & Today & ", " & TimeOfDay)
					frmNull.lstTemp.Items.Add("Report: Text used in Part Number Supplier Info Fields")
					frmNull.lstTemp.Items.Add("-------------------------------------------------------------")
					frmNull.lstTemp.Items.Add("Text: " & Text2.Text)
				Else
					If Check7.CheckState = System.Windows.Forms.CheckState.Checked Then
						frmNull.lstTemp.Items.Add(PDM1.CmpnyNm & ", " & Today & ", " & TimeOfDay)
						frmNull.lstTemp.Items.Add("Report: Text used in Supplier Data Fields")
						frmNull.lstTemp.Items.Add("-------------------------------------------------------------")
						frmNull.lstTemp.Items.Add("Text: " & Text2.Text)
					End If
				End If
			End If
		ElseIf TabStrip1.SelectedTab.Name = TabPage2.Name Then 
			If Check8.CheckState = System.Windows.Forms.CheckState.Checked Then
				frmNull.lstTemp.Items.Add(PDM1.CmpnyNm & ", " & Today & ", " & TimeOfDay)
				frmNull.lstTemp.Items.Add("Report: Search all Part Number Statuses")
				frmNull.lstTemp.Items.Add("-------------------------------------------------------------")
				frmNull.lstTemp.Items.Add("Status: " & cmbList.Text)
			Else
				If Check9.CheckState = System.Windows.Forms.CheckState.Checked Then
					frmNull.lstTemp.Items.Add(PDM1.CmpnyNm & ", " & Today & ", " & TimeOfDay)
					frmNull.lstTemp.Items.Add("Report: Search all Part Number Source Codes")
					frmNull.lstTemp.Items.Add("-------------------------------------------------------------")
					frmNull.lstTemp.Items.Add("Source Code: " & cmbList.Text)
				Else
					If Check10.CheckState = System.Windows.Forms.CheckState.Checked Then
						frmNull.lstTemp.Items.Add(PDM1.CmpnyNm & ", " & Today & ", " & TimeOfDay)
						frmNull.lstTemp.Items.Add("Report: Search all Part Number Compliences")
						frmNull.lstTemp.Items.Add("-------------------------------------------------------------")
						frmNull.lstTemp.Items.Add("Compliance: " & cmbList.Text)
					Else
						If Check11.CheckState = System.Windows.Forms.CheckState.Checked Then
							frmNull.lstTemp.Items.Add(PDM1.CmpnyNm & ", " & Today & ", " & TimeOfDay)
							frmNull.lstTemp.Items.Add("Report: Search all Part Number Assignees")
							frmNull.lstTemp.Items.Add("-------------------------------------------------------------")
							frmNull.lstTemp.Items.Add("Assignee: " & cmbList.Text)
						End If
					End If
				End If
			End If
		End If
		'add a line feed on the printout
		frmNull.lstTemp.Items.Add("")
		
		' Same column choice as the clipboard copy, but with comma separators and a row number
		' starting at 1.
		If ColQty.Visible Then
			For i = 0 To GridWhr.Rows.Count - 1
				tmpstr = Trim(Str(i + 1)) & ", " & GridWhr.Rows(i).Cells(1).Value.ToString() & ", " & GridWhr.Rows(i).Cells(2).Value & ", " & GridWhr.Rows(i).Cells(3).Value & ", " & GridWhr.Rows(i).Cells(4).Value
				frmNull.lstTemp.Items.Add(tmpstr)
			Next i
		Else
			For i = 0 To GridWhr.Rows.Count - 1
				tmpstr = Trim(Str(i + 1)) & ", " & GridWhr.Rows(i).Cells(1).Value.ToString() & ", " & GridWhr.Rows(i).Cells(4).Value
				frmNull.lstTemp.Items.Add(tmpstr)
			Next i
		End If
		
		PDM1.SetupPrinter((Me), frmNull.lstTemp)
		
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
		
	End Sub
	
	''' <summary>
	''' Uses mouse capture to tell when the pointer leaves the button: inside the button it takes
	''' the capture, so moves outside still arrive here with coordinates past its bounds.
	''' </summary>
	Private Sub cmdCancel_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdCancel.MouseMove
		Dim Button As Integer = eventArgs.Button \ &H100000
		Dim X As Single = eventArgs.X
		Dim Y As Single = eventArgs.Y
		On Error Resume Next
		PDM1.HelpID = "WhereUsedUtility"
		' Out-of-bounds coordinates mean the pointer has left, so the capture is released and,
		' during a scan, the wait cursor is restored.
		If X < 0 Or Y < 0 Or X > cmdCancel.Width Or Y > cmdCancel.Height Then
			ReleaseCapture()
			If PDM1.searchinprogress Then System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		Else
			'UPGRADE_WARNING: TypeOf cannot be checked. Click for more: 'ms-help://MS.VSCC.2003/commoner/redir/redirect.htm?keyword="2EED02CB-5C0E-4DC1-AE94-4FAA3A30F51A"'
			'UPGRADE_WARNING: Couldn't resolve default property of object GetCapture(). Click for more: 'ms-help://MS.VSCC.2003/commoner/redir/redirect.htm?keyword="6B35FFD2-A237-48E9-BB37-104B801AD049"'
			If GetCapture() <> cmdCancel.Handle.ToInt32 Then
				'UPGRADE_WARNING: Couldn't resolve default property of object SetCapture(). Click for more: 'ms-help://MS.VSCC.2003/commoner/redir/redirect.htm?keyword="6B35FFD2-A237-48E9-BB37-104B801AD049"'
				SetCapture(cmdCancel.Handle.ToInt32)
				' Shows the normal cursor over the button, even during a scan, so it reads as
				' clickable for Cancel.
				System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
			End If
		End If
	End Sub
End Class
