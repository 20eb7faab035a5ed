Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module PDM1

#Region "Where Used functions"
    Public Function WhereUsedAllBOMtrees(ByRef tpn As String, ByRef outlist As ListBox, ByRef withdesc As Boolean) As Boolean

        'Searching through the BOM catalog for references to an item
        On Error Resume Next

        outlist.Items.Clear()
        outlist.Items.Add(Trim(tpn))

        Dim lookup As String
        Dim i As Integer, j As Integer, k As Integer
        Dim testitem As String
        Dim foundit As Boolean
        Dim NewTrimTem As String
        Dim rettest As Boolean
        Dim newline As String
Setup:
        frmNull.lstTemp3.Items.Clear()
        foundit = False
        For j = 0 To outlist.Items.Count - 1
            lookup = outlist.Items(j).ToString
            If Left(lookup, 1) <> " " And Left(lookup, 1) <> "~" Then
                frmNull.lstTemp2.Items.Clear()
                NewTrimTem = Trim(lookup)
                rettest = AllWhereUsed(NewTrimTem, True, frmNull.lstTemp2, True, True)
                If rettest = False Then Return False
                If frmNull.lstTemp2.Items.Count > 0 Then
                    For i = 0 To frmNull.lstTemp2.Items.Count - 1  'looping through used in's if any
                        foundit = True
                        testitem = frmNull.lstTemp2.Items(i).ToString
                        '******
                        frmNull.lstTemp3.Items.Add(testitem)

                        'look at the next lines to see if they begin with " " because we do not need to test those again
                        '********************************************************************
                        frmNull.lstTemp3.Items.Add("  " & lookup)
                        For k = j + 1 To outlist.Items.Count - 1
                            newline = outlist.Items(k).ToString
                            If Left(newline, 1) = " " And InStr(newline, "~") = 0 Then
                                'see if same item has been link to this Added one 
                                'if same is added for same ending then CIRCULAR BOM be stupid NOT smart
                                'if they have been jumped over then !!! BOMTREE is corrupted??
                                For l As Integer = 0 To frmNull.lstTemp2.Items.Count - 1
                                    If Trim(newline) = Trim(frmNull.lstTemp2.Items(l).ToString) Then
                                        MsgBox("ERROR!  Circular BOM detected.  Remove '" & DisplayPN(lookup) & "' " & _
                                               "from '" & DisplayPN(newline) & "' BOM.")
                                        Return False
                                    End If
                                Next
                                frmNull.lstTemp3.Items.Add("  " & newline)
                            Else
                                Exit For
                            End If
                        Next k
                    Next i
                Else
                    frmNull.lstTemp3.Items.Add("~" & lookup)
                    'look at the next lines to see if they begin with " " because we do not need to test those again
                    '********************************************************************
                    For k = j + 1 To outlist.Items.Count - 1
                        newline = outlist.Items(k).ToString
                        If Left(newline, 1) = " " And InStr(newline, "~") = 0 Then
                            frmNull.lstTemp3.Items.Add("~" & newline)
                        Else
                            Exit For
                        End If
                    Next
                End If
            End If
        Next j
        '*******************************
        If foundit = False Then GoTo Cleanup   'Clean up when nothing more found
        '*********************************
RemoveNext:
        For l As Integer = 0 To outlist.Items.Count - 1
            If Left(outlist.Items(l).ToString, 1) <> "~" Then
                outlist.Items.RemoveAt(l)
                GoTo RemoveNext
            End If
        Next
        For l As Integer = 0 To frmNull.lstTemp3.Items.Count - 1
            outlist.Items.Add(frmNull.lstTemp3.Items(l))
        Next l
        GoTo Setup
