' Shows a consistency check over the day-ledger slip data of the current ModuleZaimu.BusinessType,
' comparing totals that should agree between the balance sheet and the fund and activity
' statements. On load the form finds the earliest and latest 伝票日付 among slips whose 本登録 is False
' and whose 決裁日付 is set. It then calls GetHikiateCode to read the provision account codes and
' DispPrice to compute every total. DispPrice depends on GetHikiateCode having run first, because
' it reads the HikiateCode arrays and their Got flags. DispPrice also fills labels that it later
' parses back with CDec to derive further totals and run the comparisons. Each mismatching pair of
' labels is coloured red and DispList appends a message to the shared ListStr, which is cleared
' before the checks and replaced with an all-clear line when none fail.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports ADODB

Partial Friend Class frmIpt_Check
    Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Message text shown in lblList. DispList clears it with code 9, appends a block for each
	''' failed check and overwrites it with the all-clear line for code 0, so its content depends on
	''' the order of DispList calls within one DispPrice run.
	''' </summary>
	Dim ListStr As String
    ''' <summary>
    ''' Holds 固定コード values read from S_科目登録 rows with Code = 100; DispPrice adds day-ledger rows
    ''' whose 固定コード matches any slot into lblCheck1(4). It is sized to RecordCount + 2 slots, so the
    ''' slots after the last row read stay 0.
    ''' </summary>
    Dim HikiateCode_1() As Integer
	''' <summary>
	''' Same as HikiateCode_1 but filled from S_科目登録 rows with Code = 200; matching rows are summed
	''' into lblCheck1(5).
	''' </summary>
	Dim HikiateCode_2() As Integer
	''' <summary>
	''' True only when at least one Code = 100 row exists and the first row's 固定コード is numeric. When
	''' False, DispPrice skips the provision scan and DispList adds a setup hint to message 2.
	''' </summary>
	Dim GotHikiateCode_1 As Boolean
    ''' <summary>
    ''' Same rule as GotHikiateCode_1 for the Code = 200 list, which drives lblCheck1(5) and the
    ''' second setup hint.
    ''' </summary>
    Dim GotHikiateCode_2 As Boolean
    Dim MainKeiriKbnNmae As String
	
	''' <summary>
	''' Runs the whole check once when the form opens, in this order: date range, business name,
	''' provision codes, then totals. The wait cursor is restored in Finally even if a query throws.
	''' </summary>
	Private Sub frmIpt_Check_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
        Dim KairiKbnNmae As String
		
		Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

        Try
            '開始日付設定
            Dim StartDate As String = ""

            '終了日付設定
            Dim EndDate As String = ""

            Dim RS As ADODB.Recordset
            Dim SQL As New System.Text.StringBuilder

            '開始終了日付の取得
            SQL.AppendLine("SELECT")
            ' Joins each slip header to its detail rows through 詳細コード = 伝票No. It keeps only rows
            ' whose 本登録 is False, whose 事業区分 on both tables equals the current business type and
            ' whose 決裁日付 is not null. The business type is concatenated into the SQL text as a
            ' number.
            SQL.AppendLine("  *")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_仕訳伝票 INNER JOIN M_仕訳伝票Sub ON M_仕訳伝票.詳細コード = M_仕訳伝票Sub.伝票No")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  M_仕訳伝票.本登録 = False")
            SQL.AppendLine("  AND M_仕訳伝票.事業区分 = " & ModuleZaimu.BusinessType.ToString)
            SQL.AppendLine("  AND M_仕訳伝票Sub.事業区分 = " & ModuleZaimu.BusinessType.ToString)
            SQL.AppendLine("  AND Not ISNULL(決裁日付)")
            SQL.AppendLine("ORDER BY")
            SQL.AppendLine("  決裁日付")

            RS = New ADODB.Recordset
            ' A forward-only, read-only cursor is enough because the rows are read once, front to
            ' back.
            RS.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Try
                ' The query is ordered by 決裁日付, not by 伝票日付, so the first row need not hold the
                ' earliest slip date; the loop keeps the smallest and largest 伝票日付 seen. An empty
                ' StartDate or EndDate means no value has been taken yet, so the first row sets
                ' both. If the slip dates arrive as day 10, day 2 and day 25 of one month,
                ' StartDate ends as day 2 and EndDate as day 25.
                Do While Not RS.EOF
                    If StartDate = "" Then
                        StartDate = RS.Fields("伝票日付").Value.ToString()
                    ElseIf StartDate > RS.Fields("伝票日付").Value Then
                        StartDate = RS.Fields("伝票日付").Value.ToString()
                    End If
                    If EndDate = "" Then
                        EndDate = RS.Fields("伝票日付").Value.ToString()
                    ElseIf EndDate < RS.Fields("伝票日付").Value Then
                        EndDate = RS.Fields("伝票日付").Value.ToString()
                    End If
                    RS.MoveNext()
                Loop
            Finally
                ' Closing in Finally releases the recordset even when a field read inside the loop
                ' throws.
                RS.Close()
            End Try
            ' The two labels are filled from the tracked strings through VB6.Format. lblStartDate
            ' uses index 1 and lblEndDate index 2 of their control arrays.
            lblStartDate.Item(1).Text = VB6.Format(StartDate, "yyyy年MM月dd日")
            lblEndDate.Item(2).Text = VB6.Format(EndDate, "yyyy年MM月dd日")
            ' ------------------------------------------------------------------------

            lblBusinessName.Item(0).Text = GetKeiriName

            '月次引当て設定取得
            GetHikiateCode()

            '数値をラベルに表示
            DispPrice()

            TargetForm = Me

            TargetForm = Nothing

        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
		
	End Sub
	
	
	'月次引当て設定取得
	Private Sub GetHikiateCode()
		
        ' Loads the two provision code lists that DispPrice scans, so it must run before
        ' DispPrice. Both blocks follow the same steps: clear the flag, query S_科目登録, size the
        ' array, copy every 固定コード and set the flag.
        Dim RS1 As ADODB.Recordset
        Dim cnt As Short
        Dim SQL As New System.Text.StringBuilder

        ' The flag is cleared first. If the query returns no rows or a non-numeric first code,
        ' DispPrice and DispList then treat the Code = 100 list as not set up.
        GotHikiateCode_1 = False
		
		'貸倒引当金取得
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  S_科目登録")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  Code = 100")

        RS1 = New ADODB.Recordset
        ' A keyset cursor is used because RecordCount is read below. MoveLast followed by
        ' MoveFirst walks the full set before the count is taken and leaves the cursor back on the
        ' first row for the copy loop.
        RS1.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

        Try
            If Not RS1.EOF Then

                Call RS1.MoveLast()
                Call RS1.MoveFirst()

                ' With 3 rows the array gets indexes 0 to 4. Slots 0 to 2 are filled by the loop,
                ' slots 3 and 4 stay 0, and DispPrice scans all five.
                ReDim Preserve HikiateCode_1(RS1.RecordCount + 1)

                ' Only the first row's 固定コード is tested; later rows are assigned without a check.
                ' The Do...Loop Until body runs at least once, and the EOF test above guarantees
                ' that a first row exists.
                If IsNumeric(RS1.Fields("固定コード").Value) Then

                    cnt = 0
                    Do
                        HikiateCode_1(cnt) = RS1.Fields("固定コード").Value
                        Call RS1.MoveNext()
                        cnt = cnt + 1
                    Loop Until RS1.EOF

                    GotHikiateCode_1 = True

                End If
            End If
        Finally
            ' Closing in Finally releases the recordset before RS1 is reused for the second query.
            Call RS1.Close()
        End Try
		
		' The second block repeats the same steps for Code = 200 into HikiateCode_2, with a fresh
		' StringBuilder and recordset.
		GotHikiateCode_2 = False
		
		'引当金取得
        SQL = New System.Text.StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  S_科目登録")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  Code = 200")

        RS1 = New ADODB.Recordset
        RS1.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

        Try
            If Not RS1.EOF Then

                Call RS1.MoveLast()
                Call RS1.MoveFirst()

                ' Sized like HikiateCode_1: RecordCount + 2 slots, with the tail left at 0.
                ReDim Preserve HikiateCode_2(RS1.RecordCount + 1)

                If IsNumeric(RS1.Fields("固定コード").Value) Then

                    cnt = 0
                    Do
                        HikiateCode_2(cnt) = RS1.Fields("固定コード").Value
                        Call RS1.MoveNext()
                        cnt = cnt + 1
                    Loop Until RS1.EOF

                    GotHikiateCode_2 = True

                End If
            End If
        Finally
            Call RS1.Close()
        End Try
		
	End Sub
	
	''' <summary>
	''' Resets all twelve check labels to 0 with the default window colours. This clears red
	''' highlighting left by an earlier DispPrice run, so the new comparisons recolour only the
	''' pairs that now mismatch.
	''' </summary>
	Private Sub LabelINI()
		
		lblCheck1.Item(0).BackColor = System.Drawing.SystemColors.Window
		lblCheck1.Item(0).ForeColor = System.Drawing.SystemColors.ControlText
		lblCheck1.Item(0).Text = VB6.Format(0, "#,##0")
		
		lblCheck1.Item(1).BackColor = System.Drawing.SystemColors.Window
		lblCheck1.Item(1).ForeColor = System.Drawing.SystemColors.ControlText
		lblCheck1.Item(1).Text = VB6.Format(0, "#,##0")
		
		lblCheck1.Item(2).BackColor = System.Drawing.SystemColors.Window
		lblCheck1.Item(2).ForeColor = System.Drawing.SystemColors.ControlText
		lblCheck1.Item(2).Text = VB6.Format(0, "#,##0")
		
		lblCheck1.Item(3).BackColor = System.Drawing.SystemColors.Window
		lblCheck1.Item(3).ForeColor = System.Drawing.SystemColors.ControlText
		lblCheck1.Item(3).Text = VB6.Format(0, "#,##0")
		
		lblCheck1.Item(4).BackColor = System.Drawing.SystemColors.Window
		lblCheck1.Item(4).ForeColor = System.Drawing.SystemColors.ControlText
		lblCheck1.Item(4).Text = VB6.Format(0, "#,##0")
		
		lblCheck1.Item(5).BackColor = System.Drawing.SystemColors.Window
		lblCheck1.Item(5).ForeColor = System.Drawing.SystemColors.ControlText
		lblCheck1.Item(5).Text = VB6.Format(0, "#,##0")
		
		lblCheck1.Item(6).BackColor = System.Drawing.SystemColors.Window
		lblCheck1.Item(6).ForeColor = System.Drawing.SystemColors.ControlText
		lblCheck1.Item(6).Text = VB6.Format(0, "#,##0")
		
		lblCheck1.Item(7).BackColor = System.Drawing.SystemColors.Window
		lblCheck1.Item(7).ForeColor = System.Drawing.SystemColors.ControlText
		lblCheck1.Item(7).Text = VB6.Format(0, "#,##0")
		
		lblCheck2.Item(0).BackColor = System.Drawing.SystemColors.Window
		lblCheck2.Item(0).ForeColor = System.Drawing.SystemColors.ControlText
		lblCheck2.Item(0).Text = VB6.Format(0, "#,##0")
		
		lblCheck2.Item(1).BackColor = System.Drawing.SystemColors.Window
		lblCheck2.Item(1).ForeColor = System.Drawing.SystemColors.ControlText
		lblCheck2.Item(1).Text = VB6.Format(0, "#,##0")
		
		lblCheck3.Item(0).BackColor = System.Drawing.SystemColors.Window
		lblCheck3.Item(0).ForeColor = System.Drawing.SystemColors.ControlText
		lblCheck3.Item(0).Text = VB6.Format(0, "#,##0")
		
		lblCheck3.Item(1).BackColor = System.Drawing.SystemColors.Window
		lblCheck3.Item(1).ForeColor = System.Drawing.SystemColors.ControlText
		lblCheck3.Item(1).Text = VB6.Format(0, "#,##0")
		
	End Sub
	
	'calc_scr
    Private Sub DispPrice()

        ' Computes every total from RPT_日計表伝票 joined to M_科目 for the current business type, writes
        ' each total into a label, then derives the provision-adjusted figures from those labels
        ' and compares pairs. Each counted row adds 処理区分 × 発生借方 − 処理区分 × 発生貸方. With 処理区分 = -1, a
        ' debit of 500 and a credit of 200 add -300; with 処理区分 = 1, the same row adds 300. Later
        ' steps read label text back with CDec, so the labels must be written in the order shown.
        Dim RS1 As ADODB.Recordset
        Dim RS2 As ADODB.Recordset = Nothing

        Dim PriceCrI As Decimal
        Dim PriceCrO As Decimal
        Dim PriceDrI As Decimal
        Dim PriceDrO As Decimal

        Dim CrI As Decimal
        Dim DrI As Decimal

        Dim CrO As Decimal
        Dim DrO As Decimal

        Dim KamokuKubun As Integer

        Dim KamokuKubunAlpha As String

        Dim cnt As Integer
        Dim Check As Boolean

        ' Running sums shared by every block. Most blocks reset the sum they use before their
        ' query, but the liability and net-asset blocks for lblCheck3(1) add into the same
        ' PriceCr9999999 without a reset.
        Dim PriceCr9999999 As Decimal
        Dim PriceDr9999999 As Decimal
        ' Difference of the two 事業集計先コード sums. It is shown in lblCheck2 and also added to the
        ' liability plus net-asset total for lblCheck3(1).
        Dim Sagaku As Decimal

        ' ====================================================================================
        ' 科目が下記の絞込みに合致する場合,借方貸方の計算に反映する（―は含めない）
        '   科目コード ≧ 10000　AND
        '   科目コード ＜ 120000

        '  ラベルを０で初期化する
        Call LabelINI()

        '  カーソルビジー　
        System.Windows.Forms.Cursor.Current = ModuleZaimuShare.MousePoint_1

        ' The Finally below restores the cursor, re-enables Frame1 and closes RS2 if it was
        ' opened, whether or not a query or a CDec conversion throws.
        Try
            ' **********************************************************
            ' * ここから普通預金
            ' **********************************************************
            PriceCr9999999 = 0
            Dim SQL As New System.Text.StringBuilder
            '借方の計算
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  M_科目.処理区分,")
            SQL.AppendLine("  RPT_日計表伝票.発生借方,")
            SQL.AppendLine("  RPT_日計表伝票.発生貸方")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  RPT_日計表伝票 INNER JOIN M_科目 ON RPT_日計表伝票.固定コード = M_科目.固定コード")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  M_科目.事業区分 = " & ModuleZaimu.BusinessType.ToString)
            SQL.AppendLine("  AND RPT_日計表伝票.事業区分 = " & ModuleZaimu.BusinessType.ToString)
            SQL.AppendLine("  AND M_科目.固定コード = " & ClassKamoku.KAMOKU_SONOTA.SIHARAI_SIKIN)

            RS1 = New ADODB.Recordset
            RS1.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            If Not RS1.EOF Then

                KamokuKubun = RS1.Fields("処理区分").Value
                PriceDr9999999 = PriceDr9999999 + ((KamokuKubun * RS1.Fields("発生借方").Value) - (KamokuKubun * RS1.Fields("発生貸方").Value))

            End If

            RS1.Close()

            PriceDr9999999 = 0
            ' **********************************************************
            ' * 借方の計算
            ' **********************************************************
            SQL = New System.Text.StringBuilder
            ' Sums rows whose M_科目 has a non-null, non-zero 収支集計先コード.
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  M_科目.処理区分,")
            SQL.AppendLine("  M_科目.収支集計先コード,")
            SQL.AppendLine("  RPT_日計表伝票.発生借方,")
            SQL.AppendLine("  RPT_日計表伝票.発生貸方")
            SQL.AppendLine("FROM ")
            SQL.AppendLine("  RPT_日計表伝票 INNER JOIN M_科目 ON RPT_日計表伝票.固定コード = M_科目.固定コード")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  M_科目.事業区分 = " & ModuleZaimu.BusinessType.ToString)
            SQL.AppendLine("  AND RPT_日計表伝票.事業区分 = " & ModuleZaimu.BusinessType.ToString)
            ' 処理区分 = -1 selects one side and the 処理区分 = 1 query below selects the other, so a row
            ' falls into at most one of the two sums.
            SQL.AppendLine("  AND M_科目.処理区分 = -1")
            SQL.AppendLine("ORDER BY")
            SQL.AppendLine("  RPT_日計表伝票.ID")

            RS1 = New ADODB.Recordset
            RS1.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            Try
                Do While RS1.EOF = False

                    Dim Shushu As Integer

                    ' IsDBNull is tested before the value is used because assigning DBNull to an
                    ' Integer would throw; a null code maps to 0 and is skipped like a 0 code.
                    Shushu = If(IsDBNull(RS1.Fields("収支集計先コード").Value), 0, RS1.Fields("収支集計先コード").Value)

                    If Not Shushu = 0 Then
                        ' 処理区分　１の時－１所得　－１の時１所得
                        KamokuKubun = RS1.Fields("処理区分").Value
                        PriceDr9999999 = PriceDr9999999 + ((KamokuKubun * RS1.Fields("発生借方").Value) - (KamokuKubun * RS1.Fields("発生貸方").Value))
                    End If
                    RS1.MoveNext()
                Loop
            Finally
                RS1.Close()
            End Try

            ' **********************************************************
            ' * 貸方の計算
            ' **********************************************************
            PriceCr9999999 = 0
            SQL = New System.Text.StringBuilder
            ' Same filter with 処理区分 = 1, accumulated into PriceCr9999999, which was reset just
            ' above.
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  M_科目.処理区分,")
            SQL.AppendLine("  M_科目.収支集計先コード,")
            SQL.AppendLine("  RPT_日計表伝票.発生借方,")
            SQL.AppendLine("  RPT_日計表伝票.発生貸方")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  RPT_日計表伝票 INNER JOIN M_科目 ON RPT_日計表伝票.固定コード = M_科目.固定コード")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  M_科目.事業区分 = " & ModuleZaimu.BusinessType.ToString)
            SQL.AppendLine("  AND RPT_日計表伝票.事業区分 = " & ModuleZaimu.BusinessType.ToString)
            SQL.AppendLine("  AND M_科目.処理区分 = 1")
            SQL.AppendLine("ORDER BY")
            SQL.AppendLine("  RPT_日計表伝票.ID")

            RS1 = New ADODB.Recordset
            RS1.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            Try
                Do While RS1.EOF = False

                    Dim Shushu As Integer

                    Shushu = If(IsDBNull(RS1.Fields("収支集計先コード").Value), 0, RS1.Fields("収支集計先コード").Value)

                    If Not Shushu = 0 Then
                        ' 処理区分　１の時－１所得　－１の時１所得
                        KamokuKubun = RS1.Fields("処理区分").Value
                        PriceCr9999999 = PriceCr9999999 + ((KamokuKubun * RS1.Fields("発生借方").Value) - (KamokuKubun * RS1.Fields("発生貸方").Value))
                    End If
                    RS1.MoveNext()
                Loop
            Finally
                RS1.Close()
            End Try

            ' lblCheck1(3) is the 処理区分 = -1 sum minus the 処理区分 = 1 sum. It is the figure compared
            ' against lblCheck1(2) at the end. A sum of -800 and a sum of 1,200 show as -2,000.
            lblCheck1.Item(3).Text = (PriceDr9999999 - PriceCr9999999).ToString("#,##0")
            ' **********************************************************


            PriceCr9999999 = 0
            ' * 計算完了
            ' ***************************************************************************************************
            ' * 計算開始　事業集計先コード
            ' ---------------------------------------------------------------------------------------------------
            PriceCr9999999 = 0
            PriceDr9999999 = 0
            ' **********************************************************
            ' * 借方の計算
            ' **********************************************************
            SQL = New System.Text.StringBuilder
            ' Repeats the two-sided sum using 事業集計先コード in place of 収支集計先コード, with the same
            ' null-to-0 skip.
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  M_科目.処理区分,")
            SQL.AppendLine("  M_科目.事業集計先コード,")
            SQL.AppendLine("  RPT_日計表伝票.発生借方,")
            SQL.AppendLine("  RPT_日計表伝票.発生貸方")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  RPT_日計表伝票 INNER JOIN M_科目 ON RPT_日計表伝票.固定コード = M_科目.固定コード")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  M_科目.事業区分 = " & ModuleZaimu.BusinessType.ToString)
            SQL.AppendLine("  AND RPT_日計表伝票.事業区分 = " & ModuleZaimu.BusinessType.ToString)
            SQL.AppendLine("  AND M_科目.処理区分 = -1")
            SQL.AppendLine("ORDER BY")
            SQL.AppendLine("  RPT_日計表伝票.ID")

            RS1 = New ADODB.Recordset
            RS1.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            Try
                Do While RS1.EOF = False

                    Dim Shushu As Integer

                    Shushu = If(IsDBNull(RS1.Fields("事業集計先コード").Value), 0, RS1.Fields("事業集計先コード").Value)

                    If Not Shushu = 0 Then
                        ' 処理区分　１の時－１所得　－１の時１所得
                        KamokuKubun = RS1.Fields("処理区分").Value
                        PriceDr9999999 = PriceDr9999999 + ((KamokuKubun * RS1.Fields("発生借方").Value) - (KamokuKubun * RS1.Fields("発生貸方").Value))
                    End If
                    RS1.MoveNext()
                Loop
            Finally
                RS1.Close()
            End Try

            PriceCr9999999 = 0
            ' **********************************************************
            ' * 貸方の計算
            ' **********************************************************
            SQL = New System.Text.StringBuilder
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  M_科目.処理区分,")
            SQL.AppendLine("  M_科目.事業集計先コード,")
            SQL.AppendLine("  RPT_日計表伝票.発生借方,")
            SQL.AppendLine("  RPT_日計表伝票.発生貸方")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  RPT_日計表伝票 INNER JOIN M_科目 ON RPT_日計表伝票.固定コード = M_科目.固定コード")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  M_科目.事業区分 = " & ModuleZaimu.BusinessType.ToString)
            SQL.AppendLine("  AND RPT_日計表伝票.事業区分 = " & ModuleZaimu.BusinessType.ToString)
            SQL.AppendLine("  AND M_科目.処理区分 = 1")
            SQL.AppendLine("ORDER BY")
            SQL.AppendLine("  RPT_日計表伝票.ID")

            RS1 = New ADODB.Recordset
            RS1.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            Try
                Do While RS1.EOF = False

                    Dim Shushu As Integer

                    Shushu = If(IsDBNull(RS1.Fields("事業集計先コード").Value), 0, RS1.Fields("事業集計先コード").Value)

                    If Not Shushu = 0 Then

                        ' 処理区分　１の時－１所得　－１の時１所得
                        KamokuKubun = RS1.Fields("処理区分").Value
                        PriceCr9999999 = PriceCr9999999 + ((KamokuKubun * RS1.Fields("発生借方").Value) - (KamokuKubun * RS1.Fields("発生貸方").Value))
                    End If
                    RS1.MoveNext()
                Loop
            Finally
                RS1.Close()
            End Try

            ' Sagaku keeps its value after this point because the net-asset total below adds it.
            Sagaku = PriceDr9999999 - PriceCr9999999
            lblCheck2.Item(0).Text = VB6.Format(Sagaku, "#,##0")
            lblCheck2.Item(1).Text = VB6.Format(Sagaku, "#,##0")
            '----------------------------------------------------------------------------------------------------
            PriceCr9999999 = 0
            ' * 本期末残高 全体(10000->300000)
            ' ★
            ' **********************************************************
            ' * 借方の計算
            ' **********************************************************
            '*
            SQL = New System.Text.StringBuilder
            ' Asset total: every row whose 固定コード lies from KAMOKU_SISAN up to but not including
            ' KAMOKU_FUSAI, with no 集計先 filter. The result becomes lblCheck3(0).
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  M_科目.処理区分,")
            SQL.AppendLine("  RPT_日計表伝票.発生借方,")
            SQL.AppendLine("  RPT_日計表伝票.発生貸方")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  RPT_日計表伝票 INNER JOIN M_科目 ON RPT_日計表伝票.固定コード = M_科目.固定コード")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  M_科目.事業区分 = " & ModuleZaimu.BusinessType.ToString)
            SQL.AppendLine("  AND M_科目.固定コード >= " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN)
            SQL.AppendLine("  AND M_科目.固定コード < " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI)
            SQL.AppendLine("  AND RPT_日計表伝票.事業区分 = " & ModuleZaimu.BusinessType.ToString)
            SQL.AppendLine("ORDER BY")
            SQL.AppendLine("  RPT_日計表伝票.ID")

            RS1 = New ADODB.Recordset
            RS1.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            Try
                Do While RS1.EOF = False

                    ' 処理区分　１の時－１所得　－１の時１所得
                    KamokuKubun = RS1.Fields("処理区分").Value

                    PriceCr9999999 = PriceCr9999999 + ((KamokuKubun * RS1.Fields("発生借方").Value) - (KamokuKubun * RS1.Fields("発生貸方").Value))

                    RS1.MoveNext()

                Loop
            Finally
                RS1.Close()
            End Try

            lblCheck3.Item(0).Text = PriceCr9999999.ToString("#,##0")

            ' *
            PriceCr9999999 = 0
            ' **********************************************************
            ' * 貸方の計算
            ' **********************************************************
            '*
            SQL = New System.Text.StringBuilder
            ' Liability range, from KAMOKU_FUSAI up to but not including KAMOKU_JUNSISAN. It
            ' starts the other side of the balance check in PriceCr9999999, which was reset just
            ' above.
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  M_科目.処理区分,")
            SQL.AppendLine("  RPT_日計表伝票.発生借方,")
            SQL.AppendLine("  RPT_日計表伝票.発生貸方")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  RPT_日計表伝票 INNER JOIN M_科目 ON RPT_日計表伝票.固定コード = M_科目.固定コード")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  M_科目.事業区分 = " & ModuleZaimu.BusinessType.ToString)
            SQL.AppendLine("  AND M_科目.固定コード >= " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI)
            SQL.AppendLine("  AND M_科目.固定コード < " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_JUNSISAN)
            SQL.AppendLine("  AND RPT_日計表伝票.事業区分 = " & ModuleZaimu.BusinessType.ToString)
            SQL.AppendLine("ORDER BY")
            SQL.AppendLine("  RPT_日計表伝票.ID")

            RS1 = New ADODB.Recordset
            RS1.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            Try
                Do While RS1.EOF = False

                    ' 処理区分　１の時－１所得　－１の時１所得
                    KamokuKubun = RS1.Fields("処理区分").Value

                    PriceCr9999999 = PriceCr9999999 + ((KamokuKubun * RS1.Fields("発生借方").Value) - (KamokuKubun * RS1.Fields("発生貸方").Value))

                    RS1.MoveNext()

                Loop
            Finally
                RS1.Close()
            End Try

            '  *
            SQL = New System.Text.StringBuilder
            ' Net-asset range, from KAMOKU_JUNSISAN up to but not including KAMOKU_TAISYAKU_END.
            ' It adds onto the liability sum without resetting it.
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  M_科目.処理区分,")
            SQL.AppendLine("  RPT_日計表伝票.発生借方,")
            SQL.AppendLine("  RPT_日計表伝票.発生貸方")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  RPT_日計表伝票 INNER JOIN M_科目 ON RPT_日計表伝票.固定コード = M_科目.固定コード")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  M_科目.事業区分 = " & ModuleZaimu.BusinessType)
            SQL.AppendLine("  AND M_科目.固定コード >= " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_JUNSISAN)
            SQL.AppendLine("  AND M_科目.固定コード < " & ClassKamoku.KAMOKU_TAISYAKU_END)
            SQL.AppendLine("  AND RPT_日計表伝票.事業区分 = " & ModuleZaimu.BusinessType.ToString)
            SQL.AppendLine("ORDER BY")
            SQL.AppendLine("  RPT_日計表伝票.ID")

            RS1 = New ADODB.Recordset
            RS1.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            Try
                Do While RS1.EOF = False

                    ' 処理区分　１の時－１所得　－１の時１所得
                    KamokuKubun = RS1.Fields("処理区分").Value

                    PriceCr9999999 = PriceCr9999999 + ((KamokuKubun * RS1.Fields("発生借方").Value) - (KamokuKubun * RS1.Fields("発生貸方").Value))

                    RS1.MoveNext()

                Loop
            Finally
                RS1.Close()
            End Try

            '  *
            PriceCr9999999 = PriceCr9999999 + Sagaku
            ' lblCheck3(1) = liabilities + net assets + Sagaku. For example, liabilities of 3,000,
            ' net assets of 6,500 and Sagaku of 500 give 10,000, which must equal lblCheck3(0) for
            ' the first check to pass.
            lblCheck3.Item(1).Text = PriceCr9999999.ToString("#,##0")



            ' * 資金収支差額の計算対象
            ' **********************************

            SQL = New System.Text.StringBuilder
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  *")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_科目")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  事業区分 = " & ModuleZaimu.BusinessType.ToString)

            ' RS2 holds the M_科目 rows of this business type. It is passed to RyudoKamoku for each
            ' row of the two current-item loops below and is closed in the outer Finally, not
            ' after each loop.
            RS2 = New ADODB.Recordset
            RS2.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)


            '*********************************************************'
            ' 流動資産の計算
            ' **********************************************************
            '*
            PriceDr9999999 = 0
            SQL = New System.Text.StringBuilder
            ' Current-asset sum: asset-range rows are counted only when RyudoKamoku finds a
            ' current-asset or current-liability node above their 固定コード. The result goes to
            ' lblCheck1(0).
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  M_科目.固定コード,")
            SQL.AppendLine("  M_科目.処理区分,")
            SQL.AppendLine("  RPT_日計表伝票.発生借方,")
            SQL.AppendLine("  RPT_日計表伝票.発生貸方")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  RPT_日計表伝票 INNER JOIN M_科目 ON RPT_日計表伝票.固定コード = M_科目.固定コード")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  M_科目.事業区分 = " & ModuleZaimu.BusinessType.ToString)
            SQL.AppendLine("  AND M_科目.固定コード >= " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN)
            SQL.AppendLine("  AND M_科目.固定コード < " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI)
            SQL.AppendLine("  AND RPT_日計表伝票.事業区分 = " & ModuleZaimu.BusinessType.ToString)
            SQL.AppendLine("ORDER BY")
            SQL.AppendLine("  RPT_日計表伝票.ID")

            RS1 = New ADODB.Recordset
            RS1.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            Try
                Do While RS1.EOF = False

                    ' 集計先にぶら下がる科目
                    If RyudoKamoku(RS2, CInt(RS1.Fields("固定コード").Value), ModuleZaimu.BusinessType) Then

                        ' 処理区分　１の時－１所得　－１の時１所得
                        KamokuKubun = RS1.Fields("処理区分").Value

                        PriceDr9999999 = PriceDr9999999 + ((KamokuKubun * RS1.Fields("発生借方").Value) - (KamokuKubun * RS1.Fields("発生貸方").Value))
                    End If

                    RS1.MoveNext()

                Loop
            Finally
                RS1.Close()
            End Try


            lblCheck1.Item(0).Text = PriceDr9999999.ToString("#,##0")

            '*
            PriceDr9999999 = 0
            SQL = New System.Text.StringBuilder
            ' Current-liability sum over the liability range with the same RyudoKamoku test; the
            ' result goes to lblCheck1(1).
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  M_科目.固定コード,")
            SQL.AppendLine("  M_科目.処理区分,")
            SQL.AppendLine("  RPT_日計表伝票.発生借方,")
            SQL.AppendLine("  RPT_日計表伝票.発生貸方")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  RPT_日計表伝票 INNER JOIN M_科目 ON RPT_日計表伝票.固定コード = M_科目.固定コード")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  M_科目.事業区分 = " & ModuleZaimu.BusinessType.ToString)
            SQL.AppendLine("  AND M_科目.固定コード >= " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI)
            SQL.AppendLine("  AND M_科目.固定コード < " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_JUNSISAN)
            SQL.AppendLine("  AND RPT_日計表伝票.事業区分 = " & ModuleZaimu.BusinessType.ToString)
            SQL.AppendLine("ORDER BY")
            SQL.AppendLine("  RPT_日計表伝票.ID")

            RS1 = New ADODB.Recordset
            RS1.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            Try
                Do While RS1.EOF = False

                    ' 流動科目にぶら下がる科目
                    If RyudoKamoku(RS2, CInt(RS1.Fields("固定コード").Value), ModuleZaimu.BusinessType) Then

                        ' 処理区分　１の時－１所得　－１の時１所得
                        KamokuKubun = RS1.Fields("処理区分").Value

                        PriceDr9999999 = PriceDr9999999 + ((KamokuKubun * RS1.Fields("発生借方").Value) - (KamokuKubun * RS1.Fields("発生貸方").Value))
                    End If

                    RS1.MoveNext()

                Loop
            Finally
                RS1.Close()
            End Try


            lblCheck1.Item(1).Text = PriceDr9999999.ToString("#,##0")
            '*****************************************************'

            ' **********************************************************
            ' * 徴収不能引当金の計算
            ' **********************************************************
            '*
            PriceCr9999999 = 0
            SQL = New System.Text.StringBuilder
            ' Scans every row of the business type rather than a code range. Each row is compared
            ' with every slot of HikiateCode_1, so a 固定コード listed twice in the array is added
            ' twice. When GotHikiateCode_1 is False the loop only advances and the sum stays 0.
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  M_科目.固定コード,")
            SQL.AppendLine("  M_科目.処理区分,")
            SQL.AppendLine("  RPT_日計表伝票.発生借方,")
            SQL.AppendLine("  RPT_日計表伝票.発生貸方")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  RPT_日計表伝票 INNER JOIN M_科目 ON RPT_日計表伝票.固定コード = M_科目.固定コード")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  M_科目.事業区分 = " & ModuleZaimu.BusinessType.ToString)
            SQL.AppendLine("  AND RPT_日計表伝票.事業区分 = " & ModuleZaimu.BusinessType.ToString)
            SQL.AppendLine("ORDER BY")
            SQL.AppendLine("  RPT_日計表伝票.ID")

            RS1 = New ADODB.Recordset
            RS1.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            Try
                Do While RS1.EOF = False

                    If GotHikiateCode_1 Then
                        For cnt = 0 To UBound(HikiateCode_1)

                            If RS1.Fields("固定コード").Value = HikiateCode_1(cnt) Then

                                ' 処理区分　１の時－１所得　－１の時１所得
                                KamokuKubun = RS1.Fields("処理区分").Value

                                PriceCr9999999 = PriceCr9999999 + ((KamokuKubun * RS1.Fields("発生借方").Value) - (KamokuKubun * RS1.Fields("発生貸方").Value))
                            End If

                        Next
                    End If

                    RS1.MoveNext()
                Loop
            Finally
                RS1.Close()
            End Try

            ' Written before the Code = 200 scan because lblCheck1(4) is read back with CDec
            ' below; the sum is then reset for reuse.
            lblCheck1.Item(4).Text = PriceCr9999999.ToString("#,##0")
            PriceCr9999999 = 0
            '--------------------------------------------------------------'
            ' **********************************************************
            ' * 引当金の計算
            ' **********************************************************
            SQL = New System.Text.StringBuilder
            ' Same scan against HikiateCode_2 under GotHikiateCode_2; the result goes to
            ' lblCheck1(5).
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  M_科目.固定コード,")
            SQL.AppendLine("  M_科目.処理区分,")
            SQL.AppendLine("  RPT_日計表伝票.発生借方,")
            SQL.AppendLine("  RPT_日計表伝票.発生貸方")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  RPT_日計表伝票 INNER JOIN M_科目 ON RPT_日計表伝票.固定コード = M_科目.固定コード")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  M_科目.事業区分 = " & ModuleZaimu.BusinessType.ToString)
            SQL.AppendLine("  AND RPT_日計表伝票.事業区分 = " & ModuleZaimu.BusinessType.ToString)
            SQL.AppendLine("ORDER BY")
            SQL.AppendLine("  RPT_日計表伝票.ID")

            RS1 = New ADODB.Recordset
            RS1.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            Try
                Do While RS1.EOF = False

                    If GotHikiateCode_2 Then
                        For cnt = 0 To UBound(HikiateCode_2)

                            If RS1.Fields("固定コード").Value = HikiateCode_2(cnt) Then

                                ' 処理区分　１の時－１所得　－１の時１所得
                                KamokuKubun = RS1.Fields("処理区分").Value

                                PriceCr9999999 = PriceCr9999999 + ((KamokuKubun * RS1.Fields("発生借方").Value) - (KamokuKubun * RS1.Fields("発生貸方").Value))

                            End If

                        Next cnt
                    End If

                    RS1.MoveNext()
                Loop
            Finally
                RS1.Close()
            End Try

            lblCheck1.Item(5).Text = PriceCr9999999.ToString("#,##0")
            '-----------------------------------------------------------'
            lblCheck1.Item(6).Text = (CDec(lblCheck1.Item(0).Text) - CDec(lblCheck1.Item(4).Text)).ToString("#,##0")
            ' lblCheck1(6) is current assets minus the Code = 100 provisions, and lblCheck1(7) is
            ' current liabilities minus the Code = 200 provisions. Each input is parsed back from
            ' "#,##0" label text, so it is already rounded to whole units.
            lblCheck1.Item(7).Text = (CDec(lblCheck1.Item(1).Text) - CDec(lblCheck1.Item(5).Text)).ToString("#,##0")

            ' lblCheck1(2) is the adjusted figure compared with lblCheck1(3). With (0) =
            ' 1,200,000, (4) = 50,000, (1) = 400,000 and (5) = 30,000, (6) is 1,150,000, (7) is
            ' 370,000 and (2) is 780,000.
            lblCheck1.Item(2).Text = (CDec(lblCheck1.Item(6).Text) - CDec(lblCheck1.Item(7).Text)).ToString("#,##0")

            ' 収支差額のチェック表示

            ' ********************************
            DispList((9))
            ' ********************************
            Check = False
            ' Each check compares two parsed label values. The extra parentheses around the
            ' DispList arguments pass a temporary copy to its ByRef parameter. A mismatch paints
            ' both labels red (&HFF as an OLE colour in BGR order) with window-coloured text, sets
            ' Check and appends the matching message.
            If CDec(lblCheck3.Item(0).Text) <> CDec(lblCheck3.Item(1).Text) Then
                '*    ====================
                lblCheck3.Item(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                lblCheck3.Item(0).ForeColor = System.Drawing.SystemColors.Window
                lblCheck3.Item(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                lblCheck3.Item(1).ForeColor = System.Drawing.SystemColors.Window

                Check = True
                ' ********************************
                DispList((1))
                ' ********************************

            End If
            ' Second check: adjusted current items against the 収支集計先コード difference. Message 2 also
            ' adds a reminder for each provision list that was not loaded.
            If CDec(lblCheck1.Item(2).Text) <> CDec(lblCheck1.Item(3).Text) Then
                '    ====================
                lblCheck1.Item(2).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                lblCheck1.Item(2).ForeColor = System.Drawing.SystemColors.Window
                lblCheck1.Item(3).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                lblCheck1.Item(3).ForeColor = System.Drawing.SystemColors.Window

                Check = True
                ' ********************************
                DispList((2))
                ' ********************************
            End If

            '----------------------------------------------------------------------------------------------------
            ' * 収支差額のチェック表示
            ' ********************************
            If CDec(lblCheck2.Item(0).Text) <> CDec(lblCheck2.Item(1).Text) Then
                '    ====================
                lblCheck2.Item(0).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                lblCheck2.Item(0).ForeColor = System.Drawing.SystemColors.Window
                lblCheck2.Item(1).BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                lblCheck2.Item(1).ForeColor = System.Drawing.SystemColors.Window

                Check = True
                ' ********************************
                DispList((3))
                ' ********************************
            End If
            '----------------------------------------------------------------------------------------------------
            If Not Check Then
                '        ========
                ' ********************************
                DispList((0))
                ' ********************************
            End If


        Finally


            ' RS2 starts as Nothing and is opened only partway through the Try. The state test
            ' keeps Close from running on a recordset that was never created or never opened.
            If RS2 IsNot Nothing AndAlso RS2.State = ADODB.ObjectStateEnum.adStateOpen Then
                RS2.Close()
            End If

            ' カーソルをワイアタイプから通常に戻す
            System.Windows.Forms.Cursor.Current = ModuleZaimuShare.MousePoint_0
            Frame1.Enabled = True

        End Try
    End Sub

    ' ***************************************
    ' * 意見表示
    ' ============================================
    Private Sub DispList(ByRef ListVal As Short)
		
        '*
        If ListVal = 1 Then
            '   ======
            ListStr = ListStr & vbCr & "貸借対照表で貸借が合っていません。"
            ' Message 1 appends the balance-sheet mismatch and its difference, lblCheck3(0) minus
            ' lblCheck3(1), with thousands separators. Each line starts with vbCr, so successive
            ' blocks stack under each other.
            ListStr = ListStr & vbCr & "差額：" & VB6.Format(CDec(lblCheck3.Item(0).Text) - CDec(lblCheck3.Item(1).Text), "#,##0") & "円"

            '
        ElseIf ListVal = 2 Then
            '   ======
            ListStr = ListStr & vbCr & "貸借対照表と資金収支計算書の"
            ListStr = ListStr & vbCr & "整合性がとれていません。"
            ' The difference is lblCheck1(2) minus lblCheck1(3). Provision hints follow only for
            ' lists that GetHikiateCode did not load.
            ListStr = ListStr & vbCr & "差額：" & VB6.Format(CDec(lblCheck1.Item(2).Text) - CDec(lblCheck1.Item(3).Text), "#,##0") & "円"
            '
            If Not GotHikiateCode_1 Then
                '       ========
                ListStr = ListStr & vbCr & vbCr & "徴収不能引当金は「月次帳票チェック」で設定してください。"
            End If
            '
            If Not GotHikiateCode_2 Then
                '       ========
                ListStr = ListStr & vbCr & vbCr & "引当金は「月次帳票チェック」で設定してください。"
            End If

        ElseIf ListVal = 3 Then
            '   ======
            ListStr = ListStr & vbCr & "貸借対照表と事業活動収支計算書の"
            ListStr = ListStr & vbCr & "整合性がとれていません。"
        ElseIf ListVal = 9 Then
            '   ======
            ListStr = ""
        End If

        ' Code 0 replaces the text rather than appending, and code 9 only clears it. DispPrice
        ' calls 9 first and calls 0 only when no check failed, so the all-clear line never appears
        ' beside an error.
        If ListVal = 0 Then
            ListStr = vbCr & "全ての伝票で整合性がとれています。"
            '   ======
        End If

        ' Every call rewrites lblList from ListStr, including code 9, which blanks it.
        lblList.Text = ListStr

    End Sub
    ''' <summary>
    ''' Closes and disposes this form, then opens frmIpt_DenpyouTotal as a modal dialog, so the call
    ''' returns only after that dialog closes.
    ''' </summary>
    Private Sub comBack_Click()

        Call Me.Close()
        Call Me.Dispose()

        frmIpt_DenpyouTotal.ShowDialog()

    End Sub


    ' *************************************
    ' * 流動科目かい？
    ' *************************************
    ' *
    ' *
    Private Function RyudoKamoku(ByRef RS As ADODB.Recordset, ByRef CheckCode As Integer, ByRef MyBusinessType As Integer) As Boolean

        ' Walks up the 集計先 chain of CheckCode through ModuleZaimu.GetTotalCode. It returns True as
        ' soon as a parent code equals KAMOKU_SISAN_RYUDOU or KAMOKU_FUSAI_RYUDOU, and False once
        ' the chain yields 0. The starting code itself is never compared, only its parents. When
        ' the first parent is already a current node, the first pass through the loop sets True.
        Dim rtn As Integer

        ' Flgをクリアー
        RyudoKamoku = False

        Dim cur_code As Integer
        Dim res, wrk As Integer

        '  取得されている集計先コードが：101　災害準備基金（400000）
        '                            or：102　減価償却累計額（170000）
        '  ならば FALSEで戻る
        '                            or：201　積立金（300000　事業活動収支の部には記載されない積立金）
        cur_code = CheckCode


        wrk = 0
        ' The loop ends only on a match or when GetTotalCode returns 0, so it stops only if every
        ' chain reaches such a code. wrk is set to 0 before each call, here and inside the loop.
        rtn = ModuleZaimu.GetTotalCode(cur_code, MyBusinessType, wrk)
        ' 集計先に流動、固定が指定されているか確認する
        Do Until rtn = 0
            ' Parents are tested one at a time, nearest first, and Exit Do leaves the True result
            ' in place.
            If rtn = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_RYUDOU Or rtn = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_RYUDOU Then
                RyudoKamoku = True
                Exit Do
                '
            End If
            wrk = 0
            rtn = ModuleZaimu.GetTotalCode(rtn, MyBusinessType, wrk)
            '
        Loop

    End Function
	
	''' <summary>
	''' Closes the form without opening another one, unlike comBack_Click.
	''' </summary>
	Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
		
		Call Me.Close()
		
	End Sub
End Class
