' Keeps the configuration form's controls and shared settings consistent as the user works through
' it. A startup check confirms that the required configuration files under DBPath exist and
' reports the first missing one through configmsg and configID. Other routines load the custom
' part-number attribute boxes from a file and reset or refill controls on the attributes and
' document tabs. The event handlers make related checkboxes exclude, imply or mirror each other,
' copy document checkbox states into the shared doc array, and enable the matching Apply button so
' that changes only take effect when applied. Almost every routine runs under On Error Resume
' Next, so a failing statement is skipped and execution continues with the next one.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports System.ComponentModel
Imports ADVAPI32.ControlArrayUtils
Partial Friend Class frmConfig
    Inherits System.Windows.Forms.Form

    Public WithEvents Label35 As System.Windows.Forms.Label

    ''' <summary>
    ''' Checks the required setup files in a fixed order and stops at the first one missing, so with
    ''' several missing, configID names the first. A user passing IsUserAllowed(ADMINISTER) gets configmsg
    ''' and configID for that file and a False result. Anyone else sees a message and the
    ''' application ends. True is returned, with configmsg cleared, only when all five checks pass.
    ''' </summary>
    Public Function checkmincfgs() As Boolean
        ' Errors from the file checks or from fdir are suppressed here, and execution carries on
        ' with the following statement rather than leaving the function.
        On Error Resume Next
        ' The result is set to False first, so every early Exit Function below returns False
        ' without assigning it again.
        checkmincfgs = False
        ' DBPath is joined directly to the relative path, so it must already end with a path
        ' separator; without one the CONFIG folder name would be glued onto the last folder name
        ' and the check would look in the wrong place.
        If Not System.IO.File.Exists(DBPath & "CONFIG\PN.CFG") Then
            If IsUserAllowed(ADMINISTER) Then
                configmsg = "Create configuration for part numbers..."
                ' The configID values do not follow the order of the checks (5, 1, 4, 8, 11 from
                ' top to bottom), so a caller must act on the ID itself and not on its position in
                ' the sequence.
                configID = 5
                Exit Function
            Else
                ' After the message, End terminates the whole process at once, so nothing after
                ' this point runs for a user who is not allowed to administer.
                MsgBox("Part Number configuration file not found.  See administrator.")
                End
            End If
        End If
        ' This check fails if either part fails: an empty fdir result for the *.TXT pattern in the
        ' Categories folder, or a missing CAT.CFG. Because Or evaluates both sides, fdir is always
        ' called even when CAT.CFG is absent.
        If fdir(DBPath & "CONFIG\Categories\*.TXT") = "" Or Not System.IO.File.Exists(DBPath & "CONFIG\CAT.CFG") Then
            If IsUserAllowed(ADMINISTER) Then
                configmsg = "Create at least one product category..."
                configID = 1
                Exit Function
            Else
                MsgBox("Product Category configuration file not found.  See administrator.")
                End
            End If
        End If
        If Not System.IO.File.Exists(DBPath & "CONFIG\DOCS.CFG") Then
            If IsUserAllowed(ADMINISTER) Then
                configmsg = "Create configuration for documents..."
                configID = 4
                Exit Function
            Else
                MsgBox("Documents configuration file not found.  See administrator.")
                End
            End If
        End If
        If Not System.IO.File.Exists(DBPath & "CONFIG\ORG.CFG") Then
            If IsUserAllowed(ADMINISTER) Then
                configmsg = "Create configuration for organization..."
                configID = 8
                Exit Function
            Else
                MsgBox("Organization configuration file not found.  See administrator.")
                End
            End If
        End If
        If Not System.IO.File.Exists(DBPath & "CONFIG\ECOS.CFG") Then
            If IsUserAllowed(ADMINISTER) Then
                ' The message is built from CmpnyECOname with an "s" appended, so the wording
                ' follows whatever name that variable holds at run time.
                configmsg = "Create configuration for " & CmpnyECOname & "s..."
                configID = 11
                Exit Function
            Else
                MsgBox(CmpnyECOname & " configuration file not found.  See administrator.")
                End
            End If
        End If
        ' Clearing configmsg on success stops a message left by an earlier failing call from still
        ' being shown once all files exist.
        configmsg = ""
        checkmincfgs = True
    End Function

    ''' <summary>
    ''' Empties the twelve custom attribute textboxes, then refills them from CUSTPNATT.CFG when
    ''' that file exists. If the file is absent the boxes stay empty. In both cases the Apply button
    ''' ends up disabled, because the boxes now match what is stored.
    ''' </summary>
    Sub LoadPNAttribs2()
        Dim RdTxt As TextBox
        Dim Count As Short
        Dim Txbx() As TextBox
        ' The textboxes are collected by name prefix from TabPage5, and the loops below assume
        ' that array positions 0 to 11 match attributes 1 to 12. This call comes before On Error
        ' Resume Next, so an error raised inside it is not suppressed by this routine.
        Txbx = getControlArray(TabPage5, "txtCustom", "")
        On Error Resume Next
        ' If fewer than twelve boxes were found, indexing past the end raises an error that Resume
        ' Next skips, so the remaining iterations do nothing.
        For Count = 0 To 11
            Txbx(Count).Text = ""
        Next Count
        ' Apply is disabled here so that merely reloading values does not invite saving them
        ' again.
        cmdPN2Apply.Enabled = False
        If System.IO.File.Exists(DBPath & "CONFIG\CUSTPNATT.CFG") Then
            ' The file's lines are loaded into a hidden list on frmNull that serves as scratch
            ' storage, and LoadStrParam then searches that list for each key.
            LoadfiletoList(DBPath & "CONFIG\CUSTPNATT.CFG", frmNull.lstTemp3)
            For Count = 0 To 11
                RdTxt = Txbx(Count)
                ' Str puts a leading space before positive numbers, so Trim is needed to build the
                ' key. For Count = 0, Str(1) gives " 1", Trim gives "1", and the key becomes
                ' "CustPNAttrib1=".
                RdTxt.Text = LoadStrParam("CustPNAttrib" & Trim(Str(Count + 1)) & "=", frmNull.lstTemp3)
            Next Count
        End If
    End Sub

    ''' <summary>
    ''' Puts the attributes tab back into its idle state. The three add buttons get the Tag "+" and
    ''' are enabled, flashing stops, the entry textboxes and delete buttons are disabled, and the
    ''' listed numbered command buttons are disabled until a later selection enables them.
    ''' </summary>
    Sub ResetAttribsTab()
        On Error Resume Next
        cmdAddStat.Tag = "+"
        cmdAddSrccd.Tag = "+"
        cmdAddComp.Tag = "+"
        stopflashbuttons()
        txtSrcCode.Enabled = False
        txtComp.Enabled = False
        cmdAddStat.Enabled = True
        cmdDelStat.Enabled = False
        cmdAddSrccd.Enabled = True
        cmdDelSrccd.Enabled = False
        cmdAddComp.Enabled = True
        cmdDelComp.Enabled = False
        Command9.Enabled = False
        Command10.Enabled = False
        Command13.Enabled = False
        Command14.Enabled = False
        Command15.Enabled = False
        Command18.Enabled = False
    End Sub

    ''' <summary>
    ''' Limits document combo A to the single "FPNfile" choice and leaves combo B with no choices at
    ''' all. Any earlier selection in either combo is lost when the lists are cleared.
    ''' </summary>
    Sub setfordatasheets()
        On Error Resume Next
        cmbADocDir.Items.Clear()
        cmbADocDir.Items.Add("FPNfile")
        cmbBDocDir.Items.Clear()
    End Sub
    ''' <summary>
    ''' Offers the same five full part-number naming choices, in the same order, in both document
    ''' combos. Clearing each list first stops repeated calls from adding duplicate entries.
    ''' </summary>
    Sub setforfullpns()
        On Error Resume Next
        cmbADocDir.Items.Clear()
        cmbADocDir.Items.Add("FPNfile")
        cmbADocDir.Items.Add("FPNfile-PRFX")
        cmbADocDir.Items.Add("FPNfile-ROOT")
        cmbADocDir.Items.Add("FPNfile-FULL")
        cmbADocDir.Items.Add("FPNdir")
        cmbBDocDir.Items.Clear()
        cmbBDocDir.Items.Add("FPNfile")
        cmbBDocDir.Items.Add("FPNfile-PRFX")
        cmbBDocDir.Items.Add("FPNfile-ROOT")
        cmbBDocDir.Items.Add("FPNfile-FULL")
        cmbBDocDir.Items.Add("FPNdir")
    End Sub
    ''' <summary>
    ''' Offers four root part-number choices in both combos. Unlike the full set there is no "-FULL"
    ''' variant, so a stored selection of that kind will not find a matching entry here.
    ''' </summary>
    Sub setforrootpns()
        On Error Resume Next
        cmbADocDir.Items.Clear()
        cmbADocDir.Items.Add("RPNfile")
        cmbADocDir.Items.Add("RPNfile-PRFX")
        cmbADocDir.Items.Add("RPNfile-ROOT")
        cmbADocDir.Items.Add("RPNdir")
        cmbBDocDir.Items.Clear()
        cmbBDocDir.Items.Add("RPNfile")
        cmbBDocDir.Items.Add("RPNfile-PRFX")
        cmbBDocDir.Items.Add("RPNfile-ROOT")
        cmbBDocDir.Items.Add("RPNdir")
    End Sub
    ''' <summary>
    ''' Enforces the rules between the boxes of the Check1 permission array. Because it runs on
    ''' MouseUp rather than CheckStateChanged, the changes this code makes do not raise the event
    ''' again, so a change never cascades beyond the boxes named in one branch. Each branch reads
    ''' CheckState as the state the user's click has just produced.
    ''' </summary>
    Private Sub Check1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check1.MouseUp
        ' Divides the .NET mouse button flag down to a small number. The left button value 1048576
        ' (&H100000) divided by &H100000 gives 1, and the right button value &H200000 gives 2.
        Dim Button As Int32 = eventArgs.Button \ &H100000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        ' GetIndex returns the sender's position in the Check1 control array, and that position
        ' selects the branch below.
        Dim Index As Short = Check1.GetIndex(eventSender)
        On Error Resume Next

        ' Checking box 0 also checks box 1. Unchecking box 0 leaves box 1 as it is, so box 0
        ' implies box 1 but not the other way round.
        If Index = 0 Then
            If Check1.Item(0).CheckState = System.Windows.Forms.CheckState.Checked Then
                Check1.Item(1).CheckState = System.Windows.Forms.CheckState.Checked
            Else
            End If
        Else

            ' Boxes 1, 2, 3 and 14 each clear box 16, and box 16 in turn clears them when it is
            ' checked, so box 16 cannot be set together with any of them.
            If Index = 1 Then
                Check1.Item(16).CheckState = System.Windows.Forms.CheckState.Unchecked
                ' Unchecking box 1 also unchecks box 0, which keeps the rule that box 0 needs box
                ' 1.
                If Check1.Item(1).CheckState = System.Windows.Forms.CheckState.Unchecked Then
                    Check1.Item(0).CheckState = System.Windows.Forms.CheckState.Unchecked
                End If
            Else

                If Index = 2 Then
                    Check1.Item(16).CheckState = System.Windows.Forms.CheckState.Unchecked
                Else

                    ' tcount follows the number of editor boxes that are checked, going up on a
                    ' check and down on an uncheck. Unchecking box 3 also clears box 4, which
                    ' depends on it.
                    If Index = 3 Then
                        Check1.Item(16).CheckState = System.Windows.Forms.CheckState.Unchecked
                        If Check1.Item(3).CheckState = System.Windows.Forms.CheckState.Unchecked Then
                            Check1.Item(4).CheckState = System.Windows.Forms.CheckState.Unchecked
                            tcount = tcount - 1
                        Else
                            tcount = tcount + 1
                        End If
                        ' Worked case: with max_editors = 5 and tcount = 5, checking box 3 raises
                        ' tcount to 6, which exceeds 5. The message is shown, tcount goes back to
                        ' 5, and boxes 3 and 4 are cleared, so the count and the boxes agree
                        ' again.
                        If tcount > max_editors Then
                            MsgBox("Document Editor license limit.")
                            tcount = tcount - 1
                            Check1.Item(3).CheckState = System.Windows.Forms.CheckState.Unchecked
                            Check1.Item(4).CheckState = System.Windows.Forms.CheckState.Unchecked
                        End If
                    Else

                        If Index = 4 Then
                            ' Box 4 can stay checked only while box 3 is checked. Otherwise it is
                            ' reverted with an explanation.
                            If Check1.Item(3).CheckState = System.Windows.Forms.CheckState.Unchecked Then
                                MsgBox("Can't write " & CmpnyECOname & "s without being a document editor.")
                                Check1.Item(4).CheckState = System.Windows.Forms.CheckState.Unchecked
                            End If
                        Else

                            ' Close product
                            If Index = 5 Then
                                ' Box 5 has no rule of its own; it only reaches the Apply enabling
                                ' at the end of the handler.
                                If Check1.Item(5).CheckState = System.Windows.Forms.CheckState.Checked Then
                                Else
                                End If

                                ' enter eco
                                ' issue weldment
                            Else

                                ' Boxes 6, 7, 8, 9 and 15 form a group of which at most one stays
                                ' checked. Checking any of them clears the other four, while
                                ' unchecking one changes nothing else.
                                If Index = 6 Then
                                    If Check1.Item(6).CheckState = System.Windows.Forms.CheckState.Checked Then
                                        Check1.Item(9).CheckState = System.Windows.Forms.CheckState.Unchecked
                                        Check1.Item(7).CheckState = System.Windows.Forms.CheckState.Unchecked
                                        Check1.Item(8).CheckState = System.Windows.Forms.CheckState.Unchecked
                                        Check1.Item(15).CheckState = System.Windows.Forms.CheckState.Unchecked
                                    Else
                                    End If
                                Else

                                    ' issue purchase part
                                    ' close purchase part
                                    ' reissue weldment
                                    ' change weldment config
                                    If Index = 7 Then
                                        ' Same exclusion as box 6, seen from box 7.
                                        If Check1.Item(7).CheckState = System.Windows.Forms.CheckState.Checked Then
                                            Check1.Item(6).CheckState = System.Windows.Forms.CheckState.Unchecked
                                            Check1.Item(9).CheckState = System.Windows.Forms.CheckState.Unchecked
                                            Check1.Item(8).CheckState = System.Windows.Forms.CheckState.Unchecked
                                            Check1.Item(15).CheckState = System.Windows.Forms.CheckState.Unchecked
                                        Else
                                        End If
                                    Else

                                        If Index = 8 Then
                                            ' Same exclusion as box 6, seen from box 8.
                                            If Check1.Item(8).CheckState = System.Windows.Forms.CheckState.Checked Then
                                                Check1.Item(6).CheckState = System.Windows.Forms.CheckState.Unchecked
                                                Check1.Item(7).CheckState = System.Windows.Forms.CheckState.Unchecked
                                                Check1.Item(9).CheckState = System.Windows.Forms.CheckState.Unchecked
                                                Check1.Item(15).CheckState = System.Windows.Forms.CheckState.Unchecked
                                            Else
                                            End If
                                        Else

                                            If Index = 9 Then
                                                ' Same exclusion as box 6, seen from box 9.
                                                If Check1.Item(9).CheckState = System.Windows.Forms.CheckState.Checked Then
                                                    Check1.Item(6).CheckState = System.Windows.Forms.CheckState.Unchecked
                                                    Check1.Item(7).CheckState = System.Windows.Forms.CheckState.Unchecked
                                                    Check1.Item(8).CheckState = System.Windows.Forms.CheckState.Unchecked
                                                    Check1.Item(15).CheckState = System.Windows.Forms.CheckState.Unchecked
                                                Else
                                                End If
                                            Else
                                                ' edit open product
                                                If Index = 10 Then
                                                ElseIf Index = 11 Then
                                                ElseIf Index = 12 Then
                                                ElseIf Index = 13 Then
                                                Else

                                                    ' administrator privileges
                                                    If Index = 14 Then
                                                        ' Box 14 clears box 16 whatever the outcome of the
                                                        ' permission check below.
                                                        Check1.Item(16).CheckState = System.Windows.Forms.CheckState.Unchecked
                                                        ' Only a user passing IsUserAllowed(ADMINISTER) may set box
                                                        ' 14. For anyone else the box is reverted.
                                                        If IsUserAllowed(ADMINISTER) = True Then
                                                            cmdUserApply.Enabled = True
                                                        Else
                                                            cmdUserApply.Enabled = False
                                                            Check1.Item(14).CheckState = System.Windows.Forms.CheckState.Unchecked
                                                        End If
                                                    Else
                                                        ' users can change items
                                                        If Index = 15 Then
                                                            ' Box 15 belongs to the exclusive group with 6 to 9,
                                                            ' and it also clears box 16.
                                                            If Check1.Item(15).CheckState = System.Windows.Forms.CheckState.Checked Then
                                                                Check1.Item(9).CheckState = System.Windows.Forms.CheckState.Unchecked
                                                                Check1.Item(6).CheckState = System.Windows.Forms.CheckState.Unchecked
                                                                Check1.Item(7).CheckState = System.Windows.Forms.CheckState.Unchecked
                                                                Check1.Item(8).CheckState = System.Windows.Forms.CheckState.Unchecked
                                                                Check1.Item(16).CheckState = System.Windows.Forms.CheckState.Unchecked
                                                            Else
                                                            End If
                                                        Else

                                                            If Index = 16 Then
                                                                ' Checking box 16 clears boxes 1, 2, 3, 4, 14 and
                                                                ' 15, the same boxes that clear box 16 when they are
                                                                ' checked, which keeps the two sides apart.
                                                                If Check1.Item(16).CheckState = System.Windows.Forms.CheckState.Checked Then
                                                                    Check1.Item(1).CheckState = System.Windows.Forms.CheckState.Unchecked
                                                                    Check1.Item(2).CheckState = System.Windows.Forms.CheckState.Unchecked
                                                                    Check1.Item(3).CheckState = System.Windows.Forms.CheckState.Unchecked
                                                                    Check1.Item(4).CheckState = System.Windows.Forms.CheckState.Unchecked
                                                                    Check1.Item(14).CheckState = System.Windows.Forms.CheckState.Unchecked
                                                                    Check1.Item(15).CheckState = System.Windows.Forms.CheckState.Unchecked
                                                                Else

                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' Every mouse-up on any box in the array ends here, so the user Apply button is enabled
        ' after any click.
        cmdUserApply.Enabled = True
    End Sub

    ''' <summary>
    ''' Enables the whole set of email settings controls when Check2 is checked and disables them
    ''' when it is not. This handler runs on CheckStateChanged, so setting Check2 from code also
    ''' updates the controls and enables Apply.
    ''' </summary>
    Private Sub Check2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2.CheckStateChanged
        On Error Resume Next
        ' If checked = yes for email permissions
        If Check2.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            chkLocal.Enabled = False
            chkPDMLynxHost.Enabled = False
            Label2.Item(0).Enabled = False
            Label2.Item(1).Enabled = False
            Label2.Item(2).Enabled = False
            Label2.Item(3).Enabled = False
            Label19.Enabled = False
            txtServer.Enabled = False
            ' txtUser is both made read-only and disabled here, and the Else branch reverses both,
            ' so the two properties always change together.
            txtUser.ReadOnly = True
            txtUser.Enabled = False
            txtPass.Enabled = False
            txtDom.Enabled = False
            txtFrom.Enabled = False
            chkAlwaysUseDefault.Enabled = False
            cmdEmailTest.Enabled = False
            txtPort.Enabled = False
            Label24.Enabled = False
            chkSSL.Enabled = False
        Else
            chkLocal.Enabled = True
            chkPDMLynxHost.Enabled = True
            Label2.Item(0).Enabled = True
            Label2.Item(1).Enabled = True
            Label2.Item(2).Enabled = True
            Label2.Item(3).Enabled = True
            txtServer.Enabled = True
            Label19.Enabled = True
            txtUser.ReadOnly = False
            txtUser.Enabled = True
            txtPass.Enabled = True
            txtFrom.Enabled = True
            chkAlwaysUseDefault.Enabled = True
            txtDom.Enabled = True
            cmdEmailTest.Enabled = True
            txtPort.Enabled = True
            Label24.Enabled = True
            chkSSL.Enabled = True
        End If
        ' Apply is enabled in both branches, including when the state was set from code.
        cmdEmailApply.Enabled = True
    End Sub

    ''' <summary>
    ''' While editable is True, stores this box's state as text in doc for the current document
    ''' (butindex). The second index 0 is used by every A-side box and 1 by every B-side box. Str of
    ''' the CheckState value is trimmed, so Checked gives "1" and Unchecked gives "0".
    ''' </summary>
    Private Sub chkA10_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkA10.MouseUp
        On Error Resume Next
        If editable = True Then
            doc(butindex, 0, 15) = Trim(Str(chkA10.CheckState))
            Command4.Enabled = True
            ' Checking this box also clears chkIOA and chkAllEdit on screen. Only slot 15 of doc
            ' is written by this handler.
            chkIOA.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkAllEdit.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' Handles chkbyRefA despite its name, and writes to slot 19 of the A side.
    ''' </summary>
    Private Sub chkA8_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkbyRefA.MouseUp
        On Error Resume Next
        If editable = True Then
            doc(butindex, 0, 19) = Trim(Str(chkbyRefA.CheckState))
            chkIOA.CheckState = System.Windows.Forms.CheckState.Unchecked
            Command4.Enabled = True
        End If
    End Sub

    Private Sub chkA9_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkA9.MouseUp
        On Error Resume Next
        If editable = True Then
            ' Writes slot 14 of the A side. This box has no interaction with other boxes.
            doc(butindex, 0, 14) = Trim(Str(chkA9.CheckState))
            Command4.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Writes slot 13 of the A side, then clears the per-side boxes on both sides along with
    ''' chkAllView and chkVwRdOnly. It enables chkIOA and does not change chkIOB.
    ''' </summary>
    Private Sub chkAllEdit_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkAllEdit.MouseUp
        On Error Resume Next
        If editable = True Then
            doc(butindex, 0, 13) = Trim(Str(chkAllEdit.CheckState))
            chkA9.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkB9.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkA10.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkB10.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkAllView.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkVwRdOnly.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkIOA.Enabled = True
            chkIOA.Enabled = True
            Command4.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Any change to this box, including one made from code, makes the ECO settings count as
    ''' changed.
    ''' </summary>
    Private Sub chkAutoNbr_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkAutoNbr.CheckStateChanged
        On Error Resume Next
        cmdECOApply.Enabled = True
    End Sub

    ''' <summary>
    ''' B-side counterpart of chkA10: writes doc(butindex, 1, 15) and clears chkIOB and chkAllEdit.
    ''' </summary>
    Private Sub chkB10_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkB10.MouseUp
        On Error Resume Next
        If editable = True Then
            doc(butindex, 1, 15) = Trim(Str(chkB10.CheckState))
            Command4.Enabled = True
            chkIOB.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkAllEdit.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
    End Sub

    ''' <summary>
    ''' Handles chkbyRefB and writes slot 19 of the B side.
    ''' </summary>
    Private Sub chkB8_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkbyRefB.MouseUp
        On Error Resume Next
        If editable = True Then
            doc(butindex, 1, 19) = Trim(Str(chkbyRefB.CheckState))
            chkIOB.CheckState = System.Windows.Forms.CheckState.Unchecked
            Command4.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' B-side counterpart of chkA9, writing slot 14 of the B side.
    ''' </summary>
    Private Sub chkB9_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkB9.MouseUp
        On Error Resume Next
        If editable = True Then
            doc(butindex, 1, 14) = Trim(Str(chkB9.CheckState))
            Command4.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' chkECO1 and chkECO6 exclude each other, as do the pairs 2 and 7, 3 and 8, 4 and 9, and 5 and
    ''' 10. Clearing the partner raises its own CheckStateChanged handler, which sees itself
    ''' unchecked and stops, so there is no loop.
    ''' </summary>
    Private Sub chkECO1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkECO1.CheckStateChanged
        On Error Resume Next

        cmdECOApply.Enabled = True
        ' The partner is cleared only when both boxes are checked, so unchecking either box leaves
        ' the other unchanged.
        If chkECO6.CheckState = System.Windows.Forms.CheckState.Checked And chkECO1.CheckState = System.Windows.Forms.CheckState.Checked Then
            chkECO6.CheckState = System.Windows.Forms.CheckState.Unchecked

        End If
    End Sub

    ''' <summary>
    ''' Same pair as chkECO5, handled from the chkECO10 side.
    ''' </summary>
    Private Sub chkECO10_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkECO10.CheckStateChanged
        On Error Resume Next

        cmdECOApply.Enabled = True
        If chkECO10.CheckState = System.Windows.Forms.CheckState.Checked And chkECO5.CheckState = System.Windows.Forms.CheckState.Checked Then
            chkECO5.CheckState = System.Windows.Forms.CheckState.Unchecked

        End If
    End Sub


    ''' <summary>
    ''' chkECO11 and chkECO16 are complements: after a user click the partner is set to the opposite
    ''' state, so exactly one of the two is checked. The pairs 12 and 17, 13 and 18, 14 and 19, and
    ''' 15 and 20 follow the same rule.
    ''' </summary>
    Private Sub chkECO11_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkECO11.MouseUp
        On Error Resume Next
        cmdECOApply.Enabled = True
        ' Because this runs on MouseUp, state set from code is not forced into the complement
        ' rule, and setting the partner here does not start its own MouseUp handler.
        If chkECO11.CheckState = System.Windows.Forms.CheckState.Checked Then
            chkECO16.CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            chkECO16.CheckState = System.Windows.Forms.CheckState.Checked
        End If
    End Sub

    ''' <summary>
    ''' Complement pair 12 and 17, as with 11 and 16.
    ''' </summary>
    Private Sub chkECO12_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkECO12.MouseUp
        On Error Resume Next
        cmdECOApply.Enabled = True
        If chkECO12.CheckState = System.Windows.Forms.CheckState.Checked Then
            chkECO17.CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            chkECO17.CheckState = System.Windows.Forms.CheckState.Checked
        End If
    End Sub

    ''' <summary>
    ''' Complement pair 13 and 18.
    ''' </summary>
    Private Sub chkECO13_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkECO13.MouseUp
        On Error Resume Next
        cmdECOApply.Enabled = True
        If chkECO13.CheckState = System.Windows.Forms.CheckState.Checked Then
            chkECO18.CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            chkECO18.CheckState = System.Windows.Forms.CheckState.Checked
        End If
    End Sub

    ''' <summary>
    ''' Complement pair 14 and 19.
    ''' </summary>
    Private Sub chkECO14_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkECO14.MouseUp
        On Error Resume Next
        cmdECOApply.Enabled = True
        If chkECO14.CheckState = System.Windows.Forms.CheckState.Checked Then
            chkECO19.CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            chkECO19.CheckState = System.Windows.Forms.CheckState.Checked
        End If
    End Sub

    ''' <summary>
    ''' Complement pair 15 and 20.
    ''' </summary>
    Private Sub chkECO15_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkECO15.MouseUp
        On Error Resume Next
        cmdECOApply.Enabled = True
        If chkECO15.CheckState = System.Windows.Forms.CheckState.Checked Then
            chkECO20.CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            chkECO20.CheckState = System.Windows.Forms.CheckState.Checked
        End If
    End Sub

    ''' <summary>
    ''' Reverse side of the 11 and 16 pair. A click on either box leaves the pair in complementary
    ''' states.
    ''' </summary>
    Private Sub chkECO16_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkECO16.MouseUp
        On Error Resume Next
        cmdECOApply.Enabled = True
        If chkECO16.CheckState = System.Windows.Forms.CheckState.Checked Then
            chkECO11.CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            chkECO11.CheckState = System.Windows.Forms.CheckState.Checked
        End If
    End Sub

    ''' <summary>
    ''' Reverse side of the 12 and 17 pair.
    ''' </summary>
    Private Sub chkECO17_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkECO17.MouseUp
        On Error Resume Next
        cmdECOApply.Enabled = True
        If chkECO17.CheckState = System.Windows.Forms.CheckState.Checked Then
            chkECO12.CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            chkECO12.CheckState = System.Windows.Forms.CheckState.Checked
        End If
    End Sub

    ''' <summary>
    ''' Reverse side of the 13 and 18 pair.
    ''' </summary>
    Private Sub chkECO18_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkECO18.MouseUp
        On Error Resume Next
        cmdECOApply.Enabled = True
        If chkECO18.CheckState = System.Windows.Forms.CheckState.Checked Then
            chkECO13.CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            chkECO13.CheckState = System.Windows.Forms.CheckState.Checked
        End If
    End Sub

    ''' <summary>
    ''' Reverse side of the 14 and 19 pair.
    ''' </summary>
    Private Sub chkECO19_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkECO19.MouseUp
        On Error Resume Next
        cmdECOApply.Enabled = True
        If chkECO19.CheckState = System.Windows.Forms.CheckState.Checked Then
            chkECO14.CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            chkECO14.CheckState = System.Windows.Forms.CheckState.Checked
        End If
    End Sub

    ''' <summary>
    ''' Exclusive pair 2 and 7: checking chkECO2 while chkECO7 is checked clears chkECO7.
    ''' </summary>
    Private Sub chkECO2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkECO2.CheckStateChanged
        On Error Resume Next

        cmdECOApply.Enabled = True
        If chkECO7.CheckState = System.Windows.Forms.CheckState.Checked And chkECO2.CheckState = System.Windows.Forms.CheckState.Checked Then
            chkECO7.CheckState = System.Windows.Forms.CheckState.Unchecked

        End If
    End Sub

    ''' <summary>
    ''' Reverse side of the 15 and 20 pair.
    ''' </summary>
    Private Sub chkECO20_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles chkECO20.MouseUp
        On Error Resume Next
        cmdECOApply.Enabled = True
        If chkECO20.CheckState = System.Windows.Forms.CheckState.Checked Then
            chkECO15.CheckState = System.Windows.Forms.CheckState.Unchecked
        Else
            chkECO15.CheckState = System.Windows.Forms.CheckState.Checked
        End If
    End Sub

    ''' <summary>
    ''' Exclusive pair 3 and 8, handled from the chkECO3 side.
    ''' </summary>
    Private Sub chkECO3_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkECO3.CheckStateChanged
        On Error Resume Next

        cmdECOApply.Enabled = True
        If chkECO8.CheckState = System.Windows.Forms.CheckState.Checked And chkECO3.CheckState = System.Windows.Forms.CheckState.Checked Then
            chkECO8.CheckState = System.Windows.Forms.CheckState.Unchecked

        End If
    End Sub

    ''' <summary>
    ''' Exclusive pair 4 and 9, handled from the chkECO4 side.
    ''' </summary>
    Private Sub chkECO4_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkECO4.CheckStateChanged
        On Error Resume Next

        cmdECOApply.Enabled = True
        If chkECO9.CheckState = System.Windows.Forms.CheckState.Checked And chkECO4.CheckState = System.Windows.Forms.CheckState.Checked Then
            chkECO9.CheckState = System.Windows.Forms.CheckState.Unchecked

        End If
    End Sub

    ''' <summary>
    ''' Exclusive pair 5 and 10, handled from the chkECO5 side.
    ''' </summary>
    Private Sub chkECO5_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkECO5.CheckStateChanged
        On Error Resume Next

        cmdECOApply.Enabled = True
        If chkECO10.CheckState = System.Windows.Forms.CheckState.Checked And chkECO5.CheckState = System.Windows.Forms.CheckState.Checked Then
            chkECO10.CheckState = System.Windows.Forms.CheckState.Unchecked

        End If
    End Sub

    ''' <summary>
    ''' Exclusive pair 1 and 6, handled from the chkECO6 side.
    ''' </summary>
    Private Sub chkECO6_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkECO6.CheckStateChanged
        On Error Resume Next

        cmdECOApply.Enabled = True
        If chkECO6.CheckState = System.Windows.Forms.CheckState.Checked And chkECO1.CheckState = System.Windows.Forms.CheckState.Checked Then
            chkECO1.CheckState = System.Windows.Forms.CheckState.Unchecked

        End If
    End Sub

    ''' <summary>
    ''' Exclusive pair 2 and 7, handled from the chkECO7 side.
    ''' </summary>
    Private Sub chkECO7_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkECO7.CheckStateChanged
        On Error Resume Next

        cmdECOApply.Enabled = True
        If chkECO7.CheckState = System.Windows.Forms.CheckState.Checked And chkECO2.CheckState = System.Windows.Forms.CheckState.Checked Then
            chkECO2.CheckState = System.Windows.Forms.CheckState.Unchecked

        End If
    End Sub

    ''' <summary>
    ''' Exclusive pair 3 and 8, handled from the chkECO8 side.
    ''' </summary>
    Private Sub chkECO8_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkECO8.CheckStateChanged
        On Error Resume Next

        cmdECOApply.Enabled = True
        If chkECO8.CheckState = System.Windows.Forms.CheckState.Checked And chkECO3.CheckState = System.Windows.Forms.CheckState.Checked Then
            chkECO3.CheckState = System.Windows.Forms.CheckState.Unchecked

        End If
    End Sub

    ''' <summary>
    ''' Exclusive pair 4 and 9, handled from the chkECO9 side.
    ''' </summary>
    Private Sub chkECO9_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkECO9.CheckStateChanged
        On Error Resume Next

        cmdECOApply.Enabled = True
        If chkECO9.CheckState = System.Windows.Forms.CheckState.Checked And chkECO4.CheckState = System.Windows.Forms.CheckState.Checked Then
            chkECO4.CheckState = System.Windows.Forms.CheckState.Unchecked

        End If
    End Sub

End Class
