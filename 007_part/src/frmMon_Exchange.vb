Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Public Class frmMon_Exchange

    ''' <summary>
    ''' Code -1 selects every internal transfer, meaning tax categories 97 to 99. The other codes
    ''' are matched exactly against 借方税区分 and 貸方税区分.
    ''' </summary>
    Dim Naibutorihiki() As stNaibuTorihiki = _
        New stNaibuTorihiki() _
        {New stNaibuTorihiki(-1, "すべての内部取引") _
        , New stNaibuTorihiki(99, "99:サービス区分間") _
        , New stNaibuTorihiki(98, "98:拠点区分間") _
        , New stNaibuTorihiki(97, "97:事業区分間") _
        }

    ''' <summary>
    ''' The body is empty, so closing the form runs no code here.
    ''' </summary>
    Private Sub frmMon_Exchange_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    ''' <summary>
    ''' Starts a new sheet from the template sheet 仕訳日記帳 and fills the page heading. A non-zero
    ''' return means the report library failed, and the caller shows XlsReport.ErrorMessage and
    ''' stops.
    ''' </summary>
    Private Function NextPageMeisai(ByVal yyyymm As Integer, ByVal Page As Integer, ByRef _naibuTorihiki As stNaibuTorihiki) As AdvanceSoftware.VBReport7.ErrorNo

        ' Each call opens a new page copied from the 仕訳日記帳 template sheet. Every cell write that
        ' follows, here and in XLSPrintMeisai, lands on that page until Page.End is called.
        ' XLSPrintMeisai runs Report.Start and Report.File before its first call to this function.
        XlsReport.Page.Start("仕訳日記帳", "1")

        ' Integer division and Mod split yyyymm. For example, 202404 gives year 2024 and month 4.
        Dim d As New Date(yyyymm \ 100, yyyymm Mod 100, 1)
        ' PadLeft(2) pads a one-digit month with a space before StrConv widens the whole text. For
        ' example, 4 becomes " 4" and then a full-width space and "４".
        XlsReport.Cell("**タイトル").Value = StrConv(Gengo(d) & (yyyymm Mod 100).ToString.PadLeft(2), VbStrConv.Wide) & "月　内部取引明細書"
        ' The facility and accounting section names are written again on every page. Each printed
        ' page therefore carries a complete heading of its own.
        XlsReport.Cell("**施設名").Value = GetShisetuName()
        XlsReport.Cell("**経理区分名").Value = GetKeiriName()
        ' This cell carries the chosen transfer category name in full-width parentheses, not the
        ' month.
        XlsReport.Cell("**処理年月").Value = "（" & _naibuTorihiki.Name & "）"

        ' These are Excel footer codes: &P is the page number, &N the total page count and &D the
        ' print date, in MS Gothic at 9 pt. The left section is empty.
        XlsReport.Page.Attr.Footer("", "&""ＭＳ ゴシック""&09&P / &N", "&""ＭＳ ゴシック""&09&D")
        ' The first line of the new page does not read PrintDenpyoNo, because the LineCount 0
        ' branch in XLSPrintMeisai takes 伝票No straight from RS. The field is set again by the peek
        ' that follows the next MoveNext.
        PrintDenpyoNo = -1
        Return XlsReport.ErrorNo
    End Function

    ''' <summary>
    ''' Holds the 伝票No of the row about to be printed. It is -1 before any row has been read.
    ''' </summary>
    Private PrintDenpyoNo As Integer

    ''' <summary>
    ''' Writes every row of RS to the detail template and shows the result modally in a maximized
    ''' preview window. RS must be sorted so that all lines of one voucher are adjacent.
    ''' </summary>
    Private Sub XLSPrintMeisai(ByVal yyyymm As Integer _
            , ByRef RS As ADODB.Recordset _
            , ByRef _naibuTorihiki As stNaibuTorihiki)
        ' Holds the tax category of the current row after any non-numeric value is turned into 0.
        ' It is first used for the debit side and then overwritten for the credit side.
        Dim i As Integer
        Dim iRecords As Integer
        ' DenpyoNo is the 伝票No of the row printed on the previous pass. It starts at 0, but that
        ' first value is never compared, because the first row always takes the LineCount 0
        ' branch.
        Dim DenpyoNo As Integer
        ' Page is raised at each break and passed to NextPageMeisai. The page number printed in
        ' the footer comes from the &P code, not from this variable.
        Dim Page As Integer = 1
        ' LineCount is the row offset passed as the third argument of XlsReport.Cell. It steps by
        ' 2 for each entry and returns to 0 on each new page.
        Dim LineCount As Integer = 0
        ' The field belongs to the form and keeps its value between clicks, so it is cleared at
        ' the start of every print run.
        PrintDenpyoNo = -1

        ' A new report object is built for each print run. The form-level XlsReport field is also
        ' written by NextPageMeisai, so this assignment must come before the first call to it.
        XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport
        XlsReport.FileName = My.Application.Info.DirectoryPath & "\\P_XLT\仕訳伝票.XLT"
        ' The preview form is created for each run and shown modally at the end of this method, so
        ' each print gets its own maximized window.
        _viewerControl = New PPLib.frmPreview
        _viewerControl.WindowState = FormWindowState.Maximized
        ' Clear empties the viewer control before the finished document is assigned to it after
        ' the loop.
        _viewerControl.ViewerControl1.Clear()
        ' CInt rounds rather than truncates. It still gives the year because the month part is at
        ' most 12, so the fraction stays below 0.13. For example, 202412 / 100 = 2024.12 gives
        ' 2024.
        _viewerControl.DocumentTitle = CInt(yyyymm / 100).ToString & "年" & (yyyymm Mod 100).ToString & "月　内部取引明細書"

        ' Report.Start and Report.File open the report before NextPageMeisai starts the first
        ' page. The Page.End and Report.End calls after the loop close them in the reverse order.
        XlsReport.Report.Start()
        XlsReport.Report.File()
        ' If the first page cannot be started, the library's error text is shown and the method
        ' returns at once. Report.End is then never reached, and no preview appears.
        If NextPageMeisai(yyyymm, Page, _naibuTorihiki) <> 0 Then
            MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return
        End If
        iRecords = 0
        ' comMeisai_Click calls this method only when RS has at least one row, so the loop body
        ' always runs at least once.
        Do Until RS.EOF
            ' An exception anywhere in this body is caught by the Catch at its end and written to
            ' the console. The loop then tests RS.EOF again.
            Try
                ' The top line of every page always shows the voucher number and date, even when
                ' it continues a voucher from the previous page.
                If LineCount = 0 Then
                    ' For example, 伝票No 12 with RowID 3 prints as "   12- 3".
                    XlsReport.Cell("**伝票番号", 0, LineCount).Value = RS.Fields("伝票No").Value.ToString.PadLeft(5) & "-" & RS.Fields("RowID").Value.ToString.PadLeft(2)
                    Try
                        ' A Null or non-date 伝票日付 fails the conversion, and the date cell is left
                        ' blank.
                        Dim d As Date = RS.Fields("伝票日付").Value
                        ' For example, a 伝票日付 of 5 June prints as " 6月 5日", because month and day
                        ' are each padded to two characters.
                        XlsReport.Cell("**伝票日付", 0, LineCount).Value = d.Month.ToString.PadLeft(2) & "月" & d.Day.ToString.PadLeft(2) & "日"
                    Catch
                        XlsReport.Cell("**伝票日付", 0, LineCount).Value = ""
                    End Try
                Else
                    ' Within a page, the voucher number and date print only on the first line of
                    ' each voucher. Later lines of the same voucher show five spaces and their
                    ' RowID, for example "     - 2".
                    If DenpyoNo <> PrintDenpyoNo Then
                        ' Here PrintDenpyoNo already equals this row's 伝票No, set by the peek on
                        ' the previous pass. For example, if the previous row was voucher 12 and
                        ' this row is voucher 13 with RowID 1, DenpyoNo is 12 and PrintDenpyoNo is
                        ' 13, so the cell reads "   13- 1".
                        XlsReport.Cell("**伝票番号", 0, LineCount).Value = PrintDenpyoNo.ToString.PadLeft(5) & "-" & RS.Fields("RowID").Value.ToString.PadLeft(2)
                        Try
                            Dim d As Date = RS.Fields("伝票日付").Value
                            ' This uses the same month and day format as the top line of a page. A
                            ' voucher that starts partway down a page therefore looks the same as
                            ' one that starts at the top.
                            XlsReport.Cell("**伝票日付", 0, LineCount).Value = d.Month.ToString.PadLeft(2) & "月" & d.Day.ToString.PadLeft(2) & "日"
                        Catch
                            XlsReport.Cell("**伝票日付", 0, LineCount).Value = ""
                        End Try
                    Else
                        XlsReport.Cell("**伝票番号", 0, LineCount).Value = "".ToString.PadLeft(5) & "-" & RS.Fields("RowID").Value.ToString.PadLeft(2)
                    End If
                End If
                XlsReport.Cell("**借方科目名", 0, LineCount).Value = RS.Fields("借方科目名").Value.ToString()
                ' A non-numeric or zero tax category leaves the cell blank. Any other value is
                ' bracketed and padded to three characters, for example 99 becomes "[ 99]".
                i = IIf(IsNumeric(RS.Fields("借方税区分").Value), RS.Fields("借方税区分").Value, 0)
                If i <> 0 Then
                    XlsReport.Cell("**借方税区分", 0, LineCount).Value = "[" & i.ToString.PadLeft(3) & "]"
                Else
                    XlsReport.Cell("**借方税区分", 0, LineCount).Value = ""
                End If
                XlsReport.Cell("**貸方科目名", 0, LineCount).Value = RS.Fields("貸方科目名").Value.ToString()
                ' The credit side follows the same rule as the debit side, and i is overwritten,
                ' so the two cells are decided independently. For example, a debit category of 0
                ' and a credit category of 97 give an empty debit cell and "[ 97]" on the credit
                ' side.
                i = IIf(IsNumeric(RS.Fields("貸方税区分").Value), RS.Fields("貸方税区分").Value, 0)
                If i <> 0 Then
                    XlsReport.Cell("**貸方税区分", 0, LineCount).Value = "[" & i.ToString.PadLeft(3) & "]"
                Else
                    XlsReport.Cell("**貸方税区分", 0, LineCount).Value = ""
                End If
                If IsNumeric(RS.Fields("貸方金額").Value) Then
                    ' Only the credit amount is printed, with thousands separators. For example,
                    ' 1234567 becomes "1,234,567". A Null amount prints blank.
                    XlsReport.Cell("**金額", 0, LineCount).Value = Format(RS.Fields("貸方金額").Value, "#,##0")
                Else
                    XlsReport.Cell("**金額", 0, LineCount).Value = ""
                End If
                ' A Null 摘要 prints as an empty string, because ToString on DBNull gives one.
                XlsReport.Cell("**摘要", 0, LineCount).Value = RS.Fields("摘要").Value.ToString()

                ' This is read before MoveNext, because after the move the fields belong to the
                ' next row. Under Option Strict Off the field value is converted to Integer on
                ' assignment.
                DenpyoNo = RS.Fields("伝票No").Value

                ' Moving here, before the EOF test below, is what lets the loop peek at the next
                ' row's 伝票No while the current row is still being handled.
                RS.MoveNext()
                ProgressBar1.Value = ProgressBar1.Value + 1
                ' No line advance or page break happens after the last row, so the report never
                ' ends with an empty page.
                If RS.EOF = False Then
                    ' Peeks at the next row's 伝票No after MoveNext. On the next pass DenpyoNo still
                    ' holds the previous row's number, and this holds the current row's number.
                    ' The two differ only when a new voucher starts.
                    PrintDenpyoNo = RS.Fields("伝票No").Value
                    ' Each entry takes two sheet rows. The page breaks once LineCount passes 59,
                    ' so a page holds 30 entries, at LineCount 0, 2, … 58.
                    LineCount += 2
                    If LineCount > 59 Then

                        Page += 1
                        LineCount = 0
                        ' Page.End closes the full page before NextPageMeisai starts the next one.
                        ' The Page.End after the loop does the same for the last page.
                        XlsReport.Page.End()
                        ' A failure on a later page returns from inside the loop without calling
                        ' Report.End. The pages already built are then never shown in the preview.
                        If NextPageMeisai(yyyymm, Page, _naibuTorihiki) <> 0 Then
                            MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                            Return
                        End If
                    End If
                End If
            Catch ex As Exception
                ' The message is written without a line break, and the user sees nothing. Any
                ' cells already written for this row stay on the page.
                Console.Write(ex.Message)
            End Try
        Loop
        ' The last page is closed before the report, and only then is TotalCount final for the
        ' preview.
        XlsReport.Page.End()
        XlsReport.Report.End()
        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document
        ' ShowDialog blocks until the preview is closed. comMeisai_Click therefore fills and hides
        ' its progress bar and label only after the user closes the preview.
        _viewerControl.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Prints the transfer journal entries for the chosen month and transfer category. A month that
    ''' cannot be converted stops with a message before any query runs.
    ''' </summary>
    Private Sub comMeisai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comMeisai.Click
        Dim RS As ADODB.Recordset
        Dim selNaibutorihiki As stNaibuTorihiki
        Dim RecordCount As Integer
        Dim yyyymm As Integer
        Try
            ' CheckMonth reads the year and month from cmbMonth. Any exception it raises is
            ' treated here as a month that cannot be converted, and no cursor or query work has
            ' started yet.
            yyyymm = CheckMonth()
        Catch
            MessageBox.Show(Me, "処理年月に変換できませんでした。", Text, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return
        End Try

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' 内部取引
        selNaibutorihiki.Code = CType(cmbNaibuTorihiki.SelectedItem, ModuleComboBox.ComboItem).Data
        selNaibutorihiki.Name = CType(cmbNaibuTorihiki.SelectedItem, ModuleComboBox.ComboItem).Text
        ' MousePoint_1 replaces the wait cursor set just above. The outer Finally later sets
        ' MousePoint_0, and the last line of the method sets the default cursor.
        System.Windows.Forms.Cursor.Current = MousePoint_1
        ' This Try has no Catch. A failing query leaves the method once the Finally has restored
        ' the cursor, and the lines after the Try that hide the label and progress bar are
        ' skipped.
        Try
            Dim sb As Text.StringBuilder
            sb = New Text.StringBuilder
            ' This count query and the data query below must keep identical FROM and WHERE
            ' clauses. The count becomes the progress bar maximum, and each printed row adds one
            ' to the bar.
            sb.AppendLine("SELECT")
            sb.AppendLine("  COUNT(*) AS RecordCount")
            sb.AppendLine("FROM")
            sb.AppendLine("  ((M_仕訳伝票")
            ' The INNER JOIN keeps only headers that have lines, and only lines whose header has
            ' the same 事業区分. Each result row is one line of a voucher.
            sb.AppendLine("  INNER JOIN M_仕訳伝票Sub ON (M_仕訳伝票.詳細コード = M_仕訳伝票Sub.伝票No) AND (M_仕訳伝票.事業区分 = M_仕訳伝票Sub.事業区分))")
            ' The account tables use LEFT JOIN so that a line with no matching account still
            ' appears. Its 科目名 is then DBNull, which ToString prints as an empty string.
            sb.AppendLine("  LEFT JOIN M_科目 ON (M_仕訳伝票Sub.事業区分 = M_科目.事業区分) AND (M_仕訳伝票Sub.借方固定コード = M_科目.固定コード))")
            ' The second copy of M_科目 is aliased M_科目_1, so the debit and credit accounts of the
            ' same row are looked up separately.
            sb.AppendLine("  LEFT JOIN M_科目 AS M_科目_1 ON (M_仕訳伝票Sub.事業区分 = M_科目_1.事業区分) AND (M_仕訳伝票Sub.貸方固定コード = M_科目_1.固定コード)")
            sb.AppendLine("WHERE")
            ' Only approved entries (決裁日付 set) with 本登録 = True are included, for the current 事業区分
            ' and the chosen year and month of 伝票日付.
            sb.AppendLine("  M_仕訳伝票.決裁日付 Is Not Null")
            ' BusinessType is inserted into the SQL text as its numeric string. The year, month
            ' and category code below are inserted the same way.
            sb.AppendLine("  AND M_仕訳伝票.事業区分 = " & BusinessType.ToString)
            sb.AppendLine("  AND M_仕訳伝票.本登録 = True")
            ' Int truncates the Double quotient. For example, 202406 / 100 = 2024.06 gives 2024.
            sb.AppendLine("  AND Year(M_仕訳伝票.伝票日付) = " & Int(yyyymm / 100).ToString)
            ' For 202406 this adds Month(M_仕訳伝票.伝票日付) = 6. Int leaves the Mod result unchanged,
            ' since it is already a whole number.
            sb.AppendLine("  AND Month(M_仕訳伝票.伝票日付) = " & Int(yyyymm Mod 100).ToString)
            ' A positive code matches that exact tax category on either the debit or the credit
            ' side. The "all" entry has code -1 and takes the 97 to 99 range instead.
            If selNaibutorihiki.Code > 0 Then
                ' For example, code 98 adds "AND (M_仕訳伝票Sub.借方税区分 = 98 OR M_仕訳伝票Sub.貸方税区分 = 98)".
                ' A line with debit 97 and credit 98 therefore appears under both the 97 and the
                ' 98 choices.
                sb.AppendLine("  AND (M_仕訳伝票Sub.借方税区分 = " & selNaibutorihiki.Code.ToString & " OR M_仕訳伝票Sub.貸方税区分 = " & selNaibutorihiki.Code.ToString & ")")
            Else
                sb.AppendLine("  AND ((M_仕訳伝票Sub.借方税区分 >= 97 AND M_仕訳伝票Sub.借方税区分 <= 99) OR (M_仕訳伝票Sub.貸方税区分 >= 97 AND M_仕訳伝票Sub.貸方税区分 <= 99))")
            End If
            Dim dbCount As New ADODB.Recordset
            ' A forward-only, read-only cursor is enough here, because only the single COUNT row
            ' is read.
            dbCount.Open(sb.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Try
                If dbCount.EOF = False Then
                    ' COUNT(*) returns a single row, and the DBNull guard still falls back to 0.
                    RecordCount = IIf(IsDBNull(dbCount.Fields("RecordCount").Value), 0, dbCount.Fields("RecordCount").Value)
                Else
                    RecordCount = 0
                End If
            Finally
                ' The Finally closes the count recordset even when reading its field throws. That
                ' exception then reaches the outer Finally.
                dbCount.Close()
            End Try

            ' A fresh builder is used, so the data query text does not begin with the count query
            ' built above.
            sb = New Text.StringBuilder
            sb.AppendLine("SELECT")
            sb.AppendLine("  M_仕訳伝票.伝票日付,")
            sb.AppendLine("  M_仕訳伝票Sub.伝票No,")
            sb.AppendLine("  M_仕訳伝票Sub.RowID,")
            sb.AppendLine("  M_仕訳伝票.決裁日付,")
            sb.AppendLine("  M_仕訳伝票.事業区分,")
            sb.AppendLine("  M_科目.科目コード,")
            ' The account names are aliased 借方科目名 and 貸方科目名, which are the field names
            ' XLSPrintMeisai reads for the two account cells.
            sb.AppendLine("  M_科目.科目名 AS 借方科目名,")
            sb.AppendLine("  M_科目_1.科目コード,")
            sb.AppendLine("  M_科目_1.科目名 AS 貸方科目名,")
            ' Only the credit amount is selected. XLSPrintMeisai prints it in the single 金額 cell
            ' of each entry.
            sb.AppendLine("  M_仕訳伝票Sub.貸方金額,")
            sb.AppendLine("  M_仕訳伝票Sub.摘要,")
            sb.AppendLine("  M_仕訳伝票Sub.借方税区分,")
            sb.AppendLine("  M_仕訳伝票Sub.貸方税区分")
            sb.AppendLine("FROM")
            sb.AppendLine("  ((M_仕訳伝票")
            sb.AppendLine("  INNER JOIN M_仕訳伝票Sub ON (M_仕訳伝票.詳細コード = M_仕訳伝票Sub.伝票No) AND (M_仕訳伝票.事業区分 = M_仕訳伝票Sub.事業区分))")
            sb.AppendLine("  LEFT JOIN M_科目 ON (M_仕訳伝票Sub.事業区分 = M_科目.事業区分) AND (M_仕訳伝票Sub.借方固定コード = M_科目.固定コード))")
            sb.AppendLine("  LEFT JOIN M_科目 AS M_科目_1 ON (M_仕訳伝票Sub.事業区分 = M_科目_1.事業区分) AND (M_仕訳伝票Sub.貸方固定コード = M_科目_1.固定コード)")
            sb.AppendLine("WHERE")
            sb.AppendLine("  M_仕訳伝票.決裁日付 Is Not Null")
            sb.AppendLine("  AND M_仕訳伝票.事業区分 = " & BusinessType.ToString)
            sb.AppendLine("  AND M_仕訳伝票.本登録 = True")
            sb.AppendLine("  AND Year(M_仕訳伝票.伝票日付) = " & Int(yyyymm / 100).ToString)
            sb.AppendLine("  AND Month(M_仕訳伝票.伝票日付) = " & Int(yyyymm Mod 100).ToString)
            If selNaibutorihiki.Code > 0 Then
                sb.AppendLine("  AND (M_仕訳伝票Sub.借方税区分 = " & selNaibutorihiki.Code.ToString & " OR M_仕訳伝票Sub.貸方税区分 = " & selNaibutorihiki.Code.ToString & ")")
            Else
                sb.AppendLine("  AND ((M_仕訳伝票Sub.借方税区分 >= 97 AND M_仕訳伝票Sub.借方税区分 <= 99) OR (M_仕訳伝票Sub.貸方税区分 >= 97 AND M_仕訳伝票Sub.貸方税区分 <= 99))")
            End If
            ' XLSPrintMeisai decides whether to show a voucher number by comparing neighbouring
            ' rows. All lines of one voucher must therefore be consecutive. Sorting by 伝票No within
            ' each date, and then by RowID, keeps them together.
            sb.AppendLine("ORDER BY")
            sb.AppendLine("  伝票日付,")
            sb.AppendLine("  M_仕訳伝票Sub.伝票No,")
            sb.AppendLine("  RowID")
            RS = New ADODB.Recordset
            ' A forward-only cursor suits XLSPrintMeisai, which reads each row once and moves only
            ' with MoveNext.
            RS.Open(sb.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Try
                If RS.EOF = False Then
                    ' The label and progress bar are shown only when there is something to print.
                    ' They are hidden again by the lines after the outer Try.
                    lblNowCalcu.Visible = True
                    ProgressBar1.Visible = True
                    lblNowCalcu.Text = "内部取引明細 印刷中．．．"
                    ' Lets the label and progress bar repaint before the long print loop holds the
                    ' UI thread.
                    Application.DoEvents()
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    ProgressBar1.Minimum = 0
                    ' The count from the first query becomes the maximum. For example, with 150
                    ' matching lines the bar reaches 150 after XLSPrintMeisai handles the last
                    ' row.
                    ProgressBar1.Maximum = RecordCount
                    ProgressBar1.Value = 0

                    ' RS is passed with its cursor on the first row. XLSPrintMeisai moves it to
                    ' EOF unless it returns early on a page error.
                    Call XLSPrintMeisai(yyyymm, RS, selNaibutorihiki)
                    ' This runs once XLSPrintMeisai returns, which is after the preview window
                    ' closes or after an early error return.
                    ProgressBar1.Value = ProgressBar1.Maximum
                Else
                    ' An empty result shows a message and produces no preview.
                    MessageBox.Show(Me, Int(yyyymm / 100).ToString & "年" & Int(yyyymm Mod 100).ToString & "月分の内部取引はありませんでした。", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Finally
                ' RS is closed even when printing throws.
                RS.Close()
            End Try
        Finally
            ' The Finally restores MousePoint_0 on every exit from the outer Try, including an
            ' exit caused by an exception.
            System.Windows.Forms.Cursor.Current = MousePoint_0
        End Try
        lblNowCalcu.Visible = False
        ProgressBar1.Visible = False
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' The month combo is owner-drawn, so cmbMonth_DrawItem must draw every item. MaxDropDownItems
    ''' equal to the item count shows the whole list without a scroll bar.
    ''' </summary>
    Private Sub frmMon_Exchange_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim n As stNaibuTorihiki

        ' Layout is suspended while both combos are set up. It is resumed in the Finally even if
        ' setup throws.
        Me.SuspendLayout()
        ' &= keeps the designer title and appends " - " followed by the name from GetKeiriName.
        Me.Text &= " - " & GetKeiriName()
        lblNowCalcu.Visible = False
        ProgressBar1.Visible = False
        Try
            cmbMonth.TabStop = False
            ' DropDownList keeps the month combo limited to its own items. CheckMonth therefore
            ' reads only entries placed there by ClassComboMonth.SetCmbMonth.
            cmbMonth.DropDownStyle = ComboBoxStyle.DropDownList
            cmbMonth.DrawMode = DrawMode.OwnerDrawFixed
            ' SetCmbMonth fills the month items. When it adds none, the guard below skips both
            ' MaxDropDownItems and the selection.
            ClassComboMonth.SetCmbMonth(cmbMonth)
            If cmbMonth.Items.Count > 0 Then
                cmbMonth.MaxDropDownItems = cmbMonth.Items.Count
                cmbMonth.SelectedIndex = 0
            End If
            ' The combo is cleared before the entries are added. It then holds exactly the
            ' Naibutorihiki entries, in array order: all, 99, 98, 97.
            cmbNaibuTorihiki.Items.Clear()
            For Each n In Naibutorihiki
                ' The code is stored in ComboItem.Data, and comMeisai_Click reads it back from the
                ' selected item.
                Me.cmbNaibuTorihiki.Items.Add(New ModuleComboBox.ComboItem(n.Name, n.Code, ""))
            Next
            ' The first entry is the "all" option with code -1.
            cmbNaibuTorihiki.SelectedIndex = 0
        Finally
            ' ResumeLayout runs whether or not the setup above threw.
            Me.ResumeLayout()
        End Try
    End Sub

    Private Sub comClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comClose.Click
        ' Closing the form also raises FormClosed, whose handler is empty.
        Me.Close()
    End Sub

    ''' <summary>
    ''' Returns an open, read-only, client-side recordset of the month's totals for the current
    ''' 事業区分, with rows keyed by 固定コード. Its columns are 固定コード, 残高, 式借方計, 式貸方計, 式当月残 and the three
    ''' 内部取引 columns. The three summary handlers filter it by 固定コード, read these columns by name, and
    ''' close it in their Finally blocks.
    ''' </summary>
    Private Function GetujiQuery(ByVal yyyymm As Integer, ByVal kamokuType As ClassKamoku.KamokuType) As ADODB.Recordset
        Dim sb As Text.StringBuilder
        ' When the chosen month is the current operating month, the stored totals in M_科目金額 are
        ' added to the live totals in Q_集計金額_当 and T_集計. For example, OperateYear 2024 and
        ' OperateMonth 6 give 202406. Any other month is read from Q_集計金額_前 and H_残高, matched on
        ' year and month.
        If (OperateYear * 100 + OperateMonth) = yyyymm Then
            sb = New Text.StringBuilder
            sb.AppendLine("SELECT")
            sb.AppendLine("  Q_集計金額_当.固定コード AS 固定コード,")
            ' Only the 内部取引 columns are wrapped in IIF(ISNULL). If the LEFT JOIN finds no M_科目金額
            ' row, 残高, 式借方計 and 式貸方計 come back Null. Callers turn any non-numeric value into 0
            ' through IsNumeric.
            sb.AppendLine("  M_科目金額.残高 + Q_集計金額_当.残高 AS 残高,")
            sb.AppendLine("  M_科目金額.借方累計 + Q_集計金額_当.式借方計 AS 式借方計,")
            sb.AppendLine("  M_科目金額.貸方累計 + Q_集計金額_当.式貸方計 AS 式貸方計,")
            ' 式当月残 comes from Q_集計金額_当 alone, with nothing from M_科目金額 added. This column, not 残高,
            ' is the one the handlers store in Zandaka and print.
            sb.AppendLine("  Q_集計金額_当.式当月残,")
            ' For example, no matching M_科目金額 row and a T_集計 value of 1,500 give 0 + 1,500 = 1,500
            ' in 内部取引_99.
            sb.AppendLine("  IIF(ISNULL(M_科目金額.内部取引_99),0,M_科目金額.内部取引_99) + IIF(ISNULL(T_集計.内部取引_99), 0, T_集計.内部取引_99) AS 内部取引_99,")
            sb.AppendLine("  IIF(ISNULL(M_科目金額.内部取引_98),0,M_科目金額.内部取引_98) + IIF(ISNULL(T_集計.内部取引_98), 0, T_集計.内部取引_98) AS 内部取引_98,")
            sb.AppendLine("  IIF(ISNULL(M_科目金額.内部取引_97),0,M_科目金額.内部取引_97) + IIF(ISNULL(T_集計.内部取引_97), 0, T_集計.内部取引_97) AS 内部取引_97")
            sb.AppendLine("FROM")
            sb.AppendLine("  (Q_集計金額_当")
            ' Q_集計金額_当 drives both LEFT JOINs. A code found only in M_科目金額 or only in T_集計
            ' therefore produces no row.
            sb.AppendLine("  LEFT JOIN M_科目金額 ON (Q_集計金額_当.固定コード = M_科目金額.固定コード) AND (Q_集計金額_当.事業区分 = M_科目金額.事業区分))")
            sb.AppendLine("  LEFT JOIN T_集計 ON (Q_集計金額_当.固定コード = T_集計.固定コード) AND (Q_集計金額_当.事業区分 = T_集計.事業区分)")
            sb.AppendLine("WHERE")
            ' This branch has no year or month condition, because it is taken only when the chosen
            ' month equals the operating month.
            sb.AppendLine("  Q_集計金額_当.事業区分 = " & BusinessType.ToString)
        Else
            sb = New Text.StringBuilder
            sb.AppendLine("SELECT")
            sb.AppendLine("  Q_集計金額_前.固定コード AS 固定コード,")
            sb.AppendLine("  Q_集計金額_前.残高,")
            sb.AppendLine("  Q_集計金額_前.式借方計,")
            sb.AppendLine("  Q_集計金額_前.式貸方計,")
            sb.AppendLine("  Q_集計金額_前.式当月残,")
            ' A month with no H_残高 row still returns the Q_集計金額_前 amounts, with 0 in all three
            ' 内部取引 columns.
            sb.AppendLine("  IIF(ISNULL(H_残高.内部取引_99),0,H_残高.内部取引_99) AS 内部取引_99,")
            sb.AppendLine("  IIF(ISNULL(H_残高.内部取引_98),0,H_残高.内部取引_98) AS 内部取引_98,")
            sb.AppendLine("  IIF(ISNULL(H_残高.内部取引_97),0,H_残高.内部取引_97) AS 内部取引_97")
            sb.AppendLine("FROM")
            sb.AppendLine("  Q_集計金額_前")
            ' The join also matches Year and Month, so H_残高 rows from other months never join to
            ' this month's totals.
            sb.AppendLine("  LEFT JOIN H_残高 ON (Q_集計金額_前.固定コード = H_残高.固定コード) AND (Q_集計金額_前.事業区分 = H_残高.事業区分) AND (Q_集計金額_前.Year = H_残高.Year) AND (Q_集計金額_前.Month = H_残高.Month)")
            sb.AppendLine("WHERE")
            sb.AppendLine("  Q_集計金額_前.事業区分 = " & BusinessType.ToString)
            ' For 202403 these conditions become Year = 2024 and Month = 3.
            sb.AppendLine("  AND Q_集計金額_前.Year = " & CInt(yyyymm / 100).ToString)
            sb.AppendLine("  AND Q_集計金額_前.Month = " & (yyyymm Mod 100).ToString)

        End If

        Dim rs As ADODB.Recordset
        rs = New ADODB.Recordset
        ' Callers set Filter on this recordset and read fields after ADOFindFirst, so it needs a
        ' client-side static cursor. The Optimize field property below is only available with the
        ' client cursor engine.
        rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        rs.Open(sb.ToString, DB, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
        ' Builds a client-side index on 固定コード for the many Filter lookups by that column.
        rs.Fields("固定コード").Properties("Optimize").Value = True
        ' The recordset is returned open even when it is empty. Each caller checks EOF itself and
        ' prints nothing in that case.
        If rs.EOF Then

            ' For 202406 the message reads "2024年6月分の月次データはありませんでした". It appears before the
            ' caller's own EOF check, which then skips building and printing.
            MessageBox.Show(Me, CType(CInt(yyyymm / 100), String) & "年" & CType(yyyymm Mod 100, String) & "月分の月次データはありませんでした", "内部取引確認", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        ' The caller takes over the open recordset and is responsible for closing it.
        Return rs
    End Function

    ''' <summary>
    ''' 算出対象月のチェック
    ''' </summary>
    ''' <returns>Integer YYYYMM</returns>
    Private Function CheckMonth() As Integer
        ' comMeisai_Click treats an exception from here as a month it cannot convert. The three
        ' summary handlers instead stop silently on a negative result.
        Return ClassComboMonth.GetComboYearMonth(cmbMonth)
    End Function

    ''' <summary>
    ''' Starts a page from the 内部取引集計 template sheet and writes its heading: the title with an era
    ''' year or a plain year, the month and the statement type name, then the facility name, the
    ''' accounting section name and the footer. It returns the library's ErrorNo, and XLSPrintSyukei
    ''' shows ErrorMessage and stops on any non-zero value.
    ''' </summary>
    Private Function NextPageSyukei(ByVal yyyymm As Integer, ByVal Page As Integer, ByVal kamokuType As ClassKamoku.KamokuType) As AdvanceSoftware.VBReport7.ErrorNo
        Dim Tougetsu As String = ""
        Dim ReportDate As String = ""

        XlsReport.Page.Start("内部取引集計", "1")
        ' A ReportYear of 0 selects the era form produced by Gengo. Any other value gives the
        ' plain year followed by 年, for example "2024年" for 202406.
        If ReportYear = 0 Then
            ' For 202406 the text "2024/6/1" is converted to a Date and passed to Gengo. Only the
            ' first day of the month is used.
            ReportDate = Gengo(CType(CType(CInt(yyyymm / 100), String) & "/" & CType(yyyymm Mod 100, String) & "/1", Date)).ToString
        Else
            ReportDate = CInt(yyyymm / 100).ToString & "年"
        End If
        ' Unlike the detail heading, the month is not padded before StrConv widens it, so month 6
        ' becomes "６" with no space before it. The statement type name between the brackets comes
        ' from ClassKamoku.KamokuTypeName.
        XlsReport.Cell("**タイトル").Value = StrConv(ReportDate & (yyyymm Mod 100).ToString, VbStrConv.Wide) & "月　内部取引集計（" & ClassKamoku.KamokuTypeName(kamokuType) & "）表"
        XlsReport.Cell("**施設名").Value = GetShisetuName()
        XlsReport.Cell("**経理区分名").Value = GetKeiriName()
        ' This is the same footer as on the detail report: page number and total in the centre,
        ' print date on the right.
        XlsReport.Page.Attr.Footer("", "&""ＭＳ ゴシック""&09&P / &N", "&""ＭＳ ゴシック""&09&D")

        PrintDenpyoNo = -1
        Return XlsReport.ErrorNo
    End Function

    ''' <summary>
    ''' Prints one line per account in KamokuList order, 50 lines per page. Only the first stKingaku
    ''' in each item's Kingaku list is printed.
    ''' </summary>
    Private Sub XLSPrintSyukei(ByVal yyyymm As Integer _
            , ByVal _kamokuType As ClassKamoku.KamokuType _
            , ByVal KamokuList As System.Collections.IList)
        ' i walks KamokuList by index, o holds the current item, and k holds the first amounts of
        ' that item.
        Dim i As Integer
        Dim o As ClassKamoku.stKamoku
        Dim k As stKingaku
        Dim iRecords As Integer
        Dim Page As Integer = 1
        Dim LineCount As Integer = 0
        PrintDenpyoNo = -1

        ' A new report is built for each summary from the 内部取引.XLT template. It is assigned to the
        ' shared XlsReport field before NextPageSyukei writes into it.
        XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport
        XlsReport.FileName = My.Application.Info.DirectoryPath & "\\P_XLT\内部取引.XLT"
        _viewerControl = New PPLib.frmPreview
        _viewerControl.WindowState = FormWindowState.Maximized
        _viewerControl.ViewerControl1.Clear()
        _viewerControl.DocumentTitle = CInt(yyyymm / 100).ToString & "年" _
            & (yyyymm Mod 100).ToString & "月　内部取引集計（" & ClassKamoku.KamokuTypeName(_kamokuType) & "）表"

        ' The same order as in XLSPrintMeisai applies: the report is opened here, pages are
        ' started by NextPageSyukei, and both are closed after the loop.
        XlsReport.Report.Start()
        XlsReport.Report.File()
        ' If the first page fails, the method returns before any item is printed, so no preview
        ' appears.
        If NextPageSyukei(yyyymm, Page, _kamokuType) <> 0 Then
            MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
            Return
        End If
        Dim backColor As AdvanceSoftware.VBReport7.xlColor
        Dim sKamokuName As String = ""
        iRecords = 0
        ' Items are printed in list order. The handlers fill each item's Kingaku in the same order
        ' before calling this method.
        For i = 0 To KamokuList.Count - 1
            Try
                ' Under Option Strict Off, the list element is converted to ClassKamoku.stKamoku
                ' on assignment.
                o = KamokuList(i)
                ' An item with no Kingaku entry prints as all zeros.
                k = New stKingaku
                If Not o.Kingaku Is Nothing Then
                    If o.Kingaku.Count > 0 Then
                        k = o.Kingaku(0)
                    End If
                End If

                ' A line is printed when UserType is 9, when any of its six amounts is non-zero,
                ' or when PrintFlag is set. Skipped items do not use up a line.
                If UserType = 9 OrElse CheckKingakuAllZero(k) = False OrElse o.PrintFlag Then
                    ' Items with a non-zero Votes value get a background colour on all five cells of
                    ' their line, with one colour for 99 and another for every other non-zero value.
                    If o.Votes <> 0 Then
                        If o.Votes = 99 Then
                            backColor = &H70000016
                            XlsReport.Cell("**科目名", 0, LineCount).Attr.BackColor = backColor
                            XlsReport.Cell("**残高", 0, LineCount).Attr.BackColor = backColor
                            XlsReport.Cell("**内部取引_99", 0, LineCount).Attr.BackColor = backColor
                            XlsReport.Cell("**内部取引_98", 0, LineCount).Attr.BackColor = backColor
                            XlsReport.Cell("**内部取引_97", 0, LineCount).Attr.BackColor = backColor
                        Else
                            backColor = &H70000029
                            XlsReport.Cell("**科目名", 0, LineCount).Attr.BackColor = backColor
                            XlsReport.Cell("**残高", 0, LineCount).Attr.BackColor = backColor
                            XlsReport.Cell("**内部取引_99", 0, LineCount).Attr.BackColor = backColor
                            XlsReport.Cell("**内部取引_98", 0, LineCount).Attr.BackColor = backColor
                            XlsReport.Cell("**内部取引_97", 0, LineCount).Attr.BackColor = backColor

                        End If
                    End If
                    ' Items with KoteiCode 0 or below print their name only, as headings.
                    ' Karikata_L and Kashikata_R are never printed on this sheet.
                    If o.KoteiCode > 0 Then
                        XlsReport.Cell("**科目名", 0, LineCount).Value = ClassKamoku.SpaceKamokuName(o.Syubetu, o.PrintKamokuName)
                        ' For example, -1234 prints as "-1,234".
                        XlsReport.Cell("**残高", 0, LineCount).Value = k.Zandaka.ToString("#,##0")
                        ' The three internal columns use the same format as 残高. A zero prints as
                        ' "0", so an amount line shows zeros rather than blank cells.
                        XlsReport.Cell("**内部取引_99", 0, LineCount).Value = k.Naibu_99.ToString("#,##0")
                        XlsReport.Cell("**内部取引_98", 0, LineCount).Value = k.Naibu_98.ToString("#,##0")
                        XlsReport.Cell("**内部取引_97", 0, LineCount).Value = k.Naibu_97.ToString("#,##0")
                    Else
                        XlsReport.Cell("**科目名", 0, LineCount).Value = ClassKamoku.SpaceKamokuName(o.Syubetu, o.PrintKamokuName)
                    End If

                    ' Lines at LineCount 0 to 48 get a bottom border across columns B to AL of
                    ' sheet row LineCount + 8. For example, LineCount 0 gives "B8:AL8" and 48
                    ' gives "B56:AL56". The line at LineCount 49 gets no border from this code.
                    If LineCount < 49 Then
                        sKamokuName = "B" & CType(LineCount + 8, String) & ":AL" & CType(LineCount + 8, String)
                        XlsReport.Cell(sKamokuName).Attr.LineBottom(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, AdvanceSoftware.VBReport7.xlColor))
                    End If

                    ' Each line takes one sheet row, unlike the two rows per entry in the detail
                    ' report. The bar steps only for printed lines, so it stays within the list
                    ' count the caller set as its maximum.
                    LineCount += 1
                    ProgressBar1.Value = ProgressBar1.Value + 1
                    If i < KamokuList.Count - 1 Then
                        ' A new page starts only when more items remain, which avoids an empty
                        ' page after a full last page.
                        If LineCount > 49 Then

                            Page += 1
                            LineCount = 0
                            XlsReport.Page.End()
                            ' A failure on a later page returns without Report.End, so the pages
                            ' already built are never shown.
                            If NextPageSyukei(yyyymm, Page, _kamokuType) <> 0 Then
                                MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                                Return
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                ' Only the console receives the message. The user sees no error, and the loop goes
                ' on to the next item.
                Console.Write(ex.Message)
            End Try
        Next i
        ' The last page and then the report are closed, in the same order as in XLSPrintMeisai,
        ' before the preview is shown modally.
        XlsReport.Page.End()
        XlsReport.Report.End()
        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document
        _viewerControl.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Returns True only when all six amounts are exactly 0.
    ''' </summary>
    Private Function CheckKingakuAllZero(ByVal Kingaku As stKingaku) As Boolean
        Dim ret As Boolean = True
        With Kingaku
            ' Karikata_L and Kashikata_R count here even though XLSPrintSyukei never prints them.
            ' For example, an item with only Karikata_L set to 100 still prints a line whose
            ' visible amounts are all 0.
            If .Karikata_L = 0 AndAlso .Kashikata_R = 0 AndAlso .Zandaka = 0 AndAlso _
                .Naibu_99 = 0 AndAlso .Naibu_98 = 0 AndAlso .Naibu_97 = 0 Then
                ret = True
            Else
                ret = False
            End If
        End With
        Return ret
    End Function

    ''' <summary>
    ''' Builds the balance sheet summary. Several of its computed lines depend on activity statement
    ''' totals, so those totals are read first.
    ''' </summary>
    Private Sub comTaisyaku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comTaisyaku.Click
        Dim capitalSyukei As ClassKamokuBS
        Dim akaji_zaisan As stKingaku
        Dim app As stKingaku
        Dim rs As ADODB.Recordset
        Dim kamoku_ As stKingaku
        Dim sonnota As stKingaku
        Dim jigyou As stKingaku
        Dim total As stKingaku
        Dim draw As stKingaku
        Dim shisetsu As stKingaku
        Dim red_operating As stPL_IN
        ' Each part starts at zero. A code in the lookups below that has no row for the month
        ' therefore adds nothing to the 990000 and 990002 formulas.
        InitializeKingaku(red_operating.Service)
        InitializeKingaku(red_operating.ServiceGai)
        InitializeKingaku(red_operating.Tokubetu)
        Dim kuro_operating As stPL_OUT
        InitializeKingaku(kuro_operating.Service)
        InitializeKingaku(kuro_operating.ServiceGai)
        InitializeKingaku(kuro_operating.Tokubetu)
        Dim sagaku As stPL_ToukiSagaku
        InitializeKingaku(sagaku.Service)
        InitializeKingaku(sagaku.ServiceGai)
        InitializeKingaku(sagaku.Tokubetu)
        InitializeKingaku(sagaku.Zenki)
        Dim rs_assets As ADODB.Recordset
        Dim kikin As stKingaku
        Dim ttsk As stKingaku '積立資産取崩額
        Dim ttsk_in As stKingaku
        Dim kktn As stKingaku '147前期末特別積立金
        Dim sbknt As stKingaku 'サービス活動外減価償却金額
        InitializeKingaku(sbknt)
        InitializeKingaku(kktn)
        InitializeKingaku(draw)
        InitializeKingaku(total)
        InitializeKingaku(ttsk)
        InitializeKingaku(ttsk_in)
        InitializeKingaku(app)
        InitializeKingaku(akaji_zaisan)
        InitializeKingaku(jigyou)
        InitializeKingaku(shisetsu)
        InitializeKingaku(kikin)
        InitializeKingaku(kamoku_)
        InitializeKingaku(sonnota)

        ' 内部取引
        Dim yyyymm As Integer = CheckMonth()
        ' A negative month ends the click without a message.
        If yyyymm < 0 Then
            ' The return happens before any cursor change or query.
            Return
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' MousePoint_1 replaces the wait cursor set just above. The Finally sets MousePoint_0, and
        ' the last line sets the default cursor.
        System.Windows.Forms.Cursor.Current = MousePoint_1
        Dim s As ClassKamoku.stKamoku
        Dim k As stKingaku
        Try
            ' Each lookup below leaves its local at zero when the code is absent or a field is
            ' non-numeric.
            rs = GetujiQuery(yyyymm, ClassKamoku.KamokuType.KamokuPL)
            ' The lookups are chained. Each one replaces rs with what ADOFindFirst returns for its
            ' filter, and it reads the six columns only when that result is not at EOF.
            Try
                Dim Filter4 As String
                ' For example, this builds the filter text "固定コード = 980501".
                Filter4 = "固定コード = " & 980501
                rs = ADOFindFirst(rs, Filter4)
                If rs.EOF = False Then
                    red_operating.Service.Karikata_L = If(IsNumeric(rs.Fields("式借方計").Value), rs.Fields("式借方計").Value, 0)
                    red_operating.Service.Kashikata_R = If(IsNumeric(rs.Fields("式貸方計").Value), rs.Fields("式貸方計").Value, 0)
                    red_operating.Service.Zandaka = If(IsNumeric(rs.Fields("式当月残").Value), rs.Fields("式当月残").Value, 0)
                    red_operating.Service.Naibu_99 = If(IsNumeric(rs.Fields("内部取引_99").Value), rs.Fields("内部取引_99").Value, 0)
                    red_operating.Service.Naibu_98 = If(IsNumeric(rs.Fields("内部取引_98").Value), rs.Fields("内部取引_98").Value, 0)
                    red_operating.Service.Naibu_97 = If(IsNumeric(rs.Fields("内部取引_97").Value), rs.Fields("内部取引_97").Value, 0)
                End If

                ' 980502 fills kuro_operating.Service, which 990000 and 990002 subtract from
                ' red_operating.Service.
                Filter4 = "固定コード = " & 980502
                rs = ADOFindFirst(rs, Filter4)
                If rs.EOF = False Then
                    kuro_operating.Service.Karikata_L = If(IsNumeric(rs.Fields("式借方計").Value), rs.Fields("式借方計").Value, 0)
                    kuro_operating.Service.Kashikata_R = If(IsNumeric(rs.Fields("式貸方計").Value), rs.Fields("式貸方計").Value, 0)
                    kuro_operating.Service.Zandaka = If(IsNumeric(rs.Fields("式当月残").Value), rs.Fields("式当月残").Value, 0)
                    kuro_operating.Service.Naibu_99 = If(IsNumeric(rs.Fields("内部取引_99").Value), rs.Fields("内部取引_99").Value, 0)
                    kuro_operating.Service.Naibu_98 = If(IsNumeric(rs.Fields("内部取引_98").Value), rs.Fields("内部取引_98").Value, 0)
                    kuro_operating.Service.Naibu_97 = If(IsNumeric(rs.Fields("内部取引_97").Value), rs.Fields("内部取引_97").Value, 0)
                End If

                ' 980601 and 980602 fill the ServiceGai pair, and 980801 and 980802 below fill the
                ' Tokubetu pair. Both pairs are used like the Service pair.
                Filter4 = "固定コード = " & 980601
                rs = ADOFindFirst(rs, Filter4)
                If rs.EOF = False Then
                    red_operating.ServiceGai.Karikata_L = If(IsNumeric(rs.Fields("式借方計").Value), rs.Fields("式借方計").Value, 0)
                    red_operating.ServiceGai.Kashikata_R = If(IsNumeric(rs.Fields("式貸方計").Value), rs.Fields("式貸方計").Value, 0)
                    red_operating.ServiceGai.Zandaka = If(IsNumeric(rs.Fields("式当月残").Value), rs.Fields("式当月残").Value, 0)
                    red_operating.ServiceGai.Naibu_99 = If(IsNumeric(rs.Fields("内部取引_99").Value), rs.Fields("内部取引_99").Value, 0)
                    red_operating.ServiceGai.Naibu_98 = If(IsNumeric(rs.Fields("内部取引_98").Value), rs.Fields("内部取引_98").Value, 0)
                    red_operating.ServiceGai.Naibu_97 = If(IsNumeric(rs.Fields("内部取引_97").Value), rs.Fields("内部取引_97").Value, 0)
                End If

                Filter4 = "固定コード = " & 980602
                rs = ADOFindFirst(rs, Filter4)
                If rs.EOF = False Then
                    kuro_operating.ServiceGai.Karikata_L = If(IsNumeric(rs.Fields("式借方計").Value), rs.Fields("式借方計").Value, 0)
                    kuro_operating.ServiceGai.Kashikata_R = If(IsNumeric(rs.Fields("式貸方計").Value), rs.Fields("式貸方計").Value, 0)
                    kuro_operating.ServiceGai.Zandaka = If(IsNumeric(rs.Fields("式当月残").Value), rs.Fields("式当月残").Value, 0)
                    kuro_operating.ServiceGai.Naibu_99 = If(IsNumeric(rs.Fields("内部取引_99").Value), rs.Fields("内部取引_99").Value, 0)
                    kuro_operating.ServiceGai.Naibu_98 = If(IsNumeric(rs.Fields("内部取引_98").Value), rs.Fields("内部取引_98").Value, 0)
                    kuro_operating.ServiceGai.Naibu_97 = If(IsNumeric(rs.Fields("内部取引_97").Value), rs.Fields("内部取引_97").Value, 0)
                End If

                Filter4 = "固定コード = " & 980801
                rs = ADOFindFirst(rs, Filter4)
                If rs.EOF = False Then
                    red_operating.Tokubetu.Karikata_L = If(IsNumeric(rs.Fields("式借方計").Value), rs.Fields("式借方計").Value, 0)
                    red_operating.Tokubetu.Kashikata_R = If(IsNumeric(rs.Fields("式貸方計").Value), rs.Fields("式貸方計").Value, 0)
                    red_operating.Tokubetu.Zandaka = If(IsNumeric(rs.Fields("式当月残").Value), rs.Fields("式当月残").Value, 0)
                    red_operating.Tokubetu.Naibu_99 = If(IsNumeric(rs.Fields("内部取引_99").Value), rs.Fields("内部取引_99").Value, 0)
                    red_operating.Tokubetu.Naibu_98 = If(IsNumeric(rs.Fields("内部取引_98").Value), rs.Fields("内部取引_98").Value, 0)
                    red_operating.Tokubetu.Naibu_97 = If(IsNumeric(rs.Fields("内部取引_97").Value), rs.Fields("内部取引_97").Value, 0)
                End If

                Filter4 = "固定コード = " & 980802
                rs = ADOFindFirst(rs, Filter4)
                If rs.EOF = False Then
                    kuro_operating.Tokubetu.Karikata_L = If(IsNumeric(rs.Fields("式借方計").Value), rs.Fields("式借方計").Value, 0)
                    kuro_operating.Tokubetu.Kashikata_R = If(IsNumeric(rs.Fields("式貸方計").Value), rs.Fields("式貸方計").Value, 0)
                    kuro_operating.Tokubetu.Zandaka = If(IsNumeric(rs.Fields("式当月残").Value), rs.Fields("式当月残").Value, 0)
                    kuro_operating.Tokubetu.Naibu_99 = If(IsNumeric(rs.Fields("内部取引_99").Value), rs.Fields("内部取引_99").Value, 0)
                    kuro_operating.Tokubetu.Naibu_98 = If(IsNumeric(rs.Fields("内部取引_98").Value), rs.Fields("内部取引_98").Value, 0)
                    kuro_operating.Tokubetu.Naibu_97 = If(IsNumeric(rs.Fields("内部取引_97").Value), rs.Fields("内部取引_97").Value, 0)
                End If

                ' 980901 fills sagaku.Zenki. It enters the 990000 formula once and is not part of
                ' 990002.
                Filter4 = "固定コード = " & 980901
                rs = ADOFindFirst(rs, Filter4)
                If rs.EOF = False Then
                    sagaku.Zenki.Karikata_L = If(IsNumeric(rs.Fields("式借方計").Value), rs.Fields("式借方計").Value, 0)
                    sagaku.Zenki.Kashikata_R = If(IsNumeric(rs.Fields("式貸方計").Value), rs.Fields("式貸方計").Value, 0)
                    sagaku.Zenki.Zandaka = If(IsNumeric(rs.Fields("式当月残").Value), rs.Fields("式当月残").Value, 0)
                    sagaku.Zenki.Naibu_99 = If(IsNumeric(rs.Fields("内部取引_99").Value), rs.Fields("内部取引_99").Value, 0)
                    sagaku.Zenki.Naibu_98 = If(IsNumeric(rs.Fields("内部取引_98").Value), rs.Fields("内部取引_98").Value, 0)
                    sagaku.Zenki.Naibu_97 = If(IsNumeric(rs.Fields("内部取引_97").Value), rs.Fields("内部取引_97").Value, 0)
                End If

                ' 850000 and 860000 enter the 990000 formula as draw minus total.
                Filter4 = "固定コード = " & 850000
                rs = ADOFindFirst(rs, Filter4)
                If rs.EOF = False Then
                    draw.Karikata_L = If(IsNumeric(rs.Fields("式借方計").Value), rs.Fields("式借方計").Value, 0)
                    draw.Kashikata_R = If(IsNumeric(rs.Fields("式貸方計").Value), rs.Fields("式貸方計").Value, 0)
                    draw.Zandaka = If(IsNumeric(rs.Fields("式当月残").Value), rs.Fields("式当月残").Value, 0)
                    draw.Naibu_99 = If(IsNumeric(rs.Fields("内部取引_99").Value), rs.Fields("内部取引_99").Value, 0)
                    draw.Naibu_98 = If(IsNumeric(rs.Fields("内部取引_98").Value), rs.Fields("内部取引_98").Value, 0)
                    draw.Naibu_97 = If(IsNumeric(rs.Fields("内部取引_97").Value), rs.Fields("内部取引_97").Value, 0)
                End If

                Filter4 = "固定コード = " & 860000
                rs = ADOFindFirst(rs, Filter4)
                If rs.EOF = False Then
                    total.Karikata_L = If(IsNumeric(rs.Fields("式借方計").Value), rs.Fields("式借方計").Value, 0)
                    total.Kashikata_R = If(IsNumeric(rs.Fields("式貸方計").Value), rs.Fields("式貸方計").Value, 0)
                    total.Zandaka = If(IsNumeric(rs.Fields("式当月残").Value), rs.Fields("式当月残").Value, 0)
                    total.Naibu_99 = If(IsNumeric(rs.Fields("内部取引_99").Value), rs.Fields("内部取引_99").Value, 0)
                    total.Naibu_98 = If(IsNumeric(rs.Fields("内部取引_98").Value), rs.Fields("内部取引_98").Value, 0)
                    total.Naibu_97 = If(IsNumeric(rs.Fields("内部取引_97").Value), rs.Fields("内部取引_97").Value, 0)
                End If

                ' 870000 and 880000 enter the 990000 formula as ttsk minus ttsk_in.
                Filter4 = "固定コード = " & 870000
                rs = ADOFindFirst(rs, Filter4)
                If rs.EOF = False Then
                    ttsk.Karikata_L = If(IsNumeric(rs.Fields("式借方計").Value), rs.Fields("式借方計").Value, 0)
                    ttsk.Kashikata_R = If(IsNumeric(rs.Fields("式貸方計").Value), rs.Fields("式貸方計").Value, 0)
                    ttsk.Zandaka = If(IsNumeric(rs.Fields("式当月残").Value), rs.Fields("式当月残").Value, 0)
                    ttsk.Naibu_99 = If(IsNumeric(rs.Fields("内部取引_99").Value), rs.Fields("内部取引_99").Value, 0)
                    ttsk.Naibu_98 = If(IsNumeric(rs.Fields("内部取引_98").Value), rs.Fields("内部取引_98").Value, 0)
                    ttsk.Naibu_97 = If(IsNumeric(rs.Fields("内部取引_97").Value), rs.Fields("内部取引_97").Value, 0)
                End If

                Filter4 = "固定コード = " & 880000
                rs = ADOFindFirst(rs, Filter4)
                If rs.EOF = False Then
                    ttsk_in.Karikata_L = If(IsNumeric(rs.Fields("式借方計").Value), rs.Fields("式借方計").Value, 0)
                    ttsk_in.Kashikata_R = If(IsNumeric(rs.Fields("式貸方計").Value), rs.Fields("式貸方計").Value, 0)
                    ttsk_in.Zandaka = If(IsNumeric(rs.Fields("式当月残").Value), rs.Fields("式当月残").Value, 0)
                    ttsk_in.Naibu_99 = If(IsNumeric(rs.Fields("内部取引_99").Value), rs.Fields("内部取引_99").Value, 0)
                    ttsk_in.Naibu_98 = If(IsNumeric(rs.Fields("内部取引_98").Value), rs.Fields("内部取引_98").Value, 0)
                    ttsk_in.Naibu_97 = If(IsNumeric(rs.Fields("内部取引_97").Value), rs.Fields("内部取引_97").Value, 0)
                End If

                ' 990300 is the only term that the 990000 formula subtracts on its own.
                Filter4 = "固定コード = " & 990300
                rs = ADOFindFirst(rs, Filter4)
                If rs.EOF = False Then
                    app.Karikata_L = If(IsNumeric(rs.Fields("式借方計").Value), rs.Fields("式借方計").Value, 0)
                    app.Kashikata_R = If(IsNumeric(rs.Fields("式貸方計").Value), rs.Fields("式貸方計").Value, 0)
                    app.Zandaka = If(IsNumeric(rs.Fields("式当月残").Value), rs.Fields("式当月残").Value, 0)
                    app.Naibu_99 = If(IsNumeric(rs.Fields("内部取引_99").Value), rs.Fields("内部取引_99").Value, 0)
                    app.Naibu_98 = If(IsNumeric(rs.Fields("内部取引_98").Value), rs.Fields("内部取引_98").Value, 0)
                    app.Naibu_97 = If(IsNumeric(rs.Fields("内部取引_97").Value), rs.Fields("内部取引_97").Value, 0)
                End If

            Catch ex As Exception
                ' An exception in any lookup skips the lookups after it, leaving those locals at
                ' zero, and the balance sheet is still built.
                Console.Write(ex.Message)
            End Try


            '----------------------------------------------------
            ' 貸借対照表
            '-----------------------------------------------------
            capitalSyukei = New ClassKamokuBS(BusinessType, ClassKamoku.KamokuListMode.None)


            ' The balance sheet figures come from a second query. rs_assets and rs are each closed
            ' separately in the Finally.
            rs_assets = GetujiQuery(yyyymm, ClassKamoku.KamokuType.KamokuBS)
            ' An empty month skips both building and printing. GetujiQuery has already shown its
            ' message by then.
            If rs_assets.EOF = False Then
                lblNowCalcu.Visible = True
                ProgressBar1.Visible = True
                lblNowCalcu.Text = " 貸借対照表 印刷データ作成中．．．"
                Application.DoEvents()

                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ProgressBar1.Minimum = 0
                ' The bar advances only for items with a positive code and a matching row, so it
                ' never passes this maximum.
                ProgressBar1.Maximum = capitalSyukei.Count
                ProgressBar1.Value = 0

                capitalSyukei = New ClassKamokuBS(BusinessType, ClassKamoku.KamokuListMode.None)
                ' Items are visited in list order, and the Select Case below relies on that order.
                For Each s In capitalSyukei.List
                    Try


                        ' Items with a KoteiCode of 0 or below get no Kingaku and print only their
                        ' name in XLSPrintSyukei.
                        If s.KoteiCode > 0 Then
                            ' Setting Filter moves to the first matching record, and EOF means the
                            ' code has no row for this month.
                            rs_assets.Filter = "固定コード = " & s.KoteiCode.ToString
                            If rs_assets.EOF = False Then
                                ' All six fields of k are overwritten for each matching item.
                                ' Before any computed case changes them, they hold only this
                                ' item's values.
                                With k
                                    .Karikata_L = If(IsNumeric(rs_assets.Fields("式借方計").Value), rs_assets.Fields("式借方計").Value, 0)
                                    .Kashikata_R = If(IsNumeric(rs_assets.Fields("式貸方計").Value), rs_assets.Fields("式貸方計").Value, 0)
                                    .Zandaka = If(IsNumeric(rs_assets.Fields("式当月残").Value), rs_assets.Fields("式当月残").Value, 0)
                                    .Naibu_99 = If(IsNumeric(rs_assets.Fields("内部取引_99").Value), rs_assets.Fields("内部取引_99").Value, 0)
                                    .Naibu_98 = If(IsNumeric(rs_assets.Fields("内部取引_98").Value), rs_assets.Fields("内部取引_98").Value, 0)
                                    .Naibu_97 = If(IsNumeric(rs_assets.Fields("内部取引_97").Value), rs_assets.Fields("内部取引_97").Value, 0)
                                End With
                                ' The list is created when the item receives its first amount.
                                ' XLSPrintSyukei reads only element 0, so only the first Add for
                                ' an item is printed.
                                If s.Kingaku Is Nothing Then
                                    s.Kingaku = New System.Collections.ArrayList
                                End If
                                ' Computed lines read values captured from earlier items. 110000,
                                ' 120000, 130000 and 140000 must come before 990000, 990000 before
                                ' 990100, and 990100 before 990200 in the list.
                                Select Case s.KoteiCode
                                    Case 110000 '流動資産
                                        ' Captured for the 990200 total.
                                        akaji_zaisan = k
                                    Case 120000 '固定資産合計
                                        ' 120000, 130000 and 140000 are captured for the 990100
                                        ' total.
                                        jigyou = k
                                    Case 130000 'その他の固定資産
                                        shisetsu = k
                                    Case 140000 '基金
                                        kikin = k
                                    Case 990000 '純資産合計
                                        ' For 990000, Kashikata_R, Zandaka and the internal
                                        ' columns are replaced by values built from the activity
                                        ' statement totals read above. Karikata_L keeps the value
                                        ' from the recordset.
                                        k.Kashikata_R = (red_operating.Service.Kashikata_R - kuro_operating.Service.Kashikata_R) + _
                                            (red_operating.ServiceGai.Kashikata_R - kuro_operating.ServiceGai.Kashikata_R) + _
                                            (red_operating.Tokubetu.Kashikata_R - kuro_operating.Tokubetu.Kashikata_R) + _
                                            sagaku.Zenki.Kashikata_R + _
                                            (draw.Kashikata_R - total.Kashikata_R) + _
                                            (ttsk.Kashikata_R - ttsk_in.Kashikata_R) - _
                                            app.Kashikata_R
                                        ' For example, Service 500 − 300, ServiceGai 50 − 20,
                                        ' Tokubetu 0 − 0, Zenki 1,000, draw 40 − total 10, ttsk 5
                                        ' − ttsk_in 5 and app 100 give 200 + 30 + 0 + 1,000 + 30 +
                                        ' 0 − 100 = 1,160 for Zandaka.
                                        k.Zandaka = (red_operating.Service.Zandaka - kuro_operating.Service.Zandaka) + _
                                            (red_operating.ServiceGai.Zandaka - kuro_operating.ServiceGai.Zandaka) + _
                                            (red_operating.Tokubetu.Zandaka - kuro_operating.Tokubetu.Zandaka) + _
                                            sagaku.Zenki.Zandaka + _
                                            (draw.Zandaka - total.Zandaka) + _
                                            (ttsk.Zandaka - ttsk_in.Zandaka) - _
                                            app.Zandaka
                                        k.Naibu_99 = (red_operating.Service.Naibu_99 - kuro_operating.Service.Naibu_99) + _
                                            (red_operating.ServiceGai.Naibu_99 - kuro_operating.ServiceGai.Naibu_99) + _
                                            (red_operating.Tokubetu.Naibu_99 - kuro_operating.Tokubetu.Naibu_99) + _
                                            sagaku.Zenki.Naibu_99 + _
                                            (draw.Naibu_99 - total.Naibu_99) + _
                                            (ttsk.Naibu_99 - ttsk_in.Naibu_99) - _
                                            app.Naibu_99
                                        k.Naibu_98 = (red_operating.Service.Naibu_98 - kuro_operating.Service.Naibu_98) + _
                                            (red_operating.ServiceGai.Naibu_98 - kuro_operating.ServiceGai.Naibu_98) + _
                                            (red_operating.Tokubetu.Naibu_98 - kuro_operating.Tokubetu.Naibu_98) + _
                                            sagaku.Zenki.Naibu_98 + _
                                            (draw.Naibu_98 - total.Naibu_98) + _
                                            (ttsk.Naibu_98 - ttsk_in.Naibu_98) - _
                                            app.Naibu_98
                                        k.Naibu_97 = (red_operating.Service.Naibu_97 - kuro_operating.Service.Naibu_97) + _
                                            (red_operating.ServiceGai.Naibu_97 - kuro_operating.ServiceGai.Naibu_97) + _
                                            (red_operating.Tokubetu.Naibu_97 - kuro_operating.Tokubetu.Naibu_97) + _
                                            sagaku.Zenki.Naibu_97 + _
                                            (draw.Naibu_97 - total.Naibu_97) + _
                                            (ttsk.Naibu_97 - ttsk_in.Naibu_97) - _
                                            app.Naibu_97

                                        ' Kept for the 990100 total.
                                        kamoku_ = k
                                    ' The sum of the three differences between red_operating and
                                    ' kuro_operating. It is printed but not used by any later
                                    ' line.
                                    Case 990002 '前年度　繰越収支差額
                                        k.Karikata_L = (red_operating.Service.Karikata_L - kuro_operating.Service.Karikata_L) + _
                                            (red_operating.ServiceGai.Karikata_L - kuro_operating.ServiceGai.Karikata_L) + _
                                            (red_operating.Tokubetu.Karikata_L - kuro_operating.Tokubetu.Karikata_L)
                                        k.Kashikata_R = (red_operating.Service.Kashikata_R - kuro_operating.Service.Kashikata_R) + _
                                            (red_operating.ServiceGai.Kashikata_R - kuro_operating.ServiceGai.Kashikata_R) + _
                                            (red_operating.Tokubetu.Kashikata_R - kuro_operating.Tokubetu.Kashikata_R)
                                        ' With the same Service and ServiceGai figures as above,
                                        ' this Zandaka is 200 + 30 + 0 = 230.
                                        k.Zandaka = (red_operating.Service.Zandaka - kuro_operating.Service.Zandaka) + _
                                            (red_operating.ServiceGai.Zandaka - kuro_operating.ServiceGai.Zandaka) + _
                                            (red_operating.Tokubetu.Zandaka - kuro_operating.Tokubetu.Zandaka)
                                        k.Naibu_99 = (red_operating.Service.Naibu_99 - kuro_operating.Service.Naibu_99) + _
                                            (red_operating.ServiceGai.Naibu_99 - kuro_operating.ServiceGai.Naibu_99) + _
                                            (red_operating.Tokubetu.Naibu_99 - kuro_operating.Tokubetu.Naibu_99)
                                        k.Naibu_98 = (red_operating.Service.Naibu_98 - kuro_operating.Service.Naibu_98) + _
                                            (red_operating.ServiceGai.Naibu_98 - kuro_operating.ServiceGai.Naibu_98) + _
                                            (red_operating.Tokubetu.Naibu_98 - kuro_operating.Tokubetu.Naibu_98)
                                        k.Naibu_97 = (red_operating.Service.Naibu_97 - kuro_operating.Service.Naibu_97) + _
                                            (red_operating.ServiceGai.Naibu_97 - kuro_operating.ServiceGai.Naibu_97) + _
                                            (red_operating.Tokubetu.Naibu_97 - kuro_operating.Tokubetu.Naibu_97)
                                    ' The sum of the 120000, 130000, 140000 and 990000 lines, kept
                                    ' in sonnota for 990200.
                                    Case 990100
                                        k.Karikata_L = jigyou.Karikata_L + shisetsu.Karikata_L + kikin.Karikata_L + kamoku_.Karikata_L
                                        k.Kashikata_R = jigyou.Kashikata_R + shisetsu.Kashikata_R + kikin.Kashikata_R + kamoku_.Kashikata_R
                                        ' For example, 120000 at 1,000, 130000 at 200, 140000 at
                                        ' 50 and 990000 at 1,160 give 2,410.
                                        k.Zandaka = jigyou.Zandaka + shisetsu.Zandaka + kikin.Zandaka + kamoku_.Zandaka
                                        k.Naibu_99 = jigyou.Naibu_99 + shisetsu.Naibu_99 + kikin.Naibu_99 + kamoku_.Naibu_99
                                        k.Naibu_98 = jigyou.Naibu_98 + shisetsu.Naibu_98 + kikin.Naibu_98 + kamoku_.Naibu_98
                                        k.Naibu_97 = jigyou.Naibu_97 + shisetsu.Naibu_97 + kikin.Naibu_97 + kamoku_.Naibu_97
                                        sonnota = k
                                    ' The 110000 line plus the 990100 total.
                                    Case 990200
                                        k.Karikata_L = akaji_zaisan.Karikata_L + sonnota.Karikata_L
                                        k.Kashikata_R = akaji_zaisan.Kashikata_R + sonnota.Kashikata_R
                                        ' For example, 110000 at 3,000 and the 990100 total of
                                        ' 2,410 give 5,410.
                                        k.Zandaka = akaji_zaisan.Zandaka + sonnota.Zandaka
                                        k.Naibu_99 = akaji_zaisan.Naibu_99 + sonnota.Naibu_99
                                        k.Naibu_98 = akaji_zaisan.Naibu_98 + sonnota.Naibu_98
                                        k.Naibu_97 = akaji_zaisan.Naibu_97 + sonnota.Naibu_97
                                End Select
                                ' k is a Structure, so Add stores a boxed copy. Reusing k on the
                                ' next item does not change lines already added.
                                s.Kingaku.Add(k)
                                ' The bar advances once for each item that received amounts.
                                ' Headings and codes with no row leave it unchanged.
                                ProgressBar1.Value = ProgressBar1.Value + 1
                            End If
                        End If
                    Catch ex As Exception
                        Console.Write(ex.Message)
                    End Try
                Next
                ' The second phase prints the filled list. The label changes here, and DoEvents
                ' lets it repaint before printing holds the thread.
                lblNowCalcu.Text = " 貸借対照表 印刷中．．．"
                Application.DoEvents()

                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ProgressBar1.Minimum = 0
                ' The bar is reset to the list count, because XLSPrintSyukei steps it once for
                ' each printed line.
                ProgressBar1.Maximum = capitalSyukei.Count
                ProgressBar1.Value = 0

                ' The list passed here is the one just filled, so each printed item shows the
                ' first Kingaku added above.
                Call XLSPrintSyukei(yyyymm, ClassKamoku.KamokuType.KamokuBS, capitalSyukei.List)
                ProgressBar1.Value = ProgressBar1.Maximum
            End If
        Finally
            ' Each recordset is closed only if it was created and is still open. An exception
            ' thrown before GetujiQuery returns therefore does not cause a second error here.
            If rs IsNot Nothing AndAlso rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
            If rs_assets IsNot Nothing AndAlso rs_assets.State = ADODB.ObjectStateEnum.adStateOpen Then rs_assets.Close()
            System.Windows.Forms.Cursor.Current = MousePoint_0
        End Try
        ' These lines run only when the Try ends without an exception, because the Try has no
        ' Catch.
        lblNowCalcu.Visible = False
        ProgressBar1.Visible = False
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Builds the fund statement summary. Each difference line subtracts outflow from inflow, and
    ''' the later totals add those differences.
    ''' </summary>
    Private Sub comSyusi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comSyusi.Click
        Dim syuushi As ClassKamokuCF
        Dim cf_in As stCF_IN
        Dim cf_Out As stCF_OUT
        Dim cf_ToukiSagaku As stCF_ToukiSagaku
        ' Every part starts at zero, so an inflow or outflow code with no row for the month
        ' contributes 0 to its difference line.
        InitializeKingaku(cf_ToukiSagaku.Jigyou)
        InitializeKingaku(cf_ToukiSagaku.Shisetu)
        InitializeKingaku(cf_ToukiSagaku.Sonota)
        InitializeKingaku(cf_in.Jigyou)
        InitializeKingaku(cf_in.Shisetu)
        InitializeKingaku(cf_in.Sonota)
        InitializeKingaku(cf_Out.Jigyou)
        InitializeKingaku(cf_Out.Shisetu)
        InitializeKingaku(cf_Out.Sonota)
        Dim Zenzen As stKingaku
        Dim rs As ADODB.Recordset
        Dim Touki As stKingaku
        InitializeKingaku(Touki)
        Dim Tougetu As stKingaku
        InitializeKingaku(Tougetu)
        Dim yyyymm As Integer
        Dim ZenZENzen As stKingaku
        InitializeKingaku(ZenZENzen)
        InitializeKingaku(Zenzen)
        yyyymm = CheckMonth()
        ' The return happens before any cursor change or query.
        If yyyymm < 0 Then
            Return
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        System.Windows.Forms.Cursor.Current = MousePoint_1
        Dim kilist As ClassKamoku.stKamoku
        Dim kingaku As stKingaku
        Try
            ' The fund statement list supplies the items in print order. The computed cases below
            ' depend on that order.
            syuushi = New ClassKamokuCF(BusinessType, ClassKamoku.KamokuListMode.None)
            rs = GetujiQuery(yyyymm, ClassKamoku.KamokuType.KamokuCF)
            ' An empty month skips both the building and the printing phase. GetujiQuery has
            ' already shown its message.
            If rs.EOF = False Then
                lblNowCalcu.Visible = True
                ProgressBar1.Visible = True
                lblNowCalcu.Text = " 資金計算書 印刷データ作成中．．．"
                Application.DoEvents()

                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ProgressBar1.Minimum = 0
                ProgressBar1.Maximum = syuushi.Count
                ProgressBar1.Value = 0

                For Each kilist In syuushi.List
                    Try


                        If kilist.KoteiCode > 0 Then
                            rs.Filter = "固定コード = " & kilist.KoteiCode.ToString
                            If rs.EOF = False Then
                                With kingaku
                                    ' Each column is converted to Decimal only when IsNumeric
                                    ' passes, so a Null sum from the query gives 0.
                                    .Karikata_L = _
                                        If(IsNumeric(rs.Fields("式借方計").Value) _
                                        , CType(rs.Fields("式借方計").Value, Decimal) _
                                        , 0)
                                    .Kashikata_R = _
                                        If(IsNumeric(rs.Fields("式貸方計").Value) _
                                        , CType(rs.Fields("式貸方計").Value, Decimal) _
                                        , 0)
                                    .Zandaka = _
                                        If(IsNumeric(rs.Fields("式当月残").Value) _
                                        , CType(rs.Fields("式当月残").Value, Decimal) _
                                        , 0)
                                    .Naibu_99 = _
                                        If(IsNumeric(rs.Fields("内部取引_99").Value) _
                                        , CType(rs.Fields("内部取引_99").Value, Decimal) _
                                        , 0)
                                    .Naibu_98 = _
                                        If(IsNumeric(rs.Fields("内部取引_98").Value) _
                                        , CType(rs.Fields("内部取引_98").Value, Decimal) _
                                        , 0)
                                    .Naibu_97 = _
                                        If(IsNumeric(rs.Fields("内部取引_97").Value) _
                                        , CType(rs.Fields("内部取引_97").Value, Decimal) _
                                        , 0)
                                End With
                                If kilist.Kingaku Is Nothing Then
                                    kilist.Kingaku = New System.Collections.ArrayList
                                End If
                                ' Both sides are plain decimal strings of integers, so this string
                                ' comparison matches the same codes a numeric one would.
                                Select Case kilist.KoteiCode.ToString
                                    Case CType(980001, String)
                                        ' 980001 and 980002 are the inflow and outflow captured
                                        ' for the 980000 difference.
                                        cf_in.Jigyou = kingaku
                                    Case CType(980002, String)
                                        cf_Out.Jigyou = kingaku
                                    Case CType(980000, String)
                                        ' For example, 980001 with Zandaka 1,000,000 and 980002
                                        ' with Zandaka 800,000 give 200,000 on this line. Both
                                        ' codes must come before 980000 in the list.
                                        kingaku.Karikata_L = cf_in.Jigyou.Karikata_L - cf_Out.Jigyou.Karikata_L
                                        kingaku.Kashikata_R = cf_in.Jigyou.Kashikata_R - cf_Out.Jigyou.Kashikata_R
                                        kingaku.Zandaka = cf_in.Jigyou.Zandaka - cf_Out.Jigyou.Zandaka
                                        kingaku.Naibu_99 = cf_in.Jigyou.Naibu_99 - cf_Out.Jigyou.Naibu_99
                                        kingaku.Naibu_98 = cf_in.Jigyou.Naibu_98 - cf_Out.Jigyou.Naibu_98
                                        kingaku.Naibu_97 = cf_in.Jigyou.Naibu_97 - cf_Out.Jigyou.Naibu_97
                                        cf_ToukiSagaku.Jigyou = kingaku
                                    ' 980101 and 980102 feed the 980100 difference, so both must
                                    ' come before it in the list.
                                    Case CType(980101, String)
                                        cf_in.Shisetu = kingaku
                                    Case CType(980102, String)
                                        cf_Out.Shisetu = kingaku
                                    Case CType(980100, String)
                                        ' For example, an inflow of 300,000 and an outflow of
                                        ' 330,000 give −30,000, which is kept in
                                        ' cf_ToukiSagaku.Shisetu for 980400.
                                        kingaku.Karikata_L = cf_in.Shisetu.Karikata_L - cf_Out.Shisetu.Karikata_L
                                        kingaku.Kashikata_R = cf_in.Shisetu.Kashikata_R - cf_Out.Shisetu.Kashikata_R
                                        kingaku.Zandaka = cf_in.Shisetu.Zandaka - cf_Out.Shisetu.Zandaka
                                        kingaku.Naibu_99 = cf_in.Shisetu.Naibu_99 - cf_Out.Shisetu.Naibu_99
                                        kingaku.Naibu_98 = cf_in.Shisetu.Naibu_98 - cf_Out.Shisetu.Naibu_98
                                        kingaku.Naibu_97 = cf_in.Shisetu.Naibu_97 - cf_Out.Shisetu.Naibu_97
                                        cf_ToukiSagaku.Shisetu = kingaku
                                    ' 980201 and 980202 feed the 980200 difference in the same
                                    ' way.
                                    Case CType(980201, String)
                                        cf_in.Sonota = kingaku
                                    Case CType(980202, String)
                                        cf_Out.Sonota = kingaku
                                    Case CType(980200, String)
                                        kingaku.Karikata_L = cf_in.Sonota.Karikata_L - cf_Out.Sonota.Karikata_L
                                        kingaku.Kashikata_R = cf_in.Sonota.Kashikata_R - cf_Out.Sonota.Kashikata_R
                                        kingaku.Zandaka = cf_in.Sonota.Zandaka - cf_Out.Sonota.Zandaka
                                        kingaku.Naibu_99 = cf_in.Sonota.Naibu_99 - cf_Out.Sonota.Naibu_99
                                        kingaku.Naibu_98 = cf_in.Sonota.Naibu_98 - cf_Out.Sonota.Naibu_98
                                        kingaku.Naibu_97 = cf_in.Sonota.Naibu_97 - cf_Out.Sonota.Naibu_97
                                        cf_ToukiSagaku.Sonota = kingaku
                                    ' The sum of the 980000, 980100 and 980200 differences, kept
                                    ' in Touki for 980402.
                                    Case CType(980400, String) '当期資金増減額
                                        ' For example, differences of 200,000, −30,000 and 10,000
                                        ' give 180,000.
                                        kingaku.Karikata_L = cf_ToukiSagaku.Jigyou.Karikata_L + _
                                            cf_ToukiSagaku.Shisetu.Karikata_L + _
                                            cf_ToukiSagaku.Sonota.Karikata_L
                                        kingaku.Kashikata_R = cf_ToukiSagaku.Jigyou.Kashikata_R + _
                                            cf_ToukiSagaku.Shisetu.Kashikata_R + _
                                            cf_ToukiSagaku.Sonota.Kashikata_R
                                        kingaku.Zandaka = cf_ToukiSagaku.Jigyou.Zandaka + _
                                            cf_ToukiSagaku.Shisetu.Zandaka + _
                                            cf_ToukiSagaku.Sonota.Zandaka
                                        kingaku.Naibu_99 = cf_ToukiSagaku.Jigyou.Naibu_99 + _
                                            cf_ToukiSagaku.Shisetu.Naibu_99 + _
                                            cf_ToukiSagaku.Sonota.Naibu_99
                                        kingaku.Naibu_98 = cf_ToukiSagaku.Jigyou.Naibu_98 + _
                                            cf_ToukiSagaku.Shisetu.Naibu_98 + _
                                            cf_ToukiSagaku.Sonota.Naibu_98
                                        kingaku.Naibu_97 = cf_ToukiSagaku.Jigyou.Naibu_97 + _
                                            cf_ToukiSagaku.Shisetu.Naibu_97 + _
                                            cf_ToukiSagaku.Sonota.Naibu_97
                                        Touki = kingaku
                                    Case CType(980300, String)
                                        Tougetu = kingaku
                                    Case CType(980401, String)
                                        ' 980401 and 990310 are stored as read for the 980402
                                        ' total.
                                        ZenZENzen = kingaku
                                    Case CType(990310, String)
                                        Zenzen = kingaku
                                    ' Needs 980400, 980401 and 990310 earlier in the list. For
                                    ' example, 200,000 + 50,000 + 30,000 gives 280,000.
                                    Case CType(980402, String)
                                        kingaku.Karikata_L = Touki.Karikata_L + _
                                            ZenZENzen.Karikata_L + _
                                            Zenzen.Karikata_L
                                        kingaku.Kashikata_R = Touki.Kashikata_R + _
                                            ZenZENzen.Kashikata_R + _
                                            Zenzen.Kashikata_R
                                        kingaku.Zandaka = Touki.Zandaka + _
                                            ZenZENzen.Zandaka + _
                                            Zenzen.Zandaka
                                        kingaku.Naibu_99 = Touki.Naibu_99 + _
                                            ZenZENzen.Naibu_99 + _
                                            Zenzen.Naibu_99
                                        kingaku.Naibu_98 = Touki.Naibu_98 + _
                                            ZenZENzen.Naibu_98 + _
                                            Zenzen.Naibu_98
                                        kingaku.Naibu_97 = Touki.Naibu_97 + _
                                            ZenZENzen.Naibu_97 + _
                                            Zenzen.Naibu_97
                                End Select
                                If kilist.Kingaku Is Nothing Then
                                    kilist.Kingaku = New System.Collections.ArrayList
                                End If
                                ' Computed lines are added with their replaced values. Lines that
                                ' only feed a total are added as read.
                                kilist.Kingaku.Add(kingaku)
                                ProgressBar1.Value = ProgressBar1.Value + 1
                            End If
                        End If
                    Catch ex As Exception
                        Console.Write(ex.Message)
                    End Try
                Next
                ' The bar is filled and then reset, because XLSPrintSyukei counts printed lines
                ' against the same maximum.
                ProgressBar1.Value = ProgressBar1.Maximum
                lblNowCalcu.Text = " 資金計算書  印刷中．．．"
                Application.DoEvents()

                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ProgressBar1.Maximum = syuushi.Count
                ProgressBar1.Value = 0
                Call XLSPrintSyukei(yyyymm, ClassKamoku.KamokuType.KamokuCF, syuushi.List)
            End If
        Finally
            If rs IsNot Nothing AndAlso rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
            System.Windows.Forms.Cursor.Current = MousePoint_0
        End Try
        lblNowCalcu.Visible = False
        ProgressBar1.Visible = False
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Resets only Zandaka and the three Naibu fields. Karikata_L and Kashikata_R keep their
    ''' values. The callers pass freshly declared locals, whose fields already start at zero.
    ''' </summary>
    Private Sub InitializeKingaku(ByRef Kingaku As stKingaku)
        Kingaku.Zandaka = 0
        Kingaku.Naibu_99 = 0
        Kingaku.Naibu_98 = 0
        Kingaku.Naibu_97 = 0
    End Sub

    ''' <summary>
    ''' Builds the activity statement summary. The difference and total lines rely on their source
    ''' codes coming earlier in the list.
    ''' </summary>
    Private Sub comJigyou_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comJigyou.Click
        Dim touki As stKingaku
        Dim kashikata_kei As stKingaku
        Dim karikata_kei As stKingaku
        Dim costList As ClassKamokuPL
        Dim red_operating As stPL_IN
        ' Every part starts at zero, so a code with no row for the month adds nothing to the
        ' difference and total lines.
        InitializeKingaku(red_operating.Service)
        InitializeKingaku(red_operating.ServiceGai)
        InitializeKingaku(red_operating.Tokubetu)
        Dim kuro_operating As stPL_OUT
        InitializeKingaku(kuro_operating.Service)
        InitializeKingaku(kuro_operating.ServiceGai)
        InitializeKingaku(kuro_operating.Tokubetu)
        Dim red_charge As stPL_ToukiSagaku
        InitializeKingaku(red_charge.Service)
        InitializeKingaku(red_charge.ServiceGai)
        InitializeKingaku(red_charge.Tokubetu)
        InitializeKingaku(red_charge.Zenki)
        Dim rs As ADODB.Recordset
        Dim k As stKingaku
        Dim kamoku_ As stKingaku
        Dim Tougetu As stKingaku
        Dim Zenzen As stKingaku
        InitializeKingaku(Zenzen)
        InitializeKingaku(Tougetu)
        InitializeKingaku(karikata_kei)
        InitializeKingaku(kashikata_kei)
        InitializeKingaku(k)
        InitializeKingaku(kamoku_)
        InitializeKingaku(touki)

        Dim yyyymm As Integer = CheckMonth()
        If yyyymm < 0 Then
            ' The return happens before any cursor change or query.
            Return
        End If
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        System.Windows.Forms.Cursor.Current = MousePoint_1
        Dim kamoku As ClassKamoku.stKamoku
        Dim kingaku As stKingaku
        Try


            ' The activity statement list supplies the items in print order, and the Select Case
            ' below depends on that order.
            costList = New ClassKamokuPL(BusinessType, ClassKamoku.KamokuListMode.None)
            rs = GetujiQuery(yyyymm, ClassKamoku.KamokuType.KamokuPL)
            If rs.EOF = False Then
                lblNowCalcu.Visible = True
                ProgressBar1.Visible = True
                lblNowCalcu.Text = " 事業計算書 印刷データ作成中．．．"
                Application.DoEvents()
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ProgressBar1.Minimum = 0
                ProgressBar1.Maximum = costList.Count
                ProgressBar1.Value = 0

                For Each kamoku In costList.List
                    Try
                        If kamoku.KoteiCode > 0 Then
                            rs.Filter = "固定コード = " & kamoku.KoteiCode.ToString
                            If rs.EOF = False Then
                                With kingaku
                                    .Karikata_L = If(IsNumeric(rs.Fields("式借方計").Value), CType(rs.Fields("式借方計").Value, Decimal), 0)
                                    .Kashikata_R = If(IsNumeric(rs.Fields("式貸方計").Value), CType(rs.Fields("式貸方計").Value, Decimal), 0)
                                    .Zandaka = If(IsNumeric(rs.Fields("式当月残").Value), CType(rs.Fields("式当月残").Value, Decimal), 0)
                                    .Naibu_99 = If(IsNumeric(rs.Fields("内部取引_99").Value), CType(rs.Fields("内部取引_99").Value, Decimal), 0)
                                    .Naibu_98 = If(IsNumeric(rs.Fields("内部取引_98").Value), CType(rs.Fields("内部取引_98").Value, Decimal), 0)
                                    .Naibu_97 = If(IsNumeric(rs.Fields("内部取引_97").Value), CType(rs.Fields("内部取引_97").Value, Decimal), 0)
                                End With
                                If kamoku.Kingaku Is Nothing Then
                                    kamoku.Kingaku = New System.Collections.ArrayList
                                End If
                                Select Case kamoku.KoteiCode
                                    Case 980501
                                        ' 980501 and 980502 are the two sides of 980500, so both
                                        ' must come before it in the list.
                                        red_operating.Service = kingaku
                                    Case 980502
                                        kuro_operating.Service = kingaku
                                    Case 980500
                                        ' For example, 980501 with Zandaka 500 and 980502 with
                                        ' Zandaka 300 give 200, which is kept for 980700 and
                                        ' 980900.
                                        kingaku.Karikata_L = red_operating.Service.Karikata_L - kuro_operating.Service.Karikata_L
                                        kingaku.Kashikata_R = red_operating.Service.Kashikata_R - kuro_operating.Service.Kashikata_R
                                        kingaku.Zandaka = red_operating.Service.Zandaka - kuro_operating.Service.Zandaka
                                        kingaku.Naibu_99 = red_operating.Service.Naibu_99 - kuro_operating.Service.Naibu_99
                                        kingaku.Naibu_98 = red_operating.Service.Naibu_98 - kuro_operating.Service.Naibu_98
                                        kingaku.Naibu_97 = red_operating.Service.Naibu_97 - kuro_operating.Service.Naibu_97
                                        red_charge.Service = kingaku
                                    Case 980601
                                        red_operating.ServiceGai = kingaku
                                    Case 980602
                                        kuro_operating.ServiceGai = kingaku
                                    ' For example, ServiceGai amounts of 50 and 20 give 30, which
                                    ' is kept in red_charge.ServiceGai.
                                    Case 980600
                                        kingaku.Karikata_L = red_operating.ServiceGai.Karikata_L - kuro_operating.ServiceGai.Karikata_L
                                        kingaku.Kashikata_R = red_operating.ServiceGai.Kashikata_R - kuro_operating.ServiceGai.Kashikata_R
                                        kingaku.Zandaka = red_operating.ServiceGai.Zandaka - kuro_operating.ServiceGai.Zandaka
                                        kingaku.Naibu_99 = red_operating.ServiceGai.Naibu_99 - kuro_operating.ServiceGai.Naibu_99
                                        kingaku.Naibu_98 = red_operating.ServiceGai.Naibu_98 - kuro_operating.ServiceGai.Naibu_98
                                        kingaku.Naibu_97 = red_operating.ServiceGai.Naibu_97 - kuro_operating.ServiceGai.Naibu_97
                                        red_charge.ServiceGai = kingaku
                                    ' The 980500 line plus the 980600 line. It is printed but not
                                    ' kept.
                                    Case 980700
                                        ' For example, the 980500 line at 200 and the 980600 line
                                        ' at 30 give 230. Both lines must come before 980700.
                                        kingaku.Karikata_L = red_charge.Service.Karikata_L + red_charge.ServiceGai.Karikata_L
                                        kingaku.Kashikata_R = red_charge.Service.Kashikata_R + red_charge.ServiceGai.Kashikata_R
                                        kingaku.Zandaka = red_charge.Service.Zandaka + red_charge.ServiceGai.Zandaka
                                        kingaku.Naibu_99 = red_charge.Service.Naibu_99 + red_charge.ServiceGai.Naibu_99
                                        kingaku.Naibu_98 = red_charge.Service.Naibu_98 + red_charge.ServiceGai.Naibu_98
                                        kingaku.Naibu_97 = red_charge.Service.Naibu_97 + red_charge.ServiceGai.Naibu_97
                                    Case 980801
                                        red_operating.Tokubetu = kingaku
                                    Case 980802
                                        kuro_operating.Tokubetu = kingaku
                                    Case 980800
                                        kingaku.Karikata_L = red_operating.Tokubetu.Karikata_L - kuro_operating.Tokubetu.Karikata_L
                                        kingaku.Kashikata_R = red_operating.Tokubetu.Kashikata_R - kuro_operating.Tokubetu.Kashikata_R
                                        kingaku.Zandaka = red_operating.Tokubetu.Zandaka - kuro_operating.Tokubetu.Zandaka
                                        kingaku.Naibu_99 = red_operating.Tokubetu.Naibu_99 - kuro_operating.Tokubetu.Naibu_99
                                        kingaku.Naibu_98 = red_operating.Tokubetu.Naibu_98 - kuro_operating.Tokubetu.Naibu_98
                                        kingaku.Naibu_97 = red_operating.Tokubetu.Naibu_97 - kuro_operating.Tokubetu.Naibu_97
                                        red_charge.Tokubetu = kingaku
                                    Case 980901
                                        ' Kept in red_charge.Zenki for 980903.
                                        red_charge.Zenki = kingaku
                                    ' The sum of the 980500, 980600 and 980800 lines, kept in
                                    ' Tougetu for 980903.
                                    Case 980900
                                        ' For example, 200 + 30 + 0 gives 230.
                                        kingaku.Karikata_L = red_charge.Service.Karikata_L + red_charge.ServiceGai.Karikata_L + red_charge.Tokubetu.Karikata_L
                                        kingaku.Kashikata_R = red_charge.Service.Kashikata_R + red_charge.ServiceGai.Kashikata_R + red_charge.Tokubetu.Kashikata_R
                                        kingaku.Zandaka = red_charge.Service.Zandaka + red_charge.ServiceGai.Zandaka + red_charge.Tokubetu.Zandaka
                                        kingaku.Naibu_99 = red_charge.Service.Naibu_99 + red_charge.ServiceGai.Naibu_99 + red_charge.Tokubetu.Naibu_99
                                        kingaku.Naibu_98 = red_charge.Service.Naibu_98 + red_charge.ServiceGai.Naibu_98 + red_charge.Tokubetu.Naibu_98
                                        kingaku.Naibu_97 = red_charge.Service.Naibu_97 + red_charge.ServiceGai.Naibu_97 + red_charge.Tokubetu.Naibu_97
                                        Tougetu = kingaku
                                    ' Tougetu plus the 980901 line, kept in Zenzen for 981000.
                                    Case 980903
                                        ' For example, Tougetu at 230 and the 980901 line at 270
                                        ' give 500, the Zenzen value used in the 981000 example.
                                        kingaku.Karikata_L = Tougetu.Karikata_L + red_charge.Zenki.Karikata_L
                                        kingaku.Kashikata_R = Tougetu.Kashikata_R + red_charge.Zenki.Kashikata_R
                                        kingaku.Zandaka = Tougetu.Zandaka + red_charge.Zenki.Zandaka
                                        kingaku.Naibu_99 = Tougetu.Naibu_99 + red_charge.Zenki.Naibu_99
                                        kingaku.Naibu_98 = Tougetu.Naibu_98 + red_charge.Zenki.Naibu_98
                                        kingaku.Naibu_97 = Tougetu.Naibu_97 + red_charge.Zenki.Naibu_97
                                        Zenzen = kingaku
                                    ' 850000 to 880000 and 990300 are captured as read for the
                                    ' 981000 total, so all five must come before it.
                                    Case 850000
                                        karikata_kei = kingaku
                                    Case 860000
                                        kashikata_kei = kingaku
                                    Case 870000
                                        k = kingaku
                                    Case 880000
                                        kamoku_ = kingaku
                                    Case 990300
                                        touki = kingaku
                                    ' Zenzen + (850000 − 860000) + (870000 − 880000) + 990300. For
                                    ' example, 500 + (100 − 40) + (30 − 10) + 5 gives 585.
                                    Case 981000
                                        kingaku.Karikata_L = Zenzen.Karikata_L + (karikata_kei.Karikata_L - kashikata_kei.Karikata_L) + (k.Karikata_L - kamoku_.Karikata_L) + touki.Karikata_L
                                        kingaku.Kashikata_R = Zenzen.Kashikata_R + (karikata_kei.Kashikata_R - kashikata_kei.Kashikata_R) + (k.Kashikata_R - kamoku_.Kashikata_R) + touki.Kashikata_R
                                        kingaku.Zandaka = Zenzen.Zandaka + (karikata_kei.Zandaka - kashikata_kei.Zandaka) + (k.Zandaka - kamoku_.Zandaka) + touki.Zandaka
                                        kingaku.Naibu_99 = Zenzen.Naibu_99 + (karikata_kei.Naibu_99 - kashikata_kei.Naibu_99) + (k.Naibu_99 - kamoku_.Naibu_99) + touki.Naibu_99
                                        kingaku.Naibu_98 = Zenzen.Naibu_98 + (karikata_kei.Naibu_98 - kashikata_kei.Naibu_98) + (k.Naibu_98 - kamoku_.Naibu_98) + touki.Naibu_98
                                        kingaku.Naibu_97 = Zenzen.Naibu_97 + (karikata_kei.Naibu_97 - kashikata_kei.Naibu_97) + (k.Naibu_97 - kamoku_.Naibu_97) + touki.Naibu_97
                                End Select
                                If kamoku.Kingaku Is Nothing Then
                                    kamoku.Kingaku = New System.Collections.ArrayList
                                End If
                                kamoku.Kingaku.Add(kingaku)
                                ProgressBar1.Value = ProgressBar1.Value + 1
                            End If
                        End If
                    Catch ex As Exception
                        Console.Write(ex.Message)
                    End Try
                Next
                ' The bar is filled and then reset to the list count, because XLSPrintSyukei steps
                ' it once for each printed line.
                ProgressBar1.Value = ProgressBar1.Maximum
                lblNowCalcu.Text = " 事業計算書 印刷中．．．"
                Application.DoEvents()

                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                ProgressBar1.Maximum = costList.Count
                ProgressBar1.Value = 0
                ' The list passed here is the one just filled, so each printed item shows the
                ' first Kingaku added above.
                Call XLSPrintSyukei(yyyymm, ClassKamoku.KamokuType.KamokuPL, costList.List)
                ProgressBar1.Value = ProgressBar1.Maximum
            End If
        Finally
            If rs IsNot Nothing AndAlso rs.State = ADODB.ObjectStateEnum.adStateOpen Then rs.Close()
            System.Windows.Forms.Cursor.Current = MousePoint_0
        End Try
        lblNowCalcu.Visible = False
        ProgressBar1.Visible = False
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Drawing is handed to ClassComboMonth, because Load switches this combo to OwnerDrawFixed.
    ''' </summary>
    Private Sub cmbMonth_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbMonth.DrawItem
        ' The sender is cast to ComboBox before drawing is handed to ClassComboMonth along with
        ' the event arguments.
        Dim selCombo As ComboBox = CType(sender, ComboBox)
        ClassComboMonth.ComboDrawItem(selCombo, e)
    End Sub

#Region "宣言"

    ''' <summary>
    ''' A transfer category choice. Code -1 means all categories, and any other value is a tax
    ''' category code matched in the detail query.
    ''' </summary>
    Private Structure stNaibuTorihiki
        Public Code As Integer
        Public Name As String
        Public Sub New(ByVal _code As Integer, _
            ByVal _name As String)
            ' The constructor lets the Naibutorihiki array be written inline as code and name
            ' pairs.
            Me.Code = _code
            Me.Name = _name
        End Sub
    End Structure

    ''' <summary>
    ''' Inflow amounts for the three fund statement sections, filled in comSyusi from 980001, 980101
    ''' and 980201.
    ''' </summary>
    Private Structure stCF_IN
        Public Jigyou As stKingaku
        Public Shisetu As stKingaku
        Public Sonota As stKingaku
    End Structure
    ''' <summary>
    ''' Outflow amounts for the same three sections, filled from 980002, 980102 and 980202 and
    ''' subtracted from the matching stCF_IN part.
    ''' </summary>
    Private Structure stCF_OUT
        Public Jigyou As stKingaku
        Public Shisetu As stKingaku
        Public Sonota As stKingaku
    End Structure
    ''' <summary>
    ''' The three section differences, filled from the 980000, 980100 and 980200 cases and summed
    ''' into the 980400 line.
    ''' </summary>
    Private Structure stCF_ToukiSagaku
        Public Jigyou As stKingaku
        Public Shisetu As stKingaku
        Public Sonota As stKingaku
    End Structure


    ''' <summary>
    ''' Six Decimal amounts for one account line. Zandaka is filled from the 式当月残 column of
    ''' GetujiQuery, not from its 残高 column. Naibu_99, Naibu_98 and Naibu_97 hold the internal
    ''' transfer amounts for tax categories 99, 98 and 97.
    ''' </summary>
    Private Structure stKingaku
        ''' <summary>
        ''' Karikata_L is filled from 式借方計 and Kashikata_R from 式貸方計. XLSPrintSyukei prints neither,
        ''' but both count in CheckKingakuAllZero.
        ''' </summary>
        Public Karikata_L As Decimal
        Public Kashikata_R As Decimal
        Public Zandaka As Decimal
        Public Naibu_99 As Decimal
        Public Naibu_98 As Decimal
        Public Naibu_97 As Decimal
    End Structure
    ''' <summary>
    ''' Incoming amounts for three activity sections, filled from 980501, 980601 and 980801 in both
    ''' comJigyou and comTaisyaku.
    ''' </summary>
    Private Structure stPL_IN
        Public Service As stKingaku
        Public ServiceGai As stKingaku
        Public Tokubetu As stKingaku
    End Structure
    ''' <summary>
    ''' Outgoing amounts, filled from 980502, 980602 and 980802 and subtracted from the matching
    ''' stPL_IN part.
    ''' </summary>
    Private Structure stPL_OUT
        Public Service As stKingaku
        Public ServiceGai As stKingaku
        Public Tokubetu As stKingaku
    End Structure
    ''' <summary>
    ''' The same three parts as stPL_IN and stPL_OUT, plus Zenki, which is read directly from code
    ''' 980901.
    ''' </summary>
    Private Structure stPL_ToukiSagaku
        ''' <summary>
        ''' In comJigyou, Service, ServiceGai and Tokubetu hold the 980500, 980600 and 980800
        ''' differences.
        ''' </summary>
        Public Service As stKingaku
        Public ServiceGai As stKingaku
        Public Tokubetu As stKingaku
        Public Zenki As stKingaku

    End Structure

#End Region

End Class
