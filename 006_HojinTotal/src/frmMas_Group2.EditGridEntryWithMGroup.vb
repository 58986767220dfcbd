' Keeps the M_グループ rows of the current kind (EditCodeType) in step with EditGrid, where each group
' occupies three adjacent columns: the first holds the group code in its header cell Value and the
' group's item codes in its cells, and its HeaderText holds the title lines.
' EditGridEntryWithMGroup saves the item lists as comma-joined strings. MoveCol swaps the 表示順番 of
' neighbouring groups. DeleteKeiri removes one item, or a whole column with its row, through
' DeleteTitleMsg and ColDelete. All three share DB, EditGrid and EditCodeType, and after writing
' they call EditGridEntry or EditGridView so the grid is rebuilt from the table.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Text
Imports System.IO

Partial Friend Class frmMas_Group2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Writes the item list of every group triplet from column 0 up to the one holding the current
    ''' cell into グループデータ, adding a master row for any group code with no row yet, then reloads the
    ''' grid if anything was added.
    ''' </summary>
    Private Sub EditGridEntryWithMGroup()
        Dim msg As New StringBuilder
        Dim lngColumnNo As Integer
        Dim Kind As String
        Dim lngRowNo As Integer
        ' Loads every row of this kind once; each column then picks its own row through the Filter
        ' below instead of running another query.
        msg.AppendLine("SELECT")
        msg.AppendLine("  Code,")
        msg.AppendLine("  グループデータ,")
        msg.AppendLine("  種別")
        msg.AppendLine("FROM")
        msg.AppendLine("  M_グループ")
        msg.AppendLine("WHERE")
        msg.AppendLine("  種別 = " & EditCodeType)

        Dim rsM_Group As New ADODB.Recordset
        ' A dynamic, pessimistically locked cursor lets the AddNew and Update calls below write
        ' straight back to M_グループ.
        rsM_Group.Open( _
                msg.ToString, _
                DB, _
                ADODB.CursorTypeEnum.adOpenDynamic, _
                ADODB.LockTypeEnum.adLockPessimistic)
        Try
            Dim Added As Boolean = False

            With EditGrid
                '列位置
                For lngColumnNo = 0 To .CurrentCell.ColumnIndex - 2 Step 3
                    ' Only triplets whose header Value is a number stand for saved groups; blank
                    ' or text headers, such as total columns, are skipped.
                    If IsNumeric(EditGrid.Columns(lngColumnNo).HeaderCell.Value) Then
                        '更正する施設グループコード 
                        Kind = ""
                        '行位置
                        For lngRowNo = 0 To .RowCount - 1
                            ' Rows are read from the top and the first empty cell ends the list,
                            ' so values below a gap are not saved.
                            If EditGrid(lngColumnNo, lngRowNo).Value <> "" Then
                                Kind = Kind & EditGrid(lngColumnNo, lngRowNo).Value.ToString
                                Kind = Kind & ","
                            Else
                                Exit For
                            End If
                        Next

                        'グループコード 保存
                        If Kind <> "" Then
                            ' Drops the trailing comma, so "101,102," becomes "101,102"; an empty
                            ' list stays "".
                            Kind = Kind.Substring(0, Len(Kind) - 1)
                        End If

                        ' After filtering on the header code, EOF means this kind has no row for
                        ' that code yet.
                        rsM_Group.Filter = "Code = " & EditGrid.Columns(lngColumnNo).HeaderCell.Value.ToString
                        If rsM_Group.EOF Then
                            rsM_Group.AddNew()
                            'データがないなら追加
                            rsM_Group.Fields("Code").Value = MGroupMAXID()
                            rsM_Group.Fields("種別").Value = EditCodeType
                            Added = True
                        End If
                        ' An empty list is stored as "", not DBNull, so the column keeps a row
                        ' with no items.
                        If Kind <> "" Then
                            rsM_Group.Fields("グループデータ").Value = Kind
                        Else
                            rsM_Group.Fields("グループデータ").Value = ""
                        End If
                        rsM_Group.Update()
                    End If
                Next
            End With
            ' EditGridEntry is called only when a row was added, so the grid can show the codes of
            ' the new rows.
            If Added Then
                EditGridEntry()
            End If
        Finally
            ' Closing in Finally releases the pessimistic lock even when an Update throws.
            rsM_Group.Close()
            rsM_Group = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Moves the selected group triplet one place left or right by changing 表示順番 in M_グループ, then
    ''' moves the selection and redraws through EditGridView. The function returns False on every
    ''' path.
    ''' </summary>
    Private Function MoveCol(ByRef Index As enumMoveButton) As Boolean
        Dim intOrgCode As Integer
        Dim intMoveLast As Integer
        Dim intPageNo As Integer
        Dim rsMove As ADODB.Recordset
        Dim rsTarget As ADODB.Recordset
        Dim msg As StringBuilder
        Dim intCol As Integer

        MoveCol = False
        If Index = enumMoveButton.Left Then
            intPageNo = -1
        Else
            intPageNo = 1
        End If

        '列を選択しておらず余分な列の数を選択した場合(余分な列は３列)、合計列を選択した場合
        If ((EditGrid.CurrentCell.ColumnIndex + 1) Mod 3 = 0) And EditGrid.CurrentCell.ColumnIndex <> 0 Then
            intCol = EditGrid.CurrentCell.ColumnIndex
            If Index = enumMoveButton.Left Then
                ' The first triplet (current column 2) has nothing to its left, so a left move
                ' does nothing.
                If intCol < 3 Then
                    Exit Function
                End If
            End If
            'カレントが合計ならもう一列移動
            If EditGrid.Columns(intCol - 2).HeaderCell.Value = "" Then
                ' Moving right from a blank triplet only moves the selection three columns, or to
                ' the last column when the grid is shorter.
                If Index = enumMoveButton.Right Then
                    If intCol + 3 < EditGrid.ColumnCount Then
                        EditGrid.Item(intCol + 3, 0).Selected = True
                    Else
                        EditGrid.Item(EditGrid.ColumnCount - 1, 0).Selected = True
                    End If
                    Exit Function
                Else
                    ' If the triplet to the left is blank as well, a left move again only shifts
                    ' the selection, never past column 2.
                    If EditGrid.Columns(intCol - 5).HeaderCell.Value = "" Then
                        If intCol - 3 > 2 Then
                            EditGrid.Item(intCol - 3, 0).Selected = True
                        Else
                            EditGrid.Item(2, 0).Selected = True
                        End If
                        Exit Function
                    Else
                        Try
                            ' A row with a fresh code is inserted at the order given by
                            ' MGroupMAXPage(), and only when that value is above zero.
                            intMoveLast = MGroupMAXPage()
                            If intMoveLast > 0 Then
                                'データ件数から求めた最後の列を追加
                                msg = New StringBuilder
                                msg.AppendLine("INSERT INTO M_グループ(")
                                msg.AppendLine("  Code,")
                                msg.AppendLine("  用紙サイズ,")
                                msg.AppendLine("  種別,")
                                msg.AppendLine("  表示順番")
                                msg.AppendLine(") VALUES (")
                                msg.AppendLine(MGroupMAXID() & ",")
                                msg.AppendLine(0 & ",")
                                msg.AppendLine(EditCodeType & ",")
                                msg.AppendLine(intMoveLast & ")")

                                DB.Execute(msg.ToString)
                            End If
                        Catch ex As Exception
                            ' A failed insert is reported but does not stop the move; the order
                            ' change below still runs.
                            MessageBox.Show(Me, ex.Message)
                        End Try
                        ' The group to the left of the blank triplet gets 表示順番 + 1, which moves it
                        ' one place later in the order.
                        intOrgCode = EditGrid.Columns(intCol - 5).HeaderCell.Value
                        msg = New StringBuilder
                        msg.AppendLine("SELECT")
                        msg.AppendLine("  *")
                        msg.AppendLine("FROM")
                        msg.AppendLine("  M_グループ")
                        msg.AppendLine("WHERE")
                        msg.AppendLine("  Code = " + intOrgCode.ToString)
                        msg.AppendLine("  AND 種別 = " + EditCodeType.ToString)

                        rsTarget = New ADODB.Recordset
                        rsTarget.Open(msg.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                        Try
                            If Not rsTarget.EOF Then
                                rsTarget.Fields("表示順番").Value = CInt(rsTarget.Fields("表示順番").Value) + 1
                            End If
                            rsTarget.Update()
                        Finally
                            rsTarget.Close()
                            rsTarget = Nothing
                        End Try
                    End If
                End If
            Else
                ' Normal case: the current group swaps places with its neighbour in two steps,
                ' first changing its own 表示順番 and then the neighbour's by the opposite amount.
                intOrgCode = EditGrid.Columns(intCol - 2).HeaderCell.Value

                msg = New StringBuilder
                msg.AppendLine("SELECT")
                msg.AppendLine(" *")
                msg.AppendLine("FROM")
                msg.AppendLine("  M_グループ")
                msg.AppendLine("WHERE")
                msg.AppendLine("  Code = " + intOrgCode.ToString)
                msg.AppendLine("  AND 種別 = " + EditCodeType.ToString)

                rsMove = New ADODB.Recordset
                rsMove.Open(msg.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                Try
                    If Not rsMove.EOF Then
                        If Index = enumMoveButton.Left Then
                            ' Left: the current group goes one place earlier, and the neighbour is
                            ' the group whose code sits in the previous triplet's header (column
                            ' intCol - 5).
                            rsMove.Fields("表示順番").Value = CInt(rsMove.Fields("表示順番").Value) - 1
                            intOrgCode = EditGrid.Columns(intCol - 5).HeaderCell.Value
                        Else
                            ' Right: the neighbour's code is in the next triplet's first column
                            ' (intCol + 1). When that column is missing or not numeric, a fresh
                            ' code is used and its row is created below.
                            If intCol + 1 >= EditGrid.ColumnCount OrElse Not IsNumeric(EditGrid.Columns(intCol + 1).HeaderCell.Value) Then
                                intOrgCode = MGroupMAXID()
                            Else
                                intOrgCode = EditGrid.Columns(intCol + 1).HeaderCell.Value
                            End If
                            ' The order before the increment is kept so that a newly created
                            ' neighbour takes the place the moved group left.
                            intMoveLast = rsMove.Fields("表示順番").Value
                            rsMove.Fields("表示順番").Value = CInt(rsMove.Fields("表示順番").Value) + 1
                        End If
                        rsMove.Update()
                    End If

                    msg = New StringBuilder
                    msg.AppendLine("SELECT")
                    msg.AppendLine(" *")
                    msg.AppendLine("FROM")
                    msg.AppendLine("  M_グループ")
                    msg.AppendLine("WHERE")
                    msg.AppendLine("  Code = " + intOrgCode.ToString)
                    msg.AppendLine("  AND 種別 = " + EditCodeType.ToString)

                    rsTarget = New ADODB.Recordset
                    rsTarget.Open(msg.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                    Try
                        ' Opposite change to keep the swap. For example, with the current group at
                        ' 3 and the right neighbour at 4, moving right gives 4 and 3.
                        If Not rsTarget.EOF Then
                            If Index = enumMoveButton.Left Then
                                rsTarget.Fields("表示順番").Value = CInt(rsTarget.Fields("表示順番").Value) + 1
                            Else
                                rsTarget.Fields("表示順番").Value = CInt(rsTarget.Fields("表示順番").Value) - 1
                            End If
                        Else
                            ' No row exists for the neighbour code, so one is created at
                            ' intMoveLast. On a left move intMoveLast has not been set and is
                            ' still 0.
                            rsTarget.AddNew()
                            rsTarget.Fields("Code").Value = intOrgCode
                            rsTarget.Fields("表示順番").Value = intMoveLast
                            rsTarget.Fields("種別").Value = EditCodeType
                        End If
                        rsTarget.Update()
                    Finally
                        rsTarget.Close()
                        rsTarget = Nothing
                    End Try
                Finally
                    rsMove.Close()
                    rsMove = Nothing
                End Try
            End If

            ' The selection follows the moved triplet, three columns over, or stops at the last
            ' column.
            If Index = enumMoveButton.Left Then
                EditGrid.Item(intCol - 3, 0).Selected = True
            ElseIf intCol + 3 < EditGrid.ColumnCount Then
                EditGrid.Item(intCol + 3, 0).Selected = True
            Else
                EditGrid.Item(EditGrid.ColumnCount - 1, 0).Selected = True
            End If

            ' The grid is rebuilt from the table so the new order appears on screen.
            EditGridView(CStr(EditCodeType))
        Else
            MsgBox("項目を選択して下さい。", MsgBoxStyle.Critical, Me.Text)
        End If
    End Function

    ''' <summary>
    ''' Builds the question asked before a column's title is deleted, from the first line of the
    ''' current column's HeaderText. Returns "" when that line is blank, and callers then call
    ''' ColDelete without asking.
    ''' </summary>
    Private Function DeleteTitleMsg() As String
        Dim intPageNo As Integer
        Dim msg As String = ""
        Dim strBuf As String
        Dim StrReadLine As StringReader = New StringReader(EditGrid.Columns(EditGrid.CurrentCell.ColumnIndex).HeaderText)
        Dim strTitle As String = ""
        intPageNo = 0

        Do
            strBuf = StrReadLine.ReadLine
            ' Comparing a String with Nothing in VB is also true for "", so an empty line ends the
            ' reading just as the end of the text does.
            If strBuf = Nothing Then
                Exit Do
            Else
                ' Only the first line is kept as the title; later lines are read and ignored.
                If intPageNo = 0 Then
                    strTitle = strBuf.Trim
                End If
            End If

            intPageNo += 1
        Loop

        msg = "施設データは削除されます。" & ControlChars.CrLf

        ' A blank title gives an empty message, which the callers treat as "no question needed".
        If strTitle = "" Then
            msg = ""
            DeleteTitleMsg = msg
            Exit Function
        End If

        msg = msg + "以下の項目タイトルも削除しますか？" & ControlChars.CrLf


        If strTitle <> "" Then
            msg = msg + "　　 『" & strTitle & "』"
        End If
        DeleteTitleMsg = msg
    End Function

    ''' <summary>
    ''' Deletes from the current triplet according to the state of the grid. With no cells selected
    ''' it offers to remove the whole group. Otherwise it removes the clicked item and shifts the
    ''' rows below it up, and a column left empty is offered for ColDelete. It returns True only
    ''' when the current row's item cell had a value.
    ''' </summary>
    Private Function DeleteKeiri() As Boolean
        Dim strWork As String
        Dim intColNo As Integer
        Dim lngRowNo As Integer
        Dim i As Integer
        Dim j As Integer
        Dim inttotal As Integer
        Dim objGroupCMD As ADODB.Command
        Dim strGroupCode As String
        Dim strKind As String
        Dim lngTitleNo As Integer
        Dim lngLastCol As Integer

        DeleteKeiri = False
        Dim strTitle As String = ""
        ' Drawing and input are switched off while cells are rewritten, and the Finally block
        ' turns both back on.
        SetRedraw(EditGrid.Handle, 0)
        Try
            With EditGrid
                .Enabled = False

                ' Checks the current row's cell in the triplet's first column, which holds the
                ' item code.
                If EditGrid.Item(EditGrid.CurrentCell.ColumnIndex - 2, EditGrid.CurrentRow.Index).Value <> "" Then
                    intColNo = EditGrid.CurrentCell.ColumnIndex
                    lngRowNo = EditGrid.CurrentRow.Index
                    strGroupCode = EditGrid.Columns(intColNo - 2).HeaderCell.Value

                    ' When no cells are selected, the action is read as deleting the whole column,
                    ' and a confirmation naming its title is shown.
                    If EditGrid.GetCellCount(DataGridViewElementStates.Selected) = 0 Then
                        Dim sr As StringReader = New StringReader(EditGrid.Columns(EditGrid.CurrentCell.ColumnIndex).HeaderText)
                        Dim strBuf As String, strTT As String = ""
                        Dim strDelTitle As String
                        strTitle = ""
                        strDelTitle = "列全体を削除します。よろしいですか？" & ControlChars.CrLf

                        Dim lngPageNo As Integer = 0
                        ' Reads the first two lines of the column header: the first is the title
                        ' and the second is only used to tell whether the header is fully blank.
                        Do
                            strBuf = sr.ReadLine()
                            If strBuf = Nothing Then Exit Do
                            If lngPageNo = 0 Then
                                strTitle = strBuf.Trim
                            ElseIf lngPageNo = 1 Then
                                strTT = strBuf.Trim()
                                Exit Do
                            End If
                            lngPageNo += 1
                        Loop

                        ' When both lines are blank the message names the title as 『空白』 (blank);
                        ' otherwise it shows the first line.
                        If strTitle = "" And strTT = "" Then
                            strDelTitle = strDelTitle & "項目タイトル" & "『空白』"
                        Else
                            strDelTitle = strDelTitle & "項目タイトル" & ControlChars.CrLf
                            If strTitle <> "" Then
                                strDelTitle = strDelTitle & "　　『 " & strTitle & "』"
                            End If
                        End If

                        Dim retmsg As New StringBuilder
                        ' No is the default button, so pressing Enter does not delete.
                        If MessageBox.Show(Me, strDelTitle, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                            retmsg.AppendLine("DELETE")
                            retmsg.AppendLine("FROM")
                            retmsg.AppendLine("  M_グループ")
                            retmsg.AppendLine("WHERE")
                            ' The row is deleted by Code alone, without a 種別 condition.
                            retmsg.AppendLine("  Code = " + strGroupCode)

                            objGroupCMD = New ADODB.Command
                            objGroupCMD.ActiveConnection = DB
                            objGroupCMD.CommandText = retmsg.ToString()
                            objGroupCMD.Execute()

                            retmsg = New StringBuilder
                            retmsg.AppendLine("SELECT")
                            retmsg.AppendLine("  表示順番")
                            retmsg.AppendLine("FROM")
                            retmsg.AppendLine("  M_グループ")
                            retmsg.AppendLine("WHERE")
                            ' Loads the 表示順番 of every remaining row of this kind, so the groups
                            ' after the deleted one can be moved up.
                            retmsg.AppendLine("  種別 = " & EditCodeType)
                            retmsg.AppendLine("  AND 種別=" + EditCodeType.ToString)

                            Dim rsM_Group As New ADODB.Recordset
                            rsM_Group.Open(retmsg.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                            ' The triplet's position and the position past the last one both count
                            ' from 1. For example, current column 5 in a 12-column grid gives
                            ' lngTitleNo 2 and lngLastCol 5, so orders 3 and 4 become 2 and 3.
                            lngTitleNo = (intColNo - 2) \ 3 + 1
                            lngLastCol = .ColumnCount \ 3 + 1
                            For i = lngTitleNo + 1 To lngLastCol - 1
                                ' Each pass filters on the next order number; a row already
                                ' lowered to i - 1 does not match again.
                                rsM_Group.Filter = "表示順番=" & i
                                If Not rsM_Group.EOF Then
                                    rsM_Group.Fields("表示順番").Value = CInt(rsM_Group.Fields("表示順番").Value) - 1
                                    rsM_Group.Update()
                                End If
                            Next
                            rsM_Group.Close()
                            rsM_Group = Nothing

                            ' The selection is set before EditGridView rebuilds the grid from the
                            ' table.
                            EditGrid.Item(intColNo, 0).Selected = True

                            EditGridView(CStr(EditCodeType))

                        End If
                    Else
                        'クリックされた行の「項目」データをクリア（グリッド描画用）
                        EditGrid.Rows(lngRowNo).Cells(intColNo - 2).Value = ""
                        ' Rebuilds the comma-joined item list of this column, without the item
                        ' just cleared in the clicked row.
                        strKind = ""
                        ' Unlike EditGridEntryWithMGroup, this skips gaps
                        ' instead of stopping at them.
                        For i = 0 To .RowCount - 1
                            If EditGrid.Item(intColNo - 2, i).Value <> "" Then
                                strKind = strKind & EditGrid.Item(intColNo - 2, i).Value
                                strKind = strKind & ","
                            End If
                            ' The list is saved only once every row has been read.
                            If i = .RowCount - 1 Then
                                If strKind <> "" Then
                                    ' Trailing comma dropped, as in EditGridEntryWithMGroup.
                                    strKind = strKind.Substring(0, Len(strKind) - 1)
                                    Dim retmsg As New StringBuilder
                                    retmsg.AppendLine("SELECT")
                                    retmsg.AppendLine("  Code,")
                                    retmsg.AppendLine("  グループデータ")
                                    retmsg.AppendLine("FROM")
                                    retmsg.AppendLine("  M_グループ")
                                    retmsg.AppendLine("WHERE")
                                    retmsg.AppendLine("  Code = " + strGroupCode)
                                    retmsg.AppendLine("  AND 種別 = " & EditCodeType)

                                    Dim rsM_Group As New ADODB.Recordset
                                    rsM_Group.Open(retmsg.ToString, DB, _
                                        ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                                    Try
                                        ' Updates グループデータ for this code and kind only when the row
                                        ' exists.
                                        If Not rsM_Group.EOF Then
                                            rsM_Group.Fields("グループデータ").Value = strKind
                                            rsM_Group.Update()
                                        End If
                                    Finally
                                        rsM_Group.Close()
                                        rsM_Group = Nothing
                                    End Try
                                    ' Moves the rows below the clicked one up by one in all three
                                    ' columns of the triplet and blanks the last row, so the grid
                                    ' matches the saved list without a reload.
                                    For j = lngRowNo To EditGrid.RowCount - 1
                                        If j >= EditGrid.RowCount - 1 Then
                                            EditGrid.Rows(j).Cells(intColNo - 2).Value = ""
                                            EditGrid.Rows(j).Cells(intColNo - 1).Value = ""
                                            EditGrid.Rows(j).Cells(intColNo - 0).Value = ""
                                        Else
                                            EditGrid.Rows(j).Cells(intColNo - 2).Value = EditGrid.Rows(j + 1).Cells(intColNo - 2).Value
                                            EditGrid.Rows(j).Cells(intColNo - 1).Value = EditGrid.Rows(j + 1).Cells(intColNo - 1).Value
                                            EditGrid.Rows(j).Cells(intColNo - 0).Value = EditGrid.Rows(j + 1).Cells(intColNo - 0).Value
                                        End If
                                    Next
                                Else
                                    ' The column now has no items. If its header has a title, the
                                    ' user chooses whether the column goes too.
                                    strTitle = DeleteTitleMsg()
                                    If Trim(strTitle) <> "" Then
                                        ' Yes removes the whole column through ColDelete. No keeps
                                        ' the column and its title but empties its data.
                                        If MessageBox.Show(Me, Trim(strTitle), Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                                            ColDelete(CInt(strGroupCode), intColNo)
                                        Else
                                            Dim retmsg As New StringBuilder
                                            retmsg.AppendLine("SELECT")
                                            retmsg.AppendLine("  グループデータ")
                                            retmsg.AppendLine("FROM")
                                            retmsg.AppendLine("  M_グループ")
                                            retmsg.AppendLine("WHERE")
                                            retmsg.AppendLine("  Code = " + strGroupCode)
                                            retmsg.AppendLine("  AND 種別 = " & EditCodeType)

                                            Dim rsM_Group As New ADODB.Recordset
                                            rsM_Group.Open(retmsg.ToString, DB, _
                                                ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)
                                            Try
                                                If Not rsM_Group.EOF Then
                                                    ' Here an empty list is stored as DBNull, unlike the
                                                    ' "" written by EditGridEntryWithMGroup.
                                                    rsM_Group.Fields("グループデータ").Value = System.DBNull.Value
                                                    rsM_Group.Update()
                                                End If
                                            Finally
                                                rsM_Group.Close()
                                                rsM_Group = Nothing
                                            End Try
                                            For j = 0 To EditGrid.RowCount - 1
                                                EditGrid.Rows(j).Cells(intColNo - 2).Value = ""
                                                EditGrid.Rows(j).Cells(intColNo - 1).Value = ""
                                                EditGrid.Rows(j).Cells(intColNo - 0).Value = ""
                                            Next
                                        End If
                                    Else
                                        ' A column with a blank title is removed without asking.
                                        ColDelete(CInt(strGroupCode), intColNo)
                                    End If
                                End If
                            End If
                        Next
                    End If
                    DeleteKeiri = True
                Else
                    ' The current row's item cell is empty. The column is only checked to see
                    ' whether it holds any items at all.
                    intColNo = .CurrentCell.ColumnIndex
                    lngRowNo = .CurrentRow.Index

                    inttotal = 0
                    For i = 0 To .RowCount - 1
                        ' DBNull cells are read as "", so IsNumeric counts only real item codes.
                        strWork = IIf(Not IsDBNull(EditGrid.Item(intColNo - 2, i).Value), EditGrid.Item(intColNo - 2, i).Value, "")
                        If IsNumeric(strWork) Then
                            inttotal = inttotal + 1
                        End If
                        ' Acts only after the last row, and only when no row holds a numeric item
                        ' code, so a column that still has items is never offered for deletion.
                        If i = .RowCount - 1 And inttotal = 0 Then
                            If IsNumeric(EditGrid.Columns(intColNo - 2).HeaderCell.Value) Then
                                strGroupCode = EditGrid.Columns(intColNo - 2).HeaderCell.Value
                                strTitle = DeleteTitleMsg()

                                If Trim(strTitle) <> "" Then
                                    If MessageBox.Show(Me, Trim(strTitle), Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.Yes Then
                                        ColDelete(CInt(strGroupCode), intColNo)
                                    End If
                                Else
                                    ColDelete(CInt(strGroupCode), intColNo)
                                End If
                            End If
                        End If
                    Next
                End If
                .Enabled = True

            End With
            With EditGrid
                ' The current column is read again because the branches above can change the grid
                ' and the selection.
                intColNo = .CurrentCell.ColumnIndex
                If IsNumeric(EditGrid.Columns(intColNo - 2).HeaderCell.Value) Then
                    strGroupCode = IIf(Not IsDBNull(EditGrid.Columns(intColNo - 2).HeaderCell.Value), EditGrid.Columns(intColNo - 2).HeaderCell.Value, 0)
                    ' A numeric header means a saved group, so its title is loaded into the title
                    ' fields; otherwise the fields and the breakdown check box are cleared.
                    SetColTitle(intColNo)
                Else
                    txtColTitle1.Text = ""
                    txtColTitle2.Text = ""
                    CheckBreakedown.CheckState = System.Windows.Forms.CheckState.Unchecked
                End If
            End With
        Finally
            ' Runs even after an exception, so the grid is never left disabled or without redraw.
            EditGrid.Enabled = True
            SetRedraw(EditGrid.Handle, True)
            EditGrid.Refresh()
        End Try
    End Function

End Class
