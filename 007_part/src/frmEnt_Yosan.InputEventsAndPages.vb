' Backs the budget entry form's input handling and report page setup. When a grid row is selected,
' its amounts, memo and internal-transaction split are copied into the edit boxes: from the M_予算
' table for normal rows, or from the grid cells for other rows. The key handlers in those boxes
' then commit, cancel or search. Switching to previous-budget editing rebuilds the grid while
' GridViewing is set, so the selection handler ignores the grid's intermediate states.
' YosanInputMode picks thousand-yen or whole-yen display for both the boxes and the report headers
' that NextPage1 and NextPage2 fill on each new page.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Text
Imports AdvanceSoftware.VBReport7
Imports System.Windows.Forms

Partial Friend Class frmEnt_Yosan
	Inherits System.Windows.Forms.Form

	'------------------------------------------------------------
	'//  予算登録
	'------------------------------------------------------------

	Private Const MAX_NUMBER As Integer = 14

	'//  表示中の予算設定回数

	Private Sub MSFlexGrid1_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdYosan.SelectionChanged
        ' Loads the selected row into the edit boxes. The current budget uses column 5 and the
        ' previous budget uses column 4. Columns 8 to 10 hold the internal amounts for tax kubun
        ' 99, 98 and 97, and column 11 holds the row's tax kubun.
        With grdYosan

            If .CurrentCell Is Nothing Then Exit Sub

            ' GridViewing is raised while the grid is being rebuilt, so half-filled rows are not
            ' copied into the boxes.
            If GridViewing Then Exit Sub

            ' The current-budget view reads the setting count one past SetUpCount, while the
            ' previous-budget view reads SetUpCount itself.
            Dim SetCnt As Integer

            If optEditZenYosan.Checked = False Then
                SetCnt = SetUpCount + 1
            Else
                SetCnt = SetUpCount
            End If


            .FirstDisplayedScrollingColumnIndex = 0

            ' Pins the current cell to the amount column of the active view. When the reassignment
            ' runs this handler again, the column already matches, so no further reassignment
            ' happens.
            If optEditZenYosan.Checked = False Then
                If .CurrentCell.ColumnIndex <> 5 Then
                    .CurrentCell = .Item(5, .CurrentCell.RowIndex)
                End If
            Else
                If .CurrentCell.ColumnIndex <> 4 Then
                    .CurrentCell = .Item(4, .CurrentCell.RowIndex)
                End If
            End If


            ' Takes the database path only when the flag in column 3 is false and the fixed code
            ' in column 1 is numeric. That numeric code is spliced directly into the WHERE clause
            ' below.
            If Not CBool(.Item(3, .CurrentCell.RowIndex).Value) And IsNumeric(.Item(1, .CurrentCell.RowIndex).Value) = True Then
                '//  通常

                If CInt(.Item(2, .CurrentCell.RowIndex).Value) > 0 Then
                    lblCodeView.Text = .Item(2, .CurrentCell.RowIndex).Value
                Else
                    lblCodeView.Text = ""
                End If

                lblKamokuName.Text = Trim(.Item(0, .CurrentCell.RowIndex).Value)
                lblKoteiCode.Text = Trim(.Item(1, .CurrentCell.RowIndex).Value)

                lblTaxKubun.Text = Trim(.Item(11, .CurrentCell.RowIndex).Value)

                Dim Naibu99 As Decimal
                Dim Naibu98 As Decimal
                Dim Naibu97 As Decimal
                Dim Naibu91 As Decimal
                Dim ManualNaibu As Integer
                Dim SQL As StringBuilder
                Dim Rs As ADODB.Recordset

                ' All four amounts and the manual flag stay zero when no M_予算 row matches, so the
                ' boxes then show 0.
                Naibu99 = 0
                Naibu98 = 0
                Naibu97 = 0
                Naibu91 = 0
                ManualNaibu = 0

                SQL = New StringBuilder
                SQL.AppendLine("SELECT")
                SQL.AppendLine("  M_予算.内部取引_99,")
                SQL.AppendLine("  M_予算.内部取引_98,")
                SQL.AppendLine("  M_予算.内部取引_97,")
                SQL.AppendLine("  M_予算.内部取引_91,")
                SQL.AppendLine("  M_予算.手動内部取引")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  M_予算")
                SQL.AppendLine("WHERE")
                SQL.AppendLine(" 事業区分 = " & BusinessType.ToString)
                SQL.AppendLine(" AND M_予算.固定コード = " & lblKoteiCode.Text)
                SQL.AppendLine(" AND M_予算.設定回数 = " & SetCnt.ToString)

                Rs = New ADODB.Recordset
                ' The recordset is closed in Finally, so it is released even if reading a field
                ' throws.
                Rs.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

                Try
                    If Rs.EOF = False Then
                        Naibu99 = If(IsDBNull(Rs.Fields("内部取引_99").Value), 0D, CDec(Rs.Fields("内部取引_99").Value))
                        Naibu98 = If(IsDBNull(Rs.Fields("内部取引_98").Value), 0D, CDec(Rs.Fields("内部取引_98").Value))
                        Naibu97 = If(IsDBNull(Rs.Fields("内部取引_97").Value), 0D, CDec(Rs.Fields("内部取引_97").Value))
                        Naibu91 = If(IsDBNull(Rs.Fields("内部取引_91").Value), 0D, CDec(Rs.Fields("内部取引_91").Value))
                        ' A value of 1 in 手動内部取引 means the internal split was entered by hand,
                        ' which drives CheckBoxNaibu below.
                        ManualNaibu = If(IsDBNull(Rs.Fields("手動内部取引").Value), 0, CInt(Rs.Fields("手動内部取引").Value))
                    End If
                Finally
                    Rs.Close()
                End Try

                If optEditZenYosan.Checked = False Then

                    If YosanInputMode = 0 Then
                        ' In thousand-yen mode the yen value is scaled down and rounded by the
                        ' format. For example, 1,234,567 yen becomes 1234.567 and displays as
                        ' "1,235".
                        txtYosan.Text = (CDec(.Item(5, .CurrentCell.RowIndex).Value) * 0.001).ToString("#,##0")
                        txtMemo.Text = .Item(7, .CurrentCell.RowIndex).Value
                        If Naibu99 <> 0 Then
                            txtTax99.Text = (Naibu99 / 1000).ToString("#,##0")
                        Else
                            txtTax99.Text = 0
                        End If
                        If Naibu98 <> 0 Then
                            txtTax98.Text = (Naibu98 / 1000).ToString("#,##0")
                        Else
                            txtTax98.Text = 0
                        End If
                        If Naibu97 <> 0 Then
                            txtTax97.Text = (Naibu97 / 1000).ToString("#,##0")
                        Else
                            txtTax97.Text = 0
                        End If
                    Else
                        txtYosan.Text = CDec(.Item(5, .CurrentCell.RowIndex).Value).ToString("#,##0")
                        txtMemo.Text = .Item(7, .CurrentCell.RowIndex).Value
                        If Naibu99 <> 0 Then
                            txtTax99.Text = Naibu99.ToString("#,##0")
                        Else
                            txtTax99.Text = 0
                        End If
                        If Naibu98 <> 0 Then
                            txtTax98.Text = Naibu98.ToString("#,##0")
                        Else
                            txtTax98.Text = 0
                        End If
                        If Naibu97 <> 0 Then
                            txtTax97.Text = Naibu97.ToString("#,##0")
                        Else
                            txtTax97.Text = 0
                        End If
                    End If

                Else
                    ' In the previous-budget view, zero amounts are formatted as "0" rather than
                    ' set directly, and the memo is only filled further down.
                    If YosanInputMode = 0 Then
                        txtYosan.Text = (CDec(.Item(4, .CurrentCell.RowIndex).Value) * 0.001).ToString("#,##0")
                        txtTax99.Text = CDec(Naibu99 * 0.001).ToString("#,##0")
                        txtTax98.Text = CDec(Naibu98 * 0.001).ToString("#,##0")
                        txtTax97.Text = CDec(Naibu97 * 0.001).ToString("#,##0")
                    Else
                        txtYosan.Text = CDec(.Item(4, .CurrentCell.RowIndex).Value).ToString("#,##0")
                        txtTax99.Text = Naibu99.ToString("#,##0")
                        txtTax98.Text = Naibu98.ToString("#,##0")
                        txtTax97.Text = Naibu97.ToString("#,##0")

                    End If
                End If
                ' Overwrites the memo for both views. ToString turns a null cell into an empty
                ' string.
                txtMemo.Text = .Item(7, .CurrentCell.RowIndex).Value.ToString

                If ManualNaibu = 1 Then
                    CheckBoxNaibu.Checked = True
                Else
                    CheckBoxNaibu.Checked = False
                End If
                ' EditMode(True) is called only on this path. Rows outside the M_予算 lookup leave
                ' edit mode off.
                EditMode(True)

            Else

                ' These rows are shown straight from the grid text. Empty cells give empty boxes
                ' instead of 0, and nothing is read from the database.
                If CInt(.Item(2, .CurrentCell.RowIndex).Value) > 0 Then
                    lblCodeView.Text = .Item(2, .CurrentCell.RowIndex).Value
                Else
                    lblCodeView.Text = ""
                End If

                lblKamokuName.Text = Trim(.Item(0, .CurrentCell.RowIndex).Value)
                lblKoteiCode.Text = Trim(.Item(1, .CurrentCell.RowIndex).Value)


                If optEditZenYosan.Checked = False Then
                    '//  通常

                    If .Item(5, .CurrentCell.RowIndex).Value <> "" Then
                        If YosanInputMode = 0 Then
                            txtYosan.Text = (CDec(.Item(5, .CurrentCell.RowIndex).Value) * 0.001).ToString("#,##0")
                        Else
                            txtYosan.Text = CDec(.Item(5, .CurrentCell.RowIndex).Value).ToString("#,##0")
                        End If
                    Else
                        txtYosan.Text = ""
                    End If
                Else
                    '//  前期
                    If .Item(4, .CurrentCell.RowIndex).Value <> "" Then
                        If YosanInputMode = 0 Then
                            txtYosan.Text = (CDec(.Item(4, .CurrentCell.RowIndex).Value) * 0.001).ToString("#,##0")
                        Else
                            txtYosan.Text = CDec(.Item(4, .CurrentCell.RowIndex).Value).ToString("#,##0")
                        End If
                    Else
                        txtYosan.Text = ""
                    End If
                End If


                txtMemo.Text = .Item(7, .CurrentCell.RowIndex).Value

                If .Item(8, .CurrentCell.RowIndex).Value <> "" Then
                    If YosanInputMode = 0 Then
                        ' The cell text is multiplied by 0.001 through late binding under Option
                        ' Strict Off, then rounded by the format.
                        txtTax99.Text = CDec(.Item(8, .CurrentCell.RowIndex).Value * 0.001).ToString("#,##0")
                    Else
                        txtTax99.Text = CDec(.Item(8, .CurrentCell.RowIndex).Value).ToString("#,##0")
                    End If
                Else
                    txtTax99.Text = ""
                End If
                If .Item(9, .CurrentCell.RowIndex).Value <> "" Then
                    If YosanInputMode = 0 Then
                        txtTax98.Text = CDec(.Item(9, .CurrentCell.RowIndex).Value * 0.001).ToString("#,##0")
                    Else
                        txtTax98.Text = CDec(.Item(9, .CurrentCell.RowIndex).Value).ToString("#,##0")
                    End If
                Else
                    txtTax98.Text = ""
                End If
                If .Item(10, .CurrentCell.RowIndex).Value <> "" Then
                    If YosanInputMode = 0 Then
                        txtTax97.Text = CDec(.Item(10, .CurrentCell.RowIndex).Value * 0.001).ToString("#,##0")
                    Else
                        txtTax97.Text = CDec(.Item(10, .CurrentCell.RowIndex).Value).ToString("#,##0")
                    End If
                Else
                    txtTax97.Text = ""
                End If

                ' Reads the manual flag from column 14 instead of from the database.
                If .Item(MAX_NUMBER, .CurrentCell.RowIndex).Value = 1 Then
                    CheckBoxNaibu.Checked = True
                Else
                    CheckBoxNaibu.Checked = False
                End If
                EditMode(False)
            End If
            lblKoteiCode.Text = Trim(.Item(1, .CurrentCell.RowIndex).Value)

        End With

    End Sub

	Private Sub optEditZenYosan_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optEditZenYosan.CheckedChanged
		' The rebuild runs only on the transition to checked. The clearing and re-enabling after
		' End If run on both transitions, and when unchecking they use the current SetUpCount.
		If eventSender.Checked Then

			SetUpCount = 0

            grdYosan.SuspendLayout()
            Try
                ' Suppresses the selection handler while titles, captions, subjects and prices are
                ' rebuilt in order.
                GridViewing = True
                SetTitle(SetUpCount, GetMaxCount() - 1)

                SetGridCaption()
                BildKamoku()

                Add_Price()
                ' Cleared before the cell at column 4, row 4 is selected, so any selection change
                ' from that call is not ignored.
                GridViewing = False

                grdYosan.Item(4, 4).Selected = True
            Finally
                grdYosan.Refresh()
                grdYosan.ResumeLayout()

            End Try

		End If

		ClearText()

		EditMode(False)

		optEditZenYosan.Enabled = True
		' Called after SetUpCount is reset on the checked path, so it receives 0 there.
		SetBeforeYosan(SetUpCount)

		_comPreviousNext_1.Enabled = True
		comCopy.Enabled = True
		comInitialize.Enabled = True

		grdYosan.Enabled = True
		grdYosan.Focus()

	End Sub

	Private Sub txtMemo_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMemo.Enter
		'20050715
        With grdYosan
            ' InStr returns 0 when ")" is absent. Editing opens only when column 6 has no ")" and
            ' is numeric. The grid is then disabled so the row cannot change while its values are
            ' being edited.
            If InStr(Trim(.Item(6, .CurrentCell.RowIndex).Value), ")") < 1 And IsNumeric(.Item(6, .CurrentCell.RowIndex).Value) = True Then

                With txtMemo
                    .SelectionStart = 0
                    .SelectionLength = Len(.Text)
                End With
                EditMode(True)
                grdYosan.Enabled = False
            End If
        End With
	End Sub

	Private Sub txtMemo_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtMemo.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        ' Enter without Shift or Alt commits through comAddNew_Click. Esc cancels through
        ' comCancel_Click with any modifier.
        If eventArgs.Shift = False And eventArgs.Alt = False Then
            If KeyCode = 13 Then
                '//  Enter
                comAddNew_Click(comAddNew, New System.EventArgs())
                KeyCode = 0
            End If
        End If
        If KeyCode = 27 Then
            '//  Esc
            comCancel_Click(comCancel, New System.EventArgs())
            KeyCode = 0
        End If

	End Sub

	Private Sub txtSearch_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSearch.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            ' Moves the current cell to row index 4 in the same column before the search runs.
            grdYosan.CurrentCell = grdYosan.Item(grdYosan.CurrentCell.ColumnIndex, 4)
            comSearch_Click(comSearch, New System.EventArgs())
            KeyAscii = 0
        End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			' Marking the event handled keeps the Enter character out of the search box.
			eventArgs.Handled = True
		End If
	End Sub

    Private Sub txtSearch_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSearch.Leave
        ' Leaving the search box always returns the current cell to row index 4 of the current
        ' column.
        grdYosan.CurrentCell = grdYosan.Item(grdYosan.CurrentCell.ColumnIndex, 4)
    End Sub

    Private Sub txtYosan_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtYosan.Enter
        '20050715
        With grdYosan
            ' Uses the same column 6 test as txtMemo_Enter, and also forces focus into the amount
            ' box before selecting its whole text.
            If InStr(Trim(.Item(6, .CurrentCell.RowIndex).Value), ")") < 1 And IsNumeric(.Item(6, .CurrentCell.RowIndex).Value) = True Then

                With txtYosan
                    .Focus()
                    .SelectionStart = 0
                    .SelectionLength = Len(.Text)
                End With
                EditMode(True)
                grdYosan.Enabled = False
            End If
        End With
    End Sub

	Private Sub txtYosan_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtYosan.KeyDown
        Dim I As Decimal
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        If KeyCode = 13 Then
            'Enter
            '20050628は未処理なので変な処理が入ってます

            Try
                ' Text that CDec cannot parse, including an empty box, is treated as 0.
                I = CDec(txtYosan.Text)
            Catch
                I = 0
            End Try

            txtYosan.Text = I.ToString("#,##0")
            ' When the split is not manual, the whole amount goes to the box matching the row's
            ' tax kubun and the other two are zeroed. For example, typing 1234567 with kubun 98
            ' shows "1,234,567", and that text is parsed back so txtTax98 gets 1234567 while
            ' txtTax99 and txtTax97 get 0. An unknown kubun zeroes all three boxes.
            If CheckBoxNaibu.Checked = False Then
                Select Case lblTaxKubun.Text
                    Case "99"

                        txtTax99.Text = IIf(IsNumeric(txtYosan.Text) = False, 0, CDec(txtYosan.Text))
                        txtTax98.Text = 0
                        txtTax97.Text = 0
                    Case "98"
                        txtTax99.Text = 0
                        txtTax98.Text = IIf(IsNumeric(txtYosan.Text) = False, 0, CDec(txtYosan.Text))
                        txtTax97.Text = 0
                    Case "97"
                        txtTax99.Text = 0
                        txtTax98.Text = 0
                        txtTax97.Text = IIf(IsNumeric(txtYosan.Text) = False, 0, CDec(txtYosan.Text))
                    Case Else
                        txtTax99.Text = 0
                        txtTax98.Text = 0
                        txtTax97.Text = 0

                End Select

            End If

            ' Focus goes to txtTax99 for hand entry only when the split is manual and
            ' SelectedTaxCode is not 0. Otherwise the next stop is the memo.
            If CheckBoxNaibu.Checked = False Or SelectedTaxCode = 0 Then
                '2007.08.21
                txtMemo.Focus()
            Else
                txtTax99.Focus()
            End If
            KeyCode = 0

        ElseIf KeyCode = 27 Then
            'Esc
            comCancel_Click(comCancel, New System.EventArgs())
            KeyCode = 0

        End If
    End Sub

	Private Sub txtYosan_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtYosan.KeyPress, txtTax99.KeyPress, txtTax98.KeyPress, txtTax97.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' Lets through digits, Tab, minus, period, comma and Backspace. Any other typed character
        ' is replaced by Chr(0) and marked handled. Text set from code is not checked here.
        If Not (48 <= KeyAscii And KeyAscii <= 57) And KeyAscii <> 9 And KeyAscii <> 45 And KeyAscii <> 46 And KeyAscii <> 44 And KeyAscii <> Keys.Back Then
            KeyAscii = 0
        End If

        eventArgs.KeyChar = Chr(KeyAscii)

        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Function NextPage1(ByVal Page As Integer, ByRef grid As System.Windows.Forms.DataGridView) As ErrorNo


        '-----------------------------------
        '2014.04.28
        Dim strReportTitle As String = ""

        ' Page 1 starts from the 予算登録 template sheet, and every later page starts from 予算登録_2.
        If Page = 1 Then
            XlsReport.Page.Start("予算登録", "1")

        Else
            XlsReport.Page.Start("予算登録_2", "1")

        End If

        Dim targetYear As Integer

        ' A month before the fiscal start month belongs to the fiscal year that began in the
        ' previous calendar year. For example, if FirstDay is in month 4 and OperateMonth is 2,
        ' targetYear is OperateYear - 1.
        If OperateMonth < Month(FirstDay) Then
            targetYear = (OperateYear - 1)
        Else
            targetYear = OperateYear
        End If

        ' ReportYear 0 shows the Japanese era year of January 1 of the target year. Any other
        ' value shows the Western year followed by 年度. Both forms are widened to full-width
        ' characters.
        If ReportYear = 0 Then
            strReportTitle = StrConv(SeirekiToWarekiYear(CDate(targetYear.ToString & "/1/1")), vbWide)
        Else
            strReportTitle = StrConv(targetYear.ToString, vbWide) & "年度"
        End If

        XlsReport.Cell("**タイトル").Value = (strReportTitle & "　資金収支予算書")
        XlsReport.Cell("**タイトル2").Value = (strReportTitle & "　資金収支予算書")


        XlsReport.Cell("**施設名").Value = GetShisetuName()
        XlsReport.Cell("**経理区分名").Value = GetKeiriName()


        If YosanInputMode = 0 Then
            XlsReport.Cell("**単位").Value = "（単位 ： 千円 ）"
        Else
            XlsReport.Cell("**単位").Value = "（単位 ： 円 ）"
        End If

        ' Both budget columns are printed, so the two header cells take the grid's headers for
        ' columns 4 and 5.
        XlsReport.Cell("**タイトル予算1").Value = grid.Columns(4).HeaderText
        XlsReport.Cell("**タイトル予算2").Value = grid.Columns(5).HeaderText

        PrintKessaiMark(XlsReport)

        ' In Excel footer codes, the center shows page / total pages and the right shows the print
        ' date, both in 9-point ＭＳ ゴシック.
        XlsReport.Page.Attr.Footer("", "&""ＭＳ ゴシック""&09&P / &N", "&""ＭＳ ゴシック""&09&D")

        ' The caller checks the report's error number after each page start.
        Return XlsReport.ErrorNo

    End Function
    ''' <summary>
    ''' Sets up the page header for the internal-transaction list. It mirrors NextPage1 but uses the
    ''' 内部取引一覧表 templates and a single budget heading.
    ''' </summary>
    Private Function NextPage2(ByVal Page As Integer, ByRef grid As System.Windows.Forms.DataGridView) As ErrorNo
        '-----------------------------------
        '2014.04.28

        Dim strReportTitle As String = ""

        If Page = 1 Then
            XlsReport.Page.Start("内部取引一覧表", "1")

        Else
            XlsReport.Page.Start("内部取引一覧表_2", "1")

        End If

        Dim targetYear As Integer

        If OperateMonth < Month(FirstDay) Then
            targetYear = (OperateYear - 1)
        Else
            targetYear = OperateYear
        End If

        If ReportYear = 0 Then
            strReportTitle = StrConv(SeirekiToWarekiYear(CDate(targetYear.ToString & "/1/1")), vbWide)

        Else
            strReportTitle = StrConv(targetYear.ToString, vbWide) & "年度"

        End If

        XlsReport.Cell("**タイトル").Value = (strReportTitle & "　予算 内部取引一覧表")
        XlsReport.Cell("**タイトル2").Value = (strReportTitle & "　予算 内部取引一覧表")


        XlsReport.Cell("**施設名").Value = GetShisetuName()
        XlsReport.Cell("**経理区分名").Value = GetKeiriName()

        If YosanInputMode = 0 Then
            XlsReport.Cell("**単位").Value = "（単位 ： 千円 ）"
        Else
            XlsReport.Cell("**単位").Value = "（単位 ： 円 ）"
        End If


        ' Only one amount column is printed, so its header follows the active view: column 4 for
        ' the previous budget, column 5 otherwise.
        If optEditZenYosan.Checked = True Then
            XlsReport.Cell("**タイトル予算").Value = grid.Columns(4).HeaderText
        Else
            XlsReport.Cell("**タイトル予算").Value = grid.Columns(5).HeaderText
        End If

        PrintKessaiMark(XlsReport)

        XlsReport.Page.Attr.Footer("", "&""ＭＳ ゴシック""&09&P / &N", "&""ＭＳ ゴシック""&09&D")


        Return XlsReport.ErrorNo

    End Function

End Class
