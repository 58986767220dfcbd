' Declares the designer half of a partial Windows Forms class, together with the shared state that
' the class's other part works with. The constructor builds the controls through
' InitializeComponent, and Dispose releases the designer's component container. The state is made
' up of panels, grid columns, a button, a check box, ADODB recordsets, flags and decimal
' accumulators. Most of the accumulators pair a running total with a twelve-slot array. Nothing
' here reads or writes that state; these lines only fix its types and starting values.
Imports ADODB
#Region "残高一覧表"
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmEnt_Zandaka
	Inherits System.Windows.Forms.Form
	'----------------------------------------------------------------------------------------------
	'機能：本機能は、社福財務会計Vr6.0専用です。
	'　　：連続した複数月の資金収支計算書、貸借対照表の金額と合計金額を作成する。
	'------------------------------------------------------------------------------------------
	'電脳財務２使用可
	'------------------------------------------------------------------------------------------
	'作成  2010.04.03
	'修正
	'   連結、消費税 06.31
	'------------------------------------------------------------------------------------------

#Region "Windows フォーム デザイナによって生成されたコード "

	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		' The base form is constructed first, and InitializeComponent then creates and lays out
		' the WithEvents controls declared below. Handlers tied to those controls by Handles
		' clauses can only fire once the fields are assigned.
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Disposing is True only for an explicit Dispose call, so on the finalizer path the
		' managed container is left untouched.
		If Disposing Then
			' components can be Nothing when the designer made no container, so it is checked
			' before use.
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' The base call runs on both paths so that the form's own resources are always released.
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Friend WithEvents PanelStatusBar As System.Windows.Forms.Panel
	Friend WithEvents PanelTop As System.Windows.Forms.Panel
	Friend WithEvents PanelClient As System.Windows.Forms.Panel
	Friend WithEvents PanelRight As System.Windows.Forms.Panel
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
	Friend WithEvents grpTax As System.Windows.Forms.GroupBox
	Friend WithEvents Panel4 As System.Windows.Forms.Panel
	Friend WithEvents lblTaxKubun As System.Windows.Forms.Label
	''' <summary>
	''' These grid columns are assigned inside InitializeComponent, so they are Nothing until the
	''' constructor has run.
	''' </summary>
	Friend WithEvents KamokuCode As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents zan1 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column5 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column6 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column7 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column8 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column9 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents Column11 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents btnAutoSum As System.Windows.Forms.Button
	Friend WithEvents CheckBoxNaibu As System.Windows.Forms.CheckBox
