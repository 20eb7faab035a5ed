Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Drawing2D
Imports System.IO.Directory
Imports System.Security.AccessControl
Imports Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility

Partial Module PDM1

    ''' <summary>
    ''' Returns True only when Process.Start runs without an exception. An empty exec returns False
    ''' after a message; any other failure returns False with no message.
    ''' </summary>
    Public Function launchexec(ByRef exec As String, ByRef targetfile As String, _
       ByVal gethwnd As String) As Boolean
        Dim procinfo As ProcessStartInfo
        Dim detail As Exception

        Try

            'Handle the path aspect for Vista and go separatly if missing quotes from a hole
            If systype > 4 And (InStr(targetfile, " ") <> 0 Or InStr(targetfile, "\") <> 0) Then
                ' targetfile is ByRef, so the caller's variable also gets the added quotes. This
                ' happens only when systype is above 4 and the path holds a space or a backslash.
                targetfile = QT + targetfile + QT
            End If

            'Check for null executable and get out

            If exec = "" Then
                MsgBox("Launchexec error:  No executable specified.")
                Exit Function
            End If

            If debugmode = True Then MsgBox(exec + " " + targetfile)

            procinfo = New ProcessStartInfo

            'with vista we don't need the 'open' principle because of no path
            'with the upgrade to .Net we are not using the reg to determine proper app for doc
            'type.  We are looking for specific versions of each.


            procinfo.FileName = exec
            procinfo.Arguments = targetfile
            procinfo.WindowStyle = ProcessWindowStyle.Normal
            ' With UseShellExecute False, exec must name a program file. A document path here
            ' would not open through its associated application.
            procinfo.UseShellExecute = False

            curprocid = Process.Start(procinfo).Id

        Catch detail
            Exit Function
        End Try

        launchexec = True
    End Function
    ''' <summary>
    ''' Returns the path to hand to the application: the original folder when column 17 is "1", a
    ''' new temp folder ending in "\" for folder types, or a temp file name with the source
    ''' extension. Returns "" when the permissions step fails.
    ''' </summary>
    Public Function copydoctotemp(ByRef Index As Integer, ByRef appid As Integer, _
    ByRef targetpathfile As String, ByVal tkey As String) As String

        On Error Resume Next

        Dim newfilename As String
        Dim newpathfile As String
        Dim dirname As String
        Dim dirdatecreated As Double
        Dim todayyear As Double
        Dim newdest As String
        Dim srcext As String
        Dim OKyn As Boolean

        Cursor.Current = Cursors.WaitCursor
        copydoctotemp = ""

        'Check Temp folder for contents older than one day and empty if so
        todayyear = Val(VB6.Format(Today, "y"))

        'Clean temp directory.  Need to delete older single files.
        'Do for files.
        If doc(Index, appid, 4) = "RPNdir" Or doc(Index, appid, 4) = "FPNdir" Then

            'When doc is folder structure, need permissions check
            If doc(Index, 0, 17) = "1" Then
                ' Folders flagged "1" in column 17 are used in place. Only permissions are set,
                ' and nothing is copied to temp.
                OKyn = SetFolderPermissionsShell(targetpathfile, True) '2nd parm.  true=does target path need to be processed for permissions
                If OKyn = False Then 'Permissions issue on target machine
                    Exit Function
                End If
                copydoctotemp = targetpathfile
            Else

                '***COPY FOLDER - SETUP TEMP DIRECTORY***
                dirname = ddir(DBPath + TempPath + UserName + "~" + "*.*")
                Do Until dirname = ""
                    dirdatecreated = Val(VB6.Format(GetDirDateCreated(DBPath + TempPath + dirname), "y"))

                    ' VB6 format "y" gives the day of the year, so age is a day-of-year
                    ' difference. A copy from day 100 is cleared from day 102 on, but not on day
                    ' 101. Because of Abs, a copy from late last year also counts as old (day 365
                    ' against day 2 is 363).
                    If Math.Abs(todayyear - dirdatecreated) > 1 Then

                        'First delete everything in the dir
                        DeleteFolder(DBPath + TempPath + dirname)

                        Application.DoEvents()
                        'Then remove dir (parent only)
                        RmDir(DBPath + TempPath + dirname)
                    End If


                    dirname = ndir() 'reset to next directory
                Loop 'Next directory

                'CREATE TEMP DIR STRUCTURE
                newpathfile = GetTempFilename(True)
                'CreateDirectory creates the temp dir and any subdirectories
                My.Computer.FileSystem.CreateDirectory(newpathfile)

                DirCopy(targetpathfile, newpathfile, False)

                copydoctotemp = newpathfile + "\"
            End If

        Else

            ' Files are aged by last-access date, while folders use their creation date.
            For Each srcfile As String In My.Computer.FileSystem.GetFiles _
                (DBPath + TempPath, Microsoft.VisualBasic.FileIO.SearchOption.SearchTopLevelOnly, _
               UserName + "~" + "*.*")

                newfilename = getfilefrompath(srcfile)

                dirdatecreated = Val(VB6.Format(GetFileDateAccessed(srcfile), "y"))

                If Math.Abs(todayyear - dirdatecreated) > 1 Then

                    DeleteAllExtensions(srcfile, False)
                    Application.DoEvents()

                End If
            Next

            newpathfile = GetTempFilename(False)

            'run files
            CpyAllFilesOverwrite(targetpathfile, newpathfile, Index, appid, tkey, False)

            srcext = GetFileExtension(targetpathfile)

            'Vault doesn't like docs copied to Temp to return without extension
            If srcext <> "" Then newpathfile = newpathfile + srcext

            ' CpyAllFilesOverwrite receives the name before the extension is appended. Only the
            ' returned name carries it.
            copydoctotemp = newpathfile
        End If

        Cursor.Current = Cursors.Default
        Application.DoEvents()
        Exit Function


    End Function


    ''' <summary>
    ''' Refuses to run while GetCIOname reports a checkout for this document. Otherwise it starts
    ''' the column 11 program with source and destination as arguments.
    ''' </summary>
    Public Sub launchcopyapp(ByRef Index As Integer, ByRef appid As Short, ByRef insource As String, _
    ByRef indest As String, ByVal tkey As String)

        On Error Resume Next

        Dim runcmd As String
        Dim execdir As String
        Dim dq As String

        Dim transname As String = GetCIOname(tkey, Index, appid, True)

        If transname <> "" Then
            MsgBox("Document to be transferred is currently checked out.  Check document back in before it can be transferred.", vbOKOnly)
            Exit Sub
        End If

        ' Each part is quoted only when systype is 5 or more. Below that, paths with spaces split
        ' into separate arguments.
        If systype < 5 Then
            dq = ""
        Else
            dq = QT
        End If

        ' A "*" in column 11 is a wildcard, resolved by fdir against LocalAppPath.
        If InStr(doc(Index, appid, 11), "*") <> 0 Then
            execdir = fdir(LocalAppPath & doc(Index, appid, 11))
        Else
            execdir = doc(Index, appid, 11)
        End If

        runcmd = dq + LocalAppPath + execdir + dq + " " + dq + insource + dq + " " + dq + indest + dq
        If debugmode = True Then MsgBox(runcmd)
        ' Style 1 shows the program with focus. False means the call returns at once instead of
        ' waiting for the program to finish.
        VB.Shell(runcmd, 1, False)

        Cursor.Current = Cursors.Default

        ' Error 53 is File not found. Under On Error Resume Next the Shell failure stays in Err
        ' and is checked only here.
        If Err.Number = 53 Then
            MsgBox("Can't run: '" + runcmd + "'.  Try putting '" + execdir + "' in directory: " + LocalAppPath)
        End If

    End Sub


    ''' <summary>
    ''' Scans all 20 doc types and does not stop at the first hit. Each scandoc call also refreshes
    ''' docexists, doccaption and docfilepath for that index. Returns True if any type was found.
    ''' </summary>
    Public Function testfordocs(ByRef key As String) As Boolean
        On Error Resume Next

        Dim i1 As Integer
        Dim i2 As Integer

        For i1 = 0 To 19
            If doc(i1, 0, 0) <> "" Then
                i2 = 0 'Level 0
                If scandoc(i1, i2, key) = True Then
                    testfordocs = True
                Else 'Also test app 1, if exists, for die case
                    ' App 1 is tried only when level 0 finds nothing and app 1 has a caption in
                    ' column 2.
                    If doc(i1, 1, 2) <> "" Then
                        i2 = 1
                        If scandoc(i1, i2, key) = True Then
                            testfordocs = True
                        End If
                    End If
                End If
            End If
        Next

    End Function

    ''' <summary>
    ''' Lookup order is extensions in columns 5, 6 and 7, then a folder for RPNdir or FPNdir, then
    ''' the by-ref list when column 19 is "1". The first match wins.
    ''' </summary>
    Public Function scandoc(ByRef i As Integer, ByRef app As Integer, ByRef key As String) As Boolean
        On Error Resume Next

        Dim pn As String
        Dim docfilename As String
        Dim docpath As String

        pn = GetPNRoot(key)

        scandoc = False

        'Reset
        docexists(i) = False
        ' docisfolder and docfilepath are not reset here. Read them only when docexists(i) is
        ' True.
        doccaption(i) = ""
        byrefpathfile(i, app) = ""

        'Get docpath from doctype table

        docfilename = key
        docpath = getpath(i, app, docfilename)
        ' RPNfile types are filed under the root PN, without the revision.
        If InStr(doc(i, app, 4), "RPNfile") > 0 Then
            docfilename = GetPNRoot(key)
        End If
        docfilename = GetDocFileName(docfilename, i, app)
        If docfilename = "" Or docpath = "" Then Exit Function

        If System.IO.File.Exists(docpath + docfilename + doc(i, app, 5)) Then
            docexists(i) = True
            doccaption(i) = doc(i, app, 2)
            docisfolder(i) = False
            docfilepath(i) = docpath + docfilename + doc(i, app, 5)
        ElseIf doc(i, app, 6) <> "" And System.IO.File.Exists(docpath + docfilename + doc(i, app, 6)) Then
            docexists(i) = True
            doccaption(i) = doc(i, app, 2)
            docisfolder(i) = False
            docfilepath(i) = docpath + docfilename + doc(i, app, 6)
        ElseIf doc(i, app, 7) <> "" And System.IO.File.Exists(docpath + docfilename + doc(i, app, 7)) Then
            docexists(i) = True
            doccaption(i) = doc(i, app, 2)
            docisfolder(i) = False
            docfilepath(i) = docpath + docfilename + doc(i, app, 7)
        ElseIf doc(i, app, 4) = "RPNdir" Or doc(i, app, 4) = "FPNdir" Then
            If InStr(docfilename, "+update") > 0 Then
                ' Drops the last character of docpath, expected to be the trailing "\":
                ' "C:\D\AB_1\" becomes "C:\D\AB_1+update".
                docpath = Mid(docpath, 1, Len(docpath) - 1) + "+update"
            End If
            If System.IO.Directory.Exists(docpath) Then
                docexists(i) = True
                doccaption(i) = doc(i, app, 2)
                docisfolder(i) = True
                docfilepath(i) = docpath
            End If
        ElseIf doc(i, app, 19) = "1" Then 'Check for orphan by ref document in supporting apps (2,3...)
            ' The file on disk only gates the lookup. The entries searched are the ones already
            ' loaded in docbyref(i, app).
            If System.IO.File.Exists(DBPath + doc(i, app, 3) + DocByRefFile) Then
                byrefpathfile(i, app) = GetRefDocPath(docfilename, docbyref(i, app))
                If byrefpathfile(i, app) <> "" Then
                    docexists(i) = True
                    doccaption(i) = doc(i, app, 2)
                    docisfolder(i) = False
                    docfilepath(i) = byrefpathfile(i, app)
                End If
            End If
        End If

        If docexists(i) Then
            scandoc = True
        Else 'default doc type (level 0) name must be in place if the lowest ranked doctype is not found
            ' On a miss the caption falls back to column 1, so the list still shows a name.
            doccaption(i) = doc(i, app, 1)
        End If

    End Function

    ''' <summary>
    ''' Returns field 2 of the first line containing the doc PN followed by TB, or "" if no line
    ''' does. This is a substring test, so the PN can sit anywhere in the line.
    ''' </summary>
    Public Function GetRefDocPath(ByVal tkey As String, ByVal reflist As System.Collections.ArrayList) As String

        'This is the function that really needs to be here.  The reflist arraylist needs to be inspected for
        'this specific container.

        On Error Resume Next

        GetRefDocPath = ""

        Dim containername As String
        Dim refline As String
        Dim linenum As Short

        containername = ConverToDocPN(tkey)

        For Each refline In reflist

            If InStr(refline, containername & TB) > 0 Then
                linenum = 2 'This must be the same as the reflist value
                GetRefDocPath = GetLineArg(refline, linenum)
                Exit Function

            End If
        Next

        Exit Function


    End Function

    ''' <summary>
    ''' Same lookup as scandoc, except the name always gets "+update" and docisfolder and
    ''' docfilepath are never set.
    ''' </summary>
    Public Function scandocNOLEVEL(ByRef i As Integer, ByRef app As Integer, ByRef key As String) As Boolean

        'For now treat same as without level up until more info
        'However WorkFromFile is asked below.

        On Error Resume Next

        Dim pn As String
        Dim docfilename As String
        Dim docpath As String

        pn = GetPNRoot(key)

        scandocNOLEVEL = False

        'Reset
        docexists(i) = False
        doccaption(i) = ""
        byrefpathfile(i, app) = ""

        'Get docpath from doctype table

        docfilename = key
        docpath = getpathNOLEVEL(i, app, docfilename)


        'Always treat like LEVEL UP call
        docfilename = docfilename + "+update"
        docfilename = GetDocFileName(docfilename, i, app)

        If docfilename = "" Or docpath = "" Then Exit Function

        If System.IO.File.Exists(docpath + docfilename + doc(i, app, 5)) Then
            docexists(i) = True
            doccaption(i) = doc(i, app, 2)

        ElseIf doc(i, app, 6) <> "" And System.IO.File.Exists(docpath + docfilename + doc(i, app, 6)) Then
            docexists(i) = True
            doccaption(i) = doc(i, app, 2)

        ElseIf doc(i, app, 7) <> "" And System.IO.File.Exists(docpath + docfilename + doc(i, app, 7)) Then
            docexists(i) = True
            doccaption(i) = doc(i, app, 2)
        ElseIf (doc(i, app, 4) = "RPNdir" Or doc(i, app, 4) = "FPNdir") And System.IO.Directory.Exists(docpath) Then
            docexists(i) = True
            doccaption(i) = doc(i, app, 2)

            'must check for supp apps with by ref files too
        ElseIf doc(i, app, 19) = "1" Then 'Check for orphan by ref document in supporting apps (2,3...)
            ' Unlike scandoc, this looks for byref.dat under docpath rather than under DBPath plus
            ' column 3.
            If System.IO.File.Exists(docpath + DocByRefFile) Then
                byrefpathfile(i, app) = GetRefDocPath(docfilename, docbyref(i, app))
                If byrefpathfile(i, app) <> "" Then
                    docexists(i) = True
                    doccaption(i) = doc(i, app, 2)
                End If
            End If

        End If

        If docexists(i) Then
            scandocNOLEVEL = True
        Else 'default doc type (level 3) name must be in place if the lowest ranked doctype is not found
            doccaption(i) = doc(i, app, 1)
        End If

    End Function

    ''' <summary>
    ''' Builds the file-name form of a PN. "DEF" passes through unchanged. Any text after "+" is
    ''' dropped and "+update" is added instead. Returns "" when the prefix or body is missing. With
    ''' both separators "_", prefix AB, body 1234 and rev C give "AB_1234_C".
    ''' </summary>
    Public Function GetDocFileName(ByRef pn As String, ByRef i As Integer, ByRef app As Integer) As String
        On Error Resume Next

        'used with GetTextElements which returns delimited pn,rev,desc

        Dim lcpn As String
        Dim tbody As String
        Dim trev As String

        GetDocFileName = ""
        lcpn = ""
        tbody = ""
        trev = ""
        Dim pfx As String
        Dim p As String

        lcpn = pn

        If lcpn = "DEF" Then
            GetDocFileName = "DEF"
            Exit Function
        End If

        pfx = GetPNPrfx(lcpn)

        If InStr(lcpn, "+") > 0 Then

            p = "+"
            lcpn = GetLeftOf(lcpn, p)

            tbody = GetPNBody(lcpn)
            trev = GetPNRev(lcpn)

            If pfx = "" Or tbody = "" Then Exit Function

            If trev <> "" Then
                GetDocFileName = pfx & StdPrfxSepChar & tbody & StdRevSepChar & trev & "+update"
            Else
                GetDocFileName = pfx & StdPrfxSepChar & tbody & "+update"
            End If

        Else

            tbody = GetPNBody(lcpn)
            trev = GetPNRev(lcpn)

            If pfx = "" Or tbody = "" Then Exit Function

            If trev <> "" Then
                GetDocFileName = pfx & StdPrfxSepChar & tbody & StdRevSepChar & trev
            Else
                GetDocFileName = pfx & StdPrfxSepChar & tbody
            End If
        End If

    End Function

    Public Function ConverToDocPN(ByRef pn As String) As String
        On Error Resume Next

        'used to convert interim PN (as stored in listview header to character limited doc PN
        Dim lcpn As String
        Dim pfx As String
        Dim tbody As String
        Dim trev As String

        ConverToDocPN = ""
        lcpn = ""
        tbody = ""
        trev = ""

        ' Input with exactly two "_" is returned as is. A doc PN without a revision has only one
        ' and is rebuilt.
        If InstrQty(pn, "_") = 2 Then
            'already a doc PN
            ConverToDocPN = pn
            Exit Function
        End If

        pfx = GetPNPrfx(pn)
        tbody = GetPNBody(pn)
        trev = GetPNRev(pn)

        If pfx = "" Or tbody = "" Then Exit Function

        If trev <> "" Then
            ConverToDocPN = pfx & StdPrfxSepChar & tbody & StdRevSepChar & trev
        Else
            ConverToDocPN = pfx & StdPrfxSepChar & tbody
        End If

    End Function

    Public Function ConverRootToDocPN(ByRef pn As String) As String
        'used to convert PN/REV or PN as stored in Cocept dr to character limited doc PN
        On Error Resume Next
        Dim pfx As String
        Dim tbody As String

        ConverRootToDocPN = ""
        tbody = ""

        If Trim(pn) = "" Then Exit Function

        pfx = GetPNPrfx(pn)
        ' Everything after the prefix and prfxsepform stays in the body, so any revision in the
        ' input stays there too.
        tbody = GetRightOf(pn, pfx & prfxsepform)

        If pfx = "" Or tbody = "" Then Exit Function

        ConverRootToDocPN = pfx & StdPrfxSepChar & tbody

    End Function

    Public Function ConverDocToPN(ByRef pn As String) As String
        On Error Resume Next

        'used to convert character limited doc PN to PN displayed in header and listing

        Dim lcpn As String
        Dim pfx As String
        Dim tbody As String
        Dim trev As String

        ' The input is returned unchanged when the prefix or body cannot be found.
        ConverDocToPN = pn

        lcpn = pn

        pfx = GetPNPrfx(lcpn)

        If StdPrfxSepChar = "" Then
            ' With no prefix separator, the prefix is taken as exactly prfxcharlen characters.
            lcpn = Right(lcpn, Len(lcpn) - PDM1.prfxcharlen)
        Else
            lcpn = GetRightOf(lcpn, StdPrfxSepChar)
        End If

        Dim l As Integer 'strlength
        Dim baserev As Integer
        'Find base of rev by looking for '_'
        l = Len(lcpn)

        ' A revcharlen of 1 to 3 means a fixed-length rev. For "1234_AB" with revcharlen 2, l is 7
        ' and the separator is at 5. At 4, 5 and above, shorter revs are allowed, so the separator
        ' is looked for 1 to 3 places from the end.
        If PDM1.revcharlen < 4 Then
            baserev = l - PDM1.revcharlen
        ElseIf PDM1.revcharlen = 4 Then
            If Mid(lcpn, l - 1, 1) = StdRevSepChar Then
                baserev = l - 1
            ElseIf Mid(lcpn, l - 2, 1) = StdRevSepChar Then
                baserev = l - 2
            Else
                baserev = 1 'set to one to flag error conditions
            End If
        ElseIf PDM1.revcharlen = 5 Then
            If Mid(lcpn, l - 2, 1) = StdRevSepChar Then
                baserev = l - 2
            ElseIf Mid(lcpn, l - 3, 1) = StdRevSepChar Then
                baserev = l - 3
            Else
                baserev = 1 'set to one to flag error conditions
            End If
        Else
            If Mid(lcpn, l - 1, 1) = StdRevSepChar Then
                baserev = l - 1
            ElseIf Mid(lcpn, l - 2, 1) = StdRevSepChar Then
                baserev = l - 2
            ElseIf Mid(lcpn, l - 3, 1) = StdRevSepChar Then
                baserev = l - 3
            Else
                baserev = 1 'set to one to flag error conditions
            End If
        End If

        tbody = lcpn
        trev = ""

        ' baserev must exceed 2, so the body keeps at least two characters. A value of 1 means no
        ' rev was found, and the whole string stays the body.
        If baserev > 2 Then

            If Mid(lcpn, baserev, 1) = StdRevSepChar Then
                ' The rev is joined back with revsepform, the display separator, not with
                ' StdRevSepChar.
                trev = revsepform & Mid(lcpn, baserev + 1, PDM1.revcharlen)
                tbody = Mid(lcpn, 1, baserev - 1)
            End If

        End If

        If pfx = "" Or tbody = "" Then Exit Function

        ConverDocToPN = pfx & PDM1.prfxsepform & tbody & trev

    End Function

    'used to overwrite in checkin
    Public Sub CpyFile(ByRef srcfile As String, ByRef destfile As String, ByVal verbose As Boolean)

        ' The user is asked before a replace only when verbose is set, and answering No leaves the
        ' destination untouched. Without verbose the destination is deleted with no prompt.
        On Error GoTo ErrHandlerFunc ' CpyFile

        If System.IO.File.Exists(srcfile) = False Then
            MsgBox("Can't find: '" & srcfile & "'.  Copy aborted.")
            Exit Sub
        End If

        ' Only an exact string match is skipped. Two spellings of the same path are not caught.
        If srcfile = destfile Then Exit Sub

        Dim overwriteyn As MsgBoxResult

        If System.IO.File.Exists(destfile) Then
            If verbose = True Then
                overwriteyn = MsgBox("Destination file: '" & destfile & "' already exists.  OVERWRITE?", MsgBoxStyle.YesNo)
                If overwriteyn = MsgBoxResult.Yes Then
                    DeleteFile(destfile, True)
                Else
                    Exit Sub
                End If
            Else
                DeleteFile(destfile, False)
            End If
        End If

        If debugmode = True Then MsgBox(srcfile & "," & destfile)

        FileSystem.FileCopy(srcfile, destfile)

        Exit Sub

ErrHandlerFunc:
        MsgBox(ErrorToString())
        ' The in-use hint appears for a file already open (55), a sharing or other I/O error (57) or refused access.
        If Err.Number = 55 Or Err.Number = 57 Or TypeOf Err.GetException() Is UnauthorizedAccessException Then
            MsgBox("Can't create new document.  File '" & srcfile & "' is currently in use.")
        End If

    End Sub
    Public Sub CpyFiletoDir(ByRef srcfile As String, ByRef destdir As String)

        On Error GoTo ErrHandlerFunc ' CpyFile

        'resets a possible '' value.  This can happen because a nested sub already constructs
        'the src per type and then calls routines such as CpyFiletoDir which expect the same
        'definition as a non pre processed srcfile string.

        Dim dir As String
        dir = destdir
        If dir = "" Then Exit Sub

        ' A trailing backslash is added so the file name can be appended directly.
        If Microsoft.VisualBasic.Right(dir, 1) <> "\" Then dir = dir + "\"

        If System.IO.File.Exists(srcfile) = False Then
            MsgBox("Can't find: '" & srcfile & "'.  Copy aborted.")
            Exit Sub
        End If

        If srcfile = dir Then Exit Sub

        'Check for nonexistent dir and exit
        If System.IO.Directory.Exists(destdir) = False Then
            MsgBox("Destination folder: '" & destdir & "' Does not exist.  File copy to directory aborted.")
            Exit Sub
        End If

        FileSystem.FileCopy(srcfile, dir & getfilefrompath(srcfile))

        Exit Sub

ErrHandlerFunc:
        MsgBox(ErrorToString())
        If Err.Number = 55 Or Err.Number = 57 Or TypeOf Err.GetException() Is UnauthorizedAccessException Then
            MsgBox("Can't copy file to directory.  File '" & srcfile & "' may be in use.")
        End If

    End Sub
    'used to overwrite in checkin
    Public Sub CpyFileOverwrite(ByRef srcfile As String, ByRef destfile As String, ByRef verbose As Boolean)

        On Error Resume Next

        If System.IO.File.Exists(srcfile) = False Then
            ' verbose only controls the missing-source message.
            If verbose = True Then
                MsgBox("Can't find: '" & srcfile & "'.  Copy aborted.")
            End If
            Exit Sub
        End If

        If srcfile = destfile Then Exit Sub

        ' The destination is deleted with no prompt before the copy. Under On Error Resume Next, a
        ' failed delete or copy is not reported.
        DeleteFile(destfile, False)

        If debugmode = True Then MsgBox(srcfile & "," & destfile)

        FileSystem.FileCopy(srcfile, destfile)

    End Sub


End Module
