Imports ADODB

''' <summary>
''' リストボックスにオブジェクトを表示するための単純なラッパークラス
''' </summary>
Public Class ListItem
	''' <summary>項目の内容</summary>
	Public Data As String

	''' <summary>項目の表示値</summary>
	Public Value As String

	' ================================================================================

	''' <summary>コンストラクタ</summary>
	Public Sub New(ByVal Data As Integer, ByVal Value As String)
		' The Integer is kept only in its string form, so Data reads back as text.
		Me.Data = CStr(Data)
		Me.Value = Value
	End Sub

	''' <summary>オブジェクトの表示文字列を取得する</summary>
	''' <remarks>コンボボックスの大量表示時に便利です</remarks>
	Public Overrides Function ToString() As String
		' Controls that display items through ToString show Value, not Data.
		Return Value
	End Function
End Class
