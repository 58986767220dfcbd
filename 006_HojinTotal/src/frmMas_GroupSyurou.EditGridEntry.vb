' Saves the three-column groups of EditGrid to the M_グループ就労 table and moves them left or right,
' always limited to rows whose 種別 equals EditCodeType. In each group, the header of the first
' column holds the record's Code. The third column holds the title, in its header and in row 0.
' EditGridEntryWithMGroup writes each group's row values as グループデータ and calls EditGridEntry when
' it has added records, so display order (表示順番) is renumbered afterwards. MoveCol changes the
' display order of a group and its neighbour, then reloads the grid through EditGridView.
' DeleteTitleMsg builds the confirmation text for the selected column's title.
Option Strict Off
Option Explicit On

Imports System.Text

Partial Class frmMas_GroupSyurou
    Inherits System.Windows.Forms.Form

    '----------------------------------------------------------------------------------------------------
    'モジュール名   :EditGridEntry
    '----------------------------------------------------------------------------------------------------
    '入力の登録処理
    '----------------------------------------------------------------------------------------------------
    Private Sub EditGridEntry()
        Dim sb As New StringBuilder
        Dim dim_NewIndex() As Integer
        Dim A_Index As Integer
        Dim Flag As Boolean
        Dim Counter As Integer
        Dim objRecord As ADODB.Recordset

        sb.AppendLine("SELECT")
        sb.AppendLine("  Code,")
        sb.AppendLine("  グループデータ,")
        sb.AppendLine("  種別,")
        sb.AppendLine("  表示順番")
        sb.AppendLine("FROM")
        sb.AppendLine("  M_グループ就労")
        sb.AppendLine("WHERE")
        sb.AppendLine("  種別 = " & EditCodeType)

        objRecord = New ADODB.Recordset
        ' A dynamic cursor with pessimistic locking lets Update, AddNew and Delete below write
        ' straight through this recordset, and Filter then narrows it to one Code at a time.
        objRecord.Open(sb.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

        Try
            ' Redraw stays off while header texts may change, and the Finally block turns it back
            ' on and repaints even if saving throws.
            ModuleMessages.SetRedraw(EditGrid.Handle, 0)
            With EditGrid
                ' If no row exists yet for this type, nothing is renumbered or deleted.
                If objRecord.EOF = False Then
                    Flag = False
                    ' Walks the groups from the rightmost one to column 0 in steps of three, so
                    ' column is the first column of a group.
                    For column As Integer = .ColumnCount - 3 To 0 Step -3
                        '有効な入力があったらフラグをONにする
                        If Trim(EditGrid.Item(column + 2, 0).Value) <> "" Or Trim(EditGrid.Item(column + 2, 0).Value) <> "" _
                            And Trim(EditGrid.Columns(column + 2).HeaderCell.Value) <> "" Or Trim(EditGrid.Columns(column + 2).HeaderCell.Value) <> "" Then
                            ' Once the rightmost group with a title is found, Flag stays on, so
                            ' every group to its left is saved even if it is blank.
                            Flag = True
                            ' Example: with 9 columns the groups start at 6, 3 and 0. If the group
                            ' at 3 is the rightmost one with a title, Counter = 3/3+1 = 2, and the
                            ' group at 0 then gets 1.
                            Counter = column / 3 + 1
                            A_Index = 0
                        End If
                        '有効入力が見つかった時にデータを登録
                        If Flag = True Then
                            ' A group without a numeric Code gets a new ID written into its
                            ' header, so the Code filter below has a value to match.
                            If IsNumeric(EditGrid.Columns(column).HeaderCell.Value) = False Then
                                .Columns(column).HeaderText = MGroupMAXID()
                            End If
                            ReDim dim_NewIndex(A_Index)
                            dim_NewIndex(A_Index) = EditGrid.Columns(column).HeaderCell.Value
                            ' Only the record with this group's Code stays visible, so EOF tells
                            ' whether it is already stored.
                            objRecord.Filter = "Code =" & EditGrid.Columns(column).HeaderCell.Value.ToString
                            If objRecord.EOF = False Then
                                objRecord.Fields("表示順番").Value = Counter
                                objRecord.Fields("種別").Value = EditCodeType
                                objRecord.Update()
                            Else
                                objRecord.AddNew()
                                ' A new record takes a fresh value from MGroupMAXID() as its Code.
                                objRecord.Fields("Code").Value = MGroupMAXID()
                                objRecord.Fields("表示順番").Value = Counter
                                objRecord.Fields("種別").Value = EditCodeType
                                objRecord.Update()
                            End If
                            ' The next group to the left gets the next lower display order.
                            Counter = Counter - 1

                            A_Index = A_Index + 1
                        Else
                            '項目の消去のときデータを消去
                            If IsNumeric(EditGrid.Columns(column).HeaderCell.Value) = True Then
                                objRecord.Filter = "Code =" & EditGrid.Columns(column).HeaderCell.Value.ToString
                                If objRecord.EOF = False Then
                                    objRecord.Delete()
                                End If
                            End If
                        End If
                    Next
                End If
            End With
        Finally
            ' Closing here releases the pessimistic locks even when an update fails.
            objRecord.Close()
            objRecord = Nothing
            ModuleMessages.SetRedraw(EditGrid.Handle, -1)
            EditGrid.Refresh()
        End Try
        EditGrid.Focus()

    End Sub

    '----------------------------------------------------------------------------------------------------
    'モジュール名   :EditGridEntryWithMGroup
    '----------------------------------------------------------------------------------------------------
    'なぜか、項目が保存されてないことがあるのに対応
    '----------------------------------------------------------------------------------------------------
    Private Sub EditGridEntryWithMGroup()
        Dim TmpText As String
        Dim Flag As Boolean

        Dim sb As New StringBuilder

        sb.AppendLine("SELECT")
        sb.AppendLine("  Code,")
        sb.AppendLine("  グループデータ,")
        sb.AppendLine("  種別")
        sb.AppendLine("FROM")
        sb.AppendLine("  M_グループ就労")
        sb.AppendLine("WHERE")
        sb.AppendLine("  種別 = " & EditCodeType)

        Dim objRecord As New ADODB.Recordset
        objRecord.Open(sb.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

        Try
            Flag = False
            With EditGrid
                ' Visits only the groups from column 0 up to the one holding the current cell. For
                ' example, a current column of 5 visits groups at 0 and 3.
                For intColumn As Integer = 0 To .CurrentCell.ColumnIndex - 2 Step 3
                    ' Groups with no numeric Code in their header are not written here.
                    If IsNumeric(EditGrid.Columns(intColumn).HeaderCell.Value) = True Then
                        TmpText = ""
                        ' Row 0 is skipped, and reading stops at the first empty cell, so values
                        ' below a gap are not saved.
                        For intRow As Integer = 1 To .RowCount - 1
                            If EditGrid.Item(intColumn, intRow).Value <> "" Then
                                TmpText &= EditGrid.Item(intColumn, intRow).Value.ToString
                                TmpText &= ","
                            Else
                                Exit For
                            End If
                        Next
                        If TmpText <> "" Then
                            ' Drops the trailing comma. For example, rows "A" and "B" give "A,B,"
                            ' and then "A,B".
                            TmpText = TmpText.Substring(0, Len(TmpText) - 1)
                        End If
                        objRecord.Filter = "Code = " & EditGrid.Columns(intColumn).HeaderCell.Value.ToString
                        ' No record has this Code, so a new one is added with a fresh ID, and Flag
                        ' notes that display order must be rebuilt.
                        If objRecord.EOF = True Then
                            objRecord.AddNew()
                            objRecord.Fields("Code").Value = MGroupMAXID()
                            objRecord.Fields("種別").Value = EditCodeType
                            Flag = True
                        End If
                        If TmpText <> "" Then
                            objRecord.Fields("グループデータ").Value = TmpText
                        Else
                            objRecord.Fields("グループデータ").Value = ""
                        End If
                        ' The update writes グループデータ for both existing and newly added records, an
                        ' empty string when the group has no values.
                        objRecord.Update()
                    End If
                Next
            End With
            If Flag = True Then
                ' EditGridEntry renumbers 表示順番 for all groups so the newly added records get an
                ' order. It opens its own recordset while this one is still open.
                EditGridEntry()
            End If

        Finally
            objRecord.Close()
            objRecord = Nothing
        End Try
    End Sub

    '----------------------------------------------------------------------------------------------------
    'モジュール名   :MoveCol
    '----------------------------------------------------------------------------------------------------
    '表の列の移動
    ' INPUT         ：index              －ボタンの種別
    '----------------------------------------------------------------------------------------------------
    Private Function MoveCol(ByRef Index As enumMoveButton) As Boolean

        Dim Flag As Boolean
        Dim Du As Integer
        Dim objRecord As ADODB.Recordset
        Dim objRecord2 As ADODB.Recordset
        Dim Counter As Integer
        Dim TmpID As Integer

        Flag = False

        ' Du is set from the button but is not read anywhere below.
        If Index = enumMoveButton.Left Then
            Du = -1
        Else
            Du = 1
        End If

        Dim CurCol As Integer

        '項目を含んでいれば
        If (EditGrid.CurrentCell.ColumnIndex + 1) Mod 3 = 0 And EditGrid.CurrentCell.ColumnIndex <> 0 Then

            CurCol = EditGrid.CurrentCell.ColumnIndex

            ' Moving the first group to the left does nothing and gives no message.
            If Not (Index = enumMoveButton.Left And CurCol < 3) Then
                ' The first column's header of this group is empty, so the group has no stored
                ' record yet.
                If EditGrid.Columns(CurCol - 2).HeaderCell.Value = "" Then
                    '左移動で、後ろにデータがない時にはother1番目に移動したい。
                    If Index = enumMoveButton.Right Then
                        ' Moving right only moves the selection to the next group's third column,
                        ' or to the last column when no group follows.
                        If CurCol + 3 < EditGrid.ColumnCount Then
                            EditGrid.Item(CurCol + 3, 0).Selected = True
                        Else
                            EditGrid.Item(EditGrid.ColumnCount - 1, 0).Selected = True
                        End If
                        Exit Function
                    Else
                        ' If the group to the left has no Code either, only the selection moves.
                        If EditGrid.Columns(CurCol - 5).HeaderCell.Value = "" Then
                            If CurCol - 3 > 2 Then
                                EditGrid.Item(CurCol - 3, 0).Selected = True
                            Else
                                EditGrid.Item(2, 0).Selected = True
                            End If
                            Exit Function
                        Else
                            Try
                                ' A new record is inserted with a fresh Code, 用紙サイズ 0 and the
                                ' value returned by MGroupMAXPage() as its display order. A zero
                                ' or negative return skips the insert, and any failure is only
                                ' shown in a message box.
                                Counter = MGroupMAXPage()
                                If Counter > 0 Then
                                    Dim sbInsertData As New StringBuilder

                                    sbInsertData.AppendLine("INSERT INTO M_グループ就労 (")
                                    sbInsertData.AppendLine("  Code,")
                                    sbInsertData.AppendLine("  用紙サイズ,")
                                    sbInsertData.AppendLine("  種別,")
                                    sbInsertData.AppendLine("  表示順番")
                                    sbInsertData.AppendLine(") VALUES (")
                                    sbInsertData.AppendLine(MGroupMAXID() & ",")
                                    sbInsertData.AppendLine(0 & ",")
                                    sbInsertData.AppendLine(EditCodeType & ",")
                                    sbInsertData.AppendLine(Counter & ")")

                                    DB.Execute(sbInsertData.ToString)
                                End If
                            Catch ex As Exception
                                MessageBox.Show(Me, ex.Message)
                            End Try

                            ' The left neighbour's record then has its display order raised by
                            ' one.
                            TmpID = EditGrid.Columns(CurCol - 5).HeaderCell.Value
                            Dim sb As New StringBuilder

                            sb.AppendLine("SELECT")
                            sb.AppendLine("  *")
                            sb.AppendLine("FROM")
                            sb.AppendLine("  M_グループ就労")
                            sb.AppendLine("WHERE")
                            sb.AppendLine("  Code = " & TmpID.ToString)
                            sb.AppendLine("  AND 種別 = " & EditCodeType.ToString)

                            objRecord = New ADODB.Recordset
                            objRecord.Open(sb.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                            Try
                                If objRecord.EOF = False Then
                                    objRecord.Fields("表示順番").Value = objRecord.Fields("表示順番").Value + 1
                                    objRecord.Update()
                                End If
                            Finally
                                objRecord.Close()
                                objRecord = Nothing
                            End Try
                        End If
                    End If
                Else
                    '両方にデータがあるとき
                    TmpID = EditGrid.Columns(CurCol - 2).HeaderCell.Value
                    ' The current group has a stored Code, so its record trades display order with
                    ' the neighbour chosen below.
                    Dim sb As New StringBuilder

                    sb.AppendLine("SELECT")
                    sb.AppendLine(" *")
                    sb.AppendLine("FROM")
                    sb.AppendLine("  M_グループ就労")
                    sb.AppendLine("WHERE")
                    sb.AppendLine("  Code = " & TmpID.ToString)
                    sb.AppendLine("  AND 種別 = " & EditCodeType.ToString)

                    objRecord = New ADODB.Recordset
                    objRecord.Open(sb.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                    Try
                        If objRecord.EOF = False Then
                            If Index = enumMoveButton.Left Then
                                objRecord.Fields("表示順番").Value = objRecord.Fields("表示順番").Value - 1
                                TmpID = EditGrid.Columns(CurCol - 5).HeaderCell.Value
                            Else
                                ' Column CurCol+1 is the first column of the next group. If that
                                ' group is missing or has no numeric Code, a fresh ID becomes the
                                ' partner Code.
                                If CurCol + 1 >= EditGrid.ColumnCount OrElse IsNumeric(EditGrid.Columns(CurCol + 1).HeaderCell.Value) = False Then
                                    TmpID = MGroupMAXID()
                                Else
                                    TmpID = EditGrid.Columns(CurCol + 1).HeaderCell.Value
                                End If
                                ' The original order is kept in Counter so that a partner record
                                ' created below can take the slot being left.
                                Counter = objRecord.Fields("表示順番").Value
                                objRecord.Fields("表示順番").Value = objRecord.Fields("表示順番").Value + 1
                            End If
                            objRecord.Update()
                        End If

                        Dim sbRecordSelect As New StringBuilder

                        sbRecordSelect.AppendLine("SELECT")
                        sbRecordSelect.AppendLine(" *")
                        sbRecordSelect.AppendLine("FROM")
                        sbRecordSelect.AppendLine("  M_グループ就労")
                        sbRecordSelect.AppendLine("WHERE")
                        sbRecordSelect.AppendLine("  Code = " & TmpID.ToString)
                        sbRecordSelect.AppendLine("  AND 種別 = " & EditCodeType.ToString)

                        objRecord2 = New ADODB.Recordset
                        objRecord2.Open(sbRecordSelect.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

                        Try
                            If objRecord2.EOF = False Then
                                If Index = enumMoveButton.Left Then
                                    ' Example: moving right, the current record goes from 3 to 4
                                    ' and its right neighbour from 4 to 3, so the two swap places.
                                    objRecord2.Fields("表示順番").Value = objRecord2.Fields("表示順番").Value + 1
                                Else
                                    objRecord2.Fields("表示順番").Value = objRecord2.Fields("表示順番").Value - 1
                                End If
                            Else
                                ' No record with the partner Code exists, so one is created with
                                ' that Code and the saved order.
                                objRecord2.AddNew()
                                objRecord2.Fields("Code").Value = TmpID
                                objRecord2.Fields("表示順番").Value = Counter
                                objRecord2.Fields("種別").Value = EditCodeType
                            End If
                            objRecord2.Update()
                        Finally
                            objRecord2.Close()
                            objRecord2 = Nothing
                        End Try
                    Finally
                        objRecord.Close()
                        objRecord = Nothing
                    End Try
                End If
                ' The selection follows the moved group to its new position, and then EditGridView
                ' rebuilds the grid from the table.
                If Index = enumMoveButton.Left Then
                    EditGrid.Item(CurCol - 3, 0).Selected = True
                ElseIf CurCol + 3 < EditGrid.ColumnCount Then
                    EditGrid.Item(CurCol + 3, 0).Selected = True
                Else
                    EditGrid.Item(EditGrid.ColumnCount - 1, 0).Selected = True
                End If
                EditGridView(CStr(EditCodeType))

            End If
        Else
            ' Shown when the current cell is not the third column of a group.
            MsgBox("項目を選択して下さい。", CType(MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, MsgBoxStyle), Me.Text)
        End If

    End Function

    '----------------------------------------------------------------------------------------------------
    'モジュール名   :DeleteTitleMsg
    '----------------------------------------------------------------------------------------------------
    ' INPUT         ：なし
    '----------------------------------------------------------------------------------------------------
    Private Function DeleteTitleMsg() As String
        Dim intIndex As Integer
        Dim strMsg As String = ""
        ' The header text can span several lines, and only the first line is used as the title.
        Dim stReader As New System.IO.StringReader(EditGrid.Columns(EditGrid.CurrentCell.ColumnIndex).HeaderText)
        Dim stAns As String = ""
        Dim stHead As String


        intIndex = 0

        Do
            stHead = stReader.ReadLine()
            ' In VB, comparing a String with = Nothing is also True for an empty string, so an
            ' empty line ends the loop just as the end of the text does.
            If stHead = Nothing Then
                Exit Do
            Else
                If intIndex = 0 Then
                    stAns = stHead.Trim()
                End If
            End If
            intIndex = intIndex + 1
        Loop

        strMsg = "施設データは削除されます。" & vbCrLf

        ' With no title on the first line, an empty string is returned instead of a message.
        If stAns = "" Then
            strMsg = ""
            Return strMsg
        End If

        ' The message says the facility data will be deleted and asks whether the title shown in
        ' brackets should be deleted as well.
        strMsg = strMsg & "以下の項目タイトルも削除しますか？" & vbCrLf
        If stAns <> "" Then
            strMsg = strMsg & "　　 『" & stAns & "』"
        End If
        Return strMsg

    End Function


End Class
