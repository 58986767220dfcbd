' Fills the Excel template 分類表.XLT with one row per income-classification record from PrintList,
' then shows the result in a maximized preview dialog titled with the year and month taken from
' yyyymm. Each row is placed at PrtLine, a 0-based offset within a page of 34 rows.
' HonsokuNextPage opens a page and XlsReport.Page.End closes it, so every page break is Page.End
' followed by HonsokuNextPage. Records whose KoteiCode is one of three listed codes are shaded and
' added to running totals, which the Finally block writes as a differently shaded summary row. The
' calls must run in this order: Report.Start, Report.File, the pages, a last Page.End, Report.End,
' then the document is handed to the viewer.
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports AdvanceSoftware.VBReport7
Imports AdvanceSoftware.VBReport7.Xls

Partial Friend Class frmMon_Tax
    Inherits System.Windows.Forms.Form

	'収入分類表(本則)EXCEL出力
    Private Sub Honsoku_XLSPrint(ByRef PrintList As ArrayList, ByRef yyyymm As Integer)

        ' MaxLine is the number of detail rows per page, and PrtLine is the next free row on the
        ' current page, from 0 to MaxLine - 1.
        Dim MaxLine As Integer
        Dim PrtLine As Integer
        Dim R As Integer
        Dim rec As stSyuunyuu
        ' Running totals, which only receive records whose KoteiCode is 980001, 980101 or 980201.
        Dim SumTB, SumNaibuTorihiki, SumSagakuTB As Decimal
        Dim SumKazei, SumHikazei1, SumFukazei, SumFukazei1, SumFukazei2, SumFukazei3 As Decimal
        Dim strPColumn As String

        PrtLine = 0
        strPColumn = ""
        MaxLine = 34

        lblNowCalcu.Text = " 収入分類表(本則課税) 印刷中．．．"
        ' DoEvents lets the label repaint before the long loop blocks the UI thread.
        System.Windows.Forms.Application.DoEvents()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ProgressBar1.Maximum = PrintList.Count
        ProgressBar1.Value = 0

        ' The template is loaded from the P_XLT folder under the application's own directory, so
        ' it must ship beside the executable.
        XlsReport = New XlsReport
        XlsReport.FileName = My.Application.Info.DirectoryPath & "\\P_XLT\分類表.XLT"

        _viewerControl = New PPLib.frmPreview
        CType(_viewerControl, System.Windows.Forms.Form).WindowState = System.Windows.Forms.FormWindowState.Maximized
        _viewerControl.ViewerControl1.Clear()
        ' The title splits yyyymm into year and month. For example, 202503 / 100 = 2025.03, which
        ' CInt turns into 2025, and 202503 Mod 100 = 3, giving "2025年3月".
        _viewerControl.DocumentTitle = (CInt(yyyymm / 100)) & "年" & (yyyymm Mod 100) & _
            "月  収入分類表（本則課税）"

        '帳票の印刷開始
        XlsReport.Report.Start()

        XlsReport.Report.File()

        SumTB = 0
        SumNaibuTorihiki = 0
        SumSagakuTB = 0

        SumKazei = 0
        SumHikazei1 = 0

        SumFukazei = 0
        SumFukazei1 = 0
        SumFukazei2 = 0
        SumFukazei3 = 0

        ' The first page is opened before the loop. If this fails, the method returns before the
        ' Try, so no totals are written, the report is not ended and the viewer is not shown.
        If HonsokuNextPage(yyyymm) <> ErrorNo.Success Then
            MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName,
                            Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Stop)
            Exit Sub
        End If


        ' The outer Try exists so that its Finally writes the totals row even when an Exit Sub
        ' inside the loop leaves early.
        Try

            For R = 0 To PrintList.Count - 1

                ' Per-record Try: any exception, such as a failed conversion of PrintList(R) to
                ' stSyuunyuu, is written to the console and the loop moves on to the next record.
                Try

                    rec = PrintList(R)

                    ' The two branches differ. Here only records with PrintFlag set or a nonzero
                    ' TB are printed, and a full page is broken before the next row is written. In
                    ' the UserType 9 branch every record is printed, and the break happens right
                    ' after the 34th row.
                    If UserType <> 9 Then
                        If rec.PrintFlag Or rec.TB <> 0 Then
                            ' When PrtLine reaches 34 the current page is full, so it is closed
                            ' and a new one opened before this row is written at offset 0.
                            If PrtLine > MaxLine - 1 Then
                                PrtLine = 0

                                XlsReport.Page.End()
                                If HonsokuNextPage(yyyymm) <> ErrorNo.Success Then
                                    MessageBox.Show(Me, XlsReport.ErrorMessage, System.Windows.Forms.Application.ProductName,
                                                    Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Stop)
                                    Exit Sub
                                End If

                            End If

                            ' Each named template cell is offset down by PrtLine rows, so all ten
                            ' columns of a record land on the same sheet row.
                            XlsReport.Cell("**科目名", 0, PrtLine).Value = ClassKamoku.SpaceKamokuName(rec.KamokuType, rec.KamokuName)
                            ' A record with KoteiCode zero or less shows only its name, and its
                            ' amount cells are set to empty strings rather than zeros.
                            If rec.KoteiCode > 0 Then
                                XlsReport.Cell("**T／B", 0, PrtLine).Value = rec.TB
                                XlsReport.Cell("**内部取引等除去", 0, PrtLine).Value = rec.NaibuTorihiki
                                XlsReport.Cell("**内部取引等除去後", 0, PrtLine).Value = rec.SagakuTB

                                ' The 課税 cell is the sum of Kazei and kazei111 through kazei115.
                                XlsReport.Cell("**課税", 0, PrtLine).Value = rec.Kazei + rec.kazei111 + rec.kazei112 + rec.kazei113 + rec.kazei114 + rec.kazei115
                                XlsReport.Cell("**非課税", 0, PrtLine).Value = rec.Hikazei1
                                ' 不課税 is the total of Fukazei and its three parts, and the next
                                ' three cells repeat those parts on their own. For example,
                                ' Fukazei 100, Fukazei1 20, Fukazei2 30 and Fukazei3 0 give 150
                                ' here and 20, 30 and 0 in the following cells.
                                XlsReport.Cell("**不課税", 0, PrtLine).Value = rec.Fukazei + rec.Fukazei1 + rec.Fukazei2 + rec.Fukazei3
                                XlsReport.Cell("**課税に係る", 0, PrtLine).Value = rec.Fukazei1
                                XlsReport.Cell("**使途不特定", 0, PrtLine).Value = rec.Fukazei2
                                XlsReport.Cell("**特定収入以外", 0, PrtLine).Value = rec.Fukazei3
                            Else
                                XlsReport.Cell("**T／B", 0, PrtLine).Value = ""
                                XlsReport.Cell("**内部取引等除去", 0, PrtLine).Value = ""
                                XlsReport.Cell("**内部取引等除去後", 0, PrtLine).Value = ""

                                XlsReport.Cell("**課税", 0, PrtLine).Value = ""
                                XlsReport.Cell("**非課税", 0, PrtLine).Value = ""
                                XlsReport.Cell("**不課税", 0, PrtLine).Value = ""
                                XlsReport.Cell("**課税に係る", 0, PrtLine).Value = ""
                                XlsReport.Cell("**使途不特定", 0, PrtLine).Value = ""
                                XlsReport.Cell("**特定収入以外", 0, PrtLine).Value = ""

                            End If

                            ' Only these three codes are shaded and counted in the totals, so the
                            ' totals row reflects those rows alone, not every printed row.
                            If rec.KoteiCode = 980001 Or rec.KoteiCode = 980101 Or rec.KoteiCode = 980201 Then

                                Dim attr As xlColor = &H70000029
                                XlsReport.Cell("**科目名", 0, PrtLine).Attr.BackColor = attr
                                XlsReport.Cell("**T／B", 0, PrtLine).Attr.BackColor = attr
                                XlsReport.Cell("**内部取引等除去", 0, PrtLine).Attr.BackColor = attr
                                XlsReport.Cell("**内部取引等除去後", 0, PrtLine).Attr.BackColor = attr

                                XlsReport.Cell("**課税", 0, PrtLine).Attr.BackColor = attr
                                XlsReport.Cell("**非課税", 0, PrtLine).Attr.BackColor = attr
                                XlsReport.Cell("**不課税", 0, PrtLine).Attr.BackColor = attr
                                XlsReport.Cell("**課税に係る", 0, PrtLine).Attr.BackColor = attr
                                XlsReport.Cell("**使途不特定", 0, PrtLine).Attr.BackColor = attr
                                XlsReport.Cell("**特定収入以外", 0, PrtLine).Attr.BackColor = attr

                                SumTB = SumTB + rec.TB
                                SumNaibuTorihiki = SumNaibuTorihiki + rec.NaibuTorihiki
                                SumSagakuTB = SumSagakuTB + rec.SagakuTB

                                ' The totals use the same combinations as the cells above, so each
                                ' totals cell equals the sum of the shaded rows in its column.
                                SumKazei = SumKazei + rec.Kazei + rec.kazei111 + rec.kazei112 + rec.kazei113 + rec.kazei114 + rec.kazei115
                                SumHikazei1 = SumHikazei1 + rec.Hikazei1

                                SumFukazei = SumFukazei + rec.Fukazei + rec.Fukazei1 + rec.Fukazei2 + rec.Fukazei3
                                SumFukazei1 = SumFukazei1 + rec.Fukazei1
                                SumFukazei2 = SumFukazei2 + rec.Fukazei2
                                SumFukazei3 = SumFukazei3 + rec.Fukazei3

                            End If

                            ' A hair line is drawn under every row except the last slot on a page
                            ' (PrtLine 33).
                            If PrtLine < MaxLine - 1 Then
                                ' Sheet rows start at 7 for offset 0. For example, PrtLine 0 gives
                                ' "B7:K7" and PrtLine 33 would give "B40:K40".
                                strPColumn = "B" & (PrtLine + 7) & ":K" & (PrtLine + 7)
                                XlsReport.Cell(strPColumn).Attr.LineBottom(BorderStyle.Hair, &H70000000)
                            End If

                            PrtLine = PrtLine + 1
                        End If
                    Else
                        ' With UserType 9 there is no PrintFlag or TB filter, and the writing,
                        ' shading and totalling match the other branch.
                        XlsReport.Cell("**科目名", 0, PrtLine).Value = ClassKamoku.SpaceKamokuName(rec.KamokuType, rec.KamokuName)
                        If rec.KoteiCode > 0 Then
                            XlsReport.Cell("**T／B", 0, PrtLine).Value = rec.TB
                            XlsReport.Cell("**内部取引等除去", 0, PrtLine).Value = rec.NaibuTorihiki
                            XlsReport.Cell("**内部取引等除去後", 0, PrtLine).Value = rec.SagakuTB

                            XlsReport.Cell("**課税", 0, PrtLine).Value = rec.Kazei + rec.kazei111 + rec.kazei112 + rec.kazei113 + rec.kazei114 + rec.kazei115
                            XlsReport.Cell("**非課税", 0, PrtLine).Value = rec.Hikazei1
                            XlsReport.Cell("**不課税", 0, PrtLine).Value = rec.Fukazei + rec.Fukazei1 + rec.Fukazei2 + rec.Fukazei3
                            XlsReport.Cell("**課税に係る", 0, PrtLine).Value = rec.Fukazei1
                            XlsReport.Cell("**使途不特定", 0, PrtLine).Value = rec.Fukazei2
                            XlsReport.Cell("**特定収入以外", 0, PrtLine).Value = rec.Fukazei3
                        Else
                            XlsReport.Cell("**T／B", 0, PrtLine).Value = ""
                            XlsReport.Cell("**内部取引等除去", 0, PrtLine).Value = ""
                            XlsReport.Cell("**内部取引等除去後", 0, PrtLine).Value = ""

                            XlsReport.Cell("**課税", 0, PrtLine).Value = ""
                            XlsReport.Cell("**非課税", 0, PrtLine).Value = ""
                            XlsReport.Cell("**不課税", 0, PrtLine).Value = ""
                            XlsReport.Cell("**課税に係る", 0, PrtLine).Value = ""
                            XlsReport.Cell("**使途不特定", 0, PrtLine).Value = ""
                            XlsReport.Cell("**特定収入以外", 0, PrtLine).Value = ""
                        End If

                        If rec.KoteiCode = 980001 Or rec.KoteiCode = 980101 Or rec.KoteiCode = 980201 Then

                            Dim attr As xlColor = &H70000029
                            XlsReport.Cell("**科目名", 0, PrtLine).Attr.BackColor = attr
                            XlsReport.Cell("**T／B", 0, PrtLine).Attr.BackColor = attr
                            XlsReport.Cell("**内部取引等除去", 0, PrtLine).Attr.BackColor = attr
                            XlsReport.Cell("**内部取引等除去後", 0, PrtLine).Attr.BackColor = attr

                            XlsReport.Cell("**課税", 0, PrtLine).Attr.BackColor = attr
                            XlsReport.Cell("**非課税", 0, PrtLine).Attr.BackColor = attr
                            XlsReport.Cell("**不課税", 0, PrtLine).Attr.BackColor = attr
                            XlsReport.Cell("**課税に係る", 0, PrtLine).Attr.BackColor = attr
                            XlsReport.Cell("**使途不特定", 0, PrtLine).Attr.BackColor = attr
                            XlsReport.Cell("**特定収入以外", 0, PrtLine).Attr.BackColor = attr

                            SumTB = SumTB + rec.TB
                            SumNaibuTorihiki = SumNaibuTorihiki + rec.NaibuTorihiki
                            SumSagakuTB = SumSagakuTB + rec.SagakuTB

                            SumKazei = SumKazei + rec.Kazei + rec.kazei111 + rec.kazei112 + rec.kazei113 + rec.kazei114 + rec.kazei115
                            SumHikazei1 = SumHikazei1 + rec.Hikazei1

                            SumFukazei = SumFukazei + rec.Fukazei + rec.Fukazei1 + rec.Fukazei2 + rec.Fukazei3
                            SumFukazei1 = SumFukazei1 + rec.Fukazei1
                            SumFukazei2 = SumFukazei2 + rec.Fukazei2
                            SumFukazei3 = SumFukazei3 + rec.Fukazei3

                        End If

                        If PrtLine < MaxLine - 1 Then
                            strPColumn = "B" & (PrtLine + 7) & ":K" & (PrtLine + 7)
                            XlsReport.Cell(strPColumn).Attr.LineBottom(BorderStyle.Hair, &H70000000)
                        End If

                        PrtLine = PrtLine + 1

                        ' The page is broken as soon as it fills. If the last record fills the
                        ' page, a fresh page is opened and the totals row lands at offset 0 of
                        ' that page.
                        If PrtLine > MaxLine - 1 Then
                            PrtLine = 0

                            XlsReport.Page.End()
                            If HonsokuNextPage(yyyymm) <> ErrorNo.Success Then
                                MessageBox.Show(Me, XlsReport.ErrorMessage, System.Windows.Forms.Application.ProductName,
                                                Windows.Forms.MessageBoxButtons.OK, Windows.Forms.MessageBoxIcon.Stop)
                                Exit Sub
                            End If
                        End If
                    End If

                Catch ex As Exception
                    ' The error is only logged, and the progress bar still advances for the failed
                    ' record.
                    Console.Write(ex.Message)
                End Try

                ProgressBar1.Value = ProgressBar1.Value + 1
            Next

        Finally
            ' Written at the current PrtLine, right below the last detail row. This also happens
            ' when the loop ended early through Exit Sub, because Finally always runs.
            XlsReport.Cell("**科目名", 0, PrtLine).Value = "　収　入　合　計"
            XlsReport.Cell("**T／B", 0, PrtLine).Value = SumTB
            XlsReport.Cell("**内部取引等除去", 0, PrtLine).Value = SumNaibuTorihiki
            XlsReport.Cell("**内部取引等除去後", 0, PrtLine).Value = SumSagakuTB

            XlsReport.Cell("**課税", 0, PrtLine).Value = SumKazei
            XlsReport.Cell("**非課税", 0, PrtLine).Value = SumHikazei1
            XlsReport.Cell("**不課税", 0, PrtLine).Value = SumFukazei
            XlsReport.Cell("**課税に係る", 0, PrtLine).Value = SumFukazei1
            XlsReport.Cell("**使途不特定", 0, PrtLine).Value = SumFukazei2
            XlsReport.Cell("**特定収入以外", 0, PrtLine).Value = SumFukazei3

            ' The totals row uses a different background value from the highlighted detail rows so
            ' it stands apart from them.
            Dim attr2 As xlColor = &H70000016
            XlsReport.Cell("**科目名", 0, PrtLine).Attr.BackColor = attr2
            XlsReport.Cell("**T／B", 0, PrtLine).Attr.BackColor = attr2
            XlsReport.Cell("**内部取引等除去", 0, PrtLine).Attr.BackColor = attr2
            XlsReport.Cell("**内部取引等除去後", 0, PrtLine).Attr.BackColor = attr2

            XlsReport.Cell("**課税", 0, PrtLine).Attr.BackColor = attr2
            XlsReport.Cell("**非課税", 0, PrtLine).Attr.BackColor = attr2
            XlsReport.Cell("**不課税", 0, PrtLine).Attr.BackColor = attr2
            XlsReport.Cell("**課税に係る", 0, PrtLine).Attr.BackColor = attr2
            XlsReport.Cell("**使途不特定", 0, PrtLine).Attr.BackColor = attr2
            XlsReport.Cell("**特定収入以外", 0, PrtLine).Attr.BackColor = attr2

            ' The same bottom-border rule as the detail rows, so a totals row in the last slot of
            ' a page gets no hair line.
            If PrtLine < MaxLine - 1 Then
                strPColumn = "B" & (PrtLine + 7) & ":K" & (PrtLine + 7)
                XlsReport.Cell(strPColumn).Attr.LineBottom(BorderStyle.Hair, &H70000000)
            End If

        End Try


        ' Forces the bar to full, since skipped records and failed records all advance it by one
        ' but an early exit would leave it short.
        ProgressBar1.Value = ProgressBar1.Maximum

        ' Closes the page that holds the totals row. Report.End must come after it.
        XlsReport.Page.End()

        '帳票の印刷終了
        XlsReport.Report.End()

        ' The page count and the finished document are only available after Report.End, so they
        ' are passed to the viewer here.
        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document

        ' Shown modally with this form as owner, so the method returns only after the preview is
        ' closed.
        CType(_viewerControl, System.Windows.Forms.Form).ShowDialog(Me)

    End Sub

End Class
