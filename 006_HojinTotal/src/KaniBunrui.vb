' Builds a summary table report from the records in RPT.SyunyuArray using a VB-Report Excel
' template, then passes the finished document to a preview form or to an Excel save. The
' constructor binds the template file and clears the viewer. A caller then runs either XlsPrint,
' which fills one column per category, or XlsPrint_Keigen, which splits each category into _8, _10
' and _K8 columns. Both methods start the report, open the first page through a page helper, and
' write one row per record. They move to a new page whenever the row counter passes MaxLines, then
' end the page and report before handing the document to the viewer. Heading text, number format
' and the thousands switch all come from RPT.BaseInfo, so it must be filled before printing.
Imports JT = HojinTotal.ModuleApplication
Imports RPT = HojinTotal.ModuleReport

Public Class KaniBunrui
    Private _viewerControl As PPLib.frmPreview '出力するPreviewコントロールのインスタンス
    Private _maxCols As Integer = 12
    ''' <summary>
    ''' Holds the highest zero-based row offset written on one page. With 19, offsets 0 through 19
    ''' are filled, which is 20 rows per page before a break.
    ''' </summary>
    Private _maxLines As Integer = 19
    Private _parentForm As Form
    Private _Year As Integer
    Private _Month As Integer
    ''' <summary>
    ''' Chooses the page helper in XlsPrint. True uses NextPageRepeat, which repeats a template
    ''' block. False uses NextPage, with an explicit Page.End before each new page.
    ''' </summary>
    Private NewPage As Boolean = True

    ''' <summary>
    ''' Creates a new report object bound to the given template file and keeps the viewer and parent
    ''' form for the print methods. The year and month are stored as given.
    ''' </summary>
    Sub New(ByVal xlsFilename As String, ByVal ParentForm As System.Windows.Forms.Form,
            ByVal viewerControl As PPLib.frmPreview, ByVal setYear As Integer, ByVal setMonth As Integer)

        'レポート設定ファイルを読み込む
        XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport
        XlsReport.FileName = xlsFilename

        _parentForm = ParentForm
        _viewerControl = viewerControl
        ' Clearing the viewer drops any document from an earlier run before this report's document
        ' is assigned at the end of a print method.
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
    ''' The value is compared with &gt; in both print loops. MaxLines = 0 therefore still puts one
    ''' row on each page: row 0 is written, then LineCnt 1 &gt; 0 forces a break.
    ''' </summary>
    Public Property MaxLines() As Integer
        Get
            Return Me._maxLines
        End Get
        Set(ByVal Value As Integer)
            Me._maxLines = Value
        End Set
    End Property


    '*********************************************************
    '処理概要：一覧表の本処理を開始する
    '戻り値　：なし
    '*********************************************************
    Public Sub XlsPrint()
        Dim i As Integer = 0
        '-----<tag202>-----<s>-----<005>-----
        Dim ShotaxTtl As Long
        '-----<tag202>-----<e>-----<005>-----
        Dim LineCnt As Integer = 0
        Dim PageCount As Integer = 1

        '１件ずつレポートに出力
        '-----<tag202>-----<s>-----<005>-----＜種類数＞
        XlsReport.Report.Start()    ' レポート作成開始
        ' Start and File must run before any Page or Cell call. The first page is opened next even
        ' when SyunyuArray is empty, so an empty list still yields one page carrying only the
        ' headings.
        XlsReport.Report.File()     ' ファイル設定

        If NewPage = False Then
            NextPage()
        Else
            NextPageRepeat(PageCount)
        End If
        '-----<tag202>-----<e>-----<005>-----

        Dim r As RPT.stSyunyu
        For i = 0 To RPT.SyunyuArray.Count - 1
            ' The check runs before a row is written. With _maxLines 19, the record at i = 20
            ' finds LineCnt = 20, opens page 2 and lands at row offset 0.
            If LineCnt > _maxLines Then
                If NewPage = False Then
                    PageCount += 1
                    LineCnt = 0
                    ' This branch closes the current page before NextPage starts a fresh one. The
                    ' other branch relies on Page.Next inside NextPageRepeat instead.
                    XlsReport.Page.End()
                    NextPage()
                Else
                    PageCount += 1
                    LineCnt = 0
                    NextPageRepeat(PageCount)
                End If
            End If

            ' Unboxes each stored element into the stSyunyu structure before its fields are read.
            r = CType(RPT.SyunyuArray(i), RPT.stSyunyu)
            ' Both group names share one cell, split by a line break. The cell is addressed as the
            ' named template cell offset down by LineCnt rows.
            XlsReport.Cell("**経理区分名", 0, LineCnt).Value = r.GroupName1 + vbNewLine + r.GroupName2
            '-----<tag202>-----<s>-----<005>-----
            ShotaxTtl = r.Kazei111 + r.Kazei112 + r.Kazei113 + r.Kazei114 + r.Kazei115
            ' ShotaxTtl is the sum of the six Kazei11x fields and is reassigned for every record,
            ' so nothing carries over between rows. For example, 100, 200, 0, 0, 50 and 30 give
            ' 380 in the 課税 column. 非課税 and 不課税 are not part of it.
            ShotaxTtl = ShotaxTtl + r.Kazei116

            ' The number format is applied to each row's cells before their values are set. Every
            ' row is a new cell offset, so the format has to be set again for each record.
            XlsReport.Cell("**T／B", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**内部取引等除去", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**内部取引等除去後", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat

            XlsReport.Cell("**課税", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**第1種", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**第2種", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**第3種", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**第4種", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**第5種", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**非課税", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**不課税", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**第6種", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat


            ' With the thousands switch on, every amount, including the computed total, is divided
            ' by RPT.ThousandFigures. The / operator does not truncate, so how the value is
            ' rounded on the page depends on the format set above.
            If RPT.BaseInfo.repThousand = True Then
                XlsReport.Cell("**T／B", 0, LineCnt).Value = r.Tb / RPT.ThousandFigures
                XlsReport.Cell("**内部取引等除去", 0, LineCnt).Value = r.Naibu / RPT.ThousandFigures
                XlsReport.Cell("**内部取引等除去後", 0, LineCnt).Value = r.TbTotal / RPT.ThousandFigures

                XlsReport.Cell("**課税", 0, LineCnt).Value = ShotaxTtl / RPT.ThousandFigures
                XlsReport.Cell("**第1種", 0, LineCnt).Value = r.Kazei111 / RPT.ThousandFigures
                XlsReport.Cell("**第2種", 0, LineCnt).Value = r.Kazei112 / RPT.ThousandFigures
                XlsReport.Cell("**第3種", 0, LineCnt).Value = r.Kazei113 / RPT.ThousandFigures
                XlsReport.Cell("**第4種", 0, LineCnt).Value = r.Kazei114 / RPT.ThousandFigures
                XlsReport.Cell("**第5種", 0, LineCnt).Value = r.Kazei115 / RPT.ThousandFigures
                XlsReport.Cell("**非課税", 0, LineCnt).Value = r.HiKazei / RPT.ThousandFigures
                XlsReport.Cell("**不課税", 0, LineCnt).Value = r.FuKazei / RPT.ThousandFigures
                XlsReport.Cell("**第6種", 0, LineCnt).Value = r.Kazei116 / RPT.ThousandFigures
            Else
                XlsReport.Cell("**T／B", 0, LineCnt).Value = r.Tb
                XlsReport.Cell("**内部取引等除去", 0, LineCnt).Value = r.Naibu
                XlsReport.Cell("**内部取引等除去後", 0, LineCnt).Value = r.TbTotal

                XlsReport.Cell("**課税", 0, LineCnt).Value = ShotaxTtl
                XlsReport.Cell("**第1種", 0, LineCnt).Value = r.Kazei111
                XlsReport.Cell("**第2種", 0, LineCnt).Value = r.Kazei112
                XlsReport.Cell("**第3種", 0, LineCnt).Value = r.Kazei113
                XlsReport.Cell("**第4種", 0, LineCnt).Value = r.Kazei114
                XlsReport.Cell("**第5種", 0, LineCnt).Value = r.Kazei115
                XlsReport.Cell("**非課税", 0, LineCnt).Value = r.HiKazei
                XlsReport.Cell("**不課税", 0, LineCnt).Value = r.FuKazei
                XlsReport.Cell("**第6種", 0, LineCnt).Value = r.Kazei116
            End If
            '-----<tag202>-----<e>-----<005>-----
            LineCnt += 1
        Next

        ' レポートの作成を終了する
        XlsReport.Page.End()
        ' The report must be ended before its Document and page count are read below.
        XlsReport.Report.End()

        'Viewerコントロールにイメージを設定し、表示
        _viewerControl.DocumentTitle = RPT.BaseInfo.repTitle(6)
        _viewerControl.EnableSave = True
        ' Read after Report.End, so the count covers every page opened by the loop.
        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document

        ' Preview mode opens the viewer as a child of the parent form. Excel mode closes the
        ' progress form and saves the document instead of showing it.
        If ExcelOut = False Then
            MDIFormMain.MDIChildShow(_viewerControl, _parentForm)
        Else
            OpenFormClose(frmProgress)
            ExcelReportSave(_viewerControl)
        End If

    End Sub

    '*********************************************************
    '処理概要：一覧表（税率区分別）の本処理を開始する
    '戻り値　：なし
    '*********************************************************
    Public Sub XlsPrint_Keigen()
        Dim i As Integer = 0
        Dim ShotaxTtl As Long
        Dim LineCnt As Integer = 0
        Dim PageCount As Integer = 1

        '１件ずつレポートに出力
        XlsReport.Report.Start()    ' レポート作成開始
        XlsReport.Report.File()     ' ファイル設定

        ' Only the repeat-style helper exists for this layout, so NewPage is not consulted and
        ' page breaks never call Page.End between pages.
        NextPageRepeat_Keigen(PageCount)

        Dim r As RPT.stSyunyu
        For i = 0 To RPT.SyunyuArray.Count - 1
            If LineCnt > _maxLines Then
                PageCount += 1
                LineCnt = 0
                NextPageRepeat_Keigen(PageCount)
            End If

            r = CType(RPT.SyunyuArray(i), RPT.stSyunyu)
            XlsReport.Cell("**経理区分名", 0, LineCnt).Value = r.GroupName1 + vbNewLine + r.GroupName2
            ShotaxTtl = r.Kazei111 + r.Kazei112 + r.Kazei113 + r.Kazei114 + r.Kazei115
            ShotaxTtl = ShotaxTtl + r.Kazei116
            ' Adds the eighteen Kazei11xy sub-fields to the six base fields. The total therefore
            ' equals the sum of the eighteen category cells written below. For example, Kazei111 =
            ' 500 and Kazei1111 = 300 with everything else zero gives 800 in both 課税 and 第1種_8.
            ShotaxTtl = ShotaxTtl + (r.Kazei1111 + r.Kazei1112 + r.Kazei1113 + r.Kazei1121 + r.Kazei1122 + r.Kazei1123 +
                                     r.Kazei1131 + r.Kazei1132 + r.Kazei1133 + r.Kazei1141 + r.Kazei1142 + r.Kazei1143 +
                                     r.Kazei1151 + r.Kazei1152 + r.Kazei1153 + r.Kazei1161 + r.Kazei1162 + r.Kazei1163)

            XlsReport.Cell("**T／B", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**内部取引等除去", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**内部取引等除去後", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**課税", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**第1種_8", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**第1種_10", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**第1種_K8", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**第2種_8", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**第2種_10", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**第2種_K8", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**第3種_8", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**第3種_10", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**第3種_K8", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**第4種_8", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**第4種_10", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**第4種_K8", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**第5種_8", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**第5種_10", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**第5種_K8", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**第6種_8", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**第6種_10", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**第6種_K8", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**非課税", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat
            XlsReport.Cell("**不課税", 0, LineCnt).Attr.Format = RPT.BaseInfo.repFormat

            If RPT.BaseInfo.repThousand = True Then
                XlsReport.Cell("**T／B", 0, LineCnt).Value = r.Tb / RPT.ThousandFigures
                XlsReport.Cell("**内部取引等除去", 0, LineCnt).Value = r.Naibu / RPT.ThousandFigures
                XlsReport.Cell("**内部取引等除去後", 0, LineCnt).Value = r.TbTotal / RPT.ThousandFigures

                XlsReport.Cell("**課税", 0, LineCnt).Value = ShotaxTtl / RPT.ThousandFigures
                ' Each _8 column merges the base field with its first sub-field, for example
                ' Kazei111 + Kazei1111. The _10 and _K8 columns each show a single sub-field.
                XlsReport.Cell("**第1種_8", 0, LineCnt).Value = (r.Kazei111 + r.Kazei1111) / RPT.ThousandFigures
                XlsReport.Cell("**第1種_10", 0, LineCnt).Value = r.Kazei1112 / RPT.ThousandFigures
                XlsReport.Cell("**第1種_K8", 0, LineCnt).Value = r.Kazei1113 / RPT.ThousandFigures
                XlsReport.Cell("**第2種_8", 0, LineCnt).Value = (r.Kazei112 + r.Kazei1121) / RPT.ThousandFigures
                XlsReport.Cell("**第2種_10", 0, LineCnt).Value = r.Kazei1122 / RPT.ThousandFigures
                XlsReport.Cell("**第2種_K8", 0, LineCnt).Value = r.Kazei1123 / RPT.ThousandFigures
                XlsReport.Cell("**第3種_8", 0, LineCnt).Value = (r.Kazei113 + r.Kazei1131) / RPT.ThousandFigures
                XlsReport.Cell("**第3種_10", 0, LineCnt).Value = r.Kazei1132 / RPT.ThousandFigures
                XlsReport.Cell("**第3種_K8", 0, LineCnt).Value = r.Kazei1133 / RPT.ThousandFigures
                XlsReport.Cell("**第4種_8", 0, LineCnt).Value = (r.Kazei114 + r.Kazei1141) / RPT.ThousandFigures
                XlsReport.Cell("**第4種_10", 0, LineCnt).Value = r.Kazei1142 / RPT.ThousandFigures
                XlsReport.Cell("**第4種_K8", 0, LineCnt).Value = r.Kazei1143 / RPT.ThousandFigures
                XlsReport.Cell("**第5種_8", 0, LineCnt).Value = (r.Kazei115 + r.Kazei1151) / RPT.ThousandFigures
                XlsReport.Cell("**第5種_10", 0, LineCnt).Value = r.Kazei1152 / RPT.ThousandFigures
                XlsReport.Cell("**第5種_K8", 0, LineCnt).Value = r.Kazei1153 / RPT.ThousandFigures
                XlsReport.Cell("**第6種_8", 0, LineCnt).Value = (r.Kazei116 + r.Kazei1161) / RPT.ThousandFigures
                XlsReport.Cell("**第6種_10", 0, LineCnt).Value = r.Kazei1162 / RPT.ThousandFigures
                XlsReport.Cell("**第6種_K8", 0, LineCnt).Value = r.Kazei1163 / RPT.ThousandFigures
                XlsReport.Cell("**非課税", 0, LineCnt).Value = r.HiKazei / RPT.ThousandFigures
                XlsReport.Cell("**不課税", 0, LineCnt).Value = r.FuKazei / RPT.ThousandFigures
            Else
                XlsReport.Cell("**T／B", 0, LineCnt).Value = r.Tb
                XlsReport.Cell("**内部取引等除去", 0, LineCnt).Value = r.Naibu
                XlsReport.Cell("**内部取引等除去後", 0, LineCnt).Value = r.TbTotal

                XlsReport.Cell("**課税", 0, LineCnt).Value = ShotaxTtl
                ' Same column split as the thousands branch, written as raw amounts.
                XlsReport.Cell("**第1種_8", 0, LineCnt).Value = r.Kazei111 + r.Kazei1111
                XlsReport.Cell("**第1種_10", 0, LineCnt).Value = r.Kazei1112
                XlsReport.Cell("**第1種_K8", 0, LineCnt).Value = r.Kazei1113
                XlsReport.Cell("**第2種_8", 0, LineCnt).Value = r.Kazei112 + r.Kazei1121
                XlsReport.Cell("**第2種_10", 0, LineCnt).Value = r.Kazei1122
                XlsReport.Cell("**第2種_K8", 0, LineCnt).Value = r.Kazei1123
                XlsReport.Cell("**第3種_8", 0, LineCnt).Value = r.Kazei113 + r.Kazei1131
                XlsReport.Cell("**第3種_10", 0, LineCnt).Value = r.Kazei1132
                XlsReport.Cell("**第3種_K8", 0, LineCnt).Value = r.Kazei1133
                XlsReport.Cell("**第4種_8", 0, LineCnt).Value = r.Kazei114 + r.Kazei1141
                XlsReport.Cell("**第4種_10", 0, LineCnt).Value = r.Kazei1142
                XlsReport.Cell("**第4種_K8", 0, LineCnt).Value = r.Kazei1143
                XlsReport.Cell("**第5種_8", 0, LineCnt).Value = r.Kazei115 + r.Kazei1151
                XlsReport.Cell("**第5種_10", 0, LineCnt).Value = r.Kazei1152
                XlsReport.Cell("**第5種_K8", 0, LineCnt).Value = r.Kazei1153
                XlsReport.Cell("**第6種_8", 0, LineCnt).Value = r.Kazei116 + r.Kazei1161
                XlsReport.Cell("**第6種_10", 0, LineCnt).Value = r.Kazei1162
                XlsReport.Cell("**第6種_K8", 0, LineCnt).Value = r.Kazei1163
                XlsReport.Cell("**非課税", 0, LineCnt).Value = r.HiKazei
                XlsReport.Cell("**不課税", 0, LineCnt).Value = r.FuKazei
            End If
            LineCnt += 1
        Next

        ' レポートの作成を終了する
        XlsReport.Page.End()
        XlsReport.Report.End()

        'Viewerコントロールにイメージを設定し、表示
        _viewerControl.DocumentTitle = RPT.BaseInfo.repTitle(6)
        _viewerControl.EnableSave = True
        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document

        If ExcelOut = False Then
            MDIFormMain.MDIChildShow(_viewerControl, _parentForm)
        Else
            OpenFormClose(frmProgress)
            ExcelReportSave(_viewerControl)
        End If

    End Sub
    '*********************************************************
    '処理概要：ページを開始し見出しを出力する
    '戻り値　：なし
    '*********************************************************
    Private Sub NextPage()
        ' Opens a page on the template sheet named by RPT.BaseInfo.ReportName.SheetName and fills
        ' the heading cells. This layout's addresses (B2 to C4, M4, L5) differ from those used by
        ' NextPageRepeat.
        XlsReport.Page.Start(RPT.BaseInfo.ReportName.SheetName, "1")    ' 印刷ページの設定

        XlsReport.Cell("B2").Value = RPT.BaseInfo.repTitle(2) '会社名
        XlsReport.Cell("B3").Value = RPT.BaseInfo.repTitle(4) '表題
        XlsReport.Cell("C3").Value = RPT.BaseInfo.repTitle(1) '事業所名
        XlsReport.Cell("C4").Value = RPT.BaseInfo.repTitle(3) 'タイトル

        ' The current date is formatted as a four-digit year, two-digit month and day separated by
        ' dots. It is read each time a page starts.
        XlsReport.Cell("M4").Value = Now.ToString("yyyy.MM.dd")

        ' The unit label follows the same repThousand switch the print methods use to decide
        ' whether to divide amounts.
        If RPT.BaseInfo.repThousand = False Then
            XlsReport.Cell("L5").Value = "（単位：円）"
        Else
            XlsReport.Cell("L5").Value = "（単位：千円）"
        End If
    End Sub

    ''' <summary>
    ''' Starts the sheet when nextpage is 1 and otherwise advances to a new page. It repeats the
    ''' template block and, in most cases, rewrites the heading cells.
    ''' </summary>
    Private Sub NextPageRepeat(ByVal nextpage As Integer)

        ' The full heading block is produced for page 1 in every mode, and for every page in
        ' preview mode. Only Excel output from page 2 on takes the shorter path below.
        If nextpage = 1 OrElse ExcelOut = False Then
            If nextpage = 1 Then
                XlsReport.Page.Start(RPT.BaseInfo.ReportName.SheetName, "1")
            Else
                XlsReport.Page.Next(True)
            End If

            ' Repeats template rows 1 to 28, which include the heading rows filled just after.
            XlsReport.Page.Repeat(1, 28)

            XlsReport.Cell("A2").Value = RPT.BaseInfo.repTitle(2) '会社名
            XlsReport.Cell("A3").Value = RPT.BaseInfo.repTitle(4) '表題
            XlsReport.Cell("B3").Value = RPT.BaseInfo.repTitle(1) '事業所名
            XlsReport.Cell("B4").Value = RPT.BaseInfo.repTitle(3) 'タイトル
            XlsReport.Cell("N3").Value = Now.ToString("yyyy.MM.dd")

            If RPT.BaseInfo.repThousand = False Then
                XlsReport.Cell("N4").Value = "（単位：円）"
            Else
                XlsReport.Cell("N4").Value = "（単位：千円）"
            End If

        Else
            ' For Excel output after page 1, only rows 8 to 28 are repeated and no heading cells
            ' are written. The title, date and unit therefore appear once, at the top of the
            ' sheet.
            XlsReport.Page.Next(True)
            XlsReport.Page.Repeat(8, 28)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors NextPageRepeat for the wider layout split by tax-rate class. Its block runs to row
    ''' 36, and the date and unit sit in column Y.
    ''' </summary>
    Private Sub NextPageRepeat_Keigen(ByVal nextpage As Integer)

        If nextpage = 1 OrElse ExcelOut = False Then
            If nextpage = 1 Then
                XlsReport.Page.Start(RPT.BaseInfo.ReportName.SheetName, "1")
            Else
                XlsReport.Page.Next(True)
            End If

            XlsReport.Page.Repeat(1, 36)

            XlsReport.Cell("A2").Value = RPT.BaseInfo.repTitle(2) '会社名
            XlsReport.Cell("A3").Value = RPT.BaseInfo.repTitle(4) '表題
            XlsReport.Cell("B3").Value = RPT.BaseInfo.repTitle(1) '事業所名
            XlsReport.Cell("B4").Value = RPT.BaseInfo.repTitle(3) 'タイトル
            ' The alignment is set on each heading cell before its value, and again in both unit
            ' branches, so the date and unit cells get the same alignment.
            XlsReport.Cell("Y3").Attr.HorizontalAlignment = 23
            XlsReport.Cell("Y3").Value = Now.ToString("yyyy.MM.dd")

            If RPT.BaseInfo.repThousand = False Then
                XlsReport.Cell("Y4").Attr.HorizontalAlignment = 23
                XlsReport.Cell("Y4").Value = "（単位：円）"
            Else
                XlsReport.Cell("Y4").Attr.HorizontalAlignment = 23
                XlsReport.Cell("Y4").Value = "（単位：千円）"
            End If

        Else
            XlsReport.Page.Next(True)
            ' The Excel continuation again skips rows 1 to 7, so this layout's headings also
            ' appear only on the first page.
            XlsReport.Page.Repeat(8, 36)
        End If
    End Sub

End Class
