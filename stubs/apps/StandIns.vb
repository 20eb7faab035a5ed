' Stands in for the outside programs that a database names and this machine lacks:
' - the document editor and viewer of a document type in CONFIG\DOCS.CFG (CAD system, word
'   processor, viewer): "StandIns.exe edit FILE" and "StandIns.exe view FILE". DOCS.CFG takes one
'   program path, so the wrappers docedit and docview beside this file start these. A window shows
'   the file's text (edit mode can save it; a file that does not exist yet starts empty and is
'   created by Save) or a folder's file names. The wrappers notepad.exe, xdg-open (the program
'   that opens a file by its type; the program also hands it "file:///PATH#ANCHOR" URLs) and
'   explorer ("explorer /e,FOLDER\") start the viewer. Each call is logged as a line
'   "time<TAB>edit|view<TAB>path" to the file named by RENNENIA_DOCAPP_LOG, if set; with
'   RENNENIA_DOCAPP_NOWINDOW=1 it only logs.
' - the external ERP/inventory program behind the import/export link: "StandIns.exe answer DBPATH
'   STOCKFILE [--once]". The Watch window's Get Status writes DBPATH\ImpExp\KEY.alk and waits for
'   DBPATH\ImpExp\KEY.TXT; this answers each request with one line "column: value" per column of
'   KEY's line in STOCKFILE (tab-separated text, first line the column names, first column the part
'   number, matched without regard to case), or "No stock record for KEY.", and removes the
'   request. Without --once it polls every half second until stopped.
Module StandIns

    Function Main(ByVal args() As String) As Integer
        If args.Length >= 2 AndAlso (args(0) = "edit" Or args(0) = "view") Then Return Document(args(0), String.Join(" ", args.Skip(1)))
        If args.Length >= 3 AndAlso args(0) = "answer" Then Return AnswerLoop(args(1), args(2), args.Contains("--once"))
        Console.Error.WriteLine("usage: StandIns edit|view FILE | StandIns answer DBPATH STOCKFILE [--once]")
        Return 2
    End Function

    ''' <summary>
    ''' The program hands over Windows paths (backslashes, quotes, any case) or file: URLs: each
    ''' part of the path is matched to an existing name without regard to case.
    ''' </summary>
    Function Resolve(ByVal path As String) As String
        Dim cur As String
        Dim found As String
        path = path.Trim().Trim(""""c)
        If path.StartsWith("file:", StringComparison.OrdinalIgnoreCase) Then path = "/" & path.Substring(5).Split("#"c)(0).TrimStart("/"c)
        path = path.Replace("\", "/")
        If File.Exists(path) Or Directory.Exists(path) Then Return path
        cur = If(path.StartsWith("/"), "/", ".")
        For Each part As String In path.Split("/"c).Where(Function(p) p <> "" And p <> ".")
            found = Nothing
            If Directory.Exists(cur) Then found = Directory.GetFileSystemEntries(cur).FirstOrDefault(Function(n) String.Equals(IO.Path.GetFileName(n), part, StringComparison.OrdinalIgnoreCase))
            cur = If(found, IO.Path.Combine(cur, part))
        Next
        Return cur
    End Function

    Function Document(ByVal mode As String, ByVal arg As String) As Integer
        Dim path As String = Resolve(arg)
        Dim log As String = Environment.GetEnvironmentVariable("RENNENIA_DOCAPP_LOG")
        If log <> "" Then File.AppendAllText(log, Now.ToString("s") & vbTab & mode & vbTab & path & vbLf)
        If Environment.GetEnvironmentVariable("RENNENIA_DOCAPP_NOWINDOW") <> "1" Then Application.Run(DocWindow(mode, path))
        Return 0
    End Function

    Function DocWindow(ByVal mode As String, ByVal path As String) As Form
        Dim f As New Form With {.Text = mode & ": " & path, .Width = 700, .Height = 450}
        Dim text As New TextBox With {.Multiline = True, .ScrollBars = ScrollBars.Both, .Dock = DockStyle.Fill, .ReadOnly = True, .Font = New Font(FontFamily.GenericMonospace, 9)}
        Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .AutoSize = True}
        Dim close As New Button With {.Text = "Close"}
        Dim enc As Text.Encoding = Nothing
        If Directory.Exists(path) Then
            text.Lines = Directory.GetFileSystemEntries(path).Select(Function(n) IO.Path.GetFileName(n)).OrderBy(Function(n) n).ToArray()
        ElseIf File.Exists(path) Then
            Using r As New StreamReader(path, New Text.UTF8Encoding(False), True)
                text.Text = r.ReadToEnd()
                enc = r.CurrentEncoding
            End Using
            If text.Text.Contains(ChrW(0)) Then
                text.Text = "(" & New FileInfo(path).Length & " bytes)"
                enc = Nothing
            End If
        ElseIf mode = "edit" Then
            enc = New Text.UTF8Encoding(False)
        Else
            text.Text = "File not found."
        End If
        If mode = "edit" And enc IsNot Nothing Then
            Dim save As New Button With {.Text = "Save"}
            AddHandler save.Click, Sub() File.WriteAllText(path, text.Text, enc)
            bar.Controls.Add(save)
            text.ReadOnly = False
        End If
        AddHandler close.Click, Sub() f.Close()
        bar.Controls.Add(close)
        f.Controls.Add(text)
        f.Controls.Add(bar)
        Return f
    End Function

    Function AnswerLoop(ByVal dbpath As String, ByVal stockfile As String, ByVal once As Boolean) As Integer
        Dim impexp As String = Resolve(dbpath.TrimEnd("\"c, "/"c) & "/ImpExp")
        Directory.CreateDirectory(impexp)
        Do
            For Each req As String In Directory.GetFiles(impexp).Where(Function(n) n.EndsWith(".alk", StringComparison.OrdinalIgnoreCase))
                Dim key As String = Path.GetFileNameWithoutExtension(req)
                Dim reply As String = Path.Combine(impexp, key & ".TXT")
                File.WriteAllLines(reply & ".tmp", StockLines(key, stockfile))
                If File.Exists(reply) Then File.Delete(reply)
                File.Move(reply & ".tmp", reply)
                File.Delete(req)
            Next
            If once Then Return 0
            Threading.Thread.Sleep(500)
        Loop
    End Function

    Function StockLines(ByVal key As String, ByVal stockfile As String) As String()
        Dim rows = File.ReadAllLines(stockfile).Where(Function(l) l.Trim() <> "").Select(Function(l) l.Split(vbTab(0))).ToArray()
        Dim row As String() = rows.Skip(1).FirstOrDefault(Function(r) String.Equals(r(0).Trim(), key, StringComparison.OrdinalIgnoreCase))
        If row Is Nothing Then Return {"No stock record for " & key & "."}
        Return Enumerable.Range(1, Math.Min(rows(0).Length, row.Length) - 1).Select(Function(i) rows(0)(i).Trim() & ": " & row(i).Trim()).ToArray()
    End Function
End Module
