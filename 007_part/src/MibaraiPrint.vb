' Builds monthly bulk-payable (月次一括未払) reports from an ADO database and shows them in a maximized
' preview dialog. Payment-evidence sheets come from ShiharaiShokoPrint, which opens an
' account-master recordset, a per-vendor sum and the detail rows, then passes them to
' XLSPrintShiharaiSyoko; that routine fills the .XLT template one vendor at a time through
' NextPageShiharaiSyoko and resolves each expense account's categories with GetSisyutuKamoku. List
' reports come from GyoshaPrint and KamokuPrint, which pass sorted detail rows to
' XLSPrintMibaraiList for the .xlsx template, paged by the XlsxReport overload of
' NextPageMibaraiList. Every query is limited to the business kubun in MibaraiKeiriKubun, and the
' koteiCode overloads narrow the payable rows to one credit or debit fixed code. RS_SIHARAI_SYOKO
' is shared class state that is open only while ShiharaiShokoPrint runs, so GetSisyutuKamoku works
' only inside that call.
Imports ADODB
Imports PPLib
Imports AdvanceSoftware.VBReport7
Imports AdvanceSoftware.VBReport7.Xls
Imports AdvanceSoftware.VBReport7.Xlsx
Imports System.Text

Partial Public Class MibaraiPrint
    Inherits CrossTabulation

    ''' <summary>
    ''' Short kubun name written into **支払区分 on every evidence page; it is computed once in the
    ''' constructor, so a later change of MibaraiKeiriKubun does not change it.
    ''' </summary>
    Private MibaraiKeiriName As String
    ''' <summary>
    ''' Account-master rows (fixed code, name, 種別 and both rollup codes) for the current kubun.
    ''' ShiharaiShokoPrint opens it, GetSisyutuKamoku repositions it with ADOFindFirst for every
    ''' detail line, and the outer Finally of ShiharaiShokoPrint closes it.
    ''' </summary>
    Private RS_SIHARAI_SYOKO As Recordset

    Public Sub New()
        MibaraiKeiriName = GetKeiriNameShort(MibaraiKeiriKubun)
    End Sub

    ''' <summary>
    ''' Pairs an account's fixed code with its display name.
    ''' </summary>
    Private Structure stKamoku
        Public KoteiCode As Integer
        Public KamokuName As String
    End Structure

    ''' <summary>
    ''' SyoKubun is the expense account on the detail line itself; DaiKubun is the ancestor that
    ''' GetSisyutuKamoku reaches by following rollup codes. Both are -1 and "" when the account is
    ''' not in the master.
    ''' </summary>
    Private Structure stSisyutuKamoku
        Public DaiKubun As stKamoku         '種別=0
        Public SyoKubun As stKamoku
    End Structure

    ''' <summary>
    ''' Runs three read-only keyset queries: the account master, per-vendor totals and the detail
    ''' rows. It then prints them, or shows an information message when no detail row exists. The
    ''' master is opened before the Try, so the outer Finally can close it unconditionally.
    ''' </summary>
    Public Sub ShiharaiShokoPrint()
        Dim RS_TargetMibarai As Recordset
        Dim RS_SUM_Gyosya As Recordset

        Dim sql As New StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  固定コード,")
        sql.AppendLine("  科目名,")
        sql.AppendLine("  種別,")
        sql.AppendLine("  集計先コード,")
        sql.AppendLine("  事業集計先コード")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_科目")
        sql.AppendLine("WHERE")
        ' The kubun number is concatenated straight into the SQL text; the same filter recurs in
        ' every query here.
        sql.AppendLine("  事業区分 = " & MibaraiKeiriKubun.ToString)

        RS_SIHARAI_SYOKO = New Recordset
        RS_SIHARAI_SYOKO.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

        Try

            ' Per-vendor total: sums 貸方金額 grouped by credit fixed code and credit account code
            ' (aliased 業者コード), which is the key XLSPrintShiharaiSyoko later looks up with
            ' ADOFindFirst. Only headers whose 登録区別 is NULL or 0 count.
            sql = New StringBuilder
            sql.AppendLine("SELECT")
            sql.AppendLine("  M_月次一括未払入力明細.貸方固定コード,")
            sql.AppendLine("  M_月次一括未払入力明細.貸方科目コード AS 業者コード,")
            sql.AppendLine("  SUM(M_月次一括未払入力明細.貸方金額) AS 未払合計")
            sql.AppendLine("FROM")
            sql.AppendLine("  (((M_月次一括未払入力明細 INNER JOIN M_月次一括未払 ON M_月次一括未払入力明細.未払No = M_月次一括未払.未払No)")
            sql.AppendLine("  LEFT JOIN M_科目 AS M_科目業者 ON M_月次一括未払入力明細.貸方固定コード = M_科目業者.固定コード)")
            sql.AppendLine("  LEFT JOIN M_科目 AS M_支出科目 ON M_月次一括未払入力明細.借方固定コード = M_支出科目.固定コード)")
            sql.AppendLine("WHERE")
            sql.AppendLine("  (M_月次一括未払.登録区別 IS NULL OR M_月次一括未払.登録区別 = 0)")
            ' These WHERE tests on columns of the LEFT JOINed master tables drop detail rows whose
            ' credit or debit account is missing or belongs to another kubun, so the joins act as
            ' inner joins.
            sql.AppendLine("  AND M_科目業者.事業区分 = " & MibaraiKeiriKubun.ToString)
            sql.AppendLine("  AND M_支出科目.事業区分 = " & MibaraiKeiriKubun.ToString)
            sql.AppendLine("GROUP BY")
            sql.AppendLine("  M_月次一括未払入力明細.貸方固定コード,")
            sql.AppendLine("  M_月次一括未払入力明細.貸方科目コード")

            RS_SUM_Gyosya = New Recordset
            RS_SUM_Gyosya.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

            ' Detail rows ordered by vendor code, then business kubun, then expense account code.
            ' XLSPrintShiharaiSyoko depends on this order: a vendor change starts a new sheet, and
            ' a kubun change prints the service label and closes a subtotal.
            sql = New StringBuilder
            sql.AppendLine("SELECT")
            sql.AppendLine("  M_月次一括未払入力明細.貸方固定コード,")
            sql.AppendLine("  M_月次一括未払入力明細.貸方科目コード AS 業者コード,")
            sql.AppendLine("  M_科目業者.科目名 AS 業者名,")
            sql.AppendLine("  M_月次一括未払入力明細.事業区分,")
            sql.AppendLine("  M_施設経理区分.印刷タイトル,")
            sql.AppendLine("  M_月次一括未払入力明細.借方固定コード,")
            sql.AppendLine("  M_月次一括未払入力明細.貸方金額 AS 未払金額,")
            sql.AppendLine("  M_月次一括未払入力明細.摘要 AS 明細摘要,")
            sql.AppendLine("  M_月次一括未払.摘要 AS 未払摘要,")
            sql.AppendLine("  M_月次一括未払.未払年月")
            sql.AppendLine("FROM")
            sql.AppendLine("  (((M_月次一括未払入力明細 INNER JOIN M_月次一括未払 ON M_月次一括未払入力明細.未払No = M_月次一括未払.未払No)")
            sql.AppendLine("  LEFT JOIN M_科目 AS M_科目業者 ON M_月次一括未払入力明細.貸方固定コード = M_科目業者.固定コード)")
            sql.AppendLine("  LEFT JOIN M_科目 AS M_支出科目 ON M_月次一括未払入力明細.借方固定コード = M_支出科目.固定コード)")
            sql.AppendLine("  LEFT JOIN M_施設経理区分 ON M_月次一括未払入力明細.事業区分 = M_施設経理区分.Code")
            sql.AppendLine("WHERE")
            sql.AppendLine("  (M_月次一括未払.登録区別 IS NULL OR M_月次一括未払.登録区別 = 0)")
            sql.AppendLine("  AND M_科目業者.事業区分 = " & MibaraiKeiriKubun.ToString)
            sql.AppendLine("  AND M_支出科目.事業区分 = " & MibaraiKeiriKubun.ToString)
            sql.AppendLine("ORDER BY")
            sql.AppendLine("  M_月次一括未払入力明細.貸方科目コード,")
            sql.AppendLine("  M_月次一括未払入力明細.事業区分,")
            sql.AppendLine("  M_支出科目.科目コード")

            RS_TargetMibarai = New Recordset
            RS_TargetMibarai.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            Try

                ' Moving to the last row and back makes RecordCount reflect every row before it
                ' becomes the progress bar maximum.
                If RS_TargetMibarai.EOF = False Then
                    RS_TargetMibarai.MoveLast()
                    RS_TargetMibarai.MoveFirst()

                    XLSPrintShiharaiSyoko(RS_TargetMibarai, RS_SUM_Gyosya)
                Else
                    ' The Exit Sub still runs both Finally blocks, so all three recordsets are
                    ' closed on the empty path as well.
                    MessageBox.Show(FormThis, "月次一括未払は見つかりませんでした。", FormThis.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            Finally
                RS_TargetMibarai.Close()
            End Try
        Finally
            RS_SIHARAI_SYOKO.Close()
            ' RS_SUM_Gyosya is Nothing or closed if the code throws before or during its Open,
            ' hence the checks.
            If RS_SUM_Gyosya IsNot Nothing AndAlso RS_SUM_Gyosya.State = ObjectStateEnum.adStateOpen Then RS_SUM_Gyosya.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same three queries as the parameterless overload, but both payable queries add 貸方固定コード =
    ''' koteiCode, so only one vendor account is printed. The master query stays unfiltered so that
    ''' category lookups still resolve.
    ''' </summary>
    Public Sub ShiharaiShokoPrint(ByVal koteiCode As Long)
        Dim RS_TargetMibarai As Recordset
        Dim RS_SUM_Gyosya As Recordset

        Dim sql As New StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  固定コード,")
        sql.AppendLine("  科目名,")
        sql.AppendLine("  種別,")
        sql.AppendLine("  集計先コード,")
        sql.AppendLine("  事業集計先コード")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_科目")
        sql.AppendLine("WHERE")
        sql.AppendLine("  事業区分 = " & MibaraiKeiriKubun.ToString)

        RS_SIHARAI_SYOKO = New Recordset
        RS_SIHARAI_SYOKO.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

        Try

            sql = New StringBuilder
            sql.AppendLine("SELECT")
            sql.AppendLine("  M_月次一括未払入力明細.貸方固定コード,")
            sql.AppendLine("  M_月次一括未払入力明細.貸方科目コード AS 業者コード,")
            sql.AppendLine("  SUM(M_月次一括未払入力明細.貸方金額) AS 未払合計")
            sql.AppendLine("FROM")
            sql.AppendLine("  (((M_月次一括未払入力明細 INNER JOIN M_月次一括未払 ON M_月次一括未払入力明細.未払No = M_月次一括未払.未払No)")
            sql.AppendLine("  LEFT JOIN M_科目 AS M_科目業者 ON M_月次一括未払入力明細.貸方固定コード = M_科目業者.固定コード)")
            sql.AppendLine("  LEFT JOIN M_科目 AS M_支出科目 ON M_月次一括未払入力明細.借方固定コード = M_支出科目.固定コード)")
            sql.AppendLine("WHERE")
            sql.AppendLine("  (M_月次一括未払.登録区別 IS NULL OR M_月次一括未払.登録区別 = 0)")
            sql.AppendLine("  AND M_科目業者.事業区分 = " & MibaraiKeiriKubun.ToString)
            sql.AppendLine("  AND M_支出科目.事業区分 = " & MibaraiKeiriKubun.ToString)
            sql.AppendLine("  AND M_月次一括未払入力明細.貸方固定コード = " & koteiCode.ToString)
            sql.AppendLine("GROUP BY")
            sql.AppendLine("  M_月次一括未払入力明細.貸方固定コード,")
            sql.AppendLine("  M_月次一括未払入力明細.貸方科目コード")

            RS_SUM_Gyosya = New Recordset
            RS_SUM_Gyosya.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

            sql = New StringBuilder
            sql.AppendLine("SELECT")
            sql.AppendLine("  M_月次一括未払入力明細.貸方固定コード,")
            sql.AppendLine("  M_月次一括未払入力明細.貸方科目コード AS 業者コード,")
            sql.AppendLine("  M_科目業者.科目名 AS 業者名,")
            sql.AppendLine("  M_月次一括未払入力明細.事業区分,")
            sql.AppendLine("  M_施設経理区分.印刷タイトル,")
            sql.AppendLine("  M_月次一括未払入力明細.借方固定コード,")
            sql.AppendLine("  M_月次一括未払入力明細.貸方金額 AS 未払金額,")
            sql.AppendLine("  M_月次一括未払入力明細.摘要 AS 明細摘要,")
            sql.AppendLine("  M_月次一括未払.摘要 AS 未払摘要,")
            sql.AppendLine("  M_月次一括未払.未払年月")
            sql.AppendLine("FROM")
            sql.AppendLine("  (((M_月次一括未払入力明細 INNER JOIN M_月次一括未払 ON M_月次一括未払入力明細.未払No = M_月次一括未払.未払No)")
            sql.AppendLine("  LEFT JOIN M_科目 AS M_科目業者 ON M_月次一括未払入力明細.貸方固定コード = M_科目業者.固定コード)")
            sql.AppendLine("  LEFT JOIN M_科目 AS M_支出科目 ON M_月次一括未払入力明細.借方固定コード = M_支出科目.固定コード)")
            sql.AppendLine("  LEFT JOIN M_施設経理区分 ON M_月次一括未払入力明細.事業区分 = M_施設経理区分.Code")
            sql.AppendLine("WHERE")
            sql.AppendLine("  (M_月次一括未払.登録区別 IS NULL OR M_月次一括未払.登録区別 = 0)")
            sql.AppendLine("  AND M_科目業者.事業区分 = " & MibaraiKeiriKubun.ToString)
            sql.AppendLine("  AND M_支出科目.事業区分 = " & MibaraiKeiriKubun.ToString)
            sql.AppendLine("  AND M_月次一括未払入力明細.貸方固定コード = " & koteiCode.ToString)
            sql.AppendLine("ORDER BY")
            sql.AppendLine("  M_月次一括未払入力明細.貸方科目コード,")
            sql.AppendLine("  M_月次一括未払入力明細.事業区分,")
            sql.AppendLine("  M_支出科目.科目コード")

            RS_TargetMibarai = New Recordset
            RS_TargetMibarai.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            Try

                If RS_TargetMibarai.EOF = False Then
                    RS_TargetMibarai.MoveLast()
                    RS_TargetMibarai.MoveFirst()

                    XLSPrintShiharaiSyoko(RS_TargetMibarai, RS_SUM_Gyosya)
                Else
                    MessageBox.Show(FormThis, "月次一括未払は見つかりませんでした。", FormThis.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            Finally
                RS_TargetMibarai.Close()
            End Try
        Finally
            RS_SIHARAI_SYOKO.Close()
            If RS_SUM_Gyosya IsNot Nothing AndAlso RS_SUM_Gyosya.State = ObjectStateEnum.adStateOpen Then RS_SUM_Gyosya.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Walks RS once, with a one-row look-ahead per line, and writes one evidence sheet per vendor
    ''' that continues onto further pages when lines overflow. Page counts sheets within the current
    ''' vendor, PrtLine is the row offset in steps of 2, KubunGokei is the vendor total and
    ''' SyuruiGokei the subtotal of the current kubun run. RS_SUM is ByRef and is repositioned by
    ''' ADOFindFirst for the header total.
    ''' </summary>
    Public Sub XLSPrintShiharaiSyoko(ByRef RS As Recordset, ByRef RS_SUM As Recordset)
        Dim Page As Integer = 1
        Dim PrtLine As Integer = 0
        ' -1 matches no vendor code, so the first row writes a header. Resetting it to -1 at a
        ' page overflow forces the header to be written again on the continuation sheet.
        Dim BeforeGyosyaCode As Integer = -1
        Dim SyuruiGokei As Long = 0
        Dim KubunGokei As Long = 0
        Dim BeforeKeiriKubun As Integer = -1
        ' Kubun in effect when the last page overflowed; SyuruiGokei is kept when the next page
        ' continues the same kubun.
        Dim BeforeKeiriKubun_ As Integer = -1
        ' Vendor code saved at the last overflow, compared with the next row's vendor to decide
        ' between "次ページへ" and closing the vendor's totals.
        Dim BeforeGyosyaCode_ As Integer
        Dim NextPage As Boolean = False          '改ページ
        Dim NotPrint As Boolean = False
        Dim D1 As DateTime
        Dim JP As New System.Globalization.JapaneseCalendar
        Dim NendoKubun As Integer

        ' DoEvents lets the label repaint before the long loop; the progress range is 0 to the row
        ' count, one step per row.
        LblNowCalcu.Text = " 未払情報 印刷中．．．"
        Application.DoEvents()
        Cursor.Current = Cursors.WaitCursor
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = RS.RecordCount
        ProgressBar1.Value = 0

        '帳票ファイルオープン(Xls)
        XlsReport = New XlsReport
        ' The evidence layout comes from an .XLT template in the P_XLT folder beside the
        ' executable.
        XlsReport.FileName = My.Application.Info.DirectoryPath + "\\P_XLT\\月次一括未払.XLT"

        'プレビュー画面の設定()
        _viewerControl = New frmPreview
        _viewerControl.WindowState = FormWindowState.Maximized
        _viewerControl.ViewerControl1.Clear()
        _viewerControl.DocumentTitle = "支払証拠書類"

        '印刷開始
        XlsReport.Report.Start()
        XlsReport.Report.File()

        ' Starting value only; D1 is rebuilt from 未払年月 whenever a header is written.
        D1 = New DateTime(OperateYear, OperateMonth, 1)

        ' Becomes True once a vendor that spanned several sheets ends and a different vendor
        ' follows, and is never reset. From then on, continuation sheets also receive the header
        ' total from RS_SUM.
        Dim BeforeNotPrint As Boolean = False

        Do Until RS.EOF

            ' True for a new vendor, or after an overflow set BeforeGyosyaCode to -1, so a header
            ' is written in both cases.
            If BeforeGyosyaCode <> RS.Fields.Item("業者コード").Value Then
                BeforeGyosyaCode = RS.Fields.Item("業者コード").Value

                ' Totals restart only on a vendor's first sheet; on continuation sheets (Page of 2
                ' or more) they carry over, so the vendor total covers all of its sheets. NotPrint
                ' is False whenever this runs, so the IIf yields 0.
                If Page < 2 Then
                    KubunGokei = IIf(NotPrint, KubunGokei, 0)
                    BeforeKeiriKubun = -1
                    SyuruiGokei = 0
                    BeforeKeiriKubun_ = -1
                End If
                PrtLine = 0

                ' Each header starts a fresh sheet from the template; on a library error the
                ' message is shown and the routine returns without ending the report or showing
                ' the preview.
                If NextPageShiharaiSyoko(Page) <> ErrorNo.NoError Then
                    MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                XlsReport.Cell("**支払区分").Value = MibaraiKeiriName
                XlsReport.Cell("**業者コード").Value = BeforeGyosyaCode.ToString
                Dim GyosyaName As String = RS.Fields.Item("業者名").Value.ToString
                ' Strips "未払い", or failing that "未払", from the vendor name, except for the
                ' KAMOKU_FUSAI_SONOTA_JIGYOU credit account and vendor code 90899. The longer form
                ' is tested first so that "ABC未払い" becomes "ABC" rather than "ABCい"; Replace
                ' removes every occurrence and Trim removes the surrounding spaces.
                If RS.Fields.Item("貸方固定コード").Value <> ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_SONOTA_JIGYOU Then
                    If BeforeGyosyaCode <> 90899 Then
                        If GyosyaName.IndexOf("未払い") >= 0 Then
                            GyosyaName = GyosyaName.Replace("未払い", "").Trim
                        Else
                            If GyosyaName.IndexOf("未払") >= 0 Then
                                GyosyaName = GyosyaName.Replace("未払", "").Trim
                            End If
                        End If
                    End If
                End If
                XlsReport.Cell("**業者名").Value = GyosyaName
                ' 未払年月 holds a yyyymm number; NULL becomes 0.
                Dim year As Integer = If(IsDBNull(RS.Fields.Item("未払年月").Value), 0, RS.Fields.Item("未払年月").Value)
                Try
                    ' Splits the yyyymm number, for example 202402 into year 2024 and month 2.
                    ' JapaneseCalendar gives the era year, and January to March belong to the
                    ' previous fiscal year, so 202402 prints the era year minus one. For 0, the
                    ' DateTime constructor throws and the empty Catch leaves **年度区分 blank.
                    D1 = New DateTime(year \ 100, year Mod 100, 1)
                    NendoKubun = JP.GetYear(D1)
                    If D1.Month >= 1 AndAlso D1.Month <= 3 Then
                        NendoKubun -= 1
                    End If
                    XlsReport.Cell("**年度区分").Value = StrConv(CStr(NendoKubun), VbStrConv.Wide, 0)
                Catch ex As Exception
                End Try
                ' Characters 5 and 6 of the yyyymm text are the month; CInt drops the leading zero
                ' ("04" gives 4), and StrConv Wide turns it into full-width digits before 月 is
                ' appended.
                XlsReport.Cell("**伝票番号").Value = StrConv(CInt(RS.Fields.Item("未払年月").Value.ToString.Substring(4, 2)).ToString, VbStrConv.Wide, 0) & "月"
                XlsReport.Cell("**未払備考").Value = RS.Fields.Item("未払摘要").Value.ToString & "月分一括支払処理"

                ' On a vendor's first sheet the header total comes from the grouped sum query,
                ' formatted for example 123456 as "\123,456.-"; when no sum row matches, the cell
                ' is left empty.
                If Page = 1 And NotPrint = False Then
                    RS_SUM = ADOFindFirst(RS_SUM, "業者コード = " & BeforeGyosyaCode.ToString)
                    If RS_SUM.EOF = False Then
                        XlsReport.Cell("**合計金額").Value = "\" & Format(RS_SUM.Fields!未払合計.Value, "#,##0") & ".-"
                    Else
                        XlsReport.Cell("**合計金額").Value = ""
                    End If
                Else
                    ' Continuation sheets get the header total only after BeforeNotPrint has been
                    ' set; otherwise the cell keeps whatever the template holds.
                    If BeforeNotPrint Then
                        RS_SUM = ADOFindFirst(RS_SUM, "業者コード = " & BeforeGyosyaCode.ToString)
                        If RS_SUM.EOF = False Then
                            XlsReport.Cell("**合計金額").Value = "\" & Format(RS_SUM.Fields!未払合計.Value, "#,##0") & ".-"
                        Else
                            XlsReport.Cell("**合計金額").Value = ""
                        End If
                    End If
                End If
            End If

            ' An error on one line is only written to the console; the real MoveNext below the Try
            ' still runs, so the loop moves on to the next row.
            Try
                ' The service label (印刷タイトル) is printed only on the first line of a kubun run.
                ' SyuruiGokei restarts only when the kubun differs from the one saved at the last
                ' overflow, so a run that continues onto a new page keeps its subtotal.
                If BeforeKeiriKubun <> RS.Fields.Item("事業区分").Value Then
                    BeforeKeiriKubun = RS.Fields.Item("事業区分").Value
                    If BeforeKeiriKubun_ <> BeforeKeiriKubun Then SyuruiGokei = 0
                    XlsReport.Cell("**サービス区分", , PrtLine).Value = RS.Fields.Item("印刷タイトル").Value.ToString
                Else
                    XlsReport.Cell("**サービス区分", , PrtLine).Value = ""
                End If
                Dim SisyutuKamoku As stSisyutuKamoku
                ' Resolves the debit account into its small (own) and large (rollup ancestor)
                ' category names through RS_SIHARAI_SYOKO.
                SisyutuKamoku = GetSisyutuKamoku(RS.Fields.Item("借方固定コード").Value)
                XlsReport.Cell("**大区分科目", , PrtLine).Value = SisyutuKamoku.DaiKubun.KamokuName
                XlsReport.Cell("**小区分科目", , PrtLine).Value = SisyutuKamoku.SyoKubun.KamokuName

                ' Each amount feeds both the vendor total and the current kubun subtotal.
                KubunGokei += RS.Fields.Item("未払金額").Value
                SyuruiGokei += RS.Fields.Item("未払金額").Value
                XlsReport.Cell("**区分金額", , PrtLine).Value = Format(RS.Fields.Item("未払金額").Value, "#,##0")
                XlsReport.Cell("**明細備考", , PrtLine).Value = RS.Fields.Item("明細摘要").Value.ToString
                ' Look-ahead: the next row decides whether this line closes a kubun subtotal.
                ' MovePrevious below steps back, so the MoveNext after the Try performs the real
                ' advance.
                RS.MoveNext()

                If Not RS.EOF Then
                    If (BeforeGyosyaCode = RS.Fields.Item("業者ｺｰﾄﾞ").Value) And (BeforeKeiriKubun = RS.Fields.Item("事業区分").Value) Then
                        XlsReport.Cell("**区分合計金額", , PrtLine).Value = ""
                    Else
                        XlsReport.Cell("**区分合計金額", , PrtLine).Value = Format(SyuruiGokei, "#,##0")
                        SyuruiGokei = 0
                    End If
                Else
                    ' Last row of the data: the final subtotal is printed, and if the vendor
                    ' fitted on one sheet, its total also goes into the header.
                    XlsReport.Cell("**区分合計金額", , PrtLine).Value = Format(SyuruiGokei, "#,##0")

                    If Page <= 1 Then
                        ' The second assignment overwrites the first, so the header ends up with
                        ' the half-width "\#,##0.-" form.
                        XlsReport.Cell("**合計金額").Value = "￥" & StrConv(Format(KubunGokei, "#,##0"), VbStrConv.Wide) & "．－"
                        XlsReport.Cell("**合計金額").Value = "\" & Format(KubunGokei, "#,##0") & ".-"
                    End If
                End If
                RS.MovePrevious()
                NextPage = False
                NotPrint = False
                ' Lines are written at offsets 0, 2, … 36, so 19 detail lines fit on a sheet
                ' before the next row is forced onto a new one. The -1 resets force a fresh header
                ' and a fresh service label there.
                If PrtLine > 35 Then              '1頁目は33行目からスタートしているので37以降は設定変更必要
                    BeforeKeiriKubun_ = BeforeKeiriKubun
                    Page += 1
                    PrtLine = 0
                    BeforeGyosyaCode_ = BeforeGyosyaCode
                    BeforeGyosyaCode = -1
                    BeforeKeiriKubun = -1
                    NextPage = True
                End If
                PrtLine += 2
            Catch ex As Exception
                Console.Write(ex.Message)
            End Try
            RS.MoveNext()

            ' Runs when the next row belongs to another vendor, or when an overflow has just
            ' cleared BeforeGyosyaCode; either way the current sheet is finished and closed with
            ' Page.End below.
            If Not RS.EOF Then
                If BeforeGyosyaCode <> RS.Fields.Item("業者コード").Value Then
                    ' Vendor fitted on one sheet: the column totals get the vendor total and no
                    ' continuation mark is printed.
                    If Page = 1 Then
                        XlsReport.Cell("**縦金額合計").Value = Format(KubunGokei, "#,##0")
                        XlsReport.Cell("**縦合計合計").Value = Format(KubunGokei, "#,##0")
                        XlsReport.Cell("**次ページ").Value = ""
                    Else
                        ' Marks the sheet "次ページへ" when the vendor continues; after an overflow
                        ' this happens when the saved vendor equals the next row's vendor.
                        If (BeforeGyosyaCode = -1) And (NextPage = False) Then
                            XlsReport.Cell("**次ページ").Value = "次ページへ"
                        Else
                            If (BeforeGyosyaCode_ = RS.Fields.Item("業者コード").Value) And (NextPage = True) Then
                                XlsReport.Cell("**次ページ").Value = "次ページへ"
                            Else
                                ' The vendor ended on this sheet: totals are written and Page goes
                                ' back to 1 so that the next header resets the running sums.
                                XlsReport.Cell("**縦金額合計").Value = Format(KubunGokei, "#,##0")
                                XlsReport.Cell("**縦合計合計").Value = Format(KubunGokei, "#,##0")
                                XlsReport.Cell("**次ページ").Value = ""
                                Page = 1
                                ' The overflow happened on the vendor's very last row, so the
                                ' total is cleared here and BeforeNotPrint is set for later
                                ' continuation headers.
                                If (BeforeGyosyaCode_ <> RS.Fields.Item("業者コード").Value) And (NextPage = True) Then
                                    Page = 1
                                    KubunGokei = 0
                                    BeforeNotPrint = True
                                End If
                            End If
                        End If
                    End If
                    XlsReport.Page.End()
                End If
            Else
                ' End of data: column totals are written, and the header total as well when the
                ' vendor fitted on one sheet.
                XlsReport.Cell("**縦金額合計").Value = Format(KubunGokei, "#,##0")
                XlsReport.Cell("**縦合計合計").Value = Format(KubunGokei, "#,##0")
                If Page <= 1 Then
                    XlsReport.Cell("**合計金額").Value = "￥" & StrConv(Format(KubunGokei, "#,##0"), VbStrConv.Wide, 0) & "．－"
                    XlsReport.Cell("**合計金額").Value = "\" & Format(KubunGokei, "#,##0") & ".-"
                End If
            End If

            ' Exactly one step per row, so the value reaches RecordCount at the end.
            ProgressBar1.Value += 1
        Loop

        ProgressBar1.Value = ProgressBar1.Maximum

        ' Closes the last sheet, which the in-loop Page.End never reaches because it runs only
        ' when another row follows.
        XlsReport.Page.End()

        ' After the report ends, the finished document and its page count are handed to the
        ' preview form, shown modally over FormThis.
        XlsReport.Report.End()                           '印刷終了
        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document  '帳票データとプレビュー画面を結合
        _viewerControl.ShowDialog(FormThis)
    End Sub

    ''' <summary>
    ''' Looks up the debit account in RS_SIHARAI_SYOKO and climbs its rollup chain. If 事業集計先コード is
    ''' positive that column is followed, otherwise 集計先コード, and the same column is used for every
    ''' hop. Example: account 500 rolls up to 400 (種別 2), which rolls up to 300 (種別 0), so DaiKubun
    ''' becomes 300. The starting account itself is never tested for 種別 0.
    ''' </summary>
    Private Function GetSisyutuKamoku(ByVal SisyutuKamokuCode As Integer) As stSisyutuKamoku
        Dim Syubetu As Integer = -1
        Dim GetKoteiCode As Integer
        Dim SyuukeKeyName As String = ""

        ' Starts from a zeroed structure, so a chain that breaks before reaching 種別 0 leaves
        ' DaiKubun with code 0 and a Nothing name.
        GetSisyutuKamoku = Nothing

        ' ADOFindFirst returns the repositioned recordset, which replaces the shared field; the
        ' field must be open, which holds only inside ShiharaiShokoPrint.
        RS_SIHARAI_SYOKO = ADOFindFirst(RS_SIHARAI_SYOKO, "固定コード = " & SisyutuKamokuCode.ToString)
        If RS_SIHARAI_SYOKO.EOF = False Then
            GetSisyutuKamoku.SyoKubun.KoteiCode = SisyutuKamokuCode
            GetSisyutuKamoku.SyoKubun.KamokuName = RS_SIHARAI_SYOKO.Fields!科目名.Value.ToString

            ' A NULL 事業集計先コード counts as 0 and falls back to 集計先コード.
            GetKoteiCode = If(IsDBNull(RS_SIHARAI_SYOKO.Fields!事業集計先コード.Value), 0, RS_SIHARAI_SYOKO.Fields!事業集計先コード.Value)
            If GetKoteiCode > 0 Then
                SyuukeKeyName = "事業集計先コード"
            Else
                SyuukeKeyName = "集計先コード"
            End If
            GetKoteiCode = RS_SIHARAI_SYOKO.Fields.Item(SyuukeKeyName).Value
            ' Each pass looks up the current parent code; a parent code that is not in the master
            ' ends the loop with DaiKubun left at its zero value.
            Do Until Syubetu = 0
                RS_SIHARAI_SYOKO = ADOFindFirst(RS_SIHARAI_SYOKO, "固定コード = " & GetKoteiCode)
                If RS_SIHARAI_SYOKO.EOF Then Exit Do
                Syubetu = RS_SIHARAI_SYOKO.Fields.Item("種別").Value
                If Syubetu = 0 Then
                    GetSisyutuKamoku.DaiKubun.KoteiCode = RS_SIHARAI_SYOKO.Fields.Item("固定コード").Value
                    GetSisyutuKamoku.DaiKubun.KamokuName = RS_SIHARAI_SYOKO.Fields!科目名.Value.ToString
                    Exit Do
                End If
                GetKoteiCode = RS_SIHARAI_SYOKO.Fields.Item(SyuukeKeyName).Value
            Loop
        Else
            ' An unknown account yields -1 codes and empty names, so the sheet prints blank
            ' category cells.
            GetSisyutuKamoku.SyoKubun.KoteiCode = -1
            GetSisyutuKamoku.SyoKubun.KamokuName = ""
            GetSisyutuKamoku.DaiKubun.KoteiCode = -1
            GetSisyutuKamoku.DaiKubun.KamokuName = ""
        End If

    End Function

    ''' <summary>
    ''' Starts one evidence sheet from the template sheet named 支払証拠書類 and fills its title and kubun
    ''' name. The result is the library's ErrorNo, which callers compare with ErrorNo.NoError.
    ''' </summary>
    Public Function NextPageShiharaiSyoko(ByVal Page As Integer) As ErrorNo
        Dim pagetitle As String = ""
        Dim MibaraiKeiriKubunName As String

        MibaraiKeiriKubunName = GetKeiriName(MibaraiKeiriKubun)

        XlsReport.Page.Start("支払証拠書類", "1")
        XlsReport.Cell("**タイトル").Value = "【" & MibaraiKeiriKubunName & "伝票】"
        XlsReport.Cell("**経理区分").Value = MibaraiKeiriKubunName
        ' Excel footer codes select the ＭＳ ゴシック font at 9 point for the second and third sections,
        ' with no text.
        XlsReport.Page.Attr.Footer("", "&""ＭＳ ゴシック""&09", "&""ＭＳ ゴシック""&09")

        Return XlsReport.ErrorNo
    End Function

    ''' <summary>
    ''' Account-ordered list: the header table is LEFT JOINed to its details and both account
    ''' masters, restricted to unregistered headers and to accounts of the current kubun. The first
    ''' row's header 摘要 becomes the title prefix that NextPageMibaraiList places before 月分.
    ''' </summary>
    Public Sub KamokuPrint()
        Dim RS_TargetMibarai As Recordset

        Dim sql As New StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  M_月次一括未払.*,")
        sql.AppendLine("  M_月次一括未払入力明細.借方固定コード,")
        sql.AppendLine("  M_月次一括未払入力明細.貸方固定コード,")
        sql.AppendLine("  M_月次一括未払入力明細.事業区分,")
        sql.AppendLine("  M_月次一括未払入力明細.事業区分印刷タイトル,")
        sql.AppendLine("  M_月次一括未払入力明細.貸方金額 AS 金額,")
        sql.AppendLine("  M_月次一括未払入力明細.摘要 AS 明細摘要,")
        sql.AppendLine("  M_科目借方.科目コード AS 借方科目コード,")
        sql.AppendLine("  M_科目借方.科目名 AS 借方科目名,")
        sql.AppendLine("  M_科目貸方.科目コード AS 貸方科目コード,")
        sql.AppendLine("  M_科目貸方.科目名 AS 貸方科目名")
        sql.AppendLine("FROM")
        sql.AppendLine("  ((M_月次一括未払 LEFT JOIN M_月次一括未払入力明細 ON M_月次一括未払.未払No = M_月次一括未払入力明細.未払No)")
        sql.AppendLine("  LEFT JOIN M_科目 AS M_科目借方 ON M_月次一括未払入力明細.借方固定コード = M_科目借方.固定コード)")
        sql.AppendLine("  LEFT JOIN M_科目 AS M_科目貸方 ON M_月次一括未払入力明細.貸方固定コード = M_科目貸方.固定コード")
        sql.AppendLine("WHERE")
        sql.AppendLine("  (M_月次一括未払.登録区別 IS NULL OR M_月次一括未払.登録区別 = 0)")
        sql.AppendLine("  AND M_科目借方.事業区分 = " & MibaraiKeiriKubun.ToString)
        sql.AppendLine("  AND M_科目貸方.事業区分 = " & MibaraiKeiriKubun.ToString)
        ' Sorted by the detail's debit account code and then kubun; XLSPrintMibaraiList prints the
        ' account code and name only when 借方科目コード changes between consecutive rows.
        sql.AppendLine("ORDER BY")
        sql.AppendLine("  M_月次一括未払入力明細.借方科目コード,")
        sql.AppendLine("  M_月次一括未払入力明細.事業区分")
        RS_TargetMibarai = New Recordset
        RS_TargetMibarai.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        Try

            If RS_TargetMibarai.EOF = False Then
                RS_TargetMibarai.MoveLast()
                RS_TargetMibarai.MoveFirst()

                XLSPrintMibaraiList(RS_TargetMibarai, enumPrintListType.Kamoku, RS_TargetMibarai.Fields("摘要").Value)
            Else
                ' Unlike the evidence print, the list prints clear the status label and hide the
                ' progress bar before reporting an empty result.
                LblNowCalcu.Text = ""
                ProgressBar1.Visible = False
                MessageBox.Show(FormThis, "月次一括未払は見つかりませんでした。", FormThis.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        Finally
            RS_TargetMibarai.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same as the parameterless KamokuPrint but limited to one debit fixed code.
    ''' </summary>
    Public Sub KamokuPrint(ByVal koteiCode As Long)
        Dim RS_TargetMibarai As Recordset

        Dim sql As New StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  M_月次一括未払.*,")
        sql.AppendLine("  M_月次一括未払入力明細.借方固定コード,")
        sql.AppendLine("  M_月次一括未払入力明細.貸方固定コード,")
        sql.AppendLine("  M_月次一括未払入力明細.事業区分,")
        sql.AppendLine("  M_月次一括未払入力明細.事業区分印刷タイトル,")
        sql.AppendLine("  M_月次一括未払入力明細.貸方金額 AS 金額,")
        sql.AppendLine("  M_月次一括未払入力明細.摘要 AS 明細摘要,")
        sql.AppendLine("  M_科目借方.科目コード AS 借方科目コード,")
        sql.AppendLine("  M_科目借方.科目名 AS 借方科目名,")
        sql.AppendLine("  M_科目貸方.科目コード AS 貸方科目コード,")
        sql.AppendLine("  M_科目貸方.科目名 AS 貸方科目名")
        sql.AppendLine("FROM")
        sql.AppendLine("  ((M_月次一括未払 LEFT JOIN M_月次一括未払入力明細 ON M_月次一括未払.未払No = M_月次一括未払入力明細.未払No)")
        sql.AppendLine("  LEFT JOIN M_科目 AS M_科目借方 ON M_月次一括未払入力明細.借方固定コード = M_科目借方.固定コード)")
        sql.AppendLine("  LEFT JOIN M_科目 AS M_科目貸方 ON M_月次一括未払入力明細.貸方固定コード = M_科目貸方.固定コード")
        sql.AppendLine("WHERE")
        sql.AppendLine("  (M_月次一括未払.登録区別 IS NULL OR M_月次一括未払.登録区別 = 0)")
        sql.AppendLine("  AND M_科目借方.事業区分 = " & MibaraiKeiriKubun.ToString)
        sql.AppendLine("  AND M_科目貸方.事業区分 = " & MibaraiKeiriKubun.ToString)
        ' Filters on the debit account, whereas the GyoshaPrint overload filters on the credit
        ' account.
        sql.AppendLine("  AND M_月次一括未払入力明細.借方固定コード = " & koteiCode.ToString)
        sql.AppendLine("ORDER BY")
        sql.AppendLine("  M_月次一括未払入力明細.借方科目コード,")
        sql.AppendLine("  M_月次一括未払入力明細.事業区分")
        RS_TargetMibarai = New Recordset
        RS_TargetMibarai.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        Try

            If RS_TargetMibarai.EOF = False Then
                RS_TargetMibarai.MoveLast()
                RS_TargetMibarai.MoveFirst()

                XLSPrintMibaraiList(RS_TargetMibarai, enumPrintListType.Kamoku, RS_TargetMibarai.Fields("摘要").Value)
            Else
                LblNowCalcu.Text = ""
                ProgressBar1.Visible = False
                MessageBox.Show(FormThis, "月次一括未払は見つかりませんでした。", FormThis.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        Finally
            RS_TargetMibarai.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Chooses grouping, sheet name, document title and page title in XLSPrintMibaraiList and
    ''' NextPageMibaraiList.
    ''' </summary>
    Public Enum enumPrintListType
        Gyosya
        Kamoku
    End Enum

    ''' <summary>
    ''' Vendor-ordered list: same joins and filters as KamokuPrint, sorted by credit account code,
    ''' kubun and debit account code so that each vendor's rows are contiguous for the grouping and
    ''' subtotals in XLSPrintMibaraiList.
    ''' </summary>
    Public Sub GyoshaPrint()
        Dim RS_TargetMibarai As Recordset

        Dim sql As New StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  M_月次一括未払.*,")
        sql.AppendLine("  M_月次一括未払入力明細.借方固定コード,")
        sql.AppendLine("  M_月次一括未払入力明細.貸方固定コード,")
        sql.AppendLine("  M_月次一括未払入力明細.事業区分,")
        sql.AppendLine("  M_月次一括未払入力明細.事業区分印刷タイトル,")
        sql.AppendLine("  M_月次一括未払入力明細.貸方金額 AS 金額,")
        sql.AppendLine("  M_月次一括未払入力明細.摘要 AS 明細摘要,")
        sql.AppendLine("  M_科目借方.科目コード AS 借方科目コード,")
        sql.AppendLine("  M_科目借方.科目名 AS 借方科目名,")
        sql.AppendLine("  M_科目貸方.科目コード AS 貸方科目コード,")
        sql.AppendLine("  M_科目貸方.科目名 AS 貸方科目名")
        sql.AppendLine("FROM")
        sql.AppendLine("  ((M_月次一括未払 LEFT JOIN M_月次一括未払入力明細 ON M_月次一括未払.未払No = M_月次一括未払入力明細.未払No)")
        sql.AppendLine("  LEFT JOIN M_科目 AS M_科目借方 ON M_月次一括未払入力明細.借方固定コード = M_科目借方.固定コード)")
        sql.AppendLine("  LEFT JOIN M_科目 AS M_科目貸方 ON M_月次一括未払入力明細.貸方固定コード = M_科目貸方.固定コード")
        sql.AppendLine("WHERE")
        sql.AppendLine("  (M_月次一括未払.登録区別 IS NULL OR M_月次一括未払.登録区別 = 0)")
        sql.AppendLine("  AND M_科目借方.事業区分 = " & MibaraiKeiriKubun.ToString)
        sql.AppendLine("  AND M_科目貸方.事業区分 = " & MibaraiKeiriKubun.ToString)
        sql.AppendLine("ORDER BY")
        sql.AppendLine("  M_月次一括未払入力明細.貸方科目コード,")
        sql.AppendLine("  M_月次一括未払入力明細.事業区分,")
        sql.AppendLine("  M_科目借方.科目コード")

        RS_TargetMibarai = New Recordset
        RS_TargetMibarai.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        Try
            If RS_TargetMibarai.EOF = False Then
                RS_TargetMibarai.MoveLast()
                RS_TargetMibarai.MoveFirst()

                XLSPrintMibaraiList(RS_TargetMibarai, enumPrintListType.Gyosya, RS_TargetMibarai.Fields("摘要").Value)
            Else
                LblNowCalcu.Text = ""
                ProgressBar1.Visible = False
                MessageBox.Show(FormThis, "月次一括未払は見つかりませんでした。", FormThis.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        Finally
            RS_TargetMibarai.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Same as the parameterless GyoshaPrint but limited to one credit (vendor) fixed code.
    ''' </summary>
    Public Sub GyoshaPrint(ByVal koteiCode As Long)
        Dim RS_TargetMibarai As Recordset

        Dim sql As New StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  M_月次一括未払.*,")
        sql.AppendLine("  M_月次一括未払入力明細.借方固定コード,")
        sql.AppendLine("  M_月次一括未払入力明細.貸方固定コード,")
        sql.AppendLine("  M_月次一括未払入力明細.事業区分,")
        sql.AppendLine("  M_月次一括未払入力明細.事業区分印刷タイトル,")
        sql.AppendLine("  M_月次一括未払入力明細.貸方金額 AS 金額,")
        sql.AppendLine("  M_月次一括未払入力明細.摘要 AS 明細摘要,")
        sql.AppendLine("  M_科目借方.科目コード AS 借方科目コード,")
        sql.AppendLine("  M_科目借方.科目名 AS 借方科目名,")
        sql.AppendLine("  M_科目貸方.科目コード AS 貸方科目コード,")
        sql.AppendLine("  M_科目貸方.科目名 AS 貸方科目名")
        sql.AppendLine("FROM")
        sql.AppendLine("  ((M_月次一括未払 LEFT JOIN M_月次一括未払入力明細 ON M_月次一括未払.未払No = M_月次一括未払入力明細.未払No)")
        sql.AppendLine("  LEFT JOIN M_科目 AS M_科目借方 ON M_月次一括未払入力明細.借方固定コード = M_科目借方.固定コード)")
        sql.AppendLine("  LEFT JOIN M_科目 AS M_科目貸方 ON M_月次一括未払入力明細.貸方固定コード = M_科目貸方.固定コード")
        sql.AppendLine("WHERE")
        sql.AppendLine("  (M_月次一括未払.登録区別 IS NULL OR M_月次一括未払.登録区別 = 0)")
        sql.AppendLine("  AND M_科目借方.事業区分 = " & MibaraiKeiriKubun.ToString)
        sql.AppendLine("  AND M_科目貸方.事業区分 = " & MibaraiKeiriKubun.ToString)
        sql.AppendLine("  AND M_月次一括未払入力明細.貸方固定コード = " & koteiCode.ToString)
        sql.AppendLine("ORDER BY")
        sql.AppendLine("  M_月次一括未払入力明細.貸方科目コード,")
        sql.AppendLine("  M_月次一括未払入力明細.事業区分,")
        sql.AppendLine("  M_科目借方.科目コード")

        RS_TargetMibarai = New Recordset
        RS_TargetMibarai.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        Try
            If RS_TargetMibarai.EOF = False Then
                RS_TargetMibarai.MoveLast()
                RS_TargetMibarai.MoveFirst()

                XLSPrintMibaraiList(RS_TargetMibarai, enumPrintListType.Gyosya, RS_TargetMibarai.Fields("摘要").Value)
            Else
                LblNowCalcu.Text = ""
                ProgressBar1.Visible = False
                MessageBox.Show(FormThis, "月次一括未払は見つかりませんでした。", FormThis.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        Finally
            RS_TargetMibarai.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Prints RS as one continuous list on the .xlsx template, with 36 lines per page (offsets 0 to
    ''' 70 in steps of 2). In Gyosya mode the vendor code and name appear once per vendor group, and
    ''' 未払合計 is written on the group's last line. In Kamoku mode the account appears once per group,
    ''' the vendor appears on every line, and only the running sum is kept.
    ''' </summary>
    Private Sub XLSPrintMibaraiList(ByRef RS As Recordset, ByVal printType As enumPrintListType, ByVal titleCmt As String)
        Dim Page As Integer = 1
        Dim PrtLine As Integer = 0
        Dim BeforeCode As Integer = -1
        Dim UnchinGokei As Long = 0
        Dim NextPage As Boolean = False          '改ページ

        LblNowCalcu.Text = " 未払情報 印刷中．．．"
        Application.DoEvents()
        Cursor.Current = Cursors.WaitCursor
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = RS.RecordCount
        ProgressBar1.Value = 0


        '帳票ファイルオープン
        'xlsxの指定の場合はこちらを使います.末尾に'x'をつけてください.
        Dim xls As New XlsxReport
        ' Uses the .xlsx template through a local XlsxReport rather than the class's XlsReport, so
        ' the page routine must receive it as a parameter.
        xls.FileName = My.Application.Info.DirectoryPath + "\\P_XLT\月次一括未払.xlsx"

        'プレビュー画面の設定()
        _viewerControl = New frmPreview
        _viewerControl.WindowState = FormWindowState.Maximized
        _viewerControl.ViewerControl1.Clear()
        If printType = enumPrintListType.Gyosya Then
            _viewerControl.DocumentTitle = "月次一括未払（業者順）"
        Else
            _viewerControl.DocumentTitle = "月次一括未払（科目順）"
        End If

        '印刷開始
        xls.Report.Start()
        xls.Report.File()

        ''頁開始()
        If NextPageMibaraiList(xls, Page, printType, titleCmt) <> ErrorNo.NoError Then
            MessageBox.Show(Me, xls.ErrorMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Do Until RS.EOF
            Try
                ' Checked before writing, so after the line at offset 70 PrtLine is 72 and the
                ' next row opens a new page.
                If 71 < PrtLine Then
                    Page += 1
                    PrtLine = 0
                    xls.Page.Next(True)
                    If NextPageMibaraiList(xls, Page, printType, titleCmt) <> ErrorNo.NoError Then
                        MessageBox.Show(Me, xls.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    Else
                        ' NextPage records whether the row opening the new page starts a different
                        ' credit account; this is compared in both modes.
                        If BeforeCode <> RS.Fields("貸方科目コード").Value Then
                            NextPage = True
                        Else
                            NextPage = False
                        End If
                    End If
                    ' Cleared so that the first line of every page repeats the group's code and
                    ' name.
                    BeforeCode = -1
                End If
                ' Gyosya mode: vendor columns are printed only at a group start, while kubun,
                ' account, amount and memo go on every line.
                If printType = enumPrintListType.Gyosya Then
                    If BeforeCode <> RS.Fields("貸方科目コード").Value Then
                        BeforeCode = RS.Fields("貸方科目コード").Value
                        xls.Cell("**業者コード", , PrtLine).Value = BeforeCode
                        Dim GyosyaName As String = RS.Fields("貸方科目名").Value
                        If RS.Fields("貸方固定コード").Value <> ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_SONOTA_JIGYOU Then
                            If GyosyaName.IndexOf("未払い") >= 0 Then
                                GyosyaName = GyosyaName.Replace("未払い", "").Trim
                            Else
                                If GyosyaName.IndexOf("未払") >= 0 Then
                                    GyosyaName = GyosyaName.Replace("未払", "").Trim
                                End If
                            End If
                        End If
                        xls.Cell("**業者名", , PrtLine).Value = GyosyaName
                        ' The running sum restarts at each group start, except at the top of a
                        ' page whose group continues from the previous page; a vendor with 40
                        ' lines therefore shows one total covering both pages.
                        If (PrtLine = 0) And NextPage = True Then
                            UnchinGokei = 0
                        Else
                            If PrtLine > 0 Then
                                UnchinGokei = 0
                            End If
                        End If
                    Else
                        xls.Cell("**業者コード", , PrtLine).Value = ""
                        xls.Cell("**業者名", , PrtLine).Value = ""
                    End If
                    xls.Cell("**経理区分コード", , PrtLine).Value = RS.Fields("事業区分").Value
                    xls.Cell("**経理区分名", , PrtLine).Value = RS.Fields("事業区分印刷タイトル").Value
                    xls.Cell("**科目コード", , PrtLine).Value = RS.Fields("借方科目コード").Value
                    xls.Cell("**科目名", , PrtLine).Value = RS.Fields("借方科目名").Value
                    xls.Cell("**未払金額", , PrtLine).Attr.Format = "#,##0"
                    xls.Cell("**未払金額", , PrtLine).Value = RS.Fields("金額").Value
                    xls.Cell("**備考", , PrtLine).Value = RS.Fields("明細摘要").Value.ToString
                    UnchinGokei += RS.Fields("金額").Value
                Else
                    ' Kamoku mode mirrors the vendor branch but groups on 借方科目コード.
                    If BeforeCode <> RS.Fields("借方科目コード").Value Then
                        BeforeCode = RS.Fields("借方科目コード").Value
                        xls.Cell("**科目コード", , PrtLine).Value = BeforeCode
                        xls.Cell("**科目名", , PrtLine).Value = RS.Fields("借方科目名").Value
                        If (PrtLine = 0) And NextPage = True Then
                            UnchinGokei = 0
                        Else
                            If PrtLine > 0 Then
                                UnchinGokei = 0
                            End If
                        End If
                    Else
                        xls.Cell("**科目コード", , PrtLine).Value = ""
                        xls.Cell("**科目名", , PrtLine).Value = ""
                    End If
                    xls.Cell("**経理区分コード", , PrtLine).Value = RS.Fields("事業区分").Value
                    xls.Cell("**経理区分名", , PrtLine).Value = RS.Fields("事業区分印刷タイトル").Value
                    xls.Cell("**業者コード", , PrtLine).Value = RS.Fields("貸方科目コード").Value
                    Dim GyosyaName As String = RS.Fields("貸方科目名").Value
                    If RS.Fields("貸方固定コード").Value <> ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_SONOTA_JIGYOU Then
                        If GyosyaName.IndexOf("未払い") >= 0 Then
                            GyosyaName = GyosyaName.Replace("未払い", "").Trim
                        Else
                            If GyosyaName.IndexOf("未払") >= 0 Then
                                GyosyaName = GyosyaName.Replace("未払", "").Trim
                            End If
                        End If
                    End If
                    xls.Cell("**業者名", , PrtLine).Value = GyosyaName
                    xls.Cell("**未払金額", , PrtLine).Attr.Format = "#,##0"
                    xls.Cell("**未払金額", , PrtLine).Value = RS.Fields("金額").Value
                    xls.Cell("**備考", , PrtLine).Value = RS.Fields("明細摘要").Value.ToString
                    UnchinGokei += RS.Fields("金額").Value
                End If

                ' This is the real advance; the following look-ahead reads the new current row to
                ' decide whether the group just ended.
                RS.MoveNext()

                ' The subtotal goes on the last line of a vendor group, detected by end of data or
                ' a change of 貸方科目コード.
                If printType = enumPrintListType.Gyosya Then
                    If RS.EOF Then
                        ''合計金額計算()
                        xls.Cell("**未払合計", , PrtLine).Attr.Format = "#,##0"
                        xls.Cell("**未払合計", , PrtLine).Value = UnchinGokei
                    Else
                        If BeforeCode <> RS.Fields("貸方科目コード").Value Then
                            ''合計金額計算()
                            xls.Cell("**未払合計", , PrtLine).Attr.Format = "#,##0"
                            xls.Cell("**未払合計", , PrtLine).Value = UnchinGokei
                        End If
                    End If
                End If

                PrtLine += 2
            Catch ex As Exception
                ' Any failure while writing ends the page and the report, shows the message and
                ' returns, so no preview appears.
                Console.Write(ex.Message)
                xls.Page.End()
                xls.Report.End()
                MessageBox.Show(FormThis, ex.Message, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End Try
            ' The guard keeps the value within Maximum when more steps occur than RecordCount
            ' reported.
            If ProgressBar1.Value < ProgressBar1.Maximum Then
                SetProgressBarValue(ProgressBar1, ProgressBar1.Value + 1)
            End If
        Loop

        ProgressBar1.Value = ProgressBar1.Maximum

        ' Closes the last page and the report before handing the document to the preview.
        xls.Page.End()

        xls.Report.End()                           '印刷終了
        _viewerControl.TotalPage = xls.Page.TotalCount
        _viewerControl.ViewerControl1.Document = xls.Document  '帳票データとプレビュー画面を結合
        _viewerControl.ShowDialog(FormThis)
    End Sub

    Public Function NextPageMibaraiList(ByVal Page As Integer, ByVal printType As enumPrintListType, ByVal titleCmt As String) As ErrorNo
        Dim pagetitle As String = ""
        Dim KeiriKubunName As String

        KeiriKubunName = GetKeiriName(MibaraiKeiriKubun)

        If printType = enumPrintListType.Gyosya Then
            XlsReport.Page.Start("一括未払入力（業者）", "1")
            XlsReport.Cell("**タイトル").Value = titleCmt & "月分　月次一括未払（業者）"
        Else
            XlsReport.Page.Start("一括未払入力（科目）", "1")
            XlsReport.Cell("**タイトル").Value = titleCmt & "月分　月次一括未払（科目）"
        End If
        XlsReport.Cell("**経理区分").Value = KeiriKubunName
        XlsReport.Cell("**処理年月").Value = DateTime.Now.ToString("yyyy.MM.dd")
        ' The page number is right-aligned in three characters with spaces, so page 7 gives "No.
        ' 7".
        XlsReport.Cell("**No").Value = "No." & String.Format("{0}", Page.ToString.PadLeft(3, Chr(32)))

        Return XlsReport.ErrorNo
    End Function

    ''' <summary>
    ''' The XlsReport parameter shadows the class field, so every call here acts on the XlsxReport
    ''' passed in by XLSPrintMibaraiList.
    ''' </summary>
    Public Function NextPageMibaraiList(ByVal XlsReport As XlsxReport, ByVal Page As Integer, ByVal printType As enumPrintListType, ByVal titleCmt As String) As ErrorNo
        Dim pagetitle As String = ""
        Dim KeiriKubunName As String

        KeiriKubunName = GetKeiriName(MibaraiKeiriKubun)

        If printType = enumPrintListType.Gyosya Then
            ' Only page 1 calls Page.Start; for later pages the caller has already called
            ' Page.Next(True), and only the template block of rows 1 to 76 is repeated before the
            ' header cells are refilled.
            If Page = 1 Then
                XlsReport.Page.Start("一括未払入力（業者）", "1")
                XlsReport.Page.Repeat(1, 76)
            Else
                XlsReport.Page.Repeat(1, 76)
            End If
            XlsReport.Cell("**タイトル").Value = titleCmt & "月分　月次一括未払（業者）"
        Else
            If Page = 1 Then
                XlsReport.Page.Start("一括未払入力（科目）", "1")
                XlsReport.Page.Repeat(1, 76)
            Else
                XlsReport.Page.Repeat(1, 76)
            End If
            XlsReport.Cell("**タイトル").Value = titleCmt & "月分　月次一括未払（科目）"
        End If
        XlsReport.Cell("**経理区分").Value = KeiriKubunName
        XlsReport.Cell("**処理年月").Value = DateTime.Now.ToString("yyyy.MM.dd")
        XlsReport.Cell("**No").Value = "No." & String.Format("{0}", Page.ToString.PadLeft(3, Chr(32)))

        Return XlsReport.ErrorNo
    End Function

End Class
