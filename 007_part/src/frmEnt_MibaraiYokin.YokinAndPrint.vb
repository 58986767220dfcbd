' Lists deposit accounts in a grid, prints unpaid and deposit account lists as an Excel-template
' report shown in a preview dialog, and proposes the next free unpaid account code. XlsPrint fills
' the report from two recordsets supplied by the caller. It uses NextPage to open each sheet page
' and GetYokinClassName to label deposit groups. The report object and preview form are held in
' the form-level fields XlsReport and _viewerControl, which XlsPrint recreates on each call. The
' queries in SetYokin and GetKamokuCode both depend on the form's DB connection and BusinessType.
Option Strict Off
Option Explicit On
Imports ADODB
Imports System.Text
Partial Friend Class frmEnt_MibaraiYokin
    Inherits System.Windows.Forms.Form

#Region "列挙体"

    ''' <summary>
    ''' Selects which title NextPage writes on a page: 0 for the unpaid list, 1 for the deposit
    ''' list.
    ''' </summary>
    Private Enum enumMibaraiYokinType
        Mibarai = 0
        Yokin = 1
    End Enum

#End Region

    ''' <summary>
    ''' Rebuilds grdYokin from the account master, keeping only accounts of the current business
    ''' type whose aggregation code is one of five deposit kinds, ordered by fixed code.
    ''' </summary>
    Private Sub SetYokin()
        SetgrdYosanCaption()
        '<<2014/12/16>> 預金科目の表示されたデータグリッドを作成する
        'SQL文を取得
        Dim sq As StringBuilder
        sq = New StringBuilder()
        sq.AppendLine("SELECT")
        sq.AppendLine(" * ")
        sq.AppendLine("FROM")
        sq.AppendLine(" M_科目")
        sq.AppendLine("WHERE")
        sq.AppendLine("  (")
        ' The five aggregation codes here are the same five that GetYokinClassName can name.
        sq.AppendLine("  M_科目.集計先コード = " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TOUZA_YOKIN)
        sq.AppendLine("  OR M_科目.集計先コード = " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_FUTU_YOKIN)
        sq.AppendLine("  OR M_科目.集計先コード = " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TEIKI_YOKIN)
        sq.AppendLine("  OR M_科目.集計先コード = " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TEIKI_TUMITATE)
        sq.AppendLine("  OR M_科目.集計先コード = " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TUTI_YOKIN)
        sq.AppendLine("  )")
        sq.AppendLine("  AND M_科目.事業区分 = " & BusinessType.ToString)
        sq.AppendLine("ORDER BY")
        sq.AppendLine("  M_科目.固定コード")

        '科目テーブルを検索
        Dim RS_KAMOKU As New ADODB.Recordset
        ' A forward-only, read-only cursor is enough because the rows are read once, in order.
        RS_KAMOKU.Open(sq.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

        ' Layout is suspended while rows are added one by one and resumed in Finally, so a failed
        ' field read still closes the recordset and restores layout.
        Me.grdYokin.SuspendLayout()

        Try
            grdYokin.Rows.Clear()
            Do Until RS_KAMOKU.EOF
                Dim GridCurrentRow As Integer
                GridCurrentRow = grdYokin.Rows.Add()
                grdYokin.Rows(GridCurrentRow).Cells(0).Value = RS_KAMOKU.Fields("固定コード").Value
                grdYokin.Rows(GridCurrentRow).Cells(1).Value = RS_KAMOKU.Fields("科目コード").Value
                grdYokin.Rows(GridCurrentRow).Cells(2).Value = RS_KAMOKU.Fields("科目名").Value
                RS_KAMOKU.MoveNext()
            Loop
        Finally
            RS_KAMOKU.Close()
            grdYokin.ResumeLayout()
        End Try

        ' Selecting the first row only when it exists avoids an index error on an empty result.
        If grdYokin.Rows.Count > 0 Then
            grdYokin.Rows(0).Selected = True
        End If

    End Sub

    ''' <summary>
    ''' Starts a new report page from the 入力科目 sheet, writes the title chosen by MibaraiYokin and
    ''' the accounting name, and sets the footer. Callers treat any nonzero returned ErrorNo as
    ''' failure and show XlsReport.ErrorMessage.
    ''' </summary>
    Private Function NextPage(ByVal Page As Integer, ByVal MibaraiYokin As enumMibaraiYokinType) As AdvanceSoftware.VBReport7.ErrorNo
        XlsReport.Page.Start("入力科目", "1")
        If MibaraiYokin = enumMibaraiYokinType.Mibarai Then
            XlsReport.Cell("**タイトル").Value = "未払科目一覧"
        Else
            XlsReport.Cell("**タイトル").Value = "預金科目一覧"
        End If
        XlsReport.Cell("**経理区分名").Value = GetKeiriName()
        ' These are Excel footer codes: page number over total pages in the centre and the print
        ' date on the right, both in 9-point MS Gothic.
        XlsReport.Page.Attr.Footer("", _
                                   "&""ＭＳ ゴシック""&09&P / &N", _
                                   "&""ＭＳ ゴシック""&09&D")

        Return XlsReport.ErrorNo

    End Function


    '帳票に伝票印字
    Private Sub XlsPrint(ByRef RS_MIBARAI As ADODB.Recordset, ByRef RS_BANK As ADODB.Recordset, _
                         ByVal MibaraiCount As Integer, ByVal BankCount As Integer)

        ' Page counts pages, Rowinc is the zero-based row within a page block and loopinc selects
        ' which of the three column pairs (suffix 1 to 3) is written.
        Dim Page As Integer = 1
        Dim Rowinc As Integer = 0
        Dim loopinc As Integer = 1

        lblNowCalcu.Visible = True
        ProgressBar1.Visible = True

        '<<2014/12/17>> 未払科目一覧
        lblNowCalcu.Text = " 未払科目一覧 印刷中．．．"
        ' DoEvents lets the label and progress bar repaint before the long loop blocks the UI
        ' thread.
        Application.DoEvents()
        Cursor.Current = Cursors.WaitCursor
        ' The counts passed in must be at least the number of records, because raising
        ' ProgressBar.Value above Maximum throws.
        ProgressBar1.Maximum = MibaraiCount
        ProgressBar1.Minimum = 0
        ProgressBar1.Value = 0

        '環境の作成
        XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport
        ' The template must exist in P_XLT under the application folder, and its cell names
        ' (**タイトル, **科目コード1 and so on) must match the names used below.
        XlsReport.FileName = My.Application.Info.DirectoryPath _
                            & "\P_XLT\科目マスタ.XLT"
        _viewerControl = New PPLib.frmPreview
        _viewerControl.WindowState = FormWindowState.Maximized
        _viewerControl.ViewerControl1.Clear()
        _viewerControl.DocumentTitle = "未払・預金科目一覧"

        '２．PAGE作成開始
        XlsReport.Report.Start()
        XlsReport.Report.File()

        Cursor.Current = MousePoint_1

        Try
            '１ページの開始
            If NextPage(Page, enumMibaraiYokinType.Mibarai) <> 0 Then
                ' Exit Sub still runs the Finally that restores the cursor, but the preview is not
                ' shown.
                MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Exit Sub
            End If

            ' Unpaid accounts fill column-first. Rows 0 to 50 of column pair 1 come first, then
            ' pair 2, then pair 3, giving 153 entries per page. For example, the 52nd record lands
            ' in pair 2 at row 0 and the 154th record starts page 2.
            Do Until RS_MIBARAI.EOF
                XlsReport.Cell("**科目コード" & loopinc.ToString(), 0, Rowinc).Value = RS_MIBARAI.Fields("科目コード").Value.ToString
                XlsReport.Cell("**科目名" & loopinc.ToString(), 0, Rowinc).Value = RS_MIBARAI.Fields("印刷科目名").Value.ToString

                Rowinc = Rowinc + 1
                If Rowinc > 50 Then
                    loopinc = loopinc + 1
                    Rowinc = 0

                    ' After the third column pair is full, the page is closed and a new one opened
                    ' with the unpaid title.
                    If loopinc > 3 Then
                        loopinc = 1
                        Rowinc = 0
                        Page = Page + 1

                        XlsReport.Page.End()
                        If NextPage(Page, enumMibaraiYokinType.Mibarai) <> 0 Then
                            MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                            Exit Sub
                        End If
                    End If
                End If

                '進捗状況
                RS_MIBARAI.MoveNext()
                ProgressBar1.Value += 1
            Loop
            ProgressBar1.Value = ProgressBar1.Maximum

            '<<2014/12/17>> 預金科目一覧
            lblNowCalcu.Text = " 預金科目一覧 印刷中．．．"
            Application.DoEvents()
            Cursor.Current = Cursors.WaitCursor
            ProgressBar1.Maximum = BankCount
            ProgressBar1.Value = 0

            ' The deposit list always starts on a fresh page. If RS_BANK is empty, this is skipped
            ' and only the unpaid pages are produced.
            If Not RS_BANK.EOF Then
                '２．PAGE作成開始
                XlsReport.Page.End()
                ' SYU_CODE holds the aggregation code of the current group. Starting at -1 makes
                ' the first record open a heading, as long as no code equals -1.
                Dim SYU_CODE As Integer = -1
                Rowinc = 0
                loopinc = 1
                Page = Page + 1
                'また１ページの開始
                If NextPage(Page, enumMibaraiYokinType.Yokin) <> 0 Then
                    MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                    Exit Sub
                End If
                Do Until RS_BANK.EOF

                    '<<2014/12/17>> .ブレイクチェック
                    If SYU_CODE <> RS_BANK.Fields("集計先コード").Value Then
                        ' A partly filled row (loopinc above 1) is left behind so the new group
                        ' heading starts on its own row.
                        If loopinc > 1 Then Rowinc = Rowinc + 1
                        ' The heading and its first entry need two rows on the same page.
                        If Rowinc > 50 Then
                            loopinc = 1
                            Rowinc = 0
                            Page = Page + 1

                            XlsReport.Page.End()
                            If NextPage(Page, enumMibaraiYokinType.Yokin) <> 0 Then
                                MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                                Exit Sub
                            End If
                        End If
                        ' The heading row gets a background colour across all six cells, and its
                        ' group name goes in the first name cell only.
                        XlsReport.Cell("**科目コード1", 0, Rowinc).Attr.BackColor = CType(&H7000001F, AdvanceSoftware.VBReport7.xlColor)
                        XlsReport.Cell("**科目名1", 0, Rowinc).Attr.BackColor = CType(&H7000001F, AdvanceSoftware.VBReport7.xlColor)
                        XlsReport.Cell("**科目コード2", 0, Rowinc).Attr.BackColor = CType(&H7000001F, AdvanceSoftware.VBReport7.xlColor)
                        XlsReport.Cell("**科目名2", 0, Rowinc).Attr.BackColor = CType(&H7000001F, AdvanceSoftware.VBReport7.xlColor)
                        XlsReport.Cell("**科目コード3", 0, Rowinc).Attr.BackColor = CType(&H7000001F, AdvanceSoftware.VBReport7.xlColor)
                        XlsReport.Cell("**科目名3", 0, Rowinc).Attr.BackColor = CType(&H7000001F, AdvanceSoftware.VBReport7.xlColor)
                        ' A code with no matching case yields an empty heading, because
                        ' GetYokinClassName returns "" for it.
                        XlsReport.Cell("**科目名1", 0, Rowinc).Value = GetYokinClassName(RS_BANK.Fields("集計先コード").Value)
                        SYU_CODE = RS_BANK.Fields("集計先コード").Value
                        loopinc = 1
                        Rowinc = Rowinc + 1
                    End If


                    ' Deposit entries fill row-first across the three column pairs. After the
                    ' third entry, the next row begins.
                    XlsReport.Cell("**科目コード" & loopinc.ToString(), 0, Rowinc).Value = RS_BANK.Fields("科目コード").Value.ToString
                    XlsReport.Cell("**科目名" & loopinc.ToString(), 0, Rowinc).Value = RS_BANK.Fields("印刷科目名").Value.ToString
                    loopinc = loopinc + 1
                    If loopinc > 3 Then
                        loopinc = 1
                        Rowinc = Rowinc + 1
                    End If
                    ' Deposit pages use rows 0 to 51. When row 51's third entry is written, Rowinc
                    ' becomes 52 and a new page starts; the unpaid list breaks at 50.
                    If Rowinc > 51 Then
                        loopinc = 1
                        Rowinc = 0
                        Page = Page + 1

                        XlsReport.Page.End()
                        If NextPage(Page, enumMibaraiYokinType.Yokin) <> 0 Then
                            MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                            Exit Sub
                        End If
                    End If

                    '進捗状況
                    RS_BANK.MoveNext()
                    ProgressBar1.Value += 1
                Loop
            End If
        Finally
            ' Only the cursor is restored on every exit path. The final page close, the preview
            ' and the hiding of the label and bar happen only when the loops finish.
            Cursor.Current = MousePoint_0
        End Try
        ProgressBar1.Value = ProgressBar1.Maximum
        ' This closes whichever page is still open, including page 1 when both recordsets were
        ' empty.
        XlsReport.Page.End()
        XlsReport.Report.End()

        '３．プレビュー
        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document
        _viewerControl.ShowDialog(Me)

        lblNowCalcu.Visible = False
        ProgressBar1.Visible = False
    End Sub

    ''' <summary>
    ''' Maps a deposit aggregation code to the group name printed in the report heading. Any other
    ''' code gives an empty string.
    ''' </summary>
    Private Function GetYokinClassName(ByVal Syukei As Integer) As String
        Dim Klass As String = ""

        Select Case Syukei
            Case ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TOUZA_YOKIN
                Klass = "当座預金"
            Case ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_FUTU_YOKIN
                Klass = "普通預金"
            Case ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TEIKI_YOKIN
                Klass = "定期預金"
            Case ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TEIKI_TUMITATE
                Klass = "定期積立"
            Case ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TUTI_YOKIN
                Klass = "通知預金"
        End Select

        GetYokinClassName = Klass
    End Function

    ''' <summary>
    ''' Proposes the next unpaid account code for the current business type: one more than the
    ''' highest existing code under the unpaid aggregation code. It returns -1 when there is no such
    ''' account, when the maximum is NULL, or when the proposed code is already used by any account
    ''' of that business type.
    ''' </summary>
    Private Function GetKamokuCode() As Integer
        Dim MaxCode As Integer

        MaxCode = -1
        Cursor = Cursors.WaitCursor

        Try
            '科目コードの最大値を取得する
            Dim sq As New StringBuilder
            sq.AppendLine("SELECT")
            sq.AppendLine("  MAX(科目コード) AS 科目コード")
            sq.AppendLine("FROM")
            sq.AppendLine("  M_科目")
            sq.AppendLine("WHERE")
            sq.AppendLine("  集計先コード = " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_MIBARAI)
            sq.AppendLine("  AND 事業区分 = " & BusinessType.ToString)

            '科目テーブルを検索
            Dim RS As New ADODB.Recordset
            RS.Open(sq.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

            Try
                ' MAX over no rows returns a single NULL row, so the IsDBNull check covers an
                ' empty table as well.
                If RS.EOF = False AndAlso Not IsDBNull(RS.Fields("科目コード").Value) Then
                    MaxCode = CInt(RS.Fields("科目コード").Value) + 1

                    '科目コードの最大値が取得できた場合は、科目テーブル上での
                    '利用できる未使用の科目コードを検索する

                    sq = New StringBuilder
                    sq.AppendLine("SELECT")
                    sq.AppendLine("  固定コード")
                    sq.AppendLine("FROM")
                    sq.AppendLine("  M_科目")
                    sq.AppendLine("WHERE")
                    sq.AppendLine("  事業区分 = " & BusinessType.ToString)
                    ' The second lookup checks all account kinds, not only unpaid ones, because
                    ' the code must be unused across the whole business type.
                    sq.AppendLine("  AND 科目コード = @科目コード")

                    Dim cmd As New ADODB.Command
                    cmd.ActiveConnection = DB
                    cmd.CommandText = sq.ToString
                    cmd.Parameters("@科目コード").Value = MaxCode
                    Dim RS2 As New ADODB.Recordset
                    RS2.Open(cmd, , CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

                    Try
                        ' Any existing row means the code is taken, so no code is proposed rather
                        ' than searching further.
                        If RS2.EOF = False Then
                            MaxCode = -1
                        End If
                    Finally
                        RS2.Close()
                    End Try
                End If
            Finally
                RS.Close()
            End Try
            Return MaxCode
        Finally
            ' The wait cursor set above is reset here, even when a query fails.
            Cursor = Cursors.Default
        End Try
    End Function

    ''' <summary>
    ''' A code is proposed only when the text box does not already hold a number. A result of -1
    ''' leaves the text box unchanged.
    ''' </summary>
    Private Sub ButtonMibaraiKamokuCode_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonMibaraiKamokuCode.Click
        If IsNumeric(txtMibaraiCode.Text) = False Then
            Dim Code As Integer
            Code = GetKamokuCode()
            If Code > 0 Then
                txtMibaraiCode.Text = Code.ToString
            End If
        End If
    End Sub

End Class
