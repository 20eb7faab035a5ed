<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Class StartTests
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

    <Fact>
    Public Sub TrialLoginReachesTheMainWindow()
        Using db As New TestDb
            Dim r = db.Run("LogIn", "USER=ADMIN", "PASS=secret")
            Assert.Contains("main window open: True", r.ToString())
        End Using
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
End Class
