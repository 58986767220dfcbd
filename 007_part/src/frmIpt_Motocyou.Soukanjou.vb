' Builds the general ledger print rows month by month and creates two ADODB commands for ledger
' queries. SetPrintDataSoukanjou walks each month from FromDate to ToDate. For each account filed
' under KoteiCode it sums that month's debits and credits, into one figure per side, and appends
' one row to PrintList when either sum is non-zero. Parent accounts are summed over their child
' aggregation codes through Q_元帳2, and other accounts through CMD_SOKANJO_MOTOCHO, whose three
' named parameters must already exist. The form members CalcZandaka, Total_L, Total_R,
' ViewStrZandaka, PrintList and ProgressBar1 are read and updated along the way.
Imports VBReport7.Report
Imports ADODB
Imports System.Text
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmIpt_Motocyou
	Inherits System.Windows.Forms.Form

    '残高の印刷文字列

    '元帳データを格納するコレクション

    '----------------------------------------------------------------------------------------------------------
    '関数名 : SetPrintDataSoukanjou
    '機能  : 総勘定元帳の印刷データを設定する関数
    '引数  : FromDate    = 対象年月日（開始）
    '      : ToDate      = 対象年月日（終了）
    '      : PrintMode   = 印刷対象モード(科目別, 科目名別)
    '戻り値: True        = 印刷データあり, False = 印刷データなし
    '説明  :
    '----------------------------------------------------------------------------------------------------------
    Private Function SetPrintDataSoukanjou(ByVal FromDate As Date, ByVal ToDate As Date, ByVal PrintMode As Integer) As Boolean
        ' Account rows for the report; the same recordset is rewound with MoveFirst and walked
        ' again for every month.
        Dim RstTyouhyo As Recordset         '帳票に表示する元帳タイトル
        Dim KessanDay As Date               '決算日
        Dim PrintTargetDate As Date         '収集対象となる日付
        ' Debit (L) and credit (R) totals of one account for the current month, reset to zero at
        ' the start of every account row.
        Dim TotalL_Day As Decimal, TotalR_Day As Decimal
        Dim Jpnx2kTitle As String = ""      'タイトル(和暦, 元号変更処理を解決)
        Dim KamokuKoteiCode As Integer      '科目の固定コード
        Dim RecordCount As Integer          '印刷レコードカウント
        Dim MonthCount As Integer           '月ごとのカウント
        ' Becomes True at the first printed row; it selects FirstStr for that row and OtherStr for
        ' every later one, and is the function's return value.
        Dim OnceZenngetsu As Boolean        '一度でも前月以前のデータがあったかを読み。
        Dim SengetsuZandaka As Decimal      '前月までの残高
        Dim WRow As Integer                 '和暦の年
        Dim strTarget As String
        Dim PrintData As stPrint            '前月以前のデータを格納する構造体
        Dim SyukeiData As stSoukanJoSyukei  '集計の情報を格納する構造体
        ' Cache of parent accounts, each entry holding a fixed code and the list of child
        ' aggregation codes, so ChildKamoku runs at most once per parent across all months.
        Dim SyukeiArray As New ArrayList 'As 集計した結果を配列に蓄える
        Dim SyukeiCode As Integer           '集計先コード
        Dim Murt As Integer
        Dim Retuji As Integer
        Dim haneijikin As Date
        Dim ketaIX As Integer               ' 集計先コード算出カウンタ


        SetPrintDataSoukanjou = False
        If OperateMonth < Month(FromDate) Then
            WRow = OperateYear - 1
        Else
            WRow = OperateYear
        End If

        RecordCount = 1                                             '印刷レコードカウント初期化
        OnceZenngetsu = False                                       '前月以前のデータ無し
        MonthCount = 1                                              '月に関するカウントの初期化

        ' SengetsuZandaka is the balance before the first month; after the loop it only decides
        ' whether an opening-balance row is added.
        PrintTargetDate = FromDate                                  '初月を指定
        SengetsuZandaka = GetSengetuZandaka(PrintTargetDate, KoteiCode)   '前月残高の取得

        ' ReportYear 0 selects a Japanese-era title and 1 a Western-year title; inside the loop
        ' the title is rebuilt for every month.
        If ReportYear = 0 Then
            Jpnx2kTitle = "[" & strGengo(PrintTargetDate) & "]"   '和暦
        ElseIf ReportYear = 1 Then
            Jpnx2kTitle = "[" & Format(PrintTargetDate, "yyyy年M月分") & "]"  '西暦
        End If

        Dim sbSQL As StringBuilder = New StringBuilder

        '総勘定元帳出力シートを取得する
        sbSQL.AppendLine("SELECT")
        ' The accounts whose aggregation code is KoteiCode within the current BusinessType,
        ' ordered by fixed code; this order is the row order within each month.
        sbSQL.AppendLine("  固定コード,")
        sbSQL.AppendLine("  科目コード,")
        sbSQL.AppendLine("  印刷科目名,")
        sbSQL.AppendLine("  親レコード")
        sbSQL.AppendLine("FROM")
        sbSQL.AppendLine("  M_科目")
        sbSQL.AppendLine("WHERE")
        sbSQL.AppendLine("  集計先コード = " & KoteiCode.ToString)
        sbSQL.AppendLine("  AND 事業区分 = " & BusinessType.ToString)
        sbSQL.AppendLine("ORDER BY")
        sbSQL.AppendLine("  固定コード")

        RstTyouhyo = New Recordset
        RstTyouhyo.Open(sbSQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly, -1)
        Try
            ' Only year and month are compared, as year*100+month, so the days of FromDate and
            ' ToDate are ignored; a start in month 4 of year Y and an end in month 3 of year Y+1
            ' give 12 passes.
            While PrintTargetDate.Year * 100 + PrintTargetDate.Month <= ToDate.Year * 100 + ToDate.Month
                If PrintTargetDate.Month >= FinalDay.Month Then '対象月が決算日月以降の場合
                    '決算日月と対象月が当年中
                    KessanDay = PrintTargetDate
                Else
                    'それ以外の場合
                    '決算日月にまたがる年度
                    KessanDay = PrintTargetDate.AddYears(1)
                End If

                Murt = PrintTargetDate.Year * 100 + PrintTargetDate.Month

                Jpnx2kTitle = "" '和暦
                ' The month title goes into every row of this month through TukiTitle.
                If ReportYear = 0 Then
                    Jpnx2kTitle = "[" & VB6.Format(PrintTargetDate, "gggee年m月分") & "]"   '和暦
                ElseIf ReportYear = 1 Then
                    Jpnx2kTitle = "[" & VB6.Format(PrintTargetDate, "yyyy年m月分") & "]"  '西暦
                End If

                '月間残高取得。
                Dim wSyukeiZandaka As Decimal
                ' The balance carried into this month; CalcZandaka restarts from it, so each
                ' month's running balance begins fresh, and each printed row then adds its own net
                ' movement.
                wSyukeiZandaka = GetSengetuZandaka(PrintTargetDate, KoteiCode)
                CalcZandaka = wSyukeiZandaka


                '科目の数だけ繰り返し
                Try
                    ' With no account rows the month adds nothing, but the date, month count and
                    ' progress bar still advance below.
                    If Not RstTyouhyo.EOF Then
                        RstTyouhyo.MoveFirst()
                        While Not RstTyouhyo.EOF
                            KamokuKoteiCode = RstTyouhyo.Fields("固定コード").Value
                            TotalL_Day = 0
                            TotalR_Day = 0

                            ' Parent rows total every child aggregation code through Q_元帳2 and
                            ' then jump to SkipLoop, bypassing the per-account command used for
                            ' ordinary rows.
                            If CBool(RstTyouhyo.Fields("親レコード").Value) Then
                                '親レコード
                                Retuji = -1
                                ' CheckKoteiCodeSet gives the parent's index in SyukeiArray or a
                                ' negative value; on a miss a new entry is built, ChildKamoku
                                ' fills its code list, and ArrayList.Add returns the new index
                                ' used below.
                                Retuji = CheckKoteiCodeSet(KamokuKoteiCode, SyukeiArray)
                                If Retuji < 0 Then
                                    SyukeiData.KoteiCode = KamokuKoteiCode
                                    SyukeiData.SyukeiCodeList = New ArrayList
                                    ChildKamoku(KamokuKoteiCode, SyukeiData.SyukeiCodeList)
                                    Retuji = SyukeiArray.Add(SyukeiData)
                                End If


                                ' First and last day of the month: the first day plus one month
                                ' minus one day, so a 30-day month gives day 1 to day 30.
                                haneijikin = New Date(PrintTargetDate.Year, PrintTargetDate.Month, 1)
                                Dim DayToDay As Date = New Date(PrintTargetDate.Year, PrintTargetDate.Month, 1).AddMonths(1).AddDays(-1)
                                sbSQL = New StringBuilder()
                                sbSQL.AppendLine("SELECT")
                                sbSQL.AppendLine("  M_科目.集計先コード,")
                                sbSQL.AppendLine("  借方金額の合計,")
                                sbSQL.AppendLine("  M_科目_1.集計先コード,")
                                sbSQL.AppendLine("  貸方金額の合計")
                                sbSQL.AppendLine("FROM")
                                sbSQL.AppendLine("  Q_元帳2")
                                sbSQL.AppendLine("WHERE")
                                sbSQL.AppendLine("  事業区分 = " & BusinessType)
                                ' The dates go into the SQL text between # delimiters in the
                                ' Date's default string form, so the query text follows the
                                ' current culture's date format.
                                sbSQL.AppendLine("  AND 伝票日付 BETWEEN #" & haneijikin & "# AND #" & DayToDay & "#")

                                sbSQL.AppendLine("  AND (")
                                ' ketaIX leaves OR off the first condition, so the group reads "(
                                ' a OR b OR c ... )"; a parent with no child codes leaves the
                                ' parentheses empty.
                                ketaIX = 0
                                ' Each child code matches a row on the debit side or the credit
                                ' side, so one row can be returned for either side.
                                For Each SyukeiCode In CType(SyukeiArray(Retuji), stSoukanJoSyukei).SyukeiCodeList
                                    If ketaIX = 0 Then
                                        sbSQL.AppendLine("  M_科目.集計先コード = " & SyukeiCode & " OR M_科目_1.集計先コード = " & SyukeiCode)
                                    Else
                                        sbSQL.AppendLine("OR M_科目.集計先コード = " & SyukeiCode & " OR M_科目_1.集計先コード = " & SyukeiCode)
                                    End If
                                    ketaIX += 1
                                Next
                                sbSQL.AppendLine(")")

                                Dim RstHi As ADODB.Recordset = New ADODB.Recordset
                                RstHi.CursorLocation = CursorLocationEnum.adUseClient
                                RstHi.Open(sbSQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly, -1)

                                Try
                                    While Not RstHi.EOF
                                        ' The debit and credit sides are checked against the code
                                        ' list separately, so only the matching side's total is
                                        ' added; a null sum counts as zero.
                                        If CheckSyukeiCode(RstHi.Fields("M_科目.集計先コード").Value, CType(SyukeiArray(Retuji), stSoukanJoSyukei).SyukeiCodeList) Then
                                            TotalL_Day += If(IsDBNull(RstHi.Fields("借方金額の合計").Value), 0, CDec(RstHi.Fields("借方金額の合計").Value))
                                        End If
                                        If CheckSyukeiCode(RstHi.Fields("M_科目_1.集計先コード").Value, CType(SyukeiArray(Retuji), stSoukanJoSyukei).SyukeiCodeList) Then
                                            TotalR_Day += If(IsDBNull(RstHi.Fields("貸方金額の合計").Value), 0, CDec(RstHi.Fields("貸方金額の合計").Value))
                                        End If
                                        ' Set for every returned row, even when neither side
                                        ' matched.
                                        ViewStrZandaka = True
                                        RstHi.MoveNext()
                                    End While

                                Finally
                                    RstHi.Close()

                                End Try


                                GoTo SkipLoop
                            End If

                            '今年度合計, 残高の表示(月単位)・印刷ロジック
                            CMD_SOKANJO_MOTOCHO.Parameters("@固定コード").Value = KamokuKoteiCode
                            CMD_SOKANJO_MOTOCHO.Parameters("@開始日付").Value = New Date(PrintTargetDate.Year, PrintTargetDate.Month, 1)
                            CMD_SOKANJO_MOTOCHO.Parameters("@終了日付").Value = New Date(PrintTargetDate.Year, PrintTargetDate.Month, 1).AddMonths(1).AddDays(-1)
                            Dim Rstx As ADODB.Recordset = CMD_SOKANJO_MOTOCHO.Execute

                            Try
                                While Not Rstx.EOF
                                    ' An entry can name the account on the debit side, the credit
                                    ' side or both, and each matching side adds to its own total.
                                    If CInt(Rstx.Fields("借方科目").Value) = KamokuKoteiCode Then
                                        TotalL_Day += If(IsDBNull(Rstx.Fields("借方金額").Value), 0, CDec(Rstx.Fields("借方金額").Value))
                                        ViewStrZandaka = True
                                    End If
                                    If CInt(Rstx.Fields("貸方科目").Value) = KamokuKoteiCode Then
                                        TotalR_Day += If(IsDBNull(Rstx.Fields("貸方金額").Value), 0, CDec(Rstx.Fields("貸方金額").Value))
                                        ViewStrZandaka = True
                                    End If
                                    Rstx.MoveNext()
                                End While
                            Finally
                                Rstx.Close()
                            End Try

