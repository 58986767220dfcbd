' Defines the controls, disposal logic and working state of a Windows form. The form takes a month
' range from two combo boxes and has an Excel checkbox, a progress bar and a status label. Its
' fields hold the printing state: print titles, account codes, a running prior-month balance and
' left and right totals, cancel and error flags, option arrays and ADODB commands. The constructor
' builds the base form before creating the controls. Dispose releases the component container only
' on an explicit dispose.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmIpt_Motocyou
	Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード "
	''' <summary>
	''' The base form is constructed first, so InitializeComponent adds its controls to a form that
	''' is already set up.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' The component container is released only when Disposing is True, not on a finalizer
        ' path, and the base Dispose runs in either case.
        If Disposing Then
            ' components stays Nothing when the designer added nothing that needs it, so it is
            ' checked first.
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
    Friend WithEvents PanelStatus As System.Windows.Forms.Panel
    Friend WithEvents lblMsg As System.Windows.Forms.Label
    Friend WithEvents PanelBottun As System.Windows.Forms.Panel
    Friend WithEvents chkExcel As System.Windows.Forms.CheckBox
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents PanelBase As System.Windows.Forms.Panel
    Friend WithEvents PanelGridKamoku As System.Windows.Forms.Panel
    Friend WithEvents PanelButtons As System.Windows.Forms.Panel
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cmbFromMonth As System.Windows.Forms.ComboBox
    Friend WithEvents cmbToMonth As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
#End Region

    Private imgExcel As System.Drawing.Image
    Private imgPrint As System.Drawing.Image

    Private PrintCancel As Boolean ''印刷中コマンドでセットされるフラグ

    '画面への入力要素をよみとるためのメンバ変数
    Dim KoteiCode As Integer          ''固定資産コード
    Dim KamokuCode As Integer         ''記帳科目コード


    Dim KamokuName As String            ''科目名称
    Dim PrintName As String             ''印刷タイトル
    Dim HandleType As Integer           '' 処理分類（固定資産１，負債２，その他３，基本金１７）
    Dim KamokuType As enumPrintType
    Dim CalcZandaka As Decimal          '' 前月末残高。印刷中を通じて更新とする。
    Dim Total_L As Decimal              '' 左集計(合計残高のため累計なし)
    Dim Total_R As Decimal              '' 右集計(合計残高のため累計なし)

    Dim TitleName As String         ''タイトル名
    Dim FromDate, ToDate As Date ''開始年月日、終了年月日
    Dim ExcelFolder As String   ''Excelファイルを保存するフォルダ名

    Private PageIndex As enumGridKamokuType

    Private MissPrint As Boolean   ''印刷中にエラーがあれば、Ｈｉｇｈ

    Dim TempFromMonth As Integer
    Dim TempToMonth As Integer

    ''' <summary>
    ''' There are seven labels at indices 0 to 6, and indices 2 through 6 share the same text.
    ''' </summary>
    Private TypeName() As String = {"大区分", "中区分", "小区分", "小区分", "小区分", "小区分", "小区分"}

    Dim NewPageFlag As Boolean

    Dim ViewStrZandaka As Boolean


    ''' <summary>
    ''' OPT_COUNT sizes gridKamoku: its upper bound OPT_COUNT - 1 = 3 gives four slots, indices 0 to
    ''' 3.
    ''' </summary>
    Private Const OPT_COUNT As Integer = 4

    ''' <summary>
    ''' Both line limits are 66.
    ''' </summary>
    Private Const HojyoMaxLines As Integer = 66

    Private Const SoukanjyoMaxLines As Integer = 66

    Private Const EndMarkColor As Integer = -2147483634     ''最終行の罫線の色

    Private Const InOutColor As Integer = &HC0C0C0
    Private Const FirstStr As String = "[期首残高]"
    Private Const OtherStr As String = "[前月残高]"
    Private Const ZengetuStr As String = "当月発生額"
    Private Const RuikeiStr As String = "発生累計"

    Private Const SikinTitle As String = "[資金収支]"
    Private Const JigyouTitla As String = "[事業活動]"

    Dim Only_Zandaka_Print As Boolean

    ''変動するオプションを集合するための定義
    Dim gridKamoku(OPT_COUNT - 1) As frmIpt_MotochouKamoku

    ''' <summary>
    ''' The upper bound of 4 gives five elements, one more than gridKamoku.
    ''' </summary>
    Dim optPrintSelect(4) As stOptPrintSelect

    Dim UseAccount As Boolean = False '' 会計への登録可否

    Dim KeiriKubunName As String '' フォームタイトル用


    ''事前に作成する予定のコマンド
    Dim CMD_SENGETU_KINGAKU As ADODB.Command
    Dim CMD_TOUGETU_KINGAKU As ADODB.Command

    Dim CMD_MOTOCHO_CHECK As ADODB.Command
    Dim CMD_HOJO_MOTOCHO As ADODB.Command
    Dim CMD_SOKANJO_MOTOCHO As ADODB.Command
    Dim CMD_SOKANJO_CHILD_KAMOKU As ADODB.Command

    ''' <summary>
    ''' PrintList is created along with the form, so it starts empty rather than as Nothing.
    ''' </summary>
    Private PrintList As ArrayList = New ArrayList
    Private SetPrinter As Boolean = False

End Class
