' Stands in for Microsoft.VisualBasic.Compatibility.VB6.FileListBox (the VB6 compatibility runtime's
' file list box): a ListBox listing the names of the files in Path that match Pattern.
Namespace Global.Microsoft.VisualBasic.Compatibility.VB6

    Public Class FileListBox
        Inherits ListBox
        Private _path As String = ""
        Private _pattern As String = "*.*"

        ''' <summary>The folder listed. Setting it re-reads the folder; a missing folder throws and keeps the old Path.</summary>
        Public Property Path As String
            Get
                Return _path
            End Get
            Set(value As String)
                ReadFiles(value)
                _path = value
            End Set
        End Property

        ''' <summary>Wildcards separated by ";" (default "*.*"). Setting it re-reads the folder.</summary>
        Public Property Pattern As String
            Get
                Return _pattern
            End Get
            Set(value As String)
                _pattern = value
                If _path <> "" Then ReadFiles(_path)
            End Set
        End Property

        ''' <summary>Re-reads the folder's file names into Items.</summary>
        Public Overrides Sub Refresh()
            If _path <> "" Then ReadFiles(_path)
            MyBase.Refresh()
        End Sub

        Private Sub ReadFiles(folder As String)
            Dim names As New List(Of String)
            For Each p As String In _pattern.Split(";"c)
                If p.Trim() = "" Then Continue For
                For Each f As String In IO.Directory.GetFiles(folder, p.Trim())
                    Dim n As String = f.Substring(f.LastIndexOfAny(New Char() {"\"c, "/"c}) + 1)
                    If Not names.Contains(n) Then names.Add(n)
                Next
            Next
            names.Sort(StringComparer.OrdinalIgnoreCase)
            Items.Clear()
            Items.AddRange(names.ToArray())
        End Sub
    End Class
End Namespace
