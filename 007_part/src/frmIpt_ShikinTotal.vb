' Shows and prints a daily funds report for the current BusinessType. When the form is shown,
' BildTable rebuilds TEMP_日計表 from RPT_日計表伝票 entries, adding each amount to the entry's own
' account and to every code that GetTotalCodeSikin returns for it. DispFlexGrid then lists
' accounts from Q_資金日計表 in up to three indented levels, and calls DispKingaku for each row to fill
' the prior balance, debit, credit and current balance. BildTable must run first, because
' DispKingaku sums TEMP_日計表. DispFlexGrid leaves the grid and the HasseiGokei totals filled, and
' XLSPrint copies both to an Excel template and shows the preview.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports AdvanceSoftware

Partial Friend Class frmIpt_ShikinTotal
    Inherits PageTranslationData

    Dim TotalRow As Integer
    ''' <summary>
    ''' Balance read from Q_現在残高 by the latest DispKingaku call; it fills column 1 and is the
    ''' starting point of the current balance.
    ''' </summary>
    Dim Zandaka_Y As Decimal
    ''' <summary>
    ''' Debit sum from TEMP_日計表 for the account that DispKingaku last queried.
    ''' </summary>
    Dim Price_L As Decimal
    ''' <summary>
    ''' Credit sum from TEMP_日計表 for the account that DispKingaku last queried.
    ''' </summary>
    Dim Price_R As Decimal
    ''' <summary>
    ''' Current balance that DispKingaku last computed from Zandaka_Y, Price_L, Price_R and the
    ''' row's HandleType.
    ''' </summary>
    Dim Zandaka_T As Decimal
    Private FirstActive As Boolean = False
    ''' <summary>
    ''' Report-wide debit and credit totals. They add only top-level rows (Syukei True), so
    ''' sub-account amounts are not counted twice. DispFlexGrid resets them and XLSPrint prints
    ''' them.
    ''' </summary>
    Dim HasseiGokei_L As Decimal
    Dim HasseiGokei_R As Decimal

    ''' <summary>
    ''' Closes this form, then opens the previous page modally, setting _pagePrev first so that page
    ''' can see which form opened it.
    ''' </summary>
    Private Sub comBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comBack.Click

        Close()

        Using frmBack As New frmIpt_DenpyouTotal
            _pagePrev = Me
            frmBack.ShowDialog(FormJudgment)
        End Using

    End Sub

    ''' <summary>
    ''' Closes this form, then opens frmIpt_MotocyouPosting modally, setting _pagePrev first.
    ''' </summary>
    Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click

        Close()
        Using frmNext As New frmIpt_MotocyouPosting
            _pagePrev = Me
            frmNext.ShowDialog(FormJudgment)
            frmNext.Dispose()
        End Using

    End Sub

    ''' <summary>
    ''' Starts one sheet page named 日計表, built from template sheet "1", and fills its header. Named
    ''' cells are used on page 1, and fixed addresses B1, B3 and B4 on later pages. Returns the
    ''' report's ErrorNo so the caller can stop on failure.
    ''' </summary>
    Private Function NextPage(ByVal Page As Integer) As VBReport7.ErrorNo

        '★管理項目情報設定
        Dim strSQL As String = ""

        XlsReport.Page.Start("日計表", "1")

        If Page = 1 Then
            XlsReport.Cell("**タイトル").Value = "資 金 日 計 表"
            XlsReport.Cell("**施設名").Value = GetShisetuName()
            XlsReport.Cell("**経理区分名").Value = GetKeiriName()
        Else
            XlsReport.Cell("B1").Value = "資 金 日 計 表"
            XlsReport.Cell("B3").Value = GetShisetuName()
            XlsReport.Cell("B4").Value = GetKeiriName()
        End If

        ' The date range comes from frmIpt_DenpyouTotal. If either end is not a valid date, the
        ' cell is blanked. ReportYear 0 gives era-style dates and 1 gives Western dates. Any other
        ' value leaves the cell as the template has it.
        If IsDate(frmIpt_DenpyouTotal._topDate) And IsDate(frmIpt_DenpyouTotal._lastDate) Then
            If ReportYear = 0 Then
                XlsReport.Cell("**伝票日付").Value = _
                        SeirekiToWareki(CDate(frmIpt_DenpyouTotal._topDate)) & " ～ " & SeirekiToWareki(CDate(frmIpt_DenpyouTotal._lastDate))
            ElseIf ReportYear = 1 Then
                XlsReport.Cell("**伝票日付").Value = _
                        Format(CDate(frmIpt_DenpyouTotal._topDate), "yyyy年MM月dd日") & " ～ " & Format(CDate(frmIpt_DenpyouTotal._lastDate), "yyyy年MM月dd日")
            End If
        Else
            XlsReport.Cell("**伝票日付").Value = ""
        End If

        PrintKessaiMark(XlsReport)

        ' Footer: the centre shows "page / total pages" and the right side shows the print date,
        ' both in 9-point MS Gothic.
        XlsReport.Page.Attr.Footer("", "&""ＭＳ ゴシック""&09&P / &N", "&""ＭＳ ゴシック""&09&D")

        Return XlsReport.ErrorNo
    End Function

    ''' <summary>
    ''' Copies every grid row to the Excel template, one row per report line, while updating the
    ''' progress bar. It opens a new page whenever the current one is full, writes the HasseiGokei
    ''' totals beside the last row, and then shows the finished document in a maximized preview
    ''' dialog.
    ''' </summary>
    Private Sub XLSPrint(ByVal grd As DataGridView)

        ' r_cnt is the page number passed to NextPage, and row_i is the line offset within the
        ' current page.
        Dim r_cnt As Integer = 1
        Dim total_L As Decimal = 0
        Dim total_R As Decimal = 0
        Dim row_i As Integer = 0

        '実行中メッセージ
        lblNowCalcu.Visible = True
        ProgressBar1.Visible = True
        lblNowCalcu.Text = "資金日計表 印刷中．．．"

        Application.DoEvents()

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        '表示する作業中項目の数
        ProgressBar1.Maximum = grdShikin.RowCount
        ProgressBar1.Minimum = 0
        ProgressBar1.Value = 0

        '帳票処理開始
        '***************************************

        '日計項目数
        Const mode_Count As Integer = 46

        ' A new report object is made for each print. The template file is read from the P_XLT
        ' folder under the program directory.
        XlsReport = New VBReport7.Xls.XlsReport

        '雛形ファイル名
        XlsReport.FileName = My.Application.Info.DirectoryPath & "\\P_XLT\日計表.XLT"

        _viewerControl = New PPLib.frmPreview

        With _viewerControl
            .WindowState = FormWindowState.Maximized
            .ViewerControl1.Clear()
            .DocumentTitle = "資金日計表印刷"
        End With

        XlsReport.Report.Start()
        XlsReport.Report.File()

        '１ページ目
        If NextPage(r_cnt) <> VBReport7.ErrorNo.NoError Then
            MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            lblNowCalcu.Visible = False
            ProgressBar1.Visible = False
            System.Windows.Forms.Cursor.Current = Cursors.Default
            Exit Sub
        End If
        Dim index_r As Integer = 0
        Dim row As DataGridViewRow
        For Each row In grd.Rows

            ' Any exception while writing a row is caught and ignored, so that row is skipped and
            ' the loop goes on with the next one.
            Try
                If row_i > mode_Count Then
                    r_cnt = r_cnt + 1
                    row_i = 0

                    ' The full page is closed before NextPage starts the next one.
                    XlsReport.Page.End()

                    If NextPage(r_cnt) <> VBReport7.ErrorNo.NoError Then
                        MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        lblNowCalcu.Visible = False
                        ProgressBar1.Visible = False
                        System.Windows.Forms.Cursor.Current = Cursors.Default
                        Exit Sub
                    End If

                End If

                ' Column order 0–4 must match the order set in SetGridCaption. The cells hold the
                ' already formatted "#,##0" text.
                XlsReport.Cell("**科目名", 0, row_i).Value = row.Cells(0).Value.ToString
                XlsReport.Cell("**前日残", 0, row_i).Value = row.Cells(1).Value.ToString
                XlsReport.Cell("**発生借方", 0, row_i).Value = row.Cells(2).Value.ToString
                XlsReport.Cell("**発生貸方", 0, row_i).Value = row.Cells(3).Value.ToString
                XlsReport.Cell("**当日残", 0, row_i).Value = row.Cells(4).Value.ToString

                total_L = total_L + row.Cells(2).Value
                total_R = total_R + row.Cells(3).Value

                ' Every row but the last moves the line offset and the progress bar forward. The
                ' last row instead writes the totals, so they land only on the final page.
                If index_r < grd.RowCount - 1 Then
                    row_i = row_i + 1
                    ProgressBar1.Value = ProgressBar1.Value + 1
                Else
                    XlsReport.Cell("**借方合計").Value = HasseiGokei_L
                    XlsReport.Cell("**貸方合計").Value = HasseiGokei_R
                End If

                index_r = index_r + 1

            Catch
            End Try
        Next

        ' The bar is set to full because the last row never advances it.
        ProgressBar1.Value = ProgressBar1.Maximum

        XlsReport.Page.End()
        XlsReport.Report.End()

        ' The preview is modal, so the busy indicators are cleared only after the user closes it.
        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document
        _viewerControl.ShowDialog(Me)

        lblNowCalcu.Visible = False
        ProgressBar1.Visible = False
        System.Windows.Forms.Cursor.Current = Cursors.Default

    End Sub

    Private Sub comPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comPrint.Click
        '資金日計印刷

        Call XLSPrint(grdShikin)

    End Sub

    ''' <summary>
    ''' Asks whether to abandon posting. Yes sets the shared MotocyouStop flag and closes the form;
    ''' No leaves the form open.
    ''' </summary>
    Private Sub comStop_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comStop.Click
        Dim answer As Object
        answer = MsgBox("元帳転記は終了していません。元帳転記を中止しますか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "資金日計表印刷")

        If answer = MsgBoxResult.Yes Then
            MotocyouStop = True
            Close()
        End If

    End Sub

    Private Sub comView_Click()
    End Sub

    ''' <summary>
    ''' Rebuilds this BusinessType's rows in TEMP_日計表. Each entry from RPT_日計表伝票 is inserted as its
    ''' own row. Its debit and credit are then added to a row for every code in the chain that
    ''' GetTotalCodeSikin returns. Errors are reported in a message box and the cursor is restored.
    ''' </summary>
    Private Sub BildTable()

        Dim i As Integer

        '科目金額履歴
        Dim R_K As ADODB.Recordset
        Dim R_S As ADODB.Recordset
        Dim R_T As ADODB.Recordset
        Dim R_D As ADODB.Recordset
        Dim ID As New ArrayList

        Cursor = Cursors.WaitCursor

        Try

            Dim sb As New System.Text.StringBuilder

            ' Old rows for this BusinessType are removed first, so a second rebuild does not
            ' double the amounts.
            sb.AppendLine("DELETE")
            sb.AppendLine("FROM")
            sb.AppendLine("  TEMP_日計表")
            sb.AppendLine("WHERE")
            sb.AppendLine(String.Format("  事業区分 = {0}", BusinessType.ToString))

            DB.Execute(sb.ToString)


            ''************* 結果を出力するテーブルを作成する ******************
            sb = New System.Text.StringBuilder
            sb.AppendLine("SELECT")
            sb.AppendLine("  *")
            sb.AppendLine("FROM")
            sb.AppendLine("  TEMP_日計表")
            sb.AppendLine("WHERE")
            sb.AppendLine(String.Format("  事業区分 = {0}", BusinessType.ToString))

            R_T = New ADODB.Recordset

            ' A client-side keyset cursor with optimistic locking lets rows be added and searched
            ' with ADOFindFirst. Setting the Optimize property builds a client index on 固定コード to
            ' speed up those searches.
            R_T.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            R_T.Open(sb.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

            R_T.Fields("固定コード").Properties("Optimize").Value = True

            sb = New System.Text.StringBuilder
            sb.AppendLine("SELECT")
            sb.AppendLine("  固定コード,")
            sb.AppendLine("  集計先コード,")
            sb.AppendLine("  事業集計先コード,")
            sb.AppendLine("  事業区分,")
            sb.AppendLine("  分類コード")
            sb.AppendLine("FROM")
            sb.AppendLine("  M_科目")
            sb.AppendLine("WHERE")
            sb.AppendLine(String.Format("  事業区分 = {0}", BusinessType.ToString))

            R_K = New ADODB.Recordset
            R_K.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            ' Account master rows for this BusinessType, passed to GetTotalCodeSikin for the
            ' roll-up lookups.
            R_K.Open(sb.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            R_K.Fields("固定コード").Properties("Optimize").Value = True

            sb = New System.Text.StringBuilder
            sb.AppendLine("SELECT")
            sb.AppendLine("  M_科目.固定コード AS 固定コード_0,")
            sb.AppendLine("  M_科目_1.固定コード AS 固定コード_1,")
            sb.AppendLine("  M_科目_2.固定コード AS 固定コード_2")
            sb.AppendLine("FROM")
            sb.AppendLine("  Q_資金日計表")
            sb.AppendLine("WHERE")
            sb.AppendLine(String.Format("  事業区分 = {0}", BusinessType.ToString))

            R_S = New ADODB.Recordset
            R_S.Open(sb.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            ' For each report line, the deepest non-null code is kept: 固定コード_2 before _1 before
            ' _0. For example, a null _2, a _1 of 15 and a _0 of 3 adds 15. A result of zero is
            ' skipped, and duplicates are kept.
            While R_S.EOF = False
                Dim 固定コード As Integer = 0
                If IsDBNull(R_S.Fields("固定コード_2").Value) = False Then
                    固定コード = R_S.Fields("固定コード_2").Value

                ElseIf IsDBNull(R_S.Fields("固定コード_1").Value) = False Then
                    固定コード = R_S.Fields("固定コード_1").Value

                ElseIf IsDBNull(R_S.Fields("固定コード_0").Value) = False Then
                    固定コード = R_S.Fields("固定コード_0").Value

                End If

                If 固定コード > 0 Then
                    ID.Add(固定コード)
                End If

                R_S.MoveNext()
            End While

            sb = New System.Text.StringBuilder
            sb.AppendLine("SELECT")
            sb.AppendLine("  RPT_日計表伝票.印刷日付,")
            sb.AppendLine("  RPT_日計表伝票.固定コード,")
            sb.AppendLine("  RPT_日計表伝票.発生借方,")
            sb.AppendLine("  RPT_日計表伝票.発生貸方")
            sb.AppendLine("FROM")
            sb.AppendLine("  RPT_日計表伝票")
            sb.AppendLine("WHERE")
            sb.AppendLine(String.Format("  事業区分 = {0}", BusinessType.ToString))

            ' With no IDs, no code filter is added and all of this BusinessType's entries are
            ' read. Otherwise the OR terms limit the entries to the collected codes.
            If ID.Count > 0 Then
                sb.AppendLine("  AND (")
                Dim sqla_i As Integer

                For sqla_i = 0 To ID.Count - 1
                    Dim id_data As Integer = ID(sqla_i)
                    If sqla_i = 0 Then
                        sb.AppendLine(String.Format("RPT_日計表伝票.固定コード = {0}", id_data.ToString))
                    Else
                        sb.AppendLine(String.Format("OR RPT_日計表伝票.固定コード = {0}", id_data.ToString))
                    End If
                Next
                sb.AppendLine(")")
            End If

            R_D = New ADODB.Recordset
            R_D.Open(sb.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            Try
                If R_D.EOF = False Then

                    ' i is only a running counter for the ID column. It also rises on roll-up
                    ' steps that update an existing row, so IDs can skip values.
                    i = 1
                    While R_D.EOF = False

                        R_T.AddNew()

                        R_T.Fields("ID").Value = i
                        R_T.Fields("事業区分").Value = BusinessType
                        R_T.Fields("固定コード").Value = R_D.Fields("固定コード").Value
                        R_T.Fields("借方金額").Value = R_D.Fields("発生借方").Value
                        R_T.Fields("貸方金額").Value = R_D.Fields("発生貸方").Value
                        R_T.Update()

                        i = i + 1

                        Dim KoteiCode As Integer

                        ' A null code becomes 0 before the roll-up lookup.
                        If IsDBNull(R_D.Fields("固定コード").Value) Then
                            KoteiCode = 0
                        Else
                            KoteiCode = R_D.Fields("固定コード").Value
                        End If

                        Dim iTotalTo As Integer = GetTotalCodeSikin(KoteiCode, R_K)
                        ' Walks the chain until GetTotalCodeSikin returns 0. For each code, it
                        ' finds the first TEMP row with that code, creating one with zero amounts
                        ' if there is none, and adds this entry's amounts to it. For example, if
                        ' an entry of debit 1,000 on code 15 yields 3 and then 0, the row for code
                        ' 3 gains 1,000 debit.
                        While iTotalTo <> 0
                            R_T = ADOFindFirst(R_T, "固定コード = " & iTotalTo.ToString)

                            If R_T.EOF Then
                                R_T.AddNew()
                                R_T.Fields("ID").Value = i
                                R_T.Fields("事業区分").Value = BusinessType
                                R_T.Fields("固定コード").Value = iTotalTo
                                R_T.Fields("借方金額").Value = 0
                                R_T.Fields("貸方金額").Value = 0
                            End If

                            R_T.Fields("借方金額").Value = R_T.Fields("借方金額").Value + R_D.Fields("発生借方").Value
                            R_T.Fields("貸方金額").Value = R_T.Fields("貸方金額").Value + R_D.Fields("発生貸方").Value

                            R_T.Update()

                            iTotalTo = GetTotalCodeSikin(iTotalTo, R_K)
                            i = i + 1
                        End While

                        R_D.MoveNext()

                    End While

                End If

            Finally
                ' All four recordsets are closed even when the loop throws. The outer Catch then
                ' shows the message.
                R_D.Close()
                R_T.Close()
                R_S.Close()
                R_K.Close()
            End Try

        Catch exp As Exception
            MessageBox.Show(Me, exp.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

        Cursor = Cursors.Default

    End Sub

    '勘定データから全ての科目を表示
    Private Sub DispFlexGrid()

        ' Totals are reset here because DispKingaku only adds to them.
        HasseiGokei_L = 0
        HasseiGokei_R = 0

        SetRedraw(grdShikin.Handle, 0)

        Try
            Dim Row As Integer
            Dim sb As New System.Text.StringBuilder

            sb.AppendLine("SELECT")
            sb.AppendLine("  *")
            sb.AppendLine("FROM")
            sb.AppendLine("  Q_資金日計表")
            sb.AppendLine("WHERE")
            sb.AppendLine(String.Format("  M_科目.事業区分 = {0}", BusinessType.ToString))

            Dim R_Q As New ADODB.Recordset
            R_Q.Open(sb.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

            Try
                If R_Q.EOF = False Then
                    Dim Moto_Kamoku As Integer = 0
                    Dim Moto_Hojo As Integer = 0
                    Dim Moto_SyoHojo As Integer = 0
                    Dim H_Row As DataGridViewRow
                    Dim tmp As Integer = 0

                    While R_Q.EOF = False
                        ' tmp is the third-level code, with 0 meaning the record has no third
                        ' level.
                        tmp = IIf(IsDBNull(R_Q.Fields("M_科目_2.固定コード").Value), 0, R_Q.Fields("M_科目_2.固定コード").Value)
                        ' A new top-level code gets an unindented row. It is the only call with
                        ' Syukei True, so only these rows feed the report totals. A null 処理区分
                        ' defaults to 1.
                        If Moto_Kamoku <> R_Q.Fields("M_科目.固定コード").Value Then
                            Moto_Kamoku = R_Q.Fields("M_科目.固定コード").Value
                            H_Row = New DataGridViewRow
                            H_Row.CreateCells(grdShikin)

                            Row = grdShikin.Rows.Add(H_Row)
                            grdShikin.Item(0, Row).Value = R_Q.Fields("M_科目.印刷科目名").Value.ToString

                            DispKingaku(Moto_Kamoku, Row, IIf(IsDBNull(R_Q.Fields("処理区分").Value), 1, R_Q.Fields("処理区分").Value), True)

                        End If

                        ' A second-level row is added when its code changes, and also on every
                        ' record with no third level. In that case the same sub-account can appear
                        ' once per such record.
                        If Moto_Hojo <> R_Q.Fields("M_科目_1.固定コード").Value Or tmp = 0 Then
                            Moto_Hojo = R_Q.Fields("M_科目_1.固定コード").Value

                            H_Row = New DataGridViewRow
                            H_Row.CreateCells(grdShikin)

                            Row = grdShikin.Rows.Add(H_Row)
                            grdShikin.Item(0, Row).Value = "  " & R_Q.Fields("M_科目_1.印刷科目名").Value.ToString
                            DispKingaku(Moto_Hojo, Row, IIf(IsDBNull(R_Q.Fields("処理区分").Value), 1, R_Q.Fields("処理区分").Value))
                        End If

                        ' A third-level row, indented four spaces, is added only when the record
                        ' has one and its code changed.
                        If Moto_SyoHojo <> tmp And tmp <> 0 Then
                            Moto_SyoHojo = tmp

                            H_Row = New DataGridViewRow
                            H_Row.CreateCells(grdShikin)

                            Row = grdShikin.Rows.Add(H_Row)
                            grdShikin.Item(0, Row).Value = "    " & R_Q.Fields("M_科目_2.印刷科目名").Value.ToString
                            DispKingaku(Moto_SyoHojo, Row, IIf(IsDBNull(R_Q.Fields("処理区分").Value), 1, R_Q.Fields("処理区分").Value))
                        End If

                        R_Q.MoveNext()
                    End While

                End If

            Finally
                R_Q.Close()
            End Try

        Finally
            SetRedraw(grdShikin.Handle, -1)
            grdShikin.Refresh()
        End Try

        ' The font is set after filling, and focus moves to the grid.
        grdShikin.DefaultCellStyle.Font = New Font(grdShikin.DefaultCellStyle.Font.FontFamily, 9)
        grdShikin.Focus()

    End Sub

    '現在残金額を表示
    Private Sub DispKingaku(ByRef KoteiCode As Integer, ByRef Row_i As Integer, ByRef HandleType As Integer, Optional ByVal Syukei As Boolean = False)
        Try

            ''****************************************************************
            ''                        科目マスタより残高取得
            ''****************************************************************
            '科目金額テーブルより現在残高を求める
            Dim sb As New System.Text.StringBuilder
            sb.AppendLine("SELECT")
            sb.AppendLine("  *")
            sb.AppendLine("FROM")
            sb.AppendLine("  Q_現在残高")
            sb.AppendLine("WHERE")
            sb.AppendLine(String.Format("  M_科目.固定コード = {0}", KoteiCode.ToString))
            sb.AppendLine(String.Format("  AND M_科目金額.事業区分 = {0}", BusinessType.ToString))

            Dim R_Q As New ADODB.Recordset
            R_Q.Open(sb.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            Try
                ' No row, or a null balance, counts as 0.
                If R_Q.EOF = False Then
                    Zandaka_Y = IIf(IsDBNull(R_Q.Fields("式現在残高").Value), 0, R_Q.Fields("式現在残高").Value)
                Else
                    Zandaka_Y = 0
                End If

            Finally
                R_Q.Close()
            End Try
            grdShikin.Item(1, Row_i).Value = Zandaka_Y.ToString("#,##0")

            ''****************************************************************
            ''        一時テーブルより発生借方、発生貸方の合計を求める
            ''   　   前日残に当日金額をプラスして当日残を求める
            ''****************************************************************
            sb = New System.Text.StringBuilder
            sb.AppendLine("SELECT")
            sb.AppendLine("  M_科目.固定コード,")
            sb.AppendLine("  SUM(TEMP_日計表.借方金額) AS 借方金額の合計,")
            sb.AppendLine("  SUM(TEMP_日計表.貸方金額) AS 貸方金額の合計")
            sb.AppendLine("FROM")
            ' The LEFT JOIN from M_科目 returns the account even when it has no TEMP rows. Its null
            ' sums then become 0 below.
            sb.AppendLine("  M_科目 LEFT JOIN TEMP_日計表 ON (M_科目.固定コード = TEMP_日計表.固定コード) AND (M_科目.事業区分 = TEMP_日計表.事業区分)")
            sb.AppendLine("WHERE")
            sb.AppendLine(String.Format("  M_科目.事業区分 = {0}", BusinessType.ToString))
            sb.AppendLine(String.Format("  AND M_科目.固定コード = {0}", KoteiCode.ToString))
            sb.AppendLine("GROUP BY")
            sb.AppendLine("  M_科目.固定コード")

            R_Q = New ADODB.Recordset
            R_Q.Open(sb.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            Try
                If R_Q.EOF = False Then
                    Price_L = IIf(IsDBNull(R_Q.Fields("借方金額の合計").Value), 0, R_Q.Fields("借方金額の合計").Value)
                    Price_R = IIf(IsDBNull(R_Q.Fields("貸方金額の合計").Value), 0, R_Q.Fields("貸方金額の合計").Value)

                    grdShikin.Item(2, Row_i).Value = Price_L.ToString("#,##0")
                    grdShikin.Item(3, Row_i).Value = Price_R.ToString("#,##0")
                    ' Only top-level rows add to the report-wide totals.
                    If Syukei Then
                        HasseiGokei_L = HasseiGokei_L + Price_L
                        HasseiGokei_R = HasseiGokei_R + Price_R
                    End If
                End If

            Finally
                R_Q.Close()
            End Try

            Zandaka_T = Zandaka_Y + (Price_L * HandleType) - (Price_R * HandleType)
            grdShikin.Item(4, Row_i).Value = Zandaka_T.ToString("#,##0")

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' Puts the accounting name into the caption and title, hides the busy indicators, and builds
    ''' the grid columns. The data itself loads in the Shown handler.
    ''' </summary>
    Private Sub frmIpt_ShikinTotal_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        FirstActive = False
        Me.Text = Me.Text & " - " & GetKeiriName()

        lblTitle.Text = GetKeiriName() & "　資金日計表確認"
        lblNowCalcu.Visible = False
        ProgressBar1.Visible = False

        SetGridCaption()

        TargetForm = Me
        TargetForm = Nothing

    End Sub

    ''' <summary>
    ''' Defines the five grid columns: name, prior balance, debit, credit and current balance.
    ''' DispKingaku and XLSPrint address these by index 0 to 4, so reordering them changes what both
    ''' write and print. The four amount columns are right-aligned.
    ''' </summary>
    Private Sub SetGridCaption()

        SetRedraw(grdShikin.Handle, 0)

        Try
            Dim col As DataGridViewColumn
            grdShikin.Columns.Clear()

            col = New DataGridViewTextBoxColumn
            col.HeaderText = "科 目 名"
            col.Width = 250
            col.DefaultCellStyle.Font = New Font("ＭＳ ゴシック", 9)

            grdShikin.Columns.Add(col)

            col = New DataGridViewTextBoxColumn
            col.HeaderText = "前 日 残"
            col.Width = 95
            col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            col.DefaultCellStyle.Font = New Font("ＭＳ ゴシック", 9)
            grdShikin.Columns.Add(col)

            col = New DataGridViewTextBoxColumn
            col.HeaderText = "発生借方"
            col.Width = 95
            col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            col.DefaultCellStyle.Font = New Font("ＭＳ ゴシック", 9)
            grdShikin.Columns.Add(col)

            col = New DataGridViewTextBoxColumn
            col.HeaderText = "発生貸方"
            col.Width = 95
            col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            col.DefaultCellStyle.Font = New Font("ＭＳ ゴシック", 9)
            grdShikin.Columns.Add(col)
            col = New DataGridViewTextBoxColumn
            col.HeaderText = "当 日 残"
            col.Width = 95
            col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            col.DefaultCellStyle.Font = New Font("ＭＳ ゴシック", 9)
            grdShikin.Columns.Add(col)
        Finally
            SetRedraw(grdShikin.Handle, 1)
            grdShikin.Refresh()
        End Try

        ' The template height applies to rows added later by DispFlexGrid.
        grdShikin.RowTemplate.Height = 20

    End Sub

    ''' <summary>
    ''' Data cells are painted with every part except the focus rectangle. Setting Handled stops the
    ''' grid from painting them again. Header cells, with index −1, keep the default painting.
    ''' </summary>
    Private Sub grdShikin_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles grdShikin.CellPainting

        If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then
            'セルを描画する
            Dim paintParts As DataGridViewPaintParts = _
                e.PaintParts And (Not DataGridViewPaintParts.Focus)
            e.Paint(e.ClipBounds, paintParts)

            'DataGridViewCellPaintingEventArgsのHandledプロパティをtrueにする
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Disposes the two neighbouring page forms, then lets pending paint messages run so the form
    ''' is visible before the rebuild. BildTable must finish before DispFlexGrid, since the grid
    ''' amounts are summed from the table it writes.
    ''' </summary>
    Private Sub frmIpt_ShikinTotal_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown

        PrevPageDispose(My.Forms.frmIpt_DenpyouTotal)
        PrevPageDispose(My.Forms.frmIpt_MotocyouPosting)

        Application.DoEvents()

        SetRedraw(grdShikin.Handle, 0)
        Try
            BildTable()
            DispFlexGrid()
        Finally
            SetRedraw(grdShikin.Handle, -1)
            grdShikin.Refresh()
        End Try
        ' Focus goes to the button that moves on to the next page.
        comClose.Focus()


    End Sub
End Class
