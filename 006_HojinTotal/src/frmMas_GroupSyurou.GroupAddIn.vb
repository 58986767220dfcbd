' Edits a grid of groups laid out three columns per group (code, breakdown, name) and keeps the
' M_グループ就労 table in step with it through ADODB. Each group's code-column header holds the table's
' Code. Its position gives 表示順番, and the codes in its rows are joined into グループデータ as a comma list
' of six-digit facility+category codes. DeleteKeiri removes one entry or a whole group.
' KeiriKubunAddIn adds the tree's selected category, or the 000000 total code, to the current
' group through AddMGroup. BlankAddIn inserts an empty group before the current one. Every routine
' works relative to the current cell, which is expected to sit in a group's name column.
Imports ADODB
Imports System.Text
Imports System.IO
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmMas_GroupSyurou
    Inherits System.Windows.Forms.Form

#Region "デリートキーの編集メニュー"

    ''' <summary>
    ''' Removes the entry under the current cell, or the whole group when no cell is selected, and
    ''' updates M_グループ就労 to match. Returns True only when the current row's code cell held a value.
    ''' When that cell is empty, the group column is deleted only if no numeric code remains in it,
    ''' and the function returns False. Redraw and the grid are switched off for the whole run and
    ''' restored in the Finally block, so every exit ends with one repaint.
    ''' </summary>
    Private Function DeleteKeiri() As Boolean

        Dim i As Integer

        Dim j As Integer

        Dim MsgText As String
        Dim COL_ID As String
        Dim Col_i As Integer

        Dim con As ADODB.Command
        Dim sql As ADODB.Recordset
        Dim SQL_TXT As StringBuilder

        Dim rec As Integer
        Dim Code_Str As String
        Dim startRow As Integer
        Dim EndRow As Integer
        Dim TitleMsg As String
        Dim ListCount As Integer



        DeleteKeiri = False

        TitleMsg = ""

        Call SetRedraw(EditGrid.Handle, 0)

        Me.EditGrid.Enabled = False

        Try


            With Me.EditGrid
                ' Col_i - 2 is the code column of the group whose name column holds the current
                ' cell; an empty code here means the current row has no entry.
                If .Item(.CurrentCell.ColumnIndex - 2, .CurrentRow.Index).Value <> "" Then

                    Col_i = .CurrentCell.ColumnIndex
                    rec = .CurrentRow.Index

                    ' The code column header stores the group's Code key in M_グループ就労, which every
                    ' statement below uses in its WHERE clause.
                    COL_ID = .Columns(Col_i - 2).HeaderCell.Value

                    ' With no cell selected, the request is treated as deleting the whole group
                    ' rather than a single row.
                    If .GetCellCount(DataGridViewElementStates.Selected) = 0 Then


                        ' The name header may span several lines; only the first two are read, and
                        ' only the first is shown in the confirmation.
                        Dim sr As New StringReader(.Columns(.CurrentCell.ColumnIndex).HeaderText)
                        Dim pnam_T As String = ""
                        Dim pnam_F As String = ""
                        Dim i2 As Integer
                        MsgText = "列全体を削除します。よろしいですか？" & vbCrLf
                        i2 = 0
                        While True
                            Dim l As String = sr.ReadLine()
                            ' In VB an empty string compares equal to Nothing, so a blank line
                            ' ends the scan just as the end of the text does.
                            If l = Nothing Then Exit While
                            If i2 = 0 Then
                                pnam_T = l.Trim
                            ElseIf i2 = 1 Then
                                pnam_F = l.Trim
                                Exit While
                            End If
                            i2 = i2 + 1
                        End While

                        If pnam_T = "" And pnam_F = "" Then
                            MsgText = MsgText & "項目タイトル" & "『空白』"
                        Else
                            MsgText = MsgText & "項目タイトル" & vbCrLf
                            If pnam_T <> "" Then
                                MsgText = MsgText & "　　『 " & pnam_T & "』"
                            End If
                        End If

                        ' Button2 (No) is the default, so pressing Enter does not delete.
                        If MessageBox.Show(Me, MsgText, Me.Text, _
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then


                            SQL_TXT = New StringBuilder()

                            SQL_TXT.AppendLine("DELETE")
                            SQL_TXT.AppendLine("FROM")
                            SQL_TXT.AppendLine("  M_グループ就労")
                            SQL_TXT.AppendLine("WHERE")
                            SQL_TXT.AppendLine("  Code = " & COL_ID)

                            con = New ADODB.Command
                            With con
                                .ActiveConnection = DB
                                .CommandText = SQL_TXT.ToString
                                .Execute()
                            End With

                            SQL_TXT = New StringBuilder()

                            SQL_TXT.AppendLine("SELECT")
                            SQL_TXT.AppendLine("  表示順番")
                            SQL_TXT.AppendLine("FROM")
                            SQL_TXT.AppendLine("  M_グループ就労")
                            SQL_TXT.AppendLine("WHERE")
                            SQL_TXT.AppendLine("  種別 = " & EditCodeType)
                            SQL_TXT.AppendLine("  AND 種別=" & EditCodeType.ToString)

                            sql = New ADODB.Recordset

                            sql.Open(SQL_TXT.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                            ' startRow is the deleted group's 1-based display order and EndRow is
                            ' one past the last group; e.g. Col_i = 5 gives startRow 2, and
                            ' ColumnCount 12 gives EndRow 5, so orders 3 and 4 are renumbered.
                            startRow = (Col_i - 2) \ 3 + 1
                            EndRow = .ColumnCount \ 3 + 1

                            ' Each later group moves down one 表示順番 to close the gap; going upward
                            ' means a row already lowered to j-1 is never matched again by a later
                            ' filter.
                            For j = startRow + 1 To EndRow - 1
                                sql.Filter = "表示順番=" & j
                                If Not sql.EOF Then
                                    sql.Fields("表示順番").Value = CInt(sql.Fields("表示順番").Value) - 1
                                    sql.Update()
                                End If
                            Next
                            sql.Close()
                            sql = Nothing

                            .Item(Col_i, 0).Selected = True
                            ' EditGridView reloads the grid from the table, so the deleted group's
                            ' columns disappear and the later groups shift left.
                            EditGridView(CStr(EditCodeType))
                        End If
                    Else
                        ' The code cell is cleared first so that the list rebuilt below no longer
                        ' contains the removed entry.
                        .Rows(rec).Cells(Col_i - 2).Value = ""

                        Dim start_Col As Integer
                        Dim end_Col As Integer
                        Dim Select_Class As String
                        Dim rc As Integer
                        Dim Row_Col As Integer

                        Select_Class = ""
                        start_Col = 0
                        end_Col = .RowCount - 1

                        ' Collects the remaining codes of the group; the save or delete decision
                        ' is taken only on the final pass, when rc reaches the last row.
                        For rc = start_Col To end_Col
                            If Me.EditGrid.Item(Col_i - 2, rc).Value <> "" Then
                                Select_Class = Select_Class & Me.EditGrid.Item(Col_i - 2, rc).Value
                                Select_Class = Select_Class & ","
                            End If

                            If rc = .RowCount - 1 Then
                                If Select_Class <> "" Then
                                    Select_Class = Select_Class.Substring(0, Len(Select_Class) - 1)

                                    SQL_TXT = New StringBuilder()

                                    SQL_TXT.AppendLine("SELECT")
                                    SQL_TXT.AppendLine("  Code,")
                                    SQL_TXT.AppendLine("  グループデータ")
                                    SQL_TXT.AppendLine("FROM")
                                    SQL_TXT.AppendLine("  M_グループ就労")
                                    SQL_TXT.AppendLine("WHERE")
                                    SQL_TXT.AppendLine("  Code = " & COL_ID)
                                    SQL_TXT.AppendLine("  AND 種別 = " & EditCodeType)

                                    sql = New ADODB.Recordset

                                    sql.Open(SQL_TXT.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                                    Try
                                        If Not sql.EOF Then
                                            sql.Fields("グループデータ").Value = Select_Class
                                            sql.Update()
                                        End If
                                    Finally
                                        sql.Close()
                                        sql = Nothing
                                    End Try


                                    ' Closes the gap by moving each row from rec downward up one
                                    ' row for the three columns of the group and blanking the last
                                    ' row; e.g. deleting row 1 of 0,1,2 moves row 2 into 1 and
                                    ' clears row 2.
                                    For Row_Col = rec To Me.EditGrid.RowCount - 1
                                        If Row_Col >= Me.EditGrid.RowCount - 1 Then
                                            Me.EditGrid.Rows(Row_Col).Cells(Col_i - 2).Value = ""
                                            Me.EditGrid.Rows(Row_Col).Cells(Col_i - 1).Value = ""
                                            Me.EditGrid.Rows(Row_Col).Cells(Col_i - 0).Value = ""
                                        Else
                                            Me.EditGrid.Rows(Row_Col).Cells(Col_i - 2).Value = Me.EditGrid.Rows(Row_Col + 1).Cells(Col_i - 2).Value
                                            Me.EditGrid.Rows(Row_Col).Cells(Col_i - 1).Value = Me.EditGrid.Rows(Row_Col + 1).Cells(Col_i - 1).Value
                                            Me.EditGrid.Rows(Row_Col).Cells(Col_i - 0).Value = Me.EditGrid.Rows(Row_Col + 1).Cells(Col_i - 0).Value
                                        End If
                                    Next
                                Else
                                    ' The group has no entries left, so the user chooses between
                                    ' removing the column and keeping it empty.
                                    TitleMsg = Me.DeleteTitleMsg()
                                    If Trim(TitleMsg) <> "" Then
                                        If MessageBox.Show(Me, Trim(TitleMsg), Me.Text, _
                                         MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                         MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                                            Call ColDelete(CInt(COL_ID), Col_i)

                                        Else

                                            ' Keeping the group: its record stays, with グループデータ
                                            ' set to null and every grid cell of the group
                                            ' cleared.
                                            SQL_TXT = New StringBuilder()

                                            SQL_TXT.AppendLine("SELECT")
                                            SQL_TXT.AppendLine("  グループデータ")
                                            SQL_TXT.AppendLine("FROM")
                                            SQL_TXT.AppendLine("  M_グループ就労")
                                            SQL_TXT.AppendLine("WHERE")
                                            SQL_TXT.AppendLine("  Code = " & COL_ID)
                                            SQL_TXT.AppendLine("  AND 種別 = " & EditCodeType)

                                            sql = New ADODB.Recordset

                                            sql.Open(SQL_TXT.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                                            Try
                                                If Not sql.EOF Then
                                                    sql.Fields("グループデータ").Value = DBNull.Value
                                                    sql.Update()
                                                End If
                                            Finally
                                                sql.Close()
                                                sql = Nothing
                                            End Try

                                            For Row_Col = 0 To Me.EditGrid.RowCount - 1
                                                Me.EditGrid.Rows(Row_Col).Cells(Col_i - 2).Value = ""
                                                Me.EditGrid.Rows(Row_Col).Cells(Col_i - 1).Value = ""
                                                Me.EditGrid.Rows(Row_Col).Cells(Col_i - 0).Value = ""
                                            Next


                                        End If
                                    Else
                                        ' With no confirmation text there is nothing to ask, so
                                        ' the column is removed straight away.
                                        Call ColDelete(CInt(COL_ID), Col_i)
                                    End If

                                End If
                            End If

                        Next

                    End If
                    DeleteKeiri = True
                Else
                    ' The current row has no entry; the group column is a candidate for deletion
                    ' only if none of its rows holds a numeric code.
                    Col_i = .CurrentCell.ColumnIndex
                    rec = .CurrentRow.Index
                    ListCount = 0
                    For i = 0 To .RowCount - 1
                        ' Null cells count as empty, so only numeric codes raise ListCount.
                        Code_Str = IIf(IsDBNull(.Item((Col_i - 2), i).Value) = False, .Item((Col_i - 2), i).Value, "")
                        If IsNumeric(Code_Str) Then
                            ListCount += 1
                        End If

                        ' The decision is made once, on the last row, after the whole column has
                        ' been counted.
                        If i = .RowCount - 1 And ListCount = 0 Then

                            ' Only a group whose header holds a numeric Code, that is, one backed
                            ' by a table record, is passed to ColDelete.
                            If IsNumeric(Me.EditGrid.Columns(Col_i - 2).HeaderCell.Value) = True Then

                                COL_ID = .Columns(Col_i - 2).HeaderCell.Value

                                TitleMsg = Me.DeleteTitleMsg()
                                If Trim(TitleMsg) <> "" Then
                                    If MessageBox.Show(Me, Trim(TitleMsg), Me.Text, _
                                                                 MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                                                                 MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                                        Call ColDelete(CInt(COL_ID), Col_i)
                                    Else

                                        i = i
                                    End If
                                Else
                                    Call ColDelete(CInt(COL_ID), Col_i)
                                End If
                            End If
                        End If
                    Next
                End If

                .Enabled = True

            End With

            ' Refreshes the side controls for the current column: a saved group loads its title
            ' through SetColTitle, and anything else clears the classification, title and
            ' breakdown check.
            With Me.EditGrid
                Col_i = .CurrentCell.ColumnIndex
                If IsNumeric(.Columns(Col_i - 2).HeaderCell.Value) = True Then
                    COL_ID = IIf(IsDBNull(.Columns(Col_i - 2).HeaderCell.Value) = False, .Columns(Col_i - 2).HeaderCell.Value, 0)
                    Call SetColTitle(Col_i)
                Else
                    Me.ComboBoxSyurouBunrui.Text = ""
                    Me.txtColTitle2.Text = ""
                    Me.CheckBreakedown.CheckState = CheckState.Unchecked
                End If
            End With


        Finally
            Me.EditGrid.Enabled = True
            Call SetRedraw(EditGrid.Handle, -1)
            EditGrid.Refresh()
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Adds a six-digit facility+category code to the current group and stores it through
    ''' AddMGroup. With Index 0 the code comes from the selected tree node; any other Index adds the
    ''' 000000 total code. Returns True only when a row was actually added.
    ''' </summary>
    Private Function KeiriKubunAddIn(Optional ByRef Index As Integer = 0) As Boolean

        Dim i As Integer
        Dim j As Integer

        Dim c As Integer
        Dim KeiriID As Integer
        Dim SisetuID As Integer

        Dim AddRowPosition As Integer

        Dim Con As Boolean
        Dim TestFlag As Boolean

        KeiriKubunAddIn = False

        ' And binds tighter than Or, so this passes for a leaf node other than KEY_SISETU, or for
        ' any call with a nonzero Index.
        If Me.TreeView1.SelectedNode.GetNodeCount(False) = 0 _
            And Me.TreeView1.SelectedNode.Name <> KEY_SISETU _
            Or Index <> 0 Then


            ' The total can only be added to a group whose first row is still empty.
            If Index = 1 And Me.EditGrid.Item(Me.EditGrid.CurrentCell.ColumnIndex, 0).Value <> "" Then
                MsgBox("集計の合計は、集計に追加できません。", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Me.Text)
                Exit Function
            End If

            ' A group that already starts with the total cannot take further entries.
            If EditGrid.Item(EditGrid.CurrentCell.ColumnIndex - 2, 0).Value = "000000" Then
                MsgBox("集計の合計は、すべて空欄の場所に追加してください。", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Me.Text)
                Exit Function

            End If

            ' A filled last row means the group already holds GRID_MAX_LINES entries.
            If EditGrid.Item(EditGrid.CurrentCell.ColumnIndex, Me.EditGrid.RowCount - 1).Value <> "" Then
                MsgBox("追加できる経理区分は、最大" & StrConv(CStr(GRID_MAX_LINES), VB.VbStrConv.Wide) & "までです。", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Me.Text)
                Exit Function
            End If

            If Index = 0 Then
                With TreeView1
                    ' The node name is parsed by skipping its first four characters, reading the
                    ' facility number up to the hyphen and the category number after it; e.g.
                    ' "ABCD12-3" gives 12 and 3.
                    SisetuID = CInt(VB.Mid(.SelectedNode.Name, 5, InStr(.SelectedNode.Name, "-") - 5))
                    KeiriID = CInt(VB.Mid(.SelectedNode.Name, InStr(.SelectedNode.Name, "-") + 1))
                End With
            Else
                ' Zero for both IDs makes the formatted code 000000, the total.
                SisetuID = 0
                KeiriID = 0
            End If

            Dim SQL_TXT As StringBuilder = New StringBuilder()

            SQL_TXT.AppendLine("SELECT")
            SQL_TXT.AppendLine("  Code,")
            SQL_TXT.AppendLine("  施設名,")
            SQL_TXT.AppendLine("  短縮名,")
            SQL_TXT.AppendLine("  経理区分Code,")
            SQL_TXT.AppendLine("  経理区分名,")
            SQL_TXT.AppendLine("  区分短縮名")
            SQL_TXT.AppendLine("FROM")
            SQL_TXT.AppendLine("  M_施設情報")

            Dim sql As New ADODB.Recordset

            ' The whole facility table is read once and handed to KeiriGridSet to fill the new
            ' row.
            sql.Open(SQL_TXT.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)


            Try
                ' Con records that the code was already seen once; TestFlag set to False aborts
                ' the add.
                Con = False
                TestFlag = True

                With EditGrid

                    .SuspendLayout()

                    Try

                        ' The group index of the current cell; the division is exact because the
                        ' name column is always 2 modulo 3, e.g. column 8 gives group 2.
                        c = CInt((.CurrentCell.ColumnIndex - 2) / 3)

                        ' Each group is scanned from the top to its first empty row. The write
                        ' happens only when the scan reaches the last group, so every group is
                        ' checked for a duplicate total first.
                        For i = 0 To CInt(.ColumnCount / 3 - 1)

                            For j = 0 To .RowCount - 1

                                ' Only the first match is examined: a repeated 000000 is rejected,
                                ' while a repeated ordinary code is allowed.
                                If Con = False And .Item(i * 3 + 0, j).Value = Format(SisetuID, "000") & Format(KeiriID, "000") Then
                                    If EditGrid.Item(i * 3 + 0, j).Value = "000000" Then
                                        MsgBox("合計は重複して登録することは出来ません。", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Me.Text)
                                        TestFlag = False
                                        Exit For
                                    Else
                                        Con = True
                                    End If
                                End If

                                If .Item(i * 3 + 0, j).Value = "" Then
                                    ' Remembers the first empty row of the target group as the
                                    ' place to insert.
                                    If i = c Then
                                        AddRowPosition = j
                                    End If

                                    If i = .ColumnCount / 3 - 1 Then

                                        ' The record is saved first so the code header can carry
                                        ' its Code even when AddMGroup has just created it.
                                        EditGrid.Columns(c * 3 + 0).HeaderText = AddMGroup(SisetuID, KeiriID, c)

                                        ' Keeps one empty trailing group after group c for the
                                        ' next addition; e.g. c = 2 with 9 columns grows the grid
                                        ' to 12, showing only the new name column.
                                        If .ColumnCount < (c + 1) * 3 + 3 Then

                                            .ColumnCount = (c + 1) * 3 + 3

                                            .Columns((c + 1) * 3 + 0).Visible = False
                                            .Columns((c + 1) * 3 + 0).SortMode = DataGridViewColumnSortMode.NotSortable
                                            .Columns((c + 1) * 3 + 1).Visible = False
                                            .Columns((c + 1) * 3 + 1).SortMode = DataGridViewColumnSortMode.NotSortable
                                            .Columns((c + 1) * 3 + 2).Visible = True
                                            .Columns((c + 1) * 3 + 2).SortMode = DataGridViewColumnSortMode.NotSortable
                                        End If

                                        Call KeiriGridSet(sql, AddRowPosition, _
                                                              c, _
                                                              Format(SisetuID, "000") & Format(KeiriID, "000"), 0)
                                    Else
                                        ' For groups other than the last, the scan stops at the
                                        ' first empty row and moves on to the next group.
                                        Exit For
                                    End If

                                    ' When the new row is below the visible area, it is scrolled
                                    ' into view; e.g. with the first shown row 0, 10 rows shown
                                    ' and position 12, the first shown row becomes 3.
                                    If AddRowPosition <> 0 Then
                                        If .Item(c * 3 + 2, AddRowPosition).Visible = True Then
                                            .Item(c * 3 + 2, AddRowPosition).Selected = True
                                            If .DisplayedRowCount(False) + .FirstDisplayedScrollingRowIndex <= AddRowPosition Then
                                                .FirstDisplayedScrollingRowIndex = AddRowPosition - .DisplayedRowCount(False) + 1
                                            End If
                                        End If

                                        ComboBoxSyurouBunrui.Enabled = True
                                    End If

                                    KeiriKubunAddIn = True

                                    Exit For
                                End If
                            Next

                            ' Exit Function still runs both Finally blocks, so layout resumes and
                            ' the recordset is closed.
                            If TestFlag = False Then Exit Function

                        Next
                    Finally
                        .ResumeLayout()
                    End Try

                End With

            Finally
                sql.Close()
                sql = Nothing
            End Try

        End If

    End Function


    ''' <summary>
    ''' Finds or creates the M_グループ就労 record for display order Col_i + 1 and the current type,
    ''' appends the code to its グループデータ, and returns its Code. Col_i here is a group index, not a
    ''' grid column.
    ''' </summary>
    Private Function AddMGroup(ByRef SisetuID As Integer, ByRef keiriID As Integer, ByRef Col_i As Integer) As Integer

        Dim Group_Data As String
        Dim Max_ID As Integer

        Dim SQL_TXT As StringBuilder = New StringBuilder()

        SQL_TXT.AppendLine("SELECT")
        SQL_TXT.AppendLine("  *")
        SQL_TXT.AppendLine("FROM")
        SQL_TXT.AppendLine("  M_グループ就労")
        SQL_TXT.AppendLine("WHERE")
        SQL_TXT.AppendLine("  表示順番 = " & (Col_i + 1))
        SQL_TXT.AppendLine("  AND 種別 =" & EditCodeType)

        Dim sql As New ADODB.Recordset

        sql.Open(SQL_TXT.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

        Try

            ' No record exists for this position, so one is created with a new Code from
            ' MGroupMAXID.
            If sql.EOF Then
                sql.AddNew()
                sql.Fields("Code").Value = MGroupMAXID()
                sql.Fields("表示順番").Value = Col_i + 1
                sql.Fields("種別").Value = EditCodeType
            End If

            ' A null グループデータ is treated as empty, so the first code is stored without a leading
            ' comma.
            Group_Data = IIf(IsDBNull(sql.Fields("グループデータ").Value) = False, sql.Fields("グループデータ").Value, "")
            If Group_Data = "" Then
                ' Each ID is zero-padded to three digits; e.g. facility 3 and category 12 give
                ' "003012".
                sql.Fields("グループデータ").Value = Format(SisetuID, "000") & Format(keiriID, "000")
            Else
                sql.Fields("グループデータ").Value = sql.Fields("グループデータ").Value & "," & Format(SisetuID, "000") & Format(keiriID, "000")
            End If

            ' Code is read before Update, so a freshly created record returns the Code it was just
            ' given.
            Max_ID = sql.Fields("Code").Value

            sql.Update()
        Finally
            sql.Close()
            sql = Nothing
        End Try

        Return Max_ID

    End Function

    ''' <summary>
    ''' Inserts an empty group before the current group. The grid is copied into Word_Ary, rebuilt
    ''' with three more columns, and written back with a gap. Only the grid changes; nothing is
    ''' written to the table here.
    ''' </summary>
    Private Function BlankAddIn() As Boolean
        Dim i As Integer
        Dim j As Integer
        Dim Word_Ary(,) As COL_INFOMATION
        Dim ColLast As Integer
        Dim ColCount As Integer
        Dim ColPosition As Integer

        BlankAddIn = False

        ' Nothing is inserted when EditCodeType is 0.
        If EditCodeType = 0 Then Exit Function


        With Me.EditGrid

            ' The current cell must be a name column, i.e. one whose index is 2 modulo 3.
            If (.CurrentCell.ColumnIndex + 1) Mod 3 = 0 And .CurrentCell.ColumnIndex <> 0 Then

                ' Row 0 of Word_Ary holds a group's three headers and rows 1 onward hold its
                ' cells; each group takes one column, with spare room for the inserted one.
                ReDim Word_Ary(.RowCount + 1, CInt((.ColumnCount + 4) / 3 + 1))

                ColLast = .CurrentCell.ColumnIndex

                ColPosition = 0
                For i = 0 To .ColumnCount - 2 Step 3
                    ' On reaching the current group's code column, ColPosition skips one slot and
                    ' leaves it empty; e.g. with ColLast 5, group 0 goes to slot 0, group 1 to
                    ' slot 2, and slot 1 stays blank.
                    If i = ColLast - 2 Then
                        ColPosition = ColPosition + 1
                    End If

                    Word_Ary(0, ColPosition).ColCode = .Columns(i).HeaderText
                    Word_Ary(0, ColPosition).ColBreakedown = .Columns(i + 1).HeaderText
                    Word_Ary(0, ColPosition).ColName = .Columns(i + 2).HeaderText

                    For j = 1 To .RowCount

                        ' Copying stops at the first row whose three cells are all empty.
                        If EditGrid.Item(i, j - 1).Value = "" And EditGrid.Item(i + 1, j - 1).Value = "" And EditGrid.Item(i + 2, j - 1).Value = "" Then
                            Exit For
                        End If

                        Word_Ary(j, ColPosition).ColCode = EditGrid.Item(i, j - 1).Value
                        Word_Ary(j, ColPosition).ColBreakedown = EditGrid.Item(i + 1, j - 1).Value
                        Word_Ary(j, ColPosition).ColName = EditGrid.Item(i + 2, j - 1).Value

                    Next
                    ColPosition = ColPosition + 1
                Next

                ColCount = .ColumnCount
                ' Clearing the rows and cutting the grid to two columns discards the old group
                ' columns, so the re-added ones start fresh; ColCount + 3 makes room for the
                ' inserted group.
                .RowCount = 0
                .ColumnCount = 2
                .ColumnCount = ColCount + 3
                .RowCount = GRID_MAX_LINES
                Call EditGridWidth(100)

                ColPosition = 0
                For i = 0 To .ColumnCount - 2 Step 3
                    For j = 0 To .RowCount
                        If j > 0 Then
                            ' The blank slot's fields are Nothing, which equals "" in VB, so only
                            ' its empty headers are written before the loop stops.
                            If Word_Ary(j, ColPosition).ColCode = "" And Word_Ary(j, ColPosition).ColBreakedown = "" And Word_Ary(j, ColPosition).ColName = "" Then
                                Exit For
                            End If
                        End If

                        If j = 0 Then
                            .Columns(i + 0).HeaderText = Word_Ary(j, ColPosition).ColCode
                            .Columns(i + 0).SortMode = DataGridViewColumnSortMode.NotSortable
                            .Columns(i + 1).HeaderText = Word_Ary(j, ColPosition).ColBreakedown
                            .Columns(i + 1).SortMode = DataGridViewColumnSortMode.NotSortable
                            .Columns(i + 2).HeaderText = Word_Ary(j, ColPosition).ColName
                            .Columns(i + 2).SortMode = DataGridViewColumnSortMode.NotSortable
                        Else
                            .Rows(j - 1).Cells(i + 0).Value = Word_Ary(j, ColPosition).ColCode
                            .Rows(j - 1).Cells(i + 1).Value = Word_Ary(j, ColPosition).ColBreakedown
                            .Rows(j - 1).Cells(i + 2).Value = Word_Ary(j, ColPosition).ColName
                        End If

                    Next
                    ColPosition = ColPosition + 1
                Next

                ' After the shift, ColLast is the name column of the newly inserted blank group.
                .Item(ColLast, 0).Selected = True
            Else
                MsgBox("項目を選択して下さい。", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Me.Text)
            End If
        End With

    End Function


End Class
