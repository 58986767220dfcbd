' Builds two tabular reports on an Excel template from the rows of KamokuJouhouArray and hands
' each finished document to a preview form. SyusiKessan prints budget, settlement and difference
' for each account, and JigyouKessan prints current year, previous year and change. In both
' classes the constructor creates the XlsReport object and clears the viewer. XlsPrint then starts
' the report, lays out page one through a page helper, writes one sheet row per array entry and
' breaks pages every _maxLines rows. It ends by showing the preview or saving to Excel.
Imports AdvanceSoftware.VBReport7.Xls

Public Class SyusiKessan
#Region "enum"
    ' 科目属性
    Private Enum enumYobiKamoku As Integer
        ''' <summary>
        ''' None marks ordinary rows whose three amounts print as numbers; Yobi and YobiFurikae
        ''' replace some amount cells with a dash and change how the difference is computed.
        ''' </summary>
        None = 0
        Yobi = 1           ' 予備費及び予備金
        YobiFurikae = 2    ' 予備費及び予備金から
    End Enum
#End Region

#Region "メンバー変数"
    ' Viewerコントロール
    Private _viewerControl As PPLib.frmPreview
    ' ページの最大列数（デフォルト:4）
    Private _maxCols As Integer = 4
    ' ページの最大行数（デフォルト:50）
    Private _maxLines As Integer = 50
    ' 親Form
    Private _parentForm As Form
    ' 改ページ
    Private NewPage As Boolean = True
#End Region

    '**************************************************************
    '*　機能：コンストラクタ
    '*　引数：String:xlsFilename, Form:parentForm, frmPreview:viewerControl
    '*　戻値：なし
    '*　機能：
    '*　備考：
    '**************************************************************
    Public Sub New(ByVal xlsFilename As String, ByVal ParentForm As Form, ByVal viewerControl As PPLib.frmPreview)

        ' Xlsレポート初期化
        XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport()
        ' A new XlsReport is created on every construction, so any later XlsPrint call writes into
        ' a fresh report built on this workbook file.
        XlsReport.FileName = xlsFilename

        _parentForm = ParentForm
        ' The viewer is only filled at the end of XlsPrint, where its title, page count and
        ' document are set.
        _viewerControl = viewerControl

        ' プレビューコントロールを一新します
        _viewerControl.ViewerControl1.Clear()

    End Sub

#Region "プロパティー"

    ' 最大列数
    Public Property MaxCols() As Integer
        Get
            Return _maxCols
        End Get
        Set(ByVal value As Integer)
            _maxCols = value
        End Set
    End Property

    ' 最大行数
    Public Property MaxLines() As Integer
        Get
            Return _maxLines
        End Get
        Set(ByVal value As Integer)
            ' XlsPrint breaks to a new page once the row counter passes this value minus one, and
            ' the Repeat row spans in the page helper grow with it.
            _maxLines = value
        End Set
    End Property

