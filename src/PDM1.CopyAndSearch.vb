Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.Security.Cryptography
Imports Microsoft.Win32
Imports System
Imports System.IO

Partial Module PDM1


    ''' <summary>
    ''' Copies every file in the source folder that shares the source's base name, whatever its
    ''' extension, to the destination folder under the destination's base name. Each copy keeps the
    ''' extension that GetFileExtension returns for it. When chkCIOs is set, a document that
    ''' GetCIOname reports as checked out stops the copy before any file is touched. Through the
    ''' handler below, a failing step is skipped and the copy carries on.
    ''' </summary>
    Public Sub CpyAllFilesOverwrite(ByRef srcfile As String, ByRef destfile As String, ByVal tindex As Integer, ByVal tapp As Integer, ByVal tkey As String, ByVal chkCIOs As Boolean)
        On Error GoTo ErrHandler
        Dim ti As Integer
        Dim tfilename As String
        Dim tdestfile As String
        Dim tstr As String
        Dim sf As String
        Dim df As String
        Dim tfstr As String
        Dim tdf As String
        Dim tch As String
        If chkCIOs Then
            ' A non-empty CIO entry means the document is checked out, and its first field is the
            ' user shown in the message.
            tfstr = GetCIOname(tkey, tindex, tapp, True)
            If tfstr <> "" Then
                MsgBox("'" & doc(tindex, tapp, e_doc.dname) & "' document for '" & DisplayPN2(tkey) & "' to be copied/transferred is currently checked out by " & GetUserFullName(GetLineArg(tfstr, 1)) & ".  Check document back in before it can be transferred.")
                Exit Sub
            End If
        End If
        tfilename = srcfile
        df = ""
        tdestfile = destfile
        tdf = ""
        ' Existence is checked on the full source path, before the folder and name are split
        ' apart.
        If Not File.Exists(tfilename) Then
            MsgBox("Can't find: '" & srcfile & "'.  Copy aborted.")
            Exit Sub
        End If
        ' The comparison is an exact string match, so it catches only identical spellings of the
        ' same path.
        If srcfile = destfile Then Exit Sub
        tfilename = GetFileWithoutExtension(tfilename)
        tdestfile = GetFileWithoutExtension(tdestfile)
        ' Scans back to the last backslash and splits the path at it. For example, "C:\a\PART"
        ' gives ti=5, df="C:\a\" and tfilename="PART"; the folder part keeps its trailing
        ' backslash.
        If InStr(tfilename, "\") <> 0 Then 'extract path
            ti = Len(tfilename)
            Do While ti >= 1
                If Mid(tfilename, ti, 1) = "\" Then Exit Do
                ti -= 1
            Loop
            If ti > 0 Then
                df = Left(tfilename, ti)
                tfilename = Right(tfilename, Len(tfilename) - ti)
            End If
        End If
        If InStr(tdestfile, "\") <> 0 Then 'extract path
            ti = Len(tdestfile)
            Do While ti >= 1
                If Mid(tdestfile, ti, 1) = "\" Then Exit Do
                ti -= 1
            Loop
            If ti > 0 Then
                tdf = Left(tdestfile, ti)
                tdestfile = Right(tdestfile, Len(tdestfile) - ti)
            End If
        End If
        ' The pattern name.* matches the base name with any extension in the top folder only. The
        ' file list is built once, so reusing df below does not change the search.
        For Each tstr In My.Computer.FileSystem.GetFiles(df, FileIO.SearchOption.SearchTopLevelOnly, tfilename & ".*")
            sf = getfilefrompath(tstr)
            tch = GetFileExtension(sf)
            If debugmode Then MsgBox(tstr & "," & tdf & tdestfile & tch)
            ' df is reused here to hold the destination path of the current file.
            df = tdf & tdestfile & tch
            CpyFile(tstr, df, False)
        Next
        Exit Sub
' Resume Next returns to the statement after the one that failed, so one failed copy does not stop
' the others.
ErrHandler:
        Resume Next
    End Sub

    ''' <summary>
    ''' Passes a buffer of RED spaces to the Win32 GetComputerName call. The name is the text before
    ''' the first null the call leaves in that buffer.
    ''' </summary>
    Public Function GetCompName() As String
        'returns the name of this computer
        On Error Resume Next
        Dim tstr As String
        Dim tstate As Integer
        Dim tsize As Integer
        tstr = Space(RED)
        tsize = RED
        tstate = ADVAPI32.GetComputerName(tstr, tsize)
        GetCompName = Left(tstr, InStr(tstr, vbNullChar) - 1)
    End Function

    ''' <summary>
    ''' Works like GetCompName, but uses GetUserName to fill the buffer.
    ''' </summary>
    Public Function GetCompUserName() As String
        'returns the user name logged into windows
        On Error Resume Next
        Dim tstr As String
        Dim tstate As Integer
        Dim tsize As Integer
        tstr = Space(RED)
        tsize = RED
        tstate = ADVAPI32.GetUserName(tstr, tsize)
        GetCompUserName = Left(tstr, InStr(tstr, vbNullChar) - 1)
    End Function

    ''' <summary>
    ''' Builds a hex code from the MAC id when it is exactly 12 characters long, or else from the
    ''' computer name. Either source is first brought to exactly 12 characters.
    ''' </summary>
    Public Function GetAuth(ByRef tcomp As String, ByRef tmac As String, ByRef ttrial As Boolean) As String
        On Error Resume Next
        Dim rstr As String
        Dim tstr As String
        Dim tt As Integer
        rstr = ""
        tstr = tmac
        If Len(tstr) <> 12 Then
            tstr = tcomp
        End If
        ' When both the MAC id and the name are empty, End stops the whole application after the
        ' message.
        If Len(tstr) < 1 Then
            MsgBox("Can't find computer's MAC id or Name.  See administrator.")
            End
        End If
        ' A longer string keeps its last 12 characters. A shorter one is doubled until it reaches
        ' 12, then cut to 12; for example "PC7" becomes "PC7PC7PC7PC7".
        If Len(tstr) > 12 Then
            tstr = Right(tstr, 12)
        Else
            If Len(tstr) < 12 Then
                Do
                    tstr = tstr & tstr
                Loop While Len(tstr) < 12
                tstr = Left(tstr, 12)
            End If
        End If
        ' Each step multiplies a character code from InitCode by the code of tstr taken from the
        ' opposite end. It reduces the product modulo 118 down to 107 and appends the result in
        ' hex. The hex pieces vary in length, so the length of the code varies too.
        For tt = 1 To 12
            rstr = rstr & Hex(Asc(Mid(InitCode, tt, 1)) * Asc(Mid(tstr, 13 - tt, 1)) Mod (119 - tt))
        Next tt
        If ttrial Then
            ' Trial codes carry TrialEndDate appended after the hex digits.
            rstr = rstr & TrialEndDate
        End If
        GetAuth = rstr
    End Function

    'Copies all files from srcdir to destdir.  If overwrite=True, clears destdir first,
    'else, only verifies a file exists in destdir before skipping it
    Public Sub DirCopy(ByRef srcdir As String, ByRef destdir As String, ByRef overwrite As Boolean)
        ' Any unexpected error jumps to the handler, which resets the cursor and reports
        ' Err.Description.
        On Error GoTo ErrHandler
        Dim tSrcDir As String
        Dim tdestdir As String
        tSrcDir = srcdir
        tdestdir = destdir
        If Len(srcdir) < 1 Then
            MsgBox("No source folder specified to copy.")
            Exit Sub
        End If
        If Len(destdir) < 1 Then
            MsgBox("No destination folder specified to copy to.")
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()
        ' A trailing backslash is trimmed so that the existence checks and DeleteFolder get a bare
        ' folder path.
        If Right(tSrcDir, 1) = "\" Then
            tSrcDir = Left(tSrcDir, Len(tSrcDir) - 1)
        End If
        If Right(tdestdir, 1) = "\" Then
            tdestdir = Left(tdestdir, Len(tdestdir) - 1)
        End If
        Application.DoEvents()

        If Not Directory.Exists(tSrcDir) Then
            MsgBox("Folder copy error: Source directory '" & srcdir & "' not found.")
            Exit Sub
        End If
        ' The destination must already exist, even when overwrite is set and the folder is about
        ' to be cleared.
        If Not Directory.Exists(tdestdir) Then
            MsgBox("Folder copy error: Destination directory '" & destdir & "' not found.")
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        If overwrite Then
            ' After the folder is deleted it is recreated below, so CopyDir always has a target.
            ' Without overwrite, files already there are kept, because CopyDir skips them.
            DeleteFolder(tdestdir)
        End If
        If Not Directory.Exists(tdestdir) Then
            Directory.CreateDirectory(tdestdir)
        End If

        CopyDir(tSrcDir, tdestdir)
        Application.DoEvents()
        Cursor.Current = Cursors.Default
        Exit Sub
