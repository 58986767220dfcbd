' Shows, in a grid, every journal line of the current BusinessType whose header row has a 決裁日付 and
' whose 本登録 flag is False, and prints the same lines as a paged report with a modal preview. On
' load, SetGridCaption builds the columns in enumGrid order and DispShiwake fills them from one
' ordered query. The print button first counts the matching rows to size the progress bar. It then
' runs the same filtered, ordered query and hands the open recordset to XLSPrint, which walks it
' once and calls NextPage for each report page. Display and print both blank a repeated date or
' voucher number by remembering the value from the previous row.
Option Explicit On

Partial Friend Class frmIpt_Diary

    '仕訳日記帳の表示／印刷

    Dim NoDiary As Boolean          'データがない場合にTrue
    ''' <summary>
    ''' Grid column indices, Col_Date at 0 through Col_Memo at 8. Each value must equal the position
    ''' at which SetGridCaption adds that column, so reordering one without the other puts values
    ''' under the wrong header.
    ''' </summary>
    Private Enum enumGrid
        Col_Date = 0                '伝票日付
        COL_NUMBER                  '伝票№
        Col_Rows                    '行№
        Col_NameL                   '科目名L
        Col_TaxL                    '税区分コード   'ADD 2009/11/19
        Col_NameR                   '科目名R
        Col_TaxR                    '税区分コード   'ADD 2009/11/19
        Col_Price                   '金額
        Col_Memo                    '摘要
    End Enum

    'クリアボタンのクリック
    Private Sub comClear_Click()
        ' Clearing and rebuilding the columns also drops every row, so the grid ends up empty with
        ' fresh headers.
        SetGridCaption()
    End Sub
    '閉じるボタンのクリック
    Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Starts a new report page and fills its fixed header cells and footer. XLSPrint calls it once
    ''' before the first record and again at each page break, and treats a nonzero return as
    ''' failure.
    ''' </summary>
    Private Function NextPage(ByVal Page As Integer) As AdvanceSoftware.VBReport7.ErrorNo

        Dim i As Short
        Dim strBaseYMD As String
        Dim strLimitYMD As String
        Dim strYear As String
        Dim strMonth As String
        Dim strDay As String
        Dim strTmp As String

        strBaseYMD = ""
        strLimitYMD = ""
        strYear = ""
        strMonth = ""
        strDay = ""
        strTmp = ""

        ' Every page is started with the same arguments, so each page gets the same set of named
        ' ** cells that the writes below and in XLSPrint address.
        XlsReport.Page.Start("仕訳日記帳", "1")

        XlsReport.Cell("**タイトル").Value = strTmp & "仕　訳　日　記　帳"

        XlsReport.Cell("**施設名").Value = GetShisetuName()
        XlsReport.Cell("**経理区分名").Value = GetKeiriName()
        ' These are Excel footer codes. The left part is empty, the centre shows the current page
        ' over the total pages (&P / &N), and the right shows the print date (&D), both in ＭＳ ゴシック
        ' at 9 points.
        XlsReport.Page.Attr.Footer("", "&""ＭＳ ゴシック""&09&P / &N", "&""ＭＳ ゴシック""&09&D")
        Return XlsReport.ErrorNo
    End Function

    ''' <summary>
    ''' Writes each journal record of RS onto template pages, in RS order, and then shows the pages
    ''' in a modal preview. RS must be open on its first row; it is read to EOF but closed by the
    ''' caller. ProgressBar1 goes up by one per record, so the caller must set its Maximum to at
    ''' least the record count.
    ''' </summary>
    Private Sub XLSPrint(ByRef RS As ADODB.Recordset)
        '日記帳印刷ルーチン
        Dim dlgDate As Date
        ' nowPage counts pages. PageRowCount is the row offset of the current record from the
        ' named cells on the page, and it grows by 2 per record.
        Dim nowPage As Integer = 1
        Dim PageRowCount As Integer = 0
        Dim i As Integer
        ' Holds the voucher number of the previous record. Starting at -1 makes the first record,
        ' whose number differs from -1, count as the start of a new voucher.
        Dim SaveNo As Integer
        Dim DateString As String
        Dim TaxCodeL As Integer
        Dim TaxCodeR As Integer

        dlgDate = New Date
        SaveNo = -1
        TaxCodeL = 0
        TaxCodeR = 0

        XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport
        ' The template is loaded from the P_XLT folder beside the executable, so the report fails
        ' if the template is missing there.
        XlsReport.FileName = My.Application.Info.DirectoryPath & "\\P_XLT\仕訳伝票.XLT"

        'プレビュー用のFormを確保する。
        _viewerControl = New PPLib.frmPreview
        _viewerControl.WindowState = System.Windows.Forms.FormWindowState.Maximized
        _viewerControl.ViewerControl1.Clear()
        _viewerControl.DocumentTitle = "仕訳日記帳"

        ' The report is opened before NextPage so that the first Page.Start has a report to add
        ' its page to.
        XlsReport.Report.Start()
        XlsReport.Report.File()

        ' If the first page fails, the sub shows the library's message and returns before the
        ' loop, and no preview is shown.
        If NextPage(nowPage) <> 0 Then
            MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        i = 0

        While Not RS.EOF
            dlgDate = RS.Fields("伝票日付").Value

            ' Each record uses two sheet rows, so offsets run 0, 2, … 68 and a page holds 35
            ' records. After the 35th record PageRowCount is 70, which is over 69, so the next
            ' record closes this page and starts a new one at offset 0. The check comes before the
            ' writes, so no page is opened without a record to put on it.
            If PageRowCount > 69 Then
                nowPage = nowPage + 1
                PageRowCount = 0

                XlsReport.Page.End()
                If NextPage(nowPage) <> 0 Then
                    MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If

            ' The date is written only when the voucher number differs from the previous record.
            ' Every later line of the same voucher shows a blank date, even at the top of a new
            ' page. PadLeft(2) pads single digits with a space, so 4 May prints as " 5月 4日".
            If SaveNo <> RS.Fields("伝票No").Value Then
                DateString = dlgDate.Month.ToString.PadLeft(2) & "月" & dlgDate.Day.ToString.PadLeft(2) & "日"
            Else
                DateString = ""
            End If
            XlsReport.Cell("**伝票日付", 0, PageRowCount).Value = DateString

            If SaveNo = RS.Fields("伝票No").Value Then
                XlsReport.Cell("**伝票番号", 0, PageRowCount).Value = "".ToString.PadLeft(5) & "-" & _
                                                                       RS.Fields("RowID").Value.ToString.PadLeft(2)
                If PageRowCount = 0 Then
                    SaveNo = RS.Fields("伝票No").Value
                    XlsReport.Cell("**伝票番号", 0, PageRowCount).Value = SaveNo.ToString.PadLeft(5) & "-" & _
                                                                           RS.Fields("RowID").Value.ToString.PadLeft(2)
                End If
            Else
                ' SaveNo is updated before it is written, so the next record is compared against
                ' this voucher.
                SaveNo = RS.Fields("伝票No").Value
                XlsReport.Cell("**伝票番号", 0, PageRowCount).Value = SaveNo.ToString.PadLeft(5) & "-" & _
                                                                       RS.Fields("RowID").Value.ToString.PadLeft(2)
            End If

            XlsReport.Cell("**借方科目コード", 0, PageRowCount).Value = RS.Fields("M_科目.科目コード").Value.ToString.PadLeft(4)
            XlsReport.Cell("**借方科目名", 0, PageRowCount).Value = RS.Fields("M_科目.科目名").Value
            ' When SelesTax is False no tax cells are written at all. Otherwise a null tax code
            ' becomes 0, and zero leaves the cell empty; code 5 prints as "[  5]".
            If SelesTax = True Then                                                                                             'ADD 2009/02/18
                TaxCodeL = IIf(IsDBNull(RS.Fields("借方税区分").Value), 0, RS.Fields("借方税区分").Value)                       'ADD 2009/02/18
                TaxCodeR = IIf(IsDBNull(RS.Fields("貸方税区分").Value), 0, RS.Fields("貸方税区分").Value)                       'ADD 2009/02/18

                If TaxCodeL > 0 Then
                    XlsReport.Cell("**借方税区分", 0, PageRowCount).Value = "[" + TaxCodeL.ToString.PadLeft(3) + "]"          'ADD 2009/02/18
                End If                                                                                                          'ADD 2009/02/18
                If TaxCodeR > 0 Then                                                                                            'ADD 2009/02/18
                    XlsReport.Cell("**貸方税区分", 0, PageRowCount).Value = "[" + TaxCodeR.ToString.PadLeft(3) + "]"          'ADD 2009/02/18
                End If                                                                                                          'ADD 2009/02/18
            End If                                                                                                              'ADD 2009/11/18

            XlsReport.Cell("**貸方科目コード", 0, PageRowCount).Value = RS.Fields("M_科目_1.科目コード").Value.ToString.PadLeft(4)
            XlsReport.Cell("**貸方科目名", 0, PageRowCount).Value = RS.Fields("M_科目_1.科目名").Value

            ' The line amount is the credit amount, formatted with thousands separators, so
            ' 1234567 prints as "1,234,567". A null 摘要 prints as empty.
            XlsReport.Cell("**金額", 0, PageRowCount).Value = Format(RS.Fields("貸方金額").Value, "#,##0")
            XlsReport.Cell("**摘要", 0, PageRowCount).Value = IIf(IsDBNull(RS.Fields("摘要").Value), "", RS.Fields("摘要").Value)

            ' Advancing by 2 leaves one sheet row between records and drives the page-break check
            ' above.
            PageRowCount = PageRowCount + 2

            RS.MoveNext()

            Me.ProgressBar1.Value = Me.ProgressBar1.Value + 1
        End While

        ' Closes the last page. It always holds at least one record, because the caller only calls
        ' this sub when RS is not at EOF.
        XlsReport.Page.End()
        XlsReport.Report.End()

        ' ShowDialog is modal, so XLSPrint returns to comPrint_Click only after the preview window
        ' is closed.
        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document
        _viewerControl.ShowDialog(Me)

    End Sub

    '印刷
    Private Sub comPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comPrint.Click

        ' Counts the matching rows and shows the progress UI sized to that count. It then reads
        ' the rows in order and passes them to XLSPrint, or shows a message when there are none.
        Dim RS As ADODB.Recordset
        Dim RS1 As ADODB.Recordset
        Dim RecordCount As Integer
        Dim strSQL As System.Text.StringBuilder

        RecordCount = 0

        System.Windows.Forms.Cursor.Current = MousePoint_1

        strSQL = New System.Text.StringBuilder
        ' The count query uses exactly the same FROM and WHERE as the data query below. Its count
        ' therefore equals the number of records XLSPrint loops over, which keeps
        ' ProgressBar1.Value within Maximum.
        strSQL.AppendLine("SELECT")
        strSQL.AppendLine("  COUNT(*) AS RecordCount")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine("  ((M_仕訳伝票")
        strSQL.AppendLine("  INNER JOIN M_仕訳伝票Sub ON (M_仕訳伝票.詳細コード = M_仕訳伝票Sub.伝票No) AND (M_仕訳伝票.事業区分 = M_仕訳伝票Sub.事業区分))")
        strSQL.AppendLine("  LEFT JOIN M_科目 ON (M_仕訳伝票Sub.事業区分 = M_科目.事業区分) AND (M_仕訳伝票Sub.借方固定コード = M_科目.固定コード))")
        strSQL.AppendLine("  LEFT JOIN M_科目 AS M_科目_1 ON (M_仕訳伝票Sub.事業区分 = M_科目_1.事業区分) AND (M_仕訳伝票Sub.貸方固定コード = M_科目_1.固定コード)")
        strSQL.AppendLine("WHERE")
        strSQL.AppendLine("  M_仕訳伝票.決裁日付 Is Not Null ")
        ' BusinessType is placed into the SQL text as a number, so each query only sees rows of
        ' the current business type.
        strSQL.AppendLine("  AND M_仕訳伝票.事業区分 = " & BusinessType.ToString)
        strSQL.AppendLine("  AND M_仕訳伝票.本登録 = False")

        RS1 = New ADODB.Recordset

        RS1.Open(strSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly, -1)
        Try
            If Not RS1.EOF Then
                ' A null or missing count is treated as 0.
                RecordCount = IIf(IsDBNull(RS1.Fields("RecordCount").Value), 0, RS1.Fields("RecordCount").Value)
            Else
                RecordCount = 0
            End If
        Finally
            ' The count recordset is closed in Finally, even when reading the count throws.
            RS1.Close()
        End Try

        Me.lblNowCalcu.Visible = True
        Me.ProgressBar1.Visible = True
        Me.lblNowCalcu.Text = " 仕訳日記帳 印刷中．．．"
        ' DoEvents lets the label and bar paint before the long query and report run.
        System.Windows.Forms.Application.DoEvents()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        Me.ProgressBar1.Minimum = 0
        ' With a count of 0 the bar range is 0 to 0. The data query then returns no rows too, and
        ' the message branch runs.
        Me.ProgressBar1.Maximum = RecordCount
        Me.ProgressBar1.Value = 0

        strSQL = New System.Text.StringBuilder

        strSQL.AppendLine("SELECT")                                                                                                     'ADD 2009/02/19
        strSQL.AppendLine("  M_仕訳伝票.伝票日付,")                                                                                       'ADD 2009/02/19
        strSQL.AppendLine("  M_仕訳伝票Sub.伝票No,")                                                                                    'ADD 2009/02/19
        strSQL.AppendLine("  M_仕訳伝票Sub.RowID,")                                                                                     'ADD 2009/02/19
        strSQL.AppendLine("  M_仕訳伝票.決裁日付,")                                                                                     'ADD 2009/02/19
        strSQL.AppendLine("  M_仕訳伝票.事業区分,")                                                                                     'ADD 2009/02/19
        strSQL.AppendLine("  M_科目.科目コード,")                                                                                       'ADD 2009/02/19
        strSQL.AppendLine("  M_科目.科目名,")                                                                                           'ADD 2009/02/19
        strSQL.AppendLine("  M_科目_1.科目コード,")                                                                                     'ADD 2009/02/19
        strSQL.AppendLine("  M_科目_1.科目名,")                                                                                         'ADD 2009/02/19
        strSQL.AppendLine("  M_仕訳伝票Sub.貸方金額,")                                                                                  'ADD 2009/02/19
        strSQL.AppendLine("  M_仕訳伝票Sub.摘要,")                                                                                      'ADD 2009/02/19
        strSQL.AppendLine("  M_仕訳伝票Sub.借方税区分,")                                                                                'ADD 2009/02/18
        strSQL.AppendLine("  M_仕訳伝票Sub.貸方税区分")                                                                                 'ADD 2009/02/18
        strSQL.AppendLine("FROM")                                                                                                       'ADD 2009/02/19
        strSQL.AppendLine("  ((M_仕訳伝票")                                                                                             'ADD 2009/02/19
        strSQL.AppendLine("  INNER JOIN M_仕訳伝票Sub ON (M_仕訳伝票.詳細コード = M_仕訳伝票Sub.伝票No) AND (M_仕訳伝票.事業区分 = M_仕訳伝票Sub.事業区分))") 'ADD 2009/02/19
        strSQL.AppendLine("  LEFT JOIN M_科目 ON (M_仕訳伝票Sub.事業区分 = M_科目.事業区分) AND (M_仕訳伝票Sub.借方固定コード = M_科目.固定コード))")           'ADD 2009/02/19
        strSQL.AppendLine("  LEFT JOIN M_科目 AS M_科目_1 ON (M_仕訳伝票Sub.事業区分 = M_科目_1.事業区分) AND (M_仕訳伝票Sub.貸方固定コード = M_科目_1.固定コード)") 'ADD 2009/02/19
        strSQL.AppendLine("WHERE")                                                                                                      'ADD 2009/02/19
        strSQL.AppendLine("  M_仕訳伝票.決裁日付 Is Not Null ")                                                                         'ADD 2009/02/19
        strSQL.AppendLine("  AND M_仕訳伝票.事業区分 = " & BusinessType.ToString)                                                       'ADD 2009/02/19
        strSQL.AppendLine("  AND M_仕訳伝票.本登録 = False")                                                                            'ADD 2009/02/19
        ' Ordering by date, voucher number and RowID keeps the lines of one voucher next to each
        ' other. XLSPrint compares each voucher number only against the record just before it.
        strSQL.AppendLine("ORDER BY")                                                                                                   'ADD 2009/02/19
        strSQL.AppendLine("  伝票日付,")                                                                                                'ADD 2009/02/19
        strSQL.AppendLine("  M_仕訳伝票Sub.伝票No,")                                                                                    'ADD 2009/02/19
        strSQL.AppendLine("  RowID")                                                                                                    'ADD 2009/02/19

        RS = New ADODB.Recordset
        RS.Open(strSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly, -1)
        Try
            If Not RS.EOF Then
                XLSPrint(RS)
                System.Windows.Forms.Cursor.Current = MousePoint_0                                          'ADD 2011/03/22 EXCEL印刷が終わったら（プレビュー閉じる前）マウスポインタ空き時計にする
            Else
                System.Windows.Forms.Cursor.Current = MousePoint_0      'ADD 2011/03/22
                MessageBox.Show(Me, "印刷するデータはありません。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Finally
            ' RS is closed even if XLSPrint throws. In that case the exception still propagates,
            ' and the progress reset and cursor restore below are skipped.
            RS.Close()
        End Try

        ' Fills the bar before hiding it, so the label and bar are gone once printing or the
        ' no-data message is finished.
        Me.ProgressBar1.Value = Me.ProgressBar1.Maximum
        Me.lblNowCalcu.Visible = False
        Me.ProgressBar1.Visible = False

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Fills grdShiwake with the same filtered, ordered rows that printing uses. It returns True
    ''' when rows were shown, and False, after a message, when the query returns none. The load
    ''' handler uses False to set NoDiary.
    ''' </summary>
    Private Function DispShiwake() As Boolean

        '仕訳日記帳の表示（DataGridView使用）
        Dim RS As ADODB.Recordset
        Dim dlgDate As Date
        Dim SaveNo As Integer
        Dim NewRow As DataGridViewRow
        Dim Col As DataGridViewColumn
        Dim strSQL As System.Text.StringBuilder
        Dim TaxCodeL As Integer
        Dim TaxCodeR As Integer
        Dim Status As Boolean

        ' New Date and -1 stand for "no previous row", so the first row always shows its date and
        ' voucher number.
        dlgDate = New Date
        SaveNo = -1
        TaxCodeL = 0
        TaxCodeR = 0
        Status = True

        ' Rebuilding the columns first clears any old rows and sets the date header to match
        ' Date_Mode before rows are created from those columns.
        SetGridCaption()

        strSQL = New System.Text.StringBuilder
        strSQL.AppendLine("SELECT")                                                                                                     'ADD 2009/02/19
        strSQL.AppendLine("  M_仕訳伝票.伝票日付,")                                                                                       'ADD 2009/02/19
        strSQL.AppendLine("  M_仕訳伝票Sub.伝票No,")                                                                                    'ADD 2009/02/19
        strSQL.AppendLine("  M_仕訳伝票Sub.RowID,")                                                                                     'ADD 2009/02/19
        strSQL.AppendLine("  M_仕訳伝票.決裁日付,")                                                                                     'ADD 2009/02/19
        strSQL.AppendLine("  M_仕訳伝票.事業区分,")                                                                                     'ADD 2009/02/19
        strSQL.AppendLine("  M_科目.科目コード,")                                                                                       'ADD 2009/02/19
        strSQL.AppendLine("  M_科目.科目名,")                                                                                           'ADD 2009/02/19
        strSQL.AppendLine("  M_科目_1.科目コード,")                                                                                     'ADD 2009/02/19
        strSQL.AppendLine("  M_科目_1.科目名,")                                                                                         'ADD 2009/02/19
        strSQL.AppendLine("  M_仕訳伝票Sub.貸方金額,")                                                                                  'ADD 2009/02/19
        strSQL.AppendLine("  M_仕訳伝票Sub.摘要,")                                                                                      'ADD 2009/02/19
        strSQL.AppendLine("  M_仕訳伝票Sub.借方税区分,")                                                                                'ADD 2009/02/18
        strSQL.AppendLine("  M_仕訳伝票Sub.貸方税区分")                                                                                 'ADD 2009/02/18
        strSQL.AppendLine("FROM")                                                                                                       'ADD 2009/02/19
        strSQL.AppendLine("  ((M_仕訳伝票")                                                                                             'ADD 2009/02/19
        strSQL.AppendLine("  INNER JOIN M_仕訳伝票Sub ON (M_仕訳伝票.詳細コード = M_仕訳伝票Sub.伝票No) AND (M_仕訳伝票.事業区分 = M_仕訳伝票Sub.事業区分))") 'ADD 2009/02/19
        strSQL.AppendLine("  LEFT JOIN M_科目 ON (M_仕訳伝票Sub.事業区分 = M_科目.事業区分) AND (M_仕訳伝票Sub.借方固定コード = M_科目.固定コード))")           'ADD 2009/02/19
        strSQL.AppendLine("  LEFT JOIN M_科目 AS M_科目_1 ON (M_仕訳伝票Sub.事業区分 = M_科目_1.事業区分) AND (M_仕訳伝票Sub.貸方固定コード = M_科目_1.固定コード)") 'ADD 2009/02/19
        strSQL.AppendLine("WHERE")                                                                                                      'ADD 2009/02/19
        strSQL.AppendLine("  M_仕訳伝票.決裁日付 Is Not Null ")                                                                         'ADD 2009/02/19
        strSQL.AppendLine("  AND M_仕訳伝票.事業区分 = " & BusinessType.ToString)                                                       'ADD 2009/02/19
        strSQL.AppendLine("  AND M_仕訳伝票.本登録 = False")                                                                            'ADD 2009/02/19
        ' Rows are ordered by 伝票日付 in both date modes. When 決裁日付 is shown, it is blanked only when
        ' it equals the value in the row directly above.
        strSQL.AppendLine("ORDER BY")                                                                                                   'ADD 2009/02/19
        strSQL.AppendLine("  伝票日付,")                                                                                                'ADD 2009/02/19
        strSQL.AppendLine("  M_仕訳伝票Sub.伝票No,")                                                                                    'ADD 2009/02/19
        strSQL.AppendLine("  RowID")                                                                                                    'ADD 2009/02/19

        RS = New ADODB.Recordset

        RS.Open(strSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly, -1)

        With grdShiwake
            ' Layout and redraw are suspended during the fill. Finally turns both back on and
            ' closes RS, even if a field read throws partway through.
            .SuspendLayout()
            SetRedraw(.Handle, 0)

            Try

                .Rows.Clear()

                If Not RS.EOF Then
                    While Not RS.EOF

                        NewRow = New DataGridViewRow

                        ' CreateCells builds one cell per current grid column, which is what lets
                        ' the cells be addressed by enumGrid index.
                        NewRow.CreateCells(grdShiwake)

                        ' Date_Mode chooses which date is shown: 0 for 伝票日付 and 1 for 決裁日付. Any
                        ' other value leaves the date cell empty. A date equal to the previous
                        ' row's is blanked, and a new one appears as e.g. " 4月 5日".
                        If Date_Mode = 0 Then
                            Dim viewDate As Date = CDate(RS.Fields("伝票日付").Value)
                            If dlgDate = viewDate Then
                                NewRow.Cells(enumGrid.Col_Date).Value = ""
                            Else
                                NewRow.Cells(enumGrid.Col_Date).Value = viewDate.Month.ToString.PadLeft(2) & "月" & viewDate.Day.ToString.PadLeft(2) & "日"
                                dlgDate = viewDate
                            End If
                        ElseIf Date_Mode = 1 Then
                            Dim viewDate As Date = CDate(RS.Fields("決裁日付").Value)
                            If dlgDate = viewDate Then
                                NewRow.Cells(enumGrid.Col_Date).Value = ""
                            Else
                                NewRow.Cells(enumGrid.Col_Date).Value = viewDate.Month.ToString.PadLeft(2) & "月" & viewDate.Day.ToString.PadLeft(2) & "日"
                                dlgDate = viewDate
                            End If
                        End If

                        ' The voucher number is shown only on the first line of each voucher;
                        ' later lines of the same voucher get an empty cell.
                        If SaveNo = RS.Fields("伝票No").Value Then
                            NewRow.Cells(enumGrid.COL_NUMBER).Value = ""
                        Else
                            NewRow.Cells(enumGrid.COL_NUMBER).Value = RS.Fields("伝票No").Value
                            SaveNo = RS.Fields("伝票No").Value
                        End If

                        NewRow.Cells(enumGrid.Col_Rows).Value = RS.Fields("RowID").Value

                        ' Account cells combine the code, padded to four characters, with the
                        ' name. For a LEFT JOIN with no matching account, both parts come from
                        ' null fields.
                        NewRow.Cells(enumGrid.Col_NameL).Value = RS.Fields("M_科目.科目コード").Value.ToString.PadLeft(4) & " " & RS.Fields("M_科目.科目名").Value

                        ' Both tax cells start as empty strings. They stay empty when SelesTax is
                        ' False or when a code is null or zero.
                        NewRow.Cells(enumGrid.Col_TaxL).Value = ""
                        NewRow.Cells(enumGrid.Col_TaxR).Value = ""

                        'ADD 2009/11/18 ------------------------------------------------------------------------START
                        If SelesTax = True Then
                            TaxCodeL = IIf(IsDBNull(RS.Fields("借方税区分").Value), 0, RS.Fields("借方税区分").Value)
                            TaxCodeR = IIf(IsDBNull(RS.Fields("貸方税区分").Value), 0, RS.Fields("貸方税区分").Value)

                            If TaxCodeL > 0 Then
                                ' The grid uses two-digit codes, so 5 shows as "05", while the
                                ' printed report shows "[  5]".
                                NewRow.Cells(enumGrid.Col_TaxL).Value = Format(TaxCodeL, "00")
                            End If

                            If TaxCodeR > 0 Then
                                NewRow.Cells(enumGrid.Col_TaxR).Value = Format(TaxCodeR, "00")
                            End If

                        End If
                        'ADD 2009/11/18 ------------------------------------------------------------------------END

                        NewRow.Cells(enumGrid.Col_NameR).Value = RS.Fields("M_科目_1.科目コード").Value.ToString.PadLeft(4) & " " & RS.Fields("M_科目_1.科目名").Value
                        ' The amount is the line's credit amount with thousands separators, e.g.
                        ' 250000 shows as "250,000".
                        NewRow.Cells(enumGrid.Col_Price).Value = Format(RS.Fields("貸方金額").Value, "#,##0")
                        NewRow.Cells(enumGrid.Col_Memo).Value = IIf(IsDBNull(RS.Fields("摘要").Value), "", RS.Fields("摘要").Value)

                        .Rows.Add(NewRow)

                        RS.MoveNext()
                    End While

                Else
                    ' With no rows, the grid stays empty and the function returns False, so the
                    ' load handler sets NoDiary.
                    MsgBox("該当する伝票はありませんでした。", MsgBoxStyle.Exclamation)
                    Status = False
                End If
            Finally
                ' This re-enables the redraw that was turned off before the fill, then repaints
                ' the grid once with all rows.
                SetRedraw(.Handle, True)
                .Refresh()
                .ResumeLayout()
                RS.Close()
            End Try
        End With

        '----------------------------------------
        'セルのフォントの設定
        '----------------------------------------
        Me.grdShiwake.DefaultCellStyle.Font = New Font(Me.grdShiwake.DefaultCellStyle.Font.FontFamily, 9)
        '--------------------------------------------------------------------------------------
        'Columnのソートモードを自動ソートを禁止にする
        '--------------------------------------------------------------------------------------
        For Each Col In Me.grdShiwake.Columns
            ' Sorting is turned off because blanked dates and voucher numbers only make sense in
            ' query order. A sort would separate lines from the row that carries their date and
            ' number.
            Col.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
        ' Resizing is locked so the fixed widths set in SetGridCaption stay as built.
        Me.grdShiwake.AllowUserToResizeColumns = False
        Me.grdShiwake.AllowUserToResizeRows = False
        Me.grdShiwake.Focus()

        Return Status

    End Function

    ''' <summary>
    ''' Builds the grid, fills it, and records in NoDiary whether there was anything to show. The
    ''' progress label and bar stay hidden until printing.
    ''' </summary>
    Private Sub frmIpt_Diary_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Appends the name from GetKeiriName to the form caption.
        Me.Text = Me.Text & " - " & GetKeiriName()
        ' NoDiary is reset before the fill, so it is True only when DispShiwake finds no rows.
        NoDiary = False
        SetGridCaption()

        If DispShiwake() = False Then
            NoDiary = True
        End If

        ' TargetForm is pointed at this form and then cleared, so it is Nothing once loading ends.
        TargetForm = Me
        TargetForm = Nothing

        lblNowCalcu.Visible = False
        ProgressBar1.Visible = False

    End Sub

    ''' <summary>
    ''' Clears and rebuilds all nine grid columns in enumGrid order, with fixed widths and 9-point
    ''' cells. Clearing the columns also removes every row, so callers must refill the grid
    ''' afterwards.
    ''' </summary>
    Private Sub SetGridCaption()
        '------------------------------
        '項目の設定
        '------------------------------

        Dim strCap As String = ""
        Dim Col As DataGridViewColumn

        ' Layout is suspended while columns are replaced, and Finally resumes it even if adding a
        ' column throws.
        grdShiwake.SuspendLayout()

        Try

        grdShiwake.Columns.Clear()

        With grdShiwake

            ' Only the header text depends on Date_Mode. DispShiwake reads the matching date field.
            If Date_Mode = 0 Then
                strCap = "伝票日付"
            ElseIf Date_Mode = 1 Then
                strCap = "決裁日付"
            End If

            ' The first column is the date column. Its header is empty when Date_Mode is neither 0
            ' nor 1.
            Col = New DataGridViewTextBoxColumn
            Col.HeaderText = strCap
            Col.Width = 75
            Col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Col.DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)
            .Columns.Add(Col)

            Col = New DataGridViewTextBoxColumn
            Col.HeaderText = "伝票番号"
            Col.Width = 70
            Col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Col.DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)
            .Columns.Add(Col)

            Col = New DataGridViewTextBoxColumn
            Col.HeaderText = "行"
            Col.Width = 34
            Col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Col.DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)
            .Columns.Add(Col)

            ' The account-name and 摘要 columns keep the default alignment. Dates, numbers, tax
            ' codes and amounts are right-aligned so digits line up.
            Col = New DataGridViewTextBoxColumn
            Col.HeaderText = "借方科目名"
            Col.Width = 165
            Col.DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)
            .Columns.Add(Col)

            Col = New DataGridViewTextBoxColumn
            Col.HeaderText = "税"
            Col.Width = 42
            Col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Col.DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)
            .Columns.Add(Col)

            Col = New DataGridViewTextBoxColumn
            Col.HeaderText = "貸方科目名"
            Col.Width = 165
            Col.DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)
            .Columns.Add(Col)

            Col = New DataGridViewTextBoxColumn
            Col.HeaderText = "税"
            Col.Width = 42
            Col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Col.DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)
            .Columns.Add(Col)

            Col = New DataGridViewTextBoxColumn
            Col.HeaderText = "金   額"
            Col.Width = 90
            Col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Col.DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)
            .Columns.Add(Col)

            Col = New DataGridViewTextBoxColumn
            Col.HeaderText = "摘    要"
            Col.Width = 224
            Col.DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)
            .Columns.Add(Col)

        End With

        Finally

            grdShiwake.ResumeLayout()

        End Try

    End Sub
    ''' <summary>
    ''' Filters keystrokes: digit codes and 8 and 46 pass through unchanged. Any other code is set
    ''' to 0 through the ByRef argument, so the caller receives 0 in place of the key.
    ''' </summary>
    Private Sub txtMonth_KeyPress(ByRef KeyAscii As Short)

        Select Case KeyAscii
            Case CShort(Asc("0")) To CShort(Asc("9")), 8, 46    '8=BackSpace、46=Delete
                'OK

            Case Else
                KeyAscii = 0

        End Select

    End Sub

    ''' <summary>
    ''' Applies the same keystroke rule as txtMonth_KeyPress.
    ''' </summary>
    Private Sub txtYear_KeyPress(ByRef KeyAscii As Short)

        Select Case KeyAscii
            Case CShort(Asc("0")) To CShort(Asc("9")), 8, 46    '8=BackSpace、46=Delete
                'OK

            Case Else
                KeyAscii = 0

        End Select

    End Sub

    ''' <summary>
    ''' Disposes the form as soon as it has closed, so it cannot be shown again after closing.
    ''' </summary>
    Private Sub frmIpt_Diary_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        Me.Dispose()

    End Sub
End Class
