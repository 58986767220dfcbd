' Searches ledger entries whose description matches typed text within a voucher date range, then
' prints them through an Excel template report shown in a preview dialog. The print button first
' runs InputCheck, then builds an SQL query, opens a forward-only recordset and hands it to
' XLSPrint. XLSPrint fills detail rows and calls NextPage each time it needs a fresh page with
' headers and footer. On load the date pickers are set to and clamped within April 1 of the fiscal
' year through the end of the operating month. FormLoadNow tells the option handler not to move
' focus while the form is loading.
Option Strict Off
Option Explicit On

Imports ADODB

Partial Friend Class frmMon_OutLine
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' True only while the Load handler runs, so option changes made during setup do not steal
	''' focus.
	''' </summary>
	Dim FormLoadNow As Boolean
	Dim ASCII_ENTER As Integer = 13
	Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
		Me.Close()
	End Sub
	
	Private Sub comOutLineSearch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comOutLineSearch.Click
		' The target textbox is registered before the dialog opens modally.
		frmIpt_OutLine_Dic.SetTargetIndex(Me, txtOutLine, 0, "", "")
		frmIpt_OutLine_Dic.ShowDialog(Me)
	End Sub
	
	Private Function NextPage(ByVal Page As Integer) As AdvanceSoftware.VBReport7.ErrorNo
		
		Dim strTemp As String
		
		strTemp = ""
		
		' Begins a page from the "摘要明細" template sheet and fills the header cells: title,
		' facility, accounting section, and the search date range plus text.
		XlsReport.Page.Start("摘要明細", "1")
		
		XlsReport.Cell("**タイトル").Value = "摘　要　明　細"
		XlsReport.Cell("**施設名").Value = GetShisetuName()
		XlsReport.Cell("**経理区分名").Value = GetKeiriName()
		XlsReport.Cell("**検索").Value = dtpDenpStart.Text & " ～ " & dtpDenpEnd.Text & "  " & txtOutLine.Text
		
        ' Footer codes print the page number out of the total page count, plus the current date,
        ' in a 9-point font.
        XlsReport.Page.Attr.Footer("", "&""ＭＳ ゴシック""&09&P / &N", "&""ＭＳ ゴシック""&09&D")
		
		' Callers treat any nonzero error number as failure and abort printing.
		Return XlsReport.ErrorNo
		
	End Function
	
	''' <summary>
	''' Reads the recordset once from start to end, writing two sheet rows per entry and a closing
	''' total row, then shows the finished document in a maximized preview.
	''' </summary>
	Private Sub XLSPrint(ByVal RS As Recordset)
		
		Dim wkDenpyouNoPre As Integer
		Dim wkDenpyouNo As Integer
		Dim FirstPage As Integer
        Dim wkKariZei As Integer
        Dim wkKashiZei As Integer

		Dim nowDate As Date
		Dim printLine As Integer
		Dim printTotal As Decimal
		Dim detailKensu As Boolean
		
		FirstPage = 1
		
		' Holds the voucher number last printed, so repeated numbers can be left blank.
		wkDenpyouNoPre = -1
		
        wkKariZei = 0
        wkKashiZei = 0

        printTotal = 0
		detailKensu = False
		
		XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport
		
		XlsReport.FileName = My.Application.Info.DirectoryPath & "\\P_XLT\仕訳伝票.XLT"
		
		_viewerControl = New PPLib.frmPreview
		_viewerControl.WindowState = System.Windows.Forms.FormWindowState.Maximized
		_viewerControl.ViewerControl1.Clear()
		XlsReport.Report.Start()
		
		XlsReport.Report.File()
		
		' On a header failure the error message is shown and printing stops before the preview.
		If NextPage(FirstPage) <> 0 Then
			MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
			Exit Sub
		End If
		
		printLine = 0
		While RS.EOF = False
			
			detailKensu = True
			
			' printLine advances by 2 and the page breaks once it passes 69. Offsets 0 to 68 hold
			' 35 entries per page; after the 35th entry printLine is 70, which starts the next
			' page.
			If printLine > 69 Then
				FirstPage = FirstPage + 1
				printLine = 0
				XlsReport.Page.End()
				If NextPage(FirstPage) <> 0 Then
					MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
					Exit Sub
				End If
			End If

			wkDenpyouNo = RS.Fields("伝票番号").Value
			' The first row of every page always shows the voucher number and date, even when it
			' continues the previous page's voucher.
			If printLine = 0 Then 
				wkDenpyouNoPre = wkDenpyouNo
				XlsReport.Cell("**伝票番号", 0, PrintLine).Value = wkDenpyouNo.ToString.PadLeft(5)
				' A date value that cannot be read as a Date leaves the date cell empty instead of
				' stopping the report.
				Try
					nowDate = RS.Fields("伝票日付").Value
                    XlsReport.Cell("**伝票日付", 0, PrintLine).Value = nowDate.Month.ToString.PadLeft(2) & "月" & nowDate.Day.ToString.PadLeft(2) & "日"
                Catch
                    XlsReport.Cell("**伝票日付", 0, PrintLine).Value = ""
                End Try
            Else
                If wkDenpyouNo <> wkDenpyouNoPre Then
                    wkDenpyouNoPre = wkDenpyouNo
                    XlsReport.Cell("**伝票番号", 0, PrintLine).Value = wkDenpyouNo.ToString.PadLeft(5)
                    Try
                        nowDate = RS.Fields("伝票日付").Value
                        XlsReport.Cell("**伝票日付", 0, PrintLine).Value = nowDate.Month.ToString.PadLeft(2) & "月" & nowDate.Day.ToString.PadLeft(2) & "日"
                    Catch
                        XlsReport.Cell("**伝票日付", 0, PrintLine).Value = ""
                    End Try
                    wkDenpyouNoPre = wkDenpyouNo
                Else
                    ' A row that continues the same voucher gets a blank number, five spaces wide.
                    XlsReport.Cell("**伝票番号", 0, PrintLine).Value = "".ToString.PadLeft(5)
                End If
            End If

            XlsReport.Cell("**摘要", 0, printLine).Value = IIf(IsDBNull(RS.Fields("摘要").Value), "", RS.Fields("摘要").Value)
            XlsReport.Cell("**借方科目コード", 0, printLine).Value = RS.Fields("借方科目コード").Value.ToString.PadLeft(4)
            XlsReport.Cell("**借方科目名", 0, printLine).Value = RS.Fields("借方科目名").Value
            ' Tax columns are filled only when SelesTax is on. A null or zero code leaves the cell
            ' untouched; code 5, for example, prints as "[  5]".
            If SelesTax = True Then
                wkKariZei = IIf(IsDBNull(RS.Fields("借方税区分").Value), 0, RS.Fields("借方税区分").Value)
                wkKashiZei = IIf(IsDBNull(RS.Fields("貸方税区分").Value), 0, RS.Fields("貸方税区分").Value)
                If wkKariZei > 0 Then XlsReport.Cell("**借方税区分", 0, printLine).Value = "[" & wkKariZei.ToString.PadLeft(3) & "]"
                If wkKashiZei > 0 Then XlsReport.Cell("**貸方税区分", 0, printLine).Value = "[" & wkKashiZei.ToString.PadLeft(3) & "]"
            End If
            XlsReport.Cell("**貸方科目コード", 0, printLine).Value = RS.Fields("貸方科目コード").Value.ToString.PadLeft(4)
            XlsReport.Cell("**貸方科目名", 0, printLine).Value = RS.Fields("貸方科目名").Value
            ' The amount is the grouped credit sum, shown with thousands separators.
            XlsReport.Cell("**金額", 0, printLine).Value = Format(RS.Fields("貸方金額の合計").Value, "#,##0")

            printTotal = printTotal + Format(RS.Fields("貸方金額の合計").Value, "#,##0")
			printLine = printLine + 2
			RS.MoveNext()
			
		End While
		
		' The total row is written only if at least one entry was printed. If the last entry
		' filled the page, the total goes onto a new page.
		If detailKensu = True Then
			If printLine > 69 Then
				FirstPage = FirstPage + 1
				printLine = 0
				XlsReport.Page.End()
				If NextPage(FirstPage) <> 0 Then
					MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
					Exit Sub
				End If
			End If
			XlsReport.Cell("**貸方科目名", 0, printLine).Value = "合計"
			XlsReport.Cell("**金額", 0, printLine).Value = printTotal
		End If
		
		XlsReport.Page.End()
		XlsReport.Report.End()
		
		_viewerControl.TotalPage = XlsReport.Page.TotalCount
		_viewerControl.ViewerControl1.Document = XlsReport.Document
		_viewerControl.ShowDialog(Me)
		
    End Sub
	
	Private Sub comPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comPrint.Click
		
		Dim oraDynaset As Recordset
		Dim wkStr As System.Text.StringBuilder

		Dim StartDate As Date
		Dim EndDate As Date
		
		' The picker values are read as dates for the SQL range and are used after validation.
		StartDate = DateTime.Parse(CStr(dtpDenpStart.Value))
		EndDate = DateTime.Parse(CStr(dtpDenpEnd.Value))
		
		'UPGRADE_WARNING: オブジェクト MousePointer の既定プロパティを設定できませんでした。"3F09455E-02E0-48C0-87F8-3A90E5AAF9FA のクリックをご覧ください。
		System.Windows.Forms.Cursor.Current = MousePoint_1
		' Validation failure returns before the query is built.
		If InputCheck() = False Then
			Exit Sub
		End If
        Try


            wkStr = New System.Text.StringBuilder
            wkStr.AppendLine("	SELECT")
            wkStr.AppendLine("	    M_元帳.事業区分,")
            wkStr.AppendLine("		M_元帳.伝票番号,")
            wkStr.AppendLine("		M_元帳.借方科目,")
            wkStr.AppendLine("		M_科目.固定コード AS 借方固定コード,")
            wkStr.AppendLine("		M_科目.科目コード AS 借方科目コード,")
            wkStr.AppendLine("		M_科目.科目名 AS 借方科目名,")
            wkStr.AppendLine("		M_元帳.借方税区分,")
            wkStr.AppendLine("		M_科目_1.固定コード AS 貸方固定コード,")
            wkStr.AppendLine("		M_科目_1.科目コード AS 貸方科目コード,")
            wkStr.AppendLine("		M_科目_1.科目名 AS 貸方科目名,")
            wkStr.AppendLine("		M_元帳.貸方税区分,")
            wkStr.AppendLine("		M_科目.集計先コード,")
            wkStr.AppendLine("		M_科目.印刷科目名,")
            wkStr.AppendLine("		M_科目_1.印刷科目名,")
            wkStr.AppendLine("		M_元帳.貸方科目,")
            wkStr.AppendLine("		M_科目_1.集計先コード,")
            wkStr.AppendLine("		Sum(M_元帳.借方金額) AS 借方金額の合計,")
            wkStr.AppendLine("		Sum(M_元帳.貸方金額) AS 貸方金額の合計,")
            wkStr.AppendLine("		M_元帳.伝票日付,")
            wkStr.AppendLine("		Format$([伝票日付],'yyyymm') AS 式伝票日付,")
            wkStr.AppendLine("		M_元帳.摘要,")
            wkStr.AppendLine("		M_元帳.振込済み")
            wkStr.AppendLine("	FROM (M_元帳 INNER JOIN M_科目 ON")
            ' The ledger is joined twice to the account master, once for the debit account and
            ' once for the credit account. Each join matches on the fixed code and the business
            ' type.
            wkStr.AppendLine("		(M_元帳.借方科目 = M_科目.固定コード) AND (M_元帳.事業区分 = M_科目.事業区分))")
            wkStr.AppendLine("		 INNER JOIN M_科目 AS M_科目_1 ON")
            wkStr.AppendLine("		 (M_元帳.貸方科目 = M_科目_1.固定コード) AND (M_元帳.事業区分 = M_科目_1.事業区分)")
            wkStr.AppendLine("	WHERE")
            wkStr.AppendLine("		M_元帳.事業区分 = " & BusinessType)
            ' The dates are embedded between # signs as date literals for an inclusive range.
            wkStr.AppendLine("     And (M_元帳.伝票日付 Between #" & StartDate & "# AND #" & EndDate & "#)")
            ' For a partial match, the description must contain either the narrow or the wide form
            ' of the trimmed input. Single quotes are doubled so they stay inside the string
            ' literal. If neither option is checked, no description filter is added.
            If optLikeType(0).Checked = True Then
                wkStr.AppendLine("		AND (M_元帳.摘要 LIKE '%" & StrConv(Trim(txtOutLine.Text), VbStrConv.Narrow).Replace("'", "''") & "%' OR M_元帳.摘要 LIKE '%" & StrConv(Trim(txtOutLine.Text), VbStrConv.Wide).Replace("'", "''") & "%')")
            ElseIf optLikeType(1).Checked = True Then
                ' For an exact match, the description must equal the narrow or the wide form of
                ' the trimmed input.
                wkStr.AppendLine("		AND (M_元帳.摘要 = '" & StrConv(Trim(txtOutLine.Text), VbStrConv.Narrow).Replace("'", "''") & "' OR M_元帳.摘要 = '" & StrConv(Trim(txtOutLine.Text), VbStrConv.Wide).Replace("'", "''") & "')")
            End If
            ' Every non-aggregated column is grouped, so the debit and credit amounts are summed
            ' per distinct row of all the other fields.
            wkStr.AppendLine("	GROUP BY M_元帳.事業区分,")
            wkStr.AppendLine("		M_元帳.伝票番号,")
            wkStr.AppendLine("		M_元帳.借方科目,")
            wkStr.AppendLine("		M_科目.固定コード,")
            wkStr.AppendLine("		M_科目.科目コード,")
            wkStr.AppendLine("		M_科目.科目名,")
            wkStr.AppendLine("		M_元帳.借方税区分,")
            wkStr.AppendLine("		M_科目_1.固定コード,")
            wkStr.AppendLine("		M_科目_1.科目コード,")
            wkStr.AppendLine("		M_科目_1.科目名,")
            wkStr.AppendLine("		M_元帳.貸方税区分,")
            wkStr.AppendLine("		M_科目.集計先コード,")
            wkStr.AppendLine("		M_科目.印刷科目名,")
            wkStr.AppendLine("		M_科目_1.印刷科目名,")
            wkStr.AppendLine("		M_元帳.貸方科目,")
            wkStr.AppendLine("		M_科目_1.集計先コード,")
            wkStr.AppendLine("		M_元帳.伝票日付,")
            wkStr.AppendLine("		Format$([伝票日付],'yyyymm'),")
            wkStr.AppendLine("		M_元帳.摘要,")
            wkStr.AppendLine("		M_元帳.振込済み")

            oraDynaset = New ADODB.Recordset
            ' The cursor is forward-only and read-only, which matches XLSPrint's single pass with
            ' MoveNext.
            oraDynaset.Open(wkStr.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

            ' The recordset is passed to XLSPrint only when it has rows. Otherwise the not-found
            ' message is shown.
            If oraDynaset.EOF = False Then
                Call XLSPrint(oraDynaset)
                ' Exit Sub still runs the Finally block, so the recordset is closed and the cursor
                ' restored after the preview dialog returns.
                Exit Sub
            End If

            MessageBox.Show(Me, "摘要が見つかりませんでした。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            If Not oraDynaset Is Nothing AndAlso (oraDynaset.State And ObjectStateEnum.adStateOpen) <> 0 Then
                oraDynaset.Close()
            End If
            'UPGRADE_WARNING: オブジェクト MousePointer の既定プロパティを設定できませんでした。"3F09455E-02E0-48C0-87F8-3A90E5AAF9FA のクリックをご覧ください。
            System.Windows.Forms.Cursor.Current = MousePoint_0
        End Try

	End Sub
	
	
	''' <summary>
	''' Returns False and focuses the offending control if the description is blank, or if the start
	''' date is later than the end date. An equal start and end date passes.
	''' </summary>
	Private Function InputCheck() As Boolean
		
		InputCheck = True
		
		If txtOutLine.Text.Trim = "" Then
            MessageBox.Show(Me, "摘要を入力してください。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtOutLine.Focus()
            InputCheck = False
        ElseIf DateTime.Parse(CStr(dtpDenpStart.Value)) > DateTime.Parse(CStr(dtpDenpEnd.Value)) Then
            MessageBox.Show(Me, "伝票日付は開始年月日 < 終了年月日で入力してください。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            dtpDenpStart.Focus()
            InputCheck = False
        End If
		
	End Function
	
	Private Sub frmMon_OutLine_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		
		FormLoadNow = True
		
		Me.Text = Me.Text & " - " & GetKeiriName()
		
		
		txtOutLine.Text = ""
		optLikeType(0).Checked = True
		
		' The start date is April 1 of the fiscal year from GetNendo. The end date is the last day
		' of the operating month.
		dtpDenpStart.Value = DateTime.Parse(GetNendo(OperateYear, OperateMonth) & "/4/1")
		dtpDenpEnd.Value = DateTime.Parse(EndMonthDay(OperateYear.ToString & "/" & OperateMonth.ToString))
		
		' Both pickers are limited to the same range, so no date outside the fiscal year up to the
		' operating month can be chosen.
		dtpDenpStart.MinDate = dtpDenpStart.Value
		dtpDenpStart.MaxDate = dtpDenpEnd.Value
		dtpDenpEnd.MinDate = dtpDenpStart.Value
		dtpDenpEnd.MaxDate = dtpDenpEnd.Value
		TargetForm = Me
		
		TargetForm = Nothing
		
		FormLoadNow = False
		
	End Sub
	
	Enum nendoType
		Jun = 1
		Mar = 3
		Apr = 4
		Dec = 12
	End Enum
	
	''' <summary>
	''' Months from nendoType.Jun (1) through Mar (3) belong to the fiscal year that began the
	''' previous April. For example, year Y with month 2 gives Y-1, while month 4 or later gives Y.
	''' </summary>
	Private Function GetNendo(ByVal oprtY As Integer, ByVal oprtM As Integer) As Integer
		If (oprtM >= nendoType.Jun) And (oprtM <= nendoType.Mar) Then
			GetNendo = oprtY - 1
		Else
			GetNendo = oprtY
		End If
	End Function
	
	Private Sub optOutLineType_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optOutLineType.CheckedChanged
		' The handler runs for both the checked and the unchecked button, so only the newly
		' checked one is acted on.
		If eventSender.Checked Then
			Select Case optOutLineType.GetIndex(eventSender)
				' Index 0 enables the text input and the search button. Index 1 disables both and
				' greys the text box.
				Case 0
					txtOutLine.Enabled = True
					txtOutLine.BackColor = System.Drawing.SystemColors.Window
					comOutLineSearch.Enabled = True
				Case 1
					txtOutLine.Enabled = False
					txtOutLine.BackColor = System.Drawing.SystemColors.Control
					comOutLineSearch.Enabled = False
			End Select
			If FormLoadNow = False Then
				If txtOutLine.Enabled = True Then
					txtOutLine.Focus()
				End If
			End If
		End If
	End Sub
	
	''' <summary>
	''' Enter is turned into a Tab keystroke, moving to the next control. Other keys go through
	''' ClassStrings.InputMaxLength, and a returned 0 suppresses the character.
	''' </summary>
	Private Sub txtOutLine_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtOutLine.KeyPress
		Dim KeyAscii As Short = Asc(e.KeyChar)
		Dim textboxFrom As System.Windows.Forms.TextBox = sender
		
		If KeyAscii = ASCII_ENTER Then
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		Else
			KeyAscii = ClassStrings.InputMaxLength(textboxFrom, KeyAscii)
		End If
		
		e.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			e.Handled = True
		End If
		
	End Sub
	
    ''' <summary>
    ''' Enter is turned into Tab, and the Enter character itself is swallowed by marking the event
    ''' handled.
    ''' </summary>
    Private Sub dtpDenpStart_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpDenpStart.KeyPress

        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = ASCII_ENTER Then
            System.Windows.Forms.SendKeys.Send("{Tab}")

            KeyAscii = 0
        End If

        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same Enter-to-Tab handling as the start date picker.
    ''' </summary>
    Private Sub dtpDenpEnd_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpDenpEnd.KeyPress
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = ASCII_ENTER Then
            System.Windows.Forms.SendKeys.Send("{Tab}")

            KeyAscii = 0
        End If

        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Focus is set on Shown rather than Load, since a control can only take focus once the form is
    ''' visible.
    ''' </summary>
    Private Sub frmMon_OutLine_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        txtOutLine.Focus()
    End Sub
End Class
