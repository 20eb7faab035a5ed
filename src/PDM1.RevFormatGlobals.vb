' Normalises part-number revision strings, picks grid icons, moves the session onto the sample
' database, and emails release-from-hold notices. InitPNglobals fills the shared revision globals
' (patterns, start, release and end values). checkrevformat later reads beginningrev together with
' IncludeRev and revcharlen, so those globals must be set before revisions are checked.
' SetForSampleDB copies the current user and workstation credentials into the sample database's
' password files, then repoints DBPath there. GetLastOf is a reverse substring search.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility.VB6
Partial Module PDM1

    ''' <summary>
    ''' Converts a raw revision to the revcharlen layout. It uppercases the input and keeps only
    ''' letters and digits, then keeps the rightmost characters, pads them, or replaces mixed
    ''' letter-digit values with beginningrev. Example with revcharlen 3: "b" becomes "AAB", "7"
    ''' becomes "007", and "rev 12" becomes "REV12". That is cut to "V12", which is
    ''' letter-digit-digit, so it is replaced by beginningrev.
    ''' </summary>
    Public Function checkrevformat(ByVal inrev As String) As String
        On Error Resume Next
        Dim checkstring, tchar As String
        Dim cmpchar As Integer
        checkstring = ""

        ' Empty input returns beginningrev when IncludeRev is off and an empty string when it is
        ' on.
        If inrev = "" Then
            If Not (IncludeRev) Then checkstring = beginningrev
            checkrevformat = checkstring
            Exit Function
        End If
        ' The Like character list keeps only A-Z and 0-9, so spaces, dashes and other punctuation
        ' are dropped before any length test.
        For cmpchar = 1 To Len(inrev)
            tchar = UCase(Mid(inrev, cmpchar, 1))
            If tchar Like "[A-Z0-9]" Then
                checkstring = checkstring & tchar
            End If
        Next cmpchar
        ' Input with no letters or digits, such as "--", follows the same rule as empty input.
        If checkstring = "" Then
            If Not (IncludeRev) Then checkstring = beginningrev
            checkrevformat = checkstring
            Exit Function
        End If

        ' revcharlen 1 keeps only the final character, whatever its kind; "AB12" gives "2".
        If revcharlen = 1 Then
            If Len(checkstring) > 1 Then checkstring = Right(checkstring, 1)
        ElseIf revcharlen = 2 Then
            ' Keeps the last two characters. A lone letter is padded with "A" and a lone digit
            ' with "0", so "5" becomes "05". A mixed pair such as "B2" becomes beginningrev, while
            ' "AB" or "12" pass unchanged.
            If Len(checkstring) > 2 Then checkstring = Right(checkstring, 2)
            If Len(checkstring) = 1 Then
                If checkstring Like "[A-Z]" Then
                    checkstring = "A" & checkstring
                ElseIf checkstring Like "[0-9]" Then
                    checkstring = "0" & checkstring

                End If
            Else
                If checkstring Like "[A-Z][0-9]" Then
                    checkstring = beginningrev
                ElseIf checkstring Like "[0-9][A-Z]" Then
                    checkstring = beginningrev

                End If
            End If
        ElseIf revcharlen = 3 Then
            ' Same scheme over three characters. A single character gets two pad characters, and a
            ' same-kind pair gets one, so "AB" becomes "AAB". Any mix of letters and digits, in
            ' any order, becomes beginningrev.
            If Len(checkstring) > 3 Then checkstring = Right(checkstring, 3)
            If Len(checkstring) = 1 Then
                If checkstring Like "[A-Z]" Then
                    checkstring = "AA" & checkstring
                ElseIf checkstring Like "[0-9]" Then
                    checkstring = "00" & checkstring

                End If
            ElseIf Len(checkstring) = 2 Then
                If checkstring Like "[A-Z][A-Z]" Then
                    checkstring = "A" & checkstring
                ElseIf checkstring Like "[0-9][0-9]" Then
                    checkstring = "0" & checkstring
                ElseIf checkstring Like "[A-Z][0-9]" Then
                    checkstring = beginningrev
                ElseIf checkstring Like "[0-9][A-Z]" Then
                    checkstring = beginningrev

                End If
            Else
                If checkstring Like "[A-Z][A-Z][0-9]" Then
                    checkstring = beginningrev
                ElseIf checkstring Like "[A-Z][0-9][A-Z]" Then
                    checkstring = beginningrev
                ElseIf checkstring Like "[0-9][A-Z][A-Z]" Then
                    checkstring = beginningrev
                ElseIf checkstring Like "[0-9][A-Z][0-9]" Then
                    checkstring = beginningrev
                ElseIf checkstring Like "[A-Z][0-9][0-9]" Then
                    checkstring = beginningrev
                ElseIf checkstring Like "[0-9][0-9][A-Z]" Then
                    checkstring = beginningrev

                End If
            End If
            ' 3 char
        ElseIf revcharlen = 4 Then
            ' revcharlen 4 keeps only the last two characters and never pads, so "X" stays "X".
            ' Only a mixed pair such as "1C" is replaced by beginningrev.
            If Len(checkstring) > 2 Then checkstring = Right(checkstring, 2)
            If Len(checkstring) = 2 Then
                If checkstring Like "[A-Z][0-9]" Then
                    checkstring = beginningrev
                ElseIf checkstring Like "[0-9][A-Z]" Then
                    checkstring = beginningrev

                End If
            End If

            ' 4 char
        ElseIf revcharlen = 5 Then
            ' revcharlen 5 keeps three characters and pads a single one to three. A same-kind pair
            ' such as "AB" stays at two characters.
            If Len(checkstring) > 3 Then checkstring = Right(checkstring, 3)
            If Len(checkstring) = 1 Then
                If checkstring Like "[A-Z]" Then
                    checkstring = "AA" & checkstring
                ElseIf checkstring Like "[0-9]" Then
                    checkstring = "00" & checkstring

                End If
            ElseIf Len(checkstring) = 2 Then
                If checkstring Like "[A-Z][0-9]" Then
                    checkstring = beginningrev
                ElseIf checkstring Like "[0-9][A-Z]" Then
                    checkstring = beginningrev

                End If
            ElseIf Len(checkstring) = 3 Then
                If checkstring Like "[A-Z][A-Z][0-9]" Then
                    checkstring = beginningrev
                ElseIf checkstring Like "[A-Z][0-9][A-Z]" Then
                    checkstring = beginningrev
                ElseIf checkstring Like "[0-9][A-Z][A-Z]" Then
                    checkstring = beginningrev
                ElseIf checkstring Like "[0-9][A-Z][0-9]" Then
                    checkstring = beginningrev
                ElseIf checkstring Like "[A-Z][0-9][0-9]" Then
                    checkstring = beginningrev
                ElseIf checkstring Like "[0-9][0-9][A-Z]" Then
                    checkstring = beginningrev

                End If
            End If
            ' 5th char
        Else
            'revcharlen = 6
            If Len(checkstring) > 3 Then checkstring = Right(checkstring, 3)
            ' This branch also serves any revcharlen other than 1 to 5. After trimming to three
            ' characters, a single character passes unpadded, and mixed pairs or triples become
            ' beginningrev.
            If Len(checkstring) = 2 Then
                If checkstring Like "[A-Z][0-9]" Then
                    checkstring = beginningrev
                ElseIf checkstring Like "[0-9][A-Z]" Then
                    checkstring = beginningrev
                End If
            ElseIf Len(checkstring) = 3 Then
                If checkstring Like "[A-Z][A-Z][0-9]" Then
                    checkstring = beginningrev
                ElseIf checkstring Like "[A-Z][0-9][A-Z]" Then
                    checkstring = beginningrev
                ElseIf checkstring Like "[0-9][A-Z][A-Z]" Then
                    checkstring = beginningrev
                ElseIf checkstring Like "[0-9][A-Z][0-9]" Then
                    checkstring = beginningrev
                ElseIf checkstring Like "[A-Z][0-9][0-9]" Then
                    checkstring = beginningrev
                ElseIf checkstring Like "[0-9][0-9][A-Z]" Then
                    checkstring = beginningrev
                End If
            End If
            ' 6th char
        End If
        checkrevformat = checkstring
    End Function

    ''' <summary>
    ''' Returns an image from frmDocs.ImageList1 chosen by three tests: srccode equal to "DOCUMENT"
    ''' or not, whether BOMexists is true for the key, and status. Each of the twelve combinations
    ''' has its own index. With no declared return type, the result is an Object.
    ''' </summary>
    Public Function GetGridItemIcon(ByVal tkey As String)
        On Error Resume Next
        Dim inatrs As PARTATTRIB
        Dim retIcon As Object = Nothing
        inatrs = GetPartAttribs(tkey)
        If inatrs.srccode = "DOCUMENT" Then
            If BOMexists(tkey) Then
                ' Any status other than "OBSOLETE" or "INACTIVE", including an empty one, takes
                ' the third image of its group.
                If inatrs.status = "OBSOLETE" Then
                    retIcon = frmDocs.ImageList1.Images.Item(42)
                ElseIf inatrs.status = "INACTIVE" Then
                    retIcon = frmDocs.ImageList1.Images.Item(41)
                Else
                    retIcon = frmDocs.ImageList1.Images.Item(38)
                End If
            Else
                If inatrs.status = "OBSOLETE" Then
                    retIcon = frmDocs.ImageList1.Images.Item(40)
                ElseIf inatrs.status = "INACTIVE" Then
                    retIcon = frmDocs.ImageList1.Images.Item(39)
                Else
                    retIcon = frmDocs.ImageList1.Images.Item(37)
                End If
            End If
        Else
            If BOMexists(tkey) Then
                If inatrs.status = "OBSOLETE" Then
                    retIcon = frmDocs.ImageList1.Images.Item(33)
                ElseIf inatrs.status = "INACTIVE" Then
                    retIcon = frmDocs.ImageList1.Images.Item(36)
                Else
                    retIcon = frmDocs.ImageList1.Images.Item(9)
                End If
            Else
                If inatrs.status = "OBSOLETE" Then
                    retIcon = frmDocs.ImageList1.Images.Item(31)
                ElseIf inatrs.status = "INACTIVE" Then
                    retIcon = frmDocs.ImageList1.Images.Item(35)
                Else
                    retIcon = frmDocs.ImageList1.Images.Item(5)
                End If
            End If
        End If
        GetGridItemIcon = retIcon
    End Function

    ''' <summary>
    ''' Points the session at the sample database under LocalDataPath. It first writes the current
    ''' user's and workstation's credentials into that database's password files, then restricts
    ''' features and deletes some executables from its configuration folder.
    ''' </summary>
    Public Sub SetForSampleDB()
        On Error Resume Next
        Dim j As Integer
        Dim updatePath As String = LocalDataPath & "SAMPLEDB\"
        Dim fname As String
        ' update PCHECK2.PSW password file
        If Not (System.IO.File.Exists(updatePath & "CONFIG\PCHECK2.PSW")) Then
            'write
            WritePassFileLine(updatePath & "CONFIG\PCHECK2.PSW", UserCredentials, False)
        Else
            'open UserCredentials
            LoadPassfile(updatePath & "CONFIG\PCHECK2.PSW", frmNull.lstPass)
            ' Scans the loaded password lines for one starting with UserName followed by TB. A
            ' match is overwritten in the list and the whole list is written back.
            For j = 0 To (frmNull.lstPass.Items.Count - 1) Step 1
                ' Including TB in the prefix keeps "BOB" from matching a line for "BOBBY".
                If UserName & TB = Left(frmNull.lstPass.Items(j).ToString, (1 + Len(UserName))) Then
                    Support.SetItemString(frmNull.lstPass, j, UserCredentials)
                    WritePassFileList((updatePath & "CONFIG\PCHECK2.PSW"), frmNull.lstPass, False)
                    Exit For
                End If
            Next j
            ' A For loop that runs to completion leaves j equal to Count, while Exit For leaves it
            ' smaller. So this test means no line matched, and the credentials are appended. An
            ' empty file gives j = 0 = Count and also appends.
            If j = frmNull.lstPass.Items.Count Then
                WritePassFileLine(updatePath & "CONFIG\PCHECK2.PSW", UserCredentials, True)
            End If
        End If
        ' Replaces the sample .hst file with the current database's copy. This must happen before
        ' DBPath is reassigned, because the source path is built from DBPath.
        DeleteFile(updatePath & "CONFIG\NVCURRENT\rennenia.hst", False)
        If System.IO.File.Exists(DBPath & "CONFIG\NVCURRENT\rennenia.hst") Then
            FileCopy(DBPath & "CONFIG\NVCURRENT\rennenia.hst", updatePath & "CONFIG\NVCURRENT\rennenia.hst")
        End If
        ' From here on DBPath names the sample folder, so the later WRKSTN2.PSW test that uses
        ' DBPath checks the sample copy.
        DBPath = updatePath
        'now confirm psw's
        'load access privleges from the DBPATH pswrdfile
        If hdir(updatePath & "CONFIG\PCHECK2.PSW") <> "" Then
            ' Reloads frmNull.lstPass from the sample user file just written. The reload is
            ' skipped when hdir returns an empty result.
            LoadPassfile(updatePath & "CONFIG\PCHECK2.PSW", frmNull.lstPass)
        End If
        ' The sample database allows five editors and switches off every listed optional feature,
        ' whatever was set before.
        max_editors = 5
        PRODCONFIG_VIEW = False
        EXTDATA = False
        WORK_MGR = False
        SALES_ENTRY = False
        BACKLOG_VIEW = False
        SHIP_LOG = False
        RMA_ACCESS = False
        ' Rebuilds the workstation line from its first four TB-separated fields. The fifth field
        ' is freshly computed by GetFullAuth for computername and macident, replacing whatever
        ' followed the fourth field.
        WorkstationCredentials = GetLineArg(WorkstationCredentials, 1) & TB & _
            GetLineArg(WorkstationCredentials, 2) & TB & _
            GetLineArg(WorkstationCredentials, 3) & TB & _
            GetLineArg(WorkstationCredentials, 4) & TB & _
            GetFullAuth(computername, macident)
        If Not (System.IO.File.Exists(updatePath & "CONFIG\WRKSTN2.PSW")) Then
            'write
            WritePassFileLine(updatePath & "CONFIG\WRKSTN2.PSW", WorkstationCredentials, False)
        Else
            'open workstation
            LoadPassfile(updatePath & "CONFIG\WRKSTN2.PSW", frmNull.lstPass)
            ' Same update-or-append as for users, keyed on computername followed by TB.
            ' frmNull.lstPass is reused and now holds workstation lines.
            For j = 0 To (frmNull.lstPass.Items.Count - 1) Step 1
                If computername & TB = Left(frmNull.lstPass.Items(j).ToString, (1 + Len(computername))) Then
                    Support.SetItemString(frmNull.lstPass, j, WorkstationCredentials)
                    WritePassFileList((updatePath & "CONFIG\WRKSTN2.PSW"), frmNull.lstPass, False)
                    Exit For
                End If
            Next j
            If j = frmNull.lstPass.Items.Count Then
                WritePassFileLine(updatePath & "CONFIG\WRKSTN2.PSW", WorkstationCredentials, True)
            End If
        End If

        If hdir(DBPath & "CONFIG\WRKSTN2.PSW") <> "" Then
            ' The workstation file is loaded into frmNull.lstComp, not lstPass, so lstPass keeps
            ' the workstation lines read above.
            LoadPassfile(updatePath & "CONFIG\WRKSTN2.PSW", (frmNull.lstComp))
        End If

        ' Removes pattern-matched executables from the sample configuration folder named by
        ' ConfigCurrentPath, then two fixed executables from NVCURRENT.
        For Each fname In My.Computer.FileSystem.GetFiles( _
            updatePath & ConfigCurrentPath, _
            FileIO.SearchOption.SearchTopLevelOnly, "rennenia*.exe")
            DeleteFile(fname, False)
        Next
        DeleteFile(updatePath & "CONFIG\NVCURRENT\pdmlynx.exe", False)
        DeleteFile(updatePath & "CONFIG\NVCURRENT\pdmstart.exe", False)
    End Sub

    ''' <summary>
    ''' Returns the 1-based position of the last occurrence of incmp in tstr. It returns 0 when
    ''' incmp is empty, longer than tstr, or absent. Scanning backward from the last position where
    ''' incmp fits makes the first hit the last occurrence. "A-B-C" with "-" returns 4, and
    ''' overlapping "aaa" with "aa" returns 2.
    ''' </summary>
    Public Function GetLastOf(ByVal tstr As String, ByVal incmp As String) As Integer
        On Error Resume Next
        Dim rval As Integer
        Dim tlen As Integer

        GetLastOf = 0
        If Len(incmp) < 1 Then Exit Function
        tlen = Len(tstr)
        If tlen < Len(incmp) Then Exit Function
        ' rval is the last start index at which incmp fits whole; a 10-character string and a
        ' 3-character search give 8.
        rval = tlen - (Len(incmp) - 1)

        For tlen = rval To 1 Step -1
            If Mid(tstr, tlen, Len(incmp)) = incmp Then
                GetLastOf = tlen
                Exit For
            End If
        Next

    End Function
    ''' <summary>
    ''' Sets the shared revision globals for revision length trevcharlen. With tltrrel 1, letters
    ''' form the released series ("[A-Z]") and digits the other series ("#" matches one digit in
    ''' Like); any other tltrrel swaps them. AllowRevZero picks 0 or 1 as the digit series start.
    ''' Values outside 1 to 6 change nothing, and revcharlen itself is not set here.
    ''' </summary>
    Public Sub InitPNglobals(ByVal trevcharlen As Integer, ByVal tltrrel As Short)
        On Error Resume Next

        If trevcharlen = 1 Then
            revform = ("[A-Z0-9]")
            revnaught = "0"

            ' Example: trevcharlen 2, tltrrel 1, AllowRevZero off gives initrelrev "AA",
            ' beginningrev "01", endnonrelrev "99" and endrelrev "ZZ".
            If tltrrel = 1 Then
                relrevform = "[A-Z]"
                nonrelrevform = "#"
                initrelrev = "A"
                If AllowRevZero Then
                    beginningrev = "0"
                Else
                    beginningrev = "1"
                End If
                endnonrelrev = "9"
                endrelrev = "Z"
            Else
                relrevform = ("#")
                nonrelrevform = ("[A-Z]")
                If AllowRevZero Then
                    initrelrev = "0"
                Else
                    initrelrev = "1"
                End If
                beginningrev = "A"
                endnonrelrev = "Z"
                endrelrev = "9"
            End If
            ' 1st char
        ElseIf trevcharlen = 2 Then
            revform = ("[A-Z0-9][A-Z0-9]")
            revnaught = "00"

            If tltrrel = 1 Then
                relrevform = "[A-Z]"
                nonrelrevform = "#"
                initrelrev = "AA"
                If AllowRevZero Then
                    beginningrev = "00"
                Else
                    beginningrev = "01"
                End If
                endnonrelrev = "99"
                endrelrev = "ZZ"
            Else
                relrevform = "#"
                nonrelrevform = "[A-Z]"
                If AllowRevZero Then
                    initrelrev = "00"
                Else
                    initrelrev = "01"
                End If
                beginningrev = "AA"
                endnonrelrev = "ZZ"
                endrelrev = "99"
            End If
            ' 2nd char
        ElseIf trevcharlen = 3 Then
            revform = ("[A-Z0-9][A-Z0-9][A-Z0-9]")
            revnaught = "000"
            If tltrrel = 1 Then
                relrevform = "[A-Z]"
                nonrelrevform = "#"
                initrelrev = "AAA"
                If AllowRevZero Then
                    beginningrev = "000"
                Else
                    beginningrev = "001"
                End If
                endnonrelrev = "999"
                endrelrev = "ZZZ"
            Else
                relrevform = "#"
                nonrelrevform = "[A-Z]"
                If AllowRevZero Then
                    initrelrev = "000"
                Else
                    initrelrev = "001"
                End If
                beginningrev = "AAA"
                endnonrelrev = "ZZZ"
                endrelrev = "999"
            End If
            ' 3rd char
        ElseIf trevcharlen = 4 Then
            ' For length 4, revform, revnaught and the start values have one character while the
            ' end values have two. Length 5 pairs two-character starts with three-character ends,
            ' and length 6 pairs one-character starts with three-character ends.
            revform = ("[A-Z0-9]")
            revnaught = "0"
            If tltrrel = 1 Then
                relrevform = "[A-Z]"
                nonrelrevform = "#"
                initrelrev = "A"
                If AllowRevZero Then
                    beginningrev = "0"
                Else
                    beginningrev = "1"
                End If
                endnonrelrev = "99"
                endrelrev = "ZZ"
            Else
                relrevform = "#"
                nonrelrevform = "[A-Z]"
                If AllowRevZero Then
                    initrelrev = "0"
                Else
                    initrelrev = "1"
                End If
                beginningrev = "A"
                endnonrelrev = "ZZ"
                endrelrev = "99"
            End If
        ElseIf trevcharlen = 5 Then
            revform = ("[A-Z0-9][A-Z0-9]")
            revnaught = "00"
            If tltrrel = 1 Then
                relrevform = "[A-Z]"
                nonrelrevform = "#"
                initrelrev = "AA"
                If AllowRevZero Then
                    beginningrev = "00"
                Else
                    beginningrev = "01"
                End If
                endnonrelrev = "999"
                endrelrev = "ZZZ"
            Else
                relrevform = "#"
                nonrelrevform = "[A-Z]"

                If AllowRevZero Then
                    initrelrev = "00"
                Else
                    initrelrev = "01"
                End If
                beginningrev = "AA"
                endnonrelrev = "ZZZ"
                endrelrev = "999"
            End If
            ' 5th char
        ElseIf trevcharlen = 6 Then
            revform = ("[A-Z0-9]")
            revnaught = "0"
            If tltrrel = 1 Then
                relrevform = "[A-Z]"
                nonrelrevform = "#"
                initrelrev = "A"
                If AllowRevZero Then
                    beginningrev = "0"
                Else
                    beginningrev = "1"
                End If
                endnonrelrev = "999"
                endrelrev = "ZZZ"
            Else
                relrevform = "#"
                nonrelrevform = "[A-Z]"
                If AllowRevZero Then
                    initrelrev = "0"
                Else
                    initrelrev = "1"
                End If
                beginningrev = "A"
                endnonrelrev = "ZZZ"
                endrelrev = "999"
            End If
            ' 6th char
        End If
    End Sub
    ''' <summary>
    ''' Emails that part inkey, with its description, is released from ON HOLD. The body is built in
    ''' frmNull.lstTemp and captured into EmailBodyText before that list is refilled with addresses,
    ''' so this order must be kept.
    ''' </summary>
    Public Sub PNstatusChangeNotify(ByRef inkey As String)
        On Error Resume Next
        Dim j As Integer
        Dim esubj As String
        Dim tempdesc As String = ReturnDescription(inkey)
        esubj = "P/N status for: " & inkey & ", " & tempdesc & ", has been released from 'ON HOLD'."
        frmNull.lstTemp.Items.Clear()
        frmNull.lstTemp.Items.Add("P/N status for: " & inkey & ", " & tempdesc & ", has been released from 'ON HOLD'.")
        EmailBodyText = MakeStringFromList(frmNull.lstTemp)
        ' With EmailEnabled off nothing is sent, though EmailBodyText and lstTemp have already
        ' been overwritten.
        If EmailEnabled Then
            If InStr(EmailBodyText, "(PDMLynx auto-generated Email notification)") = 0 Then
                EmailBodyText = "(PDMLynx auto-generated Email notification)" & Enewline & EmailBodyText
            End If
            ' Recipients come from ECO1NOTFILE and then ECO4NOTFILE, each loaded into lstTemp in
            ' turn. Each address gets its own message from the current user's address, so an
            ' address in both lists receives two.
            GetNotifEmails(ECO1NOTFILE, frmNull.lstTemp)
            For j = 0 To (frmNull.lstTemp.Items.Count - 1)
                Call Send_Email(EmailBodyText, esubj, frmNull.lstTemp.Items(j).ToString, GetUserEmail(UserName))
            Next j
            GetNotifEmails(ECO4NOTFILE, frmNull.lstTemp)
            For j = 0 To (frmNull.lstTemp.Items.Count - 1)
                Call Send_Email(EmailBodyText, esubj, frmNull.lstTemp.Items(j).ToString, GetUserEmail(UserName))
            Next j
        End If
    End Sub
End Module
