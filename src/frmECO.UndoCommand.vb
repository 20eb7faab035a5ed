' Undoes an engineering change from this form's Undo menu, in one of five modes chosen by ECOType.
' Each mode checks the request, asks the user to confirm where it deletes or edits data, and fills
' the hidden list lstUndo with one line per part. Each line is "begin~end" revision text, a tab,
' then a mode tag. The common tail then calls UndoPNECO once per line while the progress window
' frmUndoECO is shown. The three main windows stay disabled from the start, and every early exit
' must enable them again. The optAprvl handlers only open help on F1.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System
Partial Friend Class frmECO
	Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' The third argument to UndoPNECO is True only when the caller passes mnuUnimpl as
    ''' eventSender. A normal click on mnuUndo gives False.
    ''' </summary>
    Public Sub mnuUndo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuUndo.Click

        Dim i, j, l As Integer
        Dim pn2, an2, pn, an, pn1 As String
        Dim response As MsgBoxResult
        Dim undolist As String

        ' Any failing statement is skipped and execution goes on at the next line, so an error
        ' never stops the method partway.
        On Error Resume Next

        ' lstUndo is a scratch list rebuilt on each call. Clearing it first keeps lines from an
        ' earlier undo from being replayed.
        lstUndo.Items.Clear()

        an = lblNewPart.Text
        pn = lblOldPart.Text
        ' testforeco runs before IncludeRev and opeco are read below. The same call is repeated
        ' for each part in the later loops.
        testforeco(an)
        ' frmPDM, frmDocs and this form are disabled, so the user can't act while the undo runs.
        ' Every Exit Sub below re-enables all three first.
        frmPDM.Enabled = False
        frmDocs.Enabled = False
        Me.Enabled = False


        ' Collects a chain of selected parts from the top down. The first part must have no
        ' where-used entries. Each later part must have none, or exactly one parent equal to the
        ' previously accepted part. The scan stops at the first break. Example: items A, B and C,
        ' where B is used only in A and C is used in B and D. A and B are accepted, and C stops
        ' the loop.
        If ECOType = 1 Then  '    effect "from sub P/N level down"

            pn2 = ""
            For i = 0 To lstChgAfcts.Items.Count - 1
                frmNull.lstFile.Items.Clear()
                an2 = lstChgAfcts.Items(i).ToString
                an = GetEndrevFromStr(an2)
                ' The code treats the entries left in frmNull.lstFile as the assemblies that use
                ' this part. That list is cleared just above, so the counts refer only to this
                ' part.
                AllWhereUsed(an, False, frmNull.lstFile, False, False)
                If pn2 = "" Then
                    If frmNull.lstFile.Items.Count > 0 Then
                        MsgBox(
                            "Top P/N used in BOM of " & frmNull.lstFile.Items(0).ToString & ".  Undo " & CmpnyECOname &
                            " cancelled.")
                        frmPDM.Enabled = True
                        frmDocs.Enabled = True
                        Enabled = True
                        Exit Sub
                    Else
                        lstUndo.Items.Add(Trim(lstChgAfcts.Items(i).ToString))
                        ' pn2 holds the end revision of the last accepted part, and the next
                        ' part's single parent is compared with it.
                        pn2 = an
                    End If
                Else
                    If frmNull.lstFile.Items.Count > 1 Then
                        Exit For
                    ElseIf (frmNull.lstFile.Items.Count = 0) Or (frmNull.lstFile.Items(0).ToString = pn2) Then
                        lstUndo.Items.Add(Trim(lstChgAfcts.Items(i).ToString))
                        pn2 = an
                    Else
                        Exit For
                    End If
                End If
            Next
            undolist = ""
            For i = 0 To lstUndo.Items.Count - 1
                undolist = undolist & GetEndrevFromStr(lstUndo.Items(i).ToString) & ", "
            Next
            ' An empty list means no part was accepted. The ECO is reloaded into the form, and the
            ' user is told to pick entries in the change list.
            If undolist = "" Then
                frmPDM.Enabled = True
                frmDocs.Enabled = True
                Enabled = True
                loadecofile(RootECO)
                LoadECOForm(ECOCount)
                MsgBox(
                    "First select " & CmpnyECOname & " portion/s to be undone in 'Change affects' list."
                    )
                LoadECOForm(ECOCount)
                lstChgAfcts.Select()
                Exit Sub
            End If
            ' Removes the trailing ", " so the prompt reads cleanly. Example: "A-2, B-1, " becomes
            ' "A-2, B-1".
            undolist = VB.Left(undolist, Len(undolist) - 2)
            For i = 0 To lstUndo.Items.Count - 1
                an = GetEndrevFromStr(lstUndo.Items(i).ToString)
                pn = GetBegrevFromStr(lstUndo.Items(i).ToString)
                testforeco(an)
                ' An undo is allowed only on the newest revision. When opeco is set, the newest
                ' revision must equal the starting revision (pn). Otherwise it must equal the
                ' ending revision (an).
                If IncludeRev Then
                    If opeco Then
                        If GetLatestRevPN(GetPNRoot(an)) <> pn Then
                            MsgBox(
                                "A higher revision than '" & an & "' exists.  Can only undo " & CmpnyECOname &
                                " for latest revision.")
                            frmPDM.Enabled = True
                            frmDocs.Enabled = True
                            Enabled = True
                            Exit Sub
                        End If
                    Else
                        If GetLatestRevPN(GetPNRoot(an)) <> an Then
                            MsgBox(
                                "A higher revision than '" & an & "' exists.  Can only undo " & CmpnyECOname &
                                " for latest revision.")
                            frmPDM.Enabled = True
                            frmDocs.Enabled = True
                            Enabled = True
                            Exit Sub
                        End If
                    End If
                End If
            Next
            response =
                MsgBox(
                    "This action will delete part numbers, BOMs, and documents for: " & undolist & ".  Proceed?",
                    MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo)
            If response = MsgBoxResult.No Then
                frmPDM.Enabled = True
                frmDocs.Enabled = True
                Enabled = True
                Exit Sub
            End If
            For j = 0 To lstUndo.Items.Count - 1
                ' Tags every collected line ALLLEVEL. UndoPNECO later receives this tag as the
                ' line's second tab field.
                lstUndo.Items(j) = lstUndo.Items(j).ToString & TB & "ALLLEVEL"
            Next
        ElseIf ECOType = 4 Then '                 NO LEVEL ECO (of known ECOID)
            ' This mode shows an information message only, with no Yes/No choice. Its end part is
            ' the literal "+update", which is why the final loop skips the IsPN test on it for
            ' ECOType 4.
            MsgBox(
                "This action will undo NOLEVEL " & CmpnyECOname & " without updating BOM or any documents.")
            lstUndo.Items.Add(pn & "~" & revsepform & "+update" & TB & "NOLEVELOPEN")
        ElseIf ECOType = 2 Then '                 for Level 1 ECO
            ' Same newest-revision rule as above, applied once to the form's own part pair.
            If IncludeRev Then
                If opeco Then
                    If GetLatestRevPN(GetPNRoot(an)) <> pn Then
                        MsgBox(
                            "A higher revision than '" & an & "' exists.  Can only undo " & CmpnyECOname &
                            " for latest revision.")
                        frmPDM.Enabled = True
                        frmDocs.Enabled = True
                        Enabled = True
                        Exit Sub
                    End If
                Else
                    If GetLatestRevPN(GetPNRoot(an)) <> an Then
                        MsgBox(
                            "A higher revision than '" & an & "' exists.  Can only undo " & CmpnyECOname &
                            " for latest revision.")
                        frmPDM.Enabled = True
                        frmDocs.Enabled = True
                        Enabled = True
                        Exit Sub
                    End If
                End If
            End If
            ' The prompt depends on IncludeRev. With it set, the part number is deleted as well.
            ' Without it, only the BOM and documents are named, and the part is shown through
            ' DisplayPN2.
            If IncludeRev Then
                response =
                    MsgBox(
                        "This action will delete the part number, BOM, and documents for '" & an & "'.  Continue?",
                        MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo)
            Else
                response =
                    MsgBox(
                        "This action will delete the BOM and documents for '" & DisplayPN2(an) & "'.  Continue?",
                        MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo)
            End If
            If response = MsgBoxResult.No Then
                frmPDM.Enabled = True
                frmDocs.Enabled = True
                Enabled = True
                Exit Sub
            End If
            lstUndo.Items.Add(pn & "~" & revsepform & GetPNRev(an) & TB & "1LEVEL")
        ElseIf ECOType = 8 Then '  for known ECOID
            ' The first line comes from the form's labels and is tagged 2LEVEL. The change list is
            ' copied from index 1 with tag 1LEVEL, so its index 0 is not added a second time.
            lstUndo.Items.Add(pn & "~" & revsepform & GetPNRev(an) & TB & "2LEVEL")
            For i = 1 To lstChgAfcts.Items.Count - 1
                lstUndo.Items.Add(lstChgAfcts.Items(i).ToString & TB & "1LEVEL")
            Next
            For i = 0 To lstUndo.Items.Count - 1
                ' The lines now carry a tag, so only the first tab field is split into its begin
                ' and end parts.
                an = GetEndrevFromStr(GetLineArg(lstUndo.Items(i).ToString, 1))
                pn = GetBegrevFromStr(GetLineArg(lstUndo.Items(i).ToString, 1))
                testforeco(an)
                If IncludeRev Then
                    If opeco Then
                        If GetLatestRevPN(GetPNRoot(an)) <> pn Then
                            MsgBox(
                                "A higher revision than '" & an & "' exists.  Can only undo " & CmpnyECOname &
                                " for latest revision.")
                            frmPDM.Enabled = True
                            frmDocs.Enabled = True
                            Enabled = True
                            Exit Sub
                        End If
                    Else
                        If GetLatestRevPN(GetPNRoot(an)) <> an Then
                            MsgBox(
                                "A higher revision than '" & an & "' exists.  Can only undo " & CmpnyECOname &
                                " for latest revision.")
                            frmPDM.Enabled = True
                            frmDocs.Enabled = True
                            Enabled = True
                            Exit Sub
                        End If
                    End If
                End If
            Next
            undolist = ""
            For i = 0 To lstUndo.Items.Count - 1
                undolist = undolist & GetEndrevFromStr(GetLineArg(lstUndo.Items(i).ToString, 1)) & ", "
            Next
            undolist = VB.Left(undolist, Len(undolist) - 2)
            response =
                MsgBox(
                    "This action will delete part numbers, BOMs, and documents for: " & undolist & ".  Proceed?",
                    MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo)
            If response = MsgBoxResult.No Then
                frmPDM.Enabled = True
                frmDocs.Enabled = True
                Enabled = True
                Exit Sub
            End If
        ElseIf ECOType = 7 Then  'PNSUB undo
            ' In this mode the new-part label has the form "x+>y", and only the text after "+>" is
            ' kept as the end part.
            lstUndo.Items.Add(pn & "~" & revsepform & GetRightOf(an, "+>") & TB & "PNSUB")
            undolist = ""
            ' The parents listed from index 1 onward are shown to the user as the BOMs that will
            ' be modified.
            For i = 1 To lstChgAfcts.Items.Count - 1
                undolist = undolist & GetLineArg(lstChgAfcts.Items(i).ToString, 1) & ", "
            Next
            undolist = VB.Left(undolist, Len(undolist) - 2)
            response = MsgBox("This action will modify BOMs for: " & undolist & ".  Proceed?", _
                MsgBoxStyle.DefaultButton2 + MsgBoxStyle.YesNo)
            If response = MsgBoxResult.No Then
                frmPDM.Enabled = True
                frmDocs.Enabled = True
                Enabled = True
                Exit Sub
            End If
            an = GetRightOf(an, "+>")
            ' In each parent's BOM, the first line whose first field equals the substituted part
            ' is rewritten to use pn. Its second and third fields are kept. Each parent is also
            ' queued as a NOLEVELCLOSED line.
            For i = 1 To lstChgAfcts.Items.Count - 1
                pn1 = lstChgAfcts.Items(i).ToString
                lstUndo.Items.Add(pn1 & "~" & revsepform & pn1 & TB & "NOLEVELCLOSED")
                If BOMexists(pn1) Then
                    LoadBOMfile(pn1, lstFile)
                    For j = 0 To lstFile.Items.Count - 1
                        If GetLineArg(lstFile.Items(j).ToString, 1) = an Then
                            lstFile.Items(j) = pn & TB & GetLineArg(lstFile.Items(j).ToString, 2) & TB & _
                                GetLineArg(lstFile.Items(j).ToString, 3)
                            ' The edited line is copied before the optional sort. After sorting,
                            ' index j may no longer point to it, and the export still needs its
                            ' fields.
                            Dim bomline As String = lstFile.Items(j).ToString
                            If AlwaysSortBOM Then lstFile.Sorted = True
                            WriteBOMFileList(pn1, lstFile, False)
                            ' Sorting is turned off again right after the write, so later
                            ' index-based edits of lstFile keep their order.
                            lstFile.Sorted = False
                            Logevent("EDIT", "BOM", pn1)
                            If EXTDATA Then
                                ' With EXTDATA set, the external copy gets the old component
                                ' removed and the new one added, using the same fields written to
                                ' the BOM.
                                ImpExp.ExportBomPartDel(pn1, an)
                                ImpExp.ExportBomPartAdd(pn1, pn, _
                                    GetLineArg(bomline, 2), GetLineArg(bomline, 3))
                                System.Windows.Forms.Application.DoEvents()
                            End If
                            ' Collects the parents whose BOMs were edited. The Exit For stops
                            ' after the first matching line, so at most one line per parent
                            ' changes.
                            lstExpBOM.Items.Add(pn1)
                            Exit For
                        End If
                    Next
                End If
            Next
            frmUndoECO.Picture1(0).Visible = True
        End If

        frmUndoECO.Show()
        frmUndoECO.SetBounds( _
            (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width - frmUndoECO.Width) \ 2, _
            (System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height - frmUndoECO.Height) \ 2, _
            0, 0, System.Windows.Forms.BoundsSpecified.Location)

        frmUndoECO.Left = 0

        ' Command1 on the progress window stays disabled until every undo line has been processed.
        frmUndoECO.Command1.Enabled = False

        For l = 0 To lstUndo.Items.Count - 1
            an = GetEndrevFromStr(GetLineArg(lstUndo.Items(l).ToString, 1))
            pn = GetBegrevFromStr(GetLineArg(lstUndo.Items(l).ToString, 1))
            ' A line is undone only when both parts pass IsPN. For ECOType 4, the end part only
            ' needs a valid begin part.
            If (ECOType = 4 Or IsPN(an)) And IsPN(pn) Then
                frmUndoECO.Text = "Undo " & CmpnyECOname & " for " & an
                UndoPNECO(pn, an, eventSender.Equals(mnuUnimpl), GetLineArg(lstUndo.Items(l).ToString, 2))
            End If
        Next
        frmUndoECO.Command1.Enabled = True
        System.Windows.Forms.Application.DoEvents()
        frmPDM.Enabled = True
        frmDocs.Enabled = True
        Enabled = True
        ' Clears the search flag and refreshes the My ECOs list if that window is open, so it no
        ' longer shows the undone change.
        searchinprogress = False
        If frmMyECOs.Visible Then frmDocs.mnuMyECOs_Click(Nothing, New System.EventArgs())
        frmDocs.clearbuttons()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        ' This form closes and the progress window takes focus, leaving the results visible to the
        ' user.
        Me.Close()
        frmUndoECO.Activate()
    End Sub

    ''' <summary>
    ''' Pressing F1 on this approval option opens user help. Other keys do nothing.
    ''' </summary>
    Private Sub optAprvl1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles optAprvl1.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' F1 help for the second approval option, the same as the first.
    ''' </summary>
    Private Sub optAprvl2_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles optAprvl2.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' F1 help for the third approval option.
    ''' </summary>
    Private Sub optAprvl3_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles optAprvl3.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' F1 help for the fourth approval option.
    ''' </summary>
    Private Sub optAprvl4_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles optAprvl4.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            LaunchUserHelp()
            Exit Sub
        End If
    End Sub

End Class
