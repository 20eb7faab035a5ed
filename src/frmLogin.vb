Imports System.IO
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

''' <summary>
''' Login form: it checks a typed name and password against the entries loaded into frmNull.lstPass,
''' then checks this computer against frmNull.lstComp, and on the normal Start path hides itself and
''' opens the trial or main form.
''' </summary>
Friend Class frmLogin
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Index into frmNull.lstPass of the account found by mnuChange_Click; cmdStart_CheckedChanged
    ''' uses it to rewrite that entry with the new password.
    ''' </summary>
    Private PassIndex As Integer
    ''' <summary>
    ''' Form size captured at load, before SetMeUp sets the height to 214; Button2_Click scales
    ''' against it.
    ''' </summary>
    Dim oldheight, oldwidth As Integer

	''' <summary>
	''' Each lstPass item is a delimited line read with GetLineArg: field 1 is the name, 2 the
	''' password, 3 the level, 4 the full name, 5 the department and 6 the email. A match fills the
	''' shared user globals and keeps txtUser. A failure clears txtUser, and callers test that to
	''' learn the check failed.
	''' </summary>
	Private Sub CheckPassword()
		' Errors here are ignored and execution continues with the next statement, as in every
		' handler of this form.
		On Error Resume Next
		Dim chkdebug As Boolean
		Dim i As Integer
		Dim Password As String

		' A "-DEBUG" suffix is cut off before matching, so "ABC-DEBUG" is compared as "ABC". Debug
		' mode is turned on only if the matched account also passes the ADMINISTER check.
		If InStr(txtUser.Text, "-DEBUG") > 0 Then
			txtUser.Text = GetLeftOf(txtUser.Text, "-DEBUG")
            chkdebug = True
        Else
            chkdebug = False
		End If

		For i = 0 To frmNull.lstPass.Items.Count - 1
            UserCredentials = frmNull.lstPass.Items.Item(i).ToString
            UserName = GetLineArg(UserCredentials, 1)
            Password = GetLineArg(UserCredentials, 2)
            ' Both sides are trimmed, so surrounding spaces don't matter. Note that
            ' txtuser_KeyPress upper-cases names as they are typed.
            If (Trim(txtUser.Text) = Trim(UserName)) And (Trim(txtPass.Text) = Trim(Password)) Then
                ' Val gives 0 when the third field isn't numeric.
                level = Val(GetLineArg(UserCredentials, 3))
                UserFullName = GetLineArg(UserCredentials, 4)
                UserDept = GetLineArg(UserCredentials, 5)
                UserEmail = GetLineArg(UserCredentials, 6)
                If chkdebug = True And IsUserAllowed(ADMINISTER) Then debugmode = True
                Exit Sub
            End If
            ' Keeps the form responsive while a long list is scanned.
            Application.DoEvents()
        Next
        ' Reached only when no entry matched. UserCredentials is cleared because the loop left the
        ' last scanned entry in it.
        MsgBox("Name/Password not recognized.")
        txtUser.Text = ""
        txtPass.Text = ""
        UserCredentials = ""
        txtUser.Focus()
	End Sub

	''' <summary>
	''' Finds this machine's line in lstComp. Field 1 is the name, field 3 is the status ("V" means
	''' verified) and field 5 is the options string passed to SetPDMoptions. The matching line is
	''' kept in WorkstationCredentials.
	''' </summary>
	Private Sub CheckComputer()
		On Error Resume Next

		Dim answer As MsgBoxResult
		Dim serververs As String
		Dim i As Integer
		Dim tmp As String
		Dim wkstline As String

		Dim inst, lsta, netw, wsstatus As String

		Dim found As Boolean
		Dim valid As Boolean

		tmp = ""
        On Error Resume Next
		found = False
		valid = False
		wkstline = ""

		For i = 0 To frmNull.lstComp.Items.Count - 1
            wkstline = frmNull.lstComp.Items.Item(i).ToString
            netw = GetLineArg(wkstline, 1)
            ' Exact, case-sensitive comparison with computername.
            If netw = computername Then
                inst = GetLineArg(wkstline, 2)
                wsstatus = GetLineArg(wkstline, 3)
                lsta = GetLineArg(wkstline, 4)
                tmp = GetLineArg(wkstline, 5)
                found = True
                If wsstatus = "V" Then valid = True
                Exit For
            End If
        Next
        ' If the machine name isn't listed, a workstation name stored in the user's registry
        ' settings is tried. On a match, that name replaces computername for the rest of the
        ' session.
        If Not found Then
            'try registry entry
            If RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "wkstname2") <> "" Then
                serververs = RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "wkstname2")
                For i = 0 To frmNull.lstComp.Items.Count - 1
                    wkstline = frmNull.lstComp.Items.Item(i).ToString
                    netw = GetLineArg(wkstline, 1)
                    If netw = serververs Then
                        inst = GetLineArg(wkstline, 2)
                        wsstatus = GetLineArg(wkstline, 3)
                        lsta = GetLineArg(wkstline, 4)
                        tmp = GetLineArg(wkstline, 5)
                        found = True
                        If wsstatus = "V" Then valid = True
                        computername = serververs
                        Exit For
                    End If
                Next
            End If
        End If

        ' For an unknown machine, Yes opens frmStartup modally with its install box ticked and No
        ' ends the program. A listed but unverified machine ends the program after the message.
        If Not found Then
            answer = MsgBox("Computer not yet installed on PDM network.  Start install process?", MsgBoxStyle.YesNo)
            If answer = MsgBoxResult.Yes Then
                frmStartup.Check2.CheckState = CheckState.Checked
                frmStartup.ShowDialog()
            Else
                End
            End If
        Else
            If Not valid Then
                MsgBox("Computer not yet verified on PDM network.  See Administrator.")
                End
            End If
        End If
        ' If the install dialog returns, found is still False. Then wkstline holds the last list
        ' line scanned ("" for an empty list) and tmp is still "".
        WorkstationCredentials = wkstline
        SetPDMoptions(tmp)
	End Sub

	''' <summary>
	''' Enter (13) runs the same handler as the Start button, and the key is then passed on
	''' unchanged.
	''' </summary>
	Private Sub txtConfirm_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtConfirm.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
		On Error Resume Next
        If KeyAscii = 13 Then cmdStart_CheckedChanged(cmdStart, New System.EventArgs())
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
	End Sub

	Private Sub txtConfirm_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtConfirm.KeyUp
		On Error Resume Next
		If e.KeyCode = Keys.F1 Then
            LaunchUserHelp()
		End If
	End Sub

	''' <summary>
	''' Enter or Tab moves to a cleared password box. Every other key is upper-cased before it
	''' reaches the box.
	''' </summary>
	Private Sub txtuser_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtUser.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		On Error Resume Next
		If KeyAscii = 13 Or KeyAscii = 9 Then
            txtPass.Text = ""
            txtPass.Focus()
		Else
            KeyAscii = AscW(UCase(ChrW(KeyAscii)))
		End If
        eventArgs.KeyChar = ChrW(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
	End Sub

	Private Sub txtUser_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtUser.KeyUp
		Dim KeyCode As Integer = eventArgs.KeyCode
		On Error Resume Next
		' 112 is the F1 key code, the same key the other handlers test as Keys.F1.
		If KeyCode = 112 Then
            LaunchUserHelp()
		End If
	End Sub

	''' <summary>
	''' The current credentials are verified first; CheckPassword clears txtUser on failure, which
	''' is what the next test catches. The form then switches to new-password mode. The entry's
	''' index is stored in PassIndex and mnuChange is ticked, so the next Start writes the new
	''' password.
	''' </summary>
	Private Sub mnuChange_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuChange.Click
		On Error Resume Next
		If txtUser.Text = "" Or txtPass.Text = "" Then
			MsgBox("Enter existing username/password first.")
            txtUser.Focus()
            Exit Sub
		End If

        CheckPassword()
        If txtUser.Text = "" Then Exit Sub

		Label2.Text = "New password"
		lblConfirm.Visible = True
		txtConfirm.Visible = True

		txtPass.Text = ""
        txtPass.Focus()
        Dim i As System.Int32
        Dim entry As String
        For i = 0 To frmNull.lstPass.Items.Count - 1
            entry = frmNull.lstPass.Items.Item(i).ToString
            ' This lookup compares the untrimmed entry case-sensitively. If nothing matches,
            ' mnuChange stays unticked and PassIndex keeps its earlier value.
            If Trim(txtUser.Text) = GetLineArg(entry, 1) Then
                level = Val(GetLineArg(entry, 3))
                mnuChange.Checked = True
                PassIndex = i
                Exit Sub
            End If
        Next i
	End Sub

	''' <summary>
	''' Shows the viewer path stored under the registry value "Viewer". On Yes, the user picks a
	''' program whose full path replaces it.
	''' </summary>
	Private Sub mnuViewer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuViewer.Click
        On Error Resume Next
        Dim rv As MsgBoxResult
		Dim answer As System.Windows.Forms.DialogResult
		Dim shortname As String

        shortname = UCase(RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "Viewer"))
        If shortname <> "" Then
            rv = MsgBox("Current text viewer is: " & shortname & ".  Browse for different viewer?", MsgBoxStyle.YesNo)
        Else
            rv = MsgBox("Text viewer currently not set.  Browse to set viewer?", MsgBoxStyle.YesNo)
        End If
        If rv = MsgBoxResult.No Then Exit Sub

        CommonDialog1Open.Title = "Select new Text Viewer program."
        CommonDialog1Open.InitialDirectory = "C:\"
        CommonDialog1Open.Filter = "Text Viewer programs (*.exe)|*.exe|All files (*.*)|*.*"

		CommonDialog1Open.FileName = ""
        answer = CommonDialog1Open.ShowDialog
		If answer = System.Windows.Forms.DialogResult.Cancel Then
			Exit Sub
		End If
        ' Cancel and an empty selection both leave the stored value as it was.
        shortname = CommonDialog1Open.FileName

        If shortname = "" Then Exit Sub
        RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "Viewer", shortname)

	End Sub

	''' <summary>
	''' Requires a valid login and a known, verified computer. An administrator or engineering
	''' manager then gets REG.CFG copied into the local data folder and opened in Notepad.
	''' </summary>
	Private Sub mnuRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuRegister.Click
		Dim HLPdoc As String

        On Error Resume Next
        CheckPassword()
        If txtUser.Text = "" Then Exit Sub

        CheckComputer()
        If txtUser.Text = "" Then Exit Sub

        If IsUserAllowed(ADMINISTER) Or IsUserAllowed(ENG_MGR) Then
            FileCopy(DBPath & "CONFIG\REG.CFG", LocalDataPath & "register.txt")
            HLPdoc = "notepad.exe " & LocalDataPath & "register.txt"
            Shell(HLPdoc, AppWinStyle.NormalFocus)
        Else
            MsgBox("Not authorized to view registration info.")
        End If

    End Sub

	''' <summary>
	''' The main login path, reached from the button and from Enter in the text boxes.
	''' </summary>
	Private Sub cmdStart_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.CheckedChanged

		Dim i As Integer
        Dim holdupass As String

		On Error Resume Next
		' The control toggles: checking it only unchecks it again, which raises this handler a
		' second time with Unchecked, and that second pass does the work.
		If cmdStart.CheckState = CheckState.Checked Then
            cmdStart.CheckState = CheckState.Unchecked
            Exit Sub
		End If

        ' Debug mode skips the name and password checks and sets a fixed level directly.
        If debugmode Then
            UserName = "DEBUG"
            level = 98303
            txtUser.Text = " "
            debugmode = True
            ' A debug login passes the workstation's licence and trial checks as any login does.
            CheckComputer()
            Me.Hide()
            If trialmode Then frmTrial.ShowDialog() Else frmPDM.Show()
            Exit Sub
        End If

		'Verify user entry data
		If txtUser.Text = "" Then
			MsgBox("Must enter username.")
			txtUser.Focus()
			Exit Sub
		End If
		If txtPass.Text = "" Then
			MsgBox("Must enter password.")
			txtPass.Focus()
			Exit Sub
		End If
		If txtConfirm.Visible = True And txtConfirm.Text = "" Then
			MsgBox("Must enter password confirmation.")
			txtConfirm.Focus()
			Exit Sub
		End If

		' The first Start after mnuChange only reveals the confirmation box. A mismatch cancels
		' the whole change and resets the form to a plain login.
		If mnuChange.Checked = True Then
			'If this is a password change, verify the password confirmation
			If txtConfirm.Visible = False Then
                lblConfirm.Visible = True
                txtConfirm.Visible = True
                txtConfirm.Focus()
                Exit Sub
			End If
			If txtPass.Text <> txtConfirm.Text Then
                MsgBox("New password and confirmation do not match.")
                mnuChange.Checked = False
                txtUser.Text = ""
                txtUser.Focus()
                txtPass.Text = ""
                lblConfirm.Visible = False
                txtConfirm.Text = ""
                txtConfirm.Visible = False
                Label2.Text = "Password"
                Exit Sub
			End If

            ' The new password is for the account whose password was checked, even if the name
            ' was edited since.
            txtUser.Text = GetLineArg(frmNull.lstPass.Items.Item(PassIndex).ToString, 1)
            ' Searches again, case-insensitively, on the text before each entry's first TB. If
            ' none matches, PassIndex stays as set.
            For i = 0 To frmNull.lstPass.Items.Count - 1
                If UCase(Trim(txtUser.Text)) = UCase(Microsoft.VisualBasic.Left(frmNull.lstPass.Items.Item(i).ToString, InStr(frmNull.lstPass.Items.Item(i).ToString, TB) - 1)) Then
                    Me.PassIndex = i
                    Exit For
                End If
            Next
            ' Each Right call drops everything up to and including the first TB. For example,
            ' "NAME<TB>OLD<TB>5<TB>rest" becomes "5<TB>rest", and the rebuilt line is the name,
            ' the new password, then that tail.
            holdupass = frmNull.lstPass.Items.Item(PassIndex).ToString
            holdupass = Microsoft.VisualBasic.Right(holdupass, Microsoft.VisualBasic.Len(holdupass) - InStr(holdupass, TB))
            holdupass = Microsoft.VisualBasic.Right(holdupass, Microsoft.VisualBasic.Len(holdupass) - InStr(holdupass, TB))
            VB6.SetItemString(frmNull.lstPass, PassIndex, Trim(txtUser.Text) & TB & Trim(txtPass.Text) & TB & holdupass)
            ' The whole list is saved back to PCHECK2.PSW before the login continues.
            WritePassFileList(DBPath & "CONFIG\PCHECK2.PSW", frmNull.lstPass, False)
            cmdStart.Enabled = True
            cmdStart.Focus()
            mnuChange.Checked = False
        End If

		' After a change, the new password still in txtPass is checked against the updated list,
		' so the login proceeds with it.
		CheckPassword()
		If txtUser.Text = "" Then Exit Sub

		CheckComputer()
		If txtUser.Text = "" Then Exit Sub

        ' The form is hidden and DoEvents runs so this window disappears before the next one
        ' opens. Trial mode opens frmTrial modally; otherwise frmPDM opens modelessly.
        PostLoginUpdates()
		Me.Hide()
		System.Windows.Forms.Application.DoEvents()
        If trialmode Then
            frmTrial.ShowDialog()
        Else
            frmPDM.Show()
        End If
    End Sub

    Private Sub txtUser_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtUser.MouseEnter
        On Error Resume Next
        HelpID = "Login"
    End Sub

	''' <summary>
	''' Both lists are reloaded from the database's CONFIG folder each time the form is activated,
	''' so the files' current contents are used.
	''' </summary>
	Private Sub frmLogin_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
		On Error Resume Next
        LoadPassfile(DBPath & "CONFIG\PCHECK2.PSW", frmNull.lstPass)
        LoadPassfile(DBPath & "CONFIG\WRKSTN2.PSW", frmNull.lstComp)
	End Sub

	''' <summary>
	''' GlobalAssign runs before SetMeUp builds the form.
	''' </summary>
	Private Sub frmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		On Error Resume Next

        oldwidth = Me.Width : oldheight = Me.Height
        GlobalAssign()
        SetMeUp()

	End Sub

	''' <summary>
	''' Enter or Tab moves to a cleared confirmation box when it is showing. Otherwise Enter starts
	''' the login and Tab focuses the Start button.
	''' </summary>
	Private Sub txtPass_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPass.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
		On Error Resume Next
        If KeyAscii = 9 Or KeyAscii = 13 Then
            If txtConfirm.Visible = True Then
                txtConfirm.Text = ""
                txtConfirm.Focus()
            Else
                If KeyAscii = 13 Then
                    cmdStart_CheckedChanged(cmdStart, New System.EventArgs())
                Else
                    cmdStart.Focus()
                End If
            End If
        End If
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
	End Sub

    Private Sub txtPass_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPass.MouseEnter
		On Error Resume Next
        HelpID = "Login"
	End Sub

	Private Sub txtPass_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtPass.KeyUp
		On Error Resume Next
		If e.KeyCode = Keys.F1 Then
            LaunchUserHelp()
		End If
	End Sub

    Private Sub cmdStart_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdStart.MouseEnter
		On Error Resume Next
        HelpID = "Login"
	End Sub

	Private Sub cmdStart_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cmdStart.KeyUp
        Dim KeyCode As Integer = e.KeyCode
		On Error Resume Next
		If KeyCode = 112 Then
            LaunchUserHelp()
		End If
	End Sub

	Private Sub cmdStart_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmdStart.KeyPress
        Dim KeyAscii As Integer = Asc(e.KeyChar)
		On Error Resume Next
        If KeyAscii = 13 Then cmdStart_CheckedChanged(cmdStart, New System.EventArgs())
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
	End Sub

    Private Sub Picture1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Picture1.MouseEnter
		On Error Resume Next
		HelpID = "SetLoginImage"
	End Sub

    Private Sub txtConfirm_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtConfirm.MouseEnter
		On Error Resume Next
		HelpID = "ChangePassword"
	End Sub

	''' <summary>
	''' Ticks the language entry that matches SetLanguage; any other code leaves both unticked.
	''' </summary>
	Private Sub mnuPassword_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuPassword.Click
		On Error Resume Next

		EnglishToolStripMenuItem.Checked = False
		SpanishToolStripMenuItem.Checked = False
		If SetLanguage = "en" Then
			EnglishToolStripMenuItem.Checked = True
		Else
			If SetLanguage = "es" Then
				SpanishToolStripMenuItem.Checked = True
			End If
		End If

	End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' Shows the current time as year, month, day, hour, minute and second with no separators;
        ' "nn" means minutes in this format.
        MsgBox(VB6.Format(Now, "yyyymmddhhnnss"))
    End Sub

	''' <summary>
	''' Saves the choice to the registry and rebuilds the form in that culture.
	''' </summary>
	Private Sub EnglishToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EnglishToolStripMenuItem.Click
        On Error Resume Next

        SetLanguage = "en"
        RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "Language", "en")
        SetMeUp()
    End Sub

	Private Sub SpanishToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpanishToolStripMenuItem.Click
		On Error Resume Next
        SetLanguage = "es"
        RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "Language", "es")
        SetMeUp()
	End Sub

    ''' <summary>
    ''' With MultiLanguage on, the UI culture is switched and InitializeComponent recreates all the
    ''' cleared controls, so they load that culture's resources; the form stays hidden meanwhile.
    ''' The form is then reset to a fixed height with the confirmation row hidden, and the login
    ''' picture is chosen.
    ''' </summary>
    Public Sub SetMeUp()
        On Error Resume Next
        Dim NewCultureInfo As System.Globalization.CultureInfo
        Me.Visible = False
        If MultiLanguage Then
            SetLanguageToolStripMenuItem.Visible = True
            NewCultureInfo = New Globalization.CultureInfo(SetLanguage, True)
            System.Threading.Thread.CurrentThread.CurrentUICulture = NewCultureInfo
            Me.SuspendLayout()
            Me.Controls.Clear()
            InitializeComponent()
        Else
            SetLanguageToolStripMenuItem.Visible = False
        End If

        initializeform(Me)
        Me.Height = 214
        txtConfirm.Visible = False
        lblConfirm.Visible = False

        ' The designer's image is kept once so it can be restored when the custom picture path is
        ' empty or the file is missing.
        If LoginpicDefault Is Nothing Then LoginpicDefault = Picture1.Image
        If Loginpic <> "" And File.Exists(Loginpic) Then
            Picture1.Image = Drawing.Image.FromFile(Replace(Loginpic, "\", "/"))
        Else
            Picture1.Image = LoginpicDefault
        End If
        ' In debug mode, the lists are loaded and the start handler runs at once, logging in
        ' without user input.
        If debugmode Then
            frmLogin_Activated(Me, New System.EventArgs())
            cmdStart_CheckedChanged(cmdStart, New System.EventArgs())
        End If
        Me.Visible = True
    End Sub

	''' <summary>
	''' Sets the registry flag that offers database choices, reruns GlobalAssign, then clears the
	''' fields and rebuilds the form.
	''' </summary>
	Private Sub SelectDatabaseToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SelectDatabaseToolStripMenuItem.Click
		On Error Resume Next
        RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "ShowDBChoices", "YES")
        GlobalAssign()
        Me.Text = "Login"
		txtUser.Text = ""
		txtPass.Text = ""
        SetMeUp()
    End Sub

    Private Sub lstmain_MouseClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        Dim old_x, old_y As Integer
        old_x = Me.Width
        old_y = Me.Height

        MsgBox(Me.Height)
        MsgBox(Me.Width)

        'INCREASE Me.width and height
        Me.AutoSize = False

        ' Each product reduces to the current size. For example, width 400 with oldwidth 300 gives
        ' 300 * (400 / 300) = 400.
        Me.Width = oldwidth * (old_x / oldwidth)
        Me.Height = oldheight * (old_y / oldheight)

    End Sub
End Class
