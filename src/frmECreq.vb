' Lets a user write an engineering change request for a part, browse the requests already filed
' for it, and record a response. Each request is one tab-separated line in a per-part .DAT file
' under DBPath's ECR folder. viewallecrs loads that file into lstFile and GridECR, a grid click
' hands a row key to loadrequest, which fills the controls, and cmdSubmit_Click packs the controls
' back into a line and writes it. The shared value currentECR picks the mode at load: empty for a
' new request, "ALL" for browsing, or a tab-separated key that selects one record. Response fields
' open only to ADMINISTER or ENG_MGR users. FormClosing stores column widths and window bounds in
' twips, and the next Load restores them.
Option Strict Off
Option Explicit On
Imports System.IO
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
''' <summary>
''' Reads and writes module-level state (currentECR, CurrentKey, DBPath, user identity, layout
''' values) rather than taking parameters, so the caller must set currentECR before showing the
''' form.
''' </summary>
Friend Class frmECreq
    Inherits System.Windows.Forms.Form

    Private curecrpn As String
    '*****************************************************************************************************
    Private CurrentECRKey As String
    '**********************************************************************************************************
    Public Sub ClearECR()
        On Error Resume Next
        chkECO1.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkECO2.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkECO3.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkECO4.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkECO5.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkAllEngs.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkRework.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkScrap.CheckState = System.Windows.Forms.CheckState.Unchecked
        txtUser.Text = ""
        txtDept.Text = ""
        txtDate.Text = ""
        txtTime.Text = ""
        lblDesc.Text = ""
        txtReq.Text = ""
        txtRes.Text = ""
        txtResBy.Text = ""
        txtResDept.Text = ""
        txtResDate.Text = ""
        txtResTime.Text = ""
        chkECO.Checked = False
        Label7.Visible = True
        GridECR.Visible = True
        txtReq.ReadOnly = True
        txtPN.ReadOnly = True
        txtUser.ReadOnly = True
        txtDept.ReadOnly = True
        txtDate.ReadOnly = True
        txtTime.ReadOnly = True
        cmdSubmit.Visible = True
        chkScrap.Enabled = False
        chkRework.Enabled = False
        chkECO1.Enabled = False
        chkECO2.Enabled = False
        chkECO3.Enabled = False
        chkECO4.Enabled = False
        chkECO5.Enabled = False
        chkAllEngs.Enabled = False
        cmdSubmit.Visible = False
        cmdNotify.Visible = False
        cmdNotify.Text = "Notify"
        txtResBy.ReadOnly = True
        txtResDept.ReadOnly = True
        txtResDate.ReadOnly = True
        txtResTime.ReadOnly = True
        chkECO.Enabled = False
        txtRes.ReadOnly = True
    End Sub
    ''' <summary>
    ''' Key code 112 is F1, the same key GridECR_KeyUp tests as Keys.F1; each KeyUp handler below
    ''' uses this test to open help.
    ''' </summary>
    Private Sub chkAllEngs_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkAllEngs.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = 112 Then LaunchUserHelp()
    End Sub

    ''' <summary>
    ''' Hovering updates the shared HelpID, so the topic name follows the pointer across the form's
    ''' controls.
    ''' </summary>
    Private Sub chkAllEngs_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkAllEngs.MouseMove
        On Error Resume Next
        HelpID = "NewECR"
    End Sub

    Private Sub chkECO1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkECO1.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = 112 Then LaunchUserHelp()
    End Sub

    Private Sub chkECO1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkECO1.MouseMove
        On Error Resume Next
        HelpID = "NewECR"
    End Sub

    Private Sub chkECO2_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkECO2.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = 112 Then LaunchUserHelp()
    End Sub

    Private Sub chkECO2_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkECO2.MouseMove
        On Error Resume Next
        HelpID = "NewECR"
    End Sub

    Private Sub chkECO3_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkECO3.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = 112 Then LaunchUserHelp()
    End Sub

    Private Sub chkECO3_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkECO3.MouseMove
        On Error Resume Next
        HelpID = "NewECR"
    End Sub

    Private Sub chkECO4_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkECO4.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = 112 Then LaunchUserHelp()
    End Sub

    Private Sub chkECO4_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkECO4.MouseMove
        On Error Resume Next
        HelpID = "NewECR"
    End Sub

    Private Sub chkECO5_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkECO5.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = 112 Then LaunchUserHelp()
    End Sub

    Private Sub chkECO5_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkECO5.MouseMove
        On Error Resume Next
        HelpID = "NewECR"
    End Sub

    ''' <summary>
    ''' Rework and scrap are kept mutually exclusive: checking one clears the other, and clearing a
    ''' box does nothing, so the two handlers never bounce between each other.
    ''' </summary>
    Private Sub chkRework_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkRework.CheckStateChanged
        On Error Resume Next
        If chkRework.CheckState = System.Windows.Forms.CheckState.Checked Then chkScrap.CheckState = System.Windows.Forms.CheckState.Unchecked
    End Sub

    Private Sub chkRework_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkRework.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = 112 Then LaunchUserHelp()
    End Sub

    Private Sub chkRework_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkRework.MouseMove
        On Error Resume Next
        HelpID = "NewECR"
    End Sub

    Private Sub chkScrap_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkScrap.CheckStateChanged
        On Error Resume Next
        If chkScrap.CheckState = System.Windows.Forms.CheckState.Checked Then chkRework.CheckState = System.Windows.Forms.CheckState.Unchecked
    End Sub

    Private Sub chkScrap_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles chkScrap.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = 112 Then LaunchUserHelp()
    End Sub

    Private Sub chkScrap_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkScrap.MouseMove
        On Error Resume Next
        HelpID = "NewECR"
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        On Error Resume Next
        ' Closing raises FormClosing, which saves layout and clears a pending notification line.
        Me.Close()
    End Sub

    Private Sub cmdCancel_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmdCancel.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = 112 Then LaunchUserHelp()
    End Sub

    Private Sub cmdCancel_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdCancel.MouseMove
        On Error Resume Next
        HelpID = "ECRpolicy"
    End Sub

    ''' <summary>
    ''' Validates the requester fields, packs the form into one record line, and either replaces the
    ''' matching line in the part's file or writes a new one and sends notifications; the form
    ''' closes afterwards. Under On Error Resume Next a failed file call is passed over.
    ''' </summary>
    Private Sub cmdSubmit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSubmit.Click
        Dim i As Integer
        Dim S As String
        Dim s1 As String
        Dim sKey As String
        Dim sData As String
        Dim strarychar As Integer
        Dim Eco As String = "N"
        On Error Resume Next

        ' Checks run in order and stop at the first empty field, moving focus to it.
        If txtReq.Text = "" Then
            MsgBox("Must enter a request.")
            txtReq.Focus()
            Exit Sub
        End If

        If txtUser.Text = "" Then
            MsgBox("Must enter name.")
            txtUser.Focus()
            Exit Sub
        End If

        If txtDate.Text = "" Then
            MsgBox("Must enter date.")
            txtDate.Focus()
            Exit Sub
        End If

        If txtTime.Text = "" Then
            MsgBox("Must enter time.")
            txtTime.Focus()
            Exit Sub
        End If

        ' Packs the approver boxes into one bit set, using CheckState Checked = 1 as the
        ' multiplier. Example: ECO1 and ECO5 checked give &H100 + &H1000 = 4352, stored as "4352".
        strarychar = &H1000 * chkECO5.CheckState + &H2 * chkAllEngs.CheckState + &H100 * chkECO1.CheckState + &H200 * chkECO2.CheckState + &H400 * chkECO3.CheckState + &H800 * chkECO4.CheckState
        ' Str puts a leading space before a positive number, so Trim is needed for the field to
        ' read back cleanly.
        sData = Trim(Str(strarychar))
        ' Disposition flags: rework alone gives 1, scrap alone gives 2; the check handlers keep
        ' both from being set.
        strarychar = &H1 * chkRework.CheckState + &H2 * chkScrap.CheckState
        sKey = Trim(Str(strarychar))
        If chkECO.Checked Then Eco = "Y"

        ' Field order here (1 part, 2 requester, 3 date, 4 time, 5 approver bits, 6 disposition
        ' bits, 7 request, 8 resolver, 9 resolver date, 10 resolver time, 11 response, 12 dept, 13
        ' resolver dept, 14 ECO flag) is the order loadrequest reads back, so both must change
        ' together.
        sData = DisplayPN2(txtPN.Text) & TB & txtUser.Text & TB & txtDate.Text & TB & txtTime.Text & TB & sData & TB & sKey & TB & BufferText(txtReq.Text) & TB & txtResBy.Text & TB & txtResDate.Text & TB & txtResTime.Text & TB & BufferText(txtRes.Text) & TB & txtDept.Text & TB & txtResDept.Text & TB & Eco
        ' An existing record is being edited; it is located by the first four fields matching the
        ' current part, requester, date and time.
        If currentECR <> "" Then
            sKey = DBPath & "ECR\" & ConverRootToDocPN(GetPNRoot(GetFullPN(CurrentECRKey))) & ".DAT"
            LoadfiletoList(sKey, lstFile)
            For i = 0 To lstFile.Items.Count - 1
                If txtPN.Text = GetLineArg(lstFile.Items(i).ToString, 1) And txtUser.Text = GetLineArg(lstFile.Items(i).ToString, 2) And txtDate.Text = GetLineArg(lstFile.Items(i).ToString, 3) And txtTime.Text = GetLineArg(lstFile.Items(i).ToString, 4) Then
                    Exit For
                End If
            Next i
            ' When the loop finds no match it leaves i equal to Count, so nothing is written, yet
            ' the form still closes below.
            If i < lstFile.Items.Count Then
                ' Replaces only the matched line in lstFile, then the whole list is written back
                ' to the part's file.
                VB6.SetItemString(lstFile, i, sData)
                sKey = "EDIT" : s1 = "ECR"
                Logevent(sKey, s1, CurrentECRKey)
                sKey = DBPath & "ECR\" & ConverRootToDocPN(GetPNRoot(GetFullPN(CurrentECRKey))) & ".DAT"
                WriteFileList(sKey, lstFile, False)
            End If

        Else
            ' EmailBodyText is shared state set here before the notifications go out.
            EmailBodyText = "ECR Written by:   " & txtUser.Text & Enewline & "From Department:    " & txtDept.Text & Enewline & "Request:  " & txtReq.Text
            sKey = "NEW" : s1 = "ECR"
            Logevent(sKey, s1, CurrentECRKey)
            sKey = DBPath & "ECR\" & ConverRootToDocPN(GetPNRoot(GetFullPN(CurrentECRKey))) & ".DAT"
            ' A new request is stored as one line in the part's .DAT file.
            WriteFileLine(sKey, sData, True)
            ' Notifications are skipped entirely in debug mode.
            If debugmode = False Then
                ' Notification line: "ECR", part, description, date and time, requester, status
                ' "NEW"; FormClosing and cmdNotify_Click build lines of the same shape.
                S = "ECR" & TB & (DisplayPN2(txtPN.Text)) & TB & ReturnDescription(GetFullPN(CurrentECRKey)) & TB & txtDate.Text & " " & txtTime.Text & TB & txtUser.Text & TB & "NEW"
                ' Each checked approver box notifies its group, and the last call below always
                ' notifies the current user as well.
                If chkAllEngs.CheckState = 1 Then SendOutNotification("ENGS", S)
                If chkECO1.CheckState = 1 Then SendOutNotification("ECO1NOTFILE", S)
                If chkECO2.CheckState = 1 Then SendOutNotification("ECO2NOTFILE", S)
                If chkECO3.CheckState = 1 Then SendOutNotification("ECO3NOTFILE", S)
                If chkECO4.CheckState = 1 Then SendOutNotification("ECO4NOTFILE", S)
                If chkECO5.CheckState = 1 Then SendOutNotification("ENGMGR", S)
                SendOutNotification(UserName, S)
            End If
        End If
        Me.Close()
    End Sub

    Private Sub cmdSubmit_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmdSubmit.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = 112 Then LaunchUserHelp()
    End Sub

    Private Sub cmdSubmit_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdSubmit.MouseMove
        On Error Resume Next
        HelpID = "ECRpolicy"
    End Sub

    ''' <summary>
    ''' Saves layout for the next open and, when an existing record was opened, removes its pending
    ''' notification line.
    ''' </summary>
    Private Sub frmECreq_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim sKey As String

        On Error Resume Next
        If currentECR <> "" Then
            ' These five fields match the start of the notification lines built in cmdSubmit_Click
            ' and cmdNotify_Click, without the trailing status.
            sKey = "ECR" & TB & txtPN.Text & TB & lblDesc.Text & TB & txtDate.Text & " " & txtTime.Text & TB & txtUser.Text
            removenotificationline(sKey, False)
        End If
        ' Widths are held in twips so Load can convert them back with TwipsToPixelsX.
        ECRcol0 = VB6.PixelsToTwipsX(GEpn.Width)
        ECRcol1 = VB6.PixelsToTwipsX(GEreq.Width)
        ECRcol2 = VB6.PixelsToTwipsX(GEdate.Width)
        ' Bounds are saved only when the form is at least 500 pixels tall, so a smaller window
        ' size is not carried to the next open.
        If Me.Height >= 500 Then
            ECRHeight = VB6.PixelsToTwipsY(Me.Height)
            ECRWidth = VB6.PixelsToTwipsX(Me.Width)
            ECRTop = VB6.PixelsToTwipsY(Me.Top)
            ECRLeft = VB6.PixelsToTwipsX(Me.Left)
        End If

        frmDocs.lblDocFrm.Text = "Documents"
    End Sub

    ''' <summary>
    ''' Picks the mode from currentECR, fills the form accordingly, then restores size, position and
    ''' grid column widths.
    ''' </summary>
    Private Sub frmECreq_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        initializeform(Me)
        ' An empty approver caption hides that box, so it cannot be ticked for notification.
        If ECOaprv1 <> "" Then chkECO1.Text = ECOaprv1 Else chkECO1.Visible = False
        If ECOaprv2 <> "" Then chkECO2.Text = ECOaprv2 Else chkECO2.Visible = False
        If ECOaprv3 <> "" Then chkECO3.Text = ECOaprv3 Else chkECO3.Visible = False
        If ECOaprv4 <> "" Then chkECO4.Text = ECOaprv4 Else chkECO4.Visible = False

        txtPN.Text = ""

        If currentECR = "" Then 'new ecr
            ' New-request mode: the grid is hidden and the form is prefilled for the current user.
            CurrentECRKey = DisplayPN2(CurrentKey)
            setfornewecr()
        Else
            ' Browse mode: the grid lists every request for the part and no record is loaded.
            If currentECR = "ALL" Then
                CurrentECRKey = DisplayPN2(CurrentKey)
                txtPN.Text = CurrentECRKey
                ClearECR()
                viewallecrs()
                ' Deselects the grid's default selection so no record appears chosen before the
                ' user clicks one.
                If GridECR.SelectedRows.Count > 0 Then GridECR.SelectedRows(0).Selected = False
            Else
                Dim i As Integer
                Dim s As String
                ClearECR()
                ' Single-record mode: field 1 of currentECR is the part key and field 2 the
                ' description.
                CurrentECRKey = GetLineArg(currentECR, 1)
                s = GetLineArg(currentECR, 2)
                viewallecrs()
                Dim teststring As String = ""
                ' Rebuilds each grid row into the same tab-separated shape as currentECR (cell 0,
                ' description, cell 1, cells 2 and 3 joined by a space) to find the requested
                ' record.
                For i = 0 To GridECR.Rows.Count - 1
                    teststring = GridECR.Rows(i).Cells(0).Value.ToString
                    teststring = teststring & TB & s
                    teststring = teststring & TB & GridECR.Rows(i).Cells(1).Value.ToString
                    teststring = teststring & TB & GridECR.Rows(i).Cells(2).Value.ToString & " " & GridECR.Rows(i).Cells(3).Value.ToString
                    If currentECR = teststring Then Exit For
                Next i
                If i < GridECR.Rows.Count Then
                    GridECR.Rows(i).Selected = True
                    GridECR.FirstDisplayedScrollingRowIndex = i
                    ' Simulates a left click on the found row so GridECR_CellMouseClick loads the
                    ' record and applies edit rights.
                    GridECR_CellMouseClick(GridECR, New DataGridViewCellMouseEventArgs(0, i, 0, 0, New System.Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Left, 1, 0, 0, 0)))

                    ' These fills fire the resolver TextChanged handlers, which show Submit and
                    ' Notify for permitted users.
                    Application.DoEvents()
                    If txtResBy.Text = "" Then txtResBy.Text = UserFullName
                    If txtResBy.Text = "" Then txtResBy.Text = UserName
                    If txtResDept.Text = "" Then txtResDept.Text = UserDept
                    If txtResDate.Text = "" Then txtResDate.Text = Today
                    If txtResTime.Text = "" Then txtResTime.Text = TimeOfDay
                    If txtPN.Text = "" Then txtPN.Text = CurrentECRKey
                    lblDesc.Text = GetLineArg(currentECR, 2)
                Else
                    ' No matching row: the form closes through the stopfom label without applying
                    ' layout.
                    MsgBox("Can't find ECR record.")
                    GoTo stopfom
                End If
                If IsUserAllowed(ADMINISTER) Or IsUserAllowed(ENG_MGR) Then
                    txtRes.ReadOnly = False
                    txtResBy.ReadOnly = False
                    txtResDate.ReadOnly = False
                    txtResTime.ReadOnly = False
                    chkECO.Enabled = True
                End If
                ' Only the original requester, matched by full name or login name, may edit the
                ' request text.
                If UserFullName = txtUser.Text Or UserName = txtUser.Text Then txtReq.ReadOnly = False Else txtReq.ReadOnly = True
            End If
        End If
        ' A zero saved height means no layout has been stored yet, so the form opens at the screen
        ' origin at 550 by 509 pixels.
        If ECRHeight = 0 Then
            SetBounds(0, 0, 0, 0, BoundsSpecified.Location)
            Me.Height = 509

            Me.Width = 550
        Else
            Me.Height = VB6.TwipsToPixelsY(ECRHeight)
            Me.Width = VB6.TwipsToPixelsX(ECRWidth)
            Me.Top = VB6.TwipsToPixelsY(ECRTop)
            Me.Left = VB6.TwipsToPixelsX(ECRLeft)
        End If

        Label7.Text = "ECRs for " & GetPNRoot(GetFullPN(CurrentECRKey))

        ' Each stored column width is held to at least 500 twips, so a column cannot be restored
        ' collapsed.
        If ECRcol0 < 500 Then ECRcol0 = 500
        If ECRcol1 < 500 Then ECRcol1 = 500
        If ECRcol2 < 500 Then ECRcol2 = 500
        GEpn.Width = VB6.TwipsToPixelsX(ECRcol0)
        GEreq.Width = VB6.TwipsToPixelsX(ECRcol1)
        GEdate.Width = VB6.TwipsToPixelsX(ECRcol2)
        ' The last column is simply set to the form width.
        GEtime.Width = Me.Width
        Exit Sub
