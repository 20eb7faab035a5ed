Imports System.Reflection

''' <summary>
''' Answers the modal windows (MsgBox, InputBox) that open while the program is in use, so that
''' no test waits for a person. Each answer is taken in turn: a String names the button to press
''' ("Yes", "No", "OK", "Cancel"), "=text" types text into the window's first text box and presses
''' OK; with no answer left the window is cancelled. The program's own windows are left alone (some
''' close themselves) unless Handle names what to do with them. Each prompt is kept in Seen.
''' </summary>
Public Class Dialogs
    Implements IDisposable
    Private ReadOnly answers As New Queue(Of Object)
    Private ReadOnly handled As New HashSet(Of Form)
    Private ReadOnly handlers As New Dictionary(Of Type, Action(Of Form))
    Private WithEvents poll As New Timer With {.Interval = 50}
    Public ReadOnly Seen As New List(Of String)

    Public Sub New(ParamArray given() As Object)
        For Each a In given
            answers.Enqueue(a)
        Next
        poll.Start()
    End Sub

    ''' <summary>What to do with a window of the program's own, by its type, each time it shows.</summary>
    Public Function Handle(Of T As Form)(action As Action(Of T)) As Dialogs
        handlers(GetType(T)) = Sub(f) action(CType(f, T))
        Return Me
    End Function

    Private Sub poll_Tick(sender As Object, e As EventArgs) Handles poll.Tick
        handled.RemoveWhere(Function(f) Not f.Visible)
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToArray()
            If f.Modal AndAlso f.Visible AndAlso handled.Add(f) Then
                AddHandler f.VisibleChanged, Sub() If Not f.Visible Then handled.Remove(f)
                Try
                    Answer(f)
                Catch ex As Exception
                    Seen.Add("answer failed: " & ex.Message)
                End Try
            End If
        Next
    End Sub

    Private Sub Answer(f As Form)
        Dim prompt = f.GetType().GetField("msgbox_text", BindingFlags.Instance Or BindingFlags.NonPublic)
        Seen.Add(If(prompt IsNot Nothing, CStr(prompt.GetValue(f)), f.GetType().Name & ": " & String.Join(" ", Labels(f))))
        If handlers.ContainsKey(f.GetType()) Then
            handlers(f.GetType())(f)
            Return
        End If
        If f.GetType().Assembly Is GetType(frmLogin).Assembly Then Return
        Dim a = If(answers.Count > 0, answers.Dequeue(), "Cancel")
        If CStr(a).StartsWith("=") Then
            Controls(f).OfType(Of TextBox).First().Text = CStr(a).Substring(1)
            Press(f, "OK")
        Else
            Press(f, CStr(a))
        End If
    End Sub

    Private Shared Function Labels(f As Form) As IEnumerable(Of String)
        Return Controls(f).OfType(Of Label).Select(Function(l) l.Text)
    End Function

    Public Shared Function Controls(c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(Controls(x)))
    End Function

    Private Shared Sub Press(f As Form, name As String)
        Dim b = Controls(f).OfType(Of ButtonBase).FirstOrDefault(Function(x) x.Text.Replace("&", "") = name)
        If b IsNot Nothing Then
            CType(b, Object).PerformClick()
        Else
            f.DialogResult = If(name = "OK" OrElse name = "Yes", DialogResult.OK, DialogResult.Cancel)
        End If
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        poll.Stop()
        poll.Dispose()
    End Sub
End Class

