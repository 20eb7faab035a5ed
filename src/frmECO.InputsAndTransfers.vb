' Handles the ECO form's text inputs and approval option, and copies a part's related files from
' one revision to the next. SearchECODocumentsCheckedOut reads part numbers from lblOldPart,
' lblNewPart and the entries in lstChgAfcts. Each entry is split by PDM1 into a begin and an end
' revision, and the result of GetCheckedOutDocs is returned with TB and the part number appended.
' The key handlers gate typing on ECOeditMode and firsttimeeco, and Timer1 sets the starting focus
' once and then turns itself off. The implementation date and reference are saved to the ECO file
' only while cmdSaveECO is hidden. The Transfer routines copy BOM, supplier, custom, compliance
' and datasheet files from the begin revision's name to the end revision's, then offer to open an
' editor.
Option Strict Off
Option Explicit On
Partial Friend Class frmECO
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the first non-empty GetCheckedOutDocs result, with TB and the part number that was
    ''' searched appended, or an empty string when nothing is found. When tnewrev is True the end
    ''' revision of each pair is searched; otherwise the begin revision is. On entry cmdTransferDocs
    ''' is disabled and cmdDocDone is hidden, whatever the result turns out to be.
    ''' </summary>
    Public Function SearchECODocumentsCheckedOut(ByVal tnewrev As Boolean) As String
        'On Error Resume Next
        Dim tPN, newtPN As String
        Dim i, l As Integer
        Dim docexists As Boolean = False
        cmdTransferDocs.Enabled = False
        cmdDocDone.Visible = False
        tPN = lblOldPart.Text
        newtPN = lblNewPart.Text
        ' previndex is forced to -10 only on the first call. On later calls it keeps its value,
        ' except where the loops below reset it.
        If firsttimesearchdocs Then
            previndex = -10
            firsttimesearchdocs = False
        End If
        Dim adoctext As String
        adoctext = ""
        foundindex = -10
        ' ECOType 1 scans every entry, starting at index 0.
        If ECOType = 1 Then  'CTRL-G
            For i = 0 To lstChgAfcts.Items.Count - 1
                tPN = PDM1.GetBegrevFromStr(lstChgAfcts.Items.Item(i).ToString)

                ' Looks back through earlier entries for one whose whole text equals tPN. If none
                ' matches, the loop ends with l = -1. For i = 0 the loop body never runs (it would
                ' go from -1 down to 0), so l is -1 at once.
                For l = i - 1 To 0 Step -1
                    If tPN = lstChgAfcts.Items.Item(l).ToString Then Exit For
                Next

                ' l < 0 means no earlier entry matched, so this entry is searched. For example,
                ' with i = 2 and neither entry 1 nor entry 0 equal to tPN, l ends at -1.
                If l < 0 Then
                    If Not tPN = "" Then

                        newtPN = PDM1.GetEndrevFromStr(lstChgAfcts.Items.Item(i).ToString)

                        If tnewrev Then
                            ' The first pair with checked-out documents ends the search, so later
                            ' entries are not examined.
                            adoctext = GetCheckedOutDocs(newtPN)
                            If Not adoctext = "" Then
                                adoctext = adoctext & TB & newtPN
                                Return adoctext
                            End If
                        Else
                            adoctext = GetCheckedOutDocs(tPN)
                            If Not adoctext = "" Then
                                adoctext = adoctext & TB & tPN
                                Return adoctext
                            End If
                        End If

                    End If
                    ' Reset only for entries that passed the duplicate check and found nothing, or
                    ' whose begin revision was empty.
                    previndex = -10
                    foundindex = -10
                End If

            Next

        ElseIf ECOType = 8 Then 'daisy chain or single
            If tnewrev Then
                adoctext = GetCheckedOutDocs(lblNewPart.Text.ToString)
                If Not adoctext = "" Then
                    adoctext = adoctext & TB & lblNewPart.Text.ToString
                End If
            Else

                adoctext = GetCheckedOutDocs(lblOldPart.Text.ToString)
                If Not adoctext = "" Then
                    adoctext = adoctext & TB & lblOldPart.Text.ToString
                End If
            End If
            If Not adoctext = "" Then
                Return adoctext
            End If

            ' Starts at index 1, so entry 0 is not parsed here, and there is no earlier-entry
            ' check as in types 1 and 7.
            For i = 1 To lstChgAfcts.Items.Count - 1

                tPN = PDM1.GetBegrevFromStr(lstChgAfcts.Items.Item(i).ToString)
                If Not tPN = "" Then

                    newtPN = PDM1.GetEndrevFromStr(lstChgAfcts.Items.Item(i).ToString)

                    If tnewrev Then
                        adoctext = GetCheckedOutDocs(newtPN)
                        If Not adoctext = "" Then
                            adoctext = adoctext & TB & newtPN

                        End If
                    Else

                        adoctext = GetCheckedOutDocs(tPN)
                        If Not adoctext = "" Then
                            adoctext = adoctext & TB & tPN

                        End If
                    End If

                    If Not adoctext = "" Then
                        Return adoctext
                    End If

                End If
                ' Unlike type 1, the reset happens for every entry, including those with an empty
                ' begin revision.
                previndex = -10
                foundindex = -10
            Next


        ElseIf ECOType = 7 Then 'CTRL-D
            ' Same duplicate check as type 1, but entry 0 is never searched itself; it is only
            ' compared against.
            For i = 1 To lstChgAfcts.Items.Count - 1

                tPN = PDM1.GetBegrevFromStr(lstChgAfcts.Items.Item(i).ToString)

                For l = i - 1 To 0 Step -1
                    If tPN = lstChgAfcts.Items.Item(l).ToString Then Exit For
                Next

                If l < 0 Then
                    If Not tPN = "" Then

                        newtPN = PDM1.GetEndrevFromStr(lstChgAfcts.Items.Item(i).ToString)

                        If tnewrev Then
                            adoctext = GetCheckedOutDocs(newtPN)
                            If Not adoctext = "" Then
                                adoctext = adoctext & TB & newtPN

                            End If
                        Else
                            adoctext = GetCheckedOutDocs(tPN)
                            If Not adoctext = "" Then
                                adoctext = adoctext & TB & tPN

                            End If
                        End If

                        If Not adoctext = "" Then
                            Return adoctext
                        Else
                            ' cmdTransferDocs was disabled at the top of this function. So this
                            ' early empty return happens only if it has been enabled again since
                            ' then.
                            If cmdTransferDocs.Enabled Then
                                Return adoctext
                            End If
                        End If


                    End If
                    previndex = -10
                    foundindex = -10
                End If

            Next i


        ElseIf ECOType = 4 And GetLineArg(lblOrigin.Text, 1) = "PNSUB" Then
            cmdTransferDocs.Visible = False
            Return adoctext

        Else
            ' Every other ECOType searches just the two label values read at the top, since tPN
            ' and newtPN are not reassigned on this path.
            If tnewrev Then
                adoctext = GetCheckedOutDocs(newtPN)
                If Not adoctext = "" Then
                    adoctext = adoctext & TB & newtPN

                End If
            Else
                adoctext = GetCheckedOutDocs(tPN)
                If Not adoctext = "" Then
                    adoctext = adoctext & TB & tPN

                End If
            End If
        End If

        Return adoctext

    End Function

    Private Sub optAprvl5_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles optAprvl5.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        'On Error Resume Next


        If KeyCode = System.Windows.Forms.Keys.F1 Then LaunchUserHelp()

    End Sub


    ''' <summary>
    ''' Passes the code "T", the option's fore colour as an OLE colour, the mouse arguments and the
    ''' image key to ApproveButtonAction. That routine does the approval work.
    ''' </summary>
    Private Sub optAprvl5_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles optAprvl5.MouseDown
        'On Error Resume Next

        ApproveButtonAction("T", System.Drawing.ColorTranslator.ToOle(optAprvl5.ForeColor), e, CStr(optAprvl5.ImageKey))


    End Sub


    Private Sub optAprvl5_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles optAprvl5.MouseEnter
        'On Error Resume Next
        HelpID = "ECOappAck"
    End Sub


    Private Sub Text1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        ' On Error Resume Next

        If ECOeditMode = False Then
            KeyCode = 32
        Else
            chgmade = True
            mnuSave.Text = "Save and &Exit"
        End If

    End Sub


    Private Sub Text1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        'On Error Resume Next

        If ECOeditMode = False Then
            KeyAscii = 0
        Else
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub Text1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        'On Error Resume Next

        If Not Trim(Text1.Text) = "" Then
            Label8.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
        Else
            Label8.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
        End If

        If KeyCode = System.Windows.Forms.Keys.F1 Then LaunchUserHelp()

    End Sub


    Private Sub Text1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Text1.MouseEnter
        'On Error Resume Next
        HelpID = "DescribeChanges"
    End Sub

    ''' <summary>
    ''' Runs once, since it disables itself at the end. It records optAprvl1's back colour in
    ''' stdbackcolor before choosing where focus starts.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        'On Error Resume Next
        System.Windows.Forms.Application.DoEvents()

        stdbackcolor = optAprvl1.BackColor

        If ECOeditMode = False Then
            ' In view mode focus goes to the first enabled approval option, tried in order 1 to 5.
            If optAprvl1.Enabled Then
                optAprvl1.Focus()
            ElseIf optAprvl2.Enabled Then
                optAprvl2.Focus()
            ElseIf optAprvl3.Enabled Then
                optAprvl3.Focus()
            ElseIf optAprvl4.Enabled Then
                optAprvl4.Focus()
            ElseIf optAprvl5.Enabled Then
                optAprvl5.Focus()
            Else
            End If
            Me.lblDummy.Select()

        Else
            ' In edit mode focus goes to an empty new description first. Otherwise it goes to an
            ' enabled transfer button, with cmdDocDone hidden, and failing that to Text1.
            If Me.txtNewDesc.Text = "" Then
                Me.txtNewDesc.Focus()
            Else
                If cmdTransferDocs.Enabled = True Then
                    cmdDocDone.Visible = False
                    cmdTransferDocs.Focus()
                Else
                    Me.Text1.Select()
                End If
            End If
        End If
        Timer1.Enabled = False

    End Sub


    Private Sub txtImpDate_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtImpDate.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        'On Error Resume Next


        If KeyAscii = 13 Then
            If Not Me.txtImpDate.Text = Me.lblImpDate.Text Then
                Me.lblImpDate.Text = Me.txtImpDate.Text
                If Me.cmdSaveECO.Visible = False Then 'not editing
                    MakeECOsaveList()
                    WriteFileList(DBPath & "ECO\" & ConverRootToDocPN(GetPNRoot(lblOldPart.Text)) & ".ECO", lstAllECO, False)
                End If
            End If
            txtImpDate.Visible = False
            Me.lblImpDate.Visible = True
        ElseIf KeyAscii = 27 Then 'escape
            txtImpDate.Visible = False
            Me.lblImpDate.Visible = True
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub txtImpDate_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtImpDate.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        'On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.F1 Then LaunchUserHelp()
        ' The colour marker on Label2 is updated only when ECOReqImpDate is 1. When it is, green
        ' means the date has text and red means it is blank.
        If ECOReqImpDate = 1 Then
            If Not Trim(txtImpDate.Text) = "" Then
                Label2.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
            Else
                Label2.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Leaving the box commits the same way as Enter: the label is updated and, while cmdSaveECO is
    ''' hidden, the ECO file is rewritten.
    ''' </summary>
    Private Sub txtImpDate_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtImpDate.Leave
        'On Error Resume Next
        If Not Me.txtImpDate.Text = Me.lblImpDate.Text Then
            Me.lblImpDate.Text = Me.txtImpDate.Text
            If Me.cmdSaveECO.Visible = False Then 'not editing
                MakeECOsaveList()
                WriteFileList(DBPath & "ECO\" & ConverRootToDocPN(GetPNRoot(lblOldPart.Text)) & ".ECO", lstAllECO, False)
            End If
        End If
        txtImpDate.Visible = False
        Me.lblImpDate.Visible = True
    End Sub

    Private Sub txtImpDate_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtImpDate.MouseEnter
        'On Error Resume Next
        HelpID = "ImplECO"
    End Sub

    Private Sub txtImpRef_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtImpRef.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        'On Error Resume Next


        If KeyAscii = 13 Then
            If Not Me.txtImpRef.Text = Me.lblImpRef.Text Then
                Me.lblImpRef.Text = Me.txtImpRef.Text
                If Me.cmdSaveECO.Visible = False Then 'not editing
                    MakeECOsaveList()
                    WriteFileList(DBPath & "ECO\" & ConverRootToDocPN(GetPNRoot(lblOldPart.Text)) & ".ECO", lstAllECO, False)
                End If
            End If
            txtImpRef.Visible = False
            Me.lblImpRef.Visible = True
        ElseIf KeyAscii = 27 Then 'escape
            txtImpRef.Visible = False
            Me.lblImpRef.Visible = True
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtImpRef_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtImpRef.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        'On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.F1 Then LaunchUserHelp()
    End Sub

    ''' <summary>
    ''' Leaving the reference box commits it, mirroring txtImpDate_Leave.
    ''' </summary>
    Private Sub txtImpRef_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtImpRef.Leave
        'On Error Resume Next
        If Not Me.txtImpRef.Text = Me.lblImpRef.Text Then
            Me.lblImpRef.Text = Me.txtImpRef.Text
            If Me.cmdSaveECO.Visible = False Then 'not editing
                MakeECOsaveList()
                WriteFileList(DBPath & "ECO\" & ConverRootToDocPN(GetPNRoot(lblOldPart.Text)) & ".ECO", lstAllECO, False)
            End If
        End If
        txtImpRef.Visible = False
        Me.lblImpRef.Visible = True
    End Sub

    Private Sub txtImpRef_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtImpRef.MouseEnter
        'On Error Resume Next
        HelpID = "ImplECO"
    End Sub

    Private Sub txtNewDesc_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtNewDesc.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        ' On Error Resume Next

        If ECOeditMode = False Or Not firsttimeeco Then
            KeyCode = 32
        Else
            chgmade = True
            mnuSave.Text = "Save and &Exit"
        End If
    End Sub


    Private Sub txtnewdesc_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtNewDesc.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        'On Error Resume Next
        If ECOeditMode = False Then
            KeyAscii = 0
        Else
            ' Enter copies the old description into the new one, turns Label18 green and moves on
            ' to Text1. This works even when firsttimeeco is False.
            If KeyAscii = 13 Then
                txtNewDesc.Text = lblOldDesc.Text
                Label18.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
                Text1.Focus()
            Else
                ' On a later ECO any other key shows a message and is discarded, so the
                ' description cannot be typed here.
                If Not firsttimeeco Then
                    MsgBox("Use part manager to change description for '" & lblNewPart.Text & "'.")
                    KeyAscii = 0
                End If
            End If
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' With ECOType 4 the begin revision's BOM is always copied to a "+update" file before the
    ''' answer is checked. The editor then runs only on Yes, with EditBOM set to endrev, and
    ''' CheckBOMDifferences runs whether or not a BOM exists.
    ''' </summary>
    Private Sub TransferBOM(ByRef begrev As String, ByRef endrev As String, ByRef Description As String)
        'On Error Resume Next
        Dim answer As MsgBoxResult
        Dim bomx As String
        Dim bomy As String
        If ECOType = 4 Then 'subchg inv chg no reapp if no root change
            If BOMexists(begrev) Then
                answer = MsgBox("Modify BOM for '" & DisplayPN2(begrev) & "' ?", MsgBoxStyle.YesNo)
                bomx = DBPath & "boms\" & ConverToDocPN(begrev) & ".BOM"
                bomy = DBPath & "boms\" & ConverToDocPN(begrev) & "+update.BOM"
                CpyFile(bomx, bomy, False)
                If answer = MsgBoxResult.Yes Then
                    If frmMakeEdit.Visible Then
                        ' A form that is already visible cannot be shown modally with ShowDialog.
                        ' So any open instance is closed first.
                        frmMakeEdit.Close()
                    End If
                    Application.DoEvents()

                    EditBOM = endrev
                    frmMakeEdit.ShowDialog()
                    frmMakeEdit.Close()
                    RefreshCategoryPN(begrev)

                End If
            End If
            CheckBOMDifferences()
        Else 'root change
            ' In a root change the copy happens only when begrev has a BOM and endrev has none, so
            ' an existing new-revision BOM is never overwritten here.
            If BOMexists(begrev) And Not BOMexists(endrev) Then
                answer = MsgBox("BOM for '" & DisplayPN2(begrev) & "' has been copied to '" & DisplayPN2(endrev) & "'.  EDIT new revision BOM?", MsgBoxStyle.YesNoCancel)
                ' Cancel jumps past both the copy and CheckBOMDifferences. Yes and No both copy;
                ' only Yes opens the editor.
                If answer = MsgBoxResult.Cancel Then GoTo jumpit
                bomx = DBPath & "boms\" & ConverToDocPN(begrev) & ".BOM"
                bomy = DBPath & "boms\" & ConverToDocPN(endrev) & ".BOM"

                CpyFile(bomx, bomy, False)
                If answer = MsgBoxResult.Yes Then
                    If frmMakeEdit.Visible Then
                        frmMakeEdit.Close()
                    End If
                    Application.DoEvents()
                    EditBOM = endrev
                    Call frmMakeEdit.ShowDialog()
                    frmMakeEdit.Close()
                End If

                ' The new revision's BOM is loaded into ListBOM after any edit. It is exported
                ' only when EXTDATA is set.
                LoadBOMfile(endrev, Me.ListBOM)
                If EXTDATA Then
                    ImpExp.ExportEntireBOM(endrev, Me.ListBOM)
                End If
                RefreshCategoryPN(endrev)

            End If
            CheckBOMDifferences()
        End If
jumpit:
    End Sub
    ''' <summary>
    ''' Copies the supplier .DAT file, then every top-level file in Supply\Docs whose name starts
    ''' with the begin revision's document name followed by "~". It then asks whether to edit the
    ''' copy in frmParts.
    ''' </summary>
    Public Sub TransferSupply(ByRef begrev As String, ByRef endrev As String, ByRef Description As String)
        'On Error Resume Next
        Dim answer As MsgBoxResult

        Dim newend, newbeg As String

        newend = ConverToDocPN(endrev)
        newbeg = ConverToDocPN(begrev)
        Dim newext As String
        Dim newfile As String
        Dim tAddRev As String
        Dim newDocPN As String
        CpyFile(DBPath & "parts\Supply\" & newbeg & ".DAT", DBPath & "parts\Supply\" & newend & ".DAT", False)

        For Each foundfile As String In My.Computer.FileSystem.GetFiles(DBPath & "parts\Supply\Docs\", FileIO.SearchOption.SearchTopLevelOnly, newbeg & "~*.*")

            newfile = getfilefrompath(foundfile)
            newext = GetFileExtension(newfile)

            newDocPN = GetFileWithoutExtension(newfile)

            ' Each new name is built from newend, then tAddRev (the part of the old name without
            ' its extension that GetRightOf returns after newbeg), then the old extension.
            tAddRev = GetRightOf(newDocPN, newbeg)
            If debugmode Then MsgBox("Transfer copy: " & foundfile & "," & DBPath & "parts\Supply\Docs\" & newend & tAddRev & newext)
            FileCopy(foundfile, DBPath & "parts\Supply\Docs\" & newend & tAddRev & newext)
        Next foundfile


        answer = MsgBox("Supplier Info for '" & DisplayPN2(begrev) & "' has been copied to '" & DisplayPN2(endrev) & "'.  EDIT new revision Supplier Info?", MsgBoxStyle.YesNo)
        If answer = MsgBoxResult.No Then GoTo one

        ' The copying is already finished before the question is asked, so No leaves the copies in
        ' place.
        If frmParts.Visible Then
            frmParts.Close()
        End If
        ' CalledfromECOxfer is True only while frmParts is shown and driven by the direct handler
        ' calls below. It is cleared afterwards.
        CalledfromECOxfer = True
        frmParts.Show()

        ' IncludeRev decides whether frmParts receives the full end revision or only its root.
        If IncludeRev Then
            frmParts.txtPN.Text = endrev
        Else
            frmParts.txtPN.Text = GetPNRoot(endrev)
        End If

        ' Calling the part-number key handlers with ControlKey arguments, after Show, makes
        ' frmParts act on the part number just placed in txtPN.
        frmParts.txtPN_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.ControlKey))
        frmParts.txtPN_KeyUp(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.ControlKey))


        frmParts.TabMore.SelectedTab = frmParts.TabPage1


        ' A simulated left click on TabMore, after TabPage1 is selected, triggers that tab's click
        ' handling.
        frmParts.TabMore_MouseClick(Me, New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, 0, 0, 0))
        CalledfromECOxfer = False
one:
    End Sub

    Private Sub TransferPNmore(ByRef begrev As String, ByRef endrev As String, ByRef Description As String)
        'On Error Resume Next
        Dim answer As MsgBoxResult

        answer = MsgBox("Custom P/N attributes 'More Part Info' for '" & DisplayPN2(begrev) & "' will be copied to '" & DisplayPN2(endrev) & "'.  EDIT new revision 'More Part Info'?", MsgBoxStyle.YesNo)
        ' The copy happens after the question but regardless of the answer; only Yes opens
        ' frmParts on TabPage2.
        CpyFile(DBPath & "parts\Custom\" & ConverToDocPN(begrev) & ".DAT", DBPath & "parts\Custom\" & ConverToDocPN(endrev) & ".DAT", False)
        If answer = MsgBoxResult.No Then GoTo one


        If frmParts.Visible Then
            frmParts.Close()
        End If
        CalledfromECOxfer = True
        frmParts.Show()
        If IncludeRev Then
            frmParts.txtPN.Text = endrev
        Else
            frmParts.txtPN.Text = GetPNRoot(endrev)
        End If
        frmParts.txtPN_KeyDown(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.ControlKey))
        frmParts.txtPN_KeyUp(Me, New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.ControlKey))


        frmParts.TabMore.SelectedTab = frmParts.TabPage2


        frmParts.TabMore_MouseClick(Me, New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, 0, 0, 0))
        CalledfromECOxfer = False
