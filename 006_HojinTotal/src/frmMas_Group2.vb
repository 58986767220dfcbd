' Declares the controls and state fields of a Windows Forms dialog with two DataGridViews, a
' search box and button, and panels divided by splitters. The constructor builds the controls
' through InitializeComponent, and Dispose releases the components container before the base form.
' Named constants fix grid column positions, mode values, breakdown flag values and paper size
' codes.
Option Strict Off
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmMas_Group2
    Inherits System.Windows.Forms.Form
    '----------------------------------------------------------------------------------------
    '　　機能：グループマスタ登録画面
    '----------------------------------------------------------------------------------------

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' The container is disposed only on explicit disposal, and the null check covers a form
        ' whose designer container was never created.
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base form is disposed last, whether or not Disposing is true.
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses attach event handlers to these controls, and assigning a new
    ''' control to a field moves its handlers to that control.
    ''' </summary>
    Friend WithEvents TopPanel As Panel
    Friend WithEvents MIddlePanel As Panel
    Friend WithEvents EditGrid As DataGridView
    Friend WithEvents PanelTopButton As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents PanelEdit As Panel
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents PanelSyuukei As Panel
    Friend WithEvents Splitter1 As Splitter
    Friend WithEvents PanelBottomSplitter As Panel
    Friend WithEvents PanelButton As Panel
    Friend WithEvents ToolTip1 As ToolTip
    Friend WithEvents Splitter2 As Splitter
    Friend WithEvents PanelSyukeiList As Panel
    Friend WithEvents GroupGrid As DataGridView
    Friend WithEvents PanelSyukeiTitle As Panel
    Friend WithEvents Label3 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents btnAllOpen As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents TextBoxSearch As TextBox
    Friend WithEvents ButtonSearch As Button

    ' GridEdit状態
    Private EditCodeType As Integer

    Private StartDisplay As Boolean = False

    ' 内訳表示/非表示用
    Private Const ON_BREAKEDOWN As Integer = 1
    ''' <summary>
    ''' Breakdown flags are stored as integers: 1 shows the breakdown, 0 hides it.
    ''' </summary>
    Private Const OFF_BREAKEDOWN As Integer = 0
    '' Dialogデータ記憶用
    Private Const KEY_SISETU As String = "SISETU_DATA"

    Private Const KEY_GROUP As String = "GROUP_DATA"

    Private Const KEY_ACCOUNT As String = "ACCOUNT_DATA"

    '' モード
    Private Mode_State As Integer
    ''' <summary>
    ''' Mode_State is an Integer, so it starts at 0, which is MODE_ADD_NEW, until it is assigned.
    ''' </summary>
    Private Const MODE_ADD_NEW As Integer = 0
    Private Const MODE_EDITION As Integer = 1
    Private Const MODE_VIEW As Integer = 2

    Private ProgramRanning As Boolean

    '=====================================================================================
    '   ＧＲＩＤ.列数　定義
    '=====================================================================================
    ' ｸﾞﾙｰﾌﾟﾘｽﾄ
    Private Const GROUP_COL_NO As Integer = 0
    Private Const GROUP_COL_NAME As Integer = 1
    ' 編集リスト
    Private Const EDIT_GRID_COLS As Integer = 3

    ''' <summary>
    ''' Indices 0 to 2 stay below EDIT_GRID_COLS (3), so index 3 would fall outside the edit
    ''' columns.
    ''' </summary>
    Private Const EDIT_COL_CODE As Integer = 0
    Private Const EDIT_COL_BREAKEDOWN As Integer = 1
    ' 1, 2段、内訳の判定用
    Private Const EDIT_COL_NAME As Integer = 2
    ' The same three columns of each group in EditGrid: code, breakdown flag, name.
    Private Const COL_FIELD0 As Integer = 0
    ''' <summary>
    ''' COL_FIELD1 (1) and COL_FIELD2 (2) equal EDIT_COL_BREAKEDOWN and EDIT_COL_NAME, so changing
    ''' one set of values without the other splits the two names apart.
    ''' </summary>
    Private Const COL_FIELD1 As Integer = 1
    Private Const COL_FIELD2 As Integer = 2
    ' Mode_State 2 (MODE_VIEW) is the read-only state.
    Private Enum ModeStateConstant
        ''' <summary>
        ''' ModeStateOthers has the same value as MODE_VIEW (2), so a comparison against either
        ''' gives the same result.
        ''' </summary>
        ModeStateOthers = 2
    End Enum

    '=========================================================
    '   帳票印刷時の用紙設定
    '=========================================================
    Private TPaperSize As Integer
    ''' <summary>
    ''' TPaperSize starts at 0, which is A4vert.
    ''' </summary>
    Private Const A4vert As Integer = 0
    Private Const A4hori As Integer = 1
    Private Const A3vert As Integer = 2

    Private CountEditFlag As Boolean

    ' グリッドの最大行数の定義
    Public Const GRID_MAX_LINES As Integer = 256

    ''' <summary>
    ''' Point.Empty is (0, 0) until a mouse position is stored.
    ''' </summary>
    Dim mouseDownPoint As Point = Point.Empty

    Private Expand As Boolean = False

    '検索後再クリック即復元用変数
    Private BeforeSearch As String = ""

End Class
