' Designer part of a Windows Forms class that disposes its components and holds private
' report-option state such as paper size, display flags and a totalling date range.
#Region "インポート"

#End Region

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Public Class frmRptReady
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        ' Components are released only on an explicit Dispose call, and only if the designer
        ' created a container.
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Base Form cleanup runs in every case.
        MyBase.Dispose(Disposing)
    End Sub


    'Windows フォーム デザイナーに必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents ButtonSearch As System.Windows.Forms.Button

#Region "変数宣言"

    Private Property PaperSizeView As Integer             '用紙サイズ　View用
    Private Property MinusView As String                      'マイナス表示ビュー用
    Private Property UsedKamokuView As Boolean                '科目表示外 ビュー用
    Private Property ThousandView As Boolean                  '単位表示　1000 ビュー用
    Private AccountingPrint As Boolean                '会計ミニマム表示
    Private PStartDay As Date                         '集計開始日
    Private PEndDay As Date                           '集計終了日
    Private OptPaperSize As Integer                   '用紙サイズ
    Private TempPrtMonth As Integer                   '一時プリント月保管用
    Private PrintButtonsGrp() As RadioButton
    ''' <summary>
    ''' Leading and trailing backslashes let it sit between a base directory and a file name.
    ''' </summary>
    Private Const XLT_Dir As String = "\P_XLT\" '帳票テンプレート保存フォルダ
#End Region

End Class
