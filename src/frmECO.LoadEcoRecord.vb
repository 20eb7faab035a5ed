' Fills the ECO form's controls from one record in lstAllECO, a flat list in which each record
' follows a line starting with five asterisks. LoadECOForm counts those separator lines to find
' the requested record and copies its lines into lstOpenECO. It then walks those lines once,
' dispatching on the first eight characters of each line to set labels, check boxes, combo text
' and frame colours. The multi-line sections after -APLDTO- and -DSCRPN- are read by inner loops
' that hand control back to the outer loop at the next section tag. After parsing, the first
' affected-item line picks ECOType and the window caption, and UpdatelstChgAfctsB runs before the
' save controls are switched off.
Partial Class frmECO
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the ECOIndex-th record, counted from 1. An index of 0, a negative one, or one beyond
    ''' the number of separator lines leaves lstOpenECO empty, so only the resets at the top and the
    ''' final disabling of the save controls take effect.
    ''' </summary>
    Private Sub LoadECOForm(ByRef ECOIndex As Integer)

        ' With On Error Resume Next, a failing statement is skipped and execution goes on with the
        ' next one. Examples are reading past the end of lstOpenECO or calling Left with a
        ' negative length. The inner section loops below rely on this to stop at the end of the
        ' list.
        On Error Resume Next

        ' Save and commit are enabled here but switched off again at the end of the method on
        ' every path, so they are off when it returns.
        mnuSave.Enabled = True
        mnuCommit.Enabled = True
        cmdSaveECO.Visible = True
        cmbStat.Text = "(no status)"
        cmbStat.BackColor = Color.White
        lblOldStatus.Text = "(no status)"
        lblOldStatus.BackColor = Color.White
        cmbDispStat.Text = "(no status)"
        cmbDispStat.BackColor = Color.White
        lblSignoffNotice.Visible = False
        txtImpDate.Text = ""
        lblImpDate.Text = ""
        txtImpRef.Text = ""
        lblImpRef.Text = ""
        lblOrigin.Text = ""
        lblOldStatBy.Text = ""
        Dim hdrlen As Short
        Dim j As Integer
        ' Eight is the length of every section tag tested below, for example "-BEGREV-".
        ' Right(eco, Len(eco) - 8) or Mid(eco, 9, ...) therefore leaves only the value:
        ' "-BEGDSC-Bracket" gives "Bracket".
        hdrlen = 8
        Dim eco As String
        Dim ecoindex1 As Integer = 0

        j = 0
        lstChgAfcts.Items.Clear()
        Label4.Text = "Old Rev"
        Label6.Text = "New Rev"
        ' The revision column captions show only when IncludeRev is False.
        If IncludeRev = False Then
            Label4.Visible = True
            Label6.Visible = True
        Else
            Label4.Visible = False
            Label6.Visible = False
        End If

        ' PresentECO is set before the search, so it holds ECOIndex even when no such record
        ' exists.
        PresentECO = ECOIndex

        'Compare the items in lstAllECO from between the asterisk line (ECOIndex) and the next asterisk
        'line with the index of the displayed ECO records in the lstECO control and assign the properties
        'to the display fields.

        For ecoindex1 = 0 To lstAllECO.Items.Count - 1
            ' j counts separator lines. With items "*****", "A", "*****", "B", "C" and ECOIndex 2,
            ' the loop exits with ecoindex1 at 2. Lines before the first separator never belong to
            ' any record.
            If Microsoft.VisualBasic.Left(lstAllECO.Items(ecoindex1).ToString, 5) = "*****" Then
                j = j + 1
                If j = ECOIndex Then Exit For
            End If
        Next

        lstOpenECO.Items.Clear()
        ' Starts just after the matched separator and copies up to the next separator or the end
        ' of the list, so the example above gives lstOpenECO "B", "C". If no match was found, the
        ' first loop leaves ecoindex1 at Items.Count, the start is past the end, and nothing is
        ' copied.
        For ecoindex1 = (ecoindex1 + 1) To (lstAllECO.Items.Count - 1)
            If Microsoft.VisualBasic.Left(lstAllECO.Items(ecoindex1).ToString, 5) = "*****" Then Exit For
            lstOpenECO.Items.Add(lstAllECO.Items(ecoindex1))
        Next

        ' A record of three lines or fewer is not loaded. The check boxes are cleared only inside
        ' this branch, so a skipped record leaves the previous record's flags in place.
        If lstOpenECO.Items.Count > 3 Then
            Label16.Visible = True
            lblCloseDate.Visible = True
            Label9.Visible = True
            Check3D11.CheckState = CheckState.Unchecked
            Check3D12.CheckState = CheckState.Unchecked
            Check3D13.CheckState = CheckState.Unchecked
            Check3D16.CheckState = CheckState.Unchecked
            Check3D17.CheckState = CheckState.Unchecked
            Check3D18.CheckState = CheckState.Unchecked
            Check3D19.CheckState = CheckState.Unchecked
            Check3D1.CheckState = CheckState.Unchecked
            Check3D2.CheckState = CheckState.Unchecked
            Check3D3.CheckState = CheckState.Unchecked
            Check3D4.CheckState = CheckState.Unchecked
            Check3D5.CheckState = CheckState.Unchecked
            Check3D6.CheckState = CheckState.Unchecked
            Check3D7.CheckState = CheckState.Unchecked
            Check3D8.CheckState = CheckState.Unchecked
            Check3D9.CheckState = CheckState.Unchecked
            Check3D10.CheckState = CheckState.Unchecked
            Check3D14.CheckState = CheckState.Unchecked
            Check3D15.CheckState = CheckState.Unchecked
            Check1.CheckState = CheckState.Unchecked
            Check3.CheckState = CheckState.Unchecked
            Check4.CheckState = CheckState.Unchecked
            Check5.CheckState = CheckState.Unchecked
            Check6.CheckState = CheckState.Unchecked
            chkNoAction.CheckState = CheckState.Unchecked
            ecoindex1 = StringInList(lstOpenECO, "-BEGSTA-", True, 0) 'Returns first index of string.
            'Now get main ECO properties.
            For ecoindex1 = 0 To lstOpenECO.Items.Count - 1
                eco = lstOpenECO.Items(ecoindex1).ToString
                If Microsoft.VisualBasic.Left(eco, hdrlen) = "-BEGREV-" Then
                    ' Every StdRevSepChar is replaced with revsepform before the part is split
                    ' into root (lblPN1) and revision (lblOldRev). SetDispositionLabel runs once
                    ' both are set.
                    lblOldPart.Text = Microsoft.VisualBasic.Right(eco, Microsoft.VisualBasic.Len(eco) - hdrlen).Replace(StdRevSepChar, revsepform)
                    lblPN1.Text = PDM1.GetPNRoot(lblOldPart.Text)
                    lblOldRev.Text = PDM1.GetPNRev(lblOldPart.Text)
                    SetDispositionLabel()
                ElseIf Microsoft.VisualBasic.Left(eco, hdrlen) = "-BEGDSC-" Then
                    lblOldDesc.Text = Microsoft.VisualBasic.Right(eco, Microsoft.VisualBasic.Len(eco) - hdrlen)
                ElseIf Microsoft.VisualBasic.Left(eco, hdrlen) = "-BEGSTA-" Then
                    lblOldStatus.Text = Microsoft.VisualBasic.Right(eco, Microsoft.VisualBasic.Len(eco) - hdrlen)
                    ' The label colour comes from PDM1.GetStatColor for the status text just read.
                    lblOldStatus.BackColor = PDM1.GetStatColor(lblOldStatus.Text)
                ElseIf Microsoft.VisualBasic.Left(eco, hdrlen) = "-BEGSTB-" Then
                    lblOldStatBy.Text = Microsoft.VisualBasic.Right(eco, Microsoft.VisualBasic.Len(eco) - hdrlen)
                ElseIf Microsoft.VisualBasic.Left(eco, hdrlen) = "-ENDSTA-" Then
                    cmbStat.Text = Microsoft.VisualBasic.Right(eco, Microsoft.VisualBasic.Len(eco) - hdrlen)
                ElseIf Microsoft.VisualBasic.Left(eco, hdrlen) = "-OPNDAT-" Then
                    lblDate.Text = Microsoft.VisualBasic.Right(eco, Microsoft.VisualBasic.Len(eco) - hdrlen)
                ElseIf Microsoft.VisualBasic.Left(eco, hdrlen) = "-WHOOPN-" Then
                    lblOpenBy.Text = Microsoft.VisualBasic.Right(eco, Microsoft.VisualBasic.Len(eco) - hdrlen)
                ElseIf Microsoft.VisualBasic.Left(eco, hdrlen) = "-ORIGIN-" Then
                    lblOrigin.Text = Microsoft.VisualBasic.Right(eco, Microsoft.VisualBasic.Len(eco) - hdrlen)
                ElseIf Microsoft.VisualBasic.Left(eco, hdrlen) = "-IMPDAT-" Then
                    lblImpDate.Text = Microsoft.VisualBasic.Right(eco, Microsoft.VisualBasic.Len(eco) - hdrlen)
                    ' Label2 is coloured only when ECOReqImpDate is 1. It is green (&H8000 as an
                    ' OLE colour) when a date follows the tag and red (&HFF) when the value is
                    ' empty.
                    If ECOReqImpDate = 1 Then
                        If lblImpDate.Text <> "" Then Label2.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
                        If lblImpDate.Text = "" Then Label2.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
                    End If
                ElseIf Microsoft.VisualBasic.Left(eco, hdrlen) = "-IMPREF-" Then
                    lblImpRef.Text = Microsoft.VisualBasic.Right(eco, Microsoft.VisualBasic.Len(eco) - hdrlen)
                ElseIf Microsoft.VisualBasic.Left(eco, hdrlen) = "-PRICLS-" Then
                    ' A bare tag with no value leaves the flags cleared and the frame colour
                    ' unchanged. Each letter anywhere in the value sets its own box, so order and
                    ' repeats do not matter: "RC" checks Check3D13 and Check3D11.
                    If Microsoft.VisualBasic.Len(eco) > hdrlen Then
                        eco = Microsoft.VisualBasic.Right(eco, Microsoft.VisualBasic.Len(eco) - hdrlen)
                        If InStr(eco, "C") <> 0 Then Check3D11.CheckState = CheckState.Checked
                        If InStr(eco, "I") <> 0 Then Check3D12.CheckState = CheckState.Checked
                        If InStr(eco, "R") <> 0 Then Check3D13.CheckState = CheckState.Checked
                        If InStr(eco, "4") <> 0 Then Check3D16.CheckState = CheckState.Checked
                        If InStr(eco, "5") <> 0 Then Check3D17.CheckState = CheckState.Checked
                        If InStr(eco, "6") <> 0 Then Check3D18.CheckState = CheckState.Checked
                        If InStr(eco, "7") <> 0 Then Check3D19.CheckState = CheckState.Checked
                        ' CheckState.Unchecked is 0 and Checked is 1, so the sum is zero only when
                        ' no box is set. Frame3 turns red then and green otherwise, and a hidden
                        ' Frame3 is always left green.
                        If (Check3D11.CheckState + Check3D12.CheckState + Check3D13.CheckState + Check3D16.CheckState + Check3D17.CheckState + Check3D18.CheckState + Check3D19.CheckState) = 0 Then
                            Frame3.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
                        Else
                            Frame3.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
                        End If
                        If Frame3.Visible = False Then Frame3.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
                    End If
                ElseIf Microsoft.VisualBasic.Left(eco, hdrlen) = "-ACRQBY-" Then
                    If Microsoft.VisualBasic.Len(eco) > hdrlen Then
                        eco = Microsoft.VisualBasic.Right(eco, Microsoft.VisualBasic.Len(eco) - hdrlen)
                        If InStr(eco, "P") <> 0 Then Check3D5.CheckState = CheckState.Checked
                        If InStr(eco, "M") <> 0 Then Check3D3.CheckState = CheckState.Checked
                        If InStr(eco, "N") <> 0 Then Check3D1.CheckState = CheckState.Checked
                        If InStr(eco, "F") <> 0 Then Check3D2.CheckState = CheckState.Checked
                        If InStr(eco, "S") <> 0 Then Check3D4.CheckState = CheckState.Checked
                        ' Same sum test for Frame2: red when the value sets none of the five
                        ' boxes.
                        If (Check3D1.CheckState + Check3D2.CheckState + Check3D3.CheckState + Check3D4.CheckState + Check3D5.CheckState) = 0 Then
                            Frame2.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
                        Else
                            Frame2.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
                        End If
                    End If
                    ' Runs even for a bare -ACRQBY- tag. With none of the five boxes checked,
                    ' chkNoAction is checked and Frame2 is forced back to green, overriding the
                    ' red set just above.
                    If Check3D1.CheckState = CheckState.Unchecked And Check3D2.CheckState = CheckState.Unchecked And Check3D3.CheckState = CheckState.Unchecked And Check3D4.CheckState = CheckState.Unchecked And Check3D5.CheckState = CheckState.Unchecked Then
                        chkNoAction.CheckState = CheckState.Checked
                        Frame2.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
                    End If
                ElseIf Microsoft.VisualBasic.Left(eco, hdrlen) = "-EFOFCG-" Then
                    If Microsoft.VisualBasic.Len(eco) > hdrlen Then
                        eco = Microsoft.VisualBasic.Right(eco, Microsoft.VisualBasic.Len(eco) - hdrlen)
                        ' Letters are tested only against this tag's value, so "P" here sets
                        ' Check3D7, while "P" under -ACRQBY- sets Check3D5.
                        If InStr(eco, "D") <> 0 Then Check3D6.CheckState = CheckState.Checked
                        If InStr(eco, "P") <> 0 Then Check3D7.CheckState = CheckState.Checked
                        If InStr(eco, "F") <> 0 Then Check3D8.CheckState = CheckState.Checked
                        If InStr(eco, "U") <> 0 Then Check3D9.CheckState = CheckState.Checked
                        If InStr(eco, "C") <> 0 Then Check3D10.CheckState = CheckState.Checked
                        If InStr(eco, "S") <> 0 Then Check3D14.CheckState = CheckState.Checked
                        If InStr(eco, "A") <> 0 Then Check3D15.CheckState = CheckState.Checked
                        ' Frame1 follows the same rule as Frame3: red with no box set, and green
                        ' otherwise or when Frame1 is hidden.
                        If (Check3D6.CheckState + Check3D7.CheckState + Check3D8.CheckState + Check3D9.CheckState + Check3D10.CheckState + Check3D14.CheckState + Check3D15.CheckState) = 0 Then
                            Frame1.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
                        Else
                            Frame1.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
                        End If
                        If Frame1.Visible = False Then Frame1.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
                    End If
                ElseIf Microsoft.VisualBasic.Left(eco, hdrlen) = "-ORDISP-" Then
                    If Microsoft.VisualBasic.Len(eco) > hdrlen Then
                        eco = Microsoft.VisualBasic.Right(eco, Microsoft.VisualBasic.Len(eco) - hdrlen)
                        ' Only the first argument from GetLineArg holds letters. The status
                        ' letters are tested in the order O, I, A, so the last one present wins:
                        ' "OA" sets "Active".
                        If InStr(GetLineArg(eco, 1), "S") <> 0 Then Check1.CheckState = CheckState.Checked
                        If InStr(GetLineArg(eco, 1), "O") <> 0 Then cmbDispStat.Text = "Obsolete"
                        If InStr(GetLineArg(eco, 1), "R") <> 0 Then Check3.CheckState = CheckState.Checked
                        If InStr(GetLineArg(eco, 1), "M") <> 0 Then Check4.CheckState = CheckState.Checked
                        If InStr(GetLineArg(eco, 1), "N") <> 0 Then Check5.CheckState = CheckState.Checked
                        If InStr(GetLineArg(eco, 1), "U") <> 0 Then Check6.CheckState = CheckState.Checked
                        If InStr(GetLineArg(eco, 1), "I") <> 0 Then cmbDispStat.Text = "Inactive"
                        If InStr(GetLineArg(eco, 1), "A") <> 0 Then cmbDispStat.Text = "Active"
                        ' A second argument overrides any status letter given in the first. With
                        ' no second argument and no status letter the disposition status falls
                        ' back to the old status.
                        If GetLineArg(eco, 2) <> "" Then
                            cmbDispStat.Text = GetLineArg(eco, 2)
                        ElseIf cmbDispStat.Text = "(no status)" Then
                            cmbDispStat.Text = lblOldStatus.Text
                        End If
                        ' Frame4 is red only when no disposition box is checked and the
                        ' disposition status equals the old status. For example, "S" alone checks
                        ' Check1 and makes Frame4 green.
                        If (Check1.CheckState + Check3.CheckState + Check4.CheckState + Check5.CheckState + Check6.CheckState) = 0 And cmbDispStat.Text = lblOldStatus.Text Then
                            Frame4.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
                        Else
                            Frame4.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
                        End If
                    End If
                ElseIf Microsoft.VisualBasic.Left(eco, hdrlen) = "-NEWREV-" Then
                    ' Mid from position 9 takes everything after the eight-character tag, the same
                    ' value Right would give.
                    lblNewPart.Text = Mid(eco, hdrlen + 1, Microsoft.VisualBasic.Len(eco) - hdrlen).Replace(StdRevSepChar, revsepform)
                    ' An un-implemented new part shows its whole text in lblPN2. It then jumps
                    ' past the root and revision split, and lblNewRev is left empty.
                    If InStr(lblNewPart.Text, "~Un-Implemented") > 0 Then lblNewRev.Text = "" : lblPN2.Text = lblNewPart.Text : GoTo noimp
                    ' With "+>" in the text, root and revision both come from the part after that
                    ' marker. Otherwise the root comes from the old part and only the revision
                    ' from the new text.
                    If InStr(lblNewPart.Text, "+>") > 0 Then
                        lblPN2.Text = PDM1.GetPNRoot(PDM1.GetRightOf(lblNewPart.Text, "+>"))
                        lblNewRev.Text = PDM1.GetPNRev(PDM1.GetRightOf(lblNewPart.Text, "+>"))
                    Else
                        lblPN2.Text = PDM1.GetPNRoot(lblOldPart.Text)
                        lblNewRev.Text = PDM1.GetPNRev(lblNewPart.Text)
                    End If
noimp:
                ElseIf Microsoft.VisualBasic.Left(eco, hdrlen) = "-NEWDSC-" Then
                    ' The box is cleared and Label18 set to green first, so an un-implemented new
                    ' part leaves the description blank without flagging it. Otherwise a blank
                    ' trimmed value turns Label18 red.
                    txtNewDesc.Text = ""
                    Label18.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000)
                    If InStr(lblNewPart.Text, "~Un-Implemented") = 0 Then
                        txtNewDesc.Text = Trim(Mid(eco, hdrlen + 1, Microsoft.VisualBasic.Len(eco) - hdrlen))
                        If txtNewDesc.Text = "" Then
                            Label18.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
                        End If
                    End If
                ElseIf Microsoft.VisualBasic.Left(eco, hdrlen) = "-APLDTO-" Then
                    ' Every following line up to the next -DSCRPN- line goes into lstChgAfcts,
                    ' with the revision separator replaced as elsewhere.
                    ecoindex1 = ecoindex1 + 1
                    eco = lstOpenECO.Items(ecoindex1).ToString
                    Do Until ecoindex1 >= lstOpenECO.Items.Count OrElse Microsoft.VisualBasic.Left(eco, hdrlen) = "-DSCRPN-"
                        lstChgAfcts.Items.Add(eco.Replace(StdRevSepChar, revsepform))
                        ecoindex1 = ecoindex1 + 1
                        eco = lstOpenECO.Items(ecoindex1).ToString
                    Loop
                    ' Stepping back one makes the outer For's Next land on the -DSCRPN- line, so
                    ' that tag is still handled by its own branch. If the list ends first, the
                    ' failed read at Items.Count is skipped under On Error Resume Next and the
                    ' Count test ends the loop.
                    ecoindex1 = ecoindex1 - 1
                ElseIf Microsoft.VisualBasic.Left(eco, hdrlen) = "-DSCRPN-" Then
                    Text1.Text = ""
                    ecoindex1 = ecoindex1 + 1
                    eco = lstOpenECO.Items(ecoindex1).ToString
                    Do Until ecoindex1 >= lstOpenECO.Items.Count OrElse Microsoft.VisualBasic.Left(eco, hdrlen) = "-CLSDAT-"
                        ' CRLF is appended after each line up to -CLSDAT-, so the text ends with
                        ' one separator more than it needs.
                        Text1.Text = Text1.Text & eco & CRLF
                        ecoindex1 = ecoindex1 + 1
                        eco = lstOpenECO.Items(ecoindex1).ToString
                    Loop
                    ' As with -APLDTO-, the step back lets the outer loop process the -CLSDAT-
                    ' line next.
                    ecoindex1 = ecoindex1 - 1
                    ' Drops the last two characters. If no line was gathered, Len is 0 and Left
                    ' gets a negative length, which raises an error that On Error Resume Next
                    ' skips, leaving Text1 empty.
                    Text1.Text = Microsoft.VisualBasic.Left(Text1.Text, Microsoft.VisualBasic.Len(Text1.Text) - 2)
                    ' Label8 is green when the description has any non-blank text and red
                    ' otherwise.
                    If Trim(Text1.Text) <> "" Then Label8.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000) Else Label8.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)

                ElseIf Microsoft.VisualBasic.Left(eco, hdrlen) = "-CLSDAT-" Then
                    lblCloseDate.Text = Mid(eco, hdrlen + 1, Microsoft.VisualBasic.Len(eco) - hdrlen)
                ElseIf Microsoft.VisualBasic.Left(eco, hdrlen) = "-APPRVD-" Then
                    lblClose.Text = Mid(eco, hdrlen + 1, Microsoft.VisualBasic.Len(eco) - hdrlen)
                End If
            Next
            ' Any status still at its placeholder after all lines takes the old status, for
            ' example when the record has no -ORDISP- or -ENDSTA- line.
            If cmbDispStat.Text = "(no status)" Then cmbDispStat.Text = lblOldStatus.Text
            If cmbStat.Text = "(no status)" Then cmbStat.Text = lblOldStatus.Text
            Label10.Visible = True
            Label18.Visible = True
            Picture2.Visible = True

            If IncludeRev = False Then
                lblPN2.Visible = True
                lblNewPart.Visible = False
            Else
                lblPN2.Visible = False
                lblNewPart.Visible = True
            End If
            If IncludeRev = False Then lblNewRev.Visible = True : Label6.Visible = True
            txtNewDesc.Visible = True
            ' The first affected line acts as the type keyword. With no -APLDTO- lines or an
            ' unknown keyword, the record is treated as ECOType 1 with an ALL LEVEL caption.
            If lstChgAfcts.Items.Count > 0 Then
                ' "1LEVEL" and "DOCCORRECTION" both give ECOType 2, just as "2LEVEL" and
                ' "DOCCORRECTION+1" both give 8 below.
                If lstChgAfcts.Items(0).ToString = "1LEVEL" Or lstChgAfcts.Items(0).ToString = "DOCCORRECTION" Then
                    ECOType = 2 : Me.Text = "1 LEVEL " & CmpnyECOname
                ElseIf lstChgAfcts.Items(0).ToString = "NOLEVEL" Or lstChgAfcts.Items(0).ToString = "TRIVIAL" Then
                    ' For this type lblNewRev copies lblOldRev, and the new-part, new-revision and
                    ' disposition controls are hidden.
                    ECOType = 4
                    Label4.Text = "Revision"
                    Label6.Text = "Revision"
                    Me.Text = "NO LEVEL " & CmpnyECOname
                    ' The caption gains the substitution suffix only when the description text
                    ' contains that phrase.
                    If InStr(Text1.Text, "P/N Substitution ECO origin:") > 0 Then Me.Text = Me.Text & " from P/N SUBSTITUTION"
                    Label1.Text = "P/N" : Label5.Text = "Description"
                    lblNewRev.Text = lblOldRev.Text
                    Frame4.Visible = False
                    Label10.Visible = False
                    Picture2.Visible = False
                    lblPN2.Visible = False
                    lblNewPart.Visible = False
                    Label6.Visible = False
                    lblNewRev.Visible = False
                    txtNewDesc.Visible = True
                ElseIf lstChgAfcts.Items(0).ToString = "PNSUBSTITUTION" Then
                    ECOType = 7 : Me.Text = "P/N Substitution " & CmpnyECOname
                    Label1.Text = "P/N" : Label5.Text = "Description"
                    Label4.Text = "Revision"
                    Label6.Text = "Revision"

                ElseIf lstChgAfcts.Items(0).ToString = "2LEVEL" Or lstChgAfcts.Items(0).ToString = "DOCCORRECTION+1" Then
                    ECOType = 8 : Me.Text = "2 LEVEL " & CmpnyECOname
                Else
                    ECOType = 1 : Me.Text = "ALL LEVEL " & CmpnyECOname
                End If
            Else
                ECOType = 1 : Me.Text = "ALL LEVEL " & CmpnyECOname
            End If
            ' The un-implemented marker in the new part puts a prefix in front of whichever
            ' caption the type chose.
            If InStr(lblNewPart.Text, "~Un-Implemented") > 0 Then Me.Text = "Un-Implemented " & Me.Text
            ' Called only after lstChgAfcts is complete. IncludeRev then decides which of the two
            ' lists is shown.
            UpdatelstChgAfctsB()
            lblChgAffects.Visible = True
            If IncludeRev Then lstChgAfcts.Visible = True : lstChgAfctsB.Visible = False Else lstChgAfcts.Visible = False : lstChgAfctsB.Visible = True
            ' DoEvents lets pending paint and input messages run before chgmade is reset.
            System.Windows.Forms.Application.DoEvents()
            ' Reset after every assignment above, so a flag set by change handlers while the
            ' fields were filled does not survive the load.
            chgmade = False
            ' The caption becomes "Exit" only when a record was loaded.
            mnuSave.Text = "Exit"
        End If
        ' These three lines run on both paths, so a skipped record also ends with save and commit
        ' off and the save button hidden.
        mnuSave.Enabled = False
        mnuCommit.Enabled = False
        cmdSaveECO.Visible = False
    End Sub

End Class
