' Runs a monthly closing for one division. For each account in M_科目, it reads the month's debit
' and credit totals and tax-category sums from Q_現在残高 joined with T_集計. It adds them into that
' account's running row in M_科目金額, creating the row when none exists, and appends one H_残高 history
' row per account. The four ADO recordsets share the DB connection and are closed in the Finally
' block, whether the loop ends normally or by an exception. T_集計 rows for the division are deleted
' only after the loop finishes without an exception. Field values come back as Object and are
' compared and added late bound, which relies on Option Strict Off.
Option Strict Off
Option Explicit On

Imports System.Text

Partial Module ModuleZandaka
    ''' <summary>
    ''' Closes one month for every account of division KeiriKubun. It appends one H_残高 row per
    ''' account for TargetYear and TargetMonth, rolls the month's totals and tax-category sums into
    ''' M_科目金額, then clears that division's T_集計 rows. TargetProBar, when given, is set before the
    ''' loop and after each account.
    ''' </summary>
    Public Sub SetZandaka(ByVal TargetYear As Integer, ByVal TargetMonth As Integer, ByVal KeiriKubun As Integer, Optional ByRef TargetProBar As System.Windows.Forms.ProgressBar = Nothing)


        ' Account master rows for the division; the loop walks these, one H_残高 row per row here.
        Dim R_KamokuRec As ADODB.Recordset
        ' Running totals per account in M_科目金額; each visited account either gets its row edited or
        ' gets a new row added.
        Dim R_ZandakaRec As ADODB.Recordset
        Dim SQL As StringBuilder
        ' Sign is 1 or -1 from the account's 処理区分. It starts at 0 and carries over between
        ' accounts, so an account with any other 処理区分 reuses the previous account's sign.
        Dim Sign As Integer
        ' Counts processed accounts; it is both the offset added to MaxId for new IDs and the
        ' progress bar value.
        Dim cnt As Integer = 0
        Dim MaxId As Integer

        ' This month's debit and credit sums for the current account, reset to 0 at the start of
        ' each pass so a missing query row leaves nothing from the previous account.
        Dim tmpNyukinDecimal As Decimal
        Dim tmpSyukkinDecimal As Decimal

        ' One instance is reused across accounts. The found branch overwrites every field, and the
        ' not-found branch replaces it with a fresh instance so stale totals never reach the next
        ' history row.
        Dim uchiwake As stTotalKingaku ' 総額内訳
        uchiwake = New stTotalKingaku

        '－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
        '①科目マスターを開く
        '－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－

        SQL = New StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_科目")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  事業区分 = " & KeiriKubun.ToString)
        R_KamokuRec = New ADODB.Recordset
        ' A keyset cursor is needed so the recordset can be scrolled with MoveLast and MoveFirst
        ' before the loop.
        R_KamokuRec.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

        '－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
        '②科目金額を開く
        '－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－

        SQL = New StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_科目金額")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  事業区分 = " & KeiriKubun.ToString)
        R_ZandakaRec = New ADODB.Recordset
        R_ZandakaRec.CursorLocation = ADODB.CursorLocationEnum.adUseServer
        ' A server-side pessimistic lock is used because rows here are edited or added once per
        ' account inside the loop.
        R_ZandakaRec.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)

        SQL = New StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  H_残高")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  事業区分=" & KeiriKubun.ToString)
        Dim R_Zandaka As ADODB.Recordset
        R_Zandaka = New ADODB.Recordset
        ' Every existing history row of the division is loaded, but this recordset is only used
        ' for AddNew, one new row per account.
        R_Zandaka.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)


        '－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
        '②科目マスターＥＯＦまで月初残にマスター情報を加え、月内残高、残高を求める
        '－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－－
        R_KamokuRec.MoveLast()
        ' Moving to the last row and back populates the keyset so RecordCount reflects every
        ' account, which becomes the progress bar's Maximum.
        R_KamokuRec.MoveFirst()

        ' The bar is optional; with Nothing passed, every progress update below is skipped.
        If Not TargetProBar Is Nothing Then
            TargetProBar.Maximum = R_KamokuRec.RecordCount
            TargetProBar.Value = 0
        End If

        '月内残高クエリーを開く 仮払消費税を消してしまう現象
        '現在残高があるために現在残高クエリーを開いた時に月内残高のデータも連動して更新される
        '○○一覧のレコードセット取得に遅れがあるときにタイミングによって古い残高一覧のデータになる可能性があり

        SQL = New StringBuilder
        ' Column names are qualified with the source table because Q_現在残高 itself exposes both
        ' M_科目.固定コード and T_集計.固定コード.
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  Q_現在残高.M_科目.固定コード,")
        SQL.AppendLine("  Q_現在残高.事業区分,")
        SQL.AppendLine("  Q_現在残高.Year,")
        SQL.AppendLine("  Q_現在残高.Month,")
        SQL.AppendLine("  Q_現在残高.借方計の合計,")
        SQL.AppendLine("  Q_現在残高.式借方合計,")
        SQL.AppendLine("  Q_現在残高.貸方計の合計,")
        SQL.AppendLine("  Q_現在残高.式貸方合計,")
        SQL.AppendLine("  Q_現在残高.処理区分,")
        SQL.AppendLine("  Q_現在残高.T_集計.固定コード,")
        SQL.AppendLine("  Q_現在残高.式現在残高,")
        SQL.AppendLine("  T_集計.未使用_00,")
        SQL.AppendLine("  T_集計.課税支出に係る特定収入_01,")
        SQL.AppendLine("  T_集計.使金不特定の特定収入_02,")
        SQL.AppendLine("  T_集計.特定収入以外の収入_03,")
        SQL.AppendLine("  T_集計.課税売上_11,")
        SQL.AppendLine("  T_集計.非課税売上_31,")
        SQL.AppendLine("  T_集計.課税売上に係る課税仕入_51,")
        SQL.AppendLine("  T_集計.非課税売上に係る課税仕入_61,")
        SQL.AppendLine("  T_集計.共通課税仕入_71,")
        SQL.AppendLine("  T_集計.課税支出外_81,")
        SQL.AppendLine("  T_集計.課税区分が未確定取引_90,")
        SQL.AppendLine("  T_集計.内部取引_99,")
        SQL.AppendLine("  T_集計.内部取引_98,")
        SQL.AppendLine("  T_集計.内部取引_97,")
        SQL.AppendLine("  T_集計.内部取引_91,")
        SQL.AppendLine("  T_集計.課税収入_111,")
        SQL.AppendLine("  T_集計.課税収入_112,")
        SQL.AppendLine("  T_集計.課税収入_113,")
        SQL.AppendLine("  T_集計.課税収入_114,")
        SQL.AppendLine("  T_集計.課税収入_115,")
        SQL.AppendLine("  T_集計.課税収入_116,")
        SQL.AppendLine("  T_集計.不課税_05")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  Q_現在残高")
        ' With a LEFT JOIN, an account present in Q_現在残高 but absent from T_集計 still yields a row;
        ' its category columns are Null and are counted as 0 below.
        SQL.AppendLine("  LEFT JOIN T_集計 ON Q_現在残高.T_集計.固定コード = T_集計.固定コード AND Q_現在残高.事業区分 = T_集計.事業区分")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  Q_現在残高.事業区分=" & KeiriKubun.ToString)


        Dim R_ZandakaA As ADODB.Recordset
        R_ZandakaA = New ADODB.Recordset
        R_ZandakaA.CursorLocation = ADODB.CursorLocationEnum.adUseClient 'インデックスを高速化する時に必要
        ' The lookup query is opened once, before the loop, and is searched per account instead of
        ' being re-queried.
        R_ZandakaA.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        ' Each account does one lookup on this column, so an index on it serves every pass of the
        ' loop.
        R_ZandakaA.Fields("M_科目.固定コード").Properties("Optimize").Value = True 'インデックスを作成し、処理を高速化

        ' Read once before the loop, so this run's IDs are MaxId, MaxId+1, and so on in account
        ' order. For example, with MaxId 50 and three accounts, the IDs are 50, 51 and 52.
        MaxId = GetMaxID("H_残高", "ID")

        Try
            Do Until R_KamokuRec.EOF
                Try

                    tmpNyukinDecimal = 0
                    tmpSyukkinDecimal = 0

                    ' Only -1 and 1 are matched; see Sign for what any other value does.
                    If R_KamokuRec.Fields("処理区分").Value = -1 Then
                        Sign = -1
                    ElseIf R_KamokuRec.Fields("処理区分").Value = 1 Then
                        Sign = 1
                    End If


                    ' The new history row stays pending until the Update with SyukeiFieldList at
                    ' the end of this pass, which commits it together with the category totals.
                    R_Zandaka.AddNew()
                    R_Zandaka.Fields("ID").Value = MaxId + cnt
                    R_Zandaka.Fields("固定コード").Value = R_KamokuRec.Fields("固定コード").Value
                    R_Zandaka.Fields("科目名").Value = R_KamokuRec.Fields("科目名").Value
                    R_Zandaka.Fields("事業区分").Value = KeiriKubun
                    R_Zandaka.Fields("Year").Value = TargetYear
                    R_Zandaka.Fields("Month").Value = TargetMonth

                    ' The criterion puts the account code in unquoted, so it is matched as a
                    ' number. The returned recordset's EOF tells whether the account has a row in
                    ' the month query.
                    R_ZandakaA = ADOFindFirst(R_ZandakaA, "M_科目.固定コード = " & R_KamokuRec.Fields("固定コード").Value.ToString)

                    If R_ZandakaA.EOF = False Then

                        ' IIf maps a Null sum to 0 and CDec keeps the amount as Decimal. For
                        ' example, a Null debit total and a credit total of 500 give 0 and 500.
                        tmpNyukinDecimal = CDec(IIf(IsDBNull(R_ZandakaA.Fields("借方計の合計").Value), 0, R_ZandakaA.Fields("借方計の合計").Value))
                        tmpSyukkinDecimal = CDec(IIf(IsDBNull(R_ZandakaA.Fields("貸方計の合計").Value), 0, R_ZandakaA.Fields("貸方計の合計").Value))
                        R_Zandaka.Fields("月借方合計").Value = tmpNyukinDecimal
                        R_Zandaka.Fields("月貸方合計").Value = tmpSyukkinDecimal

                        ' Same lookup by account code, this time in M_科目金額, to decide between
                        ' editing the running row and adding one.
                        R_ZandakaRec = ADOFindFirst(R_ZandakaRec, "固定コード = " & R_KamokuRec.Fields("固定コード").Value.ToString)

                        ' Only this branch copies cumulative totals and a balance into the history
                        ' row; in the branch that adds the running row, these three history fields
                        ' are not assigned.
                        If R_ZandakaRec.EOF = False Then

                            ' The cumulative debit in history is the stored cumulative plus this
                            ' month. For example, a stored 10,000 plus a month debit of 300 gives
                            ' 10,300.
                            R_Zandaka.Fields("借方累計") _
                            .Value = (IIf(IsDBNull(R_ZandakaRec.Fields("借方累計").Value), 0, R_ZandakaRec.Fields("借方累計").Value) + tmpNyukinDecimal)
                            R_Zandaka.Fields("貸方累計").Value = (IIf(IsDBNull(R_ZandakaRec.Fields("貸方累計").Value), 0, R_ZandakaRec.Fields("貸方累計").Value) + tmpSyukkinDecimal)
                            ' This reads the balance before the Update below changes it, so the
                            ' history row holds the opening balance for the month; moving this
                            ' line after the Update would store the closing balance.
                            R_Zandaka.Fields("残高").Value = IIf(IsDBNull(R_ZandakaRec.Fields("残高").Value), 0, R_ZandakaRec.Fields("残高").Value)


                            ' Values map by position to EditZandakaFieldList. The new balance is
                            ' old + debit×Sign − credit×Sign: with an old balance of 1,000, debit
                            ' 300 and credit 100, Sign 1 gives 1,200 and Sign -1 gives 800. Each
                            ' category becomes the month's T_集計 amount plus the stored amount.
                            R_ZandakaRec.Update(EditZandakaFieldList, _
                                New Object() _
                                        {(IIf(IsDBNull(R_ZandakaRec.Fields("残高").Value), 0, R_ZandakaRec.Fields("残高").Value) + (tmpNyukinDecimal * Sign)) - (tmpSyukkinDecimal * Sign), _
                                         tmpNyukinDecimal, _
                                         tmpSyukkinDecimal, _
                                         (IIf(IsDBNull(R_ZandakaRec.Fields("借方累計").Value), 0, R_ZandakaRec.Fields("借方累計").Value) + tmpNyukinDecimal), _
                                         (IIf(IsDBNull(R_ZandakaRec.Fields("貸方累計").Value), 0, R_ZandakaRec.Fields("貸方累計").Value) + tmpSyukkinDecimal), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("課税支出に係る特定収入_01").Value), 0, R_ZandakaA.Fields("課税支出に係る特定収入_01").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("課税支出に係る特定収入_01").Value), 0, R_ZandakaRec.Fields("課税支出に係る特定収入_01").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("使金不特定の特定収入_02").Value), 0, R_ZandakaA.Fields("使金不特定の特定収入_02").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("使金不特定の特定収入_02").Value), 0, R_ZandakaRec.Fields("使金不特定の特定収入_02").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("特定収入以外の収入_03").Value), 0, R_ZandakaA.Fields("特定収入以外の収入_03").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("特定収入以外の収入_03").Value), 0, R_ZandakaRec.Fields("特定収入以外の収入_03").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("課税売上_11").Value), 0, R_ZandakaA.Fields("課税売上_11").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("課税売上_11").Value), 0, R_ZandakaRec.Fields("課税売上_11").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("非課税売上_31").Value), 0, R_ZandakaA.Fields("非課税売上_31").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("非課税売上_31").Value), 0, R_ZandakaRec.Fields("非課税売上_31").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("課税売上に係る課税仕入_51").Value), 0, R_ZandakaA.Fields("課税売上に係る課税仕入_51").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("課税売上に係る課税仕入_51").Value), 0, R_ZandakaRec.Fields("課税売上に係る課税仕入_51").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("非課税売上に係る課税仕入_61").Value), 0, R_ZandakaA.Fields("非課税売上に係る課税仕入_61").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("非課税売上に係る課税仕入_61").Value), 0, R_ZandakaRec.Fields("非課税売上に係る課税仕入_61").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("共通課税仕入_71").Value), 0, R_ZandakaA.Fields("共通課税仕入_71").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("共通課税仕入_71").Value), 0, R_ZandakaRec.Fields("共通課税仕入_71").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("課税支出外_81").Value), 0, R_ZandakaA.Fields("課税支出外_81").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("課税支出外_81").Value), 0, R_ZandakaRec.Fields("課税支出外_81").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("課税区分が未確定取引_90").Value), 0, R_ZandakaA.Fields("課税区分が未確定取引_90").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("課税区分が未確定取引_90").Value), 0, R_ZandakaRec.Fields("課税区分が未確定取引_90").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("内部取引_99").Value), 0, R_ZandakaA.Fields("内部取引_99").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("内部取引_99").Value), 0, R_ZandakaRec.Fields("内部取引_99").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("内部取引_98").Value), 0, R_ZandakaA.Fields("内部取引_98").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("内部取引_98").Value), 0, R_ZandakaRec.Fields("内部取引_98").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("内部取引_97").Value), 0, R_ZandakaA.Fields("内部取引_97").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("内部取引_97").Value), 0, R_ZandakaRec.Fields("内部取引_97").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("内部取引_91").Value), 0, R_ZandakaA.Fields("内部取引_91").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("内部取引_91").Value), 0, R_ZandakaRec.Fields("内部取引_91").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("課税収入_111").Value), 0, R_ZandakaA.Fields("課税収入_111").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("課税収入_111").Value), 0, R_ZandakaRec.Fields("課税収入_111").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("課税収入_112").Value), 0, R_ZandakaA.Fields("課税収入_112").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("課税収入_112").Value), 0, R_ZandakaRec.Fields("課税収入_112").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("課税収入_113").Value), 0, R_ZandakaA.Fields("課税収入_113").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("課税収入_113").Value), 0, R_ZandakaRec.Fields("課税収入_113").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("課税収入_114").Value), 0, R_ZandakaA.Fields("課税収入_114").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("課税収入_114").Value), 0, R_ZandakaRec.Fields("課税収入_114").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("課税収入_115").Value), 0, R_ZandakaA.Fields("課税収入_115").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("課税収入_115").Value), 0, R_ZandakaRec.Fields("課税収入_115").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("課税収入_116").Value), 0, R_ZandakaA.Fields("課税収入_116").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("課税収入_116").Value), 0, R_ZandakaRec.Fields("課税収入_116").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("不課税_05").Value), 0, R_ZandakaA.Fields("不課税_05").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("不課税_05").Value), 0, R_ZandakaRec.Fields("不課税_05").Value)))})
                        Else
                            ' The array order must match NewZandakaFieldList: 固定コード, division,
                            ' then the same values in the same order as the Update above. The new
                            ' row is current first, so its stored values read as Null, that is 0.
                            R_ZandakaRec.AddNew()
                            ' With the new row's stored values read as 0, the balance is just this
                            ' month's movement. For example, Sign -1, debit 0 and credit 500 give
                            ' 0 − 0 − (500 × -1) = 500.
                            R_ZandakaRec.Update(NewZandakaFieldList, _
                                New Object() _
                                        {R_KamokuRec.Fields("固定コード").Value, _
                                         KeiriKubun, _
                                         (IIf(IsDBNull(R_ZandakaRec.Fields("残高").Value), 0, R_ZandakaRec.Fields("残高").Value) + (tmpNyukinDecimal * Sign)) - (tmpSyukkinDecimal * Sign), _
                                         tmpNyukinDecimal, _
                                         tmpSyukkinDecimal, _
                                         (IIf(IsDBNull(R_ZandakaRec.Fields("借方累計").Value), 0, R_ZandakaRec.Fields("借方累計").Value) + tmpNyukinDecimal), _
                                         (IIf(IsDBNull(R_ZandakaRec.Fields("貸方累計").Value), 0, R_ZandakaRec.Fields("貸方累計").Value) + tmpSyukkinDecimal), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("課税支出に係る特定収入_01").Value), 0, R_ZandakaA.Fields("課税支出に係る特定収入_01").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("課税支出に係る特定収入_01").Value), 0, R_ZandakaRec.Fields("課税支出に係る特定収入_01").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("使金不特定の特定収入_02").Value), 0, R_ZandakaA.Fields("使金不特定の特定収入_02").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("使金不特定の特定収入_02").Value), 0, R_ZandakaRec.Fields("使金不特定の特定収入_02").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("特定収入以外の収入_03").Value), 0, R_ZandakaA.Fields("特定収入以外の収入_03").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("特定収入以外の収入_03").Value), 0, R_ZandakaRec.Fields("特定収入以外の収入_03").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("課税売上_11").Value), 0, R_ZandakaA.Fields("課税売上_11").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("課税売上_11").Value), 0, R_ZandakaRec.Fields("課税売上_11").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("非課税売上_31").Value), 0, R_ZandakaA.Fields("非課税売上_31").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("非課税売上_31").Value), 0, R_ZandakaRec.Fields("非課税売上_31").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("課税売上に係る課税仕入_51").Value), 0, R_ZandakaA.Fields("課税売上に係る課税仕入_51").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("課税売上に係る課税仕入_51").Value), 0, R_ZandakaRec.Fields("課税売上に係る課税仕入_51").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("非課税売上に係る課税仕入_61").Value), 0, R_ZandakaA.Fields("非課税売上に係る課税仕入_61").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("非課税売上に係る課税仕入_61").Value), 0, R_ZandakaRec.Fields("非課税売上に係る課税仕入_61").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("共通課税仕入_71").Value), 0, R_ZandakaA.Fields("共通課税仕入_71").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("共通課税仕入_71").Value), 0, R_ZandakaRec.Fields("共通課税仕入_71").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("課税支出外_81").Value), 0, R_ZandakaA.Fields("課税支出外_81").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("課税支出外_81").Value), 0, R_ZandakaRec.Fields("課税支出外_81").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("課税区分が未確定取引_90").Value), 0, R_ZandakaA.Fields("課税区分が未確定取引_90").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("課税区分が未確定取引_90").Value), 0, R_ZandakaRec.Fields("課税区分が未確定取引_90").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("内部取引_99").Value), 0, R_ZandakaA.Fields("内部取引_99").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("内部取引_99").Value), 0, R_ZandakaRec.Fields("内部取引_99").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("内部取引_98").Value), 0, R_ZandakaA.Fields("内部取引_98").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("内部取引_98").Value), 0, R_ZandakaRec.Fields("内部取引_98").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("内部取引_97").Value), 0, R_ZandakaA.Fields("内部取引_97").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("内部取引_97").Value), 0, R_ZandakaRec.Fields("内部取引_97").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("内部取引_91").Value), 0, R_ZandakaA.Fields("内部取引_91").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("内部取引_91").Value), 0, R_ZandakaRec.Fields("内部取引_91").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("課税収入_111").Value), 0, R_ZandakaA.Fields("課税収入_111").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("課税収入_111").Value), 0, R_ZandakaRec.Fields("課税収入_111").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("課税収入_112").Value), 0, R_ZandakaA.Fields("課税収入_112").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("課税収入_112").Value), 0, R_ZandakaRec.Fields("課税収入_112").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("課税収入_113").Value), 0, R_ZandakaA.Fields("課税収入_113").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("課税収入_113").Value), 0, R_ZandakaRec.Fields("課税収入_113").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("課税収入_114").Value), 0, R_ZandakaA.Fields("課税収入_114").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("課税収入_114").Value), 0, R_ZandakaRec.Fields("課税収入_114").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("課税収入_115").Value), 0, R_ZandakaA.Fields("課税収入_115").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("課税収入_115").Value), 0, R_ZandakaRec.Fields("課税収入_115").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("課税収入_116").Value), 0, R_ZandakaA.Fields("課税収入_116").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("課税収入_116").Value), 0, R_ZandakaRec.Fields("課税収入_116").Value))), _
                                            (CDec(IIf(IsDBNull(R_ZandakaA.Fields("不課税_05").Value), 0, R_ZandakaA.Fields("不課税_05").Value)) + CDec(IIf(IsDBNull(R_ZandakaRec.Fields("不課税_05").Value), 0, R_ZandakaRec.Fields("不課税_05").Value)))})
                        End If

                        ' The history row gets the same category totals as M_科目金額 now holds.
                        uchiwake.Total_01 = R_ZandakaRec.Fields("課税支出に係る特定収入_01").Value
                        ' Each field is read back from the running row after the Update, so it is
                        ' the cumulative category total and not just this month's amount.
                        uchiwake.Total_02 = R_ZandakaRec.Fields("使金不特定の特定収入_02").Value
                        uchiwake.Total_03 = R_ZandakaRec.Fields("特定収入以外の収入_03").Value
                        uchiwake.Total_11 = R_ZandakaRec.Fields("課税売上_11").Value
                        uchiwake.Total_31 = R_ZandakaRec.Fields("非課税売上_31").Value
                        uchiwake.Total_51 = R_ZandakaRec.Fields("課税売上に係る課税仕入_51").Value
                        uchiwake.Total_61 = R_ZandakaRec.Fields("非課税売上に係る課税仕入_61").Value
                        uchiwake.Total_71 = R_ZandakaRec.Fields("共通課税仕入_71").Value
                        uchiwake.Total_81 = R_ZandakaRec.Fields("課税支出外_81").Value
                        uchiwake.Total_90 = R_ZandakaRec.Fields("課税区分が未確定取引_90").Value
                        uchiwake.Total_99 = R_ZandakaRec.Fields("内部取引_99").Value
                        uchiwake.Total_98 = R_ZandakaRec.Fields("内部取引_98").Value
                        uchiwake.Total_97 = R_ZandakaRec.Fields("内部取引_97").Value
                        uchiwake.Total_91 = R_ZandakaRec.Fields("内部取引_91").Value
                        uchiwake.Total_111 = R_ZandakaRec.Fields("課税収入_111").Value
                        uchiwake.Total_112 = R_ZandakaRec.Fields("課税収入_112").Value
                        uchiwake.Total_113 = R_ZandakaRec.Fields("課税収入_113").Value
                        uchiwake.Total_114 = R_ZandakaRec.Fields("課税収入_114").Value
                        uchiwake.Total_115 = R_ZandakaRec.Fields("課税収入_115").Value
                        uchiwake.Total_116 = R_ZandakaRec.Fields("課税収入_116").Value
                        uchiwake.Total_05 = R_ZandakaRec.Fields("不課税_05").Value

                    Else
                        ' The account has no row in the month query. Its history row gets zero for
                        ' all amounts, and a fresh stTotalKingaku so the category fields take that
                        ' structure's default values.
                        R_Zandaka.Fields("借方累計").Value = 0
                        R_Zandaka.Fields("貸方累計").Value = 0
                        R_Zandaka.Fields("月借方合計").Value = 0
                        R_Zandaka.Fields("月貸方合計").Value = 0
                        R_Zandaka.Fields("残高").Value = 0
                        uchiwake = New stTotalKingaku
                    End If

                    ' The array maps by position to SyukeiFieldList. This Update writes the
                    ' category totals and commits the row started by AddNew at the top of the
                    ' pass.
                    R_Zandaka.Update(SyukeiFieldList, New Object() _
                         {uchiwake.Total_01, _
                          uchiwake.Total_02, _
                          uchiwake.Total_03, _
                          uchiwake.Total_11, _
                          uchiwake.Total_31, _
                          uchiwake.Total_51, _
                          uchiwake.Total_61, _
                          uchiwake.Total_71, _
                          uchiwake.Total_81, _
                          uchiwake.Total_90, _
                          uchiwake.Total_99, _
                          uchiwake.Total_98, _
                          uchiwake.Total_97, _
                          uchiwake.Total_91, _
                          uchiwake.Total_111, _
                          uchiwake.Total_112, _
                          uchiwake.Total_113, _
                          uchiwake.Total_114, _
                          uchiwake.Total_115, _
                          uchiwake.Total_116, _
                          uchiwake.Total_05})

                    ' The next account is chosen before cnt is incremented; when MoveNext passes
                    ' the last account, EOF ends the Do loop.
                    R_KamokuRec.MoveNext()
                    cnt = cnt + 1

                    ' The check keeps Value within Maximum; cnt reaches RecordCount on the last
                    ' account. Without a bar nothing is shown.
                    If Not TargetProBar Is Nothing AndAlso TargetProBar.Value < TargetProBar.Maximum Then
                        TargetProBar.Value = cnt
                    End If
                    ' This lets the form repaint the bar and handle queued window messages while
                    ' the loop is still running.
                    System.Windows.Forms.Application.DoEvents()

                Catch ex As Exception
                    ' Any error ends the whole run and reaches the caller. The Finally block still
                    ' closes all four recordsets, but the T_集計 delete after it is skipped. The
                    ' aggregation rows stay, and accounts already processed keep what was written
                    ' for them.
                    Throw
                End Try

            Loop
        Finally
            ' This runs on normal completion and after the Throw in the handler alike.
            R_KamokuRec.Close()
            ' Each pending lock and cursor is released here, including the pessimistic cursors on
            ' M_科目金額 and H_残高.
            R_ZandakaRec.Close()
            R_ZandakaA.Close()
            R_Zandaka.Close()
            R_KamokuRec = Nothing
            R_ZandakaRec = Nothing
            R_ZandakaA = Nothing
            R_Zandaka = Nothing
        End Try

        '集計テーブルのデータを削除
        SQL = New StringBuilder
        ' The Access-style DELETE * form removes the aggregation rows for this division only;
        ' other divisions' T_集計 rows are left as they are.
        SQL.AppendLine("DELETE")
        SQL.AppendLine(" *")
        SQL.AppendLine("FROM")
        SQL.AppendLine(" T_集計")
        SQL.AppendLine("WHERE")
        SQL.AppendLine(" 事業区分=" & KeiriKubun.ToString)
        ' This runs directly on the shared connection and only after the loop completed, so the
        ' next month starts with an empty aggregation for this division.
        DB.Execute(SQL.ToString)

    End Sub

End Module