Cleanup:
        '******************************************
        'here clean up the info in outlist

        For l As Integer = 0 To outlist.Items.Count - 1
            testitem = outlist.Items(l).ToString
            If Left(testitem, 1) = "~" Then
                NewTrimTem = "~"
                VB6.SetItemString(outlist, l, GetRightOf(testitem, NewTrimTem))
            End If
            testitem = outlist.Items(l).ToString
            If withdesc = True Then
                VB6.SetItemString(outlist, l, testitem & TB & ReturnDescription(Trim(testitem)))
            End If
            'do ECO'S
            testitem = outlist.Items(l).ToString
            NewTrimTem = Trim(GetLineArg(testitem, 1))
            lookup = GetLineArg(outlist.Items(l).ToString, 2)

            testforeco(NewTrimTem)
            If opeco Then
                VB6.SetItemString(outlist, l, New String(ChrW(VIEW_BACKLOG), GetIndents(outlist.Items(l).ToString)) & _
                NewTrimTem & "~" & revsepform & GetPNRev(newkey) & _
                TB & lookup)
            End If
        Next
        outlist.Refresh()
        Return True
    End Function
#End Region

#Region "    Passfile File Handling Functions"
    Public Sub WritePassFileList(ByRef infile As String, ByRef inlist As ListBox, ByRef wfltype As Boolean)
        'This includes the WHOLE password entry file name path, not just the file
        On Error Resume Next
        'Take whatever is in the inlist list control and write it out to the file
        Dim i As Integer, j As Integer
        Dim pline As String
        Dim linedone As String

        If IO.File.Exists(infile) Then SetAttr(infile, vbNormal)
        Using wstream As New IO.StreamWriter(infile, wfltype, System.Text.Encoding.Unicode)
            For j = 0 To inlist.Items.Count - 1
                linedone = inlist.Items(j).ToString
                pline = ""
                For i = 1 To Len(linedone)   ' ' MakeLine converts the 'clean line' to a 'PASSLINE'
                    pline = pline & ChrW(AscW(Mid(linedone, i, 1)) + 119)
                Next i
                wstream.WriteLine(pline)
            Next j
            wstream.Close()
        End Using
        SetAttr(infile, vbHidden)
    End Sub
    Public Sub WritePassFileLine(ByRef infile As String, ByRef inline As String, ByRef wfltype As Boolean)
        'This includes the WHOLE password entry file name path, not just the file
        On Error Resume Next
        'This one takes the FULLY CLEANED line and 'makes it a pass file' line by adding 119 to the ordinals and writing to the file
        Dim i As Integer
        Dim pline As String
        Dim linedone As String = inline
        If IO.File.Exists(infile) Then SetAttr(infile, vbNormal)
        Using wstream As New IO.StreamWriter(infile, wfltype, System.Text.Encoding.Unicode)
            pline = ""
            For i = 1 To Len(linedone)   ' ' MakeLine converts the 'clean line' to a 'PASSLINE'
                pline = pline & ChrW(AscW(Mid(linedone, i, 1)) + 119)
            Next i
            wstream.WriteLine(pline)
            wstream.Close()
        End Using
        SetAttr(infile, vbHidden)
    End Sub
    Public Function MakePassLine(ByRef inline As String) As String
        On Error Resume Next
        'This one takes the FULLY CLEANED line and 'makes it a pass file' line by adding 119 to the ordinals
        Dim i As Integer
        MakePassLine = ""
        For i = 1 To Len(inline)   ' ' MakeLine converts the 'clean line' to a 'PASSLINE'
            MakePassLine = MakePassLine & ChrW(AscW(Mid(inline, i, 1)) + 119)
        Next i
    End Function
    Public Function GetPassLine(ByRef inline As String) As String    ' This takes the line read in and converts it to ordinary text
        On Error Resume Next
        'This simply takes lone line and does the line math of subtracting 119 from the ordinals and cleaning up. Then returns the line
        GetPassLine = ""
        Dim i As Integer
        Dim tint As Integer
        For i = 1 To Len(inline)
            tint = AscW(Mid(inline, i, 1))
            If tint >= 119 Then
                GetPassLine = GetPassLine & ChrW(tint - 119)
            Else
                GetPassLine = GetPassLine & ChrW(tint)
            End If
        Next i
    End Function

