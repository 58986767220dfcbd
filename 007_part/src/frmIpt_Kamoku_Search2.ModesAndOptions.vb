' Handles the keyboard shortcuts, category and subcategory radio buttons, and the return of a
' chosen account row to the caller's controls. Function keys become a subcategory index that
' depends on KamokuType, and that index checks one radio button. Each group's CheckedChanged
' handler then sets KamokuType, SyubetuType and SyuukeiType from the button and, once IsFormLoaded
' is True, refreshes the list through ViewKamokuList. F9–F11 switch the top-level category, whose
' handler shows the matching panel and forces its first subcategory to re-check. When a code is
' chosen, ParentChildMode or InputOnlyMode reads the M_科目 row for BusinessType and that code,
' writes it into the SendControl targets through SetStr, stores SendCodeData and closes the form.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class frmIpt_Kamoku_Search2
	Inherits System.Windows.Forms.Form

	'************************************************************************************************
	'*　Form Name　　: frmIpt_Kamoku_Search2
	'************************************************************************************************

	Private Sub ListSetFocus()
		If ListView1.Visible = True Then
			ListView1.Focus()
		End If
	End Sub

	''' <summary>
	''' Works in two passes: the key is first mapped to a subcategory index nMode, where -1 means no
	''' subcategory change, and that index is then applied to the option group of the current
	''' KamokuType.
	''' </summary>
	Private Sub frmIpt_Kamoku_Search2_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim KeyCode As Integer = eventArgs.KeyCode
		' The modifier bits live in the high word of KeyData, so dividing by &H10000 gives 1 for
		' Shift, 2 for Ctrl and 4 for Alt, combined as a bitmask.
		Dim Shift As Integer = eventArgs.KeyData \ &H10000
		Dim nMode As Integer

		nMode = -1
			Select Case KeyCode
				Case Keys.F1
					nMode = 0

				' Index numbering differs by category: F2 does nothing for the balance-sheet
				' group, so its indices trail by one. For example, F3 gives index 1 there but
				' index 2 for the SYUUSI and JIGYOU groups.
				Case Keys.F2
					Select Case KamokuType
						Case enumKamokuType.KAMOKU_TAISYAKU
						Case enumKamokuType.KAMOKU_SYUUSI, enumKamokuType.KAMOKU_JIGYOU
							nMode = 1
					End Select
				Case Keys.F3
					Select Case KamokuType
						Case enumKamokuType.KAMOKU_TAISYAKU
							nMode = 1
						Case enumKamokuType.KAMOKU_SYUUSI, enumKamokuType.KAMOKU_JIGYOU
							nMode = 2
					End Select
				Case Keys.F4
					Select Case KamokuType
						Case enumKamokuType.KAMOKU_TAISYAKU
							nMode = 2
						Case enumKamokuType.KAMOKU_SYUUSI, enumKamokuType.KAMOKU_JIGYOU
							nMode = 3
					End Select
				Case Keys.F5
					Select Case KamokuType
						Case enumKamokuType.KAMOKU_TAISYAKU
							nMode = 3
						Case enumKamokuType.KAMOKU_SYUUSI, enumKamokuType.KAMOKU_JIGYOU
							nMode = 4
					End Select
				' F6 has a subcategory only in the SYUUSI and JIGYOU groups; for the balance-sheet
				' group nMode stays -1.
				Case Keys.F6
					Select Case KamokuType
						Case enumKamokuType.KAMOKU_SYUUSI, enumKamokuType.KAMOKU_JIGYOU
							nMode = 5
					End Select
				' F7 gives index 4 for the balance-sheet group and index 6 for JIGYOU; for SYUUSI
				' it leaves nMode at -1, so nothing is checked.
				Case Keys.F7
					Select Case KamokuType
						Case enumKamokuType.KAMOKU_TAISYAKU
							nMode = 4
						Case enumKamokuType.KAMOKU_JIGYOU
							nMode = 6

						Case enumKamokuType.KAMOKU_SYUUSI
					End Select
				' F9–F11 check a top-level category option, which runs
				' optKamokuType_CheckedChanged; F10 acts only while the CF option is enabled.
				Case Keys.F9
					optKamokuType_BS.Checked = True
				Case Keys.F10
					If optKamokuType_CF.Enabled = True Then optKamokuType_CF.Checked = True
				Case Keys.F11
					optKamokuType_PL.Checked = True
				' The button click handlers are called directly, so the keys behave exactly like
				' pressing the buttons.
				Case Keys.F12
					comSearch_Click(comSearch, New System.EventArgs())
				Case Keys.Back
					If comBack.Enabled = True Then comBack_Click(comBack, New System.EventArgs())
				' Return confirms a selection only while SearchFlg is False.
				Case Keys.Return
					If SearchFlg = False Then comOk_Click(comOK, New System.EventArgs())
				Case Keys.Escape
					comClose_Click(comClose, New System.EventArgs())
			End Select


		' Checking a radio button raises its group's CheckedChanged handler, which updates the
		' type fields and reloads the list. Nothing happens if the button was already checked.
		If nMode <> -1 Then
			Select Case KamokuType
				Case enumKamokuType.KAMOKU_TAISYAKU
					Select Case nMode
						Case 0 : _optTaisyaku_0.Checked = True
						Case 1 : _optTaisyaku_1.Checked = True
						Case 2 : _optTaisyaku_2.Checked = True
						Case 3 : _optTaisyaku_3.Checked = True
						Case 4 : _optTaisyaku_4.Checked = True
						Case 5 : _optTaisyaku_5.Checked = True
						Case 6 : _optTaisyaku_6.Checked = True
						Case 7 : _optTaisyaku_7.Checked = True
					End Select
				Case enumKamokuType.KAMOKU_SYUUSI
					Select Case nMode
						Case 0 : _optSyuusi_0.Checked = True
						Case 1 : _optSyuusi_1.Checked = True
						Case 2 : _optSyuusi_2.Checked = True
						Case 3 : _optSyuusi_3.Checked = True
						Case 4 : _optSyuusi_4.Checked = True
						Case 5 : _optSyuusi_5.Checked = True
						Case 6 : _optSyuusi_6.Checked = True
						Case 7 : _optSyuusi_7.Checked = True
					End Select
				Case enumKamokuType.KAMOKU_JIGYOU
					Select Case nMode
						Case 0 : _optJigyou_0.Checked = True
						Case 1 : _optJigyou_1.Checked = True
						Case 2 : _optJigyou_2.Checked = True
						Case 3 : _optJigyou_3.Checked = True
						Case 4 : _optJigyou_4.Checked = True
						Case 5 : _optJigyou_5.Checked = True
						Case 6 : _optJigyou_6.Checked = True
					End Select
			End Select
		End If

		' Function keys are marked handled so they are consumed here; Return, Escape and Back are
		' left unhandled.
		If KeyCode >= Keys.F1 And KeyCode <= Keys.F12 Then
			KeyCode = 0
			eventArgs.Handled = True
		End If
	End Sub

	''' <summary>
	''' Reads the row for BusinessType and SelectedCode, then writes the fixed code, account code,
	''' display name, tax category and tax rate into whichever SendControl targets are set. The form
	''' closes even when no row matches.
	''' </summary>
	Private Sub ParentChildMode(ByRef SelectedCode As Integer)

		Dim RS As ADODB.Recordset
		Dim SQL As New System.Text.StringBuilder

		SQL.AppendLine("SELECT")
		SQL.AppendLine("  固定コード,")
		SQL.AppendLine("  科目コード,")
		SQL.AppendLine("  科目名,")
		SQL.AppendLine("  集計先コード,")
		SQL.AppendLine("  収支集計先コード,")
		SQL.AppendLine("  事業集計先コード,")
		SQL.AppendLine("  消費税区分,")
		SQL.AppendLine("  本則消費税区分,")
		SQL.AppendLine("  簡易消費税区分,")
		SQL.AppendLine("  税率,")
		SQL.AppendLine("  親レコード,")
		SQL.AppendLine("  事業区分")
		SQL.AppendLine("FROM")
		SQL.AppendLine("  M_科目")
		SQL.AppendLine("WHERE")
		SQL.AppendLine("  事業区分 = " & BusinessType.ToString)
		SQL.AppendLine("  AND 固定コード = " & SelectedCode.ToString)

		RS = New ADODB.Recordset
		' A forward-only, read-only cursor is enough because at most one row is read once.
		RS.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

		Try
			If RS.EOF = False Then

				Dim TaxCode As String = ""
				' SelectedTaxCode picks the tax column: 0 is the standard column, 1 the
				' principal-method column, 2 the simplified column. A null value becomes "0", and
				' any other SelectedTaxCode leaves TaxCode as "".
				Select Case SelectedTaxCode
					Case 0  '消費税
						TaxCode = IIf(IsDBNull(RS.Fields("消費税区分").Value), "0", RS.Fields("消費税区分").Value)
					Case 1  '内税計算（本則）
						TaxCode = IIf(IsDBNull(RS.Fields("本則消費税区分").Value), "0", RS.Fields("本則消費税区分").Value)
					Case 2  '内税計算（簡易）
						TaxCode = IIf(IsDBNull(RS.Fields("簡易消費税区分").Value), "0", RS.Fields("簡易消費税区分").Value)
				End Select

				Dim TaxPer As String
				TaxPer = IIf(IsDBNull(RS.Fields("税率").Value), "", RS.Fields("税率").Value)

				' SendCodeData is set before the controls are written, so the caller can read the
				' chosen code after the form closes.
				SendCodeData = SelectedCode
				If SendControl1 Is Nothing = False Then
					SetStr(SendControl1, IIf(IsDBNull(RS.Fields("固定コード").Value), "", RS.Fields("固定コード").Value))
				End If

				If SendControl2 Is Nothing = False Then
					SetStr(SendControl2, IIf(IsDBNull(RS.Fields("科目コード").Value), "", RS.Fields("科目コード").Value))
				End If

				If SendControl3 Is Nothing = False Then
					' The parent-summary column matches the checked top-level option. For example,
					' if 集計先コード is 10, the text is GetParentkamoku(10) & " " & 科目名; if it is null,
					' only 科目名 is shown. IIf evaluates both branches, so GetParentkamoku runs even
					' for a null code (with 0).
					If optKamokuType_BS.Checked = True Then
						Dim SyuukeiAry As Integer
						SyuukeiAry = IIf(IsNumeric(RS.Fields("集計先コード").Value) = True, RS.Fields("集計先コード").Value, 0)
						SetStr(SendControl3, IIf(IsDBNull(RS.Fields("集計先コード").Value), "", GetParentkamoku(SyuukeiAry) & " ") & RS.Fields("科目名").Value)
					ElseIf optKamokuType_CF.Checked = True Then
						Dim SyuukeiAry As Integer
						SyuukeiAry = IIf(IsNumeric(RS.Fields("収支集計先コード").Value) = True, RS.Fields("収支集計先コード").Value, 0)
						SetStr(SendControl3, IIf(IsDBNull(RS.Fields("収支集計先コード").Value), "", GetParentkamoku(SyuukeiAry) & " ") & RS.Fields("科目名").Value)
					ElseIf optKamokuType_PL.Checked = True Then
						Dim SyuukeiAry As Integer
						SyuukeiAry = IIf(IsNumeric(RS.Fields("事業集計先コード").Value) = True, RS.Fields("事業集計先コード").Value, 0)
						SetStr(SendControl3, IIf(IsDBNull(RS.Fields("事業集計先コード").Value), "", GetParentkamoku(SyuukeiAry) & " ") & RS.Fields("科目名").Value)
					End If
				End If

				If SendControl4 Is Nothing = False Then
					SetStr(SendControl4, TaxCode)
				End If

				If SendControl5 Is Nothing = False Then
					SetStr(SendControl5, TaxPer)
				End If

			End If
		Finally
			RS.Close()
		End Try

		' DoEvents lets pending UI messages run before the form closes.
		Application.DoEvents()
		Me.Close()
	End Sub
	''' <summary>
	''' Same lookup as ParentChildMode, but it writes only the fixed code, account code and plain
	''' account name to the first three targets, with no Nothing checks and no parent prefix. Close
	''' sits in Finally, so the form closes even when no row is found or a write throws inside the
	''' Try.
	''' </summary>
	Private Sub InputOnlyMode(ByRef SelectedCode As Integer)

		Dim RS As ADODB.Recordset
		Dim SQL As New System.Text.StringBuilder

		SQL.AppendLine("SELECT")
		SQL.AppendLine("  固定コード,")
		SQL.AppendLine("  科目コード,")
		SQL.AppendLine("  科目名,集計先コード,")
		SQL.AppendLine("  消費税区分,")
		SQL.AppendLine("  本則消費税区分,")
		SQL.AppendLine("  簡易消費税区分,")
		SQL.AppendLine("  税率,")
		SQL.AppendLine("  親レコード")
		SQL.AppendLine("FROM")
		SQL.AppendLine("  M_科目")
		SQL.AppendLine("WHERE")
		SQL.AppendLine("  事業区分 = " & BusinessType.ToString)
		SQL.AppendLine("  AND 固定コード = " & SelectedCode.ToString)

		RS = New ADODB.Recordset
		RS.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

		Try
			If RS.EOF = False Then
				Dim TaxCode As String
				Select Case SelectedTaxCode
					Case 0  '消費税
						TaxCode = IIf(IsDBNull(RS.Fields("消費税区分").Value), "0", RS.Fields("消費税区分").Value)
					Case 1  '内税計算（本則）
						TaxCode = IIf(IsDBNull(RS.Fields("本則消費税区分").Value), "0", RS.Fields("本則消費税区分").Value)
					Case 2  '内税計算（簡易）
						TaxCode = IIf(IsDBNull(RS.Fields("簡易消費税区分").Value), "0", RS.Fields("簡易消費税区分").Value)
				End Select

				Dim TaxPer As String
				TaxPer = IIf(IsDBNull(RS.Fields("税率").Value), "", RS.Fields("税率").Value)

				SendCodeData = SelectedCode
				SetStr(SendControl1, RS.Fields("固定コード").Value)
				SetStr(SendControl2, IIf(IsDBNull(RS.Fields("科目コード").Value), "", RS.Fields("科目コード").Value))
				SetStr(SendControl3, RS.Fields("科目名").Value)
			End If
		Finally
			RS.Close()

			Application.DoEvents()
			Me.Close()
		End Try
	End Sub

	''' <summary>
	''' Dispatches on the runtime type name in lower case and relies on late binding (Option Strict
	''' Off). A type whose name is not listed, such as a subclass, is silently ignored. A Nothing
	''' target or a failed assignment, such as a non-numeric string for the combobox case, shows the
	''' error message instead of throwing.
	''' </summary>
	Private Sub SetStr(ByRef ControlName As Object, ByVal MyStr As String)
		Try
			Select Case StrConv(ControlName.GetType.Name, VbStrConv.Lowercase)
				Case "textbox" : ControlName.Text = MyStr
				Case "label" : ControlName.Text = MyStr
				Case "combobox" : ControlName.ListIndex = CShort(MyStr)
			End Select
		Catch ex As Exception
			MsgBox("コントロールが識別できません。", MsgBoxStyle.Critical)
		End Try
	End Sub


	''' <summary>
	''' In FORM_VIEWMODE the search panel is shown at a fixed position; in FORM_VIEWMODE_CHK it is
	''' hidden, and other modes leave it unchanged.
	''' </summary>
	Private Sub ViewSearcher()

		If ViewMode = enumViewMode.FORM_VIEWMODE Then
			PanelSearchText.Visible = True
			If ViewMode = enumViewMode.FORM_VIEWMODE Then
				PanelSearchText.Location = New System.Drawing.Point(7, 328)
			Else
				PanelSearchText.Location = New System.Drawing.Point(7, 371)
			End If
		ElseIf ViewMode = enumViewMode.FORM_VIEWMODE_CHK Then
			PanelSearchText.Visible = False
		End If

	End Sub


	''' <summary>
	''' Selects the whole text on entry, so typing replaces the previous search string.
	''' </summary>
	Private Sub txtSearchStr_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs)
		With txtSearchStr
			.SelectionStart = 0
			.SelectionLength = Len(.Text)
		End With
	End Sub

	''' <summary>
	''' CheckedChanged fires both for the button being unchecked and for the one being checked, and
	''' only the checked one does the work. Its Tag gives SyuukeiType.
	''' </summary>
	Private Sub optTaisyaku_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _optTaisyaku_0.CheckedChanged, _optTaisyaku_1.CheckedChanged, _optTaisyaku_2.CheckedChanged, _optTaisyaku_3.CheckedChanged, _optTaisyaku_4.CheckedChanged, _optTaisyaku_5.CheckedChanged, _optTaisyaku_6.CheckedChanged, _optTaisyaku_7.CheckedChanged
		Dim eventSender As System.Windows.Forms.RadioButton = sender
		' Layout is suspended while colors and panels change and resumed in Finally, so it resumes
		' even if the reload throws.
		Me.SuspendLayout()
		Try
			_optTaisyaku_0.BackColor = System.Drawing.SystemColors.Control
			_optTaisyaku_1.BackColor = System.Drawing.SystemColors.Control
			_optTaisyaku_2.BackColor = System.Drawing.SystemColors.Control
			_optTaisyaku_3.BackColor = System.Drawing.SystemColors.Control
			_optTaisyaku_4.BackColor = System.Drawing.SystemColors.Control
			If eventSender.Checked Then
				eventSender.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
				KamokuType = enumKamokuType.KAMOKU_TAISYAKU '貸借対照表科目
				SyubetuType = enumSyubetuType.SYUBETU_HOJYO
				SyuukeiType = CInt(eventSender.Tag)
				' For MIBARAI_NO_BU the kana filter replaces the text search. Checking _optKana_99
				' runs optKana_CheckedChanged, which may reload the list before the reload below.
				If SyuukeiType = enumSyuukeiType.MIBARAI_NO_BU Then
					PanelSearchText.Visible = False
					panelKana.Visible = True
					_optKana_99.Checked = True
				Else
					PanelSearchText.Visible = True
					panelKana.Visible = False
				End If
				' IsFormLoaded keeps defaults set during loading from querying the list before the
				' form is ready.
				If IsFormLoaded = True Then
					ViewKamokuList()
					ListSetFocus()
					' The first item is selected so that Return and the arrow keys act on a row
					' straight away.
					If ListView1.Items.Count > 0 Then
						ListView1.Items(0).Selected = True
						ListView1.Select()
					End If
				End If
			End If
		Finally
			Me.ResumeLayout()
		End Try
	End Sub

	''' <summary>
	''' Same pattern as the balance-sheet group, for the SYUUSI group; it has no kana panel.
	''' </summary>
	Private Sub optSyuusi_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _optSyuusi_0.CheckedChanged, _optSyuusi_1.CheckedChanged, _optSyuusi_2.CheckedChanged, _optSyuusi_3.CheckedChanged, _optSyuusi_4.CheckedChanged, _optSyuusi_5.CheckedChanged, _optSyuusi_6.CheckedChanged, _optSyuusi_7.CheckedChanged
		Dim eventSender As System.Windows.Forms.RadioButton = sender
		Me.SuspendLayout()
		Try
			_optSyuusi_0.BackColor = System.Drawing.SystemColors.Control
			_optSyuusi_1.BackColor = System.Drawing.SystemColors.Control
			_optSyuusi_2.BackColor = System.Drawing.SystemColors.Control
			_optSyuusi_3.BackColor = System.Drawing.SystemColors.Control
			_optSyuusi_4.BackColor = System.Drawing.SystemColors.Control
			_optSyuusi_5.BackColor = System.Drawing.SystemColors.Control
			If eventSender.Checked Then
				eventSender.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
				KamokuType = enumKamokuType.KAMOKU_SYUUSI
				SyubetuType = enumSyubetuType.SYUBETU_HOJYO
				SyuukeiType = CInt(eventSender.Tag)
				If IsFormLoaded = True Then
					ViewKamokuList()
					ListSetFocus()
					If ListView1.Items.Count > 0 Then
						ListView1.Items(0).Selected = True
						ListView1.Select()
					End If
				End If
			End If
		Finally
			Me.ResumeLayout()
		End Try
	End Sub

	''' <summary>
	''' Handles both states: the checked button is highlighted and sets KanaType from its Tag and
	''' reloads, while the unchecked one gets default colors back, so only one looks selected.
	''' </summary>
	Private Sub optKana_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _optKana_0.CheckedChanged, _optKana_1.CheckedChanged, _optKana_2.CheckedChanged, _optKana_3.CheckedChanged, _optKana_4.CheckedChanged, _optKana_5.CheckedChanged, _optKana_6.CheckedChanged, _optKana_7.CheckedChanged, _optKana_8.CheckedChanged, _optKana_99.CheckedChanged
		Dim eventSender As System.Windows.Forms.RadioButton = sender
		Me.SuspendLayout()
		Try
			If eventSender.Checked Then
				eventSender.BackColor = System.Drawing.Color.SteelBlue
				eventSender.ForeColor = System.Drawing.Color.White
				KanaType = CInt(eventSender.Tag)
				If IsFormLoaded = True Then
					ViewKamokuList()
					ListSetFocus()
					If ListView1.Items.Count > 0 Then
						ListView1.Items(0).Selected = True
						ListView1.Select()
					End If
				End If
			Else
				eventSender.BackColor = System.Drawing.SystemColors.Control
				eventSender.ForeColor = System.Drawing.SystemColors.ControlText
			End If
		Finally
			Me.ResumeLayout()
		End Try
	End Sub

	''' <summary>
	''' Same pattern as the other subcategory groups, for the JIGYOU options.
	''' </summary>
	Private Sub optJigyou_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _optJigyou_0.CheckedChanged, _optJigyou_1.CheckedChanged, _optJigyou_2.CheckedChanged, _optJigyou_3.CheckedChanged, _optJigyou_4.CheckedChanged, _optJigyou_5.CheckedChanged, _optJigyou_6.CheckedChanged, Command1.Click
		Dim eventSender As System.Windows.Forms.RadioButton = sender
		Me.SuspendLayout()
		Try
			_optJigyou_0.BackColor = System.Drawing.SystemColors.Control
			_optJigyou_1.BackColor = System.Drawing.SystemColors.Control
			_optJigyou_2.BackColor = System.Drawing.SystemColors.Control
			_optJigyou_3.BackColor = System.Drawing.SystemColors.Control
			_optJigyou_4.BackColor = System.Drawing.SystemColors.Control
			_optJigyou_5.BackColor = System.Drawing.SystemColors.Control
			_optJigyou_6.BackColor = System.Drawing.SystemColors.Control
			If eventSender.Checked Then
				eventSender.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFC0FF)
				KamokuType = enumKamokuType.KAMOKU_JIGYOU
				SyubetuType = enumSyubetuType.SYUBETU_HOJYO
				SyuukeiType = CInt(eventSender.Tag)
				If IsFormLoaded = True Then
					ViewKamokuList()
					ListSetFocus()
					If ListView1.Items.Count > 0 Then
						ListView1.Items(0).Selected = True
						ListView1.Select()
					End If
				End If
			End If
		Finally
			Me.ResumeLayout()
		End Try
	End Sub

	''' <summary>
	''' The Tag of each category option holds its enumKamokuType value, which is stored directly in
	''' KamokuType.
	''' </summary>
	Private Sub optKamokuType_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optKamokuType_PL.CheckedChanged, optKamokuType_CF.CheckedChanged, optKamokuType_BS.CheckedChanged
		Dim GetIndex As Integer
		Dim eventSender As System.Windows.Forms.RadioButton = sender
		GetIndex = CInt(eventSender.Tag)

		' The kana panel is hidden on every change; the balance-sheet subcategory handler shows it
		' again only for MIBARAI_NO_BU.
		panelKana.Visible = False
		Me.SuspendLayout()
		Try
			If eventSender.Checked Then
				eventSender.BackColor = System.Drawing.Color.SteelBlue
				eventSender.ForeColor = System.Drawing.Color.White
				KamokuType = GetIndex

				Select Case GetIndex
					Case enumKamokuType.KAMOKU_TAISYAKU
						PanelKamokuSyusi.Visible = False
						PanelKamokuJigyou.Visible = False
						PanelKamokuTaisyaku.Visible = True
						' Setting Checked to False and then True forces CheckedChanged even when
						' option 0 is already checked. Setting True alone raises no event then,
						' and the type fields and list would not reset.
						_optTaisyaku_0.Checked = False
						_optTaisyaku_0.Checked = True
						lblSearch.Text = "貸借対照科目から文字列を含む科目を検索"
					Case enumKamokuType.KAMOKU_SYUUSI
						PanelKamokuTaisyaku.Visible = False
						PanelKamokuJigyou.Visible = False
						PanelKamokuSyusi.Visible = True
						_optSyuusi_0.Checked = False
						_optSyuusi_0.Checked = True
						lblSearch.Text = "資金収支科目から文字列を含む科目を検索"
					Case enumKamokuType.KAMOKU_JIGYOU
						PanelKamokuTaisyaku.Visible = False
						PanelKamokuSyusi.Visible = False
						PanelKamokuJigyou.Visible = True
						_optJigyou_0.Checked = False
						_optJigyou_0.Checked = True
						lblSearch.Text = "事業活動科目から文字列を含む科目を検索"
				End Select
				SyubetuType = enumSyubetuType.SYUBETU_HOJYO

				' ViewSearcher runs after the subcategory handler, so in FORM_VIEWMODE it shows
				' the search panel even where the balance-sheet handler hid it for MIBARAI_NO_BU.
				ViewSearcher()
			Else
				eventSender.BackColor = System.Drawing.SystemColors.Control
				eventSender.ForeColor = System.Drawing.SystemColors.ControlText
			End If
		Finally
			' ResumeLayout(False) resumes without forcing an immediate layout pass, unlike the
			' other handlers.
			Me.ResumeLayout(False)
		End Try
	End Sub
End Class
