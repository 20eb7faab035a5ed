' Fills list boxes and grids with part-number lines taken from the hidden lists on frmNull. It
' also looks up a part's full data line through an in-memory cache kept per prefix, and supplies
' string, directory and notification-removal helpers. The part loaders call LoadPartFile into
' frmNull.lstTPL and then copy or collapse its lines into the caller's control, so frmNull's lists
' are shared scratch state that each call overwrites. GetPnInfo keeps lstPRF as an index of where
' each prefix starts in lstMPL, and falls back to GetPnInfoDirect, which rereads the part file.
' Every routine runs under On Error Resume Next, so a failing step is skipped instead of raised.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Partial Module PDM1

    ''' <summary>
    ''' Builds "part number TAB description" lines for one prefix; with IncludeRev every line is
    ''' kept, otherwise consecutive lines sharing a GetPNRoot are merged into one entry.
    ''' </summary>
    Public Sub LoadPrefixtoList(ByRef Prefix As String, ByRef inlist As ListBox, ByVal israwpn As Boolean)
        On Error Resume Next
        Dim i As Integer
        Dim lastpn As String
        Dim lastdesc As String
        Dim pn As String
        Dim pndispl As String
        Dim desc As String
        Cursor.Current = Cursors.WaitCursor
        LoadPartFile(Prefix, frmNull.lstTPL, False)
        Application.DoEvents()

        inlist.Items.Clear()
        If frmNull.lstTPL.Items.Count = 0 Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        ' Each source line is copied as-is; israwpn chooses between the raw first field and its
        ' DisplayPN form.
        If IncludeRev Then
            For i = 0 To frmNull.lstTPL.Items.Count - 1
                If israwpn Then
                    pndispl = GetLineArg(frmNull.lstTPL.Items(i).ToString, 1)
                Else
                    pndispl = DisplayPN(GetLineArg(frmNull.lstTPL.Items(i).ToString, 1))
                End If

                desc = GetLineArg(frmNull.lstTPL.Items(i).ToString, 2)
                inlist.Items.Add(pndispl & TB & desc)
            Next i
        Else
            ' Emits a root only when the next line's root differs, using the description of the
            ' run's last line: A-1 "x", A-2 "y", B-1 "z" gives "A TAB y" then, after the loop, "B
            ' TAB z".
            lastpn = GetPNRoot(GetLineArg(frmNull.lstTPL.Items(0).ToString, 1))
            lastdesc = GetLineArg(frmNull.lstTPL.Items(0).ToString, 2)
            pndispl = lastpn
            For i = 1 To frmNull.lstTPL.Items.Count - 1
                pn = GetLineArg(frmNull.lstTPL.Items(i).ToString, 1)
                pndispl = GetPNRoot(pn)
                If pndispl <> lastpn Then
                    inlist.Items.Add(lastpn & TB & lastdesc)
                End If
                lastdesc = GetLineArg(frmNull.lstTPL.Items(i).ToString, 2)
                lastpn = pndispl
            Next i
            ' After the For loop, i equals Count, so i - 1 is the last line. With a single line
            ' the loop never runs, i stays 1 and pndispl is still lastpn, so index 0 is used.
            inlist.Items.Add(pndispl & TB & GetLineArg(frmNull.lstTPL.Items(i - 1).ToString, 2))
        End If
        ' Removes an entry whose first field equals the one before it, keeping the earlier one.
        ' Continue Do restarts the scan at index 0 after each removal because the indexes shift,
        ' and Exit Do is reached only after a full pass with no match.
        Do
            For i = 0 To inlist.Items.Count - 2
                pndispl = GetLineArg(inlist.Items(i).ToString, 1)
                If pndispl = GetLineArg(inlist.Items(i + 1).ToString, 1) Then
                    inlist.Items.RemoveAt(i + 1)
                    Continue Do
                End If
            Next i
            Exit Do
        Loop
    End Sub
    ''' <summary>
    ''' Reads the prefix file into frmNull.lstFileSorted and adds one grid row per non-blank line,
    ''' holding its first two fields.
    ''' </summary>
    Public Sub LoadPrefixGridData(ByRef ingrid As DataGridView)
        Dim togrid(2) As String
        On Error Resume Next
        Dim i As Integer
        Dim ln As String
        Cursor.Current = Cursors.WaitCursor

        ingrid.Rows.Clear()
        LoadfiletoList(DBPath & "parts\rennenia.PRF", frmNull.lstFileSorted)
        If frmNull.lstFileSorted.Items.Count = 0 Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        For i = 0 To frmNull.lstFileSorted.Items.Count - 1
            ln = Trim(frmNull.lstFileSorted.Items(i).ToString)
            If ln <> "" Then
                togrid(0) = GetLineArg(ln, 1)
                togrid(1) = GetLineArg(ln, 2)
                ingrid.Rows.Add(togrid)
            End If
        Next i
        ' Clears the selection the grid may set after the rows are filled, so no prefix starts out
        ' selected.
        If ingrid.SelectedRows.Count > 0 Then
            ingrid.SelectedRows(0).Selected = False
        End If


        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Copies the caller's list into the grid, four fields per non-blank line, without reading any
    ''' file.
    ''' </summary>
    Public Sub LoadECRGridData(ByRef ingrid As DataGridView, ByRef inlist As ListBox)
        Dim togrid(4) As String
        On Error Resume Next
        Dim i As Integer
        Dim ln As String
        Cursor.Current = Cursors.WaitCursor

        ingrid.Rows.Clear()

        If inlist.Items.Count = 0 Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        ' Walks the list backwards, so the last list item becomes the first grid row.
        For i = inlist.Items.Count - 1 To 0 Step -1
            ln = Trim(inlist.Items(i).ToString)
            If ln <> "" Then
                togrid(0) = GetLineArg(ln, 1)
                togrid(1) = GetLineArg(ln, 2)
                togrid(2) = GetLineArg(ln, 3)
                togrid(3) = GetLineArg(ln, 4)
                ingrid.Rows.Add(togrid)
            End If
        Next i


        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Lists one entry per part root, keeping the full number of the run's last line. If the ECO
    ''' check matches that number, the line for oldkey is inserted just before it.
    ''' </summary>
    Public Sub LoadPrefixtoListLatestRev(ByRef Prefix As String, ByRef inlist As ListBox)
        On Error Resume Next
        Dim i As Integer
        Dim lastpn As String
        Dim lastdesc As String
        Dim pn As String = ""

        Cursor.Current = Cursors.WaitCursor
        LoadPartFile(Prefix, frmNull.lstTPL, False)
        inlist.Items.Clear()
        If frmNull.lstTPL.Items.Count = 0 Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If
        lastpn = GetLineArg(frmNull.lstTPL.Items(0).ToString, 1)
        lastdesc = GetLineArg(frmNull.lstTPL.Items(0).ToString, 2)

        If frmNull.lstTPL.Items.Count > 1 Then
            For i = 1 To frmNull.lstTPL.Items.Count - 1
                pn = GetLineArg(frmNull.lstTPL.Items(i).ToString, 1)
                ' A root change closes the previous run, so lastpn is the final line of that run:
                ' for A-01, A-02, B-01 this adds A-02 here and B-01 after the loop.
                If GetPNRoot(pn) <> GetPNRoot(lastpn) Then
                    ' opeco, newkey and oldkey are read right after this call, so testforeco must
                    ' run first for each number checked.
                    testforeco(lastpn)
                    If opeco And lastpn = newkey Then
                        inlist.Items.Add(oldkey & TB & ReturnDescription(oldkey))
                    End If
                    inlist.Items.Add(lastpn & TB & lastdesc)
                End If
                lastdesc = GetLineArg(frmNull.lstTPL.Items(i).ToString, 2)
                lastpn = pn

            Next i
            testforeco(pn)
            If opeco And pn = newkey Then
                inlist.Items.Add(oldkey & TB & ReturnDescription(oldkey))
            End If
            ' The loop ran to completion, so i - 1 indexes the last line of lstTPL, whose part
            ' number is pn.
            inlist.Items.Add(pn & TB & GetLineArg(frmNull.lstTPL.Items(i - 1).ToString, 2))
            ' Going from the end towards the start lets RemoveAt(i + 1) drop an adjacent duplicate
            ' without moving the items still to be visited.
            For i = inlist.Items.Count - 2 To 0 Step -1
                pn = GetLineArg(inlist.Items(i).ToString, 1)
                If pn = GetLineArg(inlist.Items(i + 1).ToString, 1) Then
                    inlist.Items.RemoveAt(i + 1)
                End If
            Next i
        Else
            inlist.Items.Add(lastpn & TB & lastdesc)
        End If
        Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Loads the part file for pn's prefix into frmNull.lstFile and returns the first whole line
    ''' whose text before the first tab equals pn, or "" when none does.
    ''' </summary>
    Public Function GetPnInfoDirect(ByRef pn As String) As String
        On Error Resume Next
        Dim mpos As Integer
        Dim ppos As String
        ppos = GetPNPrfx(pn)

        LoadPartFile(ppos, frmNull.lstFile, False) 'get the file data
        For mpos = 0 To frmNull.lstFile.Items.Count - 1
            ' GetLeftOf returns "" for a line without a tab, so such lines never match a non-empty
            ' pn.
            If pn = GetLeftOf(frmNull.lstFile.Items(mpos).ToString, TB) Then
                Return frmNull.lstFile.Items(mpos).ToString
            End If
        Next mpos
        Return ""
    End Function
    ''' <summary>
    ''' Returns "" unless the line has a tab; otherwise the field before the first tab is passed
    ''' through ConverDocToPN and the rest is kept unchanged.
    ''' </summary>
    Public Function ConvertPartDataLine(ByRef datline As String) As String
        On Error Resume Next
        ConvertPartDataLine = ""
        If InStr(datline, TB) = 0 Then Exit Function
        Dim doc As String
        doc = GetLeftOf(datline, TB)
        ConvertPartDataLine = ConverDocToPN(doc) & TB & GetRightOf(datline, TB)
    End Function
    ''' <summary>
    ''' Returns the text after the first tcmp, or "": for "A TAB B TAB C" and a tab, InStr is 2 and
    ''' Len is 5, so Right takes 5 - (2 - 1 + 1) = 3 characters, "B TAB C".
    ''' </summary>
    Public Function GetRightOf(ByRef tstr As String, ByRef tcmp As String) As String
        On Error Resume Next
        If InStr(tstr, tcmp) > 0 Then
            GetRightOf = Right(tstr, Len(tstr) - (InStr(tstr, tcmp) - 1 + Len(tcmp)))
        Else
            GetRightOf = ""
        End If
    End Function
    ''' <summary>
    ''' Returns the text before the first tcmp, or "" when tcmp is absent or starts the string.
    ''' </summary>
    Public Function GetLeftOf(ByRef tstr As String, ByRef tcmp As String) As String
        On Error Resume Next
        GetLeftOf = ""

        If InStr(tstr, tcmp) > 0 Then
            GetLeftOf = Left(tstr, InStr(tstr, tcmp) - 1)
        End If
    End Function
    ''' <summary>
    ''' Finds pn's data line through the cached lstMPL, loading each prefix block into it once, and
    ''' falls back to a direct file read; a blank pn returns "".
    ''' </summary>
    Public Function GetPnInfo(ByRef pn As String) As String
        On Error Resume Next
        Dim mpos As Integer
        Dim ppos As String
        Dim i As Integer
        Dim loc As Integer
        Dim pstr As String
        Dim fstr As String
        Dim filedate As String
        Dim pncopy As String
        GetPnInfo = ""
        If Trim(pn) = "" Then Exit Function
        ' Runs only until MPLOK is set. A registry value under HKEY_CURRENT_USER is compared with
        ' the update date of tmpl.dat to decide whether the cached data is stale.
        If MPLOK = False Then
            pstr = "HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia"
            fstr = "MPLdate"
            CurMPLdate = Trim(ADVAPI32.RegGetValue(pstr, fstr))
            fstr = DBPath & "parts\tmpl.dat"
            filedate = GetFileDateUpdated(fstr)
            ' On a date mismatch the local cache files and both in-memory lists are dropped, and
            ' the new date is stored so the next session sees them as current.
            If CurMPLdate <> filedate Then
                fstr = LocalDataPath & TMPLFILE
                DeleteFile(fstr, False)
                fstr = LocalDataPath & TPRFFILE
                DeleteFile(fstr, False)
                frmNull.lstMPL.Items.Clear()
                frmNull.lstPRF.Items.Clear()
                CurMPLdate = filedate
                pstr = "HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia"
                fstr = "MPLdate"
                ADVAPI32.RegSetValue(pstr, fstr, CurMPLdate)
            End If
            MPLOK = True
            frmNull.MPLtimer.Enabled = True
        End If
        pncopy = pn
        ppos = GetPNPrfx(pncopy)
        ' lstPRF lines hold "prefix TAB start index in lstMPL"; -1 means this prefix has not been
        ' loaded yet.
        loc = StringInList(frmNull.lstPRF, ppos, False, 0)
        If loc > -1 Then
            pstr = frmNull.lstPRF.Items(loc).ToString
            i = Val(GetLineArg(pstr, 2))
            ' Scans from the prefix's start until pn matches or a line with another prefix
            ' appears, so each prefix's lines must be contiguous in lstMPL.
            For mpos = i To frmNull.lstMPL.Items.Count - 1
                GetPnInfo = frmNull.lstMPL.Items(mpos).ToString
                If pncopy = GetLeftOf(GetPnInfo, TB) Then
                    Exit Function
                End If
                If GetPNPrfx(GetPnInfo) <> ppos Then
                    Exit For
                End If
            Next mpos
            ' A prefix that is cached but lacks pn is checked again against the part file itself.
            GetPnInfo = GetPnInfoDirect(pn)
            Exit Function
        End If
        ' The start index is the current Count, taken before appending, so it points at the first
        ' line that LoadMPLfileAppend adds.
        i = frmNull.lstMPL.Items.Count
        frmNull.lstPRF.Items.Add(ppos & TB & Trim(Str(frmNull.lstMPL.Items.Count)))
        LoadMPLfileAppend(ppos, frmNull.lstMPL)
        Application.DoEvents()
        For mpos = i To frmNull.lstMPL.Items.Count - 1
            GetPnInfo = frmNull.lstMPL.Items(mpos).ToString
            If pncopy = GetLeftOf(GetPnInfo, TB) Then
                Exit Function
            End If
        Next mpos
        GetPnInfo = GetPnInfoDirect(pn)
    End Function

    ''' <summary>
    ''' Calls Dir with no arguments, which continues the last Dir search and returns its next match.
    ''' </summary>
    Public Function ndir() As String
        On Error Resume Next
        ndir = Dir()
    End Function
    ''' <summary>
    ''' An empty path returns "" without calling Dir. vbDirectory adds folders to the normal files
    ''' matched, just as fdir and hdir use vbNormal and vbHidden.
    ''' </summary>
    Public Function ddir(ByRef tpath As String) As String
        On Error Resume Next
        Dim tddir As String
        tddir = tpath
        If tddir = "" Then
            ddir = ""
        Else
            ddir = Dir(tddir, vbDirectory)
        End If
    End Function
    Public Function fdir(ByRef tpath As String) As String
        On Error Resume Next
        If tpath = "" Then
            fdir = ""
        Else
            fdir = Dir(tpath, vbNormal)
        End If
    End Function
    Public Function hdir(ByRef tpath As String) As String
        On Error Resume Next
        If tpath = "" Then
            hdir = ""
        Else
            hdir = Dir(tpath, vbHidden)
        End If
    End Function
    ''' <summary>
    ''' Deletes every line of the user's notification file that matches tstr, writes the file back
    ''' and, unless norfsh is set, runs the notification timer tick to refresh the display.
    ''' </summary>
    Public Sub RemoveNotification3(ByRef NotifUser As String, ByRef tstr As String, ByVal norfsh As Boolean)
        On Error Resume Next
        Dim i As Integer
        Dim ln As String
        If Not IO.File.Exists(DBPath & NotifPath & NotifUser & ".DAT") Then
            Exit Sub
        End If
        LoadNotifFile(NotifUser, frmNull.lstFile)
        Do
            For i = 0 To frmNull.lstFile.Items.Count - 1
                ln = UCase(Trim(frmNull.lstFile.Items(i).ToString))
                ' Case-insensitive containment in either direction. Because InStr returns 1 for an
                ' empty search string, a blank line matches any non-empty tstr, and an empty tstr
                ' matches every non-blank line.
                If InStr(ln, UCase(Trim(tstr))) <> 0 Or InStr(UCase(Trim(tstr)), ln) <> 0 Then
                    frmNull.lstFile.Items.RemoveAt(i)
                    frmNull.lstFile.Refresh()
                    Continue Do
                End If
            Next i
            Exit Do
        Loop
        ' The file is rewritten from the filtered list even when nothing was removed.
        WriteNotifFile(NotifUser, frmNull.lstFile, False)
        Application.DoEvents()
        searchinprogress = False
        If Not norfsh Then
            frmPDM.TimerNotifs_Tick(Nothing, New System.EventArgs())
        End If
    End Sub
    ''' <summary>
    ''' Offers to remove the line from the user's own notifications and from each shared
    ''' notification file the user's permissions cover. The last argument names the list being
    ''' changed.
    ''' </summary>
    Public Sub removenotificationline(ByRef inline As String, ByRef remsilently As Boolean)
        On Error Resume Next
        CheckForNotifandConfirmDel(UserName, inline, remsilently, UserName)
        If IsUserAllowed(ADMINISTER) Or IsUserAllowed(ENG_MGR) Then
            CheckForNotifandConfirmDel(ALLENGSFILE, inline, remsilently, "all document editors")
        End If
        ' Approval files are checked only when that approver's name is set.
        If IsUserAllowed(ECO1_SIGNOFF) And ECOaprv1 <> "" Then
            CheckForNotifandConfirmDel(ECO1NOTFILE, inline, remsilently, ECOaprv1)
        End If
        If IsUserAllowed(ECO2_SIGNOFF) And ECOaprv2 <> "" Then
            CheckForNotifandConfirmDel(ECO2NOTFILE, inline, remsilently, ECOaprv2)
        End If
        If IsUserAllowed(ECO3_SIGNOFF) And ECOaprv3 <> "" Then
            CheckForNotifandConfirmDel(ECO3NOTFILE, inline, remsilently, ECOaprv3)
        End If
        If IsUserAllowed(ECO4_SIGNOFF) And ECOaprv4 <> "" Then
            CheckForNotifandConfirmDel(ECO4NOTFILE, inline, remsilently, ECOaprv4)
        End If
        ' ECO5NOTFILE depends only on ENG_MGR; there is no check that ECOaprv5 is empty.
        If IsUserAllowed(ENG_MGR) Then
            CheckForNotifandConfirmDel(ECO5NOTFILE, inline, remsilently, ECOaprv5)
        End If
        If IsUserAllowed(RMA_INVOICES) Then
            CheckForNotifandConfirmDel(INVOICEFILE, inline, remsilently, "RMA invoice group")
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the string one character at a time, turning each "-" into "/": "a-b-c" becomes
    ''' "a/b/c", and empty input returns "".
    ''' </summary>
    Public Function ConvertDate(ByRef indate As String) As String
        On Error Resume Next
        Dim i As Integer
        Dim nchar As String
        ConvertDate = ""
        For i = 1 To Len(indate)
            nchar = Mid(indate, i, 1)
            If nchar = "-" Then nchar = "/"
            ConvertDate = ConvertDate & nchar
        Next i
    End Function
End Module
