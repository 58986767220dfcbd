' Handles the form's button, grid, tree and drag-and-drop events, and reads and writes K_開示拠点 rows
' through ADODB recordsets on the shared DB connection. Clicks on grid cells and column headers go
' through SetColTitle, which looks up the row for that column and fills the two title boxes and
' the service label. A drop from TreeView1 onto a cell and a double-click on the tree both end in
' a click of btnKeiriIns. Copying goes through CopyMGroup, which picks an unused name and the next
' free 種別 before cloning every row of the source group. The form-level CountEditFlag is set true
' after adding or copying, and GroupCheck clears it when a referenced facility row cannot be
' found.
Imports VB = Microsoft.VisualBasic
Imports ADODB

Partial Friend Class frmKaijiKyoten
    Inherits System.Windows.Forms.Form

    '編集モード用-----------------

    '--グリッド定数-------------

#Region "追加ボタンクリック"
    '---- 追加ボタン
    Private Sub btnVotesIns_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnVotesIns.Click
        FrameTop.Enabled = True
        TreeView1.Enabled = True
        EditGrid.MultiSelect = False
        ' RowCount is zeroed and ColumnCount cut to 2 before the grid is regrown, so every old row
        ' is dropped and columns 2 to 5 are recreated empty. The grid then ends with
        ' GRID_MAX_LINES blank rows and six columns.
        EditGrid.RowCount = 0
        EditGrid.ColumnCount = 2
        EditGrid.RowCount = GRID_MAX_LINES
        EditGrid.ColumnCount = 6
        Me.EditGridWidth(100)
        ' Mode_State is set before EditGrid_SelChange is called, so that handler already sees the
        ' new-entry mode.
        Mode_State = MODE_ADD_NEW
        EditGrid_SelChange(EditGrid, New System.EventArgs())

        FrameTop.Enabled = True
        TreeView1.Enabled = True
        GroupAddNewIn()
        '科目名、単位表示枠クリア
        cmbGroupName.Text = ""
        ComboBoxKaijiBunrui.SelectedIndex = -1
        txtColTitle1.Text = ""
        txtColTitle2.Text = ""
        LabelJigyopuServiceName.Text = ""
        ' Selects the same title cell (2, 0) that EditGrid_CellsAdded makes current when the grid
        ' gets its cells.
        EditGrid(2, 0).Selected = True
        ' GroupCheck keeps looping only while this flag is True and stops as soon as it turns
        ' False.
        CountEditFlag = True
    End Sub
#End Region

    Private Sub btnVotesDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnVotesDelete.Click
        ' A column-header click leaves MultiSelect on, so it is switched off before the delete
        ' runs.
        EditGrid.MultiSelect = False
        DeleteGroup()
    End Sub

    Private Sub btnClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnClose.Click
        ' The form is closed first and then disposed, so it cannot be shown again after this.
        Me.Close()
        Me.Dispose()
    End Sub

#Region "印刷ボタンクリック"
    Private Sub btnPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnPrint.Click
        Cursor.Current = Cursors.WaitCursor
        ' The progress form is set up and shown only if it is not already visible. It is closed
        ' after printing in either case.
        If frmProgress.Visible = False Then
            frmProgress.Text = "集計登録 印刷中"
            frmProgress.lblTitle.Text = "集計登録の印刷を行っています。" & ControlChars.CrLf & "しばらくお待ちください。"
            frmProgress.ProgressBar1.Style = ProgressBarStyle.Blocks
            frmProgress.ProgressBar1.Step = 1
            frmProgress.ProgressBar1.Minimum = 0
            frmProgress.ProgressBar1.Maximum = 100
            frmProgress.ProgressBar1.Value = 0
            frmProgress.ProgressBar1.Visible = True
            frmProgress.Show(Me)
            frmProgress.Refresh()
        End If
        ' The printer is built from the template under the application folder's P_XLT directory,
        ' the parent form and a new preview window. It gets frmProgress so it can report progress
        ' while XlsKaijiPrint runs.
        Dim xls As New ClassXlsGroup(My.Application.Info.DirectoryPath & "\P_XLT\集計名.XLT", Me.ParentForm, New PPLib.frmPreview)
        xls.XlsKaijiPrint(frmProgress)
        frmProgress.Close()
        Me.Cursor = Cursors.Default
    End Sub
