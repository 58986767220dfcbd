' Saves, reorders and deletes column groups of EditGrid, which is laid out in blocks of three
' columns: the header of each block's first column holds the numeric Code of a K_開示拠点 row, and
' that column's cells hold the values stored comma-joined in グループデータ. The methods read the block
' from the current cell and treat it as the block's third column, so with the cursor at column 5
' the block is columns 3 to 5, the previous block starts at column 0 and the next at column 6.
' Writes go straight through the shared connection DB, scoped by EditCodeType, and most paths end
' by reselecting or reloading the grid.
Partial Friend Class frmKaijiKyoten
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes every block left of the cursor back to the database. One recordset holds all rows of
    ''' the current type and is narrowed to each block by Filter on its header Code. A block with no
    ''' matching row gets a new row under a fresh MGroupMAXID() code.
    ''' </summary>
    Private Sub EditGridEntryWithMGroup()
        Dim Data As String
        Dim Col As Integer
        Dim Row As Integer
        Dim Add As Boolean
        Dim SQL As New System.Text.StringBuilder
        Dim rs As ADODB.Recordset

        ' Set once any block needed a new row, and it decides whether EditGridEntry runs at the
        ' end.
        Add = False

        SQL.AppendLine("SELECT")
        SQL.AppendLine("  Code,")
        SQL.AppendLine("  グループデータ,")
        SQL.AppendLine("  種別")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  K_開示拠点")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  種別 = " & EditCodeType)

        rs = New ADODB.Recordset
        ' A dynamic, optimistic cursor lets the Filter, AddNew and Update calls below all work on
        ' this one recordset.
        rs.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Try
            With EditGrid
                ' Steps through the first column of each block up to the cursor's block, so with
                ' the cursor at column 8 this visits columns 0, 3 and 6.
                For Col = 0 To .CurrentCell.ColumnIndex - 2 Step 3
                    ' Blocks whose header is not numeric have no database row and are skipped.
                    If IsNumeric(EditGrid.Columns(Col).HeaderCell.Value) Then
                        Data = ""
                        ' Row 0 is not read, and collection stops at the first empty cell, so
                        ' values below a gap are not saved.
                        For Row = 1 To .RowCount - 1
                            If EditGrid.Item(Col, Row).Value <> "" Then
                                Data = Data & EditGrid.Item(Col, Row).Value.ToString
                                Data = Data & ","
                            Else
                                Exit For
                            End If
                        Next
                        ' Drops the trailing comma. For example, cells 12, 15 and then an empty
                        ' cell give "12,15," and then "12,15".
                        If Data <> "" Then Data = Data.Substring(0, Len(Data) - 1)
                        ' Each Filter replaces the previous one, so each block sees only its own
                        ' row, and EOF means no row of this type has that code.
                        rs.Filter = "Code = " & EditGrid.Columns(Col).HeaderCell.Value.ToString
                        If rs.EOF Then
                            rs.AddNew()
                            rs.Fields("Code").Value = MGroupMAXID()
                            rs.Fields("種別").Value = EditCodeType
                            Add = True
                        End If
                        ' An empty list is stored as an empty string, not as Null.
                        If Data <> "" Then
                            rs.Fields("グループデータ").Value = Data
                        Else
                            rs.Fields("グループデータ").Value = ""
                        End If
                        rs.Update()
                    End If
                Next
            End With
            ' Runs after the loop, so it sees every row written above.
            If Add Then EditGridEntry()
        Finally
            ' The Finally closes the recordset even when reading a grid value or an update throws.
            rs.Close()
            rs = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Moves the cursor's block one place left or right by changing 表示順番 on the affected K_開示拠点
    ''' rows, then moves the selection with it and rebuilds the grid. The cursor must stand on a
    ''' block's third column, or else the user is asked to pick an item. The result is only ever
    ''' assigned False.
    ''' </summary>
    Private Function MoveCol(ByRef Index As enumMoveButton) As Boolean
        MoveCol = False
        Dim i As Integer
        Dim a As Integer
        Dim targetCol As Integer
        Dim AddCode As Integer
        Dim SQL As System.Text.StringBuilder

        If Index = enumMoveButton.Left Then
            AddCode = -1
        Else
            AddCode = 1
        End If
        ' Third block columns are 2, 5, 8 and so on, for which ColumnIndex + 1 is a multiple of 3.
        If (EditGrid.CurrentCell.ColumnIndex + 1) Mod 3 = 0 And EditGrid.CurrentCell.ColumnIndex <> 0 Then
            a = EditGrid.CurrentCell.ColumnIndex

            ' The first block (column 2) has nothing to its left, so a left move stops without
            ' changes.
            If Index = enumMoveButton.Left And a < 3 Then
                Exit Function
            End If

            ' An empty header means the cursor's block has no database row yet.
            If EditGrid.Columns(a - 2).HeaderCell.Value = "" Then
                ' Moving an empty block right only moves the selection, clamped to the last
                ' column.
                If Index = enumMoveButton.Right Then
                    If a + 3 < EditGrid.ColumnCount Then
                        EditGrid(a + 3, 0).Selected = True
                    Else
                        EditGrid(EditGrid.ColumnCount - 1, 0).Selected = True
                    End If
                    Exit Function
                Else
                    ' Column a - 5 is the first column of the previous block. If it is empty too,
                    ' only the selection moves, and never further left than column 2.
                    If EditGrid.Columns(a - 5).HeaderCell.Value = "" Then
                        If a - 3 > 2 Then
                            EditGrid(a - 3, 0).Selected = True
                        Else
                            EditGrid(2, 0).Selected = True
                        End If
                        Exit Function
                    Else
                        Try
                            ' The empty block becomes a real row with its display order from
                            ' MGroupMAXPage. A result of zero or less means no order was issued,
                            ' so nothing is inserted.
                            i = MGroupMAXPage()
                            If i <= 0 Then
                                'MGroupMAXPage()　発番エラー
                            Else
                                SQL = New System.Text.StringBuilder
                                SQL.AppendLine("INSERT INTO K_開示拠点 (")
                                SQL.AppendLine("  Code,")
                                SQL.AppendLine("  用紙サイズ,")
                                SQL.AppendLine("  種別,")
                                SQL.AppendLine("  表示順番")
                                SQL.AppendLine(") VALUES (")
                                SQL.AppendLine(MGroupMAXID() & ",")
                                SQL.AppendLine(0 & ",")
                                SQL.AppendLine(EditCodeType & ",")
                                SQL.AppendLine(i & ")")

                                DB.Execute(SQL.ToString)
                            End If
                        Catch ex As Exception
                            ' A failed insert is only reported, and the previous block's order is
                            ' still raised below.
                            System.Windows.Forms.MessageBox.Show(Me, ex.Message)
                        End Try
                        targetCol = EditGrid.Columns(a - 5).HeaderCell.Value
                        SQL = New System.Text.StringBuilder
                        SQL.AppendLine("SELECT")
                        SQL.AppendLine("  *")
                        SQL.AppendLine("FROM")
                        SQL.AppendLine("  K_開示拠点")
                        SQL.AppendLine("WHERE")
                        SQL.AppendLine("  Code = " & targetCol.ToString)
                        SQL.AppendLine("  AND 種別 = " & EditCodeType.ToString)
                        With New ADODB.Recordset
                            .Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                            Try
                                If Not .EOF Then
                                    ' Raising the previous block's order by one pushes it after
                                    ' the slot that was just filled.
                                    .Fields("表示順番").Value = CInt(.Fields("表示順番").Value) + 1
                                End If
                                .Update()
                            Finally
                                .Close()
                            End Try
                        End With
                    End If
                End If
            Else
                ' The block has a row, so its order and its neighbour's order change in opposite
                ' directions and the two trade places.
                targetCol = EditGrid.Columns(a - 2).HeaderCell.Value
                SQL = New System.Text.StringBuilder
                SQL.AppendLine("SELECT")
                SQL.AppendLine(" *")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  K_開示拠点")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  Code = " & targetCol.ToString)
                SQL.AppendLine("  AND 種別 = " & EditCodeType.ToString)
                With New ADODB.Recordset
                    .Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    Try
                        If Not .EOF Then
                            ' On a left move this row goes one place earlier, and the neighbour is
                            ' the previous block's code.
                            If Index = enumMoveButton.Left Then
                                .Fields("表示順番").Value = CInt(.Fields("表示順番").Value) - 1
                                targetCol = EditGrid.Columns(a - 5).HeaderCell.Value
                            Else
                                ' On a right move, column a + 1 is the next block's first column.
                                ' Without a numeric code there, a new code from MGroupMAXID() is
                                ' used and a row for it is created below.
                                If a + 1 < EditGrid.ColumnCount AndAlso IsNumeric(EditGrid.Columns(a + 1).HeaderCell.Value) Then
                                    targetCol = EditGrid.Columns(a + 1).HeaderCell.Value
                                Else
                                    targetCol = MGroupMAXID()
                                End If
                                ' The old order is kept in i so that a newly created neighbour row
                                ' can take the vacated place. For example, order 3 moves to 4 and
                                ' the new row gets 3.
                                i = .Fields("表示順番").Value
                                .Fields("表示順番").Value = CInt(.Fields("表示順番").Value) + 1
                            End If
                            .Update()
                        End If
                        SQL = New System.Text.StringBuilder
                        SQL.AppendLine("SELECT")
                        SQL.AppendLine(" *")
                        SQL.AppendLine("FROM")
                        SQL.AppendLine("  K_開示拠点")
                        SQL.AppendLine("WHERE")
                        SQL.AppendLine("  Code = " & targetCol.ToString)
                        SQL.AppendLine("  AND 種別 = " & EditCodeType.ToString)
                        ' This is opened inside the first recordset's Try, so both recordsets are
                        ' closed, innermost first, even if this part fails.
                        With New ADODB.Recordset
                            .Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                            Try
                                If Not .EOF Then
                                    ' The neighbour moves opposite to the block, which completes
                                    ' the swap.
                                    If Index = enumMoveButton.Left Then
                                        .Fields("表示順番").Value = CInt(.Fields("表示順番").Value) + 1
                                    Else
                                        .Fields("表示順番").Value = CInt(.Fields("表示順番").Value) - 1
                                    End If
                                Else
                                    ' No neighbour row exists, so one is added at the saved order
                                    ' i.
                                    .AddNew()
                                    .Fields("Code").Value = targetCol
                                    .Fields("表示順番").Value = i
                                    .Fields("種別").Value = EditCodeType
                                End If
                                .Update()
                            Finally
                                .Close()
                            End Try
                        End With
                    Finally
                        .Close()
                    End Try
                End With
            End If

            ' The selection follows the block, and on the right it is clamped to the last column.
            If Index = enumMoveButton.Left Then
                EditGrid(a - 3, 0).Selected = True
            ElseIf a + 3 < EditGrid.ColumnCount Then
                EditGrid(a + 3, 0).Selected = True
            Else
                EditGrid(EditGrid.ColumnCount - 1, 0).Selected = True
            End If

            ' Reloads the grid from the database so the headers and order reflect the changed
            ' rows.
            EditGridView(CStr(EditCodeType))
        Else
            ' Shown when the cursor is not on a block's third column.
            MsgBox("項目を選択して下さい。", MsgBoxStyle.Critical, Me.Text)
        End If
    End Function

    ''' <summary>
    ''' Builds the confirmation text for deleting the current column's title from the first line of
    ''' its header text. It returns an empty string when that line is blank, and callers take that
    ''' as no title and delete without asking.
    ''' </summary>
    Private Function DeleteTitleMsg() As String
        Dim sr As New System.IO.StringReader(EditGrid.Columns(EditGrid.CurrentCell.ColumnIndex).HeaderText)
        Dim Title1 As String = ""
        DeleteTitleMsg = ""
        Dim rd As String
        Dim i As Integer = 0

        Do
            rd = sr.ReadLine()
            ' In Visual Basic a String compared with Nothing is also equal when it is empty, so a
            ' blank line ends the read just as the end of the text does.
            If rd = Nothing Then Exit Do
            ' Only the first line is kept, and later lines are just counted.
            If i = 0 Then
                Title1 = rd.Trim
            End If
            i = i + 1
        Loop

        DeleteTitleMsg = "施設データは削除されます。" & System.Environment.NewLine

        If Title1 = "" Then
            DeleteTitleMsg = ""
            Exit Function
        Else
            DeleteTitleMsg = DeleteTitleMsg & "以下の項目タイトルも削除しますか？" & System.Environment.NewLine
        End If
        ' Title1 cannot be empty here, so the title is always appended in 『』 brackets.
        If Title1 <> "" Then DeleteTitleMsg = DeleteTitleMsg & "　　 『" & Title1 & "』"

    End Function

    ''' <summary>
    ''' Deletes from the cursor's block, either the whole block row or the single value under the
    ''' cursor. The choice depends on whether any cells are selected and whether the cursor row's
    ''' cell in the block's first column has a value. Returns True only when that cell had a value.
    ''' </summary>
    Private Function DeleteKeiri() As Boolean
        Dim CODE As String
        Dim c As ADODB.Command
        Dim Col As Integer
        Dim i As Integer
        Dim j As Integer
        Dim MaxRow As Integer
        Dim ti As String
        Dim ShishetsuUmu As Boolean

        DeleteKeiri = False
        ti = ""

        ' Redraw is switched off so the many cell writes below do not repaint one by one, and the
        ' Finally turns it back on.
        SetRedraw(EditGrid.Handle, 0)
        Try
            With EditGrid
                .Enabled = False

                ' Column CurrentCell - 2 is the block's first column, and a value here means the
                ' cursor row holds a group member.
                If EditGrid.Item(EditGrid.CurrentCell.ColumnIndex - 2, EditGrid.CurrentRow.Index).Value <> "" Then
                    Col = EditGrid.CurrentCell.ColumnIndex
                    Dim a As System.Text.StringBuilder
                    Dim rs As ADODB.Recordset
                    Dim Buff As String
                    Dim b As Integer
                    Dim ShishetsuData As String
                    MaxRow = EditGrid.CurrentRow.Index
                    CODE = EditGrid.Columns(Col - 2).HeaderCell.Value

                    ' When no cells are selected, the whole block is deleted. Otherwise only the
                    ' value in the cursor row is removed.
                    If EditGrid.GetCellCount(DataGridViewElementStates.Selected) = 0 Then
                        Dim sr As New System.IO.StringReader(EditGrid.Columns(EditGrid.CurrentCell.ColumnIndex).HeaderText)
                        Dim Title2 As String = ""
                        Dim Title1 As String = ""

                        Dim rd As String
                        Dim LineNo As Integer = 0
                        ShishetsuData = "列全体を削除します。よろしいですか？" & System.Environment.NewLine
                        Do
                            rd = sr.ReadLine()
                            ' As in DeleteTitleMsg, a blank line also ends the loop, and at most
                            ' two header lines are read.
                            If rd = Nothing Then Exit Do
                            If LineNo = 0 Then
                                Title1 = rd.Trim
                            ElseIf LineNo = 1 Then
                                Title2 = rd.Trim
                                Exit Do
                            End If
                            LineNo = LineNo + 1
                        Loop

                        ' Only Title1 is shown, while Title2 only decides whether the title counts
                        ' as blank.
                        If Title1 = "" And Title2 = "" Then
                            ShishetsuData = ShishetsuData & "項目タイトル『空白』"
                        Else
                            ShishetsuData = ShishetsuData & "項目タイトル" & System.Environment.NewLine
                            If Title1 <> "" Then ShishetsuData = ShishetsuData & "　　『 " & Title1 & "』"
                        End If

                        If System.Windows.Forms.MessageBox.Show(Me, ShishetsuData, Me.Text, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            a = New System.Text.StringBuilder
                            a.AppendLine("DELETE")
                            a.AppendLine("FROM")
                            a.AppendLine("  K_開示拠点")
                            a.AppendLine("WHERE")
                            ' The row is matched by Code alone, with no 種別 condition.
                            a.AppendLine("  Code = " & CODE)


                            c = New ADODB.Command
                            c.ActiveConnection = DB
                            c.CommandText = a.ToString
                            c.Execute()

                            a = New System.Text.StringBuilder
                            a.AppendLine("SELECT")
                            a.AppendLine("  表示順番")
                            a.AppendLine("FROM")
                            a.AppendLine("  K_開示拠点")
                            a.AppendLine("WHERE")
                            a.AppendLine("  種別 = " & EditCodeType)
                            a.AppendLine("  AND 種別=" & EditCodeType.ToString)
                            rs = New ADODB.Recordset
                            rs.Open(a.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                            ' Closes the gap in display order. b is the deleted block's 1-based
                            ' position, and every order from b + 1 up to j - 1 drops by one. With
                            ' Col 5 and 12 columns, b = 2 and j = 5, so orders 3 and 4 become 2
                            ' and 3.
                            b = (Col - 2) \ 3 + 1
                            j = .ColumnCount \ 3 + 1
                            For i = b + 1 To j - 1
                                ' Filter picks the row holding that order, and an order held by no
                                ' row is skipped.
                                rs.Filter = "表示順番=" & i
                                If Not rs.EOF Then
                                    rs.Fields("表示順番").Value = CInt(rs.Fields("表示順番").Value) - 1
                                    rs.Update()
                                End If
                            Next
                            rs.Close()
                            rs = Nothing
                            ' Reselects the top of the same column before EditGridView rebuilds
                            ' the grid.
                            EditGrid(Col, 0).Selected = True
                            EditGridView(CStr(EditCodeType))
                        End If
                    Else
                        ' The cursor row's value is cleared first so the list rebuilt below leaves
                        ' it out.
                        EditGrid.Rows(MaxRow).Cells(Col - 2).Value = ""
                        Buff = ""
                        ' Unlike EditGridEntryWithMGroup, this scans every row from 0 and skips
                        ' empty cells instead of stopping at them.
                        For b = 0 To .RowCount - 1
                            If (EditGrid.Item(Col - 2, b).Value <> "") Then
                                Buff = Buff & EditGrid.Item(Col - 2, b).Value
                                Buff = Buff & ","
                            End If
                            ' All database and grid work happens once, on the last pass of the
                            ' loop, when Buff holds the complete list.
                            If b = .RowCount - 1 Then
                                If Buff <> "" Then
                                    Buff = Buff.Substring(0, Len(Buff) - 1)
                                    a = New System.Text.StringBuilder
                                    a.AppendLine("SELECT")
                                    a.AppendLine("  Code,")
                                    a.AppendLine("  グループデータ")
                                    a.AppendLine("FROM")
                                    a.AppendLine("  K_開示拠点")
                                    a.AppendLine("WHERE")
                                    a.AppendLine("  Code = " & CODE)
                                    a.AppendLine("  AND 種別 = " & EditCodeType)
                                    rs = New ADODB.Recordset
                                    rs.Open(a.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                                    Try
                                        If Not rs.EOF Then
                                            rs.Fields("グループデータ").Value = Buff
                                            rs.Update()
                                        End If
                                    Finally
                                        rs.Close()
                                        rs = Nothing
                                    End Try
                                    ' Shifts the block's three columns up one row from the cursor
                                    ' row and blanks the bottom row, so the grid closes the gap
                                    ' without a reload.
                                    For i = MaxRow To EditGrid.RowCount - 1
                                        If i >= EditGrid.RowCount - 1 Then
                                            EditGrid.Rows(i).Cells(Col - 2).Value = ""
                                            EditGrid.Rows(i).Cells(Col - 1).Value = ""
                                            EditGrid.Rows(i).Cells(Col - 0).Value = ""
                                        Else
                                            EditGrid.Rows(i).Cells(Col - 2).Value = EditGrid.Rows(i + 1).Cells(Col - 2).Value
                                            EditGrid.Rows(i).Cells(Col - 1).Value = EditGrid.Rows(i + 1).Cells(Col - 1).Value
                                            EditGrid.Rows(i).Cells(Col - 0).Value = EditGrid.Rows(i + 1).Cells(Col - 0).Value
                                        End If
                                    Next
                                Else
                                    ' Reached when the removed value was the block's last one. A
                                    ' combo item whose Data is 4 sets ShishetsuUmu, which skips
                                    ' the question below and keeps the row.
                                    Dim ComboItem As ModuleComboBox.ComboItem
                                    If ComboBoxKaijiBunrui.SelectedIndex >= 0 Then
                                        ComboItem = ComboBoxKaijiBunrui.SelectedItem
                                        If ComboItem.Data = 4 Then
                                            ShishetsuUmu = True
                                        End If
                                    End If
                                    ti = DeleteTitleMsg()
                                    If Trim(ti) <> "" Then
                                        ' With ShishetsuUmu set, AndAlso skips the dialog and
                                        ' falls to the Else branch. Answering Yes removes the
                                        ' whole block through ColDelete.
                                        If Not ShishetsuUmu AndAlso System.Windows.Forms.MessageBox.Show(Me, Trim(ti), Me.Text, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                                            ColDelete(CODE, Col)
                                        Else
                                            ' Keeps the block's row but sets its グループデータ to Null,
                                            ' then blanks all three columns in the grid.
                                            a = New System.Text.StringBuilder
                                            a.AppendLine("SELECT")
                                            a.AppendLine("  グループデータ")
                                            a.AppendLine("FROM")
                                            a.AppendLine("  K_開示拠点")
                                            a.AppendLine("WHERE")
                                            a.AppendLine("  Code = " & CODE)
                                            a.AppendLine("  AND 種別 = " & EditCodeType)
                                            rs = New ADODB.Recordset
                                            rs.Open(a.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                                            Try
                                                If Not rs.EOF Then
                                                    rs.Fields("グループデータ").Value = System.DBNull.Value
                                                    rs.Update()
                                                End If
                                            Finally
                                                rs.Close()
                                                rs = Nothing
                                            End Try
                                            For jj As Integer = 0 To EditGrid.RowCount - 1
                                                EditGrid.Rows(jj).Cells(Col - 2).Value = ""
                                                EditGrid.Rows(jj).Cells(Col - 1).Value = ""
                                                EditGrid.Rows(jj).Cells(Col - 0).Value = ""
                                            Next
                                        End If
                                    Else
                                        ' There is no title to ask about, so the block is removed
                                        ' without a prompt.
                                        ColDelete(CODE, Col)
                                    End If
                                End If
                            End If
                        Next
                    End If
                    ' Set whether or not the user confirmed a deletion.
                    DeleteKeiri = True
                Else
                    ' The cursor cell has no value, so the block is removed only when none of its
                    ' rows holds a numeric value.
                    Col = .CurrentCell.ColumnIndex
                    MaxRow = .CurrentRow.Index
                    Dim s As String
                    Dim aa As Integer
                    aa = 0
                    For j = 0 To .RowCount - 1
                        ' DBNull cells count as empty strings.
                        s = IIf(Not IsDBNull(EditGrid.Item(Col - 2, j).Value), EditGrid.Item(Col - 2, j).Value, "")
                        If IsNumeric(s) Then
                            aa = aa + 1
                        End If
                        ' The decision is taken on the last row, once every row has been counted.
                        If j = .RowCount - 1 And aa = 0 Then
                            ' A block without a numeric header has no database row, so nothing is
                            ' deleted.
                            If Not IsNumeric(EditGrid.Columns(Col - 2).HeaderCell.Value) Then

                            Else
                                CODE = EditGrid.Columns(Col - 2).HeaderCell.Value
                                Dim ComboItem As ModuleComboBox.ComboItem
                                If ComboBoxKaijiBunrui.SelectedIndex >= 0 Then
                                    ComboItem = ComboBoxKaijiBunrui.SelectedItem
                                    If ComboItem.Data = 4 Then
                                        ShishetsuUmu = True
                                    End If
                                End If
                                ti = DeleteTitleMsg()
                                If Trim(ti) <> "" Then
                                    If Not ShishetsuUmu AndAlso System.Windows.Forms.MessageBox.Show(Me, Trim(ti), Me.Text, System.Windows.Forms.MessageBoxButtons.YesNo, System.Windows.Forms.MessageBoxIcon.Question, System.Windows.Forms.MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                                        ColDelete(CODE, Col)
                                    Else
                                        ' Answering No leaves the block untouched.
                                        j = j
                                    End If
                                Else
                                    ColDelete(CODE, Col)
                                End If

                            End If
                        End If
                    Next
                End If
                .Enabled = True
            End With

            With EditGrid
                ' The column is read again because the branches above may have moved the selection
                ' or reloaded the grid.
                Col = .CurrentCell.ColumnIndex
                ' Refreshes the title boxes for the block now under the cursor, or clears them
                ' when that block has no code.
                If IsNumeric(EditGrid.Columns(Col - 2).HeaderCell.Value) Then
                    CODE = If(Not IsDBNull(EditGrid.Columns(Col - 2).HeaderCell.Value), EditGrid.Columns(Col - 2).HeaderCell.Value, 0)
                    SetColTitle(Col)
                Else
                    txtColTitle1.Text = ""
                    txtColTitle2.Text = ""
                    LabelJigyopuServiceName.Text = ""
                End If
            End With
        Finally
            ' Passing -1 turns redraw back on, and Refresh repaints everything that changed while
            ' it was off.
            SetRedraw(EditGrid.Handle, -1)
            EditGrid.Refresh()

        End Try
    End Function

End Class
