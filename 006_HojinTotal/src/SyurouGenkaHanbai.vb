' Builds a paged spreadsheet report and then previews or saves it. Rows come from
' KamokuJouhouArray and amount columns from KeiriInfo, in blocks of MaxCols columns. XlsPrint
' walks every row for one block, then moves on to the next block. NextPage starts a page and
' writes the title cells and the column headings for the block that begins at col. NextPageRepeat
' picks between that fresh header and continuing the sheet, based on the page number. The NewPage
' flag decides which path a page break takes.
Option Strict Off
Option Explicit On

Imports AdvanceSoftware.VBReport7
Imports AdvanceSoftware.VBReport7.Xls
Imports PPLib

Partial Public Class SyurouGenkaHanbai
    Private _viewerControl As frmPreview
    Private _maxCols As Integer = 6
    ''' <summary>
    ''' Rows per page before XlsPrint breaks to a new page; row offsets 0 through 46 are filled.
    ''' </summary>
    Private _maxLines As Integer = 47
    Private _parentForm As Form
    Private _PrintCols As Integer = 0
    Private _GenkaBessiNo As Integer = 0
    ''' <summary>
    ''' True sends every page change through NextPageRepeat, so a page break inside a column block
    ''' continues the sheet. False ends the page and calls NextPage for a fresh header each time.
    ''' </summary>
    Private NewPage As Boolean = True

    ''' <summary>
    ''' Creates a report engine for the given template file and clears the preview control before
    ''' any page is written.
    ''' </summary>
    Public Sub New(ByVal xlsFilename As String, ByVal ParentForm As Form, ByVal viewerControl As frmPreview, ByVal GenkaBessiNo As Integer)
        _GenkaBessiNo = GenkaBessiNo
        XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport

        XlsReport.FileName = xlsFilename
        _parentForm = ParentForm
        _viewerControl = viewerControl
        _viewerControl.ViewerControl1.Clear()
    End Sub

    ''' <summary>
    ''' Number of KeiriInfo entries per block; XlsPrint also steps col by this value between blocks.
    ''' </summary>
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


    Public Sub XlsPrint()
        Dim fromCol As Integer
        Dim col As Integer
        Dim i As Integer
        Dim ln As Integer = 0
        Dim page As Integer

        fromCol = 1
        page = 1
        XlsReport.Report.Start()

        XlsReport.Report.File()

        If Not NewPage Then
            Call NextPage(page, col)
        Else
            Call NextPageRepeat(page, col)
        End If

        ' The shared value is set from the constructor argument just before the row list is built.
        SyurouBessiNo = _GenkaBessiNo
        Public_GetKamokuKoteiCodeArry(False, -1)

        col = 0
        Do While col <= UBound(KeiriInfo) - 1
            Dim IPAIndex As Integer = 0
            For i = IPAIndex To KamokuJouhouArray.Count - 1

                ' Overflow check: once ln reaches _maxLines the page number advances and ln
                ' restarts at 0.
                If ln > (_maxLines - 1) Then
                    page = page + 1
                    ln = 0
                    If Not NewPage Then
                        XlsReport.Page.End()
                        Call NextPage(page, col)
                    Else
                        Call NextPageRepeat(page, col)
                    End If
                End If

                Dim KJjohou As stKamokuJyouhou = KamokuJouhouArray(i)
                If KJjohou.Name.Trim = "就労支援事業費" Then
                End If
                XlsReport.Cell("**科目名", 0, ln).Value = PrintKamokuName(KJjohou.Type, KJjohou.Name)
                ' Rows whose Type is below -1 get only their name, with no amount cells.
                If KamokuJouhouArray(i).Type < -1 Then
                    For fromCol = 0 To _maxCols - 1
                    Next
                Else

                    For fromCol = 0 To _maxCols - 1
                        ' An amount is written only where the column's first facility entry has
                        ' positive SisetuCode and keiriCode; other cells keep the template's
                        ' content.
                        If (KeiriInfo(col + fromCol).SisetuKeiri(0).SisetuCode > 0 And KeiriInfo(col + fromCol).SisetuKeiri(0).keiriCode > 0) Then
                            XlsReport.Cell("**経理区分金額" & (fromCol + 1).ToString, 0, ln).Attr.Format = BaseInfo.repFormat
                            If BaseInfo.repThousand = True Then
                                ' In thousand mode Money is divided by ThousandFigures, which
                                ' matches the unit label written by NextPage.
                                XlsReport.Cell("**経理区分金額" & (fromCol + 1).ToString, 0, ln).Value = KJjohou.Money(col + fromCol) / ThousandFigures
                            Else
                                XlsReport.Cell("**経理区分金額" & (fromCol + 1).ToString, 0, ln).Value = KJjohou.Money(col + fromCol)
                            End If
                        End If
                    Next
                End If

                ln = ln + 1
            Next

            ' Next block, e.g. col 0 becomes 6. In NewPage mode page is reset to 1 so
            ' NextPageRepeat runs NextPage, and the new block gets its own header with the titles
            ' of KeiriInfo(6) onward.
            col = col + MaxCols
            ' With UBound(KeiriInfo) = 12 and MaxCols = 6, blocks at 0 and 6 are printed, and col
            ' = 12 neither opens a page nor passes the loop test.
            If col < UBound(KeiriInfo) Then
                ln = 0
                If Not NewPage Then
                    page = page + 1
                    XlsReport.Page.End()
                    Call NextPage(page, col)
                Else
                    page = 1
                    XlsReport.Page.End()
                    Call NextPageRepeat(page, col)
                End If
            End If
        Loop

        XlsReport.Page.End()
        XlsReport.Report.End()

        _viewerControl.DocumentTitle = BaseInfo.repTitle(6)
        _viewerControl.EnableSave = True
        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document
        ' Shows the preview as a child window, or when exporting to Excel closes the progress form
        ' and saves the report instead.
        If ExcelOut = False Then
            MDIFormMain.MDIChildShow(_viewerControl, _parentForm)    '子画面（_viewerControl）出力()
        Else
            OpenFormClose(frmProgress)
            ExcelReportSave(_viewerControl)
        End If
    End Sub

    Private Sub NextPage(ByVal nextpage As Integer, ByRef col As Integer)
        Const KEIRI As String = "**経理区分名"

        ' Starts a page from the report's sheet, then fills the fixed title cells and the yen or
        ' thousand-yen unit label.
        XlsReport.Page.Start(BaseInfo.ReportName.SheetName, "1")
        XlsReport.Cell("A2").Value = BaseInfo.repTitle(1)
        XlsReport.Cell("A3").Value = BaseInfo.repTitle(3)
        XlsReport.Cell("F1").Value = BaseInfo.repTitle(5)
        XlsReport.Cell("B4").Value = BaseInfo.repTitle(2)
        XlsReport.Cell("B5").Value = "拠点区分：" & BaseInfo.repTitle(4)
        If BaseInfo.repThousand = False Then
            XlsReport.Cell("F6").Value = "（単位：円）"
        Else
            XlsReport.Cell("F6").Value = "（単位：千円）"
        End If

        For fromCol As Integer = 0 To _maxCols
            If fromCol + col < UBound(KeiriInfo) + 1 Then
                XlsReport.Cell(KEIRI & (fromCol + 1).ToString).Value = Trim(KeiriInfo(fromCol + col).colTitle1) & vbCrLf & Trim(KeiriInfo(fromCol + col).colTitle2)
                ' Records, only while still zero, the offset of the first column in the block
                ' whose two titles are both blank.
                If _PrintCols = 0 Then
                    If Trim(KeiriInfo(fromCol + col).colTitle1) = "" And Trim(KeiriInfo(fromCol + col).colTitle2) = "" Then
                        _PrintCols = fromCol
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Page pageNo of the unit block that starts at col: the first page gets the header through
    ''' NextPage; later pages continue the same sheet.
    ''' </summary>
    Private Sub NextPageRepeat(ByVal pageNo As Integer, ByRef col As Integer)
        If pageNo = 1 Then
            Call NextPage(pageNo, col)
        Else
            XlsReport.Page.Next(True)
        End If
    End Sub
End Class