#End Region

    Private Sub GroupGrid_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Calls the edit button's handler directly, with Me as the sender.
        btnVotesEdit_Click(Me, New System.EventArgs())
    End Sub

    Private Sub _optPaperSize_0_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Each paper-size option passes its own index, 0, 1 or 2, to PaperImage.
        PaperImage(0)
    End Sub


    Private Sub _optPaperSize_1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        PaperImage(1)
    End Sub


    Private Sub _optPaperSize_2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        PaperImage(2)
    End Sub

#Region "グリッドコントロール操作"

    ' .NET makes the first shown cell current once the grid has cells, and the code reads CurrentCell
    ' from then on; Mono leaves it empty, so the title cell (2, 0) is made current here.
    Private Sub EditGrid_CellsAdded(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditGrid.RowsAdded, EditGrid.ColumnAdded
        If EditGrid.CurrentCell Is Nothing AndAlso EditGrid.RowCount > 0 AndAlso EditGrid.ColumnCount > 2 Then EditGrid.CurrentCell = EditGrid(2, 0)
    End Sub

    Private Sub EditGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles EditGrid.KeyDown
        Select Case e.KeyCode
            Case Keys.Enter
                ' Marking Enter as handled stops the grid's default Enter processing, so the
                ' current cell does not move down a row.
                e.Handled = True
        End Select

        ' KeyData includes the modifier keys, so only a plain Delete starts the item delete.
        ' Shift+Delete or Ctrl+Delete does not.
        If e.KeyData = Keys.Delete Then
            btnItemDelete_Click(Me, New System.EventArgs())
        End If

    End Sub

    Private Sub EditGrid_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles EditGrid.MouseMove
        Dim dgv As System.Windows.Forms.DataGridView = CType(sender, System.Windows.Forms.DataGridView)
        Dim dgvc As System.Windows.Forms.DataGridViewCell = dgv.CurrentCell
        Try
            ' Sets the tooltip of the current cell, not the cell under the mouse, to that cell's
            ' value. The empty Catch absorbs the case where there is no current cell.
            EditGrid(dgvc.ColumnIndex, dgvc.RowIndex).ToolTipText = EditGrid(dgvc.ColumnIndex, dgvc.RowIndex).Value
        Catch
        End Try
    End Sub

    Private Sub EditGrid_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles EditGrid.CellClick
        Dim Col_i As Integer
        Dim iCol, iRow As Integer
        EditGrid.MultiSelect = False
        ' Clicks on a header have a row or column index of -1 and are ignored here.
        If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then
            With EditGrid
                iCol = .CurrentCell.ColumnIndex : iRow = .CurrentCell.RowIndex
                ' Repeats SetColTitle's own header test. When the test fails, the titles are
                ' cleared here without calling it.
                If iCol >= 2 AndAlso IsNumeric(EditGrid.Columns(iCol - 2).HeaderCell.Value) Then
                    Col_i = IIf((Not IsDBNull(EditGrid.Columns(iCol - 2).HeaderCell.Value)), EditGrid.Columns(iCol - 2).HeaderCell.Value, 0)
                    SetColTitle(iCol)
                Else
                    txtColTitle1.Text = ""
                    txtColTitle2.Text = ""
                    LabelJigyopuServiceName.Text = ""
                End If
            End With
            ' Reselects the clicked cell after the title boxes have been refilled.
            EditGrid(iCol, iRow).Selected = True
        End If
    End Sub

#End Region
    Private Sub EditGrid_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles EditGrid.ColumnHeaderMouseClick
        EditGrid.MultiSelect = False
        ' MultiSelect is off while (iCol, 0) is selected, which clears any earlier selection. It
        ' is then turned on so the loop can add every cell in the column. For example, a header
        ' click on column 3 of a 50-row grid leaves cells (3, 0) to (3, 49) selected.
        Dim iCol As Integer : iCol = e.ColumnIndex
        EditGrid(iCol, 0).Selected = True
        SetColTitle(iCol)
        EditGrid.MultiSelect = True

        For i As Integer = 0 To EditGrid.RowCount - 1
            EditGrid(iCol, i).Selected = True
        Next
    End Sub

    ''' <summary>
    ''' The code is read from the header of the column two places to the left. For Col_i below 2
    ''' there is no such column, and the titles are cleared.
    ''' </summary>
    Private Sub SetColTitle(ByVal Col_i As Integer)
        Dim Col As Integer
        ' Col_i 5 reads the header of column 3. If that header holds 12, the query looks for Code
        ' = 12 with 種別 equal to EditCodeType.
        If Col_i >= 2 AndAlso IsNumeric(EditGrid.Columns(Col_i - 2).HeaderCell.Value) Then
            Col = If((Not IsDBNull(EditGrid.Columns(Col_i - 2).HeaderCell.Value)), EditGrid.Columns(Col_i - 2).HeaderCell.Value, 0)

            '-------------------------------------------------
            '振り分け用科目コード及び名称取得
            '-------------------------------------------------
            Dim sql As New System.Text.StringBuilder
            sql.AppendLine("SELECT")
            sql.AppendLine("  Code,")
            sql.AppendLine("  グループ名,")
            sql.AppendLine("  グループ名_2")
            sql.AppendLine("FROM")
            sql.AppendLine("  K_開示拠点")
            sql.AppendLine("WHERE")
            sql.AppendLine("  Code = " & Col)
            sql.AppendLine("  AND 種別 = " & EditCodeType.ToString)

            Dim kr As New ADODB.Recordset
            ' The recordset is opened with a pessimistic lock because the Data = 4 branch writes
            ' the titles back through .Update on this same row.
            kr.Open(sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockPessimistic)

            Try
                With kr
                    If Not .EOF Then
                        Dim cmb As ModuleComboBox.ComboItem
                        If ComboBoxKaijiBunrui.SelectedIndex >= 0 Then
                            cmb = ComboBoxKaijiBunrui.SelectedItem
                        End If

                        ' Data = 4 is the combo item that the Japanese comment below calls all
                        ' (すべて). In that case the title comes from the grid position and not from
                        ' the stored row.
                        If cmb.Data = 4 Then
                            'すべてが選択されていた場合は、分類内の数字により、タイトルを設定する
                            Dim iKaiji As Integer = EditGrid.CurrentCell.ColumnIndex \ 3
                            If 0 <= iKaiji AndAlso iKaiji <= 2 Then
                                txtColTitle1.Text = KaijiBunrui(iKaiji).BunruiName
                                txtColTitle2.Text = ""
                                LabelJigyopuServiceName.Text = ""
                                ' Overwrites the stored group name with the category name and
                                ' blanks グループ名_2 in the database, not only on screen.
                                .Fields("グループ名").Value = txtColTitle1.Text
                                .Fields("グループ名_2").Value = txtColTitle2.Text
                                .Update()
                            Else
                                txtColTitle1.Text = If((Not IsDBNull(.Fields("グループ名").Value)), .Fields("グループ名").Value.ToString.Trim, "")
                                txtColTitle2.Text = If((Not IsDBNull(.Fields("グループ名_2").Value)), .Fields("グループ名_2").Value.ToString.Trim, "")
                                ' The service label is derived from the second title, so it is
                                ' looked up only after txtColTitle2 has been filled.
                                LabelJigyopuServiceName.Text = SysKaiji.ClassZaimuKaiji.GetJigyouServiceKubunName(txtColTitle2.Text)
                            End If
                        Else
                            txtColTitle1.Text = If((Not IsDBNull(.Fields("グループ名").Value)), .Fields("グループ名").Value.ToString.Trim, "")
                            txtColTitle2.Text = If((Not IsDBNull(.Fields("グループ名_2").Value)), .Fields("グループ名_2").Value.ToString.Trim, "")
                            LabelJigyopuServiceName.Text = SysKaiji.ClassZaimuKaiji.GetJigyouServiceKubunName(txtColTitle2.Text)
                        End If
                    Else
                        txtColTitle1.Text = ""
                        txtColTitle2.Text = ""
                        LabelJigyopuServiceName.Text = ""
                    End If
                End With
            Finally
                ' The recordset is closed even if the update or a field read throws.
                kr.Close()
                kr = Nothing
            End Try
        Else
            txtColTitle1.Text = ""
            txtColTitle2.Text = ""
            LabelJigyopuServiceName.Text = ""
        End If
    End Sub

    Private Sub GroupGrid_DoubleClick_1(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Uses PerformClick and not a direct handler call, so the click happens only while
        ' btnVotesEdit is enabled.
        btnVotesEdit.PerformClick()
    End Sub

    Private Sub TreeView1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeView1.DoubleClick
        ' Double-clicking the tree has the same effect as dropping onto the grid: both click
        ' btnKeiriIns.
        btnKeiriIns.PerformClick()
    End Sub

    Private Sub GroupCheck(ByRef Code As String)
        Dim GroupData As String
        Dim Kr_K As New ADODB.Recordset
        Dim Kr_M As New ADODB.Recordset
        Dim sql As New System.Text.StringBuilder
        Dim Dumy As String = "000000"

        sql.AppendLine("SELECT")
        sql.AppendLine("  種別,")
        sql.AppendLine("  表示順番,")
        sql.AppendLine("  グループデータ")
        sql.AppendLine("FROM")
        sql.AppendLine("  K_開示拠点")
        sql.AppendLine("WHERE")
        ' CLng makes Code numeric before it goes into the query, so a non-numeric Code throws
        ' here. Rows whose グループデータ equals the six-zero literal are left out, and the rest are read
        ' in 表示順番 order.
        sql.AppendLine("  種別 = " & CLng(Code))
        sql.AppendLine("  AND グループデータ <> '" & Dumy.ToString & "'")
        sql.AppendLine("ORDER BY")
        sql.AppendLine("  表示順番")

        '各項目をチェックする
        Kr_K.Open(sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

        sql = New System.Text.StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  *")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_施設情報")

        With Kr_M
            ' The whole M_施設情報 table is loaded into a client-side cursor, so each entry can be
            ' checked with Filter and no new query. The ADO Optimize property builds local indexes
            ' on the two filtered fields.
            .CursorLocation = CursorLocationEnum.adUseClient
            .Open(sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
            .Fields("Code").Properties("Optimize").Value = True
            .Fields("経理区分Code").Properties("Optimize").Value = True
        End With

        Try
            With Kr_K
                If Not .EOF Then
                    ' Both loops also stop once CountEditFlag is False, so the first missing
                    ' facility pair ends the whole check.
                    Do Until .EOF Or Not CountEditFlag
                        '項目は継承するから関係ない
                        If .Fields("種別").Value > 0 AndAlso .Fields("表示順番").Value > 0 Then
                            GroupData = If(IsDBNull(.Fields("グループデータ").Value), "", .Fields("グループデータ").Value)
                            ' Each entry is a three-digit Code followed by a three-digit 経理区分Code,
                            ' plus one separator character. Every entry must be at least six
                            ' characters long, or Substring throws.
                            Do Until GroupData = "" Or Not CountEditFlag
                                With Kr_M
                                    .Filter = "Code = " & GroupData.Substring(0, 3) & " AND " _
                                            & "経理区分Code = " & GroupData.Substring(3, 3)
                                    If GroupData.Substring(0, 6) <> "000000" Then
                                        ' CInt drops the leading zeros before filtering. For
                                        ' example, "001002" filters Code=1 And 経理区分Code=2. An
                                        ' entry of six zeros is not looked up.
                                        .Filter = "Code=" & CInt(GroupData.Substring(0, 3)) & " And " & "経理区分Code=" & CInt(Mid(GroupData, 4, 3))
                                        If .EOF Then
                                            CountEditFlag = False
                                        End If
                                    End If
                                End With
                                ' Mid from position 8 skips the six digits and the separator.
                                ' "001002,003004" leaves "003004" for the next pass, and an empty
                                ' string ends the loop.
                                GroupData = Mid(GroupData, 8)
                            Loop
                        End If
                        .MoveNext()
                    Loop
                End If
            End With
        Finally
            Kr_K.Close()
            Kr_M.Close()
        End Try
    End Sub

    Private Sub btnAllOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllOpen.Click
        ' Does nothing when the tree has no nodes, because Nodes(0) is used below.
        If TreeView1.Nodes.Count > 0 Then
            If Expand = False Then
                ' The tree is hidden while every node expands, so it is not repainted node by
                ' node. EnsureVisible on the first node scrolls back to the top.
                TreeView1.Visible = False
                TreeView1.BeginUpdate()
                TreeView1.ExpandAll()
                TreeView1.Nodes(0).EnsureVisible()
                TreeView1.EndUpdate()
                TreeView1.Visible = True
                ' Expand records the tree's state for the next click. The button shows the
                ' opposite action and stays highlighted while the tree is expanded.
                Expand = True
                btnAllOpen.Text = "全てたたむ"
                btnAllOpen.BackColor = System.Drawing.SystemColors.Highlight
                btnAllOpen.ForeColor = System.Drawing.SystemColors.Window
            Else
                TreeView1.Visible = False
                TreeView1.SuspendLayout()
                TreeView1.CollapseAll()
                TreeView1.Nodes(0).EnsureVisible()
                TreeView1.ResumeLayout()
                TreeView1.Visible = True
                Expand = False
                btnAllOpen.Text = "全て展開"
                btnAllOpen.BackColor = System.Drawing.SystemColors.Control
                btnAllOpen.ForeColor = System.Drawing.SystemColors.ControlText
            End If
        End If
    End Sub

    Private Sub EditGrid_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles EditGrid.CellPainting
        Dim dgv As System.Windows.Forms.DataGridView = CType(sender, System.Windows.Forms.DataGridView)

        '上の左上隅のセル以外の行ヘッダーのペイントであれば
        If e.ColumnIndex < 0 And e.RowIndex >= 0 Then
            'セルを描く
            e.Paint(e.ClipBounds, System.Windows.Forms.DataGridViewPaintParts.All)

            '行番号を描画する範囲を決定する
            '少し小さめにする
            Dim indexRect As System.Drawing.Rectangle = e.CellBounds
            ' Shrinks the area by 2 pixels on every side. A 40 by 22 header gives a 36 by 18 area
            ' for the number, and RowIndex 0 is drawn as 1.
            indexRect.Inflate(-2, -2)
            '行番号を描画する
            System.Windows.Forms.TextRenderer.DrawText(e.Graphics,
                (e.RowIndex + 1).ToString(),
                e.CellStyle.Font,
                indexRect,
                e.CellStyle.ForeColor,
                System.Windows.Forms.TextFormatFlags.Right Or System.Windows.Forms.TextFormatFlags.VerticalCenter)

            '描画が完了したことを知らせる
            e.Handled = True
        End If

    End Sub

#Region "グループコントロールドラッグアンドドロップ"
    Private Sub TreeView1_ItemDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView1.ItemDrag
        Dim tvw As System.Windows.Forms.TreeView = CType(sender, System.Windows.Forms.TreeView)

        'ドラッグされているアイテムを選択されているようにする
        tvw.SelectedNode = CType(e.Item, System.Windows.Forms.TreeNode)
        tvw.Focus()
        'ドラッグ＆ドロップ開始
        tvw.DoDragDrop(e.Item, System.Windows.Forms.DragDropEffects.All)
    End Sub

    Private Sub EditGrid_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles EditGrid.DragEnter
        ' Only TreeNode payloads are accepted. Anything else shows the no-drop cursor and never
        ' reaches DragDrop.
        If e.Data.GetDataPresent(GetType(System.Windows.Forms.TreeNode)) Then
            e.Effect = DragDropEffects.All
        Else
            e.Effect = DragDropEffects.None
        End If
    End Sub

    Private Sub EditGrid_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles EditGrid.DragDrop
        Dim dgv As System.Windows.Forms.DataGridView = CType(sender, System.Windows.Forms.DataGridView)
        Dim targetPoint As Drawing.Point

        If e.Data.GetDataPresent(GetType(System.Windows.Forms.TreeNode)) Then
            'マウス下の座標をクライアント座標に変換する
            targetPoint = dgv.PointToClient(New Drawing.Point(e.X, e.Y))

            'セルの上でドロップされたときのドロップ先のセルを取得
            Dim nCol As Integer
            nCol = EditGrid.HitTest(targetPoint.X, targetPoint.Y).ColumnIndex
            Dim nRow As Integer
            nRow = EditGrid.HitTest(targetPoint.X, targetPoint.Y).RowIndex
            ' HitTest returns -1 over headers or empty space, so a drop there does nothing.
            If nCol >= 0 And nRow >= 0 Then
                EditGrid(nCol, nRow).Selected = True
                btnKeiriIns.PerformClick()
            End If
        End If
    End Sub
#End Region

    Private Sub btnVotesCopy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnVotesCopy.Click
        FrameTop.Enabled = True
        TreeView1.Enabled = True
        Dim EditMode As Boolean = False
        Dim GridPointListOnly As Boolean = False
        Dim Col, Row As Integer

        ' The test passes only for columns 2, 5, 8 and so on, where (index + 1) Mod 3 is 0. From
        ' any other column, such as column 4 where 5 Mod 3 is 2, cell (2, 1) is selected instead.
        If ((EditGrid.CurrentCell.ColumnIndex + 1) Mod 3 = 0 And Not EditGrid.CurrentCell.ColumnIndex = 0) = False Then
            EditGrid(2, 1).Selected = True
        End If

        Col = EditGrid.CurrentCell.ColumnIndex
        Row = EditGrid.CurrentCell.RowIndex
        With GroupGrid
            ' Does nothing when no group row is current in GroupGrid.
            If .CurrentCell Is Nothing Then Exit Sub
            Dim dlgRet As DialogResult
            ' The confirmation shows the name from column 2 of the current group row. The copy
            ' then uses the code from column 0 of that row.
            dlgRet = MessageBox.Show(Me,
                                            "「" & Trim(.Item(2, .CurrentCell.RowIndex).Value) & "」 をコピーします。よろしいですか？",
                                            Me.Text,
                                            MessageBoxButtons.YesNo,
                                            MessageBoxIcon.Question)
            If dlgRet = Windows.Forms.DialogResult.Yes Then
                Call CopyMGroup(.Item(0, .CurrentCell.RowIndex).Value)
                ' The group list is reloaded so the new copy appears.
                Call GroupGridDisp("")
            End If
        End With
        If EditMode = True Then
            Call EditGridEntry()

        End If
        If GridPointListOnly Then
            If Row > EditGrid.RowCount - 1 Then Row = EditGrid.RowCount - 1
            If Col > EditGrid.ColumnCount - 1 Then Col = EditGrid.ColumnCount - 1
            EditGrid(Col, Row).Selected = True
        End If
        ' Set after every copy attempt, even when the user answers No.
        CountEditFlag = True
    End Sub

#Region "グループコピー"
    Private Sub CopyMGroup(ByVal Code As String)
        Dim newCode As String
        Dim sql As New System.Text.StringBuilder
        Dim ct As Integer : ct = 0
        Dim Flag As Boolean : Flag = False
        Dim Kr_K As ADODB.Recordset
        Dim Kr_M As ADODB.Recordset
        Dim tmpCode As String
        Dim MaxID As Integer

        sql = New System.Text.StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  グループ名")
        sql.AppendLine("FROM")
        sql.AppendLine("  K_開示拠点")
        sql.AppendLine("WHERE")
        ' The group's name row is the one whose Code is the negative of the group's 種別. For Code
        ' "7", the query reads the row with Code = -7.
        sql.AppendLine("  Code = " & (CDbl(Code) * -1).ToString)

        'コピー元のグループ名を取得
        Kr_M = New ADODB.Recordset
        With Kr_M
            .Open(sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
            Try
                newCode = IIf(IsDBNull(.Fields("グループ名").Value), "", .Fields("グループ名").Value) & "コピー"
                tmpCode = newCode
            Finally
                .Close()
                Kr_M = Nothing
            End Try
        End With
        ' Tries the base name first and then adds a counter until no row has that name. If "Aコピー"
        ' and "Aコピー (1)" both exist, the result is "Aコピー (2)". Double quotes in the name are
        ' doubled inside the string literal.
        Do Until Flag
            sql = New System.Text.StringBuilder
            sql.AppendLine("SELECT")
            sql.AppendLine("  グループ名")
            sql.AppendLine("FROM")
            sql.AppendLine("  K_開示拠点")
            sql.AppendLine("WHERE")
            sql.AppendLine("  グループ名 = """ & newCode.Replace("""", """""") & """")

            'コピー名と同じ名前のグループがあるか否か
            Kr_M = New ADODB.Recordset
            With Kr_M
                .Open(sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                Try
                    If Not .EOF Then
                        'グループ名があるので末尾に(1)を追加
                        ct = ct + 1
                        newCode = tmpCode & " (" & ct & ")"
                    Else
                        Flag = True
                    End If
                Finally
                    .Close()
                    Kr_M = Nothing
                End Try
            End With
        Loop
        'CodeMAX取得のために一回呼び出し
        sql = New System.Text.StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  MAX(種別) AS 種別MAX")
        sql.AppendLine("FROM")
        sql.AppendLine("  K_開示拠点")

        Kr_M = New ADODB.Recordset
        With Kr_M
            .Open(sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
            Try
                ' The new 種別 is one above the largest in the table. An empty table gives 1.
                MaxID = If(IsDBNull(.Fields("種別MAX").Value), 0, .Fields("種別MAX").Value) + 1
            Finally
                .Close()
                Kr_M = Nothing
            End Try
        End With

        sql = New System.Text.StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  *")
        sql.AppendLine("FROM")
        sql.AppendLine("  K_開示拠点")
        sql.AppendLine("WHERE")
        sql.AppendLine("  種別 = " & Code.ToString)
        sql.AppendLine("ORDER BY")
        sql.AppendLine("  表示順番")

        Kr_K = New ADODB.Recordset
        With Kr_K
            .Open(sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
            Try
                Do Until .EOF

                    sql = New System.Text.StringBuilder
                    sql.AppendLine("SELECT")
                    sql.AppendLine("  *")
                    sql.AppendLine("FROM")
                    sql.AppendLine("  K_開示拠点")
                    sql.AppendLine("WHERE")
                    ' Looks for a row already stored under the new 種別 with the same 表示順番. If one
                    ' exists it is overwritten, and if not, AddNew creates it.
                    sql.AppendLine("  表示順番 = " & .Fields("表示順番").Value)
                    sql.AppendLine("  AND 種別 = " & MaxID)

                    Kr_M = New ADODB.Recordset
                    With Kr_M
                        .Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
                        Try
                            If .EOF Then
                                .AddNew()
                            End If
                            ' A source row with a negative Code is the group's name row. Its copy
                            ' gets Code -MaxID and the new name, which keeps the negative-Code
                            ' rule that the name lookup above relies on. Every other row gets a
                            ' fresh Code from MGroupMAXID.
                            If Kr_K.Fields("Code").Value < 0 Then
                                .Fields("Code").Value = CInt(MaxID * -1)
                                .Fields("グループ名").Value = newCode
                            Else
                                .Fields("Code").Value = MGroupMAXID()

                                .Fields("グループ名").Value = Kr_K.Fields("グループ名").Value
                            End If
                            .Fields("グループデータ").Value = Kr_K.Fields("グループデータ").Value
                            .Fields("種別").Value = MaxID
                            .Fields("表示順番").Value = Kr_K.Fields("表示順番").Value
                            .Fields("グループ名_2").Value = Kr_K.Fields("グループ名_2").Value
                            .Fields("分類").Value = Kr_K.Fields("分類").Value

                            .Update()
                            ' The source recordset moves on only after the update has succeeded,
                            ' inside the inner Try.
                            Kr_K.MoveNext()
                        Finally
                            .Close()
                            Kr_M = Nothing
                        End Try
                    End With
                Loop
            Finally
                .Close()
                Kr_K = Nothing
            End Try
        End With
    End Sub
#End Region

#Region "TreeView チェックイベントプロシージャ"
    Private Sub TreeView1_AfterCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles TreeView1.AfterCheck
        '子ノードが存在し、チェック状態が変わる場合は、親ノードのチェック状態を変える
        If e.Action <> Windows.Forms.TreeViewAction.Unknown Then
            Dim selectedNode As TreeNode
            selectedNode = e.Node

            '親ノードが存在している場合
            Try
                Dim parNode As TreeNode = selectedNode.Parent

                'チェックされているとき
                If Not parNode Is Nothing Then
                    ' For a node that has a parent, both paths end without changing anything. Only
                    ' nodes without a parent pass their state down.
                    If parNode.Checked = True And selectedNode.Checked = False Then
                        Return
                    End If

                Else
                    '子ノードが存在する場合
                    If selectedNode.Nodes.Count > 0 Then
                        '子ノードのチェック状態を変える場合
                        'すべての子ノードを同じ状態にする
                        Call CheckChildNodes(selectedNode, selectedNode.Checked)
                    End If
                End If
            Catch
            End Try
        Else
            Exit Sub
        End If
    End Sub

    Private Sub CheckChildNodes(ByVal vnode As TreeNode, ByVal vchecked As Boolean)
        Dim nd As TreeNode
        ' Recurses depth-first, so every descendant at any depth ends with the same checked state
        ' as the starting node.
        For Each nd In vnode.Nodes
            nd.Checked = vchecked
            '子ノードが存在する場合
            If nd.Nodes.Count > 0 Then
                'すべての子ノードを同じ状態にする
                Call CheckChildNodes(nd, vchecked)
            End If
        Next nd

    End Sub
#End Region
End Class
