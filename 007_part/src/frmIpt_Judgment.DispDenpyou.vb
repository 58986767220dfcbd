' Loads one voucher and its detail rows from the database into the form, keeps every detail row in
' the shared StrData buffer, and shows five buffered rows at a time in fixed sets of labels.
' DispDenpyou first clears the labels and the buffer. It then reads the header values from the
' first joined record, sets the status option buttons and whether they can be used, and copies
' each detail row into StrData. Finally it calls VScroll2_Change to paint the window from the top
' row. Detail rows whose RowID does not fit the 64-row buffer are deleted from M_仕訳伝票Sub and
' reported to the user. The year text box accepts only digits and Backspace, and Enter moves focus
' onward.
Imports VBC = Microsoft.VisualBasic.Compatibility
Partial Friend Class frmIpt_Judgment
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' ViewCode must convert with CLng because it is concatenated into the SQL. The outer Try has
	''' only an empty Finally, so a conversion or database error reaches the caller after the
	''' display has already been cleared.
	''' </summary>
	Private Sub DispDenpyou(ByRef ViewCode As String)

        ' The recordset is opened forward-only and read-only. Header fields are read from the
        ' first record, and the row loop below starts on that same record because nothing advances
        ' the cursor in between.
        Dim rs As ADODB.Recordset

        ' Set only when a detail row was deleted for being out of range. The message it triggers
        ' is shown after the recordset is closed and the rows are repainted.
        Dim IsError As Boolean = False

        ' The display and buffer are cleared before querying, so a voucher with no matching
        ' records shows blanks rather than the previously shown voucher.
        Try
            '伝票ナンバーと科目名称
            '-- 伝票をクリア
            ClearDenpyou()
            '-- 伝票行2008/05/10
            ClearStrData()
            '2008/05/10 -end


            '伝票抽出
            Dim SQL As System.Text.StringBuilder = New System.Text.StringBuilder()
            ' Each returned record is one detail row carrying all header columns, joined on header
            ' 詳細コード = Sub 伝票No. Both tables are filtered by BusinessType.
            SQL.AppendLine("SELECT")                                            '2012/08/15
            SQL.AppendLine("  M_仕訳伝票.*,")                                          '2012/08/15
            SQL.AppendLine("  M_仕訳伝票Sub.*")                                        '2012/08/15
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_仕訳伝票")
            SQL.AppendLine("  INNER JOIN M_仕訳伝票Sub ON M_仕訳伝票.詳細コード = M_仕訳伝票Sub.伝票No")  '2012/08/15
            SQL.AppendLine("WHERE")
            ' CLng turns text such as "00123" into 123, so only a numeric value reaches the WHERE
            ' clause.
            SQL.AppendLine("  M_仕訳伝票.伝票No = " & CLng(ViewCode).ToString())
            SQL.AppendLine("  AND M_仕訳伝票sub.事業区分 = " & BusinessType.ToString())  '2013/01/25
            SQL.AppendLine("  AND M_仕訳伝票.事業区分 = " & BusinessType.ToString())  '2013/01/25
            rs = New ADODB.Recordset
            rs.Open(SQL.ToString(), DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Try
                ' When no record matches, the header and rows stay blank, but the scroll reset and
                ' the enabling of comToroku below still run.
                If rs.EOF = False Then
                    lblDnNumber1.Text = ViewCode
                    lblDnNumber2.Text = ViewCode
                    ' The pattern yyyy年M月d日 prints the month and day without zero padding.
                    lblInputDate.Text = Format(rs.Fields("伝票日付").Value, "yyyy年M月d日")

                    '-- 金額
                    lblTotalA.Text = Format(rs.Fields("金額").Value, "#,##0")
                    ' Both totals come from the single header 金額 and the difference is hard-set to
                    ' "0"; nothing here sums the detail amounts.
                    lblTotalB.Text = Format(rs.Fields("金額").Value, "#,##0")
                    lblDiff.Text = "0"
                    '2008/05/09

                    '-- 本登録チェック
                    If rs.Fields("本登録").Value = True Then
                        EditLook(True)
                    ElseIf IsDate(rs.Fields("決裁日付").Value) = True Then
                        EditLook(False)
                        '-- 日付を分解する
                        Dim dtmDate As Date
                        ' IsDate has already accepted this value, so the parse is expected to
                        ' succeed; the year, month and day go unpadded into the three boxes.
                        dtmDate = Date.Parse(rs.Fields("決裁日付").Value)
                        txtYear.Text = dtmDate.Year.ToString
                        txtMonth.Text = dtmDate.Month.ToString
                        txtDay.Text = dtmDate.Day.ToString

                        _optStatus_0.Checked = True
                    ElseIf IsDBNull(rs.Fields("決裁日付").Value) = True _
                        And rs.Fields("保留伝票").Value = False Then

                        EditLook(False)
                        _optStatus_1.Checked = True
                    ElseIf rs.Fields("保留伝票").Value = True Then
                        EditLook(False)
                        _optStatus_2.Checked = True
                    End If

                    Do While rs.EOF = False
                        '--- データを格納
                        Dim Index As Integer = rs.Fields("RowID").Value - 1
                        If Index < 64 Then

                            '２００９／１０／２６　Add
                            StrData(Index, 0) = IIf(IsDBNull(rs.Fields("借方科目コード").Value), "", rs.Fields("借方科目コード").Value)
                            ' The 借方 name is looked up from 借方固定コード, not from the code shown, and
                            ' only when the code text is numeric. Otherwise column 1 keeps the ""
                            ' left by ClearStrData.
                            If IsNumeric(StrData(Index, 0)) Then
                                StrData(Index, 1) = GetKanjyouName(rs.Fields("借方固定コード").Value, BusinessType)
                            End If
                            '２００９／１０／２６　End

                            '２００９／１０／２６　Add
                            If IIf(IsNumeric(rs.Fields("借方税区分").Value), rs.Fields("借方税区分").Value, 0) > 0 Then
                                StrData(Index, 2) = VBC.VB6.Format(rs.Fields("借方税区分").Value, "00")
                            End If
                            '２００９／１０／２６　End
                            StrData(Index, 3) = IIf(IsDBNull(rs.Fields("借方税率").Value), "", rs.Fields("借方税率").Value)
                            ' A zero rate is blanked so it does not display. CInt rounds, so a
                            ' stored 0.4 also counts as zero, while "8" is kept as "8".
                            If IsNumeric(StrData(Index, 3)) Then
                                If CInt(StrData(Index, 3)) = 0 Then
                                    StrData(Index, 3) = ""
                                End If
                            End If
                            ' Column 4 (the tax label) is always blank after a load; no database
                            ' value feeds it here.
                            StrData(Index, 4) = ""
                            ' Amounts get thousands separators, so 1234567 becomes "1,234,567"; a
                            ' null amount gives "".
                            StrData(Index, 5) = IIf(IsDBNull(rs.Fields("借方金額").Value), "", Format(rs.Fields("借方金額").Value, "#,##0"))
                            '２００９／１０／２６　Add
                            StrData(Index, 6) = IIf(IsDBNull(rs.Fields("貸方科目コード").Value), "", rs.Fields("貸方科目コード").Value)
                            ' Columns 6 to 11 mirror columns 0 to 5 for the 貸方 side, with the name
                            ' again taken from the fixed code rather than the displayed one.
                            If IsNumeric(StrData(Index, 6)) Then
                                StrData(Index, 7) = GetKanjyouName(rs.Fields("貸方固定コード").Value, BusinessType)
                            End If
                            '２００９／１０／２６　Add
                            If IIf(IsNumeric(rs.Fields("貸方税区分").Value), rs.Fields("貸方税区分").Value, 0) > 0 Then
                                ' Same padding rule as the 借方 side: a positive 貸方税区分 of 3 is
                                ' stored as "03".
                                StrData(Index, 8) = VBC.VB6.Format(rs.Fields("貸方税区分").Value, "00")
                            End If
                            '２００９／１０／２６　End
                            StrData(Index, 9) = IIf(IsDBNull(rs.Fields("貸方税率").Value), "", rs.Fields("貸方税率").Value)
                            ' A zero 貸方 rate is blanked the same way as the 借方 rate, so only
                            ' nonzero rates appear.
                            If IsNumeric(StrData(Index, 9)) Then    '2008/08/22
                                If CInt(StrData(Index, 9)) = 0 Then   '2008/08/22
                                    StrData(Index, 9) = "" '2008/08/22
                                End If  '2008/08/22
                            End If  '2008/08/22
                            ' Column 10 is likewise always blank after loading.
                            StrData(Index, 10) = ""
                            ' A null 貸方金額 gives ""; otherwise it is formatted with separators like
                            ' column 5.
                            StrData(Index, 11) = IIf(IsDBNull(rs.Fields("貸方金額").Value), "", Format(rs.Fields("貸方金額").Value, "#,##0"))  '2008/04/15
                            '2008/04/15
                            StrData(Index, 12) = IIf(IsDBNull(rs.Fields("摘要").Value), "", rs.Fields("摘要").Value)
                            ' Column 15 drives colouring in VScroll2_Change, where "1" paints the
                            ' whole row red. Columns 13, 14 and 16 to 19 are not filled here and
                            ' stay "".
                            StrData(Index, 15) = IIf(IsDBNull(rs.Fields("種別").Value), "", rs.Fields("種別").Value)
                        Else    '2008/10/12

                            'ゴミの伝票があった場合のつじつま合わせ消去
                            SQL = New System.Text.StringBuilder()
                            ' The out-of-range row is deleted at once through DB.Execute while the
                            ' read-only recordset is still open, matched by 伝票No, RowID and 事業区分.
                            ' There is no confirmation; the user is only informed afterwards.
                            SQL.AppendLine("DELETE")
                            SQL.AppendLine("FROM")
                            SQL.AppendLine("  M_仕訳伝票Sub")
                            SQL.AppendLine("WHERE")
                            SQL.AppendLine("  M_仕訳伝票Sub.伝票No = " & CLng(ViewCode).ToString())
                            SQL.AppendLine("  AND M_仕訳伝票Sub.RowID = " & rs.Fields("RowID").Value)  '2012/08/15
                            SQL.AppendLine("  AND M_仕訳伝票Sub.事業区分 = " & BusinessType.ToString()) '2013/01/25
                            DB.Execute(SQL.ToString)

                            ' Several bad rows still produce a single message, because this only
                            ' sets a flag.
                            IsError = True
                            '2008/10/12 -end

                        End If  '2008/10/12
                        ' Advances to the next detail row; the loop ends at EOF, so a voucher with
                        ' one matching record runs once.
                        rs.MoveNext()
                    Loop
                End If
            Finally
                ' Closing in Finally releases the recordset even if a field conversion throws
                ' partway through the rows.
                rs.Close()
            End Try

            ' VScroll2_Change is called directly with the value rather than relying on a scroll
            ' event, so rows 1 to 5 are always repainted after a load.
            VScroll2.Value = VScroll2.Minimum
            '表示
            VScroll2_Change(VScroll2.Value)

            ' Shown after the repaint, so the user sees the remaining rows behind the message.
            If IsError = True Then
                MessageBox.Show(Me, "不正な伝票の行を検出したため削除しました。", Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            ' The button is enabled even when no voucher matched.
            comToroku.Enabled = True
        Finally

        End Try

    End Sub
	
	
	''' <summary>
	''' Blanks the header, all five label rows and the totals. It does not touch StrData or label
	''' colours; a row keeps its last colour until VScroll2_Change repaints it.
	''' </summary>
	Private Sub ClearDenpyou()
		
		'クリア処理
		lblDnNumber1.Text = ""
		lblDnNumber2.Text = ""
		lblInputDate.Text = ""
		
		_lblKanjyoCodeA_0.Text = ""
		_lblTaxTypeA_0.Text = ""
		_lblKanjyoNameA_0.Text = ""
		_lblTariffA_0.Text = ""
		_lblTaxA_0.Text = ""
		_lblMoneyA_0.Text = ""
		
		_lblKanjyoCodeB_0.Text = ""
		_lblTaxTypeB_0.Text = ""
		_lblKanjyoNameB_0.Text = ""
		_lblTariffB_0.Text = ""
		_lblTaxB_0.Text = ""
		_lblMoneyB_0.Text = ""
		_lblOutLine_0.Text = ""
		
		_lblKanjyoCodeA_1.Text = ""
		_lblTaxTypeA_1.Text = ""
		_lblKanjyoNameA_1.Text = ""
		_lblTariffA_1.Text = ""
		_lblTaxA_1.Text = ""
		_lblMoneyA_1.Text = ""
		
		_lblKanjyoCodeB_1.Text = ""
		_lblTaxTypeB_1.Text = ""
		_lblKanjyoNameB_1.Text = ""
		_lblTariffB_1.Text = ""
		_lblTaxB_1.Text = ""
		_lblMoneyB_1.Text = ""
		_lblOutLine_1.Text = ""
		
		_lblKanjyoCodeA_2.Text = ""
		_lblTaxTypeA_2.Text = ""
		_lblKanjyoNameA_2.Text = ""
		_lblTariffA_2.Text = ""
		_lblTaxA_2.Text = ""
		_lblMoneyA_2.Text = ""
		
		_lblKanjyoCodeB_2.Text = ""
		_lblTaxTypeB_2.Text = ""
		_lblKanjyoNameB_2.Text = ""
		_lblTariffB_2.Text = ""
		_lblTaxB_2.Text = ""
		_lblMoneyB_2.Text = ""
		_lblOutLine_2.Text = ""
		
		_lblKanjyoCodeA_3.Text = ""
		_lblTaxTypeA_3.Text = ""
		_lblKanjyoNameA_3.Text = ""
		_lblTariffA_3.Text = ""
		_lblTaxA_3.Text = ""
		_lblMoneyA_3.Text = ""
		
		_lblKanjyoCodeB_3.Text = ""
		_lblTaxTypeB_3.Text = ""
		_lblKanjyoNameB_3.Text = ""
		_lblTariffB_3.Text = ""
		_lblTaxB_3.Text = ""
		_lblMoneyB_3.Text = ""
		_lblOutLine_3.Text = ""
		
		_lblKanjyoCodeA_4.Text = ""
		_lblTaxTypeA_4.Text = ""
		_lblKanjyoNameA_4.Text = ""
		_lblTariffA_4.Text = ""
		_lblTaxA_4.Text = ""
		_lblMoneyA_4.Text = ""
		
		_lblKanjyoCodeB_4.Text = ""
		_lblTaxTypeB_4.Text = ""
		_lblKanjyoNameB_4.Text = ""
		_lblTariffB_4.Text = ""
		_lblTaxB_4.Text = ""
		_lblMoneyB_4.Text = ""
		_lblOutLine_4.Text = ""

        '-- 金額欄
        lblTotalA.Text = ""
        lblTotalB.Text = ""
        lblDiff.Text = ""
	End Sub
	
	''' <summary>
	''' All 64 × 20 cells are reset to "". Buffer rows with no data then display blank, and columns
	''' DispDenpyou does not write cannot carry values over from an earlier voucher. The loop bounds
	''' assume StrData is at least that large.
	''' </summary>
	Private Sub ClearStrData()
        For i As Short = 0 To 63
            For j As Short = 0 To 19
                StrData(i, j) = ""
            Next j
        Next i
    End Sub

    ''' <summary>
    ''' True disables the three status options, comAddNew and the calendar button; False enables all
    ''' of them. The argument is only read.
    ''' </summary>
    Private Sub EditLook(ByRef Switch_Renamed As Boolean)
        If Switch_Renamed = True Then               '２００９／１２／２　Mod False → True
            _optStatus_0.Enabled = False
            _optStatus_1.Enabled = False
            _optStatus_2.Enabled = False
            '--- 新規追加ボタン
            comAddNew.Enabled = False
            '--- カレンダー
            _comCalendar_0.Enabled = False
        Else
            _optStatus_0.Enabled = True
            _optStatus_1.Enabled = True
            _optStatus_2.Enabled = True
            '--- 新規追加ボタン
            comAddNew.Enabled = True
            '--- カレンダー
            _comCalendar_0.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' newScrollValue is the buffer index shown in the first label row, and label row i shows
    ''' StrData(newScrollValue + i). For example, 10 shows buffer rows 10 to 14 numbered 11 to 15.
    ''' Callers must keep the value at 59 or below so that index + 4 stays within 63.
    ''' </summary>
    Private Sub VScroll2_Change(ByVal newScrollValue As Integer)
        Dim i As Integer
        Dim DataCnt As Integer
        Dim intNumber As Integer

        ' A negative value is clamped to 0, so the window then starts at the first buffer row.
        If newScrollValue < 0 Then
            intNumber = 0
            newScrollValue = 0
        Else
            intNumber = newScrollValue
        End If

        ' Each Case fills one fixed label set; the five cases differ only in their offset and
        ' control suffix.
        For i = 0 To 4

            Select Case i
                Case 0
                    DataCnt = newScrollValue + 0


                    ' Displayed row numbers are 1-based, one above the buffer index.
                    _lblNumber_0.Text = CStr(intNumber + 1)

                    _lblKanjyoCodeA_0.Text = StrData(DataCnt, 0)
                    _lblKanjyoNameA_0.Text = StrData(DataCnt, 1)
                    _lblTaxTypeA_0.Text = StrData(DataCnt, 2)
                    _lblTariffA_0.Text = StrData(DataCnt, 3)
                    _lblTaxA_0.Text = StrData(DataCnt, 4)
                    _lblMoneyA_0.Text = StrData(DataCnt, 5)

                    _lblKanjyoCodeB_0.Text = StrData(DataCnt, 6)
                    _lblKanjyoNameB_0.Text = StrData(DataCnt, 7)
                    _lblTaxTypeB_0.Text = StrData(DataCnt, 8)
                    _lblTariffB_0.Text = StrData(DataCnt, 9)
                    _lblTaxB_0.Text = StrData(DataCnt, 10)
                    _lblMoneyB_0.Text = StrData(DataCnt, 11)
                    _lblOutLine_0.Text = StrData(DataCnt, 12)

                    Dim Col As Color
                    ' Only 種別 exactly "1" turns all thirteen labels of the row red. Any other
                    ' value, including "", resets them to black, so colours from a previous window
                    ' position do not linger.
                    If StrData(DataCnt, 15) = "1" Then
                        Col = Color.Red
                    Else
                        Col = Color.Black
                    End If
                    _lblKanjyoCodeA_0.ForeColor = Col
                    _lblKanjyoNameA_0.ForeColor = Col
                    _lblTaxTypeA_0.ForeColor = Col
                    _lblTariffA_0.ForeColor = Col
                    _lblTaxA_0.ForeColor = Col
                    _lblMoneyA_0.ForeColor = Col

                    _lblKanjyoCodeB_0.ForeColor = Col
                    _lblKanjyoNameB_0.ForeColor = Col
                    _lblTaxTypeB_0.ForeColor = Col
                    _lblTariffB_0.ForeColor = Col
                    _lblTaxB_0.ForeColor = Col
                    _lblMoneyB_0.ForeColor = Col
                    _lblOutLine_0.ForeColor = Col

                Case 1
                    DataCnt = newScrollValue + 1

                    _lblNumber_1.Text = CStr(intNumber + 2)

                    _lblKanjyoCodeA_1.Text = StrData(DataCnt, 0)
                    _lblKanjyoNameA_1.Text = StrData(DataCnt, 1)
                    _lblTaxTypeA_1.Text = StrData(DataCnt, 2)
                    _lblTariffA_1.Text = StrData(DataCnt, 3)
                    _lblTaxA_1.Text = StrData(DataCnt, 4)
                    _lblMoneyA_1.Text = StrData(DataCnt, 5)

                    _lblKanjyoCodeB_1.Text = StrData(DataCnt, 6)
                    _lblKanjyoNameB_1.Text = StrData(DataCnt, 7)
                    _lblTaxTypeB_1.Text = StrData(DataCnt, 8)
                    _lblTariffB_1.Text = StrData(DataCnt, 9)
                    _lblTaxB_1.Text = StrData(DataCnt, 10)
                    _lblMoneyB_1.Text = StrData(DataCnt, 11)
                    _lblOutLine_1.Text = StrData(DataCnt, 12)

                    Dim Col As Color
                    If StrData(DataCnt, 15) = "1" Then
                        Col = Color.Red
                    Else
                        Col = Color.Black
                    End If
                    _lblKanjyoCodeA_1.ForeColor = Col
                    _lblKanjyoNameA_1.ForeColor = Col
                    _lblTaxTypeA_1.ForeColor = Col
                    _lblTariffA_1.ForeColor = Col
                    _lblTaxA_1.ForeColor = Col
                    _lblMoneyA_1.ForeColor = Col

                    _lblKanjyoCodeB_1.ForeColor = Col
                    _lblKanjyoNameB_1.ForeColor = Col
                    _lblTaxTypeB_1.ForeColor = Col
                    _lblTariffB_1.ForeColor = Col
                    _lblTaxB_1.ForeColor = Col
                    _lblMoneyB_1.ForeColor = Col
                    _lblOutLine_1.ForeColor = Col
                Case 2
                    DataCnt = newScrollValue + 2

                    _lblNumber_2.Text = CStr(intNumber + 3)

                    _lblKanjyoCodeA_2.Text = StrData(DataCnt, 0)
                    _lblKanjyoNameA_2.Text = StrData(DataCnt, 1)
                    _lblTaxTypeA_2.Text = StrData(DataCnt, 2)
                    _lblTariffA_2.Text = StrData(DataCnt, 3)
                    _lblTaxA_2.Text = StrData(DataCnt, 4)
                    _lblMoneyA_2.Text = StrData(DataCnt, 5)

                    _lblKanjyoCodeB_2.Text = StrData(DataCnt, 6)
                    _lblKanjyoNameB_2.Text = StrData(DataCnt, 7)
                    _lblTaxTypeB_2.Text = StrData(DataCnt, 8)
                    _lblTariffB_2.Text = StrData(DataCnt, 9)
                    _lblTaxB_2.Text = StrData(DataCnt, 10)
                    _lblMoneyB_2.Text = StrData(DataCnt, 11)
                    _lblOutLine_2.Text = StrData(DataCnt, 12)

                    Dim Col As Color
                    If StrData(DataCnt, 15) = "1" Then
                        Col = Color.Red
                    Else
                        Col = Color.Black
                    End If
                    _lblKanjyoCodeA_2.ForeColor = Col
                    _lblKanjyoNameA_2.ForeColor = Col
                    _lblTaxTypeA_2.ForeColor = Col
                    _lblTariffA_2.ForeColor = Col
                    _lblTaxA_2.ForeColor = Col
                    _lblMoneyA_2.ForeColor = Col

                    _lblKanjyoCodeB_2.ForeColor = Col
                    _lblKanjyoNameB_2.ForeColor = Col
                    _lblTaxTypeB_2.ForeColor = Col
                    _lblTariffB_2.ForeColor = Col
                    _lblTaxB_2.ForeColor = Col
                    _lblMoneyB_2.ForeColor = Col
                    _lblOutLine_2.ForeColor = Col
                Case 3
                    DataCnt = newScrollValue + 3

                    _lblNumber_3.Text = CStr(intNumber + 4)

                    _lblKanjyoCodeA_3.Text = StrData(DataCnt, 0)
                    _lblKanjyoNameA_3.Text = StrData(DataCnt, 1)
                    _lblTaxTypeA_3.Text = StrData(DataCnt, 2)
                    _lblTariffA_3.Text = StrData(DataCnt, 3)
                    _lblTaxA_3.Text = StrData(DataCnt, 4)
                    _lblMoneyA_3.Text = StrData(DataCnt, 5)

                    _lblKanjyoCodeB_3.Text = StrData(DataCnt, 6)
                    _lblKanjyoNameB_3.Text = StrData(DataCnt, 7)
                    _lblTaxTypeB_3.Text = StrData(DataCnt, 8)
                    _lblTariffB_3.Text = StrData(DataCnt, 9)
                    _lblTaxB_3.Text = StrData(DataCnt, 10)
                    _lblMoneyB_3.Text = StrData(DataCnt, 11)
                    _lblOutLine_3.Text = StrData(DataCnt, 12)

                    Dim Col As Color
                    If StrData(DataCnt, 15) = "1" Then
                        Col = Color.Red
                    Else
                        Col = Color.Black
                    End If
                    _lblKanjyoCodeA_3.ForeColor = Col
                    _lblKanjyoNameA_3.ForeColor = Col
                    _lblTaxTypeA_3.ForeColor = Col
                    _lblTariffA_3.ForeColor = Col
                    _lblTaxA_3.ForeColor = Col
                    _lblMoneyA_3.ForeColor = Col

                    _lblKanjyoCodeB_3.ForeColor = Col
                    _lblKanjyoNameB_3.ForeColor = Col
                    _lblTaxTypeB_3.ForeColor = Col
                    _lblTariffB_3.ForeColor = Col
                    _lblTaxB_3.ForeColor = Col
                    _lblMoneyB_3.ForeColor = Col
                    _lblOutLine_3.ForeColor = Col

                Case 4 '空行
                    DataCnt = newScrollValue + 4

                    _lblNumber_4.Text = CStr(intNumber + 5)

                    _lblKanjyoCodeA_4.Text = StrData(DataCnt, 0)
                    _lblKanjyoNameA_4.Text = StrData(DataCnt, 1)
                    _lblTaxTypeA_4.Text = StrData(DataCnt, 2)
                    _lblTariffA_4.Text = StrData(DataCnt, 3)
                    _lblTaxA_4.Text = StrData(DataCnt, 4)
                    _lblMoneyA_4.Text = StrData(DataCnt, 5)

                    _lblKanjyoCodeB_4.Text = StrData(DataCnt, 6)
                    _lblKanjyoNameB_4.Text = StrData(DataCnt, 7)
                    _lblTaxTypeB_4.Text = StrData(DataCnt, 8)
                    _lblTariffB_4.Text = StrData(DataCnt, 9)
                    _lblTaxB_4.Text = StrData(DataCnt, 10)
                    _lblMoneyB_4.Text = StrData(DataCnt, 11)
                    _lblOutLine_4.Text = StrData(DataCnt, 12)

                    Dim Col As Color
                    If StrData(DataCnt, 15) = "1" Then
                        Col = Color.Red
                    Else
                        Col = Color.Black
                    End If
                    _lblKanjyoCodeA_4.ForeColor = Col
                    _lblKanjyoNameA_4.ForeColor = Col
                    _lblTaxTypeA_4.ForeColor = Col
                    _lblTariffA_4.ForeColor = Col
                    _lblTaxA_4.ForeColor = Col
                    _lblMoneyA_4.ForeColor = Col

                    _lblKanjyoCodeB_4.ForeColor = Col
                    _lblKanjyoNameB_4.ForeColor = Col
                    _lblTaxTypeB_4.ForeColor = Col
                    _lblTariffB_4.ForeColor = Col
                    _lblTaxB_4.ForeColor = Col
                    _lblMoneyB_4.ForeColor = Col
                    _lblOutLine_4.ForeColor = Col
            End Select
        Next i
    End Sub
	
    '========================================================================================
    'リターンキーのイベント(暫定)
    '日付、数値しかinputできないようにする
    '========================================================================================
    Private Sub txtYear_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtYear.KeyPress
        ' Asc gives the code of the typed character; the checks below compare against 13 (Enter),
        ' 48 to 57 (digits) and 8 (Backspace).
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        ' Enter is turned into a Tab keystroke to move focus, then zeroed so the Enter character
        ' itself is not inserted.
        If KeyAscii = 13 Then
            SendKeys.Send("{Tab}")
            KeyAscii = 0
        End If

        ' Only the digits 0 to 9 and Backspace survive; every other key, including the Enter
        ' already zeroed, ends as 0.
        If (48 <= KeyAscii And KeyAscii <= 57) Or KeyAscii = 8 Then
            '0～9 と Backspaceを許可
        Else
            KeyAscii = 0
        End If
        ' A zero code becomes Chr(0), and setting Handled to True stops the text box from
        ' receiving the key.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
End Class
