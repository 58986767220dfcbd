''' <summary>
''' Renders an account breakdown report into a VBReport Excel template, then shows it in a preview
''' form or saves it as Excel. Account rows from KamokuJouhouArray run down the page, and the
''' KeiriInfo columns are printed in blocks of MaxCols, so each column block prints the full list of
''' account rows again. XlsPrint drives the layout and starts a page through NextPage or
''' NextPageRepeat (chosen by NewPrint) before the first row, when MaxLines rows are filled, and
''' when another column block begins. Those helpers fill the header placeholders and the column
''' titles for the block that starts at the Col index they receive. The constructor must run first,
''' since it creates the report on the template file and clears the preview.
''' </summary>
Public Class BreakDown
#Region "変数定義ー"
    Dim _viewerControl As PPLib.frmPreview
    ''' <summary>
    ''' Number of KeiriInfo columns printed side by side on one page; XlsPrint advances its column
    ''' index by this amount per block.
    ''' </summary>
    Dim _maxCols As Integer = 6
    ''' <summary>
    ''' Account rows per page; with data starting at sheet row 7, the default 50 fills rows 7 to 56.
    ''' </summary>
    Dim _maxLines As Integer = 50
    Dim _parentForm As System.Windows.Forms.Form
    Dim _pageMaxLine As Integer = 58
    Dim _naibuCols As Integer = 5   'サービス区分、拠点区分等のタイトル数

    Dim NaibuTitle() As String = New String() {"サービス区分", "拠点区分", "事業区分", "合計", "消去合計"}
    ''' <summary>
    ''' Selects the paging style in XlsPrint: True uses NextPageRepeat (VBReport Page.Repeat), False
    ''' uses NextPage, which starts a new copy of the template sheet.
    ''' </summary>
    Dim NewPrint As Boolean = True
#End Region

#Region "プロパティー"
    Public Property MaxCols() As Integer
        Get
            Return _maxCols
        End Get
        Set(ByVal Value As Integer)
            _maxCols = Value
        End Set
    End Property

    Public Property MaxLines() As Integer
        Get
            Return _maxLines
        End Get
        Set(ByVal Value As Integer)
            _maxLines = Value
        End Set
    End Property

    Public Property NaibuCols() As Integer
        Get
            Return _naibuCols
        End Get
        Set(ByVal Value As Integer)
            _naibuCols = Value
        End Set
    End Property
#End Region

    ''' <summary>
    ''' The template path is assigned before any page is started, and the preview is cleared so
    ''' pages from an earlier run do not remain in the viewer.
    ''' </summary>
    Sub New(ByVal xlsFilename As String, ByVal ParentForm As Form, ByVal viewerControl As PPLib.frmPreview)
        '   帳票変数の定義
        XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport
        XlsReport.FileName = xlsFilename
        _parentForm = ParentForm
        _viewerControl = viewerControl
        '   プレビューコントロールを初期化
        _viewerControl.ViewerControl1.Clear()
    End Sub

#Region "XlsPrint"
    ''' <summary>
    ''' Walks every column block and, inside it, every account row, writing names and amounts at
    ''' sheet row NowLines + 7 and breaking pages as it goes. It then closes the report and either
    ''' shows the preview or saves to Excel, depending on ExcelOut.
    ''' </summary>
    Sub XlsPrint()
        ' colIndex is still 0 (the Integer default) when the first header call below uses it, so
        ' page one titles the first block of columns.
        Dim jj, colIndex, j As Integer
        Dim stKamoku As stKamokuJyouhou
        Dim NowLines As Integer = 0
        Dim NextPageNO As Integer = 1
        'シート名（科目名）
        Dim StrName As String
        Dim DimName As String = ""

        Call Public_GetKamokuKoteiCodeArry(False, -1)
        ' Report.Start and Report.File open the template before any Page.Start call in the page
        ' helpers.
        XlsReport.Report.Start()
        XlsReport.Report.File()
        If NewPrint = False Then
            Call NextPage(NextPageNO, colIndex)
        Else
            Call NextPageRepeat(NextPageNO, colIndex)
        End If
        'シート数
        colIndex = 0
        ' colIndex holds the first KeiriInfo index of the current block. The loop ends once it
        ' passes the last index, which takes ceiling(column count / MaxCols) passes.
        Do While colIndex <= UBound(KeiriInfo)
            For j = 0 To KamokuJouhouArray.Count - 1 Step 1
                If NowLines > MaxLines - 1 Then
                    '50行目にきたら改ページ
                    NextPageNO = NextPageNO + 1
                    If NewPrint = False Then
                        NowLines = 0
                        XlsReport.Page.End()
                        'リテストシートコピー
                        Call NextPage(NextPageNO, colIndex)
                    Else
                        NowLines = 0
                        Call NextPageRepeat(NextPageNO, colIndex)
                    End If
                End If
                stKamoku = CType(KamokuJouhouArray.Item(j), stKamokuJyouhou)
                ' Only rows 0 to MaxLines - 2 get the gray hairline, so the last row on a page
                ' (NowLines = 49, sheet row 56) has none. The right edge of the line depends on
                ' the sheet layout and on the paging mode.
                If NowLines < MaxLines - 1 Then
                    If BaseInfo.ReportName.SheetName = "決算内訳A4縦" Then
                        If NewPrint = False Then
                            XlsReport.Cell("A" & NowLines + 7 & ":BH" & NowLines + 7).Attr.LineBottom(AdvanceSoftware.VBReport7.BorderStyle.BORDER_Hair, AdvanceSoftware.VBReport7.xlColor.xlColorGray)
                        Else
                            XlsReport.Cell("A" & NowLines + 7 & ":X" & NowLines + 7).Attr.LineBottom(AdvanceSoftware.VBReport7.BorderStyle.BORDER_Hair, AdvanceSoftware.VBReport7.xlColor.xlColorGray)
                        End If
                    ElseIf BaseInfo.ReportName.SheetName = "決算内訳A3横" Then
                        If NewPrint = False Then
                            XlsReport.Cell("A" & NowLines + 7 & ":DS" & NowLines + 7).Attr.LineBottom(AdvanceSoftware.VBReport7.BorderStyle.BORDER_Hair, AdvanceSoftware.VBReport7.xlColor.xlColorGray)
                        Else
                            XlsReport.Cell("A" & NowLines + 7 & ":AG" & NowLines + 7).Attr.LineBottom(AdvanceSoftware.VBReport7.BorderStyle.BORDER_Hair, AdvanceSoftware.VBReport7.xlColor.xlColorGray)
                        End If
                    End If
                End If
                ''   科目名をセット
                StrName = PrintKamokuName(stKamoku.Type, stKamoku.Name)
                ' The level in Type sets how far the name is indented: level 1 merges B to R, and
                ' each further level starts one column to the right, up to H for level 7. Any
                ' other value spans A to R and uses the 科目名0 placeholder. The placeholder's row
                ' offset is NowLines, so each row lands under its template cell.
                Select Case KamokuJouhouArray(j).Type
                    Case 1
                        ''   科目１
                        XlsReport.Cell("B" & NowLines + 7 & ":R" & NowLines + 7).Attr.MergeCells = True
                        XlsReport.Cell("B" & NowLines + 7 & ":R" & NowLines + 7).Attr.ShrinkToFit = True 'シートブックの印刷を制限する場合、必須
                        XlsReport.Cell("**科目名1", 0, NowLines).Value = KamokuJouhouArray(j).Name
                    Case 2
                        ''   科目２
                        XlsReport.Cell("C" & NowLines + 7 & ":R" & NowLines + 7).Attr.MergeCells = True
                        XlsReport.Cell("C" & NowLines + 7 & ":R" & NowLines + 7).Attr.ShrinkToFit = True 'シートブックの印刷を制限する場合、必須
                        XlsReport.Cell("**科目名2", 0, NowLines).Value = KamokuJouhouArray(j).Name
                    Case 3
                        ''   科目３
                        XlsReport.Cell("D" & NowLines + 7 & ":R" & NowLines + 7).Attr.MergeCells = True
                        XlsReport.Cell("D" & NowLines + 7 & ":R" & NowLines + 7).Attr.ShrinkToFit = True 'シートブックの印刷を制限する場合、必須
                        XlsReport.Cell("**科目名3", 0, NowLines).Value = KamokuJouhouArray(j).Name
                    Case 4
                        ''   科目４
                        XlsReport.Cell("E" & NowLines + 7 & ":R" & NowLines + 7).Attr.MergeCells = True
                        XlsReport.Cell("E" & NowLines + 7 & ":R" & NowLines + 7).Attr.ShrinkToFit = True 'シートブックの印刷を制限する場合、必須
                        XlsReport.Cell("**科目名4", 0, NowLines).Value = KamokuJouhouArray(j).Name
                    Case 5
                        ''   科目５
                        XlsReport.Cell("F" & NowLines + 7 & ":R" & NowLines + 7).Attr.MergeCells = True
                        XlsReport.Cell("F" & NowLines + 7 & ":R" & NowLines + 7).Attr.ShrinkToFit = True 'シートブックの印刷を制限する場合、必須
                        XlsReport.Cell("**科目名5", 0, NowLines).Value = KamokuJouhouArray(j).Name
                    Case 6
                        ''   科目６
                        XlsReport.Cell("G" & NowLines + 7 & ":R" & NowLines + 7).Attr.MergeCells = True
                        XlsReport.Cell("G" & NowLines + 7 & ":R" & NowLines + 7).Attr.ShrinkToFit = True 'シートブックの印刷を制限する場合、必須
                        XlsReport.Cell("**科目名6", 0, NowLines).Value = KamokuJouhouArray(j).Name
                    Case 7
                        ''   科目７
                        XlsReport.Cell("H" & NowLines + 7 & ":R" & NowLines + 7).Attr.MergeCells = True
                        XlsReport.Cell("H" & NowLines + 7 & ":R" & NowLines + 7).Attr.ShrinkToFit = True 'シートブックの印刷を制限する場合、必須
                        XlsReport.Cell("**科目名7", 0, NowLines).Value = KamokuJouhouArray(j).Name
                    Case Else
                        ''  科目全体に対してマージセルを行う
                        XlsReport.Cell("A" & NowLines + 7 & ":R" & NowLines + 7).Attr.MergeCells = True
                        XlsReport.Cell("A" & NowLines + 7 & ":R" & NowLines + 7).Attr.ShrinkToFit = True 'シートブックの印刷を制限する場合、必須
                        XlsReport.Cell("**科目名0", 0, NowLines).Value = KamokuJouhouArray(j).Name
                End Select
                ''   タイトル項目にある場合は、ライン＆文字網掛け
                Dim cntL As Integer
                ' Types below -1 get no amounts at all; the loop body is empty.
                If stKamoku.Type < -1 Then
                    For cntL = 0 To MaxCols - 1 Step 1
                    Next cntL
                Else
                    ' The upper bound clips the last block. Example: MaxCols = 6 with 9 columns
                    ' (UBound 8): block 0 uses cntL 0 to 5, and block 6 uses min(5, 8 - 6) = 2, so
                    ' cntL 0 to 2 covers indexes 6, 7 and 8.
                    For cntL = 0 To Math.Min(MaxCols - 1, UBound(KeiriInfo) - colIndex) Step 1
                        ''  科目金額入力
                        If KeiriInfo(colIndex + cntL).SisetuKeiri(0).SisetuCode > 0 Then
                            If KeiriInfo(colIndex + cntL).SisetuKeiri(0).keiriCode > 0 Then
                                'カラム分登録
                                XlsReport.Cell("**経理区分金額" & (cntL + 1).ToString, 0, NowLines).Attr.Format = BaseInfo.repFormat
                                ' In thousand-yen mode the amount is divided by ThousandFigures;
                                ' the header unit text set in the page helpers follows the same
                                ' repThousand flag.
                                If BaseInfo.repThousand = True Then
                                    XlsReport.Cell("**経理区分金額" & (cntL + 1).ToString, 0, NowLines).Value = stKamoku.Money(colIndex + cntL) / ThousandFigures
                                Else
                                    XlsReport.Cell("**経理区分金額" & (cntL + 1).ToString, 0, NowLines).Value = stKamoku.Money(colIndex + cntL)
                                End If
                            End If
                        End If
                    Next cntL
                End If
                ''   科目が１次集計区分の時、背景色を変える
                If KamokuJouhouArray.Item(j).TotalFlag = True Then
                    ' Total rows get an aqua background on the name and on all MaxCols amount
                    ' cells, including columns left empty in a partial last block.
                    XlsReport.Cell("**科目名0", 0, NowLines).Attr.BackColor = AdvanceSoftware.VBReport7.xlColor.xlColorAqua
                    XlsReport.Cell("A" & NowLines + 7 & ":R" & NowLines + 7).Attr.MergeCells = True
                    For jj = 0 To MaxCols - 1 Step 1
                        XlsReport.Cell("**経理区分金額" & (jj + 1).ToString, 0, NowLines).Attr.BackColor = AdvanceSoftware.VBReport7.xlColor.xlColorAqua
                    Next
                End If
                '======================================================================
                NowLines = NowLines + 1
            Next
            colIndex = colIndex + MaxCols
            '' 最終列まで出力したら終了
            If colIndex <= UBound(KeiriInfo) Then

                ' The old mode numbers pages consecutively. Any value above 1 only affects how
                ' NextPageRepeat behaves, and NextPage ignores it.
                If NewPrint = False Then
                    NextPageNO = NextPageNO + 1
                    '列の頭から出力する
                    NowLines = 0
                    'シートの終了
                    XlsReport.Page.End()
                    'リテストシートコピー
                    Call NextPage(NextPageNO, colIndex)
                Else
                    ' Resetting to 1 sends NextPageRepeat down its Page.Start branch, so each new
                    ' column block begins on a fresh sheet with full headers, not as a
                    ' continuation page.
                    NextPageNO = 1
                    '列の頭から出力する
                    NowLines = 0
                    'シートの終了
                    XlsReport.Page.End()
                    'リテストシートコピー
                    Call NextPageRepeat(NextPageNO, colIndex)
                End If
            End If
        Loop
        ' Closes the page still open after the last row, then the report. Both must happen before
        ' the document and TotalCount are read for the preview.
        XlsReport.Page.End()
        XlsReport.Report.End()
        ''   プレビュー画面の設定
        _viewerControl.DocumentTitle = BaseInfo.repTitle(6)
        _viewerControl.EnableSave = True
        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document
        'プレビュー画面表示
        If ExcelOut = False Then
            ' Preview output shows the viewer as an MDI child. Excel output closes the progress
            ' form and saves through the viewer without showing it.
            MDIFormMain.MDIChildShow(_viewerControl, _parentForm)
        Else
            OpenFormClose(frmProgress)
            ExcelReportSave(_viewerControl)
        End If
    End Sub
