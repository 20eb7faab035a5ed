' Reads plain-text data files and ListBox contents for a parts database. It formats
' bill-of-materials quantities, fills a grid from a loaded BOM, builds or appends part lists from
' the file DBPath & PartsPath & prefix & ".DAT", and looks up values stored as key-prefixed lines.
' Behaviour depends on module-level settings it reads but never sets: BOMqtyFormat, IncludeRev,
' DBPath, PartsPath and minpnlen. LoadPartFile also uses frmNull.lstTemp3 as a shared scratch
' list. LoadBOMtoGridData calls FormatBOMqty once per grid row, and LoadBoolParam is built on
' LoadStrParam.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging

Partial Module PDM1
    '---------------------
    Public Function FormatBOMqty(ByVal inqty As String) As String
        On Error Resume Next
        ' s1 is returned unchanged only when inqty trims to empty; on every other path it is
        ' overwritten, so whatever GetLeftOf gives never reaches a non-blank result.
        Dim s1 As String = "" 'start with prefix---------------
        Dim spc As String
        Dim sresult As String
        Dim qtyval As Double
        If InStr(inqty, " ") > 0 Then
            spc = " "
            s1 = GetLeftOf(inqty, spc)
        End If
        If Trim(inqty) = "" Then Return s1
        ' Val reads only the leading numeric text, so "2 EA" gives 2 and text with no leading
        ' number gives 0.
        qtyval = Val(inqty)
        If BOMqtyFormat = "No Numeric formatting" Then 'just trim
            ' Str puts a leading space before non-negative numbers, which is why each Str result
            ' is trimmed.
            s1 = Trim(Str(Val(inqty)))
            Return s1
        End If
        If BOMqtyFormat = "1 (integer only)" Then 'integer part only
            ' Int rounds toward negative infinity, so "3.7" gives "3" but "-1.5" gives "-2".
            s1 = Trim(Str(Int(Val(inqty))))
            Return s1
        End If
        If BOMqtyFormat = "1.0" Then 'format one decimal place
            s1 = Format(qtyval, "0.0")
            Return s1
        End If
        If BOMqtyFormat = "1.00" Then 'format two decimal places
            ' For example, "2.5" with the "1.00" setting becomes "2.50"; Format also rounds extra
            ' digits to the chosen number of places.
            s1 = Format(qtyval, "0.00")
            Return s1
        End If
        If BOMqtyFormat = "1.000" Then 'format three decimal places
            s1 = Format(qtyval, "0.000")
            Return s1
        End If
        If BOMqtyFormat = "1.0000" Then 'format four decimal places
            s1 = Format(qtyval, "0.0000")
            Return s1
        End If
        If BOMqtyFormat = "1.00000" Then 'format five decimal places
            s1 = Format(qtyval, "0.00000")
            Return s1
        End If
        If BOMqtyFormat = "1.000000" Then 'format six decimal places
            s1 = Format(qtyval, "0.000000")
            Return s1
        Else 'no formatting
            s1 = Trim(Str(Val(inqty)))
        End If
        Return s1
    End Function
    '---------------------------------------------------
    Public Function LoadBOMtoGridData(ByRef bomtoload As String, ByRef ingrid As DataGridView, ByRef inlist As ListBox) As String
        ' With Resume Next, a failing step is skipped rather than aborting, so the cursor is still
        ' restored at the end.
        On Error Resume Next
        Dim i As Integer
        Dim cprefix As String
        Dim s1 As String
        Dim cfound(7) As Object
        Dim templn As String
        Dim partdata As PARTATTRIB
        Dim qty As String
        Dim qtyd As String
        Dim desc As String
        Cursor.Current = Cursors.WaitCursor
        ingrid.Rows.Clear()
        ' bomtoload is ByRef, so this trimming also changes the caller's variable.
        If InStr(bomtoload, TB) > 0 Then bomtoload = GetLeftOf(bomtoload, TB)
        LoadBOMfile(bomtoload, inlist)
        For i = 0 To inlist.Items.Count - 1
            templn = inlist.Items.Item(i).ToString
            cprefix = GetLineArg(templn, 1)
            ' Only lines whose first field passes IsPN become grid rows; any other line in the
            ' loaded list is ignored.
            If IsPN(cprefix) Then
                qtyd = GetLineArg(templn, 2)
                desc = GetLineArg(templn, 3)
                partdata = GetPartAttribs(cprefix)
                ' The row number is 1-based and counts only rows added, so skipped lines leave no
                ' gaps.
                cfound(0) = Trim(Str(ingrid.Rows.Count + 1))
                cfound(1) = GetGridItemIcon(cprefix)
                cfound(2) = DisplayPN(cprefix)
                ' The quantity is formatted under the current BOMqtyFormat and then joined to the
                ' part's unit of measure with a space.
                cfound(3) = FormatBOMqty(qtyd) & " " & partdata.uom
                cfound(4) = partdata.desc
                cfound(5) = desc
                cfound(6) = cprefix
                ingrid.Rows.Add(cfound)
                ' Columns 2 to 5 of the new row all take the colour that GetStatColor returns for
                ' the part's status; column 2 is set first because the others copy from it.
                ingrid(2, ingrid.Rows.Count - 1).Style.BackColor = GetStatColor(partdata.status)
                ingrid(3, ingrid.Rows.Count - 1).Style.BackColor = ingrid(2, ingrid.Rows.Count - 1).Style.BackColor
                ingrid(4, ingrid.Rows.Count - 1).Style.BackColor = ingrid(2, ingrid.Rows.Count - 1).Style.BackColor
                ingrid(5, ingrid.Rows.Count - 1).Style.BackColor = ingrid(2, ingrid.Rows.Count - 1).Style.BackColor
            End If
        Next
        ' The returned caption is built from the BOM key itself, not from any row, so it is
        ' produced even when no rows were added.
        s1 = DisplayPN2(bomtoload) & ", " & ReturnDescription(bomtoload)
        ' Clears the grid's default selection of the first row, leaving nothing selected after
        ' loading.
        If ingrid.SelectedRows.Count > 0 Then
            ingrid.SelectedRows(0).Selected = False
        End If
        Cursor.Current = Cursors.Default
        Return s1
    End Function
    '---------------------------------------------------
    'this loads the list of parts for a batch load
    Public Sub LoadPartFile(ByRef Prefix As String, ByRef inctl As ListBox, ByVal pnonly As Boolean)
        Dim s1 As String
        On Error Resume Next
        ' The target list is cleared before the read, so if the file cannot be loaded the caller
        ' gets an empty list.
        inctl.Items.Clear()
        s1 = DBPath & PartsPath & Prefix & ".DAT"
        If LoadfiletoList(s1, frmNull.lstTemp3) Then
            If pnonly Then 'just get the document files
                Dim i As Integer
                For i = 0 To frmNull.lstTemp3.Items.Count - 1
                    s1 = frmNull.lstTemp3.Items.Item(i).ToString
                    ' Lines no longer than minpnlen, or lacking the TB separator, are skipped in
                    ' both modes.
                    If Len(s1) > minpnlen And InStr(s1, TB) > 0 Then
                        inctl.Items.Add(ConverDocToPN(GetLeftOf(s1, TB)))
                    End If
                Next
            Else 'load doc and rev
                Dim i As Integer
                For i = 0 To frmNull.lstTemp3.Items.Count - 1
                    s1 = frmNull.lstTemp3.Items.Item(i).ToString
                    If Len(s1) > minpnlen And InStr(s1, TB) > 0 Then
                        ' In full mode the converted first field is rejoined with the rest of the
                        ' line, so only the leading document field is rewritten.
                        inctl.Items.Add(ConverDocToPN(GetLeftOf(s1, TB)) & TB & GetRightOf(s1, TB))
                    End If
                Next
            End If
        End If
    End Sub
    '---------------------------------------------------
    'this appends the list of mpls to a batch list
    Public Function LoadMPLfileAppend(ByRef prfx As String, ByRef inctl As ListBox) As Boolean
        Dim s1 As String
        ' Unlike LoadPartFile, the list is not cleared; lines are appended to what inctl already
        ' holds.
        LoadMPLfileAppend = False
        If Not (System.IO.File.Exists(DBPath & PartsPath & prfx & ".DAT")) Then
            Exit Function
        End If
        Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(DBPath & PartsPath & prfx & ".DAT")
            Try
                Do Until MyReader.EndOfData
                    inctl.Items.Add(ConvertPartDataLine(MyReader.ReadLine()))
                Loop
            Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                ' Lines added before a MalformedLineException stay in the list even though False
                ' is returned.
                LoadMPLfileAppend = False
                Exit Function
            End Try
        End Using
        LoadMPLfileAppend = True
    End Function
    '---------------------------------------------------
    'this appends the list of parts to a batch list
    Public Function LoadPartfileAppend(ByRef prfx As String, ByRef inctl As ListBox, ByVal pnonly As Boolean) As Boolean
        Dim s1 As String
        Dim templn As String
        LoadPartfileAppend = False
        If Not (System.IO.File.Exists(DBPath & PartsPath & prfx & ".DAT")) Then
            Exit Function
        End If
        Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(DBPath & PartsPath & prfx & ".DAT")
            If Not pnonly Then
                Try
                    Do Until MyReader.EndOfData
                        templn = ConvertPartDataLine(MyReader.ReadLine())
                        If Not IncludeRev Then
                            ' When IncludeRev is off, a line is dropped unless its first field
                            ' equals the latest revision found for that part's root, so only one
                            ' revision per part is appended.
                            If GetLineArg(templn, 1) <> GetLatestRevPN(GetPNRoot(GetLineArg(templn, 1))) Then templn = ""
                        End If
                        If templn <> "" Then inctl.Items.Add(templn)
                    Loop
                Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                    LoadPartfileAppend = False
                    Exit Function
                End Try
            Else
                Try
                    Do Until MyReader.EndOfData
                        s1 = MyReader.ReadLine()
                        ' In part-number-only mode only the first field is kept, after conversion,
                        ' and it is the value compared against the latest revision.
                        templn = ConverDocToPN(GetLineArg(s1, 1))
                        If Not IncludeRev Then
                            If templn <> GetLatestRevPN(GetPNRoot(templn)) Then templn = ""
                        End If
                        ' Blank results are skipped, which is also how the revision filter removes
                        ' a line.
                        If templn <> "" Then inctl.Items.Add(templn)
                    Loop
                Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                    LoadPartfileAppend = False
                    Exit Function
                End Try
            End If
        End Using
        LoadPartfileAppend = True
    End Function
    '---------------------------------------------------
    'this appends the list of parts to a batch list
    Public Function LoadPartfileAppendAllRevs(ByRef prfx As String, ByRef inctl As ListBox, ByVal pnonly As Boolean) As Boolean
        Dim s1 As String
        LoadPartfileAppendAllRevs = False
        If Not (System.IO.File.Exists(DBPath & PartsPath & prfx & ".DAT")) Then
            Exit Function
        End If
        Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(DBPath & PartsPath & prfx & ".DAT")
            If Not pnonly Then
                Try
                    Do Until MyReader.EndOfData
                        inctl.Items.Add(ConvertPartDataLine(MyReader.ReadLine()))
                    Loop
                Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                    LoadPartfileAppendAllRevs = False
                    Exit Function
                End Try
            Else
                Try
                    Do Until MyReader.EndOfData
                        inctl.Items.Add(ConverDocToPN(GetLineArg(MyReader.ReadLine(), 1)))
                    Loop
                Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                    LoadPartfileAppendAllRevs = False
                    Exit Function
                End Try
            End If
        End Using
        LoadPartfileAppendAllRevs = True
    End Function
    '---------------------------------------------------
    Public Function getfirstline(ByRef infile As String) As String
        Dim templn As String
        ' Returns "" when the file is missing, when every line is empty, or on a
        ' MalformedLineException.
        getfirstline = ""
        If Not (System.IO.File.Exists(infile)) Then
            Exit Function
        End If
        Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(infile)
            Try
                Do Until MyReader.EndOfData
                    templn = MyReader.ReadLine()
                    ' Only zero-length lines are skipped, so a line of spaces counts as the first
                    ' line.
                    If Len(templn) > 0 Then Return templn
                Loop
            Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
            End Try
        End Using
        Return ""
    End Function
    '---------------------------------------------------
    Public Function Loadfilterfile(ByRef infile As String, ByRef inctl As ListBox, ByRef filterstr As String) As Boolean
        Dim linein As String
        ' The list is cleared even when the file turns out to be missing.
        inctl.Items.Clear()
        Loadfilterfile = False
        If Not (System.IO.File.Exists(infile)) Then
            Exit Function
        End If
        Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(infile)
            Try
                Do Until MyReader.EndOfData
                    linein = MyReader.ReadLine()
                    ' InStr returns 1 for an empty search string, so an empty filterstr adds every
                    ' line.
                    If InStr(linein, filterstr) > 0 Then
                        inctl.Items.Add(linein)
                    End If
                Loop
            Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                Exit Function
            End Try
        End Using
        Loadfilterfile = True
    End Function
    '---------------------------------------------------
    Public Function LoadIntParam(ByRef keytext As String, ByRef inlist As ListBox) As Short
        On Error Resume Next
        Dim i As Integer
        ' Stays 0 when no item matches; Val also gives 0 for non-numeric text.
        LoadIntParam = 0
        For i = 0 To inlist.Items.Count - 1
            ' The item must be strictly longer than the key, so a key with no value after it is
            ' not a match.
            If Len(inlist.Items.Item(i)) > Len(keytext) And Left(inlist.Items.Item(i).ToString, Len(keytext)) = keytext Then
                ' For example, key "WIDTH=" and item "WIDTH=12" give 12; a value too large for
                ' Short raises an overflow that Resume Next skips, so 0 is returned.
                LoadIntParam = Val(Right(inlist.Items.Item(i).ToString, Len(inlist.Items.Item(i)) - Len(keytext)))
                Exit Function
            End If
        Next
    End Function
    '---------------------------------------------------
    Public Function LoadStrParam(ByRef keytext As String, ByRef inlist As ListBox) As String
        On Error Resume Next
        Dim i As Integer
        Dim strvalue As String
        Dim templn As String
        LoadStrParam = ""
        For i = 0 To inlist.Items.Count - 1
            templn = inlist.Items.Item(i).ToString
            ' Unlike LoadIntParam, an item equal to the key alone matches, and the search stops
            ' there.
            If Len(templn) >= Len(keytext) And Left(templn, Len(keytext)) = keytext Then
                strvalue = Trim(GetRightOf(templn, keytext))
                ' An empty or all-space value leaves the result as "" without searching later
                ' items for the same key.
                If Len(strvalue) > 0 Then LoadStrParam = strvalue
                Exit Function
            End If
        Next
    End Function
    '---------------------------------------------------
    Public Function LoadBoolParam(ByRef keytext As String, ByRef inlist As ListBox, Optional ByVal TrueDefault As Boolean = False) As Boolean
        On Error Resume Next
        If TrueDefault Then
            LoadBoolParam = True
            ' With TrueDefault, only an exact "N" gives False; a missing key or any other value
            ' gives True.
            If LoadStrParam(keytext, inlist) = "N" Then LoadBoolParam = False
        Else
            LoadBoolParam = False
            ' Without TrueDefault, only an exact "Y" gives True.
            If LoadStrParam(keytext, inlist) = "Y" Then LoadBoolParam = True
        End If
    End Function
    '---------------------------------------------------------------------
    Public Function LoadStrPassParam(ByRef keytext As String, ByRef inlist As ListBox) As String
        On Error Resume Next
        Dim i As Integer
        Dim cvalue As String
        Dim templn As String
        LoadStrPassParam = ""
        For i = 0 To inlist.Items.Count - 1
            ' Each item is passed through GetPassLine before the key is compared, so both the key
            ' and the value are read from its output.
            templn = GetPassLine(inlist.Items.Item(i).ToString)
            If Len(templn) >= Len(keytext) And Left(templn, Len(keytext)) = keytext Then
                cvalue = Trim(GetRightOf(templn, keytext))
                If Len(cvalue) > 0 Then LoadStrPassParam = cvalue
                Exit Function
            End If
        Next
    End Function
    '---------------------------------------------------------------------
    Public Function LoadFileStrParam(ByRef keytext As String, ByRef infile As String) As String
        Dim cvalue As String
        Dim templn As String
        LoadFileStrParam = ""
        If Not (System.IO.File.Exists(infile)) Then
            Exit Function
        End If
        Using MyReader As New Microsoft.VisualBasic.FileIO.TextFieldParser(infile)
            Try
                Do Until MyReader.EndOfData
                    templn = MyReader.ReadLine()
                    If Len(templn) > 0 Then
                        ' The key match ignores case here, unlike the ListBox lookups above; a
                        ' line shorter than the key cannot match.
                        If UCase(keytext) = UCase(Left(templn, Len(keytext))) Then
                            ' The value is returned untrimmed, and the first matching line wins;
                            ' the result stays "" when nothing matches or the file is missing.
                            Return GetRightOf(templn, keytext)
                        End If
                    End If
                Loop
            Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
            End Try
        End Using
    End Function
    '---------------------------------------------------------------------
End Module