SkipLoop:
                            ' An account with zero debit and zero credit for the month adds no row
                            ' and leaves RecordCount unchanged.
                            If Not TotalL_Day = 0 OrElse Not TotalR_Day = 0 Then
                                ' FirstStr goes only to the first row of the whole report,
                                ' whatever its month; every later row gets OtherStr.
                                If Not OnceZenngetsu Then
                                    strTarget = FirstStr
                                    OnceZenngetsu = True
                                Else
                                    strTarget = OtherStr
                                End If

                                Try
                                    'ローカル構造体を宣言
                                    PrintData = New stPrint

                                    With PrintData
                                        .ID = RecordCount                           'ＩＤ
                                        .TukiCode = MonthCount                      '月コード
                                        .TukiTitle = Jpnx2kTitle  '月タイトル
                                        .TukiMojiRetu = strTarget                   '月間タイトルと印字文字列
                                        .DenpyoDate = Nothing                       '日付
                                        .DenpyoNumber = 0                           '伝票番号　前月以前は０
                                        ' A null account code prints as 0.
                                        If IsDBNull(RstTyouhyo.Fields("科目コード").Value) Then
                                            .AiteKamokuCode = 0
                                        Else
                                            .AiteKamokuCode = RstTyouhyo.Fields("科目コード").Value        '科目コード
                                        End If
                                        .AiteKamokuName = RstTyouhyo.Fields("印刷科目名").Value.ToString          '科目名
                                        .Kingaku_L = TotalL_Day                     '当月発生金額


                                        .Kingaku_R = TotalR_Day                     '当月発生金額
                                        ' Running balance: debits add and credits subtract, scaled
                                        ' by HandleType. For example, from 1000 with debit 300 and
                                        ' credit 100, HandleType 1 gives 1200 and -1 gives 800.
                                        CalcZandaka _
                                            = CalcZandaka + (TotalL_Day * Me.HandleType) - (TotalR_Day * Me.HandleType) '印刷上の残高
                                        .Zandaka = CalcZandaka                      '印刷上の残高
                                        .SengetuZandaka = wSyukeiZandaka '前月までの残高
                                        ' Only months at or after OperateYear/OperateMonth add to
                                        ' the cumulative totals; with OperateMonth 4 of year Y,
                                        ' month 3 of year Y gives 100Y+3 < 100Y+4 and prints the
                                        ' totals unchanged.
                                        If Year(PrintTargetDate) * 100 + Month(PrintTargetDate) >= OperateYear * 100 + OperateMonth Then
                                            Total_L += TotalL_Day
                                            Total_R += TotalR_Day
                                        End If
                                        .RuikeiKingaku_L = Total_L
                                        .RuikeiKingaku_R = Total_R
                                        .SyoriKubun = Me.HandleType '処理区分
                                        .ZeiKubun = 0                               '科目の税区分
                                        .Tekiyo = Nothing                           '摘要文字列
                                    End With
                                    ' An exception while building a row is written to the console
                                    ' and the row is dropped, but RecordCount still advances, so
                                    ' IDs can skip a number.
                                    Me.PrintList.Add(PrintData)
                                Catch ex As Exception
                                    System.Console.Write(ex.Message)
                                End Try
                                RecordCount += 1                                    '印刷レコードカウント
                            End If
                            RstTyouhyo.MoveNext()
                        End While
                        ' Rewinds the accounts so the next month starts from the first one.
                        RstTyouhyo.MoveFirst()
                    End If

                Catch ex As Exception
                    ' An exception here abandons the remaining accounts of this month only; the
                    ' month loop continues.
                    System.Console.Write(ex.Message)
                End Try

                PrintTargetDate = PrintTargetDate.AddMonths(1)                  '日付のプラス
                MonthCount += 1

                '進捗表示
                If Not Me.ProgressBar1.Value >= Me.ProgressBar1.Maximum Then '進捗表示
                    Me.ProgressBar1.Value = Me.ProgressBar1.Value + 1
                End If

            End While

        Finally
            ' Closed once, after all months, whether or not an exception escaped the loop.
            RstTyouhyo.Close()

        End Try

        '前月残高が０超過で、当月発生が無い場合のみ
        If PrintMode = 0 AndAlso (SengetsuZandaka > 0 And Not OnceZenngetsu) Then
            Try
                PrintData = New stPrint

                'ローカル構造体を宣言
                With PrintData
                    .ID = RecordCount                           'ＩＤ
                    .TukiCode = 0                               '月コード 期首残高の場合０
                    If ReportYear = 0 Then
                        ' The title comes from FromDate, because this row stands for the start of
                        ' the range.
                        .TukiTitle = "[" & VB6.Format(FromDate, "gggee年m月分") & "]"  '月タイトル(期首残高)
                    ElseIf ReportYear = 1 Then
                        .TukiTitle = "[" & VB6.Format(FromDate, "yyyy年m月分") & "]"  '月タイトル(期首残高)
                    End If
                    .TukiMojiRetu = FirstStr                    '月間タイトルと印字文字列
                    .DenpyoDate = Nothing                       '日付
                    .DenpyoNumber = 0                           '伝票番号　前月以前は０
                    .AiteKamokuName = Nothing                   '相手科目名
                    .AiteKamokuCode = 0                         '相手科目コード
                    .Kingaku_L = 0                              '当月発生金額
                    .Kingaku_R = 0                              '当月発生金額
                    ' The row's own balance is 0, and the carried-forward amount travels in
                    ' SengetuZandaka.
                    .Zandaka = 0
                    .SengetuZandaka = SengetsuZandaka '前月までの残高
                    .RuikeiKingaku_L = Total_L '累計額
                    .RuikeiKingaku_R = Total_R '累計額
                    .SyoriKubun = Me.HandleType '処理区分
                    .ZeiKubun = 0                               '科目の税区分
                    .Tekiyo = Nothing                           '摘要文字列
                End With

                'リストへ追加
                Me.PrintList.Add(PrintData)


            Catch ex As Exception
                System.Console.Write(ex.Message)

            End Try
            ' Marks that a row exists, so the function returns True for the opening-row case as
            ' well.
            OnceZenngetsu = True
            ViewStrZandaka = False
        End If
        '戻り値
        SetPrintDataSoukanjou = OnceZenngetsu

        ' Forces the progress bar to full even when fewer months than Maximum were processed.
        Me.ProgressBar1.Value = Me.ProgressBar1.Maximum
    End Function



    '----------------------------------------------------------------------------------------------------------
    '関数名 : CreateSQL_Motocho_Check
    '機能  : 元帳の件数確認用SQLコマンドを作成する
    '引数  : 
    '戻り値: SQLコマンド
    '説明  : 総勘定元帳 or 補助元帳の印刷に関するSQLコマンドを作成します
    '      : 伝票日付(FROM,TO) and 固定コード を条件にしたSELECT
    '----------------------------------------------------------------------------------------------------------
    Private Function CreateSQL_Motocho_Check() As ADODB.Command
        ' Builds a command counting ledger entries of the current BusinessType in a date range in
        ' which the given account is on either side; the caller fills the three parameters before
        ' Execute.
        Dim cmd As Command                          'コマンドオブジェクト
        Dim sbSQL As StringBuilder = New StringBuilder

        '元帳の一覧を取得する
        sbSQL.AppendLine("SELECT")
        ' COUNT always yields one row, with 0 when nothing matches.
        sbSQL.AppendLine("  COUNT(M_元帳.ID) AS 伝票数")
        sbSQL.AppendLine("FROM")
        sbSQL.AppendLine("  M_元帳")
        sbSQL.AppendLine("WHERE")
        ' BusinessType is fixed into the text when the command is built, so a later change to
        ' BusinessType needs a new command.
        sbSQL.AppendLine("  M_元帳.事業区分 = " & BusinessType.ToString)
        sbSQL.AppendLine("  AND M_元帳.伝票日付 >= @開始日付")
        sbSQL.AppendLine("  AND M_元帳.伝票日付 <= @終了日付")
        sbSQL.AppendLine("  AND (M_元帳.借方科目 = @固定コード OR M_元帳.貸方科目 = @固定コード)")

        'コマンドオブジェクトの生成
        cmd = New Command
        cmd.ActiveConnection = DB
        cmd.CommandText = sbSQL.ToString

        'パラメタを作成する(There are 3 parameters required by the sql command)

        cmd.Parameters.Append(cmd.CreateParameter("@開始日付", DataTypeEnum.adDate, ParameterDirectionEnum.adParamInput))
        cmd.Parameters.Append(cmd.CreateParameter("@終了日付", DataTypeEnum.adDate, ParameterDirectionEnum.adParamInput))
        cmd.Parameters.Append(cmd.CreateParameter("@固定コード", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput))

        '戻り値
        CreateSQL_Motocho_Check = cmd

    End Function

    '----------------------------------------------------------------------------------------------------------
    '関数名 : CreateSQLHojoMotocho
    '機能  : 補助元帳の印刷データを取得するためのSQLコマンドを作成する
    '引数  : 
    '戻り値: SQLコマンド
    '説明  : 補助元帳の印刷に関するSQLコマンドを作成します
    '      : 伝票日付(FROM,TO) and 固定コード を条件にしたSELECT
    '      : また、社会福祉だけに対応した
    '----------------------------------------------------------------------------------------------------------
    Private Function CreateSQLHojoMotocho() As ADODB.Command
        ' Builds a command listing ledger entries for one account and date range, with the account
        ' name, code and aggregation code of both sides. The account table is joined once for the
        ' debit side and once, as M_科目_1, for the credit side; the caller fills the three
        ' parameters before Execute.
        Dim cmd As Command                          'コマンドオブジェクト
        Dim sbSQL As StringBuilder = New StringBuilder


        '元帳の一覧を取得する
        sbSQL.AppendLine("SELECT")
        sbSQL.AppendLine("  M_元帳.伝票番号,")
        sbSQL.AppendLine("  M_元帳.行番号,")
        sbSQL.AppendLine("  M_元帳.借方科目,")
        sbSQL.AppendLine("  M_元帳.ID,")
        sbSQL.AppendLine("  M_科目.集計先コード,")
        sbSQL.AppendLine("  M_科目.印刷科目名,")
        sbSQL.AppendLine("  M_科目.科目コード,")
        sbSQL.AppendLine("  M_科目_1.印刷科目名,")
        sbSQL.AppendLine("  M_科目_1.科目コード,")
        sbSQL.AppendLine("  M_元帳.貸方科目,")
        sbSQL.AppendLine("  M_科目_1.集計先コード,")
        ' Every non-summed column, M_元帳.ID included, is in GROUP BY, so rows with different IDs
        ' are never merged into one sum.
        sbSQL.AppendLine("  SUM(M_元帳.借方金額) AS 借方金額の合計,")
        sbSQL.AppendLine("  SUM(M_元帳.貸方金額) AS 貸方金額の合計,")
        sbSQL.AppendLine("  M_元帳.伝票日付,")
        sbSQL.AppendLine("  M_元帳.貸方税区分,")
        sbSQL.AppendLine("  M_元帳.借方税区分,")
        sbSQL.AppendLine("  M_元帳.摘要")

        sbSQL.AppendLine("FROM")
        sbSQL.AppendLine("  (M_元帳")
        ' Inner joins drop any ledger entry whose debit or credit code has no account with the
        ' same fixed code and BusinessType.
        sbSQL.AppendLine("  INNER JOIN M_科目 ON (M_元帳.事業区分 = M_科目.事業区分) AND (M_元帳.借方科目 = M_科目.固定コード))")
        sbSQL.AppendLine("  INNER JOIN M_科目 AS M_科目_1 ON (M_元帳.事業区分 = M_科目_1.事業区分) AND (M_元帳.貸方科目 = M_科目_1.固定コード)")

        sbSQL.AppendLine("WHERE")
        sbSQL.AppendLine("  M_元帳.事業区分 = " & BusinessType.ToString)
        ' BETWEEN includes both the start and the end date.
        sbSQL.AppendLine("  AND M_元帳.伝票日付 BETWEEN @開始日付 AND @終了日付")

        sbSQL.AppendLine("  AND (M_元帳.借方科目 = @固定コード OR M_元帳.貸方科目 = @固定コード)")

        sbSQL.AppendLine("GROUP BY")
        sbSQL.AppendLine("  M_元帳.伝票番号,")
        sbSQL.AppendLine("  M_元帳.行番号,")
        sbSQL.AppendLine("  M_元帳.借方科目,")
        sbSQL.AppendLine("  M_元帳.ID,")
        sbSQL.AppendLine("  M_科目.集計先コード,")
        sbSQL.AppendLine("  M_科目.印刷科目名,")
        sbSQL.AppendLine("  M_科目.科目コード,")
        sbSQL.AppendLine("  M_科目_1.印刷科目名,")
        sbSQL.AppendLine("  M_科目_1.科目コード,")
        sbSQL.AppendLine("  M_元帳.貸方科目,")
        sbSQL.AppendLine("  M_科目_1.集計先コード,")
        sbSQL.AppendLine("  M_元帳.伝票日付,")
        sbSQL.AppendLine("  M_元帳.貸方税区分,")
        sbSQL.AppendLine("  M_元帳.借方税区分,")
        sbSQL.AppendLine("  M_元帳.摘要")
        sbSQL.AppendLine("ORDER BY")
        ' Rows come out in date order, then by slip number and line number, which is the order
        ' they are printed in.
        sbSQL.AppendLine("  M_元帳.伝票日付,")
        sbSQL.AppendLine("  M_元帳.伝票番号,")
        sbSQL.AppendLine("  M_元帳.行番号")

        'コマンドオブジェクトの生成
        cmd = New Command
        cmd.ActiveConnection = DB
        cmd.CommandText = sbSQL.ToString

        'パラメタを作成する(There are 3 parameters required by the sql command)
        cmd.Parameters.Append(cmd.CreateParameter("@開始日付", DataTypeEnum.adDate, ParameterDirectionEnum.adParamInput))
        cmd.Parameters.Append(cmd.CreateParameter("@終了日付", DataTypeEnum.adDate, ParameterDirectionEnum.adParamInput))
        cmd.Parameters.Append(cmd.CreateParameter("@固定コード", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput))

        '戻り値
        CreateSQLHojoMotocho = cmd

    End Function


End Class
