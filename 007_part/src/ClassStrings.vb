''' <summary>
''' Groups string helpers for Japanese input: key filters that return the key code to accept a key
''' or 0 to cancel it, byte lengths measured in Shift_JIS, and conversion between small and large
''' kana. The kana conversions run through six parallel tables in which the same index holds the
''' same sound, so a conversion is a series of whole-string replacements from one table into its
''' partner. InputMaxLength joins the Shift_JIS length with a TextBox's MaxLength to refuse keys
''' that would overflow it.
''' </summary>
Public Class ClassStrings

    ''' <summary>
    ''' All six tables have nine entries in the same order; the conversion methods pair entry i of
    ''' one table with entry i of another, so an entry added to one table must be added at the same
    ''' index in the others.
    ''' </summary>
    Private Shared KATAKANA_H_SMALL() As String = {"ｯ", "ｧ", "ｨ", "ｩ", "ｪ", "ｫ", "ｬ", "ｭ", "ｮ"}
    Private Shared KATAKANA_SMALL() As String = {"ッ", "ァ", "ィ", "ゥ", "ェ", "ォ", "ャ", "ュ", "ョ"}
    Private Shared HIRAGANA_SMALL() As String = {"っ", "ぁ", "ぃ", "ぅ", "ぇ", "ぉ", "ゃ", "ゅ", "ょ"}
    Private Shared KATAKANA_H_LARGE() As String = {"ﾂ", "ｱ", "ｲ", "ｳ", "ｴ", "ｵ", "ﾔ", "ﾕ", "ﾖ"}
    Private Shared KATAKANA_LARGE() As String = {"ツ", "ア", "イ", "ウ", "エ", "オ", "ヤ", "ユ", "ヨ"}
    Private Shared HIRAGANA_LARGE() As String = {"つ", "あ", "い", "う", "え", "お", "や", "ゆ", "よ"}

    ''' <summary>
    ''' 数字のみ入力の制限をかける関数
    ''' </summary>
    ''' <param name="KeyCode">キーコード</param>
    Public Shared Function IsNumeric(ByVal KeyCode As Integer) As Integer

        ' Codes 48 to 57 are the ASCII digits 0 to 9 and 13 is carriage return; any code not
        ' listed returns 0, the value used here to cancel the key.
        Dim result As Integer = 0

        '数字,TAB,BS,DELキー以外が入力された場合、入力キャンセル
        '数字キーの入力を許可する
        If ((KeyCode >= 48 And KeyCode <= 57) _
            Or KeyCode = 9 _
            Or KeyCode = 8 _
            Or KeyCode = 46 _
            Or KeyCode = 13) Then
            result = KeyCode
        End If

        Return result

    End Function

    ''' <summary>
    ''' Besides the codes IsNumeric accepts, 44 and 45 (ASCII comma and minus) pass; SyosuTen
    ''' selects which of the two lists below is tested.
    ''' </summary>
    Public Shared Function IsDecimal(ByVal KeyCode As Integer, ByVal SyosuTen As Boolean) As Integer

        Dim result As Integer = 0

        '数字,TAB,BS,DELキー以外が入力された場合、入力キャンセル
        If (SyosuTen = False) Then
            '数字キーの入力を許可する
            If ((KeyCode >= 48 AndAlso KeyCode <= 57) _
                OrElse (KeyCode = 45 _
                OrElse KeyCode = 44 _
                OrElse KeyCode = 9 _
                OrElse KeyCode = 8 _
                OrElse KeyCode = 46 _
                OrElse KeyCode = 13)) Then
                result = KeyCode
            End If
        Else
            If ((KeyCode >= 48 AndAlso KeyCode <= 57) _
                OrElse (KeyCode = 45 _
                OrElse KeyCode = 44 _
                OrElse KeyCode = 46 _
                OrElse KeyCode = 9 _
                OrElse KeyCode = 8 _
                OrElse KeyCode = 46 _
                OrElse KeyCode = 13)) Then
                result = KeyCode
            End If
        End If

        Return result

    End Function

    ''' <summary>
    ''' Accepts the same codes as IsDecimal; And and Or here evaluate every comparison, which gives
    ''' the same result as the short-circuit forms.
    ''' </summary>
    Public Shared Function IsCurrency(ByVal KeyCode As Integer) As Integer

        Dim result As Integer = 0

        If ((KeyCode >= 48 And KeyCode <= 57) _
            Or KeyCode = 45 _
            Or KeyCode = 44 _
            Or KeyCode = 9 _
            Or KeyCode = 8 _
            Or KeyCode = 46 _
            Or KeyCode = 13) Then
            result = KeyCode
        End If

        Return result

    End Function

    ''' <summary>
    ''' VBのLenB関数 Shift_JISを使用して長さを返す
    ''' </summary>
    ''' <param name="Value">文字列</param>
    ''' <returns>長さ</returns>
    Public Shared Function LenB(ByVal Value As String) As Integer
        ' Shift_JIS stores ASCII and half-width katakana in one byte and full-width characters in
        ' two, so "ｱア" gives 3 where Len gives 2.
        Return System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(Value)
    End Function

    ''' <summary>
    ''' InputMaxLength
    ''' </summary>
    Public Shared Function InputMaxLength(ByRef textBox As System.Windows.Forms.TextBox, ByVal key As Integer) As Integer

        ' The key is returned unchanged unless the length check below rejects it with 0.
        Dim result As Integer = key

        '選択文字列があれば、それを削除する
        If (textBox.SelectionLength > 0 AndAlso (key < 0 OrElse key >= 32)) Then
            ' The selection is removed first, except for control codes below space, so that the
            ' check below measures the text without it. Double-byte codes from Asc are negative.
            textBox.SelectedText = ""
        End If

        ' MaxLength 0 skips the check. With MaxLength 10 and Text "abcdefghij", key 65 makes LenB
        ' 11 > 10 and returns 0, while key 8 is below space and passes. A selection deleted above
        ' stays deleted even when the key is then rejected.
        If (textBox.MaxLength > 0) Then
            '入力可能文字数を超えていれば入力禁止にする
            Try
                ' Any exception from Chr or the length check is swallowed, leaving the key
                ' accepted.
                If ((Chr(key) >= " "c) AndAlso LenB(textBox.Text & Chr(key)) > textBox.MaxLength) Then
                    result = 0
                End If
            Catch
            End Try
        End If

        Return result

    End Function

    ''' <summary>
    ''' 文字列の中に全角が含まれるかチェック
    ''' </summary>
    ''' <param name="Value">文字列</param>
    ''' <returns>判定結果</returns>
    Private Shared Function IsZenkaku(ByVal Value As String) As Boolean
        ' A double-byte character makes the byte count exceed Len: "abc" gives 3 and 3, so False,
        ' while "aア" gives 2 and 3, so True.
        Dim byteCount As Integer = System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(Value)
        Return Not (Len(Value) = byteCount)
    End Function

    ''' <summary>
    ''' 文字列が半角である事を確認する
    ''' </summary>
    ''' <param name="Value">検査する文字列</param>
    ''' <returns>true  : 半角である
    '''          false : 半角でない</returns>
    ''' <remarks>""（空文字）の場合、False を返す</remarks>
    Public Shared Function IsHankaku(ByVal Value As String) As Boolean
        ' Only ASCII letters, digits and half-width katakana from ｱ to ﾝ plus ﾞ, ﾟ and ｰ match;
        ' small half-width kana such as ｯ, spaces and symbols fall outside and give False.
        Return System.Text.RegularExpressions.Regex.IsMatch(Value, "^[a-zA-Z0-9ｱ-ﾝﾞﾟｰ]+$")
    End Function

    ''' <summary>
    ''' 文字列を変換（小文字 → 大文字、大文字 → 小文字）
    ''' </summary>
    ''' <param name="str">変換する文字列</param>
    ''' <param name="Conversion">変換条件</param>
    ''' <returns>変換された文字列</returns>
    Public Shared Function StrConv2(ByVal str As String, ByVal Conversion As ChangeType) As String

        Dim sb As New System.Text.StringBuilder

        ' Each case appends one converted string; a ChangeType value outside the listed ones
        ' yields an empty string.
        Select Case (Conversion)
            Case ChangeType.StoLKanaHerf
                sb.Append(ChangeString(str, KATAKANA_H_SMALL, KATAKANA_H_LARGE))
            Case ChangeType.StoLKataKana
                sb.Append(ChangeString(str, KATAKANA_SMALL, KATAKANA_LARGE))
            Case ChangeType.StoLHiraGana
                sb.Append(ChangeString(str, HIRAGANA_SMALL, HIRAGANA_LARGE))

            Case ChangeType.LtoSKanaHerf
                sb.Append(ChangeString(str, KATAKANA_H_LARGE, KATAKANA_H_SMALL))
            Case ChangeType.LtoSKataKana
                sb.Append(ChangeString(str, KATAKANA_LARGE, KATAKANA_SMALL))
            Case ChangeType.LtoSHiraGana
                sb.Append(ChangeString(str, HIRAGANA_LARGE, HIRAGANA_SMALL))

            ' These two cases cover all three scripts at once, where each case above touches one.
            Case ChangeType.SmallToLarge
                sb.Append(ChangeSmallToLarge(str))
            Case ChangeType.LargeToSmall
                sb.Append(ChangeLargeToSmall(str))

            Case Else
                sb.Length = 0
        End Select

        Return sb.ToString

    End Function

    ''' <summary>
    ''' 文字列を変換
    ''' </summary>
    ''' <param name="str">変換する文字列</param>
    ''' <param name="oldStrings">古い文字列</param>
    ''' <param name="newStrings">新しい文字列</param>
    Public Shared Function ChangeString( _
                      ByVal str As String, _
          ByVal oldStrings() As String, _
          ByVal newStrings() As String) As String

        Dim sb As New System.Text.StringBuilder

        sb.Append(str)

        ' Each pair is replaced across the whole text in table order; with the small half-width
        ' tables, "ｷｬｯﾄ" becomes "ｷﾔﾂﾄ".
        For i As Integer = 0 To oldStrings.GetLength(0) - 1
            ' StringBuilder.Replace changes the builder in place and returns it, so the assignment
            ' keeps the same object.
            sb = sb.Replace(oldStrings(i), newStrings(i))
        Next i

        Return sb.ToString

    End Function

    ''' <summary>
    ''' かなの小文字を大文字にする
    ''' </summary>
    ''' <param name="str">カナ文字列</param>
    ''' <returns>カナ文字列</returns>
    Public Shared Function ChangeSmallToLarge(ByVal str As String) As String

        Dim sb As New System.Text.StringBuilder

        sb.Append(str)

        ' The three passes do not interfere, because no character appears in more than one
        ' script's tables.
        For i As Integer = 0 To KATAKANA_H_SMALL.GetLength(0) - 1
            sb = sb.Replace(KATAKANA_H_SMALL(i), KATAKANA_H_LARGE(i))
        Next i

        For i As Integer = 0 To KATAKANA_SMALL.GetLength(0) - 1
            sb = sb.Replace(KATAKANA_SMALL(i), KATAKANA_LARGE(i))
        Next i

        For i As Integer = 0 To HIRAGANA_SMALL.GetLength(0) - 1
            sb = sb.Replace(HIRAGANA_SMALL(i), HIRAGANA_LARGE(i))
        Next i

        Return sb.ToString

    End Function

    ''' <summary>
    ''' かなの大文字を小文字にする
    ''' </summary>
    ''' <param name="str">カナ文字列</param>
    ''' <returns>カナ文字列</returns>
    Public Shared Function ChangeLargeToSmall(ByVal str As String) As String

        Dim sb As New System.Text.StringBuilder

        sb.Append(str)

        For i As Integer = 0 To KATAKANA_H_SMALL.GetLength(0) - 1
            ' Every large kana in the tables is shrunk, including ones that were meant to stay
            ' large: "アイ" becomes "ァィ". The loop bounds use the small tables, which are the same
            ' length.
            sb = sb.Replace(KATAKANA_H_LARGE(i), KATAKANA_H_SMALL(i))
        Next i

        For i As Integer = 0 To KATAKANA_SMALL.GetLength(0) - 1
            sb = sb.Replace(KATAKANA_LARGE(i), KATAKANA_SMALL(i))
        Next i

        For i As Integer = 0 To HIRAGANA_SMALL.GetLength(0) - 1
            sb = sb.Replace(HIRAGANA_LARGE(i), HIRAGANA_SMALL(i))
        Next i

        Return sb.ToString

    End Function

    ''' <summary>
    ''' 文字の大文字、小文字をまとめたenum
    ''' </summary>
    Public Enum ChangeType As Integer
        ''' <summary>
        ''' StrConv2 maps each value to its tables; no other method in this class reads these
        ''' numbers.
        ''' </summary>
        StoLKanaHerf = 0
        StoLKataKana = 1
        StoLHiraGana = 2

        LtoSKanaHerf = 3
        LtoSKataKana = 4
        LtoSHiraGana = 5

        SmallToLarge = 6
        LargeToSmall = 7
    End Enum

End Class
