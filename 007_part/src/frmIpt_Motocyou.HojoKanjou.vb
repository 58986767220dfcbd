' Builds the print rows for one account's subsidiary ledger over a date range and starts report
' pages for it. SetPrintDataHojoKanjou walks the range month by month, first calling
' GetSengetuZandaka, which seeds the opening balance and resets the running totals Total_L and
' Total_R. For each posting row it then calls GetAiteKamoku and GetZandaka and appends an stPrint
' entry to PrintList. CalcZandaka, Total_L and Total_R are form-level state shared by these
' methods, so the balance lookup must run before each month's rows and GetZandaka must run exactly
' once per row, in row order. The CreateSQL functions build the balance queries, and NextPage
' opens a sheet in XlsReport and fills its header and footer.
Imports AdvanceSoftware.VBReport7
Imports AdvanceSoftware.Drawing
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmIpt_Motocyou
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True only when at least one posting row was read in some month; the rows themselves
    ''' go to PrintList, and Only_Zandaka_Print may be set as a side effect.
    ''' </summary>
    Private Function SetPrintDataHojoKanjou(ByVal FromDate As Date, ByVal ToDate As Date, ByVal PrintMode As Integer) As Boolean

        ' Row sequence number that keeps increasing across all months, so IDs stay unique over the
        ' whole report.
        Dim ID As Integer = 1
        Dim DataFlag As Boolean = False

        Dim NowDate As Date = FromDate
        Dim SengetuZandaka As Decimal
        Dim TxtApend As String = ""
        ' One-based month index: 1 for the first month printed, raised by one after each month.
        Dim GetsugakuWk As Integer = 1
        Dim TougetuKeijo As Boolean

        Dim RecordCount As Integer = 0

        ' Counts the vouchers for the account over the whole requested range; TougetuKeijo records
        ' whether anything at all was posted in it.
        CMD_MOTOCHO_CHECK.Parameters("@固定コード").Value = KoteiCode
        CMD_MOTOCHO_CHECK.Parameters("@開始日付").Value = FromDate
        CMD_MOTOCHO_CHECK.Parameters("@終了日付").Value = ToDate
        Dim RS_CHECK As ADODB.Recordset = CMD_MOTOCHO_CHECK.Execute
        Try
            If CInt(RS_CHECK.Fields("伝票数").Value) > 0 Then
                TougetuKeijo = True
            Else
                TougetuKeijo = False
            End If
        Finally
            RS_CHECK.Close()
        End Try

        '年度開始時は計上有無チェックの開始を変える
        Dim FirstCheck As Boolean
        ' Compares month and day as one MMDD number (month 4 day 1 gives 401), so the year is
        ' ignored. When FromDate is not the fiscal start day, it checks for postings between the
        ' fiscal start and FromDate.
        If (FromDate.Month * 100) + FromDate.Day <> (ModuleZaimu.FirstDay.Month * 100) + ModuleZaimu.FirstDay.Day Then
            '通常処理
            '処理開始月が年度開始月より前の時は前年度開始日にする
            Dim CheckDate As Date
            ' If the operating month comes before the fiscal start month (e.g. operating month 2,
            ' fiscal start month 4), the fiscal year began in the previous calendar year, so the
            ' check starts there.
            If ModuleZaimu.OperateMonth < ModuleZaimu.FirstDay.Month Then
                CheckDate = New Date(ModuleZaimu.OperateYear - 1, ModuleZaimu.FirstDay.Month, ModuleZaimu.FirstDay.Day)
            Else
                CheckDate = ModuleZaimu.FirstDay
            End If

            CMD_MOTOCHO_CHECK.Parameters("@固定コード").Value = KoteiCode
            CMD_MOTOCHO_CHECK.Parameters("@開始日付").Value = CheckDate
            CMD_MOTOCHO_CHECK.Parameters("@終了日付").Value = FromDate

            Dim RS_FIRSTCHECK As ADODB.Recordset = CMD_MOTOCHO_CHECK.Execute
            Try
                If CInt(RS_FIRSTCHECK.Fields("伝票数").Value) > 0 Then
                    FirstCheck = True
                Else
                    FirstCheck = False
                End If
            Finally
                RS_FIRSTCHECK.Close()
            End Try
        Else
            ' Starting on the fiscal start day means nothing earlier can exist this year, so the
            ' first row gets FirstStr.
            FirstCheck = False
        End If

        ' Compares year*100+month values, so days are ignored and a ToDate in mid-month still
        ' includes its whole month; month 1 of the next year (Y+1)*100+1 sorts after month 12 of
        ' year Y.
        Do While NowDate.Year * 100 + NowDate.Month <= ToDate.Year * 100 + ToDate.Month
            Dim RS_HOJO As ADODB.Recordset

            Try
                Dim GetsuSyouriYear As Date
                If NowDate.Month >= FinalDay.Month Then
                    GetsuSyouriYear = NowDate
                Else
                    GetsuSyouriYear = NowDate.AddYears(-1)
                End If
                Dim TukiTitle As String = ""
                ' ReportYear 0 formats the heading with the Japanese era, 1 with the Western year;
                ' any other value leaves the heading empty.
                If ReportYear = 0 Then
                    TukiTitle = "[" & VB6.Format(NowDate, "gggee年m月分") & "]"
                ElseIf ReportYear = 1 Then
                    TukiTitle = "[" & VB6.Format(NowDate, "yyyy年m月分") & "]"
                End If
                '----------------------------------
                '前月の残高を取得.
                SengetuZandaka = GetSengetuZandaka(NowDate, KoteiCode)
                ' GetZandaka adds each row to CalcZandaka, so seeding it here makes the first
                ' row's balance start from the opening balance of this month.
                CalcZandaka = SengetuZandaka
                '----------------------------------
                '初日に前月残高を代入.

                CMD_HOJO_MOTOCHO.Parameters("@固定コード").Value = KoteiCode
                ' The range covers one month starting on NowDate's day: day 1 gives the full
                ' calendar month, and day 15 gives the 15th through the 14th of the next month.
                CMD_HOJO_MOTOCHO.Parameters("@開始日付").Value = NowDate
                CMD_HOJO_MOTOCHO.Parameters("@終了日付").Value = NowDate.AddMonths(1).AddDays(-1)

                RS_HOJO = New ADODB.Recordset
                RS_HOJO.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                RS_HOJO.CursorType = ADODB.CursorTypeEnum.adOpenForwardOnly

                RS_HOJO = CMD_HOJO_MOTOCHO.Execute

                Try
                    With RS_HOJO

                        Dim Kingaku_L As Decimal = 0D
                        Dim Kingaku_R As Decimal = 0D

                        If Not .EOF Then

                            Do Until .EOF

                                Dim RowLineTxt As String
                                ' Only the very first row of the report can get FirstStr, and only
                                ' when nothing was posted earlier in the fiscal year; every later
                                ' row gets OtherStr.
                                If DataFlag = False Then
                                    If FirstCheck = True Then
                                        '先月の計上が有る場合
                                        RowLineTxt = OtherStr
                                    Else
                                        RowLineTxt = FirstStr
                                    End If
                                Else
                                    RowLineTxt = OtherStr
                                End If

                                Dim PrintData As New stPrint
                                PrintData.ID = ID
                                PrintData.TukiCode = GetsugakuWk
                                PrintData.TukiTitle = TukiTitle
                                PrintData.TukiMojiRetu = RowLineTxt

                                Dim Denpyo_Date As Date = CDate(.Fields("伝票日付").Value)
                                ' Month and day are space-padded to width 2, so month 4 day 1
                                ' prints as " 4/ 1".
                                PrintData.DenpyoDate = Denpyo_Date.Month.ToString.PadLeft(2) & "/" & Denpyo_Date.Day.ToString.PadLeft(2)
                                PrintData.DenpyoNumber = CInt(.Fields("伝票番号").Value)


                                Dim AiteKamoku As stAiteKamoku = GetAiteKamoku(RS_HOJO)
                                PrintData.AiteKamokuCode = AiteKamoku.KamokuCode
                                PrintData.AiteKamokuName = AiteKamoku.KamokuName

                                ' An amount is taken only for the side on which this account
                                ' appears; a null total counts as 0.
                                If CInt(.Fields("借方科目").Value) = KoteiCode Then
                                    Kingaku_L = If(IsDBNull(.Fields("借方金額の合計").Value), 0, CDec(.Fields("借方金額の合計").Value))
                                Else
                                    Kingaku_L = 0
                                End If
                                If CInt(.Fields("貸方科目").Value) = KoteiCode Then
                                    Kingaku_R = If(IsDBNull(.Fields("貸方金額の合計").Value), 0, CDec(.Fields("貸方金額の合計").Value))
                                Else
                                    Kingaku_R = 0
                                End If
                                PrintData.Kingaku_L = Kingaku_L
                                PrintData.Kingaku_R = Kingaku_R

                                PrintData.ZeiKubun = 0

                                ' The tax category comes from the debit side when this account is
                                ' the debit account, otherwise from the credit side; zero,
                                ' negative or null values leave it at 0.
                                If CInt(.Fields("借方科目").Value) = KoteiCode Then
                                    If Not IsDBNull(.Fields("借方税区分").Value) Then
                                        If CInt(.Fields("借方税区分").Value) > 0 Then
                                            PrintData.ZeiKubun = .Fields("借方税区分").Value
                                        End If
                                    End If
                                Else
                                    If Not IsDBNull(.Fields("貸方税区分").Value) Then
                                        If CInt(.Fields("貸方税区分").Value) > 0 Then
                                            PrintData.ZeiKubun = .Fields("貸方税区分").Value
                                        End If
                                    End If
                                End If
                                ' Must be called once per row, in recordset order, because it
                                ' changes CalcZandaka and returns the new running balance.
                                PrintData.Zandaka = GetZandaka(RS_HOJO)
                                PrintData.Tekiyo = .Fields("摘要").Value.ToString()
                                PrintData.SengetuZandaka = SengetuZandaka

                                ' For months before the operating month, the totals stay as
                                ' GetSengetuZandaka loaded them; from the operating month on, each
                                ' row's amounts are added so the cumulative columns grow row by
                                ' row.
                                If DateAndTime.Year(NowDate) * 100 + DateAndTime.Month(NowDate) >= (ModuleZaimu.OperateYear * 100 + ModuleZaimu.OperateMonth) Then
                                    Total_L += Kingaku_L
                                    Total_R += Kingaku_R
                                End If

                                PrintData.RuikeiKingaku_L = Total_L
                                PrintData.RuikeiKingaku_R = Total_R
                                PrintData.SyoriKubun = HandleType

                                PrintList.Add(PrintData)

                                .MoveNext()
                                ID += 1
                            Loop
                            ' Set only after a month that actually had rows, so later months'
                            ' first rows get OtherStr.
                            DataFlag = True

                        Else
                            ' An empty month gets a placeholder row only if it is the first month
                            ' and nothing was posted in the whole range; that row carries just the
                            ' opening balance.
                            If (NowDate.Year * 100 + NowDate.Month = (FromDate.Year * 100 + FromDate.Month)) AndAlso (TougetuKeijo = False) Then
                                Dim RowLineTxt As String = FirstStr
                                Dim PrintData As New stPrint
                                PrintData.ID = ID
                                PrintData.TukiCode = GetsugakuWk
                                PrintData.TukiTitle = TukiTitle
                                PrintData.TukiMojiRetu = RowLineTxt
                                PrintData.DenpyoDate = Nothing
                                PrintData.DenpyoNumber = 0
                                PrintData.AiteKamokuName = Nothing
                                PrintData.AiteKamokuCode = 0
                                ' Both amounts are still 0 here, because they are reset at the
                                ' start of each month and no row was read.
                                PrintData.Kingaku_L = Kingaku_L
                                PrintData.Kingaku_R = Kingaku_R
                                PrintData.ZeiKubun = 0
                                PrintData.Zandaka = 0
                                PrintData.Tekiyo = Nothing
                                PrintData.SengetuZandaka = SengetuZandaka

                                If DateAndTime.Year(NowDate) * 100 + DateAndTime.Month(NowDate) >= (ModuleZaimu.OperateYear * 100 + ModuleZaimu.OperateMonth) Then
                                    Total_L += Kingaku_L
                                    Total_R += Kingaku_R
                                End If

                                PrintData.RuikeiKingaku_L = Total_L
                                PrintData.RuikeiKingaku_R = Total_R
                                PrintData.SyoriKubun = HandleType

                                PrintList.Add(PrintData)

                                ID += 1
                                ' With no postings anywhere in the range, no later month can have
                                ' rows, so the month loop ends; the Finally block still closes the
                                ' recordset.
                                Exit Do
                            End If
                        End If
                    End With
                Finally
                    ' Runs on both normal exit and Exit Do, so each month's recordset is closed
                    ' before the next query.
                    RS_HOJO.Close()
                End Try
                NowDate = NowDate.AddMonths(1)
                ' Lets the form repaint the progress bar while the loop holds the UI thread.
                System.Windows.Forms.Application.DoEvents()
                GetsugakuWk += 1
                ' Setting Value above Maximum would throw, so the increment stops at the limit.
                If ProgressBar1.Value < ProgressBar1.Maximum Then
                    ProgressBar1.Value += 1
                End If
            Catch ex As Exception
                ' Any failure only writes the message and stops the loop; rows already added stay
                ' in PrintList and the function still returns.
                System.Console.Write(ex.Message)
                Exit Do
            End Try
        Loop

        If PrintMode = 0 Then
            ' Balance-only printing is chosen only in mode 0, when no rows were read, nothing was
            ' posted in the range and nothing earlier in the fiscal year; it is never set back to
            ' False here.
            If DataFlag = False And TougetuKeijo = False And FirstCheck = False Then
                Only_Zandaka_Print = True
            End If
        End If

        '元帳計上が無い場合
        SetPrintDataHojoKanjou = DataFlag

        ' Also fills the bar when the loop ended early through Exit Do or an exception.
        ProgressBar1.Value = ProgressBar1.Maximum
    End Function

    ''' <summary>
    ''' A negative DayCount means FromDate is before the first day of the operating month (e.g.
    ''' operating month 6, FromDate in month 4). That month's stored snapshot is then read for its
    ''' year and month; otherwise the current account totals are read. As a side effect it
    ''' overwrites Total_L and Total_R, and a missing row gives 0 for all three values.
    ''' </summary>
    Private Function GetSengetuZandaka(ByVal FromDate As Date, ByVal MyKoteiCode As Integer) As Decimal

        Dim Zandaka As Decimal = 0
        Dim CmdTemp As ADODB.Command = Nothing
        Dim RecordTop As Date = New Date(ModuleZaimu.OperateYear, ModuleZaimu.OperateMonth, 1)
        Dim DayCount As Integer = FromDate.Subtract(RecordTop).Days

        If DayCount < 0 Then

            CMD_SENGETU_KINGAKU.Parameters("@固定コード").Value = MyKoteiCode
            CMD_SENGETU_KINGAKU.Parameters("@年").Value = FromDate.Year
            CMD_SENGETU_KINGAKU.Parameters("@月").Value = FromDate.Month

            CmdTemp = CMD_SENGETU_KINGAKU
        Else
            CMD_TOUGETU_KINGAKU.Parameters("@固定コード").Value = MyKoteiCode

            CmdTemp = CMD_TOUGETU_KINGAKU
        End If

        Dim RS As ADODB.Recordset = CmdTemp.Execute
        Try
            If Not RS.EOF Then
                ' Null columns count as 0, so an account with no activity yields a zero opening
                ' balance.
                Zandaka = If(IsDBNull(RS.Fields("残高").Value), 0, CDec(RS.Fields("残高").Value))
                Total_L = If(IsDBNull(RS.Fields("借方累計").Value), 0, CDec(RS.Fields("借方累計").Value))
                Total_R = If(IsDBNull(RS.Fields("貸方累計").Value), 0, CDec(RS.Fields("貸方累計").Value))
            Else
                Zandaka = 0
                Total_L = 0
                Total_R = 0
            End If
        Finally
            RS.Close()
        End Try
        Return Zandaka
    End Function

    '前月残高SQL.
    Private Function CreateSQLSengetuZandaka() As ADODB.Command
        ' Reads one stored snapshot row from H_残高 for an account, year and month. The business
        ' type is written into the text as a literal, while the other values use named
        ' placeholders.
        Dim SQL As New Text.StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  固定コード,")
        SQL.AppendLine("  科目名,")
        SQL.AppendLine("  残高,")
        SQL.AppendLine("  借方累計,")
        SQL.AppendLine("  貸方累計,")
        SQL.AppendLine("  月借方合計,")
        SQL.AppendLine("  月貸方合計")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  H_残高")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  固定コード = @固定コード")
        SQL.AppendLine("  AND 事業区分 = " & BusinessType.ToString())
        SQL.AppendLine("  AND Year = @年")
        SQL.AppendLine("  AND Month = @月")

        Dim CMD As New ADODB.Command
        CMD.ActiveConnection = DB
        CMD.CommandText = SQL.ToString
        CMD.CreateParameter("@固定コード", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput)
        CMD.CreateParameter("@年", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput)
        CMD.CreateParameter("@月", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput)
        Return CMD
    End Function
    '月累計残高SQL.
    Private Function CreateSQLSengetuRuikei() As ADODB.Command
        ' Same filter as the monthly snapshot query, but returns only the balance and cumulative
        ' columns, not the monthly totals.
        Dim SQL As New Text.StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  固定コード,")
        SQL.AppendLine("  科目名,")
        SQL.AppendLine("  残高,")
        SQL.AppendLine("  借方累計,")
        SQL.AppendLine("  貸方累計")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  H_残高")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  固定コード = @固定コード")
        SQL.AppendLine("  AND 事業区分 = " & BusinessType.ToString())
        SQL.AppendLine("  AND Year = @年")
        SQL.AppendLine("  AND Month = @月")

        Dim CMD As New ADODB.Command
        CMD.ActiveConnection = DB
        CMD.CommandText = SQL.ToString
        CMD.CreateParameter("@固定コード", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput)
        CMD.CreateParameter("@年", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput)
        CMD.CreateParameter("@月", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput)
        Return CMD
    End Function

    Private Function CreateSQLTougetuZandaka() As ADODB.Command
        ' Reads all columns of M_科目金額 for the account and business type, with no period filter,
        ' giving the account's current figures.
        Dim SQL As New Text.StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_科目金額")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  固定コード = @固定コード")
        SQL.AppendLine("  AND 事業区分 = " & BusinessType.ToString())

        Dim CMD As New ADODB.Command
        CMD.ActiveConnection = DB
        CMD.CommandText = SQL.ToString
        CMD.CreateParameter("@固定コード", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput)

        Return CMD
    End Function

    '当月取引用.
    Private Function CreateSQLTougetuRuikei() As ADODB.Command
        ' Builds the same query text as CreateSQLTougetuZandaka.
        Dim SQL As New Text.StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_科目金額")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  固定コード = @固定コード")
        SQL.AppendLine("  AND 事業区分 = " & BusinessType.ToString())

        Dim CMD As New ADODB.Command
        CMD.ActiveConnection = DB
        CMD.CommandText = SQL.ToString
        CMD.CreateParameter("@固定コード", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput)

        Return CMD
    End Function

    ''' <summary>
    ''' When this account is the debit account, the opposite account comes from the M_科目_1 alias
    ''' columns; when it is the credit account, from the M_科目 alias columns. If neither side
    ''' matches, the result keeps its default values. DirectCast requires the side fields to hold
    ''' boxed Integer values.
    ''' </summary>
    Private Function GetAiteKamoku(ByRef RS As ADODB.Recordset) As stAiteKamoku
        Dim Result As New stAiteKamoku

        If DirectCast(RS.Fields("借方科目").Value, Integer) = KoteiCode Then
            ' A null opposite-account code becomes 0.
            Result.KamokuCode = If(IsDBNull(RS.Fields("M_科目_1.科目コード").Value), 0, DirectCast(RS.Fields("M_科目_1.科目コード").Value, Integer))
            Result.KamokuName = RS.Fields("M_科目_1.印刷科目名").Value.ToString()
        ElseIf DirectCast(RS.Fields("貸方科目").Value, Integer) = KoteiCode Then
            Result.KamokuCode = If(IsDBNull(RS.Fields("M_科目.科目コード").Value), 0, DirectCast(RS.Fields("M_科目.科目コード").Value, Integer))
            Result.KamokuName = RS.Fields("M_科目.印刷科目名").Value.ToString()
        End If
        Return Result
    End Function

    ''' <summary>
    ''' A row with the same account on both sides leaves the balance unchanged. Otherwise a debit
    ''' adds and a credit subtracts, each multiplied by HandleType: with CalcZandaka 1000 and
    ''' HandleType 1, a credit of 300 gives 700; with HandleType -1, a debit of 300 also gives 700.
    ''' </summary>
    Private Function GetZandaka(ByRef RS As ADODB.Recordset) As Decimal
        Dim Kari As Integer = DirectCast(RS.Fields("借方科目").Value, Integer)
        Dim Kashi As Integer = DirectCast(RS.Fields("貸方科目").Value, Integer)

        If Not (Kari = Kashi) Then
            If Kari = KoteiCode Then
                CalcZandaka += (If(IsDBNull(RS.Fields("借方金額の合計").Value), 0, DirectCast(RS.Fields("借方金額の合計").Value, Decimal)) * HandleType)
            ElseIf Kashi = KoteiCode Then
                CalcZandaka -= (If(IsDBNull(RS.Fields("貸方金額の合計").Value), 0, DirectCast(RS.Fields("貸方金額の合計").Value, Decimal)) * HandleType)
            End If
        End If

        Return CalcZandaka
    End Function

    ''' <summary>
    ''' Works out the fiscal year label, starts a new page from the matching template sheet, fills
    ''' the title and header cells and the footer, sets NewPageFlag and returns the report's error
    ''' number.
    ''' </summary>
    Private Function NextPage(ByVal Page As Integer, ByVal motochoSelect As enumPrintType, ByVal KamokuName As String, ByVal SyukeiCode As Integer, ByVal Syubetu As Integer) As ErrorNo

        Dim GengoWork As String = ""
        Dim NenWork As String = ""
        Dim NenReiwaWork As String = ""

        Dim CalcYear As Integer
        ' An operating month before the fiscal start month belongs to the fiscal year that began
        ' the previous calendar year, e.g. month 2 with a fiscal start in month 4 gives
        ' OperateYear - 1.
        If ModuleZaimu.OperateMonth < DateAndTime.Month(FirstDay) Then
            CalcYear = ModuleZaimu.OperateYear - 1
        Else
            CalcYear = ModuleZaimu.OperateYear
        End If

        ' Mode 0 converts January 1 of the fiscal start year to an era year; the other branch
        ' shows the Western year followed by 年度. Both are converted to full-width characters.
        If ModuleZaimu.ReportYear = 0 Then '年設定（0:和暦）.
            Dim YearDate As New Date(CalcYear, 1, 1)
            NenReiwaWork = StrConv(SeirekiToWarekiYear(YearDate), VbStrConv.Wide)
        Else
            NenReiwaWork = StrConv(CalcYear.ToString, VbStrConv.Wide) & "年度"
        End If

        ' Both branches write the same title; only the template sheet started differs.
        If (motochoSelect = enumPrintType.SouKanjou) Then
            XlsReport.Page.Start("総勘定元帳", "1")
            XlsReport.Cell("**タイトル").Value = NenReiwaWork & Me.TitleName
        Else
            XlsReport.Page.Start("補助勘定元帳", "1")
            XlsReport.Cell("**タイトル").Value = NenReiwaWork & Me.TitleName
        End If

        XlsReport.Cell("**経理区分").Value = KeiriKubunName
        XlsReport.Cell("**科目区分タイトル").Value = "科目名" & TypeName(Syubetu) & "："
        XlsReport.Cell("**科目名").Value = KamokuName

        ' The centre footer shows page number over page count and the right footer shows the print
        ' date, both at size 9, using the spreadsheet header and footer codes &P, &N and &D.
        XlsReport.Page.Attr.Footer("", "&""ＭＳ ゴシック""&09&P / &N", "&""ＭＳ ゴシック""&09&D")
        '改ページフラグ
        NewPageFlag = True
        Return XlsReport.ErrorNo
    End Function

End Class