stopfom:
        Me.Close()
    End Sub

    ''' <summary>
    ''' Finds the first lstFile line containing tline, then fills every control from that line's
    ''' fields. tline is ByRef and is replaced with the full line, so the caller's variable changes.
    ''' </summary>
    Private Sub loadrequest(ByRef tline As String)
        Dim i As Integer
        Dim j As Integer
        On Error Resume Next

        For i = 0 To lstFile.Items.Count
            If InStr(lstFile.Items(i).ToString, tline) <> 0 Then Exit For
        Next
        If i >= lstFile.Items.Count Then Exit Sub 'gets rid of weird bug with false 'token match?
        chkECO.Checked = False
        tline = lstFile.Items(i).ToString
        txtUser.Text = GetLineArg(tline, 2)
        txtDept.Text = GetLineArg(tline, 12)
        txtDate.Text = GetLineArg(tline, 3)
        txtTime.Text = GetLineArg(tline, 4)
        txtPN.Text = GetLineArg(tline, 1)
        ' A part field holding a comma is described by the part left of the comma at its latest
        ' revision.
        If InStr(txtPN.Text, ",") > 0 Then
            lblDesc.Text = ReturnDescription(GetLatestRevPN(GetLeftOf(txtPN.Text, ",")))
        Else
            lblDesc.Text = ReturnDescription(txtPN.Text)
        End If
        chkECO1.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkECO2.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkECO3.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkECO4.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkECO5.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkAllEngs.CheckState = System.Windows.Forms.CheckState.Unchecked
        ' Decodes the approver bits written by cmdSubmit_Click. Example: "4352" tests nonzero
        ' against &H1000 and &H100, so ECO5 and ECO1 become checked.
        j = Val(GetLineArg(tline, 5).ToString)
        If j And &H1000 Then chkECO5.CheckState = System.Windows.Forms.CheckState.Checked
        If j And &H2 Then chkAllEngs.CheckState = System.Windows.Forms.CheckState.Checked
        If j And &H100 Then chkECO1.CheckState = System.Windows.Forms.CheckState.Checked
        If j And &H200 Then chkECO2.CheckState = System.Windows.Forms.CheckState.Checked
        If j And &H400 Then chkECO3.CheckState = System.Windows.Forms.CheckState.Checked
        If j And &H800 Then chkECO4.CheckState = System.Windows.Forms.CheckState.Checked
        chkRework.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkScrap.CheckState = System.Windows.Forms.CheckState.Unchecked
        ' Field 6 decodes the same way: bit 1 is rework, bit 2 is scrap.
        j = Val(GetLineArg(tline, 6))
        If j And &H1 Then chkRework.CheckState = System.Windows.Forms.CheckState.Checked
        If j And &H2 Then chkScrap.CheckState = System.Windows.Forms.CheckState.Checked
        txtReq.Text = AntiBufferText(GetLineArg(tline, 7))
        txtResBy.Text = GetLineArg(tline, 8)
        txtResDept.Text = GetLineArg(tline, 13)
        txtResDate.Text = GetLineArg(tline, 9)
        txtResTime.Text = GetLineArg(tline, 10)
        ' Setting txtRes fires txtRes_TextChanged when the text changes. That handler fills
        ' still-empty resolver fields only while txtRes has focus, so a load leaves them as stored.
        txtRes.Text = AntiBufferText(GetLineArg(tline, 11))
        If GetLineArg(tline, 14) = "Y" Then chkECO.Checked = True
        Application.DoEvents()

        ' Setting the text fields above fires the TextChanged handlers that show Submit and
        ' Notify; hiding them afterwards means a freshly loaded record shows no save button until
        ' the user edits something.
        cmdSubmit.Visible = False
        cmdNotify.Visible = False
        cmdNotify.Text = "Notify"
    End Sub

    ''' <summary>
    ''' Lays out the form in pixels: the grid, request box and response box each take a third of the
    ''' height less 173 pixels, and the right-hand column sits 235 pixels from the form's right
    ''' edge.
    ''' </summary>
    Private Sub frmECreq_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        Dim left As Integer
        On Error Resume Next
        ' Example: at the default width 550 the grid is 298 wide, labels and checkboxes sit at
        ' 315, and text boxes at 385.
        GridECR.Width = Me.Width - 252
        txtReq.Width = GridECR.Width
        txtRes.Width = GridECR.Width
        left = Me.Width - 235
        Label2.Left = left
        Label4.Left = left
        Label5.Left = left
        Label6.Left = left
        Label8.Left = left
        Label10.Left = left
        Label11.Left = left
        Label12.Left = left
        Label13.Left = left
        Label14.Left = left
        chkECO.Left = left

        chkRework.Left = left
        chkScrap.Left = left
        chkECO1.Left = left
        chkECO2.Left = left
        chkECO3.Left = left
        chkECO4.Left = left
        chkECO5.Left = left
        chkAllEngs.Left = left
        left = left + 70
        txtUser.Left = left
        txtDept.Left = left
        txtDate.Left = left
        txtTime.Left = left
        txtResBy.Left = left
        txtResDept.Left = left
        txtResDate.Left = left
        txtResTime.Left = left
        GEtime.Width = Me.Width
        ' Example: at the default height 509, (509 - 173) / 3 = 112, so the grid is 92 tall and
        ' each text box 96.
        GridECR.Height = ((Me.Height - 155 - 18) / 3) - 20
        Label1.Top = GridECR.Height + 50
        txtPN.Top = Label1.Top + 16

        lblDesc.Top = txtPN.Top + 24
        Label3.Top = lblDesc.Top + 24
        txtReq.Top = Label3.Top + 16
        txtReq.Height = ((Me.Height - 155 - 18) / 3) - 16
        Label9.Top = txtReq.Top + txtReq.Height + 7
        txtRes.Top = Label9.Top + 16
        txtRes.Height = ((Me.Height - 155 - 18) / 3) - 16
        cmdCancel.Top = txtRes.Top + txtRes.Height + 2
        cmdNotify.Top = cmdCancel.Top
        cmdSubmit.Top = cmdCancel.Top
    End Sub

    Private Sub Label1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Label1.Click
        On Error Resume Next
        HelpID = "ECRpolicy"
    End Sub

    Private Sub Label10_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label10.MouseMove
        On Error Resume Next
        HelpID = "ResolveECR"
    End Sub

    Private Sub Label11_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label11.MouseMove
        On Error Resume Next
        HelpID = "ResolveECR"
    End Sub

    Private Sub Label12_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label12.MouseMove
        On Error Resume Next
        HelpID = "ResolveECR"
    End Sub

    Private Sub Label2_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label2.MouseMove
        On Error Resume Next
        HelpID = "NewECR"
    End Sub

    Private Sub Label3_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label3.MouseMove
        On Error Resume Next
        HelpID = "NewECR"
    End Sub

    Private Sub Label4_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label4.MouseMove
        On Error Resume Next
        HelpID = "NewECR"
    End Sub

    Private Sub Label5_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label5.MouseMove
        On Error Resume Next
        HelpID = "NewECR"
    End Sub

    Private Sub Label6_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label6.MouseMove
        On Error Resume Next
        HelpID = "NewECR"
    End Sub

    Private Sub Label7_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label7.MouseMove
        On Error Resume Next
        HelpID = "ViewECR"
    End Sub

    Private Sub Label8_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label8.MouseMove
        On Error Resume Next
        HelpID = "NewECR"
    End Sub

    Private Sub Label9_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label9.MouseMove
        On Error Resume Next
        HelpID = "ResolveECR"
    End Sub

    Private Sub lblDesc_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles lblDesc.MouseMove
        On Error Resume Next
        HelpID = "ECRpolicy"
    End Sub

    ''' <summary>
    ''' Loads the part's .DAT file into lstFile and rebuilds the grid from it; both loadrequest and
    ''' cmdSubmit_Click later search lstFile, so it must hold the current part's lines.
    ''' </summary>
    Private Sub viewallecrs()
        On Error Resume Next
        LoadfiletoList(DBPath & "ECR\" & ConverRootToDocPN(GetPNRoot(GetFullPN(CurrentECRKey))) & ".DAT", lstFile)
        LoadECRGridData(GridECR, lstFile)
        cmdCancel.Text = "Exit"
        GridECR.Focus()

    End Sub

    ''' <summary>
    ''' Prefills a new request with the current user, department, date, time and part, locks the
    ''' response fields, and hides the grid.
    ''' </summary>
    Private Sub setfornewecr()
        On Error Resume Next
        chkECO1.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkECO2.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkECO3.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkECO4.CheckState = System.Windows.Forms.CheckState.Unchecked
        ' ECO5 starts checked, so a new request notifies the ENGMGR group unless the user clears
        ' it.
        chkECO5.CheckState = System.Windows.Forms.CheckState.Checked
        chkAllEngs.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkRework.CheckState = System.Windows.Forms.CheckState.Unchecked
        chkScrap.CheckState = System.Windows.Forms.CheckState.Unchecked

        txtUser.Text = UserFullName
        ' Falls back to the login name when no full name is known.
        If txtUser.Text = "" Then txtUser.Text = UserName
        chkECO.Checked = False
        txtDept.Text = UserDept
        txtDate.Text = Today
        txtTime.Text = TimeOfDay
        txtPN.Text = CurrentECRKey
        GetDescription(GetFullPN(CurrentECRKey))
        lblDesc.Text = CurrentDescription
        txtReq.Text = ""
        txtRes.Text = ""
        txtResBy.Text = ""
        txtResDept.Text = ""
        txtResDate.Text = ""
        txtResTime.Text = ""
        txtRes.ReadOnly = True
        txtResBy.ReadOnly = True
        txtResDept.ReadOnly = True
        txtResDate.ReadOnly = True
        txtResTime.ReadOnly = True
        chkECO.Enabled = False
        Label7.Visible = False
        GridECR.Visible = False
        cmdCancel.Text = "Cancel"
        cmdSubmit.Text = "Submit"
        cmdSubmit.Visible = True
        cmdNotify.Visible = False
        cmdNotify.Text = "Notify"
        txtReq.Focus()
    End Sub
    ''' <summary>
    ''' Writes a report of every request in every .DAT file in the ECR folder by loading each record
    ''' through the form's own controls, then restores the original part's grid.
    ''' </summary>
    Public Sub mnuAll_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuAll.Click
        Dim ftoprint As String
        Dim i As Integer
        Dim previouspn As String
        Dim sKey As String
        Dim sCrit As String
        Dim WorkCommaString As String
        Dim reply As MsgBoxResult

        On Error Resume Next

        If Trim(LastExportPath) = "" Then LastExportPath = LocalDataPath
        diaImportSave.Title = "Select All ECRs report name and path"
        diaImportSave.InitialDirectory = LastExportPath
        diaImportSave.Filter = "Tab Delimited Files (*.TXT)|*.TXT|Comma Seperated Variable files (*.CSV)|*.CSV"
        diaImportSave.FileName = "AllECRs"
        i = diaImportSave.ShowDialog()
        ' Cancelling the dialog leaves everything unchanged.
        If i = DialogResult.Cancel Then Exit Sub
        ftoprint = diaImportSave.FileName
        lstPrint.Items.Clear()
        LastExportPath = getpathfromfile(ftoprint)
        sKey = "HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia"
        sCrit = "LastExportPath"
        ' Remembers the chosen folder in the registry for the next export.
        RegSetValue(sKey, sCrit, LastExportPath)

        ' searchinprogress stops txtRes_TextChanged from filling resolver fields while records are
        ' loaded in the loop below.
        searchinprogress = True
        Cursor.Current = Cursors.WaitCursor
        ' A .TXT name gives tab-separated output, .CSV gives commas, and any other extension falls
        ' back to tabs.
        If UCase(Microsoft.VisualBasic.Right(ftoprint, 3)) = "TXT" Then WorkCommaString = TB Else If UCase(Microsoft.VisualBasic.Right(ftoprint, 3)) = "CSV" Then WorkCommaString = "," Else WorkCommaString = TB

        previouspn = CurrentECRKey
        AddReportHeading("All ECRs Report", lstPrint, "Part Number" & WorkCommaString & "Request Date" & WorkCommaString & "Requestor" & WorkCommaString & "Request" & WorkCommaString & "Response Date" & WorkCommaString & "Responder" & WorkCommaString & "Response", 0)
        For Each fi As String In My.Computer.FileSystem.GetFiles(DBPath & "ECR\", FileIO.SearchOption.SearchTopLevelOnly, "*.DAT")
            sKey = fi
            ' Each file overwrites lstFile and the grid; the on-screen record is rebuilt after the
            ' loop.
            ClearECR()

            LoadfiletoList(sKey, lstFile)

            LoadECRGridData(GridECR, lstFile)
            For i = 0 To GridECR.Rows.Count - 1
                ' Each row is loaded by simulating a click, so the report reads the same decoded
                ' values the form shows, with request and response passed through BufferText.
                GridECR_CellMouseClick(GridECR, New DataGridViewCellMouseEventArgs(0, i, 0, 0, New System.Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Left, 1, 0, 0, 0)))

                Application.DoEvents()


                lstPrint.Items.Add(txtPN.Text & WorkCommaString & txtDate.Text & WorkCommaString & txtUser.Text & WorkCommaString & BufferText(txtReq.Text) & WorkCommaString & txtResDate.Text & WorkCommaString & txtResBy.Text & WorkCommaString & BufferText(txtRes.Text))

            Next i
        Next
        searchinprogress = False
        ' Restores the part that was open and reloads its file so the grid matches CurrentECRKey
        ' again.
        CurrentECRKey = previouspn
        ClearECR()
        LoadfiletoList(DBPath & "ECR\" & ConverRootToDocPN(GetPNRoot(GetFullPN(CurrentECRKey))) & ".DAT", lstFile)

        LoadECRGridData(GridECR, lstFile)

        Cursor.Current = Cursors.Default


        ' The export ends quietly if writing fails or the file is not there afterwards.
        If Not WriteFileListVerbose(ftoprint, lstPrint, False) Then Exit Sub
        If Not File.Exists(ftoprint) Then Exit Sub

        reply = MsgBox("Open report?", MsgBoxStyle.YesNo)
        If reply = MsgBoxResult.No Then Exit Sub
        LaunchFile(ftoprint)

        Exit Sub
    End Sub
    Public Sub mnuCopyClip_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuCopyClip.Click
        On Error Resume Next
        My.Computer.Clipboard.Clear()
        ' Copies the request text only, replacing anything already on the clipboard.
        My.Computer.Clipboard.SetText(txtReq.Text)
        Application.DoEvents()

    End Sub

    Private Sub txtDate_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtDate.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = 112 Then LaunchUserHelp()
    End Sub

    Private Sub txtDate_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtDate.MouseMove
        On Error Resume Next
        HelpID = "NewECR"
    End Sub

    ''' <summary>
    ''' Upper-cases each typed character, so part numbers entered by hand are in capitals.
    ''' </summary>
    Private Sub txtPN_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPN.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        On Error Resume Next
        KeyAscii = Asc(UCase(Chr(KeyAscii)))
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then eventArgs.Handled = True ' eliminates the 'thunk' sound
    End Sub

    Private Sub txtPN_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtPN.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = 112 Then LaunchUserHelp()
    End Sub

    Private Sub txtPN_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtPN.MouseMove
        On Error Resume Next
        HelpID = "ECRpolicy"
    End Sub

    Private Sub txtReq_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtReq.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = 112 Then LaunchUserHelp()
    End Sub

    Private Sub txtReq_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtReq.MouseMove
        On Error Resume Next
        HelpID = "NewECR"
    End Sub

    Private Sub txtRes_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtRes.TextChanged
        On Error Resume Next
        ' Any change shows Submit and Notify for permitted users. A change made while txtRes has
        ' focus, outside the all-requests report, also fills empty resolver fields with the
        ' current user, today and the current time.
        If IsUserAllowed(ADMINISTER) Or IsUserAllowed(ENG_MGR) Then
            cmdSubmit.Visible = True
            cmdNotify.Visible = True
            cmdNotify.Text = "Notify '" & txtUser.Text & "' and Submit"
        End If
        If txtRes.Focused And Not searchinprogress Then
            If txtResBy.Text = "" Then txtResBy.Text = UserFullName
            If txtResBy.Text = "" Then txtResBy.Text = UserName
            If txtResDept.Text = "" Then txtResDept.Text = UserDept
            If txtResDate.Text = "" Then txtResDate.Text = Today
            If txtResTime.Text = "" Then txtResTime.Text = TimeOfDay
        End If
    End Sub

    Private Sub txtRes_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtRes.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = 112 Then LaunchUserHelp()
    End Sub

    Private Sub txtRes_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtRes.MouseMove
        On Error Resume Next
        HelpID = "ResolveECR"
    End Sub

    ''' <summary>
    ''' Any resolver-field change shows Submit and Notify for permitted users; the Notify caption
    ''' names the requester from txtUser.
    ''' </summary>
    Private Sub txtResBy_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtResBy.TextChanged
        On Error Resume Next
        If IsUserAllowed(ADMINISTER) Or IsUserAllowed(ENG_MGR) Then
            cmdSubmit.Visible = True
            cmdNotify.Visible = True
            cmdNotify.Text = "Notify '" & txtUser.Text & "' and Submit"
        End If

    End Sub

    Private Sub txtResBy_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtResBy.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = 112 Then LaunchUserHelp()
    End Sub

    Private Sub txtResBy_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtResBy.MouseMove
        On Error Resume Next
        HelpID = "ResolveECR"
    End Sub

    Private Sub txtResDate_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtResDate.TextChanged
        On Error Resume Next
        If IsUserAllowed(ADMINISTER) Or IsUserAllowed(ENG_MGR) Then
            cmdSubmit.Visible = True
            cmdNotify.Visible = True
            cmdNotify.Text = "Notify '" & txtUser.Text & "' and Submit"
        End If
    End Sub

    Private Sub txtResDate_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtResDate.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = 112 Then LaunchUserHelp()
    End Sub

    Private Sub txtResDate_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtResDate.MouseMove
        On Error Resume Next
        HelpID = "ResolveECR"
    End Sub

    Private Sub txtResDept_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtResDept.TextChanged
        On Error Resume Next
        If IsUserAllowed(ADMINISTER) Or IsUserAllowed(ENG_MGR) Then
            cmdSubmit.Visible = True
            cmdNotify.Visible = True
            cmdNotify.Text = "Notify '" & txtUser.Text & "' and Submit"
        End If
    End Sub

    Private Sub txtResTime_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtResTime.TextChanged
        On Error Resume Next
        If IsUserAllowed(ADMINISTER) Or IsUserAllowed(ENG_MGR) Then
            cmdSubmit.Visible = True
            cmdNotify.Visible = True
            cmdNotify.Text = "Notify '" & txtUser.Text & "' and Submit"
        End If
    End Sub

    Private Sub txtResTime_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtResTime.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = 112 Then LaunchUserHelp()
    End Sub

    Private Sub txtResTime_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtResTime.MouseMove
        On Error Resume Next
        HelpID = "ResolveECR"
    End Sub

    Private Sub txtTime_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtTime.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = 112 Then LaunchUserHelp()
    End Sub

    Private Sub txtTime_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtTime.MouseMove
        On Error Resume Next
        HelpID = "NewECR"
    End Sub

    Private Sub txtUser_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtUser.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = 112 Then LaunchUserHelp()
    End Sub

    Private Sub txtUser_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles txtUser.MouseMove
        On Error Resume Next
        HelpID = "NewECR"
    End Sub

    ''' <summary>
    ''' Builds a key from the clicked row's first four cells joined by tabs and passes it to
    ''' loadrequest; the match works only while those cells appear in the stored line in this order,
    ''' tab-separated.
    ''' </summary>
    Private Sub GridECR_CellMouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles GridECR.CellMouseClick
        On Error Resume Next
        ' Row index -1 is the column header, which holds no record.
        If e.RowIndex = -1 Then Exit Sub
        Dim teststring As String = GridECR.Rows(e.RowIndex).Cells(0).Value.ToString
        teststring = teststring & TB & GridECR.Rows(e.RowIndex).Cells(1).Value.ToString
        teststring = teststring & TB & GridECR.Rows(e.RowIndex).Cells(2).Value.ToString
        teststring = teststring & TB & GridECR.Rows(e.RowIndex).Cells(3).Value.ToString
        loadrequest(teststring)
        ' Response fields open for editing only to ADMINISTER or ENG_MGR users.
        If IsUserAllowed(ADMINISTER) Or IsUserAllowed(ENG_MGR) Then
            txtResBy.ReadOnly = False
            txtResDept.ReadOnly = False
            txtResDate.ReadOnly = False
            txtResTime.ReadOnly = False
            chkECO.Enabled = True
            txtRes.ReadOnly = False
        End If
        If UserFullName = txtUser.Text Or UserName = txtUser.Text Then txtReq.ReadOnly = False Else txtReq.ReadOnly = True

    End Sub

    Private Sub GridECR_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles GridECR.KeyUp
        On Error Resume Next
        If e.KeyCode = Keys.F1 Then LaunchUserHelp()

    End Sub

    Private Sub GridECR_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridECR.MouseEnter
        On Error Resume Next
        HelpID = "ViewECR"
        ' Moves focus to the grid when the pointer enters it, and MouseLeave hands focus back to
        ' txtPN.
        GridECR.Select()
    End Sub

    Private Sub GridECR_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridECR.MouseLeave
        On Error Resume Next
        txtPN.Select()
    End Sub

    ''' <summary>
    ''' Any request edit shows Submit; Notify appears only when an existing record is open.
    ''' </summary>
    Private Sub txtReq_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtReq.TextChanged
        On Error Resume Next
        cmdSubmit.Visible = True
        If currentECR <> "" Then cmdNotify.Visible = True
    End Sub

    ''' <summary>
    ''' Fills empty resolver fields with the current user, sends a RESPONSE notification to the
    ''' original requester, then calls cmdSubmit_Click to validate, save and close.
    ''' </summary>
    Private Sub cmdNotify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNotify.Click
        Dim who As String
        On Error Resume Next
        If txtResBy.Text = "" Then txtResBy.Text = UserFullName
        If txtResBy.Text = "" Then txtResBy.Text = UserName
        If txtResDept.Text = "" Then txtResDept.Text = UserDept
        If txtResDate.Text = "" Then txtResDate.Text = Today
        If txtResTime.Text = "" Then txtResTime.Text = TimeOfDay
        EmailBodyText = "Original ECR by:   " & txtUser.Text & Enewline & "From Department:    " & txtDept.Text & Enewline & "Original Request:  " & txtReq.Text & Enewline & Enewline & "ECR Responded by:   " & txtResBy.Text & Enewline & "From Department:    " & txtResDept.Text & Enewline & "Response:  " & txtRes.Text
        ' Maps the requester's full name to a login name, falling back to the text as it stands
        ' when no mapping is found.
        who = GetUserfromFullName(txtUser.Text)
        If who = "" Then who = txtUser.Text

        Dim S As String = "ECR" & TB & DisplayPN2(txtPN.Text) & TB & lblDesc.Text & TB & txtDate.Text & " " & txtTime.Text & TB & txtUser.Text & TB & "RESPONSE"

        ' The notification is sent before cmdSubmit_Click runs its validation and saves.
        SendOutNotification(who, S)
        cmdSubmit_Click(cmdSubmit, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Toggling the ECO flag counts as a response edit and shows Submit and Notify for permitted
    ''' users.
    ''' </summary>
    Private Sub chkECO_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkECO.CheckedChanged
        On Error Resume Next
        If IsUserAllowed(ADMINISTER) Or IsUserAllowed(ENG_MGR) Then
            cmdSubmit.Visible = True
            cmdNotify.Visible = True
            cmdNotify.Text = "Notify '" & txtUser.Text & "' and Submit"
        End If

    End Sub

    Private Sub cmdSubmit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSubmit.CheckedChanged

    End Sub
End Class
