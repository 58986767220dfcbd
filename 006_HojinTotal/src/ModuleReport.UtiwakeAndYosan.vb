' Builds ADO recordsets of per-固定コード totals from M_残高, M_予算 or M_前年度残高 and stores them in the
' shared URS array for report printing, then hands off to TotalKingaku. SetUtiwakeKingaku opens
' one recordset per KeiriInfo entry and picks the summed column from the entry's GCode or from the
' module-level PrintType. SetYosan fills URS(1) with prior-year balance or budget and URS(2) with
' current figures, both for KeiriInfo(1) only. Both call CloseURS before replacing the array.
' CheckYosanPrintType decides whether a PrintType reads undated budget rows or balance rows for
' one year and month, and WHERE clauses are built as OR'ed facility groups, each with an IN list
' of 事業区分 codes.
Partial Module ModuleReport

	''' <summary>
	''' 印刷するデータを設定して、印刷用の金額データを設定します。
	''' </summary>
	''' <param name="year">印刷する年度</param>
	''' <param name="month">印刷する月</param>
	''' <param name="AfterYear">移動後の年度。</param>
	''' <param name="AfterMonth">移動後の月。</param>
	''' <returns>成功するとTrue、失敗するとFalseを返します。</returns>
	Public Function SetUtiwakeKingaku(ByVal year As Integer, ByVal month As Integer, Optional ByRef AfterYear As Integer = 0, Optional ByRef AfterMonth As Integer = 0, Optional ByVal Kaiji As Boolean = False, Optional ByVal KaijiGroupNo As Integer = -1) As Boolean
		' Opens one recordset per KeiriInfo entry into URS, then runs TotalKingaku. When AfterYear
		' or AfterMonth is nonzero, the whole query block is skipped and URS is left as an earlier
		' call filled it, so only TotalKingaku runs with the given year and month. AfterYear and
		' AfterMonth are only read here.
		Dim cmd As New ADODB.Command()
		Dim UBoundKEIRI As Integer
		Dim UBoundSISETU As Integer
		Dim intNowSisetuCode As Integer
		Dim NowSisetuWhereField As String
		Dim strSQL As System.Text.StringBuilder
		Dim dbRecCnt As Integer

		Dim fRet As Boolean = True

		' Both must be zero to rebuild; for example AfterYear=0 with AfterMonth=3 skips the
		' rebuild.
		If AfterYear = 0 And AfterMonth = 0 Then
			CloseURS()
			' URS gets indices 0 to BaseInfo.repCols, and KeiriInfo entry n writes URS(n).
			' KeiriInfo must therefore have at most repCols+1 entries, or the assignment inside
			' the Try fails and is reported as a print failure.
			URS = New ADODB.Recordset(BaseInfo.repCols) {}

			For UBoundKEIRI = 0 To UBound(KeiriInfo)
				' Per-entry state is reset here: intNowSisetuCode is the facility of the group
				' being built, dbRecCnt counts the codes already in its IN list, and
				' NowSisetuWhereField holds the unfinished group text.
				intNowSisetuCode = 0
				dbRecCnt = 0
				NowSisetuWhereField = ""
				strSQL = New System.Text.StringBuilder()
				' GCode 99999/99998/99997 and 999999/999998/999997 pick the _99, _98 and _97
				' internal-transaction columns. The first three follow CheckYosanPrintType, while
				' the second three switch to budget at PrintType 9 and above. Any other GCode
				' falls through to the PrintType table below.
				Select Case KeiriInfo(UBoundKEIRI).GCode
					Case 99999
						strSQL.AppendLine("SELECT")
						strSQL.AppendLine(" 固定コード,")
						If Not CheckYosanPrintType() Then
							' Balance selections end with a comma because the balance branch below
							' appends "Year, Month" as further select columns. Budget selections
							' have no comma, since M_予算 is queried without year and month.
							strSQL.AppendLine(" Sum(内部取引_99) AS 残高の合計,")
						Else
							strSQL.AppendLine(" Sum(予算内部取引_99集計) AS 予算の合計")
						End If
					Case 99998
						strSQL.AppendLine("SELECT")
						strSQL.AppendLine(" 固定コード,")
						If Not CheckYosanPrintType() Then
							strSQL.AppendLine(" Sum(内部取引_98) AS 残高の合計,")
						Else
							strSQL.AppendLine(" Sum(予算内部取引_98集計) AS 予算の合計")
						End If
					Case 99997
						strSQL.AppendLine("SELECT")
						strSQL.AppendLine(" 固定コード,")
						If Not CheckYosanPrintType() Then
							strSQL.AppendLine(" Sum(内部取引_97) AS 残高の合計,")
						Else
							strSQL.AppendLine(" Sum(予算内部取引_97集計) AS 予算の合計")
						End If
					Case 999999
						strSQL.AppendLine("SELECT")
						strSQL.AppendLine(" 固定コード,")
						If PrintType < 9 Then
							strSQL.AppendLine(" Sum(式内部取引_99差額) AS 残高の合計,")
						Else
							strSQL.AppendLine(" Sum(予算内部取引_99差額) AS 予算の合計")
						End If
					Case 999998
						strSQL.AppendLine("SELECT")
						strSQL.AppendLine("固定コード,")
						If PrintType < 9 Then
							strSQL.AppendLine(" Sum(式内部取引_98差額) AS 残高の合計,")
						Else
							strSQL.AppendLine(" Sum(予算内部取引_98差額) AS 予算の合計")
						End If
					Case 999997
						strSQL.AppendLine("SELECT")
						strSQL.AppendLine(" 固定コード,")
						If PrintType < 9 Then
							strSQL.AppendLine(" Sum(式内部取引_97差額)  AS 残高の合計,")
						Else
							strSQL.AppendLine(" Sum(予算内部取引_97差額) AS 予算の合計")
						End If

						' 外部拡張科目
					Case 99899
						' The 998xx codes read balance columns only for PrintType 50 or 51, and
						' budget columns for every other PrintType.
						strSQL.AppendLine("SELECT")
						strSQL.AppendLine(" 固定コード,")
						' 未執行額以外 OR 外部拡張科目 の場合
						If PrintType = 50 OrElse PrintType = 51 Then
							strSQL.AppendLine(" Sum(内部取引_99) AS 残高の合計,")
						Else
							strSQL.AppendLine(" Sum(予算内部取引_99集計) AS 予算の合計")
						End If
					Case 99898
						strSQL.AppendLine("SELECT")
						strSQL.AppendLine(" 固定コード,")
						' 未執行額以外 OR 外部拡張科目 の場合
						If PrintType = 50 OrElse PrintType = 51 Then
							strSQL.AppendLine(" Sum(内部取引_98) AS 残高の合計,")
						Else
							strSQL.AppendLine(" Sum(予算内部取引_98集計) AS 予算の合計")
						End If
					Case 99897
						strSQL.AppendLine("SELECT")
						strSQL.AppendLine(" 固定コード,")
						' 未執行額以外 OR 外部拡張科目 の場合
						If PrintType = 50 OrElse PrintType = 51 Then
							strSQL.AppendLine(" Sum(内部取引_97) AS 残高の合計,")
						Else
							strSQL.AppendLine(" Sum(予算内部取引_97集計) AS 予算の合計")
						End If
					Case 99896
						strSQL.AppendLine("SELECT")
						strSQL.AppendLine(" 固定コード,")
						' 未執行額以外 OR 外部拡張科目 の場合
						If PrintType = 50 OrElse PrintType = 51 Then
							' 99896 adds the three internal-transaction sums, and 99895 below
							' subtracts that sum from the total. For example, 残高 1000 with _99,
							' _98 and _97 of 100, 50 and 25 gives 825.
							strSQL.AppendLine(" SUM(内部取引_99) + SUM(内部取引_98) + SUM(内部取引_97) AS 残高の合計,")
						Else
							strSQL.AppendLine(" SUM(予算内部取引_99集計) + SUM(予算内部取引_98集計) + SUM(予算内部取引_97集計) AS 予算の合計")
						End If
					Case 99895
						strSQL.AppendLine("SELECT")
						strSQL.AppendLine(" 固定コード,")
						' 未執行額以外 OR 外部拡張科目 の場合
						If PrintType = 50 OrElse PrintType = 51 Then
							strSQL.AppendLine(" SUM(残高) - (SUM(内部取引_99) + SUM(内部取引_98) + SUM(内部取引_97)) AS 残高の合計,")
						Else
							strSQL.AppendLine(" SUM(執行予算額) - (SUM(予算内部取引_99集計) + SUM(予算内部取引_98集計) + SUM(予算内部取引_97集計)) AS 予算の合計")
						End If
					Case Else
						' Without a special GCode, PrintType alone picks the column: -1/1 the _97
						' difference, 2 the _98 difference, -4/3/4/13/14/15 the _99 difference, 5
						' to 8 and 50/51 the raw balance, 9 to 12 and 18 to 24 budget columns, and
						' 40/41 the executed budget. A PrintType not listed adds no SELECT text.
						Select Case PrintType
							Case -1, 1
								strSQL.AppendLine("SELECT")
								strSQL.AppendLine(" 固定コード,")
								strSQL.AppendLine(" Sum(式内部取引_97差額) AS 残高の合計,")
							Case 2
								strSQL.AppendLine("SELECT")
								strSQL.AppendLine(" 固定コード,")
								strSQL.AppendLine(" Sum(式内部取引_98差額) AS 残高の合計,")
							Case -4, 3, 4, 13, 14, 15
								' With Kaiji set, these PrintTypes sum the raw 残高 instead of the
								' _99 difference.
								If Kaiji = False Then
									strSQL.AppendLine("SELECT")
									strSQL.AppendLine(" 固定コード,")
									strSQL.AppendLine(" Sum(式内部取引_99差額) AS 残高の合計,")
								Else
									strSQL.AppendLine("SELECT")
									strSQL.AppendLine(" 固定コード,")
									strSQL.AppendLine(" Sum(残高) AS 残高の合計,")
								End If
							Case 5, 6, 7, 8 'Sだけ内部取引消去
								strSQL.AppendLine("SELECT")
								strSQL.AppendLine(" 固定コード,")
								strSQL.AppendLine(" Sum(残高) AS 残高の合計,")
							Case 50, 51 'Sだけ内部取引消去
								strSQL.AppendLine("SELECT")
								strSQL.AppendLine(" 固定コード,")
								strSQL.AppendLine(" Sum(残高) AS 残高の合計,")
							Case 9
								strSQL.AppendLine("SELECT")
								strSQL.AppendLine(" 固定コード,")
								strSQL.AppendLine(" Sum(予算内部取引_97差額) AS 予算の合計")
							Case 10, 18, 21
								strSQL.AppendLine("SELECT")
								strSQL.AppendLine(" 固定コード,")
								strSQL.AppendLine(" Sum(予算内部取引_98差額) AS 予算の合計")
							Case 11, 19, 22
								strSQL.AppendLine("SELECT")
								strSQL.AppendLine(" 固定コード,")
								strSQL.AppendLine(" Sum(予算内部取引_99差額) AS 予算の合計")
							Case 12, 20, 23, 24
								strSQL.AppendLine("SELECT")
								strSQL.AppendLine(" 固定コード,")
								strSQL.AppendLine(" Sum(執行予算額) AS 予算の合計")
							Case 40, 41
								'残高履歴データをとってこないとなりません
								strSQL.AppendLine("SELECT")
								strSQL.AppendLine("  固定コード,")
								strSQL.AppendLine("  SUM(執行予算額) AS 予算の合計")
						End Select
				End Select

				' Budget rows are not filtered by date, while balance rows are limited to the
				' given year and month. In both cases the facility conditions follow an opening
				' parenthesis that the final "))))" closes.
				If CheckYosanPrintType() Then
					strSQL.AppendLine("FROM")
					strSQL.AppendLine("  M_予算")
					strSQL.AppendLine("WHERE (")
				Else
					strSQL.AppendLine("Year, Month")
					strSQL.AppendLine("FROM")
					strSQL.AppendLine("  M_残高")
					strSQL.AppendLine("WHERE")
					strSQL.AppendLine("(Year=" & year)
					strSQL.AppendLine(" AND Month=" & month & ")")
					strSQL.AppendLine(" AND (")
				End If

				' Builds one OR group per run of consecutive entries sharing a facility code,
				' skipping entries with SisetuCode 0 or less. For example, (1,10),(1,11),(2,20)
				' yields "(施設Code=1 AND (事業区分 IN (10, 11))) OR" and then "(施設Code=2 AND (事業区分 IN
				' (20))))".
				For UBoundSISETU = 0 To UBound(KeiriInfo(UBoundKEIRI).SisetuKeiri)
					If KeiriInfo(UBoundKEIRI).SisetuKeiri(UBoundSISETU).SisetuCode > 0 And KeiriInfo(UBoundKEIRI).SisetuKeiri(UBoundSISETU).SisetuCode > 0 Then

						' A facility that reappears after another one starts a new group instead
						' of joining its earlier one; because the groups are OR'ed, the rows
						' matched are the same.
						If intNowSisetuCode <> KeiriInfo(UBoundKEIRI).SisetuKeiri(UBoundSISETU).SisetuCode Then
							If NowSisetuWhereField <> "" Then
								' Closes the IN list, the AND group and the facility group of the
								' previous run before that text is written out.
								NowSisetuWhereField = NowSisetuWhereField + "))) OR"
							End If

							' 同じ施設のデータでまとまっていなかったりするので、１つ前のwhere句をクリティカルに変換
							If NowSisetuWhereField <> "" Then strSQL.AppendLine(NowSisetuWhereField)
							NowSisetuWhereField = ""

							intNowSisetuCode = KeiriInfo(UBoundKEIRI).SisetuKeiri(UBoundSISETU).SisetuCode
							NowSisetuWhereField = "(施設Code=" & KeiriInfo(UBoundKEIRI).SisetuKeiri(UBoundSISETU).SisetuCode & " AND ("

							dbRecCnt = 0
						End If

						If dbRecCnt > 0 Then
							NowSisetuWhereField = NowSisetuWhereField & ", " & KeiriInfo(UBoundKEIRI).SisetuKeiri(UBoundSISETU).keiriCode
						Else
							NowSisetuWhereField = NowSisetuWhereField & "事業区分 IN (" & KeiriInfo(UBoundKEIRI).SisetuKeiri(UBoundSISETU).keiriCode
						End If
						dbRecCnt = dbRecCnt + 1
					End If
				Next

				' The four closing parentheses end the last group's three plus the one opened
				' after WHERE or AND. With no usable entries, a facility 0 / 区分 0 condition is
				' written instead, so the parentheses still balance.
				If NowSisetuWhereField <> "" Then
					strSQL.AppendLine(NowSisetuWhereField & "))))")
				Else
					strSQL.AppendLine("(施設Code=0  AND (事業区分=0)))")
				End If


				' Balance totals are also grouped by Year and Month, because those columns are
				' selected.
				If CheckYosanPrintType() Then
					strSQL.AppendLine("GROUP BY 固定コード;")
				Else
					strSQL.AppendLine("GROUP BY 固定コード, Year, Month;")
				End If

				Try
					URS(UBoundKEIRI) = New ADODB.Recordset
					' The recordset is client-side and read-only. Setting Optimize on 固定コード asks
					' ADO to build an index on that field for lookups by code; this is skipped for
					' PrintType 16 and 17.
					URS(UBoundKEIRI).CursorLocation = ADODB.CursorLocationEnum.adUseClient
					URS(UBoundKEIRI).Open(strSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
					If PrintType <> 16 And PrintType <> 17 Then
						URS(UBoundKEIRI).Fields("固定コード").Properties("Optimize").Value = True
					End If

				Catch ex As Exception
					' The first failing entry stops the loop, later URS slots stay Nothing, and
					' TotalKingaku is not called.
					MsgBox("印刷の処理に失敗しました。" & vbCrLf & ex.Message, MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Application.ProductName)
					fRet = False
					Exit For
				End Try
			Next
		End If

		' Runs on both the rebuild and the reuse path, as long as no query failed.
		If fRet = True Then fRet = TotalKingaku(year, month, Kaiji, KaijiGroupNo)

		SetUtiwakeKingaku = fRet
	End Function

	''' <summary>
	''' 印刷について「残高以外で印刷するかどうか」を返します。
	''' </summary>
	Private Function CheckYosanPrintType() As Boolean
		' True for PrintType 9 to 12 and 18 to 49, meaning the figures come from M_予算. For
		' example, 12 and 18 give True, while 13, 17 and 50 give False.
		If (PrintType >= 9 AndAlso PrintType < 13) OrElse _
		   (PrintType >= 18 AndAlso PrintType < 50) Then
			Return True
		End If
		Return False
	End Function

	''' <summary>
	''' 開いている印刷用のレコードセットを閉じます。
	''' </summary>
	Private Sub CloseURS()
		' Only closes the recordsets; the array and its elements stay in place until the caller
		' replaces or resizes URS. Slots that are Nothing or already closed are skipped.
		If URS Is Nothing Then Exit Sub
		For Each rs As ADODB.Recordset In URS
			If rs IsNot Nothing AndAlso rs.State <> ADODB.ObjectStateEnum.adStateClosed Then rs.Close()
		Next
	End Sub


	''' <summary>
	''' 予算の印刷に必要なデータを取得します。
	''' </summary>
	Public Function SetYosan(ByVal year As Integer, ByRef month As Integer, Optional ByVal Kaiji As Boolean = False, Optional ByVal KaijiGroupNo As Integer = -1) As Boolean
		' Fills URS(1) with prior-year figures and URS(2) with current figures, both for
		' KeiriInfo(1) only, then runs TotalKingaku. URS(0) stays Nothing after the ReDim. Errors
		' raised while opening the recordsets are not caught here.
		CloseURS()
		ReDim URS(2)
		Dim UBoundSISETU As Integer
		Dim dbRecCnt As Integer
		Dim strSQL As System.Text.StringBuilder
		Dim NowSisetuWhereField As String
		Dim intNowSisetuCode As Integer

		' 前年度データを取得する
		intNowSisetuCode = 0
		dbRecCnt = 0
		NowSisetuWhereField = ""
		strSQL = New System.Text.StringBuilder
		' With BaseInfo.repKamoku = 2, the first recordset sums budget from M_予算; otherwise it
		' sums prior-year balances from M_前年度残高. PrintType -1/1, 2 and -4/3/4 pick the _97, _98
		' and _99 difference columns, and other PrintTypes use the plain total. Neither table is
		' filtered by year.
		strSQL.AppendLine("SELECT")
		strSQL.AppendLine("  固定コード,")
		If BaseInfo.repKamoku = 2 Then	'予算
			Select Case PrintType
				Case -1, 1
					strSQL.AppendLine("  SUM(予算内部取引_97差額) AS 執行予算額の合計")
				Case 2
					strSQL.AppendLine("  SUM(予算内部取引_98差額) AS 執行予算額の合計")
				Case -4, 3, 4
					strSQL.AppendLine("  SUM(予算内部取引_99差額) AS 執行予算額の合計")
				Case Else
					strSQL.AppendLine("  SUM(執行予算額) AS 執行予算額の合計")
			End Select
			strSQL.AppendLine("FROM")
			strSQL.AppendLine("  M_予算")
		Else
			Select Case PrintType
				Case -1, 1
					strSQL.AppendLine("  SUM(前年度内部取引_97差額残高) AS 前年度残高の合計")
				Case 2
					strSQL.AppendLine("  SUM(前年度内部取引_98差額残高) AS 前年度残高の合計")
				Case -4, 3, 4
					strSQL.AppendLine("  SUM(前年度内部取引_99差額残高) AS 前年度残高の合計")
				Case Else
					strSQL.AppendLine("  SUM(前年度残高) AS 前年度残高の合計")
			End Select
			strSQL.AppendLine("FROM")
			strSQL.AppendLine("  M_前年度残高")
		End If

		'施設、科目等で絞込
		If UBound(KeiriInfo(1).SisetuKeiri) > 0 Then
			strSQL.AppendLine("WHERE")
			strSQL.AppendLine("(")
			For UBoundSISETU = 0 To UBound(KeiriInfo(1).SisetuKeiri)
				If intNowSisetuCode <> KeiriInfo(1).SisetuKeiri(UBoundSISETU).SisetuCode Then
					If UBoundSISETU > 0 Then
						NowSisetuWhereField = NowSisetuWhereField + "))) OR"
					End If
					If NowSisetuWhereField <> "" Then
						strSQL.AppendLine(NowSisetuWhereField)
					End If
					NowSisetuWhereField = ""
					intNowSisetuCode = KeiriInfo(1).SisetuKeiri(UBoundSISETU).SisetuCode
					NowSisetuWhereField = "(施設Code=" & KeiriInfo(1).SisetuKeiri(UBoundSISETU).SisetuCode & " AND ("
					dbRecCnt = 0
				End If

				If dbRecCnt > 0 Then
					NowSisetuWhereField = NowSisetuWhereField & ", " & KeiriInfo(1).SisetuKeiri(UBoundSISETU).keiriCode
				Else
					NowSisetuWhereField = NowSisetuWhereField & "事業区分 IN (" & KeiriInfo(1).SisetuKeiri(UBoundSISETU).keiriCode
				End If
				dbRecCnt = dbRecCnt + 1
			Next
			' Closes the last group and the "(" opened after WHERE.
			strSQL.AppendLine(NowSisetuWhereField & "))))")
		Else
			strSQL.AppendLine("WHERE")
			strSQL.AppendLine("(施設Code=" & KeiriInfo(1).SisetuKeiri(0).SisetuCode)
			strSQL.AppendLine(" AND 事業区分=" & KeiriInfo(1).SisetuKeiri(0).keiriCode & ")")
		End If

		strSQL.AppendLine("GROUP BY")
		strSQL.AppendLine("  固定コード")

		URS(1) = New ADODB.Recordset
		URS(1).CursorLocation = ADODB.CursorLocationEnum.adUseClient
		URS(1).Open(strSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)

		' Requests an index on 固定コード for lookups by code; here it is set for every PrintType.
		URS(1).Fields("固定コード").Properties("Optimize").Value = True

		'今年度データ取得　などなど
		intNowSisetuCode = 0
		dbRecCnt = 0
		NowSisetuWhereField = ""
		strSQL = New System.Text.StringBuilder

		'合計額を計算（予算)
		Select Case PrintType
			Case -1, 1
				'残高
				strSQL.AppendLine("SELECT")
				strSQL.AppendLine(" 固定コード,")
				strSQL.AppendLine(" SUM(式内部取引_97差額) AS 残高の合計")

			Case 2
				'残高
				strSQL.AppendLine("SELECT")
				strSQL.AppendLine(" 固定コード,")
				strSQL.AppendLine(" SUM(式内部取引_98差額) AS 残高の合計")

			Case -4, 3, 4
				'残高
				strSQL.AppendLine("SELECT")
				strSQL.AppendLine(" 固定コード,")
				strSQL.AppendLine(" SUM(式内部取引_99差額) AS 残高の合計")

			Case -5, 7, 8 'Sだけ内部取引消去
				'残高
				strSQL.AppendLine("SELECT")
				strSQL.AppendLine(" 固定コード,")
				strSQL.AppendLine(" SUM(残高) AS 残高の合計")

			Case 9 '予算
				strSQL.AppendLine("SELECT")
				strSQL.AppendLine(" 固定コード,")
				strSQL.AppendLine(" SUM(予算内部取引_97差額) AS 予算の合計")

			Case 10, 18, 21 '予算
				strSQL.AppendLine("SELECT")
				strSQL.AppendLine(" 固定コード,")
				strSQL.AppendLine(" SUM(予算内部取引_98差額) AS 予算の合計")

			Case 11, 19, 22 '予算
				strSQL.AppendLine("SELECT")
				strSQL.AppendLine(" 固定コード,")
				strSQL.AppendLine(" SUM(予算内部取引_99差額) AS 予算の合計")

			Case 12, 20, 23, 24 '予算
				strSQL.AppendLine("SELECT")
				strSQL.AppendLine(" 固定コード,")
				strSQL.AppendLine(" SUM(執行予算額) AS 予算の合計")

			Case Else
				If My.Forms.frmProgress.Visible = True Then
					My.Forms.frmProgress.Close()
				End If
				MessageBox.Show("予算の印刷に失敗しました。", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
				Return False
		End Select

		' PrintType 9 to 12 and 18 upward read M_予算 with no date filter. The remaining supported
		' types read M_残高 for the given year and month.
		If (PrintType >= 9 And PrintType < 13) Or _
		   (PrintType >= 18 AndAlso PrintType <> -5) Then
			'予算のみ印刷のとき
			strSQL.AppendLine("FROM")
			strSQL.AppendLine("  M_予算")
			strSQL.AppendLine("WHERE")
		Else
			strSQL.AppendLine("FROM")
			strSQL.AppendLine("  M_残高")
			strSQL.AppendLine("WHERE")
			strSQL.AppendLine("  (Year=" & year.ToString)
			strSQL.AppendLine("  AND Month=" & month.ToString & ")")
		End If

		'施設、科目等で絞込
		If UBound(KeiriInfo(1).SisetuKeiri) > 0 Then
			' Balance queries already carry a date condition, so the facility block is joined to
			' it with AND; budget queries start the block directly after WHERE.
			If Not CheckYosanPrintType() Then
				strSQL.AppendLine(" AND (")
			Else
				strSQL.AppendLine("(")
			End If
			For UBoundSISETU = 0 To UBound(KeiriInfo(1).SisetuKeiri)
				If intNowSisetuCode <> KeiriInfo(1).SisetuKeiri(UBoundSISETU).SisetuCode Then
					If UBoundSISETU > 0 Then
						NowSisetuWhereField = NowSisetuWhereField + "))) OR"
					End If
					If NowSisetuWhereField <> "" Then
						strSQL.AppendLine(NowSisetuWhereField)
					End If
					NowSisetuWhereField = ""
					intNowSisetuCode = KeiriInfo(1).SisetuKeiri(UBoundSISETU).SisetuCode
					NowSisetuWhereField = "(施設Code=" & KeiriInfo(1).SisetuKeiri(UBoundSISETU).SisetuCode & " AND ("
					dbRecCnt = 0
				End If

				If dbRecCnt > 0 Then
					NowSisetuWhereField = NowSisetuWhereField & ", " & KeiriInfo(1).SisetuKeiri(UBoundSISETU).keiriCode
				Else
					NowSisetuWhereField = NowSisetuWhereField & "事業区分 IN (" & KeiriInfo(1).SisetuKeiri(UBoundSISETU).keiriCode
				End If
				dbRecCnt = dbRecCnt + 1
			Next

			strSQL.AppendLine(NowSisetuWhereField & "))))")
		Else
			' The single-entry case uses the same split: the listed PrintTypes are the balance
			' ones, which need AND after the year and month condition.
			If PrintType = -1 Or PrintType = -4 Or PrintType = -5 Or (PrintType >= 1 And PrintType < 9) Or (PrintType >= 13 And PrintType < 18) Then
				strSQL.AppendLine(" AND ")
			End If
			strSQL.AppendLine("(施設Code=" & KeiriInfo(1).SisetuKeiri(0).SisetuCode)
			strSQL.AppendLine(" AND 事業区分=" & KeiriInfo(1).SisetuKeiri(0).keiriCode & ")")
		End If

		strSQL.AppendLine("GROUP BY")
		strSQL.AppendLine("  固定コード")

		URS(2) = New ADODB.Recordset
		URS(2).CursorLocation = ADODB.CursorLocationEnum.adUseClient
		URS(2).Open(strSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockReadOnly)
		URS(2).Fields("固定コード").Properties("Optimize").Value = True

		' URS(1) and URS(2) are both open when TotalKingaku runs, and its result becomes this
		' function's result.
		If TotalKingaku(year, month, Kaiji, KaijiGroupNo) = False Then Return False

		SetYosan = True
	End Function

End Module
