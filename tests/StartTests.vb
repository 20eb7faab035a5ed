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
End Class