#End Region

    '****************************************************************
    '　機能： モジュール共通出力ルーチン（Excel用）
    '　返値： なし
    '　機能： 帳票イメージの作成
    '　備考： モジュール全体で使用
    '****************************************************************
    Public Sub XlsPrint()
        Dim row As Integer
        Dim i As Integer
        ' 列位置
        Dim clm As Integer = 0
        ' 行位置
        Dim line As Integer = 0
        ' Page numbers start at 1; the page helpers treat 1 as the first page, which gets
        ' Page.Start and the full header.
        Dim nextpage As Integer
        Dim SK As ModuleReport.stKamokuJyouhou
        ' 線を均一に出力するためのダミー変数
        Dim intDummy As Integer
        ' 予備科目
        Dim iYobiKamoku As enumYobiKamoku
        Dim iYobiSagaku As Long = 0

        ' 残高ワーク
        Dim lngKakusyuZanRuikei As Long
        Dim SKWork As ModuleReport.stKamokuJyouhou

        ' レポートスタート
        XlsReport.Report.Start()
        ' Report.Start and Report.File run once, before any page is opened; every Page and Cell
        ' call below relies on that order.
        XlsReport.Report.File()

        nextpage = 1
        ' NewPage starts True and nothing in this class assigns it, so here and at every break the
        ' Repeat-style helper is the one that runs.
        If NewPage = False Then
            Call SyusiKessanNextPage(nextpage)
        Else
            Call SyusiKessanNextPageRepeat(nextpage)
        End If

        ' Runs before the loop, which then reads KamokuJouhouArray row by row.
        ModuleReport.Public_GetKamokuKoteiCodeArry(False, -1)
        intDummy = 0

        For row = 0 To KamokuJouhouArray.Count - 1
            If line > _maxLines - 1 Then
                If NewPage = False Then
                    nextpage = nextpage + 1
                    ' 行位置のクリア
                    line = 0
                    ' Page.End is called between pages only on this path; the Repeat path moves on
                    ' with Page.Next instead.
                    XlsReport.Page.End()
                    Call SyusiKessanNextPage(nextpage)
                Else
                    ' ページを次ページに進める
                    nextpage = nextpage + 1
                    ' 行位置のクリア
                    line = 0
                    Call SyusiKessanNextPageRepeat(nextpage)
                End If
            End If

            SK = KamokuJouhouArray.Item(row)

            If line < _maxLines - 1 Then
                XlsReport.Cell("B" & line + 6 & ":" & "F" & line + 6).Attr.LineBottom(CType(117440512, AdvanceSoftware.VBReport7.BorderStyle), CType(1879048192, AdvanceSoftware.VBReport7.xlColor))
            End If

            'データの印刷
            If SK.Code = 60000 OrElse SK.Code = 70000 Then
                XlsReport.Cell("**科目名", clm, line).Value = SK.Name
            Else
                XlsReport.Cell("**科目名", clm, line).Value = ModuleReport.PrintKamokuName(SK.Type, SK.Name)
            End If

            ' Only rows with a positive code get amounts. Rows with code 0 or below print just the
            ' name, plus the shading below if they qualify.
            If SK.Code > 0 Then
                ' The difference is budget minus settlement: ZenZan 500000 and ZanRuikei 420000
                ' give 80000.
                lngKakusyuZanRuikei = SK.ZenZan - SK.ZanRuikei
                iYobiSagaku = 0

                If SK.Code = 980300 Then
                    iYobiKamoku = enumYobiKamoku.Yobi
                    ' The bounds check keeps the last row from reading past the array. If the next
                    ' row is 980350, its own difference is added: 1000 from this row plus -300
                    ' from the next prints 700 here.
                    If row < KamokuJouhouArray.Count - 1 Then
                        SKWork = KamokuJouhouArray.Item(row + 1)
                        If SKWork.Code = 980350 Then
                            lngKakusyuZanRuikei = lngKakusyuZanRuikei + (SKWork.ZenZan - SKWork.ZanRuikei)
                        End If
                    End If
                ElseIf SK.Code = 980350 Then
                    ' The 980350 row still shows its own budget, but both its settlement and
                    ' difference cells become dashes, since its difference was already folded into
                    ' the 980300 row above.
                    iYobiKamoku = enumYobiKamoku.YobiFurikae
                Else
                    iYobiKamoku = enumYobiKamoku.None
                End If

                XlsReport.Cell("**予算額", clm, line).Attr.Format = ModuleReport.BaseInfo.repFormat
                ' Dash cells get an empty number format and an explicit horizontal alignment, so
                ' the text "-" is not shaped by the numeric format.
                If iYobiKamoku = enumYobiKamoku.None Then
                    XlsReport.Cell("**予算額", clm, line).Attr.Format = ModuleReport.BaseInfo.repFormat
                    XlsReport.Cell("**決算額", clm, line).Attr.Format = ModuleReport.BaseInfo.repFormat
                    XlsReport.Cell("**差異", clm, line).Attr.Format = ModuleReport.BaseInfo.repFormat
                ElseIf iYobiKamoku = enumYobiKamoku.Yobi Then
                    XlsReport.Cell("**予算額", clm, line).Attr.Format = ModuleReport.BaseInfo.repFormat
                    XlsReport.Cell("**決算額", clm, line).Attr.Format = ""
                    XlsReport.Cell("**決算額", clm, line).Attr.HorizontalAlignment = CType(22, AdvanceSoftware.VBReport7.HorizontalAlignment)

                    XlsReport.Cell("**差異", clm, line).Attr.Format = ModuleReport.BaseInfo.repFormat
                Else
                    XlsReport.Cell("**予算額", clm, line).Attr.Format = ModuleReport.BaseInfo.repFormat
                    XlsReport.Cell("**決算額", clm, line).Attr.Format = ""
                    XlsReport.Cell("**決算額", clm, line).Attr.HorizontalAlignment = CType(22, AdvanceSoftware.VBReport7.HorizontalAlignment)
                    XlsReport.Cell("**差異", clm, line).Attr.Format = ""
                    XlsReport.Cell("**差異", clm, line).Attr.HorizontalAlignment = CType(22, AdvanceSoftware.VBReport7.HorizontalAlignment)
                End If

                ' In thousand mode each amount is divided by ThousandFigures. VB's "/" always
                ' yields a Double, so the result is not cut to a whole number here.
                If ModuleReport.BaseInfo.repThousand = True Then
                    XlsReport.Cell("**予算額", clm, line).Value = SK.ZenZan / ModuleReport.ThousandFigures
                    If iYobiKamoku = enumYobiKamoku.None Then
                        XlsReport.Cell("**決算額", clm, line).Value = SK.ZanRuikei / ModuleReport.ThousandFigures
                    Else
                        XlsReport.Cell("**決算額", clm, line).Value = "-"
                    End If
                    ' The difference prints for ordinary and Yobi rows and is a dash only for
                    ' YobiFurikae, matching the merge done above.
                    If iYobiKamoku <> enumYobiKamoku.YobiFurikae Then
                        XlsReport.Cell("**差異", clm, line).Value = lngKakusyuZanRuikei / ModuleReport.ThousandFigures
                    Else
                        XlsReport.Cell("**差異", clm, line).Value = "-"
                    End If
                Else
                    XlsReport.Cell("**予算額", clm, line).Value = SK.ZenZan
                    If iYobiKamoku = enumYobiKamoku.None Then
                        XlsReport.Cell("**決算額", clm, line).Value = SK.ZanRuikei
                    Else
                        XlsReport.Cell("**決算額", clm, line).Value = "-"
                    End If
                    If iYobiKamoku <> enumYobiKamoku.YobiFurikae Then
                        XlsReport.Cell("**差異", clm, line).Value = lngKakusyuZanRuikei
                    Else
                        XlsReport.Cell("**差異", clm, line).Value = "-"
                    End If

                End If

                ' The remarks cell is written as empty for every row that has amounts.
                XlsReport.Cell("**備考", clm, line).Value = ""

            End If

            ' Codes 80000, 110000 and 990100, and any row with TotalFlag set, get the same back
            ' colour across all five cells. The code check comes first, so such rows are shaded
            ' whatever their flag.
            If SK.Code = 80000 OrElse SK.Code = 110000 OrElse SK.Code = 990100 Then
                XlsReport.Cell("**科目名", clm, line).Attr.BackColor = CType(1879048223, AdvanceSoftware.VBReport7.xlColor)
                XlsReport.Cell("**予算額", clm, line).Attr.BackColor = CType(1879048223, AdvanceSoftware.VBReport7.xlColor)
                XlsReport.Cell("**決算額", clm, line).Attr.BackColor = CType(1879048223, AdvanceSoftware.VBReport7.xlColor)
                XlsReport.Cell("**差異", clm, line).Attr.BackColor = CType(1879048223, AdvanceSoftware.VBReport7.xlColor)
                XlsReport.Cell("**備考", clm, line).Attr.BackColor = CType(1879048223, AdvanceSoftware.VBReport7.xlColor)

            ElseIf SK.TotalFlag = True Then
                XlsReport.Cell("**科目名", clm, line).Attr.BackColor = CType(1879048223, AdvanceSoftware.VBReport7.xlColor)
                XlsReport.Cell("**予算額", clm, line).Attr.BackColor = CType(1879048223, AdvanceSoftware.VBReport7.xlColor)
                XlsReport.Cell("**決算額", clm, line).Attr.BackColor = CType(1879048223, AdvanceSoftware.VBReport7.xlColor)
                XlsReport.Cell("**差異", clm, line).Attr.BackColor = CType(1879048223, AdvanceSoftware.VBReport7.xlColor)
                XlsReport.Cell("**備考", clm, line).Attr.BackColor = CType(1879048223, AdvanceSoftware.VBReport7.xlColor)

            End If

            ' 行位置を一行進める
            line = line + 1
        Next

        ' レポートエンド
        XlsReport.Page.End()
        ' The final Page.End closes the last page before Report.End. Page.TotalCount and Document
        ' are read only after both, so the viewer gets the complete report.
        XlsReport.Report.End()

        With _viewerControl
            .DocumentTitle = BaseInfo.repTitle(6)
            .EnableSave = True
            .TotalPage = XlsReport.Page.TotalCount
            .ViewerControl1.Document = XlsReport.Document
            ' Without ExcelOut the preview opens as an MDI child of the parent form. With it, the
            ' progress form is closed first and the viewer's document is saved through
            ' ExcelReportSave.
            If Not ExcelOut Then
                MDIFormMain.MDIChildShow(_viewerControl, _parentForm)
            Else
                OpenFormClose(frmProgress)

                ExcelReportSave(_viewerControl)
            End If
        End With
    End Sub

    '****************************************************************
    '　機能：収支決算・事業決算計算書の計算処理
    '　返値：なし
    '　機能：帳票イメージの作成（2ページ以降の改ページ）
    '　備考： モジュール全体で使用
    '****************************************************************
    Private Sub SyusiKessanNextPageRepeat(ByVal nextpage As Integer)
        ' Page one, and every page when ExcelOut is off, gets the full header: titles and unit
        ' label are written again on each page.
        If nextpage = 1 OrElse ExcelOut = False Then
            If nextpage = 1 Then
                XlsReport.Page.Start(BaseInfo.ReportName.SheetName, "1")
            Else
                XlsReport.Page.Next(True)
            End If

            ' The span runs from row 1 to 5 + _maxLines, covering the five header rows and one
            ' page of data rows (55 with the default 50).
            XlsReport.Page.Repeat(1, 5 + _maxLines)
            XlsReport.Cell("B2").Value = BaseInfo.repTitle(1)
            XlsReport.Cell("B3").Value = BaseInfo.repTitle(3)
            XlsReport.Cell("F1").Value = BaseInfo.repTitle(5)

            ' The unit label follows repThousand, the same flag that decides whether XlsPrint
            ' divides amounts.
            If BaseInfo.repThousand = False Then
                XlsReport.Cell("F4").Value = "（単位：円）"
            Else
                XlsReport.Cell("F4").Value = "（単位：千円）"
            End If
        Else
            ' For Excel output past page one, Page.Next is followed by a Repeat starting at row 6,
            ' where data begins. No title or unit cells are written, so those pages carry only the
            ' data block.
            XlsReport.Page.Next(True)
            XlsReport.Page.Repeat(6, _maxLines)
        End If
    End Sub

    '****************************************************************
    '　機能：収支決算・事業決算計算書の計算処理
    '　返値：なし
    '　機能：帳票イメージの作成（2ページ以降の改ページ）
    '　備考： モジュール全体で使用
    '****************************************************************
    Private Sub SyusiKessanNextPage(ByVal nextpage As Integer)
        ' Every call opens a page with the same sheet name and "1" and rewrites the header cells;
        ' nextpage is not read.
        XlsReport.Page.Start(BaseInfo.ReportName.SheetName, "1")
        XlsReport.Cell("B2").Value = BaseInfo.repTitle(1)
        XlsReport.Cell("B3").Value = BaseInfo.repTitle(3)
        XlsReport.Cell("F1").Value = BaseInfo.repTitle(5)

        If BaseInfo.repThousand = False Then
            XlsReport.Cell("F4").Value = "（単位：円）"
        Else
            XlsReport.Cell("F4").Value = "（単位：千円）"
        End If
    End Sub


