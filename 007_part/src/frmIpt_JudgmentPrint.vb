' Prints journal voucher detail rows of the current business category that have no valid date in
' 決裁日付, split by the 保留伝票 flag into two print kinds, into an Excel template and shows the pages in
' a modal preview form. Both button handlers reset PrintError, call BildAllView with their kind
' and then save the sort option. BildAllView counts the matching rows to size the progress bar,
' then reads the joined rows in the chosen order and calls NextPage to open each page before
' filling it. The Load handler builds optPrintType and restores the saved sort choice, so it must
' run before any print.
Option Strict Off
Option Explicit On
Partial Friend Class frmIpt_JudgmentPrint
    Inherits System.Windows.Forms.Form
    '伝票データセット
    Private SQL_k As String
    ''' <summary>
    ''' Form-level recordset field; BildAllView declares its own local RS_K and does not use this
    ''' one.
    ''' </summary>
    Private RS_K As ADODB.Recordset

    Private DenpyoSel As Short
    ''' <summary>
    ''' Cleared by each print button before BildAllView runs, set there only when Ret equals 1, and
    ''' read by the handler afterwards to show the "no vouchers" message.
    ''' </summary>
    Private PrintError As Boolean
    ''' <summary>
    ''' Holds the two sort radio buttons; it is filled in the Load handler, so indexing it earlier
    ''' would fail on a null array.
    ''' </summary>
    Private optPrintType() As System.Windows.Forms.RadioButton

    ''' <summary>
    ''' Selects both the 保留伝票 filter value (False for HI_KESSAI, True for HORYU) and the titles
    ''' printed and shown.
    ''' </summary>
    Private Enum enumPrintType
        HI_KESSAI = 0
        HORYU
    End Enum

    Private Sub comCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the next template page and writes its header, returning the report error code so
    ''' callers stop at the first failure. Page 1 fills the template's named "**" header cells and
    ''' calls PrintKessaiMark; every later page calls PrintKessaiDelete and writes the same title,
    ''' facility and category texts straight into cells B1, B3 and B4 with a label prefix.
    ''' </summary>
    Private Function NextPage(ByVal Page As Integer, ByVal PrintType As enumPrintType) As AdvanceSoftware.VBReport7.ErrorNo
        Dim ZaimuCode As String

        ZaimuCode = ""

        Call XlsReport.Page.Start("被決裁伝票", "1")
        If Page = 1 Then
            If PrintType = enumPrintType.HI_KESSAI Then
                XlsReport.Cell("**タイトル").Value = "被　決　裁　伝　票"
            Else
                XlsReport.Cell("**タイトル").Value = "保　留　伝　票"
            End If
            XlsReport.Cell("**施設名").Value = GetShisetuName()
            XlsReport.Cell("**経理区分名").Value = GetKeiriName()

            Call PrintKessaiMark(XlsReport)
        Else
            ' 捺印マークの表示/非表示を切り替え
            Call PrintKessaiDelete(XlsReport)

            If PrintType = enumPrintType.HI_KESSAI Then
                XlsReport.Cell("B1").Value = "被　決　裁　伝　票"
            Else
                XlsReport.Cell("B1").Value = "保　留　伝　票"
            End If
            XlsReport.Cell("B3").Value = "施　設　名 ：" & GetShisetuName()
            XlsReport.Cell("B4").Value = "ｻｰﾋﾞｽ区分名：" & GetKeiriName()
        End If
        ' Footer uses Excel codes: left section empty, one section "&P / &N" for page of total,
        ' the other "&D" for the print date, both at size 9 in the named font.
        XlsReport.Page.Attr.Footer("", "&" & Chr(34) & "ＭＳ ゴシック" & Chr(34) & "&09&P / &N", "&" & Chr(34) & "ＭＳ ゴシック" & Chr(34) & "&09&D")

        NextPage = XlsReport.ErrorNo
    End Function


    ''' <summary>
    ''' Builds and previews the whole report for one print kind. Errors inside a single row are
    ''' caught per row; any other failure reaches the outer Catch, which names the print kind and
    ''' the last voucher number read.
    ''' </summary>
    Private Sub BildAllView(ByVal PrintType As enumPrintType)
        Dim Ret As Integer
        Dim RS_K As ADODB.Recordset

        Dim u As Integer
        Dim intMaxRecordCount As Integer

        Dim KanjoKamokuName As String
        Dim RenbahnHyoji As String

        Dim DenData As Date
        Dim DenNo As Integer
        Dim DenEndNo As Integer

        Dim Page As Integer
        Dim RecNo As Integer
        Dim FromDate As String
        Dim ToDate As String
        Dim intTax As Integer
        Dim sqlStr As System.Text.StringBuilder

        Ret = 0
        RenbahnHyoji = ""

        DenData = #12:00:00 AM#
        ' DenNo stays -1 until the first row is read, so a failure before any row shows -1 in the
        ' error message.
        DenNo = -1
        DenEndNo = -1

        RecNo = 0
        Page = 1

        intMaxRecordCount = 0

        lblNowCalcu.Visible = True
        ProgressBar1.Visible = True

        ' Count query repeats the joins and filters of the main query below (without ORDER BY) so
        ' the progress bar maximum equals the number of rows printed; if one query changes, the
        ' other must change the same way.
        sqlStr = New System.Text.StringBuilder
        sqlStr.AppendLine("SELECT")
        sqlStr.AppendLine(" COUNT(*) AS RecordCount")
        sqlStr.AppendLine("FROM")
        sqlStr.AppendLine(" ((M_仕訳伝票 INNER JOIN M_仕訳伝票Sub ON (M_仕訳伝票.詳細コード = M_仕訳伝票Sub.伝票No) AND (M_仕訳伝票.事業区分 = M_仕訳伝票Sub.事業区分))")
        sqlStr.AppendLine(" INNER JOIN M_科目 AS M_借方科目 ON (M_仕訳伝票Sub.借方固定コード = M_借方科目.固定コード))")
        sqlStr.AppendLine(" INNER JOIN M_科目 AS M_貸方科目 ON (M_仕訳伝票Sub.貸方固定コード = M_貸方科目.固定コード)")
        sqlStr.AppendLine("WHERE")
        sqlStr.AppendLine(" IsDate(M_仕訳伝票.決裁日付) = False")
        sqlStr.AppendLine(" AND M_仕訳伝票.事業区分 = " & BusinessType.ToString)
        If PrintType = enumPrintType.HI_KESSAI Then
            sqlStr.AppendLine(" AND M_仕訳伝票.保留伝票 = False")
        Else
            sqlStr.AppendLine(" AND M_仕訳伝票.保留伝票 = True")
        End If
        sqlStr.AppendLine(" AND M_借方科目.事業区分 = " & BusinessType.ToString)
        sqlStr.AppendLine(" AND M_貸方科目.事業区分 = " & BusinessType.ToString)

        RS_K = New ADODB.Recordset
        Call RS_K.Open(sqlStr.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            If RS_K.EOF = False Then
                ' A null count is treated as 0, which leaves the progress bar with a maximum of 0.
                u = IIf(IsDBNull(RS_K.Fields("RecordCount").Value), 0, RS_K.Fields("RecordCount").Value)
            Else
                u = 0
            End If
        Finally
            RS_K.Close()
        End Try

        If PrintType = enumPrintType.HI_KESSAI Then
            lblNowCalcu.Text = "被決裁伝票 印刷中．．．"
        ElseIf PrintType = enumPrintType.HORYU Then
            lblNowCalcu.Text = "保留伝票 印刷中．．．"
        End If
        ' Lets the form repaint so the new label text appears before the long-running work blocks
        ' the UI thread.
        System.Windows.Forms.Application.DoEvents()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = u

        ProgressBar1.Value = 0

        Try
            sqlStr = New System.Text.StringBuilder
            sqlStr.AppendLine("SELECT")
            sqlStr.AppendLine("  M_仕訳伝票.*,")
            sqlStr.AppendLine("  M_仕訳伝票Sub.*,")
            sqlStr.AppendLine("  M_借方科目.科目名 AS 借方科目名,")
            sqlStr.AppendLine("  M_貸方科目.科目名 AS 貸方科目名")
            sqlStr.AppendLine("FROM")
            sqlStr.AppendLine("  ((M_仕訳伝票 INNER JOIN M_仕訳伝票Sub ON (M_仕訳伝票.詳細コード = M_仕訳伝票Sub.伝票No) AND (M_仕訳伝票.事業区分 = M_仕訳伝票Sub.事業区分))")
            sqlStr.AppendLine("  INNER JOIN M_科目 AS M_借方科目 ON (M_仕訳伝票Sub.借方固定コード = M_借方科目.固定コード))")
            sqlStr.AppendLine("  INNER JOIN M_科目 AS M_貸方科目 ON (M_仕訳伝票Sub.貸方固定コード = M_貸方科目.固定コード)")
            sqlStr.AppendLine("WHERE")
            sqlStr.AppendLine("  IsDate(M_仕訳伝票.決裁日付) = False")
            sqlStr.AppendLine("  AND M_仕訳伝票.事業区分 = " & BusinessType.ToString)
            If PrintType = enumPrintType.HI_KESSAI Then
                sqlStr.AppendLine("  AND M_仕訳伝票.保留伝票 = False")
            Else
                sqlStr.AppendLine("  AND M_仕訳伝票.保留伝票 = True")
            End If
            sqlStr.AppendLine("  AND M_借方科目.事業区分 = " & BusinessType.ToString)
            sqlStr.AppendLine("  AND M_貸方科目.事業区分 = " & BusinessType.ToString)
            ' Option 0 orders by voucher number then date; option 1 by date then voucher number.
            ' RowID is always last so the lines of one voucher keep their order.
            If optPrintType(0).Checked = True Then
                sqlStr.AppendLine("ORDER BY")
                sqlStr.AppendLine("  M_仕訳伝票.伝票No,")
                sqlStr.AppendLine("  M_仕訳伝票.伝票日付,")
                sqlStr.AppendLine("  M_仕訳伝票Sub.RowID")
            Else
                sqlStr.AppendLine("ORDER BY")
                sqlStr.AppendLine("  M_仕訳伝票.伝票日付,")
                sqlStr.AppendLine("  M_仕訳伝票.伝票No,")
                sqlStr.AppendLine("  M_仕訳伝票Sub.RowID")
            End If

            RS_K = New ADODB.Recordset
            Call RS_K.Open(sqlStr.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Try

                ' An empty result skips report creation entirely and only shows the "not found"
                ' message for the print kind.
                If Not RS_K.EOF Then
                    '       読込み用プリンターオブジェクトを生成
                    XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport
                    XlsReport.FileName = My.Application.Info.DirectoryPath & "\\P_XLT\仕訳伝票.XLT"

                    '       ビュアーコントロール生成
                    _viewerControl = New PPLib.frmPreview
                    _viewerControl.WindowState = System.Windows.Forms.FormWindowState.Maximized
                    _viewerControl.ViewerControl1.Clear()
                    If PrintType = enumPrintType.HI_KESSAI Then
                        _viewerControl.DocumentTitle = ("被決裁伝票")
                    ElseIf PrintType = enumPrintType.HORYU Then
                        _viewerControl.DocumentTitle = ("保留伝票")
                    End If

                    '       保存先パス名を設定して、レポート出力開始
                    XlsReport.Report.Start()
                    XlsReport.Report.File()

                    ' A failure on the first page shows the report's error message, hides the
                    ' progress controls and leaves; the Finally below still closes the recordset
                    ' and the caller restores the cursor.
                    If NextPage(Page, PrintType) = AdvanceSoftware.VBReport7.ErrorNo.NoError Then
                        Do While Not RS_K.EOF
                            Try

                                ' Each record takes two template rows, so RecNo runs 0, 2, …, 68;
                                ' when it reaches 70 the page is closed and a new one opened,
                                ' giving 35 records per page.
                                If RecNo > 69 Then
                                    Page = Page + 1
                                    RecNo = 0

                                    XlsReport.Page.End()
                                    If NextPage(Page, PrintType) <> AdvanceSoftware.VBReport7.ErrorNo.NoError Then
                                        System.Windows.Forms.MessageBox.Show(Me, XlsReport.ErrorMessage, System.Windows.Forms.Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                                        lblNowCalcu.Visible = False
                                        ProgressBar1.Visible = False
                                        Exit Sub
                                    End If
                                End If

                                DenNo = RS_K.Fields("M_仕訳伝票.伝票No").Value
                                ' The first row of each page always shows voucher number and date,
                                ' even when the voucher continues from the previous page, so the
                                ' reader never sees a headless page.
                                If RecNo = 0 Then
                                    DenEndNo = DenNo

                                    ' Format is number padded to 5, a dash, RowID padded to 2; for
                                    ' example voucher 12, RowID 3 gives "   12- 3".
                                    XlsReport.Cell("**伝票番号", 0, RecNo).Value = (DenNo.ToString.PadLeft(5) & "-" & (RS_K.Fields("RowID").Value).ToString.PadLeft(2))
                                    Try
                                        DenData = CDate(RS_K.Fields("伝票日付").Value)
                                        ' Month and day are space-padded, so 5 March prints as "
                                        ' 3月 5日"; a value that cannot be converted leaves the cell
                                        ' blank.
                                        XlsReport.Cell("**伝票日付", 0, RecNo).Value = DenData.Month.ToString.PadLeft(2) & "月" & DenData.Day.ToString.PadLeft(2) & "日"
                                    Catch
                                        XlsReport.Cell("**伝票日付", 0, RecNo).Value = ""
                                    End Try
                                Else
                                    ' A new voucher number starts a new group and prints number
                                    ' and date; lines of the same voucher print only the RowID.
                                    If DenNo <> DenEndNo Then
                                        DenEndNo = DenNo
                                        DenNo = RS_K.Fields("M_仕訳伝票.伝票No").Value

                                        XlsReport.Cell("**伝票番号", 0, RecNo).Value = (DenNo.ToString.PadLeft(5) & "-" & (RS_K.Fields("RowID").Value).ToString.PadLeft(2))

                                        Try
                                            DenData = CDate(RS_K.Fields("伝票日付").Value)
                                            XlsReport.Cell("**伝票日付", 0, RecNo).Value = DenData.Month.ToString.PadLeft(2) & "月" & DenData.Day.ToString.PadLeft(2) & "日"
                                        Catch
                                            XlsReport.Cell("**伝票日付", 0, RecNo).Value = ""
                                        End Try
                                    Else
                                        ' Padding an empty string gives five spaces, so the dash
                                        ' and RowID line up under the numbered rows.
                                        XlsReport.Cell("**伝票番号", 0, RecNo).Value = (("").ToString.PadLeft(5) & "-" & (RS_K.Fields("RowID").Value).ToString.PadLeft(2))
                                    End If
                                End If
                                XlsReport.Cell("**借方科目コード", 0, RecNo).Value = (RS_K.Fields("借方科目コード").Value).ToString
                                XlsReport.Cell("**借方科目名", 0, RecNo).Value = (RS_K.Fields("借方科目名").Value).ToString
                                XlsReport.Cell("**貸方科目コード", 0, RecNo).Value = (RS_K.Fields("貸方科目コード").Value).ToString
                                XlsReport.Cell("**貸方科目名", 0, RecNo).Value = (RS_K.Fields("貸方科目名").Value).ToString

                                ' The amount cell takes the credit-side amount 貸方金額.
                                XlsReport.Cell("**金額", 0, RecNo).Value = RS_K.Fields("貸方金額").Value
                                XlsReport.Cell("**摘要", 0, RecNo).Value = (RS_K.Fields("摘要").Value).ToString
                                ' Non-numeric or null tax codes become 0, which hides the cell; a
                                ' code is printed only when SelesTax is on and the code is
                                ' positive, for example 8 prints as "[   8]".
                                intTax = IIf(IsNumeric(RS_K.Fields("借方税区分").Value) = True, RS_K.Fields("借方税区分").Value, 0)
                                If SelesTax = True And intTax > 0 Then
                                    XlsReport.Cell("**借方税区分", 0, RecNo).Value = "[" & intTax.ToString.PadLeft(4) & "]"
                                Else
                                    XlsReport.Cell("**借方税区分", 0, RecNo).Value = ""
                                End If

                                intTax = IIf(IsNumeric(RS_K.Fields("貸方税区分").Value) = True, RS_K.Fields("貸方税区分").Value, 0)
                                If SelesTax = True And intTax > 0 Then
                                    XlsReport.Cell("**貸方税区分", 0, RecNo).Value = "[" & intTax.ToString.PadLeft(4) & "]"
                                Else
                                    XlsReport.Cell("**貸方税区分", 0, RecNo).Value = ""
                                End If

                            Catch ex As Exception
                                Console.Write(ex.Message)
                            End Try

                            RS_K.MoveNext()
                            ' Clamped so the value can never exceed the maximum set from the count
                            ' query if the counts differ.
                            If ProgressBar1.Value < ProgressBar1.Maximum Then
                                ProgressBar1.Value += 1
                            End If
                            ' RecNo only advances when another row follows, so it stays on the
                            ' last filled row when the loop ends.
                            If RS_K.EOF <> True Then
                                RecNo += 2
                            End If
                        Loop
                    Else
                        System.Windows.Forms.MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
                        lblNowCalcu.Visible = False
                        ProgressBar1.Visible = False
                        Exit Sub
                    End If

                    ' Closes the last page and the report before reading TotalCount and the
                    ' document for the preview.
                    XlsReport.Page.End()
                    XlsReport.Report.End()

                    _viewerControl.TotalPage = XlsReport.Page.TotalCount
                    _viewerControl.ViewerControl1.Document = XlsReport.Document

                    '       ビュアーコントロール表示
                    _viewerControl.ShowDialog(Me)
                    lblNowCalcu.Visible = False
                    ProgressBar1.Visible = False
                Else
                    lblNowCalcu.Visible = False
                    ProgressBar1.Visible = False

                    If PrintType = enumPrintType.HI_KESSAI Then
                        System.Windows.Forms.MessageBox.Show(Me, "被決裁伝票は見つかりませんでした。", My.Application.Info.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                    Else
                        System.Windows.Forms.MessageBox.Show(Me, "保留伝票は見つかりませんでした。", My.Application.Info.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
                    End If
                End If
                If Ret = 1 Then
                    Me.PrintError = True
                End If
            Finally
                ' Runs on every path inside, including the Exit Sub branches, so the reader
                ' recordset is always closed.
                RS_K.Close()
            End Try

        Catch ex As Exception
            Dim TypeHeader As String
            TypeHeader = ""
            If PrintType = enumPrintType.HI_KESSAI Then
                TypeHeader = "被決裁"
            ElseIf PrintType = enumPrintType.HORYU Then
                TypeHeader = "保留"
            End If

            System.Windows.Forms.MessageBox.Show(Me, TypeHeader & "伝票の印刷に失敗しました。伝票番号" & DenNo & vbCr & ex.Message, System.Windows.Forms.Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try

        ' Not reached on the Exit Sub paths; the calling button handler's Finally restores the
        ' cursor there.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' Clears PrintError before printing, restores the cursor in a Finally even if BildAllView
    ''' throws, and then saves the sort option so the next Load restores it.
    ''' </summary>
    Private Sub comHiKessai_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comHiKessai.Click
        Me.PrintError = False

        Windows.Forms.Cursor.Current = MousePoint_1
        Try
            Call BildAllView(enumPrintType.HI_KESSAI)
        Finally
            Windows.Forms.Cursor.Current = MousePoint_0
        End Try

        If Me.PrintError = True Then
            Call System.Windows.Forms.MessageBox.Show(Me, "印刷する伝票が見つかりませんでした。", Me.Text, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
        End If

        'Settings設定
        If optPrintType(0).Checked = True Then
            ' The stored text is compared with "True" in the Load handler; any other value selects
            ' option 1.
            Call SaveSetting(ExeName, "JUDGMENT_PRINT", "PRINT_TYPE", "True")
        Else
            Call SaveSetting(ExeName, "JUDGMENT_PRINT", "PRINT_TYPE", "False")
        End If
    End Sub

    ''' <summary>
    ''' Same sequence as the 被決裁 handler, with the HORYU print kind.
    ''' </summary>
    Private Sub comHoryu_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comHoryu.Click
        Me.PrintError = False

        Windows.Forms.Cursor.Current = MousePoint_1
        Try
            Call BildAllView(enumPrintType.HORYU)
        Finally
            Windows.Forms.Cursor.Current = MousePoint_0
        End Try

        If Me.PrintError = True Then
            Call System.Windows.Forms.MessageBox.Show(Me, "印刷する伝票が見つかりませんでした。", Me.Text, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information)
        End If

        'Settings設定
        If optPrintType(0).Checked = True Then
            Call SaveSetting(ExeName, "JUDGMENT_PRINT", "PRINT_TYPE", "True")
        Else
            Call SaveSetting(ExeName, "JUDGMENT_PRINT", "PRINT_TYPE", "False")
        End If
    End Sub

    Private Sub frmIpt_JudgmentPrint_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Must be built first: the setting restore below and every later print index into this
        ' array.
        Me.optPrintType = New System.Windows.Forms.RadioButton() {Me._optPrintType_0, Me._optPrintType_1}
        Me.Text = Me.Text & " - " & GetKeiriName()
        Me.lblTitle.Text = " ｻｰﾋﾞｽ区分：【 " & GetKeiriName() & " 】"

        lblNowCalcu.Visible = False
        ProgressBar1.Visible = False

        ' With no saved value the default "True" selects option 0, ordering by voucher number
        ' first.
        If GetSetting(ExeName, "JUDGMENT_PRINT", "PRINT_TYPE", "True") = "True" Then
            optPrintType(0).Checked = True
        Else
            optPrintType(1).Checked = True
        End If

        TargetForm = Me
        TargetForm = Nothing
    End Sub

    Private Sub frmIpt_JudgmentPrint_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
    End Sub

End Class
