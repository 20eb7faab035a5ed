Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Module PDM1

    '###########################################################################
    Sub LoadCondBOM(ByRef bomtoload As String, ByRef inlist As System.Windows.Forms.ListBox)
        Dim mypn As String, myqty As String, myref As String
        Dim pn As String, qty As String, ref As String
        Dim i As Integer, j As Integer
        '---------------------------------------------------------
        Dim p As PARTATTRIB
        '---------------------------------------------------------
        On Error Resume Next
        inlist.Items.Clear()
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        ' The first checked, visible option wins, in the order Opt1, Opt2, Opt3; when frmMakeEdit
        ' is hidden or no option applies, only lines longer than minpnlen are kept.
        LoadfiletoList(bomtoload, frmNull.lstBOM)
        For i = 0 To frmNull.lstBOM.Items.Count - 1
            If frmMakeEdit.Visible Then
                If frmMakeEdit.mnuOpt1.Visible And frmMakeEdit.mnuOpt1.Checked = True Then
                    If Len(frmNull.lstBOM.Items(i)) > minpnlen And Left(frmNull.lstBOM.Items(i).ToString, Len(OptPrefixA)) = OptPrefixA Then
                        inlist.Items.Add(frmNull.lstBOM.Items(i))
                    End If
                Else
                    If frmMakeEdit.mnuOpt2.Visible And frmMakeEdit.mnuOpt2.Checked = True Then
                        If Len(frmNull.lstBOM.Items(i)) > minpnlen And Left(frmNull.lstBOM.Items(i).ToString, Len(OptPrefixB)) = OptPrefixB Then
                            inlist.Items.Add(frmNull.lstBOM.Items(i))
                        End If
                    Else
                        If frmMakeEdit.mnuOpt3.Visible And frmMakeEdit.mnuOpt3.Checked = True Then
                            If Len(frmNull.lstBOM.Items(i)) > minpnlen And Left(frmNull.lstBOM.Items(i).ToString, Len(OptPrefixC)) = OptPrefixC Then
                                inlist.Items.Add(frmNull.lstBOM.Items(i))
                            End If
                        Else
                            If Len(frmNull.lstBOM.Items(i)) > minpnlen Then inlist.Items.Add(frmNull.lstBOM.Items(i))
                        End If
                    End If
                End If
            Else
                If Len(frmNull.lstBOM.Items(i)) > minpnlen Then inlist.Items.Add(frmNull.lstBOM.Items(i))
            End If
        Next i
        '--------------------
        For i = 0 To inlist.Items.Count - 2
            ' Each line i absorbs every later line with the same part number, and each absorbed
            ' line is blanked so it is skipped afterwards; the first occurrence keeps its
            ' position. For example, "A<tab>2<tab>R1" and "A<tab>3<tab>R2" become "A<tab>5<tab>R1,
            ' R2" and "".
            pn = GetBOMLinePN(inlist.Items.Item(i).ToString)
            For j = i + 1 To inlist.Items.Count - 1
                If Not inlist.Items.Item(j).ToString = "" And pn = GetBOMLinePN(inlist.Items.Item(j).ToString) Then
                    myqty = GetBOMLineQty(inlist.Items.Item(i).ToString)
                    myref = GetBOMLineRefs(inlist.Items.Item(i).ToString)
                    qty = GetBOMLineQty(inlist.Items.Item(j).ToString)
                    ref = GetBOMLineRefs(inlist.Items.Item(j).ToString)
                    ' Str puts a leading space before non-negative numbers, so Trim is needed; for
                    ' example, Val("2")+Val("3") gives "5".
                    myqty = Trim(Str(Val(myqty) + Val(qty)))
                    ' A comma is added only when both lines have references; if only the later
                    ' line has them, they replace the empty list; otherwise the earlier list stays
                    ' unchanged.
                    If myref <> "" And ref <> "" Then
                        myref = myref & ", " & ref
                    Else
                        If ref <> "" Then myref = ref
                    End If
                    VB6.SetItemString(inlist, i, pn & TB & myqty & TB & myref)
                    VB6.SetItemString(inlist, j, "")
                End If
            Next j
        Next i
        '--------------------
        frmNull.lstSortBOM.Items.Clear()
        ' Copies the non-blank lines through lstSortBOM and back, which drops the placeholders
        ' left by merging and keeps their order.
        For i = 0 To inlist.Items.Count - 1
            If Not inlist.Items.Item(i).ToString = "" Then frmNull.lstSortBOM.Items.Add(inlist.Items.Item(i))
        Next i
        inlist.Items.Clear()
        For i = 0 To frmNull.lstSortBOM.Items.Count - 1
            inlist.Items.Add(frmNull.lstSortBOM.Items.Item(i))
        Next i
        '-------------------------------------------------------
        For i = 0 To inlist.Items.Count - 1
            pn = GetBOMLinePN(inlist.Items.Item(i).ToString)
            myqty = Trim(Str(Val(GetBOMLineQty(inlist.Items.Item(i).ToString))))
            myref = GetBOMLineRefs(inlist.Items.Item(i).ToString)
            p = GetPartAttribs(pn)
            ' Each final row holds a 1-based index, display part number, quantity with unit,
            ' description, references and the raw part number as the last column.
            VB6.SetItemString(inlist, i, Trim(Str(i + 1)) & TB & DisplayPN(p.pn) & TB & myqty & " " & p.uom & TB & p.desc & TB & myref & TB & p.pn)
        Next i
        System.Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
    End Sub
    '###########################################################################
    Function GetAllBOMs(ByVal tkey As String) As ArrayList
        Dim i As Integer
        Dim childpn As String
        '--------------------------------------------------------------------------
        Dim temp() As String
        Dim temp1 As String
        '--------------------------------------------------------------------------
        Dim bomlist As New ArrayList
        On Error Resume Next
        ' The list serves as a queue: index i follows it as it grows, and Contains stops repeats
        ' and cycles, so the loop ends. The result includes tkey itself.
        bomlist.Add(tkey)
        i = 0
        Do While i < bomlist.Count
            temp = GetBOMItems(bomlist(i).ToString)
            For Each temp1 In temp
                childpn = GetLineArg(temp1, 1)
                If BOMexists(childpn) AndAlso Not bomlist.Contains(childpn) Then
                    bomlist.Add(childpn)
                End If
            Next temp1
            i = i + 1
        Loop
        Return bomlist
    End Function
    '############################################################################## 
    Public Function GetBOMItems(ByVal tkey As String) As String()
        Dim line As String, bom() As String
        Dim docpn As String, temp As String
        Dim i As Integer
        '---------------------------------------------------------------------------------
        On Error Resume Next
        docpn = tkey
        ' A "+update" suffix is kept outside the document-number conversion and added back
        ' afterwards.
        If InStr(docpn, "+update") > 0 Then
            temp = GetLeftOf(docpn, "+update")
            docpn = ConverToDocPN(temp) & "+update"
        Else
            docpn = ConverToDocPN(docpn)
        End If
        ' Returns Nothing when no BOM file exists for the key.
        If Not IO.File.Exists(DBPath & BOMPath & docpn & BOMPattern) Then Exit Function
        bom = Nothing
        bom = IO.File.ReadAllLines(DBPath & BOMPath & docpn & BOMPattern)
        i = 0
        For Each line In bom
            ' Rewrites the array in place, converting each line's first field back to a part
            ' number and keeping everything after the first tab unchanged.
            temp = GetLineArg(line, 1)
            docpn = ConverDocToPN(temp)
            bom(i) = docpn & TB & GetRightOf(line, TB)
            i = i + 1
        Next line
        GetBOMItems = bom
    End Function
    '##############################################################################
End Module
