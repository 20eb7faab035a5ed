' Drives part of the ECO form. It records the current ECO in the open-ECO file unless its part
' root is already listed, and rebuilds a display copy of the affected-items list. It fills the
' priority and effect checkboxes from the PriorityClass and EffectOfChange arrays, and swaps
' document files or folders over to a replacement revision. The priority checkbox handlers share
' checkarray, chgmade and PDM1.ECOeditMode: outside edit mode a click is undone from checkarray,
' and inside it the click marks the ECO as changed. TrivECODocReplace first promotes any pending
' "+update" BOM, then passes each matching document slot to ReplaceDoc one at a time. Every method
' except ReplaceDoc runs under On Error Resume Next, so a failing statement is skipped and the
' next one runs.
Option Strict Off
Option Explicit On
Imports System.IO
Partial Friend Class frmECO
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Appends one line for the ECO to DBPath\ECO\OPEN.ECO and refreshes the open list, unless an
    ''' entry with the same part root is already listed. The key is ineco, "~" and revsepform,
    ''' followed by the revision of lblNewPart for ECOType 1, 2 and 8, or by "+update" for every
    ''' other type.
    ''' </summary>
    Private Sub UpdateOpenECO(ByVal ineco As String)
        On Error Resume Next
        Dim i As Integer
        Dim testeco As String
        Dim fulline As String
        Dim desc As String
        If ECOType = 2 Or ECOType = 8 Or ECOType = 1 Then
            testeco = ineco & "~" & revsepform & PDM1.GetPNRev(lblNewPart.Text)
        Else
            testeco = ineco & "~" & revsepform & "+update"
        End If
        ' Type code stored as the last field of the line: 2 gives C, 8 gives +, 1 gives D, 4 gives
        ' T, 7 gives P, and any other type leaves it empty.
        Dim prt As String = ""
        If ECOType = 2 Then
            prt = "C"
        ElseIf ECOType = 8 Then
            prt = "+"
        ElseIf ECOType = 1 Then
            prt = "D"
        ElseIf ECOType = 4 Then
            prt = "T"
        ElseIf ECOType = 7 Then
            prt = "P"
        End If
        ' Duplicate guard: the new key and each listed entry are trimmed, cut down to their
        ' beginning revision and then to the part root, so a second ECO on the same root writes
        ' nothing, whatever revisions the two carry.
        For i = 0 To frmNull.lstOpenECOs.Items.Count - 1
            If PDM1.GetPNRoot(PDM1.GetBegrevFromStr(Trim(testeco))) = PDM1.GetPNRoot(PDM1.GetBegrevFromStr(Trim(frmNull.lstOpenECOs.Items.Item(i).ToString))) Then
                Exit Sub
            End If
        Next
        fulline = DBPath & "ECO\OPEN.ECO"
        ' Line layout is a leading space, the key, PDM1.TB, the new description, PDM1.TB and the
        ' type code; for ECOType 4 with description "Bracket" the line is " " & ineco & "~" &
        ' revsepform & "+update" & TB & "Bracket" & TB & "T".
        desc = " " & testeco & PDM1.TB & Me.txtNewDesc.Text & PDM1.TB & prt
        PDM1.WriteFileLine(fulline, desc, True)
        ' DoEvents lets pending window messages run before PDM1.UpdateOpenECOList is called.
        System.Windows.Forms.Application.DoEvents()
        PDM1.UpdateOpenECOList()
    End Sub
    ''' <summary>
    ''' F1 always opens help. Any other key only recolours Label18 while PDM1.ECOeditMode is on:
    ''' green (OLE &amp;H8000&amp;) when a description is present and red (&amp;HFF&amp;) when it is
    ''' blank.
    ''' </summary>
    Private Sub txtNewDesc_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtNewDesc.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            PDM1.LaunchUserHelp()
        Else
            If Not PDM1.ECOeditMode Then Exit Sub
            ' The text is trimmed before the comparison, so text of only spaces counts as empty and
            ' turns the label red.
            If Trim(Me.txtNewDesc.Text) <> "" Then
                Me.Label18.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000&)
            Else
                Me.Label18.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sets PDM1.HelpID to the description topic while the pointer is over the box.
    ''' </summary>
    Private Sub txtNewDesc_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtNewDesc.MouseEnter
        On Error Resume Next
        PDM1.HelpID = "NewDescription"
    End Sub
    ''' <summary>
    ''' ECOType 4 always blanks the disposition label. Otherwise an old part with an empty root
    ''' leaves the label as it was, and any other part shows PDM1.DisplayPN2 of it.
    ''' </summary>
    Private Sub SetDispositionLabel()
        On Error Resume Next
        If ECOType = 4 Then
            Me.lblDisp.Text = ""
            Exit Sub
        End If
        If PDM1.GetPNRoot(Me.lblOldPart.Text) = "" Then Exit Sub
        Me.lblDisp.Text = PDM1.DisplayPN2(Me.lblOldPart.Text)
    End Sub
    ''' <summary>
    ''' Rebuilds lstChgAfctsB from lstChgAfcts, and is skipped entirely when IncludeRev is set. Each
    ''' entry keeps its indentation: j is where the trimmed text starts inside the raw entry, so j -
    ''' 1 is the count of leading spaces; "   ABC" gives j = 4 and three spaces. Entries of no
    ''' recognised form are left out.
    ''' </summary>
    Private Sub UpdatelstChgAfctsB()
        On Error Resume Next
        If IncludeRev Then Exit Sub
        lstChgAfctsB.Items.Clear()
        Dim i, j As Integer
        Dim affecteda As String, newone As String
        Dim thentry As String
        Dim firstpart As String
        For i = 0 To lstChgAfcts.Items.Count - 1
            thentry = Trim(Me.lstChgAfcts.Items.Item(i).ToString)
            j = InStr(lstChgAfcts.Items.Item(i).ToString, thentry)
            ' Keyword lines are copied trimmed, so they lose their indentation.
            If Strings.Left(thentry, 6) = "1LEVEL" Or Strings.Left(thentry, 6) = "2LEVEL" _
                   Or Strings.Left(thentry, 6) = "NOLEVE" Or Strings.Left(thentry, 5) = "PNSUB" _
                   Or Strings.Left(thentry, 5) = "OBSOL" Or Strings.Left(thentry, 5) = "ACTIV" _
                    Or Strings.Left(thentry, 5) = "INACT" Then
                lstChgAfctsB.Items.Add(thentry)
            ElseIf InStr(thentry, "~") > 0 Then
                affecteda = Trim(PDM1.GetLeftOf(thentry, "~"))
                newone = PDM1.GetPNRoot(affecteda) & Trim(PDM1.GetRightOf(thentry, "~"))
                firstpart = PDM1.GetLeftOf(thentry, affecteda)
                lstChgAfctsB.Items.Add(firstpart & New String(" "c, j - 1) & PDM1.DisplayPN2(affecteda) _
                                & " > " & PDM1.GetPNRev(newone))
            ElseIf PDM1.IsPN(thentry) Then
                ' Bare part numbers show their full display form for ECOType 1 and only the root
                ' otherwise.
                If PDM1.ECOType = 1 Then
                    lstChgAfctsB.Items.Add(New String(" "c, j - 1) & PDM1.DisplayPN2(thentry))
                Else
                    lstChgAfctsB.Items.Add(New String(" "c, j - 1) & PDM1.GetPNRoot(thentry))
                End If
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Passes the two fixed values to AddToCategory.
    ''' </summary>
    Private Sub Button1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button1.Click
        On Error Resume Next
        Me.AddToCategory("FA7016R2", "FA7016R3")
    End Sub
    ''' <summary>
    ''' Hides all fourteen checkboxes (Check3D6 to Check3D19), then reveals one per configured
    ''' entry. Priority entries 0 to 6 fill Check3D11, 12, 13, 16, 17, 18 and 19 in that order;
    ''' effect entries fill Check3D6 to 10, then 15, then 14. Each loop stops at the first empty
    ''' entry, so entries after a gap are never shown.
    ''' </summary>
    Public Sub SetupECOframes()
        On Error Resume Next
        Check3D6.Visible = False
        Check3D7.Visible = False
        Check3D8.Visible = False
        Check3D9.Visible = False
        Check3D10.Visible = False
        Check3D11.Visible = False
        Check3D12.Visible = False
        Check3D13.Visible = False
        Check3D14.Visible = False
        Check3D15.Visible = False
        Check3D16.Visible = False
        Check3D17.Visible = False
        Check3D18.Visible = False
        Check3D19.Visible = False
        Dim i As Integer
        For i = 0 To 6
            If PriorityClass(i) = "" Then Exit For
            If i = 0 Then
                Check3D11.Text = PriorityClass(i)
                Check3D11.Visible = True
            ElseIf i = 1 Then
                Check3D12.Text = PriorityClass(i)
                Check3D12.Visible = True
            ElseIf i = 2 Then
                Check3D13.Text = PriorityClass(i)
                Check3D13.Visible = True
            ElseIf i = 3 Then
                Check3D16.Text = PriorityClass(i)
                Check3D16.Visible = True
            ElseIf i = 4 Then
                Check3D17.Text = PriorityClass(i)
                Check3D17.Visible = True
            ElseIf i = 5 Then
                Check3D18.Text = PriorityClass(i)
                Check3D18.Visible = True
            ElseIf i = 6 Then
                Check3D19.Text = PriorityClass(i)
                Check3D19.Visible = True
            End If
        Next i
        ' i is 0 here only when entry 0 was empty, and then the whole frame is hidden; with all
        ' seven filled the loop leaves i at 7. For example {"A", "B", ""} shows Check3D11 and
        ' Check3D12, exits with i = 2 and keeps Frame3 visible.
        If i = 0 Then
            Me.Frame3.Visible = False
            Me.Frame3.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000&)
        End If
        For i = 0 To 6
            If EffectOfChange(i) = "" Then Exit For
            If i = 0 Then
                Check3D6.Text = EffectOfChange(i)
                Check3D6.Visible = True
            ElseIf i = 1 Then
                Check3D7.Text = EffectOfChange(i)
                Check3D7.Visible = True
            ElseIf i = 2 Then
                Check3D8.Text = EffectOfChange(i)
                Check3D8.Visible = True
            ElseIf i = 3 Then
                Check3D9.Text = EffectOfChange(i)
                Check3D9.Visible = True
            ElseIf i = 4 Then
                Check3D10.Text = EffectOfChange(i)
                Check3D10.Visible = True
            ElseIf i = 5 Then
                Check3D15.Text = EffectOfChange(i)
                Check3D15.Visible = True
            ElseIf i = 6 Then
                Check3D14.Text = EffectOfChange(i)
                Check3D14.Visible = True
            End If
        Next i
        ' Same test for the effect entries, hiding Frame1.
        If i = 0 Then
            Me.Frame1.Visible = False
            Me.Frame1.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000&)
        End If
    End Sub
    ''' <summary>
    ''' F1 on any of Check3D16 to Check3D19 opens help through PDM1.LaunchUserHelp; other keys do
    ''' nothing.
    ''' </summary>
    Private Sub Check3D16_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check3D16.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            PDM1.LaunchUserHelp()
        End If
    End Sub
    Private Sub Check3D17_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check3D17.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            PDM1.LaunchUserHelp()
        End If
    End Sub
    Private Sub Check3D18_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check3D18.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            PDM1.LaunchUserHelp()
        End If
    End Sub
    Private Sub Check3D19_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check3D19.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        If KeyCode = System.Windows.Forms.Keys.F1 Then
            PDM1.LaunchUserHelp()
        End If
    End Sub
    ''' <summary>
    ''' Pointing at any of the priority boxes 16 to 19 sets the help key to PriorityClass.
    ''' </summary>
    Private Sub Check3D16_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check3D16.MouseEnter
        On Error Resume Next
        PDM1.HelpID = "PriorityClass"
    End Sub
    Private Sub Check3D17_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check3D17.MouseEnter
        On Error Resume Next
        PDM1.HelpID = "PriorityClass"
    End Sub
    Private Sub Check3D18_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check3D18.MouseEnter
        On Error Resume Next
        PDM1.HelpID = "PriorityClass"
    End Sub
    Private Sub Check3D19_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check3D19.MouseEnter
        On Error Resume Next
        PDM1.HelpID = "PriorityClass"
    End Sub
    ''' <summary>
    ''' Outside edit mode the box is put back to its stored state in checkarray; indices 26 to 29
    ''' belong to Check3D16 to Check3D19.
    ''' </summary>
    Private Sub Check3D16_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check3D16.MouseUp
        On Error Resume Next
        If Not PDM1.ECOeditMode Then
            Check3D16.CheckState = checkarray(26)
            Exit Sub
        End If
        ' In edit mode any click sets chgmade and relabels the save menu.
        chgmade = True
        Me.mnuSave.Text = "Save and &Exit"
        ' When Check3D13 is ticked, every other priority box and Check3D13 itself are cleared,
        ' leaving Check3D16 in whatever state the click gave it.
        If Check3D13.CheckState = 1 Then
            Check3D11.CheckState = 0
            Check3D12.CheckState = 0
            Check3D13.CheckState = 0
            Check3D17.CheckState = 0
            Check3D18.CheckState = 0
            Check3D19.CheckState = 0
        End If
        ' The frame caption turns red (&HFF&) when the sum of all seven states is 0, meaning
        ' nothing is ticked, and green (&H8000&) otherwise.
        If Check3D11.CheckState + Check3D12.CheckState + Check3D13.CheckState + Check3D16.CheckState + Check3D17.CheckState + Check3D18.CheckState + Check3D19.CheckState = 0 Then
            Frame3.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
        Else
            Frame3.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000&)
        End If
    End Sub
    Private Sub Check3D17_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check3D17.MouseUp
        On Error Resume Next
        If Not PDM1.ECOeditMode Then
            Check3D17.CheckState = checkarray(27)
            Exit Sub
        End If
        chgmade = True
        Me.mnuSave.Text = "Save and &Exit"
        ' Here the colour comes from the states before the Check3D13 step below runs, the reverse
        ' of the order in Check3D16_MouseUp.
        If Check3D11.CheckState + Check3D12.CheckState + Check3D13.CheckState + Check3D16.CheckState + Check3D17.CheckState + Check3D18.CheckState + Check3D19.CheckState = 0 Then
            Frame3.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
        Else
            Frame3.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000&)
        End If
        ' Same exclusive rule as for Check3D16: a ticked Check3D13 clears itself and every other
        ' box except the clicked one.
        If Check3D13.CheckState = 1 Then
            Check3D11.CheckState = 0
            Check3D12.CheckState = 0
            Check3D16.CheckState = 0
            Check3D13.CheckState = 0
            Check3D18.CheckState = 0
            Check3D19.CheckState = 0
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as Check3D17_MouseUp, restoring from checkarray(28) outside edit mode.
    ''' </summary>
    Private Sub Check3D18_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check3D18.MouseUp
        On Error Resume Next
        If Not PDM1.ECOeditMode Then
            Check3D18.CheckState = checkarray(28)
            Exit Sub
        End If
        chgmade = True
        Me.mnuSave.Text = "Save and &Exit"
        If Check3D11.CheckState + Check3D12.CheckState + Check3D13.CheckState + Check3D16.CheckState + Check3D17.CheckState + Check3D18.CheckState + Check3D19.CheckState = 0 Then
            Frame3.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
        Else
            Frame3.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000&)
        End If
        If Check3D13.CheckState = 1 Then
            Check3D11.CheckState = 0
            Check3D12.CheckState = 0
            Check3D16.CheckState = 0
            Check3D17.CheckState = 0
            Check3D13.CheckState = 0
            Check3D19.CheckState = 0
        End If
    End Sub
    ''' <summary>
    ''' Same pattern again, restoring from checkarray(29) outside edit mode.
    ''' </summary>
    Private Sub Check3D19_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check3D19.MouseUp
        On Error Resume Next
        If Not PDM1.ECOeditMode Then
            Check3D19.CheckState = checkarray(29)
            Exit Sub
        End If
        chgmade = True
        Me.mnuSave.Text = "Save and &Exit"
        If Check3D11.CheckState + Check3D12.CheckState + Check3D13.CheckState + Check3D16.CheckState + Check3D17.CheckState + Check3D18.CheckState + Check3D19.CheckState = 0 Then
            Frame3.ForeColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
        Else
            Frame3.ForeColor = System.Drawing.ColorTranslator.FromOle(&H8000&)
        End If
        If Check3D13.CheckState = 1 Then
            Check3D11.CheckState = 0
            Check3D12.CheckState = 0
            Check3D16.CheckState = 0
            Check3D17.CheckState = 0
            Check3D18.CheckState = 0
            Check3D13.CheckState = 0
        End If
    End Sub
    ''' <summary>
    ''' The save button reuses the menu commit handler, then clears the chgmade flag that the edit
    ''' handlers set.
    ''' </summary>
    Private Sub Button2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSaveECO.Click
        On Error Resume Next
        mnuCommit_Click(Me.cmdSaveECO, New System.EventArgs())
        chgmade = False
    End Sub
    ''' <summary>
    ''' Promotes a pending update BOM for origrev and reloads it into ListBOM, exporting it when
    ''' EXTDATA is set. It then replaces origrev by replrev in each document entry of kind A or B.
    ''' For entry i, slot 0 is used when it holds both revisions. Slot 1 is used only when it is
    ''' filled (doc(i, 1, 2) not empty), slot 0 holds neither revision and slot 1 holds both.
    ''' </summary>
    Public Sub TrivECODocReplace(ByVal origrev As String, ByVal replrev As String)
        On Error Resume Next
        Dim i As Integer
        Dim applevel As String
        Dim doclevel As String
        ' Only go to the disk if the file is already written and has not been reset
        applevel = DBPath & "boms\" & PDM1.ConverToDocPN(origrev) & "+update" & ".BOM"
        doclevel = DBPath & "boms\" & PDM1.ConverToDocPN(origrev) & ".BOM"
        If File.Exists(applevel) Then
            PDM1.CpyFileOverwrite(applevel, doclevel, False)
            ' If reading either file throws, On Error Resume Next skips this assignment and copied
            ' stays False, so the update BOM is kept.
            Dim copied As Boolean = File.ReadAllBytes(doclevel).SequenceEqual(File.ReadAllBytes(applevel))
            ' The "+update" BOM is deleted only when the document BOM matches it after the copy, so
            ' a failed copy keeps the pending update.
            If copied And File.Exists(doclevel) And File.Exists(applevel) Then  ' If the copy succeeds then kill the old file
                File.Delete(applevel)
            End If
            ' The reload runs whether or not the copy matched.
            LoadBOMfile(origrev, ListBOM)
            If EXTDATA Then
                ExportEntireBOM(origrev, ListBOM)
            End If
        End If
        For i = 0 To PDM1.NumberOfDocuments - 1
            If doc(i, 0, 0) = "A" Or doc(i, 0, 0) = "B" Then
                If PDM1.scandoc(i, 0, origrev) And PDM1.scandoc(i, 0, replrev) Then
                    ReplaceDoc(origrev, replrev, i, 0)
                ElseIf doc(i, 1, 2) <> "" Then
                    If Not PDM1.scandoc(i, 0, origrev) And Not PDM1.scandoc(i, 0, replrev) And PDM1.scandoc(i, 1, origrev) And PDM1.scandoc(i, 1, replrev) Then
                        ReplaceDoc(origrev, replrev, i, 1)
                    End If
                End If
            End If
        Next i
    End Sub
    ''' <summary>
    ''' Swaps the stored document of slot appid in entry apind from origrev to replrev. Folder kinds
    ''' (RPNdir, FPNdir) are renamed; any other kind is a file replaced in three checked steps: back
    ''' up, delete, copy in. There is no error handler here, so an exception leaves the method at
    ''' that statement and goes to the caller's handler.
    ''' </summary>
    Public Sub ReplaceDoc(ByVal origrev As String, ByVal replrev As String, ByVal apind As Integer, ByVal appid As Integer)
        Dim oldfilename As String
        oldfilename = PDM1.getanytarget(apind, appid, origrev)
        Dim orgextension As String
        Dim temporigfilename As String
        Dim updatedfilename As String
        Dim updatedoc As String
        ' Drop one trailing backslash so the path ends with its name; the folder branch appends a
        ' suffix straight onto oldfilename.
        If Mid(oldfilename, Len(oldfilename), 1) = "\" Then oldfilename = Mid(oldfilename, 1, Len(oldfilename) - 1)
        orgextension = targetextension
        updatedfilename = PDM1.getanytarget(apind, appid, replrev)
        If Mid(updatedfilename, Len(updatedfilename), 1) = "\" Then updatedfilename = Mid(updatedfilename, 1, Len(updatedfilename) - 1)
        If doc(apind, appid, 4) = "RPNdir" Or doc(apind, appid, 4) = "FPNdir" Then
            ' Both folders must exist, and when flag 17 of slot 0 is "1" both permission changes
            ' must succeed; otherwise nothing is renamed.
            If Not IO.Directory.Exists(oldfilename) Or Not IO.Directory.Exists(updatedfilename) Then Exit Sub
            If doc(apind, 0, 17) = "1" Then
                If Not PDM1.SetFolderPermissionsShell(oldfilename, False) Then Exit Sub
                If Not PDM1.SetFolderPermissionsShell(updatedfilename, False) Then Exit Sub
            End If
            ' The suffix is "-" plus the seconds since the Unix epoch in UTC, fraction included,
            ' so each run gives the old folder a fresh name.
            updatedoc = "-" & ((Date.UtcNow - New Date(1970, 1, 1, 0, 0, 0)).TotalSeconds)
            My.Computer.FileSystem.RenameDirectory(oldfilename, getfilefrompath(oldfilename) & updatedoc)
            ' The replacement folder takes the original name only after the original is confirmed
            ' under its suffixed name; the old folder stays beside it and is not deleted.
            If IO.Directory.Exists(oldfilename & updatedoc) Then My.Computer.FileSystem.RenameDirectory(updatedfilename, getfilefrompath(oldfilename))
        Else
