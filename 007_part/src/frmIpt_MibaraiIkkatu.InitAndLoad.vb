' Loads the monthly bulk accrued-payments entry form in one of three modes and fills its grid and
' header controls from the database. IniFormLoad asks MibaraiMeisaiCheckClass which mode applies,
' then runs the matching Ini* routine. That routine sets the read-only columns, rebuilds the
' business-division combo column and loads the rows. IniCmmCtrl then sets the title, the total
' labels and the target-month combo. Loaded rows go into the grid and into both iniUpdDgvList and
' updDgvList, and the account search later passes updDgvList with a row's RowID to
' SetTrgKamokuList. KeiriKubunList and keiriId, set during the mode routine, must exist before
' IniCmmCtrl looks up the division name.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Class frmIpt_MibaraiIkkatu
    Inherits System.Windows.Forms.Form

    '---------------------------------------------------------------------------------------
    ' Method    : IniFormLoad
    ' Content    : Form初期ロード処理
    '---------------------------------------------------------------------------------------
    Private Sub IniFormLoad()


        ' The flags are tested in the order new, re-edit, then journal-created, and the first true
        ' one decides the mode. If none is true, no rows are loaded and only IniCmmCtrl runs.
        Dim MiMeisaiCheck As New MibaraiMeisaiCheckClass

        If MiMeisaiCheck.IsNewMeisai Then
            Me.Cursor = Cursors.WaitCursor
            ' Each branch sets the wait cursor and restores it in Finally, so an exception while
            ' loading still leaves the normal cursor.
            Try
                dgMibaraiIkkatu.ReadOnly = False
                ' The button is enabled before IniNewMeisai runs because that routine calls
                ' comInsertRow.PerformClick. PerformClick raises Click only on a button that can
                ' be selected, so a disabled button would leave the grid without its first row.
                comInsertRow.Enabled = True
                Call IniNewMeisai()
                LabelStatus.Text = "編集可"
                LabelStatus.ForeColor = Color.White
                LabelStatus.BackColor = Color.ForestGreen
                comEntry.Enabled = True
                comDeleteRow.Enabled = True
                ' Only new mode lets the target month change. The other modes keep the month that
                ' IniCmmCtrl selects from the stored header.
                cmbOprtMonth.Enabled = True
                ' Copy availability in new mode is decided by the check object, not fixed like the
                ' other buttons.
                comCopy.Enabled = MiMeisaiCheck.CanComCopy


                SetIniFocus()

            Finally
                Me.Cursor = Cursors.Default
            End Try
        ElseIf MiMeisaiCheck.IsReWrMeisai Then
            Me.Cursor = Cursors.WaitCursor
            Try
                dgMibaraiIkkatu.ReadOnly = False
                ' 明細訂正データセット
                Call IniReWrMeisai()
                ' Totals are set only after the stored provisional rows are in the grid.
                Call MeisaiAddRow()
                SetSumTotal()
                LabelStatus.Text = "編集可"
                LabelStatus.ForeColor = Color.White
                LabelStatus.BackColor = Color.ForestGreen
                comEntry.Enabled = True
                comDeleteRow.Enabled = True
                comInsertRow.Enabled = True
                ' In re-edit mode the rows and comment can be corrected, but the month combo and
                ' copy stay disabled.
                cmbOprtMonth.Enabled = False
                comCopy.Enabled = False
            Finally
                Me.Cursor = Cursors.Default
            End Try
        ElseIf MiMeisaiCheck.IsMustIniMeisai Then
            Me.Cursor = Cursors.WaitCursor
            Try
                ' Journal-created data is shown read-only: the grid, every editing button and the
                ' month combo are disabled, and the status label turns orange-red.
                dgMibaraiIkkatu.ReadOnly = True
                '　　本登録データセット
                Call IniHontorokuMeisai()
                SetSumTotal()
                LabelStatus.Text = "仕訳作成済"
                LabelStatus.ForeColor = Color.White
                LabelStatus.BackColor = Color.OrangeRed
                comEntry.Enabled = False
                comDeleteRow.Enabled = False
                comInsertRow.Enabled = False
                cmbOprtMonth.Enabled = False
                comCopy.Enabled = False
            Finally
                Me.Cursor = Cursors.Default
            End Try
        End If
        ' Runs after every branch. It reads keiriId and KeiriKubunList, which the branch's keiriId
        ' assignment and SetCmbKeiri call have just set.
        Call IniCmmCtrl()

    End Sub
    '--------------------------------------------------------------------------------
    ' 機能：読取専用とするコントロールを設定する

    ' 引数：ByVal isReadOnly As Boolean     ：読取専用フラグ

    ' 備考：
    '--------------------------------------------------------------------------------
    Private Sub SetReadOnlyColumns(ByVal isReadOnly As Boolean)
        ' The comment box follows the flag too, so journal-created data also cannot be
        ' re-annotated.
        txtCmt.ReadOnly = isReadOnly
        Me.dgMibaraiIkkatu.Columns(IdxDgvCellColumn.RowID).ReadOnly = isReadOnly
        Me.dgMibaraiIkkatu.Columns(IdxDgvCellColumn.GyoshaCode).ReadOnly = isReadOnly
        ' The name columns stay read-only whatever the flag is. Their text is filled from account
        ' lookups; for example, SetKamokuKashikata writes the account name into the column next to
        ' the code.
        Me.dgMibaraiIkkatu.Columns(IdxDgvCellColumn.GyoshaMei).ReadOnly = True
        Me.dgMibaraiIkkatu.Columns(IdxDgvCellColumn.KeiriKubun).ReadOnly = isReadOnly
        Me.dgMibaraiIkkatu.Columns(IdxDgvCellColumn.KamokuCode).ReadOnly = isReadOnly
        Me.dgMibaraiIkkatu.Columns(IdxDgvCellColumn.KamokuMei).ReadOnly = True
        Me.dgMibaraiIkkatu.Columns(IdxDgvCellColumn.Kingaku).ReadOnly = isReadOnly
        Me.dgMibaraiIkkatu.Columns(IdxDgvCellColumn.Tekiyo).ReadOnly = isReadOnly
    End Sub
    '---------------------------------------------------------------------------------------
    ' Method    : IniNewMeisai
    ' Content    : 新規仕訳登録時の初期化
    '---------------------------------------------------------------------------------------
    Private Sub IniNewMeisai()

        ' Columns become editable for a fresh entry.
        SetReadOnlyColumns(False)

        '　シリアルNO取得
        _nowMaxRowId = GetMaxRowId()
        ' This flag marks new-entry mode; the re-edit path sets _isReWrMeisaiResist instead.
        _isNewMeisaiResist = True
        txtCmt.Text = ""

        SetCmbKeiri()
        ' In new and re-edit modes the division id comes from BusinessType, while journal-created
        ' mode uses MibaraiKeiriKubun. IniCmmCtrl uses this id to find the label text.
        keiriId = BusinessType.ToString()
        ' Both lists start empty because a new entry has no stored rows.
        iniUpdDgvList = New List(Of MibaraiIkkatuEntryClass)
        updDgvList = New List(Of MibaraiIkkatuEntryClass)

        ' Adds the first blank input row through the insert button's own Click handler.
        Call comInsertRow.PerformClick()

    End Sub
    '---------------------------------------------------------------------------------------
    ' Method    : IniReWrMeisai
    ' Content    : 再訂正仕訳の時の初期化
    '---------------------------------------------------------------------------------------
    Private Sub IniReWrMeisai()

        ' Columns become editable so the stored provisional rows can be corrected.
        SetReadOnlyColumns(False)

        '　シリアルNO取得
        _nowMaxRowId = GetMaxRowId()
        _isReWrMeisaiResist = True

        Dim retKashi As Boolean = False

        SetCmbKeiri()
        keiriId = BusinessType.ToString()

        ' Reloads the provisional rows into the grid and both lists. The result is True only when
        ' at least one detail row was read.
        retKashi = SetGdvMibaraiIkkatu()

    End Sub
    '---------------------------------------------------------------------------------------
    ' Method    : IniHontorokuMeisai
    ' Content    : 本登録時の初期化
    '---------------------------------------------------------------------------------------
    Private Sub IniHontorokuMeisai()

        ' All input columns and the comment become read-only.
        SetReadOnlyColumns(True)

        Dim retKashi As Boolean = False

        SetCmbKeiri()
        ' Journal-created mode takes the division id from MibaraiKeiriKubun, the same value its
        ' query filters on.
        keiriId = MibaraiKeiriKubun.ToString()

        ' Loads the journal-created rows into the grid and both lists.
        Call SetGdvHontoroku()

    End Sub
    '--------------------------------------------------------------------
    ' 機能：共通コントロールを初期化する
    '
    ' 引数：なし
    ' 戻値：なし
    '
    ' 機能説明：
    '
    ' 備考：
    ' 
    '--------------------------------------------------------------------
    Private Sub IniCmmCtrl()

        '　ヘッダー年月日
        Me.Text = CStr(OperateYear) & "年" & CStr(OperateMonth) & "月分 月次未払一括入力"

        ' Amounts display with thousands separators and no decimals; for example, 1234567 shows as
        ' 1,234,567.
        dgMibaraiIkkatu.Columns(IdxDgvCellColumn.Kingaku).DefaultCellStyle.Format = "#,0" '#,0

        Dim wkSeq As Integer = 0
        Dim lastMonth As Date
        Dim nxtMonth As Date
        Dim yearMonthList As List(Of String)
        Dim fy As ComboItemClass
        ' FindID matches the KeiriKubunList entry whose Id equals keiriId. The first label then
        ' shows that division's print title, and the second shows the same title with 以外 appended.
        fy = KeiriKubunList.Find(AddressOf FindID)
        lblTotalPriceA.Text = fy.Name
        lblTotalPriceB.Text = fy.Name & "以外"

        yearMonthList = New List(Of String)
        '4月分振れる年月Mapping
        cmbOprtMonth.Items.Clear()

        ' OperateYear and OperateMonth are joined as year/month and parsed as the first day of
        ' that month. AddMonths(1) then crosses the year boundary correctly, so month 12 gives
        ' month 1 of the following year.
        lastMonth = DateTime.Parse(OperateYear & "/" & OperateMonth)

        nxtMonth = lastMonth.AddMonths(1)

        Dim lastYearMonth As Integer
        ' Year and month pack into a yyyymm integer, year*100+month. For month 12 of year Y the
        ' next value is (Y+1)*100+1, not Y*100+13.
        lastYearMonth = (lastMonth.Year * 100) + lastMonth.Month

        Dim nxtYearmonth As Integer
        nxtYearmonth = (nxtMonth.Year * 100) + nxtMonth.Month

        ' wkSeq is the yyyymm already stored on a provisional or journal-created header, or 0 when
        ' there is none.
        wkSeq = GetMibYearMonth()
        ' Fills the combo with the current month and, unless OperateMonth equals
        ' FISCAL_MONTH_LAST, the following month.
        Call SetCmbOprtYearMonth(lastYearMonth, nxtYearmonth, FISCAL_MONTH_LAST)

        ' With nothing stored, the current month is selected, since it is always added first.
        If wkSeq = 0 Then
            cmbOprtMonth.SelectedIndex = 0
        Else
            ' Otherwise the item whose Data equals the stored yyyymm is selected. If no item
            ' matches, the combo is left with no selection.
            Me.cmbOprtMonth.SelectedIndex = -1
            For i As Integer = 0 To cmbOprtMonth.Items.Count - 1
                Dim Cobbox As ComboItem
                Cobbox = cmbOprtMonth.Items(i)
                If Cobbox.Data > 0 Then
                    If wkSeq = CType(cmbOprtMonth.Items(i), ComboItem).Data Then
                        Me.cmbOprtMonth.SelectedIndex = i
                        Exit For
                    End If
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' Builds 年/月 display text from a yyyymm integer by cutting its string at the STR_IDX_*
    ''' positions. Integer.Parse drops a leading zero, so month 04 shows as 4. Each item keeps the
    ''' yyyymm integer as its Data, which IniCmmCtrl compares with the stored month.
    ''' </summary>
    Private Sub SetCmbOprtYearMonth(ByVal yearMonth As Integer, ByVal yearNxtMonth As Integer, ByVal fiscalMonth As Integer)
        ' 対象年月をセットする。
        Dim strYear As String
        strYear = String.Format("{0}年{1}月", _
                                    Integer.Parse(yearMonth.ToString.Substring(STR_IDX_YEAR_START, STR_LEN_YEAR)), _
                                    Integer.Parse(yearMonth.ToString.Substring(STR_IDX_MONTH_START, STR_LEN_MONTH)))

        Dim nxtYear As String
        nxtYear = String.Format("{0}年{1}月", _
                                    Integer.Parse(yearNxtMonth.ToString.Substring(STR_IDX_YEAR_START, STR_LEN_YEAR)), _
                                    Integer.Parse(yearNxtMonth.ToString.Substring(STR_IDX_MONTH_START, STR_LEN_MONTH)))


        Me.cmbOprtMonth.Items.Add(New ComboItem(strYear, yearMonth, ""))
        ' When OperateMonth equals fiscalMonth the next month is not added, leaving a single
        ' choice.
        If OperateMonth <> fiscalMonth Then

            Me.cmbOprtMonth.Items.Add(New ComboItem(nxtYear, yearNxtMonth, ""))
        End If

    End Sub

    ''' <summary>
    ''' 登録済みの未払年月を取得する
    ''' </summary>
    ''' <returns></returns>
    Private Function GetMibYearMonth() As String
        ' Stays 0 when no header matches or the stored value is null.
        Dim wkSeq As Integer = 0

        Try
            Dim objRecordset As ADODB.Recordset
            Dim strSQL As New System.Text.StringBuilder
            strSQL.AppendLine("SELECT")
            strSQL.AppendLine("  未払年月 ")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine("  M_月次一括未払")
            strSQL.AppendLine("WHERE")
            ' Matches headers in either provisional or journal-created status; only the first
            ' returned row is read.
            strSQL.AppendLine("  登録区別" & SQL_WHERE_KARITOROKU)
            strSQL.AppendLine("  Or 登録区別" & SQL_WHERE_DENPYOSAKUSEIZUMI)

            objRecordset = New ADODB.Recordset

            ' A forward-only, read-only cursor is enough because at most one row is read.
            Call objRecordset.Open(strSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            Try
                If objRecordset.EOF = False Then
                    If objRecordset.Fields("未払年月").Value IsNot DBNull.Value Then
                        wkSeq = Integer.Parse(CStr(objRecordset.Fields("未払年月").Value))
                    End If
                End If
            Finally
                ' Closed in Finally so the recordset is closed even if parsing the value throws.
                objRecordset.Close()
            End Try
        Finally
        End Try
        Return wkSeq
    End Function
    ''' <summary>
    ''' Predicate for List.Find; it compares each item's Id with the form's current keiriId.
    ''' </summary>
    Private Function FindID(ByVal keiriKubun As ComboItemClass) As Boolean
        If keiriKubun.Id = keiriId Then
            Return True
        Else
            Return False
        End If
    End Function
    '--------------------------------------------------------------------
    ' 機能：科目一括にデータセットする A2

    ' 引数：なし

    ' 戻値：なし

    ' 機能説明：
    ' 　月次未払一括入力行作成データセット処理

    ' 備考：
    '
    '--------------------------------------------------------------------
    Private Function SetGdvMibaraiIkkatu() As Boolean
        ' The result stays False unless at least one detail row is loaded.
        SetGdvMibaraiIkkatu = False
        Dim objRecordsetL As ADODB.Recordset
        Dim objRecordsetR As ADODB.Recordset

        Dim strSQL As System.Text.StringBuilder
        Dim CmbKeiriList As ComboItemClass

        ' Lists, autocomplete entries and grid rows are reset first, so a reload never appends to
        ' earlier data. Redraw is suspended while filling and restored in the outer Finally.
        iniUpdDgvList = New List(Of MibaraiIkkatuEntryClass)
        updDgvList = New List(Of MibaraiIkkatuEntryClass)
        autoCompleteSource.Clear()
        SetRedraw(dgMibaraiIkkatu.Handle, 0)
        dgMibaraiIkkatu.Rows.Clear()
        Try

            strSQL = New System.Text.StringBuilder
            strSQL.AppendLine("SELECT")
            strSQL.AppendLine("  *")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine("  M_月次一括未払")
            strSQL.AppendLine("WHERE")
            ' Header query: the first provisional header supplies _updMiNo and the comment text.
            ' Details are read only if such a header exists.
            strSQL.AppendLine("  M_月次一括未払.登録区別" & SQL_WHERE_KARITOROKU)


            objRecordsetL = New ADODB.Recordset

            Call objRecordsetL.Open(strSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

            Try
                If objRecordsetL.EOF = False Then
                    _updMiNo = CInt(objRecordsetL.Fields("未払No").Value)
                    txtCmt.Text = CStr(objRecordsetL.Fields("摘要").Value)
                    strSQL = New System.Text.StringBuilder
                    strSQL.AppendLine("SELECT")
                    strSQL.AppendLine("  *")
                    strSQL.AppendLine("FROM")
                    strSQL.AppendLine("  ((M_月次一括未払")
                    strSQL.AppendLine("  INNER JOIN M_月次一括未払入力明細 ON M_月次一括未払.未払No = M_月次一括未払入力明細.未払No)")
                    ' M_科目_L is the credit account and M_科目_R the debit account, both joined by
                    ' fixed code. Rows where either side's business division differs from
                    ' MibaraiKeiriKubun are filtered out, and so are rows whose account has no
                    ' match in M_科目.
                    strSQL.AppendLine("  LEFT JOIN M_科目 AS M_科目_L ON M_月次一括未払入力明細.貸方固定コード = M_科目_L.固定コード)")
                    strSQL.AppendLine("  LEFT JOIN M_科目 AS M_科目_R ON M_月次一括未払入力明細.借方固定コード = M_科目_R.固定コード")
                    strSQL.AppendLine("WHERE")
                    strSQL.AppendLine("  M_月次一括未払.登録区別" & SQL_WHERE_KARITOROKU)
                    strSQL.AppendLine("   AND M_科目_L.事業区分 = " & CStr(MibaraiKeiriKubun))
                    strSQL.AppendLine("   AND M_科目_R.事業区分 = " & CStr(MibaraiKeiriKubun))
                    strSQL.AppendLine("ORDER BY")
                    strSQL.AppendLine("  貸方科目コード,")
                    strSQL.AppendLine("  M_月次一括未払入力明細.事業区分,")
                    strSQL.AppendLine("  M_科目_R.科目コード")


                    objRecordsetR = New ADODB.Recordset

                    Call objRecordsetR.Open(strSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

                    Try
                        If objRecordsetR.EOF = False Then
                            Do Until objRecordsetR.EOF
                                Dim rowAddNewIni As New MibaraiIkkatuEntryClass

                                '経理区分
                                CmbKeiriList = New ComboItemClass(CType(objRecordsetR.Fields("M_月次一括未払入力明細.事業区分").Value, String), CType(objRecordsetR.Fields("事業区分印刷タイトル").Value, String))

                                rowAddNewIni.MiNo = CType(objRecordsetR.Fields("M_月次一括未払.未払No").Value, String)
                                rowAddNewIni.RowID = CType(objRecordsetR.Fields("RowID").Value, String)
                                rowAddNewIni.KoteiGyoshaCode = CType(objRecordsetR.Fields("貸方固定コード").Value, String)
                                ' The stored credit code is shown only when it still equals the
                                ' account code currently held for that fixed code; otherwise the
                                ' code cell is left blank.
                                If objRecordsetR.Fields("貸方科目コード").Value = objRecordsetR.Fields("M_科目_L.科目コード").Value Then
                                    rowAddNewIni.GyoshaCode = CType(objRecordsetR.Fields("貸方科目コード").Value, String)
                                Else
                                    rowAddNewIni.GyoshaCode = ""
                                End If

                                ' Credit names lose their 未払い or 未払 wording, except for the
                                ' account whose fixed code is KAMOKU_FUSAI_SONOTA_JIGYOU, which
                                ' keeps its full name.
                                If CDbl(rowAddNewIni.KoteiGyoshaCode) <> ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_SONOTA_JIGYOU Then
                                    ' 未払い is tested first because replacing only 未払 would leave
                                    ' the trailing い in the name.
                                    If objRecordsetR.Fields("M_科目_L.科目名").Value.ToString.StartsWith("未払い") Then
                                        rowAddNewIni.GyoshaMei = objRecordsetR.Fields("M_科目_L.科目名").Value.ToString.Replace("未払い", "").Trim
                                    Else
                                        rowAddNewIni.GyoshaMei = objRecordsetR.Fields("M_科目_L.科目名").Value.ToString.Replace("未払", "").Trim
                                    End If
                                Else
                                    rowAddNewIni.GyoshaMei = objRecordsetR.Fields("M_科目_L.科目名").Value.ToString
                                End If

                                rowAddNewIni.KeiriKubun = CmbKeiriList

                                '事業名
                                rowAddNewIni.KoteiKamokuCode = CType(objRecordsetR.Fields("借方固定コード").Value, String)

                                ' The debit side follows the same rule: a code that no longer
                                ' matches the master is blanked.
                                If objRecordsetR.Fields("借方科目コード").Value = objRecordsetR.Fields("M_科目_R.科目コード").Value Then
                                    rowAddNewIni.KamokuCode = CType(objRecordsetR.Fields("借方科目コード").Value, String)
                                Else
                                    rowAddNewIni.KamokuCode = ""
                                End If
                                rowAddNewIni.KamokuMei = CType(objRecordsetR.Fields("M_科目_R.科目名").Value, String)
                                rowAddNewIni.Kingaku = CType(objRecordsetR.Fields("借方金額").Value, String)
                                rowAddNewIni.Tekiyo = objRecordsetR.Fields("M_月次一括未払入力明細.摘要").Value.ToString
                                ' Each distinct non-empty summary is added once to the
                                ' autocomplete source.
                                If String.IsNullOrEmpty(rowAddNewIni.Tekiyo) = False Then
                                    If autoCompleteSource.Contains(rowAddNewIni.Tekiyo) = False Then
                                        If rowAddNewIni.Tekiyo <> "" Then
                                            autoCompleteSource.Add(rowAddNewIni.Tekiyo)
                                        End If
                                    End If
                                End If
                                ' The entry is added to both lists, and the grid row is built from
                                ' its AddNewRowArry.
                                iniUpdDgvList.Add(rowAddNewIni)
                                updDgvList.Add(rowAddNewIni)
                                dgMibaraiIkkatu.Rows.Add(rowAddNewIni.AddNewRowArry)

                                objRecordsetR.MoveNext()

                            Loop
                            ' Set only after the loop, so an empty detail result keeps False.
                            SetGdvMibaraiIkkatu = True
                        End If
                    Finally
                        objRecordsetR.Close()
                    End Try
                End If
            Finally
                ' Each recordset is closed in its own Finally, inner one first.
                objRecordsetL.Close()
            End Try

        Finally
            SetRedraw(dgMibaraiIkkatu.Handle, 1)
            Me.dgMibaraiIkkatu.Refresh()
        End Try
    End Function
    ''--------------------------------------------------------------------
    '' 機能：本登録データセットする

    '' 引数：なし

    '' 戻値：なし

    '' 機能説明：
    ''
    '' 備考：
    ''--------------------------------------------------------------------
    Private Function SetGdvHontoroku() As Boolean
        ' Unlike the provisional loader, one query reads header and details together, filtered on
        ' journal-created status. The credit and debit accounts are joined on both account code
        ' and fixed code, so the stored codes are shown without comparison.
        SetGdvHontoroku = False
        Dim objRecordset As ADODB.Recordset
        Dim strSQL As System.Text.StringBuilder
        Dim CmbKeiriList As ComboItemClass

        Dim updMeiDgvList As List(Of MibaraiIkkatuEntryClass)
        updMeiDgvList = New List(Of MibaraiIkkatuEntryClass)
        iniUpdDgvList = New List(Of MibaraiIkkatuEntryClass)
        updDgvList = New List(Of MibaraiIkkatuEntryClass)
        SetRedraw(dgMibaraiIkkatu.Handle, 0)
        dgMibaraiIkkatu.Rows.Clear()
        Try

            '' 仕訳作成済みか判別する
            strSQL = New System.Text.StringBuilder
            strSQL.AppendLine("SELECT")
            strSQL.AppendLine("  *")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine("  ((M_月次一括未払")
            strSQL.AppendLine("  INNER JOIN M_月次一括未払入力明細 ON M_月次一括未払.未払No = M_月次一括未払入力明細.未払No)")
            strSQL.AppendLine("  LEFT JOIN M_科目 AS M_科目_L ON")
            strSQL.AppendLine("   (M_月次一括未払入力明細.貸方科目コード = M_科目_L.科目コード)")
            strSQL.AppendLine("   AND (M_月次一括未払入力明細.貸方固定コード = M_科目_L.固定コード))")
            strSQL.AppendLine("  LEFT JOIN M_科目 AS M_科目_R ON")
            strSQL.AppendLine("   (M_月次一括未払入力明細.借方科目コード = M_科目_R.科目コード)")
            strSQL.AppendLine("   AND (M_月次一括未払入力明細.借方固定コード = M_科目_R.固定コード)")
            strSQL.AppendLine("WHERE")
            strSQL.AppendLine("  M_月次一括未払.登録区別" & SQL_WHERE_DENPYOSAKUSEIZUMI)
            strSQL.AppendLine("   AND M_科目_L.事業区分 = " & CStr(MibaraiKeiriKubun))
            strSQL.AppendLine("   AND M_科目_R.事業区分 = " & CStr(MibaraiKeiriKubun))
            strSQL.AppendLine("ORDER BY")
            strSQL.AppendLine("  貸方科目コード,")
            strSQL.AppendLine("  M_月次一括未払入力明細.事業区分,")
            strSQL.AppendLine("  M_科目_R.科目コード")


            objRecordset = New ADODB.Recordset

            Call objRecordset.Open(strSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

            Try
                If objRecordset.EOF = False Then
                    ' Header values come from the first joined row, since every detail row of one
                    ' header repeats them.
                    _updMiNo = CInt(objRecordset.Fields("M_月次一括未払.未払No").Value)
                    txtCmt.Text = CStr(objRecordset.Fields("M_月次一括未払.摘要").Value)
                    Do Until objRecordset.EOF
                        Dim rowAddNewIni As New MibaraiIkkatuEntryClass

                        '経理区分
                        CmbKeiriList = New ComboItemClass(CType(objRecordset.Fields("M_月次一括未払入力明細.事業区分").Value, String), CType(objRecordset.Fields("事業区分印刷タイトル").Value, String))

                        rowAddNewIni.RowID = CType(objRecordset.Fields("RowID").Value, String)

                        rowAddNewIni.KoteiGyoshaCode = CType(objRecordset.Fields("貸方固定コード").Value, String)
                        rowAddNewIni.GyoshaCode = CType(objRecordset.Fields("貸方科目コード").Value, String)
                        ' Name trimming follows the same prefix rule as the provisional loader.
                        If CDbl(rowAddNewIni.KoteiGyoshaCode) <> ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_SONOTA_JIGYOU Then
                            If objRecordset.Fields("M_科目_L.科目名").Value.ToString.StartsWith("未払い") Then
                                rowAddNewIni.GyoshaMei = objRecordset.Fields("M_科目_L.科目名").Value.ToString.Replace("未払い", "").Trim
                            Else
                                rowAddNewIni.GyoshaMei = objRecordset.Fields("M_科目_L.科目名").Value.ToString.Replace("未払", "").Trim
                            End If
                        Else
                            rowAddNewIni.GyoshaMei = objRecordset.Fields("M_科目_L.科目名").Value.ToString
                        End If
                        rowAddNewIni.KeiriKubun = CmbKeiriList

                        '事業名
                        rowAddNewIni.KoteiKamokuCode = CType(objRecordset.Fields("借方固定コード").Value, String)
                        rowAddNewIni.KamokuCode = CType(objRecordset.Fields("借方科目コード").Value, String)
                        rowAddNewIni.KamokuMei = CType(objRecordset.Fields("M_科目_R.科目名").Value, String)
                        rowAddNewIni.Kingaku = CType(objRecordset.Fields("借方金額").Value, String)
                        rowAddNewIni.Tekiyo = objRecordset.Fields("M_月次一括未払入力明細.摘要").Value.ToString
                        ' Non-empty summaries are added to the autocomplete source.
                        If rowAddNewIni.Tekiyo <> "" Then
                            autoCompleteSource.Add(rowAddNewIni.Tekiyo)
                        End If
                        iniUpdDgvList.Add(rowAddNewIni)
                        updDgvList.Add(rowAddNewIni)
                        dgMibaraiIkkatu.Rows.Add(rowAddNewIni.AddNewRowArry)

                        objRecordset.MoveNext()

                    Loop
                    SetGdvHontoroku = True
                End If
            Finally
                objRecordset.Close()
            End Try

        Finally
            ' Redraw is restored in Finally so the grid repaints even after a failed load.
            SetRedraw(dgMibaraiIkkatu.Handle, 1)
            Me.dgMibaraiIkkatu.Refresh()
        End Try
    End Function
    '--------------------------------------------------------------------
    ' 機能：ヘッダー経理区分コンボボックス機能をセットする

    ' 引数：なし

    ' 戻値：なし

    ' 機能説明：

    ' 備考：
    '
    '--------------------------------------------------------------------
    Private Sub SetCmbKeiri()

        ' Any exception while rebuilding the column is caught and discarded.
        Try
            ' DataGridviewのコンボボックス生成
            DenpyoMeisai.dgvCmbKeiri = New DataGridViewComboBoxColumn
            DenpyoMeisai.dgvCmbKeiri.CellTemplate = New CustomComboBoxCell()
            DenpyoMeisai.dgvCmbKeiri.ValueType = GetType(ComboItemClass)

            DenpyoMeisai.dgvCmbKeiri.DataPropertyName = DirectCast(dgMibaraiIkkatu.Columns(IdxDgvCellColumn.KeiriKubun), DataGridViewComboBoxColumn).DataPropertyName
            DenpyoMeisai.dgvCmbKeiri.HeaderText = DirectCast(dgMibaraiIkkatu.Columns(IdxDgvCellColumn.KeiriKubun), DataGridViewComboBoxColumn).HeaderText
            DenpyoMeisai.dgvCmbKeiri.Width = DirectCast(dgMibaraiIkkatu.Columns(IdxDgvCellColumn.KeiriKubun), DataGridViewComboBoxColumn).Width
            DenpyoMeisai.dgvCmbKeiri.SortMode = DirectCast(dgMibaraiIkkatu.Columns(IdxDgvCellColumn.KeiriKubun), DataGridViewComboBoxColumn).SortMode

            Call AddKeiriDgvCmb()
            ' The drop-down length is taken from ArryTaxType.Count.
            DenpyoMeisai.dgvCmbKeiri.MaxDropDownItems = ArryTaxType.Count

            ' Inserting at 3 shifts the column already at index 3 to 4, which RemoveAt(4) then
            ' removes, so the new column ends up at index 3.
            dgMibaraiIkkatu.Columns.Insert(3, DenpyoMeisai.dgvCmbKeiri)
            dgMibaraiIkkatu.Columns.RemoveAt(4)

        Catch ex As Exception

        End Try

    End Sub

    Private Sub AddKeiriDgvCmb()
        Dim objRecordset As ADODB.Recordset

        Dim strSQL As System.Text.StringBuilder

        ' KeiriKubunList is recreated on every call; IniCmmCtrl and FindID look division names up
        ' in it.
        KeiriKubunList = New List(Of ComboItemClass)

        Try

            '' dgMibaraiIkkatu コンボリスト作成
            DenpyoMeisai.dgvCmbKeiri.Items.Clear()
            KeiriKubunList.Clear()
            '' DB参照
            strSQL = New System.Text.StringBuilder
            strSQL.AppendLine("SELECT")
            strSQL.AppendLine("  Code,")
            strSQL.AppendLine("  印刷タイトル")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine("  M_施設経理区分")
            strSQL.AppendLine("ORDER BY")
            strSQL.AppendLine("  Code")

            objRecordset = New ADODB.Recordset

            Call objRecordset.Open(strSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

            Try
                If objRecordset.EOF = False Then
                    Do Until objRecordset.EOF
                        ' Rows with a null or empty print title are skipped. Each kept row adds
                        ' separate but equal ComboItemClass objects to the list and to the combo.
                        If Not IsDBNull(objRecordset.Fields("印刷タイトル").Value) _
                              AndAlso objRecordset.Fields("印刷タイトル").Value <> "" Then
                            '' 経理区分コンボボックスに追加
                            KeiriKubunList.Add(New ComboItemClass(CType(objRecordset.Fields("Code").Value, String), CType(objRecordset.Fields("印刷タイトル").Value, String)))
                            DenpyoMeisai.dgvCmbKeiri.Items.Add(New ComboItemClass(CType(objRecordset.Fields("Code").Value, String), CType(objRecordset.Fields("印刷タイトル").Value, String)))
                        End If
                        objRecordset.MoveNext()

                    Loop
                Else
                    ' An empty division table only shows a warning; the list and combo stay empty.
                    MessageBox.Show(Me, "ｻｰﾋﾞｽ区分が設定されていません。[各種設定] - [ｻｰﾋﾞｽ区分設定]で設定してください。", Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Finally
                objRecordset.Close()
            End Try
        Finally
        End Try
    End Sub

    Private Sub comKamokuSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comKamokuSearch.Click
        ' The search button and a double-click on a data cell share one dispatch.
        SetGdvStr()
    End Sub

    Private Sub dgMibaraiIkkatu_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMibaraiIkkatu.CellDoubleClick
        ' Header clicks have negative indexes and are ignored.
        If e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 Then
            SetGdvStr()
        End If
    End Sub

    ''' <summary>
    ''' Opens the search that matches the current cell: the account-code column goes to
    ''' SetKamokuKashikata and the vendor-code column to SetGyoshaKarikata. Any other column does
    ''' nothing.
    ''' </summary>
    Private Sub SetGdvStr()
        '   科目検索ウインドウ：SEARCH_MODE_KASHI

        If Me.dgMibaraiIkkatu.CurrentCell.ColumnIndex = IdxDgvCellColumn.KamokuCode And Me.dgMibaraiIkkatu.CurrentCell.RowIndex > -1 Then

            Call SetKamokuKashikata()

        ElseIf Me.dgMibaraiIkkatu.CurrentCell.ColumnIndex = IdxDgvCellColumn.GyoshaCode And Me.dgMibaraiIkkatu.CurrentCell.RowIndex > -1 Then

            Call SetGyoshaKarikata()

        End If

    End Sub

    Private Sub SetKamokuKashikata()
        '   科目検索ウインドウ：SEARCH_MODE_KASHI

        Dim SearchMeForm As New frmIpt_Kamoku_Search2

        ' Fresh controls are handed over through SendControl1 to SendControl3. After MeShow
        ' returns, the fixed code, code and name are read back from them.
        DenpyoMeisai.labelKoteiCodeB = New Label
        DenpyoMeisai.textKanjyoCodeB = New TextBox
        DenpyoMeisai.labelKanjyoNameB = New Label
        SendControl1 = DenpyoMeisai.labelKoteiCodeB
        SendControl2 = DenpyoMeisai.textKanjyoCodeB
        SendControl3 = DenpyoMeisai.labelKanjyoNameB

        ' A positive MeShow result together with a non-empty fixed code means an account was
        ' chosen.
        If SearchMeForm.MeShow(Me, 0, frmIpt_Kamoku_Search2.enumOpenMode.JIGYO_HIYO) > 0 Then
            ' 選択され、OKが押下されたらコントロールにセットする
            If DenpyoMeisai.labelKoteiCodeB.Text <> "" Then
                ' 選択行に科目をセット
                Const TEXTBOX_DATAINDEX As Integer = 1

                dgMibaraiIkkatu.CurrentCell.Value = DenpyoMeisai.textKanjyoCodeB.Text
                ' The choice is recorded in updDgvList for the row identified by its RowID cell,
                ' along with the fixed code, code and name.
                SetTrgKamokuList(updDgvList, CLng(dgMibaraiIkkatu.Item(IdxDgvCellColumn.RowID, dgMibaraiIkkatu.CurrentCell.RowIndex).Value), DenpyoMeisai.labelKoteiCodeB.Text, DenpyoMeisai.textKanjyoCodeB.Text, DenpyoMeisai.labelKanjyoNameB.Text)

                ' The name goes in the column right after the current one, which assumes the name
                ' column sits directly after the code column.
                dgMibaraiIkkatu.Item(dgMibaraiIkkatu.CurrentCell.ColumnIndex + TEXTBOX_DATAINDEX, dgMibaraiIkkatu.CurrentCell.RowIndex).Value = DenpyoMeisai.labelKanjyoNameB.Text

                ' コントロールの選択解除
                dgMibaraiIkkatu.EndEdit()
                Me.dgMibaraiIkkatu.Focus()
                ' Selection moves to the amount cell of the same row for the next input.
                dgMibaraiIkkatu.Rows(dgMibaraiIkkatu.CurrentCell.RowIndex).Cells(IdxDgvCellColumn.Kingaku).Selected = True
            End If
        End If

        ' Dispose
        SearchMeForm.Dispose()

    End Sub

End Class
