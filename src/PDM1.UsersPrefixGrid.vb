Option Strict Off
Option Explicit On
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Partial Module PDM1
    'notification list file names

    'ECO file path



    Function GetECORef() As String
        On Error Resume Next

        Dim res As String
        Dim num As Integer
        Dim tfile, tstr As String

        ' The reference is today's date as yyyymmdd followed by a three-digit counter; with no
        ' curref.dat yet, the first reference of the day ends in 001.
        If Not System.IO.File.Exists(DBPath & ECOPath & "curref.dat") Then
            res = VB6.Format(Today, "yyyymmdd") & "001"
        Else
            tfile = DBPath & ECOPath & "curref.dat"
            tstr = getfirstline(tfile)
            ' A stored reference from an earlier day restarts the counter, so numbering resets
            ' daily.
            If Left(tstr, 8) = VB6.Format(Today, "yyyymmdd") Then
                tfile = VB6.Format(Today, "yyyymmdd")
                ' Val reads the digits after the date prefix; text that is not numeric reads as 0,
                ' which makes the next counter 001.
                num = Val(GetRightOf(tstr, tfile))
                ' Example: if curref.dat holds today's date followed by 007, num is 7 and the
                ' result is the date followed by 008. Past 999 the counter simply grows to four
                ' digits.
                res = VB6.Format(Today, "yyyymmdd") & VB6.Format(Trim(Str(num + 1)), "000")
            Else
                res = VB6.Format(Today, "yyyymmdd") & "001"
            End If
        End If

        tfile = DBPath & ECOPath & "curref.dat"
        ' The issued reference is stored back so the next call on the same day continues from it.
        ' Because errors are ignored, a failed read or write still returns a reference.
        WriteFileLine(tfile, res, False)

        GetECORef = res
    End Function

    Sub GetNotifEmails(ByRef notifstr As String, ByRef inlist As ListBox)
        On Error Resume Next

        Dim i, v As Integer
        Dim tstr As String
        Dim uflag As Integer

        inlist.Items.Clear()

        ' Each known notification list name maps to a permission bit mask; any other value is
        ' treated as a single login name.
        Select Case notifstr

            Case ECO1NOTFILE
                uflag = ECO1_SIGNOFF
            Case ECO2NOTFILE
                uflag = ECO2_SIGNOFF
            Case ECO3NOTFILE
                uflag = ECO3_SIGNOFF
            Case ECO4NOTFILE
                uflag = ECO4_SIGNOFF
            Case ECO5NOTFILE
                uflag = ENG_MGR

            Case ALLENGSFILE
                uflag = 2

            Case INVOICEFILE
                uflag = RMA_INVOICES

            Case Else
                ' For a single user, only that user's email is listed, and nothing is listed if
                ' the user is unknown or has no email.
                Dim email As String = GetUserEmail(notifstr)
                If email <> "" Then
                    inlist.Items.Add(email)
                End If
                Exit Sub

        End Select

        For i = 0 To frmNull.lstPass.Items.Count - 1
            v = Val(GetLineArg(frmNull.lstPass.Items.Item(i).ToString, 3))
            ' A user is included only when every bit of uflag is set in field 3. Example with
            ' uflag 2: flags 6 give 6 And 2 = 2, so included; flags 4 give 0, so excluded.
            If (v And uflag) = uflag Then
                tstr = GetLineArg(frmNull.lstPass.Items.Item(i).ToString, 6)
                ' Users with a blank email field are skipped, so the list can be shorter than the
                ' number of matching users.
                If tstr <> "" Then
                    inlist.Items.Add(tstr)
                End If
            End If
        Next

    End Sub

    Function GetUserEmail(ByRef inuser As String) As String
        On Error Resume Next

        Dim res As String
        Dim i As Integer

        res = ""

        ' The first row whose login name matches exactly wins; the trimmed email is returned, or
        ' an empty string when no row matches.
        For i = 0 To (frmNull.lstPass.Items.Count - 1)
            If inuser = GetLineArg(frmNull.lstPass.Items.Item(i).ToString, 1) Then
                res = Trim(GetLineArg(frmNull.lstPass.Items.Item(i).ToString, 6))
                Return res
            End If
        Next

        Return res
    End Function

    Function GetUserFullName(ByRef inuser As String) As String
        On Error Resume Next

        Dim res As String
        Dim i As Integer
        Dim tstr As String

        ' Starting from the login name means an unknown user, or a row with a blank full name,
        ' yields the login name itself.
        res = inuser

        For i = 0 To (frmNull.lstPass.Items.Count - 1)
            If inuser = GetLineArg(frmNull.lstPass.Items.Item(i).ToString, 1) Then
                tstr = Trim(GetLineArg(frmNull.lstPass.Items.Item(i).ToString, 4))
                If tstr <> "" Then
                    res = tstr
                End If
                Return res
            End If
        Next

        Return res
    End Function

    Function GetUserfromFullName(ByRef inuser As String) As String
        On Error Resume Next

        Dim res As String
        Dim i As Integer

        res = ""

        For i = 0 To (frmNull.lstPass.Items.Count - 1)
            ' Matches field 4 exactly as stored, untrimmed, and returns an empty string when no
            ' full name matches.
            If inuser = GetLineArg(frmNull.lstPass.Items.Item(i).ToString, 4) Then
                res = GetLineArg(frmNull.lstPass.Items.Item(i).ToString, 1)
                Return res
            End If
        Next

        Return res
    End Function

    Function GetUserDept(ByRef inuser As String) As String
        On Error Resume Next

        Dim res As String
        Dim i As Integer

        res = ""

        For i = 0 To (frmNull.lstPass.Items.Count - 1)
            If inuser = GetLineArg(frmNull.lstPass.Items.Item(i).ToString, 1) Then
                ' Returns field 5 untrimmed, or an empty string for an unknown user.
                res = GetLineArg(frmNull.lstPass.Items.Item(i).ToString, 5)
                Return res
            End If
        Next

        Return res
    End Function

    Function isecoauthor(ByRef tpn As String) As Boolean
        On Error Resume Next

        Dim i As Integer
        Dim res As Boolean
        Dim tstr As String

        res = False

        ' The ECO file is named from the document form of the part's root, so every revision of a
        ' part shares one file; with no file, the answer is False.
        If Not System.IO.File.Exists(DBPath & ECOPath & ConverRootToDocPN(GetPNRoot(tpn)) & ECOPattern) Then Return res

        LoadfiletoList(DBPath & ECOPath & ConverRootToDocPN(GetPNRoot(tpn)) & ECOPattern, frmNull.lstFile)

        ' Lines are scanned from the end backward and the scan stops at the first "*****" line, so
        ' only the block after the last separator is checked.
        For i = (frmNull.lstFile.Items.Count - 1) To 0 Step -1
            tstr = frmNull.lstFile.Items.Item(i).ToString
            If tstr = "*****" Then
                Return res
            End If
            If Left(tstr, 8) = "-WHOOPN-" Then
                ' A "-WHOOPN-" line counts when the text after the eight-character tag contains
                ' the current UserName anywhere in it.
                If InStr(Trim(Right(tstr, Len(tstr) - 8)), UserName) > 0 Then
                    res = True
                    Return res
                End If
            End If
        Next

        Return res
    End Function

    Sub LaunchFile(ByRef infile As String)
        On Error Resume Next

        Dim exec, tstr As String

        tstr = Trim(infile)

        ' A path ending in a backslash is a folder and is opened in an Explorer view instead of
        ' with a program.
        If Right(tstr, 1) = "\" Then
            Shell("explorer /e," & tstr, AppWinStyle.NormalFocus)
            Exit Sub
        End If

        ' Both the program path and the file path are wrapped in QT before being joined, so paths
        ' containing spaces reach Shell as single arguments.
        tstr = QT & tstr & QT

        exec = FindExec(infile)
        If (exec <> "") Then
            exec = QT & exec & QT
            Shell(exec & " " & tstr, AppWinStyle.NormalFocus)
        Else
            MsgBox("Can't find program associated to extension '" & GetFileExtension(infile) & "' to launch '" & infile & "'.")
        End If

    End Sub

    Sub LaunchExcelFile(ByRef infile As String)
        On Error Resume Next

        Dim exec, tstr As String

        tstr = Trim(infile)

        ' TEMP.XLS is a copy in LocalDataPath used only so FindExec can find the program for .xls
        ' files. It is made once and reused on later calls, and the original infile, not the copy,
        ' is what gets opened.
        If Not System.IO.File.Exists(LocalDataPath & "TEMP.XLS") Then
            FileCopy(infile, LocalDataPath & "TEMP.XLS")
        End If

        If Not System.IO.File.Exists(LocalDataPath & "TEMP.XLS") Then
            MsgBox("ERROR - Could not create 'TEMP.XLS'.")
            Exit Sub
        End If

        tstr = QT & tstr & QT

        exec = FindExec(LocalDataPath & "TEMP.XLS")
        If (exec <> "") Then
            exec = QT & exec & QT
            Shell(exec & " " & tstr, AppWinStyle.NormalFocus)
        Else
            MsgBox("ERROR - Can't find Excel.")
        End If

    End Sub


    Sub LoadPrefixtoGridData(ByRef prfx As String, ByRef ingrid As DataGridView, ByVal latestrevsonly As Boolean)
        Dim intarray(4) As Object
        On Error Resume Next

        Dim i, j, k As Integer
        Dim tpn, tpl_root, res_pn, tdate, tchgt, latest_rev, latest_date, latest_tchgt, linkedpn As String
        Dim prv_pn, prv_rev As String
        Dim grev, tstr As String
        Dim latest_row As Integer
        Dim intostr As String

        Cursor.Current = Cursors.WaitCursor

        ingrid.Rows.Clear()

        ' Each lstTPL row read below is used as field 1 part with revision, field 2 date, and
        ' field 6 status, which later picks the row colour.
        LoadPartFile(prfx, frmNull.lstTPL, False)

        If frmNull.lstTPL.Items.Count = 0 Then
            Cursor.Current = Cursors.Default
            Exit Sub
        End If

        frmNull.lstTemp2.Items.Clear()
        frmNull.lstFileSorted.Items.Clear()

        ' Latest-only mode keeps one row per part root. It relies on rows of the same root being
        ' consecutive in lstTPL, and lstRevs collects the revisions of the current root.
        If latestrevsonly Or (Not IncludeRev) Then
            frmNull.lstRevs.Items.Clear()

            tpn = frmNull.lstTPL.Items.Item(0).ToString
            tpl_root = GetLineArg(tpn, 1)
            tdate = GetLineArg(tpn, 2)
            tchgt = GetLineArg(tpn, 6)

            prv_pn = GetPNRoot(tpl_root)
            prv_rev = GetPNRev(tpl_root)
            frmNull.lstRevs.Items.Add(prv_rev & TB & tdate & TB & tchgt)
            res_pn = prv_pn
            latest_date = tdate
            latest_tchgt = tchgt

            ' A file with one entry is emitted directly, since the loop below only runs from the
            ' second entry.
            If frmNull.lstTPL.Items.Count < 2 Then
                If prv_rev <> "" Then
                    linkedpn = res_pn & revsepform & prv_rev
                Else
                    linkedpn = res_pn
                End If
                frmNull.lstTemp2.Items.Add(linkedpn & TB & latest_date & TB & latest_tchgt & TB & linkedpn)
            Else

                For i = 1 To (frmNull.lstTPL.Items.Count - 1)
                    tpn = frmNull.lstTPL.Items.Item(i).ToString
                    tpl_root = GetLineArg(tpn, 1)
                    tdate = GetLineArg(tpn, 2)
                    tchgt = GetLineArg(tpn, 6)

                    prv_pn = GetPNRoot(tpl_root)
                    prv_rev = GetPNRev(tpl_root)

                    ' Example: for entries A-1, A-2, B-1, reaching B-1 flushes group A as one row
                    ' with the latest of revisions 1 and 2, then starts a new group for B.
                    If prv_pn = res_pn Then
                        frmNull.lstRevs.Items.Add(prv_rev & TB & tdate & TB & tchgt)
                    Else
                        If frmNull.lstRevs.Items.Count = 0 Then
                            latest_rev = prv_rev
                            latest_date = tdate
                            latest_tchgt = tchgt
                        ElseIf frmNull.lstRevs.Items.Count > 1 Then
                            tpn = GetLatestRevList(frmNull.lstRevs)
                            latest_rev = GetLineArg(tpn, 1)
                            latest_date = GetLineArg(tpn, 2)
                            latest_tchgt = GetLineArg(tpn, 3)
                        Else
                            latest_rev = GetLineArg(frmNull.lstRevs.Items.Item(0).ToString, 1)
                            latest_date = GetLineArg(frmNull.lstRevs.Items.Item(0).ToString, 2)
                            latest_tchgt = GetLineArg(frmNull.lstRevs.Items.Item(0).ToString, 3)
                        End If

                        If latest_rev <> "" Then
                            linkedpn = res_pn & revsepform & latest_rev
                        Else
                            linkedpn = res_pn
                        End If
                        ' The emitted lstTemp2 row holds linked part, date, status and linked part
                        ' again, the last field feeding the grid's hidden column.
                        frmNull.lstTemp2.Items.Add(linkedpn & TB & latest_date & TB & latest_tchgt & TB & linkedpn)
                        res_pn = prv_pn
                        latest_date = tdate
                        latest_tchgt = tchgt
                        latest_rev = prv_rev
                        frmNull.lstRevs.Items.Clear()
                        frmNull.lstRevs.Items.Add(prv_rev & TB & tdate & TB & tchgt)
                    End If

                    ' The final entry never meets a following root change, so the last group is
                    ' flushed here; when that entry itself started a new group, lstRevs holds only
                    ' it.
                    If i = (frmNull.lstTPL.Items.Count - 1) Then
                        If frmNull.lstRevs.Items.Count = 0 Then
                            latest_rev = prv_rev
                            latest_date = tdate
                            latest_tchgt = tchgt
                        ElseIf frmNull.lstRevs.Items.Count > 1 Then
                            tpn = GetLatestRevList(frmNull.lstRevs)
                            latest_rev = GetLineArg(tpn, 1)
                            latest_date = GetLineArg(tpn, 2)
                            latest_tchgt = GetLineArg(tpn, 3)
                        Else
                            latest_rev = GetLineArg(frmNull.lstRevs.Items.Item(0).ToString, 1)
                            latest_date = GetLineArg(frmNull.lstRevs.Items.Item(0).ToString, 2)
                            latest_tchgt = GetLineArg(frmNull.lstRevs.Items.Item(0).ToString, 3)
                        End If

                        If latest_rev <> "" Then
                            linkedpn = prv_pn & revsepform & latest_rev
                        Else
                            linkedpn = prv_pn
                        End If
                        frmNull.lstTemp2.Items.Add(linkedpn & TB & latest_date & TB & latest_tchgt & TB & linkedpn)
                    End If
                Next
            End If

        Else

            ' All-revisions mode: latest_row records the index of a duplicate entry that the
            ' existing check below finds.
            latest_row = -1

            For i = 0 To (frmNull.lstTPL.Items.Count - 1)
                tpn = frmNull.lstTPL.Items.Item(i).ToString

                tpl_root = GetLineArg(tpn, 1)
                prv_pn = DisplayPN(tpl_root)
                tdate = GetLineArg(tpn, 2)
                tchgt = GetLineArg(tpn, 6)

                ' Only items before the last are compared with their successor. An item whose
                ' part and revision equal the next one's is left out of the list and its index is
                ' kept. The last item is always added.
                If i < (frmNull.lstTPL.Items.Count - 1) Then
                    If tpl_root <> GetLineArg(frmNull.lstTPL.Items.Item(i + 1).ToString, 1) Then
                        frmNull.lstFileSorted.Items.Add(prv_pn & TB & tdate & TB & tchgt & TB & tpl_root)
                    Else
                        latest_row = i
                    End If
                Else
                    frmNull.lstFileSorted.Items.Add(prv_pn & TB & tdate & TB & tchgt & TB & tpl_root)
                End If

            Next

            ' Only the last duplicate found is removed per call. The part file is then rewritten
            ' and parts\tmpl.dat is stamped with the current time and date.
            If latest_row > -1 Then
                frmNull.lstTPL.Items.RemoveAt(latest_row)
                WritePartFileList(prfx, frmNull.lstTPL, False)
                tpn = DBPath & "parts\tmpl.dat"
                tstr = TimeOfDay & Today
                WriteFileLine(tpn, tstr, False)
            End If

            frmNull.lstTemp2.Items.Clear()
            frmNull.lstRevs.Items.Clear()

            ' lstFileSorted is never empty here, because the last lstTPL entry is always added.
            tpn = frmNull.lstFileSorted.Items(0).ToString
            grev = GetPNRoot(GetLineArg(tpn, 4))

            frmNull.lstRevs.Items.Add(tpn)
            ' Consecutive rows sharing a part root form a group, and each group is sorted by
            ' revision on field 4 before being appended to lstTemp2, so roots keep their file
            ' order while revisions within a root are ordered.
            For i = 1 To (frmNull.lstFileSorted.Items.Count - 1)
                tpn = frmNull.lstFileSorted.Items(i).ToString
                tpl_root = GetPNRoot(GetLineArg(tpn, 4))
                If (tpl_root = grev) Then

                    frmNull.lstRevs.Items.Add(tpn)

                Else
                    SortListPNsbyRevs(frmNull.lstRevs, 4)
                    For k = 0 To (frmNull.lstRevs.Items.Count - 1)
                        tchgt = frmNull.lstRevs.Items.Item(k).ToString
                        frmNull.lstTemp2.Items.Add(tchgt)
                    Next
                    frmNull.lstRevs.Items.Clear()
                    grev = tpl_root
                    frmNull.lstRevs.Items.Add(tpn)
                End If
            Next

            ' The last group never meets a root change inside the loop, so it is sorted and
            ' appended here.
            SortListPNsbyRevs(frmNull.lstRevs, 4)
            For k = 0 To (frmNull.lstRevs.Items.Count - 1)
                tchgt = frmNull.lstRevs.Items.Item(k).ToString
                frmNull.lstTemp2.Items.Add(tchgt)
            Next

        End If

        ' Grid columns: 0 icon, left empty by intarray(0); 1 part number; 2 date; 3 the raw or
        ' linked part used for icon lookup.
        For j = 0 To (frmNull.lstTemp2.Items.Count - 1)

            tchgt = frmNull.lstTemp2.Items.Item(j).ToString

            intostr = GetLineArg(tchgt, 1)
            ' With IncludeRev off, the revision is stripped from the displayed part number.
            If Not IncludeRev Then
                res_pn = GetPNRoot(intostr)
            Else
                res_pn = intostr
            End If

            intarray(1) = res_pn
            intarray(2) = GetLineArg(frmNull.lstTemp2.Items.Item(j).ToString, 2)
            intarray(3) = GetLineArg(frmNull.lstTemp2.Items.Item(j).ToString, 4)
            ingrid.Rows.Add(intarray)

            ' The status in field 3 colours the part and date cells alike.
            ingrid.Item(1, ingrid.Rows.Count - 1).Style.BackColor = GetStatColor(GetLineArg(frmNull.lstTemp2.Items.Item(j).ToString, 3))
            ingrid.Item(2, ingrid.Rows.Count - 1).Style.BackColor = ingrid.Item(1, ingrid.Rows.Count - 1).Style.BackColor

        Next


        If ShowPartsIcons Then
            ' Icons are computed only for rows currently visible, from the part in column 3.
            For j = ingrid.FirstDisplayedScrollingRowIndex To (ingrid.FirstDisplayedScrollingRowIndex + ingrid.DisplayedRowCount(True) - 1)
                ingrid.Rows.Item(j).Cells(0).Value = GetGridItemIcon(ingrid.Rows.Item(j).Cells(3).Value.ToString)
            Next
        End If

        ' Deselects whatever row the grid selected after filling, so no part appears chosen.
        If ingrid.SelectedRows.Count > 0 Then
            ingrid.SelectedRows(0).Selected = False
        End If

        Cursor.Current = Cursors.Default

    End Sub

    Function ReportBufferText(ByRef intext As String) As String
        On Error Resume Next

        Dim i As Integer
        Dim tstr As String

        tstr = intext

        ' Strings of zero or one character cannot hold "||" and are returned unchanged.
        If Len(intext) <= 1 Then
            Return tstr
        End If

        For i = 1 To Len(intext)
            If Mid(intext, i, 2) = "||" Then
                ' Each "||" pair becomes two spaces, keeping the length so later indexes still
                ' line up. Example: "a||b" becomes "a  b", which undoes BufferText's encoding of a
                ' line end.
                tstr = Left(tstr, i - 1) & "  " & Mid(tstr, i + 2, Len(intext) - i - 1)
            End If
        Next

        ReportBufferText = tstr

    End Function

    Function BufferText(ByRef intext As String) As String
        On Error Resume Next

        Dim i As Integer

        ' Leading CR and LF characters are stripped, though at least one character is always kept.
        ' Since intext is ByRef, the caller's variable is changed too.
        While Len(intext) > 1
            If Left(intext, 1) = vbCr Or Left(intext, 1) = vbLf Then
                intext = Mid(intext, 2, Len(intext) - 1)
            Else
                Exit While
            End If
        End While
        ' Mono's text boxes end lines with LF alone: each line end is made the CR LF pair that
        ' AntiBufferText restores.
        If InStr(intext, vbLf) > 0 Then intext = Replace(Replace(intext, vbCrLf, vbLf), vbLf, vbCrLf)

        ' Each CR and LF becomes "|" and each tab "~", so a line end turns into "||". Example: "a"
        ' CR LF "b" TAB "c" becomes "a||b~c".
        For i = 1 To Len(intext)
            If Mid(intext, i, 1) = vbCr Then
                intext = Left(intext, i - 1) & "|" & Mid(intext, i + 1, Len(intext) - i)
            ElseIf Mid(intext, i, 1) = vbLf Then
                intext = Left(intext, i - 1) & "|" & Mid(intext, i + 1, Len(intext) - i)
            ElseIf Mid(intext, i, 1) = vbTab Then
                intext = Left(intext, i - 1) & "~" & Mid(intext, i + 1, Len(intext) - i)
            End If
        Next

        BufferText = intext

    End Function

    Function GetFileExtension(ByRef tfile As String) As String
        On Error Resume Next

        ' The extension is whatever text follows the file name as returned by
        ' GetFileWithoutExtension.
        GetFileExtension = GetRightOf(tfile, GetFileWithoutExtension(tfile))

    End Function

End Module
