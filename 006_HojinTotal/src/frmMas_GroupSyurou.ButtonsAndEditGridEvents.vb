' Drives the group-total maintenance screen: GroupGrid lists the totals stored in M_グループ就労, and
' EditGrid holds the item layout of the chosen total, which the buttons and grid events here
' change. The layout buttons skip their change while Mode_State is MODE_VIEW, and typically turn
' off redraw with SetRedraw, change the layout through a helper, copy entered data into the grid
' with EditGridEntry, restore redraw in a Finally, and then call EditGrid_SelChange. Edit and new
' set Mode_State and CountEditFlag, and GroupCheck clears CountEditFlag when stored group data
' names a facility missing from M_施設情報.
Imports System.Text
Imports ADODB

Partial Friend Class frmMas_GroupSyurou
    Inherits System.Windows.Forms.Form

#Region " 集計名 マスター表示＆検索"
	'=========================================================================
	' 機能　　：　集計名の一覧表示を行う				
	'-------------------------------------------------------------------------
	' 返回値　：　なし
	'-------------------------------------------------------------------------
	' 機能説明：　
	'-------------------------------------------------------------------------
	' 備考　　：　
	'=========================================================================
    Private Sub GroupGridDisp(Optional ByVal strSearch As String = "")
        ' Fills GroupGrid with one row per stored total. Only the header rows of M_グループ就労 are
        ' read, those with a negative Code and 表示順番 0, and they are ordered by 種別. Column 0 gets
        ' 種別, which btnVotesEdit_Click later passes to GroupCheck as the key, and column 1 gets
        ' the name. A non-empty strSearch narrows the list to names that contain it.
        Dim rsItem As Recordset
        Dim strSQL As StringBuilder


        strSQL = New StringBuilder

        strSQL.AppendLine("SELECT")
        strSQL.AppendLine("  Code,")
        strSQL.AppendLine("  グループ名,")
        strSQL.AppendLine("  種別,")
        strSQL.AppendLine("  表示順番")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine("  M_グループ就労")
        strSQL.AppendLine("WHERE")
        strSQL.AppendLine("  Code < 0")
        strSQL.AppendLine("  AND 表示順番 = 0")
        If strSearch <> "" Then
            ' Single quotes are doubled, so a search text ab'c becomes ab''c and stays inside the
            ' literal; % and _ in strSearch are not escaped and keep their LIKE meaning.
            strSQL.AppendLine("  AND グループ名 LIKE '%" & strSearch.Replace("'", "''") & "%'")
        End If
        strSQL.AppendLine("ORDER BY")
        strSQL.AppendLine("  種別")


        rsItem = New Recordset
        ' The recordset is opened before the Try blocks, so a failing query leaves GroupGrid and
        ' its update state untouched; a static read-only cursor is enough for the single forward
        ' pass below.
        rsItem.Open(strSQL.ToString(), DB, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)

        ' BeginControlUpdate is matched by EndControlUpdate in the outer Finally, so the pair
        ' stays balanced even when filling the grid throws.
        Call BeginControlUpdate(GroupGrid)

        Dim newRow As DataGridViewRow
        Try
            ' The DataSource is dropped before Rows.Clear because the rows of a bound grid cannot
            ' be cleared directly; GroupGridTitle then rebuilds the two columns the new rows are
            ' created from.
            GroupGrid.DataSource = Nothing
            GroupGrid.Rows.Clear()

            ' ヘッダー作成
            Call GroupGridTitle()

            GroupGrid.SuspendLayout()
            Try
                With GroupGrid
                    If Not rsItem.EOF Then
                        '明細
                        Do Until rsItem.EOF
                            newRow = New DataGridViewRow

                            ' CreateCells gives the row one cell per current column, so
                            ' GroupGridTitle must have run first for Cells(0) and Cells(1) to
                            ' exist.
                            newRow.CreateCells(GroupGrid)

                            ' Field values are stored as returned, so a Null 種別 or name lands in
                            ' the cell as DBNull.
                            newRow.Cells(0).Value = rsItem.Fields("種別").Value
                            newRow.Cells(1).Value = rsItem.Fields("グループ名").Value

                            GroupGrid.Rows.Add(newRow)

                            rsItem.MoveNext()
                        Loop
                    End If
                End With

            Finally
                ' The Finally closes the recordset even if adding a row fails, and selects the
                ' name cell of the first row so a later edit has a current row; with no rows
                ' nothing is selected.
                rsItem.Close()
                rsItem = Nothing

                ' 行が存在する場合、1行目の集計名セルを選択する
                If GroupGrid.Rows.Count > 0 Then
                    GroupGrid.Item(1, 0).Selected = True
                End If

                GroupGrid.ResumeLayout()

            End Try


            ' Sorting is turned off on every column, so the grid keeps the 種別 order from the query
            ' and header clicks do not reorder the rows.
            Dim cols As DataGridViewColumn
            For Each cols In GroupGrid.Columns
                cols.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            'セルフォント変更
            GroupGrid.DefaultCellStyle.Font = New Drawing.Font(GroupGrid.DefaultCellStyle.Font.FontFamily, 10)

        Finally
            EndControlUpdate(GroupGrid)
        End Try
    End Sub

	'=========================================================================
	' 機能　　：　集計名一覧のヘッダー部を表示する			
	'-------------------------------------------------------------------------
	' 返回値　：　なし
	'-------------------------------------------------------------------------
	' 機能説明：　
	'-------------------------------------------------------------------------
	' 備考　　：　
	'=========================================================================
	Private Sub GroupGridTitle()

		'列見出し
        GroupGrid.ColumnCount = 2
        With GroupGrid
            ' Column 0 only carries the key and is kept hidden. Column 1's width is set again in
            ' the Shown handler once the panel has its final width.
            ' The least width (MinimumWidth 5): .NET raises a smaller Width to it, Mono throws.
            GroupGrid.Columns(0).Width = 5
            GroupGrid.Columns(0).Visible = False
            ' For a grid 300 pixels wide this gives a name column of 280 pixels.
            GroupGrid.Columns(1).Width = GroupGrid.Width - 20

            ' The header of column 0 reads Code, although GroupGridDisp fills that column with 種別.
            .Columns(0).HeaderText = "Code"
            .Columns(1).HeaderText = "集計名"

        End With
	End Sub
