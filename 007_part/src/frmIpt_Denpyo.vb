' Declares part of a Windows Forms partial class: a few designer controls and the module-level
' fields that carry the form's state from one event to the next. The fields hold editing flags,
' the position of the last-used input, string snapshots for an A side and a B side, and a previous
' budget amount. They keep their values until code assigns new ones. Option Strict Off permits the
' late-bound use of the Object field.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Runtime.InteropServices
Imports System.Drawing.Imaging

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmIpt_Denpyo
	Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード "

	'Windows フォーム デザイナーで必要です。
	Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so that any method with a Handles clause for one of these controls is
    ''' connected automatically when the field is assigned.
    ''' </summary>
    Friend WithEvents Splitter1 As System.Windows.Forms.Splitter
    Friend WithEvents PanelButtonMonth As System.Windows.Forms.Panel
    Friend WithEvents lblD As System.Windows.Forms.Label
    Friend WithEvents lblA As System.Windows.Forms.Label
    Friend WithEvents PanelLine2 As System.Windows.Forms.Panel
    Friend WithEvents Panel2_0 As System.Windows.Forms.Panel
	Friend WithEvents LabelUseAccount As System.Windows.Forms.Label
#End Region

	''' <summary>
	''' As a custom numeric format, "#" prints only significant digits and no decimal places, so
	''' fractional values are rounded.
	''' </summary>
	Const TARIFF_FORMAT As String = "#"

    '本クラスにてモジュールレベルで保持するデータ

    Dim BackKeiriType As Integer '起動前の経理区分

    Private OutLineIndex As Integer '摘要の編集中インデックス
    Private EditMode As Boolean '編集中かどうか

    Private DetailCode As Integer '明細コード

    Private LastInputType As Integer '最後に入力したのがAかBか
    ''' <summary>
    ''' Read this together with LastInputType, because the index alone does not tell whether an A
    ''' control or a B control was last used.
    ''' </summary>
    Private LastInputIndex As Integer '最後に入力したコントロールのインデックス

    Private PreviousCode As Integer
    Private NextCode As Integer

    ''' <summary>
    ''' Nothing here links this flag to EditMode, so each one has to be set and cleared separately.
    ''' </summary>
    Private NowEdit As Boolean '編集中かどうかを調べるフラグ

    Private NowScrolling As Boolean '電票移動中はtrue

    Private BackNumber As Integer
    Private NowKamokuSearch As Boolean

    ''' <summary>
    ''' Because this is typed As Object, a comparison with True is resolved at run time, and the
    ''' field is Nothing until it is assigned.
    ''' </summary>
    Private RegulateDate As Object 'True=調整中(日付が書き変わっても年月がヘッダと異なっても、通常伝票のようにAddNew等は行わない)

    Private CheckCancel As Boolean
    Private RowIndex As Integer
    Private TargetControl As System.Windows.Forms.Control
    Private EntryOK As Boolean

    '編集前に保持
    Private TempKoteiA As String
    Private TempCodeA As String
    Private TempNameA As String
    Private TempTaxTypeA As String
    Private TempTariffA As String
    Private TempYosanPersonA As String
    Private TempTaxA As String
    Private TempMoneyA As String
    ''' <summary>
    ''' The eight B fields match the eight A fields one for one; TempOutLine is the only snapshot
    ''' that has no A/B pair.
    ''' </summary>
    Private TempKoteiB As String
    Private TempCodeB As String
    Private TempNameB As String
    Private TempTaxTypeB As String
    Private TempYosanPersonB As String
    Private TempTariffB As String
    Private TempTaxB As String
    Private TempMoneyB As String
    Private TempOutLine As String

    Private PrevYosan As Integer '前回予算額

    'フォームのタイトル文字列

    '******************************************************
    '* 明細行の定数
    '******************************************************
    Private Const DISP_MEISAI_LINE As Integer = 6

    Private _MentMode As Integer '1=追加 2=変更

    '******************************************************
    '* 月単位での差分
    '******************************************************
    Private Diff As stDiff

    '******************************************************
    '* スクロールバー関係
    '******************************************************
    Private MeisaiLinePoints As System.Collections.ArrayList 'panelMeisaiLine_x.Topの値を保持

    ''' <summary>
    ''' This is the Windows message a window receives when the user finishes moving or resizing it.
    ''' </summary>
    Const WM_EXITSIZEMOVE As Integer = &H232

    '前回伝票で選択した科目

End Class
