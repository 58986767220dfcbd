' Builds account ledgers as reports on an Excel template and sends each one to a file, a preview
' window or the printer, once for every account row marked for printing. comPrint_Click walks the
' account grids and loads each marked account's rows into PrintList through the SetPrintData
' routines. It then passes them through PrintOutSub to XLSPrint, which lays them out line by line
' on the 元帳.XLT template. XLSPrint groups rows by TukiTitle, writes a two-line title for each
' group and closes each group with a monthly subtotal line and a cumulative line, calling NextPage
' whenever the line counter passes its limit. The preview form lives in the shared field
' _viewerControl, which XLSPrint creates and its error paths and FormClosed dispose. XLSPrint
' returns True on failure, and that value selects the grid row's result icon.
Option Explicit On 

Imports ADODB.CursorOptionEnum
Imports ADODB.LockTypeEnum
Imports VB = Microsoft.VisualBasic
Imports AdvanceSoftware.VBReport7

Partial Friend Class frmIpt_Motocyou
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード "
#End Region 

    ''' <summary>
    ''' Lays out every entry of PrintList on the ledger template and then saves, previews or prints
    ''' the result. It returns False on success, including an empty PrintList, which produces no
    ''' output. It returns True after disposing the viewer when a page cannot be started or an
    ''' exception escapes. motochoSelect chooses the general-ledger layout (SouKanjou) or the
    ''' subsidiary layout; KamokuName, SyukeiCode and Syubetu are only forwarded to NextPage.
    ''' </summary>
    Private Function XLSPrint(ByVal motochoSelect As enumPrintType, _
                              ByVal excelSave As Boolean, _
                              ByVal excelFileName As String, _
                              ByVal KamokuName As String, _
                              ByVal SyukeiCode As Integer, _
                              ByVal Syubetu As Integer) As Boolean

        ' Page number handed to NextPage; page 1 is opened before the loop and each page break
        ' adds one.
        Dim PrintPage As Integer = 1

        ' Index 0 is the debit sum, 1 the credit sum and 2 the derived balance of the current
        ' group; the monthly subtotal line is built from these.
        Dim gokeiKingaku() As Decimal = {0D, 0D, 0D}
        ' Same layout for the cumulative line, but indexes 0 and 1 are copied from each row's
        ' running totals instead of being summed here.
        Dim ruikeiKingaku() As Decimal = {0D, 0D, 0D}

        ' Key of the group being printed, compared with each row's TukiTitle; starting empty makes
        ' the first row open a group.
        Dim KamokuCode As String
        ' Sign factor taken from the last printed detail row and applied to both subtotal
        ' balances; it stays 0 until a detail line sets it.
        Dim SyoriKubun As Integer
        ' Balance carried into HojyoMonthPrint: first the group's previous-month balance, then the
        ' balance of each printed detail line in turn.
        Dim Zandaka As Decimal

        ' Together with t_DenpoDate, compared with each detail row so that a date or voucher
        ' number repeated on consecutive lines is printed only once.
        Dim t_Denno As Integer '表示している伝票番号
        Dim t_DenpoDate As String '表示している伝票日付
        Dim SyoriZeiritu As Integer = -1

        ' Line index within the current page, used as the row offset in every Cell call and reset
        ' to 0 at each page break.
        Dim PrintLine As Integer = 0

        Dim line As Integer

        Dim backcolor As xlColor

        Dim IsFirstMonth As Boolean '月初め
        Dim oldDenpyo As stPrint
        Dim item As System.Object
        Dim D_Kong As stPrint

        Dim SouKanjouRuikei As Integer '総勘定の累計

        backcolor = CType(1879048223, xlColor) '灰色

        SouKanjouRuikei = 1
        ' 0 when optPrintSelect_4 is checked, which later chooses the modal preview over direct
        ' printing.
        If optPrintSelect_4.Checked = True Then SouKanjouRuikei = 0

        KamokuCode = ""
        gokeiKingaku(0) = 0 : gokeiKingaku(1) = 0 : gokeiKingaku(2) = 0
        SyoriKubun = 0
        t_DenpoDate = ""
        t_Denno = 0

        ' While True, the next subsidiary detail line shows its date and voucher number even when
        ' they repeat.
        NewPageFlag = False
        Zandaka = 0

        Try

            ' An empty PrintList skips all output and falls through to Return False.
            If PrintList.Count > 0 Then

                ' Each report starts from a new XlsReport bound to the template in P_XLT under the
                ' application folder.
                XlsReport = New Xls.XlsReport
                XlsReport.FileName = My.Application.Info.DirectoryPath & "\\P_XLT\元帳.XLT"
                ' An existing viewer is reused. It is only cleared when it is first created; one that
                ' another report closed (frmPreview disposes itself on close) is created anew.
                If _viewerControl Is Nothing OrElse _viewerControl.IsDisposed Then
                    _viewerControl = New PPLib.frmPreview
                    _viewerControl.WindowState = FormWindowState.Maximized
                    _viewerControl.ViewerControl1.Clear()
                End If
                ' When saving, the title is the target file path; otherwise it is the account name
                ' (see comPrint_Click).
                _viewerControl.DocumentTitle = excelFileName
                XlsReport.Report.Start()                     ''ドキュメント開始

                XlsReport.Report.File()                      ''帳票(ファイル)開始
                ' Page 1 is opened before any row is written. A failure shows the report's error
                ' text, drops the viewer and returns True, so the caller marks the account as
                ' failed.
                If NextPage(PrintPage, motochoSelect, KamokuName, SyukeiCode, Syubetu) <> ErrorNo.None Then
                    System.Windows.Forms.MessageBox.Show(Me, XlsReport.ErrorMessage, _
                    My.Application.Info.ProductName, _
                    MessageBoxButtons.OK, MessageBoxIcon.Error)

                    _viewerControl.Dispose()
                    _viewerControl = Nothing
                    Return True
                End If
                Dim counter As Integer = 0

                For Each item In PrintList

                    ' Each list element is unboxed into the stPrint structure.
                    D_Kong = item

                    ' A failure inside one row is written to the console and the loop continues
                    ' with the next row, keeping the line counter and totals as they were at the
                    ' fault.
                    Try

                        If motochoSelect = enumPrintType.SouKanjou Then
                            '総勘定
                            If KamokuCode <> D_Kong.TukiTitle Then
                                ' A change of TukiTitle closes the previous group before the new
                                ' title is written; the subtotal is skipped while PrintLine is 0,
                                ' which includes the very first row.
                                If PrintLine > 0 Then
                                    '小計

                                    If PrintLine > 65 Then
                                        PrintPage = PrintPage + 1
                                        PrintLine = 0
                                        XlsReport.Page.End() '(ページ終了)
                                        If NextPage(PrintPage, motochoSelect, KamokuName, SyukeiCode, Syubetu) <> ErrorNo.None Then
                                            System.Windows.Forms.MessageBox.Show(Me, XlsReport.ErrorMessage, _
                                            System.Windows.Forms.Application.ProductName, _
                                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            _viewerControl.Dispose()
                                            _viewerControl = Nothing
                                            Return True
                                        End If
                                    End If

                                    ' Group balance is debit minus credit, both scaled by
                                    ' SyoriKubun. With debit 500 and credit 200, SyoriKubun 1
                                    ' gives 300 and -1 gives -300; with SyoriKubun still 0 the
                                    ' balance is 0.
                                    gokeiKingaku(2) = (gokeiKingaku(0) * SyoriKubun) - (gokeiKingaku(1) * SyoriKubun)

                                    ' Writes the group's monthly debit, credit and balance on the
                                    ' current line, labelled with ZengetuStr.
                                    SoukanjyouMonthPrint(motochoSelect, PrintLine + 0, ZengetuStr, gokeiKingaku(0), gokeiKingaku(1), gokeiKingaku(2))

                                    PrintLine = PrintLine + 1


                                    ' Cumulative balance uses the same formula on the running
                                    ' totals copied from the group's last row.
                                    ruikeiKingaku(2) = (ruikeiKingaku(0) * SyoriKubun) - (ruikeiKingaku(1) * SyoriKubun)

                                    SoukanjyouTotalPrint(motochoSelect, PrintLine + 0, RuikeiStr, ruikeiKingaku(0), ruikeiKingaku(1), ruikeiKingaku(2))

                                    PrintLine = PrintLine + 1

                                    ' This check uses 63 instead of 65, made after the subtotal
                                    ' and cumulative lines, so the page breaks before the next
                                    ' group's title begins near the bottom.
                                    If PrintLine > 63 Then
                                        PrintPage = PrintPage + 1
                                        PrintLine = 0
                                        XlsReport.Page.End() '(ページ終了)
                                        If NextPage(PrintPage, motochoSelect, KamokuName, SyukeiCode, Syubetu) <> ErrorNo.None Then
                                            System.Windows.Forms.MessageBox.Show(Me, XlsReport.ErrorMessage, _
                                            System.Windows.Forms.Application.ProductName, _
                                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            _viewerControl.Dispose()
                                            _viewerControl = Nothing
                                            Return True
                                        End If
                                    End If

                                End If

                                'タイトル表示
                                XlsReport.Cell("**前月残", 0, PrintLine).Attr.BackColor = backcolor
                                XlsReport.Cell("**科目コード", 0, PrintLine).Attr.BackColor = backcolor
                                XlsReport.Cell("**借方金額", 0, PrintLine).Attr.BackColor = backcolor
                                XlsReport.Cell("**貸方金額", 0, PrintLine).Attr.BackColor = backcolor
                                XlsReport.Cell("**残高", 0, PrintLine).Attr.BackColor = backcolor

                                ' Underlines the first title line; every line-drawing call in this
                                ' method passes mode 0 as the last argument.
                                WriteLineBottom(PrintLine, motochoSelect, 0)

                                ' The merge helpers receive PrintLine shifted by 6, while the Cell
                                ' calls use PrintLine directly; keep both in step when moving
                                ' rows.
                                SoukanjyouMergeCells1(PrintLine + 6)

                                ' First title line: the month text, plus the previous-month
                                ' balance (SengetuZandaka) in the balance column.
                                XlsReport.Cell("**科目コード", 0, PrintLine).Value = D_Kong.TukiMojiRetu
                                XlsReport.Cell("**残高", 0, PrintLine).Attr.Format = "#,##0"
                                XlsReport.Cell("**残高", 0, PrintLine).Value = D_Kong.SengetuZandaka

                                PrintLine = PrintLine + 1 : WriteLineBottom(PrintLine, motochoSelect, 0)

                                SoukanjyouMergeCells1(PrintLine + 6)

                                ' The second title line carries the group key TukiTitle itself.
                                XlsReport.Cell("**科目コード", 0, PrintLine).Value = D_Kong.TukiTitle '科目
                                PrintLine = PrintLine + 1
                                If PrintLine > 65 Then
                                    PrintPage = PrintPage + 1
                                    PrintLine = 0
                                    XlsReport.Page.End() '(ページ終了)
                                    If NextPage(PrintPage, motochoSelect, KamokuName, SyukeiCode, Syubetu) <> ErrorNo.None Then
                                        System.Windows.Forms.MessageBox.Show(Me, XlsReport.ErrorMessage, _
                                        System.Windows.Forms.Application.ProductName, _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        _viewerControl.Dispose()
                                        _viewerControl = Nothing
                                        Return True
                                    End If
                                End If

                                ' Records the new group and restarts its debit, credit and balance
                                ' sums.
                                KamokuCode = D_Kong.TukiTitle
                                gokeiKingaku(0) = 0 : gokeiKingaku(1) = 0 : gokeiKingaku(2) = 0

                                ' One progress step per group, capped so Value never exceeds
                                ' Maximum, which comPrint_Click sets to the month count.
                                If ProgressBar1.Value < ProgressBar1.Maximum Then ProgressBar1.Value = ProgressBar1.Value + 1

                            End If

                            '改頁 
                            If PrintLine > 65 Then
                                PrintPage = PrintPage + 1
                                PrintLine = 0
                                XlsReport.Page.End()
                                If NextPage(PrintPage, motochoSelect, KamokuName, SyukeiCode, Syubetu) <> ErrorNo.None Then
                                    System.Windows.Forms.MessageBox.Show(Me, XlsReport.ErrorMessage, _
                                    System.Windows.Forms.Application.ProductName, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    _viewerControl.Dispose()
                                    _viewerControl = Nothing
                                    Return True
                                End If
                            End If

                            ' General-ledger detail lines print only while ViewStrZandaka is True.
                            ' Otherwise only the running totals below are taken, and the subtotal
                            ' debit and credit stay 0.
                            If ViewStrZandaka = True Then
                                '明細
                                WriteLineRight(PrintLine, 3)
                                WriteLineBottom(PrintLine + 1, motochoSelect, 0)
                                SoukanjyouMergeCells2(PrintLine + 6, PrintLine + 7)


                                ' In this layout the partner account code goes into the 科目コード
                                ' column.
                                XlsReport.Cell("**科目コード", 0, PrintLine).Value = D_Kong.AiteKamokuCode
                                XlsReport.Cell("**相手科目", 0, PrintLine).Value = D_Kong.AiteKamokuName
                                XlsReport.Cell("**借方金額", 0, PrintLine).Attr.Format = "#,##0"
                                XlsReport.Cell("**借方金額", 0, PrintLine).Value = D_Kong.Kingaku_L

                                gokeiKingaku(0) = gokeiKingaku(0) + D_Kong.Kingaku_L


                                XlsReport.Cell("**貸方金額", 0, PrintLine).Attr.Format = "#,##0"
                                XlsReport.Cell("**貸方金額", 0, PrintLine).Value = D_Kong.Kingaku_R
                                gokeiKingaku(1) = gokeiKingaku(1) + D_Kong.Kingaku_R


                                ' The balance cell stays blank on general-ledger detail lines;
                                ' balances appear only on title and subtotal lines.
                                XlsReport.Cell("**残高", 0, PrintLine).Value = ""

                                ' The sign of the most recent detail decides both subtotal
                                ' formulas.
                                SyoriKubun = D_Kong.SyoriKubun

                                PrintLine = PrintLine + 2

                            End If

                            ' Cumulative totals are overwritten rather than added. After the last
                            ' row of a group they hold that row's running totals, including rows
                            ' whose detail was hidden.
                            ruikeiKingaku(0) = D_Kong.RuikeiKingaku_L
                            ruikeiKingaku(1) = D_Kong.RuikeiKingaku_R

                        Else

                            '基本補助
                            If KamokuCode <> D_Kong.TukiTitle Then
                                ' Subsidiary layout: same grouping and page logic as the general
                                ' ledger, with its own columns and a carried balance.
                                If PrintLine > 0 Then
                                    '小計

                                    If PrintLine > 65 Then
                                        PrintPage = PrintPage + 1
                                        PrintLine = 0
                                        XlsReport.Page.End() '(ページ終了)
                                        If NextPage(PrintPage, motochoSelect, KamokuName, SyukeiCode, Syubetu) <> ErrorNo.None Then
                                            System.Windows.Forms.MessageBox.Show(Me, XlsReport.ErrorMessage, _
                                            System.Windows.Forms.Application.ProductName, _
                                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            _viewerControl.Dispose()
                                            _viewerControl = Nothing
                                            Return True
                                        End If
                                    End If

                                    ' HojyoMonthPrint also receives Zandaka: the balance after the
                                    ' group's last printed detail, or the opening balance if none
                                    ' was printed.
                                    gokeiKingaku(2) = (gokeiKingaku(0) * SyoriKubun) - (gokeiKingaku(1) * SyoriKubun)

                                    HojyoMonthPrint(PrintLine + 0, ZengetuStr, gokeiKingaku(0), gokeiKingaku(1), gokeiKingaku(2), Zandaka)

                                    PrintLine = PrintLine + 1

                                    ' The cumulative line in this layout takes only the running
                                    ' debit and credit, with no balance.
                                    HojyoTotalPrint(motochoSelect, PrintLine + 0, RuikeiStr, ruikeiKingaku(0), ruikeiKingaku(1))

                                    PrintLine = PrintLine + 1

                                    If PrintLine > 63 Then
                                        PrintPage = PrintPage + 1
                                        PrintLine = 0
                                        XlsReport.Page.End() '(ページ終了)
                                        If NextPage(PrintPage, motochoSelect, KamokuName, SyukeiCode, Syubetu) <> ErrorNo.None Then
                                            System.Windows.Forms.MessageBox.Show(Me, XlsReport.ErrorMessage, _
                                            System.Windows.Forms.Application.ProductName, _
                                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                                            _viewerControl.Dispose()
                                            _viewerControl = Nothing
                                            Return True
                                        End If
                                    End If

                                End If

                                'タイトル表示
                                XlsReport.Cell("**月日", 0, PrintLine).Attr.BackColor = backcolor
                                XlsReport.Cell("**相手科目コード", 0, PrintLine).Attr.BackColor = backcolor
                                XlsReport.Cell("**税区分", 0, PrintLine).Attr.BackColor = backcolor

                                XlsReport.Cell("**借方金額", 0, PrintLine).Attr.BackColor = backcolor
                                XlsReport.Cell("**貸方金額", 0, PrintLine).Attr.BackColor = backcolor
                                XlsReport.Cell("**残高", 0, PrintLine).Attr.BackColor = backcolor

                                XlsReport.Cell("**摘要", 0, PrintLine).Attr.BackColor = backcolor


                                WriteLineBottom(PrintLine, motochoSelect, 0)

                                ' On title lines MergeCells2 gets the same shifted row for both
                                ' arguments, unlike the two-line span used for details.
                                MergeCells2(PrintLine + 6, PrintLine + 6)

                                ' First title line: the month text and the previous-month balance.
                                XlsReport.Cell("**月日", 0, PrintLine).Value = D_Kong.TukiMojiRetu
                                XlsReport.Cell("**残高", 0, PrintLine).Attr.Format = "#,##0"
                                XlsReport.Cell("**残高", 0, PrintLine).Value = D_Kong.SengetuZandaka

                                PrintLine = PrintLine + 1 : WriteLineBottom(PrintLine, motochoSelect, 0)

                                MergeCells2(PrintLine + 6, PrintLine + 6)


                                XlsReport.Cell("**月日", 0, PrintLine).Value = D_Kong.TukiTitle
                                PrintLine = PrintLine + 1
                                If PrintLine > 65 Then
                                    PrintPage = PrintPage + 1
                                    PrintLine = 0
                                    XlsReport.Page.End() '(ページ終了)
                                    If NextPage(PrintPage, motochoSelect, KamokuName, SyukeiCode, Syubetu) <> ErrorNo.None Then
                                        System.Windows.Forms.MessageBox.Show(Me, XlsReport.ErrorMessage, _
                                        System.Windows.Forms.Application.ProductName, _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                                        _viewerControl.Dispose()
                                        _viewerControl = Nothing
                                        Return True
                                    End If
                                End If

                                KamokuCode = D_Kong.TukiTitle
                                ' The carried balance starts from the previous-month balance, so a
                                ' group without movements still reports it on its subtotal.
                                Zandaka = D_Kong.SengetuZandaka
                                ' Index 2 is not reset here; it is recomputed before each use.
                                gokeiKingaku(0) = 0 : gokeiKingaku(1) = 0

                                If ProgressBar1.Value < ProgressBar1.Maximum Then ProgressBar1.Value = ProgressBar1.Value + 1

                            End If
                            '改頁 
                            If PrintLine > 65 Then
                                PrintPage = PrintPage + 1
                                PrintLine = 0
                                XlsReport.Page.End()
                                If NextPage(PrintPage, motochoSelect, KamokuName, SyukeiCode, Syubetu) <> ErrorNo.None Then
                                    System.Windows.Forms.MessageBox.Show(Me, XlsReport.ErrorMessage, _
                                    System.Windows.Forms.Application.ProductName, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)
                                    _viewerControl.Dispose()
                                    _viewerControl = Nothing
                                    Return True
                                End If
                            End If

                            ' Only rows with a nonzero debit or credit get detail lines. Rows with
                            ' both amounts at zero print nothing but still update the cumulative
                            ' totals below.
                            If IsNothing(D_Kong.Kingaku_L) = False AndAlso IsNothing(D_Kong.Kingaku_R) = False _
                                AndAlso (D_Kong.Kingaku_L <> 0 OrElse D_Kong.Kingaku_R <> 0) Then
                                '明細

                                WriteLineBottom(PrintLine + 1, motochoSelect, 0)
                                ' Same borders as the general ledger, except the right border is
                                ' drawn in mode 0 instead of 3.
                                WriteLineRight(PrintLine, 0)
                                MergeCells(PrintLine + 6, PrintLine + 7)


                                ' The date and voucher number are written first and blanked below
                                ' when they repeat.
                                XlsReport.Cell("**月日", 0, PrintLine).Value = D_Kong.DenpyoDate
                                ' The voucher number is right-aligned to five characters; 42
                                ' becomes three spaces followed by 42.
                                XlsReport.Cell("**伝No", 0, PrintLine).Value = D_Kong.DenpyoNumber.ToString.PadLeft(5)
                                ' A date equal to the previous detail's date is blanked unless
                                ' NewPageFlag is set. The stored date changes only when a date is
                                ' shown, and the voucher number below follows the same rule.
                                If t_DenpoDate <> D_Kong.DenpyoDate OrElse NewPageFlag = True Then
                                    t_DenpoDate = D_Kong.DenpyoDate
                                Else
                                    XlsReport.Cell("**月日", 0, PrintLine).Value = ""
                                End If

                                If t_Denno <> D_Kong.DenpyoNumber OrElse NewPageFlag = True Then
                                    t_Denno = D_Kong.DenpyoNumber
                                Else
                                    XlsReport.Cell("**伝No", 0, PrintLine).Value = ""
                                End If

                                XlsReport.Cell("**相手科目コード", 0, PrintLine).Value = D_Kong.AiteKamokuCode
                                XlsReport.Cell("**相手科目", 0, PrintLine).Value = D_Kong.AiteKamokuName
                                XlsReport.Cell("**借方金額", 0, PrintLine).Attr.Format = "#,##0"
                                XlsReport.Cell("**借方金額", 0, PrintLine).Value = D_Kong.Kingaku_L

                                gokeiKingaku(0) = gokeiKingaku(0) + D_Kong.Kingaku_L


                                XlsReport.Cell("**貸方金額", 0, PrintLine).Attr.Format = "#,##0"
                                XlsReport.Cell("**貸方金額", 0, PrintLine).Value = D_Kong.Kingaku_R

                                gokeiKingaku(1) = gokeiKingaku(1) + D_Kong.Kingaku_R
                                ' Zandaka follows each detail's own balance, so the subtotal
                                ' receives the balance after the group's last movement.
                                Zandaka = D_Kong.Zandaka
                                XlsReport.Cell("**残高", 0, PrintLine).Attr.Format = "#,##0"
                                XlsReport.Cell("**残高", 0, PrintLine).Value = D_Kong.Zandaka
                                XlsReport.Cell("**摘要", 0, PrintLine).Value = D_Kong.Tekiyo

                                ' The tax division becomes text, and "0" is treated as empty
                                ' before the short name lookup, so 0 results in
                                ' GetShortTaxName("").
                                Dim TaxKubun As String = If(IsNothing(D_Kong.ZeiKubun), "", D_Kong.ZeiKubun.ToString)

                                XlsReport.Cell("**税区分", 0, PrintLine).Value = GetShortTaxName(If(TaxKubun = "0", "", TaxKubun))

                                ' A missing SyoriKubun falls back to 1.
                                SyoriKubun = If(IsNothing(D_Kong.SyoriKubun), 1, D_Kong.SyoriKubun)

                                ' The forced repeat lasts for one detail line only.
                                If NewPageFlag Then NewPageFlag = False
                                PrintLine = PrintLine + 2

                            End If

                            ruikeiKingaku(0) = D_Kong.RuikeiKingaku_L
                            ruikeiKingaku(1) = D_Kong.RuikeiKingaku_R

                        End If

                    Catch ex As Exception
                        Console.Write(ex.Message)
                    End Try

                Next

                ' After the loop the last group is still open, so its subtotal and cumulative
                ' lines are written without the PrintLine > 0 test. PrintList is non-empty here,
                ' so at least one group exists.
                If motochoSelect = enumPrintType.SouKanjou Then
                    '最後の件
                    '小計
                    If PrintLine > 65 Then
                        PrintPage = PrintPage + 1
                        PrintLine = 0
                        XlsReport.Page.End() '(ページ終了)
                        If NextPage(PrintPage, motochoSelect, KamokuName, SyukeiCode, Syubetu) <> ErrorNo.None Then
                            System.Windows.Forms.MessageBox.Show(Me, XlsReport.ErrorMessage, _
                            System.Windows.Forms.Application.ProductName, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                            _viewerControl.Dispose()
                            _viewerControl = Nothing
                            Return True
                        End If
                    End If


                    ' Same signed balance formula as for the groups closed inside the loop.
                    gokeiKingaku(2) = (gokeiKingaku(0) * SyoriKubun) - (gokeiKingaku(1) * SyoriKubun)

                    SoukanjyouMonthPrint(motochoSelect, PrintLine + 0, ZengetuStr, gokeiKingaku(0), gokeiKingaku(1), gokeiKingaku(2))

                    PrintLine = PrintLine + 1

                    ruikeiKingaku(2) = (ruikeiKingaku(0) * SyoriKubun) - (ruikeiKingaku(1) * SyoriKubun)
                    SoukanjyouTotalPrint(motochoSelect, PrintLine + 0, RuikeiStr, ruikeiKingaku(0), ruikeiKingaku(1), ruikeiKingaku(2))
                Else
                    '最後の件
                    '小計
                    If PrintLine > 65 Then
                        PrintPage = PrintPage + 1
                        PrintLine = 0
                        XlsReport.Page.End() '(ページ終了)
                        If NextPage(PrintPage, motochoSelect, KamokuName, SyukeiCode, Syubetu) <> ErrorNo.None Then
                            System.Windows.Forms.MessageBox.Show(Me, XlsReport.ErrorMessage, _
                            System.Windows.Forms.Application.ProductName, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
                            _viewerControl.Dispose()
                            _viewerControl = Nothing
                            Return True
                        End If
                    End If

                    gokeiKingaku(2) = (gokeiKingaku(0) * SyoriKubun) - (gokeiKingaku(1) * SyoriKubun)

                    ' Closing subtotal for the last subsidiary group, using the balance of its
                    ' last printed detail.
                    HojyoMonthPrint(PrintLine + 0, ZengetuStr, gokeiKingaku(0), gokeiKingaku(1), gokeiKingaku(2), Zandaka)

                    PrintLine = PrintLine + 1

                    HojyoTotalPrint(motochoSelect, PrintLine + 0, RuikeiStr, ruikeiKingaku(0), ruikeiKingaku(1))

                End If

                ' Closes the last page and the document; the page count is read after Report.End
                ' so it includes the last page.
                XlsReport.Page.End()
                XlsReport.Report.End()
                _viewerControl.TotalPage = XlsReport.Page.TotalCount

                _viewerControl.ViewerControl1.Document = XlsReport.Document

                ' Saving writes the viewer's document in the Excel 2003 format to excelFileName
                ' and keeps the viewer for the next report.
                If excelSave = True Then
                    _viewerControl.ViewerControl1.SaveAs(excelFileName, xlsVersion.xlVer2003)
                Else
                    ' With SouKanjouRuikei 0 a modal preview opens and is disposed afterwards;
                    ' otherwise the document prints at once and the viewer is kept for reuse.
                    If SouKanjouRuikei = 0 Then '印刷プレビュー
                        _viewerControl.ShowDialog(Me)
                        _viewerControl.Dispose()
                        _viewerControl = Nothing
                    Else
                        _viewerControl.ViewerControl1.Document = XlsReport.Document
                        _viewerControl.ViewerControl1.PrintOut()
                    End If
                End If

            End If
            ' False tells the caller the account was output without error.
            Return False
        Catch ex As Exception
            Console.Write(ex.Message)
            ' Any unexpected error drops the viewer, so the next report creates a new one, and
            ' returns True.
            If _viewerControl IsNot Nothing Then
                _viewerControl.Dispose()
            End If
            _viewerControl = Nothing
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Shows which account is being processed, resets the progress bar and returns XLSPrint's
    ''' result (True on failure). The Excel check box decides between saving to a file and printing
    ''' or previewing.
    ''' </summary>
    Private Function PrintOutSub(ByVal KamokuName As String, _
    ByVal MotochoSelect As enumPrintType, _
    ByVal excelFileName As String, _
    ByVal SyukeiCode As Integer, _
    ByVal Syubetu As Integer, _
    ByVal PrintKamokuName As String) As Boolean


        If chkExcel.Checked = True Then
            lblMsg.Text = " " & PrintKamokuName & "  出力中．．．"
            ' DoEvents lets the label repaint before the long layout run blocks the UI thread.
            System.Windows.Forms.Application.DoEvents()
        Else
            lblMsg.Text = " " & PrintKamokuName & "  印刷中．．．"
            System.Windows.Forms.Application.DoEvents()
        End If

        ' Progress restarts for each account; XLSPrint advances it once per group.
        ProgressBar1.Value = 0

        PrintOutSub = XLSPrint(MotochoSelect, chkExcel.Checked, excelFileName, KamokuName, SyukeiCode, Syubetu)


    End Function

    '印刷（出力）ボタン：印刷チェックのある科目ごとに元帳を作成して出力する
    Private Sub comPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comPrint.Click
        ' Counts the rows marked for printing in every grid; zero stops the run with a prompt.
        Dim PrintCount As Integer = 0
        For i As Integer = 0 To OPT_COUNT - 1
            PrintCount += CountPrintMotochou(i)
        Next
        If PrintCount = 0 Then
            MessageBox.Show(Me, "出力する科目を選択してください。", "元帳印刷", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' Excel output first asks for a target folder; cancelling the dialog aborts the whole run.
        If chkExcel.Checked Then
            Using dlg As New FolderBrowserDialog
                If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                ExcelFolder = dlg.SelectedPath
            End Using
        End If

        ' Month values have the form year*100+month: \ 100 yields the year and Mod 100 the month.
        ' ToDate is the last day of the To month, found as the first day of the next month minus
        ' one day.
        Dim FromYM As Integer = FromMonthCheck()
        Dim ToYM As Integer = ToMonthCheck()
        FromDate = New Date(FromYM \ 100, FromYM Mod 100, 1)
        ToDate = New Date(ToYM \ 100, ToYM Mod 100, 1).AddMonths(1).AddDays(-1)
        ' Print mode 0 or 1 is saved to the application settings so it is restored next time.
        Dim PrintMode As Integer = If(optPrintMode_0.Checked, 0, 1)
        SaveSetting(ExeName, "FORM_COMDITION_1", "OPT_OUT_VAL", PrintMode.ToString)

        ' SQL text for all data loaders is built once per run, before any account is processed.
        CMD_MOTOCHO_CHECK = CreateSQL_Motocho_Check()
        CMD_HOJO_MOTOCHO = CreateSQLHojoMotocho()
        CMD_SENGETU_KINGAKU = CreateSQLSengetuZandaka()
        CMD_TOUGETU_KINGAKU = CreateSQLTougetuZandaka()
        CreateSQLSokanjo()

        ' Disables the form except Cancel; the Finally block restores the controls whatever
        ' happens.
        PrintCancel = False
        ButtonsEnabled(False)
        comPrint.Enabled = False
        comCancel.Enabled = True
        ProgressBar1.Visible = True
        Cursor.Current = Cursors.WaitCursor
        Try
            For i As Integer = 0 To OPT_COUNT - 1
                For Each Row As DataGridViewRow In gridKamoku(i).gridKamoku.Rows
                    ' Cancel leaves the current grid's loop; each later grid exits at its first
                    ' row, so nothing more is printed.
                    If PrintCancel Then Exit For
                    ' Only rows that show the print icon are processed.
                    If CInt(Row.Cells(frmIpt_MotochouKamoku.enumGrid.COL_IN_OUT).Value) <> frmIpt_MotochouKamoku.enumPrintIcon.IconPrint Then Continue For

                    '親科目は総勘定元帳、それ以外は補助元帳
                    KoteiCode = CInt(Row.Cells(frmIpt_MotochouKamoku.enumGrid.COL_KOTEI_CODE).Value)
                    KamokuName = CStr(Row.Cells(frmIpt_MotochouKamoku.enumGrid.COL_KAMOKU_NAME).Value).Trim
                    HandleType = CInt(Row.Cells(frmIpt_MotochouKamoku.enumGrid.COL_HANDL_TYPE).Value)
                    KamokuType = If(CBool(Row.Cells(frmIpt_MotochouKamoku.enumGrid.COL_PARENT).Value), enumPrintType.SouKanjou, enumPrintType.HojoKanjou)
                    ' Choose adds a title suffix by grid index: indexes 1 and 2 get SikinTitle and
                    ' JigyouTitla, while 0 and 3 get nothing.
                    TitleName = If(KamokuType = enumPrintType.SouKanjou, "総勘定元帳", "補助勘定元帳") & Choose(i + 1, "", SikinTitle, JigyouTitla, "")

                    ' Marks the row as in progress. PrintList and Only_Zandaka_Print are reset so
                    ' no data carries over from the previous account.
                    gridKamoku(i).SetPrintIcon(Row, frmIpt_MotochouKamoku.enumPrintIcon.IconPrintNow)
                    PrintList.Clear()
                    Only_Zandaka_Print = False
                    ProgressBar1.Value = 0
                    ' Progress maximum is the inclusive month count; from month 4 of one year to
                    ' month 3 of the next gives 12.
                    ProgressBar1.Maximum = (ToDate.Year * 12 + ToDate.Month) - (FromDate.Year * 12 + FromDate.Month) + 1
                    Dim HasData As Boolean
                    If KamokuType = enumPrintType.SouKanjou Then
                        HasData = SetPrintDataSoukanjou(FromDate, ToDate, PrintMode)
                    Else
                        '動きが無くても残高があれば残高だけを印刷する
                        HasData = SetPrintDataHojoKanjou(FromDate, ToDate, PrintMode) _
                            OrElse (Only_Zandaka_Print AndAlso PrintList.Count > 0 AndAlso CType(PrintList(0), stPrint).SengetuZandaka <> 0)
                    End If

                    ' Setting PrintCount to -1 records that something was output, which suppresses
                    ' the closing "no data" message.
                    If HasData Then
                        PrintCount = -1
                        ' With Excel the file is the account name plus .xls in the chosen folder;
                        ' otherwise the account name serves as the document title.
                        MissPrint = PrintOutSub(KamokuName, KamokuType, If(chkExcel.Checked, IO.Path.Combine(ExcelFolder, KamokuName & ".xls"), KamokuName), _
                                                CInt(Row.Cells(frmIpt_MotochouKamoku.enumGrid.COL_SYUKEI_CODE).Value), CInt(Row.Cells(frmIpt_MotochouKamoku.enumGrid.COL_KAMOKU_TYPE).Value), KamokuName)
                        ' XLSPrint's True result selects the failure icon; False selects the
                        ' success icon.
                        gridKamoku(i).SetPrintIcon(Row, If(MissPrint, frmIpt_MotochouKamoku.enumPrintIcon.IconPrintMiss, frmIpt_MotochouKamoku.enumPrintIcon.IconPrintOk))
                    Else
                        ' Accounts without data lose their print mark.
                        gridKamoku(i).SetPrintIcon(Row, frmIpt_MotochouKamoku.enumPrintIcon.IconNone)
                    End If
                    gridKamoku(i).gridKamoku.Refresh()
                Next
            Next
            ' The message appears only when rows were marked, none had data and the run was not
            ' cancelled.
            If PrintCount > 0 AndAlso Not PrintCancel Then
                MessageBox.Show(Me, "印刷するデータはありません。", "元帳印刷", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Finally
            ButtonsEnabled(True)
            ' The three selection buttons are enabled only in the optPrintSelect_3 mode.
            comOutput.Enabled = optPrintSelect_3.Checked
            comUnOutput.Enabled = optPrintSelect_3.Checked
            comSelectCancel.Enabled = optPrintSelect_3.Checked
            comPrint.Enabled = True
            comCancel.Enabled = False
            ProgressBar1.Visible = False
            lblMsg.Text = ""
            Cursor.Current = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Clears the print mark from every row of the four grids. Redraw is suspended per grid and
    ''' restored in Finally even if a row fails.
    ''' </summary>
    Private Sub comSelectCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comSelectCancel.Click
        For g As Integer = 0 To 3

            SetRedraw(gridKamoku(g).gridKamoku.Handle, 0)
            Try

                Dim rowData As DataGridViewRow
                For i As Integer = 0 To gridKamoku(g).gridKamoku.Rows.Count - 1
                    rowData = gridKamoku(g).gridKamoku.Rows(i)
                    gridKamoku(g).SetPrintIcon(rowData, frmIpt_MotochouKamoku.enumPrintIcon.IconNone)
                Next
            Finally
                SetRedraw(gridKamoku(g).gridKamoku.Handle, 1)
                gridKamoku(g).gridKamoku.Refresh()
                PanelStatus.Refresh()
                PanelGridKamoku.Refresh()
            End Try

        Next
    End Sub

    ''' <summary>
    ''' Removes the print mark from the selected rows of the visible grid, skipping rows whose type
    ''' is not numeric or not above 0.
    ''' </summary>
    Private Sub comUnOutput_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comUnOutput.Click

        Dim I_Kamokutype As Integer
        SetRedraw(gridKamoku(PageIndex).gridKamoku.Handle, 0)
        Try

            For Each item As DataGridViewRow In gridKamoku(PageIndex).gridKamoku.SelectedRows

                If IsNumeric(item.Cells(frmIpt_MotochouKamoku.enumGrid.COL_KAMOKU_TYPE).Value) Then
                    I_Kamokutype = CInt(item.Cells(frmIpt_MotochouKamoku.enumGrid.COL_KAMOKU_TYPE).Value)

                    If I_Kamokutype > 0 Then

                        gridKamoku(PageIndex).SetPrintIcon(item, frmIpt_MotochouKamoku.enumPrintIcon.IconNone)

                    End If
                End If

            Next

        Finally
            SetRedraw(gridKamoku(PageIndex).gridKamoku.Handle, 1)
            gridKamoku(PageIndex).gridKamoku.Refresh()
            PanelGridKamoku.Refresh()
        End Try

    End Sub
    ''' <summary>
    ''' Binds the five option buttons and their labels into optPrintSelect. Each Tag stores the
    ''' button's index for the single shared CheckedChanged handler.
    ''' </summary>
    Private Sub ArrayOptPrintSelect()
        optPrintSelect(0).PrintSelectButton = optPrintSelect_0
        optPrintSelect(0).PrintSelectButton.Tag = 0
        AddHandler optPrintSelect(0).PrintSelectButton.CheckedChanged, AddressOf optPrintSelect_CheckedChanged
        optPrintSelect(0).PrintSelectLabel = _lblOptLabel_0
        optPrintSelect(1).PrintSelectButton = optPrintSelect_1
        optPrintSelect(1).PrintSelectButton.Tag = 1
        AddHandler optPrintSelect(1).PrintSelectButton.CheckedChanged, AddressOf optPrintSelect_CheckedChanged
        optPrintSelect(1).PrintSelectLabel = _lblOptLabel_1
        optPrintSelect(2).PrintSelectButton = optPrintSelect_2
        optPrintSelect(2).PrintSelectButton.Tag = 2
        AddHandler optPrintSelect(2).PrintSelectButton.CheckedChanged, AddressOf optPrintSelect_CheckedChanged
        optPrintSelect(2).PrintSelectLabel = _lblOptLabel_2
        optPrintSelect(3).PrintSelectButton = optPrintSelect_3
        optPrintSelect(3).PrintSelectButton.Tag = 3
        AddHandler optPrintSelect(3).PrintSelectButton.CheckedChanged, AddressOf optPrintSelect_CheckedChanged
        optPrintSelect(3).PrintSelectLabel = _lblOptLabel_3
        optPrintSelect(4).PrintSelectButton = optPrintSelect_4
        optPrintSelect(4).PrintSelectButton.Tag = 4
        AddHandler optPrintSelect(4).PrintSelectButton.CheckedChanged, AddressOf optPrintSelect_CheckedChanged
        optPrintSelect(4).PrintSelectLabel = _lblOptLabel_4
    End Sub

    ''' <summary>
    ''' On close, closes every grid form, logs phase 5 through ResetLog, or 1005 for the NextDB
    ''' database, and disposes any viewer still held.
    ''' </summary>
    Private Sub frmIpt_Motocyou_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

        For i As Integer = 0 To gridKamoku.Length - 1

            If gridKamoku(i) IsNot Nothing Then
                gridKamoku(i).Close()
            End If

        Next
        Dim logfile As New ClassLoging
        Dim PhaseNumber As Integer = 5
        If DBSelectStatus = enumDBSelect.NextDB Then PhaseNumber += 1000
        logfile.ResetLog(PhaseNumber, -1, -1)

        If _viewerControl IsNot Nothing Then
            _viewerControl.Dispose()
        End If

    End Sub

End Class
