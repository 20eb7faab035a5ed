' Supports engineering-change and document-control checks: it decides whether approval work on an
' ECO is finished, whether the current user is an assignee, and checks documents in and out
' through a tab-separated register file. The methods share hidden list boxes on frmNull as scratch
' storage, so a call can overwrite what an earlier call loaded. LoadAssignments must fill lstAss
' before IsAssignee or IsEditingAssignee can answer for a part. Register rows hold part number,
' index, app, user, time text and local path; GetCIOname reads them, CheckInOut appends them and
' RemoveFromCIOreg deletes them.
Option Strict Off
Option Explicit On

Imports Microsoft.Win32
Imports System.IO
Imports System.Security.AccessControl
Partial Module PDM1




    ''' <summary>
    ''' Returns True only when every approval file that the latest ECO entry points to exists, is
    ''' non-empty and has a line that StringInList matches with "W ". Every scan runs backward from
    ''' the end of the ECO file and gives up with False at the first "*****" line, so only entries
    ''' after the last "*****" count. Under On Error Resume Next a failing step just moves on, and
    ''' any early GoTo leaves the result False.
    ''' </summary>
    Public Function ECOWorkDone(ByRef key As String) As Boolean
        Dim exist As Boolean
        Dim lctr As Integer
        Dim lctr2 As Integer
        Dim tstr As String = ""
        Dim lastAction As Short
        Dim tempECOfile As String = ""
        Dim tempbeg As String
        Dim tempname As String
        Dim tstr2 As String

        On Error Resume Next
        exist = False
        lastAction = 1
        If Not File.Exists(DBPath & ECOPath & ConverRootToDocPN(GetPNRoot(key)) & ECOPattern) Then GoTo ECOWorkDoneExit
        LoadfiletoList(DBPath & ECOPath & ConverRootToDocPN(GetPNRoot(key)) & ECOPattern, frmNull.lstFile)
        ' Finds the last "-APLDTO-" line; the first six characters of the next line pick the mode:
        ' DOCCOR or 1LEVEL give 2, TRIVIA or NOLEVE give 4. Anything else, or no such line, keeps
        ' mode 1.
        For lctr = frmNull.lstFile.Items.Count - 1 To 0 Step -1
            tstr = frmNull.lstFile.Items.Item(lctr).ToString
            If tstr = "*****" Then GoTo ECOWorkDoneExit
            If tstr <> "-APLDTO-" Then GoTo ECOWContin1
            If Left(frmNull.lstFile.Items.Item(lctr + 1).ToString, 6) = "DOCCOR" Or Left(frmNull.lstFile.Items.Item(lctr + 1).ToString, 6) = "1LEVEL" Then
                lastAction = 2
            ElseIf Left(frmNull.lstFile.Items.Item(lctr + 1).ToString, 6) = "TRIVIA" Or Left(frmNull.lstFile.Items.Item(lctr + 1).ToString, 6) = "NOLEVE" Then
                lastAction = 4
            End If
            GoTo ECOWContin2
ECOWContin1:
        Next lctr
ECOWContin2:
        If lastAction = 2 Then
            ' lstFile still holds the ECO file here, so the last "-NEWREV-" value names the
            ' approval file. If none is found, tempECOfile stays "" and that path is what gets
            ' tested.
            For lctr = frmNull.lstFile.Items.Count - 1 To 0 Step -1
                tstr = frmNull.lstFile.Items.Item(lctr).ToString
                If tstr = "*****" Then GoTo ECOWorkDoneExit
                If Left(tstr, 8) <> "-NEWREV-" Then GoTo ECOWContin3
                tempECOfile = GetRightOf(tstr, "-NEWREV-")
                GoTo ECOWContin4
ECOWContin3:
            Next lctr
ECOWContin4:
            If Not File.Exists(DBPath & ECOApprovalPath & ConverToDocPN(tempECOfile) & ECOApprovalPattern) Then GoTo ECOWorkDoneExit
            LoadfiletoList(DBPath & ECOApprovalPath & ConverToDocPN(tempECOfile) & ECOApprovalPattern, frmNull.lstFile)
            If frmNull.lstFile.Items.Count = 0 Then GoTo ECOWorkDoneExit

            ' A -1 from StringInList means no "W " line was found, so the work is not done.
            If StringInList(frmNull.lstFile, "W ", False, 0) = -1 Then GoTo ECOWorkDoneExit
        ElseIf lastAction = 4 Then
            ' Trivial and no-level ECOs also need the last "-OPNDAT-" value, because a "+" suffix
            ' in the approval name is replaced by a code built from the open date.
            For lctr = frmNull.lstFile.Items.Count - 1 To 0 Step -1
                tstr = frmNull.lstFile.Items.Item(lctr).ToString
                If tstr = "*****" Then GoTo ECOWorkDoneExit
                If Left(tstr, 8) <> "-NEWREV-" Then GoTo ECOWContin5
                tempECOfile = GetRightOf(tstr, "-NEWREV-")
                GoTo ECOWContin6
ECOWContin5:
            Next lctr
ECOWContin6:
            tempbeg = ""
            For lctr = frmNull.lstFile.Items.Count - 1 To 0 Step -1
                tstr = frmNull.lstFile.Items.Item(lctr).ToString
                If tstr = "*****" Then GoTo ECOWorkDoneExit
                If Left(tstr, 8) <> "-OPNDAT-" Then GoTo ECOWContin7
                tempbeg = GetRightOf(tstr, "-OPNDAT-")
                GoTo ECOWContin8
ECOWContin7:
            Next lctr
ECOWContin8:
            ' For example, an ECO named "ABC+1" with an open date D is looked up as
            ' ConverToDocPN("ABC") & "+" & GetDateTimeCode(D). Without a "+" or without an open
            ' date, the whole trimmed name is converted.
            If InStr(tempECOfile, "+") > 0 And tempbeg <> "" Then
                tempname = ConverToDocPN(GetLeftOf(Trim(tempECOfile), "+")) & "+" & GetDateTimeCode(tempbeg)
            Else
                tempname = ConverToDocPN(Trim(tempECOfile))
            End If
            If Not File.Exists(DBPath & ECOApprovalPath & tempname & ECOApprovalPattern) Then GoTo ECOWorkDoneExit
            LoadfiletoList(DBPath & ECOApprovalPath & tempname & ECOApprovalPattern, frmNull.lstFile)
            If frmNull.lstFile.Items.Count = 0 Then GoTo ECOWorkDoneExit
            If StringInList(frmNull.lstFile, "W ", False, 0) = -1 Then GoTo ECOWorkDoneExit
        Else
            ' Mode 1 copies the lines between the last "-DSCRPN-" and the "-APLDTO-" above it into
            ' lstFileSorted. This frees lstFile to be reloaded with each approval file in the loop
            ' below.
            frmNull.lstFileSorted.Items.Clear()
            For lctr = frmNull.lstFile.Items.Count - 1 To 0 Step -1
                tstr = frmNull.lstFile.Items.Item(lctr).ToString
                If tstr = "*****" Then GoTo ECOWorkDoneExit
                If tstr = "-DSCRPN-" Then GoTo ECOWContin9
            Next lctr
ECOWContin9:
            ' If the loop ends without a match, tstr holds the first line rather than the marker,
            ' and this test catches that case.
            If tstr <> "-DSCRPN-" Then GoTo ECOWorkDoneExit
            For lctr2 = lctr - 1 To 0 Step -1
                tstr = frmNull.lstFile.Items.Item(lctr2).ToString
                If tstr = "*****" Then GoTo ECOWorkDoneExit
                If tstr = "-APLDTO-" Then GoTo ECOWContin10
                frmNull.lstFileSorted.Items.Add((tstr))
            Next lctr2
ECOWContin10:
            If tstr <> "-APLDTO-" Then GoTo ECOWorkDoneExit

            ' The lines are taken in reverse file order. Lines that begin with a space are
            ' skipped; every other line is turned into an end-revision name whose approval file
            ' must pass the same three checks.
            For lctr = 0 To frmNull.lstFileSorted.Items.Count - 1
                tstr2 = frmNull.lstFileSorted.Items.Item(lctr).ToString
                If Left(tstr2, 1) <> " " Then
                    tstr2 = GetEndrevFromStr(tstr2)
                    If Not File.Exists(DBPath & ECOApprovalPath & tstr2 & ECOApprovalPattern) Then GoTo ECOWorkDoneExit
                    LoadfiletoList(DBPath & ECOApprovalPath & tstr2 & ECOApprovalPattern, frmNull.lstFile)
                    If frmNull.lstFile.Items.Count = 0 Then GoTo ECOWorkDoneExit
                    If StringInList(frmNull.lstFile, "W ", False, 0) = -1 Then GoTo ECOWorkDoneExit
                End If
            Next lctr
        End If
        exist = True
ECOWorkDoneExit:
        ECOWorkDone = exist

    End Function


    ''' <summary>
    ''' Clears outlist and then adds each item of inlist in the same order, so afterwards outlist
    ''' holds exactly inlist's items.
    ''' </summary>
    Public Sub CopyList(ByRef inlist As ListBox, ByRef outlist As ListBox)
        Dim lctr As Integer

        On Error Resume Next
        outlist.Items.Clear()
        For lctr = 0 To inlist.Items.Count - 1
            outlist.Items.Add(inlist.Items(lctr))
        Next lctr
    End Sub

    ''' <summary>
    ''' Engineering managers and administrators always pass. When lstAss is empty and NoAssNoEdit is
    ''' False, anyone passes; otherwise UserName must match an lstAss entry exactly. Any exception
    ''' gives False.
    ''' </summary>
    Public Function IsAssignee() As Boolean
        Dim lctr As Integer

        Try
            If IsUserAllowed(ENG_MGR) = True Then Return True
            If IsUserAllowed(ADMINISTER) = True Then Return True
            If NoAssNoEdit = False And frmNull.lstAss.Items.Count = 0 Then Return True
            For lctr = 0 To frmNull.lstAss.Items.Count - 1
                If frmNull.lstAss.Items.Item(lctr).ToString = UserName Then
                    Return True
                End If
            Next lctr
        Catch
        End Try
        Return False

    End Function

    ''' <summary>
    ''' Returns the display part numbers, joined by ", ", of entries the user is not an assignee
    ''' for. Text after "~" is dropped, and status words such as ACTIVE or TRIVIAL are skipped. For
    ''' example, if "A~x" and "B" both fail, the result is DisplayPN("A") &amp; ", " &amp;
    ''' DisplayPN("B"). This call leaves lstAss holding the assignments of the last entry it loaded.
    ''' </summary>
    Public Function IsAssigneeList(ByVal inlist As ListBox) As String
        Dim lctr As Integer
        Dim tstr As String

        On Error Resume Next
        IsAssigneeList = ""
        For lctr = 0 To inlist.Items.Count - 1
            tstr = Trim(inlist.Items.Item(lctr).ToString)
            If InStr(tstr, "~") > 0 Then
                tstr = Trim(GetLeftOf(tstr, "~"))
            End If
            If tstr <> "INACTIVE" And tstr <> "OBSOLETE" And tstr <> "TRIVIAL" And tstr <> "1LEVEL" And tstr <> "2LEVEL" And tstr <> "ACTIVE" And tstr <> "NOLEVEL" And tstr <> "PNSUBSTITUTION" Then

                LoadAssignments(tstr)
                If IsAssignee() = False Then
                    IsAssigneeList = System.String.Concat(IsAssigneeList, DisplayPN(tstr), ", ")
                End If
            End If
        Next lctr
        If IsAssigneeList <> "" Then
            ' Removes the trailing ", " left by the last concatenation.
            IsAssigneeList = Left(IsAssigneeList, Len(IsAssigneeList) - 2)
        End If

    End Function

    ''' <summary>
    ''' Same as IsAssignee, except the empty-list rule also requires IsUserAllowed(EDIT_DOCS).
    ''' </summary>
    Public Function IsEditingAssignee() As Boolean
        Dim lctr As Integer

        Try
            If IsUserAllowed(ENG_MGR) = True Then Return True
            If IsUserAllowed(ADMINISTER) = True Then Return True
            If IsUserAllowed(EDIT_DOCS) = True And NoAssNoEdit = False And frmNull.lstAss.Items.Count = 0 Then Return True
            For lctr = 0 To frmNull.lstAss.Items.Count - 1
                If frmNull.lstAss.Items.Item(lctr).ToString = UserName Then
                    Return True
                End If
            Next lctr
        Catch
        End Try
        ' An exception in any check also reaches this line, so errors deny editing.
        Return False

    End Function

    ''' <summary>
    ''' The result is set to True before the loop, so leaving early on a match of the first field of
    ''' a password-list line returns True. Falling through the loop sets it to False.
    ''' </summary>
    Public Function IsListedUsername(ByVal tuser As String) As Boolean
        Dim lctr As Integer

        On Error Resume Next
        IsListedUsername = True
        For lctr = 0 To frmNull.lstPass.Items.Count - 1
            If GetLineArg(frmNull.lstPass.Items.Item(lctr).ToString, 1) = tuser Then
                Exit Function
            End If
        Next lctr
        IsListedUsername = False

    End Function

    ''' <summary>
    ''' lstAss is cleared first, so a part with no assignment file ends up with an empty list, which
    ''' IsAssignee treats as open to everyone unless NoAssNoEdit is set. LoadfiletoListNoDupes loads
    ''' the file's lines.
    ''' </summary>
    Public Sub LoadAssignments(ByRef key As String)
        Dim dockey As String

        On Error Resume Next
        dockey = ConverToDocPN(key)
        frmNull.lstAss.Items.Clear()
        If Not File.Exists(DBPath & AssignPath & dockey & ".DAT") Then GoTo LoadAssignmentsExit
        LoadfiletoListNoDupes(DBPath & AssignPath & dockey & ".DAT", frmNull.lstAss)
