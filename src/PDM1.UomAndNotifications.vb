' Supplies shared helpers for unit-of-measure codes, the startup configuration check, the current
' key and description, notification queues and trial setup. LoadUOM fills a combo box with short
' unit codes, and SetUOM expands one code into its long name. SendOutNotification and
' SendOldNotifs each append a line to a notification file unless a case-insensitive match is
' already there; the first may also email every recipient listed for that file. Several procedures
' use frmNull's list boxes as shared scratch buffers, so a call overwrites whatever an earlier
' call loaded there. Every procedure uses On Error Resume Next, so a failing statement is skipped
' and the next one runs.
Option Strict Off
Option Explicit On
Imports System.IO
Imports Microsoft.VisualBasic.Compatibility
Partial Module PDM1
    ''' <summary>
    ''' Replaces the combo box's items with a fixed set of codes; the order matches the branches in
    ''' SetUOM.
    ''' </summary>
    Public Sub LoadUOM(ByRef inlst As System.Windows.Forms.ComboBox)
        On Error Resume Next
        inlst.Items.Clear()
        inlst.Items.Add("AR")
        inlst.Items.Add("BTU")
        inlst.Items.Add("BX")
        inlst.Items.Add("CM")
        inlst.Items.Add("CNT")
        inlst.Items.Add("CS")
        inlst.Items.Add("DAY")
        inlst.Items.Add("DR")
        inlst.Items.Add("DZ")
        inlst.Items.Add("EA")
        inlst.Items.Add("FO")
        inlst.Items.Add("FT")
        inlst.Items.Add("GAL")
        inlst.Items.Add("GM")
        inlst.Items.Add("GR")
        inlst.Items.Add("HR")
        inlst.Items.Add("IN")
        inlst.Items.Add("KG")
        inlst.Items.Add("LB")
        inlst.Items.Add("LI")
        inlst.Items.Add("LOT")
        inlst.Items.Add("ME")
        inlst.Items.Add("M2")
        inlst.Items.Add("M3")
        inlst.Items.Add("MI")
        inlst.Items.Add("MIN")
        inlst.Items.Add("ML")
        inlst.Items.Add("MO")
        inlst.Items.Add("OZ")
        inlst.Items.Add("PK")
        inlst.Items.Add("PR")
        inlst.Items.Add("PT")
        inlst.Items.Add("QT")
        inlst.Items.Add("RL")
        inlst.Items.Add("SET")
        inlst.Items.Add("SHT")
        inlst.Items.Add("TON")
        inlst.Items.Add("TUBE")
        inlst.Items.Add("WK")
        inlst.Items.Add("YD")
        inlst.Items.Add("YR")
        ' A single space is the last choice; SetUOM has no case for it and returns it unchanged.
        inlst.Items.Add(" ")
    End Sub
    ''' <summary>
    ''' Matches only exact, case-sensitive codes with no trimming. For example, "LB" gives "POUNDS",
    ''' while "lb" or "LB " reach the Else branch and come back as given. The ByRef argument is not
    ''' changed.
    ''' </summary>
    Public Function SetUOM(ByRef tuom As String) As String
        On Error Resume Next
        SetUOM = ""
        If tuom = "AR" Then
            SetUOM = "AS REQ'D"
        ElseIf tuom = "BTU" Then
            SetUOM = "BTUs"
        ElseIf tuom = "BX" Then
            SetUOM = "BOXES"
        ElseIf tuom = "CM" Then
            SetUOM = "CENTIMETERS"
        ElseIf tuom = "CNT" Then
            SetUOM = "COUNT"
        ElseIf tuom = "CS" Then
            SetUOM = "CASES"
        ElseIf tuom = "DAY" Then
            SetUOM = "DAYS"
        ElseIf tuom = "DR" Then
            SetUOM = "DRUMS"
        ElseIf tuom = "DZ" Then
            SetUOM = "DOZEN"
        ElseIf tuom = "EA" Then
            SetUOM = "EACH"
        ElseIf tuom = "FO" Then
            SetUOM = "FLUID OUNCES"
        ElseIf tuom = "FT" Then
            SetUOM = "FEET"
        ElseIf tuom = "GAL" Then
            SetUOM = "GALLONS"
        ElseIf tuom = "GM" Then
            SetUOM = "GRAMS"
        ElseIf tuom = "GR" Then
            SetUOM = "GROSS"
        ElseIf tuom = "HR" Then
            SetUOM = "HOURS"
        ElseIf tuom = "IN" Then
            SetUOM = "INCHES"
        ElseIf tuom = "KG" Then
            SetUOM = "KILOGRAMS"
        ElseIf tuom = "LB" Then
            SetUOM = "POUNDS"
        ElseIf tuom = "LI" Then
            SetUOM = "LITERS"
        ElseIf tuom = "LOT" Then
            SetUOM = "LOTS"
        ElseIf tuom = "ME" Then
            SetUOM = "METERS"
        ElseIf tuom = "M2" Then
            SetUOM = "SQUARE METERS"
        ElseIf tuom = "M3" Then
            SetUOM = "CUBIC METERS"
        ElseIf tuom = "MI" Then
            SetUOM = "MILES"
        ElseIf tuom = "MIN" Then
            SetUOM = "MINUTES"
        ElseIf tuom = "ML" Then
            SetUOM = "MILLILITERS"
        ElseIf tuom = "MO" Then
            SetUOM = "MONTHS"
        ElseIf tuom = "OZ" Then
            SetUOM = "OUNCES"
        ElseIf tuom = "PK" Then
            SetUOM = "PACKS"
        ElseIf tuom = "PR" Then
            SetUOM = "PAIRS"
        ElseIf tuom = "PT" Then
            SetUOM = "PINTS"
        ElseIf tuom = "QT" Then
            SetUOM = "QUARTS"
        ElseIf tuom = "RL" Then
            SetUOM = "ROLLS"
        ElseIf tuom = "SET" Then
            SetUOM = "SETS"
        ElseIf tuom = "SHT" Then
            SetUOM = "SHEETS"
        ElseIf tuom = "TON" Then
            SetUOM = "TONS"
        ElseIf tuom = "TUBE" Then
            SetUOM = "TUBES"
        ElseIf tuom = "WK" Then
            SetUOM = "WEEKS"
        ElseIf tuom = "YD" Then
            SetUOM = "YARDS"
        ElseIf tuom = "YR" Then
            SetUOM = "YEARS"
        Else
            ' Any unknown text is returned as is, so an empty input returns an empty string.
            SetUOM = tuom
        End If
    End Function
    ''' <summary>
    ''' Checks five configuration items in a fixed order: part numbers, categories, documents,
    ''' organization and ECOs. For each missing item, a user allowed to administer gets the modal
    ''' config dialog, and the check then moves on to the next item without looking at the same one
    ''' again. Any other user sees a message, and End stops the whole program. One call can
    ''' therefore open the dialog up to five times.
    ''' </summary>
    Public Sub checkmincfgfiles()
        On Error Resume Next
        If Not File.Exists(DBPath & "CONFIG\PN.CFG") Then
            If IsUserAllowed(ADMINISTER) = True Then
                frmConfig.ShowDialog()
            Else
                MsgBox("PDMLynx Part Numbers not configured yet.  See administrator.")
                End
            End If
        End If
        ' Categories count as configured when at least one .TXT file matches the pattern; fdir
        ' returning an empty string means none was found.
        If fdir(DBPath & "CONFIG\Categories\*.TXT") = "" Then
            If IsUserAllowed(ADMINISTER) = True Then
                frmConfig.ShowDialog()
            Else
                MsgBox("PDMLynx Product Categories not configured yet.  See administrator.")
                End
            End If
        End If
        If Not File.Exists(DBPath & "CONFIG\DOCS.CFG") Then
            If IsUserAllowed(ADMINISTER) = True Then
                frmConfig.ShowDialog()
            Else
                MsgBox("PDMLynx Documents not configured yet.  See administrator.")
                End
            End If
        End If
        If Not File.Exists(DBPath & "CONFIG\ORG.CFG") Then
            If IsUserAllowed(ADMINISTER) = True Then
                frmConfig.ShowDialog()
            Else
                MsgBox("PDMLynx Organization not configured yet.  See administrator.")
                End
            End If
        End If
        If Not File.Exists(DBPath & "CONFIG\ECOS.CFG") Then
            If IsUserAllowed(ADMINISTER) = True Then
                frmConfig.ShowDialog()
            Else
                MsgBox("PDMLynx ECOs not configured yet.  See administrator.")
                End
            End If
        End If
    End Sub
    ''' <summary>
    ''' The key is trimmed, then kept both in CurrentKey and as a registry value under the current
    ''' user.
    ''' </summary>
    Public Sub SetKey(ByRef inkey As String)
        On Error Resume Next

        CurrentKey = Trim(inkey)
        ADVAPI32.RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "CurrentKey", CurrentKey)
    End Sub

    ''' <summary>
    ''' Unlike SetKey, the text is not trimmed. A Nothing argument becomes "" in the caller's
    ''' variable too, because the parameter is ByRef.
    ''' </summary>
    Public Sub SetDesc(ByRef indesc As String)
        On Error Resume Next

        If IsNothing(indesc) = True Then
            indesc = ""
        End If
        CurrentDescription = indesc
        ADVAPI32.RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "CurrentDesc", CurrentDescription)
    End Sub
    Public Sub SendOutNotification(ByRef notiffile As String, ByRef notifstr As String)
        On Error Resume Next
        Dim i As Integer
        Dim allstr As String

        ' In debug mode, nothing is written and no email is sent.
        If debugmode = True Then
            Exit Sub
        End If
        Cursor.Current = Cursors.WaitCursor
        ' Loads the existing queue into frmNull.lstFile and compares each line case-insensitively.
        ' A match exits before writing or emailing, so a repeated notification is neither stored
        ' nor resent.
        If File.Exists(DBPath & NotifPath & notiffile & ".DAT") = True Then
            'check for current msg
            LoadNotifFile(notiffile, frmNull.lstFile)
            For i = 0 To frmNull.lstFile.Items.Count - 1
                If UCase(notifstr) = UCase(frmNull.lstFile.Items(i).ToString) Then
                    Cursor.Current = Cursors.Default
                    'had it, get out
                    Exit Sub
                End If
            Next
        End If
        'write it
        WriteNotifLine(notiffile, notifstr, True)
        If EmailEnabled = True Then
            'get the Email addresses and send the emails
            If InStr(EmailBodyText, "(PDMLynx auto-generated Email notification)") = 0 Then
                ' EmailBodyText is global, so the header is added only when it is not already
                ' present; without this check, each call would stack another copy.
                EmailBodyText = "(PDMLynx auto-generated Email notification)" & Enewline & _
                          EmailBodyText
            End If
            ' Fills frmNull.lstTemp with the addresses for this file. When the list is empty, the
            ' progress window and sending are both skipped.
            GetNotifEmails(notiffile, frmNull.lstTemp)
            If frmNull.lstTemp.Items.Count = 0 Then
                'nobody is on the list
                Cursor.Current = Cursors.Default
            Else
                ' Wording depends on which notification file this is. For example, ECO2NOTFILE
                ' produces "Sending emails to " followed by ECOaprv2 and " group.", while any file
                ' not listed here produces "individuals."
                If notiffile = ECO1NOTFILE Then
                    allstr = ECOaprv1 & " group."
                ElseIf notiffile = ECO2NOTFILE Then
                    allstr = ECOaprv2 & " group."
                ElseIf notiffile = ECO3NOTFILE Then
                    allstr = ECOaprv3 & " group."
                ElseIf notiffile = ECO4NOTFILE Then
                    allstr = ECOaprv4 & " group."
                ElseIf notiffile = ECO5NOTFILE Then
                    allstr = ECOaprv5 & " group."
                ElseIf notiffile = ALLENGSFILE Then
                    allstr = "document editors."
                ElseIf notiffile = INVOICEFILE Then
                    allstr = "invoice group."
                Else
                    allstr = "individuals."
                End If
                'display the progress
                frmProgress.Text = "Sending emails to " & allstr
                ' Maximum is the recipient count plus one, and Value starts at 1, so after the
                ' last send Value equals Maximum. For example, with 3 recipients the value goes 1,
                ' 2, 3, 4.
                frmProgress.Prog1.Maximum = frmNull.lstTemp.Items.Count + 1
                frmProgress.Prog1.Value = 1
                frmProgress.Show()
                frmProgress.Height = 60
                ' DoEvents lets the progress window paint before the loop starts and after each
                ' step.
                System.Windows.Forms.Application.DoEvents()
                For i = 0 To frmNull.lstTemp.Items.Count - 1
                    'Call the email subroutine
                    Send_Email(EmailBodyText, notifstr, frmNull.lstTemp.Items(i).ToString, GetUserEmail(UserName))
                    frmProgress.Prog1.Value = frmProgress.Prog1.Value + 1
                    System.Windows.Forms.Application.DoEvents()
                Next
                frmProgress.Close()
            End If
        End If
        Cursor.Current = Cursors.Default
    End Sub
    Public Sub SendOldNotifs(ByRef notiffile As String, ByRef notifstr As String)
        On Error Resume Next
        Dim i As Integer
        Dim allstr As String

        ' Builds the stored line from fields of notifstr. An ECR uses fields 2, 5 and 4 plus the
        ' time of day; anything else uses the ECO name and fields 2, 3 and 6, joined by TB.
        If GetLineArg(notifstr, 1) = "ECR" Then
            allstr = "ECR for: " + GetLineArg(notifstr, 2) + TB + GetLineArg(notifstr, 5) + TB + GetLineArg(notifstr, 4) + TB + TimeOfDay
        Else
            allstr = CmpnyECOname + " for: " + GetLineArg(notifstr, 2) + TB + GetLineArg(notifstr, 3) + TB + GetLineArg(notifstr, 6)
        End If
        ' Same case-insensitive duplicate check as SendOutNotification, but against the .NOT file,
        ' and with no email step.
        If File.Exists(DBPath & NotifPath & notiffile & ".NOT") = True Then
            'check for dupe msg
            LoadfiletoList(DBPath & NotifPath & notiffile & ".NOT", frmNull.lstFile)
            For i = 0 To frmNull.lstFile.Items.Count - 1
                If UCase(allstr) = UCase(frmNull.lstFile.Items(i).ToString) Then
                    'had it, get out
                    Cursor.Current = Cursors.Default
                    Exit Sub
                End If
            Next
        End If
        'write it
        WriteFileLine(DBPath & NotifPath & notiffile & ".NOT", allstr, True)
    End Sub
    ''' <summary>
    ''' Joins all list items into one string, each followed by Enewline, with every tab replaced by
    ''' eight non-breaking space entities.
    ''' </summary>
    Public Function MakeStringFromList(ByRef inlist As System.Windows.Forms.ListBox) As String
        On Error Resume Next
        Dim index As Integer
        Dim tpos As Integer
        Dim altstr As String
        Dim salt As String
        Dim allstr As String

        allstr = ""
        For index = 0 To inlist.Items.Count - 1
            'get a string
            altstr = inlist.Items(index).ToString
            ' After each tab is replaced, the scan starts again from the first character. The loop
            ' ends only when a full pass finds no tab. For example, "A" TB "B" becomes "A"
            ' followed by eight &nbsp; and then "B".
            While (1)
                ' An empty item skips this loop and reaches Exit While at once, adding only
                ' Enewline.
                For tpos = 1 To Len(altstr)
                    'find a tab
                    If Mid(altstr, tpos, 1) = TB Then
                        'swap them out for a multiple space
                        salt = Left(altstr, tpos - 1) + "&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;&nbsp;" + Right(altstr, Len(altstr) - tpos)
                        altstr = salt
                        GoTo nextpls
                    End If
                Next
                ' Reached only when a full pass finds no tab; the GoTo jumps past it and restarts
                ' the scan.
                Exit While
