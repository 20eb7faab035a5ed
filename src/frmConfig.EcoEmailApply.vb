' Saves the configuration form's settings pages to files under the CONFIG folder of DBPath and
' copies the same values into shared variables, so the running program uses them without
' reloading. resortdocs reorders the shared doc table to follow the order of buttons across every
' document type. The category, ECO and email apply handlers each rebuild a list box, write it out
' as a config file, then disable their own Apply button. Several check-box buttons reset a checked
' state to unchecked and exit; the work then runs on the second CheckStateChanged event that the
' reset raises. Every routine with a body runs under On Error Resume Next, so a failing step is
' skipped and the following steps still run.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports Microsoft.Win32
Imports System.IO
Imports System.Drawing.Printing
Imports System.DirectoryServices

Partial Friend Class frmConfig
    Inherits System.Windows.Forms.Form
	''' <summary>
	''' Rebuilds doc so its rows follow button order. For each document type it selects the type,
	''' runs clearall and refreshdocs, then walks lstButtons and copies the matching doc slot into
	''' the next free row of tempdoc. Rows accumulate across all types, and doc slots whose name
	''' matches no button are dropped.
	''' </summary>
	Public Sub resortdocs()

        On Error Resume Next

        Dim i, j, k, l, ind, x As Integer

        ' Bounds of 20 give 21 entries per dimension; only slots 0-19 and indexes 0-20 are copied
        ' back.
        Dim tempdoc(20, 2, 20) As String

        For l = 0 To 19
            For ind = 0 To 10
                tempdoc(l, 0, ind) = ""
                tempdoc(l, 1, ind) = ""
            Next ind
        Next l
        j = 0

        Dim t1 As Integer
        ' The current type is saved here and selected again at the end, so the user's view returns
        ' to where it was.
        t1 = cmbDocType.SelectedIndex
        For i = 0 To cmbDocType.Items.Count - 1 'Scroll thru all doc types in this lib
            ' Changing SelectedIndex, then calling clearall and refreshdocs, means the inner loops
            ' read doc and lstButtons as they stand for this type.
            cmbDocType.SelectedIndex = i
            clearall()
            refreshdocs()
            For x = 0 To lstButtons.Items.Count - 1 'Loop thru all buttons
                For k = 0 To 19 'For all 20 doc button names/files
                    ' Only the first slot whose name field equals the button text is taken (Exit
                    ' For). For example, if the buttons read B, A and slot 0 is A, slot 1 is B,
                    ' then tempdoc row 0 gets slot 1 and row 1 gets slot 0.
                    If lstButtons.Items(x).ToString = doc(k, 0, 1) Then
                        For ind = 0 To 20
                            tempdoc(j, 0, ind) = doc(k, 0, ind)
                            tempdoc(j, 1, ind) = doc(k, 1, ind)
                        Next ind
                        ' j never resets between types, so rows from later types follow those of
                        ' earlier ones in the same table.
                        j = j + 1
                        Exit For
                    End If
                Next k
            Next x
        Next i
        ' Every slot is blanked first, so rows that tempdoc never filled do not keep stale
        ' entries.
        For l = 0 To 19
            For ind = 0 To 20
                doc(l, 0, ind) = ""
                doc(l, 1, ind) = ""
            Next ind
        Next l
        For l = 0 To 19
            For ind = 0 To 20
                doc(l, 0, ind) = tempdoc(l, 0, ind)
                doc(l, 1, ind) = tempdoc(l, 1, ind)
            Next ind
        Next l

        cmbDocType.SelectedIndex = t1

    End Sub

    Private Sub cmdAuth_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAuth.CheckStateChanged

    End Sub

    ''' <summary>
    ''' Any change is forced back to unchecked. The reset raises this event again, which sets 0 once
    ''' more and changes nothing, so the button never stays pressed.
    ''' </summary>
    Private Sub cmdBut_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdBut.CheckStateChanged

        On Error Resume Next

        cmdBut.CheckState = 0

    End Sub

    ''' <summary>
    ''' Commits the edited category list: renames files of renamed entries, creates files for new
    ''' ones, deletes files no entry names, then writes CAT.CFG. Renames run before creation so the
    ''' new name does not already exist as a blank file, which would make Rename fail.
    ''' </summary>
    Private Sub cmdCatApply_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCatApply.Click

        On Error Resume Next

        Dim filnam As String 'new filename
        Dim vText1, vText2, vText3 As String
        Dim tfield As Object
        Dim i As Integer

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        'Rename the files of all renamed categories

        For i = 0 To lstCategory.Items.Count - 1
            ' An edited entry holds "old~new". For "Parts~Widgets", InStr gives 6, Left takes 5
            ' characters ("Parts") and Right takes 13-6=7 ("Widgets").
            vText1 = lstCategory.Items.Item(i).ToString  'old name ~ new name
            If InStr(vText1, "~") Then
                vText2 = VB.Left(vText1, InStr(vText1, "~") - 1) 'old name
                vText3 = VB.Right(vText1, Len(vText1) - InStr(vText1, "~")) 'new name
                tfield = GetLineArg(vText2, 1)
                Rename(DBPath & "CONFIG\Categories\" & tfield & ".TXT", DBPath & "CONFIG\Categories\" & vText3 & ".TXT") 'rename the file
                tfield = GetLineArg(vText2, 2)
                ' An "L" in the old entry's second field is carried onto the renamed entry.
                If tfield = "L" Then
                    VB6.SetItemString((lstCategory), i, vText3 & TB & "L") 'set item in lstCategory
                Else
                    VB6.SetItemString((lstCategory), i, vText3) 'set item in lstCategory
                End If
            End If
        Next i

        'create files for any new entries
        For i = 0 To lstCategory.Items.Count - 1
            ' Entries without a file get one holding a single space line.
            filnam = Trim(GetLineArg(lstCategory.Items.Item(i).ToString, 1))
            If Not File.Exists(DBPath & "CONFIG\Categories\" & filnam & ".TXT") Then
                WriteFileLine(DBPath & "CONFIG\Categories\" & filnam & ".TXT", " ", False)
            End If
        Next i

        'delete any files which are not components of this library
        For Each fileName As String In My.Computer.FileSystem.GetFiles(DBPath & "CONFIG\Categories\", _
                FileIO.SearchOption.SearchTopLevelOnly, "*.TXT")

            ' The inner loop exits early on a case-insensitive match. If it runs to the end, i
            ' equals Count and the file is deleted. With an empty list the loop never runs, i
            ' stays 0 and equals Count, so every .TXT file is deleted.
            filnam = getfilefrompath(fileName)
            For i = 0 To lstCategory.Items.Count - 1
                vText1 = lstCategory.Items.Item(i).ToString
                tfield = GetLineArg(vText1, 1)
                If UCase(tfield & ".TXT") = UCase(filnam) Then Exit For
            Next i
            If i = lstCategory.Items.Count Then DeleteFile(fileName, False)

        Next

        ' The other form's category list is reloaded from the file just written, so both lists
        ' match.
        WriteFileList(DBPath & "CONFIG\CAT.CFG", lstCategory, False)
        LoadfiletoList(DBPath & "CONFIG\CAT.CFG", frmNull.lstCats)

        cmdCatApply.Enabled = False

        txtCat.Text = ""
        cmdCatCancel.Enabled = False
        cmdAddCat.Enabled = True
        cmdDelCat.Enabled = False
        cmdUpdate.Enabled = False

        Label1.Text = "Category"

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Unsaved edits are discarded by reloading lstCategory from CAT.CFG. Setting Tag to "+"
    ''' returns the add button to add mode.
    ''' </summary>
    Private Sub cmdCatCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCatCancel.Click

        On Error Resume Next

        cmdCatCancel.Enabled = False
        LoadfiletoList(DBPath & "CONFIG\CAT.CFG", lstCategory)
        cmdAddCat.Tag = "+"
        stopflashbuttons()
        cmdCatApply.Enabled = False
        txtCat.Text = ""
        txtCat.Enabled = False
        lstCategory.Focus()

    End Sub

    ''' <summary>
    ''' Runs on the unchecked transition. Deletes the file named in doc field 10 for side 0 of the
    ''' current button, in the "DEF" folder from getpath. Whatever the answer, the button's details
    ''' are refreshed.
    ''' </summary>
    Private Sub cmdDelADef_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelADef.CheckStateChanged

        On Error Resume Next

        Dim tstring As String

        If cmdDelADef.CheckState = 1 Then
            cmdDelADef.CheckState = 0
            Exit Sub
        End If
        Dim answer As MsgBoxResult = MsgBox("Confirm deletion of new default document for '" & doc(butindex, 0, 2) & "'.", MsgBoxStyle.YesNo)
        If answer = MsgBoxResult.Yes Then
            tstring = getpath(butindex, 0, "DEF") & doc(butindex, 0, 10)
            DeleteFile(tstring, True)
        End If
        lstButtons_SelectedIndexChanged(lstButtons, New System.EventArgs())

    End Sub

    ''' <summary>
    ''' Same as cmdDelADef but for side 1 of the doc entry.
    ''' </summary>
    Private Sub cmdDelBDef_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelBDef.CheckStateChanged

        On Error Resume Next

        Dim tstring As String

        If cmdDelBDef.CheckState = 1 Then
            cmdDelBDef.CheckState = 0
            Exit Sub
        End If
        Dim answer As MsgBoxResult = MsgBox("Confirm deletion of new default document for '" & doc(butindex, 1, 2) & "'.", MsgBoxStyle.YesNo)
        If answer = MsgBoxResult.Yes Then
            tstring = getpath(butindex, 1, "DEF") & doc(butindex, 1, 10)
            DeleteFile(tstring, True)
        End If
        lstButtons_SelectedIndexChanged(lstButtons, New System.EventArgs())

    End Sub

    ''' <summary>
    ''' A Tag of "&lt;" means an add is in progress, so Delete cancels it: the text box is hidden
    ''' and Tag and tooltips return to add mode. Otherwise the selected component is removed and
    ''' cmdStatApply is enabled so the change can be saved. With no selection RemoveAt raises, the
    ''' error is skipped, and the reset below still runs.
    ''' </summary>
    Private Sub cmdDelComp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelComp.Click

        On Error Resume Next

        If cmdAddComp.Tag.ToString = "<" Then
            txtComp.Enabled = False
            cmdAddComp.Tag = "+"
            ToolTip1.SetToolTip((cmdAddComp), "Add")
            ToolTip1.SetToolTip((cmdDelComp), "Delete")
            stopflashbuttons()
            Command15.Enabled = False
            Command18.Enabled = False
            _Label_10.Visible = False
            txtComp.Visible = False
        Else
            lstComp.Items.RemoveAt(lstComp.SelectedIndex)
            cmdStatApply.Enabled = True
            lstComp.Focus()
            Command15.Enabled = False
            Command18.Enabled = False
        End If

        cmdDelComp.Enabled = False
        txtComp.Text = ""
        cmdAddStat.Enabled = True
        cmdAddSrccd.Enabled = True
        lstComp.SelectedIndex = -1
        lstComp.Focus()

    End Sub

    ''' <summary>
    ''' Deletes the selected file from NVCURRENT after confirmation, then loadversions refills both
    ''' version lists.
    ''' </summary>
    Private Sub cmdDelCur_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelCur.CheckStateChanged

        On Error Resume Next

        Dim tstring As String

        If cmdDelCur.CheckState = 1 Then
            cmdDelCur.CheckState = 0
            Exit Sub
        End If
        Dim answer As MsgBoxResult = MsgBox("Confirm deletion of '" & lstCurVer.Items.Item(lstCurVer.SelectedIndex).ToString & "'?", MsgBoxStyle.YesNo)
        If answer = MsgBoxResult.No Then Exit Sub

        tstring = DBPath & "CONFIG\NVCURRENT\" & lstCurVer.Items.Item(lstCurVer.SelectedIndex).ToString
        DeleteFile(tstring, True)
        loadversions()

    End Sub

    ''' <summary>
    ''' Deletes the selected file from NVHISTORY after confirmation, then loadversions refills both
    ''' version lists.
    ''' </summary>
    Private Sub cmdDelOld_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelOld.CheckStateChanged

        On Error Resume Next

        Dim tstring As String

        If cmdDelOld.CheckState = 1 Then
            cmdDelOld.CheckState = 0
            Exit Sub
        End If
        Dim answer As MsgBoxResult = MsgBox("Confirm deletion of '" & lstOldVer.Items.Item(lstOldVer.SelectedIndex).ToString & "'?", MsgBoxStyle.YesNo)
        If answer = MsgBoxResult.No Then Exit Sub

        tstring = DBPath & "CONFIG\NVHISTORY\" & lstOldVer.Items.Item(lstOldVer.SelectedIndex).ToString
        DeleteFile(tstring, True)
        loadversions()

    End Sub

    ''' <summary>
    ''' Same as cmdDelComp, applied to the source code list, its text box and its buttons.
    ''' </summary>
    Private Sub cmdDelSrccd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelSrccd.Click

        On Error Resume Next

        If cmdAddSrccd.Tag.ToString = "<" Then
            txtSrcCode.Enabled = False
            cmdAddSrccd.Tag = "+"
            ToolTip1.SetToolTip((cmdAddSrccd), "Add")
            ToolTip1.SetToolTip((cmdDelSrccd), "Delete")
            stopflashbuttons()
            Command9.Enabled = False
            Command14.Enabled = False
            _Label_9.Visible = False
            txtSrcCode.Visible = False
        Else
            lstSrcCode.Items.RemoveAt(lstSrcCode.SelectedIndex)
            cmdStatApply.Enabled = True
            lstSrcCode.Focus()
            Command9.Enabled = False
            Command14.Enabled = False
        End If

        cmdDelSrccd.Enabled = False
        txtSrcCode.Text = ""
        cmdAddStat.Enabled = True
        cmdAddComp.Enabled = True
        lstSrcCode.SelectedIndex = -1
        lstSrcCode.Focus()

    End Sub

    ''' <summary>
    ''' Writes ECOS.CFG, copies the values to the shared ECO variables, renames the "pending" status
    ''' in STAT2.CFG, and relabels controls with the chosen name.
    ''' </summary>
    Private Sub cmdECOApply_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdECOApply.Click

        On Error Resume Next

        Dim vntDelim As String
        Dim i As Integer
        Dim vtext As String

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor


        ' Blank names get defaults before they are saved or used in labels.
        If txtECOname.Text = "" Then txtECOname.Text = "ECO"
        If txtECOrefname.Text = "" Then txtECOrefname.Text = "Reference"

        lstfile2.Items.Clear()
        lstfile2.Items.Add("'ECO globals")
        lstfile2.Items.Add("ECO Approval 1=" & Trim(txtECO1.Text))
        lstfile2.Items.Add("ECO Approval 2=" & Trim(txtECO2.Text))
        lstfile2.Items.Add("ECO Approval 3=" & Trim(txtECO3.Text))
        lstfile2.Items.Add("ECO Approval 4=" & Trim(txtECO4.Text))
        lstfile2.Items.Add("ECO Approval 5=" & Trim(txtECO5.Text))
        ' Each requirement is weighted as first box + 2 × second + 3 × third, with checked = 1.
        ' Only the second box checked gives 2; only the third gives 3. Trim removes the leading
        ' space that Str adds to positive numbers.
        lstfile2.Items.Add("Approval 1 req=" & Trim(Str(chkECO1.CheckState + (2 * chkECO6.CheckState) + (3 * chkECO11.CheckState))))
        lstfile2.Items.Add("Approval 2 req=" & Trim(Str(chkECO2.CheckState + (2 * chkECO7.CheckState) + (3 * chkECO12.CheckState))))
        lstfile2.Items.Add("Approval 3 req=" & Trim(Str(chkECO3.CheckState + (2 * chkECO8.CheckState) + (3 * chkECO13.CheckState))))
        lstfile2.Items.Add("Approval 4 req=" & Trim(Str(chkECO4.CheckState + (2 * chkECO9.CheckState) + (3 * chkECO14.CheckState))))
        lstfile2.Items.Add("Approval 5 req=" & Trim(Str(chkECO5.CheckState + (2 * chkECO10.CheckState) + (3 * chkECO15.CheckState))))
        lstfile2.Items.Add("Second Auth req=" & Trim(Str(chkSecAuth.CheckState)))
        lstfile2.Items.Add("Auto Gen Refs=" & Trim(Str(chkAutoNbr.CheckState)))
        lstfile2.Items.Add("Show Latest=" & Trim(Str(chkShowLatest.CheckState)))
        lstfile2.Items.Add("ECO Name=" & Trim(txtECOname.Text))
        lstfile2.Items.Add("ECO Ref Name=" & Trim(txtECOrefname.Text))
        lstfile2.Items.Add("Require Imp Date=" & Trim(Str(chkImpDateReq.CheckState)))
        lstfile2.Items.Add("Require ECR=" & Trim(Str(chkReqECR.CheckState)))
        lstfile2.Items.Add("Sequence Signoffs=" & Trim(Str(chkSeqSign.CheckState)))

        WriteFileList(DBPath & "CONFIG\ECOS.CFG", lstfile2, False)

        ECOaprv1 = Trim(txtECO1.Text)
        ECOaprv2 = Trim(txtECO2.Text)
        ECOaprv3 = Trim(txtECO3.Text)
        ECOaprv4 = Trim(txtECO4.Text)
        ECOaprv5 = Trim(txtECO5.Text)
        ' The same formula as the file lines, so the shared values match what was saved.
        ECOaprv1req = (chkECO1.CheckState + (2 * chkECO6.CheckState) + (3 * chkECO11.CheckState))
        ECOaprv2req = (chkECO2.CheckState + (2 * chkECO7.CheckState) + (3 * chkECO12.CheckState))
        ECOaprv3req = (chkECO3.CheckState + (2 * chkECO8.CheckState) + (3 * chkECO13.CheckState))
        ECOaprv4req = (chkECO4.CheckState + (2 * chkECO9.CheckState) + (3 * chkECO14.CheckState))
        ECOaprv5req = (chkECO5.CheckState + (2 * chkECO10.CheckState) + (3 * chkECO15.CheckState))
        ECOSecAuthReq = chkSecAuth.CheckState
        ECOAutoGenRefs = chkAutoNbr.CheckState
        ECOShowLatest = chkShowLatest.CheckState
        ECOReqImpDate = chkImpDateReq.CheckState
        ECOReqECR = chkReqECR.CheckState
        ECOSeqSign = chkSeqSign.CheckState
        CmpnyECOname = txtECOname.Text
        CmpnyECOrefname = txtECOrefname.Text

		' lstfile2 can be reused because ECOS.CFG has already been written from it.
		LoadfiletoList(DBPath & "CONFIG\STAT2.CFG", lstfile2)

		For i = 0 To lstfile2.Items.Count - 1
			vtext = lstfile2.Items.Item(i).ToString
			' InStr here is case-sensitive. A matching line becomes the ECO name plus " pending",
			' then TB, then its old second field; with the name "ECN" it starts "ECN pending".
			' statlist is updated at the same index, so it must line up with the file's lines.
			If InStr(vtext, "pending") > 0 Then
				vntDelim = GetLineArg(vtext, 2)
				lstfile2.Items.Item(i) = CmpnyECOname & " pending" & TB & vntDelim
				statlist(i) = CmpnyECOname & " pending"
			End If
		Next i

		WriteFileList(DBPath & "CONFIG\STAT2.CFG", lstfile2, False)

        cmdECOApply.Enabled = False

        ' Captions built from the ECO name are refreshed so they show the new name at once.
        Check1(6).Text = CmpnyECOname & " approver: " & txtECO1.Text
        Check1(7).Text = CmpnyECOname & " approver: " & txtECO2.Text
        Check1(8).Text = CmpnyECOname & " approver: " & txtECO3.Text
        Check1(9).Text = CmpnyECOname & " approver: " & txtECO4.Text
        lblPNcfgB.Text = CmpnyECOname & " required to make new rev PN"

        _Label_37.Text = CmpnyECOname & " Signoff Groups:  (Departments or Users)"
        _Label_38.Text = "Sample " & CmpnyECOname & " signoff button"
        chkSecAuth.Text = "Second author required for 'Design Change' " & CmpnyECOname
        chkAutoNbr.Text = "Auto-generate " & CmpnyECOrefname & " #s"
        chkShowLatest.Text = "Always open showing latest " & CmpnyECOname

        TabPage10.Text = CmpnyECOname & "s"
        TabPage15.Text = CmpnyECOname & " Attribs"
        Check1(4).Text = "Write " & CmpnyECOname & "s"
        Check1(5).Text = "Rcv '" & CmpnyECOname & " Complete' notifs"

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Resets to unchecked, so the sample button never stays pressed.
    ''' </summary>
    Private Sub cmdECOSample_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdECOSample.CheckStateChanged

        On Error Resume Next

        cmdECOSample.CheckState = 0

    End Sub

    ''' <summary>
    ''' Checks the settings, writes EMAIL2.CFG through WritePassFileList, and copies the values to
    ''' the shared email variables.
    ''' </summary>
    Private Sub cmdEmailApply_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEmailApply.Click

        On Error Resume Next

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' With email on and neither host option checked, the settings are rejected only when
        ' server, user and password are all blank; one filled field is enough to pass.
        If Check2.CheckState = 1 Then
            If chkLocal.CheckState = 0 And chkPDMLynxHost.CheckState = 0 And Trim(txtServer.Text) = "" _
                And Trim(txtUser.Text) = "" And Trim(txtPass.Text) = "" Then
                MsgBox("If email notifications are enabled, either 'Use Local Host'/Use PDMLynxNotifier' must be checked or 'Mail Host', 'Account Name', and 'Password' must all be filled in.")
                Check2.Select()

                Exit Sub
            End If
        End If

        ' The return address is required unless the notifier host is used.
        If Trim(txtFrom.Text) = "" And Check2.Checked = True And chkPDMLynxHost.Checked = False Then
            MsgBox("If email notifications are enabled, 'Notification Default Return Address' must be filled in.")
            txtFrom.Select()

            Exit Sub
        End If

        lstfile2.Items.Clear()
        lstfile2.Items.Add("Server=" & txtServer.Text)
        lstfile2.Items.Add("Port=" & txtPort.Text)
        lstfile2.Items.Add("User=" & txtUser.Text)
        lstfile2.Items.Add("Pass=" & txtPass.Text)
        lstfile2.Items.Add("Dom=" & txtDom.Text)
        lstfile2.Items.Add("From=" & txtFrom.Text)
        If Check2.Checked = True Then
            lstfile2.Items.Add("Enable=Y")
            EmailEnabled = True
        Else
            lstfile2.Items.Add("Enable=N")
            EmailEnabled = False
        End If

        If chkAlwaysUseDefault.Checked = True Then
            lstfile2.Items.Add("AlwaysDef=Y")
            EmailAlwaysfromDefault = True
        Else
            lstfile2.Items.Add("AlwaysDef=N")
            EmailAlwaysfromDefault = False
        End If

		If chkSSL.Checked = True Then
			lstfile2.Items.Add("SSL=Y")
			EmailSSL = True
		Else
			lstfile2.Items.Add("SSL=N")
			EmailSSL = False
		End If

		WritePassFileList(DBPath & "CONFIG\EMAIL2.CFG", lstfile2, False)
		EmailServer = Trim(txtServer.Text)
        ' Val reads leading digits, so "25abc" gives 25 and a non-numeric entry gives 0.
        EmailPort = Val(txtPort.Text)
        EmailUser = Trim(txtUser.Text)
        EmailPass = Trim(txtPass.Text)
        EmailDomain = Trim(txtDom.Text)
        EmailAlwaysfromDefault = chkAlwaysUseDefault.Checked
        DefaultEmailFrom = txtFrom.Text

        cmdEmailApply.Enabled = False

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Runs on the unchecked transition. Sends a test message to the current user's address from
    ''' GetUserEmail. The sender is the unsaved text in txtFrom, so a test works before Apply.
    ''' </summary>
    Private Sub cmdEmailTest_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdEmailTest.CheckStateChanged

        On Error Resume Next

        If cmdEmailTest.CheckState = 1 Then
            cmdEmailTest.CheckState = 0
            Exit Sub
        End If

        If Trim(txtFrom.Text) = "" And chkPDMLynxHost.Checked = False Then
            MsgBox("Must first set a 'Notification Default Return Address.")
            txtFrom.Focus()
            Exit Sub
        End If

        Dim tstr As String = GetUserEmail(UserName)
        If tstr = "" Then MsgBox("No destination email for user " & UserName) : Exit Sub

        ' The same text is passed as both the first and second arguments.
        send_email(ProductName & " test email.", (ProductName & " test email."), (tstr), (txtFrom.Text))

    End Sub

    ''' <summary>
    ''' Moves the selected current version file into NVHISTORY. The copy overwrites an existing file
    ''' of the same name, and the original is deleted only if the copy raised no error.
    ''' </summary>
    Private Sub cmdMove_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMove.CheckStateChanged

        On Error Resume Next

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        If cmdMove.CheckState = 1 Then
            cmdMove.CheckState = 0
            Exit Sub
        End If

        cmdDelCur.Enabled = False
        cmdDelOld.Enabled = False

        Dim vText1 As String = lstCurVer.Items.Item(lstCurVer.SelectedIndex).ToString

        ' Err is cleared so that only the copy's outcome decides whether the original is deleted;
        ' an earlier skipped error would otherwise block it.
        Err.Clear()
        File.Copy(DBPath & "CONFIG\NVCURRENT\" & vText1, DBPath & "CONFIG\NVHISTORY\" & vText1, True)

        If Err.Number = 0 Then DeleteFile(DBPath & "CONFIG\NVCURRENT\" & vText1, False)

        loadversions()

        cmdOldVersion.Enabled = False
        cmdMove.Enabled = False

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

End Class
