' Reads ECO data files under DBPath and uses them to set up this form's approval panel and ECO
' history lists. LoadApprovalFile works out whether this ECO is signed off here at all, from
' ECOType, the origin text and the change-affects list. It then sets the visibility, enablement,
' colour and image of five approver options and chkDone from the approver names, their request
' codes and the lines of the .APR file. ForeColor doubles as shared state: 255 marks a slot as
' pending and 32768 as settled, later steps read it back, and ECOApproved is set only when all
' five slots are settled. loadecofile reads a part's .ECO file, splits it at "*****" lines, counts
' the finished blocks into ECOCount and, when opeco is false, closes a long trailing block by
' appending a separator and rewriting the file. Both routines run under On Error Resume Next, so a
' failing statement is skipped rather than stopping the routine.
Partial Class frmECO
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Results are left on the controls, in ECOApproved and in the form-level currentaprvlfile
    ''' rather than returned.
    ''' </summary>
    Private Sub LoadApprovalFile(ByRef ECOtoApprove As String)
        On Error Resume Next

        ' Lets pending UI messages be handled before the panel is rebuilt.
        System.Windows.Forms.Application.DoEvents()
        Me.lblSignoffNotice.Visible = False

        ' The path is kept in currentaprvlfile and read again below, both for the type-1 check and
        ' when the approval lines are loaded.
        currentaprvlfile = DBPath & "ECO\APRVLS\" & GetECOApprovalFileName(ECOtoApprove, lblDate.Text) & ".APR"
        If ECOType = 1 Then ' Finished Good BOMs are approved off the top-level part number
            ' For type 1 the controls are withheld only when no approval file exists yet and
            ' topeco returns False. Either an existing .APR file or a True topeco lets loading
            ' continue.
            If Not System.IO.File.Exists(currentaprvlfile) And Not topeco(ECOtoApprove) Then
                optAprvl1.Visible = 0
                optAprvl2.Visible = 0
                optAprvl3.Visible = 0
                optAprvl4.Visible = 0
                optAprvl5.Visible = 0
                chkDone.Visible = 0
                lblSignoffNotice.Text = "ALL LEVEL " & CmpnyECOname & "s are approved from top-level part numbers, which can be identified in the 'Change Affects' list."
                lblSignoffNotice.Visible = True
                Exit Sub
            End If
        ElseIf ECOType = 2 Then ' 2-level BOM
            ' When the origin label's first argument is "2LEVEL", sign-off belongs to the origin
            ' part number, so the controls are hidden and the notice explains where to sign.
            If GetLineArg$(lblOrigin.Text, 1) = "2LEVEL" Then
                optAprvl1.Visible = 0
                optAprvl2.Visible = 0
                optAprvl3.Visible = 0
                optAprvl4.Visible = 0
                optAprvl5.Visible = 0
                chkDone.Visible = 0
                lblSignoffNotice.Text = "2 LEVEL " & CmpnyECOname & "s are approved from the origin part number, which can be identified in the 'Description of Change/s' field."
                lblSignoffNotice.Visible = True
                Exit Sub
            End If
        ElseIf ECOType = 7 Then ' Replacement Part numbers
            ' With fewer than 2 change-affects entries the labels get new-revision wording and the
            ' controls are hidden, but no notice is shown.
            If lstChgAfcts.Items.Count < 2 Then ' ReNew
                optAprvl1.Visible = 0
                optAprvl2.Visible = 0
                optAprvl3.Visible = 0
                optAprvl4.Visible = 0
                optAprvl5.Visible = 0
                chkDone.Visible = 0
                Label18.Text = "New Description"
                Label10.Text = "New Revision P/N"
                Exit Sub
            Else
                ' With 2 or more entries only the labels change and loading continues.
                Label18.Text = "Substitute P/N Description"
                Label10.Text = "Substitute P/N"
            End If
        ElseIf ECOType = 4 Then
            If GetLineArg$(lblOrigin.Text, 1) = "PNSUB" Then ' Part Number Substitution in a Top Level Sub Assy.
                optAprvl1.Visible = 0
                optAprvl2.Visible = 0
                optAprvl3.Visible = 0
                optAprvl4.Visible = 0
                optAprvl5.Visible = 0
                chkDone.Visible = 0
                lblSignoffNotice.Text = "Part Number Substitution " & CmpnyECOname & "s are approved from the origin part number, which can be identified in the 'Description of Change/s' field."
                lblSignoffNotice.Visible = True
                Exit Sub
            End If
        End If

        ' Every early exit above returns before this point, so on those paths frameAprvls,
        ' ECOApproved and the enable and colour reset keep whatever the previous load left.
        Me.frameAprvls.Visible = 1
        ECOApproved = 0
        optAprvl1.Enabled = True
        optAprvl2.Enabled = True
        optAprvl3.Enabled = True
        optAprvl4.Enabled = True
        optAprvl5.Enabled = True

        ' Every slot starts with the pending colour; the steps below only ever move a slot to
        ' 32768.
        optAprvl1.ForeColor = System.Drawing.ColorTranslator.FromOle(255)
        optAprvl2.ForeColor = System.Drawing.ColorTranslator.FromOle(255)
        optAprvl3.ForeColor = System.Drawing.ColorTranslator.FromOle(255)
        optAprvl4.ForeColor = System.Drawing.ColorTranslator.FromOle(255)
        optAprvl5.ForeColor = System.Drawing.ColorTranslator.FromOle(255)
        chkDone.Checked = 0
        chkDone.ForeColor = System.Drawing.ColorTranslator.FromOle(255)

        ' An unnamed approver is hidden, disabled and has its image cleared. Such slots are later
        ' given the settled colour, so they never block ECOApproved.
        If ECOaprv1 = "" Then optAprvl1.Visible = 0 : optAprvl1.Enabled = 0 : optAprvl1.ImageKey = ""
        If ECOaprv2 = "" Then optAprvl2.Visible = 0 : optAprvl2.Enabled = 0 : optAprvl2.ImageKey = ""
        If ECOaprv3 = "" Then optAprvl3.Visible = 0 : optAprvl3.Enabled = 0 : optAprvl3.ImageKey = ""
        If ECOaprv4 = "" Then optAprvl4.Visible = 0 : optAprvl4.Enabled = 0 : optAprvl4.ImageKey = ""
        If ECOaprv5 = "" Then optAprvl5.Visible = 0 : optAprvl5.Enabled = 0 : optAprvl5.ImageKey = ""

        Dim blnSubAffected As Boolean
        If ECOType <> 4 Then 'checks for Sub assys affected on stand alone BOMs
            Dim j As Integer
            Dim ectr As Integer
            Dim itemchk As String

            blnSubAffected = 0
            j = 0
            ' Type 1 scans change-affects from index 0, and every other type skips the first
            ' entry. The scan stops at the first entry whose end revision IsRelPN accepts.
            If ECOType <> 1 Then j = 1
            For ectr = j To lstChgAfcts.Items.Count - 1
                itemchk$ = Trim$(lstChgAfcts.Items.Item(ectr).ToString)
                If IsRelPN(GetEndrevFromStr(itemchk$)) Then
                    blnSubAffected = True
                    Exit For
                End If
            Next ectr
            ' The new part label is checked too; when it carries "~Un-Implemented" it is first
            ' passed through GetLeftOf with "~".
            itemchk$ = lblNewPart.Text
            If InStr(itemchk$, "~Un-Implemented") > 0 Then
                itemchk$ = GetLeftOf(itemchk$, "~")
            End If
            If IsRelPN(itemchk$) Then
                blnSubAffected = 1
            End If
        Else
            ' Type 4 checks only the old part label.
            If IsRelPN((lblOldPart.Text)) Then ' Part Number Substitution in a Top Level Sub Assy.
                blnSubAffected = True
            End If
        End If

        If Not blnSubAffected Then
            ' Without an affected sub-assembly, only named slots with a request code other than 0
            ' or 3 are turned visible. Only codes 2 and 5 stay enabled: code 1 gives a visible but
            ' disabled slot that later counts as settled, while code 2 must actually be signed.
            If ECOaprv1 <> "" And ECOaprv1req <> 0 And ECOaprv1req <> 3 Then _
            optAprvl1.Visible = True
            If ECOaprv2 <> "" And ECOaprv2req <> 0 And ECOaprv2req <> 3 Then _
            optAprvl2.Visible = True
            If ECOaprv3 <> "" And ECOaprv3req <> 0 And ECOaprv3req <> 3 Then _
            optAprvl3.Visible = True
            If ECOaprv4 <> "" And ECOaprv4req <> 0 And ECOaprv4req <> 3 Then _
            optAprvl4.Visible = True
            If ECOaprv5 <> "" And ECOaprv5req <> 0 And ECOaprv5req <> 3 Then _
            optAprvl5.Visible = True

            If ECOaprv1req <> 2 And ECOaprv1req <> 5 Then optAprvl1.Enabled = 0 : optAprvl1.ImageKey = ""
            If ECOaprv2req <> 2 And ECOaprv2req <> 5 Then optAprvl2.Enabled = 0 : optAprvl2.ImageKey = ""
            If ECOaprv3req <> 2 And ECOaprv3req <> 5 Then optAprvl3.Enabled = 0 : optAprvl3.ImageKey = ""
            If ECOaprv4req <> 2 And ECOaprv4req <> 5 Then optAprvl4.Enabled = 0 : optAprvl4.ImageKey = ""
            If ECOaprv5req <> 2 And ECOaprv5req <> 5 Then optAprvl5.Enabled = 0 : optAprvl5.ImageKey = ""
        Else 'Show 2Dashboard and 3D approvals regardless of request since it's not the norm.
            ' With a sub-assembly affected, every named slot is shown whatever its code, and only
            ' codes above 2 are disabled. Code 1 is therefore signable here but not in the other
            ' branch.
            If ECOaprv1 <> "" Then optAprvl1.Visible = True
            If ECOaprv2 <> "" Then optAprvl2.Visible = True
            If ECOaprv3 <> "" Then optAprvl3.Visible = True
            If ECOaprv4 <> "" Then optAprvl4.Visible = True
            If ECOaprv5 <> "" Then optAprvl5.Visible = True

            ' The pairing of slots to Check3D boxes is not in index order: 1 to Check3D5, 2 to
            ' Check3D3, 3 to Check3D1, 4 to Check3D2 and 5 to Check3D4.
            If ECOaprv1 <> "" Then Me.Check3D5.Visible = True
            If ECOaprv2 <> "" Then Me.Check3D3.Visible = True
            If ECOaprv3 <> "" Then Me.Check3D1.Visible = True
            If ECOaprv4 <> "" Then Me.Check3D2.Visible = True
            If ECOaprv5 <> "" Then Me.Check3D4.Visible = True

            If ECOaprv1req > 2 Then optAprvl1.Enabled = 0 : optAprvl1.ImageKey = ""
            If ECOaprv2req > 2 Then optAprvl2.Enabled = 0 : optAprvl2.ImageKey = ""
            If ECOaprv3req > 2 Then optAprvl3.Enabled = 0 : optAprvl3.ImageKey = ""
            If ECOaprv4req > 2 Then optAprvl4.Enabled = 0 : optAprvl4.ImageKey = ""
            If ECOaprv5req > 2 Then optAprvl5.Enabled = 0 : optAprvl5.ImageKey = ""
        End If

        ' Only slots still enabled get the blank discussion image; the file scan below may replace
        ' it with green or red.
        If optAprvl1.Enabled Then optAprvl1.ImageKey = "discuss-blnk6.jpg"
        If optAprvl2.Enabled Then optAprvl2.ImageKey = "discuss-blnk6.jpg"
        If optAprvl3.Enabled Then optAprvl3.ImageKey = "discuss-blnk6.jpg"
        If optAprvl4.Enabled Then optAprvl4.ImageKey = "discuss-blnk6.jpg"
        If optAprvl5.Enabled Then optAprvl5.ImageKey = "discuss-blnk6.jpg"

        ' The list is cleared even when no approval file exists, so lines from an earlier ECO are
        ' not shown.
        lstApprovals.Items.Clear()
        Dim itmtrk%, tststr$
        Dim isApproved As Boolean, isrespond As Boolean
        If System.IO.File.Exists(currentaprvlfile) Then
            LoadfiletoList(currentaprvlfile, lstApprovals)
            For itmtrk% = 0 To lstApprovals.Items.Count - 1
                tststr$ = lstApprovals.Items.Item(itmtrk%).ToString
                ' Reading stops at the first line exactly equal to "*****", so only the block
                ' before it sets approver state.
                If tststr$ = "*****" Then Exit For
                ' A line counts as approved unless it contains TB followed by 2, 3 or 4, and as a
                ' response if it contains TB followed by 1 to 4. For example, "F"&TB&"1" is
                ' approved and responded, giving a green image; "F"&TB&"3" is responded but not
                ' approved, giving a red image while the slot stays pending; a bare "F" is
                ' approved with the image unchanged.
                If InStr(tststr$, TB & "2") = 0 And InStr(tststr$, TB & "3") = 0 And InStr(tststr$, TB & "4") = 0 Then
                    isApproved = True
                Else
                    isApproved = False
                End If
                If InStr(tststr$, TB & "1") > 0 Or InStr(tststr$, TB & "2") > 0 _
                Or InStr(tststr$, TB & "3") > 0 Or InStr(tststr$, TB & "4") > 0 Then
                    isrespond = True
                Else
                    isrespond = False
                End If
                ' The first character picks the slot: M, F, P, Q and T map to options 1 to 5, W
                ' ticks chkDone, and other lines are ignored. Nothing in this loop resets a colour
                ' to 255, so one approving line settles a slot for good, while the image follows
                ' the last responding line for that letter.
                If Microsoft.VisualBasic.Left$(tststr$, 1) = "M" Then
                    If isApproved Then
                        optAprvl1.ForeColor = System.Drawing.ColorTranslator.FromOle(32768)
                        If isrespond Then optAprvl1.ImageKey = "discuss-grn6.jpg"
                    Else
                        If isrespond Then optAprvl1.ImageKey = "discuss-red6.jpg"
                    End If
                ElseIf Microsoft.VisualBasic.Left$(tststr$, 1) = "F" Then
                    If isApproved Then
                        optAprvl2.ForeColor = System.Drawing.ColorTranslator.FromOle(32768)
                        If isrespond Then optAprvl2.ImageKey = "discuss-grn6.jpg"
                    Else
                        If isrespond Then optAprvl2.ImageKey = "discuss-red6.jpg"
                    End If
                ElseIf Microsoft.VisualBasic.Left$(tststr$, 1) = "P" Then
                    If isApproved Then
                        optAprvl3.ForeColor = System.Drawing.ColorTranslator.FromOle(32768)
                        If isrespond Then optAprvl3.ImageKey = "discuss-grn6.jpg"
                    Else
                        If isrespond Then optAprvl3.ImageKey = "discuss-red6.jpg"
                    End If
                ElseIf Microsoft.VisualBasic.Left$(tststr$, 1) = "Q" Then
                    If isApproved Then
                        optAprvl4.ForeColor = System.Drawing.ColorTranslator.FromOle(32768)
                        If isrespond Then optAprvl4.ImageKey = "discuss-grn6.jpg"
                    Else
                        If isrespond Then optAprvl4.ImageKey = "discuss-red6.jpg"
                    End If
                ElseIf Microsoft.VisualBasic.Left$(tststr$, 1) = "T" Then
                    If isApproved Then
                        optAprvl5.ForeColor = System.Drawing.ColorTranslator.FromOle(32768)
                        If isrespond Then optAprvl5.ImageKey = "discuss-grn6.jpg"
                    Else
                        If isrespond Then optAprvl5.ImageKey = "discuss-red6.jpg"
                    End If
                ElseIf Microsoft.VisualBasic.Left$(tststr$, 1) = "W" Then
                    Me.chkDone.Checked = True
                    Me.chkDone.ForeColor = System.Drawing.ColorTranslator.FromOle(32768)
                End If
            Next itmtrk%
        End If
        ' Disabled and unnamed slots are forced to the settled colour, so only enabled, named
        ' slots can hold up approval.
        If Not optAprvl1.Enabled Then optAprvl1.ForeColor = System.Drawing.ColorTranslator.FromOle(32768)
        If Not optAprvl2.Enabled Then optAprvl2.ForeColor = System.Drawing.ColorTranslator.FromOle(32768)
        If Not optAprvl3.Enabled Then optAprvl3.ForeColor = System.Drawing.ColorTranslator.FromOle(32768)
        If Not optAprvl4.Enabled Then optAprvl4.ForeColor = System.Drawing.ColorTranslator.FromOle(32768)
        If Not optAprvl5.Enabled Then optAprvl5.ForeColor = System.Drawing.ColorTranslator.FromOle(32768)
        If ECOaprv1 = "" Then optAprvl1.ForeColor = System.Drawing.ColorTranslator.FromOle(32768)
        If ECOaprv2 = "" Then optAprvl2.ForeColor = System.Drawing.ColorTranslator.FromOle(32768)
        If ECOaprv3 = "" Then optAprvl3.ForeColor = System.Drawing.ColorTranslator.FromOle(32768)
        If ECOaprv4 = "" Then optAprvl4.ForeColor = System.Drawing.ColorTranslator.FromOle(32768)
        If ECOaprv5 = "" Then optAprvl5.ForeColor = System.Drawing.ColorTranslator.FromOle(32768)

        ' Example: slot 1 is approved in the file, slot 2 is enabled with no line for it, and
        ' slots 3 to 5 are unnamed. Slot 2 stays at 255, so ECOApproved stays 0.
        If System.Drawing.ColorTranslator.ToOle(Me.optAprvl1.ForeColor) = 32768 And _
           System.Drawing.ColorTranslator.ToOle(Me.optAprvl2.ForeColor) = 32768 And _
           System.Drawing.ColorTranslator.ToOle(Me.optAprvl3.ForeColor) = 32768 And _
           System.Drawing.ColorTranslator.ToOle(Me.optAprvl4.ForeColor) = 32768 And _
           System.Drawing.ColorTranslator.ToOle(Me.optAprvl5.ForeColor) = 32768 Then _
           ECOApproved = True

        ' A closed ECO (close text and date both filled) whose done box is unticked and whose new
        ' part lacks the "~Un-Implemented" marker hides chkDone and every slot that is pending or
        ' disabled. Only enabled, settled slots stay on show. In all other cases chkDone is shown.
        If lblClose.Text <> "" And lblCloseDate.Text <> "" And Not chkDone.Checked Then
            If InStr(lblNewPart.Text, "~Un-Implemented") = 0 Then
                chkDone.Visible = 0
                If optAprvl1.Visible Then If optAprvl1.ForeColor = System.Drawing.ColorTranslator.FromOle(255) Or Not optAprvl1.Enabled Then optAprvl1.Visible = 0
                If optAprvl2.Visible Then If optAprvl2.ForeColor = System.Drawing.ColorTranslator.FromOle(255) Or Not optAprvl2.Enabled Then optAprvl2.Visible = 0
                If optAprvl3.Visible Then If optAprvl3.ForeColor = System.Drawing.ColorTranslator.FromOle(255) Or Not optAprvl3.Enabled Then optAprvl3.Visible = 0
                If optAprvl4.Visible Then If optAprvl4.ForeColor = System.Drawing.ColorTranslator.FromOle(255) Or Not optAprvl4.Enabled Then optAprvl4.Visible = 0
                If optAprvl5.Visible Then If optAprvl5.ForeColor = System.Drawing.ColorTranslator.FromOle(255) Or Not optAprvl5.Enabled Then optAprvl5.Visible = 0
            Else
                chkDone.Visible = 1
            End If
        Else
            chkDone.Visible = 1
        End If


        ' Tooltips are set only when ECOOpen is true and ECOeditMode is false; otherwise they are
        ' blanked, so text from an earlier load does not linger.
        If ECOOpen And Not ECOeditMode Then
            ToolTip1.SetToolTip(Me.optAprvl1, "Left-click to approve, right-click to edit/respond.")
            ToolTip1.SetToolTip(Me.optAprvl2, "Left-click to approve, right-click to edit/respond.")
            ToolTip1.SetToolTip(Me.optAprvl3, "Left-click to approve, right-click to edit/respond.")
            ToolTip1.SetToolTip(Me.optAprvl4, "Left-click to approve, right-click to edit/respond.")
            ToolTip1.SetToolTip(Me.optAprvl5, "Left-click to approve, right-click to edit/respond.")
        Else
            ToolTip1.SetToolTip(Me.optAprvl1, "")
            ToolTip1.SetToolTip(Me.optAprvl2, "")
            ToolTip1.SetToolTip(Me.optAprvl3, "")
            ToolTip1.SetToolTip(Me.optAprvl4, "")
            ToolTip1.SetToolTip(Me.optAprvl5, "")
        End If

        ' When ECOSeqSign is "1", signing is sequential: the lowest slot that is visible, pending
        ' and enabled stays enabled, and every later slot passing the same test is disabled. For
        ' example, with slot 1 settled, slots 2, 3 and 5 pending and slot 4 hidden, slot 2 stays
        ' enabled and slots 3 and 5 are disabled. This runs after the settled-colour pass and the
        ' ECOApproved test, so the slots disabled here keep the pending colour and still block
        ' approval.
        If ECOSeqSign = "1" Then
            If optAprvl1.Visible And optAprvl1.ForeColor = System.Drawing.ColorTranslator.FromOle(255) And optAprvl1.Enabled Then
                If optAprvl2.Visible And optAprvl2.ForeColor = System.Drawing.ColorTranslator.FromOle(255) And optAprvl2.Enabled Then
                    optAprvl2.Enabled = 0
                End If
                If optAprvl3.Visible And optAprvl3.ForeColor = System.Drawing.ColorTranslator.FromOle(255) And optAprvl3.Enabled Then
                    optAprvl3.Enabled = 0
                End If
                If optAprvl4.Visible And optAprvl4.ForeColor = System.Drawing.ColorTranslator.FromOle(255) And optAprvl4.Enabled Then
                    optAprvl4.Enabled = 0
                End If
                If optAprvl5.Visible And optAprvl5.ForeColor = System.Drawing.ColorTranslator.FromOle(255) And optAprvl5.Enabled Then
                    optAprvl5.Enabled = 0
                End If
            ElseIf optAprvl2.Visible And optAprvl2.ForeColor = System.Drawing.ColorTranslator.FromOle(255) And optAprvl2.Enabled Then
                If optAprvl3.Visible And optAprvl3.ForeColor = System.Drawing.ColorTranslator.FromOle(255) And optAprvl3.Enabled Then
                    optAprvl3.Enabled = 0
                End If
                If optAprvl4.Visible And optAprvl4.ForeColor = System.Drawing.ColorTranslator.FromOle(255) And optAprvl4.Enabled Then
                    optAprvl4.Enabled = 0
                End If
                If optAprvl5.Visible And optAprvl5.ForeColor = System.Drawing.ColorTranslator.FromOle(255) And optAprvl5.Enabled Then
                    optAprvl5.Enabled = 0
                End If
            ElseIf optAprvl3.Visible And optAprvl3.ForeColor = System.Drawing.ColorTranslator.FromOle(255) And optAprvl3.Enabled Then
                If optAprvl4.Visible And optAprvl4.ForeColor = System.Drawing.ColorTranslator.FromOle(255) And optAprvl4.Enabled Then
                    optAprvl4.Enabled = 0
                End If
                If optAprvl5.Visible And optAprvl5.ForeColor = System.Drawing.ColorTranslator.FromOle(255) And optAprvl5.Enabled Then
                    optAprvl5.Enabled = 0
                End If
            ElseIf optAprvl4.Visible And optAprvl4.ForeColor = System.Drawing.ColorTranslator.FromOle(255) And optAprvl4.Enabled Then
                If optAprvl5.Visible And optAprvl5.ForeColor = System.Drawing.ColorTranslator.FromOle(255) And optAprvl5.Enabled Then
                    optAprvl5.Enabled = 0
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Loads the history file for ECOFile's part root into lstAllECO, leaves the lines after the
    ''' last separator in lstOpenECO, and sets ECOCount and the Prev/Next buttons from them.
    ''' </summary>
    Private Sub loadecofile(ByRef ECOFile As String)
        On Error Resume Next
        Dim ectr As Integer
        lstOpenECO.Items.Clear()
        lstAllECO.Items.Clear()
        Dim OKtoopen As Boolean
        ECOCount = 0
        OKtoopen = LoadfiletoList(DBPath & "ECO\" & ConverRootToDocPN(GetPNRoot(ECOFile)) & ".ECO", lstAllECO)
        ' If LoadfiletoList returns False, the routine stops with both lists empty and ECOCount 0,
        ' leaving cmdPrevECO and cmdNextECO unchanged.
        If Not OKtoopen Then Exit Sub
        For ectr = 0 To lstAllECO.Items.Count - 1
            ' Any line whose first five characters are "*****" counts as a separator, unlike the
            ' exact match used for the approvals file. Each separator empties lstOpenECO, so after
            ' the loop it holds only the trailing block.
            If Microsoft.VisualBasic.Left(lstAllECO.Items.Item(ectr).ToString, 5) = "*****" Then
                ECOCount = ECOCount + 1
                lstOpenECO.Items.Clear()
            Else
                lstOpenECO.Items.Add(lstAllECO.Items.Item(ectr))
            End If
        Next ectr
        ' ECOCount counts separators, minus one when the trailing block has 3 lines or fewer,
        ' which no reader takes as a record. For example, 2 separators followed by a 5-line block
        ' give 2, but with an empty trailing block they give 1.
        If lstOpenECO.Items.Count <= 3 Then
            ECOCount = ECOCount - 1
        End If

        ' This routine only ever hides cmdPrevECO.
        If ECOCount < 2 Then cmdPrevECO.Visible = False

        testforeco(ECOFile)

        ' A trailing block of more than 3 lines is closed by appending "*****" and rewriting the
        ' file, so the next load counts it as finished. A shorter block is neither counted above
        ' nor closed here.
        If Not opeco Then
            If lstOpenECO.Items.Count > 3 Then
                lstAllECO.Items.Add("*****")
                ' The whole of lstAllECO, now ending with the new separator, is written back to
                ' the same path it was read from.
                WriteFileList(DBPath & "ECO\" & ConverRootToDocPN(GetPNRoot(ECOFile)) & ".ECO", lstAllECO, 0)
                ' Clearing lstOpenECO leaves no open block in memory, matching the file just
                ' written.
                lstOpenECO.Items.Clear()
            End If
        End If
        ' cmdNextECO is hidden after every load that did not fail, whatever the file contained.
        cmdNextECO.Visible = False
    End Sub
End Class