#End Region

#Region " フォーム初期処理"

	'=========================================================================
	'　機能　　：　フォームの終了処理を行う
	'-------------------------------------------------------------------------
	' 返回値　：　なし
	'-------------------------------------------------------------------------
	' 機能説明：　
	'-------------------------------------------------------------------------
	' 備考　　：　
	'=========================================================================
    Private Sub frmMas_GroupSyurou_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closing the form opens a new frmSubMenu as a child of the same MDI parent and resets
        ' MaxMDIChild to False.
        MDIFormMain.MDIChildShow(New frmSubMenu, MyBase.MdiParent)
        MaxMDIChild = False
    End Sub

	'=========================================================================
	' 機能　　：　フォームの状態の表示を行う			
	'-------------------------------------------------------------------------
	' 返回値　：　なし
	'-------------------------------------------------------------------------
	' 機能説明：　
	'-------------------------------------------------------------------------
	' 備考　　：　
	'=========================================================================
    Private Sub frmMas_GroupSyurou_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim objMdiClient As System.Windows.Forms.MdiClient
        ' The form is sized to fill the MDI client area, and its panes are laid out from that
        ' area's size.
        objMdiClient = GetMdiClient(Me.MdiParent)

        ' Both divisions give Doubles that are rounded into Long, and (x * 3) / 3 equals x, so
        ' mdiHeight is a quarter of the client width: a client 1200 pixels wide gives 300 for
        ' PanelSyukeiList and 580 for TreeView1.
        Dim mdiWidth As Long = objMdiClient.ClientRectangle.Width / 4
        Dim mdiHeight As Long = (mdiWidth * 3) / 3


        If Not (objMdiClient Is Nothing) Then
            Me.Location = New System.Drawing.Point(0, 0)
            Me.Size = objMdiClient.ClientRectangle.Size
            '左ペーンの項目一覧（グループ集計リスト）のデフォルト幅を設定
            Me.PanelSyukeiList.Width = mdiHeight
            '集計名一覧のグリッド幅指定
            GroupGrid.Columns(1).Width = GroupGrid.Width - 20
            '施設一覧（ツリー）の幅を設定
            Me.TreeView1.Width = mdiHeight * 2 - 20
            '中央ペーンの高さを設定
            Me.MIddlePanel.Height = objMdiClient.ClientRectangle.Height - Me.PanelTopButton.Height - 304 - 30
        End If
    End Sub
#End Region

