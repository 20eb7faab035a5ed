' Loads the document-type table from a config file into the shared doc array, fills the user list
' from a password file and counts editor licenses, and limits the part-number prefix and revision
' separator boxes to single accepted keys. Timer1_Tick runs once and sets up the form: it writes
' default status and source-code files when they are missing, clears and disables the Apply
' buttons, reads the network drive from the registry, and then fills the database grid through
' UpdateDBGrid. Most key handlers only re-enable their tab's Apply button, so edits take effect
' only when applied. Most methods use On Error Resume Next, so a failing step is skipped and the
' steps after it still run.
Partial Friend Class frmConfig
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads DOCS.CFG into lstFile, then copies 21 numbered entries (keys prefixed "1" to "21")
    ''' into doc(i, side, field), where side 0 holds the primary settings and side 1 the secondary
    ''' ones. NumberOfDocuments ends one past the highest entry with a non-empty button type, so
    ''' gaps below it still count: if only entries 1 and 3 have a button type, it becomes 3.
    ''' </summary>
    Public Sub loaddocfile()
        On Error Resume Next
        Dim com As String
        Dim i As Short

        LoadfiletoList(DBPath & "CONFIG\DOCS.CFG", lstFile)
        NumberOfDocuments = 0
        For i = 0 To 20
            ' Str puts a leading space before a positive number and Trim removes it, so i = 0
            ' gives "1" and the key "1button type=".
            com = Trim(Str(i + 1))
            doc(i, 0, 0) = LoadStrParam(com & "button type=", lstFile)
            If doc(i, 0, 0) <> "" Then NumberOfDocuments = i + 1
            doc(i, 0, 1) = LoadStrParam(com & "default label=", lstFile)
            doc(i, 0, 13) = LoadStrParam(com & "always edit=", lstFile)
            doc(i, 0, 16) = LoadStrParam(com & "always view=", lstFile)
            doc(i, 0, 17) = LoadStrParam(com & "view by readonly=", lstFile)
            doc(i, 0, 18) = LoadStrParam(com & "doc pkg exclude=", lstFile)
            doc(i, 0, 2) = LoadStrParam(com & "primary label=", lstFile)
            doc(i, 0, 3) = LoadStrParam(com & "primary path=", lstFile)
            doc(i, 0, 4) = LoadStrParam(com & "primary filetype=", lstFile)
            doc(i, 0, 5) = LoadStrParam(com & "primary extension1=", lstFile)
            doc(i, 0, 6) = LoadStrParam(com & "primary extension2=", lstFile)
            doc(i, 0, 7) = LoadStrParam(com & "primary extension3=", lstFile)
            doc(i, 0, 8) = LoadStrParam(com & "primary executable=", lstFile)
            doc(i, 0, 9) = LoadStrParam(com & "primary nonedit viewer=", lstFile)
            ' Field 10 is not read from the file but built from the first primary extension; an
            ' extension of "DWG" gives "DEFDWG".
            doc(i, 0, 10) = "DEF" & doc(i, 0, 5)
            doc(i, 0, 11) = LoadStrParam(com & "primary copy executable=", lstFile)
            doc(i, 0, 14) = LoadStrParam(com & "pri non-editor exclude=", lstFile)
            doc(i, 0, 15) = LoadStrParam(com & "pri view only app=", lstFile)
            doc(i, 0, 19) = LoadStrParam(com & "pri doc by ref=", lstFile)

            doc(i, 1, 2) = LoadStrParam(com & "secondary label=", lstFile)
            doc(i, 1, 3) = LoadStrParam(com & "secondary path=", lstFile)
            doc(i, 1, 4) = LoadStrParam(com & "secondary filetype=", lstFile)
            doc(i, 1, 5) = LoadStrParam(com & "secondary extension1=", lstFile)
            doc(i, 1, 6) = LoadStrParam(com & "secondary extension2=", lstFile)
            doc(i, 1, 7) = LoadStrParam(com & "secondary extension3=", lstFile)
            doc(i, 1, 8) = LoadStrParam(com & "secondary executable=", lstFile)
            doc(i, 1, 9) = LoadStrParam(com & "secondary nonedit viewer=", lstFile)
            doc(i, 1, 10) = "DEF" & doc(i, 1, 5)
            doc(i, 1, 11) = LoadStrParam(com & "secondary copy executable=", lstFile)
            doc(i, 1, 14) = LoadStrParam(com & "sec non-editor exclude=", lstFile)
            doc(i, 1, 15) = LoadStrParam(com & "sec view only app=", lstFile)
            doc(i, 1, 19) = LoadStrParam(com & "sec doc by ref=", lstFile)

            ' The secondary side counts only when it has an executable. It then takes the
            ' primary's button type and default label; otherwise both are cleared.
            If doc(i, 1, 8) = "" Then
                doc(i, 1, 0) = ""
                doc(i, 1, 1) = ""
            Else
                doc(i, 1, 0) = doc(i, 0, 0)
                doc(i, 1, 1) = doc(i, 0, 1)
            End If
        Next
    End Sub
    ''' <summary>
    ''' Each keystroke re-reads the prefix length and cuts the three option prefixes down to it. A
    ''' length of 2 turns "ABC" into "AB"; Val gives 0 for non-numeric or empty text, so all three
    ''' prefixes become empty.
    ''' </summary>
    Private Sub txtPrfxLen_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtPrfxLen.KeyUp
        On Error Resume Next
        cfgprfxlen = Val(txtPrfxLen.Text)
        If Len(txtOptA.Text) > cfgprfxlen Then
            txtOptA.Text = Strings.Left(txtOptA.Text, cfgprfxlen)
        End If
        If Len(txtOptB.Text) > cfgprfxlen Then
            txtOptB.Text = Strings.Left(txtOptB.Text, cfgprfxlen)
        End If
        If Len(txtOptC.Text) > cfgprfxlen Then
            txtOptC.Text = Strings.Left(txtOptC.Text, cfgprfxlen)
        End If

        cmdPNApply.Enabled = True
    End Sub

    ''' <summary>
    ''' The Delete key is swallowed before it reaches the box, so the separator can change only
    ''' through KeyPress.
    ''' </summary>
    Private Sub txtPrfxSep_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtPrfxSep.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.Delete Then
            KeyCode = 0
            eventArgs.Handled = True
            eventArgs.SuppressKeyPress = True
        End If
    End Sub
    ''' <summary>
    ''' The box holds one separator key: '-', '.', or 'N' (a typed 'n' is uppercased). An accepted
    ''' key clears the box so the typed character replaces the old one, and Label48 shows a sample
    ''' number using that separator. Every other key is discarded.
    ''' </summary>
    Private Sub txtPrfxSep_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPrfxSep.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        ' Backspace (8) never reaches the box; it only selects the first character, and the text
        ' stays unchanged.
        If KeyAscii = 8 Then
            txtPrfxSep.SelectionStart = 0
            txtPrfxSep.SelectionLength = 1
            KeyAscii = 0
        ElseIf KeyAscii = Asc("n") Then
            KeyAscii = Asc("N")
        End If
        If KeyAscii = Asc("-") Then
            txtPrfxSep.Text = ""
            Label48.Left = 115
            Label48.Text = "  - X X X"
        ElseIf KeyAscii = Asc(".") Then
            txtPrfxSep.Text = ""
            Label48.Left = 115
            Label48.Text = "  . X X X"
        ElseIf KeyAscii = Asc("N") Then
            txtPrfxSep.Text = ""
            Label48.Left = 117
            Label48.Text = "X X X X"
        Else
            KeyAscii = 0
        End If
        ' A zero code marks a rejected key, and Handled stops the box from inserting it.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub txtPrfxSep_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtPrfxSep.KeyUp
        On Error Resume Next
        cmdPNApply.Enabled = True
    End Sub

    Private Sub txtRevSep_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtRevSep.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.Delete Then
            KeyCode = 0
            eventArgs.Handled = True
            eventArgs.SuppressKeyPress = True
        End If
    End Sub
    ''' <summary>
    ''' Works like the prefix separator, but only '-' and '.' pass through, and Label44 shows the
    ''' separator after the revision sample.
    ''' </summary>
    Private Sub txtRevSep_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtRevSep.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 8 Then
            txtRevSep.SelectionStart = 0
            txtRevSep.SelectionLength = 1
            KeyAscii = 0
        ElseIf KeyAscii = Asc("r") Then
            KeyAscii = Asc("R")
        End If

        If KeyAscii = Asc("-") Then
            txtRevSep.Text = ""
            Label44.Text = "X X -"
        ElseIf KeyAscii = Asc(".") Then
            txtRevSep.Text = ""
            Label44.Text = "X X ."
        Else
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub txtRevSep_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtRevSep.KeyUp
        On Error Resume Next
        cmdPNApply.Enabled = True
    End Sub

    ''' <summary>
    ''' Typing in either mail field (server or user) re-enables only the mail tab's Apply button.
    ''' </summary>
    Private Sub txtServer_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtServer.KeyUp
        On Error Resume Next
        cmdEmailApply.Enabled = True
    End Sub

    ''' <summary>
    ''' Clicking the entry box switches to add mode: Delete is disabled and Add is enabled. The
    ''' status box below does the same.
    ''' </summary>
    Private Sub txtSrcCode_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSrcCode.Click
        On Error Resume Next
        cmdDelSrccd.Enabled = False
        cmdAddSrccd.Enabled = True
    End Sub

    Private Sub txtStat_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtStat.Click
        On Error Resume Next
        cmdDelStat.Enabled = False
        cmdAddStat.Enabled = True
    End Sub
    Private Sub txtUser_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtUser.KeyUp
        On Error Resume Next
        cmdEmailApply.Enabled = True
    End Sub

    ''' <summary>
    ''' Enter (13) or Tab (9) moves focus to Apply, and the character itself still passes through,
    ''' since KeyAscii is never set to 0 here.
    ''' </summary>
    Private Sub txtUserEmail_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtUserEmail.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        On Error Resume Next
        cmdUserApply.Enabled = True
        If KeyAscii = 13 Or KeyAscii = 9 Then cmdUserApply.Focus()
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    ''' <summary>
    ''' Apply is enabled only when both name and password are non-empty. This handler never disables
    ''' it again.
    ''' </summary>
    Private Sub txtUsername_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtUsername.TextChanged
        On Error Resume Next
        If txtUsername.Text <> "" And txtPassword.Text <> "" Then cmdUserApply.Enabled = True
    End Sub

    ''' <summary>
    ''' Shows the license cap beside the count that updateuserlist fills in. With no users listed,
    ''' Check1(1) starts checked, and Check1(0) is hidden unless IncludeSupply is set.
    ''' </summary>
    Private Sub loadusers()
        lblLicenses.Text = "of " & Trim(Str(max_editors)) & " licenses."
        updateuserlist()

        If lstUser.Items.Count < 1 Then Check1(1).CheckState = System.Windows.Forms.CheckState.Checked
        If Not IncludeSupply Then Check1(0).Visible = False
    End Sub
    ''' <summary>
    ''' Rebuilds lstUser from PCHECK2.PSW, which LoadPassfile loads into frmNull.lstPass. In each
    ''' line the fields are separated by TB: the first field is the username, and the third is a
    ''' number whose bit 2 marks an editor. For example, a third field of 6 counts (6 And 2 = 2),
    ''' while 5 does not.
    ''' </summary>
    Private Sub updateuserlist()
        On Error Resume Next
        Dim i As Integer
        Dim temp2 As String
        Dim temps As String

        cmdUserCopy.Enabled = True
        cmdUserAdd.Enabled = True
        editorcount = 0

        lstUser.Items.Clear()
        ' When hdir returns an empty string for the password file, the method stops with an empty
        ' list, and the count labels keep their old text.
        If hdir(DBPath & "CONFIG\PCHECK2.PSW") = "" Then Exit Sub
        LoadPassfile(DBPath & "CONFIG\PCHECK2.PSW", frmNull.lstPass)

        For i = 0 To frmNull.lstPass.Items.Count - 1
            temps = frmNull.lstPass.Items(i).ToString
            lstUser.Items.Add(Strings.Left(temps, InStr(temps, TB) - 1))
            ' Each of these two lines drops everything up to and including the next TB, so the
            ' first two fields are skipped and temps starts at the third.
            temps = Strings.Right(temps, Len(temps) - InStr(temps, TB))
            temps = Strings.Right(temps, Len(temps) - InStr(temps, TB))
            temp2 = Strings.Left(temps, InStr(temps, TB) - 1)
            If (CInt(Val(temp2)) And 2) = 2 Then editorcount = editorcount + 1
        Next
        lblEditCount.Text = Trim(Str(editorcount))
        ' tcount gets its own copy of the editor count, so it starts from the file's count.
        tcount = editorcount
        System.Windows.Forms.Application.DoEvents()
        ' When txtPassword2 is visible, the selection moves to the user named in txtUsername.
        ' Otherwise userindex keeps its earlier value.
        If txtPassword2.Visible Then
            For i = 0 To lstUser.Items.Count - 1
                If txtUsername.Text = lstUser.Items(i).ToString Then
                    userindex = i
                    Exit For
                End If
            Next
        End If
        lstUser.SelectedIndex = userindex
    End Sub
    ''' <summary>
    ''' Enter or Tab clears the password box and moves focus to it. Every other character is
    ''' uppercased, so usernames are always stored in capitals.
    ''' </summary>
    Private Sub txtUsername_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtUsername.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        On Error Resume Next
        If KeyAscii = 13 Or KeyAscii = 9 Then
            txtPassword.Text = ""
            txtPassword.Focus()
        Else
            KeyAscii = AscW(UCase(ChrW(KeyAscii)))
        End If
        eventArgs.KeyChar = ChrW(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True
    End Sub
    ''' <summary>
    ''' Disables itself first, so the setup below runs once each time the timer is enabled.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        Dim i As Integer
        Dim txtCustom() As System.Windows.Forms.TextBox = CType(ADVAPI32.ControlArrayUtils.getControlArray(TabPage5, "txtCustom", ""), System.Windows.Forms.TextBox())
        On Error Resume Next
        Timer1.Enabled = False

        mnuCustHelp.Visible = False
        Dim file As String
        ' The custom help menu appears only if at least one custom*.htm file exists at the top
        ' level of the local help folder.
        If System.IO.Directory.Exists(LocalDataPath & "help") Then
            For Each file In My.Computer.FileSystem.GetFiles(LocalDataPath & "help\",
                       FileIO.SearchOption.SearchTopLevelOnly, "custom*.htm")
                mnuCustHelp.Visible = True
                Exit For
            Next file
        End If

        If debugmode Then
            cmdConvert.Visible = True
            Label32.Visible = True
        Else
            cmdConvert.Visible = False
            Label32.Visible = False
        End If

        ' If STAT2.CFG is missing, eight default statuses are written to it and copied into
        ' statlist. After the loop i equals the item count (8), so statlist(8) is set to "" to end
        ' the list.
        If Not System.IO.File.Exists(DBPath & "CONFIG\STAT2.CFG") Then
            lstStat.Items.Clear()
            lstStat.Items.Add("OK")
            lstStat.Items.Add("ON HOLD")
            lstStat.Items.Add(CmpnyECOname & " pending")
            lstStat.Items.Add("LOCKED")
            lstStat.Items.Add("ACTIVE")
            lstStat.Items.Add("INACTIVE")
            lstStat.Items.Add("OBSOLETE")
            lstStat.Items.Add("(no status)")
            WriteFileList(DBPath & "CONFIG\STAT2.CFG", lstStat, False)
            System.Windows.Forms.Application.DoEvents()
            For i = 0 To lstStat.Items.Count - 1
                statlist(i) = lstStat.Items(i).ToString
            Next
            statlist(i) = ""
        End If

        ' Same pattern for source codes: seven defaults are written, and SrcCodeList(7) = "" ends
        ' the list.
        If Not System.IO.File.Exists(DBPath & "CONFIG\SRCCD.CFG") Then
            lstSrcCode.Items.Clear()
            lstSrcCode.Items.Add("BUY")
            lstSrcCode.Items.Add("MAKE")
            lstSrcCode.Items.Add("PHANTOM")
            lstSrcCode.Items.Add("DOCUMENT")
            lstSrcCode.Items.Add("FREE/BULK")
            lstSrcCode.Items.Add("NON-STOCK")
            lstSrcCode.Items.Add("SUBCONTRACT")
            WriteFileList(DBPath & "CONFIG\SRCCD.CFG", lstSrcCode, False)
            System.Windows.Forms.Application.DoEvents()
            For i = 0 To lstSrcCode.Items.Count - 1
                SrcCodeList(i) = lstSrcCode.Items(i).ToString
            Next
            SrcCodeList(i) = ""
        End If

        lblMac.Text = ""
        lblAuth.Text = ""
        txtLocation.Text = ""
        txtLoc.Text = ""
        txtUserEmail.Text = ""
        Command4.Image = ImageList1.Images(2)
        cmdUpdate.Image = ImageList1.Images(2)
        chkVerify.CheckState = System.Windows.Forms.CheckState.Unchecked
        cmdBut.ForeColor = System.Drawing.ColorTranslator.FromOle(&H800000)
        cmdCompApply.Enabled = False
        cmdCompDelete.Enabled = False
        cmdPathApply.Enabled = False
        cmdPNApply.Enabled = False
        cmdOrgApply.Enabled = False
        cmdStatApply.Enabled = False
        cmdUserApply.Enabled = False
        cmdDelCur.Enabled = False
        cmdDelOld.Enabled = False
        cmdDelCat.Enabled = False
        cmdUpdate.Enabled = False
        Command11.Enabled = False
        Command12.Enabled = False
        txtDefStat.Text = ""
        txtDefStat.BackColor = System.Drawing.Color.White
        txtStat.Text = ""
        cmdStatColor.Visible = False
        txtSrcCode.Text = ""
        txtComp.Text = ""
        txtCat.Text = ""
        txtCat.Enabled = False
        cmdAddStat.Enabled = True
        cmdAddSrccd.Enabled = True
        cmdAddComp.Enabled = True
        txtSrcCode.Enabled = False
        txtComp.Enabled = False
        cmdOldVersion.Enabled = False
        cmdMove.Enabled = False
        _Label_37.Text = CmpnyECOname & " Signoff Groups:  (Departments or Users)"
        _Label_38.Text = "Sample " & CmpnyECOname & " signoff button"
        chkSecAuth.Text = "Second author required for 'Design Change' " & CmpnyECOname
        chkAutoNbr.Text = "Auto-generate " & CmpnyECOrefname & " #s"
        chkShowLatest.Text = "Always open showing latest " & CmpnyECOname
        chkReqECR.Text = CmpnyECOname & " requires ECR first"
        Check1(4).Text = "Write " & CmpnyECOname & "s"
        Check1(5).Text = "Rcv '" & CmpnyECOname & " Complete' notifs"
        TabPage10.Text = CmpnyECOname & "s"
        TabPage15.Text = CmpnyECOname & " Attribs"
        setforfullpns()

        cmbDocType.Items.Add("A - HIGH CONTROL")
        cmbDocType.Items.Add("B - LOOSE CONTROL")
        cmbDocType.Items.Add("C - NO CONTROL")
        cmbDocType.SelectedIndex = 0
        clearall()

        ' DBPath is re-read from the registry only here. The two config-file checks above use the
        ' value DBPath held before this line.
        DBPath = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "NetworkDrive")
        txtNetDrv.Text = DBPath
        txtDomain.Text = AdminAccount
        txtDomPass.Text = AdminPass

        ' The domain checkbox is checked only when both the admin account and its password are
        ' present.
        If txtDomain.Text <> "" And txtDomPass.Text <> "" Then
            chkDomain.Checked = True
        Else
            chkDomain.Checked = False
        End If

        SetDomAccess()

        ' Clears the twelve custom-field boxes that getControlArray collects from TabPage5.
        For i = 0 To 11
            txtCustom(i).Text = ""
        Next

        ' With EXTDATA set, the menu shows "Connect" when pdmlock.dat exists and "Disconnect"
        ' otherwise. Without it, the whole import/export menu is disabled.
        If EXTDATA Then
            If System.IO.File.Exists(DBPath & "ImpExp\pdmlock.dat") Then
                mnuConnect.Text = "Connect"
            Else
                mnuConnect.Text = "Disconnect"
            End If
        Else
            mnuIE.Enabled = False
        End If

        cmdMoveOrg.Enabled = False
        cmdRemoveDB.Enabled = False
        UpdateDBGrid()

        ' If checkmincfgs fails, its message is shown and the tab strip jumps to the page given by
        ' configID.
        If Not checkmincfgs() Then
            MsgBox(configmsg)
            TabStrip1.SelectedIndex = configID
            System.Windows.Forms.Application.DoEvents()
        End If
    End Sub
    ''' <summary>
    ''' Reads the registry values DBPath1, DBPath2, and so on until the first empty one, adding a
    ''' row of name and path for each. The scan stops at the first gap, so a DBPath3 after an empty
    ''' DBPath2 never appears. Names come from GetDBName, with a placeholder when it returns
    ''' nothing.
    ''' </summary>
    Public Sub UpdateDBGrid()

        Dim index As Integer
        Dim row(1) As String

        On Error Resume Next
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        gridDB.Rows.Clear()
        index = 0

        Do
            index = index + 1
            ' Str(1) gives " 1" and Trim makes it "1", so the value names have no space, e.g.
            ' "DBPath1".
            row(1) = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "DBPath" & Trim(Str(index).ToString))
            If row(1) <> "" Then
                row(0) = GetDBName(row(1))
                If row(0) = "" Then row(0) = "No DB access or name"
                Me.gridDB.Rows.Add(row)
            End If
        Loop Until row(1) = ""
        ' Clears the selection and disables the rename and remove buttons, so a row must be picked
        ' again before either can act.
        If gridDB.SelectedRows.Count > 0 Then gridDB.SelectedRows.Item(0).Selected = False
        cmdChgName.Enabled = False
        cmdRemoveDB.Enabled = False

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

End Class
