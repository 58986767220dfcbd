' Builds the per-account data behind the consumption-tax printouts for one month and hands it to
' an XLSPrint routine. SetPrint_1 runs one grouped SQL query that sums each account's trial
' balance and tax-category amounts by 固定コード. For the form's operating month, the query reads the
' master amounts plus the live totals table. For any other month, it reads the stored monthly
' balance history. The account list from ClassKamokuYosan then sets the row order, and each row
' finds its amounts in the recordset through an ADO filter. The method reads form state it does
' not change: BusinessType, SelectedTaxCode, OperateYear, OperateMonth and the DB connection.
Partial Class frmMon_Tax
    Inherits System.Windows.Forms.Form

#Region "消費税自動集計PRINT"
    ''' <summary>
    ''' Index picks the output: 0 calls Honsoku_ or Kani_XLSPrint_Keigen depending on
    ''' SelectedTaxCode, and 2 calls Utiwake_XLSPrint_Keigen. Any other value builds the rows but
    ''' calls no print routine. yyyymm is year times 100 plus month, for example 202403; neither
    ''' ByRef argument is assigned here.
    ''' </summary>
    Private Sub SetPrint_1(ByRef Index As Integer, ByRef yyyymm As Integer)
        Dim SQL As New System.Text.StringBuilder
        Dim RsI As New ADODB.Recordset
        Dim Kamoku As New ClassKamoku.stKamoku
        Dim ArrSyuunyuu As New System.Collections.ArrayList
        Dim stSyuunyuu As stSyuunyuu

        ' The open month is read from the live tables, so yyyymm is compared with OperateYear *
        ' 100 + OperateMonth (2024 * 100 + 3 = 202403) to choose between the live query and the
        ' history query.
        If (OperateYear * 100 + OperateMonth) = yyyymm Then
            SQL = New System.Text.StringBuilder()
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  M_科目.固定コード,")
            ' TB is the stored balance plus 処理区分 times debits minus 処理区分 times credits. For
            ' example, with 処理区分 -1, balance 500, debits 100 and credits 300: 500 - 100 + 300 =
            ' 700.
            SQL.AppendLine("  Sum(IIF(ISNULL(M_科目金額.残高),0,M_科目金額.残高) + (M_科目.処理区分 * IIF(ISNULL(T_集計.借方計),0,T_集計.借方計)) - (M_科目.処理区分 * IIF(ISNULL(T_集計.貸方計),0,T_集計.貸方計))) AS TB,")
            ' The four internal-transaction columns from both tables are summed into one value,
            ' which the loop later subtracts from TB.
            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.内部取引_99), 0, T_集計.内部取引_99) + IIF(ISNULL(M_科目金額.内部取引_99), 0, M_科目金額.内部取引_99)")
            SQL.AppendLine("    + IIF(ISNULL(T_集計.内部取引_98), 0, T_集計.内部取引_98) + IIF(ISNULL(M_科目金額.内部取引_98), 0, M_科目金額.内部取引_98)")
            SQL.AppendLine("    + IIF(ISNULL(T_集計.内部取引_97), 0, T_集計.内部取引_97) + IIF(ISNULL(M_科目金額.内部取引_97), 0, M_科目金額.内部取引_97)")
            SQL.AppendLine("    + IIF(ISNULL(T_集計.内部取引_91), 0, T_集計.内部取引_91) + IIF(ISNULL(M_科目金額.内部取引_91), 0, M_科目金額.内部取引_91)")
            SQL.AppendLine("  ) AS 内部取引等除去,")
            ' Each amount column adds the T_集計 total to the matching M_科目金額 value, and
            ' IIF(ISNULL(...)) turns a missing side into 0 so that one null cannot make the whole
            ' sum null.
            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税売上_11), 0, T_集計.課税売上_11) + IIF(ISNULL(M_科目金額.課税売上_11), 0, M_科目金額.課税売上_11)) AS 課税,")
            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.非課税売上_31), 0, T_集計.非課税売上_31) + IIF(ISNULL(M_科目金額.非課税売上_31), 0, M_科目金額.非課税売上_31)) AS 非課税,")
            SQL.AppendLine("  SUM(IIF(ISNULL(T_集計.不課税_05) = TRUE, 0, T_集計.不課税_05) + IIF(ISNULL(M_科目金額.不課税_05), 0, M_科目金額.不課税_05)) AS 簡易不課税,")
            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税支出に係る特定収入_01),0,T_集計.課税支出に係る特定収入_01) + IIF(ISNULL(M_科目金額.課税支出に係る特定収入_01),0,M_科目金額.課税支出に係る特定収入_01)) AS 課税支出に係る特定収入,")
            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.使金不特定の特定収入_02),0,T_集計.使金不特定の特定収入_02) + IIF(ISNULL(M_科目金額.使金不特定の特定収入_02),0,M_科目金額.使金不特定の特定収入_02)) AS 使途不特定の特定収入,")
            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.特定収入以外の収入_03),0,T_集計.特定収入以外の収入_03) + IIF(ISNULL(M_科目金額.特定収入以外の収入_03),0,M_科目金額.特定収入以外の収入_03)) AS 特定収入以外の収入,")

            ' The aliases 課税_111 to 課税_116 and the four-digit 課税_11xy columns must match the field
            ' names read in the loop below, or the Fields lookup there fails.
            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_111), 0, T_集計.課税収入_111) + IIF(ISNULL(M_科目金額.課税収入_111), 0, M_科目金額.課税収入_111)) AS 課税_111,")
            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_112), 0, T_集計.課税収入_112) + IIF(ISNULL(M_科目金額.課税収入_112), 0, M_科目金額.課税収入_112)) AS 課税_112,")
            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_113), 0, T_集計.課税収入_113) + IIF(ISNULL(M_科目金額.課税収入_113), 0, M_科目金額.課税収入_113)) AS 課税_113,")
            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_114), 0, T_集計.課税収入_114) + IIF(ISNULL(M_科目金額.課税収入_114), 0, M_科目金額.課税収入_114)) AS 課税_114,")
            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_115), 0, T_集計.課税収入_115) + IIF(ISNULL(M_科目金額.課税収入_115), 0, M_科目金額.課税収入_115)) AS 課税_115,")
            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_116), 0, T_集計.課税収入_116) + IIF(ISNULL(M_科目金額.課税収入_116), 0, M_科目金額.課税収入_116)) AS 課税_116,")

            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1101), 0, T_集計.課税収入_1101) + IIF(ISNULL(M_科目金額.課税収入_1101), 0, M_科目金額.課税収入_1101)) AS 課税_1101,")
            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1102), 0, T_集計.課税収入_1102) + IIF(ISNULL(M_科目金額.課税収入_1102), 0, M_科目金額.課税収入_1102)) AS 課税_1102,")
            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1103), 0, T_集計.課税収入_1103) + IIF(ISNULL(M_科目金額.課税収入_1103), 0, M_科目金額.課税収入_1103)) AS 課税_1103,")
            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1111), 0, T_集計.課税収入_1111) + IIF(ISNULL(M_科目金額.課税収入_1111), 0, M_科目金額.課税収入_1111)) AS 課税_1111,")
            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1112), 0, T_集計.課税収入_1112) + IIF(ISNULL(M_科目金額.課税収入_1112), 0, M_科目金額.課税収入_1112)) AS 課税_1112,")
            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1113), 0, T_集計.課税収入_1113) + IIF(ISNULL(M_科目金額.課税収入_1113), 0, M_科目金額.課税収入_1113)) AS 課税_1113,")
            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1121), 0, T_集計.課税収入_1121) + IIF(ISNULL(M_科目金額.課税収入_1121), 0, M_科目金額.課税収入_1121)) AS 課税_1121,")
            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1122), 0, T_集計.課税収入_1122) + IIF(ISNULL(M_科目金額.課税収入_1122), 0, M_科目金額.課税収入_1122)) AS 課税_1122,")
            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1123), 0, T_集計.課税収入_1123) + IIF(ISNULL(M_科目金額.課税収入_1123), 0, M_科目金額.課税収入_1123)) AS 課税_1123,")
            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1131), 0, T_集計.課税収入_1131) + IIF(ISNULL(M_科目金額.課税収入_1131), 0, M_科目金額.課税収入_1131)) AS 課税_1131,")
            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1132), 0, T_集計.課税収入_1132) + IIF(ISNULL(M_科目金額.課税収入_1132), 0, M_科目金額.課税収入_1132)) AS 課税_1132,")
            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1133), 0, T_集計.課税収入_1133) + IIF(ISNULL(M_科目金額.課税収入_1133), 0, M_科目金額.課税収入_1133)) AS 課税_1133,")
            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1141), 0, T_集計.課税収入_1141) + IIF(ISNULL(M_科目金額.課税収入_1141), 0, M_科目金額.課税収入_1141)) AS 課税_1141,")
            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1142), 0, T_集計.課税収入_1142) + IIF(ISNULL(M_科目金額.課税収入_1142), 0, M_科目金額.課税収入_1142)) AS 課税_1142,")
            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1143), 0, T_集計.課税収入_1143) + IIF(ISNULL(M_科目金額.課税収入_1143), 0, M_科目金額.課税収入_1143)) AS 課税_1143,")
            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1151), 0, T_集計.課税収入_1151) + IIF(ISNULL(M_科目金額.課税収入_1151), 0, M_科目金額.課税収入_1151)) AS 課税_1151,")
            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1152), 0, T_集計.課税収入_1152) + IIF(ISNULL(M_科目金額.課税収入_1152), 0, M_科目金額.課税収入_1152)) AS 課税_1152,")
            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1153), 0, T_集計.課税収入_1153) + IIF(ISNULL(M_科目金額.課税収入_1153), 0, M_科目金額.課税収入_1153)) AS 課税_1153,")
            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1161), 0, T_集計.課税収入_1161) + IIF(ISNULL(M_科目金額.課税収入_1161), 0, M_科目金額.課税収入_1161)) AS 課税_1161,")
            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1162), 0, T_集計.課税収入_1162) + IIF(ISNULL(M_科目金額.課税収入_1162), 0, M_科目金額.課税収入_1162)) AS 課税_1162,")
            SQL.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1163), 0, T_集計.課税収入_1163) + IIF(ISNULL(M_科目金額.課税収入_1163), 0, M_科目金額.課税収入_1163)) AS 課税_1163")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_科目")
            ' The inner join keeps only accounts that have an M_科目金額 row matching on both 固定コード
            ' and 事業区分. The LEFT JOIN keeps accounts with no T_集計 row, whose columns come back
            ' null and are zeroed above.
            SQL.AppendLine("  INNER JOIN (M_科目金額")
            SQL.AppendLine("  LEFT JOIN T_集計 ON (M_科目金額.事業区分 = T_集計.事業区分)")
            SQL.AppendLine("  AND (M_科目金額.固定コード = T_集計.固定コード)) ON (M_科目.固定コード = M_科目金額.固定コード)")
            SQL.AppendLine("  AND (M_科目.事業区分 = M_科目金額.事業区分)")
            SQL.AppendLine("WHERE")
            ' BusinessType is concatenated as a number. Grouping by 固定コード gives one row per
            ' account, so the per-account Filter later matches at most one row.
            SQL.AppendLine("  M_科目.事業区分=" & BusinessType.ToString())
            SQL.AppendLine("GROUP BY")
            SQL.AppendLine("  M_科目.固定コード;")

            RsI = New ADODB.Recordset
            With RsI
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' A client-side cursor is needed for the Filter and the Optimize property used
                ' below.
                .Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                ' Optimize builds a local index on 固定コード, so the Filter applied once per account
                ' does not scan every row.
                RsI.Fields("固定コード").Properties("Optimize").Value = True
            End With

        Else
            SQL = New System.Text.StringBuilder()
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  M_科目.固定コード,")
            ' History rows have no separate opening balance; TB comes from the cumulative debits
            ' and credits alone. For example, with 処理区分 1, 借方累計 800 and 貸方累計 200, TB is 600.
            SQL.AppendLine("  SUM(M_科目.処理区分 * IIF(ISNULL(H_残高.借方累計) = TRUE, 0, H_残高.借方累計) - (M_科目.処理区分 * IIF(ISNULL(H_残高.貸方累計) = TRUE, 0 ,H_残高.貸方累計))) AS TB,")

            SQL.AppendLine("  SUM(")
            SQL.AppendLine("    IIF(ISNULL(H_残高.内部取引_99) = TRUE, 0, H_残高.内部取引_99)")
            SQL.AppendLine("    + IIF(ISNULL(H_残高.内部取引_98) = TRUE, 0, H_残高.内部取引_98)")
            SQL.AppendLine("    + IIF(ISNULL(H_残高.内部取引_97) = TRUE, 0, H_残高.内部取引_97)")
            SQL.AppendLine("    + IIF(ISNULL(H_残高.内部取引_91) = TRUE, 0, H_残高.内部取引_91)")
            SQL.AppendLine("  ) AS 内部取引等除去,")

            SQL.AppendLine("  SUM(")
            SQL.AppendLine("    (M_科目.処理区分 * IIF(ISNULL(H_残高.借方累計) = TRUE, 0, H_残高.借方累計))")
            SQL.AppendLine("    - (M_科目.処理区分 * IIF(ISNULL(H_残高.貸方累計) = TRUE, 0, H_残高.貸方累計))")
            SQL.AppendLine("    - IIF(ISNULL(H_残高.内部取引_99) = TRUE, 0, H_残高.内部取引_99)")
            SQL.AppendLine("    - IIF(ISNULL(H_残高.内部取引_98) = TRUE, 0, H_残高.内部取引_98)")
            SQL.AppendLine("    - IIF(ISNULL(H_残高.内部取引_97) = TRUE, 0, H_残高.内部取引_97)")
            SQL.AppendLine("    - IIF(ISNULL(H_残高.内部取引_91) = TRUE, 0, H_残高.内部取引_91)")
            SQL.AppendLine("  ) AS 内部取引等除去後TB,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税売上_11) = TRUE, 0, H_残高.課税売上_11)) AS 課税,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.非課税売上_31) = TRUE, 0, H_残高.非課税売上_31)) AS 非課税,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.不課税_05) = TRUE, 0, H_残高.不課税_05)) AS 簡易不課税,")

            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税支出に係る特定収入_01) = TRUE, 0, H_残高.課税支出に係る特定収入_01) + IIF(ISNULL(H_残高.使金不特定の特定収入_02) = TRUE, 0, H_残高.使金不特定の特定収入_02) + IIF(ISNULL(H_残高.特定収入以外の収入_03) = TRUE, 0, H_残高.特定収入以外の収入_03)) AS 不課税,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税支出に係る特定収入_01) = TRUE, 0, H_残高.課税支出に係る特定収入_01)) AS 課税支出に係る特定収入,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.使金不特定の特定収入_02) = TRUE, 0, H_残高.使金不特定の特定収入_02)) AS 使途不特定の特定収入,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.特定収入以外の収入_03) = TRUE, 0, H_残高.特定収入以外の収入_03)) AS 特定収入以外の収入,")

            '10%,8%
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_111) = TRUE, 0, H_残高.課税収入_111)) AS 課税_111,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_112) = TRUE, 0, H_残高.課税収入_112)) AS 課税_112,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_113) = TRUE, 0, H_残高.課税収入_113)) AS 課税_113,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_114) = TRUE, 0, H_残高.課税収入_114)) AS 課税_114,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_115) = TRUE, 0, H_残高.課税収入_115)) AS 課税_115,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_116) = TRUE, 0, H_残高.課税収入_116)) AS 課税_116,")

            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1101) = TRUE, 0, H_残高.課税収入_1101)) AS 課税_1101,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1102) = TRUE, 0, H_残高.課税収入_1102)) AS 課税_1102,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1103) = TRUE, 0, H_残高.課税収入_1103)) AS 課税_1103,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1111) = TRUE, 0, H_残高.課税収入_1111)) AS 課税_1111,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1112) = TRUE, 0, H_残高.課税収入_1112)) AS 課税_1112,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1113) = TRUE, 0, H_残高.課税収入_1113)) AS 課税_1113,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1121) = TRUE, 0, H_残高.課税収入_1121)) AS 課税_1121,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1122) = TRUE, 0, H_残高.課税収入_1122)) AS 課税_1122,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1123) = TRUE, 0, H_残高.課税収入_1123)) AS 課税_1123,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1131) = TRUE, 0, H_残高.課税収入_1131)) AS 課税_1131,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1132) = TRUE, 0, H_残高.課税収入_1132)) AS 課税_1132,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1133) = TRUE, 0, H_残高.課税収入_1133)) AS 課税_1133,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1141) = TRUE, 0, H_残高.課税収入_1141)) AS 課税_1141,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1142) = TRUE, 0, H_残高.課税収入_1142)) AS 課税_1142,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1143) = TRUE, 0, H_残高.課税収入_1143)) AS 課税_1143,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1151) = TRUE, 0, H_残高.課税収入_1151)) AS 課税_1151,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1152) = TRUE, 0, H_残高.課税収入_1152)) AS 課税_1152,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1153) = TRUE, 0, H_残高.課税収入_1153)) AS 課税_1153,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1161) = TRUE, 0, H_残高.課税収入_1161)) AS 課税_1161,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1162) = TRUE, 0, H_残高.課税収入_1162)) AS 課税_1162,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1163) = TRUE, 0, H_残高.課税収入_1163)) AS 課税_1163")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_科目")
            ' H_残高 is joined on both 事業区分 and 固定コード, the same key pair used for the live tables.
            SQL.AppendLine("   LEFT JOIN H_残高 ON (M_科目.事業区分 = H_残高.事業区分) AND (M_科目.固定コード = H_残高.固定コード)")

            SQL.AppendLine("WHERE")
            SQL.AppendLine("  (M_科目.事業区分 = " & BusinessType.ToString() & ")")
            ' Because "/" is floating division, 202403 / 100 = 2024.03 and CInt rounds it to 2024,
            ' while Mod 100 gives 3. The month part is at most .12, so rounding never moves the
            ' year. The parenthesis opened here is closed after the Month test.
            SQL.AppendLine("  AND (H_残高.Year = " & CInt(yyyymm / 100))
            SQL.AppendLine("  AND H_残高.Month =" & yyyymm Mod 100 & ")")
            SQL.AppendLine("GROUP BY")
            SQL.AppendLine("  M_科目.固定コード")


            RsI = New ADODB.Recordset
            With RsI
                .CursorLocation = ADODB.CursorLocationEnum.adUseClient
                ' The cursor setup matches the live branch, so the loop below works with either
                ' query's recordset.
                .Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                RsI.Fields("固定コード").Properties("Optimize").Value = True
            End With
        End If


        Try
            Dim Kamokuline As Integer
            ' KamokuYosan provides the account order for the output, and its Count sets the
            ' progress bar range.
            Dim KamokuYosan As New ClassKamokuYosan(BusinessType, False)
            Kamokuline = 0
            lblNowCalcu.Text = " 印刷データ作成中．．．"
            ' DoEvents lets the label and cursor repaint before the long loop blocks the UI
            ' thread.
            Application.DoEvents()
            Cursor.Current = Cursors.WaitCursor
            ProgressBar1.Minimum = 0
            ProgressBar1.Maximum = KamokuYosan.Count
            ProgressBar1.Value = 0

            For Each Kamoku In KamokuYosan.List
                ' Only accounts with Votes 1, 3, 5 or 9, or with 処理区分 -1, become rows; all other
                ' accounts are skipped without advancing the progress bar.
                If Kamoku.Votes = 1 Or Kamoku.Votes = 3 Or Kamoku.Votes = 5 Or Kamoku.Votes = 9 Or Kamoku.SyoriKubun = -1 Then
                    ' Resetting to Nothing clears amounts left from the previous account, so an
                    ' account without a matching recordset row keeps default amounts instead of
                    ' stale ones.
                    stSyuunyuu = Nothing
                    stSyuunyuu.KoteiCode = Kamoku.KoteiCode
                    stSyuunyuu.KamokuCode = Kamoku.KamokuCode
                    stSyuunyuu.KamokuName = Kamoku.PrintKamokuName
                    stSyuunyuu.KamokuType = Kamoku.Syubetu
                    stSyuunyuu.PrintFlag = Kamoku.PrintFlag

                    ' The filter compares 固定コード numerically. When nothing matches, EOF is True and
                    ' the row is added with only its identity fields set.
                    RsI.Filter = "固定コード = " & Kamoku.KoteiCode
                    If RsI.EOF = False Then
                        stSyuunyuu.TB = RsI.Fields("TB").Value
                        stSyuunyuu.NaibuTorihiki = RsI.Fields("内部取引等除去").Value
                        ' SagakuTB is TB less internal transactions; for example, a TB of
                        ' 1,000,000 with 200,000 internal gives 800,000.
                        stSyuunyuu.SagakuTB = stSyuunyuu.TB - stSyuunyuu.NaibuTorihiki
                        stSyuunyuu.Kazei = RsI.Fields("課税").Value

                        stSyuunyuu.kazei111 = RsI.Fields("課税_111").Value
                        stSyuunyuu.kazei112 = RsI.Fields("課税_112").Value
                        stSyuunyuu.kazei113 = RsI.Fields("課税_113").Value
                        stSyuunyuu.kazei114 = RsI.Fields("課税_114").Value
                        stSyuunyuu.kazei115 = RsI.Fields("課税_115").Value
                        stSyuunyuu.kazei116 = RsI.Fields("課税_116").Value

                        '10%,8%
                        stSyuunyuu.Kazei_10.Zei_8 = RsI.Fields("課税_1101").Value
                        ' Each _10 structure takes three columns in the order Zei_8, Zei_10,
                        ' Zei_K8 from aliases ending 1, 2, 3. For example, kazei113_10 reads
                        ' 課税_1131, 1132 and 1133, and Kazei_10 reads 1101 to 1103.
                        stSyuunyuu.Kazei_10.Zei_10 = RsI.Fields("課税_1102").Value
                        stSyuunyuu.Kazei_10.Zei_K8 = RsI.Fields("課税_1103").Value

                        stSyuunyuu.kazei111_10.Zei_8 = RsI.Fields("課税_1111").Value
                        stSyuunyuu.kazei111_10.Zei_10 = RsI.Fields("課税_1112").Value
                        stSyuunyuu.kazei111_10.Zei_K8 = RsI.Fields("課税_1113").Value

                        stSyuunyuu.kazei112_10.Zei_8 = RsI.Fields("課税_1121").Value
                        stSyuunyuu.kazei112_10.Zei_10 = RsI.Fields("課税_1122").Value
                        stSyuunyuu.kazei112_10.Zei_K8 = RsI.Fields("課税_1123").Value

                        stSyuunyuu.kazei113_10.Zei_8 = RsI.Fields("課税_1131").Value
                        stSyuunyuu.kazei113_10.Zei_10 = RsI.Fields("課税_1132").Value
                        stSyuunyuu.kazei113_10.Zei_K8 = RsI.Fields("課税_1133").Value

                        stSyuunyuu.kazei114_10.Zei_8 = RsI.Fields("課税_1141").Value
                        stSyuunyuu.kazei114_10.Zei_10 = RsI.Fields("課税_1142").Value
                        stSyuunyuu.kazei114_10.Zei_K8 = RsI.Fields("課税_1143").Value

                        stSyuunyuu.kazei115_10.Zei_8 = RsI.Fields("課税_1151").Value
                        stSyuunyuu.kazei115_10.Zei_10 = RsI.Fields("課税_1152").Value
                        stSyuunyuu.kazei115_10.Zei_K8 = RsI.Fields("課税_1153").Value

                        stSyuunyuu.kazei116_10.Zei_8 = RsI.Fields("課税_1161").Value
                        stSyuunyuu.kazei116_10.Zei_10 = RsI.Fields("課税_1162").Value
                        stSyuunyuu.kazei116_10.Zei_K8 = RsI.Fields("課税_1163").Value

                        ' Fukazei1 to Fukazei3 take the three specific-income columns in order,
                        ' and KaniFukazei takes the 簡易不課税 column.
                        stSyuunyuu.Hikazei1 = RsI.Fields("非課税").Value
                        stSyuunyuu.Fukazei1 = RsI.Fields("課税支出に係る特定収入").Value
                        stSyuunyuu.Fukazei2 = RsI.Fields("使途不特定の特定収入").Value
                        stSyuunyuu.Fukazei3 = RsI.Fields("特定収入以外の収入").Value
                        stSyuunyuu.KaniFukazei = RsI.Fields("簡易不課税").Value


                    End If
                    ' The row is added whether or not the filter matched, so the list holds one
                    ' entry per selected account, in KamokuYosan order.
                    ArrSyuunyuu.Add(stSyuunyuu)

                    ' Only selected accounts advance the bar, so its value can end below Maximum.
                    ProgressBar1.Value = ProgressBar1.Value + 1
                End If

            Next
        Finally
            ' Closing in Finally releases the recordset even if reading a field throws. The
            ' recordset is opened before the Try, so a failed Open never reaches this line.
            RsI.Close()
        End Try

        ' The bar is forced to full because the filtered loop may have stopped short of
        ' KamokuYosan.Count.
        ProgressBar1.Value = ProgressBar1.Maximum

        If Index = 0 Then

            ' Tax codes 0 and 1 both use the Honsoku layout and 2 uses the Kani layout; any other
            ' code produces no output for Index 0.
            Select Case SelectedTaxCode
                Case 0, 1
                    Call Honsoku_XLSPrint_Keigen(ArrSyuunyuu, yyyymm)
                Case 2
                    Call Kani_XLSPrint_Keigen(ArrSyuunyuu, yyyymm)
            End Select

        ElseIf Index = 2 Then
            ' The Utiwake layout receives the same row list and month, regardless of
            ' SelectedTaxCode.
            Call Utiwake_XLSPrint_Keigen(ArrSyuunyuu, yyyymm)

        End If
    End Sub
#End Region

End Class
