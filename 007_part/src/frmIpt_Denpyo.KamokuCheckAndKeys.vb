' Event handlers and helpers for a voucher entry form whose six visible detail rows (DenpyoMeisai,
' indexed by each control's Tag 0 to 5) sit over a scrollable grid of voucher lines held in
' StrData. Each row's labelNumber gives the 1-based StrData row it is showing, so handlers convert
' it before reading or writing columns such as 3, 4 and 6 for side A, 10, 11 and 13 for side B,
' and 14 for the summary text. Enter handlers record shared state (LastInputIndex, LastInputType,
' TargetControl) that the dictionary button and the tax type combos later rely on, so focus must
' reach a control before those actions use it. Key handlers filter characters and move focus along
' the row on Enter, and scroll VScroll1 when leaving the last visible row.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class frmIpt_Denpyo
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Hands the last-entered row's summary box and its two fixed codes to the dictionary form, so
	''' LastInputIndex must already have been set by txtOutLine_Enter.
	''' </summary>
	Private Sub comDicOpen_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comDicOpen.Click
		With frmIpt_OutLine_Dic
			.SetTargetIndex(Me, DenpyoMeisai(LastInputIndex).textOutLine, LastInputIndex, DenpyoMeisai(LastInputIndex).labelKoteiCodeA.Text, DenpyoMeisai(LastInputIndex).labelKoteiCodeB.Text)
		End With
		frmIpt_OutLine_Dic.ShowDialog(Me)
		
		' After the modal dialog closes, the Leave handler is run by hand so any text the
		' dictionary put in the box is processed as if focus had left it.
		Call txtOutLine_Leave(DenpyoMeisai(LastInputIndex).textOutLine, New System.EventArgs())
		With DenpyoMeisai(LastInputIndex).textOutLine
			.SelectionLength = 0
			' Places the caret after the text instead of leaving the text selected.
			.SelectionStart = Len(.Text)
		End With
	End Sub
	''' <summary>
	''' Looks up 科目テーブル名 in M_施設経理区分 for the given Code and returns it, or "" when no row matches; a
	''' second matching row is ignored because only the first record is read.
	''' </summary>
	Private Function GetKamokuTable(ByRef Index As Integer) As String
		Dim RS As ADODB.Recordset
		Dim strSQL As New System.Text.StringBuilder
		
		strSQL.AppendLine("SELECT")
		strSQL.AppendLine("  *")
		strSQL.AppendLine("FROM")
		strSQL.AppendLine("  M_施設経理区分")
		strSQL.AppendLine("WHERE")
		strSQL.AppendLine("  Code = " & Index)
		
		RS = New ADODB.Recordset
		' Open is outside the Try, so if it throws, Close in the Finally is never reached on an
		' unopened recordset.
		RS.Open(strSQL.ToString, ModuleZaimu.DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
		
		Try
			If Not RS.EOF Then
				GetKamokuTable = RS.Fields("科目テーブル名").Value
			Else
				GetKamokuTable = ""
			End If
		Finally
			RS.Close()
		End Try
		
	End Function
	''' <summary>
	''' Classifies the account in the current record of RS into 0 to 4 from its 固定コード and three
	''' aggregation codes, each of which reads as -1 when the column is null.
	''' </summary>
	Private Function GetKamokuType(ByRef RS As ADODB.Recordset) As Integer
		Dim ShisetsuKamokuTypeIndex As Integer
		Dim ShushiIndex As Integer
		Dim SyushiIndex As Integer
		Dim ZigyoIndex As Integer
		
		ShisetsuKamokuTypeIndex = 0
		SyushiIndex = 0
		ZigyoIndex = 0
		' IIf evaluates both arguments, so the field value is read even when null, and with Option
		' Strict Off the chosen Object is converted implicitly to Integer.
		ShushiIndex = IIf(IsDBNull(RS.Fields("集計先コード").Value), -1, RS.Fields("集計先コード").Value)
		SyushiIndex = IIf(IsDBNull(RS.Fields("収支集計先コード").Value), -1, RS.Fields("収支集計先コード").Value)
		ZigyoIndex = IIf(IsDBNull(RS.Fields("事業集計先コード").Value), -1, RS.Fields("事業集計先コード").Value)
		
		GetKamokuType = 0
		' The SIHARAI_SIKIN fixed code wins over every aggregation code and always yields 4.
		If RS.Fields("固定コード").Value = ClassKamoku.KAMOKU_SONOTA.SIHARAI_SIKIN Then
			GetKamokuType = 4
		Else
			'施設または本部
			If ShushiIndex < ClassKamoku.KAMOKU_TAISYAKU_END Then
				If (RS.Fields("固定コード").Value > ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN And RS.Fields("固定コード").Value < ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_GOUKEI) Or (RS.Fields("固定コード").Value > ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI And RS.Fields("固定コード").Value < ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_KOTEI) Then
					GetKamokuType = 1
				Else
					GetKamokuType = 2
				End If
			Else
				' Example: 集計先コード present, 収支集計先コード null (-1) or 0, and 事業集計先コード 2 gives 3.
				If ShushiIndex > -1 And (SyushiIndex < 0 Or SyushiIndex = 0) And ZigyoIndex > -1 Then
					GetKamokuType = 3
				Else
					' Example: all three codes present with 事業集計先コード 0 gives 4; any combination
					' matching neither test leaves the result at 0.
					If (ShushiIndex > -1 And SyushiIndex > -1 And (ZigyoIndex < 0 Or ZigyoIndex = 0)) Or RS.Fields("固定コード").Value = ClassKamoku.KAMOKU_SONOTA.SIHARAI_SIKIN Then
						GetKamokuType = 4
					End If
				End If
			End If
		End If
		
	End Function
	''' <summary>
	''' Returns 1 and warns when exactly one of StrData columns 16 and 17 equals 4, for example 4
	''' and 2; 4 and 4, or any non-numeric value, returns 0. The label number is used as the StrData
	''' row without subtracting one.
	''' </summary>
	Private Function InputKamokuCheck(ByRef Index As Integer) As Integer
		Dim TempData As Integer
		
		TempData = DenpyoMeisai(Index).labelNumber.Text
		
		InputKamokuCheck = 0
		If IsNumeric(StrData(TempData, 16)) = True And IsNumeric(StrData(TempData, 17)) = True Then
			If StrData(TempData, 16) = 4 And StrData(TempData, 17) <> 4 Then
				Call MsgBox("科目の選択が適当ではありません。", MsgBoxStyle.Exclamation, Me.Text)
				InputKamokuCheck = 1
			ElseIf StrData(TempData, 17) = 4 And StrData(TempData, 16) <> 4 Then
				Call MsgBox("科目の選択が適当ではありません。", MsgBoxStyle.Exclamation, Me.Text)
				InputKamokuCheck = 1
			End If
		End If
		
	End Function
	''' <summary>
	''' Double-clicking the summary opens the dictionary through the button handler, which itself
	''' runs txtOutLine_Leave for LastInputIndex, and then runs Leave once more for this row.
	''' </summary>
	Private Sub txtOutLine_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtOutLine_0.DoubleClick, _txtOutLine_3.DoubleClick, _txtOutLine_4.DoubleClick, _txtOutLine_5.DoubleClick, _txtOutLine_1.DoubleClick, _txtOutLine_2.DoubleClick
		Dim Index As Integer
		Dim txt As System.Windows.Forms.TextBox = eventSender
		Index = CInt(txt.Tag)
		
		Call comDicOpen_Click(comDicOpen, New System.EventArgs())
		Call txtOutLine_Leave(DenpyoMeisai(Index).textOutLine, New System.EventArgs())
	End Sub
	
	''' <summary>
	''' Cancel is read and written back unchanged, so validation never blocks focus leaving; the
	''' handler only re-enables the dictionary button and records which row was validated in
	''' OutLineIndex.
	''' </summary>
	Private Sub txtOutLine_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles _txtOutLine_0.Validating, _txtOutLine_3.Validating, _txtOutLine_4.Validating, _txtOutLine_5.Validating, _txtOutLine_1.Validating, _txtOutLine_2.Validating
		Dim Cancel As Boolean
		Dim Index As Integer
		Dim txt As System.Windows.Forms.TextBox = eventSender
		Index = CInt(txt.Tag)
		
		Cancel = eventArgs.Cancel
		comDicOpen.Enabled = True
		OutLineIndex = Index
		eventArgs.Cancel = Cancel
	End Sub
	''' <summary>
	''' Finds the combo item whose ItemData equals the numeric Value, selects it as a side effect
	''' and returns its text; non-numeric input or no match returns "" and leaves the selection
	''' alone.
	''' </summary>
	Private Function GetYosanPersonText(ByRef Value As String, ByRef TempCmb As System.Windows.Forms.ComboBox) As Object
		Dim YosanCode As Integer
		Dim SelIndex As Integer
		
		GetYosanPersonText = ""
		If IsNumeric(Value) = False Then
		Else
			YosanCode = CInt(Value)
			' The loop starts at 1, so item 0 is never matched; the first matching item wins.
			For SelIndex = 1 To TempCmb.Items.Count - 1
				If YosanCode = VB6.GetItemData(TempCmb, SelIndex) Then
					TempCmb.SelectedIndex = SelIndex
					GetYosanPersonText = VB6.GetItemString(TempCmb, SelIndex)
					Exit For
				End If
			Next 
		End If
	End Function
	
	Private Sub VScroll1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles VScroll1.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
		Dim Shift As Integer = eventArgs.KeyData \ &H10000
		
		Call KeyDown_Handl(KeyCode)
	End Sub
	
	''' <summary>
	''' The new scroll value is not used; VScroll1_Change always receives 1 here.
	''' </summary>
	Private Sub VScroll1_Scroll_Renamed(ByVal newScrollValue As Integer)
		Call VScroll1_Change(1)
	End Sub
	
	''' <summary>
	''' Records this row as the target for the dictionary and selects the whole text so typing
	''' replaces it; the IME is switched to Hiragana for Japanese summary input.
	''' </summary>
	Private Sub txtOutLine_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtOutLine_0.Enter, _txtOutLine_3.Enter, _txtOutLine_4.Enter, _txtOutLine_5.Enter, _txtOutLine_1.Enter, _txtOutLine_2.Enter
		Dim Index As Integer
		Dim txt As System.Windows.Forms.TextBox = eventSender
		Index = CInt(txt.Tag)
		TargetControl = DenpyoMeisai(Index).textOutLine
		Call ClearlblNumber()
		comDicOpen.Enabled = True
		LastInputIndex = Index
		With DenpyoMeisai(Index).textOutLine
			.SelectionStart = 0
			.SelectionLength = Len(.Text)
			.ImeMode = System.Windows.Forms.ImeMode.Hiragana
		End With
		Call cmbTaxTypeHide(eventSender)
	End Sub
	
	Private Sub txtYear_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtYear.Enter
		txtYear.SelectionStart = 0
		txtYear.SelectionLength = Len(txtYear.Text)
	End Sub
	
	''' <summary>
	''' On Enter, if the current voucher has unsaved edits the user is asked whether to cancel;
	''' answering No undoes the typed number, so DispData then reloads whichever number remains in
	''' the box.
	''' </summary>
	Private Sub txtNumber_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtNumber.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		Dim Buttons As System.Windows.Forms.DialogResult
		If KeyAscii = 13 Then
			If NowEdit = True Then
				Buttons = MsgBox("入力をキャンセルしますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text)
				If Buttons = System.Windows.Forms.DialogResult.No Then
					txtNumber.Undo()
				End If
			End If
			If IsNumeric(txtNumber.Text) Then
				Call DispData(Convert.ToInt32(txtNumber.Text))
			End If
			If txtDay.Enabled = True Then
				Call txtDay.Focus()
			End If
			' Zeroing KeyAscii swallows Enter; the filter below then lets through only digits and
			' backspace (8), and any other key is suppressed by setting Handled.
			KeyAscii = 0
			DenpyoNoEnter = False
		End If
		If (KeyAscii < 48 Or KeyAscii > 57) And KeyAscii <> 8 Then
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''' <summary>
	''' Enter moves to the next control in tab order; digits, backspace and minus (45) are allowed
	''' so negative amounts can be typed.
	''' </summary>
	Private Sub txtMoneyB_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _txtMoneyB_0.KeyPress, _txtMoneyB_3.KeyPress, _txtMoneyB_4.KeyPress, _txtMoneyB_5.KeyPress, _txtMoneyB_1.KeyPress, _txtMoneyB_2.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		If KeyAscii = 13 Then
			Call Me.GetNextControl(eventSender, True).Focus()
			KeyAscii = 0
		End If
		If (KeyAscii < 48 Or KeyAscii > 57) And KeyAscii <> 8 And KeyAscii <> 45 Then
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub txtMoneyA_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _txtMoneyA_0.KeyPress, _txtMoneyA_3.KeyPress, _txtMoneyA_4.KeyPress, _txtMoneyA_5.KeyPress, _txtMoneyA_1.KeyPress, _txtMoneyA_2.KeyPress
		Dim Index As Integer
		Dim txt As System.Windows.Forms.TextBox = eventSender
		Index = CInt(txt.Tag)
		
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		If KeyAscii = 13 Then
			' Enter on side A's amount jumps straight to side B's account code of the same row.
			Call DenpyoMeisai(Index).textKanjyoCodeB.Focus()
			KeyAscii = 0
		End If
		If (KeyAscii < 48 Or KeyAscii > 57) And KeyAscii <> 8 And KeyAscii <> 45 Then
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''' <summary>
	''' Copies the typed amount into StrData column 6 on each key release and refreshes totals; rows
	''' whose label is 0 or less are ignored.
	''' </summary>
	Private Sub txtMoneyA_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles _txtMoneyA_0.KeyUp, _txtMoneyA_3.KeyUp, _txtMoneyA_4.KeyUp, _txtMoneyA_5.KeyUp, _txtMoneyA_1.KeyUp, _txtMoneyA_2.KeyUp
		Dim KeyCode As Integer = eventArgs.KeyCode
		Dim Shift As Integer = eventArgs.KeyData \ &H10000
		
		Dim Index As Integer
		Dim TempData As Integer
		Dim txt As System.Windows.Forms.TextBox = eventSender
		Index = CInt(txt.Tag)
		
		TempData = DenpyoMeisai(Index).labelNumber.Text
		If TempData <= 0 Then
			Exit Sub
		End If
		' Example: label "3" maps to StrData row 2. Only numeric text is stored, so a lone "-" or
		' an emptied box leaves the previous amount in place.
		TempData = TempData - 1
		If IsNumeric(DenpyoMeisai(Index).textMoneyA.Text) Then
			StrData(TempData, 6) = DenpyoMeisai(Index).textMoneyA.Text
			Call DispTotal()
		End If
	End Sub
	
	''' <summary>
	''' Same as side A, but the amount goes to StrData column 13.
	''' </summary>
	Private Sub txtMoneyB_KeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles _txtMoneyB_0.KeyUp, _txtMoneyB_3.KeyUp, _txtMoneyB_4.KeyUp, _txtMoneyB_5.KeyUp, _txtMoneyB_1.KeyUp, _txtMoneyB_2.KeyUp
		Dim KeyCode As Integer = eventArgs.KeyCode
		Dim Shift As Integer = eventArgs.KeyData \ &H10000
		
		Dim Index As Integer
		Dim TempData As Integer
		Dim txt As System.Windows.Forms.TextBox = eventSender
		Index = CInt(txt.Tag)
		
		TempData = DenpyoMeisai(Index).labelNumber.Text
		If TempData <= 0 Then
			Exit Sub
		End If
		TempData = TempData - 1
		If IsNumeric(DenpyoMeisai(Index).textMoneyB.Text) Then
			StrData(TempData, 13) = DenpyoMeisai(Index).textMoneyB.Text
			Call DispTotal()
		End If
	End Sub
	Private Sub txtOutLine_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _txtOutLine_0.KeyPress, _txtOutLine_3.KeyPress, _txtOutLine_4.KeyPress, _txtOutLine_5.KeyPress, _txtOutLine_1.KeyPress, _txtOutLine_2.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		Dim TempIndex As Integer
		Dim Index As Integer
		Dim txt As System.Windows.Forms.TextBox = eventSender
		Index = CInt(txt.Tag)
		
		' The label holds the 1-based StrData row this visible row currently shows.
		TempIndex = DenpyoMeisai(Index).labelNumber.Text '実行番号を取得
		If KeyAscii = 13 Then
			TempIndex = TempIndex - 1
			' On Enter the trimmed summary is saved to column 14 before focus moves on.
			StrData(TempIndex, 14) = Trim(DenpyoMeisai(Index).textOutLine.Text)
			' Row 4 moves to row 5, and if row 4 has a numeric account code while row 5 shows
			' "999", the grid also scrolls by one, but only while Value + 1 stays within Maximum -
			' LargeChange + 1, the highest reachable value; for example Maximum 65 and LargeChange
			' 6 allow scrolling up to 60.
			If Index = 4 Then
				If IsNumeric(DenpyoMeisai(Index).textKanjyoCodeA.Text) = True Or IsNumeric(DenpyoMeisai(Index).textKanjyoCodeB.Text) = True Then
					If DenpyoMeisai(Index + 1).textKanjyoCodeA.Text = "999" Or DenpyoMeisai(Index + 1).textKanjyoCodeB.Text = "999" Then
						Call DenpyoMeisai(Index + 1).textKanjyoCodeA.Focus()
						If VScroll1.Maximum - VScroll1.LargeChange + 1 >= VScroll1.Value + 1 Then
							VScroll1.Value = VScroll1.Value + 1
							Call VScroll1_Change(VScroll1.Value)
						End If
					Else
						Call DenpyoMeisai(Index + 1).textKanjyoCodeA.Focus()
					End If
				Else
					Call DenpyoMeisai(Index + 1).textKanjyoCodeA.Focus()
				End If
			ElseIf Index = 5 Then 
				Call DenpyoMeisai(Index).textKanjyoCodeA.Focus()
				If VScroll1.Value < 60 Then
					VScroll1.Value = VScroll1.Value + 1
					Call VScroll1_Change(VScroll1.Value)
				End If
			Else
				Call DenpyoMeisai(Index + 1).textKanjyoCodeA.Focus()
				If IsNumeric(DenpyoMeisai(Index).textKanjyoCodeA.Text) = True Or IsNumeric(DenpyoMeisai(Index).textKanjyoCodeB.Text) = True Then
					If DenpyoMeisai(Index + 1).textKanjyoCodeA.Text = "999" Or DenpyoMeisai(Index + 1).textKanjyoCodeB.Text = "999" Then
						If Index > 3 Then
							VScroll1.Value = VScroll1.Value + 1
							Call DenpyoMeisai(Index + 1).textKanjyoCodeA.Focus()
						Else
							Call DenpyoMeisai(Index + 2).textKanjyoCodeA.Focus()
						End If
					Else
						Call DenpyoMeisai(Index + 1).textKanjyoCodeA.Focus()
					End If
				End If
			End If
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''' <summary>
	''' Year, month and day are chained by Enter into the first row's side A account code, and each
	''' accepts only digits and backspace.
	''' </summary>
	Private Sub txtYear_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtYear.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		If KeyAscii = 13 Then
			Call txtMonth.Focus()
			KeyAscii = 0
		End If
		If (KeyAscii < 48 Or KeyAscii > 57) And KeyAscii <> 8 Then
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub txtMonth_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtMonth.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		If KeyAscii = 13 Then
			Call txtDay.Focus()
			KeyAscii = 0
		End If
		If (KeyAscii < 48 Or KeyAscii > 57) And KeyAscii <> 8 Then
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub txtDay_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtDay.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		If KeyAscii = 13 Then
			Call DenpyoMeisai(0).textKanjyoCodeA.Focus()
			KeyAscii = 0
		End If
		If (KeyAscii < 48 Or KeyAscii > 57) And KeyAscii <> 8 Then
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''' <summary>
	''' Colours all eleven input and name controls of one visible row red for mode 1 and black
	''' otherwise; it does nothing unless AutoDenpyo is set.
	''' </summary>
	Private Sub SetFontColor(ByRef Row_i As Integer, ByRef mode As Integer)
		If Not AutoDenpyo Then
			Exit Sub
		End If
		Dim color As System.Drawing.Color
		
		If mode = 1 Then
			color = System.Drawing.Color.Red
		Else
			color = System.Drawing.Color.Black
		End If
		
		With DenpyoMeisai(Row_i)
			.textKanjyoCodeA.ForeColor = color
			.labelKanjyoNameA.ForeColor = color
			.textTaxTypeA.ForeColor = color
			.textTariffA.ForeColor = color
			.textMoneyA.ForeColor = color
			.textKanjyoCodeB.ForeColor = color
			.labelKanjyoNameB.ForeColor = color
			.textTaxTypeB.ForeColor = color
			.textTariffB.ForeColor = color
			.textMoneyB.ForeColor = color
			.textOutLine.ForeColor = color
		End With
		
	End Sub
	
	Private Sub VScroll1_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles VScroll1.Scroll
		Call VScroll1_Change(e.NewValue)
	End Sub
	
	''' <summary>
	''' Leaving the tax type combo shows and enables the text box again, reversing the swap made in
	''' txtTaxTypeA_Enter.
	''' </summary>
	Private Sub cmbTaxTypeA_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _cmbTaxTypeA_0.Leave, _cmbTaxTypeA_3.Leave, _cmbTaxTypeA_4.Leave, _cmbTaxTypeA_5.Leave, _cmbTaxTypeA_1.Leave, _cmbTaxTypeA_2.Leave
		Dim Index As Integer
		Dim cmb As System.Windows.Forms.ComboBox = sender
		Index = CInt(cmb.Tag)
		
		DenpyoMeisai(Index).textTaxTypeA.Visible = True
		DenpyoMeisai(Index).textTaxTypeA.Enabled = True
	End Sub
	
	Private Sub cmbTaxTypeB_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _cmbTaxTypeB_0.Leave, _cmbTaxTypeB_3.Leave, _cmbTaxTypeB_4.Leave, _cmbTaxTypeB_5.Leave, _cmbTaxTypeB_1.Leave, _cmbTaxTypeB_2.Leave
		Dim Index As Integer
		Dim cmb As System.Windows.Forms.ComboBox = sender
		Index = CInt(cmb.Tag)
		
		DenpyoMeisai(Index).textTaxTypeB.Visible = True
		DenpyoMeisai(Index).textTaxTypeB.Enabled = True
	End Sub
	
	''' <summary>
	''' Skipped while the form loads or while Scrolling is set, so combo selections made in code are
	''' not treated as user edits or written back.
	''' </summary>
	Private Sub cmbTaxTypeA_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _cmbTaxTypeA_0.SelectedIndexChanged, _cmbTaxTypeA_3.SelectedIndexChanged, _cmbTaxTypeA_4.SelectedIndexChanged, _cmbTaxTypeA_5.SelectedIndexChanged, _cmbTaxTypeA_1.SelectedIndexChanged, _cmbTaxTypeA_2.SelectedIndexChanged
		Dim Index As Integer
		Dim cmb As System.Windows.Forms.ComboBox = sender
		Index = CInt(cmb.Tag)
		
		Dim TempData As Integer
		Dim TempStr As String
		
		If FormLoadNow = True Then
			Exit Sub
		End If
		
		If Scrolling = True Then
			Exit Sub
		End If
		
		TempData = DenpyoMeisai(Index).labelNumber.Text
		TempData = TempData - 1 '  0ORG
		
		DenpyoMeisai(Index).textTaxTypeA.Visible = True
		TempStr = DenpyoMeisai(Index).textTaxTypeA.Text
		' With no selection the displayed tax type and tariff are cleared together with StrData
		' column 4.
		If DenpyoMeisai(Index).comboTaxTypeA.SelectedIndex >= 0 Then
			DenpyoMeisai(Index).textTaxTypeA.Text = Trim(DenpyoMeisai(Index).comboTaxTypeA.Text)
		Else
			DenpyoMeisai(Index).textTaxTypeA.Text = ""
			DenpyoMeisai(Index).textTariffA.Text = ""
			StrData(TempData, 4) = ""
		End If
		' NowEdit is raised only for a real change of the displayed text made outside
		' NowScrolling, which is what later makes txtNumber ask before discarding.
		If NowScrolling = False Then
			If TempStr <> DenpyoMeisai(Index).textTaxTypeA.Text Then
				NowEdit = True
			End If
		End If
		If DenpyoMeisai(Index).comboTaxTypeA.SelectedIndex >= 0 Then
			' Column 3 holds the code that GetTaxCode derives from the combo text, or "" when
			' nothing is selected.
			StrData(TempData, 3) = GetTaxCode(DenpyoMeisai(Index).comboTaxTypeA.Text)
		Else
			StrData(TempData, 3) = ""
		End If
		' Without an account code the tax display is blanked again, although column 3 keeps the
		' code just stored.
		If DenpyoMeisai(Index).textKanjyoCodeA.Text = "" Then
			DenpyoMeisai(Index).textTaxTypeA.Text = ""
			DenpyoMeisai(Index).textTariffA.Text = ""
		End If
		
		' Focus moves to the amount before the combo is hidden, which fires the combo's Leave
		' handler and restores the text box.
		DenpyoMeisai(Index).textMoneyA.Focus()
		DenpyoMeisai(Index).comboTaxTypeA.Visible = False
		
	End Sub
	
	''' <summary>
	''' Mirror of the side A handler using columns 10 and 11 and side B's controls.
	''' </summary>
	Private Sub cmbTaxTypeB_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _cmbTaxTypeB_0.SelectedIndexChanged, _cmbTaxTypeB_3.SelectedIndexChanged, _cmbTaxTypeB_4.SelectedIndexChanged, _cmbTaxTypeB_5.SelectedIndexChanged, _cmbTaxTypeB_1.SelectedIndexChanged, _cmbTaxTypeB_2.SelectedIndexChanged
		Dim Index As Integer
		Dim cmb As System.Windows.Forms.ComboBox = sender
		Index = CInt(cmb.Tag)
		
		Dim TempData As Integer
		Dim TempStr As String
		
		If FormLoadNow = True Then
			Exit Sub
		End If
		
		If Scrolling = True Then
			Exit Sub
		End If
		
		TempData = DenpyoMeisai(Index).labelNumber.Text
		TempData = TempData - 1 '  0ORG
		
		DenpyoMeisai(Index).textTaxTypeB.Visible = True
		TempStr = DenpyoMeisai(Index).textTaxTypeB.Text
		If DenpyoMeisai(Index).comboTaxTypeB.SelectedIndex >= 0 Then
			DenpyoMeisai(Index).textTaxTypeB.Text = Trim(DenpyoMeisai(Index).comboTaxTypeB.Text)
		Else
			DenpyoMeisai(Index).textTaxTypeB.Text = ""
			DenpyoMeisai(Index).textTariffB.Text = ""
			StrData(TempData, 11) = ""
		End If
		If NowScrolling = False Then
			If TempStr <> DenpyoMeisai(Index).textTaxTypeB.Text Then
				NowEdit = True
			End If
		End If
		If DenpyoMeisai(Index).comboTaxTypeB.SelectedIndex >= 0 Then
			StrData(TempData, 10) = GetTaxCode(DenpyoMeisai(Index).comboTaxTypeB.Text)
		Else
			StrData(TempData, 10) = ""
		End If
		If DenpyoMeisai(Index).textKanjyoCodeB.Text = "" Then
			DenpyoMeisai(Index).textTaxTypeB.Text = ""
			DenpyoMeisai(Index).textTariffB.Text = ""
		End If
		
		DenpyoMeisai(Index).textMoneyB.Focus()
		DenpyoMeisai(Index).comboTaxTypeB.Visible = False
	End Sub
	
	''' <summary>
	''' Replaces the read-only tax type text box with the combo for selection; LastInputType 0 marks
	''' side A, and LastInputIndex is reset to 0 while the account search button is disabled.
	''' </summary>
	Private Sub txtTaxTypeA_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _txtTaxTypeA_0.Enter, _txtTaxTypeA_3.Enter, _txtTaxTypeA_4.Enter, _txtTaxTypeA_5.Enter, _txtTaxTypeA_1.Enter, _txtTaxTypeA_2.Enter
		Dim Index As Integer
		Dim txt As System.Windows.Forms.TextBox = sender
		Index = CInt(txt.Tag)
		
		Call ClearlblNumber()
		comKamokuSearch.Enabled = False
		LastInputType = 0
		LastInputIndex = 0
		
		With DenpyoMeisai(Index)
			.comboTaxTypeA.Visible = True
			Call .comboTaxTypeA.Focus()
			.textTaxTypeA.Visible = False
		End With
	End Sub
	
	''' <summary>
	''' Same swap for side B, marked by LastInputType 1.
	''' </summary>
	Private Sub txtTaxTypeB_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _txtTaxTypeB_0.Enter, _txtTaxTypeB_3.Enter, _txtTaxTypeB_4.Enter, _txtTaxTypeB_5.Enter, _txtTaxTypeB_1.Enter, _txtTaxTypeB_2.Enter
		Dim Index As Integer
		Dim txt As System.Windows.Forms.TextBox = sender
		Index = CInt(txt.Tag)
		
		Call ClearlblNumber()
		comKamokuSearch.Enabled = False
		LastInputType = 1
		LastInputIndex = 0
		With DenpyoMeisai(Index)
			.comboTaxTypeB.Visible = True
			Call .comboTaxTypeB.Focus()
			.textTaxTypeB.Visible = False
		End With
	End Sub
	
	''' <summary>
	''' Selects the whole tariff so it can be overtyped and hides any open tax type combo.
	''' </summary>
	Private Sub txtTariffA_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtTariffA_0.Enter, _txtTariffA_3.Enter, _txtTariffA_4.Enter, _txtTariffA_5.Enter, _txtTariffA_1.Enter, _txtTariffA_2.Enter
		Dim Index As Integer
		Dim txt As System.Windows.Forms.TextBox = eventSender
		Index = CInt(txt.Tag)
		
		Call ClearlblNumber()
		comKamokuSearch.Enabled = False
		LastInputIndex = 0
		With DenpyoMeisai(Index)
			.textTariffA.SelectionStart = 0
			.textTariffA.SelectionLength = Len(.textTariffA.Text)
		End With
		Call cmbTaxTypeHide(eventSender)
	End Sub
	
	Private Sub txtTariffA_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _txtTariffA_0.KeyPress, _txtTariffA_3.KeyPress, _txtTariffA_4.KeyPress, _txtTariffA_5.KeyPress, _txtTariffA_1.KeyPress, _txtTariffA_2.KeyPress
		Dim Index As Integer
		Dim txt As System.Windows.Forms.TextBox = eventSender
		Index = CInt(txt.Tag)
		
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		' Focus moves to the amount on Enter; when the tariff is empty the key is kept here but is
		' still swallowed by the filter below, since 13 is not a digit, backspace or period (46).
		If KeyAscii = 13 Then
			Call DenpyoMeisai(Index).textMoneyA.Focus()
			If DenpyoMeisai(Index).textTariffA.Text <> "" Then
				KeyAscii = 0
			End If
		End If
		If (KeyAscii < 48 Or KeyAscii > 57) And KeyAscii <> 8 And KeyAscii <> 46 Then
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
End Class
