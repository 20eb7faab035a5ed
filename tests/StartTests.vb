<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests
    Private Const Login As String = "USER=ADMIN", Pass As String = "PASS=secret"

    <Fact>
    Public Sub LoginFormIsCreatedAndLaidOut()
        Using f As New frmLogin
            Assert.True(f.txtUser.Width > 0 AndAlso f.txtPass.Width > 0)
            Assert.NotEqual(f.txtUser.Location, f.txtPass.Location)
            Assert.NotEqual(ChrW(0), f.txtPass.PasswordChar)
            Assert.Equal(Appearance.Button, f.cmdStart.Appearance)
            Assert.True(f.txtUser.TabIndex < f.txtPass.TabIndex)
        End Using
    End Sub

    ' A first start sets up a new organisation's database (Check3) that its administrator
    ' logs in to; a start on another home whose stored database is empty reconnects to it (Check1).
    <Fact>
    Public Sub FirstStartSetsUpADatabaseTheLoginAccepts()
        Using db As New TestDb, other As New TestDb
            Dim newdb = db.Root & "NEW"
            Dim r = db.Run("Start", "FRESH=Y", "ANSWERS=Yes;OK", "SETUP=New Org;BOSS;pw1;Main", "BROWSE=" & newdb, "USER=BOSS", "PASS=pw1", "TRIAL=Exit")
            Assert.Contains("Is this a first-time installation", r.Output)
            Assert.Contains("database: " & newdb & "\ New Org", r.Output)
            Assert.Contains("trial: Limited-time license: 30 day(s) left", r.Output)
            Using l As New ListBox
                LoadfiletoList(newdb & "\CONFIG\REG.CFG", l)
                Assert.Equal({"Phone=", "Email="}, l.Items.Cast(Of String)())
            End Using
            r = other.Run("Start", "RENNENIA_TEST_DB=", "ANSWERS=Yes", "BROWSE=" & newdb, "USER=BOSS", "PASS=pw1", "TRIAL=Exit")
            Assert.Contains("data folder", r.Output)
            Assert.Contains("database: " & newdb & "\ New Org", r.Output)
            Assert.Contains("trial: Limited-time license: 30 day(s) left", r.Output)
        End Using
    End Sub

    ' The database chooser lists the stored databases and opens the chosen one.
    <Fact>
    Public Sub DatabaseChosenAtStartIsOpened()
        Using db As New TestDb, other As New TestDb
            other.Write("CONFIG\ORG.CFG", "Organization=Other Org", "DB Name=Other DB")
            Dim r = db.Run("Start", "RENNENIA_TEST_DB=" & other.Path, "REG=ShowDBChoices=YES;DBPath1=" & other.Path & ";DBPath2=" & db.Path, "CHOOSE=" & db.Path, Login, Pass)
            Assert.Contains("listed: Other DB " & other.Path, r.Output)
            Assert.Contains("open enabled: True", r.Output)
            Assert.Contains("database: " & db.Path & " Test Org", r.Output)
            Assert.Contains("main window open: True", r.Output)
        End Using
    End Sub

    ' A wrong password is refused; a workstation not listed is added unverified (Check2)
    ' and the program ends; an unverified one is refused.
    <Fact>
    Public Sub LoginRefusesWrongPasswordAndUnverifiedWorkstation()
        Using db As New TestDb
            Dim r = db.Run("Start", Login, "PASS=wrong")
            Assert.Contains("Name/Password not recognized.", r.Output)
            Assert.Contains("main window open: False", r.Output)
            WritePassFileLine(db.Path & "CONFIG\WRKSTN2.PSW", "OTHERPC" & TB & TB & "V" & TB & TB & "X", False)
            r = db.Run("Start", Login, Pass, "ANSWERS=Yes;OK")
            Assert.Contains("has been added to the database", r.Output)
            Using l As New ListBox
                LoadPassfile(db.Path & "CONFIG\WRKSTN2.PSW", l)
                Assert.Equal(GetCompName() & TB & GetMACs_AdaptInfo() & TB & "U" & TB & TB & "XX", l.Items(1))
            End Using
            r = db.Run("Start", Login, Pass)
            Assert.Contains("Computer not yet verified on PDM network.", r.Output)
            Assert.DoesNotContain("main window open", r.Output)
        End Using
    End Sub

    ' Debian's faketime library lies in the folder of the machine's architecture.
    Private Shared ReadOnly FakeTime As String = "LD_PRELOAD=" & Directory.GetDirectories("/usr/lib").Select(
        Function(d) d & "/faketime/libfaketime.so.1").First(Function(f) File.Exists(f))

    ' Within the trial period Continue opens the main window; 40 days later the trial has
    ' ended and the program ends without it, also when the stored trial code without its "T" is
    ' entered as an authorization code.
    <Fact>
    Public Sub TrialLoginReachesTheMainWindow()
        Using db As New TestDb
            Dim r = db.Run("LogIn", "USER=ADMIN", "PASS=secret")
            Assert.Contains("main window open: True", r.ToString())
            r = db.Run("Start", Login, Pass, FakeTime, "FAKETIME=+40d")
            Assert.Contains("trial: The limited-time license of this workstation has ended.", r.Output)
            Assert.DoesNotContain("main window open", r.Output)
            Dim forged As String
            Using l As New ListBox
                LoadPassfile(db.Path & "CONFIG\WRKSTN2.PSW", l)
                forged = GetLineArg(l.Items(0).ToString(), 5).Substring(1)
            End Using
            r = db.Run("Start", Login, Pass, "TRIAL=Code", "ANSWERS==" & forged, FakeTime, "FAKETIME=+40d")
            Assert.Contains("Incorrect Authorization Code for this workstation.", r.Output)
            Assert.DoesNotContain("main window open", r.Output)
            r = db.Run("Start", "THEN=DebugLogIn", "CHOOSE=" & db.Path, FakeTime, "FAKETIME=+40d")
            Assert.Contains("trial: The limited-time license of this workstation has ended.", r.Output)
            Assert.DoesNotContain("main window open", r.Output)
        End Using
    End Sub

    ' The login window's menus: registration info (refused without the rights), text
    ' viewer, change of the user's own password.
    <Fact>
    Public Sub LoginMenusShowRegistrationSetViewerAndChangePassword()
        Using db As New TestDb
            WritePassFileLine(db.Path & "CONFIG\PCHECK2.PSW", "BOB" & TB & "bob" & TB & "2" & TB & "Bob" & TB & "Eng" & TB, True)
            db.Write("CONFIG\REG.CFG", "Phone=555", "Email=reg@example.com")
            File.WriteAllText(db.Root & "VIEW.EXE", "")
            Dim r = db.Run("Start", "THEN=Menus", "ANSWERS=OK;Yes;Help", "VIEWER=" & db.Root & "VIEW.EXE")
            Assert.Contains("Not authorized to view registration info.", r.Output)
            Assert.Contains("copied for BOB: False", r.Output)
            Assert.Contains("registration copied: Phone=555", r.Output)
            Assert.Contains("viewer: " & db.Root & "VIEW.EXE", r.Output)
            Assert.Contains("asks: New password True", r.Output)
            Assert.Contains("stored: ADMIN" & TB & "newpw" & TB, r.Output)
            Assert.Contains("| BOB" & TB & "bob" & TB, r.Output)
            Assert.Contains("main window open: True", r.Output)
        End Using
    End Sub

    ' The main window lists the user's notifications, again on its timer after a new one
    ' is sent, and opens the program's windows (All ECRs asks for a part first).
    <Fact>
    Public Sub MainWindowShowsNotificationsAndOpensWindows()
        Using db As New TestDb
            db.Write("CONFIG\notifs\ADMIN.DAT", "ECR" & TB & "AB_1000_A" & TB & "Check the top" & TB & "12/01/2026" & TB & TB & "BOB")
            Dim r = db.Run("Start", Login, Pass, "THEN=MainWindow")
            Assert.Contains("grid: ECR" & TB & "AB-1000-A" & TB & "Check the top", r.Output)
            Assert.Contains(" / ECR" & TB & "AB-3000-A" & TB & "Screw is due", r.Output)
            Assert.Contains("all ECRs without a part: False", r.Output)
            Assert.Contains("Choose a part number in the Documents window first.", r.Output)
            Assert.Contains("opened: frmDocs frmParts frmWhere frmPrefixes frmChkdOut frmECreq frmAbout", r.Output)
            Assert.Contains("about: Test Org", r.Output)
        End Using
    End Sub

    ' Helper windows give their callers what they expect.
    <Fact>
    Public Sub HelperWindowsAnswerTheirCallers()
        Using db As New TestDb
            Dim r = db.Run("Helpers")
            Assert.Contains("cancel: False", r.Output)
            Assert.Contains("banner: VIEW ONLY closed: True", r.Output)
            Assert.Contains("browse: " & db.Root.TrimEnd("/"c) & "\ then  |", r.Output)
            Assert.Contains("input: pw then -CANCEL", r.Output)
        End Using
    End Sub

    ' Rule: pass files hold each character shifted by 119 in UTF-16 and read back as written.
    <Fact>
    Public Sub PassFileLinesComeBackAsWritten()
        Dim f = Path.GetTempFileName()
        WritePassFileLine(f, "ADMIN" & TB & "s3cret", False)
        WritePassFileLine(f, "PC1" & TB & "V", True)
        Assert.Equal(ChrW(65 + 119) & ChrW(68 + 119), File.ReadAllLines(f, Text.Encoding.Unicode)(0).Substring(0, 2))
        Using l As New ListBox
            Assert.True(LoadPassfile(f, l))
            WritePassFileList(f, l, False)
            LoadPassfile(f, l)
            Assert.Equal({"ADMIN" & TB & "s3cret", "PC1" & TB & "V"}, l.Items.Cast(Of String)())
        End Using
        File.Delete(f)
    End Sub

    ' Rule: the code the program stores for this workstation passes the licence check, a changed
    ' root does not; a wrong checksum is refused and, with no new code, ends the program.
    <Fact>
    Public Sub LicenceCodeIsCheckedAgainstThisWorkstation()
        Using db As New TestDb
            Dim r = db.Run("Start", Login, Pass, "THEN=Licence", "ANSWERS=No")
            Assert.Contains("code: T True False", r.Output)
            Assert.Contains("decoded: True 2 0 True", r.Output)
            Assert.Contains("Authorization Code error.", r.Output)
            Assert.DoesNotContain("wrong checksum passed", r.Output)
        End Using
    End Sub

    ' Rule: trial dates are days on one hex scale (day of year + 365 * year), read from the
    ' date text as the program writes it.
    <Fact>
    Public Sub TrialDatesAreDaysOnOneScale()
        Assert.Equal(Hex(31 + 365 * 2026), MakeAbsoluteHexDate(CStr(#1/31/2026#)))
        Assert.Equal(Hex(335 + 365 * 2026), MakeAbsoluteHexDate(CStr(#12/1/2026#)))
        Assert.Equal(Hex(365 * 2026 + 365 + 1), MakeAbsoluteHexDate(CStr(#1/1/2027#)))
    End Sub
End Class

Public Class StartScenarios
    ''' <summary>Starts at the login window, logs in with USER/PASS and goes on from the trial window.</summary>
    Public Shared Sub LogIn()
        Using d = New Dialogs().Handle(Of frmTrial)(Sub(f) f.cmdContinue.PerformClick())
            Forms.frmLogin.Show()
            LoadPassfile(DBPath & "CONFIG\PCHECK2.PSW", Forms.frmNull.lstPass)
            LoadPassfile(DBPath & "CONFIG\WRKSTN2.PSW", Forms.frmNull.lstComp)
            Forms.frmLogin.txtUser.Text = Environment.GetEnvironmentVariable("USER")
            Forms.frmLogin.txtPass.Text = Environment.GetEnvironmentVariable("PASS")
            Forms.frmLogin.cmdStart.CheckState = CheckState.Checked
            Say("seen:", String.Join(" | ", d.Seen))
        End Using
        Say("main window open:", Forms.frmPDM.Visible)
    End Sub

    Private Shared Function Env(name As String) As String
        Return Environment.GetEnvironmentVariable(name) & ""
    End Function

    Private Shared Sub Later(c As Control, a As Action)
        c.BeginInvoke(a)
    End Sub

    ''' <summary>
    ''' A start as the environment says: FRESH=Y (no database stored yet), REG (registry values
    ''' "name=value;..."), ANSWERS (message box answers in turn, ";" between), SETUP (organisation;
    ''' admin;password;database name for the setup window), BROWSE (folder chosen in the folder
    ''' window), CHOOSE (path picked in the database chooser), the login with USER/PASS, THEN (a
    ''' scenario step run after it). The trial window is left by Continue when it is enabled and
    ''' TRIAL is not Exit, else by Exit; with TRIAL=Code a code is entered first. The prompts seen are printed when the process ends.
    ''' </summary>
    Public Shared Sub Start()
        Const key = "HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia"
        If Env("FRESH") = "Y" Then My.Computer.Registry.CurrentUser.OpenSubKey("SOFTWARE\Belvofen\rennenia", True).DeleteValue("NetworkDrive")
        For Each kv In Split(Env("REG"), ";").Where(Function(x) x <> "")
            RegSetValue(key, Split(kv, "=")(0), kv.Substring(kv.IndexOf("=") + 1))
        Next
        Dim d As New Dialogs(If(Env("ANSWERS") = "", {}, Split(Env("ANSWERS"), ";")))
        AddHandler AppDomain.CurrentDomain.ProcessExit, Sub() Say("seen:", String.Join(" | ", d.Seen))
        d.Handle(Of frmStartup)(
            Sub(f)
                Dim s = Split(Env("SETUP") & ";;;", ";")
                f.txtOrg.Text = s(0) : f.txtAdmin.Text = s(1) : f.txtPass.Text = s(2) : f.txtDBName.Text = s(3)
                Later(f, AddressOf f.Command1.PerformClick)
            End Sub)
        d.Handle(Of frmDirBrowse)(
            Sub(f)
                f.txtPath.Text = Env("BROWSE")
                f.cmdOK.PerformClick()
            End Sub)
        d.Handle(Of FRMDBSEL)(
            Sub(f)
                For Each row As DataGridViewRow In f.gridDB.Rows
                    Say("listed:", row.Cells(0).Value, row.Cells(1).Value)
                    row.Selected = False
                Next
                ' One click on the chosen row: Mono raises CellClick before it selects the row.
                Dim chosen = f.gridDB.Rows.Cast(Of DataGridViewRow).First(Function(row) row.Cells(1).Value.ToString = Env("CHOOSE"))
                Raise(f.gridDB, "OnCellClick", New DataGridViewCellEventArgs(0, chosen.Index))
                Say("open enabled:", f.cmdGo.Enabled)
                chosen.Selected = True
                Later(f, AddressOf f.cmdGo.PerformClick)
            End Sub)
        d.Handle(Of frmTrial)(
            Sub(f)
                Say("trial:", f.lblInfo.Text, "seen:", String.Join(" | ", d.Seen))
                Later(f, Sub()
                             If Env("TRIAL") = "Code" Then f.cmdCode.PerformClick()
                             Call If(f.cmdContinue.Enabled And Env("TRIAL") <> "Exit", f.cmdContinue, f.cmdExit).PerformClick()
                         End Sub)
            End Sub)
        Forms.frmLogin.Show()
        Say("database:", DBPath, CmpnyNm)
        LoadPassfile(DBPath & "CONFIG\PCHECK2.PSW", Forms.frmNull.lstPass)
        LoadPassfile(DBPath & "CONFIG\WRKSTN2.PSW", Forms.frmNull.lstComp)
        If Env("USER") <> "" Then
            Forms.frmLogin.txtUser.Text = Env("USER")
            Forms.frmLogin.txtPass.Text = Env("PASS")
            Forms.frmLogin.cmdStart.CheckState = CheckState.Checked
        End If
        If Env("THEN") <> "" Then GetType(StartScenarios).GetMethod(Env("THEN")).Invoke(Nothing, Nothing)
        Say("main window open:", Forms.frmPDM.Visible)
    End Sub

    ''' <summary>The administrator's debug login: "-DEBUG" after the name, a menu that checks the password, then Select database.</summary>
    Public Shared Sub DebugLogIn()
        Forms.frmLogin.txtUser.Text = "ADMIN-DEBUG" : Forms.frmLogin.txtPass.Text = "secret"
        Forms.frmLogin.mnuChange.PerformClick()
        Forms.frmLogin.SelectDatabaseToolStripMenuItem.PerformClick()
    End Sub

    ''' <summary>Registration info as BOB then ADMIN, the text viewer, then ADMIN's password change and login.</summary>
    Public Shared Sub Menus()
        With Forms.frmLogin
            File.Delete(LocalDataPath & "register.txt")
            .txtUser.Text = "BOB" : .txtPass.Text = "bob"
            .mnuRegister.PerformClick()
            Say("copied for BOB:", File.Exists(LocalDataPath & "register.txt"))
            .txtUser.Text = "ADMIN" : .txtPass.Text = "secret"
            .mnuRegister.PerformClick()
            Say("registration copied:", Join(File.ReadAllLines(LocalDataPath & "register.txt")))
            ' The file window, left alone by Dialogs ("Help"), gets the file name typed in and Open.
            Dim pick As New Timer With {.Interval = 200, .Enabled = True}
            AddHandler pick.Tick,
                Sub()
                    For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().Name = "DialogForm").ToList()
                        pick.Stop()
                        Dialogs.Controls(f).First(Function(c) c.GetType() Is GetType(ComboBox) AndAlso c.Text = "").Text = Env("VIEWER")
                        Dialogs.Controls(f).OfType(Of Button).First(Function(b) b.Text = "Open").PerformClick()
                    Next
                End Sub
            .mnuViewer.PerformClick()
            Say("viewer:", RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "Viewer"))
            .txtUser.Text = "ADMIN" : .txtPass.Text = "secret"
            .mnuChange.PerformClick()
            Say("asks:", .Label2.Text, .txtConfirm.Visible)
            ' The name is changed after the check: the new password is still ADMIN's.
            .txtUser.Text = "BOB" : .txtPass.Text = "newpw" : .txtConfirm.Text = "newpw"
            .cmdStart.CheckState = CheckState.Checked
            LoadPassfile(DBPath & "CONFIG\PCHECK2.PSW", Forms.frmNull.lstTemp)
            Say("stored:", Forms.frmNull.lstTemp.Items(0), "|", Forms.frmNull.lstTemp.Items(1))
        End With
    End Sub

    ''' <summary>The notification grid before and after a new notification, then each window of the menus.</summary>
    Public Shared Sub MainWindow()
        With Forms.frmPDM
            Dim rows = Function() String.Join(" / ", .GridNotif.Rows.Cast(Of DataGridViewRow).Select(Function(x) GridLineToString(x)))
            Say("grid:", rows())
            SendOutNotification("ADMIN", "ECR" & TB & "AB_3000_A" & TB & "Screw is due" & TB & "12/02/2026" & TB & TB & "BOB")
            Dim t = Stopwatch.StartNew()
            While .GridNotif.Rows.Count < 2 And t.ElapsedMilliseconds < 20000
                Application.DoEvents()
                Threading.Thread.Sleep(50)
            End While
            Say("timer:", rows())
            .mnuAllECRs.PerformClick()
            Say("all ECRs without a part:", Forms.frmECreq.Visible)
            CurrentKey = "AB-1000-A"
            For Each m In {.mnuDocs, .mnuParts, .mnuWhere, .mnuPrefixes, .mnuChkdOut, .mnuAllECRs, .mnuAbout}
                m.PerformClick()
            Next
            Say("opened:", String.Join(" ", Application.OpenForms.Cast(Of Form).Where(Function(f) f.Visible AndAlso f IsNot Forms.frmPDM).Select(Function(f) f.Name)))
            Say("about:", Split(Forms.frmAbout.lblInfo.Text, vbCrLf).Last())
        End With
    End Sub

    ''' <summary>The licence check on this workstation's stored code, then on one with a wrong checksum.</summary>
    Public Shared Sub Licence()
        Dim code = GetCompAuth()
        Dim other = Function(s As String) If(s = "0", "1", "0")
        Say("code:", Left(code, 1), CheckCompAuth(getrootauth(code)), CheckCompAuth(getrootauth(Left(code, 3) & other(Mid(code, 4, 1)) & Mid(code, 5))))
        SetPDMoptions(code)
        Say("decoded:", trialmode, max_editors, FeatureSet, TrialEndDate = MakeAbsoluteHexDate(CStr(Today.AddDays(30))))
        SetPDMoptions("T" & other(Mid(code, 2, 1)) & Mid(code, 3))
        Say("wrong checksum passed")
    End Sub

    ''' <summary>The progress window's Cancel, the mode banner, the folder window (OK, Cancel), the input window (OK, Cancel).</summary>
    Public Shared Sub Helpers()
        Dim n = 0
        Using d = New Dialogs().Handle(Of frmDirBrowse)(Sub(f) If n = 0 Then f.cmdOK.PerformClick() Else f.cmdCancel.PerformClick()).
                Handle(Of frmInput)(Sub(f) If n = 0 Then f.TextBox1.Text = "pw" : f.cmdOK.PerformClick() Else f.cmdCancel.PerformClick())
            searchinprogress = True
            Forms.frmNull.Show()
            Forms.frmNull.cmdCancel.PerformClick()
            Say("cancel:", searchinprogress)
            AlertMode("VIEW ONLY", &HFFFF)
            Say("banner:", Forms.frmViewOnlyMid.Label1.Text, "closed:", Not Forms.frmViewOnlyMid.Visible)
            DirBrowsePath = Env("RENNENIA_TEST_DB").Replace("DB\", "")
            Dim browsed = Function()
                              Forms.frmDirBrowse.ShowDialog()
                              Return DirBrowsePath
                          End Function
            Dim inputs = Function()
                             Forms.frmInput.ShowDialog()
                             Return Forms.frmInput.TextBox1.Text
                         End Function
            Dim b1 = browsed(), i1 = inputs()
            n = 1
            Say("browse:", b1, "then", browsed(), "|")
            Say("input:", i1, "then", inputs())
        End Using
    End Sub
End Class


