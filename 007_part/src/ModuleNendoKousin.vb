' Carries accounting data from one fiscal year into the next and prepares the next year's file.
' Renewal reopens the DB connection on the old file and opens a second connection on the new file.
' It writes opening and prior-year balances for each account code, plus derived summary rows, then
' copies the highest budget version across. InitializNextDB empties the journal, ledger, totals
' and budget tables reached through DB and seeds one month-close row per facility code.
' HasUnecessryFile and IsYokuNen inspect a temporary file before a rerun. IsYokuNen and Renewal
' both leave DB attached to a different file than before the call.
Option Strict Off
Option Explicit On
Imports ADODB

Module ModuleNendoKousin

    ''' <summary>
    ''' Holds a ClassTotalCode. Renewal replaces it with a new instance built for the business type
    ''' it carries over, so its contents follow the most recent Renewal call.
    ''' </summary>
    Private ParentCode As ClassTotalCode

    ''' <summary>
    ''' 年度更新すると、次年度繰越、予算更新ファイルをコピーした時点で
    ''' 同時に作成されている仕訳関連テーブルが初期化されているので
    ''' 年度初期化処理の意味がない為、再実行する時は不要ファイル有りの
    ''' メッセージを出して終了します。
    ''' 削除は継続で削除して終了します。
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function HasUnecessryFile(oprtYear As Integer, DB As ADODB.Connection, tmpMdbNm As String, mdbNm As String) As Boolean
        ' Starts False, so a missing temporary file means there is no leftover file and the caller
        ' may proceed.
        Dim RetBool As Boolean = False
        ' A leftover file counts as unnecessary only when the temporary file exists and its
        ' earliest M_月次締 year is not oprtYear. A file whose earliest year matches oprtYear is
        ' treated as still belonging to this operation.
        If System.IO.File.Exists(tmpMdbNm) = True Then
            ' IsYokuNen closes DB and reopens it on mdbNm in its Finally, so after this call DB is
            ' attached to mdbNm whatever file it was on before.
            If IsYokuNen(oprtYear, DB, tmpMdbNm, mdbNm) = False Then
                RetBool = True
            Else
                ' The file exists but its earliest year equals oprtYear, so it is not reported as
                ' unnecessary.
                RetBool = False
            End If
        End If
        Return RetBool
    End Function

    ''' <summary>
    ''' 操作年の翌年と一致しますか
    ''' </summary>
    ''' <param name="oprtYear"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsYokuNen(oprtYear As Integer, DB As ADODB.Connection, tmpMdbNm As String, mdbNm As String) As Boolean
        ' Defaults to False, so an empty M_月次締 or a null minimum year reads as not matching.
        Dim RtnValue As Boolean = False

        ' State 0 is ADO's closed state. Closing an open connection first lets DBOpen reuse the
        ' same Connection object for the temporary file.
        If DB.State <> 0 Then
            DB.Close()
        End If

        ' This open sits outside the Try, so the Finally that reattaches DB to mdbNm runs only
        ' once this open has succeeded.
        DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;" _
                        & "Data Source=" & tmpMdbNm)
        Try
            Dim cRecord As ADODB.Recordset
            '取込み処理テーブル検索
            Dim sql As New System.Text.StringBuilder

            sql.AppendLine("SELECT")
            ' MIN(Year) picks the earliest year stored in the temporary file's month-close table.
            ' An aggregate over no rows still returns one row with a null value, which the
            ' IsDBNull check below turns into False.
            sql.AppendLine("  MIN(Year) AS 翌年")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_月次締")

            cRecord = New ADODB.Recordset
            ' Cursor type 0 is forward-only and lock type 1 is read-only, which is enough for
            ' reading one aggregate value.
            cRecord.Open(sql.ToString, DB, 0, 1)
            Try
                If cRecord.EOF = False Then
                    ' With Option Strict Off the field value is compared with oprtYear through
                    ' late binding. AndAlso keeps a null from reaching that comparison. A minimum
                    ' equal to oprtYear gives True and any other year gives False.
                    RtnValue = If(Not IsDBNull(cRecord.Fields("翌年").Value) AndAlso cRecord.Fields("翌年").Value = oprtYear, True, False)
                End If
            Finally
                cRecord.Close()
            End Try
        Finally
            ' The Finally both closes the temporary-file connection and reopens DB on mdbNm, so DB
            ' ends on the main file even when the query or the field read throws.
            DB.Close()
            DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;" _
                            & "Data Source=" & mdbNm)
        End Try

        Return RtnValue
    End Function

    ''' <summary>
    ''' 翌年度データベースを初期化（年度更新後の操作）
    ''' </summary>
    ''' <param name="SetYear"></param>
    ''' <remarks></remarks>
    Public Sub InitializNextDB(ByRef SetYear As Integer, Optional ByRef Bar1 As ProgressBar = Nothing, Optional ByRef Bar2 As ProgressBar = Nothing, _
    Optional ByRef lblMsg As System.Windows.Forms.Label = Nothing)
        Dim sql As System.Text.StringBuilder
        Dim cRecord1 As ADODB.Recordset
        Dim cRecord2 As ADODB.Recordset
        Dim P_NewStart As Date  '新決算期間開始
        Dim P_NewEnd As Date    '新決算期間終了
        Dim Z_No As Integer

        ' Although declared Optional, lblMsg, Bar1 and Bar2 are used without Nothing checks, so
        ' callers must pass all three.
        lblMsg.Text = "初期化準備中です..."
        ' Refresh repaints the label at once. The SQL below runs on the calling thread, and
        ' without the repaint the new text would not show until it finished.
        lblMsg.Refresh()

        ' The period is built as a year/month/day string and converted to Date by late binding
        ' with the current culture. It starts in SetYear on StartDate's month and day and ends in
        ' SetYear+1 on EndDate's month and day. So a start of month 4 day 1 and an end of month 3
        ' day 31 run from month 4 of SetYear to month 3 of the following year.
        P_NewStart = SetYear & "/" & StartDate.Month & "/" & StartDate.Day
        P_NewEnd = (SetYear + 1) & "/" & EndDate.Month & "/" & EndDate.Day

        ' Bar1 counts the table steps below, from 0 up to 9, and is bumped by one as each step
        ' finishes.
        With Bar1
            .Maximum = 9
            .Minimum = 0
            .Value = 0
        End With
        Bar2.Minimum = 0

        '残高テーブル初期化
        lblMsg.Text = "残高初期化中です..."
        lblMsg.Refresh()

        ' Bar2 shows progress within one step. It runs 0 to 100 around a single statement, or
        ' moves one tick per row where rows are looped over.
        Bar2.Value = 0
        sql = New System.Text.StringBuilder
        sql.AppendLine("DELETE")
        sql.AppendLine("FROM")
        sql.AppendLine("  H_残高")
        ' Removes every H_残高 row, since there is no WHERE clause. The statements in this method
        ' run one by one without a transaction, so an error part way through leaves the earlier
        ' tables already cleared.
        DB.Execute(sql.ToString)
        Bar2.Value = 100

        Bar1.Value = 1
        Bar2.Maximum = 100
        Bar2.Value = 0
        sql = New System.Text.StringBuilder
        ' Keeps the M_科目金額 rows, and so the account list, while zeroing every balance, budget,
        ' debit/credit total and tax-category amount. A column that must start each year at zero
        ' has to be added to this list; Renewal zeroes a similar list of its own.
        sql.AppendLine("UPDATE M_科目金額 SET")
        sql.AppendLine("  現在残高 = 0,")
        sql.AppendLine("  残高 = 0,")
        sql.AppendLine("  期首残高 = 0,")
        sql.AppendLine("  予算額1 = 0,")
        sql.AppendLine("  予算額2 = 0,")
        sql.AppendLine("  予算額3 = 0,")
        sql.AppendLine("  予算額4 = 0,")
        sql.AppendLine("  前年度予算額 = 0,")
        sql.AppendLine("  執行予算額 = 0,")
        sql.AppendLine("  仮想予算額 = 0,")
        sql.AppendLine("  借方計 = 0,")
        sql.AppendLine("  貸方計 = 0,")
        sql.AppendLine("  借方累計 = 0,")
        sql.AppendLine("  貸方累計 = 0,")
        sql.AppendLine("  未使用_00 = 0,")
        sql.AppendLine("  課税支出に係る特定収入_01 = 0,")
        sql.AppendLine("  使金不特定の特定収入_02 = 0,")
        sql.AppendLine("  特定収入以外の収入_03 = 0,")
        sql.AppendLine("  課税売上_11 = 0,")
        sql.AppendLine("  非課税売上_31 = 0,")
        sql.AppendLine("  課税売上に係る課税仕入_51 = 0,")
        sql.AppendLine("  非課税売上に係る課税仕入_61 = 0,")
        sql.AppendLine("  共通課税仕入_71 = 0,")
        sql.AppendLine("  課税支出外_81 = 0,")
        sql.AppendLine("  課税区分が未確定取引_90 = 0,")
        sql.AppendLine("  内部取引_99 = 0,")
        sql.AppendLine("  内部取引_98 = 0,")
        sql.AppendLine("  内部取引_97 = 0,")
        sql.AppendLine("  内部取引_91 = 0,")
        sql.AppendLine("  課税収入_111 = 0,")
        sql.AppendLine("  課税収入_112 = 0,")
        sql.AppendLine("  課税収入_113 = 0,")
        sql.AppendLine("  課税収入_114 = 0,")
        sql.AppendLine("  課税収入_115 = 0,")
        sql.AppendLine("  課税収入_116 = 0,")
        sql.AppendLine("  不課税_05 = 0,")
        '2014/08/27 手動内部取引追加
        sql.AppendLine("  手動内部取引 = 0,")
        'ClassKamoku.KAMOKU_SIKINに対応して追加
        sql.AppendLine("  課税収入_1101 = 0,")
        sql.AppendLine("  課税収入_1102 = 0,")
        sql.AppendLine("  課税収入_1103 = 0,")
        sql.AppendLine("  課税収入_1111 = 0,")
        sql.AppendLine("  課税収入_1112 = 0,")
        sql.AppendLine("  課税収入_1113 = 0,")
        sql.AppendLine("  課税収入_1121 = 0,")
        sql.AppendLine("  課税収入_1122 = 0,")
        sql.AppendLine("  課税収入_1123 = 0,")
        sql.AppendLine("  課税収入_1131 = 0,")
        sql.AppendLine("  課税収入_1132 = 0,")
        sql.AppendLine("  課税収入_1133 = 0,")
        sql.AppendLine("  課税収入_1141 = 0,")
        sql.AppendLine("  課税収入_1142 = 0,")
        sql.AppendLine("  課税収入_1143 = 0,")
        sql.AppendLine("  課税収入_1151 = 0,")
        sql.AppendLine("  課税収入_1152 = 0,")
        sql.AppendLine("  課税収入_1153 = 0,")
        sql.AppendLine("  課税収入_1161 = 0,")
        sql.AppendLine("  課税収入_1162 = 0,")
        sql.AppendLine("  課税収入_1163 = 0,")
        sql.AppendLine("  課税売上に係る課税仕入_51_8 = 0,")
        sql.AppendLine("  課税売上に係る課税仕入_51_10 = 0,")
        sql.AppendLine("  課税売上に係る課税仕入_51_K8 = 0,")
        sql.AppendLine("  非課税売上に係る課税仕入_61_8 = 0,")
        sql.AppendLine("  非課税売上に係る課税仕入_61_10 = 0,")
        sql.AppendLine("  非課税売上に係る課税仕入_61_K8 = 0,")
        sql.AppendLine("  共通課税仕入_71_8 = 0,")
        sql.AppendLine("  共通課税仕入_71_10 = 0,")
        ' The last column carries no trailing comma; keep it that way when appending columns, or
        ' the UPDATE becomes invalid SQL.
        sql.AppendLine("  共通課税仕入_71_K8 = 0")
        DB.Execute(sql.ToString)
        Bar1.Value = 2
        Bar2.Value = 100

        '月次締テーブル初期化
        Bar2.Value = 0
        lblMsg.Text = "月次締め初期化中です..."
        lblMsg.Refresh()

        sql = New System.Text.StringBuilder
        sql.AppendLine("DELETE")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_月次締")
        ' The month-close table is emptied first and then rebuilt below, with one open row per
        ' facility code for the first month of the new period.
        DB.Execute(sql.ToString)

        sql = New System.Text.StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  *")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_月次締")

        cRecord1 = New ADODB.Recordset
        ' Opening the now-empty M_月次締 with a keyset cursor (1) and pessimistic locking (2) gives
        ' an updatable recordset that AddNew can insert through.
        cRecord1.Open(sql.ToString, DB, 1, 2)

        sql = New System.Text.StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  M_施設経理区分.Code")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_施設経理区分")
        sql.AppendLine("ORDER BY")
        sql.AppendLine("  M_施設経理区分.Code")

        cRecord2 = New ADODB.Recordset
        ' Rows come back ordered by Code, so the IDs assigned below follow code order.
        cRecord2.Open(sql.ToString, DB, 1, 2)
        Try
            If cRecord2.EOF = False Then
                ' MoveLast then MoveFirst lets RecordCount settle before it sizes Bar2.
                cRecord2.MoveLast()
                cRecord2.MoveFirst()

                ' The maximum is one more than the row count, so Bar2 stops one short of full.
                ' Three facility codes give a maximum of 4 and a final value of 3.
                Bar2.Maximum = cRecord2.RecordCount + 1
                ' IDs restart at 1 on every run, which is consistent because the table was just
                ' emptied. Codes ordered A, B, C get IDs 1, 2 and 3.
                Z_No = 1
                Do
                    cRecord1.AddNew()
                    cRecord1.Fields("ID").Value = Z_No
                    cRecord1.Fields("事業区分").Value = cRecord2.Fields("Code").Value
                    ' Year and Month come from P_NewStart, so every seeded row refers to the first
                    ' month of the new period, with its processing flag False and its processing
                    ' date null.
                    cRecord1.Fields("Year").Value = P_NewStart.Year
                    cRecord1.Fields("Month").Value = P_NewStart.Month
                    cRecord1.Fields("処理フラグ").Value = False
                    cRecord1.Fields("処理日").Value = System.DBNull.Value
                    cRecord1.Update()

                    cRecord2.MoveNext()
                    Bar2.Value = Bar2.Value + 1
                    Z_No = Z_No + 1
                Loop Until cRecord2.EOF
            End If
        Finally
            ' Both recordsets are closed here. The cRecord1 object is reopened on M_予算処理 further
            ' down, which ADO allows on a closed Recordset.
            cRecord2.Close()
            cRecord1.Close()
        End Try

        '元帳テーブル初期化
        Bar1.Value = 3
        Bar2.Value = 0
        Bar2.Maximum = 100
        lblMsg.Text = "元帳初期化中です..."
        lblMsg.Refresh()

        sql = New System.Text.StringBuilder
        sql.AppendLine("DELETE")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_元帳")
        ' Clears the ledger table outright, with no filter.
        DB.Execute(sql.ToString)
        Bar2.Value = 100

        '集計ファイル初期化
        Bar1.Value = 4
        Bar2.Value = 0
        Bar2.Maximum = 100
        lblMsg.Text = "集計初期化中です..."
        lblMsg.Refresh()

        sql = New System.Text.StringBuilder
        sql.AppendLine("DELETE")
        sql.AppendLine("FROM")
        sql.AppendLine("  T_集計")
        DB.Execute(sql.ToString)
        Bar2.Value = 100

        '伝票テーブル初期化
        Bar1.Value = 5
        Bar2.Value = 0
        Bar2.Maximum = 100
        lblMsg.Text = "伝票初期化中です..."
        lblMsg.Refresh()

        sql = New System.Text.StringBuilder
        sql.AppendLine("DELETE")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_仕訳伝票")
        ' Journal headers are deleted first and their detail rows in M_仕訳伝票Sub next. Both tables
        ' end empty either way; the split only lets Bar2 show 50 between the two.
        DB.Execute(sql.ToString)
        Bar2.Value = 50

        sql = New System.Text.StringBuilder
        sql.AppendLine("DELETE")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_仕訳伝票Sub")
        DB.Execute(sql.ToString)
        Bar1.Value = 6
        Bar2.Value = 100

        '予算処理テーブル ロック解除
        Bar2.Value = 0
        lblMsg.Text = "予算処理初期化中です..."
        lblMsg.Refresh()

        sql = New System.Text.StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  *")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_予算処理")

        ' Rows in M_予算処理 are kept and only unlocked. Each row's 予算Locked is set to 0 one at a time
        ' through this keyset, pessimistically locked recordset.
        cRecord1.Open(sql.ToString, DB, 1, 2)
        Try
            If cRecord1.EOF = False Then
                cRecord1.MoveLast()
                cRecord1.MoveFirst()

                Bar2.Maximum = cRecord1.RecordCount + 1

                Do
                    ' Each row is written back with its own Update before MoveNext, so a failure
                    ' part way leaves the earlier rows already unlocked.
                    cRecord1.Fields("予算Locked").Value = 0
                    cRecord1.Update()
                    cRecord1.MoveNext()
                    Bar2.Value = Bar2.Value + 1
                Loop Until cRecord1.EOF
            End If
        Finally
            cRecord1.Close()
        End Try

        '予算テーブル初期化
        Bar1.Value = 7
        Bar2.Value = 0
        Bar2.Maximum = 100
        lblMsg.Text = "予算初期化中です..."
        lblMsg.Refresh()

        sql = New System.Text.StringBuilder
        sql.AppendLine("DELETE")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_予算")
        ' Deletes every budget row of every version (設定回数) and business type. Renewal, in
        ' contrast, deletes only selected versions for one business type.
        DB.Execute(sql.ToString)
        Bar1.Value = 8
        Bar2.Value = 100

        Bar2.Value = 0
        Bar2.Maximum = 100

        '月次一括未払テーブル初期化
        sql = New System.Text.StringBuilder
        sql.AppendLine("DELETE")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_月次一括未払")
        ' The monthly lump-sum unpaid headers and their detail table are both emptied without a
        ' filter, so no detail row outlives its header.
        DB.Execute(sql.ToString)

        '月次一括未払入力明細テーブル初期化
        sql = New System.Text.StringBuilder
        sql.AppendLine("DELETE")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_月次一括未払入力明細")
        DB.Execute(sql.ToString)

        ' Bar1 reaches its maximum of 9 only here, after the last delete.
        Bar1.Value = 9
        Bar2.Value = 100
        lblMsg.Text = "年度データ初期化は完了しました。"
        lblMsg.Refresh()
    End Sub

    ''' <summary>
    ''' Carries one account's carried-over amount (ZenZan) and its 内部取引 99, 98 and 97 totals. Tax91
    ''' is filled only in the budget part of Renewal.
    ''' </summary>
    Public Structure stZandaka
        Dim ZenZan As Decimal
        Dim Tax99 As Decimal
        Dim Tax98 As Decimal
        Dim Tax97 As Decimal
        Dim Tax91 As Decimal
    End Structure

    ''' <summary>
    ''' Runs in two phases over two connections. DB is reopened on OldDB_Name and only read, while
    ''' SinDB on NewDB_Name receives every write. Phase one rewrites the new file's M_科目金額 rows for
    ''' BusinessType and its summary codes. Phase two copies the old file's highest budget version
    ''' into version 0. The new file must already hold the account rows, since no M_科目金額 row is
    ''' inserted.
    ''' </summary>
    Public Sub Renewal(ByRef P_Bar As ProgressBar, ByRef BusinessType As Integer, ByRef OldDB_Name As String, ByRef NewDB_Name As String, Optional ByRef lblMsg As System.Windows.Forms.Label = Nothing)
        '年度更新処理を実行

        '残高更新
        lblMsg.Text = "残高更新中です..."
        ' lblMsg is Optional but used without a Nothing check, as is P_Bar, so callers must pass
        ' both.
        lblMsg.Refresh()

        Dim sql As System.Text.StringBuilder
        Dim cRsZanS As ADODB.Recordset
        Dim cRsZanN As ADODB.Recordset

        ' DB is closed and reopened on the old year's file and stays there after Renewal returns.
        ' Code that expects DB on another file must reopen it afterwards.
        DB.Close()
        DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;" _
                        & "Data Source=" & OldDB_Name)

        ' SinDB is a local connection to the new year's file. Every write in this method goes
        ' through it.
        Dim SinDB As New ADODB.Connection
        DBOpen(SinDB, "Provider=Microsoft.Jet.OLEDB.4.0;" _
                        & "Data Source=" & NewDB_Name)
        Try

        sql = New System.Text.StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  M_科目.固定コード,")
        sql.AppendLine("  M_科目.事業区分,")
        sql.AppendLine("  T_集計.Year,")
        sql.AppendLine("  T_集計.Month,")
        ' Nulls are turned into 0 in SQL, so the arithmetic for 式現在残高 never meets a null.
        sql.AppendLine("  IIf(IsNull([残高]),0,[残高]) AS 式残高,")
        sql.AppendLine("  IIf(IsNull([T_集計].[借方計]),0,[T_集計].[借方計]) AS 式借方計,")
        sql.AppendLine("  IIf(IsNull([T_集計].[貸方計]),0,[T_集計].[貸方計]) AS 式貸方計,")
        ' 式現在残高 = 式残高 + 借方計×処理区分 − 貸方計×処理区分, so 処理区分 decides which side increases the balance.
        ' With 残高 1000, 借方計 300 and 貸方計 100, a 処理区分 of 1 gives 1200 and −1 gives 800.
        sql.AppendLine("  [式残高]+[式借方計]*[処理区分]-[式貸方計]*[処理区分] AS 式現在残高,")
        '2014/08/27 手動内部取引
        sql.AppendLine("  IIf(IsNull(M_科目金額.手動内部取引),0,M_科目金額.手動内部取引) AS 手動内部取引,")
        ' Each 式内部取引_9x集計 adds the M_科目金額 figure to the T_集計 figure for the same code; 50 in
        ' M_科目金額 and 20 in T_集計 give 70.
        sql.AppendLine("  IIf(IsNull(M_科目金額.内部取引_91),0,M_科目金額.内部取引_91) + IIf(IsNull(T_集計.内部取引_91),0,T_集計.内部取引_91) AS 式内部取引_91集計,")
        sql.AppendLine("  IIf(IsNull(M_科目金額.内部取引_97),0,M_科目金額.内部取引_97) + IIf(IsNull(T_集計.内部取引_97),0,T_集計.内部取引_97) AS 式内部取引_97集計,")
        sql.AppendLine("  IIf(IsNull(M_科目金額.内部取引_98),0,M_科目金額.内部取引_98) + IIf(IsNull(T_集計.内部取引_98),0,T_集計.内部取引_98) AS 式内部取引_98集計,")
        sql.AppendLine("  IIf(IsNull(M_科目金額.内部取引_99),0,M_科目金額.内部取引_99) + IIf(IsNull(T_集計.内部取引_99),0,T_集計.内部取引_99) AS 式内部取引_99集計")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_科目")
        sql.AppendLine("  INNER JOIN (M_科目金額")
        ' The LEFT JOIN keeps accounts that have no T_集計 row. Their T_集計 columns come back null
        ' and are zeroed by the IIf expressions above.
        sql.AppendLine("  LEFT JOIN T_集計 ON (M_科目金額.事業区分 = T_集計.事業区分)")
        sql.AppendLine("  AND (M_科目金額.固定コード = T_集計.固定コード))")
        sql.AppendLine("  ON (M_科目.固定コード = M_科目金額.固定コード)")
        sql.AppendLine("  AND (M_科目.事業区分 = M_科目金額.事業区分)")
        sql.AppendLine("WHERE")
        sql.AppendLine("  M_科目.事業区分 = " & BusinessType.ToString)

        cRsZanS = New ADODB.Recordset
        'ClientサイドカーソルにしないとOptimize設定できない
        cRsZanS.CursorLocation = 3
        cRsZanS.Open(sql.ToString, DB, 0, 1)
        ' Marking 固定コード with Optimize builds a local index on it, which serves the many lookups by
        ' code that follow.
        cRsZanS.Fields("固定コード").Properties("Optimize").Value = True


        sql = New System.Text.StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  *")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_科目金額")
        sql.AppendLine("WHERE")
        sql.AppendLine("  事業区分=" & BusinessType.ToString)
        cRsZanN = New ADODB.Recordset
        'ClientサイドカーソルにしないとOptimize設定できない
        cRsZanN.CursorLocation = 3
        ' The new file's rows are opened updatable on SinDB; this is the recordset the loop
        ' rewrites in place, row by row.
        cRsZanN.Open(sql.ToString, SinDB, 1, 2)
        cRsZanN.Fields("固定コード").Properties("Optimize").Value = True

        '勘定科目数だけ繰り返す
        ParentCode = New ClassTotalCode(BusinessType)

        Try
            ' If the new file has no M_科目金額 rows for BusinessType, the whole balance phase is
            ' skipped, including every summary row below.
            If cRsZanN.EOF = False Then
                With P_Bar
                    cRsZanN.MoveLast()
                    cRsZanN.MoveFirst()
                    .Value = 0
                    .Minimum = 0
                    ' The maximum is one more than the row count, matching the guard below that
                    ' stops increments at the maximum.
                    .Maximum = cRsZanN.RecordCount + 1
                End With

                ' These holders are filled one code at a time after the loop. Each is zeroed right
                ' before its lookup, so a code missing from the old file contributes 0 to the
                ' sums.
                Dim cMstZanS990000 As stZandaka
                Dim cMstZanS980001 As stZandaka
                Dim cMstZanS980002 As stZandaka
                Dim cMstZanS980101 As stZandaka
                Dim cMstZanS980102 As stZandaka
                Dim cMstZanS980201 As stZandaka
                Dim cMstZanS980202 As stZandaka
                Dim cMstZanS980401 As stZandaka
                Dim cMstZanS980501 As stZandaka
                Dim cMstZanS980601 As stZandaka
                Dim cMstZanS980801 As stZandaka
                Dim cMstZanS980502 As stZandaka
                Dim cMstZanS980602 As stZandaka
                Dim cMstZanS980802 As stZandaka
                Dim cMstZanS980901 As stZandaka
                Dim cMstZanS850000 As stZandaka
                Dim cMstZanS860000 As stZandaka
                Dim cMstZanS870000 As stZandaka
                Dim cMstZanS880000 As stZandaka
                Dim BetuDir_Z As Integer
                Do
                    ' Declared inside the loop without an initializer, so VB keeps its value from
                    ' the previous pass. The explicit zeroing below, together with resetting
                    ' BetuDir_Z, stops one account's old-year figures from leaking into the next
                    ' account when no old row is found.
                    Dim cMstZanS910000 As stZandaka
                    With cMstZanS910000
                        .ZenZan = 0
                        .Tax99 = 0
                        .Tax98 = 0
                        .Tax97 = 0
                    End With

                    BetuDir_Z = 0

                    ' The code of the current new-file row is used to look up the matching row of
                    ' the old file's balance query. The code treats EOF afterwards as no match.
                    Dim sFilter As String = "固定コード = " & cRsZanN.Fields("固定コード").Value.ToString
                    cRsZanS = ADOFindFirst(cRsZanS, sFilter)

                    ' With no match, the account carries over with a zero balance, zero 内部取引 and
                    ' 手動内部取引 0.
                    If cRsZanS.EOF = False Then
                        '本年度残高がある場合実行
                        cMstZanS910000.ZenZan = If(IsDBNull(cRsZanS.Fields("式現在残高").Value) = True, 0, cRsZanS.Fields("式現在残高").Value)
                        cMstZanS910000.Tax99 = If(IsDBNull(cRsZanS.Fields("式内部取引_99集計").Value) = True, 0, cRsZanS.Fields("式内部取引_99集計").Value)
                        cMstZanS910000.Tax98 = If(IsDBNull(cRsZanS.Fields("式内部取引_98集計").Value) = True, 0, cRsZanS.Fields("式内部取引_98集計").Value)
                        cMstZanS910000.Tax97 = If(IsDBNull(cRsZanS.Fields("式内部取引_97集計").Value) = True, 0, cRsZanS.Fields("式内部取引_97集計").Value)
                        ' 手動内部取引 is taken from the old file's M_科目金額 as it stands; it is not
                        ' summed with T_集計 like the other internal-transaction figures.
                        BetuDir_Z = If(IsDBNull(cRsZanS.Fields("手動内部取引").Value) = True, 0, cRsZanS.Fields("手動内部取引").Value)
                    End If

                    ' Codes below 300000, plus 990100 and 990200, take the balance-sheet branch,
                    ' which keeps the closing balance as the new 残高 and 期首残高. All other codes
                    ' start the year at zero. Code 120000 with 式現在残高 1200 opens at 1200, while
                    ' code 500000 opens at 0.
                    If CInt(cRsZanN.Fields("固定コード").Value) < 300000 OrElse _
                            CInt(cRsZanN.Fields("固定コード").Value) = 990100 OrElse _
                            CInt(cRsZanN.Fields("固定コード").Value) = 990200 Then
                        'B/S項目
                        cRsZanN.Fields("残高").Value = cMstZanS910000.ZenZan
                        cRsZanN.Fields("期首残高").Value = cMstZanS910000.ZenZan
                        cRsZanN.Fields("内部取引_99").Value = cMstZanS910000.Tax99
                        cRsZanN.Fields("内部取引_98").Value = cMstZanS910000.Tax98
                        cRsZanN.Fields("内部取引_97").Value = cMstZanS910000.Tax97
                    Else
                        'P/L項目
                        cRsZanN.Fields("残高").Value = 0
                        cRsZanN.Fields("期首残高").Value = 0
                        cRsZanN.Fields("内部取引_99").Value = 0
                        cRsZanN.Fields("内部取引_98").Value = 0
                        cRsZanN.Fields("内部取引_97").Value = 0
                    End If

                    'B/S,P/L共通
                    cRsZanN.Fields("前年度予算額").Value = 0    '繰越時にはで前年度予算額を0にする
                    cRsZanN.Fields("予算額1").Value = 0         '繰越時にはで予算額を0にする
                    ' Every account, balance-sheet or not, records the old closing balance in
                    ' 前年度残高. The summary-code steps after the loop overwrite it for their own
                    ' codes.
                    cRsZanN.Fields("前年度残高").Value = cMstZanS910000.ZenZan       '前年度末残高
                    cRsZanN.Fields("借方計").Value = 0          '当会計年度の借方計を0にする
                    cRsZanN.Fields("貸方計").Value = 0          '当会計年度の貸方計を0にする
                    cRsZanN.Fields("借方累計").Value = 0        '当会計年度の借方累計を0にする
                    cRsZanN.Fields("貸方累計").Value = 0        '当会計年度の貸方累計を0にする
                    ' Tax-category accumulators are zeroed for the new year. Columns not named in
                    ' this block, such as 予算額2 to 予算額4 and 現在残高, keep whatever the new file
                    ' already holds.
                    cRsZanN.Fields("未使用_00").Value = 0
                    cRsZanN.Fields("課税支出に係る特定収入_01").Value = 0
                    cRsZanN.Fields("使金不特定の特定収入_02").Value = 0
                    cRsZanN.Fields("特定収入以外の収入_03").Value = 0
                    cRsZanN.Fields("課税売上_11").Value = 0
                    cRsZanN.Fields("非課税売上_31").Value = 0
                    cRsZanN.Fields("課税売上に係る課税仕入_51").Value = 0
                    cRsZanN.Fields("非課税売上に係る課税仕入_61").Value = 0
                    cRsZanN.Fields("共通課税仕入_71").Value = 0
                    cRsZanN.Fields("課税支出外_81").Value = 0
                    cRsZanN.Fields("課税区分が未確定取引_90").Value = 0
                    cRsZanN.Fields("課税収入_111").Value = 0
                    cRsZanN.Fields("課税収入_112").Value = 0
                    cRsZanN.Fields("課税収入_113").Value = 0
                    cRsZanN.Fields("課税収入_114").Value = 0
                    cRsZanN.Fields("課税収入_115").Value = 0
                    cRsZanN.Fields("課税収入_116").Value = 0
                    cRsZanN.Fields("不課税_05").Value = 0

                    cRsZanN.Fields("課税収入_1101").Value = 0
                    cRsZanN.Fields("課税収入_1102").Value = 0
                    cRsZanN.Fields("課税収入_1103").Value = 0
                    cRsZanN.Fields("課税収入_1111").Value = 0
                    cRsZanN.Fields("課税収入_1112").Value = 0
                    cRsZanN.Fields("課税収入_1113").Value = 0
                    cRsZanN.Fields("課税収入_1121").Value = 0
                    cRsZanN.Fields("課税収入_1122").Value = 0
                    cRsZanN.Fields("課税収入_1123").Value = 0
                    cRsZanN.Fields("課税収入_1131").Value = 0
                    cRsZanN.Fields("課税収入_1132").Value = 0
                    cRsZanN.Fields("課税収入_1133").Value = 0
                    cRsZanN.Fields("課税収入_1141").Value = 0
                    cRsZanN.Fields("課税収入_1142").Value = 0
                    cRsZanN.Fields("課税収入_1143").Value = 0
                    cRsZanN.Fields("課税収入_1151").Value = 0
                    cRsZanN.Fields("課税収入_1152").Value = 0
                    cRsZanN.Fields("課税収入_1153").Value = 0
                    cRsZanN.Fields("課税収入_1161").Value = 0
                    cRsZanN.Fields("課税収入_1162").Value = 0
                    cRsZanN.Fields("課税収入_1163").Value = 0

                    cRsZanN.Fields("課税売上に係る課税仕入_51_8").Value = 0
                    cRsZanN.Fields("課税売上に係る課税仕入_51_10").Value = 0
                    cRsZanN.Fields("課税売上に係る課税仕入_51_K8").Value = 0

                    cRsZanN.Fields("非課税売上に係る課税仕入_61_8").Value = 0
                    cRsZanN.Fields("非課税売上に係る課税仕入_61_10").Value = 0
                    cRsZanN.Fields("非課税売上に係る課税仕入_61_K8").Value = 0

                    cRsZanN.Fields("共通課税仕入_71_8").Value = 0
                    cRsZanN.Fields("共通課税仕入_71_10").Value = 0
                    cRsZanN.Fields("共通課税仕入_71_K8").Value = 0

                    ' The old year's 内部取引 totals go into the 前年度 columns for every account. This
                    ' includes the non-balance-sheet accounts, whose current 内部取引 columns were
                    ' zeroed above.
                    cRsZanN.Fields("前年度内部取引_99").Value = cMstZanS910000.Tax99
                    cRsZanN.Fields("前年度内部取引_98").Value = cMstZanS910000.Tax98
                    cRsZanN.Fields("前年度内部取引_97").Value = cMstZanS910000.Tax97
                    cRsZanN.Fields("手動内部取引").Value = BetuDir_Z

                    ' Each row is saved individually before MoveNext, so rows already passed stay
                    ' written if a later row fails.
                    cRsZanN.Update()
                    cRsZanN.MoveNext()
                    ' Guarded so the bar never goes past its maximum, since ProgressBar throws
                    ' when Value exceeds Maximum.
                    If P_Bar.Value < P_Bar.Maximum Then
                        P_Bar.Value = P_Bar.Value + 1
                    End If
                Loop Until cRsZanN.EOF = True

                ' After the loop, the old file's figures for a fixed set of summary codes are
                ' read. Each holder is zeroed first, so a code absent from the old file counts as
                ' 0.
                cMstZanS980001.ZenZan = 0 : cMstZanS980001.Tax99 = 0 : cMstZanS980001.Tax98 = 0 : cMstZanS980001.Tax97 = 0
                Dim sFilter1 As String = "固定コード = " & 980001.ToString    '前期繰越収支均衡特定資産取崩額　社会福祉充実資産に対する当期末特定資産取得額（マイナス）
                cRsZanS = ADOFindFirst(cRsZanS, sFilter1)
                If cRsZanS.EOF = False Then
                    cMstZanS980001.ZenZan = If(IsDBNull(cRsZanS.Fields("式現在残高").Value) = True, 0, cRsZanS.Fields("式現在残高").Value)
                    cMstZanS980001.Tax99 = If(IsDBNull(cRsZanS.Fields("式内部取引_99集計").Value) = True, 0, cRsZanS.Fields("式内部取引_99集計").Value)
                    cMstZanS980001.Tax98 = If(IsDBNull(cRsZanS.Fields("式内部取引_98集計").Value) = True, 0, cRsZanS.Fields("式内部取引_98集計").Value)
                    cMstZanS980001.Tax97 = If(IsDBNull(cRsZanS.Fields("式内部取引_97集計").Value) = True, 0, cRsZanS.Fields("式内部取引_97集計").Value)
                End If

                cMstZanS980002.ZenZan = 0 : cMstZanS980002.Tax99 = 0 : cMstZanS980002.Tax98 = 0 : cMstZanS980002.Tax97 = 0
                Dim sFilter2 As String = "固定コード = " & 980002.ToString    '前期繰越積立金及び引当金取崩額
                cRsZanS = ADOFindFirst(cRsZanS, sFilter2)
                If cRsZanS.EOF = False Then
                    cMstZanS980002.ZenZan = If(IsDBNull(cRsZanS.Fields("式現在残高").Value) = True, 0, cRsZanS.Fields("式現在残高").Value)
                    cMstZanS980002.Tax99 = If(IsDBNull(cRsZanS.Fields("式内部取引_99集計").Value) = True, 0, cRsZanS.Fields("式内部取引_99集計").Value)
                    cMstZanS980002.Tax98 = If(IsDBNull(cRsZanS.Fields("式内部取引_98集計").Value) = True, 0, cRsZanS.Fields("式内部取引_98集計").Value)
                    cMstZanS980002.Tax97 = If(IsDBNull(cRsZanS.Fields("式内部取引_97集計").Value) = True, 0, cRsZanS.Fields("式内部取引_97集計").Value)
                End If

                cMstZanS980101.ZenZan = 0 : cMstZanS980101.Tax99 = 0 : cMstZanS980101.Tax98 = 0 : cMstZanS980101.Tax97 = 0
                Dim sFilter3 As String = "固定コード = " & 980101.ToString    '退職手当等支出
                cRsZanS = ADOFindFirst(cRsZanS, sFilter3)
                If cRsZanS.EOF = False Then
                    cMstZanS980101.ZenZan = If(IsDBNull(cRsZanS.Fields("式現在残高").Value) = True, 0, cRsZanS.Fields("式現在残高").Value)
                    cMstZanS980101.Tax99 = If(IsDBNull(cRsZanS.Fields("式内部取引_99集計").Value) = True, 0, cRsZanS.Fields("式内部取引_99集計").Value)
                    cMstZanS980101.Tax98 = If(IsDBNull(cRsZanS.Fields("式内部取引_98集計").Value) = True, 0, cRsZanS.Fields("式内部取引_98集計").Value)
                    cMstZanS980101.Tax97 = If(IsDBNull(cRsZanS.Fields("式内部取引_97集計").Value) = True, 0, cRsZanS.Fields("式内部取引_97集計").Value)
                End If

                cMstZanS980102.ZenZan = 0 : cMstZanS980102.Tax99 = 0 : cMstZanS980102.Tax98 = 0 : cMstZanS980102.Tax97 = 0
                Dim sFilter4 As String = "固定コード = " & 980102.ToString    '退職給付引当資産支出
                cRsZanS = ADOFindFirst(cRsZanS, sFilter4)
                If cRsZanS.EOF = False Then
                    cMstZanS980102.ZenZan = If(IsDBNull(cRsZanS.Fields("式現在残高").Value) = True, 0, cRsZanS.Fields("式現在残高").Value)
                    cMstZanS980102.Tax99 = If(IsDBNull(cRsZanS.Fields("式内部取引_99集計").Value) = True, 0, cRsZanS.Fields("式内部取引_99集計").Value)
                    cMstZanS980102.Tax98 = If(IsDBNull(cRsZanS.Fields("式内部取引_98集計").Value) = True, 0, cRsZanS.Fields("式内部取引_98集計").Value)
                    cMstZanS980102.Tax97 = If(IsDBNull(cRsZanS.Fields("式内部取引_97集計").Value) = True, 0, cRsZanS.Fields("式内部取引_97集計").Value)
                End If

                cMstZanS980201.ZenZan = 0 : cMstZanS980201.Tax99 = 0 : cMstZanS980201.Tax98 = 0 : cMstZanS980201.Tax97 = 0
                Dim sFilter5 As String = "固定コード = " & 980201.ToString    '積立金及び引当金積立額
                cRsZanS = ADOFindFirst(cRsZanS, sFilter5)
                If cRsZanS.EOF = False Then
                    cMstZanS980201.ZenZan = If(IsDBNull(cRsZanS.Fields("式現在残高").Value) = True, 0, cRsZanS.Fields("式現在残高").Value)
                    cMstZanS980201.Tax99 = If(IsDBNull(cRsZanS.Fields("式内部取引_99集計").Value) = True, 0, cRsZanS.Fields("式内部取引_99集計").Value)
                    cMstZanS980201.Tax98 = If(IsDBNull(cRsZanS.Fields("式内部取引_98集計").Value) = True, 0, cRsZanS.Fields("式内部取引_98集計").Value)
                    cMstZanS980201.Tax97 = If(IsDBNull(cRsZanS.Fields("式内部取引_97集計").Value) = True, 0, cRsZanS.Fields("式内部取引_97集計").Value)
                End If

                cMstZanS980202.ZenZan = 0 : cMstZanS980202.Tax99 = 0 : cMstZanS980202.Tax98 = 0 : cMstZanS980202.Tax97 = 0
                Dim sFilter6 As String = "固定コード = " & 980202.ToString    '退職給付引当資産繰入支出
                cRsZanS = ADOFindFirst(cRsZanS, sFilter6)
                If cRsZanS.EOF = False Then
                    cMstZanS980202.ZenZan = If(IsDBNull(cRsZanS.Fields("式現在残高").Value) = True, 0, cRsZanS.Fields("式現在残高").Value)
                    cMstZanS980202.Tax99 = If(IsDBNull(cRsZanS.Fields("式内部取引_99集計").Value) = True, 0, cRsZanS.Fields("式内部取引_99集計").Value)
                    cMstZanS980202.Tax98 = If(IsDBNull(cRsZanS.Fields("式内部取引_98集計").Value) = True, 0, cRsZanS.Fields("式内部取引_98集計").Value)
                    cMstZanS980202.Tax97 = If(IsDBNull(cRsZanS.Fields("式内部取引_97集計").Value) = True, 0, cRsZanS.Fields("式内部取引_97集計").Value)
                End If

                cMstZanS980401.ZenZan = 0 : cMstZanS980401.Tax99 = 0 : cMstZanS980401.Tax98 = 0 : cMstZanS980401.Tax97 = 0
                Dim sFilter7 As String = "固定コード = " & 980401.ToString    '次期繰越活動増減差額
                cRsZanS = ADOFindFirst(cRsZanS, sFilter7)
                If cRsZanS.EOF = False Then
                    cMstZanS980401.ZenZan = If(IsDBNull(cRsZanS.Fields("式現在残高").Value) = True, 0, cRsZanS.Fields("式現在残高").Value)
                    cMstZanS980401.Tax99 = If(IsDBNull(cRsZanS.Fields("式内部取引_99集計").Value) = True, 0, cRsZanS.Fields("式内部取引_99集計").Value)
                    cMstZanS980401.Tax98 = If(IsDBNull(cRsZanS.Fields("式内部取引_98集計").Value) = True, 0, cRsZanS.Fields("式内部取引_98集計").Value)
                    cMstZanS980401.Tax97 = If(IsDBNull(cRsZanS.Fields("式内部取引_97集計").Value) = True, 0, cRsZanS.Fields("式内部取引_97集計").Value)
                End If

                '前期繰越活動増減差額
                Dim sFilter20 As String = "固定コード = " & 980000.ToString
                ' Summary rows in the new file are found by code, and their 前年度 columns are
                ' overwritten with differences of the old figures. With 980001 = 500 and 980002 =
                ' 200, code 980000 gets 300 in 前年度残高.
                cRsZanN = ADOFindFirst(cRsZanN, sFilter20)
                If cRsZanN.EOF = False Then
                    cRsZanN.Fields("前年度残高").Value = cMstZanS980001.ZenZan - cMstZanS980002.ZenZan
                    cRsZanN.Fields("前年度内部取引_99").Value = cMstZanS980001.Tax99 - cMstZanS980002.Tax99
                    cRsZanN.Fields("前年度内部取引_98").Value = cMstZanS980001.Tax98 - cMstZanS980002.Tax98
                    cRsZanN.Fields("前年度内部取引_97").Value = cMstZanS980001.Tax97 - cMstZanS980002.Tax97
                    ' Summary rows get 手動内部取引 0, replacing the value the loop copied for the same
                    ' code.
                    cRsZanN.Fields("手動内部取引").Value = 0
                    cRsZanN.Update()
                End If

                '事業活動による増減額
                Dim sFilter21 As String = "固定コード = " & 980100.ToString
                cRsZanN = ADOFindFirst(cRsZanN, sFilter21)
                If cRsZanN.EOF = False Then
                    cRsZanN.Fields("前年度残高").Value = cMstZanS980101.ZenZan - cMstZanS980102.ZenZan
                    cRsZanN.Fields("前年度内部取引_99").Value = cMstZanS980101.Tax99 - cMstZanS980102.Tax99
                    cRsZanN.Fields("前年度内部取引_98").Value = cMstZanS980101.Tax98 - cMstZanS980102.Tax98
                    cRsZanN.Fields("前年度内部取引_97").Value = cMstZanS980101.Tax97 - cMstZanS980102.Tax97
                    cRsZanN.Fields("手動内部取引").Value = 0
                    cRsZanN.Update()
                End If

                '施設整備等による増減額
                Dim sFilter22 As String = "固定コード = " & 980200.ToString
                cRsZanN = ADOFindFirst(cRsZanN, sFilter22)
                If cRsZanN.EOF = False Then
                    cRsZanN.Fields("前年度残高").Value = cMstZanS980201.ZenZan - cMstZanS980202.ZenZan
                    cRsZanN.Fields("前年度内部取引_99").Value = cMstZanS980201.Tax99 - cMstZanS980202.Tax99
                    cRsZanN.Fields("前年度内部取引_98").Value = cMstZanS980201.Tax98 - cMstZanS980202.Tax98
                    cRsZanN.Fields("前年度内部取引_97").Value = cMstZanS980201.Tax97 - cMstZanS980202.Tax97
                    cRsZanN.Fields("手動内部取引").Value = 0
                    cRsZanN.Update()
                End If

                '前年度繰越合計
                Dim sFilter23 As String = "固定コード = " & 980400.ToString
                cRsZanN = ADOFindFirst(cRsZanN, sFilter23)
                If cRsZanN.EOF = False Then
                    ' 980400 sums the three pair differences written to 980000, 980100 and 980200;
                    ' differences of 300, −50 and 100 give 350.
                    cRsZanN.Fields("前年度残高").Value = (cMstZanS980001.ZenZan - cMstZanS980002.ZenZan) + (cMstZanS980101.ZenZan - cMstZanS980102.ZenZan) + (cMstZanS980201.ZenZan - cMstZanS980202.ZenZan)
                    cRsZanN.Fields("前年度内部取引_99").Value = (cMstZanS980001.Tax99 - cMstZanS980002.Tax99) + (cMstZanS980101.Tax99 - cMstZanS980102.Tax99) + (cMstZanS980201.Tax99 - cMstZanS980202.Tax99)
                    cRsZanN.Fields("前年度内部取引_98").Value = (cMstZanS980001.Tax98 - cMstZanS980002.Tax98) + (cMstZanS980101.Tax98 - cMstZanS980102.Tax98) + (cMstZanS980201.Tax98 - cMstZanS980202.Tax98)
                    cRsZanN.Fields("前年度内部取引_97").Value = (cMstZanS980001.Tax97 - cMstZanS980002.Tax97) + (cMstZanS980101.Tax97 - cMstZanS980102.Tax97) + (cMstZanS980201.Tax97 - cMstZanS980202.Tax97)
                    cRsZanN.Fields("手動内部取引").Value = 0
                    cRsZanN.Update()
                End If

                '本年度繰越末残
                Dim sFilter24 As String = "固定コード = " & 980402.ToString
                cRsZanN = ADOFindFirst(cRsZanN, sFilter24)
                If cRsZanN.EOF = False Then
                    ' 980402 is 980400's sum plus 980401's old figure; the 350 above plus 980401 =
                    ' 1000 gives 1350. GetSagaku_S builds the same combination from Q_現在残高.
                    cRsZanN.Fields("前年度残高").Value = (cMstZanS980001.ZenZan - cMstZanS980002.ZenZan) + (cMstZanS980101.ZenZan - cMstZanS980102.ZenZan) + (cMstZanS980201.ZenZan - cMstZanS980202.ZenZan) + cMstZanS980401.ZenZan
                    cRsZanN.Fields("前年度内部取引_99").Value = (cMstZanS980001.Tax99 - cMstZanS980002.Tax99) + (cMstZanS980101.Tax99 - cMstZanS980102.Tax99) + (cMstZanS980201.Tax99 - cMstZanS980202.Tax99) + cMstZanS980401.Tax99
                    cRsZanN.Fields("前年度内部取引_98").Value = (cMstZanS980001.Tax98 - cMstZanS980002.Tax98) + (cMstZanS980101.Tax98 - cMstZanS980102.Tax98) + (cMstZanS980201.Tax98 - cMstZanS980202.Tax98) + cMstZanS980401.Tax98
                    cRsZanN.Fields("前年度内部取引_97").Value = (cMstZanS980001.Tax97 - cMstZanS980002.Tax97) + (cMstZanS980101.Tax97 - cMstZanS980102.Tax97) + (cMstZanS980201.Tax97 - cMstZanS980202.Tax97) + cMstZanS980401.Tax97
                    cRsZanN.Fields("手動内部取引").Value = 0
                    cRsZanN.Update()
                End If


                '本年度の科目毎の残高　歳入計
                'の内訳
                '本年度の科目毎の残高　経常経費寄附金収益（科目コード： 980501）
                '本年度の科目毎の残高　その他の活動に係るもの（科目コード： 980601）
                '本年度の科目毎の残高　施設整備等寄附金収益（科目コード： 980801）
                cMstZanS980501.ZenZan = 0 : cMstZanS980501.Tax99 = 0 : cMstZanS980501.Tax98 = 0 : cMstZanS980501.Tax97 = 0
                ' The second group pairs an income code with an expense code: 980501 with 980502,
                ' 980601 with 980602, and 980801 with 980802. Each is read from the old file and
                ' zeroed first when absent.
                Dim sFilter1801 As String = "固定コード = " & 980501.ToString    '経常経費寄附金収益
                cRsZanS = ADOFindFirst(cRsZanS, sFilter1801)
                If cRsZanS.EOF = False Then
                    cMstZanS980501.ZenZan = If(IsDBNull(cRsZanS.Fields("式現在残高").Value) = True, 0, cRsZanS.Fields("式現在残高").Value)
                    cMstZanS980501.Tax99 = If(IsDBNull(cRsZanS.Fields("式内部取引_99集計").Value) = True, 0, cRsZanS.Fields("式内部取引_99集計").Value)
                    cMstZanS980501.Tax98 = If(IsDBNull(cRsZanS.Fields("式内部取引_98集計").Value) = True, 0, cRsZanS.Fields("式内部取引_98集計").Value)
                    cMstZanS980501.Tax97 = If(IsDBNull(cRsZanS.Fields("式内部取引_97集計").Value) = True, 0, cRsZanS.Fields("式内部取引_97集計").Value)
                End If

                cMstZanS980601.ZenZan = 0 : cMstZanS980601.Tax99 = 0 : cMstZanS980601.Tax98 = 0 : cMstZanS980601.Tax97 = 0
                Dim sFilter1802 As String = "固定コード = " & 980601.ToString    '補助金事業等収益
                cRsZanS = ADOFindFirst(cRsZanS, sFilter1802)
                If cRsZanS.EOF = False Then
                    cMstZanS980601.ZenZan = If(IsDBNull(cRsZanS.Fields("式現在残高").Value) = True, 0, cRsZanS.Fields("式現在残高").Value)
                    cMstZanS980601.Tax99 = If(IsDBNull(cRsZanS.Fields("式内部取引_99集計").Value) = True, 0, cRsZanS.Fields("式内部取引_99集計").Value)
                    cMstZanS980601.Tax98 = If(IsDBNull(cRsZanS.Fields("式内部取引_98集計").Value) = True, 0, cRsZanS.Fields("式内部取引_98集計").Value)
                    cMstZanS980601.Tax97 = If(IsDBNull(cRsZanS.Fields("式内部取引_97集計").Value) = True, 0, cRsZanS.Fields("式内部取引_97集計").Value)
                End If

                cMstZanS980801.ZenZan = 0 : cMstZanS980801.Tax99 = 0 : cMstZanS980801.Tax98 = 0 : cMstZanS980801.Tax97 = 0
                Dim sFilter1803 As String = "固定コード = " & 980801.ToString    '他会計からの繰入金収益
                cRsZanS = ADOFindFirst(cRsZanS, sFilter1803)
                If cRsZanS.EOF = False Then
                    cMstZanS980801.ZenZan = If(IsDBNull(cRsZanS.Fields("式現在残高").Value) = True, 0, cRsZanS.Fields("式現在残高").Value)
                    cMstZanS980801.Tax99 = If(IsDBNull(cRsZanS.Fields("式内部取引_99集計").Value) = True, 0, cRsZanS.Fields("式内部取引_99集計").Value)
                    cMstZanS980801.Tax98 = If(IsDBNull(cRsZanS.Fields("式内部取引_98集計").Value) = True, 0, cRsZanS.Fields("式内部取引_98集計").Value)
                    cMstZanS980801.Tax97 = If(IsDBNull(cRsZanS.Fields("式内部取引_97集計").Value) = True, 0, cRsZanS.Fields("式内部取引_97集計").Value)
                End If

                '本年度の科目毎の残高　歳出計
                cMstZanS980502.ZenZan = 0 : cMstZanS980502.Tax99 = 0 : cMstZanS980502.Tax98 = 0 : cMstZanS980502.Tax97 = 0
                Dim sFilter1804 As String = "固定コード = " & 980502.ToString        '経常経費寄附金費用　23SEP06
                cRsZanS = ADOFindFirst(cRsZanS, sFilter1804)
                If cRsZanS.EOF = False Then
                    cMstZanS980502.ZenZan = If(IsDBNull(cRsZanS.Fields("式現在残高").Value) = True, 0, cRsZanS.Fields("式現在残高").Value)
                    cMstZanS980502.Tax99 = If(IsDBNull(cRsZanS.Fields("式内部取引_99集計").Value) = True, 0, cRsZanS.Fields("式内部取引_99集計").Value)
                    cMstZanS980502.Tax98 = If(IsDBNull(cRsZanS.Fields("式内部取引_98集計").Value) = True, 0, cRsZanS.Fields("式内部取引_98集計").Value)
                    cMstZanS980502.Tax97 = If(IsDBNull(cRsZanS.Fields("式内部取引_97集計").Value) = True, 0, cRsZanS.Fields("式内部取引_97集計").Value)
                End If

                cMstZanS980602.ZenZan = 0 : cMstZanS980602.Tax99 = 0 : cMstZanS980602.Tax98 = 0 : cMstZanS980602.Tax97 = 0
                Dim sFilter1805 As String = "固定コード = " & 980602.ToString    '他会計への繰出金費用　23SEP06
                cRsZanS = ADOFindFirst(cRsZanS, sFilter1805)
                If cRsZanS.EOF = False Then
                    cMstZanS980602.ZenZan = If(IsDBNull(cRsZanS.Fields("式現在残高").Value) = True, 0, cRsZanS.Fields("式現在残高").Value)
                    cMstZanS980602.Tax99 = If(IsDBNull(cRsZanS.Fields("式内部取引_99集計").Value) = True, 0, cRsZanS.Fields("式内部取引_99集計").Value)
                    cMstZanS980602.Tax98 = If(IsDBNull(cRsZanS.Fields("式内部取引_98集計").Value) = True, 0, cRsZanS.Fields("式内部取引_98集計").Value)
                    cMstZanS980602.Tax97 = If(IsDBNull(cRsZanS.Fields("式内部取引_97集計").Value) = True, 0, cRsZanS.Fields("式内部取引_97集計").Value)
                End If

                cMstZanS980802.ZenZan = 0 : cMstZanS980802.Tax99 = 0 : cMstZanS980802.Tax98 = 0 : cMstZanS980802.Tax97 = 0
                Dim sFilter1806 As String = "固定コード = " & 980802.ToString    '施設整備等費用　23SEP06
                cRsZanS = ADOFindFirst(cRsZanS, sFilter1806)
                If cRsZanS.EOF = False Then
                    cMstZanS980802.ZenZan = If(IsDBNull(cRsZanS.Fields("式現在残高").Value) = True, 0, cRsZanS.Fields("式現在残高").Value)
                    cMstZanS980802.Tax99 = If(IsDBNull(cRsZanS.Fields("式内部取引_99集計").Value) = True, 0, cRsZanS.Fields("式内部取引_99集計").Value)
                    cMstZanS980802.Tax98 = If(IsDBNull(cRsZanS.Fields("式内部取引_98集計").Value) = True, 0, cRsZanS.Fields("式内部取引_98集計").Value)
                    cMstZanS980802.Tax97 = If(IsDBNull(cRsZanS.Fields("式内部取引_97集計").Value) = True, 0, cRsZanS.Fields("式内部取引_97集計").Value)
                End If

                cMstZanS980901.ZenZan = 0 : cMstZanS980901.Tax99 = 0 : cMstZanS980901.Tax98 = 0 : cMstZanS980901.Tax97 = 0
                Dim sFilter1807 As String = "固定コード = " & 980901.ToString    '他会計からの繰入金費用　23SEP06
                cRsZanS = ADOFindFirst(cRsZanS, sFilter1807)
                If cRsZanS.EOF = False Then
                    cMstZanS980901.ZenZan = If(IsDBNull(cRsZanS.Fields("式現在残高").Value) = True, 0, cRsZanS.Fields("式現在残高").Value)
                    cMstZanS980901.Tax99 = If(IsDBNull(cRsZanS.Fields("式内部取引_99集計").Value) = True, 0, cRsZanS.Fields("式内部取引_99集計").Value)
                    cMstZanS980901.Tax98 = If(IsDBNull(cRsZanS.Fields("式内部取引_98集計").Value) = True, 0, cRsZanS.Fields("式内部取引_98集計").Value)
                    cMstZanS980901.Tax97 = If(IsDBNull(cRsZanS.Fields("式内部取引_97集計").Value) = True, 0, cRsZanS.Fields("式内部取引_97集計").Value)
                End If

                ' Codes 850000 to 880000 have no partner code. They enter only the st1 total
                ' below, with two of them added and two subtracted.
                cMstZanS850000.ZenZan = 0 : cMstZanS850000.Tax99 = 0 : cMstZanS850000.Tax98 = 0 : cMstZanS850000.Tax97 = 0
                Dim sFilter1808 As String = "固定コード = " & 850000.ToString
                cRsZanS = ADOFindFirst(cRsZanS, sFilter1808)
                If cRsZanS.EOF = False Then
                    cMstZanS850000.ZenZan = If(IsDBNull(cRsZanS.Fields("式現在残高").Value) = True, 0, cRsZanS.Fields("式現在残高").Value)
                    cMstZanS850000.Tax99 = If(IsDBNull(cRsZanS.Fields("式内部取引_99集計").Value) = True, 0, cRsZanS.Fields("式内部取引_99集計").Value)
                    cMstZanS850000.Tax98 = If(IsDBNull(cRsZanS.Fields("式内部取引_98集計").Value) = True, 0, cRsZanS.Fields("式内部取引_98集計").Value)
                    cMstZanS850000.Tax97 = If(IsDBNull(cRsZanS.Fields("式内部取引_97集計").Value) = True, 0, cRsZanS.Fields("式内部取引_97集計").Value)
                End If

                cMstZanS860000.ZenZan = 0 : cMstZanS860000.Tax99 = 0 : cMstZanS860000.Tax98 = 0 : cMstZanS860000.Tax97 = 0
                Dim sFilter1809 As String = "固定コード = " & 860000.ToString
                cRsZanS = ADOFindFirst(cRsZanS, sFilter1809)
                If cRsZanS.EOF = False Then
                    cMstZanS860000.ZenZan = If(IsDBNull(cRsZanS.Fields("式現在残高").Value) = True, 0, cRsZanS.Fields("式現在残高").Value)
                    cMstZanS860000.Tax99 = If(IsDBNull(cRsZanS.Fields("式内部取引_99集計").Value) = True, 0, cRsZanS.Fields("式内部取引_99集計").Value)
                    cMstZanS860000.Tax98 = If(IsDBNull(cRsZanS.Fields("式内部取引_98集計").Value) = True, 0, cRsZanS.Fields("式内部取引_98集計").Value)
                    cMstZanS860000.Tax97 = If(IsDBNull(cRsZanS.Fields("式内部取引_97集計").Value) = True, 0, cRsZanS.Fields("式内部取引_97集計").Value)
                End If

                cMstZanS870000.ZenZan = 0 : cMstZanS870000.Tax99 = 0 : cMstZanS870000.Tax98 = 0 : cMstZanS870000.Tax97 = 0
                Dim sFilter1810 As String = "固定コード = " & 870000.ToString
                cRsZanS = ADOFindFirst(cRsZanS, sFilter1810)
                If cRsZanS.EOF = False Then
                    cMstZanS870000.ZenZan = If(IsDBNull(cRsZanS.Fields("式現在残高").Value) = True, 0, cRsZanS.Fields("式現在残高").Value)
                    cMstZanS870000.Tax99 = If(IsDBNull(cRsZanS.Fields("式内部取引_99集計").Value) = True, 0, cRsZanS.Fields("式内部取引_99集計").Value)
                    cMstZanS870000.Tax98 = If(IsDBNull(cRsZanS.Fields("式内部取引_98集計").Value) = True, 0, cRsZanS.Fields("式内部取引_98集計").Value)
                    cMstZanS870000.Tax97 = If(IsDBNull(cRsZanS.Fields("式内部取引_97集計").Value) = True, 0, cRsZanS.Fields("式内部取引_97集計").Value)
                End If

                cMstZanS880000.ZenZan = 0 : cMstZanS880000.Tax99 = 0 : cMstZanS880000.Tax98 = 0 : cMstZanS880000.Tax97 = 0
                Dim sFilter1811 As String = "固定コード = " & 880000.ToString
                cRsZanS = ADOFindFirst(cRsZanS, sFilter1811)
                If cRsZanS.EOF = False Then
                    cMstZanS880000.ZenZan = If(IsDBNull(cRsZanS.Fields("式現在残高").Value) = True, 0, cRsZanS.Fields("式現在残高").Value)
                    cMstZanS880000.Tax99 = If(IsDBNull(cRsZanS.Fields("式内部取引_99集計").Value) = True, 0, cRsZanS.Fields("式内部取引_99集計").Value)
                    cMstZanS880000.Tax98 = If(IsDBNull(cRsZanS.Fields("式内部取引_98集計").Value) = True, 0, cRsZanS.Fields("式内部取引_98集計").Value)
                    cMstZanS880000.Tax97 = If(IsDBNull(cRsZanS.Fields("式内部取引_97集計").Value) = True, 0, cRsZanS.Fields("式内部取引_97集計").Value)
                End If

                Dim sFilter798956 As String = "固定コード = " & 980500.ToString()
                cRsZanN = ADOFindFirst(cRsZanN, sFilter798956)
                If cRsZanN.EOF = False Then
                    ' 980500 and 980600 each take one pair difference, 980700 adds those two, and
                    ' 980800 takes the third pair.
                    cRsZanN.Fields("前年度残高").Value = cMstZanS980501.ZenZan - cMstZanS980502.ZenZan
                    cRsZanN.Fields("前年度内部取引_99").Value = cMstZanS980501.Tax99 - cMstZanS980502.Tax99
                    cRsZanN.Fields("前年度内部取引_98").Value = cMstZanS980501.Tax98 - cMstZanS980502.Tax98
                    cRsZanN.Fields("前年度内部取引_97").Value = cMstZanS980501.Tax97 - cMstZanS980502.Tax97
                    cRsZanN.Fields("手動内部取引").Value = 0
                    cRsZanN.Update()
                End If

                Dim sFilter798953 As String = "固定コード = " & 980600.ToString()
                cRsZanN = ADOFindFirst(cRsZanN, sFilter798953)
                If cRsZanN.EOF = False Then
                    cRsZanN.Fields("前年度残高").Value = cMstZanS980601.ZenZan - cMstZanS980602.ZenZan
                    cRsZanN.Fields("前年度内部取引_99").Value = cMstZanS980601.Tax99 - cMstZanS980602.Tax99
                    cRsZanN.Fields("前年度内部取引_98").Value = cMstZanS980601.Tax98 - cMstZanS980602.Tax98
                    cRsZanN.Fields("前年度内部取引_97").Value = cMstZanS980601.Tax97 - cMstZanS980602.Tax97
                    cRsZanN.Fields("手動内部取引").Value = 0
                    cRsZanN.Update()
                End If

                '事業活動による増減額
                Dim sFilter798952 As String = "固定コード = " & 980700.ToString()
                cRsZanN = ADOFindFirst(cRsZanN, sFilter798952)
                If cRsZanN.EOF = False Then
                    cRsZanN.Fields("前年度残高").Value = (cMstZanS980501.ZenZan - cMstZanS980502.ZenZan) + (cMstZanS980601.ZenZan - cMstZanS980602.ZenZan)
                    cRsZanN.Fields("前年度内部取引_99").Value = (cMstZanS980501.Tax99 - cMstZanS980502.Tax99) + (cMstZanS980601.Tax99 - cMstZanS980602.Tax99)
                    cRsZanN.Fields("前年度内部取引_98").Value = (cMstZanS980501.Tax98 - cMstZanS980502.Tax98) + (cMstZanS980601.Tax98 - cMstZanS980602.Tax98)
                    cRsZanN.Fields("前年度内部取引_97").Value = (cMstZanS980501.Tax97 - cMstZanS980502.Tax97) + (cMstZanS980601.Tax97 - cMstZanS980602.Tax97)
                    cRsZanN.Fields("手動内部取引").Value = 0
                    cRsZanN.Update()
                End If

                '施設整備等による増減額
                Dim sFilter7989522 As String = "固定コード = " & 980800.ToString()
                cRsZanN = ADOFindFirst(cRsZanN, sFilter7989522)
                If cRsZanN.EOF = False Then
                    cRsZanN.Fields("前年度残高").Value = cMstZanS980801.ZenZan - cMstZanS980802.ZenZan
                    cRsZanN.Fields("前年度内部取引_99").Value = cMstZanS980801.Tax99 - cMstZanS980802.Tax99
                    cRsZanN.Fields("前年度内部取引_98").Value = cMstZanS980801.Tax98 - cMstZanS980802.Tax98
                    cRsZanN.Fields("前年度内部取引_97").Value = cMstZanS980801.Tax97 - cMstZanS980802.Tax97
                    cRsZanN.Fields("手動内部取引").Value = 0
                    cRsZanN.Update()
                End If

                '次期繰越活動増減差額
                Dim sFilter7989523 As String = "固定コード = " & 980900.ToString()
                cRsZanN = ADOFindFirst(cRsZanN, sFilter7989523)
                If cRsZanN.EOF = False Then
                    ' 980900 sums all three pair differences, and 980903 adds 980901's old figure
                    ' on top.
                    cRsZanN.Fields("前年度残高").Value = (cMstZanS980501.ZenZan - cMstZanS980502.ZenZan) + (cMstZanS980601.ZenZan - cMstZanS980602.ZenZan) + (cMstZanS980801.ZenZan - cMstZanS980802.ZenZan)
                    cRsZanN.Fields("前年度内部取引_99").Value = (cMstZanS980501.Tax99 - cMstZanS980502.Tax99) + (cMstZanS980601.Tax99 - cMstZanS980602.Tax99) + (cMstZanS980801.Tax99 - cMstZanS980802.Tax99)
                    cRsZanN.Fields("前年度内部取引_98").Value = (cMstZanS980501.Tax98 - cMstZanS980502.Tax98) + (cMstZanS980601.Tax98 - cMstZanS980602.Tax98) + (cMstZanS980801.Tax98 - cMstZanS980802.Tax98)
                    cRsZanN.Fields("前年度内部取引_97").Value = (cMstZanS980501.Tax97 - cMstZanS980502.Tax97) + (cMstZanS980601.Tax97 - cMstZanS980602.Tax97) + (cMstZanS980801.Tax97 - cMstZanS980802.Tax97)
                    cRsZanN.Fields("手動内部取引").Value = 0
                    cRsZanN.Update()
                End If

                '前期繰越支払資金増減額
                Dim sFilter798954 As String = "固定コード = " & 980903.ToString()
                cRsZanN = ADOFindFirst(cRsZanN, sFilter798954)
                If cRsZanN.EOF = False Then
                    cRsZanN.Fields("前年度残高").Value = (cMstZanS980501.ZenZan - cMstZanS980502.ZenZan) + (cMstZanS980601.ZenZan - cMstZanS980602.ZenZan) + (cMstZanS980801.ZenZan - cMstZanS980802.ZenZan) + cMstZanS980901.ZenZan
                    cRsZanN.Fields("前年度内部取引_99").Value = (cMstZanS980501.Tax99 - cMstZanS980502.Tax99) + (cMstZanS980601.Tax99 - cMstZanS980602.Tax99) + (cMstZanS980801.Tax99 - cMstZanS980802.Tax99) + cMstZanS980901.Tax99
                    cRsZanN.Fields("前年度内部取引_98").Value = (cMstZanS980501.Tax98 - cMstZanS980502.Tax98) + (cMstZanS980601.Tax98 - cMstZanS980602.Tax98) + (cMstZanS980801.Tax98 - cMstZanS980802.Tax98) + cMstZanS980901.Tax98
                    cRsZanN.Fields("前年度内部取引_97").Value = (cMstZanS980501.Tax97 - cMstZanS980502.Tax97) + (cMstZanS980601.Tax97 - cMstZanS980602.Tax97) + (cMstZanS980801.Tax97 - cMstZanS980802.Tax97) + cMstZanS980901.Tax97
                    cRsZanN.Fields("手動内部取引").Value = 0
                    cRsZanN.Update()
                End If

                Dim st1 As stZandaka

                '翌期繰越支払資金
                st1.ZenZan = (cMstZanS980501.ZenZan - cMstZanS980502.ZenZan) + (cMstZanS980601.ZenZan - cMstZanS980602.ZenZan) + (cMstZanS980801.ZenZan - cMstZanS980802.ZenZan) + cMstZanS980901.ZenZan + cMstZanS850000.ZenZan - cMstZanS860000.ZenZan + cMstZanS870000.ZenZan - cMstZanS880000.ZenZan
                st1.Tax99 = (cMstZanS980501.Tax99 - cMstZanS980502.Tax99) + (cMstZanS980601.Tax99 - cMstZanS980602.Tax99) + (cMstZanS980801.Tax99 - cMstZanS980802.Tax99) + cMstZanS980901.Tax99 + cMstZanS850000.Tax99 - cMstZanS860000.Tax99 + cMstZanS870000.Tax99 - cMstZanS880000.Tax99
                st1.Tax98 = (cMstZanS980501.Tax98 - cMstZanS980502.Tax98) + (cMstZanS980601.Tax98 - cMstZanS980602.Tax98) + (cMstZanS980801.Tax98 - cMstZanS980802.Tax98) + cMstZanS980901.Tax98 + cMstZanS850000.Tax98 - cMstZanS860000.Tax98 + cMstZanS870000.Tax98 - cMstZanS880000.Tax98
                st1.Tax97 = (cMstZanS980501.Tax97 - cMstZanS980502.Tax97) + (cMstZanS980601.Tax97 - cMstZanS980602.Tax97) + (cMstZanS980801.Tax97 - cMstZanS980802.Tax97) + cMstZanS980901.Tax97 + cMstZanS850000.Tax97 - cMstZanS860000.Tax97 + cMstZanS870000.Tax97 - cMstZanS880000.Tax97

                Dim sFilter79896001 As String = "固定コード = " & 981000.ToString()
                cRsZanN = ADOFindFirst(cRsZanN, sFilter79896001)
                If cRsZanN.EOF = False Then
                    cRsZanN.Fields("前年度残高").Value = st1.ZenZan
                    cRsZanN.Fields("前年度内部取引_99").Value = st1.Tax99
                    cRsZanN.Fields("前年度内部取引_98").Value = st1.Tax98
                    cRsZanN.Fields("前年度内部取引_97").Value = st1.Tax97
                    cRsZanN.Fields("手動内部取引").Value = 0
                    cRsZanN.Update()
                End If

                Dim sFilter798961 As String = "固定コード = " & 990000.ToString()
                cRsZanN = ADOFindFirst(cRsZanN, sFilter798961)
                If cRsZanN.EOF = False Then
                    cRsZanN.Fields("前年度残高").Value = st1.ZenZan
                    cRsZanN.Fields("前年度内部取引_99").Value = st1.Tax99
                    cRsZanN.Fields("前年度内部取引_98").Value = st1.Tax98
                    cRsZanN.Fields("前年度内部取引_97").Value = st1.Tax97
                    cRsZanN.Fields("手動内部取引").Value = 0
                    cRsZanN.Update()
                End If

                ' These reads come from the new file through cRsZanN, so they see 前年度残高 values
                ' written earlier in this call. Codes 110000, 130000 and 140000 were set by the
                ' loop, and 990000 by the st1 write just above. Reordering these steps would
                ' change what 990100 and 990200 receive.
                Dim cMstZanN110001 As stZandaka
                cMstZanN110001.ZenZan = 0
                cMstZanN110001.Tax99 = 0
                cMstZanN110001.Tax98 = 0
                cMstZanN110001.Tax97 = 0
                Dim sFilter7989736 As String = "固定コード = " & 110000.ToString
                cRsZanN = ADOFindFirst(cRsZanN, sFilter7989736)
                If cRsZanN.EOF = False Then
                    cMstZanN110001.ZenZan = If(IsDBNull(cRsZanN.Fields("前年度残高").Value) = True, 0, cRsZanN.Fields("前年度残高").Value)
                    cMstZanN110001.Tax99 = If(IsDBNull(cRsZanN.Fields("前年度内部取引_99").Value) = True, 0, cRsZanN.Fields("前年度内部取引_99").Value)
                    cMstZanN110001.Tax98 = If(IsDBNull(cRsZanN.Fields("前年度内部取引_98").Value) = True, 0, cRsZanN.Fields("前年度内部取引_98").Value)
                    cMstZanN110001.Tax97 = If(IsDBNull(cRsZanN.Fields("前年度内部取引_97").Value) = True, 0, cRsZanN.Fields("前年度内部取引_97").Value)
                End If

                Dim cMstZanN130001 As stZandaka
                cMstZanN130001.ZenZan = 0
                cMstZanN130001.Tax99 = 0
                cMstZanN130001.Tax98 = 0
                cMstZanN130001.Tax97 = 0
                Dim sFilter7989738 As String = "固定コード = " & 130000.ToString
                cRsZanN = ADOFindFirst(cRsZanN, sFilter7989738)
                If cRsZanN.EOF = False Then
                    cMstZanN130001.ZenZan = If(IsDBNull(cRsZanN.Fields("前年度残高").Value) = True, 0, cRsZanN.Fields("前年度残高").Value)
                    cMstZanN130001.Tax99 = If(IsDBNull(cRsZanN.Fields("前年度内部取引_99").Value) = True, 0, cRsZanN.Fields("前年度内部取引_99").Value)
                    cMstZanN130001.Tax98 = If(IsDBNull(cRsZanN.Fields("前年度内部取引_98").Value) = True, 0, cRsZanN.Fields("前年度内部取引_98").Value)
                    cMstZanN130001.Tax97 = If(IsDBNull(cRsZanN.Fields("前年度内部取引_97").Value) = True, 0, cRsZanN.Fields("前年度内部取引_97").Value)
                End If

                Dim cMstZanN140001 As stZandaka
                cMstZanN140001.ZenZan = 0
                cMstZanN140001.Tax99 = 0
                cMstZanN140001.Tax98 = 0
                cMstZanN140001.Tax97 = 0
                Dim sFilter7989739 As String = "固定コード = " & 140000.ToString
                cRsZanN = ADOFindFirst(cRsZanN, sFilter7989739)
                If cRsZanN.EOF = False Then
                    cMstZanN140001.ZenZan = If(IsDBNull(cRsZanN.Fields("前年度残高").Value) = True, 0, cRsZanN.Fields("前年度残高").Value)
                    cMstZanN140001.Tax99 = If(IsDBNull(cRsZanN.Fields("前年度内部取引_99").Value) = True, 0, cRsZanN.Fields("前年度内部取引_99").Value)
                    cMstZanN140001.Tax98 = If(IsDBNull(cRsZanN.Fields("前年度内部取引_98").Value) = True, 0, cRsZanN.Fields("前年度内部取引_98").Value)
                    cMstZanN140001.Tax97 = If(IsDBNull(cRsZanN.Fields("前年度内部取引_97").Value) = True, 0, cRsZanN.Fields("前年度内部取引_97").Value)
                End If

                cMstZanS990000.ZenZan = 0 : cMstZanS990000.Tax99 = 0 : cMstZanS990000.Tax98 = 0 : cMstZanS990000.Tax97 = 0
                Dim sFilter79897311 As String = "固定コード = " & 990000.ToString()
                cRsZanN = ADOFindFirst(cRsZanN, sFilter79897311)
                If cRsZanN.EOF = False Then
                    cMstZanS990000.ZenZan = If(IsDBNull(cRsZanN.Fields("前年度残高").Value) = True, 0, cRsZanN.Fields("前年度残高").Value)
                    cMstZanS990000.Tax99 = If(IsDBNull(cRsZanN.Fields("前年度内部取引_99").Value) = True, 0, cRsZanN.Fields("前年度内部取引_99").Value)
                    cMstZanS990000.Tax98 = If(IsDBNull(cRsZanN.Fields("前年度内部取引_98").Value) = True, 0, cRsZanN.Fields("前年度内部取引_98").Value)
                    cMstZanS990000.Tax97 = If(IsDBNull(cRsZanN.Fields("前年度内部取引_97").Value) = True, 0, cRsZanN.Fields("前年度内部取引_97").Value)
                End If

                Dim sFilter79897312 As String = "固定コード = " & 990100.ToString()
                cRsZanN = ADOFindFirst(cRsZanN, sFilter79897312)
                If cRsZanN.EOF = False Then
                    ' 990100 = 130000 + 140000 + 990000, and 990200 adds 110000. With 130000 =
                    ' 200, 140000 = 300, 990000 = 1020 and 110000 = 50, they get 1520 and 1570.
                    cRsZanN.Fields("前年度残高").Value = cMstZanN130001.ZenZan + cMstZanN140001.ZenZan + cMstZanS990000.ZenZan
                    cRsZanN.Fields("前年度内部取引_99").Value = cMstZanN130001.Tax99 + cMstZanN140001.Tax99 + cMstZanS990000.Tax99
                    cRsZanN.Fields("前年度内部取引_98").Value = cMstZanN130001.Tax98 + cMstZanN140001.Tax98 + cMstZanS990000.Tax98
                    cRsZanN.Fields("前年度内部取引_97").Value = cMstZanN130001.Tax97 + cMstZanN140001.Tax97 + cMstZanS990000.Tax97
                    cRsZanN.Fields("手動内部取引").Value = 0
                    cRsZanN.Update()
                End If

                Dim sFilter79897313 As String = "固定コード = " & 990200.ToString
                cRsZanN = ADOFindFirst(cRsZanN, sFilter79897313)
                If cRsZanN.EOF = False Then
                    cRsZanN.Fields("前年度残高").Value = cMstZanN130001.ZenZan + cMstZanN140001.ZenZan + cMstZanS990000.ZenZan + cMstZanN110001.ZenZan
                    cRsZanN.Fields("前年度内部取引_99").Value = cMstZanN130001.Tax99 + cMstZanN140001.Tax99 + cMstZanS990000.Tax99 + cMstZanN110001.Tax99
                    cRsZanN.Fields("前年度内部取引_98").Value = cMstZanN130001.Tax98 + cMstZanN140001.Tax98 + cMstZanS990000.Tax98 + cMstZanN110001.Tax98
                    cRsZanN.Fields("前年度内部取引_97").Value = cMstZanN130001.Tax97 + cMstZanN140001.Tax97 + cMstZanS990000.Tax97 + cMstZanN110001.Tax97
                    cRsZanN.Fields("手動内部取引").Value = 0
                    cRsZanN.Update()
                End If

            End If
        Finally

            ' Both balance recordsets close even if this phase throws; the budget phase then opens
            ' its own recordsets.
            cRsZanN.Close()
            cRsZanS.Close()
        End Try

        '予算更新
        '----------------
        lblMsg.Text = "予算更新中です..."
        lblMsg.Refresh()

        '最大の設定回数を取得
        Dim cRsKaisuu As ADODB.Recordset
        Dim cRsYosa As ADODB.Recordset
        Dim cRsZanY As ADODB.Recordset
        sql = New System.Text.StringBuilder
        sql.AppendLine("SELECT")
        ' The highest 設定回数 in the old file's M_予算 for BusinessType marks the budget version to
        ' carry over. With no rows, MAX returns a single null, and KeepKaisuu becomes 0 through
        ' the IsDBNull check.
        sql.AppendLine("  MAX(M_予算.設定回数) AS 設定回数の最大")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_予算")
        sql.AppendLine("WHERE")
        sql.AppendLine("  事業区分 = " & BusinessType.ToString)

        cRsKaisuu = New ADODB.Recordset

        Dim KeepKaisuu As Integer
        cRsKaisuu.Open(sql.ToString, DB, 0, 1)
        Try
            If cRsKaisuu.EOF = False Then
                KeepKaisuu = If(IsDBNull(cRsKaisuu.Fields("設定回数の最大").Value) = True, 0, cRsKaisuu.Fields("設定回数の最大").Value)
            Else
                KeepKaisuu = 0
            End If
        Finally
            cRsKaisuu.Close()
        End Try

        sql = New System.Text.StringBuilder
        sql.AppendLine("DELETE")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_予算")
        sql.AppendLine("WHERE")
        ' Deletes this business type's version 0 rows and its version 1 rows for 980401 and 980402
        ' from the new file. The version 0 copy and the rows inserted below therefore do not pile
        ' up on top of rows from an earlier run.
        sql.AppendLine("  (事業区分 = " & BusinessType.ToString & " AND 設定回数 = 0)")
        sql.AppendLine("  OR (事業区分 = " & BusinessType.ToString & " AND 設定回数 = 1 AND 固定コード = " & 980401 & ")")
        sql.AppendLine("  OR (事業区分 = " & BusinessType.ToString & " AND 設定回数 = 1 AND 固定コード = " & 980402 & ")")
        ' Runs on SinDB, the new file; the old file's budget rows are never modified.
        SinDB.Execute(sql.ToString)

        ' Records whether a version 1 row for code 980401 remains in the new file after that
        ' delete. When it is False, a KAMOKU_ZENKIMATU_ZANDAKA row is added later.
        Dim Sin980401Exist As Boolean
        sql = New System.Text.StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  固定コード")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_予算")
        sql.AppendLine("WHERE")
        sql.AppendLine("  事業区分=" & BusinessType.ToString)
        sql.AppendLine("  AND 設定回数 = 1")
        sql.AppendLine("  AND 固定コード = " & 980401)
        cRsYosa = New ADODB.Recordset
        ' Keyset, read-only; only EOF is examined before the recordset is closed.
        cRsYosa.Open(sql.ToString, SinDB, 1, 1)
        Try
            Sin980401Exist = If(cRsYosa.EOF = False, True, False)
        Finally
            cRsYosa.Close()
        End Try

        Dim st1aa As stZandaka
        Dim st3aa As Boolean


        sql = New System.Text.StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  固定コード,")
        sql.AppendLine("  予算額,")
        sql.AppendLine("  内部取引_99,")
        sql.AppendLine("  内部取引_98,")
        sql.AppendLine("  内部取引_97,")
        sql.AppendLine("  内部取引_91")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_予算")
        sql.AppendLine("WHERE")
        sql.AppendLine("  事業区分 = " & BusinessType.ToString)
        sql.AppendLine("  AND 設定回数 = 1")
        sql.AppendLine("  AND (固定コード = " & 980402)
        sql.AppendLine("  OR 固定コード = " & 980400 & ")")

        cRsYosa = New ADODB.Recordset
        cRsYosa.Open(sql.ToString, SinDB, 1, 1)

        Try
            ' Reads the new file's version 1 rows for 980402 and 980400. Seeing a 980402 row sets
            ' st3aa, and the 980400 row's 予算額 and 内部取引 values go into st1aa. If there is no 980400
            ' row, st1aa stays at zero.
            Do Until cRsYosa.EOF
                If CInt(cRsYosa.Fields("固定コード").Value) = 980402 Then
                    ' Evaluated inside the loop, where EOF is False, so this sets st3aa to True
                    ' whenever a 980402 row is present.
                    st3aa = cRsYosa.EOF = False
                ElseIf CInt(cRsYosa.Fields("固定コード").Value) = 980400 Then
                    st1aa.ZenZan = If(IsDBNull(cRsYosa.Fields("予算額").Value) = True, 0, cRsYosa.Fields("予算額").Value)
                    st1aa.Tax99 = If(IsDBNull(cRsYosa.Fields("内部取引_99").Value) = True, 0, cRsYosa.Fields("内部取引_99").Value)
                    st1aa.Tax98 = If(IsDBNull(cRsYosa.Fields("内部取引_98").Value) = True, 0, cRsYosa.Fields("内部取引_98").Value)
                    st1aa.Tax97 = If(IsDBNull(cRsYosa.Fields("内部取引_97").Value) = True, 0, cRsYosa.Fields("内部取引_97").Value)
                    st1aa.Tax91 = If(IsDBNull(cRsYosa.Fields("内部取引_91").Value) = True, 0, cRsYosa.Fields("内部取引_91").Value)
                End If
                cRsYosa.MoveNext()
            Loop
        Finally
            cRsYosa.Close()
        End Try

        sql = New System.Text.StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  *")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_予算")
        sql.AppendLine("WHERE")
        sql.AppendLine("  事業区分 = " & BusinessType.ToString)
        ' Only the highest version is copied; lower versions in the old file are not carried into
        ' the new one.
        sql.AppendLine("  AND 設定回数 = " & KeepKaisuu.ToString)
        sql.AppendLine("ORDER BY")
        sql.AppendLine("  M_予算.固定コード")
        cRsYosa = New ADODB.Recordset
        'ClientサイドカーソルにしないとOptimize設定できない
        cRsYosa.CursorLocation = 3
        ' Read from DB, the old file, with a client cursor, giving this version's rows ordered by
        ' code.
        cRsYosa.Open(sql.ToString, DB, 2, 1)
        cRsYosa.Fields("固定コード").Properties("Optimize").Value = True

        Try
            ' If that version has no rows, nothing is copied and neither of the extra rows below
            ' is added.
            If cRsYosa.EOF = False Then

                sql = New System.Text.StringBuilder
                sql.AppendLine("SELECT")
                sql.AppendLine("  *")
                sql.AppendLine("FROM")
                sql.AppendLine("  M_予算")
                sql.AppendLine("WHERE")
                sql.AppendLine("  事業区分 = " & BusinessType.ToString)
                sql.AppendLine("  AND 設定回数 = 0")

                cRsZanY = New ADODB.Recordset
                ' Opened on the new file's version 0 set, emptied by the delete above, so AddNew
                ' can append to M_予算.
                cRsZanY.Open(sql.ToString, SinDB, 1, 2)
                Try
                    ' Each old row becomes a version 0 row in the new file with the same code,
                    ' amount, 摘要 and internal-transaction columns.
                    Do
                        cRsZanY.AddNew()
                        cRsZanY.Fields("固定コード").Value = cRsYosa.Fields("固定コード").Value
                        cRsZanY.Fields("事業区分").Value = BusinessType
                        cRsZanY.Fields("設定回数").Value = 0
                        cRsZanY.Fields("予算額").Value = cRsYosa.Fields("予算額").Value
                        cRsZanY.Fields("摘要").Value = cRsYosa.Fields("摘要").Value
                        cRsZanY.Fields("内部取引額_99").Value = cRsYosa.Fields("内部取引額_99").Value
                        cRsZanY.Fields("内部取引額_98").Value = cRsYosa.Fields("内部取引額_98").Value
                        cRsZanY.Fields("内部取引額_97").Value = cRsYosa.Fields("内部取引額_97").Value
                        cRsZanY.Fields("内部取引_99").Value = cRsYosa.Fields("内部取引_99").Value
                        cRsZanY.Fields("内部取引_98").Value = cRsYosa.Fields("内部取引_98").Value
                        cRsZanY.Fields("内部取引_97").Value = cRsYosa.Fields("内部取引_97").Value
                        cRsZanY.Fields("内部取引_91").Value = cRsYosa.Fields("内部取引_91").Value
                        ' 手動内部取引 is copied unchanged for carried rows. The rows inserted below set
                        ' it to 1 or 0 instead.
                        cRsZanY.Fields("手動内部取引").Value = cRsYosa.Fields("手動内部取引").Value
                        cRsZanY.Update()

                        cRsYosa.MoveNext()
                    Loop Until cRsYosa.EOF = True

                    ' This st1 is local to this block and is separate from the st1 used for 981000
                    ' in the balance phase.
                    Dim st1 As stZandaka
                    st1.ZenZan = 0
                    st1.Tax99 = 0
                    st1.Tax98 = 0
                    st1.Tax97 = 0
                    st1.Tax91 = 0

                    ' After the copy loop the cursor sits at EOF. Setting Filter repositions it on
                    ' the first copied row with code 980402, or leaves it at EOF when there is
                    ' none.
                    cRsYosa.Filter = "固定コード = " & 980402.ToString
                    ' A missing 980402 row contributes 0 to both inserted rows.
                    If cRsYosa.EOF = True Then
                        st1.ZenZan = 0
                        st1.Tax99 = 0
                        st1.Tax98 = 0
                        st1.Tax97 = 0
                        st1.Tax91 = 0
                    Else
                        st1.ZenZan = If(IsDBNull(cRsYosa.Fields("予算額").Value) = True, 0, cRsYosa.Fields("予算額").Value)
                        st1.Tax99 = If(IsDBNull(cRsYosa.Fields("内部取引_99").Value) = True, 0, cRsYosa.Fields("内部取引_99").Value)
                        st1.Tax98 = If(IsDBNull(cRsYosa.Fields("内部取引_98").Value) = True, 0, cRsYosa.Fields("内部取引_98").Value)
                        st1.Tax97 = If(IsDBNull(cRsYosa.Fields("内部取引_97").Value) = True, 0, cRsYosa.Fields("内部取引_97").Value)
                        st1.Tax91 = If(IsDBNull(cRsYosa.Fields("内部取引_91").Value) = True, 0, cRsYosa.Fields("内部取引_91").Value)
                    End If

                    'Sin980401Existが偽の時
                    If Sin980401Exist = False Then
                        ' Adds a version 1 row holding the old 980402 budget and internal amounts,
                        ' with 手動内部取引 set to 1.
                        cRsZanY.AddNew()
                        cRsZanY.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_ZENKIMATU_ZANDAKA
                        cRsZanY.Fields("事業区分").Value = BusinessType
                        cRsZanY.Fields("設定回数").Value = 1
                        cRsZanY.Fields("予算額").Value = st1.ZenZan
                        cRsZanY.Fields("摘要").Value = System.DBNull.Value
                        cRsZanY.Fields("内部取引_99").Value = st1.Tax99
                        cRsZanY.Fields("内部取引_98").Value = st1.Tax98
                        cRsZanY.Fields("内部取引_97").Value = st1.Tax97
                        cRsZanY.Fields("内部取引_91").Value = st1.Tax91
                        cRsZanY.Fields("手動内部取引").Value = 1
                        cRsZanY.Update()
                    End If

                    If st3aa = False Then
                        '本年度繰越末残
                        cRsZanY.AddNew()

                        cRsZanY.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_ZANDAKA
                        cRsZanY.Fields("事業区分").Value = BusinessType
                        cRsZanY.Fields("設定回数").Value = 1
                        ' The amount is the old 980402 budget plus the new file's version 1 budget
                        ' for 980400; 1000 and 200 give 1200.
                        cRsZanY.Fields("予算額").Value = st1.ZenZan + st1aa.ZenZan
                        cRsZanY.Fields("摘要").Value = System.DBNull.Value
                        cRsZanY.Fields("内部取引_99").Value = st1.Tax99 + st1aa.Tax99
                        cRsZanY.Fields("内部取引_98").Value = st1.Tax98 + st1aa.Tax98
                        cRsZanY.Fields("内部取引_97").Value = st1.Tax97 + st1aa.Tax97
                        cRsZanY.Fields("内部取引_91").Value = st1.Tax91 + st1aa.Tax91
                        cRsZanY.Fields("手動内部取引").Value = 0
                        cRsZanY.Update()
                    End If
                Finally
                    ' cRsZanY is closed even if an insert fails; cRsYosa is closed in the
                    ' enclosing Finally.
                    cRsZanY.Close()
                End Try
            End If
        Finally
            cRsYosa.Close()
        End Try

        ' P_Bar is returned to 0, and SinDB is closed on every path.
        P_Bar.Value = 0
        Finally
            SinDB.Close()
        End Try
    End Sub

    ''' <summary>
    ''' 次期繰越資金の現在残高を取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetJikiKuri() As Decimal
        ' Returns 0 when Q_現在残高 has no row for code 990000 in ModuleZaimu.BusinessType; otherwise
        ' it returns that row's 式現在残高. The query runs through DB, so the result depends on which
        ' file DB is attached to at the time.
        Dim JikiKuri As Decimal = 0

        Dim cRecord As ADODB.Recordset
        Dim sql As System.Text.StringBuilder
        sql = New System.Text.StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  *")
        sql.AppendLine("FROM")
        sql.AppendLine("  Q_現在残高")
        sql.AppendLine("WHERE")
        sql.AppendLine("  M_科目.固定コード = " & 990000)
        sql.AppendLine("  AND 事業区分 = " & ModuleZaimu.BusinessType.ToString)

        cRecord = New ADODB.Recordset
        cRecord.Open(sql.ToString, DB, 0, 1)
        Try
            If cRecord.EOF = False Then
                JikiKuri = CDec(cRecord.Fields("式現在残高").Value)
            End If
        Finally
            cRecord.Close()
        End Try
        GetJikiKuri = JikiKuri
    End Function

    ''' <summary>
    ''' Returns 980401's current balance plus the three differences 980001−980002, 980101−980102 and
    ''' 980201−980202. The parts come back through the ByRef arguments: CS_0 to CS_2 are the
    ''' individual differences, CS_Tou their sum, and CS_Zen the 980401 balance. Renewal writes the
    ''' same combination as 980402's 前年度残高.
    ''' </summary>
    Private Function GetSagaku_S(ByRef CS_0 As Decimal, ByRef CS_1 As Decimal, ByRef CS_2 As Decimal, ByRef CS_Tou As Decimal, ByRef CS_Zen As Decimal) As Decimal
        Dim KTou(2) As Decimal
        Dim KZen(2) As Decimal
        Dim sql As System.Text.StringBuilder
        ' Outputs are zeroed first. If Q_現在残高 has no rows for the business type, they all stay 0
        ' and the function returns its default of 0.
        CS_0 = 0
        CS_1 = 0
        CS_2 = 0
        CS_Tou = 0
        CS_Zen = 0
        KTou(0) = 0
        KTou(1) = 0
        KTou(2) = 0
        KZen(0) = 0
        KZen(1) = 0
        KZen(2) = 0

        Dim cRecord1 As ADODB.Recordset
        sql = New System.Text.StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine(" *")
        sql.AppendLine("FROM")
        sql.AppendLine(" Q_現在残高")
        sql.AppendLine("WHERE")
        sql.AppendLine(" 事業区分=" & ModuleZaimu.BusinessType.ToString)

        cRecord1 = New ADODB.Recordset
        'ClientサイドカーソルにしないとOptimize設定できない
        cRecord1.CursorLocation = 3
        ' A client cursor on DB; the Filter assignments below each position it on one code's row.
        cRecord1.Open(sql.ToString, DB, 2, 1)
        cRecord1.Fields("M_科目.固定コード").Properties("Optimize").Value = True

        Try
            If cRecord1.EOF = False Then
                Dim CS_1_09 As Decimal

                ' Each Filter assignment replaces the previous one rather than narrowing it, so
                ' one recordset serves every code. A code missing from the query leaves its slot
                ' at 0.
                cRecord1.Filter = "M_科目.固定コード=" & 980002
                If cRecord1.EOF = False Then
                    KZen(0) = If(IsDBNull(cRecord1.Fields("式現在残高").Value) = True, 0, cRecord1.Fields("式現在残高").Value)
                End If

                cRecord1.Filter = "M_科目.固定コード=" & 980102
                If cRecord1.EOF = False Then
                    KZen(1) = If(IsDBNull(cRecord1.Fields("式現在残高").Value) = True, 0, cRecord1.Fields("式現在残高").Value)
                End If

                cRecord1.Filter = "M_科目.固定コード=" & 980202
                If cRecord1.EOF = False Then
                    KZen(2) = If(IsDBNull(cRecord1.Fields("式現在残高").Value) = True, 0, cRecord1.Fields("式現在残高").Value)
                End If

                cRecord1.Filter = "M_科目.固定コード=" & 980001
                If cRecord1.EOF = False Then
                    KTou(0) = If(IsDBNull(cRecord1.Fields("式現在残高").Value) = True, 0, cRecord1.Fields("式現在残高").Value)
                End If

                cRecord1.Filter = "M_科目.固定コード=" & 980101
                If cRecord1.EOF = False Then
                    KTou(1) = If(IsDBNull(cRecord1.Fields("式現在残高").Value) = True, 0, cRecord1.Fields("式現在残高").Value)
                End If

                cRecord1.Filter = "M_科目.固定コード=" & 980201
                If cRecord1.EOF = False Then
                    KTou(2) = If(IsDBNull(cRecord1.Fields("式現在残高").Value) = True, 0, cRecord1.Fields("式現在残高").Value)
                End If

                ' With 980001 = 500, 980002 = 200, 980101 = 100, 980102 = 150, 980201 = 300 and
                ' 980202 = 200, CS_Tou is 300 − 50 + 100 = 350. With 980401 = 1000, the function
                ' returns 1350.
                CS_Tou = (KTou(0) - KZen(0)) + (KTou(1) - KZen(1)) + (KTou(2) - KZen(2))
                CS_1_09 = CS_Tou

                cRecord1.Filter = "M_科目.固定コード=" & 980401
                If cRecord1.EOF = False Then
                    CS_Zen = If(IsDBNull(cRecord1.Fields("式現在残高").Value) = True, 0, cRecord1.Fields("式現在残高").Value)
                End If

                GetSagaku_S = CS_1_09 + CS_Zen
                ' The per-pair outputs are assigned only when the query returned rows; otherwise
                ' they keep the zeros set at the top.
                CS_0 = KTou(0) - KZen(0)
                CS_1 = KTou(1) - KZen(1)
                CS_2 = KTou(2) - KZen(2)
            End If
        Finally
            cRecord1.Close()
        End Try
    End Function

    ''' <summary>
    ''' Combines Q_現在残高 balances for the second code group the way Renewal builds st1. PL_0 to PL_2
    ''' are 980501−980502, 980601−980602 and 980801−980802, PL_Tou is their sum, PL_Zen is 980900,
    ''' and PL_TouMatu is PL_Tou plus PL_Zen. The return value adds 850000 and 870000 and subtracts
    ''' 860000 and 880000.
    ''' </summary>
    Private Function GetSagaku_J(ByRef PL_0 As Object, ByRef PL_1 As Object, ByRef PL_2 As Object, ByRef PL_Tou As Object, ByRef PL_Zen As Object, ByRef PL_TouMatu As Object) As Decimal
        Dim KTou(2) As Decimal
        Dim KZen(2) As Decimal
        Dim sql As System.Text.StringBuilder

        Dim cRecord1 As ADODB.Recordset
        ' PL_TouMatu is not reset here. When the query returns no rows, it keeps the caller's
        ' value while the other outputs become 0.
        PL_0 = 0
        PL_1 = 0
        PL_2 = 0
        PL_Tou = 0
        PL_Zen = 0

        sql = New System.Text.StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  *")
        sql.AppendLine("FROM")
        sql.AppendLine("  Q_現在残高")
        sql.AppendLine("WHERE")
        sql.AppendLine("  事業区分=" & ModuleZaimu.BusinessType.ToString)
        cRecord1 = New ADODB.Recordset
        'ClientサイドカーソルにしないとOptimize設定できない
        cRecord1.CursorLocation = 3

        cRecord1.Open(sql.ToString, DB, 2, 1)
        cRecord1.Fields("M_科目.固定コード").Properties("Optimize").Value = True

        Try

            If cRecord1.EOF = False Then
                Dim PL_0_01 As Decimal
                Dim PL_0_02 As Decimal
                Dim PL_0_03 As Decimal
                Dim PL_0_04 As Decimal
                Dim PL_0_05 As Decimal
                Dim PL_0_06 As Decimal
                Dim PL_0_07 As Decimal

                cRecord1.Filter = "M_科目.固定コード=" & 980502
                If cRecord1.EOF = False Then
                    KZen(0) = cRecord1.Fields("式現在残高").Value
                End If

                cRecord1.Filter = "M_科目.固定コード=" & 980602
                If cRecord1.EOF = False Then
                    KZen(1) = cRecord1.Fields("式現在残高").Value
                End If

                cRecord1.Filter = "M_科目.固定コード=" & 980802
                If cRecord1.EOF = False Then
                    KZen(2) = cRecord1.Fields("式現在残高").Value
                End If

                cRecord1.Filter = "M_科目.固定コード=" & 980501
                If cRecord1.EOF = False Then
                    KTou(0) = cRecord1.Fields("式現在残高").Value
                End If

                cRecord1.Filter = "M_科目.固定コード=" & 980601
                If cRecord1.EOF = False Then
                    KTou(1) = cRecord1.Fields("式現在残高").Value
                End If

                cRecord1.Filter = "M_科目.固定コード=" & 980801
                If cRecord1.EOF = False Then
                    KTou(2) = cRecord1.Fields("式現在残高").Value
                End If

                ' Pair differences of 300, 100 and 200 give a PL_Tou of 600. With 980900 = 400,
                ' PL_TouMatu is 1000. With 850000 = 40, 860000 = 10, 870000 = 5 and 880000 = 15,
                ' the function returns 1020.
                PL_Tou = (KTou(0) - KZen(0)) + (KTou(1) - KZen(1)) + (KTou(2) - KZen(2))
                PL_0_01 = PL_Tou

                cRecord1.Filter = "M_科目.固定コード=" & 980900
                If cRecord1.EOF = False Then
                    PL_0_02 = cRecord1.Fields("式現在残高").Value
                End If

                ' PL_0_02 stays 0 when 980900 is absent, so PL_Zen is then 0 and PL_TouMatu equals
                ' PL_Tou alone.
                PL_Zen = PL_0_02
                PL_0_03 = PL_0_01 + PL_0_02
                PL_TouMatu = PL_0_01 + PL_0_02

                cRecord1.Filter = "M_科目.固定コード=" & 850000
                If cRecord1.EOF = False Then
                    PL_0_04 = cRecord1.Fields("式現在残高").Value
                End If

                cRecord1.Filter = "M_科目.固定コード=" & 860000
                If cRecord1.EOF = False Then
                    PL_0_05 = cRecord1.Fields("式現在残高").Value
                End If

                cRecord1.Filter = "M_科目.固定コード=" & 870000
                If cRecord1.EOF = False Then
                    PL_0_06 = cRecord1.Fields("式現在残高").Value
                End If

                cRecord1.Filter = "M_科目.固定コード=" & 880000
                If cRecord1.EOF = False Then
                    PL_0_07 = cRecord1.Fields("式現在残高").Value
                End If

                GetSagaku_J = (PL_0_03 + PL_0_04 - PL_0_05 + PL_0_06) - PL_0_07
                PL_0 = KTou(0) - KZen(0)
                PL_1 = KTou(1) - KZen(1)
                PL_2 = KTou(2) - KZen(2)
            End If
        Finally
            cRecord1.Close()
        End Try
    End Function

    ''' <summary>
    ''' 処理年度より前の月次一括未払データを削除
    ''' </summary>
    ''' <param name="KeiriKubun"></param>
    ''' <param name="SyoriNendo"></param>
    ''' <param name="DbName"></param>
    ''' <remarks>月次一括未払データがあれば削除</remarks>
    Public Sub CheckDeleteMibaraiIkkatu(KeiriKubun As Integer, SyoriNendo As Integer, DbName As String)
        Dim sql As System.Text.StringBuilder
        ' Uses its own connection to DbName rather than DB. The transaction below therefore covers
        ' only this method's statements, and DB's attachment is left as it was.
        Dim cn As New ADODB.Connection
        DBOpen(cn, "Provider=Microsoft.Jet.OLEDB.4.0;" _
                    & "Data Source=" & DbName)

        Try
            ' Header and detail deletes share one transaction, so either all the selected unpaid
            ' entries go or none do.
            cn.BeginTrans()

            Try
                sql = New System.Text.StringBuilder
                sql.AppendLine("SELECT")
                sql.AppendLine("  未払No")
                sql.AppendLine("FROM")
                sql.AppendLine("  M_月次一括未払")

                sql.AppendLine("WHERE")
                sql.AppendLine("  未払事業区分 = " & KeiriKubun.ToString)
                ' 未払年月 is compared with SyoriNendo×100+4, a year-and-month value for month 4 of
                ' the processing year. For a year Y, every entry whose value is below Y×100+4 is
                ' selected, and entries from month 4 of Y onward are kept.
                sql.AppendLine("  AND 未払年月 < " & ((SyoriNendo * 100) + 4).ToString)

                Dim cRecordK As New ADODB.Recordset
                ' Forward-only (0) with pessimistic locking (2), so the current row can be deleted
                ' through the recordset while iterating.
                cRecordK.Open(sql.ToString, cn, 0, 2)

                Dim mUpdateNo As Integer
                Try
                    ' For each selected header, the detail rows with the same 未払No are deleted
                    ' first, then the header itself, so no detail row is left pointing at a
                    ' removed header.
                    Do Until cRecordK.EOF
                        mUpdateNo = cRecordK.Fields("未払No").Value

                        '月次一括未払入力明細テーブル削除
                        sql = New System.Text.StringBuilder
                        sql.AppendLine("DELETE")
                        sql.AppendLine("FROM")
                        sql.AppendLine("  M_月次一括未払入力明細")
                        sql.AppendLine("WHERE")
                        sql.AppendLine("  未払No = " & mUpdateNo.ToString)
                        cn.Execute(sql.ToString)

                        '月次一括未払テーブルデータ削除
                        cRecordK.Delete()

                        cRecordK.MoveNext()
                    Loop
                    ' Commits only after the loop finishes; an empty selection commits an empty
                    ' transaction.
                    cn.CommitTrans()
                Finally
                    cRecordK.Close()
                End Try
            Catch ex As Exception
                ' Any failure rolls back every delete made so far and is absorbed here. The caller
                ' receives no exception or result showing that nothing was removed.
                cn.RollbackTrans()
            End Try
        Finally
            ' The connection closes on every path, after the commit or rollback.
            cn.Close()
        End Try
    End Sub
End Module
