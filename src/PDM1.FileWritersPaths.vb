Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.FileIO.SearchOption
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Module PDM1

#Region "Constants used to configure your database."

    'Important path constants used by all programs


#End Region

#Region "Declarations of global variables and constants"

    Public Sub WriteFileList(ByRef infile As String, ByRef inlist As ListBox, ByRef wfltype As Boolean)
        ' Any write error is swallowed and the caller gets no sign of it. WriteFileListVerbose
        ' reports errors instead.
        On Error Resume Next
        Dim I As Integer
        ' wfltype is the StreamWriter append flag: True adds to an existing file, False replaces
        ' it. Output is UTF-16 (Encoding.Unicode).
        Using sw As New System.IO.StreamWriter(infile, wfltype, System.Text.Encoding.Unicode)
            For I = 0 To inlist.Items.Count - 1
                sw.WriteLine(inlist.Items(I))
            Next I
            sw.Close()
        End Using
    End Sub

    Public Function WriteFileListVerbose(ByRef infile As String, ByRef inlist As ListBox, ByRef wfltype As Boolean) As Boolean
        On Error GoTo ErrHandler
        Dim I As Integer
        Using sw As New System.IO.StreamWriter(infile, wfltype, System.Text.Encoding.Unicode)
            For I = 0 To inlist.Items.Count - 1
                sw.WriteLine(inlist.Items(I))
            Next I
            sw.Close()
        End Using
        ' Returning here keeps the success path out of the handler below. On an error the message
        ' is shown and False is returned.
        Return True
ErrHandler:
        MsgBox(Err.Description)
        Return False
    End Function

    Public Sub WriteFileGridData(ByRef infile As String, ByRef ingrid As DataGridView, ByRef wfltype As Boolean)
        On Error Resume Next
        Dim I, J As Integer
        Dim outstr As String
        Using sw As New System.IO.StreamWriter(infile, wfltype, System.Text.Encoding.Unicode)
            For I = 0 To ingrid.Rows.Count - 1
                outstr = ""
                For J = 0 To ingrid.Columns.Count - 1
                    outstr = outstr & TB & Convert.ToString(ingrid.Rows(I).Cells(J).Value)
                Next J
                ' Every cell is written with a leading TB, so the first one is dropped: cells
                ' "A","B" give "A" & TB & "B".
                If VB.Left(outstr, 1) = TB Then
                    outstr = VB.Right(outstr, VB.Len(outstr) - 1)
                End If
                sw.WriteLine(outstr)
            Next I
            sw.Close()
        End Using
    End Sub

    'Same as WriteFileList except that it surrounds each line with <pre></pre> for HTM files
    Public Sub WriteHTMFileList(ByRef infile As String, ByRef inlist As ListBox, ByRef wfltype As Boolean)
        On Error Resume Next
        Dim I As Integer
        Using sw As New System.IO.StreamWriter(infile, wfltype, System.Text.Encoding.Unicode)
            For I = 0 To inlist.Items.Count - 1
                sw.WriteLine("<pre>" & inlist.Items(I).ToString & "</pre>")
            Next I
            sw.Close()
        End Using
    End Sub

    'Writes a parts .DAT file so that the first column is converted into document part numbers
    'Same as WriteFileList except that it eliminated the revision level from the part numbers in column 0
    Public Sub WritePartFileList(ByRef prfx As String, ByRef inlist As ListBox, ByRef wfltype As Boolean)
        On Error Resume Next
        Dim I As Integer
        ' The file name is the prefix in PartsPath appended directly to DBPath, so DBPath must end
        ' in a backslash.
        Using sw As New System.IO.StreamWriter(DBPath & PartsPath & prfx & ".DAT", wfltype, System.Text.Encoding.Unicode)
            For I = 0 To inlist.Items.Count - 1
                ' Only the text left of TB goes through ConverToDocPN. The text right of TB is
                ' written after a TB unchanged.
                sw.WriteLine(ConverToDocPN(GetLeftOf(inlist.Items(I).ToString, TB)) & TB & GetRightOf(inlist.Items(I).ToString, TB))
            Next I
            sw.Close()
        End Using
    End Sub

