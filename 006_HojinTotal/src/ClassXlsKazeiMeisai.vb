' Lays out a paginated Excel-mode report from the records in KazeiMeisaiList, using a VBReport
' XlsReport built on a template workbook. The constructor loads the template and keeps the viewer,
' parent form, year and month. XlsPrint writes one row per record, adds a subtotal row whenever
' the service division changes and a facility total row whenever the facility changes, and adds a
' grand total after the last record. NextPageRepeat opens each page and fills its headings,
' PrintSumKazeiMeisaiColor shades a summary row, and PrintSumKazeiMeisai fills it.
' CreateSQLKazeiMeisai builds and opens an ADO recordset of the month's rows, filtered by the
' facility and division pairs in KeiriInfo(1).
Imports System.Text
Imports AdvanceSoftware.VBReport7
Imports ADODB
Imports PPLib
Imports AdvanceSoftware.VBReport7.Xls

Public Class ClassXlsKazeiMeisai

    ''' <summary>
    ''' One report record: facility, service division and subject codes and names, plus six groups
    ''' of three amounts. XlsPrint prints kazei111_10 through kazei116_10 into the template columns
    ''' 第1種 through 第6種 in that order, and sends each group's Zei_8, Zei_10 and Zei_K8 to the _8,
    ''' _10 and _K8 columns.
    ''' </summary>
    Structure stKaniKazeiIN
        Dim SisetuCode As Integer
        Dim SisetuName As String
        Dim JigyoKubunID As Integer
        Dim JigyoKubunName As String
        Dim KoteiCode As Integer
        Dim KamokuName As String
        Dim KamokuType As Integer
        Dim kazei111_10 As stSyouhizei
        Dim kazei112_10 As stSyouhizei
        Dim kazei113_10 As stSyouhizei
        Dim kazei114_10 As stSyouhizei
        Dim kazei115_10 As stSyouhizei
        Dim kazei116_10 As stSyouhizei
        Dim PrintFlag As Boolean
    End Structure

    ''' <summary>
    ''' Three amounts printed side by side; the same structure serves both detail rows and the
    ''' running totals in XlsPrint.
    ''' </summary>
    Structure stSyouhizei
        Dim Zei_8 As Decimal
        Dim Zei_10 As Decimal
        Dim Zei_K8 As Decimal
    End Structure

    Private DocumentTitle As String = "課税区分明細表（収入）"
    Private SheetName As String = ""

    Private _viewerControl As frmPreview
    Private _maxCols As Integer = 9
    ''' <summary>
    ''' Rows per page before XlsPrint breaks the page. A row is written only at LinCount 0 to
    ''' _maxLines - 1, so the default of 19 gives rows 0 to 18, and summary rows count toward it
    ''' just like detail rows.
    ''' </summary>
    Private _maxLines As Integer = 19
    Private _parentForm As Form
    Private _Year As Integer
    Private _Month As Integer

    ''' <summary>
    ''' Creates the report on the given template file and clears the preview before anything is
    ''' drawn; setYear and setMonth are read only by the WHERE clause of CreateSQLKazeiMeisai.
    ''' </summary>
    Public Sub New(ByVal xlsFilename As String, ByVal ParentForm As Form, ByVal viewerControl As frmPreview _
                   , ByVal setYear As Integer, ByVal setMonth As Integer)

        'プレビューコントロールの初期化
        XlsReport = New XlsReport()
        XlsReport.FileName = xlsFilename
        _parentForm = ParentForm
        _viewerControl = viewerControl
        _viewerControl.ViewerControl1.Clear()

        _Year = setYear
        _Month = setMonth

    End Sub

    Public Property MaxCols() As Integer
        Get
            Return _maxCols
        End Get
        Set(ByVal value As Integer)
            _maxCols = value
        End Set
    End Property

    ''' <summary>
    ''' Every page-break test in XlsPrint reads this value, so it must be set before XlsPrint runs;
    ''' a value of 1 puts each row, summary rows included, on a page of its own.
    ''' </summary>
    Public Property MaxLines() As Integer
        Get
            Return _maxLines
        End Get
        Set(ByVal value As Integer)
            _maxLines = value
        End Set
    End Property


    ''' <summary>
    ''' Walks KazeiMeisaiList once and relies on the records of a facility, and of a service
    ''' division within it, being adjacent. Group ends are found only by comparing each record with
    ''' the next one, so a facility that reappears later gets a second set of totals. With an empty
    ''' list the loop never runs, and the output is only page 1 with its headings.
    ''' </summary>
    Public Sub XlsPrint()
        Dim LinCount As Integer
        Dim PageCount As Integer
        Dim Debug As Integer = 1
        Dim tmpSisetuCode As Integer = -1
        Dim tmpJigyoKubunID As Integer = -1

        If BaseInfo.repThousand = True Then
            Debug = 1000
        End If

        '帳票開始
        XlsReport.ExcelMode = True
        ' The report must be started before NextPageRepeat opens page 1, and it is closed with
        ' Page.End and Report.End after the loop.
        XlsReport.Report.Start()
        XlsReport.Report.File()

        PageCount = 1
        NextPageRepeat(PageCount)

        ' Each detail record is added to all three totals. sumSisetu is printed and cleared at
        ' each service-division change, sumKei at each facility change, and sumGoukei is printed
        ' only once, after the last record.
        Dim sumKei As ClassXlsKazeiMeisai.stKaniKazeiIN = New ClassXlsKazeiMeisai.stKaniKazeiIN  '施設計
        Dim sumSisetu As ClassXlsKazeiMeisai.stKaniKazeiIN = New ClassXlsKazeiMeisai.stKaniKazeiIN 'サービス別

        Dim sumGoukei As ClassXlsKazeiMeisai.stKaniKazeiIN = New ClassXlsKazeiMeisai.stKaniKazeiIN '合計

        'サービス横ﾍﾟｰｼﾞフォーマット Excel
        Dim stList As ClassXlsKazeiMeisai.stKaniKazeiIN
        Dim nextstList As ClassXlsKazeiMeisai.stKaniKazeiIN

        ' These hold row offsets on the current page, relative to the row of the named template
        ' cell that GetVarNamePos returns. A start value marks the first row of the open group and
        ' an end value marks its summary row.
        Dim oldSiteMergeCells As Integer = -1 ' 施設名のセル結合用の開始行
        Dim siteMergeCells As Integer = -1    ' 施設名のセル結合用の終了行
        Dim oldServiceMergeCells As Integer = -1  ' サービス区分名のセル結合用の開始行
        Dim serviceMergeCells As Integer = -1     ' サービス区分名のセル結合用の終了行

        For i As Integer = 0 To KazeiMeisaiList.Count - 1


            ' DirectCast requires each list item to be a boxed stKaniKazeiIN and throws
            ' InvalidCastException otherwise; stList is a copy of the structure.
            stList = DirectCast(KazeiMeisaiList.Item(i), stKaniKazeiIN)

            '改ページ
            If LinCount >= _maxLines Then
                ' A detail row that would fall at _maxLines or beyond starts a new page; LinCount
                ' restarts at 0, so all row offsets stay page-relative.
                PageCount += 1
                LinCount = 0
                NextPageRepeat(PageCount)
            End If

            ' Row 0 is the first row on a page, or the first row of the report. The group starts
            ' are pulled to it so that a cell merge never spans rows of an earlier page.
            If LinCount = 0 Then
                oldServiceMergeCells = LinCount
                oldSiteMergeCells = LinCount
            End If

            '施設名
            XlsReport.Cell("**施設名", 0, LinCount).Value = stList.SisetuName
            'サービス名
            XlsReport.Cell("**サービス区分", 0, LinCount).Value = stList.JigyoKubunName
            '科目名
            XlsReport.Cell("**科目名", 0, LinCount).Value = stList.KamokuName

            ' Each amount cell is formatted and written only when it is non-zero, so zero amounts
            ' stay blank rather than showing 0.
            If stList.kazei111_10.Zei_8 <> 0 Then
                XlsReport.Cell("**第1種_8", 0, LinCount).Attr.Format = BaseInfo.repFormat
                XlsReport.Cell("**第1種_8", 0, LinCount).Value = stList.kazei111_10.Zei_8
            End If
            If stList.kazei111_10.Zei_10 <> 0 Then
                XlsReport.Cell("**第1種_10", 0, LinCount).Attr.Format = BaseInfo.repFormat
                XlsReport.Cell("**第1種_10", 0, LinCount).Value = stList.kazei111_10.Zei_10
            End If
            If stList.kazei111_10.Zei_K8 <> 0 Then
                XlsReport.Cell("**第1種_K8", 0, LinCount).Attr.Format = BaseInfo.repFormat
                XlsReport.Cell("**第1種_K8", 0, LinCount).Value = stList.kazei111_10.Zei_K8
            End If
            If stList.kazei112_10.Zei_8 <> 0 Then
                XlsReport.Cell("**第2種_8", 0, LinCount).Attr.Format = BaseInfo.repFormat
                XlsReport.Cell("**第2種_8", 0, LinCount).Value = stList.kazei112_10.Zei_8
            End If
            If stList.kazei112_10.Zei_10 <> 0 Then
                XlsReport.Cell("**第2種_10", 0, LinCount).Attr.Format = BaseInfo.repFormat
                XlsReport.Cell("**第2種_10", 0, LinCount).Value = stList.kazei112_10.Zei_10
            End If
            If stList.kazei112_10.Zei_K8 <> 0 Then
                XlsReport.Cell("**第2種_K8", 0, LinCount).Attr.Format = BaseInfo.repFormat
                XlsReport.Cell("**第2種_K8", 0, LinCount).Value = stList.kazei112_10.Zei_K8
            End If
            If stList.kazei113_10.Zei_8 <> 0 Then
                XlsReport.Cell("**第3種_8", 0, LinCount).Attr.Format = BaseInfo.repFormat
                XlsReport.Cell("**第3種_8", 0, LinCount).Value = stList.kazei113_10.Zei_8
            End If
            If stList.kazei113_10.Zei_10 <> 0 Then
                XlsReport.Cell("**第3種_10", 0, LinCount).Attr.Format = BaseInfo.repFormat
                XlsReport.Cell("**第3種_10", 0, LinCount).Value = stList.kazei113_10.Zei_10
            End If
            If stList.kazei113_10.Zei_K8 <> 0 Then
                XlsReport.Cell("**第3種_K8", 0, LinCount).Attr.Format = BaseInfo.repFormat
                XlsReport.Cell("**第3種_K8", 0, LinCount).Value = stList.kazei113_10.Zei_K8
            End If
            If stList.kazei114_10.Zei_8 <> 0 Then
                XlsReport.Cell("**第4種_8", 0, LinCount).Attr.Format = BaseInfo.repFormat
                XlsReport.Cell("**第4種_8", 0, LinCount).Value = stList.kazei114_10.Zei_8
            End If
            If stList.kazei114_10.Zei_10 <> 0 Then
                XlsReport.Cell("**第4種_10", 0, LinCount).Attr.Format = BaseInfo.repFormat
                XlsReport.Cell("**第4種_10", 0, LinCount).Value = stList.kazei114_10.Zei_10
            End If
            If stList.kazei114_10.Zei_K8 <> 0 Then
                XlsReport.Cell("**第4種_K8", 0, LinCount).Attr.Format = BaseInfo.repFormat
                XlsReport.Cell("**第4種_K8", 0, LinCount).Value = stList.kazei114_10.Zei_K8
            End If
            If stList.kazei115_10.Zei_8 <> 0 Then
                XlsReport.Cell("**第5種_8", 0, LinCount).Attr.Format = BaseInfo.repFormat
                XlsReport.Cell("**第5種_8", 0, LinCount).Value = stList.kazei115_10.Zei_8
            End If
            If stList.kazei115_10.Zei_10 <> 0 Then
                XlsReport.Cell("**第5種_10", 0, LinCount).Attr.Format = BaseInfo.repFormat
                XlsReport.Cell("**第5種_10", 0, LinCount).Value = stList.kazei115_10.Zei_10
            End If
            If stList.kazei115_10.Zei_K8 <> 0 Then
                XlsReport.Cell("**第5種_K8", 0, LinCount).Attr.Format = BaseInfo.repFormat
                XlsReport.Cell("**第5種_K8", 0, LinCount).Value = stList.kazei115_10.Zei_K8
            End If
            If stList.kazei116_10.Zei_8 <> 0 Then
                XlsReport.Cell("**第6種_8", 0, LinCount).Attr.Format = BaseInfo.repFormat
                XlsReport.Cell("**第6種_8", 0, LinCount).Value = stList.kazei116_10.Zei_8
            End If
            If stList.kazei116_10.Zei_10 <> 0 Then
                XlsReport.Cell("**第6種_10", 0, LinCount).Attr.Format = BaseInfo.repFormat
                XlsReport.Cell("**第6種_10", 0, LinCount).Value = stList.kazei116_10.Zei_10
            End If
            If stList.kazei116_10.Zei_K8 <> 0 Then
                XlsReport.Cell("**第6種_K8", 0, LinCount).Attr.Format = BaseInfo.repFormat
                XlsReport.Cell("**第6種_K8", 0, LinCount).Value = stList.kazei116_10.Zei_K8
            End If
            'sum の加算
            sumKei.kazei111_10.Zei_8 += stList.kazei111_10.Zei_8
            sumKei.kazei111_10.Zei_10 += stList.kazei111_10.Zei_10
            sumKei.kazei111_10.Zei_K8 += stList.kazei111_10.Zei_K8
            sumKei.kazei112_10.Zei_8 += stList.kazei112_10.Zei_8
            sumKei.kazei112_10.Zei_10 += stList.kazei112_10.Zei_10
            sumKei.kazei112_10.Zei_K8 += stList.kazei112_10.Zei_K8
            sumKei.kazei113_10.Zei_8 += stList.kazei113_10.Zei_8
            sumKei.kazei113_10.Zei_10 += stList.kazei113_10.Zei_10
            sumKei.kazei113_10.Zei_K8 += stList.kazei113_10.Zei_K8
            sumKei.kazei114_10.Zei_8 += stList.kazei114_10.Zei_8
            sumKei.kazei114_10.Zei_10 += stList.kazei114_10.Zei_10
            sumKei.kazei114_10.Zei_K8 += stList.kazei114_10.Zei_K8
            sumKei.kazei115_10.Zei_8 += stList.kazei115_10.Zei_8
            sumKei.kazei115_10.Zei_10 += stList.kazei115_10.Zei_10
            sumKei.kazei115_10.Zei_K8 += stList.kazei115_10.Zei_K8
            sumKei.kazei116_10.Zei_8 += stList.kazei116_10.Zei_8
            sumKei.kazei116_10.Zei_10 += stList.kazei116_10.Zei_10
            sumKei.kazei116_10.Zei_K8 += stList.kazei116_10.Zei_K8


            'sumSisetu の加算
            sumSisetu.kazei111_10.Zei_8 += stList.kazei111_10.Zei_8
            sumSisetu.kazei111_10.Zei_10 += stList.kazei111_10.Zei_10
            sumSisetu.kazei111_10.Zei_K8 += stList.kazei111_10.Zei_K8
            sumSisetu.kazei112_10.Zei_8 += stList.kazei112_10.Zei_8
            sumSisetu.kazei112_10.Zei_10 += stList.kazei112_10.Zei_10
            sumSisetu.kazei112_10.Zei_K8 += stList.kazei112_10.Zei_K8
            sumSisetu.kazei113_10.Zei_8 += stList.kazei113_10.Zei_8
            sumSisetu.kazei113_10.Zei_10 += stList.kazei113_10.Zei_10
            sumSisetu.kazei113_10.Zei_K8 += stList.kazei113_10.Zei_K8
            sumSisetu.kazei114_10.Zei_8 += stList.kazei114_10.Zei_8
            sumSisetu.kazei114_10.Zei_10 += stList.kazei114_10.Zei_10
            sumSisetu.kazei114_10.Zei_K8 += stList.kazei114_10.Zei_K8
            sumSisetu.kazei115_10.Zei_8 += stList.kazei115_10.Zei_8
            sumSisetu.kazei115_10.Zei_10 += stList.kazei115_10.Zei_10
            sumSisetu.kazei115_10.Zei_K8 += stList.kazei115_10.Zei_K8
            sumSisetu.kazei116_10.Zei_8 += stList.kazei116_10.Zei_8
            sumSisetu.kazei116_10.Zei_10 += stList.kazei116_10.Zei_10
            sumSisetu.kazei116_10.Zei_K8 += stList.kazei116_10.Zei_K8

            'sumGoukei の加算
            sumGoukei.kazei111_10.Zei_8 += stList.kazei111_10.Zei_8
            sumGoukei.kazei111_10.Zei_10 += stList.kazei111_10.Zei_10
            sumGoukei.kazei111_10.Zei_K8 += stList.kazei111_10.Zei_K8
            sumGoukei.kazei112_10.Zei_8 += stList.kazei112_10.Zei_8
            sumGoukei.kazei112_10.Zei_10 += stList.kazei112_10.Zei_10
            sumGoukei.kazei112_10.Zei_K8 += stList.kazei112_10.Zei_K8
            sumGoukei.kazei113_10.Zei_8 += stList.kazei113_10.Zei_8
            sumGoukei.kazei113_10.Zei_10 += stList.kazei113_10.Zei_10
            sumGoukei.kazei113_10.Zei_K8 += stList.kazei113_10.Zei_K8
            sumGoukei.kazei114_10.Zei_8 += stList.kazei114_10.Zei_8
            sumGoukei.kazei114_10.Zei_10 += stList.kazei114_10.Zei_10
            sumGoukei.kazei114_10.Zei_K8 += stList.kazei114_10.Zei_K8
            sumGoukei.kazei115_10.Zei_8 += stList.kazei115_10.Zei_8
            sumGoukei.kazei115_10.Zei_10 += stList.kazei115_10.Zei_10
            sumGoukei.kazei115_10.Zei_K8 += stList.kazei115_10.Zei_K8
            sumGoukei.kazei116_10.Zei_8 += stList.kazei116_10.Zei_8
            sumGoukei.kazei116_10.Zei_10 += stList.kazei116_10.Zei_10
            sumGoukei.kazei116_10.Zei_K8 += stList.kazei116_10.Zei_K8

            '1明細分 印字
            LinCount += 1

            ' These receive the summary-row offsets used for this record's merges; -1 means no
            ' group ended at this record.
            Dim nextServiceMergeCells As Integer = -1
            Dim nextSiteMergeCells As Integer = -1

            'サービス集計チェック、次レコード比較
            If i < KazeiMeisaiList.Count - 1 Then
                ' A service subtotal is due when the next record has another facility, or the same
                ' facility with another JigyoKubunID. When the next record matches on both,
                ' nothing more is printed for this record.
                nextstList = DirectCast(KazeiMeisaiList.Item(i + 1), stKaniKazeiIN)
                If (nextstList.SisetuCode = stList.SisetuCode And nextstList.JigyoKubunID <> stList.JigyoKubunID) _
                    Or (nextstList.SisetuCode <> stList.SisetuCode) Or (i = KazeiMeisaiList.Count - 1) Then

                    '改ページ
                    If LinCount >= _maxLines Then
                        ' If the detail rows filled the page, the subtotal opens the next page at
                        ' row 0 and both group starts move there. The merge would then cover one
                        ' row only, so it is skipped.
                        PageCount += 1
                        LinCount = 0
                        'ページヘッダー
                        NextPageRepeat(PageCount)
                        oldServiceMergeCells = LinCount
                        oldSiteMergeCells = LinCount
                    End If

                    'サービス集計
                    PrintSumKazeiMeisaiColor(XlsReport, LinCount, SumKbn.Sisetu, ExcelColor.Sisetu)
                    PrintSumKazeiMeisai(XlsReport, LinCount, SumKbn.Sisetu, stList, sumSisetu)
                    'sumSisetu 初期化
                    sumSisetu = New stKaniKazeiIN

                    ' Merges the service-division column from the group's first row down to its
                    ' subtotal row. Example: rows 0 and 1 are details of division 1 and the
                    ' subtotal lands on row 2, so rows 0 to 2 merge and the next division starts
                    ' at row 3.
                    nextServiceMergeCells = LinCount
                    If oldServiceMergeCells < nextServiceMergeCells Then
                        Dim startCell As Point = XlsReport.GetVarNamePos("**サービス区分", 0)
                        XlsReport.Pos(startCell.X, startCell.Y + oldServiceMergeCells, startCell.X, startCell.Y + nextServiceMergeCells).Attr.MergeCells = True
                    End If

                    '行加算
                    LinCount += 1
                    ' The next division's rows begin right after this subtotal row.
                    oldServiceMergeCells = LinCount

                End If
                'End of サービス集計

                '施設集計チェック。次レコードの施設名比較
                If nextstList.SisetuCode <> stList.SisetuCode Then

                    '改ページ
                    If LinCount >= _maxLines Then
                        ' On this page break the group starts keep their old offsets. A start
                        ' above 0 is then not below the total's row 0, so no facility-name merge
                        ' is made for this facility.
                        PageCount += 1
                        LinCount = 0
                        'ページヘッダー
                        NextPageRepeat(PageCount)
                    End If

                    '施設計印字
                    PrintSumKazeiMeisaiColor(XlsReport, LinCount, SumKbn.Kei, ExcelColor.Kei)
                    ' The facility total follows the service subtotal on the next row. Continuing
                    ' the example, a division-2 detail on row 3 and its subtotal on row 4 put the
                    ' facility total on row 5.
                    PrintSumKazeiMeisai(XlsReport, LinCount, SumKbn.Kei, stList, sumKei)
                    'sumKei 初期化
                    sumKei = New stKaniKazeiIN

                    ' Merges the facility-name column from the facility's first row through its
                    ' total row (rows 0 to 5 in the example), then joins the two cells to the
                    ' right of the facility-name cell on that total row.
                    nextSiteMergeCells = LinCount
                    If oldSiteMergeCells < nextSiteMergeCells Then
                        Dim startCell As Point = XlsReport.GetVarNamePos("**施設名", 0)
                        XlsReport.Pos(startCell.X, startCell.Y + oldSiteMergeCells, startCell.X, startCell.Y + nextSiteMergeCells).Attr.MergeCells = True
                        XlsReport.Pos(startCell.X + 1, startCell.Y + nextSiteMergeCells, startCell.X + 2, startCell.Y + nextSiteMergeCells).Attr.MergeCells = True
                    End If

                    ' Both group starts move past the facility total, so the next facility's
                    ' merges begin on the following row (row 6 in the example).
                    LinCount += 1
                    oldServiceMergeCells = LinCount
                    oldSiteMergeCells = LinCount
                End If
                'End of 施設集計

                tmpSisetuCode = stList.SisetuCode
                tmpJigyoKubunID = stList.JigyoKubunID

            Else
                '改ページ
                If LinCount >= _maxLines Then
                    PageCount += 1
                    LinCount = 0
                    'ページヘッダー
                    NextPageRepeat(PageCount)
                End If

                ' The last record closes every group. Its service subtotal, the facility total and
                ' the grand total each take one row, and the same page-break test runs before each
                ' one, so any of the three may start a new page.
                PrintSumKazeiMeisaiColor(XlsReport, LinCount, SumKbn.Sisetu, ExcelColor.Sisetu)
                PrintSumKazeiMeisai(XlsReport, LinCount, SumKbn.Sisetu, stList, sumSisetu)

                nextServiceMergeCells = LinCount
                If oldServiceMergeCells < nextServiceMergeCells Then
                    Dim startCell As Point = XlsReport.GetVarNamePos("**サービス区分", 0)
                    XlsReport.Pos(startCell.X, startCell.Y + oldServiceMergeCells, startCell.X, startCell.Y + nextServiceMergeCells).Attr.MergeCells = True
                End If

                '行加算
                LinCount += 1

                '改ページ
                If LinCount >= _maxLines Then
                    PageCount += 1
                    LinCount = 0
                    'ページヘッダー
                    NextPageRepeat(PageCount)
                End If

                PrintSumKazeiMeisaiColor(XlsReport, LinCount, SumKbn.kei, ExcelColor.Kei)
                PrintSumKazeiMeisai(XlsReport, LinCount, SumKbn.kei, stList, sumKei)

                nextSiteMergeCells = LinCount
                If oldSiteMergeCells < nextSiteMergeCells Then
                    Dim startCell As Point = XlsReport.GetVarNamePos("**施設名", 0)
                    XlsReport.Pos(startCell.X, startCell.Y + oldSiteMergeCells, startCell.X, startCell.Y + nextSiteMergeCells).Attr.MergeCells = True
                    XlsReport.Pos(startCell.X + 1, startCell.Y + LinCount, startCell.X + 2, startCell.Y + LinCount).Attr.MergeCells = True
                End If

                '行加算
                LinCount += 1

                '改ページ
                If LinCount >= _maxLines Then
                    PageCount += 1
                    LinCount = 0
                    'ページヘッダー
                    NextPageRepeat(PageCount)
                End If

                PrintSumKazeiMeisaiColor(XlsReport, LinCount, SumKbn.Goukei, ExcelColor.Goukei)
                ' This is the only row that prints sumGoukei, which is never cleared and therefore
                ' holds the amounts of every record.
                PrintSumKazeiMeisai(XlsReport, LinCount, SumKbn.Goukei, stList, sumGoukei)

                Dim goukeiCell As Point = XlsReport.GetVarNamePos("**施設名", 0)
                ' This merge is made without any check. It joins the facility-name cell, where
                ' PrintSumKazeiMeisai writes 合計, with the two cells to its right on the
                ' grand-total row.
                XlsReport.Pos(goukeiCell.X, goukeiCell.Y + LinCount, goukeiCell.X + 2, goukeiCell.Y + LinCount).Attr.MergeCells = True

            End If

        Next

        ' Pages and the report are closed before the document goes to the viewer, so TotalPage
        ' reads the final page count.
        XlsReport.Page.End()
        XlsReport.Report.End()

        '帳票印刷
        _viewerControl.DocumentTitle = BaseInfo.repTitle(6)
        _viewerControl.EnableSave = True
        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document

        ' ExcelOut picks the output. When it is False, the preview is shown as an MDI child of the
        ' parent form; when it is True, the progress form is closed and the viewer is passed to
        ' ExcelReportSave.
        If ExcelOut = False Then
            MDIFormMain.MDIChildShow(_viewerControl, Me._parentForm)
        Else
            OpenFormClose(frmProgress)
            ExcelReportSave(_viewerControl)
        End If

    End Sub

    ''' <summary>
    ''' Picks which labels PrintSumKazeiMeisai writes and which cells PrintSumKazeiMeisaiColor
    ''' shades. Sisetu is used for the service-division subtotal, kei for the facility total and
    ''' Goukei for the grand total; VB names are case-insensitive, so SumKbn.Kei and SumKbn.kei are
    ''' the same member.
    ''' </summary>
    Private Enum SumKbn As Integer
        Sisetu = 0
        kei = 1
        Goukei = 2
    End Enum

    ''' <summary>
    ''' Background colour for each summary level, passed as the xlColor argument of
    ''' PrintSumKazeiMeisaiColor; XlsPrint pairs each SumKbn level with the member of the same name.
    ''' </summary>
    Private Enum ExcelColor

        Sisetu = 1879048235
        Kei = 1879048233
        Goukei = 1879048234
    End Enum
    ''' <summary>
    ''' Shades the summary row at page offset y. Every mode shades the subject cell and all 18
    ''' amount cells; facility totals also shade the service-division cell, and the grand total
    ''' shades both the facility and service-division cells. Shading is applied even to amount cells
    ''' that PrintSumKazeiMeisai leaves blank because their total is zero.
    ''' </summary>
    Private Sub PrintSumKazeiMeisaiColor(ByVal XlsReport As XlsReport, ByVal y As Integer, _
                              ByVal Mode As Integer, ByVal Color As xlColor)

        If Mode = SumKbn.kei Then
            XlsReport.Cell("**サービス区分", 0, y).Attr.BackColor = Color
        ElseIf Mode = SumKbn.Goukei Then
            XlsReport.Cell("**施設名", 0, y).Attr.BackColor = Color
            XlsReport.Cell("**サービス区分", 0, y).Attr.BackColor = Color
        End If
        XlsReport.Cell("**科目名", 0, y).Attr.BackColor = Color
        XlsReport.Cell("**第1種_8", 0, y).Attr.BackColor = Color
        XlsReport.Cell("**第1種_10", 0, y).Attr.BackColor = Color
        XlsReport.Cell("**第1種_K8", 0, y).Attr.BackColor = Color
        XlsReport.Cell("**第2種_8", 0, y).Attr.BackColor = Color
        XlsReport.Cell("**第2種_10", 0, y).Attr.BackColor = Color
        XlsReport.Cell("**第2種_K8", 0, y).Attr.BackColor = Color
        XlsReport.Cell("**第3種_8", 0, y).Attr.BackColor = Color
        XlsReport.Cell("**第3種_10", 0, y).Attr.BackColor = Color
        XlsReport.Cell("**第3種_K8", 0, y).Attr.BackColor = Color
        XlsReport.Cell("**第4種_8", 0, y).Attr.BackColor = Color
        XlsReport.Cell("**第4種_10", 0, y).Attr.BackColor = Color
        XlsReport.Cell("**第4種_K8", 0, y).Attr.BackColor = Color
        XlsReport.Cell("**第5種_8", 0, y).Attr.BackColor = Color
        XlsReport.Cell("**第5種_10", 0, y).Attr.BackColor = Color
        XlsReport.Cell("**第5種_K8", 0, y).Attr.BackColor = Color
        XlsReport.Cell("**第6種_8", 0, y).Attr.BackColor = Color
        XlsReport.Cell("**第6種_10", 0, y).Attr.BackColor = Color
        XlsReport.Cell("**第6種_K8", 0, y).Attr.BackColor = Color
    End Sub

    ''' <summary>
    ''' Fills summary row y. Mode picks the label layout, value supplies the names of the group just
    ''' closed (its last record), and sumValue supplies the totals. Only non-zero totals are
    ''' written, each with BaseInfo.repFormat set first, in the same way XlsPrint writes detail
    ''' amounts.
    ''' </summary>
    Private Sub PrintSumKazeiMeisai(ByVal XlsReport As XlsReport, ByVal y As Integer, ByVal Mode As Integer, ByVal value As stKaniKazeiIN, ByVal sumValue As stKaniKazeiIN)
        Select Case Mode
            Case SumKbn.Sisetu
                XlsReport.Cell("**施設名", 0, y).Value = value.SisetuName
                XlsReport.Cell("**サービス区分", 0, y).Value = value.JigyoKubunName
                XlsReport.Cell("**科目名", 0, y).Value = "小計 " & value.JigyoKubunName
            Case SumKbn.Kei
                ' The facility total leaves the subject cell empty and carries its 施設計 label in
                ' the service-division cell.
                XlsReport.Cell("**施設名", 0, y).Value = value.SisetuName
                XlsReport.Cell("**サービス区分", 0, y).Value = "施設計 " & value.SisetuName
            Case SumKbn.Goukei
                XlsReport.Cell("**施設名", 0, y).Value = "合計"
        End Select

        '第1種_8
        If sumValue.kazei111_10.Zei_8 <> 0 Then
            XlsReport.Cell("**第1種_8", 0, y).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第1種_8", 0, y).Value = sumValue.kazei111_10.Zei_8
        End If
        '第1種_10
        If sumValue.kazei111_10.Zei_10 <> 0 Then
            XlsReport.Cell("**第1種_10", 0, y).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第1種_10", 0, y).Value = sumValue.kazei111_10.Zei_10
        End If
        '第1種_K8
        If sumValue.kazei111_10.Zei_K8 <> 0 Then
            XlsReport.Cell("**第1種_K8", 0, y).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第1種_K8", 0, y).Value = sumValue.kazei111_10.Zei_K8
        End If
        '第2種_8
        If sumValue.kazei112_10.Zei_8 <> 0 Then
            XlsReport.Cell("**第2種_8", 0, y).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第2種_8", 0, y).Value = sumValue.kazei112_10.Zei_8
        End If
        '第2種_10
        If sumValue.kazei112_10.Zei_10 <> 0 Then
            XlsReport.Cell("**第2種_10", 0, y).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第2種_10", 0, y).Value = sumValue.kazei112_10.Zei_10
        End If
        '第2種_K8
        If sumValue.kazei112_10.Zei_K8 <> 0 Then
            XlsReport.Cell("**第2種_K8", 0, y).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第2種_K8", 0, y).Value = sumValue.kazei112_10.Zei_K8
        End If
        '第3種_8
        If sumValue.kazei113_10.Zei_8 <> 0 Then
            XlsReport.Cell("**第3種_8", 0, y).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第3種_8", 0, y).Value = sumValue.kazei113_10.Zei_8
        End If
        '第3種_10
        If sumValue.kazei113_10.Zei_10 <> 0 Then
            XlsReport.Cell("**第3種_10", 0, y).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第3種_10", 0, y).Value = sumValue.kazei113_10.Zei_10
        End If
        '第3種_K8
        If sumValue.kazei113_10.Zei_K8 <> 0 Then
            XlsReport.Cell("**第3種_K8", 0, y).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第3種_K8", 0, y).Value = sumValue.kazei113_10.Zei_K8
        End If
        '第4種_8
        If sumValue.kazei114_10.Zei_8 <> 0 Then
            XlsReport.Cell("**第4種_8", 0, y).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第4種_8", 0, y).Value = sumValue.kazei114_10.Zei_8
        End If
        '第4種_10
        If sumValue.kazei114_10.Zei_10 <> 0 Then
            XlsReport.Cell("**第4種_10", 0, y).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第4種_10", 0, y).Value = sumValue.kazei114_10.Zei_10
        End If
        '第4種_K8
        If sumValue.kazei114_10.Zei_K8 <> 0 Then
            XlsReport.Cell("**第4種_K8", 0, y).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第4種_K8", 0, y).Value = sumValue.kazei114_10.Zei_K8
        End If
        '第5種_8
        If sumValue.kazei115_10.Zei_8 <> 0 Then
            XlsReport.Cell("**第5種_8", 0, y).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第5種_8", 0, y).Value = sumValue.kazei115_10.Zei_8
        End If
        '第5種_10
        If sumValue.kazei115_10.Zei_10 <> 0 Then
            XlsReport.Cell("**第5種_10", 0, y).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第5種_10", 0, y).Value = sumValue.kazei115_10.Zei_10
        End If
        '第5種_K8
        If sumValue.kazei115_10.Zei_K8 <> 0 Then
            XlsReport.Cell("**第5種_K8", 0, y).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第5種_K8", 0, y).Value = sumValue.kazei115_10.Zei_K8
        End If
        '第6種_8
        If sumValue.kazei116_10.Zei_8 <> 0 Then
            XlsReport.Cell("**第6種_8", 0, y).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第6種_8", 0, y).Value = sumValue.kazei116_10.Zei_8
        End If
        '第6種_10
        If sumValue.kazei116_10.Zei_10 <> 0 Then
            XlsReport.Cell("**第6種_10", 0, y).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第6種_10", 0, y).Value = sumValue.kazei116_10.Zei_10
        End If
        '第6種_K8
        If sumValue.kazei116_10.Zei_K8 <> 0 Then
            XlsReport.Cell("**第6種_K8", 0, y).Attr.Format = BaseInfo.repFormat
            XlsReport.Cell("**第6種_K8", 0, y).Value = sumValue.kazei116_10.Zei_K8
        End If

    End Sub

    ''' <summary>
    ''' Builds a single query for the constructor's year and month that joins each M_簡易課税収入 row to
    ''' its subject and facility rows, and returns the opened recordset without closing it.
    ''' </summary>
    Private Function CreateSQLKazeiMeisai() As Recordset
        '部課データ抽出
        Dim rs As Recordset

        Dim strSQL As StringBuilder
        Dim sql As String

        Dim tmp As String = ""
        Dim oldBuka As Integer
        Dim subcode As Integer
        Dim i As Integer

        strSQL = New StringBuilder

        strSQL.AppendLine("SELECT")
        strSQL.AppendLine("  M_簡易課税収入.施設Code,")
        strSQL.AppendLine("  M_施設情報.施設名,")
        strSQL.AppendLine("  M_簡易課税収入.事業区分,")
        strSQL.AppendLine("  M_施設情報.経理区分名 AS 事業区分名,")
        strSQL.AppendLine("  M_簡易課税収入.処理年,")
        strSQL.AppendLine("  M_簡易課税収入.処理月,")
        strSQL.AppendLine("  M_簡易課税収入.固定コード,")
        strSQL.AppendLine("  M_科目.印刷科目名,")
        ' Each IIF/ISNULL pair turns a NULL amount into 0, so all 18 amount columns read as
        ' numbers.
        strSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1111) = TRUE, 0, M_簡易課税収入.課税1111) AS 課税1111,")
        strSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1112) = TRUE, 0, M_簡易課税収入.課税1112) AS 課税1112,")
        strSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1113) = TRUE, 0, M_簡易課税収入.課税1113) AS 課税1113,")
        strSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1121) = TRUE, 0, M_簡易課税収入.課税1121) AS 課税1121,")
        strSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1122) = TRUE, 0, M_簡易課税収入.課税1122) AS 課税1122,")
        strSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1123) = TRUE, 0, M_簡易課税収入.課税1123) AS 課税1123,")
        strSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1131) = TRUE, 0, M_簡易課税収入.課税1131) AS 課税1131,")
        strSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1132) = TRUE, 0, M_簡易課税収入.課税1132) AS 課税1132,")
        strSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1133) = TRUE, 0, M_簡易課税収入.課税1133) AS 課税1133,")
        strSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1141) = TRUE, 0, M_簡易課税収入.課税1141) AS 課税1141,")
        strSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1142) = TRUE, 0, M_簡易課税収入.課税1142) AS 課税1142,")
        strSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1143) = TRUE, 0, M_簡易課税収入.課税1143) AS 課税1143,")
        strSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1151) = TRUE, 0, M_簡易課税収入.課税1151) AS 課税1151,")
        strSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1152) = TRUE, 0, M_簡易課税収入.課税1152) AS 課税1152,")
        strSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1153) = TRUE, 0, M_簡易課税収入.課税1153) AS 課税1153,")
        strSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1161) = TRUE, 0, M_簡易課税収入.課税1161) AS 課税1161,")
        strSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1162) = TRUE, 0, M_簡易課税収入.課税1162) AS 課税1162,")
        strSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1163) = TRUE, 0, M_簡易課税収入.課税1163) AS 課税1163")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine("  (M_簡易課税収入")
        strSQL.AppendLine("    LEFT JOIN M_科目 ON (M_簡易課税収入.固定コード = M_科目.固定コード))")
        strSQL.AppendLine("    LEFT JOIN M_施設情報 ON (M_簡易課税収入.施設Code = M_施設情報.Code) AND (M_簡易課税収入.事業区分 = M_施設情報.経理区分Code)")
        strSQL.AppendLine("WHERE")
        ' Year and month are concatenated into the SQL as integer text.
        strSQL.AppendLine("  (M_簡易課税収入.処理年 = " & Me._Year.ToString & " AND M_簡易課税収入.処理月 = " & Me._Month.ToString & ")")
        ' These tests on M_科目 columns drop rows that found no subject in the LEFT JOIN, because a
        ' comparison with NULL is never true.
        strSQL.AppendLine("  AND M_科目.収支集計先コード > 0")
        strSQL.AppendLine("  AND M_科目.処理区分 = -1")

        ' Consecutive entries with the same SisetuCode are folded into one term. Example, with the
        ' table prefix omitted: entries (5,3), (5,4), (7,1) give AND ( (施設Code=5 AND (事業区分 IN (3,
        ' 4))) OR (施設Code=7 AND (事業区分 IN (1))) ). This branch reads from index 0. A negative
        ' UBound adds no facility filter, so every facility for the month is returned.
        If UBound(KeiriInfo(1).SisetuKeiri) > 0 Then
            strSQL.AppendLine(" AND (")
            For i = 0 To UBound(KeiriInfo(1).SisetuKeiri)
                ' A change of SisetuCode closes the previous facility term with ")))" and OR and
                ' writes it as a line of its own. It then opens a new term, whose division list
                ' the lines below fill in.
                If oldBuka <> KeiriInfo(1).SisetuKeiri(i).SisetuCode Then
                    If i > 0 Then
                        tmp &= "))) OR"
                    End If
                    If tmp <> "" Then
                        strSQL.AppendLine(tmp)
                    End If
                    tmp = ""

                    oldBuka = KeiriInfo(1).SisetuKeiri(i).SisetuCode
                    tmp = "(M_簡易課税収入.施設Code=" & KeiriInfo(1).SisetuKeiri(i).SisetuCode & " AND ("
                    subcode = 0
                End If
                ' subcode counts the codes already added for the current facility: the first code
                ' opens the IN list and each later one is appended after a comma.
                If subcode > 0 Then
                    tmp &= ", " & KeiriInfo(1).SisetuKeiri(i).keiriCode
                Else
                    tmp &= "M_簡易課税収入.事業区分 IN (" & KeiriInfo(1).SisetuKeiri(i).keiriCode
                End If
                subcode = subcode + 1
            Next

            ' The last term is still open. The four closing parentheses end its IN list, its AND
            ' group, the term itself and the outer "AND (" opened above.
            strSQL.AppendLine(tmp & "))))")
        ElseIf UBound(KeiriInfo(1).SisetuKeiri) = 0 Then

            ' A single facility and division pair is written as two equality tests instead of an
            ' IN list.
            strSQL.AppendLine(" AND ")
            strSQL.AppendLine("(M_簡易課税収入.施設Code=" & KeiriInfo(1).SisetuKeiri(0).SisetuCode)
            strSQL.AppendLine(" AND M_簡易課税収入.事業区分=" & KeiriInfo(1).SisetuKeiri(0).keiriCode & ")")
        End If

        sql = strSQL.ToString

        rs = New Recordset

        ' The client-side cursor loads all rows locally and is opened read-only; -1 leaves the
        ' Open options unspecified.
        rs.CursorLocation = CursorLocationEnum.adUseClient
        rs.Open(sql _
                    , DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly, -1)

        ' Optimize is a dynamic property of the ADO client cursor engine. Setting it builds a
        ' local index on the field, which speeds Find, Sort and Filter on facility code, division
        ' and fixed code.
        rs.Fields("施設Code").Properties("Optimize").Value = True
        rs.Fields("事業区分").Properties("Optimize").Value = True
        rs.Fields("固定コード").Properties("Optimize").Value = True

        Return rs

    End Function

    ''' <summary>
    ''' Opens page nextpage and prepares its headings. The first page starts the sheet named by
    ''' BaseInfo.ReportName.SheetName, and later pages call Page.Next(True). In preview mode every
    ''' page calls Repeat(1, 56) and has its heading cells refilled. For Excel output, pages after
    ''' the first only call Repeat(6, 56) and their heading cells are not written.
    ''' </summary>
    Private Sub NextPageRepeat(ByVal nextpage As Integer)

        If nextpage = 1 Or ExcelOut = False Then

            If nextpage = 1 Then
                XlsReport.Page.Start(BaseInfo.ReportName.SheetName, "1")
            Else
                '２ページ以降は改ページ
                XlsReport.Page.Next(True)
            End If

            'Excel 繰り返し見出し行追加
            XlsReport.Page.Repeat(1, 56)

            ' Title and period text come from BaseInfo.repTitle entries 2 and 3; XlsPrint uses
            ' entry 6 as the viewer title.
            XlsReport.Cell("**法人名").Value = BaseInfo.repTitle(2)
            XlsReport.Cell("**期間").Value = BaseInfo.repTitle(3)
            '印刷日
            XlsReport.Cell("**印刷日：").Value = Now.ToString("yyyy.MM.dd")
            ' Here repThousand changes only the unit label. XlsPrint writes the record values as
            ' they are, formatted with BaseInfo.repFormat.
            If BaseInfo.repThousand = False Then
                XlsReport.Cell("**単位").Value = "（単位：円）"
            Else
                XlsReport.Cell("**単位").Value = "（単位：千円）"
            End If

        Else
            '２ページ以降は改ページ
            XlsReport.Page.Next(True)

            '   excel繰り返し見出し行追加
            XlsReport.Page.Repeat(6, 56)
        End If
    End Sub

End Class
