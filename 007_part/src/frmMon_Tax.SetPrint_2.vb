' Builds the consumption-tax summary print data for one month and passes it to the spreadsheet
' print routine. A single grouped query returns, for each 固定コード in the current 事業区分, a trial
' balance, internal-transaction removals and purchase amounts split by category and tax rate. The
' query reads live tables when the month is the current operating month and the H_残高 history table
' otherwise. The loop then walks the account list from ClassKamokuYosan, selects accounts by Votes
' or SyoriKubun, and looks up each one in the recordset by filtering. It builds one stShisyutu per
' selected account, derives the difference and total fields, and collects them in list order.
Option Strict Off
Option Explicit On
Imports ADODB

Partial Friend Class frmMon_Tax
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Index is not read here. yyyymm is year×100+month and chooses the query branch.
    ''' </summary>
    Private Sub SetPrint_2(ByRef Index As Integer, ByRef yyyymm As Integer)

        '消費税集計表の印刷データの作成を行う

        Dim objKamoku As ClassKamoku.stKamoku
        Dim objKamokuList As ClassKamokuYosan

        Dim rs_Gokei As New ADODB.Recordset
        Dim aryPrintData As New System.Collections.ArrayList

        Dim SQL As System.Text.StringBuilder

        ' For example, OperateYear 2024 and OperateMonth 6 give 202406. Only an exact match takes
        ' the live-table branch; any other month reads the history snapshot.
        If (OperateYear * 100 + OperateMonth) = yyyymm Then
            SQL = New System.Text.StringBuilder
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  M_科目.固定コード,")
            ' TB is the stored balance plus 処理区分 times the debit-minus-credit movement. With 処理区分
            ' 1, 残高 1000, 借方計 300 and 貸方計 100, the result is 1000 + 300 - 100 = 1200. Each ISNULL
            ' turns a missing amount into 0.
            SQL.AppendLine("  SUM(IIF(ISNULL(M_科目金額.残高),0,M_科目金額.残高) + (M_科目.処理区分 * IIF(ISNULL(T_集計.借方計),0,T_集計.借方計)) - (M_科目.処理区分 * IIF(ISNULL(T_集計.貸方計),0,T_集計.貸方計))) AS TB,")
            SQL.AppendLine("  SUM(")
            ' The internal-transaction removal adds codes 99, 98, 97 and 91 from both the period
            ' totals and the stored amounts. The history branch adds the same four codes from
            ' H_残高.
            SQL.AppendLine("  IIF(ISNULL(T_集計.内部取引_99), 0, T_集計.内部取引_99) + IIF(ISNULL(M_科目金額.内部取引_99), 0, M_科目金額.内部取引_99)")
            SQL.AppendLine("  + IIF(ISNULL(T_集計.内部取引_98), 0, T_集計.内部取引_98) + IIF(ISNULL(M_科目金額.内部取引_98), 0, M_科目金額.内部取引_98)")
            SQL.AppendLine("  + IIF(ISNULL(T_集計.内部取引_97), 0, T_集計.内部取引_97) + IIF(ISNULL(M_科目金額.内部取引_97), 0, M_科目金額.内部取引_97)")
            SQL.AppendLine("  + IIF(ISNULL(T_集計.内部取引_91), 0, T_集計.内部取引_91) + IIF(ISNULL(M_科目金額.内部取引_91), 0, M_科目金額.内部取引_91)")
            SQL.AppendLine("  ) AS 内部取引等除去,")
            SQL.AppendLine("  SUM(IIF(ISNULL(T_集計.課税支出外_81), 0, T_集計.課税支出外_81) + IIF(ISNULL(M_科目金額.課税支出外_81), 0, M_科目金額.課税支出外_81)) AS 課税支出以外,")
            ' Each category column sums the unsplit amount and the _8, _10 and _K8 rate splits
            ' separately. The field names in the loop must match these aliases exactly.
            SQL.AppendLine("  SUM(IIF(ISNULL(T_集計.課税売上に係る課税仕入_51), 0, T_集計.課税売上に係る課税仕入_51) + IIF(ISNULL(M_科目金額.課税売上に係る課税仕入_51), 0, M_科目金額.課税売上に係る課税仕入_51)) AS A課税収入にのみ要する支出,")
            SQL.AppendLine("  SUM(IIF(ISNULL(T_集計.課税売上に係る課税仕入_51_8), 0, T_集計.課税売上に係る課税仕入_51_8) + IIF(ISNULL(M_科目金額.課税売上に係る課税仕入_51_8), 0, M_科目金額.課税売上に係る課税仕入_51_8)) AS A課税収入にのみ要する支出_8,")
            SQL.AppendLine("  SUM(IIF(ISNULL(T_集計.課税売上に係る課税仕入_51_10), 0, T_集計.課税売上に係る課税仕入_51_10) + IIF(ISNULL(M_科目金額.課税売上に係る課税仕入_51_10), 0, M_科目金額.課税売上に係る課税仕入_51_10)) AS A課税収入にのみ要する支出_10,")
            SQL.AppendLine("  SUM(IIF(ISNULL(T_集計.課税売上に係る課税仕入_51_K8), 0, T_集計.課税売上に係る課税仕入_51_K8) + IIF(ISNULL(M_科目金額.課税売上に係る課税仕入_51_K8), 0, M_科目金額.課税売上に係る課税仕入_51_K8)) AS A課税収入にのみ要する支出_K8,")
            SQL.AppendLine("  SUM(IIF(ISNULL(T_集計.非課税売上に係る課税仕入_61), 0, T_集計.非課税売上に係る課税仕入_61) + IIF(ISNULL(M_科目金額.非課税売上に係る課税仕入_61),0,M_科目金額.非課税売上に係る課税仕入_61)) AS B非課税収入にのみ要する支出,")
            SQL.AppendLine("  SUM(IIF(ISNULL(T_集計.非課税売上に係る課税仕入_61_8), 0, T_集計.非課税売上に係る課税仕入_61_8) + IIF(ISNULL(M_科目金額.非課税売上に係る課税仕入_61_8),0,M_科目金額.非課税売上に係る課税仕入_61_8)) AS B非課税収入にのみ要する支出_8,")
            SQL.AppendLine("  SUM(IIF(ISNULL(T_集計.非課税売上に係る課税仕入_61_10), 0, T_集計.非課税売上に係る課税仕入_61_10) + IIF(ISNULL(M_科目金額.非課税売上に係る課税仕入_61_10),0,M_科目金額.非課税売上に係る課税仕入_61_10)) AS B非課税収入にのみ要する支出_10,")
            SQL.AppendLine("  SUM(IIF(ISNULL(T_集計.非課税売上に係る課税仕入_61_K8), 0, T_集計.非課税売上に係る課税仕入_61_K8) + IIF(ISNULL(M_科目金額.非課税売上に係る課税仕入_61_K8),0,M_科目金額.非課税売上に係る課税仕入_61_K8)) AS B非課税収入にのみ要する支出_K8,")
            SQL.AppendLine("  SUM(IIF(ISNULL(T_集計.共通課税仕入_71), 0, T_集計.共通課税仕入_71) + IIF(ISNULL(M_科目金額.共通課税仕入_71), 0, M_科目金額.共通課税仕入_71)) AS Cいずれにも区分できない共通支出,")
            SQL.AppendLine("  SUM(IIF(ISNULL(T_集計.共通課税仕入_71_8), 0, T_集計.共通課税仕入_71_8) + IIF(ISNULL(M_科目金額.共通課税仕入_71_8), 0, M_科目金額.共通課税仕入_71_8)) AS Cいずれにも区分できない共通支出_8,")
            SQL.AppendLine("  SUM(IIF(ISNULL(T_集計.共通課税仕入_71_10), 0, T_集計.共通課税仕入_71_10) + IIF(ISNULL(M_科目金額.共通課税仕入_71_10), 0, M_科目金額.共通課税仕入_71_10)) AS Cいずれにも区分できない共通支出_10,")
            SQL.AppendLine("  SUM(IIF(ISNULL(T_集計.共通課税仕入_71_K8), 0, T_集計.共通課税仕入_71_K8) + IIF(ISNULL(M_科目金額.共通課税仕入_71_K8), 0, M_科目金額.共通課税仕入_71_K8)) AS Cいずれにも区分できない共通支出_K8")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_科目")
            SQL.AppendLine("  INNER JOIN (M_科目金額")
            ' The LEFT JOIN keeps an account that has a 科目金額 row but no T_集計 row, so its movements
            ' count as 0. The INNER JOIN drops accounts with no 科目金額 row, and those accounts later
            ' get no amounts filled in.
            SQL.AppendLine("  LEFT JOIN T_集計 ON (M_科目金額.事業区分 = T_集計.事業区分)")
            SQL.AppendLine("  AND (M_科目金額.固定コード = T_集計.固定コード)) ON (M_科目.固定コード = M_科目金額.固定コード)")
            SQL.AppendLine("  AND (M_科目.事業区分 = M_科目金額.事業区分)")
            SQL.AppendLine("WHERE")
            ' BusinessType is concatenated into the SQL text, so it must be numeric for this
            ' comparison to parse.
            SQL.AppendLine("  M_科目.事業区分 = " & BusinessType.ToString)
            SQL.AppendLine("GROUP BY")
            SQL.AppendLine("  M_科目.固定コード")

            rs_Gokei = New ADODB.Recordset
            rs_Gokei.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            rs_Gokei.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            ' Sets the ADO Optimize property on the client-side recordset, which builds an index
            ' on 固定コード. The repeated Filter calls in the loop use this index.
            rs_Gokei.Fields("固定コード").Properties("Optimize").Value = True
        Else
            SQL = New System.Text.StringBuilder
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  M_科目.固定コード,")

            ' A past month uses only H_残高 cumulative debits and credits, with no separate opening
            ' balance added. For example, 借方累計 500 and 貸方累計 200 with 処理区分 1 give a TB of 300.
            SQL.AppendLine("  SUM(M_科目.処理区分 * IIF(ISNULL(H_残高.借方累計) = TRUE, 0, H_残高.借方累計) - ")
            SQL.AppendLine("  M_科目.処理区分 * IIF(ISNULL(H_残高.貸方累計) = TRUE, 0, H_残高.貸方累計)) AS TB,")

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

            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税支出外_81) = TRUE, 0, H_残高.課税支出外_81)) AS 課税支出以外,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税売上に係る課税仕入_51) = TRUE, 0, H_残高.課税売上に係る課税仕入_51)) AS A課税収入にのみ要する支出,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税売上に係る課税仕入_51_8) = TRUE, 0, H_残高.課税売上に係る課税仕入_51_8)) AS A課税収入にのみ要する支出_8,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税売上に係る課税仕入_51_10) = TRUE, 0, H_残高.課税売上に係る課税仕入_51_10)) AS A課税収入にのみ要する支出_10,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.課税売上に係る課税仕入_51_K8) = TRUE, 0, H_残高.課税売上に係る課税仕入_51_K8)) AS A課税収入にのみ要する支出_K8,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.非課税売上に係る課税仕入_61) = TRUE, 0, H_残高.非課税売上に係る課税仕入_61)) AS B非課税収入にのみ要する支出,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.非課税売上に係る課税仕入_61_8) = TRUE, 0, H_残高.非課税売上に係る課税仕入_61_8)) AS B非課税収入にのみ要する支出_8,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.非課税売上に係る課税仕入_61_10) = TRUE, 0, H_残高.非課税売上に係る課税仕入_61_10)) AS B非課税収入にのみ要する支出_10,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.非課税売上に係る課税仕入_61_K8) = TRUE, 0, H_残高.非課税売上に係る課税仕入_61_K8)) AS B非課税収入にのみ要する支出_K8,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.共通課税仕入_71) = TRUE, 0, H_残高.共通課税仕入_71)) AS Cいずれにも区分できない共通支出,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.共通課税仕入_71_8) = TRUE, 0, H_残高.共通課税仕入_71_8)) AS Cいずれにも区分できない共通支出_8,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.共通課税仕入_71_10) = TRUE, 0, H_残高.共通課税仕入_71_10)) AS Cいずれにも区分できない共通支出_10,")
            SQL.AppendLine("  SUM(IIF(ISNULL(H_残高.共通課税仕入_71_K8) = TRUE, 0, H_残高.共通課税仕入_71_K8)) AS Cいずれにも区分できない共通支出_K8")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_科目 INNER JOIN H_残高 ON (M_科目.事業区分 = H_残高.事業区分) AND (M_科目.固定コード = H_残高.固定コード)")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  M_科目.事業区分 = " & BusinessType.ToString)

            ' The parentheses opened here are closed at the end of the Month line. For 202406,
            ' CInt(2024.06) is 2024 and 202406 Mod 100 is 6. For months 1 to 12 the fraction stays
            ' below .5, so CInt does not round the year up.
            SQL.AppendLine("  AND (H_残高.Year = " & CInt(yyyymm / 100))
            SQL.AppendLine("  AND H_残高.Month = " & yyyymm Mod 100 & ")")
            SQL.AppendLine("GROUP BY")
            SQL.AppendLine("  M_科目.固定コード")

            rs_Gokei = New ADODB.Recordset
            rs_Gokei.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            rs_Gokei.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            rs_Gokei.Fields("固定コード").Properties("Optimize").Value = True
        End If

        Try

            ' Loads the account list that drives both the row order and the progress-bar range.
            objKamokuList = New ClassKamokuYosan(BusinessType, False)  'クラスで科目リストをとる

            Dim cnt_Record As Integer = 0

            Dim shisyuti As stShisyutu

            lblNowCalcu.Text = " 印刷データ作成中．．．"
            ' Lets the form repaint the status label before the long loop blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()

            '「マウスポインタ待機状態」
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            'ProgressBarクラスの最小値と最大値を設定する
            ProgressBar1.Minimum = 0
            ' Maximum counts every account, but Value only advances for accounts that pass the
            ' selection test, so the bar can finish below Maximum.
            ProgressBar1.Maximum = objKamokuList.Count

            '現在の値をリセットする
            ProgressBar1.Value = 0

            For Each objKamoku In objKamokuList.List

                ' An account is printed when Votes is 2, 4, 6 or 9, or when SyoriKubun is 1. Other
                ' accounts are skipped entirely and do not advance the progress bar.
                If objKamoku.Votes = 2 Or objKamoku.Votes = 4 Or objKamoku.Votes = 6 Or objKamoku.Votes = 9 Or objKamoku.SyoriKubun = 1 Then

                    shisyuti = New stShisyutu

                    shisyuti.KoteiCode = objKamoku.KoteiCode
                    shisyuti.KamokuCode = objKamoku.KamokuCode
                    shisyuti.KamokuName = objKamoku.PrintKamokuName
                    shisyuti.KamokuType = objKamoku.Syubetu
                    shisyuti.PrintFlag = objKamoku.PrintFlag

                    ' The filter is unquoted, so it compares 固定コード as a number. The query grouped
                    ' by 固定コード, so at most one row matches.
                    rs_Gokei.Filter = "固定コード = " & objKamoku.KoteiCode

                    ' With no matching row, the record is still added below with only its code,
                    ' name, type and print-flag fields set.
                    If Not rs_Gokei.EOF Then

                        shisyuti.TB = rs_Gokei.Fields("TB").Value
                        shisyuti.NaibuTorihiki = rs_Gokei.Fields("内部取引等除去").Value
                        ' The difference is computed here from the two fetched values. For
                        ' example, TB 1200 minus removals 200 gives 1000.
                        shisyuti.SagakuTB = shisyuti.TB - shisyuti.NaibuTorihiki
                        shisyuti.KazeiIgai = rs_Gokei.Fields("課税支出以外").Value

                        shisyuti.Kazei1 = rs_Gokei.Fields("A課税収入にのみ要する支出").Value
                        shisyuti.Kazei1_10.Zei_8 = rs_Gokei.Fields("A課税収入にのみ要する支出_8").Value
                        shisyuti.Kazei1_10.Zei_10 = rs_Gokei.Fields("A課税収入にのみ要する支出_10").Value
                        shisyuti.Kazei1_10.Zei_K8 = rs_Gokei.Fields("A課税収入にのみ要する支出_K8").Value
                        shisyuti.kazei2 = rs_Gokei.Fields("B非課税収入にのみ要する支出").Value
                        shisyuti.Kazei2_10.Zei_8 = rs_Gokei.Fields("B非課税収入にのみ要する支出_8").Value
                        shisyuti.Kazei2_10.Zei_10 = rs_Gokei.Fields("B非課税収入にのみ要する支出_10").Value
                        shisyuti.Kazei2_10.Zei_K8 = rs_Gokei.Fields("B非課税収入にのみ要する支出_K8").Value
                        shisyuti.kazei3 = rs_Gokei.Fields("Cいずれにも区分できない共通支出").Value
                        shisyuti.Kazei3_10.Zei_8 = rs_Gokei.Fields("Cいずれにも区分できない共通支出_8").Value
                        shisyuti.Kazei3_10.Zei_10 = rs_Gokei.Fields("Cいずれにも区分できない共通支出_10").Value
                        shisyuti.Kazei3_10.Zei_K8 = rs_Gokei.Fields("Cいずれにも区分できない共通支出_K8").Value

                        ' The overall total adds categories A, B and C. For example, 500 + 300 +
                        ' 200 gives 1000. The next three lines add the same categories separately
                        ' within each rate split.
                        shisyuti.kazeiTotal = shisyuti.Kazei1 + shisyuti.kazei2 + shisyuti.kazei3
                        shisyuti.KazeiTotal_10.Zei_8 = shisyuti.Kazei1_10.Zei_8 + shisyuti.Kazei2_10.Zei_8 + shisyuti.Kazei3_10.Zei_8
                        shisyuti.KazeiTotal_10.Zei_10 = shisyuti.Kazei1_10.Zei_10 + shisyuti.Kazei2_10.Zei_10 + shisyuti.Kazei3_10.Zei_10
                        shisyuti.KazeiTotal_10.Zei_K8 = shisyuti.Kazei1_10.Zei_K8 + shisyuti.Kazei2_10.Zei_K8 + shisyuti.Kazei3_10.Zei_K8

                    End If

                    ' Every selected account is appended, whether or not it had amounts, so the
                    ' print list follows objKamokuList order.
                    aryPrintData.Add(shisyuti)

                    ProgressBar1.Value = ProgressBar1.Value + 1

                End If

            Next

        Finally

            ' The recordset is closed even if building a record throws. The exception still
            ' propagates, so printing below is then skipped.
            rs_Gokei.Close()

        End Try

        ' The print routine receives the collected records and the same yyyymm. It runs only after
        ' the whole loop has finished without error.
        Call Shisyutu_XLSPrint_Keigen(aryPrintData, yyyymm)


    End Sub
End Class
