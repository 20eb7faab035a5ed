' Parses, validates and reformats part-number strings, which are built from a prefix, a body and
' an optional revision after a separator, and moves tab-delimited BOM lines between list boxes and
' grids. Every parser reads the same module-level format settings (revsepform, revcharlen,
' prfxlen, prfxcharlen, minpnlen and the allowed-character patterns), so changing one setting
' changes how every routine splits a number. IsPN is the gatekeeper that the line and release
' checks call first. GetPNRev and GetPNRoot split a number at the same separator positions, and
' GetPNBody, GetPNDocRoot and GetHighestUnrelRev are built on them. Each routine uses On Error
' Resume Next, so a failing statement is skipped and whatever value was already assigned is
' returned.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Module PDM1


    ''' <summary>
    ''' Builds the list of known revisions for a root, then picks the highest. Part lines loaded
    ''' into frmNull.lstTPL for the root's prefix are filtered to those whose root equals inroot,
    ''' and their revisions are collected in frmNull.lstprev. Both lists are cleared or reloaded on
    ''' every call, so they only ever hold the latest request.
    ''' </summary>
    Public Function GetHighestUnrelRev(ByVal inroot As String) As String
        On Error Resume Next
        Dim temp3 As String
        Dim ind, val1, highval As Integer
        Dim lettercount, temp As String
        Dim tpn As String
        frmNull.lstprev.Items.Clear()
        tpn = GetPNPrfx(inroot)
        LoadPartFile(tpn, frmNull.lstTPL, True)
        For ind = 0 To frmNull.lstTPL.Items.Count - 1
            lettercount = frmNull.lstTPL.Items(ind).ToString
            If GetPNRoot(lettercount) = inroot Then
                frmNull.lstprev.Items.Add(GetPNRev(lettercount))
            End If
        Next
        highval = 0
        ' When revrel is "L", only all-digit revisions are ranked. The >= test means that, of
        ' equal values, the last one listed wins.
        If revrel = "L" Then
            temp3 = ""
            For ind = 0 To frmNull.lstprev.Items.Count - 1
                temp = Trim(frmNull.lstprev.Items(ind).ToString)
                If NumbersOnly(temp) = True Then
                    If temp = "" Then
                        val1 = -1
                    Else
                        val1 = Val(temp)
                    End If
                    If val1 >= highval Then
                        highval = val1
                        temp3 = temp
                    End If
                End If
            Next

        Else
            temp3 = ""
            For ind = 0 To frmNull.lstprev.Items.Count - 1
                temp = frmNull.lstprev.Items(ind).ToString
                ' Val is 0 for a letter revision, so letters are ranked as base-26 digits offset
                ' by ECO_NOTIFS. "AB" scores 26*(Asc("A")-ECO_NOTIFS)+(Asc("B")-ECO_NOTIFS), while
                ' a numeric revision such as "3" keeps its value 3. A literal "0" also stays 0.
                val1 = Val(temp)
                If val1 = 0 And Len(temp) > 0 Then
                    If Len(temp) = 1 Then
                        val1 = Asc(temp) - ECO_NOTIFS
                    ElseIf Len(temp) = 2 Then
                        val1 = 26 * (Asc(Mid(temp, 1, 1)) - ECO_NOTIFS) + (Asc(Mid(temp, 2, 1)) - ECO_NOTIFS)
                    Else
                        val1 = 26 * 26 * (Asc(Mid(temp, 1, 1)) - ECO_NOTIFS) + 26 * (Asc(Mid(temp, 2, 1)) - ECO_NOTIFS) + (Asc(Mid(temp, 3, 1)) - ECO_NOTIFS)
                    End If
                End If
                ' The strict > keeps the first of equal values, and a revision scoring 0 or less
                ' is never picked because highval starts at 0.
                If val1 > highval Then
                    highval = val1
                    temp3 = temp
                End If
            Next
        End If
        ' When no revision qualified, the bare root is returned. Otherwise the winner is
        ' re-attached with the separator, as root & revsepform & rev.
        If temp3 = "" Then
            Return inroot
        End If
        Return inroot & revsepform & temp3
    End Function
    ''' <summary>
    ''' True only for a valid number that IsRelPN rejects, which includes a number with no revision
    ''' at all.
    ''' </summary>
    Public Function IsNonRelPN(ByRef tpnstr As String) As Boolean
        'non-revd args: PRFX-20000
        On Error Resume Next
        IsNonRelPN = False
        If IsPN(tpnstr) = False Then Exit Function
        If IsRelPN(tpnstr) = True Then Exit Function
        IsNonRelPN = True
    End Function
    ''' <summary>
    ''' A released number must be valid, must carry a revision according to IsRevdPN, and every
    ''' revision character must match the relrevform pattern.
    ''' </summary>
    Public Function IsRelPN(ByRef tpnstr As String) As Boolean
        'released args: PRFX-20000-RDC or PRFX'20000
        On Error Resume Next
        Dim temp As String
        Dim ind As Integer
        IsRelPN = False
        If IsPN(tpnstr) = False Then Exit Function
        If IsRevdPN(tpnstr) = False Then Exit Function
        temp = GetPNRev(tpnstr)
        For ind = 1 To Len(temp)
            If Mid(temp, ind, 1) Like relrevform = False Then Exit Function
        Next
        IsRelPN = True
    End Function
    Public Function IsPN(ByRef tpnstr As String) As Boolean
        On Error Resume Next
        Dim ind As Integer
        Dim revonly, temp As String
        IsPN = False
        ' Each check below exits early with False, so the order only matters for speed. The first
        ' failing rule decides.
        temp = Trim(tpnstr)
        If temp = "" Then Exit Function
        If revsepform = "R" And Right(temp, 1) = revsepform Then Exit Function
        If Right(temp, 1) = "-" Then Exit Function
        If Right(temp, 1) = "." Then Exit Function
        If Len(temp) < minpnlen Then Exit Function
        ' The prefix separator, when one is configured, must sit exactly at position prfxlen, so
        ' prfxlen counts the separator itself.
        If prfxsepform <> "" And Mid(temp, prfxlen, 1) <> prfxsepform Then Exit Function
        For ind = 1 To prfxcharlen
            If Mid(temp, ind, 1) Like allowableprefixchars = False Then Exit Function
        Next ind
        ' Only the text after the first prfxlen characters is checked from here on, as body plus
        ' optional revision.
        temp = Right(temp, Len(temp) - prfxlen)
        If InStr(temp, revsepform) > 0 Then
            revonly = ""
            ' The allowed revision length depends on revcharlen. Below 4 it is exactly revcharlen
            ' characters, 4 allows 1 or 2, 5 allows 2 or 3, and any larger value allows 1 to 3. If
            ' revsepform were "-" and revcharlen were 4, then "20000-B" would yield revision "B"
            ' and body "20000".
            If revcharlen < 4 Then
                If Mid(temp, Len(temp) - revcharlen, 1) = revsepform Then
                    revonly = Right(temp, revcharlen)
                End If
            ElseIf revcharlen = 4 Then
                If Mid(temp, Len(temp) - 1, 1) = revsepform Or Mid(temp, Len(temp) - 2, 1) = revsepform Then
                    revonly = Right(temp, Len(temp) - GetLastOf(temp, revsepform))
                End If
            ElseIf revcharlen = 5 Then
                If Mid(temp, Len(temp) - 2, 1) = revsepform Or Mid(temp, Len(temp) - 3, 1) = revsepform Then
                    revonly = Right(temp, Len(temp) - GetLastOf(temp, revsepform))
                End If
            Else
                If Mid(temp, Len(temp) - 1, 1) = revsepform Or Mid(temp, Len(temp) - 2, 1) = revsepform Then
                    revonly = Right(temp, Len(temp) - GetLastOf(temp, revsepform))
                Else
                    If Len(temp) > 3 Then
                        If Mid(temp, Len(temp) - 3, 1) = revsepform Then
                            revonly = Right(temp, Len(temp) - GetLastOf(temp, revsepform))
                        End If
                    End If
                End If
            End If

            ' A revision may only hold uppercase letters and digits. Once accepted, it and its
            ' separator are cut off, so the body test below never sees them.
            If revonly <> "" Then
                For ind = 1 To Len(revonly)
                    If Mid(revonly, ind, 1) Like "[A-Z0-9]" = False Then Exit Function
                Next
                temp = Left(temp, Len(temp) - (Len(revonly) + 1))
            End If
        End If
        For ind = 1 To Len(temp)
            If Mid(temp, ind, 1) Like allowablechars = False Then Exit Function
        Next
        ' The body may not start or end with "-" or ".", and may not hold two of them next to each
        ' other in any order.
        If Right(temp, 1) = "-" Then Exit Function
        If Right(temp, 1) = "." Then Exit Function
        If Left(temp, 1) = "-" Then Exit Function
        If Left(temp, 1) = "." Then Exit Function
        If InStr(temp, "--") > 0 Then Exit Function
        If InStr(temp, "..") > 0 Then Exit Function
        If InStr(temp, "-.") > 0 Then Exit Function
        If InStr(temp, ".-") > 0 Then Exit Function


        IsPN = True
    End Function
    Public Function getpnfromline(ByRef tpnstr As String) As String
        'returns pn or zero len str
        On Error Resume Next
        Dim temp, temp2 As String
        getpnfromline = ""
        temp = tpnstr
        ' Only the first argument of the line is tested. Anything that fails IsPN gives an empty
        ' string rather than an error.
        temp2 = Trim(GetLineArg(temp, 1))
        If IsPN(temp2) = True Then getpnfromline = temp2
    End Function
    Public Function getdescfromline(ByRef tpnstr As String) As String
        'strip out tabs, etc. and split out from text
        On Error Resume Next
        Dim temp2, pnpart As String
        getdescfromline = ""
        temp2 = tpnstr
        pnpart = getpnfromline(temp2)
        ' The part number's length is cut from the left of the line. When no part number is found,
        ' nothing is cut and the whole trimmed line becomes the description.
        getdescfromline = Trim(Right(temp2, Len(temp2) - Len(pnpart)))
        ' Trim removes spaces but not tabs, so leading tabs are stripped here. Only the text up to
        ' the next tab is then kept.
        Do While Len(getdescfromline) > 0 And Left(getdescfromline, 1) = TB
            getdescfromline = Right(getdescfromline, Len(getdescfromline) - 1)
        Loop
        If InStr(getdescfromline, TB) > 0 Then getdescfromline = GetLeftOf(getdescfromline, TB)
    End Function
    Public Function GetAdjustedBOMPN(ByRef tpnstr As String) As String
        'get str to add to make neat in bom
        On Error Resume Next
        Dim temp As String
        Dim tabstd As Short
        Dim ind As Integer
        temp = tpnstr
        GetAdjustedBOMPN = temp
        ind = Len(tpnstr)
        ' Numbers shorter than minpnlen or longer than 31 characters come back unpadded.
        If ind < minpnlen Then Exit Function
        If ind > 31 Then Exit Function
        ' Tab stops are every 8 columns, and the target is column 32, or 33 for an 8-character
        ' number when a prefix separator is used. A 10-character number steps 10→16→24→32 and gets
        ' three tabs. An 8-character number with a separator steps 8→16→24→32→40 and gets four
        ' tabs.
        If ind = 8 And prfxsepform <> "" Then
            tabstd = 33
        Else
            tabstd = 32
        End If
        Do While ind < tabstd
            ind = ind + (8 - (ind Mod 8))
            temp = temp & TB
        Loop
        GetAdjustedBOMPN = temp
    End Function
    Public Function GetAdjustedSpacePN(ByRef tpnstr As String) As String
        'get str to add to make neat in bom
        On Error Resume Next
        Dim temp As String
        Dim tabstd As Short
        Dim ind As Integer
        temp = tpnstr
        GetAdjustedSpacePN = temp
        ind = Len(tpnstr)
        If ind < minpnlen Then Exit Function
        If ind > 31 Then Exit Function
        ' Unlike GetAdjustedBOMPN, the 33 target is used for every 8-character number, whether or
        ' not a prefix separator is set.
        If ind = 8 Then
            tabstd = 33
        Else
            tabstd = 32 'next tab
        End If
        ' Each step adds the spaces needed to reach the next multiple of 8. A length of 10
        ' therefore gets 22 spaces, so this lines up with the tab version.
        Do While ind < tabstd
            temp = temp & Space(8 - (ind Mod 8))
            ind = ind + (8 - (ind Mod 8))
        Loop
        GetAdjustedSpacePN = temp
    End Function
    Public Function GetPNRev(ByRef key As String) As String
        'assumes pn is in root+sep+rev format
        On Error Resume Next
        Dim display, temp As String
        Dim ind As Integer
        GetPNRev = ""
        display = Trim(key)
        ' A "+update" suffix is cut off before the revision is looked for, so it is never returned
        ' as part of the revision.
        If InStr(display, "+update") > 0 Then
            temp = "+update"
            display = GetLeftOf(display, temp)
        End If
        ' The separator positions tried here match GetPNRoot and IsPN. Below 4, a fixed-length
        ' revision must follow a separator and the string must be at least revcharlen+1+minpnlen
        ' long. Larger settings try the shorter revision first, for example "X-B" before "X-BC".
        If revcharlen < 4 Then
            If Len(display) < revcharlen + 1 + minpnlen Then Exit Function
            ind = Len(display) - revcharlen
            If Mid(display, ind, 1) <> revsepform Then Exit Function
            GetPNRev = Mid(display, ind + 1, revcharlen)
        ElseIf revcharlen = 4 Then
            If Len(display) < 2 + minpnlen Then Exit Function
            If Mid(display, Len(display) - 1, 1) = revsepform Then
                GetPNRev = Right(display, 1)
            ElseIf Mid(display, Len(display) - 2, 1) = revsepform Then
                GetPNRev = Right(display, 2)
            Else
                Exit Function
            End If
        ElseIf revcharlen = 5 Then
            ' This branch has no minimum-length check, unlike the others.
            If Mid(display, Len(display) - 2, 1) = revsepform Then
                GetPNRev = Right(display, 2)
            ElseIf Mid(display, Len(display) - 3, 1) = revsepform Then
                GetPNRev = Right(display, 3)
            Else
                Exit Function
            End If
        Else
            If Len(display) < 2 + minpnlen Then Exit Function
            If Mid(display, Len(display) - 1, 1) = revsepform Then
                GetPNRev = Right(display, 1)
            ElseIf Mid(display, Len(display) - 2, 1) = revsepform Then
                GetPNRev = Right(display, 2)
            ElseIf Mid(display, Len(display) - 3, 1) = revsepform Then
                GetPNRev = Right(display, 3)
            Else
                ' Without a separator at any allowed position, the empty string set above is
                ' returned.
                Exit Function
            End If
        End If
    End Function
    ''' <summary>
    ''' Uses the same separator positions as GetPNRev, but every exit jumps to lastlines instead of
    ''' returning.
    ''' </summary>
    Public Function GetPNRevA(ByRef key As String) As String
        'gets revision but preserves +update
        On Error Resume Next
        Dim display, temp As String
        Dim ind As Integer
        GetPNRevA = ""
        display = Trim(key)
        If InStr(display, "+update") > 0 Then
            temp = "+update"
            display = GetLeftOf(display, temp)
        End If
        If revcharlen < 4 Then
            If Len(display) < revcharlen + 1 + minpnlen Then GoTo lastlines
            ind = Len(display) - revcharlen
            If Mid(display, ind, 1) <> revsepform Then GoTo lastlines
            GetPNRevA = Mid(display, ind + 1, revcharlen)
        ElseIf revcharlen = 4 Then
            If Len(display) < 2 + minpnlen Then GoTo lastlines
            If Mid(display, Len(display) - 1, 1) = revsepform Then
                GetPNRevA = Right(display, 1)
            ElseIf Mid(display, Len(display) - 2, 1) = revsepform Then
                GetPNRevA = Right(display, 2)
            Else
                GoTo lastlines
            End If
        ElseIf revcharlen = 5 Then
            If Mid(display, Len(display) - 2, 1) = revsepform Then
                GetPNRevA = Right(display, 2)
            ElseIf Mid(display, Len(display) - 3, 1) = revsepform Then
                GetPNRevA = Right(display, 3)
            Else
                GoTo lastlines
            End If
        Else
            If Len(display) < 2 + minpnlen Then GoTo lastlines
            If Mid(display, Len(display) - 1, 1) = revsepform Then
                GetPNRevA = Right(display, 1)
            ElseIf Mid(display, Len(display) - 2, 1) = revsepform Then
                GetPNRevA = Right(display, 2)
            ElseIf Mid(display, Len(display) - 3, 1) = revsepform Then
                GetPNRevA = Right(display, 3)
            Else
                GoTo lastlines
            End If
        End If
