''' <summary>
''' Converts a numeric code, passed as any object, into a short display label by comparing its
''' integer value against a fixed set of codes. Non-numeric input yields a single space, code 0
''' yields an empty string, and a numeric code with no entry comes back as its own text.
''' </summary>
Module ModuleZeiKubun
    ''' <summary>
    ''' Members carry explicit values, so numbers stored elsewhere keep their meaning even if the
    ''' members are reordered.
    ''' </summary>
    Enum enumZeiKubun
        None = 0
        Honsoku = 1
        Kani = 2
    End Enum

    ''' <summary>
    ''' TaxStr may be a string or a number; only its numeric value picks the label, so "0051" and 51
    ''' give the same result.
    ''' </summary>
    Public Function GetShortTaxName(ByVal TaxStr As Object) As String
        ' A single space, not an empty string, is what non-numeric input returns, which lets
        ' callers tell it apart from code 0.
        Dim ret As String = " "

        If IsNumeric(TaxStr) = False Then

        Else

            ' Preset to the input's own text, so a numeric code that matches no branch below, such
            ' as 250, comes back as "250".
            ret = CStr(TaxStr)

            Dim taxName As Integer
            ' CInt rounds fractions to the nearest even integer, so "1.5" becomes 2 and gets code
            ' 2's label; a value outside the Integer range throws OverflowException.
            taxName = CInt(TaxStr)
            ' Every code tested in this chain is distinct, so the order of the branches does not
            ' change the result.
            If taxName = 0 Then
                ' Code 0 maps to an empty label rather than to the text "0" set above.
                ret = ""
            ElseIf taxName = 1 Then
                ret = "不課①"
            ElseIf taxName = 2 Then
                ret = "不課②"
            ElseIf taxName = 3 Then
                ret = "不課③"
            ElseIf taxName = 11 Then
                ret = "課収入"
            ElseIf taxName = 31 Then
                ret = "非収入"
            ElseIf taxName = 51 Then
                ret = "課税Ａ"
            ElseIf taxName = 61 Then
                ret = "課税Ｂ"
            ElseIf taxName = 71 Then
                ret = "課税Ｃ"
            ElseIf taxName = 81 Then
                ret = "課税外"
            ElseIf taxName = 90 Then
                ret = "未確定"

            ElseIf taxName = 99 Then
                ret = "内部サ"
            ElseIf taxName = 98 Then
                ret = "内部拠"

            ElseIf taxName = 97 Then
                ret = "内部事"
            ElseIf taxName = 91 Then
                ret = "内取引"

            ElseIf taxName = 111 Then
                ret = "課税①"
            ElseIf taxName = 112 Then
                ret = "課税②"
            ElseIf taxName = 113 Then
                ret = "課税③"
            ElseIf taxName = 114 Then
                ret = "課税④"
            ElseIf taxName = 115 Then
                ret = "課税⑤"
            ElseIf taxName = 116 Then
                ret = "課税⑥"

            ElseIf taxName = 5 Then
                ret = "不課税"

            ElseIf taxName = 1101 Then
                ret = "課税8"
            ElseIf taxName = 1102 Then
                ret = "課税10"
            ElseIf taxName = 1103 Then
                ret = "課税軽"

            ElseIf taxName = 1111 Then
                ret = "課①8"
            ElseIf taxName = 1112 Then
                ret = "課①10"
            ElseIf taxName = 1113 Then
                ret = "課①軽"

            ElseIf taxName = 1121 Then
                ret = "課②8"
            ElseIf taxName = 1122 Then
                ret = "課②10"
            ElseIf taxName = 1123 Then
                ret = "課②軽"

            ElseIf taxName = 1131 Then
                ret = "課③8"
            ElseIf taxName = 1132 Then
                ret = "課③10"
            ElseIf taxName = 1133 Then
                ret = "課③軽"

            ElseIf taxName = 1141 Then
                ret = "課④8"
            ElseIf taxName = 1142 Then
                ret = "課④10"
            ElseIf taxName = 1143 Then
                ret = "課④軽"

            ElseIf taxName = 1151 Then
                ret = "課⑤8"
            ElseIf taxName = 1152 Then
                ret = "課⑤10"
            ElseIf taxName = 1153 Then
                ret = "課⑤軽"

            ElseIf taxName = 1161 Then
                ret = "課⑥8"
            ElseIf taxName = 1162 Then
                ret = "課⑥10"
            ElseIf taxName = 1163 Then
                ret = "課⑥軽"

            ElseIf taxName = 5101 Then
                ret = "課Ａ8"
            ElseIf taxName = 5102 Then
                ret = "課Ａ10"
            ElseIf taxName = 5103 Then
                ret = "課Ａ軽"

            ElseIf taxName = 6101 Then
                ret = "課Ｂ8"
            ElseIf taxName = 6102 Then
                ret = "課Ｂ10"
            ElseIf taxName = 6103 Then
                ret = "課Ｂ軽"

            ElseIf taxName = 7101 Then
                ret = "課Ｃ8"
            ElseIf taxName = 7102 Then
                ret = "課Ｃ10"
            ElseIf taxName = 7103 Then
                ret = "課Ｃ軽"

            End If


        End If

        ' Tracing "1102": IsNumeric passes, ret first becomes "1102", CInt gives 1102, and the
        ' matching branch overwrites ret with "課税10".
        Return ret
    End Function

End Module
