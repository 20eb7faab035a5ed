' Holds product-wide constants and the startup routines that bring an existing database folder and
' the user's registry settings up to the layout the rest of the program expects. The update
' routines share one marker file, CONFIG\filecvt1.dat: a conversion runs only when its marker
' phrase is absent from that file, and afterwards a dated line repeating the phrase is appended,
' so a conversion is meant to run once per database. File contents pass through list boxes on
' frmNull (lstFile, lstTemp4), which act as shared scratch buffers, so each load replaces whatever
' an earlier step left there. Every routine uses On Error Resume Next, so a failing statement is
' skipped silently and later steps still run. Paths are built by appending to PDM1.DBPath, which
' must end with a backslash for them to resolve.
Imports Microsoft.Win32
Imports System.IO

Module CustCfg
    Public Const LoginDebug As Boolean = False
    Public Const ProductName As String = "PDMLynx"
    Public Const CopyrightText As String = "Copyright 2008-2016 Belvofen, LLC"
    Public Const PDMLynxEmailUser As String = "notifier@mail.example"
    Public Const PDMLynxEmailPass As String = "YOUR_EMAIL_PASSWORD"
    Public Const DefaultTrialPeriod As Short = 30
    Public Const DefaultTrialEditors As Short = 2
    ''' <summary>
    ''' Runs after login. When the open database has no name and the user holds the ADMINISTER
    ''' right, it forces the user to supply one and records it in CONFIG\ORG.CFG. Users without that
    ''' right continue with the name still empty.
    ''' </summary>
    Public Sub PostLoginUpdates()
        On Error Resume Next

        ' VB's And does not short-circuit, so IsUserAllowed(ADMINISTER) is evaluated even when the
        ' database already has a name.
        If PDM1.DBName = "" And PDM1.IsUserAllowed(ADMINISTER) = True Then
            MsgBox("This upgraded version of PDMLynx requires that databases be named.  The current database at: " & PDM1.DBPath & " does not have a name.")
            ' Loops until a non-blank name is entered. Trim makes a name of only spaces count as
            ' blank. Answering No stops the whole application, so the loop only exits with a name
            ' set.
            While PDM1.DBName = ""
                PDM1.DBName = Trim(InputBox("Enter database name:"))
                If PDM1.DBName = "" Then
                    Dim vbans As MsgBoxResult
                    vbans = MsgBox("No name entered.  Try again?", vbYesNo)
                    If vbans = MsgBoxResult.No Then
                        End
                    End If
                End If
            End While
            ' ORG.CFG is first rewritten through frmNull.lstFile when IsFileUnicode reports it is
            ' not Unicode, so the line appended next shares the file's new encoding. This
            ' overwrites lstFile.
            If PDM1.IsFileUnicode(PDM1.DBPath & "CONFIG\ORG.CFG") = False Then PDM1.LoadfiletoList(PDM1.DBPath & "CONFIG\ORG.CFG", frmNull.lstFile) : PDM1.WriteFileList(PDM1.DBPath & "CONFIG\ORG.CFG", frmNull.lstFile, False)
            ' The name is added after the existing contents as a DB Name= entry. The earlier lines
            ' are left as they are.
            PDM1.WriteFileLine(PDM1.DBPath & "CONFIG\ORG.CFG", "DB Name=" & PDM1.DBName, True)
        End If
    End Sub
    ''' <summary>
    ''' Overrides separator and feature settings on PDM1 according to PDM1.CmpnyNm. Because the name
    ''' is upper-cased and InStr is used, a marker anywhere in the name matches regardless of case.
    ''' Branches are tried in order, so a name holding markers of two branches gets only the first.
    ''' A name matching none leaves every setting unchanged.
    ''' </summary>
    Public Sub SetForCompany()

        On Error Resume Next

        If InStr(UCase(PDM1.CmpnyNm), "IXRALIO") > 0 Then
            PDM1.SingleUserPerWkstn = False
            PDM1.IncludeQuikSpec = True
            PDM1.StdPrfxSepChar = ""
            PDM1.StdRevSepChar = "R"
            PDM1.revsepform = "R"
        ElseIf InStr(UCase(PDM1.CmpnyNm), "ELTANO") > 0 Then
            PDM1.StdPrfxSepChar = ""
            PDM1.StdRevSepChar = "R"
            PDM1.revsepform = "R"
        ElseIf InStr(UCase(PDM1.CmpnyNm), "EVBEFEN") > 0 Or InStr(UCase(PDM1.CmpnyNm), "QUAMEBEX") > 0 Then
            PDM1.IncludeSupply = False

        End If

    End Sub
    ''' <summary>
    ''' Copies the registry subkey named by toapp to the one named by newapp, first in
    ''' HKEY_CURRENT_USER and then in HKEY_LOCAL_MACHINE, and then removes a per-user DBName value.
    ''' A copy happens only when the newapp key is missing and the toapp key exists, so an existing
    ''' newapp key is never overwritten and repeat calls change nothing.
    ''' </summary>
    Sub PreDBPathID()
        On Error Resume Next

        Dim toapp As String = "VelneVik"
        Dim newapp As String = "Belvofen"
        Dim hklm As RegistryKey
        ' Opened writable. A non-Nothing result means the newapp key already exists, and no copy
        ' is made.
        Dim hkcu As RegistryKey = My.Computer.Registry.CurrentUser.OpenSubKey("SOFTWARE\" & newapp, True)

        If hkcu Is Nothing Then
            ' Despite its name, hklm here holds the current user's SOFTWARE parent key. CopyKey
            ' receives that parent together with both subkey names.
            hklm = My.Computer.Registry.CurrentUser.OpenSubKey("SOFTWARE", True)
            hkcu = My.Computer.Registry.CurrentUser.OpenSubKey("SOFTWARE\" & toapp, True)
            If hkcu IsNot Nothing Then
                PDM1.CopyKey(hklm, toapp, newapp)
            End If
            If hklm IsNot Nothing Then hklm.Close()
        End If
        ' hkcu holds either the existing newapp key or the toapp key opened above, and it is
        ' closed in both cases.
        If hkcu IsNot Nothing Then hkcu.Close()

        ' The same check-and-copy sequence, repeated for the machine-wide hive.
        hkcu = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\" & newapp, True)
        If hkcu Is Nothing Then
            hklm = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\", True)
            hkcu = My.Computer.Registry.LocalMachine.OpenSubKey("SOFTWARE\" & toapp, True)
            If hkcu IsNot Nothing Then
                PDM1.CopyKey(hklm, toapp, newapp)
            End If
            If hklm IsNot Nothing Then hklm.Close()
        End If
        If hkcu IsNot Nothing Then hkcu.Close()

        ' Runs after both copies, so a DBName value carried over from the old key is removed as
        ' well. The value is deleted whenever RegGetValue reads back a non-empty string for it.
        Dim tmpDBname As String = ADVAPI32.RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "DBName")
        If tmpDBname <> "" Then
            hkcu = My.Computer.Registry.CurrentUser.OpenSubKey("SOFTWARE\" & newapp & "\rennenia", True)
            hkcu.DeleteValue("DBName")
            hkcu.Close()
        End If

    End Sub

    ''' <summary>
    ''' Applies marker-guarded conversions to configuration and notification files, then stores the
    ''' current database path as the per-user DBPath1 value if none is stored yet.
    ''' </summary>
    Public Sub UpdateDBConfigFiles()
        On Error Resume Next

        ' Every marker check in this routine reads this single snapshot of filecvt1.dat. None of
        ' the blocks below reload lstFile.
        PDM1.LoadfiletoList(PDM1.DBPath & "CONFIG\filecvt1.dat", frmNull.lstFile)

        'PDMLynx 2.0 files update
        If PDM1.StringInList(frmNull.lstFile, "PASSWORD FILES CONVERTED TO UNICODE", True, 0) = -1 Then
            ' Each conversion block calls AlertMode with the same arguments. DoEvents then lets
            ' pending window messages be processed before the file work starts.
            PDM1.AlertMode("Updating", 49152)
            Application.DoEvents()
            ' Each old file is converted only when its ...2 counterpart does not exist yet, so an
            ' already converted copy is never overwritten. The old file is not deleted. EMAIL.CFG
            ' goes through the same password-file loader and writer as the .PSW files.
            If File.Exists(PDM1.DBPath & "CONFIG\PCHECK.PSW") = True And File.Exists(PDM1.DBPath & "CONFIG\PCHECK2.PSW") = False Then
                PDM1.LoadOldPassfile(PDM1.DBPath & "CONFIG\PCHECK.PSW", frmNull.lstTemp4)
                PDM1.WritePassFileList(PDM1.DBPath & "CONFIG\PCHECK2.PSW", frmNull.lstTemp4, False)
            End If
            If File.Exists(PDM1.DBPath & "CONFIG\WRKSTN.PSW") = True And File.Exists(PDM1.DBPath & "CONFIG\WRKSTN2.PSW") = False Then
                PDM1.LoadOldPassfile(PDM1.DBPath & "CONFIG\WRKSTN.PSW", frmNull.lstTemp4)
                PDM1.WritePassFileList(PDM1.DBPath & "CONFIG\WRKSTN2.PSW", frmNull.lstTemp4, False)
            End If
            If File.Exists(PDM1.DBPath & "CONFIG\EMAIL.CFG") = True And File.Exists(PDM1.DBPath & "CONFIG\EMAIL2.CFG") = False Then
                PDM1.LoadOldPassfile(PDM1.DBPath & "CONFIG\EMAIL.CFG", frmNull.lstTemp4)
                PDM1.WritePassFileList(PDM1.DBPath & "CONFIG\EMAIL2.CFG", frmNull.lstTemp4, False)
            End If
            ' The marker is written even when none of the three source files existed, so this
            ' block does not run again on that database.
            PDM1.WriteFileLine(PDM1.DBPath & "CONFIG\filecvt1.dat", Today & ", Password files converted to unicode", True)
        End If

        'PDMLynx 2.2 files update
        If PDM1.StringInList(frmNull.lstFile, "'DOCUMENT' ADDED TO SOURCE CODE LIST", True, 0) = -1 Then
            PDM1.AlertMode("Updating", 49152)
            Application.DoEvents()

            ' The marker line is written only inside this If. While SRCCD.CFG is missing, the
            ' check therefore repeats on every call.
            If File.Exists(PDM1.DBPath & "CONFIG\SRCCD.CFG") Then
                PDM1.LoadfiletoList(PDM1.DBPath & "CONFIG\SRCCD.CFG", frmNull.lstTemp4)
                ' DOCUMENT is inserted directly after the first PHANTOM line. For example, RAW,
                ' PHANTOM, ASSY becomes RAW, PHANTOM, DOCUMENT, ASSY. Exit For keeps the insertion
                ' to one even if PHANTOM appears twice. With no PHANTOM line, the file is
                ' rewritten unchanged.
                If PDM1.StringInList(frmNull.lstTemp4, "DOCUMENT", True, 0) = -1 Then
                    Dim i As Integer
                    Dim tmpln As String
                    For i = 0 To frmNull.lstTemp4.Items.Count - 1
                        tmpln = frmNull.lstTemp4.Items(i).ToString
                        If tmpln = "PHANTOM" Then
                            frmNull.lstTemp4.Items.Insert(i + 1, "DOCUMENT")
                            Exit For
                        End If
                    Next
                    PDM1.WriteFileList(PDM1.DBPath & "CONFIG\SRCCD.CFG", frmNull.lstTemp4, False)
                End If
                PDM1.WriteFileLine(PDM1.DBPath & "CONFIG\filecvt1.dat", Today & ", 'DOCUMENT' added to source code list", True)
            End If

        End If

        ' Reads each *.NOT file in CONFIG\notifs and writes its lines, reshaped into
        ' PDM1.TB-joined records with a type-specific field order, to a .DAT file with the same
        ' base name. The .NOT files themselves are not written.
        If PDM1.StringInList(frmNull.lstFile, "NOTIFICATION FILES UPDATED", True, 0) = -1 Then
            PDM1.AlertMode("Updating", 49152)
            Application.DoEvents()
            Dim i As Integer
            Dim currln As String
            Dim currdte As String
            Dim currlogfl As String
            Dim tmpdte As String
            Dim tmpflpth As String
            Dim tmppnrt As String
            Dim tmpprjnm As String
            Dim curr_file As String

            For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
                        PDM1.DBPath & "CONFIG\notifs\", _
                        FileIO.SearchOption.SearchTopLevelOnly, _
                        "*.NOT")

                curr_file = foundFile
                ' Windows paths ignore case, so upper-casing does not change which file loads. It
                ' does make the derived .DAT path upper case.
                curr_file = UCase(curr_file)

                PDM1.LoadfiletoList(curr_file, frmNull.lstTemp4)

                'Add Change File Path and Date Modified
                For i = 0 To frmNull.lstTemp4.Items.Count - 1
                    currln = frmNull.lstTemp4.Items(i).ToString 'Orig line in case no change needed

                    ' Each record starts with today's date. Where the related ECO, watch or
                    ' test-log file exists, its modification date replaces it.
                    tmpdte = Today
                    ' A line is classified by the first marker it contains, in this order. The
                    ' part number is the text after the marker in argument 1. For example, if
                    ' argument 1 is the ECO name followed by " for: 1234-56", tmppnrt becomes
                    ' "1234-56".
                    If InStr(currln, PDM1.CmpnyECOname & " for: ") > 0 Then
                        currdte = PDM1.GetLineArg(currln, 1)
                        tmppnrt = PDM1.GetRightOf(currdte, PDM1.CmpnyECOname & " for: ")
                        If File.Exists(PDM1.DBPath & "ECO\" & PDM1.GetPNRoot(tmppnrt) & ".ECO") Then
                            tmpflpth = PDM1.GetFileDateModified(PDM1.DBPath & "ECO\" & PDM1.GetPNRoot(tmppnrt) & ".ECO")
                            ' Only the text left of the first space of GetFileDateModified's
                            ' result is kept as the date.
                            tmpdte = PDM1.GetLeftOf(tmpflpth, " ")
                        End If
                        ' ECO record: type, document PN, old argument 2, date, an empty field, old
                        ' argument 3.
                        frmNull.lstTemp4.Items(i) = PDM1.CmpnyECOname & PDM1.TB & PDM1.ConverToDocPN(tmppnrt) & PDM1.TB & PDM1.GetLineArg(currln, 2) & PDM1.TB & tmpdte & PDM1.TB & PDM1.TB & PDM1.GetLineArg(currln, 3)
                    ElseIf InStr(currln, "ECR for: ") > 0 Then
                        currdte = PDM1.GetLineArg(currln, 1)
                        tmppnrt = PDM1.GetRightOf(currdte, "ECR for: ")
                        ' ECR records put old argument 3 in the fourth field instead of a date,
                        ' followed by arguments 2 and 4. tmpdte is not used here.
                        frmNull.lstTemp4.Items(i) = "ECR" & PDM1.TB & PDM1.ConverToDocPN(tmppnrt) & PDM1.TB & PDM1.ReturnDescription(tmppnrt) & PDM1.TB & PDM1.GetLineArg(currln, 3) & PDM1.TB & PDM1.GetLineArg(currln, 2) & PDM1.TB & PDM1.GetLineArg(currln, 4)
                    ElseIf InStr(currln, "RMA ") > 0 Then
                        currdte = PDM1.GetLineArg(currln, 1)
                        tmppnrt = PDM1.GetRightOf(currdte, "RMA ")

                        If InStr(currln, "RMA - ") > 0 Then
                            ' For "RMA - " lines, only the text after that prefix in argument 2 is
                            ' kept as the name field.
                            tmpprjnm = PDM1.GetRightOf(PDM1.GetLineArg(currln, 2), "RMA - ")
                            frmNull.lstTemp4.Items(i) = "RMA" & PDM1.TB & PDM1.TB & tmpprjnm & PDM1.TB & tmpdte & PDM1.TB & PDM1.TB & tmppnrt
                        Else
                            frmNull.lstTemp4.Items(i) = "RMA" & PDM1.TB & PDM1.TB & PDM1.GetLineArg(currln, 2) & PDM1.TB & tmpdte & PDM1.TB & PDM1.TB & tmppnrt
                        End If
                    ElseIf InStr(currln, "Watch Alarm For: ") > 0 Then
                        currdte = PDM1.GetLineArg(currln, 1)
                        tmppnrt = PDM1.GetRightOf(currdte, "Watch Alarm For: ")
                        ' Watch lines look up parts\watches\<pn>.WCH with the part number as
                        ' given, without GetPNRoot. Their record ends with the fixed text "PDM
                        ' Server" and has no empty field.
                        If File.Exists(PDM1.DBPath & "parts\watches\" & tmppnrt & ".WCH") Then
                            tmpflpth = PDM1.GetFileDateModified(PDM1.DBPath & "parts\watches\" & tmppnrt & ".WCH")
                            tmpdte = PDM1.GetLeftOf(tmpflpth, " ")
                        End If
                        frmNull.lstTemp4.Items(i) = "PN WATCH" & PDM1.TB & PDM1.ConverToDocPN(tmppnrt) & PDM1.TB & PDM1.ReturnDescription(tmppnrt) & PDM1.TB & tmpdte & PDM1.TB & "PDM Server"
                    ElseIf InStr(currln, "Testlog Incident") > 0 Then
                        ' Test-log lines take the part number from argument 2, trimmed, while the
                        ' other types use argument 1.
                        currdte = Trim(PDM1.GetLineArg(currln, 2))
                        If File.Exists(PDM1.DBPath & "autotest\testlogs\" & PDM1.GetPNRoot(currdte) & ".tlg") Then
                            tmpflpth = PDM1.GetFileDateModified(PDM1.DBPath & "autotest\testlogs\" & PDM1.GetPNRoot(currdte) & ".tlg")
                            tmpdte = PDM1.GetLeftOf(tmpflpth, " ")
                        End If
                        frmNull.lstTemp4.Items(i) = "TESTLOG" & PDM1.TB & PDM1.ConverToDocPN(currdte) & PDM1.TB & PDM1.ReturnDescription(currdte) & PDM1.TB & tmpdte & PDM1.TB & PDM1.TB & PDM1.GetLineArg(currln, 3)
                    End If
                Next

                ' The output name is built from GetFileWithoutExtension of the upper-cased path,
                ' with .DAT appended.
                currlogfl = PDM1.GetFileWithoutExtension(curr_file)
                PDM1.WriteFileList(currlogfl & ".DAT", frmNull.lstTemp4, False)
            Next
            ' Written once after the loop, even when notifs held no .NOT files.
            PDM1.WriteFileLine(PDM1.DBPath & "CONFIG\filecvt1.dat", Today & ", Notification files updated", True)
        End If

        'For PDMLynx 2.9.0.6 or later issue:  Since able to change the directory DBPath, need a 1st run at DBPath1 every time frmNull is called.
        Dim tmpDBPath1 As String = ADVAPI32.RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "DBPath1")
        ' A DBPath1 value that is already stored is kept. Only an empty read is replaced with the
        ' current DBPath.
        If tmpDBPath1 = "" Then ADVAPI32.RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "DBPath1", PDM1.DBPath)

    End Sub

    ''' <summary>
    ''' Runs two marker-guarded conversions. Category files get their part numbers rewritten into
    ''' .TXT files, and a set of data folders have their non-Unicode files re-saved. Both marker
    ''' checks read lstFile before the second block reuses lstFile as a file buffer.
    ''' </summary>
    Public Sub UpdateDBDataFiles()
        On Error Resume Next

        PDM1.LoadfiletoList(PDM1.DBPath & "CONFIG\filecvt1.dat", frmNull.lstFile)
        If PDM1.StringInList(frmNull.lstFile, "CATEGORY FILES UPDATED", True, 0) = -1 Then
            PDM1.AlertMode("Updating", 49152)
            Application.DoEvents()
            Dim ii As Integer
            Dim CurrLn As String
            Dim currpn As String
            Dim curr_file As String
            Dim tmpdtfle As String

            'Convert Full PN to Style/Series PN in DAT subfiles
            For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
                        PDM1.DBPath & "CONFIG\Categories\", _
                        FileIO.SearchOption.SearchTopLevelOnly, _
                        "*.DAT")

                curr_file = foundFile
                ' The .DAT file is converted in place first, so the reload below reads it in the
                ' new encoding.
                If PDM1.IsFileUnicode(curr_file) = False Then
                    PDM1.LoadfiletoList(curr_file, frmNull.lstTemp4)
                    PDM1.WriteFileList(curr_file, frmNull.lstTemp4, False)
                End If
                PDM1.LoadfiletoList(curr_file, frmNull.lstTemp4)

                'Convert Internal Lists to DocPN
                For ii = 0 To frmNull.lstTemp4.Items.Count - 1
                    CurrLn = frmNull.lstTemp4.Items(ii).ToString
                    currpn = PDM1.GetLineArg(CurrLn, 1)
                    ' A line whose argument 1 is PREFIX: is kept whole. Any other line is replaced
                    ' by its converted argument 1 alone, so further arguments on those lines are
                    ' dropped.
                    If currpn = "PREFIX:" Then
                        currpn = frmNull.lstTemp4.Items(ii).ToString
                    Else
                        If PDM1.IncludeRev = True Then
                            currpn = PDM1.ConverToDocPN(currpn)
                        Else
                            ' The PN becomes its first prfxcharlen characters, then
                            ' StdPrfxSepChar, then its last (length − prfxlen) characters. For
                            ' example, with both lengths 3 and separator "-", ABC1234 becomes
                            ' ABC-1234. If the PN is shorter than prfxlen, Right raises an error,
                            ' the assignment is skipped, and the unconverted argument is stored.
                            currpn = Left(currpn, PDM1.prfxcharlen) & PDM1.StdPrfxSepChar & Right(currpn, currpn.Length - PDM1.prfxlen)
                        End If
                    End If

                    frmNull.lstTemp4.Items(ii) = currpn
                Next

                tmpdtfle = PDM1.GetFileWithoutExtension(curr_file)
                ' Results go to a .TXT file with the same base name, and the converted .DAT stays
                ' in place.
                PDM1.WriteFileList(tmpdtfle & ".TXT", frmNull.lstTemp4, False)

            Next
            PDM1.WriteFileLine(PDM1.DBPath & "CONFIG\filecvt1.dat", Today & ", Category files updated", True)
        End If

        'PDMLynx 2.8.1 files update
        If PDM1.StringInList(frmNull.lstFile, "CONVERT BOM, PART, NOTIFICATION", True, 0) = -1 Then
            PDM1.AlertMode("Updating", 49152)
            Application.DoEvents()


            Dim CurrCFG As String
            Dim Currbom As String
            Dim Currdat As String
            Dim currlogdat As String
            Dim currntft As String
            Dim currsupdat As String
            Dim currecractdat As String
            Dim currwchngfl As String

            'CFG files processing
            For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
                PDM1.DBPath & "CONFIG\", _
                FileIO.SearchOption.SearchTopLevelOnly, _
                "*.CFG")

                ' Upper-casing the path does not change which file opens, since Windows paths
                ' ignore case.
                CurrCFG = foundFile
                CurrCFG = UCase(CurrCFG)

                If PDM1.IsFileUnicode(CurrCFG) = False Then
                    ' From here on lstFile is overwritten with file contents. The marker check for
                    ' this block has already been made.
                    PDM1.LoadfiletoList(CurrCFG, frmNull.lstFile)
                    PDM1.WriteFileList(CurrCFG, frmNull.lstFile, False)
                End If
            Next

            'BOM files processing
            For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
                PDM1.DBPath & "boms\", _
                FileIO.SearchOption.SearchTopLevelOnly, _
                "*.BOM")

                Currbom = foundFile
                Currbom = UCase(Currbom)

                If PDM1.IsFileUnicode(Currbom) = False Then
                    PDM1.LoadfiletoList(Currbom, frmNull.lstFile)
                    PDM1.WriteFileList(Currbom, frmNull.lstFile, False)
                End If
            Next

            'PART information files
            For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
                        PDM1.DBPath & "parts\", _
                        FileIO.SearchOption.SearchTopLevelOnly, _
                        "*.DAT")


                Currdat = foundFile
                Currdat = UCase(Currdat)

                If PDM1.IsFileUnicode(Currdat) = False Then
                    PDM1.LoadfiletoList(Currdat, frmNull.lstFile)
                    PDM1.WriteFileList(Currdat, frmNull.lstFile, False)
                End If

            Next

            'Notification History files
            For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
                        PDM1.DBPath & "CONFIG\logs\", _
                        FileIO.SearchOption.SearchTopLevelOnly, _
                        "*.DAT")


                currlogdat = foundFile
                currlogdat = UCase(currlogdat)

                If PDM1.IsFileUnicode(currlogdat) = False Then
                    PDM1.LoadfiletoList(currlogdat, frmNull.lstFile)
                    PDM1.WriteFileList(currlogdat, frmNull.lstFile, False)
                End If

            Next

            'Notification Setting files
            For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
                        PDM1.DBPath & "CONFIG\notifs\", _
                        FileIO.SearchOption.SearchTopLevelOnly, _
                        "*.DAT")


                currntft = foundFile
                currntft = UCase(currntft)

                If PDM1.IsFileUnicode(currntft) = False Then
                    PDM1.LoadfiletoList(currntft, frmNull.lstFile)
                    PDM1.WriteFileList(currntft, frmNull.lstFile, False)
                End If

            Next

            'Supply Part information files
            For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
                        PDM1.DBPath & "parts\Supply\", _
                        FileIO.SearchOption.SearchTopLevelOnly, _
                        "*.DAT")


                currsupdat = foundFile

                If PDM1.IsFileUnicode(currsupdat) = False Then
                    PDM1.LoadfiletoList(currsupdat, frmNull.lstFile)
                    PDM1.WriteFileList(currsupdat, frmNull.lstFile, False)
                End If

            Next

            'ECR ACTION files
            For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
                        PDM1.DBPath & "ECR\", _
                        FileIO.SearchOption.SearchTopLevelOnly, _
                        "*.DAT")


                currecractdat = foundFile
                currecractdat = UCase(currecractdat)

                If PDM1.IsFileUnicode(currecractdat) = False Then
                    PDM1.LoadfiletoList(currecractdat, frmNull.lstFile)
                    PDM1.WriteFileList(currecractdat, frmNull.lstFile, False)
                End If

            Next

            'Part Watch Setting files
            For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
                        PDM1.DBPath & "parts\watches\", _
                        FileIO.SearchOption.SearchTopLevelOnly, _
                        "*.WCH")

                currwchngfl = foundFile
                currwchngfl = UCase(currwchngfl)

                If PDM1.IsFileUnicode(currwchngfl) = False Then
                    PDM1.LoadfiletoList(currwchngfl, frmNull.lstFile)
                    PDM1.WriteFileList(currwchngfl, frmNull.lstFile, False)
                End If

            Next

            ' OPEN.ECO is handled on its own, since no folder scan above covers the ECO folder.
            If File.Exists(PDM1.DBPath & "ECO\OPEN.ECO") Then
                If PDM1.IsFileUnicode(PDM1.DBPath & "ECO\OPEN.ECO") = False Then PDM1.LoadfiletoList(PDM1.DBPath & "ECO\OPEN.ECO", frmNull.lstFile) : PDM1.WriteFileList(PDM1.DBPath & "ECO\OPEN.ECO", frmNull.lstFile, False)
            End If

            ' parts\tmpl.dat is removed after the parts scan, so it is absent once this block has
            ' run.
            PDM1.DeleteFile(PDM1.DBPath & "parts\tmpl.dat", False)

            ' The appended text begins with the phrase searched for above, so this block does not
            ' repeat.
            PDM1.WriteFileLine(PDM1.DBPath & "CONFIG\filecvt1.dat", Today & ", convert BOM, Part, Notification, and Log files to Unicode encoding.", True)
        End If

    End Sub

    ''' <summary>
    ''' Ensures minimum defaults exist: two per-user registry values, a fixed set of database
    ''' subfolders, default CONFIG files and a local copy of an interop DLL. Each item is created
    ''' only when missing. The one change to an existing file is adding a (no status) line to
    ''' STAT2.CFG.
    ''' </summary>
    Public Sub EstablishMinConfigs()
        On Error Resume Next

        ' If the rennenia key or the value is missing, tryval is Nothing, and the default is
        ' written.
        Dim tryval As Object = Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "ShowDBChoices", Nothing)
        If tryval Is Nothing Then ADVAPI32.RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "ShowDBChoices", "NO")
        tryval = Registry.GetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "NotifSort", Nothing)
        If tryval Is Nothing Then ADVAPI32.RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "NotifSort", "32")

        ' My.Computer.FileSystem.CreateDirectory also creates any missing parent folders in the
        ' path.
        If Directory.Exists(PDM1.DBPath & "parts\Supply\") = False Then My.Computer.FileSystem.CreateDirectory(PDM1.DBPath & "parts\Supply\")
        If Directory.Exists(PDM1.DBPath & "parts\Supply\Docs\") = False Then My.Computer.FileSystem.CreateDirectory(PDM1.DBPath & "parts\Supply\Docs\")
        If Directory.Exists(PDM1.DBPath & "parts\Custom\") = False Then My.Computer.FileSystem.CreateDirectory(PDM1.DBPath & "parts\Custom\")
        If Directory.Exists(PDM1.DBPath & "parts\Datasheets\") = False Then My.Computer.FileSystem.CreateDirectory(PDM1.DBPath & "parts\Datasheets\")
        If Directory.Exists(PDM1.DBPath & "Suppliers\") = False Then My.Computer.FileSystem.CreateDirectory(PDM1.DBPath & "Suppliers\")
        If Directory.Exists(PDM1.DBPath & "Suppliers\Docs\") = False Then My.Computer.FileSystem.CreateDirectory(PDM1.DBPath & "Suppliers\Docs\")
        If Directory.Exists(PDM1.DBPath & "ECR\") = False Then My.Computer.FileSystem.CreateDirectory(PDM1.DBPath & "ECR\")
        If Directory.Exists(PDM1.DBPath & "CONFIG\logins\") = False Then My.Computer.FileSystem.CreateDirectory(PDM1.DBPath & "CONFIG\logins\")
        If Directory.Exists(PDM1.DBPath & "CONFIG\NVCURRENT\") = False Then My.Computer.FileSystem.CreateDirectory(PDM1.DBPath & "CONFIG\NVCURRENT\")
        If Directory.Exists(PDM1.DBPath & "CONFIG\NVHISTORY\") = False Then My.Computer.FileSystem.CreateDirectory(PDM1.DBPath & "CONFIG\NVHISTORY\")
        If Directory.Exists(PDM1.DBPath & "ImpExp\") = False Then My.Computer.FileSystem.CreateDirectory(PDM1.DBPath & "ImpExp\")
        If Directory.Exists(PDM1.DBPath & "parts\Compliances\") = False Then My.Computer.FileSystem.CreateDirectory(PDM1.DBPath & "parts\Compliances\")


        ' An existing STAT.CFG is copied to STAT2.CFG before the check below. A database with the
        ' older status list therefore keeps its entries instead of receiving the default list.
        If File.Exists(PDM1.DBPath & "CONFIG\STAT2.CFG") = False And File.Exists(PDM1.DBPath & "CONFIG\STAT.CFG") = True Then FileCopy(PDM1.DBPath & "CONFIG\STAT.CFG", PDM1.DBPath & "CONFIG\STAT2.CFG")

        If File.Exists(PDM1.DBPath & "CONFIG\ECOS1.CFG") = False Then
            Dim tmplin As String
            tmplin = PDM1.DBPath & "CONFIG\ECOS1.CFG"
            ' The first line is written with False and the rest with True, so the file is started
            ' fresh and the remaining defaults follow it in order.
            PDM1.WriteFileLine(tmplin, "PriClass=Safety", False)
            PDM1.WriteFileLine(tmplin, "PriClass=Improvement", True)
            PDM1.WriteFileLine(tmplin, "PriClass=Routine", True)
            PDM1.WriteFileLine(tmplin, "EOF=Documentation", True)
            PDM1.WriteFileLine(tmplin, "EOF=Parts in Stock", True)
            PDM1.WriteFileLine(tmplin, "EOF=Future Units", True)
            PDM1.WriteFileLine(tmplin, "EOF=Units in Progress", True)
            PDM1.WriteFileLine(tmplin, "EOF=Product Recall", True)
            PDM1.WriteFileLine(tmplin, "EOF=Agency Aprvl.", True)
            PDM1.WriteFileLine(tmplin, "EOF=Sugg. Upgrade", True)
            PDM1.WriteFileLine(tmplin, "TrivialECOoption=Y", True)
            PDM1.WriteFileLine(tmplin, "ObsoleteECOoption=Y", True)
            PDM1.WriteFileLine(tmplin, "InactiveECOoption=Y", True)
        End If

        Dim tmpln As String

        If File.Exists(PDM1.DBPath & "CONFIG\STAT2.CFG") = False Then
            tmpln = PDM1.DBPath & "CONFIG\STAT2.CFG"
            PDM1.WriteFileLine(tmpln, "OK", False)
            PDM1.WriteFileLine(tmpln, "ON HOLD", True)
            PDM1.WriteFileLine(tmpln, "ECO pending", True)
            PDM1.WriteFileLine(tmpln, "LOCKED", True)
            PDM1.WriteFileLine(tmpln, "ACTIVE", True)
            PDM1.WriteFileLine(tmpln, "INACTIVE", True)
            PDM1.WriteFileLine(tmpln, "OBSOLETE", True)
            PDM1.WriteFileLine(tmpln, "(no status)", True)
        Else
            tmpln = PDM1.DBPath & "CONFIG\STAT2.CFG"
            ' The list is rewritten only when LoadfiletoList reports success. A file that fails to
            ' load is therefore not replaced by a list holding just the added line.
            If PDM1.LoadfiletoList(tmpln, frmNull.lstFile) Then
                If PDM1.StringInList(frmNull.lstFile, "(no status)", True, 0) = -1 Then
                    frmNull.lstFile.Items.Add("(no status)")
                    PDM1.WriteFileList(tmpln, frmNull.lstFile, False)
                End If
            End If

        End If

        If File.Exists(PDM1.DBPath & "CONFIG\BOM.CFG") = False Then
            Dim tmplin As String
            tmplin = PDM1.DBPath & "CONFIG\BOM.CFG"
            PDM1.WriteFileLine(tmplin, "Allow All BMgr=N", False)
            PDM1.WriteFileLine(tmplin, "AllowAllBOMExports=N", True)
            PDM1.WriteFileLine(tmplin, "AlwaysOpenWithExcel=Y", True)
            PDM1.WriteFileLine(tmplin, "EnableChkDupRefs=Y", True)
            PDM1.WriteFileLine(tmplin, "EnableChkRefCount=Y", True)
            PDM1.WriteFileLine(tmplin, "AlwaysSortBOM=Y", True)
            PDM1.WriteFileLine(tmplin, "BOMqtyFormat=No Numeric formatting", True)
        End If
        If File.Exists(PDM1.DBPath & "CONFIG\ASS.CFG") = False Then
            Dim tmplin As String
            tmplin = PDM1.DBPath & "CONFIG\ASS.CFG"
            PDM1.WriteFileLine(tmplin, "NOASSALLEDIT", False)
            PDM1.WriteFileLine(tmplin, "AUTOASSIGN=FALSE", True)
            PDM1.WriteFileLine(tmplin, "EXPORTSEPREV=FALSE", True)
            PDM1.WriteFileLine(tmplin, "SHOWTREESTATCOLOR=TRUE", True)
            PDM1.WriteFileLine(tmplin, "DEFAULTSTATUS=OK", True)
        End If

        ' The DLL is copied from CONFIG\NVCURRENT into LocalAppPath only when it is missing there.
        ' If systype is above 5 and that copy did not produce the file, it is copied via
        ' LocalDataPath instead: placed there first if absent, then copied from there into
        ' LocalAppPath.
        If File.Exists(PDM1.LocalAppPath & "Interop.SldWorks.dll") = False Then
            If File.Exists(PDM1.DBPath & "CONFIG\NVCURRENT\Interop.SldWorks.dll") = True Then
                FileCopy(PDM1.DBPath & "CONFIG\NVCURRENT\Interop.SldWorks.dll", PDM1.LocalAppPath & "Interop.SldWorks.dll")
                If PDM1.systype > 5 And File.Exists(PDM1.LocalAppPath & "Interop.SldWorks.dll") = False Then
                    If File.Exists(PDM1.LocalDataPath & "Interop.SldWorks.dll") = False Then
                        FileCopy(PDM1.DBPath & "CONFIG\NVCURRENT\Interop.SldWorks.dll", PDM1.LocalDataPath & "Interop.SldWorks.dll")
                        If File.Exists(PDM1.LocalDataPath & "Interop.SldWorks.dll") = True Then
                            FileCopy(PDM1.LocalDataPath & "Interop.SldWorks.dll", PDM1.LocalAppPath & "Interop.SldWorks.dll")
                        End If
                    Else
                        FileCopy(PDM1.LocalDataPath & "Interop.SldWorks.dll", PDM1.LocalAppPath & "Interop.SldWorks.dll")
                    End If
                End If
            End If
        End If

    End Sub
End Module
