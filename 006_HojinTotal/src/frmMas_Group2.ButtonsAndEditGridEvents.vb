' Event handlers for the group editing form. The buttons add service-category rows, sum rows and
' blank rows to the edit grid, delete entries, start a new group, edit, copy or delete a group,
' and print through an Excel template; the grid and tree handlers add mouse, keyboard and drag
' support. The row-insert handlers act only while FrameTop is enabled and Mode_State is not
' MODE_VIEW. Each one suspends redraw, rebuilds the grid with EditGridEntry, re-enables redraw in
' a Finally block, and then calls EditGrid_SelChange. CountEditFlag is shared: callers set it
' True, GroupCheck can only clear it, and btnVotesEdit_Click reports the mismatch.
Imports HojinTotal.ModuleApplication
Imports System.Text

Partial Friend Class frmMas_Group2
	Inherits System.Windows.Forms.Form

	'編集グリッド使用モード０：選択グループの新規追加、１：選択グループの内容編集、２：選択項目の印刷
	'選択したグループの編集可能フラグ
	'編集グリッドの最大行数
	
	'ＡｇｃＴｒｅｅＶｉｅｗ１のフラグ

       Private Sub btnKeiriIns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKeiriIns.Click
           Dim i As Integer
           Dim node1, node2 As TreeNode
           ' FrameTop.Enabled acts as the gate for this handler: until a new or edit action
           ' enables it, a click does nothing.
           If FrameTop.Enabled = True Then
               EditGrid.MultiSelect = False
               '選択グループの新規追加、選択グループの内容編集時
               If Mode_State <> MODE_VIEW Then

                   ' Redraw is suspended on both controls, because the loop below changes the tree
                   ' selection and rebuilds the grid once for each checked node. The Finally block
                   ' turns drawing back on even after an Exit Sub or an exception.
                   SetRedraw(EditGrid.Handle, 0)
                   SetRedraw(TreeView1.Handle, 0)
                   Try


                       ' Only checked second-level nodes are counted, so a checked top-level node
                       ' alone still takes the Case 0 path and adds for the current selection.
                       Select Case GetTreeViewCheckCount(TreeView1)
                           Case 0
                               '施設が全くチェックされていない場合
                               Call KeiriKubunAddIn(0)
                               Call EditGridEntry()
                           Case Else
                               ' A tree double-click, or a drop from a tree drag, leaves TreeView1
                               ' as the active control, so those routes refuse when checks exist.
                               ' Clicking the button itself moves focus to the button and
                               ' processes every checked node.
                               If ActiveControl Is TreeView1 Then
                                   MessageBox.Show(Me, "施設データにチェックがあるため、ｻｰﾋﾞｽ区分の追加はできません。" & vbCrLf & "チェックを外すかｻｰﾋﾞｽ区分追加ボタンをクリックしてください。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                   ' Exit Sub inside the Try still runs the Finally block, so
                                   ' redraw is restored, but the EditGrid_SelChange call after End
                                   ' Try is skipped.
                                   Exit Sub
                               End If

                               '施設名の繰り返し
                               TreeView1.SuspendLayout()
                               ' The user's selection is saved here because the loop moves
                               ' SelectedNode to each checked child; it is put back once the loop
                               ' ends.
                               node1 = TreeView1.SelectedNode
                               For Each node2 In TreeView1.Nodes
                                   '展開チェック
                                   If node2.Nodes.Count > 0 Then
                                       '施設名のチェック状態
                                       For i = 0 To node2.Nodes.Count - 1
                                           If node2.Nodes(i).Checked Then
                                               ' Each checked child becomes the selected node
                                               ' before the add and grid-entry calls. It is then
                                               ' unchecked, so a later click does not add it again.
                                               TreeView1.SelectedNode = node2.Nodes(i)
                                               Call KeiriKubunAddIn(0)
                                               Call EditGridEntry()
                                               node2.Nodes(i).Checked = False
                                           End If
                                       Next
                                   End If

                                   '施設名行のチェック状態
                                   If node2.Checked Then
                                       ' Top-level checks are only cleared, never added, which
                                       ' matches the count in GetTreeViewCheckCount that ignores
                                       ' them.
                                       node2.Checked = False
                                   End If
                               Next
                               TreeView1.SelectedNode = node1
                               TreeView1.ResumeLayout()

                       End Select

                   Finally
                       '再採番できるように描画を許可する
                       SetRedraw(TreeView1.Handle, -1)
                       TreeView1.Refresh()
                       '再採番できるように描画を許可する
                       SetRedraw(EditGrid.Handle, -1)
                       EditGrid.Refresh()
                   End Try
               End If
               ' EditGrid_SelChange runs after every pass through this handler, including view
               ' mode, as long as FrameTop is enabled.
               EditGrid_SelChange(EditGrid, New System.EventArgs())
           End If
       End Sub
	
	'ツリービューのチェック数取得
	Private Function GetTreeViewCheckCount(ByRef tv As TreeView) As Integer
		
		' Counts checked nodes one level below the roots. For example, two roots with checked
		' children 1 and 2 return 3, whatever the roots' own check state. Deeper levels are not
		' visited.
		Dim i As Integer
		Dim node As TreeNode
		Dim x As Integer = 0
		
		For Each node In tv.Nodes
			'展開チェック
			If node.Nodes.Count > 0 Then
				'施設名のチェック状態
				For i = 0 To node.Nodes.Count - 1
					If node.Nodes(i).Checked Then
						x = x + 1
					End If
				Next 
			End If
		Next 
		Return x
		
	End Function
	
       '集計行挿入
       Private Sub btnSumIns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSumIns.Click
           ' Same gate and redraw bracket as the service-category insert, but KeiriKubunAddIn is
           ' called once with 1 and the tree is not consulted.
           If FrameTop.Enabled = True Then
               EditGrid.MultiSelect = False
               '選択グループの新規追加、選択グループの内容編集時
               If Mode_State <> MODE_VIEW Then

                   SetRedraw(EditGrid.Handle, 0)

                   Try
                       Call KeiriKubunAddIn(1)
                       Call EditGridEntry()
                   Finally
                       '再採番できるように描画を許可する
                       SetRedraw(EditGrid.Handle, -1)
                       EditGrid.Refresh()
                   End Try
               End If
               EditGrid_SelChange(EditGrid, New System.EventArgs())
           End If
       End Sub
	
	'空白行挿入
       Private Sub btnSpaceIns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpaceIns.Click
           If FrameTop.Enabled = True Then

               ' Unlike the other inserts, the paper-image refresh and the SelChange call sit
               ' inside the Try. They run even in view mode, where no blank row is added.
               SetRedraw(EditGrid.Handle, 0)
               Try
                   EditGrid.MultiSelect = False
                   If Mode_State <> MODE_VIEW Then
                       BlankAddIn()
                       Call EditGridEntry()
                   End If

                   ' The A4 portrait option maps to PaperImage(0) and the A3 option to
                   ' PaperImage(2), the same mapping the option-button handlers use.
                   If optPaperSize_A4V.Checked = True Then
                       Call PaperImage(0)
                   End If
                   If optPaperSize_A3.Checked = True Then
                       Call PaperImage(2)
                   End If
                   EditGrid_SelChange(EditGrid, New System.EventArgs())
               Finally
                   '再採番できるように描画を許可する
                   SetRedraw(EditGrid.Handle, -1)
                   EditGrid.Refresh()
               End Try
           End If
       End Sub
	
	'選択された項目の削除
       Private Sub btnItemDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItemDelete.Click

           If FrameTop.Enabled = True Then
               EditGrid.MultiSelect = False
               If Mode_State <> MODE_VIEW Then
                   ' The grid is rebuilt and SelChange runs only when DeleteKeiri returns True. A
                   ' refused or failed delete leaves the grid untouched.
                   If DeleteKeiri() = True Then

                       SetRedraw(EditGrid.Handle, 0)
                       Try
                           Call EditGridEntry()
                       Finally
                           '再採番できるように描画を許可する
                           SetRedraw(EditGrid.Handle, -1)
                           EditGrid.Refresh()
                       End Try
                       EditGrid_SelChange(EditGrid, New System.EventArgs())
                   End If
               End If
           End If
       End Sub
	
       Private Sub btnVotesEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVotesEdit.Click

           Dim ii As Integer
           Dim Row As DataGridViewRow

           Row = GroupGrid.CurrentRow

           '２重クリック防止
           FrameTop.Enabled = True
           TreeView1.Enabled = True
           EditGrid.MultiSelect = False
           ii = 0
           ' CountEditFlag starts True so that GroupCheck, which can only clear it, reports
           ' whether every stored facility reference still exists.
           CountEditFlag = True

           ' Cell (2, 0) is made current before loading, so later code that reads CurrentCell
           ' finds a valid cell.
           EditGrid.CurrentCell = EditGrid(2, 0)

           '編集モードは選択グループの編集
           Mode_State = MODE_EDITION
           FrameTop.Enabled = True
           TreeView1.Enabled = True

           SetRedraw(EditGrid.Handle, 0)

           Try


               ' When GroupEditIn returns False the handler leaves. The Finally block still
               ' re-enables redraw, but the selection and SelChange calls at the end are skipped.
               If GroupEditIn() = True Then
                   Call GroupDataDelete()
                   ' Column 0 of the current group row holds the group code. GroupCheck converts
                   ' it with CLng, so the cell value must be numeric.
                   GroupCheck(Me.GroupGrid.Item(0, GroupGrid.CurrentRow.Index).Value)
                   If CountEditFlag = False Then
                       MessageBox.Show(Me, "集計名の設定と取込みデータが一致していません。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                   End If
               Else
                   Exit Sub
               End If

           Finally
               '再採番できるように描画を許可する
               SetRedraw(EditGrid.Handle, -1)

               EditGrid.Refresh()
           End Try


           EditGrid.Item(2, 0).Selected = True
           EditGrid_SelChange(EditGrid, New System.EventArgs())

       End Sub
	
       '新規追加
       Private Sub btnVotesIns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVotesIns.Click

           '２重クリック防止
           FrameTop.Enabled = True
           TreeView1.Enabled = True
           EditGrid.MultiSelect = False


           ' Dropping to zero rows and two columns before growing back removes every column past
           ' the first two. Columns 2 to 5 and all cells are therefore recreated empty, with
           ' GRID_MAX_LINES rows.
           EditGrid.RowCount = 0
           EditGrid.ColumnCount = 2
           EditGrid.RowCount = (GRID_MAX_LINES)
           EditGrid.ColumnCount = 6


           Call EditGridWidth(100)

           ' The mode is set before SelChange and GroupAddNewIn run, so both see the add-new state
           ' rather than the previous mode.
           Mode_State = MODE_ADD_NEW

           EditGrid_SelChange(EditGrid, New System.EventArgs())

           FrameTop.Enabled = True
           TreeView1.Enabled = True

           Call GroupAddNewIn()

           cmbGroupName.Text = ""
           cmbPrintTitle.Text = ""
           txtColTitle1.Text = ""
           txtColTitle2.Text = ""

           EditGrid.Item(2, 0).Selected = True
           ' Reset here so a later GroupCheck starts from True.
           CountEditFlag = True


       End Sub
	
       '削除
       Private Sub btnVotesDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVotesDelete.Click
           EditGrid.MultiSelect = False
           DeleteGroup()


       End Sub
	
	'閉じる
       Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
           ' The form is disposed right after closing, so it cannot be shown again from the same
           ' instance.
           Me.Close()
           Me.Dispose()

       End Sub
	
	'印刷
       Private Sub btnPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPrint.Click
           Dim klsExcell As ClassXlsGroup
           System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

           ' The progress form is configured and shown only if it is not already visible. Its bar
           ' runs from 0 to 100 in steps of 1, and XlsPrint receives the form so it can advance
           ' the bar.
           If frmProgress.Visible = False Then
               frmProgress.Text = "集計登録 印刷中"
               frmProgress.lblTitle.Text = "集計登録の印刷を行っています。" & vbCrLf & "しばらくお待ちください。"
               frmProgress.ProgressBar1.Style = System.Windows.Forms.ProgressBarStyle.Blocks
               frmProgress.ProgressBar1.Step = 1
               frmProgress.ProgressBar1.Minimum = 0
               frmProgress.ProgressBar1.Maximum = 100
               frmProgress.ProgressBar1.Value = 0
               frmProgress.ProgressBar1.Visible = True
               frmProgress.Show(Me)
               frmProgress.Refresh()
           End If

           ' The template is loaded from the P_XLT folder under the application directory, and a
           ' preview form is passed for output.
           klsExcell = New ClassXlsGroup(My.Application.Info.DirectoryPath & "\P_XLT\集計名.XLT", Me.ParentForm, New PPLib.frmPreview)
           Call klsExcell.XlsPrint(frmProgress)

           frmProgress.Close()
           Me.Cursor = System.Windows.Forms.Cursors.Default
       End Sub
	
	Private Sub GroupGrid_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs)
		btnVotesEdit_Click(Me, New System.EventArgs())
	End Sub
	Private Sub _optPaperSize_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		Call PaperImage(0)
		
	End Sub
	Private Sub _optPaperSize_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		
		Call PaperImage(1)
		
	End Sub
	Private Sub _optPaperSize_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
		
		Call PaperImage(2)
		
	End Sub
	
       '//	Del削除
    ' .NET makes the first shown cell current once the grid has cells, and the code reads CurrentCell
    ' from then on; Mono leaves it empty, so the title cell (2, 0) is made current here.
    Private Sub EditGrid_CellsAdded(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditGrid.RowsAdded, EditGrid.ColumnAdded
        If EditGrid.CurrentCell Is Nothing AndAlso EditGrid.RowCount > 0 AndAlso EditGrid.ColumnCount > 2 Then EditGrid.CurrentCell = EditGrid(2, 0)
    End Sub

       Private Sub EditGrid_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles EditGrid.KeyDown


           ' Return is swallowed so the grid does not move to the next row. Delete is matched on
           ' KeyData, so only a plain Delete with no modifier key runs the item delete;
           ' Shift+Delete does not.
           If e.KeyCode = Keys.Return Then
               e.Handled = True
           End If
           If e.KeyData = Keys.Delete Then
               'アクティブの場合の代替え
               Call btnItemDelete_Click(Me, New EventArgs())
           End If

       End Sub
	
       Private Sub EditGrid_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles EditGrid.MouseMove
           Dim CC As DataGridView = CType(sender, DataGridView)
           ' The tooltip follows the current cell, not the cell under the mouse. The empty Catch
           ' ignores failures such as no current cell, leaving the tooltip unchanged.
           Dim cell As DataGridViewCell = CC.CurrentCell
           Try
               EditGrid.Item(cell.ColumnIndex, cell.RowIndex).ToolTipText = EditGrid.Item(cell.ColumnIndex, cell.RowIndex).Value
           Catch
           End Try
       End Sub

       Private Sub EditGrid_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles EditGrid.CellClick
           '冒頭で選択モード解除によってそれを表す場合、左上が選択された時点で、逐次ＭｕｌｔｉＳｅｌｅｃｔ＝Ｆａｌｓｅにする
           EditGrid.MultiSelect = False
           '編集グリッドの見出しセルを選択・・・・・・・・・・・
           If e.ColumnIndex >= 0 And e.RowIndex >= 0 Then
               Dim control As DataGridView = EditGrid
               Dim iSelectCol, iCol, iRow As Integer
               iCol = control.CurrentCell.ColumnIndex
               iRow = control.CurrentCell.RowIndex

               ' The header two columns to the left of the clicked cell is read as the group code.
               ' For example, a click in column 5 reads column 3's header. A non-numeric header
               ' clears the title boxes and the breakdown check.
               If IsNumeric(EditGrid.Columns.Item(iCol - 2).HeaderCell.Value) Then
                   iSelectCol = IIf(Not IsDBNull(EditGrid.Columns.Item(iCol - 2).HeaderCell.Value), EditGrid.Columns.Item(iCol - 2).HeaderCell.Value, 0)
                   Call SetColTitle(iCol)
               Else
                   txtColTitle1.Text = ""
                   txtColTitle2.Text = ""
                   CheckBreakedown.CheckState = System.Windows.Forms.CheckState.Unchecked
               End If

               control = Nothing
               EditGrid.Item(iCol, iRow).Selected = True

           End If
       End Sub

       ''' <summary>
       ''' MultiSelect is turned off first so selecting row 0 drops any earlier selection. It is
       ''' then turned back on and every row of the column is added, which selects the whole column.
       ''' </summary>
       Private Sub EditGrid_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles EditGrid.ColumnHeaderMouseClick

           EditGrid.MultiSelect = False
           Dim iCol As Integer = e.ColumnIndex
           EditGrid.Item(iCol, 0).Selected = True
           SetColTitle(iCol)
           EditGrid.MultiSelect = True
           For i As Integer = 0 To EditGrid.RowCount - 1
               EditGrid.Item(iCol, i).Selected = True
           Next
       End Sub
       Private Sub SetColTitle(ByVal Col_i As Integer)

           Dim iSelectCol As Integer
           Dim Rs As ADODB.Recordset
           Dim SQL As System.Text.StringBuilder


           ' Same rule as the cell click: the code comes from the header of column Col_i - 2, and
           ' a non-numeric header clears the fields without querying.
           If IsNumeric(EditGrid.Columns.Item(Col_i - 2).HeaderCell.Value) Then
               iSelectCol = If(Not IsDBNull(EditGrid.Columns.Item(Col_i - 2).HeaderCell.Value), EditGrid.Columns.Item(Col_i - 2).HeaderCell.Value, 0)
           Else
               txtColTitle1.Text = ""
               txtColTitle2.Text = ""
               CheckBreakedown.CheckState = System.Windows.Forms.CheckState.Unchecked
               Exit Sub
           End If

           SQL = New StringBuilder
           SQL.AppendLine("SELECT")
           SQL.AppendLine("  Code,")
           SQL.AppendLine("  グループ名,")
           SQL.AppendLine("  グループ名_2,")
           SQL.AppendLine("  用紙サイズ")
           SQL.AppendLine("FROM")
           SQL.AppendLine("  M_グループ")
           SQL.AppendLine("WHERE")
           ' The row is matched both on the header code and on 種別 = EditCodeType, so the same code
           ' under another type is not picked up.
           SQL.AppendLine("  Code = " & iSelectCol)
           SQL.AppendLine("  AND 種別 = " & EditCodeType.ToString)

           Rs = New ADODB.Recordset
           Rs.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
           Try
               If Rs.EOF = False Then
                   txtColTitle1.Text = If(Not IsDBNull(Rs.Fields("グループ名").Value), Rs.Fields("グループ名").Value.ToString.Trim, "")
                   txtColTitle2.Text = If(Not IsDBNull(Rs.Fields("グループ名_2").Value), Rs.Fields("グループ名_2").Value.ToString.Trim, "")
                   ' A negative 用紙サイズ checks the box. IIf yields 1 (Checked) or 0 (Unchecked); for
                   ' example, -1 gives Checked and 0 gives Unchecked.
                   CheckBreakedown.CheckState = IIf(Rs.Fields("用紙サイズ").Value < 0, 1, 0)

               Else
                   txtColTitle1.Text = ""
                   txtColTitle2.Text = ""
                   CheckBreakedown.CheckState = System.Windows.Forms.CheckState.Unchecked
               End If
           Finally
               Rs.Close()
               Rs = Nothing
           End Try

       End Sub
	
	'ＤｏｕｂｌｅＣｌｉｃｋ処理
       Private Sub GroupGrid_DoubleClick_1(ByVal sender As System.Object, ByVal e As System.EventArgs)
           btnVotesEdit.PerformClick()
       End Sub

       Private Sub TreeView1_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TreeView1.DoubleClick
           btnKeiriIns.PerformClick()
       End Sub
	
	Private Sub GroupCheck(ByRef Code As String)
		
		Dim MCode As String
		Dim Rs1 As ADODB.Recordset
		Dim Rs2 As ADODB.Recordset
		Dim SQL As System.Text.StringBuilder
		Dim strZero As String = "000000"
		
           SQL = New StringBuilder
           SQL.AppendLine("SELECT")
           SQL.AppendLine("  種別,")
           SQL.AppendLine("  表示順番,")
           SQL.AppendLine("  グループデータ")
           SQL.AppendLine("FROM")
           SQL.AppendLine("  M_グループ")
           SQL.AppendLine("WHERE")
           ' Rows of this type whose グループデータ is '000000' are skipped in SQL, and the rest are
           ' walked in 表示順番 order.
           SQL.AppendLine("  種別 = " & CLng(Code).ToString)
           SQL.AppendLine("  AND グループデータ <> '" & strZero.ToString & "'")
           SQL.AppendLine("ORDER BY")
           SQL.AppendLine("  表示順番")

		Rs1 = New ADODB.Recordset
           Rs1.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
		
           SQL = New StringBuilder
           SQL.AppendLine("SELECT")
           SQL.AppendLine("  *")
           SQL.AppendLine("FROM")
           SQL.AppendLine("  M_施設情報")

		Rs2 = New ADODB.Recordset
           ' A client-side cursor is used so that Filter and the ADO Optimize property, which
           ' builds a local index on Code and 経理区分Code, work on the in-memory facility table for
           ' the repeated lookups below.
           Rs2.CursorLocation = ADODB.CursorLocationEnum.adUseClient
           Rs2.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
           Rs2.Fields("Code").Properties("Optimize").Value = True
           Rs2.Fields("経理区分Code").Properties("Optimize").Value = True
		
		Try
			If Rs1.EOF = False Then
				' The outer and inner loops both stop as soon as one reference fails, since a
				' single missing facility is enough to clear CountEditFlag.
				Do Until Rs1.EOF Or Not CountEditFlag
					If Rs1.Fields("種別").Value > 0 And Rs1.Fields("表示順番").Value > 0 Then
						MCode = IIf(IsDBNull(Rs1.Fields("グループデータ").Value), "", Rs1.Fields("グループデータ").Value)
						' グループデータ is read as six-digit pieces, each followed by one more character
						' that Mid(MCode, 8) skips. For example, "001002?003004" checks Code 1
						' with 経理区分Code 2, then Code 3 with 経理区分Code 4. Each remaining piece must
						' be at least six characters long for Substring.
						Do Until MCode = "" Or Not CountEditFlag
							'取り出し処理
							Rs2.Filter = "Code = " & MCode.Substring(0, 3) & " AND 経理区分Code = " & MCode.Substring(3, 3)
							If MCode.Substring(0, 6) <> "000000" Then
								' This filter replaces the one set just above. The CInt
								' conversions turn "001" into 1, so zero-padded text matches
								' numeric columns. A piece of "000000" is passed over without a
								' lookup.
								Rs2.Filter = "Code=" & CInt(MCode.Substring(0, 3)) & " And 経理区分Code=" & CInt(Mid(MCode, 4, 3))
								If Rs2.EOF = True Then
                                       CountEditFlag = False
								End If
							End If
							MCode = Mid(MCode, 8)
						Loop 
					End If
					Rs1.MoveNext()
				Loop 
			End If
		Finally
			
			Rs1.Close()
			Rs2.Close()
		End Try
		
	End Sub
	
	'全て展開ボタン
       Private Sub btnAllOpen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllOpen.Click

           ' An empty tree returns early, because both branches scroll to Nodes(0).
           If TreeView1.Nodes.Count <= 0 Then Exit Sub
           ' Expand records the current state, and the button's caption and colours flip with it.
           ' The tree is hidden during ExpandAll or CollapseAll, and EnsureVisible on the first
           ' root scrolls back to the top.
           If Expand = False Then
               TreeView1.Visible = False
               TreeView1.BeginUpdate()
               TreeView1.ExpandAll()
               TreeView1.Nodes(0).EnsureVisible()
               TreeView1.EndUpdate()
               TreeView1.Visible = True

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
       End Sub
	
       Private Sub optPaperSize_A4V_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPaperSize_A4V.CheckedChanged

           If optPaperSize_A4V.Checked = True Then
               Call PaperImage(0)
           End If
       End Sub

       Private Sub optPaperSize_A3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPaperSize_A3.CheckedChanged

           If optPaperSize_A3.Checked = True Then
               Call PaperImage(2)
           End If
       End Sub
	
       Private Sub EditGrid_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles EditGrid.CellPainting

           ' Only row-header cells are custom painted; the header row has RowIndex -1 and keeps
           ' default drawing. The default parts are painted first, then a one-based row number is
           ' drawn right-aligned, so row index 0 shows "1".
           If e.ColumnIndex < 0 And e.RowIndex >= 0 Then
               e.Paint(e.ClipBounds, DataGridViewPaintParts.All)
               Dim rect As Rectangle = e.CellBounds
               rect.Inflate(-2, -2)

               TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString(), e.CellStyle.Font, rect, e.CellStyle.ForeColor, TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
               e.Handled = True
           End If

       End Sub


       Private Sub TreeView1_ItemDrag(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ItemDragEventArgs) Handles TreeView1.ItemDrag
           Dim tv As TreeView = CType(sender, TreeView)

           'ドラッグするノードを選択する
           tv.SelectedNode = CType(e.Item, TreeNode)
           tv.Focus()

           'ドラッグを開始する
           tv.DoDragDrop(e.Item, DragDropEffects.All)
       End Sub


       Private Sub EditGrid_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles EditGrid.DragEnter
           'e.Dataに扱えるデータが存在するかどうか調べる
           If e.Data.GetDataPresent(GetType(TreeNode)) Then
               e.Effect = DragDropEffects.All
           Else
               e.Effect = DragDropEffects.None
           End If
       End Sub

       Private Sub EditGrid_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles EditGrid.DragDrop
           Dim dgv As DataGridView = CType(sender, DataGridView)
           If e.Data.GetDataPresent(GetType(TreeNode)) Then
               ' Drop coordinates arrive in screen space and are converted to grid client space
               ' before hit testing. A drop on a header returns index -1 and is ignored.
               Dim pt = dgv.PointToClient(New Point(e.X, e.Y))
               Dim SelColumnIndex As Integer = EditGrid.HitTest(pt.X, pt.Y).ColumnIndex
               Dim SelRowIndex As Integer = EditGrid.HitTest(pt.X, pt.Y).RowIndex
               If SelColumnIndex >= 0 And SelRowIndex >= 0 Then
                   EditGrid.Item(SelColumnIndex, SelRowIndex).Selected = True
                   btnKeiriIns.PerformClick()
               End If
           End If
       End Sub

       Private Sub btnVotesCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVotesCopy.Click

           Dim OldDeleteFlag As Boolean = False
           Dim OldProcFlag As Boolean = False
           Dim SelectOldFlag As Boolean = False
           Dim ClickRowIndex As Integer
           Dim ClickColumnIndex As Integer
           Dim cBoxEnd As Boolean = False

           FrameTop.Enabled = True
           TreeView1.Enabled = True

           ' The test passes for columns 2, 5, 8 and so on, where the index plus one is a multiple
           ' of three. For any other column, cell (2, 1) is marked selected instead.
           If (EditGrid.CurrentCell.ColumnIndex + 1) Mod 3 = 0 And EditGrid.CurrentCell.ColumnIndex <> 0 Then
           Else
               EditGrid.Item(2, 1).Selected = True
           End If

           ClickColumnIndex = EditGrid.CurrentCell.ColumnIndex
           ClickRowIndex = EditGrid.CurrentCell.RowIndex

           ' The handler leaves before asking when no group row is current, because the prompt
           ' reads the name from column 1 and the code from column 0 of that row.
           If GroupGrid.CurrentCell Is Nothing Then Exit Sub
           If MessageBox.Show(Me, "「" & Trim(GroupGrid.Item(1, GroupGrid.CurrentCell.RowIndex).Value) & "」 をコピーします。よろしいですか？", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
               CopyMGroup(GroupGrid.Item(0, GroupGrid.CurrentCell.RowIndex).Value)
               ' After the copy, the group list is reloaded with an empty argument so the new
               ' group appears.
               GroupGridDisp("")

           End If

           If cBoxEnd = True Then
               Call EditGridEntry()
           End If

           If OldProcFlag = True Then
               If ClickRowIndex > EditGrid.RowCount - 1 Then ClickRowIndex = EditGrid.RowCount - 1
               If ClickColumnIndex > EditGrid.ColumnCount - 1 Then ClickColumnIndex = EditGrid.ColumnCount - 1
               EditGrid.Item(ClickColumnIndex, ClickRowIndex).Selected = True
           End If

           ' Reset so the next edit's GroupCheck starts from True.
           CountEditFlag = True

       End Sub
   End Class