#Region "Functions useful for doc file creation."


    'Returns document index if exists, if not returns a 0
    'The doc array is used to construct the paths
    'to the files according to the application invokes thisdocument.
    Public Function getapp(ByRef Index As Short) As Short
        On Error Resume Next
        getapp = 0
        ' Returns 1 when the caption matches doc(Index, 1, 2). An out-of-range Index raises an
        ' error that Resume Next skips, so 0 stands.
        If doccaption(Index) = doc(Index, 1, 2) Then getapp = 1
    End Function

    'Creates a full path and name to a file for export purposes
    'Owns the file browser for selecting drive, path and new name.
    Public Function makenewtarget(ByRef Index As Integer, ByRef appid As Integer, ByRef key As String, ByRef newext As String) As String
        On Error Resume Next
        makenewtarget = ""                                  'the default failure return value
        Dim pn As String
        Dim p As String                                     'doc system path is a prefix used with partnumber to create file name
        Dim f As Windows.Forms.DialogResult                 'standart return value
        pn = key                                            'temp substitute for key string
        p = getpath(Index, appid, key)                      'get an absolute path based on connection code = app id
        ' getpath above already received the original key. For RPNfile layouts only the file name
        ' base is cut down to the part-number root.
        If doc(Index, appid, 4) = "RPNfile" Then pn = GetPNRoot(key) 'rip off any partnumber special characters
        'get the filename base by adding prefix to doc partnumber trick
        pn = GetDocFileName(pn, Index, appid)
        ' If either part is missing, "" is returned, which is the failure value.
        If pn = "" Or p = "" Then Exit Function             'return failed
        If doc(Index, appid, 4) = "RPNdir" Or doc(Index, appid, 4) = "FPNdir" Then
            makenewtarget = p                               'suggested targets should be directories only
            Exit Function                                   'successfully return directory only
        End If
        'Since this point within the function means that this a filename, 
        'we will call the common dialog "SaveAs" only if this file is allowed to be edited.
        If doc(Index, appid, 19) = "1" Then
            If Trim(LastExportPath) = "" Then LastExportPath = LocalDataPath
            frmDocs.CommonDialog1Save.Title = "Select new name and path for " & doc(Index, appid, 2) & " file."
            frmDocs.CommonDialog1Save.InitialDirectory = LastExportPath
            frmDocs.CommonDialog1Save.Filter = doc(Index, appid, 2) & " files (*" & newext & ")|*" & newext
            frmDocs.CommonDialog1Save.FileName = key
            f = frmDocs.CommonDialog1Save.ShowDialog
            makenewtarget = frmDocs.CommonDialog1Save.FileName
            ' A cancelled dialog or an empty name returns "", even though the dialog's file name
            ' was already assigned above.
            If frmDocs.CommonDialog1Save.FileName = "" Or f = Windows.Forms.DialogResult.Cancel Then
                makenewtarget = ""
            Else
                ' The chosen folder is kept in memory and in the registry, so the next dialog
                ' opens there.
                LastExportPath = getpathfromfile(makenewtarget)
                ADVAPI32.RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "LastExportPath", LastExportPath)
                AddToDocByRefArray(Index, appid, key, makenewtarget)
            End If
        Else
            makenewtarget = p & pn & newext
        End If
    End Function

    'returns an absolute file path based on a valid app ID
    'returns "" if the app ID is invalid
    Public Function getpath(ByRef Index As Integer, ByRef appid As Integer, ByRef key As String) As String
        On Error Resume Next
        Dim mp As String = ""
        Dim prfx As String = ""
        Dim body As String = ""
        Dim rev As String = ""
        ' The key "DEF" skips part-number parsing and uses "DEF" for both prefix and body.
        If Not (key = "DEF") Then
            prfx = GetPNPrfx(key)
            body = GetPNBody(key)
            rev = GetPNRev(key)
        Else
            prfx = "DEF"
            body = "DEF"
            rev = ""
        End If
        ' No layout can be built without a prefix and a body, so "" is returned before the layout
        ' lookup.
        If prfx = "" Or body = "" Then
            Return mp
        End If
        ' Column 4 of doc holds the layout code and column 3 the base folder. For example, with
        ' separator "-", base "DOCS\", prefix ABC and body 1234 give "DOCS\ABC\" for FPNfile-PRFX
        ' and "DOCS\ABC-1234\" for FPNfile-ROOT.
        If doc(Index, appid, 4) = "FPNfile" Then
            mp = doc(Index, appid, 3)
        Else
            If doc(Index, appid, 4) = "FPNfile-PRFX" Then
                mp = doc(Index, appid, 3) & prfx & "\"
            Else
                If doc(Index, appid, 4) = "FPNfile-ROOT" Then
                    mp = doc(Index, appid, 3) & prfx & StdPrfxSepChar & body & "\"
                Else
                    If doc(Index, appid, 4) = "FPNfile-FULL" Then
                        If rev <> "" Then
                            mp = doc(Index, appid, 3) & prfx & StdPrfxSepChar & body & StdRevSepChar & rev & "\"
                        Else
                            mp = doc(Index, appid, 3) & prfx & StdPrfxSepChar & body & "\"
                        End If
                    Else
                        If doc(Index, appid, 4) = "RPNfile" Then
                            mp = doc(Index, appid, 3)
                        Else
                            If doc(Index, appid, 4) = "RPNfile-PRFX" Then
                                mp = doc(Index, appid, 3) & prfx & "\"
                            Else
                                If doc(Index, appid, 4) = "RPNfile-ROOT" Then
                                    mp = doc(Index, appid, 3) & prfx & StdPrfxSepChar & body & "\"
                                Else
                                    If doc(Index, appid, 4) = "RPNdir" Then
                                        mp = doc(Index, appid, 3) & prfx & StdPrfxSepChar & body & "\"
                                    Else
                                        If doc(Index, appid, 4) = "FPNdir" Then
                                            If rev <> "" Then
                                                mp = doc(Index, appid, 3) & prfx & StdPrfxSepChar & body & StdRevSepChar & rev & "\"
                                            Else
                                                mp = doc(Index, appid, 3) & prfx & StdPrfxSepChar & body & "\"
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        ' A layout code that matches none of the branches leaves mp empty, and getabsolutepath
        ' then returns DBPath itself rather than "".
        mp = getabsolutepath(mp)
        Return mp
    End Function
    '***********************************************
    'This should be identical to GETPATH except that any "+" suffix  will be ignored.
    Public Function getpathNOLEVEL(ByRef Index As Integer, ByRef appid As Integer, ByRef key As String) As String
        On Error Resume Next
        Dim mp, prfx, body, rev, k As String
        k = key
        ' Parsing uses k, the key cut at "+", but the DEF test below still checks the untouched
        ' key.
        If InStr(k, "+") > 0 Then k = GetLeftOf(k, "+")
        mp = ""
        prfx = ""
        body = ""
        rev = ""
        If Not (key = "DEF") Then
            prfx = GetPNPrfx(k)
            body = GetPNBody(k)
            rev = GetPNRev(k)
        Else
            prfx = "DEF"
            body = "DEF"
            rev = ""
        End If
        If prfx = "" Or body = "" Then Return mp
        If doc(Index, appid, 4) = "FPNfile" Then
            mp = doc(Index, appid, 3)
        Else
            If doc(Index, appid, 4) = "FPNfile-PRFX" Then
                mp = doc(Index, appid, 3) & prfx & "\"
            Else
                If doc(Index, appid, 4) = "FPNfile-ROOT" Then
                    mp = doc(Index, appid, 3) & prfx & StdPrfxSepChar & body & "\"
                Else
                    If doc(Index, appid, 4) = "FPNfile-FULL" Then
                        If rev <> "" Then
                            ' Unlike getpath, a folder name that carries a revision gets "+update"
                            ' added. For example, with "-" as prefix separator, prefix ABC, body
                            ' 1234 and rev B give "ABC-1234" & StdRevSepChar & "B+update\".
                            mp = doc(Index, appid, 3) & prfx & StdPrfxSepChar & body & StdRevSepChar & rev & "+update\"
                        Else
                            mp = doc(Index, appid, 3) & prfx & StdPrfxSepChar & body & "\"
                        End If
                    Else
                        If doc(Index, appid, 4) = "RPNfile" Then
                            mp = doc(Index, appid, 3)
                        Else
                            If doc(Index, appid, 4) = "RPNfile-PRFX" Then
                                mp = doc(Index, appid, 3) & prfx & "\"
                            Else
                                If doc(Index, appid, 4) = "RPNfile-ROOT" Then
                                    mp = doc(Index, appid, 3) & prfx & StdPrfxSepChar & body & "\"
                                Else
                                    If doc(Index, appid, 4) = "RPNdir" Then
                                        mp = doc(Index, appid, 3) & prfx & StdPrfxSepChar & body & "\"
                                    Else
                                        If doc(Index, appid, 4) = "FPNdir" Then
                                            If rev <> "" Then
                                                mp = doc(Index, appid, 3) & prfx & StdPrfxSepChar & body & StdRevSepChar & rev & "+update\"
                                            Else
                                                mp = doc(Index, appid, 3) & prfx & StdPrfxSepChar & body & "\"
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If
        mp = getabsolutepath(mp)
        Return mp
    End Function

    'Strips of the filename from any absolute filepath
    Public Function getfilefrompath(ByRef inpath As String) As String
        On Error Resume Next
        Dim tempstr As String
        Dim stpos As Integer
        ' The result is upper-cased, so "C:\Data\a.txt" gives "A.TXT". "/" (Mono's file lists)
        ' counts as a separator as "\" does.
        tempstr = Replace(UCase(inpath), "/", "\")
        stpos = InStrRev(tempstr, "\")
        If stpos = 0 Then
            getfilefrompath = tempstr
            Exit Function
        End If
        tempstr = VB.Right(tempstr, VB.Len(tempstr) - stpos)
        getfilefrompath = tempstr
    End Function

    'Return the path minus the filename of a full path & filename
    Public Function getpathfromfile(ByRef infile As String) As String
        On Error Resume Next
        Dim tempstr, tempstr2 As String
        tempstr = infile
        tempstr2 = getfilefrompath(tempstr)
        ' Only lengths are compared, so the folder keeps its original case: "C:\Data\a.txt" gives
        ' "C:\Data\" with the trailing backslash. Input without "\" comes back unchanged.
        If VB.Len(tempstr2) < VB.Len(tempstr) Then
            tempstr = VB.Left(tempstr, VB.Len(tempstr) - VB.Len(tempstr2))
        End If
        getpathfromfile = tempstr
    End Function

    'This function simply returns an absolute path. 
    'The assumption is that if it is not absolute the DBPath is prefixed.
    Public Function getabsolutepath(ByRef inpath As String) As String
        On Error Resume Next
        getabsolutepath = inpath
        ' Only a drive-letter form such as "C:..." counts as absolute. Any other input, ""
        ' included, gets DBPath prefixed.
        If VB.Mid(inpath, 2, 1) <> ":" Then getabsolutepath = DBPath & inpath
    End Function

#End Region

#Region "Subroutines used to fill a listbox or combobox with path data"

    Public Sub LoadSuppliers(ByRef inlist As ListBox, ByRef sortbyID As Boolean)
        On Error Resume Next
        'First get a list of all the supplier codes from the DB path.
        'codes stored in the path\supplier directory as XXX.DAT files.
        Dim tstr As String
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
        inlist.Items.Clear()
        For Each file As String In My.Computer.FileSystem.GetFiles( _
 DBPath & SupplyPath, FileIO.SearchOption.SearchTopLevelOnly, "*.DAT")
            tstr = UCase(file)
            tstr = getfilefrompath(tstr)
            tstr = GetFileWithoutExtension(tstr)
            ' Like "####" admits only names of exactly four digits, so other .DAT files in the
            ' supplier folder are skipped.
            If (tstr Like middlepnform) Then
                If (sortbyID) Then
                    inlist.Items.Add(tstr & TB & LoadFileStrParam("Name=", DBPath & SupplyPath & tstr & ".DAT"))
                Else
                    inlist.Items.Add(LoadFileStrParam("Name=", DBPath & SupplyPath & tstr & ".DAT") & TB & tstr)
                End If
            End If
        Next
        ' Items were added name first. Each is now rebuilt from GetLineArg fields 2 and 1 in that
        ' order.
        If Not (sortbyID) Then
            Dim I As Integer
            For I = 0 To inlist.Items.Count - 1
                SetItemString(inlist, I, GetLineArg(inlist.Items(I).ToString, 2) & TB & GetLineArg(inlist.Items(I).ToString, 1))
            Next I
        End If
        Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
    End Sub

    Public Function GetSupplierInfo(ByRef inid As String, ByRef tinfo As String) As String
        On Error Resume Next
        ' frmNull.lstFile is a shared scratch list. Each call replaces its contents with the
        ' supplier file before the parameter is read.
        LoadfiletoList(DBPath & SupplyPath & inid & ".DAT", frmNull.lstFile)
        Return LoadStrParam(tinfo, frmNull.lstFile)
    End Function

#End Region

#Region "Update recently checkedout XXXX-0000.ECO list"

    Public Sub UpdateOpenECOList()
        On Error Resume Next
        LoadfiletoList(DBPath & "ECO\OPEN.ECO", frmNull.lstOpenECOs)
        frmNull.lstOpenECOs.Refresh()
    End Sub

#End Region

    'Function to convert any string into a form which can be an html URL
    Public Function MakeURL(ByRef URLin As String) As String
        On Error Resume Next
        Dim I As Integer
        Dim tempchar As String
        Dim temp_url As String = ""
        For I = 1 To VB.Len(URLin)
            tempchar = VB.Mid(URLin, I, 1)
            If (tempchar = "\") Then tempchar = "/"
            temp_url = temp_url & tempchar
        Next I
        MakeURL = QT & "file:///" & temp_url & QT
    End Function

#Region "Launch procedures for various local reference files"

    'Launches the PDM administer documentation dealing with specific code on this screen
    Public Sub LaunchAdminHelp()
        On Error Resume Next
        Dim temploc, tempexec As String
        temploc = LocalDataPath & "help\nvpdmhlp.htm"
        ' FindExec picks the program from the help file. If none is found, nothing is launched.
        tempexec = FindExec(temploc)
        If tempexec = "" Then Exit Sub
        ' The "#" anchor is added only when a help ID is set.
        If HelpID = "" Then
            ' Shell is called with Wait False, so this returns at once. DoEvents then processes
            ' pending messages.
            Shell(tempexec & " " & MakeURL(LocalDataPath & "help\nvpdmhlp.htm"), AppWinStyle.NormalFocus, False)
        Else
            Shell(tempexec & " " & MakeURL(LocalDataPath & "help\nvpdmhlp.htm#" & HelpID), AppWinStyle.NormalFocus, False)
        End If
        System.Windows.Forms.Application.DoEvents()
    End Sub

    'Launches the PDM User documentation dealing with specific code on this screen
    Public Sub LaunchUserHelp()
        On Error Resume Next
        Dim temploc, tempexec As String
        temploc = LocalDataPath & "help\nvpdmhlpusr.htm"
        tempexec = FindExec(temploc)
        If tempexec = "" Then Exit Sub
        ' Here "#" is always added, even when HelpID is empty.
        Shell(tempexec & " " & MakeURL(LocalDataPath & "help\nvpdmhlpusr.htm#" & HelpID), AppWinStyle.NormalFocus, False)
        System.Windows.Forms.Application.DoEvents()
    End Sub

    'Launches the given HTM file at the section named by the current help ID
    Public Sub LaunchHTM(ByRef infile As String)
        On Error Resume Next
        Dim tempexec As String
        tempexec = FindExec(infile)
        If tempexec = "" Then Exit Sub
        Shell(tempexec & " " & MakeURL(infile & "#" & HelpID), AppWinStyle.NormalFocus, False)
        System.Windows.Forms.Application.DoEvents()
    End Sub

    'Launches the website which should actually be the most recent update page.
    Public Sub LaunchWebsite(ByRef infile As String)
        On Error Resume Next
        Dim temploc, tempexec As String
        temploc = LocalDataPath & "help\nvpdmhlp.htm"
        tempexec = FindExec(temploc)
        If tempexec = "" Then Exit Sub
        ' The local help file is only used to pick the program. infile is passed as is, without
        ' MakeURL.
        Shell(tempexec & " " & infile, AppWinStyle.NormalFocus, False)
        System.Windows.Forms.Application.DoEvents()
    End Sub

#End Region

#Region "Common functions which interact closely with ADVAPI32"

    ''' <summary>
    ''' Any one sign-off, administer or engineering-manager right is enough. An error while checking
    ''' yields False.
    ''' </summary>
    Public Function SignoffMember() As Boolean
        Try
            If IsUserAllowed(ENG_MGR) Then Return True

            If IsUserAllowed(ADMINISTER) Then Return True
            If IsUserAllowed(ECO1_SIGNOFF) Then Return True
            If IsUserAllowed(ECO2_SIGNOFF) Then Return True
            If IsUserAllowed(ECO3_SIGNOFF) Then Return True
            If IsUserAllowed(ECO4_SIGNOFF) Then Return True
        Catch
            Return False
        End Try
        Return False
    End Function

#End Region


#End Region


End Module
