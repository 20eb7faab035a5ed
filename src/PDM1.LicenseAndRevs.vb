' Loads a part's revisions into a combo box and picks one, writes part attribute records back to
' the part list file and exports them, and checks a workstation authorization code before applying
' the licensed editor count and feature bits it carries. It also splits tab-separated BOM lines
' into part number, quantity, unit and reference fields. The part routines use the hidden lists
' frmNull.lstTPL and lstTemp as scratch space, so each call reloads lstTPL through LoadPartFile
' before reading it. SetPDMoptions relies on CheckCompAuth and RegistrationInfo, and reads lstComp
' and lstPass as they already stand without loading them.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports System.Net.NetworkInformation
Partial Module PDM1
	
    ''' <summary>
    ''' Fills tctl with every revision of tkey in the part file for tkey's prefix and returns a
    ''' chosen key: the root plus revsepform plus a revision, or the bare root. It returns "" with
    ''' an empty combo when no line matches. When tnew is set, a "New rev" entry may be appended for
    ''' roles allowed to create revisions.
    ''' </summary>
    Public Function LoadRevs(ByRef tkey As String, ByRef tctl As System.Windows.Forms.ComboBox, ByRef tnew As Boolean) As String
        On Error Resume Next

        LoadRevs = ""
        Dim tr As String = ""
        Dim l2 As String = ""
        Dim l3 As String = ""
        Dim pl As String = ""

        Dim tpart As Boolean
        Dim tcrit As Boolean
        Dim i As Integer
        Dim prt As String
        Dim sufx As String
        Dim rl As String
        Dim trev As Integer
        Dim tRevs As String
        Dim nRevs As String
        ' LoadingRevs stays True while the combo is rebuilt, and both exit paths reset it.
        LoadingRevs = True
        tctl.Items.Clear()
        rl = GetPNPrfx(tkey)
        Call LoadPartFile(rl, frmNull.lstTPL, False)
        tpart = False
        For i = 0 To frmNull.lstTPL.Items.Count - 1
            l2 = frmNull.lstTPL.Items(i).ToString
            l3 = GetLineArg(l2, 1)
            ' The character just past tkey's length decides the match: it must be a tab or the
            ' revision separator. For tkey "100-20", a line "100-201..." gives sufx "1" and is
            ' skipped, so longer part numbers sharing the prefix are not listed.
            sufx = Mid(frmNull.lstTPL.Items(i).ToString, Len(tkey) + 1, 1)
            If InStr(l3, tkey) > 0 And (sufx = TB Or sufx = revsepform) Then
                tr = GetPNRev(l3)
                If tr = "" Then
                    tr = "No rev"
                End If
                tctl.Items.Add((tr))
                tpart = True
                pl = l3
            End If
        Next
        If tpart = False Then
            LoadingRevs = False
            Exit Function
        End If
        prt = GetPNRoot(pl)
        tcrit = False
        frmNull.lstTemp.Items.Clear()
        ' Scans backward for lines with the same root; tcrit ends the scan at the first
        ' non-matching line after a run of matches, so only one contiguous block of same-root
        ' lines is collected.
        For i = frmNull.lstTPL.Items.Count - 1 To 0 Step -1
            l2 = frmNull.lstTPL.Items(i).ToString
            l3 = GetLineArg(l2, 1)
            If GetPNRoot(l3) = prt Then
                frmNull.lstTemp.Items.Add((l3))
                tcrit = True
            Else
                If tcrit Then
                    Exit For
                End If

            End If 'GetPNRoot(l3) = prt
        Next
        If frmNull.lstTemp.Items.Count > 0 Then
            Dim nrev As Integer
            Dim nval As Integer
            nrev = -1
            nval = 0
            tRevs = ""
            nRevs = ""

            For i = 0 To frmNull.lstTemp.Items.Count - 1
                l2 = frmNull.lstTemp.Items(i).ToString
                tr = GetPNRev(l2)
                ' Numeric revisions are ranked by Val and the highest is kept in tRevs; alphabetic
                ' ones are ranked by the base-26 value below and the highest is kept in nRevs.
                If Left(tr, 1) Like "[0-9]" Then
                    If Val(tr) > nrev Then
                        nrev = Val(tr)
                        tRevs = tr
                    End If
                Else
                    If tr <> "" Then 'tr = has alpha rev
                        If Len(tr) = 1 Then
                            ' Letters count A=1 to Z=26: "C" gives 3, "AB" gives 1*26+2=28, "AAA"
                            ' gives 676+26+1=703, so any two-letter revision outranks any single
                            ' letter (Z=26 < AA=27).
                            trev = Asc(tr) - 64
                        ElseIf Len(tr) = 2 Then
                            trev = (Asc(Mid(tr, 1, 1)) - 64) * 26 + (Asc(Mid(tr, 2, 1)) - 64)
                        Else
                            'FAA AA    65 65      676*(65-64) + 26*(65-64) + 1*( 65-64)
                            trev = (Asc(Mid(tr, 1, 1)) - 64) * 676 + (Asc(Mid(tr, 2, 1)) - 64) * 26 + (Asc(Mid(tr, 3, 1)) - 64)
                        End If
                        If trev > nval Then
                            nval = trev
                            nRevs = tr
                        End If
                    ElseIf tr = "" Then 'None rev - is root pn
                    End If
                End If
            Next
            ' With revrel "L" the highest alphabetic revision wins, then the highest numeric one,
            ' then the bare root; otherwise the highest numeric one is preferred over the
            ' alphabetic one.
            If revrel = "L" Then 'load  last rev
                If nRevs <> "" Then
                    LoadRevs = prt + revsepform + nRevs
                Else
                    If tRevs <> "" Then
                        LoadRevs = prt + revsepform + tRevs
                    Else
                        LoadRevs = prt
                    End If
                End If
            Else 'load first rev
                If tRevs <> "" Then
                    LoadRevs = prt + revsepform + tRevs
                Else
                    If nRevs <> "" Then
                        LoadRevs = prt + revsepform + nRevs
                    Else
                        LoadRevs = prt
                    End If
                End If
            End If
        End If
        ' After sorting, the last item becomes the displayed text; "New rev" is added after the
        ' sort so it ends up last whenever it is offered.
        Call SortComboRevs(tctl)
        ' "New rev" is offered only for a new entry with revs enabled on a non-released part, and
        ' only to users holding EDIT_PARTS, ADMINISTER or ENG_MGR.
        If tnew And IncludeRev And IsNonRelPN(LoadRevs) Then
            If IsUserAllowed(EDIT_PARTS) Or IsUserAllowed(ADMINISTER) Or IsUserAllowed(ENG_MGR) Then
                tctl.Items.Add("New rev")
            End If
        End If
        tctl.Text = tctl.Items(tctl.Items.Count - 1).ToString
        ' If opeco is set once testforeco has run on the chosen key, users outside the listed
        ' roles get oldkey back and lose the "New rev" entry and the entry for newkey's revision.
        Call testforeco(LoadRevs)
        If opeco Then
            If Not (IsEditingAssignee() Or SignoffMember() Or isecoauthor(LoadRevs) Or IsUserAllowed(ADMINISTER) Or IsUserAllowed(ENG_MGR)) Then
                LoadRevs = oldkey
                Dim index As Integer
                index = StringInCombo(tctl, "New rev", False, 0)
                If index <> -1 Then
                    tctl.Items.RemoveAt(index)
                End If
                index = StringInCombo(tctl, GetPNRev(newkey), False, 0)
                If index <> -1 Then
                    tctl.Items.RemoveAt(index)
                End If
                tctl.Text = tctl.Items(tctl.Items.Count - 1).ToString
            End If
        End If
        LoadingRevs = False
        ' Resetting to -1 first makes the final assignment a real change, so SelectedIndexChanged
        ' fires even when the last item was already selected, and it fires after LoadingRevs is
        ' False.
        tctl.SelectedIndex = -1
        tctl.SelectedIndex = tctl.Items.Count - 1
        Exit Function

    End Function
    ''' <summary>
    ''' Stores patts as one tab-separated line in its prefix's part file, replacing the line whose
    ''' first field equals patts.pn or adding one, then saves the list. tact records the action: UPD
    ''' for a replacement, NEW for an added number, REV when oldrev is a different number; it goes
    ''' to the export only when EXTDATA is on and debugmode is off.
    ''' </summary>
    Public Sub SetPartAttribs(ByRef patts As PARTATTRIB, ByRef oldrev As String)
        Dim tact As String = ""
        On Error Resume Next
        If IsPN(patts.pn) = False Then
            Exit Sub
        End If
        Dim prfx As String
        Dim i As Integer
        Dim cpn As String
        Dim tcrit As String
        prfx = GetPNPrfx(patts.pn)
        Call LoadPartFile(prfx, frmNull.lstTPL, False)
        ' The criticality field is written as "C" when patts.crit is set, otherwise "N".
        tcrit = "N"
        If patts.crit Then
            tcrit = "C"
        End If
        For i = 0 To frmNull.lstTPL.Items.Count - 1
            cpn = GetLeftOf(frmNull.lstTPL.Items(i).ToString, TB)
            If cpn = patts.pn Then
                Call VB6.SetItemString(frmNull.lstTPL, i, _
                    patts.pn & TB & patts.desc & TB & patts.note & TB & patts.uom & TB & tcrit & TB & _
                    patts.status & TB & patts.statby & TB & patts.srccode)
                tact = "UPD"
                Exit For
            End If
        Next
        ' With no match the loop leaves i equal to the item count, so the record is written at the
        ' index just past the last existing line.
        If i >= frmNull.lstTPL.Items.Count Then
            Call VB6.SetItemString(frmNull.lstTPL, i, _
                patts.pn & TB & patts.desc & TB & patts.note & TB & patts.uom & TB & tcrit & TB & _
                patts.status & TB & patts.statby & TB & patts.srccode)

            tact = "NEW"
            If oldrev <> "" And oldrev <> patts.pn Then
                tact = "REV"
            End If
        End If
        Call WritePartFileList(prfx, frmNull.lstTPL, False)
        Dim file As String
        Dim tval As String
        ' After each save, tmpl.dat is overwritten with the current time and date.
        file = DBPath & "parts\tmpl.dat"
        tval = TimeOfDay & Today
        Call WriteFileLine(file, tval, False)
        frmNull.lstMPL.Items.Clear()
        If EXTDATA = False Or debugmode Then
            Exit Sub
        End If
        cpn = patts.pn
        Call ImpExp.ExportPartListAdd(patts.pn, tact, oldrev)
        ' Only for a NEW part, and only when the company name contains one specific text, is
        ' PNCreatedNotify called.
        If InStr(UCase(CmpnyNm), "IXRALIO") > 0 And tact = "NEW" Then
            Call PNCreatedNotify(patts.pn)
        End If
    End Sub
    ''' <summary>
    ''' True when inauth contains CompAuth, or contains the GetAuth value built from computername
    ''' and either of the two MAC ids stored in the current user's registry. Empty inauth gives
    ''' False.
    ''' </summary>
    Public Function CheckCompAuth(ByVal inauth As String) As Boolean
        On Error Resume Next
        Dim tln As String = inauth
        Dim txtLine As String
        CheckCompAuth = False
        If tln = "" Then
            Exit Function
        End If
        ' InStr returns 1 when searching for an empty string, so each candidate is tested for
        ' emptiness first; otherwise an empty CompAuth or GetAuth result would match any code.
        If CompAuth <> "" AndAlso InStr(tln, CompAuth) > 0 Then
            Return True
        End If
        Dim tknum As String
        tknum = ADVAPI32.RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "MACid")
        If tknum <> "" Then
            txtLine = GetAuth(computername, tknum, False)
            If txtLine <> "" AndAlso InStr(tln, txtLine) > 0 Then
                Return True
            End If
        End If
        tknum = ADVAPI32.RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "MACid2")
        If tknum <> "" Then
            txtLine = GetAuth(computername, tknum, False)
            If txtLine <> "" AndAlso InStr(tln, txtLine) > 0 Then
                Return True
            End If
        End If

        Exit Function
    End Function
    ''' <summary>
    ''' True only when inmac equals the physical address text of an Ethernet interface on this
    ''' machine; a length differing from macident's rejects it before any interfaces are read.
    ''' </summary>
    Public Function CheckMacIdents(ByVal inmac As String) As Boolean
        On Error Resume Next
        CheckMacIdents = False
        If Len(inmac) <> Len(macident) Then
            Exit Function
        End If
        Dim nic As NetworkInterface
        Dim macadress As String
        Dim tln As String = inmac
        For Each nic In NetworkInterface.GetAllNetworkInterfaces
            If nic.NetworkInterfaceType = NetworkInterfaceType.Ethernet Then
                macadress = Trim(String.Format("{0}", nic.GetPhysicalAddress))
                If tln = macadress Then
                    Return True
                End If
            End If
        Next
    End Function
    ''' <summary>The registration text for this workstation, with the phone and e-mail of REG.CFG.</summary>
    Public Function RegistrationInfo() As String
        ' Builds name=value lines joined by CRLF, with no CRLF after the last one; Phone and Email
        ' are read from REG.CFG through lstFile.
        On Error Resume Next
        Dim reque As String
        Call LoadfiletoList((DBPath & "CONFIG\REG.CFG"), frmNull.lstFile)
        reque = "Version=" & VersionText & CRLF
        reque = reque & "Serial=" & "903592744315" & CRLF
        reque = reque & "Org=" & CmpnyNm & CRLF
        reque = reque & "Name=" & CompAdmin & CRLF
        reque = reque & "Phone=" & LoadStrParam("Phone=", frmNull.lstFile) & CRLF
        reque = reque & "Email=" & LoadStrParam("Email=", frmNull.lstFile) & CRLF
        reque = reque & "Comp=" & computername & CRLF
        reque = reque & "MACid=" & macident & CRLF
        reque = reque & "Editors=" & Trim(Str(max_editors)) & CRLF
        reque = reque & "FeatureSet= " & Trim(Str(FeatureSet))
        RegistrationInfo = reque
    End Function
    Public Sub SetPDMoptions(ByRef tauth As String)
        On Error Resume Next
        Dim tok As Boolean
        Dim answer As MsgBoxResult
        Dim reque As String
        Dim dk As Integer
        Dim auth As String
        Dim trstr As String
        Dim icnt As Integer
        Dim txtLine As String

        tok = False
        Dim cs1 As String
        Dim cs2 As String
        Dim newmxe As Integer
        Dim oldperm As String
        Dim newperm As Integer
        Dim fsc As Integer
        Dim newfsc As Short
        Dim fsn As Integer

        auth = tauth
        trialmode = False
        ' An "X" prefix updates the trial authorization and switches to the stored company code; a
        ' "T" prefix marks trial mode and is stripped before the checksum test.
        If Left(auth, 1) = "X" Then
            Call UpdateTrialAuth(auth)
            auth = GetCompAuth()
        End If
        If Left(auth, 1) = "T" Then
            trialmode = True
            auth = Right(auth, Len(auth) - 1)
        End If
        trstr = auth
        cs1 = Left(trstr, 2)
        trstr = Right(trstr, Len(trstr) - 2)
        fsn = GetCsum(trstr)
        ' The first two characters are a checksum: with GetCsum of the rest returning 1234, they
        ' must be "34". If they don't match, or the root code fails CheckCompAuth, registration
        ' info goes to the clipboard and the user may enter a new code; declining, or entering one
        ' that fails CheckCompAuth, ends the program.
        If Right(Trim(Str(fsn)), 2) <> cs1 Or CheckCompAuth(getrootauth(auth)) = False Then
            MsgBox("Authorization Code error.  There is a listing for this workstation's name, '" & _
                computername & "', in the database but the listed MACid might be different.  Contact administrator.")
            reque = RegistrationInfo()

            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(reque)
            answer = MsgBox("Registration info for this workstation has been copied to the clipboard.  Enter new authorization code?", MsgBoxStyle.YesNo)
            If answer = MsgBoxResult.Yes Then
                reque = InputBox("Enter Authorization Code:", "PDMLynx Security", "")
                If (CheckCompAuth(getrootauth(reque)) = False) Then
                    MsgBox("Incorrect Authorization Code for this workstation.")
                    End
                End If
                'chk for lem command data
                For icnt = 0 To frmNull.lstComp.Items.Count - 1
                    trstr = frmNull.lstComp.Items(icnt).ToString
                    ' The accepted code is stored in this computer's row of lstComp and saved to
                    ' WRKSTN2.PSW, and trstr becomes that code without its two checksum
                    ' characters.
                    If computername = GetLineArg(trstr, 1) Then
                        Call VB6.SetItemString(frmNull.lstComp, icnt, _
                            computername & TB & _
                            macident & TB & GetLineArg(trstr, 3) & TB & _
                            GetLineArg(trstr, 4) & TB & reque)
                        Call WritePassFileList((DBPath & "CONFIG\WRKSTN2.PSW"), frmNull.lstComp, False)
                        trstr = Right(reque, Len(reque) - 2)
                        Exit For
                    End If

                Next
            Else
                End
            End If
        End If
        ' The last four characters are two hex bytes offset by GetCsum of the preceding text. For
        ' cs2 "1F07" and a checksum of 1203: dk=31, fsc=7, newmxe=31-12=19, newfsc=7-3=4.
        cs2 = Right(trstr, 4)
        dk = Val("&H" & (Left(cs2, 2)))
        fsc = Val("&H" & (Right(cs2, 2)))
        trstr = Left(trstr, Len(trstr) - 4)
        cs1 = Trim(Str(GetCsum(trstr)))
        newmxe = dk - Val(Left(cs1, 2))
        newfsc = fsc - Val(Right(cs1, 2))
        'Check licenses
        While True
            max_editors = 0
            For icnt = 0 To frmNull.lstPass.Items.Count - 1
                txtLine = frmNull.lstPass.Items(icnt).ToString
                oldperm = GetLineArg(txtLine, 3)
                oldperm = Trim(Str(Val(oldperm)))
                newperm = Val(oldperm)
                If (newperm And 2) = 2 Then
                    max_editors = max_editors + 1
                End If
            Next
            If max_editors > newmxe Then
                'Drop an editor
                For icnt = 0 To frmNull.lstPass.Items.Count - 1
                    txtLine = frmNull.lstPass.Items(icnt).ToString
                    oldperm = GetLineArg(txtLine, 3)
                    oldperm = Trim(Str(Val(oldperm)))
                    newperm = Val(oldperm)
                    If (newperm And 2) = 2 Then
                        newperm = newperm - 2
                        If (newperm And EDIT_ECOS) = EDIT_ECOS Then
                            newperm = newperm - EDIT_ECOS
                        End If
                        max_editors = max_editors - 1
                        Call VB6.SetItemString(frmNull.lstPass, icnt, _
                            GetLineArg(txtLine, 1) & TB & _
                            GetLineArg(txtLine, 2) & TB & _
                            Trim(Str(newperm)) & TB & _
                            GetLineArg(txtLine, 4) & TB & _
                            GetLineArg(txtLine, 5))
                        tok = True
                        Call WritePassFileList((DBPath & "CONFIG\PCHECK2.PSW"), frmNull.lstPass, False)
                        Call LoadPassfile((DBPath & "CONFIG\PCHECK2.PSW"), frmNull.lstPass)
                        Continue While
                    End If
                Next
            End If
            Exit While
        End While
        If tok = True Then
            MsgBox("Some usernames had their 'Edit Document' rights removed to reduce the number of document editors to the new authorization code's license size.")
        End If
        ' max_editors ends as the licensed count, not the number just counted.
        max_editors = newmxe
        FeatureSet = newfsc
        ' Every feature flag is cleared and then set from one bit each: 1 PRODCONFIG_VIEW, 2
        ' EXTDATA, 4 WORK_MGR, 8 SALES_ENTRY, 16 BACKLOG_VIEW, 32 SHIP_LOG, 64 RMA_ACCESS; newfsc
        ' 4 enables only WORK_MGR.
        PRODCONFIG_VIEW = False
        EXTDATA = False
        WORK_MGR = False
        SALES_ENTRY = False
        BACKLOG_VIEW = False
        SHIP_LOG = False
        RMA_ACCESS = False
        If (newfsc And 1) = 1 Then
            PRODCONFIG_VIEW = True
        End If
        If (newfsc And 2) = 2 Then
            EXTDATA = True
        End If
        If (newfsc And 4) = 4 Then
            WORK_MGR = True
        End If
        If (newfsc And 8) = 8 Then
            SALES_ENTRY = True
        End If
        If (newfsc And 16) = 16 Then
            BACKLOG_VIEW = True
        End If
        If (newfsc And 32) = 32 Then
            SHIP_LOG = True
        End If
        If (newfsc And 64) = 64 Then
            RMA_ACCESS = True
        End If

        ' In trial mode TrialEndDate is the text after CompAuth in the root code; otherwise it is
        ' cleared.
        If trialmode Then 'NVX code assigned
            auth = getrootauth(auth)
            TrialEndDate = GetRightOf(auth, CompAuth)
        Else
            TrialEndDate = ""
        End If
    End Sub
    Public Function GetBOMListPN(ByRef LineIn As String) As String
        On Error Resume Next
        Dim tln As String = LineIn
        GetBOMListPN = ""
        ' The part number is the second tab-separated field.
        GetBOMListPN = GetLineArg(tln, 2)
    End Function
    Public Function GetBOMListQty(ByRef LineIn As String) As String
        On Error Resume Next
        Dim tln As String = LineIn
        GetBOMListQty = ""
        ' Drops up to two leading fields and one extra leading tab, then takes the text before the
        ' first space: "1\tP100\t\t5 EA\tR1" gives "5", since quantity and unit share one field.
        If InStr(tln, TB) > 0 Then
            tln = GetRightOf(tln, TB)
        End If
        If InStr(tln, TB) > 0 Then
            tln = GetRightOf(tln, TB)
        End If
        If Left(tln, 1) = TB Then
            tln = Right(tln, Len(tln) - 1)
        End If
        GetBOMListQty = GetLeftOf(tln, " ")
    End Function
    Public Function GetBOMListUOM(ByRef LineIn As String) As String
        On Error Resume Next
        Dim tln As String = LineIn
        GetBOMListUOM = ""
        If InStr(tln, TB) > 0 Then
            tln = Right(tln, Len(tln) - InStr(tln, TB))
        End If
        If InStr(tln, TB) > 0 Then
            tln = Right(tln, Len(tln) - InStr(tln, TB))
        End If
        If Left(tln, 1) = TB Then
            tln = Right(tln, Len(tln) - 1)
        End If
        ' Returns the text after the first space up to the next tab ("EA" for the line above); a
        ' field without a space, or no tab after it, gives "".
        If InStr(tln, TB) > 0 Then
            If InStr(GetLineArg(tln, 1), " ") > 0 Then
                tln = Right(tln, Len(tln) - InStr(tln, " "))
                GetBOMListUOM = Left(tln, InStr(tln, TB) - 1)
            End If
        End If
    End Function
    Public Function GetBOMListRefs(ByRef LineIn As String) As String
        On Error Resume Next
        Dim tln As String = LineIn
        GetBOMListRefs = ""
        If InStr(tln, TB) > 0 Then
            tln = Right(tln, Len(tln) - InStr(tln, TB))
        End If
        If InStr(tln, TB) > 0 Then
            tln = Right(tln, Len(tln) - InStr(tln, TB))
        End If
        If Left(tln, 1) = TB Then
            tln = Right(tln, Len(tln) - 1)
        End If
        ' After the same skipping, drops the quantity/unit field and the one after it, then
        ' returns the next field up to its tab: "1\tP100\t\t5 EA\tX\tR1,R2\tN" gives "R1,R2";
        ' fewer fields give "".
        If InStr(tln, TB) > 0 Then
            tln = Right(tln, Len(tln) - InStr(tln, TB))
        End If
        If InStr(tln, TB) > 0 Then
            tln = Right(tln, Len(tln) - InStr(tln, TB))
            If InStr(tln, TB) > 0 Then
                tln = GetLeftOf(tln, TB)
            End If
            GetBOMListRefs = tln
        End If
    End Function
End Module