''' <summary>
''' A database folder of the program's own making, at an upper-case path (the program upper-cases
''' the database paths it stores), with its first administrator ADMIN / secret and this workstation
''' verified with the "X" code that the first login turns into a trial, as setup writes them.
''' </summary>
Public Class TestDb
    Implements IDisposable
    Public ReadOnly Root As String = "/RTEST/" & Guid.NewGuid().ToString("N").ToUpper() & "/"
    Public ReadOnly Path As String = Root & "DB\"
    Public ReadOnly Home As String = Root & "home"

    Public Sub New()
        Directory.CreateDirectory(Home)
        DBPath = ""
        Using New Dialogs()
            MakeNewDataPath(Path)
        End Using
        DBPath = Path
        WritePassFileLine(Path & "CONFIG\PCHECK2.PSW", "ADMIN" & TB & "secret" & TB & CStr(ADMINISTER Or EDIT_DOCS Or EDIT_BOMS Or EDIT_PARTS Or ENG_MGR Or EDIT_ECOS Or EDIT_ECRS) & TB & "Ann Admin" & TB & "Eng" & TB & "admin@example.com", False)
        WritePassFileLine(Path & "CONFIG\WRKSTN2.PSW", GetCompName() & TB & GetMACs_AdaptInfo() & TB & "V" & TB & "Lab" & TB & "X", False)
        Write("CONFIG\ORG.CFG", "Organization=Test Org", "Administrator=ADMIN", "DB Name=Test DB")
        Write("CONFIG\PN.CFG", "'Part number configurations", "Prefix Seperator=-", "Prefix Length=2", "Rev Seperator=-", "Rev Length=1", "Rev Release=N", "Include Rev=N")
        Write("CONFIG\DOCS.CFG", "'NV_PDM document control list", "1button type=A", "1default label=Drawing", "1primary label=Drawing", "1primary path=DWG\", "1primary filetype=FPNfile", "1primary extension1=.TXT")
        Write("CONFIG\ECOS.CFG", "'ECO globals", "ECO Approval 1=Design", "Approval 1 req=2", "ECO Name=ECO", "ECO Ref Name=Reference")
        Write("CONFIG\CAT.CFG", "PRODUCTS")
        Write("CONFIG\Categories\PRODUCTS.TXT", "AB_1000_A")
        Write("parts\rennenia.PRF", "AB" & TB & "Assemblies")
        Write("parts\AB.DAT", "AB_1000_A" & TB & "Top assembly" & TB & "" & TB & "EA" & TB & "N" & TB & "RELEASED" & TB & "" & TB & "MAKE",
              "AB_2000_A" & TB & "Sub assembly" & TB & "" & TB & "EA" & TB & "N" & TB & "RELEASED" & TB & "" & TB & "MAKE",
              "AB_3000_A" & TB & "Screw" & TB & "" & TB & "EA" & TB & "N" & TB & "PROTO" & TB & "" & TB & "BUY")
        Write("boms\AB_1000_A.BOM", "AB_2000_A" & TB & "2" & TB & "R1")
        Write("boms\AB_2000_A.BOM", "AB_3000_A" & TB & "4" & TB & "R2")
    End Sub

    ''' <summary>Writes a file of the database with the program's own writer (UTF-16 lines).</summary>
    Public Sub Write(file As String, ParamArray lines() As String)
        Directory.CreateDirectory(IO.Path.GetDirectoryName((Path & file).Replace("\", "/")))
        For i = 0 To lines.Length - 1
            WriteFileLine(Path & file, lines(i), i > 0)
        Next
    End Sub

    ''' <summary>Runs a scenario of ChildScenarios in a new process of the program (see Child).</summary>
    Public Function Run(scenario As String, ParamArray env() As String) As ChildResult
        Return Child.Run(scenario, Me, env)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        Try
            Directory.Delete(Root, True)
        Catch
        End Try
    End Sub
End Class

Public Class ChildResult
    Public ExitCode As Integer
    Public Output As String
    Public Overrides Function ToString() As String
        Return "exit " & ExitCode & ": " & Output
    End Function
End Class

''' <summary>
''' Runs a scenario in a new process, started as the program is started (the launcher's code on
''' the command line), with its own registry (HOME) pointing at the test database. The process
''' ends where the program ends (End), which a test process could not survive.
''' </summary>
Public Module Child
    Public Function Run(scenario As String, db As TestDb, ParamArray env() As String) As ChildResult
        Dim exe = Assembly.GetExecutingAssembly().Location
        Dim psi As New ProcessStartInfo("mono", """" & exe & """ " & InitCode) With {
            .UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        psi.EnvironmentVariables("RENNENIA_SCENARIO") = scenario
        psi.EnvironmentVariables("HOME") = db.Home
        psi.EnvironmentVariables("MONO_REGISTRY_PATH") = db.Home & "/machine"
        psi.EnvironmentVariables("MONO_IOMAP") = "all"
        psi.EnvironmentVariables("RENNENIA_TEST_DB") = db.Path
        For Each kv In env
            psi.EnvironmentVariables(kv.Split("="c)(0)) = kv.Substring(kv.IndexOf("="c) + 1)
        Next
        Using p = Process.Start(psi)
            Dim err = p.StandardError.ReadToEndAsync()
            Dim out = p.StandardOutput.ReadToEndAsync()
            If Not p.WaitForExit(120000) Then p.Kill()
            p.WaitForExit()
            Return New ChildResult With {.ExitCode = p.ExitCode, .Output = out.Result & err.Result}
        End Using
    End Function

    ''' <summary>The entry of a scenario process: NetworkDrive set to the test database, then the scenario.</summary>
    Public Function Main() As Integer
        Dim scenario = Environment.GetEnvironmentVariable("RENNENIA_SCENARIO")
        If scenario Is Nothing Then Return 2
        RegSetValue("HKEY_CURRENT_USER\SOFTWARE\Belvofen\rennenia", "NetworkDrive", Environment.GetEnvironmentVariable("RENNENIA_TEST_DB"))
        Dim m = GetType(Child).Assembly.GetTypes().Select(Function(t) t.GetMethod(scenario, BindingFlags.Public Or BindingFlags.Static)).First(Function(x) x IsNot Nothing)
        m.Invoke(Nothing, Nothing)
        Return 0
    End Function

    ''' <summary>The program's default form instances (frmLogin, frmNull ...).</summary>
    Friend Function Forms() As Global.RENNENIA.My.MyProject.MyForms
        Return Global.RENNENIA.My.MyProject.Forms
    End Function

    ''' <summary>Raises a control's event as the user's action does, through its protected On... method.</summary>
    Public Sub Raise(c As Object, onName As String, e As EventArgs)
        Dim t = c.GetType()
        Dim m As MethodInfo = Nothing
        Do While m Is Nothing
            m = t.GetMethod(onName, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.DeclaredOnly, Nothing, {e.GetType()}, Nothing)
            t = t.BaseType
        Loop
        m.Invoke(c, {e})
    End Sub

    ''' <summary>Prints a line of the scenario's findings for the test to read.</summary>
    Public Sub Say(ParamArray parts() As Object)
        Console.WriteLine(String.Join(" ", parts))
    End Sub
End Module