nextpls:
            End While
            'always add the listing
            allstr = allstr + altstr + Enewline
        Next
        ' An empty list returns "".
        Return allstr
    End Function
    Public Sub UpdateTrialAuth(ByRef tauth As String)
        On Error Resume Next
        Dim i As Integer
        Dim a1str As String
        Dim armstr As String

        ' Only values starting with "X" change anything; for all others, no mode or flag is set.
        If Left(tauth, 1) <> "X" Then
            Exit Sub
        End If
        a1str = tauth
        trialmode = True
        ' Adds 30 days to today's OA date. For example, today plus 30.0 is the same time of day 30
        ' days later, which is then formatted as text and converted to the hex date form.
        TrialEndDate = MakeAbsoluteHexDate(CStr(Date.FromOADate(Today.ToOADate + 30)))
        ' Trial mode allows two editors and turns off seven feature flags. These settings stay in
        ' place even if no list entry matches below.
        max_editors = 2
        PRODCONFIG_VIEW = False
        EXTDATA = False
        WORK_MGR = False
        SALES_ENTRY = False
        BACKLOG_VIEW = False
        SHIP_LOG = False
        RMA_ACCESS = False
        For i = 0 To frmNull.lstComp.Items.Count - 1
            armstr = frmNull.lstComp.Items(i).ToString
            Dim prtname As String
            ' Field 5 of each workstation entry is compared exactly with the full tauth value.
            prtname = GetLineArg(armstr, 5)
            'find the user
            If prtname = a1str Then
                Dim auth As String
                ' Computes the authorization from fields 1 and 2 of the matching entry.
                auth = GetFullAuth(GetLineArg(frmNull.lstComp.Items(i).ToString, 1), GetLineArg(frmNull.lstComp.Items(i).ToString, 2))
                ' Keeps what GetLeftOf returns for the entry and puts auth in place of the matched
                ' value.
                prtname = GetLeftOf(frmNull.lstComp.Items(i).ToString, prtname)
                'rewrite the whole list since we are here
                VB6.SetItemString(frmNull.lstComp, i, prtname & auth)
                ' The whole list is written back to WRKSTN2.PSW, and the loop stops at the first
                ' match, so later duplicates are left unchanged.
                WritePassFileList(DBPath & "CONFIG\WRKSTN2.PSW", frmNull.lstComp, False)
                Exit Sub
            End If
        Next
    End Sub
End Module
