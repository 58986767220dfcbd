' Builds the 収支分類表 report with the VBReport7 XlsReport engine from the rows in
' ModuleReport.ShisyutuArray, then either shows the finished document in a preview form or saves
' it to Excel. The constructor binds an Excel template and the viewer. XlsPrint fills the standard
' layout. XlsPrint_Keugen fills a wider layout that splits each tax column into _8, _10 and _K8
' parts. Both print loops write one stShisyutu per row, break the page after MaxLines rows, and
' take their page headers from NextPage/NextPageRepeat or the matching _Keigen routines, chosen by
' the NewPage flag. Formats, units, the tax switch and the output mode all come from shared state
' in ModuleReport and ModuleApplication, so that state must be filled before either print method
' runs.
Imports AdvanceSoftware.VBReport7.Xls

Public Class SyushiBunrui
    Private DocumentTitle As String = "収支分類表"
    Private SheetName As String = ""
    Private _viewerControl As PPLib.frmPreview
    Private _maxCols As Integer = 9
    ''' <summary>
    ''' Rows written per page before the print loops start a new one; the default is 19.
    ''' </summary>
    Private _maxLines As Integer = 19
    Private _parentForm As Form
    Private _Year As Integer
    Private _Month As Integer
    ''' <summary>
    ''' Chooses the paging style. True, the initial value, builds each page by repeating template
    ''' rows through NextPageRepeat. False closes each page and opens a fresh one from the sheet
    ''' through NextPage.
    ''' </summary>
    Private NewPage As Boolean = True
    ''' <summary>
    ''' Creates the report engine on the given template file and clears any earlier document from
    ''' the viewer, so a viewer reused across reports starts empty; the year and month are kept on
    ''' the instance.
    ''' </summary>
    Public Sub New(ByVal xlsFilename As String, ByVal ParentForm As Form, ByVal viewerControl As PPLib.frmPreview, setYear As Integer, setMonth As Integer)
        ' 帳票を作るための前処理(新規帳票作成)
        XlsReport = New XlsReport()
        XlsReport.FileName = xlsFilename
        _parentForm = ParentForm
        _viewerControl = viewerControl
        _viewerControl.ViewerControl1.Clear()      '表示クリア
        _Year = setYear
        _Month = setMonth
    End Sub
    ''' <summary>
    ''' １ページの最大表示列数を設定します。
    ''' </summary>
    ''' <value>列数</value>
    Public Property MaxCols() As Integer
        Get
            Return _maxCols
        End Get
        Set(ByVal Value As Integer)
            _maxCols = Value
        End Set
    End Property
    ''' <summary>
    ''' １ページの最大表示行数を設定します。
    ''' </summary>
    ''' <value>行数</value>
    Public Property MaxLines() As Integer
        Get
            Return _maxLines
        End Get
        Set(ByVal Value As Integer)
            _maxLines = Value
        End Set
    End Property

    ''' <summary>
    ''' Renders the standard layout. One header page is opened before the loop, and each stShisyutu
    ''' row lands at offset lineCounter under the named template cells. With 45 rows and the default
    ''' 19, rows 0–18 fill page 1, the break at i = 19 starts page 2 for rows 19–37, and i = 38
    ''' starts page 3 for rows 38–44. An empty array still yields one page with the header only.
    ''' </summary>
    Public Sub XlsPrint()
        Dim i As Integer = 0
        Dim pageCounter As Integer = 0
        Dim lineCounter As Integer = 0
        ' Page numbering starts at 1 because NextPageRepeat treats 1 as the first page, which it
        ' opens with Page.Start instead of Page.Next.
        pageCounter = 1

        Dim data As ModuleReport.stShisyutu

        'エクセルレポート作成
        XlsReport.Report.Start()
        ' Report.Start and Report.File come before any page is opened; the matching Report.End is
        ' called once, after the last Page.End.
        XlsReport.Report.File()
        'ヘッダー
        If NewPage = False Then
            NextPage()
        Else
            NextPageRepeat(pageCounter)
        End If

        '明細設定
        'データ行
        For i = 0 To ModuleReport.ShisyutuArray.Count - 1
            ' The check runs before a row is written, so a page is added only when another row
            ' actually follows, and a page filled exactly to _maxLines leaves no blank page
            ' behind.
            If lineCounter >= _maxLines Then
                If NewPage = False Then
                    pageCounter = pageCounter + 1
                    lineCounter = 0
                    ' In this style each page is closed before NextPage opens the next. The repeat
                    ' style moves on with Page.Next inside NextPageRepeat and so calls no Page.End
                    ' here.
                    XlsReport.Page.End()
                    NextPage()
                Else
                    pageCounter = pageCounter + 1
                    lineCounter = 0
                    NextPageRepeat(pageCounter)
                End If
            End If
            ' Each item is cast to stShisyutu; an item of another type makes CType throw and stops
            ' the report part-way.
            data = CType(ModuleReport.ShisyutuArray.Item(i), ModuleReport.stShisyutu)
            'データ出力
            XlsReport.Cell("**経理区分名", 0, lineCounter).Value = data.GroupName1 & Chr(13) & Chr(10) & data.GroupName2
            ' When TaxKubun is above zero the tax columns carry the row's amounts. Otherwise they
            ' receive the same format but are set to 0, so the table keeps its full shape.
            If ModuleReport.TaxKubun > 0 Then
                ' Both branches set repFormat on every amount cell before writing its value.
                XlsReport.Cell("**T／B", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**内部取引等除去", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**内部取引等除去後", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**課税", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**A課税支出", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**B非課税支出", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**C共通支出", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**合計", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                ' Under repThousand each amount is divided by ModuleReport.ThousandFigures,
                ' matching the 千円 unit label the header writes under the same flag. Each cell is
                ' scaled on its own, so 合計 shows KazeiTotal scaled rather than a sum of the scaled
                ' cells.
                If ModuleReport.BaseInfo.repThousand = True Then
                    XlsReport.Cell("**T／B", 0, lineCounter).Value = data.Tb / ModuleReport.ThousandFigures
                    XlsReport.Cell("**内部取引等除去", 0, lineCounter).Value = data.Naibu / ModuleReport.ThousandFigures
                    XlsReport.Cell("**内部取引等除去後", 0, lineCounter).Value = data.TbTotal / ModuleReport.ThousandFigures
                    XlsReport.Cell("**課税", 0, lineCounter).Value = data.Kazei / ModuleReport.ThousandFigures
                    XlsReport.Cell("**A課税支出", 0, lineCounter).Value = data.KazeiA / ModuleReport.ThousandFigures
                    XlsReport.Cell("**B非課税支出", 0, lineCounter).Value = data.KazeiB / ModuleReport.ThousandFigures
                    XlsReport.Cell("**C共通支出", 0, lineCounter).Value = data.KazeiC / ModuleReport.ThousandFigures
                    XlsReport.Cell("**合計", 0, lineCounter).Value = data.KazeiTotal / ModuleReport.ThousandFigures
                Else
                    XlsReport.Cell("**T／B", 0, lineCounter).Value = data.Tb
                    XlsReport.Cell("**内部取引等除去", 0, lineCounter).Value = data.Naibu
                    XlsReport.Cell("**内部取引等除去後", 0, lineCounter).Value = data.TbTotal
                    XlsReport.Cell("**課税", 0, lineCounter).Value = data.Kazei
                    XlsReport.Cell("**A課税支出", 0, lineCounter).Value = data.KazeiA
                    XlsReport.Cell("**B非課税支出", 0, lineCounter).Value = data.KazeiB
                    XlsReport.Cell("**C共通支出", 0, lineCounter).Value = data.KazeiC
                    XlsReport.Cell("**合計", 0, lineCounter).Value = data.KazeiTotal
                End If
            Else
                XlsReport.Cell("**T／B", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**内部取引等除去", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**内部取引等除去後", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**課税", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**A課税支出", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**B非課税支出", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**C共通支出", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**合計", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                If ModuleReport.BaseInfo.repThousand = True Then
                    XlsReport.Cell("**T／B", 0, lineCounter).Value = data.Tb / ModuleReport.ThousandFigures
                    XlsReport.Cell("**内部取引等除去", 0, lineCounter).Value = data.Naibu / ModuleReport.ThousandFigures
                    XlsReport.Cell("**内部取引等除去後", 0, lineCounter).Value = data.TbTotal / ModuleReport.ThousandFigures
                Else
                    XlsReport.Cell("**T／B", 0, lineCounter).Value = data.Tb
                    XlsReport.Cell("**内部取引等除去", 0, lineCounter).Value = data.Naibu
                    XlsReport.Cell("**内部取引等除去後", 0, lineCounter).Value = data.TbTotal
                End If
                ' Tax cells are written as 0 rather than left empty, so every detail row is fully
                ' filled.
                XlsReport.Cell("**課税", 0, lineCounter).Value = 0
                XlsReport.Cell("**A課税支出", 0, lineCounter).Value = 0
                XlsReport.Cell("**B非課税支出", 0, lineCounter).Value = 0
                XlsReport.Cell("**C共通支出", 0, lineCounter).Value = 0
                XlsReport.Cell("**合計", 0, lineCounter).Value = 0
            End If

            ' Incremented after writing, so when the next check runs lineCounter equals the rows
            ' already on the current page.
            lineCounter = lineCounter + 1
        Next
        ' Closes whichever page is still open, including the single header page when the array was
        ' empty.
        XlsReport.Page.End()
        XlsReport.Report.End()

        ' プレビュー
        _viewerControl.DocumentTitle = ModuleReport.BaseInfo.repTitle(6)
        _viewerControl.EnableSave = True    ' 保存機能を使用する

        ' プレビュー表示
        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document
        ' When ExcelOut is False the viewer is shown as an MDI child of the parent form. When it
        ' is True the progress form is closed and the document goes straight to ExcelReportSave
        ' without being shown.
        If ModuleApplication.ExcelOut = False Then
            MDIFormMain.MDIChildShow(_viewerControl, _parentForm)
        Else
            OpenFormClose(frmProgress)
            ExcelReportSave(_viewerControl)
        End If
    End Sub
    ''' <summary>
    ''' Follows the same flow and paging as XlsPrint, but against the wider template whose tax
    ''' columns are split into _8, _10 and _K8 cells, with headers from the _Keigen page routines.
    ''' </summary>
    Public Sub XlsPrint_Keugen()
        Dim i As Integer = 0
        Dim pageCounter As Integer = 0
        Dim lineCounter As Integer = 0
        pageCounter = 1

        Dim data As ModuleReport.stShisyutu

        'エクセルレポート作成
        XlsReport.Report.Start()
        XlsReport.Report.File()
        'ヘッダー
        If NewPage = False Then
            NextPage_Keigen()
        Else
            NextPageRepeat_Keigen(pageCounter)
        End If

        '明細設定
        'データ行
        For i = 0 To ModuleReport.ShisyutuArray.Count - 1
            ' The break rule is the same as in XlsPrint: the check comes before the write, so no
            ' trailing blank page appears.
            If lineCounter >= _maxLines Then
                If NewPage = False Then
                    pageCounter = pageCounter + 1
                    lineCounter = 0
                    XlsReport.Page.End()
                    NextPage_Keigen()
                Else
                    pageCounter = pageCounter + 1
                    lineCounter = 0
                    NextPageRepeat_Keigen(pageCounter)
                End If
            End If
            data = CType(ModuleReport.ShisyutuArray.Item(i), ModuleReport.stShisyutu)
            'データ出力
            XlsReport.Cell("**経理区分名", 0, lineCounter).Value = data.GroupName1 & Chr(13) & Chr(10) & data.GroupName2
            ' TaxKubun above zero fills all split tax cells; otherwise they get the format and a
            ' 0.
            If ModuleReport.TaxKubun > 0 Then
                XlsReport.Cell("**T／B", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**内部取引等除去", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**内部取引等除去後", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**課税", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**A課税支出_8", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**A課税支出_10", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**A課税支出_K8", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**B非課税支出_8", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**B非課税支出_10", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**B非課税支出_K8", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**C共通支出_8", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**C共通支出_10", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**C共通支出_K8", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**合計", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat

                If ModuleReport.BaseInfo.repThousand = True Then
                    XlsReport.Cell("**T／B", 0, lineCounter).Value = data.Tb / ModuleReport.ThousandFigures
                    XlsReport.Cell("**内部取引等除去", 0, lineCounter).Value = data.Naibu / ModuleReport.ThousandFigures
                    XlsReport.Cell("**内部取引等除去後", 0, lineCounter).Value = data.TbTotal / ModuleReport.ThousandFigures
                    XlsReport.Cell("**課税", 0, lineCounter).Value = data.Kazei / ModuleReport.ThousandFigures
                    ' The _8 column adds the row's base amount to its _8 amount. With KazeiA = 100
                    ' and KazeiA_8 = 50, the cell shows 150, or 150 / ThousandFigures under
                    ' repThousand. The _10 and _K8 columns show only their own fields, and the B
                    ' and C groups follow the same rule.
                    XlsReport.Cell("**A課税支出_8", 0, lineCounter).Value = (data.KazeiA + data.KazeiA_8) / ModuleReport.ThousandFigures
                    XlsReport.Cell("**A課税支出_10", 0, lineCounter).Value = data.KazeiA_10 / ModuleReport.ThousandFigures
                    XlsReport.Cell("**A課税支出_K8", 0, lineCounter).Value = data.KazeiA_K8 / ModuleReport.ThousandFigures
                    XlsReport.Cell("**B非課税支出_8", 0, lineCounter).Value = (data.KazeiB + data.KazeiB_8) / ModuleReport.ThousandFigures
                    XlsReport.Cell("**B非課税支出_10", 0, lineCounter).Value = data.KazeiB_10 / ModuleReport.ThousandFigures
                    XlsReport.Cell("**B非課税支出_K8", 0, lineCounter).Value = data.KazeiB_K8 / ModuleReport.ThousandFigures
                    XlsReport.Cell("**C共通支出_8", 0, lineCounter).Value = (data.KazeiC + data.KazeiC_8) / ModuleReport.ThousandFigures
                    XlsReport.Cell("**C共通支出_10", 0, lineCounter).Value = data.KazeiC_10 / ModuleReport.ThousandFigures
                    XlsReport.Cell("**C共通支出_K8", 0, lineCounter).Value = data.KazeiC_K8 / ModuleReport.ThousandFigures
                    XlsReport.Cell("**合計", 0, lineCounter).Value = data.KazeiTotal / ModuleReport.ThousandFigures
                Else
                    XlsReport.Cell("**T／B", 0, lineCounter).Value = data.Tb
                    XlsReport.Cell("**内部取引等除去", 0, lineCounter).Value = data.Naibu
                    XlsReport.Cell("**内部取引等除去後", 0, lineCounter).Value = data.TbTotal
                    XlsReport.Cell("**課税", 0, lineCounter).Value = data.Kazei
                    ' In the unscaled branch too, the base and _8 amounts share the _8 cell.
                    XlsReport.Cell("**A課税支出_8", 0, lineCounter).Value = (data.KazeiA + data.KazeiA_8)
                    XlsReport.Cell("**A課税支出_10", 0, lineCounter).Value = data.KazeiA_10
                    XlsReport.Cell("**A課税支出_K8", 0, lineCounter).Value = data.KazeiA_K8
                    XlsReport.Cell("**B非課税支出_8", 0, lineCounter).Value = (data.KazeiB + data.KazeiB_8)
                    XlsReport.Cell("**B非課税支出_10", 0, lineCounter).Value = data.KazeiB_10
                    XlsReport.Cell("**B非課税支出_K8", 0, lineCounter).Value = data.KazeiB_K8
                    XlsReport.Cell("**C共通支出_8", 0, lineCounter).Value = (data.KazeiC + data.KazeiC_8)
                    XlsReport.Cell("**C共通支出_10", 0, lineCounter).Value = data.KazeiC_10
                    XlsReport.Cell("**C共通支出_K8", 0, lineCounter).Value = data.KazeiC_K8
                    XlsReport.Cell("**合計", 0, lineCounter).Value = data.KazeiTotal
                End If
            Else
                XlsReport.Cell("**T／B", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**内部取引等除去", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**内部取引等除去後", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**課税", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**A課税支出_8", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**A課税支出_10", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**A課税支出_K8", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**B非課税支出_8", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**B非課税支出_10", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**B非課税支出_K8", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**C共通支出_8", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**C共通支出_10", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**C共通支出_K8", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**合計", 0, lineCounter).Attr.Format = ModuleReport.BaseInfo.repFormat

                If ModuleReport.BaseInfo.repThousand = True Then
                    XlsReport.Cell("**T／B", 0, lineCounter).Value = data.Tb / ModuleReport.ThousandFigures
                    XlsReport.Cell("**内部取引等除去", 0, lineCounter).Value = data.Naibu / ModuleReport.ThousandFigures
                    XlsReport.Cell("**内部取引等除去後", 0, lineCounter).Value = data.TbTotal / ModuleReport.ThousandFigures
                Else
                    XlsReport.Cell("**T／B", 0, lineCounter).Value = data.Tb
                    XlsReport.Cell("**内部取引等除去", 0, lineCounter).Value = data.Naibu
                    XlsReport.Cell("**内部取引等除去後", 0, lineCounter).Value = data.TbTotal
                End If

                ' All eleven tax cells, 合計 included, are set to 0, so only the T/B columns carry
                ' amounts in this case.
                XlsReport.Cell("**課税", 0, lineCounter).Value = 0
                XlsReport.Cell("**A課税支出_8", 0, lineCounter).Value = 0
                XlsReport.Cell("**A課税支出_10", 0, lineCounter).Value = 0
                XlsReport.Cell("**A課税支出_K8", 0, lineCounter).Value = 0
                XlsReport.Cell("**B非課税支出_8", 0, lineCounter).Value = 0
                XlsReport.Cell("**B非課税支出_10", 0, lineCounter).Value = 0
                XlsReport.Cell("**B非課税支出_K8", 0, lineCounter).Value = 0
                XlsReport.Cell("**C共通支出_8", 0, lineCounter).Value = 0
                XlsReport.Cell("**C共通支出_10", 0, lineCounter).Value = 0
                XlsReport.Cell("**C共通支出_K8", 0, lineCounter).Value = 0
                XlsReport.Cell("**合計", 0, lineCounter).Value = 0
            End If

            lineCounter = lineCounter + 1
        Next
        ' Closes the last open page before the report is ended.
        XlsReport.Page.End()
        XlsReport.Report.End()

        ' プレビュー
        _viewerControl.DocumentTitle = ModuleReport.BaseInfo.repTitle(6)
        _viewerControl.EnableSave = True    ' 保存機能を使用する

        ' プレビュー表示
        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document
        ' The output choice is the same as in XlsPrint: an MDI preview, or a direct Excel save
        ' after the progress form closes.
        If ModuleApplication.ExcelOut = False Then
            MDIFormMain.MDIChildShow(_viewerControl, _parentForm)
        Else
            OpenFormClose(frmProgress)
            ExcelReportSave(_viewerControl)
        End If
    End Sub
    ''' <summary>
    ''' Writes the header on a new page: titles from repTitle(1) to repTitle(4), today's date as
    ''' yyyy.MM.dd at J3, and at J4 a unit label that must agree with the repThousand scaling the
    ''' loop uses for amounts.
    ''' </summary>
    Private Sub NextPage()
        ' Each call opens a new page from the sheet named in BaseInfo.ReportName, with "1" as the
        ' second argument; in the NewPage = False flow the caller ends the previous page before
        ' calling this.
        XlsReport.Page.Start(ModuleReport.BaseInfo.ReportName.SheetName, "1")
        'ヘッダー
        XlsReport.Cell("B2").Value = ModuleReport.BaseInfo.repTitle(2)
        XlsReport.Cell("B3").Value = ModuleReport.BaseInfo.repTitle(4)
        XlsReport.Cell("C3").Value = ModuleReport.BaseInfo.repTitle(1)
        XlsReport.Cell("C4").Value = ModuleReport.BaseInfo.repTitle(3)
        XlsReport.Cell("J3").Value = Now.ToString("yyyy.MM.dd")
        If ModuleReport.BaseInfo.repThousand = False Then
            XlsReport.Cell("J4").Value = "（単位：円）"
        Else
            XlsReport.Cell("J4").Value = "（単位：千円）"
        End If
    End Sub
    ''' <summary>
    ''' Writes the header for the wide layout. The title cells match NextPage, but the date and unit
    ''' label go to Y3 and Y4, which are right-aligned before their values are set.
    ''' </summary>
    Private Sub NextPage_Keigen()
        XlsReport.Page.Start(ModuleReport.BaseInfo.ReportName.SheetName, "1")
        'ヘッダー
        XlsReport.Cell("B2").Value = ModuleReport.BaseInfo.repTitle(2)
        XlsReport.Cell("B3").Value = ModuleReport.BaseInfo.repTitle(4)
        XlsReport.Cell("C3").Value = ModuleReport.BaseInfo.repTitle(1)
        XlsReport.Cell("C4").Value = ModuleReport.BaseInfo.repTitle(3)
        XlsReport.Cell("Y3").Attr.HorizontalAlignment = AdvanceSoftware.VBReport7.HorizontalAlignment.Right
        XlsReport.Cell("Y3").Value = Now.ToString("yyyy.MM.dd")
        If ModuleReport.BaseInfo.repThousand = False Then
            XlsReport.Cell("Y4").Attr.HorizontalAlignment = AdvanceSoftware.VBReport7.HorizontalAlignment.Right
            XlsReport.Cell("Y4").Value = "（単位：円）"
        Else
            XlsReport.Cell("Y4").Attr.HorizontalAlignment = AdvanceSoftware.VBReport7.HorizontalAlignment.Right
            XlsReport.Cell("Y4").Value = "（単位：千円）"
        End If
    End Sub
    ''' <summary>
    ''' Opens page 1 with Page.Start and later pages with Page.Next(True), then repeats template
    ''' rows 1 to 26 and fills the header. When ExcelOut is True, pages after the first take the
    ''' Else branch instead.
    ''' </summary>
    Private Sub NextPageRepeat(ByVal nextpage As Integer)
        If nextpage = 1 OrElse ModuleApplication.ExcelOut = False Then
            If nextpage = 1 Then
                XlsReport.Page.Start(ModuleReport.BaseInfo.ReportName.SheetName, "1")
            Else
                XlsReport.Page.Next(True)
            End If
            ' Rows 1 to 26 include the header cells B2 to J4, so the header values are written
            ' after the repeat.
            XlsReport.Page.Repeat(1, 26)
            'ヘッダー
            XlsReport.Cell("B2").Value = ModuleReport.BaseInfo.repTitle(2)
            XlsReport.Cell("B3").Value = ModuleReport.BaseInfo.repTitle(4)
            XlsReport.Cell("C3").Value = ModuleReport.BaseInfo.repTitle(1)
            XlsReport.Cell("C4").Value = ModuleReport.BaseInfo.repTitle(3)
            XlsReport.Cell("J3").Value = Now.ToString("yyyy.MM.dd")
            If ModuleReport.BaseInfo.repThousand = False Then
                XlsReport.Cell("J4").Value = "（単位：円）"
            Else
                XlsReport.Cell("J4").Value = "（単位：千円）"
            End If
        Else
            ' On Excel output from page 2 onward, only rows 8 to 26 are repeated, which leaves out
            ' the rows holding the header cells, and no header values are written.
            XlsReport.Page.Next(True)
            XlsReport.Page.Repeat(8, 26)
        End If
    End Sub
    ''' <summary>
    ''' Same as NextPageRepeat, but for the wide template: the block runs to row 36, and on Excel
    ''' output later pages repeat rows 8 to 36 only.
    ''' </summary>
    Private Sub NextPageRepeat_Keigen(ByVal nextpage As Integer)
        If nextpage = 1 OrElse ModuleApplication.ExcelOut = False Then
            If nextpage = 1 Then
                XlsReport.Page.Start(ModuleReport.BaseInfo.ReportName.SheetName, "1")
            Else
                XlsReport.Page.Next(True)
            End If
            ' The header cells, including Y3 and Y4, lie inside rows 1 to 36, so they are filled
            ' after this repeat.
            XlsReport.Page.Repeat(1, 36)
            'ヘッダー
            XlsReport.Cell("B2").Value = ModuleReport.BaseInfo.repTitle(2)
            XlsReport.Cell("B3").Value = ModuleReport.BaseInfo.repTitle(4)
            XlsReport.Cell("C3").Value = ModuleReport.BaseInfo.repTitle(1)
            XlsReport.Cell("C4").Value = ModuleReport.BaseInfo.repTitle(3)
            XlsReport.Cell("Y3").Attr.HorizontalAlignment = AdvanceSoftware.VBReport7.HorizontalAlignment.Right
            XlsReport.Cell("Y3").Value = Now.ToString("yyyy.MM.dd")
            If ModuleReport.BaseInfo.repThousand = False Then
                XlsReport.Cell("Y4").Attr.HorizontalAlignment = AdvanceSoftware.VBReport7.HorizontalAlignment.Right
                XlsReport.Cell("Y4").Value = "（単位：円）"
            Else
                XlsReport.Cell("Y4").Attr.HorizontalAlignment = AdvanceSoftware.VBReport7.HorizontalAlignment.Right
                XlsReport.Cell("Y4").Value = "（単位：千円）"
            End If
        Else
            ' Later pages on Excel output skip the header rows and write no header values.
            XlsReport.Page.Next(True)
            XlsReport.Page.Repeat(8, 36)
        End If
    End Sub
End Class
