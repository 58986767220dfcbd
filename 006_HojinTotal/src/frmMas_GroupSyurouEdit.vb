' Shows a fixed ten-row grid for editing the M_就労分類 work-category table, where grid row index N
' stands for category ID N+1. Load builds the rows and fills them from the table. Each row is
' saved to the database as the user leaves it, so the OK button does no saving. RowValidating
' stops the user leaving a row with only one of its two names filled and stores that row in
' ErrorRow. RowLeave uses ErrorRow or the current row to post a cursor move to the empty cell, and
' RowValidated then inserts, updates or deletes through the shared DB connection.
Imports ADODB
Partial Public Class frmMas_GroupSyurouEdit

    ''' <summary>
    ''' Index of the row whose last validation was cancelled because it was half filled, or -1 when
    ''' there is none; a successful insert, update or delete in RowValidated sets it back to -1.
    ''' </summary>
    Private ErrorRow As Integer = -1

    Private Sub frmMas_GroupSyurouEdit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' DoubleBuffered is a non-public property of DataGridView, so it is reached by reflection
        ' to turn on double buffering for this grid.
        Dim myProp As System.Reflection.PropertyInfo = DirectCast(GetType( _
            DataGridView).GetProperty("DoubleBuffered", _
            System.Reflection.BindingFlags.Instance Or _
            System.Reflection.BindingFlags.NonPublic), _
            System.Reflection.PropertyInfo)
        myProp.SetValue(DataGridViewList, True, Nothing)

        'グリッドにデータ行追加
        For i As Integer = 1 To 10
            ' Exactly ten blank rows are made, one for each category ID from 1 to 10; rows are
            ' never added or removed later, so an ID can always be found from its row index.
            Dim WorkRow As New DataGridViewRow
            WorkRow.CreateCells(DataGridViewList)

            DataGridViewList.Rows.Add(WorkRow)
        Next

        '既存グループ就労情報を表示
        Call ViewSyurouBunrui()

        ' Clearing the current cell first means no cell is entered, highlighted or put in edit
        ' mode after loading; only the top-left cell is marked as selected.
        DataGridViewList.CurrentCell = Nothing
        DataGridViewList.Rows(0).Cells(0).Selected = True
    End Sub

    '分類一覧表示
    Private Sub ViewSyurouBunrui()
        With DataGridViewList
            Dim sql As New System.Text.StringBuilder
            sql.AppendLine("SELECT")
            sql.AppendLine("  *")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_就労分類")
            sql.AppendLine("ORDER BY")
            sql.AppendLine("  就労分類ID")

            Dim RS As New Recordset
            RS.Open(sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

            Try
                Do Until RS.EOF
                    ' A non-numeric ID becomes -1 so the range check below skips it, as it also
                    ' skips any ID above 10; for example, ID 3 is written to row index 2.
                    Dim WorkID As Integer = If(IsNumeric(RS.Fields("就労分類ID").Value), _
                                                    CInt(RS.Fields("就労分類ID").Value), _
                                                    -1)
                    If WorkID >= 1 AndAlso WorkID <= 10 Then
                        Dim WorkRow As DataGridViewRow = .Rows(WorkID - 1)

                        '分類名
                        WorkRow.Cells(enumGrid.BunruiName).Value = RS.Fields("就労分類名称").Value.ToString
                        WorkRow.Cells(enumGrid.ShortName).Value = RS.Fields("就労分類短縮").Value.ToString
                    End If
                    RS.MoveNext()
                Loop
            Finally
                RS.Close()
            End Try
        End With
    End Sub

    'Form操作関連イベント
    'OKボタン押下
    Private Sub ButtonClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        ' Only sets the dialog result, because every row has already been written to the database
        ' when it was left.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Column positions in the grid: the category name is column 0 and the short name is column 1.
    ''' </summary>
    Private Enum enumGrid
        BunruiName
        ShortName
    End Enum

    ''' <summary>
    ''' Removes the highlight colour that CellEnter gives the cell being left.
    ''' </summary>
    Private Sub DataGridViewList_CellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewList.CellLeave

        With DirectCast(sender, DataGridView)
            'セルの背景色をもとに戻す
            If .CurrentCell IsNot Nothing Then
                .CurrentCell.Style.BackColor = Color.Empty
            End If
        End With
    End Sub

    ''' <summary>
    ''' Writes the row just left to the database, using row index + 1 as the category ID; for
    ''' example, leaving row index 4 writes ID 5.
    ''' </summary>
    Private Sub DataGridViewList_RowValidated(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewList.RowValidated
        With DirectCast(sender, DataGridView)
            If .CurrentCell IsNot Nothing Then
                Dim WorkRow As DataGridViewRow = .Rows(.CurrentRow.Index)
                ' An unset cell holds Nothing, so it is turned into "" so that unset and cleared
                ' cells count as the same empty value.
                Dim BunruiName As String = CStr(If(WorkRow.Cells(enumGrid.BunruiName).Value IsNot Nothing, WorkRow.Cells(enumGrid.BunruiName).Value, ""))
                Dim ShortName As String = CStr(If(WorkRow.Cells(enumGrid.ShortName).Value IsNot Nothing, WorkRow.Cells(enumGrid.ShortName).Value, ""))

                ' Both names filled means save, and both empty means delete; a row with only one
                ' name never reaches here, because RowValidating cancels leaving it.
                If BunruiName <> "" AndAlso ShortName <> "" Then
                    ' Whether a record with this ID is already stored decides between an insert
                    ' and an update.
                    If ExistsSyurouBunrui(.CurrentRow.Index + 1) = False Then
                        '新規
                        Dim sql As New System.Text.StringBuilder
                        sql.AppendLine("INSERT INTO M_就労分類 (")
                        sql.AppendLine("  就労分類ID,")
                        sql.AppendLine("  就労分類名称,")
                        sql.AppendLine("  就労分類短縮")
                        sql.AppendLine(") VALUES (")
                        ' The ID comes from the row index and is written into the SQL as a number,
                        ' while the two names are sent as parameters.
                        sql.AppendLine(CStr(.CurrentRow.Index + 1) & ",")
                        sql.AppendLine("?,")
                        sql.AppendLine("?")
                        sql.AppendLine(")")

                        Dim cmd As New Command
                        cmd.ActiveConnection = DB
                        cmd.CommandText = sql.ToString
                        ' Parameters are matched to the ? marks by position, so the name must be
                        ' appended before the short name; the size is the length of the text.
                        cmd.Parameters.Append(cmd.CreateParameter("BunruiName", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Len(BunruiName), BunruiName))
                        cmd.Parameters.Append(cmd.CreateParameter("ShortName", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Len(ShortName), ShortName))
                        cmd.Execute()
                        ErrorRow = -1
                    Else
                        '更新
                        Dim sql As New System.Text.StringBuilder
                        sql.AppendLine("UPDATE M_就労分類 SET")
                        sql.AppendLine("  就労分類名称 = ?,")
                        sql.AppendLine("  就労分類短縮 = ?")
                        sql.AppendLine("WHERE")
                        sql.AppendLine("  就労分類ID = " & CStr(.CurrentRow.Index + 1))

                        Dim cmd As New Command
                        cmd.ActiveConnection = DB
                        cmd.CommandText = sql.ToString
                        cmd.Parameters.Append(cmd.CreateParameter("BunruiName", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Len(BunruiName), BunruiName))
                        cmd.Parameters.Append(cmd.CreateParameter("ShortName", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, Len(ShortName), ShortName))
                        cmd.Execute()
                        ErrorRow = -1
                    End If
                ElseIf BunruiName = "" AndAlso ShortName = "" Then
                    ' The category is deleted only when no M_グループ就労 row refers to it; deleting an
                    ' ID that was never stored affects no rows.
                    If CheckSyurouID(.CurrentRow.Index + 1) = False Then
                        '削除
                        Dim sql As New System.Text.StringBuilder
                        sql.AppendLine("DELETE")
                        sql.AppendLine("FROM")
                        sql.AppendLine("  M_就労分類")
                        sql.AppendLine("WHERE")
                        sql.AppendLine("  就労分類ID = " & CStr(.CurrentRow.Index + 1))

                        Dim cmd As New Command
                        cmd.ActiveConnection = DB
                        cmd.CommandText = sql.ToString
                        cmd.Execute()
                        ErrorRow = -1
                    Else
                        ' If the category is in use, the user is asked whether to show it again;
                        ' Yes reloads the stored names into the row, while No leaves the row blank
                        ' on screen and keeps the record in the database.
                        If MessageBox.Show(Me, CStr(.CurrentRow.Index + 1) & "行目はすでに使用されているため削除できません。" & vbCrLf & "再度この行を表示しますか？", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                            Call GetSyurouBunrui(WorkRow)
                        End If
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Returns True when at least one M_グループ就労 row has 就労分類 equal to the given ID, that is, when
    ''' the category is in use.
    ''' </summary>
    Private Function CheckSyurouID(ByVal ID As Integer) As Boolean
        CheckSyurouID = False

        Dim sql As New System.Text.StringBuilder

        sql.AppendLine("SELECT")
        sql.AppendLine("  *")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_グループ就労")
        sql.AppendLine("WHERE")
        sql.AppendLine("  就労分類 = " & CStr(ID))

        Dim rs As New ADODB.Recordset
        rs.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        Try
            If Not rs.EOF Then
                CheckSyurouID = True
            End If
        Finally
            rs.Close()
        End Try
    End Function

    ''' <summary>
    ''' True when M_就労分類 already has a row with 就労分類ID equal to ID.
    ''' </summary>
    Private Function ExistsSyurouBunrui(ByVal ID As Integer) As Boolean
        ExistsSyurouBunrui = False
        Dim cmd As New Command
        cmd.ActiveConnection = DB
        cmd.CommandText = "SELECT 就労分類ID FROM M_就労分類 WHERE 就労分類ID = ?"
        ' The size is 0 because a fixed-size integer parameter needs no length.
        cmd.Parameters.Append(cmd.CreateParameter("ID", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput, 0, ID))
        Dim rs As ADODB.Recordset = cmd.Execute()
        Try
            ExistsSyurouBunrui = Not rs.EOF
        Finally
            rs.Close()
        End Try
    End Function

    ''' <summary>
    ''' Called through BeginInvoke from RowLeave, because DataGridView does not allow the current
    ''' cell to be changed inside its own row-change events; the queued call runs after the event
    ''' has finished.
    ''' </summary>
    Private Sub MoveToCell(ByVal cell As DataGridViewCell)
        DataGridViewList.CurrentCell = cell
    End Sub

    ''' <summary>
    ''' Reloads the stored names for one row, using the row index + 1 as the ID; if no record
    ''' exists, the cells are left as they are.
    ''' </summary>
    Private Sub GetSyurouBunrui(ByVal row As DataGridViewRow)
        Dim sql As New System.Text.StringBuilder

        sql.AppendLine("SELECT")
        sql.AppendLine("  *")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_就労分類")
        sql.AppendLine("WHERE")
        sql.AppendLine("  就労分類ID = " & CStr(row.Index + 1))

        Dim rs As New ADODB.Recordset
        rs.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        Try
            If Not rs.EOF Then
                row.Cells(enumGrid.BunruiName).Value = rs.Fields("就労分類名称").Value.ToString
                row.Cells(enumGrid.ShortName).Value = rs.Fields("就労分類短縮").Value.ToString
            End If
        Finally
            rs.Close()
        End Try
    End Sub

    ''' <summary>
    ''' When a cell is entered, the grid sets Hiragana input, highlights the cell and starts editing
    ''' at once; passing False to BeginEdit does not select the existing text.
    ''' </summary>
    Private Sub DataGridViewList_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewList.CellEnter
        With DirectCast(sender, DataGridView)
            If .CurrentCell IsNot Nothing Then
                '日本語入力モードをかなに設定
                .ImeMode = Windows.Forms.ImeMode.Hiragana

                'セルの背景色を変更
                .CurrentCell.Style.BackColor = Color.LemonChiffon

                '編集モードにする
                .BeginEdit(False)
            End If
        End With
    End Sub

    ''' <summary>
    ''' The grid reuses the same editing control for each cell it edits, so both handlers are
    ''' removed before they are added; otherwise each edit would attach them once more.
    ''' </summary>
    Private Sub DataGridViewList_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles DataGridViewList.EditingControlShowing
        'DataGridViewTextBoxEditingControlの時、
        'KeyPressイベントハンドラを削除し、追加する
        If TypeOf e.Control Is DataGridViewTextBoxEditingControl Then
            With DirectCast(sender, DataGridView)
                Dim edt As DataGridViewTextBoxEditingControl = _
                    DirectCast(e.Control, DataGridViewTextBoxEditingControl)

                RemoveHandler edt.Enter, _
                    AddressOf dataGridViewTextBox_Enter
                RemoveHandler edt.KeyPress, _
                    AddressOf dataGridViewTextBox_KeyPress
                AddHandler edt.Enter, _
                    AddressOf dataGridViewTextBox_Enter
                AddHandler edt.KeyPress, _
                    AddressOf dataGridViewTextBox_KeyPress
            End With
        End If
    End Sub

    Private Sub dataGridViewTextBox_Enter( _
    ByVal sender As Object, ByVal e As EventArgs)

        'カーソルが先頭に移動しているのを戻す
        Dim tb As TextBox = DirectCast(sender, TextBox)
        ' Places the caret at the end of the existing text with nothing selected, so typing adds
        ' to the value instead of replacing it.
        tb.SelectionStart = tb.Text.Length
        tb.SelectionLength = 0
    End Sub

    Private Sub dataGridViewTextBox_KeyPress( _
        ByVal sender As Object, ByVal e As KeyPressEventArgs)

        'テキストがTextBoxCellの最大Lengthを超えない時だけ入力できるようにする
        Dim tb As TextBox = DirectCast(sender, TextBox)
        ' When ModuleKeys.IsMaxLength returns Chr(0), the key just typed is discarded.
        If ModuleKeys.IsMaxLength(tb, e.KeyChar) = Chr(0) Then
            '入力された文字を破棄する
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Sends the cursor to the empty cell of a half-filled row; the move is posted with BeginInvoke
    ''' and runs only after this event has finished.
    ''' </summary>
    Private Sub DataGridViewList_RowLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DataGridViewList.RowLeave
        With DirectCast(sender, DataGridView)
            If .CurrentCell IsNot Nothing Then
                ' A row that failed validation earlier is used as the target, instead of the row
                ' that is being left.
                If ErrorRow >= 0 Then
                    Dim WorkRow As DataGridViewRow = .Rows(ErrorRow)
                    Dim BunruiName As String = CStr(If(WorkRow.Cells(enumGrid.BunruiName).Value IsNot Nothing, WorkRow.Cells(enumGrid.BunruiName).Value, ""))
                    Dim ShortName As String = CStr(If(WorkRow.Cells(enumGrid.ShortName).Value IsNot Nothing, WorkRow.Cells(enumGrid.ShortName).Value, ""))

                    If BunruiName = "" Then '分類名が無ければ分類名にカーソル移動
                        .BeginInvoke(New Action(Of DataGridViewCell)(AddressOf MoveToCell), .Rows(WorkRow.Index).Cells(enumGrid.BunruiName))
                    ElseIf ShortName = "" Then '最低１項目入力されていれば短縮名にカーソル移動
                        .BeginInvoke(New Action(Of DataGridViewCell)(AddressOf MoveToCell), .Rows(WorkRow.Index).Cells(enumGrid.ShortName))
                    End If
                Else
                    Dim WorkRow As DataGridViewRow = .CurrentRow
                    Dim BunruiName As String = CStr(If(WorkRow.Cells(enumGrid.BunruiName).Value IsNot Nothing, WorkRow.Cells(enumGrid.BunruiName).Value, ""))
                    Dim ShortName As String = CStr(If(WorkRow.Cells(enumGrid.ShortName).Value IsNot Nothing, WorkRow.Cells(enumGrid.ShortName).Value, ""))

                    ' A row with both cells empty needs no cursor move, because it is valid as a
                    ' deletion.
                    If BunruiName <> "" OrElse ShortName <> "" Then
                        If BunruiName = "" Then '分類名が無ければ分類名にカーソル移動
                            .BeginInvoke(New Action(Of DataGridViewCell)(AddressOf MoveToCell), .Rows(WorkRow.Index).Cells(enumGrid.BunruiName))
                        ElseIf ShortName = "" Then '最低１項目入力されていれば短縮名にカーソル移動
                            .BeginInvoke(New Action(Of DataGridViewCell)(AddressOf MoveToCell), .Rows(WorkRow.Index).Cells(enumGrid.ShortName))
                        End If
                    End If
                End If
            End If
        End With
    End Sub

    ''' <summary>
    ''' Draws 1-based row numbers in the row headers, aligned to the right, and the text 番号 in the
    ''' top-left header cell.
    ''' </summary>
    Private Sub DataGridViewList_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles DataGridViewList.CellPainting
        If e.ColumnIndex < 0 AndAlso e.RowIndex >= 0 Then
            '行ヘッダのセルを描画する
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)

            Dim headerBounds As Rectangle = e.CellBounds
            ' Shrinks the text area by 8 pixels on each side and 2 pixels at the top and bottom;
            ' for example, a 40×22 header cell leaves a 24×18 area.
            headerBounds.Inflate(-8, -2)

            TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString, e.CellStyle.Font, headerBounds, _
            e.CellStyle.ForeColor, TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)
            ' Handled stops the default painting from drawing over the text just drawn.
            e.Handled = True
        ElseIf e.ColumnIndex < 0 AndAlso e.RowIndex < 0 Then
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)

            Dim headerBounds As Rectangle = e.CellBounds
            headerBounds.Inflate(-8, -2)

            TextRenderer.DrawText(e.Graphics, "番号", e.CellStyle.Font, headerBounds, _
            e.CellStyle.ForeColor, TextFormatFlags.VerticalCenter)
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Cancels leaving a row that has only one of its two names filled and records that row in
    ''' ErrorRow; a row with both names filled, or with both empty, is allowed to be left.
    ''' </summary>
    Private Sub DataGridViewList_RowValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DataGridViewList.RowValidating
        With DirectCast(sender, DataGridView)
            If .CurrentCell IsNot Nothing Then
                Dim WorkRow As DataGridViewRow = .Rows(.CurrentRow.Index)
                Dim BunruiName As String = CStr(If(WorkRow.Cells(enumGrid.BunruiName).Value IsNot Nothing, WorkRow.Cells(enumGrid.BunruiName).Value, ""))
                Dim ShortName As String = CStr(If(WorkRow.Cells(enumGrid.ShortName).Value IsNot Nothing, WorkRow.Cells(enumGrid.ShortName).Value, ""))

                If BunruiName <> "" OrElse ShortName <> "" Then
                    If BunruiName = "" Then '分類名が無ければ移動取消し
                        ErrorRow = WorkRow.Index
                        e.Cancel = True
                    ElseIf ShortName = "" Then '最低１項目入力されていれば移動取消し
                        ErrorRow = WorkRow.Index
                        e.Cancel = True
                    End If
                End If
            End If
        End With
    End Sub


End Class
