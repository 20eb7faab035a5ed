' Stands in for the Windows LogonUser / WindowsIdentity.Impersonate account switch (advapi32). No Windows
' account logon can be made on this machine, so ImpersonateStart reports the logon as failed, as the callers
' expect from wrong credentials, and ImpersonateStop has nothing to undo.
Public Class RunAs_Impersonator

    'Logs on as user ("DOMAIN\user") with pass and acts under that account; False when the logon fails
    Public Function ImpersonateStart(ByVal user As String, ByVal pass As String) As Boolean
        Return False
    End Function

    'Returns to the program's own account
    Public Sub ImpersonateStop()
    End Sub

End Class