#End Region


    ''' <summary>
    ''' Page setup for NewPrint mode. NextPage = 1 always starts a sheet from the template. A later
    ''' page in preview mode moves to the next page and repeats the full header area, while a later
    ''' page in Excel mode repeats only the data rows. Col is the first KeiriInfo index of the block
    ''' being titled.
    ''' </summary>
    Private Sub NextPageRepeat(ByVal NextPage As Integer, ByRef Col As Integer)
        'ヘッダー部分のタイトルセットは添え字＋１して歩tる
        Dim strEntry As String = "**経理区分名"

        If NextPage = 1 OrElse ExcelOut = False Then
            If NextPage = 1 Then
                ' The page is named after repTitle(8) only when that value is non-empty; otherwise
                ' it keeps the template sheet name.
                XlsReport.Page.Start(BaseInfo.ReportName.SheetName, "1")
                ' Exlcel出力の場合シート名に会計種別表示
                If BaseInfo.repTitle(8) IsNot Nothing AndAlso CStr(BaseInfo.repTitle(8)) <> "" Then
                    XlsReport.Page.Name = BaseInfo.repTitle(8)
                End If
            Else
                ' Continuation pages use Page.Next instead of ending and restarting the page.
                XlsReport.Page.Next(True) ' VBReportの不具合回避(Endが2回目以降意図通りに動作しない)
            End If
            ' Rows 1 to 56 are the header rows plus the 50 data rows that the default MaxLines
            ' fills.
            XlsReport.Page.Repeat(1, 56)
            XlsReport.Cell("**タイトル").Value = BaseInfo.repTitle(1)
            XlsReport.Cell("**印刷範囲").Value = BaseInfo.repTitle(3)
            ''   ページタイトル
            If PrintType = 5 Or PrintType = 6 Then
                ' 執行率のヘッダー
                XlsReport.Cell("**印刷タイトル").Value = BaseInfo.repTitle(2)
            End If
            ' For these print types, repTitle(4) goes into the same placeholder that types 5 and 6
            ' fill with repTitle(2). Other types leave the template text there.
            If PrintType = 7 Or PrintType = 8 _
            Or PrintType = 9 Or PrintType = 10 _
            Or PrintType = 11 Or PrintType = 12 _
            Or PrintType = 18 Or PrintType = 19 _
            Or PrintType = 20 Or PrintType = 24 Then
                ' 印刷タイトルがサービス区分以外のヘッダー
                XlsReport.Cell("**印刷タイトル").Value = BaseInfo.repTitle(4)
            End If
            ''   様式
            XlsReport.Cell("**帳票様式").Value = BaseInfo.repTitle(5)
            ''   単位
            If PrintType = 7 Or PrintType = 8 Then
                ' Types 7 and 8 move the unit text to 単位2 and put today's date, formatted
                ' yyyy.MM.dd, into the 単位 cell.
                If BaseInfo.repThousand = False Then
                    XlsReport.Cell("**単位2").Value = "（単位：円）"
                Else
                    XlsReport.Cell("**単位2").Value = "（単位：千円）"
                End If
                XlsReport.Cell("**単位").Value = Now.ToString("yyyy.MM.dd")
            Else
                If BaseInfo.repThousand = False Then
                    XlsReport.Cell("**単位").Value = "（単位：円）"
                Else
                    XlsReport.Cell("**単位").Value = "（単位：千円）"
                End If
            End If


            Dim k As Integer
            For k = 0 To Me.MaxCols - 1 Step 1
                'カラム分登録
                If k + Col < UBound(KeiriInfo) + 1 Then
                    ' With two non-blank titles, title1 goes in the cell and title2 one row below
                    ' (row offset 1). A single non-blank title always goes in the main cell. If
                    ' both are blank, nothing is written.
                    If KeiriInfo(k + Col).colTitle1.Trim <> "" And KeiriInfo(k + Col).colTitle2.Trim <> "" Then
                        XlsReport.Cell(strEntry & (k + 1).ToString).Value = Trim(KeiriInfo(k + Col).colTitle1)
                        XlsReport.Cell(strEntry & (k + 1).ToString, 0, 1).Value = Trim(KeiriInfo(k + Col).colTitle2)
                    ElseIf KeiriInfo(k + Col).colTitle1.Trim <> "" And KeiriInfo(k + Col).colTitle2.Trim = "" Then
                        XlsReport.Cell(strEntry & (k + 1).ToString).Value = Trim(KeiriInfo(k + Col).colTitle1)
                    ElseIf KeiriInfo(k + Col).colTitle1.Trim = "" And KeiriInfo(k + Col).colTitle2.Trim <> "" Then
                        XlsReport.Cell(strEntry & (k + 1).ToString).Value = Trim(KeiriInfo(k + Col).colTitle2)
                    End If
                End If
            Next
        Else
            XlsReport.Page.Next(True)
            ' Excel continuation pages receive no header values; only the data rows are repeated.
            XlsReport.Page.Repeat(7, 50)
        End If
    End Sub


    ''' <summary>
    ''' Page setup for the old mode. Every call starts a new page from the template sheet and
    ''' rewrites all header values and the column titles for the block at Col. The NextPage argument
    ''' is not read here.
    ''' </summary>
    Private Sub NextPage(ByVal NextPage As Integer, ByRef Col As Integer)
        'ヘッダー部分のタイトルセットは添え字＋１して歩tる
        Dim strEntry As String = "**経理区分名"

        ' XlsPrint calls Page.End on the previous page before each call, except the first, so each
        ' Start opens a fresh page.
        XlsReport.Page.Start(BaseInfo.ReportName.SheetName, "1")
        XlsReport.Cell("**タイトル").Value = BaseInfo.repTitle(1)
        XlsReport.Cell("**印刷範囲").Value = BaseInfo.repTitle(3)
        ''   ページタイトル
        If PrintType = 5 Or PrintType = 6 Then
            ' 執行率のヘッダー
            XlsReport.Cell("**印刷タイトル").Value = BaseInfo.repTitle(2)
        End If
        If PrintType = 7 Or PrintType = 8 _
        Or PrintType = 9 Or PrintType = 10 _
        Or PrintType = 11 Or PrintType = 12 _
        Or PrintType = 18 Or PrintType = 19 _
        Or PrintType = 20 Or PrintType = 24 Then
            ' 印刷タイトルがサービス区分以外のヘッダー
            XlsReport.Cell("**印刷タイトル").Value = BaseInfo.repTitle(4)
        End If
        ''   様式
        XlsReport.Cell("**帳票様式").Value = BaseInfo.repTitle(5)
        ''   単位
        If PrintType = 7 Or PrintType = 8 Then
            If BaseInfo.repThousand = False Then
                XlsReport.Cell("**単位2").Value = "（単位：円）"
            Else
                XlsReport.Cell("**単位2").Value = "（単位：千円）"
            End If
            XlsReport.Cell("**単位").Value = Now.ToString("yyyy.MM.dd")
        Else
            If BaseInfo.repThousand = False Then
                XlsReport.Cell("**単位").Value = "（単位：円）"
            Else
                XlsReport.Cell("**単位").Value = "（単位：千円）"
            End If
        End If


        Dim k As Integer
        ' Column titles follow the same rules as in NextPageRepeat: a second title is written one
        ' row below, and slots past the last column are skipped.
        For k = 0 To Me.MaxCols - 1 Step 1
            'カラム分登録
            If k + Col < UBound(KeiriInfo) + 1 Then
                If KeiriInfo(k + Col).colTitle1.Trim <> "" And KeiriInfo(k + Col).colTitle2.Trim <> "" Then
                    XlsReport.Cell(strEntry & (k + 1).ToString).Value = Trim(KeiriInfo(k + Col).colTitle1)
                    XlsReport.Cell(strEntry & (k + 1).ToString, 0, 1).Value = Trim(KeiriInfo(k + Col).colTitle2)
                ElseIf KeiriInfo(k + Col).colTitle1.Trim <> "" And KeiriInfo(k + Col).colTitle2.Trim = "" Then
                    XlsReport.Cell(strEntry & (k + 1).ToString).Value = Trim(KeiriInfo(k + Col).colTitle1)
                ElseIf KeiriInfo(k + Col).colTitle1.Trim = "" And KeiriInfo(k + Col).colTitle2.Trim <> "" Then
                    XlsReport.Cell(strEntry & (k + 1).ToString).Value = Trim(KeiriInfo(k + Col).colTitle2)
                End If
            End If
        Next

    End Sub


End Class
