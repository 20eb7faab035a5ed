Imports System.IO
Imports Microsoft.VisualBasic.PowerPacks
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module PDM1


    Public Sub addtocondbom2(ByRef inlist As ListBox, ByRef Qty As String, ByVal includeboms As Boolean)
        ' adds the components to the temporary condensedBOM file
        On Error Resume Next

        frmNull.lstFile.Items.Clear()

        Dim i As Integer
        Dim pn As String
        Dim tdsc As String
        Dim tq As String
        Dim linein As String

        For i = 0 To inlist.Items.Count - 1
            linein = inlist.Items(i).ToString
            ' Columns used: 2 is the part number, 3 the quantity, 4 the description.
            pn = Trim(GetLineArg(linein, 2))
            ' not including boms, so skip if has a bom
            If includeboms = True Or Not BOMexists(pn) Then
                ' add line
                linein = inlist.Items(i).ToString
                tq = Trim(GetLineArg(linein, 3))
                linein = inlist.Items(i).ToString
                tdsc = Trim(GetLineArg(linein, 4))
                ' The component quantity is scaled by Qty, so Qty "2" and a line quantity "3" give
                ' "6". Val gives 0 for text that is not a number. Trim removes the leading space
                ' Str puts on positive numbers.
                frmNull.lstFile.Items.Add(pn & TB & _
                Trim(Str(Val(Qty) * Val(tq))) & _
                TB & tdsc)
            End If
        Next

        linein = LocalDataPath & "tempcond.BOM"
        WriteFileList(linein, frmNull.lstFile, True)

    End Sub

    Public Function LatestWhereUsed(ByRef tkey As String, ByRef outlist As ListBox, ByRef cancancel As Boolean) As Boolean
        ' searches the list of boms for bom that use the tkey pn and puts the results in outlist listbox
        On Error Resume Next

        Dim i As Integer
        Dim lrev As String
        Dim outstr As String

        LatestWhereUsed = False
        lrev = tkey

        ' find where used in the latest revision
        If SearchBomstoList(lrev, cancancel) = False Then
            Exit Function
        End If

        For i = 0 To frmNull.lstFileSorted.Items.Count - 1 ' get latest rev boms only
            outstr = frmNull.lstFileSorted.Items(i).ToString
            If outstr = GetLatestRevPN(GetPNRoot(outstr)) Then
                outlist.Items.Add(outstr)
            End If
        Next

        LatestWhereUsed = True
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Function

    Public Function AllWhereUsed(ByRef tkey As String, ByVal inlatrev As Boolean, ByRef outlist As ListBox, _
                                 ByRef cancancel As Boolean, ByVal latrevonly As Boolean) As Boolean
        ' searches the list of boms for bom that use the tkey pn and puts the results in outlist listbox
        On Error Resume Next

        Dim i As Integer
        Dim lrev As String
        Dim tstr As String

        AllWhereUsed = False
        ' With revisions kept out of part numbers, the search is for the latest revision of tkey
        ' rather than tkey itself.
        If IncludeRev = False And inlatrev = True Then
            lrev = GetLatestRevPN(GetPNRoot(tkey))
        Else
            lrev = tkey
        End If

        ' find where used in the latest revision
        If SearchBomstoList(lrev, cancancel) = False Then
            Exit Function
        End If

        tstr = ""

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        For i = 0 To frmNull.lstFileSorted.Items.Count - 1 ' get latest rev boms only
            If IncludeRev = False Or latrevonly = True Then
                ' The entry is kept only when it already is the latest revision of its own root.
                If frmNull.lstFileSorted.Items(i).ToString = GetLatestRevPN(GetPNRoot(frmNull.lstFileSorted.Items(i).ToString)) Then
                    outlist.Items.Add(frmNull.lstFileSorted.Items(i))
                    tstr = frmNull.lstFileSorted.Items(i).ToString
                End If
            Else
                ' Only a repeat of the entry just added is skipped. The same BOM appearing again
                ' later in the list would be added twice.
                If tstr = frmNull.lstFileSorted.Items(i).ToString Then
                    ' if the same file is there a second time, ignore it
                Else
                    outlist.Items.Add(frmNull.lstFileSorted.Items(i))
                    tstr = frmNull.lstFileSorted.Items(i).ToString
                End If
            End If
        Next

        AllWhereUsed = True
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Function

    Public Function RedStrikeThroughHTM(ByRef LineIn As String) As String
        On Error Resume Next
        RedStrikeThroughHTM = "<font color=" & QT & "#FF0000" & QT & "><s>" & LineIn & "</s></font>"
    End Function

    Public Function RedHTM(ByRef LineIn As String) As String
        On Error Resume Next

        RedHTM = "<font color=" & QT & "#FF0000" & QT & ">" & LineIn & "</font>"

    End Function

    Public Function GreenHTM(ByRef LineIn As String) As String
        On Error Resume Next

        GreenHTM = "<font color=" & QT & "#00CC00" & QT & ">" & LineIn & "</font>"

    End Function

    Public Function getPNcost(ByRef tpn As String, ByVal getitemscost As Boolean, ByVal getmins As Boolean) As String
        ' returns minimum costs or latest from price break with nearest qty if getmins false if failed to find supplier
        On Error Resume Next

        Dim supbreaklst As String
        Dim i As Integer
        Dim linein As String
        Dim pbqty As Double
        Dim cost As Double
        Dim othercost As Double
        Dim ttpn As String
        Dim labcost As Double
        Dim mincost As Double

        ttpn = tpn
        getPNcost = "0.00"
        ' Both outputs start at "0.00", so a part with no supplier file and no BOM returns "0.00"
        ' and clears curlabcost.
        curlabcost = "0.00"
        pbqty = 0 ' the price break qty being tested
        cost = 0 ' the total cost
        othercost = 0 ' the total other costs
        labcost = 0
        mincost = 10000000000.0

        ' if multiple files with diffenent revisions, use the file with the latest revision
        If IncludeRev = False Then
            ttpn = GetLatestRevPN(GetPNRoot(ttpn))
        End If

        If File.Exists(DBPath & PNSupplyPath & ConverToDocPN(ttpn) & ".DAT") Then
            ' if the supplier part no file exists then get the price from this file
            supbreaklst = DBPath & PNSupplyPath & ConverToDocPN(ttpn) & ".DAT"
            LoadfiletoList(supbreaklst, frmNull.lstTemp3)
            For i = 0 To frmNull.lstTemp3.Items.Count - 1 ' go through the supplier's list and find the minimum cost
                linein = frmNull.lstTemp3.Items(i).ToString
                ' Column 15 holds the break quantity; column 10 is tried only when column 15 gives
                ' 0.
                pbqty = Val(GetLineArg(linein, 15)) ' tag the break qty
                If pbqty = 0 Then ' if none, try column 10
                    linein = frmNull.lstTemp3.Items(i).ToString
                    pbqty = Val(GetLineArg(linein, 10)) ' tag the break qty
                End If
                linein = frmNull.lstTemp3.Items(i).ToString
                cost = Val(GetLineArg(linein, ADMINISTER)) ' get the nearest break cost
                ' getBOMitemsCost is called here with getitemscost True, but it calls getPNcost
                ' back with False. This keeps the roll-up one level deep; the nested calls load
                ' other files into lstTemp3, so this part's supplier file is loaded again after.
                If getitemscost = True And BOMexists(ttpn) = True And pbqty = 0 Then ' no price break for this bom, get the cost of the bom and continue
                    pbqty = getBOMitemsCost(ttpn, getmins)
                    ' getBOMitemsCost has just set curlabcost to the labour of the BOM's items,
                    ' and that is added to this row's column-16 value.
                    cost = cost + Val(curlabcost)
                    LoadfiletoList(supbreaklst, frmNull.lstTemp3)
                End If
                ' The first row always beats the 10000000000.0 starting value. With getmins False
                ' only that first row is read.
                If cost + pbqty < mincost Then
                    mincost = cost + pbqty
                    othercost = pbqty
                    labcost = cost
                End If
                If getmins = False Then
                    Exit For
                End If
            Next

        Else
            If getitemscost = True And BOMexists(ttpn) = True Then ' no price break for this bom, get the cost of the bom and continue
                othercost = getBOMitemsCost(ttpn, getmins)
                labcost = labcost + Val(curlabcost)
            End If

        End If

        ' Formatted to two decimals, so 12.5 gives "12.50".
        getPNcost = VB6.Format(othercost, "#######0.00")

        curlabcost = VB6.Format(labcost, "#######0.00")

    End Function

    Public Function getBOMitemsCost(ByVal tpn As String, ByVal usemincosts As Boolean) As Double
        ' gets the total cost of a the components of a bom used for assembly costs
        On Error Resume Next

        Dim i As Integer
        Dim ctr As Integer
        Dim pn As String
        Dim startstr As String
        Dim tq As String
        Dim cost As Double
        Dim assemblycost As Double

        ' tempcond.BOM is the file addtocondbom2 writes. It is deleted before costing starts.
        startstr = LocalDataPath & "tempcond.BOM"
        DeleteFile(startstr, False)

        cost = 0
        assemblycost = 0

        frmNull.lstTemp2.Items.Clear()
        frmNull.lstImpBOM.Items.Clear()
        frmNull.lstImpBOM.Items.Add(tpn & TB & "1")


        ' get the costs of all the components in the list
        ctr = 0
