' Looks up part descriptions and status by part number, and splits or reshapes revision-range
' strings. ReturnDescription and ReturnStatus trim the key and, when IncludeRev is off, replace a
' revised part number with its latest revision. They then fetch the part's line with GetPnInfo and
' pull one field from it. GetDescription instead scans the .DAT file chosen by the key's prefix
' and passes the first matching line to LoadKey. Nearly every function uses On Error Resume Next,
' so a failure gives an empty or partial result rather than an exception.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Module PDM1

    Public Function InstrQty(ByRef inputtext As String, ByRef inputcompare As String) As Integer
        On Error Resume Next
        Dim inpt, cmp As String
        Dim instrpos, strpos As Integer

        inpt = inputtext
        cmp = inputcompare
        strpos = 0

        instrpos = VB.InStr(inpt, cmp)
        Do While instrpos > 0
            ' Drops text only through the first character of the match, so overlapping matches are
            ' counted: "aaa" searched for "aa" gives 2.
            inpt = VB.Right(inpt, VB.Len(inpt) - VB.InStr(inpt, cmp))
            strpos = strpos + 1
            instrpos = VB.InStr(inpt, cmp)
        Loop

        InstrQty = strpos
    End Function

    Public Function ReturnDescription(ByRef key As String) As String
        On Error Resume Next
        Dim tStr, temp As String
        Dim templine, tline As String

        ReturnDescription = ""
        temp = VB.Trim(key)
        ' With IncludeRev off, a revised number is swapped for the latest revision of its root, so
        ' callers see current data.
        If Not IncludeRev And IsRevdPN(temp) Then
            tStr = GetPNRoot(temp)
            temp = GetLatestRevPN(tStr)
        End If
        tline = GetPnInfo(temp)
        ' An empty info line means the part was not found, and the empty result is kept.
        If Not tline = "" Then
            templine = GetPartsLineDesc(tline)
            ReturnDescription = templine
        End If
    End Function

    Public Function ReturnStatus(ByRef key As String) As String
        On Error Resume Next
        Dim tStr, temp As String
        Dim templine, tline As String

        ReturnStatus = ""
        temp = VB.Trim(key)
        If Not IncludeRev And IsRevdPN(temp) Then
            tStr = GetPNRoot(temp)
            temp = GetLatestRevPN(tStr)
        End If
        tline = GetPnInfo(temp)
        ' Same not-found rule as ReturnDescription: an empty info line leaves the result empty.
        If Not tline = "" Then
            templine = GetPartsLineStatus(tline)
            ReturnStatus = templine
        End If
    End Function

    Public Function GetFileWithoutExtension(ByRef tfile As String) As String
        On Error Resume Next
        Dim tpos As Integer, ttfile As String
        ttfile = tfile
        ' Scans from the end and cuts at a dot with at most six characters after it: "report.txt"
        ' has its dot at 7 of 10, so it gives "report". A dot in position 1 leaves the name whole.
        For tpos = Len(tfile) To 1 Step -1
            If Mid(tfile, tpos, 1) = "." Then
                If Len(tfile) - tpos < 7 Then
                    tpos = tpos - 1
                    If tpos > 0 Then
                        ttfile = Left(tfile, tpos)
                    End If
                End If
            End If
        Next
        GetFileWithoutExtension = ttfile
    End Function

    Public Function SetDescLen(ByRef tdesc As String) As String
        On Error Resume Next
        Dim ttdesc As String
        ttdesc = tdesc
        ' Caps descriptions at 60 characters.
        If Len(ttdesc) > 60 Then
            ttdesc = Left(ttdesc, 60)
        End If
        SetDescLen = ttdesc
    End Function

    ' Routines to return part information.
    Public Sub GetDescription(ByRef key As String)
        Dim temp, pn As String
        Dim MyReader As Microsoft.VisualBasic.FileIO.TextFieldParser
        Dim line As String

        temp = key
        If VB.Trim(temp) = "" Then
            CurrentKey = ""
            CurrentDescription = ""
            Exit Sub
        End If

        ' Keeps only the text before the first tab, then appends a tab, so the key must match a
        ' whole first field: "12" does not match a line starting "123".
        If VB.InStr(temp, TB) <> 0 Then
            temp = VB.Left(temp, VB.InStr(temp, TB) - 1)
        End If
        temp = temp & TB

        pn = GetPNPrfx(temp)

        ' Set before the search, so a missing file, no match or a malformed line leaves this
        ' message in place.
        CurrentDescription = "Part not found in Master Parts List."
        If Not System.IO.File.Exists(DBPath & PartsPath & pn & ".DAT") Then Exit Sub

        MyReader = New Microsoft.VisualBasic.FileIO.TextFieldParser(DBPath & PartsPath & pn & ".DAT")
        Using MyReader
            Do Until MyReader.EndOfData = True
                Try
                    line = MyReader.ReadLine()
                    ' Only lines longer than the key plus tab can hold it, which also skips blank
                    ' lines before conversion.
                    If Len(line) > Len(temp) Then
                        line = ConvertPartDataLine(line)
                        If temp = VB.Left(line, Len(temp)) Then
                            LoadKey(line)
                            Exit Sub
                        End If
                    End If
                Catch ex As Microsoft.VisualBasic.FileIO.MalformedLineException
                    Exit Sub
                End Try
            Loop
        End Using
    End Sub

    Public Function GetBegrevFromStr(ByRef lststr As String) As String
        On Error Resume Next
        Dim tempPN As String
        Dim StrWorking As String
        StrWorking = VB.Trim(lststr)
        tempPN = ""
        ' A "start~end" range gives the part before "~"; otherwise the whole trimmed string is the
        ' start.
        If VB.InStr(StrWorking, "~") > 0 Then
            tempPN = GetLeftOf(VB.Trim(lststr), "~")
        Else
            tempPN = VB.Trim(lststr)
        End If
        GetBegrevFromStr = tempPN
    End Function

    Public Function GetEndrevFromStr(ByRef lststr As String) As String
        On Error Resume Next
        Dim tempPN As String

        Dim StrWorking As String

        GetEndrevFromStr = ""

        StrWorking = VB.Trim(lststr)
        ' Only the first tab-delimited field is treated as the range.
        If Not VB.InStr(StrWorking, TB) = 0 Then
            StrWorking = GetLeftOf(StrWorking, TB)
        End If

        If VB.InStr(StrWorking, "~") = 0 Then Exit Function

        tempPN = GetLeftOf(StrWorking, "~")
        ' An end revision marked with revsepform followed by "+" becomes the start part plus
        ' "+update".
        If VB.InStr(StrWorking, revsepform & "+") > 0 Then
            tempPN = tempPN & "+update"
        Else
            tempPN = GetPNRoot(tempPN)
            ' Short revision codes are rebuilt from the root and the last revcharlen characters;
            ' longer ones append everything after "~".
            If revcharlen < 4 Then
                Dim newrevstr As String
                newrevstr = revsepform & VB.Right(StrWorking, revcharlen)
                If VB.InStr(newrevstr, revsepform & "+") > 0 Then
                    newrevstr = GetRightOf(StrWorking, "~" & revsepform)
                End If
                tempPN = tempPN & newrevstr
            Else
                tempPN = tempPN & GetRightOf(StrWorking, "~")
            End If
        End If

        GetEndrevFromStr = tempPN
    End Function

    Public Function getECOnewdesc(ByRef LineIn As String) As String
        On Error Resume Next
        Dim tline As String
        tline = LineIn
        getECOnewdesc = ""
        ' Lines too short to hold a prefix, minimum part number and separator give no description.
        If Len(tline) < prfxlen + minpnlen + 4 Then Exit Function
        If VB.InStr(tline, TB) = 0 Then Exit Function
        ' The new description is the trimmed text after the first tab.
        getECOnewdesc = VB.Trim(VB.Right(tline, VB.Len(tline) - VB.InStr(tline, TB)))
    End Function

End Module
