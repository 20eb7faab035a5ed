' Exports the sourcing options for every part in a part number's bill of materials, either to an
' Excel workbook driven through late-bound COM or to a delimited text file. The function writes a
' heading first. It then walks the BOM tree breadth-first, using frmNull.lstBOMs as a work queue
' that carries running quantity multipliers. Next it reloads lstTemp4 from the tempcond.BOM file
' cleared at the start and builds one tab-separated row per supplier record in lstExport. Finally
' those rows are reordered into output columns and written out. The hidden list boxes on frmNull
' are shared scratch state, and the thread culture is switched to en-US while Excel is in use and
' restored in Finally.
Option Strict Off
Option Explicit On
Partial Module PDM1
    ''' <summary>
    ''' Returns True only when the whole export finished and reached the results = True line. Any
    ''' early Exit Try or caught exception leaves it False. bldqty multiplies every part's
    ''' per-assembly quantity, and delim replaces the tab separator only in the text output.
    ''' </summary>
    Public Function ExportSourcingOptions(ByVal tkey As String, ByVal tfile As String, ByVal bldqty As Integer, ByVal useexcel As Boolean, ByVal verbose As Boolean, ByVal delim As String) As Boolean
        ' ------------------------------------------------------------
        ' PURPOSE: Export Sourcing Options For A PN To Xls ro Text
        '
        ' tkey : PartNo => Selected Part Number For Export
        ' ExportSepRev : Boolean =>True to seperate the revision from the part number into its own column
        ' ------------------------------------------------------------
        Dim results As Boolean
        Dim x As Integer
        Dim y As Integer
        Dim currentculture As System.Globalization.CultureInfo
        Dim z, D, regrt, oldfile As String
        Dim BOMqty, revno, desc, PN2, tmanu, tmanupart, documents, catin, adn, qual, rclocation, webid, PN1, SupplierType, SupplierID, supplier, tempf, tempf2, currencyin As String
        Dim auto, ss As String
        Dim X1, X2, L As Integer
        Dim m, pi, path, whsout, host, validatein, SupplyCatin, CLocin, rcin, qtyin, activein, leadtimein, moqin, mpqin As String
        Dim datecreated, lastact, servicelev, onhand, safetystock, reorderpoint, lastbuyqty, lastcostin, SKU, serialin, Newrecord As String
        Dim managed, dateofpurchasein, bomordersin, ucurrency, ActiveB, usd As String
        Dim rediness As Short
        Dim BKF As Object = Nothing
        Dim XLApp As Object = Nothing
        Dim XLSheet As Object = Nothing
        Dim vPartNum, vPartDesc, lastcost, lastbuyq, dateofpur, leadtime, moq, mpq As Object
        Dim addbp As Boolean
        Dim deletedbp As Boolean
        '
        results = False
        ' The caller's culture is captured before anything can change it, so that both Finally
        ' branches can restore it.
        currentculture = System.Threading.Thread.CurrentThread.CurrentCulture
        Try
            ' Delete Old File First
            DeleteFile(LocalDataPath & "tempcond.BOM", True)
            ' The old output is deleted first; if the file still exists afterwards it is treated
            ' as locked, and the function gives up with results False.
            If System.IO.File.Exists(tfile) = True Then
                DeleteFile(tfile, False)
            End If
            If System.IO.File.Exists(tfile) = True Then
                MsgBox("ERROR - Can't write to file '" & tfile & "' as it may be in use.")
                Exit Try
            End If
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            frmNull.lstExport.Items.Clear()
            ' Load Heading
            If useexcel = True Then
                ' The date and time are converted to strings under the caller's culture, because
                ' the switch to en-US happens on the next line.
                z = Today
                D = TimeOfDay
                ' en-US stays in force for every Excel call below and is put back in Finally on
                ' both the success and failure paths.
                System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
                'Create the Excel object, a workbook and its first sheet.
                XLApp = CreateObject("excel.application")
                ' Val reads the leading number of the version string, so "16.0" gives 16. Anything
                ' below 9 stops the export before a workbook is created.
                If Val(XLApp.Version) < 9 Then
                    MsgBox("Report only works with Excel versions 2000 or later installed on workstation.")
                    Exit Try
                End If
                BKF = XLApp.Workbooks.Add
                XLSheet = XLApp.Worksheets(1)
                ' With ExportSepRev the heading gains a separate Rev column, so every later column
                ' shifts one place right. The Excel headings are tab-joined, while the text
                ' headings below use delim.
                If ExportSepRev = True Then
                    regrt = "Sourcing Options for: " & DisplayPN3(tkey) & ", " & ReturnDescription(tkey)
                    adn = "P/N" & TB & "Rev" & TB & "Desc" & TB & "Qty Rq'd" & TB & "Supplier Type" & TB & "Supplier ID" & TB & "Supplier Name" & TB & "Supplier Part#" & TB & "Pri Contact" & TB & "Pri Phone" & TB & "Pri Email" & TB & "Mfg Name" & TB & "Mfg P/N" & TB & "Notes" & TB & "Weblink" & TB & "Labor Cost" & TB & "Material Cost" & TB & "Last Buy Qty" & TB & "Last Cost" & TB & "Date of Purchase" & TB & "Leadtime" & TB & "MOQ" & TB & "MPQ"
                    AddExcelReportHeading(regrt, adn, bldqty, z, D, XLSheet)
                Else
                    regrt = "Sourcing Options for: " & DisplayPN3(tkey) & ", " & ReturnDescription(tkey)
                    adn = "P/N" & TB & "Desc" & TB & "Qty Rq'd" & TB & "Supplier Type" & TB & "Supplier ID" & TB & "Supplier Name" & TB & "Supplier Part#" & TB & "Pri Contact" & TB & "Pri Phone" & TB & "Pri Email" & TB & "Mfg Name" & TB & "Mfg P/N" & TB & "Notes" & TB & "Weblink" & TB & "Labor Cost" & TB & "Material Cost" & TB & "Last Buy Qty" & TB & "Last Cost" & TB & "Date of Purchase" & TB & "Leadtime" & TB & "MOQ" & TB & "MPQ"
                    AddExcelReportHeading(regrt, adn, bldqty, z, D, XLSheet)
                End If
            Else
                If ExportSepRev = True Then
                    regrt = "Sourcing Options for: " & DisplayPN3(tkey) & ", " & ReturnDescription(tkey)
                    adn = "P/N" & delim & "Rev" & delim & "Desc" & delim & "Qty Rq'd" & delim & "Supplier Type" & delim & "Supplier ID" & delim & "Supplier Name" & delim & "Supplier Part#" & delim & "Pri Contact" & delim & "Pri Phone" & delim & "Pri Email" & delim & "Mfg Name" & delim & "Mfg P/N" & delim & "Notes" & delim & "Weblink" & delim & "Labor Cost" & delim & "Material Cost" & delim & "Last Buy Qty" & delim & "Last Cost" & delim & "Date of Purchase" & delim & "Leadtime" & delim & "MOQ" & delim & "MPQ"
                    AddReportHeading(regrt, frmNull.lstExport, adn, bldqty)
                Else
                    regrt = "Sourcing Options for: " & DisplayPN3(tkey) & ", " & ReturnDescription(tkey)
                    adn = "P/N" & delim & "Desc" & delim & "Qty Rq'd" & delim & "Supplier Type" & delim & "Supplier ID" & delim & "Supplier Name" & delim & "Supplier Part#" & delim & "Pri Contact" & delim & "Pri Phone" & delim & "Pri Email" & delim & "Mfg Name" & delim & "Mfg P/N" & delim & "Notes" & delim & "Weblink" & delim & "Labor Cost" & delim & "Material Cost" & delim & "Last Buy Qty" & delim & "Last Cost" & delim & "Date of Purchase" & delim & "Leadtime" & delim & "MOQ" & delim & "MPQ"
                    AddReportHeading(regrt, frmNull.lstExport, adn, bldqty)
                End If
                ' In text mode the heading is written to the file here, before lstExport is
                ' cleared and reused for the body rows. A failed write ends the export.
                If WriteFileListVerbose(tfile, frmNull.lstExport, False) = False Then Exit Try
            End If
            ' Start Load 
            frmNull.lstExport.Items.Clear()
            frmNull.lstBOMs.Items.Clear()
            ' The queue is seeded with the top part number and a multiplier of 1. Each entry is
            ' "PN<tab>cumulative quantity".
            frmNull.lstBOMs.Items.Add(tkey & TB & "1")
            y = 0
            ' Breadth-first explosion: entry y is expanded, and any child that has its own BOM is
            ' appended with its quantity scaled by the parent's multiplier. For example, a
            ' subassembly used 2 per top unit is queued with 2, and a part used 3 per subassembly
            ' is queued with 6. The loop ends once y passes the last queued entry, that is, when
            ' no new subassemblies appear.
            Do
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                'First explode the To_PN to its BOM
                tempf = Trim(GetLineArg(frmNull.lstBOMs.Items(y).ToString, 1))
                BOMqty = Trim(GetLineArg(frmNull.lstBOMs.Items(y).ToString, 2))
                GlobalLoadBOMtoList(tempf, frmNull.lstTemp4)
                ' load the boms into another list
                addtocondbom2(frmNull.lstTemp4, BOMqty, False)
                System.Windows.Forms.Application.DoEvents()
                frmNull.lstTemp4.Refresh()
                For X = 0 To frmNull.lstTemp4.Items.Count - 1
                    tempf = GetLineArg(frmNull.lstTemp4.Items(X).ToString, 2)
                    ' Str puts a leading space before positive numbers, which Trim removes, so 2 ×
                    ' 3 is stored as "6".
                    If BOMexists(tempf) = True Then frmNull.lstBOMs.Items.Add(tempf & TB & Trim(Str(Val(BOMqty) * Val(GetLineArg(frmNull.lstTemp4.Items(X).ToString, 3)))))
                Next
                y = y + 1
                If y >= frmNull.lstBOMs.Items.Count Then Exit Do
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                System.Windows.Forms.Application.DoEvents()
            Loop
            ' Sorted is set before LoadCondBOM fills lstTemp4, so the parts come out in sorted or
            ' file order as configured. It is reset to False after the loop.
            If AlwaysSortBOM = True Then
                frmNull.lstTemp4.Sorted = True
            Else
                frmNull.lstTemp4.Sorted = False
            End If
            LoadCondBOM(LocalDataPath & "tempcond.BOM", frmNull.lstTemp4)
            For L = 0 To frmNull.lstTemp4.Items.Count - 1
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                tempf = frmNull.lstTemp4.Items(L).ToString
                PN2 = GetBOMListPN(tempf)
                ' remove rev
                If IncludeRev = False Then
                    PN2 = GetLatestRevPN(GetPNRoot(PN2))
                End If
                ' get the qty
                BOMqty = GetBOMListQty(tempf)
                ' Only the text before the first space is kept as the quantity, so "4 x" becomes
                ' "4" before Val is applied.
                If InStr(BOMqty, " ") > 0 Then
                    BOMqty = GetLeftOf(BOMqty, " ")
                End If
                ' get desc
                desc = GetBOMListDesc(tempf)
                ' get sourcing for each part in list
                LoadfiletoList(DBPath & PNSupplyPath & ConverToDocPN(PN2) & ".DAT", frmNull.lstTemp2)
                ' A part with no sourcing records still gets a row holding only part number,
                ' description and total quantity. With bldqty 10 and BOMqty "2" that quantity is
                ' "20".
                If frmNull.lstTemp2.Items.Count = 0 Then ' add a blank
                    frmNull.lstExport.Items.Add(PN2 & TB & desc & TB & Trim(Str(bldqty * Val(BOMqty))))
                Else
                    For x2 = 0 To frmNull.lstTemp2.Items.Count - 1
                        qual = frmNull.lstTemp2.Items(x2).ToString
                        ' The supplier ID is the part of field 1 to the left of the first "-". It
                        ' names the supplier's own .DAT file and fills the Supplier ID column.
                        tempf2 = GetLeftOf(GetLineArg(qual, 1), "-")
                        ' Manufacturer records supply fields 2 and 3, while other supplier types
                        ' supply fields 4 and 13. These become row fields 11 and 12, which the
                        ' headings label Mfg Name and Mfg P/N.
                        If GetSupplierInfo(GetLeftOf(GetLineArg(qual, 1), "-"), "Type=") = "Manufacturer" Then
                            webid = GetLineArg(qual, 2)
                            ss = GetLineArg(qual, 3)
                        Else
                            webid = GetLineArg(qual, 4)
                            ss = GetLineArg(qual, 13)
                        End If
                        SupplierType = GetSupplierInfo(tempf2, "Type=")
                        ' get the mfg or dist info for this supplier
                        LoadfiletoList(DBPath & SupplyPath & tempf2 & ".DAT", frmNull.lstTemp3)
                        ' Row layout has 22 fields: part number, description, quantity, supplier
                        ' type, ID, record fields 2 and 3, contact name, phone and email, webid,
                        ' ss, then record fields 6, 14, 9, 10, 12, 11, 7, 8, 15 and 16. The output
                        ' stage later reorders them.
                        If x2 = 0 Then
                            frmNull.lstExport.Items.Add(PN2 & TB & desc & TB & Trim(Str(bldqty * Val(BOMqty))) & TB & SupplierType & TB & tempf2 & TB & GetLineArg(qual, 2) & TB & GetLineArg(qual, 3) & TB & LoadStrParam("FirstName1=", frmNull.lstTemp3) & " " & LoadStrParam("LastName1=", frmNull.lstTemp3) & TB & LoadStrParam("WorkPhone1=", frmNull.lstTemp3) & TB & LoadStrParam("Email1=", frmNull.lstTemp3) & TB & webid & TB & ss & TB & GetLineArg(qual, 6) & TB & GetLineArg(qual, 14) & TB & GetLineArg(qual, 9) & TB & GetLineArg(qual, 10) & TB & GetLineArg(qual, 12) & TB & GetLineArg(qual, 11) & TB & GetLineArg(qual, 7) & TB & GetLineArg(qual, 8) & TB & GetLineArg(qual, 15) & TB & GetLineArg(qual, 16))
                            X1 = frmNull.lstExport.Items.Count - 1
                        Else
                            ' Later suppliers of the same part begin with three empty fields, so
                            ' the part number, description and quantity columns appear only on
                            ' that part's first row.
                            frmNull.lstExport.Items.Add(TB & TB & TB & SupplierType & TB & tempf2 & TB & GetLineArg(qual, 2) & TB & GetLineArg(qual, 3) & TB & LoadStrParam("FirstName1=", frmNull.lstTemp3) & " " & LoadStrParam("LastName1=", frmNull.lstTemp3) & TB & LoadStrParam("WorkPhone1=", frmNull.lstTemp3) & TB & LoadStrParam("Email1=", frmNull.lstTemp3) & TB & webid & TB & ss & TB & GetLineArg(qual, 6) & TB & GetLineArg(qual, 14) & TB & GetLineArg(qual, 9) & TB & GetLineArg(qual, 10) & TB & GetLineArg(qual, 12) & TB & GetLineArg(qual, 11) & TB & GetLineArg(qual, 7) & TB & GetLineArg(qual, 8) & TB & GetLineArg(qual, 15) & TB & GetLineArg(qual, 16))
                        End If
                    Next x2
                End If
                System.Windows.Forms.Application.DoEvents()
            Next L
            ' Report on this BOM
            frmNull.lstTemp4.Sorted = False
            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
            If useexcel = True Then
                For L = 0 To frmNull.lstExport.Items.Count - 1
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    tempf = frmNull.lstExport.Items.Item(L).ToString
                    ' Data rows start at sheet row 8, so L = 0 writes row 8, below the heading
                    ' block.
                    oldfile = Trim(Str(L + 8))
                    If ExportSepRev = True Then
                        ' Text number format is set before the value so Excel keeps part numbers,
                        ' revisions and quantities as typed rather than turning them into numbers.
                        XLSheet.Range("A" & oldfile).NumberFormat = "@"
                        XLSheet.Range("A" & oldfile).Value = GetPNRoot(GetLineArg(tempf, 1))
                        XLSheet.Range("B" & oldfile).NumberFormat = "@"
                        XLSheet.Range("B" & oldfile).Value = GetPNRev(GetLineArg(tempf, 1))
                        XLSheet.Range("C" & oldfile).Value = GetLineArg(tempf, 2)
                        XLSheet.Range("D" & oldfile).NumberFormat = "@"
                        XLSheet.Range("D" & oldfile).Value = FormatBOMqty(GetLineArg(tempf, 3))
                        XLSheet.Range("E" & oldfile).Value = GetLineArg(tempf, 4)
                        XLSheet.Range("F" & oldfile).Value = GetLineArg(tempf, 5)
                        XLSheet.Range("G" & oldfile).Value = GetLineArg(tempf, 6)
                        XLSheet.Range("H" & oldfile).Value = GetLineArg(tempf, 7)
                        XLSheet.Range("I" & oldfile).Value = GetLineArg(tempf, 8)
                        XLSheet.Range("J" & oldfile).Value = GetLineArg(tempf, 9)
                        XLSheet.Range("K" & oldfile).Value = GetLineArg(tempf, 10)
                        XLSheet.Range("L" & oldfile).Value = GetLineArg(tempf, 11)
                        XLSheet.Range("M" & oldfile).Value = GetLineArg(tempf, 12)
                        XLSheet.Range("N" & oldfile).Value = GetLineArg(tempf, 13)
                        XLSheet.Range("O" & oldfile).Value = GetLineArg(tempf, 14)
                        ' Row fields 22 and 21 go to the Labor Cost and Material Cost columns.
                        ' Fields 15 to 20 follow as Last Buy Qty through MPQ, matching the heading
                        ' order.
                        XLSheet.Range("P" & oldfile).Value = GetLineArg(tempf, 22)
                        XLSheet.Range("Q" & oldfile).Value = GetLineArg(tempf, 21)
                        XLSheet.Range("R" & oldfile).Value = GetLineArg(tempf, 15)
                        XLSheet.Range("S" & oldfile).Value = GetLineArg(tempf, 16)
                        XLSheet.Range("T" & oldfile).Value = GetLineArg(tempf, 17)
                        XLSheet.Range("U" & oldfile).Value = GetLineArg(tempf, 18)
                        XLSheet.Range("V" & oldfile).Value = GetLineArg(tempf, 19)
                        XLSheet.Range("W" & oldfile).Value = GetLineArg(tempf, 20)
                    Else
                        ' Without a separate revision column each cell shifts one letter left, and
                        ' the whole part number is shown through DisplayPN.
                        XLSheet.Range("A" & oldfile).NumberFormat = "@"
                        XLSheet.Range("A" & oldfile).Value = DisplayPN(GetLineArg(tempf, 1))
                        XLSheet.Range("B" & oldfile).Value = GetLineArg(tempf, 2)
                        XLSheet.Range("C" & oldfile).NumberFormat = "@"
                        XLSheet.Range("C" & oldfile).Value = FormatBOMqty(GetLineArg(tempf, 3))
                        XLSheet.Range("D" & oldfile).Value = GetLineArg(tempf, 4)
                        XLSheet.Range("E" & oldfile).Value = GetLineArg(tempf, 5)
                        XLSheet.Range("F" & oldfile).Value = GetLineArg(tempf, 6)
                        XLSheet.Range("G" & oldfile).Value = GetLineArg(tempf, 7)
                        XLSheet.Range("H" & oldfile).Value = GetLineArg(tempf, 8)
                        XLSheet.Range("I" & oldfile).Value = GetLineArg(tempf, 9)
                        XLSheet.Range("J" & oldfile).Value = GetLineArg(tempf, 10)
                        XLSheet.Range("K" & oldfile).Value = GetLineArg(tempf, 11)
                        XLSheet.Range("L" & oldfile).Value = GetLineArg(tempf, 12)
                        XLSheet.Range("M" & oldfile).Value = GetLineArg(tempf, 13)
                        XLSheet.Range("N" & oldfile).Value = GetLineArg(tempf, 14)
                        XLSheet.Range("O" & oldfile).Value = GetLineArg(tempf, 22)
                        XLSheet.Range("P" & oldfile).Value = GetLineArg(tempf, 21)
                        XLSheet.Range("Q" & oldfile).Value = GetLineArg(tempf, 15)
                        XLSheet.Range("R" & oldfile).Value = GetLineArg(tempf, 16)
                        XLSheet.Range("S" & oldfile).Value = GetLineArg(tempf, 17)
                        XLSheet.Range("T" & oldfile).Value = GetLineArg(tempf, 18)
                        XLSheet.Range("U" & oldfile).Value = GetLineArg(tempf, 19)
                        XLSheet.Range("V" & oldfile).Value = GetLineArg(tempf, 20)
                    End If
                    System.Windows.Forms.Application.DoEvents()
                Next
                ' Excel versions above 11 get file format 56, the 97-2003 .xls layout; older
                ' versions save in their default format.
                If Val(XLApp.Version) > 11 Then
                    XLSheet.SaveAs(tfile, 56)
                Else
                    XLSheet.saveas(tfile)
                End If
            Else
                For L = 0 To frmNull.lstExport.Items.Count - 1
                    tempf = frmNull.lstExport.Items.Item(L).ToString
                    PN2 = GetLineArg(tempf, 1)
                    If ExportSepRev = True Then
                        ' Splitting the revision inserts an extra tab, so the text row gains one
                        ' column, matching the heading that has Rev.
                        PN2 = GetPNRoot(PN2) & TB & GetPNRev(PN2)
                    Else
                        PN2 = DisplayPN(PN2)
                    End If
                    ' The fields are rebuilt in the same order the Excel path uses: 1 to 14, then
                    ' 22, 21, and 15 to 20.
                    tempf = PN2 & TB & GetLineArg(tempf, 2) & TB & FormatBOMqty(GetLineArg(tempf, 3)) & TB & GetLineArg(tempf, 4) & TB & GetLineArg(tempf, 5) & TB & GetLineArg(tempf, 6) & TB & GetLineArg(tempf, 7) & TB & GetLineArg(tempf, 8) & TB & GetLineArg(tempf, 9) & TB & GetLineArg(tempf, 10) & TB & GetLineArg(tempf, 11) & TB & GetLineArg(tempf, 12) & TB & GetLineArg(tempf, 13) & TB & GetLineArg(tempf, 14) & TB & GetLineArg(tempf, 22) & TB & GetLineArg(tempf, 21) & TB & GetLineArg(tempf, 15) & TB & GetLineArg(tempf, 16) & TB & GetLineArg(tempf, 17) & TB & GetLineArg(tempf, 18) & TB & GetLineArg(tempf, 19) & TB & GetLineArg(tempf, 20)
                    ' The row is replaced in place, with every tab turned into delim, so lstExport
                    ' holds the final text lines when it is written out.
                    Microsoft.VisualBasic.Compatibility.VB6.Support.SetItemString(frmNull.lstExport, L, ReplaceChars(tempf, TB, delim))
                    System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
                    System.Windows.Forms.Application.DoEvents()
                Next L
                If WriteFileListVerbose(tfile, frmNull.lstExport, True) = False Then
                    Exit Try
                End If
            End If
            results = True
        Catch ex As Exception
            ' Errors whose message contains this code are not shown to the user. Either way
            ' results stays False, so the failure cleanup runs.
            If InStr(ex.Message, "0x800A03EC") = 0 Then MsgBox(ex.Message)
        Finally
            System.Windows.Forms.Cursor.Current = Cursors.Default
            If results = True Then
                If useexcel = True Then
                    ' On success the workbook has already been saved, so closing it and quitting
                    ' Excel only releases the COM objects. The culture is restored only in Excel
                    ' mode because text mode never changed it.
                    XLApp.Caption = "PDMLynx Export" & TimeOfDay
                    BKF.Close()
                    XLApp.Quit()
                    System.Threading.Thread.CurrentThread.CurrentCulture = currentculture
                End If
                ' The offer to open the report is made only in verbose mode and only if the file
                ' actually exists.
                If verbose = True And System.IO.File.Exists(tfile) = True Then
                    If MsgBox("Open report?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                        LaunchFile(tfile)
                    End If
                End If
            Else
                ' On failure the workbook and Excel are closed only if they were created. The
                ' culture is restored unconditionally, which does nothing harmful in text mode.
                If BKF IsNot Nothing Then BKF.Close()
                If XLApp IsNot Nothing Then XLApp.Quit()
                System.Threading.Thread.CurrentThread.CurrentCulture = currentculture
            End If
        End Try
        Return results
    End Function
End Module