' File case. Each step is checked by whether the file exists afterwards, and on failure the user
' may retry that step through GoTo. Answering No leaves the original untouched, except at the last
' step, where No restores it from the backup.
redopdf:
            Dim newscroll As Boolean = False
            ' The backup name is a temp file name plus targetextension. Any stale file there is
            ' deleted first, so the existence check below reflects this copy.
            temporigfilename = GetTempFilename(newscroll) & orgextension
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
            If IO.File.Exists(temporigfilename) Then PDM1.DeleteFile(temporigfilename, False)
            System.Windows.Forms.Application.DoEvents()
            FileCopy(oldfilename, temporigfilename)
            Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
            System.Windows.Forms.Application.DoEvents()
            If Not IO.File.Exists(temporigfilename) Then
                If MsgBox("In the process of updating '" & doc(apind, appid, 1) & "' document, could not create a backup copy of the original to: '" & temporigfilename & "'.  Try again?  (NO leave the original document intact).", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then GoTo redopdf
            Else
redoreplace:
                Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
                ' The original is deleted only once the backup exists.
                PDM1.DeleteFile(oldfilename, False)
                Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                System.Windows.Forms.Application.DoEvents()
                If IO.File.Exists(oldfilename) Then
                    If MsgBox("In the process of replacing original '" & doc(apind, appid, 1) & "' document with updated version, " & Me.ProductName & " could not delete the original.  Suggest closing any application that may have the document open.  Try deletion of original again?  (NO to leave the original document intact).", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then GoTo redoreplace
                Else
redoreadd:
                    Windows.Forms.Cursor.Current = Windows.Forms.Cursors.WaitCursor
                    FileCopy(updatedfilename, oldfilename)
                    Windows.Forms.Cursor.Current = Windows.Forms.Cursors.Default
                    System.Windows.Forms.Application.DoEvents()
                    If Not IO.File.Exists(oldfilename) Then
                        If MsgBox("In the process of replacing original '" & doc(apind, appid, 1) & "' document with updated version, " & Me.ProductName & " could not write to the original filename.  Suggest closing any application that may have the document open.  Try update of original again?  (NO to leave the original document intact).", MsgBoxStyle.YesNo) = MsgBoxResult.Yes Then
                            GoTo redoreadd
                        Else
                            ' Restores the original from the backup when the user gives up on
                            ' writing the update.
                            FileCopy(temporigfilename, oldfilename)
                            System.Windows.Forms.Application.DoEvents()
                        End If
                    Else
                        ' After a successful copy the replacement file is removed, so its content
                        ' remains only under the original name; the backup file is not removed
                        ' here.
                        PDM1.DeleteFile(updatedfilename, False)
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The output menu items act as a radio group: the chosen one is checked and the other two
    ''' cleared. Alt+R is then sent through SendKeys to the active window, which fires whatever
    ''' control or menu has R as its access key.
    ''' </summary>
    Private Sub mnuToPrinter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuToPrinter.Click
        On Error Resume Next
        mnuToPrinter.Checked = True
        mnuToScreen.Checked = False
        mnuToFile.Checked = False
        System.Windows.Forms.SendKeys.Send("%r")
    End Sub
    Private Sub mnuToScreen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuToScreen.Click
        On Error Resume Next
        mnuToPrinter.Checked = False
        mnuToScreen.Checked = True
        mnuToFile.Checked = False
        System.Windows.Forms.SendKeys.Send("%r")
    End Sub
    Private Sub mnuToFile_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuToFile.Click
        On Error Resume Next
        mnuToPrinter.Checked = False
        mnuToScreen.Checked = False
        mnuToFile.Checked = True
        System.Windows.Forms.SendKeys.Send("%r")
    End Sub
End Class