LoadAssignmentsExit:

    End Sub

    ''' <summary>
    ''' Same pattern as LoadAssignments, for lstCompliances. A missing file leaves the list empty.
    ''' </summary>
    Public Sub LoadCompliances(ByRef key As String)
        Dim dockey As String

        On Error Resume Next
        dockey = ConverToDocPN(key)
        frmNull.lstCompliances.Items.Clear()
        If Not File.Exists(DBPath & CompliancePath & dockey & ".DAT") Then GoTo LoadcompliancesExit
        LoadfiletoListNoDupes(DBPath & CompliancePath & dockey & ".DAT", frmNull.lstCompliances)
LoadcompliancesExit:
    End Sub

    ''' <summary>
    ''' Returns the local path the caller should open, or "" when nothing should be opened. There
    ''' are three branches. With no register row, the document is copied out and a row is written.
    ''' With a row held by this user, the user is offered the existing copy. With a row held by
    ''' someone else, only an administrator may clear it.
    ''' </summary>
    Public Function CheckInOut(ByVal tpn As String, ByVal tindex As Integer, ByVal tapp As Integer, ByVal tdoc As String, ByVal asktoopen As Boolean) As String

        On Error Resume Next
        CheckInOut = ""
        Dim cioRec As String
        Dim dopenname As String
        Dim datamsg As MsgBoxResult

        cioRec = GetCIOname(tpn, tindex, tapp, True)

        ' The local name is the source file name without its extension, then "_", then doc(tindex,
        ' tapp, 2), then the source extension.
        dopenname = GetFileWithoutExtension(getfilefrompath(tdoc)) & "_" & doc(tindex, tapp, 2) & GetFileExtension(getfilefrompath(tdoc))

        If cioRec = vbNullString Then
            ' no one is in the table, so this user can check this in'
            DirBrowsePath = ADVAPI32.RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "CheckIOlocalPath" & Trim(Str(tindex)) & Trim(Str(tapp)))
            If DirBrowsePath = vbNullString Then
                datamsg = MsgBox("Choose folder for '" & doc(tindex, tapp, 2) & "' check-out destination.", _
                      MsgBoxStyle.OkCancel)
                If datamsg = MsgBoxResult.Cancel Then
                    ' Every cancel path calls RemoveFromCIOreg for this document, so no half-made
                    ' checkout row is left in the register.
                    Call RemoveFromCIOreg(tpn, tindex, tapp)
                    datamsg = MsgBox("Checkout of document cancelled.")
                    Exit Function
                End If
                frmDirBrowse.ShowDialog()
                If DirBrowsePath = vbNullString Then
                    Call RemoveFromCIOreg(tpn, tindex, tapp)
                    datamsg = MsgBox("Checkout of document cancelled.")
                    Exit Function
                End If
                If Not Directory.Exists(DirBrowsePath) Then
                    datamsg = MsgBox("Folder '" & DirBrowsePath & "' does not exist.  Create?", _
                             MsgBoxStyle.YesNoCancel)
                    If datamsg <> MsgBoxResult.Yes Then
                        Call RemoveFromCIOreg(tpn, tindex, tapp)
                        datamsg = MsgBox("Checkout of document cancelled.")
                        Exit Function
                    End If
                    Directory.CreateDirectory(DirBrowsePath)
                    If Not Directory.Exists(DirBrowsePath) Then
                        Call RemoveFromCIOreg(tpn, tindex, tapp)
                        datamsg = MsgBox("Could not create folder.  Checkout of document cancelled.")
                        Exit Function
                    End If
                End If
                ADVAPI32.RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "CheckIOlocalPath" & Trim(Str(tindex)) & Trim(Str(tapp)), DirBrowsePath)
            End If
            If File.Exists(DirBrowsePath & dopenname) = True Then
                datamsg = MsgBox("The same document already exists in the local folder.  Overwrite?", _
                       MsgBoxStyle.YesNoCancel)
                If datamsg <> MsgBoxResult.Yes Then
                    Call RemoveFromCIOreg(tpn, tindex, tapp)
                    datamsg = MsgBox("Checkout of document cancelled.")
                    Exit Function
                End If
            End If
            Call CpyAllFilesOverwrite(tdoc, DirBrowsePath & dopenname, tindex, tapp, tpn, False)

            If File.Exists(DirBrowsePath & dopenname) = False Then
                Call RemoveFromCIOreg(tpn, tindex, tapp)
                datamsg = MsgBox("Copy of document to local folder unsuccessful.  Checkout of document cancelled.")
                Exit Function
            End If

            ' The appended row holds part, index, app, user, the time with ", on " and the date,
            ' and the full local path. GetCIOname later returns the last three of these fields.
            WriteFileLine(DBPath & "CONFIG\CIOreg.dat", tpn & TB & Trim(Str(tindex)) & TB & Trim(Str(tapp)) & TB & UserName & TB & TimeOfDay & ", on " & Today & TB & DirBrowsePath & dopenname, True)
            ' The register is re-read and the row checked for this user, so a write that silently
            ' failed under On Error Resume Next is reported instead of treated as success.
            cioRec = GetCIOname(tpn, tindex, tapp, True)
            If GetLineArg(cioRec, 1) <> UserName Then
                datamsg = MsgBox("Error checking out document - could not write to Check in/out register.")
                Exit Function
            End If

            If asktoopen Then
                datamsg = MsgBox("Check-out to path\file '" & DirBrowsePath & dopenname & "' successful.  Open document now?", MsgBoxStyle.YesNo)
            Else
                ' When the caller does not ask, the document is treated as accepted for opening.
                datamsg = MsgBoxResult.Yes
            End If

            If datamsg = MsgBoxResult.Yes Then CheckInOut = DirBrowsePath & dopenname

            If frmChkdOut.Visible = False Then
                frmChkdOut.Show()
            Else
                frmChkdOut.TimerRefresh.Enabled = True
            End If
            ' Setting TopMost on and straight off brings the checked-out list to the front without
            ' keeping it pinned above other windows.
            frmChkdOut.TopMost = True
            frmChkdOut.TopMost = False

        ElseIf GetLineArg(cioRec, 1) = UserName Then
            ' In cioRec, field 1 is the user, field 2 the time text and field 3 the local path,
            ' because GetCIOname returns register fields 4 to 6.
            datamsg = MsgBox("You have this document checked-out at '" & GetLineArg(cioRec, 3) & "'.  Open checked-out document?", MsgBoxStyle.YesNoCancel)
            If datamsg <> MsgBoxResult.Yes Then
                frmChkdOut.TopMost = True
                frmChkdOut.TopMost = False
                Exit Function
            End If
            CheckInOut = GetLineArg(cioRec, 3)
            If frmChkdOut.Visible = False Then
                frmChkdOut.Show()
            Else
                frmChkdOut.TimerRefresh.Enabled = True
            End If

            frmChkdOut.TopMost = True
            frmChkdOut.TopMost = False
        Else
            If IsUserAllowed(ADMINISTER) Then
                datamsg = MsgBox(GetUserFullName(GetLineArg(cioRec, 1)) & " has had this document checked out since " & GetLineArg(cioRec, 2) & ".  Override checked-out registry and mark as being returned, retaining original document in database?", _
                        MsgBoxStyle.YesNoCancel)
                ' The override only deletes the register row. The database copy is left as it was,
                ' and the local copy is never read back.
                If datamsg = MsgBoxResult.Yes Then Call RemoveFromCIOreg(tpn, tindex, tapp)
                If datamsg = MsgBoxResult.Yes Then Call MsgBox("Original document in Database retained without any update.  Status marked as checked-in.")
            Else
                datamsg = MsgBox(GetUserFullName(GetLineArg(cioRec, 1)) & " has had this document checked out since " & GetLineArg(cioRec, 2) & ".")
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns "user TAB time TAB path" from the last register row matching part, index and app, or
    ''' "" if no row matches. With dorefresh False it searches the copy already in lstCIO instead of
    ''' re-reading the file.
    ''' </summary>
    Public Function GetCIOname(ByVal tpn As String, ByVal tindex As Integer, ByVal tapp As Integer, ByVal dorefresh As Boolean) As String
        Dim lctr As Integer

        On Error Resume Next
        GetCIOname = ""
        If dorefresh Then LoadfiletoList(DBPath & "CONFIG\CIOreg.dat", frmNull.lstCIO)
        For lctr = 0 To frmNull.lstCIO.Items.Count - 1
            If GetLineArg(frmNull.lstCIO.Items.Item(lctr).ToString, 1) = tpn And GetLineArg(frmNull.lstCIO.Items.Item(lctr).ToString, 2) = Trim(Str(tindex)) And GetLineArg(frmNull.lstCIO.Items.Item(lctr).ToString, 3) = Trim(Str(tapp)) Then
                GetCIOname = GetLineArg(frmNull.lstCIO.Items.Item(lctr).ToString, 4) & TB & GetLineArg(frmNull.lstCIO.Items.Item(lctr).ToString, 5) & TB & GetLineArg(frmNull.lstCIO.Items.Item(lctr).ToString, 6)
            End If
        Next lctr

    End Function

    Public Sub RemoveFromCIOreg(ByVal tpn As String, ByVal tindex As Integer, ByVal tapp As Integer)
        Dim lctr As Integer
        On Error Resume Next
        ' Waits, pumping UI messages, until the register file is free before reading and rewriting
        ' it.
        Do While FileInUse(DBPath & "CONFIG\CIOreg.dat")
            Application.DoEvents()
        Loop
        LoadfiletoList(DBPath & "CONFIG\CIOreg.dat", frmNull.lstFile)
RemoveFromCIOregContinue:
        For lctr = 0 To frmNull.lstFile.Items.Count - 1
            If GetLineArg(frmNull.lstFile.Items.Item(lctr).ToString, 1) = tpn And GetLineArg(frmNull.lstFile.Items.Item(lctr).ToString, 2) = Trim(Str(tindex)) And GetLineArg(frmNull.lstFile.Items.Item(lctr).ToString, 3) = Trim(Str(tapp)) Then
                frmNull.lstFile.Items.RemoveAt(lctr)
                ' Removing an item shifts the later indices, so the scan starts again from the
                ' top. This way every matching row is removed, not just the first.
                GoTo RemoveFromCIOregContinue
            End If
        Next lctr
        WriteFileList(DBPath & "CONFIG\CIOreg.dat", frmNull.lstFile, False)
    End Sub

End Module
