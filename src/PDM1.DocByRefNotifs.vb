Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.Win32
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Environment

Module PDM1
    '-----------------------------------------------------------------
    '  PROGRAM TO MANAGE WELDMENT DRAWINGS UNDER REVISION CONTROL
    '-----------------------------------------------------------------
    '----Constants----
    Public Const InitCode As String = "903592744315" 'flags to run code to init doc file and execute code to reset admin password 
    Public Const DocByRefFile As String = "byref.dat"
    Public Const CategoryPath As String = "CONFIG\Categories\"
    Public Const LoginPath As String = "CONFIG\logins\"
    Public Const NotifPath As String = "CONFIG\notifs\"
    '----Global vars----
    Public NumberOfDocuments As Short       'number of documents
    Public macident As String
    ''' <summary>
    ''' Paths are built by plain concatenation, so this value must end with a backslash; for example
    ''' D:\PDM\ gives D:\PDM\CONFIG\logins\.
    ''' </summary>
    Public DBPath As String                     'drive and path where data files are stored
    Public level As Integer                     'security level
    Public UserName As String                   'login name
    '-----------------------------------------------------------------
    Public Sub RemoveSelectedListboxItems(ByVal inlist As ListBox)
        On Error Resume Next
        ' SelectedItem is the first selected item, so items are removed one at a time until no
        ' selection remains.
        Do While inlist.SelectedItems.Count > 0
            inlist.Items.Remove(inlist.SelectedItem)
        Loop
    End Sub
    '-----------------------------------------------------------------
    Public Sub CopyKey(ByVal parentKey As RegistryKey, ByVal keyNameToCopy As String, ByVal NewKeyName As String)
        Dim destinationKey As RegistryKey, sourceKey As RegistryKey
        'Create a new subkey
        destinationKey = parentKey.CreateSubKey(NewKeyName)
        ' The destination is created before the source is opened, so a missing source key leaves a
        ' new empty key behind and then raises an error in RecurseCopyKey. parentKey must be open
        ' for writing.
        sourceKey = parentKey.OpenSubKey(keyNameToCopy)
        RecurseCopyKey(sourceKey, destinationKey)
        sourceKey.Close()
        destinationKey.Close()
    End Sub
    '-----------------------------------------------------------------
    Private Sub RecurseCopyKey(ByVal sourceKey As RegistryKey, ByVal destinationKey As RegistryKey)
        Dim valueNames As String(), subkeyNames As String()
        Dim sourceSubkey As RegistryKey, destSubkey As RegistryKey
        Dim i As Integer, item As String
        Dim objvalue As Object
        Dim valueKind As RegistryValueKind

        ' First copy the values in this level:
        'Get all the value names
        valueNames = sourceKey.GetValueNames()
        For i = 0 To valueNames.Length - 1
            item = valueNames(i)
            ' GetValue without options returns ExpandString values with environment variables
            ' already expanded, so the copy holds the expanded text under the ExpandString kind.
            objvalue = sourceKey.GetValue(item)
            valueKind = sourceKey.GetValueKind(item)
            ' Passing the kind keeps DWORD, binary and multi-string values in their original type.
            destinationKey.SetValue(item, objvalue, valueKind)
        Next

        ' For each subkey, create a new subkey in  
        ' destinationKey, and copy its contents from sourceKey.
        subkeyNames = sourceKey.GetSubKeyNames()
        For i = 0 To subkeyNames.Length - 1
            item = subkeyNames(i)
            sourceSubkey = sourceKey.OpenSubKey(item)
            ' CreateSubKey also opens an existing key, so copying onto an existing tree overwrites
            ' matching values and keeps extra ones.
            destSubkey = destinationKey.CreateSubKey(item)
            ' Copy the next level of subkeys.
            RecurseCopyKey(sourceSubkey, destSubkey)
            sourceSubkey.Close()
            destSubkey.Close()
        Next
    End Sub
    '-----------------------------------------------------------------
    Public Sub RemoveUserRecord()
        Dim tident As String, tline As String
        On Error Resume Next
        If File.Exists(DBPath & LoginPath & UserName & ".DAT") = True Then
            tline = getfirstline(DBPath & LoginPath & UserName & ".DAT")
            tident = GetLineArg(tline, 1)
            ' The record is deleted only when field 1 of its first line equals macident; otherwise
            ' the file stays.
            If tident = macident Then
                DeleteFile((DBPath & LoginPath & UserName & ".DAT"), False)
            End If
        End If

    End Sub
    '-----------------------------------------------------------------
    Public Sub MakeNewFilecvt1File(ByVal datapath As String)
        Const STemp As String = "CONFIG\filecvt1.dat"
        ' Written once; an existing file is left as it is, whatever it holds.
        If Not File.Exists(datapath & STemp) Then       'if file does not exist early.....
            WriteFileLine((datapath & STemp), "1/1/2013, convert BOM, Part, Notification, and Log files to Unicode encoding.", False)
            WriteFileLine((datapath & STemp), "1/1/2013, 'INACTIVE' added to status list", True)
            WriteFileLine((datapath & STemp), "1/1/2013, Password files converted to unicode", True)
            WriteFileLine((datapath & STemp), "1/1/2013, Notification files updated", True)

        End If
    End Sub
    '-----------------------------------------------------------------
    Public Sub elevateprocess(ByVal tstr As String)
        Dim Info As ProcessStartInfo, resp As MsgBoxResult
        On Error Resume Next
        'confirm action
        resp = MsgBox(tstr, MsgBoxStyle.YesNoCancel)

        ' No and Cancel both leave the current instance running unchanged.
        If resp = MsgBoxResult.Yes Then       'is user confirms running as admin......
            Info = New ProcessStartInfo
            Info.WindowStyle = ProcessWindowStyle.Normal    'show the command window
            Info.UseShellExecute = True
            Info.FileName = My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & ".EXE"
            Info.WorkingDirectory = My.Application.Info.DirectoryPath
            ' The runas verb only takes effect with UseShellExecute set to True, as it is above.
            Info.Verb = "runas" 'forces UAC interacion with the user
            ' InitCode goes to the new instance as its command line argument.
            Info.Arguments = InitCode
            ' End runs only when Process.Start succeeds; an error, for example when the UAC
            ' prompt is declined, leaves this instance running.
            Err.Clear()
            Process.Start(Info)         'start the process with elevated rights
            If Err.Number <> 0 Then Exit Sub
            End     'end the app
        End If
    End Sub
    '-----------------------------------------------------------------
    Public Function FolderHasUserModifyRights(ByVal tpath As String) As Boolean
        ' Starts True and is set False only after the rule scan completes, so an exception such as
        ' a missing folder or a denied read of the ACL returns True.
        Dim modi As Boolean = True
        Dim dirInfo As IO.DirectoryInfo
        Dim dirSecurity As Security.AccessControl.DirectorySecurity
        Dim rules As System.Security.AccessControl.FileSystemAccessRule
        Try
            dirInfo = New IO.DirectoryInfo(tpath)
            dirSecurity = dirInfo.GetAccessControl()

            For Each rules In dirInfo.GetAccessControl(Security.AccessControl.AccessControlSections.Access).GetAccessRules(True, True, GetType(System.Security.Principal.NTAccount))
                ' Exit Try skips the line that sets modi to False. True therefore means a rule for
                ' BUILTIN\Users whose rights text contains Modify was found among the explicit and
                ' inherited rules.
                If rules.IdentityReference.ToString = "BUILTIN\Users" And InStr(rules.FileSystemRights.ToString, "Modify") > 0 Then Exit Try
            Next
            modi = False
        Catch ex As Exception
        End Try
        Return modi
    End Function
    '-----------------------------------------------------------------
    Public Function IsFileUnicode(ByVal tfile As String) As Boolean
        Dim fstream As System.IO.FileStream
        ' Declares five bytes, indexes 0 to 4. Only the first four are read, and a file shorter
        ' than that leaves the rest zero.
        Dim bytes(4) As Byte
        On Error Resume Next
        IsFileUnicode = False
        If File.Exists(tfile) Then
            fstream = New System.IO.FileStream(tfile, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            If fstream.CanSeek Then
                fstream.Read(bytes, 0, 4)
                ' Recognised byte order marks: UTF-8 EF BB BF, UTF-16 little endian FF FE, UTF-16
                ' big endian FE FF, UTF-32 big endian 00 00 FE FF. UTF-32 little endian FF FE 00
                ' 00 is caught by the FF FE test.
                If (bytes(0) = &HEF And bytes(1) = &HBB And bytes(2) = &HBF) Or (bytes(0) = &HFF And bytes(1) = &HFE) Or (bytes(0) = &HFE And bytes(1) = &HFF) Or (bytes(0) = 0 And bytes(1) = 0 And bytes(2) = &HFE And bytes(3) = &HFF) Then
                    IsFileUnicode = True
                End If
            End If
            fstream.Close()
        End If
    End Function
    '-----------------------------------------------------------------
    Public Sub UpdateDocByRefArrays()
        Dim i As Integer, j As Integer, k As Integer, tfile As String
        On Error Resume Next
        'updates the doc array containing cross referenced docs if the byref.dat file is changed
        For i = 0 To NumberOfDocuments - 1
            For j = 0 To 1
                If doc(i, j, 3) <> "" Then
                    'if document path exists.....
                    tfile = DBPath & doc(i, j, 3)
                    If Directory.Exists(tfile) Then
                        'check for byref.dat file and if this count = 0 update list of referencing documents
                        tfile = tfile & DocByRefFile
                        If File.Exists(tfile) Then
                            ' Item 0 of each list holds the byref file's modified date and the
                            ' entries start at item 1, so a count below 2 means nothing has been
                            ' loaded yet and the file is read in full.
                            If docbyref(i, j).Count < 2 Then  'if no entries then byref file has not been decoded yet
                                docbyref(i, j).Clear()
                                LoadfiletoList(tfile, frmNull.lstFile)
                                docbyref(i, j).Add(GetFileDateModified(tfile))
                                For k = 0 To frmNull.lstFile.Items.Count - 1
                                    docbyref(i, j).Add(frmNull.lstFile.Items(k))
                                Next
                            Else
                                'check the date modified
                                If docbyref(i, j).Item(0).ToString() <> GetFileDateModified(tfile) Then
                                    'if modifed dates do not match, then re-load the list
                                    docbyref(i, j).Clear()
                                    LoadfiletoList(tfile, frmNull.lstFile)
                                    docbyref(i, j).Add(GetFileDateModified(tfile))
                                    For k = 0 To frmNull.lstFile.Items.Count - 1
                                        docbyref(i, j).Add(frmNull.lstFile.Items(k))
                                    Next
                                End If
                            End If
                        Else
                            docbyref(i, j).Clear()
                        End If
                    Else
                        docbyref(i, j).Clear()
                    End If
                Else
                    docbyref(i, j).Clear()
                End If
            Next
        Next
    End Sub
    '-----------------------------------------------------------------
    Public Sub AddToDocByRefArray(ByVal tindex As Short, ByVal tapp As Integer, ByVal tKey As String, ByVal tfile As String)
        'writes gathered refdoc info to frmEditDoc.grideditcol3 listB and appends disk to byref file and updates ArrayLists
        Dim i As Integer, tline As String, tdocfile As String, resp As MsgBoxResult, tpn As String
        On Error Resume Next
        'add entries if not found,  
        Cursor.Current = Cursors.WaitCursor
        ' DoEvents lets the wait cursor appear before the work below.
        Application.DoEvents()
        'first check to see if otherother application is already referencing this file
        tline = ScanForRefDoc(tindex, tapp, tfile, docbyref(tindex, tapp))
        'if the drawing is already being referenced, tline will contain the reference
        If tline <> "" Then
            ' Only Yes continues; No and Cancel both leave the byref file and list unchanged.
            resp = MsgBox("WARNING - Document is already referenced by P/N '" & tline & "'.  Continue and create duplicate reference to document with current P/N?", MsgBoxStyle.YesNoCancel)
            If resp <> MsgBoxResult.Yes Then
                MsgBox("Document has not been referenced.")
                Exit Sub        'user has canceled
            End If
        End If
        tpn = ConverToDocPN(tKey)
        tdocfile = DBPath & doc(tindex, tapp, 3) & DocByRefFile
        If docbyref(tindex, tapp).Count = 0 Then    'arraylist not populated yet
            ' Placeholder for the date slot, so the first entry lands at index 1; it is
            ' overwritten with the real date once the file has been written.
            docbyref(tindex, tapp).Add(" ")             'first entry is always date modified
            docbyref(tindex, tapp).Add(tpn & TB & Trim(UCase(tfile)))
            WriteFileLine(tdocfile, (tpn & TB & Trim(UCase(tfile))), True)
        Else    'arraylist populated and file is opened and decoded so see if alement number is in the arraylist
            'check if part number is in the arraylist
            For i = 1 To docbyref(tindex, tapp).Count - 1
                tline = docbyref(tindex, tapp).Item(i).ToString
                If GetLineArg(tline, 1) = tpn Then Exit For
            Next
            ' A VB For loop that ends without Exit For leaves i one past its last value, which
            ' here equals Count, so i >= Count means tpn was not found. With only the date slot
            ' present (Count 1) the body never runs and i is 1.
            If i >= docbyref(tindex, tapp).Count Then   'if i is equal or greater than the count, then lst is not in that list
                docbyref(tindex, tapp).Add((tpn & TB & Trim(UCase(tfile))))
                WriteFileLine(tdocfile, (tpn & TB & Trim(UCase(tfile))), True)
            Else
                'the part number is in the file already, remove then append it to the end of the file
                docbyref(tindex, tapp).Item(i) = (tpn & TB & Trim(UCase(tfile)))
                ' frmNull.lstFile is scratch space shared with the other routines in this module;
                ' it is cleared here before being refilled.
                frmNull.lstFile.Items.Clear()
                For i = 1 To docbyref(tindex, tapp).Count - 1
                    frmNull.lstFile.Items.Add(docbyref(tindex, tapp).Item(i))
                Next
                ' The matching entry is replaced where it stands, and the whole file is rewritten
                ' from items 1 onward, so the date in item 0 never reaches the file.
                WriteFileList(tdocfile, frmNull.lstFile, False)
            End If
        End If
        ' Storing the date after the write keeps UpdateDocByRefArrays from seeing a changed file
        ' and reloading a list that is already current.
        docbyref(tindex, tapp).Item(0) = GetFileDateModified(tdocfile)       'update last date modified
        Cursor.Current = Cursors.Default
    End Sub
    '-----------------------------------------------------------------
    Public Sub RemoveFromDocByRefArray(ByVal tindex As Short, ByVal tapp As Short, ByVal tKey As String)

        Dim i As Integer, tpn As String, tdocfile As String, tline As String
        Dim taline As Short

        On Error Resume Next

        tpn = ConverToDocPN(tKey)

        tdocfile = DBPath & doc(tindex, tapp, 3) & DocByRefFile

        If Not File.Exists(tdocfile) Then               'is byref file does not exist
            docbyref(tindex, tapp).Clear()              'then clear the list 
            Exit Sub
        End If

        LoadfiletoListTrim(tdocfile, frmNull.lstFile)
        ' A byref file with no lines is deleted and its list emptied rather than kept as an empty
        ' file.
        If frmNull.lstFile.Items.Count = 0 Then         'else, clear byref file
            File.Delete(tdocfile)
            docbyref(tindex, tapp).Clear()
            Exit Sub
        End If
        'remove item from lstfile which is decoded copy of byref file
        Cursor.Current = Cursors.WaitCursor
        Application.DoEvents()
        ' Exit Do stops after the first line whose field 1 equals tpn, so only one matching line
        ' is removed per call. When nothing matches, the For leaves i equal to Count and the Do
        ' ends after one pass.
        Do
            For i = 0 To frmNull.lstFile.Items.Count - 1
                tline = frmNull.lstFile.Items(i).ToString
                taline = 1
                If GetLineArg(tline, taline) = tpn Then       'if drawing pn is found in the lines PN............
                    frmNull.lstFile.Items.RemoveAt((i))             'then remove it
                    WriteFileList(tdocfile, frmNull.lstFile, False)                 'and re-write the file with one less drawing entry
                    Exit Do
                End If
            Next
        Loop While i < frmNull.lstFile.Items.Count
        If frmNull.lstFile.Items.Count = 0 Then         'now if there are no more entries in the list.....
            File.Delete(tdocfile)                       'then delete the byref file
        End If
        'and then remove from arraylist
        Do
            ' Starts at 1 so the date in item 0 is never compared or removed.
            For i = 1 To docbyref(tindex, tapp).Count - 1
                tline = docbyref(tindex, tapp).Item(i).ToString
                taline = 1
                If GetLineArg(tline, taline) = tpn Then       'if drawing pn is found in the lines PN............
                    docbyref(tindex, tapp).RemoveAt((i))            'then remove it
                    Exit Do
                End If
            Next
        Loop While i < docbyref(tindex, tapp).Count
        docbyref(tindex, tapp).Item(0) = GetFileDateModified(tdocfile)
        Cursor.Current = Cursors.Default

    End Sub
    '-----------------------------------------------------------------
    Public Function ScanForRefDoc(ByVal tindex As Short, ByVal tapp As Integer, ByVal tfile As String, ByVal reflist As ArrayList) As String
        'scans arraylist for tdoc and returns the pn if it is there...otherwise returns nothing
        Dim tpn As String
        Dim item As Object
        Dim tline As String

        On Error Resume Next
        ScanForRefDoc = ""
        tpn = UCase(tfile)
        For Each item In reflist
            tline = item
            If InStr(tline, TB & tpn) > 0 Then
                tpn = ConverDocToPN(GetLineArg(tline, 1))
                ScanForRefDoc = DisplayPN(tpn)
                Exit Function
            End If
        Next
    End Function
    '-----------------------------------------------------------------
    Public Function LoadCategoryPNstoList(ByRef incat As String, ByRef inctl As System.Windows.Forms.ListBox) As Boolean
        Dim i As Integer
        Dim tline As String, tfile As String
        Dim tianum As Short

        On Error Resume Next
        ' Stays False only when the category file is missing.
        LoadCategoryPNstoList = False
        If Not File.Exists(DBPath & CategoryPath & incat & ".TXT") Then
            Exit Function
        End If
        LoadfiletoList((DBPath & CategoryPath & incat & ".TXT"), frmNull.lstCatPNs)
        'first check if this list has lines with "prefix" in it
        'if it does, and user is allowed view only access, then jump to the first occurrence of that line and display only the first part of that.
        If IsUserAllowed(LIMITED_ACCESS) = True Then     'if user access allowed......
            For i = 0 To frmNull.lstCatPNs.Items.Count - 1           'step throught this categories' pns
                tline = frmNull.lstCatPNs.Items(i).ToString
                'first check if this is a comment line being passed to the next category, by the # in field 3
                tianum = 1      'check the first field for the prefix identifier
                If GetLineArg(tline, tianum) <> "PREFIX:" Then  'if not a prefix line then...
                    tianum = 2      'field 2 contains the L which is not used in assemblies
                    If GetLineArg(tline, tianum) <> "L" Then
                        'if not "L" indicating a local file, then...
                        inctl.Items.Add(ConverDocToPN(GetLineArg(tline, 1)))
                    End If
                Else    'PREFIX found.....
                    'read in the PNs from the file masked by the prefix 
                    tianum = 2
                    tfile = GetLineArg(tline, tianum)
                    LoadPartfileAppend(tfile, inctl, True)

                    ' True here and after a full load alike, so the result tells only that the
                    ' category file existed.
                    LoadCategoryPNstoList = True    'exit and tell 
                    Exit Function
                End If
            Next
        Else    'if user has full rights
            For i = 0 To frmNull.lstCatPNs.Items.Count - 1
                tline = frmNull.lstCatPNs.Items(i).ToString
                tianum = 1      'check the first field for the prefix identifier
                If GetLineArg(tline, tianum) <> "PREFIX:" Then  'if not a prefix line then...
                    inctl.Items.Add(ConverDocToPN(GetLineArg(tline, 1)))
                Else    'PREFIX found.....
                    tianum = 2
                    tfile = GetLineArg(tline, tianum)
                    LoadPartfileAppend(tfile, inctl, True)
                    LoadCategoryPNstoList = True        'tell calling rnm that we are in a prefix
                    Exit Function
                End If
            Next
        End If

        LoadCategoryPNstoList = True                    'we have completed loading without prefix masked entries

    End Function
    '-----------------------------------------------------------------
    Public Function GetAssociatedProgram(ByVal FileExtension As String) As String
        'this routine fetches the program associated with a file extension
        Dim TempValue As String
        Dim TempKey As RegistryKey
        Dim Classkey As RegistryKey
        Dim TempValues As String()

        TempKey = Registry.ClassesRoot
        Classkey = Registry.ClassesRoot

        Try
            ' An empty extension makes Substring throw. A missing key makes OpenSubKey return
            ' Nothing, so the next call throws. Both end in the Catch and return an empty string.
            If FileExtension.Substring(0, 1) <> "." Then FileExtension = "." & FileExtension
            TempKey = TempKey.OpenSubKey(FileExtension.Trim())
            ' The default value of the extension key is the class name whose shell\open\command
            ' holds the command line.
            TempValue = TempKey.GetValue("")
            Classkey = Classkey.OpenSubKey(TempValue & "\shell\open\command")
            ' Splitting on the double quote handles both forms. "C:\App\a.exe" "%1" gives an empty
            ' element 0, so element 1, C:\App\a.exe, is used. An unquoted C:\App\a.exe %1 is one
            ' element and leaves C:\App\a.exe with a trailing space once %1 is removed.
            TempValues = Split(Classkey.GetValue(vbNullString), """")

            If TempValues(0).Trim().Length > 0 Then
                GetAssociatedProgram = TempValues(0).Replace("%1", "")
            Else
                GetAssociatedProgram = TempValues(1).Replace("%1", "")
            End If
        Catch
            GetAssociatedProgram = ""

        Finally
            If TempKey IsNot Nothing AndAlso TempKey IsNot Registry.ClassesRoot Then TempKey.Close()
            If Classkey IsNot Nothing AndAlso Classkey IsNot Registry.ClassesRoot Then Classkey.Close()
        End Try

    End Function
    '-----------------------------------------------------------------
    Public Function GridLineToString(ByVal inrow As System.Windows.Forms.DataGridViewRow) As String
        'returns the contents of the current grid row
        Dim i As Integer
        Dim tstr As Object

        On Error Resume Next
        GridLineToString = ""
        For i = 0 To inrow.Cells.Count - 1 Step 1
            ' A cell with no value adds no field, so the fields after it shift one place left in
            ' the result.
            If Not (inrow.Cells(i).Value Is Nothing) Then
                tstr = (CStr(inrow.Cells(i).Value))
                GridLineToString = GridLineToString & tstr & TB
            End If
        Next i
        ' When no cell has a value, Len is 0, Left raises an error that is ignored, and the result
        ' stays empty.
        GridLineToString = Left(GridLineToString, Len(GridLineToString) - 1)
    End Function
    '-----------------------------------------------------------------
    Public Sub LoadNotifFile(ByVal tnotfile As String, ByVal inlst As ListBox)
        'loads and converts to P/N with commas
        Dim i As Integer
        Dim tpn As String

        On Error Resume Next
        LoadfiletoList(DBPath & NotifPath & tnotfile & ".DAT", inlst)
        'convert PN in each line to pn with commas
        For i = 0 To inlst.Items.Count - 1
            tpn = GetLineArg(inlst.Items(i).ToString, 2)
            If tpn <> "" Then tpn = ConverDocToPN(tpn)
            ' Field 2 is replaced only when the converted value passes IsPN; an empty field stays
            ' empty.
            If IsPN(tpn) = True Then
                inlst.Items(i) = ReplaceLineArg(inlst.Items(i).ToString, 2, tpn)
            End If
        Next i

    End Sub
    '-----------------------------------------------------------------
    Public Sub WriteNotifFile(ByVal tnotfile As String, ByVal inlst As ListBox, ByVal tapp As Boolean)
        'converts P/Ns to document P/Ns and writes the list
        Dim i As Integer
        Dim tpn As String, tline As String

        On Error Resume Next
        'convert PN in each line to document pn
        For i = 0 To inlst.Items.Count - 1
            tpn = GetLineArg(inlst.Items(i).ToString, 2)
            If IsPN(tpn) = True Then
                tpn = ConverToDocPN(tpn)
                ' Items are changed in place, so after this call the caller's list holds document
                ' P/Ns rather than the display form.
                inlst.Items(i) = ReplaceLineArg(inlst.Items(i).ToString, 2, tpn)
            End If
        Next i
        tline = DBPath & NotifPath & tnotfile & ".DAT"
        WriteFileList(tline, inlst, tapp)
    End Sub
    '-----------------------------------------------------------------
    Public Sub WriteNotifLine(ByVal tnotfile As String, ByVal inline As String, ByVal tapp As Boolean)
        'converts the P/N to a document P/N and writes the line
        Dim tpn As String, tline As String

        On Error Resume Next
        'convert PN in a line to pn with underbars
        tline = inline
        tpn = GetLineArg(tline, 2)
        If IsPN(tpn) = True Then
            tpn = ConverToDocPN(tpn)
            tline = ReplaceLineArg(tline, 2, tpn)
        End If
        WriteFileLine(DBPath & NotifPath & tnotfile & ".DAT", tline, tapp)
    End Sub
    '-----------------------------------------------------------------
    Public Function CheckAllPaths(ByVal inexec As String) As String
        'this scans thgrough al the paths in the system
        'returns full exec name if found
        'returns empty if not found
        Dim tpaths As String() = Split(System.Environment.GetEnvironmentVariable("PATH"), ";")
        Dim tpath As String

        On Error Resume Next
        CheckAllPaths = ""
        If inexec = "" Then Exit Function
        For Each tpath In tpaths
            ' The first PATH entry holding the file wins, so PATH order decides which copy is
            ' returned.
            If File.Exists(tpath & "\" & inexec) = True Then
                CheckAllPaths = tpath & "\" & inexec
                Exit Function
            End If
        Next

    End Function
    '-----------------------------------------------------------------
    Public Function CheckForNotifandConfirmDel(ByVal ntffile As String, ByVal inline As String, ByVal remsilently As Boolean, ByVal resptxt As String) As Boolean
        'scans an open notification file looking for presence of a specific part number
        'asks with msgbox for user to confirm that the part being passed is to be removed from the notification
        'if the item has been found AND user has confirmed the removal....
        ' a) returns false when the part number has not been found OR...
        ' b) true when the part number has been found and the user confirmed its deletion
        Dim i As Integer, resp As MsgBoxResult, tline As String

        ' Also returned when the notification file does not exist.
        CheckForNotifandConfirmDel = True                       'set to true by default

        If Not File.Exists(DBPath & NotifPath & ntffile & ".DAT") Then
            Exit Function
        End If
        LoadNotifFile(ntffile, frmNull.lstFile)
        For i = 0 To frmNull.lstFile.Items.Count - 1
            tline = frmNull.lstFile.Items(i).ToString
            ' Matches when either line contains the other, ignoring case. Only the first match is
            ' offered, and the loop ends there even if the user answers No.
            If InStr(UCase(tline), UCase(inline)) > 0 Or InStr(UCase(inline), UCase(tline)) > 0 Then
                If remsilently = False Then
                    resp = MsgBox("Remove " & GetLineArg(inline, 1) & " notification for '" & resptxt & "' now?", MsgBoxStyle.YesNo)
                Else
                    resp = MsgBoxResult.Yes
                End If
                If resp = MsgBoxResult.Yes Then RemoveNotification3(ntffile, tline, remsilently)
                Exit For
            End If
        Next

        'following code tests the passed parameter, and returns false if it is NOT found in the notif file
        'this is done to force update of the notifier if there is no signing entry in the current notif file
        'if the passed line does NOT match a line in the grid, then return false
        For i = 0 To frmPDM.GridNotif.Rows.Count - 1
            If inline = GridLineToString((frmPDM.GridNotif.Rows(i))) Then Exit For
        Next
        ' The For leaves i equal to Rows.Count only when no row matched; an empty grid also
        ' returns False.
        If i = frmPDM.GridNotif.Rows.Count Then CheckForNotifandConfirmDel = False

    End Function
    '-----------------------------------------------------------------
    Public Function IsUserAllowed(ByVal inlevel As Integer) As Boolean
        On Error Resume Next
        IsUserAllowed = False
        ' Every bit of inlevel must be set in level. With level 32769, IsUserAllowed(32768) is
        ' True and IsUserAllowed(32770) is False; an inlevel of 0 is always allowed.
        If (level And inlevel) = inlevel Then IsUserAllowed = True
    End Function
    '-----------------------------------------------------------------
End Module
