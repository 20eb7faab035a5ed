' Exports a multi-level bill of materials for one part, either to an Excel workbook through
' late-bound COM automation or to a delimited text file. ExportMultiLevelBOM writes a heading,
' then walks the BOM tree one level at a time, using list boxes on frmNull as working storage.
' lstBOMs holds the parents of the current level, lstTemp2 collects sub-assemblies for the next
' level, and lstExport gathers one tab-separated row per line item. After the walk, the rows are
' reshaped according to ExportSepRev into sheet cells or delimited text, and the Finally block
' closes Excel and restores the thread culture.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.PowerPacks
Imports System.IO
Partial Module PDM1
    ''' <summary>
    ''' Returns True only when the export reaches its end. Every early exit jumps to label 1 with
    ''' the result still False. delim is used only for the text-file heading and rows; the Excel
    ''' heading uses TB.
    ''' </summary>
    Function ExportMultiLevelBOM(ByVal tkey As String, ByVal tfile As String, ByVal useexcel As Boolean, ByVal verbose As Boolean, ByVal delim As String) As Boolean
        Dim tls, tstr, tdate, ttime As String
        Dim tpa As PARTATTRIB
        Dim tp As String
        ' Starting at False makes GoTo 1 and caught exceptions report failure, and the Finally
        ' block chooses its cleanup path from this value.
        ExportMultiLevelBOM = False

        Dim xlsapp, wb, xlssheet As Object
        Dim mlevel, ii, bb, tidx As Integer
        ' These start as Nothing so the failure cleanup can tell which Excel objects were actually
        ' created, even when an error happens before CreateObject.
        xlsapp = Nothing
        wb = Nothing
        xlssheet = Nothing

        ' The culture is captured before the Excel branch changes it so that both exit paths can
        ' put it back.
        Dim prevcul As Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        Dim rval As MsgBoxResult

        Dim tstr1 As String
        Dim tstr2 As String

        Try
            Cursor.Current = Cursors.WaitCursor
            frmNull.lstExport.Items.Clear()
            If useexcel Then
                tdate = VB.Today()
                ttime = VB.TimeOfDay()
                System.Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")

                'EXCEL EXPORT START
                xlsapp = CreateObject("excel.application")
                ' Val reads the leading number of the version string. Anything below 9 stops the
                ' export, and the failure path then quits the Excel instance already started.
                If Val(xlsapp.Version) < 9 Then
                    MsgBox("Report only works with Excel versions 2000 or later.")
                    GoTo 1
                End If
                wb = xlsapp.Workbooks.Add
                xlssheet = xlsapp.Worksheets(1)

                ' Both branches pass the title first and the column row second; only the variable
                ' names are swapped.
                If ExportSepRev Then
                    tstr = "Multi-level BOM for: " & DisplayPN3(tkey) & ", " & ReturnDescription(tkey)
                    tstr1 = "Level" & TB & "Parent P/N" & TB & "Parent Rev" & TB & "Item P/N" & TB & "Item Rev" & TB & "Status" & TB & "Qty" & TB & "UOM" & TB & "Desc" & TB & "Refs"
                    bb = 0
                    Call AddExcelReportHeading(tstr, tstr1, bb, tdate, ttime, xlssheet)
                Else
                    tstr1 = "Multi-level BOM for: " & DisplayPN3(tkey) & ", " & ReturnDescription(tkey)
                    tstr = "Level" & TB & "Parent P/N" & TB & "Item P/N" & TB & "Status" & TB & "Qty" & TB & "UOM" & TB & "Desc" & TB & "Refs"
                    bb = 0
                    Call AddExcelReportHeading(tstr1, tstr, bb, tdate, ttime, xlssheet)
                End If
            Else
                'EXCEL EXPORT END
                If ExportSepRev Then
                    tstr1 = "Multi-level BOM for: " & DisplayPN3(tkey) & ", " & ReturnDescription(tkey)
                    tstr = "Level" & delim & "Parent P/N" & delim & "Parent Rev" & delim & "Item P/N" & delim & "Item Rev" & delim & "Status" & delim & "Qty" & delim & "UOM" & delim & "Desc" & delim & "Refs"
                    bb = 0
                    Call AddReportHeading(tstr1, frmNull.lstExport, tstr, bb)
                Else
                    tstr1 = "Multi-level BOM for: " & DisplayPN3(tkey) & ", " & ReturnDescription(tkey)
                    tstr = "Level" & delim & "Parent P/N" & delim & "Item P/N" & delim & "Status" & delim & "Qty" & delim & "UOM" & delim & "Desc" & delim & "Refs"
                    bb = 0
                    Call AddReportHeading(tstr1, frmNull.lstExport, tstr, bb)
                End If

                ' The text heading goes to tfile before the tree walk, with False as the last
                ' argument. The data rows are written by the second call after the walk, which
                ' passes True.
                If Not WriteFileListVerbose(tfile, frmNull.lstExport, False) Then
                    GoTo 1
                End If
            End If

            '****************************************************************************  start of batch export
            Cursor.Current = Cursors.WaitCursor
            frmNull.lstBOMs.Items.Clear()
            frmNull.lstBOMs.Items.Add(tkey)
            ' Clearing the list after the heading is written leaves lstExport holding only data
            ' rows, which both the circular check and the output loops depend on.
            frmNull.lstExport.Items.Clear()

            ' The root's direct children are level 1; each pass of the outer loop handles one
            ' level and ends when a level queues no sub-assemblies.
            mlevel = 1
            Do While frmNull.lstBOMs.Items.Count > 0 'start big do
                frmNull.lstTemp2.Items.Clear()
                For ii = 0 To frmNull.lstBOMs.Items.Count - 1
                    tls = frmNull.lstBOMs.Items(ii).ToString
                    ' LoadBOMfile fills lstImpBOM with the lines of parent tls; field 1 of each
                    ' line is the child part number.
                    Call LoadBOMfile(tls, frmNull.lstImpBOM)
                    System.Windows.Forms.Application.DoEvents()
                    Cursor.Current = Cursors.WaitCursor
                    For bb = 0 To frmNull.lstImpBOM.Items.Count - 1
                        tstr = frmNull.lstImpBOM.Items(bb).ToString
                        tpa = GetPartAttribs(GetLineArg(tstr, 1))
                        frmNull.lstTemp4.Items.Clear()

                        'check for circular BOM
                        For tidx = 0 To frmNull.lstExport.Items.Count - 1
                            tstr2 = frmNull.lstExport.Items(tidx).ToString
                            tstr2 = GetLineArg(tstr2, 2)
                            If IsPN(tstr2) Then
                                frmNull.lstTemp4.Items.Add(tstr2)
                            End If
                        Next tidx

                        ' The list is empty only before the first row exists, so the root's first
                        ' child skips the check.
                        If frmNull.lstTemp4.Items.Count > 0 Then
                            'check for circular BOM
                            tidx = CompleteStringInList(frmNull.lstTemp4, tpa.pn, True, 0)
                            If tidx > -1 Then
                                MsgBox("EXPORT ERROR!  Circular BOM detected.  Remove '" & DisplayPN(tpa.pn) & "' from '" & DisplayPN(tls) & "' BOM.")
                                Cursor.Current = Cursors.Default
                                GoTo 1
                            End If
                            'check for circular BOM complete
                        End If

                        ' Row fields are 1 level, 2 parent, 3 child, 4 description, 5 qty, 6 UOM,
                        ' 7 refs, 8 status. The output loops below reorder them through GetLineArg
                        ' indices.
                        frmNull.lstExport.Items.Add(Trim(Str(mlevel)) & TB & tls & TB & tpa.pn & TB & tpa.desc & TB & GetBOMLineQty(tstr) & TB & tpa.uom & TB & AntiBufferText(GetBOMLineRefs(tstr)) & TB & tpa.status)
                        ' Only children with a BOM of their own are queued, so the walk stops at
                        ' leaf parts.
                        If BOMexists(tpa.pn) Then 'add parent number if subassy, too
                            frmNull.lstTemp2.Items.Add(tpa.pn)
                        End If
                    Next
                    System.Windows.Forms.Application.DoEvents()
                Next

                ' The sub-assemblies gathered at this level become the parents for the next pass.
                frmNull.lstBOMs.Items.Clear()
                For ii = 0 To frmNull.lstTemp2.Items.Count - 1
                    frmNull.lstBOMs.Items.Add(frmNull.lstTemp2.Items(ii))
                Next
                mlevel = mlevel + 1
            Loop 'end big do
            If useexcel Then
                For ii = 0 To frmNull.lstExport.Items.Count - 1 'data rows
                    tstr = frmNull.lstExport.Items(ii).ToString
                    ' A leading "~" is removed before the row is split into fields.
                    If VB.Left(tstr, 1) = "~" Then
                        tstr = VB.Right(tstr, Len(tstr) - 1)
                    End If

                    ' Data rows start at sheet row 8, so lstExport item 0 lands in row 8, item 1
                    ' in row 9, and so on.
                    xlssheet.Range("A" & Trim(Str(ii + 8))).Value = GetLineArg(tstr, 1)
                    If ExportSepRev Then
                        ' The text format is set before the value is written so that Excel keeps
                        ' part numbers, revisions and quantities as typed instead of converting
                        ' them.
                        xlssheet.Cells.Range("B" & Trim(Str(ii + 8))).NumberFormat = "@" 'since the document should be set up as explicitly as forced text, don't bother trying to read the formatting
                        ' With ExportSepRev each part number is split into root and revision
                        ' columns; otherwise DisplayPN puts it in one column.
                        xlssheet.Range("B" & Trim(Str(ii + 8))).Value = GetPNRoot(GetLineArg(tstr, 2))
                        xlssheet.Cells.Range("C" & Trim(Str(ii + 8))).NumberFormat = "@"
                        xlssheet.Range("C" & Trim(Str(ii + 8))).Value = GetPNRev(GetLineArg(tstr, 2))

                        xlssheet.Cells.Range("D" & Trim(Str(ii + 8))).NumberFormat = "@"
                        xlssheet.Range("D" & Trim(Str(ii + 8))).Value = GetPNRoot(GetLineArg(tstr, 3))
                        xlssheet.Cells.Range("E" & Trim(Str(ii + 8))).NumberFormat = "@"
                        xlssheet.Range("E" & Trim(Str(ii + 8))).Value = GetPNRev(GetLineArg(tstr, 3))

                        xlssheet.Cells.Range("F" & Trim(Str(ii + 8))).NumberFormat = "@"
                        xlssheet.Range("F" & Trim(Str(ii + 8))).Value = GetLineArg(tstr, 8)

                        xlssheet.Cells.Range("G" & Trim(Str(ii + 8))).NumberFormat = "@"
                        xlssheet.Range("G" & Trim(Str(ii + 8))).Value = FormatBOMqty(GetLineArg(tstr, 5))
                        xlssheet.Range("H" & Trim(Str(ii + 8))).Value = GetLineArg(tstr, 6)
                        xlssheet.Range("I" & Trim(Str(ii + 8))).Value = GetLineArg(tstr, 4)
                        xlssheet.Range("J" & Trim(Str(ii + 8))).Value = GetLineArg(tstr, 7)
                    Else
                        xlssheet.Cells.Range("B" & Trim(Str(ii + 8))).NumberFormat = "@"
                        xlssheet.Range("B" & Trim(Str(ii + 8))).Value = DisplayPN(GetLineArg(tstr, 2))
                        xlssheet.Cells.Range("C" & Trim(Str(ii + 8))).NumberFormat = "@"
                        xlssheet.Range("C" & Trim(Str(ii + 8))).Value = DisplayPN(GetLineArg(tstr, 3))
                        xlssheet.Cells.Range("D" & Trim(Str(ii + 8))).NumberFormat = "@"
                        xlssheet.Range("D" & Trim(Str(ii + 8))).Value = GetLineArg(tstr, 8)
                        xlssheet.Cells.Range("E" & Trim(Str(ii + 8))).NumberFormat = "@"
                        xlssheet.Range("E" & Trim(Str(ii + 8))).Value = FormatBOMqty(GetLineArg(tstr, 5))
                        xlssheet.Range("F" & Trim(Str(ii + 8))).Value = GetLineArg(tstr, 6)
                        xlssheet.Range("G" & Trim(Str(ii + 8))).Value = GetLineArg(tstr, 4)
                        xlssheet.Range("H" & Trim(Str(ii + 8))).Value = GetLineArg(tstr, 7)
                    End If
                    System.Windows.Forms.Application.DoEvents()
                Next ii

                'save the file
                If Val(xlsapp.Version) > 11 Then
                    ' Versions above 11 are given an explicit file format; older versions save
                    ' with their default format.
                    xlssheet.SaveAs(tfile, 56) '56 = xlExcel8
                Else
                    xlssheet.saveas(tfile)
                End If
            Else
                'export to text file
                For ii = 0 To frmNull.lstExport.Items.Count - 1 'data rows
                    ' The text branch rewrites each lstExport item in place, so the list itself
                    ' becomes the file body.
                    tstr = frmNull.lstExport.Items(ii)
                    If VB.Left(tstr, 1) = "~" Then
                        tstr = VB.Right(tstr, Len(tstr) - 1)
                    End If
                    tls = GetLineArg(tstr, 2)
                    tp = GetLineArg(tstr, 3)

                    If ExportSepRev Then
                        tls = GetPNRoot(tls) & TB & GetPNRev(tls)
                        tp = GetPNRoot(tp) & TB & GetPNRev(tp)
                    Else
                        tls = DisplayPN(tls)
                        tp = DisplayPN(tp)
                    End If

                    ' Field order matches the heading: level, parent, item, status, qty, UOM,
                    ' description, refs.
                    tstr = GetLineArg(tstr, 1) & TB & tls & TB & tp & TB & GetLineArg(tstr, 8) & TB & FormatBOMqty(GetLineArg(tstr, 5)) & TB & GetLineArg(tstr, 6) & TB & GetLineArg(tstr, 4) & TB & GetLineArg(tstr, 7)
                    ' ReplaceChars turns the internal tabs into delim before the item is stored
                    ' back at index ii.
                    Call Microsoft.VisualBasic.Compatibility.VB6.Support.SetItemString(frmNull.lstExport, ii, ReplaceChars(tstr, TB, delim))
                    System.Windows.Forms.Application.DoEvents()
                Next ii
                If Not WriteFileListVerbose(tfile, frmNull.lstExport, True) Then
                    GoTo 1
                End If
            End If

            ExportMultiLevelBOM = True
1:
        Catch ex As Exception
            ' Messages containing this error code are not shown, but the result still stays False.
            If InStr(ex.Message, "0x800A03EC") = 0 Then
                MsgBox(ex.Message)
            End If
        Finally
            'turn cursor back on
            Cursor.Current = Cursors.Default
            ' On success Excel is closed only after the save. The culture is reset only in the
            ' Excel branch, which is the only branch that changed it.
            If ExportMultiLevelBOM Then 'show report
                If useexcel Then
                    wb.Close()
                    xlsapp.Caption = "PDMLynx Export" & VB.TimeOfDay()
                    xlsapp.Quit()
                    'reset culture setting
                    System.Threading.Thread.CurrentThread.CurrentCulture = prevcul
                End If
                ' The prompt appears only when verbose is set and the file was actually written.
                If verbose And File.Exists(tfile) Then
                    rval = MsgBox("Open report?", MsgBoxStyle.YesNo)
                    If rval = MsgBoxResult.Yes Then Call LaunchFile(tfile)
                End If
            Else
                ' On failure any workbook or Excel instance already created is closed, and the
                ' culture is restored unconditionally.
                If Not wb Is Nothing Then
                    wb.Close()
                End If
                If Not xlsapp Is Nothing Then
                    xlsapp.Quit()
                End If
                'reset culture setting
                System.Threading.Thread.CurrentThread.CurrentCulture = prevcul
            End If
        End Try
    End Function

End Module
