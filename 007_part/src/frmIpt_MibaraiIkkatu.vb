' Holds the controls and fields of a Windows Forms form built around an editable grid, a comment
' text box, a month combo box and three pairs of total labels inside panels. The constructor runs
' InitializeComponent before anything else, so every WithEvents control below is set up by that
' call, and event handlers attached through Handles clauses are wired when the call assigns each
' control. The fields keep shared state for the form's other members: a column definition table,
' SQL condition fragments, format strings, working lists and error-cell markers.
Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports ADODB

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmIpt_MibaraiIkkatu
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes sure the base class Dispose still runs when disposing the components
        ' container throws.
        Try
            ' Components are released only on an explicit Dispose call (disposing is True) and
            ' only when the container was created; finalizer calls skip this step.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents DataGridViewComboBoxColumn1 As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgMibaraiIkkatu As DataGridViewEx
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents NO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GyoshaCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GyoshaName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KeiriKubun As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents KamokuCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KamokuName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Kingaku As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Tekiyo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents DenpyoComment As System.Windows.Forms.GroupBox
    Friend WithEvents Gatubun As System.Windows.Forms.Label
    Friend WithEvents txtCmt As System.Windows.Forms.TextBox
    Friend WithEvents PanelKingaku As System.Windows.Forms.Panel
    Friend WithEvents PanelKingaku_3 As System.Windows.Forms.Panel
    Friend WithEvents lblTotalC As System.Windows.Forms.Label
    Friend WithEvents lblTotalPriceC As System.Windows.Forms.Label
    Friend WithEvents PanelKingaku_2 As System.Windows.Forms.Panel
    Friend WithEvents lblTotalB As System.Windows.Forms.Label
    Friend WithEvents lblTotalPriceB As System.Windows.Forms.Label
    Friend WithEvents PanelKingaku_1 As System.Windows.Forms.Panel
    Friend WithEvents lblTotalA As System.Windows.Forms.Label
    Friend WithEvents lblTotalPriceA As System.Windows.Forms.Label
    Friend WithEvents LabelKingakuTitle As System.Windows.Forms.Label
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents LabelStatus As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbOprtMonth As System.Windows.Forms.ComboBox
    Friend WithEvents PanelClient As System.Windows.Forms.Panel
    Friend WithEvents LabelUseAccount As Label
    Friend WithEvents Panel4 As Panel
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label

#Region "変数宣言"

#Region "列定義"
    ''' <summary>
    ''' Entries line up with grid column positions 0 through 8, as the trailing comments show. Each
    ''' pairs a header text, two flags and an IME mode. Positions 1 and 4 share the header "コード", so
    ''' a column has to be found by its index, not by its header text.
    ''' </summary>
    Private MibaraiGrid() As stMibaraiGrid = {
    New stMibaraiGrid("No", False, False, ImeMode.Disable), '0
    New stMibaraiGrid("コード", True, True, ImeMode.Disable), '1
    New stMibaraiGrid("業者名", True, False, ImeMode.Close), '2
    New stMibaraiGrid("サービス区分", True, True, ImeMode.Close), '3
    New stMibaraiGrid("コード", True, True, ImeMode.Disable), '4
    New stMibaraiGrid("科目名", True, False, ImeMode.Off), '5
    New stMibaraiGrid("金額", True, True, ImeMode.Disable), '6
    New stMibaraiGrid("備考", True, True, ImeMode.Hiragana), '7
    New stMibaraiGrid("ダミーセル", True, False, ImeMode.Hiragana)} '8
#End Region

    'セル選択時背景色
    Private SELECTION_CELL_COLOR As Color = ColorTranslator.FromOle(RGB(224, 240, 192))

    Private DenpyoMeisai As stDenpyouMeisai

    Private TargetControl As Windows.Forms.Control

    'サービス区分
    Dim column As DataGridViewComboBoxColumn = New DataGridViewComboBoxColumn()
    ''' <summary>
    ''' This field has no initializer, so it stays Nothing until some code assigns it.
    ''' </summary>
    Dim cboCol1 As DataGridViewComboBoxColumn
    Dim KeiriKubunList As List(Of ComboItemClass)
    Dim keiriId As String = "" '会計ID

    ''' <summary>
    ''' These three strings are condition fragments that follow a column name. For example,
    ''' appending the second one gives "column = 0". Their leading spaces stop the operator from
    ''' running into the column name.
    ''' </summary>
    Private SQL_WHERE_KARITOROKU As String = " Is Null "
    Private SQL_WHERE_DENPYOSAKUSEIZUMI As String = " = 0 "
    Private SQL_WHERE_SHOKIKA As String = " = 1 "

    ''' <summary>
    ''' With String.Format, a value of 1234567 becomes "1,234,567" under a culture that uses commas
    ''' for grouping. Because the pattern has no decimal places, fractions are rounded away.
    ''' </summary>
    Private FORMAT_MONEY As String = "{0:#,0}"

#Region "フラグ変数"
    'Trueの場合、発生繰入金データの新規保存
    Private _isNewMeisaiResist As Boolean = False
    'Trueの場合、発生繰入金データの更新
    Private _isReWrMeisaiResist As Boolean = False

    ''' <summary>
    ''' The list filled when the screen loads is kept apart from the working list updDgvList so the
    ''' two can be compared later.
    ''' </summary>
    Private iniUpdDgvList As List(Of MibaraiIkkatuEntryClass) '画面読込時データ
    Private updDgvList As List(Of MibaraiIkkatuEntryClass)
    Private resistList As List(Of MibaraiIkkatuEntryClass)
    Private _fndRowID As Int64 '検索する繰入金テーブルのRowID
    Private _nowMaxRowId As Integer '現在話のMAX RowId
    Private _maxId As Integer '繰入金情報に保存されているMAX RowId
#End Region

    ''' <summary>
    ''' Both fields are declared on one line and each starts at 0.
    ''' </summary>
    Private _updMiNo As Integer, _shinkiMiNo As Integer '戻り値（未払金NO)
    ''' <summary>
    ''' Each of these fields stays Nothing while no invalid combination has been found; otherwise it
    ''' holds the offending cell.
    ''' </summary>
    Private GyosyaKamokuError As DataGridViewCell = Nothing '業者と科目の組み合わせ不正がある場合のセル
    Private KamokuKamokuError As DataGridViewCell = Nothing '借方・科目と貸方・科目の組み合わせ不正がある場合のセル
    Private IsFormLoaded As Boolean = False
    Private IsMibaraiModified As Boolean = False '未収金が入力値に依って、変更されたらTrue
    ''' <summary>
    ''' The value -1 means no row has been clicked yet, because real row indexes start at 0.
    ''' </summary>
    Dim RowCellClick As Integer = -1

    Private autoCompleteSource As New AutoCompleteStringCollection
    Private _mibOprtYearMonth As Integer
    Private FISCAL_MONTH_LAST As Integer = 3
    ''' <summary>
    ''' These start/length pairs feed Substring. For a six-character value, (0, 4) gives its first
    ''' four characters and (4, 2) gives its last two.
    ''' </summary>
    Private STR_IDX_MONTH_START As Integer = 4
    Private STR_LEN_MONTH As Integer = 2
    Private STR_IDX_YEAR_START As Integer = 0
    Private STR_LEN_YEAR As Integer = 4
    ''' <summary>
    ''' 13 is the carriage-return code, which is the character the Enter key produces in KeyPress.
    ''' </summary>
    Private ASCII_ENTER As Integer = 13
    Private UseAccount As Boolean = False
#End Region

    ''' <summary>
    ''' Controls are created here, so no control can be used before this call returns.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

End Class
