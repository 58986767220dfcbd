''' <summary>
''' リストビュー項目を列の値を使って比較し、並べ替えするためのクラス。
''' </summary>
Public Class ListViewItemComparer
	Implements IComparer

	''' <summary>項目を並べ替える列番号</summary>
	Private _column As Integer

	''' <summary>昇順・降順</summary>
	Private _order As SortOrder

	' -------------------------------------------------------------------------------------

	''' <summary>選択列番号を取得・設定する</summary>
	Public Property Column() As Integer
		Get
			Return _column
		End Get
		Set(ByVal Value As Integer)
			' Setting the column already in use flips Ascending and Descending, and None stays
			' None. Setting a different column keeps the current order.
			If _column = Value Then
				' 前回と同じ列の場合ソート順を反転する
				If _order = SortOrder.Ascending Then
					_order = SortOrder.Descending
				ElseIf _order = SortOrder.Descending Then
					_order = SortOrder.Ascending
				End If
			End If
			_column = Value
		End Set
	End Property

	''' <summary>並べ替え順を指定する</summary>
	Public Property Order() As SortOrder
		Get
			Return _order
		End Get
		Set(ByVal Value As SortOrder)
			_order = Value
		End Set
	End Property

	' -------------------------------------------------------------------------------------

	''' <summary>デフォルトコンストラクタ</summary>
	Public Sub New()
		' 列0、昇順
		_column = 0
		_order = SortOrder.Ascending
		' _columnModes stays Nothing, so _mode applies to every column.
		_mode = ComparerMode.String
	End Sub

	''' <summary>コンストラクタ</summary>
	Public Sub New(ByVal col As Integer, ByVal ord As SortOrder, ByVal cmod As ComparerMode)
		_column = col
		_order = ord
		_mode = cmod
	End Sub

	' -------------------------------------------------------------------------------------
	''' <summary>比較する様式</summary>
	''' <remarks>
	''' 比較する形式を指定する列挙型
	''' </remarks>
	Public Enum ComparerMode
		[String] = 0

		[Integer] = 1

		DateTime = 2
	End Enum

	''' <summary>
	''' Fallback comparison mode, used when _columnModes is Nothing or has no entry at _column.
	''' </summary>
	Private _mode As ComparerMode

	''' <summary>比較する様式</summary>
	Public Property Mode() As ComparerMode
		Get
			Return _mode
		End Get
		Set(ByVal Value As ComparerMode)
			_mode = Value
		End Set
	End Property

	' -------------------------------------------------------------------------------------

	Private _columnModes() As ComparerMode

	''' <summary>列毎の比較形式を設定する</summary>
	Public WriteOnly Property ColumnModes() As ComparerMode()
		Set(ByVal Value As ComparerMode())
			_columnModes = Value
		End Set
	End Property

	''' <summary>2つの項目を比較する</summary>
	Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer _
		Implements IComparer.Compare
		Dim result As Integer = 0

		' Both arguments must be ListViewItem, or CType throws InvalidCastException. Each item
		' also needs a SubItems entry at _column.
		Dim itemx As ListViewItem = CType(x, ListViewItem)
		Dim itemy As ListViewItem = CType(y, ListViewItem)

		Dim cmpMode As ComparerMode = _mode
		' A per-column entry wins only if the array has an index for _column. For example, a
		' 2-element array covers columns 0 and 1, and column 2 falls back to _mode.
		If Not _columnModes Is Nothing _
			AndAlso _columnModes.Length > _column Then
			cmpMode = _columnModes(_column)
		End If

		' 列毎の値を比較する
		Select Case cmpMode
			Case ComparerMode.String
				result = String.Compare(itemx.SubItems(_column).Text, _
					itemy.SubItems(_column).Text)
			Case ComparerMode.Integer
				Dim vx As Integer = 0
				Dim vy As Integer = 0
				' TryParse leaves the value at 0 on failure, so non-numeric text sorts as zero.
				Int32.TryParse(itemx.SubItems(_column).Text, vx)
				Int32.TryParse(itemy.SubItems(_column).Text, vy)
				result = vx.CompareTo(vy)
			Case ComparerMode.DateTime
				' DateTime.Parse throws FormatException for text that is not a date, and the
				' exception propagates out of Compare.
				result = DateTime.Compare(DateTime.Parse(itemx.SubItems(_column).Text), _
					DateTime.Parse(itemy.SubItems(_column).Text))
		End Select

		'ソートするときの順序を逆にする
		If _order = SortOrder.Descending Then
			result = -result
		ElseIf _order = SortOrder.None Then
			' SortOrder.None makes every pair compare equal, so the relative order of items is
			' left to the sort algorithm.
			result = 0
		End If

		Return result
	End Function

End Class
