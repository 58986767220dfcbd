' Declares the control fields of the frmIpt_Denpyo form. These are the text boxes and labels that
' carry suffixes 3 and 4, the one Panel, twelve month radio buttons, and A/B tax type text boxes
' for suffixes 1 through 4. Every field is declared WithEvents, so methods in the class can bind
' to its events with a Handles clause. Assigning a new control to a field moves those bindings to
' the new control.
Option Explicit On
Option Strict On

Imports System.Windows.Forms
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports ADODB


Partial Friend Class frmIpt_Denpyo
	Inherits System.Windows.Forms.Form
#Region " Windows フォーム デザイナで生成されたコード "

	''' <summary>
	''' The fields share one naming pattern: a base name, an optional A or B, and a numeric suffix.
	''' For example, _txtMoneyA_3 and _txtMoneyB_3 differ only in that letter.
	''' </summary>
	Private WithEvents _txtMoneyA_3 As System.Windows.Forms.TextBox
	Private WithEvents _txtMoneyB_3 As System.Windows.Forms.TextBox
	Private WithEvents _lblNumber_3 As System.Windows.Forms.Label
	Private WithEvents _lblKanjyoNameA_3 As System.Windows.Forms.Label
	Private WithEvents _lblKanjyoNameB_3 As System.Windows.Forms.Label
	Private WithEvents _txtOutLine_3 As System.Windows.Forms.TextBox
	''' <summary>
	''' panelMeisaiLine_4 is the only Panel declared here, and the suffix-4 fields that follow it
	''' share its number.
	''' </summary>
	Private WithEvents panelMeisaiLine_4 As System.Windows.Forms.Panel
	Private WithEvents _txtKanjyoCodeA_4 As System.Windows.Forms.TextBox
	Private WithEvents _txtKanjyoCodeB_4 As System.Windows.Forms.TextBox
	Private WithEvents _txtTariffA_4 As System.Windows.Forms.TextBox
	Private WithEvents _txtTariffB_4 As System.Windows.Forms.TextBox
	Private WithEvents _txtMoneyA_4 As System.Windows.Forms.TextBox
	Private WithEvents _txtMoneyB_4 As System.Windows.Forms.TextBox
	Private WithEvents _lblNumber_4 As System.Windows.Forms.Label
	Private WithEvents _lblKanjyoNameA_4 As System.Windows.Forms.Label
	Private WithEvents _txtOutLine_4 As System.Windows.Forms.TextBox
	Private WithEvents _lblKanjyoNameB_4 As System.Windows.Forms.Label
	Private WithEvents _lblNumber_1 As System.Windows.Forms.Label
	Private WithEvents lblCode As System.Windows.Forms.Label
	Private WithEvents txtNumber As System.Windows.Forms.TextBox

	''' <summary>
	''' There are twelve radio buttons, with suffixes 1 to 12. They are declared from 3 down to 1
	''' and then from 12 down to 4. The order of field declarations alone does not set their layout
	''' or tab order.
	''' </summary>
	Private WithEvents _comSelectMonth_3 As System.Windows.Forms.RadioButton
	Private WithEvents _comSelectMonth_2 As System.Windows.Forms.RadioButton
	Private WithEvents _comSelectMonth_1 As System.Windows.Forms.RadioButton
	Private WithEvents _comSelectMonth_12 As System.Windows.Forms.RadioButton
	Private WithEvents _comSelectMonth_11 As System.Windows.Forms.RadioButton
	Private WithEvents _comSelectMonth_10 As System.Windows.Forms.RadioButton
	Private WithEvents _comSelectMonth_9 As System.Windows.Forms.RadioButton
	Private WithEvents _comSelectMonth_8 As System.Windows.Forms.RadioButton
	Private WithEvents _comSelectMonth_7 As System.Windows.Forms.RadioButton
	Private WithEvents _comSelectMonth_6 As System.Windows.Forms.RadioButton
	Private WithEvents _comSelectMonth_5 As System.Windows.Forms.RadioButton
	Private WithEvents _comSelectMonth_4 As System.Windows.Forms.RadioButton
	''' <summary>
	''' The tax type boxes cover suffixes 1 through 4, with an A and a B field for each, making
	''' eight in all.
	''' </summary>
	Private WithEvents _txtTaxTypeB_1 As System.Windows.Forms.TextBox
	Private WithEvents _txtTaxTypeA_1 As System.Windows.Forms.TextBox
	Private WithEvents _txtTaxTypeB_2 As System.Windows.Forms.TextBox
	Private WithEvents _txtTaxTypeA_2 As System.Windows.Forms.TextBox
	Private WithEvents _txtTaxTypeB_3 As System.Windows.Forms.TextBox
	Private WithEvents _txtTaxTypeA_3 As System.Windows.Forms.TextBox
	Private WithEvents _txtTaxTypeB_4 As System.Windows.Forms.TextBox
	Private WithEvents _txtTaxTypeA_4 As System.Windows.Forms.TextBox
	''' <summary>
	''' Until a field is assigned a control, it holds Nothing, and no Handles-bound handler fires
	''' for it.
	''' </summary>
	Private WithEvents lblC As System.Windows.Forms.Label
	Private WithEvents lblB As System.Windows.Forms.Label
#End Region

End Class
