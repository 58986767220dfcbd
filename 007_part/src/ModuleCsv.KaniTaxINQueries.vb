' Reads single fields out of comma-separated lines and builds two read-only recordsets of
' per-account 課税収入 amounts, grouped by 事業区分, year and month. GetCsvItem walks a line one character
' at a time and returns the field at a 1-based position. The two query builders return the same 34
' columns in the same order with the same filter and sort, so a caller can read either recordset
' by the same field names. One adds T_集計 amounts to the M_科目金額 amounts; the other sums only H_残高.
' Both open a client-side cursor and index 固定コード.
Option Strict Off
Option Explicit On
Imports ADODB
Partial Module ModuleCsv

    ''' <summary>
    ''' Returns field number Com_Start (1-based) of Com_String, splitting on every comma with no
    ''' special handling of quotes; neither argument is changed despite ByRef. Example "A,B,C" with
    ''' Com_Start 3: the second comma is found at position 4, so characters 5 to the end give "C".
    ''' </summary>
    Public Function GetCsvItem(ByRef Com_String As String, ByRef Com_Start As Short) As String
        ' Counts commas passed so far, not characters; the wanted field starts right after comma
        ' number Com_Start - 1.
        Dim Comma As Short
        Dim i As Short = 1
        Dim Csv_Item As String

        '取り込み文字数
        Comma = 0
        '取り込み単項目"
        Csv_Item = ""
        ' Com_Start of 1, 0 or a negative value all take the Else branch and return the first
        ' field.
        If Com_Start > 1 Then
            '項目位置指定
            Do While i < Len(Com_String)
                ' The scan stops before the last character, which cannot change the result: a
                ' comma there would only open an empty field.
                If InStr(Mid(Com_String, i, 1), ",") <> 0 Then
                    Comma = Comma + 1
                    ' Example "A,B,C" with Com_Start 2: the comma at position 2 makes Comma 1, so
                    ' copying starts at position 3 and stops at the comma at 4, giving "B".
                    If Comma = Com_Start - 1 Then
                        '次のコンマまでづつCsv項目と連結
                        i = i + 1
                        ' Mid returns an empty string once i passes the end, so the copy ends on
                        ' the length test instead of failing.
                        Do Until Mid(Com_String, i, 1) = "," Or i > Len(Com_String)
                            Csv_Item = Csv_Item & Mid(Com_String, i, 1)
                            i = i + 1
                        Loop
                        Exit Do
                    End If
                End If
                i = i + 1
            Loop
        Else
            If InStr(Com_String, ",") > 0 Then
                ' A string that is only "," skips the copy and yields empty; otherwise characters
                ' are copied up to the first comma, so ",B" gives empty and "A,B" gives "A".
                If i < Len(Com_String) Then
                    Do Until Mid(Com_String, i, 1) = "," Or i > Len(Com_String)
                        Csv_Item = Csv_Item & Mid(Com_String, i, 1)
                        i = i + 1
                    Loop
                End If
            Else
                ' With no comma at all the whole string is the first field, e.g. "ABC" returns
                ' "ABC".
                Csv_Item = Com_String
            End If
        End If
        ' If the wanted comma is never reached, e.g. Com_Start 5 on "A,B", the result is empty.
        GetCsvItem = Csv_Item
    End Function

    ' csvを事業区分、年月で集計して出力（０は省く）（収入を111-116ごとに分けて出力）

    ' 集計しているレコードを作る
    Private Function BuildCS_Kani_TaxIN_TouQuery() As ADODB.Recordset
        '仮決算が選択された場合の処理
        '当月残高のレコードに月の残高を加えて出力（０は省く）
        Dim sql As New System.Text.StringBuilder()

        ' Produces one row per account, 事業区分, year and month, where each joined T_集計 row
        ' contributes its amount plus the account's M_科目金額 amount.
        sql.AppendLine("SELECT")
        sql.AppendLine("  M_科目.固定コード,")
        sql.AppendLine("  M_科目.科目コード,")
        sql.AppendLine("  M_科目.科目名,")
        sql.AppendLine("  M_科目.事業区分,")
        sql.AppendLine("  M_施設経理区分.区分名,")
        sql.AppendLine("  T_集計.Year,")
        sql.AppendLine("  T_集計.Month,")
        ' Each side is turned from null into 0 before adding, because null plus a number is null
        ' and SUM would then lose that row's other amount. Example: T_集計 500 and M_科目金額 null give
        ' 500 for the row.
        sql.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_111), 0, T_集計.課税収入_111) + IIF(ISNULL(M_科目金額.課税収入_111), 0, M_科目金額.課税収入_111)) AS 課税_111,")
        sql.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_112), 0, T_集計.課税収入_112) + IIF(ISNULL(M_科目金額.課税収入_112), 0, M_科目金額.課税収入_112)) AS 課税_112,")
        sql.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_113), 0, T_集計.課税収入_113) + IIF(ISNULL(M_科目金額.課税収入_113), 0, M_科目金額.課税収入_113)) AS 課税_113,")
        sql.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_114), 0, T_集計.課税収入_114) + IIF(ISNULL(M_科目金額.課税収入_114), 0, M_科目金額.課税収入_114)) AS 課税_114,")
        sql.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_115), 0, T_集計.課税収入_115) + IIF(ISNULL(M_科目金額.課税収入_115), 0, M_科目金額.課税収入_115)) AS 課税_115,")
        sql.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_116), 0, T_集計.課税収入_116) + IIF(ISNULL(M_科目金額.課税収入_116), 0, M_科目金額.課税収入_116)) AS 課税_116,")
        sql.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1101), 0, T_集計.課税収入_1101) + IIF(ISNULL(M_科目金額.課税収入_1101), 0, M_科目金額.課税収入_1101)) AS 課税_1101,")
        sql.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1102), 0, T_集計.課税収入_1102) + IIF(ISNULL(M_科目金額.課税収入_1102), 0, M_科目金額.課税収入_1102)) AS 課税_1102,")
        sql.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1103), 0, T_集計.課税収入_1103) + IIF(ISNULL(M_科目金額.課税収入_1103), 0, M_科目金額.課税収入_1103)) AS 課税_1103,")
        sql.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1111), 0, T_集計.課税収入_1111) + IIF(ISNULL(M_科目金額.課税収入_1111), 0, M_科目金額.課税収入_1111)) AS 課税_1111,")
        sql.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1112), 0, T_集計.課税収入_1112) + IIF(ISNULL(M_科目金額.課税収入_1112), 0, M_科目金額.課税収入_1112)) AS 課税_1112,")
        sql.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1113), 0, T_集計.課税収入_1113) + IIF(ISNULL(M_科目金額.課税収入_1113), 0, M_科目金額.課税収入_1113)) AS 課税_1113,")
        sql.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1121), 0, T_集計.課税収入_1121) + IIF(ISNULL(M_科目金額.課税収入_1121), 0, M_科目金額.課税収入_1121)) AS 課税_1121,")
        sql.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1122), 0, T_集計.課税収入_1122) + IIF(ISNULL(M_科目金額.課税収入_1122), 0, M_科目金額.課税収入_1122)) AS 課税_1122,")
        sql.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1123), 0, T_集計.課税収入_1123) + IIF(ISNULL(M_科目金額.課税収入_1123), 0, M_科目金額.課税収入_1123)) AS 課税_1123,")
        sql.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1131), 0, T_集計.課税収入_1131) + IIF(ISNULL(M_科目金額.課税収入_1131), 0, M_科目金額.課税収入_1131)) AS 課税_1131,")
        sql.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1132), 0, T_集計.課税収入_1132) + IIF(ISNULL(M_科目金額.課税収入_1132), 0, M_科目金額.課税収入_1132)) AS 課税_1132,")
        sql.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1133), 0, T_集計.課税収入_1133) + IIF(ISNULL(M_科目金額.課税収入_1133), 0, M_科目金額.課税収入_1133)) AS 課税_1133,")
        sql.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1141), 0, T_集計.課税収入_1141) + IIF(ISNULL(M_科目金額.課税収入_1141), 0, M_科目金額.課税収入_1141)) AS 課税_1141,")
        sql.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1142), 0, T_集計.課税収入_1142) + IIF(ISNULL(M_科目金額.課税収入_1142), 0, M_科目金額.課税収入_1142)) AS 課税_1142,")
        sql.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1143), 0, T_集計.課税収入_1143) + IIF(ISNULL(M_科目金額.課税収入_1143), 0, M_科目金額.課税収入_1143)) AS 課税_1143,")
        sql.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1151), 0, T_集計.課税収入_1151) + IIF(ISNULL(M_科目金額.課税収入_1151), 0, M_科目金額.課税収入_1151)) AS 課税_1151,")
        sql.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1152), 0, T_集計.課税収入_1152) + IIF(ISNULL(M_科目金額.課税収入_1152), 0, M_科目金額.課税収入_1152)) AS 課税_1152,")
        sql.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1153), 0, T_集計.課税収入_1153) + IIF(ISNULL(M_科目金額.課税収入_1153), 0, M_科目金額.課税収入_1153)) AS 課税_1153,")
        sql.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1161), 0, T_集計.課税収入_1161) + IIF(ISNULL(M_科目金額.課税収入_1161), 0, M_科目金額.課税収入_1161)) AS 課税_1161,")
        sql.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1162), 0, T_集計.課税収入_1162) + IIF(ISNULL(M_科目金額.課税収入_1162), 0, M_科目金額.課税収入_1162)) AS 課税_1162,")
        sql.AppendLine("  Sum(IIF(ISNULL(T_集計.課税収入_1163), 0, T_集計.課税収入_1163) + IIF(ISNULL(M_科目金額.課税収入_1163), 0, M_科目金額.課税収入_1163)) AS 課税_1163")
        sql.AppendLine("FROM")
        sql.AppendLine("  (M_科目")
        ' The inner join keeps only accounts that have an M_科目金額 row with the same 固定コード and 事業区分.
        sql.AppendLine("    INNER JOIN (M_科目金額")
        ' The left join keeps those accounts even with no T_集計 row; they come out with null Year
        ' and Month and only the M_科目金額 amounts.
        sql.AppendLine("    LEFT JOIN T_集計 ON (M_科目金額.事業区分 = T_集計.事業区分)")
        sql.AppendLine("      AND (M_科目金額.固定コード = T_集計.固定コード)) ON (M_科目.固定コード = M_科目金額.固定コード)")
        sql.AppendLine("      AND (M_科目.事業区分 = M_科目金額.事業区分))")
        ' A 事業区分 with no M_施設経理区分 entry still yields rows, with a null 区分名.
        sql.AppendLine("    LEFT JOIN M_施設経理区分 ON M_科目.事業区分 = M_施設経理区分.Code")
        ' Only accounts in use, with 親レコード False, 収支集計先コード above 0 and 処理区分 -1 are read; the other
        ' query uses the same filter.
        sql.AppendLine("WHERE")
        sql.AppendLine("  M_科目.収支集計先コード > 0")
        sql.AppendLine("  AND M_科目.使用 = True")
        sql.AppendLine("  AND M_科目.親レコード = False")
        sql.AppendLine("  AND M_科目.処理区分 = -1")
        sql.AppendLine("GROUP BY")
        sql.AppendLine("  M_科目.固定コード,")
        sql.AppendLine("  M_科目.科目コード,")
        sql.AppendLine("  M_科目.科目名,")
        sql.AppendLine("  M_科目.事業区分,")
        sql.AppendLine("  M_施設経理区分.区分名,")
        sql.AppendLine("  T_集計.Year,")
        sql.AppendLine("  T_集計.Month")
        ' Keeps all months of one 事業区分 together in year and month order, with accounts by 固定コード
        ' inside each month.
        sql.AppendLine("ORDER BY")
        sql.AppendLine("  M_科目.事業区分,")
        sql.AppendLine("  T_集計.Year,")
        sql.AppendLine("  T_集計.Month,")
        sql.AppendLine("  M_科目.固定コード")

        BuildCS_Kani_TaxIN_TouQuery = New ADODB.Recordset
        ' The Optimize property set below exists only for client-side cursors, so this must come
        ' before Open; the recordset is read-only.
        BuildCS_Kani_TaxIN_TouQuery.CursorLocation = CursorLocationEnum.adUseClient
        Call BuildCS_Kani_TaxIN_TouQuery.Open(sql.ToString(), DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        ' Optimize builds a local index on 固定コード so Find and Filter on that field run faster.
        BuildCS_Kani_TaxIN_TouQuery.Fields("固定コード").Properties("Optimize").Value = True
    End Function
    ''' <summary>
    ''' Returns the same columns, filter and sort as BuildCS_Kani_TaxIN_TouQuery, but the amounts
    ''' come only from H_残高; nothing from M_科目金額 is added.
    ''' </summary>
    Private Function BuildCS_Kani_TaxIN_ZenQuery() As ADODB.Recordset
        '前月迄のデータを集計して出力（０は省く）
        '当月残高のレコードには何も加えず出力（０は省く）
        Dim sql As New System.Text.StringBuilder()

        sql.AppendLine("SELECT")
        sql.AppendLine("  M_科目.固定コード,")
        sql.AppendLine("  M_科目.科目コード,")
        sql.AppendLine("  M_科目.科目名,")
        sql.AppendLine("  M_科目.事業区分,")
        sql.AppendLine("  M_施設経理区分.区分名,")
        sql.AppendLine("  H_残高.Year,")
        sql.AppendLine("  H_残高.Month,")
        ' All H_残高 rows that share an account, Year and Month are summed, a null amount counting
        ' as 0; e.g. rows of 300 and null give 300.
        sql.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_111) = TRUE, 0, H_残高.課税収入_111)) AS 課税_111,")
        sql.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_112) = TRUE, 0, H_残高.課税収入_112)) AS 課税_112,")
        sql.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_113) = TRUE, 0, H_残高.課税収入_113)) AS 課税_113,")
        sql.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_114) = TRUE, 0, H_残高.課税収入_114)) AS 課税_114,")
        sql.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_115) = TRUE, 0, H_残高.課税収入_115)) AS 課税_115,")
        sql.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_116) = TRUE, 0, H_残高.課税収入_116)) AS 課税_116,")
        sql.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1101) = TRUE, 0, H_残高.課税収入_1101)) AS 課税_1101,")
        sql.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1102) = TRUE, 0, H_残高.課税収入_1102)) AS 課税_1102,")
        sql.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1103) = TRUE, 0, H_残高.課税収入_1103)) AS 課税_1103,")
        sql.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1111) = TRUE, 0, H_残高.課税収入_1111)) AS 課税_1111,")
        sql.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1112) = TRUE, 0, H_残高.課税収入_1112)) AS 課税_1112,")
        sql.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1113) = TRUE, 0, H_残高.課税収入_1113)) AS 課税_1113,")
        sql.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1121) = TRUE, 0, H_残高.課税収入_1121)) AS 課税_1121,")
        sql.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1122) = TRUE, 0, H_残高.課税収入_1122)) AS 課税_1122,")
        sql.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1123) = TRUE, 0, H_残高.課税収入_1123)) AS 課税_1123,")
        sql.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1131) = TRUE, 0, H_残高.課税収入_1131)) AS 課税_1131,")
        sql.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1132) = TRUE, 0, H_残高.課税収入_1132)) AS 課税_1132,")
        sql.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1133) = TRUE, 0, H_残高.課税収入_1133)) AS 課税_1133,")
        sql.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1141) = TRUE, 0, H_残高.課税収入_1141)) AS 課税_1141,")
        sql.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1142) = TRUE, 0, H_残高.課税収入_1142)) AS 課税_1142,")
        sql.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1143) = TRUE, 0, H_残高.課税収入_1143)) AS 課税_1143,")
        sql.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1151) = TRUE, 0, H_残高.課税収入_1151)) AS 課税_1151,")
        sql.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1152) = TRUE, 0, H_残高.課税収入_1152)) AS 課税_1152,")
        sql.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1153) = TRUE, 0, H_残高.課税収入_1153)) AS 課税_1153,")
        sql.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1161) = TRUE, 0, H_残高.課税収入_1161)) AS 課税_1161,")
        sql.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1162) = TRUE, 0, H_残高.課税収入_1162)) AS 課税_1162,")
        sql.AppendLine("  SUM(IIF(ISNULL(H_残高.課税収入_1163) = TRUE, 0, H_残高.課税収入_1163)) AS 課税_1163")
        sql.AppendLine("FROM")
        sql.AppendLine("  (M_科目")
        ' Unlike the other query, M_科目金額 is not joined, so an account needs no M_科目金額 row to
        ' appear here.
        sql.AppendLine("    LEFT JOIN H_残高 ON (M_科目.事業区分 = H_残高.事業区分) AND (M_科目.固定コード = H_残高.固定コード))")
        sql.AppendLine("    LEFT JOIN M_施設経理区分 ON M_科目.事業区分 = M_施設経理区分.Code")
        sql.AppendLine("WHERE")
        sql.AppendLine("  M_科目.収支集計先コード > 0")
        sql.AppendLine("  AND M_科目.使用 = True")
        sql.AppendLine("  AND M_科目.親レコード = False")
        sql.AppendLine("  AND M_科目.処理区分 = -1")
        ' These tests drop the unmatched rows of the left join, so an account with no H_残高 row is
        ' left out instead of being returned with null Year and Month as the other query does.
        sql.AppendLine("  AND H_残高.Year IS NOT NULL")
        sql.AppendLine("  AND H_残高.Month IS NOT NULL")
        sql.AppendLine("GROUP BY")
        sql.AppendLine("  M_科目.固定コード,")
        sql.AppendLine("  M_科目.科目コード,")
        sql.AppendLine("  M_科目.科目名,")
        sql.AppendLine("  M_科目.事業区分,")
        sql.AppendLine("  M_施設経理区分.区分名,")
        sql.AppendLine("  H_残高.Year,")
        sql.AppendLine("  H_残高.Month")
        sql.AppendLine("ORDER BY")
        sql.AppendLine("  M_科目.事業区分,")
        sql.AppendLine("  H_残高.Year,")
        sql.AppendLine("  H_残高.Month,")
        sql.AppendLine("  M_科目.固定コード")

        BuildCS_Kani_TaxIN_ZenQuery = New ADODB.Recordset
        BuildCS_Kani_TaxIN_ZenQuery.CursorLocation = CursorLocationEnum.adUseClient
        ' Opened the same way as the other query: a read-only client-side keyset cursor on DB,
        ' with 固定コード indexed afterwards.
        Call BuildCS_Kani_TaxIN_ZenQuery.Open(sql.ToString(), DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        BuildCS_Kani_TaxIN_ZenQuery.Fields("固定コード").Properties("Optimize").Value = True
    End Function
End Module
