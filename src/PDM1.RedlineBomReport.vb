' Expands a start and end part number into the list of part numbers between them, and builds an
' HTML redline report comparing two BOMs. GetPNRangeList walks an ordered prefix list, then reads
' each prefix's part file and fills the caller's ListBox. MakeRedlineBOM loads the previous and
' new BOMs, tags every part line with a four-character change code and renders those tags as
' coloured HTML lines. It then writes TEMPBOM.HTM and opens it, with RedlineBOMRptScreenHeader
' supplying the header between the HTML preamble and the item rows. Hidden ListBoxes on frmNull
' serve as shared scratch storage, so these routines overwrite those lists each time they run.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility


Partial Module PDM1


    Public Sub GetPNRangeList(ByVal startpn As String, ByVal endpn As String, ByVal outlist As System.Windows.Forms.ListBox, ByVal asdocpns As Boolean)
        ' Errors are not raised here: a failing step is skipped and execution carries on with
        ' whatever the lists already hold.
        On Error Resume Next
        Dim sResp As MsgBoxResult
        Dim i As Integer
        Dim iCom As Integer
        Dim startcom As String
        Dim endcom As String
        Dim tPN As String
        Dim tEndPN As String

        outlist.Items.Clear()
        LoadfiletoList(DBPath & "parts\rennenia.PRF", frmNull.lstPRF)
        ' Each line of the prefix file is cut down to its first field, so lstPRF ends up holding
        ' bare prefix codes in file order. That order decides which prefixes lie between the start
        ' and the end.
        For i = 0 To frmNull.lstPRF.Items.Count - 1
            frmNull.lstPRF.Items.Item(i) = GetLineArg(frmNull.lstPRF.Items(i).ToString, 1)
        Next i

        tPN = UCase(startpn)
        startcom = UCase(tPN)
        startcom = GetPNPrfx(startcom)
        tEndPN = UCase(endpn)
        endcom = GetPNPrfx(tEndPN)

        If startcom = "" Or endcom = "" Then
            MsgBox("Part number range undeterminable.  Invalid P/N prefix.")
            Exit Sub
        End If

        If StringInList(frmNull.lstPRF, startcom, True, 0) = -1 Then
            MsgBox("Prefix '" & startcom & "' not found.")
            Exit Sub
        Else
            If StringInList(frmNull.lstPRF, endcom, True, 0) = -1 Then
                MsgBox("Prefix '" & endcom & "' not found.")
                Exit Sub
            End If
        End If

        ' The range is judged by position in lstPRF, not alphabetically. With lstPRF = [ABC, DEF,
        ' GHI], a start prefix of DEF (index 1) and an end prefix of ABC (index 0) give 0 < 1, so
        ' the range is rejected.
        If StringInList(frmNull.lstPRF, endcom, True, 0) < StringInList(frmNull.lstPRF, startcom, True, 0) Then
            MsgBox("Part number range undeterminable.  Ending prefix comes before Starting prefix.")
            Exit Sub
        End If

        frmNull.lstTemp4.Items.Clear()
        ' lstTemp4 receives the slice of prefixes from start to end inclusive. A count of 1 means
        ' both part numbers share one prefix and are handled by the Else branch.
        For i = StringInList(frmNull.lstPRF, startcom, True, 0) To StringInList(frmNull.lstPRF, endcom, True, 0)
            frmNull.lstTemp4.Items.Add(frmNull.lstPRF.Items(i))
        Next i
        If frmNull.lstTemp4.Items.Count > 1 Then
            iCom = 0
            LoadPartFile(frmNull.lstTemp4.Items(iCom).ToString, frmNull.lstTPL, True)

            ' Appending the start part number means the search below always finds a match. The
            ' loop begins one past the returned index, so the start part itself is not output.
            frmNull.lstTPL.Items.Add(tPN)
            For i = 1 + StringInList(frmNull.lstTPL, tPN, True, 0) To frmNull.lstTPL.Items.Count - 1
                If asdocpns Then
                    outlist.Items.Add(ConverToDocPN(frmNull.lstTPL.Items(i).ToString))
                Else
                    outlist.Items.Add(frmNull.lstTPL.Items(i))
                End If
            Next
            iCom = iCom + 1
            ' Every prefix strictly between the first and the last contributes its whole part
            ' file. The loop stops when lstTemp4 reaches the entry equal to endcom.
            Do Until endcom = frmNull.lstTemp4.Items(iCom).ToString
                LoadPartFile(frmNull.lstTemp4.Items(iCom).ToString, frmNull.lstTPL, True)

                For i = 0 To frmNull.lstTPL.Items.Count - 1
                    If asdocpns Then
                        outlist.Items.Add(ConverToDocPN(frmNull.lstTPL.Items(i).ToString))
                    Else
                        outlist.Items.Add(frmNull.lstTPL.Items(i))
                    End If
                Next i
                iCom = iCom + 1
            Loop
            LoadPartFile(frmNull.lstTemp4.Items(iCom).ToString, frmNull.lstTPL, True)

            ' The end part number is appended so the backwards search finds it. The loop stops one
            ' short of that index, so the end part is excluded.
            frmNull.lstTPL.Items.Add(tEndPN)
            For i = 0 To StringInListBackwards(frmNull.lstTPL, tEndPN, True, 0) - 1
                If asdocpns Then
                    outlist.Items.Add(ConverToDocPN(frmNull.lstTPL.Items(i).ToString))
                Else
                    outlist.Items.Add(frmNull.lstTPL.Items(i))
                End If
            Next i
        Else
            iCom = 0
            LoadPartFile(frmNull.lstTemp4.Items(iCom).ToString, frmNull.lstTPL, True)

            ' Both bounds are appended to the single part file, and only the entries between the
            ' start match and the end match are output.
            frmNull.lstTPL.Items.Add(tPN)
            frmNull.lstTPL.Items.Add(tEndPN)
            For i = 1 + StringInList(frmNull.lstTPL, tPN, True, 0) To StringInListBackwards(frmNull.lstTPL, tEndPN, True, 0) - 1
                If asdocpns Then
                    outlist.Items.Add(ConverToDocPN(frmNull.lstTPL.Items(i).ToString))
                Else
                    outlist.Items.Add(frmNull.lstTPL.Items(i))
                End If
            Next i
        End If
        ' Answering No empties outlist, so callers see an empty list rather than the range.
        sResp = MsgBox(Trim(Str(outlist.Items.Count)) & " part numbers have been identified over this range.  PROCEED?", MsgBoxStyle.YesNo)
        If sResp = MsgBoxResult.No Then outlist.Items.Clear()
    End Sub


    ''' <summary>
    ''' Keeps only the characters matching [A-Z0-9] and drops separators and spaces, e.g. "12/31
    ''' 10:05 PM" becomes "12311005PM".
    ''' </summary>
    Public Function GetDateTimeCode(ByVal indattim As String) As String
        On Error Resume Next
        Dim i As Integer
        Dim tc0 As String
        GetDateTimeCode = ""

        For i = 1 To Len(indattim)
            tc0 = Mid(indattim, i, 1)
            If tc0 Like "[A-Z0-9]" Then GetDateTimeCode = GetDateTimeCode & tc0
        Next
    End Function

    ''' <summary>
    ''' '+' is tested before '~', so a key containing both takes the '+' form. In that form
    ''' everything after '+' is replaced by the date code. In the '~' form the text after '~' is
    ''' kept unchanged, and only the part before it is converted.
    ''' </summary>
    Public Function GetECOApprovalFileName(ByVal ECOtoApprove As String, ByVal tdate As String) As String
        On Error Resume Next
        Dim t1 As String
        Dim tPN As String

        GetECOApprovalFileName = ""

        If InStr(ECOtoApprove, "+") > 0 Then
            tPN = Trim(ECOtoApprove)
            t1 = GetLeftOf(tPN, "+")
            GetECOApprovalFileName = ConverToDocPN(t1) & "+" & GetDateTimeCode(tdate)
        Else
            If InStr(ECOtoApprove, "~") > 0 Then
                tPN = Trim(GetLeftOf(ECOtoApprove, "~"))
                GetECOApprovalFileName = ConverToDocPN(tPN) & "~" & GetRightOf(ECOtoApprove, "~")
            Else
                tPN = Trim(ECOtoApprove)
                GetECOApprovalFileName = ConverToDocPN(tPN)
            End If
        End If
    End Function
    ''' <summary>
    ''' For a key containing '+', whatever follows '+' is discarded and the fixed suffix "+update"
    ''' is used instead.
    ''' </summary>
    Public Function GetBOMFileName(ByVal tbom As String) As String
        On Error Resume Next
        Dim t1 As String
        Dim tPN As String

        GetBOMFileName = ""

        If InStr(tbom, "+") > 0 Then
            tPN = Trim(tbom)
            t1 = GetLeftOf(tPN, "+")
            GetBOMFileName = ConverToDocPN(t1) & "+update"
        Else
            tPN = Trim(tbom)
            GetBOMFileName = ConverToDocPN(tPN)
        End If
    End Function
    ''' <summary>
    ''' Returns field 2 of the first BOM line whose field 1 equals tpn exactly. If no line matches,
    ''' it returns an empty string.
    ''' </summary>
    Public Function GetQtyinBOM(ByVal tbom As String, ByVal tpn As String) As String
        On Error Resume Next
        Dim treq As String
        Dim i As Integer
        GetQtyinBOM = ""

        LoadBOMfile(tbom, frmNull.lstFile)
        For i = 0 To frmNull.lstFile.Items.Count - 1
            treq = frmNull.lstFile.Items(i).ToString
            If GetLineArg(treq, 1) = tpn Then
                GetQtyinBOM = GetLineArg(treq, 2)
                Exit Function
            End If
        Next
    End Function
    Public Sub MakeRedlineBOM(ByVal inkey As String, ByVal prevrev As String)
        Dim i0 As Integer
        Dim i1 As Integer
        Dim i5 As Integer
        Dim tc2 As String = ""
        Dim top1 As String = ""
        Dim op1 As String
        Dim tq As String
        Dim tr As String
        Dim tds As String
        Dim tpn As String
        Dim tq2 As String
        Dim tr2 As String
        Dim tds2 As String
        Dim tpn2 As String
        Dim trev2 As String
        Dim tt As String
        On Error Resume Next
        ' A redline needs the earlier BOM as its baseline, so the routine stops here without
        ' producing output.
        If Not BOMexists(prevrev) Then MsgBox("No previous revision BOM exists for this part number to create redline BOM from.") : Exit Sub
        ' Deleting the old report first keeps LaunchHTM from showing a previous run's file if
        ' nothing is written below.
        If System.IO.File.Exists(LocalDataPath & "TEMPBOM.HTM") Then DeleteFile(LocalDataPath & "TEMPBOM.HTM", True)
        LoadBOMfile(prevrev, frmNull.lstprev)
        LoadBOMfile(inkey, frmNull.lstnew)
        frmNull.lstImpBOM.Items.Clear()
        frmNull.lstPrint.Items.Clear()
        frmNull.lstPrint.Items.Add("<html>")
        frmNull.lstPrint.Items.Add("<head>")
        frmNull.lstPrint.Items.Add("<title>PDMLynx Redline BOM Report</title>")
        frmNull.lstPrint.Items.Add("<meta http-equiv=" & QT & "Content-Type" & QT & " content=" & QT & "text/html; charset=iso-8859-1" & QT & ">")
        frmNull.lstPrint.Items.Add("</head>")
        frmNull.lstPrint.Items.Add("<body bgcolor=" & QT & "#FFFFFF" & QT & " text=" & QT & "#000000" & QT & ">")
        RedlineBOMRptScreenHeader(prevrev, inkey)
        For i0 = 0 To frmNull.lstprev.Items.Count - 1
            tc2 = False
            top1 = frmNull.lstprev.Items(i0).ToString
            tpn2 = GetLineArg(top1, 1)
            tq2 = GetLineArg(top1, 2)
            tr2 = GetLineArg(top1, 3)
            tds2 = ReturnDescription(tpn2)
            ' Descriptions are cut to 44 characters so the Description column stays within the
            ' report width.
            If Len(tds2) > 44 Then tds2 = Left(tds2, 44)
            ' A linear search by part number. If nothing matches, the For loop leaves i1 equal to
            ' the item count, which is what the next test detects.
            For i1 = 0 To frmNull.lstnew.Items.Count - 1
                tt = frmNull.lstnew.Items(i1).ToString
                tpn = GetLineArg(tt, 1)
                If tpn = tpn2 Then Exit For
            Next i1
            If i1 >= frmNull.lstnew.Items.Count Then
                ' "<sf>" marks a part present only in the previous BOM, which is rendered later as
                ' a struck-through removal.
                frmNull.lstImpBOM.Items.Add(DisplayPN3(tpn2) & TB & tq2 & TB & tds2 & TB & tr2 & "<sf>")
            Else
                tq = GetLineArg(tt, 2)
                tr = GetLineArg(tt, 3)
                tds = ReturnDescription(tpn)
                If Len(tds) > 44 Then tds = Left(tds, 44)
                ' Every tag is exactly four characters, because the render loop splits each line
                ' with Right(op1, 4). "<  >" means unchanged. "< q>" adds the new quantity as
                ' field 5, "< r>" adds the new refs as field 5, and "<qr>" adds both as fields 5
                ' and 6. Fields 2–4 always hold the previous values. For example, previous qty 2
                ' and new qty 3 with equal refs gives a line ending in TB & "3" & "< q>".
                op1 = "<  >"
                If tq <> tq2 And tr <> tr2 Then
                    op1 = TB & tq & TB & tr & "<qr>"
                Else
                    If tq <> tq2 Then
                        op1 = TB & tq & "< q>"
                    Else
                        If tr <> tr2 Then
                            op1 = TB & tr & "< r>"
                        End If
                    End If
                End If
                frmNull.lstImpBOM.Items.Add(DisplayPN3(tpn2) & TB & tq2 & TB & tds2 & TB & tr2 & op1)
            End If
        Next i0
        ' A second pass adds parts that appear only in the new BOM, tagged "< f>", after all rows
        ' from the previous BOM.
        For i0 = 0 To frmNull.lstnew.Items.Count - 1
            tt = frmNull.lstnew.Items(i0).ToString
            tpn = GetLineArg(tt, 1)
            For i1 = 0 To frmNull.lstprev.Items.Count - 1
                top1 = frmNull.lstprev.Items(i1).ToString
                tpn2 = GetLineArg(top1, 1)
                If tpn = tpn2 Then Exit For
            Next i1
            If i1 >= frmNull.lstprev.Items.Count Then
                tq = GetLineArg(tt, 2)
                tds = ReturnDescription(tpn)
                tr = GetLineArg(tt, 3)
                frmNull.lstImpBOM.Items.Add(DisplayPN3(tpn) & TB & tq & TB & tds & TB & tr & "< f>")
            End If
        Next i0
        ' i5 is the displayed item number. A removed row shows a number and then decrements it, so
        ' the next row reuses that number. Rows that are unchanged, removed, unchanged are
        ' numbered 1, 2 (struck), 2.
        i5 = 1
        For i0 = 0 To frmNull.lstImpBOM.Items.Count - 1
            op1 = frmNull.lstImpBOM.Items(i0).ToString
            tc2 = Right(op1, 4)
            op1 = GetLeftOf(op1, tc2)
            trev2 = GetLineArg(op1, 1)
            tpn2 = DisplayPN3(trev2)
            ' Padding the part column to 40 characters lines up the quantity with the "Qty."
            ' heading.
            If Len(tpn2) < 40 Then tpn2 = tpn2 & New String(" "c, 40 - Len(tpn2))
            tq2 = GetLineArg(op1, 2)
            tds2 = GetLineArg(op1, 3)
            tr2 = GetLineArg(op1, 4)
            If tc2 = "<sf>" Then
                frmNull.lstPrint.Items.Add(RedStrikeThroughHTM(Trim(Str(i5)) & TB & tpn2 & tq2 & TB & tds2))
                PrintRefs(tr2, frmNull.lstPrint, "<sf>")
                i5 = i5 - 1
            Else
                If tc2 = "< f>" Then
                    frmNull.lstPrint.Items.Add(GreenHTM(Trim(Str(i5)) & TB & tpn2 & tq2 & TB & tds2))
                    PrintRefs(tr2, frmNull.lstPrint, "< f>")
                Else
                    If tc2 = "< q>" Then
                        tq = GetLineArg(op1, 5)
                        ' A changed quantity appears as the old value struck in red, followed
                        ' directly by the new value in green.
                        frmNull.lstPrint.Items.Add(Trim(Str(i5)) & TB & tpn2 & RedStrikeThroughHTM(tq2) & GreenHTM(tq) & TB & tds2)
                        PrintRefs(tr2, frmNull.lstPrint, "<  >")
                    Else
                        If tc2 = "< r>" Then
                            tr = GetLineArg(op1, 5)
                            frmNull.lstPrint.Items.Add(Trim(Str(i5)) & TB & tpn2 & tq2 & TB & tds2)
                            ' Changed refs are listed twice: the old refs struck through, then the
                            ' new refs in green.
                            PrintRefs(tr2, frmNull.lstPrint, "<sf>")
                            PrintRefs(tr, frmNull.lstPrint, "< f>")
                        Else
                            If tc2 = "<qr>" Then
                                tq = GetLineArg(op1, 5)
                                tr = GetLineArg(op1, 6)
                                frmNull.lstPrint.Items.Add(Trim(Str(i5)) & TB & tpn2 & RedStrikeThroughHTM(tq2) & GreenHTM(tq) & TB & tds2)
                                PrintRefs(tr2, frmNull.lstPrint, "<sf>")
                                PrintRefs(tr, frmNull.lstPrint, "< f>")
                            Else
                                If tc2 = "<  >" Then
                                    frmNull.lstPrint.Items.Add(Trim(Str(i5)) & TB & tpn2 & tq2 & TB & tds2)
                                    PrintRefs(tr2, frmNull.lstPrint, "<  >")
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            i5 = i5 + 1
        Next i0
        If frmNull.lstPrint.Items.Count > 4 Then WriteHTMFileList(LocalDataPath & "TEMPBOM.HTM", frmNull.lstPrint, False)
        ' lstPrint is cleared after writing so that its lines do not carry over into the next
        ' report built in the same list.
        frmNull.lstPrint.Items.Clear()
        LaunchHTM(LocalDataPath & "TEMPBOM.HTM")
    End Sub
    ''' <summary>
    ''' Appends a company and timestamp line, a title cut to 84 characters, and fixed column
    ''' headings to lstPrint. It must run after the HTML preamble and before the item rows, since it
    ''' only appends.
    ''' </summary>
    Public Sub RedlineBOMRptScreenHeader(ByVal prevrev As String, ByVal newrev As String)
        On Error Resume Next
        Dim td0 As String
        ' "ddddd ttttt" is the VB6 format for the system's short date and long time.
        frmNull.lstPrint.Items.Add(CmpnyNm & ", " & VB6.Format(Now, "ddddd ttttt"))
        td0 = "Redline BOM report for: " & DisplayPN2(prevrev) & " > " & DisplayPN2(newrev) & ", " & Trim(ReturnDescription(newrev))
        If Len(td0) > 84 Then td0 = Left(td0, 84)
        frmNull.lstPrint.Items.Add(td0)
        frmNull.lstPrint.Items.Add("")
        frmNull.lstPrint.Items.Add("Item    Part                                    Qty.    Description")
        frmNull.lstPrint.Items.Add("                                                        Refs: (optional)")
        frmNull.lstPrint.Items.Add("----------------------------------------------------------------------------------------------------")
        frmNull.lstPrint.Items.Add("")
    End Sub


End Module
