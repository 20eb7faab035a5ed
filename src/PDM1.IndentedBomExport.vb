' Builds an indented multi-level bill of materials for one part and writes it either to an Excel
' workbook or to a delimited text file. The top-level BOM lines are loaded into frmNull.lstExport,
' then child BOMs are repeatedly inserted below their parent lines until no line has an unexpanded
' BOM, checking each new child against its chain of ancestors to catch circular BOMs. The finished
' list is then written out row by row. The thread culture is set to en-US while Excel is in use
' and restored in Finally.
Imports System.IO
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module PDM1

#Region "Export methods"

    ''' <summary>
    ''' Returns True only when the whole export and save succeed. Any early Exit Try leaves it
    ''' False, and Finally then closes Excel without the open-report prompt.
    ''' </summary>
    Function ExportIndentedBOM(ByVal tkey As String, ByVal tfile As String, ByVal useexcel As Boolean, ByVal verbose As Boolean, ByVal delim As String) As Boolean
        'exports the indented BOM of tkey to tfile
        Dim ok, ok2 As Boolean
        Dim bomkey, e, w, sql, datex, timex As String
        Dim curlevel, rlevel, nextlevel, rpos As Integer
        'declare Excel objects
        Dim xlapp As Object = Nothing
        Dim xlbook As Object = Nothing
        Dim xlwsheet As Object = Nothing
        Dim chartPosition As Integer
        Dim pn, status, qty, refs As String
        Dim bomattribs As PARTATTRIB
        Dim jmp As Integer
        Dim co As System.Globalization.CultureInfo

        ok = False
        ' The caller's culture is saved here so every exit path through Finally can restore it.
        co = Threading.Thread.CurrentThread.CurrentCulture
        Try
            Cursor.Current = Cursors.WaitCursor

            If useexcel Then
                'export the indented BOM to Excel
                datex = Today
                timex = TimeOfDay
                ' datex and timex were converted to strings on the lines above, so they keep the
                ' user's culture; only later Excel work runs under en-US.
                Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")

                xlapp = CreateObject("excel.application")
                'check for excel version compatibility
                If Val(xlapp.Version) < 9 Then
                    MsgBox("Report only works with Excel versions 2000 or later.", MsgBoxStyle.OkOnly)
                    Exit Try
                End If
                xlbook = xlapp.Workbooks.Add
                xlwsheet = xlapp.Worksheets(1)
                'if separated revs are being used, include separate rev column in export
                If ExportSepRev Then
                    ' Both branches build the same title and differ only in whether the header row
                    ' has a separate Rev column. The row data later must match that column count.
                    e = "Indented BOM for: " & DisplayPN3(tkey) & ", " & ReturnDescription(tkey)
                    w = "Item" & TB & "P/N" & TB & "Rev" & TB & "Status" & TB _
                            & "Qty" & TB & "UOM" & TB & "Desc" & TB & "Refs"
                    AddExcelReportHeading(e, w, 0, datex, timex, xlwsheet)
                Else
                    e = "Indented BOM for: " & DisplayPN3(tkey) & ", " & ReturnDescription(tkey)
                    w = "Item" & TB & "P/N" & TB & "Status" & TB _
                            & "Qty" & TB & "UOM" & TB & "Desc" & TB & "Refs"
                    AddExcelReportHeading(e, w, 0, datex, timex, xlwsheet)
                End If
            Else
                If ExportSepRev Then
                    e = "Indented BOM for: " & DisplayPN3(tkey) & ", " & ReturnDescription(tkey)
                    w = "Item" & delim & "P/N" & delim & "Rev" & delim & "Status" & delim _
                            & "Qty" & delim & "UOM" & delim & "Desc" & delim & "Refs"
                    ' Heading lines go into lstExport and are written to tfile now, with the flag
                    ' False. The list is then cleared for the body, which is written later with
                    ' the flag True.
                    AddReportHeading(e, frmNull.lstExport, w, 0)
                Else
                    e = "Indented BOM for: " & DisplayPN3(tkey) & ", " & ReturnDescription(tkey)
                    w = "Item" & delim & "P/N" & delim & "Status" & delim _
                            & "Qty" & delim & "UOM" & delim & "Desc" & delim & "Refs"
                    AddReportHeading(e, frmNull.lstExport, w, 0)
                End If

                If Not WriteFileListVerbose(tfile, frmNull.lstExport, False) Then Exit Try
            End If

            Cursor.Current = Cursors.WaitCursor
            frmNull.lstExport.Items.Clear()

            ' Each working line has the form level, item number, P/N, qty, refs, status, separated
            ' by tabs. Top-level lines get level 0 and item numbers counting from 1.
            nextlevel = 1
            For Each w In GetBOMItems(tkey)
                pn = GetLineArg(w, 1)
                bomattribs = GetPartAttribs(pn)
                ' When the second field contains a space, only the text before the first space is
                ' kept as the quantity.
                If InStr(GetLineArg(w, 2), " ") > 0 Then
                    frmNull.lstExport.Items.Add("0" & TB & VB.Trim(Str(nextlevel)) & _
                                TB & GetLineArg(w, 1) & TB & GetLeftOf(GetLineArg(w, 2), " ") & TB & GetLineArg(w, 3) & _
                                TB & bomattribs.status)
                Else
                    frmNull.lstExport.Items.Add("0" & TB & VB.Trim(Str(nextlevel)) & _
                                TB & GetLineArg(w, 1) & TB & GetLineArg(w, 2) & TB & GetLineArg(w, 3) & _
                                TB & bomattribs.status)
                End If

                nextlevel = nextlevel + 1
            Next w

            ' Each pass scans from the top for lines not yet marked with "~" and marks each one it
            ' reaches. When a marked line has its own BOM, its children are inserted directly
            ' below it and the scan restarts. The loop ends on a pass that expands nothing, so
            ' every line ends up marked.
            Do
                ok2 = False

                For j As Integer = 0 To frmNull.lstExport.Items.Count - 1
                    w = frmNull.lstExport.Items(j).ToString

                    If Not Left(w, 1) = "~" Then
                        bomkey = GetLineArg(w, 3)
                        VB6.SetItemString(frmNull.lstExport, j, "~" & w)
                        ' The level read here is the parent's level. Its children are written one
                        ' level deeper, with item numbers restarting at 1.
                        rlevel = Val(GetLineArg(w, 1))
                        If BOMexists(bomkey) Then
                            LoadBOMfile(bomkey, frmNull.lstTemp5)
                            nextlevel = 1
                            ok2 = True
                            For k As Integer = 0 To frmNull.lstTemp5.Items.Count - 1
                                e = frmNull.lstTemp5.Items(k).ToString
                                pn = GetLineArg(e, 1)
                                qty = GetLineArg(e, 2)
                                refs = GetLineArg(e, 3)
                                bomattribs = GetPartAttribs(pn)
                                status = bomattribs.status
                                ' curlevel starts one above the parent's level, so the first match
                                ' in the upward walk is the parent line itself.
                                curlevel = rlevel + 1
                                frmNull.lstTemp4.Items.Clear()

                                ' Walks upward from the parent and collects one P/N per level
                                ' until a level-0 line is reached. Example: a child of B, where B
                                ' is level 1 under top-level A, collects B and then A.
                                For jmp = j To 0 Step -1
                                    sql = frmNull.lstExport.Items(jmp).ToString
                                    If Left(sql, 1) = "~" Then sql = Right(sql, Len(sql) - 1)
                                    chartPosition = CInt(Val(GetLineArg(sql, 1)))
                                    If chartPosition = curlevel - 1 Then
                                        sql = GetLineArg(sql, 3)
                                        If IsPN(sql) Then frmNull.lstTemp4.Items.Add(sql)
                                        If chartPosition = 0 Then Exit For
                                        curlevel = curlevel - 1
                                    End If
                                Next jmp

                                If frmNull.lstTemp4.Items.Count > 0 Then
                                    ' A match means the child already appears among its own
                                    ' ancestors. For example, if B's BOM lists A, expanding B
                                    ' under A finds A, and the export stops with ok still False.
                                    rpos = CompleteStringInList(frmNull.lstTemp4, pn, True, 0)
                                    If rpos > -1 Then
                                        MsgBox("EXPORT ERROR!  Circular BOM detected.  Remove '" _
                                               & DisplayPN(pn) & "' from '" & DisplayPN(bomkey) & _
                                               "' BOM.")
                                        Exit Try
                                    End If
                                End If

                                ' Child k goes to position j+k+1, so the children sit in BOM order
                                ' right after the parent and ahead of any following siblings.
                                frmNull.lstExport.Items.Insert(j + k + 1, Trim(Str(rlevel + 1)) & TB & _
                                         Trim(Str(nextlevel)) & TB & pn & TB & qty & TB & refs & TB & _
                                         status)
                                nextlevel = nextlevel + 1
                            Next k
                            ' The scan restarts because the inserts shifted every index after j.
                            Exit For
                        End If
                    End If
                    Application.DoEvents()
                Next j

                If Not ok2 Then Exit Do
                Cursor.Current = Cursors.WaitCursor
            Loop

            If useexcel Then
                For k As Integer = 0 To frmNull.lstExport.Items.Count - 1
                    w = frmNull.lstExport.Items(k).ToString
                    If Left(w, 1) = "~" Then w = Right(w, Len(w) - 1)
                    ' The level picks the starting column letter, 65 being "A": level 0 starts in
                    ' A and level 2 in C. So deeper items shift right, and the remaining fields
                    ' fill the next columns.
                    chartPosition = CInt(Val(GetLeftOf(w, TB)) + 65)
                    w = GetRightOf(w, TB)
                    pn = GetLineArg(w, 2)
                    bomattribs = GetPartAttribs(pn)
                    ' Body rows start at row 8 below the heading, so list item k goes to row k+8.
                    xlwsheet.Range(Chr(chartPosition) & Trim(Str(k + 8))).Value = GetLineArg(w, 1)
                    chartPosition = chartPosition + 1
                    If ExportSepRev Then
                        ' Text format is set before writing so that P/N, rev, status and qty
                        ' values are not reinterpreted as numbers.
                        xlwsheet.Range(Chr(chartPosition) & Trim(Str(k + 8))).NumberFormat = "@"
                        xlwsheet.Range(Chr(chartPosition) & Trim(Str(k + 8))).Value = GetPNRoot(pn)
                        chartPosition = chartPosition + 1
                        xlwsheet.Range(Chr(chartPosition) & Trim(Str(k + 8))).NumberFormat = "@"
                        xlwsheet.Range(Chr(chartPosition) & Trim(Str(k + 8))).Value = GetPNRev(pn)
                    Else
                        xlwsheet.Cells.Range(Chr(chartPosition) & Trim(Str(k + 8))).NumberFormat = "@"
                        xlwsheet.Range(Chr(chartPosition) & Trim(Str(k + 8))).Value = DisplayPN(pn)
                    End If
                    chartPosition = chartPosition + 1
                    xlwsheet.Range(Chr(chartPosition) & Trim(Str(k + 8))).NumberFormat = "@"
                    xlwsheet.Range(Chr(chartPosition) & Trim(Str(k + 8))).Value = bomattribs.status
                    chartPosition = chartPosition + 1
                    xlwsheet.Range(Chr(chartPosition) & Trim(Str(k + 8))).NumberFormat = "@"
                    xlwsheet.Range(Chr(chartPosition) & Trim(Str(k + 8))).Value = FormatBOMqty(GetLineArg(w, 3))
                    chartPosition = chartPosition + 1
                    xlwsheet.Range(Chr(chartPosition) & Trim(Str(k + 8))).Value = bomattribs.uom
                    chartPosition = chartPosition + 1
                    xlwsheet.Range(Chr(chartPosition) & Trim(Str(k + 8))).Value = bomattribs.desc
                    chartPosition = chartPosition + 1
                    xlwsheet.Range(Chr(chartPosition) & Trim(Str(k + 8))).Value = GetLineArg(w, 4)
                    Application.DoEvents()
                Next k

                ' For Excel versions above 11, SaveAs is given an explicit file format argument.
                ' Older versions use the default format.
                If Val(xlapp.Version) > 11 Then
                    xlwsheet.SaveAs(tfile, 56)
                Else
                    xlwsheet.saveas(tfile)
                End If
            Else
                For k As Integer = 0 To frmNull.lstExport.Items.Count - 1
                    w = frmNull.lstExport.Items(k).ToString
                    If Left(w, 1) = "~" Then w = Right(w, Len(w) - 1)
                    ' In the text file the level becomes a run of delimiters in front of the row.
                    ' For example, level 2 with a comma delimiter gives two leading commas.
                    chartPosition = CInt(Val(GetLeftOf(w, TB)))
                    w = GetRightOf(w, TB)
                    pn = GetLineArg(w, 2)
                    bomattribs = GetPartAttribs(pn)
                    If ExportSepRev Then
                        pn = GetPNRoot(pn) & TB & GetPNRev(pn)
                    Else
                        pn = DisplayPN(pn)
                    End If
                    w = GetLineArg(w, 1) & TB & pn & TB & bomattribs.status & TB & _
                            FormatBOMqty(GetLineArg(w, 3)) & TB & bomattribs.uom & TB & _
                            bomattribs.desc & TB & GetLineArg(w, 4)
                    ' Tabs inside the row are replaced with the chosen delimiter so the indent and
                    ' the fields use one separator.
                    VB6.SetItemString(frmNull.lstExport, k, New String(CChar(delim), chartPosition) & ReplaceChars(w, TB, delim))
                    Application.DoEvents()
                Next k
                If Not WriteFileListVerbose(tfile, frmNull.lstExport, True) Then Exit Try
            End If

            ok = True

        Catch ex As Exception
            ' Errors whose message contains this code are not shown to the user, but the export
            ' still counts as failed.
            If InStr(ex.Message, "0x800A03EC") = 0 Then
                MsgBox(ex.Message)
            End If

        Finally
            Cursor.Current = Cursors.Default

            ' On success the workbook is closed and Excel quits. The open prompt appears only when
            ' verbose is set and the target file exists.
            If ok Then
                If useexcel Then
                    xlbook.Close()
                    xlapp.Caption = "PDMLynx Export" & TimeOfDay()
                    xlapp.Quit()
                    Threading.Thread.CurrentThread.CurrentCulture = co
                End If
                If verbose And File.Exists(tfile) Then
                    If MsgBox("Open report?", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then LaunchFile(tfile)
                End If
            Else
                ' On failure either Excel object may still be Nothing, because the error could
                ' come before it was created. The culture is restored here whichever mode was
                ' used.
                If Not xlbook Is Nothing Then xlbook.Close()
                If Not xlapp Is Nothing Then xlapp.Quit()
                Threading.Thread.CurrentThread.CurrentCulture = co
            End If
        End Try

        Return ok
    End Function

#End Region

End Module
