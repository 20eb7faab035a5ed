' Keeps a recent-documents list in the per-user registry values LastDoc1 to LastDoc8 and rebuilds
' the recent-docs menu from them. It also checks a part key against the open ECO list and leaves
' the result in the shared globals opeco, oldkey, newkey and CurECOtype, so those must be read
' right after testforeco or testforrooteco runs. Further routines delete folders and files with
' optional retry prompts, export a list as text or an Excel sheet, and show files in a viewer.
' Most routines swallow errors with On Error Resume Next.
Option Strict Off
Option Explicit On
Imports Microsoft.Win32
Partial Module PDM1

    ''' <summary>
    ''' Moves the entry for document ind of application appid to LastDoc1 and shifts the entries
    ''' above its old slot down by one. An entry is the key, a space, doc(ind, appid, 2), a tilde,
    ''' then ind-appid and the view or edit tag, so the same document opened for view and for edit
    ''' gives two separate entries.
    ''' </summary>
    Public Sub SetLastDocs(ByRef ind As Integer, ByRef appid As Integer, ByRef key As String, ByRef editor As Boolean)
        On Error Resume Next
        Dim mym As Integer
        Dim KeyVal, tString, astring, docline As String
        Dim i As Integer

        If editor = False Then
            tString = "(view)"
        Else
            tString = "(edit)"
        End If
        ' mym stays 8 when no slot from 1 to 7 matches, so slots 7..1 are copied into 8..2 and the
        ' oldest entry is dropped. A match in slot 3 copies only slot 2 to 3 and slot 1 to 2.
        mym = 8
        For i = 1 To 7
            KeyVal = "HKEY_CURRENT_USER\SOFTWARE\Softricity\rennenia"
            astring = "LastDoc" & Trim(Str(i))
            docline = Trim(ADVAPI32.RegGetValue(KeyVal, astring))
            If docline = key & " " & doc(ind, appid, 2) & "~" & Trim(Str(ind)) & "-" & Trim(Str(appid)) & "-" & tString Then
                mym = i
                Exit For
            End If
        Next i
        ' A match already in slot 1 needs no change, so the sub returns without refreshing the
        ' menu.
        If mym = 1 Then
            Exit Sub
        Else
            'SEQUENTIALY bump down the previous docs
            For i = (mym - 1) To 1 Step -1
                ' Working downward from mym-1 copies each slot into the one below it before that
                ' slot is itself overwritten, so no entry is lost in the shift.
                docline = ""
                KeyVal = "HKEY_CURRENT_USER\SOFTWARE\Softricity\rennenia"
                astring = "LastDoc" & Trim(Str(i))
                docline = Trim(ADVAPI32.RegGetValue(KeyVal, astring))
                ' An empty slot is not copied, so the slot below it keeps its old content.
                If docline <> "" Then
                    KeyVal = "HKEY_CURRENT_USER\SOFTWARE\Softricity\rennenia"
                    astring = "LastDoc" & Trim(Str(i + 1))
                    Call ADVAPI32.RegSetValue(KeyVal, astring, docline)
                End If
            Next i
        End If
        'sets the top rdu line 'lastdoc1 ' line to the most recetnly opened doc
        KeyVal = "HKEY_CURRENT_USER\SOFTWARE\Softricity\rennenia"
        astring = "LastDoc1"
        ' The entry is rebuilt in exactly the format the matching loop compares, so reopening the
        ' same document finds this slot next time.
        tString = key & " " & doc(ind, appid, 2) & "~" & Trim(Str(ind)) & "-" & Trim(Str(appid)) & "-" & tString

        Call ADVAPI32.RegSetValue(KeyVal, astring, tString)
        ' Lets pending window messages run before the menu is rebuilt from the new registry
        ' values.
        Application.DoEvents()
        Call RefreshLastDocsMenu()
    End Sub

    ''' <summary>
    ''' Rebuilds menu items mnuLast(1) to mnuLast(8) from the matching LastDoc values. Each caption
    ''' is an access key with the slot number, then the part before the space, a comma, the rest of
    ''' the text left of the tilde, and the view or edit tag.
    ''' </summary>
    Public Sub RefreshLastDocsMenu()
        On Error Resume Next
        Dim i As Short
        Dim KeyVal, astring, jstring, enddoc, tst As String

        'add editor name on view

        frmDocs.mnudash3.Visible = False
        ' The separator mnudash3 was hidden above and is shown again only when at least one slot
        ' yields a usable entry.
        For i = 1 To 8
            KeyVal = "HKEY_CURRENT_USER\SOFTWARE\Softricity\rennenia"
            astring = "LastDoc" & Trim(Str(i))
            tst = ADVAPI32.RegGetValue(KeyVal, astring)
            tst = Trim(tst)
            ' The tag is read before the tilde cut because that cut removes it from tst.
            enddoc = ""
            'determine view or edit on line
            If InStr(tst, "(view)") Then
                enddoc = " (view)"
            ElseIf InStr(tst, "(edit)") Then
                enddoc = " (edit)"
            End If

            If InStr(tst, "~") <> 0 Then
                'shorten for display
                astring = "~"
                tst = GetLeftOf(tst, astring)
            End If
            'assumes one space
            astring = " "
            jstring = GetLeftOf(tst, astring)
            astring = " "
            tst = GetRightOf(tst, astring)
            'rmv REV
            If Not IncludeRev Then
                jstring = DisplayPN(jstring)
            End If
            ' An item is shown only when both halves are non-empty, so an empty or unreadable
            ' registry value hides its menu item.
            If tst <> "" And jstring <> "" Then
                frmDocs.mnudash3.Visible = True

                frmDocs.mnuLast(i).Text = "&" & Trim(Str(i)) & " " & jstring & ", " & tst & enddoc
                frmDocs.mnuLast(i).Visible = True
            Else
                frmDocs.mnuLast(i).Visible = False

            End If
        Next i
    End Sub
    ''' <summary>
    ''' Strips a trailing +update, reduces the key to its root with GetPNRoot, then scans
    ''' lstOpenECOs for the first line whose beginning revision has the same root. On a match opeco
    ''' is True and oldkey, newkey and CurECOtype take that line's beginning revision, ending
    ''' revision and third argument; otherwise all stay cleared.
    ''' </summary>
    Public Sub testforeco(ByRef key As String)
        On Error Resume Next
        Dim i As Integer
        Dim templine, tempkey, tempstr As String

        opeco = False

        tempstr = key

        ' The length test means a key that is exactly +update is left as is, while ABC+update
        ' (length 10) becomes ABC.
        If Len(tempstr) > 7 And Right(tempstr, 7) = "+update" Then
            templine = "+update"
            tempstr = GetLeftOf(tempstr, templine)
        End If
        tempstr = GetPNRoot(tempstr)

        oldkey = ""
        newkey = ""
        CurECOtype = ""

        For i = 0 To frmNull.lstOpenECOs.Items.Count - 1
            templine = frmNull.lstOpenECOs.Items(i).ToString
            tempkey = GetBegrevFromStr(templine)
            If tempstr = GetPNRoot(tempkey) Then
                opeco = True
                tempkey = frmNull.lstOpenECOs.Items(i).ToString
                oldkey = GetBegrevFromStr(tempkey)
                tempkey = frmNull.lstOpenECOs.Items(i).ToString
                newkey = GetEndrevFromStr(tempkey)
                tempkey = frmNull.lstOpenECOs.Items(i).ToString
                CurECOtype = GetLineArg(tempkey, 3)
                Exit Sub
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Starts from GetLatestRevPN of the root part, but when testforeco finds an open ECO for inkey
    ''' the ECO's ending revision newkey is returned instead. The ECO globals stay set by that call
    ''' afterwards.
    ''' </summary>
    Public Function GetLatestRevPNinclECO(ByRef inkey As String) As String
        'use to get prod key for data search
        On Error Resume Next
        Dim inpn As String

        inpn = GetPNRoot(inkey)
        GetLatestRevPNinclECO = GetLatestRevPN(inpn)
        Call testforeco(inkey)
        If opeco = True Then
            GetLatestRevPNinclECO = newkey
            Exit Function
        End If
    End Function
    ''' <summary>
    ''' Works like testforeco, except that key is compared as given, with no +update stripping and
    ''' no GetPNRoot. CurECOtype is only cleared here, so it stays empty even on a match.
    ''' </summary>
    Public Sub testforrooteco(ByRef key As String)
        On Error Resume Next
        Dim i As Integer
        Dim tempstr, inpn As String

        opeco = False
        tempstr = key

        oldkey = ""
        newkey = ""
        CurECOtype = ""

        For i = 0 To frmNull.lstOpenECOs.Items.Count - 1
            inpn = GetBegrevFromStr(frmNull.lstOpenECOs.Items(i).ToString)
            inpn = GetPNRoot(inpn)
            If key = inpn Then
                opeco = True

                oldkey = GetBegrevFromStr(frmNull.lstOpenECOs.Items(i).ToString)
                newkey = GetEndrevFromStr(frmNull.lstOpenECOs.Items(i).ToString)
                Exit Sub
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Removes the folder and everything under it when it exists, showing a wait cursor meanwhile;
    ''' an empty argument only shows a message.
    ''' </summary>
    Public Sub DeleteFolder(ByRef foldtodel As String)
        On Error Resume Next
        Dim dirtodel As String

        dirtodel = foldtodel

        If Len(dirtodel) < 1 Then
            MsgBox("No folder specified to delete.")
            Exit Sub
        End If
        If Right(dirtodel, 1) = "\" Then
            dirtodel = Left(dirtodel, Len(dirtodel) - 1)
        End If

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' Lets the wait cursor appear before the delete blocks the UI thread.
        Application.DoEvents()
        If My.Computer.FileSystem.DirectoryExists(foldtodel) Then
            My.Computer.FileSystem.DeleteDirectory(foldtodel, FileIO.DeleteDirectoryOption.DeleteAllContents)
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Deletes one file and repeats while the user picks Retry. A missing file is not an error.
    ''' When a delete fails and the file still exists, a Retry/Cancel prompt appears only if
    ''' stoponerror is set; otherwise the failure is ignored and the loop ends.
    ''' </summary>
    Public Sub DeleteFile(ByRef filetodel As String, ByVal stoponerror As Boolean)
        Dim response As MsgBoxResult

        If Len(filetodel) < 1 Then
            MsgBox("No file specified to delete.")
            Exit Sub
        End If

        Do
            ' Resetting response on each pass makes a successful pass end the loop.
            response = MsgBoxResult.Cancel
            Try
                If System.IO.File.Exists(filetodel) = True Then
                    System.IO.File.Delete(filetodel)
                End If

            Catch
                If System.IO.File.Exists(filetodel) = True Then
                    If stoponerror Then
                        response = MsgBox("Could not delete file: " & filetodel & " - file may be in use.", MsgBoxStyle.RetryCancel)
                    Else
                        response = MsgBoxResult.Ignore
                    End If
                End If
            End Try
        Loop Until response <> MsgBoxResult.Retry
    End Sub
    ''' <summary>
    ''' Deletes every file in the same folder whose name is the base name with any extension, so
    ''' part.dwg also removes part.pdf and part.txt there. When stoponerror is set, failures prompt
    ''' Abort/Retry/Ignore.
    ''' </summary>
    Public Sub DeleteAllExtensions(ByRef filetodel As String, ByVal stoponerror As Boolean)
        Dim response As MsgBoxResult
        Dim tfileextname As String
        Dim tcollection As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
        Dim filelist() As String
        Dim tfilepath As String
        Dim currfile As String
        Dim ind As Integer

        If Len(filetodel) < 1 Then
            MsgBox("No file specified to delete.")
            Exit Sub
        End If

        tfileextname = GetFileWithoutExtension(filetodel)
        ' Keeps only the text after the last backslash so the search mask has no folder part.
        tfileextname = Mid(tfileextname, InStrRev(tfileextname, "\") + 1)

        'pathtofile not file
        tfilepath = getpathfromfile(filetodel)

        'you get all the files without the extension from pathtofile
        currfile = ""
        tcollection = My.Computer.FileSystem.GetFiles(tfilepath, FileIO.SearchOption.SearchTopLevelOnly, tfileextname & ".*")
        ' The array has one slot more than the file count; ind counts the slots actually filled.
        ReDim filelist(0 To tcollection.Count)
        ind = 0
        For Each currfile In tcollection
            filelist(ind) = currfile 'that fulfills your mask
            ind = ind + 1
        Next currfile
        If ind = 0 Then
            Exit Sub
        End If

        Do
            response = MsgBoxResult.Cancel
            Try
                ' The bound ind - 1 is evaluated once before ind is reset to 0. When a delete
                ' throws, ind still holds the failing file's index, which the Catch and the Ignore
                ' branch then use.
                For ind = 0 To ind - 1
                    If System.IO.File.Exists(filelist(ind)) = True And filelist(ind) <> "" Then
                        System.IO.File.Delete(filelist(ind))
                    End If
                Next ind

            Catch
                If System.IO.File.Exists(filelist(ind)) = True Then
                    If stoponerror Then
                        response = MsgBox("Could not delete file: " & filelist(ind) _
                        & " - file may be in use.", MsgBoxStyle.AbortRetryIgnore)
                    Else
                        response = MsgBoxResult.Ignore
                    End If
                End If
            End Try
            If response = MsgBoxResult.Retry Then
                ' Setting ind back to the file count makes the next pass run over the whole list
                ' again.
                ind = tcollection.Count
            ElseIf response = MsgBoxResult.Ignore Then
                ' Blanking the failing name makes later passes skip that file.
                filelist(ind) = ""
                ind = tcollection.Count
            Else
                ' Abort, Cancel, or a pass with no failure ends the loop.
                Exit Do
            End If
        Loop
    End Sub
    ''' <summary>
    ''' Writes inlist as report TEMPBOM-fileno in LocalDataPath. For TEXT it writes a text file and
    ''' opens it with ViewFile; otherwise it fills a new Excel sheet through automation and saves it
    ''' as .XLS. Lists with fewer than five items produce nothing.
    ''' </summary>
    Public Sub OutputBOMReport(ByRef fileno As Integer, ByVal frmt As String, ByVal inlist As System.Windows.Forms.ListBox)
        Dim i, j As Integer
        Dim response As MsgBoxResult
        Dim appexcel, ExcelWkBk, xlWkSht As Object
        Dim isexcel As Boolean
        Dim oldculture As System.Globalization.CultureInfo

        'choose type of output
        If inlist.Items.Count < 5 Then
            Exit Sub
        End If

        If frmt = "TEXT" Then
            Call WriteFileList(LocalDataPath & "TEMPBOM-" & Trim(Str(fileno)) & ".TXT", inlist, False)
            Call ViewFile(LocalDataPath & "TEMPBOM-" & Trim(Str(fileno)) & ".TXT", "")
            Exit Sub

        End If
        If System.IO.File.Exists(LocalDataPath & "TEMPBOM-" & Trim(Str(fileno)) & ".XLS") Then
            Kill(LocalDataPath & "TEMPBOM-" & Trim(Str(fileno)) & ".XLS")
        End If
        isexcel = False
        oldculture = System.Threading.Thread.CurrentThread.CurrentCulture
        Try
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
            ' The thread culture is switched to en-US for the automation calls and is restored in
            ' Finally on both the success and failure paths.
            System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo("en-US")
            appexcel = CreateObject("excel.application")
            'is Excel at least Rev 2000
            If Val(appexcel.Version) < 9 Then
                MsgBox("Report only works with Excel versions 2000 or later.  Tab-delimeted file written to: " & LocalDataPath & "TEMPBOM-" & Trim(Str(fileno)) & ".TDF")
                Call WriteFileList(LocalDataPath & "TEMPBOM-" & Trim(Str(fileno)) & ".TDF", inlist, False)
                Exit Try
            End If
            ExcelWkBk = appexcel.Workbooks.Add
            xlWkSht = appexcel.Worksheets(1)
            For i = 0 To inlist.Items.Count - 1
                For j = 1 To 10
                    ' Row i+1 holds item i, with one cell for each of the line arguments 1 to 10;
                    ' Chr(j + ECO_NOTIFS) gives the column letter.
                    xlWkSht.Range(Chr(j + ECO_NOTIFS) & Trim(Str(i + 1))).Value = GetLineArg(inlist.Items(i), j)
                Next j
            Next i
            If Val(appexcel.Version) > 11 Then 'Excel2007 droped xls
                xlWkSht.SaveAs(LocalDataPath & "TEMPBOM-" & Trim(Str(fileno)) & ".XLS", 56)
            Else
                xlWkSht.saveas(LocalDataPath & "TEMPBOM-" & Trim(Str(fileno)) & ".XLS")
            End If
            isexcel = True
        Catch exp As Exception
            If InStr(exp.Message, "0x800A03EC") = 0 Then
                MsgBox(exp.Message)
            End If
        Finally
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            ' On success the workbook is closed and Excel quit before the user is offered the
            ' saved file.
            If isexcel = True Then
                ExcelWkBk.Close()
                appexcel.Caption = "PDMLynx Export" & TimeOfDay
                appexcel.Quit()
                System.Threading.Thread.CurrentThread.CurrentCulture = oldculture
                If System.IO.File.Exists(LocalDataPath & "TEMPBOM-" & Trim(Str(fileno)) & ".XLS") Then
                    response = MsgBox("Open report?", MsgBoxStyle.YesNo)
                    If response = MsgBoxResult.Yes Then
                        Call LaunchFile(LocalDataPath & "TEMPBOM-" & Trim(Str(fileno)) & ".XLS")
                    End If
                End If
            Else
                If Not ExcelWkBk Is Nothing Then
                    ExcelWkBk.Close()
                End If
                If Not appexcel Is Nothing Then
                    appexcel.Quit()
                End If
                System.Threading.Thread.CurrentThread.CurrentCulture = oldculture
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Opens tfile in the program named by the Viewer registry value, storing DEFAULTVIEWER there
    ''' first when that value is empty. With a search text, only the lines containing it, compared
    ''' in upper case, are written to TMP.TXT, and that file is opened instead; those lines are kept
    ''' upper-cased.
    ''' </summary>
    Public Sub ViewFile(ByRef tfile As String, ByRef insrch As String)
        On Error Resume Next
        Dim srch, retval As String
        Dim temp, tstring As String
        Dim i As Integer
        Dim cmdstring As String
        srch = Trim(UCase(insrch))

        tstring = "HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia"
        temp = "Viewer"
        'see is null... then set
        retval = ADVAPI32.RegGetValue(tstring, temp)
        If retval = "" Then
            temp = "HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia"
            tstring = "Viewer"
            Call ADVAPI32.RegSetValue(temp, tstring, DEFAULTVIEWER)
            retval = DEFAULTVIEWER
        End If
        If srch = "" Then
            cmdstring = QT & retval & QT & " " & QT & tfile & QT

        Else
            'pattern search
            frmNull.lstTemp.Items.Clear()
            Call LoadfiletoList(tfile, frmNull.lstFile)

            For i = 0 To frmNull.lstFile.Items.Count - 1
                temp = UCase(frmNull.lstFile.Items(i).ToString)
                If InStr(temp, srch) > 0 Then
                    frmNull.lstTemp.Items.Add(temp)
                End If
            Next i
            Call WriteFileList(LocalDataPath & "TMP.TXT", frmNull.lstTemp, False)

            cmdstring = QT & retval & QT & " " & QT & LocalDataPath & "TMP.TXT" & QT

        End If
        Call Shell(cmdstring, 1)
    End Sub

    ''' <summary>
    ''' Clears the viewer form's file label, copies every item of inlist into its list, and shows it
    ''' with ViewHead as the title.
    ''' </summary>
    Public Sub ListtoTextViewer(ByRef inlist As System.Windows.Forms.ListBox, ByRef ViewHead As String)
        On Error Resume Next
        Dim i As Integer

        frmViewer.lblfile.Text = ""
        frmViewer.lstView.Items.Clear()
        For i = 0 To inlist.Items.Count - 1
            frmViewer.lstView.Items.Add(inlist.Items(i))
        Next i
        frmViewer.Text = ViewHead
        frmViewer.Show()
    End Sub
    ''' <summary>
    ''' Only sets the viewer form's file label and title and shows the form; its list is not filled
    ''' here.
    ''' </summary>
    Public Sub FiletoTextViewer(ByRef infile As String, ByRef ViewHead As String)
        On Error Resume Next
        frmViewer.lblfile.Text = infile
        frmViewer.Text = ViewHead
        frmViewer.Show()
    End Sub
End Module
