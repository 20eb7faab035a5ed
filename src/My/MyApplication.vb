Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            ' frmLogin's default instance becomes the main form, so it is shown first at startup.
            Me.MainForm = Global.RENNENIA.frmLogin
        End Sub
    End Class
End Namespace
