' Builds a daily voucher summary for the current business type and operating month, shows it in a
' grid and can print it. When the form is shown, BildTable copies each approved but unposted
' voucher line into TEMP_日計表 as a debit row and a credit row, and records the earliest and latest
' voucher dates in the shared _topDate and _lastDate. DispFlexGrid then reads RPT_日計表伝票 into the
' grid and fills the totals. XLSPrint takes the grid rows, not the database, and pages them
' through NextPage into a spreadsheet report shown in a preview form. NotFoundFlag is set when the
' build fails or nothing is found; it stops the grid load and changes what Cancel does.
Option Strict Off
Option Explicit On

Imports ADODB
Imports AdvanceSoftware.VBReport7
Imports System.Drawing.Printing
Imports System.Text
Friend Class frmIpt_DenpyouTotal
    Inherits PageTranslationData
	
	''' <summary>
	''' BildTable sets this on failure, and DispFlexGrid sets it when no rows come back. Once it is
	''' True, DispFlexGrid returns at once and comCancel closes without asking. It is only set back
	''' to False inside DispFlexGrid, after that check.
	''' </summary>
	Private NotFoundFlag As Boolean '該当する伝票ないフラグ
    ''' <summary>
    ''' Hold the earliest and latest 伝票日付 among the rows BildTable copies, as strings where "" means
    ''' unset. NextPage prints the range only when both parse as dates. They are Shared, so every
    ''' instance of the form sees the same pair.
    ''' </summary>
    Public Shared _topDate As String
    Public Shared _lastDate As String

	
	''' <summary>
	''' Closes this form, then opens frmIpt_ShikinTotal modally with this form as _pagePrev. This
	''' form's Shown handler in turn disposes of frmIpt_ShikinTotal through PrevPageDispose.
	''' </summary>
	Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
        Me.Close()

        Using frmIpt_ShikinTotal As New frmIpt_ShikinTotal
            _pagePrev = Me
            frmIpt_ShikinTotal.ShowDialog(FormJudgment)
        End Using

    End Sub
    '２ページ目印刷用
    Private Function NextPage(ByVal Page As Integer) As AdvanceSoftware.VBReport7.ErrorNo
        Dim qryWK As String
        qryWK = ""
        ' Starts a new page from the 日計表 sheet of the template and fills its header, so callers
        ' must end the previous page first. The result is XlsReport.ErrorNo, and any nonzero value
        ' makes XLSPrint show the error, dispose of the preview and stop.
        XlsReport.Page.Start("日計表", "1")

        ' Page 1 fills the named ** cells and prints the approval marks. Later pages remove those
        ' marks and write the title, facility and accounting names straight to B1, B3 and B4.
        If Page = 1 Then
            XlsReport.Cell("**タイトル").Value = "伝 票 日 計 表"
            XlsReport.Cell("**施設名").Value = GetShisetuName()
            XlsReport.Cell("**経理区分名").Value = GetKeiriName()
            PrintKessaiMark(XlsReport)
        Else
            PrintKessaiDelete(XlsReport)
            XlsReport.Cell("B1").Value = "伝 票 日 計 表"
            XlsReport.Cell("B3").Value = GetShisetuName()
            XlsReport.Cell("B4").Value = GetKeiriName()
        End If

        '伝票日付，納品書日付，請求書日付のセット
        If IsDate(_topDate) And IsDate(_lastDate) Then
            ' ReportYear 0 prints the range in Japanese era form through SeirekiToWareki, and 1
            ' prints it in Western yyyy年MM月dd日 form. Any other value leaves the cell as the
            ' template has it.
            If ReportYear = 0 Then
                XlsReport.Cell("**伝票日付").Value = SeirekiToWareki(CDate(_topDate)) & " ～ " & SeirekiToWareki(CDate(_lastDate))
            ElseIf ReportYear = 1 Then
                XlsReport.Cell("**伝票日付").Value = Format(CDate(_topDate), "yyyy年MM月dd日") & " ～ " & Format(CDate(_lastDate), "yyyy年MM月dd日")
            End If
        Else
            XlsReport.Cell("**伝票日付").Value = ""
        End If

        'ﾍｯﾀﾞｰ,ﾌｯﾀﾞｰ出力
        XlsReport.Page.Attr.Footer("", "&""ＭＳ ゴシック""&09&P / &N", "&""ＭＳ ゴシック""&09&D")

        NextPage = XlsReport.ErrorNo

    End Function

    ''' <summary>
    ''' Prints the rows of grd rather than running a new query, so the report matches what
    ''' DispFlexGrid loaded. The progress bar is sized from grdNikkeihyou, which is the grid
    ''' comPrint passes in.
    ''' </summary>
    Private Sub XLSPrint(ByVal grd As DataGridView)
        Dim Page As Integer '印刷ページ数
        Page = 1

        Dim DataSourceWork As DataGridViewRow '印刷中ページ
        Dim count As Integer '印刷カウント
        Dim totalL As Decimal '借方合計
        Dim totalR As Decimal '貸方合計

        count = 0
        totalL = 0
        totalR = 0

        lblNowCalcu.Visible = True
        ProgressBar1.Visible = True
        lblNowCalcu.Text = "伝票日計表 印刷中．．．"

        System.Windows.Forms.Application.DoEvents()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ProgressBar1.Maximum = grdNikkeihyou.RowCount
        ProgressBar1.Minimum = 0
        ProgressBar1.Value = 0

        ' Each print makes a new report object, opens it on the 日計表.XLT template beside the
        ' executable, and binds it to a new preview form.
        XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport
        XlsReport.FileName = My.Application.Info.DirectoryPath & "\\P_XLT\日計表.XLT"
        _viewerControl = New PPLib.frmPreview

        CType(_viewerControl, Form).WindowState = FormWindowState.Maximized
        _viewerControl.ViewerControl1.Clear()
        _viewerControl.DocumentTitle = "伝票日計表印刷"
        XlsReport.Report.Start()
        XlsReport.Report.File()

        ' If the first page cannot start, the preview is disposed and nothing is shown.
        If NextPage(Page) <> 0 Then
            MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            CType(_viewerControl, Form).Dispose()
            Exit Sub
        End If

        Dim i As Integer
        i = 0

        For Each DataSourceWork In grd.Rows
            '印刷中
            Try

                ' count is the row offset inside the current page, so rows 0 to 48 fit on one
                ' page. After the 49th row, count becomes 49, and the 50th row ends that page and
                ' starts page 2 at offset 0.
                If count > 48 Then
                    Page = Page + 1
                    count = 0

                    XlsReport.Page.End()

                    If NextPage(Page) <> 0 Then
                        MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                        CType(_viewerControl, Form).Dispose()
                        Exit Sub
                    End If

                End If

                ' Each grid column goes to its matching repeated named cell, moved down by count
                ' rows.
                XlsReport.Cell("**科目名", 0, count).Value = DataSourceWork.Cells(0).Value.ToString
                XlsReport.Cell("**前日残", 0, count).Value = DataSourceWork.Cells(1).Value.ToString
                XlsReport.Cell("**発生借方", 0, count).Value = DataSourceWork.Cells(2).Value.ToString
                XlsReport.Cell("**発生貸方", 0, count).Value = DataSourceWork.Cells(3).Value.ToString
                XlsReport.Cell("**当日残", 0, count).Value = DataSourceWork.Cells(4).Value.ToString

                ' Totals are added through late-bound conversion under Option Strict Off. The
                ' cells hold either text formatted as #,##0 or the number 0 from DispFlexGrid.
                totalL = totalL + DataSourceWork.Cells(2).Value
                totalR = totalR + DataSourceWork.Cells(3).Value

                If i < grd.RowCount Then
                    count = count + 1
                    ProgressBar1.Value = ProgressBar1.Value + 1
                End If
                i += 1

            Catch
            End Try
        Next DataSourceWork

        ' The totals go only into the named cells of the last page, after all rows are written and
        ' before that page ends. A row that throws above is skipped by the empty Catch before
        ' count moves, so the next row takes its place.
        XlsReport.Cell("**借方合計").Value = totalL
        XlsReport.Cell("**貸方合計").Value = totalR

        XlsReport.Page.End()

        XlsReport.Report.End()

        ' TotalCount is read only after Report.End, once all pages exist. ShowDialog blocks until
        ' the preview closes, and only then are the progress bar and cursor reset.
        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document

        CType(_viewerControl, Form).ShowDialog(Me)

        lblNowCalcu.Visible = False
        ProgressBar1.Visible = False
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    '印刷ボタン押下処理
    Private Sub comPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comPrint.Click
        Call XLSPrint(Me.grdNikkeihyou)
    End Sub


    ''' <summary>
    ''' While vouchers were found, cancelling means abandoning the ledger posting, so the user is
    ''' asked first and MotocyouStop is set only on Yes. With NotFoundFlag True there is nothing to
    ''' abandon and the form just closes.
    ''' </summary>
    Private Sub comCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comCancel.Click
        If NotFoundFlag = False Then

            If MessageBox.Show(Me, "元帳転記は終了していません。元帳転記を中止しますか？", "伝票日計表", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                MotocyouStop = True
                Me.Close()
            End If
        Else
            Close()
        End If
    End Sub


    ''' <summary>
    ''' Rebuilds this business type's rows in TEMP_日計表 inside one transaction: it deletes the old
    ''' rows, then adds two rows for each matching voucher line. Any exception rolls the whole
    ''' rebuild back, clears the date range, sets NotFoundFlag and disables comClose, so
    ''' DispFlexGrid loads nothing.
    ''' </summary>
    Private Sub BildTable()
        DB.BeginTrans()
        Try
            Dim ID As Short
            Dim MaxWk As Recordset

            Dim sql As StringBuilder
            sql = New StringBuilder()
            sql.AppendLine("DELETE")
            sql.AppendLine("FROM")
            sql.AppendLine("  TEMP_日計表")
            sql.AppendLine("WHERE")
            sql.AppendLine("  事業区分 = " & BusinessType.ToString())
            DB.Execute(sql.ToString())

            sql = New StringBuilder()
            sql.AppendLine("SELECT")
            sql.AppendLine("  *")
            sql.AppendLine("FROM")
            sql.AppendLine("  TEMP_日計表")
            MaxWk = New Recordset
            ' Opened keyset and pessimistic so that AddNew and Update can write through it. The
            ' SELECT is unfiltered, but the code only adds rows through it.
            MaxWk.Open(sql.ToString(), DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)

            sql = New StringBuilder()
            sql.AppendLine("SELECT")
            sql.AppendLine("  *")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_仕訳伝票")
            sql.AppendLine("  INNER JOIN M_仕訳伝票Sub ON M_仕訳伝票.詳細コード = M_仕訳伝票Sub.伝票No")
            sql.AppendLine("WHERE")
            ' Selects only unposted vouchers (本登録 False) that have an approval date, match this
            ' business type on both header and detail, and fall in the operating month.
            sql.AppendLine("  M_仕訳伝票.本登録 = False")
            sql.AppendLine("  AND M_仕訳伝票.事業区分 = " & BusinessType.ToString())
            sql.AppendLine("  AND M_仕訳伝票Sub.事業区分 = " & BusinessType.ToString())
            sql.AppendLine("  AND NOT ISNULL(決裁日付)")
            ' Format$ with 'yyyy/m' gives an unpadded month, so this matches only when
            ' OperateMonth concatenates without a leading zero; for example, 4 gives '/4'.
            sql.AppendLine("  AND Format$([伝票日付],'yyyy/m') = '" & OperateYear & "/" & OperateMonth & "'")
            sql.AppendLine("ORDER BY")
            sql.AppendLine("  決裁日付")
            Dim RS2 As New Recordset
            RS2.Open(sql.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

            Try
                If RS2.EOF = False Then
                    ID = 1
                    _topDate = ""
                    _lastDate = ""
                    Do Until RS2.EOF
                        ' Rows come ordered by 決裁日付, not by 伝票日付, so the first and last rows do
                        ' not give the range. Instead, each row's 伝票日付 is compared with the
                        ' running minimum and maximum. With days 5, 3 and 8 arriving in that
                        ' order, _topDate goes 5 then 3 and _lastDate goes 5 then 8.
                        If IsDate(_lastDate) = False Then
                            _lastDate = RS2.Fields("伝票日付").Value
                        ElseIf DateDiff(DateInterval.Day, CDate(_lastDate), CDate(RS2.Fields("伝票日付").Value)) > 0 Then
                            _lastDate = RS2.Fields("伝票日付").Value
                        End If
                        If Not IsDate(_topDate) Then
                            _topDate = CDate(RS2.Fields("伝票日付").Value)
                        ElseIf DateDiff(DateInterval.Day, CDate(_topDate), CDate(RS2.Fields("伝票日付").Value)) < 0 Then
                            _topDate = CDate(RS2.Fields("伝票日付").Value)
                        End If

                        ' Each voucher line becomes a debit row, then a credit row, with
                        ' consecutive IDs, so three lines give IDs 1 to 6 with debits at odd IDs.
                        ' ID is a Short, so more than 16383 lines overflow it and the rebuild
                        ' rolls back.
                        MaxWk.AddNew()
                        MaxWk.Fields("ID").Value = ID
                        MaxWk.Fields("事業区分").Value = BusinessType
                        MaxWk.Fields("固定コード").Value = RS2.Fields("借方固定コード").Value
                        MaxWk.Fields("借方金額").Value = RS2.Fields("借方金額").Value

                        MaxWk.Update()
                        ID = ID + 1
                        MaxWk.AddNew()
                        MaxWk.Fields("ID").Value = ID
                        MaxWk.Fields("事業区分").Value = BusinessType
                        MaxWk.Fields("固定コード").Value = RS2.Fields("貸方固定コード").Value
                        MaxWk.Fields("貸方金額").Value = RS2.Fields("貸方金額").Value

                        MaxWk.Update()
                        ID = ID + 1

                        RS2.MoveNext()
                    Loop
                End If
            Finally
                ' Both recordsets are closed whether or not the copy fails, before the commit or
                ' rollback runs.
                RS2.Close()
                MaxWk.Close()
            End Try

            DB.CommitTrans()
        Catch ex As Exception
            DB.RollbackTrans()
            _topDate = ""
            _lastDate = ""
            NotFoundFlag = True
            comClose.Enabled = False
            MessageBox.Show(Me, "伝票日計表の作成に失敗しました。" & ex.Message, "伝票日計表", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    '画面初期値表示
    Private Sub DispFlexGrid()
        ' Fills the grid from RPT_日計表伝票 in ID order and shows the debit and credit totals. It
        ' returns at once when BildTable has already flagged a failure.
        If NotFoundFlag = True Then Exit Sub  '該当する伝票がない場合終了

        NotFoundFlag = False
        Dim RowNum As Integer
        Dim RS As Recordset
        Dim sql As StringBuilder

        Dim totalL As Decimal
        Dim totalR As Decimal

        totalL = 0  '各列計算用
        totalR = 0

        RowNum = 1

        sql = New StringBuilder()
        sql.AppendLine("SELECT")
        sql.AppendLine("  *")
        sql.AppendLine("FROM")
        sql.AppendLine("  RPT_日計表伝票")
        sql.AppendLine("WHERE")
        sql.AppendLine("  事業区分 = " & BusinessType.ToString())
        sql.AppendLine("ORDER BY")
        sql.AppendLine("  ID")
        RS = New Recordset
        RS.Open(sql.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        grdNikkeihyou.SuspendLayout()

        Try
            If RS.EOF = False Then
                '前月残
                '発生借方
                '発生貸方
                '当月残

                While RS.EOF = False
                    Dim row As New DataGridViewRow()
                    row.CreateCells(grdNikkeihyou)
                    RowNum = grdNikkeihyou.Rows.Add(row)
                    ' Column 0 right-aligns the account code in four characters, or uses four
                    ' spaces when the code is null, then adds a space and the name. Code 12 with
                    ' name 現金 gives "  12 現金".
                    grdNikkeihyou.Item(0, RowNum).Value = IIf(IsDBNull(RS.Fields("科目コード").Value), "    ", String.Format("{0, 4}", RS.Fields("科目コード").Value)) & " " & RS.Fields("科目名").Value.ToString()
                    ' Null amounts show as the number 0, and other amounts as #,##0 text, so
                    ' 1234567 shows as 1,234,567. XLSPrint later reads these same cells.
                    grdNikkeihyou.Item(1, RowNum).Value = IIf(IsDBNull(RS.Fields("前月残").Value), 0, String.Format("{0:#,##0}", RS.Fields("前月残").Value))
                    grdNikkeihyou.Item(2, RowNum).Value = IIf(IsDBNull(RS.Fields("発生借方").Value), 0, String.Format("{0:#,##0}", RS.Fields("発生借方").Value))
                    grdNikkeihyou.Item(3, RowNum).Value = IIf(IsDBNull(RS.Fields("発生貸方").Value), 0, String.Format("{0:#,##0}", RS.Fields("発生貸方").Value))
                    grdNikkeihyou.Item(4, RowNum).Value = IIf(IsDBNull(RS.Fields("当月残").Value), 0, String.Format("{0:#,##0}", RS.Fields("当月残").Value))

                    ' Totals are summed from the raw fields rather than the formatted cells, with
                    ' null treated as zero.
                    totalL = totalL + If(IsDBNull(RS.Fields("発生借方").Value), 0D, CDec(RS.Fields("発生借方").Value))
                    totalR = totalR + If(IsDBNull(RS.Fields("発生貸方").Value), 0D, CDec(RS.Fields("発生貸方").Value))

                    RS.MoveNext()
                End While

                comClose.Enabled = True
            Else
                ' No rows exist for this business type, so posting cannot go ahead: comClose is
                ' disabled and Cancel will close without the abort prompt.
                NotFoundFlag = True
                comClose.Enabled = False

                MessageBox.Show(Me, OperateYear.ToString() & "年" & OperateMonth.ToString() & "月に該当する伝票がないため元帳転記はできません。", "伝票日計表", MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Finally
            RS.Close()
            grdNikkeihyou.ResumeLayout()
        End Try

        ' Font and layout locks are applied even when no rows were loaded.
        grdNikkeihyou.DefaultCellStyle.Font = New Font(grdNikkeihyou.DefaultCellStyle.Font.FontFamily, 9.0F)

        For Each col As DataGridViewColumn In grdNikkeihyou.Columns
            col.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        grdNikkeihyou.AllowUserToResizeColumns = False
        grdNikkeihyou.AllowUserToResizeRows = False
        grdNikkeihyou.Focus()

        lblTotal_L.Text = String.Format("{0:#,##0}", totalL)
        lblTotal_R.Text = String.Format("{0:#,##0}", totalR)
    End Sub

    '****************************************************
    'フォーム起動時処理
    '****************************************************

    Private Sub frmIpt_DenpyouTotal_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Resets the shared date range and totals before any data is built. The data itself is
        ' loaded in the Shown handler, so the form is visible while that runs.
        Text = Text + " - " + GetKeiriName()
        LblTitle.Text = GetKeiriName() + "　伝票日計表確認"

        _topDate = ""
        _lastDate = ""
        Me.lblTotal_L.Text = ""
        Me.lblTotal_R.Text = ""

        Call SetGridCaption()

        TargetForm = Me

        TargetForm = Nothing

        lblNowCalcu.Visible = False
        ProgressBar1.Visible = False

    End Sub

    '画面初期設定
    Private Sub SetGridCaption()
        ' Rebuilds the five columns in the order that DispFlexGrid and XLSPrint index them: name,
        ' previous balance, debit, credit, current balance.
        grdNikkeihyou.SuspendLayout()
        Try
            grdNikkeihyou.Columns.Clear()
            Dim column As DataGridViewColumn

            column = New DataGridViewTextBoxColumn()
            column.HeaderText = "科 目 名"
            column.Width = 250
            column.DefaultCellStyle.Font = New Font("ＭＳ ゴシック", 9.0F)
            grdNikkeihyou.Columns.Add(column)

            column = New DataGridViewTextBoxColumn()
            column.HeaderText = "前 日 残"
            column.Width = 95
            column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            column.DefaultCellStyle.Font = New Font("ＭＳ ゴシック", 9.0F)
            grdNikkeihyou.Columns.Add(column)

            column = New DataGridViewTextBoxColumn()
            column.HeaderText = "発生借方"
            column.Width = 95
            column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            column.DefaultCellStyle.Font = New Font("ＭＳ ゴシック", 9.0F)
            grdNikkeihyou.Columns.Add(column)

            column = New DataGridViewTextBoxColumn()
            column.HeaderText = "発生貸方"
            column.Width = 95
            column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            column.DefaultCellStyle.Font = New Font("ＭＳ ゴシック", 9.0F)
            grdNikkeihyou.Columns.Add(column)

            column = New DataGridViewTextBoxColumn()
            column.HeaderText = "当 日 残"
            column.Width = 95
            column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            column.DefaultCellStyle.Font = New Font("ＭＳ ゴシック", 9.0F)
            grdNikkeihyou.Columns.Add(column)
        Finally
            grdNikkeihyou.ResumeLayout()
        End Try

        grdNikkeihyou.RowTemplate.Height = 20
    End Sub

    ''' <summary>
    ''' Lets through ASCII digits &amp;H30 to &amp;H39, backspace &amp;H8 and also the period
    ''' &amp;H2E. Any other key is cancelled by setting the ByRef KeyAscii to 0. No Handles clause
    ''' is attached.
    ''' </summary>
    Private Sub txtMonth_KeyPress(ByRef KeyAscii As Short)
        ' (数字)、BackSpace 以外は入力禁止にする
        If (&H30S <= KeyAscii And KeyAscii <= &H39S) Or KeyAscii = &H8S Or KeyAscii = &H2ES Then
        Else
            KeyAscii = 0
        End If
    End Sub

    ''' <summary>
    ''' Same key filter as txtMonth_KeyPress.
    ''' </summary>
    Private Sub txtYear_KeyPress(ByRef KeyAscii As Short)
        ' (数字)、BackSpace 以外は入力禁止にする
        If (&H30S <= KeyAscii And KeyAscii <= &H39S) Or KeyAscii = &H8S Or KeyAscii = &H2ES Then
        Else
            KeyAscii = 0
        End If
    End Sub

    '********************************************************
    'フォーム表示完了後処理
    '
    '********************************************************
    Private Sub frmIpt_DenpyouTotal_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' Disposes of the previous form first, then DoEvents lets this form paint before the build
        ' and load run under the busy cursor.
        Call PrevPageDispose(My.Forms.frmIpt_ShikinTotal)    '前画面破棄

        System.Windows.Forms.Cursor.Current = MousePoint_1

        System.Windows.Forms.Application.DoEvents()

        Try
            Call BildTable()

            Call DispFlexGrid()

            ' Focus goes to comClose when rows were loaded, otherwise to comCancel.
            If Me.grdNikkeihyou.Rows.Count > 0 Then
                Me.comClose.Focus()
            Else
                Me.comCancel.Focus()
            End If
        Finally
            System.Windows.Forms.Cursor.Current = MousePoint_0
        End Try

    End Sub

    ''' <summary>
    ''' For data cells only, every part except the border is painted and the event is marked
    ''' handled, so cells draw without grid lines. Header cells, whose index is -1, keep default
    ''' painting.
    ''' </summary>
    Private Sub grdNikkeihyou_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles grdNikkeihyou.CellPainting
        If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then
            '罫線以外の描画を行う
            Dim paintParts As DataGridViewPaintParts = e.PaintParts And (Not DataGridViewPaintParts.Border)
            e.Paint(e.ClipBounds, paintParts)

            e.Handled = True
        End If
    End Sub
End Class
