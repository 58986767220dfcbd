' Manages the grid of monthly bulk unpaid entries and prints them. Grid rows and the in-memory
' list updDgvList are kept at matching indexes, so row insert and delete act on both at the same
' position. New rows get IDs counted up from _nowMaxRowId, which is reseeded from the table's
' Max(RowID) when the grid empties. Editing handlers filter keystrokes by column, move focus off
' display-only columns and format amounts. Printing passes the code under the cursor to a
' MibaraiPrint object, and a template-based Excel report can be built page by page into a preview.
' The reset button updates or deletes the slip inside one database transaction.
Imports System.Text
Imports System.Globalization
Imports ADODB
Imports AdvanceSoftware.VBReport7
Imports VBReport7.Document
Imports AdvanceSoftware.VBReport7.Xls

Partial Public Class frmIpt_MibaraiIkkatu
    Inherits System.Windows.Forms.Form

#Region "プライベート変数宣言"
    'グリッド設定

    '情報保存用リスト

    '検索用列（Ｒｏｗ番号）

    '現在MAXのRowID

    '更新用負債№

    'フォームの読込が完了したかどうか

    '情報が編集されたかどうか(印刷抑止対応)

    '摘要オートコンプリートソース
#End Region

#Region "業者、科目、金額新規行追加処理"
    ''' <summary>
    ''' 業者、科目、金額、新規行追加処理
    ''' </summary>
    ''' <param name="sender">コントロール</param>
    ''' <param name="e">イベント</param>
    Private Sub comInsertRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comInsertRow.Click
        ' Starts as a blank entry, with every code, name, amount and summary set to an empty
        ' string below.
        Dim resistInfo As New MibaraiIkkatuEntryClass

        ' Insertion is gated only when the cursor is on the last grid row. For example, with 3
        ' rows, index 2 is checked by checkInsert and index 1 is not.
        If Not Me.dgMibaraiIkkatu.CurrentCell Is Nothing Then
            If dgMibaraiIkkatu.CurrentCell.RowIndex >= dgMibaraiIkkatu.Rows.Count - 1 Then
                ' A last row missing a vendor, account, kubun or amount blocks the insert, and
                ' focus goes back to the grid.
                If checkInsert() = False Then
                    Me.dgMibaraiIkkatu.Focus()
                    Return
                End If
            End If
        End If

        ' GetNextRowId both returns the next ID and advances _nowMaxRowId. With a current max of
        ' 17 the row gets 18, and the next call gives 19.
        resistInfo.RowID = GetNextRowId(_nowMaxRowId)
        resistInfo.KoteiGyoshaCode = ""
        resistInfo.GyoshaCode = ""
        resistInfo.GyoshaMei = ""
        resistInfo.KoteiKamokuCode = ""
        resistInfo.KamokuCode = ""
        resistInfo.KamokuMei = ""
        resistInfo.Kingaku = ""
        resistInfo.Tekiyo = ""
        ' Marks the entry as not yet saved.
        resistInfo.IsNewRow = True

        ' With no current cell, as in an empty grid, the row goes to the top and its kubun is left
        ' blank.
        If Me.dgMibaraiIkkatu.CurrentCell Is Nothing Then
            resistInfo.KeiriKubun = New ComboItemClass("", "")
            Me.dgMibaraiIkkatu.Rows.Insert(0, resistInfo.AddNewRowArry)
            updDgvList.Insert(0, resistInfo)
        Else
            ' The new row inherits the kubun of the row it is inserted above, when that value's
            ' text is not empty.
            If CType(Me.dgMibaraiIkkatu.Item(IdxDgvCellColumn.KeiriKubun, dgMibaraiIkkatu.CurrentCell.RowIndex).Value, ComboItemClass).ToString <> "" Then
                Dim temp As Object = CType(Me.dgMibaraiIkkatu.Item(IdxDgvCellColumn.KeiriKubun, dgMibaraiIkkatu.CurrentCell.RowIndex).Value, ComboItemClass)
                resistInfo.KeiriKubun = CType(temp, ComboItemClass)
            Else
                resistInfo.KeiriKubun = New ComboItemClass("", "")
            End If

            Dim inx As Integer
            inx = dgMibaraiIkkatu.CurrentCell.RowIndex

            ' Inserting at the current index pushes the current row down. The list insert at the
            ' same index keeps grid row N and updDgvList item N referring to the same entry.
            Me.dgMibaraiIkkatu.Rows.Insert(inx, resistInfo.AddNewRowArry)
            ' Selects the cell in the new row that sits in the column the cursor was in.
            Me.dgMibaraiIkkatu.Rows(inx).Cells(Me.dgMibaraiIkkatu.CurrentCell.ColumnIndex).Selected = True
            updDgvList.Insert(inx, resistInfo)

        End If

        Me.dgMibaraiIkkatu.Focus()
    End Sub
#End Region

#Region "新規行追加可能かチェック"
    ''' <summary>
    ''' 新規行追加可能チェック
    ''' </summary>
    ''' <returns>追加可能かどうか</returns>
    Private Function checkInsert() As Boolean
        ' Stays False unless every required field of the current row is filled.
        Dim update_resist As Boolean = False
        Dim KLC As ComboItemClass

        ' A grid row whose index has no matching list entry is never treated as complete.
        If dgMibaraiIkkatu.CurrentCell.RowIndex < updDgvList.Count Then

            With dgMibaraiIkkatu.CurrentRow
                ' The kubun cell holds a ComboItemClass, and its Id is what counts as filled.
                KLC = DirectCast(.Cells(IdxDgvCellColumn.KeiriKubun).Value, ComboItemClass)

                ' All four conditions are combined with And, so each is evaluated, and every one
                ' must be a non-empty value for an insert to be allowed.
                If .Cells(IdxDgvCellColumn.GyoshaCode).Value <> "" And .Cells(IdxDgvCellColumn.KamokuCode).Value <> "" And _
                   (KLC.Id <> "") And .Cells(IdxDgvCellColumn.Kingaku).Value <> "" Then
                    update_resist = True
                End If
            End With
        End If

        Return update_resist
    End Function
#End Region

#Region "新規行追加用　行番号採番"
    ''' <summary>新規行追加用　行番号採番関数</summary>
    ''' <param name="maxId">現在のＭａｘ行番号</param>
    ''' <returns>次の行番号</returns>
    Private Function GetNextRowId(ByVal maxId As Long) As Long
        ' Returns maxId + 1 and stores it as the new current maximum, so repeated calls never hand
        ' out the same ID twice within the session.
        GetNextRowId = maxId + 1
        '現在のMax行数を更新
        _nowMaxRowId = GetNextRowId
    End Function
