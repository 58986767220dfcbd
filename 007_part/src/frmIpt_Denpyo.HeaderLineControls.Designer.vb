Partial Class frmIpt_Denpyo
    Inherits System.Windows.Forms.Form

    Friend WithEvents PanelLine2_3 As System.Windows.Forms.Panel
    Private WithEvents lblPriceB As System.Windows.Forms.Label
    Private WithEvents lblKamokuNameB As System.Windows.Forms.Label
    Private WithEvents lblPriceA As System.Windows.Forms.Label
    Private WithEvents lblKamokuNameA As System.Windows.Forms.Label
    Friend WithEvents PanelLine2_2 As System.Windows.Forms.Panel
    Private WithEvents lblTaxPriceB As System.Windows.Forms.Label
    Private WithEvents _lblTaxB_5 As System.Windows.Forms.Label
    Private WithEvents lblTaxTypeB As System.Windows.Forms.Label
    Private WithEvents lblCodeB As System.Windows.Forms.Label
    Private WithEvents lblTaxPriceA As System.Windows.Forms.Label
    Private WithEvents _lblTaxA_5 As System.Windows.Forms.Label
    Private WithEvents lblTaxTypeA As System.Windows.Forms.Label
    Private WithEvents lblCodeA As System.Windows.Forms.Label
    Friend WithEvents PanelLine2_1 As System.Windows.Forms.Panel
    Private WithEvents _lblNumber_Title As System.Windows.Forms.Label
    Friend WithEvents PanelLine2_4 As System.Windows.Forms.Panel
    Private WithEvents lblOutLine As System.Windows.Forms.Label
    Private WithEvents panelMeisaiLine_0 As System.Windows.Forms.Panel
    Private WithEvents _txtTaxTypeB_0 As System.Windows.Forms.TextBox
    Private WithEvents _txtTaxTypeA_0 As System.Windows.Forms.TextBox
    Private WithEvents _txtKanjyoCodeA_0 As System.Windows.Forms.TextBox
    Private WithEvents _txtKanjyoCodeB_0 As System.Windows.Forms.TextBox
    Private WithEvents _txtTariffA_0 As System.Windows.Forms.TextBox
    Private WithEvents _txtTariffB_0 As System.Windows.Forms.TextBox
    Private WithEvents _txtMoneyA_0 As System.Windows.Forms.TextBox
    Private WithEvents _txtMoneyB_0 As System.Windows.Forms.TextBox
    Private WithEvents _lblNumber_0 As System.Windows.Forms.Label
    Private WithEvents _lblKanjyoNameA_0 As System.Windows.Forms.Label
    Private WithEvents _lblKanjyoNameB_0 As System.Windows.Forms.Label
    Private WithEvents _txtOutLine_0 As System.Windows.Forms.TextBox
    Private WithEvents _cmbTaxTypeB_0 As System.Windows.Forms.ComboBox
    Private WithEvents _cmbTaxTypeA_0 As System.Windows.Forms.ComboBox
    Private WithEvents panelMeisaiLine_5 As System.Windows.Forms.Panel
    Private WithEvents _txtTaxTypeB_5 As System.Windows.Forms.TextBox
    Private WithEvents _txtTaxTypeA_5 As System.Windows.Forms.TextBox
    Private WithEvents _txtKanjyoCodeA_5 As System.Windows.Forms.TextBox
    Private WithEvents _txtKanjyoCodeB_5 As System.Windows.Forms.TextBox
    Private WithEvents _txtTariffA_5 As System.Windows.Forms.TextBox
    Private WithEvents _txtTariffB_5 As System.Windows.Forms.TextBox
    Private WithEvents _txtMoneyA_5 As System.Windows.Forms.TextBox
End Class
