Partial Module ModuleCsv
    ''' <summary>
    ''' Rebuilds RPT_収入分類表 and RPT_支出分類表 from closed-month balances plus each unit's open month,
    ''' then writes each table to its CSV. Returns 0 only after the expenditure CSV is complete,
    ''' otherwise -1. Exceptions raised before the CSV stage are not caught here and reach the
    ''' caller.
    ''' </summary>
    Public Function BuildCSV_Tax(ByRef Keiri() As Integer, ByRef CSV_Name1 As String, ByRef CSV_Name2 As String, ByRef TempFolder As String, _
                            ByRef SelectTax As Integer, ByRef KazeiUser As Integer, ByVal ProgressBar1 As ProgressBar) As Integer
        'CSV生成 収入分類表＋支出分類表 (新税率対応)

        Dim FileNo As Integer

        Dim tmpflag(5), tmpflag2(5) As Boolean


        '戻り値定義
        '0=OK、-1=中断
        BuildCSV_Tax = -1

        ' i indexes Keiri. Year and Month hold the open period found for the current unit, and
        ' both per-unit copies for that unit read them.
        Dim i As Integer
        Dim Year As Integer
        Dim Month As Integer
        ' rc holds query results that are only read. rcy is used first for the open-month lookup
        ' and then as the writable target for AddNew.
        Dim rc As ADODB.Recordset
        Dim rcy As ADODB.Recordset
        ' sb is replaced by a new StringBuilder before each statement below, because AppendLine
        ' only adds text; a builder that is not replaced would send the previous SQL in front of
        ' the next statement.
        Dim sb As New System.Text.StringBuilder

        ' Both report tables are emptied first so each run rebuilds them. The closed-month inserts
        ' and the per-unit appends below assume they start empty.
        sb.AppendLine("DELETE * FROM RPT_収入分類表")
        ' Execute runs the DELETE directly, with no recordset. If a later step throws, the table
        ' keeps only the rows inserted before the failure.
        DB.Execute(sb.ToString)

        ' Without this new builder, the income DELETE would run a second time ahead of the
        ' expenditure DELETE.
        sb = New System.Text.StringBuilder
        sb.AppendLine("DELETE * FROM RPT_支出分類表")
        DB.Execute(sb.ToString)

        ' One INSERT ... SELECT produces the income rows for every closed month, so the database
        ' does all of that summing. Only the open month is built row by row in the loop further
        ' down.
        sb = New System.Text.StringBuilder
        ' INSERT ... SELECT without a column list fills columns by position, so this select list
        ' must stay in the exact column order of RPT_収入分類表.
        sb.AppendLine("INSERT INTO RPT_収入分類表 ")
        sb.AppendLine("SELECT")
        ' 事業区分, Year and Month are the first three columns and are also the GROUP BY key, so each
        ' output row is one unit in one period.
        sb.AppendLine("  M_科目.事業区分,")
        sb.AppendLine("  H_残高.Year,")
        sb.AppendLine("  H_残高.Month,")
        ' Each balance row's net is multiplied by its account's 処理区分. With 処理区分 = -1, 借方累計 100 and
        ' 貸方累計 500, the row adds 400.
        sb.AppendLine("  SUM(M_科目.処理区分 * IIF(ISNULL(H_残高.借方累計) = TRUE, 0, H_残高.借方累計) - M_科目.処理区分 * IIF(ISNULL(H_残高.貸方累計) = TRUE, 0 ,H_残高.貸方累計)) AS TB,")
        ' 内部取引等除去 adds the four internal-transaction columns without the 処理区分 factor, so these
        ' amounts are taken as stored whatever the account's sign. Example: 99 = 100, 98 = 30, 97
        ' = 0 and 91 = 20 give 150.
        sb.AppendLine("  SUM(")
        ' Every column is wrapped in ISNULL before the arithmetic, because one NULL operand turns
        ' the whole sum NULL. The set of 内部取引 codes (99, 98, 97, 91) must be identical in all four
        ' queries.
        sb.AppendLine("    IIF(ISNULL(H_残高.内部取引_99) = TRUE, 0, H_残高.内部取引_99)")
        sb.AppendLine("    + IIF(ISNULL(H_残高.内部取引_98) = TRUE, 0, H_残高.内部取引_98)")
        'ADD 資金移動を追加
        sb.AppendLine("    + IIF(ISNULL(H_残高.内部取引_97) = TRUE, 0, H_残高.内部取引_97)")
        'ADD
        sb.AppendLine("    + IIF(ISNULL(H_残高.内部取引_91) = TRUE, 0, H_残高.内部取引_91)")
        sb.AppendLine("  ) AS 内部取引等除去,")
        sb.AppendLine("  SUM(")
        sb.AppendLine("    (M_科目.処理区分 * IIF(ISNULL(H_残高.借方累計) = TRUE, 0, H_残高.借方累計))")
        sb.AppendLine("    - (M_科目.処理区分 * IIF(ISNULL(H_残高.貸方累計) = TRUE, 0, H_残高.貸方累計))")
        sb.AppendLine("    - IIF(ISNULL(H_残高.内部取引_99) = TRUE, 0, H_残高.内部取引_99)")
        sb.AppendLine("    - IIF(ISNULL(H_残高.内部取引_98) = TRUE, 0, H_残高.内部取引_98)")
        'ADD 資金移動を追加
        sb.AppendLine("    - IIF(ISNULL(H_残高.内部取引_97) = TRUE, 0, H_残高.内部取引_97)")
        'ADD
        sb.AppendLine("    - IIF(ISNULL(H_残高.内部取引_91) = TRUE, 0, H_残高.内部取引_91)")
        ' Equals TB minus 内部取引等除去 for each group. Example: TB 1000 with 150 removed gives 850. The
        ' open-month rows keep the same identity when they are written in code.
        sb.AppendLine("  ) AS 内部取引等除去後TB,")

        ' 課税 and 非課税 are plain sums of 課税売上_11 and 非課税売上_31. Unlike TB, they carry no 処理区分 factor.
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税売上_11) = TRUE, 0, H_残高.課税売上_11)) AS 課税,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.非課税売上_31) = TRUE, 0, H_残高.非課税売上_31)) AS 非課税,")

        '990からそれぞれ課税、非課税、不課税に入っていた場合の個約処理 2019-08-01
        If SelectedTaxCode = 2 Then
            ' SelectedTaxCode is not declared in this function and is not the SelectTax argument.
            ' Both branches yield exactly one column named 不課税, so the positional column order of
            ' the table stays the same either way.
            sb.AppendLine("  SUM(IIF(ISNULL(H_残高.不課税_05), 0, H_残高.不課税_05)) AS 不課税,")
        Else
            '990からそれぞれ課税、非課税、不課税に入っていた場合の個約処理
            sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税支出に係る特定収入_01) = TRUE, 0, H_残高.課税支出に係る特定収入_01)" & _
                             " + IIF(ISNULL(H_残高.使金不特定の特定収入_02) = TRUE, 0, H_残高.使金不特定の特定収入_02)" & _
                             " + IIF(ISNULL(H_残高.特定収入以外の収入_03) = TRUE, 0, H_残高.特定収入以外の収入_03)" & _
                             ") AS 不課税,")
        End If

        ' These three columns are also written on their own. In the non-2 branch the same amounts
        ' therefore appear both inside 不課税 and separately. Example: 01 = 40, 02 = 60 and 03 = 0
        ' give 不課税 100 and the three columns 40, 60 and 0.
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税支出に係る特定収入_01) = TRUE, 0, H_残高.課税支出に係る特定収入_01)) AS 課税支出に係る特定収入,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.使金不特定の特定収入_02) = TRUE, 0, H_残高.使金不特定の特定収入_02)) AS 使途不特定の特定収入,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.特定収入以外の収入_03) = TRUE, 0, H_残高.特定収入以外の収入_03)) AS 特定収入以外の収入,")

        ' The twenty-seven 課税_ columns are separate sums. The open-month loop writes them by name,
        ' while this INSERT fills them by position, so each alias must match the table column that
        ' sits at the same position.
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_111) = TRUE, 0, H_残高.課税収入_111)) AS 課税_111,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_112) = TRUE, 0, H_残高.課税収入_112)) AS 課税_112,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_113) = TRUE, 0, H_残高.課税収入_113)) AS 課税_113,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_114) = TRUE, 0, H_残高.課税収入_114)) AS 課税_114,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_115) = TRUE, 0, H_残高.課税収入_115)) AS 課税_115,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_116) = TRUE, 0, H_残高.課税収入_116)) AS 課税_116,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1101) = TRUE, 0, H_残高.課税収入_1101)) AS 課税_1101,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1102) = TRUE, 0, H_残高.課税収入_1102)) AS 課税_1102,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1103) = TRUE, 0, H_残高.課税収入_1103)) AS 課税_1103,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1111) = TRUE, 0, H_残高.課税収入_1111)) AS 課税_1111,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1112) = TRUE, 0, H_残高.課税収入_1112)) AS 課税_1112,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1113) = TRUE, 0, H_残高.課税収入_1113)) AS 課税_1113,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1121) = TRUE, 0, H_残高.課税収入_1121)) AS 課税_1121,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1122) = TRUE, 0, H_残高.課税収入_1122)) AS 課税_1122,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1123) = TRUE, 0, H_残高.課税収入_1123)) AS 課税_1123,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1131) = TRUE, 0, H_残高.課税収入_1131)) AS 課税_1131,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1132) = TRUE, 0, H_残高.課税収入_1132)) AS 課税_1132,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1133) = TRUE, 0, H_残高.課税収入_1133)) AS 課税_1133,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1141) = TRUE, 0, H_残高.課税収入_1141)) AS 課税_1141,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1142) = TRUE, 0, H_残高.課税収入_1142)) AS 課税_1142,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1143) = TRUE, 0, H_残高.課税収入_1143)) AS 課税_1143,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1151) = TRUE, 0, H_残高.課税収入_1151)) AS 課税_1151,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1152) = TRUE, 0, H_残高.課税収入_1152)) AS 課税_1152,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1153) = TRUE, 0, H_残高.課税収入_1153)) AS 課税_1153,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1161) = TRUE, 0, H_残高.課税収入_1161)) AS 課税_1161,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1162) = TRUE, 0, H_残高.課税収入_1162)) AS 課税_1162,")
        ' This is the last item before FROM and has no trailing comma. A column added after it
        ' needs a comma here and a matching column at the same position in RPT_収入分類表.
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1163) = TRUE, 0, H_残高.課税収入_1163)) AS 課税_1163")
        sb.AppendLine("FROM")
        ' The INNER JOIN drops balance rows that have no account with the same 事業区分 and 固定コード.
        sb.AppendLine("  M_科目 INNER JOIN H_残高 ON (M_科目.事業区分 = H_残高.事業区分) AND (M_科目.固定コード = H_残高.固定コード)")
        sb.AppendLine("WHERE")
        ' Accounts with 集計先 1, 3 or 5 feed the income table; 2, 4 and 6 feed the expenditure
        ' table.
        sb.AppendLine("  M_科目.月次収支_集計先 = 1")
        ' No parentheses are needed because this WHERE holds only OR terms. The per-unit queries
        ' add an AND and therefore wrap these terms.
        sb.AppendLine("  OR M_科目.月次収支_集計先 = 3")
        sb.AppendLine("  OR M_科目.月次収支_集計先 = 5")
        ' One row per unit per Year/Month found in H_残高. This covers all units, not only those in
        ' Keiri.
        sb.AppendLine("GROUP BY")
        sb.AppendLine("  M_科目.事業区分,")
        sb.AppendLine("  H_残高.Year,")
        ' Year and Month come from H_残高, so only periods that have balance rows appear. A unit
        ' with no H_残高 rows for a month gets no closed-month row for it.
        sb.AppendLine("  H_残高.Month")

        ' This appends to the income table, which is now empty. A failure here, for example a
        ' select list that no longer lines up with the table's columns, propagates out of the
        ' function.
        DB.Execute(sb.ToString)

        'ADD 2019－07－10 8％軽減税率追加
        'ADD 2019－09－17 10％消費税率追加　ちょっとしたミスをしました。
        sb = New System.Text.StringBuilder
        ' Columns are filled by position as on the income side, so this select list must follow
        ' the column order of RPT_支出分類表.
        sb.AppendLine("INSERT INTO RPT_支出分類表 ")
        sb.AppendLine("SELECT")
        sb.AppendLine("  M_科目.事業区分,")
        sb.AppendLine("  H_残高.Year,")
        sb.AppendLine("  H_残高.Month,")
        ' The sign of each contribution comes only from the account's 処理区分. With 処理区分 = 1, 借方累計
        ' 500 and 貸方累計 100, the row adds 400.
        sb.AppendLine("  SUM(M_科目.処理区分 * IIF(ISNULL(H_残高.借方累計) = TRUE, 0, H_残高.借方累計) - M_科目.処理区分 * IIF(ISNULL(H_残高.貸方累計) = TRUE, 0, H_残高.貸方累計)) AS TB,")
        sb.AppendLine("  SUM(")
        sb.AppendLine("    IIF(ISNULL(H_残高.内部取引_99) = TRUE, 0, H_残高.内部取引_99)")
        sb.AppendLine("    + IIF(ISNULL(H_残高.内部取引_98) = TRUE, 0, H_残高.内部取引_98)")
        'ADD 資金移動を追加
        sb.AppendLine("    + IIF(ISNULL(H_残高.内部取引_97) = TRUE, 0, H_残高.内部取引_97)")
        sb.AppendLine("    + IIF(ISNULL(H_残高.内部取引_91) = TRUE, 0, H_残高.内部取引_91)")
        sb.AppendLine("  ) AS 内部取引等除去,")
        sb.AppendLine("  SUM(")
        sb.AppendLine("    (M_科目.処理区分 * IIF(ISNULL(H_残高.借方累計) = TRUE, 0, H_残高.借方累計))")
        sb.AppendLine("    - (M_科目.処理区分 * IIF(ISNULL(H_残高.貸方累計) = TRUE, 0, H_残高.貸方累計))")
        sb.AppendLine("    - IIF(ISNULL(H_残高.内部取引_99) = TRUE, 0, H_残高.内部取引_99)")
        sb.AppendLine("    - IIF(ISNULL(H_残高.内部取引_98) = TRUE, 0, H_残高.内部取引_98)")
        'ADD 資金移動を追加
        sb.AppendLine("    - IIF(ISNULL(H_残高.内部取引_97) = TRUE, 0, H_残高.内部取引_97)")
        sb.AppendLine("    - IIF(ISNULL(H_残高.内部取引_91) = TRUE, 0, H_残高.内部取引_91)")
        sb.AppendLine("  ) AS 内部取引等除去後TB,")
        ' 課税支出合計 is 51 + 61 + 71 per row. Example: 100 + 50 + 30 = 180.
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税支出外_81) = TRUE, 0, H_残高.課税支出外_81)) AS 課税支出以外,")
        ' A, B and C carry the 51, 61 and 71 amounts under report names. The CSV header and the
        ' per-unit loop use these aliases, not the H_残高 column names.
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税売上に係る課税仕入_51) = TRUE, 0, H_残高.課税売上に係る課税仕入_51)) AS A課税収入にのみ要する支出,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.非課税売上に係る課税仕入_61) = TRUE, 0, H_残高.非課税売上に係る課税仕入_61)) AS B非課税収入にのみ要する支出,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.共通課税仕入_71) = TRUE, 0, H_残高.共通課税仕入_71)) AS Cいずれにも区分できない共通支出,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税売上に係る課税仕入_51) = TRUE, 0, H_残高.課税売上に係る課税仕入_51)" & _
                        " + IIF(ISNULL(H_残高.非課税売上に係る課税仕入_61) = TRUE, 0, H_残高.非課税売上に係る課税仕入_61)" & _
                        " + IIF(ISNULL(H_残高.共通課税仕入_71) = TRUE, 0, H_残高.共通課税仕入_71)) AS 課税支出合計,")
        ' The rate-split columns are carried separately and are not added into 課税支出合計.
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税売上に係る課税仕入_51_8) = TRUE, 0, H_残高.課税売上に係る課税仕入_51_8)) AS 課税売上に係る課税仕入_51_8,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税売上に係る課税仕入_51_10) = TRUE, 0, H_残高.課税売上に係る課税仕入_51_10)) AS 課税売上に係る課税仕入_51_10,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.課税売上に係る課税仕入_51_K8) = TRUE, 0, H_残高.課税売上に係る課税仕入_51_K8)) AS 課税売上に係る課税仕入_51_K8,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.非課税売上に係る課税仕入_61_8) = TRUE, 0, H_残高.非課税売上に係る課税仕入_61_8)) AS 非課税売上に係る課税仕入_61_8,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.非課税売上に係る課税仕入_61_10) = TRUE, 0, H_残高.非課税売上に係る課税仕入_61_10)) AS 非課税売上に係る課税仕入_61_10,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.非課税売上に係る課税仕入_61_K8) = TRUE, 0, H_残高.非課税売上に係る課税仕入_61_K8)) AS 非課税売上に係る課税仕入_61_K8,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.共通課税仕入_71_8) = TRUE, 0, H_残高.共通課税仕入_71_8)) AS 共通課税仕入_71_8,")
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.共通課税仕入_71_10) = TRUE, 0, H_残高.共通課税仕入_71_10)) AS 共通課税仕入_71_10,")
        ' This is the last select item and has no trailing comma. A new column added after it also
        ' needs a comma here.
        sb.AppendLine("  SUM(IIF(ISNULL(H_残高.共通課税仕入_71_K8) = TRUE, 0, H_残高.共通課税仕入_71_K8)) AS 共通課税仕入_71_K8")
        sb.AppendLine("FROM")
        ' This is the same join as the income query, so balance rows whose account is not found
        ' are dropped here too.
        sb.AppendLine("  M_科目 INNER JOIN H_残高 ON (M_科目.事業区分 = H_残高.事業区分) AND (M_科目.固定コード = H_残高.固定コード)")
        sb.AppendLine("WHERE")
        ' This WHERE is made only of OR terms, so no parentheses are needed. 集計先 values other than
        ' 1 to 6 reach neither report table.
        sb.AppendLine("  M_科目.月次収支_集計先 = 2 OR M_科目.月次収支_集計先 = 4 OR M_科目.月次収支_集計先 = 6")
        sb.AppendLine("GROUP BY")
        sb.AppendLine("  M_科目.事業区分,")
        sb.AppendLine("  H_残高.Year,")
        sb.AppendLine("  H_残高.Month")

        ' After this statement both tables hold only closed-month rows. The loop below appends at
        ' most one income row and one expenditure row per element of Keiri. An empty array runs no
        ' iterations, and a unit listed twice has its open-month rows appended twice.
        DB.Execute(sb.ToString)

        'テーブル追加
        'START FOR I begin
        For i = LBound(Keiri) To UBound(Keiri)

            ' Reset for every unit, so a unit with no open month never reuses the previous unit's
            ' period.
            Year = -1
            Month = -1

            'まず年月を取得、該当年月がある時のみ抽出、年月からは借り入れは除外して抽出する
            sb = New System.Text.StringBuilder
            ' This lookup alone decides whether the unit gets an open-month row. The per-unit sum
            ' queries below never read M_月次締.
            sb.AppendLine("SELECT")
            sb.AppendLine("  M_月次締.Year,")
            sb.AppendLine("  M_月次締.Month")
            sb.AppendLine("FROM")
            sb.AppendLine("  M_月次締")
            sb.AppendLine("WHERE")
            ' Takes a month whose 処理フラグ is False for this unit. The query has no ORDER BY, so if
            ' several rows match, whichever the provider returns first is used.
            sb.AppendLine("  M_月次締.処理フラグ = False")
            ' Keiri is an Integer array, so the concatenated text is always a plain number in the
            ' SQL.
            sb.AppendLine("  AND M_月次締.事業区分 = " & Keiri(i))

            rcy = New ADODB.Recordset

            ' Forward-only and read-only is enough because at most the first row is read.
            rcy.Open(sb.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Try
                If rcy.EOF = False Then
                    ' CInt throws on a NULL Year or Month. In that case the Finally still closes
                    ' rcy, and the exception reaches the caller.
                    Year = CInt(rcy.Fields("Year").Value)
                    Month = CInt(rcy.Fields("Month").Value)
                End If
            Finally
                ' Closed in Finally so the recordset is released before rcy is reassigned for the
                ' next query.
                rcy.Close()
            End Try

            '該当年月がある場合
            'START YEARVALUE BEGIN
            If Year > 0 Then

                ' Reached only when an open month was found; other units get only the closed-month
                ' rows.
                sb = New System.Text.StringBuilder
                ' Only Year is tested. A found row with Year 0 or less is handled like a unit with
                ' no open month, and Month is never checked.
                sb.AppendLine("SELECT")
                ' 施設事業区分 is the name the copy loop reads. Because the query groups on it while
                ' filtering to one unit, it equals Keiri(i).
                sb.AppendLine("  M_科目.事業区分 As 施設事業区分,")
                ' TB1 is the stored balance. The open month's debits and credits from T_集計 are
                ' applied in code when the row is written.
                sb.AppendLine("  SUM(M_科目金額.残高) AS TB1,")
                ' SUM skips NULLs, but when every joined T_集計 value is NULL the sum itself is
                ' NULL, which is why the loop wraps TB1, TB借方計 and TB貸方計 in IsDBNull. The sums
                ' assume at most one T_集計 row per 事業区分 and 固定コード. With two matches, the account's
                ' 残高 and its M_科目金額 amounts are counted twice.
                sb.AppendLine("  SUM(T_集計.借方計) AS TB借方計,")
                sb.AppendLine("  SUM(T_集計.貸方計) AS TB貸方計,")
                ' Each 内部取引 amount is taken from both T_集計 and M_科目金額 and added together.
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.内部取引_99), 0, T_集計.内部取引_99) + IIF(ISNULL(M_科目金額.内部取引_99), 0, M_科目金額.内部取引_99)")
                sb.AppendLine("    + IIF(ISNULL(T_集計.内部取引_98), 0, T_集計.内部取引_98) + IIF(ISNULL(M_科目金額.内部取引_98), 0, M_科目金額.内部取引_98)")
                'ADD 資金移動を追加
                sb.AppendLine("    + IIF(ISNULL(T_集計.内部取引_97), 0, T_集計.内部取引_97) + IIF(ISNULL(M_科目金額.内部取引_97), 0, M_科目金額.内部取引_97)")
                sb.AppendLine("    + IIF(ISNULL(T_集計.内部取引_91), 0, T_集計.内部取引_91) + IIF(ISNULL(M_科目金額.内部取引_91), 0, M_科目金額.内部取引_91)")
                sb.AppendLine("  ) AS 内部取引等除去,")

                ' Each tax column is the month's T_集計 amount plus the stored M_科目金額 amount, with
                ' NULL on either side counted as 0.
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税売上_11), 0, T_集計.課税売上_11) + IIF(ISNULL(M_科目金額.課税売上_11), 0, M_科目金額.課税売上_11)) AS 課税,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.非課税売上_31), 0, T_集計.非課税売上_31) + IIF(ISNULL(M_科目金額.非課税売上_31), 0, M_科目金額.非課税売上_31)) AS 非課税,")

                '収入分類表1
                '990からそれぞれ課税、非課税、不課税に入っていた場合の個約処理 2019-08-01
                '990からそれぞれ課税、非課税、不課税に入っていた場合の個約処理
                '「不課税」?かを判定
                If SelectedTaxCode = 2 Then
                    ' In the SelectedTaxCode = 2 branch, the loop copies this column as it is.
                    sb.AppendLine("  SUM(IIF(ISNULL(T_集計.不課税_05), 0, T_集計.不課税_05) + IIF(ISNULL(M_科目金額.不課税_05), 0, M_科目金額.不課税_05)) AS 不課税,")
                Else
                    ' In this branch the query's 不課税 holds only the 01 amount. The loop does not
                    ' read it in this case; it sums the three specific-income columns instead.
                    sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税支出に係る特定収入_01), 0, T_集計.課税支出に係る特定収入_01) + IIF(ISNULL(M_科目金額.課税支出に係る特定収入_01), 0, M_科目金額.課税支出に係る特定収入_01)) AS 不課税,")
                End If

                ' The loop reads these three aliases for their own fields and, in the non-2
                ' branch, for its 不課税 sum. Renaming one breaks both reads.
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税支出に係る特定収入_01), 0, T_集計.課税支出に係る特定収入_01) + IIF(ISNULL(M_科目金額.課税支出に係る特定収入_01), 0, M_科目金額.課税支出に係る特定収入_01)) AS 課税支出に係る特定収入,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.使金不特定の特定収入_02), 0, T_集計.使金不特定の特定収入_02) + IIF(ISNULL(M_科目金額.使金不特定の特定収入_02), 0, M_科目金額.使金不特定の特定収入_02)) AS 使途不特定の特定収入,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.特定収入以外の収入_03), 0, T_集計.特定収入以外の収入_03) + IIF(ISNULL(M_科目金額.特定収入以外の収入_03), 0, M_科目金額.特定収入以外の収入_03)) AS 特定収入以外の収入,")

                ' Each 課税_ alias must match the name read in the copy loop. A mismatch makes the
                ' Fields lookup inside the loop throw.
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税収入_111), 0, T_集計.課税収入_111) + IIF(ISNULL(M_科目金額.課税収入_111), 0, M_科目金額.課税収入_111)) AS 課税_111,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税収入_112), 0, T_集計.課税収入_112) + IIF(ISNULL(M_科目金額.課税収入_112), 0, M_科目金額.課税収入_112)) AS 課税_112,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税収入_113), 0, T_集計.課税収入_113) + IIF(ISNULL(M_科目金額.課税収入_113), 0, M_科目金額.課税収入_113)) AS 課税_113,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税収入_114), 0, T_集計.課税収入_114) + IIF(ISNULL(M_科目金額.課税収入_114), 0, M_科目金額.課税収入_114)) AS 課税_114,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税収入_115), 0, T_集計.課税収入_115) + IIF(ISNULL(M_科目金額.課税収入_115), 0, M_科目金額.課税収入_115)) AS 課税_115,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税収入_116), 0, T_集計.課税収入_116) + IIF(ISNULL(M_科目金額.課税収入_116), 0, M_科目金額.課税収入_116)) AS 課税_116,")


                ' ISNULL(x) = TRUE on the T_集計 side and the bare ISNULL(x) on the M_科目金額 side give
                ' the same test.
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税収入_1101) = TRUE, 0, T_集計.課税収入_1101) + IIF(ISNULL(M_科目金額.課税収入_1101), 0, M_科目金額.課税収入_1101)) AS 課税_1101,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税収入_1102) = TRUE, 0, T_集計.課税収入_1102) + IIF(ISNULL(M_科目金額.課税収入_1102), 0, M_科目金額.課税収入_1102)) AS 課税_1102,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税収入_1103) = TRUE, 0, T_集計.課税収入_1103) + IIF(ISNULL(M_科目金額.課税収入_1103), 0, M_科目金額.課税収入_1103)) AS 課税_1103,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税収入_1111) = TRUE, 0, T_集計.課税収入_1111) + IIF(ISNULL(M_科目金額.課税収入_1111), 0, M_科目金額.課税収入_1111)) AS 課税_1111,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税収入_1112) = TRUE, 0, T_集計.課税収入_1112) + IIF(ISNULL(M_科目金額.課税収入_1112), 0, M_科目金額.課税収入_1112)) AS 課税_1112,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税収入_1113) = TRUE, 0, T_集計.課税収入_1113) + IIF(ISNULL(M_科目金額.課税収入_1113), 0, M_科目金額.課税収入_1113)) AS 課税_1113,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税収入_1121) = TRUE, 0, T_集計.課税収入_1121) + IIF(ISNULL(M_科目金額.課税収入_1121), 0, M_科目金額.課税収入_1121)) AS 課税_1121,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税収入_1122) = TRUE, 0, T_集計.課税収入_1122) + IIF(ISNULL(M_科目金額.課税収入_1122), 0, M_科目金額.課税収入_1122)) AS 課税_1122,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税収入_1123) = TRUE, 0, T_集計.課税収入_1123) + IIF(ISNULL(M_科目金額.課税収入_1123), 0, M_科目金額.課税収入_1123)) AS 課税_1123,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税収入_1131) = TRUE, 0, T_集計.課税収入_1131) + IIF(ISNULL(M_科目金額.課税収入_1131), 0, M_科目金額.課税収入_1131)) AS 課税_1131,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税収入_1132) = TRUE, 0, T_集計.課税収入_1132) + IIF(ISNULL(M_科目金額.課税収入_1132), 0, M_科目金額.課税収入_1132)) AS 課税_1132,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税収入_1133) = TRUE, 0, T_集計.課税収入_1133) + IIF(ISNULL(M_科目金額.課税収入_1133), 0, M_科目金額.課税収入_1133)) AS 課税_1133,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税収入_1141) = TRUE, 0, T_集計.課税収入_1141) + IIF(ISNULL(M_科目金額.課税収入_1141), 0, M_科目金額.課税収入_1141)) AS 課税_1141,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税収入_1142) = TRUE, 0, T_集計.課税収入_1142) + IIF(ISNULL(M_科目金額.課税収入_1142), 0, M_科目金額.課税収入_1142)) AS 課税_1142,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税収入_1143) = TRUE, 0, T_集計.課税収入_1143) + IIF(ISNULL(M_科目金額.課税収入_1143), 0, M_科目金額.課税収入_1143)) AS 課税_1143,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税収入_1151) = TRUE, 0, T_集計.課税収入_1151) + IIF(ISNULL(M_科目金額.課税収入_1151), 0, M_科目金額.課税収入_1151)) AS 課税_1151,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税収入_1152) = TRUE, 0, T_集計.課税収入_1152) + IIF(ISNULL(M_科目金額.課税収入_1152), 0, M_科目金額.課税収入_1152)) AS 課税_1152,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税収入_1153) = TRUE, 0, T_集計.課税収入_1153) + IIF(ISNULL(M_科目金額.課税収入_1153), 0, M_科目金額.課税収入_1153)) AS 課税_1153,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税収入_1161) = TRUE, 0, T_集計.課税収入_1161) + IIF(ISNULL(M_科目金額.課税収入_1161), 0, M_科目金額.課税収入_1161)) AS 課税_1161,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税収入_1162) = TRUE, 0, T_集計.課税収入_1162) + IIF(ISNULL(M_科目金額.課税収入_1162), 0, M_科目金額.課税収入_1162)) AS 課税_1162,")
                ' This is the last select item and has no trailing comma.
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税収入_1163) = TRUE, 0, T_集計.課税収入_1163) + IIF(ISNULL(M_科目金額.課税収入_1163), 0, M_科目金額.課税収入_1163)) AS 課税_1163")
                sb.AppendLine("FROM")
                sb.AppendLine("  M_科目")
                sb.AppendLine("  INNER JOIN (M_科目金額")
                ' LEFT JOIN keeps accounts that have no T_集計 rows; their T_集計 fields are NULL,
                ' hence the ISNULL wrappers. The nested parentheses are the form Jet needs when
                ' joining three tables.
                sb.AppendLine("  LEFT JOIN T_集計 ON (M_科目金額.事業区分 = T_集計.事業区分)")
                ' T_集計 is matched to M_科目金額 on both 事業区分 and 固定コード, and M_科目 to M_科目金額 on the same
                ' pair. Matching on 固定コード alone would mix the amounts of different units.
                sb.AppendLine("  AND (M_科目金額.固定コード = T_集計.固定コード)) ON (M_科目.固定コード = M_科目金額.固定コード)")
                sb.AppendLine("  AND (M_科目.事業区分 = M_科目金額.事業区分)")
                sb.AppendLine("WHERE")
                ' The parentheses around the OR group are required: without them AND binds
                ' tighter, and accounts of every unit with 集計先 1 or 3 would be summed into this
                ' unit's row.
                sb.AppendLine("  (M_科目.月次収支_集計先 = 1")
                'ADD. 
                sb.AppendLine("  OR M_科目.月次収支_集計先 = 3")
                sb.AppendLine("  OR M_科目.月次収支_集計先 = 5)")
                'ADD
                sb.AppendLine("  AND M_科目.事業区分=" + Keiri(i).ToString())

                ' Grouping on 事業区分 while filtering to one unit yields at most one row.
                sb.AppendLine("GROUP BY")
                ' The trailing semicolon closes the statement, so nothing may be appended after
                ' it.
                sb.AppendLine("  M_科目.事業区分;")



                ' rc is opened only after the open month is known. The Finally below closes it
                ' whether or not the copy succeeds.
                rc = New ADODB.Recordset

                rc.Open(sb.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                '収入集計値をINSERT
                sb = New System.Text.StringBuilder
                ' The target recordset is opened on the rows of RPT_収入分類表 for this unit, which at
                ' this point hold only the closed-month rows inserted above. AddNew adds the
                ' open-month row alongside them.
                sb.AppendLine("SELECT")
                sb.AppendLine("  *")
                sb.AppendLine("FROM")
                sb.AppendLine("  RPT_収入分類表")
                sb.AppendLine("WHERE")
                ' The row added below carries this same 事業区分, so it falls inside the recordset's
                ' filter.
                sb.AppendLine("  事業区分 = " & Keiri(i))


                ' The lookup recordset was already closed in its Finally, so reassigning rcy here
                ' does not leave an open recordset behind.
                rcy = New ADODB.Recordset
                ' A keyset cursor with pessimistic locking is needed for AddNew and Update; a
                ' forward-only read-only recordset cannot take new rows.
                rcy.Open(sb.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)
                Try

                    ' Runs zero or one time. No row is added when the unit has no income accounts.
                    Do Until rc.EOF
                        ' AddNew starts a new row. Columns that are not assigned below are left to
                        ' the table's own defaults.
                        rcy.AddNew()
                        ' The unit code is taken from the query rather than from Keiri(i). The two
                        ' are equal because the query filters on Keiri(i).
                        rcy.Fields("事業区分").Value = rc.Fields("施設事業区分").Value
                        ' The period comes from the M_月次締 lookup, not from the balance data.
                        rcy.Fields("Year").Value = Year
                        rcy.Fields("Month").Value = Month
                        ' Open-month TB for income is the stored balance minus this month's debits
                        ' plus its credits. Example: TB1 1000, TB借方計 100, TB貸方計 300 gives 1200.
                        rcy.Fields("TB").Value = If(IsDBNull(rc.Fields("TB1").Value), 0, rc.Fields("TB1").Value) - If(IsDBNull(rc.Fields("TB借方計").Value), 0, rc.Fields("TB借方計").Value) + If(IsDBNull(rc.Fields("TB貸方計").Value), 0, rc.Fields("TB貸方計").Value)
                        ' A NULL internal total becomes 0 here, before the next line reads it back
                        ' for its subtraction.
                        rcy.Fields("内部取引等除去").Value = If(IsDBNull(rc.Fields("内部取引等除去").Value), 0, rc.Fields("内部取引等除去").Value)
                        ' This reads back the TB and 内部取引等除去 just set on the new row, so those two
                        ' assignments must come first. Example: TB 1200 and 内部取引等除去 150 give 1050.
                        rcy.Fields("内部取引等除去後TB").Value = If(IsDBNull(rcy.Fields("TB").Value), 0, rcy.Fields("TB").Value) - If(IsDBNull(rcy.Fields("内部取引等除去").Value), 0, rcy.Fields("内部取引等除去").Value)
                        ' 課税 and 非課税 are copied unchanged, with NULL written as 0.
                        rcy.Fields("課税").Value = If(IsDBNull(rc.Fields("課税").Value), 0, rc.Fields("課税").Value)
                        rcy.Fields("非課税").Value = If(IsDBNull(rc.Fields("非課税").Value), 0, rc.Fields("非課税").Value)

                        '収入分類表1、2
                        '990からそれぞれ課税、非課税、不課税に入っていた場合の個約処理 2019-08-01
                        '990からそれぞれ課税、非課税、不課税に入っていた場合の個約処理
                        If SelectedTaxCode = 2 Then
                            ' This copies the query's 不課税, which in this branch is the 05 amount
                            ' from both sources.
                            rcy.Fields("不課税").Value = If(IsDBNull(rc.Fields("不課税").Value), 0, rc.Fields("不課税").Value)
                        Else
                            ' In this branch 不課税 is the sum of the three specific-income amounts,
                            ' matching the closed-month query. Example: 200 + 300 + 500 = 1000.
                            rcy.Fields("不課税").Value = If(IsDBNull(rc.Fields("課税支出に係る特定収入").Value), 0, rc.Fields("課税支出に係る特定収入").Value) + If(IsDBNull(rc.Fields("使途不特定の特定収入").Value), 0, rc.Fields("使途不特定の特定収入").Value) + If(IsDBNull(rc.Fields("特定収入以外の収入").Value), 0, rc.Fields("特定収入以外の収入").Value)
                        End If

                        ' The three specific-income columns are also kept as separate fields, as
                        ' in the closed-month rows.
                        rcy.Fields("課税支出に係る特定収入").Value = If(IsDBNull(rc.Fields("課税支出に係る特定収入").Value), 0, rc.Fields("課税支出に係る特定収入").Value)
                        rcy.Fields("使途不特定の特定収入").Value = If(IsDBNull(rc.Fields("使途不特定の特定収入").Value), 0, rc.Fields("使途不特定の特定収入").Value)
                        rcy.Fields("特定収入以外の収入").Value = If(IsDBNull(rc.Fields("特定収入以外の収入").Value), 0, rc.Fields("特定収入以外の収入").Value)
                        ' Each 課税_ column is copied one to one by name, so the order of these
                        ' assignments does not matter, but each name must exist in both
                        ' recordsets.
                        rcy.Fields("課税_111").Value = If(IsDBNull(rc.Fields("課税_111").Value), 0, rc.Fields("課税_111").Value)
                        rcy.Fields("課税_112").Value = If(IsDBNull(rc.Fields("課税_112").Value), 0, rc.Fields("課税_112").Value)
                        rcy.Fields("課税_113").Value = If(IsDBNull(rc.Fields("課税_113").Value), 0, rc.Fields("課税_113").Value)
                        rcy.Fields("課税_114").Value = If(IsDBNull(rc.Fields("課税_114").Value), 0, rc.Fields("課税_114").Value)
                        rcy.Fields("課税_115").Value = If(IsDBNull(rc.Fields("課税_115").Value), 0, rc.Fields("課税_115").Value)
                        rcy.Fields("課税_116").Value = If(IsDBNull(rc.Fields("課税_116").Value), 0, rc.Fields("課税_116").Value)
                        rcy.Fields("課税_1101").Value = If(IsDBNull(rc.Fields("課税_1101").Value), 0, rc.Fields("課税_1101").Value)
                        rcy.Fields("課税_1102").Value = If(IsDBNull(rc.Fields("課税_1102").Value), 0, rc.Fields("課税_1102").Value)
                        rcy.Fields("課税_1103").Value = If(IsDBNull(rc.Fields("課税_1103").Value), 0, rc.Fields("課税_1103").Value)
                        rcy.Fields("課税_1111").Value = If(IsDBNull(rc.Fields("課税_1111").Value), 0, rc.Fields("課税_1111").Value)
                        rcy.Fields("課税_1112").Value = If(IsDBNull(rc.Fields("課税_1112").Value), 0, rc.Fields("課税_1112").Value)
                        rcy.Fields("課税_1113").Value = If(IsDBNull(rc.Fields("課税_1113").Value), 0, rc.Fields("課税_1113").Value)
                        rcy.Fields("課税_1121").Value = If(IsDBNull(rc.Fields("課税_1121").Value), 0, rc.Fields("課税_1121").Value)
                        rcy.Fields("課税_1122").Value = If(IsDBNull(rc.Fields("課税_1122").Value), 0, rc.Fields("課税_1122").Value)
                        rcy.Fields("課税_1123").Value = If(IsDBNull(rc.Fields("課税_1123").Value), 0, rc.Fields("課税_1123").Value)
                        rcy.Fields("課税_1131").Value = If(IsDBNull(rc.Fields("課税_1131").Value), 0, rc.Fields("課税_1131").Value)
                        rcy.Fields("課税_1132").Value = If(IsDBNull(rc.Fields("課税_1132").Value), 0, rc.Fields("課税_1132").Value)
                        rcy.Fields("課税_1133").Value = If(IsDBNull(rc.Fields("課税_1133").Value), 0, rc.Fields("課税_1133").Value)
                        rcy.Fields("課税_1141").Value = If(IsDBNull(rc.Fields("課税_1141").Value), 0, rc.Fields("課税_1141").Value)
                        rcy.Fields("課税_1142").Value = If(IsDBNull(rc.Fields("課税_1142").Value), 0, rc.Fields("課税_1142").Value)
                        rcy.Fields("課税_1143").Value = If(IsDBNull(rc.Fields("課税_1143").Value), 0, rc.Fields("課税_1143").Value)
                        rcy.Fields("課税_1151").Value = If(IsDBNull(rc.Fields("課税_1151").Value), 0, rc.Fields("課税_1151").Value)
                        rcy.Fields("課税_1152").Value = If(IsDBNull(rc.Fields("課税_1152").Value), 0, rc.Fields("課税_1152").Value)
                        rcy.Fields("課税_1153").Value = If(IsDBNull(rc.Fields("課税_1153").Value), 0, rc.Fields("課税_1153").Value)
                        rcy.Fields("課税_1161").Value = If(IsDBNull(rc.Fields("課税_1161").Value), 0, rc.Fields("課税_1161").Value)
                        rcy.Fields("課税_1162").Value = If(IsDBNull(rc.Fields("課税_1162").Value), 0, rc.Fields("課税_1162").Value)
                        rcy.Fields("課税_1163").Value = If(IsDBNull(rc.Fields("課税_1163").Value), 0, rc.Fields("課税_1163").Value)

                        ' Commits the new row before the next AddNew.
                        rcy.Update()
                        ' Without MoveNext, Do Until rc.EOF would never end.
                        rc.MoveNext()
                    Loop
                Finally

                    ' Both recordsets are closed even if a field assignment throws.
                    rc.Close()
                    ' rcy is closed after rc. Both variables are reassigned for the expenditure
                    ' side immediately afterwards.
                    rcy.Close()

                End Try
                '支出集計値をINSERT
                sb = New System.Text.StringBuilder
                ' The expenditure query mirrors the income one. It uses the same three-table join
                ' and the same TB1, TB借方計, TB貸方計 and 内部取引 sums, with the expenditure columns in
                ' place of the income ones.
                sb.AppendLine("SELECT")
                sb.AppendLine("  M_科目.事業区分 AS 施設事業区分,")
                sb.AppendLine("  SUM(M_科目金額.残高) AS TB1,")
                sb.AppendLine("  SUM(T_集計.借方計) AS TB借方計,")
                sb.AppendLine("  SUM(T_集計.貸方計) AS TB貸方計,")
                sb.AppendLine("  SUM(")
                sb.AppendLine("  IIF(ISNULL(T_集計.内部取引_99), 0, T_集計.内部取引_99) + IIF(ISNULL(M_科目金額.内部取引_99), 0, M_科目金額.内部取引_99)")
                sb.AppendLine("  + IIF(ISNULL(T_集計.内部取引_98), 0, T_集計.内部取引_98) + IIF(ISNULL(M_科目金額.内部取引_98), 0, M_科目金額.内部取引_98)")
                sb.AppendLine("  + IIF(ISNULL(T_集計.内部取引_97), 0, T_集計.内部取引_97) + IIF(ISNULL(M_科目金額.内部取引_97), 0, M_科目金額.内部取引_97)")
                sb.AppendLine("  + IIF(ISNULL(T_集計.内部取引_91), 0, T_集計.内部取引_91) + IIF(ISNULL(M_科目金額.内部取引_91), 0, M_科目金額.内部取引_91)")
                sb.AppendLine("  ) AS 内部取引等除去,")

                ' Same joins and sums as the income query, applied to the expenditure accounts.
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税支出外_81), 0, T_集計.課税支出外_81) + IIF(ISNULL(M_科目金額.課税支出外_81), 0, M_科目金額.課税支出外_81)) AS 課税支出以外,")
                ' A, B and C each add the T_集計 and M_科目金額 amounts. The loop builds the stored
                ' 課税支出合計 from these three values.
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税売上に係る課税仕入_51), 0, T_集計.課税売上に係る課税仕入_51) + IIF(ISNULL(M_科目金額.課税売上に係る課税仕入_51), 0, M_科目金額.課税売上に係る課税仕入_51)) AS A課税収入にのみ要する支出,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.非課税売上に係る課税仕入_61), 0, T_集計.非課税売上に係る課税仕入_61) + IIF(ISNULL(M_科目金額.非課税売上に係る課税仕入_61),0,M_科目金額.非課税売上に係る課税仕入_61)) AS B非課税収入にのみ要する支出,")
                ' The query's own 課税支出合計, built just below from T_集計 amounts only, is never read
                ' by the loop, which takes its total from A, B and C instead.
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.共通課税仕入_71), 0, T_集計.共通課税仕入_71) + IIF(ISNULL(M_科目金額.共通課税仕入_71), 0, M_科目金額.共通課税仕入_71)) AS Cいずれにも区分できない共通支出,")

                '特に意味のないカラムだけど、構造的にはここが I + II に当たります。
                'ADD 2019-6-10 8%医療品税対応
                'ADD 2019-09-17 10%消費税率追加　ミスがあったので変更します。
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税売上に係る課税仕入_51) = TRUE, 0, T_集計.課税売上に係る課税仕入_51)" & _
                    " + IIF(ISNULL(T_集計.非課税売上に係る課税仕入_61) = TRUE, 0, T_集計.非課税売上に係る課税仕入_61)" & _
                    " + IIF(ISNULL(T_集計.共通課税仕入_71) = TRUE, 0, T_集計.共通課税仕入_71)) AS 課税支出合計,")
                'ADD 2019-6-10 8%軽減税率追加
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税売上に係る課税仕入_51_8) = TRUE, 0, T_集計.課税売上に係る課税仕入_51_8) + IIF(ISNULL(M_科目金額.課税売上に係る課税仕入_51_8), 0, M_科目金額.課税売上に係る課税仕入_51_8)) AS 課税売上に係る課税仕入_51_8,")
                ' The nine rate-split columns add both sources in the same way as A, B and C. They
                ' are copied to the table without being added into 課税支出合計.
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税売上に係る課税仕入_51_10) = TRUE, 0, T_集計.課税売上に係る課税仕入_51_10) + IIF(ISNULL(M_科目金額.課税売上に係る課税仕入_51_10), 0, M_科目金額.課税売上に係る課税仕入_51_10)) AS 課税売上に係る課税仕入_51_10,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.課税売上に係る課税仕入_51_K8) = TRUE, 0, T_集計.課税売上に係る課税仕入_51_K8) + IIF(ISNULL(M_科目金額.課税売上に係る課税仕入_51_K8), 0, M_科目金額.課税売上に係る課税仕入_51_K8)) AS 課税売上に係る課税仕入_51_K8,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.非課税売上に係る課税仕入_61_8) = TRUE, 0, T_集計.非課税売上に係る課税仕入_61_8) + IIF(ISNULL(M_科目金額.非課税売上に係る課税仕入_61_8), 0, M_科目金額.非課税売上に係る課税仕入_61_8)) AS 非課税売上に係る課税仕入_61_8,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.非課税売上に係る課税仕入_61_10) = TRUE, 0, T_集計.非課税売上に係る課税仕入_61_10) + IIF(ISNULL(M_科目金額.非課税売上に係る課税仕入_61_10), 0, M_科目金額.非課税売上に係る課税仕入_61_10)) AS 非課税売上に係る課税仕入_61_10,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.非課税売上に係る課税仕入_61_K8) = TRUE, 0, T_集計.非課税売上に係る課税仕入_61_K8) + IIF(ISNULL(M_科目金額.非課税売上に係る課税仕入_61_K8), 0, M_科目金額.非課税売上に係る課税仕入_61_K8)) AS 非課税売上に係る課税仕入_61_K8,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.共通課税仕入_71_8) = TRUE, 0, T_集計.共通課税仕入_71_8) + IIF(ISNULL(M_科目金額.共通課税仕入_71_8), 0, M_科目金額.共通課税仕入_71_8)) AS 共通課税仕入_71_8,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.共通課税仕入_71_10) = TRUE, 0, T_集計.共通課税仕入_71_10) + IIF(ISNULL(M_科目金額.共通課税仕入_71_10), 0, M_科目金額.共通課税仕入_71_10)) AS 共通課税仕入_71_10,")
                sb.AppendLine("  SUM(IIF(ISNULL(T_集計.共通課税仕入_71_K8) = TRUE, 0, T_集計.共通課税仕入_71_K8) + IIF(ISNULL(M_科目金額.共通課税仕入_71_K8), 0, M_科目金額.共通課税仕入_71_K8)) AS 共通課税仕入_71_K8")
                sb.AppendLine("FROM")
                ' This is the same join as the income query, with the ON conditions written in the
                ' other order; the matched rows are the same.
                sb.AppendLine("  M_科目 INNER JOIN (M_科目金額 LEFT JOIN T_集計 ON (M_科目金額.固定コード = T_集計.固定コード)")
                sb.AppendLine("  AND (M_科目金額.事業区分 = T_集計.事業区分)) ON (M_科目.事業区分 = M_科目金額.事業区分)")
                sb.AppendLine("  AND (M_科目.固定コード = M_科目金額.固定コード)")
                sb.AppendLine("WHERE")
                ' The parentheses keep the 事業区分 filter applied to all three 集計先 values; without
                ' them AND would bind only to the last one.
                sb.AppendLine("  (M_科目.月次収支_集計先 = 2")
                sb.AppendLine("  OR M_科目.月次収支_集計先 = 4")
                sb.AppendLine("  OR M_科目.月次収支_集計先 = 6)")
                sb.AppendLine("  AND M_科目.事業区分 = " + Keiri(i).ToString())
                sb.AppendLine("GROUP BY")
                sb.AppendLine("  M_科目.事業区分")

                rc = New ADODB.Recordset
                rc.Open(sb.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)


                sb = New System.Text.StringBuilder
                ' Every field assigned in the loop below must appear in this list, or the Fields
                ' lookup fails.
                sb.AppendLine("SELECT")
                sb.AppendLine("  事業区分,")
                sb.AppendLine("  Year,")
                sb.AppendLine("  Month,")
                sb.AppendLine("  TB,")
                sb.AppendLine("  内部取引等除去,")
                sb.AppendLine("  内部取引等除去後TB,")
                sb.AppendLine("  課税支出以外,")
                sb.AppendLine("  A課税収入にのみ要する支出,")
                sb.AppendLine("  B非課税収入にのみ要する支出,")
                sb.AppendLine("  Cいずれにも区分できない共通支出,")
                sb.AppendLine("  課税支出合計,")
                'ADD 2019-06-10 8%消費税率追加  課税支出合計が2つも無い！！
                sb.AppendLine("  課税売上に係る課税仕入_51_8,")
                sb.AppendLine("  課税売上に係る課税仕入_51_10,")
                sb.AppendLine("  課税売上に係る課税仕入_51_K8,")
                sb.AppendLine("  非課税売上に係る課税仕入_61_8,")
                sb.AppendLine("  非課税売上に係る課税仕入_61_10,")
                sb.AppendLine("  非課税売上に係る課税仕入_61_K8,")
                sb.AppendLine("  共通課税仕入_71_8,")
                sb.AppendLine("  共通課税仕入_71_10,")
                sb.AppendLine("  共通課税仕入_71_K8")
                sb.AppendLine("FROM")
                ' Unlike the income side, this opens the whole table. Only AddNew is used on it,
                ' so existing rows are left as they are.
                sb.AppendLine("  RPT_支出分類表")

                rcy = New ADODB.Recordset
                ' Keyset cursor and pessimistic locking, as on the income side, so that AddNew and
                ' Update are allowed.
                rcy.Open(sb.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)
                Try

                    Do Until rc.EOF
                        rcy.AddNew()
                        ' As on the income side, the unit code comes from the query, which is
                        ' filtered to Keiri(i).
                        rcy.Fields("事業区分").Value = rc.Fields("施設事業区分").Value
                        rcy.Fields("Year").Value = Year
                        rcy.Fields("Month").Value = Month
                        ' Expenditure uses the opposite sign to income: balance plus debits minus
                        ' credits. Example: TB1 1000, TB借方計 100, TB貸方計 300 gives 800.
                        rcy.Fields("TB").Value = If(IsDBNull(rc.Fields("TB1").Value), 0, rc.Fields("TB1").Value) + If(IsDBNull(rc.Fields("TB借方計").Value), 0, rc.Fields("TB借方計").Value) - If(IsDBNull(rc.Fields("TB貸方計").Value), 0, rc.Fields("TB貸方計").Value)
                        rcy.Fields("内部取引等除去").Value = If(IsDBNull(rc.Fields("内部取引等除去").Value), 0, rc.Fields("内部取引等除去").Value)
                        ' Same rule as the income row: TB and 内部取引等除去 must be assigned before this
                        ' line. Example: TB 800 and 内部取引等除去 50 give 750.
                        rcy.Fields("内部取引等除去後TB").Value = If(IsDBNull(rcy.Fields("TB").Value), 0, rcy.Fields("TB").Value) - If(IsDBNull(rcy.Fields("内部取引等除去").Value), 0, rcy.Fields("内部取引等除去").Value)
                        ' These four amounts are copied unchanged, with NULL written as 0.
                        rcy.Fields("課税支出以外").Value = If(IsDBNull(rc.Fields("課税支出以外").Value), 0, rc.Fields("課税支出以外").Value)
                        rcy.Fields("A課税収入にのみ要する支出").Value = If(IsDBNull(rc.Fields("A課税収入にのみ要する支出").Value), 0, rc.Fields("A課税収入にのみ要する支出").Value)
                        rcy.Fields("B非課税収入にのみ要する支出").Value = If(IsDBNull(rc.Fields("B非課税収入にのみ要する支出").Value), 0, rc.Fields("B非課税収入にのみ要する支出").Value)
                        rcy.Fields("Cいずれにも区分できない共通支出").Value = If(IsDBNull(rc.Fields("Cいずれにも区分できない共通支出").Value), 0, rc.Fields("Cいずれにも区分できない共通支出").Value)
                        ' The stored total is A + B + C taken from this row's query values.
                        ' Example: 100 + 50 + 30 = 180.
                        rcy.Fields("課税支出合計").Value = If(IsDBNull(rc.Fields("A課税収入にのみ要する支出").Value), 0, rc.Fields("A課税収入にのみ要する支出").Value) + If(IsDBNull(rc.Fields("B非課税収入にのみ要する支出").Value), 0, rc.Fields("B非課税収入にのみ要する支出").Value) + If(IsDBNull(rc.Fields("Cいずれにも区分できない共通支出").Value), 0, rc.Fields("Cいずれにも区分できない共通支出").Value)
                        'ADD 2019-06-10 8%軽減税率対応
                        rcy.Fields("課税売上に係る課税仕入_51_8").Value = If(IsDBNull(rc.Fields("課税売上に係る課税仕入_51_8").Value), 0, rc.Fields("課税売上に係る課税仕入_51_8").Value)
                        rcy.Fields("課税売上に係る課税仕入_51_10").Value = If(IsDBNull(rc.Fields("課税売上に係る課税仕入_51_10").Value), 0, rc.Fields("課税売上に係る課税仕入_51_10").Value)
                        rcy.Fields("課税売上に係る課税仕入_51_K8").Value = If(IsDBNull(rc.Fields("課税売上に係る課税仕入_51_K8").Value), 0, rc.Fields("課税売上に係る課税仕入_51_K8").Value)
                        rcy.Fields("非課税売上に係る課税仕入_61_8").Value = If(IsDBNull(rc.Fields("非課税売上に係る課税仕入_61_8").Value), 0, rc.Fields("非課税売上に係る課税仕入_61_8").Value)
                        rcy.Fields("非課税売上に係る課税仕入_61_10").Value = If(IsDBNull(rc.Fields("非課税売上に係る課税仕入_61_10").Value), 0, rc.Fields("非課税売上に係る課税仕入_61_10").Value)
                        rcy.Fields("非課税売上に係る課税仕入_61_K8").Value = If(IsDBNull(rc.Fields("非課税売上に係る課税仕入_61_K8").Value), 0, rc.Fields("非課税売上に係る課税仕入_61_K8").Value)
                        rcy.Fields("共通課税仕入_71_8").Value = If(IsDBNull(rc.Fields("共通課税仕入_71_8").Value), 0, rc.Fields("共通課税仕入_71_8").Value)
                        rcy.Fields("共通課税仕入_71_10").Value = If(IsDBNull(rc.Fields("共通課税仕入_71_10").Value), 0, rc.Fields("共通課税仕入_71_10").Value)
                        rcy.Fields("共通課税仕入_71_K8").Value = If(IsDBNull(rc.Fields("共通課税仕入_71_K8").Value), 0, rc.Fields("共通課税仕入_71_K8").Value)
                        ' Update commits the expenditure row before the next AddNew or the Close
                        ' in the Finally.
                        rcy.Update()

                        rc.MoveNext()

                    Loop
                Finally

                    ' Closing both recordsets here lets the next iteration open fresh ones in the
                    ' same variables.
                    rc.Close()
                    rcy.Close()
                End Try

            End If
            'END YEARVALUE

        Next i
        'END FOR I NEXT

        '****************************************************
        '  収入分類表、支出分類表を作成する
        '****************************************************
        '
        'START 収入分類_1 OPEN

        If System.IO.File.Exists(TempFolder & CSV_Name1) = True Then
            ' Deleting first means Append starts from an empty file. Without the delete, a rerun
            ' would add a second header and repeat every row after the old content. TempFolder is
            ' joined to the file name with no separator, so it must already end in one.
            System.IO.File.Delete(TempFolder & CSV_Name1)
        End If
        ' incomeCsvOk records whether the income export finished. The expenditure export checks it
        ' before setting a success result.
        Dim incomeCsvOk As Boolean = True
        ' FreeFile returns a file number that is not currently in use.
        FileNo = FreeFile()
        ' FileClose in the Finally block releases this file number even if the header write
        ' throws.
        FileOpen(FileNo, TempFolder & CSV_Name1, OpenMode.Append)
        ' The outer Try only guarantees FileClose. The inner Try catches export errors so that the
        ' progress step and the second file still run.
        Try
            ' From 課税1101 onward, the header labels omit the underscore that the table columns
            ' use, as in 課税_1101. The values still come from the 課税_ columns in the same order.
            Try
                ' Header order must match the value order in the row WriteLine below.
                WriteLine(FileNo, _
                             "事業区分", _
                             "Year", _
                             "Month", _
                             "TB", _
                             "内部取引等除去", _
                             "内部取引等除去後TB", _
                             "課税", _
                             "非課税", _
                             "不課税", _
                             "課税支出に係る特定収入", _
                             "使途不特定の特定収入", _
                             "特定収入以外の収入", _
                             "課税_111", _
                             "課税_112", _
                             "課税_113", _
                             "課税_114", _
                             "課税_115", _
                             "課税_116", _
                             "課税1101", _
                             "課税1102", _
                             "課税1103", _
                             "課税1111", _
                             "課税1112", _
                             "課税1113", _
                             "課税1121", _
                             "課税1122", _
                             "課税1123", _
                             "課税1131", _
                             "課税1132", _
                             "課税1133", _
                             "課税1141", _
                             "課税1142", _
                             "課税1143", _
                             "課税1151", _
                             "課税1152", _
                             "課税1153", _
                             "課税1161", _
                             "課税1162", _
                             "課税1163")

                'CSV出力
                sb = New System.Text.StringBuilder
                ' SELECT * returns the rows of every unit: closed months from the INSERT and open
                ' months from the loop. With no ORDER BY, they come in whatever order the provider
                ' gives.
                sb.AppendLine("SELECT")
                sb.AppendLine("  *")
                sb.AppendLine("FROM")
                sb.AppendLine("  RPT_収入分類表")

                rc = New ADODB.Recordset
                rc.Open(sb.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
                Try
                    ' This writes one CSV line per table row. An empty table yields a file that
                    ' holds only the header.
                    Do Until rc.EOF
                        ' The first three values are passed as strings, so WriteLine quotes them.
                        ' The rest are written as unquoted numbers, with NULL written as 0.
                        WriteLine(FileNo, _
                                 rc.Fields("事業区分").Value.ToString, _
                                 rc.Fields("Year").Value.ToString, _
                                 rc.Fields("Month").Value.ToString, _
                                 If(IsDBNull(rc.Fields("TB").Value), 0, rc.Fields("TB").Value), _
                                 If(IsDBNull(rc.Fields("内部取引等除去").Value), 0, rc.Fields("内部取引等除去").Value), _
                                 If(IsDBNull(rc.Fields("内部取引等除去後TB").Value), 0, rc.Fields("内部取引等除去後TB").Value), _
                 If(IsDBNull(rc.Fields("課税").Value), 0, rc.Fields("課税").Value), _
                 If(IsDBNull(rc.Fields("非課税").Value), 0, rc.Fields("非課税").Value), _
                 If(IsDBNull(rc.Fields("不課税").Value), 0, rc.Fields("不課税").Value), _
                 If(IsDBNull(rc.Fields("課税支出に係る特定収入").Value), 0, rc.Fields("課税支出に係る特定収入").Value), _
                 If(IsDBNull(rc.Fields("使途不特定の特定収入").Value), 0, rc.Fields("使途不特定の特定収入").Value), _
                 If(IsDBNull(rc.Fields("特定収入以外の収入").Value), 0, rc.Fields("特定収入以外の収入").Value), _
                 If(IsDBNull(rc.Fields("課税_111").Value), 0, rc.Fields("課税_111").Value), _
                 If(IsDBNull(rc.Fields("課税_112").Value), 0, rc.Fields("課税_112").Value), _
                 If(IsDBNull(rc.Fields("課税_113").Value), 0, rc.Fields("課税_113").Value), _
                 If(IsDBNull(rc.Fields("課税_114").Value), 0, rc.Fields("課税_114").Value), _
                 If(IsDBNull(rc.Fields("課税_115").Value), 0, rc.Fields("課税_115").Value), _
                 If(IsDBNull(rc.Fields("課税_116").Value), 0, rc.Fields("課税_116").Value), _
                 If(IsDBNull(rc.Fields("課税_1101").Value), 0, rc.Fields("課税_1101").Value), _
                 If(IsDBNull(rc.Fields("課税_1102").Value), 0, rc.Fields("課税_1102").Value), _
                 If(IsDBNull(rc.Fields("課税_1103").Value), 0, rc.Fields("課税_1103").Value), _
                 If(IsDBNull(rc.Fields("課税_1111").Value), 0, rc.Fields("課税_1111").Value), _
                 If(IsDBNull(rc.Fields("課税_1112").Value), 0, rc.Fields("課税_1112").Value), _
                 If(IsDBNull(rc.Fields("課税_1113").Value), 0, rc.Fields("課税_1113").Value), _
                 If(IsDBNull(rc.Fields("課税_1121").Value), 0, rc.Fields("課税_1121").Value), _
                 If(IsDBNull(rc.Fields("課税_1122").Value), 0, rc.Fields("課税_1122").Value), _
                 If(IsDBNull(rc.Fields("課税_1123").Value), 0, rc.Fields("課税_1123").Value), _
                 If(IsDBNull(rc.Fields("課税_1131").Value), 0, rc.Fields("課税_1131").Value), _
                 If(IsDBNull(rc.Fields("課税_1132").Value), 0, rc.Fields("課税_1132").Value), _
                 If(IsDBNull(rc.Fields("課税_1133").Value), 0, rc.Fields("課税_1133").Value), _
                 If(IsDBNull(rc.Fields("課税_1141").Value), 0, rc.Fields("課税_1141").Value), _
                 If(IsDBNull(rc.Fields("課税_1142").Value), 0, rc.Fields("課税_1142").Value), _
                 If(IsDBNull(rc.Fields("課税_1143").Value), 0, rc.Fields("課税_1143").Value), _
                 If(IsDBNull(rc.Fields("課税_1151").Value), 0, rc.Fields("課税_1151").Value), _
                 If(IsDBNull(rc.Fields("課税_1152").Value), 0, rc.Fields("課税_1152").Value), _
                 If(IsDBNull(rc.Fields("課税_1153").Value), 0, rc.Fields("課税_1153").Value), _
                 If(IsDBNull(rc.Fields("課税_1161").Value), 0, rc.Fields("課税_1161").Value), _
                 If(IsDBNull(rc.Fields("課税_1162").Value), 0, rc.Fields("課税_1162").Value), _
                 If(IsDBNull(rc.Fields("課税_1163").Value), 0, rc.Fields("課税_1163").Value))
                        rc.MoveNext()
                    Loop
                Finally
                    ' rc is closed even when a WriteLine fails, before control reaches the Catch.
                    rc.Close()

                End Try
            Catch ex As Exception
                ' Errors are written to the console and the result stays -1. The file keeps the rows
                ' already written, and the expenditure export still runs.
                Console.Write(ex.Message)
                incomeCsvOk = False
            End Try
            '
            '  ＣＳＶファイル完成
            If ProgressBar1.Value < ProgressBar1.Maximum Then
                ' The guard keeps Value within Maximum, since a ProgressBar rejects a Value above
                ' it. This function adds at most two steps in total.
                ProgressBar1.Value = ProgressBar1.Value + 1
            End If
            ' Forces an immediate repaint instead of waiting for the message loop.
            ProgressBar1.Refresh()
        Finally
            ' The income file is closed before the expenditure file is opened.
            FileClose(FileNo)

        End Try
        '
        'ファイルオープン
        If System.IO.File.Exists(TempFolder & CSV_Name2) = True Then
            ' As with the income file, the old file is removed so that Append writes a fresh one.
            System.IO.File.Delete(TempFolder & CSV_Name2)
        End If
        ' A new free file number is taken because the first file has already been closed.
        FileNo = FreeFile()
        FileOpen(FileNo, TempFolder & CSV_Name2, OpenMode.Append)
        Try
            Try
                ' Header order must match the value order in the row WriteLine below.
                WriteLine(FileNo, _
                             "事業区分", _
                             "Year", _
                             "Month", _
                             "TB", _
                             "内部取引等除去", _
                             "内部取引等除去後TB", _
                             "課税支出以外", _
                             "A課税収入にのみ要する支出", _
                             "B非課税収入にのみ要する支出", _
                             "Cいずれにも区分できない共通支出", _
                             "課税支出合計", _
                             "課税売上に係る課税仕入_51_8", _
                             "課税売上に係る課税仕入_51_10", _
                             "課税売上に係る課税仕入_51_K8", _
                             "非課税売上に係る課税仕入_61_8", _
                             "非課税売上に係る課税仕入_61_10", _
                             "非課税売上に係る課税仕入_61_K8", _
                             "共通課税仕入_71_8", _
                             "共通課税仕入_71_10", _
                             "共通課税仕入_71_K8")
                'START 支出分類_2 OPEN

                sb = New System.Text.StringBuilder
                ' Every row of RPT_支出分類表 is written, for all units, in the order the provider
                ' returns them.
                sb.AppendLine("SELECT")
                sb.AppendLine("  *")
                sb.AppendLine("FROM")
                sb.AppendLine("  RPT_支出分類表")

                rc = New ADODB.Recordset
                rc.Open(sb.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
                Try
                    Do Until rc.EOF
                        ' This follows the same layout as the income rows: three quoted key
                        ' values, then seventeen numbers with NULL written as 0.
                        WriteLine(FileNo, _
                                 rc.Fields("事業区分").Value.ToString, _
                                 rc.Fields("Year").Value.ToString, _
                                 rc.Fields("Month").Value.ToString, _
                                 If(IsDBNull(rc.Fields("TB").Value), 0, rc.Fields("TB").Value), _
                                 If(IsDBNull(rc.Fields("内部取引等除去").Value), 0, rc.Fields("内部取引等除去").Value), _
                                 If(IsDBNull(rc.Fields("内部取引等除去後TB").Value), 0, rc.Fields("内部取引等除去後TB").Value), _
                 If(IsDBNull(rc.Fields("課税支出以外").Value), 0, rc.Fields("課税支出以外").Value), _
                 If(IsDBNull(rc.Fields("A課税収入にのみ要する支出").Value), 0, rc.Fields("A課税収入にのみ要する支出").Value), _
                 If(IsDBNull(rc.Fields("B非課税収入にのみ要する支出").Value), 0, rc.Fields("B非課税収入にのみ要する支出").Value), _
                 If(IsDBNull(rc.Fields("Cいずれにも区分できない共通支出").Value), 0, rc.Fields("Cいずれにも区分できない共通支出").Value), _
                 If(IsDBNull(rc.Fields("課税支出合計").Value), 0, rc.Fields("課税支出合計").Value), _
                 If(IsDBNull(rc.Fields("課税売上に係る課税仕入_51_8").Value), 0, rc.Fields("課税売上に係る課税仕入_51_8").Value), _
                 If(IsDBNull(rc.Fields("課税売上に係る課税仕入_51_10").Value), 0, rc.Fields("課税売上に係る課税仕入_51_10").Value), _
                 If(IsDBNull(rc.Fields("課税売上に係る課税仕入_51_K8").Value), 0, rc.Fields("課税売上に係る課税仕入_51_K8").Value), _
                 If(IsDBNull(rc.Fields("非課税売上に係る課税仕入_61_8").Value), 0, rc.Fields("非課税売上に係る課税仕入_61_8").Value), _
                 If(IsDBNull(rc.Fields("非課税売上に係る課税仕入_61_10").Value), 0, rc.Fields("非課税売上に係る課税仕入_61_10").Value), _
                 If(IsDBNull(rc.Fields("非課税売上に係る課税仕入_61_K8").Value), 0, rc.Fields("非課税売上に係る課税仕入_61_K8").Value), _
                 If(IsDBNull(rc.Fields("共通課税仕入_71_8").Value), 0, rc.Fields("共通課税仕入_71_8").Value), _
                 If(IsDBNull(rc.Fields("共通課税仕入_71_10").Value), 0, rc.Fields("共通課税仕入_71_10").Value), _
                 If(IsDBNull(rc.Fields("共通課税仕入_71_K8").Value), 0, rc.Fields("共通課税仕入_71_K8").Value))

                        rc.MoveNext()

                        '  Loop now for next 支出分類表
                    Loop
                    ' The only place the result becomes 0: it is set after every expenditure row
                    ' is written, and only if the income CSV was completed.
                    If incomeCsvOk Then BuildCSV_Tax = 0
                Finally

                    ' rc is closed before the Catch runs, so a failure partway through the file
                    ' leaves no recordset open.
                    rc.Close()

                End Try
            Catch ex As Exception
                ' If the expenditure export fails, the result stays -1.
                Console.Write(ex.Message)
            End Try
            '
            '  ＣＳＶ支出ファイル完成
            If ProgressBar1.Value < ProgressBar1.Maximum Then
                ' This is the second and last progress step of the function.
                ProgressBar1.Value = ProgressBar1.Value + 1
            End If
            ProgressBar1.Refresh()
        Finally
            ' The expenditure file is closed even when its export failed; any lines already
            ' written stay in the file.
            FileClose(FileNo)

        End Try

        ' The function-name variable is 0 only when both exports finished, and -1 otherwise.
        Return BuildCSV_Tax

    End Function

End Module
