'データ取込み：007(社福財務)の法人集計データ作成が書き出すZ*.CSVをhojin.mdbへ取り込む
Module ModuleDataInput

	'施設一覧のファイル時刻
	Public DeleteDate() As Date

	'取込むCSVの頭文字(ファイル名は頭文字＋施設コード3桁.csv)
	Public CsvFiles() As String = {"ZI", "ZM", "ZY", "ZK", "ZZ", "ZS", "ZT", "ZU"}

	'頭文字ごとの取込み先テーブルとCSVの列順の項目名
	Private Function CsvTable(ByVal CsvFile As String, ByRef Columns() As String) As String
		' Each prefix selects the target table and the column order, and column i of a CSV row is
		' written to Columns(i); any prefix not listed, including "ZU", falls to Case Else and
		' goes to M_簡易課税収入.
		Select Case CsvFile
			Case "ZI"
				Columns = {"Code", "施設名", "経理区分Code", "経理区分名", "短縮名", "区分短縮名", "事業区分", "消費税区分", "課税区分を使う"}
				Return "M_施設情報"
			Case "ZM"
				Columns = {"固定コード", "事業区分", "前月残", "借方計", "貸方計", "残高", "Year", "Month", "内部取引_99", "内部取引_98", "内部取引_97", "内部取引_91", "式内部取引_99差額", "式内部取引_98差額", "式内部取引_97差額", "式内部取引_91差額"}
				Return "M_残高"
			Case "ZY"
				Columns = {"固定コード", "事業区分", "執行予算額", "予算内部取引_91集計", "予算内部取引_99集計", "予算内部取引_98集計", "予算内部取引_97集計", "予算内部取引_91差額", "予算内部取引_99差額", "予算内部取引_98差額", "予算内部取引_97差額"}
				Return "M_予算"
			Case "ZK"
				Columns = {"ID", "固定コード", "科目コード", "表示コード", "科目名", "印刷科目名", "種別", "経理区分", "事業区分", "印刷科目", "処理区分", "集計先コード", "収支集計先コード", "事業集計先コード", "分類コード", "使用", "改ページ", "税率", "レベル", "月次貸借対照_集計先", "月次収支_集計先", "月次事業_集計先", "基準科目", "消費税区分", "本則消費税区分", "簡易消費税区分", "就労フラグ1", "就労フラグ2"}
				Return "M_科目"
			Case "ZZ"
				Columns = {"固定コード", "事業区分", "前年度残高", "前年度内部取引_91集計", "前年度内部取引_99集計", "前年度内部取引_98集計", "前年度内部取引_97集計", "前年度内部取引_91差額残高", "前年度内部取引_99差額残高", "前年度内部取引_98差額残高", "前年度内部取引_97差額残高"}
				Return "M_前年度残高"
			Case "ZS"
				Columns = {"事業区分", "Year", "Month", "TB", "内部取引等除去", "内部取引等除去後TB", "課税", "非課税", "不課税", "課税支出に係る特定収入", "使途不特定の特定収入", "特定収入以外の収入", "課税_111", "課税_112", "課税_113", "課税_114", "課税_115", "課税_116", "課税_1101", "課税_1102", "課税_1103", "課税_1111", "課税_1112", "課税_1113", "課税_1121", "課税_1122", "課税_1123", "課税_1131", "課税_1132", "課税_1133", "課税_1141", "課税_1142", "課税_1143", "課税_1151", "課税_1152", "課税_1153", "課税_1161", "課税_1162", "課税_1163"}
				Return "M_収入分類表"
			Case "ZT"
				Columns = {"事業区分", "Year", "Month", "TB", "内部取引等除去", "内部取引等除去後TB", "課税支出以外", "A課税収入にのみ要する支出", "B非課税収入にのみ要する支出", "Cいずれにも区分できない共通支出", "課税支出合計", "課税売上に係る課税仕入_51_8", "課税売上に係る課税仕入_51_10", "課税売上に係る課税仕入_51_K8", "非課税売上に係る課税仕入_61_8", "非課税売上に係る課税仕入_61_10", "非課税売上に係る課税仕入_61_K8", "共通課税仕入_71_8", "共通課税仕入_71_10", "共通課税仕入_71_K8"}
				Return "M_支出分類表"
			Case Else
				Columns = {"事業区分", "処理年", "処理月", "固定コード", "課税1111", "課税1112", "課税1113", "課税1121", "課税1122", "課税1123", "課税1131", "課税1132", "課税1133", "課税1141", "課税1142", "課税1143", "課税1151", "課税1152", "課税1153", "課税1161", "課税1162", "課税1163"}
				Return "M_簡易課税収入"
		End Select
	End Function

	'フォルダ内のファイル名をパターン(大文字小文字を区別しない)で探す
	Public Function GetCsvFiles(ByVal Folder As String, ByVal Pattern As String) As String()
		' UCase on both sides makes the Like match ignore case; Pattern may contain Like
		' wildcards, and only the top level of Folder is searched.
		Return System.IO.Directory.GetFiles(Folder).Where(Function(f) UCase(System.IO.Path.GetFileName(f)) Like UCase(Pattern)).ToArray()
	End Function

	'条件に合う行の削除(値はパラメータで渡す)
	Private Sub DeleteRows(ByVal TableWhere As String, ByVal ParamArray Values() As Object)
		Dim cmd As New ADODB.Command
		cmd.ActiveConnection = DB
		' TableWhere holds the table plus a WHERE clause with ? placeholders, which are bound by
		' position to Values.
		cmd.CommandText = "DELETE FROM " & TableWhere
		For Each Value As Object In Values
			' Every value is bound as adInteger, so each placeholder must compare against an
			' integer column.
			cmd.Parameters.Append(cmd.CreateParameter("", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, 0, Value))
		Next Value
		cmd.Execute()
	End Sub

	'CSVファイル1本の取込み(0=正常)
	Public Function AddCSV(ByVal FileName As String) As Integer
		Dim Columns() As String = Nothing
		'フォルダ名の後ろ(区切りは\と/のどちらも)がファイル名
		Dim Pos As Integer = Math.Max(InStrRev(FileName, "\"), InStrRev(FileName, "/"))
		Dim CsvFile As String = UCase(Mid(FileName, Pos + 1, 2))
		Dim TableName As String = CsvTable(CsvFile, Columns)
		Dim SisetuCode As Integer = Val(Mid(FileName, Pos + 3, 3))
		Dim cnRecordset As ADODB.Recordset
		Dim i As Integer

		'作成されていないファイルは取込むデータなし
		Dim Found() As String = GetCsvFiles(Left(FileName, Pos), Mid(FileName, Pos + 1))
		If Found.Length = 0 Then Return 0
		FileName = Found(0)

		Try
			cnRecordset = New ADODB.Recordset
			' WHERE 1 = 0 returns no rows and opens an empty, updatable recordset used only for
			' AddNew.
			cnRecordset.Open("SELECT * FROM " & TableName & " WHERE 1 = 0", DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)
			Try
				Using Csv As New Microsoft.VisualBasic.FileIO.TextFieldParser(FileName, System.Text.Encoding.GetEncoding("Shift_Jis"))
					Csv.TextFieldType = FileIO.FieldType.Delimited
					Csv.SetDelimiters(",")
					While Not Csv.EndOfData
						Dim currentRow As String() = Csv.ReadFields()
						'ヘッダ行(先頭が数値でない行)は読み飛ばす
						If IsNumeric(currentRow(0)) Then
							'科目は法人共通：同じ科目を置き換える
							If CsvFile = "ZK" Then
								' Existing M_科目 rows with the same 固定コード (field 1) and 事業区分 (field
								' 8) are deleted first, so a re-import replaces the account
								' instead of duplicating it.
								DeleteRows("M_科目 WHERE 固定コード = ? AND 事業区分 = ?", Val(currentRow(1)), Val(currentRow(8)))
							End If
							cnRecordset.AddNew()
							' ZI and ZK rows are not tied to a facility; every other table gets
							' 施設Code from the file name.
							If CsvFile <> "ZI" And CsvFile <> "ZK" Then
								cnRecordset.Fields("施設Code").Value = SisetuCode
							End If
							' Math.Min skips extra fields in a long row and leaves trailing
							' columns unset for a short row.
							For i = 0 To Math.Min(currentRow.Length, Columns.Length) - 1
								' Empty or whitespace-only fields are stored as Null.
								cnRecordset.Fields(Columns(i)).Value = IIf(Trim(currentRow(i)) = "", DBNull.Value, currentRow(i))
							Next i
							cnRecordset.Update()
						End If
					End While
				End Using
			Finally
				' Finally closes the recordset even when parsing or Update throws; the outer Catch
				' then returns -1, and rows already updated stay in the table.
				cnRecordset.Close()
			End Try
			AddCSV = 0
		Catch ex As Exception
			AddCSV = -1
		End Try
	End Function

	'取込み済みデータの全クリア(0=正常)
	Public Function AllClearData() As Integer
		Dim Columns() As String = Nothing
		Dim CsvFile As String
		Try
			For Each CsvFile In CsvFiles
				' The first error stops the loop, so tables earlier in CsvFiles stay cleared when
				' -1 is returned.
				DB.Execute("DELETE FROM " & CsvTable(CsvFile, Columns))
			Next CsvFile
			AllClearData = 0
		Catch ex As Exception
			AllClearData = -1
		End Try
	End Function

	'施設単位のデータクリア(科目は法人共通なので残す)
	Public Function CodeClearData(ByVal SisetuCode As Integer) As Integer
		Dim Columns() As String = Nothing
		Dim CsvFile As String
		Try
			For Each CsvFile In CsvFiles
				' M_施設情報 is keyed by Code rather than 施設Code; M_科目 is skipped because accounts are
				' shared across facilities.
				If CsvFile = "ZI" Then
					DeleteRows("M_施設情報 WHERE Code = ?", SisetuCode)
				ElseIf CsvFile <> "ZK" Then
					DeleteRows(CsvTable(CsvFile, Columns) & " WHERE 施設Code = ?", SisetuCode)
				End If
			Next CsvFile
			CodeClearData = 0
		Catch ex As Exception
			CodeClearData = -1
		End Try
	End Function

End Module
