' Declares the designer-generated half of a Windows Forms form. The constructor builds the
' controls, and Dispose releases the designer's component container before the base form. A
' declarations region holds form-level state that persists between calls: two ADODB recordsets,
' colour constants, display flags, decimal amounts and totals, and budget caption strings.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmEnt_Yosan
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only InitializeComponent runs here, so every field below keeps its declared default or
    ''' initializer value.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' The components container can be Nothing, and this test prevents a null reference.
        ' Managed components are released only when Disposing is True, which skips them during
        ' finalization.
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Base disposal runs on every path and comes after the container, so the form itself is
        ' torn down last.
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

#Region " 宣言 "
    '既存
    Dim RS_PubGetTotalCode As ADODB.Recordset
    Dim RS_PubGetKamokuPrice As ADODB.Recordset

    'MAX入力欄数　
    Const EndMarkColor As Integer = &H8000000E '入力不可アイテム色
    Const InOutColor As Integer = &HC0C0C0  '入出超科目色
    Dim GridViewing As Boolean  'グリッド表示フラグ
    Dim DispFirst As Boolean  'グリッド表示初期フラグ

    Dim EntPrice As Decimal
    Dim EntTax99 As Decimal
    Dim EntTax98 As Decimal
    Dim EntTax97 As Decimal
    Dim EntTax91 As Decimal

    Dim ZennenPrice As Decimal   '前年度の純予算額
    Dim HikakuPrice As Decimal  '当初＋補正　比較額
    Dim YosanLockMode As Short  'ロックモード

    ''' <summary>
    ''' Upper bound 5 gives six elements, indexes 0 to 5.
    ''' </summary>
    Dim PostName(5) As String '年度名
    ''' <summary>
    ''' Upper bound 6 gives seven elements, indexes 0 to 6, and index 0 is reserved for the overall
    ''' total.
    ''' </summary>
    Dim Total_PriceZen(6) As Decimal      '前年度決算額[要素0は事業計]
    Dim Total_Price_L(6) As Decimal      '予算額[要素0は事業計]
    Dim Total_Price_R(6) As Decimal      '予算額[要素0は事業計]
    Dim Total_PriceTou(6) As Decimal      '当初額[要素0は事業計]

    '収支計算書内訳
    Dim KatudouZenIN As Decimal
    Dim KatudouZenOUT As Decimal
    Dim KatudouKariIN As Decimal
    Dim KatudouKariOUT As Decimal
    Dim KatudouKasiIN As Decimal
    Dim KatudouKasiOUT As Decimal
    Dim KatudouIn As Decimal
    Dim KatudouOut As Decimal

    Dim ShisetuZenIN As Decimal
    Dim ShisetuZenOUT As Decimal
    Dim ShisetuKasiIN As Decimal
    Dim ShisetuKasiOUT As Decimal
    Dim ShisetuKariIN As Decimal
    Dim ShisetuKariOUT As Decimal
    Dim ShisetuIN As Decimal
    Dim ShisetuOut As Decimal

    Dim ZaimuZenIn As Decimal
    Dim ZaimuZenOut As Decimal
    Dim ZaimuKasiIn As Decimal
    Dim ZaimuKasiOut As Decimal
    Dim ZaimuKariIn As Decimal
    Dim ZaimuKariOut As Decimal
    Dim ZaimuIn As Decimal
    Dim ZaimuOut As Decimal

    Dim EntTaxFlag As Integer   'エントリー課税フラグ

    Dim YobiZan As Decimal
    Dim Yobi_L As Decimal
    Dim Yobi_R As Decimal
    Dim Yobi As Decimal

    Dim TotalSagakuZan As Decimal
    Dim TotalSagaku_L As Decimal
    Dim TotalSagaku_R As Decimal
    Dim TotalSagaku As Decimal

    Dim ZenkiZanZan As Decimal
    Dim ZenkiZan_L As Decimal
    Dim ZenkiZan_R As Decimal
    Dim ZenkiZan As Decimal

    Dim ToukiZanZan As Decimal
    Dim ToukiZan_L As Decimal
    Dim ToukiZan_R As Decimal
    Dim ToukiZan As Decimal

    ''' <summary>
    ''' Field initializers run before the constructor body, so these captions are already set when
    ''' InitializeComponent executes.
    ''' </summary>
    Dim strBeforeYosan As String = "前年度予算"
    Dim strAfterYosan As String = "当初予算"
    Dim strAfterYosan2 As String = "当 初 予 算"
    Dim strNextYosan As String = "次補正予算"
    Dim SetUpCount As Integer  'フェーズ処理用 コントロールセットアップカウント
    Dim NotFoundFlage As Boolean
    Dim CopyYosanName_0 As String  '前年度予算コピー文字列
    Dim CopyYosanName_1 As String  '当初予算コピー文字列
#End Region

End Class
