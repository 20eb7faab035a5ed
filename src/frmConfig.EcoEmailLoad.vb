' Loads four configuration files from the CONFIG folder under DBPath into the settings form: email
' server settings, BOM options, ECO priority and EOF lists, and ECO approver rules. Each loader
' reads its file into the shared lstFile list through PDM1. It then either looks up "Key=" entries
' with LoadStrParam or LoadIntParam, or scans the lines itself, and sets text boxes and check
' boxes from the results. Every loader runs under On Error Resume Next, so a failing step is
' skipped and the controls keep whatever the earlier lines set. loadEmail and loadBOMcfg leave
' their Apply buttons disabled once loading ends.
Option Strict Off
Option Explicit On
Partial Friend Class frmConfig
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Despite its prefix this is a CheckBox; loadEmail disables it only when the email feature is
    ''' turned off and the server is not one of the two special host names.
    ''' </summary>
    Public WithEvents cmdEmailTest As System.Windows.Forms.CheckBox
    Public WithEvents txtFrom As System.Windows.Forms.TextBox
    Public WithEvents cmdEmailApply As System.Windows.Forms.Button
    Public WithEvents txtPass As System.Windows.Forms.TextBox
    Public WithEvents txtUser As System.Windows.Forms.TextBox
    Public WithEvents txtServer As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Email feature switch, checked only when the file holds "Enable=Y"; its state decides which
    ''' loadEmail branch runs for ordinary servers.
    ''' </summary>
    Public WithEvents Check2 As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' These four labels are toggled one by one in loadEmail, except in the feature-off branch,
    ''' which reaches labels through Label2(0) to Label2(3) instead.
    ''' </summary>
    Public WithEvents _Label2_3 As System.Windows.Forms.Label
    Public WithEvents _Label2_2 As System.Windows.Forms.Label
    Public WithEvents _Label2_1 As System.Windows.Forms.Label
    Public WithEvents _Label2_0 As System.Windows.Forms.Label
    Public WithEvents chkAutoNbr As System.Windows.Forms.CheckBox
    Public WithEvents chkSecAuth As System.Windows.Forms.CheckBox
    ''' <summary>
    ''' loadecofile treats chkECO1 to chkECO20 as four rows of five approver columns: approver n
    ''' owns chkECOn, chkECO(n+5), chkECO(n+10) and chkECO(n+15).
    ''' </summary>
    Public WithEvents chkECO20 As System.Windows.Forms.CheckBox
    Public WithEvents chkECO19 As System.Windows.Forms.CheckBox
    Public WithEvents chkECO18 As System.Windows.Forms.CheckBox
    Public WithEvents chkECO17 As System.Windows.Forms.CheckBox
    Public WithEvents chkECO16 As System.Windows.Forms.CheckBox
    Public WithEvents chkECO15 As System.Windows.Forms.CheckBox
    Public WithEvents chkECO14 As System.Windows.Forms.CheckBox
    Public WithEvents chkECO13 As System.Windows.Forms.CheckBox

    ''' <summary>
    ''' Fills the email settings from EMAIL2.CFG, then enables or locks fields depending on the
    ''' stored server value and the feature switch.
    ''' </summary>
    Public Sub loadEmail()
        ' A missing file or key does not stop the load; the failing line is skipped and the next
        ' one runs.
        On Error Resume Next
        Dim passfile As String
        Dim rvalue As String
        passfile = DBPath & "CONFIG\EMAIL2.CFG"
        ' lstFile is shared by every loader, so it is emptied here to keep keys from a file loaded
        ' earlier from being matched.
        If lstFile.Items.Count > 0 Then lstFile.Items.Clear()
        ' This is the only loader here that uses LoadPassfile; the others use LoadfiletoList.
        PDM1.LoadPassfile(passfile, lstFile)
        rvalue = PDM1.LoadStrParam("Server=", lstFile)
        txtServer.Text = rvalue
        rvalue = PDM1.LoadStrParam("Port=", lstFile)
        txtPort.Text = rvalue
        rvalue = PDM1.LoadStrParam("User=", lstFile)
        txtUser.Text = rvalue
        rvalue = PDM1.LoadStrParam("Pass=", lstFile)
        txtPass.Text = rvalue
        rvalue = PDM1.LoadStrParam("Dom=", lstFile)
        txtDom.Text = rvalue
        rvalue = PDM1.LoadStrParam("From=", lstFile)
        txtFrom.Text = rvalue
        rvalue = PDM1.LoadStrParam("Enable=", lstFile)
        ' Only an exact "Y" checks the box; "N", any other text or a missing key leaves it
        ' unchecked.
        If rvalue = "Y" Then
            Check2.CheckState = CheckState.Checked
        Else
            Check2.CheckState = CheckState.Unchecked
        End If
        rvalue = PDM1.LoadStrParam("AlwaysDef=", lstFile)
        If rvalue = "Y" Then
            chkAlwaysUseDefault.CheckState = CheckState.Checked
        Else
            chkAlwaysUseDefault.CheckState = CheckState.Unchecked
        End If
        rvalue = PDM1.LoadStrParam("SSL=", lstFile)
        If rvalue = "Y" Then
            chkSSL.CheckState = CheckState.Checked
        Else
            chkSSL.CheckState = CheckState.Unchecked
        End If
        ' Calls the change handler directly so the controls that depend on the switch follow the
        ' loaded state first; the branches below run afterwards, so their Enabled settings win.
        Check2_CheckStateChanged(Check2, New System.EventArgs())
        ' The two special server values are tested before the feature switch. For "localhost" or
        ' "PDMLynxhost" the feature-off branch is therefore never taken, even when Check2 is
        ' unchecked.
        If txtServer.Text = "localhost" Then
            chkLocal.Checked = True
            chkPDMLynxHost.Checked = False
            txtServer.Enabled = False
            txtUser.ReadOnly = True
            txtPass.Enabled = False
            txtDom.Enabled = False
            _Label2_0.Enabled = False
            _Label2_1.Enabled = False
            _Label2_2.Enabled = False
            Label19.Enabled = False
            txtPort.Enabled = False
            Label24.Enabled = False
            chkSSL.Enabled = False
        ElseIf txtServer.Text = "PDMLynxhost" Then
            chkLocal.Checked = False
            chkPDMLynxHost.Checked = True
            txtServer.Enabled = False
            txtUser.ReadOnly = True
            txtUser.Text = ""
            txtFrom.Text = ""
            chkAlwaysUseDefault.Checked = False
            txtUser.Enabled = False
            txtFrom.Enabled = False
            chkAlwaysUseDefault.Enabled = False
            _Label2_3.Enabled = False

            txtPass.Enabled = False
            txtDom.Enabled = False
            _Label2_0.Enabled = False
            _Label2_1.Enabled = False
            _Label2_2.Enabled = False
            Label19.Enabled = False
            txtPort.Enabled = False
            Label24.Enabled = False
            chkSSL.Enabled = False

        ElseIf Check2.CheckState = CheckState.Unchecked Then
            'all areas of the config that are disabled when the email feature checkbox is disabled are disabled
            chkLocal.Enabled = False
            chkPDMLynxHost.Enabled = False
            Label2(0).Enabled = False
            Label2(1).Enabled = False
            Label2(2).Enabled = False
            Label2(3).Enabled = False
            txtServer.Enabled = False
            txtUser.ReadOnly = True
            txtPass.Enabled = False
            txtDom.Enabled = False
            Label19.Enabled = False
            txtFrom.Enabled = False
            chkAlwaysUseDefault.Enabled = False
            cmdEmailTest.Enabled = False
            txtPort.Enabled = False
            Label24.Enabled = False
            chkSSL.Enabled = False
        Else
            chkLocal.Checked = False
            chkPDMLynxHost.Checked = False
            txtServer.Enabled = True
            txtUser.ReadOnly = False
            txtPass.Enabled = True
            txtDom.ReadOnly = False
            txtDom.Enabled = True
            _Label2_0.Enabled = True
            _Label2_1.Enabled = True
            _Label2_2.Enabled = True
            _Label2_3.Enabled = True
            Label19.Enabled = True
            txtPort.Enabled = True
            Label24.Enabled = True
            chkSSL.Enabled = True
        End If
        ' Apply ends disabled, so the loaded values start as the current, unchanged state.
        cmdEmailApply.Enabled = False
    End Sub

    ''' <summary>
    ''' Reads BOM.CFG into the BOM option check boxes and the quantity format combo.
    ''' </summary>
    Public Sub loadBOMcfg()

        On Error Resume Next
        Dim passfile As String
        Dim rvalue As String
        Dim Pointer As Short
        passfile = DBPath & "CONFIG\BOM.CFG"
        PDM1.LoadfiletoList(passfile, lstFile)
        'Allow Bommgr mods to others components
        rvalue = PDM1.LoadStrParam("Allow All BMgr=", lstFile)
        ' Each BOM flag is checked only for an exact "Y"; a missing key unchecks it.
        If rvalue = "Y" Then
            chkAllBOMs.CheckState = CheckState.Checked
        Else
            chkAllBOMs.CheckState = CheckState.Unchecked
        End If
        'Allow All users who can see BOM to export BOM
        rvalue = PDM1.LoadStrParam("AllowAllBOMExports=", lstFile)
        If rvalue = "Y" Then
            chkAllowAllBOMExports.CheckState = CheckState.Checked
        Else
            chkAllowAllBOMExports.CheckState = CheckState.Unchecked
        End If
        'always use Excel to open CSV files
        rvalue = PDM1.LoadStrParam("AlwaysOpenWithExcel=", lstFile)
        If rvalue = "Y" Then
            chkUseExcel.CheckState = CheckState.Checked
        Else
            chkUseExcel.CheckState = CheckState.Unchecked
        End If
        'enable check for duplicate references in BOM mgr
        rvalue = PDM1.LoadStrParam("EnableChkDupRefs=", lstFile)
        If rvalue = "Y" Then
            chkEnDupRefs.CheckState = CheckState.Checked
        Else
            chkEnDupRefs.CheckState = CheckState.Unchecked
        End If
        'enable ReferenceCount indicator in BOM mgr
        rvalue = PDM1.LoadStrParam("EnableChkRefCount=", lstFile)
        If rvalue = "Y" Then
            chkEnRefCount.CheckState = CheckState.Checked
        Else
            chkEnRefCount.CheckState = CheckState.Unchecked
        End If
        'Always sort BOM on ECO proof click
        rvalue = PDM1.LoadStrParam("AlwaysSortBOM=", lstFile)
        If rvalue = "Y" Then
            chkAlwaysSortBOM.CheckState = CheckState.Checked
        Else
            chkAlwaysSortBOM.CheckState = CheckState.Unchecked
        End If
        'BOM export numeric format
        rvalue = PDM1.LoadStrParam("BOMqtyFormat=", lstFile)
        ' Any non-empty stored format becomes the combo text, even one absent from its list. An
        ' empty or missing value falls back to "No Numeric formatting".
        If rvalue <> "" Then
            cmbQtyFmt.Text = PDM1.LoadStrParam("BOMqtyFormat=", lstFile)
        Else
            cmbQtyFmt.Text = "No Numeric formatting"
        End If
        ' Disabled after all controls are filled, so loading alone leaves nothing pending to
        ' apply.
        cmdBOMApply.Enabled = False

    End Sub

    ''' <summary>
    ''' Rebuilds the priority class and EOF lists from ECOS1.CFG and resets their editing controls.
    ''' </summary>
    Public Sub loadeco1file()
        On Error Resume Next
        lstPriority.Items.Clear()
        lstEOF.Items.Clear()
        txtPriority.Text = ""
        ' Both lists were just emptied, so no item is selected; the edit boxes are hidden and the
        ' move and delete buttons disabled until a selection is made.
        txtPriority.Visible = False
        txtEOF.Text = ""
        txtEOF.Visible = False
        Label6.Visible = False
        Label7.Visible = False
        PriorityUp.Enabled = False
        PriorityDown.Enabled = False
        PriorityDelete.Enabled = False
        EOFup.Enabled = False
        EOFdown.Enabled = False
        EOFdelete.Enabled = False
        Dim passfile As String
        Dim rvalue As String
        Dim Pointer As Short
        passfile = DBPath & "CONFIG\ECOS1.CFG"
        PDM1.LoadfiletoList(passfile, lstFile)
        ' Scans every line rather than using LoadStrParam, because PriClass and EOF can appear
        ' many times and each occurrence becomes one list item.
        For Pointer = 0 To lstFile.Items.Count - 1
            rvalue = lstFile.Items.Item(Pointer).ToString
            ' InStr matches the key anywhere in the line, not only at its start. The text after
            ' the key is added, so "PriClass=High" adds "High".
            If InStr(rvalue, "PriClass=") > 0 Then lstPriority.Items.Add(PDM1.GetRightOf(rvalue, "PriClass="))
            If InStr(rvalue, "EOF=") > 0 Then lstEOF.Items.Add(PDM1.GetRightOf(rvalue, "EOF="))
            ' If several TrivialECOoption lines exist, the last one wins. With none, or with a
            ' value other than Y or N, the check box keeps its previous state.
            If InStr(rvalue, "TrivialECOoption=Y") > 0 Then ChkShowNOLEVELECO.Checked = True
            If InStr(rvalue, "TrivialECOoption=N") > 0 Then ChkShowNOLEVELECO.Checked = False
        Next
    End Sub
    ''' <summary>
    ''' Loads ECOS.CFG: approver names, per-approver requirement codes decoded into the four check
    ''' box rows, global ECO switches, and the approver captions on Check1.
    ''' </summary>
    Public Sub loadecofile()
        On Error Resume Next
        Dim passfile As String
        Dim rvalue As String
        Dim ECO1REQ As Boolean
        Dim ECOVALUE As Short
        Dim Pointer As Short
        ' Every field is blanked and every box unchecked and enabled first; columns whose approver
        ' name turns out empty are disabled again below.
        txtECO1.Text = ""
        txtECO2.Text = ""
        txtECO3.Text = ""
        txtECO4.Text = ""
        txtECO5.Text = ""
        chkECO1.CheckState = CheckState.Unchecked
        chkECO2.CheckState = CheckState.Unchecked
        chkECO3.CheckState = CheckState.Unchecked
        chkECO4.CheckState = CheckState.Unchecked
        chkECO5.CheckState = CheckState.Unchecked
        chkECO6.CheckState = CheckState.Unchecked
        chkECO7.CheckState = CheckState.Unchecked
        chkECO8.CheckState = CheckState.Unchecked
        chkECO9.CheckState = CheckState.Unchecked
        chkECO10.CheckState = CheckState.Unchecked
        chkECO11.CheckState = CheckState.Unchecked
        chkECO12.CheckState = CheckState.Unchecked
        chkECO13.CheckState = CheckState.Unchecked
        chkECO14.CheckState = CheckState.Unchecked
        chkECO15.CheckState = CheckState.Unchecked
        chkECO16.CheckState = CheckState.Unchecked
        chkECO17.CheckState = CheckState.Unchecked
        chkECO18.CheckState = CheckState.Unchecked
        chkECO19.CheckState = CheckState.Unchecked
        chkECO20.CheckState = CheckState.Unchecked
        chkECO1.Enabled = True
        chkECO2.Enabled = True
        chkECO3.Enabled = True
        chkECO4.Enabled = True
        chkECO5.Enabled = True
        chkECO6.Enabled = True
        chkECO7.Enabled = True
        chkECO8.Enabled = True
        chkECO9.Enabled = True
        chkECO10.Enabled = True
        chkECO11.Enabled = True
        chkECO12.Enabled = True
        chkECO13.Enabled = True
        chkECO14.Enabled = True
        chkECO15.Enabled = True
        chkECO16.Enabled = True
        chkECO17.Enabled = True
        chkECO18.Enabled = True
        chkECO19.Enabled = True
        chkECO20.Enabled = True
        ECO1REQ = False
        passfile = DBPath & "CONFIG\ECOS.CFG"
        PDM1.LoadfiletoList(passfile, lstFile)
        txtECO1.Text = PDM1.LoadStrParam("ECO Approval 1=", lstFile)
        txtECO2.Text = PDM1.LoadStrParam("ECO Approval 2=", lstFile)
        txtECO3.Text = PDM1.LoadStrParam("ECO Approval 3=", lstFile)
        txtECO4.Text = PDM1.LoadStrParam("ECO Approval 4=", lstFile)
        ' The fifth approver name is fixed, so the fifth column's block below always runs.
        txtECO5.Text = "Engineering Mgr."
        ' These values are stored on PDM1 rather than in locals; each is compared with 1 further
        ' down to set its check box.
        PDM1.ECOSecAuthReq = PDM1.LoadIntParam("Second Auth req=", lstFile)
        PDM1.ECOAutoGenRefs = PDM1.LoadIntParam("Auto Gen Refs=", lstFile)
        PDM1.ECOShowLatest = PDM1.LoadIntParam("Show Latest=", lstFile)
        PDM1.ECOReqImpDate = PDM1.LoadIntParam("Require Imp Date=", lstFile)
        txtECOname.Text = PDM1.LoadStrParam("ECO Name=", lstFile)
        txtECOrefname.Text = PDM1.LoadStrParam("ECO Ref Name=", lstFile)
        ' Empty names fall back to "ECO" and "Reference".
        If txtECOname.Text = "" Then txtECOname.Text = "ECO"
        If txtECOrefname.Text = "" Then txtECOrefname.Text = "Reference"
        If txtECO1.Text <> "" Then
            ECOVALUE = PDM1.LoadIntParam("Approval 1 req=", lstFile)
            ' The requirement code packs two choices. Code Mod 3 picks row 1 (remainder 1), row 2
            ' (remainder 2) or neither (0); Int(code / 3) sets row 3, and row 4 is its complement.
            ' Example: code 5 gives 5 Mod 3 = 2, so row 1 is 0, row 2 is 1, row 3 is Int(5/3) = 1
            ' and row 4 is 0. The codes 0 to 5 cover every combination.
            chkECO1.CheckState = CInt(ECOVALUE Mod 3 Mod 2)
            chkECO6.CheckState = CInt((ECOVALUE Mod 3) \ 2)
            chkECO11.CheckState = CInt(Int(ECOVALUE / 3))
            ' Keeps exactly one of rows 3 and 4 checked for an enabled column.
            chkECO16.CheckState = 1 - chkECO11.CheckState
        Else
            chkECO1.Enabled = False
            chkECO6.Enabled = False
            chkECO11.Enabled = False
            chkECO16.Enabled = False
        End If
        If txtECO2.Text <> "" Then
            ECOVALUE = PDM1.LoadIntParam("Approval 2 req=", lstFile)
            chkECO2.CheckState = CInt(ECOVALUE Mod 3 Mod 2)
            chkECO7.CheckState = CInt((ECOVALUE Mod 3) \ 2)
            chkECO12.CheckState = CInt(Int(ECOVALUE / 3))
            chkECO17.CheckState = 1 - chkECO12.CheckState
        Else
            chkECO2.Enabled = False
            chkECO7.Enabled = False
            chkECO12.Enabled = False
            chkECO17.Enabled = False
        End If
        If txtECO3.Text <> "" Then
            ECOVALUE = PDM1.LoadIntParam("Approval 3 req=", lstFile)
            chkECO3.CheckState = CInt(ECOVALUE Mod 3 Mod 2)
            chkECO8.CheckState = CInt((ECOVALUE Mod 3) \ 2)
            chkECO13.CheckState = CInt(Int(ECOVALUE / 3))
            chkECO18.CheckState = 1 - chkECO13.CheckState
        Else
            chkECO3.Enabled = False
            chkECO8.Enabled = False
            chkECO13.Enabled = False
            chkECO18.Enabled = False
        End If
        If txtECO4.Text <> "" Then
            ECOVALUE = PDM1.LoadIntParam("Approval 4 req=", lstFile)
            chkECO4.CheckState = CInt(ECOVALUE Mod 3 Mod 2)
            chkECO9.CheckState = CInt((ECOVALUE Mod 3) \ 2)
            chkECO14.CheckState = CInt(Int(ECOVALUE / 3))
            chkECO19.CheckState = 1 - chkECO14.CheckState
        Else
            chkECO4.Enabled = False
            chkECO9.Enabled = False
            chkECO14.Enabled = False
            chkECO19.Enabled = False
        End If
        If txtECO5.Text <> "" Then
            ECOVALUE = PDM1.LoadIntParam("Approval 5 req=", lstFile)
            chkECO5.CheckState = CInt(ECOVALUE Mod 3 Mod 2)
            chkECO10.CheckState = CInt((ECOVALUE Mod 3) \ 2)
            chkECO15.CheckState = CInt(Int(ECOVALUE / 3))
            chkECO20.CheckState = 1 - chkECO15.CheckState
        Else
            chkECO5.Enabled = False
            chkECO10.Enabled = False
            chkECO15.Enabled = False
            chkECO20.Enabled = False
        End If
        ' A column sums to 0 only when both row 3 and row 4 are unchecked, which happens for a
        ' disabled column. So ECO1REQ becomes True whenever any of approver names 1 to 4 is empty.
        If (chkECO11.CheckState + chkECO16.CheckState) = 0 Then ECO1REQ = True
        If (chkECO12.CheckState + chkECO17.CheckState) = 0 Then ECO1REQ = True
        If (chkECO13.CheckState + chkECO18.CheckState) = 0 Then ECO1REQ = True
        If (chkECO14.CheckState + chkECO19.CheckState) = 0 Then ECO1REQ = True
        If (chkECO15.CheckState + chkECO20.CheckState) = 0 Then ECO1REQ = True
        If PDM1.ECOSecAuthReq = 1 Then
            chkSecAuth.CheckState = CheckState.Checked
        Else
            chkSecAuth.CheckState = CheckState.Unchecked
        End If
        If PDM1.ECOAutoGenRefs = 1 Then
            chkAutoNbr.CheckState = CheckState.Checked
        Else
            chkAutoNbr.CheckState = CheckState.Unchecked
        End If
        If PDM1.ECOShowLatest = 1 Then
            chkShowLatest.CheckState = CheckState.Checked
        Else
            chkShowLatest.CheckState = CheckState.Unchecked
        End If
        If PDM1.ECOReqImpDate = 1 Then
            chkImpDateReq.CheckState = CheckState.Checked
        Else
            chkImpDateReq.CheckState = CheckState.Unchecked
        End If
        ' ECOReqECR and ECOSeqSign are not read from ECOS.CFG here; these boxes reflect whatever
        ' values PDM1 already holds.
        If PDM1.ECOReqECR = 1 Then
            chkReqECR.CheckState = CheckState.Checked
        Else
            chkReqECR.CheckState = CheckState.Unchecked
        End If
        If PDM1.ECOSeqSign = 1 Then
            chkSeqSign.CheckState = CheckState.Checked
        Else
            chkSeqSign.CheckState = CheckState.Unchecked
        End If
        ' Processes pending window messages, so queued events from the check box changes above can
        ' run before the row 4 step.
        System.Windows.Forms.Application.DoEvents()
        ' With every column named, row 4 is set again as the complement of row 3, so it matches
        ' even if a handler changed row 3 meanwhile.
        If ECO1REQ = False Then
            chkECO16.CheckState = 1 - chkECO11.CheckState
            chkECO17.CheckState = 1 - chkECO12.CheckState
            chkECO18.CheckState = 1 - chkECO13.CheckState
            chkECO19.CheckState = 1 - chkECO14.CheckState
            chkECO20.CheckState = 1 - chkECO15.CheckState
        Else
        End If
        ' Check1 items 6 to 9 caption approvers 1 to 4 with the company ECO name and are hidden
        ' when that approver has no name.
        If txtECO1.Text = "" Then
            Check1.Item(6).Visible = False
        Else
            Check1.Item(6).Text = CmpnyECOname & " approver: " & txtECO1.Text
            Check1.Item(6).Visible = True
        End If
        If txtECO2.Text = "" Then
            Check1.Item(7).Visible = False
        Else
            Check1.Item(7).Text = CmpnyECOname & " approver: " & txtECO2.Text
            Check1.Item(7).Visible = True
        End If
        If txtECO3.Text = "" Then
            Check1.Item(8).Visible = False
        Else
            Check1.Item(8).Text = CmpnyECOname & " approver: " & txtECO3.Text
            Check1.Item(8).Visible = True
        End If
        If txtECO4.Text = "" Then
            Check1.Item(9).Visible = False
            ' Item 13 follows approver 4 here, but the BACKLOG_VIEW check below can still hide it.
            Check1.Item(13).Visible = False
        Else
            Check1.Item(9).Text = CmpnyECOname & " approver: " & txtECO4.Text
            Check1.Item(9).Visible = True
            Check1.Item(13).Visible = True
        End If
        ' These licence or feature flags run last, so they hide items 10 to 13 whatever the
        ' approver settings did above.
        If Not WORK_MGR Then Check1.Item(10).Visible = False
        If Not RMA_ACCESS Then Check1.Item(11).Visible = False
        If Not SALES_ENTRY Then Check1.Item(12).Visible = False
        If Not BACKLOG_VIEW Then Check1.Item(13).Visible = False

    End Sub

End Class
