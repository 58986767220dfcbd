' Declares two private structures for the form: one holds the controls of a single voucher detail
' row, split into an A side and a B side, and one pairs two integer codes.
Option Strict Off
Option Explicit On

Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports System.Windows.Forms

Partial Public Class frmIpt_MibaraiIkkatu
    Inherits System.Windows.Forms.Form

    '伝票明細の１行分のデータを格納する構造体
    Private Structure stDenpyouMeisai
        ''' <summary>
        ''' Copying this structure copies only the control references, so the copy still points to
        ''' the same on-screen controls.
        ''' </summary>
        Public labelKoteiCodeA As Label
        Public textKanjyoCodeA As TextBox         '勘定科目コード
        Public labelKanjyoNameA As Label          '勘定科目名称
        Public textTaxTypeA As TextBox           '消費税コード（科目情報から設定される）
        Public comboKeiri As ComboBox     '計理
        Public dgvCmbKeiri As DataGridViewComboBoxColumn '計理[内訳]
        Public textMoneyA As TextBox           '金額

        ''' <summary>
        ''' The B side has only code, name and amount fields, with no tax-type or 計理 controls.
        ''' </summary>
        Public labelKoteiCodeB As Label
        Public textKanjyoCodeB As TextBox         '勘定科目コード
        Public labelKanjyoNameB As Label          '勘定科目名称
        Public textMoneyB As TextBox           '金額
    End Structure

    '工程科目コードの格納
    Private Structure stKoteiCode
        Public KoteiGyosyaCode As Integer    '工程業者コード
        Public KoteiKamokuCode As Integer    '工程科目コード
    End Structure

End Class
