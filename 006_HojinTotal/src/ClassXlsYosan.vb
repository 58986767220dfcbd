Imports ADODB
Imports PPLib
Imports System.IO

''' <summary>
''' Builds the budget-versus-actual report from the loaded account list into an Excel template, then
''' either shows it in the preview form or saves it as a workbook.
''' </summary>
Public Class ClassXlsYosan
    Private _viewerControl As PPLib.frmPreview
    Private _maxCols As Integer = 4
    Private _maxLines As Integer = 48
    Private _parentForm As Form

    Public Sub New(ByVal xlsFilename As String, ByVal ParentForm As Form, ByVal viewerControl As frmPreview)
        XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport
        XlsReport.FileName = xlsFilename
        _parentForm = ParentForm
        _viewerControl = viewerControl
        ' Clears any earlier document from the preview before this report fills it.
        _viewerControl.ViewerControl1.Clear()
    End Sub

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
        Dim curCol As Integer
        Dim curPage As Integer = 1
        curCol = 1

        Dim line As Integer = 0

        XlsReport.Report.Start()
        XlsReport.Report.File()
        NextPage(curPage, curCol)
        ' Budget (ZenZan), actual (ZanRuikei) and their difference per account, as SyusiKessan.
        Public_GetKamokuKoteiCodeArry(False, -1)
        For Each SK As stKamokuJyouhou In KamokuJouhouArray
            ' With MaxLines at 48, line reaches 48 on the 49th account, so a new page is begun and
            ' that account lands on row 0 of it.
            If line > _maxLines - 1 Then
                XlsReport.Page.Next(True)
                line = 0
            End If
            XlsReport.Cell("**科目名", 0, line).Value = PrintKamokuName(SK.Type, SK.Name)
            ' Entries with a Code of 0 or below get only their name, and their amount cells stay
            ' empty.
            If SK.Code > 0 Then
                ' Amounts are divided by ThousandFigures when repThousand is set, which matches
                ' the unit label NextPage writes in F4.
                Dim unit As Double = IIf(BaseInfo.repThousand, ThousandFigures, 1)
                XlsReport.Cell("**予算額", 0, line).Value = SK.ZenZan / unit
                XlsReport.Cell("**決算額", 0, line).Value = SK.ZanRuikei / unit
                ' The difference is budget minus actual: 500 budgeted and 300 actual gives 200,
                ' and overspending gives a negative figure.
                XlsReport.Cell("**差異", 0, line).Value = (SK.ZenZan - SK.ZanRuikei) / unit
            End If
            line += 1
        Next
        ' The last page must be closed before Report.End, which ends the report.
        XlsReport.Page.End()
        XlsReport.Report.End()
        _viewerControl.DocumentTitle = BaseInfo.repTitle(6)
        _viewerControl.EnableSave = True
        ' Read after Report.End so the count covers every page.
        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document

        ' Shown only after the document, title and page count are set.
        If ExcelOut = False Then
            MDIFormMain.MDIChildShow(_viewerControl, _parentForm)
        Else
            ' In Excel output mode the progress form is closed, and the filled preview form is
            ' passed to ExcelReportSave instead of being shown.
            OpenFormClose(frmProgress)
            ExcelReportSave(_viewerControl)
        End If

    End Sub

    ''' <summary>
    ''' Opens a page from the template sheet named in BaseInfo.ReportName and fills the header cells
    ''' with the titles and the unit label.
    ''' </summary>
    Private Sub NextPage(ByVal nextpage As Integer, ByRef col As Integer)
        XlsReport.Page.Start(BaseInfo.ReportName.SheetName, "1")
        XlsReport.Cell("B2").Value = BaseInfo.repTitle(1)
        XlsReport.Cell("B3").Value = BaseInfo.repTitle(3)
        XlsReport.Cell("F1").Value = BaseInfo.repTitle(5)
        XlsReport.Cell("F4").Value = IIf(BaseInfo.repThousand, "（単位：千円）", "（単位：円）")
    End Sub

End Class