ErrHandler:
        Cursor.Current = Cursors.Default
        MsgBox("Folder copy error: " & Err.Description)
    End Sub

    ''' <summary>
    ''' Recursively copies a folder tree. Files that already exist at the destination are left
    ''' unchanged. Each failed copy or folder creation is reported and cleared, so the remaining
    ''' items are still processed.
    ''' </summary>
    Public Sub CopyDir(ByVal srcdir As String, ByVal destdir As String)
        On Error Resume Next
        Dim foundfile As String
        Dim foundfolder As String
        Dim destfile As String
        Dim destfolder As String
        ' Both paths end with a backslash, so names can be appended directly.
        If Right(srcdir, 1) <> "\" Then
            srcdir = srcdir & "\"
        End If
        If Right(destdir, 1) <> "\" Then
            destdir = destdir & "\"
        End If
        For Each foundfile In My.Computer.FileSystem.GetFiles(srcdir)
            destfile = destdir & getfilefrompath(foundfile)
            If Not My.Computer.FileSystem.FileExists(destfile) Then
                My.Computer.FileSystem.CopyFile(foundfile, destfile)
                If Err.Number <> 0 Then MsgBox("Folder copy error: " & Err.Description) : Err.Clear()
            End If
        Next
        ' Each subfolder is created when it is missing and then copied by a recursive call with
        ' the matching destination subfolder.
        For Each foundfolder In My.Computer.FileSystem.GetDirectories(srcdir)
            destfolder = destdir & getfilefrompath(foundfolder)
            If Not My.Computer.FileSystem.DirectoryExists(destfolder) Then
                My.Computer.FileSystem.CreateDirectory(destfolder)
                If Err.Number <> 0 Then MsgBox("Folder copy error: " & Err.Description) : Err.Clear()
            End If
            CopyDir(foundfolder, destfolder)
        Next
    End Sub

    'Find which program is registered to open this file type (Ex: .doc -> MSWord.exe)
    Public Function FindExec(ByRef sfile As String) As String
        On Error Resume Next
        Dim hInst As Integer
        Dim LenStr As Integer
        Dim lpFile As String
        Dim lpResult As String
        Dim ti As Integer
        lpFile = sfile
        ' FindExecutable writes into this fixed 260-character buffer.
        lpResult = New String(CChar(" "), 260)
        hInst = ADVAPI32.FindExecutable(sfile, Nothing, lpResult)
        'hinst/32 is returned as the errorlevel

        If hInst > VIEW_BACKLOG Then
            LenStr = Len(lpResult)
            ' Null characters become spaces so that Trim can remove the padding around the path.
            For ti = 1 To LenStr 'get rid of nulls
                If Mid(lpResult, ti, 1) = Chr(0) Then
                    Mid(lpResult, ti, 1) = " "
                End If
            Next
            FindExec = Trim(lpResult)
        Else
            FindExec = ""
        End If
        ' sfile is ByRef, so the caller's original value is put back after the call.
        sfile = lpFile
        If debugmode Then MsgBox("Exec = " & FindExec)
    End Function

    ''' <summary>
    ''' Drops up to two leading tab-separated fields and returns all the rest, including any later
    ''' tabs. "PN\t3\tR1, R2" gives "R1, R2". A line with one tab, such as "PN\t3", gives "3", and a
    ''' line with no tab comes back whole.
    ''' </summary>
    Public Function GetBOMLineRefs(ByRef LineIn As String) As String
        On Error Resume Next
        Dim tmp As String
        tmp = LineIn
        GetBOMLineRefs = ""
        If InStr(tmp, TB) > 0 Then
            tmp = Right(tmp, Len(tmp) - InStr(tmp, TB))
        End If
        If InStr(tmp, TB) > 0 Then
            tmp = Right(tmp, Len(tmp) - InStr(tmp, TB))
        End If
        GetBOMLineRefs = tmp
    End Function

    'simple checksum of string just adds up the Ascii values of each char
    Public Function GetCsum(ByRef tstr As String) As Integer
        On Error Resume Next
        Dim totamt As Integer
        Dim i As Integer
        totamt = 0
        For i = 1 To Len(tstr)
            totamt = totamt + Asc(Mid(tstr, i, 1))
        Next i
        GetCsum = totamt
    End Function

    ''' <summary>
    ''' Returns the second field only when a third field follows it, so "PN\t3" gives "". A
    ''' non-empty value is then passed through the "General Number" format.
    ''' </summary>
    Public Function GetBOMLineQty(ByRef LineIn As String) As String
        On Error Resume Next
        Dim tmp As String
        tmp = LineIn
        GetBOMLineQty = ""
        If InStr(tmp, TB) > 0 Then
            tmp = Right(tmp, Len(tmp) - InStr(tmp, TB))
        End If
        If InStr(tmp, TB) > 0 Then
            GetBOMLineQty = Left(tmp, InStr(tmp, TB) - 1)
        End If
        If GetBOMLineQty <> "" Then
            GetBOMLineQty = VB6.Format(GetBOMLineQty, "General Number")
        End If
    End Function

    ''' <summary>
    ''' Returns the first field, or "" when the line has no tab. A shown form such as "123, rev B"
    ''' becomes "123", then revsepform, then "B".
    ''' </summary>
    Public Function GetBOMLinePN(ByRef LineIn As String) As String
        On Error Resume Next
        GetBOMLinePN = ""
        If InStr(LineIn, TB) > 0 Then
            GetBOMLinePN = GetLeftOf(LineIn, TB)
        End If
        If InStr(GetBOMLinePN, ", rev ") > 0 Then
            GetBOMLinePN = GetLeftOf(GetBOMLinePN, ",") & revsepform & GetRightOf(GetBOMLinePN, "rev ")
        End If
    End Function

    ''' <summary>
    ''' Applies the same ", rev " conversion as GetBOMLinePN to the whole string, without cutting it
    ''' at a tab.
    ''' </summary>
    Public Function GetFullPN(ByRef LineIn As String) As String
        On Error Resume Next
        GetFullPN = LineIn
        If InStr(GetFullPN, ", rev ") > 0 Then
            GetFullPN = GetLeftOf(GetFullPN, ",") & revsepform & GetRightOf(GetFullPN, "rev ")
        End If
    End Function

    Public Function GetBOMListItem(ByRef LineIn As String) As String
        On Error Resume Next
        GetBOMListItem = ""
        GetBOMListItem = GetLineArg(LineIn, 1)
    End Function

    'Gets pn from a bom line '<-100-><---25--->tb<------ 20------>
    'response lns-> 001   12345678901234567890 ...
    'change to look only at remarks line ctrl&r
    'response lns->1234567890, rev 1234 -BOM Format	cust part number
    Public Function GetJobLinePN(ByRef LineIn As String) As String
        On Error Resume Next
        Dim i As Integer
        Dim tbomln As String
        tbomln = LineIn
        GetJobLinePN = ""
        If Len(tbomln) < 44 Then Exit Function
        i = InStr(tbomln, TB) 'get rem Line
        If i = 0 Then Exit Function
        tbomln = Right(tbomln, Len(tbomln) - i)
        i = InStr(tbomln, TB) 'get pn next tab
        If i = 0 Then Exit Function
        GetJobLinePN = Trim(Left(tbomln, i - 1))
    End Function

    'Default starts at beginning of tstlist
    'Function works okay even if tststr is in mixed case
    'If a pos value is returned, item is in tstlist
    'If a -1 is returned, tststr is not in tstlist
    Public Function StringInList(ByRef tstlist As System.Windows.Forms.ListBox, ByRef tststr As String, ByRef NoCase As Boolean, ByRef startind As Integer) As Integer
        'currently does the same as StringInCombo
        On Error Resume Next
        Dim ti As Integer
        StringInList = -1 'if it doesn't exit early (string found in list), default to not found
        ' This is a substring search from startind. NoCase upper-cases both sides before
        ' comparing, and the first matching index is returned.
        If tstlist.Items.Count = 0 Then Exit Function
        For ti = startind To tstlist.Items.Count - 1
            If NoCase Then
                If InStr(UCase(tstlist.Items(ti).ToString), UCase(tststr)) > 0 Then
                    StringInList = ti
                    Exit Function
                End If
            Else
                If InStr(tstlist.Items(ti).ToString, tststr) > 0 Then
                    StringInList = ti
                    Exit Function
                End If
            End If
        Next ti
        StringInList = -1
    End Function

    ''' <summary>
    ''' Removes every item from startind onward that contains tststr. After each removal the scan
    ''' restarts from startind, because RemoveAt shifts the later indexes down. It ends after a full
    ''' pass finds no match.
    ''' </summary>
    Public Sub RemoveFromList(ByRef tstlist As System.Windows.Forms.ListBox, ByRef tststr As String, ByRef NoCase As Boolean, ByRef startind As Integer)
        On Error Resume Next
RETEST:
        Dim ti As Integer
        For ti = startind To tstlist.Items.Count - 1
            If NoCase Then
                If InStr(UCase(tstlist.Items(ti).ToString), UCase(tststr)) > 0 Then
                    tstlist.Items.RemoveAt(ti)
                    GoTo RETEST
                End If
            Else
                If InStr(tstlist.Items(ti).ToString, tststr) > 0 Then
                    tstlist.Items.RemoveAt(ti)
                    GoTo RETEST
                End If
            End If
        Next ti
    End Sub

    ''' <summary>
    ''' Unlike StringInList, a match here needs the whole item to equal tststr, not just contain it.
    ''' </summary>
    Public Function CompleteStringInList(ByRef tstlist As System.Windows.Forms.ListBox, ByRef tststr As String, ByRef NoCase As Boolean, ByRef startind As Integer) As Integer
        On Error Resume Next
        Dim ti As Integer
        For ti = startind To tstlist.Items.Count - 1
            If NoCase Then
                If UCase(tstlist.Items(ti).ToString) = UCase(tststr) Then
                    CompleteStringInList = ti
                    Exit Function
                End If
            Else
                If tstlist.Items(ti).ToString = tststr Then
                    CompleteStringInList = ti
                    Exit Function
                End If
            End If
        Next ti
        CompleteStringInList = -1
    End Function

    ''' <summary>
    ''' Scans from the last item down to startind, so it returns the highest matching index.
    ''' </summary>
    Public Function StringInListBackwards(ByRef tstlist As System.Windows.Forms.ListBox, ByRef tststr As String, ByRef NoCase As Boolean, ByRef startind As Integer) As Integer
        On Error Resume Next
        Dim ti As Integer
        For ti = tstlist.Items.Count - 1 To startind Step -1
            If NoCase Then
                If InStr(UCase(tstlist.Items(ti).ToString), UCase(tststr)) > 0 Then
                    StringInListBackwards = ti
                    Exit Function
                End If
            Else
                If InStr(tstlist.Items(ti).ToString, tststr) > 0 Then
                    StringInListBackwards = ti
                    Exit Function
                End If
            End If
        Next ti
        StringInListBackwards = -1
    End Function

    'Default starts at beginning of tstlist
    'Function works okay even if tststr is in mixed case
    'If a pos value is returned, item is in tstlist
    'If a -1 is returned, tststr is not in tstlist
    Public Function StringInCombo(ByRef tstlist As System.Windows.Forms.ComboBox, ByRef tststr As String, ByRef NoCase As Boolean, ByRef startind As Integer) As Integer
        On Error Resume Next
        Dim ti As Integer
        For ti = startind To tstlist.Items.Count - 1
            If NoCase Then
                If InStr(UCase(tstlist.Items(ti).ToString), UCase(tststr)) > 0 Then
                    StringInCombo = ti
                    Exit Function
                End If
            Else
                If InStr(tstlist.Items(ti).ToString, tststr) > 0 Then
                    StringInCombo = ti
                    Exit Function
                End If
            End If
        Next ti
        StringInCombo = -1
    End Function

    Public Function GetFullAuth(ByRef tcompname As String, ByRef tmacid As String) As String
        On Error Resume Next
        Dim initauth As String
        Dim tstr As String
        Dim tauth1 As String
        Dim tauth2 As String
        Dim tdiff As Integer
        'get additional auth and add to secondary auth byte
        tdiff = 0
        If PRODCONFIG_VIEW Then tdiff = tdiff + 1
        If EXTDATA Then tdiff = tdiff + 2
        If WORK_MGR Then tdiff = tdiff + 4
        If SALES_ENTRY Then tdiff = tdiff + 8
        If BACKLOG_VIEW Then tdiff = tdiff + 16
        If SHIP_LOG Then tdiff = tdiff + 32
        If RMA_ACCESS Then tdiff = tdiff + 64

        If trialmode Then
            initauth = GetAuth(tcompname, tmacid, True)   'get auth code for this comp
        Else
            initauth = GetAuth(tcompname, tmacid, False)   'get auth code for this comp
        End If
        ' The checksum is padded to four digits. Its first two digits carry the editor count and
        ' its last two carry the feature bits. For example, a checksum of 1234 with max_editors 5
        ' and tdiff 3 gives 12+5=17, which is "11", and 34+3=37, which is "25".
        tstr = VB6.Format(Trim(Str(GetCsum(initauth))), "0000") 'assign chksum of initauth based on user entries
        'first 2 digits of calc checksum contain # of editors
        tauth1 = Trim(Hex(Val(Left(tstr, 2)) + max_editors)) 'convert first 2 digits to hex and add #editors and convert back to hex
        ' Each part is padded to two hex digits, so the appended section keeps a fixed width.
        If Len(tauth1) < 2 Then tauth1 = "0" & tauth1
        'Third and 4th digits of calc checksum contain other flags
        tauth2 = Trim(Hex(Val(Right(tstr, 2)) + tdiff)) 'convert next 2 digits to hex and add additional items and convert back to hex
        If Len(tauth2) < 2 Then tauth2 = "0" & tauth2
        initauth = initauth & tauth1 & tauth2
        'get chksum for entire auth
        tstr = VB6.Format(Right(Trim(Str(GetCsum(initauth))), 2), "00") 'get the last 2 digits of chksum for item

        ' Trial codes start with "T", followed by the two checksum digits and the extended code.
        If trialmode Then tstr = "T" & tstr
        GetFullAuth = tstr & initauth
    End Function

    Public Function IsRootPN(ByRef tpnstr As String) As Boolean
        On Error Resume Next
        IsRootPN = False 'default to false unless proven true
        ' Any string that fails IsPN is never a root.
        If Not IsPN(tpnstr) Then
            Exit Function
        End If
        ' Looks for revsepform where a revision separator would sit, given revcharlen. Below 4, it
        ' checks the single character revcharlen+1 places from the end. Case 4 checks the 2nd and
        ' 3rd characters from the end, case 5 the 3rd and 4th, and any other value the 2nd to 4th.
        ' A separator found at any of these positions means the string is not a root.
        Select Case revcharlen
            Case Is < 4
                If Mid(tpnstr, Len(tpnstr) - revcharlen, 1) = revsepform Then Exit Function
            Case 4
                If Mid(tpnstr, Len(tpnstr) - 1, 1) = revsepform Then Exit Function
                If Mid(tpnstr, Len(tpnstr) - 2, 1) = revsepform Then Exit Function
            Case 5
                If Mid(tpnstr, Len(tpnstr) - 2, 1) = revsepform Then Exit Function
                If Mid(tpnstr, Len(tpnstr) - 3, 1) = revsepform Then Exit Function
            Case Else
                If Mid(tpnstr, Len(tpnstr) - 1, 1) = revsepform Then Exit Function
                If Mid(tpnstr, Len(tpnstr) - 2, 1) = revsepform Then Exit Function
                If Mid(tpnstr, Len(tpnstr) - 3, 1) = revsepform Then Exit Function
        End Select
        IsRootPN = True
    End Function

    'Checks if a pn is listed in PDM
    Public Function IsListedPN(ByRef tpnstr As String) As Boolean
        On Error Resume Next
        Dim ti As Integer
        Dim tpn As String
        Dim tprf As String
        tpn = Trim(tpnstr)
        IsListedPN = False
        ' An empty input returns False at once; IsPN is then run on the trimmed value.
        If tpnstr = "" Then
            Exit Function
        End If
        If Not IsPN(tpn) Then
            Exit Function
        End If
        tprf = GetPNPrfx(tpn)
        frmNull.lstTPL.Items.Clear()
        ' Every revision listed under the part's prefix is loaded into the shared lstTPL list,
        ' replacing what it held before.
        LoadPartfileAppendAllRevs(tprf, frmNull.lstTPL, False)
        For ti = 0 To frmNull.lstTPL.Items.Count - 1
            ' A line matches only when it starts with the exact part number followed by a tab, so
            ' "123" does not match a line starting "1234".
            If tpn & TB = Left(frmNull.lstTPL.Items(ti).ToString, Len(tpn) + 1) Then
                IsListedPN = True
                Exit Function
            End If
        Next ti
    End Function


End Module