#End Region

#Region "Max(RowID)取得関数"

    ''' <summary>現在行数取得</summary>
    ''' <returns>現在の行数</returns>
    Private Function GetMaxRowId() As Long
        ' Stays 0 when the table has no rows, because Max then comes back as DBNull.
        GetMaxRowId = 0
        Try
            Dim rsGetMibaraiIDMx As Recordset
            With New StringBuilder
                .AppendLine("SELECT")
                .AppendLine("  Max(RowID) As MaxId ")
                .AppendLine("FROM")
                .AppendLine("  M_月次一括未払入力明細")

                rsGetMibaraiIDMx = New Recordset
                ' Read-only, forward-only access is enough, since the aggregate yields a single
                ' row that is read once.
                rsGetMibaraiIDMx.Open(.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
            End With
            Try
                '   Ｒｓ展開
                With rsGetMibaraiIDMx
                    ' The loop reads the single aggregate row, and a null MaxId leaves the result
                    ' at 0.
                    If .EOF = False Then
                        Do Until .EOF
                            If .Fields("MaxId").Value IsNot DBNull.Value Then
                                GetMaxRowId = Long.Parse(CStr(.Fields("MaxId").Value))
                            End If
                            .MoveNext()
                        Loop
                    End If
                End With
            Finally
                ' The recordset is closed in Finally, so it is released even if parsing the value
                ' throws.
                rsGetMibaraiIDMx.Close()
            End Try
        Finally
        End Try
        Return GetMaxRowId
    End Function
#End Region

#Region "入力時 データエラー表示"
    ''' <summary>
    ''' グリッド入力時データエラー表示
    ''' </summary>
    ''' <param name="sender">コントロール</param>
    ''' <param name="e">イベント</param>
    Private Sub dgMibaraiIkkatu_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgMibaraiIkkatu.DataError
        ' The message shows column first, then row, both zero-based as the grid reports them,
        ' followed by the exception text.
        If (Not e.Exception Is Nothing) Then
            MessageBox.Show(Me, _
                String.Format("({0}, {1}) のセルでエラーが発生しました。" + vbCrLf + vbCrLf + _
                "説明: {2}", e.ColumnIndex, e.RowIndex, e.Exception.Message), _
                "エラーが発生しました", _
                MessageBoxButtons.OK, _
                MessageBoxIcon.Error)
        End If
    End Sub
#End Region

#Region "行削除処理"
    ''' <summary>
    ''' 選択行の削除処理
    ''' </summary>
    ''' <param name="sender">コントロール</param>
    ''' <param name="e">イベント</param>
    Private Sub comDeleteRow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comDeleteRow.Click
        ' Only rows below updDgvList.Count - 1 can be deleted. For example, with 5 list entries,
        ' grid rows 0 through 3 are deletable and the last entry is kept.
        If Not Me.dgMibaraiIkkatu.CurrentCell Is Nothing AndAlso dgMibaraiIkkatu.CurrentCell.RowIndex < updDgvList.Count - 1 Then
            ' The prompt shows a 1-based row number plus the vendor and account names, and it
            ' defaults to No.
            Dim _messageText As String = (dgMibaraiIkkatu.CurrentCell.RowIndex + 1).ToString & "行目を削除します。よろしいですか？" & vbCr
            _messageText = _messageText & "業者名：" & dgMibaraiIkkatu.Rows(dgMibaraiIkkatu.CurrentCell.RowIndex).Cells(IdxDgvCellColumn.GyoshaMei).Value.ToString & vbCrLf
            _messageText = _messageText & "科目名：" & dgMibaraiIkkatu.Rows(dgMibaraiIkkatu.CurrentCell.RowIndex).Cells(IdxDgvCellColumn.KamokuMei).Value.ToString

            Dim delInfo As MibaraiIkkatuEntryClass
            If (MessageBox.Show(Me, _
                           _messageText, _
                           Me.Text, _
                           MessageBoxButtons.YesNo, _
                           MessageBoxIcon.Question, _
                           MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes) Then
                ' Commits any pending cell edit first, so the RowID and values read next reflect
                ' what the user typed.
                Me.dgMibaraiIkkatu.CommitEdit(CType(-1, DataGridViewDataErrorContexts))
                ' Records the RowID of the current row in _fndRowID before the list is searched
                ' with FindRowID. The list entry and the grid row are then removed together.
                _fndRowID = dgMibaraiIkkatu.CurrentRow.Cells(IdxDgvCellColumn.RowID).Value
                delInfo = updDgvList.Find(AddressOf FindRowID)
                updDgvList.Remove(delInfo)
                ' The grid row is removed by its current index after the list entry is dropped.
                dgMibaraiIkkatu.Rows.RemoveAt(dgMibaraiIkkatu.CurrentCell.RowIndex)

                '行がなくなった場合は新規行を追加
                If dgMibaraiIkkatu.CurrentCell Is Nothing Then
                    ' When the grid is now empty, the ID counter is reseeded from the table before
                    ' the insert handler is reused to add a blank row.
                    _nowMaxRowId = GetMaxRowId()
                    comInsertRow.PerformClick()
                End If

                '合計額の再計算
                Call SetSumTotal()
                ' Marks the data as changed, which the form uses to hold back printing.
                IsMibaraiModified = True
            End If
        End If

        ' Focus returns to the grid whether or not anything was deleted.
        Me.dgMibaraiIkkatu.Focus()
    End Sub
#End Region

#Region "最後の行で、タブ末端で新しい行を追加"
    ''' <summary>
    ''' 現在データなしの新しい行を追加
    ''' </summary>
    ''' <param name="sender">コントロール</param>
    ''' <param name="e">イベント</param>
    Private Sub dgMibaraiIkkatu_CellEndEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMibaraiIkkatu.CellEndEdit
        ' Leaving the summary cell of the last row adds a new row and puts the cursor on its
        ' vendor code. Any exception here is ignored.
        Dim cont As DataGridView = CType(sender, DataGridView)
        Try
            If e.ColumnIndex = IdxDgvCellColumn.Tekiyo Then
                ' The check compares against Rows.Count - 1, so only the bottom row triggers the
                ' add.
                If cont.Rows.Count - 1 = e.RowIndex Then
                    Call MeisaiAddRow()
                    Me.dgMibaraiIkkatu.CurrentCell = Me.dgMibaraiIkkatu.Item(IdxDgvCellColumn.GyoshaCode, Me.dgMibaraiIkkatu.Rows.Count - 1)
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "行番号表示処理"
    ''' <summary>
    ''' 行番号描画処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub dgMibaraiIkkatu_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles dgMibaraiIkkatu.RowPostPaint
        ' Paints a 1-based row number in the row header, left-padded to 4 characters. For example,
        ' index 8 draws "   9", offset 20 px right and 4 px down from the row's corner.
        Using b As SolidBrush = New SolidBrush(Me.dgMibaraiIkkatu.RowHeadersDefaultCellStyle.ForeColor)
            Dim strRowNumber As String = String.Format(CStr(e.RowIndex + 1)).PadLeft(4, " "c)
            e.Graphics.DrawString(strRowNumber.ToString(CultureInfo.CurrentUICulture), _
            Me.dgMibaraiIkkatu.DefaultCellStyle.Font, b, e.RowBounds.Location.X + 20, _
            e.RowBounds.Location.Y + 4)
        End Using
    End Sub
#End Region

#Region "Print Button Click event"

    Private Sub comPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comPrint.Click
        ' The wait cursor and progress widgets are shown first, and the Finally block hides them
        ' again on any exit.
        Cursor.Current = Cursors.WaitCursor
        lblNowCalcu.Visible = True
        ProgressBar1.Visible = True
        Try
            ' Printing happens only when the cursor sits on a non-empty vendor code or account
            ' code cell. The column decides which report is produced.
            If dgMibaraiIkkatu.CurrentCell.ColumnIndex = IdxDgvCellColumn.GyoshaCode Or dgMibaraiIkkatu.CurrentCell.ColumnIndex = IdxDgvCellColumn.KamokuCode Then
                If dgMibaraiIkkatu.CurrentCell.Value <> "" Then
                    ' Stores the RowID of the current row in _fndRowID before the print object is
                    ' prepared.
                    _fndRowID = dgMibaraiIkkatu.Item(IdxDgvCellColumn.RowID, dgMibaraiIkkatu.CurrentCell.RowIndex).Value
                    Dim mibPrt As MibaraiPrint = New MibaraiPrint()
                    ' The print object must receive the form, the date boxes and the progress
                    ' controls before either print routine runs.
                    IniMibaraiPrint(mibPrt)
                    If dgMibaraiIkkatu.CurrentCell.ColumnIndex = IdxDgvCellColumn.GyoshaCode Then
                        PrintMibaraiGyoshaSelect(mibPrt)
                    ElseIf dgMibaraiIkkatu.CurrentCell.ColumnIndex = IdxDgvCellColumn.KamokuCode Then
                        PrintMibaraiKamokuSelect(mibPrt)
                    End If
                End If
            End If
        Finally
            lblNowCalcu.Visible = False
            ProgressBar1.Visible = False
            Cursor.Current = Cursors.Default
        End Try
    End Sub


#End Region

#Region "科目検索実行情報印刷処理"
    ''' <summary>月次払い、科目情報印刷処理</summary>
    ''' <param name="mibPrt">帳票印刷クラス</param>
    Private Sub PrintMibaraiKamokuSelect(ByVal mibPrt As MibaraiPrint)
        Dim _mbMecheckClass As MibaraiMeisaiCheckClass = New MibaraiMeisaiCheckClass
        Dim _rstKamoku As Long

        Dim clickFlg As Boolean

        ' Sets _fndRowID again from the current row, so this routine does not depend on the caller
        ' having done it.
        _fndRowID = dgMibaraiIkkatu.Item(IdxDgvCellColumn.RowID, dgMibaraiIkkatu.CurrentCell.RowIndex).Value

        ' The account code to print is derived from the entry list by GetRstKamokuKotei.
        _rstKamoku = GetRstKamokuKotei(updDgvList)

        ' When the zero-amount check is true for this slip number and account, the user must
        ' confirm with Yes; the dialog defaults to No. Otherwise printing goes ahead at once.
        If _mbMecheckClass.IsKingakuKamokuZERO(_updMiNo, _rstKamoku) = True Then

            If (MessageBox.Show(Me, _
                           "検索する科目の金額に ０円 が含まれています。よろしいですか？", _
                           Me.Text, _
                           MessageBoxButtons.YesNo, _
                           MessageBoxIcon.Question, _
                           MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes) Then
                clickFlg = True
            End If
            If clickFlg Then
                mibPrt.KamokuPrint(_rstKamoku)
            End If

        Else
            mibPrt.KamokuPrint(_rstKamoku)
        End If
    End Sub
#End Region

#Region "業者検索実行時情報印刷処理"
    ''' <summary>月次払い、業者情報印刷処理</summary>
    ''' <param name="mibPrt"></param>
    Private Sub PrintMibaraiGyoshaSelect(ByVal mibPrt As MibaraiPrint)
        Dim _mbMecheckClass As MibaraiMeisaiCheckClass = New MibaraiMeisaiCheckClass
        Dim _rstGyosha As Long

        Dim clickFlg As Boolean

        ' Sets _fndRowID from the current row before the vendor code is derived from the list.
        _fndRowID = dgMibaraiIkkatu.Item(IdxDgvCellColumn.RowID, dgMibaraiIkkatu.CurrentCell.RowIndex).Value

        _rstGyosha = GetRstGyoshaKotei(updDgvList)

        ' Same confirmation rule as the account print: a zero amount for this vendor needs a Yes,
        ' and without it printing goes ahead directly.
        If _mbMecheckClass.IsKingakuGyoshaZERO(_updMiNo, _rstGyosha) = True Then
            If (MessageBox.Show(Me, _
                           "検索する業者の金額に ０円 が含まれています。よろしいですか？", _
                           Me.Text, _
                           MessageBoxButtons.YesNo, _
                           MessageBoxIcon.Question, _
                           MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes) Then
                clickFlg = True
            End If

            If clickFlg Then
                mibPrt.GyoshaPrint(_rstGyosha)
            End If
        Else
            mibPrt.GyoshaPrint(_rstGyosha)
        End If

    End Sub
#End Region

    ''' <summary>月次払い、初期情報設定処理</summary>
    ''' <param name="mibPrt">月次払い印刷クラス</param>
    Private Sub IniMibaraiPrint(ByVal mibPrt As MibaraiPrint)

        ' Detached TextBoxes carry today's year, month and day. The print object receives them in
        ' place of on-screen date inputs.
        Dim tbYear As New TextBox
        Dim tbMonth As New TextBox
        Dim tbDay As New TextBox

        tbYear.Text = Today.Year.ToString
        tbMonth.Text = Today.Month.ToString
        tbDay.Text = Today.Day.ToString

        ' Passes this form and its progress label and bar, so the print object can report progress
        ' on this screen.
        mibPrt.FormThis = Me
        mibPrt.TxtYear = tbYear
        mibPrt.TxtMonth = tbMonth
        mibPrt.TxtDay = tbDay
        mibPrt.LblNowCalcu = lblNowCalcu
        mibPrt.ProgressBar1 = Me.ProgressBar1

    End Sub

#Region "Excel出力処理"
    ''' <summary>
    ''' Writes each recordset row into the named cells of a template at the current row offset. A
    ''' new page starts once 33 rows (offsets 0–32) are filled. For example, 70 records give pages
    ''' of 33, 33 and 4 rows.
    ''' </summary>
    Private Sub XLSPrint(ByRef RS As ADODB.Recordset)

        Dim Page As Integer
        Dim Row As Integer
        Dim Gyosha As String
        Dim Kamoku As String
        Dim inx As Integer

        Page = 1
        Row = 0
        Gyosha = ""
        Kamoku = ""

        lblNowCalcu.Text = " 未払情報 印刷中．．．"
        Application.DoEvents()
        Cursor.Current = Cursors.WaitCursor

        ProgressBar1.Minimum = 0
        ' The progress bar runs from 0 to the record count and advances once per record read.
        ProgressBar1.Maximum = RS.RecordCount
        ProgressBar1.Value = 0

        XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport
        ' The template is loaded from a folder under the application's directory.
        XlsReport.FileName = My.Application.Info.DirectoryPath & "\\P_XLT\月次一括未払.XLT"


        ' A new preview form is created and cleared for each report.
        _viewerControl = New PPLib.frmPreview()

        _viewerControl.WindowState = FormWindowState.Maximized
        _viewerControl.ViewerControl1.Clear()
        _viewerControl.DocumentTitle = "未払登録"

        ' The report must be started before any page is opened with NextPage.
        XlsReport.Report.Start()
        XlsReport.Report.File()

        ' The first page is opened before the loop, and an error there stops the report with the
        ' library's message.
        If NextPage(Page) <> AdvanceSoftware.VBReport7.ErrorNo.NoError Then
            MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return
        End If

        inx = 0

        Do Until RS.EOF = True

            Try
                ' At Row 33 the current page is closed and the next one opened, and the row offset
                ' resets to 0.
                If Row > 32 Then
                    Page = Page + 1
                    Row = 0
                    Kamoku = ""
                    XlsReport.Page.End()
                    If NextPage(Page) <> AdvanceSoftware.VBReport7.ErrorNo.NoError Then
                        MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Return
                    End If
                End If

                ' Each cell name is addressed with column offset 0 and the current row offset, so
                ' one template row pattern repeats down the page.
                XlsReport.Cell("**業者コード", 0, Row).Value = RS.Fields("貸方科目コード").Value
                XlsReport.Cell("**業者名", 0, Row).Value = RS.Fields("貸方科目名").Value

                XlsReport.Cell("**経理区分コード", 0, Row).Value = RS.Fields("事業区分").Value
                XlsReport.Cell("**経理区分名", 0, Row).Value = RS.Fields("事業区分印刷タイトル").Value

                XlsReport.Cell("**相手科目コード", 0, Row).Value = RS.Fields("借方科目コード").Value
                XlsReport.Cell("**相手科目名", 0, Row).Value = RS.Fields("借方科目名").Value
                XlsReport.Cell("**未払金額", 0, Row).Value = RS.Fields("借方金額").Value
                XlsReport.Cell("**備考", 0, Row).Value = RS.Fields("摘要").Value

                Row = Row + 1

            Catch ex As Exception
                ' A failure on one record is written to the console, and the loop still moves to
                ' the next record.
                Console.Write(ex.Message)
            End Try

            RS.MoveNext()
            ProgressBar1.Value = ProgressBar1.Value + 1
        Loop
        ' The bar is forced to its maximum in case the per-record count fell short.
        ProgressBar1.Value = ProgressBar1.Maximum

        ' The last page is closed before the report is ended, and only then is the document handed
        ' to the modal preview.
        XlsReport.Page.End()
        XlsReport.Report.End()

        ' The preview receives the finished document and its page count, and it is shown modally
        ' over this form.
        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document
        _viewerControl.ShowDialog(Me)


    End Sub
#End Region

#Region "XLSデータ編集"
    Private Function NextPage(ByVal Page As Integer) As AdvanceSoftware.VBReport7.ErrorNo

        Dim Kamoku As String = ""
        ' Opens a page from the template sheet and fills the per-page header cells: the title from
        ' the form caption, plus the facility and kubun names.
        XlsReport.Page.Start("月次一括クロス集計", "1")

        XlsReport.Cell("**タイトル").Value = Me.Text
        XlsReport.Cell("**施設名").Value = ModuleZaimu.GetShisetuName
        XlsReport.Cell("**経理区分名").Value = ModuleZaimu.GetKeiriName

        ' The centre footer uses Excel codes for page number over page count, and the right footer
        ' the print date, both in a 9-point font.
        XlsReport.Page.Attr.Footer("", "&""ＭＳ ゴシック""&09&P / &N", "&""ＭＳ ゴシック""&09&D")

        ' Returns the library's error state after the page setup, which callers compare with
        ' NoError.
        Return XlsReport.ErrorNo

    End Function

#End Region

#Region "月次払い、初期化ボタン押下イベント"
    ''' <summary>初期化ボタン押下イベント</summary>
    ''' <param name="sender">Ｇｒｉｄオブジェクト</param>
    ''' <param name="e">イベント</param>
    Private Sub comNewMiharai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comNewMiharai.Click

        ' A transaction is opened before any prompt, and every cancel path rolls it back and exits
        ' before the commit.
        Dim _updMeisai As MibaraiMeisaiCheckClass = New MibaraiMeisaiCheckClass
        Dim _inTrans As Boolean = False
        Try
            '月次払い初期化処理は明細の更新、或いは明細の削除がセットで発生するため
            'ここでトランザクション開始
            DB.BeginTrans()
            ' _inTrans is True only while the transaction is open, so the Catch block rolls back
            ' only when needed.
            _inTrans = True

            Dim _messageText As String

            ' Three cases are handled. A slip already made is flagged through
            ' UpdateIniMibaraiData. An in-progress slip is removed with DeleteMibaraiData.
            ' Otherwise only a confirmation is asked.
            If _updMeisai.IsMustIniMeisai Then
                _messageText = "月次一括未払伝票は伝票作成済です。" + vbCrLf + _
                               "初期化を行うと画面がクリアされます。" + vbCrLf + _
                               "よろしいですか？"
                If (MessageBox.Show(Me, _
                            _messageText, _
                           Me.Text, _
                           MessageBoxButtons.YesNo, _
                           MessageBoxIcon.Information, _
                           MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes) Then
                    'ここで更新処理を行う
                    Call UpdateIniMibaraiData(_updMiNo)
                Else
                    'キャンセルの場合はロールバックを行う
                    DB.RollbackTrans()
                    Exit Sub
                End If
            ElseIf _updMeisai.IsReWrMeisai() Then
                _messageText = "月次一括未払伝票は伝票作成されていません。" + vbCrLf + _
                               "初期化を行うと入力途中の未払伝票は破棄されます。" + vbCrLf + _
                               "よろしいですか？"

                If (MessageBox.Show(Me, _
                            _messageText, _
                           Me.Text, _
                           MessageBoxButtons.YesNo, _
                           MessageBoxIcon.Information, _
                           MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes) Then
                    Call DeleteMibaraiData(_updMiNo)
                Else
                    'キャンセルの場合はロールバックを行う
                    DB.RollbackTrans()
                    Exit Sub
                End If
            Else


                ' In this branch a Yes changes no data. The empty transaction is committed, and
                ' the screen is still cleared and reloaded.
                _messageText = "月次一括未払伝票は伝票作成されていません。" + vbCrLf + _
                              "初期化を行うと入力途中の未払伝票は破棄されます。" + vbCrLf + _
                              "よろしいですか？"

                If (MessageBox.Show(Me, _
                              _messageText, _
                              Me.Text, _
                              MessageBoxButtons.YesNo, _
                              MessageBoxIcon.Information, _
                              MessageBoxDefaultButton.Button2) <> Windows.Forms.DialogResult.Yes) Then
                    'キャンセルの場合はロールバックを行う
                    DB.RollbackTrans()
                    Exit Sub
                End If
            End If

            ' Clearing the grid and reloading happen only after the commit, so the screen is
            ' rebuilt from committed data.
            DB.CommitTrans()    '本更新のコミット
            _inTrans = False
            '画面クリア
            dgMibaraiIkkatu.Rows.Clear()

            'ここでは更新が発生するため一旦終了後に表示するよう変更
            IniFormLoad()

            '合計額の再計算
            Call SetSumTotal()

        Catch ex As Exception
            ' Any failure in the update, delete, commit or reload lands here. The transaction is
            ' rolled back if still open and the error is shown to the user.
            If _inTrans Then
                DB.RollbackTrans()
            End If
            MessageBox.Show(Me, ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub
#End Region

#Region "月次払い、更正データ編集"
    ''' <summary>月次払い、初期化処理</summary>
    ''' <remarks>初期化ボタンによる初期化処理で、該当レコードの内容を消します。
    ''' 明細住所テーブルは無関係なので考慮不必要</remarks>
    Private Sub UpdateIniMibaraiData(ByVal miNo As Long)

        ' Sets 登録区別 to 1 for the given slip number. The statement runs on the caller's open
        ' transaction, so a later failure rolls it back too.
        Dim _strSelIniMibara As New System.Text.StringBuilder
        _strSelIniMibara.AppendLine("UPDATE M_月次一括未払 SET")
        _strSelIniMibara.AppendLine("  登録区別 = " & 1)
        _strSelIniMibara.AppendLine("WHERE")
        ' The number is joined into the SQL text directly, which is possible because miNo is a
        ' Long.
        _strSelIniMibara.AppendLine("  未払No = " & miNo.ToString)

        DB.Execute(_strSelIniMibara.ToString)

    End Sub
#End Region

#Region "月次払いデータ更新処理"
    ''' <summary>月次払いデータ更新処理</summary>
    ''' <param name="resistInfo"></param>
    ''' <remarks>月次払いデータの更新、追加処理</remarks>
    Private Sub UpdateMibaraiData(ByVal resistInfo As MibaraiIkkatuEntryClass, ByVal resiDate As Date)
        ' Opens the detail row matching both RowID and 未払No with a client-side keyset cursor and
        ' pessimistic locking. All grid values are written into it, then Update saves the record.
        Dim rsResistGrid As Recordset

        '作成するＳＱＬ文の決定
        Dim strResistGrid As New System.Text.StringBuilder
        strResistGrid.AppendLine("SELECT")
        strResistGrid.AppendLine("  *")
        strResistGrid.AppendLine("FROM")
        strResistGrid.AppendLine("  M_月次一括未払入力明細")
        strResistGrid.AppendLine("WHERE")
        strResistGrid.AppendLine("  RowID = " & CLng(resistInfo.RowID))
        strResistGrid.AppendLine("  And 未払No = " & CLng(resistInfo.MiNo))

        'Recordsetの用意
        rsResistGrid = New Recordset
        rsResistGrid.CursorLocation = CursorLocationEnum.adUseClient
        rsResistGrid.Open(strResistGrid.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        Try
            '業者更新処理
            With rsResistGrid
                .Fields("未払No").Value = resistInfo.MiNo
                .Fields("RowID").Value = resistInfo.RowID
                .Fields("事業区分").Value = resistInfo.KeiriKubun.Id
                .Fields("事業区分印刷タイトル").Value = resistInfo.KeiriKubun.Name
                .Fields("借方固定コード").Value = resistInfo.KoteiKamokuCode
                .Fields("借方科目コード").Value = resistInfo.KamokuCode
                ' The single amount field is written to both the debit amount and the credit
                ' amount, so the two sides always match.
                .Fields("借方金額").Value = resistInfo.Kingaku
                .Fields("貸方固定コード").Value = resistInfo.KoteiGyoshaCode
                .Fields("貸方科目コード").Value = resistInfo.GyoshaCode
                .Fields("貸方金額").Value = resistInfo.Kingaku
                ' An empty summary is stored as DBNull rather than as an empty string.
                .Fields("摘要").Value = IIf(resistInfo.Tekiyo.Length = 0, DBNull.Value, resistInfo.Tekiyo)
                ' The update timestamp comes from the caller, so all rows saved together share one
                ' value.
                .Fields("更新日付").Value = resiDate

                'ＤＢへの更新文を実行
                .Update()
            End With
            '   <-------明細情報の更新処理
        Finally
            'Recordsetを閉じて解放する
            rsResistGrid.Close()
        End Try
    End Sub
#End Region

#Region "グリッドが編集モードに入ったときにイベントの登録"
    ''' <summary>グリッドが編集モードに入ったときにイベントの登録をする</summary>
    ''' <param name="sender">イベントの発生元</param>
    ''' <param name="e">イベントのデータ</param>
    ''' <remarks></remarks>
    Private Sub dgMibaraiIkkatu_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgMibaraiIkkatu.EditingControlShowing
        ' The editing TextBox can be reused between cells, so each setting below is reapplied
        ' every time a cell starts editing.
        Dim dgv As DataGridView
        dgv = CType(sender, DataGridView)

        '編集のために表示されているコントロールがTextBoxの時、
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            Dim tb As DataGridViewTextBoxEditingControl = CType(e.Control, DataGridViewTextBoxEditingControl)
            'KeyPressイベントハンドラを削除してから追加する
            RemoveHandler tb.KeyPress, AddressOf dgMibaraiIkkatu_KeyPress
            AddHandler tb.KeyPress, AddressOf dgMibaraiIkkatu_KeyPress

            '各セルの書式設定
            If dgv.CurrentCell.ColumnIndex >= 0 And dgv.CurrentCell.ColumnIndex <= MibaraiGrid.Length - 1 Then
                tb.ImeMode = MibaraiGrid(dgv.CurrentCell.ColumnIndex).Ime
            End If

            ' Puts the caret after the existing text instead of selecting it all.
            tb.SelectionStart = tb.Text.Length
            tb.SelectionLength = 0

            '摘要のみオートコンプリート
            If dgv.CurrentCell.ColumnIndex = IdxDgvCellColumn.Tekiyo Then
                tb.AutoCompleteMode = AutoCompleteMode.SuggestAppend
                tb.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.CustomSource
                tb.AutoCompleteCustomSource = autoCompleteSource
            Else
                tb.AutoCompleteMode = AutoCompleteMode.None
            End If
        End If
    End Sub
#End Region

#Region "キーイベント処理"
    ''' <summary>
    ''' Runs both for the grid and for its editing TextBox. Enter and Escape are swallowed, since
    ''' their character codes equal the Keys values 13 and 27.
    ''' </summary>
    Private Sub dgMibaraiIkkatu_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dgMibaraiIkkatu.KeyPress

        'Enter,Escapeは無視する
        If Asc(e.KeyChar) = Keys.Enter Then               'Enter
            e.Handled = True
            Return
        ElseIf Asc(e.KeyChar) = Keys.Escape Then          'Escape
            e.Handled = True
            Return
        End If

        ' Each column has its own filter: digits only for vendor and account codes, decimal input
        ' for the amount, and a length limit for the summary. A return of 0 from the ClassStrings
        ' check rejects the key.
        If dgMibaraiIkkatu.CurrentCell.ColumnIndex = IdxDgvCellColumn.GyoshaCode Or dgMibaraiIkkatu.CurrentCell.ColumnIndex = IdxDgvCellColumn.KamokuCode Then  '業者・科目
            Dim _ret As Integer
            _ret = ClassStrings.IsNumeric(Asc(e.KeyChar))
            If _ret = 0 Then
                e.Handled = True
            End If
        ElseIf dgMibaraiIkkatu.CurrentCell.ColumnIndex = IdxDgvCellColumn.Kingaku Then
            Dim _ret As Integer
            _ret = ClassStrings.IsDecimal(Asc(e.KeyChar), False)
            If _ret = 0 Then
                e.Handled = True
            End If
        ElseIf dgMibaraiIkkatu.CurrentCell.ColumnIndex = IdxDgvCellColumn.Tekiyo Then
            Dim _ret As Integer
            ' The length check needs the editing TextBox itself, so it can compare against the
            ' text already typed.
            Dim editBox As TextBox = DirectCast(dgMibaraiIkkatu.EditingControl, TextBox)
            _ret = ClassStrings.InputMaxLength(editBox, Asc(e.KeyChar))
            If _ret = 0 Then
                e.Handled = True
            End If
        End If
    End Sub
#End Region

#Region "セル移動時に対象列だった場合のフォーカス移動"
    ''' <summary>
    ''' Moves the cursor off columns that are hidden or display-only. Setting CurrentCell raises
    ''' this event again, but then lands on a code column and stops.
    ''' </summary>
    Private Sub dgMibaraiIkkatu_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgMibaraiIkkatu.SelectionChanged

        Dim cont As DataGridView = CType(sender, DataGridView)
        ' Nothing is selected when the grid is empty or being cleared.
        If cont.CurrentCell Is Nothing Then
            Return
        End If

        Try
            If cont.CurrentCell.ColumnIndex = IdxDgvCellColumn.RowID Then
                'RowIDは非表示のため、領域にいたら業者コードへ
                cont.CurrentCell = cont.Rows(cont.CurrentCell.RowIndex).Cells(IdxDgvCellColumn.GyoshaCode)
            ElseIf cont.CurrentCell.ColumnIndex = IdxDgvCellColumn.GyoshaMei Then
                '業者名は表示のみなので、領域にいたら業者コードへ
                cont.CurrentCell = cont.Rows(cont.CurrentCell.RowIndex).Cells(IdxDgvCellColumn.GyoshaCode)
            ElseIf cont.CurrentCell.ColumnIndex = IdxDgvCellColumn.KamokuMei Then
                '科目名は表示のみなので、領域にいたら科目コードへ
                cont.CurrentCell = cont.Rows(cont.CurrentCell.RowIndex).Cells(IdxDgvCellColumn.KamokuCode)
            End If

        Catch ex As Exception
            ' Errors raised while the cursor is being moved are written to the console and
            ' otherwise ignored.
            Console.Write(ex.Message)
        End Try
    End Sub
#End Region

#Region "Format時イベント処理"
    ''' <summary>
    ''' Rows that are selected are drawn with the grid's default selection colours in every cell.
    ''' </summary>
    Private Sub dgMibaraiIkkatu_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles dgMibaraiIkkatu.CellFormatting

        Dim dgv As DataGridView = CType(sender, DataGridView)

        '選択されているセルの背景色・前景色を標準の色にする
        If dgv.Rows(e.RowIndex).Selected Then
            e.CellStyle.BackColor = dgv.DefaultCellStyle.SelectionBackColor
            e.CellStyle.ForeColor = dgv.DefaultCellStyle.SelectionForeColor
        End If

        '金額に関する書式設定
        If e.ColumnIndex = IdxDgvCellColumn.Kingaku Then
            Try
                Dim _kingaku As Decimal = CDec(e.Value)
                e.Value = _kingaku.ToString("#,##0")
            Catch ex As Exception

            End Try
        End If

    End Sub
#End Region

    ''' <summary>
    ''' The change log is refreshed and the initial focus set first, and IsFormLoaded becomes True
    ''' only after both.
    ''' </summary>
    Private Sub frmIpt_MibaraiIkkatu_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        '変更ログを最新の状態にする
        SetMibaraiLog()
        SetIniFocus()

        IsFormLoaded = True
    End Sub

    ''' <summary>
    ''' When at least one row exists, the vendor code cell of the first row is selected.
    ''' </summary>
    Private Sub SetIniFocus()
        '初期フォーカスをセット
        dgMibaraiIkkatu.Focus()
        If dgMibaraiIkkatu.Rows.Count > 0 Then
            dgMibaraiIkkatu.Rows(0).Cells(IdxDgvCellColumn.GyoshaCode).Selected = True
        End If
    End Sub

End Class
