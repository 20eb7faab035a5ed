Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmConfig
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies part, BOM, change-order, approval, compliance and assignment files into folders under
    ''' LocalDataPath, renamed or rewritten to the standard part-number scheme. The source files
    ''' under DBPath are only read, never written.
    ''' </summary>
    Public Sub mnuSpecial_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuSpecial.Click
        ' With On Error Resume Next, any failing step is skipped and the run carries on. A missing
        ' source folder, an unreadable file or a failed copy just leaves that output out, with no
        ' message.
        On Error Resume Next
        Dim VL, L As Integer
        Dim P As String
        Dim Pdump As String
        Dim Pdumpgraph As String
        Dim F As MsgBoxResult
        Dim TL As String
        Dim PN As String
        Dim Rev As String

        ' Answering No leaves everything untouched. Nothing is created before this point.
        F = MsgBox("This utility converts parts, boms, assignments, compliances, " & CmpnyECOname & "s and approval files to a standardized file name convention.  Converted files are put in " & Me.ProductName & " local path.  Continue?", MsgBoxStyle.YesNo)
        If F = MsgBoxResult.No Then Exit Sub
        ' The wait cursor is put back only at the end of the method. Because errors resume, that
        ' end is still reached after a failure.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        'Create eco dir
        My.Computer.FileSystem.CreateDirectory(LocalDataPath & "ecoconvert")

        'eco files
        For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
        DBPath & "ECO" & "\", _
        FileIO.SearchOption.SearchTopLevelOnly, "*.ECO")
            ' The path is uppercased, so the copied name is built from the uppercased file name.
            P = UCase(foundFile)
            Pdump = getfilefrompath(P)
            Pdumpgraph = GetFileWithoutExtension(Pdump)
            ' A change-order file named OPEN, in any case, is not copied.
            If Not (UCase(Pdumpgraph) = "OPEN") Then
                ' The target name is ConverToDocPN of the old base name plus ".ECO". Two source
                ' names that convert to the same standard name write to one target path.
                FileCopy(P, LocalDataPath & "ecoconvert\" & ConverToDocPN(Pdumpgraph) & ".ECO")
            End If
            ' DoEvents lets the form repaint while a long folder of files is copied one by one.
            System.Windows.Forms.Application.DoEvents()
        Next

        'Create aprvls dir
        My.Computer.FileSystem.CreateDirectory(LocalDataPath & "ecoconvert\aprvls")

        'ap files
        For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
        DBPath & "ECO\APRVLS\", _
        FileIO.SearchOption.SearchTopLevelOnly, "*.APR")
            ' Unlike the change-order loop, the approval path is not uppercased, so the case of
            ' the name passed to ConverToDocPN is kept as found.
            P = foundFile
            Pdump = getfilefrompath(P)
            Pdumpgraph = GetFileWithoutExtension(Pdump)
            FileCopy(P, LocalDataPath & "ecoconvert\aprvls\" & ConverToDocPN(Pdumpgraph) & ".APR")
            System.Windows.Forms.Application.DoEvents()
        Next

        'Create compliance dir
        My.Computer.FileSystem.CreateDirectory(LocalDataPath & "complianceconvert")
        'Compliance files
        For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
        DBPath & "parts\Compliances\", _
        FileIO.SearchOption.SearchTopLevelOnly, "*.DAT")
            P = foundFile
            Pdump = getfilefrompath(P)
            Pdumpgraph = GetFileWithoutExtension(Pdump)
            FileCopy(P, LocalDataPath & "complianceconvert\" & ConverToDocPN(Pdumpgraph) & ".DAT")
            System.Windows.Forms.Application.DoEvents()
        Next


        'Create assign dir
        My.Computer.FileSystem.CreateDirectory(LocalDataPath & "assignconvert")
        'Assignment files
        For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
        DBPath & "CONFIG\Assignments\", _
        FileIO.SearchOption.SearchTopLevelOnly, "*.DAT")
            P = foundFile
            Pdump = getfilefrompath(P)
            Pdumpgraph = GetFileWithoutExtension(Pdump)
            FileCopy(P, LocalDataPath & "assignconvert\" & ConverToDocPN(Pdumpgraph) & ".DAT")
            System.Windows.Forms.Application.DoEvents()
        Next
        'Create boms dir
        My.Computer.FileSystem.CreateDirectory(LocalDataPath & "bomconvert")
        'boms
        For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
        DBPath & "boms\", _
        FileIO.SearchOption.SearchTopLevelOnly, "*.BOM")
            ' The BOM is not copied. Each line is rewritten and a new file is written, so only the
            ' first field of each line changes. The path is read as it is (the boms folder name is
            ' lower case and file names are case-sensitive on Mono); getfilefrompath upper-cases.
            P = foundFile
            Pdump = getfilefrompath(P)
            Pdumpgraph = GetFileWithoutExtension(Pdump)
            ' frmNull.lstFile serves as the working buffer for one BOM at a time. Its lines are
            ' edited in place and then written out from it.
            LoadfiletoList(P, frmNull.lstFile)
            'loop through, getting pns and changing to new std
            'then write new line back into list and write file back out
            For L = 0 To frmNull.lstFile.Items.Count - 1
                P = frmNull.lstFile.Items.Item(L).ToString
                ' The part number is the text before the first TB. A line with no TB holds no part
                ' number and is kept as it is.
                If InStr(P, TB) = 0 Then Continue For
                PN = Microsoft.VisualBasic.Left(P, InStr(P, TB) - 1)
                ' This keeps what follows the first TB. With a one-character TB, "AB" & TB & "CDE"
                ' has length 6 and TB at 3, so Right takes 3 characters, "CDE".
                P = Microsoft.VisualBasic.Right(P, Len(P) - InStr(P, TB))
                ' Only the first field is converted. The rest of the line is put back unchanged
                ' after one TB.
                SetItemString(frmNull.lstFile, L, ConverToDocPN(PN) & TB & P)
            Next L
            'write to file
            WriteFileList(LocalDataPath & "bomconvert\" & ConverToDocPN(Pdumpgraph) & ".BOM", frmNull.lstFile, False)
            System.Windows.Forms.Application.DoEvents()
        Next  'foundfile

        'Create pn dir
        My.Computer.FileSystem.CreateDirectory(LocalDataPath & "pnconvert")
        'convert pns list
        LoadfiletoList(DBPath & "parts\rennenia.PRF", frmNull.lstFileSorted)
        ' Each line of rennenia.PRF names one part file. The text before its first TB is both that
        ' file's base name and the new prefix for every part number in it.
        For VL = 0 To frmNull.lstFileSorted.Items.Count - 1
            TL = frmNull.lstFileSorted.Items.Item(VL).ToString
            ' TL is trimmed to the text before the first TB, so any columns after it in the PRF
            ' line are ignored.
            TL = Microsoft.VisualBasic.Left(TL, InStr(TL, TB) - 1)
            'load part file
            LoadfiletoList(DBPath & "parts\" & TL & ".DAT", frmNull.lstFile)
            ' frmNull.lstFile is reused here for each part file in turn, so it must hold only the
            ' current file's lines before the inner loop runs.
            System.Windows.Forms.Application.DoEvents()
            'loop through, getting pns and changing to new std
            'then write new line back into list and write file back out
            For L = 0 To frmNull.lstFile.Items.Count - 1
                P = frmNull.lstFile.Items.Item(L).ToString
                ' Split on the first TB: PN is the leading field and P is the rest of the line,
                ' which is written back unchanged.
                PN = GetLeftOf(P, TB)
                P = GetRightOf(P, TB)
                'dissect pn to get rev
                Rev = GetPNRev(PN)
                PN = GetPNRoot(PN)
                'chop off old pfix
                PN = Microsoft.VisualBasic.Right(PN, Len(PN) - prfxcharlen)
                'IF REV IS BLANK THEN DONT PUT IN REV SEP
                If Not (Rev = "") Then
                    ' Result is TL, StdPrfxSepChar, the shortened root, StdRevSepChar and Rev,
                    ' then TB and the rest of the line.
                    SetItemString(frmNull.lstFile, L, TL & StdPrfxSepChar & PN & StdRevSepChar & Rev & TB & P)
                Else
                    ' With a blank revision no revision separator is written, so the new number
                    ' ends at the root.
                    SetItemString(frmNull.lstFile, L, TL & StdPrfxSepChar & PN & TB & P)
                End If

                System.Windows.Forms.Application.DoEvents()
            Next L
            'write to file
            WriteFileList(LocalDataPath & "pnconvert\" & TL & ".DAT", frmNull.lstFile, False)

        Next VL

        ' Restores the cursor set at the start. An early Exit Sub before this line would leave the
        ' wait cursor showing.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    Public Sub mnuTOC_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles mnuTOC.Click
        On Error Resume Next
        ' HelpID is cleared before the call, so no topic id set elsewhere is still in place when
        ' help opens.
        HelpID = ""
        Call LaunchAdminHelp()
    End Sub

    ''' <summary>
    ''' The exit button is a check-style control. A click checks it, and this handler unchecks it at
    ''' once and returns. Unchecking raises this event again, and that second pass, with the box
    ''' unchecked, runs the exit logic below.
    ''' </summary>
    Private Sub cmdExit_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.CheckStateChanged
        On Error Resume Next
        Dim F As MsgBoxResult

        If cmdExit.CheckState = System.Windows.Forms.CheckState.Checked Then
            cmdExit.CheckState = System.Windows.Forms.CheckState.Unchecked
            Exit Sub
        End If

        ' The form closes normally only when checkmincfgs passes.
        If checkmincfgs() Then
            Me.Close()
        Else
            F = MsgBox("PDM not configured yet.  Exit anyway?", MsgBoxStyle.YesNo)
            ' End stops the whole application at once. Other forms do not get their normal closing
            ' handlers.
            If F = MsgBoxResult.Yes Then
                End
            Else
                MsgBox(configmsg)
                ' Shows the tab that needs configuring, then calls the tab click handler with a
                ' left click at 0,0 so it runs as if the user had clicked.
                TabStrip1.SelectedIndex = configID
                TabStrip1_MouseClick(TabStrip1, New System.Windows.Forms.MouseEventArgs(System.Windows.Forms.MouseButtons.Left, 1, 0, 0, 0))
            End If
        End If
    End Sub
    ''' <summary>
    ''' Enables the view buttons for the three fixed logs and lists every other .DAT file in the
    ''' logs folder with its modified date.
    ''' </summary>
    Public Sub LoadLogs()
        On Error Resume Next

        Dim file As String
        Dim Item As String

        ' Cleared first so a reload does not add the same files twice.
        lstLog.Items.Clear()
        If Not (System.IO.File.Exists(DBPath & "CONFIG\logs\log.DAT")) Then
            ' Each fixed log drives a pair of buttons: log.DAT 0 and 4, xfr.DAT 2 and 6, usr.DAT 3
            ' and 7. Buttons 1 and 5 are not touched here.
            cmdViewLog(0).Enabled = False
            cmdViewLog(4).Enabled = False
        Else
            cmdViewLog(0).Enabled = True
            cmdViewLog(4).Enabled = True
        End If

        If Not (System.IO.File.Exists(DBPath & "CONFIG\logs\xfr.DAT")) Then
            cmdViewLog(2).Enabled = False
            cmdViewLog(6).Enabled = False
        Else
            cmdViewLog(2).Enabled = True
            cmdViewLog(6).Enabled = True
        End If

        If Not (System.IO.File.Exists(DBPath & "CONFIG\logs\usr.DAT")) Then
            cmdViewLog(3).Enabled = False
            cmdViewLog(7).Enabled = False
        Else
            cmdViewLog(3).Enabled = True
            cmdViewLog(7).Enabled = True
        End If
        For Each foundFile As String In My.Computer.FileSystem.GetFiles( _
        DBPath & "CONFIG\logs\", _
        FileIO.SearchOption.SearchTopLevelOnly, "*.DAT")
            Item = foundFile.ToString
            ' Both sides are uppercased, so the fixed log names are excluded in any case.
            file = UCase(getfilefrompath(Item))

            If Not (file = UCase("log.DAT")) And Not (file = UCase("xfr.DAT")) And Not (file = UCase("usr.DAT")) Then
                ' The list entry is the uppercased name, TB, then the date. The file is looked up
                ' again by that uppercased name, so archives are made with upper-case names.
                lstLog.Items.Add(file & TB & GetFileDateModified(DBPath & "CONFIG\logs\" & file))
            End If


        Next
    End Sub
    'UPGRADE_WARNING: Event txtAExt1.KeyPress may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub txtAExt1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtAExt1.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        On Error Resume Next
        ' The key is uppercased before the check, so filenamechars is indexed by uppercase codes
        ' and the box receives uppercase text.
        KeyAscii = Asc(UCase(Chr(KeyAscii)))
        ' filenamechars is indexed by character code. A false entry marks the key as not allowed.
        If Not CBool(filenamechars(KeyAscii)) Then
            KeyAscii = 0
        End If
        ' A refused key is turned into character 0 and then marked Handled, so nothing is
        ' inserted.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    'UPGRADE_WARNING: Event txtAExt2.KeyPress may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub txtAExt2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtAExt2.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        On Error Resume Next
        KeyAscii = Asc(UCase(Chr(KeyAscii)))
        If Not CBool(filenamechars(KeyAscii)) Then
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    'UPGRADE_WARNING: Event txtAExt3.KeyPress may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub txtAExt3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtAExt3.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        On Error Resume Next
        KeyAscii = Asc(UCase(Chr(KeyAscii)))
        If Not CBool(filenamechars(KeyAscii)) Then
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    'UPGRADE_WARNING: Event txtAPath.KeyPress may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub txtAPath_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtAPath.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        On Error Resume Next
        KeyAscii = Asc(UCase(Chr(KeyAscii)))
        ' This path box is checked against dirnamechars, not filenamechars.
        If Not CBool(dirnamechars(KeyAscii)) Then
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    'UPGRADE_WARNING: Event txtBExt1.KeyPress may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub txtBExt1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtBExt1.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        On Error Resume Next
        KeyAscii = Asc(UCase(Chr(KeyAscii)))
        If Not CBool(filenamechars(KeyAscii)) Then
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    'UPGRADE_WARNING: Event txtBExt2.KeyPress may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub txtBExt2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtBExt2.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        On Error Resume Next
        KeyAscii = Asc(UCase(Chr(KeyAscii)))
        If Not CBool(filenamechars(KeyAscii)) Then
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    'UPGRADE_WARNING: Event txtBExt3.KeyPress may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub txtBExt3_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtBExt3.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        On Error Resume Next
        KeyAscii = Asc(UCase(Chr(KeyAscii)))
        If Not CBool(filenamechars(KeyAscii)) Then
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    'UPGRADE_WARNING: Event txtBPath.KeyPress may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub txtBPath_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtBPath.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        On Error Resume Next
        KeyAscii = Asc(UCase(Chr(KeyAscii)))
        If Not CBool(filenamechars(KeyAscii)) Then
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    Private Sub txtCat_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCat.Click
        On Error Resume Next

        'UPGRADE_WARNING: Couldn't resolve default property of object cmdDelCat.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        cmdDelCat.Enabled = False
    End Sub
    'UPGRADE_WARNING: Event txtCat.KeyPress may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub txtCat_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtCat.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        On Error Resume Next

        ' Unlike the extension boxes, the key is not uppercased, so the typed case is kept.
        If Not CBool(filenamechars(KeyAscii)) Then
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    'UPGRADE_WARNING: Event txtCat.KeyUp may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub txtCat_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtCat.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        On Error Resume Next
        ' In Add mode, Update does not depend on the text.
        If Label1.Text = "Add Category" Then Exit Sub
        If lstCategory.SelectedIndex = -1 Then Exit Sub

        ' Update is enabled only when the text differs from the selected category. Typing back to
        ' the original text disables it again.
        If lstCategory.Items.Item(lstCategory.SelectedIndex).ToString = txtCat.Text Then
            'UPGRADE_WARNING: Couldn't resolve default property of object cmdUpdate.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            cmdUpdate.Enabled = False
        Else
            'UPGRADE_WARNING: Couldn't resolve default property of object cmdUpdate.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
            cmdUpdate.Enabled = True
        End If
    End Sub
    Private Sub txtComp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtComp.Click
        On Error Resume Next
        'UPGRADE_WARNING: Couldn't resolve default property of object cmdDelComp.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        cmdDelComp.Enabled = False
        'UPGRADE_WARNING: Couldn't resolve default property of object cmdAddComp.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        cmdAddComp.Enabled = True
    End Sub
    Private Sub txtECO1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtECO1.TextChanged
        On Error Resume Next
        'UPGRADE_WARNING: Couldn't resolve default property of object cmdECOSample.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        'UPGRADE_WARNING: Couldn't resolve default property of object cmdECOApply.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        cmdECOSample.Text = txtECO1.Text
        cmdECOApply.Enabled = True
        'UPGRADE_WARNING: Couldn't resolve default property of object txtECO1.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        If txtECO1.Text <> "" Then
            chkECO1.Enabled = True
            chkECO6.Enabled = True
            chkECO11.Enabled = True
            chkECO16.Enabled = True
            ' When the field has text but none of its four boxes is checked, the last one,
            ' chkECO16, is checked so at least one option is set.
            If chkECO1.CheckState = System.Windows.Forms.CheckState.Unchecked And chkECO6.CheckState = System.Windows.Forms.CheckState.Unchecked And chkECO11.CheckState = System.Windows.Forms.CheckState.Unchecked And chkECO16.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                chkECO16.CheckState = System.Windows.Forms.CheckState.Checked
            End If
        Else
            chkECO1.Enabled = False
            chkECO6.Enabled = False
            chkECO11.Enabled = False
            chkECO16.Enabled = False
            ' An emptied field disables its four boxes and also clears them, so no option stays
            ' checked for a field with no text.
            chkECO1.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkECO6.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkECO11.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkECO16.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
    End Sub
    'UPGRADE_WARNING: Event txtECO1.Click may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub txtECO1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtECO1.Click
        On Error Resume Next
        'UPGRADE_WARNING: Couldn't resolve default property of object cmdECOSample.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'

        cmdECOSample.Text = txtECO1.Text
    End Sub
    Private Sub txtECO2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtECO2.TextChanged
        On Error Resume Next
        'UPGRADE_WARNING: Couldn't resolve default property of object cmdECOSample.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        'UPGRADE_WARNING: Couldn't resolve default property of object cmdECOApply.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        cmdECOSample.Text = txtECO2.Text
        cmdECOApply.Enabled = True
        'UPGRADE_WARNING: Couldn't resolve default property of object txtECO2.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        If txtECO2.Text <> "" Then
            chkECO2.Enabled = True
            chkECO7.Enabled = True
            chkECO12.Enabled = True
            chkECO17.Enabled = True
            If chkECO2.CheckState = System.Windows.Forms.CheckState.Unchecked And chkECO7.CheckState = System.Windows.Forms.CheckState.Unchecked And chkECO12.CheckState = System.Windows.Forms.CheckState.Unchecked And chkECO17.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                ' Same rule as field 1: with all four boxes clear, the last one, chkECO17, is
                ' checked.
                chkECO17.CheckState = System.Windows.Forms.CheckState.Checked
            End If
        Else
            chkECO2.Enabled = False
            chkECO7.Enabled = False
            chkECO12.Enabled = False
            chkECO17.Enabled = False
            chkECO2.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkECO7.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkECO12.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkECO17.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
    End Sub
    'UPGRADE_WARNING: Event txtECO2.Click may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub txtECO2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtECO2.Click
        On Error Resume Next
        'UPGRADE_WARNING: Couldn't resolve default property of object cmdECOSample.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'

        cmdECOSample.Text = txtECO2.Text
    End Sub
    Private Sub txtECO3_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtECO3.TextChanged
        On Error Resume Next
        'UPGRADE_WARNING: Couldn't resolve default property of object cmdECOSample.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        'UPGRADE_WARNING: Couldn't resolve default property of object cmdECOApply.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        cmdECOSample.Text = txtECO3.Text
        cmdECOApply.Enabled = True
        'UPGRADE_WARNING: Couldn't resolve default property of object txtECO3.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        If txtECO3.Text <> "" Then
            chkECO3.Enabled = True
            chkECO8.Enabled = True
            chkECO13.Enabled = True
            chkECO18.Enabled = True
            If chkECO3.CheckState = System.Windows.Forms.CheckState.Unchecked And chkECO8.CheckState = System.Windows.Forms.CheckState.Unchecked And chkECO13.CheckState = System.Windows.Forms.CheckState.Unchecked And chkECO18.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                ' Same rule as field 1: with all four boxes clear, the last one, chkECO18, is
                ' checked.
                chkECO18.CheckState = System.Windows.Forms.CheckState.Checked
            End If
        Else
            chkECO3.Enabled = False
            chkECO8.Enabled = False
            chkECO13.Enabled = False
            chkECO18.Enabled = False
            chkECO3.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkECO8.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkECO13.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkECO18.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
    End Sub
    'UPGRADE_WARNING: Event txtECO3.Click may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub txtECO3_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtECO3.Click
        On Error Resume Next
        'UPGRADE_WARNING: Couldn't resolve default property of object cmdECOSample.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'

        cmdECOSample.Text = txtECO3.Text
    End Sub
    Private Sub txtECO4_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtECO4.TextChanged
        On Error Resume Next
        'UPGRADE_WARNING: Couldn't resolve default property of object cmdECOSample.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        'UPGRADE_WARNING: Couldn't resolve default property of object cmdECOApply.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        cmdECOSample.Text = txtECO4.Text
        cmdECOApply.Enabled = True
        'UPGRADE_WARNING: Couldn't resolve default property of object txtECO4.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        If txtECO4.Text <> "" Then
            chkECO4.Enabled = True
            chkECO9.Enabled = True
            chkECO14.Enabled = True
            chkECO19.Enabled = True
            If chkECO4.CheckState = System.Windows.Forms.CheckState.Unchecked And chkECO9.CheckState = System.Windows.Forms.CheckState.Unchecked And chkECO14.CheckState = System.Windows.Forms.CheckState.Unchecked And chkECO19.CheckState = System.Windows.Forms.CheckState.Unchecked Then
                ' Same rule as field 1: with all four boxes clear, the last one, chkECO19, is
                ' checked.
                chkECO19.CheckState = System.Windows.Forms.CheckState.Checked
            End If
        Else
            chkECO4.Enabled = False
            chkECO9.Enabled = False
            chkECO14.Enabled = False
            chkECO19.Enabled = False
            chkECO4.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkECO9.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkECO14.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkECO19.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
    End Sub
    'UPGRADE_WARNING: Event txtECO4.Click may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub txtECO4_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtECO4.Click
        On Error Resume Next
        'UPGRADE_WARNING: Couldn't resolve default property of object cmdECOSample.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'

        cmdECOSample.Text = txtECO4.Text
    End Sub
    Private Sub txtECO5_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtECO5.TextChanged
        On Error Resume Next
        'UPGRADE_WARNING: Couldn't resolve default property of object cmdECOSample.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        'UPGRADE_WARNING: Couldn't resolve default property of object cmdECOApply.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        cmdECOSample.Text = txtECO5.Text
        cmdECOApply.Enabled = True
        'UPGRADE_WARNING: Couldn't resolve default property of object txtECO5.Text. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        If txtECO5.Text <> "" Then
            ' Field 5 controls boxes 5, 10, 15 and 20.
            chkECO5.Enabled = True
            chkECO10.Enabled = True
            chkECO15.Enabled = True
            chkECO20.Enabled = True
        Else
            chkECO5.Enabled = False
            chkECO10.Enabled = False
            chkECO15.Enabled = False
            chkECO20.Enabled = False
            chkECO5.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkECO10.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkECO15.CheckState = System.Windows.Forms.CheckState.Unchecked
            chkECO20.CheckState = System.Windows.Forms.CheckState.Unchecked
        End If
    End Sub
    'UPGRADE_WARNING: Event txtFrom.KeyUp may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub txtFrom_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtFrom.KeyUp

        On Error Resume Next

        'UPGRADE_WARNING: Couldn't resolve default property of object cmdEmailApply.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        cmdEmailApply.Enabled = True
    End Sub
    'UPGRADE_WARNING: Event txtLocation.KeyUp may fire when form is initialized. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="88B12AE1-6DE0-48A0-86F1-60C0686C026A"'
    Private Sub txtLocation_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtLocation.KeyUp
        On Error Resume Next

        'UPGRADE_WARNING: Couldn't resolve default property of object cmdCompApply.Enabled. Click for more: 'ms-help://MS.VSCC.v90/dv_commoner/local/redirect.htm?keyword="6A50421D-15FE-4896-8A1B-2EC21E9037B2"'
        cmdCompApply.Enabled = True
    End Sub

End Class
