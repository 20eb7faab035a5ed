Imports System.Reflection
Imports System.Text.RegularExpressions

''' <summary>Engineering change requests (frmECreq) and the e-mail notifications (SendOutNotification, Send_Email).</summary>
Public Class MailTests
    <Fact>
    Public Sub SubmittedEcrIsListedAndAnswered()
        Using db As New TestDb
            Dim r = db.Run("EcrSubmitAnswer", "USER=ADMIN", "PASS=secret").ToString()
            ' Stands for two adjacent non-empty tilde fields whose content the tests leave open;
            ' Lines turns the file's tabs into "~" so these patterns can use tildes.
            Dim d = "[^~]+~[^~]+"
            ' Just after submitting, the responder and response fields between the request and the
            ' trailing "Eng" stay empty, so the line shows a run of tildes there.
            Assert.Matches("filed: AB-1000, rev A~Ann Admin~" & d & "~4096~1~Thread too short~~~~~Eng~~N\n", r)
            Assert.Contains("listed: 1 AB-1000, rev A Ann Admin", r)
            ' Answering rewrites that same record instead of adding one: the responder, a second
            ' pair of fields like the first, and the response fill the gaps left at filing.
            Assert.Matches("answered: AB-1000, rev A~Ann Admin~" & d & "~4096~1~Thread too short~Ann Admin~" & d & "~Use longer thread~Eng~Eng~N\n", r)
            ' The single notification row comes from the timer tick the scenario calls directly;
            ' the row is marked RESPONSE because it was raised by the answer, not by the filing.
            Assert.Matches("notifications: 1 ECR~AB-1000, rev A~Top assembly~[^~]+~Ann Admin~RESPONSE\n", r)
            Assert.Contains("clipboard: Thread too short", r)
            ' The report file starts with its header line, and the answered record follows it with
            ' tabs turned into "~" by Lines.
            Assert.Matches("report: .*Part Number~Request Date~Requestor~Request~Response Date~Responder~Response.*AB-1000, rev A~[^~]+~Ann Admin~Thread too short~[^~]+~Ann Admin~Use longer thread\n", r)
        End Using
    End Sub

    <Fact>
    Public Sub AnsweredEcrApprovedForEcoOpensTheGate()
        Using db As New TestDb
            ' The first line begins with an apostrophe, as a comment line of the settings file;
            ' "Require ECR=1" is the setting under test.
            db.Write("CONFIG\ECOS.CFG", "'ECO globals", "ECO Approval 1=Design", "ECO Name=ECO", "Require ECR=1")
            WritePassFileLine(db.Path & "CONFIG\PCHECK2.PSW", "ENG" & TB & "pw" & TB & CStr(ADMINISTER Or EDIT_DOCS) & TB & "Eric Eng" & TB & "Eng" & TB & "eric@example.com", True)
            Dim r = db.Run("EcrGate", "USER=ENG", "PASS=pw").ToString()
            Assert.Contains("gate before: AB-1000-A False", r)
            Assert.Contains("opened from notification: True Add a washer False", r)
            ' Only after chkECO is ticked and the answer submitted does the record's last field
            ' become Y, which ECRapprovalForECO then reads as approval.
            Assert.Contains("~Approved~Eng~Eng~Y", r)
            Assert.Contains("gate after: True", r)
        End Using
    End Sub

    <Fact>
    Public Sub NotificationToAListIsMailedToItsMembers()
        ' Both resources are disposed at the end, the sink after Messages has already stopped it,
        ' so its Dispose runs twice.
        Using db As New TestDb, smtp As New SmtpSink
            smtp.Configure(db)
            ' name~rights (256 first approver group, 512 second)~full name~e-mail
            For Each u In {"BOB~256~Bob~bob@example.com", "CAROL~512~Carol~carol@example.com", "EVE~768~Eve~eve@example.com", "DAVE~256~Dave Drafter~"}
                ' Splitting on "~" gives name, rights, full name and address; the last user has an
                ' empty address, so that user cannot be mailed.
                Dim f = u.Split("~"c)
                WritePassFileLine(db.Path & "CONFIG\PCHECK2.PSW", f(0) & TB & "pw" & TB & f(1) & TB & f(2) & TB & "Eng" & TB & f(3), True)
            Next
            Dim r = db.Run("MailToList", "USER=DAVE", "PASS=pw").ToString()
            ' Takes the text after "line: " in the scenario output, the notice line it sent, to
            ' compare with each mail's subject.
            Dim line = Regex.Match(r, "line: (.*)\n").Groups(1).Value
            Assert.Matches("^ECR\tAB-1000, rev A\tTop assembly\t[^\t]+\tDave Drafter\tNEW$", line)
            Dim m = smtp.Messages()
            ' Rights are bit sets: 768 is 256 + 512, so EVE is in the first group as well as the
            ' second, while CAROL (512 only) is not; results are sorted because arrival order is
            ' not what is tested.
            Assert.Equal({"bob@example.com", "eve@example.com"}, m.Select(Function(x) SmtpSink.Header(x, "To")).OrderBy(Function(x) x))
            Assert.All(m, Sub(x)
                              Assert.Equal(line, SmtpSink.Header(x, "Subject"))
                              Assert.Equal("pdm@example.com", SmtpSink.Header(x, "From"))
                              Assert.Contains("Request:  Add a washer", x)
                          End Sub)
        End Using
    End Sub

    <Fact>
    Public Sub SendEmailChecksAddressesAndPicksTheSender()
        Using db As New TestDb, smtp As New SmtpSink
            smtp.Configure(db)
            ' The first two calls are refused before sending, so their dialog texts appear and
            ' only three messages reach the server.
            Dim r = db.Run("MailSenderRules", "USER=ADMIN", "PASS=secret").ToString()
            Assert.Contains("seen: Invalid Email To Address: not-an-address | Invalid Email From Address: bad from" & vbLf, r)
            Dim m = smtp.Messages()
            ' s3 keeps the sender it was given, s4 with an empty sender falls back to the
            ' configured From, and s5 uses that From because the scenario forces the default
            ' sender.
            Assert.Equal({"s3 admin@example.com", "s4 pdm@example.com", "s5 pdm@example.com"}, m.Select(Function(x) SmtpSink.Header(x, "Subject") & " " & SmtpSink.Header(x, "From")))
            Assert.Matches("\nb3\n-+ END", m(0))
            Assert.Matches("\nb4\n-+ END", m(1))
            ' With the default sender forced, the body names the real originator and asks for no
            ' reply before the closing dashes.
            Assert.Matches("(?s)\nb5\n.*Notification originator: Ann Admin, at: admin@example.com\n.*DO NOT REPLY\n-+ END", m(2))
        End Using
    End Sub

    ' Rule: text typed on two lines (ended by LF alone, as Mono's text boxes end them) is kept on
    ' one line of a file and comes back on two.
    <Fact>
    Public Sub MultiLineTextComesBackOnItsLines()
        Dim typed = "Line one: seat" & vbLf & "Line two: spring"
        Dim kept = BufferText(typed)
        Assert.DoesNotContain(vbLf, kept)
        ' The lone LF comes back as CRLF, so the round trip equals the typed text with its line
        ' ends normalised.
        Assert.Equal("Line one: seat" & vbCrLf & "Line two: spring", AntiBufferText(kept))
    End Sub
End Class

''' <summary>
''' Scenarios run by MailTests through TestDb.Run; each reports what it sees with Say for the tests
''' to match.
''' </summary>
Public Class MailScenarios

    Friend Shared Sub ClickRow(f As frmECreq)
        ' A left click on row 0, column 0 of the ECR grid, which loads that ECR into the form's
        ' fields.
        Raise(f.GridECR, "OnCellMouseClick", New DataGridViewCellMouseEventArgs(0, 0, 0, 0, New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0)))
    End Sub

    Friend Shared Function Lines(file As String) As String
        Dim l As New ListBox
        ' LoadfiletoList fills a list box with the file's lines; a throwaway ListBox is used only
        ' to read them back.
        LoadfiletoList(file, l)
        Return String.Join(" | ", l.Items.Cast(Of String)).Replace(TB, "~")
    End Function

    ''' <summary>Submits an ECR from the main window, lists all ECRs, answers it with Notify, copies and reports it.</summary>
    Public Shared Sub EcrSubmitAnswer()
        StartScenarios.LogIn()
        Using d As New Dialogs("Yes", "Yes", "Save", "No")
            ' Selects the part that the main window's New ECR menu acts on.
            SetKey("AB-1000-A")
            Forms.frmPDM.mnuNewECR.PerformClick()
            Forms.frmECreq.txtReq.Text = "Thread too short"
            Forms.frmECreq.chkRework.CheckState = CheckState.Checked
            Raise(Forms.frmECreq.cmdSubmit, "OnClick", EventArgs.Empty)
            Say("filed:", Lines(DBPath & "ECR\AB_1000.DAT"))
            Forms.frmPDM.mnuAllECRs.PerformClick()
            Dim f = Forms.frmECreq
            ClickRow(f)
            Say("listed:", f.GridECR.Rows.Count, f.txtPN.Text, f.txtUser.Text)
            f.txtRes.Text = "Use longer thread"
            Raise(f.cmdNotify, "OnClick", EventArgs.Empty)
            Say("answered:", Lines(DBPath & "ECR\AB_1000.DAT"))
            ' Calling the timer handler directly reads the notifications at once instead of
            ' waiting for the interval.
            Forms.frmPDM.TimerNotifs_Tick(Nothing, EventArgs.Empty)
            Say("notifications:", Forms.frmPDM.GridNotif.Rows.Count, GridLineToString(Forms.frmPDM.GridNotif.Rows(0)).Replace(TB, "~"))
            ' The list is opened again so the copied and reported data include the answer just
            ' written.
            Forms.frmPDM.mnuAllECRs.PerformClick()
            ClickRow(Forms.frmECreq)
            Forms.frmECreq.mnuCopyClip.PerformClick()
            Say("clipboard:", Clipboard.GetText())
            ' Setting the export path makes the report land in the database folder, where Lines
            ' reads AllECRs.TXT.
            LastExportPath = DBPath
            Forms.frmECreq.mnuAll.PerformClick()
            Say("report:", Lines(DBPath & "AllECRs.TXT"))
        End Using
    End Sub

    ''' <summary>Submits an ECR from the documents window, opens it from its notification row and approves it for an ECO.</summary>
    Public Shared Sub EcrGate()
        StartScenarios.LogIn()
        Using d As New Dialogs()
            Forms.frmDocs.Show()
            Dim cat = Forms.frmDocs.TreeView1.Nodes(0)
            cat.Expand()
            ' Expanding the first category and clicking its first child selects a part as a user
            ' would, setting CurrentKey.
            Forms.frmDocs.TreeView1_NodeClick(Nothing, New TreeNodeMouseClickEventArgs(cat.Nodes(0), MouseButtons.Left, 1, 0, 0))
            Say("gate before:", CurrentKey, ECRapprovalForECO(CurrentKey))
            Forms.frmDocs.mnuNewECR.PerformClick()
            Forms.frmECreq.txtReq.Text = "Add a washer"
            Forms.frmECreq.chkAllEngs.CheckState = CheckState.Checked
            Raise(Forms.frmECreq.cmdSubmit, "OnClick", EventArgs.Empty)
            Forms.frmPDM.TimerNotifs_Tick(Nothing, EventArgs.Empty)
            ' Double-clicking the notification row opens the request itself; the test expects its
            ' response box to be editable.
            Raise(Forms.frmPDM.GridNotif, "OnCellDoubleClick", New DataGridViewCellEventArgs(0, 0))
            Dim f = Forms.frmECreq
            Say("opened from notification:", f.Visible, f.txtReq.Text, f.txtRes.ReadOnly)
            f.txtRes.Text = "Approved"
            f.chkECO.CheckState = CheckState.Checked
            Raise(f.cmdSubmit, "OnClick", EventArgs.Empty)
            Say("answered:", Lines(DBPath & "ECR\AB_1000.DAT"))
            Say("gate after:", ECRapprovalForECO(CurrentKey))
        End Using
    End Sub

    ''' <summary>Submits an ECR for the first approver group only; a repeat of its notice sends nothing.</summary>
    Public Shared Sub MailToList()
        StartScenarios.LogIn()
        Using d As New Dialogs()
            SetKey("AB-1000-A")
            Forms.frmPDM.mnuNewECR.PerformClick()
            Forms.frmECreq.txtReq.Text = "Add a washer"
            ' Unticking group 5 and ticking group 1 sends the notice to the first approver group
            ' only.
            Forms.frmECreq.chkECO5.CheckState = CheckState.Unchecked
            Forms.frmECreq.chkECO1.CheckState = CheckState.Checked
            Raise(Forms.frmECreq.cmdSubmit, "OnClick", EventArgs.Empty)
            Dim l As New ListBox
            LoadNotifFile(ECO1NOTFILE, l)
            ' Sends the first stored notice line by hand, the same text the test then expects as
            ' each mail's subject.
            SendOutNotification(ECO1NOTFILE, CStr(l.Items(0)))
            Say("line:", CStr(l.Items(0)))
        End Using
    End Sub

    ''' <summary>Send_Email with a bad recipient, a bad sender, the user's sender, none, and the default sender forced.</summary>
    Public Shared Sub MailSenderRules()
        StartScenarios.LogIn()
        Using d As New Dialogs()
            Send_Email("b1", "s1", "not-an-address", "admin@example.com")
            Send_Email("b2", "s2", "bob@example.com", "bad from")
            Send_Email("b3", "s3", "bob@example.com", "admin@example.com")
            Send_Email("b4", "s4", "bob@example.com", "")
            ' Overrides the configured AlwaysDef=N for the last call only.
            EmailAlwaysfromDefault = True
            Send_Email("b5", "s5", "bob@example.com", "admin@example.com")
            Say("seen:", String.Join(" | ", d.Seen))
        End Using
    End Sub
End Class

''' <summary>Debian's SMTP server (python3-aiosmtpd) on a free loopback port; it prints each message it receives.</summary>
Public Class SmtpSink
    Implements IDisposable
    Public ReadOnly Port As Integer
    Private ReadOnly server As Process
    Private ReadOnly out As New Text.StringBuilder

    Public Sub New()
        ' Binding to port 0 lets the system pick a free port; the listener is stopped so the
        ' server can bind it.
        Dim l As New Net.Sockets.TcpListener(Net.IPAddress.Loopback, 0)
        l.Start()
        Port = CType(l.LocalEndpoint, Net.IPEndPoint).Port
        l.Stop()
        Dim psi As New ProcessStartInfo("/usr/bin/python3", "-m aiosmtpd -n -l 127.0.0.1:" & Port) With {.UseShellExecute = False, .RedirectStandardOutput = True}
        ' Unbuffered output makes each printed message reach the pipe at once, before the process
        ' is killed.
        psi.EnvironmentVariables("PYTHONUNBUFFERED") = "1"
        server = Process.Start(psi)
        ' At end of stream Data is Nothing, so only a line feed is appended.
        AddHandler server.OutputDataReceived, Sub(o, e) out.Append(e.Data & vbLf)
        server.BeginOutputReadLine()
        ' Up to 100 tries, 100 ms apart, about ten seconds, until a connection succeeds; if none
        ' does, the constructor returns anyway.
        For i = 1 To 100
            Try
                Using New Net.Sockets.TcpClient("127.0.0.1", Port)
                End Using
                Exit For
            Catch
                Threading.Thread.Sleep(100)
            End Try
        Next
    End Sub

    ''' <summary>Points EMAIL2.CFG at this server, written as frmConfig's Apply writes it.</summary>
    Public Sub Configure(db As TestDb)
        ' Written as key=value lines; the last argument is False only for the first line, so that
        ' line starts the file and the others follow it.
        Dim lines = {"Server=127.0.0.1", "Port=" & Port, "User=", "Pass=", "Dom=", "From=pdm@example.com", "Enable=Y", "AlwaysDef=N", "SSL=N"}
        For i = 0 To lines.Length - 1
            WritePassFileLine(db.Path & "CONFIG\EMAIL2.CFG", lines(i), i > 0)
        Next
    End Sub

    ''' <summary>Stops the server and returns the messages it printed, in the order received.</summary>
    Public Function Messages() As String()
        ' Stopping the server first and waiting for it to exit lets the asynchronous output
        ' finish; Skip(1) drops the text before the first message marker.
        Dispose()
        Return out.ToString().Split({"---------- MESSAGE FOLLOWS ----------"}, StringSplitOptions.None).Skip(1).ToArray()
    End Function

    Public Shared Function Header(msg As String, name As String) As String
        ' Multiline lets ^ and $ match each line, so the first matching header is returned, or ""
        ' when there is none.
        Return Regex.Match(msg, "^" & name & ": (.*)$", RegexOptions.Multiline).Groups(1).Value
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        ' On a second call the process has already exited, so only the wait runs.
        If Not server.HasExited Then server.Kill()
        server.WaitForExit()
    End Sub
End Class
