Option Strict Off
Option Explicit On 

Imports VB = Microsoft.VisualBasic
Imports ADODB

Partial Module ModuleReCalculation
	
    ''' <summary>
    ''' Adds one month's ledger debits and credits for BusinessType into T_集計, on each account's row
    ''' and on every parent returned by GetTotalCode. It then rewrites the fixed-code difference,
    ''' period-end and carry-forward rows from those totals. Ledger amounts are added to whatever
    ''' the rows already hold; this method does not reset them first.
    ''' </summary>
    Private Sub T_Total_Total(ByRef TargetYear As Integer, ByRef TargetMonth As Integer, ByRef MyP_Bar As System.Windows.Forms.ProgressBar)


        ' Each stTax holds the four internal-transaction columns (_99, _98, _97, _91) of one
        ' summary row or one sum of rows.
        Dim A As stTax
        ' A holds the internal columns read from 980000 and later from 980500. B keeps the first
        ' group's sums written to 980400. C holds 990310's columns and D takes 850000's. E holds
        ' 980100's columns and later 980600's. F, G and H take those of 860000, 870000 and 880000.
        Dim B As stTax
        Dim C As stTax
        Dim D As stTax
        Dim E As stTax
        Dim F As stTax
        Dim G As stTax
        Dim H As stTax

        Dim I As stTax
        Dim J As stTax
        Dim K As stTax
        Dim L As stTax
        Dim M As stTax
        Dim N As stTax
        Dim O As stTax
        Dim P As stTax
        ' VB names are case-insensitive, so Q below refers to this variable.
        Dim q As stTax

        Dim str As System.Text.StringBuilder
        ' The summary query loads every T_集計 row of the current division, with all columns, into
        ' one updatable recordset. The whole method reuses that recordset for lookups, for
        ' additions along parent chains and for overwriting the fixed-code lines.
        str = New System.Text.StringBuilder
        str.AppendLine("SELECT")
        str.AppendLine("  *")
        str.AppendLine("FROM")
        str.AppendLine("  T_集計")
        str.AppendLine("WHERE")
        ' BusinessType is not a parameter of this method; its value comes from outside and is
        ' joined into the SQL text without quotes.
        str.AppendLine("  事業区分 = " & BusinessType.ToString)
        Dim T_記録Set As New ADODB.Recordset
        ' The dynamic, optimistic cursor allows rows to be both located with ADOFindFirst and
        ' added or updated in place.
        T_記録Set.Open(str.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic, CommandTypeEnum.adCmdText)

        Dim MAX_ID As Integer
        ' New rows take IDs counted up from this value.
        MAX_ID = GetMaxID("T_集計", "ID")

        ' MaxName1 holds the filter text that each ADOFindFirst call below searches with, for
        ' example 固定コード = 980001.
        Dim MaxName1 As String

        ' SetCode is the code being visited while walking upward from an account, and JustCode is
        ' the second value GetTotalCode fills in. JustCode is set to 0 before every GetTotalCode
        ' call in this method.
        Dim SetCode As Integer
        Dim JustCode As Integer
        Dim RecNo As Integer
        RecNo = 0

        ' The ledger query groups one month's M_元帳 lines for the division by debit account, credit
        ' account and both tax classes. It returns one summed debit and one summed credit per
        ' group, and these grouped rows drive every addition made in the first pass.
        Dim T_記録SetAFP As New ADODB.Recordset
        Dim str_AFP As System.Text.StringBuilder
        str_AFP = New System.Text.StringBuilder
        str_AFP.AppendLine("SELECT")
        ' SetTaxField is handed this whole recordset as its third argument, so every column
        ' selected here is available to it.
        str_AFP.AppendLine("  M_科目.処理区分 AS 借方処理区分,")
        str_AFP.AppendLine("  M_科目_1.処理区分 AS 貸方処理区分,")
        str_AFP.AppendLine("  M_科目.科目コード AS 借方科目コード,")
        str_AFP.AppendLine("  M_科目_1.科目コード AS 貸方科目コード,")
        str_AFP.AppendLine("  M_元帳.借方科目,")
        str_AFP.AppendLine("  M_元帳.貸方科目,")
        str_AFP.AppendLine("  M_元帳.事業区分,")
        ' IIf(IsNull) makes a group whose amounts are all Null sum to 0 instead of Null, so the
        ' later additions always receive a number.
        str_AFP.AppendLine("  SUM(IIf(IsNull(M_元帳.借方金額),0,M_元帳.借方金額)) AS 借方金額の合計,")
        ' Credit amounts are summed apart from debit amounts, so one group can carry a non-zero
        ' total on either side or on both.
        str_AFP.AppendLine("  SUM(IIf(IsNull(M_元帳.貸方金額),0,M_元帳.貸方金額)) AS 貸方金額の合計,")
        str_AFP.AppendLine("  M_元帳.借方税区分,")
        str_AFP.AppendLine("  M_元帳.貸方税区分")
        str_AFP.AppendLine("FROM")
        ' M_科目 is joined twice, once for the debit account and once, aliased M_科目_1, for the
        ' credit account. The LEFT JOINs keep ledger rows whose account has no master row; their
        ' code columns come back Null.
        str_AFP.AppendLine("  (M_元帳 LEFT JOIN M_科目 ON (M_元帳.事業区分 = M_科目.事業区分) AND (M_元帳.借方科目 = M_科目.固定コード))")
        str_AFP.AppendLine("      LEFT JOIN M_科目 AS M_科目_1 ON (M_元帳.事業区分 = M_科目_1.事業区分) AND (M_元帳.貸方科目 = M_科目_1.固定コード)")
        str_AFP.AppendLine("WHERE")
        ' Only ledger lines of the same division as the loaded summary rows are read, so every
        ' amount is added to a row of that division.
        str_AFP.AppendLine("  M_元帳.事業区分 = " & BusinessType.ToString)
        ' Format$ with 'yyyy/m' drops the month's leading zero, so the text matches TargetYear &
        ' "/" & TargetMonth. A TargetMonth of 4 compares against ".../4", not ".../04".
        str_AFP.AppendLine("  AND Format$(M_元帳.伝票日付, 'yyyy/m') = '" & TargetYear & "/" & TargetMonth & "'")
        ' The tax classes are part of the grouping, so one account can appear in several rows, one
        ' per tax-class combination. Each such row adds to the same summary row and calls
        ' SetTaxField again.
        str_AFP.AppendLine("GROUP BY")
        ' Every column in the SELECT list that is not summed appears in this list, as grouping
        ' requires. Dropping a column here while keeping it in the SELECT would make the query
        ' fail.
        str_AFP.AppendLine("  M_科目.処理区分,")
        str_AFP.AppendLine("  M_科目_1.処理区分,")
        str_AFP.AppendLine("  M_科目.科目コード,")
        str_AFP.AppendLine("  M_科目_1.科目コード,")
        str_AFP.AppendLine("  M_元帳.借方科目,")
        str_AFP.AppendLine("  M_元帳.貸方科目,")
        str_AFP.AppendLine("  M_元帳.事業区分,")
        str_AFP.AppendLine("  M_元帳.借方税区分,")
        str_AFP.AppendLine("  M_元帳.貸方税区分")
        ' A keyset cursor is used so that RecordCount is known once the cursor has moved to the
        ' last row.
        T_記録SetAFP.Open(str_AFP.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        Try
            ' This inner Try has no Catch. An exception that escapes the ledger pass closes the
            ' ledger recordset, skips the derived lines entirely and then reaches the outer
            ' Finally.
            Try
                ' When the month has no ledger lines, the loop is skipped and the progress bar
                ' keeps its old settings. T_記録Set then stays where Open left it, so the derived
                ' lines below are still rewritten whenever the division already has summary rows.
                If Not T_記録SetAFP.EOF Then
                    ' Moving to the last row and back fills in RecordCount before it sets the
                    ' progress bar range.
                    T_記録SetAFP.MoveLast()
                    T_記録SetAFP.MoveFirst()
                    MyP_Bar.Value = 0
                    MyP_Bar.Minimum = 0
                    ' Value rises once per grouped row, so it ends at RecordCount, one below
                    ' Maximum. Twelve rows give a Maximum of 13 and a final Value of 12.
                    MyP_Bar.Maximum = T_記録SetAFP.RecordCount + 1
                    ' Each grouped row is handled debit side first, then credit side. Each side
                    ' walks its own account's parent chain.
                    Do Until T_記録SetAFP.EOF
                        ' A row with a Null debit account adds nothing on the debit side; its
                        ' credit side is still handled below.
                        If Not IsDBNull(T_記録SetAFP.Fields("借方科目").Value) Then
                            Try
                                Try
                                    MaxName1 = "固定コード = " & T_記録SetAFP.Fields("借方科目").Value.ToString
                                    ' The recordset returned by ADOFindFirst is assigned back to
                                    ' T_記録Set. Its EOF state right after the call decides between
                                    ' updating an existing row and adding a new one.
                                    T_記録Set = ADOFindFirst(T_記録Set, MaxName1)
                                    ' EOF after the search means this division has no row for the
                                    ' code yet, so a new row is created before the amount is
                                    ' added.
                                    If T_記録Set.EOF Then
                                        ' MAX_ID is raised before it is used, so new IDs continue
                                        ' from the value GetMaxID returned. A maximum of 40 gives
                                        ' the first added row ID 41 and the next one 42.
                                        MAX_ID = MAX_ID + 1
                                        T_記録Set.AddNew()
                                        T_記録Set.Fields("ID").Value = MAX_ID
                                        T_記録Set.Fields("固定コード").Value = T_記録SetAFP.Fields("借方科目").Value
                                        T_記録Set.Fields("科目コード").Value = ParentCode.GetSelfKamokuCode(T_記録SetAFP.Fields("借方科目").Value)
                                        T_記録Set.Fields("科目コード").Value = T_記録SetAFP.Fields("借方科目コード").Value
                                        T_記録Set.Fields("事業区分").Value = BusinessType
                                    End If
                                    ' A Null total is treated as 0 so the first amount starts the
                                    ' sum. Option Strict Off lets the field values be added
                                    ' without casts.
                                    T_記録Set.Fields("借方計").Value = IIf(IsDBNull(T_記録Set.Fields("借方計").Value) = True, 0, T_記録Set.Fields("借方計").Value) + T_記録SetAFP.Fields("借方金額の合計").Value

                                    ' Side 1 is the debit side; the credit block below passes 2.
                                    Call SetTaxField(1, T_記録Set, T_記録SetAFP)
                                    ' Update saves this row before the next ADOFindFirst
                                    ' repositions the recordset for the parent walk.
                                    T_記録Set.Update()

                                    ' JustCode is reset before each call because GetTotalCode
                                    ' fills it ByRef. The value it gets is used as 科目コード when a
                                    ' parent row has to be created.
                                    JustCode = 0
                                    ' Int turns the field value into a whole number before it is
                                    ' passed. The returned code is the first one the loop below
                                    ' visits, and a return of 0 means nothing lies above this
                                    ' account, so the loop body never runs.
                                    SetCode = ParentCode.GetTotalCode(Int(T_記録SetAFP.Fields("借方科目").Value), JustCode)
                                Catch ex As Exception
                                    ' The error is only written to the console. The method carries
                                    ' on with the parent walk and then with the credit side of the
                                    ' same ledger row.
                                    Console.Write(ex.Message)
                                End Try

                                ' Walks up the parent chain and adds the same debit amount at
                                ' every level, so each parent total includes all of its children.
                                ' For example, 5,000 on an account whose parent is P and
                                ' grandparent is G adds 5,000 to the account, to P and to G. The
                                ' loop ends only when GetTotalCode returns 0.
                                Do Until SetCode = 0
                                    Try
                                        MaxName1 = "固定コード = " & SetCode.ToString
                                        T_記録Set = ADOFindFirst(T_記録Set, MaxName1)
                                        If T_記録Set.EOF Then
                                            MAX_ID = MAX_ID + 1
                                            T_記録Set.AddNew()
                                            T_記録Set.Fields("ID").Value = MAX_ID
                                            T_記録Set.Fields("固定コード").Value = SetCode
                                            ' A parent row created during the walk takes JustCode
                                            ' as its 科目コード. That is the value GetTotalCode filled
                                            ' on the call that returned this SetCode.
                                            T_記録Set.Fields("科目コード").Value = JustCode
                                            T_記録Set.Fields("事業区分").Value = BusinessType
                                        End If
                                        ' Each level adds the ledger group's amount, not the child
                                        ' row's running total. Amounts the child already holds
                                        ' from earlier groups are therefore not passed to the
                                        ' parent a second time.
                                        T_記録Set.Fields("借方計").Value = IIf(IsDBNull(T_記録Set.Fields("借方計").Value) = True, 0, T_記録Set.Fields("借方計").Value) + T_記録SetAFP.Fields("借方金額の合計").Value

                                        ' SetTaxField is called at every level with the same
                                        ' ledger row, so whatever it writes is repeated on each
                                        ' parent as well.
                                        Call SetTaxField(1, T_記録Set, T_記録SetAFP)
                                        T_記録Set.Update()

                                        JustCode = 0
                                        SetCode = ParentCode.GetTotalCode(SetCode, JustCode)
                                    Catch ex As Exception
                                        ' Even after an error, GetTotalCode is still called. The
                                        ' walk therefore moves on to the next level instead of
                                        ' retrying the same code without end.
                                        Console.Write(ex.Message)
                                        JustCode = 0
                                        SetCode = ParentCode.GetTotalCode(SetCode, JustCode)
                                    End Try
                                Loop

                                ' When TempFlag is set, a second chain starting at TempTotalCode
                                ' also receives the same amount. Both values are cleared
                                ' afterwards so the next ledger row does not reuse them.
                                If TempFlag = True Then
                                    ' The extra chain starts at TempTotalCode itself rather than
                                    ' at its parent, so that row receives the amount as well as
                                    ' every row above it.
                                    SetCode = TempTotalCode
                                    Do Until SetCode = 0
                                        Try
                                            MaxName1 = "固定コード = " & SetCode.ToString
                                            T_記録Set = ADOFindFirst(T_記録Set, MaxName1)
                                            If T_記録Set.EOF Then
                                                MAX_ID = MAX_ID + 1
                                                T_記録Set.AddNew()
                                                T_記録Set.Fields("ID").Value = MAX_ID
                                                T_記録Set.Fields("固定コード").Value = SetCode
                                                T_記録Set.Fields("科目コード").Value = JustCode
                                                T_記録Set.Fields("事業区分").Value = BusinessType
                                                T_記録Set.Update()
                                            End If
                                            T_記録Set.Fields("借方計").Value = IIf(IsDBNull(T_記録Set.Fields("借方計").Value) = True, 0, T_記録Set.Fields("借方計").Value) + T_記録SetAFP.Fields("借方金額の合計").Value

                                            Call SetTaxField(1, T_記録Set, T_記録SetAFP)
                                            T_記録Set.Update()

                                            JustCode = 0
                                            SetCode = ParentCode.GetTotalCode(SetCode, JustCode)
                                        Catch ex As Exception
                                            Console.Write(ex.Message)
                                            JustCode = 0
                                            SetCode = ParentCode.GetTotalCode(SetCode, JustCode)
                                        End Try
                                    Loop
                                    ' Clearing the flag here keeps the extra chain limited to the
                                    ' current ledger row.
                                    TempTotalCode = 0
                                    TempFlag = False
                                End If

                            Catch ex As Exception
                                Console.Write(ex.Message)
                            End Try
                        End If
                        ' The credit side runs whether or not the debit side did. A group with
                        ' both accounts adds its debit total along the debit account's chain and
                        ' its credit total along the credit account's chain, and neither side
                        ' changes the other's column.
                        If Not IsDBNull(T_記録SetAFP.Fields("貸方科目").Value) Then
                            Try
                                MaxName1 = "固定コード = " & T_記録SetAFP.Fields("貸方科目").Value.ToString
                                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)
                                If T_記録Set.EOF Then
                                    MAX_ID = MAX_ID + 1
                                    T_記録Set.AddNew()
                                    T_記録Set.Fields("ID").Value = MAX_ID
                                    T_記録Set.Fields("固定コード").Value = T_記録SetAFP.Fields("貸方科目").Value
                                    T_記録Set.Fields("科目コード").Value = ParentCode.GetSelfKamokuCode(T_記録SetAFP.Fields("貸方科目").Value)
                                    T_記録Set.Fields("科目コード").Value = T_記録SetAFP.Fields("貸方科目コード").Value
                                    T_記録Set.Fields("事業区分").Value = BusinessType
                                End If
                                T_記録Set.Fields("貸方計").Value = IIf(IsDBNull(T_記録Set.Fields("貸方計").Value) = True, 0, T_記録Set.Fields("貸方計").Value) + T_記録SetAFP.Fields("貸方金額の合計").Value

                                Call SetTaxField(2, T_記録Set, T_記録SetAFP)
                                T_記録Set.Update()

                                JustCode = 0
                                ' Unlike the debit side, the field value is passed without Int.
                                ' With Option Strict Off it is converted to the parameter type
                                ' when the call is made.
                                SetCode = ParentCode.GetTotalCode(T_記録SetAFP.Fields("貸方科目").Value, JustCode)
                                ' As on the debit side, this loop stops only when GetTotalCode
                                ' returns 0. Each level adds 貸方金額の合計 and calls SetTaxField with
                                ' side 2.
                                Do Until SetCode = 0
                                    Try
                                        MaxName1 = "固定コード = " & SetCode.ToString
                                        T_記録Set = ADOFindFirst(T_記録Set, MaxName1)
                                        If T_記録Set.EOF Then
                                            MAX_ID = MAX_ID + 1
                                            T_記録Set.AddNew()
                                            T_記録Set.Fields("ID").Value = MAX_ID
                                            T_記録Set.Fields("固定コード").Value = SetCode
                                            T_記録Set.Fields("科目コード").Value = JustCode
                                            T_記録Set.Fields("事業区分").Value = BusinessType
                                        End If
                                        T_記録Set.Fields("貸方計").Value = IIf(IsDBNull(T_記録Set.Fields("貸方計").Value) = True, 0, T_記録Set.Fields("貸方計").Value) + T_記録SetAFP.Fields("貸方金額の合計").Value

                                        Call SetTaxField(2, T_記録Set, T_記録SetAFP)
                                        T_記録Set.Update()

                                        JustCode = 0
                                        SetCode = ParentCode.GetTotalCode(SetCode, JustCode)
                                    Catch ex As Exception
                                        Console.Write(ex.Message)
                                        JustCode = 0
                                        SetCode = ParentCode.GetTotalCode(SetCode, JustCode)
                                    End Try
                                Loop
                                ' TempFlag is cleared at the end of the debit side's extra chain.
                                ' A flag already used there therefore cannot start this chain a
                                ' second time for the same ledger row.
                                If TempFlag = True Then
                                    SetCode = TempTotalCode
                                    Do Until SetCode = 0
                                        Try
                                            MaxName1 = "固定コード = " & SetCode.ToString
                                            T_記録Set = ADOFindFirst(T_記録Set, MaxName1)
                                            If T_記録Set.EOF Then
                                                MAX_ID = MAX_ID + 1
                                                T_記録Set.AddNew()
                                                T_記録Set.Fields("ID").Value = MAX_ID
                                                T_記録Set.Fields("固定コード").Value = SetCode
                                                T_記録Set.Fields("科目コード").Value = JustCode
                                                T_記録Set.Fields("事業区分").Value = BusinessType
                                            End If
                                            T_記録Set.Fields("貸方計").Value = IIf(IsDBNull(T_記録Set.Fields("貸方計").Value) = True, 0, T_記録Set.Fields("貸方計").Value) + T_記録SetAFP.Fields("貸方金額の合計").Value

                                            Call SetTaxField(2, T_記録Set, T_記録SetAFP)
                                            T_記録Set.Update()

                                            JustCode = 0
                                            SetCode = ParentCode.GetTotalCode(SetCode, JustCode)
                                        Catch ex As Exception
                                            Console.Write(ex.Message)
                                            JustCode = 0
                                            SetCode = ParentCode.GetTotalCode(SetCode, JustCode)
                                        End Try
                                    Loop
                                    TempTotalCode = 0
                                    TempFlag = False
                                End If
                            Catch ex As Exception
                                ' As on the debit side, the error only goes to the console, and
                                ' the loop then advances the progress bar and moves on to the next
                                ' ledger row.
                                Console.Write(ex.Message)
                            End Try
                        End If
                        ' Advanced once per grouped ledger row, after both the debit and credit
                        ' sides.
                        MyP_Bar.Value = MyP_Bar.Value + 1
                        T_記録SetAFP.MoveNext()
                    Loop
                End If
            Finally
                ' The ledger recordset is closed even when the loop throws.
                T_記録SetAFP.Close()
            End Try


            ' Temp and Temp3, Temp5 and Temp6, and Temp11 and Temp12 carry the debit and credit of
            ' the three difference lines in each group. Temp7 to Temp10 hold the two source rows
            ' read before each line is written.
            Dim Temp As Decimal
            Dim Temp3 As Decimal
            Dim Temp4 As Decimal

            Dim Temp5 As Decimal
            Dim Temp6 As Decimal
            Dim Temp7 As Decimal
            Dim Temp8 As Decimal
            Dim Temp9 As Decimal
            Dim Temp10 As Decimal

            Dim Temp11 As Decimal
            Dim Temp12 As Decimal
            Dim Temp13 As Decimal
            Dim Temp14 As Decimal

            ' Temp17 and Temp18 take 980900's totals for 990002. Temp19 and Temp20 take 110000's,
            ' and Temp21 and Temp22 take 990100's, both for 990200.
            Dim Temp17 As Decimal
            Dim Temp18 As Decimal
            Dim Temp19 As Decimal
            Dim Temp20 As Decimal
            Dim Temp21 As Decimal
            Dim Temp22 As Decimal

            ' The derived section never advances the progress bar, so the bar stays at 0 while
            ' these lines are rewritten.
            MyP_Bar.Value = 0

            Temp = 0
            Temp3 = 0

            Temp5 = 0
            Temp6 = 0
            Temp11 = 0
            Temp12 = 0

            Temp7 = 0
            Temp9 = 0
            Temp8 = 0
            Temp10 = 0

            ' The derived summary lines below are written only when the summary recordset is not
            ' at EOF after the ledger pass.
            If T_記録Set.EOF = False Then
                MaxName1 = "固定コード = " & "980001"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)

                If T_記録Set.EOF = False Then
                    ' Temp7 and Temp9 take the first source row's debit and credit; Temp8 and
                    ' Temp10 below take the second row's.
                    Temp7 = IIf(IsDBNull(T_記録Set.Fields("借方計").Value) = True, 0, T_記録Set.Fields("借方計").Value)
                    Temp9 = IIf(IsDBNull(T_記録Set.Fields("貸方計").Value) = True, 0, T_記録Set.Fields("貸方計").Value)
                End If

                MaxName1 = "固定コード = " & "980002"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)

                If T_記録Set.EOF = False Then
                    Temp8 = IIf(IsDBNull(T_記録Set.Fields("借方計").Value) = True, 0, T_記録Set.Fields("借方計").Value)
                    Temp10 = IIf(IsDBNull(T_記録Set.Fields("貸方計").Value) = True, 0, T_記録Set.Fields("貸方計").Value)
                End If

                ' MAX_ID is advanced before every lookup whether or not a row is inserted, so the
                ' IDs of added rows can have gaps.
                MAX_ID = MAX_ID + 1
                MaxName1 = "固定コード = " & "980000"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)
                ' A missing fixed-code line is added with 科目コード set to Null, and every fixed-code
                ' line added further down is created the same way.
                If T_記録Set.EOF Then
                    T_記録Set.AddNew()
                    T_記録Set.Fields("ID").Value = MAX_ID
                    T_記録Set.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_JIGYOU_SAGAKU
                    T_記録Set.Fields("科目コード").Value = System.DBNull.Value
                    T_記録Set.Fields("事業区分").Value = BusinessType
                End If
                ' The difference line is overwritten, not added to: debit is 980001 plus 980002
                ' debits, and credit likewise. Debits of 300 and 200 give 500.
                T_記録Set.Fields("借方計").Value = Temp7 + Temp8
                T_記録Set.Fields("貸方計").Value = Temp9 + Temp10

                ' Temp and Temp3 keep 980000's totals so they can go into the 980400 and 980402
                ' sums.
                Temp = Temp7 + Temp8
                Temp3 = Temp9 + Temp10
                ' The internal-transaction columns of 980000 are only read here, not recalculated,
                ' and are carried in A into 980400 and 980402.
                A.Tax99 = IIf(IsDBNull(T_記録Set.Fields("内部取引_99").Value) = True, 0, T_記録Set.Fields("内部取引_99").Value)
                A.Tax98 = IIf(IsDBNull(T_記録Set.Fields("内部取引_98").Value) = True, 0, T_記録Set.Fields("内部取引_98").Value)
                A.Tax97 = IIf(IsDBNull(T_記録Set.Fields("内部取引_97").Value) = True, 0, T_記録Set.Fields("内部取引_97").Value)
                A.Tax91 = IIf(IsDBNull(T_記録Set.Fields("内部取引_91").Value) = True, 0, T_記録Set.Fields("内部取引_91").Value)
                ' On a row added just above, the internal columns are still Null when A is read,
                ' so A becomes all zeros. Update then saves the new debit and credit.
                T_記録Set.Update()

                ' The pair is zeroed before the next lookups so that a missing source row counts
                ' as 0 rather than as the previous line's value.
                Temp7 = 0
                Temp9 = 0

                Temp8 = 0
                Temp10 = 0

                ' 980100 follows the same pattern from 980101 and 980102, and its internal columns
                ' go into E.
                MaxName1 = "固定コード = " & "980101"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)

                If T_記録Set.EOF = False Then
                    Temp7 = IIf(IsDBNull(T_記録Set.Fields("借方計").Value) = True, 0, T_記録Set.Fields("借方計").Value)
                    Temp9 = IIf(IsDBNull(T_記録Set.Fields("貸方計").Value) = True, 0, T_記録Set.Fields("貸方計").Value)
                End If

                MaxName1 = "固定コード = " & "980102"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)

                If T_記録Set.EOF = False Then
                    Temp8 = IIf(IsDBNull(T_記録Set.Fields("借方計").Value) = True, 0, T_記録Set.Fields("借方計").Value)
                    Temp10 = IIf(IsDBNull(T_記録Set.Fields("貸方計").Value) = True, 0, T_記録Set.Fields("貸方計").Value)
                End If

                MAX_ID = MAX_ID + 1
                MaxName1 = "固定コード = " & "980100"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)
                If T_記録Set.EOF Then
                    T_記録Set.AddNew()
                    T_記録Set.Fields("ID").Value = MAX_ID
                    T_記録Set.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_SISETU_SAGAKU
                    T_記録Set.Fields("科目コード").Value = System.DBNull.Value
                    T_記録Set.Fields("事業区分").Value = BusinessType
                End If
                T_記録Set.Fields("借方計").Value = Temp7 + Temp8
                T_記録Set.Fields("貸方計").Value = Temp9 + Temp10

                Temp5 = Temp7 + Temp8
                Temp6 = Temp9 + Temp10
                E.Tax99 = IIf(IsDBNull(T_記録Set.Fields("内部取引_99").Value) = True, 0, T_記録Set.Fields("内部取引_99").Value)
                E.Tax98 = IIf(IsDBNull(T_記録Set.Fields("内部取引_98").Value) = True, 0, T_記録Set.Fields("内部取引_98").Value)
                E.Tax97 = IIf(IsDBNull(T_記録Set.Fields("内部取引_97").Value) = True, 0, T_記録Set.Fields("内部取引_97").Value)
                E.Tax91 = IIf(IsDBNull(T_記録Set.Fields("内部取引_91").Value) = True, 0, T_記録Set.Fields("内部取引_91").Value)
                T_記録Set.Update()

                Temp7 = 0
                Temp9 = 0

                Temp8 = 0
                Temp10 = 0

                ' 980200 is built from 980201 and 980202, and its internal columns go into I.
                MaxName1 = "固定コード = " & "980201"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)

                If T_記録Set.EOF = False Then
                    Temp7 = IIf(IsDBNull(T_記録Set.Fields("借方計").Value) = True, 0, T_記録Set.Fields("借方計").Value)
                    Temp9 = IIf(IsDBNull(T_記録Set.Fields("貸方計").Value) = True, 0, T_記録Set.Fields("貸方計").Value)
                End If

                MaxName1 = "固定コード = " & "980202"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)

                If T_記録Set.EOF = False Then
                    Temp8 = IIf(IsDBNull(T_記録Set.Fields("借方計").Value) = True, 0, T_記録Set.Fields("借方計").Value)
                    Temp10 = IIf(IsDBNull(T_記録Set.Fields("貸方計").Value) = True, 0, T_記録Set.Fields("貸方計").Value)
                End If

                MAX_ID = MAX_ID + 1
                MaxName1 = "固定コード = " & "980200"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)
                If T_記録Set.EOF Then
                    T_記録Set.AddNew()
                    T_記録Set.Fields("ID").Value = MAX_ID
                    T_記録Set.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_SONOTA_SAGAKU
                    T_記録Set.Fields("科目コード").Value = System.DBNull.Value
                    T_記録Set.Fields("事業区分").Value = BusinessType
                End If
                T_記録Set.Fields("借方計").Value = Temp7 + Temp8
                T_記録Set.Fields("貸方計").Value = Temp9 + Temp10

                Temp11 = Temp7 + Temp8
                Temp12 = Temp9 + Temp10
                I.Tax99 = IIf(IsDBNull(T_記録Set.Fields("内部取引_99").Value) = True, 0, T_記録Set.Fields("内部取引_99").Value)
                I.Tax98 = IIf(IsDBNull(T_記録Set.Fields("内部取引_98").Value) = True, 0, T_記録Set.Fields("内部取引_98").Value)
                I.Tax97 = IIf(IsDBNull(T_記録Set.Fields("内部取引_97").Value) = True, 0, T_記録Set.Fields("内部取引_97").Value)
                I.Tax91 = IIf(IsDBNull(T_記録Set.Fields("内部取引_91").Value) = True, 0, T_記録Set.Fields("内部取引_91").Value)
                T_記録Set.Update()

                ' 980400 is written only after all three lines of the first group. Its sums use
                ' their freshly written totals, held in Temp, Temp5 and Temp11, and their internal
                ' columns held in A, E and I.
                MAX_ID = MAX_ID + 1
                MaxName1 = "固定コード = " & "980400"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)
                If T_記録Set.EOF Then
                    T_記録Set.AddNew()
                    T_記録Set.Fields("ID").Value = MAX_ID
                    T_記録Set.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_SAGAKU
                    T_記録Set.Fields("科目コード").Value = System.DBNull.Value
                    T_記録Set.Fields("事業区分").Value = BusinessType
                End If
                ' 980400 is the sum of 980000, 980100 and 980200 on both sides and in each
                ' internal column. For example, debits of 500, 0 and 120 give 980400 a debit of
                ' 620.
                T_記録Set.Fields("借方計").Value = Temp + Temp5 + Temp11
                T_記録Set.Fields("貸方計").Value = Temp3 + Temp6 + Temp12
                T_記録Set.Fields("内部取引_99").Value = A.Tax99 + E.Tax99 + I.Tax99
                T_記録Set.Fields("内部取引_98").Value = A.Tax98 + E.Tax98 + I.Tax98
                T_記録Set.Fields("内部取引_97").Value = A.Tax97 + E.Tax97 + I.Tax97
                T_記録Set.Fields("内部取引_91").Value = A.Tax91 + E.Tax91 + I.Tax91
                ' B copies the four sums just written, so that 980402 can start from them later.
                B.Tax99 = A.Tax99 + E.Tax99 + I.Tax99
                B.Tax98 = A.Tax98 + E.Tax98 + I.Tax98
                B.Tax97 = A.Tax97 + E.Tax97 + I.Tax97
                B.Tax91 = A.Tax91 + E.Tax91 + I.Tax91
                T_記録Set.Update()

                Dim Get_Ken As Decimal
                Dim Get_Gaku As Decimal
                ' GetGUSSZ receives both values together with the division and the month. The test
                ' below reads them after the call returns.
                Get_Ken = 0
                Get_Gaku = 0

                ' C starts at zero, so when no 990310 line is written, 980402's internal columns
                ' take nothing from it.
                C.Tax99 = 0
                C.Tax98 = 0
                C.Tax97 = 0
                C.Tax91 = 0

                GetGUSSZ(BusinessType, Get_Ken, Get_Gaku, TargetYear, TargetMonth)

                ' 990310 is written only when GetGUSSZ returns a non-zero count or amount;
                ' otherwise C stays zero. The count goes into 借方計 and the amount into 貸方計.
                If Get_Ken <> 0 Or Get_Gaku <> 0 Then

                    ' MAX_ID is raised only inside this branch, so no ID is reserved when 990310
                    ' is skipped.
                    MAX_ID = MAX_ID + 1
                    MaxName1 = "固定コード = " & "990310"
                    T_記録Set = ADOFindFirst(T_記録Set, MaxName1)
                    If T_記録Set.EOF Then
                        T_記録Set.AddNew()
                        T_記録Set.Fields("ID").Value = MAX_ID
                        T_記録Set.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_GAPPEI
                        T_記録Set.Fields("科目コード").Value = System.DBNull.Value
                        T_記録Set.Fields("事業区分").Value = BusinessType
                    End If
                    T_記録Set.Fields("借方計").Value = Get_Ken
                    T_記録Set.Fields("貸方計").Value = Get_Gaku
                    T_記録Set.Update()
                    ' C is read back from the 990310 row after Update, so it holds whatever
                    ' internal columns that row already has.
                    C.Tax99 = IIf(IsDBNull(T_記録Set.Fields("内部取引_99").Value) = True, 0, T_記録Set.Fields("内部取引_99").Value)
                    C.Tax98 = IIf(IsDBNull(T_記録Set.Fields("内部取引_98").Value) = True, 0, T_記録Set.Fields("内部取引_98").Value)
                    C.Tax97 = IIf(IsDBNull(T_記録Set.Fields("内部取引_97").Value) = True, 0, T_記録Set.Fields("内部取引_97").Value)
                    C.Tax91 = IIf(IsDBNull(T_記録Set.Fields("内部取引_91").Value) = True, 0, T_記録Set.Fields("内部取引_91").Value)
                End If

                J.Tax99 = 0
                J.Tax98 = 0
                J.Tax97 = 0
                J.Tax91 = 0
                ' J stays zero when 980401 has no row; that row is only read, never created.
                MaxName1 = "固定コード = " & "980401"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)

                If T_記録Set.EOF = False Then
                    J.Tax99 = IIf(IsDBNull(T_記録Set.Fields("内部取引_99").Value) = True, 0, T_記録Set.Fields("内部取引_99").Value)
                    J.Tax98 = IIf(IsDBNull(T_記録Set.Fields("内部取引_98").Value) = True, 0, T_記録Set.Fields("内部取引_98").Value)
                    J.Tax97 = IIf(IsDBNull(T_記録Set.Fields("内部取引_97").Value) = True, 0, T_記録Set.Fields("内部取引_97").Value)
                    J.Tax91 = IIf(IsDBNull(T_記録Set.Fields("内部取引_91").Value) = True, 0, T_記録Set.Fields("内部取引_91").Value)

                End If

                ' 980402 is written only after C and J are known, since both feed its internal
                ' columns.
                MAX_ID = MAX_ID + 1
                MaxName1 = "固定コード = " & "980402"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)
                If T_記録Set.EOF Then
                    T_記録Set.AddNew()
                    T_記録Set.Fields("ID").Value = MAX_ID
                    T_記録Set.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_ZANDAKA
                    T_記録Set.Fields("科目コード").Value = System.DBNull.Value
                    T_記録Set.Fields("事業区分").Value = BusinessType
                End If
                ' 980402 has the same debit and credit as 980400, but its internal columns also
                ' include C (990310) and J (980401).
                T_記録Set.Fields("借方計").Value = Temp + Temp5 + Temp11
                T_記録Set.Fields("貸方計").Value = Temp3 + Temp6 + Temp12
                ' For example, B.Tax99 of 10, C.Tax99 of 0 and J.Tax99 of 5 give 15.
                T_記録Set.Fields("内部取引_99").Value = B.Tax99 + C.Tax99 + J.Tax99
                T_記録Set.Fields("内部取引_98").Value = B.Tax98 + C.Tax98 + J.Tax98
                T_記録Set.Fields("内部取引_97").Value = B.Tax97 + C.Tax97 + J.Tax97
                T_記録Set.Fields("内部取引_91").Value = B.Tax91 + C.Tax91 + J.Tax91
                T_記録Set.Update()

                ' From here the second group (980500, 980600, 980800) reuses A, E, I, Temp, Temp3,
                ' Temp5, Temp6, Temp11 and Temp12. The first group's values survive only inside B.
                Temp7 = 0
                Temp9 = 0

                Temp8 = 0
                Temp10 = 0

                ' The second group starts here. 980500 is built from 980501 and 980502, and its
                ' internal columns now overwrite A.
                MaxName1 = "固定コード = " & "980501"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)

                If T_記録Set.EOF = False Then
                    Temp7 = IIf(IsDBNull(T_記録Set.Fields("借方計").Value) = True, 0, T_記録Set.Fields("借方計").Value)
                    Temp9 = IIf(IsDBNull(T_記録Set.Fields("貸方計").Value) = True, 0, T_記録Set.Fields("貸方計").Value)
                End If

                MaxName1 = "固定コード = " & "980502"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)

                If T_記録Set.EOF = False Then
                    Temp8 = IIf(IsDBNull(T_記録Set.Fields("借方計").Value) = True, 0, T_記録Set.Fields("借方計").Value)
                    Temp10 = IIf(IsDBNull(T_記録Set.Fields("貸方計").Value) = True, 0, T_記録Set.Fields("貸方計").Value)
                End If

                MAX_ID = MAX_ID + 1
                MaxName1 = "固定コード = " & "980500"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)
                If T_記録Set.EOF Then
                    T_記録Set.AddNew()
                    T_記録Set.Fields("ID").Value = MAX_ID
                    T_記録Set.Fields("固定コード").Value = ClassKamoku.KAMOKU_JIGYOU.KAMOKU_SERVICE_KATUDOU_ZOUGEN_SAGAKU
                    T_記録Set.Fields("科目コード").Value = System.DBNull.Value
                    T_記録Set.Fields("事業区分").Value = BusinessType
                End If
                T_記録Set.Fields("借方計").Value = Temp7 + Temp8
                T_記録Set.Fields("貸方計").Value = Temp9 + Temp10

                ' Temp and Temp3 now hold 980500's totals for 980700, 980900 and 980903.
                Temp = Temp7 + Temp8
                Temp3 = Temp9 + Temp10

                A.Tax99 = IIf(IsDBNull(T_記録Set.Fields("内部取引_99").Value) = True, 0, T_記録Set.Fields("内部取引_99").Value)
                A.Tax98 = IIf(IsDBNull(T_記録Set.Fields("内部取引_98").Value) = True, 0, T_記録Set.Fields("内部取引_98").Value)
                A.Tax97 = IIf(IsDBNull(T_記録Set.Fields("内部取引_97").Value) = True, 0, T_記録Set.Fields("内部取引_97").Value)
                A.Tax91 = IIf(IsDBNull(T_記録Set.Fields("内部取引_91").Value) = True, 0, T_記録Set.Fields("内部取引_91").Value)
                T_記録Set.Update()

                Temp7 = 0
                Temp9 = 0

                Temp8 = 0
                Temp10 = 0

                ' 980600 is built from 980601 and 980602. Its internal columns replace E, and its
                ' totals replace Temp5 and Temp6.
                MaxName1 = "固定コード = " & "980601"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)

                If T_記録Set.EOF = False Then
                    Temp7 = IIf(IsDBNull(T_記録Set.Fields("借方計").Value) = True, 0, T_記録Set.Fields("借方計").Value)
                    Temp9 = IIf(IsDBNull(T_記録Set.Fields("貸方計").Value) = True, 0, T_記録Set.Fields("貸方計").Value)
                End If

                MaxName1 = "固定コード = " & "980602"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)

                If T_記録Set.EOF = False Then
                    Temp8 = IIf(IsDBNull(T_記録Set.Fields("借方計").Value) = True, 0, T_記録Set.Fields("借方計").Value)
                    Temp10 = IIf(IsDBNull(T_記録Set.Fields("貸方計").Value) = True, 0, T_記録Set.Fields("貸方計").Value)
                End If

                MAX_ID = MAX_ID + 1
                MaxName1 = "固定コード = " & "980600"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)
                If T_記録Set.EOF Then
                    T_記録Set.AddNew()
                    T_記録Set.Fields("ID").Value = MAX_ID
                    T_記録Set.Fields("固定コード").Value = ClassKamoku.KAMOKU_JIGYOU.KAMOKU_SREVICE_GAI_ZOUGEN_SAGAKU
                    T_記録Set.Fields("科目コード").Value = System.DBNull.Value
                    T_記録Set.Fields("事業区分").Value = BusinessType
                End If
                T_記録Set.Fields("借方計").Value = Temp7 + Temp8
                T_記録Set.Fields("貸方計").Value = Temp9 + Temp10

                Temp5 = Temp7 + Temp8
                Temp6 = Temp9 + Temp10

                E.Tax99 = IIf(IsDBNull(T_記録Set.Fields("内部取引_99").Value) = True, 0, T_記録Set.Fields("内部取引_99").Value)
                E.Tax98 = IIf(IsDBNull(T_記録Set.Fields("内部取引_98").Value) = True, 0, T_記録Set.Fields("内部取引_98").Value)
                E.Tax97 = IIf(IsDBNull(T_記録Set.Fields("内部取引_97").Value) = True, 0, T_記録Set.Fields("内部取引_97").Value)
                E.Tax91 = IIf(IsDBNull(T_記録Set.Fields("内部取引_91").Value) = True, 0, T_記録Set.Fields("内部取引_91").Value)
                T_記録Set.Update()

                Temp7 = 0
                Temp9 = 0

                Temp8 = 0
                Temp10 = 0

                ' 980800 is built from 980801 and 980802. Its internal columns replace I, and its
                ' totals replace Temp11 and Temp12.
                MaxName1 = "固定コード = " & "980801"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)

                If T_記録Set.EOF = False Then
                    Temp7 = IIf(IsDBNull(T_記録Set.Fields("借方計").Value) = True, 0, T_記録Set.Fields("借方計").Value)
                    Temp9 = IIf(IsDBNull(T_記録Set.Fields("貸方計").Value) = True, 0, T_記録Set.Fields("貸方計").Value)
                End If

                MaxName1 = "固定コード = " & "980802"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)

                If T_記録Set.EOF = False Then
                    Temp8 = IIf(IsDBNull(T_記録Set.Fields("借方計").Value) = True, 0, T_記録Set.Fields("借方計").Value)
                    Temp10 = IIf(IsDBNull(T_記録Set.Fields("貸方計").Value) = True, 0, T_記録Set.Fields("貸方計").Value)
                End If

                MAX_ID = MAX_ID + 1
                MaxName1 = "固定コード = " & "980800"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)
                If T_記録Set.EOF Then
                    T_記録Set.AddNew()
                    T_記録Set.Fields("ID").Value = MAX_ID
                    T_記録Set.Fields("固定コード").Value = ClassKamoku.KAMOKU_JIGYOU.KAMOKU_TOKUBETU_SAGAKU
                    T_記録Set.Fields("科目コード").Value = System.DBNull.Value
                    T_記録Set.Fields("事業区分").Value = BusinessType
                End If
                T_記録Set.Fields("借方計").Value = Temp7 + Temp8
                T_記録Set.Fields("貸方計").Value = Temp9 + Temp10

                Temp11 = Temp7 + Temp8
                Temp12 = Temp9 + Temp10
                I.Tax99 = IIf(IsDBNull(T_記録Set.Fields("内部取引_99").Value) = True, 0, T_記録Set.Fields("内部取引_99").Value)
                I.Tax98 = IIf(IsDBNull(T_記録Set.Fields("内部取引_98").Value) = True, 0, T_記録Set.Fields("内部取引_98").Value)
                I.Tax97 = IIf(IsDBNull(T_記録Set.Fields("内部取引_97").Value) = True, 0, T_記録Set.Fields("内部取引_97").Value)
                I.Tax91 = IIf(IsDBNull(T_記録Set.Fields("内部取引_91").Value) = True, 0, T_記録Set.Fields("内部取引_91").Value)
                T_記録Set.Update()

                Temp7 = 0
                Temp9 = 0

                Temp8 = 0
                Temp10 = 0


                ' 980700 is written from values already held, so no source rows are looked up for
                ' it.
                MAX_ID = MAX_ID + 1
                MaxName1 = "固定コード = " & "980700"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)
                If T_記録Set.EOF Then
                    T_記録Set.AddNew()
                    T_記録Set.Fields("ID").Value = MAX_ID
                    T_記録Set.Fields("固定コード").Value = ClassKamoku.KAMOKU_JIGYOU.KAMOKU_KAIJYO_ZOUGEN_SAGAKU
                    T_記録Set.Fields("科目コード").Value = System.DBNull.Value
                    T_記録Set.Fields("事業区分").Value = BusinessType
                End If
                ' 980700 combines only 980500 and 980600; 980800 is added in only at 980900.
                T_記録Set.Fields("借方計").Value = Temp + Temp5
                T_記録Set.Fields("貸方計").Value = Temp3 + Temp6
                ' A and E now hold the internal columns of 980500 and 980600, so 980700's columns
                ' are their sums.
                T_記録Set.Fields("内部取引_99").Value = A.Tax99 + E.Tax99
                T_記録Set.Fields("内部取引_98").Value = A.Tax98 + E.Tax98
                T_記録Set.Fields("内部取引_97").Value = A.Tax97 + E.Tax97
                T_記録Set.Fields("内部取引_91").Value = A.Tax91 + E.Tax91
                T_記録Set.Update()

                ' 980900 totals all three lines of the second group, just as 980400 does for the
                ' first. For example, debits of 400, 0 and 60 give 980900 a debit of 460.
                MAX_ID = MAX_ID + 1
                MaxName1 = "固定コード = " & "980900"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)
                If T_記録Set.EOF Then
                    T_記録Set.AddNew()
                    T_記録Set.Fields("ID").Value = MAX_ID
                    T_記録Set.Fields("固定コード").Value = ClassKamoku.KAMOKU_JIGYOU.KAMOKU_TOUKI_SAGAKU
                    T_記録Set.Fields("科目コード").Value = System.DBNull.Value
                    T_記録Set.Fields("事業区分").Value = BusinessType
                End If
                T_記録Set.Fields("借方計").Value = Temp + Temp5 + Temp11
                T_記録Set.Fields("貸方計").Value = Temp3 + Temp6 + Temp12
                T_記録Set.Fields("内部取引_99").Value = A.Tax99 + E.Tax99 + I.Tax99
                T_記録Set.Fields("内部取引_98").Value = A.Tax98 + E.Tax98 + I.Tax98
                T_記録Set.Fields("内部取引_97").Value = A.Tax97 + E.Tax97 + I.Tax97
                T_記録Set.Fields("内部取引_91").Value = A.Tax91 + E.Tax91 + I.Tax91
                T_記録Set.Update()


                ' K stays zero when 980901 has no row.
                K.Tax99 = 0
                K.Tax98 = 0
                K.Tax97 = 0
                K.Tax91 = 0
                MaxName1 = "固定コード = " & "980901"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)

                If T_記録Set.EOF = False Then
                    K.Tax99 = IIf(IsDBNull(T_記録Set.Fields("内部取引_99").Value) = True, 0, T_記録Set.Fields("内部取引_99").Value)
                    K.Tax98 = IIf(IsDBNull(T_記録Set.Fields("内部取引_98").Value) = True, 0, T_記録Set.Fields("内部取引_98").Value)
                    K.Tax97 = IIf(IsDBNull(T_記録Set.Fields("内部取引_97").Value) = True, 0, T_記録Set.Fields("内部取引_97").Value)
                    K.Tax91 = IIf(IsDBNull(T_記録Set.Fields("内部取引_91").Value) = True, 0, T_記録Set.Fields("内部取引_91").Value)
                End If

                ' 980903 is written after K has been read, because K enters its internal columns.
                MAX_ID = MAX_ID + 1
                MaxName1 = "固定コード = " & "980903"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)
                If T_記録Set.EOF Then
                    T_記録Set.AddNew()
                    T_記録Set.Fields("ID").Value = MAX_ID
                    T_記録Set.Fields("固定コード").Value = ClassKamoku.KAMOKU_JIGYOU.KAMOKU_TOUKIMATU_SAGAKU
                    T_記録Set.Fields("科目コード").Value = System.DBNull.Value
                    T_記録Set.Fields("事業区分").Value = BusinessType
                End If
                ' 980903 repeats 980900's debit and credit, but its internal columns also include
                ' K, taken from 980901.
                T_記録Set.Fields("借方計").Value = Temp + Temp5 + Temp11
                T_記録Set.Fields("貸方計").Value = Temp3 + Temp6 + Temp12
                T_記録Set.Fields("内部取引_99").Value = A.Tax99 + E.Tax99 + I.Tax99 + K.Tax99
                T_記録Set.Fields("内部取引_98").Value = A.Tax98 + E.Tax98 + I.Tax98 + K.Tax98
                T_記録Set.Fields("内部取引_97").Value = A.Tax97 + E.Tax97 + I.Tax97 + K.Tax97
                T_記録Set.Fields("内部取引_91").Value = A.Tax91 + E.Tax91 + I.Tax91 + K.Tax91
                ' Temp7 and Temp8 keep 980903's debit and credit totals, and N keeps its internal
                ' columns. All three feed the 981000 carry-forward line.
                Temp7 = Temp + Temp5 + Temp11
                Temp8 = Temp3 + Temp6 + Temp12
                N.Tax99 = A.Tax99 + E.Tax99 + I.Tax99 + K.Tax99
                N.Tax98 = A.Tax98 + E.Tax98 + I.Tax98 + K.Tax98
                N.Tax97 = A.Tax97 + E.Tax97 + I.Tax97 + K.Tax97
                N.Tax91 = A.Tax91 + E.Tax91 + I.Tax91 + K.Tax91
                T_記録Set.Update()

                ' From here Temp and Temp3 take 850000's debit and credit. 980903's totals survive
                ' only in Temp7 and Temp8.
                Temp = 0
                Temp3 = 0

                ' D stays zero when 850000 has no row. F, G and H below behave the same way for
                ' their own rows.
                D.Tax99 = 0
                D.Tax98 = 0
                D.Tax97 = 0
                D.Tax91 = 0

                MaxName1 = "固定コード = " & "850000"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)
                If T_記録Set.EOF = False Then
                    Temp = IIf(IsDBNull(T_記録Set.Fields("借方計").Value) = True, 0, T_記録Set.Fields("借方計").Value)
                    Temp3 = IIf(IsDBNull(T_記録Set.Fields("貸方計").Value) = True, 0, T_記録Set.Fields("貸方計").Value)
                    D.Tax99 = IIf(IsDBNull(T_記録Set.Fields("内部取引_99").Value) = True, 0, T_記録Set.Fields("内部取引_99").Value)
                    D.Tax98 = IIf(IsDBNull(T_記録Set.Fields("内部取引_98").Value) = True, 0, T_記録Set.Fields("内部取引_98").Value)
                    D.Tax97 = IIf(IsDBNull(T_記録Set.Fields("内部取引_97").Value) = True, 0, T_記録Set.Fields("内部取引_97").Value)
                    D.Tax91 = IIf(IsDBNull(T_記録Set.Fields("内部取引_91").Value) = True, 0, T_記録Set.Fields("内部取引_91").Value)
                End If

                ' Here Temp4 takes 860000's debit and Temp5 its credit. Temp5 no longer holds the
                ' 980600 debit it was given earlier.
                Temp4 = 0
                Temp5 = 0
                F.Tax99 = 0
                F.Tax98 = 0
                F.Tax97 = 0
                F.Tax91 = 0


                MaxName1 = "固定コード = " & "860000"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)
                If T_記録Set.EOF = False Then
                    Temp4 = IIf(IsDBNull(T_記録Set.Fields("借方計").Value) = True, 0, T_記録Set.Fields("借方計").Value)
                    Temp5 = IIf(IsDBNull(T_記録Set.Fields("貸方計").Value) = True, 0, T_記録Set.Fields("貸方計").Value)
                    F.Tax99 = IIf(IsDBNull(T_記録Set.Fields("内部取引_99").Value) = True, 0, T_記録Set.Fields("内部取引_99").Value)
                    F.Tax98 = IIf(IsDBNull(T_記録Set.Fields("内部取引_98").Value) = True, 0, T_記録Set.Fields("内部取引_98").Value)
                    F.Tax97 = IIf(IsDBNull(T_記録Set.Fields("内部取引_97").Value) = True, 0, T_記録Set.Fields("内部取引_97").Value)
                    F.Tax91 = IIf(IsDBNull(T_記録Set.Fields("内部取引_91").Value) = True, 0, T_記録Set.Fields("内部取引_91").Value)
                End If

                ' Temp11 and Temp12, which held 980800's totals, now take 870000's debit and
                ' credit. That reuse works only because 980700, 980900 and 980903 have already
                ' been written from the old values.
                Temp11 = 0
                Temp12 = 0
                G.Tax99 = 0
                G.Tax98 = 0
                G.Tax97 = 0
                G.Tax91 = 0

                MaxName1 = "固定コード = " & "870000"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)
                If T_記録Set.EOF = False Then
                    Temp11 = IIf(IsDBNull(T_記録Set.Fields("借方計").Value) = True, 0, T_記録Set.Fields("借方計").Value)
                    Temp12 = IIf(IsDBNull(T_記録Set.Fields("貸方計").Value) = True, 0, T_記録Set.Fields("貸方計").Value)
                    G.Tax99 = IIf(IsDBNull(T_記録Set.Fields("内部取引_99").Value) = True, 0, T_記録Set.Fields("内部取引_99").Value)
                    G.Tax98 = IIf(IsDBNull(T_記録Set.Fields("内部取引_98").Value) = True, 0, T_記録Set.Fields("内部取引_98").Value)
                    G.Tax97 = IIf(IsDBNull(T_記録Set.Fields("内部取引_97").Value) = True, 0, T_記録Set.Fields("内部取引_97").Value)
                    G.Tax91 = IIf(IsDBNull(T_記録Set.Fields("内部取引_91").Value) = True, 0, T_記録Set.Fields("内部取引_91").Value)
                End If

                ' Temp13 and Temp14 are used only for 880000's totals.
                Temp13 = 0
                Temp14 = 0
                H.Tax99 = 0
                H.Tax98 = 0
                H.Tax97 = 0
                H.Tax91 = 0

                MaxName1 = "固定コード = " & "880000"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)
                If T_記録Set.EOF = False Then
                    Temp13 = IIf(IsDBNull(T_記録Set.Fields("借方計").Value) = True, 0, T_記録Set.Fields("借方計").Value)
                    Temp14 = IIf(IsDBNull(T_記録Set.Fields("貸方計").Value) = True, 0, T_記録Set.Fields("貸方計").Value)
                    H.Tax99 = IIf(IsDBNull(T_記録Set.Fields("内部取引_99").Value) = True, 0, T_記録Set.Fields("内部取引_99").Value)
                    H.Tax98 = IIf(IsDBNull(T_記録Set.Fields("内部取引_98").Value) = True, 0, T_記録Set.Fields("内部取引_98").Value)
                    H.Tax97 = IIf(IsDBNull(T_記録Set.Fields("内部取引_97").Value) = True, 0, T_記録Set.Fields("内部取引_97").Value)
                    H.Tax91 = IIf(IsDBNull(T_記録Set.Fields("内部取引_91").Value) = True, 0, T_記録Set.Fields("内部取引_91").Value)
                End If

                ' Temp15 and Temp16 take 980901's debit and credit, or 0 when that row is absent.
                Dim Temp15 As Decimal
                Dim Temp16 As Decimal

                Temp15 = 0
                Temp16 = 0

                ' 980901 is read a second time, now for its debit and credit, which also go into
                ' 981000.
                MaxName1 = "固定コード = " & "980901"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)
                If T_記録Set.EOF = False Then
                    Temp15 = IIf(IsDBNull(T_記録Set.Fields("借方計").Value) = True, 0, T_記録Set.Fields("借方計").Value)
                    Temp16 = IIf(IsDBNull(T_記録Set.Fields("貸方計").Value) = True, 0, T_記録Set.Fields("貸方計").Value)
                End If

                ' 981000's debit is 980903's debit (Temp7), plus the debits of 850000, 860000,
                ' 870000 and 880000, plus 980901's debit. The credit side is built the same way
                ' from Temp8 and the matching credits. For example, debits of 1,000, 200, 0, 50, 0
                ' and 30 give 1,280 before 990300 is added below.
                Temp = Temp7 + Temp + Temp4 + Temp11 + Temp13 + Temp15
                Temp3 = Temp8 + Temp3 + Temp5 + Temp12 + Temp14 + Temp16

                ' Only 990300's debit and credit are added. Its internal columns are not read and
                ' do not enter 981000.
                MaxName1 = "固定コード = " & "990300"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)
                If T_記録Set.EOF = False Then
                    ' The 990300 totals are added on top, with Null counted as 0.
                    Temp = Temp + IIf(IsDBNull(T_記録Set.Fields("借方計").Value) = True, 0, T_記録Set.Fields("借方計").Value)
                    Temp3 = Temp3 + IIf(IsDBNull(T_記録Set.Fields("貸方計").Value) = True, 0, T_記録Set.Fields("貸方計").Value)
                End If

                ' 981000 is overwritten with the sums just built, so the value it held before
                ' plays no part.
                MAX_ID = MAX_ID + 1
                MaxName1 = "固定コード = " & "981000"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)
                If T_記録Set.EOF Then
                    T_記録Set.AddNew()
                    T_記録Set.Fields("ID").Value = MAX_ID
                    T_記録Set.Fields("固定コード").Value = ClassKamoku.KAMOKU_JIGYOU.KAMOKU_JIKI_KURIKOSI_SAGAKU
                    T_記録Set.Fields("科目コード").Value = System.DBNull.Value
                    T_記録Set.Fields("事業区分").Value = BusinessType
                End If
                T_記録Set.Fields("借方計").Value = Temp
                T_記録Set.Fields("貸方計").Value = Temp3
                ' The internal columns combine N (980903) with D, F, G and H from 850000 to
                ' 880000. 980901 enters here only through K, which is inside N.
                T_記録Set.Fields("内部取引_99").Value = N.Tax99 + D.Tax99 + F.Tax99 + G.Tax99 + H.Tax99
                T_記録Set.Fields("内部取引_98").Value = N.Tax98 + D.Tax98 + F.Tax98 + G.Tax98 + H.Tax98
                T_記録Set.Fields("内部取引_97").Value = N.Tax97 + D.Tax97 + F.Tax97 + G.Tax97 + H.Tax97
                T_記録Set.Fields("内部取引_91").Value = N.Tax91 + D.Tax91 + F.Tax91 + G.Tax91 + H.Tax91
                T_記録Set.Update()

                ' L keeps the internal-transaction sums just written to 981000, so they can be
                ' added to every ancestor of 990000 below.
                L.Tax99 = N.Tax99 + D.Tax99 + F.Tax99 + G.Tax99 + H.Tax99
                L.Tax98 = N.Tax98 + D.Tax98 + F.Tax98 + G.Tax98 + H.Tax98
                L.Tax97 = N.Tax97 + D.Tax97 + F.Tax97 + G.Tax97 + H.Tax97
                L.Tax91 = N.Tax91 + D.Tax91 + F.Tax91 + G.Tax91 + H.Tax91

                ' This ID is used only if 990000 has to be added.
                MAX_ID = MAX_ID + 1
                Temp9 = 0
                Temp10 = 0
                M.Tax99 = 0
                M.Tax98 = 0
                M.Tax97 = 0
                M.Tax91 = 0

                ' 981000 is read back after it is written, so 990000 below copies exactly what was
                ' stored there.
                MaxName1 = "固定コード = " & "981000"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)
                If T_記録Set.EOF = False Then
                    Temp9 = IIf(IsDBNull(T_記録Set.Fields("借方計").Value) = True, 0, T_記録Set.Fields("借方計").Value)
                    Temp10 = IIf(IsDBNull(T_記録Set.Fields("貸方計").Value) = True, 0, T_記録Set.Fields("貸方計").Value)
                    M.Tax99 = IIf(IsDBNull(T_記録Set.Fields("内部取引_99").Value) = True, 0, T_記録Set.Fields("内部取引_99").Value)
                    M.Tax98 = IIf(IsDBNull(T_記録Set.Fields("内部取引_98").Value) = True, 0, T_記録Set.Fields("内部取引_98").Value)
                    M.Tax97 = IIf(IsDBNull(T_記録Set.Fields("内部取引_97").Value) = True, 0, T_記録Set.Fields("内部取引_97").Value)
                    M.Tax91 = IIf(IsDBNull(T_記録Set.Fields("内部取引_91").Value) = True, 0, T_記録Set.Fields("内部取引_91").Value)
                End If

                ' 990000 copies 981000's totals and internal columns unchanged.
                MaxName1 = "固定コード = " & "990000"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)
                If T_記録Set.EOF Then
                    T_記録Set.AddNew()
                    T_記録Set.Fields("ID").Value = MAX_ID
                    T_記録Set.Fields("固定コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_JIKI_KURIKOSI
                    T_記録Set.Fields("科目コード").Value = System.DBNull.Value
                    T_記録Set.Fields("事業区分").Value = BusinessType
                End If
                T_記録Set.Fields("借方計").Value = Temp9
                T_記録Set.Fields("貸方計").Value = Temp10
                T_記録Set.Fields("内部取引_99").Value = M.Tax99
                T_記録Set.Fields("内部取引_98").Value = M.Tax98
                T_記録Set.Fields("内部取引_97").Value = M.Tax97
                T_記録Set.Fields("内部取引_91").Value = M.Tax91
                T_記録Set.Update()

                ' This ID is used only if 990002 has to be added.
                MAX_ID = MAX_ID + 1
                Temp17 = 0
                Temp18 = 0
                Temp19 = 0
                O.Tax99 = 0
                O.Tax98 = 0
                O.Tax97 = 0
                O.Tax91 = 0

                ' 990002 copies 980900's totals and internal columns unchanged.
                MaxName1 = "固定コード = " & "980900"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)
                If T_記録Set.EOF = False Then
                    Temp17 = IIf(IsDBNull(T_記録Set.Fields("借方計").Value) = True, 0, T_記録Set.Fields("借方計").Value)
                    Temp18 = IIf(IsDBNull(T_記録Set.Fields("貸方計").Value) = True, 0, T_記録Set.Fields("貸方計").Value)
                    O.Tax99 = IIf(IsDBNull(T_記録Set.Fields("内部取引_99").Value) = True, 0, T_記録Set.Fields("内部取引_99").Value)
                    O.Tax98 = IIf(IsDBNull(T_記録Set.Fields("内部取引_98").Value) = True, 0, T_記録Set.Fields("内部取引_98").Value)
                    O.Tax97 = IIf(IsDBNull(T_記録Set.Fields("内部取引_97").Value) = True, 0, T_記録Set.Fields("内部取引_97").Value)
                    O.Tax91 = IIf(IsDBNull(T_記録Set.Fields("内部取引_91").Value) = True, 0, T_記録Set.Fields("内部取引_91").Value)
                End If

                ' 980900 was rewritten earlier in this method, so 990002 copies this run's totals.
                MaxName1 = "固定コード = " & "990002"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)
                If T_記録Set.EOF Then
                    T_記録Set.AddNew()
                    T_記録Set.Fields("ID").Value = MAX_ID
                    T_記録Set.Fields("固定コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_UTI_TOUKI_KURIKOSI
                    T_記録Set.Fields("科目コード").Value = System.DBNull.Value
                    T_記録Set.Fields("事業区分").Value = BusinessType
                End If
                T_記録Set.Fields("借方計").Value = Temp17
                T_記録Set.Fields("貸方計").Value = Temp18
                T_記録Set.Fields("内部取引_99").Value = O.Tax99
                T_記録Set.Fields("内部取引_98").Value = O.Tax98
                T_記録Set.Fields("内部取引_97").Value = O.Tax97
                T_記録Set.Fields("内部取引_91").Value = O.Tax91
                T_記録Set.Update()


                MAX_ID = MAX_ID + 1
                ' Temp19 and Temp20 take 110000's totals, or 0 when that row is absent.
                Temp19 = 0
                Temp20 = 0
                Q.Tax99 = 0
                Q.Tax98 = 0
                Q.Tax97 = 0
                Q.Tax91 = 0

                ' 990200 below starts from 110000's totals and internal columns, which are held in
                ' Temp19, Temp20 and Q.
                MaxName1 = "固定コード = " & "110000"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)
                If T_記録Set.EOF = False Then
                    Temp19 = IIf(IsDBNull(T_記録Set.Fields("借方計").Value) = True, 0, T_記録Set.Fields("借方計").Value)
                    Temp20 = IIf(IsDBNull(T_記録Set.Fields("貸方計").Value) = True, 0, T_記録Set.Fields("貸方計").Value)
                    Q.Tax99 = IIf(IsDBNull(T_記録Set.Fields("内部取引_99").Value) = True, 0, T_記録Set.Fields("内部取引_99").Value)
                    Q.Tax98 = IIf(IsDBNull(T_記録Set.Fields("内部取引_98").Value) = True, 0, T_記録Set.Fields("内部取引_98").Value)
                    Q.Tax97 = IIf(IsDBNull(T_記録Set.Fields("内部取引_97").Value) = True, 0, T_記録Set.Fields("内部取引_97").Value)
                    Q.Tax91 = IIf(IsDBNull(T_記録Set.Fields("内部取引_91").Value) = True, 0, T_記録Set.Fields("内部取引_91").Value)
                End If

                ' Temp21 and Temp22 take 990100's totals only if the chain below visits that code.
                Temp21 = 0
                Temp22 = 0

                ' Starts at 990000's parent; 990000 itself was written just above.
                JustCode = 0
                SetCode = ParentCode.GetTotalCode(990000, JustCode)

                ' Unlike the fixed rows above, each ancestor of 990000 is added to, not
                ' overwritten: it receives Temp, Temp3 and the L columns. This loop has no inner
                ' Try, so an exception leaves the method through the outer Finally.
                Do Until SetCode = 0
                    MaxName1 = "固定コード = " & SetCode.ToString
                    T_記録Set = ADOFindFirst(T_記録Set, MaxName1)
                    If T_記録Set.EOF Then
                        ' A new ancestor row takes JustCode as 科目コード, the value GetTotalCode
                        ' filled on the step that produced SetCode.
                        MAX_ID = MAX_ID + 1
                        T_記録Set.AddNew()
                        T_記録Set.Fields("ID").Value = MAX_ID
                        T_記録Set.Fields("固定コード").Value = SetCode
                        T_記録Set.Fields("科目コード").Value = JustCode
                        T_記録Set.Fields("事業区分").Value = BusinessType
                    End If
                    ' For example, an ancestor holding a debit of 700 ends with 1,980 when Temp is
                    ' 1,280. Running the section again would add Temp once more.
                    T_記録Set.Fields("借方計").Value = IIf(IsDBNull(T_記録Set.Fields("借方計").Value) = True, 0, T_記録Set.Fields("借方計").Value) + Temp
                    T_記録Set.Fields("貸方計").Value = IIf(IsDBNull(T_記録Set.Fields("貸方計").Value) = True, 0, T_記録Set.Fields("貸方計").Value) + Temp3
                    ' The internal columns grow by L, the sums written to 981000, in step with the
                    ' debit and credit.
                    T_記録Set.Fields("内部取引_99").Value = IIf(IsDBNull(T_記録Set.Fields("内部取引_99").Value) = True, 0, T_記録Set.Fields("内部取引_99").Value) + L.Tax99
                    T_記録Set.Fields("内部取引_98").Value = IIf(IsDBNull(T_記録Set.Fields("内部取引_98").Value) = True, 0, T_記録Set.Fields("内部取引_98").Value) + L.Tax98
                    T_記録Set.Fields("内部取引_97").Value = IIf(IsDBNull(T_記録Set.Fields("内部取引_97").Value) = True, 0, T_記録Set.Fields("内部取引_97").Value) + L.Tax97
                    T_記録Set.Fields("内部取引_91").Value = IIf(IsDBNull(T_記録Set.Fields("内部取引_91").Value) = True, 0, T_記録Set.Fields("内部取引_91").Value) + L.Tax91
                    T_記録Set.Update()
                    ' The 990100 totals are captured after this chain's addition, so 990200 below
                    ' includes the amounts added in this pass. If the chain never reaches 990100,
                    ' Temp21 and Temp22 stay 0.
                    If SetCode = 990100 Then
                        Temp21 = IIf(IsDBNull(T_記録Set.Fields("借方計").Value) = True, 0, T_記録Set.Fields("借方計").Value)
                        Temp22 = IIf(IsDBNull(T_記録Set.Fields("貸方計").Value) = True, 0, T_記録Set.Fields("貸方計").Value)
                        P.Tax99 = IIf(IsDBNull(T_記録Set.Fields("内部取引_99").Value) = True, 0, T_記録Set.Fields("内部取引_99").Value)
                        P.Tax98 = IIf(IsDBNull(T_記録Set.Fields("内部取引_98").Value) = True, 0, T_記録Set.Fields("内部取引_98").Value)
                        P.Tax97 = IIf(IsDBNull(T_記録Set.Fields("内部取引_97").Value) = True, 0, T_記録Set.Fields("内部取引_97").Value)
                        P.Tax91 = IIf(IsDBNull(T_記録Set.Fields("内部取引_91").Value) = True, 0, T_記録Set.Fields("内部取引_91").Value)
                    End If
                    JustCode = 0
                    ' The walk ends only when GetTotalCode returns 0. Each visited code is added
                    ' to exactly once per run of this loop.
                    SetCode = ParentCode.GetTotalCode(SetCode, JustCode)
                Loop
                ' This ID is used only if 990200 has to be added.
                MAX_ID = MAX_ID + 1
                MaxName1 = "固定コード = " & "990200"
                T_記録Set = ADOFindFirst(T_記録Set, MaxName1)
                If T_記録Set.EOF Then
                    T_記録Set.AddNew()
                    T_記録Set.Fields("ID").Value = MAX_ID
                    T_記録Set.Fields("固定コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_JUNSISAN_GOKEI
                    T_記録Set.Fields("科目コード").Value = System.DBNull.Value
                    T_記録Set.Fields("事業区分").Value = BusinessType
                End If
                ' 990200 is 110000 plus the 990100 totals captured in the chain loop above.
                T_記録Set.Fields("借方計").Value = Temp19 + Temp21
                T_記録Set.Fields("貸方計").Value = Temp20 + Temp22
                ' Q comes from 110000, and P from 990100 as it stood after the chain loop added to
                ' it.
                T_記録Set.Fields("内部取引_99").Value = Q.Tax99 + P.Tax99
                T_記録Set.Fields("内部取引_98").Value = Q.Tax98 + P.Tax98
                T_記録Set.Fields("内部取引_97").Value = Q.Tax97 + P.Tax97
                T_記録Set.Fields("内部取引_91").Value = Q.Tax91 + P.Tax91
                T_記録Set.Update()


            End If
        Finally
            ' The summary recordset is closed on every exit path, including after an exception.
            T_記録Set.Close()
        End Try

    End Sub
End Module
