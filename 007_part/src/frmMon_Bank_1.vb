' Lists pending bank transfers for one accounting category or for all categories, and prints them
' as a transfer request or a transfer notice. Load fills the category combo and restores the saved
' option-button choice, then calls ViewFurikomiList once; the combo and option-button handlers
' refresh the list again, but only after FormLoadNow is cleared. ViewFurikomiList joins unpaid
' payment rows with the bank master database, works out fees when BankCommitType is 1, and fills
' grdFurikomiList and the total labels. XLSPrint reads the finished grid, not the database, so the
' print buttons are enabled only after a refresh has produced rows.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports ADODB
Friend Class frmMon_Bank_1
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Print-type selectors passed from the two print buttons to XLSPrint and NextPage. IRAI prints
	''' the request wording and TUTI prints the notice wording.
	''' </summary>
	Private Const IRAI As Integer = 0
	Private Const TUTI As Integer = 1

	Private SelectPrint As Integer
	''' <summary>
	''' Category code taken from the combo's item data at the start of every refresh. In
	''' all-category mode it is also overwritten once per row from the matched payee record.
	''' </summary>
	Private MyBusinessType As Integer
	''' <summary>
	''' True for the whole of Load, so the handlers that fire while controls are filled and options
	''' are set do not start extra refreshes.
	''' </summary>
	Private FormLoadNow As Boolean

	''' <summary>
	''' Rebuilds the grid. It opens the bank master, picks queries for per-category or all-category
	''' mode, and adds one grid row per grouped payee record. Each row is resolved to its bank
	''' master entry and given an amount, a fee and a net transfer amount. Rows it cannot fully
	''' resolve are still added, but flagged in the Err column. Three totals are kept: the row
	''' count, the gross amount and the net amount after fees.
	''' </summary>
	Private Sub ViewFurikomiList()
		Dim RS As Recordset
		Dim RS_FURIKOMI_1 As Recordset
		Dim RS_FURIKOMI_2 As Recordset
		Dim RS_BANK As Recordset
		Dim SQLWork As System.Text.StringBuilder

		Dim TargetCode As Integer
		Dim FIND_FLG As Boolean

		Dim TotalPrice As Decimal 'SumMultipleFurikomiPrice
		Dim GyouSuu As Integer
		Dim FurikomiKingaku As Decimal ' numbanking


		Dim BackPoint As Object


		Dim Price1 As Decimal
		Dim Price2 As Decimal
		Dim TesuuRyou As Decimal

		Dim FurikomiTotal As Decimal 'ここだけでの計算用

		FurikomiTotal = 0
		Dim KingakuError As Boolean
		KingakuError = False

		' Re-read on every call, because all-category mode overwrites this field while filling
		' rows.
		MyBusinessType = VB6.GetItemData(cmbKeiriType, cmbKeiriType.SelectedIndex)

		' Fixed 集計先コード that both detail queries filter on.
		TargetCode = 90200

		'コネクションをオープン
		If DB_Bank IsNot Nothing AndAlso DB_Bank.State <> ObjectStateEnum.adStateClosed Then
			DB_Bank.Close()
		End If
		' The bank master connection is closed and reopened on each refresh, so DB_Bank always
		' points at the current BankMasterPath.
		DB_Bank = New ADODB.Connection
		DBOpen(DB_Bank, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & BankMasterPath & "\銀行マスタ.mdb")


		'銀行マスター
		SQLWork = New System.Text.StringBuilder
		' Loads the whole bank master once. Each detail row then narrows it with Filter on 銀行ID
		' instead of running a new query.
		SQLWork.AppendLine("SELECT")
		SQLWork.AppendLine("  *")
		SQLWork.AppendLine("FROM")
		SQLWork.AppendLine("  T_銀行マスタ")
		SQLWork.AppendLine("ORDER BY")
		SQLWork.AppendLine("  銀行ID")
		RS_BANK = New ADODB.Recordset
		RS_BANK.CursorLocation = CursorLocationEnum.adUseClient
		RS_BANK.Open(SQLWork.ToString, DB_Bank, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
		' On a client-side cursor, the ADO Optimize property builds an index on the field. This
		' speeds up the Filter set once per detail row.
		RS_BANK.Fields("銀行ID").Properties("Optimize").Value = True

		Try

			' Leaving here still runs the outer Finally, which closes RS_BANK. The grid has not
			' been suspended yet, so nothing else needs restoring.
			If RS_BANK.EOF Then
				MsgBox("振込先銀行が未登録です。", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly)
				Exit Sub
			End If

			Cursor.Current = Cursors.WaitCursor

			grdFurikomiList.SuspendLayout()
			' Layout and redraw stay off until the inner Finally, so the grid is repainted once
			' rather than once per added row.
			SetRedraw(grdFurikomiList.Handle, False)

			grdFurikomiList.Rows.Clear()

			Try


				RS_FURIKOMI_2 = New ADODB.Recordset

				RS_FURIKOMI_1 = New ADODB.Recordset

				' Per-category mode. RS_FURIKOMI_2 holds each account's 式当月残 balance for this
				' category only. RS_FURIKOMI_1 is created but never opened in this branch, so the
				' Finally below checks its State before closing it.
				If OptionKeiriKubun.Checked Then

					SQLWork = New System.Text.StringBuilder
					SQLWork.AppendLine("SELECT")
					SQLWork.AppendLine("  SUM(Q_集計金額_当.式当月残) AS 式当月残の合計,")
					SQLWork.AppendLine("  M_振込先.口座番号,")
					SQLWork.AppendLine("  M_振込先.銀行コード")
					SQLWork.AppendLine("FROM")
					SQLWork.AppendLine("  M_振込先 LEFT JOIN Q_集計金額_当 ON (M_振込先.事業区分 = Q_集計金額_当.事業区分) AND (M_振込先.未払科目コード = Q_集計金額_当.固定コード)")
					SQLWork.AppendLine("WHERE")
					SQLWork.AppendLine("  M_振込先.事業区分 = " & MyBusinessType.ToString)
					SQLWork.AppendLine("GROUP BY")
					SQLWork.AppendLine("  M_振込先.口座番号,")
					SQLWork.AppendLine("  M_振込先.銀行コード")
					SQLWork.AppendLine("HAVING")
					' HAVING drops accounts whose summed balance is zero. It also drops LEFT JOIN
					' rows with no matching balance, because a null SUM fails the <> 0 test.
					SQLWork.AppendLine("  SUM(Q_集計金額_当.式当月残) <> 0")
					SQLWork.AppendLine("ORDER BY")
					SQLWork.AppendLine("  M_振込先.口座番号")

					RS_FURIKOMI_2.CursorLocation = CursorLocationEnum.adUseClient
					RS_FURIKOMI_2.Open(SQLWork.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
					RS_FURIKOMI_2.Fields("銀行コード").Properties("Optimize").Value = True
					RS_FURIKOMI_2.Fields("口座番号").Properties("Optimize").Value = True

					SQLWork = New System.Text.StringBuilder
					SQLWork.AppendLine("SELECT")
					SQLWork.AppendLine("  Q_月次支払明細書_2.銀行コード,")
					SQLWork.AppendLine("  Q_月次支払明細書_2.フリガナ,")
					SQLWork.AppendLine("  Q_月次支払明細書_2.区分,")
					SQLWork.AppendLine("  Q_月次支払明細書_2.種別,")
					SQLWork.AppendLine("  Q_月次支払明細書_2.口座番号,")
					SQLWork.AppendLine("  Q_月次支払明細書_2.受取人,")
					SQLWork.AppendLine("  Q_月次支払明細書_2.貸方科目,")
					SQLWork.AppendLine("  SUM(Q_月次支払明細書_2.借方金額の合計) AS 借方金額の合計")
					SQLWork.AppendLine("FROM")
					SQLWork.AppendLine("  Q_月次支払明細書_2")
					SQLWork.AppendLine("WHERE")
					SQLWork.AppendLine("  Q_月次支払明細書_2.銀行科目コード IS NOT NULL")
					' Only rows with a bank account code that are not yet marked 振込済み are listed.
					' Rows are grouped per payee and credit account, so one payee can appear on
					' several lines.
					SQLWork.AppendLine("  AND Q_月次支払明細書_2.集計先コード = " & TargetCode.ToString)
					SQLWork.AppendLine("  AND Q_月次支払明細書_2.事業区分 = " & MyBusinessType.ToString)
					SQLWork.AppendLine("  AND Q_月次支払明細書_2.振込済み = False")
					SQLWork.AppendLine("GROUP BY")
					SQLWork.AppendLine("  Q_月次支払明細書_2.貸方科目,")
					SQLWork.AppendLine("  Q_月次支払明細書_2.銀行コード,")
					SQLWork.AppendLine("  Q_月次支払明細書_2.フリガナ,")
					SQLWork.AppendLine("  Q_月次支払明細書_2.区分,")
					SQLWork.AppendLine("  Q_月次支払明細書_2.種別,")
					SQLWork.AppendLine("  Q_月次支払明細書_2.口座番号,")
					SQLWork.AppendLine("  Q_月次支払明細書_2.受取人")

				Else
					' All-category mode. Account numbers are padded to seven digits on every query
					' (123 becomes "0000123"), so the quoted string comparisons in the later
					' Filters match across the three recordsets.
					SQLWork = New System.Text.StringBuilder
					SQLWork.AppendLine("SELECT")
					SQLWork.AppendLine("  SUM(Q_集計金額_当.式当月残) AS 式当月残の合計,")
					SQLWork.AppendLine("  Format(M_振込先.口座番号, '0000000') AS 口座番号,")
					SQLWork.AppendLine("  M_振込先.銀行コード")
					SQLWork.AppendLine("FROM")
					SQLWork.AppendLine("  M_振込先 LEFT JOIN Q_集計金額_当 ON (M_振込先.未払科目コード = Q_集計金額_当.固定コード) AND (M_振込先.事業区分 = Q_集計金額_当.事業区分)")
					SQLWork.AppendLine("GROUP BY")
					SQLWork.AppendLine("  Format(M_振込先.口座番号, '0000000'),")
					SQLWork.AppendLine("  M_振込先.銀行コード")
					SQLWork.AppendLine("HAVING")
					SQLWork.AppendLine("  SUM(Q_集計金額_当.式当月残) <> 0")
					SQLWork.AppendLine("ORDER BY")
					SQLWork.AppendLine("  Format(M_振込先.口座番号, '0000000')")

					RS_FURIKOMI_2 = New ADODB.Recordset
					RS_FURIKOMI_2.CursorLocation = CursorLocationEnum.adUseClient
					RS_FURIKOMI_2.Open(SQLWork.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
					RS_FURIKOMI_2.Fields("銀行コード").Properties("Optimize").Value = True
					RS_FURIKOMI_2.Fields("口座番号").Properties("Optimize").Value = True

					' Every payee master row, with a padded 振込先口座 copy of the account number. It
					' is used to look up the payee name and category for each detail row.
					SQLWork = New System.Text.StringBuilder
					SQLWork.AppendLine("SELECT")
					SQLWork.AppendLine("  *,")
					SQLWork.AppendLine("  Format(M_振込先.口座番号, '0000000') AS 振込先口座")
					SQLWork.AppendLine("FROM")
					SQLWork.AppendLine("  M_振込先")

					RS_FURIKOMI_1 = New ADODB.Recordset
					RS_FURIKOMI_1.CursorLocation = CursorLocationEnum.adUseClient
					RS_FURIKOMI_1.Open(SQLWork.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
					RS_FURIKOMI_1.Fields("口座番号").Properties("Optimize").Value = True
					RS_FURIKOMI_1.Fields("振込先口座").Properties("Optimize").Value = True

					SQLWork = New System.Text.StringBuilder
					SQLWork.AppendLine("SELECT")
					SQLWork.AppendLine("  Q_月次支払明細書_2.受取人,")
					SQLWork.AppendLine("  Q_月次支払明細書_2.銀行コード,")
					SQLWork.AppendLine("  Q_月次支払明細書_2.区分,")
					SQLWork.AppendLine("  Q_月次支払明細書_2.種別,")
					SQLWork.AppendLine("  Format(Q_月次支払明細書_2.口座番号, '0000000') AS 口座番号,")
					SQLWork.AppendLine("  SUM(Q_月次支払明細書_2.借方金額の合計) AS 借方金額の合計")
					SQLWork.AppendLine("FROM")
					SQLWork.AppendLine("  Q_月次支払明細書_2")
					SQLWork.AppendLine("WHERE")
					SQLWork.AppendLine("  Q_月次支払明細書_2.銀行科目コード IS NOT NULL")
					SQLWork.AppendLine("  AND Q_月次支払明細書_2.集計先コード = " & TargetCode.ToString)
					SQLWork.AppendLine("  AND Q_月次支払明細書_2.振込済み = False")
					SQLWork.AppendLine("GROUP BY")
					SQLWork.AppendLine("  Q_月次支払明細書_2.受取人,")
					SQLWork.AppendLine("  Q_月次支払明細書_2.銀行コード,")
					SQLWork.AppendLine("  Q_月次支払明細書_2.区分,")
					SQLWork.AppendLine("  Q_月次支払明細書_2.種別,")
					SQLWork.AppendLine("  Format(Q_月次支払明細書_2.口座番号, '0000000')")

				End If

				RS = New ADODB.Recordset
				RS.Open(SQLWork.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

				Try

					If Not RS.EOF Then
						Do Until RS.EOF

							Try

								' FIND_FLG marks a row that could not be fully resolved. It turns
								' the row's grid lines red, and the Err cell set alongside it
								' makes CellFormatting tint the row.
								FIND_FLG = False
								Dim MyRow As DataGridViewRow = New DataGridViewRow()
								MyRow.CreateCells(grdFurikomiList)

								' The default cursor is shown while a message box may appear, and
								' the wait cursor comes back after the lookup.
								Cursor.Current = Cursors.Default

								' A null bank code stops the whole refresh. The Finally blocks
								' still close the recordsets and turn redraw back on, and the grid
								' keeps the rows added so far.
								If IsDBNull(RS.Fields("銀行コード").Value) Then
									System.Windows.Forms.MessageBox.Show(Me, RS.Fields("受取人").Value & "の振込先銀行が設定されていません。", "銀行振込", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
									Exit Sub
								Else
									' After this Filter, RS_BANK.EOF means the bank code has no
									' master entry. Later steps test EOF again to choose between
									' master data and blanks.
									RS_BANK.Filter = "銀行ID = " & RS.Fields("銀行コード").Value.ToString
									'振込先のマスタなし対象
									RS_FURIKOMI_1.Filter = ""
									' KingakuError is shared by all three warnings, so the first
									' problem found is reported once per refresh. Every later
									' problem row is flagged silently through its Err cell.
									If RS_BANK.EOF Then
										If OptionKeiriKubun.Checked Then
											FIND_FLG = True
											If KingakuError = False Then
												System.Windows.Forms.MessageBox.Show(Me, "銀行名，支店名が入力されていない項目があります。", "銀行振込", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
												KingakuError = True
											End If
											MyRow.Cells(enumGrid.Err).Value = 1
										Else
											'すべての区分の場合は銀行マスターを拾わないのでエラーですよ。
											RS_FURIKOMI_1.Filter = "口座番号 = '" & RS.Fields("口座番号").Value & "'"

											If RS_FURIKOMI_1.EOF = False Then
												FIND_FLG = True
												If KingakuError = False Then
													System.Windows.Forms.MessageBox.Show(Me, "銀行名，支店名が入力されていない項目があります。", "銀行振込", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
													KingakuError = True
												End If
												MyRow.Cells(enumGrid.Err).Value = 1
											End If
										End If
									End If
								End If

								'--- 全件検索開始

								Cursor.Current = Cursors.WaitCursor

								If FIND_FLG = True Then
									ModuleDataGridView.GridLineColor(MyRow, Color.Red, Color.White)
								End If

								' Bank and branch names and kana come from the master row, or are
								' left blank when the bank code was not found.
								If RS_BANK.EOF = False Then
									MyRow.Cells(enumGrid.BankName).Value = RS_BANK.Fields("銀行名").Value.ToString
									MyRow.Cells(enumGrid.ShitenName).Value = RS_BANK.Fields("支店名").Value.ToString
									MyRow.Cells(enumGrid.BankKana).Value = RS_BANK.Fields("銀行ﾌﾘｶﾞﾅ").Value.ToString
									MyRow.Cells(enumGrid.ShitenKana).Value = RS_BANK.Fields("支店ﾌﾘｶﾞﾅ").Value.ToString
								Else
									MyRow.Cells(enumGrid.BankName).Value = ""
									MyRow.Cells(enumGrid.ShitenName).Value = ""
									MyRow.Cells(enumGrid.BankKana).Value = ""
									MyRow.Cells(enumGrid.ShitenKana).Value = ""
								End If

								MyRow.Cells(enumGrid.Syubetu).Value = RS.Fields("種別").Value
								MyRow.Cells(enumGrid.KouzaNo).Value = RS.Fields("口座番号").Value.ToString

								'経理区分別計上の場合
								If OptionKeiriKubun.Checked = True Then
									' In per-category mode, the payee name and kana come straight
									' from the detail query. In all-category mode they come from
									' the payee master, matched on padded account number and bank
									' code.
									MyRow.Cells(enumGrid.Uketori).Value = RS.Fields("受取人").Value.ToString
									MyRow.Cells(enumGrid.Furigana).Value = RS.Fields("フリガナ").Value.ToString
								Else
									If RS_FURIKOMI_1.EOF = False Then
										'経理以外
										RS_FURIKOMI_1.Filter = "口座番号 <> NULL AND 振込先口座 = '" & RS.Fields("口座番号").Value.ToString & "'" & " AND 銀行コード = " & RS.Fields("銀行コード").Value.ToString
										If RS_FURIKOMI_1.EOF = False Then
											MyRow.Cells(enumGrid.Uketori).Value = RS_FURIKOMI_1.Fields("受取人").Value.ToString
											MyRow.Cells(enumGrid.Furigana).Value = RS_FURIKOMI_1.Fields("フリガナ").Value.ToString
										End If
									End If
								End If

								If OptionAllKeiri.Checked = True Then
									' Tests the filter most recently set on RS_FURIKOMI_1 for this
									' row. The branch runs when that filtered set is not empty,
									' that is, unless EOF and BOF are both true.
									If RS_FURIKOMI_1.EOF = False Or RS_FURIKOMI_1.BOF = False Then
										' The bookmark is saved and restored around the category
										' lookup, so the row that was current before the
										' account-only Filter is selected again.
										BackPoint = RS_FURIKOMI_1.Bookmark

										'必要な事業区分を取り出す
										RS_FURIKOMI_1.Filter = "振込先口座 = '" & RS.Fields("口座番号").Value.ToString & "'"
										If Not RS_FURIKOMI_1.EOF Then
											MyBusinessType = RS_FURIKOMI_1.Fields("事業区分").Value
										End If

										RS_FURIKOMI_1.Bookmark = BackPoint

										' The amount is the account's 式当月残 balance from
										' RS_FURIKOMI_2, not the grouped debit sum. The
										' parentheses pass copies of the values to GetMyPrice's
										' ByRef parameters. The bank code cannot be null here,
										' because that case left the sub earlier.
										FurikomiKingaku = GetMyPrice(RS_FURIKOMI_2, (IIf(IsDBNull(RS.Fields("口座番号").Value), "", RS.Fields("口座番号").Value)), (IIf(IsDBNull(RS.Fields("銀行コード").Value), "", RS.Fields("銀行コード").Value)))

									Else
										FurikomiKingaku = 0
										FIND_FLG = True
										If KingakuError = False Then
											System.Windows.Forms.MessageBox.Show(Me, "振込先口座で受取人等が取得できませんでした。", "銀行振込", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
											KingakuError = True
										End If

										MyRow.Cells(enumGrid.Err).Value = 1

									End If
								Else
									' Per-category mode uses the grouped 借方金額の合計 directly, with a
									' null sum treated as 0.
									FurikomiKingaku = IIf(IsDBNull(RS.Fields("借方金額の合計").Value), 0, RS.Fields("借方金額の合計").Value)
								End If

								MyRow.Cells(enumGrid.Kingaku).Value = FurikomiKingaku.ToString("#,##0")

								' A null 区分 is treated as 0. Code 1 shows 電信, 2 shows 文書, and any
								' other value shows blank.
								Select Case If(IsDBNull(RS.Fields("区分").Value), 0, CInt(RS.Fields("区分").Value))
									Case 1
										MyRow.Cells(enumGrid.Kubun).Value = "電信"
									Case 2
										MyRow.Cells(enumGrid.Kubun).Value = "文書"
									Case Else
										MyRow.Cells(enumGrid.Kubun).Value = ""
								End Select

								If RS_BANK.EOF = False Then
									' Numeric bank and branch numbers are zero-padded: bank 5
									' becomes "0005" and branch 12 becomes "012". Non-numeric
									' values are left blank.
									If IsNumeric(RS_BANK.Fields("銀行番号").Value) = True Then
										MyRow.Cells(enumGrid.BankCode).Value = CInt(RS_BANK.Fields("銀行番号").Value).ToString("0000")
									Else
										MyRow.Cells(enumGrid.BankCode).Value = ""
									End If
									If IsNumeric(RS_BANK.Fields("支店番号").Value) = True Then
										MyRow.Cells(enumGrid.ShitenCode).Value = CInt(RS_BANK.Fields("支店番号").Value).ToString("000")
									Else
										MyRow.Cells(enumGrid.ShitenCode).Value = ""
									End If
								Else
									MyRow.Cells(enumGrid.BankCode).Value = ""
									MyRow.Cells(enumGrid.ShitenCode).Value = ""
								End If

								'元帳表から計算
								If BankCommitType = 1 Then

									If Not RS_BANK.EOF Then
										' Price1 is read back from the Kingaku cell text written
										' above, so it is the amount after "#,##0" rounding.
										Price1 = MyRow.Cells(enumGrid.Kingaku).Value

										Dim Price10000less As Decimal = 0
										Dim Price30000less As Decimal = 0
										Dim Price30000up As Decimal = 0
										' Each fee column is read separately. A missing or
										' unconvertible value leaves that fee at 0 instead of
										' failing the row.
										Try
											Price10000less = RS_BANK.Fields("振込10000円未満").Value
										Catch
										End Try
										Try
											Price30000less = RS_BANK.Fields("振込30000円未満").Value
										Catch
										End Try
										Try
											Price30000up = RS_BANK.Fields("振込30000円以上").Value
										Catch
										End Try

										' Picks the fee tier from the gross amount and subtracts
										' it. If the net amount then falls below the tier's lower
										' limit, the lower tier's fee is used and added back.
										' Example with fees 440/660/880: 10,200 minus 660 gives
										' 9,540; 9,540 plus 440 is 9,980, which is under 10,000,
										' so the net is 9,980 and the fee is 440. At 10,300, 9,640
										' plus 440 is 10,080, so the net stays 9,640 while the fee
										' becomes 440.
										If Price1 < 10000 Then
											Price2 = Price1 - Price10000less
											TesuuRyou = Price10000less
										ElseIf Price1 < 30000 Then
											Price2 = Price1 - Price30000less
											TesuuRyou = Price30000less
											'再度考慮する
											If Price2 < 10000 Then
												'10,000円未満の手数料を取得
												If Price10000less > 0 Then
													TesuuRyou = Price10000less

													If Price2 + TesuuRyou < 10000 Then
														Price2 = Price2 + TesuuRyou
													End If
												End If
											End If
										Else
											' Example: 30,100 minus 880 gives 29,220. 29,220 plus
											' 660 is 29,880, which is under 30,000, so the net
											' becomes 29,880 and the fee 660.
											Price2 = Price1 - Price30000up
											TesuuRyou = Price30000up


											'再度考慮する
											If Price2 < 30000 Then
												If Price30000less > 0 Then
													'30,000円未満の手数料を取得
													TesuuRyou = Price30000less

													If Price2 + TesuuRyou < 30000 Then
														Price2 = Price2 + TesuuRyou
													End If
												End If

											End If
										End If

									Else
										' With no bank master row, or when BankCommitType is not
										' 1, no fee is taken and the full amount is transferred.
										Price2 = FurikomiKingaku
										TesuuRyou = 0
									End If
								Else
									Price2 = FurikomiKingaku
									TesuuRyou = 0
								End If
								MyRow.Cells(enumGrid.Tesuuryou).Value = TesuuRyou
								MyRow.Cells(enumGrid.FurikomiKingaku).Value = Price2


								' FurikomiTotal adds up the net amounts after fees, while
								' TotalPrice adds up the gross amounts. They feed
								' LabelFurikomiTotal and lblTotal.
								FurikomiTotal = FurikomiTotal + Price2

								grdFurikomiList.Rows.Add(MyRow)
								GyouSuu = GyouSuu + 1
								TotalPrice = TotalPrice + FurikomiKingaku
								RS.MoveNext()

							Catch ex As Exception
								' A failing record is skipped. It is not added to the grid or the
								' totals, and the loop moves on.
								Console.Write(ex.Message)
								RS.MoveNext()
							End Try

						Loop

						' The print and data buttons are enabled only when the query returned
						' rows. The print routines read this grid.
						lblCount.Text = GyouSuu
						lblTotal.Text = TotalPrice.ToString("#,##0")
						LabelFurikomiTotal.Text = FurikomiTotal.ToString("#,##0")

						comIrai.Enabled = True
						comTuti.Enabled = True
						comBuildData.Enabled = True

					Else
						comIrai.Enabled = False
						comTuti.Enabled = False
						comBuildData.Enabled = False
						lblCount.Text = 0
						lblTotal.Text = 0
						LabelFurikomiTotal.Text = 0
					End If

				Finally

					' Closed here even when a null bank code ended the sub early.
					RS.Close()

				End Try

			Finally

				' State checks are needed because RS_FURIKOMI_1 may never have been opened, and
				' RS_FURIKOMI_2 may have been replaced by an opened instance.
				If RS_FURIKOMI_2 IsNot Nothing AndAlso RS_FURIKOMI_2.State <> ObjectStateEnum.adStateClosed Then
					RS_FURIKOMI_2.Close()
				End If
				If RS_FURIKOMI_1 IsNot Nothing AndAlso RS_FURIKOMI_1.State <> ObjectStateEnum.adStateClosed Then
					RS_FURIKOMI_1.Close()
				End If
				Cursor.Current = Cursors.Default
				grdFurikomiList.ResumeLayout()
				SetRedraw(grdFurikomiList.Handle, True)
				grdFurikomiList.Refresh()
			End Try

		Finally
			RS_BANK.Close()
		End Try
	End Sub

	''' <summary>
	''' Narrows the given recordset to one account number and bank code, and returns the first
	''' match's 式当月残の合計, or 0 when none matches. The Filter is left in place on the caller's
	''' recordset, and the next call replaces it.
	''' </summary>
	Private Function GetMyPrice(ByRef RS As Recordset, ByRef TargetCode As String, ByRef BankID As Short) As Decimal

		GetMyPrice = 0

		RS.Filter = "口座番号='" & TargetCode.ToString & "' AND 銀行コード = " & BankID.ToString

		If RS.EOF = False Then
			GetMyPrice = RS.Fields("式当月残の合計").Value
		End If

	End Function

	''' <summary>
	''' Sums unpaid 借方金額 in M_元帳 for one debit account, limited to one category only in per-category
	''' mode. Both an empty result and a null sum give 0.
	''' </summary>
	Private Function GetRightPrice(ByRef TargetCode As Integer, ByRef AMyBusinessType As Short) As Decimal
		Dim RS As ADODB.Recordset
		Dim SQLWork As System.Text.StringBuilder

		GetRightPrice = 0
		SQLWork = New System.Text.StringBuilder
		SQLWork.AppendLine("SELECT")
		SQLWork.AppendLine("  SUM(借方金額) AS 借方金額の合計")
		SQLWork.AppendLine("FROM")
		SQLWork.AppendLine("  M_元帳")
		SQLWork.AppendLine("WHERE")
		SQLWork.AppendLine("  借方科目 = " & TargetCode)
		SQLWork.AppendLine("  AND 振込済み = False")
		If OptionKeiriKubun.Checked Then
			SQLWork.AppendLine("  AND 事業区分 = " & AMyBusinessType)
		End If

		RS = New ADODB.Recordset
		RS.Open(SQLWork.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)


		Try
			If RS.EOF = False Then
				GetRightPrice = IIf(IsDBNull(RS.Fields("借方金額の合計").Value), 0, RS.Fields("借方金額の合計").Value)
			Else
				GetRightPrice = 0
			End If
		Finally
			RS.Close()
		End Try
	End Function

	Private Sub cmbKeiriType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbKeiriType.SelectedIndexChanged
		' Load fills this combo and then refreshes once on its own, so refreshes from selection
		' changes during Load are skipped.
		If Not FormLoadNow Then
			ViewFurikomiList()
		End If
	End Sub

	Private Sub comBuildData_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comBuildData.Click
		My.Forms.frmMon_Bank_4.ShowDialog(Me)
	End Sub

	Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
		Me.Close()
	End Sub

	''' <summary>
	''' Starts a report page on the 銀行振込 sheet and fills the header cells. It returns
	''' XlsReport.ErrorNo, which callers treat as a failure when it is nonzero.
	''' </summary>
	Private Function NextPage(ByVal Page As Integer, ByVal printType As Integer) As AdvanceSoftware.VBReport7.ErrorNo

		'振込依頼書
		'または
		'振込通知書

		Call XlsReport.Page.Start("銀行振込", "1")

		' Only the request form gets the 御中 addressee suffix. The notice leaves that cell as the
		' template has it.
		If printType = IRAI Then
			XlsReport.Cell("**タイトル").Value = "総 合 振 込 依 頼 書"
			XlsReport.Cell("**振込コメント").Value = "下記のとおり振込ください。"
			XlsReport.Cell("**コメント2").Value = "御中"
		Else
			XlsReport.Cell("**タイトル").Value = "総 合 振 込 通 知 書"
			XlsReport.Cell("**振込コメント").Value = "下記のとおり受取人の預金口座へ振込みいたしました。"
		End If
		XlsReport.Cell("**依頼日").Value = "　　　年　　月　　日"

		XlsReport.Cell("**経理区分名").Value = GetKeiriName()


		XlsReport.Page.Attr.Footer("", "", "")

		NextPage = XlsReport.ErrorNo

	End Function
	''' <summary>
	''' Prints the grid rows into the 未払.XLT template and shows the result in a preview dialog. A
	''' page holds 47 rows and ends with a count and amount subtotal, and the last page also carries
	''' the grand total.
	''' </summary>
	Private Sub XLSPrint(ByVal printType As Integer)

		Dim PrintPage As Integer
		Dim Page As Integer
		Dim GyouSuu As Integer

		Dim TotalGyou As Integer
		Dim Minus As Decimal
		Dim TotalPrice As Decimal

		GyouSuu = 0
		PrintPage = 0
		TotalGyou = 0
		Minus = 0
		TotalPrice = 0


		lblNowCalcu.Visible = True
		ProgressBar1.Visible = True

		XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport
		XlsReport.FileName = My.Application.Info.DirectoryPath & "\P_XLT\未払.XLT"

		_viewerControl = New PPLib.frmPreview

		_viewerControl.WindowState = System.Windows.Forms.FormWindowState.Maximized
		_viewerControl.ViewerControl1.Clear()

		If printType = IRAI Then
			_viewerControl.DocumentTitle = "総合振込依頼書印刷"
			lblNowCalcu.Text = "総合振込依頼書 印刷中．．．"
		Else
			_viewerControl.DocumentTitle = "総合振込通知書印刷"
			lblNowCalcu.Text = "総合振込通知書 印刷中．．．"
		End If

		System.Windows.Forms.Application.DoEvents()
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

		' The progress bar advances by one per grid row and is set to its maximum when the loop
		' ends.
		ProgressBar1.Maximum = grdFurikomiList.RowCount
		ProgressBar1.Minimum = 0
		ProgressBar1.Value = 0

		XlsReport.Report.Start()
		XlsReport.Report.File()

		Page = 1

		' If the first page fails, the error is shown and printing stops before any rows are
		' written.
		If NextPage(Page, printType) Then
			System.Windows.Forms.MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
			Exit Sub
		End If

		For Each MyRow As DataGridViewRow In grdFurikomiList.Rows

			' Rows are written at offsets 0 to 46. The 48th row sees GyouSuu at 47, so the current
			' page is closed with its subtotal and a new page is started at offset 0.
			If GyouSuu > 46 Then
				XlsReport.Cell("**小計").Value = "小計　　" & PrintPage.ToString.PadLeft(3) & "件"
				XlsReport.Cell("**小計金額").Value = TotalPrice.ToString("#,##0")
				PrintPage = 0
				TotalPrice = 0
				Page = Page + 1
				GyouSuu = 0

				Call XlsReport.Page.End()
				If NextPage(Page, printType) Then
					System.Windows.Forms.MessageBox.Show(Me, XlsReport.ErrorMessage, System.Windows.Forms.Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
					Exit Sub
				End If
			End If

			XlsReport.Cell("**銀行名", 0, GyouSuu).Value = MyRow.Cells(enumGrid.BankName).Value
			XlsReport.Cell("**支店名", 0, GyouSuu).Value = MyRow.Cells(enumGrid.ShitenName).Value
			' The stored account-type code is printed as its name, with null treated as 0, the
			' same way CellPainting shows it on screen.
			XlsReport.Cell("**種別", 0, GyouSuu).Value = GetAccountName(If(IsDBNull(MyRow.Cells(enumGrid.Syubetu).Value), 0, CInt(MyRow.Cells(enumGrid.Syubetu).Value)))
			XlsReport.Cell("**口座番号", 0, GyouSuu).Value = MyRow.Cells(enumGrid.KouzaNo).Value
			XlsReport.Cell("**受取人", 0, GyouSuu).Value = MyRow.Cells(enumGrid.Uketori).Value
			XlsReport.Cell("**金額", 0, GyouSuu).Value = MyRow.Cells(enumGrid.Kingaku).Value
			XlsReport.Cell("**区分", 0, GyouSuu).Value = MyRow.Cells(enumGrid.Kubun).Value

			PrintPage = PrintPage + 1
			TotalGyou = TotalGyou + 1

			'10/12/18
			If IsNumeric(MyRow.Cells(enumGrid.Kingaku).Value) Then
				' Kingaku holds "#,##0" text such as "1,234", which converts back to a number
				' here. Blank amounts are left out of both the page subtotal and the grand total.
				TotalPrice += MyRow.Cells(enumGrid.Kingaku).Value
				Minus += MyRow.Cells(enumGrid.Kingaku).Value
			End If

			GyouSuu = GyouSuu + 1

			ProgressBar1.Value = ProgressBar1.Value + 1
		Next

		' Subtotal for the last, possibly partial page, followed by the grand total over all
		' pages.
		XlsReport.Cell("**小計").Value = "小計　　" & PrintPage.ToString.PadLeft(3) & "件"
		XlsReport.Cell("**小計金額").Value = TotalPrice.ToString("#,##0")

		XlsReport.Cell("**合計").Value = "合計　　" & TotalGyou.ToString.PadLeft(3) & "件"
		XlsReport.Cell("**合計金額").Value = Minus.ToString("#,##0")

		ProgressBar1.Value = ProgressBar1.Maximum

		XlsReport.Page.End()

		XlsReport.Report.End()
		_viewerControl.TotalPage = XlsReport.Page.TotalCount
		_viewerControl.ViewerControl1.Document = XlsReport.Document

		' The preview is modal, so the progress label and bar stay visible until it is closed.
		_viewerControl.ShowDialog(Me)

		lblNowCalcu.Visible = False
		ProgressBar1.Visible = False

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
	End Sub
	Private Sub comIrai_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comIrai.Click
		' SelectPrint records which print type was chosen, but the print type itself is passed to
		' XLSPrint as an argument.
		SelectPrint = IRAI
		Call XLSPrint(IRAI)

	End Sub
	Private Sub comTuti_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comTuti.Click
		SelectPrint = TUTI
		Call XLSPrint(TUTI)
	End Sub

	''' <summary>
	''' Fills the category combo from M_施設経理区分 in Code order and selects BusinessType. It restores
	''' the option button saved at the last close, then fills the grid once.
	''' </summary>
	Private Sub frmMon_Bank_1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Dim RowCount As Integer
		Dim RS As Recordset
		Dim SQLWork As System.Text.StringBuilder

		' Setting the option buttons below fires their CheckedChanged handlers. Those handlers
		' still enable or disable the combo, but FormLoadNow makes them skip the refresh.
		FormLoadNow = True

		'マウスポインタをビジー状態にする
		Cursor.Current = MousePoint_1
		Me.SuspendLayout()
		EnableDoubleBuffering(grdFurikomiList)

		'フォームの初期表示位置をデフォルトから変更する場合、
		'呼び元ルーチンで次の手順を実行します。

		'1. Form の StartPosition プロパティを
		'   Manual (2) に設定し、このプロパティは設定しない

		'2. 呼び元で「Me.Top = 100」のように設定する
		'   (遅くてもこの Form_Load の中で設定する)

		'3. Form の StartPosition プロパティを
		'   CenterScreen (1) に設定する
		'   (2 に設定したままだと、スクリーン外表示で double load
		'   となる)

		MinimumSize = Size
		'フォームコントロールの初期化

		Text = Text & " - " & GetKeiriName()

		ClassMenu.MenuDisable(Me, 61536)

		lblNowCalcu.Visible = False
		ProgressBar1.Visible = False

		Try

			lblCount.Text = ""
			lblTotal.Text = ""

			RowCount = 0
			'経理区分
			Call cmbKeiriType.Items.Clear()

			SQLWork = New System.Text.StringBuilder
			SQLWork.AppendLine("SELECT")
			SQLWork.AppendLine("  *")
			SQLWork.AppendLine("FROM")
			SQLWork.AppendLine("  M_施設経理区分")
			SQLWork.AppendLine("ORDER BY")
			SQLWork.AppendLine("  Code")

			RS = New ADODB.Recordset
			RS.Open(SQLWork.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

			Try

				If RS.EOF = Not True Then
					Do Until RS.EOF
						With Me.cmbKeiriType
							' A category is listed if its name is neither null nor empty. Code is
							' stored as the item data that ViewFurikomiList reads back.
							If IsDBNull(RS.Fields("区分名").Value) = False AndAlso RS.Fields("区分名").Value <> "" Then
								.Items.Add(New VB6.ListBoxItem(RS.Fields("区分名").Value, CInt(RS.Fields("Code").Value)))
							End If
						End With
						RS.MoveNext()
						RowCount = RowCount + 1
					Loop

					' The combo is selected and MyBusinessType is set only when M_施設経理区分 returned
					' rows.
					SetComboBox(Me.cmbKeiriType, BusinessType)

					MyBusinessType = BusinessType

				End If

			Finally

				RS.Close()
			End Try

			'経理区分の設定
			Dim OP_KEIRI As Short

			' The stored setting is 0 for per-category and 1 for all-category, as FormClosing
			' writes it. When nothing is stored, the default of 0 selects per-category.
			OP_KEIRI = CShort(GetSetting(ExeName, "MON_BANK_1", "OPT_BTN", CStr(0)))

			If OP_KEIRI = 0 Then
				OptionKeiriKubun.Checked = True
			Else
				OptionAllKeiri.Checked = True
			End If

			' The single refresh done during Load. FormLoadNow is still true here, so handlers
			' fired by this refresh do not refresh again.
			Call ViewFurikomiList()

			TargetForm = Me

			'最後に初期化
			TargetForm = Nothing

			' Cleared only after a successful refresh. If an exception escapes before this line,
			' the flag stays true and later option or combo changes will not refresh.
			FormLoadNow = False

		Finally

			Me.ResumeLayout()

			'マウスポインタをもとに戻す
			Cursor.Current = MousePoint_0
		End Try

	End Sub
	''' <summary>
	''' Saves the option-button choice under MON_BANK_1/OPT_BTN so Load can restore it. Cancel is
	''' read and written back unchanged, so closing is never blocked.
	''' </summary>
	Private Sub frmMon_Bank_1_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
		Dim OP_KEIRI As Short

		If OptionKeiriKubun.Checked = True Then
			OP_KEIRI = 0
		Else
			OP_KEIRI = 1
		End If
		Call SaveSetting(ExeName, "MON_BANK_1", "OPT_BTN", CStr(OP_KEIRI))

		eventArgs.Cancel = Cancel
	End Sub
	Private Sub OptionKeiriKubun_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionKeiriKubun.CheckedChanged

		' Only the button being checked acts. The button being unchecked fires the same event with
		' Checked false and does nothing, so one refresh runs per switch.
		If OptionKeiriKubun.Checked = True Then
			cmbKeiriType.Enabled = True
			cmbKeiriType.BackColor = System.Drawing.SystemColors.Window

			If FormLoadNow = False Then
				Call ViewFurikomiList()
			End If
		End If
	End Sub


	Private Sub OptionAllKeiri_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionAllKeiri.CheckedChanged
		' In all-category mode the combo is disabled and greyed, because the queries in that mode
		' do not filter by the selected category.
		If OptionAllKeiri.Checked = True Then
			cmbKeiriType.Enabled = False
			cmbKeiriType.BackColor = System.Drawing.SystemColors.Control

			If FormLoadNow = False Then
				Call ViewFurikomiList()
			End If
		End If
	End Sub

	''' <summary>
	''' Draws the account-type column as its name from GetAccountName instead of the stored numeric
	''' code. It is centred both ways and uses the selection colours when the cell is selected.
	''' </summary>
	Private Sub grdFurikomiList_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles grdFurikomiList.CellPainting
		Dim dgv As DataGridView = CType(sender, DataGridView)
		If e.RowIndex >= 0 AndAlso e.ColumnIndex = enumGrid.Syubetu Then
			'選択されているか調べ、適切な色を選ぶ
			Dim selected As Boolean = ((e.State And DataGridViewElementStates.Selected) = DataGridViewElementStates.Selected)
			'セルを塗りつぶす
			e.PaintBackground(e.ClipBounds, selected)
			' A null cell value is passed as 0. The value is read from the grid row, because the
			' painting event does not supply it.
			Dim strText As String = GetAccountName(If(IsDBNull(dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).Value), 0, CInt(dgv.Rows(e.RowIndex).Cells(e.ColumnIndex).Value)))

			'セルの文字列を描画する
			'ここでは、横方向の中央の位置に、縦方向の中央揃えで描画
			'文字列を描画する色を決定する
			'選択されている時は、選択時のテキストの色にする
			Dim foreColor As Color
			foreColor = CType(IIf(selected, e.CellStyle.SelectionForeColor, e.CellStyle.ForeColor), System.Drawing.Color)
			Dim textFormat = TextFormatFlags.VerticalCenter Or TextFormatFlags.HorizontalCenter
			TextRenderer.DrawText(e.Graphics, strText, e.CellStyle.Font,
				e.CellBounds, foreColor, textFormat)

			'描画が完了したことを知らせる
			e.Handled = True
		End If

	End Sub
	Private Sub frmMon_Bank_1_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

	End Sub

	''' <summary>
	''' Blanks zero amounts in the Kingaku column. It also tints every cell of a row whose Err cell
	''' is 1, so a flagged row shows MistyRose across its full width.
	''' </summary>
	Private Sub grdFurikomiList_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles grdFurikomiList.CellFormatting
		Dim dgv As DataGridView = CType(sender, DataGridView)

		Select Case e.ColumnIndex
			Case enumGrid.Kingaku
				If IsNumeric(e.Value) Then
					' Only the displayed text changes. The cell value stays "0", so XLSPrint still
					' sees a numeric amount.
					If CInt(e.Value) = 0 Then
						e.Value = ""
					End If
				End If
		End Select

		If IsNumeric(dgv.Item(enumGrid.Err, e.RowIndex).Value) = True Then
			If CInt(dgv.Item(enumGrid.Err, e.RowIndex).Value) = 1 Then
				e.CellStyle.BackColor = Color.MistyRose
			End If
		End If
	End Sub

	''' <summary>
	''' Column indexes used for every Cells access in the grid, the report and the formatting
	''' handlers. They have to match the grid's column order. Err is 1 for rows ViewFurikomiList
	''' could not fully resolve.
	''' </summary>
	Public Enum enumGrid As Integer
		BankName = 0
		ShitenName = 1
		Syubetu = 2
		KouzaNo = 3
		Uketori = 4
		Furigana = 5
		Kingaku = 6
		Kubun = 7
		BankCode = 8
		ShitenCode = 9
		Tesuuryou = 10
		FurikomiKingaku = 11
		BankKana = 12
		ShitenKana = 13
		Err = 14
	End Enum

End Class