#End Region 

	''' <summary>
	''' As a Boolean field, this starts False.
	''' </summary>
	Dim IsInitialize As Boolean

	''' <summary>
	''' The literal has its top bit set, so this Integer constant holds a negative value.
	''' </summary>
	Const EndMarkColor As Integer = &H8000000E
	Const InOutColor As Integer = &HC0C0C0

	Dim TargetField As String

	Dim T_TopZandaka As Decimal
	Dim T_Zandkaka As Decimal
	''' <summary>
	''' A single As clause types every name in the list, so both fields are Decimal and start at
	''' zero. The same holds for the grouped declarations further down.
	''' </summary>
	Dim T_Total_L, T_Total_R As Decimal
	Dim T_Tax_99, T_Tax_98, T_Tax_97, T_Tax_91 As Decimal

	'勘定科目フレックスグリッドの状態取得変数
	Dim GridFocus As Boolean

	'RecordSet
	Dim RS_PubGetTotalCode As Recordset
	''' <summary>
	''' The recordsets stay Nothing until the class opens them, so reading a field from one before
	''' that throws a NullReferenceException.
	''' </summary>
	Dim RS_PubGetKamokuTotal As Recordset
	Dim RS_PubGetKamokuPrice As Recordset

	Dim LookUpFlag As Boolean

	Dim PubKamokuCode As String
	Dim KamokuName As String

	''' <summary>
	''' Both fields are String and start as Nothing.
	''' </summary>
	Dim KisyuPrice, ZenZanPrice As String
	Dim L_Total, R_Total As String

	Dim ParentRecord As Boolean

	Dim LoopCount As Integer

	Dim F_J_TOTAL As Decimal
	''' <summary>
	''' The number in New Decimal(11) {} is the upper bound, not the length, so each such array has
	''' twelve elements, indexed 0 to 11, all starting at zero.
	''' </summary>
	Dim F_J_TOTAL_() As Decimal = New Decimal(11) {}	'B法人
	''' <summary>
	''' The accumulators come in pairs of a scalar total and a twelve-slot array with the same stem.
	''' </summary>
	Dim JikiNozoku_TOTAL As Decimal
	Dim JikiNozoku_TOTAL_() As Decimal = New Decimal(11) {}	'B時期区分
	Dim KatudouIn_Total As Decimal
	Dim KatudouOut_Total As Decimal
	Dim KatudouIn() As Decimal = New Decimal(11) {}	'B活動区分資金収支計算書
	Dim KatudouOut() As Decimal = New Decimal(11) {}	'B活動区分資金収支計算書
	Dim ShisetuIN_Total As Decimal
	Dim ShisetuOut_Total As Decimal
	Dim ShisetuIN() As Decimal = New Decimal(11) {}	'B施設区分資金収支計算書
	Dim ShisetuOut() As Decimal = New Decimal(11) {}	'B施設区分資金収支計算書
	Dim ZaimuIn_Total As Decimal
	Dim ZaimuOut_Total As Decimal
	Dim ZaimuIn() As Decimal = New Decimal(11) {}	'B財務区分資金収支計算書
	Dim ZaimuOut() As Decimal = New Decimal(11) {}	'B財務区分資金収支計算書
	Dim Yobi_Total As Decimal
	Dim Yobi() As Decimal = New Decimal(11) {}	'B予備費
	Dim TotalSagaku_Total As Decimal
	Dim TotalSagaku() As Decimal = New Decimal(11) {}	'B支出合計額
	Dim ZenkiZan_Total As Decimal
	Dim ZenkiZan() As Decimal = New Decimal(11) {}	'B前期末残高
	Dim Touki_Total As Decimal
	Dim Touki() As Decimal = New Decimal(11) {}	'B当月末残高
	Dim JiKatuIn_Total As Decimal
	Dim JiKatuOut_Total As Decimal
	Dim JiKatuIn() As Decimal = New Decimal(11) {}	'B事業活動
	Dim JiKatuOut() As Decimal = New Decimal(11) {}	'B事業活動
	Dim GaiIn_Total As Decimal
	Dim GaiOut_Total As Decimal
	Dim GaiIn() As Decimal = New Decimal(11) {}	'B事業活動外
	Dim GaiOut() As Decimal = New Decimal(11) {}	'B事業活動外
	Dim TokuIn_Total As Decimal
	Dim TokuOut_Total As Decimal
	Dim TokuIn() As Decimal = New Decimal(11) {}	'B特別増減
	Dim TokuOut() As Decimal = New Decimal(11) {}	'B特別増減
	''' <summary>
	''' This array is the one accumulator with no matching scalar total.
	''' </summary>
	Dim ToukiSagaku() As Decimal = New Decimal(11) {}	'B当期末残高
	Dim ZenkiSagaku_Total As Decimal
	Dim ZenkiSagaku() As Decimal = New Decimal(11) {}	'B（＊１）前期末支払資金残高
	Dim ToukiMatuSagaku_Total As Decimal
	Dim ToukiMatuSagaku() As Decimal = New Decimal(11) {}	'B当期末支払資金残高
	Dim KihonKuzushi_Total As Decimal
	Dim KihonKuzushi() As Decimal = New Decimal(11) {}	'B特定費用準備金取崩額
	Dim KihonKumi_Total As Decimal
	Dim KihonKumi() As Decimal = New Decimal(11) {}	'B基本金組入額
	Dim TumiKuzushi_Total As Decimal
	Dim TumiKuzushi() As Decimal = New Decimal(11) {}	'B積立預金取崩額
	Dim TumiKuzushi_S0_Total As Decimal
	Dim TumiKuzushi_S0() As Decimal = New Decimal(11) {}	'B積立預金取崩額(S0)
	Dim TumiTumi_Total As Decimal
	Dim TumiTumi() As Decimal = New Decimal(11) {}	'B積立金積立額
	Dim TumiTumi_S0_Total As Decimal
	Dim TumiTumi_S0() As Decimal = New Decimal(11) {}	'B積立金積立額(S0)
	Dim JikiSagaku_Total As Decimal
	Dim JikiSagaku() As Decimal = New Decimal(11) {}	'B当期収支差額
	Dim Kihonkin4gou_Total As Decimal
	Dim Kihonkin4gou() As Decimal = New Decimal(11) {}	'B基本金
	''' <summary>
	''' These differences are single values with no per-slot arrays.
	''' </summary>
	Dim CS_Sagaku0, CS_Sagaku1, CS_Sagaku2 As Decimal	'BCS
	Dim PL_Sagaku0, PL_Sagaku1, PL_Sagaku2, PL_Sagaku2_0 As Decimal	'BPL
	Dim CS_Keijyo_Out As Decimal
	Dim CS_Shisetu_In, CS_Shisetu_Out, CS_Zaimu_In, CS_Zaimu_Out As Decimal

    ''' <summary>
    ''' There are two separately named recalculation flags, and both start False.
    ''' </summary>
    Private ReCalcFlag As Boolean
	Private SearchFlag As Boolean
	Private PrintTitla As String

    '検索中は保存処理をしない

    Private ReCalculationFlag As Boolean

    ''' <summary>
    ''' This stays Nothing until the class assigns a list; being typed as IList, it accepts any list
    ''' implementation of stKingaku.
    ''' </summary>
    Private KingakuList As IList(Of stKingaku)

End Class
#End Region
