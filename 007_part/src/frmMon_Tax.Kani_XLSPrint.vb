' Prints the simplified-taxation income classification table for one month. Each entry of
' PrintList becomes one row in an Excel template through VBReport7, and the finished document is
' shown in a modal preview form. Rows are placed by a per-page row counter. When a page fills, it
' is ended and KaniNextPage is called again to start the next one, so KaniNextPage must succeed
' before any row is written. Rows with one of three listed KoteiCode values are shaded and summed
' into running totals, which the Finally block writes as the closing total row.
Imports AdvanceSoftware
Imports AdvanceSoftware.VBReport7

Partial Friend Class frmMon_Tax
    Inherits System.Windows.Forms.Form

    '//*****************************************************
    '//  印刷処理
    '//      yyyymm As Integer :月度
    '//*****************************************************

    Private Sub Kani_XLSPrint(ByRef PrintList As ArrayList, ByRef yyyymm As Integer)

        Dim stData As stSyuunyuu
        Dim i As Integer
        ' Row index within the current page, counted from 0. It picks the template row through the
        ' third argument of Cell and is reset to 0 on each new page.
        Dim gcnt As Integer = 0
        ' Range text for the bottom border of the current row, rebuilt from gcnt before each use.
        Dim strbr As String = ""
        ' Data rows per page: once row index 36 is filled the count reaches 37 and a new page is
        ' started.
        Dim iB As Integer = 37

        ' The label is set and DoEvents called so the new text is painted before the loop below
        ' keeps the form busy.
        lblNowCalcu.Text = " 収入分類表(簡易課税) 印刷中．．．"
        Application.DoEvents()

        Cursor.Current = Cursors.WaitCursor

        ' One progress step per list entry, including skipped and failed entries, so the bar
        ' reaches Maximum when the loop ends.
        ProgressBar1.Maximum = PrintList.Count
        ProgressBar1.Value = 0

        '//xlsReportの初期化と初期設定
        XlsReport = New VBReport7.Xls.XlsReport()
        XlsReport.FileName = My.Application.Info.DirectoryPath & "\\P_XLT\分類表.XLT"

        _viewerControl = New PPLib.frmPreview()
        _viewerControl.WindowState = FormWindowState.Maximized
        _viewerControl.ViewerControl1.Clear()

        ' The year is the integer part of yyyymm / 100 and the month is the last two digits. For a
        ' value ending in 12, the quotient's fraction is .12, which CInt rounds down, leaving the
        ' leading digits as the year and 12 as the month.
        _viewerControl.DocumentTitle = (CInt(yyyymm / 100)) & "年" & yyyymm Mod 100 & "月  収入分類表（簡易課税）"

        ' Start and File are called once, before KaniNextPage asks for the first page and before
        ' any cell is written.
        XlsReport.Report.Start()

        XlsReport.Report.File()

        ' Running totals. Only rows with the three KoteiCode values checked below add to them, so
        ' the total row sums those rows, not every printed row.
        Dim sTotalTB As Decimal = 0           '//TB
        Dim sNaibuTorihiki As Decimal = 0           '//内部取引
        Dim sSagakuTB As Decimal = 0           '//差額ＴＢ
        Dim sKazei As Decimal = 0           '//課税計
        Dim sKazei11 As Decimal = 0           '//第1種課税
        Dim skazei12 As Decimal = 0           '//第2種課税
        Dim skazei13 As Decimal = 0           '//第3種課税
        Dim skazei14 As Decimal = 0           '//第4種課税
        Dim skazei15 As Decimal = 0           '//第5種課税
        Dim skazei16 As Decimal = 0           '//第6種課税
        Dim sHikazei As Decimal = 0           '//非課税
        Dim sFukazei As Decimal = 0           '//不課税

        '//見出し印刷
        If KaniNextPage(yyyymm) <> ErrorNo._Normal Then
            ' On failure, the error text from XlsReport is shown and the method returns before any
            ' row, total or preview is produced.
            MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' The outer Try has no Catch. Its Finally writes the total row even when an Exit Sub
        ' inside the loop leaves early, but the method then returns without showing the preview.
        Try
            For i = 0 To PrintList.Count - 1
                ' An exception for one entry is written to the console and the loop moves on, and
                ' the progress step after the inner Try still runs.
                Try
                    stData = PrintList.Item(i)
                    ' For any UserType other than 9, entries with PrintFlag False and TB of zero
                    ' are skipped; for UserType 9 every entry is printed. Apart from this filter,
                    ' the two branches write the same cells in the same way.
                    If UserType <> 9 Then
                        If stData.PrintFlag = False And stData.TB = 0 Then GoTo NextData

                        ' The account name is always written, but amounts only when KoteiCode is
                        ' positive, so a row with KoteiCode zero or less shows just the name.
                        XlsReport.Cell("**科目名", 0, gcnt).Value = ClassKamoku.SpaceKamokuName(stData.KamokuType, stData.KamokuName)

                        If stData.KoteiCode > 0 Then
                            XlsReport.Cell("**T／B", 0, gcnt).Value = stData.TB
                            XlsReport.Cell("**内部取引等除去", 0, gcnt).Value = stData.NaibuTorihiki
                            XlsReport.Cell("**内部取引等除去後", 0, gcnt).Value = stData.SagakuTB
                            ' The 課税 column is Kazei plus the six kazei111 to kazei116 amounts.
                            ' For example, Kazei 100 with kazei111 20 and kazei113 30 prints 150.
                            ' The 不課税 column likewise adds Fukazei and Fukazei1 to Fukazei3.
                            XlsReport.Cell("**課税", 0, gcnt).Value = stData.Kazei + stData.kazei111 + stData.kazei112 + stData.kazei113 + stData.kazei114 + stData.kazei115 + stData.kazei116
                            XlsReport.Cell("**第1種", 0, gcnt).Value = stData.kazei111
                            XlsReport.Cell("**第2種", 0, gcnt).Value = stData.kazei112
                            XlsReport.Cell("**第3種", 0, gcnt).Value = stData.kazei113
                            XlsReport.Cell("**第4種", 0, gcnt).Value = stData.kazei114
                            XlsReport.Cell("**第5種", 0, gcnt).Value = stData.kazei115
                            XlsReport.Cell("**第6種", 0, gcnt).Value = stData.kazei116
                            XlsReport.Cell("**非課税", 0, gcnt).Value = stData.Hikazei1
                            XlsReport.Cell("**不課税", 0, gcnt).Value = stData.Fukazei + stData.Fukazei1 + stData.Fukazei2 + stData.Fukazei3
                        End If

                        ' Rows with these three KoteiCode values are shaded with LO across all
                        ' thirteen columns and added to the totals. Every other row is printed
                        ' unshaded and left out of the totals.
                        If stData.KoteiCode = 980001 OrElse stData.KoteiCode = 980101 OrElse stData.KoteiCode = 980201 Then

                            Dim LO As VBReport7.xlColor = CType(&H70000029, VBReport7.xlColor)
                            XlsReport.Cell("**科目名", 0, gcnt).Attr.BackColor = LO
                            XlsReport.Cell("**T／B", 0, gcnt).Attr.BackColor = LO
                            XlsReport.Cell("**内部取引等除去", 0, gcnt).Attr.BackColor = LO
                            XlsReport.Cell("**内部取引等除去後", 0, gcnt).Attr.BackColor = LO
                            XlsReport.Cell("**課税", 0, gcnt).Attr.BackColor = LO
                            XlsReport.Cell("**第1種", 0, gcnt).Attr.BackColor = LO
                            XlsReport.Cell("**第2種", 0, gcnt).Attr.BackColor = LO
                            XlsReport.Cell("**第3種", 0, gcnt).Attr.BackColor = LO
                            XlsReport.Cell("**第4種", 0, gcnt).Attr.BackColor = LO
                            XlsReport.Cell("**第5種", 0, gcnt).Attr.BackColor = LO
                            XlsReport.Cell("**第6種", 0, gcnt).Attr.BackColor = LO
                            XlsReport.Cell("**非課税", 0, gcnt).Attr.BackColor = LO
                            XlsReport.Cell("**不課税", 0, gcnt).Attr.BackColor = LO
                            sTotalTB = sTotalTB + stData.TB
                            sNaibuTorihiki = sNaibuTorihiki + stData.NaibuTorihiki
                            sSagakuTB = sSagakuTB + stData.SagakuTB
                            sKazei = sKazei + stData.Kazei + stData.kazei111 + stData.kazei112 + stData.kazei113 + stData.kazei114 + stData.kazei115 + stData.kazei116
                            sKazei11 = sKazei11 + stData.kazei111
                            skazei12 = skazei12 + stData.kazei112
                            skazei13 = skazei13 + stData.kazei113
                            skazei14 = skazei14 + stData.kazei114
                            skazei15 = skazei15 + stData.kazei115
                            skazei16 = skazei16 + stData.kazei116
                            sHikazei = sHikazei + stData.Hikazei1
                            sFukazei = sFukazei + stData.Fukazei + stData.Fukazei1 + stData.Fukazei2 + stData.Fukazei3
                        End If

                        ' A bottom border is drawn over columns B to N on sheet row gcnt + 7, so
                        ' gcnt 0 gives "B7:N7". The last row of a page, gcnt 36, gets no border.
                        If gcnt < iB - 1 Then
                            strbr = "B" & gcnt + 7 & ":N" & gcnt + 7
                            XlsReport.Cell(strbr).Attr.LineBottom(CType(&H7000000, VBReport7.BorderStyle), CType(&H70000000, VBReport7.xlColor))
                        End If

                        gcnt = gcnt + 1

                        ' When the page is full, it is ended and the next heading page is started,
                        ' and writing resumes at row 0.
                        If gcnt >= iB Then
                            gcnt = 0
                            XlsReport.Page.End()
                            If KaniNextPage(yyyymm) <> ErrorNo._Normal Then
                                MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit Sub
                            End If
                        End If
                        ' Jumps to the label at the end of the inner Try so the UserType 9 code
                        ' below is not run a second time for this entry.
                        GoTo NextData
                    End If

                    ' Reached only when UserType is 9, with no entry skipped. The rest matches the
                    ' branch above.
                    XlsReport.Cell("**科目名", 0, gcnt).Value = ClassKamoku.SpaceKamokuName(stData.KamokuType, stData.KamokuName)

                    If stData.KoteiCode > 0 Then
                        XlsReport.Cell("**T／B", 0, gcnt).Value = stData.TB
                        XlsReport.Cell("**内部取引等除去", 0, gcnt).Value = stData.NaibuTorihiki
                        XlsReport.Cell("**内部取引等除去後", 0, gcnt).Value = stData.SagakuTB
                        XlsReport.Cell("**課税", 0, gcnt).Value = stData.Kazei + stData.kazei111 + stData.kazei112 + stData.kazei113 + stData.kazei114 + stData.kazei115 + stData.kazei116
                        XlsReport.Cell("**第1種", 0, gcnt).Value = stData.kazei111
                        XlsReport.Cell("**第2種", 0, gcnt).Value = stData.kazei112
                        XlsReport.Cell("**第3種", 0, gcnt).Value = stData.kazei113
                        XlsReport.Cell("**第4種", 0, gcnt).Value = stData.kazei114
                        XlsReport.Cell("**第5種", 0, gcnt).Value = stData.kazei115
                        XlsReport.Cell("**第6種", 0, gcnt).Value = stData.kazei116
                        XlsReport.Cell("**非課税", 0, gcnt).Value = stData.Hikazei1
                        XlsReport.Cell("**不課税", 0, gcnt).Value = stData.Fukazei + stData.Fukazei1 + stData.Fukazei2 + stData.Fukazei3
                    End If

                    If stData.KoteiCode = 980001 OrElse stData.KoteiCode = 980101 OrElse stData.KoteiCode = 980201 Then

                        Dim LO As VBReport7.xlColor = CType(&H70000029, VBReport7.xlColor)
                        XlsReport.Cell("**科目名", 0, gcnt).Attr.BackColor = LO
                        XlsReport.Cell("**T／B", 0, gcnt).Attr.BackColor = LO
                        XlsReport.Cell("**内部取引等除去", 0, gcnt).Attr.BackColor = LO
                        XlsReport.Cell("**内部取引等除去後", 0, gcnt).Attr.BackColor = LO
                        XlsReport.Cell("**課税", 0, gcnt).Attr.BackColor = LO
                        XlsReport.Cell("**第1種", 0, gcnt).Attr.BackColor = LO
                        XlsReport.Cell("**第2種", 0, gcnt).Attr.BackColor = LO
                        XlsReport.Cell("**第3種", 0, gcnt).Attr.BackColor = LO
                        XlsReport.Cell("**第4種", 0, gcnt).Attr.BackColor = LO
                        XlsReport.Cell("**第5種", 0, gcnt).Attr.BackColor = LO
                        XlsReport.Cell("**第6種", 0, gcnt).Attr.BackColor = LO
                        XlsReport.Cell("**非課税", 0, gcnt).Attr.BackColor = LO
                        XlsReport.Cell("**不課税", 0, gcnt).Attr.BackColor = LO
                        sTotalTB = sTotalTB + stData.TB
                        sNaibuTorihiki = sNaibuTorihiki + stData.NaibuTorihiki
                        sSagakuTB = sSagakuTB + stData.SagakuTB
                        sKazei = sKazei + stData.Kazei + stData.kazei111 + stData.kazei112 + stData.kazei113 + stData.kazei114 + stData.kazei115 + stData.kazei116
                        sKazei11 = sKazei11 + stData.kazei111
                        skazei12 = skazei12 + stData.kazei112
                        skazei13 = skazei13 + stData.kazei113
                        skazei14 = skazei14 + stData.kazei114
                        skazei15 = skazei15 + stData.kazei115
                        skazei16 = skazei16 + stData.kazei116
                        sHikazei = sHikazei + stData.Hikazei1
                        sFukazei = sFukazei + stData.Fukazei + stData.Fukazei1 + stData.Fukazei2 + stData.Fukazei3
                    End If

                    If gcnt < iB - 1 Then
                        strbr = "B" & gcnt + 7 & ":N" & gcnt + 7
                        XlsReport.Cell(strbr).Attr.LineBottom(CType(&H7000000, VBReport7.BorderStyle), CType(&H70000000, VBReport7.xlColor))
                    End If

                    gcnt = gcnt + 1

                    If gcnt >= iB Then
                        gcnt = 0
                        XlsReport.Page.End()
                        If KaniNextPage(yyyymm) <> ErrorNo._Normal Then
                            MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                    End If

