' Builds a paged spreadsheet report and then previews or saves it. Rows come from
' KamokuJouhouArray and amounts from KeiriInfo, in blocks of MaxCols columns. XlsPrint prints
' every row for one block before stepping to the next. NextPage starts a page with the title cells
' and the block's column headings, and NextPageRepeat chooses between that and continuing the
' sheet. Compared with the cost layout, rows with certain codes get horizontal rules, and amounts
' are tied to the row Code rather than its Type.
Option Strict Off
Option Explicit On

Imports AdvanceSoftware.VBReport7
Imports AdvanceSoftware.VBReport7.Xls
Imports PPLib

Partial Public Class SyurouJigyou
    Private _viewerControl As frmPreview
    Private _maxCols As Integer = 6
    ''' <summary>
    ''' Rows per page before a break; offsets 0 through 47 are filled.
    ''' </summary>
    Private _maxLines As Integer = 48
    Private _parentForm As Form
    Private _PrintCols As Integer = 0
    ''' <summary>
    ''' When True, a page break within a block continues the sheet through NextPageRepeat. When
    ''' False, each break ends the page and NextPage writes a fresh header.
    ''' </summary>
    Private NewPage As Boolean = True

    ''' <summary>
    ''' Creates a report engine for the template file and clears the preview control so no earlier
    ''' document remains.
    ''' </summary>
    Public Sub New(ByVal xlsFilename As String, ByVal ParentForm As Form, ByVal viewerControl As frmPreview)
        XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport

        XlsReport.FileName = xlsFilename
        _parentForm = ParentForm
        _viewerControl = viewerControl
        _viewerControl.ViewerControl1.Clear()
    End Sub

    ''' <summary>
    ''' Block width; it is both the column loop bound and the step added to col between blocks.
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
        Dim addr As String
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

        Public_GetKamokuKoteiCodeArry(False, -1)

        col = 0
        ' Every index up to UBound is covered. With UBound 11 and MaxCols 6, blocks start at 0 and
        ' 6, and col = 12 ends the loop.
        Do While col <= UBound(KeiriInfo)
            Dim IPAIndex As Integer = 0
            For i = IPAIndex To KamokuJouhouArray.Count - 1
                ' Once ln reaches _maxLines, the page number advances and row offsets restart at
                ' 0.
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
                ' Cleared on every row, so an address is only built for the coded rows below.
                addr = ""

                Dim KJjohou As stKamokuJyouhou = KamokuJouhouArray(i)
                ' Rows with these codes get medium WhiteSmoke top and bottom borders across the
                ' whole printed row.
                If KJjohou.Code = 300005 _
                    OrElse KJjohou.Code = 600004 _
                    OrElse KJjohou.Code = 5 Then
                    ' Row address: in the SYUROU group the sheet row is ln + 9 and ends at column
                    ' J when repSize is 1, otherwise at S; e.g. ln = 0 gives A9:J9. Other groups
                    ' use row ln + 7 from A to J.
                    If SelectSyukeiGroup = enumSelectSyukeiGroup.SYUROU Then
                        If BaseInfo.repSize = 1 Then
                            If SelectSyukeiGroup = enumSelectSyukeiGroup.SYUROU Then
                                addr = "A" & Convert.ToString(ln + 9) & ":J" & Convert.ToString(ln + 9)
                            Else
                                addr = "A" & Convert.ToString(ln + 7) & ":J" & Convert.ToString(ln + 7)
                            End If
                        Else
                            If SelectSyukeiGroup = enumSelectSyukeiGroup.SYUROU Then
                                addr = "A" & Convert.ToString(ln + 9) & ":S" & Convert.ToString(ln + 9)
                            Else
                                addr = "A" & Convert.ToString(ln + 7) & ":S" & Convert.ToString(ln + 7)
                            End If
                        End If
                    Else
                        If SelectSyukeiGroup = enumSelectSyukeiGroup.SYUROU Then
                            addr = "A" & Convert.ToString(ln + 9) & ":J" & Convert.ToString(ln + 9)
                        Else
                            addr = "A" & Convert.ToString(ln + 7) & ":J" & Convert.ToString(ln + 7)
                        End If
                    End If

                    XlsReport.Cell(addr).Attr.LineBottom(AdvanceSoftware.VBReport7.BorderStyle.Medium, xlColor.WhiteSmoke)
                    XlsReport.Cell(addr).Attr.LineTop(AdvanceSoftware.VBReport7.BorderStyle.Medium, xlColor.WhiteSmoke)
                End If

                XlsReport.Cell("**科目名", 0, ln).Value = PrintKamokuName(KJjohou.Type, KJjohou.Name)
                ' Amounts are written only for rows with a positive Code; other rows show just
                ' their name.
                If KJjohou.Code > 0 Then
                    For fromCol = 0 To _maxCols - 1
                        ' A column gets a value only when its first facility entry has positive
                        ' SisetuCode and keiriCode; other cells stay as in the template.
                        If (KeiriInfo(col + fromCol).SisetuKeiri(0).SisetuCode > 0 And KeiriInfo(col + fromCol).SisetuKeiri(0).keiriCode > 0) Then
                            XlsReport.Cell("**経理区分金額" & (fromCol + 1).ToString, 0, ln).Attr.Format = BaseInfo.repFormat
                            If BaseInfo.repThousand = True Then
                                ' Thousand mode divides Money by ThousandFigures, matching the
                                ' unit label set in NextPage.
                                XlsReport.Cell("**経理区分金額" & (fromCol + 1).ToString, 0, ln).Value = KJjohou.Money(col + fromCol) / ThousandFigures
                            Else
                                XlsReport.Cell("**経理区分金額" & (fromCol + 1).ToString, 0, ln).Value = KJjohou.Money(col + fromCol)
                            End If
                        End If
                    Next
                Else
                    For fromCol = 0 To _maxCols - 1
                    Next
                End If

                ln = ln + 1
            Next

            ' Moves to the next block. If any column remains, ln restarts, and in NewPage mode
            ' page returns to 1 so the new block opens with its own header.
            col = col + MaxCols
            If col <= UBound(KeiriInfo) Then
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
        ' and saves instead.
        If ExcelOut = False Then
            MDIFormMain.MDIChildShow(_viewerControl, _parentForm)    '子画面（_viewerControl）出力()
        Else
            OpenFormClose(frmProgress)
            ExcelReportSave(_viewerControl)
        End If

    End Sub

    Private Sub NextPage(ByVal nextpage As Integer, ByRef col As Integer)
        Const KEIRI As String = "**経理区分名"

        ' Starts a page from the report sheet and fills the title cells. The unit label in G6
        ' follows repThousand.
        XlsReport.Page.Start(BaseInfo.ReportName.SheetName, "1")
        XlsReport.Cell("A2").Value = BaseInfo.repTitle(1)
        XlsReport.Cell("A3").Value = BaseInfo.repTitle(3)
        XlsReport.Cell("G1").Value = BaseInfo.repTitle(5)
        XlsReport.Cell("B4").Value = BaseInfo.repTitle(2)
        XlsReport.Cell("B5").Value = "拠点区分：" & BaseInfo.repTitle(4)
        If BaseInfo.repThousand = False Then
            XlsReport.Cell("G6").Value = "（単位：円）"
        Else
            XlsReport.Cell("G6").Value = "（単位：千円）"
        End If

        ' Writes each heading as colTitle1 and colTitle2 joined by a line break, skipping offsets
        ' past the end of KeiriInfo.
        For fromCol As Integer = 0 To _maxCols
            If fromCol + col < UBound(KeiriInfo) + 1 Then
                XlsReport.Cell(KEIRI & (fromCol + 1).ToString).Value = Trim(KeiriInfo(fromCol + col).colTitle1) & vbCrLf & Trim(KeiriInfo(fromCol + col).colTitle2)
                ' Only while still zero, remembers the offset of the first heading whose two
                ' titles are both blank.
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
