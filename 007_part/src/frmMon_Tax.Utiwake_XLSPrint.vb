Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports System.Drawing
Imports AdvanceSoftware.VBReport7
Imports ADODB
Partial Friend Class frmMon_Tax
    Inherits System.Windows.Forms.Form
#Region " Windows フォーム デザイナで生成されたコード "

    'Windows フォーム デザイナで必要です。

#End Region

    ''' <summary>
    ''' Writes each account in PrintList as one row of the template, starting a new sheet page every
    ''' 37 rows. It then adds a grand total row and shows the result in a modal preview. Rows with
    ''' KoteiCode of zero or less get only the account name, with no amounts.
    ''' </summary>
    Private Sub Utiwake_XLSPrint(ByRef PrintList As ArrayList, ByRef yyyymm As Integer)

        Dim stZaimu As New stSyuunyuu
        ' itemp is the zero-based row on the current page. It is passed as the row argument of
        ' every Cell call, reset to 0 on each new page, and read in the Finally block to place the
        ' total row.
        Dim itemp As Integer
        Dim ExcelArea As String
        ' These Decimal totals start at zero and grow only from the subtotal rows matched further
        ' down. The Finally block writes them as the grand total.
        Dim tmp_TB, tmp_DB, tmp_TBN, tmp_Kazei, tmp_K1, tmp_K2, tmp_K3, tmp_K4, tmp_K5, tmp_K6 As Decimal

        itemp = 0

        ExcelArea = ""

        ' A page holds rows 0 to 36 of itemp. Both the page break and the bottom-border test
        ' compare itemp against MaxLine - 1.
        Dim MaxLine As Int32 = 37

        Me.lblNowCalcu.Text = " 課税収入内訳表 印刷中．．．"
        ' This lets the label repaint before the long print loop blocks the UI thread.
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        ' Maximum is the record count, because the loop adds one per record, whether the record
        ' was printed, filtered out or failed. An empty list gives a Maximum of 0.
        ProgressBar1.Maximum = PrintList.Count
        ProgressBar1.Value = 0

        ' XlsReport is a form field rather than a local. A new report object replaces it on each
        ' call.
        XlsReport = New Xls.XlsReport()

        ' VB strings have no escape sequences, so the literal puts two backslash characters
        ' between the application directory and P_XLT.
        XlsReport.FileName = My.Application.Info.DirectoryPath & "\\P_XLT\分類表.XLT"

        ' A new preview form is built for each print. Clear empties its viewer before the finished
        ' document is assigned near the end.
        _viewerControl = New PPLib.frmPreview()
        _viewerControl.WindowState = FormWindowState.Maximized
        _viewerControl.ViewerControl1.Clear()

        ' yyyymm / 100 is a floating division and CInt rounds it. With a month of 1 to 12, the
        ' fraction is at most 0.12, so the result is the year.
        _viewerControl.DocumentTitle = CInt(yyyymm / 100) & "年" & yyyymm Mod 100 & "月  課税収入内訳表"

        ' Start and File come before the first page is opened. Report.End at the end of the method
        ' closes what Start began.
        XlsReport.Report.Start()
        XlsReport.Report.File()

        ' ページ（Seet）開始
        tmp_TB = 0
        ' The totals are reset here, before the first page is opened.
        tmp_DB = 0
        tmp_TBN = 0
        tmp_Kazei = 0
        tmp_K1 = 0
        tmp_K2 = 0
        tmp_K3 = 0
        tmp_K4 = 0
        tmp_K5 = 0
        tmp_K6 = 0

        ' If the first page cannot be opened, the method returns before the Try, so no total row
        ' is written and no preview is shown.
        If UtiwakeNextPage(yyyymm) <> ErrorNo.Success Then
            ' The message text comes from XlsReport.ErrorMessage rather than from the returned
            ' code.
            System.Windows.Forms.MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' This Try has no Catch. An exception outside the per-record Try still runs the Finally
        ' block, then propagates, so the report is not ended and the preview is not shown.
        Try

            For i As Integer = 0 To PrintList.Count - 1
                Try
                    ' rec is an Object. If an item is not a stSyuunyuu, CType throws, and the
                    ' per-record Catch skips that item.
                    Dim rec = PrintList.Item(i)
                    stZaimu = CType(rec, stSyuunyuu)

                    ' When UserType is 9, every record is printed (Else branch). For any other
                    ' UserType, a record is printed only if PrintFlag is set or TB is nonzero.
                    If ModuleZaimu.UserType <> 9 Then

                        '''''東京など、まとめ施設では特別会計からの予算・収入については出力しないようにする
                        If (stZaimu.PrintFlag = True Or stZaimu.TB <> 0) Then

                            XlsReport.Cell("**科目名", 0, itemp).Value = ClassKamoku.SpaceKamokuName(stZaimu.KamokuType, stZaimu.KamokuName)

                            If stZaimu.KoteiCode > 0 Then
                                XlsReport.Cell("**T／B", 0, itemp).Value = stZaimu.TB
                                XlsReport.Cell("**内部取引等除去", 0, itemp).Value = stZaimu.NaibuTorihiki
                                XlsReport.Cell("**内部取引等除去後", 0, itemp).Value = stZaimu.SagakuTB
                                ' The taxable column is Kazei plus the six category amounts. Kazei
                                ' 1000 with kazei111 200 and the others 0 shows 1200.
                                XlsReport.Cell("**課税", 0, itemp).Value = stZaimu.Kazei + stZaimu.kazei111 + stZaimu.kazei112 + stZaimu.kazei113 + stZaimu.kazei114 + stZaimu.kazei115 + stZaimu.kazei116
                                XlsReport.Cell("**第1種", 0, itemp).Value = stZaimu.kazei111
                                XlsReport.Cell("**第2種", 0, itemp).Value = stZaimu.kazei112
                                XlsReport.Cell("**第3種", 0, itemp).Value = stZaimu.kazei113
                                XlsReport.Cell("**第4種", 0, itemp).Value = stZaimu.kazei114
                                XlsReport.Cell("**第5種", 0, itemp).Value = stZaimu.kazei115
                                XlsReport.Cell("**第6種", 0, itemp).Value = stZaimu.kazei116
                            End If
                            ' Only the codes 980001, 980101 and 980201 are treated as subtotal
                            ' rows. They are shaded and added into the grand total. Or evaluates
                            ' all three comparisons, which has no side effects here.
                            If stZaimu.KoteiCode = 980001 Or stZaimu.KoteiCode = 980101 Or stZaimu.KoteiCode = 980201 Then
                                '合計の1行はここで網掛する
                                Dim ColorKeiGa As xlColor
                                ' One colour is applied to all eleven columns of the subtotal row.
                                ' The grand total row uses a different colour.
                                ColorKeiGa = CType(&H70000029, xlColor)

                                XlsReport.Cell("**科目名", 0, itemp).Attr.BackColor = ColorKeiGa
                                XlsReport.Cell("**T／B", 0, itemp).Attr.BackColor = ColorKeiGa
                                XlsReport.Cell("**内部取引等除去", 0, itemp).Attr.BackColor = ColorKeiGa
                                XlsReport.Cell("**内部取引等除去後", 0, itemp).Attr.BackColor = ColorKeiGa
                                XlsReport.Cell("**課税", 0, itemp).Attr.BackColor = ColorKeiGa
                                XlsReport.Cell("**第1種", 0, itemp).Attr.BackColor = ColorKeiGa
                                XlsReport.Cell("**第2種", 0, itemp).Attr.BackColor = ColorKeiGa
                                XlsReport.Cell("**第3種", 0, itemp).Attr.BackColor = ColorKeiGa
                                XlsReport.Cell("**第4種", 0, itemp).Attr.BackColor = ColorKeiGa
                                XlsReport.Cell("**第5種", 0, itemp).Attr.BackColor = ColorKeiGa
                                XlsReport.Cell("**第6種", 0, itemp).Attr.BackColor = ColorKeiGa

                                ' The grand total adds up only these three subtotal rows, not
                                ' every printed row. Subtotal rows with TB 100 and 250 give a
                                ' total TB of 350.
                                tmp_TB = tmp_TB + stZaimu.TB
                                tmp_DB = tmp_DB + stZaimu.NaibuTorihiki
                                tmp_TBN = tmp_TBN + stZaimu.SagakuTB

                                tmp_Kazei = tmp_Kazei + (stZaimu.Kazei + stZaimu.kazei111 + stZaimu.kazei112 + stZaimu.kazei113 + stZaimu.kazei114 + stZaimu.kazei115 + stZaimu.kazei116)
                                tmp_K1 = tmp_K1 + stZaimu.kazei111
                                tmp_K2 = tmp_K2 + stZaimu.kazei112
                                tmp_K3 = tmp_K3 + stZaimu.kazei113
                                tmp_K4 = tmp_K4 + stZaimu.kazei114
                                tmp_K5 = tmp_K5 + stZaimu.kazei115
                                tmp_K6 = tmp_K6 + stZaimu.kazei116
                            End If

                            ' 罫線設定
                            If itemp < MaxLine - 1 Then
                                ' Sheet rows sit 7 below itemp, so itemp 0 gives "B7:L7" and itemp
                                ' 35 gives "B42:L42". The last row of a page (itemp 36) fails the
                                ' test, so this code draws no bottom line under it.
                                ExcelArea = "B" & itemp + 7 & ":L" & itemp + 7
                                ' The border is drawn across the whole B to L span of the row, not
                                ' cell by cell.
                                XlsReport.Cell(ExcelArea).Attr.LineBottom(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, xlColor))
                            End If
                            ' itemp advances only after the row's cells are written. A record that
                            ' throws part-way leaves itemp unchanged, so the next record is
                            ' written over the same row.
                            itemp += 1

                            ' After the 37th row, itemp reaches 37, so the page is closed and a
                            ' new one opened before the next record.
                            If itemp > MaxLine - 1 Then
                                itemp = 0
                                ' The full page is closed before UtiwakeNextPage opens the next
                                ' one. Reversing this order would nest pages.
                                XlsReport.Page.End()

                                ' An Exit Sub here still runs the Finally block, so the total row
                                ' is written onto the current page before returning. The preview
                                ' is then never shown.
                                If Me.UtiwakeNextPage(yyyymm) <> ErrorNo.Success Then
                                    ' A failure here leaves itemp at 0, so the Finally block
                                    ' writes the total row at row 0 of the current page.
                                    System.Windows.Forms.MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    Exit Sub
                                End If
                            End If
                        End If
                    Else

                        ' This branch writes the same cells as the filtered branch above, but for
                        ' every record, with no PrintFlag or TB check.
                        XlsReport.Cell("**科目名", 0, itemp).Value = ClassKamoku.SpaceKamokuName(stZaimu.KamokuType, stZaimu.KamokuName)
                        If stZaimu.KoteiCode > 0 Then
                            XlsReport.Cell("**T／B", 0, itemp).Value = stZaimu.TB
                            XlsReport.Cell("**内部取引等除去", 0, itemp).Value = stZaimu.NaibuTorihiki
                            XlsReport.Cell("**内部取引等除去後", 0, itemp).Value = stZaimu.SagakuTB
                            XlsReport.Cell("**課税", 0, itemp).Value = stZaimu.Kazei + stZaimu.kazei111 + stZaimu.kazei112 + stZaimu.kazei113 + stZaimu.kazei114 + stZaimu.kazei115 + stZaimu.kazei116
                            XlsReport.Cell("**第1種", 0, itemp).Value = stZaimu.kazei111
                            XlsReport.Cell("**第2種", 0, itemp).Value = stZaimu.kazei112
                            XlsReport.Cell("**第3種", 0, itemp).Value = stZaimu.kazei113
                            XlsReport.Cell("**第4種", 0, itemp).Value = stZaimu.kazei114
                            XlsReport.Cell("**第5種", 0, itemp).Value = stZaimu.kazei115
                            XlsReport.Cell("**第6種", 0, itemp).Value = stZaimu.kazei116
                        End If
                        ' As in the filtered branch, only these three subtotal codes are shaded
                        ' and summed into the grand total.
                        If stZaimu.KoteiCode = 980001 Or stZaimu.KoteiCode = 980101 Or stZaimu.KoteiCode = 980201 Then
                            '合計の1行はここで網掛する
                            Dim ColorKeiGa As xlColor
                            ColorKeiGa = CType(&H70000029, xlColor)

                            XlsReport.Cell("**科目名", 0, itemp).Attr.BackColor = ColorKeiGa
                            XlsReport.Cell("**T／B", 0, itemp).Attr.BackColor = ColorKeiGa
                            XlsReport.Cell("**内部取引等除去", 0, itemp).Attr.BackColor = ColorKeiGa
                            XlsReport.Cell("**内部取引等除去後", 0, itemp).Attr.BackColor = ColorKeiGa
                            XlsReport.Cell("**課税", 0, itemp).Attr.BackColor = ColorKeiGa
                            XlsReport.Cell("**第1種", 0, itemp).Attr.BackColor = ColorKeiGa
                            XlsReport.Cell("**第2種", 0, itemp).Attr.BackColor = ColorKeiGa
                            XlsReport.Cell("**第3種", 0, itemp).Attr.BackColor = ColorKeiGa
                            XlsReport.Cell("**第4種", 0, itemp).Attr.BackColor = ColorKeiGa
                            XlsReport.Cell("**第5種", 0, itemp).Attr.BackColor = ColorKeiGa
                            XlsReport.Cell("**第6種", 0, itemp).Attr.BackColor = ColorKeiGa

                            ' Adding the subtotal rows here keeps the grand total the same
                            ' whichever UserType branch printed them.
                            tmp_TB = tmp_TB + stZaimu.TB
                            tmp_DB = tmp_DB + stZaimu.NaibuTorihiki
                            tmp_TBN = tmp_TBN + stZaimu.SagakuTB

                            tmp_Kazei = tmp_Kazei + (stZaimu.Kazei + stZaimu.kazei111 + stZaimu.kazei112 + stZaimu.kazei113 + stZaimu.kazei114 + stZaimu.kazei115 + stZaimu.kazei116)
                            tmp_K1 = tmp_K1 + stZaimu.kazei111
                            tmp_K2 = tmp_K2 + stZaimu.kazei112
                            tmp_K3 = tmp_K3 + stZaimu.kazei113
                            tmp_K4 = tmp_K4 + stZaimu.kazei114
                            tmp_K5 = tmp_K5 + stZaimu.kazei115
                            tmp_K6 = tmp_K6 + stZaimu.kazei116
                        End If

                        ' 罫線設定
                        If itemp < MaxLine - 1 Then
                            ' This is the same row-to-sheet mapping as above: itemp 10 gives
                            ' "B17:L17".
                            ExcelArea = "B" & itemp + 7 & ":L" & itemp + 7
                            XlsReport.Cell(ExcelArea).Attr.LineBottom(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, xlColor))
                        End If
                        itemp += 1

                        ' The same 37-row page break as in the filtered branch applies to
                        ' unfiltered printing.
                        If itemp > MaxLine - 1 Then
                            itemp = 0
                            XlsReport.Page.End()

                            If Me.UtiwakeNextPage(yyyymm) <> ErrorNo.Success Then
                                System.Windows.Forms.MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                ' Leaving here still runs the Finally block, which writes the
                                ' total row, and the preview is skipped.
                                Exit Sub
                            End If
                        End If
                    End If
                Catch ex As Exception
                    ' The error is written only to the console. The record is dropped from the
                    ' sheet and from the totals, and the loop carries on with the next one.
                    Console.Write(ex.Message)
                End Try
                ' This sits outside the inner Try, so the bar advances for printed, filtered and
                ' failed records alike.
                Me.ProgressBar1.Value += 1
            Next i

        Finally
            ' 合計の１行
            XlsReport.Cell("**科目名", 0, itemp).Value = "　収　入　合　計"
            XlsReport.Cell("**T／B", 0, itemp).Value = tmp_TB
            XlsReport.Cell("**内部取引等除去", 0, itemp).Value = tmp_DB
            XlsReport.Cell("**内部取引等除去後", 0, itemp).Value = tmp_TBN
            XlsReport.Cell("**課税", 0, itemp).Value = tmp_Kazei
            XlsReport.Cell("**第1種", 0, itemp).Value = tmp_K1
            XlsReport.Cell("**第2種", 0, itemp).Value = tmp_K2
            XlsReport.Cell("**第3種", 0, itemp).Value = tmp_K3
            XlsReport.Cell("**第4種", 0, itemp).Value = tmp_K4
            XlsReport.Cell("**第5種", 0, itemp).Value = tmp_K5
            XlsReport.Cell("**第6種", 0, itemp).Value = tmp_K6

            ' 網掛設定
            Dim iColor As xlColor
            ' This colour is distinct from the subtotal shading, so the grand total row stands
            ' apart.
            iColor = CType(&H70000016, xlColor)

            XlsReport.Cell("**科目名", 0, itemp).Attr.BackColor = iColor
            XlsReport.Cell("**T／B", 0, itemp).Attr.BackColor = iColor
            XlsReport.Cell("**内部取引等除去", 0, itemp).Attr.BackColor = iColor
            XlsReport.Cell("**内部取引等除去後", 0, itemp).Attr.BackColor = iColor
            XlsReport.Cell("**課税", 0, itemp).Attr.BackColor = iColor
            XlsReport.Cell("**第1種", 0, itemp).Attr.BackColor = iColor
            XlsReport.Cell("**第2種", 0, itemp).Attr.BackColor = iColor
            XlsReport.Cell("**第3種", 0, itemp).Attr.BackColor = iColor
            XlsReport.Cell("**第4種", 0, itemp).Attr.BackColor = iColor
            XlsReport.Cell("**第5種", 0, itemp).Attr.BackColor = iColor
            XlsReport.Cell("**第6種", 0, itemp).Attr.BackColor = iColor

            ' 罫線設定（LineBottom)
            If itemp < MaxLine - 1 Then
                ' If the total row falls on row 36 of a page (itemp 36), it gets no bottom border,
                ' just like ordinary rows.
                ExcelArea = "B" & itemp + 7 & ":L" & itemp + 7
                XlsReport.Cell(ExcelArea).Attr.LineBottom(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, xlColor))
            End If

        End Try
        ' This fills the bar even when some records hit the Catch block.
        Me.ProgressBar1.Value = Me.ProgressBar1.Maximum
        ' This closes the page holding the total row. Every page opened by UtiwakeNextPage is
        ' closed either here or in the loop.
        XlsReport.Page.End()                            ' ページを終了
        ' The report is ended only after its last page is closed, so the page count read next is
        ' final.
        XlsReport.Report.End()                          ' レポートを終了

        ' プレビュー画面にオンラインレポートを表示
        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        ' The viewer takes the finished document only after Report.End, so it sees every page.
        _viewerControl.ViewerControl1.Document = XlsReport.Document
        ' ShowDialog blocks until the preview window is closed.
        _viewerControl.ShowDialog(Me)
    End Sub

End Class