' Both the skip and the end of the first branch land here, still inside the inner Try, so the
' progress step after it runs for every entry.
NextData:
                Catch ex As Exception
                    Console.Write(ex.Message)
                End Try
                ' Steps by one per entry whether it was printed, skipped or failed.
                ProgressBar1.Value = ProgressBar1.Value + 1
            Next
        Finally
            '//合計行の印刷
            XlsReport.Cell("**科目名", 0, gcnt).Value = "　収　入　合　計"
            ' The total row goes at the current gcnt, the row after the last printed one. If the
            ' last data row just filled a page, gcnt was reset to 0 and the total lands on the
            ' first row of the new page.
            XlsReport.Cell("**T／B", 0, gcnt).Value = sTotalTB
            XlsReport.Cell("**内部取引等除去", 0, gcnt).Value = sNaibuTorihiki
            XlsReport.Cell("**内部取引等除去後", 0, gcnt).Value = sSagakuTB
            XlsReport.Cell("**課税", 0, gcnt).Value = sKazei
            XlsReport.Cell("**第1種", 0, gcnt).Value = sKazei11
            XlsReport.Cell("**第2種", 0, gcnt).Value = skazei12
            XlsReport.Cell("**第3種", 0, gcnt).Value = skazei13
            XlsReport.Cell("**第4種", 0, gcnt).Value = skazei14
            XlsReport.Cell("**第5種", 0, gcnt).Value = skazei15
            XlsReport.Cell("**第6種", 0, gcnt).Value = skazei16
            XlsReport.Cell("**非課税", 0, gcnt).Value = sHikazei
            XlsReport.Cell("**不課税", 0, gcnt).Value = sFukazei

            ' The total row gets its own shade, LO1, separate from the LO used for the totalled
            ' rows.
            Dim LO1 As VBReport7.xlColor = CType(&H70000016, VBReport7.xlColor)
            XlsReport.Cell("**科目名", 0, gcnt).Attr.BackColor = LO1
            XlsReport.Cell("**T／B", 0, gcnt).Attr.BackColor = LO1
            XlsReport.Cell("**内部取引等除去", 0, gcnt).Attr.BackColor = LO1
            XlsReport.Cell("**内部取引等除去後", 0, gcnt).Attr.BackColor = LO1
            XlsReport.Cell("**課税", 0, gcnt).Attr.BackColor = LO1
            XlsReport.Cell("**第1種", 0, gcnt).Attr.BackColor = LO1
            XlsReport.Cell("**第2種", 0, gcnt).Attr.BackColor = LO1
            XlsReport.Cell("**第3種", 0, gcnt).Attr.BackColor = LO1
            XlsReport.Cell("**第4種", 0, gcnt).Attr.BackColor = LO1
            XlsReport.Cell("**第5種", 0, gcnt).Attr.BackColor = LO1
            XlsReport.Cell("**第6種", 0, gcnt).Attr.BackColor = LO1
            XlsReport.Cell("**非課税", 0, gcnt).Attr.BackColor = LO1
            XlsReport.Cell("**不課税", 0, gcnt).Attr.BackColor = LO1

            ' The same border rule as for data rows applies, so a total on row 36 has no bottom
            ' line.
            If gcnt < iB - 1 Then
                strbr = "B" & gcnt + 7 & ":N" & gcnt + 7
                XlsReport.Cell(strbr).Attr.LineBottom(CType(&H7000000, VBReport7.BorderStyle), CType(&H70000000, VBReport7.xlColor))
            End If
        End Try

        ' Sets the bar full. In normal flow it is already full, because each entry added one step.
        ProgressBar1.Value = ProgressBar1.Maximum

        ' Closes the page that holds the total row, then the report, before the page count and
        ' document are read for the preview.
        XlsReport.Page.End()
        XlsReport.Report.End()
        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document

        ' Shown modally with this form as owner, so the method returns only after the preview is
        ' closed.
        _viewerControl.ShowDialog(Me)
    End Sub

End Class
