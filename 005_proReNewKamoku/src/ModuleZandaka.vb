Imports ADODB

Partial Module ModuleZandaka

    ''' <summary>
    ''' Adds one month's ledger totals for one division into T_集計, rolls each amount up the account
    ''' hierarchy from ParentCode, then writes the fixed subtotal, period-end and carry-forward
    ''' rows. Rows are found by 固定コード and created when missing.
    ''' </summary>
    Private Sub T_Total_Total( _
                            ByVal KeiriKubun As Integer, _
                            ByVal ParentCode As ClassTotalCode, _
                            ByVal TargetYear As Integer, _
                            ByVal TargetMonth As Integer, _
                            ByVal MyP_Bar As ProgressBar _
                            )

        '***********************************************************************************
        Dim stZenki As stTax
        ' stZenki with ZenkiKari and ZenkiKasi hold the tax amounts and the debit and credit
        ' totals of the 110000 row, read before the final rollup. Each stTax here is used only
        ' through Tax99, Tax98, Tax97 and Tax91. These map one to one onto the 内部取引_99, 内部取引_98,
        ' 内部取引_97 and 内部取引_91 columns of T_集計.
        Dim ZenkiKari As Decimal
        Dim ZenkiKasi As Decimal
        Dim stGappei As stTax
        ' stGappei, GappeiKari and GappeiKasi carry what GetGUSSZ gives back for this division and
        ' month. They reach the 990310 row only when either amount is nonzero, and stGappei then
        ' feeds the tax fields of 980402.
        Dim GappeiKari As Decimal
        Dim GappeiKasi As Decimal
        Dim stKurikosi As stTax
        ' stKurikosi, KurikosiKari and KurikosiKasi are filled from the 981000 row after it has
        ' been written in this call. They are copied unchanged into 990000.
        Dim KurikosiKari As Decimal
        Dim KurikosiKasi As Decimal
        ' JikiKari and JikiKasi are the carry-forward amounts written to 981000. The same two
        ' values are then added to every ancestor on the chain above 990000.
        Dim JikiKari As Decimal
        Dim JikiKasi As Decimal
        ' KamokuCode is passed into each GetTotalCode call and read afterwards as the 科目コード for
        ' hierarchy rows created on a chain.
        Dim KamokuCode As Integer
        Dim stWarikake2 As stTax
        ' The four Warikake groups hold, in order, the rows 850000, 860000, 870000 and 880000.
        ' Each amount and tax amount is 0 when its row is absent from this division.
        Dim WarikakeKari2 As Decimal
        Dim WarikakeKasi2 As Decimal
        Dim stWarikake1 As stTax
        Dim WarikakeKari1 As Decimal
        Dim WarikakeKasi1 As Decimal
        ' stJikiTotal is the tax sum written to 981000. It is kept so the rollup above 990000 can
        ' add the same tax amounts that 981000 received.
        Dim stJikiTotal As stTax
        ' ID is the last ID handed out in this call. Each insert uses a value raised after the
        ' previous insert, so no two rows added in one call share an ID.
        Dim ID As Integer
        ' T_Main holds the grouped ledger query and is only read. T_DB is the updatable T_集計
        ' recordset that every find, insert and update goes through.
        Dim T_Main As Recordset
        Dim T_DB As Recordset
        ' stTotal, TotalKari and TotalKasi capture the 990100 row as it stands right after this
        ' call adds the carry-forward to it.
        Dim stTotal As stTax
        Dim TotalKari As Decimal
        Dim TotalKasi As Decimal
        ' SQL builds the grouped ledger query; the T_集計 query is built separately in wSQL below.
        Dim SQL As System.Text.StringBuilder

        '***********************************************************************************
        Dim wSQL As New System.Text.StringBuilder

        ' All columns are selected because later steps read and write 借方計, 貸方計 and the four 内部取引
        ' fields, and inserts set ID, 固定コード, 科目コード and 事業区分.
        wSQL.AppendLine("SELECT")
        wSQL.AppendLine("  *")
        wSQL.AppendLine("FROM")
        wSQL.AppendLine("  T_集計")
        wSQL.AppendLine("WHERE")
        ' KeiriKubun is an Integer, so its text is digits only and needs no quoting in the WHERE
        ' clause.
        wSQL.AppendLine("  事業区分 = " & KeiriKubun.ToString)
        T_DB = New Recordset
        ' T_DB is opened updatable on this division's rows only. Every later ADOFindFirst result
        ' replaces it, so all finds and inserts stay within this division.
        T_DB.Open(wSQL.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic, CommandTypeEnum.adCmdText)

        Dim TotalCodeDummy As Integer
        ' SS0820 and SH0820 take the debit and credit totals of the first part row of a subtotal,
        ' and SSK0820 and SHK0820 those of the second. Example: 980001 with 借方計 500 and no 980002
        ' row gives SS0820 = 500 and SSK0820 = 0.
        Dim SS0820 As Decimal
        Dim SSK0820 As Decimal
        Dim SH0820 As Decimal
        Dim SHK0820 As Decimal
        ' stZei1 to stZei3 and the KariGoukei and KasiGoukei pairs each hold one subtotal row's
        ' amounts and taxes. They are first filled from 980000, 980100 and 980200, then
        ' overwritten from 980500, 980600 and 980800 once 980400 and 980402 are written.
        Dim stZei1 As stTax
        Dim stZei2 As stTax
        Dim stZei3 As stTax
        Dim KariGoukei1 As Decimal
        Dim KariGoukei2 As Decimal
        Dim KariGoukei3 As Decimal
        Dim KasiGoukei1 As Decimal
        Dim KasiGoukei2 As Decimal
        Dim KasiGoukei3 As Decimal
        ' TotalCode is the ancestor currently being updated on a chain, and each chain walk ends
        ' when it becomes 0.
        Dim TotalCode As Integer
        ' stSikinTotal is the tax sum of the first three subtotals as written to 980400. The same
        ' sum is reused for the tax fields of 980402.
        Dim stSikinTotal As stTax
        ' stJigyouTotal with JigyouKari and JigyouKasi hold what 980903 receives. They become the
        ' base of the carry-forward written to 981000.
        Dim stJigyouTotal As stTax
        Dim JigyouKari As Decimal
        Dim JigyouKasi As Decimal
        Dim stWarikake3 As stTax
        Dim WarikakeKari3 As Decimal
        Dim WarikakeKasi3 As Decimal
        Dim stWarikake4 As stTax
        Dim WarikakeKari4 As Decimal
        Dim WarikakeKasi4 As Decimal
        ' stUti, UtiKari and UtiKasi carry the 980900 row over into 990002.
        Dim stUti As stTax
        Dim UtiKari As Decimal
        Dim UtiKasi As Decimal
        Dim UtiSagaku As Decimal
        ' stFurikae takes the 980901 tax amounts for 980903, and stToukimatu the 980401 tax
        ' amounts for 980402. FurikaeKari and FurikaeKasi take the 980901 amounts for the
        ' carry-forward.
        Dim stFurikae As stTax
        Dim stToukimatu As stTax
        Dim FurikaeKari As Decimal
        Dim FurikaeKasi As Decimal

        ' ID starts from the current maximum in T_集計. It is raised at each fixed-row step even
        ' when the row already exists, so new IDs stay above every existing one.
        ID = GetMaxID("T_集計", "ID")
        TotalCodeDummy = 0

        '**********************************************************************************
        '************** 取引データから科目小計・合計データ作成 ****************************
        '**********************************************************************************
        SQL = New System.Text.StringBuilder
        ' Each result row carries both account fixed codes and the M_科目 科目コード and 処理区分 matched on
        ' each side. It also carries the two tax categories and the summed debit and credit
        ' amounts.
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  M_科目.処理区分 AS 借方処理区分,")
        SQL.AppendLine("  M_科目_1.処理区分 AS 貸方処理区分,")
        ' These joined codes become 科目コード when an account row is first inserted into T_集計.
        SQL.AppendLine("  M_科目.科目コード AS 借方科目コード,")
        SQL.AppendLine("  M_科目_1.科目コード AS 貸方科目コード,")
        ' The raw fixed codes are what the loop looks up in T_集計 and passes to GetTotalCode. A
        ' NULL here makes the loop skip that side of the row.
        SQL.AppendLine("  M_元帳.借方科目,")
        SQL.AppendLine("  M_元帳.貸方科目,")
        SQL.AppendLine("  M_元帳.事業区分,")
        ' A group whose amounts are all NULL sums to 0 instead of NULL, so adding it to 借方計 or 貸方計
        ' never yields NULL.
        SQL.AppendLine("  SUM(IIf(IsNull(M_元帳.借方金額),0,M_元帳.借方金額)) AS 借方金額の合計,")
        SQL.AppendLine("  SUM(IIf(IsNull(M_元帳.貸方金額),0,M_元帳.貸方金額)) AS 貸方金額の合計,")
        ' The whole current T_Main row, these tax categories included, is handed to SetTaxField on
        ' each side.
        SQL.AppendLine("  M_元帳.借方税区分,")
        SQL.AppendLine("  M_元帳.貸方税区分")
        SQL.AppendLine("FROM")
        ' LEFT JOIN keeps ledger rows whose account has no M_科目 entry for this division. Their
        ' 借方科目コード or 貸方科目コード then comes back NULL.
        SQL.AppendLine("  (M_元帳 LEFT JOIN M_科目 ON (M_元帳.事業区分 = M_科目.事業区分) AND (M_元帳.借方科目 = M_科目.固定コード))")
        ' Both joins also match 事業区分, so M_科目 data from another division never attaches to these
        ' ledger rows.
        SQL.AppendLine("      LEFT JOIN M_科目 AS M_科目_1 ON (M_元帳.事業区分 = M_科目_1.事業区分) AND (M_元帳.貸方科目 = M_科目_1.固定コード)")
        SQL.AppendLine("WHERE")
        ' Only this division's ledger entries are summed, which matches the division T_DB was
        ' opened on.
        SQL.AppendLine("  M_元帳.事業区分 = " & KeiriKubun.ToString)
        ' Format$ with 'yyyy/m' writes the month without a leading zero, which matches how the
        ' Integer parameters are joined here. Month 4 compares as "/4", not "/04"; changing either
        ' side alone would match no rows.
        SQL.AppendLine("  AND Format$(M_元帳.伝票日付, 'yyyy/m') = '" & TargetYear & "/" & TargetMonth & "'")
        ' Grouping by both accounts and both tax categories gives one row per debit/credit pair
        ' and tax combination. Each row feeds the debit side and the credit side separately.
        SQL.AppendLine("GROUP BY")
        ' Every selected column that is not summed is listed here, as the SQL GROUP BY rule
        ' requires; leaving one out makes the query fail.
        SQL.AppendLine("  M_科目.処理区分,")
        SQL.AppendLine("  M_科目_1.処理区分,")
        SQL.AppendLine("  M_科目.科目コード,")
        SQL.AppendLine("  M_科目_1.科目コード,")
        SQL.AppendLine("  M_元帳.借方科目,")
        SQL.AppendLine("  M_元帳.貸方科目,")
        SQL.AppendLine("  M_元帳.事業区分,")
        SQL.AppendLine("  M_元帳.借方税区分,")
        SQL.AppendLine("  M_元帳.貸方税区分")

        T_Main = New Recordset
        ' The keyset cursor lets the code move to the last row and back and then read RecordCount.
        ' The read-only lock fits because T_Main is never written.
        T_Main.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

        ' The outer Try has no Catch. Any exception not handled inside reaches the caller after
        ' T_DB is closed, including every one from the fixed-row section and the final rollup.
        Try
            Try
                ' With no ledger rows for the month, the progress setup and the loop are skipped.
                ' The fixed rows below are still rebuilt from what T_集計 already holds.
                If T_Main.EOF = False Then
                    ' Moving to the end and back makes RecordCount available on the keyset cursor
                    ' before it sets the progress maximum.
                    T_Main.MoveLast()
                    T_Main.MoveFirst()

                    MyP_Bar.Value = 0
                    MyP_Bar.Minimum = 0
                    ' The extra 1 keeps the bar below its maximum while rows are processed; the
                    ' check further down stops it from passing the cap.
                    MyP_Bar.Maximum = T_Main.RecordCount + 1

                    ' Each grouped row gets one pass, the debit side first and then the credit
                    ' side. Each side has its own Try, so a failure on one side does not stop the
                    ' other or the next row.
                    Do Until T_Main.EOF

                        '***** 借方側 *****
                        If IsDBNull(T_Main.Fields("借方科目").Value) = False Then
                            Try
                                ' This inner Try covers the account row and the first GetTotalCode
                                ' call. A failure is written to the console, and the ancestor loop
                                ' below still runs with TotalCode as it then stands.
                                Try

                                    '***** 科目データ作成 *****
                                    T_DB = ADOFindFirst(T_DB, "固定コード = " & T_Main.Fields("借方科目").Value.ToString)
                                    If T_DB.EOF Then
                                        ' ID is raised only when a row is actually inserted here.
                                        ID = ID + 1
                                        T_DB.AddNew()
                                        T_DB.Fields("ID").Value = ID
                                        T_DB.Fields("固定コード").Value = T_Main.Fields("借方科目").Value
                                        T_DB.Fields("科目コード").Value = ParentCode.GetSelfKamokuCode(T_Main.Fields("借方科目").Value)
                                        ' The 科目コード kept is this one, from the joined M_科目 row.
                                        ' When the LEFT JOIN found no match it is NULL.
                                        T_DB.Fields("科目コード").Value = T_Main.Fields("借方科目コード").Value
                                        T_DB.Fields("事業区分").Value = KeiriKubun
                                    End If

                                    ' A NULL total counts as 0, so the first amount added to a new
                                    ' row does not produce NULL.
                                    T_DB.Fields("借方計").Value = If(IsDBNull(T_DB.Fields("借方計").Value), 0, T_DB.Fields("借方計").Value) + T_Main.Fields("借方金額の合計").Value
                                    '****************************************
                                    '********** 内部取引処理を追加 **********
                                    '****************************************
                                    Call SetTaxField(1, T_DB, T_Main)

                                    ' Update must come before the next ADOFindFirst moves the
                                    ' cursor, or the added amount is not saved.
                                    T_DB.Update()

                                    '***** 集計データ作成 *****
                                    KamokuCode = 0
                                    ' KamokuCode is reset to 0 before every GetTotalCode call and
                                    ' read afterwards as the 科目コード for any row inserted on the
                                    ' chain.
                                    TotalCode = ParentCode.GetTotalCode(Int(T_Main.Fields("借方科目").Value), KamokuCode)

                                Catch ex As Exception
                                    ' Console.Write adds no line break, so messages from
                                    ' consecutive failures run together on one line.
                                    Console.Write(ex.Message)
                                End Try

                                ' Each ancestor returned by GetTotalCode gets the same amount as
                                ' the account, until GetTotalCode returns 0. Example: a 1,000
                                ' debit on an account with two ancestors adds 1,000 to all three
                                ' rows.
                                Do Until TotalCode = 0

                                    Try
                                        ' Each ancestor is looked up the same way as the account
                                        ' itself, within this division only.
                                        T_DB = ADOFindFirst(T_DB, "固定コード = " & TotalCode.ToString)
                                        If T_DB.EOF Then
                                            ID = ID + 1
                                            T_DB.AddNew()
                                            T_DB.Fields("ID").Value = ID
                                            T_DB.Fields("固定コード").Value = TotalCode
                                            ' A newly created ancestor takes the KamokuCode left
                                            ' by the GetTotalCode call that returned its code.
                                            T_DB.Fields("科目コード").Value = KamokuCode
                                            T_DB.Fields("事業区分").Value = KeiriKubun
                                        End If

                                        T_DB.Fields("借方計").Value = If(IsDBNull(T_DB.Fields("借方計").Value), 0, T_DB.Fields("借方計").Value) + T_Main.Fields("借方金額の合計").Value
                                        '****************************************
                                        '********** 内部取引処理を追加 **********
                                        '****************************************
                                        Call SetTaxField(1, T_DB, T_Main)
                                        T_DB.Update()

                                        KamokuCode = 0
                                        ' KamokuCode is cleared first, so the value read for the
                                        ' next ancestor comes only from this call.
                                        TotalCode = ParentCode.GetTotalCode(TotalCode, KamokuCode)

                                    Catch ex As Exception
                                        ' Setting TotalCode to 0 ends the walk. Ancestors above
                                        ' the failing one miss this amount, while those already
                                        ' updated keep it.
                                        Console.Write(ex.Message)
                                        TotalCode = 0
                                    End Try

                                Loop

                                '***** テンポラリに積まれているかチェック *****
                                If TempFlag = True Then
                                    TotalCode = TempTotalCode
                                    Do Until TotalCode = 0

                                        Try
                                            T_DB = ADOFindFirst(T_DB, "固定コード = " & TotalCode.ToString)
                                            If T_DB.EOF Then
                                                ID = ID + 1
                                                T_DB.AddNew()
                                                T_DB.Fields("ID").Value = ID
                                                T_DB.Fields("固定コード").Value = TotalCode
                                                ' On the first pass KamokuCode still holds what the
                                                ' last GetTotalCode call of the loop above left.
                                                T_DB.Fields("科目コード").Value = KamokuCode
                                                T_DB.Fields("事業区分").Value = KeiriKubun
                                                ' A row created here is saved once with only its
                                                ' keys, then updated again on the same current row
                                                ' once the amount is added.
                                                T_DB.Update()
                                            End If

                                            T_DB.Fields("借方計").Value = If(IsDBNull(T_DB.Fields("借方計").Value), 0, T_DB.Fields("借方計").Value) + T_Main.Fields("借方金額の合計").Value
                                            '****************************************
                                            '********** 内部取引処理を追加 **********
                                            '****************************************
                                            Call SetTaxField(1, T_DB, T_Main)
                                            T_DB.Update()

                                            KamokuCode = 0
                                            TotalCode = ParentCode.GetTotalCode(TotalCode, KamokuCode)

                                        Catch ex As Exception
                                            Console.Write(ex.Message)
                                            ' A failure on the extra chain stops only that chain.
                                            ' The flag and code are still cleared after the loop.
                                            TotalCode = 0
                                        End Try

                                    Loop
                                    ' Both are cleared only after the extra chain is walked, so
                                    ' the credit side starts without them.
                                    TempTotalCode = 0
                                    TempFlag = False
                                End If

                            Catch ex As Exception
                                Console.Write(ex.Message)
                            End Try
                        End If
                        '***** 貸方側 *****
                        If IsDBNull(T_Main.Fields("貸方科目").Value) = False Then
                            Try

                                '***** 科目データ作成 *****
                                T_DB = ADOFindFirst(T_DB, "固定コード = " & T_Main.Fields("貸方科目").Value.ToString)
                                If T_DB.EOF Then
                                    ID = ID + 1
                                    T_DB.AddNew()
                                    T_DB.Fields("ID").Value = ID
                                    T_DB.Fields("固定コード").Value = T_Main.Fields("貸方科目").Value
                                    T_DB.Fields("科目コード").Value = ParentCode.GetSelfKamokuCode(T_Main.Fields("貸方科目").Value)
                                    T_DB.Fields("科目コード").Value = T_Main.Fields("貸方科目コード").Value
                                    T_DB.Fields("事業区分").Value = KeiriKubun
                                End If

                                T_DB.Fields("貸方計").Value = If(IsDBNull(T_DB.Fields("貸方計").Value), 0, T_DB.Fields("貸方計").Value) + T_Main.Fields("貸方金額の合計").Value
                                '****************************************
                                '********** 内部取引処理を追加 **********
                                '****************************************
                                Call SetTaxField(2, T_DB, T_Main)
                                T_DB.Update()

                                '***** 集計データ作成 *****
                                KamokuCode = 0
                                ' The credit side repeats the debit steps with 貸方計, the credit sum
                                ' and SetTaxField side 2.
                                TotalCode = ParentCode.GetTotalCode(T_Main.Fields("貸方科目").Value, KamokuCode)
                                Do Until TotalCode = 0

                                    Try
                                        T_DB = ADOFindFirst(T_DB, "固定コード = " & TotalCode.ToString)
                                        If T_DB.EOF Then
                                            ID = ID + 1
                                            T_DB.AddNew()
                                            T_DB.Fields("ID").Value = ID
                                            T_DB.Fields("固定コード").Value = TotalCode
                                            T_DB.Fields("科目コード").Value = KamokuCode
                                            T_DB.Fields("事業区分").Value = KeiriKubun
                                        End If

                                        T_DB.Fields("貸方計").Value = If(IsDBNull(T_DB.Fields("貸方計").Value), 0, T_DB.Fields("貸方計").Value) + T_Main.Fields("貸方金額の合計").Value
                                        '****************************************
                                        '********** 内部取引処理を追加 **********
                                        '****************************************
                                        Call SetTaxField(2, T_DB, T_Main)
                                        T_DB.Update()

                                        KamokuCode = 0
                                        TotalCode = ParentCode.GetTotalCode(TotalCode, KamokuCode)

                                    Catch ex As Exception
                                        Console.Write(ex.Message)
                                        TotalCode = 0
                                    End Try

                                Loop

                                '***** テンポラリに積まれているかチェック *****
                                If TempFlag = True Then
                                    ' The extra chain is checked again for the credit side,
                                    ' because the debit side cleared both values once its own
                                    ' extra chain was done.
                                    TotalCode = TempTotalCode
                                    Do Until TotalCode = 0

                                        Try
                                            T_DB = ADOFindFirst(T_DB, "固定コード = " & TotalCode.ToString)
                                            If T_DB.EOF Then
                                                ID = ID + 1
                                                T_DB.AddNew()
                                                T_DB.Fields("ID").Value = ID
                                                T_DB.Fields("固定コード").Value = TotalCode
                                                T_DB.Fields("科目コード").Value = KamokuCode
                                                T_DB.Fields("事業区分").Value = KeiriKubun
                                            End If

                                            T_DB.Fields("貸方計").Value = If(IsDBNull(T_DB.Fields("貸方計").Value), 0, T_DB.Fields("貸方計").Value) + T_Main.Fields("貸方金額の合計").Value
                                            '****************************************
                                            '********** 内部取引処理を追加 **********
                                            '****************************************
                                            Call SetTaxField(2, T_DB, T_Main)
                                            T_DB.Update()

                                            KamokuCode = 0
                                            TotalCode = ParentCode.GetTotalCode(TotalCode, KamokuCode)

                                        Catch ex As Exception
                                            Console.Write(ex.Message)
                                            TotalCode = 0
                                        End Try

                                    Loop
                                    ' Cleared here so the next ledger row starts without an extra
                                    ' chain.
                                    TempTotalCode = 0
                                    TempFlag = False
                                End If

                            Catch ex As Exception
                                Console.Write(ex.Message)
                            End Try
                        End If

                        ' Guards against setting a value past Maximum if the loop runs more times
                        ' than RecordCount reported.
                        If MyP_Bar.Value < MyP_Bar.Maximum Then
                            ' The bar rises by one per grouped row, whatever happened on either
                            ' side.
                            Call SetProgressBarValue(MyP_Bar, MyP_Bar.Value + 1)
                        End If

                        ' MoveNext comes after both sides, so each grouped row is processed once
                        ' and counted once.
                        T_Main.MoveNext()

                    Loop
                End If

            Finally
                ' T_Main is closed even when a row fails, before the fixed-row section runs.
                T_Main.Close()
            End Try

            ' The bar is reset to 0 after the ledger loop ends.
            MyP_Bar.Value = 0
            ' All subtotal scratch values start at 0 for the fixed-row section.
            KariGoukei1 = 0
            KasiGoukei1 = 0
            KariGoukei2 = 0
            KasiGoukei2 = 0
            KariGoukei3 = 0
            KasiGoukei3 = 0
            SS0820 = 0
            SH0820 = 0
            SSK0820 = 0
            SHK0820 = 0

            '**********************************************************************************
            '************** 科目残高から小計・合計部分の計算 **********************************
            '**********************************************************************************
            If T_DB.EOF = False Then

                ' The number is joined to the criterion by string concatenation, which writes it
                ' as plain digits.
                T_DB = ADOFindFirst(T_DB, "固定コード = " & 980001)
                If T_DB.EOF = False Then
                    ' The three-argument If evaluates only the branch it picks, so a NULL field is
                    ' never read as a number and counts as 0.
                    SS0820 = If(IsDBNull(T_DB.Fields("借方計").Value), 0, T_DB.Fields("借方計").Value)
                    SH0820 = If(IsDBNull(T_DB.Fields("貸方計").Value), 0, T_DB.Fields("貸方計").Value)
                End If

                T_DB = ADOFindFirst(T_DB, "固定コード = " & 980002)
                If T_DB.EOF = False Then
                    SSK0820 = If(IsDBNull(T_DB.Fields("借方計").Value), 0, T_DB.Fields("借方計").Value)
                    SHK0820 = If(IsDBNull(T_DB.Fields("貸方計").Value), 0, T_DB.Fields("貸方計").Value)
                End If

                ID = ID + 1
                T_DB = ADOFindFirst(T_DB, "固定コード = " & 980000)
                If T_DB.EOF Then
                    ' A fixed row gets only its keys on insert. The amounts are assigned after the
                    ' If for both new and existing rows, then saved with Update.
                    T_DB.AddNew()
                    T_DB.Fields("ID").Value = ID
                    T_DB.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_JIGYOU_SAGAKU
                    ' Fixed rows carry a NULL 科目コード, unlike hierarchy rows, which take KamokuCode.
                    T_DB.Fields("科目コード").Value = DBNull.Value
                    T_DB.Fields("事業区分").Value = KeiriKubun
                End If
                ' The subtotal is assigned, not added: 980000 = 980001 + 980002 on each side.
                ' Example: debits of 500 and 300 give 800. A missing part counts as 0.
                T_DB.Fields("借方計").Value = SS0820 + SSK0820
                T_DB.Fields("貸方計").Value = SH0820 + SHK0820
                KariGoukei1 = SS0820 + SSK0820
                KasiGoukei1 = SH0820 + SHK0820
                ' Tax amounts come from the subtotal row itself, as left by the hierarchy rollup
                ' above, not from its two parts.
                stZei1.Tax99 = If(IsDBNull(T_DB.Fields("内部取引_99").Value), 0, T_DB.Fields("内部取引_99").Value)
                stZei1.Tax98 = If(IsDBNull(T_DB.Fields("内部取引_98").Value), 0, T_DB.Fields("内部取引_98").Value)
                stZei1.Tax97 = If(IsDBNull(T_DB.Fields("内部取引_97").Value), 0, T_DB.Fields("内部取引_97").Value)
                stZei1.Tax91 = If(IsDBNull(T_DB.Fields("内部取引_91").Value), 0, T_DB.Fields("内部取引_91").Value)
                ' The tax fields of 980000 are read but left as they are; only 借方計 and 貸方計 change
                ' in this step.
                T_DB.Update()

                ' Clearing these keeps a missing 980101 or 980102 from inheriting the values of
                ' the previous group.
                SS0820 = 0
                SH0820 = 0
                SSK0820 = 0
                SHK0820 = 0
                '***************************************
                T_DB = ADOFindFirst(T_DB, "固定コード = " & 980101)
                If T_DB.EOF = False Then
                    SS0820 = If(IsDBNull(T_DB.Fields("借方計").Value), 0, T_DB.Fields("借方計").Value)
                    SH0820 = If(IsDBNull(T_DB.Fields("貸方計").Value), 0, T_DB.Fields("貸方計").Value)
                End If

                T_DB = ADOFindFirst(T_DB, "固定コード = " & 980102)
                If T_DB.EOF = False Then
                    SSK0820 = If(IsDBNull(T_DB.Fields("借方計").Value), 0, T_DB.Fields("借方計").Value)
                    SHK0820 = If(IsDBNull(T_DB.Fields("貸方計").Value), 0, T_DB.Fields("貸方計").Value)
                End If

                ID = ID + 1
                T_DB = ADOFindFirst(T_DB, "固定コード = " & 980100)
                If T_DB.EOF Then
                    T_DB.AddNew()
                    T_DB.Fields("ID").Value = ID
                    T_DB.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_SISETU_SAGAKU
                    T_DB.Fields("科目コード").Value = DBNull.Value
                    T_DB.Fields("事業区分").Value = KeiriKubun
                End If
                T_DB.Fields("借方計").Value = SS0820 + SSK0820
                T_DB.Fields("貸方計").Value = SH0820 + SHK0820
                KariGoukei2 = SS0820 + SSK0820
                KasiGoukei2 = SH0820 + SHK0820
                stZei2.Tax99 = If(IsDBNull(T_DB.Fields("内部取引_99").Value), 0, T_DB.Fields("内部取引_99").Value)
                stZei2.Tax98 = If(IsDBNull(T_DB.Fields("内部取引_98").Value), 0, T_DB.Fields("内部取引_98").Value)
                stZei2.Tax97 = If(IsDBNull(T_DB.Fields("内部取引_97").Value), 0, T_DB.Fields("内部取引_97").Value)
                stZei2.Tax91 = If(IsDBNull(T_DB.Fields("内部取引_91").Value), 0, T_DB.Fields("内部取引_91").Value)
                T_DB.Update()

                SS0820 = 0
                SH0820 = 0
                SSK0820 = 0
                SHK0820 = 0
                '***************************************
                T_DB = ADOFindFirst(T_DB, "固定コード = " & 980201)
                If T_DB.EOF = False Then
                    SS0820 = If(IsDBNull(T_DB.Fields("借方計").Value), 0, T_DB.Fields("借方計").Value)
                    SH0820 = If(IsDBNull(T_DB.Fields("貸方計").Value), 0, T_DB.Fields("貸方計").Value)
                End If

                T_DB = ADOFindFirst(T_DB, "固定コード = " & 980202)
                If T_DB.EOF = False Then
                    SSK0820 = If(IsDBNull(T_DB.Fields("借方計").Value), 0, T_DB.Fields("借方計").Value)
                    SHK0820 = If(IsDBNull(T_DB.Fields("貸方計").Value), 0, T_DB.Fields("貸方計").Value)
                End If

                ID = ID + 1
                T_DB = ADOFindFirst(T_DB, "固定コード = " & 980200)
                If T_DB.EOF Then
                    T_DB.AddNew()
                    T_DB.Fields("ID").Value = ID
                    T_DB.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_SONOTA_SAGAKU
                    T_DB.Fields("科目コード").Value = DBNull.Value
                    T_DB.Fields("事業区分").Value = KeiriKubun
                End If
                T_DB.Fields("借方計").Value = SS0820 + SSK0820
                T_DB.Fields("貸方計").Value = SH0820 + SHK0820
                KariGoukei3 = SS0820 + SSK0820
                KasiGoukei3 = SH0820 + SHK0820
                stZei3.Tax99 = If(IsDBNull(T_DB.Fields("内部取引_99").Value), 0, T_DB.Fields("内部取引_99").Value)
                stZei3.Tax98 = If(IsDBNull(T_DB.Fields("内部取引_98").Value), 0, T_DB.Fields("内部取引_98").Value)
                stZei3.Tax97 = If(IsDBNull(T_DB.Fields("内部取引_97").Value), 0, T_DB.Fields("内部取引_97").Value)
                stZei3.Tax91 = If(IsDBNull(T_DB.Fields("内部取引_91").Value), 0, T_DB.Fields("内部取引_91").Value)
                T_DB.Update()

                ' 980400 is built only from the subtotal values kept in variables, so it reads no
                ' part rows.
                ID = ID + 1
                T_DB = ADOFindFirst(T_DB, "固定コード = " & 980400)
                If T_DB.EOF Then
                    T_DB.AddNew()
                    T_DB.Fields("ID").Value = ID
                    T_DB.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_SAGAKU
                    T_DB.Fields("科目コード").Value = DBNull.Value
                    T_DB.Fields("事業区分").Value = KeiriKubun
                End If
                ' 980400 totals the three subtotals 980000, 980100 and 980200, both amounts and
                ' taxes. Example: debits of 800, 150 and 50 give 1,000.
                T_DB.Fields("借方計").Value = KariGoukei1 + KariGoukei2 + KariGoukei3
                T_DB.Fields("貸方計").Value = KasiGoukei1 + KasiGoukei2 + KasiGoukei3
                ' The tax fields are assigned rather than added, so any tax amount the row held
                ' before this step is replaced.
                T_DB.Fields("内部取引_99").Value = stZei1.Tax99 + stZei2.Tax99 + stZei3.Tax99
                T_DB.Fields("内部取引_98").Value = stZei1.Tax98 + stZei2.Tax98 + stZei3.Tax98
                T_DB.Fields("内部取引_97").Value = stZei1.Tax97 + stZei2.Tax97 + stZei3.Tax97
                T_DB.Fields("内部取引_91").Value = stZei1.Tax91 + stZei2.Tax91 + stZei3.Tax91
                stSikinTotal.Tax99 = stZei1.Tax99 + stZei2.Tax99 + stZei3.Tax99
                stSikinTotal.Tax98 = stZei1.Tax98 + stZei2.Tax98 + stZei3.Tax98
                stSikinTotal.Tax97 = stZei1.Tax97 + stZei2.Tax97 + stZei3.Tax97
                stSikinTotal.Tax91 = stZei1.Tax91 + stZei2.Tax91 + stZei3.Tax91
                T_DB.Update()
                '***********************************************************************************

                GappeiKari = 0
                GappeiKasi = 0
                stGappei.Tax99 = 0
                stGappei.Tax98 = 0
                stGappei.Tax97 = 0
                stGappei.Tax91 = 0
                ' GetGUSSZ fills GappeiKari and GappeiKasi. 990310 is written only when either is
                ' nonzero; otherwise stGappei stays zero for the sum below.
                Call GetGUSSZ(KeiriKubun, GappeiKari, GappeiKasi, TargetYear, TargetMonth)
                If GappeiKari <> 0 Or GappeiKasi <> 0 Then
                    ID = ID + 1
                    T_DB = ADOFindFirst(T_DB, "固定コード = " & 990310)
                    If T_DB.EOF Then
                        T_DB.AddNew()
                        T_DB.Fields("ID").Value = ID
                        T_DB.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_GAPPEI
                        T_DB.Fields("科目コード").Value = DBNull.Value
                        T_DB.Fields("事業区分").Value = KeiriKubun
                    End If

                    ' The 990310 amounts are assigned from GetGUSSZ, not added, so an existing
                    ' row's totals are replaced.
                    T_DB.Fields("借方計").Value = GappeiKari
                    T_DB.Fields("貸方計").Value = GappeiKasi
                    T_DB.Update()
                    ' These are read after the Update, so they are whatever tax amounts the 990310
                    ' row already holds; this block writes only its debit and credit totals.
                    stGappei.Tax99 = If(IsDBNull(T_DB.Fields("内部取引_99").Value), 0, T_DB.Fields("内部取引_99").Value)
                    stGappei.Tax98 = If(IsDBNull(T_DB.Fields("内部取引_98").Value), 0, T_DB.Fields("内部取引_98").Value)
                    stGappei.Tax97 = If(IsDBNull(T_DB.Fields("内部取引_97").Value), 0, T_DB.Fields("内部取引_97").Value)
                    stGappei.Tax91 = If(IsDBNull(T_DB.Fields("内部取引_91").Value), 0, T_DB.Fields("内部取引_91").Value)
                End If

                ' 980401 is only read in this method, so its tax amounts are taken as they stand;
                ' a missing row adds 0.
                stToukimatu.Tax99 = 0
                stToukimatu.Tax98 = 0
                stToukimatu.Tax97 = 0
                stToukimatu.Tax91 = 0
                T_DB = ADOFindFirst(T_DB, "固定コード = " & 980401)
                If T_DB.EOF = False Then
                    stToukimatu.Tax99 = If(IsDBNull(T_DB.Fields("内部取引_99").Value), 0, T_DB.Fields("内部取引_99").Value)
                    stToukimatu.Tax98 = If(IsDBNull(T_DB.Fields("内部取引_98").Value), 0, T_DB.Fields("内部取引_98").Value)
                    stToukimatu.Tax97 = If(IsDBNull(T_DB.Fields("内部取引_97").Value), 0, T_DB.Fields("内部取引_97").Value)
                    stToukimatu.Tax91 = If(IsDBNull(T_DB.Fields("内部取引_91").Value), 0, T_DB.Fields("内部取引_91").Value)
                End If

                ' ID is raised even when 980402 already exists, like every other fixed-row step.
                ID = ID + 1
                T_DB = ADOFindFirst(T_DB, "固定コード = " & 980402)
                If T_DB.EOF Then
                    T_DB.AddNew()
                    T_DB.Fields("ID").Value = ID
                    T_DB.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_ZANDAKA
                    T_DB.Fields("科目コード").Value = DBNull.Value
                    T_DB.Fields("事業区分").Value = KeiriKubun
                End If

                ' Its amounts repeat the three subtotal sums written to 980400. Only the tax
                ' fields add stGappei and the 980401 row.
                T_DB.Fields("借方計").Value = KariGoukei1 + KariGoukei2 + KariGoukei3
                T_DB.Fields("貸方計").Value = KasiGoukei1 + KasiGoukei2 + KasiGoukei3
                T_DB.Fields("内部取引_99").Value = stSikinTotal.Tax99 + stGappei.Tax99 + stToukimatu.Tax99
                T_DB.Fields("内部取引_98").Value = stSikinTotal.Tax98 + stGappei.Tax98 + stToukimatu.Tax98
                T_DB.Fields("内部取引_97").Value = stSikinTotal.Tax97 + stGappei.Tax97 + stToukimatu.Tax97
                T_DB.Fields("内部取引_91").Value = stSikinTotal.Tax91 + stGappei.Tax91 + stToukimatu.Tax91
                T_DB.Update()
                '***********************************************************************************

                SS0820 = 0
                SH0820 = 0
                SSK0820 = 0
                SHK0820 = 0
                T_DB = ADOFindFirst(T_DB, "固定コード = " & 980501)
                If T_DB.EOF = False Then
                    SS0820 = If(IsDBNull(T_DB.Fields("借方計").Value), 0, T_DB.Fields("借方計").Value)
                    SH0820 = If(IsDBNull(T_DB.Fields("貸方計").Value), 0, T_DB.Fields("貸方計").Value)
                End If

                T_DB = ADOFindFirst(T_DB, "固定コード = " & 980502)
                If T_DB.EOF = False Then
                    SSK0820 = If(IsDBNull(T_DB.Fields("借方計").Value), 0, T_DB.Fields("借方計").Value)
                    SHK0820 = If(IsDBNull(T_DB.Fields("貸方計").Value), 0, T_DB.Fields("貸方計").Value)
                End If

                ID = ID + 1
                T_DB = ADOFindFirst(T_DB, "固定コード = " & 980500)
                If T_DB.EOF Then
                    T_DB.AddNew()
                    T_DB.Fields("ID").Value = ID
                    T_DB.Fields("固定コード").Value = ClassKamoku.KAMOKU_JIGYOU.KAMOKU_SERVICE_KATUDOU_ZOUGEN_SAGAKU
                    T_DB.Fields("科目コード").Value = DBNull.Value
                    T_DB.Fields("事業区分").Value = KeiriKubun
                End If
                T_DB.Fields("借方計").Value = SS0820 + SSK0820
                T_DB.Fields("貸方計").Value = SH0820 + SHK0820
                ' These become the first of the three subtotal values that 980700, 980900 and
                ' 980903 are built from.
                KariGoukei1 = SS0820 + SSK0820
                KasiGoukei1 = SH0820 + SHK0820
                stZei1.Tax99 = If(IsDBNull(T_DB.Fields("内部取引_99").Value), 0, T_DB.Fields("内部取引_99").Value)
                stZei1.Tax98 = If(IsDBNull(T_DB.Fields("内部取引_98").Value), 0, T_DB.Fields("内部取引_98").Value)
                stZei1.Tax97 = If(IsDBNull(T_DB.Fields("内部取引_97").Value), 0, T_DB.Fields("内部取引_97").Value)
                stZei1.Tax91 = If(IsDBNull(T_DB.Fields("内部取引_91").Value), 0, T_DB.Fields("内部取引_91").Value)
                T_DB.Update()

                SS0820 = 0
                SH0820 = 0
                SSK0820 = 0
                SHK0820 = 0
                ' 980601 and 980602 pair into 980600, feeding KariGoukei2, KasiGoukei2 and stZei2.
                T_DB = ADOFindFirst(T_DB, "固定コード = " & 980601)
                If T_DB.EOF = False Then
                    SS0820 = If(IsDBNull(T_DB.Fields("借方計").Value), 0, T_DB.Fields("借方計").Value)
                    SH0820 = If(IsDBNull(T_DB.Fields("貸方計").Value), 0, T_DB.Fields("貸方計").Value)
                End If

                T_DB = ADOFindFirst(T_DB, "固定コード = " & 980602)
                If T_DB.EOF = False Then
                    SSK0820 = If(IsDBNull(T_DB.Fields("借方計").Value), 0, T_DB.Fields("借方計").Value)
                    SHK0820 = If(IsDBNull(T_DB.Fields("貸方計").Value), 0, T_DB.Fields("貸方計").Value)
                End If

                ID = ID + 1
                T_DB = ADOFindFirst(T_DB, "固定コード = " & 980600)
                If T_DB.EOF Then
                    T_DB.AddNew()
                    T_DB.Fields("ID").Value = ID
                    T_DB.Fields("固定コード").Value = ClassKamoku.KAMOKU_JIGYOU.KAMOKU_SREVICE_GAI_ZOUGEN_SAGAKU
                    T_DB.Fields("科目コード").Value = DBNull.Value
                    T_DB.Fields("事業区分").Value = KeiriKubun
                End If
                T_DB.Fields("借方計").Value = SS0820 + SSK0820
                T_DB.Fields("貸方計").Value = SH0820 + SHK0820
                KariGoukei2 = SS0820 + SSK0820
                KasiGoukei2 = SH0820 + SHK0820
                stZei2.Tax99 = If(IsDBNull(T_DB.Fields("内部取引_99").Value), 0, T_DB.Fields("内部取引_99").Value)
                stZei2.Tax98 = If(IsDBNull(T_DB.Fields("内部取引_98").Value), 0, T_DB.Fields("内部取引_98").Value)
                stZei2.Tax97 = If(IsDBNull(T_DB.Fields("内部取引_97").Value), 0, T_DB.Fields("内部取引_97").Value)
                stZei2.Tax91 = If(IsDBNull(T_DB.Fields("内部取引_91").Value), 0, T_DB.Fields("内部取引_91").Value)
                T_DB.Update()

                SS0820 = 0
                SH0820 = 0
                SSK0820 = 0
                SHK0820 = 0
                ' The third subtotal of this group pairs 980801 and 980802 into 980800. The 980700
                ' row is written afterwards from the first two subtotals only.
                T_DB = ADOFindFirst(T_DB, "固定コード = " & 980801)
                If T_DB.EOF = False Then
                    SS0820 = If(IsDBNull(T_DB.Fields("借方計").Value), 0, T_DB.Fields("借方計").Value)
                    SH0820 = If(IsDBNull(T_DB.Fields("貸方計").Value), 0, T_DB.Fields("貸方計").Value)
                End If

                T_DB = ADOFindFirst(T_DB, "固定コード = " & 980802)
                If T_DB.EOF = False Then
                    SSK0820 = If(IsDBNull(T_DB.Fields("借方計").Value), 0, T_DB.Fields("借方計").Value)
                    SHK0820 = If(IsDBNull(T_DB.Fields("貸方計").Value), 0, T_DB.Fields("貸方計").Value)
                End If

                ID = ID + 1
                T_DB = ADOFindFirst(T_DB, "固定コード = " & 980800)
                If T_DB.EOF Then
                    T_DB.AddNew()
                    T_DB.Fields("ID").Value = ID
                    T_DB.Fields("固定コード").Value = ClassKamoku.KAMOKU_JIGYOU.KAMOKU_TOKUBETU_SAGAKU
                    T_DB.Fields("科目コード").Value = DBNull.Value
                    T_DB.Fields("事業区分").Value = KeiriKubun
                End If
                T_DB.Fields("借方計").Value = SS0820 + SSK0820
                T_DB.Fields("貸方計").Value = SH0820 + SHK0820
                KariGoukei3 = SS0820 + SSK0820
                KasiGoukei3 = SH0820 + SHK0820
                stZei3.Tax99 = If(IsDBNull(T_DB.Fields("内部取引_99").Value), 0, T_DB.Fields("内部取引_99").Value)
                stZei3.Tax98 = If(IsDBNull(T_DB.Fields("内部取引_98").Value), 0, T_DB.Fields("内部取引_98").Value)
                stZei3.Tax97 = If(IsDBNull(T_DB.Fields("内部取引_97").Value), 0, T_DB.Fields("内部取引_97").Value)
                stZei3.Tax91 = If(IsDBNull(T_DB.Fields("内部取引_91").Value), 0, T_DB.Fields("内部取引_91").Value)
                T_DB.Update()

                SS0820 = 0
                SH0820 = 0
                SSK0820 = 0
                SHK0820 = 0
                ' 980700 reads no part rows; it is built from the stored values of 980500 and
                ' 980600.
                ID = ID + 1
                T_DB = ADOFindFirst(T_DB, "固定コード = " & 980700)
                If T_DB.EOF Then
                    T_DB.AddNew()
                    T_DB.Fields("ID").Value = ID
                    T_DB.Fields("固定コード").Value = ClassKamoku.KAMOKU_JIGYOU.KAMOKU_KAIJYO_ZOUGEN_SAGAKU
                    T_DB.Fields("科目コード").Value = DBNull.Value
                    T_DB.Fields("事業区分").Value = KeiriKubun
                End If
                ' 980700 sums only the first two subtotals, 980500 and 980600. 980900 below sums
                ' all three.
                T_DB.Fields("借方計").Value = KariGoukei1 + KariGoukei2
                T_DB.Fields("貸方計").Value = KasiGoukei1 + KasiGoukei2
                T_DB.Fields("内部取引_99").Value = stZei1.Tax99 + stZei2.Tax99
                T_DB.Fields("内部取引_98").Value = stZei1.Tax98 + stZei2.Tax98
                T_DB.Fields("内部取引_97").Value = stZei1.Tax97 + stZei2.Tax97
                T_DB.Fields("内部取引_91").Value = stZei1.Tax91 + stZei2.Tax91
                T_DB.Update()

                ' 980900 sums all three subtotals of this group, amounts and taxes alike.
                ID = ID + 1
                T_DB = ADOFindFirst(T_DB, "固定コード = " & 980900)
                If T_DB.EOF Then
                    T_DB.AddNew()
                    T_DB.Fields("ID").Value = ID
                    T_DB.Fields("固定コード").Value = ClassKamoku.KAMOKU_JIGYOU.KAMOKU_TOUKI_SAGAKU
                    T_DB.Fields("科目コード").Value = DBNull.Value
                    T_DB.Fields("事業区分").Value = KeiriKubun
                End If
                T_DB.Fields("借方計").Value = KariGoukei1 + KariGoukei2 + KariGoukei3
                T_DB.Fields("貸方計").Value = KasiGoukei1 + KasiGoukei2 + KasiGoukei3
                T_DB.Fields("内部取引_99").Value = stZei1.Tax99 + stZei2.Tax99 + stZei3.Tax99
                T_DB.Fields("内部取引_98").Value = stZei1.Tax98 + stZei2.Tax98 + stZei3.Tax98
                T_DB.Fields("内部取引_97").Value = stZei1.Tax97 + stZei2.Tax97 + stZei3.Tax97
                T_DB.Fields("内部取引_91").Value = stZei1.Tax91 + stZei2.Tax91 + stZei3.Tax91
                T_DB.Update()

                ' stFurikae starts at 0, so a missing 980901 adds nothing to the tax fields of
                ' 980903.
                stFurikae.Tax99 = 0
                stFurikae.Tax98 = 0
                stFurikae.Tax97 = 0
                stFurikae.Tax91 = 0
                T_DB = ADOFindFirst(T_DB, "固定コード = " & 980901)
                If T_DB.EOF = False Then
                    stFurikae.Tax99 = If(IsDBNull(T_DB.Fields("内部取引_99").Value), 0, T_DB.Fields("内部取引_99").Value)
                    stFurikae.Tax98 = If(IsDBNull(T_DB.Fields("内部取引_98").Value), 0, T_DB.Fields("内部取引_98").Value)
                    stFurikae.Tax97 = If(IsDBNull(T_DB.Fields("内部取引_97").Value), 0, T_DB.Fields("内部取引_97").Value)
                    stFurikae.Tax91 = If(IsDBNull(T_DB.Fields("内部取引_91").Value), 0, T_DB.Fields("内部取引_91").Value)
                End If

                ID = ID + 1
                T_DB = ADOFindFirst(T_DB, "固定コード = " & 980903)
                If T_DB.EOF Then
                    T_DB.AddNew()
                    T_DB.Fields("ID").Value = ID
                    T_DB.Fields("固定コード").Value = ClassKamoku.KAMOKU_JIGYOU.KAMOKU_TOUKIMATU_SAGAKU
                    T_DB.Fields("科目コード").Value = DBNull.Value
                    T_DB.Fields("事業区分").Value = KeiriKubun
                End If
                T_DB.Fields("借方計").Value = KariGoukei1 + KariGoukei2 + KariGoukei3
                T_DB.Fields("貸方計").Value = KasiGoukei1 + KasiGoukei2 + KasiGoukei3
                ' 980903 is 980900 plus the 980901 tax amounts. Its debit and credit totals equal
                ' 980900's.
                T_DB.Fields("内部取引_99").Value = stZei1.Tax99 + stZei2.Tax99 + stZei3.Tax99 + stFurikae.Tax99
                T_DB.Fields("内部取引_98").Value = stZei1.Tax98 + stZei2.Tax98 + stZei3.Tax98 + stFurikae.Tax98
                T_DB.Fields("内部取引_97").Value = stZei1.Tax97 + stZei2.Tax97 + stZei3.Tax97 + stFurikae.Tax97
                T_DB.Fields("内部取引_91").Value = stZei1.Tax91 + stZei2.Tax91 + stZei3.Tax91 + stFurikae.Tax91
                ' JigyouKari and JigyouKasi equal the amounts just written to 980903, and
                ' stJigyouTotal its tax fields.
                JigyouKari = KariGoukei1 + KariGoukei2 + KariGoukei3
                JigyouKasi = KasiGoukei1 + KasiGoukei2 + KasiGoukei3
                stJigyouTotal.Tax99 = stZei1.Tax99 + stZei2.Tax99 + stZei3.Tax99 + stFurikae.Tax99
                stJigyouTotal.Tax98 = stZei1.Tax98 + stZei2.Tax98 + stZei3.Tax98 + stFurikae.Tax98
                stJigyouTotal.Tax97 = stZei1.Tax97 + stZei2.Tax97 + stZei3.Tax97 + stFurikae.Tax97
                stJigyouTotal.Tax91 = stZei1.Tax91 + stZei2.Tax91 + stZei3.Tax91 + stFurikae.Tax91
                T_DB.Update()
                '***********************************************************************************

                WarikakeKari1 = 0
                WarikakeKasi1 = 0
                stWarikake1.Tax99 = 0
                stWarikake1.Tax98 = 0
                stWarikake1.Tax97 = 0
                stWarikake1.Tax91 = 0
                ' Rows 850000 through 880000 are read as they stand. A missing row leaves its
                ' amounts and taxes at 0.
                T_DB = ADOFindFirst(T_DB, "固定コード = " & 850000)
                If T_DB.EOF = False Then
                    WarikakeKari1 = If(IsDBNull(T_DB.Fields("借方計").Value), 0, T_DB.Fields("借方計").Value)
                    WarikakeKasi1 = If(IsDBNull(T_DB.Fields("貸方計").Value), 0, T_DB.Fields("貸方計").Value)
                    stWarikake1.Tax99 = If(IsDBNull(T_DB.Fields("内部取引_99").Value), 0, T_DB.Fields("内部取引_99").Value)
                    stWarikake1.Tax98 = If(IsDBNull(T_DB.Fields("内部取引_98").Value), 0, T_DB.Fields("内部取引_98").Value)
                    stWarikake1.Tax97 = If(IsDBNull(T_DB.Fields("内部取引_97").Value), 0, T_DB.Fields("内部取引_97").Value)
                    stWarikake1.Tax91 = If(IsDBNull(T_DB.Fields("内部取引_91").Value), 0, T_DB.Fields("内部取引_91").Value)
                End If

                WarikakeKari2 = 0
                WarikakeKasi2 = 0
                stWarikake2.Tax99 = 0
                stWarikake2.Tax98 = 0
                stWarikake2.Tax97 = 0
                stWarikake2.Tax91 = 0
                T_DB = ADOFindFirst(T_DB, "固定コード = " & 860000)
                If T_DB.EOF = False Then
                    WarikakeKari2 = If(IsDBNull(T_DB.Fields("借方計").Value), 0, T_DB.Fields("借方計").Value)
                    WarikakeKasi2 = If(IsDBNull(T_DB.Fields("貸方計").Value), 0, T_DB.Fields("貸方計").Value)
                    stWarikake2.Tax99 = If(IsDBNull(T_DB.Fields("内部取引_99").Value), 0, T_DB.Fields("内部取引_99").Value)
                    stWarikake2.Tax98 = If(IsDBNull(T_DB.Fields("内部取引_98").Value), 0, T_DB.Fields("内部取引_98").Value)
                    stWarikake2.Tax97 = If(IsDBNull(T_DB.Fields("内部取引_97").Value), 0, T_DB.Fields("内部取引_97").Value)
                    stWarikake2.Tax91 = If(IsDBNull(T_DB.Fields("内部取引_91").Value), 0, T_DB.Fields("内部取引_91").Value)
                End If

                WarikakeKari3 = 0
                WarikakeKasi3 = 0
                stWarikake3.Tax99 = 0
                stWarikake3.Tax98 = 0
                stWarikake3.Tax97 = 0
                stWarikake3.Tax91 = 0
                T_DB = ADOFindFirst(T_DB, "固定コード = " & 870000)
                If T_DB.EOF = False Then
                    WarikakeKari3 = If(IsDBNull(T_DB.Fields("借方計").Value), 0, T_DB.Fields("借方計").Value)
                    WarikakeKasi3 = If(IsDBNull(T_DB.Fields("貸方計").Value), 0, T_DB.Fields("貸方計").Value)
                    stWarikake3.Tax99 = If(IsDBNull(T_DB.Fields("内部取引_99").Value), 0, T_DB.Fields("内部取引_99").Value)
                    stWarikake3.Tax98 = If(IsDBNull(T_DB.Fields("内部取引_98").Value), 0, T_DB.Fields("内部取引_98").Value)
                    stWarikake3.Tax97 = If(IsDBNull(T_DB.Fields("内部取引_97").Value), 0, T_DB.Fields("内部取引_97").Value)
                    stWarikake3.Tax91 = If(IsDBNull(T_DB.Fields("内部取引_91").Value), 0, T_DB.Fields("内部取引_91").Value)
                End If

                WarikakeKari4 = 0
                WarikakeKasi4 = 0
                stWarikake4.Tax99 = 0
                stWarikake4.Tax98 = 0
                stWarikake4.Tax97 = 0
                stWarikake4.Tax91 = 0
                T_DB = ADOFindFirst(T_DB, "固定コード = " & 880000)
                If T_DB.EOF = False Then
                    WarikakeKari4 = If(IsDBNull(T_DB.Fields("借方計").Value), 0, T_DB.Fields("借方計").Value)
                    WarikakeKasi4 = If(IsDBNull(T_DB.Fields("貸方計").Value), 0, T_DB.Fields("貸方計").Value)
                    stWarikake4.Tax99 = If(IsDBNull(T_DB.Fields("内部取引_99").Value), 0, T_DB.Fields("内部取引_99").Value)
                    stWarikake4.Tax98 = If(IsDBNull(T_DB.Fields("内部取引_98").Value), 0, T_DB.Fields("内部取引_98").Value)
                    stWarikake4.Tax97 = If(IsDBNull(T_DB.Fields("内部取引_97").Value), 0, T_DB.Fields("内部取引_97").Value)
                    stWarikake4.Tax91 = If(IsDBNull(T_DB.Fields("内部取引_91").Value), 0, T_DB.Fields("内部取引_91").Value)
                End If

                ' The 980901 row is read a second time here, now for its debit and credit totals
                ' rather than its taxes.
                FurikaeKari = 0
                FurikaeKasi = 0
                ' 980901 amounts are added to the carry-forward here. Its tax amounts are already
                ' inside stJigyouTotal.
                T_DB = ADOFindFirst(T_DB, "固定コード = " & 980901)
                If T_DB.EOF = False Then
                    FurikaeKari = If(IsDBNull(T_DB.Fields("借方計").Value), 0, T_DB.Fields("借方計").Value)
                    FurikaeKasi = If(IsDBNull(T_DB.Fields("貸方計").Value), 0, T_DB.Fields("貸方計").Value)
                End If

                ' The carry-forward amount is the 980903 totals plus rows 850000, 860000, 870000,
                ' 880000 and 980901, then plus 990300 below. Example: 3,000 + 200 + 0 + 0 + 0 +
                ' 100 = 3,300, then 3,300 + 50 from 990300 = 3,350.
                JikiKari = JigyouKari + WarikakeKari1 + WarikakeKari2 + WarikakeKari3 + WarikakeKari4 + FurikaeKari
                JikiKasi = JigyouKasi + WarikakeKasi1 + WarikakeKasi2 + WarikakeKasi3 + WarikakeKasi4 + FurikaeKasi

                '******************
                T_DB = ADOFindFirst(T_DB, "固定コード = " & 990300)
                ' 990300 adds only to the amounts, not to the tax fields.
                If T_DB.EOF = False Then
                    JikiKari = JikiKari + If(IsDBNull(T_DB.Fields("借方計").Value), 0, T_DB.Fields("借方計").Value)
                    JikiKasi = JikiKasi + If(IsDBNull(T_DB.Fields("貸方計").Value), 0, T_DB.Fields("貸方計").Value)
                End If
                '******************
                ID = ID + 1
                T_DB = ADOFindFirst(T_DB, "固定コード = " & 981000)
                If T_DB.EOF Then
                    T_DB.AddNew()
                    T_DB.Fields("ID").Value = ID
                    T_DB.Fields("固定コード").Value = ClassKamoku.KAMOKU_JIGYOU.KAMOKU_JIKI_KURIKOSI_SAGAKU
                    T_DB.Fields("科目コード").Value = DBNull.Value
                    T_DB.Fields("事業区分").Value = KeiriKubun
                End If

                T_DB.Fields("借方計").Value = JikiKari
                T_DB.Fields("貸方計").Value = JikiKasi
                ' The tax fields take stJigyouTotal plus the four 850000–880000 rows. 980901 taxes
                ' come in only through stJigyouTotal, and 990300 taxes are not added.
                T_DB.Fields("内部取引_99").Value = stJigyouTotal.Tax99 + stWarikake1.Tax99 + stWarikake2.Tax99 + stWarikake3.Tax99 + stWarikake4.Tax99
                T_DB.Fields("内部取引_98").Value = stJigyouTotal.Tax98 + stWarikake1.Tax98 + stWarikake2.Tax98 + stWarikake3.Tax98 + stWarikake4.Tax98
                T_DB.Fields("内部取引_97").Value = stJigyouTotal.Tax97 + stWarikake1.Tax97 + stWarikake2.Tax97 + stWarikake3.Tax97 + stWarikake4.Tax97
                T_DB.Fields("内部取引_91").Value = stJigyouTotal.Tax91 + stWarikake1.Tax91 + stWarikake2.Tax91 + stWarikake3.Tax91 + stWarikake4.Tax91
                T_DB.Update()

                ' stJikiTotal repeats the tax sums just written to 981000, for the rollup above
                ' 990000.
                stJikiTotal.Tax99 = stJigyouTotal.Tax99 + stWarikake1.Tax99 + stWarikake2.Tax99 + stWarikake3.Tax99 + stWarikake4.Tax99
                stJikiTotal.Tax98 = stJigyouTotal.Tax98 + stWarikake1.Tax98 + stWarikake2.Tax98 + stWarikake3.Tax98 + stWarikake4.Tax98
                stJikiTotal.Tax97 = stJigyouTotal.Tax97 + stWarikake1.Tax97 + stWarikake2.Tax97 + stWarikake3.Tax97 + stWarikake4.Tax97
                stJikiTotal.Tax91 = stJigyouTotal.Tax91 + stWarikake1.Tax91 + stWarikake2.Tax91 + stWarikake3.Tax91 + stWarikake4.Tax91
                '***********************************************************************************
                ID = ID + 1

                KurikosiKari = 0
                KurikosiKasi = 0
                stKurikosi.Tax99 = 0
                stKurikosi.Tax98 = 0
                stKurikosi.Tax97 = 0
                stKurikosi.Tax91 = 0
                ' 981000 is read back after being written above, so 990000 ends up holding the
                ' same amounts and taxes as 981000. Moving this block ahead of the 981000 step
                ' would copy last run's values.
                T_DB = ADOFindFirst(T_DB, "固定コード = " & 981000)
                If T_DB.EOF = False Then
                    KurikosiKari = If(IsDBNull(T_DB.Fields("借方計").Value), 0, T_DB.Fields("借方計").Value)
                    KurikosiKasi = If(IsDBNull(T_DB.Fields("貸方計").Value), 0, T_DB.Fields("貸方計").Value)
                    stKurikosi.Tax99 = If(IsDBNull(T_DB.Fields("内部取引_99").Value), 0, T_DB.Fields("内部取引_99").Value)
                    stKurikosi.Tax98 = If(IsDBNull(T_DB.Fields("内部取引_98").Value), 0, T_DB.Fields("内部取引_98").Value)
                    stKurikosi.Tax97 = If(IsDBNull(T_DB.Fields("内部取引_97").Value), 0, T_DB.Fields("内部取引_97").Value)
                    stKurikosi.Tax91 = If(IsDBNull(T_DB.Fields("内部取引_91").Value), 0, T_DB.Fields("内部取引_91").Value)
                End If

                ' This insert uses the ID raised just above.
                T_DB = ADOFindFirst(T_DB, "固定コード = " & 990000)
                If T_DB.EOF Then
                    T_DB.AddNew()
                    T_DB.Fields("ID").Value = ID
                    T_DB.Fields("固定コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_JIKI_KURIKOSI
                    T_DB.Fields("科目コード").Value = DBNull.Value
                    T_DB.Fields("事業区分").Value = KeiriKubun
                End If

                ' The 990000 amounts and taxes are assigned, not added, so the row matches 981000
                ' after each call.
                T_DB.Fields("借方計").Value = KurikosiKari
                T_DB.Fields("貸方計").Value = KurikosiKasi
                T_DB.Fields("内部取引_99").Value = stKurikosi.Tax99
                T_DB.Fields("内部取引_98").Value = stKurikosi.Tax98
                T_DB.Fields("内部取引_97").Value = stKurikosi.Tax97
                T_DB.Fields("内部取引_91").Value = stKurikosi.Tax91
                T_DB.Update()
                '***************************************

                '***********************************************************************************
                ID = ID + 1
                ' These start at 0, so a missing 980900 gives 990002 zeros on every field.
                UtiKari = 0
                UtiKasi = 0
                UtiSagaku = 0
                stUti.Tax99 = 0
                stUti.Tax98 = 0
                stUti.Tax97 = 0
                stUti.Tax91 = 0
                ' 990002 copies the 980900 row written earlier in this method. This block must
                ' stay after that step.
                T_DB = ADOFindFirst(T_DB, "固定コード = " & 980900)
                If T_DB.EOF = False Then
                    UtiKari = If(IsDBNull(T_DB.Fields("借方計").Value), 0, T_DB.Fields("借方計").Value)
                    UtiKasi = If(IsDBNull(T_DB.Fields("貸方計").Value), 0, T_DB.Fields("貸方計").Value)
                    stUti.Tax99 = If(IsDBNull(T_DB.Fields("内部取引_99").Value), 0, T_DB.Fields("内部取引_99").Value)
                    stUti.Tax98 = If(IsDBNull(T_DB.Fields("内部取引_98").Value), 0, T_DB.Fields("内部取引_98").Value)
                    stUti.Tax97 = If(IsDBNull(T_DB.Fields("内部取引_97").Value), 0, T_DB.Fields("内部取引_97").Value)
                    stUti.Tax91 = If(IsDBNull(T_DB.Fields("内部取引_91").Value), 0, T_DB.Fields("内部取引_91").Value)
                End If

                T_DB = ADOFindFirst(T_DB, "固定コード = " & 990002)
                If T_DB.EOF Then
                    T_DB.AddNew()
                    T_DB.Fields("ID").Value = ID
                    T_DB.Fields("固定コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_UTI_TOUKI_KURIKOSI
                    T_DB.Fields("科目コード").Value = DBNull.Value
                    T_DB.Fields("事業区分").Value = KeiriKubun
                End If

                ' The 990002 fields are assigned, so the row mirrors 980900 after each call.
                T_DB.Fields("借方計").Value = UtiKari
                T_DB.Fields("貸方計").Value = UtiKasi
                T_DB.Fields("内部取引_99").Value = stUti.Tax99
                T_DB.Fields("内部取引_98").Value = stUti.Tax98
                T_DB.Fields("内部取引_97").Value = stUti.Tax97
                T_DB.Fields("内部取引_91").Value = stUti.Tax91
                T_DB.Update()
                '***********************************************************************************

                ID = ID + 1
                ' These start at 0, so a missing 110000 adds nothing to 990200.
                ZenkiKari = 0
                ZenkiKasi = 0
                stZenki.Tax99 = 0
                stZenki.Tax98 = 0
                stZenki.Tax97 = 0
                stZenki.Tax91 = 0
                ' 110000 is read before the rollup below, so 990200 uses its value as it stood
                ' before JikiKari was added anywhere.
                T_DB = ADOFindFirst(T_DB, "固定コード = " & 110000)
                If T_DB.EOF = False Then
                    ZenkiKari = If(IsDBNull(T_DB.Fields("借方計").Value), 0, T_DB.Fields("借方計").Value)
                    ZenkiKasi = If(IsDBNull(T_DB.Fields("貸方計").Value), 0, T_DB.Fields("貸方計").Value)
                    stZenki.Tax99 = If(IsDBNull(T_DB.Fields("内部取引_99").Value), 0, T_DB.Fields("内部取引_99").Value)
                    stZenki.Tax98 = If(IsDBNull(T_DB.Fields("内部取引_98").Value), 0, T_DB.Fields("内部取引_98").Value)
                    stZenki.Tax97 = If(IsDBNull(T_DB.Fields("内部取引_97").Value), 0, T_DB.Fields("内部取引_97").Value)
                    stZenki.Tax91 = If(IsDBNull(T_DB.Fields("内部取引_91").Value), 0, T_DB.Fields("内部取引_91").Value)
                End If

                '***** 集計データ作成 *****
                TotalKari = 0
                TotalKasi = 0
                KamokuCode = 0
                ' The chain starts at the parent of 990000, and each ancestor gets JikiKari,
                ' JikiKasi and the stJikiTotal tax amounts added on top of what it already holds.
                ' Example: if an ancestor already has 借方計 2,000 and JikiKari is 500, it ends at
                ' 2,500.
                TotalCode = ParentCode.GetTotalCode(990000, KamokuCode)
                ' Unlike the ledger walks, this loop has no Try of its own. A failure here leaves
                ' the method through the outer Finally.
                Do Until TotalCode = 0
                    T_DB = ADOFindFirst(T_DB, "固定コード = " & TotalCode.ToString)
                    If T_DB.EOF Then
                        ID = ID + 1
                        T_DB.AddNew()
                        T_DB.Fields("ID").Value = ID
                        T_DB.Fields("固定コード").Value = TotalCode
                        ' As in the ledger loop, a new ancestor takes the KamokuCode left by the
                        ' call that returned its code.
                        T_DB.Fields("科目コード").Value = KamokuCode
                        T_DB.Fields("事業区分").Value = KeiriKubun
                    End If

                    ' These additions build on whatever each ancestor already holds, including
                    ' amounts the ledger loop added earlier in this same call.
                    T_DB.Fields("借方計").Value = If(IsDBNull(T_DB.Fields("借方計").Value), 0, T_DB.Fields("借方計").Value) + JikiKari
                    T_DB.Fields("貸方計").Value = If(IsDBNull(T_DB.Fields("貸方計").Value), 0, T_DB.Fields("貸方計").Value) + JikiKasi
                    T_DB.Fields("内部取引_99").Value = If(IsDBNull(T_DB.Fields("内部取引_99").Value), 0, T_DB.Fields("内部取引_99").Value) + stJikiTotal.Tax99
                    T_DB.Fields("内部取引_98").Value = If(IsDBNull(T_DB.Fields("内部取引_98").Value), 0, T_DB.Fields("内部取引_98").Value) + stJikiTotal.Tax98
                    T_DB.Fields("内部取引_97").Value = If(IsDBNull(T_DB.Fields("内部取引_97").Value), 0, T_DB.Fields("内部取引_97").Value) + stJikiTotal.Tax97
                    T_DB.Fields("内部取引_91").Value = If(IsDBNull(T_DB.Fields("内部取引_91").Value), 0, T_DB.Fields("内部取引_91").Value) + stJikiTotal.Tax91
                    T_DB.Update()

                    ' 990100 is read right after its Update, so TotalKari and TotalKasi include
                    ' this run's addition. Reading it before the Update would leave out JikiKari
                    ' and JikiKasi. If 990100 is not on the chain, stTotal and the totals stay
                    ' zero.
                    If TotalCode = 990100 Then
                        TotalKari = If(IsDBNull(T_DB.Fields("借方計").Value), 0, T_DB.Fields("借方計").Value)
                        TotalKasi = If(IsDBNull(T_DB.Fields("貸方計").Value), 0, T_DB.Fields("貸方計").Value)
                        stTotal.Tax99 = If(IsDBNull(T_DB.Fields("内部取引_99").Value), 0, T_DB.Fields("内部取引_99").Value)
                        stTotal.Tax98 = If(IsDBNull(T_DB.Fields("内部取引_98").Value), 0, T_DB.Fields("内部取引_98").Value)
                        stTotal.Tax97 = If(IsDBNull(T_DB.Fields("内部取引_97").Value), 0, T_DB.Fields("内部取引_97").Value)
                        stTotal.Tax91 = If(IsDBNull(T_DB.Fields("内部取引_91").Value), 0, T_DB.Fields("内部取引_91").Value)
                    End If

                    KamokuCode = 0
                    ' KamokuCode is cleared before each call, so a new ancestor never takes the
                    ' code of the one below it.
                    TotalCode = ParentCode.GetTotalCode(TotalCode, KamokuCode)
                Loop

                ID = ID + 1
                T_DB = ADOFindFirst(T_DB, "固定コード = " & 990200)
                If T_DB.EOF Then
                    T_DB.AddNew()
                    T_DB.Fields("ID").Value = ID
                    T_DB.Fields("固定コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_JUNSISAN_GOKEI
                    T_DB.Fields("科目コード").Value = DBNull.Value
                    T_DB.Fields("事業区分").Value = KeiriKubun
                End If
                ' 990200 is the 110000 row read before the rollup plus 990100 read after it.
                ' Example: 110000 debit 1,200 and 990100 debit 2,500 give 2,500 + 1,200 = 3,700.
                T_DB.Fields("借方計").Value = ZenkiKari + TotalKari
                T_DB.Fields("貸方計").Value = ZenkiKasi + TotalKasi
                T_DB.Fields("内部取引_99").Value = stZenki.Tax99 + stTotal.Tax99
                T_DB.Fields("内部取引_98").Value = stZenki.Tax98 + stTotal.Tax98
                T_DB.Fields("内部取引_97").Value = stZenki.Tax97 + stTotal.Tax97
                T_DB.Fields("内部取引_91").Value = stZenki.Tax91 + stTotal.Tax91
                ' 990200 is assigned, not added, so each call rebuilds it from the current 110000
                ' and 990100 values.
                T_DB.Update()

            End If

        Finally
            ' T_DB is closed even if any step fails, including when the fixed-row section is
            ' skipped.
            T_DB.Close()
        End Try

    End Sub

End Module
