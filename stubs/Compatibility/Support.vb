' Stands in for the VB6 compatibility library (Microsoft.VisualBasic.Compatibility): the functions of
' its module VB6.Support that the code calls. Format follows VB6's own format codes, not those of .NET
' (there "m" is the month, "@" a character placeholder, "ggg"/"ee" the Japanese era name and year).

Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Module Support

        ' VB6's Format. A number format takes numbers and strings that read as numbers; a date format
        ' takes dates, strings that read as dates and numbers as date serials; "@" places characters
        ' from the right. Anything the format does not fit comes back as text, Null as "".
        Public Function Format(ByVal Expression As Object, Optional ByVal Style As String = "") As String
            If Expression Is Nothing OrElse IsDBNull(Expression) Then Return ""
            If Style = "" Then Return CStr(Expression)
            If Style.Contains("@") Then Return FormatChars(CStr(Expression), Style)
            If Style.Trim("0"c, "#"c, ","c, "."c) = "" Then
                If TypeOf Expression Is Date OrElse Not IsNumeric(Expression) Then Return CStr(Expression)
                Return CDec(Expression).ToString(Style)
            End If
            Dim d As Date
            If TypeOf Expression Is Date OrElse IsDate(Expression) Then
                d = CDate(Expression)
            ElseIf IsNumeric(Expression) Then
                d = Date.FromOADate(CDbl(Expression))
            Else
                Return CStr(Expression)
            End If
            Return FormatDate(d, Style)
        End Function

        ' Each "@" takes one character, filled from the right with spaces in front; characters beyond
        ' the placeholders stand before the first one.
        Private Function FormatChars(ByVal s As String, ByVal Style As String) As String
            Dim n As Integer = Style.Length - Style.Replace("@", "").Length
            s = s.PadLeft(n)
            Dim extra As Integer = s.Length - n
            Dim sb As New Text.StringBuilder
            Dim k As Integer = 0
            For Each c As Char In Style
                If c <> "@"c Then
                    sb.Append(c)
                ElseIf k = 0 Then
                    sb.Append(s, 0, extra + 1)
                    k = extra + 1
                Else
                    sb.Append(s(k))
                    k += 1
                End If
            Next
            Return sb.ToString()
        End Function

        Private Function FormatDate(ByVal d As Date, ByVal Style As String) As String
            Dim jc As New JapaneseCalendar()
            Dim sb As New Text.StringBuilder
            Dim i As Integer = 0
            Do While i < Style.Length
                Dim c As Char = Style(i)
                Dim lc As Char = Char.ToLowerInvariant(c)
                If c = "\"c AndAlso i + 1 < Style.Length Then
                    sb.Append(Style(i + 1))
                    i += 2
                    Continue Do
                ElseIf c = """"c Then
                    Dim e As Integer = Style.IndexOf(""""c, i + 1)
                    If e < 0 Then e = Style.Length
                    sb.Append(Style, i + 1, e - i - 1)
                    i = e + 1
                    Continue Do
                ElseIf "ymdge".IndexOf(lc) < 0 Then
                    sb.Append(c)
                    i += 1
                    Continue Do
                End If
                Dim n As Integer = 1
                Do While i + n < Style.Length AndAlso Char.ToLowerInvariant(Style(i + n)) = lc
                    n += 1
                Loop
                i += n
                Select Case lc
                    Case "y"c
                        If n >= 3 Then
                            sb.Append(d.Year.ToString("0000"))
                        ElseIf n = 2 Then
                            sb.Append((d.Year Mod 100).ToString("00"))
                        Else
                            sb.Append(d.DayOfYear)
                        End If
                    Case "m"c
                        sb.Append(d.Month.ToString(If(n >= 2, "00", "0")))
                    Case "d"c
                        sb.Append(d.Day.ToString(If(n >= 2, "00", "0")))
                    Case "g"c
                        ' Eras 1 to 5 of JapaneseCalendar: Meiji, Taisho, Showa, Heisei, Reiwa.
                        Dim era As Integer = jc.GetEra(d) - 1
                        If n = 1 Then
                            sb.Append("MTSHR"(era))
                        ElseIf n = 2 Then
                            sb.Append("明大昭平令"(era))
                        Else
                            sb.Append("明治大正昭和平成令和".Substring(era * 2, 2))
                        End If
                    Case "e"c
                        sb.Append(jc.GetYear(d).ToString(If(n >= 2, "00", "0")))
                End Select
            Loop
            Return sb.ToString()
        End Function

        Public Function TwipsPerPixelX() As Single
            Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                Return 1440.0F / g.DpiX
            End Using
        End Function

        Private Function TwipsPerPixelY() As Single
            Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                Return 1440.0F / g.DpiY
            End Using
        End Function

        Public Function PixelsToTwipsX(ByVal X As Double) As Double
            Return X * TwipsPerPixelX()
        End Function

        Public Function PixelsToTwipsY(ByVal Y As Double) As Double
            Return Y * TwipsPerPixelY()
        End Function

        Public Function TwipsToPixelsX(ByVal X As Double) As Double
            Return X / TwipsPerPixelX()
        End Function

        Public Function TwipsToPixelsY(ByVal Y As Double) As Double
            Return Y / TwipsPerPixelY()
        End Function

        ' The ItemData of a ComboBox or ListBox entry (0 for an entry that is not a ListBoxItem).
        Public Function GetItemData(ByVal LB As Control, ByVal Index As Integer) As Integer
            Dim item As Object = ListItem(LB, Index)
            If TypeOf item Is ListBoxItem Then Return DirectCast(item, ListBoxItem).ItemData
            Return 0
        End Function

        Public Function GetItemString(ByVal LB As Control, ByVal Index As Integer) As String
            Return DirectCast(LB, ListControl).GetItemText(ListItem(LB, Index))
        End Function

        Private Function ListItem(ByVal LB As Control, ByVal Index As Integer) As Object
            If TypeOf LB Is ComboBox Then Return DirectCast(LB, ComboBox).Items(Index)
            Return DirectCast(LB, ListBox).Items(Index)
        End Function

        Public Function FontChangeSize(ByVal CurrentFont As Font, ByVal Size As Decimal) As Font
            Return New Font(CurrentFont.FontFamily, CSng(Size), CurrentFont.Style, GraphicsUnit.Point, CurrentFont.GdiCharSet, CurrentFont.GdiVerticalFont)
        End Function

    End Module

End Namespace
