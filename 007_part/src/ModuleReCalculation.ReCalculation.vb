' Rebuilds the account balances for the current BusinessType and then replays monthly processing
' from the start of the fiscal year up to the operating month. It reads the newest unclosed month
' from M_月次締 into OperateYear and OperateMonth. It resets every M_科目金額 row for the business type
' to its opening balance and clears the period totals. It then copies previous-year values along a
' fixed chain of special account codes. After that it loops month by month calling MoveMotocyou
' (when MotocyouHandl is set), T_Total_Total and SetZandaka, and finishes by posting and totalling
' the operating month itself. All steps share the module-level DB connection, BusinessType,
' FirstDay, ParentCode and the period fields this method sets.
Option Strict Off
Option Explicit On

Imports System.Text
Imports ADODB
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Module ModuleReCalculation
    ''' <summary>
    ''' Progress is reported through the passed bar and label, with DoEvents keeping the form
    ''' responsive. Any unhandled error is shown in a message box, and the cursor and label are
    ''' reset on every exit path, including the early Exit Sub.
    ''' </summary>
    Public Sub ReCalculation(ByRef P_Bar As System.Windows.Forms.ProgressBar, ByRef lblMsg As System.Windows.Forms.Label)
        Try
            lblMsg.Text = "期首残高設定中．．．"
            System.Windows.Forms.Application.DoEvents()
            ' ParentCode must exist before the reset loop, because GetSyoriKubun is called on it
            ' for every row.
            ParentCode = New ClassTotalCode(BusinessType)
            '期首残高を期末残高にコピー
            Dim DengakuHaraiZan As Decimal = 0
            ' These four accumulators, together with DengakuHaraiZan, carry previous-year values
            ' from a source row to the rows written after it. They are overwritten only when a
            ' source row is found, so a missing source row leaves the earlier values in place for
            ' the next targets.
            Dim DengakuUkeZan As Decimal = 0
            Dim FuzokugyoZan As Decimal = 0
            Dim FuzokugyoHenkanZan As Decimal = 0
            Dim sql As System.Text.StringBuilder
            Dim rs As Recordset
            sql = New System.Text.StringBuilder
            ' Finds the unclosed month (処理フラグ False) with the highest ID for this business type.
            ' If no row matches, OperateYear and OperateMonth keep their current values.
            sql.AppendLine("SELECT")
            sql.AppendLine("  M_月次締.ID,")
            sql.AppendLine("  M_月次締.Year,")
            sql.AppendLine("  M_月次締.Month")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_月次締")
            sql.AppendLine("WHERE")
            sql.AppendLine("  M_月次締.事業区分 = " & BusinessType.ToString())
            sql.AppendLine("  AND M_月次締.処理フラグ = False")
            sql.AppendLine("ORDER BY")
            sql.AppendLine("  M_月次締.ID DESC")
            rs = New Recordset
            ' A forward-only, read-only cursor is enough because only the first row is read.
            rs.Open(sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
            Try
                If Not rs.EOF Then
                    OperateYear = rs.Fields("Year").Value
                    OperateMonth = rs.Fields("Month").Value
                    MDIForm1.lblOperateMonth.Text = " 処理月：" & OperateYear & "年 " & OperateMonth & "月分"
                End If
            Finally
                ' Closing in Finally releases the recordset even if reading a field throws.
                rs.Close()
            End Try
            sql = New System.Text.StringBuilder
            sql.AppendLine("SELECT")
            sql.AppendLine("  *")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_科目金額")
            sql.AppendLine("WHERE")
            sql.AppendLine("  事業区分 = " & BusinessType.ToString())
            rs = New Recordset
            ' A keyset cursor with pessimistic locking lets rows be updated in place and gives a
            ' usable RecordCount. It also supports the Filter lookups made on the same recordset
            ' further down.
            rs.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
            Try
                If Not rs.EOF Then
                    ' Moving to the end and back forces RecordCount to be filled in before it
                    ' sizes the progress bar.
                    rs.MoveLast()
                    rs.MoveFirst()
                    P_Bar.Value = 0
                    P_Bar.Minimum = 0
                    ' Maximum is the row count plus one, and each increment is guarded. For
                    ' example, 50 rows give a Maximum of 51, so the bar ends at 50.
                    P_Bar.Maximum = rs.RecordCount + 1
                    While Not rs.EOF
                        ' Resets the current balance to the opening balance and clears every
                        ' period, cumulative and tax-category total, so the monthly passes below
                        ' can rebuild them from scratch.
                        rs.Fields("残高").Value = rs.Fields("期首残高").Value
                        rs.Fields("借方計").Value = 0
                        rs.Fields("貸方計").Value = 0
                        rs.Fields("借方累計").Value = 0
                        rs.Fields("貸方累計").Value = 0
                        rs.Fields("未使用_00").Value = 0
                        rs.Fields("課税支出に係る特定収入_01").Value = 0
                        rs.Fields("使金不特定の特定収入_02").Value = 0
                        rs.Fields("特定収入以外の収入_03").Value = 0
                        rs.Fields("課税売上_11").Value = 0
                        rs.Fields("非課税売上_31").Value = 0
                        rs.Fields("課税売上に係る課税仕入_51").Value = 0
                        rs.Fields("非課税売上に係る課税仕入_61").Value = 0
                        rs.Fields("共通課税仕入_71").Value = 0
                        rs.Fields("課税支出外_81").Value = 0
                        rs.Fields("課税区分が未確定取引_90").Value = 0
                        ' Codes below 300000 and the two net-asset total codes restore their
                        ' internal-transaction columns from the previous-year columns, with DBNull
                        ' treated as 0. Every other code starts those columns at 0.
                        If rs.Fields("固定コード").Value < 300000 OrElse rs.Fields("固定コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_JUNSISAN_GOKEI OrElse rs.Fields("固定コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_JUNSISAN_GOKEI Then
                            rs.Fields("内部取引_99").Value = If(IsDBNull(rs.Fields("前年度内部取引_99").Value), 0, rs.Fields("前年度内部取引_99").Value)
                            rs.Fields("内部取引_98").Value = If(IsDBNull(rs.Fields("前年度内部取引_98").Value), 0, rs.Fields("前年度内部取引_98").Value)
                            rs.Fields("内部取引_97").Value = If(IsDBNull(rs.Fields("前年度内部取引_97").Value), 0, rs.Fields("前年度内部取引_97").Value)
                            rs.Fields("内部取引_91").Value = If(IsDBNull(rs.Fields("前年度内部取引_91").Value), 0, rs.Fields("前年度内部取引_91").Value)
                        Else
                            rs.Fields("内部取引_99").Value = 0
                            rs.Fields("内部取引_98").Value = 0
                            rs.Fields("内部取引_97").Value = 0
                            rs.Fields("内部取引_91").Value = 0
                        End If
                        rs.Fields("課税収入_111").Value = 0
                        rs.Fields("課税収入_112").Value = 0
                        rs.Fields("課税収入_113").Value = 0
                        rs.Fields("課税収入_114").Value = 0
                        rs.Fields("課税収入_115").Value = 0
                        rs.Fields("課税収入_116").Value = 0
                        rs.Fields("不課税_05").Value = 0
                        rs.Fields("課税収入_1101").Value = 0
                        rs.Fields("課税収入_1102").Value = 0
                        rs.Fields("課税収入_1103").Value = 0
                        rs.Fields("課税収入_1111").Value = 0
                        rs.Fields("課税収入_1112").Value = 0
                        rs.Fields("課税収入_1113").Value = 0
                        rs.Fields("課税収入_1121").Value = 0
                        rs.Fields("課税収入_1122").Value = 0
                        rs.Fields("課税収入_1123").Value = 0
                        rs.Fields("課税収入_1131").Value = 0
                        rs.Fields("課税収入_1132").Value = 0
                        rs.Fields("課税収入_1133").Value = 0
                        rs.Fields("課税収入_1141").Value = 0
                        rs.Fields("課税収入_1142").Value = 0
                        rs.Fields("課税収入_1143").Value = 0
                        rs.Fields("課税収入_1151").Value = 0
                        rs.Fields("課税収入_1152").Value = 0
                        rs.Fields("課税収入_1153").Value = 0
                        rs.Fields("課税収入_1161").Value = 0
                        rs.Fields("課税収入_1162").Value = 0
                        rs.Fields("課税収入_1163").Value = 0
                        rs.Fields("課税売上に係る課税仕入_51_8").Value = 0
                        rs.Fields("課税売上に係る課税仕入_51_10").Value = 0
                        rs.Fields("課税売上に係る課税仕入_51_K8").Value = 0
                        rs.Fields("非課税売上に係る課税仕入_61_8").Value = 0
                        rs.Fields("非課税売上に係る課税仕入_61_10").Value = 0
                        rs.Fields("非課税売上に係る課税仕入_61_K8").Value = 0
                        rs.Fields("共通課税仕入_71_8").Value = 0
                        rs.Fields("共通課税仕入_71_10").Value = 0
                        rs.Fields("共通課税仕入_71_K8").Value = 0

                        ' The sign from GetSyoriKubun decides which cumulative side is seeded with
                        ' the opening balance, replacing the zeros written above. For example, a
                        ' balance of 1000 with a negative sign gives 借方累計 0 and 貸方累計 1000. A
                        ' positive sign gives the reverse, and zero clears both sides.
                        Dim HenkanKingaku As Integer = ParentCode.GetSyoriKubun(rs.Fields("固定コード").Value)
                        If (HenkanKingaku < 0) Then
                            rs.Fields("借方累計").Value = 0
                            rs.Fields("貸方累計").Value = rs.Fields("残高").Value
                        ElseIf (HenkanKingaku > 0) Then
                            rs.Fields("借方累計").Value = rs.Fields("残高").Value
                            rs.Fields("貸方累計").Value = 0
                        Else
                            rs.Fields("借方累計").Value = 0
                            rs.Fields("貸方累計").Value = 0
                        End If
                        rs.Update()
                        If P_Bar.Value < P_Bar.Maximum Then P_Bar.Value = P_Bar.Value + 1
                        rs.MoveNext()
                    End While
                Else
                    ' With no rows for the business type, the method reports the code and stops.
                    ' The Finally blocks still close the recordset and reset the cursor.
                    MsgBox("期首残高移動中。期首残高の取得できませんでした。区分コード = " & BusinessType, MsgBoxStyle.Critical)
                    lblMsg.Text = ""
                    P_Bar.Value = 0
                    System.Windows.Forms.Cursor.Current = MousePoint_0
                    Exit Sub
                End If
                ' The Filter narrows the same recordset to one fixed code, and EOF after filtering
                ' shows whether that row exists. The values read from 980402's previous-year
                ' columns are written to 980402 itself and then to 980401.
                rs.Filter = "固定コード = " & 980402
                If Not rs.EOF Then
                    DengakuHaraiZan = If(IsDBNull(rs.Fields("前年度残高").Value), 0, rs.Fields("前年度残高").Value)
                    FuzokugyoHenkanZan = If(IsDBNull(rs.Fields("前年度内部取引_99").Value), 0, rs.Fields("前年度内部取引_99").Value)
                    FuzokugyoZan = If(IsDBNull(rs.Fields("前年度内部取引_98").Value), 0, rs.Fields("前年度内部取引_98").Value)
                    DengakuUkeZan = If(IsDBNull(rs.Fields("前年度内部取引_97").Value), 0, rs.Fields("前年度内部取引_97").Value)
                    rs.Fields("残高").Value = DengakuHaraiZan
                    rs.Fields("期首残高").Value = DengakuHaraiZan
                    rs.Fields("内部取引_99").Value = FuzokugyoHenkanZan
                    rs.Fields("内部取引_98").Value = FuzokugyoZan
                    rs.Fields("内部取引_97").Value = DengakuUkeZan
                    rs.Update()
                End If
                rs.Filter = "固定コード = " & 980401
                If Not rs.EOF Then
                    rs.Fields("残高").Value = DengakuHaraiZan
                    rs.Fields("期首残高").Value = DengakuHaraiZan
                    rs.Fields("内部取引_99").Value = FuzokugyoHenkanZan
                    rs.Fields("内部取引_98").Value = FuzokugyoZan
                    rs.Fields("内部取引_97").Value = DengakuUkeZan
                    rs.Update()
                End If
                ' 981000 becomes the new source, and its previous-year values are written to
                ' itself and then to 980901.
                rs.Filter = "固定コード = " & 981000
                If Not rs.EOF Then
                    DengakuHaraiZan = If(IsDBNull(rs.Fields("前年度残高").Value), 0, rs.Fields("前年度残高").Value)
                    FuzokugyoHenkanZan = If(IsDBNull(rs.Fields("前年度内部取引_99").Value), 0, rs.Fields("前年度内部取引_99").Value)
                    FuzokugyoZan = If(IsDBNull(rs.Fields("前年度内部取引_98").Value), 0, rs.Fields("前年度内部取引_98").Value)
                    DengakuUkeZan = If(IsDBNull(rs.Fields("前年度内部取引_97").Value), 0, rs.Fields("前年度内部取引_97").Value)
                    rs.Fields("残高").Value = DengakuHaraiZan
                    rs.Fields("期首残高").Value = DengakuHaraiZan
                    rs.Fields("内部取引_99").Value = FuzokugyoHenkanZan
                    rs.Fields("内部取引_98").Value = FuzokugyoZan
                    rs.Fields("内部取引_97").Value = DengakuUkeZan
                    rs.Update()
                End If
                rs.Filter = "固定コード = " & 980901
                If Not rs.EOF Then
                    rs.Fields("残高").Value = DengakuHaraiZan
                    rs.Fields("期首残高").Value = DengakuHaraiZan
                    rs.Fields("内部取引_99").Value = FuzokugyoHenkanZan
                    rs.Fields("内部取引_98").Value = FuzokugyoZan
                    rs.Fields("内部取引_97").Value = DengakuUkeZan
                    rs.Update()
                End If
                ' Reloads from 981000's previous-year columns, which the write above does not
                ' touch, so 980903 receives the same values that 980901 received.
                rs.Filter = "固定コード = " & 981000
                If Not rs.EOF Then
                    DengakuHaraiZan = If(IsDBNull(rs.Fields("前年度残高").Value), 0, rs.Fields("前年度残高").Value)
                    FuzokugyoHenkanZan = If(IsDBNull(rs.Fields("前年度内部取引_99").Value), 0, rs.Fields("前年度内部取引_99").Value)
                    FuzokugyoZan = If(IsDBNull(rs.Fields("前年度内部取引_98").Value), 0, rs.Fields("前年度内部取引_98").Value)
                    DengakuUkeZan = If(IsDBNull(rs.Fields("前年度内部取引_97").Value), 0, rs.Fields("前年度内部取引_97").Value)
                End If
                rs.Filter = "固定コード = " & 980903
                If Not rs.EOF Then
                    rs.Fields("残高").Value = DengakuHaraiZan
                    rs.Fields("期首残高").Value = DengakuHaraiZan
                    rs.Fields("内部取引_99").Value = FuzokugyoHenkanZan
                    rs.Fields("内部取引_98").Value = FuzokugyoZan
                    rs.Fields("内部取引_97").Value = DengakuUkeZan
                    rs.Update()
                End If
                rs.Filter = "固定コード = " & 981000
                If Not rs.EOF Then
                    DengakuHaraiZan = If(IsDBNull(rs.Fields("前年度残高").Value), 0, rs.Fields("前年度残高").Value)
                    FuzokugyoHenkanZan = If(IsDBNull(rs.Fields("前年度内部取引_99").Value), 0, rs.Fields("前年度内部取引_99").Value)
                    FuzokugyoZan = If(IsDBNull(rs.Fields("前年度内部取引_98").Value), 0, rs.Fields("前年度内部取引_98").Value)
                    DengakuUkeZan = If(IsDBNull(rs.Fields("前年度内部取引_97").Value), 0, rs.Fields("前年度内部取引_97").Value)
                End If
                ' Besides the current and opening columns, 990000 also has its previous-year
                ' internal-transaction columns overwritten with the carried values.
                rs.Filter = "固定コード = " & 990000
                If Not rs.EOF Then
                    rs.Fields("残高").Value = DengakuHaraiZan
                    rs.Fields("期首残高").Value = DengakuHaraiZan
                    rs.Fields("内部取引_99").Value = FuzokugyoHenkanZan
                    rs.Fields("内部取引_98").Value = FuzokugyoZan
                    rs.Fields("内部取引_97").Value = DengakuUkeZan

                    rs.Fields("前年度内部取引_99").Value = FuzokugyoHenkanZan
                    rs.Fields("前年度内部取引_98").Value = FuzokugyoZan
                    rs.Fields("前年度内部取引_97").Value = DengakuUkeZan
                    rs.Update()
                End If
                ' 980900 supplies the values for 990002. These are only read here and are not
                ' written back to 980900.
                rs.Filter = "固定コード = " & 980900
                If Not rs.EOF Then
                    DengakuHaraiZan = If(IsDBNull(rs.Fields("前年度残高").Value), 0, rs.Fields("前年度残高").Value)
                    FuzokugyoHenkanZan = If(IsDBNull(rs.Fields("前年度内部取引_99").Value), 0, rs.Fields("前年度内部取引_99").Value)
                    FuzokugyoZan = If(IsDBNull(rs.Fields("前年度内部取引_98").Value), 0, rs.Fields("前年度内部取引_98").Value)
                    DengakuUkeZan = If(IsDBNull(rs.Fields("前年度内部取引_97").Value), 0, rs.Fields("前年度内部取引_97").Value)
                End If
                rs.Filter = "固定コード = " & 990002
                If Not rs.EOF Then
                    ' For 990002 the current and opening balances are zero, and 980900's
                    ' previous-year balance is stored as this row's previous-year balance.
                    rs.Fields("残高").Value = 0
                    rs.Fields("期首残高").Value = 0
                    rs.Fields("前年度残高").Value = DengakuHaraiZan
                    rs.Fields("内部取引_99").Value = FuzokugyoHenkanZan
                    rs.Fields("内部取引_98").Value = FuzokugyoZan
                    rs.Fields("内部取引_97").Value = DengakuUkeZan

                    rs.Fields("前年度内部取引_99").Value = FuzokugyoHenkanZan
                    rs.Fields("前年度内部取引_98").Value = FuzokugyoZan
                    rs.Fields("前年度内部取引_97").Value = DengakuUkeZan
                    rs.Update()
                End If
            Finally
                rs.Close()
            End Try
            '=========================================================
            '繰越の実行
            '=========================================================

            Dim MyFirstDay As Date
            ' The fiscal year starts in FirstDay's month, in the year that keeps the start at or
            ' before the operating month. With an April start and OperateMonth 2 of 2025, 2 < 4,
            ' so the start is 2024/4/1. With OperateMonth 6 of 2025, the start is 2025/4/1.
            If OperateMonth < Month(FirstDay) Then
                MyFirstDay = New Date(OperateYear - 1, FirstDay.Month, 1)
            Else
                MyFirstDay = New Date(OperateYear, FirstDay.Month, 1)
            End If
            ' MyFinalDate is the first day of the operating month, for example "2025/2/1", and it
            ' serves as the loop's stop point.
            MyFirstDate = VB6.Format(MyFirstDay, "yyyy/M/d")
            MyFinalDate = OperateYear & "/" & OperateMonth & "/" & "1"

            sql = New System.Text.StringBuilder
            sql.AppendLine("SELECT")
            sql.AppendLine("  M_月次締.ID,")
            sql.AppendLine("  M_月次締.Year,")
            sql.AppendLine("  M_月次締.Month")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_月次締")
            sql.AppendLine("WHERE")
            sql.AppendLine("  M_月次締.事業区分 = " & BusinessType.ToString())
            sql.AppendLine("  AND M_月次締.処理フラグ = False")
            sql.AppendLine("ORDER BY")
            sql.AppendLine("  M_月次締.ID DESC")
            ' Reads the newest unclosed month again and refreshes the label before Initialization
            ' runs.
            rs = New Recordset
            rs.Open(sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
            Try
                If Not rs.EOF Then
                    OperateYear = rs.Fields("Year").Value
                    OperateMonth = rs.Fields("Month").Value
                    MDIForm1.lblOperateMonth.Text = " 処理月：" & OperateYear & "年 " & OperateMonth & "月分"
                End If
            Finally
                rs.Close()
            End Try
            ' Runs only after OperateYear, OperateMonth, MyFirstDate and MyFinalDate are set, and
            ' before any month is reprocessed.
            Call Initialization()

            Dim dtmTo As Date
            ' Option Strict Off lets the "yyyy/M/d" string convert implicitly to a Date here.
            dtmTo = MyFirstDate
            ' Compares "month/1" strings, so only the month numbers matter. When the operating
            ' month is the fiscal start month (for example "4/1" = "4/1"), the loop is skipped and
            ' only the final block below runs.
            If Month(FirstDay) & "/" & 1 <> OperateMonth & "/" & 1 Then
                ' The body runs for each month from the fiscal start up to, but not including, the
                ' operating month. For example, with a start of 2024/4/1 and a final date of
                ' 2024/7/1, April, May and June are processed. After June, dtmTo is 7/1, the day
                ' difference is 0, and the loop stops.
                Do

                    '伝票データを更新
                    Try
                        ' Ledger rows for this month and business type are deleted before
                        ' MoveMotocyou reposts them, so repeated runs do not duplicate entries.
                        ' Format$ with 'yyyy/m' yields an unpadded value such as '2024/4', which
                        ' matches the Year/Month string built here.
                        If MotocyouHandl = True Then
                            lblMsg.Text = Month(dtmTo) & "月分　元帳転記中．．．"
                            System.Windows.Forms.Application.DoEvents()
                            sql = New System.Text.StringBuilder
                            sql.AppendLine("DELETE")
                            sql.AppendLine("FROM")
                            sql.AppendLine("  M_元帳")
                            sql.AppendLine("WHERE")
                            sql.AppendLine("  M_元帳.事業区分 = " & BusinessType.ToString())
                            sql.AppendLine("  AND Format$([伝票日付], 'yyyy/m') = '" & Year(dtmTo) & "/" & Month(dtmTo) & "'")
                            DB.Execute(sql.ToString)
                            MoveMotocyou(Year(dtmTo), Month(dtmTo), P_Bar)
                        End If

                        lblMsg.Text = Month(dtmTo) & "月分　集計中．．．"
                        System.Windows.Forms.Application.DoEvents()
                        ' Within each month the order is posting, then totalling, then SetZandaka
                        ' for the month's balances, and the next month starts from those results.
                        T_Total_Total(Year(dtmTo), Month(dtmTo), P_Bar)

                        lblMsg.Text = Month(dtmTo) & "月分　月次処理中．．．"
                        System.Windows.Forms.Application.DoEvents()
                        SetZandaka(Year(dtmTo), Month(dtmTo), BusinessType, P_Bar)

                    Catch ex As Exception
                        ' A failing month is only written to the console. The loop still advances,
                        ' so later months are processed on top of whatever that month left behind.
                        Console.Write(ex.Message)
                    End Try
                    ' Moves to the first day of the next month, which the Loop Until test compares
                    ' with MyFinalDate.
                    dtmTo = DateAdd(DateInterval.Month, 1, dtmTo)
                Loop Until (DateDiff(DateInterval.Day, dtmTo, CDate(MyFinalDate)) <= 0)
            End If

            '伝票データを更新
            If MotocyouHandl = True Then
                ' dtmTo now holds the first day of the operating month, whether the loop ran or
                ' was skipped. This month is posted and totalled here, with no DELETE on M_元帳
                ' beforehand and no call to SetZandaka.
                lblMsg.Text = Month(dtmTo) & "月分　元帳転記中．．．"
                System.Windows.Forms.Application.DoEvents()
                MoveMotocyou(Year(dtmTo), Month(dtmTo), P_Bar)
            End If
            lblMsg.Text = Month(dtmTo) & "月分　集計中．．．"
            System.Windows.Forms.Application.DoEvents()
            T_Total_Total(Year(dtmTo), Month(dtmTo), P_Bar)

        Catch ex As Exception
            ' Errors outside the per-month handler end the whole run at that point and are shown
            ' to the user with the product name as the caption.
            System.Windows.Forms.MessageBox.Show(ex.Message, Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        Finally
            ' Runs on every exit path, including the early Exit Sub when no account rows were
            ' found.
            System.Windows.Forms.Cursor.Current = MousePoint_0
            lblMsg.Text = ""
        End Try
    End Sub

End Module
