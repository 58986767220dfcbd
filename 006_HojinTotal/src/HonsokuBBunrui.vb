' Builds a two-part report from the records in SyunyuArray, with one printed row per record, using
' the VB-Report Excel engine held in the shared ModuleApplication.XlsReport. The constructor
' creates that engine on the given template file and clears the preview control. XlsPrint or
' XlsPrint_Keigen then opens the report and fills part one on the BaseInfo.ReportName.SheetName
' template, with totals by column. It fills part two on SheetName1, where the taxable total is
' split by business type 1 to 6, and then closes the report. The NextPage and NextPageRepeat
' helpers open each page and write its heading cells, and a new page starts every _maxLines rows.
' The finished document is shown in the preview as an MDI child or, when ExcelOut is set, saved to
' Excel.
Imports AdvanceSoftware.VBReport7.Xls
Imports AdvanceSoftware.VBReport7
Imports HojinTotal.ModuleReport
Imports HojinTotal.ModuleApplication

''' <summary>
''' SyunyuArray, BaseInfo, ExcelOut and XlsReport are shared module members, not fields of this
''' class, so their contents at the moment a print method runs decide what is printed.
''' </summary>
Public Class HonsokuBBunrui
    ''' <summary>
    ''' Preview form that is cleared by the constructor and later receives the finished document,
    ''' page count and title before it is shown or saved.
    ''' </summary>
    Private _viewerControl As PPLib.frmPreview
    Private _maxCols As Integer = 10

    ''' <summary>
    ''' Rows per page in each part. The check runs before a row is written, so the default of 19
    ''' fills rows 0 to 18; 45 records give pages of 19, 19 and 7 in each part.
    ''' </summary>
    Private _maxLines As Integer = 19

    ''' <summary>
    ''' Used as the MDI parent when the preview is shown instead of exported.
    ''' </summary>
    Private _parentForm As System.Windows.Forms.Form
    ''' <summary>
    ''' Period passed in by the caller; the headings written by the page helpers come from
    ''' BaseInfo.repTitle and the current clock instead.
    ''' </summary>
    Private _Year As Integer
    Private _Month As Integer
    ''' <summary>
    ''' Chooses the paging mode. False uses NextPage1 and NextPage2, which start a fresh sheet after
    ''' Page.End; True uses the NextPageRepeat helpers. The field starts True and no member of the
    ''' class assigns it.
    ''' </summary>
    Dim NewPage As Boolean = True
    ''' <summary>
    ''' Protected so that a derived class can switch off part two of XlsPrint_Keigen; XlsPrint does
    ''' not read it.
    ''' </summary>
    Protected WithKazeiKubun As Boolean = True

    ''' <summary>
    ''' Each construction replaces the shared ModuleApplication.XlsReport with a new engine on the
    ''' template, so a print method has to run before any other report object is constructed.
    ''' Clearing the viewer drops any document it still shows.
    ''' </summary>
    Sub New(ByVal xlsFilename As String, ByVal ParentForm As System.Windows.Forms.Form, ByVal viewerControl As PPLib.frmPreview, ByVal setYear As Integer, ByVal setMonth As Integer)
        ModuleApplication.XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport()
        ModuleApplication.XlsReport.FileName = xlsFilename
        _parentForm = ParentForm
        _viewerControl = viewerControl
        _viewerControl.ViewerControl1.Clear()
        _Year = setYear
        _Month = setMonth
    End Sub

    Public Property MaxCols() As Integer
        Get
            Return Me._maxCols
        End Get
        Set(ByVal Value As Integer)
            Me._maxCols = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting this before printing changes where pages break. With 0, the check is true for every
    ''' record, so each record lands on its own page after an empty first page.
    ''' </summary>
    Public Property MaxLines() As Integer
        Get
            Return Me._maxLines
        End Get
        Set(ByVal Value As Integer)
            Me._maxLines = Value
        End Set
    End Property

    ''' <summary>
    ''' Runs a full Start-to-End report cycle. Part one and part two each loop over every record of
    ''' SyunyuArray with their own page counter and row index. The document is then handed to the
    ''' viewer, or exported.
    ''' </summary>
    Sub XlsPrint()
        Const NOT_FLAG2 = 0
        Dim i As Integer
        Dim iLine As Integer
        Dim Lkazei As Long
        Dim page As Integer
        page = 1
        ' Report.Start and Report.File have to come before the first Page.Start in the helpers;
        ' Report.End at the end of this method closes the cycle.
        XlsReport.Report.Start()
        XlsReport.Report.File()
        ' The first page is opened before the loop, so an empty SyunyuArray still yields one
        ' heading-only page for each part.
        If NewPage = False Then
            Call NextPage1()
        Else
            Call NextPageRepeat1(page)
        End If

        For i = 0 To SyunyuArray.Count - 1
            ' The break is tested before writing, so a page change happens only when another
            ' record is actually waiting.
            If iLine >= _maxLines Then
                ' Only the sheet-per-page path closes the page itself. The repeat path moves on
                ' through Page.Next inside NextPageRepeat1 without calling Page.End here.
                If NewPage = False Then
                    page = page + 1
                    iLine = 0
                    XlsReport.Page.End()
                    Call NextPage1()
                Else
                    page = page + 1
                    iLine = 0
                    Call NextPageRepeat1(page)
                End If
            End If
            ' Every item must be an stSyunyu; CType throws InvalidCastException for anything else.
            Dim syunyu As stSyunyu = CType(SyunyuArray.Item(i), stSyunyu)
            ' Field cells are addressed by template name, column offset 0 and the row index on the
            ' current page. The two group-name parts share one cell, split by a line break.
            XlsReport.Cell("**経理区分名1", NOT_FLAG2, iLine).Value = syunyu.GroupName1 & vbCrLf & syunyu.GroupName2

            ' 課税
            Lkazei = syunyu.Kazei + syunyu.Kazei111 + syunyu.Kazei112 + syunyu.Kazei113 + syunyu.Kazei114 + syunyu.Kazei115
            ' The taxable column is the base Kazei plus the six business-type amounts; for
            ' example, Kazei 100, Kazei111 200 and Kazei116 5 give 305. Part two repeats the same
            ' sum so that both sheets show equal taxable totals.
            Lkazei = Lkazei + syunyu.Kazei116
            ' ﾌｫｰﾏｯﾄ設定

            XlsReport.Cell("**T／B1", NOT_FLAG2, iLine).Attr.Format = BaseInfo.repFormat
            ' Each numeric cell of the row takes BaseInfo.repFormat before its value, and that
            ' format alone decides how the possibly fractional values below are displayed.
            XlsReport.Cell("**内部取引等除去1", NOT_FLAG2, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**内部取引等除去後1", NOT_FLAG2, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**課税1", NOT_FLAG2, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**非課税1", NOT_FLAG2, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**不課税1", NOT_FLAG2, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**課税に係る", NOT_FLAG2, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**使途不特定", NOT_FLAG2, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**特定収入以外", NOT_FLAG2, iLine).Attr.Format = BaseInfo.repFormat
            ' With repThousand set, every amount is divided by ThousandFigures with VB's
            ' floating-point /, so no rounding happens here. The page helpers write the matching
            ' unit label from the same flag.
            If BaseInfo.repThousand = True Then
                XlsReport.Cell("**T／B1", NOT_FLAG2, iLine).Value = syunyu.Tb / ThousandFigures
                XlsReport.Cell("**内部取引等除去1", NOT_FLAG2, iLine).Value = syunyu.Naibu / ThousandFigures
                XlsReport.Cell("**内部取引等除去後1", NOT_FLAG2, iLine).Value = syunyu.TbTotal / ThousandFigures
                XlsReport.Cell("**課税1", NOT_FLAG2, iLine).Value = Lkazei / ThousandFigures
                XlsReport.Cell("**非課税1", NOT_FLAG2, iLine).Value = syunyu.HiKazei / ThousandFigures
                XlsReport.Cell("**不課税1", NOT_FLAG2, iLine).Value = syunyu.FuKazei / ThousandFigures
                XlsReport.Cell("**課税に係る", NOT_FLAG2, iLine).Value = syunyu.Tokutei1 / ThousandFigures
                XlsReport.Cell("**使途不特定", NOT_FLAG2, iLine).Value = syunyu.Tokutei2 / ThousandFigures
                XlsReport.Cell("**特定収入以外", NOT_FLAG2, iLine).Value = syunyu.Tokutei3 / ThousandFigures
            Else
                XlsReport.Cell("**T／B1", NOT_FLAG2, iLine).Value = syunyu.Tb
                XlsReport.Cell("**内部取引等除去1", NOT_FLAG2, iLine).Value = syunyu.Naibu
                XlsReport.Cell("**内部取引等除去後1", NOT_FLAG2, iLine).Value = syunyu.TbTotal
                XlsReport.Cell("**課税1", NOT_FLAG2, iLine).Value = Lkazei
                XlsReport.Cell("**非課税1", NOT_FLAG2, iLine).Value = syunyu.HiKazei
                XlsReport.Cell("**不課税1", NOT_FLAG2, iLine).Value = syunyu.FuKazei
                XlsReport.Cell("**課税に係る", NOT_FLAG2, iLine).Value = syunyu.Tokutei1
                XlsReport.Cell("**使途不特定", NOT_FLAG2, iLine).Value = syunyu.Tokutei2
                XlsReport.Cell("**特定収入以外", NOT_FLAG2, iLine).Value = syunyu.Tokutei3
            End If

            ' 改行
            iLine = iLine + 1
        Next
        ' Closes the last part-one page so that part two can open its own template sheet.
        XlsReport.Page.End()

        ' *************************************************************************
        ' 第２頁以降インスタンス生成・登録フィールドの定義
        ' 本則（B）２種
        ' *************************************************************************
        page = 1
        ' iLine must be reset here; otherwise it keeps part one's count, for instance 7 after 45
        ' records, and part two's first row would start part-way down its first page.
        If NewPage = False Then
            iLine = 0
            Call NextPage2()
        Else
            iLine = NOT_FLAG2
            Call NextPageRepeat2(page)
        End If
        For i = 0 To SyunyuArray.Count - 1
            If iLine >= _maxLines Then
                If NewPage = False Then
                    page = page + 1
                    iLine = 0
                    XlsReport.Page.End()
                    Call NextPage2()
                Else
                    page = page + 1
                    iLine = 0
                    Call NextPageRepeat2(page)
                End If
            End If

            ' 項目のセット
            Dim syunyu As stSyunyu = CType(SyunyuArray.Item(i), stSyunyu)
            ' Same row layout as part one, written to the second-sheet fields with the suffix 2.
            XlsReport.Cell("**経理区分名2", NOT_FLAG2, iLine).Value = syunyu.GroupName1 & vbCrLf & syunyu.GroupName2

            Lkazei = syunyu.Kazei + syunyu.Kazei111 + syunyu.Kazei112 + syunyu.Kazei113 + syunyu.Kazei114 + syunyu.Kazei115
            Lkazei = Lkazei + syunyu.Kazei116

            XlsReport.Cell("**T／B2", NOT_FLAG2, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**内部取引等除去2", NOT_FLAG2, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**内部取引等除去後2", NOT_FLAG2, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**課税2", NOT_FLAG2, iLine).Attr.Format = BaseInfo.repFormat
            ' The six business-type columns take Kazei111 to Kazei116 directly, so base Kazei is
            ' counted in 課税2 but in no type column. With Kazei 100 and Kazei111 200, 課税2 shows 300
            ' and 第1種 shows 200.
            XlsReport.Cell("**第1種", NOT_FLAG2, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第2種", NOT_FLAG2, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第3種", NOT_FLAG2, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第4種", NOT_FLAG2, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第5種", NOT_FLAG2, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第6種", NOT_FLAG2, iLine).Attr.Format = BaseInfo.repFormat
            If BaseInfo.repThousand = True Then
                XlsReport.Cell("**T／B2", NOT_FLAG2, iLine).Value = syunyu.Tb / ThousandFigures
                XlsReport.Cell("**内部取引等除去2", NOT_FLAG2, iLine).Value = syunyu.Naibu / ThousandFigures
                XlsReport.Cell("**内部取引等除去後2", NOT_FLAG2, iLine).Value = syunyu.TbTotal / ThousandFigures
                XlsReport.Cell("**課税2", NOT_FLAG2, iLine).Value = Lkazei / ThousandFigures
                XlsReport.Cell("**第1種", NOT_FLAG2, iLine).Value = syunyu.Kazei111 / ThousandFigures
                XlsReport.Cell("**第2種", NOT_FLAG2, iLine).Value = syunyu.Kazei112 / ThousandFigures
                XlsReport.Cell("**第3種", NOT_FLAG2, iLine).Value = syunyu.Kazei113 / ThousandFigures
                XlsReport.Cell("**第4種", NOT_FLAG2, iLine).Value = syunyu.Kazei114 / ThousandFigures
                XlsReport.Cell("**第5種", NOT_FLAG2, iLine).Value = syunyu.Kazei115 / ThousandFigures
                XlsReport.Cell("**第6種", NOT_FLAG2, iLine).Value = syunyu.Kazei116 / ThousandFigures
            Else
                XlsReport.Cell("**T／B2", NOT_FLAG2, iLine).Value = syunyu.Tb
                XlsReport.Cell("**内部取引等除去2", NOT_FLAG2, iLine).Value = syunyu.Naibu
                XlsReport.Cell("**内部取引等除去後2", NOT_FLAG2, iLine).Value = syunyu.TbTotal
                XlsReport.Cell("**課税2", NOT_FLAG2, iLine).Value = Lkazei
                XlsReport.Cell("**第1種", NOT_FLAG2, iLine).Value = syunyu.Kazei111
                XlsReport.Cell("**第2種", NOT_FLAG2, iLine).Value = syunyu.Kazei112
                XlsReport.Cell("**第3種", NOT_FLAG2, iLine).Value = syunyu.Kazei113
                XlsReport.Cell("**第4種", NOT_FLAG2, iLine).Value = syunyu.Kazei114
                XlsReport.Cell("**第5種", NOT_FLAG2, iLine).Value = syunyu.Kazei115
                XlsReport.Cell("**第6種", NOT_FLAG2, iLine).Value = syunyu.Kazei116
            End If

            ' 改行
            iLine = iLine + 1
        Next

        ' Closing the last page before Report.End means Page.TotalCount below counts the pages of
        ' both parts together.
        XlsReport.Page.End()
        XlsReport.Report.End()

        ' The viewer gets the title from repTitle(6), save enabled, the page total and the built
        ' document; this happens in both output branches.
        _viewerControl.DocumentTitle = BaseInfo.repTitle(6)
        _viewerControl.EnableSave = True
        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document

        ' Without ExcelOut the preview opens as an MDI child of _parentForm. Otherwise the
        ' progress form is closed and the viewer's document goes straight to ExcelReportSave.
        If ExcelOut = False Then
            MDIFormMain.MDIChildShow(_viewerControl, _parentForm)
        Else
            Call OpenFormClose(frmProgress)
            Call ExcelReportSave(_viewerControl)
        End If

    End Sub

    '[NT]  減税
    Sub XlsPrint_Keigen()
        ' Same two-part flow as XlsPrint, but each taxable figure is split three ways into _8, _10
        ' and _K8 columns, and it uses the _Keigen page helpers, whose templates repeat to 36
        ' instead of 26. Part two runs only while WithKazeiKubun is True.
        Const NOT_FLAG As Integer = 0
        Dim i As Integer
        Dim iLine As Integer
        Dim Lkazei As Long
        Dim Lkazei10 As Long
        Dim Lkazei8k As Long
        Dim page As Integer
        page = 1
        XlsReport.Report.Start()
        XlsReport.Report.File()
        ' As in XlsPrint, the first page exists before any record is read, so an empty SyunyuArray
        ' still produces a heading page.
        If NewPage = False Then
            Call NextPage1_Keigen()
        Else
            Call NextPageRepeat1_Keigen(page)
        End If
        ' Paging here follows the same rules as in XlsPrint: a break is checked before each row,
        ' the page is closed only on the sheet-per-page path, and the row index goes back to 0.
        For i = 0 To SyunyuArray.Count - 1
            If iLine >= _maxLines Then
                If NewPage = False Then
                    page = page + 1
                    iLine = 0
                    XlsReport.Page.End()
                    Call NextPage1_Keigen()
                Else
                    page = page + 1
                    iLine = 0
                    Call NextPageRepeat1_Keigen(page)
                End If
            End If
            Dim syunyu As stSyunyu = CType(SyunyuArray.Item(i), stSyunyu)
            XlsReport.Cell("**経理区分名1", NOT_FLAG, iLine).Value = syunyu.GroupName1 & vbCrLf & syunyu.GroupName2
            ' 課税


            Lkazei = syunyu.Kazei + syunyu.Kazei111 + syunyu.Kazei112 + syunyu.Kazei113 + syunyu.Kazei114 + syunyu.Kazei115
            ' 課税_8 takes the same total as XlsPrint plus Kazei1101 to Kazei1161, while Lkazei10
            ' and Lkazei8k below feed the _10 and _K8 columns. With the figures Kazei 100,
            ' Kazei111 200, Kazei1111 50 and Kazei1112 30, 課税_8 is 350 and 課税_10 is 30.
            Lkazei = Lkazei + syunyu.Kazei116
            Lkazei = Lkazei + (syunyu.Kazei1101 + syunyu.Kazei1111 + syunyu.Kazei1121 + syunyu.Kazei1131 + syunyu.Kazei1141 + syunyu.Kazei1151 + syunyu.Kazei1161)

            ' Lkazei10 sums the second field of each three-field group, from Kazei1102 to
            ' Kazei1162, and Lkazei8k sums the third, from Kazei1103 to Kazei1163. The three
            ' part-one taxable columns therefore add up to part two's 課税2; with the example
            ' figures above, that total is 380.
            Lkazei10 = syunyu.Kazei1102 + syunyu.Kazei1112 + syunyu.Kazei1122 + syunyu.Kazei1132 + syunyu.Kazei1142 + syunyu.Kazei1152 + syunyu.Kazei1162
            Lkazei8k = syunyu.Kazei1103 + syunyu.Kazei1113 + syunyu.Kazei1123 + syunyu.Kazei1133 + syunyu.Kazei1143 + syunyu.Kazei1153 + syunyu.Kazei1163

            ' ﾌｫｰﾏｯﾄ設定
            XlsReport.Cell("**T／B1", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**内部取引等除去1", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**内部取引等除去後1", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            ' These three columns replace the single 課税1 column of XlsPrint, so the Keigen
            ' template must define all three field names.
            XlsReport.Cell("**課税_8", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**課税_10", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**課税_K8", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**非課税1", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**不課税1", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**課税に係る", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**使途不特定", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**特定収入以外", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            ' Same unit handling as XlsPrint: plain / by ThousandFigures when repThousand is set,
            ' with display left to repFormat.
            If BaseInfo.repThousand = True Then
                XlsReport.Cell("**T／B1", NOT_FLAG, iLine).Value = syunyu.Tb / ThousandFigures
                XlsReport.Cell("**内部取引等除去1", NOT_FLAG, iLine).Value = syunyu.Naibu / ThousandFigures
                XlsReport.Cell("**内部取引等除去後1", NOT_FLAG, iLine).Value = syunyu.TbTotal / ThousandFigures
                XlsReport.Cell("**課税_8", NOT_FLAG, iLine).Value = Lkazei / ThousandFigures
                XlsReport.Cell("**課税_10", NOT_FLAG, iLine).Value = Lkazei10 / ThousandFigures
                XlsReport.Cell("**課税_K8", NOT_FLAG, iLine).Value = Lkazei8k / ThousandFigures
                XlsReport.Cell("**非課税1", NOT_FLAG, iLine).Value = syunyu.HiKazei / ThousandFigures
                XlsReport.Cell("**不課税1", NOT_FLAG, iLine).Value = syunyu.FuKazei / ThousandFigures
                XlsReport.Cell("**課税に係る", NOT_FLAG, iLine).Value = syunyu.Tokutei1 / ThousandFigures
                XlsReport.Cell("**使途不特定", NOT_FLAG, iLine).Value = syunyu.Tokutei2 / ThousandFigures
                XlsReport.Cell("**特定収入以外", NOT_FLAG, iLine).Value = syunyu.Tokutei3 / ThousandFigures
            Else
                XlsReport.Cell("**T／B1", NOT_FLAG, iLine).Value = syunyu.Tb
                XlsReport.Cell("**内部取引等除去1", NOT_FLAG, iLine).Value = syunyu.Naibu
                XlsReport.Cell("**内部取引等除去後1", NOT_FLAG, iLine).Value = syunyu.TbTotal
                XlsReport.Cell("**課税_8", NOT_FLAG, iLine).Value = Lkazei
                XlsReport.Cell("**課税_10", NOT_FLAG, iLine).Value = Lkazei10
                XlsReport.Cell("**課税_K8", NOT_FLAG, iLine).Value = Lkazei8k
                XlsReport.Cell("**非課税1", NOT_FLAG, iLine).Value = syunyu.HiKazei
                XlsReport.Cell("**不課税1", NOT_FLAG, iLine).Value = syunyu.FuKazei
                XlsReport.Cell("**課税に係る", NOT_FLAG, iLine).Value = syunyu.Tokutei1
                XlsReport.Cell("**使途不特定", NOT_FLAG, iLine).Value = syunyu.Tokutei2
                XlsReport.Cell("**特定収入以外", NOT_FLAG, iLine).Value = syunyu.Tokutei3
            End If

            ' 改行
            iLine = iLine + 1
        Next
        ' Part one is closed before the WithKazeiKubun test, so it is complete whether or not part
        ' two follows.
        XlsReport.Page.End()
        ' Part two, taxable sales by business type, needs the tax class (課税区分); HonsokuABunrui has none.
        If WithKazeiKubun Then

        ' *************************************************************************
        ' 第２頁以降インスタンス生成・登録フィールドの定義
        ' 本則（B）２種
        ' *************************************************************************
        page = 1
        ' Both paging modes reset iLine to 0 for the second sheet; the page counter restarts at 1
        ' so that the repeat helper opens SheetName1 with Page.Start.
        If NewPage = False Then
            iLine = 0
            Call NextPage2_Keigen()
        Else
            iLine = 0
            Call NextPageRepeat2_Keigen(page)
        End If

        ' Same before-write page-break rule as in part one, driven by _maxLines and the part-two
        ' page counter.
        For i = 0 To SyunyuArray.Count - 1
            If iLine >= _maxLines Then
                If NewPage = False Then
                    page = page + 1
                    iLine = 0
                    XlsReport.Page.End()
                    Call NextPage2_Keigen()
                Else
                    page = page + 1
                    iLine = 0
                    Call NextPageRepeat2_Keigen(page)
                End If
            End If

            ' 項目のセット
            Dim syunyu As stSyunyu = CType(SyunyuArray.Item(i), stSyunyu)
            XlsReport.Cell("**経理区分名2", NOT_FLAG, iLine).Value = syunyu.GroupName1 & vbCrLf & syunyu.GroupName2
            ' The part-two total is the base Kazei, the six type fields and all 21 fields of the
            ' three-way split, so it equals 課税_8 + 課税_10 + 課税_K8 from part one for the same
            ' record.
            Lkazei = syunyu.Kazei + syunyu.Kazei111 + syunyu.Kazei112 + syunyu.Kazei113 + syunyu.Kazei114 + syunyu.Kazei115
            Lkazei = Lkazei + syunyu.Kazei116
            Lkazei = Lkazei + (syunyu.Kazei1101 + syunyu.Kazei1102 + syunyu.Kazei1103 + _
                                syunyu.Kazei1111 + syunyu.Kazei1112 + syunyu.Kazei1113 + _
                                syunyu.Kazei1121 + syunyu.Kazei1122 + syunyu.Kazei1123 + _
                                syunyu.Kazei1131 + syunyu.Kazei1132 + syunyu.Kazei1133 + _
                                syunyu.Kazei1141 + syunyu.Kazei1142 + syunyu.Kazei1143 + _
                                syunyu.Kazei1151 + syunyu.Kazei1152 + syunyu.Kazei1153 + _
                                syunyu.Kazei1161 + syunyu.Kazei1162 + syunyu.Kazei1163)
            XlsReport.Cell("**T／B2", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**内部取引等除去2", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**内部取引等除去後2", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**課税2", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            ' Each business type gets three cells. The template has to provide all 18 names with
            ' the _8, _10 and _K8 suffixes, or these lookups will not reach a cell.
            XlsReport.Cell("**第1種_8", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第1種_10", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第1種_K8", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第2種_8", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第2種_10", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第2種_K8", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第3種_8", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第3種_10", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第3種_K8", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第4種_8", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第4種_10", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第4種_K8", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第5種_8", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第5種_10", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第5種_K8", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第6種_8", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第6種_10", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第6種_K8", NOT_FLAG, iLine).Attr.Format = BaseInfo.repFormat
            If BaseInfo.repThousand = True Then
                XlsReport.Cell("**T／B2", NOT_FLAG, iLine).Value = syunyu.Tb / ThousandFigures
                XlsReport.Cell("**内部取引等除去2", NOT_FLAG, iLine).Value = syunyu.Naibu / ThousandFigures
                XlsReport.Cell("**内部取引等除去後2", NOT_FLAG, iLine).Value = syunyu.TbTotal / ThousandFigures
                XlsReport.Cell("**課税2", NOT_FLAG, iLine).Value = Lkazei / ThousandFigures
                ' Each _8 column joins the plain type field with the first field of its group; _10
                ' and _K8 take the second and third fields. With Kazei111 200, Kazei1111 50 and
                ' Kazei1112 30, 第1種_8 is 250 and 第1種_10 is 30. Kazei and Kazei1101 to Kazei1103
                ' reach 課税2 but no type column.
                XlsReport.Cell("**第1種_8", NOT_FLAG, iLine).Value = (syunyu.Kazei111 + syunyu.Kazei1111) / ThousandFigures
                XlsReport.Cell("**第1種_10", NOT_FLAG, iLine).Value = syunyu.Kazei1112 / ThousandFigures
                XlsReport.Cell("**第1種_K8", NOT_FLAG, iLine).Value = syunyu.Kazei1113 / ThousandFigures
                XlsReport.Cell("**第2種_8", NOT_FLAG, iLine).Value = (syunyu.Kazei112 + syunyu.Kazei1121) / ThousandFigures
                XlsReport.Cell("**第2種_10", NOT_FLAG, iLine).Value = syunyu.Kazei1122 / ThousandFigures
                XlsReport.Cell("**第2種_K8", NOT_FLAG, iLine).Value = syunyu.Kazei1123 / ThousandFigures
                XlsReport.Cell("**第3種_8", NOT_FLAG, iLine).Value = (syunyu.Kazei113 + syunyu.Kazei1131) / ThousandFigures
                XlsReport.Cell("**第3種_10", NOT_FLAG, iLine).Value = syunyu.Kazei1132 / ThousandFigures
                XlsReport.Cell("**第3種_K8", NOT_FLAG, iLine).Value = syunyu.Kazei1133 / ThousandFigures
                XlsReport.Cell("**第4種_8", NOT_FLAG, iLine).Value = (syunyu.Kazei114 + syunyu.Kazei1141) / ThousandFigures
                XlsReport.Cell("**第4種_10", NOT_FLAG, iLine).Value = syunyu.Kazei1142 / ThousandFigures
                XlsReport.Cell("**第4種_K8", NOT_FLAG, iLine).Value = syunyu.Kazei1143 / ThousandFigures
                XlsReport.Cell("**第5種_8", NOT_FLAG, iLine).Value = (syunyu.Kazei115 + syunyu.Kazei1151) / ThousandFigures
                XlsReport.Cell("**第5種_10", NOT_FLAG, iLine).Value = syunyu.Kazei1152 / ThousandFigures
                XlsReport.Cell("**第5種_K8", NOT_FLAG, iLine).Value = syunyu.Kazei1153 / ThousandFigures
                XlsReport.Cell("**第6種_8", NOT_FLAG, iLine).Value = (syunyu.Kazei116 + syunyu.Kazei1161) / ThousandFigures
                XlsReport.Cell("**第6種_10", NOT_FLAG, iLine).Value = syunyu.Kazei1162 / ThousandFigures
                XlsReport.Cell("**第6種_K8", NOT_FLAG, iLine).Value = syunyu.Kazei1163 / ThousandFigures
            Else
                XlsReport.Cell("**T／B2", NOT_FLAG, iLine).Value = syunyu.Tb
                XlsReport.Cell("**内部取引等除去2", NOT_FLAG, iLine).Value = syunyu.Naibu
                XlsReport.Cell("**内部取引等除去後2", NOT_FLAG, iLine).Value = syunyu.TbTotal
                XlsReport.Cell("**課税2", NOT_FLAG, iLine).Value = Lkazei
                ' The unscaled branch writes the same sums with no division, for the 円 unit label.
                XlsReport.Cell("**第1種_8", NOT_FLAG, iLine).Value = (syunyu.Kazei111 + syunyu.Kazei1111)
                XlsReport.Cell("**第1種_10", NOT_FLAG, iLine).Value = syunyu.Kazei1112
                XlsReport.Cell("**第1種_K8", NOT_FLAG, iLine).Value = syunyu.Kazei1113
                XlsReport.Cell("**第2種_8", NOT_FLAG, iLine).Value = (syunyu.Kazei112 + syunyu.Kazei1121)
                XlsReport.Cell("**第2種_10", NOT_FLAG, iLine).Value = syunyu.Kazei1122
                XlsReport.Cell("**第2種_K8", NOT_FLAG, iLine).Value = syunyu.Kazei1123
                XlsReport.Cell("**第3種_8", NOT_FLAG, iLine).Value = (syunyu.Kazei113 + syunyu.Kazei1131)
                XlsReport.Cell("**第3種_10", NOT_FLAG, iLine).Value = syunyu.Kazei1132
                XlsReport.Cell("**第3種_K8", NOT_FLAG, iLine).Value = syunyu.Kazei1133
                XlsReport.Cell("**第4種_8", NOT_FLAG, iLine).Value = (syunyu.Kazei114 + syunyu.Kazei1141)
                XlsReport.Cell("**第4種_10", NOT_FLAG, iLine).Value = syunyu.Kazei1142
                XlsReport.Cell("**第4種_K8", NOT_FLAG, iLine).Value = syunyu.Kazei1143
                XlsReport.Cell("**第5種_8", NOT_FLAG, iLine).Value = (syunyu.Kazei115 + syunyu.Kazei1151)
                XlsReport.Cell("**第5種_10", NOT_FLAG, iLine).Value = syunyu.Kazei1152
                XlsReport.Cell("**第5種_K8", NOT_FLAG, iLine).Value = syunyu.Kazei1153
                XlsReport.Cell("**第6種_8", NOT_FLAG, iLine).Value = (syunyu.Kazei116 + syunyu.Kazei1161)
                XlsReport.Cell("**第6種_10", NOT_FLAG, iLine).Value = syunyu.Kazei1162
                XlsReport.Cell("**第6種_K8", NOT_FLAG, iLine).Value = syunyu.Kazei1163
            End If


            ' 改行
            iLine = iLine + 1
        Next
        End If

        ' Closes the page still open at the end, then the report; the page total read below covers
        ' every page produced.
        XlsReport.Page.End()
        XlsReport.Report.End()

        ' Viewer set-up and output choice are the same as at the end of XlsPrint.
        _viewerControl.DocumentTitle = BaseInfo.repTitle(6)
        _viewerControl.EnableSave = True
        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document

        If ExcelOut = False Then
            MDIFormMain.MDIChildShow(_viewerControl, _parentForm)
        Else
            Call OpenFormClose(frmProgress)
            Call ExcelReportSave(_viewerControl)
        End If

    End Sub


    Private Sub NextPage1()
        ' Opens a fresh page from the part-one template and fills the heading cells: repTitle(2)
        ' and (4) in column B, repTitle(1) and (3) in column P. Used only when NewPage is False.
        ModuleApplication.XlsReport.Page.Start(BaseInfo.ReportName.SheetName, "1")
        ModuleApplication.XlsReport.Cell("B2").Value = BaseInfo.repTitle(2)
        ModuleApplication.XlsReport.Cell("B3").Value = BaseInfo.repTitle(4)
        ModuleApplication.XlsReport.Cell("P3").Value = BaseInfo.repTitle(1)
        ModuleApplication.XlsReport.Cell("P4").Value = BaseInfo.repTitle(3)
        ' The printed date is the clock at print time, in yyyy.MM.dd form, not the _Year and
        ' _Month given to the constructor.
        ModuleApplication.XlsReport.Cell("CA4").Value = Now.ToString("yyyy.MM.dd")
        ' The unit label has to follow the same repThousand flag that the print loops use to
        ' decide whether amounts are divided.
        If BaseInfo.repThousand = False Then
            ModuleApplication.XlsReport.Cell("BX5").Value = "（単位：円）"
        Else
            ModuleApplication.XlsReport.Cell("BX5").Value = "（単位：千円）"
        End If
    End Sub
    '
    '   [NK]  減税
    '
    Private Sub NextPage1_Keigen()
        ' Writes the same cells as NextPage1 on the sheet named by BaseInfo.ReportName.SheetName,
        ' so the Keigen template must keep its headings at those addresses.
        ModuleApplication.XlsReport.Page.Start(BaseInfo.ReportName.SheetName, "1")
        ModuleApplication.XlsReport.Cell("B2").Value = BaseInfo.repTitle(2)
        ModuleApplication.XlsReport.Cell("B3").Value = BaseInfo.repTitle(4)
        ModuleApplication.XlsReport.Cell("P3").Value = BaseInfo.repTitle(1)
        ModuleApplication.XlsReport.Cell("P4").Value = BaseInfo.repTitle(3)
        ModuleApplication.XlsReport.Cell("CA4").Value = Now.ToString("yyyy.MM.dd")
        If BaseInfo.repThousand = False Then
            ModuleApplication.XlsReport.Cell("BX5").Value = "（単位：円）"
        Else
            ModuleApplication.XlsReport.Cell("BX5").Value = "（単位：千円）"
        End If
    End Sub

    ' 各頁の最初に必ず実行される
    Private Sub NextPageRepeat1(ByVal nextpage As Integer)
        '2010.05.20
        '前ページコピーの場合
        If nextpage = 1 OrElse ExcelOut = False Then '2011.12.28
            ' Page 1 always, and every page when ExcelOut is off, goes through this branch: a full
            ' repeat with the title, date and unit cells written again. With ExcelOut on, later
            ' pages take the else branch and no title cells are written.
            If nextpage = 1 Then
                ModuleApplication.XlsReport.Page.Start(BaseInfo.ReportName.SheetName, "1")
            Else
                ' Later pages continue with Page.Next(True); no Page.End is called for them on
                ' this path.
                ModuleApplication.XlsReport.Page.Next(True)
            End If

            ' This helper writes C3, C4, K3 and K4, not the P3, P4, CA4 and BX5 used by NextPage1,
            ' so each paging mode depends on its own template layout.
            ModuleApplication.XlsReport.Page.Repeat(1, 26)
            ModuleApplication.XlsReport.Cell("B2").Value = BaseInfo.repTitle(2)
            ModuleApplication.XlsReport.Cell("B3").Value = BaseInfo.repTitle(4)
            ModuleApplication.XlsReport.Cell("C3").Value = BaseInfo.repTitle(1)
            ModuleApplication.XlsReport.Cell("C4").Value = BaseInfo.repTitle(3)
            ModuleApplication.XlsReport.Cell("K3").Value = Now.ToString("yyyy.MM.dd")
            If BaseInfo.repThousand = True Then
                ModuleApplication.XlsReport.Cell("K4").Value = "（単位：千円）"
            Else
                ModuleApplication.XlsReport.Cell("K4").Value = "（単位：円）"
            End If

        Else
            ' The Excel-export path for later pages repeats from 8 instead of 1 and writes no
            ' heading values.
            ModuleApplication.XlsReport.Page.Next(True)
            ModuleApplication.XlsReport.Page.Repeat(8, 26)
        End If
    End Sub
    Private Sub NextPageRepeat1_Keigen(ByVal nextpage As Integer)
        '2010.05.20
        '前ページコピーの場合
        If nextpage = 1 OrElse ExcelOut = False Then '2011.12.28
            If nextpage = 1 Then
                ' Same flow as NextPageRepeat1, with the Repeat range ending at 36 and the date
                ' and unit placed in M3 and M4.
                ModuleApplication.XlsReport.Page.Start(BaseInfo.ReportName.SheetName, "1")
            Else
                ModuleApplication.XlsReport.Page.Next(True)
            End If

            ModuleApplication.XlsReport.Page.Repeat(1, 36)
            ModuleApplication.XlsReport.Cell("B2").Value = BaseInfo.repTitle(2)
            ModuleApplication.XlsReport.Cell("B3").Value = BaseInfo.repTitle(4)
            ModuleApplication.XlsReport.Cell("C3").Value = BaseInfo.repTitle(1)
            ModuleApplication.XlsReport.Cell("C4").Value = BaseInfo.repTitle(3)
            ' The alignment is set on the cell before its value is written, and it is repeated in
            ' both unit branches below.
            ModuleApplication.XlsReport.Cell("M3").Attr.HorizontalAlignment = 23
            ModuleApplication.XlsReport.Cell("M3").Value = Now.ToString("yyyy.MM.dd")
            If BaseInfo.repThousand = True Then
                ModuleApplication.XlsReport.Cell("M4").Attr.HorizontalAlignment = 23
                ModuleApplication.XlsReport.Cell("M4").Value = "（単位：千円）"
            Else
                ModuleApplication.XlsReport.Cell("M4").Attr.HorizontalAlignment = 23
                ModuleApplication.XlsReport.Cell("M4").Value = "（単位：円）"
            End If

        Else
            ModuleApplication.XlsReport.Page.Next(True)
            ' The Keigen Excel-export path for later pages likewise skips the heading range and
            ' writes no heading values.
            ModuleApplication.XlsReport.Page.Repeat(8, 36)
        End If
    End Sub

    Private Sub NextPage2()
        ' Part-two counterpart of NextPage1: the same heading cells, but opened on
        ' BaseInfo.ReportName.SheetName1.
        ModuleApplication.XlsReport.Page.Start(BaseInfo.ReportName.SheetName1, "1")
        ModuleApplication.XlsReport.Cell("B2").Value = BaseInfo.repTitle(2)
        ModuleApplication.XlsReport.Cell("B3").Value = BaseInfo.repTitle(4)
        ModuleApplication.XlsReport.Cell("P3").Value = BaseInfo.repTitle(1)
        ModuleApplication.XlsReport.Cell("P4").Value = BaseInfo.repTitle(3)
        ModuleApplication.XlsReport.Cell("CA4").Value = Now.ToString("yyyy.MM.dd")
        If BaseInfo.repThousand = False Then
            ModuleApplication.XlsReport.Cell("BX5").Value = "（単位：円）"
        Else
            ModuleApplication.XlsReport.Cell("BX5").Value = "（単位：千円）"
        End If
    End Sub

    '
    '[NK] 減税対応
    '
    Private Sub NextPage2_Keigen()
        ' Unlike NextPage2, the date and unit go to Y4 and Y5 with an explicit alignment, to match
        ' the Keigen part-two template.
        ModuleApplication.XlsReport.Page.Start(BaseInfo.ReportName.SheetName1, "1")
        ModuleApplication.XlsReport.Cell("B2").Value = BaseInfo.repTitle(2)
        ModuleApplication.XlsReport.Cell("B3").Value = BaseInfo.repTitle(4)
        ModuleApplication.XlsReport.Cell("P3").Value = BaseInfo.repTitle(1)
        ModuleApplication.XlsReport.Cell("P4").Value = BaseInfo.repTitle(3)
        ModuleApplication.XlsReport.Cell("Y4").Attr.HorizontalAlignment = 23
        ModuleApplication.XlsReport.Cell("Y4").Value = Now.ToString("yyyy.MM.dd")
        If BaseInfo.repThousand = False Then
            ModuleApplication.XlsReport.Cell("Y5").Attr.HorizontalAlignment = 23
            ModuleApplication.XlsReport.Cell("Y5").Value = "（単位：円）"
        Else
            ModuleApplication.XlsReport.Cell("Y5").Attr.HorizontalAlignment = 23
            ModuleApplication.XlsReport.Cell("Y5").Value = "（単位：千円）"
        End If
    End Sub

    ' 各頁の最初に必ず実行される
    Private Sub NextPageRepeat2(ByVal nextpage As Integer)
        '2010.05.20
        If nextpage = 1 OrElse ExcelOut = False Then '2011.12.28
            ' Part-two version of NextPageRepeat1 with the same rules: a full repeat and titles on
            ' page 1, and on every page when ExcelOut is off. It opens SheetName1 for page 1 and
            ' continues with Page.Next(True) after that.
            If nextpage = 1 Then
                ModuleApplication.XlsReport.Page.Start(BaseInfo.ReportName.SheetName1, "1")
            Else
                ModuleApplication.XlsReport.Page.Next(True)
            End If

            ModuleApplication.XlsReport.Page.Repeat(1, 26)
            ModuleApplication.XlsReport.Cell("B2").Value = BaseInfo.repTitle(2)
            ModuleApplication.XlsReport.Cell("B3").Value = BaseInfo.repTitle(4)
            ModuleApplication.XlsReport.Cell("C3").Value = BaseInfo.repTitle(1)
            ModuleApplication.XlsReport.Cell("C4").Value = BaseInfo.repTitle(3)
            ModuleApplication.XlsReport.Cell("K3").Value = Now.ToString("yyyy.MM.dd")
            If BaseInfo.repThousand = True Then
                ModuleApplication.XlsReport.Cell("K4").Value = "（単位：千円）"
            Else
                ModuleApplication.XlsReport.Cell("K4").Value = "（単位：円）"
            End If

        Else
            ModuleApplication.XlsReport.Page.Next(True)
            ModuleApplication.XlsReport.Page.Repeat(8, 26)
        End If

    End Sub
    '
    '[NK] 減税
    '
    Private Sub NextPageRepeat2_Keigen(ByVal nextpage As Integer)
        '2010.05.20
        If nextpage = 1 OrElse ExcelOut = False Then '2011.12.28
            If nextpage = 1 Then
                ' The Keigen part-two sheet repeats to 36. Its date stays in K3 but its unit label
                ' moves to W4, so a change to that template layout has to be matched in the cell
                ' addresses here.
                ModuleApplication.XlsReport.Page.Start(BaseInfo.ReportName.SheetName1, "1")
            Else
                ModuleApplication.XlsReport.Page.Next(True)
            End If

            ModuleApplication.XlsReport.Page.Repeat(1, 36)
            ModuleApplication.XlsReport.Cell("B2").Value = BaseInfo.repTitle(2)
            ModuleApplication.XlsReport.Cell("B3").Value = BaseInfo.repTitle(4)
            ModuleApplication.XlsReport.Cell("C3").Value = BaseInfo.repTitle(1)
            ModuleApplication.XlsReport.Cell("C4").Value = BaseInfo.repTitle(3)
            ModuleApplication.XlsReport.Cell("K3").Attr.HorizontalAlignment = 23
            ModuleApplication.XlsReport.Cell("K3").Value = Now.ToString("yyyy.MM.dd")
            If BaseInfo.repThousand = True Then
                ModuleApplication.XlsReport.Cell("W4").Attr.HorizontalAlignment = 23
                ModuleApplication.XlsReport.Cell("W4").Value = "（単位：千円）"
            Else
                ModuleApplication.XlsReport.Cell("W4").Attr.HorizontalAlignment = 23
                ModuleApplication.XlsReport.Cell("W4").Value = "（単位：円）"
            End If

        Else
            ' As in the other repeat helpers, the Excel-export path for later pages repeats from 8
            ' and leaves the heading cells unwritten.
            ModuleApplication.XlsReport.Page.Next(True)
            ModuleApplication.XlsReport.Page.Repeat(8, 36)
        End If

    End Sub

End Class
