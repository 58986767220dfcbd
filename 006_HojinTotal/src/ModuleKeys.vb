Option Strict Off
Option Explicit On

Module ModuleKeys
	'----------------------------------------------------------------
	' 機能      : 入力キーコード判定用ラッパーモジュール
	' 関数名    : IsKeyNumeric() As Boolean
	'             IsKeyNumricWithHyphen() As Boolean
	' 返り値    : True  = 処理を行う
	'             False = 処理を行わない
	' 機能説明  : 数値データ、バックスペースなど必要キーの判定

	' VB6 key codes used by frmSubMenu_KeyDown.
	Public Const vbKeyD As Integer = 68
	Public Const vbKeyK As Integer = 75
	Public Const vbKeyZ As Integer = 90

	Public dateChar() As Char = {"M"c, "T"c, "S"c, "H"c}

    ''' <summary>
    ''' Returns True for the digits, Enter (13), Tab (9), "." (46) and Backspace (8). Every other
    ''' key is rejected.
    ''' </summary>
    Public Function IsKeyNumeric(ByVal key As Char) As Boolean
        If key >= "0" AndAlso key <= "9" Then
        ElseIf Asc(key) = 13 _
                OrElse Asc(key) = 9 _
                OrElse Asc(key) = 46 _
                OrElse Asc(key) = 8 Then
        Else
            Return False
        End If

        Return True

    End Function

    ''' <summary>
    ''' Accepts the same keys as IsKeyNumeric, plus "-".
    ''' </summary>
    Public Function IsKeyNumricWithHyphen(ByVal key As Char) As Boolean
        If key >= "0" AndAlso key <= "9" Then
        ElseIf Asc(key) = 13 _
                OrElse Asc(key) = 9 _
                OrElse Asc(key) = 46 _
                OrElse Asc(key) = 8 _
                OrElse key = "-" Then
        Else
            Return False
        End If

        Return True

    End Function

    Public Function CheckDateKey(ByVal key As Char) As Boolean
        For i As Integer = 0 To dateChar.Length - 1
            ' The match is case-sensitive, so the lowercase letters are rejected.
            If key = dateChar(i) Then
                Return True
            End If
        Next

        Return False

    End Function

    Public Function IsMaxLength(ByRef textBox As TextBox, ByVal key As Char) As Char
        Dim CtrlC As Char

        Dim tmpKey As Char = key

        CtrlC = Chr(3)

        ' Ctrl+C arrives as Chr(3), so copying keeps the selection. Any printable key clears the
        ' selection first, so the length check below counts the text without it.
        If textBox.SelectionLength > 0 AndAlso key <> CtrlC AndAlso key >= " "c Then
            'テキストボックスで文字が選択されて、印字可能な文字が入力された場合は、
            '選択文字列を消去する

            'KeyDown中に、テキストボックスの選択文字列を解除するため、
            'テキストボックスの SelectedText プロパティを消去します。 
            textBox.SelectedText = ""
        End If

        '最大入力文字制限をチェック
        If textBox.MaxLength > 0 Then
            Try
                '設定する値が最大文字数を超える場合は入力されたキーを無視する
                If key >= " "c AndAlso LenB(textBox.Text & key) > textBox.MaxLength Then
                    ' The caller receives Chr(0) in place of the typed key.
                    tmpKey = Chr(0)
                End If
            Catch
            End Try
        End If

        Return tmpKey

    End Function

    ' Returns key, or 0 when the typed character would take text past maxLength Shift_JIS bytes.
    Public Function InputMaxLength(ByVal text As String, ByVal maxLength As Integer, ByVal key As Integer) As Integer
        If maxLength > 0 AndAlso key >= 32 AndAlso LenB(text & ChrW(key)) > maxLength Then Return 0
        Return key
    End Function

    ''' <summary>
    ''' For example, "aあ" gives 3.
    ''' </summary>
    Public Function LenB(ByVal Value As String) As Integer

        Dim SJIS As System.Text.Encoding

        SJIS = System.Text.Encoding.GetEncoding("Shift_JIS")

        Return SJIS.GetByteCount(Value)

    End Function

End Module