End Class

''' <summary>
''' The same page flow as SyusiKessan, but with four columns B to E. Here the change amount is taken
''' from each row as stored rather than computed, and no row gets dashes.
''' </summary>
Public Class JigyouKessan
    ' Viewerコントロール
    Private _viewerControl As PPLib.frmPreview
    ' ページの最大列数（デフォルト:4）
    Private _maxCols As Integer = 4
    ' ページの最大行数（デフォルト:50）
    Private _maxLines As Integer = 50
    ' 親Form
    Private _parentForm As Form
    ' 改ページ
    Private NewPage As Boolean = True

    '**************************************************************
    '*　機能：コンストラクタ
    '*　引数：String:xlsFilename, Form:parentForm, frmPreview:viewerControl
    '*　戻値：なし
    '*　機能：
    '*　備考：
    '**************************************************************
    Public Sub New(ByVal xlsFilename As String, ByVal ParentForm As Form, ByVal viewerControl As PPLib.frmPreview)

        ' Xlsレポート初期化
        XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport()
        XlsReport.FileName = xlsFilename

        _parentForm = ParentForm
        _viewerControl = viewerControl

        ' プレビューコントロールを一新します
        _viewerControl.ViewerControl1.Clear()

    End Sub

#Region "プロパティー"

    ' 最大列数
    Public Property MaxCols() As Integer
        Get
            Return _maxCols
        End Get
        Set(ByVal value As Integer)
            _maxCols = value
        End Set
    End Property

    ' 最大行数
    Public Property MaxLines() As Integer
        Get
            Return _maxLines
        End Get
        Set(ByVal value As Integer)
            _maxLines = value
        End Set
    End Property

