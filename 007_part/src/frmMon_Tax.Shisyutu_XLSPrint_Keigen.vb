' Fills a monthly expense classification sheet from a spreadsheet template and shows it in a modal
' preview. Shisyutu_XLSPrint_Keigen walks PrintList in order and writes rows into XlsReport's "**"
' named cells, 50 rows to a page. It calls ShisyutuNextPage_Keigen before the first row and again
' after each full page. Only rows whose KoteiCode is 980002, 980102 or 980202 are shaded and
' summed into the gray total row written after the last item. XlsReport and _viewerControl are not
' declared here and are replaced on every call; the report must be ended before its Document is
' handed to the preview.
Option Strict Off
Option Explicit On

Imports AdvanceSoftware.VBReport7
Imports system.io

Partial Friend Class frmMon_Tax
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' PrintList must hold only stShisyutu items, because any other item fails the cast and stops
	''' the print. yyyymm is used for the preview title and is passed unchanged to
	''' ShisyutuNextPage_Keigen. Neither argument is reassigned, even though both are ByRef.
	''' </summary>
	Private Sub Shisyutu_XLSPrint_Keigen(ByRef PrintList As ArrayList, ByRef yyyymm As Integer)

		Dim i As Integer
		Dim wRng As String
		Dim MaxRow As Integer
		' PrintRowCount is the row offset within the current page, from 0 to MaxRow - 1. It is the
		' third argument of every named-cell lookup, and plus 7 it gives the sheet row for border
		' ranges.
		Dim PrintRowCount As Integer = 0
		' Set by a page-header failure or a failing item. It decides whether the total row is
		' written and whether the preview is shown or thrown away.
		Dim aborted As Boolean = False

		Dim mcf As AdvanceSoftware.VBReport7.xlColor

		wRng = ""
		' Fifty detail rows per page: offsets 0 to 49, after which a new page is started.
		MaxRow = 50

		'-- ステイタス表示 --------------------------------------
		lblNowCalcu.Text = " 支出分類表 印刷中．．．"
		' Pumps pending messages so the status label repaints before the long loop blocks the UI
		' thread.
		System.Windows.Forms.Application.DoEvents()
		'-- ステイタス表示 --------------------------------------

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		' One step per list item, including items that are excluded or filtered out, since the
		' increment happens after the inner Try whether or not a row was written.
		ProgressBar1.Maximum = PrintList.Count
		ProgressBar1.Value = 0

		'エクセルテンプレートファイルの設定
		XlsReport = New Xls.XlsReport

		' The template is read from the P_XLT folder next to the executable. In VB the backslash
		' is not an escape character, so the literal holds two backslashes as written.
		XlsReport.FileName = My.Application.Info.DirectoryPath & "\\P_XLT\分類表.XLT"
		' A fresh preview form is created on each call. It is shown at the end on success or
		' disposed on abort.
		_viewerControl = New PPLib.frmPreview
		_viewerControl.WindowState = FormWindowState.Maximized
		_viewerControl.ViewerControl1.Clear()
		' yyyymm / 100 is floating division. Its fractional part is the month divided by 100, at
		' most .12, so CInt rounds down to the year. Mod 100 gives the month. The title reads
		' "<year>年<month>月  支出分類表".
		_viewerControl.DocumentTitle = CInt(yyyymm / 100) & "年" & (yyyymm Mod 100) & "月  支出分類表"
		' The report must be started before any page or cell is written, and every later path ends
		' it with Report.End.
		XlsReport.Report.Start()
		XlsReport.Report.File()

		' These running sums collect values only from the shaded subtotal rows (KoteiCode 980002,
		' 980102, 980202), not from every printed row. This keeps the grand total from counting
		' the same amounts twice if those rows already sum detail rows.
		Dim total_TB As Decimal = 0
		Dim total_NaibuTorihiki As Decimal = 0
		Dim total_SagakuTB As Decimal = 0
		Dim total_KazeiIgai As Decimal = 0
		Dim total_kazei1_8 As Decimal = 0
		Dim total_kazei1_10 As Decimal = 0
		Dim total_kazei1_K8 As Decimal = 0
		Dim total_kazei2_8 As Decimal = 0
		Dim total_kazei2_10 As Decimal = 0
		Dim total_kazei2_K8 As Decimal = 0
		Dim total_kazei3_8 As Decimal = 0
		Dim total_kazei3_10 As Decimal = 0
		Dim total_kazei3_K8 As Decimal = 0
		Dim total_kazeiTotal As Decimal = 0

		'２ページ以降のヘッダー
		If ShisyutuNextPage_Keigen(yyyymm) <> ErrorNo.Normal Then
			' A failing first header stops before any row is written, and no preview is shown.
			MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Exit Sub
		End If

		' The Finally block writes the total row once the loop ends, whether it ran to the last
		' item or left early through Exit For.
		Try
			Dim stc As stShisyutu
			For i = 0 To PrintList.Count - 1
				' A failing item is reported and stops the print.
				Try
					' DirectCast throws if the item is not an stShisyutu. The Catch below turns
					' that into an aborted print.
					stc = DirectCast(PrintList.Item(i), stShisyutu)
					' These eight KoteiCodes are never printed, shaded or summed. Because VB's And
					' does not short-circuit, every comparison is evaluated.
					If stc.KoteiCode <> 980000 And stc.KoteiCode <> 980100 And stc.KoteiCode <> 980200 And stc.KoteiCode <> 980300 And stc.KoteiCode <> 990310 And stc.KoteiCode <> 980400 And stc.KoteiCode <> 980401 And stc.KoteiCode <> 980402 Then '関連サービス科目を除く
						' For UserType 9 every remaining item gets a row. For other users a row is
						' printed only when PrintFlag is set or TB is nonzero. The two branches
						' below write identical rows.
						If UserType <> 9 Then
							If stc.PrintFlag = True Or stc.TB <> 0 Then
								'科目は必ず出力
								XlsReport.Cell("**科目名", 0, PrintRowCount).Value = ClassKamoku.SpaceKamokuName(stc.KamokuType, stc.KamokuName)
								'会計情報
								If stc.KoteiCode > 0 Then
									'会計情報
									XlsReport.Cell("**T／B", 0, PrintRowCount).Value = stc.TB
									' The cell's row is found from the named cell in the template
									' plus PrintRowCount. For example, offset 3 is three rows
									' below the cell named "**T／B".
									XlsReport.Cell("**内部取引等除去", 0, PrintRowCount).Value = stc.NaibuTorihiki
									XlsReport.Cell("**内部取引等除去後", 0, PrintRowCount).Value = stc.SagakuTB
									XlsReport.Cell("**課税以外", 0, PrintRowCount).Value = stc.KazeiIgai
									'分類表は固定
									XlsReport.Cell("**A課税支出_8", 0, PrintRowCount).Value = stc.Kazei1 + stc.Kazei1_10.Zei_8
									' The 8% column combines the base Kazei1 amount with the Zei_8
									' part of Kazei1_10. The 10% and K8 columns take only their
									' own Kazei1_10 parts. The B and C groups follow the same
									' pattern.
									XlsReport.Cell("**A課税支出_10", 0, PrintRowCount).Value = stc.Kazei1_10.Zei_10
									XlsReport.Cell("**A課税支出_K8", 0, PrintRowCount).Value = stc.Kazei1_10.Zei_K8
									XlsReport.Cell("**B非課税支出_8", 0, PrintRowCount).Value = stc.kazei2 + stc.Kazei2_10.Zei_8
									XlsReport.Cell("**B非課税支出_10", 0, PrintRowCount).Value = stc.Kazei2_10.Zei_10
									XlsReport.Cell("**B非課税支出_K8", 0, PrintRowCount).Value = stc.Kazei2_10.Zei_K8
									XlsReport.Cell("**C共通支出_8", 0, PrintRowCount).Value = stc.kazei3 + stc.Kazei3_10.Zei_8
									XlsReport.Cell("**C共通支出_10", 0, PrintRowCount).Value = stc.Kazei3_10.Zei_10
									XlsReport.Cell("**C共通支出_K8", 0, PrintRowCount).Value = stc.Kazei3_10.Zei_K8
									' The total column adds kazeiTotal and all three KazeiTotal_10
									' parts. For example, 1000 + 200 + 300 + 50 prints 1350.
									XlsReport.Cell("**合計", 0, PrintRowCount).Value = stc.kazeiTotal + stc.KazeiTotal_10.Zei_8 + stc.KazeiTotal_10.Zei_10 + stc.KazeiTotal_10.Zei_K8
								Else
									'会計情報
									XlsReport.Cell("**T／B", 0, PrintRowCount).Value = "" '金額項目はクリア
									' A KoteiCode of 0 or less prints only the account name. The
									' amount cells are set to an empty string rather than zero, so
									' they come out blank.
									XlsReport.Cell("**内部取引等除去", 0, PrintRowCount).Value = "" '金額項目はクリア
									XlsReport.Cell("**内部取引等除去後", 0, PrintRowCount).Value = "" '金額項目はクリア
									XlsReport.Cell("**課税以外", 0, PrintRowCount).Value = "" '金額項目はクリア
									'分類表は固定
									XlsReport.Cell("**A課税支出_8", 0, PrintRowCount).Value = "" '金額項目はクリア
									XlsReport.Cell("**A課税支出_10", 0, PrintRowCount).Value = "" '金額項目はクリア
									XlsReport.Cell("**A課税支出_K8", 0, PrintRowCount).Value = "" '金額項目はクリア
									XlsReport.Cell("**B非課税支出_8", 0, PrintRowCount).Value = "" '金額項目はクリア
									XlsReport.Cell("**B非課税支出_10", 0, PrintRowCount).Value = "" '金額項目はクリア
									XlsReport.Cell("**B非課税支出_K8", 0, PrintRowCount).Value = "" '金額項目はクリア
									XlsReport.Cell("**C共通支出_8", 0, PrintRowCount).Value = "" '金額項目はクリア
									XlsReport.Cell("**C共通支出_10", 0, PrintRowCount).Value = "" '金額項目はクリア
									XlsReport.Cell("**C共通支出_K8", 0, PrintRowCount).Value = "" '金額項目はクリア
									XlsReport.Cell("**合計", 0, PrintRowCount).Value = "" '金額項目はクリア
								End If
								' These three KoteiCodes mark the rows that are shaded and also
								' feed the grand totals. Shading is applied after the values, so a
								' row with KoteiCode ≤ 0 cannot be shaded, because these codes are
								' positive.
								If stc.KoteiCode = 980002 Or stc.KoteiCode = 980102 Or stc.KoteiCode = 980202 Then
									mcf = xlColor.SilverD
									XlsReport.Cell("**科目名", 0, PrintRowCount).Attr.BackColor = mcf
									XlsReport.Cell("**T／B", 0, PrintRowCount).Attr.BackColor = mcf
									XlsReport.Cell("**内部取引等除去", 0, PrintRowCount).Attr.BackColor = mcf
									XlsReport.Cell("**内部取引等除去後", 0, PrintRowCount).Attr.BackColor = mcf
									XlsReport.Cell("**課税以外", 0, PrintRowCount).Attr.BackColor = mcf
									XlsReport.Cell("**A課税支出_8", 0, PrintRowCount).Attr.BackColor = mcf
									XlsReport.Cell("**A課税支出_10", 0, PrintRowCount).Attr.BackColor = mcf
									XlsReport.Cell("**A課税支出_K8", 0, PrintRowCount).Attr.BackColor = mcf
									XlsReport.Cell("**B非課税支出_8", 0, PrintRowCount).Attr.BackColor = mcf
									XlsReport.Cell("**B非課税支出_10", 0, PrintRowCount).Attr.BackColor = mcf
									XlsReport.Cell("**B非課税支出_K8", 0, PrintRowCount).Attr.BackColor = mcf
									XlsReport.Cell("**C共通支出_8", 0, PrintRowCount).Attr.BackColor = mcf
									XlsReport.Cell("**C共通支出_10", 0, PrintRowCount).Attr.BackColor = mcf
									XlsReport.Cell("**C共通支出_K8", 0, PrintRowCount).Attr.BackColor = mcf
									XlsReport.Cell("**合計", 0, PrintRowCount).Attr.BackColor = mcf
									' Each total adds exactly what the matching column printed for
									' this row, including the combined 8% and total-column sums.
									total_TB = total_TB + stc.TB
									total_NaibuTorihiki = total_NaibuTorihiki + stc.NaibuTorihiki
									total_SagakuTB = total_SagakuTB + stc.SagakuTB
									total_KazeiIgai = total_KazeiIgai + stc.KazeiIgai
									total_kazei1_8 = total_kazei1_8 + stc.Kazei1 + stc.Kazei1_10.Zei_8
									total_kazei1_10 = total_kazei1_10 + stc.Kazei1_10.Zei_10
									total_kazei1_K8 = total_kazei1_K8 + stc.Kazei1_10.Zei_K8
									total_kazei2_8 = total_kazei2_8 + stc.kazei2 + stc.Kazei2_10.Zei_8
									total_kazei2_10 = total_kazei2_10 + stc.Kazei2_10.Zei_10
									total_kazei2_K8 = total_kazei2_K8 + stc.Kazei2_10.Zei_K8
									total_kazei3_8 = total_kazei3_8 + stc.kazei3 + stc.Kazei3_10.Zei_8
									total_kazei3_10 = total_kazei3_10 + stc.Kazei3_10.Zei_10
									total_kazei3_K8 = total_kazei3_K8 + stc.Kazei3_10.Zei_K8
									total_kazeiTotal = total_kazeiTotal + stc.kazeiTotal + stc.KazeiTotal_10.Zei_8 + stc.KazeiTotal_10.Zei_10 + stc.KazeiTotal_10.Zei_K8
								End If
								' A thin bottom border is drawn on offsets 0 to 48, across columns
								' A to O. Offset 0 gives "A7:O7" and offset 48 gives "A55:O55".
								' Offset 49, the last row on a page, gets no border.
								If PrintRowCount < MaxRow - 1 Then
									wRng = "A" & PrintRowCount + 7 & ":" & "O" & PrintRowCount + 7
									XlsReport.Cell(wRng).Attr.LineBottom(BorderStyle.Thin, xlColor.Black)
								End If
								PrintRowCount = PrintRowCount + 1
								' After offset 49 is written, the count reaches 50. The page is
								' closed, the offset resets to 0, and the next header is
								' requested.
								If PrintRowCount > MaxRow - 1 Then
									'ページを替える時、タイトル見出しを印刷。　
									PrintRowCount = 0
									' The current page must be ended before
									' ShisyutuNextPage_Keigen begins the next one.
									XlsReport.Page.End()
									If ShisyutuNextPage_Keigen(yyyymm) <> ErrorNo.Normal Then
										MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
										aborted = True
										Exit For
									End If
								End If
							End If
						Else
							'科目は必ず出力
							XlsReport.Cell("**科目名", 0, PrintRowCount).Value = ClassKamoku.SpaceKamokuName(stc.KamokuType, stc.KamokuName)
							'会計情報
							If stc.KoteiCode > 0 Then
								'会計情報
								XlsReport.Cell("**T／B", 0, PrintRowCount).Value = stc.TB
								' This branch repeats the filtered branch above, so a change to
								' columns, shading or totals must be made in both places.
								XlsReport.Cell("**内部取引等除去", 0, PrintRowCount).Value = stc.NaibuTorihiki
								XlsReport.Cell("**内部取引等除去後", 0, PrintRowCount).Value = stc.SagakuTB
								XlsReport.Cell("**課税以外", 0, PrintRowCount).Value = stc.KazeiIgai
								'分類表は固定
								XlsReport.Cell("**A課税支出_8", 0, PrintRowCount).Value = stc.Kazei1 + stc.Kazei1_10.Zei_8
								XlsReport.Cell("**A課税支出_10", 0, PrintRowCount).Value = stc.Kazei1_10.Zei_10
								XlsReport.Cell("**A課税支出_K8", 0, PrintRowCount).Value = stc.Kazei1_10.Zei_K8
								XlsReport.Cell("**B非課税支出_8", 0, PrintRowCount).Value = stc.kazei2 + stc.Kazei2_10.Zei_8
								XlsReport.Cell("**B非課税支出_10", 0, PrintRowCount).Value = stc.Kazei2_10.Zei_10
								XlsReport.Cell("**B非課税支出_K8", 0, PrintRowCount).Value = stc.Kazei2_10.Zei_K8
								XlsReport.Cell("**C共通支出_8", 0, PrintRowCount).Value = stc.kazei3 + stc.Kazei3_10.Zei_8
								XlsReport.Cell("**C共通支出_10", 0, PrintRowCount).Value = stc.Kazei3_10.Zei_10
								XlsReport.Cell("**C共通支出_K8", 0, PrintRowCount).Value = stc.Kazei3_10.Zei_K8
								XlsReport.Cell("**合計", 0, PrintRowCount).Value = stc.kazeiTotal + stc.KazeiTotal_10.Zei_8 + stc.KazeiTotal_10.Zei_10 + stc.KazeiTotal_10.Zei_K8
							Else
								'会計情報
								XlsReport.Cell("**T／B", 0, PrintRowCount).Value = "" '金額項目はクリア
								XlsReport.Cell("**内部取引等除去", 0, PrintRowCount).Value = "" '金額項目はクリア
								XlsReport.Cell("**内部取引等除去後", 0, PrintRowCount).Value = "" '金額項目はクリア
								XlsReport.Cell("**課税以外", 0, PrintRowCount).Value = "" '金額項目はクリア
								'分類表は固定
								XlsReport.Cell("**A課税支出_8", 0, PrintRowCount).Value = "" '金額項目はクリア
								XlsReport.Cell("**A課税支出_10", 0, PrintRowCount).Value = "" '金額項目はクリア
								XlsReport.Cell("**A課税支出_K8", 0, PrintRowCount).Value = "" '金額項目はクリア
								XlsReport.Cell("**B非課税支出_8", 0, PrintRowCount).Value = "" '金額項目はクリア
								XlsReport.Cell("**B非課税支出_10", 0, PrintRowCount).Value = "" '金額項目はクリア
								XlsReport.Cell("**B非課税支出_K8", 0, PrintRowCount).Value = "" '金額項目はクリア
								XlsReport.Cell("**C共通支出_8", 0, PrintRowCount).Value = "" '金額項目はクリア
								XlsReport.Cell("**C共通支出_10", 0, PrintRowCount).Value = "" '金額項目はクリア
								XlsReport.Cell("**C共通支出_K8", 0, PrintRowCount).Value = "" '金額項目はクリア
								XlsReport.Cell("**合計", 0, PrintRowCount).Value = "" '金額項目はクリア
							End If
							' Shading and summing here match the filtered branch above.
							If stc.KoteiCode = 980002 Or stc.KoteiCode = 980102 Or stc.KoteiCode = 980202 Then
								mcf = xlColor.SilverD
								XlsReport.Cell("**科目名", 0, PrintRowCount).Attr.BackColor = mcf
								XlsReport.Cell("**T／B", 0, PrintRowCount).Attr.BackColor = mcf
								XlsReport.Cell("**内部取引等除去", 0, PrintRowCount).Attr.BackColor = mcf
								XlsReport.Cell("**内部取引等除去後", 0, PrintRowCount).Attr.BackColor = mcf
								XlsReport.Cell("**課税以外", 0, PrintRowCount).Attr.BackColor = mcf
								XlsReport.Cell("**A課税支出_8", 0, PrintRowCount).Attr.BackColor = mcf
								XlsReport.Cell("**A課税支出_10", 0, PrintRowCount).Attr.BackColor = mcf
								XlsReport.Cell("**A課税支出_K8", 0, PrintRowCount).Attr.BackColor = mcf
								XlsReport.Cell("**B非課税支出_8", 0, PrintRowCount).Attr.BackColor = mcf
								XlsReport.Cell("**B非課税支出_10", 0, PrintRowCount).Attr.BackColor = mcf
								XlsReport.Cell("**B非課税支出_K8", 0, PrintRowCount).Attr.BackColor = mcf
								XlsReport.Cell("**C共通支出_8", 0, PrintRowCount).Attr.BackColor = mcf
								XlsReport.Cell("**C共通支出_10", 0, PrintRowCount).Attr.BackColor = mcf
								XlsReport.Cell("**C共通支出_K8", 0, PrintRowCount).Attr.BackColor = mcf
								XlsReport.Cell("**合計", 0, PrintRowCount).Attr.BackColor = mcf
								total_TB = total_TB + stc.TB
								total_NaibuTorihiki = total_NaibuTorihiki + stc.NaibuTorihiki
								total_SagakuTB = total_SagakuTB + stc.SagakuTB
								total_KazeiIgai = total_KazeiIgai + stc.KazeiIgai
								total_kazei1_8 = total_kazei1_8 + stc.Kazei1 + stc.Kazei1_10.Zei_8
								total_kazei1_10 = total_kazei1_10 + stc.Kazei1_10.Zei_10
								total_kazei1_K8 = total_kazei1_K8 + stc.Kazei1_10.Zei_K8
								total_kazei2_8 = total_kazei2_8 + stc.kazei2 + stc.Kazei2_10.Zei_8
								total_kazei2_10 = total_kazei2_10 + stc.Kazei2_10.Zei_10
								total_kazei2_K8 = total_kazei2_K8 + stc.Kazei2_10.Zei_K8
								total_kazei3_8 = total_kazei3_8 + stc.kazei3 + stc.Kazei3_10.Zei_8
								total_kazei3_10 = total_kazei3_10 + stc.Kazei3_10.Zei_10
								total_kazei3_K8 = total_kazei3_K8 + stc.Kazei3_10.Zei_K8
								total_kazeiTotal = total_kazeiTotal + stc.kazeiTotal + stc.KazeiTotal_10.Zei_8 + stc.KazeiTotal_10.Zei_10 + stc.KazeiTotal_10.Zei_K8
							End If
							' The border rule, 50-row page size and header call match the filtered
							' branch above.
							If PrintRowCount < MaxRow - 1 Then
								wRng = "A" & PrintRowCount + 7 & ":" & "O" & PrintRowCount + 7
								XlsReport.Cell(wRng).Attr.LineBottom(BorderStyle.Thin, xlColor.Black)
							End If
							PrintRowCount = PrintRowCount + 1
							If PrintRowCount > MaxRow - 1 Then
								'ページを替える時、タイトル見出しを印刷。　
								PrintRowCount = 0
								XlsReport.Page.End()
								If ShisyutuNextPage_Keigen(yyyymm) <> ErrorNo.Normal Then
									MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
									aborted = True
									Exit For
								End If
							End If
						End If
					End If
				Catch ex As Exception
					' The message goes to the console and to a dialog. The loop then stops, and no
					' later item is printed.
					Console.Write(ex.Message)
					MessageBox.Show(Me, ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
					aborted = True
					Exit For
				End Try
				' This is reached only when the item did not abort, so after a failure the bar
				' stays at the last completed item.
				ProgressBar1.Value = ProgressBar1.Value + 1
			Next i
		Finally
			' A stopped print (page error or failing item) writes no total row. Otherwise it is
			' written at the current PrintRowCount.
			If Not aborted Then
				With XlsReport
					' The total row goes at the first free offset. If the last item filled a page,
					' the offset is 0 of a new page whose header was already written, so the total
					' appears alone at the top.
					.Cell("**科目名", 0, PrintRowCount).Value = "　支　出　合　計"
					.Cell("**T／B", 0, PrintRowCount).Value = total_TB
					.Cell("**内部取引等除去", 0, PrintRowCount).Value = total_NaibuTorihiki
					.Cell("**内部取引等除去後", 0, PrintRowCount).Value = total_SagakuTB
					.Cell("**課税以外", 0, PrintRowCount).Value = total_KazeiIgai
					.Cell("**A課税支出_8", 0, PrintRowCount).Value = total_kazei1_8
					.Cell("**A課税支出_10", 0, PrintRowCount).Value = total_kazei1_10
					.Cell("**A課税支出_K8", 0, PrintRowCount).Value = total_kazei1_K8
					.Cell("**B非課税支出_8", 0, PrintRowCount).Value = total_kazei2_8
					.Cell("**B非課税支出_10", 0, PrintRowCount).Value = total_kazei2_10
					.Cell("**B非課税支出_K8", 0, PrintRowCount).Value = total_kazei2_K8
					.Cell("**C共通支出_8", 0, PrintRowCount).Value = total_kazei3_8
					.Cell("**C共通支出_10", 0, PrintRowCount).Value = total_kazei3_10
					.Cell("**C共通支出_K8", 0, PrintRowCount).Value = total_kazei3_K8
					.Cell("**合計", 0, PrintRowCount).Value = total_kazeiTotal
					' Gray marks the grand total row apart from the SilverD subtotal rows.
					mcf = xlColor.Gray
					.Cell("**科目名", 0, PrintRowCount).Attr.BackColor = mcf
					.Cell("**T／B", 0, PrintRowCount).Attr.BackColor = mcf
					.Cell("**内部取引等除去", 0, PrintRowCount).Attr.BackColor = mcf
					.Cell("**内部取引等除去後", 0, PrintRowCount).Attr.BackColor = mcf
					.Cell("**課税以外", 0, PrintRowCount).Attr.BackColor = mcf
					.Cell("**A課税支出_8", 0, PrintRowCount).Attr.BackColor = mcf
					.Cell("**A課税支出_10", 0, PrintRowCount).Attr.BackColor = mcf
					.Cell("**A課税支出_K8", 0, PrintRowCount).Attr.BackColor = mcf
					.Cell("**B非課税支出_8", 0, PrintRowCount).Attr.BackColor = mcf
					.Cell("**B非課税支出_10", 0, PrintRowCount).Attr.BackColor = mcf
					.Cell("**B非課税支出_K8", 0, PrintRowCount).Attr.BackColor = mcf
					.Cell("**C共通支出_8", 0, PrintRowCount).Attr.BackColor = mcf
					.Cell("**C共通支出_10", 0, PrintRowCount).Attr.BackColor = mcf
					.Cell("**C共通支出_K8", 0, PrintRowCount).Attr.BackColor = mcf
					.Cell("**合計", 0, PrintRowCount).Attr.BackColor = mcf
					' The same rule as for detail rows: no border when the total lands on offset
					' 49.
					If PrintRowCount < MaxRow - 1 Then
						wRng = "A" & PrintRowCount + 7 & ":" & "O" & PrintRowCount + 7
						.Cell(wRng).Attr.LineBottom(BorderStyle.Thin, xlColor.Black)
					End If
				End With
			End If
		End Try
		' A stopped print closes what it opened and shows no preview.
		If aborted Then
			' The open page is ended only when XlsReport reports no error. The report is always
			' ended, and the unused preview form is disposed without being shown.
			If XlsReport.ErrorNo = ErrorNo.Normal Then XlsReport.Page.End()
			XlsReport.Report.End()
			_viewerControl.Dispose()
			Exit Sub
		End If
		' Fills the bar even though skipped items already stepped it, so it ends full whatever
		' path the loop took.
		ProgressBar1.Value = ProgressBar1.Maximum
		' The last page and the report are closed before TotalCount and Document are read, so the
		' preview gets the complete page count.
		XlsReport.Page.End()
		XlsReport.Report.End()
		_viewerControl.TotalPage = XlsReport.Page.TotalCount
		_viewerControl.ViewerControl1.Document = XlsReport.Document

        ' Modal: the routine returns only after the user closes the preview.
        _viewerControl.ShowDialog(Me)
    End Sub
    '----------------------------------------------------------------------

End Class
