Partial Friend Class frmIpt_Denpyo
    Inherits System.Windows.Forms.Form

#Region "明細行コントロール"
    Private WithEvents VScroll1 As System.Windows.Forms.VScrollBar
    Private WithEvents Label6 As System.Windows.Forms.Label
    ' add 2003/03/31 ラベル
    Private WithEvents Label5 As System.Windows.Forms.Label
    ' add end
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents panelMeisaiLine_1 As System.Windows.Forms.Panel

    '１行目
    Private WithEvents _txtKanjyoCodeA_1 As System.Windows.Forms.TextBox
    Private WithEvents _txtKanjyoCodeB_1 As System.Windows.Forms.TextBox
    Private WithEvents _txtTariffA_1 As System.Windows.Forms.TextBox
    Private WithEvents _txtTariffB_1 As System.Windows.Forms.TextBox
    Private WithEvents _txtMoneyA_1 As System.Windows.Forms.TextBox
    Private WithEvents _txtMoneyB_1 As System.Windows.Forms.TextBox
    Private WithEvents _lblKanjyoNameA_1 As System.Windows.Forms.Label
    Private WithEvents _lblKanjyoNameB_1 As System.Windows.Forms.Label

    '新規追加
    Private WithEvents _txtOutLine_1 As System.Windows.Forms.TextBox

    '２行目
    Private WithEvents panelMeisaiLine_2 As System.Windows.Forms.Panel
    Private WithEvents _txtKanjyoCodeA_2 As System.Windows.Forms.TextBox
    Private WithEvents _txtKanjyoCodeB_2 As System.Windows.Forms.TextBox
    Private WithEvents _txtTariffA_2 As System.Windows.Forms.TextBox
    Private WithEvents _txtTariffB_2 As System.Windows.Forms.TextBox
    Private WithEvents _txtMoneyA_2 As System.Windows.Forms.TextBox
    Private WithEvents _txtMoneyB_2 As System.Windows.Forms.TextBox
    Private WithEvents _lblNumber_2 As System.Windows.Forms.Label
    Private WithEvents _lblKanjyoNameA_2 As System.Windows.Forms.Label
    Private WithEvents _lblKanjyoNameB_2 As System.Windows.Forms.Label

    '新規追加
    Private WithEvents _txtOutLine_2 As System.Windows.Forms.TextBox

    '３行目
    Private WithEvents panelMeisaiLine_3 As System.Windows.Forms.Panel
    Private WithEvents _txtKanjyoCodeA_3 As System.Windows.Forms.TextBox
    Private WithEvents _txtKanjyoCodeB_3 As System.Windows.Forms.TextBox
    Private WithEvents _txtTariffA_3 As System.Windows.Forms.TextBox
    Private WithEvents _txtTariffB_3 As System.Windows.Forms.TextBox

#End Region
End Class
