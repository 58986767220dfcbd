' Builds the 課税収入内訳表 report from a list of stSyuunyuu items and shows it in a modal frmPreview.
' Utiwake_XLSPrint_Keigen opens the 分類表.XLT template through the form-level XlsReport object,
' starts each page through UtiwakeNextPage_Keigen, and writes one row per printed item, breaking
' to a new page after 50 rows. While it writes, it adds the amounts of rows with three chosen
' KoteiCode values into running totals, and the Finally block writes those totals as a closing
' row. The report must be started, filed and given a page before any cell is written. It must also
' be ended before its document and page count go to the preview.
Imports ADODB

Imports AdvanceSoftware.VBReport7

Imports AdvanceSoftware.VBReport7.Xls

Imports PPLib



Partial Friend Class frmMon_Tax
    Inherits System.Windows.Forms.Form

#Region "課税収入内訳表の印刷"
    ''' <summary>
    ''' 課税収入内訳表の印刷
    ''' </summary>
    Private Sub Utiwake_XLSPrint_Keigen(ByRef PrintList As ArrayList, ByRef yyyymm As Integer)

        ' r indexes PrintList. cnt is the zero-based row within the current page and is also the
        ' row offset passed to every XlsReport.Cell call, so it must go back to 0 whenever a new
        ' page starts.
        Dim r, cnt As Integer
        ' buff holds the "A..:Y.." range address used to draw the bottom border under the current
        ' row.
        Dim buff As String
        ' Every page-break test compares cnt with LineCount - 1, so cnt runs from 0 to 49 and each
        ' page holds 50 rows.
        Dim LineCount As Integer

        ' rtn keeps the result of the latest UtiwakeNextPage_Keigen call. The cleanup after the
        ' loop reads it to tell whether a page is still open and needs ending.
        Dim rtn As ErrorNo
        ' aborted is set by any failure inside the loop. It suppresses the total row, and the
        ' method then returns without showing the preview.
        Dim aborted As Boolean = False
        ' wk receives the current PrintList item, cast to stSyuunyuu.
        Dim wk As frmMon_Tax.stSyuunyuu

        ' syouhizei1 to syouhizei6 hold one accumulator per category column group 第1種 to 第6種. Each
        ' has _8, _10 and K8 parts summed from the highlighted rows only, and they supply the
        ' category cells of the total row.
        Dim syouhizei1 As frmMon_Tax.stSyouhizei
        Dim syouhizei2 As frmMon_Tax.stSyouhizei
        Dim syouhizei3 As frmMon_Tax.stSyouhizei
        Dim syouhizei4 As frmMon_Tax.stSyouhizei
        Dim syouhizei5 As frmMon_Tax.stSyouhizei
        Dim syouhizei6 As frmMon_Tax.stSyouhizei

        ' These are running totals for the first four amount cells of the total row. sagaku_
        ' collects NaibuTorihiki and zeikomi_ collects SagakuTB, so go by the assignments rather
        ' than the names.
        Dim zeikomi_ As Decimal
        Dim kazeikomi_ As Decimal
        Dim sagaku_ As Decimal
        Dim tb_ As Decimal

        cnt = 0
        buff = ""
        LineCount = 50             ' 1ページ当り出力行数

        ' DoEvents lets the status label repaint before the long loop keeps the UI thread busy.
        Me.lblNowCalcu.Text = " 課税収入内訳表 印刷中．．．"
        System.Windows.Forms.Application.DoEvents()

        '処理中カーソル
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        'プログレスバー初期化
        Me.ProgressBar1.Maximum = PrintList.Count
        ' The bar advances once per list item, including skipped items, so Maximum equals
        ' PrintList.Count.
        Me.ProgressBar1.Value = 0


        '' オブジェクトの生成
        XlsReport = New XlsReport

        ' 帳票を開く
        XlsReport.FileName = My.Application.Info.DirectoryPath & "\\P_XLT\分類表.XLT"

        ' ビューアを生成し、タイトル、総ページ数を設定してから開く
        _viewerControl = New frmPreview()

        ' _viewerControl is a form-level field. It gets its document and page count only after the
        ' report has ended, and it is disposed without being shown if the listing stops early.
        _viewerControl.WindowState = FormWindowState.Maximized
        _viewerControl.ViewerControl1.Clear()
        ' yyyymm / 100 is a Double whose fractional part is at most .12, so CInt rounds it down to
        ' the year part. Mod 100 gives the month with no leading zero, so month 7 prints as "7月".
        _viewerControl.DocumentTitle = CInt(yyyymm / 100) & "年" & (yyyymm Mod 100) & "月  課税収入内訳表"
        ' レポートを開始する
        XlsReport.Report.Start()
        ' ファイルを開始する
        XlsReport.Report.File()

        ' All totals start from zero, so the total row reflects only the highlighted rows of this
        ' run.
        sagaku_ = 0 : tb_ = 0 : zeikomi_ = 0 : kazeikomi_ = 0
        syouhizei1 = Nothing : syouhizei2 = Nothing : syouhizei3 = Nothing : syouhizei4 = Nothing : syouhizei5 = Nothing : syouhizei6 = Nothing
        If 1 = 1 Then

            ' ページを開始する
            rtn = UtiwakeNextPage_Keigen(yyyymm)
            ' If the first page cannot be started, nothing has been written yet. The library's
            ' ErrorMessage is shown and the method returns before the loop.
            If rtn <> ErrorNo.NoError Then
                MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            ' This outer Try/Finally runs the total-row code after the loop ends, whether the loop
            ' finished or left through Exit For. aborted decides whether the total is actually
            ' written.
            Try
                For r = 0 To PrintList.Count - 1
                    ' Each item gets its own Try. Exit Try jumps to the progress-bar step after
                    ' End Try, and any exception while writing the row lands in the Catch below.
                    Try

                        ' A failed cast throws to the inner Catch, which stops the listing.
                        wk = CType(PrintList.Item(r), frmMon_Tax.stSyuunyuu)
                        ' For any UserType other than 9, items are filtered before printing. For
                        ' UserType 9, control skips this block and every item is printed by the
                        ' code further down.
                        If UserType <> 9 Then
                            ' An item with PrintFlag False and TB 0 is skipped: no row is written
                            ' and cnt does not advance, so the next printed item takes its place
                            ' on the page.
                            If wk.PrintFlag = False And wk.TB = 0 Then
                                Exit Try
                            End If

                            ' The name is written for every printed item, even when KoteiCode is 0
                            ' or negative and the amount cells stay empty, so such items appear as
                            ' label-only rows.
                            XlsReport.Cell("**科目名", 0, cnt).Value = ClassKamoku.SpaceKamokuName(wk.KamokuType, wk.KamokuName)
                            If wk.KoteiCode > 0 Then
                                XlsReport.Cell("**T／B", 0, cnt).Value = wk.TB
                                XlsReport.Cell("**内部取引等除去", 0, cnt).Value = wk.NaibuTorihiki
                                XlsReport.Cell("**内部取引等除去後", 0, cnt).Value = wk.SagakuTB
                                ' **課税 is the sum of 28 amounts: Kazei, kazei111 to kazei116, and
                                ' the Zei_8, Zei_10 and Zei_K8 parts of Kazei_10 and kazei111_10
                                ' to kazei116_10. Kazei and Kazei_10 have no category column of
                                ' their own, so this cell can exceed the sum of the eighteen
                                ' category cells on the same row.
                                XlsReport.Cell("**課税", 0, cnt).Value = wk.Kazei + wk.kazei111 + wk.kazei112 + wk.kazei113 + wk.kazei114 + wk.kazei115 + wk.kazei116 + wk.Kazei_10.Zei_8 + wk.Kazei_10.Zei_10 + wk.Kazei_10.Zei_K8 + wk.kazei111_10.Zei_8 + wk.kazei111_10.Zei_10 + wk.kazei111_10.Zei_K8 + wk.kazei112_10.Zei_8 + wk.kazei112_10.Zei_10 + wk.kazei112_10.Zei_K8 + wk.kazei113_10.Zei_8 + wk.kazei113_10.Zei_10 + wk.kazei113_10.Zei_K8 + wk.kazei114_10.Zei_8 + wk.kazei114_10.Zei_10 + wk.kazei114_10.Zei_K8 + wk.kazei115_10.Zei_8 + wk.kazei115_10.Zei_10 + wk.kazei115_10.Zei_K8 + wk.kazei116_10.Zei_8 + wk.kazei116_10.Zei_10 + wk.kazei116_10.Zei_K8
                                ' Each category's _8 cell merges two sources: the plain kazei11x
                                ' amount and the Zei_8 part of kazei11x_10. For example, kazei111
                                ' = 100 and kazei111_10.Zei_8 = 20 show 120 under 第1種_8. The _10
                                ' and _K8 cells take only the kazei11x_10 part.
                                XlsReport.Cell("**第1種_8", 0, cnt).Value = wk.kazei111 + wk.kazei111_10.Zei_8
                                XlsReport.Cell("**第1種_10", 0, cnt).Value = wk.kazei111_10.Zei_10
                                XlsReport.Cell("**第1種_K8", 0, cnt).Value = wk.kazei111_10.Zei_K8
                                XlsReport.Cell("**第2種_8", 0, cnt).Value = wk.kazei112 + wk.kazei112_10.Zei_8
                                XlsReport.Cell("**第2種_10", 0, cnt).Value = wk.kazei112_10.Zei_10
                                XlsReport.Cell("**第2種_K8", 0, cnt).Value = wk.kazei112_10.Zei_K8
                                XlsReport.Cell("**第3種_8", 0, cnt).Value = wk.kazei113 + wk.kazei113_10.Zei_8
                                XlsReport.Cell("**第3種_10", 0, cnt).Value = wk.kazei113_10.Zei_10
                                XlsReport.Cell("**第3種_K8", 0, cnt).Value = wk.kazei113_10.Zei_K8
                                XlsReport.Cell("**第4種_8", 0, cnt).Value = wk.kazei114 + wk.kazei114_10.Zei_8
                                XlsReport.Cell("**第4種_10", 0, cnt).Value = wk.kazei114_10.Zei_10
                                XlsReport.Cell("**第4種_K8", 0, cnt).Value = wk.kazei114_10.Zei_K8
                                XlsReport.Cell("**第5種_8", 0, cnt).Value = wk.kazei115 + wk.kazei115_10.Zei_8
                                XlsReport.Cell("**第5種_10", 0, cnt).Value = wk.kazei115_10.Zei_10
                                XlsReport.Cell("**第5種_K8", 0, cnt).Value = wk.kazei115_10.Zei_K8
                                XlsReport.Cell("**第6種_8", 0, cnt).Value = wk.kazei116 + wk.kazei116_10.Zei_8
                                XlsReport.Cell("**第6種_10", 0, cnt).Value = wk.kazei116_10.Zei_10
                                XlsReport.Cell("**第6種_K8", 0, cnt).Value = wk.kazei116_10.Zei_K8
                            Else

                            End If

                            ' 事業収入小計以降
                            If wk.KoteiCode = 980001 OrElse wk.KoteiCode = 980101 OrElse wk.KoteiCode = 980201 Then
                                ' Rows with these three KoteiCode values get one fill colour
                                ' across all 23 written cells. They are also the only rows added
                                ' into the totals; every other row is printed but not summed.
                                Dim cl As xlColor
                                cl = CType(&H70000029, xlColor)
                                XlsReport.Cell("**科目名", 0, cnt).Attr.BackColor = cl
                                XlsReport.Cell("**T／B", 0, cnt).Attr.BackColor = cl
                                XlsReport.Cell("**内部取引等除去", 0, cnt).Attr.BackColor = cl
                                XlsReport.Cell("**内部取引等除去後", 0, cnt).Attr.BackColor = cl
                                XlsReport.Cell("**課税", 0, cnt).Attr.BackColor = cl

                                XlsReport.Cell("**第1種_8", 0, cnt).Attr.BackColor = cl
                                XlsReport.Cell("**第1種_10", 0, cnt).Attr.BackColor = cl
                                XlsReport.Cell("**第1種_K8", 0, cnt).Attr.BackColor = cl
                                XlsReport.Cell("**第2種_8", 0, cnt).Attr.BackColor = cl
                                XlsReport.Cell("**第2種_10", 0, cnt).Attr.BackColor = cl
                                XlsReport.Cell("**第2種_K8", 0, cnt).Attr.BackColor = cl
                                XlsReport.Cell("**第3種_8", 0, cnt).Attr.BackColor = cl
                                XlsReport.Cell("**第3種_10", 0, cnt).Attr.BackColor = cl
                                XlsReport.Cell("**第3種_K8", 0, cnt).Attr.BackColor = cl
                                XlsReport.Cell("**第4種_8", 0, cnt).Attr.BackColor = cl
                                XlsReport.Cell("**第4種_10", 0, cnt).Attr.BackColor = cl
                                XlsReport.Cell("**第4種_K8", 0, cnt).Attr.BackColor = cl
                                XlsReport.Cell("**第5種_8", 0, cnt).Attr.BackColor = cl
                                XlsReport.Cell("**第5種_10", 0, cnt).Attr.BackColor = cl
                                XlsReport.Cell("**第5種_K8", 0, cnt).Attr.BackColor = cl
                                XlsReport.Cell("**第6種_8", 0, cnt).Attr.BackColor = cl
                                XlsReport.Cell("**第6種_10", 0, cnt).Attr.BackColor = cl
                                XlsReport.Cell("**第6種_K8", 0, cnt).Attr.BackColor = cl


                                ' The sums are added only after all of this row's cells have been
                                ' written. If a cell write throws, the row is never summed, and
                                ' the Catch stops the listing so no total is printed.
                                tb_ = tb_ + wk.TB
                                sagaku_ = sagaku_ + wk.NaibuTorihiki
                                zeikomi_ = zeikomi_ + wk.SagakuTB
                                ' This is the same 28-term sum as the row's **課税 cell, so the
                                ' total's 課税 equals the sum of that cell over the highlighted
                                ' rows.
                                kazeikomi_ += wk.Kazei + wk.kazei111 + wk.kazei112 + wk.kazei113 + wk.kazei114 + wk.kazei115 + wk.kazei116 + wk.Kazei_10.Zei_8 + wk.Kazei_10.Zei_10 + wk.Kazei_10.Zei_K8 + wk.kazei111_10.Zei_8 + wk.kazei111_10.Zei_10 + wk.kazei111_10.Zei_K8 + wk.kazei112_10.Zei_8 + wk.kazei112_10.Zei_10 + wk.kazei112_10.Zei_K8 + wk.kazei113_10.Zei_8 + wk.kazei113_10.Zei_10 + wk.kazei113_10.Zei_K8 + wk.kazei114_10.Zei_8 + wk.kazei114_10.Zei_10 + wk.kazei114_10.Zei_K8 + wk.kazei115_10.Zei_8 + wk.kazei115_10.Zei_10 + wk.kazei115_10.Zei_K8 + wk.kazei116_10.Zei_8 + wk.kazei116_10.Zei_10 + wk.kazei116_10.Zei_K8
                                'kazeikomi
                                syouhizei1.Zei_8 = syouhizei1.Zei_8 + (wk.kazei111 + wk.kazei111_10.Zei_8)
                                ' Each syouhizeiN part adds exactly what this row shows under the
                                ' matching 第N種 cell. Each total cell therefore equals that
                                ' column's sum over the highlighted rows, including the merged
                                ' kazei11x + Zei_8 amount in the _8 parts.
                                syouhizei1.Zei_10 = syouhizei1.Zei_10 + wk.kazei111_10.Zei_10
                                syouhizei1.Zei_K8 = syouhizei1.Zei_K8 + wk.kazei111_10.Zei_K8
                                syouhizei2.Zei_8 = syouhizei2.Zei_8 + (wk.kazei112 + wk.kazei112_10.Zei_8)
                                syouhizei2.Zei_10 = syouhizei2.Zei_10 + wk.kazei112_10.Zei_10
                                syouhizei2.Zei_K8 = syouhizei2.Zei_K8 + wk.kazei112_10.Zei_K8
                                syouhizei3.Zei_8 = syouhizei3.Zei_8 + (wk.kazei113 + wk.kazei113_10.Zei_8)
                                syouhizei3.Zei_10 = syouhizei3.Zei_10 + wk.kazei113_10.Zei_10
                                syouhizei3.Zei_K8 = syouhizei3.Zei_K8 + wk.kazei113_10.Zei_K8
                                syouhizei4.Zei_8 = syouhizei4.Zei_8 + (wk.kazei114 + wk.kazei114_10.Zei_8)
                                syouhizei4.Zei_10 = syouhizei4.Zei_10 + wk.kazei114_10.Zei_10
                                syouhizei4.Zei_K8 = syouhizei4.Zei_K8 + wk.kazei114_10.Zei_K8
                                syouhizei5.Zei_8 = syouhizei5.Zei_8 + (wk.kazei115 + wk.kazei115_10.Zei_8)
                                syouhizei5.Zei_10 = syouhizei5.Zei_10 + wk.kazei115_10.Zei_10
                                syouhizei5.Zei_K8 = syouhizei5.Zei_K8 + wk.kazei115_10.Zei_K8
                                syouhizei6.Zei_8 = syouhizei6.Zei_8 + (wk.kazei116 + wk.kazei116_10.Zei_8)
                                syouhizei6.Zei_10 = syouhizei6.Zei_10 + wk.kazei116_10.Zei_10
                                syouhizei6.Zei_K8 = syouhizei6.Zei_K8 + wk.kazei116_10.Zei_K8

                            End If

                            'ラインを引く
                            If cnt < (LineCount - 1) Then
                                ' cnt + 7 turns the page row into a sheet row for the range
                                ' address: cnt 0 gives "A7:Y7" and cnt 48 gives "A55:Y55". The
                                ' last row of a page, cnt 49, fails the test and gets no bottom
                                ' border.
                                buff = "A" & (cnt + 7).ToString & ":Y" & (cnt + 7).ToString
                                XlsReport.Cell(buff).Attr.LineBottom(CType(&H7000000, BorderStyle), CType(&H70000000, xlColor))
                            End If

                            ' カウントアップ
                            cnt = cnt + 1
                            ' 行数を超えたら改ページする
                            If cnt > (LineCount - 1) Then
                                ' After the 50th row, cnt becomes 50 and the page is full. cnt
                                ' goes back to 0 before the next page starts, so the next item
                                ' lands on the first row of that page.
                                cnt = 0

                                ' ページを終了する
                                XlsReport.Page.End()

                                ' ページを開始する
                                rtn = UtiwakeNextPage_Keigen(yyyymm)

                                ' Leaving the loop here skips the total row. The report is ended
                                ' and the preview released after the loop.
                                If rtn <> ErrorNo.NoError Then
                                    ' aborted is set before leaving, so the Finally block writes
                                    ' no total. After the loop, rtn tells the cleanup that no page
                                    ' is open.
                                    MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    aborted = True
                                    Exit For
                                End If
                            End If
                            ' Exit Try ends this item here, so the code below, which repeats the
                            ' same row output for UserType 9, does not write the item a second
                            ' time.
                            Exit Try
                        End If


                        ' This point is reached only when UserType is 9, and the item is printed
                        ' whatever its PrintFlag or TB.
                        XlsReport.Cell("**科目名", 0, cnt).Value = ClassKamoku.SpaceKamokuName(wk.KamokuType, wk.KamokuName)
                        If wk.KoteiCode > 0 Then
                            XlsReport.Cell("**T／B", 0, cnt).Value = wk.TB
                            XlsReport.Cell("**内部取引等除去", 0, cnt).Value = wk.NaibuTorihiki
                            XlsReport.Cell("**内部取引等除去後", 0, cnt).Value = wk.SagakuTB
                            ' This uses the same 28-term sum as the filtered branch. Both copies
                            ' must change together, or the two user types will print different 課税
                            ' figures.
                            XlsReport.Cell("**課税", 0, cnt).Value = wk.Kazei + wk.kazei111 + wk.kazei112 + wk.kazei113 + wk.kazei114 + wk.kazei115 + wk.kazei116 + wk.Kazei_10.Zei_8 + wk.Kazei_10.Zei_10 + wk.Kazei_10.Zei_K8 + wk.kazei111_10.Zei_8 + wk.kazei111_10.Zei_10 + wk.kazei111_10.Zei_K8 + wk.kazei112_10.Zei_8 + wk.kazei112_10.Zei_10 + wk.kazei112_10.Zei_K8 + wk.kazei113_10.Zei_8 + wk.kazei113_10.Zei_10 + wk.kazei113_10.Zei_K8 + wk.kazei114_10.Zei_8 + wk.kazei114_10.Zei_10 + wk.kazei114_10.Zei_K8 + wk.kazei115_10.Zei_8 + wk.kazei115_10.Zei_10 + wk.kazei115_10.Zei_K8 + wk.kazei116_10.Zei_8 + wk.kazei116_10.Zei_10 + wk.kazei116_10.Zei_K8
                            ' The category cells use the same merge rule as the filtered branch:
                            ' the _8 cell is kazei11x plus kazei11x_10.Zei_8.
                            XlsReport.Cell("**第1種_8", 0, cnt).Value = wk.kazei111 + wk.kazei111_10.Zei_8
                            XlsReport.Cell("**第1種_10", 0, cnt).Value = wk.kazei111_10.Zei_10
                            XlsReport.Cell("**第1種_K8", 0, cnt).Value = wk.kazei111_10.Zei_K8
                            XlsReport.Cell("**第2種_8", 0, cnt).Value = wk.kazei112 + wk.kazei112_10.Zei_8
                            XlsReport.Cell("**第2種_10", 0, cnt).Value = wk.kazei112_10.Zei_10
                            XlsReport.Cell("**第2種_K8", 0, cnt).Value = wk.kazei112_10.Zei_K8
                            XlsReport.Cell("**第3種_8", 0, cnt).Value = wk.kazei113 + wk.kazei113_10.Zei_8
                            XlsReport.Cell("**第3種_10", 0, cnt).Value = wk.kazei113_10.Zei_10
                            XlsReport.Cell("**第3種_K8", 0, cnt).Value = wk.kazei113_10.Zei_K8
                            XlsReport.Cell("**第4種_8", 0, cnt).Value = wk.kazei114 + wk.kazei114_10.Zei_8
                            XlsReport.Cell("**第4種_10", 0, cnt).Value = wk.kazei114_10.Zei_10
                            XlsReport.Cell("**第4種_K8", 0, cnt).Value = wk.kazei114_10.Zei_K8
                            XlsReport.Cell("**第5種_8", 0, cnt).Value = wk.kazei115 + wk.kazei115_10.Zei_8
                            XlsReport.Cell("**第5種_10", 0, cnt).Value = wk.kazei115_10.Zei_10
                            XlsReport.Cell("**第5種_K8", 0, cnt).Value = wk.kazei115_10.Zei_K8
                            XlsReport.Cell("**第6種_8", 0, cnt).Value = wk.kazei116 + wk.kazei116_10.Zei_8
                            XlsReport.Cell("**第6種_10", 0, cnt).Value = wk.kazei116_10.Zei_10
                            XlsReport.Cell("**第6種_K8", 0, cnt).Value = wk.kazei116_10.Zei_K8
                        Else

                        End If

                        ' 事業収入小計以降
                        If wk.KoteiCode = 980001 OrElse wk.KoteiCode = 980101 OrElse wk.KoteiCode = 980201 Then
                            ' These rows get the same highlight and the same contribution to the
                            ' totals as in the filtered branch. The three KoteiCode values must
                            ' match those in the branch above for the totals to agree.
                            Dim cl As xlColor
                            cl = CType(&H70000029, xlColor)
                            XlsReport.Cell("**科目名", 0, cnt).Attr.BackColor = cl
                            XlsReport.Cell("**T／B", 0, cnt).Attr.BackColor = cl
                            XlsReport.Cell("**内部取引等除去", 0, cnt).Attr.BackColor = cl
                            XlsReport.Cell("**内部取引等除去後", 0, cnt).Attr.BackColor = cl
                            XlsReport.Cell("**課税", 0, cnt).Attr.BackColor = cl


                            XlsReport.Cell("**第1種_8", 0, cnt).Attr.BackColor = cl
                            XlsReport.Cell("**第1種_10", 0, cnt).Attr.BackColor = cl
                            XlsReport.Cell("**第1種_K8", 0, cnt).Attr.BackColor = cl
                            XlsReport.Cell("**第2種_8", 0, cnt).Attr.BackColor = cl
                            XlsReport.Cell("**第2種_10", 0, cnt).Attr.BackColor = cl
                            XlsReport.Cell("**第2種_K8", 0, cnt).Attr.BackColor = cl
                            XlsReport.Cell("**第3種_8", 0, cnt).Attr.BackColor = cl
                            XlsReport.Cell("**第3種_10", 0, cnt).Attr.BackColor = cl
                            XlsReport.Cell("**第3種_K8", 0, cnt).Attr.BackColor = cl
                            XlsReport.Cell("**第4種_8", 0, cnt).Attr.BackColor = cl
                            XlsReport.Cell("**第4種_10", 0, cnt).Attr.BackColor = cl
                            XlsReport.Cell("**第4種_K8", 0, cnt).Attr.BackColor = cl
                            XlsReport.Cell("**第5種_8", 0, cnt).Attr.BackColor = cl
                            XlsReport.Cell("**第5種_10", 0, cnt).Attr.BackColor = cl
                            XlsReport.Cell("**第5種_K8", 0, cnt).Attr.BackColor = cl
                            XlsReport.Cell("**第6種_8", 0, cnt).Attr.BackColor = cl
                            XlsReport.Cell("**第6種_10", 0, cnt).Attr.BackColor = cl
                            XlsReport.Cell("**第6種_K8", 0, cnt).Attr.BackColor = cl


                            ' The accumulation matches the filtered branch term for term, so the
                            ' total row is built the same way for every UserType.
                            tb_ = tb_ + wk.TB
                            sagaku_ = sagaku_ + wk.NaibuTorihiki
                            zeikomi_ = zeikomi_ + wk.SagakuTB
                            kazeikomi_ += wk.Kazei + wk.kazei111 + wk.kazei112 + wk.kazei113 + wk.kazei114 + wk.kazei115 + wk.kazei116 + wk.Kazei_10.Zei_8 + wk.Kazei_10.Zei_10 + wk.Kazei_10.Zei_K8 + wk.kazei111_10.Zei_8 + wk.kazei111_10.Zei_10 + wk.kazei111_10.Zei_K8 + wk.kazei112_10.Zei_8 + wk.kazei112_10.Zei_10 + wk.kazei112_10.Zei_K8 + wk.kazei113_10.Zei_8 + wk.kazei113_10.Zei_10 + wk.kazei113_10.Zei_K8 + wk.kazei114_10.Zei_8 + wk.kazei114_10.Zei_10 + wk.kazei114_10.Zei_K8 + wk.kazei115_10.Zei_8 + wk.kazei115_10.Zei_10 + wk.kazei115_10.Zei_K8 + wk.kazei116_10.Zei_8 + wk.kazei116_10.Zei_10 + wk.kazei116_10.Zei_K8
                            'kazeikomi
                            syouhizei1.Zei_8 = syouhizei1.Zei_8 + (wk.kazei111 + wk.kazei111_10.Zei_8)
                            syouhizei1.Zei_10 = syouhizei1.Zei_10 + wk.kazei111_10.Zei_10
                            syouhizei1.Zei_K8 = syouhizei1.Zei_K8 + wk.kazei111_10.Zei_K8
                            syouhizei2.Zei_8 = syouhizei2.Zei_8 + (wk.kazei112 + wk.kazei112_10.Zei_8)
                            syouhizei2.Zei_10 = syouhizei2.Zei_10 + wk.kazei112_10.Zei_10
                            syouhizei2.Zei_K8 = syouhizei2.Zei_K8 + wk.kazei112_10.Zei_K8
                            syouhizei3.Zei_8 = syouhizei3.Zei_8 + (wk.kazei113 + wk.kazei113_10.Zei_8)
                            syouhizei3.Zei_10 = syouhizei3.Zei_10 + wk.kazei113_10.Zei_10
                            syouhizei3.Zei_K8 = syouhizei3.Zei_K8 + wk.kazei113_10.Zei_K8
                            syouhizei4.Zei_8 = syouhizei4.Zei_8 + (wk.kazei114 + wk.kazei114_10.Zei_8)
                            syouhizei4.Zei_10 = syouhizei4.Zei_10 + wk.kazei114_10.Zei_10
                            syouhizei4.Zei_K8 = syouhizei4.Zei_K8 + wk.kazei114_10.Zei_K8
                            syouhizei5.Zei_8 = syouhizei5.Zei_8 + (wk.kazei115 + wk.kazei115_10.Zei_8)
                            syouhizei5.Zei_10 = syouhizei5.Zei_10 + wk.kazei115_10.Zei_10
                            syouhizei5.Zei_K8 = syouhizei5.Zei_K8 + wk.kazei115_10.Zei_K8
                            syouhizei6.Zei_8 = syouhizei6.Zei_8 + (wk.kazei116 + wk.kazei116_10.Zei_8)
                            syouhizei6.Zei_10 = syouhizei6.Zei_10 + wk.kazei116_10.Zei_10
                            syouhizei6.Zei_K8 = syouhizei6.Zei_K8 + wk.kazei116_10.Zei_K8

                        End If

                        'ラインを引く
                        If cnt < (LineCount - 1) Then
                            ' This applies the same border rule as above: a line under rows 0 to
                            ' 48 of the page, none under row 49.
                            buff = "A" & (cnt + 7).ToString & ":Y" & (cnt + 7).ToString
                            XlsReport.Cell(buff).Attr.LineBottom(CType(&H7000000, BorderStyle), CType(&H70000000, xlColor))
                        End If

                        ' カウントアップ
                        cnt = cnt + 1
                        ' 行数を超えたら改ページする
                        If cnt > (LineCount - 1) Then
                            ' The page break mirrors the filtered branch: cnt is reset before the
                            ' next page starts so row offsets begin again at 0.
                            cnt = 0

                            ' ページを終了する
                            XlsReport.Page.End()

                            ' ページを開始する
                            rtn = UtiwakeNextPage_Keigen(yyyymm)

                            ' Leaving the loop here skips the total row. The report is ended and
                            ' the preview released after the loop.
                            If rtn <> ErrorNo.NoError Then
                                ' If the next page fails to start, the listing stops with no total
                                ' row. rtn stays non-NoError, so the cleanup does not end a page
                                ' that never started.
                                MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                aborted = True
                                Exit For
                            End If
                        End If
                    Catch ex As Exception
                        ' A failed row is reported and stops the listing, so no closing total is
                        ' printed with partial amounts from that row.
                        Console.Write(ex.Message)
                        ' Any exception shows its message, sets aborted and leaves the loop, so
                        ' the preview is never shown for a listing that stopped partway.
                        MessageBox.Show(Me, ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        aborted = True
                        Exit For
                    End Try
                    ' This runs for skipped items too, because Exit Try falls through to here.
                    Me.ProgressBar1.Value = Me.ProgressBar1.Value + 1
                Next
            Finally
                ' The total row goes at the current cnt, one row below the last printed row. If
                ' the last data row filled a page, cnt is 0 on a freshly started page and the
                ' total becomes its first row. When the listing is stopped early, no total is written.
                If Not aborted Then
                    ' The total row goes at the current cnt, the row after the last one printed.
                    ' If an empty PrintList reaches this point, cnt is 0 and the total of zeros
                    ' becomes the first row of the first page.
                    XlsReport.Cell("**科目名", 0, cnt).Value = "　収　入　合　計"
                    XlsReport.Cell("**T／B", 0, cnt).Value = tb_
                    XlsReport.Cell("**内部取引等除去", 0, cnt).Value = sagaku_
                    XlsReport.Cell("**内部取引等除去後", 0, cnt).Value = zeikomi_
                    XlsReport.Cell("**課税", 0, cnt).Value = kazeikomi_
                    ' The eighteen category totals come straight from the syouhizei accumulators,
                    ' in the same column order as the data rows.
                    XlsReport.Cell("**第1種_8", 0, cnt).Value = syouhizei1.Zei_8
                    XlsReport.Cell("**第1種_10", 0, cnt).Value = syouhizei1.Zei_10
                    XlsReport.Cell("**第1種_K8", 0, cnt).Value = syouhizei1.Zei_K8
                    XlsReport.Cell("**第2種_8", 0, cnt).Value = syouhizei2.Zei_8
                    XlsReport.Cell("**第2種_10", 0, cnt).Value = syouhizei2.Zei_10
                    XlsReport.Cell("**第2種_K8", 0, cnt).Value = syouhizei2.Zei_K8
                    XlsReport.Cell("**第3種_8", 0, cnt).Value = syouhizei3.Zei_8
                    XlsReport.Cell("**第3種_10", 0, cnt).Value = syouhizei3.Zei_10
                    XlsReport.Cell("**第3種_K8", 0, cnt).Value = syouhizei3.Zei_K8
                    XlsReport.Cell("**第4種_8", 0, cnt).Value = syouhizei4.Zei_8
                    XlsReport.Cell("**第4種_10", 0, cnt).Value = syouhizei4.Zei_10
                    XlsReport.Cell("**第4種_K8", 0, cnt).Value = syouhizei4.Zei_K8
                    XlsReport.Cell("**第5種_8", 0, cnt).Value = syouhizei5.Zei_8
                    XlsReport.Cell("**第5種_10", 0, cnt).Value = syouhizei5.Zei_10
                    XlsReport.Cell("**第5種_K8", 0, cnt).Value = syouhizei5.Zei_K8
                    XlsReport.Cell("**第6種_8", 0, cnt).Value = syouhizei6.Zei_8
                    XlsReport.Cell("**第6種_10", 0, cnt).Value = syouhizei6.Zei_10
                    XlsReport.Cell("**第6種_K8", 0, cnt).Value = syouhizei6.Zei_K8

                    Dim cl As xlColor
                    ' This fill value differs from the one used on the highlighted rows, so the
                    ' total row stands apart from them.
                    cl = CType(&H70000016, xlColor)
                    XlsReport.Cell("**科目名", 0, cnt).Attr.BackColor = cl
                    XlsReport.Cell("**T／B", 0, cnt).Attr.BackColor = cl
                    XlsReport.Cell("**内部取引等除去", 0, cnt).Attr.BackColor = cl
                    XlsReport.Cell("**内部取引等除去後", 0, cnt).Attr.BackColor = cl
                    XlsReport.Cell("**課税", 0, cnt).Attr.BackColor = cl


                    XlsReport.Cell("**第1種_8", 0, cnt).Attr.BackColor = cl
                    XlsReport.Cell("**第1種_10", 0, cnt).Attr.BackColor = cl
                    XlsReport.Cell("**第1種_K8", 0, cnt).Attr.BackColor = cl
                    XlsReport.Cell("**第2種_8", 0, cnt).Attr.BackColor = cl
                    XlsReport.Cell("**第2種_10", 0, cnt).Attr.BackColor = cl
                    XlsReport.Cell("**第2種_K8", 0, cnt).Attr.BackColor = cl
                    XlsReport.Cell("**第3種_8", 0, cnt).Attr.BackColor = cl
                    XlsReport.Cell("**第3種_10", 0, cnt).Attr.BackColor = cl
                    XlsReport.Cell("**第3種_K8", 0, cnt).Attr.BackColor = cl
                    XlsReport.Cell("**第4種_8", 0, cnt).Attr.BackColor = cl
                    XlsReport.Cell("**第4種_10", 0, cnt).Attr.BackColor = cl
                    XlsReport.Cell("**第4種_K8", 0, cnt).Attr.BackColor = cl
                    XlsReport.Cell("**第5種_8", 0, cnt).Attr.BackColor = cl
                    XlsReport.Cell("**第5種_10", 0, cnt).Attr.BackColor = cl
                    XlsReport.Cell("**第5種_K8", 0, cnt).Attr.BackColor = cl
                    XlsReport.Cell("**第6種_8", 0, cnt).Attr.BackColor = cl
                    XlsReport.Cell("**第6種_10", 0, cnt).Attr.BackColor = cl
                    XlsReport.Cell("**第6種_K8", 0, cnt).Attr.BackColor = cl


                    ' Like the data rows, the total row gets no bottom border when it falls on the
                    ' last row of a page (cnt 49).
                    If cnt < (LineCount - 1) Then
                        buff = "A" & (cnt + 7).ToString & ":Y" & (cnt + 7).ToString
                        XlsReport.Cell(buff).Attr.LineBottom(CType(&H7000000, BorderStyle), CType(&H70000000, xlColor))
                    End If

                End If
            End Try
        End If
        ' ***** 一覧表 End *****

        If aborted Then
            ' rtn is non-NoError only when starting a new page failed, and then no page is open,
            ' so Page.End is skipped. After an exception the current page is still open and is
            ' ended here.
            If rtn = ErrorNo.NoError Then XlsReport.Page.End()
            ' The report is ended before the viewer is disposed, and the method returns without
            ' showing anything.
            XlsReport.Report.End()
            _viewerControl.Dispose()
            Exit Sub
        End If

        ' The bar is set to Maximum because the loop may leave it short if the last step did not
        ' run.
        Me.ProgressBar1.Value = Me.ProgressBar1.Maximum

        ' ページを終了する
        XlsReport.Page.End()
        '' 帳票を終了する
        XlsReport.Report.End()

        ' TotalCount is read after Report.End, so every page, including the one holding the total
        ' row, is counted.
        _viewerControl.TotalPage = XlsReport.Page.TotalCount()
        ' The finished document goes to the viewer only after the report has ended.
        _viewerControl.ViewerControl1.Document = XlsReport.Document
        ' The preview opens as a modal dialog owned by this form, so the method returns only after
        ' the preview is closed.
        _viewerControl.ShowDialog(Me)

    End Sub
#End Region

End Class
