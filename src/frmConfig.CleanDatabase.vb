' Walks the database folders in a set order and asks Yes/No/Cancel before deleting each category,
' notification, prefix, part, BOM, ECO, approval, ECR, assignment or compliance record that does
' not match the master lists. The form's lstFile list box is the shared working buffer: each phase
' loads a list or data file into it, removes lines in place and writes it back. lstfile2 holds a
' second file or a rebuilt copy. The prefix list is checked before the part files that are checked
' against it, and ECO files are trimmed and closed before OPEN.ECO is checked against them. The
' nvtemp folder and tmpl.dat are removed without asking.
Imports System.IO
Partial Class frmConfig
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' No leaves the current item and moves on; Cancel returns at once from the whole cleanup.
    ''' </summary>
    Private Sub cmdCleanDatabase_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCleanDatabase.Click
        ' Any statement that throws, or a rewrite that fails, ends the cleanup at that point and
        ' the error is shown. A failed deletion offers Retry. Deletions and rewrites already saved
        ' stay.
        On Error GoTo CleanupError
        Dim ix, ix2, ix4 As Integer
        Dim btn As MsgBoxResult
        Dim tn, listname, eco, prevrevline As String
        Dim filestr, incat, writehere, writeat As Integer
        ' argind is set again before every GetLineArg call rather than relied on from an earlier
        ' call.
        Dim argind As Short
        Dim filen, ln, partn, custfile, datasheet, partpath, targetrevln As String
        Dim suppfiles, suppdoc, bomfile, bompart, preveconum, ecopath As String
        Dim ecoapr, ecr, coafile, ln2, assifile, complifile As String
        ' CAT.CFG is loaded into lstFile, and StringInList below looks each category file name up
        ' in it; a result of -1 is taken as not found.
        LoadfiletoList(DBPath + "CONFIG\CAT.CFG", lstFile)
        ' Only the file name, without folder or extension, is compared, so a category file in any
        ' subfolder matches by its name alone.
        For Each filen In My.Computer.FileSystem.GetFiles(DBPath + "CONFIG\Categories\", FileIO.SearchOption.SearchAllSubDirectories, "*.TXT")
            tn = getfilefrompath(UCase(filen))
            listname = GetFileWithoutExtension(tn)
            incat = StringInList(lstFile, listname, True, 0)
            If incat = -1 Then
                btn = MsgBox("Category '" & listname & "' is not in the current category list.  DELETE?", MsgBoxStyle.YesNoCancel)
                If btn = MsgBoxResult.Cancel Then Exit Sub
                If btn = MsgBoxResult.Yes Then DeleteFile(filen, True)
            End If
        Next
1:      For filestr = 0 To lstFile.Items.Count - 1
            listname = Trim(lstFile.Items(filestr).ToString)
            argind = 1
            ' Only the first argument of a category line is the name, and the file expected for it
            ' is that name plus .TXT.
            listname = GetLineArg(listname, argind)
            If Not System.IO.File.Exists(DBPath + "CONFIG\Categories\" & listname & ".TXT") Then
                btn = MsgBox("Category '" & listname & "' from current category list does not exist.  DELETE from category list?", MsgBoxStyle.YesNoCancel)
                If btn = MsgBoxResult.Cancel Then Exit Sub
                If btn = MsgBoxResult.Yes Then
                    lstFile.Items.RemoveAt(filestr)
                    If Not WriteFileListVerbose(DBPath + "CONFIG\CAT.CFG", lstFile, False) Then Exit Sub
                    GoTo 1
                End If
            End If
        Next
        ' Below, each found path is used as it is for reading, writing and deleting (several folder
        ' names are lower case and file names are case-sensitive on Mono); tn holds it upper-cased
        ' for the name comparisons.
        For Each filen In My.Computer.FileSystem.GetFiles(DBPath + "CONFIG\notifs\", FileIO.SearchOption.SearchAllSubDirectories, "*.DAT")
            tn = UCase(filen)
            eco = getfilefrompath(tn)
            listname = GetFileWithoutExtension(eco)
            ' These seven names are exempt from the username check and are never offered for
            ' deletion.
            If Not listname = "ECO1NOTFILE" And Not listname = "ECO2NOTFILE" And Not listname = "ECO3NOTFILE" And Not listname = "ECO4NOTFILE" And Not listname = "ENGMGR" And Not listname = "ENGS" And Not listname = "INVOICE" Then
                If Not IsListedUsername(listname) Then
                    btn = MsgBox("Notification for username '" & listname & "' is not listed in the usernames database.  DELETE Notification file?", MsgBoxStyle.YesNoCancel)
                    If btn = MsgBoxResult.Cancel Then Exit Sub
                    If btn = MsgBoxResult.Yes Then DeleteFile(filen, True)
                End If
            End If
        Next
        ' From here lstFile holds the prefix list, and the first argument of each line is the
        ' prefix.
        LoadfiletoList(DBPath + "parts\rennenia.PRF", lstFile)
2:      For filestr = 0 To lstFile.Items.Count - 1
            filen = lstFile.Items(filestr).ToString
            argind = 1
            partn = Trim(GetLineArg(filen, argind))
            For ix = 1 To Len(partn)
                ' Each character must be in the range A-Z, a digit or a backquote; for 'A-1' the
                ' test fails at '-'. If the user answers No, the loop goes on, so a second bad
                ' character in the same prefix prompts again.
                If Not Mid(partn, ix, 1) Like "[A-Z0-9`]" Then
                    btn = MsgBox("Prefix '" & partn & "' not valid.  DELETE from Prefix list?", MsgBoxStyle.YesNoCancel)
                    If btn = MsgBoxResult.Cancel Then Exit Sub
                    If btn = MsgBoxResult.Yes Then
                        lstFile.Items.RemoveAt(filestr)
                        If Not WriteFileListVerbose(DBPath + "parts\rennenia.PRF", lstFile, False) Then Exit Sub
                        GoTo 2
                    End If
                End If
            Next
            ' Every prefix is also checked against prfxcharlen. An empty entry skips the character
            ' loop and fails only here, unless prfxcharlen is 0.
            If Not prfxcharlen = Len(partn) Then
                btn = MsgBox("Prefix '" & partn & "' wrong length.  DELETE from Prefix list?", MsgBoxStyle.YesNoCancel)
                If btn = MsgBoxResult.Cancel Then Exit Sub
                If btn = MsgBoxResult.Yes Then
                    lstFile.Items.RemoveAt(filestr)
                    If Not WriteFileListVerbose(DBPath + "parts\rennenia.PRF", lstFile, False) Then Exit Sub
                    GoTo 2
                End If
            End If

        Next
        ' tmpl.dat sits in the folder scanned next, so it is removed first and never reaches the
        ' prefix check.
        DeleteFile(DBPath + "parts\tmpl.dat", False)
        For Each filen In My.Computer.FileSystem.GetFiles(DBPath + "parts\", FileIO.SearchOption.SearchAllSubDirectories, "*.DAT")
            tn = UCase(filen)
            eco = getfilefrompath(tn)
            listname = GetFileWithoutExtension(eco)
            ' The prefix lines are cut down to their first argument in place, once for each data
            ' file, so that StringInList compares the file name with the prefix alone.
            For filestr = 0 To lstFile.Items.Count - 1
                argind = 1
                lstFile.Items(filestr) = GetLineArg(lstFile.Items(filestr).ToString, argind)
            Next
            incat = StringInList(lstFile, listname, True, 0)
            If incat = -1 Then
                btn = MsgBox("Prefix '" & listname & "' is not in the current prefix list.  DELETE?", MsgBoxStyle.YesNoCancel)
                If btn = MsgBoxResult.Cancel Then Exit Sub
                If btn = MsgBoxResult.Yes Then DeleteFile(filen, True)
            End If
        Next
        ' In this second pass over the same data files, each file is loaded in turn. The first
        ' argument of every line, converted with ConverDocToPN and upper-cased, must pass IsPN.
        For Each filen In My.Computer.FileSystem.GetFiles(DBPath + "parts\", FileIO.SearchOption.SearchAllSubDirectories, "*.DAT")
            tn = UCase(filen)
            LoadfiletoList(filen, lstFile)
3:          For filestr = 0 To lstFile.Items.Count - 1
                eco = lstFile.Items(filestr).ToString
                argind = 1
                tn = Trim(GetLineArg(eco, argind))
                listname = UCase(ConverDocToPN(tn))
                If Not IsPN(listname) Then
                    btn = MsgBox("Master Parts list entry '" & listname & "' is not a valid part number.  DELETE?", MsgBoxStyle.YesNoCancel)
                    If btn = MsgBoxResult.Cancel Then Exit Sub
                    If btn = MsgBoxResult.Yes Then
                        lstFile.Items.RemoveAt(filestr)
                        If Not WriteFileListVerbose(filen, lstFile, False) Then Exit Sub
                        GoTo 3
                    End If
                End If
            Next
        Next
        ' This and the later per-part folders take the file name without extension, trim it and
        ' pass it through ConverDocToPN. If the result fails IsListedPN, the file is offered for
        ' deletion.
        For Each filen In My.Computer.FileSystem.GetFiles(DBPath + "parts\Custom\", FileIO.SearchOption.SearchAllSubDirectories, "*.DAT")
            tn = UCase(filen)
            custfile = getfilefrompath(tn)
            listname = Trim(GetFileWithoutExtension(custfile))
            listname = ConverDocToPN(listname)
            If Not IsListedPN(listname) Then
                btn = MsgBox("Custom attribute/s exists for unlisted Part Number '" & listname & "'.  DELETE?", MsgBoxStyle.YesNoCancel)
                If btn = MsgBoxResult.Cancel Then Exit Sub
                If btn = MsgBoxResult.Yes Then DeleteFile(filen, True)
            End If
        Next
        ' Datasheets are matched with any extension, unlike the .DAT folders.
        For Each filen In My.Computer.FileSystem.GetFiles(DBPath + "parts\Datasheets\", FileIO.SearchOption.SearchAllSubDirectories, "*.*")
            tn = UCase(filen)
            datasheet = getfilefrompath(tn)
            listname = Trim(GetFileWithoutExtension(datasheet))
            listname = ConverDocToPN(listname)
            If Not IsListedPN(listname) Then
                btn = MsgBox("Datasheet exists for unlisted Part Number '" & listname & "'.  DELETE?", MsgBoxStyle.YesNoCancel)
                If btn = MsgBoxResult.Cancel Then Exit Sub
                If btn = MsgBoxResult.Yes Then DeleteFile(filen, True)
            End If
        Next
        For Each filen In My.Computer.FileSystem.GetFiles(DBPath + "parts\Supply\", FileIO.SearchOption.SearchAllSubDirectories, "*.DAT")
            tn = UCase(filen)
            suppfiles = getfilefrompath(tn)
            listname = Trim(GetFileWithoutExtension(suppfiles))
            listname = ConverDocToPN(listname)
            If Not IsListedPN(listname) Then
                btn = MsgBox("Supplier info exists for unlisted Part Number '" & listname & "'.  DELETE?", MsgBoxStyle.YesNoCancel)
                If btn = MsgBoxResult.Cancel Then Exit Sub
                If btn = MsgBoxResult.Yes Then DeleteFile(filen, True)
            End If
        Next
        For Each filen In My.Computer.FileSystem.GetFiles(DBPath + "parts\Supply\Docs\", FileIO.SearchOption.SearchAllSubDirectories, "*.*")
            tn = UCase(filen)
            suppdoc = getfilefrompath(tn)
            listname = Trim(GetFileWithoutExtension(suppdoc))
            ' Only the text left of '~' is the part number here, and supplier documents whose
            ' names have no '~' are never checked.
            If InStr(listname, "~") > 0 Then
                tn = "~"
                partn = GetLeftOf(listname, tn)
                listname = ConverDocToPN(partn)
                If Not IsListedPN(listname) Then
                    btn = MsgBox("P/N Supplier document exists for unlisted Part Number '" & listname & "'.  DELETE?", MsgBoxStyle.YesNoCancel)
                    If btn = MsgBoxResult.Cancel Then Exit Sub
                    If btn = MsgBoxResult.Yes Then DeleteFile(filen, True)
                End If
            End If
        Next
        ' BOMs get two passes: first whole BOM files whose own part is unlisted, then, in the
        ' files still present, single lines whose item is unlisted.
        For Each filen In My.Computer.FileSystem.GetFiles(DBPath + "boms\", FileIO.SearchOption.SearchAllSubDirectories, "*.BOM")
            tn = UCase(filen)
            bomfile = getfilefrompath(tn)
            listname = Trim(GetFileWithoutExtension(bomfile))
            listname = ConverDocToPN(listname)
            If Not IsListedPN(listname) Then
                btn = MsgBox("A BOM exists for unlisted Part Number '" & listname & "'.  DELETE?", MsgBoxStyle.YesNoCancel)
                If btn = MsgBoxResult.Cancel Then Exit Sub
                If btn = MsgBoxResult.Yes Then DeleteFile(filen, True)
            End If
        Next
        For Each filen In My.Computer.FileSystem.GetFiles(DBPath + "boms\", FileIO.SearchOption.SearchAllSubDirectories, "*.BOM")
            tn = UCase(filen)
            LoadfiletoList(filen, lstFile)
4:          For filestr = 0 To lstFile.Items.Count - 1
                eco = lstFile.Items(filestr).ToString
                argind = 1
                tn = UCase(Trim(GetLineArg(eco, argind)))
                bompart = ConverDocToPN(tn)
                If Not IsListedPN(bompart) Then
                    ' The BOM's own part number is rebuilt from the path only for the message.
                    btn = MsgBox("BOM '" & ConverDocToPN(Trim(GetFileWithoutExtension(getfilefrompath(filen)))) & "' contains item '" & bompart & "' which is not a valid or listed part number.  DELETE?", MsgBoxStyle.YesNoCancel)
                    If btn = MsgBoxResult.Cancel Then Exit Sub
                    If btn = MsgBoxResult.Yes Then
                        lstFile.Items.RemoveAt(filestr)
                        If Not WriteFileListVerbose(filen, lstFile, False) Then Exit Sub
                        GoTo 4
                    End If
                End If
            Next
        Next
        For Each filen In My.Computer.FileSystem.GetFiles(DBPath + "ECO\", FileIO.SearchOption.SearchAllSubDirectories, "*.ECO")
            tn = UCase(filen)
            eco = getfilefrompath(tn)
            suppfiles = GetFileWithoutExtension(eco)
            ' OPEN.ECO is skipped here. Every other ECO file name goes through GetLatestRevPN
            ' before IsListedPN.
            If Not suppfiles = "OPEN" Then
                tn = Trim(suppfiles)
                partn = ConverDocToPN(tn)
                listname = GetLatestRevPN(partn)
                If Not IsListedPN(listname) Then
                    btn = MsgBox("ECO/s exists for unlisted Part Number '" & ConverDocToPN(Trim(suppfiles)) & "'.  DELETE?", MsgBoxStyle.YesNoCancel)
                    If btn = MsgBoxResult.Cancel Then Exit Sub
                    If btn = MsgBoxResult.Yes Then DeleteFile(filen, True)
                End If
            End If
        Next
        ' ECO file lines are grouped into blocks separated by '*****' lines, and the scan below
        ' runs from the last line upward.
        For Each filen In My.Computer.FileSystem.GetFiles(DBPath + "ECO\", FileIO.SearchOption.SearchAllSubDirectories, "*.ECO")
            tn = UCase(filen)
            partpath = getfilefrompath(tn)
            suppfiles = Trim(GetFileWithoutExtension(partpath))
            preveconum = ConverDocToPN(suppfiles)
5:          LoadfiletoList(filen, lstFile)
            targetrevln = "-NEWREV-"
            ' writeat is the first line after the block being scanned. It starts past the end and
            ' becomes the index after each '*****' passed on the way up.
            writeat = lstFile.Items.Count
            For ix4 = lstFile.Items.Count - 1 To 0 Step -1
                listname = lstFile.Items(ix4).ToString
                If Len(listname) > 7 Then
                    ' Because the walk goes upward, the marker chosen here applies to the lines
                    ' above this -APLDTO- line: -BEGREV- when the next line is NOLEVEL, otherwise
                    ' -NEWREV-.
                    If listname = "-APLDTO-" Then
                        If lstFile.Items(ix4 + 1).ToString = "NOLEVEL" Then targetrevln = "-BEGREV-" Else targetrevln = "-NEWREV-"
                    Else
                        ' A marker line is longer than 7 characters, and the text after the
                        ' 8-character marker is a revision part number that must be listed.
                        If Strings.Left(listname, 8) = targetrevln Then
                            listname = GetRightOf(listname, targetrevln)
                            If Not IsListedPN(listname) Then
                                btn = MsgBox("ECO for P/N '" & preveconum & "' contains a portion for an unlisted revision level, 'Rev " & GetPNRev(listname) & "'.  DELETE ECO portion?", MsgBoxStyle.YesNoCancel)
                                If btn = MsgBoxResult.Cancel Then Exit Sub
                                If btn = MsgBoxResult.Yes Then
                                    ' This scans up from the bad line to the '*****' that ends the
                                    ' block above. If none is found, the loop runs out and
                                    ' writehere is left at -1.
                                    For writehere = ix4 To 0 Step -1
                                        listname = lstFile.Items(writehere).ToString
                                        If listname = "*****" Then Exit For
                                    Next
                                    If writehere <= 3 Then
                                        lstfile2.Items.Clear()
                                        lstfile2.Items.Add("*****")
                                        For filestr = writeat To lstFile.Items.Count - 1
                                            lstfile2.Items.Add(lstFile.Items(filestr).ToString)
                                        Next
                                        ' A rebuilt file of three lines or fewer is deleted
                                        ' instead of written, and Exit For moves on to the next
                                        ' ECO file.
                                        If lstfile2.Items.Count > 3 Then
                                            If Not WriteFileListVerbose(filen, lstfile2, False) Then Exit Sub
                                            GoTo 5
                                        Else
                                            DeleteFile(filen, True)
                                            Exit For
                                        End If
                                    Else
                                        lstfile2.Items.Clear()
                                        For filestr = 0 To writehere
                                            lstfile2.Items.Add(lstFile.Items(filestr).ToString)
                                        Next
                                        For filestr = writeat To lstFile.Items.Count - 1
                                            lstfile2.Items.Add(lstFile.Items(filestr).ToString)
                                        Next
                                        If Not WriteFileListVerbose(filen, lstfile2, False) Then Exit Sub
                                    End If
                                    GoTo 5
                                End If
                            End If
                        End If
                    End If
                Else
                    If listname = "*****" Then writeat = ix4 + 1
                End If
            Next

        Next
        ' This pass reads only the lines below the final '*****'. It records the -BEGREV- and
        ' -NEWREV- part numbers, plus the values and indexes of the -CLSDAT- and -APPRVD- lines.
        For Each filen In My.Computer.FileSystem.GetFiles(DBPath + "ECO\", FileIO.SearchOption.SearchAllSubDirectories, "*.ECO")
            tn = UCase(filen)
            partpath = getfilefrompath(tn)
            suppfiles = Trim(GetFileWithoutExtension(partpath))
            partn = ConverDocToPN(suppfiles)
            LoadfiletoList(filen, lstFile)
            prevrevline = ""
            listname = ""
            ln = ""
            ln2 = ""
            ix = -1
            ix2 = -1
            ' Going upward, each match overwrites the one before, so the value kept for each
            ' marker is the topmost one in that block.
            For ix4 = lstFile.Items.Count - 1 To 0 Step -1
                eco = lstFile.Items(ix4).ToString
                If Len(eco) > 7 Then
                    If Strings.Left(eco, 8) = "-BEGREV-" Then
                        prevrevline = GetRightOf(eco, "-BEGREV-")
                    Else
                        If Strings.Left(eco, 8) = "-NEWREV-" Then
                            listname = GetRightOf(eco, "-NEWREV-")
                        Else
                            If Strings.Left(eco, 8) = "-CLSDAT-" Then
                                ln = GetRightOf(eco, "-CLSDAT-")
                                ix = ix4
                            Else
                                If Strings.Left(eco, 8) = "-APPRVD-" Then
                                    ln2 = GetRightOf(eco, "-APPRVD-")
                                    ix2 = ix4
                                End If
                            End If
                        End If
                    End If
                Else
                    If eco = "*****" Then Exit For
                End If
            Next
            ' The block is checked only when all four markers are present. The OPEN.ECO entry
            ' expected for it is the -BEGREV- part, then '~', then revsepform, then the revision
            ' of the -NEWREV- part.
            If Not prevrevline = "" And Not listname = "" And ix > -1 And ix2 > -1 Then
                LoadfiletoList(DBPath + "ECO\OPEN.ECO", lstfile2)
                For filestr = 0 To lstfile2.Items.Count - 1
                    tn = lstfile2.Items(filestr).ToString
                    argind = 1
                    eco = Trim(GetLineArg(tn, argind))
                    If eco = prevrevline & "~" & revsepform & GetPNRev(listname) Then Exit For
                Next
                ' A For loop that ends without Exit For leaves filestr equal to Count, meaning no
                ' line matched. An empty OPEN.ECO gives 0 = 0 and also counts as unmatched.
                If filestr = lstfile2.Items.Count Then
                    btn = MsgBox("Open ECO for P/N '" & partn & "' is not listed in 'Open ECOs' database.  CLOSE ECO ?", MsgBoxStyle.YesNoCancel)
                    If btn = MsgBoxResult.Cancel Then Exit Sub
                    If btn = MsgBoxResult.Yes Then
                        ' If either the close date or the approver is blank, both lines are
                        ' overwritten with the current user and today's date. The appended '*****'
                        ' ends the block, so later scans that stop at the last '*****' no longer
                        ' see it.
                        If ln = "" Or ln2 = "" Then
                            lstFile.Items(ix2) = "-APPRVD-" & UserName
                            lstFile.Items(ix) = "-CLSDAT-" & Today
                        End If
                        lstFile.Items.Add("*****")
                        If Not WriteFileListVerbose(filen, lstFile, False) Then Exit Sub
                    End If
                End If
            End If
        Next
        ' OPEN.ECO itself is checked line by line. Argument 1 holds part text containing '~', and
        ' argument 3 selects how eco and ecopath are taken from it.
        LoadfiletoList(DBPath + "ECO\OPEN.ECO", lstFile)
7:      For filestr = 0 To lstFile.Items.Count - 1
            listname = lstFile.Items(filestr).ToString
            argind = 1
            partn = Trim(GetLineArg(listname, argind))
            listname = lstFile.Items(filestr).ToString
            argind = 3
            targetrevln = Trim(GetLineArg(listname, argind))
            ' With 'T', both come from the text left of '~'. Otherwise eco joins the root of that
            ' left part with the text right of '~'.
            If targetrevln = "T" Then
                tn = "~"
                eco = GetLeftOf(partn, tn)
                ecopath = eco
            Else
                tn = "~"
                ecopath = GetLeftOf(partn, tn)
                tn = "~"
                eco = GetPNRoot(GetLeftOf(partn, tn)) & GetRightOf(partn, tn)
            End If
            If Not IsListedPN(eco) Then
                btn = MsgBox("The 'Open ECO' database contains an ECO entry for a P/N & Revision '" & eco & "' which is not listed in the Master Parts List.  REMOVE 'Open ECO' list entry ?", MsgBoxStyle.YesNoCancel)
                If btn = MsgBoxResult.Cancel Then Exit Sub
                If btn = MsgBoxResult.Yes Then
                    lstFile.Items.RemoveAt(filestr)
                    If Not WriteFileListVerbose(DBPath + "ECO\OPEN.ECO", lstFile, False) Then Exit Sub
                    ' Label 7 restarts the OPEN.ECO scan after each removal, as with the earlier
                    ' lists.
                    GoTo 7
                End If
            End If
            prevrevline = ""
            targetrevln = ""
            ' The part's ECO file is found by its root, and only the lines after its last '*****'
            ' are read for the -BEGREV- and -NEWREV- part numbers.
            LoadfiletoList(DBPath + "ECO\" & ConverToDocPN(GetPNRoot(ecopath)) & ".ECO", lstfile2)
            For ix = lstfile2.Items.Count - 1 To 0 Step -1
                listname = lstfile2.Items(ix).ToString
                If Len(listname) > 7 Then
                    If Strings.Left(listname, 8) = "-BEGREV-" Then
                        prevrevline = GetRightOf(listname, "-BEGREV-")
                    Else
                        If Strings.Left(listname, 8) = "-NEWREV-" Then
                            targetrevln = GetRightOf(listname, "-NEWREV-")
                        End If
                    End If
                Else
                    If listname = "*****" Then Exit For
                End If
            Next
            ' If those lines lack either marker, no ECO is open for this part, so the entry is
            ' offered for removal.
            If targetrevln = "" Or prevrevline = "" Then
                btn = MsgBox("The 'Open ECO' database contains an entry for an already closed ECO, '" & eco & "'.  REMOVE 'Open ECO' list entry ?", MsgBoxStyle.YesNoCancel)
                If btn = MsgBoxResult.Cancel Then Exit Sub
                If btn = MsgBoxResult.Yes Then
                    lstFile.Items.RemoveAt(filestr)
                    If Not WriteFileListVerbose(DBPath + "ECO\OPEN.ECO", lstFile, False) Then Exit Sub
                    GoTo 7
                End If
            Else
                ' The entry is kept only if ecopath equals the -BEGREV- part, or if eco equals the
                ' -NEWREV- part and GetLatestECOType does not return 4.
                If (GetLatestECOType(ecopath) = 4 And Not ecopath = prevrevline) Or (Not eco = targetrevln And Not ecopath = prevrevline) Then
                    btn = MsgBox("The 'Open ECO' database contains an entry for an open ECO '" & ecopath & "', with no corresponding open ECO file.  REMOVE 'Open ECO' list entry ?", MsgBoxStyle.YesNoCancel)
                    If btn = MsgBoxResult.Cancel Then Exit Sub
                    If btn = MsgBoxResult.Yes Then
                        lstFile.Items.RemoveAt(filestr)
                        If Not WriteFileListVerbose(DBPath + "ECO\OPEN.ECO", lstFile, False) Then Exit Sub
                        GoTo 7
                    End If
                End If
            End If
        Next
        For Each filen In My.Computer.FileSystem.GetFiles(DBPath + "ECO\APRVLS\", FileIO.SearchOption.SearchAllSubDirectories, "*.APR")
            tn = UCase(filen)
            ecoapr = getfilefrompath(tn)
            listname = Trim(GetFileWithoutExtension(ecoapr))
            ' Approval file names may carry a '+' suffix, and only the text left of it is the part
            ' number.
            If InStr(listname, "+") > 0 Then
                tn = "+"
                listname = GetLeftOf(listname, tn)
            End If
            listname = ConverDocToPN(listname)
            If Not IsListedPN(listname) Then
                btn = MsgBox("ECO Approvals exists for unlisted Part Number '" & listname & "'.  DELETE?", MsgBoxStyle.YesNoCancel)
                If btn = MsgBoxResult.Cancel Then Exit Sub
                If btn = MsgBoxResult.Yes Then DeleteFile(filen, True)
            End If
        Next
        For Each filen In My.Computer.FileSystem.GetFiles(DBPath + "ECR\", FileIO.SearchOption.SearchAllSubDirectories, "*.DAT")
            tn = UCase(filen)
            ecr = getfilefrompath(tn)
            listname = Trim(GetFileWithoutExtension(ecr))
            listname = ConverDocToPN(listname)
            If Not IsListedPN(listname) Then
                btn = MsgBox("ECR exists for unlisted Part Number '" & listname & "'.  DELETE?", MsgBoxStyle.YesNoCancel)
                If btn = MsgBoxResult.Cancel Then Exit Sub
                If btn = MsgBoxResult.Yes Then DeleteFile(filen, True)
            End If
        Next
        ' Everything in nvtemp is deleted without a prompt, files first and then the subfolders.
        For Each coafile In My.Computer.FileSystem.GetFiles(DBPath + "nvtemp\", FileIO.SearchOption.SearchAllSubDirectories, "*.*")
            DeleteFile(coafile, False)
        Next
        For Each coafile In My.Computer.FileSystem.GetDirectories(DBPath + "nvtemp\", FileIO.SearchOption.SearchAllSubDirectories, "*.*")
            DeleteFolder(coafile)
        Next
        ' Assignment and compliance files get the same part-number-in-name check as the parts
        ' folders.
        For Each partpath In My.Computer.FileSystem.GetFiles(DBPath + "CONFIG\Assignments\", FileIO.SearchOption.SearchAllSubDirectories, "*.DAT")
            tn = UCase(partpath)
            assifile = getfilefrompath(tn)
            listname = Trim(GetFileWithoutExtension(assifile))
            listname = ConverDocToPN(listname)
            If Not IsListedPN(listname) Then
                btn = MsgBox("Assignment info exists for unlisted Part Number '" & listname & "'.  DELETE?", MsgBoxStyle.YesNoCancel)
                If btn = MsgBoxResult.Cancel Then Exit Sub
                If btn = MsgBoxResult.Yes Then DeleteFile(partpath, True)
            End If
        Next
        For Each coafile In My.Computer.FileSystem.GetFiles(DBPath + "parts\Compliances\", FileIO.SearchOption.SearchAllSubDirectories, "*.DAT")
            tn = UCase(coafile)
            complifile = getfilefrompath(tn)
            listname = Trim(GetFileWithoutExtension(complifile))
            listname = ConverDocToPN(listname)
            If Not IsListedPN(listname) Then
                btn = MsgBox("Compliance info exists for unlisted Part Number '" & listname & "'.  DELETE?", MsgBoxStyle.YesNoCancel)
                If btn = MsgBoxResult.Cancel Then Exit Sub
                If btn = MsgBoxResult.Yes Then DeleteFile(coafile, True)
            End If
        Next
        MsgBox("Finished with database cleanup.")
        Exit Sub
' This is reached only through On Error, and Err.Description reports the error that stopped the
' cleanup.
CleanupError:
        MsgBox("Database cleanup stopped: " & Err.Description, MsgBoxStyle.Exclamation)
    End Sub

End Class
