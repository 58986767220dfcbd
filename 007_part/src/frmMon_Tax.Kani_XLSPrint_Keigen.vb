' Renders the monthly income classification report for simplified taxation into a spreadsheet
' template, one row per selected PrintList item, and then shows the finished document in a
' maximized modal preview. It fills the form's XlsReport and _viewerControl fields, relies on
' KaniNextPage_Keigen to open each page, and uses the form's UserType to decide which items print.
' Rows are placed by a counter co that runs from 0 to 49 on each page; when it reaches 50, the
' page is ended and the next one opened. Rows whose KoteiCode is 980001, 980101 or 980201 are
' shaded and summed into grand totals. Those totals are printed as a final colored row unless a
' failure stopped the print.
Imports AdvanceSoftware.VBReport7
Imports System.Windows.Forms
Imports System.Data.OleDb

Partial Friend Class frmMon_Tax
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Prints the monthly income classification report (simplified taxation, reduced rates) from
    ''' PrintList into the 分類表.XLT template and shows it in a modal preview. Every PrintList item is
    ''' expected to be a stSyuunyuu. Any other item makes the CType fail, and the per-row Catch
    ''' reports it and stops the print. Neither ByRef argument is changed here.
    ''' </summary>
    Private Sub Kani_XLSPrint_Keigen(ByRef PrintList As ArrayList, ByRef yyyymm As Integer)

        '収入分類表印字
        Dim co As Integer = 0
        ' Loop index over PrintList. The output row is decided by co, not ku, because a
        ' filtered-out item advances ku but leaves co where it was.
        Dim ku As Integer
        Dim CellPosition As String = ""
        ' Rows per page. co is reset to 0 when it reaches this value. The bottom border is drawn
        ' only for row offsets 0 to 48, so offset 49, the last row of a page, never gets one from
        ' this method.
        Dim PrintLineCou As Integer = 50
        ' Background colors for the rows with the three listed KoteiCode values and for the grand
        ' total row, given as raw xlColor values.
        Dim RowShadeColor As AdvanceSoftware.VBReport7.xlColor = CType(1879048233, AdvanceSoftware.VBReport7.xlColor)
        Dim TotalRowColor As AdvanceSoftware.VBReport7.xlColor = CType(1879048214, AdvanceSoftware.VBReport7.xlColor)

        Dim stSYAadr As stSyuunyuu
        ' Set when a row throws or a later page cannot be opened. It suppresses the total row in
        ' Finally and sends the method down the cleanup path after the Try, which ends the report
        ' without a preview.
        Dim aborted As Boolean = False

        lblNowCalcu.Text = " 収入分類表(簡易課税) 印刷中．．．"
        ' DoEvents lets the status label repaint before the long loop below runs on the UI thread.
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' One step per PrintList item, including rows skipped by the filter, so
        ' the bar reaches Maximum when the loop ends.
        ProgressBar1.Maximum = PrintList.Count
        ' Reset so a second call starts the bar from empty rather than from the previous run's
        ' Maximum.
        ProgressBar1.Value = 0

        ' A new report object replaces whatever the field held, so each call builds its document
        ' from scratch.
        XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport

        ' The template is read from the P_XLT folder under the executable's directory. The named
        ' cells written below, such as **科目名 and **課税, are looked up in it.
        XlsReport.FileName = My.Application.Info.DirectoryPath & "\\P_XLT\分類表.XLT"

        ' The preview form is created before the loop so its title can be set. It is shown only
        ' when the print completes, and it is disposed on the stopped path after the loop.
        _viewerControl = New PPLib.frmPreview

        _viewerControl.WindowState = FormWindowState.Maximized

        _viewerControl.ViewerControl1.Clear()
        ' yyyymm is split into year and month. For 202403, yyyymm / 100 is 2024.03, which CInt
        ' rounds to 2024, and 202403 Mod 100 is 3, giving a title that starts 2024年3月. Month
        ' values up to 12 keep the fraction below .5, so the rounding never carries into the next
        ' year.
        _viewerControl.DocumentTitle = (CInt(yyyymm / 100)) & "年" & (yyyymm Mod 100) & "月  収入分類表（簡易課税）"

        ' Starts the report and opens the template before KaniNextPage_Keigen begins the first
        ' page. Page.End and Report.End at the end of the method close them again in reverse
        ' order.
        XlsReport.Report.Start()
        XlsReport.Report.File()

        '合計クリア
        Dim GGta As Decimal = 0
        ' Grand-total accumulators. They are fed only by rows with one of the three listed
        ' KoteiCode values, so other printed rows, however large, never add to the total row.
        Dim gEto As Decimal = 0
        Dim ggsag As Decimal = 0
        Dim ggkazei As Decimal = 0

        ' One accumulator per classification 111 to 116, matching the 第1種 to 第6種 columns. Each
        ' keeps its Zei_8, Zei_10 and Zei_K8 parts apart, just as the row cells do.
        Dim ggZei_8_111 As stSyouhizei = New stSyouhizei
        Dim ggZei_8_112 As stSyouhizei = New stSyouhizei
        Dim ggZei_8_113 As stSyouhizei = New stSyouhizei
        Dim ggZei_8_114 As stSyouhizei = New stSyouhizei
        Dim ggZei_8_115 As stSyouhizei = New stSyouhizei
        Dim ggZei_8_116 As stSyouhizei = New stSyouhizei

        Dim ggHikazei As Decimal = 0
        Dim ggKanifuka As Decimal = 0

        ' Opens the first page. A non-zero return is treated as failure: the report's own
        ' ErrorMessage is shown and the method returns before any row is written.
        If KaniNextPage_Keigen(yyyymm) <> 0 Then
            MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        ' A failed page start or a failing row stops the loop. Finally then writes no total row,
        ' and the report is ended and the preview released after the Try.
        Try
            '収入
            For ku = 0 To PrintList.Count - 1
                Try
                    stSYAadr = CType(PrintList(ku), stSyuunyuu)

                    ' When UserType is 9 the filter is skipped, and the Else branch prints every
                    ' item. For any other UserType, only items with PrintFlag set or a non-zero TB
                    ' get a row.
                    If UserType <> 9 Then
                        ' Both sides of Or are evaluated. An item with PrintFlag False and TB 0 is
                        ' skipped without using a row, so co does not move, although the progress
                        ' bar still advances.
                        If stSYAadr.PrintFlag = True Or stSYAadr.TB <> 0 Then

                            ' The name is written for every printed item, but amounts only when
                            ' KoteiCode is positive. Items with KoteiCode 0 or below therefore
                            ' appear as name-only lines, with their amount cells left unwritten.
                            XlsReport.Cell("**科目名", 0, co).Value = ClassKamoku.SpaceKamokuName(stSYAadr.KamokuType, stSYAadr.KamokuName)

                            If stSYAadr.KoteiCode > 0 Then
                                XlsReport.Cell("**T／B", 0, co).Value = stSYAadr.TB
                                XlsReport.Cell("**内部取引等除去", 0, co).Value = stSYAadr.NaibuTorihiki
                                XlsReport.Cell("**内部取引等除去後", 0, co).Value = stSYAadr.SagakuTB
                                ' The 課税 column sums 28 terms: Kazei and its three Kazei_10 parts,
                                ' plus, for each classification 111 to 116, the base amount and
                                ' its three _10 parts. It can exceed the 18 classification columns
                                ' by Kazei and the Kazei_10 parts. With Kazei 10, kazei111 100 and
                                ' kazei111_10.Zei_8 20, 課税 is 130 while 第1種_8 is 120.
                                Dim kazeisXX As Decimal = stSYAadr.Kazei + _
                                                        stSYAadr.Kazei_10.Zei_8 + _
                                                        stSYAadr.Kazei_10.Zei_10 + _
                                                        stSYAadr.Kazei_10.Zei_K8 + _
                                                        stSYAadr.kazei111 + _
                                                        stSYAadr.kazei111_10.Zei_8 + _
                                                        stSYAadr.kazei111_10.Zei_10 + _
                                                        stSYAadr.kazei111_10.Zei_K8 + _
                                                        stSYAadr.kazei112 + _
                                                        stSYAadr.kazei112_10.Zei_8 + _
                                                        stSYAadr.kazei112_10.Zei_10 + _
                                                        stSYAadr.kazei112_10.Zei_K8 + _
                                                        stSYAadr.kazei113 + _
                                                        stSYAadr.kazei113_10.Zei_8 + _
                                                        stSYAadr.kazei113_10.Zei_10 + _
                                                        stSYAadr.kazei113_10.Zei_K8 + _
                                                        stSYAadr.kazei114 + _
                                                        stSYAadr.kazei114_10.Zei_8 + _
                                                        stSYAadr.kazei114_10.Zei_10 + _
                                                        stSYAadr.kazei114_10.Zei_K8 + _
                                                        stSYAadr.kazei115 + _
                                                        stSYAadr.kazei115_10.Zei_8 + _
                                                        stSYAadr.kazei115_10.Zei_10 + _
                                                        stSYAadr.kazei115_10.Zei_K8 + _
                                                        stSYAadr.kazei116 + _
                                                        stSYAadr.kazei116_10.Zei_8 + _
                                                        stSYAadr.kazei116_10.Zei_10 + _
                                                        stSYAadr.kazei116_10.Zei_K8
                                XlsReport.Cell("**課税", 0, co).Value = kazeisXX
                                ' Each _8 column merges the base amount with the _10 structure's
                                ' Zei_8 part, while the _10 and _K8 columns take a single part
                                ' each. For example, kazei112 50 and kazei112_10.Zei_8 5 print 55
                                ' under 第2種_8.
                                XlsReport.Cell("**第1種_8", 0, co).Value = stSYAadr.kazei111 + stSYAadr.kazei111_10.Zei_8
                                XlsReport.Cell("**第1種_10", 0, co).Value = stSYAadr.kazei111_10.Zei_10
                                XlsReport.Cell("**第1種_K8", 0, co).Value = stSYAadr.kazei111_10.Zei_K8
                                XlsReport.Cell("**第2種_8", 0, co).Value = stSYAadr.kazei112 + stSYAadr.kazei112_10.Zei_8
                                XlsReport.Cell("**第2種_10", 0, co).Value = stSYAadr.kazei112_10.Zei_10
                                XlsReport.Cell("**第2種_K8", 0, co).Value = stSYAadr.kazei112_10.Zei_K8
                                XlsReport.Cell("**第3種_8", 0, co).Value = stSYAadr.kazei113 + stSYAadr.kazei113_10.Zei_8
                                XlsReport.Cell("**第3種_10", 0, co).Value = stSYAadr.kazei113_10.Zei_10
                                XlsReport.Cell("**第3種_K8", 0, co).Value = stSYAadr.kazei113_10.Zei_K8
                                XlsReport.Cell("**第4種_8", 0, co).Value = stSYAadr.kazei114 + stSYAadr.kazei114_10.Zei_8
                                XlsReport.Cell("**第4種_10", 0, co).Value = stSYAadr.kazei114_10.Zei_10
                                XlsReport.Cell("**第4種_K8", 0, co).Value = stSYAadr.kazei114_10.Zei_K8
                                XlsReport.Cell("**第5種_8", 0, co).Value = stSYAadr.kazei115 + stSYAadr.kazei115_10.Zei_8
                                XlsReport.Cell("**第5種_10", 0, co).Value = stSYAadr.kazei115_10.Zei_10
                                XlsReport.Cell("**第5種_K8", 0, co).Value = stSYAadr.kazei115_10.Zei_K8
                                XlsReport.Cell("**第6種_8", 0, co).Value = stSYAadr.kazei116 + stSYAadr.kazei116_10.Zei_8
                                XlsReport.Cell("**第6種_10", 0, co).Value = stSYAadr.kazei116_10.Zei_10
                                XlsReport.Cell("**第6種_K8", 0, co).Value = stSYAadr.kazei116_10.Zei_K8
                                ' Hikazei1 and KaniFukazei go to their own columns and are not
                                ' part of the 課税 sum above.
                                XlsReport.Cell("**非課税", 0, co).Value = stSYAadr.Hikazei1
                                XlsReport.Cell("**不課税", 0, co).Value = stSYAadr.KaniFukazei
                            End If

                            ' Only these three KoteiCode values are shaded and added to the grand
                            ' totals. All three are above 0, so their amount cells were already
                            ' written by the block above.
                            If stSYAadr.KoteiCode = 980001 _
                            OrElse stSYAadr.KoteiCode = 980101 _
                            OrElse stSYAadr.KoteiCode = 980201 Then
                                XlsReport.Cell("**科目名", 0, co).Attr.BackColor = RowShadeColor
                                XlsReport.Cell("**T／B", 0, co).Attr.BackColor = RowShadeColor
                                XlsReport.Cell("**内部取引等除去", 0, co).Attr.BackColor = RowShadeColor
                                XlsReport.Cell("**内部取引等除去後", 0, co).Attr.BackColor = RowShadeColor
                                XlsReport.Cell("**課税", 0, co).Attr.BackColor = RowShadeColor
                                XlsReport.Cell("**第1種_8", 0, co).Attr.BackColor = RowShadeColor
                                XlsReport.Cell("**第1種_10", 0, co).Attr.BackColor = RowShadeColor
                                XlsReport.Cell("**第1種_K8", 0, co).Attr.BackColor = RowShadeColor
                                XlsReport.Cell("**第2種_8", 0, co).Attr.BackColor = RowShadeColor
                                XlsReport.Cell("**第2種_10", 0, co).Attr.BackColor = RowShadeColor
                                XlsReport.Cell("**第2種_K8", 0, co).Attr.BackColor = RowShadeColor
                                XlsReport.Cell("**第3種_8", 0, co).Attr.BackColor = RowShadeColor
                                XlsReport.Cell("**第3種_10", 0, co).Attr.BackColor = RowShadeColor
                                XlsReport.Cell("**第3種_K8", 0, co).Attr.BackColor = RowShadeColor
                                XlsReport.Cell("**第4種_8", 0, co).Attr.BackColor = RowShadeColor
                                XlsReport.Cell("**第4種_10", 0, co).Attr.BackColor = RowShadeColor
                                XlsReport.Cell("**第4種_K8", 0, co).Attr.BackColor = RowShadeColor
                                XlsReport.Cell("**第5種_8", 0, co).Attr.BackColor = RowShadeColor
                                XlsReport.Cell("**第5種_10", 0, co).Attr.BackColor = RowShadeColor
                                XlsReport.Cell("**第5種_K8", 0, co).Attr.BackColor = RowShadeColor
                                XlsReport.Cell("**第6種_8", 0, co).Attr.BackColor = RowShadeColor
                                XlsReport.Cell("**第6種_10", 0, co).Attr.BackColor = RowShadeColor
                                XlsReport.Cell("**第6種_K8", 0, co).Attr.BackColor = RowShadeColor
                                XlsReport.Cell("**非課税", 0, co).Attr.BackColor = RowShadeColor
                                XlsReport.Cell("**不課税", 0, co).Attr.BackColor = RowShadeColor

                                ' The totals repeat the formulas used for the row cells. Each
                                ' column of the total row is therefore the sum of the values
                                ' printed in that column on the shaded rows.
                                GGta += stSYAadr.TB
                                gEto += stSYAadr.NaibuTorihiki
                                ggsag += stSYAadr.SagakuTB
                                ' Same 28-term sum as kazeisXX. The method holds four copies of
                                ' this sum, two per branch. A change to the 課税 formula has to be
                                ' made in all four to keep the row cells and the total in step.
                                Dim kazeis As Decimal = stSYAadr.Kazei + _
                                                        stSYAadr.Kazei_10.Zei_8 + _
                                                        stSYAadr.Kazei_10.Zei_10 + _
                                                        stSYAadr.Kazei_10.Zei_K8 + _
                                                        stSYAadr.kazei111 + _
                                                        stSYAadr.kazei111_10.Zei_8 + _
                                                        stSYAadr.kazei111_10.Zei_10 + _
                                                        stSYAadr.kazei111_10.Zei_K8 + _
                                                        stSYAadr.kazei112 + _
                                                        stSYAadr.kazei112_10.Zei_8 + _
                                                        stSYAadr.kazei112_10.Zei_10 + _
                                                        stSYAadr.kazei112_10.Zei_K8 + _
                                                        stSYAadr.kazei113 + _
                                                        stSYAadr.kazei113_10.Zei_8 + _
                                                        stSYAadr.kazei113_10.Zei_10 + _
                                                        stSYAadr.kazei113_10.Zei_K8 + _
                                                        stSYAadr.kazei114 + _
                                                        stSYAadr.kazei114_10.Zei_8 + _
                                                        stSYAadr.kazei114_10.Zei_10 + _
                                                        stSYAadr.kazei114_10.Zei_K8 + _
                                                        stSYAadr.kazei115 + _
                                                        stSYAadr.kazei115_10.Zei_8 + _
                                                        stSYAadr.kazei115_10.Zei_10 + _
                                                        stSYAadr.kazei115_10.Zei_K8 + _
                                                        stSYAadr.kazei116 + _
                                                        stSYAadr.kazei116_10.Zei_8 + _
                                                        stSYAadr.kazei116_10.Zei_10 + _
                                                        stSYAadr.kazei116_10.Zei_K8

                                ggkazei += kazeis
                                ' Accumulated with the same split as the row cells: Zei_8 takes
                                ' the base plus _10.Zei_8, and Zei_10 and Zei_K8 take their single
                                ' parts.
                                ggZei_8_111.Zei_8 += stSYAadr.kazei111 + stSYAadr.kazei111_10.Zei_8
                                ggZei_8_111.Zei_10 += stSYAadr.kazei111_10.Zei_10
                                ggZei_8_111.Zei_K8 += stSYAadr.kazei111_10.Zei_K8

                                ggZei_8_112.Zei_8 += stSYAadr.kazei112 + stSYAadr.kazei112_10.Zei_8
                                ggZei_8_112.Zei_10 += stSYAadr.kazei112_10.Zei_10
                                ggZei_8_112.Zei_K8 += stSYAadr.kazei112_10.Zei_K8

                                ggZei_8_113.Zei_8 += stSYAadr.kazei113 + stSYAadr.kazei113_10.Zei_8
                                ggZei_8_113.Zei_10 += stSYAadr.kazei113_10.Zei_10
                                ggZei_8_113.Zei_K8 += stSYAadr.kazei113_10.Zei_K8

                                ggZei_8_114.Zei_8 += stSYAadr.kazei114 + stSYAadr.kazei114_10.Zei_8
                                ggZei_8_114.Zei_10 += stSYAadr.kazei114_10.Zei_10
                                ggZei_8_114.Zei_K8 += stSYAadr.kazei114_10.Zei_K8

                                ggZei_8_115.Zei_8 += stSYAadr.kazei115 + stSYAadr.kazei115_10.Zei_8
                                ggZei_8_115.Zei_10 += stSYAadr.kazei115_10.Zei_10
                                ggZei_8_115.Zei_K8 += stSYAadr.kazei115_10.Zei_K8

                                ggZei_8_116.Zei_8 += stSYAadr.kazei116 + stSYAadr.kazei116_10.Zei_8
                                ggZei_8_116.Zei_10 += stSYAadr.kazei116_10.Zei_10
                                ggZei_8_116.Zei_K8 += stSYAadr.kazei116_10.Zei_K8

                                ggHikazei += stSYAadr.Hikazei1
                                ggKanifuka += stSYAadr.KaniFukazei
                            End If

                            ' Draws a bottom border across columns A to Y, which is 25 columns,
                            ' the same count as the named cells written per row. Offset co maps to
                            ' sheet row co + 7: co 0 is row 7 and co 48 is row 55, while co 49,
                            ' row 56, is left without a border.
                            If co < PrintLineCou - 1 Then
                                CellPosition = "A" & (co + 7) & ":Y" & (co + 7)
                                XlsReport.Cell(CellPosition).Attr.LineBottom(CType(117440512, AdvanceSoftware.VBReport7.BorderStyle), CType(1879048192, AdvanceSoftware.VBReport7.xlColor))
                            End If

                            ' Advances only for printed items. After the 50th row of a page, co
                            ' goes from 49 to 50 and is reset to 0; the page is then ended and the
                            ' next one opened, so the following item lands at offset 0 of the new
                            ' page.
                            co = co + 1
                            If co >= PrintLineCou Then
                                co = 0
                                ' 各ページ最終行
                                XlsReport.Page.End()

                                ' A failure here shows the report error and stops the loop.
                                If KaniNextPage_Keigen(yyyymm) <> 0 Then
                                    MessageBox.Show(Me, XlsReport.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    aborted = True
                                    Exit For
                                End If

                            End If
                        End If
                    Else

                        ' Unfiltered branch for UserType 9. It writes, shades, sums and paginates
                        ' exactly as the branch above, so any change there must be mirrored here.
                        XlsReport.Cell("**科目名", 0, co).Value = ClassKamoku.SpaceKamokuName(stSYAadr.KamokuType, stSYAadr.KamokuName)

                        If stSYAadr.KoteiCode > 0 Then
                            XlsReport.Cell("**T／B", 0, co).Value = stSYAadr.TB
                            XlsReport.Cell("**内部取引等除去", 0, co).Value = stSYAadr.NaibuTorihiki
                            XlsReport.Cell("**内部取引等除去後", 0, co).Value = stSYAadr.SagakuTB
                            ' Third copy of the 28-term 課税 sum, written to the row cell. The copy
                            ' at the shading step below feeds the grand total.
                            Dim kazeis As Decimal = stSYAadr.Kazei + _
                                                    stSYAadr.Kazei_10.Zei_8 + _
                                                    stSYAadr.Kazei_10.Zei_10 + _
                                                    stSYAadr.Kazei_10.Zei_K8 + _
                                                    stSYAadr.kazei111 + _
                                                    stSYAadr.kazei111_10.Zei_8 + _
                                                    stSYAadr.kazei111_10.Zei_10 + _
                                                    stSYAadr.kazei111_10.Zei_K8 + _
                                                    stSYAadr.kazei112 + _
                                                    stSYAadr.kazei112_10.Zei_8 + _
                                                    stSYAadr.kazei112_10.Zei_10 + _
                                                    stSYAadr.kazei112_10.Zei_K8 + _
                                                    stSYAadr.kazei113 + _
                                                    stSYAadr.kazei113_10.Zei_8 + _
                                                    stSYAadr.kazei113_10.Zei_10 + _
                                                    stSYAadr.kazei113_10.Zei_K8 + _
                                                    stSYAadr.kazei114 + _
                                                    stSYAadr.kazei114_10.Zei_8 + _
                                                    stSYAadr.kazei114_10.Zei_10 + _
                                                    stSYAadr.kazei114_10.Zei_K8 + _
                                                    stSYAadr.kazei115 + _
                                                    stSYAadr.kazei115_10.Zei_8 + _
                                                    stSYAadr.kazei115_10.Zei_10 + _
                                                    stSYAadr.kazei115_10.Zei_K8 + _
                                                    stSYAadr.kazei116 + _
                                                    stSYAadr.kazei116_10.Zei_8 + _
                                                    stSYAadr.kazei116_10.Zei_10 + _
                                                    stSYAadr.kazei116_10.Zei_K8
                            XlsReport.Cell("**課税", 0, co).Value = kazeis

                            XlsReport.Cell("**第1種_8", 0, co).Value = stSYAadr.kazei111 + stSYAadr.kazei111_10.Zei_8
                            XlsReport.Cell("**第1種_10", 0, co).Value = stSYAadr.kazei111_10.Zei_10
                            XlsReport.Cell("**第1種_K8", 0, co).Value = stSYAadr.kazei111_10.Zei_K8

                            XlsReport.Cell("**第2種_8", 0, co).Value = stSYAadr.kazei112 + stSYAadr.kazei112_10.Zei_8
                            XlsReport.Cell("**第2種_10", 0, co).Value = stSYAadr.kazei112_10.Zei_10
                            XlsReport.Cell("**第2種_K8", 0, co).Value = stSYAadr.kazei112_10.Zei_K8

                            XlsReport.Cell("**第3種_8", 0, co).Value = stSYAadr.kazei113 + stSYAadr.kazei113_10.Zei_8
                            XlsReport.Cell("**第3種_10", 0, co).Value = stSYAadr.kazei113_10.Zei_10
                            XlsReport.Cell("**第3種_K8", 0, co).Value = stSYAadr.kazei113_10.Zei_K8

                            XlsReport.Cell("**第4種_8", 0, co).Value = stSYAadr.kazei114 + stSYAadr.kazei114_10.Zei_8
                            XlsReport.Cell("**第4種_10", 0, co).Value = stSYAadr.kazei114_10.Zei_10
                            XlsReport.Cell("**第4種_K8", 0, co).Value = stSYAadr.kazei114_10.Zei_K8

                            XlsReport.Cell("**第5種_8", 0, co).Value = stSYAadr.kazei115 + stSYAadr.kazei115_10.Zei_8
                            XlsReport.Cell("**第5種_10", 0, co).Value = stSYAadr.kazei115_10.Zei_10
                            XlsReport.Cell("**第5種_K8", 0, co).Value = stSYAadr.kazei115_10.Zei_K8

                            XlsReport.Cell("**第6種_8", 0, co).Value = stSYAadr.kazei116 + stSYAadr.kazei116_10.Zei_8
                            XlsReport.Cell("**第6種_10", 0, co).Value = stSYAadr.kazei116_10.Zei_10
                            XlsReport.Cell("**第6種_K8", 0, co).Value = stSYAadr.kazei116_10.Zei_K8


                            ' As in the filtered branch, these two columns stay outside 課税 and the
                            ' classification columns.
                            XlsReport.Cell("**非課税", 0, co).Value = stSYAadr.Hikazei1
                            XlsReport.Cell("**不課税", 0, co).Value = stSYAadr.KaniFukazei
                        End If

                        ' Same three KoteiCode values as in the filtered branch. Any code added
                        ' there has to be added here too, or UserType 9 prints different totals.
                        If stSYAadr.KoteiCode = 980001 _
                        OrElse stSYAadr.KoteiCode = 980101 _
                        OrElse stSYAadr.KoteiCode = 980201 Then
                            XlsReport.Cell("**科目名", 0, co).Attr.BackColor = RowShadeColor
                            XlsReport.Cell("**T／B", 0, co).Attr.BackColor = RowShadeColor
                            XlsReport.Cell("**内部取引等除去", 0, co).Attr.BackColor = RowShadeColor
                            XlsReport.Cell("**内部取引等除去後", 0, co).Attr.BackColor = RowShadeColor
                            XlsReport.Cell("**課税", 0, co).Attr.BackColor = RowShadeColor
                            XlsReport.Cell("**第1種_8", 0, co).Attr.BackColor = RowShadeColor
                            XlsReport.Cell("**第1種_10", 0, co).Attr.BackColor = RowShadeColor
                            XlsReport.Cell("**第1種_K8", 0, co).Attr.BackColor = RowShadeColor
                            XlsReport.Cell("**第2種_8", 0, co).Attr.BackColor = RowShadeColor
                            XlsReport.Cell("**第2種_10", 0, co).Attr.BackColor = RowShadeColor
                            XlsReport.Cell("**第2種_K8", 0, co).Attr.BackColor = RowShadeColor
                            XlsReport.Cell("**第3種_8", 0, co).Attr.BackColor = RowShadeColor
                            XlsReport.Cell("**第3種_10", 0, co).Attr.BackColor = RowShadeColor
                            XlsReport.Cell("**第3種_K8", 0, co).Attr.BackColor = RowShadeColor
                            XlsReport.Cell("**第4種_8", 0, co).Attr.BackColor = RowShadeColor
                            XlsReport.Cell("**第4種_10", 0, co).Attr.BackColor = RowShadeColor
                            XlsReport.Cell("**第4種_K8", 0, co).Attr.BackColor = RowShadeColor
                            XlsReport.Cell("**第5種_8", 0, co).Attr.BackColor = RowShadeColor
                            XlsReport.Cell("**第5種_10", 0, co).Attr.BackColor = RowShadeColor
                            XlsReport.Cell("**第5種_K8", 0, co).Attr.BackColor = RowShadeColor
                            XlsReport.Cell("**第6種_8", 0, co).Attr.BackColor = RowShadeColor
                            XlsReport.Cell("**第6種_10", 0, co).Attr.BackColor = RowShadeColor
                            XlsReport.Cell("**第6種_K8", 0, co).Attr.BackColor = RowShadeColor
                            XlsReport.Cell("**非課税", 0, co).Attr.BackColor = RowShadeColor
                            XlsReport.Cell("**不課税", 0, co).Attr.BackColor = RowShadeColor

                            GGta += stSYAadr.TB
                            gEto += stSYAadr.NaibuTorihiki
                            ggsag += stSYAadr.SagakuTB
                            ' Fourth copy of the 課税 sum, added to ggkazei for the total row.
                            Dim kazeis As Decimal = stSYAadr.Kazei + _
                                                    stSYAadr.Kazei_10.Zei_8 + _
                                                    stSYAadr.Kazei_10.Zei_10 + _
                                                    stSYAadr.Kazei_10.Zei_K8 + _
                                                    stSYAadr.kazei111 + _
                                                    stSYAadr.kazei111_10.Zei_8 + _
                                                    stSYAadr.kazei111_10.Zei_10 + _
                                                    stSYAadr.kazei111_10.Zei_K8 + _
                                                    stSYAadr.kazei112 + _
                                                    stSYAadr.kazei112_10.Zei_8 + _
                                                    stSYAadr.kazei112_10.Zei_10 + _
                                                    stSYAadr.kazei112_10.Zei_K8 + _
                                                    stSYAadr.kazei113 + _
                                                    stSYAadr.kazei113_10.Zei_8 + _
                                                    stSYAadr.kazei113_10.Zei_10 + _
                                                    stSYAadr.kazei113_10.Zei_K8 + _
                                                    stSYAadr.kazei114 + _
                                                    stSYAadr.kazei114_10.Zei_8 + _
                                                    stSYAadr.kazei114_10.Zei_10 + _
                                                    stSYAadr.kazei114_10.Zei_K8 + _
                                                    stSYAadr.kazei115 + _
                                                    stSYAadr.kazei115_10.Zei_8 + _
                                                    stSYAadr.kazei115_10.Zei_10 + _
                                                    stSYAadr.kazei115_10.Zei_K8 + _
                                                    stSYAadr.kazei116 + _
                                                    stSYAadr.kazei116_10.Zei_8 + _
                                                    stSYAadr.kazei116_10.Zei_10 + _
                                                    stSYAadr.kazei116_10.Zei_K8
                            ggkazei += kazeis
                            ggZei_8_111.Zei_8 += stSYAadr.kazei111 + stSYAadr.kazei111_10.Zei_8
                            ggZei_8_111.Zei_10 += stSYAadr.kazei111_10.Zei_10
                            ggZei_8_111.Zei_K8 += stSYAadr.kazei111_10.Zei_K8

                            ggZei_8_112.Zei_8 += stSYAadr.kazei112 + stSYAadr.kazei112_10.Zei_8
                            ggZei_8_112.Zei_10 += stSYAadr.kazei112_10.Zei_10
                            ggZei_8_112.Zei_K8 += stSYAadr.kazei112_10.Zei_K8

                            ggZei_8_113.Zei_8 += stSYAadr.kazei113 + stSYAadr.kazei113_10.Zei_8
                            ggZei_8_113.Zei_10 += stSYAadr.kazei113_10.Zei_10
                            ggZei_8_113.Zei_K8 += stSYAadr.kazei113_10.Zei_K8

                            ggZei_8_114.Zei_8 += stSYAadr.kazei114 + stSYAadr.kazei114_10.Zei_8
                            ggZei_8_114.Zei_10 += stSYAadr.kazei114_10.Zei_10
                            ggZei_8_114.Zei_K8 += stSYAadr.kazei114_10.Zei_K8

                            ggZei_8_115.Zei_8 += stSYAadr.kazei115 + stSYAadr.kazei115_10.Zei_8
                            ggZei_8_115.Zei_10 += stSYAadr.kazei115_10.Zei_10
                            ggZei_8_115.Zei_K8 += stSYAadr.kazei115_10.Zei_K8

                            ggZei_8_116.Zei_8 += stSYAadr.kazei116 + stSYAadr.kazei116_10.Zei_8
                            ggZei_8_116.Zei_10 += stSYAadr.kazei116_10.Zei_10
                            ggZei_8_116.Zei_K8 += stSYAadr.kazei116_10.Zei_K8

                            ggHikazei += stSYAadr.Hikazei1
                            ggKanifuka += stSYAadr.KaniFukazei
                        End If

                        ' Same border and pagination rules as in the filtered branch. Offsets 0 to
                        ' 48 get a bottom border, and reaching 50 closes the page and opens the
                        ' next.
                        If co < PrintLineCou - 1 Then
                            CellPosition = "A" & (co + 7) & ":Y" & (co + 7)
                            XlsReport.Cell(CellPosition).Attr.LineBottom(CType(117440512, AdvanceSoftware.VBReport7.BorderStyle), CType(1879048192, AdvanceSoftware.VBReport7.xlColor))
                        End If

                        co = co + 1
                        If co >= PrintLineCou Then
                            co = 0
                            ' 各ページ最終行
                            XlsReport.Page.End()

                            ' A failed page start here also sets aborted, which suppresses the
                            ' total row and skips the preview.
                            If KaniNextPage_Keigen(yyyymm) <> 0 Then
                                MessageBox.Show(Me, XlsReport.ErrorMessage, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                aborted = True
                                Exit For
                            End If

                        End If
                    End If

                Catch ex As Exception
                    ' A failing row is reported and stops the print, so no total is printed
                    ' without it.
                    Console.Write(ex.Message)
                    MessageBox.Show(Me, ex.Message, System.Windows.Forms.Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    aborted = True
                    ' Exit For leaves the loop from inside the Catch. The outer Finally still
                    ' runs, but it writes nothing because aborted is True.
                    Exit For
                End Try

                ' Advanced even when the row was filtered out.
                ProgressBar1.Value = ProgressBar1.Value + 1
            Next

        Finally
            '最終行印字
            '**********
            If Not aborted Then
                ' The total row goes at the current co, the offset after the last printed item. If
                ' the last item filled a page, co is 0 on the page KaniNextPage_Keigen just
                ' opened. For example, exactly 50 printed rows put the total at offset 0 of page
                ' 2. With no printed items, a total of zeros lands at offset 0 of the first page.
                XlsReport.Cell("**科目名", 0, co).Value = "　収　入　合　計"
                XlsReport.Cell("**T／B", 0, co).Value = GGta
                XlsReport.Cell("**内部取引等除去", 0, co).Value = gEto
                XlsReport.Cell("**内部取引等除去後", 0, co).Value = ggsag
                XlsReport.Cell("**課税", 0, co).Value = ggkazei
                XlsReport.Cell("**第1種_8", 0, co).Value = ggZei_8_111.Zei_8
                XlsReport.Cell("**第1種_10", 0, co).Value = ggZei_8_111.Zei_10
                XlsReport.Cell("**第1種_K8", 0, co).Value = ggZei_8_111.Zei_K8
                XlsReport.Cell("**第2種_8", 0, co).Value = ggZei_8_112.Zei_8
                XlsReport.Cell("**第2種_10", 0, co).Value = ggZei_8_112.Zei_10
                XlsReport.Cell("**第2種_K8", 0, co).Value = ggZei_8_112.Zei_K8
                XlsReport.Cell("**第3種_8", 0, co).Value = ggZei_8_113.Zei_8
                XlsReport.Cell("**第3種_10", 0, co).Value = ggZei_8_113.Zei_10
                XlsReport.Cell("**第3種_K8", 0, co).Value = ggZei_8_113.Zei_K8
                XlsReport.Cell("**第4種_8", 0, co).Value = ggZei_8_114.Zei_8
                XlsReport.Cell("**第4種_10", 0, co).Value = ggZei_8_114.Zei_10
                XlsReport.Cell("**第4種_K8", 0, co).Value = ggZei_8_114.Zei_K8
                XlsReport.Cell("**第5種_8", 0, co).Value = ggZei_8_115.Zei_8
                XlsReport.Cell("**第5種_10", 0, co).Value = ggZei_8_115.Zei_10
                XlsReport.Cell("**第5種_K8", 0, co).Value = ggZei_8_115.Zei_K8
                XlsReport.Cell("**第6種_8", 0, co).Value = ggZei_8_116.Zei_8
                XlsReport.Cell("**第6種_10", 0, co).Value = ggZei_8_116.Zei_10
                XlsReport.Cell("**第6種_K8", 0, co).Value = ggZei_8_116.Zei_K8

                XlsReport.Cell("**非課税", 0, co).Value = ggHikazei
                XlsReport.Cell("**不課税", 0, co).Value = ggKanifuka


                ' The total row uses TotalRowColor, distinct from RowShadeColor on the three
                ' KoteiCode rows, and is colored on every one of the 25 named cells.
                XlsReport.Cell("**科目名", 0, co).Attr.BackColor = TotalRowColor
                XlsReport.Cell("**T／B", 0, co).Attr.BackColor = TotalRowColor
                XlsReport.Cell("**内部取引等除去", 0, co).Attr.BackColor = TotalRowColor
                XlsReport.Cell("**内部取引等除去後", 0, co).Attr.BackColor = TotalRowColor
                XlsReport.Cell("**課税", 0, co).Attr.BackColor = TotalRowColor
                XlsReport.Cell("**第1種_8", 0, co).Attr.BackColor = TotalRowColor
                XlsReport.Cell("**第1種_10", 0, co).Attr.BackColor = TotalRowColor
                XlsReport.Cell("**第1種_K8", 0, co).Attr.BackColor = TotalRowColor
                XlsReport.Cell("**第2種_8", 0, co).Attr.BackColor = TotalRowColor
                XlsReport.Cell("**第2種_10", 0, co).Attr.BackColor = TotalRowColor
                XlsReport.Cell("**第2種_K8", 0, co).Attr.BackColor = TotalRowColor
                XlsReport.Cell("**第3種_8", 0, co).Attr.BackColor = TotalRowColor
                XlsReport.Cell("**第3種_10", 0, co).Attr.BackColor = TotalRowColor
                XlsReport.Cell("**第3種_K8", 0, co).Attr.BackColor = TotalRowColor
                XlsReport.Cell("**第4種_8", 0, co).Attr.BackColor = TotalRowColor
                XlsReport.Cell("**第4種_10", 0, co).Attr.BackColor = TotalRowColor
                XlsReport.Cell("**第4種_K8", 0, co).Attr.BackColor = TotalRowColor
                XlsReport.Cell("**第5種_8", 0, co).Attr.BackColor = TotalRowColor
                XlsReport.Cell("**第5種_10", 0, co).Attr.BackColor = TotalRowColor
                XlsReport.Cell("**第5種_K8", 0, co).Attr.BackColor = TotalRowColor
                XlsReport.Cell("**第6種_8", 0, co).Attr.BackColor = TotalRowColor
                XlsReport.Cell("**第6種_10", 0, co).Attr.BackColor = TotalRowColor
                XlsReport.Cell("**第6種_K8", 0, co).Attr.BackColor = TotalRowColor
                XlsReport.Cell("**非課税", 0, co).Attr.BackColor = TotalRowColor
                XlsReport.Cell("**不課税", 0, co).Attr.BackColor = TotalRowColor

                ' Gets a bottom border unless it sits at offset 49, the last row of a page, the
                ' same rule the item rows follow.
                If co < PrintLineCou - 1 Then
                    CellPosition = "A" & (co + 7) & ":Y" & (co + 7)
                    XlsReport.Cell(CellPosition).Attr.LineBottom(CType(117440512, AdvanceSoftware.VBReport7.BorderStyle), CType(1879048192, AdvanceSoftware.VBReport7.xlColor))
                End If
            End If
        End Try

        ' A stopped print closes what it opened and shows no preview.
        If aborted Then
            ' Page.End is called here only when the report's ErrorNo is 0. Report.End and disposal
            ' of the preview form follow in either case, and the method returns without showing
            ' anything.
            If XlsReport.ErrorNo = 0 Then XlsReport.Page.End()
            XlsReport.Report.End()
            _viewerControl.Dispose()
            Exit Sub
        End If

        ' Forces the bar to full.
        ProgressBar1.Value = ProgressBar1.Maximum

        ' Closes the page holding the total row, then the report. TotalPage is read from
        ' Page.TotalCount only after both have ended, so the count includes that final page.
        XlsReport.Page.End()
        '出力
        XlsReport.Report.End()

        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        ' Hands the finished document to the viewer. ShowDialog then blocks with this form as
        ' owner until the preview is closed.
        _viewerControl.ViewerControl1.Document = XlsReport.Document

        _viewerControl.ShowDialog(Me)

        ' 処理終了

    End Sub


End Class
