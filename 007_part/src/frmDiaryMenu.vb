' Prints the journal vouchers for a chosen date range as a paged report built from an Excel
' template, then shows it in a modal preview. On load, the form reads the operating year and month
' from M_月次締 and fills the month and day boxes from the newest voucher date and the earliest
' unapproved one. comPrint_Click turns the month boxes into full dates, treating April to March as
' one year anchored on OperateYear. It then calls Print_Single, which counts and queries the
' voucher lines and hands them to XLSPrint. XLSPrint writes rows page by page through NextPage and
' uses checkShikinKamoku to split each voucher's totals into two groups. All of this shares
' XlsReport, _viewerControl and the paper-size radio buttons.
Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports AdvanceSoftware.VBReport7
Imports AdvanceSoftware.VBReport7.Xls
Imports System.IO
Imports System.Text

Partial Friend Class frmDiaryMenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Running sums of one voucher's 借方金額 (Karikata) and 貸方金額 (Kashikata). XLSPrint keeps two of
    ''' these per voucher and resets both whenever 伝票No changes.
    ''' </summary>
    Private Structure stKingaku
        Dim Karikata As Decimal
        Dim Kashikata As Decimal
    End Structure

    ''' <summary>
    ''' Refreshed from GetKeiriName on every print request in comPrint_Click.
    ''' </summary>
    Private BusinessName As String

	Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
		Me.Close()
	End Sub

	''' <summary>
	''' Validates the range, builds the two dates, runs the whole print synchronously, and only then
	''' saves the paper size. The size is therefore remembered only after the preview dialog closes.
	''' </summary>
	Private Sub comPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comPrint.Click

		Dim tmBegDate As String
		Dim tmEndDate As String
        Dim motomoto As String = ""
        Dim Start_Year As Short
        Dim End_Year As Short

		' IsNumeric only proves the text parses, so a month of 0 or 13 gets through here. The
		' range branches below reject it.
		If Not IsNumeric(txtMonth.Text) Then
			MessageBox.Show(Me, "開始月の値が不正です。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Exit Sub
		End If
		If Not IsNumeric(txtMonth2.Text) Then
			MessageBox.Show(Me, "終了月の値が不正です。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Exit Sub
		End If
		' Maps each month box to a calendar year around OperateYear, treating months 4 to 12 and 1
		' to 3 as one year. Example: with OperateMonth 2 and OperateYear Y, start month 10 becomes
		' Y-1 and end month 2 stays Y. With OperateMonth 7, start month 2 becomes Y+1.
		If ModuleZaimu.OperateMonth >= 1 And ModuleZaimu.OperateMonth <= 3 Then
			If CInt(txtMonth.Text) >= 1 And CInt(txtMonth.Text) <= 3 Then
				Start_Year = ModuleZaimu.OperateYear
			ElseIf CInt(txtMonth.Text) >= 4 And CInt(txtMonth.Text) <= 12 Then
				Start_Year = ModuleZaimu.OperateYear - 1
			Else
				MessageBox.Show(Me, "開始月の値が不正です。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
				Exit Sub
			End If

			If CInt(txtMonth2.Text) >= 1 And CInt(txtMonth2.Text) <= 3 Then
				End_Year = ModuleZaimu.OperateYear
			ElseIf CInt(txtMonth2.Text) >= 4 And CInt(txtMonth2.Text) <= 12 Then
				End_Year = ModuleZaimu.OperateYear - 1
			Else
				MessageBox.Show(Me, "終了月の値が不正です。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
				Exit Sub
			End If

		ElseIf ModuleZaimu.OperateMonth >= 4 And ModuleZaimu.OperateMonth <= 12 Then
			If CInt(txtMonth.Text) >= 1 And CInt(txtMonth.Text) <= 3 Then
				Start_Year = ModuleZaimu.OperateYear + 1
			ElseIf CInt(txtMonth.Text) >= 4 And CInt(txtMonth.Text) <= 12 Then
				Start_Year = ModuleZaimu.OperateYear
			Else
				MessageBox.Show(Me, "開始月の値が不正です。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
				Exit Sub
			End If

			If CInt(txtMonth2.Text) >= 1 And CInt(txtMonth2.Text) <= 3 Then
				End_Year = ModuleZaimu.OperateYear + 1
			ElseIf CInt(txtMonth2.Text) >= 4 And CInt(txtMonth2.Text) <= 12 Then
				End_Year = ModuleZaimu.OperateYear
			Else
				MessageBox.Show(Me, "終了月の値が不正です。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
				Exit Sub
			End If
		Else
			' OperateMonth is set in frmDiaryMenu_Load from M_月次締. Any value outside 1 to 12 stops
			' the print here.
			MessageBox.Show(Me, "内部エラーOperateMonthの値が不正です。OperateMonth = " & ModuleZaimu.OperateMonth, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Exit Sub
		End If

		' The day boxes are not checked on their own. IsDate on the joined "year/month/day" string
		' catches both a bad day and a bad combination, such as day 31 in month 4.
		tmBegDate = Start_Year.ToString & "/" & txtMonth.Text & "/" & txtDay.Text
		tmEndDate = End_Year.ToString & "/" & txtMonth2.Text & "/" & txtDay2.Text

		If IsDate(tmBegDate) = False Then
			MessageBox.Show(Me, "指定した日付が不正です。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Exit Sub
		End If

		If IsDate(tmEndDate) = False Then
			MessageBox.Show(Me, "指定した日付が不正です。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Exit Sub
		End If

		Dim TargetDate As Date
		Dim TargetDate2 As Date

		' The same strings that passed IsDate are parsed, so Parse cannot fail here. Nothing
		' checks that the start date comes before the end date.
		TargetDate = DateTime.Parse(Start_Year.ToString & "/" & txtMonth.Text & "/" & txtDay.Text)
		TargetDate2 = DateTime.Parse(End_Year.ToString & "/" & txtMonth2.Text & "/" & txtDay2.Text)

		Me.lblNowCalcu.Visible = True
		Me.ProgressBar1.Visible = True
		Me.lblNowCalcu.Text = " 仕訳日記帳 印刷中．．．"
		' Lets the label and progress bar repaint before the long, UI-blocking query and report
		' work begins.
		Application.DoEvents()
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

		Me.ProgressBar1.Minimum = 0
		Me.ProgressBar1.Value = 0

		BusinessName = GetKeiriName()

		' Returns only after the preview dialog opened inside XLSPrint is closed, or after the
		' no-data message.
		Call Print_Single(TargetDate, TargetDate2)
		If optPaperSize_B5.Checked Then
			motomoto = "0"
		Else
			motomoto = "1"
		End If

		' "0" stands for B5 and anything else for A4. frmDiaryMenu_Load reads this key back to
		' preselect the paper size.
		SaveSetting(ExeName, "VALUE", "LAST_PRINT_TYPE", motomoto)

		Me.lblNowCalcu.Visible = False
		Me.ProgressBar1.Visible = False
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

	End Sub

	''' <summary>
	''' Begins a new report sheet from the template sheet named for the chosen paper size and fills
	''' the header cells for the voucher on it. It returns XlsReport.ErrorNo so every caller can
	''' stop on the first page error.
	''' </summary>
	Private Function NextPage(ByVal Page As Integer, ByVal DenpyoDate As Date, ByVal DenpyoNo As Integer) As ErrorNo

        If optPaperSize_B5.Checked Then
            XlsReport.Page.Start("仕訳伝票B5", "1")
        Else
            XlsReport.Page.Start("仕訳伝票A4", "1")
        End If

        XlsReport.Cell("**施設名").Value = GetShisetuName()
        XlsReport.Cell("**経理区分名").Value = GetKeiriName()

        ' PadLeft(2) pads with spaces, not zeros, so month 3 and day 5 print as " 3月 5日" and the
        ' columns stay aligned.
        XlsReport.Cell("**伝票日付").Value = DenpyoDate.Year.ToString & "年" & DenpyoDate.Month.ToString.PadLeft(2) & "月" & DenpyoDate.Day.ToString.PadLeft(2) & "日"
        XlsReport.Cell("**伝票番号").Value = DenpyoNo

        '決裁マークを印刷する
        Call PrintKessaiMark(XlsReport)

        ' フッター印刷
        XlsReport.Page.Attr.Footer("", "&""ＭＳ ゴシック""&09&P / &N", "&""ＭＳ ゴシック""&09&D")

        Return XlsReport.ErrorNo
    End Function

    ''' <summary>
    ''' Walks RS row by row, writing two template rows per voucher line. A new page starts when 伝票No
    ''' changes or the current page fills up. Both per-voucher totals are printed on the last page
    ''' of each voucher. It assumes RS is positioned on a row (Print_Single checks this), because
    ''' the first row is read before the loop.
    ''' </summary>
    Private Sub XLSPrint(ByRef RS As ADODB.Recordset, ByRef RS_T1 As ADODB.Recordset, ByRef RS_T2L As ADODB.Recordset, ByRef RS_T2R As ADODB.Recordset)
        Dim stJigyouTotal As stKingaku
        Dim stShisetuTotal As stKingaku

        ' Last usable row offset plus one on a page: 30 for A4, 26 for B5. Since lngCursor moves
        ' by 2 per line, A4 holds 15 lines (offsets 0 to 28) and B5 holds 13.
        Dim intRow As Integer = 30

        Dim targetDay As Date
        Dim denpyoNo As Integer
        Dim lngPage As Integer = 1
        Dim lngCursor As Integer = 0

        If optPaperSize_B5.Checked Then
            intRow = 26
        End If

        ' Excelレポートの設定
        XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport()
        XlsReport.FileName = My.Application.Info.DirectoryPath & "\\P_XLT\仕訳伝票.XLT"

        ' A fresh preview form is created for each print. Its pages are filled after Report.End
        ' below.
        _viewerControl = New PPLib.frmPreview

        CType(_viewerControl, Form).WindowState = FormWindowState.Maximized
        _viewerControl.ViewerControl1.Clear()

        If optPaperSize_B5.Checked Then
            _viewerControl.DocumentTitle = "仕訳伝票B5"
        Else
            _viewerControl.DocumentTitle = "仕訳伝票A4"
        End If

        ' The report must be started and its template file opened before NextPage calls
        ' Page.Start.
        XlsReport.Report.Start()
        XlsReport.Report.File()

        ' 初期化
        stJigyouTotal.Karikata = 0
        stJigyouTotal.Kashikata = 0

        stShisetuTotal.Karikata = 0
        stShisetuTotal.Kashikata = 0

        ' Seeds the header of the first page and the voucher-change check in the loop with the
        ' first row's values.
        targetDay = RS.Fields("伝票日付").Value
        denpyoNo = RS.Fields("伝票No").Value

        If NextPage(lngPage, targetDay, denpyoNo) <> ErrorNo.NoError Then
            MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Do While RS.EOF = False

            Try
                ' On a voucher change, the finished voucher's totals go onto the current page
                ' before it is closed. The new voucher gets its own page, and both totals restart
                ' at zero.
                If denpyoNo <> RS.Fields("伝票No").Value Then
                    XlsReport.Cell("**事業貸借借方").Value = stJigyouTotal.Karikata.ToString("#,##0")
                    XlsReport.Cell("**事業貸借貸方").Value = stJigyouTotal.Kashikata.ToString("#,##0")
                    XlsReport.Cell("**資金収支借方").Value = stShisetuTotal.Karikata.ToString("#,##0")
                    XlsReport.Cell("**資金収支貸方").Value = stShisetuTotal.Kashikata.ToString("#,##0")

                    targetDay = RS.Fields("伝票日付").Value
                    denpyoNo = RS.Fields("伝票No").Value

                    lngPage += 1
                    lngCursor = 0

                    XlsReport.Page.End()

                    If NextPage(lngPage, targetDay, denpyoNo) <> ErrorNo.NoError Then
                        MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' エラー終了
                        Exit Sub
                    End If

                    stJigyouTotal.Karikata = 0
                    stJigyouTotal.Kashikata = 0
                    stShisetuTotal.Karikata = 0
                    stShisetuTotal.Kashikata = 0
                End If

                ' Overflow within one voucher: a continuation page gets the same date and number
                ' header, but the totals are not reset. They keep accumulating until the voucher
                ' ends.
                If lngCursor > intRow - 1 Then
                    lngPage += 1
                    lngCursor = 0

                    XlsReport.Page.End()

                    If NextPage(lngPage, targetDay, denpyoNo) <> ErrorNo.NoError Then
                        MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' エラー終了
                        Exit Sub
                    End If
                End If

                ' Each field is written at row offset lngCursor from its named template cell.
                ' Account names are read by table-qualified name because both joined columns are
                ' called 科目名.
                XlsReport.Cell("**行", 0, lngCursor).Value = RS.Fields("RowID").Value
                XlsReport.Cell("**借方科目コード", 0, lngCursor).Value = RS.Fields("借方科目コード").Value.ToString
                XlsReport.Cell("**借方科目名", 0, lngCursor).Value = RS.Fields("M_科目.科目名").Value.ToString
                XlsReport.Cell("**借方金額", 0, lngCursor).Value = RS.Fields("借方金額").Value
                XlsReport.Cell("**貸方科目コード", 0, lngCursor).Value = RS.Fields("貸方科目コード").Value.ToString
                XlsReport.Cell("**貸方科目名", 0, lngCursor).Value = RS.Fields("M_科目_1.科目名").Value.ToString
                XlsReport.Cell("**貸方金額", 0, lngCursor).Value = RS.Fields("貸方金額").Value
                XlsReport.Cell("**摘要", 0, lngCursor).Value = RS.Fields("摘要").Value.ToString

                ' 消費税が有効な場合に、
                If SelesTax Then
                    If Not IsDBNull(RS.Fields("借方税区分").Value) Then
                        If RS.Fields("借方税区分").Value <> 0 Then
                            Dim wrk As String = RS.Fields("借方税区分").Value.ToString

                            Dim idx1 As Integer
                            Dim idx2 As Integer

                            idx1 = GetTaxIndex(wrk)

                            If idx1 < ArryTaxType.Count Then
                                ' Entries in ArryTaxType are split at the first ":" and only the
                                ' text after it is printed. An entry with no colon gives IndexOf
                                ' -1, so Substring(0) prints the whole entry.
                                idx2 = ArryTaxType.Item(idx1).ToString.IndexOf(":")
                                XlsReport.Cell("**借方税区分", 0, lngCursor).Value = ArryTaxType.Item(idx1).Substring(idx2 + 1)

                                ' 借方の消費税額を更新
                                If Not IsDBNull(RS.Fields("借方税率").Value) AndAlso RS.Fields("借方税率").Value > 0 Then
                                    XlsReport.Cell("**借方税額", 0, lngCursor).Value = RS.Fields("借方税率").Value
                                End If
                            End If
                        End If
                    End If

                    If Not IsDBNull(RS.Fields("貸方税区分").Value) Then
                        If RS.Fields("貸方税区分").Value <> 0 Then
                            Dim wrk As String = RS.Fields("貸方税区分").Value.ToString
                            Dim idx1 As Integer
                            Dim idx2 As Integer

                            idx1 = GetTaxIndex(wrk)

                            ' Same lookup and printing as the debit side, applied to the credit
                            ' columns.
                            If idx1 < ArryTaxType.Count Then
                                idx2 = ArryTaxType.Item(idx1).ToString.IndexOf(":")
                                XlsReport.Cell("**貸方税区分", 0, lngCursor).Value = ArryTaxType.Item(idx1).Substring(idx2 + 1)

                                ' 貸方の消費税額を更新
                                If Not IsDBNull(RS.Fields("貸方税率").Value) AndAlso RS.Fields("貸方税率").Value > 0 Then
                                    XlsReport.Cell("**貸方税額", 0, lngCursor).Value = RS.Fields("貸方税率").Value
                                End If
                            End If
                        End If
                    End If
                End If

                ' 返済資金科目を含んでいる場合、その仕訳は院内小口ではないと考える。
                If IIf(IsDBNull(RS.Fields("借方固定コード").Value), 0, RS.Fields("借方固定コード").Value) = ClassKamoku.KAMOKU_SONOTA.SIHARAI_SIKIN OrElse IIf(IsDBNull(RS.Fields("貸方固定コード").Value), 0, RS.Fields("貸方固定コード").Value) = ClassKamoku.KAMOKU_SONOTA.SIHARAI_SIKIN OrElse checkShikinKamoku(RS.Fields("借方固定コード").Value.ToString, RS.Fields("貸方固定コード").Value.ToString) Then
                    ' Both sides of a line go into the same group, with null amounts counted as 0.
                    ' Example: a line with 1000 debit and 1000 credit adds 1000 to each of that
                    ' group's two sums.
                    stShisetuTotal.Karikata += IIf(IsDBNull(RS.Fields("借方金額").Value), 0, RS.Fields("借方金額").Value)
                    stShisetuTotal.Kashikata += IIf(IsDBNull(RS.Fields("貸方金額").Value), 0, RS.Fields("貸方金額").Value)
                Else
                    stJigyouTotal.Karikata += IIf(IsDBNull(RS.Fields("借方金額").Value), 0, RS.Fields("借方金額").Value)
                    stJigyouTotal.Kashikata += IIf(IsDBNull(RS.Fields("貸方金額").Value), 0, RS.Fields("貸方金額").Value)
                End If

                ' 行カウント処理
                lngCursor += 2

            Catch ex As Exception
                ' lngCursor is advanced only at the end of the Try, so when an entry fails partway
                ' the report is incomplete. The error is shown and the report is abandoned, as on
                ' a page error.
                Console.Write(ex.Message)
                MessageBox.Show(Me, ex.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try

            ' Moves on one row. The progress bar is bounded by the count query in Print_Single,
            ' which uses the same joins and filter as RS, so there is one step per row.
            denpyoNo = RS.Fields("伝票No").Value
            RS.MoveNext()
            ProgressBar1.Value += 1
        Loop

        ' The last voucher never triggers the change branch, so its totals are written here onto
        ' the final page.
        XlsReport.Cell("**事業貸借借方").Value = stJigyouTotal.Karikata.ToString("#,##0")
        XlsReport.Cell("**事業貸借貸方").Value = stJigyouTotal.Kashikata.ToString("#,##0")
        XlsReport.Cell("**資金収支借方").Value = stShisetuTotal.Karikata.ToString("#,##0")
        XlsReport.Cell("**資金収支貸方").Value = stShisetuTotal.Kashikata.ToString("#,##0")

        ProgressBar1.Value = ProgressBar1.Maximum

        ' レポート作成終了
        XlsReport.Page.End()
        XlsReport.Report.End()

        ' The viewer gets the total page count from the finished report. ShowDialog blocks until
        ' the user closes the preview.
        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document

        Call CType(_viewerControl, Form).ShowDialog(Me)

        ' 正常終了
    End Sub

    ''' <summary>
    ''' True when either account belongs to the funds statement alone: the kind 4 of 伝票入力's
    ''' GetKamokuType (集計先コード from 300000, 収支集計先コード set, 事業集計先コード empty or 0).
    ''' </summary>
    Private Function checkShikinKamoku(ByVal KariCode As String, ByVal KasiCode As String) As Boolean
        ' The parameters are filled by name without being appended, so their creation is left to
        ' the provider's refresh of the command. Both codes go into one IN list, and the first row
        ' that meets the condition returns True.
        Dim Cmd As New ADODB.Command
        Cmd.ActiveConnection = DB
        Cmd.CommandText = "SELECT 集計先コード, 収支集計先コード, 事業集計先コード FROM M_科目 WHERE 事業区分 = @事業区分 AND 固定コード IN (@借方, @貸方)"
        Cmd.Parameters("@事業区分").Value = BusinessType
        Cmd.Parameters("@借方").Value = Val(KariCode)
        Cmd.Parameters("@貸方").Value = Val(KasiCode)
        Dim RS As ADODB.Recordset = Cmd.Execute()
        Try
            Do Until RS.EOF
                ' A null column becomes -1, so a null 収支集計先コード always fails the test, while a null
                ' 事業集計先コード passes it as empty.
                Dim Syukei As Integer = IIf(IsDBNull(RS.Fields("集計先コード").Value), -1, RS.Fields("集計先コード").Value)
                Dim Syushi As Integer = IIf(IsDBNull(RS.Fields("収支集計先コード").Value), -1, RS.Fields("収支集計先コード").Value)
                Dim Jigyo As Integer = IIf(IsDBNull(RS.Fields("事業集計先コード").Value), -1, RS.Fields("事業集計先コード").Value)
                ' Example: 集計先コード 310000, 収支集計先コード 5, 事業集計先コード 0 gives True. With 収支集計先コード 0 and
                ' 事業集計先コード 0 the last clause fails. With 収支集計先コード 0 and a null 事業集計先コード it passes.
                If Syukei >= 300000 AndAlso Syushi > -1 AndAlso Jigyo <= 0 AndAlso (Syushi > 0 OrElse Jigyo < 0) Then Return True
                RS.MoveNext()
            Loop
        Finally
            ' Runs on the early Return too, so the recordset is closed whether or not a match is
            ' found.
            RS.Close()
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Runs three steps: count the rows for the progress bar, optionally load three per-voucher
    ''' sums, then open the ordered detail rows and pass everything to XLSPrint. It closes every
    ''' recordset it opened, even on an error.
    ''' </summary>
    Private Sub Print_Single(ByRef TargetDate As Date, ByRef TargetDate2 As Date)
        Dim RS_LINE As ADODB.Recordset
        Dim MyMaximum As Integer = 0

        With Me

            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

            Try
                Dim strSQL1 As New System.Text.StringBuilder

                '件数を取得
                strSQL1.AppendLine("SELECT")
                strSQL1.AppendLine("  COUNT(*) AS RecordCount")
                strSQL1.AppendLine("FROM")
                strSQL1.AppendLine("  ((M_仕訳伝票 INNER JOIN M_仕訳伝票Sub ON (M_仕訳伝票.詳細コード = M_仕訳伝票Sub.伝票No)")
                strSQL1.AppendLine("    AND (M_仕訳伝票.事業区分 = M_仕訳伝票Sub.事業区分)) LEFT JOIN M_科目 ON (M_仕訳伝票Sub.借方固定コード = M_科目.固定コード)")
                strSQL1.AppendLine("    AND (M_仕訳伝票Sub.事業区分 = M_科目.事業区分)) LEFT JOIN M_科目 AS M_科目_1 ON (M_仕訳伝票Sub.貸方固定コード = M_科目_1.固定コード)")
                strSQL1.AppendLine("    AND (M_仕訳伝票Sub.事業区分 = M_科目_1.事業区分)")
                strSQL1.AppendLine("WHERE")
                ' The dates are inserted as text between # delimiters, using the current culture's
                ' Date-to-string conversion.
                strSQL1.AppendLine("  M_仕訳伝票.伝票日付 Between #" & TargetDate & "# AND #" & TargetDate2 & "#")
                strSQL1.AppendLine("  AND M_仕訳伝票.事業区分 = " & BusinessType.ToString)

                RS_LINE = New ADODB.Recordset

                RS_LINE.Open(strSQL1.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                Try
                    If Not RS_LINE.EOF Then
                        MyMaximum = IIf(IsDBNull(RS_LINE.Fields("RecordCount").Value), 0, RS_LINE.Fields("RecordCount").Value)
                    Else
                        MyMaximum = 0
                    End If
                Finally
                    RS_LINE.Close()
                End Try

                Dim RS_T1 As ADODB.Recordset
                Dim RS_T2L As ADODB.Recordset
                Dim RS_T2R As ADODB.Recordset

                RS_T1 = New ADODB.Recordset
                RS_T2L = New ADODB.Recordset
                RS_T2R = New ADODB.Recordset

                '院内小口がある場合は読み込む
                If AutoDenpyo Then
                    ' 3211  固定コード999997　If >0
                    strSQL1 = New System.Text.StringBuilder
                    strSQL1.AppendLine("SELECT")
                    strSQL1.AppendLine("  伝票No,")
                    strSQL1.AppendLine("  Sum(借方金額) AS 借方金額の合計")
                    strSQL1.AppendLine("FROM")
                    strSQL1.AppendLine("  M_仕訳伝票Sub")
                    strSQL1.AppendLine("WHERE")
                    strSQL1.AppendLine("  事業区分 = " & BusinessType.ToString)
                    strSQL1.AppendLine("  AND 借方固定コード <> " & ClassKamoku.KAMOKU_SONOTA.SIHARAI_SIKIN)
                    strSQL1.AppendLine("  AND 貸方固定コード <> " & ClassKamoku.KAMOKU_SONOTA.SIHARAI_SIKIN)
                    strSQL1.AppendLine("GROUP BY")
                    strSQL1.AppendLine("  伝票No")

                    RS_T1.CursorLocation = CursorLocationEnum.adUseClient
                    RS_T1.Open(strSQL1.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                    ' The ADO "Optimize" dynamic property asks the client cursor to build an index
                    ' on 伝票No for later lookups.
                    RS_T1.Fields("伝票No").Properties("Optimize").Value = True

                    strSQL1 = New System.Text.StringBuilder
                    strSQL1.AppendLine("SELECT")
                    strSQL1.AppendLine("  伝票No,")
                    strSQL1.AppendLine("  SUM(借方金額) AS 借方金額の合計")
                    strSQL1.AppendLine("FROM")
                    strSQL1.AppendLine("  M_仕訳伝票Sub")
                    strSQL1.AppendLine("WHERE")
                    strSQL1.AppendLine("  事業区分 = " & BusinessType.ToString)
                    strSQL1.AppendLine("  AND 借方固定コード = " & ClassKamoku.KAMOKU_SONOTA.SIHARAI_SIKIN)
                    strSQL1.AppendLine("GROUP BY")
                    strSQL1.AppendLine("  伝票No")

                    RS_T2L.CursorLocation = CursorLocationEnum.adUseClient
                    RS_T2L.Open(strSQL1.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                    RS_T2L.Fields("伝票No").Properties("Optimize").Value = True

                    ' 3211
                    strSQL1 = New System.Text.StringBuilder
                    strSQL1.AppendLine("SELECT")
                    strSQL1.AppendLine("  伝票No,")
                    strSQL1.AppendLine("  SUM(借方金額) AS 借方金額の合計")
                    strSQL1.AppendLine("FROM")
                    strSQL1.AppendLine("  M_仕訳伝票Sub")
                    strSQL1.AppendLine("WHERE")
                    strSQL1.AppendLine("  事業区分 = " & BusinessType.ToString)
                    strSQL1.AppendLine("  AND 貸方固定コード = " & ClassKamoku.KAMOKU_SONOTA.SIHARAI_SIKIN)
                    strSQL1.AppendLine("GROUP BY")
                    strSQL1.AppendLine("  伝票No")

                    RS_T2R.CursorLocation = CursorLocationEnum.adUseClient
                    RS_T2R.Open(strSQL1.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                    RS_T2R.Fields("伝票No").Properties("Optimize").Value = True
                End If

                Dim RS As ADODB.Recordset
                RS = New ADODB.Recordset

                strSQL1 = New System.Text.StringBuilder
                strSQL1.AppendLine("SELECT")
                strSQL1.AppendLine("  M_仕訳伝票.伝票日付,")
                strSQL1.AppendLine("  M_仕訳伝票.決裁日付,")
                strSQL1.AppendLine("  M_仕訳伝票Sub.*,")
                ' Both account names come back as columns named 科目名, which is why XLSPrint reads
                ' them as M_科目.科目名 and M_科目_1.科目名.
                strSQL1.AppendLine("  M_科目.科目名, M_科目_1.科目名")
                strSQL1.AppendLine("FROM")
                strSQL1.AppendLine("  ((M_仕訳伝票 INNER JOIN M_仕訳伝票Sub ON (M_仕訳伝票.詳細コード = M_仕訳伝票Sub.伝票No)")
                strSQL1.AppendLine("    AND (M_仕訳伝票.事業区分 = M_仕訳伝票Sub.事業区分)) LEFT JOIN M_科目 ON (M_仕訳伝票Sub.借方固定コード = M_科目.固定コード)")
                strSQL1.AppendLine("    AND (M_仕訳伝票Sub.事業区分 = M_科目.事業区分)) LEFT JOIN M_科目 AS M_科目_1 ON (M_仕訳伝票Sub.貸方固定コード = M_科目_1.固定コード)")
                strSQL1.AppendLine("    AND (M_仕訳伝票Sub.事業区分 = M_科目_1.事業区分)")
                strSQL1.AppendLine("WHERE")
                strSQL1.AppendLine("  M_仕訳伝票.伝票日付 Between #" & TargetDate & "# AND #" & TargetDate2 & "#")
                strSQL1.AppendLine("  AND M_仕訳伝票.事業区分 = " & BusinessType.ToString)
                ' XLSPrint starts a new page whenever 伝票No differs from the previous row, so this
                ' order decides the page breaks. Lines within a voucher print in RowID order.
                strSQL1.AppendLine("ORDER BY")
                strSQL1.AppendLine("  M_仕訳伝票.伝票日付,")
                strSQL1.AppendLine("  M_仕訳伝票.伝票No,")
                strSQL1.AppendLine("  M_仕訳伝票Sub.RowID")

                RS.Open(strSQL1.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

                Try
                    ' XLSPrint needs at least one row, because it reads the first row before
                    ' looping. An empty result shows a message instead of a report.
                    If Not RS.EOF Then
                        ProgressBar1.Maximum = MyMaximum
                        ProgressBar1.Value = 0

                        Call XLSPrint(RS, RS_T1, RS_T2L, RS_T2R)

                        ProgressBar1.Value = ProgressBar1.Maximum
                    Else
                        ' The cursor is reset before the message box so the dialog does not appear
                        ' with the wait cursor.
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
                        MessageBox.Show(Me, GetKeiriName() & "で、該当する伝票は見つかりませんでした。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                Finally
                    RS.Close()
                    ' The three sum recordsets are opened only when AutoDenpyo is on, so each is
                    ' closed only if it is actually open.
                    If RS_T1.State = ObjectStateEnum.adStateOpen Then RS_T1.Close()
                    If RS_T2L.State = ObjectStateEnum.adStateOpen Then RS_T2L.Close()
                    If RS_T2R.State = ObjectStateEnum.adStateOpen Then RS_T2R.Close()
                End Try
            Finally
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
            End Try

        End With
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Restores the last paper size, loads the operating year and month that comPrint_Click depends
    ''' on, and prefills the date boxes from the voucher table. If no voucher exists, input and
    ''' printing are disabled.
    ''' </summary>
    Private Sub frmDiaryMenu_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim motomoto As String

        Me.Text = Me.Text & " - " & ModuleZaimu.GetKeiriName()

        '最後に印刷した用紙サイズ、印刷形式を取得
        motomoto = GetSetting(ModuleZaimu.ExeName, "VALUE", "LAST_PRINT_TYPE", "0")

        If motomoto = "0" Then
            optPaperSize_B5.Checked = True
        Else
            optPaperSize_A4.Checked = True
        End If

        lblNowCalcu.Visible = False
        ProgressBar1.Visible = False

        '操作年月
		Dim rs As ADODB.Recordset
		Dim strSQL As New System.Text.StringBuilder

		strSQL.AppendLine("SELECT")
		strSQL.AppendLine("  M_月次締.ID,")
		strSQL.AppendLine("  M_月次締.Year,")
		strSQL.AppendLine("  M_月次締.Month")
		strSQL.AppendLine("FROM")
		strSQL.AppendLine("  M_月次締")
		strSQL.AppendLine("WHERE")
		strSQL.AppendLine("  M_月次締.事業区分 = " & BusinessType.ToString)
		strSQL.AppendLine("  AND M_月次締.処理フラグ = False")
		strSQL.AppendLine("ORDER BY")
		strSQL.AppendLine("  M_月次締.ID DESC")

		rs = New Recordset

		rs.Open(strSQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
		Try
			If Not rs.EOF Then
                ModuleZaimu.OperateYear = rs.Fields("Year").Value
                ModuleZaimu.OperateMonth = rs.Fields("Month").Value
            End If
        Finally
            rs.Close()
        End Try

        strSQL = New System.Text.StringBuilder

        '伝票日付を取得
        strSQL.AppendLine("SELECT")
		strSQL.AppendLine("  MAX(伝票日付) AS 伝票日付の最大")
		strSQL.AppendLine("FROM")
		strSQL.AppendLine("  M_仕訳伝票")
		strSQL.AppendLine("WHERE")
		strSQL.AppendLine("  事業区分 = " & BusinessType)

		rs = New Recordset

		rs.Open(strSQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
		Try
			If Not rs.EOF Then

				' MAX over an empty set returns one row holding null, which is how "no vouchers"
				' shows up here. Both month and day boxes and the print button are then disabled.
				If IsDBNull(rs.Fields("伝票日付の最大").Value) Then
					With Me
                        .txtMonth.Text = ""
                        .txtMonth.Enabled = False
                        .txtMonth2.Text = ""
                        .txtMonth2.Enabled = False
                        .txtDay.Text = ""
                        .txtDay2.Text = ""
                        .txtDay.Enabled = False
                        .txtDay2.Enabled = False
                        .comPrint.Enabled = False
					End With
				Else
					With Me
                        ' Both ends default to the month and day of the newest voucher. The year
                        ' is not shown, because comPrint_Click derives it from OperateMonth.
                        .txtMonth.Text = DateTime.Parse(rs.Fields("伝票日付の最大").Value).Month.ToString
                        .txtMonth2.Text = DateTime.Parse(rs.Fields("伝票日付の最大").Value).Month.ToString
                        .txtDay.Text = DateTime.Parse(rs.Fields("伝票日付の最大").Value).Day.ToString
                        .txtDay2.Text = DateTime.Parse(rs.Fields("伝票日付の最大").Value).Day.ToString
					End With
				End If
			Else
				With Me
                    .txtMonth.Text = ""
                    .txtMonth.Enabled = False
                    .txtMonth2.Text = ""
                    .txtMonth2.Enabled = False
                    .txtDay.Text = ""
                    .txtDay2.Text = ""
                    .txtDay.Enabled = False
                    .txtDay2.Enabled = False
                    .comPrint.Enabled = False
				End With
			End If
		Finally
			rs.Close()
		End Try

		strSQL = New System.Text.StringBuilder

		'伝票日付を取得
		strSQL.AppendLine("SELECT")
		strSQL.AppendLine("  MIN(伝票日付) AS 伝票日付の最小")
		strSQL.AppendLine("FROM")
		strSQL.AppendLine("  M_仕訳伝票")
		strSQL.AppendLine("WHERE")
		strSQL.AppendLine("  事業区分 = " & BusinessType.ToString)
		strSQL.AppendLine("  AND 決裁日付 IS NULL")

		' The same Recordset object is reopened after its Close above.
		rs.Open(strSQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
		Try
			If Not rs.EOF Then

				' With no unapproved voucher, the start day copies the end day, giving a one-day
				' range. Otherwise the start day takes the day of the earliest unapproved voucher,
				' and the month box keeps the month set above.
				If IsDBNull(rs.Fields("伝票日付の最小").Value) Then
                    With Me
                        .txtDay.Text = .txtDay2.Text
                    End With
				Else
					With Me
                        .txtDay.Text = DateTime.Parse(rs.Fields("伝票日付の最小").Value).Day.ToString
					End With
				End If
			Else
				With Me
                    .txtDay.Text = .txtDay2.Text
				End With
			End If
		Finally
			rs.Close()
		End Try
		ModuleZaimuShare.TargetForm = Me

		ModuleZaimuShare.TargetForm = Nothing

	End Sub

    Private Sub txtDay_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDay.Enter
        With txtDay
        End With
    End Sub

    ''' <summary>
    ''' Enter moves focus to the next control in tab order and is swallowed. Only digits (48 to 57),
    ''' backspace (8) and "." (46) pass, and any other key is replaced by Chr(0) and marked handled.
    ''' Example: "a" (97) is dropped, "7" (55) is kept.
    ''' </summary>
    Private Sub txtDay_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtDay.KeyPress

        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        If KeyAscii = 13 Then
            Me.GetNextControl(eventSender, True).Focus()
            KeyAscii = 0
        End If
        If (48 <= KeyAscii And KeyAscii <= 57) Or KeyAscii = 8 Or KeyAscii = 46 Then
        Else
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

	End Sub

    Private Sub txtMonth_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMonth.Enter

        With txtMonth
        End With
    End Sub

    ''' <summary>
    ''' Applies the same key filter and Enter handling as txtDay_KeyPress, to the start month box.
    ''' </summary>
    Private Sub txtMonth_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtMonth.KeyPress

        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        If KeyAscii = 13 Then
            Me.GetNextControl(eventSender, True).Focus()
            KeyAscii = 0
        End If
        If (48 <= KeyAscii And KeyAscii <= 57) Or KeyAscii = 8 Or KeyAscii = 46 Then
        Else
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

	End Sub

	''' <summary>
	''' Same digit filter, but Enter is turned into a Tab keystroke through SendKeys instead of
	''' calling GetNextControl.
	''' </summary>
	Private Sub txtYear_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)

		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

		If KeyAscii = 13 Then
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		End If
		If (48 <= KeyAscii And KeyAscii <= 57) Or KeyAscii = 8 Or KeyAscii = 46 Then
		Else
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If

	End Sub

    Private Sub frmDiaryMenu_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed

    End Sub

    ''' <summary>
    ''' Applies the same key filter and Enter-to-next-control behaviour as txtDay_KeyPress, to the
    ''' end month box.
    ''' </summary>
    Private Sub txtMonth2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtMonth2.KeyPress

        Dim KeyAscii As Integer = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            Me.GetNextControl(sender, True).Focus()
            KeyAscii = 0
        End If
        If (48 <= KeyAscii And KeyAscii <= 57) Or KeyAscii = 8 Or KeyAscii = 46 Then
        Else
            KeyAscii = 0
        End If
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Applies the same key filter and Enter-to-next-control behaviour as txtDay_KeyPress, to the
    ''' end day box.
    ''' </summary>
    Private Sub txtDay2_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtDay2.KeyPress

        Dim KeyAscii As Integer = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            Me.GetNextControl(sender, True).Focus()
            KeyAscii = 0
        End If
        If (48 <= KeyAscii And KeyAscii <= 57) Or KeyAscii = 8 Or KeyAscii = 46 Then
        Else
            KeyAscii = 0
        End If
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
End Class
