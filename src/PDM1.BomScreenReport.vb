' Builds bill-of-materials report lines in a ListBox, either as fixed-width text 84 characters
' wide or as tab-separated rows, and supplies helpers for tab-delimited record lines. GetLineArg
' is the field reader: GetBOMListDesc wraps it, and ReplaceLineArg rebuilds a line through it.
' BOMRptScreenHeader is called first to write the title and column headings.
' PrintGridBOMtoListData then writes one block per grid row plus a totals section, so both calls
' must get the same frmt, wcost, wcomps, wrefs and wsups values for the columns to line up. The
' row writer resets and fills the module-level MatCostTotal and LabCostTotal and reuses hidden
' lists on frmNull as buffers, and every routine runs under On Error Resume Next, so a failing
' step is skipped instead of stopping the output.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.IO
Partial Module PDM1
    '---------------------------------------
    Public Function GetBOMListDesc(ByRef LineIn As String) As String
        'modSource1.getbomlistdesc -- (S)

        On Error Resume Next

        ' GetLineArg takes its line ByRef, so a local copy is passed and the caller's string stays
        ' out of that call.
        Dim temp As String = LineIn

        ' Presetting the empty result means that if the lookup raises, the skipped assignment
        ' still leaves "" as the return value. With fewer than four fields the lookup itself also
        ' yields "".
        GetBOMListDesc = ""
        GetBOMListDesc = PDM1.GetLineArg(temp, 4)

    End Function
    '--end get bom list desc ----------------------------------------

    Public Function GetLineArg(ByRef inline As String, ByRef argind As Short) As String
        'GetLineArg

        On Error Resume Next

        Dim ind As Integer
        Dim compstr As String
        Dim tempstr As String

        tempstr = ""
        ' A tab is appended so the last field ends in a tab like every other one, letting the
        ' final GetLeftOf take it the same way.
        compstr = inline & TB

        ' Each pass drops one leading field, so field 1 needs no pass, and an argind of 1 or less
        ' returns the first field. Example: "A<TB>B<TB>C" with argind 2 becomes "A<TB>B<TB>C<TB>",
        ' one pass leaves "B<TB>C<TB>", and the left part is "B".
        For ind = 2 To argind
            If InStr(compstr, TB) > 0 Then compstr = GetRightOf(compstr, TB)
        Next
        ' When argind is beyond the last field, the stripping has used up every tab, this test
        ' fails and the result stays "".
        If InStr(compstr, TB) > 0 Then tempstr = GetLeftOf(compstr, TB)

        GetLineArg = tempstr
    End Function
    '--end getlinearg --------------------------------------------------

    Public Function ReplaceLineArg(ByRef inline As String, ByRef argind As Short, ByRef newarg As String) As String
        'ReplaceLineArg -- (S)

        On Error Resume Next

        Dim ind, qty As Integer
        Dim tempstr As String

        tempstr = ""
        ReplaceLineArg = ""
        ' The field count is the tab count plus one, so a line without tabs, even an empty one,
        ' counts as a single field.
        qty = InstrQty(inline, TB) + 1

        ' An index outside 1..qty returns "" rather than the unchanged line.
        If argind > qty Then Exit Function
        If argind < 1 Then Exit Function

        ' Every field is written back with a trailing tab, the chosen one replaced and the rest
        ' read again through GetLineArg from the original line.
        For ind = 1 To qty
            If ind = argind Then
                tempstr = tempstr & newarg & TB
            Else
                tempstr = tempstr & GetLineArg(inline, ind) & TB
            End If
        Next
        ' Drops the one surplus tab after the last field. Example: "A<TB>B" with argind 2 and
        ' newarg "X" builds "A<TB>X<TB>" and returns "A<TB>X".
        tempstr = Left(tempstr, Len(tempstr) - 1)
        ReplaceLineArg = tempstr

    End Function
    '--end replaceline arg --------------------------------------------
    '-----------------------------------------------------------------
    Public Function BOMexists(ByRef pn As String) As Boolean
        'bomexists --> checks for a valid bom file (S)

        On Error Resume Next

        BOMexists = False

        ' A part number containing "+update" is checked as the text before that marker plus a
        ' fixed "+update.BOM" name instead of BOMPattern. Any error during the check leaves the
        ' result False.
        If InStr(pn, "+update") = 0 Then
            If System.IO.File.Exists(DBPath & BOMPath & ConverToDocPN(pn) & BOMPattern) Then BOMexists = True
        Else
            If System.IO.File.Exists(DBPath & BOMPath & ConverToDocPN(GetLeftOf(pn, "+update")) & "+update" & ".BOM") Then BOMexists = True
        End If


    End Function
    '--end bom exists --------------------------------------------------
    Public Function ConvStringToArray(ByVal tstr As String) As String()
        'convstringtoarray -- (S)

        Dim tempind As Integer
        Dim tempstr As String
        Dim tary(1) As String

        On Error Resume Next

        tempstr = tstr
        tempind = 0
        ' Makes sure the last field is followed by a tab so the loop collects it. Input that
        ' already ends in a tab gets no second tab.
        If Right(tempstr, 1) <> TB Then tempstr = tempstr & TB

        ' Each pass stores the text before the first tab and then grows the array so one empty
        ' slot is always ahead of the next store.
        Do While InStr(tempstr, TB) > 0

            tary(tempind) = GetLeftOf(tempstr, TB)
            tempind = tempind + 1
            ReDim Preserve tary(tempind + 1)
            tempstr = GetRightOf(tempstr, TB)

        Loop
        ' The final size leaves index tempind in place, so the array holds one more element than
        ' there are fields, the last one empty. Example: "a<TB>b" gives "a", "b", "". Empty input
        ' gives two empty elements.
        ReDim Preserve tary(tempind)
        ConvStringToArray = tary

    End Function
    '--end convstringtoarray -------------------------------------------
    Public Sub BOMRptScreenHeader(ByRef tkey As String, ByRef outlist As System.Windows.Forms.ListBox, ByRef ttitle As String, ByRef wcost As Boolean, ByRef wcomps As Boolean, ByRef wsups As Boolean, ByVal wrefs As Boolean, ByVal frmt As String, ByVal mincost As Boolean, ByVal matonly As Boolean)
        'bomrptscreenheader - (S)

        On Error Resume Next

        Dim st As String

        outlist.Items.Add("")
        ' "ddddd" and "ttttt" are the VB6 named formats for the short date and the long time.
        outlist.Items.Add(CmpnyNm & ", " & VB6.Format(VB.Now, "ddddd ttttt"))
        ' The title is capped at 84 characters, the same width as the dashed rule and the text
        ' data lines.
        outlist.Items.Add(MaxStringLength("PDMLynx " & ttitle & DisplayPN3(tkey) & ", " & Trim(ReturnDescription(tkey)), 84))
        st = "BOM Report"
        ' Costing wording appears only when costing is on: materials-only versus total costing,
        ' then the supplier mode chosen for costing.
        If wcost Then
            If matonly Then st = st & ", with Materials Costing" Else st = st & ", with Total Costing"
            If mincost Then st = st & " - Minimized Total-Cost Suppliers" Else st = st & " - Primary Suppliers"
        End If
        If wcomps Then st = st & ", with Compliances"
        If wsups Then st = st & ", with Suppliers"
        outlist.Items.Add(st)
        outlist.Items.Add("")

        ' "TEXT" selects headings spaced to match the padded columns of PrintGridBOMtoListData.
        ' Any other value gives a single tab-separated heading row. Cost columns take precedence:
        ' when wcost is set, no compliance column is shown even if wcomps is also set, the same
        ' choice the row writer makes.
        If frmt = "TEXT" Then
            If wcost Then

                If matonly Then
                    outlist.Items.Add("Item  Part, Description                                   Qty     MatCost   Extended")
                Else
                    outlist.Items.Add("Item  Part, Description                                   Qty       Labor  Materials")
                End If

            Else
                If wcomps Then
                    outlist.Items.Add("Item  Part, Description                                         Qty      Compliances")
                Else
                    outlist.Items.Add("Item  Part, Description                                                         Qty")
                End If
            End If
            ' References and suppliers print on their own lines under each item, indented six
            ' spaces, so their headings are separate indented lines.
            If wrefs Then outlist.Items.Add("      References")
            If wsups Then outlist.Items.Add("      Supplier, Supplier P/N")

            outlist.Items.Add("------------------------------------------------------------------------------------")
            outlist.Items.Add("")
        Else
            ' The delimited heading order must match the data rows: item, part, description,
            ' quantity, then cost or compliance columns, references and suppliers.
            st = "Item" & TB & "Part" & TB & "Description" & TB & "Qty"
            If wcost Then
                If matonly Then
                    st = st & TB & "Materials Cost" & TB & "Extended"
                Else
                    st = st & TB & "Labor" & TB & "Materials"
                End If
            Else
                If wcomps Then st = st & TB & "Compliances"
            End If
            If wrefs Then st = st & TB & "References"
            If wsups Then st = st & TB & "Supplier, Supplier P/N"
            outlist.Items.Add(st)
        End If


    End Sub
    '--end bomrptscreenheader - -------------------------------------

    Public Sub PrintGridBOMtoListData(ByVal inkey As String, ByRef ingrid As System.Windows.Forms.DataGridView, ByRef filterprfx As String, ByRef Qty As String, ByRef outlist As System.Windows.Forms.ListBox, ByRef wcost As Boolean, ByRef wcomps As Boolean, ByVal wsups As Boolean, ByVal wrefs As Boolean, ByVal frmt As String, ByVal usemincost As Boolean, ByVal matonly As Boolean)
        'printgridbomtolist data -- (S)

        On Error Resume Next

        Dim newtot As String
        Dim itmst As String
        Dim refstr As String
        Dim tempst As String
        Dim tempind As Integer
        Dim cost As String
        Dim pncost As String
        Dim tempost, tempmost As String
        Dim supstr, refs, tempstr As String
        Dim indx, _
        cind, _
        findx As Integer
        Dim nullist() As String
        Dim cscnt As Integer
        Dim costr, csnum As String
        Dim rohsscnt As Integer

        ' indx numbers only the rows that pass the filter. The module-level cost totals are zeroed
        ' here and read again in the totals block, so they hold only this call's sums.
        indx = 1
        MatCostTotal = 0
        LabCostTotal = 0
        rohsscnt = 0
        nullist = Nothing
        ' Grid columns used: 2 is the part as listed among zero-cost rows, 3 the per-assembly
        ' quantity with its unit after a space, 4 the description, 5 the references, and 6 the
        ' part number used for filtering and every lookup.
        For tempind = 0 To ingrid.Rows.Count - 1
            itmst = ingrid.Rows.Item(tempind).Cells(6).Value.ToString
            ' An empty prefix keeps every row; otherwise only part numbers starting with the
            ' prefix are reported.
            If filterprfx = "" Or Left(itmst, Len(filterprfx)) = filterprfx Then
                refstr = Trim(Str(indx))
                ' Val reads only the leading number, so the quantity is scaled by Qty and the unit
                ' is added back from the text after the first space. Example: Qty "2" and a cell
                ' of "3 EA" give "6 EA", and later Val(tempost) reads 6.
                tempst = Trim(Str(Val(Qty) * Val(ingrid.Rows.Item(tempind).Cells(3).Value)))
                tempst = tempst & " " & GetRightOf(ingrid.Rows.Item(tempind).Cells(3).Value.ToString, " ")
                cost = ingrid.Rows.Item(tempind).Cells(4).Value.ToString
                tempost = tempst
                tempmost = Trim(ingrid.Rows.Item(tempind).Cells(5).Value.ToString)

                ' refs and supstr are used up by the text wrapping loops below, which is why both
                ' are set fresh for every row.
                refs = BufferText((tempmost))
                supstr = ""

                ' Each line of the part's supplier file gives field 2 as the supplier and field 3
                ' as its P/N. Entries are sized to 78 characters and joined with "||".
                ' frmNull.lstFile is reused as the load buffer for every row.
                tempmost = DBPath & PNSupplyPath & ConverToDocPN(itmst) & ".DAT"
                LoadfiletoList(tempmost, frmNull.lstFile)

                For cind = 0 To frmNull.lstFile.Items.Count - 1

                    tempstr = frmNull.lstFile.Items(cind)
                    supstr = supstr & MakeStringLength(GetLineArg(tempstr, 2) & ", P/N: " & GetLineArg(tempstr, 3), 78, False) & "||"

                Next
                ' Drops the trailing "||" left after the last supplier entry.
                If Len(supstr) > 2 Then supstr = Mid(supstr, 1, Len(supstr) - 2)

                If wcost Then
                    ' Extended material is quantity times unit cost, formatted to two decimals
                    ' before being added, so the total equals the sum of the printed figures.
                    ' Example: 6 at 1.25 gives 7.50. Labor is quantity times curlabcost.
                    pncost = getPNcost(itmst, True, usemincost)
                    newtot = VB6.Format(Val(tempost) * Val(pncost), "#######0.00")
                    MatCostTotal = MatCostTotal + Val(newtot)
                    tempmost = VB6.Format(Val(tempost) * Val(curlabcost), "#######0.00")
                    LabCostTotal = LabCostTotal + Val(tempmost)
                    ' The middle column is the unit material cost in materials-only mode and the
                    ' extended labor otherwise, matching the header's MatCost or Labor heading.
                    If matonly Then
                        csnum = pncost
                    Else
                        csnum = tempmost
                    End If

                    If frmt = "TEXT" Then
                        ' Column widths 6, 44, 2, 10, 11 and 11 add up to the 84-character report
                        ' width.
                        outlist.Items.Add(MakeStringLength(refstr, 6, False) & MakeStringLength(DisplayPN3(itmst) & ", " & cost, 44, False) & "  " & MakeStringLength(tempost, 10, True) & MakeStringLength((csnum), 11, True) & MakeStringLength(newtot, 11, True))
                        If wrefs Then
                            ' Each "||" segment of the references starts a new line, and long
                            ' segments are cut into 43-character pieces indented six spaces.
                            ' Example: a 100-character segment prints as 43, 43 and 14 characters.
                            findx = 43

                            Do Until refs = ""

                                tempstr = refs
                                If InStr(refs, "||") > 0 Then tempstr = GetLeftOf(refs, "||")
                                Do Until tempstr = ""
                                    If Len(tempstr) > findx Then
                                        outlist.Items.Add(Space(6) & Left(tempstr, findx))
                                        tempstr = Right(tempstr, Len(tempstr) - findx)
                                    Else
                                        outlist.Items.Add(Space(6) & tempstr)
                                        tempstr = ""
                                    End If
                                Loop
                                If InStr(refs, "||") > 0 Then refs = GetRightOf(refs, "||") Else refs = ""
                            Loop
                        End If
                        If wsups Then

                            ' Supplier entries wrap at 78, which with the six-space indent fills
                            ' the 84-character width.
                            findx = 78

                            Do Until supstr = ""

                                tempstr = supstr
                                If InStr(supstr, "||") > 0 Then tempstr = GetLeftOf(supstr, "||")
                                Do Until tempstr = ""
                                    If Len(tempstr) > findx Then
                                        outlist.Items.Add(Space(6) & Left(tempstr, findx))
                                        tempstr = Right(tempstr, Len(tempstr) - findx)
                                    Else
                                        outlist.Items.Add(Space(6) & tempstr)
                                        tempstr = ""
                                    End If
                                Loop
                                If InStr(supstr, "||") > 0 Then supstr = GetRightOf(supstr, "||") Else supstr = ""
                            Loop

                        End If


                        outlist.Items.Add("")
                    Else
                        tempst = refstr & TB & DisplayPN3(itmst) & TB & cost & TB & Trim(tempost) & TB & Trim(csnum) & TB & Trim(newtot)
                        ' Delimited rows carry references and suppliers as one quoted field each,
                        ' passed through AntiBufferText. Both strings are still whole here because
                        ' only the text branch consumes them.
                        If wrefs Then tempst = tempst & TB & Chr(34) & AntiBufferText((refs)) & Chr(34)
                        If wsups Then tempst = tempst & TB & Chr(34) & AntiBufferText((supstr)) & Chr(34)
                        outlist.Items.Add(tempst)
                    End If

                    ' Rows with zero extended material cost are added to frmNull.lstTemp5 as part,
                    ' description and quantity. The list is only added to here, never cleared.
                    If Val(newtot) = 0 Then
                        frmNull.lstTemp5.Items.Add(ingrid.Rows.Item(tempind).Cells(2).Value.ToString & ", " & ingrid.Rows.Item(tempind).Cells(4).Value.ToString & ", " & Trim(tempost))
                    End If
                Else
                    If wcomps Then
                        ' cscnt sums the quantities of all reported rows, and rohsscnt sums those
                        ' whose compliance text contains "ROHS" in any case. A part with no
                        ' matching compliance, including none at all, is added to nullist, which
                        ' grows by one slot each time.
                        cscnt = cscnt + Val(tempost)
                        tempst = CompletePN(itmst, "")
                        LoadCompliances(tempst)
                        costr = ""
                        ' The compliance names are read from frmNull.lstCompliances after
                        ' LoadCompliances and joined with commas for the column.
                        For cind = 0 To frmNull.lstCompliances.Items.Count - 1
                            costr = costr & frmNull.lstCompliances.Items.Item(cind).ToString & ","
                        Next
                        If costr <> "" Then costr = Mid(costr, 1, Len(costr) - 1)

                        If InStr(UCase(costr), "ROHS") > 0 Then
                            rohsscnt = rohsscnt + Val(tempost)
                        Else
                            If Not (nullist Is Nothing) Then
                                ReDim Preserve nullist(nullist.Length)
                                nullist(nullist.Length - 1) = itmst
                            Else
                                ReDim nullist(0)
                                nullist(0) = itmst
                            End If
                        End If
                        If frmt = "TEXT" Then
                            ' Column widths 6, 50, 2, 10, 1 and 15 add up to 84. References again
                            ' wrap at 43 and suppliers at 78.
                            outlist.Items.Add(MakeStringLength(refstr, 6, False) & MakeStringLength(DisplayPN3(itmst) & ", " & cost, 50, False) & "  " & MakeStringLength(tempost, 10, True) & " " & MakeStringLength(costr, 15, True))
                            If wrefs Then
                                findx = 43

                                Do Until refs = ""
                                    tempstr = refs
                                    If InStr(refs, "||") > 0 Then tempstr = GetLeftOf(refs, "||")
                                    Do Until tempstr = ""
                                        If Len(tempstr) > findx Then
                                            outlist.Items.Add(Space(6) & Left(tempstr, findx))
                                            tempstr = Right(tempstr, Len(tempstr) - findx)
                                        Else
                                            outlist.Items.Add(Space(6) & tempstr)
                                            tempstr = ""
                                        End If
                                    Loop
                                    If InStr(refs, "||") > 0 Then refs = GetRightOf(refs, "||") Else refs = ""
                                Loop
                            End If
                            If wsups Then

                                findx = 78

                                Do Until supstr = ""

                                    tempstr = supstr
                                    If InStr(supstr, "||") > 0 Then tempstr = GetLeftOf(supstr, "||")
                                    Do Until tempstr = ""
                                        If Len(tempstr) > findx Then
                                            outlist.Items.Add(Space(6) & Left(tempstr, findx))
                                            tempstr = Right(tempstr, Len(tempstr) - findx)
                                        Else
                                            outlist.Items.Add(Space(6) & tempstr)
                                            tempstr = ""
                                        End If
                                    Loop
                                    If InStr(supstr, "||") > 0 Then supstr = GetRightOf(supstr, "||") Else supstr = ""
                                Loop

                            End If


                            outlist.Items.Add("")
                        Else
                            tempst = refstr & TB & DisplayPN3(itmst) & TB & cost & TB & Trim(tempost) & TB & Trim(costr)
                            If wrefs Then tempst = tempst & TB & Chr(34) & AntiBufferText((refs)) & Chr(34)
                            If wsups Then tempst = tempst & TB & Chr(34) & AntiBufferText((supstr)) & Chr(34)
                            outlist.Items.Add(tempst)
                        End If
                    Else
                        If frmt = "TEXT" Then
                            ' Without cost or compliance columns the description gets 66
                            ' characters, and references wrap at 65 to use the wider space.
                            outlist.Items.Add(MakeStringLength(refstr, 6, False) & MakeStringLength(DisplayPN3(itmst) & ", " & cost, 66, False) & "  " & MakeStringLength(tempost, 10, True))
                            If wrefs Then
                                findx = 65

                                Do Until refs = ""
                                    tempstr = refs
                                    If InStr(refs, "||") > 0 Then tempstr = GetLeftOf(refs, "||")
                                    Do Until tempstr = ""
                                        If Len(tempstr) > findx Then
                                            outlist.Items.Add(Space(6) & Left(tempstr, findx))
                                            tempstr = Right(tempstr, Len(tempstr) - findx)
                                        Else
                                            outlist.Items.Add(Space(6) & tempstr)
                                            tempstr = ""
                                        End If
                                    Loop
                                    If InStr(refs, "||") > 0 Then refs = GetRightOf(refs, "||") Else refs = ""
                                Loop
                            End If
                            If wsups Then

                                findx = 78

                                Do Until supstr = ""

                                    tempstr = supstr
                                    If InStr(supstr, "||") > 0 Then tempstr = GetLeftOf(supstr, "||")
                                    Do Until tempstr = ""
                                        If Len(tempstr) > findx Then
                                            outlist.Items.Add(Space(6) & Left(tempstr, findx))
                                            tempstr = Right(tempstr, Len(tempstr) - findx)
                                        Else
                                            outlist.Items.Add(Space(6) & tempstr)
                                            tempstr = ""
                                        End If
                                    Loop
                                    If InStr(supstr, "||") > 0 Then supstr = GetRightOf(supstr, "||") Else supstr = ""
                                Loop

                            End If


                            outlist.Items.Add("")
                        Else
                            tempst = refstr & TB & DisplayPN3(itmst) & TB & cost & TB & tempost
                            If wrefs Then tempst = tempst & TB & Chr(34) & AntiBufferText((refs)) & Chr(34)
                            If wsups Then tempst = tempst & TB & Chr(34) & AntiBufferText((supstr)) & Chr(34)
                            outlist.Items.Add(tempst)
                        End If
                    End If
                End If
                ' Counted only for kept rows, so item numbers run on without gaps after filtering.
                indx = indx + 1
            End If
        Next


        If wcost Then

            ' refs and supstr are reused here to hold the parent label and the labor total.
            refs = DisplayPN(inkey) & ", " & ReturnDescription(inkey)
            tempmost = getPNcost(inkey, False, usemincost)
            cost = MakeStringLength(VB6.Format(Trim(Str(MatCostTotal)), "#######0.00"), 11, True)
            ' The parent's own labor, curlabcost, is added once on top of the component labor.
            ' Example: components totalling 12.00 and a parent labor of 5 give 17.00.
            supstr = MakeStringLength(VB6.Format(Trim(Str(LabCostTotal + Val(curlabcost))), "#######0.00"), 11, True)

            If frmt = "TEXT" Then
                outlist.Items.Add(New String(CChar("-"), 84))
                If matonly Then
                    outlist.Items.Add(Space(50) & "Total Material Costs:  " & cost)
                Else
                    ' Only total-costing mode prints the parent part with its own labor line
                    ' before the totals.
                    outlist.Items.Add(MakeStringLength(refs, 49, False) & " Labor Cost :" & MakeStringLength(curlabcost, 11, True))
                    outlist.Items.Add(Space(50) & "Total Costs:" & supstr & cost)
                End If
            Else
                If matonly Then
                    outlist.Items.Add(TB & TB & TB & "Total Material Cost" & TB & TB & cost)
                Else
                    outlist.Items.Add(refs & TB & TB & TB & "Labor Cost" & TB & curlabcost)
                    outlist.Items.Add(TB & TB & TB & "Totals" & TB & supstr & TB & cost)
                End If
            End If
        Else

            If wcomps Then
                ' The RoHS share is measured by quantity, not by line count, and rounded to a
                ' whole percent. Example: 8 RoHS units out of 10 gives 80. The field is left blank
                ' when no quantity was counted.
                cost = MakeStringLength(If(cscnt > 0, Format(((rohsscnt * 100) / cscnt), "##0"), ""), 11, True)

                If frmt = "TEXT" Then
                    outlist.Items.Add(New String(CChar("-"), 84))
                    outlist.Items.Add(Space(50) & "% RoHS by part count:  " & cost)
                    outlist.Items.Add("P/Ns not RoHS compliant:")
                    ' Non-compliant part numbers print one per line in grid order, so a part on
                    ' several rows appears several times.
                    For indx = 0 To nullist.Length - 1
                        outlist.Items.Add(nullist(indx))
                    Next
                Else
                    outlist.Items.Add(TB & TB & "% RoHS by part count:" & TB & TB & cost)
                    outlist.Items.Add("P/Ns not RoHS compliant:")
                    For indx = 0 To nullist.Length - 1
                        outlist.Items.Add(nullist(indx))
                    Next
                End If
            End If

        End If


    End Sub
    '--end printgridbomtolist data ----------------------------------

End Module
