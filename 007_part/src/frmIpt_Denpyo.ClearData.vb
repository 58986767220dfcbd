' Resets the voucher to an empty state by blanking the StrData and PubStrData string arrays, then
' clearing the on-screen header, totals, difference values and every detail row's credit and debit
' controls. Layout of framDenpyou is suspended while the controls change, and the Finally block
' always clears NowEdit and resumes layout, even if clearing fails partway.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Drawing
Imports ADODB
Partial Friend Class frmIpt_Denpyo
    Inherits System.Windows.Forms.Form

    '--------------------------------------------------------------------
    '　伝票データの初期化
    '
    '引　数：なし
    '戻り値：なし
    '--------------------------------------------------------------------
    Private Sub ClearData()
        Dim i As Integer
        Dim j As Integer

        '文字列配列を消去
        For i = 0 To 63
            ' The first dimension is taken as 64, so the column count comes from the total element
            ' count: a 64 x 10 array has Length 640, and 640 / 64 = 10 gives j from 0 to 9.
            ' PubStrData is cleared with the same bounds as StrData.
            For j = 0 To (StrData.Length / 64) - 1
                StrData(i, j) = ""
                PubStrData(i, j) = ""
            Next
        Next

        '画面項目を消去
        Me.framDenpyou.SuspendLayout()
        ' Try/Finally keeps SuspendLayout paired with ResumeLayout if any assignment below throws.
        Try

            Me.txtNumber.Text = ""
            Me.lblTotalA.Text = "0"
            Me.lblTotalB.Text = "0"
            Me.lblTotalC.Text = "0"
            Me.lblTotalD.Text = "0"

            ' Both differences are reset as Decimal zero to match the totals shown as "0".
            Diff.Taisyaku = CDec(0)
            Diff.CS = CDec(0)

            For Each CD_Row As stDenpyouMeisai In DenpyoMeisai
                CD_Row.labelKoteiCodeA.Text = ""            '貸方 工程コード
                CD_Row.textKanjyoCodeA.Text = ""            '貸方 科目コード
                ' Restores black text so colours set earlier on this row do not carry over to the
                ' next voucher.
                CD_Row.textKanjyoCodeA.ForeColor = System.Drawing.Color.Black
                CD_Row.labelKanjyoNameA.Text = ""           '貸方 科目名
                CD_Row.labelKanjyoNameA.ForeColor = System.Drawing.Color.Black
                CD_Row.textTaxTypeA.Text = ""               '貸方 課税区分
                CD_Row.textTaxTypeA.ForeColor = System.Drawing.Color.Black
                ' An index of -1 leaves no tax-type item selected, and the combo box is then
                ' hidden.
                CD_Row.comboTaxTypeA.SelectedIndex = -1     '貸方 課税区分のコンボボックス
                CD_Row.comboTaxTypeA.Visible = False        '貸方 課税区分のコンボボックスを消す
                CD_Row.textTariffA.Text = ""                '貸方 税率
                CD_Row.textTariffA.ForeColor = System.Drawing.Color.Black
                CD_Row.textMoneyA.Text = ""                 '貸方 金額
                CD_Row.textMoneyA.ForeColor = System.Drawing.Color.Black


                CD_Row.labelKoteiCodeB.Text = ""            '借方 工程コード
                CD_Row.textKanjyoCodeB.Text = ""            '借方 科目コード
                CD_Row.textKanjyoCodeB.ForeColor = System.Drawing.Color.Black
                CD_Row.labelKanjyoNameB.Text = ""           '借方 科目名
                CD_Row.labelKanjyoNameB.ForeColor = System.Drawing.Color.Black
                CD_Row.textTaxTypeB.Text = ""               '借方 課税区分
                CD_Row.textTaxTypeB.ForeColor = System.Drawing.Color.Black
                CD_Row.comboTaxTypeB.SelectedIndex = -1     '借方 課税区分のコンボボックス
                CD_Row.comboTaxTypeB.Visible = False        '借方 課税区分のコンボボックスを消す
                CD_Row.textTariffB.Text = ""                '借方 税率
                CD_Row.textTariffB.ForeColor = System.Drawing.Color.Black
                CD_Row.textMoneyB.Text = ""                 '借方 金額
                CD_Row.textMoneyB.ForeColor = System.Drawing.Color.Black

                CD_Row.textOutLine.Text = ""
                CD_Row.textOutLine.ForeColor = System.Drawing.Color.Black
            Next

        Finally
            NowEdit = False

            Me.framDenpyou.ResumeLayout()
        End Try


    End Sub
End Class
