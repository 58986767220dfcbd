' Recalculates the 振込済み flag on M_元帳 rows for one business type (BusinessType), working through a
' group of accounts selected by 集計先コード. MibaraiHandle calls GetSonotaMibaraiCode first, because
' that code widens the account group and is always added to the list of accounts to process. For
' each account it then walks the ledger rows in date order, keeping a running balance that starts
' at the account's 期首残高 read through SetZan. At the end of each date the balance decides whether
' earlier unpaid rows are marked paid or the current row is flagged and collected. The remaining
' helpers merge entries by credit code, read a current-month balance, and total seven fixed codes
' into the module fields JikiNozoku_TOTAL_L and JikiNozoku_TOTAL_R.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Text
Imports System.Math

Partial Module ModuleReCalculation

    ''' <summary>
    ''' Looks up the account code registered in S_科目登録 under Code 2 for the current business type,
    ''' and returns it only if M_科目 has that account for the same business type.
    ''' </summary>
    Private Function GetSonotaMibaraiCode() As Integer
        Dim Rtn As Integer
        Dim RS As ADODB.Recordset
        Dim SQL As New StringBuilder

        ' Returned unchanged when the query finds no row.
        Rtn = 90899
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  M_科目.固定コード")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  S_科目登録 LEFT JOIN M_科目 ON S_科目登録.固定コード = M_科目.固定コード")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  S_科目登録.Code = " & 2)
        SQL.AppendLine("  AND M_科目.事業区分 = " & BusinessType.ToString)

        RS = New ADODB.Recordset
        RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Try
            If RS.EOF = False Then
                ' Only the first matching row is read; any further rows are ignored.
                Rtn = RS.Fields("固定コード").Value
            End If
        Finally
            RS.Close()
        End Try

        Return Rtn

    End Function
    ''' <summary>
    ''' Drives the recalculation and reports progress through P_Bar and lblMsg. It reads and writes
    ''' M_元帳 through the shared DB connection and does nothing past the account list when no ledger
    ''' credits hit the account group.
    ''' </summary>
    Public Sub MibaraiHandle(ByRef P_Bar As System.Windows.Forms.ProgressBar, ByRef lblMsg As System.Windows.Forms.Label)
        Dim RS As ADODB.Recordset = Nothing
        Dim RSMibarai As ADODB.Recordset
        Dim SQL As StringBuilder
        Dim i As Integer
        Dim b As Boolean
        Dim stMibarai_work As stMibarai
        Dim ArrMibarai() As stMibarai
        Dim ArrMibaraiMibaraiHistory() As stMibarai
        Dim dtDate As Date
        Dim MibaraiCount As Integer
        Dim stMibaraiMibarai_work As stMibaraiMibarai
        Dim AddKamoku As Boolean
        Dim ListMibaraiCode As New ArrayList
        Dim SonotaMibaraiCode As Integer
        Dim AddSonotaMibarai As Boolean
        Dim WK_ZanL As Decimal
        Dim WK_ZanR As Decimal
        Dim ListMibaraiMibarai As System.Collections.ArrayList

        ' Must run before the queries below, because its result both extends the 集計先コード filter and
        ' is forced into ListMibaraiCode.
        SonotaMibaraiCode = GetSonotaMibaraiCode()

        lblMsg.Text = "未払い処理中．．．"
        ' Lets the label repaint before the long database work blocks the UI thread.
        System.Windows.Forms.Application.DoEvents()
        AddKamoku = False

        '取引のある未払科目コードを求める
        SQL = New StringBuilder
        ' Collects the distinct credit-side account codes in M_元帳 whose account rolls up to 90200
        ' or to SonotaMibaraiCode, sorted ascending.
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  M_元帳.貸方科目")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_元帳 LEFT JOIN M_科目 ON (M_元帳.貸方科目 = M_科目.固定コード) AND (M_元帳.事業区分 = M_科目.事業区分)")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  M_科目.事業区分 = " & BusinessType.ToString)
        SQL.AppendLine("  AND (")
        SQL.AppendLine("  M_科目.集計先コード = " & 90200)
        ' With a code of zero or below, only the 90200 group is searched.
        If SonotaMibaraiCode > 0 Then
            SQL.AppendLine("  OR M_科目.集計先コード = " & SonotaMibaraiCode.ToString)
        End If
        SQL.AppendLine("  )")
        SQL.AppendLine("GROUP BY")
        SQL.AppendLine("  M_元帳.貸方科目")
        SQL.AppendLine("ORDER BY")
        SQL.AppendLine("  M_元帳.貸方科目")

        RS = New ADODB.Recordset
        RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        AddSonotaMibarai = False
        Try
            If RS.EOF = False Then
                Do Until RS.EOF
                    ' Records whether the looked-up code already appears among the credited
                    ' accounts, so that it is not added twice.
                    If CInt(RS.Fields("貸方科目").Value) = SonotaMibaraiCode Then AddSonotaMibarai = True
                    ListMibaraiCode.Add(CInt(RS.Fields("貸方科目").Value))
                    RS.MoveNext()
                Loop

                ' Set only when at least one credited account exists. Without it the loop below is
                ' skipped, even though SonotaMibaraiCode is inserted into the list.
                AddKamoku = True
            End If
        Finally
            RS.Close()
        End Try

        If AddSonotaMibarai = False Then
            ' Placed at index 0, so it is processed first. For example, credited codes {5, 8} with
            ' a looked-up code of 3 give the order 3, 5, 8.
            ListMibaraiCode.Insert(0, SonotaMibaraiCode)
        End If

        P_Bar.Value = 0
        P_Bar.Minimum = 0
        ' The extra step keeps Maximum above zero when the list is short. The bar is filled to
        ' Maximum at the end regardless.
        P_Bar.Maximum = ListMibaraiCode.Count + 1

        If AddKamoku = True Then
            '各相手先科目入力科目のその時点での繰越を元帳の最初の残高とする

            SQL = New StringBuilder
            ' Opening balances for every account in the group. This recordset is filtered
            ' repeatedly by SetZan, once per account code.
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  M_科目.集計先コード,")
            SQL.AppendLine("  M_科目.事業区分,")
            SQL.AppendLine("  M_科目.固定コード,")
            SQL.AppendLine("  M_科目金額.期首残高")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_科目 LEFT JOIN M_科目金額 ON (M_科目.事業区分 = M_科目金額.事業区分) AND (M_科目.固定コード = M_科目金額.固定コード)")
            SQL.AppendLine("WHERE")

            SQL.AppendLine("  (")
            SQL.AppendLine("  M_科目.集計先コード = " & 90200)
            If SonotaMibaraiCode > 0 Then
                SQL.AppendLine("  OR M_科目.集計先コード = " & SonotaMibaraiCode.ToString)
            End If
            SQL.AppendLine("  )")

            SQL.AppendLine("  AND M_科目.事業区分 = " & BusinessType.ToString)

            RS = New ADODB.Recordset
            ' A client-side cursor is needed here for Filter and for the Optimize index set on the
            ' next line.
            RS.CursorLocation = CursorLocationEnum.adUseClient
            RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            ' Builds a local index on 固定コード so that the per-account Filter in SetZan does not scan
            ' every row.
            RS.Fields("固定コード").Properties("Optimize").Value = True
            Try
                For i = 0 To ListMibaraiCode.Count - 1
                    SQL = New StringBuilder
                    ' Ledger rows where the current account appears on either side, together with
                    ' the 集計先コード of both sides.
                    SQL.AppendLine("SELECT")
                    SQL.AppendLine("  M_元帳.*,")
                    SQL.AppendLine("  M_借方科目.集計先コード AS 借方集計先,")
                    SQL.AppendLine("  M_貸方科目.集計先コード AS 貸方集計先")
                    SQL.AppendLine("FROM")
                    SQL.AppendLine("  ((M_元帳")
                    SQL.AppendLine("  LEFT JOIN M_科目 AS M_借方科目 ON M_元帳.借方科目 = M_借方科目.固定コード)")
                    SQL.AppendLine("  LEFT JOIN M_科目 AS M_貸方科目 ON M_元帳.貸方科目 = M_貸方科目.固定コード)")
                    SQL.AppendLine("WHERE")
                    SQL.AppendLine("  M_元帳.事業区分 = " & BusinessType.ToString)
                    SQL.AppendLine("  AND (M_元帳.借方科目 = " & CInt(ListMibaraiCode(i)).ToString & " OR M_元帳.貸方科目 = " & CInt(ListMibaraiCode(i)).ToString & ")")
                    ' These WHERE conditions on the joined tables drop any row whose debit or
                    ' credit account is missing from M_科目 for this business type.
                    SQL.AppendLine("  AND M_借方科目.事業区分 = " & BusinessType.ToString)
                    SQL.AppendLine("  AND M_貸方科目.事業区分 = " & BusinessType.ToString)

                    SQL.AppendLine("ORDER BY")
                    ' This order makes the running balance and the end-of-date look-ahead below
                    ' follow voucher date, then voucher number, then ID.
                    SQL.AppendLine("  M_元帳.伝票日付,")
                    SQL.AppendLine("  M_元帳.伝票番号,")
                    SQL.AppendLine("  M_元帳.ID")

                    RSMibarai = New ADODB.Recordset
                    ' A keyset cursor with pessimistic locking lets the loop step back with
                    ' MovePrevious and write 振込済み through Update.
                    RSMibarai.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
                    Try
                        If RSMibarai.EOF = False Then

                            'その日の期首残高を設定
                            WK_ZanL = SetZan(RS, ListMibaraiCode(i))
                            WK_ZanR = SetZan(RS, ListMibaraiCode(i))

                            dtDate = RSMibarai.Fields("伝票日付").Value

                            ' Per-account state is cleared so that rows collected for one account
                            ' never carry over to the next.
                            MibaraiCount = 0
                            Erase ArrMibarai
                            Erase ArrMibaraiMibaraiHistory
                            ListMibaraiMibarai = New System.Collections.ArrayList
                            Do
                                b = False

                                ' Because this is tested first, a row with the account on both
                                ' sides is handled as a debit only.
                                If RSMibarai.Fields("借方科目").Value = ListMibaraiCode(i) Then

                                    ' Debits lower the balance and credits raise it. For example,
                                    ' an opening balance of 0, a credit of 30 and then a debit of
                                    ' 30 gives 30 and then 0.
                                    WK_ZanL = WK_ZanL - RSMibarai.Fields("借方金額").Value

                                    stMibarai_work.MotochoID = RSMibarai.Fields("ID").Value
                                    stMibarai_work.Kingaku = RSMibarai.Fields("借方金額").Value

                                    ' Collects debits whose debit and credit accounts both roll up to
                                    ' KAMOKU_FUSAI_MIBARAI.
                                    If CInt(RSMibarai.Fields("借方集計先").Value) = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_MIBARAI AndAlso RSMibarai.Fields("貸方集計先").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_MIBARAI Then
                                        stMibaraiMibarai_work.MotochouNo = RSMibarai.Fields("ID").Value
                                        stMibaraiMibarai_work.DenpyoDate = RSMibarai.Fields("伝票日付").Value
                                        stMibaraiMibarai_work.KarikataCode = RSMibarai.Fields("借方科目").Value
                                        stMibaraiMibarai_work.KashikataCode = RSMibarai.Fields("貸方科目").Value
                                        stMibaraiMibarai_work.Kingaku = RSMibarai.Fields("貸方金額").Value
                                        ListMibaraiMibarai.Add(stMibaraiMibarai_work)
                                    End If

                                ElseIf RSMibarai.Fields("貸方科目").Value = ListMibaraiCode(i) Then   '貸方
                                    WK_ZanL = WK_ZanL + RSMibarai.Fields("貸方金額").Value

                                    stMibarai_work.MotochoID = RSMibarai.Fields("ID").Value
                                    stMibarai_work.Kingaku = RSMibarai.Fields("貸方金額").Value
                                End If
                                dtDate = RSMibarai.Fields("伝票日付").Value
                                ' Peeks at the next row to set b, which is True only when the
                                ' current row is the last one of its date or of the whole set;
                                ' MovePrevious then returns to the current row. For dates 1, 1, 2,
                                ' b comes out False, True, True.
                                If RSMibarai.EOF = False Then
                                    RSMibarai.MoveNext()
                                    If RSMibarai.EOF = False Then
                                        If dtDate <> RSMibarai.Fields("伝票日付").Value Then
                                            b = True
                                        End If

                                    Else
                                        b = True
                                    End If
                                    RSMibarai.MovePrevious()
                                Else
                                    b = True
                                End If
                                If b = True Then
                                    ' At the end of a date with a balance of zero or less, the
                                    ' account's earlier rows are marked paid.
                                    If WK_ZanL <= 0 Then
                                        '支払い
                                        Dim TestSQL As New StringBuilder
                                        ' Any unpaid row of this account with an ID at or below
                                        ' the current one and a voucher date not after the
                                        ' current one is marked. Rows already
                                        ' marked paid are left alone.
                                        TestSQL.AppendLine("UPDATE M_元帳 SET 振込済み = True" & " WHERE 事業区分 = " & BusinessType.ToString & " AND 振込済み = False" & " AND (貸方科目 = " & ListMibaraiCode(i) & " OR 借方科目 = " & ListMibaraiCode(i) & ")" & " AND ID <= " & RSMibarai.Fields("ID").Value & " AND 伝票日付 <= @伝票日付")
                                        Dim TestCmd As New ADODB.Command
                                        TestCmd.ActiveConnection = DB
                                        TestCmd.CommandText = TestSQL.ToString
                                        ' The voucher date is bound as a parameter rather than
                                        ' concatenated into the SQL text.
                                        TestCmd.Parameters("@伝票日付").Value = RSMibarai.Fields("伝票日付").Value
                                        TestCmd.Execute()
                                        ' Rows collected so far are discarded, since the UPDATE
                                        ' has settled them.
                                        MibaraiCount = 0
                                        Erase ArrMibarai
                                    Else
                                        ' The balance is still positive at the end of the date,
                                        ' and the last row of that date is a debit. The collected
                                        ' rows, the history array and the balance go to
                                        ' DelAiteKamokuFurikomiZumi.
                                        If RSMibarai.Fields("借方科目").Value = ListMibaraiCode(i) Then
                                            '借方
                                            Call DelAiteKamokuFurikomiZumi(ArrMibarai, ArrMibaraiMibaraiHistory, WK_ZanL)
                                        Else
                                            ' The date's last row is a credit, so it is written
                                            ' back as unpaid and appended to ArrMibarai with its
                                            ' ID and amount.
                                            RSMibarai.Fields("振込済み").Value = False
                                            Call RSMibarai.Update()
                                            ReDim Preserve ArrMibarai(MibaraiCount)
                                            ArrMibarai(MibaraiCount) = stMibarai_work
                                            MibaraiCount = MibaraiCount + 1
                                        End If
                                    End If
                                End If
                                ' Advances past the row that was just handled; the look-ahead
                                ' above has already returned the cursor to it.
                                RSMibarai.MoveNext()
                            Loop Until RSMibarai.EOF = True
                            System.Windows.Forms.Application.DoEvents()
                        End If
                    Finally
                        RSMibarai.Close()
                    End Try
                    ' Capped, so the bar never exceeds Maximum.
                    If P_Bar.Value < P_Bar.Maximum Then
                        P_Bar.Value = P_Bar.Value + 1
                    End If

                Next i
            Finally
                RS.Close()
            End Try
            ' Forces the bar to full after the last account.
            P_Bar.Value = P_Bar.Maximum
        End If

    End Sub
    ''' <summary>
    ''' Reads 式当月残 from Q_集計金額_当 for the entry's credit account in the current business type, joined
    ''' to M_科目 and M_振込先. Returns True and the balance through TougetsuZandaka when a nonzero value
    ''' exists.
    ''' </summary>
    Private Function CheckAitesakiZan(ByVal AiteCode As stMibaraiMibarai, ByRef TougetsuZandaka As Integer) As Boolean
        Dim RS As ADODB.Recordset
        Dim SQL As New StringBuilder

        SQL.AppendLine("SELECT")
        SQL.AppendLine("  Q_集計金額_当.式当月残 AS 当月残高")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  (Q_集計金額_当 LEFT JOIN M_科目 ON (Q_集計金額_当.事業区分 = M_科目.事業区分) AND (Q_集計金額_当.固定コード = M_科目.固定コード))")
        SQL.AppendLine("  LEFT JOIN M_振込先 ON (Q_集計金額_当.事業区分 = M_振込先.事業区分) AND (Q_集計金額_当.固定コード = M_振込先.未払科目コード)")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  Q_集計金額_当.固定コード = " & AiteCode.KashikataCode.ToString)
        SQL.AppendLine("  AND Q_集計金額_当.事業区分 = " & BusinessType.ToString)
        ' Zero balances are excluded, so a False result covers both a missing account and a zero
        ' balance.
        SQL.AppendLine("  AND Q_集計金額_当.式当月残 <> 0")

        RS = New ADODB.Recordset
        RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Try
            If RS.EOF = False Then
                TougetsuZandaka = RS.Fields("当月残高").Value
                Return True
            End If
        Finally
            RS.Close()
        End Try
        ' When no row is found, TougetsuZandaka is reset to 0 so the caller never sees a stale
        ' value.
        TougetsuZandaka = 0
        Return False
    End Function
    ''' <summary>
    ''' Merges entries that share a KashikataCode by summing their Kingaku. Each group keeps the
    ''' other fields of its first entry, and groups stay in order of first appearance. For example,
    ''' (5,100), (7,20), (5,30) becomes (5,130), (7,20).
    ''' </summary>
    Private Function ListMibaraiUnique(ByVal ListMibaraiMibarai As System.Collections.ArrayList) As System.Collections.ArrayList
        Dim i As Integer
        Dim ListSrc As New System.Collections.ArrayList
        Dim stMibaraiMibaraiWORK As stMibaraiMibarai
        Dim idx As Integer
        Dim stMibaraiMibaraiTarget As stMibaraiMibarai

        For i = 0 To ListMibaraiMibarai.Count - 1
            stMibaraiMibaraiWORK = ListMibaraiMibarai.Item(i)
            idx = GetMibaraiMibaraiIndex(ListSrc, stMibaraiMibaraiWORK)
            If idx < 0 Then
                ListSrc.Add(stMibaraiMibaraiWORK)
            Else
                stMibaraiMibaraiTarget = ListSrc.Item(idx)
                stMibaraiMibaraiTarget.Kingaku = stMibaraiMibaraiTarget.Kingaku + stMibaraiMibaraiWORK.Kingaku
                ' Stores the summed entry back at idx so that the list holds the new total.
                ListSrc.Item(idx) = stMibaraiMibaraiTarget
            End If
        Next i
        Return ListSrc
    End Function
    ''' <summary>
    ''' Linear search by KashikataCode that returns the first matching index, or -1 when there is
    ''' none. This makes ListMibaraiUnique quadratic in the list length.
    ''' </summary>
    Private Function GetMibaraiMibaraiIndex(ByVal ListMibaraiMibarai As System.Collections.ArrayList, ByVal MibaraiMibarai As stMibaraiMibarai) As Integer
        Dim i As Integer
        Dim Rtn As Integer = -1
        Dim stMibaraiMibarai_work As stMibaraiMibarai
        For i = 0 To ListMibaraiMibarai.Count - 1
            stMibaraiMibarai_work = ListMibaraiMibarai.Item(i)
            If stMibaraiMibarai_work.KashikataCode = MibaraiMibarai.KashikataCode Then
                Rtn = i
                Exit For
            End If
        Next i

        Return Rtn

    End Function
    ''' <summary>
    ''' Returns 期首残高 for TargetCode from the opening-balance recordset, or 0 when the code has no
    ''' row or the value is DBNull.
    ''' </summary>
    Private Function SetZan(ByRef RS As ADODB.Recordset, ByRef TargetCode As Integer) As Decimal
        Dim Rtn As Decimal = 0

        ' The filter stays on RS after the call returns; the next call replaces it.
        RS.Filter = "固定コード=" & TargetCode

        If RS.EOF = False Then
            Rtn = If(IsDBNull(RS.Fields("期首残高").Value), 0, CDec(RS.Fields("期首残高").Value))
        End If

        Return Rtn
    End Function


    ''' <summary>
    ''' Sums 式借方計 and 式貸方計 of seven fixed account codes from Q_集計金額_当 for the current business type
    ''' into JikiNozoku_TOTAL_L and JikiNozoku_TOTAL_R.
    ''' </summary>
    Private Sub SetJikiNozoku_TOTAL()
        Dim Irekae(7) As Decimal
        Dim Kariire(7) As Decimal
        Dim RS As ADODB.Recordset
        Dim SQL As System.Text.StringBuilder
        SQL = New System.Text.StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  Q_集計金額_当")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  事業区分 = " & BusinessType.ToString)

        RS = New ADODB.Recordset
        RS.CursorLocation = CursorLocationEnum.adUseClient
        RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        RS.Fields("固定コード").Properties("Optimize").Value = True
        Try
            ' Each block filters to one code, and a code with no row leaves both of its slots at
            ' 0.
            RS.Filter = "固定コード = " & 980501
            If RS.EOF = False Then
                Irekae(1) = RS.Fields("式借方計").Value
                Kariire(1) = RS.Fields("式貸方計").Value
            End If

            RS.Filter = "固定コード = " & 980502
            If RS.EOF = False Then
                Irekae(2) = RS.Fields("式借方計").Value
                Kariire(2) = RS.Fields("式貸方計").Value
            End If

            RS.Filter = "固定コード = " & 980601
            If RS.EOF = False Then
                Irekae(3) = RS.Fields("式借方計").Value
                Kariire(3) = RS.Fields("式貸方計").Value
            End If

            RS.Filter = "固定コード = " & 980602
            If RS.EOF = False Then
                Irekae(4) = RS.Fields("式借方計").Value
                Kariire(4) = RS.Fields("式貸方計").Value
            End If

            RS.Filter = "固定コード = " & 980801
            If RS.EOF = False Then
                Irekae(5) = RS.Fields("式借方計").Value
                Kariire(5) = RS.Fields("式貸方計").Value
            End If

            RS.Filter = "固定コード = " & 980802
            If RS.EOF = False Then
                Irekae(6) = RS.Fields("式借方計").Value
                Kariire(6) = RS.Fields("式貸方計").Value
            End If

            RS.Filter = "固定コード = " & 980900
            If RS.EOF = False Then
                Irekae(7) = RS.Fields("式借方計").Value
                Kariire(7) = RS.Fields("式貸方計").Value
            End If
        Finally
            RS.Close()
        End Try
        ' Slots 1 to 7 hold the debit and credit totals in the same code order, and both fields
        ' are overwritten on every call.
        JikiNozoku_TOTAL_L = Irekae(1) + Irekae(2) + Irekae(3) + Irekae(4) + Irekae(5) + Irekae(6) + Irekae(7)
        JikiNozoku_TOTAL_R = Kariire(1) + Kariire(2) + Kariire(3) + Kariire(4) + Kariire(5) + Kariire(6) + Kariire(7)
    End Sub
    ''' <summary>
    ''' Passes the year, month and business type on to SetZandaka, together with the module's
    ''' progress bar MyP_Bar.
    ''' </summary>
    Private Sub MonthHandl(ByRef TargetYear As Integer, ByRef TargetMonth As Integer, ByVal JigyouKubun As Integer)
        Call SetZandaka(TargetYear, TargetMonth, JigyouKubun, MyP_Bar)

    End Sub

End Module
