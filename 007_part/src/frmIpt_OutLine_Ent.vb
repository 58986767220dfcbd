' Keeps the M_摘要 phrase table (コード, 摘要, カナ分類, 適用科目, 事業区分) in step with a grid and an input panel,
' and prints it as a report. InitializeForm builds the grid through SetGrid and ViewTekiyou.
' Selecting a grid row copies its cells, hidden ones included, into the input controls.
' Double-click or Enter switches to Edit mode and comAddNew switches to AddNew mode; comInsert
' then validates the input, checks for a duplicate コード, writes through a pessimistically locked
' ADODB recordset and reloads the grid. Fields such as EditMode, FormLoadNow, OpenMode, GridTopRow
' and NowSearchView carry state between these handlers, so the order of calls in MeShow, Load and
' Activated matters.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.Text

Partial Friend Class frmIpt_OutLine_Ent
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set True only by grdTekiyou_DoubleClick and False by comAddNew_Click. comInsert_Click reads
    ''' it to decide whether the row being saved is an edit of the grid's current row.
    ''' </summary>
    Private EditMode As Boolean
    ''' <summary>
    ''' Stays True until the first Activated or Shown event. While it is True, focus calls are
    ''' skipped and grdTekiyou_SelectionChanged does not copy rows into the fields, so
    ''' InitializeForm fills them from row 0 itself.
    ''' </summary>
    Private FormLoadNow As Boolean = True '2017-01-04
	
	''' <summary>
	''' Stops InitializeForm from running twice. MeShow runs it before ShowDialog and sets this
	''' flag, so Load only runs it when the form was shown without MeShow.
	''' </summary>
	Private IsInitialize As Boolean = False
	
    '2005/02/08;Grid読込/再構築中フラグ
    Private NowSearchView As Boolean

    ''' <summary>
    ''' comInsert_Click sets this before writing: the grid row count for a new row, or the current
    ''' row index for an existing one. After the reload it scrolls the grid so this row is the first
    ''' one displayed. comDelete_Click also stores the deleted row's index here.
    ''' </summary>
    Private GridTopRow As Integer
    ''' <summary>
    ''' Copied from MeShow. At 1 the form opens in AddNew state holding the caller's text, and
    ''' Activated selects txtName. At 0 InitializeForm disables lblInsert and comInsert.
    ''' </summary>
    Private OpenMode As Integer

    ''' <summary>
    ''' EditEnabled uses Edit and AddNew to pick the input states. Any other value, including None
    ''' and the -1 that InitializeForm passes, gives the browse state.
    ''' </summary>
    Private Enum enumEditMode
        None = 0
        AddNew = 1
        Edit = 2
    End Enum
    ''' <summary>
    ''' Clears the panel, puts the GetMaxID result for M_摘要.コード into txtNo and unlocks the inputs.
    ''' MeShow calls this before the form is visible when OpenMode is 1, which is why the focus call
    ''' is guarded by FormLoadNow.
    ''' </summary>
    Private Sub comAddNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comAddNew.Click

        ' Clearing first keeps values from the previously selected grid row out of the new entry.
        TextClear()

        '最高値を取得
        txtNo.Text = GetMaxID("M_摘要", "コード")

        '入力モード
        If Not FormLoadNow Then txtName.Focus()
        EditEnabled(enumEditMode.AddNew)
        EditMode = False
    End Sub
    ''' <summary>
    ''' Returns to the browse state. Deselecting and then reselecting the current row raises
    ''' SelectionChanged, which copies that row back into the fields and so discards anything typed.
    ''' </summary>
    Private Sub comCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comCancel.Click
        EditEnabled(enumEditMode.None)
        '選択位置復元
        If grdTekiyou.Rows.Count > 0 Then
            grdTekiyou.CurrentRow.Selected = False
            grdTekiyou.CurrentRow.Selected = True
        End If
        ' Focus is only set once the form has been activated and the grid is enabled again.
        If grdTekiyou.Enabled = True And FormLoadNow = False Then grdTekiyou.Focus()

    End Sub
    Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' Deletes the grid's current phrase after confirmation, looking it up again by its コード. The
    ''' grid is reloaded, and comCancel_Click runs whether the answer was Yes or No.
    ''' </summary>
    Private Sub comDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comDelete.Click
        ' ViewTekiyou writes "" into column 0 when コード is NULL, so such rows fail this test and
        ' are never deleted here.
        If Not IsNumeric(grdTekiyou.Item(0, grdTekiyou.CurrentRow.Index).Value) Then
            Exit Sub
        End If
        Dim strCode As String


        Dim Result As Object = MsgBox(("「" & grdTekiyou.Item(1, grdTekiyou.CurrentRow.Index).Value & "」 を削除します。よろしいですか？"), MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical)
        If Result = MsgBoxResult.Yes Then

            GridTopRow = grdTekiyou.CurrentRow.Index
            ' The IsNumeric test above means this text is a number, and it is placed in the WHERE
            ' clause as a numeric literal.
            strCode = grdTekiyou.Item(0, GridTopRow).Value

            Dim SQL As New StringBuilder(128)
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  *")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_摘要")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  コード = " & strCode)

            Dim RS As New ADODB.Recordset
            ' A keyset cursor with a pessimistic lock allows RS.Delete on the fetched row.
            RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
            Try
                If Not RS.EOF Then
                    RS.Delete(AffectEnum.adAffectCurrent)
                    MessageBox.Show("削除しました。", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MsgBox("レコード取得に失敗しました。", MsgBoxStyle.Critical)
                End If
            Finally
                RS.Close()
            End Try

            ' The reload drops the deleted row. Reselecting the current row refreshes the fields
            ' from whichever row is now current.
            ViewTekiyou()
            If grdTekiyou.Rows.Count > 0 Then
                grdTekiyou.CurrentRow.Selected = False
                grdTekiyou.CurrentRow.Selected = True
            End If
        End If
        comCancel_Click(comCancel, New System.EventArgs())
    End Sub
    ''' <summary>
    ''' Checks the input in this order: numeric No., then non-empty 摘要, then non-empty フリガナ. Each
    ''' failure focuses the offending box and exits before any database access. After that comes the
    ''' duplicate check, and then one write that either adds a row or overwrites the row with that
    ''' コード.
    ''' </summary>
    Private Sub comInsert_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comInsert.Click

        '入力チェック
        If Not IsNumeric(txtNo.Text) Then
            MsgBox("No.の値が不正です。", MsgBoxStyle.Critical)
            With txtNo
                .SelectionStart = 0
                .SelectionLength = Len(.Text)
                .Focus()
            End With
            Exit Sub
        End If
        If txtName.Text = "" Then
            MsgBox("登録項目は省略できません。", MsgBoxStyle.Critical)
            txtName.Focus()
            Exit Sub
        End If
        If txtKanaName.Text = "" Then
            MsgBox("フリガナは省略できません。", MsgBoxStyle.Critical)
            txtKanaName.Focus()
            Exit Sub
        End If

        ' The duplicate check runs for new phrases and for edits that change the コード. An edit
        ' that keeps its コード writes back to the same row.
        If EditMode <> True OrElse Val(txtNo.Text) <> Val(grdTekiyou.Item(0, grdTekiyou.CurrentRow.Index).Value) Then
            Dim SQL As New StringBuilder(128)
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  *")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_摘要")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  コード = " & Trim(txtNo.Text))
            Dim RS As New ADODB.Recordset
            ' Only the existence of a row matters here, so a read-only open is enough.
            RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

            Try
                If Not RS.EOF Then
                    MsgBox("No.が重複しています。", MsgBoxStyle.Critical)
                    With txtNo
                        .SelectionStart = 0
                        .SelectionLength = Len(.Text)
                        .Focus()
                    End With
                    Exit Sub
                End If
            Finally
                RS.Close()
            End Try
        End If

        Dim _SQL As New StringBuilder(128)
        _SQL.AppendLine("SELECT")
        _SQL.AppendLine("  *")
        _SQL.AppendLine("FROM")
        _SQL.AppendLine("  M_摘要")
        _SQL.AppendLine("WHERE")
        ' The row is opened again by the same code. EOF means a new record is added; otherwise the
        ' record with this コード is overwritten, which for an edit that kept its code is the edited
        ' row.
        _SQL.AppendLine("  コード = " & txtNo.Text)

        Dim _RS As New ADODB.Recordset

        _RS.Open(_SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)

        Try
            '書込み
            If _RS.EOF Then
                _RS.AddNew()
                _RS.Fields("コード").Value = txtNo.Text
                ' The row count is read before the reload. With 12 rows, GridTopRow becomes 12,
                ' which is the last index once the reload shows 13 rows.
                GridTopRow = grdTekiyou.RowCount
            Else
                GridTopRow = grdTekiyou.CurrentRow.Index
            End If
            _RS.Fields("摘要").Value = txtName.Text
            ' The kana is stored in narrow (half-width) form whatever width was typed.
            _RS.Fields("カナ分類").Value = StrConv(txtKanaName.Text, VbStrConv.Narrow)
            ' Emptiness is tested on txtKamokuCode, but the value written is lblKoteiCode, the
            ' 固定コード set by txtKamokuCode_Leave or the search. An empty code stores NULL, which
            ' ViewTekiyou shows as "全て".
            _RS.Fields("適用科目").Value = IIf(txtKamokuCode.Text = "", System.DBNull.Value, lblKoteiCode.Text)

            ' Option 0, labelled "<経理区分> だけに使用", stores BusinessType; option 1 stores NULL, which
            ' the grid and the print show as all categories.
            If _optKubun_0.Checked = True Then
                _RS.Fields("事業区分").Value = BusinessType
            Else
                _RS.Fields("事業区分").Value = System.DBNull.Value
            End If
            _RS.Update()
        Finally
            _RS.Close()
        End Try

        ' Row 0 is selected first, and only then is the grid scrolled to GridTopRow. The scroll
        ' must come after ViewTekiyou because Rows.Clear resets the scroll position.
        ViewTekiyou()
        If grdTekiyou.Rows.Count > 0 Then
            grdTekiyou.Rows(0).Selected = True
        End If
        grdTekiyou.FirstDisplayedScrollingRowIndex = GridTopRow
        ' comCancel_Click then reselects the current row, so after a save the fields show that row
        ' rather than staying blank.
        TextClear()
        comAddNew.Enabled = True
        comInsert.Enabled = False
        comCancel_Click(comCancel, New System.EventArgs())
    End Sub
    ''' <summary>
    ''' Prints every phrase with its account and category names, ordered by コード. If no rows come
    ''' back, a message is shown and nothing is printed.
    ''' </summary>
    Private Sub comPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comPrint.Click
        Dim SQL As New StringBuilder(128)
        Dim RS As New ADODB.Recordset

        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor

        SQL.AppendLine("SELECT")
        SQL.AppendLine("  M_摘要.コード,")
        SQL.AppendLine("  M_摘要.摘要,")
        SQL.AppendLine("  M_科目.科目名,")
        SQL.AppendLine("  M_施設経理区分.区分名")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  (M_摘要")
        ' Both joins are LEFT JOINs, so phrases without a matching category or account still
        ' print. Their NULL names print as "全て…" in XlsPrint. As in the grid, a phrase for every
        ' category (事業区分 NULL) finds its account under 事業区分 1.
        SQL.AppendLine("  LEFT JOIN M_施設経理区分 ON M_摘要.事業区分 = M_施設経理区分.Code)")
        ' IIf and IsNull here are evaluated by the database's SQL engine. This join mirrors the
        ' RSKamoku filter in ViewTekiyou, where a NULL 事業区分 is matched as 1.
        SQL.AppendLine("  LEFT JOIN M_科目 ON (M_摘要.適用科目 = M_科目.固定コード) AND (IIf(IsNull(M_摘要.事業区分), 1, M_摘要.事業区分) = M_科目.事業区分)")
        SQL.AppendLine("ORDER BY")
        SQL.AppendLine("  M_摘要.コード")

        ' A client-side cursor is used so RS.RecordCount is known, and XlsPrint uses it as the
        ' progress bar maximum.
        RS.CursorLocation = CursorLocationEnum.adUseClient
        RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Try
            If RS.EOF Then
                MessageBox.Show(Me, "摘要辞書は見つかりませんでした。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            XlsPrint(RS)
        Finally
            RS.Close()
        End Try

        lblNowCalcu.Visible = False
        ProgressBar1.Visible = False
        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub
    ''' <summary>
    ''' Fills the 仕訳伝票.XLT template one record per row, addressing each template cell name with the
    ''' row offset CNT, and starts a new page through NextPage when needed. The finished document is
    ''' shown in the PPLib preview dialog.
    ''' </summary>
    Private Sub XlsPrint(ByRef RS As ADODB.Recordset)
        Dim i As Integer
        Dim CNT As Integer
        CNT = 0

        lblNowCalcu.Visible = True
        ProgressBar1.Visible = True
        lblNowCalcu.Text = " " & "摘要辞書登録一覧" & " 印刷中．．．"
        Application.DoEvents()
        Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        ProgressBar1.Minimum = 0
        ' This count comes from the client-side cursor opened in comPrint_Click.
        ProgressBar1.Maximum = RS.RecordCount
        ProgressBar1.Value = 0

        XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport
        With XlsReport
            .FileName = My.Application.Info.DirectoryPath & "\P_XLT\仕訳伝票.XLT"
        End With
        ' The preview form is created before the report is built but is only shown after
        ' Report.End, once TotalPage and Document are set.
        _viewerControl = New PPLib.frmPreview
        With _viewerControl
            .WindowState = FormWindowState.Maximized
            .ViewerControl1.Clear()
            .DocumentTitle = "摘要辞書登録一覧"
        End With
        XlsReport.Report.Start()
        XlsReport.Report.File()
        '１ページ目　開始
        i = 1
        ' NextPage returns XlsReport.ErrorNo, which converts to Boolean here; any non-zero value
        ' shows ErrorMessage and aborts.
        If NextPage(i) Then
            MessageBox.Show(Me, XlsReport.ErrorMessage, My.Application.Info.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If

        While Not RS.EOF
            'ページング
            '印刷行数
            If CNT > 50 Then
                i = i + 1
                CNT = 0
                ' The current page is closed before NextPage starts the next one.
                XlsReport.Page.End()
                If NextPage(i) Then
                    MessageBox.Show(Me, XlsReport.ErrorMessage, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If

            XlsReport.Cell("**NO", 0, CNT).Value = RS.Fields("コード").Value
            XlsReport.Cell("**摘要辞書名", 0, CNT).Value = RS.Fields("摘要").Value
            XlsReport.Cell("**対照科目名", 0, CNT).Value = IIf(IsDBNull(RS.Fields("科目名").Value), "全ての科目", RS.Fields("科目名").Value)
            XlsReport.Cell("**事業区分名", 0, CNT).Value = IIf(IsDBNull(RS.Fields("区分名").Value), "全ての区分", RS.Fields("区分名").Value)

            RS.MoveNext()
            CNT = CNT + 1
            ProgressBar1.Value = ProgressBar1.Value + 1
        End While
        XlsReport.Page.End()
        XlsReport.Report.End()

        _viewerControl.TotalPage = XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = XlsReport.Document
        _viewerControl.ShowDialog(Me)

        ProgressBar1.Value = ProgressBar1.Maximum
    End Sub
	'ヘッダー印刷関数
	Private Function NextPage(ByVal Page As Integer) As AdvanceSoftware.VBReport7.ErrorNo
		' Starts a page from the template with the arguments "摘要辞書" and "1", fills the title,
		' facility and 経理区分 header cells, and sets the footer. The ErrorNo returned reflects the
		' state after all of these calls.
		With XlsReport.Page
            .Start("摘要辞書", "1")
            XlsReport.Cell("**タイトル").Value = "摘要辞書登録一覧"
            XlsReport.Cell("**施設名").Value = GetShisetuName()

            XlsReport.Cell("**経理区分名").Value = GetKeiriName()
            ' The footer codes follow the Excel header/footer syntax: &P / &N prints the page
            ' number and total pages, &D prints the date, both in ＭＳ ゴシック at size 9.
            .Attr.Footer("", "&""ＭＳ ゴシック""&09&P / &N", "&""ＭＳ ゴシック""&09&D")
		End With
		Return XlsReport.ErrorNo
	End Function

    ''' <summary>
    ''' NowSearchView is raised while the search dialog is open, so that txtKamokuCode_Leave skips
    ''' its lookup when focus moves to the dialog. When the dialog closes, lblKoteiCode takes
    ''' SendCodeData. InitializeForm registers lblKoteiCode, txtKamokuCode and lblKamokuName as
    ''' SendControl1 to SendControl3.
    ''' </summary>
    Private Sub comSearch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comSearch.Click
        NowSearchView = True
        SearchMode = 4
        frmIpt_Kamoku_Search2.MeShow(Me, 0, 0)
        frmIpt_Kamoku_Search2.Dispose()
        lblKoteiCode.Text = SendCodeData
        NowSearchView = False
    End Sub
    ''' <summary>
    ''' This runs on every activation, including the return from the search and preview dialogs. The
    ''' option label always shows the current 経理区分 name.
    ''' Shown runs it too, for a platform that raises no Activated for a window it opens.
    ''' </summary>
    Private Sub frmIpt_OutLine_Ent_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated, Me.Shown
        FormLoadNow = False
        BusinessName = GetKeiriName()
        _optKubun_0.Text = BusinessName & " だけに使用"
        ' Because this runs on every activation, in OpenMode 1 txtName is selected and focused
        ' again each time a dialog closes, so typing replaces the whole name.
        If OpenMode = 1 Then
            txtName.SelectionStart = 0
            txtName.SelectionLength = Len(txtName.Text)
            txtName.Focus()
        End If

    End Sub
    ''' <summary>
    ''' Maps Esc, Delete, F10, F11 and F12 to the buttons, and each only fires while its button is
    ''' enabled, so the keys follow the EditEnabled state. Delete is ignored while a TextBox is
    ''' active, so the key still edits text there.
    ''' </summary>
    Private Sub frmIpt_OutLine_Ent_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        Select Case KeyCode
            Case Keys.Escape
                If comCancel.Enabled = True Then comCancel_Click(comCancel, New System.EventArgs()) 'キャンセル

            Case Keys.Delete
                If comDelete.Enabled = True AndAlso Not TypeOf Me.ActiveControl Is System.Windows.Forms.TextBox Then comDelete_Click(comDelete, New System.EventArgs()) '削除

            Case Keys.F10
                If comAddNew.Enabled = True Then comAddNew_Click(comAddNew, New System.EventArgs()) '新規追加

            Case Keys.F11
                If comInsert.Enabled = True Then comInsert_Click(comInsert, New System.EventArgs()) '登録

            Case Keys.F12
                If comSearch.Enabled = True Then comSearch_Click(comSearch, New System.EventArgs()) '参照

        End Select
    End Sub
    ''' <summary>
    ''' Stores the mode and runs InitializeForm before ShowDialog; the IsInitialize flag then makes
    ''' Load skip its own initialisation.
    ''' </summary>
    Public Overloads Sub MeShow(ByVal OwnerForm As System.Windows.Forms.Form, ByRef SendOpenMode As Integer, Optional ByRef SendStr As String = "")

        OpenMode = SendOpenMode
        InitializeForm()

        IsInitialize = True


        If OpenMode = 1 Then
            'このフォームがモードによって開かれた場合の初期処理を行う
            comAddNew_Click(comAddNew, New System.EventArgs())
            ' This must come after comAddNew_Click, because its TextClear would otherwise wipe the
            ' passed text.
            txtName.Text = Trim(SendStr)
        End If

        Me.ShowDialog(OwnerForm)
    End Sub
    ''' <summary>
    ''' Registers the search target controls, clears the panel, builds the columns, loads the rows,
    ''' restores the saved 事業区分 option and fills the fields from row 0. EditEnabled(-1) then sets
    ''' comInsert by state, so only lblInsert keeps the OpenMode setting.
    ''' </summary>
    Private Sub InitializeForm()


        '参照に送るコントロールを指定する
        SendControl1 = lblKoteiCode
        SendControl2 = txtKamokuCode
        SendControl3 = lblKamokuName
        TextClear()
        SetGrid()

        ViewTekiyou()
        If grdTekiyou.Rows.Count > 0 Then
            grdTekiyou.Rows(0).Selected = True
        End If

        'フォーム起動時に最後に終了した位置にする
        Dim keepKubun As Boolean = GetSetting(ExeName, "OUT_LINE_ENT", "optKubun_VAL", CStr(True))

        If keepKubun = True Then
            _optKubun_0.Checked = True
        Else
            _optKubun_1.Checked = True
        End If


        If OpenMode = 0 Then
            comInsert.Enabled = False
            lblInsert.Enabled = False
        Else
            comInsert.Enabled = True
            lblInsert.Enabled = True
        End If
        txtNo.Enabled = False

        EditEnabled(-1)

        TargetForm = Me
        TargetForm = Nothing

        ' SelectionChanged ignores changes while FormLoadNow is True, so row 0 is copied here.
        ' Columns 0, 7, 5, 2, 1 and 6 hold コード, 固定コード, 科目コード, 科目名, 摘要 and カナ分類.
        If grdTekiyou.Rows.Count > 0 Then
            grdTekiyou.Rows(0).Selected = True
            txtNo.Text = grdTekiyou.Item(0, 0).Value
            lblKoteiCode.Text = grdTekiyou.Item(7, 0).Value
            txtKamokuCode.Text = grdTekiyou.Item(5, 0).Value
            lblKamokuName.Text = grdTekiyou.Item(2, 0).Value
            txtName.Text = grdTekiyou.Item(1, 0).Value
            txtKanaName.Text = grdTekiyou.Item(6, 0).Value
            grdTekiyou.Focus()
        End If


    End Sub
    ''' <summary>
    ''' Appends the 経理区分 name to the caption each time Load runs, and initialises only when MeShow
    ''' has not already done so.
    ''' </summary>
    Private Sub frmIpt_OutLine_Ent_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Me.Text = Me.Text & " - " & ModuleZaimu.GetKeiriName()
        lblNowCalcu.Visible = False
        ProgressBar1.Visible = False

        If Not IsInitialize Then
            InitializeForm()
            IsInitialize = True
        End If

    End Sub

    ''' <summary>
    ''' Builds 8 columns, of which only 1 to 3 are visible. Hidden column 0 holds コード, 4 holds 事業区分,
    ''' 5 科目コード, 6 カナ分類 and 7 適用科目. ViewTekiyou, SelectionChanged, InitializeForm, comDelete and
    ''' comInsert all rely on these indexes.
    ''' </summary>
    Private Sub SetGrid()
        Me.grdTekiyou.SuspendLayout()
        Try
            Me.grdTekiyou.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.EnableResizing
            '列クリア
            Me.grdTekiyou.Columns.Clear()
            With Me.grdTekiyou
                .ColumnCount = 8

                .Columns(0).HeaderText = "No."
                .Columns(0).Width = 40
                .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                .Columns(0).DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)
                .Columns(0).Visible = False

                .Columns(1).HeaderText = "摘　　要"
                .Columns(1).Width = 280
                .Columns(1).DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)

                .Columns(2).HeaderText = "対象科目名"
                .Columns(2).Width = 100
                .Columns(2).DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)

                .Columns(3).HeaderText = "ｻｰﾋﾞｽ区分"
                .Columns(3).Width = 150
                .Columns(3).DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)

                .Columns(4).HeaderText = ""
                .Columns(4).Visible = False

                .Columns(5).HeaderText = ""
                .Columns(5).Visible = False

                .Columns(6).HeaderText = ""
                .Columns(6).Visible = False

                .Columns(7).HeaderText = ""
                .Columns(7).Visible = False
            End With

        Finally
            Me.grdTekiyou.ResumeLayout()
        End Try
        grdTekiyou.RowTemplate.Height = 20
    End Sub
    ''' <summary>
    ''' Reloads the grid from M_摘要 ordered by コード. M_科目 and M_施設経理区分 are each read once into
    ''' client-side recordsets and looked up per row through Filter; the Optimize property asks for
    ''' local indexes on the filtered fields. If M_摘要 is empty, the grid is just cleared and the
    ''' lookups are never opened.
    ''' </summary>
    Private Sub ViewTekiyou()
        Dim SQL As New StringBuilder(128)
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_摘要")
        SQL.AppendLine("ORDER BY")
        SQL.AppendLine("  コード")


        Dim RS As New ADODB.Recordset
        Dim RSKamoku As New ADODB.Recordset
        Dim RSKubun As New ADODB.Recordset
        Dim MyRow As Integer
        RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

        Me.grdTekiyou.SuspendLayout()
        grdTekiyou.Rows.Clear()
        Try
            If Not RS.EOF Then
                SQL.Length = 0
                SQL.Length = 0
                SQL.AppendLine("SELECT")
                SQL.AppendLine("  *")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  M_科目")
                RSKamoku.CursorLocation = CursorLocationEnum.adUseClient
                RSKamoku.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
                RSKamoku.Fields("固定コード").Properties("Optimize").Value = True
                RSKamoku.Fields("事業区分").Properties("Optimize").Value = True

                SQL.Length = 0
                SQL.Length = 0
                SQL.AppendLine("SELECT")
                SQL.AppendLine("  *")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  M_施設経理区分")
                RSKubun.CursorLocation = CursorLocationEnum.adUseClient
                RSKubun.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
                RSKubun.Fields("Code").Properties("Optimize").Value = True

                Try
                    If RSKamoku.EOF Then
                        MessageBox.Show(Me, "M_科目のオープンに失敗しました。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    If RSKubun.EOF Then
                        MessageBox.Show(Me, "M_施設区分のオープンに失敗しました。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                    Do Until RS.EOF
                        MyRow = Me.grdTekiyou.Rows.Add
                        grdTekiyou.Rows(MyRow).Cells(0).Value = IIf(IsDBNull(RS.Fields("コード").Value), "", RS.Fields("コード").Value)
                        grdTekiyou.Rows(MyRow).Cells(1).Value = IIf(IsDBNull(RS.Fields("摘要").Value), "", RS.Fields("摘要").Value)
                        grdTekiyou.Rows(MyRow).Cells(6).Value = IIf(IsDBNull(RS.Fields("カナ分類").Value), "", RS.Fields("カナ分類").Value)
                        grdTekiyou.Rows(MyRow).Cells(7).Value = IIf(IsDBNull(RS.Fields("適用科目").Value), "", RS.Fields("適用科目").Value)
                        ' A NULL or 0 適用科目 shows "全て" and leaves column 5 empty. Otherwise the
                        ' account is matched on 固定コード and on the row's 事業区分, with NULL treated as
                        ' 1: 適用科目 305 with NULL 事業区分 gives "固定コード = 305 AND 事業区分 = 1". With no
                        ' match, columns 2 and 5 stay empty.
                        If IIf(IsDBNull(RS.Fields("適用科目").Value), 0, RS.Fields("適用科目").Value) = 0 Then
                            grdTekiyou.Rows(MyRow).Cells(2).Value = "全て"
                        Else
                            RSKamoku.Filter = "固定コード = " & RS.Fields("適用科目").Value & " AND 事業区分 = " & IIf(IsDBNull(RS.Fields("事業区分").Value), 1, RS.Fields("事業区分").Value)

                            If Not RSKamoku.EOF Then
                                grdTekiyou.Rows(MyRow).Cells(2).Value = RSKamoku.Fields("科目名").Value
                                grdTekiyou.Rows(MyRow).Cells(5).Value = RSKamoku.Fields("科目コード").Value
                            End If
                        End If
                        ' A NULL or 0 事業区分 shows "全て"; any other value is looked up by Code, and
                        ' with no match column 3 stays empty.
                        If IIf(IsDBNull(RS.Fields("事業区分").Value), 0, RS.Fields("事業区分").Value) = 0 Then
                            grdTekiyou.Rows(MyRow).Cells(3).Value = "全て"
                        Else
                            RSKubun.Filter = "Code = " & RS.Fields("事業区分").Value

                            If Not RSKubun.EOF Then
                                grdTekiyou.Rows(MyRow).Cells(3).Value = RSKubun.Fields("区分名").Value
                            End If
                        End If
                        ' The raw 事業区分 is kept in hidden column 4, with "" for NULL.
                        grdTekiyou.Rows(MyRow).Cells(4).Value = IIf(IsDBNull(RS.Fields("事業区分").Value), "", RS.Fields("事業区分").Value)

                        RS.MoveNext()
                    Loop
                Finally
                    RSKamoku.Close()
                    RSKubun.Close()
                End Try
            End If
        Finally
            RS.Close()
            Me.grdTekiyou.ResumeLayout()
        End Try

        Me.grdTekiyou.DefaultCellStyle.Font = New Font(Me.grdTekiyou.DefaultCellStyle.Font.FontFamily, 9)
        Me.grdTekiyou.AllowUserToResizeColumns = True
        Me.grdTekiyou.AllowUserToResizeRows = False

        With Me.grdTekiyou
            ' Focus is only set after activation and while the grid is enabled and visible.
            If .Enabled = True And FormLoadNow = False And .Visible = True Then .Focus()
        End With

    End Sub

    ''' <summary>
    ''' lblKoteiCode is cleared as well, so no stale account code is left behind for a new entry.
    ''' </summary>
    Private Sub TextClear()
        txtNo.Text = ""
        lblKoteiCode.Text = ""
        txtKamokuCode.Text = ""
        lblKamokuName.Text = ""
        txtName.Text = ""
        txtKanaName.Text = ""
    End Sub

    ''' <summary>
    ''' Edit and AddNew enable the same inputs with Window backcolor and disable the grid, so row
    ''' selection cannot overwrite the fields while editing; only Edit also enables comDelete. Every
    ''' other value re-enables the grid, greys the inputs and leaves comAddNew as the only enabled
    ''' action button.
    ''' </summary>
    Private Sub EditEnabled(ByRef value As enumEditMode)
        If value = enumEditMode.Edit Then
            grdTekiyou.Enabled = False
            _optKubun_0.Enabled = True
            _optKubun_1.Enabled = True
            lblNo.Enabled = True
            lblName.Enabled = True
            lblKanaName.Enabled = True
            lblKamokuCode.Enabled = True
            lblLabelKamokuName.Enabled = True
            lblKamokuName.Enabled = True
            txtNo.Enabled = True
            txtNo.BackColor = System.Drawing.SystemColors.Window
            txtKamokuCode.Enabled = True
            txtKamokuCode.BackColor = System.Drawing.SystemColors.Window
            txtName.Enabled = True
            txtName.BackColor = System.Drawing.SystemColors.Window
            txtKanaName.Enabled = True
            txtKanaName.BackColor = System.Drawing.SystemColors.Window
            comSearch.Enabled = True
            comCancel.Enabled = True
            comDelete.Enabled = True
            comAddNew.Enabled = False
            comInsert.Enabled = True

        ElseIf value = enumEditMode.AddNew Then
            grdTekiyou.Enabled = False
            _optKubun_0.Enabled = True
            _optKubun_1.Enabled = True
            lblNo.Enabled = True
            lblName.Enabled = True
            lblKanaName.Enabled = True
            lblKamokuCode.Enabled = True
            lblLabelKamokuName.Enabled = True
            lblKamokuName.Enabled = True
            txtNo.Enabled = True
            txtNo.BackColor = System.Drawing.SystemColors.Window
            txtKamokuCode.Enabled = True
            txtKamokuCode.BackColor = System.Drawing.SystemColors.Window
            txtName.Enabled = True
            txtName.BackColor = System.Drawing.SystemColors.Window
            txtKanaName.Enabled = True
            txtKanaName.BackColor = System.Drawing.SystemColors.Window
            comSearch.Enabled = True
            comCancel.Enabled = True
            comDelete.Enabled = False
            comAddNew.Enabled = False
            comInsert.Enabled = True

        Else
            grdTekiyou.Enabled = True
            _optKubun_0.Enabled = False
            _optKubun_1.Enabled = False
            lblNo.Enabled = False
            lblName.Enabled = False
            lblKanaName.Enabled = False
            lblKamokuCode.Enabled = False
            lblLabelKamokuName.Enabled = False
            lblKamokuName.Enabled = False
            txtNo.Enabled = False
            txtNo.BackColor = System.Drawing.SystemColors.Control
            txtKamokuCode.Enabled = False
            txtKamokuCode.BackColor = System.Drawing.SystemColors.Control
            txtName.Enabled = False
            txtName.BackColor = System.Drawing.SystemColors.Control
            txtKanaName.Enabled = False
            txtKanaName.BackColor = System.Drawing.SystemColors.Control
            comSearch.Enabled = False
            comCancel.Enabled = False
            comDelete.Enabled = False
            comAddNew.Enabled = True
            comInsert.Enabled = False

        End If

    End Sub

    ''' <summary>
    ''' Saves whether option 0 is checked under the key InitializeForm reads. The close is not
    ''' cancelled, because eventArgs.Cancel is written back with the value it already had.
    ''' </summary>
    Private Sub frmIpt_OutLine_Ent_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        Call SaveSetting(ModuleZaimu.ExeName, "OUT_LINE_ENT", "optKubun_VAL", _optKubun_0.Checked)

        eventArgs.Cancel = Cancel
    End Sub

    Private Sub MSFlexGrid1_RowColChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
    End Sub
    ''' <summary>
    ''' Selecting the whole code on entry lets typing replace it; txtKanaName and txtName do the
    ''' same.
    ''' </summary>
    Private Sub txtKamokuCode_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtKamokuCode.Enter

        txtKamokuCode.SelectionStart = 0
        txtKamokuCode.SelectionLength = Len(txtKamokuCode.Text)
    End Sub

    ''' <summary>
    ''' Resolves a typed 科目コード within the current BusinessType into the 固定コード and name labels.
    ''' Accounts with 親レコード True are rejected. An unknown or non-numeric code is cleared and
    ''' refocused. An empty box changes nothing, and comInsert then stores NULL whatever
    ''' lblKoteiCode holds.
    ''' </summary>
    Private Sub txtKamokuCode_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtKamokuCode.Leave
        If NowSearchView Then Exit Sub
        If IsNumeric(txtKamokuCode.Text) Then
            Dim SQL As New StringBuilder(128)
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  *")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_科目")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  科目コード = " & Trim(txtKamokuCode.Text))
            SQL.AppendLine("  AND 事業区分 = " & BusinessType)

            Dim RS As New ADODB.Recordset
            RS.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
            Try
                If Not RS.EOF Then
                    If RS.Fields("親レコード").Value = True Then
                        MsgBox("補助科目を持つ科目は選択できません。", MsgBoxStyle.Critical)
                        With txtKamokuCode
                            .Text = ""
                            .Focus()
                        End With
                        Exit Sub
                    End If
                    lblKoteiCode.Text = RS.Fields("固定コード").Value
                    lblKamokuName.Text = IIf(IsDBNull(RS.Fields("科目名").Value), "", RS.Fields("科目名").Value)

                Else
                    MsgBox("指定した科目は見つかりませんでした。", MsgBoxStyle.Critical)
                    With txtKamokuCode
                        .Text = ""
                        .Focus()
                    End With
                End If
            Finally
                RS.Close()
            End Try
        ElseIf txtKamokuCode.Text = "" Then

        Else
            Call MessageBox.Show(Me, "入力された科目コードは不正です。", "摘要辞書登録", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtKamokuCode.Text = ""
            txtKamokuCode.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Enter becomes a Tab and is swallowed. Otherwise only digits (48–57), Backspace (8) and '.'
    ''' (46) pass, so 'a' (97) becomes 0 and is marked handled.
    ''' </summary>
    Private Sub txtKamokuCode_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtKamokuCode.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then System.Windows.Forms.SendKeys.Send("{Tab}") : KeyAscii = 0
        If Not (48 <= KeyAscii And KeyAscii <= 57 Or KeyAscii = 8 Or KeyAscii = 46) Then KeyAscii = 0
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtKanaName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtKanaName.Enter
        With txtKanaName
            .SelectionStart = 0
            .SelectionLength = Len(.Text)
        End With
    End Sub

    ''' <summary>
    ''' Only Enter is changed here, into a Tab; every other character passes unchanged.
    ''' </summary>
    Private Sub txtKanaName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtKanaName.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then System.Windows.Forms.SendKeys.Send("{Tab}") : KeyAscii = 0
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtName.Enter
        txtName.SelectionStart = 0
        txtName.SelectionLength = Len(txtName.Text)
    End Sub

    ''' <summary>
    ''' Any key other than Enter goes through ClassStrings.InputMaxLength, whose result replaces the
    ''' key; a 0 result is swallowed in the same way as Enter.
    ''' </summary>
    Private Sub txtName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtName.KeyPress
        Dim KeyAscii As Short
        Dim Cntl As System.Windows.Forms.TextBox = CType(eventSender, System.Windows.Forms.TextBox)

        KeyAscii = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        Else
            KeyAscii = ClassStrings.InputMaxLength(Cntl, KeyAscii)
        End If

        eventArgs.KeyChar = Chr(KeyAscii)

        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Uses the same digit, Backspace and '.' filter as txtKamokuCode_KeyPress.
    ''' </summary>
    Private Sub txtNo_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then System.Windows.Forms.SendKeys.Send("{Tab}") : KeyAscii = 0
        If Not (48 <= KeyAscii And KeyAscii <= 57 Or KeyAscii = 8 Or KeyAscii = 46) Then KeyAscii = 0
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' SelectionChanged has already filled the fields. EditMode True makes comInsert skip the
    ''' duplicate check while the コード stays that of the row.
    ''' </summary>
    Private Sub grdTekiyou_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdTekiyou.DoubleClick

        EditEnabled(enumEditMode.Edit)
        txtName.Focus()
        EditMode = True

    End Sub

    ''' <summary>
    ''' Enter on the grid opens the current row for editing, just as a double-click does.
    ''' </summary>
    Private Sub grdTekiyou_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdTekiyou.KeyPress
        If (e.KeyChar = ChrW(13)) Then
            grdTekiyou_DoubleClick(grdTekiyou, New System.EventArgs())
        End If
    End Sub

    ''' <summary>
    ''' Copies the current row into the panel only after activation. A row whose hidden コード is not
    ''' numeric blanks every field.
    ''' </summary>
    Private Sub grdTekiyou_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdTekiyou.SelectionChanged
        If FormLoadNow = False Then

            If IsNumeric(grdTekiyou.Item(0, grdTekiyou.CurrentRow.Index).Value) Then
                txtNo.Text = grdTekiyou.Item(0, grdTekiyou.CurrentRow.Index).Value
                lblKoteiCode.Text = grdTekiyou.Item(7, grdTekiyou.CurrentRow.Index).Value
                txtKamokuCode.Text = grdTekiyou.Item(5, grdTekiyou.CurrentRow.Index).Value
                lblKamokuName.Text = grdTekiyou.Item(2, grdTekiyou.CurrentRow.Index).Value
                txtName.Text = grdTekiyou.Item(1, grdTekiyou.CurrentRow.Index).Value
                txtKanaName.Text = grdTekiyou.Item(6, grdTekiyou.CurrentRow.Index).Value
            Else
                txtNo.Text = ""
                lblKoteiCode.Text = ""
                txtKamokuCode.Text = ""
                lblKamokuName.Text = ""
                txtName.Text = ""
                txtKanaName.Text = ""
            End If
        End If

    End Sub

    ''' <summary>
    ''' Marking Enter handled keeps the grid from moving to the next row before KeyPress opens the
    ''' current one.
    ''' </summary>
    Private Sub grdTekiyou_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdTekiyou.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' ColorGrid is called on each cell paint while the grid has rows, and the call is skipped
    ''' while the grid is disabled during editing.
    ''' </summary>
    Private Sub grdTekiyou_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles grdTekiyou.CellPainting
        Dim bdata As DataGridView = CType(sender, System.Windows.Forms.DataGridView)

        '選択レコードカラー

        If grdTekiyou.Rows.Count > 0 Then
            Dim row As Integer = bdata.CurrentRow.Index
            If bdata.Enabled Then
                ColorGrid(grdTekiyou, &HFFEDEC)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Whenever this form moves and its owner's Name is "frmIpt_Denpyo", the owner's framDenpyou is
    ''' repainted.
    ''' </summary>
    Private Sub frmIpt_OutLine_Ent_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        If Not Me.Owner Is Nothing Then
            If Me.Owner.Name = "frmIpt_Denpyo" Then
                Dim ParentForm As frmIpt_Denpyo
                ParentForm = CType(Me.Owner, frmIpt_Denpyo)
                ParentForm.framDenpyou.Refresh()
            End If
        End If
    End Sub
End Class
