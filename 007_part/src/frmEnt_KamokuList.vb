' Prints the account master as reports built from an Excel template and shows each one in a modal
' preview window. The balance-sheet, activity and fund-flow buttons each load one account list, in
' Kijun mode or None mode depending on the check box. Each sizes the progress bar to that list's
' count and passes the list to XlsPrint. The input button prints all three lists in Input mode
' into one document through XlsPrintInput, and the auto-journal button reads the account and
' auto-journal tables directly. Every report follows the same call order: Report.Start and
' Report.File, a page-start call per page, cell writes, Page.End, Report.End, then the page total
' and document go to the preview form. XlsReport and _viewerControl are shared fields that each
' print routine replaces.
Option Strict Off
Option Explicit On
Imports ADODB
Imports System.Text
Imports AdvanceSoftware.VBReport7
Partial Friend Class frmEnt_KamokuList
	Inherits System.Windows.Forms.Form

    Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
        Me.Close()

    End Sub

    ''' <summary>
    ''' Builds one document holding the three Input-mode lists in the order balance sheet, fund
    ''' flow, activity. XlsPrintInput neither starts nor ends the report or its last page, so this
    ''' method owns Report.Start and File, the Page.End after each list, and Report.End.
    ''' </summary>
    Private Sub comInput_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comInput.Click
        Dim Kamoku As New ClassKamokuBS(BusinessType, ClassKamoku.KamokuListMode.Input)
        Dim KamokuCF As New ClassKamokuCF(BusinessType, ClassKamoku.KamokuListMode.Input)
        Dim KamokuPL As New ClassKamokuPL(BusinessType, ClassKamoku.KamokuListMode.Input)

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Me.lblMsg.Visible = True
        Me.ProgressBar1.Visible = True
        Me.lblMsg.Text = " 入力科目一覧 印刷中．．．"
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ProgressBar1.Minimum = 0
        ' The bar spans all three lists because XlsPrintInput adds one step per entry across the
        ' three calls; for example, lists of 120, 80 and 60 entries give a maximum of 260.
        ProgressBar1.Maximum = Kamoku.Count + KamokuCF.Count + KamokuPL.Count
        ProgressBar1.Value = 0

        ' A fresh report object replaces whatever an earlier print left in the shared field, and
        ' the template path is fixed to the P_XLT folder under the application directory.
        XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport
        XlsReport.FileName = My.Application.Info.DirectoryPath & "\P_XLT\科目マスタ.XLT"
        _viewerControl = New PPLib.frmPreview
        _viewerControl.WindowState = System.Windows.Forms.FormWindowState.Maximized
        _viewerControl.ViewerControl1.Clear()
        _viewerControl.DocumentTitle = "入力科目一覧"

        XlsReport.Report.Start()
        XlsReport.Report.File()

        XlsPrintInput(ClassKamoku.KamokuType.KamokuBS, Kamoku.List)
        ' Closes the last page that XlsPrintInput left open; that routine itself only closes pages
        ' before opening the next one.
        XlsReport.Page.End()
        XlsPrintInput(ClassKamoku.KamokuType.KamokuCF, KamokuCF.List)
        XlsReport.Page.End()
        XlsPrintInput(ClassKamoku.KamokuType.KamokuPL, KamokuPL.List)
        XlsReport.Page.End()

        XlsReport.Report.End()

        ' Fills the bar for the short time the finished report is handed over.
        ProgressBar1.Value = ProgressBar1.Maximum
        ' TotalPage is taken from the finished report before the document goes to the viewer.
        ' ShowDialog blocks until the preview closes, so the label and bar stay visible while it
        ' is open.
        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document
        _viewerControl.ShowDialog(Me)

        Me.lblMsg.Visible = False
        Me.ProgressBar1.Visible = False
        Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub

    ''' <summary>
    ''' TargetForm points at this form only while the load runs and is cleared before it returns.
    ''' </summary>
    Private Sub frmEnt_KamokuList_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Text = Me.Text & " - " & GetKeiriName()
        TargetForm = Me

        ' Unchecked means the list buttons load their lists in None mode rather than Kijun mode.
        Me.CheckBox1.Checked = False

        Me.lblMsg.Visible = False
        Me.ProgressBar1.Visible = False

        TargetForm = Nothing

    End Sub

	''' <summary>
	''' The check box selects Kijun mode instead of None. The bar maximum equals the list count
	''' because XlsPrint advances it once per entry.
	''' </summary>
	Private Sub cmdBSList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBSList.Click

        Dim KamokuList As ClassKamokuBS
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        If Me.CheckBox1.Checked Then
            KamokuList = New ClassKamokuBS(BusinessType, ClassKamoku.KamokuListMode.Kijun)
        Else
            KamokuList = New ClassKamokuBS(BusinessType, ClassKamoku.KamokuListMode.None)
        End If

        Me.lblMsg.Visible = True
        Me.ProgressBar1.Visible = True
        Me.lblMsg.Text = " 貸借科目 印刷中．．．"
        ' DoEvents lets the label and bar paint before the long, synchronous report build starts.
        ' The wait cursor is set again after it.
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Me.ProgressBar1.Minimum = 0
        Me.ProgressBar1.Maximum = KamokuList.Count
        Me.ProgressBar1.Value = 0

        XlsPrint(ClassKamoku.KamokuType.KamokuBS, KamokuList.List)

        Me.lblMsg.Visible = False
        Me.ProgressBar1.Visible = False

        Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub
	
    ''' <summary>
    ''' Renders one account list into a complete document and previews it. Each entry becomes one
    ''' row of seven template cells addressed by name plus a row offset, with 51 rows per page.
    ''' Unlike XlsPrintInput, it starts and ends the report itself. Every item must be a
    ''' ClassKamoku.stKamoku, because the CType cast in the loop throws otherwise.
    ''' </summary>
    Private Sub XlsPrint(ByVal _kamokuType As ClassKamoku.KamokuType, ByVal KamokuList As Collections.IList)


        Dim Page As Integer = 1
        Dim Row As Integer = 0

        XlsReport = New Xls.XlsReport
        XlsReport.FileName = My.Application.Info.DirectoryPath & "\P_XLT\科目マスタ.XLT"
        _viewerControl = New PPLib.frmPreview
        _viewerControl.WindowState = System.Windows.Forms.FormWindowState.Maximized
        _viewerControl.ViewerControl1.Clear()
        _viewerControl.DocumentTitle = ClassKamoku.KamokuTypeName(_kamokuType) & "科目一覧"

        XlsReport.Report.Start()
        XlsReport.Report.File()

        ' NextPage opens the first template sheet. A nonzero error number stops the routine before
        ' any row is written and shows the report library's own message.
        If (NextPage(Page, _kamokuType) <> 0) Then
                        MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
        End If

        Dim _Kamoku As ClassKamoku.stKamoku


        Dim Idx As Integer
        Cursor.Current = MousePoint_1
        Try
            For Idx = 0 To KamokuList.Count - 1
                _Kamoku = CType(KamokuList.Item(Idx), ClassKamoku.stKamoku)

                ' Background colours come from three tests, and a later match overwrites an
                ' earlier one. Entries with Votes other than zero get the first colour, KoteiCode
                ' -1 gets the second, and the listed fixed codes get the third. So an entry that
                ' has votes and is also in the list ends up with the third colour.
                If _Kamoku.Votes <> 0 Then

                    With XlsReport
                        Dim col As xlColor = CType(&H7000001F, xlColor)


                        .Cell("**科目コード", 0, Row).Attr.BackColor = col
                        .Cell("**印刷科目名", 0, Row).Attr.BackColor = col
                        .Cell("**入力科目名", 0, Row).Attr.BackColor = col
                        .Cell("**税区分", 0, Row).Attr.BackColor = col
                        .Cell("**貸借区分", 0, Row).Attr.BackColor = col
                        .Cell("**固定コード", 0, Row).Attr.BackColor = col
                        .Cell("**基準科目", 0, Row).Attr.BackColor = col
                    End With

                End If

                If _Kamoku.KoteiCode = -1 Then
                    With XlsReport
                        Dim col As xlColor = CType(&H7000001B, xlColor)


                        .Cell("**科目コード", 0, Row).Attr.BackColor = col
                        .Cell("**印刷科目名", 0, Row).Attr.BackColor = col
                        .Cell("**入力科目名", 0, Row).Attr.BackColor = col
                        .Cell("**税区分", 0, Row).Attr.BackColor = col
                        .Cell("**貸借区分", 0, Row).Attr.BackColor = col
                        .Cell("**固定コード", 0, Row).Attr.BackColor = col
                        .Cell("**基準科目", 0, Row).Attr.BackColor = col
                    End With
                End If
                ' The same set of fixed codes is tested again below to blank the debit/credit
                ' cell, so a change to one list needs the same change in the other.
                If _Kamoku.KoteiCode = 980000 Or _
                   _Kamoku.KoteiCode = 980100 Or _
                   _Kamoku.KoteiCode = 980200 Or _
                   _Kamoku.KoteiCode = 980400 Or _
                    _Kamoku.KoteiCode = 980402 Or _
                   _Kamoku.KoteiCode = 980500 Or _
                   _Kamoku.KoteiCode = 980600 Or _
                  _Kamoku.KoteiCode = 980700 Or _
                     _Kamoku.KoteiCode = 980800 Or _
                       _Kamoku.KoteiCode = 980800 Or _
                      _Kamoku.KoteiCode = 980900 Or _
                         _Kamoku.KoteiCode = 980903 Then
                    With XlsReport
                        Dim col As xlColor = CType(&H70000016, xlColor)


                        .Cell("**科目コード", 0, Row).Attr.BackColor = col
                        .Cell("**印刷科目名", 0, Row).Attr.BackColor = col
                        .Cell("**入力科目名", 0, Row).Attr.BackColor = col
                        .Cell("**税区分", 0, Row).Attr.BackColor = col
                        .Cell("**貸借区分", 0, Row).Attr.BackColor = col
                        .Cell("**固定コード", 0, Row).Attr.BackColor = col
                        .Cell("**基準科目", 0, Row).Attr.BackColor = col
                    End With

                End If
                ' Account codes of zero or below print as a blank cell rather than as a number.
                If _Kamoku.KamokuCode <= 0 Then
                    XlsReport.Cell("**科目コード", 0, Row).Value = ""
                Else
                    XlsReport.Cell("**科目コード", 0, Row).Value = _Kamoku.KamokuCode.ToString
                End If
                ' The printed name is shaped by SpaceKamokuName together with the entry's Syubetu,
                ' so its layout depends on the account kind.
                XlsReport.Cell("**印刷科目名", 0, Row).Value = ClassKamoku.SpaceKamokuName(_Kamoku.Syubetu, _Kamoku.PrintKamokuName)

                ' Only entries with a positive fixed code get the input name, tax short name,
                ' debit/credit and fixed-code cells. All others, including KoteiCode 0 and -1, get
                ' blanks in all four cells.
                If _Kamoku.KoteiCode > 0 Then
                    XlsReport.Cell("**入力科目名", 0, Row).Value = _Kamoku.KamokuName
                    ' A ZeiKubun of 0 is passed to GetShortTaxName as an empty string instead of
                    ' the number. IIf evaluates both branches and returns Object, which Option
                    ' Strict Off lets through to the call.
                    XlsReport.Cell("**税区分", 0, Row).Value = ModuleZeiKubun.GetShortTaxName(IIf(_Kamoku.ZeiKubun = 0, "", _Kamoku.ZeiKubun))
                    If _Kamoku.KoteiCode = 980000 Or _
                      _Kamoku.KoteiCode = 980100 Or _
                      _Kamoku.KoteiCode = 980200 Or _
                      _Kamoku.KoteiCode = 980400 Or _
                        _Kamoku.KoteiCode = 980402 Or _
                      _Kamoku.KoteiCode = 980500 Or _
                      _Kamoku.KoteiCode = 980600 Or _
                     _Kamoku.KoteiCode = 980700 Or _
                        _Kamoku.KoteiCode = 980800 Or _
                          _Kamoku.KoteiCode = 980800 Or _
                         _Kamoku.KoteiCode = 980900 Or _
                            _Kamoku.KoteiCode = 980903 Then
                        XlsReport.Cell("**貸借区分", 0, Row).Value = ""
                    Else
                        ' Any SyoriKubun above zero prints the debit marker, and zero or negative
                        ' values print the credit marker. For example, 1 gives 借(+), while 0 and
                        ' -1 both give 貸(-).
                        XlsReport.Cell("**貸借区分", 0, Row).Value = If(_Kamoku.SyoriKubun > 0, "借(+)", "貸(-)")
                    End If
                    XlsReport.Cell("**固定コード", 0, Row).Value = _Kamoku.KoteiCode.ToString
                Else
                    XlsReport.Cell("**入力科目名", 0, Row).Value = ""
                    XlsReport.Cell("**税区分", 0, Row).Value = ""
                    XlsReport.Cell("**貸借区分", 0, Row).Value = ""
                    XlsReport.Cell("**固定コード", 0, Row).Value = ""
                End If
                ' A KijunKamoku of 1 on an entry without a positive fixed code is not marked.
                If _Kamoku.KoteiCode > 0 And _Kamoku.KijunKamoku = 1 Then
                    XlsReport.Cell("**基準科目", 0, Row).Value = "※"
                Else
                    XlsReport.Cell("**基準科目", 0, Row).Value = ""
                End If

                ' Rows run from 0 to 50, so a page holds 51 entries, and the break is taken only
                ' while entries remain. With 51 entries, the last one brings Row to 51 at the
                ' final index, so no empty page is opened. With 52 entries, the last one sits
                ' alone on page 2. Page.End has to close the current sheet before NextPage opens
                ' the next one.
                Row = Row + 1
                If Row > 50 AndAlso Idx < KamokuList.Count - 1 Then
                    Page = Page + 1
                    Row = 0
                    XlsReport.Page.End()
                    If (NextPage(Page, _kamokuType) <> 0) Then
                        MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                End If
                ' The caller set the bar maximum to the list count, so one step per entry fills it
                ' exactly.
                ProgressBar1.Value += 1
            Next
        Finally
            ' Restores the cursor even when a cast or cell write throws, or when a page error
            ' exits early.
            Cursor.Current = MousePoint_0
        End Try

        ' Closes the final page still open after the loop, then the report, before the page total
        ' is read.
        XlsReport.Page.End()
        XlsReport.Report.End()

        ProgressBar1.Value = ProgressBar1.Maximum
        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document
        _viewerControl.ShowDialog(Me)

    End Sub

    ''' <summary>
    ''' Opens a new copy of the 科目マスタ template sheet. It fills the title with the type name plus
    ''' 科目一覧 and the ledger cell with GetKeiriName. The footer leaves the first section empty, puts
    ''' page number over total pages in the second and the date in the third, both at size 9, using
    ''' Excel footer codes. The library's error number is returned, and callers treat anything
    ''' nonzero as failure.
    ''' </summary>
    Private Function NextPage(ByVal Page As Integer, ByVal kamokuType As ClassKamoku.KamokuType) As ErrorNo


        XlsReport.Page.Start("科目マスタ", "1")

        XlsReport.Cell("**タイトル").Value = ClassKamoku.KamokuTypeName(kamokuType) & "科目一覧"
        XlsReport.Cell("**経理区分名").Value = GetKeiriName()

        XlsReport.Page.Attr.Footer("", "&""ＭＳ ゴシック""&09&P / &N", "&""ＭＳ ゴシック""&09&D")

        Return XlsReport.ErrorNo

    End Function

    ''' <summary>
    ''' Writes one list into a report that is already started, as code and name pairs in three
    ''' columns of 51 rows per page. The column number is appended to the template cell names,
    ''' giving names such as **科目コード2. It opens its first page itself but leaves the report and its
    ''' last page open. The caller must call Report.Start and File first and Page.End afterwards.
    ''' </summary>
    Private Sub XlsPrintInput(ByVal _kamokuType As ClassKamoku.KamokuType, ByVal KamokuList As Collections.IList)


        Dim Page As Integer = 1
        Dim Row As Integer = 0
        Dim Col As Integer


        Col = 1

        If (NextPageInput(Page, _kamokuType) <> 0) Then
            MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        Dim _Kamoku As ClassKamoku.stKamoku


        Dim Idx As Integer
        Cursor.Current = MousePoint_1
        Try
            For Idx = 0 To KamokuList.Count - 1
                _Kamoku = CType(KamokuList.Item(Idx), ClassKamoku.stKamoku)

                If _Kamoku.KamokuCode <= 0 Then
                    XlsReport.Cell("**科目コード" & Col.ToString, 0, Row).Value = ""
                Else
                    XlsReport.Cell("**科目コード" & Col.ToString, 0, Row).Value = _Kamoku.KamokuCode.ToString
                End If
                XlsReport.Cell("**科目名" & Col.ToString, 0, Row).Value = _Kamoku.KamokuName

                Row = Row + 1
                ProgressBar1.Value += 1
                ' After 51 rows, output moves to the next column, and after the third column to a
                ' new page. For example, entry 52 lands in column 2 at row 0, entry 103 in column
                ' 3 at row 0, and entry 154 on page 2 in column 1. The bar step comes before the
                ' break, so every entry counts exactly once.
                If Row > 50 Then
                    Row = 0
                    Col = Col + 1
                    If Col > 3 Then
                        Col = 1
                        Page = Page + 1
                        XlsReport.Page.End()
                        If (NextPageInput(Page, _kamokuType) <> 0) Then
                            MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If
                    End If
                End If

            Next
        Finally
            Cursor.Current = MousePoint_0
        End Try

    End Sub

    ''' <summary>
    ''' Works like NextPage but opens the 入力科目 template sheet, which XlsPrintInput fills through its
    ''' column-numbered cell names.
    ''' </summary>
    Private Function NextPageInput(ByVal Page As Integer, ByVal kamokuType As ClassKamoku.KamokuType) As ErrorNo


        XlsReport.Page.Start("入力科目", "1")

        XlsReport.Cell("**タイトル").Value = ClassKamoku.KamokuTypeName(kamokuType) & "科目一覧"
        XlsReport.Cell("**経理区分名").Value = GetKeiriName()

        XlsReport.Page.Attr.Footer("", "&""ＭＳ ゴシック""&09&P / &N", "&""ＭＳ ゴシック""&09&D")

        Return XlsReport.ErrorNo

    End Function
    ''' <summary>
    ''' Follows the same flow as the balance-sheet button, using the activity list and its own
    ''' progress message.
    ''' </summary>
    Private Sub cmdPLList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdPLList.Click

        Dim KamokuList As ClassKamokuPL
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        If Me.CheckBox1.Checked Then
            KamokuList = New ClassKamokuPL(BusinessType, ClassKamoku.KamokuListMode.Kijun)
        Else
            KamokuList = New ClassKamokuPL(BusinessType, ClassKamoku.KamokuListMode.None)
        End If

        Me.lblMsg.Visible = True
        Me.ProgressBar1.Visible = True
        Me.lblMsg.Text = " 事業活動科目 印刷中．．．"
        System.Windows.Forms.Application.DoEvents()
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Me.ProgressBar1.Minimum = 0
        Me.ProgressBar1.Maximum = KamokuList.Count
        Me.ProgressBar1.Value = 0

        XlsPrint(ClassKamoku.KamokuType.KamokuPL, KamokuList.List)

        Me.lblMsg.Visible = False
        Me.ProgressBar1.Visible = False
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

    ''' <summary>
    ''' Follows the same flow as the balance-sheet button, using the fund-flow list and its own
    ''' progress message.
    ''' </summary>
    Private Sub cmdCFList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCFList.Click
        Dim KamokuList As ClassKamokuCF
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        If CheckBox1.Checked Then
            KamokuList = New ClassKamokuCF(BusinessType, ClassKamoku.KamokuListMode.Kijun)
        Else
            KamokuList = New ClassKamokuCF(BusinessType, ClassKamoku.KamokuListMode.None)
        End If

        Me.lblMsg.Visible = True
        Me.ProgressBar1.Visible = True
        Me.lblMsg.Text = " 資金収支科目 印刷中．．．"
        System.Windows.Forms.Application.DoEvents()

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Me.ProgressBar1.Minimum = 0
        Me.ProgressBar1.Maximum = KamokuList.Count
        Me.ProgressBar1.Value = 0

        XlsPrint(ClassKamoku.KamokuType.KamokuCF, KamokuList.List)

        Me.lblMsg.Visible = False
        Me.ProgressBar1.Visible = False

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub


    Private Sub frmEnt_KamokuList_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    ''' <summary>
    ''' Opens a copy of the 資金自動仕訳 template sheet with the same footer as the other page starters,
    ''' but fills no title or ledger name.
    ''' </summary>
    Private Function NextPageAutoDen() As ErrorNo
        XlsReport.Page.Start("資金自動仕訳", "1")

        XlsReport.Page.Attr.Footer("", "&""ＭＳ ゴシック""&09&P / &N", "&""ＭＳ ゴシック""&09&D")

        Return XlsReport.ErrorNo

    End Function

    Private Structure stAutoKamoku
        Dim IN_L, IN_R, OUT_R, OUT_L As String
    End Structure
    ''' <summary>
    ''' For each qualifying account in fixed-code order, prints the auto-journal combinations whose
    ''' input side names that account, as four code-and-name cells per row. Accounts come from M_科目
    ''' for the current BusinessType, excluding parent records. Combinations come from a distinct
    ''' list of M_自動仕訳 fixed-code quadruples. The account recordset both drives the outer loop and
    ''' resolves the names of all four sides.
    ''' </summary>
    Private Sub comAutoDen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comAutoDen.Click


        Dim Page As Integer = 1
        Dim Row As Integer = 0

        Dim rsKamoku As Recordset
        Dim sSQL As StringBuilder
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor


        Cursor.Current = MousePoint_1

        Try
            sSQL = New StringBuilder
            sSQL.AppendLine("SELECT")
            sSQL.AppendLine("  固定コード,")
            sSQL.AppendLine("  科目コード,")
            sSQL.AppendLine("  科目名,")
            sSQL.AppendLine("  集計先コード,")
            sSQL.AppendLine("  事業集計先コード,")
            sSQL.AppendLine("  収支集計先コード")
            sSQL.AppendLine("FROM")
            sSQL.AppendLine("  M_科目")
            sSQL.AppendLine("WHERE")
            sSQL.AppendLine("  事業区分 = " & BusinessType.ToString)
            sSQL.AppendLine("  AND 親レコード = FALSE")
            sSQL.AppendLine("ORDER BY")
            sSQL.AppendLine("  固定コード")

            rsKamoku = New ADODB.Recordset
            ' The client-side cursor makes the Optimize dynamic property available. Setting
            ' Optimize on 固定コード builds a local index for the repeated lookups by fixed code below.
            rsKamoku.CursorLocation = CursorLocationEnum.adUseClient
            rsKamoku.Open(sSQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

            rsKamoku.Fields("固定コード").Properties("Optimize").Value = True
            Try
                If Not rsKamoku.EOF Then
                    ' Moving to the end and back makes RecordCount reliable before it sizes the
                    ' bar. The bar counts accounts, not printed rows.
                    rsKamoku.MoveLast()
                    rsKamoku.MoveFirst()

                    Me.lblMsg.Visible = True
                    Me.ProgressBar1.Visible = True
                    Me.lblMsg.Text = " 自動仕訳科目 印刷中．．．"
                    System.Windows.Forms.Application.DoEvents()
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    Me.ProgressBar1.Minimum = 0
                    Me.ProgressBar1.Maximum = rsKamoku.RecordCount
                    Me.ProgressBar1.Value = 0

                    ' DISTINCT collapses duplicate quadruples, and the descending sort sets the
                    ' order in which rows print within each account.
                    sSQL = New StringBuilder
                    sSQL.AppendLine("SELECT DISTINCT")
                    sSQL.AppendLine("  IN固定コード_L,")
                    sSQL.AppendLine("  IN固定コード_R,")
                    sSQL.AppendLine("  OUT固定コード_L,")
                    sSQL.AppendLine("  OUT固定コード_R")
                    sSQL.AppendLine("FROM")
                    sSQL.AppendLine("  M_自動仕訳")
                    sSQL.AppendLine("ORDER BY")
                    sSQL.AppendLine("  IN固定コード_L DESC,")
                    sSQL.AppendLine("  OUT固定コード_L DESC,")
                    sSQL.AppendLine("  IN固定コード_R DESC,")
                    sSQL.AppendLine("  OUT固定コード_R DESC")

                    Dim rsAuto As New ADODB.Recordset
                    ' This recordset is only read and filtered; its Filter is replaced for every
                    ' account below.
                    rsAuto.Open(sSQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
                    Try


                    If Not rsAuto.EOF Then
                        XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport
                        XlsReport.FileName = My.Application.Info.DirectoryPath & "\P_XLT\科目マスタ.XLT"
                        _viewerControl = New PPLib.frmPreview
                        _viewerControl.WindowState = System.Windows.Forms.FormWindowState.Maximized
                        _viewerControl.ViewerControl1.Clear()
                        _viewerControl.DocumentTitle = "自動仕訳科目一覧"

                        XlsReport.Report.Start()
                        XlsReport.Report.File()

                        ' Exit Sub here and below still runs the enclosing Finally blocks, which
                        ' close both recordsets and reset the label, bar and cursor.
                        If (NextPageAutoDen() <> 0) Then
                            MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Exit Sub
                        End If


                        ' Row and Page carry over from one account to the next, so combinations
                        ' for consecutive accounts share pages.
                        While Not rsKamoku.EOF
                            Dim rowMark As Object = rsKamoku.Bookmark
                            Try

                                ' Null aggregation codes count as 0. An account qualifies when its
                                ' 集計先コード or its 事業集計先コード is positive and its fixed code differs
                                ' from SIHARAI_SIKIN.
                                If (If(IsDBNull(rsKamoku.Fields("集計先コード").Value), 0, rsKamoku.Fields("集計先コード").Value) > 0 _
                                    Or If(IsDBNull(rsKamoku.Fields("事業集計先コード").Value), 0, rsKamoku.Fields("事業集計先コード").Value) > 0) _
                                    AndAlso rsKamoku.Fields("固定コード").Value <> ClassKamoku.KAMOKU_SONOTA.SIHARAI_SIKIN Then

                                        ' Keeps the combinations whose input left or right side is
                                        ' this account. A combination whose two input sides are
                                        ' both qualifying accounts therefore prints once under
                                        ' each of them.
                                        rsAuto.Filter = "IN固定コード_L = " & rsKamoku.Fields("固定コード").Value.ToString &
                                                    " OR IN固定コード_R = " & rsKamoku.Fields("固定コード").Value.ToString
                                        If Not rsAuto.EOF Then
                                            ' ここまで来たら出力する
                                            Dim Kotei As String = rsKamoku.Fields("固定コード").Value
                                            ' The lookups below move rsKamoku to other accounts,
                                            ' so the outer account's position, saved in rowMark at
                                            ' the top of the loop, is restored after the inner
                                            ' loop. Without the restore, the MoveNext below would
                                            ' continue from the last account looked up instead of
                                            ' the next one in 固定コード order.
                                            While Not rsAuto.EOF

                                                ' Each of the four slots stays empty when its fixed
                                                ' code is null or no account carries that code,
                                                ' which leaves a blank cell.
                                                Dim aAuto(3) As String
                                                aAuto(0) = ""
                                                aAuto(1) = ""
                                                aAuto(2) = ""
                                                aAuto(3) = ""


                                                Dim SQL As String
                                                If Not IsDBNull(rsAuto.Fields("IN固定コード_L").Value) Then
                                                    SQL = "固定コード = " & rsAuto.Fields("IN固定コード_L").Value
                                                    ' ADOFindFirst repositions rsKamoku on the matching
                                                    ' account. A match is formatted as the account code
                                                    ' right-aligned to width 4, a space and the name;
                                                    ' for example, code 12 becomes two spaces, 12, a
                                                    ' space and the name.
                                                    rsKamoku = ModuleADO.ADOFindFirst(rsKamoku, SQL)
                                                    If Not rsKamoku.EOF Then
                                                        aAuto(0) = rsKamoku.Fields("科目コード").Value.ToString.PadLeft(4) & " " & rsKamoku.Fields("科目名").Value.ToString
                                                    End If
                                                End If
                                                If Not IsDBNull(rsAuto.Fields("IN固定コード_R").Value) Then
                                                    SQL = "固定コード = " & rsAuto.Fields("IN固定コード_R").Value
                                                    rsKamoku = ModuleADO.ADOFindFirst(rsKamoku, SQL)
                                                    If Not rsKamoku.EOF Then
                                                        aAuto(1) = rsKamoku.Fields("科目コード").Value.ToString.PadLeft(4) & " " & rsKamoku.Fields("科目名").Value.ToString
                                                    End If
                                                End If
                                                If Not IsDBNull(rsAuto.Fields("OUT固定コード_L").Value) Then
                                                    SQL = "固定コード = " & rsAuto.Fields("OUT固定コード_L").Value
                                                    rsKamoku = ModuleADO.ADOFindFirst(rsKamoku, SQL)
                                                    If Not rsKamoku.EOF Then
                                                        aAuto(2) = rsKamoku.Fields("科目コード").Value.ToString.PadLeft(4) & " " & rsKamoku.Fields("科目名").Value.ToString
                                                    End If
                                                End If
                                                If Not IsDBNull(rsAuto.Fields("OUT固定コード_R").Value) Then
                                                    SQL = "固定コード = " & rsAuto.Fields("OUT固定コード_R").Value
                                                    rsKamoku = ModuleADO.ADOFindFirst(rsKamoku, SQL)
                                                    If Not rsKamoku.EOF Then
                                                        aAuto(3) = rsKamoku.Fields("科目コード").Value.ToString.PadLeft(4) & " " & rsKamoku.Fields("科目名").Value.ToString
                                                    End If
                                                End If
                                                ' Rows run from 0 to 35, so a page holds 36
                                                ' combinations. The check comes before the writes,
                                                ' so a new page opens only when another row is
                                                ' actually about to be written.
                                                If Row > 35 Then
                                                    XlsReport.Page.End()
                                                    Page = Page + 1
                                                    If rsAuto.EOF Then Exit While
                                                    If (NextPageAutoDen() <> 0) Then
                                                        MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                                        Exit Sub
                                                    End If
                                                    Row = 0
                                                End If
                                                XlsReport.Cell("**入力借方科目名", 0, Row).Value = aAuto(0)
                                                XlsReport.Cell("**入力貸方科目名", 0, Row).Value = aAuto(1)
                                                XlsReport.Cell("**出力借方科目名", 0, Row).Value = aAuto(2)
                                                XlsReport.Cell("**出力貸方科目名", 0, Row).Value = aAuto(3)

                                                Row = Row + 1


                                                ' Advancing past the last filtered combination ends
                                                ' the inner loop.
                                                rsAuto.MoveNext()

                                            End While
                                            rsKamoku.Bookmark = rowMark
                                        End If

                                End If
                                rsKamoku.MoveNext()
                                ' The guard keeps the value within the maximum, since assigning a
                                ' value above it throws.
                                If Me.ProgressBar1.Value < Me.ProgressBar1.Maximum Then
                                    Me.ProgressBar1.Value += 1
                                End If

                            Catch ex As Exception
                                ' On any error for this account, the message goes to the console,
                                ' the saved position is restored and the loop moves on to the next
                                ' account. One failing account therefore does not stop the report,
                                ' but its remaining combinations are skipped.
                                Console.Write(ex.Message)
                                rsKamoku.Bookmark = rowMark
                                rsKamoku.MoveNext()

                            End Try
                        End While

                        ' Closes the last page and the report, and reads the page total only after
                        ' Report.End.
                        XlsReport.Page.End()
                        XlsReport.Report.End()
                        _viewerControl.TotalPage = XlsReport.Page.TotalCount
                        _viewerControl.ViewerControl1.Document = XlsReport.Document
                        _viewerControl.ShowDialog(Me)
                    Else
                        ' Reached when the auto-journal table returns no rows at all.
                        MessageBox.Show(Me, "自動仕訳科目を取得できませんでした。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    Finally
                        rsAuto.Close()
                    End Try

                Else
                    ' Reached when the account query returns no rows for this business type.
                    MessageBox.Show(Me, "科目が取得できませんでした。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
            Finally
                rsKamoku.Close()
            End Try
        Finally
            ' Runs on every exit, including Exit Sub: it clears the label, fills the bar and
            ' restores the cursor. Hiding the label and bar happens only after a normal finish.
            lblMsg.Text = ""
            ProgressBar1.Value = ProgressBar1.Maximum
            System.Windows.Forms.Cursor.Current = MousePoint_0
        End Try


        lblMsg.Visible = False
        Me.ProgressBar1.Visible = False
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

End Class
