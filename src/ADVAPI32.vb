' Stands in for the Windows API declarations the program reached through its ADVAPI32 module (advapi32 registry
' and user name, kernel32 computer name, shell32 FindExecutable, user32/gdi32 window regions, mouse capture and
' window list, netapi32 NetUseAdd) and for its ControlArrayUtils helper. Each member does the same work with .NET.
' It sits in the global namespace, so its members are reached bare, as ADVAPI32.x and via Imports ADVAPI32.x.
Namespace Global

    Public Module ADVAPI32

        Private regions As New Dictionary(Of Integer, Rectangle)
        Private lastregion As Integer
        Private capturehwnd As Integer

        'Registry values by full key path, e.g. "HKEY_CURRENT_USER\SOFTWARE\..."; "" when the key or value is missing
        Public Function RegGetValue(ByVal sKey As String, ByVal sValueName As String) As String
            Try
                Dim tval As Object = Global.Microsoft.Win32.Registry.GetValue(sKey, sValueName, Nothing)
                If tval IsNot Nothing Then Return tval.ToString
            Catch
            End Try
            Return ""
        End Function

        'Writes a string value, creating missing keys; a key the user may not write (HKEY_LOCAL_MACHINE) is skipped
        Public Sub RegSetValue(ByVal sKey As String, ByVal sValueName As String, ByVal sValue As String)
            Try
                Global.Microsoft.Win32.Registry.SetValue(sKey, sValueName, If(sValue, ""))
            Catch
            End Try
        End Sub

        'Both fill the buffer with the name followed by a null character and return non-zero on success
        Public Function GetComputerName(ByRef lpBuffer As String, ByRef nSize As Integer) As Integer
            Return FillBuffer(lpBuffer, nSize, UCase(Environment.MachineName))
        End Function

        Public Function GetUserName(ByRef lpBuffer As String, ByRef nSize As Integer) As Integer
            Return FillBuffer(lpBuffer, nSize, Environment.UserName)
        End Function

        Private Function FillBuffer(ByRef lpBuffer As String, ByRef nSize As Integer, ByVal tname As String) As Integer
            If tname = "" Or Len(tname) >= nSize Then Return 0
            lpBuffer = tname & vbNullChar
            nSize = Len(tname)
            Return 1
        End Function

        'Returns above 32 with the program that opens the file (the desktop's xdg-open) in lpResult,
        '2 when the file is missing, 31 when no such program exists
        Public Function FindExecutable(ByVal lpFile As String, ByVal lpDirectory As String, ByRef lpResult As String) As Integer
            Dim tdir As String
            If lpDirectory <> "" Then lpFile = IO.Path.Combine(lpDirectory, lpFile)
            If Not IO.File.Exists(lpFile) Then Return 2
            For Each tdir In Split(Environment.GetEnvironmentVariable("PATH") & "", IO.Path.PathSeparator)
                If tdir <> "" AndAlso IO.File.Exists(IO.Path.Combine(tdir, "xdg-open")) Then
                    lpResult = IO.Path.Combine(tdir, "xdg-open")
                    Return 33
                End If
            Next
            Return 31
        End Function

        'A region is a rectangle kept under an id until SetWindowRgn hands it to the control
        Public Function CreateRectRgn(ByVal x1 As Integer, ByVal y1 As Integer, ByVal x2 As Integer, ByVal y2 As Integer) As Integer
            lastregion = lastregion + 1
            regions(lastregion) = Rectangle.FromLTRB(x1, y1, x2, y2)
            Return lastregion
        End Function

        Public Function SetWindowRgn(ByVal hWnd As Integer, ByVal hRgn As Integer, ByVal bRedraw As Boolean) As Integer
            Dim tctl As Control = Control.FromHandle(New IntPtr(hWnd))
            Dim trect As Rectangle
            If tctl Is Nothing OrElse Not regions.TryGetValue(hRgn, trect) Then Return 0
            regions.Remove(hRgn)
            tctl.Region = New Region(trect)
            If bRedraw Then tctl.Invalidate()
            Return 1
        End Function

        'Mouse capture of the control whose handle is given
        Public Function SetCapture(ByVal hWnd As Integer) As Integer
            Dim tctl As Control = Control.FromHandle(New IntPtr(hWnd))
            SetCapture = GetCapture()
            If tctl Is Nothing Then Exit Function
            tctl.Capture = True
            capturehwnd = hWnd
        End Function

        Public Function GetCapture() As Integer
            Dim tctl As Control = Control.FromHandle(New IntPtr(capturehwnd))
            If tctl Is Nothing OrElse Not tctl.Capture Then Return 0
            Return capturehwnd
        End Function

        Public Function ReleaseCapture() As Integer
            Dim tctl As Control = Control.FromHandle(New IntPtr(capturehwnd))
            If tctl IsNot Nothing Then tctl.Capture = False
            capturehwnd = 0
            Return 1
        End Function

        Public Class ManagedWindow
            Public Handle As IntPtr
        End Class

        'The top-level windows: this program's open forms and the main windows of the other processes
        Public Function GetWindows() As List(Of ManagedWindow)
            Dim all As New List(Of ManagedWindow)
            For Each tform As Form In Application.OpenForms
                all.Add(New ManagedWindow With {.Handle = tform.Handle})
            Next
            For Each tproc As Process In Process.GetProcesses()
                Try
                    If tproc.MainWindowHandle <> IntPtr.Zero Then all.Add(New ManagedWindow With {.Handle = tproc.MainWindowHandle})
                Catch
                End Try
            Next
            Return all
        End Function

        Public Structure USE_INFO_2
            Public ui2_remote As String
            Public ui2_password As String
            Public ui2_asg_type As UInt32
            Public ui2_usecount As UInt32
            Public ui2_username As String
            Public ui2_domainname As String
        End Structure

        'Windows network connections (net use) do not exist here: answers ERROR_NOT_SUPPORTED
        Public Function NetUseAdd(ByVal UncServerName As String, ByVal Level As UInt32, ByRef Buf As USE_INFO_2, ByRef ParmError As UInt32) As UInt32
            Return 50
        End Function

        Public Class ControlArrayUtils
            'The TextBoxes inside container (at any depth) named prefix & N & suffix, at index N
            Public Shared Function getControlArray(ByVal container As Control, ByVal prefix As String, ByVal suffix As String) As TextBox()
                Dim found As New Dictionary(Of Integer, TextBox)
                Dim result() As TextBox
                Collect(container, prefix, suffix, found)
                ReDim result(If(found.Count = 0, -1, found.Keys.Max()))
                For Each tpair As KeyValuePair(Of Integer, TextBox) In found
                    result(tpair.Key) = tpair.Value
                Next
                Return result
            End Function

            Private Shared Sub Collect(ByVal parent As Control, ByVal prefix As String, ByVal suffix As String, ByVal found As Dictionary(Of Integer, TextBox))
                Dim tnum As String
                For Each tctl As Control In parent.Controls
                    If TypeOf tctl Is TextBox AndAlso Len(tctl.Name) > Len(prefix) + Len(suffix) AndAlso _
                       tctl.Name.StartsWith(prefix, StringComparison.OrdinalIgnoreCase) AndAlso tctl.Name.EndsWith(suffix, StringComparison.OrdinalIgnoreCase) Then
                        tnum = tctl.Name.Substring(Len(prefix), Len(tctl.Name) - Len(prefix) - Len(suffix))
                        If tnum.All(AddressOf Char.IsDigit) Then found(CInt(tnum)) = CType(tctl, TextBox)
                    End If
                    Collect(tctl, prefix, suffix, found)
                Next
            End Sub
        End Class

    End Module

End Namespace
