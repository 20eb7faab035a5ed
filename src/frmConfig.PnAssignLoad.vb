' Loads the settings form's assignment and part-number options from the CONFIG files under DBPath
' into its controls and globals, lists the workstation names, and manages which document-button
' editor controls are filled or enabled. loadassfile reads ASS.CFG by line position, while
' loadpnfile reads PN.CFG through LoadStrParam key lookups, so the two files follow different
' layout rules. refreshdocs, clearall, enableall and disableall work from the shared doc array,
' butindex and the first letter of cmbDocType. Every routine runs under On Error Resume Next, so a
' failing statement is skipped and the routine carries on with the controls as they stand.
Option Strict Off
Option Explicit On
Imports System.IO
Partial Friend Class frmConfig
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Reads ASS.CFG strictly by position: item 0 is the edit mode, then AUTOASSIGN, EXPORTSEPREV,
    ''' SHOWTREESTATCOLOR and DEFAULTSTATUS at items 1 to 4. A missing file is first written from
    ''' the current globals in that same order, so reading it back reproduces them.
    ''' </summary>
    Sub loadassfile()

        On Error Resume Next


        Dim str, nstr As String

        ' Only the first write passes False and the rest pass True, and their order must match the
        ' item indexes read below.
        If File.Exists(DBPath & "CONFIG\ASS.CFG") = False Then
            'create the file and fill it
            If NoAssNoEdit = True Then
                WriteFileLine(DBPath & "CONFIG\ASS.CFG", "NOASSNOEDIT", False)
            Else
                WriteFileLine(DBPath & "CONFIG\ASS.CFG", "NOASSALLEDIT", False)
            End If
            If AutoAssign = True Then
                WriteFileLine(DBPath & "CONFIG\ASS.CFG", "AUTOASSIGN=TRUE", True)
            Else
                WriteFileLine(DBPath & "CONFIG\ASS.CFG", "AUTOASSIGN=FALSE", True)
            End If
            If ExportSepRev = True Then
                WriteFileLine(DBPath & "CONFIG\ASS.CFG", "EXPORTSEPREV=TRUE", True)
            Else
                WriteFileLine(DBPath & "CONFIG\ASS.CFG", "EXPORTSEPREV=FALSE", True)
            End If
            If ShowTreeStatColors = True Then
                WriteFileLine(DBPath & "CONFIG\ASS.CFG", "SHOWTREESTATCOLOR=TRUE", True)
            Else
                WriteFileLine(DBPath & "CONFIG\ASS.CFG", "SHOWTREESTATCOLOR=FALSE", True)
            End If
            WriteFileLine(DBPath & "CONFIG\ASS.CFG", "DEFAULTSTATUS=" & DefaultStatus, True)
        End If
        ' The file is loaded into the list on frmNull, and every check below reads that list's
        ' Items rather than the file itself.
        LoadfiletoList(DBPath & "CONFIG\ASS.CFG", frmNull.lstFile)
        ' Any first line other than exactly NOASSNOEDIT, including NOASSALLEDIT, selects the
        ' second option.
        If frmNull.lstFile.Items(0).ToString = "NOASSNOEDIT" Then
            NoAssNoEdit = True
            optNoAssEdit(0).Checked = True
            optNoAssEdit(1).Checked = False
        Else
            NoAssNoEdit = False
            optNoAssEdit(0).Checked = False
            optNoAssEdit(1).Checked = True
        End If
        'now see if things are checked or not checked
        If frmNull.lstFile.Items.Count > 1 Then
            If frmNull.lstFile.Items(1).ToString = "AUTOASSIGN=TRUE" Then
                AutoAssign = True
                chkAutoAssign.Checked = True
            Else
                AutoAssign = False
                chkAutoAssign.Checked = False
            End If
        Else 'no info in file
            AutoAssign = False
            chkAutoAssign.Checked = False
        End If
        If frmNull.lstFile.Items.Count > 2 Then
            If frmNull.lstFile.Items(2).ToString = "EXPORTSEPREV=TRUE" Then
                ExportSepRev = True
                optExpSepRev.Checked = True
            Else
                ExportSepRev = False
                ' The combined-rev option is checked instead of clearing optExpSepRev, so the pair
                ' always shows one selection.
                optExpCmbRev.Checked = True
            End If
        Else 'no info in file
            ExportSepRev = False
            optExpCmbRev.Checked = True
        End If
        If frmNull.lstFile.Items.Count > 3 Then
            If frmNull.lstFile.Items(3).ToString = "SHOWTREESTATCOLOR=TRUE" Then
                ShowTreeStatColors = True
                chkTreeStatColor.Checked = True
            Else
                ShowTreeStatColors = False
                chkTreeStatColor.Checked = False
            End If
        Else 'no info in file
            ShowTreeStatColors = False
            chkTreeStatColor.Checked = False
        End If

        If frmNull.lstFile.Items.Count > 4 Then
            ' InStr is 1-based and returns 0 when the key is absent, so any position above 0 means
            ' the key appears somewhere on item 4.
            If InStr(frmNull.lstFile.Items(4).ToString, "DEFAULTSTATUS=") > 0 Then
                str = frmNull.lstFile.Items(4).ToString 'parse out everything except the status
                nstr = "DEFAULTSTATUS="
                DefaultStatus = GetRightOf(str, nstr)
                txtDefStat.Text = DefaultStatus
                txtDefStat.BackColor = GetStatColor(txtDefStat.Text)
            Else
                txtDefStat.Text = ""
                txtDefStat.BackColor = System.Drawing.Color.White
            End If
        Else 'no info in file
            ' Unlike the branch above, the text is not cleared here, so the fallback below decides
            ' based on whatever txtDefStat already held.
            txtDefStat.BackColor = System.Drawing.Color.White
        End If

        ' Or evaluates both sides. A blank status, or one that StringInList reports as -1 (not in
        ' lstStat), is replaced by the first status in lstStat and written back to the file. If
        ' lstStat is empty, Items(0) fails and those steps are skipped.
        If (txtDefStat.Text = "") Or (StringInList(lstStat, txtDefStat.Text, True, 0) = -1) Then
            txtDefStat.Text = lstStat.Items(0).ToString
            txtDefStat.BackColor = GetStatColor(txtDefStat.Text)
            'must update the config file.
            DefaultStatus = txtDefStat.Text
            UpdateAssignCfgFile()
        End If

        ' The controls now mirror the saved file, so nothing is pending to apply.
        cmdStatApply.Enabled = False

    End Sub
    ''' <summary>
    ''' Fills lstComps with the text before the first TB on each line of WRKSTN2.PSW. For example, a
    ''' line "PC01" &amp; TB &amp; "..." adds PC01.
    ''' </summary>
    Sub loadcomputers()

        On Error Resume Next


        Dim x As Integer

        lstComps.Items.Clear()
        ' When hdir returns an empty string for the file path, the list is left cleared.
        If hdir(DBPath & "CONFIG\WRKSTN2.PSW") = "" Then Exit Sub

        LoadPassfile(DBPath & "CONFIG\WRKSTN2.PSW", frmNull.lstComp)
        For x = 0 To frmNull.lstComp.Items.Count - 1
            ' A line with no TB makes the length InStr - 1 = -1, so Left raises an error and that
            ' line is skipped.
            lstComps.Items.Add(Strings.Left(frmNull.lstComp.Items.Item(x).ToString, InStr(frmNull.lstComp.Items.Item(x).ToString, TB) - 1))
        Next x
    End Sub
    ''' <summary>
    ''' Sets up the part-number options from PN.CFG, or from built-in defaults when the file is
    ''' missing. The key and change handlers are invoked directly so their side effects run as if
    ''' the user had typed, and then the texts are assigned again.
    ''' </summary>
    Sub loadpnfile()

        On Error Resume Next


        If File.Exists(DBPath & "CONFIG\PN.CFG") = False Then
            'no file yet, use the defaults
            txtPrfxSep.Text = "-"
            txtPrfxLen.Text = "2"
            ' cfgprfxlen is set to match the default prefix length of 2.
            cfgprfxlen = 2
            txtRevSep.Text = "-"
            txtOptA.Text = ""
            txtOptB.Text = ""
            txtOptC.Text = ""
            ' Chr(Asc(text)) hands the handler the first character of the box, for example "2" for
            ' a length of 2. An empty box makes Asc fail, and the call is skipped.
            txtPrfxLen_KeyPress(txtPrfxLen, New System.Windows.Forms.KeyPressEventArgs(Chr(Asc(txtPrfxLen.Text))))
            cmbRevLen_SelectedIndexChanged(Me, New System.EventArgs())
            txtPrfxSep_KeyPress(txtPrfxSep, New System.Windows.Forms.KeyPressEventArgs(Chr(Asc(txtPrfxSep.Text))))
            txtRevSep_KeyPress(txtRevSep, New System.Windows.Forms.KeyPressEventArgs(Chr(Asc(txtRevSep.Text))))

            ' The texts are re-assigned after the handler calls, so the defaults show no matter
            ' what the handlers did to these boxes.
            txtPrfxSep.Text = "-"
            txtPrfxLen.Text = "2"
            txtRevSep.Text = "-"
            ' chkPN(0) and chkPN(1) act as a pair. The default matches a Rev Release value other
            ' than N.
            chkPN(1).CheckState = System.Windows.Forms.CheckState.Unchecked
            chkPN(0).CheckState = System.Windows.Forms.CheckState.Checked
            chkPN(2).CheckState = System.Windows.Forms.CheckState.Unchecked
            chkPN(3).CheckState = System.Windows.Forms.CheckState.Unchecked
            chkPN(4).CheckState = System.Windows.Forms.CheckState.Unchecked
            chkPN(5).CheckState = System.Windows.Forms.CheckState.Unchecked
            Exit Sub
        End If
        Dim nstr As String
        ' This branch reads into the form's own lstFile, not frmNull's, and each value is looked
        ' up by its key text.
        LoadfiletoList(DBPath & "CONFIG\PN.CFG", lstFile)
        txtPrfxSep.Text = LoadStrParam("Prefix Seperator=", lstFile)
        txtPrfxLen.Text = LoadStrParam("Prefix Length=", lstFile)
        txtRevSep.Text = LoadStrParam("Rev Seperator=", lstFile)
        ' The Rev Length code is held in nstr until the combo is set below. This means
        ' cmbRevLen_SelectedIndexChanged runs against the combo's previous text.
        nstr = LoadStrParam("Rev Length=", lstFile)
        txtOptA.Text = LoadStrParam("OptPrefixA=", lstFile)
        txtOptB.Text = LoadStrParam("OptPrefixB=", lstFile)
        txtOptC.Text = LoadStrParam("OptPrefixC=", lstFile)
        txtPrfxLen_KeyPress(txtPrfxLen, New System.Windows.Forms.KeyPressEventArgs(Chr(Asc(txtPrfxLen.Text))))
        cmbRevLen_SelectedIndexChanged(Me, New System.EventArgs())
        txtPrfxSep_KeyPress(txtPrfxSep, New System.Windows.Forms.KeyPressEventArgs(Chr(Asc(txtPrfxSep.Text))))
        txtRevSep_KeyPress(txtRevSep, New System.Windows.Forms.KeyPressEventArgs(Chr(Asc(txtRevSep.Text))))

        txtPrfxSep.Text = LoadStrParam("Prefix Seperator=", lstFile)
        txtPrfxLen.Text = LoadStrParam("Prefix Length=", lstFile)
        txtRevSep.Text = LoadStrParam("Rev Seperator=", lstFile)

        ' Codes 1 to 6 map to the combo entries, and any other value, including a missing key,
        ' leaves FIXED 1.
        cmbRevLen.Text = "FIXED 1"
        If nstr = "1" Then
            cmbRevLen.Text = "FIXED 1"
        ElseIf nstr = "2" Then
            cmbRevLen.Text = "FIXED 2"
        ElseIf nstr = "3" Then
            cmbRevLen.Text = "FIXED 3"
        ElseIf nstr = "4" Then
            cmbRevLen.Text = "VAR 1-2"
        ElseIf nstr = "5" Then
            cmbRevLen.Text = "VAR 2-3"
        ElseIf nstr = "6" Then
            cmbRevLen.Text = "VAR 1-3"
        End If
        nstr = LoadStrParam("ShowIcons=", lstFile)
        ' ShowIcons and AllowAlltoExport default to checked unless the value is exactly N, while
        ' RevZero defaults to unchecked unless it is exactly Y.
        If nstr = "N" Then
            chkIcons.CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            chkIcons.CheckState = System.Windows.Forms.CheckState.Checked
        End If
        nstr = LoadStrParam("RevZero=", lstFile)
        If nstr = "Y" Then
            chkRevZero.CheckState = System.Windows.Forms.CheckState.Checked
        Else
            chkRevZero.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
        nstr = LoadStrParam("AllowAlltoExport=", lstFile)
        If nstr = "N" Then
            chkPartsExpAll.CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            chkPartsExpAll.CheckState = System.Windows.Forms.CheckState.Checked
        End If
        ' Rev Release N checks chkPN(1), and any other value checks chkPN(0), so exactly one of
        ' the pair ends up checked.
        nstr = LoadStrParam("Rev Release=", lstFile)
        If nstr = "N" Then
            chkPN(1).CheckState = System.Windows.Forms.CheckState.Checked
            chkPN(0).CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            chkPN(1).CheckState = System.Windows.Forms.CheckState.Unchecked
            chkPN(0).CheckState = System.Windows.Forms.CheckState.Checked
        End If

        lblPNcfg.Text = "Downrevs not allowed in boms"
        lblPNcfgB.Text = CmpnyECOname & " required to make new rev PN"
        ' chkPN(2) to chkPN(5) are only ever set to Checked here, never cleared, so a value other
        ' than Y leaves them in their earlier state.
        nstr = LoadStrParam("Include Rev=", lstFile)
        If nstr = "Y" Then
            chkPN(2).CheckState = System.Windows.Forms.CheckState.Checked
            lblPNcfg.Text = "Downrevs not allowed in boms"
            lblPNcfgB.Text = CmpnyECOname & " required to make new rev PN"
        End If
        nstr = LoadStrParam("Allow Downrev=", lstFile)
        If nstr = "Y" Then
            chkPN(3).CheckState = System.Windows.Forms.CheckState.Checked
        End If
        nstr = LoadStrParam("Allow Manrev=", lstFile)
        If nstr = "Y" Then
            chkPN(4).CheckState = System.Windows.Forms.CheckState.Checked
        End If
        nstr = LoadStrParam("Allow All PMgr=", lstFile)
        If nstr = "Y" Then
            chkPN(5).CheckState = System.Windows.Forms.CheckState.Checked
        End If
        ' Val reads the leading digits, so "2" gives 2, "12x" gives 12 and "" gives 0. A value
        ' above the Short range fails in CShort, and cfgprfxlen then keeps its old value.
        cfgprfxlen = CShort(Val(txtPrfxLen.Text))
        cmdPNApply.Enabled = False
    End Sub
    ''' <summary>
    ''' Rebuilds the button list for the selected document type. numbuttons counts every filled slot
    ''' across all types, which is what limits adding, while lstButtons shows only the slots whose
    ''' type letter doc(x, 0, 0) matches the first letter of cmbDocType.
    ''' </summary>
    Sub refreshdocs()

        On Error Resume Next

        Dim x As Integer
        editable = False
        Command6.Enabled = False
        chkbyRefB.Enabled = False
        chkB9.Enabled = False
        lstButtons.Items.Clear()
        numbuttons = 0
        ' The doc table has 20 button slots, 0 to 19, and a slot counts as used when its name
        ' doc(x, 0, 1) is non-empty.
        For x = 0 To 19
            If doc(x, 0, 1) <> "" Then
                numbuttons = numbuttons + 1
                If doc(x, 0, 0) = Strings.Left(cmbDocType.Text, 1) Then
                    lstButtons.Items.Add(doc(x, 0, 1))
                End If
            End If
        Next x
        ' Adding is disabled only when all 20 slots are used. For example, 19 used slots still
        ' allow one more.
        If numbuttons > 19 Then
            CmdAdd.Enabled = False
        Else
            CmdAdd.Enabled = True
        End If
        cmdBut.Text = ""
        ' A saved index of 0 is not restored, and an index past the end of the filtered list fails
        ' and is skipped.
        If doclstindex > 0 Then
            lstButtons.SelectedIndex = doclstindex
        End If
        Command4.Enabled = False
    End Sub
    ''' <summary>
    ''' Expands a bare type letter into its full label. Text that is already a full label, or any
    ''' other text, is left unchanged.
    ''' </summary>
    Sub setDocType()

        On Error Resume Next

        If cmbDocType.Text = "A" Then cmbDocType.Text = "A - HIGH CONTROL"
        If cmbDocType.Text = "B" Then cmbDocType.Text = "B - LOOSE CONTROL"
        If cmbDocType.Text = "C" Then cmbDocType.Text = "C - NO CONTROL"
    End Sub


    ''' <summary>
    ''' Resets the button editor to a blank state: both the A-side and B-side fields are emptied and
    ''' unchecked, the B-side checkboxes are disabled, the NEW and DEL buttons are reset, and CmdAdd
    ''' returns to add mode through its "+" tag and tooltip.
    ''' </summary>
    Sub clearall()

        On Error Resume Next


        cmdBut.Text = ""
        ' The Control system colour by name: Mono's FromOle turns &H8000000F near-black.
        cmdBut.BackColor = System.Drawing.SystemColors.Control
        txtDefBut.Text = ""
        ' setcombos runs right after the button colour reset, so the directory combos match the
        ' current document type before the fields are cleared.
        setcombos()

        txtAButLbl.Text = ""
        txtBButLbl.Text = ""
        txtAPath.Text = ""
        txtBPath.Text = ""
        txtAExec.Text = ""
        txtBExec.Text = ""

        txtAExt1.Text = ""
        txtBExt1.Text = ""
        txtAExt2.Text = ""
        txtBExt2.Text = ""
        txtAExt3.Text = ""
        txtBExt3.Text = ""
        txtAView.Text = ""
        txtBView.Text = ""
        txtACopy.Text = ""
        txtBCopy.Text = ""
        chkA9.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkB9.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkA10.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkB10.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkIOA.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkIOB.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkbyRefB.Enabled = False
        chkB9.Enabled = False
        chkB10.Enabled = False
        chkIOB.Enabled = False
        chkAllEdit.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkAllView.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkVwRdOnly.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkDocExcl.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkbyRefA.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkbyRefB.CheckState = System.Windows.Forms.CheckState.Unchecked
        cmdNewADef.Enabled = False
        cmdNewADef.Text = "NEW"
        cmdDelADef.Enabled = False
        cmdNewBDef.Enabled = False
        cmdNewBDef.Text = "NEW"
        cmdDelBDef.Enabled = False

        CmdAdd.Tag = "+"
        stopflashbuttons()
        ToolTip1.SetToolTip(CmdAdd, "Add Document Type")
        ToolTip1.SetToolTip(Command6, "Delete Document Type")

        Command2.Enabled = False
        Command3.Enabled = False
    End Sub

    ''' <summary>
    ''' Types A and B both use the full part-number setup and type C uses the root setup. Any other
    ''' first letter changes nothing.
    ''' </summary>
    Sub setcombos()

        On Error Resume Next


        If Strings.Left(cmbDocType.Text, 1) = "A" Then
            setforfullpns()
        ElseIf Strings.Left(cmbDocType.Text, 1) = "B" Then
            setforfullpns()
        ElseIf Strings.Left(cmbDocType.Text, 1) = "C" Then
            setforrootpns()
        End If
    End Sub


    ''' <summary>
    ''' Enables the editor for the selected button. The extension boxes are only enabled, never
    ''' disabled here, so under RPNdir or FPNdir they keep their previous state.
    ''' </summary>
    Sub enableall()

        On Error Resume Next


        txtDefBut.Enabled = True
        If (cmbADocDir.Text <> "RPNdir") And (cmbADocDir.Text <> "FPNdir") Then
            txtAExt1.Enabled = True
            txtAExt2.Enabled = True
            txtAExt3.Enabled = True
        End If
        cmbADocDir.Enabled = True
        txtAButLbl.Enabled = True
        txtAPath.Enabled = True
        txtAExec.Enabled = True
        txtAView.Enabled = True
        txtACopy.Enabled = True
        chkbyRefA.Enabled = True

        'If the "a" doc is not a filedir, then the byref attribute can be set on the control "a"
        'doc even if none of the control 'b' docs are gengroup = '9'. But, if the 'b' dir is a file dir then
        'gengroup will always be '9'. If the 'b' dir is not a filedir, gengroup can be '1' or '9'
        chkbyRefB.Enabled = True

        chkA9.Enabled = True
        chkA10.Enabled = True
        chkIOA.Enabled = True
        chkAllEdit.Enabled = True
        chkAllView.Enabled = True
        chkVwRdOnly.Enabled = True
        chkDocExcl.Enabled = True
        If (cmbBDocDir.Text <> "RPNdir") And (cmbBDocDir.Text <> "FPNdir") Then
            txtBExt1.Enabled = True
            txtBExt3.Enabled = True
            txtBExt2.Enabled = True
            If doc(butindex, 1, 3) <> "" Then
                chkbyRefB.Enabled = True
            End If
        End If
        cmbBDocDir.Enabled = True
        txtBButLbl.Enabled = True
        txtBPath.Enabled = True
        txtBExec.Enabled = True
        txtBView.Enabled = True
        txtBCopy.Enabled = True

        ' The B-side generation and IO checkboxes are enabled only when the slot at butindex has a
        ' non-empty doc(butindex, 1, 3).
        If doc(butindex, 1, 3) <> "" Then
            chkB9.Enabled = True
            chkB10.Enabled = True
            chkIOB.Enabled = True
        End If

        ' These checks run last so they override the earlier enabling: by-reference stays off on
        ' any side whose directory is RPNdir or FPNdir.
        If (cmbADocDir.Text = "RPNdir") Or (cmbADocDir.Text = "FPNdir") Then
            chkbyRefA.Enabled = False
        End If
        If (cmbBDocDir.Text = "RPNdir") Or (cmbBDocDir.Text = "FPNdir") Then
            chkbyRefB.Enabled = False
        End If
    End Sub


    ''' <summary>
    ''' Disables every control that enableall can enable, without clearing their values.
    ''' </summary>
    Sub disableall()
        On Error Resume Next
        txtDefBut.Enabled = False
        cmbADocDir.Enabled = False
        cmbBDocDir.Enabled = False
        txtAButLbl.Enabled = False
        txtBButLbl.Enabled = False
        txtAPath.Enabled = False
        txtBPath.Enabled = False
        txtAExec.Enabled = False
        txtBExec.Enabled = False
        txtAExt1.Enabled = False
        txtBExt1.Enabled = False
        txtAExt2.Enabled = False
        txtBExt2.Enabled = False
        txtAExt3.Enabled = False
        txtBExt3.Enabled = False
        txtAView.Enabled = False
        txtBView.Enabled = False
        txtACopy.Enabled = False
        txtBCopy.Enabled = False
        chkA9.Enabled = False
        chkB9.Enabled = False
        chkA10.Enabled = False
        chkB10.Enabled = False
        chkIOA.Enabled = False
        chkIOB.Enabled = False
        chkAllEdit.Enabled = False
        chkAllView.Enabled = False
        chkVwRdOnly.Enabled = False
        chkDocExcl.Enabled = False
        chkbyRefA.Enabled = False
        chkbyRefB.Enabled = False
    End Sub


    Private Sub frmConfig_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed

        On Error Resume Next

        ' A value of -1 records that no configuration frame is current once the form is gone.
        cfgcurframe = -1
        ' FromOle(&HFFFFFF) is white, because all three BGR bytes are at their maximum.
        frmPDM.cmdGuide.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)

    End Sub

    Private Sub Label52_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label52.Click

        On Error Resume Next

        ' Clicking the label copies its text onto the ECO sample button.
        cmdECOSample.Text = Label52.Text

    End Sub
End Class
