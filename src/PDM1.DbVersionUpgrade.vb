Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Partial Module PDM1

    '******************************************************
    'PDM1 Module contains common variables and methods
    'used throughout the PDM application.
    '******************************************************

    Public Structure PARTATTRIB
        Dim pn As String
        Dim desc As String
        Dim note As String
        Dim uom As String
        Dim crit As Boolean
        Dim MPLindex As Short
        Dim status As String
        Dim statby As String
        Dim srccode As String
        Dim compcode As String
    End Structure



    Public Sub RefreshCategoryPN(ByVal tkey As String)
        'called after each update to make sure the treeview is the latest collapsed/expanded state for each document
        On Error Resume Next
        Dim I As Integer
        Dim J As Integer
        Dim K As Integer
        Dim tstr As String
        Dim Tree() As System.Windows.Forms.TreeNode
        Dim TLine As String
        Dim TexpCat As String
        Dim TClist As String
        Dim TFlist As String
        Dim TclickDoc As String

        'check if the category is expanded or not
        TClist = DBPath & "CONFIG\CAT.CFG"
        LoadfiletoList(TClist, frmNull.lstCats)
        For I = 0 To frmNull.lstCats.Items.Count - 1
            TLine = frmNull.lstCats.Items(I).ToString
            TexpCat = GetLineArg(TLine, 1)
            TFlist = DBPath & CategoryPath & TexpCat & ".TXT"
            LoadfiletoList(TFlist, frmNull.lstFile)
            For J = 0 To frmNull.lstFile.Items.Count - 1
                tstr = frmNull.lstFile.Items(J).ToString
                If tkey = ConverDocToPN(GetLineArg(tstr, 1)) Then
                    Tree = frmDocs.TreeView1.Nodes.Find(TexpCat, True)
                    If Tree(0).IsExpanded Then
                        ADVAPI32.RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "MPLdate", "0")
                        ' Collapsing and then expanding raises the tree's collapse and expand
                        ' events again, so the category's children are rebuilt after the update.
                        Tree(0).Collapse()
                        Tree(0).Expand()


                        'now see if the document is expanded or collapsed
                        Tree = frmDocs.TreeView1.Nodes.Find(CurrentCategory, True)
                        If Tree(0).IsExpanded Then
                            'means the expanded partnumbers are shown, collapse them one at a time and issue auto click event to restore
                            If InStr(CurrentDocTree, " > ") > 0 Then
                                TclickDoc = GetLeftOf(CurrentDocTree, " > ")
                            Else
                                TclickDoc = CurrentDocTree
                            End If
                            Tree = frmDocs.TreeView1.Nodes.Find(TclickDoc, True)
                            If Tree.Length > 0 Then
                                For K = 0 To Tree.Length - 1
                                    ' The same key can appear under several categories, so only
                                    ' nodes under CurrentCategory are replayed.
                                    If Tree(K).Parent.Text = CurrentCategory Then
                                        ' A node click followed by a left mouse-up replays the
                                        ' handlers that a real click would run.
                                        Call frmDocs.TreeView1_NodeClick(frmDocs.TreeView1, New TreeNodeMouseClickEventArgs(Tree(K), MouseButtons.None, 0, 0, 0))
                                        Call frmDocs.TreeView1_MouseUp(frmDocs.TreeView1, New System.Windows.Forms.MouseEventArgs(MouseButtons.Left, 0, 0, 0, 0))
                                    End If
                                Next
                            End If
                        End If
                    End If
                    ' This leaves only the document loop, so every category listing tkey still
                    ' gets its own refresh.
                    Exit For
                End If
            Next J
        Next I
    End Sub

    Public Function GetDBName(ByVal tpath As String) As String
        'returns the organization's name - the database name
        On Error Resume Next
        Dim tstr As String

        tstr = ""

        ' An empty string is returned when ORG.CFG cannot be loaded or has no "DB Name=" entry.
        If LoadfiletoList(tpath & "CONFIG\ORG.CFG", frmNull.lstFile) Then
            tstr = LoadStrParam("DB Name=", frmNull.lstFile)
        End If
        GetDBName = tstr
    End Function

    Public Sub UpgradeDatabaseVersionFromLocal(ByVal tfile As String, ByVal tpath As String)  'the updated file and the new database folder requested
        'checks if a file on the target database needs immediate updating due to current program version. If file date is older, update.
        On Error Resume Next
        Dim fdate2, fdate3 As Long
        Dim lfile As String
        Dim cfile As String


        cfile = tpath & ConfigCurrentPath & "pdmlynx.exe"
        If File.Exists(cfile) Then
            lfile = LocalAppPath & STARTEXEC
            fdate2 = GetFileDateUpdated(lfile)  'local machine date for program
            fdate3 = GetFileDateUpdated(cfile)    'target database date for program

            If fdate3 < fdate2 Then
                ' The old stub is copied to history before Kill, so the replaced version survives.
                ' Dates are compared as Long values from GetFileDateUpdated.
                FileCopy(tpath & ConfigCurrentPath & "pdmlynx.exe", tpath & ConfigHistoryPath & "pdmlynx.exe") 'put the out of date older file into history
                Kill(tpath & ConfigCurrentPath & "pdmlynx.exe")
                FileCopy(LocalAppPath & STARTEXEC, tpath & ConfigCurrentPath & "pdmlynx.exe")
            ElseIf fdate3 > fdate2 Then
                'this PDMLynx program needs to be updated before working with this database
                MsgBox("Chosen database uses a newer PDMLynx startup program version.  Restart PDMLynx to update workstation.")
                End
            Else
                'fdate2 = fdate3, do nothing for this file
            End If
        End If

        ' This also covers a database that had no stub at all when the date check above was made.
        If Not File.Exists(tpath & ConfigCurrentPath & "pdmlynx.exe") Then
            FileCopy(LocalAppPath & STARTEXEC, tpath & ConfigCurrentPath & "pdmlynx.exe")
        End If

        'checks for outdated  or assumed to be bad Vs.dll file and replaces if
        tfile = "Microsoft.VisualBasic.PowerPacks.Vs.dll" 'this is the one seemingly becoming corrupt

        If Dir$(LocalAppPath & tfile) <> "" Then
            lfile = System.Diagnostics.FileVersionInfo.GetVersionInfo( _
                    LocalAppPath & tfile).FileVersion.ToString
            ' Only a local major version 10 is pushed. A database copy is replaced only when its
            ' major version is 9, and any other version is left as it is.
            If GetLeftOf(lfile, ".") = "10" Then
                If Not File.Exists(tpath & ConfigCurrentPath & tfile) Then
                    FileCopy((LocalAppPath & tfile), (tpath & ConfigCurrentPath & tfile))
                Else
                    cfile = System.Diagnostics.FileVersionInfo.GetVersionInfo( _
                            tpath & ConfigCurrentPath & tfile).FileVersion.ToString
                    If GetLeftOf(cfile, ".") = "9" Then
                        Kill(tpath & ConfigCurrentPath & tfile)
                        FileCopy((LocalAppPath & tfile), (tpath & ConfigCurrentPath & tfile))
                    End If
                End If
            End If
        End If

    End Sub

    Public Function CompareVersions(ByVal inver1 As String, ByVal inver2 As String) As Integer
        'returns a positive number if inver1 is at a higher number than inver2
        On Error Resume Next
        ' Val reads only the leading digits of characters 6 to 8 of each name, so a file name is
        ' compared by those three characters alone. If they are "120" and "115", the result is 5;
        ' if they hold no leading digits, each side counts as 0.
        CompareVersions = CInt(Val(VB.Mid(inver1, 6, 3))) - CInt(Val(VB.Mid(inver2, 6, 3)))
    End Function


    Public Function GetCheckedOutDocs(ByVal tkey As String) As String
        'a string is passed back to the caller stating which document is checked out by whom
        On Error Resume Next
        Dim I As Integer
        Dim tstr As String

        GetCheckedOutDocs = ""
        For I = 0 To NumberOfDocuments - 1
            ' Only documents marked "A" or "B" are checked. Slots 0 and 1 of the second index are
            ' tried in that order, and the first hit returns the document name from field 2 plus
            ' TB plus the first field of the CIO entry. An empty string means nothing is checked
            ' out.
            If doc(I, 0, 0) = "A" Or doc(I, 0, 0) = "B" Then
                tstr = GetCIOname(tkey, I, 0, True)  'look for the partname only
                If Not tstr = "" Then
                    GetCheckedOutDocs = doc(I, 0, 2) & TB & GetLineArg(tstr, 1)
                    Exit Function
                End If
                tstr = GetCIOname(tkey, I, 1, True)  'look for the partname only
                If Not tstr = "" Then
                    GetCheckedOutDocs = doc(I, 1, 2) & TB & GetLineArg(tstr, 1)
                    Exit Function
                End If
            End If

        Next I
    End Function

    Public Function UserHasCIOdocs() As Boolean
        'returns is any docs are CIO to the user. Used to determine if can logout without consequences.
        On Error Resume Next
        On Error Resume Next
        Dim I As Integer

        UserHasCIOdocs = False
        'open the CIO Reg file for reading
        LoadfiletoList(DBPath & "CONFIG\CIOreg.dat", frmNull.lstCIO)
        For I = 0 To frmNull.lstCIO.Items.Count - 1
            ' Field 4 of each CIOreg line holds the user. The match is exact and case-sensitive.
            If UserName = GetLineArg(frmNull.lstCIO.Items(I).ToString, 4) Then   'user name
                UserHasCIOdocs = True
                Exit Function
            End If
        Next I
    End Function

    Public Function ChecktoUpdateDBfromLocal(ByVal tpath As String) As Boolean
        'called to verify the database is up to date for a newer local program. If older, will update the database from config\nvcurrent folder.
        On Error Resume Next
        Dim fdate2, fdate3 As Long
        Dim lfile, cfile As String
        Dim result As MsgBoxResult

        ChecktoUpdateDBfromLocal = False

        'first check on newer versions of the startup executable
        For Each cfile In My.Computer.FileSystem.GetFiles _
                (tpath & ConfigCurrentPath, FileIO.SearchOption.SearchTopLevelOnly, "RENNENIA*.EXE")
            For Each lfile In My.Computer.FileSystem.GetFiles _
                    (LocalAppPath, FileIO.SearchOption.SearchTopLevelOnly, "RENNENIA*.EXE")
                lfile = Trim(getfilefrompath(lfile))
                cfile = Trim(getfilefrompath(cfile))
                If CompareVersions(lfile, cfile) > 0 Then  'the local program is newer in version
                    result = MsgBox("Chosen database was for an older PDMLynx " _
                                    & "program file version '" & cfile _
                                    & "'.  It is recommended to update database to use the current program version, '" & lfile & "'.  " _
                                    & "Proceed with update?", MsgBoxStyle.YesNoCancel)
                    If result = MsgBoxResult.Yes Then 'update the database
                        FileCopy(tpath & ConfigCurrentPath & cfile, tpath & ConfigHistoryPath & cfile) 'put the out of date older file into history
                        Kill(tpath & ConfigCurrentPath & cfile)
                        ' The new file keeps the local name, which can differ from the archived
                        ' one, so the database ends up holding only the local version's name.
                        FileCopy(LocalAppPath & lfile, tpath & ConfigCurrentPath & lfile)
                    ElseIf result = MsgBoxResult.Cancel Then
                        ' Cancel returns False and skips every later step. No leaves the old
                        ' program in place but still goes on to the stub and file checks.
                        Exit Function
                    End If
                End If
                ' Both loops leave after their first file, so only the first RENNENIA*.EXE in each
                ' folder is ever compared.
                Exit For
            Next
            Exit For
        Next


        'now check the startup stub
        cfile = tpath & "CONFIG\NVCURRENT\pdmlynx.exe"

        If File.Exists(cfile) Then
            lfile = LocalAppPath & STARTEXEC
            fdate2 = GetFileDateUpdated(lfile)  'local machine date for program
            fdate3 = GetFileDateUpdated(cfile)  'target database date for program

            ' A newer stub on the database is left alone here. Only
            ' UpgradeDatabaseVersionFromLocal refuses to continue in that case.
            If fdate3 < fdate2 Then  'the local program is newer date in pdmlynx.exe
                FileCopy(tpath & "CONFIG\NVCURRENT\pdmlynx.exe", tpath & "CONFIG\NVHISTORY\pdmlynx.exe") 'put the out of date older file into history
                Kill(tpath & "CONFIG\NVCURRENT\pdmlynx.exe")
                FileCopy(LocalAppPath & STARTEXEC, tpath & "CONFIG\NVCURRENT\pdmlynx.exe")
            End If


        Else
            FileCopy(LocalAppPath & STARTEXEC, tpath & "CONFIG\NVCURRENT\pdmlynx.exe")
        End If


        'checks for outdated  or assumed to be bad Vs.dll file and replaces if
        lfile = "Microsoft.VisualBasic.PowerPacks.Vs.dll"
        If Not Dir$(LocalAppPath & lfile) = "" Then
            cfile = System.Diagnostics.FileVersionInfo.GetVersionInfo( _
                    LocalAppPath & lfile).FileVersion.ToString
            If GetLeftOf(cfile, ".") = "10" Then
                If Not File.Exists(tpath & ConfigCurrentPath & lfile) Then
                    FileCopy((LocalAppPath & lfile), (tpath & ConfigCurrentPath & lfile))
                Else
                    cfile = System.Diagnostics.FileVersionInfo.GetVersionInfo( _
                            tpath & ConfigCurrentPath & lfile).FileVersion.ToString
                    If GetLeftOf(cfile, ".") = "9" Then
                        Kill(tpath & ConfigCurrentPath & lfile)
                        FileCopy((LocalAppPath & lfile), (tpath & ConfigCurrentPath & lfile))
                    End If
                End If
            End If
        End If

        'copy in the files if they don't exist
        If Not File.Exists(tpath & "CONFIG\PCHECK2.PSW") Then
            ' These copies come from the currently open DBPath, so it must still point at the
            ' previous database when this is called.
            File.Copy(DBPath & "CONFIG\PCHECK2.PSW", tpath & "CONFIG\PCHECK2.PSW")
        End If

        If Not File.Exists(tpath & "CONFIG\WRKSTN2.PSW") Then
            File.Copy(DBPath & "CONFIG\WRKSTN2.PSW", tpath & "CONFIG\WRKSTN2.PSW")
        End If

        If My.Computer.FileSystem.GetFiles(tpath & ConfigCurrentPath, FileIO.SearchOption.SearchTopLevelOnly, "RENNENIA*.EXE").Count = 0 Then
            FileCopy((LocalAppPath & My.Application.Info.AssemblyName & ".EXE"), (tpath & ConfigCurrentPath & My.Application.Info.AssemblyName & ".EXE"))
        End If
        If Not File.Exists(tpath & "CONFIG\NVCURRENT\pdmlynx.exe") Then
            FileCopy((LocalAppPath & STARTEXEC), (tpath & "CONFIG\NVCURRENT\pdmlynx.exe"))
        End If

        ' Only Cancel can make this return False. Under Resume Next, a failed copy still reaches
        ' this line.
        ChecktoUpdateDBfromLocal = True
    End Function

    Public Sub AddDBpathToReg(ByVal newpath As String)
        'adds the new path (if not existing) used by this client (if not already existing)
        On Error Resume Next
        Dim I As Integer
        Dim testpath, testval As String

        ' Both sides are trimmed and upper-cased, so paths that differ only in case or spacing
        ' count as the same entry.
        testpath = Trim(UCase(newpath))
        I = 0
        Do
            I = I + 1
            ' Paths are kept as numbered values DBPath1, DBPath2 and so on, and the first empty
            ' slot is where the new path goes. Str gives a leading space for positive numbers,
            ' hence the Trim.
            testval = Trim(UCase(ADVAPI32.RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "DBPath" & Trim(Str(I)))))
            If testpath = testval Then
                Exit Sub
            End If
            ' The check runs after the comparison, so slots 1 to 51 are searched for a match but a
            ' new path is only ever stored in slots 1 to 50.
            If I > 50 Then
                Exit Sub
            End If
        Loop Until testval = ""
        ADVAPI32.RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "DBPath" & Trim(Str(I)), testpath)
    End Sub

    Public Function ECRapprovalForECO(ByVal inkey As String) As Boolean
        'verifies if password is valid for an ECR changing as root PN of inkey,
        'then it returns that the user can approve an ECO for that part.  Otherwise, function returns false.
        On Error Resume Next
        Dim I As Integer
        Dim CLine As String
        Dim TRoot As String

        ' The result starts as True only for the quick exit. Every other path starts from False,
        ' so a missing ECR file or no matching line means no approval.
        ECRapprovalForECO = True
        'quick exit if ECR is configured for optional, or user is eng manager.
        If ECOReqECR = 0 Or IsUserAllowed(ENG_MGR) Then
            Exit Function
        Else
            ECRapprovalForECO = False
        End If

        'see if this is a part number >A000 or >Y000 then check permissions
        TRoot = GetPNRoot(inkey)
        ' The ECR file is named from the root of the key, but each line inside is matched against
        ' the full inkey (field 1 is stored as shown, e.g. "P/N, rev A", so it is turned back first).
        If Not File.Exists(DBPath & ECRPath & ConverRootToDocPN(TRoot) & ".DAT") Then
            Exit Function
        End If

        LoadfiletoList(DBPath & ECRPath & ConverRootToDocPN(TRoot) & ".DAT", frmNull.lstECR)
        For I = 0 To frmNull.lstECR.Items.Count - 1
            CLine = frmNull.lstECR.Items(I)
            If inkey = GetFullPN(GetLineArg(CLine, 1)) Then
                ' Field 14 must be exactly "Y" for approval.
                If GetLineArg(CLine, 14) = "Y" Then
                    ECRapprovalForECO = True
                    Exit Function
                End If
            End If
        Next I
    End Function

End Module