' The list lstImpBOM is a work queue: item 0 is tpn with quantity 1, and each sub-assembly with no
' cost of its own is appended below, so the loop runs until every queued assembly has been
' expanded.
dohere:
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()

        startstr = frmNull.lstImpBOM.Items(ctr).ToString
        pn = Trim(GetLineArg(startstr, 1))
        startstr = frmNull.lstImpBOM.Items(ctr).ToString
        tq = Trim(GetLineArg(startstr, 2))

        frmNull.lstPrint.Items.Clear()
        LoadBOMfile(pn, frmNull.lstPrint)

        For i = 0 To frmNull.lstPrint.Items.Count - 1
            startstr = frmNull.lstPrint.Items(i).ToString
            pn = GetLineArg(startstr, 1)
            cost = Val(getPNcost(pn, False, usemincosts))
            ' A sub-assembly with a supplier cost is totalled as a part in lstTemp2 and is not
            ' expanded further.
            If BOMexists(pn) = True And cost = 0 Then
                assemblycost = assemblycost + (Val(tq) * Val(curlabcost))
                ' Quantities multiply down the levels. A sub-assembly queued at 2 whose BOM line
                ' reads 3 queues its part at 6.
                frmNull.lstImpBOM.Items.Add(pn & TB & Trim(Str(Val(tq) * Val(GetLineArg(frmNull.lstPrint.Items(i).ToString, 2)))))
            Else
                frmNull.lstTemp2.Items.Add(pn & TB & Trim(Str(Val(tq) * Val(GetLineArg(frmNull.lstPrint.Items(i).ToString, 2)))))
            End If
        Next

        ctr = ctr + 1
        If ctr < frmNull.lstImpBOM.Items.Count Then
            GoTo dohere
        End If

        ' sum the total costs of all the bom components with a cost
        cost = 0
        For ctr = 0 To frmNull.lstTemp2.Items.Count - 1
            startstr = frmNull.lstTemp2.Items(ctr).ToString
            pn = Trim(GetLineArg(startstr, 1))
            startstr = frmNull.lstTemp2.Items(ctr).ToString
            tq = Trim(GetLineArg(startstr, 2))
            If IsListedPN(pn) = True Then
                cost = cost + (Val(getPNcost(pn, False, usemincosts)) * Val(tq))
                assemblycost = assemblycost + (Val(curlabcost) * Val(tq))
            End If
        Next

        getBOMitemsCost = cost
        ' The assembly labour total goes back to the caller through curlabcost, not through the
        ' return value.
        curlabcost = Trim(Str(assemblycost))

    End Function

    Public Function SetupPrinter(ByRef currentform As Form, ByRef inlist As ListBox) As Boolean
        Dim i As Integer
        Dim pdsp As String
        Dim aprinter As Printing.Compatibility.VB6.Printer
        Dim thisPrinter As New Printing.Compatibility.VB6.Printer
        On Error Resume Next

        Dim PrintDialog1 As New PrintDialog()
        SetupPrinter = False
        PrintDialog1.PrinterSettings.PrinterName = thisPrinter.DeviceName
        PrintDialog1.ShowNetwork = True
        PrintDialog1.AllowCurrentPage = False
        PrintDialog1.AllowPrintToFile = True
        PrintDialog1.AllowSelection = False
        PrintDialog1.AllowSomePages = False
        PrintDialog1.PrintToFile = False
        PrintDialog1.ShowHelp = False
        ' Cancelling returns False and nothing is printed.
        If PrintDialog1.ShowDialog() = Windows.Forms.DialogResult.Cancel Then Exit Function

        pdsp = UCase(PrintDialog1.PrinterSettings.PrinterName)

        ' When no installed printer matches the chosen name, the default printer is kept.
        If UCase(thisPrinter.DeviceName) = pdsp Then
            ' default printer wanted
        Else
            For Each aprinter In Printing.Compatibility.VB6.Printers
                If UCase(aprinter.DeviceName) = pdsp Then
                    ' use this aprinter as the one
                    thisPrinter = aprinter
                End If
            Next
        End If

        thisPrinter.Copies = PrintDialog1.PrinterSettings.Copies
        thisPrinter.Duplex = PrintDialog1.PrinterSettings.Duplex
        ' A fixed-width font keeps the text columns of the list lined up.
        thisPrinter.FontName = "Courier New"
        thisPrinter.FontSize = 10

        For i = 0 To inlist.Items.Count - 1
            thisPrinter.Print(inlist.Items.Item(i))
        Next

        thisPrinter.EndDoc()

        SetupPrinter = True

    End Function

    Public Function foldernameok(ByRef inpath As String) As Boolean
        ' checks to see if the folder name has been used by the system
        On Error Resume Next

        foldernameok = False

        ' The comparison ignores case, so "boms" is refused the same as "BOMS".
        Select Case UCase(inpath)
            Case "PARTS"
                Exit Function
            Case "BOMS"
                Exit Function
            Case "PARTS2"
                Exit Function
            Case "BOMS2"
                Exit Function
            Case "CONFIG"
                Exit Function
            Case "NVTEMP"
                Exit Function
            Case "ECO"
                Exit Function
            Case "ORDERS"
                Exit Function
            Case "TRACKING"
                Exit Function
            Case "PRODCFGS"
                Exit Function
            Case "PRODSKED"
                Exit Function
            Case "SHIPLOG"
                Exit Function
            Case "SUPPLIERS"
                Exit Function
            Case "AUTOTEST"
                Exit Function
            Case "BOMS"
                Exit Function
        End Select

        foldernameok = True

    End Function

    Public Function GetTempFilename(ByRef dirtype As Boolean) As String
        ' returns the first blank temporary file name
        On Error Resume Next

        Dim tfile As String
        Dim ctr As Integer

        ' TempPath ends in a backslash, which is cut off for the existence test.
        If Directory.Exists(DBPath & Microsoft.VisualBasic.Left(TempPath, Len(TempPath) - 1)) = False Then
            My.Computer.FileSystem.CreateDirectory(DBPath & TempPath)
        End If

        ctr = 1
        If dirtype = True Then
            tfile = ddir(DBPath & TempPath & UserName & "~" & Trim(Str(ctr)) & ".*")
            ' Counts up from 1 to the first N with no UserName~N file of any extension. If ~1 and
            ' ~2 exist, ~3 is returned. The name is returned without an extension and no file is
            ' created.
            Do Until tfile = ""
                ctr = ctr + 1
                tfile = ddir(DBPath & TempPath & UserName & "~" & Trim(Str(ctr)) & ".*")
            Loop
        Else
            tfile = fdir(DBPath & TempPath & UserName & "~" & Trim(Str(ctr)) & ".*")
            Do Until tfile = ""
                ctr = ctr + 1
                tfile = fdir(DBPath & TempPath & UserName & "~" & Trim(Str(ctr)) & ".*")
            Loop
        End If

        GetTempFilename = (DBPath & TempPath & UserName & "~" & Trim(Str(ctr)))

    End Function

    Public Function CompletePN(ByRef tkey As String, ByRef trev As String) As String
        On Error Resume Next

        ' No revision is appended when IncludeRev is True or the revision is empty or "No rev".
        ' Otherwise, tkey "ab12", separator "-" and rev "B" give "AB12-B".
        If IncludeRev = True Or trev = "No rev" Or trev = "" Then
            CompletePN = UCase(tkey)
        Else
            CompletePN = UCase(tkey & revsepform & trev)
        End If

    End Function

    Public Function MakeAbsoluteHexDate(ByRef indate As String) As String
        On Error Resume Next

        ' Day of year plus 365 times the year, in hex. Day 40 of year 10 gives 3690, which is
        ' "E6A".
        MakeAbsoluteHexDate = Hex(Val(VB6.Format(indate, "y")) + (365 * Val(VB6.Format(indate, "yyyy"))))

    End Function

    Public Function SearchBomstoList(ByRef cmpkey As String, ByVal cancancel As Boolean) As Boolean
        ' searchs for the cmpkey within all of the saved boms and lists them in lstFileSorted
        On Error Resume Next

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        Dim tkey As String
        Dim pn As String
        Dim index As Integer
        Dim strFile() As String
        Dim ctr As Short

        SearchBomstoList = False

        searchinprogress = True
        frmNull.Show()

        If cancancel = True Then
            frmNull.cmdCancel.Enabled = True
        Else
            frmNull.cmdCancel.Enabled = False
        End If

        frmNull.Text = "Where used"
        frmNull.lblPN.Text = (cmpkey)

        frmNull.File1.Path = (DBPath & BOMPath)
        frmNull.ProgBar.Minimum = 0
        ' The maximum is one more than the file count, so the Value increments made per file never
        ' go past it.
        frmNull.ProgBar.Maximum = My.Computer.FileSystem.GetFiles(DBPath & BOMPath, FileIO.SearchOption.SearchTopLevelOnly, "*.BOM").Count + 1
        frmNull.ProgBar.Value = 0

        frmNull.lstSearch.Items.Clear()
        frmNull.lblBOM.Text = ("...")

        tkey = ConverToDocPN(cmpkey)

        If File.Exists(DBPath & "boms\" & ".BOM") = True Then File.Delete(DBPath & "boms\" & ".BOM")

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        System.Windows.Forms.Application.DoEvents()
        ctr = 0

        For Each foundFile As String In My.Computer.FileSystem.GetFiles(DBPath & BOMPath, FileIO.SearchOption.SearchTopLevelOnly, "*.BOM")

            ' searchinprogress can turn False while DoEvents runs. The search then stops, hides
            ' the form and returns False.
            If searchinprogress = False Then
                frmNull.Visible = False
                Exit Function
            End If

            frmNull.ProgBar.Value = frmNull.ProgBar.Value + 1
            Erase strFile
            strFile = File.ReadAllLines(foundFile)
            For index = 0 To strFile.GetLength(0) - 1
                If tkey = GetLineArg(strFile(index), 1) Then
                    frmNull.lstSearch.Items.Add((UCase(ConverDocToPN(getfilefrompath(GetFileWithoutExtension(foundFile))))))
                    ' Each BOM is listed at most once, however many of its lines match.
                    Exit For
                End If
            Next

            ctr = ctr + 1
            ' DoEvents runs after every 21 files, to keep the form responsive without paying for
            ' it on every file.
            If ctr > 20 Then
                System.Windows.Forms.Application.DoEvents()
                ctr = 0
            End If

        Next

        System.Windows.Forms.Application.DoEvents()

        ' put the sorted list to the new box
        frmNull.lstFileSorted.Items.Clear()
        For index = 0 To frmNull.lstSearch.Items.Count - 1
            pn = frmNull.lstSearch.Items(index).ToString
            ' Only part numbers that pass IsListedPN reach lstFileSorted, which both where-used
            ' functions read.
            If IsListedPN(pn) Then
                frmNull.lstFileSorted.Items.Add(frmNull.lstSearch.Items(index))
            End If
        Next

        SearchBomstoList = True
        System.Windows.Forms.Cursor.Current = Cursors.Default
        System.Windows.Forms.Application.DoEvents()
        searchinprogress = False
        frmNull.Visible = False

    End Function

    Public Function GetOccurancesOf(ByVal inline As String, ByVal incmp As String) As Integer
        ' returns the number of tokens of incmp occured in line
        On Error Resume Next

        Dim tpn As String
        Dim outnum As Integer

        outnum = 0
        tpn = UCase(inline)
        ' The count ignores case. After each match, the search goes on in the text GetRightOf
        ' returns.
        Do Until tpn = ""
            If InStr(tpn, UCase(incmp)) > 0 Then
                outnum = outnum + 1
                tpn = GetRightOf(tpn, UCase(incmp))
            Else
                Exit Do
            End If
        Loop

        GetOccurancesOf = outnum

    End Function

End Module
