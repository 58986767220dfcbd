Imports System.Drawing.Drawing2D
Imports ADODB


Module ModuleComboBox

	''' <summary>Combo値の表示上の名称と内部値を保持する</summary>
	Public Structure ComboItem

		''' <summary>コンボに表示するテキスト</summary>
		Public Text As String

		''' <summary>コンボに格納されているデータ</summary>
		Public Data As Integer

		''' <summary>コンボに格納されているデータ</summary>
		Public OptionText As String
		' ========================================================================================

		''' <summary>オブジェクトの表示文字列を取得する</summary>
		''' <remarks>コンボボックスの大量表示時に便利です</remarks>
		Public Overrides Function ToString() As String
			' Combo boxes holding ComboItem values show Text, while Data and OptionText stay
			' available from the selected item.
			Return Text
		End Function

		''' <summary>コンストラクタ</summary>
		Public Sub New(ByVal st As String, ByVal it As Integer, Optional ByVal st_1 As String = "")
			' OptionText takes st_1 only when it is given; Text and Data are always set.
			Text = st
			Data = it
			OptionText = st_1
		End Sub
	End Structure



End Module
