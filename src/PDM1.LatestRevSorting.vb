' Works out the latest revision among revision strings, orders list and combo boxes by revision,
' reads the newest reference and change type from a part's ECO file, merges a BOM into one
' numbered line per part number, and mails notice of a new part number. Revisions fall into two
' families: integer revisions compared by Val, and letter revisions turned into a base-26 number.
' When both families are present, the global revrel decides which one wins. The two sort routines
' call GetLatestRevIndexFromList repeatedly on a scratch list, and the ECO readers go through
' LoadECOfile. Several routines share the scratch lists on frmNull (lstTemp, lstTemp2, lstTemp3,
' lstTemp4, lstFile), so a caller must finish with a list before another routine here refills it.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility

Partial Module PDM1


    ''' <summary>
    ''' Sends a "new P/N" mail to each notification address when EmailEnabled is set. The subject
    ''' and the body carry the same sentence, built from the key and its description.
    ''' </summary>
    Public Sub PNCreatedNotify(ByRef inkey As String)
        '-Verified0.9.44
        On Error Resume Next
        Dim esubj As String
        Dim ntfyaddr As String

        Dim descrip As String
        Dim i As Integer

        ' inkey is ByRef but is only read here.
        descrip = ReturnDescription(inkey)
        esubj = "New P/N: " & inkey & ", " & descrip & ", " & "has been created."

        ' The body goes through lstTemp and MakeStringFromList. It must be captured into
        ' EmailBodyText before GetNotifEmails reuses lstTemp for the address list.
        frmNull.lstTemp.Items.Clear()
        frmNull.lstTemp.Items.Add("New P/N: " & inkey & ", " & descrip & ", " & "has been created.")
        EmailBodyText = MakeStringFromList(frmNull.lstTemp)
        If EmailEnabled Then
            If InStr(EmailBodyText, "(PDMLynx auto-generated Email notification)") = 0 Then
                EmailBodyText = "(PDMLynx auto-generated Email notification)" & Enewline & EmailBodyText
            End If
            ' This refills lstTemp with the ECO1NOTFILE addresses. The loop then sends one mail
            ' per entry, from the current user's address.
            GetNotifEmails(ECO1NOTFILE, frmNull.lstTemp)
            For i = 0 To frmNull.lstTemp.Items.Count - 1
                ntfyaddr = frmNull.lstTemp.Items(i).ToString
                Send_Email(EmailBodyText, esubj, ntfyaddr, GetUserEmail(UserName))
            Next i
        End If
    End Sub

    ''' <summary>
    ''' Returns "rev TB cd1 TB cd2" for the latest revision among tab-separated lines whose first
    ''' field is the revision. A single line is returned unchanged and an empty list gives "".
    ''' Integer and letter maxima are tracked separately and revrel picks between them at the end.
    ''' </summary>
    Public Function GetLatestRevList(ByVal inlist As ListBox) As String
        '-Verified0.9.44
        On Error Resume Next
        Dim j As Integer        'loop counters
        Dim ix As Integer       'current max revision
        Dim ax As Integer       'current max cvt value
        Dim ixrev As String     'widget to parse line item
        Dim ixcomp As String
        Dim icd1 As String      'associated cd info on current max line item
        Dim icd2 As String
        Dim currcvt As Integer  'current item cvt
        Dim avar As String      'letter rev
        Dim ivar As String      'integer rev
        Dim avar_cd1 As String  'cd info associated with current latest revs
        Dim avar_cd2 As String
        Dim ivar_cd1 As String
        Dim ivar_cd2 As String

        GetLatestRevList = ""
        If inlist.Items.Count = 0 Then Exit Function
        If inlist.Items.Count = 1 Then
            GetLatestRevList = inlist.Items(0).ToString
            Exit Function
        End If

        ix = -1
        ax = 0
        ivar = ""
        avar = ""

        ivar_cd1 = ""
        ivar_cd2 = ""
        avar_cd1 = ""
        avar_cd2 = ""
        icd1 = ""
        icd2 = ""

        For j = 0 To inlist.Items.Count - 1
            ixrev = inlist.Items(j).ToString
            ixcomp = GetLineArg(ixrev, 1)
            ' A line with a blank revision only supplies cd fields. Each blank line overwrites
            ' icd1 and icd2, so the last such line is the one used if no revision is found at all.
            If ixcomp = "" Then
                ixrev = inlist.Items(j).ToString
                icd1 = GetLineArg(ixrev, 2)
                ixrev = inlist.Items(j).ToString
                icd2 = GetLineArg(ixrev, 3)
            Else
                ' Here only the last character decides the family. For example, "12" is integer
                ' and is ranked by Val as 12, while "12A" counts as a letter revision.
                If Microsoft.VisualBasic.Right(ixcomp, 1) Like "[0-9]" Then    'quickly determines if integer rev
                    If Val(ixcomp) > ix Then
                        ix = Val(ixcomp)
                        ivar = ixcomp

                        ixrev = inlist.Items(j).ToString
                        ivar_cd1 = GetLineArg(ixrev, 2)
                        ixrev = inlist.Items(j).ToString
                        ivar_cd2 = GetLineArg(ixrev, 3)
                    End If
                Else            'if not integer rev then alpha rev assumed
                    If Len(ixcomp) = 1 Then
                        ' Each letter is an offset from ECO_NOTIFS, weighted base 26. Two letters
                        ' with offsets 2 and 3 give 26*2+3 = 55. Three letters use 676 (26*26) for
                        ' the first.
                        currcvt = Asc(ixcomp) - ECO_NOTIFS
                    ElseIf Len(ixcomp) = 2 Then
                        currcvt = 26 * (Asc(Mid(ixcomp, 1, 1)) - ECO_NOTIFS) + (Asc(Mid(ixcomp, 2, 1)) - ECO_NOTIFS)
                    Else
                        currcvt = 676 * (Asc(Mid(ixcomp, 1, 1)) - ECO_NOTIFS) + 26 * (Asc(Mid(ixcomp, 2, 1)) - ECO_NOTIFS) + (Asc(Mid(ixcomp, 3, 1)) - ECO_NOTIFS)
                    End If

                    ' ax starts at 0, so a letter revision is kept only when its value is above 0.
                    ' Strict ">" keeps the first of equal values.
                    If currcvt > ax Then    'assumes doccorrection is limited to Z's at this time!!!
                        ax = currcvt
                        avar = ixcomp

                        ixrev = inlist.Items(j).ToString
                        avar_cd1 = GetLineArg(ixrev, 2)
                        ixrev = inlist.Items(j).ToString
                        avar_cd2 = GetLineArg(ixrev, 3)
                    End If
                End If 'currix condition
            End If 'ixcomp blank condition
        Next j      '***end for

        'gives preference to letter rev if revrel is "L", otherwise to integer rev.
        If revrel = "L" Then
            ' With revrel "L", a letter revision wins over any integer revision. The integer
            ' revision is used only when no letter revision was found.
            If avar <> "" Then
                GetLatestRevList = avar & TB & avar_cd1 & TB & avar_cd2
            ElseIf ivar <> "" Then
                GetLatestRevList = ivar & TB & ivar_cd1 & TB & ivar_cd2
            Else
                GetLatestRevList = "" & TB & icd1 & TB & icd2  'if only unrevved legacy files are present
            End If
        Else
            If ivar <> "" Then
                GetLatestRevList = ivar & TB & ivar_cd1 & TB & ivar_cd2
            ElseIf avar <> "" Then
                GetLatestRevList = avar & TB & avar_cd1 & TB & avar_cd2
            Else
                GetLatestRevList = "" & TB & icd1 & TB & icd2
            End If
        End If
    End Function

    ''' <summary>
    ''' Rebuilds the combo box from oldest to latest revision. Each pass removes the latest
    ''' remaining entry and inserts it at the top, pushing earlier picks down. For example, with
    ''' letter preference, A, C, B gives C, then B C, then A B C.
    ''' </summary>
    Public Sub SortComboRevs(ByVal inctl As ComboBox)
        On Error Resume Next
        Dim ix As Integer
        Dim iy As Integer       'index of latest file from lst to get combo pos of.
        ' lstTemp4 is shared with the ECO readers and SortListPNsbyRevs, which clear it
        ' themselves.
        frmNull.lstTemp4.Items.Clear()

        For ix = 0 To inctl.Items.Count - 1
            frmNull.lstTemp4.Items.Add(inctl.Items(ix))
        Next ix

        inctl.Items.Clear()
        Do While frmNull.lstTemp4.Items.Count > 1
            iy = GetLatestRevIndexFromList(frmNull.lstTemp4)
            ' When no remaining entry can be ranked, the first one is taken. Because each pick
            ' goes to the top, such entries come out in reverse order.
            If iy < 0 Then iy = 0
            inctl.Items.Insert(0, frmNull.lstTemp4.Items(iy))
            frmNull.lstTemp4.Items.RemoveAt(iy)
        Loop
        ' The loop stops with one item left, and that item becomes the first entry.
        inctl.Items.Insert(0, frmNull.lstTemp4.Items(0))
    End Sub

    ''' <summary>
    ''' Sorts full lines by the revision in field targ, oldest first, the same way as SortComboRevs.
    ''' lstTemp3 keeps the whole lines and lstTemp4 the parallel revisions from GetPNRev, so both
    ''' are removed at the same index to stay aligned.
    ''' </summary>
    Public Sub SortListPNsbyRevs(ByVal inctl As ListBox, ByVal targ As Short)
        On Error Resume Next
        Dim ix As Integer
        Dim iy As Integer       'index of latest file from lst to get combo pos of.

        frmNull.lstTemp3.Items.Clear()
        frmNull.lstTemp4.Items.Clear()

        For ix = 0 To inctl.Items.Count - 1
            frmNull.lstTemp3.Items.Add(inctl.Items(ix))
            frmNull.lstTemp4.Items.Add(GetPNRev(GetLineArg(inctl.Items(ix).ToString, targ)))
        Next ix

        inctl.Items.Clear()
        Do While frmNull.lstTemp4.Items.Count > 1
            iy = GetLatestRevIndexFromList(frmNull.lstTemp4)
            ' -1 means no remaining entry has a revision that can be ranked. The last line is
            ' then taken, so the lines still in lstTemp3 are put back into inctl in list order.
            If iy < 0 Then iy = frmNull.lstTemp4.Items.Count - 1
            inctl.Items.Insert(0, frmNull.lstTemp3.Items(iy))
            frmNull.lstTemp4.Items.RemoveAt(iy)
            frmNull.lstTemp3.Items.RemoveAt(iy)
        Loop
        inctl.Items.Insert(0, frmNull.lstTemp3.Items(0))
    End Sub

    ''' <summary>
    ''' Returns the index of the latest revision in a list of bare revision strings, or -1 when
    ''' nothing can be ranked. Blank entries are skipped. Unlike GetLatestRevList, the first
    ''' character decides integer versus letter.
    ''' </summary>
    Public Function GetLatestRevIndexFromList(ByVal inlist As ListBox) As Integer
        On Error Resume Next
        Dim j As Integer        'loop counters
        Dim ix As Integer       'current max revision
        Dim ax As Integer       'current max cvt value
        Dim ixrev As String     'widget to parse line item
        Dim currix As Integer   'current index in list of latest rev candidates
        Dim currax As Integer
        Dim currcvt As Integer  'current item cvt
        Dim avar As String      'letter rev
        Dim ivar As String      'integer rev

        GetLatestRevIndexFromList = -1
        ix = -1
        ' ax starts at -1 here, so a letter revision worth 0 can still be chosen. With equal
        ' values, the lowest index is kept.
        ax = -1
        currix = -1
        currax = -1
        ivar = ""
        avar = ""

        For j = 0 To inlist.Items.Count - 1
            ixrev = inlist.Items(j).ToString
            If Microsoft.VisualBasic.Left(ixrev, 1) Like "[0-9]" Then    'quickly determines if integer rev
                If Val(ixrev) > ix Then
                    ix = Val(ixrev)
                    ivar = ixrev
                    currix = j
                End If
            Else            'if not integer rev then alpha rev assumed
                If ixrev <> "" Then
                    If Len(ixrev) = 1 Then
                        currcvt = Asc(ixrev) - ECO_NOTIFS
                    ElseIf Len(ixrev) = 2 Then
                        currcvt = 26 * (Asc(Mid(ixrev, 1, 1)) - ECO_NOTIFS) + (Asc(Mid(ixrev, 2, 1)) - ECO_NOTIFS)
                    Else
                        currcvt = 676 * (Asc(Mid(ixrev, 1, 1)) - ECO_NOTIFS) + 26 * (Asc(Mid(ixrev, 2, 1)) - ECO_NOTIFS) + (Asc(Mid(ixrev, 3, 1)) - ECO_NOTIFS)
                    End If   'assumes doccorrection is limited to Z,ZZ,ZZZ's at this time!!!
                    If currcvt > ax Then
                        ax = currcvt
                        avar = ixrev
                        currax = j
                    End If
                Else
                    'blank string expected in list
                End If 'currix condition
            End If 'ixcomp blank condition
        Next j      '***end for

        'gives preference to letter rev if revrel is "L", otherwise to integer rev.
        If revrel = "L" Then
            ' revrel "L" prefers the letter index. Otherwise the integer index is preferred, and
            ' the other family is the fallback.
            If avar <> "" Then
                GetLatestRevIndexFromList = currax
            ElseIf ivar <> "" Then
                GetLatestRevIndexFromList = currix
            Else
                GetLatestRevIndexFromList = -1
            End If
        Else
            If ivar <> "" Then
                GetLatestRevIndexFromList = currix
            ElseIf avar <> "" Then
                GetLatestRevIndexFromList = currax
            Else
                GetLatestRevIndexFromList = -1
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns the text after the marker on the last line of the part's ECO file that starts with
    ''' "-IMPREF-". Scanning from the end makes the newest entry win. The result is "" when the file
    ''' is missing or no such line exists.
    ''' </summary>
    Public Function GetLatestECORef(ByVal tkey As String) As String

        Dim currentline As String
        Dim i As Integer
        Dim spc As String

        On Error Resume Next
        GetLatestECORef = ""

        If Not LoadECOfile(tkey, frmNull.lstTemp4) Then Exit Function

        For i = frmNull.lstTemp4.Items.Count - 1 To 0 Step -1
            currentline = frmNull.lstTemp4.Items(i).ToString
            ' Requiring more than 8 characters skips a bare marker that has nothing after it.
            If Len(currentline) > 8 Then
                If Left(currentline, 8) = "-IMPREF-" Then
                    spc = "-IMPREF-"
                    GetLatestECORef = GetRightOf(currentline, spc)
                    Exit Function
                End If
            End If
        Next i
    End Function

    ''' <summary>
    ''' Maps the keyword on the line after the last "-APLDTO-" marker to a change type. An unknown
    ''' keyword or a missing marker leaves the default of 1.
    ''' </summary>
    Public Function GetLatestECOType(ByVal tkey As String) As Integer

        Dim currentline As String
        Dim i As Integer

        On Error Resume Next
        GetLatestECOType = 1

        If Not LoadECOfile(tkey, frmNull.lstTemp4) Then Exit Function

        For i = frmNull.lstTemp4.Items.Count - 1 To 0 Step -1
            currentline = frmNull.lstTemp4.Items(i).ToString
            If Len(currentline) = 8 Then
                If currentline = "-APLDTO-" Then
                    ' If the marker is the last line, this read fails and is skipped. currentline
                    ' then still holds the marker, matches no keyword, and the function exits with
                    ' the default.
                    currentline = frmNull.lstTemp4.Items(i + 1).ToString
                    If currentline = "ONELEVEL" Or currentline = "DOCCORRECTION" Then
                        GetLatestECOType = ONELEVEL
                    ElseIf currentline = "NOLEVEL" Or currentline = "TRIVIAL" Then
                        GetLatestECOType = NOLEVEL
                    ElseIf currentline = "PNSUBSTITUTION" Then
                        GetLatestECOType = 7
                    ElseIf currentline = "2LEVEL" Or currentline = "DOCCORRECTION+1" Then
                        GetLatestECOType = 8
                    End If
                    Exit Function
                End If
            End If
        Next i
    End Function

    ''' <summary>
    ''' Loads the ECO file for the part's root into inlist and returns whether the file was found.
    ''' The list is cleared first, so on False it is empty rather than holding stale lines.
    ''' </summary>
    Public Function LoadECOfile(ByVal inkey As String, ByVal inlist As ListBox) As Boolean
        Dim ecodocpn As String
        Dim ecotbl As String
        Dim root As String

        On Error Resume Next
        LoadECOfile = False
        inlist.Items.Clear()

        root = GetPNRoot(inkey)
        ecodocpn = ConverRootToDocPN(root)

        ' The path is built from DBPath, ECOPath, the document P/N derived from the root, and
        ' ECOPattern.
        If Not IO.File.Exists(DBPath & ECOPath & ecodocpn & ECOPattern) Then Exit Function
        ecotbl = DBPath & ECOPath & ecodocpn & ECOPattern        'contains ECOpath.

        LoadfiletoList(ecotbl, inlist)
        LoadECOfile = True
    End Function

    ''' <summary>
    ''' Replaces inlist with the BOM of bomtoload, merged so that each part number appears once.
    ''' Each line becomes "item no. TB pn TB qty uom TB desc TB refs".
    ''' </summary>
    Public Sub GlobalLoadBOMtoList(ByRef bomtoload As String, ByRef inlist As ListBox)

        Dim ixpn As String        'ix = outer counter pn, ax=inner counter pn
        Dim axpn As String
        Dim ixqty As String
        Dim axqty As String
        Dim ixrefs As String
        Dim axrefs As String
        Dim ix As Integer
        Dim ax As Integer
        Dim tempstr As String
        Dim tempdesc As String

        On Error Resume Next
        tempstr = bomtoload
        ' Only the text before the first tab is used as the key.
        If InStr(tempstr, TB) > 0 Then tempstr = GetLeftOf(tempstr, TB)

        tempdesc = ReturnDescription(tempstr)
        Cursor.Current = Cursors.WaitCursor
        LoadBOMfile(tempstr, frmNull.lstTemp2)

        inlist.Items.Clear()

        For ix = 0 To frmNull.lstTemp2.Items.Count - 1
            ' Lines no longer than minpnlen are dropped as too short to hold a part number.
            If Len(frmNull.lstTemp2.Items(ix)) > minpnlen Then inlist.Items.Add(frmNull.lstTemp2.Items(ix))
        Next ix

        For ix = 0 To inlist.Items.Count - 2            'run through the lines of the top level BOM...
            'for each line, compare it to all successive lines for the same pn...
            ixpn = GetBOMLinePN(inlist.Items(ix).ToString)
            For ax = ix + 1 To inlist.Items.Count - 1       'will need exception for pure doc bom
                ' A later line with the same P/N is folded into line ix and then blanked. For
                ' example, P1 qty 2 refs R1 and P1 qty 3 refs R2 become "P1 TB 5 TB R1,R2". Blank
                ' lines are skipped, so a merged line is never counted twice.
                If inlist.Items(ax).ToString <> "" And ixpn = GetBOMLinePN(inlist.Items(ax).ToString) Then
                    ixqty = GetBOMLineQty(inlist.Items(ix).ToString)
                    ixrefs = GetBOMLineRefs(inlist.Items(ix).ToString)
                    axqty = GetBOMLineQty(inlist.Items(ax).ToString)
                    axrefs = GetBOMLineRefs(inlist.Items(ax).ToString)
                    ' Trim removes the leading space that Str puts before a positive number.
                    ixqty = Trim(Str(Val(ixqty) + Val(axqty)))
                    ixrefs = ixrefs & "," & axrefs
                    VB6.Support.SetItemString(inlist, ix, ixpn & TB & ixqty & TB & ixrefs)
                    VB6.Support.SetItemString(inlist, ax, "")
                End If
            Next ax
        Next ix
        'double in for() loop - discard all but the lowest indexed same pn line.

        frmNull.lstFile.Items.Clear()
        ' Blanked lines are removed by copying the survivors through lstFile and back, which keeps
        ' their order.
        For ix = 0 To inlist.Items.Count - 1
            If inlist.Items(ix).ToString <> "" Then frmNull.lstFile.Items.Add(inlist.Items(ix))
        Next ix
        inlist.Items.Clear()
        For ix = 0 To frmNull.lstFile.Items.Count - 1
            inlist.Items.Add(frmNull.lstFile.Items(ix))
        Next ix

        For ix = 0 To inlist.Items.Count - 1
            axpn = GetBOMLinePN(inlist.Items(ix).ToString)
            axqty = Trim(Str(Val(GetBOMLineQty(inlist.Items(ix).ToString))))
            axrefs = GetBOMLineRefs(inlist.Items(ix).ToString)
            With GetPartAttribs(axpn)
                ' Item numbers start at 1. The P/N, unit and description come from GetPartAttribs,
                ' while the quantity and refs come from the merged line.
                VB6.Support.SetItemString(inlist, ix, Trim(Str(ix + 1)) & TB & .pn & TB & axqty & " " & .uom & TB & .desc & TB & axrefs)
                '.attrib & .cd1 & .cd2 & .cd3 & .cd4 over-abridged this usage
            End With
        Next ix
        ' The cursor is restored only here, after the wait cursor set before loading.
        Cursor.Current = Cursors.Default
    End Sub
End Module
