' Runs the screen that edits K_開示拠点 groups. It builds a facility tree from M_施設情報, lists group
' rows in GroupGrid and handles the edit-grid buttons. Load puts the form in MODE_VIEW with
' FrameTop and TreeView1 disabled, then fills the tree, the group list and the classification
' combo. btnVotesEdit switches to MODE_EDITION and enables them. The move, insert and delete
' buttons act only outside view mode: each suspends redraw, calls a helper, rewrites the grid with
' EditGridEntry, restores redraw and then calls EditGrid_SelChange. Mode_State, EditCodeType,
' CountEditFlag and the DB connection are shared across these methods.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Text

Partial Friend Class frmKaijiKyoten
    Inherits System.Windows.Forms.Form

    '表示順番がゼロのものを削除
    Private Function DeleteGroup() As Boolean
        Dim cmd As ADODB.Command
        Dim DeleteGroup_Err As Boolean
        Dim Ret As Integer
        Dim i As Integer
        Dim SaveIndex As Integer
        Dim SQL As StringBuilder
        DeleteGroup = False

        ' With no current cell nothing is deleted. The row index is captured before the
        ' confirmation dialog so the 種別 and name are read from that same row.
        If GroupGrid.CurrentCell Is Nothing Then Exit Function
        SaveIndex = GroupGrid.CurrentRow.Index

        ' Column 0 holds 種別, as filled by GroupGridDisp. A blank or non-numeric value ends the
        ' function, because the value is concatenated directly into the DELETE text below.
        If IsNumeric(GroupGrid.Item(0, SaveIndex).Value) = False Then '種別（Code)がない場合
            Exit Function
        End If

        ' Column 2 holds グループ名 and is shown in the prompt. Any answer other than Yes leaves both
        ' the data and the screen unchanged.
        Ret = MsgBox("「" & Trim(GroupGrid.Item(2, SaveIndex).Value) & "」" & " を" & "削除します。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text)
        If Ret = MsgBoxResult.Yes Then


            Me.FrameTop.Enabled = False
            Me.TreeView1.Enabled = False

            '開示拠点テーブル
            SQL = New StringBuilder
            SQL.AppendLine("DELETE")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  K_開示拠点")
            SQL.AppendLine("WHERE")
            ' Every K_開示拠点 row with this 種別 is removed, not only the header row that GroupGrid
            ' lists (Code < 0, 表示順番 = 0).
            SQL.AppendLine("  種別 = " & GroupGrid.Item(0, SaveIndex).Value)

            cmd = New ADODB.Command
            cmd.ActiveConnection = DB
            cmd.CommandText = SQL.ToString
            cmd.Execute()

            ' After reloading the group list, the edit area is reset to the same empty state that
            ' Load produces, and the form returns to view mode.
            GroupGridDisp()
            Me.cmbGroupName.Text = ""
            Me.ComboBoxKaijiBunrui.SelectedIndex = -1
            Me.txtColTitle1.Text = ""
            Me.txtColTitle2.Text = ""
            Me.LabelJigyopuServiceName.Text = ""
            ' Shrinking to 0 rows and 2 columns before growing back to GRID_MAX_LINES rows and 6
            ' columns discards all old cells, so no values from the deleted group remain.
            Me.EditGrid.RowCount = 0
            Me.EditGrid.ColumnCount = 2
            Me.EditGrid.RowCount = GRID_MAX_LINES
            Me.EditGrid.ColumnCount = 6
            EditGridWidth(100)
            Mode_State = MODE_VIEW
            EditCodeType = 0
            ' Grid column 2 of row 0 is the first item cell, matching the SelectedCell mapping for
            ' logical column 0.
            Me.EditGrid.Item(2, 0).Selected = True
            CountEditFlag = True

        End If

    End Function

    Private Sub VersionChenge()
        Dim cmd As ADODB.Command
        Dim rsData As ADODB.Recordset
        Dim ConvertExec_Err As Boolean
        Dim SQL As StringBuilder

        ' All deletes below run in one transaction, so rows with 種別 0, 1 and 999 are either all
        ' removed or none are.
        ConvertExec_Err = False

        DB.BeginTrans()

        Try
            '開示拠点テーブル
            SQL = New StringBuilder
            SQL.AppendLine("DELETE")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  K_開示拠点")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  種別 = 0")

            cmd = New ADODB.Command
            cmd.ActiveConnection = DB
            cmd.CommandText = SQL.ToString
            cmd.Execute()

            SQL = New StringBuilder
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  *")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  K_開示拠点")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  種別 = 1")

            rsData = New ADODB.Recordset
            ' The dynamic, pessimistically locked cursor allows deletion through the recordset.
            ' Each row is deleted, then MoveNext steps to the next one until EOF.
            rsData.Open(SQL.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            Try
                Do Until rsData.EOF
                    rsData.Delete(AffectEnum.adAffectCurrent)
                    rsData.MoveNext()
                Loop
            Finally
                rsData.Close()
            End Try

            SQL = New StringBuilder
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  Code,")
            SQL.AppendLine("  種別,")
            SQL.AppendLine("  グループ名,")
            SQL.AppendLine("  グループデータ,")
            SQL.AppendLine("  表示順番,")
            SQL.AppendLine("  グループ名_2,")
            SQL.AppendLine("  用紙サイズ")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  K_開示拠点")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  種別 = 999")

            rsData = New ADODB.Recordset
            rsData.Open(SQL.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            Try
                If rsData.EOF = False Then
                    Do Until rsData.EOF
                        rsData.Delete(AffectEnum.adAffectCurrent)
                        rsData.MoveNext()
                    Loop
                End If

            Finally
                rsData.Close()
                rsData = Nothing
            End Try
            ' Commit happens only after both recordsets are closed and no exception has occurred.
            DB.CommitTrans()


        Catch ex As Exception
            ' Any failure, including an Open error, also undoes the earlier 種別 = 0 DELETE before
            ' the message is shown.
            DB.RollbackTrans()
            MessageBox.Show(Me, "データベースの更新に失敗しました。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub frmMas_KaijiKyoten_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim Column As DataGridViewColumn
        Dim lMethod As System.Reflection.MethodInfo

        Dim args() As Object

        Try
            ' The left menu is disabled while this form is open. FormClosed clears MaxMDIChild
            ' again.
            MDIFormMain.PanelLeftMenu.Enabled = False
            MaxMDIChild = True

            'スクロールズレ解消
            Dim lType As Type = GetType(DataGridView)
            ' DoubleBuffered is a non-public DataGridView property, so it is set through
            ' reflection to avoid the scroll misalignment mentioned above.
            Dim lProperty As System.Reflection.PropertyInfo = lType.GetProperty("DoubleBuffered", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
            lProperty.SetValue(Me.EditGrid, True, Nothing)

            ' ForceScrollbarUpdate is looked up as a non-public TreeView method. It is invoked
            ' only if the lookup succeeds, so a missing method is skipped silently.
            lMethod = Me.TreeView1.GetType().GetMethod("ForceScrollbarUpdate", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)

            args = New Object() {True}
            If lMethod IsNot Nothing Then lMethod.Invoke(Me.TreeView1, args)

            Me.cmbGroupName.Text = ""
            Me.ComboBoxKaijiBunrui.SelectedIndex = -1
            Me.txtColTitle1.Text = ""
            Me.txtColTitle2.Text = ""
            Me.LabelJigyopuServiceName.Text = ""
            Mode_State = MODE_VIEW
            Me.FrameTop.Enabled = False
            Me.TreeView1.Enabled = False

            ' Every new EditGrid row gets a dgvRowHeaderCell header, 28 px header width and 20 px
            ' height. These are set on the template before rows are created.
            EditGrid.RowTemplate.HeaderCell = New dgvRowHeaderCell
            EditGrid.RowHeadersWidth = 28
            EditGrid.RowHeadersVisible = True
            EditGrid.RowTemplate.Height = 20

            Me.EditGrid.RowCount = GRID_MAX_LINES
            Me.EditGrid.ColumnCount = 6

            ' Sorting is disabled on every column so header clicks cannot reorder rows.
            For Each Column In Me.EditGrid.Columns

                Column.SortMode = DataGridViewColumnSortMode.NotSortable

            Next

            Me.EditGrid.AllowDrop = True

            EditGridWidth(100)

            ' Order: facility tree, then group list, then classification combo. An exception skips
            ' the rest, but the Finally block still selects the first item cell and moves the form
            ' to 0,0.
            DispTreeView()

            'グループ名一覧の表示
            GroupGridDisp()

            SetComboKaijiBunrui()

            EditCodeType = 0

            ProgramRanning = False

        Finally
            Me.EditGrid.Item(2, 0).Selected = True
            Dim Range As New Drawing.Point(0, 0)
            Me.Location = Range
        End Try

    End Sub

    Private Sub SetComboKaijiBunrui()

        Me.ComboBoxKaijiBunrui.Items.Clear()
        ' Each KaijiBunrui entry becomes a ComboItem showing BunruiName and carrying BunruiID as
        ' Data. btnVotesEdit reads that Data back and treats 4 specially.
        For Each bun As stKaijiBunrui In KaijiBunrui
            Me.ComboBoxKaijiBunrui.Items.Add(New ModuleComboBox.ComboItem(bun.BunruiName, bun.BunruiID, ""))
        Next

    End Sub

    Private Sub DispTreeView()

        Dim DataCount As Integer
        Dim NodeNo1 As TreeNode
        Dim k2 As Integer
        Dim Code() As Integer
        Dim Pos_T As Integer
        Dim rsData1, rsData2 As ADODB.Recordset
        Dim SQL As StringBuilder
        Dim ex As Exception

        ' Builds one top-level node per distinct Code/施設名, keyed "Key_" & Code, and one child per
        ' 経理区分, keyed "Key_" & Code & "-" & 経理区分Code. For example, Code 3 with 経理区分Code 2 gives
        ' "Key_3-2".
        System.Windows.Forms.Cursor.Current = STDMod1.MousePoint_1
        Try
            TreeView1.Visible = False
            TreeView1.Nodes.Clear()

            '集計名
            TreeView1.ImageList = ImageList1

            '施設名称
            SQL = New StringBuilder
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  Code,")
            SQL.AppendLine("  施設名")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_施設情報")
            SQL.AppendLine("GROUP BY")
            SQL.AppendLine("  Code,")
            SQL.AppendLine("  施設名")
            SQL.AppendLine("ORDER BY")
            SQL.AppendLine("  Code")

            rsData1 = New ADODB.Recordset
            rsData1.Open(SQL.ToString, DB, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)

            ' This count query sizes the Code array that drives the second pass.
            SQL = New StringBuilder
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  COUNT(*) AS RecordCount")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  (")
            SQL.AppendLine("  SELECT")
            SQL.AppendLine("    Code,")
            SQL.AppendLine("    施設名")
            SQL.AppendLine("  FROM")
            SQL.AppendLine("    M_施設情報")
            SQL.AppendLine("  GROUP BY")
            SQL.AppendLine("    Code,")
            SQL.AppendLine("    施設名")
            SQL.AppendLine("  ORDER BY")
            SQL.AppendLine("    Code")
            SQL.AppendLine("  )")

            rsData2 = New ADODB.Recordset
            rsData2.Open(SQL.ToString, DB, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)

            Try
                If rsData1.EOF = False Then
                    ' ReDim Code(n) makes indices 0..n. With 3 facilities, indices 0..2 are filled
                    ' and index 3 keeps 0, which the loop below also queries.
                    ReDim Code(rsData2.Fields("RecordCount").Value)
                    DataCount = 0
                    Do Until rsData1.EOF
                        ' A null 施設名 shows as blank text. Image index 0 comes from ImageList1.
                        NodeNo1 = TreeView1.Nodes.Add("Key_" & rsData1.Fields("Code").Value, IIf(IsDBNull(rsData1.Fields("施設名").Value), "", rsData1.Fields("施設名").Value), 0)
                        Code(DataCount) = rsData1.Fields("Code").Value
                        DataCount = DataCount + 1
                        rsData1.MoveNext()
                    Loop

                Else
                    ' With no facilities, the cursor is restored, a message is shown and the Sub
                    ' ends. The Finally blocks still close both recordsets and make the tree
                    ' visible again.
                    System.Windows.Forms.Cursor.Current = STDMod1.MousePoint_0
                    MsgBox("施設情報がみつかりませんでした。", MsgBoxStyle.Critical, Me.Text)
                    Exit Sub
                End If

            Finally
                rsData2.Close()
                rsData2 = Nothing
                rsData1.Close()
                rsData1 = Nothing
            End Try

            Try


                For Pos_T = 0 To UBound(Code)

                    SQL = New StringBuilder
                    SQL.AppendLine("SELECT")
                    SQL.AppendLine("  *")
                    SQL.AppendLine("FROM")
                    SQL.AppendLine("  M_施設情報")
                    SQL.AppendLine("WHERE")
                    SQL.AppendLine("  Code = " & Code(Pos_T))
                    SQL.AppendLine("ORDER BY")
                    SQL.AppendLine("  経理区分Code")

                    rsData1 = New ADODB.Recordset
                    ' Each facility's rows are read once in 経理区分Code order, so a forward-only
                    ' cursor is enough.
                    rsData1.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                    Try
                        Do Until rsData1.EOF

                            ' Rows with a null 経理区分名 or a 経理区分Code of 0 get no child node. Find
                            ' searches all levels and takes the first match, which is the parent
                            ' added in the first pass for that Code.
                            If IsDBNull(rsData1.Fields("経理区分名").Value) = False Then
                                If rsData1.Fields("経理区分Code").Value <> 0 Then
                                    NodeNo1 = TreeView1.Nodes.Find("Key_" & rsData1.Fields("Code").Value, True)(0).Nodes.Add("Key_" & rsData1.Fields("Code").Value & "-" & rsData1.Fields("経理区分Code").Value, rsData1.Fields("経理区分名").Value)
                                End If
                            End If
                            rsData1.MoveNext()
                        Loop
                    Finally
                        rsData1.Close()

                    End Try

                Next
            Finally
                rsData1 = Nothing
            End Try


            ' Nodes(0) exists here because the empty case already exited.
            TreeView1.SelectedNode = TreeView1.Nodes(0)

        Catch ex
            ' Any error in building the tree is reported with ErrorToString instead of
            ' propagating.
            MessageBox.Show(Me, ErrorToString(), Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        Finally
            TreeView1.Visible = True
            System.Windows.Forms.Cursor.Current = STDMod1.MousePoint_0
        End Try

    End Sub

    Private Sub SelectedCell(Optional ByRef Row_i As Integer = 1, Optional ByRef Col_i As Integer = 0)
        Try
            With EditGrid
                ' Logical column Col_i maps to grid column Col_i * 3 + 2, so 0 gives 2 and 1 gives
                ' 5. Out-of-range positions are ignored through the empty Catch.
                EditGrid.Item(Col_i * 3 + 2, Row_i).Selected = True
            End With
        Catch
            Err.Clear()
        End Try
    End Sub

    Private Sub frmMas_GroupKaijiKyoten_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        ' Cancel is written back unchanged, so this handler never blocks closing.
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub GroupGridDisp(Optional ByVal strSearch As String = "")

        Dim rsData As ADODB.Recordset
        Dim SQL As StringBuilder
        Dim g As DataGridViewRow
        Dim Column As DataGridViewColumn

        SQL = New StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  K_開示拠点")
        SQL.AppendLine("WHERE")
        ' Only header rows are listed: Code < 0 and 表示順番 = 0, ordered by 種別.
        SQL.AppendLine("  Code < 0")
        SQL.AppendLine("  AND 表示順番 = 0")
        If strSearch <> "" Then
            ' Single quotes are doubled for the LIKE literal. For example, O'K becomes '%O''K%'.
            SQL.AppendLine("  AND グループ名 LIKE '%" & Replace(strSearch, "'", "''") & "%'")
        End If
        SQL.AppendLine("ORDER BY")
        SQL.AppendLine("  種別")

        rsData = New ADODB.Recordset
        rsData.Open(SQL.ToString, DB, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)

        BeginControlUpdate(GroupGrid)

        Try

            ' DataSource is cleared before Rows.Clear, because rows of a bound grid cannot be
            ' cleared directly.
            GroupGrid.DataSource = Nothing
            GroupGrid.Rows.Clear()

            GroupGridTitle()

            GroupGrid.SuspendLayout()
            Try
                With GroupGrid
                    If rsData.EOF = False Then
                        Do Until rsData.EOF
                            g = New DataGridViewRow
                            g.CreateCells(GroupGrid)


                            ' Column layout: 0 = 種別, 1 = 分類 (null becomes 0), 2 = グループ名.
                            ' DeleteGroup and btnVotesEdit read these positions.
                            g.Cells(0).Value = rsData("種別").Value
                            g.Cells(1).Value = If(IsDBNull(rsData("分類").Value), 0, CInt(rsData("分類").Value))
                            g.Cells(2).Value = rsData("グループ名").Value


                            GroupGrid.Rows.Add(g)

                            rsData.MoveNext()
                        Loop
                    End If

                End With

            Finally
                rsData.Close()
                rsData = Nothing
                ' A cell in the first row is selected only when at least one row was loaded.
                If GroupGrid.Rows.Count > 0 Then
                    GroupGrid.Item(1, 0).Selected = True
                End If

                GroupGrid.ResumeLayout()

            End Try

            For Each Column In Me.GroupGrid.Columns

                Column.SortMode = DataGridViewColumnSortMode.NotSortable

            Next

            GroupGrid.DefaultCellStyle.Font = New Font(GroupGrid.DefaultCellStyle.Font.FontFamily, 10.0!)

        Finally
            EndControlUpdate(GroupGrid)
        End Try

    End Sub

    Private Sub GroupGridTitle()

        With GroupGrid

            ' The last column fills the remaining width.
            .Columns(.Columns.Count - 1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        End With

    End Sub

    Private Sub frmMas_KaijiKyoten_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Closing opens frmSubMenu in the same MDI parent and clears the MaxMDIChild flag that
        ' Load set.
        MDIFormMain.MDIChildShow(New frmSubMenu, Me.MdiParent)
        MaxMDIChild = False
    End Sub

    Private Sub frmMas_KaijiKyoten_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim ret As Boolean
        Dim WorkH As Long
        Dim mdiClient As System.Windows.Forms.MdiClient

        mdiClient = GetMdiClient(Me.MdiParent)

        ' WorkH is a quarter of the MDI client width, and WorkW equals it because of * 3 / 3. With
        ' Option Strict Off, the Double result is rounded into Long. For a width of 1200: WorkH =
        ' 300, the panel is 300 and the tree is 580.
        WorkH = mdiClient.ClientRectangle.Width / 4
        Dim WorkW As Long = WorkH * 3 / 3

        If mdiClient Is Nothing = False Then

            Me.Location = New Point(0, 0)
            Me.Size = mdiClient.ClientRectangle.Size

            Me.PanelSyukeiList.Width = WorkW

            Me.TreeView1.Width = WorkW * 2 - 20
            ' The middle panel takes the client height minus the top button panel and a fixed 334
            ' px.
            Me.MIddlePanel.Height = mdiClient.ClientRectangle.Height - Me.PanelTopButton.Height - 304 - 30

        End If

    End Sub


    Private Sub btnMoveLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveLeft.Click

        ' The move runs only in an edit mode. EditGrid_SelChange is still called in view mode,
        ' after redraw has been restored.
        EditGrid.MultiSelect = False
        If Mode_State <> MODE_VIEW Then

            ' SetRedraw 0 stops repainting while MoveCol and EditGridEntry rewrite the grid. -1 in
            ' Finally re-enables it even if they throw.
            SetRedraw(EditGrid.Handle, 0)
            Try
                '編集グリッドデータを左に移動する
                MoveCol(enumMoveButton.Left)

                '編集中データを更新する（全行更新）
                EditGridEntry()

            Finally
                SetRedraw(EditGrid.Handle, -1)
                EditGrid.Refresh()
            End Try

        End If

        EditGrid_SelChange(Me.EditGrid, New System.EventArgs())

    End Sub


    Private Sub btnMoveRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveRiht.Click

        EditGrid.MultiSelect = False
        If Mode_State <> MODE_VIEW Then

            SetRedraw(EditGrid.Handle, 0)
            Try
                '編集グリッドデータを右に移動する
                MoveCol(enumMoveButton.Right)

                '編集中データを更新する（全行更新）
                EditGridEntry()

            Finally
                SetRedraw(EditGrid.Handle, -1)
                EditGrid.Refresh()
            End Try

        End If

        EditGrid_SelChange(Me.EditGrid, New System.EventArgs())

    End Sub

    Private Sub btnKeiriIns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKeiriIns.Click

        Dim nodeCol As TreeNodeCollection
        Dim node As TreeNode
        Dim i As Integer
        Dim selectNode As TreeNode

        ' A disabled FrameTop means view mode, so the insert is ignored.
        If Me.FrameTop.Enabled = False Then
            Exit Sub
        End If

        EditGrid.MultiSelect = False
        If Mode_State <> MODE_VIEW Then

            SetRedraw(EditGrid.Handle, 0)
            SetRedraw(Me.TreeView1.Handle, 0)

            Try

                ' The count covers only checked second-level nodes. With none checked, one item is
                ' added for the currently selected node.
                Select Case Me.GetTreeViewCheckCount(Me.TreeView1)

                    Case 0
                        '編集グリッドに科目を追加する
                        KeiriKubunAddIn(0)
                        'グリッドに反映
                        EditGridEntry()

                    Case Else '施設データ にチェック付いている場合

                        ' While the tree has focus, checked facilities block this insert. Exit Sub
                        ' still runs Finally, so redraw is restored, but EditGrid_SelChange is
                        ' skipped.
                        If Me.ActiveControl Is Me.TreeView1 Then
                            '施設データのチェックを外すかｻｰﾋﾞｽ区分追加ボタンを押すよう促す
                            MessageBox.Show(Me, "施設データにチェックがあるため、ｻｰﾋﾞｽ区分の追加はできません。" & vbCrLf & _
                                            "チェックを外すかｻｰﾋﾞｽ区分追加ボタンをクリックしてください。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If

                        Me.TreeView1.SuspendLayout()
                        selectNode = Me.TreeView1.SelectedNode
                        For Each node In TreeView1.Nodes
                            If node.Nodes.Count > 0 Then
                                For i = 0 To node.Nodes.Count - 1
                                    If node.Nodes(i).Checked = True Then
                                        ' Each checked child is made the selected node
                                        ' temporarily, so KeiriKubunAddIn(0) works on it. It is
                                        ' then unchecked, and top-level checks are cleared too.
                                        ' The original selection is restored afterwards.
                                        Me.TreeView1.SelectedNode = node.Nodes(i)
                                        KeiriKubunAddIn(0)
                                        EditGridEntry()
                                        node.Nodes(i).Checked = False
                                    End If
                                Next
                            End If
                            If node.Checked Then
                                node.Checked = False
                            End If
                        Next
                        Me.TreeView1.SelectedNode = selectNode

                        Me.TreeView1.ResumeLayout()

                End Select
            Finally
                SetRedraw(Me.TreeView1.Handle, -1)
                Me.TreeView1.Refresh()

                SetRedraw(EditGrid.Handle, -1)
                EditGrid.Refresh()

            End Try
        End If
        EditGrid_SelChange(Me.EditGrid, New System.EventArgs())

    End Sub

    Private Function GetTreeViewCheckCount(ByRef tv As TreeView) As Integer
        Dim node As TreeNode
        Dim i As Integer
        Dim CheckCount As Integer

        CheckCount = 0

        ' Only children of top-level nodes are counted. For example, one facility with two checked
        ' children gives 2, and a checked top-level node alone gives 0.
        For Each node In tv.Nodes
            If node.Nodes.Count > 0 Then
                For i = 0 To node.Nodes.Count - 1
                    If node.Nodes(i).Checked = True Then
                        CheckCount = CheckCount + 1
                    End If
                Next
            End If
        Next

        Return CheckCount

    End Function

    ''' <summary>
    ''' There is no Handles clause, so this declaration binds no event. It differs from btnKeiriIns
    ''' only by passing 1 to KeiriKubunAddIn and by having no tree-check branch.
    ''' </summary>
    Private Sub btnSumIns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        If Me.FrameTop.Enabled = False Then
            Exit Sub
        End If

        EditGrid.MultiSelect = False
        If Mode_State <> MODE_VIEW Then

            SetRedraw(EditGrid.Handle, 0)
            Try
                '編集グリッドに科目を追加する
                KeiriKubunAddIn(1)
                'グリッドに反映
                EditGridEntry()

            Finally
                SetRedraw(EditGrid.Handle, -1)
                EditGrid.Refresh()
            End Try

        End If

        EditGrid_SelChange(Me.EditGrid, New System.EventArgs())

    End Sub

    Private Sub btnSpaceIns_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSpaceIns.Click

        If Me.FrameTop.Enabled = False Then
            Exit Sub
        End If

        ' Unlike the other buttons, redraw is suspended around the whole body, including
        ' EditGrid_SelChange.
        SetRedraw(EditGrid.Handle, 0)
        Try

            EditGrid.MultiSelect = False
            If Mode_State <> MODE_VIEW Then

                '編集グリッドにブランクを追加する
                BlankAddIn()
                'グリッドに反映
                EditGridEntry()

            End If

            EditGrid_SelChange(Me.EditGrid, New System.EventArgs())
        Finally

            SetRedraw(EditGrid.Handle, -1)
            EditGrid.Refresh()

        End Try

    End Sub

    Private Sub btnItemDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnItemDelete.Click

        If Me.FrameTop.Enabled = False Then
            Exit Sub
        End If

        EditGrid.MultiSelect = False
        If Mode_State = MODE_VIEW Then
            Exit Sub
        End If

        ' When DeleteKeiri returns False, the grid is not rewritten and EditGrid_SelChange is not
        ' called.
        If DeleteKeiri() = False Then Exit Sub

        SetRedraw(EditGrid.Handle, 0)

        Try

            EditGridEntry()

        Finally
            SetRedraw(EditGrid.Handle, -1)
            EditGrid.Refresh()

        End Try

        EditGrid_SelChange(Me.EditGrid, New System.EventArgs())

    End Sub



    Private Sub btnVotesEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnVotesEdit.Click

        Dim Ret As Integer
        Dim CancelFlag As Short
        Dim i As Integer

        Dim dgvRow As DataGridViewRow

        dgvRow = GroupGrid.CurrentRow


        Me.FrameTop.Enabled = True
        Me.TreeView1.Enabled = True

        EditGrid.MultiSelect = False

        i = 0
        ' CountEditFlag starts True and is checked after the load. If it is False by then, the
        ' mismatch warning is shown.
        CountEditFlag = True
        EditGrid.CurrentCell = EditGrid.Item(2, 0)

        ' Editing is enabled and the mode is set before validation. If GroupEditIn fails, the form
        ' stays in MODE_EDITION with FrameTop enabled.
        Mode_State = MODE_EDITION

        Me.FrameTop.Enabled = True
        Me.TreeView1.Enabled = True
        SetRedraw(EditGrid.Handle, 0)


        Try

            '編集画面データの入力チェックロジック
            If GroupEditIn() = False Then
                Exit Sub
            End If

            '編集対象データを削除する
            GroupDataDelete()



            ' Loading uses the 種別 in column 0 of the current GroupGrid row, after GroupDataDelete
            ' has run.
            GroupCheck(GroupGrid.Item(0, GroupGrid.CurrentRow.Index).Value)


            EditGrid.Item(2, 0).Selected = True
            EditGrid_SelChange(EditGrid, New System.EventArgs)

            If ComboBoxKaijiBunrui.SelectedIndex >= 0 Then
                Dim cmb As ModuleComboBox.ComboItem
                cmb = ComboBoxKaijiBunrui.SelectedItem
                ' A classification whose Data is 4 gets the extra SetNaibuTorihikiGrid layout.
                If cmb.Data = 4 Then
                    SetNaibuTorihikiGrid()
                End If
            End If

        Finally

            SetRedraw(EditGrid.Handle, -1)
            EditGrid.Refresh()

        End Try
        If CountEditFlag = True Then

        Else
            MessageBox.Show(Me, "集計名の設定と取込みデータが一致していません。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End If
    End Sub

End Class
