' Stands in for Microsoft.VisualBasic.Compatibility.VB6.Support (the VB6 compatibility runtime):
' VB6-style Format, SetItemString and the twips/pixels conversions.
Namespace Global.Microsoft.VisualBasic.Compatibility.VB6

    <HideModuleName()>
    Public Module Support

        ''' <summary>
        ''' Format as VB6 does it: a string holding a number is formatted as that number
        ''' (Format("987", "0000") = "0987"), a string holding a date as that date, and a date takes the
        ''' VB6 date tokens (see FormatDate). Other strings come back as they are; numbers and the named
        ''' date formats ("Short Date" ...) go to Strings.Format.
        ''' </summary>
        Public Function Format(expression As Object, Optional style As String = "") As String
            Dim v As Object = expression
            If TypeOf v Is String Then
                If IsNumeric(v) Then
                    v = CDbl(v)
                ElseIf IsDate(v) Then
                    v = CDate(v)
                Else
                    Return CStr(v)
                End If
            End If
            If TypeOf v Is Date AndAlso style <> "" AndAlso Not style.EndsWith(" Date") AndAlso Not style.EndsWith(" Time") Then
                Return FormatDate(CDate(v), style)
            End If
            Return Strings.Format(v, style)
        End Function

        ''' <summary>
        ''' VB6 date tokens: y = day of the year, yy/yyyy = year, m/mm = month (minutes right after an
        ''' hour token), mmm/mmmm = month name, n/nn = minutes, d/dd = day, ddd/dddd = day name,
        ''' ddddd = short date, dddddd = long date, h/hh = hour (0-23), s/ss = seconds,
        ''' ttttt = long time. Any other character is copied.
        ''' </summary>
        Private Function FormatDate(d As Date, style As String) As String
            Dim sb As New Text.StringBuilder
            Dim afterHour As Boolean = False
            Dim i As Integer = 0
            While i < style.Length
                Dim c As Char = Char.ToLower(style(i))
                Dim n As Integer = 1
                While i + n < style.Length AndAlso Char.ToLower(style(i + n)) = c
                    n += 1
                End While
                Select Case c
                    Case "y"c
                        sb.Append(If(n = 1, d.DayOfYear.ToString(), d.ToString(If(n < 4, "yy", "yyyy"))))
                    Case "m"c
                        If afterHour Then
                            sb.Append(Pad(d.Minute, n))
                        Else
                            sb.Append(If(n <= 2, Pad(d.Month, n), d.ToString(If(n = 3, "MMM", "MMMM"))))
                        End If
                    Case "n"c
                        sb.Append(Pad(d.Minute, n))
                    Case "d"c
                        Select Case n
                            Case 1, 2 : sb.Append(Pad(d.Day, n))
                            Case 3 : sb.Append(d.ToString("ddd"))
                            Case 4 : sb.Append(d.ToString("dddd"))
                            Case 5 : sb.Append(d.ToShortDateString())
                            Case Else : sb.Append(d.ToLongDateString())
                        End Select
                    Case "h"c
                        sb.Append(Pad(d.Hour, n))
                    Case "s"c
                        sb.Append(Pad(d.Second, n))
                    Case "t"c
                        sb.Append(d.ToLongTimeString())
                    Case Else
                        sb.Append(style, i, n)
                End Select
                If Char.IsLetter(c) Then afterHour = (c = "h"c)
                i += n
            End While
            Return sb.ToString()
        End Function

        Private Function Pad(x As Integer, n As Integer) As String
            Return If(n >= 2, x.ToString("00"), x.ToString())
        End Function

        ''' <summary>list.Items(index) = s</summary>
        ' As VB6's List(ListCount) = s, an index equal to the item count adds the item.
        Public Sub SetItemString(list As ListBox, index As Integer, s As String)
            If index = list.Items.Count Then
                list.Items.Add(s)
            Else
                list.Items(index) = s
            End If
        End Sub

        ' 15 twips per pixel (96 dpi).
        Public Function TwipsToPixelsX(x As Double) As Double
            Return x / 15
        End Function

        Public Function TwipsToPixelsY(y As Double) As Double
            Return y / 15
        End Function

        Public Function PixelsToTwipsX(x As Double) As Double
            Return x * 15
        End Function

        Public Function PixelsToTwipsY(y As Double) As Double
            Return y * 15
        End Function
    End Module
End Namespace
