' Builds a month's 明細表 or その他内訳表 for receivables, payables or deposits and shows it in a modal
' print preview. A click first fills a work table: RPT_月次貸借対照表 from M_科目 and a per-month summary
' query held in RS_Q, or RPT_元帳 from M_元帳 entries of one account. A print routine then copies that
' table onto pages of an .XLT template through VBReport7's XlsReport. Fields carry state between
' these steps: SyoriMonth is set once per click, RS_Q must be open before the 明細表 builders run,
' and KoteiCode and HandleType are set by the ledger builder before its helpers read them. Data
' must always be built before the matching print routine runs, because each printer only reads its
' work table.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.Compatibility
Imports ADODB
Imports AdvanceSoftware.VBReport7

Partial Friend Class frmMon_MisyuMeisai

	''' <summary>
	''' Summary amounts for the chosen month, opened by comPrint_Click in 固定コード order and left open
	''' so BildData and BildDataSonota can narrow it with Filter for each account. It is closed
	''' before being reopened and when the form closes.
	''' </summary>
	Dim RS_Q As ADODB.Recordset
	''' <summary>
	''' Account code of the ledger being listed, set by BildData(Integer, Date). GetPairKamoku,
	''' GetZandaka and the tax-column check compare each entry's debit and credit accounts against
	''' it.
	''' </summary>
	Dim KoteiCode As Integer
	''' <summary>
	''' Running debit and credit totals written to 借方発生累計 and 貸方発生累計. GetBeginningZandaka seeds them
	''' from the cumulative columns it reads, BildData(Integer, Date) zeroes them in FirstDay's
	''' month, and entries add to them only from the operating month on.
	''' </summary>
	Dim Total_L As Decimal
	Dim Total_R As Decimal
	''' <summary>
	''' Holds one entry's signed movement; GetZandaka resets it to 0 on every call, so nothing
	''' carries between entries.
	''' </summary>
	Dim CalcZandaka As Decimal
	''' <summary>
	''' 処理区分 of KoteiCode. GetZandaka multiplies each amount by it; for EndKingaku_Zan a positive
	''' value means debit minus credit, and anything else means credit minus debit.
	''' </summary>
	Dim HandleType As Short

	''' <summary>
	''' Month totals of the ledger listing; comPrint_Click zeroes them before each その他内訳表 build and
	''' BildData(Integer, Date) adds each written entry's debit, credit and signed net.
	''' </summary>
	Dim EndKingaku_L As Decimal
	Dim EndKingaku_R As Decimal
	Dim EndKingaku_Zan As Decimal

	''' <summary>
	''' Month being printed as year * 100 + month, set by CheckMonth at the start of each click.
	''' Code splits it with CInt(x / 100) and x Mod 100; the month part is at most 12, so the
	''' fraction is at most .12 and rounding always yields the year.
	''' </summary>
	Dim SyoriMonth As Integer
	''' <summary>
	''' Labels for the opening-balance row of the ledger listing: FirstStr when the target month is
	''' FirstDay's month, OtherStr otherwise.
	''' </summary>
	Const FirstStr As String = "[期首残高]"
	Const OtherStr As String = "[前月残高]"

    ''' <summary>
    ''' Report kinds. Values 0 to 2 are compared directly against the ones digit of a print button's
    ''' Tag in comPrint_Click.
    ''' </summary>
    Private Enum enumPrintSelect
        MISYU_PRINT
        MIBARAI_PRINT
        AZUKARI_PRINT
    End Enum

    Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
		Me.Close()

	End Sub

	''' <summary>
	''' Starts a new page from the 明細表 template sheet and fills the header cells that detail rows do
	''' not touch. PrintSelect and Mode pick the title the same way XLSPrintMeisai picks its own;
	''' for example, AZUKARI_PRINT with Mode 1 gives 職員預り金明細表. The report must already be started,
	''' and the previous page must be ended first.
	''' </summary>
	Private Function NextPageMeisai(ByVal Page As Integer, ByVal PrintSelect As enumPrintSelect, ByVal Mode As Integer) As AdvanceSoftware.VBReport7.ErrorNo

		Dim ExecSQL As String = ""

        Dim pageTitle As String = ""

        ' Each page is a fresh copy of the template sheet, so every header cell is refilled on
        ' every page.
        XlsReport.Page.Start("明細表", "1")
        If PrintSelect = enumPrintSelect.MISYU_PRINT Then
            '未収金
            If Mode = 0 Then
                pageTitle = "未収金"
            Else
                pageTitle = "事業未収金"
            End If
        ElseIf PrintSelect = enumPrintSelect.MIBARAI_PRINT Then
            pageTitle = "事業未払"
        Else
            If Mode = 0 Then
                pageTitle = "預り金"
            Else
                pageTitle = "職員預り金"
            End If
        End If
        XlsReport.Cell("**タイトル").Value = pageTitle & "明細表"

		' ReportYear 0 prints the month with Gengo's text for its first day; any other value
		' prints a four-digit year. Both forms are turned into full-width characters by StrConv,
		' and the month is space-padded to two places.
		If ReportYear = 0 Then
			XlsReport.Cell("**処理月").Value = StrConv(Gengo(CDate(CInt(SyoriMonth / 100) & "/" & SyoriMonth Mod 100 & "/1")) & (SyoriMonth Mod 100).ToString.PadLeft(2) & "月", VbStrConv.Wide)
		Else
			XlsReport.Cell("**処理月").Value = StrConv(CInt(SyoriMonth / 100).ToString.PadLeft(4) & "年" & (SyoriMonth Mod 100).ToString.PadLeft(2) & "月", VbStrConv.Wide)
		End If
		XlsReport.Cell("**施設名").Value = GetShisetuName()
		XlsReport.Cell("**経理区分名").Value = GetKeiriName()
		' Excel header/footer codes: the centre shows page number over total pages (&P / &N) and
		' the right shows the print date (&D), both in a 9-point font; the left is blank.
		XlsReport.Page.Attr.Footer("", "&""ＭＳ ゴシック""&09&P / &N", "&""ＭＳ ゴシック""&09&D")

		' Callers treat any nonzero ErrorNo as failure, show ErrorMessage and stop printing.
		Return XlsReport.ErrorNo

	End Function

	''' <summary>
	''' Prints RPT_月次貸借対照表, which BildData and BildDataSonota must have filled, as a 明細表. Each row
	''' becomes one line in ID order with its four amounts, and a 合計 line shows the sums of the
	''' printed rows. A page holds up to 52 lines (PageCount 0 to 51), and the finished document
	''' opens in a modal preview.
	''' </summary>
	Private Sub XLSPrintMeisai(ByVal PrintSelect As enumPrintSelect, ByVal Mode As Integer)

		Dim RecCount As Integer
		Dim FromTitle As String
		Dim PrintTitle As String
		Dim MaxPage As Integer
		Dim SQL As New System.Text.StringBuilder

		Dim Page As Integer = 1
		Dim PageCount As Integer = 0
		Dim Total(3) As Decimal
		Total(0) = 0 : Total(1) = 0 : Total(2) = 0 : Total(3) = 0
		Dim KamokuName As String = ""
		Dim NameTitle As String = ""
		Dim AfterTaxName As String = ""
		Dim DenpyouNo As String

        '-- 件数の取得
        SQL.AppendLine("SELECT")
        ' This count only sizes the progress bar; the detail query below is a separate read of the
        ' same table.
        SQL.AppendLine(" COUNT(*) AS RecordCount")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  RPT_月次貸借対照表")

        Dim Reader As New ADODB.Recordset
        Reader.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Try
            If Not Reader.EOF Then
                ' A null count becomes 0, leaving the bar with Maximum 0.
                RecCount = IIf(IsDBNull(Reader.Fields("RecordCount").Value), 0, Reader.Fields("RecordCount").Value)
            Else
                RecCount = 0
            End If
        Finally
            Reader.Close()
        End Try


        If PrintSelect = enumPrintSelect.MISYU_PRINT Then
            '未収金
            If Mode = 0 Then
                PrintTitle = "未収金明細表"
            Else
                PrintTitle = "事業未収金明細表"
            End If
        ElseIf PrintSelect = enumPrintSelect.MIBARAI_PRINT Then
            PrintTitle = "事業未払明細表"
        Else
            If Mode = 0 Then
                PrintTitle = "預り金明細表"
            Else
                PrintTitle = "職員預り金明細表"
            End If
        End If
        lblNowCalcu.Text = " " & PrintTitle & " 印刷中 ．．．"
        ' Lets the label repaint before the blocking database and report work begins.
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        '-- プログレスバーの設定
        ProgressBar1.Maximum = RecCount
        ProgressBar1.Value = 0

        SQL = New System.Text.StringBuilder()
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  RPT_月次貸借対照表")
        SQL.AppendLine("ORDER BY")
        ' ID order is the order BildData assigned while walking M_科目 by 表示コード.
        SQL.AppendLine("  ID")
        Dim RS As New ADODB.Recordset
        RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Try
            ' A fresh report and preview form are created on every print, replacing those from any
            ' earlier print.
            XlsReport = New Xls.XlsReport
            ' Both reports draw their sheets from the same template file, 明細内訳表.XLT in the P_XLT
            ' folder under the application directory.
            XlsReport.FileName = My.Application.Info.DirectoryPath & "\\P_XLT\明細内訳表.XLT"
            _viewerControl = New PPLib.frmPreview
            _viewerControl.WindowState = System.Windows.Forms.FormWindowState.Maximized

            _viewerControl.ViewerControl1.Clear()

            If PrintSelect = enumPrintSelect.MISYU_PRINT Then
                '未収金
                If Mode = 0 Then
                    FromTitle = "未収金"
                Else
                    FromTitle = "事業未収金"
                End If
            ElseIf PrintSelect = enumPrintSelect.MIBARAI_PRINT Then
                FromTitle = "事業未払"
            Else
                If Mode = 0 Then
                    FromTitle = "預り金"
                Else
                    FromTitle = "職員預り金"
                End If
            End If
            ' The window title uses plain numbers, the year then 年 and the month then 月, unlike
            ' the padded full-width header cell.
            _viewerControl.DocumentTitle = CInt(SyoriMonth / 100).ToString & "年" & (SyoriMonth Mod 100).ToString & "月 " & FromTitle & "明細表"

			' Report.Start and Report.File must run before the first Page.Start in NextPageMeisai.
			XlsReport.Report.Start()
			XlsReport.Report.File()

			'-- 見出し部
			If (NextPageMeisai(Page, PrintSelect, Mode) <> 0) Then
				' A failed first page ends the print with no preview; the Finally block still
				' closes RS.
				MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
				Exit Sub
			End If
			MaxPage = 0
			' Each row is written at offset PageCount within the current page. After a row, the
			' cursor moves on. If another row follows, PageCount advances and the page breaks past
			' 51; otherwise the total is placed. With no rows the loop never runs, so only a
			' header page is produced and no total line appears.
			While Not RS.EOF

				' The label shows 補々助科目 when BildData stored one (種別 2 or 3 rows) and falls back
				' to 科目名 otherwise.
				DenpyouNo = CStr(IIf(IsDBNull(RS.Fields("補々助科目").Value.ToString), "", RS.Fields("補々助科目").Value.ToString))
				If DenpyouNo <> "" Then
					XlsReport.Cell("**科目名", 0, PageCount).Value = DenpyouNo
				Else
					XlsReport.Cell("**科目名", 0, PageCount).Value = IIf(IsDBNull(RS.Fields("科目名").Value.ToString), "", RS.Fields("科目名").Value.ToString)
				End If

				' Each amount is printed with thousands separators and added into Total in the
				' same order: previous balance, month debit, month credit, balance.
				XlsReport.Cell("**前月残高", 0, PageCount).Value = Format(RS.Fields("前回残高").Value, "#,##0")
				Total(0) += RS.Fields("前回残高").Value
				XlsReport.Cell("**当月借方", 0, PageCount).Value = Format(RS.Fields("当月借方").Value, "#,##0")
				Total(1) += RS.Fields("当月借方").Value
				XlsReport.Cell("**当月貸方", 0, PageCount).Value = Format(RS.Fields("当月貸方").Value, "#,##0")
				Total(2) += RS.Fields("当月貸方").Value
				XlsReport.Cell("**残高", 0, PageCount).Value = Format(RS.Fields("残高").Value, "#,##0")
				Total(3) += RS.Fields("残高").Value

				RS.MoveNext()
				If Not RS.EOF Then
					' PageCount advances only when another row follows, so after the last row it
					' still points at that row, which the total placement relies on.
					PageCount = PageCount + 1
					'プログレスバーの設定
					If ProgressBar1.Value < ProgressBar1.Maximum Then ProgressBar1.Value = ProgressBar1.Value + 1
					' PageCount 52 means offsets 0 to 51 are full, so the page is closed and the
					' next row goes to offset 0 of a new page; for example, the 53rd record lands
					' on page 2 at offset 0.
					If PageCount > 51 Then
						Page = Page + 1
						PageCount = 0
						XlsReport.Page.End()
						If (NextPageMeisai(Page, PrintSelect, Mode) <> 0) Then
							MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
							Exit Sub
						End If
					End If
				Else
					' The total always sits at offset 51. If the last record already used offset
					' 51, the total moves to a fresh page; for example, exactly 52 records put the
					' total alone on page 2.
					If PageCount >= 51 Then
						Page = Page + 1
						PageCount = 0
						XlsReport.Page.End()
						If (NextPageMeisai(Page, PrintSelect, Mode) <> 0) Then
							MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
							Exit Sub
						End If
					End If
					' Skips the unused offsets so the total lands on 51; for example, with the
					' last record at offset 7 the loop runs up to 51.
					Do While Not PageCount >= 51
						PageCount = PageCount + 1
					Loop
					' The 合計 label is right-aligned, unlike the record labels above it.
					XlsReport.Cell("**科目名", 0, PageCount).Attr.HorizontalAlignment = AdvanceSoftware.VBReport7.HorizontalAlignment.Right
					XlsReport.Cell("**科目名", 0, PageCount).Value = "合　　　　計"

					' Decimal ToString with #,##0 gives the same grouping as the Format calls used
					' for the records.
					XlsReport.Cell("**前月残高", 0, PageCount).Value = Total(0).ToString("#,##0")
					XlsReport.Cell("**当月借方", 0, PageCount).Value = Total(1).ToString("#,##0")
					XlsReport.Cell("**当月貸方", 0, PageCount).Value = Total(2).ToString("#,##0")
					XlsReport.Cell("**残高", 0, PageCount).Value = Total(3).ToString("#,##0")
				End If
			End While
		Finally
			RS.Close()
		End Try

		' Closes the last page, the one holding the total, before the report is ended.
		XlsReport.Page.End()

		XlsReport.Report.End()

        ' TotalPage and Document are taken from the finished report; ShowDialog blocks until the
        ' preview is closed.
        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document
        _viewerControl.ShowDialog(Me)

	End Sub

	''' <summary>
	''' Works like NextPageMeisai but uses the 内訳表 template sheet and appends その他内訳表 to the chosen
	''' title; for example, MIBARAI_PRINT gives 事業未払その他内訳表.
	''' </summary>
	Private Function NextPageUtiwake(ByVal Page As Integer, ByVal PrintSelect As enumPrintSelect, ByVal Mode As Integer) As AdvanceSoftware.VBReport7.ErrorNo

		Dim ExecSQL As String = ""
		Dim pageTitle As String = ""

        XlsReport.Page.Start("内訳表", "1")
		If PrintSelect = enumPrintSelect.MISYU_PRINT Then
			'未収金
			If Mode = 0 Then
                pageTitle = "未収金"
            Else
				pageTitle = "事業未収金"
            End If
		ElseIf PrintSelect = enumPrintSelect.MIBARAI_PRINT Then
            pageTitle = "事業未払"
        Else
			If Mode = 0 Then
				pageTitle = "預り金"
			Else
				pageTitle = "職員預り金"
			End If
		End If
		XlsReport.Cell("**タイトル").Value = pageTitle & "その他内訳表"

		If ReportYear = 0 Then
			XlsReport.Cell("**処理月").Value = StrConv(Gengo(CDate(CInt(SyoriMonth / 100) & "/" & SyoriMonth Mod 100 & "/1")) & (SyoriMonth Mod 100).ToString.PadLeft(2) & "月", VbStrConv.Wide)
		Else
			XlsReport.Cell("**処理月").Value = StrConv(CInt(SyoriMonth / 100).ToString.PadLeft(4) & "年" & (SyoriMonth Mod 100).ToString.PadLeft(2) & "月", VbStrConv.Wide)
		End If
		XlsReport.Cell("**施設名").Value = GetShisetuName()
		XlsReport.Cell("**経理区分名").Value = GetKeiriName()
		XlsReport.Page.Attr.Footer("", "&""ＭＳ ゴシック""&09&P / &N", "&""ＭＳ ゴシック""&09&D")

		Return XlsReport.ErrorNo

	End Function

	''' <summary>
	''' Prints RPT_元帳, which BildData(Integer, Date) must have filled, as an その他内訳表. The
	''' opening-balance row comes first, then one line per ledger entry in ID order, 25 lines per
	''' page (PageCount 0 to 24). After the last entry, the debit and credit sums of the printed
	''' lines go into the 発生額 cells of the last page. The result opens in a modal preview, as in
	''' XLSPrintMeisai.
	''' </summary>
	Private Sub XLSPrintUtiwake(ByVal PrintSelect As enumPrintSelect, ByVal Mode As Integer)

		Dim RecCount As Integer
		Dim FromTitle As String = ""
		Dim PrintTitle As String = ""
		Dim MaxPage As Integer
		Dim SQL As New System.Text.StringBuilder

		Dim Page As Integer = 1
		Dim PageCount As Integer = 0
		Dim Total(3) As Decimal
		Total(0) = 0 : Total(1) = 0 : Total(2) = 0 : Total(3) = 0

        '-- 件数の取得
        SQL.AppendLine("SELECT")
        SQL.AppendLine(" COUNT(*) AS RecordCount")
        SQL.AppendLine("FROM")
        ' This row count only sizes the progress bar.
        SQL.AppendLine("  RPT_元帳")

        Dim Reader As New ADODB.Recordset
        Reader.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Try
            If Not Reader.EOF Then
                RecCount = IIf(IsDBNull(Reader.Fields("RecordCount").Value), 0, Reader.Fields("RecordCount").Value)
            Else
                RecCount = 0
            End If
        Finally
            Reader.Close()
        End Try


        '-- 内訳表印刷処理
        If PrintSelect = enumPrintSelect.MISYU_PRINT Then
            '未収金
            If Mode = 0 Then
                PrintTitle = "未収金その他内訳表"
            Else
                PrintTitle = "事業未収金その他内訳表"
            End If
        ElseIf PrintSelect = enumPrintSelect.MIBARAI_PRINT Then
            PrintTitle = " 事業未払その他内訳表"
        Else
            If Mode = 0 Then
                PrintTitle = "預り金その他内訳表"
            Else
                PrintTitle = "職員預り金その他内訳表"
            End If
        End If
        lblNowCalcu.Text = PrintTitle & " 印刷中 ．．．"
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        '-- プログレスバーの設定
        ProgressBar1.Maximum = RecCount
        ProgressBar1.Value = 0


        SQL = New System.Text.StringBuilder()
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  RPT_元帳")
        SQL.AppendLine("ORDER BY")
        ' ID order keeps the opening-balance row (ID 1) first, followed by the entries in the 伝票日付
        ' order they were written in.
        SQL.AppendLine("  ID")

        Dim RS As New ADODB.Recordset
        RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
		Try

            XlsReport = New Xls.XlsReport
			XlsReport.FileName = My.Application.Info.DirectoryPath & "\\P_XLT\明細内訳表.XLT"
            _viewerControl = New PPLib.frmPreview
            _viewerControl.WindowState = System.Windows.Forms.FormWindowState.Maximized

            _viewerControl.ViewerControl1.Clear()

            If PrintSelect = enumPrintSelect.MISYU_PRINT Then
                '未収金
                If Mode = 0 Then
                    FromTitle = "未収金"
                Else
                    FromTitle = "事業未収金"
                End If
            ElseIf PrintSelect = enumPrintSelect.MIBARAI_PRINT Then
                FromTitle = "事業未払"
            Else
                If Mode = 0 Then
                    FromTitle = "預り金"
                Else
                    FromTitle = "職員預り金"
                End If
            End If
            ' In the window title, その他 comes before the kind name, e.g. 月 その他預り金内訳表, while the
            ' sheet title puts it after.
            _viewerControl.DocumentTitle = CInt(SyoriMonth / 100).ToString & "年" & (SyoriMonth Mod 100).ToString & "月 その他" & FromTitle & "内訳表"

			XlsReport.Report.Start()
			XlsReport.Report.File()

			If (NextPageUtiwake(Page, PrintSelect, Mode) <> 0) Then
				MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
				Exit Sub
			End If
			MaxPage = 0
			' Uses the same paging scheme as XLSPrintMeisai, with offsets 0 to 24.
			While Not RS.EOF

				' A ledger entry carries its 伝票番号, so its date-and-number string goes in the date
				' column and the counterpart account beside it. The opening-balance row, written
				' with 伝票番号 0, has no counterpart, so its label goes into the account column
				' instead.
				If RS.Fields("伝票番号").Value > 0 Then
					XlsReport.Cell("**日付伝番", 0, PageCount).Value = RS.Fields("月文字列").Value
					XlsReport.Cell("**相手科目名", 0, PageCount).Value = RS.Fields("相手科目").Value
				Else
					XlsReport.Cell("**日付伝番", 0, PageCount).Value = ""
					XlsReport.Cell("**相手科目名", 0, PageCount).Value = RS.Fields("月文字列").Value
				End If

				' Null amounts, as on the opening-balance row, print blank and are not added to
				' the totals.
				If IsDBNull(RS.Fields("借方金額").Value) Then
					XlsReport.Cell("**借方金額", 0, PageCount).Value = ""
				Else
					XlsReport.Cell("**借方金額", 0, PageCount).Value = Format(RS.Fields("借方金額").Value, "#,##0")
					Total(0) += RS.Fields("借方金額").Value
				End If
				If IsDBNull(RS.Fields("貸方金額").Value) Then
					XlsReport.Cell("**貸方金額", 0, PageCount).Value = ""
				Else
					XlsReport.Cell("**貸方金額", 0, PageCount).Value = Format(RS.Fields("貸方金額").Value, "#,##0")
					Total(1) += RS.Fields("貸方金額").Value
				End If
				If IsDBNull(RS.Fields("残高").Value) Then
					XlsReport.Cell("**残高", 0, PageCount).Value = ""
				Else
					XlsReport.Cell("**残高", 0, PageCount).Value = Format(RS.Fields("残高").Value, "#,##0")
					Total(2) += RS.Fields("残高").Value
				End If
				' The work-table column 適用 holds the ledger's 摘要 copied by BildData.
				XlsReport.Cell("**摘要", 0, PageCount).Value = RS.Fields("適用").Value

				RS.MoveNext()
				If Not RS.EOF Then
					PageCount = PageCount + 1
					'プログレスバーの設定
					If ProgressBar1.Value < ProgressBar1.Maximum Then ProgressBar1.Value = ProgressBar1.Value + 1
					' Reaching offset 25 means the page is full. Before it is closed, RowDelete is
					' called with 6 + PageCount + 1, i.e. 32, and the next page starts at offset
					' 0.
					If PageCount > 24 Then
						XlsReport.RowDelete(6 + PageCount + 1)
						Page = Page + 1
						PageCount = 0
						XlsReport.Page.End()
						If (NextPageUtiwake(Page, PrintSelect, Mode) <> 0) Then
							MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
							Exit Sub
						End If
					End If
				Else
					If PageCount > 24 Then
						XlsReport.RowDelete(6 + PageCount + 1)
						Page = Page + 1
						PageCount = 0
						XlsReport.Page.End()
						If (NextPageUtiwake(Page, PrintSelect, Mode) <> 0) Then
							MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
							Exit Sub
						End If
					End If
					' Advances to offset 24, the last line of the page.
					Do While Not PageCount >= 24
						PageCount = PageCount + 1
					Loop
					' Here RowDelete gets 6 + 24 = 30, two lower than at a mid-report break.
					XlsReport.RowDelete(6 + PageCount)
					' The 発生額 cells are filled only on the last page: the month number in
					' full-width characters, then the debit and credit sums of all printed lines.
					XlsReport.Cell("**発生額").Value = StrConv(CStr(SyoriMonth Mod 100), VbStrConv.Wide) & "月発生額"
					XlsReport.Cell("**発生借方").Value = Total(0).ToString("#,##0")
					XlsReport.Cell("**発生貸方").Value = Total(1).ToString("#,##0")
				End If
			End While
		Finally
			RS.Close()
		End Try

		XlsReport.Page.End()

		XlsReport.Report.End()

        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document
        _viewerControl.ShowDialog(Me)

	End Sub

	''' <summary>
	''' Handles every print button. The Tag's ones digit picks the kind, and Tag / 10 converted to
	''' Integer becomes Index, the Mode passed on; Tag 12 gives AZUKARI_PRINT with Index 1. The
	''' print-type combo then chooses a path. The 明細表 path runs a summary query into RS_Q, BildData,
	''' possibly BildDataSonota, then XLSPrintMeisai. The その他内訳表 path runs the ledger BildData, then
	''' XLSPrintUtiwake.
	''' </summary>
	Private Sub comPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comPrint.Click, comPrintAzukari.Click, comPrintMibarai.Click, comPrintMisyu.Click, comPrintSyokuinAzukari.Click, comPrintJigyouMisyu.Click

		Dim Index As Integer
		Dim PrintKoteiCode As Integer

        Dim targetDate As Date
		Dim Button As System.Windows.Forms.Button
		Dim BottonIndex As Integer
		Dim SonotaKoteiCode As Integer

		Dim SQL As System.Text.StringBuilder

        Button = CType(sender, System.Windows.Forms.Button)
        BottonIndex = Button.Tag Mod 10
        Index = Button.Tag / 10

		' SyoriMonth is refreshed here, before any builder or print routine reads it.
		SyoriMonth = CheckMonth()

		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        '-- プログレスバーの表示
        lblNowCalcu.Visible = True
        ProgressBar1.Visible = True

        ' Nothing is built or printed unless a print type is selected.
        If cmbPrintType.SelectedIndex >= 0 Then

            ' BusinessName is refreshed from GetKeiriName before any data is read.
            BusinessName = GetKeiriName()
            '-- 明細表印刷
            If (cmbPrintType.SelectedIndex = 0) Then

                System.Windows.Forms.Cursor.Current = MousePoint_1
                Try
                    ' The operating month reads current figures from Q_集計金額_当; any other month
                    ' reads Q_集計金額_前 restricted to that Year and Month.
                    If CInt(SyoriMonth / 100) = OperateYear And SyoriMonth Mod 100 = OperateMonth Then
                        SQL = New System.Text.StringBuilder
                        SQL.AppendLine("SELECT")
                        SQL.AppendLine("  *")
                        SQL.AppendLine("FROM")
                        SQL.AppendLine("  Q_集計金額_当")
                        SQL.AppendLine("WHERE")
                        SQL.AppendLine("  事業区分 = " & BusinessType.ToString)
                        ' Level-9 users see every account; other users get only accounts with a
                        ' nonzero value in any of the four amount columns. This later decides
                        ' which M_科目 rows BildData finds in RS_Q.
                        If UserType <> 9 Then
                            SQL.AppendLine("  AND (式残高 <> 0 or 式借方計 <> 0 or 式貸方計 <> 0 or 式当月残 <> 0)")
                        End If
                    Else
                        SQL = New System.Text.StringBuilder
                        SQL.AppendLine("SELECT")
                        SQL.AppendLine("  *")
                        SQL.AppendLine("FROM")
                        SQL.AppendLine("  Q_集計金額_前")
                        SQL.AppendLine("WHERE")
                        SQL.AppendLine("  事業区分 = " & BusinessType.ToString)
                        SQL.AppendLine("  AND Year = " & CInt(SyoriMonth / 100))
                        SQL.AppendLine("  AND Month = " & SyoriMonth Mod 100)
                        If UserType <> 9 Then
                            SQL.AppendLine("  AND (式残高 <> 0 or 式借方計 <> 0 or 式貸方計 <> 0 or 式当月残 <> 0)")
                        End If
                    End If
                    ' Rows are sorted by 固定コード, the column BildData and BildDataSonota filter on.
                    SQL.AppendLine("ORDER BY")
                    SQL.AppendLine("  固定コード")
                    ' Any RS_Q left open by an earlier click is closed before the new one replaces
                    ' it.
                    Call CloseRS_Q()
                    RS_Q = New ADODB.Recordset
                    RS_Q.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
                    ' An empty result ends the click with a message before any work table is
                    ' rebuilt.
                    If (RS_Q.EOF = True) Then
                        MessageBox.Show(Me, "該当するデータはありませんでした。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        System.Windows.Forms.Cursor.Current = MousePoint_0
                        Exit Sub
                    End If
                Catch ex As Exception
                    MessageBox.Show(Me, ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                Finally
                    System.Windows.Forms.Cursor.Current = MousePoint_0
                End Try

				' Each kind needs two codes. PrintKoteiCode is the 集計先コード whose child accounts
				' BildData lists. SonotaKoteiCode is the その他 account that must also appear in the
				' list.
				Select Case BottonIndex
                    Case enumPrintSelect.MISYU_PRINT  '-- 未収金
                        If Index = 0 Then
                            PrintKoteiCode = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_MISYU
                            ' GetKamokuCodeSet returns -1 when S_科目登録 holds no positive code, so
                            ' the class constant is used instead; the Index 1 branch has no such
                            ' fallback.
                            SonotaKoteiCode = GetKamokuCodeSet(12)
                            If SonotaKoteiCode <= 0 Then
                                SonotaKoteiCode = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_SONOTA_MISYU
                            End If
                        Else
                            PrintKoteiCode = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_JIGYOU_MISYU
                            SonotaKoteiCode = GetKamokuCodeSet(13)
                        End If
                        '-- データの構築
                        If Not BildData(PrintKoteiCode, SonotaKoteiCode) Then
                            ' BildData returns True only if the その他 account was written from RS_Q
                            ' among the children; otherwise its row is appended here.
                            Call BildDataSonota(SonotaKoteiCode)
                        End If
                        ' Index is passed as Mode and chooses between the two titles of the kind.
                        Call XLSPrintMeisai(BottonIndex, Index)    '明細表印刷

                    Case enumPrintSelect.MIBARAI_PRINT  '-- 事業未払金
                        ' GetKamokuCodeSet never returns 0, so these < 0 tests act like the <= 0
                        ' tests elsewhere.
                        PrintKoteiCode = GetKamokuCodeSet(1)
                        If PrintKoteiCode < 0 Then PrintKoteiCode = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_MIBARAI
                        SonotaKoteiCode = GetKamokuCodeSet(2)
                        If SonotaKoteiCode < 0 Then SonotaKoteiCode = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_SONOTA_MIBARAI

                        '-- データの構築
                        If Not BildData(PrintKoteiCode, SonotaKoteiCode) Then
                            Call BildDataSonota(SonotaKoteiCode)
                        End If
                        Call XLSPrintMeisai(BottonIndex, Index)    '明細表印刷

                    Case enumPrintSelect.AZUKARI_PRINT  '-- 預り金
                        If Index = 0 Then
                            PrintKoteiCode = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_AZUKARI
                            SonotaKoteiCode = GetKamokuCodeSet(11)
                            If SonotaKoteiCode <= 0 Then
                                SonotaKoteiCode = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_SONOTA_AZUKARI
                            End If
                        Else
                            PrintKoteiCode = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_SYOKUIN_AZUKARI
                            SonotaKoteiCode = GetKamokuCodeSet(14)
                        End If
                        '-- データの構築
                        If Not BildData(PrintKoteiCode, SonotaKoteiCode) Then
                            Call BildDataSonota(SonotaKoteiCode)
                        End If
                        Call XLSPrintMeisai(BottonIndex, Index)    '明細表印刷

                End Select
                System.Windows.Forms.Cursor.Current = MousePoint_0


            '-- その他内訳表印刷
            ElseIf (cmbPrintType.SelectedIndex = 1) Then

                System.Windows.Forms.Cursor.Current = MousePoint_1

                Select Case BottonIndex
                    Case enumPrintSelect.MISYU_PRINT  '-- 未収金
                        Try
                            ' The month totals are zeroed before each build because
                            ' BildData(Integer, Date) only adds to them.
                            EndKingaku_L = 0
                            EndKingaku_R = 0
                            EndKingaku_Zan = 0

                            If Index = 0 Then
                                PrintKoteiCode = GetKamokuCodeSet(12)
                                If PrintKoteiCode <= 0 Then PrintKoteiCode = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_SONOTA_MISYU
                            Else
                                PrintKoteiCode = GetKamokuCodeSet(13)
                                ' A missing registered code for this kind has no fallback
                                ' constant, so the print stops with a message.
                                If PrintKoteiCode <= 0 Then
                                    MessageBox.Show(Me, "事業未収金その他の科目コード定義がありません。" & vbNewLine &
                                                        "科目定義で設定してください。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    Exit Sub
                                End If
                            End If
                            'データの構築
                            targetDate = CDate(CInt(SyoriMonth / 100) & "/" & SyoriMonth Mod 100 & "/1")
                            ' targetDate is the first day of SyoriMonth, and its Date type selects
                            ' the ledger overload of BildData.
                            Call BildData(PrintKoteiCode, targetDate)
                            Call XLSPrintUtiwake(BottonIndex, Index)    '内訳表印刷

                        Catch ex As Exception
                            ' Errors from building or printing are shown as a message; only this
                            ' kind's branch catches them.
                            MessageBox.Show(Me, ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        End Try


                    Case enumPrintSelect.MIBARAI_PRINT  '-- 事業未払金
                        EndKingaku_L = 0
                        EndKingaku_R = 0
                        EndKingaku_Zan = 0

                        PrintKoteiCode = GetKamokuCodeSet(2)
                        ' When no positive code is registered, the class constant is used, so this
                        ' kind always has a code to list.
                        If PrintKoteiCode <= 0 Then PrintKoteiCode = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_SONOTA_MIBARAI

                        'データの構築
                        targetDate = CDate(CInt(SyoriMonth / 100) & "/" & SyoriMonth Mod 100 & "/1")
                        Call BildData(PrintKoteiCode, targetDate)
                        Call XLSPrintUtiwake(BottonIndex, Index)    '内訳表印刷

                    Case enumPrintSelect.AZUKARI_PRINT  '-- 預り金
                        EndKingaku_L = 0
                        EndKingaku_R = 0
                        EndKingaku_Zan = 0

                        If Index = 0 Then
                            PrintKoteiCode = GetKamokuCodeSet(11)
                            If PrintKoteiCode <= 0 Then
                                '預り金科目はまだその他科目がないから
                                PrintKoteiCode = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_SONOTA_AZUKARI
                            End If
                        Else
                            PrintKoteiCode = GetKamokuCodeSet(14)
                            If PrintKoteiCode <= 0 Then
                                MessageBox.Show(Me, "職員預り金その他の科目コード定義がありません。" & vbNewLine &
                                                    "科目定義で設定してください。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                Exit Sub
                            End If
                        End If
                        'データの構築
                        targetDate = CDate(CInt(SyoriMonth / 100) & "/" & SyoriMonth Mod 100 & "/1")
                        Call BildData(PrintKoteiCode, targetDate)
                        Call XLSPrintUtiwake(BottonIndex, Index)    '内訳表印刷
                End Select

                System.Windows.Forms.Cursor.Current = MousePoint_0


            Else
                ' Only indexes 0 and 1 are handled; any other index just shows this message.
                MsgBox("明細表またはその他内訳表を選択してください。", MsgBoxStyle.Critical)
            End If

        Else
            MsgBox("印刷種別を選択してください。", MsgBoxStyle.Critical)

        End If
        '-- プログレスバーの非表示
        lblNowCalcu.Visible = False
        ' The progress indicators are hidden once the chosen print has returned or a message has
        ' been shown.
        ProgressBar1.Visible = False
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    '-- 科目コードの設定
    Private Function GetKamokuCodeSet(ByRef KamokuNo As Short) As Integer

		' Looks up the 固定コード registered under Code KamokuNo in S_科目登録. It returns -1 when no row
		' exists, when the value is not numeric, or when it is 0 or negative, so callers fall back
		' on a value below 1.
		Dim RS As ADODB.Recordset
		Dim SQL As New System.Text.StringBuilder
		Dim ReturnCode As Integer = -1

		SQL.AppendLine("SELECT")
		SQL.AppendLine("  固定コード")
		SQL.AppendLine("FROM")
		SQL.AppendLine("  S_科目登録")
		SQL.AppendLine("WHERE")
		SQL.AppendLine("  Code = " & KamokuNo)

		RS = New ADODB.Recordset
		RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
		Try
			If Not RS.EOF Then
				ReturnCode = IIf(IsNumeric(RS.Fields("固定コード").Value), RS.Fields("固定コード").Value, -1)
				If ReturnCode <= 0 Then ReturnCode = -1
			End If
		Finally
			RS.Close()
		End Try

		GetKamokuCodeSet = ReturnCode

	End Function

	''' <summary>
	''' Rebuilds RPT_月次貸借対照表 from the child accounts of SyukeiCode (rows whose 集計先コード equals it) in
	''' 表示コード order, taking amounts from RS_Q, which must be open. It returns True only if the
	''' account whose 固定コード is SonotaSyukeiCode was written from RS_Q. It returns False when there
	''' are no children or that account was not matched.
	''' </summary>
	Private Function BildData(ByRef SyukeiCode As Integer, ByRef SonotaSyukeiCode As Integer) As Boolean
		Dim RS As ADODB.Recordset
		Dim SQL As System.Text.StringBuilder
		Dim Data(3) As Object
		Dim NameSet(2) As Short
		Dim MySonotamode As Boolean = False
		Dim RecCount As Short

		lblNowCalcu.Text = " 印刷データ作成中．．．"
		System.Windows.Forms.Application.DoEvents()
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		'プログレスバーの設定
		ProgressBar1.Value = 0

        'ワークテーブルの削除
        SQL = New System.Text.StringBuilder
        ' The work table is emptied first, so each build replaces the previous one.
        SQL.AppendLine("DELETE")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  RPT_月次貸借対照表")
        DB.Execute(SQL.ToString)

        Dim Write_RS As Recordset

        SQL = New System.Text.StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  RPT_月次貸借対照表")
        Write_RS = New Recordset
        ' A keyset cursor with pessimistic locking lets AddNew and Update write rows.
        Write_RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)

        SQL = New System.Text.StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  M_科目.事業区分,")
        SQL.AppendLine("  M_科目.固定コード,")
        SQL.AppendLine("  M_科目.集計先コード,")
        SQL.AppendLine("  M_科目.表示コード,")
        SQL.AppendLine("  M_科目.種別,")
        SQL.AppendLine("  M_科目.印刷科目名,")
        SQL.AppendLine("  M_科目.使用")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_科目")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  M_科目.集計先コード = " & SyukeiCode.ToString)
        SQL.AppendLine("  AND M_科目.事業区分 = " & BusinessType.ToString)
        SQL.AppendLine("  AND M_科目.使用 = True")
        SQL.AppendLine("ORDER BY")
        SQL.AppendLine("  M_科目.表示コード")

        RS = New ADODB.Recordset
        RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        Try
            ' With no child accounts, the function returns its default False, so the caller still
            ' appends the その他 row; Finally closes both recordsets.
            If (RS.EOF = True) Then
                Exit Function
            End If
            'プログレスバーの設定
            ProgressBar1.Maximum = RS.RecordCount + 1

            ' IDs start at 1 and follow 表示コード order.
            RecCount = 1

            ' 種別 0 to 3 are levels. Data keeps the current name at each level, and NameSet numbers
            ' levels 0 to 2, restarting the lower counters whenever a higher level appears. For
            ' example, 種別 0,1,2,2,1 gives NameSet (1,0,0), (1,1,0), (1,1,1), (1,1,2), (1,2,0).
            While Not RS.EOF

                'カレントレコードはセクション(種別 = 0 )のとき

                Select Case RS.Fields("種別").Value
                    Case 0
                        NameSet(0) = NameSet(0) + 1
                        Data(0) = RS.Fields("印刷科目名").Value
                        NameSet(1) = 0
                        NameSet(2) = 0
                        Data(1) = DBNull.Value
                        Data(2) = DBNull.Value
                        Data(3) = DBNull.Value

                    Case 1
                        NameSet(1) = NameSet(1) + 1
                        Data(1) = RS.Fields("印刷科目名").Value
                        NameSet(2) = 0
                        Data(2) = DBNull.Value
                        Data(3) = DBNull.Value
                    Case 2
                        NameSet(2) = NameSet(2) + 1
                        Data(2) = RS.Fields("印刷科目名").Value
                        Data(3) = DBNull.Value
                    Case 3
                        Data(3) = RS.Fields("印刷科目名").Value
                End Select

                ' Filter narrows RS_Q to this account. EOF afterwards means the summary query has
                ' no row for it; for users below level 9, that includes accounts whose amounts are
                ' all zero.
                RS_Q.Filter = "固定コード = " & RS.Fields("固定コード").Value.ToString
                If Not RS_Q.EOF Then
                    Write_RS.AddNew()
                    ' ID is the position in the M_科目 walk, so skipped accounts leave gaps in the
                    ' numbering.
                    Write_RS.Fields("ID").Value = RecCount
                    Write_RS.Fields("貸借種別").Value = GetPartCode(RS)
                    Write_RS.Fields("合計科目番号").Value = NameSet(0)
                    Write_RS.Fields("合計科目名").Value = Data(0)
                    Write_RS.Fields("勘定科目番号").Value = NameSet(1)
                    Write_RS.Fields("科目名").Value = Data(1)
                    Write_RS.Fields("補助科目番号").Value = NameSet(2)
                    ' Only 種別 2 and 3 get a 補々助科目 name, the field XLSPrintMeisai prefers as the
                    ' label; other levels are labelled by 科目名.
                    Select Case RS.Fields("種別").Value
                        Case 2
                            Write_RS.Fields("補助科目名").Value = ""
                            Write_RS.Fields("補々助科目").Value = Data(2)
                        Case 3
                            Write_RS.Fields("補助科目名").Value = ""
                            Write_RS.Fields("補々助科目").Value = Data(3)
                    End Select

                    ' The four amounts are copied unchanged from RS_Q's formula columns.
                    Write_RS.Fields("前回残高").Value = RS_Q.Fields("式残高").Value
                    Write_RS.Fields("当月借方").Value = RS_Q.Fields("式借方計").Value
                    Write_RS.Fields("当月貸方").Value = RS_Q.Fields("式貸方計").Value
                    Write_RS.Fields("残高").Value = RS_Q.Fields("式当月残").Value
                    Write_RS.Update()

                    ' Marks that the その他 account was covered from RS_Q, so the caller need not
                    ' append it.
                    If RS.Fields("固定コード").Value = SonotaSyukeiCode Then
                        MySonotamode = True
                    End If
                Else
                    '利用者レベルが9のときは全科目を対象とする
                    If UserType = 9 Then
                        ' Level-9 users get a zero-amount row even for accounts missing from RS_Q;
                        ' this path does not set the return flag.
                        Write_RS.AddNew()
                        Write_RS.Fields("ID").Value = RecCount
                        Write_RS.Fields("貸借種別").Value = GetPartCode(RS)
                        Write_RS.Fields("合計科目番号").Value = NameSet(0)
                        Write_RS.Fields("合計科目名").Value = Data(0)
                        Write_RS.Fields("勘定科目番号").Value = NameSet(1)
                        Write_RS.Fields("科目名").Value = Data(1)
                        Write_RS.Fields("補助科目番号").Value = NameSet(2)
                        Select Case RS.Fields("種別").Value
                            Case 2
                                Write_RS.Fields("補助科目名").Value = ""
                                Write_RS.Fields("補々助科目").Value = Data(2)
                            Case 3
                                Write_RS.Fields("補助科目名").Value = ""
                                Write_RS.Fields("補々助科目").Value = Data(3)
                        End Select

                        Write_RS.Fields("前回残高").Value = 0
                        Write_RS.Fields("当月借方").Value = 0
                        Write_RS.Fields("当月貸方").Value = 0
                        Write_RS.Fields("残高").Value = 0
                        Write_RS.Update()
                    End If
                End If

                ' The counter advances for every account read, whether or not a row was written.
                RecCount = RecCount + 1

                RS.MoveNext()
                'プログレスバーの設定
                If ProgressBar1.Value < ProgressBar1.Maximum Then ProgressBar1.Value = ProgressBar1.Value + 1

            End While
        Finally
            RS.Close()
            Write_RS.Close()
        End Try

		'プログレスバーの表示・非表示
		lblNowCalcu.Text = ""
		lblNowCalcu.Refresh()
		ProgressBar1.Value = 0

		BildData = MySonotamode

	End Function

	''' <summary>
	''' Rebuilds RPT_元帳 as the ledger listing of account SyukeiCode for TargetDate's month. It
	''' writes an opening-balance row (ID 1, 伝票番号 0), then one row per M_元帳 entry in that month with
	''' SyukeiCode on either side, in 伝票日付 order. It sets KoteiCode and HandleType, which
	''' GetPairKamoku, GetZandaka and the balance arithmetic read, and it adds into Total_L, Total_R
	''' and the EndKingaku fields.
	''' </summary>
	Private Sub BildData(ByRef SyukeiCode As Integer, ByRef TargetDate As Date)

		Dim RS As ADODB.Recordset
		Dim Write_RS As ADODB.Recordset

		Dim SQL As System.Text.StringBuilder
		Dim Data(3) As Object
		Dim NameSet(2) As Short
		Dim Beginning As Integer
		Dim RecCount As Short
		Dim ZenkiFlg As Boolean
		Dim KonkiFlg As Boolean
		Dim YearMonth As Integer
		Dim MonthStr As Object

        ' YearMonth is the yyyymm number stored in 月Code on every row.
        YearMonth = CInt(VB6.Format(TargetDate, "yyyymm"))
		KoteiCode = SyukeiCode
		' HandleType must be set before any row is written, because it decides the sign of every
		' balance figure.
		HandleType = GetKamokuHandleType(KoteiCode)

		lblNowCalcu.Text = " 印刷データ作成中．．．"
		System.Windows.Forms.Application.DoEvents()
		System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
		ProgressBar1.Value = 0

        'ワークテーブルの削除
        SQL = New System.Text.StringBuilder
        ' The work table is emptied first, so each build replaces the previous listing.
        SQL.AppendLine("DELETE")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  RPT_元帳")
        DB.Execute(SQL.ToString)

        SQL = New System.Text.StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  RPT_元帳")
        Write_RS = New ADODB.Recordset
        Write_RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
		Try

			' GetBeginningZandaka also overwrites Total_L and Total_R with the cumulative totals
			' of the row it reads.
			Beginning = GetBeginningZandaka(TargetDate, SyukeiCode)
			CalcZandaka = Beginning
			RecCount = 1
			Write_RS.AddNew()
			' Only months are compared. In FirstDay's month the row is labelled with FirstStr and
			' the cumulative totals restart at 0; in other months it uses OtherStr.
			If FirstDay.Month <> TargetDate.Month Then
				MonthStr = OtherStr
			Else
				MonthStr = FirstStr
				Total_R = 0
				Total_L = 0
            End If

			Write_RS.Fields("ID").Value = RecCount
			Write_RS.Fields("月Code").Value = YearMonth
			If ReportYear = 0 Then
				Write_RS.Fields("月タイトル").Value = "[" & Gengo(TargetDate) & TargetDate.Month.ToString.PadLeft(2) & "月分]"
			ElseIf ReportYear = 1 Then
				Write_RS.Fields("月タイトル").Value = "[" & Format(TargetDate, "yyyy年") & TargetDate.Month.ToString.PadLeft(2) & "月分]"
			End If

			Write_RS.Fields("月文字列").Value = MonthStr
			' 伝票番号 0 together with null amounts marks the opening-balance row for XLSPrintUtiwake.
			Write_RS.Fields("伝票番号").Value = 0
			Write_RS.Fields("借方金額").Value = DBNull.Value
			Write_RS.Fields("貸方金額").Value = DBNull.Value
			' Beginning is an Integer, so the Decimal balance was rounded to whole units when it
			' was assigned.
			Write_RS.Fields("残高").Value = Beginning
			Write_RS.Update()

			RecCount = RecCount + 1

            ' Each entry is joined to M_科目 twice, once on its debit account (M_科目) and once on its
            ' credit account (alias M_科目_1). This gives both print names and both 集計先コード values.
            SQL = New System.Text.StringBuilder
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  M_元帳.事業区分,")
            SQL.AppendLine("  M_元帳.伝票番号,")
            SQL.AppendLine("  M_元帳.借方科目,")
            SQL.AppendLine("  M_科目.集計先コード,")
            SQL.AppendLine("  M_科目.印刷科目名,")
            SQL.AppendLine("  M_科目_1.印刷科目名,")
            SQL.AppendLine("  M_元帳.貸方科目,")
            SQL.AppendLine("  M_科目_1.集計先コード,")
            SQL.AppendLine("  SUM(M_元帳.借方金額) AS 借方金額の合計,")
            SQL.AppendLine("  SUM(M_元帳.貸方金額) AS 貸方金額の合計,")
            SQL.AppendLine("  M_元帳.伝票日付,")
            SQL.AppendLine("  Format$([伝票日付], 'yyyymm') AS 式伝票日付,")
            SQL.AppendLine("  M_元帳.貸方税区分,")
            SQL.AppendLine("  M_元帳.借方税区分,")
            SQL.AppendLine("  M_元帳.摘要,")
            SQL.AppendLine("  M_元帳.振込済み,")
            SQL.AppendLine("  M_元帳.ID")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  (M_元帳")
            SQL.AppendLine("  INNER JOIN M_科目 ON  (M_元帳.事業区分 = M_科目.事業区分) AND (M_元帳.借方科目 = M_科目.固定コード))")
            SQL.AppendLine("  INNER JOIN M_科目 AS M_科目_1 ON (M_元帳.事業区分 = M_科目_1.事業区分) AND (M_元帳.貸方科目 = M_科目_1.固定コード)")
            ' Grouping includes M_元帳.ID, so each entry stays its own row and each SUM equals that
            ' entry's own amount.
            SQL.AppendLine("GROUP BY")
            SQL.AppendLine("  M_元帳.事業区分,")
            SQL.AppendLine("  M_元帳.伝票番号,")
            SQL.AppendLine("  M_元帳.借方科目,")
            SQL.AppendLine("  M_科目.集計先コード,")
            SQL.AppendLine("  M_科目.印刷科目名,")
            SQL.AppendLine("  M_科目_1.印刷科目名,")
            SQL.AppendLine("  M_元帳.貸方科目,")
            SQL.AppendLine("  M_科目_1.集計先コード,")
            SQL.AppendLine("  M_元帳.伝票日付,")
            SQL.AppendLine("  Format$([伝票日付], 'yyyymm'),")
            SQL.AppendLine("  M_元帳.貸方税区分,")
            SQL.AppendLine("  M_元帳.借方税区分,")
            SQL.AppendLine("  M_元帳.摘要,")
            SQL.AppendLine("  M_元帳.振込済み,")
            SQL.AppendLine("  M_元帳.ID")
            SQL.AppendLine("HAVING")
            ' Keeps entries of the current business type in TargetDate's month with SyukeiCode on
            ' either side. The month is compared as yyyymm text against Year * 100 + Month.
            SQL.AppendLine("  (M_元帳.事業区分 = " & BusinessType.ToString & " AND M_元帳.借方科目 = " & SyukeiCode.ToString & " AND Format$(伝票日付, 'yyyymm') =" & (TargetDate.Year * 100 + TargetDate.Month) & ")")
            SQL.AppendLine("  OR (M_元帳.事業区分 = " & BusinessType.ToString & " AND M_元帳.貸方科目 = " & SyukeiCode.ToString & " AND Format$(伝票日付, 'yyyymm') =" & (TargetDate.Year * 100 + TargetDate.Month) & ")")
            SQL.AppendLine("ORDER BY")
            SQL.AppendLine("  M_元帳.伝票日付")

            RS = New Recordset
            RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
			Try
				' With no entries, only the opening-balance row remains; both Finally blocks still
				' close their recordsets.
				If RS.EOF Then
					Exit Sub
				End If
				' MoveLast followed by MoveFirst makes RecordCount available for the progress bar
				' maximum.
				RS.MoveLast()
				RS.MoveFirst()

				'プログレスバーの設定
				ProgressBar1.Maximum = RS.RecordCount + 1

				Do Until RS.EOF

					If ZenkiFlg = False Then
						If KonkiFlg = True Then
							MonthStr = OtherStr
						Else
                            MonthStr = FirstStr
                        End If
                    Else
                        MonthStr = OtherStr
                    End If
                    ' The label chosen above is always replaced by the date-and-number string
                    ' built below.
                    Write_RS.AddNew()

					Write_RS.Fields("ID").Value = RecCount
					Write_RS.Fields("月Code").Value = YearMonth
					If ReportYear = 0 Then
						Write_RS.Fields("月タイトル").Value = "[" & VB6.Format(TargetDate, "gggee年m月分") & "]"
					ElseIf ReportYear = 1 Then
						Write_RS.Fields("月タイトル").Value = "[" & VB6.Format(TargetDate, "yyyy年m月分") & "]"
					End If

                    Try
                        ' 月文字列 becomes month and day, each space-padded to 2, then 伝票番号 padded to
                        ' 5. For example, day 7 of month 3 with number 42 gives ' 3/ 7   42'. If
                        ' the date cannot be read, only the padded number is stored.
                        MonthStr = CDate(RS.Fields("伝票日付").Value).Month.ToString().PadLeft(2) & "/" & CDate(RS.Fields("伝票日付").Value).Day.ToString().PadLeft(2)
                        MonthStr = MonthStr & RS.Fields("伝票番号").Value.ToString().PadLeft(5)
                    Catch ex As Exception
                        MonthStr = ""
                        MonthStr = MonthStr & RS.Fields("伝票番号").Value.ToString().PadLeft(5)
                    End Try

                    Write_RS.Fields("月文字列").Value = MonthStr
                    Write_RS.Fields("伝票日付").Value = VB6.Format(RS.Fields("伝票日付").Value, "M/d")
					Write_RS.Fields("伝票番号").Value = RS.Fields("伝票番号").Value
					Write_RS.Fields("相手科目").Value = GetPairKamoku(RS)
					' Each amount is the entry's sum only on the side where SyukeiCode appears,
					' and 0 otherwise; an entry with SyukeiCode on both sides gets both amounts.
					Write_RS.Fields("借方金額").Value = GetPrice_L2(RS, SyukeiCode)
					Write_RS.Fields("貸方金額").Value = GetPrice_R2(RS, SyukeiCode)
					' The EndKingaku fields accumulate over the whole month. The net uses debit
					' minus credit when HandleType is positive, and credit minus debit otherwise.
					EndKingaku_L += Write_RS.Fields("借方金額").Value
					EndKingaku_R += Write_RS.Fields("貸方金額").Value

					'資産(借方処理)なのか、負債なのか
					If HandleType > 0 Then
						EndKingaku_Zan = EndKingaku_Zan + Write_RS.Fields("借方金額").Value - Write_RS.Fields("貸方金額").Value
					Else
						EndKingaku_Zan = EndKingaku_Zan + Write_RS.Fields("貸方金額").Value - Write_RS.Fields("借方金額").Value
					End If

					Write_RS.Fields("税区分").Value = DBNull.Value
					' With SelesTax on, the tax column takes the tax class from SyukeiCode's side:
					' the debit side when it is the debit account, otherwise the credit side. A
					' null or non-positive class leaves the column null.
					If SelesTax Then
						If RS.Fields("借方科目").Value = KoteiCode Then
							If Not IsDBNull(RS.Fields("借方税区分").Value) Then
								If RS.Fields("借方税区分").Value > 0 Then
									Write_RS.Fields("税区分").Value = GetShortTaxName(RS.Fields("借方税区分"))
								End If
							End If
						ElseIf Not IsDBNull(RS.Fields("貸方税区分").Value) Then
							If RS.Fields("貸方税区分").Value > 0 Then
								Write_RS.Fields("税区分").Value = GetShortTaxName(RS.Fields("貸方税区分"))
							End If
						End If
					End If
					' 残高 receives this entry's signed movement from GetZandaka, not a running
					' balance.
					Write_RS.Fields("残高").Value = GetZandaka(RS)
					Write_RS.Fields("適用").Value = RS.Fields("摘要").Value
					' Every ledger row also carries the opening balance in 先月残高.
					Write_RS.Fields("先月残高").Value = Beginning
					' Months before the operating month do not add to Total_L and Total_R. Their
					' rows repeat the totals set by GetBeginningZandaka, or 0 in FirstDay's month.
					If Year(TargetDate) * 100 + Month(TargetDate) >= OperateYear * 100 + OperateMonth Then
						Total_L += Write_RS.Fields("借方金額").Value
						Total_R += Write_RS.Fields("貸方金額").Value
					End If
					' The running totals after this entry are stored on the row.
					Write_RS.Fields("借方発生累計").Value = Total_L
					Write_RS.Fields("貸方発生累計").Value = Total_R
					Write_RS.Update()

					RS.MoveNext()
					RecCount = RecCount + 1

				Loop
				ZenkiFlg = True

			Finally
				RS.Close()
			End Try
		Finally
			Write_RS.Close()
		End Try

		'プログレスバーの表示・非表示
		lblNowCalcu.Text = ""
		lblNowCalcu.Refresh()
		ProgressBar1.Value = 0

	End Sub

	''' <summary>
	''' Returns 処理区分 of KoteiCode in the current business type, or 0 when the account is missing or
	''' the value is null. The Object result is converted when it is stored into HandleType.
	''' </summary>
	Private Function GetKamokuHandleType(ByRef KoteiCode As Integer) As Object

        Dim RS As ADODB.Recordset
		Dim SQL As New System.Text.StringBuilder
		Dim ReturnCode As Object = 0

		SQL.AppendLine("SELECT")
		SQL.AppendLine("  処理区分")
		SQL.AppendLine("FROM")
		SQL.AppendLine("  M_科目")
		SQL.AppendLine("WHERE")
		SQL.AppendLine("  事業区分 = " & BusinessType.ToString)
		SQL.AppendLine("  AND 固定コード = " & KoteiCode.ToString)

		RS = New ADODB.Recordset
		RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
		Try
			If Not RS.EOF Then
				ReturnCode = IIf(IsDBNull(RS.Fields("処理区分").Value), 0, RS.Fields("処理区分").Value)
			End If
		Finally
			RS.Close()
		End Try

		GetKamokuHandleType = ReturnCode

	End Function

	''' <summary>
	''' Returns the balance at the start of FromDate's month for MyKoteiCode. As a side effect, it
	''' sets Total_L and Total_R to the cumulative debit and credit totals of the same row. A
	''' missing row gives 0 for all three.
	''' </summary>
	Private Function GetBeginningZandaka(ByRef FromDate As Date, ByRef MyKoteiCode As Integer) As Decimal

		Dim RS As ADODB.Recordset
		Dim SQL As New System.Text.StringBuilder
		Dim MyFromDate As Date
		Dim ReturnVal As Decimal

		ReturnVal = 0
		' The first day of the operating month is built as text and converted implicitly to Date.
		MyFromDate = OperateYear & "/" & OperateMonth & "/1"

		' Months before the operating month read the stored row for that Year and Month from H_残高.
		' The operating month and later read the live M_科目金額 row, whose SELECT * must include 残高,
		' 借方累計 and 貸方累計.
		If DateDiff(DateInterval.Day, MyFromDate, FromDate) < 0 Then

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
			SQL.AppendLine("  固定コード = " & MyKoteiCode.ToString)
			SQL.AppendLine("  AND 事業区分 = " & BusinessType.ToString)
			SQL.AppendLine("  AND Year = " & Year(FromDate))
			SQL.AppendLine("  AND Month = " & Month(FromDate))

        Else

            SQL.AppendLine("SELECT")
            SQL.AppendLine("  *")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_科目金額")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  固定コード = " & MyKoteiCode.ToString)
            SQL.AppendLine("  AND 事業区分 = " & BusinessType.ToString)

        End If

        RS = New ADODB.Recordset
        RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Try
            If Not RS.EOF Then
                ReturnVal = IIf(IsDBNull(RS.Fields("残高").Value), 0, RS.Fields("残高").Value)
                Total_L = IIf(IsDBNull(RS.Fields("借方累計").Value), 0, RS.Fields("借方累計").Value)
                Total_R = IIf(IsDBNull(RS.Fields("貸方累計").Value), 0, RS.Fields("貸方累計").Value)
            Else
                ReturnVal = 0
                Total_L = 0
                Total_R = 0
            End If
        Finally
            RS.Close()
        End Try

        GetBeginningZandaka = ReturnVal

	End Function

	''' <summary>
	''' Returns the print name of the other side of an entry. When KoteiCode is the debit account,
	''' it returns the credit account's name; when KoteiCode is the credit account, the debit
	''' account's name. A null name, or neither side matching, gives an empty string. Field names
	''' carry the table alias because both joined M_科目 copies expose 印刷科目名.
	''' </summary>
	Private Function GetPairKamoku(ByRef RS As ADODB.Recordset) As String

		Dim ReturnKamoku As String
		ReturnKamoku = ""
        If RS.Fields("借方科目").Value = KoteiCode Then
            ReturnKamoku = IIf(IsDBNull(RS.Fields("M_科目_1.印刷科目名").Value), "", RS.Fields("M_科目_1.印刷科目名").Value)
        ElseIf RS.Fields("貸方科目").Value = KoteiCode Then
            ReturnKamoku = IIf(IsDBNull(RS.Fields("M_科目.印刷科目名").Value), "", RS.Fields("M_科目.印刷科目名").Value)
        End If

		GetPairKamoku = ReturnKamoku

	End Function

	''' <summary>
	''' Returns the entry's debit sum when its debit account is MyKoteiCode, and 0 otherwise; a null
	''' sum counts as 0.
	''' </summary>
	Private Function GetPrice_L2(ByRef RS As ADODB.Recordset, ByRef MyKoteiCode As Integer) As Decimal

		Dim RecValue As Decimal
		RecValue = 0
        If RS.Fields("借方科目").Value = MyKoteiCode Then
            RecValue = IIf(IsDBNull(RS.Fields("借方金額の合計").Value), 0, RS.Fields("借方金額の合計").Value)
        End If

		GetPrice_L2 = RecValue

	End Function

	''' <summary>
	''' Returns the entry's credit sum when its credit account is MyKoteiCode, and 0 otherwise; a
	''' null sum counts as 0.
	''' </summary>
	Private Function GetPrice_R2(ByRef RS As ADODB.Recordset, ByRef MyKoteiCode As Integer) As Decimal

		Dim RecValue As Decimal
		RecValue = 0
        If RS.Fields("貸方科目").Value = MyKoteiCode Then
            RecValue = IIf(IsDBNull(RS.Fields("貸方金額の合計").Value), 0, RS.Fields("貸方金額の合計").Value)
        End If

		GetPrice_R2 = RecValue

    End Function

	''' <summary>
	''' Returns the entry's signed movement for KoteiCode. With KoteiCode on the debit side it is
	''' the debit sum × HandleType; on the credit side it is minus the credit sum × HandleType. With
	''' HandleType 1, a 5,000 debit gives 5000 and a 3,000 credit gives -3000; with -1 the signs
	''' flip.
	''' </summary>
	Private Function GetZandaka(ByRef RS As ADODB.Recordset) As Decimal

		Dim MyCalcZandaka As Decimal

		CalcZandaka = 0
        ' An entry whose debit and credit accounts are the same moves nothing, so the result is 0.
        If RS.Fields("借方科目").Value <> RS.Fields("貸方科目").Value Then
            If RS.Fields("借方科目").Value = KoteiCode Then
                CalcZandaka = CalcZandaka + IIf(IsDBNull(RS.Fields("借方金額の合計").Value), 0, RS.Fields("借方金額の合計").Value) * HandleType
            ElseIf RS.Fields("貸方科目").Value = KoteiCode Then
                CalcZandaka = CalcZandaka - IIf(IsDBNull(RS.Fields("貸方金額の合計").Value), 0, RS.Fields("貸方金額の合計").Value) * HandleType
            End If
        End If
        MyCalcZandaka = CalcZandaka
        GetZandaka = MyCalcZandaka

    End Function

    ''' <summary>
    ''' Appends the row of the account whose 固定コード is SyukeiCode. It does not clear RPT_月次貸借対照表, so
    ''' it must run after BildData(Integer, Integer), and its IDs continue after the highest ID already
    ''' in the table. It reads RS_Q, which
    ''' must already be open.
    ''' </summary>
    Private Sub BildDataSonota(ByRef SyukeiCode As Integer)

        Dim RS As ADODB.Recordset
        Dim SQL As System.Text.StringBuilder
        ' Names are kept as strings, so unused levels are empty strings rather than DBNull as in
        ' BildData.
        Dim Data(3) As String
        Dim NameSet(2) As Integer
        Dim RecCount As Short


        Dim Write_RS As ADODB.Recordset
        SQL = New System.Text.StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  RPT_月次貸借対照表")
        Write_RS = New ADODB.Recordset
        Write_RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)


        SQL = New System.Text.StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  M_科目.事業区分,")
        SQL.AppendLine("  M_科目.固定コード,")
        SQL.AppendLine("  M_科目.集計先コード,")
        SQL.AppendLine("  M_科目.表示コード,")
        SQL.AppendLine("  M_科目.種別,")
        SQL.AppendLine("  M_科目.印刷科目名,")
        SQL.AppendLine("  M_科目.使用")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_科目")
        SQL.AppendLine("WHERE")
        ' Selects the account itself by its 固定コード, not the children that point to it.
        SQL.AppendLine("  M_科目.固定コード = " & SyukeiCode)
        SQL.AppendLine("  AND M_科目.事業区分 = " & BusinessType)
        SQL.AppendLine("  AND M_科目.使用 = True")
        SQL.AppendLine("ORDER BY")
        SQL.AppendLine("  M_科目.表示コード")

        RS = New ADODB.Recordset
        RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        Try
            If RS.EOF = True Then
                Exit Sub
            End If
            RS.MoveLast()
            RS.MoveFirst()
            'プログレスバーの設定
            ProgressBar1.Maximum = RS.RecordCount + 1

            RecCount = GetMaxID("RPT_月次貸借対照表", "ID")

            While Not RS.EOF
                ' Uses the same level bookkeeping as BildData, but the counters start from zero
                ' for this walk instead of continuing BildData's numbering.
                Select Case RS.Fields("種別").Value
                    Case 0
                        NameSet(0) = NameSet(0) + 1
                        Data(0) = RS.Fields("印刷科目名").Value.ToString
                        NameSet(1) = 0
                        NameSet(2) = 0
                        Data(1) = ""
                        Data(2) = ""
                        Data(3) = ""
                    Case 1
                        NameSet(1) = NameSet(1) + 1
                        Data(1) = RS.Fields("印刷科目名").Value.ToString
                        NameSet(2) = 0
                        Data(2) = ""
                        Data(3) = ""
                    Case 2
                        NameSet(2) = NameSet(2) + 1
                        Data(2) = RS.Fields("印刷科目名").Value.ToString
                        Data(3) = ""
                    Case 3
                        Data(3) = RS.Fields("印刷科目名").Value.ToString
                End Select

                ' Amounts come from RS_Q as in BildData, with the same level-9 zero-row fallback.
                RS_Q.Filter = "固定コード = " & RS.Fields("固定コード").Value.ToString
                If Not RS_Q.EOF Then
                    Write_RS.AddNew()
                    Write_RS.Fields("ID").Value = RecCount
                    Write_RS.Fields("貸借種別").Value = GetPartCode(RS)
                    Write_RS.Fields("合計科目番号").Value = NameSet(0)
                    Write_RS.Fields("合計科目名").Value = Data(0)
                    Write_RS.Fields("勘定科目番号").Value = NameSet(1)
                    Write_RS.Fields("科目名").Value = Data(1)
                    Write_RS.Fields("補助科目番号").Value = NameSet(2)
                    Select Case RS.Fields("種別").Value
                        Case 2
                            Write_RS.Fields("補助科目名").Value = ""
                            Write_RS.Fields("補々助科目").Value = Data(2)
                        Case 3
                            Write_RS.Fields("補助科目名").Value = ""
                            Write_RS.Fields("補々助科目").Value = Data(3)
                    End Select

                    Write_RS.Fields("前回残高").Value = RS_Q.Fields("式残高").Value
                    Write_RS.Fields("当月借方").Value = RS_Q.Fields("式借方計").Value
                    Write_RS.Fields("当月貸方").Value = RS_Q.Fields("式貸方計").Value
                    Write_RS.Fields("残高").Value = RS_Q.Fields("式当月残").Value
                    Write_RS.Update()
                Else
                    If UserType = 9 Then
                        Write_RS.AddNew()
                        Write_RS.Fields("ID").Value = RecCount
                        Write_RS.Fields("貸借種別").Value = GetPartCode(RS)
                        Write_RS.Fields("合計科目番号").Value = NameSet(0)
                        Write_RS.Fields("合計科目名").Value = Data(0)
                        Write_RS.Fields("勘定科目番号").Value = NameSet(1)
                        Write_RS.Fields("科目名").Value = Data(1)
                        Write_RS.Fields("補助科目番号").Value = NameSet(2)
                        Select Case RS.Fields("種別").Value
                            Case 2
                                Write_RS.Fields("補助科目名").Value = ""
                                Write_RS.Fields("補々助科目").Value = Data(2)
                            Case 3
                                Write_RS.Fields("補助科目名").Value = ""
                                Write_RS.Fields("補々助科目").Value = Data(3)
                        End Select

                        Write_RS.Fields("前回残高").Value = 0
                        Write_RS.Fields("当月借方").Value = 0
                        Write_RS.Fields("当月貸方").Value = 0
                        Write_RS.Fields("残高").Value = 0
                        Write_RS.Update()
                    End If
                End If

                RecCount = RecCount + 1

                RS.MoveNext()
            End While

        Finally
            RS.Close()
            Write_RS.Close()
        End Try

        'プログレスバーの表示・非表示
        lblNowCalcu.Text = ""
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ProgressBar1.Value = 0

    End Sub

    ''' <summary>
    ''' Classifies an account for 貸借種別, and the first matching test wins. Below KAMOKU_FUSAI gives
    ''' 1. From KAMOKU_FUSAI up to KAMOKU_JUNSISAN, or 集計先コード 90200, gives 2. From KAMOKU_JUNSISAN
    ''' below 300000, the KAMOKU_JUNSISAN_GOKEI or KAMOKU_JIKI_KURIKOSI codes, or a 集計先コード of
    ''' KAMOKU_JIKI_KURIKOSI gives 3. Anything else returns 0, the Short default.
    ''' </summary>
    Private Function GetPartCode(ByRef RS As ADODB.Recordset) As Short

        If RS.Fields("固定コード").Value < ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI Then
            GetPartCode = 1
        ElseIf (RS.Fields("固定コード").Value >= ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI And RS.Fields("固定コード").Value < ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_JUNSISAN) Or RS.Fields("集計先コード").Value = 90200 Then
            GetPartCode = 2
        ElseIf (RS.Fields("固定コード").Value >= ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_JUNSISAN And RS.Fields("固定コード").Value < 300000) Or (RS.Fields("固定コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_JUNSISAN_GOKEI) Or (RS.Fields("固定コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_JIKI_KURIKOSI) Or (RS.Fields("集計先コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_JIKI_KURIKOSI) Then
            GetPartCode = 3
        End If

    End Function


    ''' <summary>
    ''' Sets up the form: it tags three print buttons, fills the owner-drawn month combo, and lists
    ''' the two print types whose indexes comPrint_Click branches on.
    ''' </summary>
    Private Sub frmMon_MisyuMeisai_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Me.Text = Me.Text & " - " & GetKeiriName()

        ' Tags 0, 1 and 2 give Index 0, so these buttons print MISYU_PRINT, MIBARAI_PRINT and
        ' AZUKARI_PRINT with Mode 0.
        comPrintMisyu.Tag = 0
        comPrintMibarai.Tag = 1
        comPrintAzukari.Tag = 2


        lblNowCalcu.Visible = False
        ProgressBar1.Visible = False

        cmbMonth.TabStop = False
        cmbMonth.DropDownStyle = ComboBoxStyle.DropDownList
        cmbMonth.DrawMode = DrawMode.OwnerDrawFixed
        ' cmbMonth_DrawItem hands drawing to ClassComboMonth, and CheckMonth reads the chosen
        ' value back through the same class.
        Call ClassComboMonth.SetCmbMonth(cmbMonth)
        If cmbMonth.Items.Count > 0 Then
            ' The drop-down is tall enough to show every month without scrolling, and the first
            ' month starts selected.
            cmbMonth.MaxDropDownItems = cmbMonth.Items.Count
            cmbMonth.SelectedIndex = 0
        End If

		TargetForm = Me : TargetForm = Nothing

        cmbPrintType.Items.Clear()
        ' Index 0 selects the 明細表 path and index 1 the その他内訳表 path in comPrint_Click.
        cmbPrintType.Items.Add(New ModuleComboBox.ComboItem("明細表", 0, ""))
        cmbPrintType.Items.Add(New ModuleComboBox.ComboItem("その他の内訳表", 1, ""))
        cmbPrintType.SelectedIndex = 0
        ProgressBar1.Visible = False

    End Sub

    ''' <summary>
    ''' Keeps only digits, backspace (8) and period (46). Enter (13) sends a Tab to move focus and
    ''' is then swallowed. Every rejected key is replaced by Chr(0) and marked Handled.
    ''' </summary>
    Private Sub txtMonth_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            SendKeys.Send("{Tab}")
            KeyAscii = 0
        End If
        If Not (48 <= KeyAscii And KeyAscii <= 57 Or KeyAscii = 8 Or KeyAscii = 46) Then
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)

        If KeyAscii = 0 Then

            eventArgs.Handled = True

        End If

    End Sub

    ''' <summary>
    ''' Applies the same key filter as txtMonth_KeyPress.
    ''' </summary>
    Private Sub txtYear_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            SendKeys.Send("{Tab}")
            KeyAscii = 0
        End If
        If Not (48 <= KeyAscii And KeyAscii <= 57 Or KeyAscii = 8 Or KeyAscii = 46) Then
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)

        If KeyAscii = 0 Then

            eventArgs.Handled = True

        End If

    End Sub

    ''' <summary>
    ''' RS_Q stays open between clicks, so it is closed here when the form goes away.
    ''' </summary>
    Private Sub frmMon_MisyuMeisai_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        Call CloseRS_Q()
    End Sub

    ''' <summary>
    ''' Does nothing when RS_Q is Nothing or already closed, so it can run before every reopen and
    ''' again when the form closes.
    ''' </summary>
    Private Sub CloseRS_Q()
        If RS_Q IsNot Nothing AndAlso RS_Q.State <> ObjectStateEnum.adStateClosed Then RS_Q.Close()
    End Sub

    ''' <summary>
    ''' Returns the year-month selected in cmbMonth as ClassComboMonth reports it; callers split it
    ''' as year * 100 + month.
    ''' </summary>
    Private Function CheckMonth() As Integer

        Dim tempMonth As Integer
        tempMonth = ClassComboMonth.GetComboYearMonth(cmbMonth)

        CheckMonth = tempMonth

    End Function

    ''' <summary>
    ''' The combo is owner-drawn, so each item is painted by ClassComboMonth.ComboDrawItem.
    ''' </summary>
    Private Sub cmbMonth_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles cmbMonth.DrawItem
        Dim cmb As ComboBox = CType(sender, ComboBox)
        Call ClassComboMonth.ComboDrawItem(cmb, e)
    End Sub
End Class
