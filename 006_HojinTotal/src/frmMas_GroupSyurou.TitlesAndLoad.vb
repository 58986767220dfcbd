' Handles title editing, a paper-size flag, group deletion, data clean-up and start-up for a form
' whose edit grid holds each group as a triple of columns. In each triple, the first hidden
' column's header carries the group Code, the second hidden column's header carries the check
' state, and the visible third column's header shows the title. Leaving the title box, for example
' when Enter moves focus to the grid, runs its Validating handler. That handler calls ColTitleSet
' to insert or update the matching M_グループ就労 row, then adds one more triple when the last one was
' just titled. Load builds the grid, facility tree and classification combo, and attaches the
' check-box and combo focus handlers only afterwards. The shared Mode_State, EditCodeType and
' ProgramRanning values steer these handlers; title and check-box writes are skipped in view mode.
Option Strict Off
Option Explicit On
Partial Friend Class frmMas_GroupSyurou
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Keeps the grid in single-cell selection on every keystroke; no other work is done here.
    ''' </summary>
    Private Sub txtColTitle2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtColTitle2.TextChanged
        EditGrid.MultiSelect = False
        If Me.Visible = False Then Exit Sub
    End Sub
    ''' <summary>
    ''' On entering the title box, marks row 0 of the grid's current column as selected, so the
    ''' title being edited stays tied to that column.
    ''' </summary>
    Private Sub txtColTitle2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtColTitle2.Enter

        EditGrid.MultiSelect = False

        If EditGrid.CurrentCell IsNot Nothing Then
            With EditGrid
                Dim Col_i As Integer = EditGrid.CurrentCell.ColumnIndex
                EditGrid.Item(Col_i, 0).Selected = True

                With txtColTitle2
                    ' カーソルを末尾に移動 時間かかる場合あり
                    .SelectionStart = Microsoft.VisualBasic.Len(txtColTitle2.Text)
                    .SelectionLength = 0
                End With
            End With
        Else
            Console.Write("CurrentCell Nothing")
        End If

    End Sub
    ''' <summary>
    ''' Enter becomes a focus move to the grid and is swallowed. Any other key goes through
    ''' ModuleKeys.InputMaxLength against the box's MaxLength, and a result of 0 marks the key
    ''' handled so it is not inserted.
    ''' </summary>
    Private Sub txtColTitle2_KeyPress(ByVal Sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtColTitle2.KeyPress
        Dim KeyAscii As Integer
        Dim Textbox As System.Windows.Forms.TextBox
        Textbox = CType(Sender, System.Windows.Forms.TextBox)
        KeyAscii = Microsoft.VisualBasic.Asc(e.KeyChar)
        EditGrid.MultiSelect = False
        ' Index 1 sends focus to the grid when the key is Enter (code 13) and the form is not in
        ' view mode; in view mode only the grid focus below happens.
        txtTitleSetForcus(1, KeyAscii)
        If KeyAscii = System.Windows.Forms.Keys.Enter Then
            ' Leaving the box this way raises its Validating event, which saves the title through
            ' ColTitleSet.
            EditGrid.Focus()
            KeyAscii = 0
        Else

            KeyAscii = ModuleKeys.InputMaxLength(CType(Textbox, System.Windows.Forms.Control).Text, Textbox.MaxLength, KeyAscii)
        End If
        e.KeyChar = Microsoft.VisualBasic.Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Moves focus after an Enter key: Index 0 goes to the title box, any other value to the grid.
    ''' ProgramRanning is raised only for the duration of the Focus call, so handlers fired by the
    ''' focus change see it set. Both parameters are ByRef but are only read.
    ''' </summary>
    Private Sub txtTitleSetForcus(ByRef Index As Integer, ByRef KeyAscii As Integer)
        If KeyAscii = 13 Then
            If Mode_State <> MODE_VIEW Then
                ProgramRanning = True
                If Index = 0 Then
                    txtColTitle2.Focus()
                Else
                    EditGrid.Focus()
                End If
                ProgramRanning = False
            End If
        End If
    End Sub
    ''' <summary>
    ''' Saves the title, then makes sure an empty triple of columns exists after the edited one so
    ''' another group can be titled. The Cancel flag is read and written back unchanged, so
    ''' validation never blocks the focus change.
    ''' </summary>
    Private Sub txtColTitle2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtColTitle2.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        EditGrid.MultiSelect = False
        Dim Col_i As Integer
        Col_i = ColTitleSet()
        ' Integer / gives a Double that Option Strict Off rounds back to Integer. Visible column 2
        ' gives 0.67 → 1 and column 5 gives 1.67 → 2, the index of the next triple; the -1 failure
        ' result gives -0.33 → 0.
        Col_i = Col_i / 3

        ' Example: after titling column 5 in a six-column grid, Col_i is 2 and the grid grows to 9
        ' columns, adding code, check and title columns 6 to 8.
        If EditGrid.ColumnCount < (Col_i * 3) + 3 Then
            EditGrid.ColumnCount = (Col_i * 3) + 3
            ' Visibleプロパティ初期化プロパティ初期化
            EditGrid.Columns(Col_i * 3 + 0).Visible = False
            EditGrid.Columns(Col_i * 3 + 0).SortMode = DataGridViewColumnSortMode.NotSortable
            EditGrid.Columns(Col_i * 3 + 1).Visible = False
            EditGrid.Columns(Col_i * 3 + 1).SortMode = DataGridViewColumnSortMode.NotSortable
            EditGrid.Columns(Col_i * 3 + 2).Visible = True
            EditGrid.Columns(Col_i * 3 + 2).SortMode = DataGridViewColumnSortMode.NotSortable

        End If

        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Writes the title box and classification combo into the M_グループ就労 row for the grid's current
    ''' column. Returns that column index, or -1 when the grid has neither a current nor a selected
    ''' cell. The column is expected to be the visible third of a triple, so Col_i - 2 is the hidden
    ''' column whose header text is the group Code.
    ''' </summary>
    Private Function ColTitleSet() As Integer
        Dim Code As Integer
        Dim Col_i As Integer

        If EditGrid.CurrentCell Is Nothing Then
            If EditGrid.SelectedCells.Count > 0 Then
                Col_i = EditGrid.SelectedCells(0).ColumnIndex
            Else
                Return -1
            End If
        Else
            Col_i = EditGrid.CurrentCell.ColumnIndex
        End If

        EditGrid.ResumeLayout()
        Try
            With EditGrid
                EditGrid.Item(Col_i, 0).Selected = True
                If Mode_State <> MODE_VIEW Then
                    ' A non-numeric code header, such as an empty one, means a new group. It gets
                    ' the next ID from MGroupMAXID, so the row inserted below has a Code.
                    If Not IsNumeric(EditGrid.Columns(Col_i - 2).HeaderCell.Value) Then
                        .Columns(Col_i - 2).HeaderText = CStr(MGroupMAXID())
                    End If
                    If EditGrid.Columns(Col_i - 2).HeaderCell.Value <> "" Then
                        Code = CInt(EditGrid.Columns(Col_i - 2).HeaderCell.Value)

                        Dim strSql As New System.Text.StringBuilder
                        strSql.AppendLine("SELECT")
                        strSql.AppendLine("  グループデータ,")
                        strSql.AppendLine("  Code,")
                        strSql.AppendLine("  グループ名,")
                        strSql.AppendLine("  就労分類,")
                        strSql.AppendLine("  種別,")
                        strSql.AppendLine("  表示順番,")
                        strSql.AppendLine("  グループ名_2")
                        strSql.AppendLine("FROM")
                        strSql.AppendLine("  M_グループ就労")
                        strSql.AppendLine("WHERE")
                        strSql.AppendLine("  Code = " & Code.ToString())
                        strSql.AppendLine("  AND 種別 = " & EditCodeType.ToString())

                        Dim oRs As New ADODB.Recordset
                        oRs.Open(strSql.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                        Try
                            ' No row for this Code and EditCodeType means insert: AddNew fills in
                            ' both key values, and the single Update below writes the remaining
                            ' fields in either case.
                            If oRs.EOF Then
                                oRs.AddNew()
                                oRs.Fields("Code").Value = Code
                                oRs.Fields("種別").Value = EditCodeType
                            End If

                            Dim tmpItem As ModuleComboBox.ComboItem = Nothing
                            If ComboBoxSyurouBunrui.SelectedIndex >= 0 Then
                                tmpItem = CType(ComboBoxSyurouBunrui.SelectedItem, ModuleComboBox.ComboItem)
                                oRs.Fields("就労分類").Value = tmpItem.Data
                            Else
                                ' With no classification selected the row stores -1, whereas the
                                ' blank first combo item stores its Data of 0.
                                oRs.Fields("就労分類").Value = -1
                            End If
                            oRs.Fields("グループ名").Value = tmpItem.OptionText
                            ' An empty subtitle is stored as a single space rather than an empty
                            ' string.
                            oRs.Fields("グループ名_2").Value = If(txtColTitle2.Text <> "", txtColTitle2.Text, " ")
                            ' The visible header shows the classification text and the subtitle on
                            ' two lines; for example, "X" and "Y" become "X" & CRLF & "Y".
                            .Columns(Col_i).HeaderText = tmpItem.OptionText & vbCrLf & txtColTitle2.Text
                            oRs.Update()
                        Finally
                            oRs.Close()
                            oRs = Nothing
                        End Try

                        ' EditGridEntry is skipped while focus sits on the classification combo.
                        If Me.ActiveControl IsNot ComboBoxSyurouBunrui Then
                            Call EditGridEntry()
                        End If
                    End If
                End If
                EditGrid.Item(Col_i, 0).Selected = True
                ColTitleSet = Col_i
            End With
        Finally
            EditGrid.ResumeLayout()
        End Try
    End Function

    ''' <summary>
    ''' Although bound to GroupGrid's SelectionChanged, it reads EditGrid's current cell and
    ''' refreshes the title inputs for that column through SetColTitle. Nothing happens when
    ''' EditGrid has no current cell.
    ''' </summary>
    Private Sub EditGrid_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GroupGrid.SelectionChanged

        With EditGrid
            If .CurrentCell Is Nothing Then
            Else
                Call SetColTitle(.CurrentCell.ColumnIndex)
            End If
        End With
    End Sub
    ''' <summary>
    ''' Stores the check box state for the group whose visible title column is current. It is
    ''' attached in Load after set-up, so state changes made while the form initialises do not write
    ''' to the database.
    ''' </summary>
    Private Sub CheckBreakedown_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        With EditGrid
            If Mode_State = MODE_VIEW Then Exit Sub
            Dim col As Integer
            col = .CurrentCell.ColumnIndex
            ' (col + 1) Mod 3 = 0 accepts only the visible title columns (2, 5, 8, …), and the
            ' row-1 cell of that column must also hold a value.
            If ((((col + 1) Mod 3 = 0) And col <> 0) AndAlso EditGrid.Item(col, 1).Value <> "") Then
                ' The check state is kept as text in the hidden second column's header; for
                ' example, Checked gives "1".
                .Columns(col - 1).HeaderText = CheckBreakedown.CheckState

                Dim strSql As New System.Text.StringBuilder
                strSql.AppendLine("SELECT")
                strSql.AppendLine("  Code,")
                strSql.AppendLine("  用紙サイズ")
                strSql.AppendLine("FROM")
                strSql.AppendLine("  M_グループ就労")
                strSql.AppendLine("WHERE")
                strSql.AppendLine("  Code = " & EditGrid.Columns(col - 2).HeaderCell.Value)
                strSql.AppendLine("  AND 種別 = " & EditCodeType.ToString())

                Dim oRs As New ADODB.Recordset
                oRs.Open(strSql.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                Try
                    ' 用紙サイズ is written as -1 when checked and 0 otherwise, the VB True/False
                    ' integer values.
                    oRs.Fields("用紙サイズ").Value = IIf(CheckBreakedown.CheckState = System.Windows.Forms.CheckState.Checked, -1, 0)
                    oRs.Update()
                Finally
                    oRs.Close()
                    oRs = Nothing
                End Try
            End If
        End With
    End Sub

    ''' <summary>
    ''' Double-clicking a group row does the same as the edit button.
    ''' </summary>
    Private Sub GroupGrid_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GroupGrid.DoubleClick
        btnVotesEdit_Click(Me, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' After a Yes to the confirmation, deletes every M_グループ就労 row whose 種別 equals the selected
    ''' GroupGrid row's column-0 value, then resets the form to its empty view-mode state. The row
    ''' must have a numeric column-0 value, and the return value is left False.
    ''' </summary>
    Private Function DeleteGroup() As Boolean

        DeleteGroup = False

        If GroupGrid.CurrentCell Is Nothing Then Exit Function

        Dim i As Integer
        i = GroupGrid.CurrentRow.Index

        If IsNumeric(GroupGrid.Item(0, i).Value) Then
            If MsgBox("「" & Trim(CStr(GroupGrid.Item(1, i).Value)) & "」 を削除します。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Me.Text) = MsgBoxResult.Yes Then
                FrameTop.Enabled = False
                TreeView1.Enabled = False

                Dim cmd As ADODB.Command
                Dim strSQL As New System.Text.StringBuilder()
                strSQL.AppendLine("DELETE")
                strSQL.AppendLine("FROM")
                strSQL.AppendLine("  M_グループ就労")
                strSQL.AppendLine("WHERE")
                strSQL.AppendLine("  種別 = " & GroupGrid.Item(0, i).Value)

                cmd = New ADODB.Command
                cmd.ActiveConnection = ModuleApplication.DB
                cmd.CommandText = strSQL.ToString()
                cmd.Execute()

                Call GroupGridDisp("")
                cmbGroupName.Text = ""
                cmbPrintTitle.Text = ""
                ComboBoxJigyousyo.Text = ""
                ComboBoxSyurouBunrui.Text = ""
                txtColTitle2.Text = ""
                ' Shrinking to zero rows and two columns before regrowing discards every cell and
                ' extra column. The grid comes back as GRID_MAX_LINES empty rows with the two
                ' initial triples.
                EditGrid.RowCount = 0
                EditGrid.ColumnCount = 2
                EditGrid.RowCount = GRID_MAX_LINES
                EditGrid.ColumnCount = 6
                Call EditGridWidth(100)
                Mode_State = MODE_VIEW
                EditCodeType = 0
                ' Column 2 is the visible title column of the first triple.
                EditGrid.Item(2, 0).Selected = True
                CountEditFlag = True
            End If
        End If

    End Function
    ''' <summary>
    ''' Inside one transaction, removes the M_グループ就労 rows of 種別 0 with a single DELETE, then those
    ''' of 種別 1 and 999 one by one through updatable recordsets. Any exception rolls back all three
    ''' steps and shows a failure message.
    ''' </summary>
    Private Sub VersionChenge()
        DB.BeginTrans()
        Dim cmd As ADODB.Command
        Dim flg As Boolean
        flg = False
        Try
            Dim strSQL As New System.Text.StringBuilder()
            strSQL.AppendLine("DELETE")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine("  M_グループ就労")
            strSQL.AppendLine("WHERE")
            strSQL.AppendLine("  種別 = 0")

            cmd = New ADODB.Command
            cmd.ActiveConnection = ModuleApplication.DB
            cmd.CommandText = strSQL.ToString()
            cmd.Execute()

            strSQL = New System.Text.StringBuilder()
            strSQL.AppendLine("SELECT")
            strSQL.AppendLine("  Code,")
            strSQL.AppendLine("  種別,")
            strSQL.AppendLine("  グループ名,")
            strSQL.AppendLine("  グループデータ,")
            strSQL.AppendLine("  表示順番,")
            strSQL.AppendLine("  グループ名_2,")
            strSQL.AppendLine("  用紙サイズ")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine("  M_グループ就労")
            strSQL.AppendLine("WHERE")
            strSQL.AppendLine("  種別 = 1")
            Dim oRs As New ADODB.Recordset
            oRs.Open(strSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            Try
                ' Each row is deleted at the cursor position and the cursor then moves on; the
                ' loop ends at EOF.
                While Not oRs.EOF
                    oRs.Delete(ADODB.AffectEnum.adAffectCurrent)
                    oRs.MoveNext()
                End While
            Finally
                oRs.Close()
            End Try

            '通常のみ
            strSQL = New System.Text.StringBuilder()
            strSQL.AppendLine("SELECT")
            strSQL.AppendLine("  Code,")
            strSQL.AppendLine("  種別,")
            strSQL.AppendLine("  グループ名,")
            strSQL.AppendLine("  グループデータ,")
            strSQL.AppendLine("  表示順番,")
            strSQL.AppendLine("  グループ名_2,")
            strSQL.AppendLine("  用紙サイズ")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine("  M_グループ就労")
            strSQL.AppendLine("WHERE")
            strSQL.AppendLine("  種別 = 999")
            Dim oRs_2 As New ADODB.Recordset
            oRs_2.Open(strSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            Try
                If Not oRs_2.EOF Then ' Sordの更新ができないデータ対策
                    While Not oRs_2.EOF
                        oRs_2.Delete(ADODB.AffectEnum.adAffectCurrent)
                        oRs_2.MoveNext()
                    End While
                End If
            Finally
                oRs_2.Close()
                oRs_2 = Nothing
            End Try
            DB.CommitTrans()
        Catch ex As Exception
            DB.RollbackTrans()
            MessageBox.Show(Me, "データベースの更新に失敗しました。", CType(16, String))
        End Try
    End Sub
    ''' <summary>
    ''' Refills the classification combo with a blank item (Data 0) first, then one item per M_就労分類
    ''' row in ID order, holding its name, ID and short name. Nothing is left selected, so
    ''' ColTitleSet stores -1 until the user picks an item.
    ''' </summary>
    Private Sub SetComboBoxSyurouBunrui()
        ComboBoxSyurouBunrui.Items.Clear()
        With ComboBoxSyurouBunrui.Items
            Dim tmpItem As New ModuleComboBox.ComboItem("", 0, "")
            .Add(tmpItem)

            Dim strSQL As New System.Text.StringBuilder()
            strSQL.AppendLine("SELECT")
            strSQL.AppendLine("  *")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine("  M_就労分類")
            strSQL.AppendLine("ORDER BY")
            strSQL.AppendLine("  就労分類ID")
            Dim oRs As New ADODB.Recordset
            oRs.Open(strSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly)
            Try

                Dim tmpstSyurouBunrui As ModuleSyurou.stSyurouBunrui = Nothing
                While Not oRs.EOF
                    tmpstSyurouBunrui.BunruiCode = oRs.Fields("就労分類ID").Value
                    tmpstSyurouBunrui.BunruiName = oRs.Fields("就労分類名称").Value.ToString

                    tmpItem = New ModuleComboBox.ComboItem(oRs.Fields("就労分類名称").Value.ToString, CInt(oRs.Fields("就労分類ID").Value), oRs.Fields("就労分類短縮").Value.ToString)
                    .Add(tmpItem)

                    oRs.MoveNext()
                End While
            Finally
                oRs.Close()
            End Try
            If ComboBoxSyurouBunrui.Items.Count > 0 Then
                ComboBoxSyurouBunrui.SelectedIndex = -1
            End If
        End With
    End Sub

    ''' <summary>
    ''' Builds the form's initial state: the MDI menu is disabled, inputs are cleared and view mode
    ''' is set. The edit grid gets GRID_MAX_LINES rows and two triples of non-sortable columns, then
    ''' the tree, group grid and classification combo are loaded from the database.
    ''' </summary>
    Private Sub frmMas_GroupSyurou_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim methodInfo As System.Reflection.MethodInfo

        Try
            MDIFormMain.PanelLeftMenu.Enabled = False
            MaxMDIChild = True

            ' ダブルバッファリングON
            Dim pi As System.Reflection.PropertyInfo
            Dim t = GetType(DataGridView)
            ' DoubleBuffered is not public on DataGridView, so it is set through reflection to cut
            ' flicker when the grid redraws.
            pi = t.GetProperty("DoubleBuffered", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
            pi.SetValue(Me.EditGrid, True, Nothing)

            ' ForceScrollbarUpdate is looked up by name and invoked only when the TreeView type
            ' has it.
            methodInfo = TreeView1.GetType().GetMethod("ForceScrollbarUpdate", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance)

            If methodInfo IsNot Nothing Then methodInfo.Invoke(TreeView1, New Object() {True})

            cmbGroupName.Text = ""
            cmbPrintTitle.Text = ""
            ComboBoxJigyousyo.Text = ""
            ComboBoxSyurouBunrui.Text = ""
            txtColTitle2.Text = ""
            optPaperSize_A4V.Checked = True
            optPaperSize_A3.Checked = False
            Mode_State = MODE_VIEW
            FrameTop.Enabled = False
            TreeView1.Enabled = False

            ' dgvRowHeaderCell becomes the header-cell template for each row the grid creates from
            ' here on.
            EditGrid.RowTemplate.HeaderCell = New dgvRowHeaderCell()
            EditGrid.RowHeadersWidth = 28
            EditGrid.RowHeadersVisible = True
            EditGrid.RowTemplate.Height = 20


            EditGrid.RowCount = GRID_MAX_LINES
            EditGrid.ColumnCount = 6 ' フィールド数

            For Each column As DataGridViewColumn In EditGrid.Columns
                column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            EditGrid.AllowDrop = True

            Call EditGridWidth(100)
            Call DispTreeView()
            Call GroupGridDisp("")

            Call SelectedRow()
            ' Attached only now, after the grid and lists are filled, so set-up does not trigger
            ' database writes from the check box.
            AddHandler CheckBreakedown.CheckStateChanged, AddressOf CheckBreakedown_CheckStateChanged
            Call SetComboBoxSyurouBunrui()

            EditCodeType = 0
            ProgramRanning = False
        Finally
            ' Runs even if set-up throws: selects the first title column and pins the form to the
            ' top-left corner.
            EditGrid.Item(2, 0).Selected = True
            Me.Location = New System.Drawing.Point(0, 0)
        End Try
        ' These lines run only when Load finished without an exception, because an exception
        ' leaves the sub after the Finally block.
        AddHandler cmbGroupName.GotFocus, AddressOf cmbGroupName_GotFocus
        AddHandler cmbPrintTitle.GotFocus, AddressOf cmbPrintTitle_GotFocus
        AddHandler ComboBoxJigyousyo.GotFocus, AddressOf ComboBoxJigyousyo_GotFocus

    End Sub

    ''' <summary>
    ''' Shares its pattern with the two handlers below; all three are wired in Load rather than
    ''' through Handles.
    ''' </summary>
    Private Sub cmbGroupName_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim t As ComboBox = CType(sender, ComboBox) 'senderを変換
        t.Select(t.Text.Length, 0)  '最後尾にキャレットを移動
    End Sub
    Private Sub cmbPrintTitle_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim t As ComboBox = CType(sender, ComboBox) 'senderを変換
        t.Select(t.Text.Length, 0)  '最後尾にキャレットを移動
    End Sub
    Private Sub ComboBoxJigyousyo_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim t As ComboBox = CType(sender, ComboBox) 'senderを変換
        t.Select(t.Text.Length, 0)  '最後尾にキャレットを移動
    End Sub

    ''' <summary>
    ''' Rebuilds TreeView1 from M_施設情報, with one root per distinct Code and facility name and child
    ''' nodes for that root's named accounting divisions. Root keys are "Key_" &amp; Code and child
    ''' keys are "Key_" &amp; Code &amp; "-" &amp; 経理区分Code; for example, Code 3 with division 2
    ''' gives "Key_3" and "Key_3-2". The first root is selected at the end.
    ''' </summary>
    Private Sub DispTreeView()

        Dim strSQL As System.Text.StringBuilder
        Dim oRsJigyosyo As ADODB.Recordset
        Dim oRsKeiri As ADODB.Recordset
        Dim myNode As System.Windows.Forms.TreeNode
        Dim JigyousyosCode() As Integer
        Dim i As Integer
        System.Windows.Forms.Cursor.Current = MousePoint_1
        Try
            With TreeView1
                .Visible = False
                .Nodes.Clear()
                .ImageList = ImageList1
            End With

            ' 事業所一覧取得
            strSQL = New System.Text.StringBuilder()
            strSQL.AppendLine("SELECT")
            strSQL.AppendLine("  Code,")
            strSQL.AppendLine("  施設名")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine("  M_施設情報")
            strSQL.AppendLine("GROUP BY")
            strSQL.AppendLine("  Code,")
            strSQL.AppendLine("  施設名")
            strSQL.AppendLine("ORDER BY")
            strSQL.AppendLine("  Code")

            oRsJigyosyo = New ADODB.Recordset
            oRsJigyosyo.Open(strSQL.ToString(), DB, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)

            ' A second query counts the distinct facilities, which sizes the code array before the
            ' first recordset is walked.
            strSQL = New System.Text.StringBuilder()
            strSQL.AppendLine("SELECT")
            strSQL.AppendLine("  COUNT(*) AS RecordCount")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine("  (")
            strSQL.AppendLine("  SELECT")
            strSQL.AppendLine("    Code,")
            strSQL.AppendLine("    施設名")
            strSQL.AppendLine("  FROM")
            strSQL.AppendLine("    M_施設情報")
            strSQL.AppendLine("  GROUP BY")
            strSQL.AppendLine("    Code,")
            strSQL.AppendLine("    施設名")
            strSQL.AppendLine("  ORDER BY")
            strSQL.AppendLine("    Code")
            strSQL.AppendLine("  )")

            oRsKeiri = New ADODB.Recordset
            oRsKeiri.Open(strSQL.ToString(), DB, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)

            Try
                If Not oRsJigyosyo.EOF Then
                    ' ReDim takes an upper bound, so the array has RecordCount + 1 slots, which i
                    ' fills in Code order.
                    ReDim JigyousyosCode(CInt(oRsKeiri.Fields("RecordCount").Value))   '施設配列
                    i = 0

                    Do Until oRsJigyosyo.EOF
                        myNode = TreeView1.Nodes.Add(
                            "Key_" & oRsJigyosyo.Fields("Code").Value,
                            CStr(IIf(IsDBNull(oRsJigyosyo.Fields("施設名").Value), "", oRsJigyosyo.Fields("施設名").Value)), 0)

                        JigyousyosCode(i) = CInt(oRsJigyosyo.Fields("Code").Value)
                        i = i + 1
                        oRsJigyosyo.MoveNext()
                    Loop
                Else
                    ' With no facilities, the cursor is restored and the sub exits; the Finally
                    ' blocks still close both recordsets and make the tree visible again.
                    System.Windows.Forms.Cursor.Current = MousePoint_0
                    MsgBox("施設情報がみつかりませんでした。", MsgBoxStyle.Critical, Me.Text)
                    Exit Sub
                End If
            Finally
                oRsKeiri.Close()
                oRsKeiri = Nothing
                oRsJigyosyo.Close()
                oRsJigyosyo = Nothing
            End Try

            Try
                For i = 0 To UBound(JigyousyosCode)
                    strSQL = New System.Text.StringBuilder()
                    strSQL.AppendLine("SELECT")
                    strSQL.AppendLine("  *")
                    strSQL.AppendLine("FROM")
                    strSQL.AppendLine("  M_施設情報")
                    strSQL.AppendLine("WHERE")
                    strSQL.AppendLine("  Code = " & CStr(JigyousyosCode(i)))
                    strSQL.AppendLine("ORDER BY")
                    strSQL.AppendLine("  経理区分Code")

                    oRsKeiri = New ADODB.Recordset
                    oRsKeiri.Open(strSQL.ToString(), DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
                    Try
                        Do Until oRsKeiri.EOF  ' 経理区分毎
                            ' Rows with a null or empty division name, or with division Code 0,
                            ' get no child node.
                            If IsDBNull(oRsKeiri.Fields("経理区分名").Value) = False AndAlso oRsKeiri.Fields("経理区分名").Value <> "" Then
                                If oRsKeiri.Fields("経理区分Code").Value <> 0 Then
                                    ' The parent is found by key anywhere in the tree; Find
                                    ' returns an array, and its first match is used.
                                    myNode = TreeView1.Nodes.Find("Key_" & oRsKeiri.Fields("Code").Value, True)(0).Nodes.Add(
                                        "Key_" & oRsKeiri.Fields("Code").Value & "-" & oRsKeiri.Fields("経理区分Code").Value,
                                        CStr(oRsKeiri.Fields("経理区分名").Value))
                                End If
                            End If
                            oRsKeiri.MoveNext()
                        Loop
                    Finally
                        oRsKeiri.Close()
                    End Try
                Next
            Finally
                oRsKeiri = Nothing
            End Try
            TreeView1.SelectedNode = TreeView1.Nodes(0)

            Exit Sub
        Catch
            ' Any database or tree error is reported with its text and the sub returns; the outer
            ' Finally still restores visibility and the cursor.
            MessageBox.Show(Me, ErrorToString, CType(48, String))
        Finally
            TreeView1.Visible = True
            System.Windows.Forms.Cursor.Current = MousePoint_0
        End Try

    End Sub

    Private Sub SelectedRow(Optional ByRef Code As Integer = 1)
    End Sub

    ''' <summary>
    ''' Selects the visible title cell of group Col_i on row Row_i, which is column Col_i * 3 + 2;
    ''' for example, Col_i 1 and Row_i 4 select column 5 of row 4. An out-of-range cell raises an
    ''' exception that is cleared and ignored.
    ''' </summary>
    Private Sub SelectedCell(Optional ByRef Row_i As Integer = 1, Optional ByRef Col_i As Integer = 0)

        Try
            With EditGrid
                EditGrid.Item((Col_i * 3) + 2, Row_i).Selected = True
            End With
        Catch ex As Exception
            Err.Clear()
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Reads the cancel flag and close reason and writes the flag back as it was, so closing
    ''' proceeds as requested.
    ''' </summary>
    Private Sub frmMas_GroupSyurou_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        eventArgs.Cancel = Cancel

    End Sub
End Class
