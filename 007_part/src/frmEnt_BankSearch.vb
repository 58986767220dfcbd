' Searches the account master for names containing the entered text and fills the grid on
' frmEnt_Bank with each matching account and its linked transfer destination. Executing runs three
' queries: all transfer destinations for the current business type, kept open on a client cursor
' and refiltered per account; a count of matching accounts that sizes the grid; and the matching
' accounts ordered by fixed code. For each account, the destination whose unpaid account code
' equals the account's fixed code supplies payee, bank, branch, type, kubun and account number
' cells. Bank and branch names come from a separate bank connection. Pressing Enter in the search
' box runs the same search.
Option Strict Off
Option Explicit On
Imports ADODB
Friend Class frmEnt_BankSearch
	Inherits System.Windows.Forms.Form


	'カラム定数
	Private Const KAMOKU_CODE As Integer = 0                      '科目コード
	''' <summary>
	''' These constants are cell indices into frmEnt_Bank.grdBank rows, so their values must match
	''' the grid's column order.
	''' </summary>
	Private Const KAMOKU_NAME As Integer = 1                      '科目名称
	Private Const UKETORININ As Integer = 2                       '受取人
	Private Const UKETORININ_KANA As Integer = 3                  '受取人カナ
	Private Const BANK_ID As Integer = 4                          '銀行ID
	Private Const BANK_NUM As Integer = 5                         '銀行コード
	Private Const BANK_NAME As Integer = 6                        '銀行名
	Private Const OFFICE_NUM As Integer = 7                       '支店コード
	Private Const OFFICE_NAME As Integer = 8                      '支店名
	Private Const TYPE_CODE As Integer = 9                        '種別コード
	Private Const TYPE_NAME As Integer = 10                       '種別名
	Private Const KUBUN_CODE As Integer = 11                      '区分コード
	Private Const KUBUN_NAME As Integer = 12                      '区分名
	Private Const KOUZA_NUM As Integer = 13                       '口座番号
	Private Const BANK_KAMOKU_CODE As Integer = 14                '支払先科目コード
	Private Const BANK_KAMOKU_NAME As Integer = 15                '支払先科目
	Private Const KOTEI_CODE As Integer = 16                      '固定コード
	Private Const KINGAKU1 As Integer = 17                        '支払予定額
	Private Const KINGAKU2 As Integer = 18                        '消費税・源泉税
	Private Const KINGAKU3 As Integer = 19                        '預り金


	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		' Cancel closes the dialog and leaves the parent grid exactly as it was.
		Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
	End Sub

	Private Sub cmdExec_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExec.Click

		Dim cnt As Short
		Dim RS As Recordset
		Dim SQL As System.Text.StringBuilder

		' Empty or whitespace-only text is rejected before anything is cleared, and the text is
		' selected so the user can retype over it.
		If Trim(Me.txtSearch.Text) = "" Then
			MsgBox("検索文字列を指定してください。", MsgBoxStyle.Critical, Me.Text)
			With Me.txtSearch
				.SelectionStart = 0
				.SelectionLength = Len(Me.txtSearch.Text)
				.Focus()
			End With
			Exit Sub
		End If


		' Layout and redraw are paused before the grid is cleared and refilled cell by cell, and
		' the outer Finally always undoes both.
		frmEnt_Bank.grdBank.SuspendLayout()

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

		SetRedraw(frmEnt_Bank.grdBank.Handle, 0)


		'列をクリア
		frmEnt_Bank.ClearText()

		frmEnt_Bank.grdBank.Enabled = True

		Try

			SQL = New System.Text.StringBuilder

			' The query loads every destination for the business type, left-joined to the account
			' master on business type and bank account code equals fixed code, so each row also
			' carries its bank account's name. It groups by every selected column, which collapses
			' identical rows.
			SQL = New System.Text.StringBuilder
			SQL.AppendLine("SELECT")
			SQL.AppendLine("  M_振込先.ID,")
			SQL.AppendLine("  M_振込先.事業区分,")
			SQL.AppendLine("  M_振込先.未払科目コード,")
			SQL.AppendLine("  M_振込先.銀行コード,")
			SQL.AppendLine("  M_振込先.支店コード,")
			SQL.AppendLine("  M_振込先.種別,")
			SQL.AppendLine("  M_振込先.区分,")
			SQL.AppendLine("  M_振込先.口座番号,")
			SQL.AppendLine("  M_振込先.受取人,")
			SQL.AppendLine("  M_振込先.銀行科目コード,")
			SQL.AppendLine("  M_振込先.フリガナ,")
			SQL.AppendLine("  M_科目.科目コード,")
			SQL.AppendLine("  M_科目.科目名")
			SQL.AppendLine("FROM")
			SQL.AppendLine("  M_振込先")
			SQL.AppendLine("  LEFT JOIN M_科目 ON (M_振込先.事業区分 = M_科目.事業区分)")
			SQL.AppendLine("  AND (M_振込先.銀行科目コード = M_科目.固定コード)")
			SQL.AppendLine("WHERE")
			SQL.AppendLine("  M_振込先.事業区分 = " & BusinessType.ToString)
			SQL.AppendLine("GROUP BY")
			SQL.AppendLine("  M_振込先.ID,")
			SQL.AppendLine("  M_振込先.事業区分,")
			SQL.AppendLine("  M_振込先.未払科目コード,")
			SQL.AppendLine("  M_振込先.銀行コード,")
			SQL.AppendLine("  M_振込先.支店コード,")
			SQL.AppendLine("  M_振込先.種別,")
			SQL.AppendLine("  M_振込先.区分,")
			SQL.AppendLine("  M_振込先.口座番号,")
			SQL.AppendLine("  M_振込先.受取人,")
			SQL.AppendLine("  M_振込先.銀行科目コード,")
			SQL.AppendLine("  M_振込先.フリガナ,")
			SQL.AppendLine("  M_科目.科目コード,")
			SQL.AppendLine("  M_科目.科目名;")

			Dim rs1 As Recordset
			rs1 = New Recordset
			' A client cursor is needed because rs1 is narrowed again with Filter for every
			' account row in the loop below.
			rs1.CursorLocation = CursorLocationEnum.adUseClient
			rs1.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
			Try
			' The ADO Optimize property builds a client-side index on the field that the per-row
			' Filter tests.
			rs1.Fields("未払科目コード").Properties("Optimize").Value = True

			SQL = New System.Text.StringBuilder
			SQL.AppendLine("SELECT")
			SQL.AppendLine("  COUNT(*) AS RecordCount")
			SQL.AppendLine("FROM")
			SQL.AppendLine("  M_科目")
			SQL.AppendLine("WHERE")
			' The WHERE clause matches the row query below, so the count equals the rows the loop
			' writes. Quotes are doubled so the text stays inside the literal, for example A'B
			' becomes '%A''B%'.
			SQL.AppendLine("  集計先コード = " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_MIBARAI)
			SQL.AppendLine("  AND M_科目.固定コード <> " & 90900)
			SQL.AppendLine("  AND M_科目.科目名 Like '%" & Replace(Me.txtSearch.Text, "'", "''") & "%'")
			SQL.AppendLine("  AND M_科目.使用 = True")
			SQL.AppendLine("  AND 事業区分 = " & BusinessType.ToString)

			RS = New Recordset
			RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

			Try

				If Not RS.EOF Then
					' A COUNT query returns one row, and RowCount must be set first because the
					' loop writes Rows(cnt) by index starting at 0.
					frmEnt_Bank.grdBank.RowCount = RS.Fields("RecordCount").Value
				Else
					frmEnt_Bank.grdBank.RowCount = 0
				End If

			Finally
				RS.Close()

			End Try


			SQL = New System.Text.StringBuilder
			SQL.AppendLine("SELECT")
			SQL.AppendLine("  固定コード,")
			SQL.AppendLine("  科目コード,")
			SQL.AppendLine("  科目名")
			SQL.AppendLine("FROM")
			SQL.AppendLine("  M_科目")
			SQL.AppendLine("WHERE")
			SQL.AppendLine("  集計先コード = " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_MIBARAI)
			SQL.AppendLine("  AND M_科目.固定コード <> " & 90900)
			SQL.AppendLine("  AND M_科目.科目名 Like '%" & Replace(Me.txtSearch.Text, "'", "''") & "%'")
			SQL.AppendLine("  AND M_科目.使用 = True")
			SQL.AppendLine("  AND 事業区分 = " & BusinessType.ToString)
			SQL.AppendLine("ORDER BY")
			SQL.AppendLine("  固定コード")

			Dim rs2 As Recordset
			rs2 = New Recordset
			rs2.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

			Try

				' cnt is the grid row being written, and it rises by one per account whether or
				' not a destination was found.
				cnt = 0

				If Not rs2.EOF Then
					While Not rs2.EOF

						With frmEnt_Bank.grdBank
							.Rows(cnt).Cells(KAMOKU_CODE).Value = IIf(IsDBNull(rs2.Fields("科目コード").Value), 0, rs2.Fields("科目コード").Value)
							.Rows(cnt).Cells(KAMOKU_NAME).Value = IIf(IsDBNull(rs2.Fields("科目名").Value), "", rs2.Fields("科目名").Value)

							'未払いの科目に紐づく振込先マスタが存在している場合
							rs1.Filter = FilterGroupEnum.adFilterNone
							' If there are no destinations at all, only the account code and name
							' are shown for each row.
							If Not rs1.EOF Then
								' The filter is reset and then set to this account's fixed code.
								' Only the current (first) matching destination fills the row, and
								' an account with no match keeps its destination cells as cleared.
								rs1.Filter = "未払科目コード = " & rs2.Fields("固定コード").Value

								If Not rs1.EOF Then

									'科目コードに紐づく振込先情報が存在している場合は表示する
									.Rows(cnt).Cells(UKETORININ).Value = IIf(IsDBNull(rs1.Fields("受取人").Value), "", rs1.Fields("受取人").Value)
									.Rows(cnt).Cells(UKETORININ_KANA).Value = IIf(IsDBNull(rs1.Fields("フリガナ").Value), "", rs1.Fields("フリガナ").Value)

									' The bank lookup runs only for a numeric bank code. Each time
									' it opens the whole bank table on DB_Bank and uses Find to
									' position on 銀行ID. If Find reaches EOF, the bank and branch
									' cells stay as cleared.
									If IsNumeric(rs1.Fields("銀行コード").Value) Then
										SQL = New System.Text.StringBuilder
										SQL.AppendLine("SELECT")
										SQL.AppendLine("  *")
										SQL.AppendLine("FROM")
										SQL.AppendLine("  T_銀行マスタ")

										Dim rs3 As Recordset
										rs3 = New Recordset
										rs3.Open(SQL.ToString, DB_Bank, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

										Try
											If Not rs3.EOF Then
												rs3.Find("銀行ID = " & rs1.Fields("銀行コード").Value)
												If Not rs3.EOF Then
													.Rows(cnt).Cells(BANK_NUM).Value = IIf(IsDBNull(rs3.Fields("銀行番号").Value), "", rs3.Fields("銀行番号").Value)
													.Rows(cnt).Cells(BANK_NAME).Value = IIf(IsDBNull(rs3.Fields("銀行名").Value), "", rs3.Fields("銀行名").Value)
													.Rows(cnt).Cells(BANK_ID).Value = IIf(IsDBNull(rs3.Fields("銀行ID").Value), "", rs3.Fields("銀行ID").Value)
													.Rows(cnt).Cells(OFFICE_NAME).Value = IIf(IsDBNull(rs3.Fields("支店名").Value), "", rs3.Fields("支店名").Value)
													.Rows(cnt).Cells(OFFICE_NUM).Value = IIf(IsDBNull(rs3.Fields("支店番号").Value), "", rs3.Fields("支店番号").Value)
												End If
											End If
										Finally
											rs3.Close()

										End Try

									End If

									'種別名
									.Rows(cnt).Cells(TYPE_CODE).Value = IIf(IsDBNull(rs1.Fields("種別").Value), "", rs1.Fields("種別").Value)
									' A non-numeric type becomes 0 and falls to Case Else, giving
									' a blank name, and only codes 1 to 4 have labels.
									Select Case IIf(IsNumeric(rs1.Fields("種別").Value), rs1.Fields("種別").Value, 0)
										Case 1
											.Rows(cnt).Cells(TYPE_NAME).Value = "普通"
										Case 2
											.Rows(cnt).Cells(TYPE_NAME).Value = "当座"
										Case 3
											.Rows(cnt).Cells(TYPE_NAME).Value = "通知"
										Case 4
											.Rows(cnt).Cells(TYPE_NAME).Value = "別途"
										Case Else
											.Rows(cnt).Cells(TYPE_NAME).Value = ""
									End Select

									'区分名
									.Rows(cnt).Cells(KUBUN_CODE).Value = IIf(IsDBNull(rs1.Fields("区分").Value), "", rs1.Fields("区分").Value)
									' As with the type, only codes 1 and 2 get a label, and
									' anything else gives a blank.
									Select Case IIf(IsNumeric(rs1.Fields("区分").Value), rs1.Fields("区分").Value, 0)
										Case 1
											.Rows(cnt).Cells(KUBUN_NAME).Value = "電信"
										Case 2
											.Rows(cnt).Cells(KUBUN_NAME).Value = "文書"
										Case Else
											.Rows(cnt).Cells(KUBUN_NAME).Value = ""
									End Select

									.Rows(cnt).Cells(KOUZA_NUM).Value = IIf(IsDBNull(rs1.Fields("口座番号").Value), "", rs1.Fields("口座番号").Value)

									.Rows(cnt).Cells(BANK_KAMOKU_CODE).Value = IIf(IsDBNull(rs1.Fields("科目コード").Value), 0, rs1.Fields("科目コード").Value)

									' A null bank account code is treated as 0, and 0 shows the
									' 振込中止 label instead of the joined account name.
									Dim sBank_Kamoku As String = IIf(IsDBNull(rs1.Fields("銀行科目コード").Value), 0, rs1.Fields("銀行科目コード").Value)

									If sBank_Kamoku = 0 Then
										.Rows(cnt).Cells(BANK_KAMOKU_NAME).Value = "振込中止"
									Else
										.Rows(cnt).Cells(BANK_KAMOKU_NAME).Value = IIf(IsDBNull(rs1.Fields("科目名").Value), 0, rs1.Fields("科目名").Value)
									End If

								End If

							End If

						End With

						rs2.MoveNext()
						cnt = cnt + 1

					End While

					' Colouring runs only after at least one row has been written.
					ColorGrid(frmEnt_Bank.grdBank, 16772332)

				End If

			Finally
				'終了
				rs2.Close()

			End Try

			Finally
				rs1.Close()

			End Try


			' Enables the parent form's show-all button after a filtered list has been shown.
			If Me.txtSearch.Text = "" Then
				frmEnt_Bank.comAllDisp.Enabled = False
			Else
				frmEnt_Bank.comAllDisp.Enabled = True
			End If

		Finally
			' These steps run even if a query throws. The -1 call pairs with the earlier 0 call,
			' and the parent form is re-enabled.
			SetRedraw(frmEnt_Bank.grdBank.Handle, -1)

			frmEnt_Bank.grdBank.Refresh()

			System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

			frmEnt_Bank.grdBank.ResumeLayout()

			frmEnt_Bank.Enabled = True

		End Try

		' OK is set only when no exception escaped the Try, so the caller can tell a finished
		' search from a cancel.
		Me.DialogResult = System.Windows.Forms.DialogResult.OK

	End Sub


	Private Sub frmEnt_BankSearch_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		' The caption gets the result of GetKeiriName appended, and the box starts empty so the
		' first execute asks for text.
		Me.Text = Me.Text & " - " & GetKeiriName()
		Me.txtSearch.Text = ""
	End Sub

	Private Sub txtSearch_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSearch.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		' Enter (13) runs the search directly. The key is then zeroed so the event is marked
		' handled and the Enter keystroke goes no further.
		If KeyAscii = 13 Then
			KeyAscii = 0
			cmdExec_Click(cmdExec, New System.EventArgs())
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

End Class
