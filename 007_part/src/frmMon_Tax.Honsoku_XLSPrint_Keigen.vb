' Builds a paged income classification report for one year-month from a list of stSyuunyuu
' records, filling a VBReport7 Excel template and showing the result in a modal preview form. The
' method walks the list once, and each printed record becomes one row of named template cells. A
' page holds 50 rows, and after each Page.End, HonsokuNextPage_Keigen is called to open the next
' page. Only records with KoteiCode 980001, 980101 or 980201 are shaded and added to running
' totals, which become a final total row unless the print was stopped. The form-level fields
' XlsReport and _viewerControl are created here and used in the order Start, File, pages,
' Page.End, Report.End, then preview.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports AdvanceSoftware
Imports AdvanceSoftware.VBReport7


Partial Friend Class frmMon_Tax
    Inherits System.Windows.Forms.Form

#Region "** メンバー変数 **"

#End Region

#Region "**  Honsoku_XLSPrint_Keigen "

    ''' <summary>
    ''' PrintList is read in order and must hold only stSyuunyuu values. yyyymm is a six-digit
    ''' year-month used for the title and passed to every HonsokuNextPage_Keigen call. Neither
    ''' argument is changed, though both are passed ByRef. An empty list prints one page holding
    ''' only a total row of zeros.
    ''' </summary>
    Private Sub Honsoku_XLSPrint_Keigen(ByRef PrintList As ArrayList, ByRef yyyymm As Integer)
        Dim DensakiRec As stSyuunyuu
        Dim DensakiIdx As Integer
        ' WLineCount is the zero-based row on the current page and also serves as the row offset
        ' for every named cell. WPage_MaxLine caps it at 50, so valid offsets are 0 to 49.
        ' Example: with 120 printed rows under UserType 9, the pages hold rows 1–50, 51–100, and
        ' 101–120 plus the total.
        Dim WLineCount As Integer = 0
        Dim WLine As String = ""
        Dim WPage_MaxLine As Integer = 50
        ' Set when a page cannot be opened or a row throws. It suppresses the total row and sends
        ' the end of the method to the cleanup path instead of the preview.
        Dim aborted As Boolean = False

        '本則課税
        Dim wTB_Total As Decimal
        ' These totals, one per printed column, accumulate only rows with KoteiCode 980001, 980101
        ' or 980201, and are written as the final total row.
        Dim wNaibuTorihiki_Total As Decimal
        Dim wSagakuTB_Total As Decimal
        Dim wKazei_Total As Decimal
        Dim wKazei_10_Total As Decimal
        Dim wKazei_K8_Total As Decimal
        Dim wHikazei_Total As Decimal
        Dim wFukazei_Total_A As Decimal
        Dim wFukazei1_Total As Decimal
        Dim wFukazei2_Total As Decimal
        Dim wFukazei3_Total As Decimal

        Me.lblNowCalcu.Text = " 収入分類表(本則課税) 印刷中．．．"
        ' DoEvents lets the status label repaint before the long loop blocks the UI thread.
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ' The bar advances once per list element, including rows that are skipped, so it reaches
        ' Count when every row is printed.
        Me.ProgressBar1.Maximum = PrintList.Count  ' プログレスバーの最大値

        Me.ProgressBar1.Value = 0

        ' A new report object replaces whatever the form-level XlsReport field held, so each call
        ' builds its output from the template anew.
        XlsReport = New VBReport7.Xls.XlsReport()
        'Xlsﾚﾎﾟｰﾄ印刷のテンプレートを指定
        XlsReport.FileName = My.Application.Info.DirectoryPath & "\\P_XLT\分類表.XLT"

        'プレビューのインスタンスを生成
        _viewerControl = New PPLib.frmPreview
        'プレビューを表示 
        _viewerControl.WindowState = System.Windows.Forms.FormWindowState.Maximized
        ' The viewer is cleared before any page is produced, so the preview holds only this
        ' report.
        _viewerControl.ViewerControl1.Clear()    'ｸﾘｱ
        ' Year and month come from yyyymm by arithmetic. For 202412, 202412 / 100 is 2024.12,
        ' which CInt turns into 2024, and 202412 Mod 100 gives 12. The month part is at most 12,
        ' so the fraction stays below .5 and CInt never rounds the year up.
        _viewerControl.DocumentTitle = CInt(yyyymm / 100) & "年" & (yyyymm Mod 100) & "月  収入分類表（本則課税）"

        ' The report is started and its file opened before any page is requested.
        ' HonsokuNextPage_Keigen then opens every page, including the first.
        XlsReport.Report.Start()
        XlsReport.Report.File()

        '********************************
        '*   収入計算書(本則課税)      *
        '********************************

        wTB_Total = 0
        wNaibuTorihiki_Total = 0
        wSagakuTB_Total = 0
        wKazei_Total = 0
        wKazei_10_Total = 0
        wKazei_K8_Total = 0
        wHikazei_Total = 0
        wFukazei_Total_A = 0
        wFukazei1_Total = 0
        wFukazei2_Total = 0
        wFukazei3_Total = 0

        ' If the first page cannot be opened, the method ends right after the message, before the
        ' loop and before any preview.
        If HonsokuNextPage_Keigen(yyyymm) <> VBReport7.ErrorNo.None Then
            '出力先にメッセージを出し終了
            MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Try
            ' Two paths follow. When UserType is not 9, rows with zero amounts may be skipped and
            ' the page break is tested before writing. When it is 9, every row prints and the
            ' break is tested after writing. Both paths write the same cells and the same totals.
            For DensakiIdx = 0 To PrintList.Count - 1

                Try

                    ' A failed cast or any error while writing a row is caught below, reported
                    ' and stops the print.
                    DensakiRec = CType(PrintList(DensakiIdx), stSyuunyuu)
                    '社会ではない場合
                    If UserType <> 9 Then

                        '総額進行で零では無いものだけを計上
                        If DensakiRec.PrintFlag = False And DensakiRec.TB = 0 Then
                            ' A skipped row still reaches the progress update after the Try but
                            ' leaves WLineCount unchanged, so it takes no space on the page.
                            GoTo Honsoku_XLSPrint_Keigen_For_CONTINUE
                        End If

                        '１ページの行数を超えた場合
                        If WLineCount > (WPage_MaxLine - 1) Then

                            '行数をリセットする
                            WLineCount = 0
                            ' On this path the break is checked before a row is written, so a page
                            ' closes only when another row needs space. WLineCount reaches 50 only
                            ' after the 50th row of a page is written.
                            XlsReport.Page.End()

                            '出力先にメッセージを出し終了
                            If HonsokuNextPage_Keigen(yyyymm) <> VBReport7.ErrorNo.None Then
                                MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                aborted = True
                                Exit For
                            End If

                        End If

                        ' The name cell is always filled; only the amount cells depend on
                        ' KoteiCode.
                        XlsReport.Cell("**科目名", 0, WLineCount).Value = ClassKamoku.SpaceKamokuName(DensakiRec.KamokuType, DensakiRec.KamokuName)
                        ' A positive KoteiCode marks a row with amounts. A zero or negative code
                        ' prints the name with every amount column blanked, so those rows show no
                        ' zeros.
                        If DensakiRec.KoteiCode > 0 Then
                            XlsReport.Cell("**T／B", 0, WLineCount).Value = DensakiRec.TB
                            XlsReport.Cell("**内部取引等除去", 0, WLineCount).Value = DensakiRec.NaibuTorihiki
                            XlsReport.Cell("**内部取引等除去後", 0, WLineCount).Value = DensakiRec.SagakuTB
                            ' The 8 percent column adds two groups: the seven plain fields (Kazei
                            ' and kazei111 to kazei116) and the Zei_8 part of their seven _10
                            ' counterparts. Example: Kazei = 100 and Kazei_10.Zei_8 = 20, with all
                            ' others zero, shows 120.
                            XlsReport.Cell("**課税_8", 0, WLineCount).Value = DensakiRec.Kazei + DensakiRec.kazei111 + DensakiRec.kazei112 + DensakiRec.kazei113 + DensakiRec.kazei114 + DensakiRec.kazei115 + DensakiRec.kazei116 + _
                                                                DensakiRec.Kazei_10.Zei_8 + DensakiRec.kazei111_10.Zei_8 + DensakiRec.kazei112_10.Zei_8 + DensakiRec.kazei113_10.Zei_8 + DensakiRec.kazei114_10.Zei_8 + DensakiRec.kazei115_10.Zei_8 + DensakiRec.kazei116_10.Zei_8

                            ' The 10 percent and K8 columns each sum the same seven _10
                            ' structures, taking only their Zei_10 or Zei_K8 part.
                            XlsReport.Cell("**課税_10", 0, WLineCount).Value = DensakiRec.Kazei_10.Zei_10 + DensakiRec.kazei111_10.Zei_10 + DensakiRec.kazei112_10.Zei_10 + DensakiRec.kazei113_10.Zei_10 + DensakiRec.kazei114_10.Zei_10 + DensakiRec.kazei115_10.Zei_10 + DensakiRec.kazei116_10.Zei_10
                            XlsReport.Cell("**課税_K8", 0, WLineCount).Value = DensakiRec.Kazei_10.Zei_K8 + DensakiRec.kazei111_10.Zei_K8 + DensakiRec.kazei112_10.Zei_K8 + DensakiRec.kazei113_10.Zei_K8 + DensakiRec.kazei114_10.Zei_K8 + DensakiRec.kazei115_10.Zei_K8 + DensakiRec.kazei116_10.Zei_K8

                            XlsReport.Cell("**非課税", 0, WLineCount).Value = DensakiRec.Hikazei1
                            ' The 不課税 column is Fukazei plus Fukazei1 to Fukazei3, while the next
                            ' three columns show Fukazei1, Fukazei2 and Fukazei3 on their own;
                            ' Fukazei has no column of its own. Example: 10, 1, 2 and 3 print as
                            ' 16, 1, 2 and 3.
                            XlsReport.Cell("**不課税", 0, WLineCount).Value = DensakiRec.Fukazei + DensakiRec.Fukazei1 + DensakiRec.Fukazei2 + DensakiRec.Fukazei3
                            XlsReport.Cell("**課税に係る", 0, WLineCount).Value = DensakiRec.Fukazei1
                            XlsReport.Cell("**使途不特定", 0, WLineCount).Value = DensakiRec.Fukazei2
                            XlsReport.Cell("**特定収入以外", 0, WLineCount).Value = DensakiRec.Fukazei3

                        Else
                            XlsReport.Cell("**T／B", 0, WLineCount).Value = ""
                            XlsReport.Cell("**内部取引等除去", 0, WLineCount).Value = ""
                            XlsReport.Cell("**内部取引等除去後", 0, WLineCount).Value = ""
                            XlsReport.Cell("**課税_8", 0, WLineCount).Value = ""
                            XlsReport.Cell("**課税_10", 0, WLineCount).Value = ""
                            XlsReport.Cell("**課税_K8", 0, WLineCount).Value = ""
                            XlsReport.Cell("**非課税", 0, WLineCount).Value = ""
                            XlsReport.Cell("**不課税", 0, WLineCount).Value = ""
                            XlsReport.Cell("**課税に係る", 0, WLineCount).Value = ""
                            XlsReport.Cell("**使途不特定", 0, WLineCount).Value = ""
                            XlsReport.Cell("**特定収入以外", 0, WLineCount).Value = ""

                        End If

                        ' Only these three codes are shaded and counted into the totals. All other
                        ' rows print but add nothing to the total row. Each of these codes is
                        ' positive, so shaded rows always carry amounts.
                        If DensakiRec.KoteiCode = 980001 Or DensakiRec.KoteiCode = 980101 Or DensakiRec.KoteiCode = 980201 Then
                            ' The highlight is passed as a raw xlColor value, different from the
                            ' one used for the total row.
                            Dim backColor As xlColor = CType(&H70000029, xlColor)
                            XlsReport.Cell("**科目名", 0, WLineCount).Attr.BackColor = backColor
                            XlsReport.Cell("**T／B", 0, WLineCount).Attr.BackColor = backColor
                            XlsReport.Cell("**内部取引等除去", 0, WLineCount).Attr.BackColor = backColor
                            XlsReport.Cell("**内部取引等除去後", 0, WLineCount).Attr.BackColor = backColor
                            XlsReport.Cell("**課税_8", 0, WLineCount).Attr.BackColor = backColor
                            XlsReport.Cell("**課税_10", 0, WLineCount).Attr.BackColor = backColor
                            XlsReport.Cell("**課税_K8", 0, WLineCount).Attr.BackColor = backColor
                            XlsReport.Cell("**非課税", 0, WLineCount).Attr.BackColor = backColor
                            XlsReport.Cell("**不課税", 0, WLineCount).Attr.BackColor = backColor
                            XlsReport.Cell("**課税に係る", 0, WLineCount).Attr.BackColor = backColor
                            XlsReport.Cell("**使途不特定", 0, WLineCount).Attr.BackColor = backColor
                            XlsReport.Cell("**特定収入以外", 0, WLineCount).Attr.BackColor = backColor

                            ' Each total adds exactly what the matching cell of this row shows, so
                            ' the total row equals the column sums of the shaded rows. Example:
                            ' two shaded rows with TB 500 and 300 give a T／B total of 800.
                            wTB_Total = wTB_Total + DensakiRec.TB
                            wNaibuTorihiki_Total = wNaibuTorihiki_Total + DensakiRec.NaibuTorihiki
                            wSagakuTB_Total = wSagakuTB_Total + DensakiRec.SagakuTB
                            wKazei_Total = wKazei_Total + DensakiRec.Kazei + DensakiRec.kazei111 + DensakiRec.kazei112 + DensakiRec.kazei113 + DensakiRec.kazei114 + DensakiRec.kazei115 + DensakiRec.kazei116 + _
                                            DensakiRec.Kazei_10.Zei_8 + DensakiRec.kazei111_10.Zei_8 + DensakiRec.kazei112_10.Zei_8 + DensakiRec.kazei113_10.Zei_8 + DensakiRec.kazei114_10.Zei_8 + DensakiRec.kazei115_10.Zei_8 + DensakiRec.kazei116_10.Zei_8
                            wKazei_10_Total = wKazei_10_Total + DensakiRec.Kazei_10.Zei_10 + DensakiRec.kazei111_10.Zei_10 + DensakiRec.kazei112_10.Zei_10 + DensakiRec.kazei113_10.Zei_10 + DensakiRec.kazei114_10.Zei_10 + DensakiRec.kazei115_10.Zei_10 + DensakiRec.kazei116_10.Zei_10
                            wKazei_K8_Total = wKazei_K8_Total + DensakiRec.Kazei_10.Zei_K8 + DensakiRec.kazei111_10.Zei_K8 + DensakiRec.kazei112_10.Zei_K8 + DensakiRec.kazei113_10.Zei_K8 + DensakiRec.kazei114_10.Zei_K8 + DensakiRec.kazei115_10.Zei_K8 + DensakiRec.kazei116_10.Zei_K8

                            wHikazei_Total = wHikazei_Total + DensakiRec.Hikazei1
                            wFukazei_Total_A = wFukazei_Total_A + DensakiRec.Fukazei + DensakiRec.Fukazei1 + DensakiRec.Fukazei2 + DensakiRec.Fukazei3
                            wFukazei1_Total = wFukazei1_Total + DensakiRec.Fukazei1
                            wFukazei2_Total = wFukazei2_Total + DensakiRec.Fukazei2
                            wFukazei3_Total = wFukazei3_Total + DensakiRec.Fukazei3

                        End If

                        ' Rows 0 to 48 get a thin black bottom line; row 49, the last on a page,
                        ' gets none.
                        If WLineCount < (WPage_MaxLine - 1) Then
                            ' Template data rows start at worksheet row 7, so offset n maps to row
                            ' n + 7. Because + binds tighter than &, offset 0 yields B7:M7 and
                            ' offset 48 yields B55:M55.
                            WLine = "B" & WLineCount + 7 & ":M" & WLineCount + 7
                            XlsReport.Cell(WLine).Attr.LineBottom(VBReport7.BorderStyle.IndexHair, xlColor.indexBlack)
                        End If

                        '行数をカウントする
                        WLineCount = WLineCount + 1

                        ' Jumps past the UserType 9 block to the label at the end of the Try, so
                        ' each record is written only once.
                        GoTo Honsoku_XLSPrint_Keigen_For_CONTINUE

                    End If

                    ' Reached only when UserType is 9. No row is skipped here, even one with TB
                    ' zero and PrintFlag False, and the cells, shading and totals match the branch
                    ' above.
                    XlsReport.Cell("**科目名", 0, WLineCount).Value = ClassKamoku.SpaceKamokuName(DensakiRec.KamokuType, DensakiRec.KamokuName)
                    If DensakiRec.KoteiCode > 0 Then
                        XlsReport.Cell("**T／B", 0, WLineCount).Value = DensakiRec.TB
                        XlsReport.Cell("**内部取引等除去", 0, WLineCount).Value = DensakiRec.NaibuTorihiki
                        XlsReport.Cell("**内部取引等除去後", 0, WLineCount).Value = DensakiRec.SagakuTB
                        XlsReport.Cell("**課税_8", 0, WLineCount).Value = DensakiRec.Kazei + DensakiRec.kazei111 + DensakiRec.kazei112 + DensakiRec.kazei113 + DensakiRec.kazei114 + DensakiRec.kazei115 + DensakiRec.kazei116 + _
                                                            DensakiRec.Kazei_10.Zei_8 + DensakiRec.kazei111_10.Zei_8 + DensakiRec.kazei112_10.Zei_8 + DensakiRec.kazei113_10.Zei_8 + DensakiRec.kazei114_10.Zei_8 + DensakiRec.kazei115_10.Zei_8 + DensakiRec.kazei116_10.Zei_8

                        XlsReport.Cell("**課税_10", 0, WLineCount).Value = DensakiRec.Kazei_10.Zei_10 + DensakiRec.kazei111_10.Zei_10 + DensakiRec.kazei112_10.Zei_10 + DensakiRec.kazei113_10.Zei_10 + DensakiRec.kazei114_10.Zei_10 + DensakiRec.kazei115_10.Zei_10 + DensakiRec.kazei116_10.Zei_10
                        XlsReport.Cell("**課税_K8", 0, WLineCount).Value = DensakiRec.Kazei_10.Zei_K8 + DensakiRec.kazei111_10.Zei_K8 + DensakiRec.kazei112_10.Zei_K8 + DensakiRec.kazei113_10.Zei_K8 + DensakiRec.kazei114_10.Zei_K8 + DensakiRec.kazei115_10.Zei_K8 + DensakiRec.kazei116_10.Zei_K8

                        XlsReport.Cell("**非課税", 0, WLineCount).Value = DensakiRec.Hikazei1
                        XlsReport.Cell("**不課税", 0, WLineCount).Value = DensakiRec.Fukazei + DensakiRec.Fukazei1 + DensakiRec.Fukazei2 + DensakiRec.Fukazei3
                        XlsReport.Cell("**課税に係る", 0, WLineCount).Value = DensakiRec.Fukazei1
                        XlsReport.Cell("**使途不特定", 0, WLineCount).Value = DensakiRec.Fukazei2
                        XlsReport.Cell("**特定収入以外", 0, WLineCount).Value = DensakiRec.Fukazei3

                    Else
                        XlsReport.Cell("**T／B", 0, WLineCount).Value = ""
                        XlsReport.Cell("**内部取引等除去", 0, WLineCount).Value = ""
                        XlsReport.Cell("**内部取引等除去後", 0, WLineCount).Value = ""
                        XlsReport.Cell("**課税_8", 0, WLineCount).Value = ""
                        XlsReport.Cell("**課税_10", 0, WLineCount).Value = ""
                        XlsReport.Cell("**課税_K8", 0, WLineCount).Value = ""
                        XlsReport.Cell("**非課税", 0, WLineCount).Value = ""
                        XlsReport.Cell("**不課税", 0, WLineCount).Value = ""
                        XlsReport.Cell("**課税に係る", 0, WLineCount).Value = ""
                        XlsReport.Cell("**使途不特定", 0, WLineCount).Value = ""
                        XlsReport.Cell("**特定収入以外", 0, WLineCount).Value = ""

                    End If

                    If DensakiRec.KoteiCode = 980001 Or DensakiRec.KoteiCode = 980101 Or DensakiRec.KoteiCode = 980201 Then
                        Dim backColor As xlColor = CType(&H70000029, xlColor)
                        XlsReport.Cell("**科目名", 0, WLineCount).Attr.BackColor = backColor
                        XlsReport.Cell("**T／B", 0, WLineCount).Attr.BackColor = backColor
                        XlsReport.Cell("**内部取引等除去", 0, WLineCount).Attr.BackColor = backColor
                        XlsReport.Cell("**内部取引等除去後", 0, WLineCount).Attr.BackColor = backColor
                        XlsReport.Cell("**課税_8", 0, WLineCount).Attr.BackColor = backColor
                        XlsReport.Cell("**課税_10", 0, WLineCount).Attr.BackColor = backColor
                        XlsReport.Cell("**課税_K8", 0, WLineCount).Attr.BackColor = backColor
                        XlsReport.Cell("**非課税", 0, WLineCount).Attr.BackColor = backColor
                        XlsReport.Cell("**不課税", 0, WLineCount).Attr.BackColor = backColor
                        XlsReport.Cell("**課税に係る", 0, WLineCount).Attr.BackColor = backColor
                        XlsReport.Cell("**使途不特定", 0, WLineCount).Attr.BackColor = backColor
                        XlsReport.Cell("**特定収入以外", 0, WLineCount).Attr.BackColor = backColor

                        wTB_Total = wTB_Total + DensakiRec.TB
                        wNaibuTorihiki_Total = wNaibuTorihiki_Total + DensakiRec.NaibuTorihiki
                        wSagakuTB_Total = wSagakuTB_Total + DensakiRec.SagakuTB
                        wKazei_Total = wKazei_Total + DensakiRec.Kazei + DensakiRec.kazei111 + DensakiRec.kazei112 + DensakiRec.kazei113 + DensakiRec.kazei114 + DensakiRec.kazei115 + DensakiRec.kazei116 + _
                                        DensakiRec.Kazei_10.Zei_8 + DensakiRec.kazei111_10.Zei_8 + DensakiRec.kazei112_10.Zei_8 + DensakiRec.kazei113_10.Zei_8 + DensakiRec.kazei114_10.Zei_8 + DensakiRec.kazei115_10.Zei_8 + DensakiRec.kazei116_10.Zei_8
                        wKazei_10_Total = wKazei_10_Total + DensakiRec.Kazei_10.Zei_10 + DensakiRec.kazei111_10.Zei_10 + DensakiRec.kazei112_10.Zei_10 + DensakiRec.kazei113_10.Zei_10 + DensakiRec.kazei114_10.Zei_10 + DensakiRec.kazei115_10.Zei_10 + DensakiRec.kazei116_10.Zei_10
                        wKazei_K8_Total = wKazei_K8_Total + DensakiRec.Kazei_10.Zei_K8 + DensakiRec.kazei111_10.Zei_K8 + DensakiRec.kazei112_10.Zei_K8 + DensakiRec.kazei113_10.Zei_K8 + DensakiRec.kazei114_10.Zei_K8 + DensakiRec.kazei115_10.Zei_K8 + DensakiRec.kazei116_10.Zei_K8

                        wHikazei_Total = wHikazei_Total + DensakiRec.Hikazei1
                        wFukazei_Total_A = wFukazei_Total_A + DensakiRec.Fukazei + DensakiRec.Fukazei1 + DensakiRec.Fukazei2 + DensakiRec.Fukazei3
                        wFukazei1_Total = wFukazei1_Total + DensakiRec.Fukazei1
                        wFukazei2_Total = wFukazei2_Total + DensakiRec.Fukazei2
                        wFukazei3_Total = wFukazei3_Total + DensakiRec.Fukazei3

                    End If
                    If WLineCount < (WPage_MaxLine - 1) Then
                        WLine = "B" & WLineCount + 7 & ":M" & WLineCount + 7
                        XlsReport.Cell(WLine).Attr.LineBottom(VBReport7.BorderStyle.IndexHair, xlColor.indexBlack)
                    End If

                    '行数をカウントする
                    WLineCount = WLineCount + 1

                    '１ページの行数を超えた場合
                    If WLineCount > (WPage_MaxLine - 1) Then

                        '行数をリセットする
                        WLineCount = 0
                        ' On this path the page closes right after its 50th row, so WLineCount is
                        ' already 0 when the loop ends and the check after the loop does not fire.
                        ' If the row count is a multiple of 50, the total row lands alone on a
                        ' fresh page.
                        XlsReport.Page.End()

                        '出力先にメッセージを出し終了
                        If HonsokuNextPage_Keigen(yyyymm) <> VBReport7.ErrorNo.None Then
                            MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            aborted = True
                            Exit For
                        End If

                    End If
