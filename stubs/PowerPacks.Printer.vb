' Stands in for Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6 (the VB6-style Printer
' object and the Printers collection).
' Rule: Print collects lines; EndDoc sends them to the printer named DeviceName through
' System.Drawing.Printing when that printer is installed. When it is not (or no printer exists at all,
' as under Mono on Linux), EndDoc writes the lines instead to the text file
' print-<yyyyMMdd-HHmmss-fff>.txt in the folder named by the environment variable RENNENIA_PRINT_DIR
' (default: the system temp folder).
Imports System.Drawing.Printing

Namespace Global.Microsoft.VisualBasic.PowerPacks.Printing.Compatibility.VB6

    Public Class Printer
        Private ReadOnly lines As New List(Of String)
        Private nextLine As Integer
        Public Property DeviceName As String = ""
        Public Property Copies As Integer = 1
        Public Property Duplex As Duplex = Duplex.Default
        Public Property FontName As String = "Courier New"
        Public Property FontSize As Single = 10

        ''' <summary>The default printer, or DeviceName "" when there is none.</summary>
        Public Sub New()
            Try
                DeviceName = New PrinterSettings().PrinterName
            Catch
            End Try
            If DeviceName Is Nothing Then DeviceName = ""
        End Sub

        Friend Sub New(name As String)
            DeviceName = name
        End Sub

        ''' <summary>Adds one line (an empty one without argument).</summary>
        Public Sub Print(Optional item As Object = Nothing)
            lines.Add(If(item Is Nothing, "", item.ToString()))
        End Sub

        ''' <summary>Ends the document: prints the collected lines, or writes them to a file (see the rule above).</summary>
        Public Sub EndDoc()
            Dim installed As Boolean = False
            Try
                For Each n As String In PrinterSettings.InstalledPrinters
                    If String.Equals(n, DeviceName, StringComparison.OrdinalIgnoreCase) Then installed = True
                Next
            Catch
            End Try
            Try
                If installed Then
                    Using doc As New PrintDocument()
                        doc.PrinterSettings.PrinterName = DeviceName
                        doc.PrinterSettings.Copies = CShort(Copies)
                        doc.PrinterSettings.Duplex = Duplex
                        nextLine = 0
                        AddHandler doc.PrintPage, AddressOf PrintPage
                        doc.Print()
                    End Using
                Else
                    Dim folder As String = Environment.GetEnvironmentVariable("RENNENIA_PRINT_DIR")
                    If String.IsNullOrEmpty(folder) Then folder = IO.Path.GetTempPath()
                    IO.Directory.CreateDirectory(folder)
                    IO.File.WriteAllLines(IO.Path.Combine(folder, "print-" & Now.ToString("yyyyMMdd-HHmmss-fff") & ".txt"), lines)
                End If
            Finally
                lines.Clear()
            End Try
        End Sub

        Private Sub PrintPage(sender As Object, e As PrintPageEventArgs)
            Using f As New Font(FontName, FontSize)
                Dim y As Single = e.MarginBounds.Top
                While nextLine < lines.Count AndAlso y + f.GetHeight(e.Graphics) <= e.MarginBounds.Bottom
                    e.Graphics.DrawString(lines(nextLine), f, Brushes.Black, e.MarginBounds.Left, y)
                    y += f.GetHeight(e.Graphics)
                    nextLine += 1
                End While
            End Using
            e.HasMorePages = nextLine < lines.Count
        End Sub
    End Class

    Public Module PrinterCollection
        ''' <summary>One Printer for each installed printer (none when printing is not available).</summary>
        Public ReadOnly Property Printers As List(Of Printer)
            Get
                Dim list As New List(Of Printer)
                Try
                    For Each n As String In PrinterSettings.InstalledPrinters
                        list.Add(New Printer(n))
                    Next
                Catch
                End Try
                Return list
            End Get
        End Property
    End Module
End Namespace
