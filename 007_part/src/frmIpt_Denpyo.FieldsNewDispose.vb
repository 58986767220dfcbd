' Holds the form's working state (load flag, carried-over detail rows, month buttons, scroll
' tracking, prior codes of two rows); New builds the designer controls and Dispose frees them.
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmIpt_Denpyo
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。

    Dim FormLoadNow As Boolean = True       'フォーム起動中

    Dim FormTitle As String = ""            'フォームタイトル（登録，変更の種別）
    '----- 前画面からの引き継ぎデータ -----
    Dim DenpyoMeisai(5) As stDenpyouMeisai  '伝票データ（複数）

    ''' <summary>
    ''' Upper bound 11 gives twelve slots, indices 0 to 11.
    ''' </summary>
    Dim buttonMonth(11) As RadioButton      '伝票月ボタン(4月～3月)

    Dim LineColor As Color = Color.FromArgb(60, 60, 220)  'ラベル枠線色
    Dim OldScrollPosition As Integer = -1   'スクロールバーの直前のポジション
    Dim Scrolling As Boolean = False        'スクロール中フラグ

    Dim OldKanjyoCode_A As String = ""      '１行目の直前の科目（移動時の比較用）
    Dim OldKanjyoCode_B As String = ""      '２行目の直前の科目（移動時の比較用）

    Dim UseAccount As Boolean = False       '会計データであればTrue
    Dim DenpyoNoEnter As Boolean = False    '仕訳伝票番号入力済みであればTrue

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Managed cleanup runs only on an explicit Dispose and when the container exists.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both paths, so the base form always cleans up.
        MyBase.Dispose(disposing)
    End Sub

End Class
