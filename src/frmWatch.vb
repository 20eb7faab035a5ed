' Lets the current user add, change, remove and check stock watches on parts, with the part chosen
' through the shared WatchKey. Each part has one file under DBPath parts\watches holding lines of
' user name, TB separator and a mode string: empty means in stock, "*" plus a date means a
' no-arrival alarm, "MIN" plus a quantity means a minimum stock level, and a bare date is the
' remaining case. UpdateWatchList fills List1 from the current user's lines in every watch file.
' Selecting an entry sets WatchKey, and ShowWatch maps the stored mode back onto the check boxes
' and calendar. Get Status writes an .alk request in ImpExp, and Timer3 then waits, with Timer1 as
' the time limit, for a matching .TXT reply.
#Region "Imports"
Option Strict Off
Option Explicit On

#End Region

Friend Class frmWatch
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set False when a status request starts and True by Timer1_Tick; Timer3_Tick waits until
    ''' either this is True or the reply file appears.
    ''' </summary>
    Private timeout As Boolean
    ''' <summary>
    ''' Any change to the watch type counts as an unsaved edit, so Submit is enabled and any typed
    ''' minimum quantity is cleared.
    ''' </summary>
    Private Sub Check1_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check1.CheckStateChanged
        On Error Resume Next
        cmdSubmit.Enabled = True
        cmdSubmit.Text = "Submit"
        txtMinStock.Text = ""
    End Sub
    Private Sub Check1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check1.KeyUp
        ' Key code 112 is F1, so pressing F1 on this control opens user help; the same test recurs
        ' in the other KeyUp handlers.
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        On Error Resume Next
        If KeyCode = 112 Then
            PDM1.LaunchUserHelp()
        End If
    End Sub
    Private Sub Check1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check1.MouseMove
        On Error Resume Next
        PDM1.HelpID = "WatchPart"
    End Sub
    Private Sub Check1_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check1.MouseUp
        ' Dividing by &H100000 turns MouseButtons flags into small numbers: Left (&H100000) gives
        ' 1, Right (&H200000) gives 2 and Middle (&H400000) gives 4. Likewise Shift (&H10000),
        ' Control (&H20000) and Alt (&H40000) divided by &H10000 give 1, 2 and 4.
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        On Error Resume Next
        ' Keeps at least one of the two date-style modes checked after a click. Clicking either
        ' one leaves minimum-stock mode; unchecking chkMinStock fires its own handler, which
        ' clears the quantity.
        If Check1.CheckState = CheckState.Unchecked And Check2.CheckState = CheckState.Unchecked Then
            Check1.CheckState = CheckState.Checked
        End If
        chkMinStock.CheckState = CheckState.Unchecked
        txtMinStock.Enabled = False
    End Sub
    ''' <summary>
    ''' Calendar1 sits to the right of the visible area, so a width of Calendar1.Left hides it.
    ''' Calendar1.Left plus its width plus a 17 margin reveals it for choosing the alarm date.
    ''' Label2 is cleared when the calendar is hidden so no old date is submitted.
    ''' </summary>
    Private Sub Check2_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Check2.CheckStateChanged
        On Error Resume Next
        cmdSubmit.Enabled = True
        cmdSubmit.Text = "Submit"
        txtMinStock.Text = ""
        If Check2.CheckState = CheckState.Checked Then
            Me.Width = Calendar1.Left + Calendar1.Width + 17
            Calendar1.SetDate(Today)
        Else
            Label2.Text = ""
            Me.Width = Calendar1.Left
        End If
    End Sub
    Private Sub Check2_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Check2.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        On Error Resume Next
        If KeyCode = 112 Then
            PDM1.LaunchUserHelp()
        End If
    End Sub
    Private Sub Check2_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check2.MouseMove
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        On Error Resume Next
        PDM1.HelpID = "WatchPart"
    End Sub
    Private Sub Check2_MouseUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Check2.MouseUp
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        On Error Resume Next
        If Check1.CheckState = CheckState.Unchecked And Check2.CheckState = CheckState.Unchecked Then
            Check1.CheckState = CheckState.Checked
        End If
        chkMinStock.CheckState = CheckState.Unchecked
        txtMinStock.Enabled = False
    End Sub
    Private Sub cmdChkStat_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmdChkStat.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        On Error Resume Next
        If KeyCode = 112 Then
            PDM1.LaunchUserHelp()
        End If
    End Sub
    Private Sub cmdChkStat_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdChkStat.MouseMove
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        On Error Resume Next
        PDM1.HelpID = "PNstatus"
    End Sub
    ''' <summary>
    ''' The button is a check-style toggle. A click that checks it is undone at once, which fires
    ''' this handler again in the Unchecked state, so the delete work runs once per click.
    ''' </summary>
    Private Sub cmdDelete_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.CheckStateChanged

        Dim x As Integer
        Dim UID, temp As String
        On Error Resume Next
        If cmdDelete.CheckState = CheckState.Checked Then
            cmdDelete.CheckState = CheckState.Unchecked
            Exit Sub
        End If
        ' UpdateWatchList sets the cursor back to Default when it finishes.
        Cursor.Current = Cursors.WaitCursor
        ' Relies on lstFile holding the selected part's watch lines as loaded by ShowWatch. A
        ' one-line file is deleted outright; otherwise only the current user's line is removed and
        ' the remaining lines are written back.
        If lstFile.Items.Count = 1 Then
            PDM1.DeleteFile(DBPath & "parts\watches\" & WatchKey & ".WCH", False)
        Else
            For x = 0 To lstFile.Items.Count - 1
                temp = lstFile.Items.Item(x).ToString
                ' The user name is the text before the first TB. If a line has no TB, InStr gives
                ' 0 and Left fails; On Error Resume Next then skips the assignment, so temp keeps
                ' the whole line.
                temp = Microsoft.VisualBasic.Left(temp, InStr(temp, TB) - 1)
                If UserName = temp Then
                    ' Exit For follows the removal because RemoveAt shifts the later items and the
                    ' loop bound was fixed at the start.
                    lstFile.Items.RemoveAt(x)
                    PDM1.WriteFileList(DBPath & "parts\watches\" & WatchKey & ".WCH", lstFile, False)
                    Exit For
                End If
            Next x
        End If
        UpdateWatchList()
        cmdExit.CheckState = CheckState.Unchecked
        Check1.Enabled = True
        Check2.Enabled = True
        chkMinStock.Enabled = True
        Check1.CheckState = CheckState.Unchecked
        Check2.CheckState = CheckState.Unchecked
        chkMinStock.CheckState = CheckState.Unchecked
        txtMinStock.Text = ""
        cmdSubmit.Enabled = False
    End Sub
    Private Sub cmdDelete_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmdDelete.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        On Error Resume Next
        If KeyCode = 112 Then
            PDM1.LaunchUserHelp()
        End If
    End Sub
    Private Sub cmdDelete_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdDelete.MouseMove
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        On Error Resume Next
        PDM1.HelpID = "EditWatch"
    End Sub
    Private Sub cmdExit_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmdExit.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        On Error Resume Next
        If KeyCode = 112 Then
            PDM1.LaunchUserHelp()
        End If
    End Sub
    Private Sub cmdExit_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdExit.MouseMove
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        On Error Resume Next
        PDM1.HelpID = "WatchPart"
    End Sub
    Private Sub cmdSubmit_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmdSubmit.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        On Error Resume Next
        If KeyCode = 112 Then
            PDM1.LaunchUserHelp()
        End If
    End Sub
    Private Sub cmdSubmit_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles cmdSubmit.MouseMove
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        On Error Resume Next
        PDM1.HelpID = "AddWatch"
    End Sub
	''' <summary>
	''' Runs each time the form is activated, so unsubmitted edits are dropped. The form collapses
	''' to hide the calendar, the action buttons are disabled and the list is rebuilt.
	''' </summary>
	Private Sub frmWatch_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
		On Error Resume Next
		Dim x As Integer
		
		Me.Width = Calendar1.Left
		Me.Height = 271
		
		cmdSubmit.Enabled = False
		cmdChkStat.Enabled = False
		cmdDelete.Enabled = False
		
		UpdateWatchList()
		
		' For WatchKey "ABC", an item such as "ABC: Notify when in stock" matches because its
		' first four characters are "ABC:". Setting SelectedIndex fires
		' List1_SelectedIndexChanged, which loads that watch, so the reset below is skipped.
		For x = 0 To List1.Items.Count - 1
			If Microsoft.VisualBasic.Left(List1.Items.Item(x).ToString, Len(WatchKey) + 1) = WatchKey & ":" Then
				
				List1.SelectedIndex = x
				Exit Sub
			End If
		Next x
		
		' No watch exists yet for this part, so the controls are left blank and enabled for
		' creating one.
		Me.Text = "Watch for: " & WatchKey
		Check1.Enabled = True
		Check1.CheckState = System.Windows.Forms.CheckState.Unchecked
		Check2.Enabled = True
		Check2.CheckState = System.Windows.Forms.CheckState.Unchecked
		chkMinStock.Enabled = True
		chkMinStock.CheckState = System.Windows.Forms.CheckState.Unchecked
		cmdExit.CheckState = System.Windows.Forms.CheckState.Unchecked
		
	End Sub
	''' <summary>
	''' Finds the current user's line in the part's watch file and decodes its mode into the
	''' controls. An empty mode checks Check1 only. "*" plus a date checks Check2 and puts the date
	''' in Label2. "MIN" plus a number checks chkMinStock, so "MIN25" puts "25" in txtMinStock.
	''' Anything else is treated as a date with both boxes checked.
	''' </summary>
	Private Sub ShowWatch()
		On Error Resume Next
		Dim x As Integer
		Dim temp As String
		
		
		Me.Text = "Watch for: " & WatchKey
		If System.IO.File.Exists(DBPath & "parts\watches\" & WatchKey & ".WCH") = True Then
			PDM1.LoadfiletoList(DBPath & "parts\watches\" & WatchKey & ".WCH", lstFile)
			For x = 0 To lstFile.Items.Count - 1
				temp = lstFile.Items.Item(x).ToString
				temp = Microsoft.VisualBasic.Left(temp, InStr(temp, TB) - 1)
				If UserName = temp Then
					temp = lstFile.Items.Item(x).ToString
					' Keeps the text after the first TB, which is the encoded mode.
					temp = Microsoft.VisualBasic.Right(temp, Len(temp) - InStr(temp, TB))
					If Len(temp) = 0 Then
						Check1.CheckState = System.Windows.Forms.CheckState.Checked
						Check2.CheckState = System.Windows.Forms.CheckState.Unchecked
						chkMinStock.CheckState = CheckState.Unchecked
                        txtMinStock.Text = ""
						txtMinStock.Enabled = False
						Label2.Text = ""
					ElseIf Microsoft.VisualBasic.Left(temp, 1) = "*" Then 
						Check1.CheckState = System.Windows.Forms.CheckState.Unchecked
						Check2.CheckState = System.Windows.Forms.CheckState.Checked
                        chkMinStock.CheckState = CheckState.Unchecked
                        txtMinStock.Enabled = False
						Label2.Text = Microsoft.VisualBasic.Right(temp, Len(temp) - 1)
                        txtMinStock.Text = ""
                        ' CDate parses the stored date back into the calendar; if it cannot be
                        ' parsed, the error is skipped and the calendar keeps its date.
                        Calendar1.SetDate(CDate(Label2.Text))
					ElseIf Microsoft.VisualBasic.Left(temp, 3) = "MIN" Then 
						Check1.CheckState = System.Windows.Forms.CheckState.Unchecked
						Check2.CheckState = System.Windows.Forms.CheckState.Unchecked
						chkMinStock.CheckState = CheckState.Checked
                        txtMinStock.Enabled = True
                        txtMinStock.Text = Microsoft.VisualBasic.Right(temp, Len(temp) - 3)
                        Label2.Text = ""
                    Else
						Check1.CheckState = System.Windows.Forms.CheckState.Checked
						Check2.CheckState = System.Windows.Forms.CheckState.Checked
						chkMinStock.CheckState = CheckState.Unchecked
                        txtMinStock.Enabled = False
                        Label2.Text = temp
                        txtMinStock.Text = ""
                        Calendar1.SetDate(CDate(Label2.Text))
                    End If
					Exit For
				End If
			Next x
		End If
		' With no dated watch loaded, the calendar starts at today's date.
		If Check1.CheckState = CheckState.Unchecked And Check2.CheckState = CheckState.Unchecked Then
			Calendar1.SetDate(Today)
		End If
		' A freshly loaded watch has no changes, so Submit starts disabled; handlers that change
		' the mode enable it again.
		cmdSubmit.Enabled = False
		Label1.Enabled = False
		
	End Sub
	Private Sub frmWatch_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		On Error Resume Next
		PDM1.initializeform((Me))

        txtMinStock.Enabled = False

	End Sub
    ''' <summary>
    ''' Removes the status reply so a later Get Status cannot mistake an old .TXT for a fresh
    ''' answer, since Timer3 stops waiting as soon as the file exists.
    ''' </summary>
    Private Sub frmWatch_FormClosed(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        On Error Resume Next
        If System.IO.File.Exists(DBPath & "ImpExp\" & WatchKey & ".TXT") = True Then
            PDM1.DeleteFile(DBPath & "ImpExp\" & WatchKey & ".TXT", False)
        End If
    End Sub
    Private Sub Label1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles Label1.MouseMove
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        On Error Resume Next
        PDM1.HelpID = "WatchPart"
    End Sub
    ''' <summary>
    ''' Acts only while List1 shows the user's watches. In status mode List1 holds reply lines, and
    ''' they must not change WatchKey.
    ''' </summary>
    Private Sub List1_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles List1.SelectedIndexChanged

        On Error Resume Next
        If Label1.Text = "My Watches:" And List1.SelectedIndex >= 0 Then
            WatchKey = List1.Items.Item(List1.SelectedIndex).ToString
            ' An item "ABC: Notify when in stock" gives WatchKey "ABC", the text before the first
            ' colon.
            WatchKey = Microsoft.VisualBasic.Left(WatchKey, InStr(WatchKey, ":") - 1)
            ShowWatch()
            Check1.Enabled = True
            Check2.Enabled = True
            cmdSubmit.Enabled = False
            cmdChkStat.Enabled = True
            cmdDelete.Enabled = True
            If Check2.CheckState = CheckState.Checked Then
                Me.Width = Calendar1.Left + Calendar1.Width + 17
            Else
                Label2.Text = ""
                Me.Width = Calendar1.Left
            End If
        End If

    End Sub
    ''' <summary>
    ''' Switches between requesting a part status ("Get Status") and going back to the watch list
    ''' ("All Watches").
    ''' </summary>
    Private Sub cmdChkStat_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdChkStat.CheckStateChanged
        On Error Resume Next
        If cmdChkStat.CheckState = CheckState.Checked Then
            cmdChkStat.CheckState = CheckState.Unchecked
            Exit Sub
        End If

        cmdExit.CheckState = CheckState.Unchecked
        ' A wait cursor means a request is still pending, so further clicks are ignored.
        If Cursor.Current.Equals(Cursors.WaitCursor) Then Exit Sub
        If cmdChkStat.Text = "Get Status" Then
            Label1.Text = "Part Status:"
            Label1.Enabled = True
            ' Removes any earlier reply so that the reply file's existence can stand for a new
            ' answer.
            PDM1.DeleteFile(DBPath & "ImpExp\" & WatchKey & ".TXT", False)
            timeout = False
            System.Windows.Forms.Application.DoEvents()
            List1.Items.Clear()
            ' Timer1 limits the wait and Timer3 runs the wait loop; timeout must be reset before
            ' either can tick.
            Timer1.Enabled = True
            Timer3.Enabled = True
            ' An empty .alk file named after the part is the status request; Timer3 waits for the
            ' .TXT of the same name in ImpExp.
            PDM1.WriteFileLine(DBPath & "ImpExp\" & WatchKey & ".alk", "", False)

            Cursor.Current = Cursors.WaitCursor
            Check1.Enabled = False
            Check1.CheckState = CheckState.Unchecked
            Check2.Enabled = False
            Check2.CheckState = CheckState.Unchecked
            cmdSubmit.Enabled = False
            cmdChkStat.Enabled = True
            cmdDelete.Enabled = False
            cmdChkStat.Text = "All Watches"
        Else
            UpdateWatchList()
            cmdChkStat.Text = "Get Status"
        End If

    End Sub
    Private Sub cmdExit_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.CheckStateChanged

        On Error Resume Next

        Me.Close()


    End Sub
    ''' <summary>
    ''' Replaces the user's watch line for the current part. Any existing line is removed first,
    ''' then at most one new line is appended. If no mode box is checked, nothing is appended, so
    ''' submitting then just removes the watch.
    ''' </summary>
    Private Sub cmdSubmit_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSubmit.CheckStateChanged
        Dim x As Integer
        Dim UID, temp As String

        On Error Resume Next

        If cmdSubmit.CheckState = CheckState.Checked Then
            cmdSubmit.CheckState = CheckState.Unchecked
            Exit Sub
        End If

        ' A no-arrival alarm needs a date in Label2, and only a click on Calendar1 fills it.
        If Check2.CheckState = CheckState.Checked And Label2.Text = "" Then
            MsgBox("Select no-arrival alarm date...")
            Exit Sub
        End If

        cmdExit.CheckState = CheckState.Unchecked
        List1.Items.Clear()
        Label1.Text = "Part Status:"
        Label1.Enabled = False
        If System.IO.File.Exists(DBPath & "parts\watches\" & WatchKey & ".WCH") = True Then
            PDM1.LoadfiletoList(DBPath & "parts\watches\" & WatchKey & ".WCH", lstFile)
            For x = 0 To lstFile.Items.Count - 1
                temp = lstFile.Items.Item(x).ToString
                temp = Microsoft.VisualBasic.Left(temp, InStr(temp, TB) - 1)
                If UserName = temp Then
                    ' Here the single line is known to be the user's own, so the whole file can be
                    ' deleted.
                    If lstFile.Items.Count = 1 Then
                        PDM1.DeleteFile(DBPath & "parts\watches\" & WatchKey & ".WCH", False)
                    Else
                        lstFile.Items.RemoveAt(x)
                        PDM1.WriteFileList((DBPath & "parts\watches\" & WatchKey & ".WCH"), lstFile, False)
                    End If
                    Exit For
                End If
            Next x
        End If

        ' Modes are tried in priority order. Check2 alone writes "*" plus the date. Check1 writes
        ' Label2 as it stands, which is empty for a plain in-stock watch or a bare date when
        ' Check2 is also checked. Min-stock writes "MIN" plus the quantity.
        If Check1.CheckState = CheckState.Unchecked And Check2.CheckState = CheckState.Checked Then
            PDM1.WriteFileLine(DBPath & "parts\watches\" & WatchKey & ".WCH", (UserName & TB & "*" & Label2.Text), True)
        ElseIf Check1.CheckState = CheckState.Checked Then
            PDM1.WriteFileLine(DBPath & "parts\watches\" & WatchKey & ".WCH", (UserName & TB & Label2.Text), True)
        ElseIf chkMinStock.CheckState = CheckState.Checked Then
            ' Val of empty or non-numeric text is 0, so such input is stored as "MIN0". Text "  7"
            ' has Val 7, is kept, and is written trimmed as "MIN7".
            If Val(txtMinStock.Text) = 0 Then txtMinStock.Text = "0"
            PDM1.WriteFileLine(DBPath & "parts\watches\" & WatchKey & ".WCH", (UserName & TB & "MIN" & Trim(txtMinStock.Text)), True)
        End If
        cmdSubmit.Enabled = False
        UpdateWatchList()

    End Sub
    ''' <summary>
    ''' Resets the controls to list mode and rebuilds List1 from every watch file. fdir starts the
    ''' enumeration and ndir returns further names until it returns an empty string. lstFile is
    ''' reused here for file names, while ShowWatch later loads it with a file's lines.
    ''' </summary>
    Private Sub UpdateWatchList()
        Dim x, y As Integer
        Dim Watchest, Path, UID, temp, Watch As String
        Dim Lst As System.Windows.Forms.ListBox
        Dim Itm As Object

        On Error Resume Next

        Check1.Enabled = False
        Check1.CheckState = System.Windows.Forms.CheckState.Unchecked
        Check2.Enabled = False
        Check2.CheckState = System.Windows.Forms.CheckState.Unchecked
        cmdSubmit.Enabled = False
        cmdChkStat.Enabled = False
        cmdDelete.Enabled = False
        lstFile.Items.Clear()
        List1.Items.Clear()
        Label2.Text = ""
        Me.Width = Calendar1.Left

        Label1.Text = "My Watches:"
        Watch = fdir(DBPath & "parts\watches\" & "*.WCH")
        Do While Watch <> ""
            lstFile.Items.Add(Watch)
            Watch = ndir()
        Loop
        For x = 0 To lstFile.Items.Count - 1
            PDM1.LoadfiletoList(DBPath & "parts\watches\" & lstFile.Items.Item(x).ToString, lstData)
            Watchest = lstFile.Items.Item(x).ToString
            ' The file name without its extension is the part key, so "ABC.WCH" lists as "ABC".
            Watchest = GetFileWithoutExtension(Watchest)
            For y = 0 To lstData.Items.Count - 1
                temp = lstData.Items.Item(y).ToString
                UID = Microsoft.VisualBasic.Left(temp, InStr(temp, TB) - 1)
                If UID = UserName Then
                    ' The mode text is decoded into a readable entry. "MIN10" in ABC.WCH shows as
                    ' "ABC: Notify when stock qty <= 10". An entry beginning with "*" becomes "not
                    ' in stock by" that date, and an empty mode becomes "Notify when in stock".
                    Path = Microsoft.VisualBasic.Right(temp, Len(temp) - InStr(temp, TB))
                    If Microsoft.VisualBasic.Left(Path, 1) = "*" Then
                        Path = Microsoft.VisualBasic.Right(Path, Len(Path) - 1)
                        List1.Items.Add(Watchest & ": " & "Notify if not in stock by " & Path)
                    ElseIf Path = "" Then
                        List1.Items.Add(Watchest & ": " & "Notify when in stock")
                    Else
                        If Microsoft.VisualBasic.Left(Path, 3) = "MIN" Then
                            Path = Microsoft.VisualBasic.Right(Path, Len(Path) - 3)
                            List1.Items.Add(Watchest & ": " & "Notify when stock qty <= " & Path)
                        Else
                            List1.Items.Add(Watchest & ": " & "Notify when in stock by " & Path)
                        End If
                    End If
                End If
            Next y
        Next x
        ' Ends any wait cursor set by the delete handler.
        Cursor.Current = Cursors.Default

    End Sub
    Private Sub List1_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles List1.KeyUp
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        On Error Resume Next
        If KeyCode = 112 Then
            PDM1.LaunchUserHelp()
        End If
    End Sub
    Private Sub List1_MouseMove(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.MouseEventArgs) Handles List1.MouseMove
        Dim Button As Integer = eventArgs.Button \ &H100000
        Dim Shift As Integer = System.Windows.Forms.Control.ModifierKeys \ &H10000
        Dim X As Single = eventArgs.X
        Dim Y As Single = eventArgs.Y
        On Error Resume Next
        PDM1.HelpID = "WatchPart"
    End Sub
    ''' <summary>
    ''' Marks the status request as timed out, which ends the wait loop in Timer3_Tick.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        On Error Resume Next
        Cursor.Current = Cursors.Default
        timeout = True
    End Sub
    ''' <summary>
    ''' Shows each line of the reply file as an item in List1.
    ''' </summary>
    Sub LoadImportInfo()
        On Error Resume Next
        PDM1.LoadfiletoList(DBPath & "ImpExp\" & WatchKey & ".TXT", List1)
    End Sub
    ''' <summary>
    ''' Closes the form when this timer ticks.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer2.Tick
        Me.Close()
    End Sub
    Private Sub Timer3_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer3.Tick
        On Error Resume Next
        ' Disabled first so it cannot fire again while the loop below calls DoEvents.
        Timer3.Enabled = False
        ' DoEvents keeps the form and Timer1 running while waiting. The loop ends once Timer1 sets
        ' timeout or the reply file exists.
        While timeout = False And System.IO.File.Exists(DBPath & "ImpExp\" & WatchKey & ".TXT") = False
            System.Windows.Forms.Application.DoEvents()
        End While
        Cursor.Current = Cursors.Default
        ' On timeout the pending .alk request is removed and the form closes.
        If timeout = True Then
            MsgBox("Import access timeout.")
            If System.IO.File.Exists(DBPath & "ImpExp\" & WatchKey & ".alk") = True Then
                PDM1.DeleteFile(DBPath & "ImpExp\" & WatchKey & ".alk", False)
            End If
            Me.Close()
            Exit Sub
        End If
        ' The reply arrived, so both timers stop and the reply lines fill List1.
        Timer1.Enabled = False
        Timer3.Enabled = False
        LoadImportInfo()
        Check1.Enabled = True
        Check2.Enabled = True
    End Sub

    Private Sub Calendar1_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Calendar1.KeyUp
        On Error Resume Next
        If e.KeyCode = Keys.F1 Then PDM1.LaunchUserHelp()
    End Sub

    ''' <summary>
    ''' Picking a date counts as an edit. Label2 takes GetLeftOf of the selection start's text with
    ''' a space delimiter, and that text is what Submit stores and ShowWatch parses back with CDate.
    ''' </summary>
    Private Sub Calendar1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Calendar1.MouseUp
        On Error Resume Next
        PDM1.HelpID = "WatchPart"
        cmdSubmit.Enabled = True
        cmdSubmit.Text = "Submit"
        Label2.Text = GetLeftOf(Calendar1.SelectionRange.Start.ToString, " ")
    End Sub

    ''' <summary>
    ''' Shows or hides the calendar according to Check2's state, in the same way as the Check2
    ''' handler.
    ''' </summary>
    Private Sub chkMinStock_CheckStateChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMinStock.CheckStateChanged
        On Error Resume Next
        cmdSubmit.Enabled = True
        cmdSubmit.Text = "Submit"
        txtMinStock.Text = ""
        If Check2.CheckState = CheckState.Checked Then
            Me.Width = Calendar1.Left + Calendar1.Width + 17
            Calendar1.SetDate(Today)
        Else
            Label2.Text = ""
            Me.Width = Calendar1.Left
        End If
    End Sub

    Private Sub chkMinStock_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles chkMinStock.MouseUp
        On Error Resume Next
        ' Unchecking both date modes fires their handlers, which clear txtMinStock. The box is
        ' then enabled and focused, empty, ready for a quantity.
        Check1.CheckState = CheckState.Unchecked
        Check2.CheckState = CheckState.Unchecked
        txtMinStock.Enabled = True
        txtMinStock.Focus()
    End Sub
End Class
