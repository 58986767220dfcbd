' Saves the budget amount typed for the selected account row into the M_予算 table, then rebuilds
' every figure that depends on it, both in the table and in the grdYosan grid. The entered row is
' written first. Then its chain of parent total codes is walked upward, followed by the three
' activity balances, the period-end fund change and finally the carry-forward balance, each
' derived from results saved before it, so the steps must stay in this order. One dynamic,
' optimistically locked recordset over the current business type and setup number serves all of
' these writes and is closed in a Finally block. The optEditZenYosan option decides which setup
' number is written and whether grid column 5 or column 4 receives the new amounts.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports ADODB
Partial Friend Class frmEnt_Yosan
    Inherits System.Windows.Forms.Form

    '********************************************************************************
    '*  クラス名        : frmEnt_Yosan
    '*  クラス日本語名  : 予算設定
    '********************************************************************************

#Region "共有処理"

    ''' <summary>
    ''' Runs when comAddNew is clicked. Preconditions: the amount text boxes must hold numbers,
    ''' grdYosan must have a current row, and lblKoteiCode must hold the account code. Every exit,
    ''' including the early returns on non-numeric input, passes through the outer Finally, which
    ''' clears the inputs and leaves edit mode, so an invalid entry is discarded rather than kept
    ''' for correction.
    ''' </summary>
    Private Sub comAddNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comAddNew.Click
        ' Stays False throughout this method, so the reset in the outer Finally block runs every
        ' time.
        Dim Checkvalue As Boolean = False

        ' Holds the amounts of the KAMOKU_YOBI_FURIKAE grid row, which are deducted from the
        ' period-end change.
        Dim st As stYosanKingaku                '金額構造体
        Dim Row As Integer
        ' Opened once over the M_予算 rows of this business type and setup number, and reused for
        ' every Find, AddNew and Update below.
        Dim RecYosan As Recordset
        Dim stSQL As System.Text.StringBuilder

        Dim SetUpNo As Integer

        ' Starts as the parent total code of the entered account and is replaced by each level's
        ' own parent until 0 ends the walk.
        Dim intTotalCode As Integer
        Dim KamokuCode As Integer '勘定科目コード
        ' Grid row index returned by GetTargetRow for a fixed code. A negative value means the
        ' code has no row on the grid; only the grid update is then skipped, and the table row is
        ' still saved.
        Dim KoutinToFrom As Integer

        '合計コード集計用
        Dim ZenkiYosan As Decimal
        Dim Tax99ZenkiYosan As Decimal
        Dim Tax98ZenkiYosan As Decimal
        Dim Tax97ZenkiYosan As Decimal
        Dim Tax91ZenkiYosan As Decimal

        '事業活動収入・支出
        Dim ZenkiYosanJigyou As Decimal
        ' Revenue and expenditure totals per section, each in five columns: the budget amount and
        ' internal transactions 99, 98, 97 and 91.
        Dim Tax99ZenkiYosanJigyou As Decimal
        Dim Tax98ZenkiYosanJigyou As Decimal
        Dim Tax97ZenkiYosanJigyou As Decimal
        Dim Tax91ZenkiYosanJigyou As Decimal
        Dim ZenkiYosanJigyouShishutu As Decimal
        Dim Tax99ZenkiYosanJigyouShishutu As Decimal
        Dim Tax98ZenkiYosanJigyouShishutu As Decimal
        Dim Tax97ZenkiYosanJigyouShishutu As Decimal
        Dim Tax91ZenkiYosanJigyouShishutu As Decimal

        '施設整備等収入・支出
        Dim ZenkiYosanSisetsu As Decimal
        Dim Tax99ZenkiYosanSisetsu As Decimal
        Dim Tax98ZenkiYosanSisetsu As Decimal
        Dim Tax97ZenkiYosanSisetsu As Decimal
        Dim Tax91ZenkiYosanSisetsu As Decimal
        Dim ZenkiYosanSisetsuShishutu As Decimal
        Dim Tax99ZenkiYosanSisetsuShishutu As Decimal
        Dim Tax98ZenkiYosanSisetsuShishutu As Decimal
        Dim Tax97ZenkiYosanSisetsuShishutu As Decimal
        Dim Tax91ZenkiYosanSisetsuShishutu As Decimal

        'その他の活動収入・支出
        Dim ZenkiYosanSonota As Decimal
        Dim Tax99ZenkiYosanSonota As Decimal
        Dim Tax98ZenkiYosanSonota As Decimal
        Dim Tax97ZenkiYosanSonota As Decimal
        Dim Tax91ZenkiYosanSonota As Decimal
        Dim ZenkiYosanSonotaShishutu As Decimal
        Dim Tax99ZenkiYosanSonotaShishutu As Decimal
        Dim Tax98ZenkiYosanSonotaShishutu As Decimal
        Dim Tax97ZenkiYosanSonotaShishutu As Decimal
        Dim Tax91ZenkiYosanSonotaShishutu As Decimal

        ' Amounts of the KAMOKU_YOBI row, taken from the grid rather than recomputed. As Decimal
        ' locals they start at 0, which is what is deducted when that row is not on the grid.
        Dim ZenkiYosanSagakuShishutuTotal As Decimal
        Dim Tax99ZenkiYosanSagakuShishutuTotal As Decimal
        Dim Tax98ZenkiYosanSagakuShishutuTotal As Decimal
        Dim Tax97ZenkiYosanSagakuShishutuTotal As Decimal
        Dim Tax91ZenkiYosanSagakuShishutuTotal As Decimal

        ' Amounts of the KAMOKU_ZENKIMATU_ZANDAKA row for this setup number, read from the
        ' recordset. Null fields and a missing row both count as 0.
        Dim ToukiTouzanSagaku As Decimal
        Dim Tax99ToukiTouzanSagaku As Decimal
        Dim Tax98ToukiTouzanSagaku As Decimal
        Dim Tax97ToukiTouzanSagaku As Decimal
        Dim Tax91ToukiTouzanSagaku As Decimal

        ' Amounts of the KAMOKU_GAPPEI row, read the same way and added into the carry-forward
        ' balance.
        Dim TotalToukimatsuTouzansaga As Decimal
        Dim TotalTax99ToukimatsuToukiZanka As Decimal
        Dim TotalTax98ToukimatsuToukiZanka As Decimal
        Dim TotalTax97ToukimatsuToukiZanka As Decimal
        Dim TotalTax91ToukimatsuToukiZanka As Decimal

        '■次期繰越支出超過額  設定のため一時変数
        Dim TheNextTerm_SagakuSum As Decimal
        ' Carry-forward results, written to the KAMOKU_TOUKIMATU_ZANDAKA row and its grid row.
        Dim Tax99TheNextTerm_SagakuSum As Decimal
        Dim Tax98TheNextTerm_SagakuSum As Decimal
        Dim Tax97TheNextTerm_SagakuSum As Decimal
        Dim Tax91TheNextTerm_SagakuSum As Decimal

        ' Layout is suspended while many cells change. It is resumed in the outer Finally, which
        ' runs on every path, including the early returns.
        grdYosan.SuspendLayout()

        Try
            grdYosan.Enabled = True

            '数値チェック
            If VB.IsNumeric(txtYosan.Text) = False Then Exit Sub
            ' All four boxes read below are validated before any of them is converted; a failure
            ' returns silently through the Finally reset.
            If VB.IsNumeric(txtTax99.Text) = False Then Exit Sub
            If VB.IsNumeric(txtTax98.Text) = False Then Exit Sub
            If VB.IsNumeric(txtTax97.Text) = False Then Exit Sub

            ' Throws if the grid has no current row. There is no Catch here, so the exception
            ' propagates, but both Finally blocks still run.
            Row = grdYosan.CurrentRow.Index

            '予算金額を取得
            If YosanInputMode = 0 Then
                ' Mode 0 means amounts are entered in thousands, so typing 12.5 stores 12500.
                ' EntPrice and the Ent* tax values are not local to this method, and later steps
                ' overwrite them with derived results.
                EntPrice = CDec(VB.Trim(txtYosan.Text)) * 1000
                EntTax99 = CDec(VB.Trim(txtTax99.Text)) * 1000
                EntTax98 = CDec(VB.Trim(txtTax98.Text)) * 1000
                EntTax97 = CDec(VB.Trim(txtTax97.Text)) * 1000
            Else
                ' Any other mode takes the amounts as typed. With Option Strict Off, the trimmed
                ' text is converted implicitly to the type of the target.
                EntPrice = VB.Trim(txtYosan.Text)
                EntTax99 = VB.Trim(txtTax99.Text)
                EntTax98 = VB.Trim(txtTax98.Text)
                EntTax97 = VB.Trim(txtTax97.Text)
            End If

            ' Stored in 手動内部取引 and in grid column MAX_NUMBER: 1 when the checkbox is ticked,
            ' otherwise 0.
            If CheckBoxNaibu.Checked = True Then
                EntTaxFlag = 1
            Else
                EntTaxFlag = 0
            End If

            ' CInt throws if the label does not hold an integer; this happens before any database
            ' change.
            KamokuCode = CInt(Me.lblKoteiCode.Text)      '勘定科目ｺｰﾄﾞ取得

            ' Editing the previous budget overwrites rows of the existing setup number SetUpCount.
            ' Otherwise the rows for the next number are written, e.g. SetUpCount 3 writes setup
            ' 4.
            If optEditZenYosan.Checked = False Then
                SetUpNo = SetUpCount + 1        '今回分の番号を獲得
            Else
                SetUpNo = SetUpCount        '今回分の番号を獲得
            End If

            stSQL = New System.Text.StringBuilder
            ' Before the recordset opens, the KAMOKU_TOUKIMATU_ZANDAKA row of this business type
            ' and setup number is deleted. In both branches the condition selects only that code,
            ' so no other row is removed, and the row is rebuilt at the end of this method. The
            ' integer values are concatenated directly into the SQL text.
            stSQL.AppendLine("DELETE")
            stSQL.AppendLine("FROM")
            stSQL.AppendLine("  M_予算")
            stSQL.AppendLine("WHERE")
            stSQL.AppendLine("  事業区分 = " & BusinessType.ToString)
            stSQL.AppendLine("  AND 設定回数 = " & SetUpNo.ToString)
            If KamokuCode = ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_ZANDAKA Then
                stSQL.AppendLine("  AND (固定コード = " & KamokuCode & " OR 固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_ZANDAKA & ")")
            Else
                stSQL.AppendLine("  AND 固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_ZANDAKA)
            End If
            DB.Execute(stSQL.ToString)
            stSQL = New System.Text.StringBuilder
            ' Loads every row of this business type and setup number, so each later Find searches
            ' only within that set.
            stSQL.AppendLine("SELECT")
            stSQL.AppendLine("  *")
            stSQL.AppendLine("FROM")
            stSQL.AppendLine("  M_予算")
            stSQL.AppendLine("WHERE")
            stSQL.AppendLine("  事業区分 = " & BusinessType.ToString)
            stSQL.AppendLine("  AND 設定回数 = " & SetUpNo.ToString)
            RecYosan = New Recordset

            ' A dynamic cursor with optimistic locking lets AddNew and Update write each row
            ' straight back to M_予算.
            RecYosan.Open(stSQL.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic, CommandTypeEnum.adCmdText)

            ' The inner Finally closes the recordset even if a later step throws.
            Try
                With RecYosan
                    '予算コードが入力されているものを、カレントとする
                    '**************************************************
                    .Find("固定コード = " & KamokuCode)
                    ' Find leaves the recordset at EOF when no row has this code. A new row is
                    ' then created with its three key columns; otherwise the found row is edited
                    ' in place.
                    If .EOF Then
                        ' AddNew leaves the new row current, so the field assignments below fill
                        ' it before Update saves it.
                        .AddNew()
                        .Fields("固定コード").Value = KamokuCode
                        .Fields("事業区分").Value = BusinessType
                        .Fields("設定回数").Value = SetUpNo
                    End If

                    ' The amount always goes into 予算額 whichever option is set; only the grid
                    ' column differs.
                    .Fields("予算額").Value = EntPrice
                    ' A blank or all-space memo is stored as DBNull rather than an empty string.
                    .Fields("摘要").Value = IIf(Trim(txtMemo.Text) = "", System.DBNull.Value, Trim(txtMemo.Text))
                    .Fields("内部取引_99").Value = EntTax99
                    .Fields("内部取引_98").Value = EntTax98
                    .Fields("内部取引_97").Value = EntTax97
                    .Fields("内部取引_91").Value = EntTax91

                    .Fields("手動内部取引").Value = EntTaxFlag

                    ' Saves the entered row before any parent total is derived from it.
                    .Update()

                    ' Current-budget mode writes the new amounts to column 5 and only reads the
                    ' carried-over amount in column 4 for the comparison.
                    If optEditZenYosan.Checked = False Then
                        '前期予算が修正されるかどうかで当期の使用するセルが異なる
                        '今回予算
                        Call SetGrid(Row, 5, EntPrice)

                        Call SetGrid(Row, 8, EntTax99)
                        Call SetGrid(Row, 9, EntTax98)
                        Call SetGrid(Row, 10, EntTax97)

                        ' Column MAX_NUMBER carries the manual flag for the row.
                        Call SetGrid(Row, MAX_NUMBER, EntTaxFlag)

                        '前会計年度引継ぎ予算額
                        ZennenPrice = VB.Trim(grdYosan.Item(4, Row).Value)
                    Else
                        '今回予算額
                        Call SetGrid(Row, 4, EntPrice)

                        Call SetGrid(Row, 8, EntTax99)
                        Call SetGrid(Row, 9, EntTax98)
                        Call SetGrid(Row, 10, EntTax97)

                        Call SetGrid(Row, MAX_NUMBER, EntTaxFlag)

                        '前会計年度引継ぎ予算額
                        ZennenPrice = EntPrice
                        ' The entered amount was written to column 4 and becomes the base, while
                        ' the current amount is read back from column 5. The comparison is
                        ' therefore again column 5 minus column 4, e.g. 1,200 in column 5 and
                        ' 1,000 entered gives 200. The tax values and flag read back here are not
                        ' written to the table again; the tax values are replaced in the balance
                        ' step.
                        EntPrice = VB.Trim(grdYosan.Item(5, Row).Value)
                        EntTax99 = VB.Trim(grdYosan.Item(8, Row).Value)
                        EntTax98 = VB.Trim(grdYosan.Item(9, Row).Value)
                        EntTax97 = VB.Trim(grdYosan.Item(10, Row).Value)
                        EntTaxFlag = VB.Trim(grdYosan.Item(MAX_NUMBER, Row).Value)
                    End If

                    '比較増減
                    HikakuPrice = EntPrice - ZennenPrice

                    ' Column 6 shows the change, current minus carried-over, e.g. 1,500 against
                    ' 1,000 shows 500.
                    Call SetGrid(Row, 6, HikakuPrice)

                    '摘要の再表示
                    grdYosan.Rows(Row).Cells(7).Value = txtMemo.Text.Trim

                    ' PubGetTotalCode gives the parent total code of an account. 0 means there is
                    ' none, and the loop below then does not run.
                    intTotalCode = PubGetTotalCode(KamokuCode)  '合計コード

                    ' Each loop pass overwrites these, and they are not read after the loop.
                    ZenkiYosan = 0
                    Tax99ZenkiYosan = 0
                    Tax98ZenkiYosan = 0
                    Tax97ZenkiYosan = 0
                    Tax91ZenkiYosan = 0

                    ' Walks from the entered account up through each parent total, ending only
                    ' when PubGetTotalCode returns 0.
                    Do While Not intTotalCode = 0

                        ' Find searches forward from the current record, so the cursor goes back
                        ' to the first row before each lookup. The recordset already holds at
                        ' least the row just saved, so MoveFirst has a record to move to.
                        .MoveFirst()
                        .Find("固定コード = " & intTotalCode)
                        If .EOF Then
                            .AddNew()
                            .Fields("固定コード").Value = intTotalCode
                            .Fields("事業区分").Value = BusinessType
                            .Fields("設定回数").Value = SetUpNo
                        End If

                        ' The level's amounts come from PubGetPriceInfo and the tax getters for
                        ' this code and setup number, called after the level below has been
                        ' updated.
                        ZenkiYosan = PubGetPriceInfo(intTotalCode, SetUpNo)
                        Tax99ZenkiYosan = PubGetTax99Info(intTotalCode, SetUpNo)
                        Tax98ZenkiYosan = PubGetTax98Info(intTotalCode, SetUpNo)
                        Tax97ZenkiYosan = PubGetTax97Info(intTotalCode, SetUpNo)
                        Tax91ZenkiYosan = PubGetTax91Info(intTotalCode, SetUpNo)

                        ' Only the five amount columns are set on a total row. Its memo and manual
                        ' flag are not assigned here.
                        .Fields("予算額").Value = ZenkiYosan
                        .Fields("内部取引_99").Value = Tax99ZenkiYosan
                        .Fields("内部取引_98").Value = Tax98ZenkiYosan
                        .Fields("内部取引_97").Value = Tax97ZenkiYosan
                        .Fields("内部取引_91").Value = Tax91ZenkiYosan
                        .Update()

                        ' GetTargetRow finds the grid row showing this total; the table row is
                        ' already saved whether or not such a grid row exists.
                        KoutinToFrom = GetTargetRow(intTotalCode)

                        If KoutinToFrom >= 0 Then
                            '予算が修正されるかどうかで当期の使用するセルが異なる
                            '今回予算
                            If optEditZenYosan.Checked = False Then
                                Call SetGrid(KoutinToFrom, 5, ZenkiYosan)

                                Call SetGrid(KoutinToFrom, 8, Tax99ZenkiYosan)
                                Call SetGrid(KoutinToFrom, 9, Tax98ZenkiYosan)
                                Call SetGrid(KoutinToFrom, 10, Tax97ZenkiYosan)

                                '前会計年度引継ぎ予算額
                                'グリッド上でのゼロモード対応
                                ZennenPrice = DelKakko(VB.Trim(grdYosan.Item(4, KoutinToFrom).Value))
                            Else
                                ' Previous-budget mode writes column 4, then reads column 5 back
                                ' after DelKakko. In both branches, column 6 therefore becomes
                                ' column 5 minus column 4.
                                Call SetGrid(KoutinToFrom, 4, ZenkiYosan)

                                Call SetGrid(KoutinToFrom, 8, Tax99ZenkiYosan)
                                Call SetGrid(KoutinToFrom, 9, Tax98ZenkiYosan)
                                Call SetGrid(KoutinToFrom, 10, Tax97ZenkiYosan)

                                '前会計年度引継ぎ予算額
                                'グリッド上でのゼロモード対応
                                ZennenPrice = DelKakko(VB.Trim(grdYosan.Item(4, KoutinToFrom).Value))

                                'グリッド上でのゼロモード対応
                                ZenkiYosan = DelKakko(VB.Trim(grdYosan.Item(5, KoutinToFrom).Value))
                            End If

                            ' Example: column 5 at 3,000 and column 4 at 2,600 gives 400 in column
                            ' 6.
                            HikakuPrice = ZenkiYosan - ZennenPrice
                            Call SetGrid(KoutinToFrom, 6, HikakuPrice)

                        End If

                        ' Moves one level up for the next pass.
                        intTotalCode = PubGetTotalCode(intTotalCode)

                    Loop

                    ' Revenue and expenditure totals of the three activity sections are fetched
                    ' once, after all parent totals are saved. They are reused by the three
                    ' balance rows and by the period-end change.
                    ZenkiYosanJigyou = PubGetPriceInfo(ClassKamoku.KAMOKU_SIKIN.KAMOKU_JIGYO_SYUNYU, SetUpNo)
                    Tax99ZenkiYosanJigyou = PubGetTax99Info(ClassKamoku.KAMOKU_SIKIN.KAMOKU_JIGYO_SYUNYU, SetUpNo)
                    Tax98ZenkiYosanJigyou = PubGetTax98Info(ClassKamoku.KAMOKU_SIKIN.KAMOKU_JIGYO_SYUNYU, SetUpNo)
                    Tax97ZenkiYosanJigyou = PubGetTax97Info(ClassKamoku.KAMOKU_SIKIN.KAMOKU_JIGYO_SYUNYU, SetUpNo)
                    Tax91ZenkiYosanJigyou = PubGetTax91Info(ClassKamoku.KAMOKU_SIKIN.KAMOKU_JIGYO_SYUNYU, SetUpNo)

                    ZenkiYosanJigyouShishutu = PubGetPriceInfo(ClassKamoku.KAMOKU_SIKIN.KAMOKU_JIGYO_SISYUTU, SetUpNo)
                    Tax99ZenkiYosanJigyouShishutu = PubGetTax99Info(ClassKamoku.KAMOKU_SIKIN.KAMOKU_JIGYO_SISYUTU, SetUpNo)
                    Tax98ZenkiYosanJigyouShishutu = PubGetTax98Info(ClassKamoku.KAMOKU_SIKIN.KAMOKU_JIGYO_SISYUTU, SetUpNo)
                    Tax97ZenkiYosanJigyouShishutu = PubGetTax97Info(ClassKamoku.KAMOKU_SIKIN.KAMOKU_JIGYO_SISYUTU, SetUpNo)
                    Tax91ZenkiYosanJigyouShishutu = PubGetTax91Info(ClassKamoku.KAMOKU_SIKIN.KAMOKU_JIGYO_SISYUTU, SetUpNo)

                    ZenkiYosanSisetsu = PubGetPriceInfo(ClassKamoku.KAMOKU_SIKIN.KAMOKU_SISETU_SYUNYU, SetUpNo)
                    Tax99ZenkiYosanSisetsu = PubGetTax99Info(ClassKamoku.KAMOKU_SIKIN.KAMOKU_SISETU_SYUNYU, SetUpNo)
                    Tax98ZenkiYosanSisetsu = PubGetTax98Info(ClassKamoku.KAMOKU_SIKIN.KAMOKU_SISETU_SYUNYU, SetUpNo)
                    Tax97ZenkiYosanSisetsu = PubGetTax97Info(ClassKamoku.KAMOKU_SIKIN.KAMOKU_SISETU_SYUNYU, SetUpNo)
                    Tax91ZenkiYosanSisetsu = PubGetTax91Info(ClassKamoku.KAMOKU_SIKIN.KAMOKU_SISETU_SYUNYU, SetUpNo)

                    ZenkiYosanSisetsuShishutu = PubGetPriceInfo(ClassKamoku.KAMOKU_SIKIN.KAMOKU_SISETU_SISYUTU, SetUpNo)
                    Tax99ZenkiYosanSisetsuShishutu = PubGetTax99Info(ClassKamoku.KAMOKU_SIKIN.KAMOKU_SISETU_SISYUTU, SetUpNo)
                    Tax98ZenkiYosanSisetsuShishutu = PubGetTax98Info(ClassKamoku.KAMOKU_SIKIN.KAMOKU_SISETU_SISYUTU, SetUpNo)
                    Tax97ZenkiYosanSisetsuShishutu = PubGetTax97Info(ClassKamoku.KAMOKU_SIKIN.KAMOKU_SISETU_SISYUTU, SetUpNo)
                    Tax91ZenkiYosanSisetsuShishutu = PubGetTax91Info(ClassKamoku.KAMOKU_SIKIN.KAMOKU_SISETU_SISYUTU, SetUpNo)

                    ZenkiYosanSonota = PubGetPriceInfo(ClassKamoku.KAMOKU_SIKIN.KAMOKU_SONOTA_SYUNYU, SetUpNo)
                    Tax99ZenkiYosanSonota = PubGetTax99Info(ClassKamoku.KAMOKU_SIKIN.KAMOKU_SONOTA_SYUNYU, SetUpNo)
                    Tax98ZenkiYosanSonota = PubGetTax98Info(ClassKamoku.KAMOKU_SIKIN.KAMOKU_SONOTA_SYUNYU, SetUpNo)
                    Tax97ZenkiYosanSonota = PubGetTax97Info(ClassKamoku.KAMOKU_SIKIN.KAMOKU_SONOTA_SYUNYU, SetUpNo)
                    Tax91ZenkiYosanSonota = PubGetTax91Info(ClassKamoku.KAMOKU_SIKIN.KAMOKU_SONOTA_SYUNYU, SetUpNo)

                    ZenkiYosanSonotaShishutu = PubGetPriceInfo(ClassKamoku.KAMOKU_SIKIN.KAMOKU_SONOTA_SISYUTU, SetUpNo)
                    Tax99ZenkiYosanSonotaShishutu = PubGetTax99Info(ClassKamoku.KAMOKU_SIKIN.KAMOKU_SONOTA_SISYUTU, SetUpNo)
                    Tax98ZenkiYosanSonotaShishutu = PubGetTax98Info(ClassKamoku.KAMOKU_SIKIN.KAMOKU_SONOTA_SISYUTU, SetUpNo)
                    Tax97ZenkiYosanSonotaShishutu = PubGetTax97Info(ClassKamoku.KAMOKU_SIKIN.KAMOKU_SONOTA_SISYUTU, SetUpNo)
                    Tax91ZenkiYosanSonotaShishutu = PubGetTax91Info(ClassKamoku.KAMOKU_SIKIN.KAMOKU_SONOTA_SISYUTU, SetUpNo)

                    '**************事業活動収支差額マスター登録設定*******************
                    .MoveFirst()
                    ' Find-or-add, as above, for the business activity balance row.
                    .Find("固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_JIGYOU_SAGAKU)
                    If .EOF Then
                        .AddNew()
                        .Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_JIGYOU_SAGAKU
                        .Fields("事業区分").Value = BusinessType
                        .Fields("設定回数").Value = SetUpNo
                    End If

                    ' The balance is revenue minus expenditure in each column, e.g. 5,000 revenue
                    ' and 4,200 expenditure gives 800. The same rule applies to each
                    ' internal-transaction column.
                    EntPrice = ZenkiYosanJigyou - ZenkiYosanJigyouShishutu
                    EntTax99 = Tax99ZenkiYosanJigyou - Tax99ZenkiYosanJigyouShishutu
                    EntTax98 = Tax98ZenkiYosanJigyou - Tax98ZenkiYosanJigyouShishutu
                    EntTax97 = Tax97ZenkiYosanJigyou - Tax97ZenkiYosanJigyouShishutu
                    EntTax91 = Tax91ZenkiYosanJigyou - Tax91ZenkiYosanJigyouShishutu

                    .Fields("予算額").Value = EntPrice
                    .Fields("内部取引_99").Value = EntTax99
                    .Fields("内部取引_98").Value = EntTax98
                    .Fields("内部取引_97").Value = EntTax97
                    .Fields("内部取引_91").Value = EntTax91
                    ' Saved before the grid is touched, so a missing grid row does not stop the
                    ' table update.
                    .Update()

                    ' The grid update follows the same two-mode pattern as the total loop: column
                    ' 6 ends up as column 5 minus column 4.
                    KoutinToFrom = GetTargetRow(ClassKamoku.KAMOKU_SIKIN.KAMOKU_JIGYOU_SAGAKU)

                    If KoutinToFrom >= 0 Then
                        '予算が修正されるかどうかで当期の使用するセルが異なる
                        '今回予算
                        If optEditZenYosan.Checked = False Then
                            ' Current-budget mode uses the same column choice as the entered row.
                            Call SetGrid(KoutinToFrom, 5, EntPrice)

                            Call SetGrid(KoutinToFrom, 8, EntTax99)
                            Call SetGrid(KoutinToFrom, 9, EntTax98)
                            Call SetGrid(KoutinToFrom, 10, EntTax97)
                            '前会計年度引継ぎ予算額
                            'グリッド上でのゼロモード対応
                            ZennenPrice = DelKakko(VB.Trim(grdYosan.Item(4, KoutinToFrom).Value))
                        Else
                            ' In previous-budget mode the computed balance goes to column 4 and
                            ' becomes the comparison base, and the values shown in column 5 are
                            ' read back. Those read-back values stay in EntPrice and the tax
                            ' variables until the next section replaces them.
                            Call SetGrid(KoutinToFrom, 4, EntPrice)

                            Call SetGrid(KoutinToFrom, 8, EntTax99)
                            Call SetGrid(KoutinToFrom, 9, EntTax98)
                            Call SetGrid(KoutinToFrom, 10, EntTax97)

                            '前会計年度引継ぎ予算額
                            ZennenPrice = EntPrice
                            'グリッド上でのゼロモード対応
                            EntPrice = DelKakko(VB.Trim(grdYosan.Item(5, KoutinToFrom).Value))

                            EntTax99 = DelKakko(VB.Trim(grdYosan.Item(8, KoutinToFrom).Value))
                            EntTax98 = DelKakko(VB.Trim(grdYosan.Item(9, KoutinToFrom).Value))
                            EntTax97 = DelKakko(VB.Trim(grdYosan.Item(10, KoutinToFrom).Value))
                        End If

                        '比較増減
                        HikakuPrice = EntPrice - ZennenPrice
                        Call SetGrid(KoutinToFrom, 6, HikakuPrice)
                    End If

                    '**************施設整備等収支差額マスター登録設定*******************
                    .MoveFirst()
                    ' Facility section: the same find-or-add, subtraction and grid steps as the
                    ' business section, using the facility revenue and expenditure totals.
                    .Find("固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_SISETU_SAGAKU)
                    If .EOF Then
                        .AddNew()
                        .Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_SISETU_SAGAKU
                        .Fields("事業区分").Value = BusinessType
                        .Fields("設定回数").Value = SetUpNo
                    End If

                    ' Example: facility revenue 200 and expenditure 500 gives -300, and a negative
                    ' balance is stored as it is.
                    EntPrice = ZenkiYosanSisetsu - ZenkiYosanSisetsuShishutu
                    EntTax99 = Tax99ZenkiYosanSisetsu - Tax99ZenkiYosanSisetsuShishutu
                    EntTax98 = Tax98ZenkiYosanSisetsu - Tax98ZenkiYosanSisetsuShishutu
                    EntTax97 = Tax97ZenkiYosanSisetsu - Tax97ZenkiYosanSisetsuShishutu
                    EntTax91 = Tax91ZenkiYosanSisetsu - Tax91ZenkiYosanSisetsuShishutu

                    .Fields("予算額").Value = EntPrice
                    .Fields("内部取引_99").Value = EntTax99
                    .Fields("内部取引_98").Value = EntTax98
                    .Fields("内部取引_97").Value = EntTax97
                    .Fields("内部取引_91").Value = EntTax91
                    .Update()

                    KoutinToFrom = GetTargetRow(ClassKamoku.KAMOKU_SIKIN.KAMOKU_SISETU_SAGAKU)

                    If KoutinToFrom >= 0 Then
                        '予算が修正されるかどうかで当期の使用するセルが異なる
                        '今回予算
                        If optEditZenYosan.Checked = False Then
                            ' Same column choice as the other balance rows.
                            Call SetGrid(KoutinToFrom, 5, EntPrice)
                            Call SetGrid(KoutinToFrom, 8, EntTax99)
                            Call SetGrid(KoutinToFrom, 9, EntTax98)
                            Call SetGrid(KoutinToFrom, 10, EntTax97)

                            '前会計年度引継ぎ予算額
                            'グリッド上でのゼロモード対応
                            ZennenPrice = DelKakko(VB.Trim(grdYosan.Item(4, KoutinToFrom).Value))
                        Else
                            Call SetGrid(KoutinToFrom, 4, EntPrice)

                            Call SetGrid(KoutinToFrom, 8, EntTax99)
                            Call SetGrid(KoutinToFrom, 9, EntTax98)
                            Call SetGrid(KoutinToFrom, 10, EntTax97)

                            '前会計年度引継ぎ予算額
                            ZennenPrice = EntPrice
                            'グリッド上でのゼロモード対応
                            EntPrice = DelKakko(VB.Trim(grdYosan.Item(5, KoutinToFrom).Value))

                            EntTax99 = DelKakko(VB.Trim(grdYosan.Item(8, KoutinToFrom).Value))
                            EntTax98 = DelKakko(VB.Trim(grdYosan.Item(9, KoutinToFrom).Value))
                            EntTax97 = DelKakko(VB.Trim(grdYosan.Item(10, KoutinToFrom).Value))
                        End If

                        '比較増減
                        HikakuPrice = EntPrice - ZennenPrice
                        Call SetGrid(KoutinToFrom, 6, HikakuPrice)
                    End If

                    '**************その他収支差額マスター登録設定*******************
                    .MoveFirst()
                    ' Other-activities section, built the same way from its own revenue and
                    ' expenditure totals.
                    .Find("固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_SONOTA_SAGAKU)
                    If .EOF Then
                        .AddNew()
                        .Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_SONOTA_SAGAKU
                        .Fields("事業区分").Value = BusinessType
                        .Fields("設定回数").Value = SetUpNo
                    End If

                    ' Example: 150 revenue and 100 expenditure gives 50.
                    EntPrice = ZenkiYosanSonota - ZenkiYosanSonotaShishutu
                    EntTax99 = Tax99ZenkiYosanSonota - Tax99ZenkiYosanSonotaShishutu
                    EntTax98 = Tax98ZenkiYosanSonota - Tax98ZenkiYosanSonotaShishutu
                    EntTax97 = Tax97ZenkiYosanSonota - Tax97ZenkiYosanSonotaShishutu
                    EntTax91 = Tax91ZenkiYosanSonota - Tax91ZenkiYosanSonotaShishutu

                    .Fields("予算額").Value = EntPrice
                    .Fields("内部取引_99").Value = EntTax99
                    .Fields("内部取引_98").Value = EntTax98
                    .Fields("内部取引_97").Value = EntTax97
                    .Fields("内部取引_91").Value = EntTax91
                    .Update()

                    'その他活動収支差額
                    KoutinToFrom = GetTargetRow(ClassKamoku.KAMOKU_SIKIN.KAMOKU_SONOTA_SAGAKU)

                    If KoutinToFrom >= 0 Then
                        '予算が修正されるかどうかで当期の使用するセルが異なる
                        '今回予算
                        If optEditZenYosan.Checked = False Then
                            ' Same column choice as the other balance rows.
                            Call SetGrid(KoutinToFrom, 5, EntPrice)

                            Call SetGrid(KoutinToFrom, 8, EntTax99)
                            Call SetGrid(KoutinToFrom, 9, EntTax98)
                            Call SetGrid(KoutinToFrom, 10, EntTax97)
                            '前会計年度引継ぎ予算額
                            'グリッド上でのゼロモード対応
                            ZennenPrice = DelKakko(VB.Trim(grdYosan.Item(4, KoutinToFrom).Value))
                        Else
                            Call SetGrid(KoutinToFrom, 4, EntPrice)

                            Call SetGrid(KoutinToFrom, 8, EntTax99)
                            Call SetGrid(KoutinToFrom, 9, EntTax98)
                            Call SetGrid(KoutinToFrom, 10, EntTax97)
                            '前会計年度引継ぎ予算額
                            ZennenPrice = EntPrice
                            'グリッド上でのゼロモード対応
                            EntPrice = DelKakko(VB.Trim(grdYosan.Item(5, KoutinToFrom).Value))

                            EntTax99 = DelKakko(VB.Trim(grdYosan.Item(8, KoutinToFrom).Value))
                            EntTax98 = DelKakko(VB.Trim(grdYosan.Item(9, KoutinToFrom).Value))
                            EntTax97 = DelKakko(VB.Trim(grdYosan.Item(10, KoutinToFrom).Value))
                        End If

                        '比較増減
                        HikakuPrice = EntPrice - ZennenPrice
                        Call SetGrid(KoutinToFrom, 6, HikakuPrice)
                    End If

                    ' The reserve row is not recomputed. Its amounts are taken from whichever grid
                    ' column the current mode edits, column 5 or column 4, and if the row is
                    ' absent from the grid these variables stay 0.
                    KoutinToFrom = GetTargetRow(ClassKamoku.KAMOKU_SIKIN.KAMOKU_YOBI)

                    If KoutinToFrom >= 0 Then
                        If optEditZenYosan.Checked = False Then
                            ZenkiYosanSagakuShishutuTotal = VB.Trim(grdYosan.Item(5, KoutinToFrom).Value)
                            Tax99ZenkiYosanSagakuShishutuTotal = VB.Trim(grdYosan.Item(8, KoutinToFrom).Value)
                            Tax98ZenkiYosanSagakuShishutuTotal = VB.Trim(grdYosan.Item(9, KoutinToFrom).Value)
                            Tax97ZenkiYosanSagakuShishutuTotal = VB.Trim(grdYosan.Item(10, KoutinToFrom).Value)
                        Else
                            ZenkiYosanSagakuShishutuTotal = VB.Trim(grdYosan.Item(4, KoutinToFrom).Value)
                            Tax99ZenkiYosanSagakuShishutuTotal = VB.Trim(grdYosan.Item(8, KoutinToFrom).Value)
                            Tax98ZenkiYosanSagakuShishutuTotal = VB.Trim(grdYosan.Item(9, KoutinToFrom).Value)
                            Tax97ZenkiYosanSagakuShishutuTotal = VB.Trim(grdYosan.Item(10, KoutinToFrom).Value)
                        End If
                    End If

                    ' A fresh structure is created on each click, so nothing from an earlier click
                    ' carries over. If the reserve-transfer row is not on the grid, its amounts
                    ' are those given by New.
                    st = New stYosanKingaku
                    KoutinToFrom = GetTargetRow(ClassKamoku.KAMOKU_SIKIN.KAMOKU_YOBI_FURIKAE)

                    ' When the row is found, the amount comes from column 5 or 4 according to the
                    ' mode, and the tax amounts from columns 8 to 10.
                    If KoutinToFrom >= 0 Then
                        If optEditZenYosan.Checked = False Then
                            st.Kingaku = VB.Trim(grdYosan.Item(5, KoutinToFrom).Value)
                            st.Tax99 = VB.Trim(grdYosan.Item(8, KoutinToFrom).Value)
                            st.Tax98 = VB.Trim(grdYosan.Item(9, KoutinToFrom).Value)
                            st.Tax97 = VB.Trim(grdYosan.Item(10, KoutinToFrom).Value)
                        Else
                            st.Kingaku = VB.Trim(grdYosan.Item(4, KoutinToFrom).Value)
                            st.Tax99 = VB.Trim(grdYosan.Item(8, KoutinToFrom).Value)
                            st.Tax98 = VB.Trim(grdYosan.Item(9, KoutinToFrom).Value)
                            st.Tax97 = VB.Trim(grdYosan.Item(10, KoutinToFrom).Value)
                        End If
                    End If

                    '**************当期末支払資金増減額 マスター登録設定*******************
                    .MoveFirst()
                    ' Period-end change row: find or add it in the shared recordset.
                    .Find("固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_SAGAKU)
                    If .EOF Then
                        .AddNew()
                        .Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_SAGAKU
                        .Fields("事業区分").Value = BusinessType
                        .Fields("設定回数").Value = SetUpNo
                    End If

                    ' Sum of the three section balances minus the reserve amount, then minus the
                    ' reserve-transfer amount below. Example: 800 + (-300) + 50 - 100 = 450, and
                    ' with 20 in the transfer row the stored value is 430.
                    EntPrice = (ZenkiYosanJigyou - ZenkiYosanJigyouShishutu) + (ZenkiYosanSisetsu - ZenkiYosanSisetsuShishutu) + (ZenkiYosanSonota - ZenkiYosanSonotaShishutu) _
                            - ZenkiYosanSagakuShishutuTotal

                    EntTax99 = (Tax99ZenkiYosanJigyou - Tax99ZenkiYosanJigyouShishutu) + (Tax99ZenkiYosanSisetsu - Tax99ZenkiYosanSisetsuShishutu) + (Tax99ZenkiYosanSonota - Tax99ZenkiYosanSonotaShishutu) _
                            - Tax99ZenkiYosanSagakuShishutuTotal
                    EntTax98 = (Tax98ZenkiYosanJigyou - Tax98ZenkiYosanJigyouShishutu) + (Tax98ZenkiYosanSisetsu - Tax98ZenkiYosanSisetsuShishutu) + (Tax98ZenkiYosanSonota - Tax98ZenkiYosanSonotaShishutu) _
                            - Tax98ZenkiYosanSagakuShishutuTotal
                    EntTax97 = (Tax97ZenkiYosanJigyou - Tax97ZenkiYosanJigyouShishutu) + (Tax97ZenkiYosanSisetsu - Tax97ZenkiYosanSisetsuShishutu) + (Tax97ZenkiYosanSonota - Tax97ZenkiYosanSonotaShishutu) _
                            - Tax97ZenkiYosanSagakuShishutuTotal
                    EntTax91 = (Tax91ZenkiYosanJigyou - Tax91ZenkiYosanJigyouShishutu) + (Tax91ZenkiYosanSisetsu - Tax91ZenkiYosanSisetsuShishutu) + (Tax91ZenkiYosanSonota - Tax91ZenkiYosanSonotaShishutu) _
                            - Tax91ZenkiYosanSagakuShishutuTotal

                    ' Deducts the reserve-transfer amounts held in st.
                    EntPrice = EntPrice - st.Kingaku
                    EntTax99 = EntTax99 - st.Tax99
                    EntTax98 = EntTax98 - st.Tax98
                    EntTax97 = EntTax97 - st.Tax97
                    EntTax91 = EntTax91 - st.Tax91

                    .Fields("予算額").Value = EntPrice
                    .Fields("内部取引_99").Value = EntTax99
                    .Fields("内部取引_98").Value = EntTax98
                    .Fields("内部取引_97").Value = EntTax97
                    .Fields("内部取引_91").Value = EntTax91
                    ' Saved before the grid step; EntPrice keeps this computed value through the
                    ' grid step, because neither branch below reassigns it.
                    .Update()

                    KoutinToFrom = GetTargetRow(ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_SAGAKU)

                    If KoutinToFrom >= 0 Then
                        '予算が修正されるかどうかで当期の使用するセルが異なる
                        '今回予算
                        If optEditZenYosan.Checked = False Then
                            Call SetGrid(KoutinToFrom, 5, EntPrice)

                            Call SetGrid(KoutinToFrom, 8, EntTax99)
                            Call SetGrid(KoutinToFrom, 9, EntTax98)
                            Call SetGrid(KoutinToFrom, 10, EntTax97)
                            '前会計年度引継ぎ予算額
                            'グリッド上でのゼロモード対応
                            ZennenPrice = DelKakko(VB.Trim(grdYosan.Item(4, KoutinToFrom).Value))
                            '比較増減
                            HikakuPrice = EntPrice - ZennenPrice

                        Else
                            ' In previous-budget mode the new value goes to column 4 and column 5
                            ' is read as the base, so the comparison is base minus new. In both
                            ' modes column 6 shows column 5 minus column 4, e.g. 500 and 430 gives
                            ' 70.
                            Call SetGrid(KoutinToFrom, 4, EntPrice)

                            Call SetGrid(KoutinToFrom, 8, EntTax99)
                            Call SetGrid(KoutinToFrom, 9, EntTax98)
                            Call SetGrid(KoutinToFrom, 10, EntTax97)
                            '前会計年度引継ぎ予算額
                            'グリッド上でのゼロモード対応
                            ZennenPrice = DelKakko(VB.Trim(grdYosan.Item(5, KoutinToFrom).Value))
                            '比較増減
                            HikakuPrice = ZennenPrice - EntPrice

                        End If

                        ' Column 6 is written once for both branches.
                        Call SetGrid(KoutinToFrom, 6, HikakuPrice)

                    End If

                    .MoveFirst()
                    ' Opening balance for this setup number, read from the recordset rather than
                    ' the grid. It is read after the entered row and all totals are saved.
                    .Find("固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_ZENKIMATU_ZANDAKA)
                    If .EOF = False Then

                        'IsDBNULLしないと、空の時エラー
                        ToukiTouzanSagaku = If(IsDBNull(.Fields("予算額").Value), 0, CDec(.Fields("予算額").Value))
                        Tax99ToukiTouzanSagaku = If(IsDBNull(.Fields("内部取引_99").Value), 0, CDec(.Fields("内部取引_99").Value))
                        Tax98ToukiTouzanSagaku = If(IsDBNull(.Fields("内部取引_98").Value), 0, CDec(.Fields("内部取引_98").Value))
                        Tax97ToukiTouzanSagaku = If(IsDBNull(.Fields("内部取引_97").Value), 0, CDec(.Fields("内部取引_97").Value))
                        Tax91ToukiTouzanSagaku = If(IsDBNull(.Fields("内部取引_91").Value), 0, CDec(.Fields("内部取引_91").Value))

                    Else
                        ' A missing row counts as zero in every column.
                        ToukiTouzanSagaku = 0

                        Tax99ToukiTouzanSagaku = 0
                        Tax98ToukiTouzanSagaku = 0
                        Tax97ToukiTouzanSagaku = 0
                        Tax91ToukiTouzanSagaku = 0
                    End If

                    .MoveFirst()
                    ' The KAMOKU_GAPPEI row is read the same way and also feeds the carry-forward
                    ' sum.
                    .Find("固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_GAPPEI)
                    If .EOF = False Then

                        TotalToukimatsuTouzansaga = If(IsDBNull(.Fields("予算額").Value), 0, CDec(.Fields("予算額").Value))

                        TotalTax99ToukimatsuToukiZanka = If(IsDBNull(.Fields("内部取引_99").Value), 0, CDec(.Fields("内部取引_99").Value))
                        TotalTax98ToukimatsuToukiZanka = If(IsDBNull(.Fields("内部取引_98").Value), 0, CDec(.Fields("内部取引_98").Value))
                        TotalTax97ToukimatsuToukiZanka = If(IsDBNull(.Fields("内部取引_97").Value), 0, CDec(.Fields("内部取引_97").Value))
                        TotalTax91ToukimatsuToukiZanka = If(IsDBNull(.Fields("内部取引_91").Value), 0, CDec(.Fields("内部取引_91").Value))
                    Else
                        ' A missing row counts as zero in every column.
                        TotalToukimatsuTouzansaga = 0

                        TotalTax99ToukimatsuToukiZanka = 0
                        TotalTax98ToukimatsuToukiZanka = 0
                        TotalTax97ToukimatsuToukiZanka = 0
                        TotalTax91ToukimatsuToukiZanka = 0
                    End If

                    '次期繰越支出超過額
                    .MoveFirst()
                    ' The row was deleted before the recordset opened, so here it is normally
                    ' added anew. When the entered code is this code itself, the row saved at the
                    ' start is found instead, and its entered amounts are replaced by the sum
                    ' below.
                    .Find("固定コード =  " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_ZANDAKA)

                    If .EOF Then
                        .AddNew()
                        .Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_ZANDAKA
                        .Fields("事業区分").Value = BusinessType
                        .Fields("設定回数").Value = SetUpNo
                    End If

                    ' Carry-forward = opening balance + KAMOKU_GAPPEI amount + period-end change,
                    ' e.g. 10,000 + 0 + 430 = 10,430. The same sum is formed for each
                    ' internal-transaction column.
                    TheNextTerm_SagakuSum = ToukiTouzanSagaku + TotalToukimatsuTouzansaga + EntPrice
                    Tax99TheNextTerm_SagakuSum = Tax99ToukiTouzanSagaku + TotalTax99ToukimatsuToukiZanka + EntTax99
                    Tax98TheNextTerm_SagakuSum = Tax98ToukiTouzanSagaku + TotalTax98ToukimatsuToukiZanka + EntTax98
                    Tax97TheNextTerm_SagakuSum = Tax97ToukiTouzanSagaku + TotalTax97ToukimatsuToukiZanka + EntTax97
                    Tax91TheNextTerm_SagakuSum = Tax91ToukiTouzanSagaku + TotalTax91ToukimatsuToukiZanka + EntTax91

                    .Fields("予算額").Value = TheNextTerm_SagakuSum
                    .Fields("内部取引_99").Value = Tax99TheNextTerm_SagakuSum
                    .Fields("内部取引_98").Value = Tax98TheNextTerm_SagakuSum
                    .Fields("内部取引_97").Value = Tax97TheNextTerm_SagakuSum
                    .Fields("内部取引_91").Value = Tax91TheNextTerm_SagakuSum
                    ' Saved before the grid update; the recordset is closed right after this
                    ' section.
                    .Update()

                    KoutinToFrom = GetTargetRow(ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_ZANDAKA)

                    If KoutinToFrom >= 0 Then
                        '予算が修正されるかどうかで当期の使用するセルが異なる
                        '今回予算
                        If optEditZenYosan.Checked = False Then
                            ' Current-budget mode puts the carry-forward sums into column 5 and
                            ' tax columns 8 to 10.
                            Call SetGrid(KoutinToFrom, 5, TheNextTerm_SagakuSum)

                            Call SetGrid(KoutinToFrom, 8, Tax99TheNextTerm_SagakuSum)
                            Call SetGrid(KoutinToFrom, 9, Tax98TheNextTerm_SagakuSum)
                            Call SetGrid(KoutinToFrom, 10, Tax97TheNextTerm_SagakuSum)
                            '前会計年度引継ぎ予算額
                            'グリッド上でのゼロモード対応
                            ZennenPrice = DelKakko(VB.Trim(grdYosan.Item(4, KoutinToFrom).Value))
                        Else
                            ' Previous-budget mode puts the sum into column 4 and reads column 5
                            ' back, so column 6 shows column 5 minus column 4, as in the other
                            ' sections.
                            Call SetGrid(KoutinToFrom, 4, TheNextTerm_SagakuSum)

                            Call SetGrid(KoutinToFrom, 8, Tax99TheNextTerm_SagakuSum)
                            Call SetGrid(KoutinToFrom, 9, Tax98TheNextTerm_SagakuSum)
                            Call SetGrid(KoutinToFrom, 10, Tax97TheNextTerm_SagakuSum)
                            '前会計年度引継ぎ予算額
                            ZennenPrice = TheNextTerm_SagakuSum
                            'グリッド上でのゼロモード対応
                            TheNextTerm_SagakuSum = VB.Trim(DelKakko(grdYosan.Item(5, KoutinToFrom).Value))

                            Tax99TheNextTerm_SagakuSum = VB.Trim(DelKakko(grdYosan.Item(8, KoutinToFrom).Value))
                            Tax98TheNextTerm_SagakuSum = VB.Trim(DelKakko(grdYosan.Item(9, KoutinToFrom).Value))
                            Tax97TheNextTerm_SagakuSum = VB.Trim(DelKakko(grdYosan.Item(10, KoutinToFrom).Value))
                        End If

                        '比較増減
                        HikakuPrice = TheNextTerm_SagakuSum - ZennenPrice
                        ' Last grid write of the recalculation.
                        Call SetGrid(KoutinToFrom, 6, HikakuPrice)

                    End If

                End With
            Finally
                ' Closes the shared recordset on every path out of the block above, including
                ' exceptions.
                RecYosan.Close()
                RecYosan = Nothing
            End Try

            'コマンドボタンなどのオブジェクトの状態を元に戻す
            optEditZenYosan.Enabled = True

            ' Runs after all table writes and grid updates are complete, with SetUpCount as the
            ' argument in both modes.
            SetBeforeYosan(SetUpCount)

            ' Navigation, copy and initialise buttons are re-enabled for the next action.
            _comPreviousNext_1.Enabled = True
            comCopy.Enabled = True
            comInitialize.Enabled = True

            ' grdYosan was enabled at the start of the method, so focus normally returns to it
            ' here.
            If grdYosan.Enabled = True Then
                grdYosan.Focus()
            End If

        Finally
            ' Runs on every exit, including the early returns on non-numeric input. It resumes
            ' layout, clears the entry boxes through ClearText and switches edit mode off.
            If Checkvalue = False Then
                grdYosan.ResumeLayout()
                ClearText()
                EditMode(False)
                grdYosan.Focus()
            End If
        End Try

    End Sub

#End Region

End Class
