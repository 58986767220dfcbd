' Contains two pieces of the account entry form's behaviour: a guidance message for each tab page,
' and a capacity check on the deposit-type combo box. TabMsg writes a tab-specific example into
' lblMsg1 or lblMsg2, so each tab keeps its own hint. cmbYokin_Leave runs its check only while
' EditNew is True. It reads the class-level counters MaxID0 to MaxID4 and rejects a deposit type
' whose counter is zero.
Option Strict Off
Option Explicit On

Partial Friend Class frmEnt_MibaraiYokin
	Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナによって生成されたコード "
	Private WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
	Private WithEvents lblTitle As System.Windows.Forms.Label
	Private WithEvents groupBoxInput As System.Windows.Forms.GroupBox
	Private WithEvents comDelete As System.Windows.Forms.Button
	Private WithEvents comCancel As System.Windows.Forms.Button
	Private WithEvents comAddNew As System.Windows.Forms.Button
	Private WithEvents comEntery As System.Windows.Forms.Button
	Private WithEvents lblTozaCode As System.Windows.Forms.Label
	Private WithEvents SSTabSel As System.Windows.Forms.TabControl
	Private WithEvents _SSTabSel_TabPage0 As System.Windows.Forms.TabPage
	Private WithEvents Frame1 As System.Windows.Forms.GroupBox
	Private WithEvents OptionFurigana As System.Windows.Forms.RadioButton
	Private WithEvents OptionCode As System.Windows.Forms.RadioButton
	Private WithEvents grdMibarai As System.Windows.Forms.DataGridView
	Private WithEvents Label2 As System.Windows.Forms.Label
	Private WithEvents Label5 As System.Windows.Forms.Label
	Private WithEvents LabelTaxType As System.Windows.Forms.Label
	Private WithEvents Label16 As System.Windows.Forms.Label
	Private WithEvents txtMibaraiCode As System.Windows.Forms.TextBox
	Private WithEvents txtMibaraiKamoku As System.Windows.Forms.TextBox
	Private WithEvents cmbTaxType As System.Windows.Forms.ComboBox
	Private WithEvents txtKana As System.Windows.Forms.TextBox
	Private WithEvents Label14 As System.Windows.Forms.Label
	Private WithEvents _SSTabSel_TabPage1 As System.Windows.Forms.TabPage
	Private WithEvents Label8 As System.Windows.Forms.Label
	Private WithEvents Label10 As System.Windows.Forms.Label
	Private WithEvents Label6 As System.Windows.Forms.Label
	Private WithEvents _lblKoteiCode_1 As System.Windows.Forms.Label
	Private WithEvents txtYokinCode As System.Windows.Forms.TextBox
	Private WithEvents txtYokinKamoku As System.Windows.Forms.TextBox
	Private WithEvents cmbYokin As System.Windows.Forms.ComboBox
	Private WithEvents Label15 As System.Windows.Forms.Label
	Private WithEvents grdYokin As System.Windows.Forms.DataGridView
	Private WithEvents _lblKoteiCode_0 As System.Windows.Forms.Label
	''' <summary>
	''' Guidance labels written only by TabMsg: lblMsg1 for tab index 0 and lblMsg2 for tab index 1.
	''' </summary>
	Private WithEvents lblMsg1 As System.Windows.Forms.Label
	Private WithEvents lblMsg2 As System.Windows.Forms.Label
	Private WithEvents PanelButton As System.Windows.Forms.Panel
	Private WithEvents comClose As System.Windows.Forms.Button
	Private WithEvents comPrint As System.Windows.Forms.Button
#End Region

	''' <summary>
	''' No is declared ByRef but never assigned. Any value other than 0 or 1 leaves both labels
	''' unchanged. For example, No = 1 sets only lblMsg2, and lblMsg1 keeps whatever text it had.
	''' </summary>
	Private Sub TabMsg(ByRef No As Short)
		
		'案内メッセージの表示.
		Select Case No
			Case 0
				lblMsg1.Text = "未払科目は ｢未払○○商店｣の様に登録してください。"
			Case 1
				lblMsg2.Text = "預金科目は｢定期××銀行｣の様に登録してください。"
		End Select
		
	End Sub
	
	
	''' <summary>
	''' Leave fires when focus moves off the combo box, so the check runs after the user has picked
	''' a deposit type.
	''' </summary>
	Private Sub cmbYokin_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbYokin.Leave
		
		Dim _message As String
		
		If EditNew = True Then
			' Indexes 0 to 4 map to current, ordinary, time, installment and notice deposits, as
			' the messages show. An index of -1 (nothing selected) or any higher index skips the
			' check.
			Select Case cmbYokin.SelectedIndex
				Case 0
					' A zero counter is treated as no free slot for this deposit type, which the
					' message reports as the registrable count being exceeded.
					If MaxID0 = 0 Then
						_message = "当座預金の登録できる件数が範囲を超えています．未使用の項目を削除して再度登録してください．"
						MsgBox(_message, MsgBoxStyle.Critical)
						' The rejected type is cleared before the cancel handler runs, so it is
						' not left selected. The handler is then called directly with a new
						' EventArgs to reuse its reset logic, and Exit Sub ends the check.
						cmbYokin.SelectedIndex = -1
						comCancel_Click(comCancel, New System.EventArgs())
						Exit Sub
					End If
				Case 1
					If MaxID1 = 0 Then
						_message = "普通預金の登録できる件数が範囲を超えています．未使用の項目を削除して再度登録してください．"
						MsgBox(_message, MsgBoxStyle.Critical)
						cmbYokin.SelectedIndex = -1
						comCancel_Click(comCancel, New System.EventArgs())
						Exit Sub
					End If
				Case 2
					If MaxID2 = 0 Then
						_message = "定期預金の登録できる件数が範囲を超えています．未使用の項目を削除して再度登録してください．"
						MsgBox(_message, MsgBoxStyle.Critical)
						cmbYokin.SelectedIndex = -1
						comCancel_Click(comCancel, New System.EventArgs())
						Exit Sub
					End If
				Case 3
					If MaxID3 = 0 Then
						_message = "定期積立の登録できる件数が範囲を超えています．未使用の項目を削除して再度登録してください．"
						MsgBox(_message, MsgBoxStyle.Critical)
						cmbYokin.SelectedIndex = -1
						comCancel_Click(comCancel, New System.EventArgs())
						Exit Sub
					End If
				Case 4
					If MaxID4 = 0 Then
						_message = "通知預金の登録できる件数が範囲を超えています．未使用の項目を削除して再度登録してください．"
						MsgBox(_message, MsgBoxStyle.Critical)
						cmbYokin.SelectedIndex = -1
						comCancel_Click(comCancel, New System.EventArgs())
						Exit Sub
					End If
			End Select
		End If
		
	End Sub
End Class