one:
    End Sub
    ''' <summary>
    ''' The compliance file is copied regardless of the answer. On Yes, frmParts is opened and
    ''' Timer2 is enabled instead of calling its handlers directly, and CalledfromECOxfer is not
    ''' set.
    ''' </summary>
    Private Sub TransferCompliances(ByRef begrev As String, ByRef endrev As String, ByRef Description As String)
        Dim answer As MsgBoxResult
        'On Error Resume Next

        answer = MsgBox("Compliances for '" & DisplayPN2(begrev) & "' have been copied to '" & DisplayPN2(endrev) & "'.  EDIT new revision Compliances?", MsgBoxStyle.YesNo)
        CpyFile(DBPath & "parts\Compliances\" & ConverToDocPN(begrev) & ".DAT", DBPath & "parts\Compliances\" & ConverToDocPN(endrev) & ".DAT", False)
        If answer = MsgBoxResult.Yes Then


            If frmParts.Visible Then
                frmParts.Close()
            End If
            frmParts.Show()
            If IncludeRev Then
                frmParts.txtPN.Text = endrev
            Else
                frmParts.txtPN.Text = GetPNRoot(endrev)
            End If
            frmParts.Timer2.Enabled = True
        End If
    End Sub


    Private Sub TransferDatasheet(ByRef begrev As String, ByRef endrev As String, ByRef Description As String)
        'On Error Resume Next
        Dim answer As MsgBoxResult
        Dim ddd As String
        Dim dds As String
        Dim itParts As String
        ' fdir gives the name of a file in Datasheets matching the begin revision's document name
        ' with any extension. The new name keeps that extension but uses the end revision's
        ' document name.
        itParts = fdir(DBPath & "parts\Datasheets\" & ConverToDocPN(begrev) & ".*")

        ddd = ConverToDocPN(endrev) & GetFileExtension(itParts)
        CpyFile(DBPath & "parts\Datasheets\" & itParts, DBPath & "parts\Datasheets\" & ddd, False)
        dds = "Datasheet for '" & DisplayPN2(begrev) & "' has been copied to '" & DisplayPN2(endrev) & "'.  View/edit new revision Datasheet?"
        answer = MsgBox(dds, MsgBoxStyle.YesNo)
        ' On Yes the copied datasheet is opened with LaunchFile rather than in frmParts.
        If answer = MsgBoxResult.Yes Then
            LaunchFile(DBPath & "parts\Datasheets\" & ddd)
        End If
    End Sub

End Class
