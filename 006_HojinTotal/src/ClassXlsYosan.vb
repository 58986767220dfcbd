Imports ADODB
Imports PPLib
Imports System.IO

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

        XlsReport.Report.Start()
        XlsReport.Report.File()
        NextPage(curPage, curCol)
        ' The last page must be closed before Report.End, which ends the report.
        XlsReport.Page.End()
        XlsReport.Report.End()
        _viewerControl.DocumentTitle = BaseInfo.repTitle(6)
        _viewerControl.EnableSave = True
        ' Read after Report.End so the count covers every page.
        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document

        ' Shown only after the document, title and page count are set.
        MDIFormMain.MDIChildShow(_viewerControl, _parentForm)

    End Sub

    Private Sub NextPage(ByVal nextpage As Integer, ByRef col As Integer)

    End Sub

End Class
