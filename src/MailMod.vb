' Sends one HTML email through SmtpClient while a status form and wait cursor are shown. It picks
' the sender, checks both addresses against a pattern and then builds the body. When the sender is
' fixed, the body gets a footer naming the current user. It then sets up the client for the
' configured server, sends, and disposes the message and client. Any error ends up in a message
' box.
Imports System.Net
Imports System.Net.Mail
Imports System.Text.Encoding
Imports System.Text.RegularExpressions
Module MailMod
    Sub Send_Email(ByVal Body As String, ByVal Subject As String, ByVal SendTo As String, ByVal MailFrom As String)
        Try

            Dim mail As MailMessage
            ' IsMatch looks for the pattern anywhere in the string, so a value only has to contain
            ' an address-shaped part.
            Dim ValidEmailVar As New Regex("\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*")
            Dim MailFromValue As String
            Dim MailToValue As String
            Dim SubjectValue As String
            Dim BodyValue As String
            Dim fullmsg As String
            Dim puname As String
            MailFromValue = MailFrom
            MailToValue = SendTo
            SubjectValue = Subject
            BodyValue = Body
            Cursor.Current = Cursors.WaitCursor
            ' Sets the text and color that frmViewOnlyMid shows, and DoEvents lets the form paint
            ' before the send blocks.
            PDM1.ViewOnlyMidText = "Emailing.."
            PDM1.ViewOnlyMidColor = 49152
            frmViewOnlyMid.Show()
            Application.DoEvents()
            ' On the hosted server the sender is always its fixed address; otherwise the default
            ' sender is used when always-from-default is set or no sender was given.
            If PDM1.EmailServer = "PDMLynxhost" Then
                MailFromValue = "alerts@mailer.example"
            ElseIf PDM1.EmailAlwaysfromDefault = True Or MailFromValue = "" Then
                MailFromValue = PDM1.DefaultEmailFrom
        End If
        ' An invalid address ends the call without sending and puts the cursor back.
        If (ValidEmailVar.IsMatch(MailToValue) = False) Then
                MsgBox("Invalid Email To Address: " + MailToValue)
                Cursor.Current = Cursors.Default
                Exit Sub
        End If
        If (ValidEmailVar.IsMatch(MailFromValue) = False) Then
                MsgBox("Invalid Email From Address: " + MailFromValue)
                Cursor.Current = Cursors.Default
                Exit Sub
        End If
            ' When the sender is not the user, the footer names the user, with their email address
            ' only when one is on record.
            If PDM1.EmailServer = "PDMLynxhost" Or PDM1.EmailAlwaysfromDefault = True Then
                puname = PDM1.GetUserEmail(PDM1.UserName)
                If puname = "" Then
                    fullmsg = BodyValue & PDM1.Enewline & PDM1.Enewline & "Notification originator: " & PDM1.GetUserFullName(PDM1.UserName) & PDM1.Enewline & PDM1.Enewline & "THIS EMAIL IS FOR NOTIFICATION ONLY - DO NOT REPLY"
                Else
                    fullmsg = BodyValue & PDM1.Enewline & PDM1.Enewline & "Notification originator: " & PDM1.GetUserFullName(PDM1.UserName) & ", at: " & puname & PDM1.Enewline & PDM1.Enewline & "THIS EMAIL IS FOR NOTIFICATION ONLY - DO NOT REPLY"
                End If
            Else
                fullmsg = BodyValue
        End If

            mail = New MailMessage(MailFromValue, MailToValue, SubjectValue, fullmsg)
        ' The body is sent as HTML.
        mail.IsBodyHtml = True
        Dim SmtpMail As New SmtpClient()

        SmtpMail.Host = PDM1.EmailServer
        ' Default credentials stay off unless the server is localhost.
        SmtpMail.UseDefaultCredentials = False
            ' localhost signs in with the Windows account. PDMLynxhost uses a fixed host on port
            ' 587 with SSL, and the password in the user's registry value HostedMailPass. Any other
            ' server uses the configured port (0 keeps the client default), the SSL flag, and the
            ' user and password, plus the domain when one is set.
            If PDM1.EmailServer = "localhost" Then
                SmtpMail.UseDefaultCredentials = True
            ElseIf PDM1.EmailServer = "PDMLynxhost" Then
                SmtpMail.Host = "smtp.bizmail.yahoo.com"
                SmtpMail.Port = 587
                SmtpMail.EnableSsl = True
                SmtpMail.Credentials = New System.Net.NetworkCredential("alerts@mailer.example", RegGetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "HostedMailPass"))

            Else
                If PDM1.EmailPort <> 0 Then
                    SmtpMail.Port = PDM1.EmailPort
                End If
                If PDM1.EmailSSL = True Then
                    SmtpMail.EnableSsl = True
                Else
                    SmtpMail.EnableSsl = False
                End If
                If PDM1.EmailDomain = "" Then
                    SmtpMail.Credentials = New System.Net.NetworkCredential(PDM1.EmailUser, PDM1.EmailPass)
                Else
                    SmtpMail.Credentials = New System.Net.NetworkCredential(PDM1.EmailUser, PDM1.EmailPass, PDM1.EmailDomain)
                End If
            End If


            ' The inner Finally disposes the message and client even when Send throws; the
            ' exception then reaches the outer Catch.
            Try
                SmtpMail.Send(mail)
            Finally
                mail.Dispose()
                SmtpMail.Dispose()
            End Try
            Cursor.Current = Cursors.Default

        Catch ex As Exception
            ' Restores the cursor and shows the error text in place of sending.
            Cursor.Current = Cursors.Default
            MsgBox(ex.Message)
        End Try

    End Sub


End Module