#End Region

    Public Sub FlattenButton(ByRef inbut As CheckBox)

        'Makes a button have the Normal windows 7 look
        On Error Resume Next
        ADVAPI32.SetWindowRgn(inbut.Handle.ToInt32, ADVAPI32.CreateRectRgn(4, 4, inbut.Width - 4, _
                              inbut.Height - 4), True)
    End Sub

    Public Sub RaiseButton(ByRef inbut As CheckBox)
        'Make a button appear as a "banged software on and off looking button"
        On Error Resume Next
        ADVAPI32.SetWindowRgn(inbut.Handle.ToInt32, ADVAPI32.CreateRectRgn(0, 0, inbut.Width, _
                                                     inbut.Height), True)
    End Sub

#Region "    Regular File Handling functions"
    'Passfile functions
    Public Function LoadPassfile(ByRef infile As String, ByRef inctl As ListBox) As Boolean
        inctl.Items.Clear()
        LoadPassfile = False

        If IO.File.Exists(infile) = False Then Exit Function
        Dim linedone As String
        Dim pitline As String
        Using tfp As New FileIO.TextFieldParser(infile, System.Text.Encoding.Unicode)
        With tfp
            While .EndOfData = False
                Try
                    pitline = ""
                    linedone = .ReadLine
                    For i As Integer = 1 To Len(linedone)
                        pitline = pitline & ChrW(AscW(Mid(linedone, i, 1)) - 119)
                    Next i
                    inctl.Items.Add(pitline)

                Catch ex As FileIO.MalformedLineException
                    Exit Function
                End Try
            End While
        End With
        End Using
        Return True
    End Function
    Public Function LoadOldPassfile(ByRef infile As String, ByRef inctl As ListBox) As Boolean
        'This includes the WHOLE password entry file name path, not just the file
        'Returns the read in pass flie into the incontrol Or text
        'Pass in the WHOLE path to the file.  If none exists return false
        On Error Resume Next
        inctl.Items.Clear()
        LoadOldPassfile = False
        If IO.File.Exists(infile) = False Then Exit Function
        LoadOldPassfile = True

        'This section is all the reading code
        Dim k As Integer = FreeFile()  ' The number of one free file handle
        FileOpen(k, infile, OpenMode.Input, OpenAccess.Read, OpenShare.Shared)
        Dim linedone As String
        Dim pline As String
        Dim n As Integer
        While EOF(k) = False
            'Get lines until it gets to one in the file that begins with the tag.  Then extract tag info
            pline = ""
            For n = 1 To 1000
                linedone = InputString(k, 1)
                If EOF(k) = True Then Exit For
                If linedone = CR Then Exit For
                If linedone <> LF Then pline = pline & ChrW(Asc(linedone) - 119)
            Next

            If Len(pline) > 0 And Left(pline, 1) <> ";" Then
                inctl.Items.Add(pline)
            End If
        End While
        FileClose(k)
        Return True
    End Function

    Public Sub Loaddirexeclist(ByRef inpath As String, ByRef inctl As ListBox)
        ' Loads executables and htm files in a directory into the exe list USED Ver 2.9.0.1
        On Error Resume Next
        If IO.Directory.Exists(inpath) = False Then Exit Sub
        inctl.Items.Clear()
        ' Both cases are asked for: the program stores the names it copies in upper case, and a
        ' case-sensitive file system matches the pattern's case.
        For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
        inpath, FileIO.SearchOption.SearchTopLevelOnly, "*.exe", "*.EXE")
            inctl.Items.Add(getfilefrompath(foundFile))
        Next

        For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
        inpath, FileIO.SearchOption.SearchTopLevelOnly, "*.htm", "*.HTM")
            inctl.Items.Add(getfilefrompath(foundFile))
        Next

    End Sub
    'ListBox Functions
    Public Function LoadfiletoList(ByRef infile As String, ByRef inctl As ListBox) As Boolean
        inctl.Items.Clear()
        LoadfiletoList = False

        If IO.File.Exists(infile) = False Then Exit Function
        Using tfp As New FileIO.TextFieldParser(infile)
        With tfp
            While .EndOfData = False
                Try
                    inctl.Items.Add(.ReadLine)

                Catch ex As FileIO.MalformedLineException
                    Exit Function
                End Try
            End While
        End With
        End Using
        Return True
    End Function
    Public Function LoadfiletoListNoDupes(ByRef infile As String, ByRef inctl As ListBox) As Boolean
        inctl.Items.Clear()
        LoadfiletoListNoDupes = False
        Dim linedone As String

        If IO.File.Exists(infile) = False Then Exit Function
        Using tfp As New FileIO.TextFieldParser(infile)
        With tfp
            While .EndOfData = False
                Try
                    linedone = .ReadLine
                    If StringInList(inctl, linedone, True, 0) = -1 Then inctl.Items.Add(linedone)
                Catch ex As FileIO.MalformedLineException
                    Exit Function
                End Try
            End While
        End With
        End Using
        Return True
    End Function
    Public Function LoadfiletoListAppend(ByRef infile As String, ByRef inctl As ListBox) As Boolean
        LoadfiletoListAppend = False
        If IO.File.Exists(infile) = False Then Exit Function
        Using tfp As New FileIO.TextFieldParser(infile)
        With tfp
            While .EndOfData = False
                Try
                    inctl.Items.Add(.ReadLine)

                Catch ex As FileIO.MalformedLineException
                    Exit Function
                End Try
            End While
        End With
        End Using
        Return True
    End Function

    Public Function LoadfiletoListTrim(ByRef infile As String, ByRef inctl As ListBox) As Boolean
        inctl.Items.Clear()
        LoadfiletoListTrim = False
        Dim linedone As String
        If IO.File.Exists(infile) = False Then Exit Function
        Using tfp As New FileIO.TextFieldParser(infile)
        With tfp
            While .EndOfData = False
                Try
                    linedone = Trim(.ReadLine)
                    If linedone <> "" Then inctl.Items.Add(linedone)
                Catch ex As FileIO.MalformedLineException
                    Exit Function
                End Try
            End While
        End With
        End Using
        Return True
    End Function
    'Combobox to file functions
    Public Function Loadfiletocombo(ByRef infile As String, ByRef inctl As ComboBox) As Boolean
        inctl.Items.Clear()
        Loadfiletocombo = False
        If IO.File.Exists(infile) = False Then Exit Function
        Using tfp As New FileIO.TextFieldParser(infile)
        With tfp
            While .EndOfData = False
                Try
                    inctl.Items.Add(GetLineArg(.ReadLine, 1))

                Catch ex As FileIO.MalformedLineException
                    Loadfiletocombo = False
                    Exit Function
                End Try
            End While
        End With
        End Using
        Return True
    End Function
    'Passfile functions
    Public Function LoadfileZeroLen(ByRef infile As String, ByRef inctl As ListBox) As Boolean
        inctl.Items.Clear()
        LoadfileZeroLen = False
        If IO.File.Exists(infile) = False Then Exit Function
        Using tfp As New FileIO.TextFieldParser(infile)
        With tfp
            While .EndOfData = False
                Try
                    inctl.Items.Add(.ReadLine)
                Catch ex As FileIO.MalformedLineException
                    LoadfileZeroLen = False
                    Exit Function
                End Try
            End While
        End With
        End Using
        Return True
    End Function