#End Region

    '****************************************************************
    '　機能： モジュール共通出力ルーチン（Excel用）
    '　返値： なし
    '　機能： 帳票イメージの作成
    '　備考： モジュール全体で使用
    '****************************************************************
    Public Sub XlsPrint()
        Dim row As Integer
        Dim i As Integer
        ' 列位置
        Dim clm As Integer = 0
        ' 行位置
        Dim line As Integer = 0
        Dim nextpage As Integer
        Dim SK As ModuleReport.stKamokuJyouhou
        ' 線を均一に出力するためのダミー変数
        Dim intDummy As Integer

        ' レポートスタート
        XlsReport.Report.Start()
        XlsReport.Report.File()

        nextpage = 1
        If NewPage = False Then
            Call JigyouKessanNextPage(nextpage)
        Else
            Call JigyouKessanNextPageRepeat(nextpage)
        End If

        ModuleReport.Public_GetKamokuKoteiCodeArry(False, -1)
        intDummy = 0

        For row = 0 To KamokuJouhouArray.Count - 1
            ' The break rule is the same as in SyusiKessan: a new page once line passes _maxLines
            ' minus one, with line reset to 0.
            If line > _maxLines - 1 Then
                If NewPage = False Then
                    nextpage = nextpage + 1
                    ' 行位置のクリア
                    line = 0
                    XlsReport.Page.End()
                    Call JigyouKessanNextPage(nextpage)
                Else
                    ' ページを次ページに進める
                    nextpage = nextpage + 1
                    ' 行位置のクリア
                    line = 0
                    Call JigyouKessanNextPageRepeat(nextpage)
                End If
            End If

            SK = KamokuJouhouArray.Item(row)

            If line < _maxLines - 1 Then
                ' The border range stops at column E because this layout has no remarks column.
                XlsReport.Cell("B" & line + 6 & ":" & "E" & line + 6).Attr.LineBottom(CType(117440512, AdvanceSoftware.VBReport7.BorderStyle), CType(1879048192, AdvanceSoftware.VBReport7.xlColor))
            End If

            'データの印刷
            If SK.Code = 60000 OrElse SK.Code = 70000 Then
                XlsReport.Cell("**科目名", clm, line).Value = SK.Name
            Else
                XlsReport.Cell("**科目名", clm, line).Value = ModuleReport.PrintKamokuName(SK.Type, SK.Name)
            End If

            ' Current year is ZanRuikei, previous year is ZenZan, and the change is Zougen read as
            ' stored. A row with 300 and 250 therefore prints whatever Zougen holds, not a
            ' computed 50.
            If SK.Code > 0 Then
                XlsReport.Cell("**当年度", clm, line).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**前年度", clm, line).Attr.Format = ModuleReport.BaseInfo.repFormat
                XlsReport.Cell("**差異", clm, line).Attr.Format = ModuleReport.BaseInfo.repFormat

                ' Thousand mode divides all three amounts by ThousandFigures with "/", giving
                ' Double values.
                If ModuleReport.BaseInfo.repThousand = True Then
                    XlsReport.Cell("**当年度", clm, line).Value = SK.ZanRuikei / ModuleReport.ThousandFigures
                    XlsReport.Cell("**前年度", clm, line).Value = SK.ZenZan / ModuleReport.ThousandFigures
                    XlsReport.Cell("**差異", clm, line).Value = SK.Zougen / ModuleReport.ThousandFigures
                Else
                    XlsReport.Cell("**当年度", clm, line).Value = SK.ZanRuikei
                    XlsReport.Cell("**前年度", clm, line).Value = SK.ZenZan
                    XlsReport.Cell("**差異", clm, line).Value = SK.Zougen
                End If
            End If

            ' Shading covers the four cells of this layout; the rule is the same code list or
            ' TotalFlag as in SyusiKessan.
            If SK.Code = 80000 OrElse SK.Code = 110000 OrElse SK.Code = 990100 Then
                XlsReport.Cell("**科目名", clm, line).Attr.BackColor = CType(1879048223, AdvanceSoftware.VBReport7.xlColor)
                XlsReport.Cell("**当年度", clm, line).Attr.BackColor = CType(1879048223, AdvanceSoftware.VBReport7.xlColor)
                XlsReport.Cell("**前年度", clm, line).Attr.BackColor = CType(1879048223, AdvanceSoftware.VBReport7.xlColor)
                XlsReport.Cell("**差異", clm, line).Attr.BackColor = CType(1879048223, AdvanceSoftware.VBReport7.xlColor)

            ElseIf KamokuJouhouArray.Item(row).TotalFlag = True Then
                XlsReport.Cell("**科目名", clm, line).Attr.BackColor = CType(1879048223, AdvanceSoftware.VBReport7.xlColor)
                XlsReport.Cell("**当年度", clm, line).Attr.BackColor = CType(1879048223, AdvanceSoftware.VBReport7.xlColor)
                XlsReport.Cell("**前年度", clm, line).Attr.BackColor = CType(1879048223, AdvanceSoftware.VBReport7.xlColor)
                XlsReport.Cell("**差異", clm, line).Attr.BackColor = CType(1879048223, AdvanceSoftware.VBReport7.xlColor)

            End If

            ' 行位置を一行進める
            line = line + 1
        Next

        ' レポートエンド
        XlsReport.Page.End()
        XlsReport.Report.End()

        With _viewerControl
            .DocumentTitle = BaseInfo.repTitle(6)
            .EnableSave = True
            .TotalPage = XlsReport.Page.TotalCount
            .ViewerControl1.Document = XlsReport.Document
            ' Show-or-save works as in SyusiKessan: a preview child window, or closing the
            ' progress form and saving to Excel.
            If Not ExcelOut Then
                MDIFormMain.MDIChildShow(_viewerControl, _parentForm)
            Else
                OpenFormClose(frmProgress)

                ExcelReportSave(_viewerControl)
            End If
        End With
    End Sub

    '****************************************************************
    '　機能：収支決算・事業決算計算書の計算処理
    '　返値：なし
    '　機能：帳票イメージの作成（2ページ以降の改ページ）
    '　備考： モジュール全体で使用
    '****************************************************************
    Private Sub JigyouKessanNextPageRepeat(ByVal nextpage As Integer)
        ' The header is written on page one and on every page of a preview; Excel continuation
        ' pages only repeat the data rows from row 6.
        If nextpage = 1 OrElse ExcelOut = False Then
            If nextpage = 1 Then
                XlsReport.Page.Start(BaseInfo.ReportName.SheetName, "1")
            Else
                XlsReport.Page.Next(True)
            End If

            XlsReport.Page.Repeat(1, 5 + _maxLines)
            XlsReport.Cell("B2").Value = BaseInfo.repTitle(1)
            XlsReport.Cell("B3").Value = BaseInfo.repTitle(3)
            ' The title and unit cells sit in column E, the last column of this layout, instead of
            ' F.
            XlsReport.Cell("E1").Value = BaseInfo.repTitle(5)

            If BaseInfo.repThousand = False Then
                XlsReport.Cell("E4").Value = "（単位：円）"
            Else
                XlsReport.Cell("E4").Value = "（単位：千円）"
            End If
        Else
            XlsReport.Page.Next(True)
            XlsReport.Page.Repeat(6, _maxLines)
        End If
    End Sub

    '****************************************************************
    '　機能：事業決算計算書の計算処理
    '　返値：なし
    '　機能：帳票イメージの作成（2ページ以降の改ページ）
    '　備考： モジュール全体で使用
    '****************************************************************
    Private Sub JigyouKessanNextPage(ByVal nextpage As Integer)
        ' This always starts a page with the sheet name and "1" and rewrites the header; the page
        ' number passed in is not used.
        XlsReport.Page.Start(BaseInfo.ReportName.SheetName, "1")
        XlsReport.Cell("B2").Value = BaseInfo.repTitle(1)
        XlsReport.Cell("B3").Value = BaseInfo.repTitle(3)
        XlsReport.Cell("E1").Value = BaseInfo.repTitle(5)

        If BaseInfo.repThousand = False Then
            XlsReport.Cell("E4").Value = "（単位：円）"
        Else
            XlsReport.Cell("E4").Value = "（単位：千円）"
        End If
    End Sub

End Class