#Region " 項目追加"

	'=========================================================================
	' 機能　　：　選択行・項目名前詰め処理		
	'-------------------------------------------------------------------------
	' 返回値　：　なし
	'-------------------------------------------------------------------------
	' 機能説明：　
	'-------------------------------------------------------------------------
	' 備考　　：　
	'=========================================================================
    Private Sub btnMoveLeft_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveLeft.Click
        ' MultiSelect is turned off first in this and the other edit handlers, undoing the
        ' column-wide selection that EditGrid_ColumnHeaderMouseClick leaves switched on.
        EditGrid.MultiSelect = False

        ' In MODE_VIEW the layout is left unchanged, but EditGrid_SelChange below is still called.
        If Mode_State <> MODE_VIEW Then
            ' 再描画を無効
            Call SetRedraw(EditGrid.Handle, False)

            ' Redraw is switched back on in the Finally, so a failure in MoveCol or EditGridEntry
            ' still leaves the grid painting; Refresh then repaints what changed while drawing was
            ' off.
            Try
                '選択行・項目名前詰め処理
                MoveCol(enumMoveButton.Left)

                '選択行・項目名前詰め処理時、入力済みデータをグリッドに転送する
                EditGridEntry()

            Finally
                ' 再描画を有効
                Call SetRedraw(EditGrid.Handle, True)
                EditGrid.Refresh()
            End Try
        End If

        EditGrid_SelChange(EditGrid, New System.EventArgs())
    End Sub

	'=========================================================================
	' 機能　　：　選択行・項目名後詰め処理		
	'-------------------------------------------------------------------------
	' 返回値　：　なし
	'-------------------------------------------------------------------------
	' 機能説明：　
	'-------------------------------------------------------------------------
	' 備考　　：　
	'=========================================================================
    Private Sub btnMoveRight_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMoveRiht.Click
        ' Mirrors btnMoveLeft_Click, passing enumMoveButton.Right to MoveCol instead.
        EditGrid.MultiSelect = False

        If Mode_State <> MODE_VIEW Then
            ' 再描画を無効
            Call SetRedraw(EditGrid.Handle, False)

            Try
                '選択行・項目名後詰め処理
                MoveCol(enumMoveButton.Right)

                '選択行・項目名後詰め処理時、入力済みデータをグリッドに転送する
                EditGridEntry()

            Finally
                ' 再描画を有効
                Call SetRedraw(EditGrid.Handle, True)
                EditGrid.Refresh()
            End Try
        End If

        EditGrid_SelChange(EditGrid, New System.EventArgs())
    End Sub

	'=========================================================================
	' 機能　　：　経理項目追加処理			
	'-------------------------------------------------------------------------
	' 返回値　：　なし
	'-------------------------------------------------------------------------
	' 機能説明：　
	'-------------------------------------------------------------------------
	' 備考　　：　
	'=========================================================================
    Private Sub btnKeiriIns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnKeiriIns.Click
        Dim i As Integer
        Dim nodeBeforeSel As System.Windows.Forms.TreeNode

        Dim Votescount As Integer

        ' FrameTop is enabled by btnVotesEdit_Click and btnVotesIns_Click; while it is disabled
        ' the click does nothing at all, not even EditGrid_SelChange.
        If FrameTop.Enabled = False Then
            Exit Sub
        End If

        EditGrid.MultiSelect = False

        If Mode_State <> MODE_VIEW Then
            ' 再描画を無効
            Call SetRedraw(EditGrid.Handle, False)
            Call SetRedraw(TreeView1.Handle, False)

            Try
                ' The checked facilities decide the path: with none checked, one item is added for
                ' the tree's current selection; otherwise one item is added per checked facility,
                ' in tree order.
                Votescount = GetTreeViewCheckCount(TreeView1)

                If Votescount = 0 Then
                    Call KeiriKubunAddIn(0)

                    '集計入力の際、入力済みデータをグリッドに転送する
                    EditGridEntry()
                    ' Exit Try leaves through the Finally, so redraw is restored and
                    ' EditGrid_SelChange still runs; only the tree walk below is skipped.
                    Exit Try
                Else
                    ' When the tree itself has focus, for example after a double-click routed here
                    ' by TreeView1_DoubleClick, checked nodes block the add with a message; Exit
                    ' Sub still runs the Finally but skips EditGrid_SelChange.
                    If Me.ActiveControl Is TreeView1 Then
                        MessageBox.Show(Me, "施設データにチェックがあるため、ｻｰﾋﾞｽ区分の追加はできません。" & vbCrLf & _
                                    "チェックを外すかｻｰﾋﾞｽ区分追加ボタンをクリックしてください。", Me.Text, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End If

                TreeView1.SuspendLayout()

                ' The selection is saved because each checked child is made the selected node
                ' before KeiriKubunAddIn(0) runs, and the original selection is put back
                ' afterwards.
                nodeBeforeSel = TreeView1.SelectedNode
                ' Only root nodes and their direct children are visited: a checked child adds one
                ' item and is unchecked, while a checked root adds nothing and is only unchecked.
                ' Example: root A with children A1 and A2 checked adds two items, A1 first.
                For Each vNode As System.Windows.Forms.TreeNode In TreeView1.Nodes

                    If vNode.Nodes.Count > 0 Then

                        For i = 0 To vNode.Nodes.Count - 1
                            If vNode.Nodes(i).Checked Then
                                TreeView1.SelectedNode = vNode.Nodes(i)
                                Call KeiriKubunAddIn(0)

                                '経理項目追加処理時、入力済みデータをグリッドに転送する
                                EditGridEntry()
                                vNode.Nodes(i).Checked = False
                            End If
                        Next i
                    End If
                    If vNode.Checked Then vNode.Checked = False
                Next vNode
                ' Every visited check has been cleared by now, so a second click does not add the
                ' same facilities again.
                TreeView1.SelectedNode = nodeBeforeSel

                TreeView1.ResumeLayout()

            Finally
                ' 再描画を有効
                Call SetRedraw(TreeView1.Handle, True)
                ' The tree's redraw is restored before the grid's, and each control is refreshed
                ' right after drawing is switched back on.
                TreeView1.Refresh()

                Call SetRedraw(EditGrid.Handle, True)
                EditGrid.Refresh()
            End Try
        End If

        EditGrid_SelChange(EditGrid, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Counts checked nodes on the second level only, the same nodes btnKeiriIns_Click walks: two
    ''' roots whose children carry one and two checks give 3, while checked roots and deeper nodes
    ''' are not counted. tv is only read, so passing it ByRef has no effect on the caller.
    ''' </summary>
    Private Function GetTreeViewCheckCount(ByRef tv As System.Windows.Forms.TreeView) As Integer
        Dim retval As Integer
        Dim i As Integer

        retval = 0
        For Each vNode As System.Windows.Forms.TreeNode In tv.Nodes

            If vNode.Nodes.Count > 0 Then

                For i = 0 To vNode.Nodes.Count - 1
                    If vNode.Nodes(i).Checked Then
                        retval = retval + 1
                    End If
                Next i
            End If
        Next vNode

        Return retval
    End Function

	'=========================================================================
	' 機能　　：　集計項目追加処理			
	'-------------------------------------------------------------------------
	' 返回値　：　なし
	'-------------------------------------------------------------------------
	' 機能説明：　
	'-------------------------------------------------------------------------
	' 備考　　：　
	'=========================================================================
    Private Sub btnSumIns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSumIns.Click

        ' Same FrameTop check as btnKeiriIns_Click: while it is disabled nothing runs.
        If FrameTop.Enabled = False Then
            Exit Sub
        End If

        EditGrid.MultiSelect = False

        If Mode_State <> MODE_VIEW Then
            '３列、１大項目　なのでselect Caseは不要
            If EditGrid.CurrentCell Is Nothing = False Then
                ' Integer division by 3 gives the current column's group of three: columns 0 to 2
                ' give 0 and take the total, called with 1 where btnKeiriIns_Click passes 0, while
                ' column 4 gives 1 and gets the message.
                If EditGrid.CurrentCell.ColumnIndex \ 3 = 0 Then
                    ' 再描画を無効
                    Call SetRedraw(EditGrid.Handle, False)

                    Try
                        Call KeiriKubunAddIn(1)

                        '集計追加処理時、入力済みデータをグリッドに転送する
                        EditGridEntry()

                    Finally
                        ' 再描画を有効
                        Call SetRedraw(EditGrid.Handle, True)
                        EditGrid.Refresh()
                    End Try


                Else
                    If EditGrid.CurrentCell Is Nothing = False Then
                        MessageBox.Show(Me, "合計は先頭の列に追加してください。", Me.Text, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If
        End If

        ' Runs on every path, including MODE_VIEW and the message case.
        EditGrid_SelChange(EditGrid, New System.EventArgs())
    End Sub

	'=========================================================================
	' 機能　　：　空白項目追加処理		
	'-------------------------------------------------------------------------
	' 返回値　：　なし
	'-------------------------------------------------------------------------
	' 機能説明：　
	'-------------------------------------------------------------------------
	' 備考　　：　
	'=========================================================================
    Private Sub btnSpaceIns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSpaceIns.Click

        If FrameTop.Enabled = False Then
            Exit Sub
        End If

        ' 再描画を無効
        Call SetRedraw(EditGrid.Handle, False)

        Try

            EditGrid.MultiSelect = False

            If Mode_State <> MODE_VIEW Then
                Call BlankAddIn()

                '空白項目追加処理時、入力済みデータをグリッドに転送する
                EditGridEntry()

                ComboBoxSyurouBunrui.Enabled = True
            End If

            ' The paper image is redrawn even in MODE_VIEW; the A4 portrait option maps to
            ' PaperImage(0) and A3 to 2, the same indexes the option handlers below pass, and with
            ' neither checked no image call is made.
            If optPaperSize_A4V.Checked Then
                Call PaperImage(0)
            End If

            If optPaperSize_A3.Checked Then
                Call PaperImage(2)
            End If

            EditGrid_SelChange(EditGrid, New System.EventArgs())

        Finally
            ' 再描画を有効
            Call SetRedraw(EditGrid.Handle, True)
            EditGrid.Refresh()
        End Try

    End Sub
#End Region

#Region " 項目削除・新規 "
	'=========================================================================
	' 機能　　：　項目削除処理	
	'-------------------------------------------------------------------------
	' 返回値　：　なし
	'-------------------------------------------------------------------------
	' 機能説明：　
	'-------------------------------------------------------------------------
	' 備考　　：　
	'=========================================================================
    Private Sub btnItemDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnItemDelete.Click
        If FrameTop.Enabled = False Then
            Exit Sub
        End If

        EditGrid.MultiSelect = False

        ' Guards run in order: disabled FrameTop, MODE_VIEW, then DeleteKeiri; when DeleteKeiri
        ' returns False the grid is left as is and EditGrid_SelChange is not called.
        If Mode_State = MODE_VIEW Then Exit Sub

        If DeleteKeiri() = False Then
            Exit Sub
        End If

        ' 再描画を無効
        Call SetRedraw(EditGrid.Handle, False)

        ' Redraw is off only around EditGridEntry, since DeleteKeiri has already made its change
        ' by this point.
        Try

            '項目削除処理時、入力済みデータをグリッドに転送する
            EditGridEntry()

        Finally
            ' 再描画を有効
            Call SetRedraw(EditGrid.Handle, True)
            EditGrid.Refresh()
        End Try

        EditGrid_SelChange(EditGrid, New System.EventArgs())

    End Sub

	'=========================================================================
	' 機能　　：　集計編集処理
	'-------------------------------------------------------------------------
	' 返回値　：　なし
	'-------------------------------------------------------------------------
	' 機能説明：　
	'-------------------------------------------------------------------------
	' 備考　　：　
	'=========================================================================
    Private Sub btnVotesEdit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnVotesEdit.Click
        Dim newrow As DataGridViewRow
        Dim Code As Integer

        newrow = GroupGrid.CurrentRow

        ' FrameTop and TreeView1 are enabled so the add and delete handlers, which check
        ' FrameTop.Enabled, accept clicks from now on.
        FrameTop.Enabled = True
        TreeView1.Enabled = True

        EditGrid.MultiSelect = False

        Code = 0

        ' CountEditFlag starts True and, within this handler, only GroupCheck can clear it; it
        ' decides the warning at the end.
        CountEditFlag = True

        Mode_State = MODE_EDITION

        FrameTop.Enabled = True
        TreeView1.Enabled = True

        ' 再描画を無効
        Call SetRedraw(EditGrid.Handle, False)

        Try

            ' 集計名呼び出し処理
            If GroupEditIn() = False Then Exit Sub

            ' グループデータ削除
            GroupDataDelete()

            ' Column 0 of the current GroupGrid row holds the 種別 loaded by GroupGridDisp, which
            ' GroupCheck uses to find this total's stored group data.
            Call GroupCheck(CStr(GroupGrid(0, GroupGrid.CurrentRow.Index).Value))

        Finally
            ' 再描画を有効
            Call SetRedraw(EditGrid.Handle, True)
            EditGrid.Refresh()
        End Try

        'グリッドにフォーカス設定
        EditGrid.Item(2, 0).Selected = True
        ' Setting Selected raises no CellClick, so the handler is called directly; it takes its
        ' column from CurrentCell, and these arguments only have to pass its check that both
        ' indexes are zero or more.
        EditGrid_CellClick(New Object, New DataGridViewCellEventArgs(2, 0))

        ' False here means GroupCheck met a stored entry with no matching facility.
        If CountEditFlag = False Then
            MessageBox.Show(Me, "集計名の設定と取込みデータが一致していません。", Me.Text, _
                       MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

	'=========================================================================
	' 機能　　：　集計新規入力処理				
	'-------------------------------------------------------------------------
	' 返回値　：　なし
	'-------------------------------------------------------------------------
	' 機能説明：　
	'-------------------------------------------------------------------------
	' 備考　　：　
	'=========================================================================
    Private Sub btnVotesIns_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnVotesIns.Click
        FrameTop.Enabled = True
        TreeView1.Enabled = True

        EditGrid.MultiSelect = False

        ' EditGrid is rebuilt from empty: rows are created while it has two columns, then it grows
        ' to six, and EditGrid_CellsAdded makes cell (2, 0) current once the third column appears,
        ' if no cell is current yet.
        EditGrid.RowCount = 0

        EditGrid.ColumnCount = 2
        EditGrid.RowCount = GRID_MAX_LINES


        EditGrid.ColumnCount = 6
        ' The column widths are set only after all six columns exist.
        Call EditGridWidth(100)

        ' Mode_State switches to MODE_ADD_NEW before EditGrid_SelChange and GroupAddNewIn run.
        Mode_State = MODE_ADD_NEW

        EditGrid_SelChange(EditGrid, New System.EventArgs())

        FrameTop.Enabled = True
        TreeView1.Enabled = True

        '集計新規登録処理
        GroupAddNewIn()

        ' The header inputs are emptied for the new total; setting SelectedIndex to -1 also drops
        ' the combo's selected item, not just its text.
        cmbGroupName.Text = ""
        cmbPrintTitle.Text = ""
        ComboBoxJigyousyo.Text = ""
        ComboBoxSyurouBunrui.Text = ""
        ComboBoxSyurouBunrui.SelectedIndex = -1
        ComboBoxSyurouBunrui.Enabled = True
        txtColTitle2.Text = ""

        EditGrid.Item(2, 0).Selected = True

        ' CountEditFlag is reset so a mismatch found for an earlier total does not carry over.
        CountEditFlag = True

    End Sub

	'=========================================================================
	'　機能　　：　集計削除処理
	'-------------------------------------------------------------------------
	' 返回値　：　なし
	'-------------------------------------------------------------------------
	' 機能説明：　
	'-------------------------------------------------------------------------
	' 備考　　：　
	'=========================================================================
    Private Sub btnVotesDelete_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnVotesDelete.Click
        EditGrid.MultiSelect = False

        ' DeleteGroup performs the whole deletion; only MultiSelect is reset first.
        DeleteGroup()

    End Sub

#End Region

#Region " 画面ボタンクリック"

	'=========================================================================
	' 機能　　：　閉じるボタン処理で終了する
	'-------------------------------------------------------------------------
	' 返回値　：　なし
	'-------------------------------------------------------------------------
	' 機能説明：　
	'-------------------------------------------------------------------------
	' 備考　　：　
	'=========================================================================
    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        '窓を閉じる
        Me.Close()
        '破棄する
        Me.Dispose()
    End Sub

	'=========================================================================
	' 機能　　：　印刷ボタン処理	
	'-------------------------------------------------------------------------
	' 返回値　：　なし
	'-------------------------------------------------------------------------
	' 機能説明：　
	'-------------------------------------------------------------------------
	' 備考　　：　
	'=========================================================================
    Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
        '窓のカーソルを待機カーソルに変更する
        Cursor.Current = Cursors.WaitCursor

        ' ------------------------------------------------------------------------
        ' プログレスバー初期化

        'プログレスバーが表示されていなかったら
        If frmProgress.Visible = False Then
            frmProgress.Text = "集計登録 印刷中"
            frmProgress.lblTitle.Text = "集計登録の印刷を行っています。" & vbCrLf & "しばらくお待ちください。"
            frmProgress.ProgressBar1.Style = ProgressBarStyle.Blocks
            '1つずつ増やすように設定する
            frmProgress.ProgressBar1.Step = 1
            '最小値を０に設定
            frmProgress.ProgressBar1.Minimum = 0
            '最大値を設定
            frmProgress.ProgressBar1.Maximum = 100
            '現在位置を０に設定
            frmProgress.ProgressBar1.Value = 0
            frmProgress.ProgressBar1.Visible = True
            'プログレスバーを表示する
            frmProgress.Show(Me)
            frmProgress.Refresh()
        End If

        ' The template is read from P_XLT\集計名.XLT under the application folder; ClassXlsGroup also
        ' gets the parent form and a new PPLib.frmPreview, and XlsPrint receives frmProgress to
        ' update while it works.
        Dim objPrint As New ClassXlsGroup(My.Application.Info.DirectoryPath & "\P_XLT\集計名.XLT", Me.ParentForm, New PPLib.frmPreview)
        objPrint.XlsPrint(frmProgress)

        ' frmProgress is closed after printing, whether this handler opened it or it was already
        ' showing.
        frmProgress.Close()

        Me.Cursor = Cursors.Default
    End Sub

#End Region

#Region " グリッドダブルクリック イベント"

	'=========================================================================
	' 機能　　：　集計名グリッドのダブルクリックを行う		
	'-------------------------------------------------------------------------
	' 返回値　：　なし
	'-------------------------------------------------------------------------
	' 機能説明：　
	'-------------------------------------------------------------------------
	' 備考　　：　
	'=========================================================================
    Private Sub GroupGrid_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Has no Handles clause; it passes Me as sender and calls btnVotesEdit_Click directly, so
        ' it runs even while btnVotesEdit is disabled, unlike GroupGrid_DoubleClick_1.
        btnVotesEdit_Click(Me, New System.EventArgs())
    End Sub

	'=========================================================================
	' 機能　　：　用紙サイズが選択された時のイメージ表示処理			
	'-------------------------------------------------------------------------
	' 返回値　：　なし
	'-------------------------------------------------------------------------
	' 機能説明：　
	'-------------------------------------------------------------------------
	' 備考　　：　
	'=========================================================================
    Private Sub _optPaperSize_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' The three option handlers have no Handles clause and pass their index 0, 1 or 2 straight
        ' to PaperImage.
        Call PaperImage(0)
    End Sub
    Private Sub _optPaperSize_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call PaperImage(1)
    End Sub
    Private Sub _optPaperSize_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Call PaperImage(2)
    End Sub

	'=========================================================================
	' 機能　　：　集計データEdit上でのキーダウン処理	
	'-------------------------------------------------------------------------
	' 返回値　：　なし
	'-------------------------------------------------------------------------
	' 機能説明：　
	'-------------------------------------------------------------------------
	' 備考　　：　
	'=========================================================================
    ' .NET makes the first shown cell current once the grid has cells, and the code reads CurrentCell
    ' from then on; Mono leaves it empty, so the title cell (2, 0) is made current here.
    Private Sub EditGrid_CellsAdded(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditGrid.RowsAdded, EditGrid.ColumnAdded
        ' In btnVotesIns_Click rows are added while EditGrid has two columns, so this does
        ' nothing; when ColumnCount grows to six, the third ColumnAdded makes (2, 0) current. The
        ' row and column checks keep the indexer from running on a grid too small to hold that
        ' cell.
        If EditGrid.CurrentCell Is Nothing AndAlso EditGrid.RowCount > 0 AndAlso EditGrid.ColumnCount > 2 Then EditGrid.CurrentCell = EditGrid(2, 0)
    End Sub

    Private Sub EditGrid_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles EditGrid.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True

        End If


        ' KeyData includes modifiers, so only a plain Delete matches and Shift+Delete or
        ' Ctrl+Delete do not; the delete handler applies its own FrameTop, mode and DeleteKeiri
        ' checks.
        If e.KeyData = Keys.Delete Then
            ' アクティブセルの内容を削除する処理
            btnItemDelete_Click(Me, New System.EventArgs())
        End If
    End Sub

	'=========================================================================
	' 機能　　：　集計データEditのマウス移動時の処理			
	'-------------------------------------------------------------------------
	' 返回値　：　なし
	'-------------------------------------------------------------------------
	' 機能説明：　
	'-------------------------------------------------------------------------
	' 備考　　：　
	'=========================================================================
    Private Sub EditGrid_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles EditGrid.MouseMove
        Dim objDGV As DataGridView
        Dim cell As System.Windows.Forms.DataGridViewCell

        ' 対象グリッド
        objDGV = CType(sender, DataGridView)

        ' アクティブセル設定
        cell = objDGV.CurrentCell

        Try
            ' The tooltip follows the current cell rather than the cell under the pointer and is
            ' rewritten on every mouse move; any failure, such as no current cell, is swallowed by
            ' the empty Catch and leaves the tooltip unchanged.
            EditGrid.Item(cell.ColumnIndex, cell.RowIndex).ToolTipText = EditGrid.Item(cell.ColumnIndex, cell.RowIndex).Value

        Catch
        End Try

    End Sub

	'=========================================================================
	' 機能　　：　集計データグリッドのセルを選択した時の処理を行う		
	'-------------------------------------------------------------------------
	' 返回値　：　なし
	'-------------------------------------------------------------------------
	' 機能説明：　
	'-------------------------------------------------------------------------
	' 備考　　：　
	'=========================================================================
    Private Sub EditGrid_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles EditGrid.CellClick
        Dim Col_Item As Integer '項目数
        Dim col_i As Integer '列
        Dim row_i As Integer '行
        Dim IntervalCol As Boolean


        EditGrid.MultiSelect = False

        ' Header clicks report a row or column of -1 and are left to
        ' EditGrid_ColumnHeaderMouseClick; the column and row used below come from CurrentCell,
        ' not from e.
        If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then
            col_i = EditGrid.CurrentCell.ColumnIndex
            row_i = EditGrid.CurrentCell.RowIndex
            ' The header two columns to the left of the clicked cell holds a Code: clicking column
            ' 5 reads the header of column 3, and SetColTitle loads the settings from it when it
            ' is numeric.
            If IsNumeric(EditGrid.Columns(col_i - 2).HeaderCell.Value) Then
                Col_Item = If(IsDBNull(EditGrid.Columns(col_i - 2).HeaderCell.Value) = False, EditGrid.Columns(col_i - 2).HeaderCell.Value, 0)
                SetColTitle(col_i)
            Else
                ' A non-numeric header leaves the combo, txtColTitle2 and CheckBreakedown cleared.
                ComboBoxSyurouBunrui.SelectedIndex = -1
                txtColTitle2.Text = ""
                CheckBreakedown.CheckState = CheckState.Unchecked
            End If

            'IntervalCol初期化
            IntervalCol = False

            ' Any row whose value in column col_i - 2 starts with "000000" marks a blank item
            ' column, and then the combo selection is cleared too; 000000 matches, while 00000 is
            ' too short and 001002 does not. The loop stops at the first match, and either way the
            ' combo ends up enabled.
            If col_i >= 2 Then
                For Each objRow As DataGridViewRow In EditGrid.Rows
                    If Not objRow.Cells(col_i - 2).Value Is Nothing Then
                        If objRow.Cells(col_i - 2).Value.ToString().Length >= 6 Then
                            If objRow.Cells(col_i - 2).Value.ToString().Substring(0, 6) = "000000" Then
                                ComboBoxSyurouBunrui.SelectedIndex = -1
                                ComboBoxSyurouBunrui.Enabled = True
                                IntervalCol = True
                                Exit For
                            End If
                        End If
                    End If
                Next
                If IntervalCol = False Then
                    ComboBoxSyurouBunrui.Enabled = True
                End If
            End If

            EditGrid.Item(col_i, row_i).Selected = True
        End If
    End Sub

	'=========================================================================
	' 機能　　：　列ヘッダークリックで列全体を選択する
	'-------------------------------------------------------------------------
	' 返回値　：　なし
	'-------------------------------------------------------------------------
	' 機能説明：　
	'-------------------------------------------------------------------------
	' 備考　　：　
	'=========================================================================
    Private Sub EditGrid_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles EditGrid.ColumnHeaderMouseClick
        Dim col_i As Integer
        Dim i As Integer

        EditGrid.MultiSelect = False

        ' Selecting the first cell with MultiSelect off drops any earlier selection, SetColTitle
        ' loads the column's settings, and then every row of the column is selected with
        ' MultiSelect on, which stays on until another handler here turns it off.
        col_i = e.ColumnIndex
        EditGrid.Item(col_i, 0).Selected = True

        Call SetColTitle(col_i)

        EditGrid.MultiSelect = True
        For i = 0 To EditGrid.RowCount - 1
            EditGrid.Item(col_i, i).Selected = True
        Next
    End Sub

	'=========================================================================
	' 機能　　：　ヘッダーの項目番号から列の設定内容を表示する			
	'-------------------------------------------------------------------------
	' 返回値　：　なし
	'-------------------------------------------------------------------------
	' 機能説明：　
	'-------------------------------------------------------------------------
	' 備考　　：　
	'=========================================================================
    Private Sub SetColTitle(ByVal Col_i As Integer)
        Dim Col_Item As Integer
        Dim rsItem As Recordset
        Dim strSQL As StringBuilder
        Dim TitleString As String
        Dim value As Integer

        ' Code comes from the header two columns to the left, as in EditGrid_CellClick, and the
        ' record must also have EditCodeType in 種別; a non-numeric header skips the query.
        If IsNumeric(EditGrid.Columns(Col_i - 2).HeaderCell.Value) Then
            Col_Item = If(IsDBNull(EditGrid.Columns(Col_i - 2).HeaderCell.Value) = False, EditGrid.Columns(Col_i - 2).HeaderCell.Value, 0)

            strSQL = New StringBuilder

            strSQL.AppendLine("SELECT")
            strSQL.AppendLine("  Code,")
            strSQL.AppendLine("  グループ名,")
            strSQL.AppendLine("  就労分類,")
            strSQL.AppendLine("  グループ名_2,")
            strSQL.AppendLine("  用紙サイズ")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine("  M_グループ就労")
            strSQL.AppendLine("WHERE")
            strSQL.AppendLine("  Code = " & Col_Item)
            strSQL.AppendLine("  AND 種別 = " & EditCodeType.ToString())

            rsItem = New Recordset
            ' A forward-only cursor suffices because at most the first matching record is read.
            rsItem.Open(strSQL.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

            Try
                If Not rsItem.EOF Then
                    ' Null fields are read as empty text; グループ名 goes only into the ComboItem below
                    ' and is not shown by this method.
                    TitleString = If(IsDBNull(rsItem.Fields("グループ名").Value) = False, rsItem.Fields("グループ名").Value.ToString().Trim(), "")
                    txtColTitle2.Text = If(IsDBNull(rsItem.Fields("グループ名_2").Value) = False, rsItem.Fields("グループ名_2").Value.ToString().Trim(), "")
                    ' A negative 用紙サイズ checks CheckBreakedown: -1 checks it, while 0, a positive
                    ' value or Null leaves it unchecked.
                    CheckBreakedown.CheckState = If(If(IsDBNull(rsItem.Fields("用紙サイズ").Value), 0, rsItem.Fields("用紙サイズ").Value) < 0, CheckState.Checked, CheckState.Unchecked)
                    ' A non-numeric 就労分類 becomes -1, which matches no combo item unless one
                    ' carries -1 as its Data.
                    value = If(IsNumeric(rsItem.Fields("就労分類").Value), CInt(rsItem.Fields("就労分類").Value), -1)

                    Dim objItemData1 As New ComboItem(TitleString, value, "")

                    Dim ComboFlag As Boolean = False

                    ComboFlag = False
                    ' The first combo item whose Data equals the value is selected, so a value of
                    ' 3 selects the item with Data 3; with no match the selection is cleared.
                    For k As Integer = 0 To ComboBoxSyurouBunrui.Items.Count - 1

                        Dim objItemData2 As ComboItem = CType(ComboBoxSyurouBunrui.Items(k), ComboItem)

                        If objItemData1.Data = objItemData2.Data Then
                            Me.ComboBoxSyurouBunrui.SelectedIndex = k
                            ComboFlag = True
                            Exit For
                        End If
                    Next
                    If ComboFlag = False Then
                        Me.ComboBoxSyurouBunrui.SelectedIndex = -1
                    End If
                Else
                    ' No record for this Code and 種別 clears all three inputs and the combo
                    ' selection.
                    ComboBoxSyurouBunrui.Text = ""
                    txtColTitle2.Text = ""
                    CheckBreakedown.CheckState = CheckState.Unchecked
                    ComboBoxSyurouBunrui.SelectedIndex = -1
                End If

            Finally

                rsItem.Close()
                rsItem = Nothing
            End Try

        Else
            ' Unlike the no-record case, a non-numeric header empties only the combo's text and
            ' leaves its SelectedIndex as it was.
            ComboBoxSyurouBunrui.Text = ""
            txtColTitle2.Text = ""
            CheckBreakedown.CheckState = CheckState.Unchecked

        End If

    End Sub

	'=========================================================================
	' 機能　　：　集計名一覧をダブルクリックした時の動作を行う				
	'-------------------------------------------------------------------------
	' 返回値　：　なし
	'-------------------------------------------------------------------------
	' 機能説明：　
	'-------------------------------------------------------------------------
	' 備考　　：　
	'=========================================================================
    Private Sub GroupGrid_DoubleClick_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' PerformClick goes through the button, so nothing happens while btnVotesEdit is disabled
        ' or hidden.
        btnVotesEdit.PerformClick()
    End Sub

	'=========================================================================
	' 機能　　：　施設一覧をダブルクリックした時の動作を行う				
	'-------------------------------------------------------------------------
	' 返回値　：　なし
	'-------------------------------------------------------------------------
	' 機能説明：　
	'-------------------------------------------------------------------------
	' 備考　　：　
	'=========================================================================
    Private Sub TreeView1_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles TreeView1.DoubleClick
        ' Double-clicking the facility tree acts like the add button, including its FrameTop
        ' check; nothing happens while btnKeiriIns is disabled or hidden.
        btnKeiriIns.PerformClick()
    End Sub
#End Region

#Region " グループデータのチェック"

	'=========================================================================
	' 機能　　：　読み込んだグループデータがマスターに存在するかの
    '　　　　　　動作を行う
	'-------------------------------------------------------------------------
	' 返回値　：　なし
	'-------------------------------------------------------------------------
	' 機能説明：　
	'-------------------------------------------------------------------------
	' 備考　　：　
	'=========================================================================
    Private Sub GroupCheck(ByRef Code As String)
        ' Checks the stored group data of one total against M_施設情報 and sets CountEditFlag to False
        ' at the first entry with no matching facility; it never sets the flag to True, so callers
        ' reset it first.
        Dim strgroup As String
        Dim rsGroup As Recordset
        Dim rsItem As Recordset
        Dim blankData As String
        Dim strSQL As StringBuilder


        ' "000000" marks a blank entry: rows holding only it are left out of the query, and blank
        ' entries inside a longer string are skipped below.
        blankData = "000000"

        strSQL = New StringBuilder

        strSQL.AppendLine("SELECT")
        strSQL.AppendLine("  種別,")
        strSQL.AppendLine("  表示順番,")
        strSQL.AppendLine("  グループデータ")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine("  M_グループ就労")
        strSQL.AppendLine("WHERE")
        ' Val reads the leading number of Code: "12" gives 12, and text that does not start with a
        ' number gives 0. Rows come back in 表示順番 order.
        strSQL.AppendLine("  種別 = " & CStr(Val(Code)))
        strSQL.AppendLine("  AND グループデータ <> '" & blankData.ToString() & "'")
        strSQL.AppendLine("ORDER BY")
        strSQL.AppendLine("  表示順番")

        rsGroup = New Recordset
        rsGroup.Open(strSQL.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

        strSQL = New StringBuilder

        strSQL.AppendLine("SELECT")
        strSQL.AppendLine("  *")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine("  M_施設情報")

        rsItem = New Recordset
        ' A client-side cursor is needed for Filter and for the Optimize property, which builds
        ' local indexes on Code and 経理区分Code for the filters below.
        rsItem.CursorLocation = CursorLocationEnum.adUseClient
        rsItem.Open(strSQL.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

        rsItem.Fields("Code").Properties("Optimize").Value = True
        rsItem.Fields("経理区分Code").Properties("Optimize").Value = True


        Try
            If Not rsGroup.EOF Then
                ' Both loops stop as soon as CountEditFlag is False, so at most one mismatch is
                ' found.
                Do Until rsGroup.EOF Or CountEditFlag = False
                    If rsGroup.Fields("種別").Value > 0 And rsGroup.Fields("表示順番").Value > 0 Then

                        ' A Null グループデータ becomes "", and the inner loop then does not run.
                        strgroup = IIf(IsDBNull(rsGroup.Fields("グループデータ").Value) = True, "", rsGroup.Fields("グループデータ").Value)

                        ' グループデータ is read in entries of seven characters: three digits of Code,
                        ' three of 経理区分Code and one more character. For "001002,003004" the first
                        ' pass filters Code=1 And 経理区分Code=2, Mid from position 8 leaves "003004",
                        ' and the next Mid leaves "" and ends the loop.
                        Do Until strgroup = "" Or CountEditFlag = False
                            rsItem.Filter = "Code = " & strgroup.Substring(0, 3) & " AND 経理区分Code = " & strgroup.Substring(3, 3)
                            If strgroup.Substring(0, 6) <> "000000" Then
                                ' CInt turns the zero-padded parts into plain numbers, "001" into
                                ' 1, and this filter replaces the one set just above.
                                rsItem.Filter = "Code=" & CInt(strgroup.Substring(0, 3)) & _
                                                    " And 経理区分Code=" & CInt(Mid(strgroup, 4, 3))

                                ' An empty filtered recordset means the facility is missing from
                                ' M_施設情報.
                                If rsItem.EOF = True Then
                                    CountEditFlag = False
                                End If
                            End If

                            ' 次に処理を移す
                            strgroup = Mid(strgroup, 8)

                        Loop
                    End If

                    rsGroup.MoveNext()
                Loop
            End If
        Finally
            ' Both recordsets are closed here even when an entry throws while being read.
            rsGroup.Close()
            rsItem.Close()
        End Try

    End Sub

#End Region
End Class
