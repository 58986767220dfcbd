' Maintains group definitions in the M_グループ table through three controls: a group list
' (GroupGrid), a facility tree (TreeView1) and an edit grid (EditGrid). In the edit grid, each
' group takes three columns: the first column's header holds the group Code, the second's header
' holds the breakdown state, and the third displays the titles. On load the form sets up the
' grids, builds the tree from M_施設情報 and fills the group list with rows whose Code is below zero
' and whose 表示順番 is 0, keyed by 種別. Title and breakdown edits are written straight to the M_グループ
' row matching that header Code and EditCodeType, and only while Mode_State is not MODE_VIEW.
' DeleteGroup removes every row of a 種別 and returns the edit area to view mode with EditCodeType
' 0.
Option Strict Off
Option Explicit On
Partial Friend Class frmMas_Group2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Saves the two title text boxes for the group of the current column triple and returns the
    ''' current column index. The group Code is read from the header two columns to the left, so
    ''' current column 5 uses the header of column 3. A missing row for that Code and EditCodeType
    ''' is inserted; an existing one is updated.
    ''' </summary>
    Private Function ColTitleSet() As Integer
        Dim iCol As Integer
        Dim iCode As Integer
        Dim rs As ADODB.Recordset
        EditGrid.ResumeLayout()
        Try
            With EditGrid
                ' Needs a current cell; without one the NullReferenceException leaves through the
                ' Finally.
                iCol = .CurrentCell.ColumnIndex
                'タイトルチェック
                EditGrid(iCol, 0).Selected = True
                If Mode_State <> MODE_VIEW Then
                    ' iCol must be at least 2, or Columns(iCol - 2) throws. A header that is not
                    ' numeric, such as a blank one, first gets a new Code from MGroupMAXID.
                    If IsNumeric(EditGrid.Columns(iCol - 2).HeaderCell.Value) = False Then
                        .Columns(iCol - 2).HeaderText = MGroupMAXID()
                    End If
                    ' Nothing is written while the header is still an empty string.
                    If EditGrid.Columns(iCol - 2).HeaderCell.Value <> "" Then
                        ' Option Strict Off lets the header object convert implicitly to Integer.
                        iCode = EditGrid.Columns(iCol - 2).HeaderCell.Value
                        Dim cnsql As New System.Text.StringBuilder()
                        cnsql.AppendLine("SELECT")
                        cnsql.AppendLine("  グループデータ,")
                        cnsql.AppendLine("  Code,")
                        cnsql.AppendLine("  グループ名,")
                        cnsql.AppendLine("  種別,")
                        cnsql.AppendLine("  表示順番,")
                        cnsql.AppendLine("  グループ名_2")
                        cnsql.AppendLine("FROM")
                        cnsql.AppendLine("  M_グループ")
                        cnsql.AppendLine("WHERE")
                        ' iCode is an Integer, so only digits go into this condition.
                        cnsql.AppendLine("  Code = " + iCode.ToString())
                        cnsql.AppendLine("  AND 種別 = " + EditCodeType.ToString())

                        rs = New ADODB.Recordset
                        ' A dynamic cursor with pessimistic locking is used here because the code
                        ' calls AddNew and Update on this recordset.
                        rs.Open(cnsql.ToString(), DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                        Try
                            With rs
                                ' EOF means no row exists for this Code and 種別, so a new row is
                                ' created with both key fields. Otherwise the first matching row
                                ' is edited.
                                If .EOF Then
                                    '新規登録
                                    .AddNew()
                                    .Fields("Code").Value = iCode
                                    .Fields("種別").Value = EditCodeType
                                End If
                                ' An empty text box is stored as a single space rather than as an
                                ' empty string.
                                .Fields("グループ名").Value = IIf(txtColTitle1.Text <> "", txtColTitle1.Text, " ")
                                .Fields("グループ名_2").Value = IIf(txtColTitle2.Text <> "", txtColTitle2.Text, " ")
                                ' The header shows both titles joined by two spaces, for example
                                ' "Sales  East".
                                EditGrid.Columns(iCol).HeaderText = txtColTitle1.Text & "  " & txtColTitle2.Text
                                .Update()
                            End With
                        Finally
                            ' Closing in Finally releases the locked recordset even when Update
                            ' throws.
                            rs.Close()
                            rs = Nothing
                        End Try
                        ' EditGridEntry runs only after a row has been written.
                        EditGridEntry()
                    End If
                End If
                EditGrid(iCol, 0).Selected = True
                ColTitleSet = iCol
            End With
        Finally
            EditGrid.ResumeLayout()
        End Try
    End Function

    Private Sub EditGrid_SelChange(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles GroupGrid.SelectionChanged

    End Sub

    ''' <summary>
    ''' Stores the breakdown check box for the group of the current triple, but only when the
    ''' current column is a triple's third column. (iCol + 1) Mod 3 = 0 holds for columns 2, 5, 8
    ''' and so on; for example column 5 gives 6 Mod 3 = 0. Row 1 of that column must also be
    ''' non-empty.
    ''' </summary>
    Private Sub CheckBreakedown_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckBreakedown.CheckStateChanged
        Dim iCol As Integer
        Dim rsSave As ADODB.Recordset
        With EditGrid
            If Mode_State <> MODE_VIEW Then
                iCol = .CurrentCell.ColumnIndex
                If (iCol + 1) Mod 3 = 0 And iCol <> 0 Then
                    If EditGrid(iCol, 1).Value <> "" Then
                        ' The middle column's header receives the CheckState as a number: 0 for
                        ' unchecked, 1 for checked, 2 for indeterminate.
                        .Columns(iCol - 1).HeaderText = CheckBreakedown.CheckState
                        Dim cnsql As New System.Text.StringBuilder()
                        cnsql.AppendLine("SELECT")
                        cnsql.AppendLine("  Code,")
                        cnsql.AppendLine("  用紙サイズ")
                        cnsql.AppendLine("FROM")
                        cnsql.AppendLine("  M_グループ")
                        cnsql.AppendLine("WHERE")
                        ' Here the header text is concatenated as it stands; ColTitleSet converts
                        ' it through an Integer first.
                        cnsql.AppendLine("  Code = " & EditGrid.Columns(iCol - 2).HeaderCell.Value)
                        cnsql.AppendLine("  AND 種別 = " & EditCodeType.ToString())
                        rsSave = New ADODB.Recordset
                        rsSave.Open(cnsql.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                        Try
                            With rsSave
                                ' Checked is stored as -1 and any other state, including
                                ' indeterminate, as 0.
                                .Fields("用紙サイズ").Value = IIf(CheckBreakedown.CheckState = CheckState.Checked, -1, 0)
                                .Update()
                            End With
                        Finally
                            rsSave.Close()
                            rsSave = Nothing
                        End Try
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' A double-click on the group list does the same as the edit button.
    ''' </summary>
    Private Sub GroupGrid_DblClick(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles GroupGrid.DoubleClick
        btnVotesEdit_Click(Me, New System.EventArgs())
    End Sub

    ''' <summary>
    ''' Deletes the selected group after confirmation and resets the edit area. Column 0 of the list
    ''' holds 種別, and column 1 holds the name. No path sets the result to True, so callers always
    ''' get False.
    ''' </summary>
    Private Function DeleteGroup() As Boolean
        Dim iRowNo As Integer
        Dim Ret As Microsoft.VisualBasic.MsgBoxResult
        DeleteGroup = False
        ' With no current cell, the function returns False and nothing is deleted.
        If GroupGrid.CurrentCell Is Nothing Then
            Exit Function
        End If
        iRowNo = GroupGrid.CurrentRow.Index
        'グループCodeチェック(マイナスコード)
        If IsNumeric(GroupGrid(0, iRowNo).Value) = True Then
            '確認
            Ret = MsgBox("「" + Trim(GroupGrid(1, iRowNo).Value) + "」 を削除します。よろしいですか？", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, Me.Text)
            ' Any answer other than Yes leaves the data untouched.
            If Ret <> MsgBoxResult.Yes Then
                Exit Function
            End If
            ' These are the same controls Load disables for view mode.
            FrameTop.Enabled = False
            TreeView1.Enabled = False
            Dim cnsqlDEL As New System.Text.StringBuilder()
            cnsqlDEL.AppendLine("DELETE")
            cnsqlDEL.AppendLine("FROM")
            cnsqlDEL.AppendLine("  M_グループ")
            cnsqlDEL.AppendLine("WHERE")
            ' The delete filters only on 種別, so it removes every M_グループ row of that 種別, not just
            ' the listed header row.
            cnsqlDEL.AppendLine("  種別 = " & GroupGrid(0, iRowNo).Value)
            Dim CmdDel As ADODB.Command = New ADODB.Command
            CmdDel.ActiveConnection = DB
            CmdDel.CommandText = cnsqlDEL.ToString()
            CmdDel.Execute()
            '再表示
            Call GroupGridDisp()
            cmbGroupName.Text = ""
            cmbPrintTitle.Text = ""
            txtColTitle1.Text = ""
            txtColTitle2.Text = ""
            ' Shrinking to 0 rows and 2 columns drops the old cells and headers first. The grid is
            ' then regrown to GRID_MAX_LINES rows and 6 columns, which is two empty triples.
            EditGrid.RowCount = 0
            EditGrid.ColumnCount = 2
            EditGrid.RowCount = GRID_MAX_LINES
            EditGrid.ColumnCount = 6
            Call EditGridWidth(100)

            Mode_State = MODE_VIEW
            EditCodeType = 0
            EditGrid(2, 0).Selected = True
            CountEditFlag = True
        End If
    End Function

    ''' <summary>
    ''' Removes all M_グループ rows with 種別 0, 1 and 999 inside one transaction. Rows with 種別 0 go
    ''' through a DELETE command; rows with 1 and 999 are deleted row by row through an updatable
    ''' recordset.
    ''' </summary>
    Private Sub VersionChenge()

        ' The transaction begins outside the Try, so a failure to begin it is not handled by the
        ' rollback below.
        DB.BeginTrans()

        Dim cmdDel As ADODB.Command

        Dim Fails As Boolean
        Fails = False

        Try
            Dim cnsql As New System.Text.StringBuilder()

            cnsql.AppendLine("DELETE")
            cnsql.AppendLine("FROM")
            cnsql.AppendLine("  M_グループ")
            cnsql.AppendLine("WHERE")
            cnsql.AppendLine("  種別 = 0")
            cmdDel = New ADODB.Command
            cmdDel.ActiveConnection = DB
            cmdDel.CommandText = cnsql.ToString()
            cmdDel.Execute()

            cnsql = New System.Text.StringBuilder()

            cnsql.AppendLine("SELECT")
            cnsql.AppendLine("  Code,")
            cnsql.AppendLine("  種別,")
            cnsql.AppendLine("  グループ名,")
            cnsql.AppendLine("  グループデータ,")
            cnsql.AppendLine("  表示順番,")
            cnsql.AppendLine("  グループ名_2,")
            cnsql.AppendLine("  用紙サイズ")
            cnsql.AppendLine("FROM")
            cnsql.AppendLine("  M_グループ")
            cnsql.AppendLine("WHERE")
            cnsql.AppendLine("  種別 = 1")

            Dim mastSave As New ADODB.Recordset
            mastSave.Open(cnsql.ToString(), DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            Try
                With mastSave
                    ' Each pass deletes the current row and then moves on, until EOF.
                    Do While Not .EOF
                        .Delete()
                        mastSave.MoveNext()
                    Loop
                End With
            Finally
                mastSave.Close()
            End Try

            cnsql = New System.Text.StringBuilder()

            cnsql.AppendLine("SELECT")
            cnsql.AppendLine("  Code,")
            cnsql.AppendLine("  種別,")
            cnsql.AppendLine("  グループ名,")
            cnsql.AppendLine("  グループデータ,")
            cnsql.AppendLine("  表示順番,")
            cnsql.AppendLine("  グループ名_2,")
            cnsql.AppendLine("  用紙サイズ")
            cnsql.AppendLine("FROM")
            cnsql.AppendLine("  M_グループ")
            cnsql.AppendLine("WHERE")
            cnsql.AppendLine("  種別 = 999")

            mastSave = New ADODB.Recordset
            mastSave.Open(cnsql.ToString(), DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
            Try
                With mastSave
                    If .EOF = False Then
                        Do While Not .EOF
                            .Delete()
                            mastSave.MoveNext()
                        Loop
                    End If
                End With
            Finally
                mastSave.Close()
                mastSave = Nothing
            End Try

            ' The commit runs only after all three deletions have succeeded.
            DB.CommitTrans()
        Catch ex As Exception
            ' Any exception undoes all three deletions together, and the user sees a single error
            ' message.
            DB.RollbackTrans()
            MessageBox.Show(Me, "データベースの更新に失敗しました。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares the form in view mode, lays out the edit grid and loads the tree and group list.
    ''' Double buffering is switched on for EditGrid through its non-public DoubleBuffered property,
    ''' found by reflection.
    ''' </summary>
    Private Sub frmMas_Group2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Try
            MDIFormMain.PanelLeftMenu.Enabled = False
            MaxMDIChild = True

            Dim dgvType As Type = GetType(DataGridView)
            Dim dgvPropertyInfo As System.Reflection.PropertyInfo = dgvType.GetProperty("DoubleBuffered", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
            dgvPropertyInfo.SetValue(EditGrid, True, Nothing)

            ' ForceScrollbarUpdate is a non-public TreeView method called by name; Mono's TreeView has
            ' none, and then the call is skipped.
            Dim mi As System.Reflection.MethodInfo = Me.TreeView1.GetType().GetMethod("ForceScrollbarUpdate", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
            If mi IsNot Nothing Then mi.Invoke(Me.TreeView1, New Object() {True})

            cmbGroupName.Text = ""
            cmbPrintTitle.Text = ""
            txtColTitle1.Text = ""
            txtColTitle2.Text = ""

            ' Paper size defaults to the A4 portrait option.
            optPaperSize_A4V.Checked = True
            optPaperSize_A3.Checked = False
            Mode_State = MODE_VIEW
            FrameTop.Enabled = False
            TreeView1.Enabled = False
            '行ヘッダーをカスタム行に変更
            EditGrid.RowTemplate.HeaderCell = New dgvRowHeaderCell
            ' The width and visibility are set after the custom header cell has been assigned to
            ' the row template.
            EditGrid.RowHeadersWidth = 28
            EditGrid.RowHeadersVisible = True
            EditGrid.RowTemplate.Height = 20

            ' Six columns give two group triples, matching the reset in DeleteGroup.
            EditGrid.RowCount = GRID_MAX_LINES
            EditGrid.ColumnCount = 6
            ' Turning off sorting stops header clicks from reordering rows.
            For Each c As DataGridViewColumn In EditGrid.Columns
                c.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            EditGrid.AllowDrop = True
            ' The order matters: the grid width is set first, then the tree, then the group list,
            ' because DeleteGroup and the move buttons rely on the list and grid being in place.
            Call EditGridWidth(100)
            Call DispTreeView()
            Call GroupGridDisp()
            Call SelectedRow()
            EditCodeType = 0
            ProgramRanning = False

            ' Exit Sub still runs the Finally, so the first title cell is selected and the form
            ' moved to the corner on every exit, including after an error.
            Exit Sub

        Finally
            EditGrid(2, 0).Selected = True
            Me.Location = New Point(0, 0)
        End Try


    End Sub

    '施設リストを表示
    Private Sub DispTreeView()
        ' Fills TreeView1 with one root per distinct facility Code and 施設名 pair, keyed
        ' "Key_<Code>". Each root gets child nodes for its accounting sections, keyed
        ' "Key_<Code>-<経理区分Code>".
        System.Windows.Forms.Cursor.Current = MousePoint_1

        Try
            Try
                With TreeView1
                    ' The tree stays hidden while it is rebuilt; the outermost Finally shows it
                    ' again and restores the cursor on every exit.
                    .Visible = False
                    .Nodes.Clear()
                    .ImageList = ImageList1
                End With
                Dim snsql As New System.Text.StringBuilder()
                snsql.AppendLine("SELECT")
                snsql.AppendLine("  Code,")
                snsql.AppendLine("  施設名")
                snsql.AppendLine("FROM")
                snsql.AppendLine("  M_施設情報")
                snsql.AppendLine("GROUP BY")
                snsql.AppendLine("  Code,")
                snsql.AppendLine("  施設名")
                snsql.AppendLine("ORDER BY")
                snsql.AppendLine("  Code")
                Dim rs As New ADODB.Recordset
                rs.Open(snsql.ToString(), DB, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)

                Dim snsql2 As New System.Text.StringBuilder()
                snsql2.AppendLine("SELECT")
                snsql2.AppendLine("  COUNT(*) AS RecordCount")
                snsql2.AppendLine("FROM")
                snsql2.AppendLine("  (")
                snsql2.AppendLine("  SELECT")
                snsql2.AppendLine("    Code,")
                snsql2.AppendLine("    施設名")
                snsql2.AppendLine("  FROM")
                snsql2.AppendLine("    M_施設情報")
                snsql2.AppendLine("  GROUP BY")
                snsql2.AppendLine("    Code,")
                snsql2.AppendLine("    施設名")
                snsql2.AppendLine("  ORDER BY")
                snsql2.AppendLine("    Code")
                snsql2.AppendLine("  )")
                Dim rs2 As New ADODB.Recordset
                ' rs2 counts the same grouped rows, and that count sizes the Code array.
                rs2.Open(snsql2.ToString(), DB, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)

                Dim tnd As System.Windows.Forms.TreeNode
                Dim AryKeyCheck As Integer()

                Try
                    '-- 初期表示 --
                    '.結果有り
                    If rs.EOF = False Then
                        ' ReDim takes an upper bound, so a count of 3 gives indexes 0 to 3. The
                        ' last index stays 0 because the loop fills only 0 to 2.
                        ReDim AryKeyCheck(rs2.Fields("RecordCount").Value)

                        '首コード
                        Dim intCntOya As Integer = 0
                        Do While rs.EOF = False
                            ' If one Code appears with two names, two roots are created with the
                            ' same key.
                            tnd = TreeView1.Nodes.Add("Key_" & rs.Fields("Code").Value, IIf(IsDBNull(rs.Fields("施設名").Value), "", rs.Fields("施設名").Value), 0)
                            AryKeyCheck(intCntOya) = rs.Fields("Code").Value
                            intCntOya = intCntOya + 1
                            rs.MoveNext()

                        Loop
                    Else
                        ' With no facilities, the user is told and the method exits. The Finally
                        ' blocks still close both recordsets and show the tree.
                        System.Windows.Forms.Cursor.Current = MousePoint_0
                        MsgBox("施設情報がみつかりませんでした。", MsgBoxStyle.Critical, Me.Text)
                        Exit Sub
                    End If
                Finally
                    Call rs2.Close()
                    rs2 = Nothing
                    Call rs.Close()
                    rs = Nothing
                End Try

                '-- コード --
                Dim intKeyNo As Integer = 0

                Try
                    ' The loop runs up to UBound, so it also visits the extra trailing 0 entry and
                    ' runs the query with Code = 0.
                    Do While intKeyNo <= UBound(AryKeyCheck)
                        Dim cnsql As New System.Text.StringBuilder()
                        cnsql.AppendLine("SELECT")
                        cnsql.AppendLine("  *")
                        cnsql.AppendLine("FROM")
                        cnsql.AppendLine("  M_施設情報")
                        cnsql.AppendLine("WHERE")
                        cnsql.AppendLine("  Code = " & AryKeyCheck(intKeyNo))
                        cnsql.AppendLine("ORDER BY")
                        cnsql.AppendLine("  経理区分Code")
                        rs2 = New ADODB.Recordset
                        rs2.Open(cnsql.ToString(), DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                        Try
                            Do While rs2.EOF = False

                                ' Sections with a null or empty name are skipped, and so are
                                ' sections whose 経理区分Code is 0.
                                If (Not IsDBNull(rs2.Fields("経理区分名").Value)) AndAlso (rs2.Fields("経理区分名").Value <> "") Then
                                    If rs2.Fields("経理区分Code").Value <> 0 Then
                                        ' Find searches all levels and takes the first match. If
                                        ' no node has the key, the index throws and the outer
                                        ' Catch reports the error.
                                        tnd = TreeView1.Nodes.Find("Key_" & rs2.Fields("Code").Value, True)(0).Nodes.Add("Key_" & rs2.Fields("Code").Value & "-" & rs2.Fields("経理区分Code").Value, rs2.Fields("経理区分名").Value)
                                    End If
                                End If
                                rs2.MoveNext()
                            Loop
                            intKeyNo = intKeyNo + 1
                        Finally
                            ' Each per-Code recordset is closed before the next one is opened.
                            Call rs2.Close()
                        End Try
                    Loop
                Finally
                    rs2 = Nothing
                End Try

                ' The first root is selected; this line is reached only when at least one facility
                ' exists.
                Me.TreeView1.SelectedNode = Me.TreeView1.Nodes(0)

                Exit Sub
            Catch ex As Exception
                MessageBox.Show(Me, ErrorToString(), 48)
                Exit Sub
            End Try
        Finally
            TreeView1.Visible = True
            System.Windows.Forms.Cursor.Current = MousePoint_0
        End Try

    End Sub

    '指定Codeのカーソル位置へ移動
    Private Sub SelectedRow(Optional ByRef Code As Integer = 1)

    End Sub

    ''' <summary>
    ''' Selects the title column of triple Col_i in row Row_i. For example, Col_i 1 and Row_i 3 give
    ''' column 1 * 3 + 2 = 5, row 3. An out-of-range cell raises an exception, which is swallowed.
    ''' </summary>
    Private Sub SelectedCell(Optional ByRef Row_i As Integer = 1, Optional ByRef Col_i As Integer = 0)
        Try
            With EditGrid
                EditGrid(Col_i * 3 + 2, Row_i).Selected = True
            End With
        Catch ex As Exception
            Err.Clear()
        End Try

    End Sub

    Private Sub frmMas_Group2_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' The Cancel value is written back unchanged, so this handler never stops the form from
        ' closing.
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Rebuilds the group list from M_グループ header rows, meaning rows with Code below 0 and 表示順番 0,
    ''' ordered by 種別. A non-empty strSearch adds a partial-name filter.
    ''' </summary>
    Private Sub GroupGridDisp(Optional ByVal strSearch As String = "")
        'リスト作成
        Dim snsql As New System.Text.StringBuilder()
        snsql.AppendLine("SELECT")
        snsql.AppendLine("  Code,")
        snsql.AppendLine("  グループ名,")
        snsql.AppendLine("  種別,")
        snsql.AppendLine("  表示順番")
        snsql.AppendLine("FROM")
        snsql.AppendLine("  M_グループ")
        snsql.AppendLine("WHERE")
        snsql.AppendLine("  Code < 0")
        snsql.AppendLine("  AND 表示順番 = 0")

        If strSearch <> "" Then
            ' Single quotes are doubled to keep the SQL literal intact; for example, a'b becomes
            ' LIKE '%a''b%'.
            snsql.AppendLine("  AND グループ名 LIKE '%" + Replace(strSearch, "'", "''") + "%'")
        End If

        snsql.AppendLine("ORDER BY")
        snsql.AppendLine("  種別")

        Dim rs As New ADODB.Recordset
        rs.Open(snsql.ToString(), DB, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)

        ' BeginControlUpdate is paired with EndControlUpdate in the outer Finally.
        BeginControlUpdate(GroupGrid)
        Try
            ' The DataSource is cleared first because a bound DataGridView does not allow
            ' Rows.Clear.
            GroupGrid.DataSource = Nothing
            GroupGrid.Rows.Clear()
            ' Columns must exist before rows are made from the grid through CreateCells.
            Call GroupGridTitle()
            GroupGrid.SuspendLayout()
            Try
                With GroupGrid

                    If rs.EOF = False Then
                        Do While rs.EOF = False
                            Dim row As New DataGridViewRow()
                            row.CreateCells(GroupGrid)

                            ' The hidden column 0 holds 種別, which DeleteGroup reads back as the
                            ' key to delete.
                            row.Cells(0).Value = rs.Fields("種別").Value
                            row.Cells(1).Value = rs.Fields("グループ名").Value

                            GroupGrid.Rows.Add(row)

                            rs.MoveNext()
                        Loop

                    End If
                End With
            Finally
                Call rs.Close()
                rs = Nothing
                ' The first name cell is selected only when the list has rows.
                If GroupGrid.Rows.Count > 0 Then GroupGrid(1, 0).Selected = True
                GroupGrid.ResumeLayout()
            End Try

            For Each c As DataGridViewColumn In GroupGrid.Columns
                c.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

            GroupGrid.DefaultCellStyle.Font = New Font(GroupGrid.DefaultCellStyle.Font.FontFamily, 10.0F)
        Finally
            EndControlUpdate(GroupGrid)
        End Try

    End Sub

    ''' <summary>
    ''' Sets up two columns: a hidden one for the key and a visible name column sized to the grid
    ''' width minus 20.
    ''' </summary>
    Private Sub GroupGridTitle()
        GroupGrid.ColumnCount = 2
        With GroupGrid
            ' The least width (MinimumWidth 5): .NET raises a smaller Width to it, Mono throws.
            GroupGrid.Columns(0).Width = 5
            GroupGrid.Columns(0).Visible = False
            GroupGrid.Columns(1).Width = GroupGrid.Width - 20
            .Columns(0).HeaderText = "Code"
            .Columns(1).HeaderText = "集計名"
        End With

    End Sub

    ''' <summary>
    ''' When the form closes, a new frmSubMenu opens in the same MDI parent and MaxMDIChild, set in
    ''' Load, is cleared.
    ''' </summary>
    Private Sub frmMas_Group2_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Call MDIFormMain.MDIChildShow(New frmSubMenu, Me.MdiParent)
        MaxMDIChild = False
    End Sub


    ''' <summary>
    ''' Fills the MDI client area and sizes the panels from its width. intRigh equals intLift,
    ''' because multiplying by 3 and dividing by 3 cancel out. For example, a client width of 1200
    ''' gives intLift 300, a list panel 300 wide and a tree 580 wide. The middle panel takes the
    ''' client height minus the top button panel, minus a further 334.
    ''' </summary>
    Private Sub frmMas_Group2_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        Dim vbClient As System.Windows.Forms.MdiClient
        Dim intLift As Long
        Dim intRigh As Long
        vbClient = HojinTotal.GetMdiClient(Me.MdiParent)

        intLift = vbClient.ClientRectangle.Width / 4
        intRigh = intLift * 3 / 3

        If Not vbClient Is Nothing Then
            Me.Location = New Point(0, 0)
            Me.Size() = vbClient.ClientRectangle.Size

            PanelSyukeiList.Width = intRigh
            GroupGrid.Columns(1).Width = GroupGrid.Width - 20
            TreeView1.Width = (intRigh * 2) - 20
            MIddlePanel.Height = vbClient.ClientRectangle.Height - PanelTopButton.Height - 304 - 30

        End If
    End Sub

    ''' <summary>
    ''' In edit mode, calls MoveCol to the left and then EditGridEntry with redraw suspended. The
    ''' Finally turns drawing back on and repaints, even if the move throws. MultiSelect is turned
    ''' off in every mode.
    ''' </summary>
    Private Sub btnMoveLeft_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveLeft.Click
        EditGrid.MultiSelect = False
        If Mode_State <> MODE_VIEW Then
            ' 再描画を止める
            SetRedraw(EditGrid.Handle, 0)
            Try
                Call MoveCol(enumMoveButton.Left)
                Call EditGridEntry()
            Finally
                ' 再描画開始
                SetRedraw(EditGrid.Handle, True)
                EditGrid.Refresh()
            End Try
        End If
        ' The selection handler is called in both edit and view mode.
        Call EditGrid_SelChange(EditGrid, New System.EventArgs)
    End Sub

    ''' <summary>
    ''' Mirrors the left button with enumMoveButton.Right, in the same order: MoveCol, then
    ''' EditGridEntry, with redraw suspended until the Finally.
    ''' </summary>
    Private Sub btnMoveRight_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoveRiht.Click
        EditGrid.MultiSelect = False
        If Mode_State <> MODE_VIEW Then
            ' 再描画を止める
            SetRedraw(EditGrid.Handle, 0)
            Try
                Call MoveCol(enumMoveButton.Right)
                Call EditGridEntry()
            Finally
                ' 再描画開始
                SetRedraw(EditGrid.Handle, True)
                EditGrid.Refresh()
            End Try
        End If

        Call EditGrid_SelChange(EditGrid, New System.EventArgs)
    End Sub

End Class
