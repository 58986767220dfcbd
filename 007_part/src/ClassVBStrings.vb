Public Class ClassVBStrings

    ''' <summary>
    ''' VBのLenB関数 Shift_JISを使用して長さを返す
    ''' </summary>
    ''' <param name="stTarget">文字列</param>
    ''' <returns>長さ</returns>
    Public Shared Function LenB(ByVal stTarget As String) As Integer
        ' Same Shift_JIS byte count as ClassStrings.LenB.
        Return System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(stTarget)
    End Function

End Class