lastlines:
        ' Because the suffix test uses the original key, a key with "+update" but no revision
        ' returns just "+update".
        If InStr(key, "+update") > 0 Then
            GetPNRevA = GetPNRevA & "+update"
        End If
    End Function
    Public Sub CopyBOMListtoGridData(ByRef inlist As ListBox, ByRef ingrid As DataGridView)
        'assumes one-to-one methods
        On Error Resume Next
        Dim ind As Integer
        Dim arr(7) As String
        ' The grid is rebuilt from scratch. Line arguments 1 to 6 fill array slots 0 and 2 to 6,
        ' so column 1 is left unfilled, the column that getbomgridline skips.
        ingrid.Rows.Clear()
        For ind = 0 To inlist.Items.Count - 1
            arr(0) = GetLineArg(inlist.Items(ind).ToString, 1)
            arr(2) = GetLineArg(inlist.Items(ind).ToString, 2)
            arr(3) = GetLineArg(inlist.Items(ind).ToString, 3)
            arr(4) = GetLineArg(inlist.Items(ind).ToString, 4)
            arr(5) = GetLineArg(inlist.Items(ind).ToString, 5)
            arr(6) = GetLineArg(inlist.Items(ind).ToString, 6)
            ingrid.Rows.Add(arr)
            ' Only column 2 is colored, using the status found from that column's own text.
            ingrid.Item(2, ingrid.Rows.Count - 1).Style.BackColor = GetStatColor(ReturnStatus(arr(2)))
        Next
        ingrid.Visible = True

    End Sub
    Public Function getbomgridline(ByRef ingrid As DataGridView, ByRef tind As Integer) As String
        'ret item assy line
        On Error Resume Next
        Dim ind As Integer
        getbomgridline = ""
        If ingrid.Columns.Count = 0 Then Exit Function
        For ind = 0 To ingrid.Columns.Count - 1
            ' Column 1 is left out, mirroring CopyBOMListtoGridData. A cell whose Value is Nothing
            ' raises an error that On Error Resume Next skips, so that cell and its tab are
            ' dropped from the line.
            If ind <> 1 Then getbomgridline = getbomgridline & ingrid.Rows(tind).Cells(ind).Value.ToString & TB
        Next
        ' Drops the trailing tab. If the loop added nothing, Left receives -1, which raises an
        ' error that is skipped, and the empty result stands.
        getbomgridline = Left(getbomgridline, Len(getbomgridline) - 1)
    End Function
    Public Function getgridline(ByRef inrow As DataGridViewRow) As String
        'ret  line
        On Error Resume Next
        Dim ind As Integer
        getgridline = ""
        If inrow.Cells.Count = 0 Then Exit Function
        For ind = 0 To inrow.Cells.Count - 1
            ' Unlike getbomgridline, every cell is joined, in column order.
            getgridline = getgridline & inrow.Cells(ind).Value.ToString & TB
        Next
        getgridline = Left(getgridline, Len(getgridline) - 1)
    End Function

    Public Function GetPNBody(ByRef key As String) As String
        'removes prefix and revision
        On Error Resume Next
        Dim temp As String
        'assumes that revision is seperated by -
        'and does not use char that is used in any form of the body name
        temp = GetPNRoot(key)
        GetPNBody = ""
        If temp = "" Then Exit Function

        ' Strips the first prfxlen characters of the root, and removes one leading "-" if any is
        ' left. If prfxlen counted only "PRFX", then "PRFX-20000" would become "-20000" and then
        ' "20000".
        GetPNBody = Right(temp, Len(temp) - prfxlen)
        If Left(GetPNBody, 1) = "-" Then GetPNBody = GetRightOf(GetPNBody, "-")
    End Function
    Public Function GetPNRoot(ByRef key As String) As String
        'removes revision
        On Error Resume Next
        Dim ind As Integer

        'assumes that revision is seperated by -
        'and does not use char that is used in any form of the body name
        Dim display As String
        display = Trim(key)
        GetPNRoot = ""
        If display = "" Then Exit Function

        ' Everything from the first "+" on is dropped, a wider cut than the "+update"-only cut in
        ' GetPNRev.
        If InStr(display, "+") > 0 Then display = GetLeftOf(display, "+")
        ind = Len(display)
        ' A number without a revision is returned as the trimmed, "+"-stripped input.
        If IsRevdPN(display) = False Then
            GetPNRoot = display
            Exit Function
        End If
        ' The separator positions and revision lengths mirror GetPNRev, so the root and the
        ' revision rejoin as root & revsepform & rev.
        If revcharlen < 4 Then
            GetPNRoot = Left(display, ind - (revcharlen + 1))
        ElseIf revcharlen = 4 Then
            If Mid(display, ind - 1, 1) = revsepform Then
                GetPNRoot = Left(display, ind - 2)
            ElseIf Mid(display, ind - 2, 1) = revsepform Then
                GetPNRoot = Left(display, ind - 3)
            End If
        ElseIf revcharlen = 5 Then
            If Mid(display, ind - 2, 1) = revsepform Then
                GetPNRoot = Left(display, ind - 3)
            ElseIf Mid(display, ind - 3, 1) = revsepform Then
                GetPNRoot = Left(display, ind - 4)
            End If
        Else
            If Mid(display, ind - 1, 1) = revsepform Then
                GetPNRoot = Left(display, ind - 2)
            ElseIf Mid(display, ind - 2, 1) = revsepform Then
                GetPNRoot = Left(display, ind - 3)
            ElseIf Mid(display, ind - 3, 1) = revsepform Then
                GetPNRoot = Left(display, ind - 4)
            End If
        End If
    End Function
    Public Function GetPNDocRoot(ByRef key As String) As String
        'changes - to std sep form so that document locations 
        'can be tracked consistantly.
        On Error Resume Next
        Dim temp, temp2, temp3 As String
        temp3 = ""
        GetPNDocRoot = temp3
        temp = GetPNPrfx(key)
        temp2 = GetPNBody(key)
        ' Gives an empty string if either the prefix or the body is empty. Otherwise both are
        ' joined with StdPrfxSepChar whatever separator the input used.
        If temp = "" Or temp2 = "" Then Exit Function
        temp3 = temp & StdPrfxSepChar & temp2
        GetPNDocRoot = temp3
    End Function
    Public Function GetPNPrfx(ByRef key As String) As String
        'removes rest of part name - only returns prfx
        'assumes that prfx is at the front of the part name
        On Error Resume Next
        Dim temp As String
        temp = key
        GetPNPrfx = ""
        ' Only the text before the first tab is used. The prefix is prfxcharlen characters, which
        ' can differ from the prfxlen used to cut the body.
        If InStr(temp, TB) > 0 Then temp = GetLeftOf(temp, TB)
        GetPNPrfx = Left(temp, prfxcharlen)
    End Function
    Public Function GetIndents(ByRef stra As String) As Integer
        'returns the # of leading white spaces
        On Error Resume Next
        Dim ind As Integer
        ' When the loop runs to the end, ind is Len+1, so an all-space string returns its length
        ' and an empty string returns 0.
        For ind = 1 To Len(stra)
            If Mid(stra, ind, 1) = " " Then
            Else
                Exit For
            End If
        Next
        GetIndents = ind - 1
    End Function
    Public Function GetTabs(ByRef stra As String) As Integer
        'returns the # of leading tabs
        On Error Resume Next
        Dim temp As String
        Dim ind As Integer
        ' Counts only leading tabs the same way, so "  x" with spaces returns 0.
        For ind = 1 To Len(stra)
            temp = Mid(stra, ind, 1)
            If temp = TB Then
            Else
                Exit For
            End If
        Next
        GetTabs = ind - 1
    End Function
    Public Function StripOffLeadingDelims(stra As String, delim As String) As String
        'removes specified start of str delim (short and quick way)
        On Error Resume Next
        Dim temp As String
        Dim ind As Integer
        temp = ""
        ' Each character is compared with the whole delim, so a delimiter longer than one
        ' character never matches and the string comes back unchanged.
        For ind = 1 To Len(stra)
            If Mid(stra, ind, 1) = delim Then
            Else
                Exit For
            End If
        Next
        ' ind-1 is the count of leading delimiters, so "--ab" with delim "-" returns "ab".
        temp = Right(stra, Len(stra) - (ind - 1))
        StripOffLeadingDelims = temp
    End Function
End Module
