Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Text
Partial Friend Class frmEnt_Yosan
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Members take the values 0 to 14 in declaration order, so inserting or moving one shifts the
    ''' value of every member after it.
    ''' </summary>
    Private Enum enumGrid
        ''' <summary>
        ''' Column 0 of grdYosan; PrintYosan copies grdYosan(0, r) into the report's subject-name
        ''' cell for each row.
        ''' </summary>
        KamokuName
        KoteiCode
        KamokuCode
        ''' <summary>
        ''' Its value is 3. grdYosan_CellPainting reads column 3 as a Boolean, and a True value
        ''' there marks a row whose amounts are drawn in parentheses.
        ''' </summary>
        COL_PARENT
        ''' <summary>
        ''' Yosan_0, Yosan_1 and Sagaku are 4, 5 and 6, the three amount columns PrintYosan writes
        ''' in the normal report. Memo is 7, which the painting handler skips and the normal report
        ''' prints as the remark.
        ''' </summary>
        Yosan_0
        Yosan_1
        Sagaku
        Memo
        ''' <summary>
        ''' Tax99, Tax98 and Tax97 are 8, 9 and 10, the columns PrintYosan puts into the
        ''' internal-transaction list when Naibu is True.
        ''' </summary>
        Tax99
        Tax98
        Tax97
        Col_TaxKubun
        Col_Votes
        Col_ForcePrint
        Col_TaxFlag
    End Enum
    ''' <summary>
    ''' Long is 64-bit in VB.NET, so each amount can hold whole values up to about 9.2 × 10^18.
    ''' Tax91 has no matching enumGrid column, unlike Tax99 to Tax97.
    ''' </summary>
    Private Structure stYosanKingaku
        Dim Kingaku As Long
        Dim Tax99 As Long
        Dim Tax98 As Long
        Dim Tax97 As Long
        Dim Tax91 As Long
    End Structure

    '****************************************************************************************
    '機能      : 予算データの初期化
    '
    '返り値    : なし
    '
    '機能説明  : 予算を新しい項目で追加する場合、過去データの予算がないので、
    '          : 予算＝０のデータを追加する。返り値はないので注意が必要。
    '****************************************************************************************
    Private Sub InitYosan(ByVal Mode As Integer, ByVal SetUpCount As Integer)

        ' Adds or resets zero-amount rows for fixed codes ZENKIMATU_ZANDAKA and TOUKIMATU_ZANDAKA,
        ' for revision SetUpCount when Mode is 1 and for revision 0 otherwise.
        Dim I As Integer
        ' One recordset variable is reused by all four lookups. Each lookup opens a new Recordset
        ' and sets the variable back to Nothing in its Finally block.
        Dim RS As ADODB.Recordset
        Dim sqlCRP As System.Text.StringBuilder

        ' Only the Mode = 1 branch reads I. The other branch writes a literal 0 for the revision.
        I = SetUpCount

        ' Each branch works as a pair of upserts: first the ZENKIMATU_ZANDAKA row, then the
        ' TOUKIMATU_ZANDAKA row, both for the same business type and revision.
        If Mode = 1 Then

            sqlCRP = New StringBuilder()
            sqlCRP.AppendLine("SELECT")
            sqlCRP.AppendLine("  *")
            sqlCRP.AppendLine("FROM")
            sqlCRP.AppendLine("  M_予算")
            sqlCRP.AppendLine("WHERE")
            ' BusinessType and the revision are concatenated into the SQL text as plain numbers,
            ' so the WHERE clause matches on their numeric values.
            sqlCRP.AppendLine("  M_予算.事業区分 = " + BusinessType.ToString)
            sqlCRP.AppendLine(" AND M_予算.設定回数 = " & I)
            sqlCRP.AppendLine(" AND M_予算.固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_ZENKIMATU_ZANDAKA)

            RS = New ADODB.Recordset
            ' A dynamic cursor with optimistic locking is needed because the recordset is edited
            ' and written back through AddNew and Update.
            RS.Open(sqlCRP.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            Try
                '予算データを取得する存在しなかった場合は新しいデータを追加する
                If RS.EOF Then
                    ' A row is added only when the query returns nothing; the new row gets the
                    ' business type, revision and fixed code here.
                    RS.AddNew()
                    ' These three fields form the key that the SELECT above filtered on. Writing
                    ' them makes a later run of the same query find this row, so no second row is
                    ' added.
                    RS.Fields("事業区分").Value = BusinessType
                    RS.Fields("設定回数").Value = I
                    RS.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_ZENKIMATU_ZANDAKA
                End If

                ' This runs whether the row was found or just added, so any amounts already stored
                ' on a matching row are reset to zero, not kept.
                RS.Fields("予算額").Value = 0
                RS.Fields("内部取引額_99").Value = 0
                RS.Fields("内部取引額_98").Value = 0
                RS.Fields("内部取引額_97").Value = 0
                RS.Fields("内部取引_99").Value = 0
                RS.Fields("内部取引_98").Value = 0
                RS.Fields("内部取引_97").Value = 0
                RS.Fields("内部取引_91").Value = 0
                RS.Fields("手動内部取引").Value = 0
                ' If Update throws, the Finally still closes the recordset and the exception
                ' reaches the caller; the later blocks do not run.
                RS.Update()
            Finally
                RS.Close()
                RS = Nothing
            End Try


            ' This repeats the block above for the closing-balance fixed code. Because it runs
            ' only after the first Update succeeded, a failure here leaves the first row already
            ' written.
            sqlCRP = New StringBuilder()
            sqlCRP.AppendLine("SELECT")
            sqlCRP.AppendLine("  *")
            sqlCRP.AppendLine("FROM")
            sqlCRP.AppendLine("  M_予算")
            sqlCRP.AppendLine("WHERE")
            sqlCRP.AppendLine("  M_予算.事業区分 = " + BusinessType.ToString)
            sqlCRP.AppendLine(" AND M_予算.設定回数 = " & I)
            sqlCRP.AppendLine(" AND M_予算.固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_ZANDAKA)

            RS = New ADODB.Recordset
            RS.Open(sqlCRP.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            Try
                '予算データが存在しなかった場合は新しいデータを追加する
                If RS.EOF Then
                    RS.AddNew()
                    RS.Fields("事業区分").Value = BusinessType
                    RS.Fields("設定回数").Value = I
                    RS.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_ZANDAKA
                End If

                RS.Fields("予算額").Value = 0
                RS.Fields("内部取引額_99").Value = 0
                RS.Fields("内部取引額_98").Value = 0
                RS.Fields("内部取引額_97").Value = 0
                RS.Fields("内部取引_99").Value = 0
                RS.Fields("内部取引_98").Value = 0
                RS.Fields("内部取引_97").Value = 0
                RS.Fields("内部取引_91").Value = 0
                RS.Fields("手動内部取引").Value = 0
                RS.Update()
            Finally
                RS.Close()
                RS = Nothing
            End Try

        Else

            ' Any Mode other than 1 always targets revision 0 and ignores SetUpCount.
            sqlCRP = New StringBuilder()
            sqlCRP.AppendLine("SELECT")
            sqlCRP.AppendLine("  *")
            sqlCRP.AppendLine("FROM")
            sqlCRP.AppendLine("  M_予算")
            sqlCRP.AppendLine("WHERE")
            sqlCRP.AppendLine("  M_予算.事業区分 = " + BusinessType.ToString)
            ' This revision is fixed at 0, unlike the Mode = 1 branch, which uses I.
            sqlCRP.AppendLine(" AND M_予算.設定回数 = 0")
            sqlCRP.AppendLine(" AND M_予算.固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_ZENKIMATU_ZANDAKA)

            RS = New ADODB.Recordset
            RS.Open(sqlCRP.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            Try
                '予算データが存在しなかった場合は新しいデータを追加する
                If RS.EOF Then
                    RS.AddNew()
                    RS.Fields("事業区分").Value = BusinessType
                    ' The added row is also stored with revision 0, so it matches the WHERE clause
                    ' above.
                    RS.Fields("設定回数").Value = 0
                    RS.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_ZENKIMATU_ZANDAKA
                End If

                RS.Fields("予算額").Value = 0
                RS.Fields("内部取引額_99").Value = 0
                RS.Fields("内部取引額_98").Value = 0
                RS.Fields("内部取引額_97").Value = 0
                RS.Fields("内部取引_99").Value = 0
                RS.Fields("内部取引_98").Value = 0
                RS.Fields("内部取引_97").Value = 0
                RS.Fields("内部取引_91").Value = 0
                RS.Fields("手動内部取引").Value = 0
                RS.Update()
            Finally
                RS.Close()
                RS = Nothing
            End Try

            ' Fourth lookup: the closing-balance row for revision 0, handled the same way as the
            ' other three.
            sqlCRP = New StringBuilder()
            sqlCRP.AppendLine("SELECT")
            sqlCRP.AppendLine("  *")
            sqlCRP.AppendLine("FROM")
            sqlCRP.AppendLine("  M_予算")
            sqlCRP.AppendLine("WHERE")
            sqlCRP.AppendLine("  M_予算.事業区分 = " + BusinessType.ToString)
            sqlCRP.AppendLine(" AND M_予算.設定回数 = 0")
            sqlCRP.AppendLine(" AND M_予算.固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_ZANDAKA)

            RS = New ADODB.Recordset
            RS.Open(sqlCRP.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            Try
                '予算データが存在しなかった場合は新しいデータを追加する
                If RS.EOF Then
                    RS.AddNew()
                    RS.Fields("事業区分").Value = BusinessType
                    RS.Fields("設定回数").Value = 0
                    RS.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_ZANDAKA
                End If

                RS.Fields("予算額").Value = 0
                RS.Fields("内部取引額_99").Value = 0
                RS.Fields("内部取引額_98").Value = 0
                RS.Fields("内部取引額_97").Value = 0
                RS.Fields("内部取引_99").Value = 0
                RS.Fields("内部取引_98").Value = 0
                RS.Fields("内部取引_97").Value = 0
                RS.Fields("内部取引_91").Value = 0
                RS.Fields("手動内部取引").Value = 0
                RS.Update()

            Finally
                RS.Close()
                RS = Nothing
            End Try

        End If
    End Sub


    ''' <summary>
    ''' SetCol is the revision being edited and MaxCol the highest revision stored. For example,
    ''' SetCol 2 and MaxCol 3 show "2" and "3", each followed by strNextYosan.
    ''' </summary>
    Private Sub SetTitle(ByVal SetCol As Integer, ByVal MaxCol As Integer)

        ' Any SetCol of 0 or below counts as the base budget; which text shows then depends on
        ' optEditZenYosan.
        If SetCol < 1 Then
            '前年用
            If optEditZenYosan.Checked Then
                ' With SetCol below 1, optEditZenYosan alone chooses between the two base-budget
                ' captions.
                lblNowEdit.Text = strBeforeYosan
            Else
                '現在編輯中の年度を表示
                lblNowEdit.Text = strAfterYosan
            End If
        Else
            '現在編輯中の年度を表示
            lblNowEdit.Text = VB6.Format(SetCol, "") + strNextYosan
        End If

        '最終入力年度を表示
        If MaxCol < 1 Then
            ' A highest revision of 0 or below shows strAfterYosan, matching what GetMaxCount
            ' returns when no revisions exist.
            lblLastYosan.Text = strAfterYosan
        Else
            ' The number is written as plain digits followed by strNextYosan; for example, MaxCol
            ' 3 shows "3" then strNextYosan.
            lblLastYosan.Text = VB6.Format(MaxCol, "") + strNextYosan
        End If
    End Sub

    ''' <summary>
    ''' Enables the previous button only when Col is 1 or more.
    ''' </summary>
    Private Sub SetBeforeYosan(ByVal Col As Integer)
        ' comPreviousNext_Click calls this after changing SetUpCount, so at revision 0 the
        ' previous button is disabled and SetUpCount cannot be stepped below 0 through it.
        If Col < 1 Then
            _comPreviousNext_0.Enabled = False
        Else
            _comPreviousNext_0.Enabled = True
        End If
    End Sub

    Private Function GetMaxCount() As Integer
        Dim RS As ADODB.Recordset
        Dim sqlCRP As StringBuilder
        ' The 0 is kept if the recordset comes back empty, so callers always receive a number.
        GetMaxCount = 0

        sqlCRP = New System.Text.StringBuilder()
        sqlCRP.AppendLine("SELECT")
        sqlCRP.AppendLine("  MAX(M_予算.設定回数) AS 設定回数の最大")
        sqlCRP.AppendLine("FROM")
        sqlCRP.AppendLine("  M_予算")
        sqlCRP.AppendLine("WHERE")
        ' Only rows of the current BusinessType count, so each business type has its own highest
        ' revision.
        sqlCRP.AppendLine("  事業区分 = " + BusinessType.ToString)

        RS = New ADODB.Recordset
        ' Read-only forward-only access is enough for a single aggregate value.
        RS.Open(sqlCRP.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            If Not RS.EOF Then
                ' MAX returns one row holding NULL when this business type has no budget rows, so
                ' that case and a highest revision of 0 both give 0.
                GetMaxCount = If(IsDBNull(RS.Fields("設定回数の最大").Value), 0, CInt(RS.Fields("設定回数の最大").Value))
            End If
        Finally
            RS.Close()
            RS = Nothing
        End Try
    End Function
    ''' <summary>グリッドのセルに金額を入れる（Add_Price と同じ書式）</summary>
    Private Sub SetGrid(ByVal Row_i As Integer, ByVal Col_i As Integer, ByVal Kingaku As Decimal)
        ' The cell stores formatted text, not a number; for example, 1234567.6 becomes
        ' "1,234,568". That is why PrintYosan and grdYosan_CellPainting test IsNumeric and convert
        ' with CDec before using a cell.
        grdYosan.Rows(Row_i).Cells(Col_i).Value = Kingaku.ToString("#,##0")
    End Sub

    ''' <summary>入力欄の使用可否。内部取引欄は CheckBoxNaibu がオンの時だけ使える。</summary>
    Private Sub EditMode(ByVal Switch_Renamed As Boolean)
        txtYosan.Enabled = Switch_Renamed
        txtMemo.Enabled = Switch_Renamed
        comAddNew.Enabled = Switch_Renamed
        comCancel.Enabled = Switch_Renamed
        CheckBoxNaibu.Enabled = Switch_Renamed
        ' The tax boxes need both the editing switch and a checked CheckBoxNaibu. With
        ' Switch_Renamed True and the box unchecked, they stay disabled.
        txtTax99.Enabled = Switch_Renamed And CheckBoxNaibu.Checked
        ' The other two boxes copy the state just computed, so all three tax boxes are always
        ' enabled or disabled together.
        txtTax98.Enabled = txtTax99.Enabled
        txtTax97.Enabled = txtTax99.Enabled
    End Sub

    ''' <summary>科目の収支集計先コード（なければ 0）</summary>
    Private Function PubGetTotalCode(ByVal KoteiCode As Integer) As Integer
        ' Setting Filter moves RS_PubGetTotalCode to the first matching record, and the filter
        ' stays on the shared recordset after this call. EOF means no subject has this fixed code.
        RS_PubGetTotalCode.Filter = "固定コード = " & KoteiCode
        If RS_PubGetTotalCode.EOF Then Return 0
        ' A missing subject and a NULL aggregation code both return 0, so callers cannot tell the
        ' two cases apart.
        Return If(IsDBNull(RS_PubGetTotalCode.Fields("収支集計先コード").Value), 0, CInt(RS_PubGetTotalCode.Fields("収支集計先コード").Value))
    End Function

    ''' <summary>収支集計先コードが KoteiCode の科目の、設定回数 SetUpNo の予算の合計（Column は予算額か内部取引_xx）</summary>
    Private Function PubGetPriceInfo(ByVal KoteiCode As Integer, ByVal SetUpNo As Integer, Optional ByVal Column As String = "予算額") As Decimal
        ' The total covers every subject whose 収支集計先コード equals KoteiCode. For example, two child
        ' subjects budgeted at 300,000 and 200,000 under code K give 500,000 for K.
        Dim cmd As New ADODB.Command
        Dim rs As ADODB.Recordset
        cmd.ActiveConnection = DB
        ' The WHERE clause tests an M_科目 column, so budget rows with no matching subject row drop
        ' out despite the LEFT JOIN. Column is written into the SQL text itself, while the three
        ' values go in as parameters.
        cmd.CommandText = "SELECT SUM(M_予算." & Column & ") AS 合計 FROM M_予算 LEFT JOIN M_科目 ON (M_予算.固定コード = M_科目.固定コード) AND (M_予算.事業区分 = M_科目.事業区分)" & _
            " WHERE M_予算.事業区分 = @事業区分 AND M_予算.設定回数 = @設定回数 AND M_科目.収支集計先コード = @集計先コード"
        cmd.Parameters("@事業区分").Value = BusinessType
        cmd.Parameters("@設定回数").Value = SetUpNo
        cmd.Parameters("@集計先コード").Value = KoteiCode
        rs = cmd.Execute()
        Try
            ' SUM over no matching rows gives NULL, and that case returns 0D, the same as an empty
            ' recordset.
            Return If(rs.EOF OrElse IsDBNull(rs.Fields("合計").Value), 0D, CDec(rs.Fields("合計").Value))
        Finally
            rs.Close()
        End Try
    End Function

    ''' <summary>
    ''' These four wrappers differ only in the column they pass to PubGetPriceInfo, so each returns
    ''' one internal-transaction total for the same key.
    ''' </summary>
    Private Function PubGetTax99Info(ByVal KoteiCode As Integer, ByVal SetUpNo As Integer) As Decimal
        Return PubGetPriceInfo(KoteiCode, SetUpNo, "内部取引_99")
    End Function

    Private Function PubGetTax98Info(ByVal KoteiCode As Integer, ByVal SetUpNo As Integer) As Decimal
        Return PubGetPriceInfo(KoteiCode, SetUpNo, "内部取引_98")
    End Function

    Private Function PubGetTax97Info(ByVal KoteiCode As Integer, ByVal SetUpNo As Integer) As Decimal
        Return PubGetPriceInfo(KoteiCode, SetUpNo, "内部取引_97")
    End Function

    Private Function PubGetTax91Info(ByVal KoteiCode As Integer, ByVal SetUpNo As Integer) As Decimal
        Return PubGetPriceInfo(KoteiCode, SetUpNo, "内部取引_91")
    End Function

    ''' <summary>前の回／次の回の予算へ。次の回がまだなければ YosanAdd(1) がその回の繰越行を作る。</summary>
    Private Sub comPreviousNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _comPreviousNext_0.Click, _comPreviousNext_1.Click
        ' The previous button only steps back. The next button also calls YosanAdd(1, SetUpCount)
        ' before the grid is rebuilt, so the rows for the new revision are in place when
        ' ViewFlexGrid reads them.
        If eventSender Is _comPreviousNext_0 Then
            SetUpCount = SetUpCount - 1
        Else
            SetUpCount = SetUpCount + 1
            YosanAdd(1, SetUpCount)
        End If
        ' Inputs are cleared and locked before the grid is redrawn for the new SetUpCount, then
        ' the previous button is re-evaluated for the new value.
        ClearText()
        EditMode(False)
        ViewFlexGrid()
        SetBeforeYosan(SetUpCount)
    End Sub

    ''' <summary>予算登録（chkNaibuPrint がオンなら内部取引一覧表も）をプレビューに出す</summary>
    Private Sub comPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comPrint.Click
        ' A new report object and preview form are made on every click. The template is loaded
        ' from the P_XLT folder under the application directory.
        XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport
        XlsReport.FileName = My.Application.Info.DirectoryPath & "\P_XLT\予算登録.XLT"
        _viewerControl = New PPLib.frmPreview()
        _viewerControl.WindowState = System.Windows.Forms.FormWindowState.Maximized
        _viewerControl.DocumentTitle = lblNowEdit.Text & " 予算登録"
        ' Start and File must come before any page is written and End after the last one.
        ' PrintYosan relies on this order.
        XlsReport.Report.Start()
        XlsReport.Report.File()
        ' Because of AndAlso, the internal-transaction list is printed only when the first pass
        ' returned True and chkNaibuPrint is checked.
        If PrintYosan(False) AndAlso chkNaibuPrint.Checked Then PrintYosan(True)
        XlsReport.Report.End()
        ' The page count is read after Report.End, when all pages are closed.
        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document
        _viewerControl.ShowDialog(Me)
    End Sub

    ''' <summary>グリッドの行を 1 ページ目 48 行、以降 50 行ずつ書く。Naibu は内部取引一覧表。千円単位の時は 1000 で割る。</summary>
    Private Function PrintYosan(ByVal Naibu As Boolean) As Boolean
        Dim Page As Integer = 1
        Dim LineCnt As Integer = 0
        ' YosanInputMode 0 prints thousands. For example, 1,234,567 becomes 1234.567, which
        ' "#,##0" rounds to "1,235".
        Dim Unit As Decimal = If(YosanInputMode = 0, 1000D, 1D)
        ' Cols and Names are matched by position. In the internal list, the budget column is 4
        ' when optEditZenYosan is checked and 5 otherwise, followed by the Tax99 to Tax97 columns
        ' 8 to 10.
        Dim Cols() As Integer = If(Naibu, New Integer() {If(optEditZenYosan.Checked, 4, 5), 8, 9, 10}, New Integer() {4, 5, 6})
        Dim Names() As String = If(Naibu, New String() {"**予算", "**サービス区分間内部取引", "**拠点区分間内部取引", "**事業区分間内部取引"}, New String() {"**予算1", "**予算2", "**増減"})

        For r As Integer = 0 To grdYosan.RowCount - 1
            ' Row 0 opens page 1. A new page starts after 48 lines on page 1 and after 50 lines on
            ' later pages; for example, 120 rows give rows 0–47, 48–97 and 98–119.
            If r = 0 OrElse LineCnt >= If(Page = 1, 48, 50) Then
                If r > 0 Then
                    ' The full page is closed before the counters reset and the next page is
                    ' started.
                    XlsReport.Page.End()
                    Page += 1
                    LineCnt = 0
                End If
                ' A nonzero result from NextPage1 or NextPage2 counts as failure. The report's own
                ' error text is shown, and returning False keeps comPrint_Click from printing the
                ' second list.
                If If(Naibu, NextPage2(Page, grdYosan), NextPage1(Page, grdYosan)) <> 0 Then
                    MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Return False
                End If
            End If
            XlsReport.Cell("**科目名", 0, LineCnt).Value = grdYosan(0, r).Value
            For i As Integer = 0 To Cols.Length - 1
                ' Cells that are empty or not numeric leave the report cell unset instead of
                ' printing 0.
                If IsNumeric(grdYosan(Cols(i), r).Value) Then
                    XlsReport.Cell(Names(i), 0, LineCnt).Value = (CDec(grdYosan(Cols(i), r).Value) / Unit).ToString("#,##0")
                End If
            Next
            ' Column 7 is the remark and appears only in the normal report.
            If Not Naibu Then XlsReport.Cell("**摘要", 0, LineCnt).Value = grdYosan(7, r).Value
            LineCnt += 1
        Next
        XlsReport.Page.End()
        Return True
    End Function

    ''' <summary>合計行（列 3 が True）の金額を括弧付きで描く</summary>
    Private Sub grdYosan_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles grdYosan.CellPainting
        ' Only data rows and the amount columns 4 to 10, apart from the memo column 7, are
        ' candidates for custom painting.
        If e.RowIndex < 0 OrElse e.ColumnIndex < 4 OrElse e.ColumnIndex > 10 OrElse e.ColumnIndex = 7 Then Exit Sub
        ' Any other row, or a non-numeric value, falls through to the grid's default painting.
        If Not CBool(grdYosan(3, e.RowIndex).Value) OrElse Not IsNumeric(e.Value) Then Exit Sub
        Dim Selected As Boolean = (e.State And DataGridViewElementStates.Selected) = DataGridViewElementStates.Selected
        e.PaintBackground(e.ClipBounds, Selected)
        ' The formatted text is drawn right-aligned inside parentheses, so "1,000" shows as
        ' "(1,000)". The selection fore colour is used when the cell is selected.
        TextRenderer.DrawText(e.Graphics, "(" & e.FormattedValue & ")", e.CellStyle.Font, e.CellBounds, _
            If(Selected, e.CellStyle.SelectionForeColor, e.CellStyle.ForeColor), TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
        ' Handled stops the grid from painting the same cell again over the custom text.
        e.Handled = True
    End Sub

    ''' <summary>フォーカスのある間は選択セルを強調色で、離れている間は灰色で示す</summary>
    Private Sub grdYosan_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdYosan.Enter
        ' Changing DefaultCellStyle affects every cell that has no selection colour of its own.
        grdYosan.DefaultCellStyle.SelectionBackColor = SystemColors.Highlight
    End Sub

    Private Sub grdYosan_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdYosan.Leave
        grdYosan.DefaultCellStyle.SelectionBackColor = SystemColors.ControlDark
    End Sub

    ''' <summary>Enter で行を移らない</summary>
    Private Sub grdYosan_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdYosan.KeyDown
        ' Only Handled is set, not SuppressKeyPress, so grdYosan_KeyPress still receives the
        ' carriage return.
        If e.KeyCode = Keys.Enter Then e.Handled = True
    End Sub

    ''' <summary>Enter はダブルクリックと同じく入力を始める</summary>
    Private Sub grdYosan_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdYosan.KeyPress
        ' ChrW(13) is the character Enter produces. The double-click handler is called directly
        ' with an empty EventArgs.
        If e.KeyChar = ChrW(13) Then grdYosan_DoubleClick(grdYosan, New System.EventArgs())
    End Sub

    Private Sub txtTax_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTax99.Enter, txtTax98.Enter, txtTax97.Enter
        ' Selecting all the text makes the first keystroke replace the whole amount.
        CType(eventSender, TextBox).SelectAll()
    End Sub

    ''' <summary>内部取引欄：Enter で次の欄へ（97 の次は摘要）、Esc で取消</summary>
    Private Sub txtTax_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtTax99.KeyDown, txtTax98.KeyDown, txtTax97.KeyDown
        ' Keys.Return is the same key as Keys.Enter. Only the focus moves; the value is checked
        ' and formatted in txtYosan_Leave.
        If eventArgs.KeyCode = Keys.Return Then
            If eventSender Is txtTax99 Then
                txtTax98.Focus()
            ElseIf eventSender Is txtTax98 Then
                txtTax97.Focus()
            Else
                txtMemo.Focus()
            End If
        ElseIf eventArgs.KeyCode = Keys.Escape Then
            ' Escape runs the cancel button's handler directly, as if the button had been clicked.
            comCancel_Click(comCancel, New System.EventArgs())
        End If
    End Sub

    ''' <summary>金額欄を離れる時：空は 0、数値でなければ欄に戻す。内部取引を手入力しない時は予算額を税区分の欄へ振る。</summary>
    Private Sub txtYosan_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtYosan.Leave, txtTax99.Leave, txtTax98.Leave, txtTax97.Leave
        Dim txt As TextBox = CType(eventSender, TextBox)
        ' A blank box becomes "0" before the numeric test, so leaving a box empty is accepted as
        ' zero.
        If txt.Text = "" Then txt.Text = "0"
        ' Focus is sent back and the text is left unformatted until a numeric value is entered.
        If IsNumeric(txt.Text) = False Then
            txt.Focus()
            Exit Sub
        End If
        ' The text is rewritten in the grid's format; for example, "1234567" becomes "1,234,567"
        ' and "1234.5" becomes "1,235".
        txt.Text = CDec(txt.Text).ToString("#,##0")
        ' The checkbox handler is called directly, so the distribution runs even though the
        ' checkbox state has not changed.
        If txt Is txtYosan AndAlso CheckBoxNaibu.Checked = False Then CheckBoxNaibu_CheckedChanged(CheckBoxNaibu, eventArgs)
    End Sub
End Class
