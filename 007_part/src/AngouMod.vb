Option Strict On
Option Explicit On


Module AngouMod
	''' <summary>
	''' Adds Number to the character code at odd positions and subtracts it at even ones, then XORs
	''' with 10 - Number: with Number 3, 'A' (65) at position 1 gives 68 Xor 7 = 67 ('C').
	''' </summary>
	Public Function EncyptPassword(ByRef Number As Byte, ByRef DecryptedPassword As String) As Object
		Dim i As Byte ' 文字数カウンタ用の変数
		Dim EncyptedPassword As String = "" ' 暗号化パスワード用の変数

		For i = 1 To CByte(Len(DecryptedPassword)) '暗号化開始
			Dim c As Short
			c = CShort(Asc(Mid$(DecryptedPassword, i, 1))) '文字コードにする

			If i Mod 2 = 0 Then '偶数
				c -= Number
			Else '奇数
				c += Number
			End If

			c = CShort(c Xor (10 - Number))

			EncyptedPassword += Chr(c) '文字にしてから追加

		Next
		Return EncyptedPassword '文字列で返す

	End Function

	''' <summary>
	''' Inverts EncyptPassword by running the steps in reverse order, XOR first and then the shift:
	''' 67 Xor 7 = 68, and subtracting 3 at position 1 gives 65.
	''' </summary>
	Public Function DecryptedPassword(ByRef Number As Byte, ByRef EncyptPassword As String) As Object
		Dim i As Byte ' 文字数カウンタ用の変数
		Dim PlainPassword As String = "" ' 復号化パスワード用の変数

		For i = 1 To CByte(Len(EncyptPassword)) '復号化開始
			Dim c As Short
			c = CShort(Asc(Mid$(EncyptPassword, i, 1)) Xor (10 - Number))

			If i Mod 2 = 0 Then '偶数
				c += Number
			Else '奇数
				c -= Number

			End If

			PlainPassword += Chr(c)

		Next
		Return PlainPassword '文字列で返す

	End Function

End Module
