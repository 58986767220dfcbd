' Recomputes rollup rows for two fixed account codes and clears accrued-payable entries against a
' payment amount. TotalSum and TotalMonthSum each run one grouped SELECT for the current business
' type into a client-side recordset. For fixed codes 990100 and 990200 they then open the matching
' row with a locking keyset cursor and overwrite it with the sums of the accounts whose
' aggregation target is that code. DelAiteKamokuFurikomiZumi splits an array of ledger IDs and
' amounts by walking it from the end, passes the front part to SetAiteKamokuFurikomiZumi, which
' flags those ledger rows as transferred in one UPDATE, and leaves the remainder in the array. All
' four methods read the module-level DB connection and BusinessType.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Module ModuleReCalculation
	'未払金：未払金計上時の仕訳の未払金の金額と仕訳先の会計日付と振込金額
    Private Structure stMibaraiMibarai
        Dim MotochouNo As Integer       '元帳のNO
        Dim DenpyoDate As Date          '伝票日付
        Dim KarikataCode As Integer     '仕訳先の借方コード
        Dim KashikataCode As Integer    '仕訳先の貸方コード
        Dim Kingaku As Integer          '未払金の金額
    End Structure

    '未払金の情報
    Private Structure stMibarai
        ''' <summary>
        ''' Used by the two Furikomi methods: MotochoID becomes an ID term in the UPDATE, and
        ''' Kingaku is added up against the payment amount.
        ''' </summary>
        Dim MotochoID As Integer    '元帳のID
        Dim Kingaku As Decimal      '金額
    End Structure

    '消費税のため
    Public Structure  stTax
        ''' <summary>
        ''' The field suffixes 99, 98, 97 and 91 match the suffixes of the 内部取引 columns summed
        ''' below.
        ''' </summary>
        Dim Tax99 As Decimal
        Dim Tax98 As Decimal
        Dim Tax97 As Decimal
        Dim Tax91 As Decimal
    End Structure

    ''' <summary>
    ''' Overwrites the M_科目金額 rows with fixed codes 990100 and 990200 using the totals of the
    ''' accounts whose 集計先コード is that code. Exceptions are not caught here; the Finally blocks only
    ''' close the recordsets before the exception propagates.
    ''' </summary>
    Private Sub TotalSum()

        ''
        ''Continuedを加算するための資金収支計算書閉鎖コードを取得 20100319
        ''
        Dim sqlJoken As New System.Text.StringBuilder

        ' Returns one row per 集計先コード within the current business type; the join on both 事業区分 and
        ' 固定コード pairs each account with its own amount row. Example: accounts with balances 100
        ' and 250 that both target 990100 give one row with 残高の合計 350.
        sqlJoken.AppendLine("SELECT")
        sqlJoken.AppendLine("  SUM(M_科目金額.残高) AS 残高の合計,")
        sqlJoken.AppendLine("  SUM(M_科目金額.期首残高) AS 期首残高の合計,")
        sqlJoken.AppendLine("  SUM(M_科目金額.前年度残高) AS 前年度残高の合計,")
        sqlJoken.AppendLine("  SUM(M_科目金額.前年度内部取引_99) AS 前年度内部取引_99の合計,")
        sqlJoken.AppendLine("  SUM(M_科目金額.前年度内部取引_98) AS 前年度内部取引_98の合計,")
        sqlJoken.AppendLine("  SUM(M_科目金額.前年度内部取引_97) AS 前年度内部取引_97の合計,")
        sqlJoken.AppendLine("  SUM(M_科目金額.前年度内部取引_91) AS 前年度内部取引_91の合計,")
        sqlJoken.AppendLine("  M_科目.事業区分,")
        sqlJoken.AppendLine("  M_科目.集計先コード")
        sqlJoken.AppendLine("FROM")
        sqlJoken.AppendLine("  M_科目 INNER JOIN M_科目金額 ON (M_科目.事業区分 = M_科目金額.事業区分) AND (M_科目.固定コード = M_科目金額.固定コード)")
        sqlJoken.AppendLine("WHERE")
        sqlJoken.AppendLine("  M_科目.事業区分 = " & BusinessType.ToString)
        sqlJoken.AppendLine("GROUP BY")
        sqlJoken.AppendLine("  M_科目.事業区分,")
        sqlJoken.AppendLine("  M_科目.集計先コード")

        Dim dt As New ADODB.Recordset
        ' A client cursor lets the Filter calls below run locally over the whole grouped result,
        ' and lets the Optimize property build a local index on 集計先コード to speed them up.
        dt.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        dt.Open(sqlJoken.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        dt.Fields("集計先コード").Properties("Optimize").value = True

        Try

            '資金収支計算書
            sqlJoken = New System.Text.StringBuilder

            sqlJoken.AppendLine("SELECT")
            sqlJoken.AppendLine(" *")
            sqlJoken.AppendLine("FROM")
            sqlJoken.AppendLine("  M_科目金額")
            sqlJoken.AppendLine("WHERE")
            sqlJoken.AppendLine("  M_科目金額.事業区分 = " & BusinessType.ToString)
            sqlJoken.AppendLine("  AND M_科目金額.固定コード  = " & 990100)
            Dim acmst As New ADODB.Recordset
            ' A keyset cursor with pessimistic locking makes the row updatable. If more than one
            ' row matches, only the first is written.
            acmst.Open(sqlJoken.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)

            Try
                ' If no 990100 row exists, nothing is inserted and the method moves on to 990200.
                If acmst.EOF = True Then
                    '該当データ無し(何もしない)
                Else
                    ' Filter replaces any earlier filter, so the same grouped recordset serves
                    ' both target codes. EOF after filtering means no account rolls up into this
                    ' code, and the target row keeps its old values.
                    dt.Filter = "集計先コード = " & 990100
                    If dt.EOF = False Then
                        acmst.Fields("残高").value = dt.Fields("残高の合計").value
                        acmst.Fields("期首残高").value = dt.Fields("期首残高の合計").value
                        acmst.Fields("前年度残高").value = dt.Fields("前年度残高の合計").value
                        ' The current-year 内部取引 columns receive the previous-year sums, the same
                        ' values that are written to the 前年度内部取引 columns just after.
                        acmst.Fields("内部取引_99").value = dt.Fields("前年度内部取引_99の合計").value
                        acmst.Fields("内部取引_98").value = dt.Fields("前年度内部取引_98の合計").value
                        acmst.Fields("内部取引_97").value = dt.Fields("前年度内部取引_97の合計").value
                        acmst.Fields("内部取引_91").value = dt.Fields("前年度内部取引_91の合計").value
                        acmst.Fields("前年度内部取引_99").value = dt.Fields("前年度内部取引_99の合計").value
                        acmst.Fields("前年度内部取引_98").value = dt.Fields("前年度内部取引_98の合計").value
                        acmst.Fields("前年度内部取引_97").value = dt.Fields("前年度内部取引_97の合計").value
                        acmst.Fields("前年度内部取引_91").value = dt.Fields("前年度内部取引_91の合計").value
                        ' Update commits the row; the Finally below closes it whether or not
                        ' Update throws.
                        acmst.Update()
                    End If
                End If

            Finally
                acmst.Close()
            End Try


            '正味財産増減計算書
            sqlJoken = New System.Text.StringBuilder

            sqlJoken.AppendLine("SELECT")
            sqlJoken.AppendLine(" *")
            sqlJoken.AppendLine("FROM")
            sqlJoken.AppendLine("  M_科目金額")
            sqlJoken.AppendLine("WHERE")
            sqlJoken.AppendLine("  M_科目金額.事業区分 = " & BusinessType.ToString)
            sqlJoken.AppendLine("  AND M_科目金額.固定コード  = " & 990200)
            acmst = New ADODB.Recordset
            acmst.Open(sqlJoken.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)

            Try
                If acmst.EOF = True Then
                    '該当データ無し(何もしない)
                Else
                    ' Same steps as for 990100, applied to 990200; the filter set here overrides
                    ' the 990100 filter.
                    dt.Filter = "集計先コード = " & 990200
                    If dt.EOF = False Then
                        acmst.Fields("残高").value = dt.Fields("残高の合計").value
                        acmst.Fields("期首残高").value = dt.Fields("期首残高の合計").value
                        acmst.Fields("前年度残高").value = dt.Fields("前年度残高の合計").value
                        acmst.Fields("内部取引_99").value = dt.Fields("前年度内部取引_99の合計").value
                        acmst.Fields("内部取引_98").value = dt.Fields("前年度内部取引_98の合計").value
                        acmst.Fields("内部取引_97").value = dt.Fields("前年度内部取引_97の合計").value
                        acmst.Fields("内部取引_91").value = dt.Fields("前年度内部取引_91の合計").value
                        acmst.Fields("前年度内部取引_99").value = dt.Fields("前年度内部取引_99の合計").value
                        acmst.Fields("前年度内部取引_98").value = dt.Fields("前年度内部取引_98の合計").value
                        acmst.Fields("前年度内部取引_97").value = dt.Fields("前年度内部取引_97の合計").value
                        acmst.Fields("前年度内部取引_91").value = dt.Fields("前年度内部取引_91の合計").value
                        acmst.Update()
                    End If
                End If
            Finally
                acmst.Close()
            End Try
        Finally
            ' dt was opened before the outer Try, so a failed Open leaves nothing to close here.
            dt.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Follows the same pattern as TotalSum, but the sums come from the T_集計 debit and credit
    ''' totals and 内部取引 columns. The targets are the T_集計 rows with fixed codes 990100 and 990200,
    ''' and only these six columns are overwritten.
    ''' </summary>
    Private Sub TotalMonthSum()

        ''
        ''Continuedを加算するための資金収支計算書閉鎖コードを取得 20100319
        ''
        Dim sqlJoken As New System.Text.StringBuilder

        sqlJoken.AppendLine("SELECT")
        sqlJoken.AppendLine("  M_科目.事業区分,")
        sqlJoken.AppendLine("  M_科目.集計先コード,")
        ' T_集計 rows are grouped by the 集計先コード of their M_科目 account. Example: debits of 40 and 60
        ' on two accounts that target 990200 give 借方累計の合計 100.
        sqlJoken.AppendLine("  SUM(T_集計.借方計) AS 借方累計の合計,")
        sqlJoken.AppendLine("  SUM(T_集計.貸方計) AS 貸方累計の合計,")
        sqlJoken.AppendLine("  SUM(T_集計.内部取引_99) AS 内部取引_99の合計,")
        sqlJoken.AppendLine("  SUM(T_集計.内部取引_98) AS 内部取引_98の合計,")
        sqlJoken.AppendLine("  SUM(T_集計.内部取引_97) AS 内部取引_97の合計,")
        sqlJoken.AppendLine("  SUM(T_集計.内部取引_91) AS 内部取引_91の合計")
        sqlJoken.AppendLine("FROM")
        sqlJoken.AppendLine("  M_科目 INNER JOIN T_集計 ON (M_科目.事業区分 = T_集計.事業区分) AND (M_科目.固定コード = T_集計.固定コード)")
        sqlJoken.AppendLine("WHERE")
        sqlJoken.AppendLine("  M_科目.事業区分 = " & BusinessType.ToString)
        sqlJoken.AppendLine("GROUP BY")
        sqlJoken.AppendLine("  M_科目.事業区分,")
        sqlJoken.AppendLine("  M_科目.集計先コード")

        Dim dt As New ADODB.Recordset
        dt.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        dt.Open(sqlJoken.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        dt.Fields("集計先コード").Properties("Optimize").value = True

        Try

            '資金収支計算書
            sqlJoken = New System.Text.StringBuilder
            sqlJoken.AppendLine("SELECT")
            sqlJoken.AppendLine(" *")
            sqlJoken.AppendLine("FROM")
            sqlJoken.AppendLine("  T_集計")
            sqlJoken.AppendLine("WHERE")
            sqlJoken.AppendLine("  T_集計.事業区分 = " & BusinessType.ToString)
            sqlJoken.AppendLine("  AND T_集計.固定コード  = " & 990100)
            Dim tmst As New ADODB.Recordset
            tmst.Open(sqlJoken.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)

            Try
                If tmst.EOF = True Then
                    '該当データ無し(何もしない)
                Else
                    ' If no group matches, the T_集計 row is left untouched.
                    dt.Filter = "集計先コード = " & 990100
                    If dt.EOF = False Then
                        tmst.Fields("借方計").value = dt.Fields("借方累計の合計").value
                        tmst.Fields("貸方計").value = dt.Fields("貸方累計の合計").value
                        tmst.Fields("内部取引_99").value = dt.Fields("内部取引_99の合計").value
                        tmst.Fields("内部取引_98").value = dt.Fields("内部取引_98の合計").value
                        tmst.Fields("内部取引_97").value = dt.Fields("内部取引_97の合計").value
                        tmst.Fields("内部取引_91").value = dt.Fields("内部取引_91の合計").value
                        tmst.Update()
                    End If
                End If

            Finally
                tmst.Close()
            End Try


            '正味財産増減計算書
            sqlJoken = New System.Text.StringBuilder

            sqlJoken.AppendLine("SELECT")
            sqlJoken.AppendLine(" *")
            sqlJoken.AppendLine("FROM")
            sqlJoken.AppendLine("  T_集計")
            sqlJoken.AppendLine("WHERE")
            sqlJoken.AppendLine("  T_集計.事業区分 = " & BusinessType.ToString)
            sqlJoken.AppendLine("  AND T_集計.固定コード  = " & 990200)
            tmst = New ADODB.Recordset
            tmst.Open(sqlJoken.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)

            Try
                If tmst.EOF = True Then
                    '該当データ無し(何もしない)
                Else
                    dt.Filter = "集計先コード = " & 990200
                    If dt.EOF = False Then
                        tmst.Fields("借方計").value = dt.Fields("借方累計の合計").value
                        tmst.Fields("貸方計").value = dt.Fields("貸方累計の合計").value
                        tmst.Fields("内部取引_99").value = dt.Fields("内部取引_99の合計").value
                        tmst.Fields("内部取引_98").value = dt.Fields("内部取引_98の合計").value
                        tmst.Fields("内部取引_97").value = dt.Fields("内部取引_97の合計").value
                        tmst.Fields("内部取引_91").value = dt.Fields("内部取引_91の合計").value
                        tmst.Update()
                    End If
                End If
            Finally
                tmst.Close()
            End Try
        Finally
            dt.Close()
        End Try

    End Sub

    '2017/03/09開発No.22 臨時 相手科目を振込済みとする
    Private Sub SetAiteKamokuFurikomiZumi(ByRef Mibarai() As stMibarai)

        Dim MoicIndex As Integer 'ループする時の用

        ' Flags as transferred the M_元帳 rows of this business type whose IDs are in the array,
        ' using one UPDATE. An empty array exits at the UBound check. A Nothing array makes UBound
        ' throw, and the Catch swallows that, so the caller gets no sign of failure.
        Try
            '該当ないならば何もしない
            If UBound(Mibarai) < 0 Then Exit Sub

            '配列の0要素の元帳ID=0ならば数値じゃないか調べる。数値じゃなければ、未払金がない
            If IsNumeric(Mibarai(0).MotochoID) = False Then Exit Sub

            Dim MotochoBuilder As New System.Text.StringBuilder
            MotochoBuilder.AppendLine("UPDATE M_元帳 SET")
            MotochoBuilder.AppendLine(" 振込済み = True")
            MotochoBuilder.AppendLine("WHERE")
            MotochoBuilder.AppendLine(" 事業区分 = " & BusinessType)
            ' Element 0 opens the parenthesised list and later elements add OR terms. Example: IDs
            ' 5 and 8 give WHERE 事業区分 = n AND ( ID = 5 OR ID = 8 ). The parentheses keep the OR
            ' terms inside the business-type condition.
            For MoicIndex = LBound(Mibarai) To UBound(Mibarai)
                If MoicIndex > 0 Then
                    MotochoBuilder.AppendLine(" OR ID = " & Mibarai(MoicIndex).MotochoID)
                Else
                    MotochoBuilder.AppendLine(" AND (")
                    MotochoBuilder.AppendLine(" ID = " & Mibarai(MoicIndex).MotochoID)
                End If
            Next
            MotochoBuilder.AppendLine(" )")
            ' The statement runs directly on the connection; no recordset is opened.
            DB.Execute(MotochoBuilder.ToString)

        Catch ex As Exception
            'エラーが発生しても握りつぶす
        End Try

    End Sub

    '2017/03/09開発No.22 臨時 相手科目を振込済み処理
    Private Sub DelAiteKamokuFurikomiZumi(ByRef Mibarai() As stMibarai, ByRef AmariMibarai() As stMibarai, ByRef MibaraiPrice As Decimal)

        Dim Sum As Decimal              '合計金額
        Dim MoicMotochoIDSuu As Integer 'MotochoIDの配列の数
        Dim MoicIndex As Integer        'ループする時の用
        Dim tmpMoicIndex As Integer     'ループする時の用

        ' -1 means that no split point has been found.
        MoicMotochoIDSuu = -1 '初期化

        Sum = 0
        Try

            '該当ないならば何もしない
            If UBound(Mibarai) < 0 Then Exit Sub

            '配列の0要素の元帳ID=0ならば数値じゃないか調べる。数値じゃなければ、未払金がない
            If IsNumeric(Mibarai(0).MotochoID) = False Then Exit Sub

            '未払計上で追加された仕訳の額しか取得していないので、古い順に未払金消込
            For MoicIndex = UBound(Mibarai) To LBound(Mibarai) Step -1
                ' Walks from the last element toward index 0, adding amounts until the running sum
                ' reaches MibaraiPrice. Example: amounts 100, 200, 300 with a price of 450: index
                ' 2 gives 300 and index 1 gives 500, so the split index is 1.
                Sum = Sum + Mibarai(MoicIndex).Kingaku
                '未払金消込で何番目で金額オーバーになのか取得
                If Sum >= MibaraiPrice Then
                    MoicMotochoIDSuu = MoicIndex
                    Exit For
                End If
            Next

            ' The split index stays -1 when the total of all amounts is below MibaraiPrice.
            If MoicMotochoIDSuu >= 0 Then

                'あまり分を配列にセット
                ReDim AmariMibarai(UBound(Mibarai) - MoicMotochoIDSuu)
                ' AmariMibarai was just resized to hold the elements from the split index to the
                ' end, so in the example it receives 200 and 300. MoicIndex ends as that count and
                ' is used below to rebuild Mibarai.
                MoicIndex = 0
                For tmpMoicIndex = MoicMotochoIDSuu To UBound(Mibarai)
                    AmariMibarai(MoicIndex) = Mibarai(tmpMoicIndex)
                    MoicIndex = MoicIndex + 1
                Next

                '今回消込となる配列の要素数セット
                ReDim Preserve Mibarai(MoicMotochoIDSuu - 1)

                '相手科目の振込済み処理へ
                SetAiteKamokuFurikomiZumi(Mibarai)
                ' Before this line, Mibarai was cut down to the elements before the split index
                ' (the 100 in the example) and passed to SetAiteKamokuFurikomiZumi. With a split
                ' index of 0 the cut leaves an empty array, and no UPDATE runs. Erase then drops
                ' the array so it can be rebuilt.
                Erase Mibarai

                'あまり分があれば配列にセット。なければ配列削除
                If MoicIndex > 0 Then
                    ' Mibarai is refilled from AmariMibarai, so on return it holds the elements
                    ' from the split index on (200 and 300 in the example). MibaraiPrice itself is
                    ' left unchanged.
                    ReDim Mibarai(MoicIndex - 1)
                    MoicIndex = 0
                    For tmpMoicIndex = LBound(AmariMibarai) To UBound(AmariMibarai)
                        Mibarai(MoicIndex) = AmariMibarai(tmpMoicIndex)
                        MoicIndex = MoicIndex + 1
                    Next
                End If

            Else

                ' A split index of -1 (never reached) comes here and empties Mibarai without
                ' marking any row.
                Erase Mibarai

            End If


        Catch ex As Exception
            'エラーが発生しても握りつぶす
        End Try

    End Sub


End Module
