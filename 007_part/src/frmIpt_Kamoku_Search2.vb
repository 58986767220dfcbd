Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmIpt_Kamoku_Search2
	Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード "
	''' <summary>
	''' InitializeComponent creates every control below; until it returns those fields are Nothing,
	''' so no constructor code may touch them before this call.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Disposing is False when called from the finalizer, when other managed objects must not
		' be touched, so the component container is released only on the True path.
		If Disposing Then
			' components stays Nothing when the designer created no non-visual components, hence
			' the check before disposing it.
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' The base call runs on both paths and comes last, so the form's handle and child controls
		' are released after the container.
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Friend WithEvents PanelKamokuJigyou As System.Windows.Forms.Panel
#End Region

	'''/// -----------------------------------
	'''/// 科目選択画面
	'''/// -----------------------------------

	Private RESULT_KOTEI_CODE As Integer '検索結果

	'***********************************************************************************
	'*自動生成された画面用変数
	'***********************************************************************************
	Private ViewMode As Integer '戻り先。
	' 0:科目マスタ構成・科目別残高照会・小科目別残高照会  (実行日：2008/12/01)
	' 1:部門マスタ・拡張部門マスタ (実行日：2008/12/01)

	'「表示開始科目」の画面モード(OpenMode)
	Private OpenMode As enumOpenMode

	Public Const MODE_CHILD As Integer = 0
	Public Const MODE_FAMILY As Integer = 1

	'***********************************************************************************
	'【共通】「表示開始科目」の画面モード(OpenMode)に渡された
	'「具体的な親科目系統種別」(SyubetuType)
	'***********************************************************************************
	Private SyubetuType As enumSyubetuType
	'***********************************************************************************
	'「表示開始科目」の画面モード(OpenMode)に渡された
	'「具体的な科目種類」(科目種別)(KamokuType)の種類
	'***********************************************************************************
	' 		 0：資産　　　　　　　　　　　　　　		BS
	'        1：基本財産　　　　　　　　　　　　		BS
	'        2：その他の固定資産　　　　      　		BS
	'        3：流動資産　　　　　      　　　　		BS
	'        4：長期運用積立資産　        　　　   	BS
	'        5：短期運用積立資産　      　　　　　  	BS
	'        6：負債　　　　　　　　　　　　　　		BS
	'        7：純資産　　　　　　　　　　　　　		BS
	'        8：収益　　　            　　　　　		 PL
	'        9：費用　　　            　　　　　		 PL

	' 			 P：円安（外貨預金）　　　　　　		BS
	' 			 R：為替評価損　　　　　　　　　		 PL
	' 　           S: 収益事業費用    　　　　　		 PL
	'            T: 処遇改善手当　　　　　　　     		BS

	' 貸借対照表の科目(BS)　：　正の方向=借方
	' 正味財産増減計算書と活動増減計算書の科目(PL)　：　正の方向=正方
	' 収支計算書の科目(PL)　：　正の方向=正方
	'***********************************************************************************
	Private KamokuType As enumKamokuType

	'***********************************************************************************
	'「表示開始科目」の画面モード(OpenMode)に渡された
	'「具体的な科目種類」(科目種別)(SyuukeiType)
	'***********************************************************************************
	Private SyuukeiType As enumSyuukeiType


	''' <summary>
	''' Valid values are 0 to 8 and 99. Nothing is defined for 9 to 98, so a range test on 0 to 8
	''' alone misses the all-kana case.
	''' </summary>
	Private KanaType As Integer
	' 0:"あいうえお"
	' 1:"かきくけこ"
	' 2:"ささすせそ"
	' 3:"たちつてと"
	' 4:なななねの"
	' 5:"はひふへほ"
	' 6:"まみむめも"
	' 7:"やゐゆゑよ"
	' 8:"らりるれろ"
	' 99:"すべて" (Default)     (実行日：2008/12/01)

	Private Const AIUEO As Integer = 0
	Private Const KAKIKU As Integer = 1
	Private Const SASISU As Integer = 2
	Private Const TATITU As Integer = 3
	Private Const NANINU As Integer = 4
	Private Const HAHIHU As Integer = 5
	Private Const MAMIMU As Integer = 6
	Private Const YAYUYO As Integer = 7
	Private Const RARIRU As Integer = 8
	''' <summary>
	''' 99 sits apart from 0 to 8, so a loop over the kana rows must stop at RARIRU and handle this
	''' value on its own.
	''' </summary>
	Private Const ALL_KANA As Integer = 99

	''' <summary>
	''' These are only named aliases for True and False. Swapping their values would invert every
	''' check that uses them.
	''' </summary>
	Private Const YES_I_AM As Boolean = True       ' 検索パネルが表示中かどうか
	Private Const NO_IM_NOT As Boolean = False

	Private Const TUGI As String = "→" ' 検索パネル用

	'戻り時に遷移元画面へ渡す情報
	Private TempKEY(4) As String '科目コード
	''' <summary>
	''' An upper bound of 4 gives each array five slots, 0 to 4. The three arrays are parallel: the
	''' same index in TempKEY, TempText and TempTaisyaku describes one account, so they must be
	''' written together.
	''' </summary>
	Private TempText(4) As String '科目名
	Private TempTaisyaku(4) As Integer '貸借区分

	Private Up_Down As Boolean '方向上：True 方向下：False
	Private SearchFlg As Boolean

	''' <summary>
	''' Field initializers run after MyBase.New and before InitializeComponent, so this is already
	''' False while the designer sets initial control values, which may raise their change events.
	''' </summary>
	Private IsFormLoaded As Boolean = False

End Class