' The skip and continue jumps land here at the end of the Try, so the progress update below still
' runs for them.
Honsoku_XLSPrint_Keigen_For_CONTINUE:
                Catch ex As Exception
                    ' A failing row is reported and stops the print, so no total is printed
                    ' without it.
                    Console.Write(ex.Message)
                    MessageBox.Show(Me, ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    aborted = True
                    Exit For
                End Try
                Me.ProgressBar1.Value = Me.ProgressBar1.Value + 1  ' プログレスバーの値を１足す
            Next

            '１ページの行数を超えた場合
            If WLineCount > (WPage_MaxLine - 1) Then

                '行数をリセットする
                WLineCount = 0
                ' Only the other path can end the loop with WLineCount at 50, after exactly
                ' filling a page. Example: 100 printed rows fill two pages, and a third page is
                ' opened so the total row fits at offset 0.
                XlsReport.Page.End()

                '出力先にメッセージを出し終了
                If HonsokuNextPage_Keigen(yyyymm) <> VBReport7.ErrorNo.None Then
                    MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    aborted = True
                End If

            End If

        Finally
            ' A stopped print (page error or failing row) writes no total row. Otherwise it goes on
            ' the line after the last printed row.
            If Not aborted Then
                ' Finally also runs when an exception leaves the code after the loop. In that case
                ' aborted is still False, so the total row is written before the exception
                ' propagates.
                XlsReport.Cell("**科目名", 0, WLineCount).Value = "　収　入　合　計"
                XlsReport.Cell("**T／B", 0, WLineCount).Value = wTB_Total
                XlsReport.Cell("**内部取引等除去", 0, WLineCount).Value = wNaibuTorihiki_Total
                XlsReport.Cell("**内部取引等除去後", 0, WLineCount).Value = wSagakuTB_Total
                XlsReport.Cell("**課税_8", 0, WLineCount).Value = wKazei_Total
                XlsReport.Cell("**課税_10", 0, WLineCount).Value = wKazei_10_Total
                XlsReport.Cell("**課税_K8", 0, WLineCount).Value = wKazei_K8_Total
                XlsReport.Cell("**非課税", 0, WLineCount).Value = wHikazei_Total
                XlsReport.Cell("**不課税", 0, WLineCount).Value = wFukazei_Total_A
                XlsReport.Cell("**課税に係る", 0, WLineCount).Value = wFukazei1_Total
                XlsReport.Cell("**使途不特定", 0, WLineCount).Value = wFukazei2_Total
                XlsReport.Cell("**特定収入以外", 0, WLineCount).Value = wFukazei3_Total

                ' The total row gets its own raw xlColor background, distinct from the shaded
                ' rows.
                Dim backColor_end As xlColor = CType(&H70000016, xlColor)
                XlsReport.Cell("**科目名", 0, WLineCount).Attr.BackColor = backColor_end
                XlsReport.Cell("**T／B", 0, WLineCount).Attr.BackColor = backColor_end
                XlsReport.Cell("**内部取引等除去", 0, WLineCount).Attr.BackColor = backColor_end
                XlsReport.Cell("**内部取引等除去後", 0, WLineCount).Attr.BackColor = backColor_end
                XlsReport.Cell("**課税_8", 0, WLineCount).Attr.BackColor = backColor_end
                XlsReport.Cell("**課税_10", 0, WLineCount).Attr.BackColor = backColor_end
                XlsReport.Cell("**課税_K8", 0, WLineCount).Attr.BackColor = backColor_end
                XlsReport.Cell("**非課税", 0, WLineCount).Attr.BackColor = backColor_end
                XlsReport.Cell("**不課税", 0, WLineCount).Attr.BackColor = backColor_end
                XlsReport.Cell("**課税に係る", 0, WLineCount).Attr.BackColor = backColor_end
                XlsReport.Cell("**使途不特定", 0, WLineCount).Attr.BackColor = backColor_end
                XlsReport.Cell("**特定収入以外", 0, WLineCount).Attr.BackColor = backColor_end

                ' Same rule as for data rows: a total row at offset 49 gets no hair line.
                If WLineCount < (WPage_MaxLine - 1) Then
                    WLine = "B" & WLineCount + 7 & ":M" & WLineCount + 7
                    XlsReport.Cell(WLine).Attr.LineBottom(VBReport7.BorderStyle.IndexHair, xlColor.indexBlack)
                End If
            End If
        End Try

        ' A stopped print closes what it opened and shows no preview.
        If aborted Then
            ' The open page is ended only while XlsReport reports no error. Report.End and
            ' disposing the unused preview form run in either case.
            If XlsReport.ErrorNo = VBReport7.ErrorNo.None Then XlsReport.Page.End()
            XlsReport.Report.End()
            _viewerControl.Dispose()
            Exit Sub
        End If

        Me.ProgressBar1.Value = Me.ProgressBar1.Maximum  ' プログレスバーの値を変更

        'ページ終端出力
        XlsReport.Page.End()
        ' The page holding the total row closes first, then the report, so TotalCount and Document
        ' read below cover every page.
        XlsReport.Report.End()

        'ページ数を設定
        _viewerControl.TotalPage = XlsReport.Page.TotalCount

        'プレビューの表示
        _viewerControl.ViewerControl1.Document = XlsReport.Document
        ' ShowDialog is modal, so the method returns only after the user closes the preview.
        _viewerControl.ShowDialog(Me)        'プレビューを表示 

    End Sub

#End Region
End Class
