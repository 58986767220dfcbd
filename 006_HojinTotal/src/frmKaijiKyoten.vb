
' Declares the shared state and constants of a partial form class: edit mode and code type,
' loading and event flags, registry key names, column indexes for a group grid and a three-column
' edit grid, paper size codes, a display line limit, a drag start point and the previous search
' values.
Partial Friend Class frmKaijiKyoten

	'-----------------------------------------------------------------------------------------------------------
	'目的:共通
	'-----------------------------------------------------------------------------------------------------------

    Private EditCodeType As Integer '開示科目編集時に現在のコードタイプ


	'-----------------------------------------------------------------------------------------------------------
	'目的:Treeviewに関する
	'-----------------------------------------------------------------------------------------------------------
	Dim StartDisplay As Boolean = False '「起動時表示」チェックボックスイベントの対象となるかどうかのフラグ
	'Register_Mode のレジストリキー
	Const KEY_GROUP As String = "GROUP_DATA" 'グループ
	Const KEY_ACCOUNT As String = "ACCOUNT_DATA" '勘定科目



	Const OFF_BREAKEDOWN As Integer = 0 '内訳OFF
	Const ON_BREAKEDOWN As Integer = 1 '内訳ON

    ''' <summary>
    ''' Goes with the three MODE_ constants below, valued 0, 1 and 2.
    ''' </summary>
    Dim Mode_State As Integer '現在の編集モード
    Const MODE_ADD_NEW As Integer = 0
    Const MODE_EDITION As Integer = 1
    Const MODE_VIEW As Integer = 2

	Dim ProgramRanning As Boolean '初期状態のロード中かどうかのフラグ

	'グループグリッドの列定義
	Const GROUP_COL_NO As Integer = 0
	Const GROUP_COL_BUNRUI As Integer = 1
	Const GROUP_COL_NAME As Integer = 2

	'編集グリッドの列定義
	Const EDIT_GRID_COLS As Integer = 3
	''' <summary>
	''' The indexes 0 to 2 match EDIT_GRID_COLS of 3.
	''' </summary>
	Const EDIT_COL_CODE As Integer = 0
	Const EDIT_COL_BREAKEDOWN As Integer = 1
	Const EDIT_COL_NAME As Integer = 2

    Dim TPaperSize As Integer

    ''' <summary>
    ''' Codes 0 to 2 that go with TPaperSize.
    ''' </summary>
    Const A4vert As Integer = 0
    Const A4hori As Integer = 1
    Const A3vert As Integer = 2

	Dim CountEditFlag As Boolean '編集回数を数えるかどうかのフラグ
	'編集一覧グリッドの行数
	'ポジションコントロールのための一覧表示のバッファ数
	Public Const GRID_MAX_LINES As Integer = 256 '最大表示数

    ''' <summary>
    ''' Starts at (0, 0) until it is set.
    ''' </summary>
    Dim mouseDownPoint As New System.Drawing.Point() 'ドラッグイベント用

	Dim Expand As Boolean = False

	Dim BeforeSearch As String = ""
    Dim BeforeKaijiBunrui As ModuleComboBox.ComboItem = Nothing

End Class
