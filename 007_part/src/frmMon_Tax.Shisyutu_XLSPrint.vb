' Builds a monthly expenditure classification sheet from a list of account rows, fills an Excel
' report template through VBReport, and shows the result in a maximized modal preview window.
' Shisyutu_XLSPrint walks PrintList in order and writes each eligible row into the template's
' named cells at a running row offset. It accumulates column totals from a few specially coded
' rows and starts a new page through ShisyutuNextPage whenever the page's row budget is used up.
' After the loop it writes a totals row, closes the page and report, and hands the finished
' document to the preview form, reporting progress on ProgressBar1 and lblNowCalcu.
Imports AdvanceSoftware.VBReport7

Partial Friend Class frmMon_Tax
    Inherits System.Windows.Forms.Form

#Region "年月データ"
#End Region

#Region "  印刷メソッド   "

    ''' <summary>
    ''' Each PrintList element is cast to stShisyutu, and yyyymm packs year and month as
    ''' year*100+month for the preview title and ShisyutuNextPage. Neither argument is changed here
    ''' despite ByRef. The method replaces the form fields XlsReport and _viewerControl on every
    ''' call.
    ''' </summary>
    Private Sub Shisyutu_XLSPrint(ByRef PrintList As ArrayList, ByRef yyyymm As Integer)
        Dim bp As String
        Dim HyoudaiNo As Integer = 0
        ' gPrintLine is the number of data rows per page, set to 34 below, so HyoudaiNo runs from
        ' 0 to 33 on each page.
        Dim gPrintLine As Integer
        Dim JoseiMae As Decimal
        Dim Joseigo As Decimal '69.7.25
        Dim Hojyokin As Decimal
        Dim hikousyonin As Decimal
        Dim MusyusyaFutan As Decimal
        Dim Syuhi As Decimal '69.7.25

        Dim Kazei1 As Decimal
        Dim Kazei2 As Decimal


        bp = ""
        gPrintLine = 34

        'ステータスバーにメッセージを表示する
        lblNowCalcu.Text = " 支出分類表 印刷中．．．"
        ' DoEvents lets the status label repaint before the long loop blocks the UI thread.
        System.Windows.Forms.Application.DoEvents()

        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        'ProgressBarのMaximum値/ Value値の設定
        ProgressBar1.Maximum = PrintList.Count
        ProgressBar1.Value = 0

        XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport()
        ' The template path is built from the executable's folder, so the P_XLT folder must sit
        ' beside the application.
        XlsReport.FileName = My.Application.Info.DirectoryPath & "\\P_XLT\分類表.XLT"
        _viewerControl = New PPLib.frmPreview()
        CType(_viewerControl, Form).WindowState = FormWindowState.Maximized
        _viewerControl.ViewerControl1.Clear()
        ' The month part adds at most 0.12 to yyyymm / 100, so CInt's rounding always lands on the
        ' year; Mod 100 gives the month, and a month part of 7 yields the text 7 with no leading
        ' zero.
        _viewerControl.DocumentTitle = CStr(CInt(yyyymm / 100)) & "年" & CStr(yyyymm Mod 100) & "月  支出分類表"
        ' Report.Start and Report.File must run before any page is opened; ShisyutuNextPage then
        ' opens the first page just below.
        XlsReport.Report.Start()
        XlsReport.Report.File()


        'それぞれ０に初期化
        JoseiMae = 0
        Joseigo = 0 '69.7.25
        Hojyokin = 0
        hikousyonin = 0
        MusyusyaFutan = 0
        Syuhi = 0 '69.7.25

        Kazei1 = 0
        Kazei2 = 0

        ' A nonzero return from ShisyutuNextPage is treated as failure, so the method stops, shows
        ' the report's own error message and previews nothing.
        If ShisyutuNextPage(yyyymm) <> 0 Then
            MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim ps As Integer
        Dim stData As frmMon_Tax.stShisyutu
        Dim bcol As xlColor
        Try
            ' Rows print in list order, and HyoudaiNo is the row offset within the current page
            ' while the totals accumulate across all pages.
            For ps = 0 To PrintList.Count - 1
                Try
                    stData = PrintList(ps)

                    ' Rows with any of these KoteiCode values are skipped entirely: they are not
                    ' printed, not summed, and do not advance the row counter.
                    If stData.KoteiCode = 980000 Or stData.KoteiCode = 980100 Or stData.KoteiCode = 980200 Or _
                    stData.KoteiCode = 980300 Or stData.KoteiCode = 990310 Or stData.KoteiCode = 980400 Or stData.KoteiCode = 980401 Or stData.KoteiCode = 980402 Then

                    Else
                        ' For UserType 9 every remaining row is printed by the Else branch below.
                        ' For any other user type a row prints only when PrintFlag is set or its
                        ' TB amount is nonzero, so rows failing both tests drop out.
                        If UserType <> 9 Then
                            If stData.PrintFlag = True Or stData.TB <> 0 Then
                                ' Each Cell call addresses the template cell carrying that name,
                                ' shifted down by HyoudaiNo rows with no column shift.
                                XlsReport.Cell("**科目名", 0, HyoudaiNo).Value = ClassKamoku.SpaceKamokuName(stData.KamokuType, stData.KamokuName)
                                ' A KoteiCode of zero or below prints only the name, and the eight
                                ' amount cells get empty strings so no zero shows.
                                If stData.KoteiCode > 0 Then
                                    XlsReport.Cell("**T／B", 0, HyoudaiNo).Value = stData.TB
                                    XlsReport.Cell("**内部取引等除去", 0, HyoudaiNo).Value = stData.NaibuTorihiki
                                    XlsReport.Cell("**内部取引等除去後", 0, HyoudaiNo).Value = stData.SagakuTB
                                    XlsReport.Cell("**課税以外", 0, HyoudaiNo).Value = stData.KazeiIgai
                                    XlsReport.Cell("**A課税支出", 0, HyoudaiNo).Value = stData.Kazei1
                                    XlsReport.Cell("**B非課税支出", 0, HyoudaiNo).Value = stData.kazei2
                                    XlsReport.Cell("**C共通支出", 0, HyoudaiNo).Value = stData.kazei3
                                    XlsReport.Cell("**合計", 0, HyoudaiNo).Value = stData.kazeiTotal
                                Else
                                    XlsReport.Cell("**T／B", 0, HyoudaiNo).Value = ""
                                    XlsReport.Cell("**内部取引等除去", 0, HyoudaiNo).Value = ""
                                    XlsReport.Cell("**内部取引等除去後", 0, HyoudaiNo).Value = ""
                                    XlsReport.Cell("**課税以外", 0, HyoudaiNo).Value = ""
                                    XlsReport.Cell("**A課税支出", 0, HyoudaiNo).Value = ""
                                    XlsReport.Cell("**B非課税支出", 0, HyoudaiNo).Value = ""
                                    XlsReport.Cell("**C共通支出", 0, HyoudaiNo).Value = ""
                                    XlsReport.Cell("**合計", 0, HyoudaiNo).Value = ""
                                End If
                                ' Rows with these three KoteiCode values are shaded in one colour
                                ' across all nine columns and are the only rows summed. Each
                                ' column's value goes into one accumulator in column order, from
                                ' TB into JoseiMae through kazeiTotal into Kazei2.
                                If stData.KoteiCode = 980002 Or stData.KoteiCode = 980102 Or stData.KoteiCode = 980202 Then
                                    bcol = &H70000029
                                    XlsReport.Cell("**科目名", 0, HyoudaiNo).Attr.BackColor = bcol
                                    XlsReport.Cell("**T／B", 0, HyoudaiNo).Attr.BackColor = bcol
                                    XlsReport.Cell("**内部取引等除去", 0, HyoudaiNo).Attr.BackColor = bcol
                                    XlsReport.Cell("**内部取引等除去後", 0, HyoudaiNo).Attr.BackColor = bcol
                                    XlsReport.Cell("**課税以外", 0, HyoudaiNo).Attr.BackColor = bcol
                                    XlsReport.Cell("**A課税支出", 0, HyoudaiNo).Attr.BackColor = bcol
                                    XlsReport.Cell("**B非課税支出", 0, HyoudaiNo).Attr.BackColor = bcol
                                    XlsReport.Cell("**C共通支出", 0, HyoudaiNo).Attr.BackColor = bcol
                                    XlsReport.Cell("**合計", 0, HyoudaiNo).Attr.BackColor = bcol

                                    JoseiMae = JoseiMae + stData.TB
                                    Joseigo = Joseigo + stData.NaibuTorihiki
                                    Hojyokin = Hojyokin + stData.SagakuTB
                                    hikousyonin = hikousyonin + stData.KazeiIgai
                                    MusyusyaFutan = MusyusyaFutan + stData.Kazei1
                                    Syuhi = Syuhi + stData.kazei2
                                    Kazei1 = Kazei1 + stData.kazei3
                                    Kazei2 = Kazei2 + stData.kazeiTotal
                                End If

                                ' A bottom border is drawn under each row except the page's last
                                ' (HyoudaiNo 33), and sheet rows start at 7. Because + binds
                                ' tighter than &, HyoudaiNo 3 gives the range "B10:J10".
                                If HyoudaiNo < gPrintLine - 1 Then
                                    ' 行の最後に線を引く
                                    bp = "B" & HyoudaiNo + 7 & ":" & "J" & HyoudaiNo + 7
                                    XlsReport.Cell(bp).Attr.LineBottom(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, xlColor))
                                End If

                                ' The counter advances only for printed rows, and on reaching 34
                                ' it wraps to 0 so the next row starts a fresh page.
                                HyoudaiNo = HyoudaiNo + 1

                                'もし行数を越えたら改ページ
                                If HyoudaiNo > gPrintLine - 1 Then
                                    HyoudaiNo = 0
                                    ' Page.End closes the full page and ShisyutuNextPage opens the
                                    ' next one. If that fails the method exits, but the Finally
                                    ' block below still runs first.
                                    XlsReport.Page.End()
                                    If ShisyutuNextPage(yyyymm) <> 0 Then
                                        MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        Exit Sub
                                    End If
                                End If
                            End If
                        Else
                            ' Applies the same layout, shading, totals and paging as the branch
                            ' above to every row, without the PrintFlag/TB filter, so a layout
                            ' change made in one branch has to be repeated here.
                            XlsReport.Cell("**科目名", 0, HyoudaiNo).Value = ClassKamoku.SpaceKamokuName(stData.KamokuType, stData.KamokuName)
                            If stData.KoteiCode > 0 Then
                                XlsReport.Cell("**T／B", 0, HyoudaiNo).Value = stData.TB
                                XlsReport.Cell("**内部取引等除去", 0, HyoudaiNo).Value = stData.NaibuTorihiki
                                XlsReport.Cell("**内部取引等除去後", 0, HyoudaiNo).Value = stData.SagakuTB
                                XlsReport.Cell("**課税以外", 0, HyoudaiNo).Value = stData.KazeiIgai
                                XlsReport.Cell("**A課税支出", 0, HyoudaiNo).Value = stData.Kazei1
                                XlsReport.Cell("**B非課税支出", 0, HyoudaiNo).Value = stData.kazei2
                                XlsReport.Cell("**C共通支出", 0, HyoudaiNo).Value = stData.kazei3
                                XlsReport.Cell("**合計", 0, HyoudaiNo).Value = stData.kazeiTotal
                            Else
                                XlsReport.Cell("**T／B", 0, HyoudaiNo).Value = ""
                                XlsReport.Cell("**内部取引等除去", 0, HyoudaiNo).Value = ""
                                XlsReport.Cell("**内部取引等除去後", 0, HyoudaiNo).Value = ""
                                XlsReport.Cell("**課税以外", 0, HyoudaiNo).Value = ""
                                XlsReport.Cell("**A課税支出", 0, HyoudaiNo).Value = ""
                                XlsReport.Cell("**B非課税支出", 0, HyoudaiNo).Value = ""
                                XlsReport.Cell("**C共通支出", 0, HyoudaiNo).Value = ""
                                XlsReport.Cell("**合計", 0, HyoudaiNo).Value = ""
                            End If
                            If stData.KoteiCode = 980002 Or stData.KoteiCode = 980102 Or stData.KoteiCode = 980202 Then
                                bcol = &H70000029
                                XlsReport.Cell("**科目名", 0, HyoudaiNo).Attr.BackColor = bcol
                                XlsReport.Cell("**T／B", 0, HyoudaiNo).Attr.BackColor = bcol
                                XlsReport.Cell("**内部取引等除去", 0, HyoudaiNo).Attr.BackColor = bcol
                                XlsReport.Cell("**内部取引等除去後", 0, HyoudaiNo).Attr.BackColor = bcol
                                XlsReport.Cell("**課税以外", 0, HyoudaiNo).Attr.BackColor = bcol
                                XlsReport.Cell("**A課税支出", 0, HyoudaiNo).Attr.BackColor = bcol
                                XlsReport.Cell("**B非課税支出", 0, HyoudaiNo).Attr.BackColor = bcol
                                XlsReport.Cell("**C共通支出", 0, HyoudaiNo).Attr.BackColor = bcol
                                XlsReport.Cell("**合計", 0, HyoudaiNo).Attr.BackColor = bcol

                                JoseiMae = JoseiMae + stData.TB
                                Joseigo = Joseigo + stData.NaibuTorihiki
                                Hojyokin = Hojyokin + stData.SagakuTB
                                hikousyonin = hikousyonin + stData.KazeiIgai
                                MusyusyaFutan = MusyusyaFutan + stData.Kazei1
                                Syuhi = Syuhi + stData.kazei2
                                Kazei1 = Kazei1 + stData.kazei3
                                Kazei2 = Kazei2 + stData.kazeiTotal
                            End If

                            If HyoudaiNo < gPrintLine - 1 Then
                                ' 行の最後に線を引く
                                bp = "B" & HyoudaiNo + 7 & ":" & "J" & HyoudaiNo + 7
                                XlsReport.Cell(bp).Attr.LineBottom(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, xlColor))
                            End If

                            HyoudaiNo = HyoudaiNo + 1

                            'もし行数を越えたら改ページ
                            If HyoudaiNo > gPrintLine - 1 Then
                                HyoudaiNo = 0
                                XlsReport.Page.End()
                                If ShisyutuNextPage(yyyymm) <> 0 Then
                                    MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ' A row that throws, for example when its element is not a stShisyutu, is
                    ' written to the console and skipped, and the loop goes on with the progress
                    ' bar still advancing.
                    Console.Write(ex.Message)
                End Try
                ProgressBar1.Value = ProgressBar1.Value + 1
            Next ps
        Finally

            ' The totals row is written at the current HyoudaiNo, right after the last printed
            ' row; if that row filled a page, the totals land at row 0 of the newly opened page.
            ' As a Finally block this also runs when the loop ends through Exit Sub or an
            ' exception.
            XlsReport.Cell("**科目名", 0, HyoudaiNo).Value = "　支　出　合　計"
            XlsReport.Cell("**T／B", 0, HyoudaiNo).Value = JoseiMae
            XlsReport.Cell("**内部取引等除去", 0, HyoudaiNo).Value = Joseigo
            XlsReport.Cell("**内部取引等除去後", 0, HyoudaiNo).Value = Hojyokin
            XlsReport.Cell("**課税以外", 0, HyoudaiNo).Value = hikousyonin
            XlsReport.Cell("**A課税支出", 0, HyoudaiNo).Value = MusyusyaFutan
            XlsReport.Cell("**B非課税支出", 0, HyoudaiNo).Value = Syuhi
            XlsReport.Cell("**C共通支出", 0, HyoudaiNo).Value = Kazei1
            XlsReport.Cell("**合計", 0, HyoudaiNo).Value = Kazei2

            ' The totals row gets its own shade, different from the colour of the summed rows.
            bcol = &H70000016
            XlsReport.Cell("**科目名", 0, HyoudaiNo).Attr.BackColor = bcol
            XlsReport.Cell("**T／B", 0, HyoudaiNo).Attr.BackColor = bcol
            XlsReport.Cell("**内部取引等除去", 0, HyoudaiNo).Attr.BackColor = bcol
            XlsReport.Cell("**内部取引等除去後", 0, HyoudaiNo).Attr.BackColor = bcol
            XlsReport.Cell("**課税以外", 0, HyoudaiNo).Attr.BackColor = bcol
            XlsReport.Cell("**A課税支出", 0, HyoudaiNo).Attr.BackColor = bcol
            XlsReport.Cell("**B非課税支出", 0, HyoudaiNo).Attr.BackColor = bcol
            XlsReport.Cell("**C共通支出", 0, HyoudaiNo).Attr.BackColor = bcol
            XlsReport.Cell("**合計", 0, HyoudaiNo).Attr.BackColor = bcol

            ' The loop's border rule applies here too, so a totals row on a page's last line gets
            ' no bottom border.
            If HyoudaiNo < gPrintLine - 1 Then
                ' 行の最後に線を引く
                bp = "B" & HyoudaiNo + 7 & ":" & "J" & HyoudaiNo + 7
                XlsReport.Cell(bp).Attr.LineBottom(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, xlColor))
            End If
        End Try

        'ProgressBarのValue値を最大値にする
        ProgressBar1.Value = ProgressBar1.Maximum

        ' Closes the page holding the totals row and then the report; the document is complete
        ' only after both calls.
        XlsReport.Page.End()
        XlsReport.Report.End()

        'ビューアコントロールのドキュメントオブジェクトに値をセット
        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document
        'プレビュー画面表示
        CType(_viewerControl, Form).ShowDialog(Me)
    End Sub
#End Region

End Class
