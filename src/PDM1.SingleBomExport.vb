' Exports the single-level bill of materials of one part, either into a new Excel workbook driven
' through late-bound COM or into a delimited text file. Rows are first collected as tab-separated
' strings in the shared list box frmNull.lstExport. They are then reread, reordered and written to
' the chosen output, so the list serves as a staging buffer and is cleared at the start. For
' Excel, the thread culture is switched to US settings for the run and restored in the Finally
' block. The success flag decides whether Excel is closed normally and whether the user is offered
' the finished file.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Partial Module PDM1
	
	
	''' <summary>
	''' Returns True only after the whole report is saved; tkey is the parent part and tfile the
	''' output path. The delim argument replaces tabs in text output only, and ExportSepRev chooses
	''' whether part number and revision go in separate columns.
	''' </summary>
	Function ExportIndividualBOM(ByVal tkey As String, ByVal tfile As String, ByVal useexcel As Boolean, ByVal verbose As Boolean, ByVal delim As String) As Boolean
        Dim tdate, ttime As String
		
        Dim successful As Boolean
		Dim xlApp As Object
		Dim xlBook As Object
		Dim xlSheet As Object
		Dim culture As System.Globalization.CultureInfo
		Dim answer As MsgBoxResult
		Dim msg, hdr As String
		Dim hasbom As String
		Dim itemnum As Integer
		Dim pcnt As Integer
		Dim cnt, tstr As String
		Dim tpartattrib As PartAttrib
		Dim tpart As String
		Dim i As Integer
		Dim tcount As Integer
		
		' initialize variable
		successful = False
		
		' Kept so the Finally block can put back the user's regional settings after the Excel
		' work.
		culture = System.Threading.Thread.CurrentThread.CurrentCulture
		
        'Google "System.Threading.Thread.CurrentThread.CurrentCulture" to read a full explanation as to the
        'problems associated with regional settings and Excel

		Try
			Cursor.Current = Cursors.WaitCursor
            frmNull.lstExport.Items.Clear()			
			
			If useexcel = True Then
				
				' store current date and time
				tdate = CStr(Today)
				' Captured before the culture switch, so the heading shows date and time in the
				' user's own format.
				ttime = CStr(TimeOfDay)
				
				' make the current thread use USA regional settings for number formatting
				System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
				
				' check to see if excel is available
				xlApp = CreateObject("excel.application")
				' Val reads the leading number of the version string, so "12.0" gives 12; anything
				' under 9 leaves through get_out, and Finally then quits Excel.
				If Val(xlApp.Version) < 9 Then
					MsgBox("Report only works with Excel versions 2000 or later.")
					
					GoTo get_out
				End If
				
				' initialize the excel application and workbook
				xlBook = xlApp.Workbooks.Add
				xlSheet = xlApp.Worksheets(1)
				
				' write the headings
                If ExportSepRev = True Then
                    msg = "Single level BOM for: " & DisplayPN3(tkey) & ", " & ReturnDescription(tkey)
                    ' The Excel heading is always tab-separated whatever delim holds; the Rev
                    ' column appears only when ExportSepRev is set, matching the data columns
                    ' written later.
                    hdr = "Item" & TB & "P/N" & TB & "Rev" & TB & "BOM?" & TB & "Status" & TB & "Qty" & TB & "UOM" & TB & "Desc" & TB & "Refs"
                    tcount = 0
                    AddExcelReportHeading(msg, hdr, tcount, tdate, ttime, xlSheet)
                Else
                    msg = "Single level BOM for: " & DisplayPN3(tkey) & ", " & ReturnDescription(tkey)
                    hdr = "Item" & TB & "P/N" & TB & "BOM?" & TB & "Status" & TB & "Qty" & TB & "UOM" & TB & "Desc" & TB & "Refs"
                    tcount = 0
                    AddExcelReportHeading(msg, hdr, tcount, tdate, ttime, xlSheet)
                End If			
				
			Else
                If ExportSepRev = True Then
                    msg = "Single level BOM for: " & DisplayPN3(tkey) & ", " & ReturnDescription(tkey)
                    hdr = "Item" & delim & "P/N" & delim & "Rev" & delim & "BOM?" & delim & "Status" & delim & "Qty" & delim & "UOM" & delim & "Desc" & delim & "Refs"
                    tcount = 0
                    AddReportHeading(msg, frmNull.lstExport, hdr, tcount)
                Else
                    msg = "Single level BOM for: " & DisplayPN3(tkey) & ", " & ReturnDescription(tkey)
                    hdr = "Item" & delim & "P/N" & delim & "BOM?" & delim & "Status" & delim & "Qty" & delim & "UOM" & delim & "Desc" & delim & "Refs"
                    tcount = 0
                    AddReportHeading(msg, frmNull.lstExport, hdr, tcount)
                End If
				
				' The heading goes to the file in its own write before any item rows exist; a
				' failed write stops the export with False.
				successful = WriteFileListVerbose(tfile, frmNull.lstExport, False)
				
				If successful = False Then GoTo get_out
			End If
			
			' Removes the heading lines so the list holds item rows only; the Excel path never put
			' anything here, so this does nothing there.
			frmNull.lstExport.Items.Clear()
			
			pcnt = 0
			itemnum = 1
			
			For Each Thing As String In GetBOMItems(tkey)
				
				Cursor.Current = Cursors.WaitCursor
				
                ' Each BOM entry is read by position: field 1 is the child part, field 2 the
                ' quantity possibly followed by a unit, and field 3 the reference designators.
                tpart = GetLineArg(Thing, 1)
                tpartattrib = GetPartAttribs(tpart)
				
				' determine of the item has a bom or is purchased
                If InStr(GetLineArg(Thing, 2), " ") > 0 Then
                    ' The staged row layout is item, P/N, qty, UOM, description, refs, status, so
                    ' status is field 7 in both branches.
                    frmNull.lstExport.Items.Add(Trim(Str(itemnum)) & TB & GetLineArg(Thing, 1) & TB & GetLeftOf(GetLineArg(Thing, 2), " ") & TB & GetRightOf(GetLineArg(Thing, 2), " ") & TB & ReturnDescription(GetLineArg(Thing, 1)) & TB & AntiBufferText(GetLineArg(Thing, 3)) & TB & tpartattrib.status)
                Else
                    frmNull.lstExport.Items.Add(Trim(Str(itemnum)) & TB & GetLineArg(Thing, 1) & TB & GetLineArg(Thing, 2) & TB & tpartattrib.uom & TB & ReturnDescription(GetLineArg(Thing, 1)) & TB & AntiBufferText(GetLineArg(Thing, 3)) & TB & tpartattrib.status)
                End If
				
				' update item number counter
				itemnum = itemnum + 1
				
				' check to see if user pressed the cancel command button
				System.Windows.Forms.Application.DoEvents()
				
			Next Thing
			
			If useexcel = True Then
				
				' write excel output
				
				For i = 0 To frmNull.lstExport.Items.Count - 1
					
					Cursor.Current = Cursors.WaitCursor
					
					' extract items from list and place in excel
                    tstr = frmNull.lstExport.Items(i).ToString
                    ' The first data row is 8; Str gives positive numbers a leading blank, so Trim
                    ' turns i = 0 into "8".
                    cnt = Trim(Str(i + 8))
                    ' BOM? is YES when the child part itself has a BOM, checked per row against
                    ' the staged part number.
                    If BOMexists(GetLineArg(tstr, 2)) = True Then
                        hasbom = "YES"
                    Else
                        hasbom = "NO"
                    End If
					
					' place data in cells
                    xlSheet.Range("A" & cnt).Value = GetLineArg(tstr, 1)

                    If ExportSepRev = True Then
                        ' Text format is set before the value so Excel keeps part numbers,
                        ' revisions and quantities as typed instead of converting them, for
                        ' example by dropping leading zeros.
                        xlSheet.Range("B" & cnt).NumberFormat = "@"
                        xlSheet.Range("B" & cnt).Value = GetPNRoot(GetLineArg(tstr, 2))
                        xlSheet.Range("C" & cnt).NumberFormat = "@"
                        xlSheet.Range("C" & cnt).Value = GetPNRev(GetLineArg(tstr, 2))
                        xlSheet.Range("D" & cnt).NumberFormat = "@"
                        xlSheet.Range("D" & cnt).Value = hasbom
                        xlSheet.Range("E" & cnt).NumberFormat = "@"
                        xlSheet.Range("E" & cnt).Value = GetLineArg(tstr, 7)
                        xlSheet.Range("F" & cnt).NumberFormat = "@"
                        xlSheet.Range("F" & cnt).Value = FormatBOMqty(GetLineArg(tstr, 3))
                        xlSheet.Range("G" & cnt).Value = GetLineArg(tstr, 4)
                        xlSheet.Range("H" & cnt).Value = GetLineArg(tstr, 5)
                        xlSheet.Range("I" & cnt).Value = GetLineArg(tstr, 6)
                    Else
                        xlSheet.Range("B" & cnt).NumberFormat = "@"
                        xlSheet.Range("B" & cnt).Value = DisplayPN(GetLineArg(tstr, 2))
                        xlSheet.Range("C" & cnt).NumberFormat = "@"
                        xlSheet.Range("C" & cnt).Value = hasbom
                        xlSheet.Range("D" & cnt).NumberFormat = "@"
                        xlSheet.Range("D" & cnt).Value = GetLineArg(tstr, 7)
                        xlSheet.Range("E" & cnt).NumberFormat = "@"
                        xlSheet.Range("E" & cnt).Value = FormatBOMqty(GetLineArg(tstr, 3))
                        xlSheet.Range("F" & cnt).Value = GetLineArg(tstr, 4)
                        xlSheet.Range("G" & cnt).Value = GetLineArg(tstr, 5)
                        xlSheet.Range("H" & cnt).Value = GetLineArg(tstr, 6)
                    End If
					
					' check to see if user pressed the cancel command button
					System.Windows.Forms.Application.DoEvents()
					
				Next i
				
				' save file
				If Val(xlApp.Version) > 11 Then
					' Newer Excel is given the explicit file format code 56; older versions save
					' in their default format.
					xlSheet.SaveAs(tfile, 56)
				Else
					xlSheet.saveas(tfile)
				End If
				
			Else
				
				' write text output
                For i = 0 To frmNull.lstExport.Items.Count - 1
                    tstr = frmNull.lstExport.Items(i).ToString
                    tpart = GetLineArg(tstr, 2)

                    If BOMexists(tpart) = True Then
                        hasbom = "YES"
                    Else
                        hasbom = "NO"
                    End If

                    If ExportSepRev = True Then
                        ' The tab placed between root and revision is also turned into delim
                        ' below, which produces the extra Rev column.
                        tpart = GetPNRoot(tpart) & TB & GetPNRev(tpart)
                    Else
                        tpart = DisplayPN(tpart)
                    End If

                    ' Reorders the staged fields into the heading's column order: item, P/N (or
                    ' root and revision), BOM?, status, qty, UOM, description, refs.
                    tstr = GetLineArg(tstr, 1) & TB & tpart & TB & hasbom & TB & GetLineArg(tstr, 7) & TB & FormatBOMqty(GetLineArg(tstr, 3)) & TB & GetLineArg(tstr, 4) & TB & GetLineArg(tstr, 5) & TB & GetLineArg(tstr, 6)
                    ' replace TB with user specified delimiter
					Microsoft.VisualBasic.Compatibility.VB6.SetItemString(frmNull.lstExport, i, ReplaceChars(tstr, TB, delim))
                    ' check to see if user pressed the cancel command button
                    System.Windows.Forms.Application.DoEvents()
                Next i
				
				' write file
                successful = WriteFileListVerbose(tfile, frmNull.lstExport, True)
				
				If successful = False Then GoTo get_out
				
			End If
			
			' get out if done
			successful = True
			
			' exit through here
		Catch excp As System.Exception
			' Errors whose message contains this COM code are dropped silently and any other is
			' shown; either way successful stays False, so Finally takes the cleanup branch.
			If InStr(excp.Message, "0x800A03EC") = 0 Then
				MsgBox(excp.Message)
			End If
			
		Finally
			
			' change the cursor back to the default cursor
			Cursor.Current = Cursors.Default
			
			' let the user edit the list box and restore system regional setting when done
			If successful = True Then
				
				' Culture is restored only in this branch because the text path never changed it.
				If useexcel = True Then
					
					' release excel objects and close applicaiton
					xlBook.Close()
					
					' show the excel doc title and the time inserted
					xlApp.Caption = "PDMLynx Export" & CStr(TimeOfDay)
					xlApp.Quit()
					
					'reset culture settings
					System.Threading.Thread.CurrentThread.CurrentCulture = culture
				End If
				
				' show file if requested
				If verbose = True And File.Exists(tfile) = True Then
					answer = MsgBox("Open report?", MsgBoxStyle.YesNo)
					
					If answer = MsgBoxResult.Yes Then
						LaunchFile(tfile)
					End If
				End If
			Else
				' Each Excel object is checked for Nothing because the failure may come before
				' Excel or the workbook was created, for example on a text-file write error.
				If Not xlBook Is Nothing Then xlBook.Close()
				If Not xlApp Is Nothing Then xlApp.Quit()
				
				'reset culture settings
				System.Threading.Thread.CurrentThread.CurrentCulture = culture
			End If
			
		End Try
' Reached after the Finally block, both on normal completion and on any GoTo out of the Try with
' successful still False.
get_out: 
		
		' return value
        ExportIndividualBOM = successful
		
	End Function
End Module
