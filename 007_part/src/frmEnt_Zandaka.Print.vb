' Prints the balance registration report and reloads the balance grid. comPrint_Click chooses a
' BS, CF or PL account list from the option buttons. GetZandaka then attaches each account's
' amounts from M_科目金額, and XlsPrint writes one row per account into the 残高登録.XLT template through
' the shared ModuleXlsReport.XlsReport object. XlsPrint calls NextPage to start and fill each page
' header, and calls KingakuZero to drop all-zero rows. The report ends in a modal preview.
' btnAutoSum_Click reopens DB and the two shared RS_Pub recordsets before calling the matching
' DispType routine; the remaining functions map codes to small group numbers.
Option Strict Off
Option Explicit On
Imports System.Collections.Generic
Imports System.Linq
Imports VB = Microsoft.VisualBasic
Imports ADODB

Partial Friend Class frmEnt_Zandaka
  Inherits System.Windows.Forms.Form

  '科目数の最大数
  'データベースレコードセット
  '親科目情報の取得
  '再計算フラグ

#Region "Windows フォーム デザイナで生成されたコード "
#End Region

  ''' <summary>
  ''' Scans column 6 of gridZandaka from the top and returns the index of the first row whose value
  ''' equals KoteiCode, or -1 when none does.
  ''' </summary>
  Private Function GetTargetRow(ByRef KoteiCode As Integer) As Integer
        Dim RetValue As Integer
        Dim GridCode As Integer
        Dim i As Integer
        Dim TargetRow As Integer

        RetValue = -1
        GridCode = 0
        TargetRow = 0

        For i = TargetRow To gridZandaka.Rows.Count - 1

            ' A DBNull cell counts as 0, so searching for KoteiCode 0 matches the first row whose
            ' column 6 is empty.
            GridCode = IIf(IsDBNull(gridZandaka.Item(6, i).Value) = True, 0, gridZandaka.Item(6, i).Value)
            If GridCode = KoteiCode Then
                RetValue = i
                Exit For
            End If

        Next i
        GetTargetRow = RetValue

    End Function
    ''' <summary>
    ''' 科目の残高を取得します。
    ''' </summary>
    Private Sub GetZandaka(ByVal _kamokuType As ClassKamoku.KamokuType, ByRef Kamoku As ArrayList, ByRef kingakuList As IList(Of stKingaku))
        ' Fills the Kingaku list of each account in Kamoku from one query over M_科目金額 for the
        ' current BusinessType. Each matched account gets one stKingaku added, and XlsPrint and
        ' KingakuZero read only its first element.
        Dim strSQL As Text.StringBuilder
        Dim work As Recordset
        Dim TotalCnt As Long
        Dim FieldName As String
        Dim stuKamoku As ClassKamoku.stKamoku

        strSQL = New Text.StringBuilder
        work = New Recordset
        TotalCnt = 0

        ' The opening balance comes from 期首残高 for BS accounts only; CF, PL and any other type read
        ' 前年度残高 into KisyuKingaku.
        If _kamokuType = ClassKamoku.KamokuType.KamokuBS Then
            FieldName = "期首残高"
        ElseIf _kamokuType = ClassKamoku.KamokuType.KamokuCF Then
            FieldName = "前年度残高"
        Else
            FieldName = "前年度残高"
        End If

        strSQL.AppendLine("SELECT")
        strSQL.AppendLine("  *")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine("  M_科目金額")
        strSQL.AppendLine("WHERE")
        strSQL.AppendLine("  事業区分 = " & BusinessType.ToString())
        strSQL.AppendLine("ORDER BY")
        strSQL.AppendLine("  固定コード")

        ' The cursor is client-side so that Filter can be reapplied to the same recordset once per
        ' account, and so that the ADO Optimize property can index 固定コード to speed those filters.
        work.CursorLocation = CursorLocationEnum.adUseClient
        work.Open(strSQL.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

        work.Fields("固定コード").Properties("Optimize").Value = True
        Try
            For cnt As Integer = 0 To Kamoku.Count - 1

                stuKamoku = Kamoku(cnt)
                ' Accounts with a KoteiCode of zero or below get no Kingaku entry, and XlsPrint
                ' then leaves their amount cells blank.
                If stuKamoku.KoteiCode > 0 Then
                    work.Filter = "固定コード = " & stuKamoku.KoteiCode.ToString()
                    ' If no row matches the filter, the account also gets no entry and prints
                    ' blank amounts.
                    If (work.EOF = False) Then
                        Dim kingaku As stKingaku
                        ' Every DBNull column is read as 0 before CDec, so a missing amount prints
                        ' as 0 rather than failing.
                        kingaku.KisyuKingaku = CDec(IIf(IsDBNull(work.Fields(FieldName).Value), 0, work.Fields(FieldName).Value))
                        kingaku.ZandakaKingaku = CDec(IIf(IsDBNull(work.Fields("残高").Value), 0, work.Fields("残高").Value))
                        kingaku.Kingaku_L = CDec(IIf(IsDBNull(work.Fields("借方累計").Value), 0, work.Fields("借方累計").Value))
                        kingaku.Kingaku_R = CDec(IIf(IsDBNull(work.Fields("貸方累計").Value), 0, work.Fields("貸方累計").Value))
                        kingaku.Tax99 = CDec(IIf(IsDBNull(work.Fields("前年度内部取引_99").Value), 0, work.Fields("前年度内部取引_99").Value))
                        kingaku.Tax98 = CDec(IIf(IsDBNull(work.Fields("前年度内部取引_98").Value), 0, work.Fields("前年度内部取引_98").Value))
                        kingaku.Tax97 = CDec(IIf(IsDBNull(work.Fields("前年度内部取引_97").Value), 0, work.Fields("前年度内部取引_97").Value))
                        kingaku.Tax91 = CDec(IIf(IsDBNull(work.Fields("前年度内部取引_91").Value), 0, work.Fields("前年度内部取引_91").Value))
                        stuKamoku.Kingaku.Add(kingaku)
                        TotalCnt += 1
                    End If
                End If
            Next cnt
        Finally
            ' The recordset is closed in Finally, so it is also released when a field read throws
            ' partway through the list.
            work.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Writes PrintList into the template one row per printed account, starts a new page whenever
    ''' the current one is full, and then shows the finished document in a maximised frmPreview
    ''' dialog.
    ''' </summary>
    Private Sub XlsPrint(ByVal kamokuType As ClassKamoku.KamokuType, ByVal PrintList As ArrayList)
        Dim LinePos As Integer
        Dim page As Integer
        Dim flag As Boolean
        Dim stuKamoku As ClassKamoku.stKamoku
        Dim stuKingaku() As stKingaku
        Dim LineCnt As Integer
        Dim OperateYear As Integer
        Dim format As String
        Dim bkColor As AdvanceSoftware.VBReport7.xlColor

        page = 1
        LineCnt = 0
        ' DoEvents lets the label and progress bar repaint before the long report build blocks the
        ' UI thread.
        lblMsg.Visible = True
        ProgressBar1.Visible = True
        Select Case kamokuType
            Case ClassKamoku.KamokuType.KamokuBS
                lblMsg.Text = " 残高登録（貸借対照） 印刷中．．．"
            Case ClassKamoku.KamokuType.KamokuCF
                lblMsg.Text = " 残高登録（資金収支） 印刷中．．．"
            Case ClassKamoku.KamokuType.KamokuPL
                lblMsg.Text = " 残高登録（事業活動） 印刷中．．．"
        End Select
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor


        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = PrintList.Count
        ProgressBar1.Value = 0

        'XLReportの初期設定
        ModuleXlsReport.XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport
        ModuleXlsReport.XlsReport.FileName = My.Application.Info.DirectoryPath & "\\P_XLT\残高登録.XLT"

        _viewerControl = New PPLib.frmPreview()
        _viewerControl.WindowState = System.Windows.Forms.FormWindowState.Maximized

        _viewerControl.ViewerControl1.Clear()

        'タイトル月が決算末月より小さい場合
        If OperateMonth < Month(FirstDay) Then
            OperateYear = ModuleZaimu.OperateYear - 1
        Else
            OperateYear = ModuleZaimu.OperateYear
        End If

        Select Case kamokuType
            Case ClassKamoku.KamokuType.KamokuBS
                _viewerControl.DocumentTitle = SeirekiToWarekiYear(OperateYear.ToString() & "/1/1") & " 残高登録（貸借対照）"
            Case ClassKamoku.KamokuType.KamokuCF
                _viewerControl.DocumentTitle = SeirekiToWarekiYear(OperateYear.ToString() & "/1/1") & " 残高登録（資金収支）"
            Case ClassKamoku.KamokuType.KamokuPL
                _viewerControl.DocumentTitle = SeirekiToWarekiYear(OperateYear.ToString() & "/1/1") & " 残高登録（事業活動）"
        End Select

        ' The report must be started and its file opened before the first Page.Start in NextPage.
        XlsReport.Report.Start()
        XlsReport.Report.File()

        ' NextPage returns an ErrorNo, and any nonzero value converts to True here and is shown as
        ' an error.
        If NextPage(kamokuType, page) Then
            MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        For i As Integer = 0 To PrintList.Count - 1
            stuKamoku = PrintList(i)
            ' A typed array is needed because KingakuZero takes stKingaku().
            stuKingaku = stuKamoku.Kingaku.ToArray(GetType(stKingaku))
            flag = True

            ' 残高ありだけを印刷するとき(科目残高)
            If chkZeroPrint.Checked = True Then
                '貸借対照表の場合
                If optKamokuBS.Checked = True Then
                    If (KingakuZero(stuKingaku) And stuKamoku.PrintFlag = False) = True Then
                        flag = False
                    End If
                End If

                If optKamokuCF.Checked = True AndAlso _
                    (IIf((IsDBNull(stuKamoku.KamokuCode)), 0, stuKamoku.KamokuCode) >= 0 And _
                    stuKamoku.PrintFlag = False) AndAlso KingakuZero(stuKingaku) = True Then

                    '事業区分時は事業区分間内部取引は印字しない
                    flag = False

                End If

                If optKamokuPL.Checked = True AndAlso _
                    (IIf((IsDBNull(stuKamoku.KamokuCode)), 0, stuKamoku.KamokuCode) >= 0 And _
                    stuKamoku.PrintFlag = False) AndAlso KingakuZero(stuKingaku) = True Then

                    '事業区分間内部取引は印字しない
                    flag = False

                End If
            End If

            If flag = True Then

                ' The first page holds 48 rows and later pages hold 50, matching the two template
                ' sheets that NextPage picks.
                If page = 1 Then
                    LinePos = 48
                Else
                    LinePos = 50
                End If

                If LineCnt > LinePos - 1 Then

                    page += 1
                    LineCnt = 0
                    XlsReport.Page.End()

                    If NextPage(kamokuType, page) Then
                        MessageBox.Show(Me, ModuleXlsReport.XlsReport.ErrorMessage, _
                                        System.Windows.Forms.Application.ProductName, _
                                        MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If

                End If

                ' Codes of zero or below print as an empty cell.
                If (stuKamoku.KamokuCode > 0) Then
                    XlsReport.Cell("**科目コード", 0, LineCnt).Value = stuKamoku.KamokuCode
                Else
                    XlsReport.Cell("**科目コード", 0, LineCnt).Value = ""
                End If

                XlsReport.Cell("**科目名", 0, LineCnt).Value = ClassKamoku.SpaceKamokuName(stuKamoku.Syubetu, stuKamoku.PrintKamokuName)
                If stuKamoku.Kingaku.Count > 0 Then

                    ' Parent records show their amounts in parentheses, and other rows are padded
                    ' with a space on each side so the digits line up. For example, a width of 10
                    ' turns 1234567 into "( 1,234,567)" or "  1,234,567 ".
                    If stuKamoku.ParentRecord Then
                        format = "({0," & MAX_NUMBER.ToString() & ":#,##0})"
                    Else
                        format = " {0," & MAX_NUMBER.ToString() & ":#,##0} "
                    End If

                    XlsReport.Cell("**残高", 0, LineCnt).Value = String.Format(format, stuKamoku.Kingaku(0).KisyuKingaku)
                    XlsReport.Cell("**サービス区分間内部取引", 0, LineCnt).Value = String.Format(format, stuKamoku.Kingaku(0).Tax99)
                    XlsReport.Cell("**拠点区分間内部取引", 0, LineCnt).Value = String.Format(format, stuKamoku.Kingaku(0).Tax98)
                    XlsReport.Cell("**事業区分間内部取引", 0, LineCnt).Value = String.Format(format, stuKamoku.Kingaku(0).Tax97)
                Else
                    XlsReport.Cell("**残高", 0, LineCnt).Value = ""
                    XlsReport.Cell("**サービス区分間内部取引", 0, LineCnt).Value = ""
                    XlsReport.Cell("**拠点区分間内部取引", 0, LineCnt).Value = ""
                    XlsReport.Cell("**事業区分間内部取引", 0, LineCnt).Value = ""
                End If

                ' A nonzero Votes shades the whole row, with one colour for 99 and another for
                ' every other nonzero value.
                If stuKamoku.Votes <> 0 Then
                    If stuKamoku.Votes = 99 Then
                        bkColor = 1879048214
                        XlsReport.Cell("**科目名", 0, LineCnt).Attr.BackColor = bkColor
                        XlsReport.Cell("**前月残高", 0, LineCnt).Attr.BackColor = bkColor
                        XlsReport.Cell("**残高", 0, LineCnt).Attr.BackColor = bkColor
                        XlsReport.Cell("**サービス区分間内部取引", 0, LineCnt).Attr.BackColor = bkColor
                        XlsReport.Cell("**拠点区分間内部取引", 0, LineCnt).Attr.BackColor = bkColor
                        XlsReport.Cell("**事業区分間内部取引", 0, LineCnt).Attr.BackColor = bkColor
                    Else
                        bkColor = 1879048233
                        XlsReport.Cell("**科目名", 0, LineCnt).Attr.BackColor = bkColor
                        XlsReport.Cell("**前月残高", 0, LineCnt).Attr.BackColor = bkColor
                        XlsReport.Cell("**残高", 0, LineCnt).Attr.BackColor = bkColor
                        XlsReport.Cell("**サービス区分間内部取引", 0, LineCnt).Attr.BackColor = bkColor
                        XlsReport.Cell("**拠点区分間内部取引", 0, LineCnt).Attr.BackColor = bkColor
                        XlsReport.Cell("**事業区分間内部取引", 0, LineCnt).Attr.BackColor = bkColor
                    End If
                End If

                ' Draws a bottom border across columns B to AL of the row just written. Data
                ' starts at sheet row 8 on page 1 and at row 6 afterwards, so LineCnt 0 on page 1
                ' targets B8:AL8. The last line of each page (47 or 49) gets no border.
                If (page = 1) Then
                    If (LineCnt < 47) Then
                        XlsReport.Cell("B" & (LineCnt + 8) & ":AL" & (LineCnt + 8)).Attr.LineBottom(117440512, 1879048192)
                    End If
                Else
                    If (LineCnt < 49) Then
                        XlsReport.Cell("B" & (LineCnt + 6) & ":AL" & (LineCnt + 6)).Attr.LineBottom(117440512, 1879048192)
                    End If
                End If

                LineCnt += 1
                ProgressBar1.Value = ProgressBar1.Value + 1

            End If
        Next i

        ProgressBar1.Value = ProgressBar1.Maximum

        ' The last page and the report must both be ended before TotalCount and Document are
        ' handed to the viewer.
        XlsReport.Page.End()
        XlsReport.Report.End()

        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document

        _viewerControl.ShowDialog(Me)

        lblMsg.Visible = False
        ProgressBar1.Visible = False
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

  ''' <summary>
  ''' Returns True when the array is empty or when the first element's KisyuKingaku, Tax99, Tax98
  ''' and Tax97 are all zero. Tax91 and the running totals are not checked.
  ''' </summary>
  Private Function KingakuZero(ByVal Kingaku() As stKingaku) As Boolean

    Dim flag As Boolean = True

    If Kingaku.Length > 0 Then
      If Kingaku(0).KisyuKingaku <> 0 Or Kingaku(0).Tax99 <> 0 Or Kingaku(0).Tax98 <> 0 Or Kingaku(0).Tax97 <> 0 Then
        flag = False
      End If
    End If

    Return flag

  End Function

  ''' <summary>
  ''' Starts a page from sheet 残高登録 for page 1 or 残高登録_2 for later pages, then fills the header
  ''' cells and footer. It returns XlsReport.ErrorNo, and callers treat any nonzero value as
  ''' failure.
  ''' </summary>
  Private Function NextPage(ByVal kamokuType As ClassKamoku.KamokuType, ByVal Page As Integer) As AdvanceSoftware.VBReport7.ErrorNo
    Dim Title As String = ""
    Dim WaTitle As String = ""
    Dim OperateYear As Integer

    If Page = 1 Then
      XlsReport.Page.Start("残高登録", "1")

    Else
      XlsReport.Page.Start("残高登録_2", "1")

    End If

    'タイトル月が決算末月より小さい場合
    If OperateMonth < Month(FirstDay) Then
      OperateYear = ModuleZaimu.OperateYear - 1
    Else
      OperateYear = ModuleZaimu.OperateYear
    End If

    ' When ReportYear is 0 the title uses SeirekiToWarekiYear for January 1 of the year, widened
    ' to full-width characters. Otherwise the title is the full-width year digits followed by 年度.
    If (ReportYear = 0) Then
      WaTitle = StrConv(SeirekiToWarekiYear(OperateYear.ToString() & "/1/1"), VbStrConv.Wide)
    Else
      WaTitle = StrConv(OperateYear.ToString(), VbStrConv.Wide) & "年度"
    End If

    XlsReport.Cell("**タイトル").Value = WaTitle & "　残高登録"

    Select Case kamokuType
      Case ClassKamoku.KamokuType.KamokuBS
        Title = "（貸　借　対　照）"
      Case ClassKamoku.KamokuType.KamokuCF
        Title = "（資　金　収　支）"
      Case ClassKamoku.KamokuType.KamokuPL
        Title = "（事　業　活　動）"
    End Select
    XlsReport.Cell("**タイトル2").Value = WaTitle & "　残高登録　" & Title

    XlsReport.Cell("**科目種類").Value = Title
    XlsReport.Cell("**施設名").Value = ModuleZaimu.GetShisetuName()
    XlsReport.Cell("**経理区分名").Value = ModuleZaimu.GetKeiriName()
    XlsReport.Cell("**残高タイトル").Value = PrintTitla

    ModuleXlsReport.PrintKessaiMark(XlsReport)

    ' The centre footer holds the page number and page count ("&P / &N") and the right footer
    ' holds the print date (&D), both in ＭＳ ゴシック at size 9.
    XlsReport.Page.Attr.Footer("", "&" & Chr(34) & "ＭＳ ゴシック" & Chr(34) & "&09&P / &N", "&" & Chr(34) & "ＭＳ ゴシック" & Chr(34) & "&09&D")

    Return XlsReport.ErrorNo

  End Function

  ''' <summary>
  ''' Builds the account list for the checked option, with PL used when neither BS nor CF is
  ''' checked, and hides btnAutoSum.
  ''' </summary>
  Private Sub comPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comPrint.Click
    Dim kamoku As ClassKamokuBS
    Dim KamokuCF As ClassKamokuCF
    Dim KamokuArray As New ArrayList

    btnAutoSum.Visible = False

    Dim _kamokuType As ClassKamoku.KamokuType
    If (optKamokuBS.Checked) Then
      _kamokuType = ClassKamoku.KamokuType.KamokuBS
      kamoku = New ClassKamokuBS(ModuleZaimu.BusinessType, ClassKamoku.KamokuListMode.None)
      KamokuArray = kamoku.List

    ElseIf (optKamokuCF.Checked = True) Then
      _kamokuType = ClassKamoku.KamokuType.KamokuCF
      KamokuCF = New ClassKamokuCF(ModuleZaimu.BusinessType, ClassKamoku.KamokuListMode.None)
      KamokuArray = KamokuCF.List

    Else
      _kamokuType = ClassKamoku.KamokuType.KamokuPL
      Dim KamokuPL As New ClassKamokuPL(ModuleZaimu.BusinessType, ClassKamoku.KamokuListMode.None)
      KamokuArray = KamokuPL.List

    End If

    ' GetZandaka must run first because XlsPrint prints the Kingaku entries it adds to each
    ' account.
    GetZandaka(_kamokuType, KamokuArray, Me.KingakuList)

    XlsPrint(_kamokuType, KamokuArray)

  End Sub

  ''' <summary>
  ''' Classifies a M_科目 row by 固定コード. Codes below KAMOKU_FUSAI give 1, codes from KAMOKU_FUSAI up to
  ''' KAMOKU_JUNSISAN give 2, and codes from KAMOKU_JUNSISAN below 300000 give 3. The two special
  ''' totals, or a 集計先コード equal to KAMOKU_JIKI_KURIKOSI, also give 3, and anything else returns the
  ''' Integer default 0.
  ''' </summary>
  Private Function GetPartCode_0(ByRef RS As ADODB.Recordset) As Integer
    Dim ReturnValue As Integer

    If RS.Fields("固定コード").Value < ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI Then
      ReturnValue = 1
    ElseIf (RS.Fields("固定コード").Value >= ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI And _
    RS.Fields("固定コード").Value < ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_JUNSISAN) Then
      ReturnValue = 2
    ElseIf (RS.Fields("固定コード").Value >= ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_JUNSISAN And _
            RS.Fields("固定コード").Value < 300000) Or _
            RS.Fields("固定コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_JUNSISAN_GOKEI Or _
            RS.Fields("固定コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_JIKI_KURIKOSI Or _
            RS.Fields("集計先コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_JIKI_KURIKOSI Then
      ReturnValue = 3
    End If

    Return ReturnValue

  End Function

  ''' <summary>
  ''' 科目の種類を返す
  ''' </summary>
  Private Function GetTypeCode(ByRef TargetCode As Integer) As Integer
    ' Folds the codes in pairs: 1 or 2 gives 1, 3 or 4 gives 2, and 5 or 6 gives 3. Any other
    ' value returns 0.
    Dim RetTypeCode As Integer

    If TargetCode = 1 Or TargetCode = 2 Then
      RetTypeCode = 1
    ElseIf TargetCode = 3 Or TargetCode = 4 Then
      RetTypeCode = 2
    ElseIf TargetCode = 5 Or TargetCode = 6 Then
      RetTypeCode = 3
    End If

    Return RetTypeCode

  End Function

  Private Function GetInAndOut(ByRef TargetCode As Integer) As Integer
    Dim Inandout As Integer

    ' Even codes give 1 and odd codes give 0, so 4 gives 1 and 3 gives 0. A negative odd code such
    ' as -3 has Mod -1 and also gives 0.
    If TargetCode Mod 2 = 0 Then
      Inandout = 1
    Else
      Inandout = 0
    End If

    Return Inandout

  End Function

  ''' <summary>
  ''' Handles comReView.Click. It closes both shared recordsets if they are open, lets
  ''' frmSys_ReCalculation cancel on No, then rebuilds the data the grid is drawn from.
  ''' </summary>
  Private Sub btnAutoSum_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles comReView.Click
    Dim wDB As String

    btnAutoSum.Visible = False

    If (RS_PubGetTotalCode.State <> 0) Then
      RS_PubGetTotalCode.Close()
    End If

    If (RS_PubGetKamokuPrice.State <> 0) Then
      RS_PubGetKamokuPrice.Close()
    End If


    Dim sSQL As System.Text.StringBuilder
    Dim _type As Integer

    wDB = ModuleZaimu.mdbName
    ModuleZaimu.MotocyouHandl = False

    Using frm As New frmSys_ReCalculation()
      If frm.ShowDialog(Me) = Windows.Forms.DialogResult.No Then
        Exit Sub
      End If
      ReCalculationFlag = False
    End Using

    System.Windows.Forms.Application.DoEvents()

    ' DB is closed and reopened through the Jet OLE DB provider on mdbName before the shared
    ' recordsets are opened on it again.
    DB.Close()

    DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & wDB)

    sSQL = New System.Text.StringBuilder()
    sSQL.AppendLine("SELECT")
    sSQL.AppendLine("  固定コード,")
    sSQL.AppendLine("  集計先コード,")
    sSQL.AppendLine("  収支集計先コード,")
    sSQL.AppendLine("  事業集計先コード,")
    sSQL.AppendLine("  事業区分,")
    sSQL.AppendLine("  分類コード")
    sSQL.AppendLine("FROM")
    sSQL.AppendLine("  M_科目")
    sSQL.AppendLine("WHERE")
    sSQL.AppendLine("  事業区分 = " & ModuleZaimu.BusinessType.ToString())
    ' RS_PubGetTotalCode holds the code and total-target columns of M_科目, and RS_PubGetKamokuPrice
    ' holds all of Q_科目金額, both for the current BusinessType. They stay open, forward-only and
    ' read-only, for the DispType routines.
    RS_PubGetTotalCode.Open(sSQL.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

    sSQL = New System.Text.StringBuilder()
    sSQL.AppendLine("SELECT")
    sSQL.AppendLine("  *")
    sSQL.AppendLine("FROM")
    sSQL.AppendLine("  Q_科目金額")
    sSQL.AppendLine("WHERE")
    sSQL.AppendLine("  事業区分 = " & ModuleZaimu.BusinessType.ToString())
    RS_PubGetKamokuPrice.Open(sSQL.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

    ReCalculationFlag = False

    ' If no option is checked, _type stays at its default 0 and the BS display is used.
    If optKamokuBS.Checked = True Then
      _type = 0
    ElseIf optKamokuCF.Checked = True Then
      _type = 1
    ElseIf optKamokuPL.Checked = True Then
      _type = 2
    End If

    ' The grid captions are set before the DispType routine fills the rows.
    SetGridCaption()

    Select Case _type
      Case 0
        DispType_0()
      Case 1
        DispType_1()
      Case 2
        DispType_2()
    End Select

  End Sub

End Class