#End Region

#Region "BOM	Flle	Handling	Functions"
    Public Sub WriteBOMFileList(ByRef pn As String, ByRef inlist As ListBox, ByRef wfltype As Boolean)

        'We take the contents of the inlist and write it out as a BOM file
        'For boms requires that underground be boms underground
        On Error Resume Next
        If Trim(pn) = "" Then Exit Sub

        Dim lookup As String
        Dim i As Integer
        Dim convpart As String
        Dim qty As String
        If InStr(pn, "+update") > 0 Then convpart = ConverToDocPN(GetLeftOf(pn, "+update")) & "+update" Else convpart = ConverToDocPN(pn)
        Err.Clear()

        Using wstream As New IO.StreamWriter(DBPath & BOMPath & convpart & BOMPattern, wfltype, System.Text.Encoding.Unicode)
            For i = 0 To inlist.Items.Count - 1
                lookup = inlist.Items(i).ToString
                convpart = GetLeftOf(lookup, TB) 'don't write the description
                qty = GetRightOf(inlist.Items(i).ToString, TB)
                wstream.WriteLine(ConverToDocPN(convpart) & TB & qty)
            Next
            wstream.Close()
        End Using
        If Err.Number <> 0 Then MsgBox("ERROR!  " & Err.Description & "  BOM file for '" & DisplayPN(pn) & "' was not saved.")
    End Sub
    Public Sub WriteBOMFileGrid(ByRef pn As String, ByRef ingrid As DataGridView, ByRef wfltype As Boolean)

        'We take the contents of the ingrid and write it out as a BOM file
        'For boms requires that underground be boms underground
        On Error Resume Next
        If Trim(pn) = "" Then Exit Sub

        Dim i As Integer
        Dim convpart As String
        Dim qty As String
        Dim rev As String
        If InStr(pn, "+update") > 0 Then convpart = ConverToDocPN(GetLeftOf(pn, "+update")) & "+update" Else convpart = ConverToDocPN(pn)
        Err.Clear()

        Using wstream As New IO.StreamWriter(DBPath & BOMPath & convpart & BOMPattern, wfltype, System.Text.Encoding.Unicode)
            For i = 0 To ingrid.Rows.Count - 1
                If ingrid.Rows(i).IsNewRow Then Continue For
                convpart = Convert.ToString(ingrid.Rows(i).Cells(6).Value)
                rev = Trim(Convert.ToString(ingrid.Rows(i).Cells(3).Value))
                If InStr(rev, " ") > 0 Then rev = GetLeftOf(rev, " ")
                qty = Convert.ToString(ingrid.Rows(i).Cells(5).Value)
                wstream.WriteLine(ConverToDocPN(convpart) & TB & rev & TB & qty)
            Next
            wstream.Close()
        End Using
        If Err.Number <> 0 Then MsgBox("ERROR!  " & Err.Description & "  BOM file for '" & DisplayPN(pn) & "' was not saved.")
    End Sub
    Public Sub LoadBOMfile(ByRef pn As String, ByRef inctl As ListBox)

        'Here we read a BOM file into the inctl
        'Each line of the file is:
        'underground/part<rev><tab>qty
        '**********************
        'The name of the file is
        'underground/part.bom
        'For boms requires that underground be boms underground
        inctl.Items.Clear()
        Dim convpart As String = pn
        Dim lookup As String

        If InStr(convpart, "+update") > 0 Then convpart = ConverToDocPN(GetLeftOf(convpart, "+update")) & "+update" Else convpart = ConverToDocPN(convpart)
        If IO.File.Exists(DBPath & BOMPath & convpart & BOMPattern) = False Then Exit Sub

        Using tfp As New FileIO.TextFieldParser(DBPath & BOMPath & convpart & BOMPattern)
        With tfp
            While .EndOfData = False
                Try
                    'Get the partnumber out
                    lookup = .ReadLine
                    If Len(lookup) > 0 Then
                        convpart = GetLeftOf(lookup, TB)
                        If convpart <> "" Then
                            lookup = GetRightOf(lookup, TB)
                            inctl.Items.Add(ConverDocToPN(convpart) & TB & lookup)
                        End If
                    End If
                Catch ex As FileIO.MalformedLineException
                    Exit Sub
                End Try
            End While
        End With
        End Using
    End Sub

#End Region

End Module
