' Edits the group master table M_グループ就労 from a form that pairs a node tree with a grid (EditGrid)
' laid out in column triples, where the third column of each triple is the visible one. Tree nodes
' dragged onto a grid cell select that cell and hand over to the btnKeiriIns button. The copy
' button duplicates a whole group under a new 種別 value and a unique name. The combo boxes write
' 就労分類 and 事業所名 straight back to the database through the shared DB connection, keyed on
' EditCodeType. A group's header row is the one whose Code is the negated 種別, and other rows are
' ordered by 表示順番.
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB

Partial Friend Class frmMas_GroupSyurou
    Inherits System.Windows.Forms.Form
#Region " メンバー "
	
	'グループマスタエディットタイプ

    '売上 / 営業利益入力
    Private Structure COL_INFOMATION
        Dim ColCode As String
        Dim ColName As String
        Dim ColBreakedown As String
    End Structure

    Private Enum enumMoveButton As Integer
        Left
        Right
    End Enum

#End Region

#Region "グループコピー"

    Private Sub btnAllOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllOpen.Click
        ' An empty tree is left alone. The Expand field records the current state, so each click
        ' flips between expand-all and collapse-all and restyles the button to match.
        If Me.TreeView1.Nodes.Count > 0 Then
            If Me.Expand = False Then
                ' The tree is hidden while it expands, so the control does not repaint node by
                ' node; scrolling to the first node then puts the view back at the top.
                Me.TreeView1.Visible = False
                Me.TreeView1.BeginUpdate()
                Me.TreeView1.ExpandAll()
                Me.TreeView1.Nodes(0).EnsureVisible()
                Me.TreeView1.EndUpdate()
                Me.TreeView1.Visible = True
                Me.Expand = True
                Me.btnAllOpen.Text = "全てたたむ"
                Me.btnAllOpen.BackColor = System.Drawing.SystemColors.Highlight
                Me.btnAllOpen.ForeColor = System.Drawing.SystemColors.Window
            Else
                Me.TreeView1.Visible = False
                Me.TreeView1.SuspendLayout()
                Me.TreeView1.CollapseAll()
                Me.TreeView1.Nodes(0).EnsureVisible()
                Me.TreeView1.ResumeLayout()
                Me.TreeView1.Visible = True
                Me.Expand = False
                Me.btnAllOpen.Text = "全て展開"
                Me.btnAllOpen.BackColor = System.Drawing.SystemColors.Control
                Me.btnAllOpen.ForeColor = System.Drawing.SystemColors.ControlText
            End If
        End If
    End Sub
    Private Sub optPaperSize_A4V_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPaperSize_A4V.CheckedChanged
        If optPaperSize_A4V.Checked = True Then
            ' Each paper-size option passes its own fixed index to PaperImage, and only when it
            ' becomes checked, because CheckedChanged also fires for the option being cleared.
            PaperImage(0)
        End If
    End Sub

    Private Sub optPaperSize_A3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPaperSize_A3.CheckedChanged
        If Me.optPaperSize_A3.Checked = True Then
            PaperImage(2)
        End If
    End Sub

    Private Sub EditGrid_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles EditGrid.CellPainting
        ' Only row-header cells (column index -1) on data rows are painted here. The default
        ' painting runs first, and the 1-based row number is then drawn right-aligned inside the
        ' bounds inset by 2 px, so row index 0 shows "1".
        If e.ColumnIndex < 0 And e.RowIndex >= 0 Then
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)

            Dim indexRect As Rectangle = e.CellBounds
            indexRect.Inflate(-2, -2)

            TextRenderer.DrawText(e.Graphics, _
            (e.RowIndex + 1).ToString(), _
            e.CellStyle.Font, _
            indexRect, _
            e.CellStyle.ForeColor, _
            TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
            ' Marks the cell as handled so the default header painting does not draw over the
            ' number.
            e.Handled = True
        End If
    End Sub

#Region "DragDropを処理する"
    '
    'ドラッグ処理を開始する
    '
    Private Sub TreeView1_ItemDrag(ByVal sender As System.Object, ByVal e As ItemDragEventArgs) Handles TreeView1.ItemDrag
        '選択されたノードをドラッグする
        Dim tv As TreeView = CType(sender, TreeView)
        ' The dragged node becomes the tree's selected node before the drag starts, so code run on
        ' drop can find it through SelectedNode.
        tv.SelectedNode = CType(e.Item, TreeNode)
        tv.Focus()
        tv.DoDragDrop(e.Item, DragDropEffects.All)
    End Sub

    '
    'ドラッグされているとき
    '
    Private Sub EditGrid_DragEnter(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles EditGrid.DragEnter
        'ドラッグされているデータがTreeNodeか調べる
        If e.Data.GetDataPresent(GetType(System.Windows.Forms.TreeNode)) Then
            'TreeNodeならば、コピーとする
            e.Effect = DragDropEffects.All
        Else
            'TreeNodeでなければ、受け入れない
            e.Effect = DragDropEffects.None
        End If
    End Sub
    '
    'ドラッグされたとき
    '
    Private Sub EditGrid_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles EditGrid.DragDrop
        ' The drop is handled only when TreeNode data is present, which matches the DragEnter
        ' check.
        Dim dgv As DataGridView = CType(sender, DataGridView)

        If e.Data.GetDataPresent(GetType(System.Windows.Forms.TreeNode)) Then
            'TreeNodeデータでよいか調べる

            '座標からDataGridVieのセルを取得する
            Dim pt As Point = dgv.PointToClient(New Point(e.X, e.Y))
            ' e.X and e.Y are screen coordinates, so they are converted to grid client coordinates
            ' before hit testing. A drop on a header or empty area gives index -1 and is ignored.
            Dim ci_x As Integer = EditGrid.HitTest(pt.X, pt.Y).ColumnIndex
            Dim ri_y As Integer = EditGrid.HitTest(pt.X, pt.Y).RowIndex


            '１つのセルを選択する
            If ci_x >= 0 And ri_y >= 0 Then
                EditGrid(ci_x, ri_y).Selected = True
                ' The drop does no insertion itself. It marks the target cell and raises
                ' btnKeiriIns's Click, so a drop behaves the same as pressing that button with the
                ' dropped-on cell selected.
                btnKeiriIns.PerformClick()
            End If

        End If
    End Sub

#End Region


#Region "コピー"

    Private Sub btnVotesCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVotesCopy.Click

        FrameTop.Enabled = True
        TreeView1.Enabled = True

        Dim SelectColIndex As Integer
        Dim SelectRowIndex As Integer

        Dim SautoFlag As Boolean = False
        Dim MsgDisp As Boolean = False
        Dim CopyOK As Boolean = False
        Dim onceFlag As Boolean = False

        ' (index + 1) Mod 3 = 0 holds for columns 2, 5, 8 and so on, the visible column of each
        ' triple. If the current cell is not in one of those, cell (2, 1) is selected.
        If (EditGrid.CurrentCell.ColumnIndex + 1) Mod 3 = 0 And EditGrid.CurrentCell.ColumnIndex <> 0 Then
        Else : EditGrid(2, 1).Selected = True
        End If

        SelectColIndex = EditGrid.CurrentCell.ColumnIndex   '選択された列番号
        SelectRowIndex = EditGrid.CurrentCell.RowIndex      '選択された行番号
        ' With no current row in GroupGrid there is nothing to copy, so the handler stops before
        ' asking.
        If GroupGrid.CurrentCell Is Nothing Then
            Exit Sub
        End If

        ' GroupGrid column 1 supplies the name shown in the confirmation, and column 0 supplies
        ' the code passed to CopyMGroup.
        If MessageBox.Show(Me, _
                           "「" & _
                           Trim(CType(GroupGrid(1, GroupGrid.CurrentCell.RowIndex).Value(), String)) & _
                           "」 をコピーします。よろしいですか？", _
                           Me.Text, _
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
            'データコピー
            Call CopyMGroup(CType(GroupGrid(0, GroupGrid.CurrentCell.RowIndex).Value(), String))
            ' Reloads the group list with an empty search string so the new copy shows up.
            GroupGridDisp("")
        End If

        If SautoFlag Then
            Call EditGridEntry()      '一覧作成：ただしコントロールは使用不可
        End If
        If MsgDisp Then
            ' Clamps the saved row and column to the grid's current size before reselecting,
            ' because rebuilding the list can leave fewer rows or columns.
            If SelectRowIndex > EditGrid.RowCount - 1 Then
                SelectRowIndex = EditGrid.RowCount - 1
            End If

            If SelectColIndex > EditGrid.ColumnCount - 1 Then
                SelectColIndex = EditGrid.ColumnCount - 1
            End If
            EditGrid.Item(SelectColIndex, SelectRowIndex).Selected = True

        End If
        ' Raises the form-level CountEditFlag after every click, whether or not the copy was
        ' confirmed.
        CountEditFlag = True
    End Sub

    '
    '指定グループのコピー（クエリーで対応が良いのかもしれないが）
    '
    Private Sub CopyMGroup(ByVal Code As String)
        Dim RecSet As Recordset
        Dim cnt As Integer
        Dim FindFlag As Boolean
        Dim NewName As String
        Dim NewRecSet As Recordset
        Dim NewSyuSyubetu As Integer
        Dim SakiSet As Recordset
        Dim sql As New System.Text.StringBuilder()

        sql.AppendLine("SELECT")
        sql.AppendLine("  グループ名")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_グループ就労")
        sql.AppendLine("WHERE")
        ' Code is the group's 種別 value. The group's header row stores the negated value in Code,
        ' so group 5 is found at Code = -5.
        sql.AppendLine("  Code = " & (CDbl(Code) * -1).ToString())

        'データ存在チェックと新規名称の決定
        NewRecSet = New ADODB.Recordset
        NewRecSet.Open(sql.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Dim BaseName As String
        Try
            ' The new name is the source name (or "" when null) followed by コピー, so group "A"
            ' becomes "Aコピー".
            NewName = IIf(IsDBNull(NewRecSet.Fields("グループ名").Value), "", NewRecSet.Fields("グループ名").Value) & "コピー"
            BaseName = NewName
        Finally
            NewRecSet.Close()
            NewRecSet = Nothing
        End Try

        FindFlag = False
        cnt = 0
        ' Keeps trying names until none matches an existing row: "Aコピー", then "Aコピー (1)", "Aコピー
        ' (2)" and so on. The numbered names are always built from BaseName, so suffixes never
        ' pile up.
        Do Until FindFlag
            ' グループ名の一致があるかＣｈｅｃｋ
            sql = New System.Text.StringBuilder()
            sql.AppendLine("SELECT")
            sql.AppendLine("  グループ名")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_グループ就労")
            sql.AppendLine("WHERE")
            ' Embedded double quotes are doubled so the name stays a single quoted literal.
            sql.AppendLine("  グループ名 = """ & NewName.Replace("""", """""") & """")

            RecSet = New ADODB.Recordset
            RecSet.Open(sql.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
            Try
                If Not RecSet.EOF Then
                    cnt = cnt + 1
                    NewName = BaseName & " (" & CStr(cnt) & ")"
                Else
                    FindFlag = True
                End If
            Finally
                RecSet.Close()
                RecSet = Nothing
            End Try

        Loop

        'MAXコード
        sql = New System.Text.StringBuilder()
        sql.AppendLine("SELECT")
        sql.AppendLine("  MAX(種別) AS 種別MAX")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_グループ就労")

        RecSet = New ADODB.Recordset
        RecSet.Open(sql.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Try
            ' The new group takes the largest existing 種別 plus one, or 1 when the table is empty
            ' (MAX gives null). A maximum of 7 therefore makes the copy group 8.
            NewSyuSyubetu = CInt(If(IsDBNull(RecSet.Fields("種別MAX").Value), 0, RecSet.Fields("種別MAX").Value) + 1)
        Finally
            RecSet.Close()
            RecSet = Nothing
        End Try

        '対象データ取得
        sql = New System.Text.StringBuilder()
        sql.AppendLine("SELECT")
        sql.AppendLine("  *")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_グループ就労")
        sql.AppendLine("WHERE")
        sql.AppendLine("  種別 = " & Code.ToString())
        sql.AppendLine("ORDER BY")
        sql.AppendLine("  表示順番")

        RecSet = New ADODB.Recordset
        RecSet.Open(sql.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

        Try
            ' Source rows are read in 表示順番 order, and each one is written to the row with the same
            ' 表示順番 under the new 種別.
            Do Until RecSet.EOF
                sql = New System.Text.StringBuilder()

                sql.AppendLine("SELECT")
                sql.AppendLine("  *")
                sql.AppendLine("FROM")
                sql.AppendLine("  M_グループ就労")
                sql.AppendLine("WHERE")
                sql.AppendLine("  表示順番 = " & RecSet.Fields("表示順番").Value)
                sql.AppendLine("  AND 種別 = " & CStr(NewSyuSyubetu))

                SakiSet = New ADODB.Recordset
                ' The target is opened with a keyset cursor and pessimistic locking so it can be
                ' written. A new row is added only when none exists yet; otherwise the existing
                ' row is overwritten.
                SakiSet.Open(sql.ToString(), DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
                'データ追加
                Try

                    If SakiSet.EOF Then
                        SakiSet.AddNew()
                    End If

                    ' A negative Code marks the header row, which gets Code = -NewSyuSyubetu and
                    ' the unique new name. Every other row gets a fresh ID from MGroupMAXID and
                    ' keeps its own name.
                    If RecSet.Fields("Code").Value < 0 Then
                        SakiSet.Fields("Code").Value = (NewSyuSyubetu * -1)
                        SakiSet.Fields("グループ名").Value = NewName
                    Else
                        SakiSet.Fields("Code").Value = MGroupMAXID()
                        SakiSet.Fields("グループ名").Value = RecSet.Fields("グループ名").Value
                    End If
                    SakiSet.Fields("事業所名").Value = RecSet.Fields("事業所名").Value
                    SakiSet.Fields("就労分類").Value = RecSet.Fields("就労分類").Value
                    SakiSet.Fields("用紙サイズ").Value = RecSet.Fields("用紙サイズ").Value
                    SakiSet.Fields("グループデータ").Value = RecSet.Fields("グループデータ").Value
                    SakiSet.Fields("種別").Value = NewSyuSyubetu
                    SakiSet.Fields("表示順番").Value = RecSet.Fields("表示順番").Value
                    SakiSet.Fields("グループ名_2").Value = RecSet.Fields("グループ名_2").Value
                    SakiSet.Fields("印刷タイトル").Value = RecSet.Fields("印刷タイトル").Value
                    SakiSet.Update()

                    ' Advances the source before the target recordset is closed in Finally. If a
                    ' write throws, the exception leaves the loop, and the outer Finally still
                    ' closes the source.
                    RecSet.MoveNext()

                Finally
                    SakiSet.Close()
                    SakiSet = Nothing
                End Try
            Loop
        Finally
            RecSet.Close()
            RecSet = Nothing
        End Try
    End Sub


#End Region

#End Region

#Region "スプレット設定"

    ''' <summary>
    ''' TreeViewでチェックが変更されたときの処理
    ''' eventExampleEventArgsパラメータでNode、Actionが変更される。
    ''' </summary>
    Private Sub TreeView1_AfterCheck(ByVal sender As Object, ByVal e As TreeViewEventArgs) Handles TreeView1.AfterCheck

        '処理前なのか処理後なのか？ / 無視
        If e.Action <> TreeViewAction.Unknown Then
            '処理後の処理

            'チェックされたノード
            Dim mynode As TreeNode = e.Node

            ' Any exception while walking parent and child nodes is swallowed, so a check change
            ' never raises an error to the user.
            Try
                Dim pnode As TreeNode = mynode.Parent

                If pnode IsNot Nothing Then
                    '親ノードあり
                    'チェックされたノードの親ノードのチェックが ON かつ 子ノードのチェックが OFF なら戻る
                    If pnode.Checked = True And mynode.Checked = False Then
                        ' Unchecking a child whose parent is still checked is left as is, and the
                        ' handler stops here.
                        Exit Sub
                    End If

                Else
                    '親ノードなし
                    If mynode.Nodes.Count > 0 Then
                        ' Only root nodes push their state down: checking or unchecking a root
                        ' sets every node below it. Those Checked assignments raise AfterCheck
                        ' again with action Unknown, which the outer test ignores, so the handler
                        ' does not run once per descendant.
                        CheckChildNodes(mynode, mynode.Checked)
                    End If

                End If
            Catch

            End Try

        End If

    End Sub

    Private Sub CheckChildNodes(ByVal vnode As TreeNode, ByVal vchecked As Boolean)

        ' Recurses depth-first, so every descendant at any depth receives vchecked.
        For Each myNode As TreeNode In vnode.Nodes
            myNode.Checked = vchecked
            If myNode.Nodes.Count > 0 Then
                CheckChildNodes(myNode, vchecked)
            End If
        Next
    End Sub


    'グループマスタデータ削除：ただし新規時の不可とする
    Private Sub GroupDataDelete()
        Dim RecSet As Recordset

        Dim sql As New System.Text.StringBuilder()
        ' グループマスタでコードおよび表示順が０となっている場合は削除

        sql.AppendLine("SELECT")
        sql.AppendLine(" *")
        sql.AppendLine("FROM")
        sql.AppendLine(" M_グループ就労")
        sql.AppendLine("WHERE")
        ' Only rows with a positive Code and 表示順番 below 1 are selected. Header rows have a
        ' negative Code, so they are never removed here.
        sql.AppendLine("  Code > 0 ")
        sql.AppendLine(" AND 表示順番 < 1 ")


        RecSet = New ADODB.Recordset
        RecSet.Open(sql.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Try
            ' The SELECT only decides whether anything matches. The rows themselves are removed by
            ' a separate DELETE with the same condition, and the user is warned once.
            If Not RecSet.EOF Then
                sql = New System.Text.StringBuilder()
                sql.AppendLine("DELETE")
                sql.AppendLine("FROM")
                sql.AppendLine("  M_グループ就労")
                sql.AppendLine("WHERE")
                sql.AppendLine("  Code > 0 ")
                sql.AppendLine(" AND 表示順番 < 1 ")

                ' --排他
                Dim cm As ADODB.Command = New ADODB.Command()
                cm.ActiveConnection = DB
                cm.CommandText = sql.ToString()
                cm.Execute()

                MessageBox.Show(Me, "不明な設定がありましたので削除しました。", _
                                Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Finally
            RecSet.Close()
        End Try
    End Sub

    'グループマスタ列削除
    Private Sub ColDelete(ByVal Code As Integer, ByVal Col_i As Integer)
        Dim RecSet As Recordset
        Dim TargetSeq As Integer
        Dim MaxSeq As Integer
        Dim seq As Integer
        Dim NewRecSet As Recordset

        Dim sql As New System.Text.StringBuilder()

        sql.AppendLine("SELECT")
        sql.AppendLine("  表示順番")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_グループ就労")
        sql.AppendLine("WHERE")
        sql.AppendLine("  Code = " & CStr(Code))

        RecSet = New ADODB.Recordset
        RecSet.Open(sql.ToString(), DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
        Try
            '表示順番
            If Not RecSet.EOF Then
                ' TargetSeq stays 0 when no row has this Code.
                TargetSeq = CInt(RecSet.Fields("表示順番").Value)
            End If
        Finally
            RecSet.Close()
            RecSet = Nothing
        End Try

        ' The highest display position is read before the delete, so it bounds the renumbering
        ' that follows.
        MaxSeq = MGroupMAXPage()
        Dim cm As ADODB.Command

        '指定コード削除
        sql = New System.Text.StringBuilder()
        sql.AppendLine("DELETE")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_グループ就労")
        sql.AppendLine("WHERE")
        sql.AppendLine("  Code = " & CStr(Code))

        cm = New ADODB.Command()
        cm.ActiveConnection = DB
        cm.CommandText = sql.ToString()
        ' --排他
        cm.Execute()

        '順番つめ
        sql = New System.Text.StringBuilder()
        sql.AppendLine("SELECT")
        sql.AppendLine("  表示順番")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_グループ就労")
        sql.AppendLine("WHERE")
        sql.AppendLine("  種別 = " & CStr(EditCodeType))
        sql.AppendLine("  AND 種別=" & EditCodeType.ToString)

        NewRecSet = New ADODB.Recordset
        NewRecSet.Open(sql.ToString(), DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

        ' Moves each later column one place left after the deleted one. With TargetSeq 2 and
        ' MaxSeq 6, positions 3, 4 and 5 become 2, 3 and 4. Going in ascending order means each
        ' number has already been vacated when it is reused.
        For seq = CInt(TargetSeq + 1) To CInt(MaxSeq - 1)
            ' The filter narrows the recordset to a single position, and only the first matching
            ' record is decremented.
            NewRecSet.Filter = "表示順番 = " & CStr(seq)

            If Not NewRecSet.EOF Then
                NewRecSet.Fields("表示順番").Value = CInt(NewRecSet.Fields("表示順番").Value) - 1
                NewRecSet.Update()
            End If
        Next
        NewRecSet.Close()
        NewRecSet = Nothing

        ' After renumbering, the grid is redrawn for the current group with column Col_i
        ' reselected.
        EditGrid(Col_i, 0).Selected = True
        EditGridView(CStr(EditCodeType))

    End Sub

    Private Sub EditGrid_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditGrid.Enter
        Dim dgv As DataGridView = CType(sender, DataGridView)

        For Each col As DataGridViewColumn In dgv.Columns
            ' Sorting is switched off on every column each time the grid gets focus, because
            ' sorting would break the fixed row and column triple layout.
            col.SortMode = DataGridViewColumnSortMode.NotSortable
        Next col

    End Sub
    '
    '集計タイトルパネルの描画
    '
    Private Sub PanelSyukeiTitle_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelSyukeiTitle.Paint
        ' The 3D border is drawn over the area being repainted.
        ControlPaint.DrawBorder3D(e.Graphics, e.ClipRectangle, Border3DStyle.Raised)

    End Sub
    '
    '集計パネルの描画
    '
    Private Sub PanelSyuukei_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelSyuukei.Paint
        ControlPaint.DrawBorder3D(e.Graphics, e.ClipRectangle, Border3DStyle.Raised)

    End Sub

#End Region

#Region "検索機能"

    '
    '検索ボタンが押された時の処理
    '
    Private Sub ButtonSearch_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSearch.Click

        Dim SearchStr As String = TextBoxSearch.Text.Trim

        ' The group list is reloaded only when the trimmed text differs from the previous search,
        ' so pressing Enter again with the same text does nothing.
        If Me.BeforeSearch <> SearchStr Then
            GroupGridDisp(SearchStr)
        End If

        Me.BeforeSearch = SearchStr

    End Sub


    '
    '検索テキストボックスでキーが押された時の処理
    '
    Private Sub TextBoxSearch_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxSearch.KeyPress

        If e.KeyChar = ChrW(Keys.Return) Then '[Enter]キーが押された時

            ' Enter runs the search through the button, and marking the key handled stops the
            ' default Enter handling in the text box.
            Me.ButtonSearch.PerformClick()
            e.Handled = True

        End If

    End Sub

#End Region


    '*****************************************************************************
    '                     COMBOBOXイベント処理　
    '*****************************************************************************

#Region "就労分類"
    Private Sub ComboBoxSyurouBunrui_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ComboBoxSyurouBunrui.DrawItem
        e.DrawBackground()

        Dim cmb As ComboBox = CType(sender, ComboBox)

        '表示するテキストとフォントを決定する
        Dim txt As String
        ' Index -1 means the edit portion is being drawn, so the combo's own text is used.
        If e.Index > -1 Then
            txt = cmb.Items(e.Index).ToString()
        Else
            txt = cmb.Text
        End If

        Dim fnt As New Font(cmb.Font.FontFamily, cmb.Font.Size)
        Dim b As New SolidBrush(e.ForeColor)

        ' Centres the text vertically: the offset is half of the bounds height minus the measured
        ' text height.
        Dim y As Single = (e.Bounds.Height - e.Graphics.MeasureString(txt, fnt).Height) / 2

        e.Graphics.DrawString(txt, fnt, b, _
            e.Bounds.X, e.Bounds.Y + y)

        '後始末
        fnt.Dispose()
        b.Dispose()

        e.DrawFocusRectangle()
    End Sub

    Private Sub ComboBoxSyurouBunrui_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxSyurouBunrui.Leave
        ' 就労分類

    End Sub

    Private Sub ComboBoxSyurouBunrui_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxSyurouBunrui.SelectionChangeCommitted
        ' 就労分類

    End Sub

    Private Sub ComboBoxSyurouBunrui_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBoxSyurouBunrui.KeyPress
        ' 就労分類
        Dim CmbBox As ComboBox = CType(sender, ComboBox)


        If e.KeyChar = ChrW(Keys.Return) Then
            ' Enter moves focus forward to the next tab stop, wrapping around, and is swallowed.
            Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
            e.Handled = True

        End If
    End Sub

    '
    '事業所名
    '
    Private Sub ComboBoxJigyousyo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBoxJigyousyo.KeyPress
        '事業所コード　入力チェック
        Dim CmbBox As ComboBox = CType(sender, ComboBox)
        Dim KeyAsc As Integer

        KeyAsc = Asc(e.KeyChar)
        ' Enter does nothing extra in view mode. In other modes it selects grid cell (2, 0) and
        ' moves focus on.
        If KeyAsc = 13 Then
            If Mode_State = MODE_VIEW Then
            Else
                EditGrid(2, 0).Selected = True
                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                e.Handled = True
            End If
        Else
            'Masterの文字数を取得　※文字数チェックはコントロール側で行っている
            KeyAsc = ModuleKeys.InputMaxLength(CmbBox.Text, CmbBox.MaxLength, KeyAsc)
        End If
        ' Writes the possibly replaced key code back as a character, so other keys pass through
        ' unchanged.
        e.KeyChar = Chr(KeyAsc)
        If KeyAsc = 0 Then
            e.Handled = True
        End If
    End Sub

    '
    '事業所名
    '
    Private Sub ComboBoxJigyousyo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxJigyousyo.Leave
        '事業所コード　
        Dim CmbBox As ComboBox = CType(sender, ComboBox)     '事業所コード格納用

        '項目の設定
        If Me.EditCodeType <> 0 Then
            Dim RecSet As ADODB.Recordset

            Dim sql As New System.Text.StringBuilder()
            sql.AppendLine("SELECT")
            sql.AppendLine("  事業所名")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_グループ就労")
            sql.AppendLine("WHERE")
            ' The company name lives on the group's header row: Code = -種別, same 種別, 表示順番 0.
            ' EditCodeType 4 therefore targets Code -4.
            sql.AppendLine("  Code = " & ((Me.EditCodeType * -1)).ToString())
            sql.AppendLine("  AND 種別 = " & Me.EditCodeType.ToString())
            sql.AppendLine("  AND 表示順番 = 0")

            RecSet = New ADODB.Recordset
            RecSet.Open(sql.ToString(), DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

            Try
                ' The combo text is saved every time focus leaves, whether or not it changed.
                RecSet.Fields("事業所名").Value = CmbBox.Text
                RecSet.Update()
            Finally
                RecSet.Close()
            End Try
        End If
    End Sub
    '
    'enablechnagedイベント処理（就労分類）
    '
    Private Sub ComboBoxSyurouBunrui_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxSyurouBunrui.EnabledChanged
        Dim CmbBox As ComboBox = DirectCast(sender, ComboBox)

        If CmbBox.Enabled = True Then
            CmbBox.BackColor = SystemColors.Window
        Else
            CmbBox.BackColor = SystemColors.Control
        End If
    End Sub


    Private Sub ButtonSyurouBunruiEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonSyurouBunruiEdit.Click
        Dim sbfrmMas_GroupSyurouEdit As New frmMas_GroupSyurouEdit

        ' The combo list is reloaded only when the edit dialog returns OK. The previous index is
        ' restored if it still falls inside the new list; otherwise the selection is whatever the
        ' reload left.
        If sbfrmMas_GroupSyurouEdit.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim SelectedIndex As Integer

            SelectedIndex = Me.ComboBoxSyurouBunrui.SelectedIndex

            SetComboBoxSyurouBunrui()

            If SelectedIndex < Me.ComboBoxSyurouBunrui.Items.Count Then
                Me.ComboBoxSyurouBunrui.SelectedIndex = SelectedIndex
            End If

        End If
    End Sub

#End Region

    Private Sub EditGrid_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditGrid.SelectionChanged

    End Sub

    Private Function CheckGoukeiColumn(ByVal ColIndex As Integer) As Boolean
        Dim PageIndex As Integer

        ' Integer division maps any column to the first column of its triple. ColIndex 5 gives
        ' column 3, and ColIndex -1 gives 0 because \ truncates toward zero.
        PageIndex = ColIndex \ 3

        For i As Integer = 0 To EditGrid.RowCount - 1
            ' Returns True as soon as any row of that first column holds "000000", and False for
            ' every other column or an empty grid.
            If EditGrid(PageIndex * 3, i).Value = "000000" Then
                Return True
            End If
        Next

        Return False
    End Function

    Private Sub ComboBoxSyurouBunrui_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxSyurouBunrui.SelectedIndexChanged
        Dim FncFlag As Boolean = False
        Dim SsFlag As Boolean = False
        Dim ColIndex As Integer = -1
        Dim SpdGrid As DataGridView = EditGrid
        Dim sql As System.Text.StringBuilder
        Dim RecSet As ADODB.Recordset

        ' The target column is the current cell's column if there is one, then the first selected
        ' cell's column, and otherwise -1.
        If Not SpdGrid.CurrentCell Is Nothing Then
            ColIndex = SpdGrid.CurrentCell.ColumnIndex
        End If

        If ColIndex < 0 Then
            If SpdGrid.SelectedCells.Count > 0 Then
                ColIndex = SpdGrid.SelectedCells(0).ColumnIndex
            End If
        End If

        ' A real selection on a triple flagged by CheckGoukeiColumn is rejected by clearing the
        ' combo. Setting SelectedIndex to -1 raises this event again, and that second pass goes on
        ' to store the empty item below.
        If (ComboBoxSyurouBunrui.SelectedIndex >= 0) AndAlso CheckGoukeiColumn(ColIndex) Then
            ComboBoxSyurouBunrui.SelectedIndex = -1
            Exit Sub
        End If

        ' Column ColIndex - 2 is the first column of the triple when ColIndex is the visible third
        ' column, and its header text is the group row's Code. A non-numeric header gives -1, and
        ' nothing is written.
        If ColIndex >= 2 Then
            Dim CbData As ModuleComboBox.ComboItem
            Dim MCode As Integer
            Dim MxColIndex As Integer

            'グループコード取得
            If IsNumeric(SpdGrid.Columns(CInt(ColIndex - 2)).HeaderText) Then
                MCode = CInt(SpdGrid.Columns(CInt(ColIndex - 2)).HeaderText)
            Else : MCode = -1
            End If

            If MCode >= 0 Then

                If ComboBoxSyurouBunrui.SelectedIndex >= 0 Then

                    CbData = CType(Me.ComboBoxSyurouBunrui.SelectedItem, ModuleComboBox.ComboItem)
                Else : CbData = New ModuleComboBox.ComboItem("", -1, "")
                End If

                sql = New System.Text.StringBuilder()
                sql.AppendLine("SELECT")
                sql.AppendLine("  就労分類")
                sql.AppendLine("FROM")
                sql.AppendLine("  M_グループ就労")
                sql.AppendLine("WHERE")
                sql.AppendLine("  Code = " & MCode.ToString)
                sql.AppendLine("  AND 種別 = " & Me.EditCodeType.ToString)

                RecSet = New ADODB.Recordset
                RecSet.Open(sql.ToString(), DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
                Try
                    If Not RecSet.EOF Then
                        ' Writes the chosen classification to the row with this Code within the
                        ' current group; if there is no such row, nothing changes.
                        RecSet.Fields("就労分類").Value = CbData.Data

                        RecSet.Update()

                    End If
                Finally
                    RecSet.Close()

                End Try
                ' After saving, the grid is widened if ColTitleSet reports a higher column index.
                ' CInt rounds the division, so a result of 5 gives 5 / 3 = 1.67, which becomes 2.
                ' The grid then needs at least 9 columns, with columns 6 and 7 hidden and column 8
                ' visible.
                MxColIndex = ColTitleSet()
                If MxColIndex >= 2 Then
                    MxColIndex = CInt(MxColIndex / 3)
                    If EditGrid.ColumnCount < CInt((MxColIndex * 3) + 3) Then
                        EditGrid.ColumnCount = CInt((MxColIndex * 3) + 3)
                        EditGrid.Columns.Item(CInt(MxColIndex * 3)).Visible = False
                        EditGrid.Columns.Item(CInt(MxColIndex * 3)).SortMode = DataGridViewColumnSortMode.NotSortable

                        EditGrid.Columns.Item(CInt((MxColIndex * 3) + 1)).Visible = False
                        EditGrid.Columns.Item(CInt((MxColIndex * 3) + 1)).SortMode = DataGridViewColumnSortMode.NotSortable

                        EditGrid.Columns.Item(CInt((MxColIndex * 3) + 2)).Visible = True
                        EditGrid.Columns.Item(CInt((MxColIndex * 3) + 2)).SortMode = DataGridViewColumnSortMode.NotSortable
                    End If
                End If
            End If
        End If
    End Sub

End Class
