' Loads one group type's M_グループ records into EditGrid and keeps its title and name inputs in step
' with the database. EditGridView gives each non-header record a triple of grid columns: two
' hidden and one visible. It splits the record's グループデータ text into six-digit codes, one per row,
' and names each code from M_施設情報; PaperImage then shades the visible columns in page-sized
' blocks. The header record has 表示順番 = 0 and Code equal to the negated 種別. cmbGroupName_Leave
' creates or renames it and cmbPrinttitle_Leave stores its print title, which is why EditGridView
' skips it. The title boxes move focus on Enter, keep the grid single-select, and their Validating
' handlers add a triple when the grid is too narrow.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.Text
Imports ADODB
Partial Friend Class frmMas_Group2
	Inherits System.Windows.Forms.Form
	
	'常時入力モードのステータス制御


    'データグリットに指定コードのレコードをセットする。
    Private Function EditGridView(ByRef Code As String) As Boolean
        Dim ColTitle1 As Boolean
        Dim OutCode As String

        Dim Row_i As Integer '行
        Dim Col_i As Integer '項目列  横
        Dim SortKey As Integer
        Dim linageCount As Integer
        Dim FontWidth As Integer


        Dim Wk_Char, Wk_Filter As String


        ' Returns True only once the record loop finishes; it stays False when the 種別 has no
        ' records or an exception is caught by the inner Catch. Errors before the Try that starts
        ' the layout work, such as opening a recordset, are not caught here and reach the caller
        ' after redraw is restored.
        Call ModuleMessages.SetRedraw(EditGrid.Handle, False)
        Try

            EditGridView = False
            EditGrid.Enabled = False
            EditGrid.MultiSelect = False

            Dim Col_i2 As Integer
            ' Kept so the same column can be reselected after the rebuild; CurrentCell must not be
            ' Nothing here or reading ColumnIndex throws.
            Col_i2 = EditGrid.CurrentCell.ColumnIndex

            Dim sql = New System.Text.StringBuilder
            sql.AppendLine("SELECT")
            sql.AppendLine("  Code,")
            sql.AppendLine("  グループ名,")
            sql.AppendLine("  グループデータ,")
            sql.AppendLine("  種別,")
            sql.AppendLine("  表示順番,")
            sql.AppendLine("  グループ名_2,")
            sql.AppendLine("  用紙サイズ")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_グループ")
            sql.AppendLine("WHERE")
            ' Val turns the code text into a number, so non-numeric text gives 0 and the query
            ' then matches 種別 = 0.
            sql.AppendLine("  種別 = " & Val(Code))
            sql.AppendLine("ORDER BY")
            sql.AppendLine("  表示順番")

            Dim RS As Recordset = New Recordset

            ' Opened updatable because records with a non-numeric 表示順番 are repaired in place
            ' during the loop.
            RS.Open(sql.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

            ' The count sizes the columns; it includes the header record that the loop later
            ' skips.
            sql = New System.Text.StringBuilder
            sql.AppendLine("SELECT")
            sql.AppendLine("  COUNT(*) AS RecordCount")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_グループ")
            sql.AppendLine("WHERE")
            sql.AppendLine("  種別 = " & Val(Code))
            Dim RCD As Recordset = New Recordset
            RCD.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

            ' All facility rows are read once, and each entry is looked up by setting Filter
            ' instead of running a new query.
            sql = New System.Text.StringBuilder
            sql.AppendLine("SELECT")
            sql.AppendLine("  *")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_施設情報")
            Dim RS2 As Recordset = New Recordset
            RS2.Open(sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

            Try
                EditGrid.SuspendLayout()
                Try

                    If RS.EOF = False Then
                        Try
                            Row_i = 0
                            Col_i = 0

                            With EditGrid
                                '行クリア
                                .RowCount = 0
                                ' Dropping to zero rows first discards every old cell value and
                                ' style before the fixed number of empty rows is created.
                                .RowCount = GRID_MAX_LINES

                                '列クリア
                                .ColumnCount = 2
                                ' Shrinking to two columns removes the old triples, and blanking
                                ' these two headers stops old titles from surviving when the grid
                                ' grows again.
                                .Columns(0).HeaderText = ""
                                .Columns(1).HeaderText = ""
                                ' Three columns per record: 5 records give 15, which is raised to
                                ' the 21 minimum (seven triples). Because the header record is
                                ' counted but not shown, one triple can stay empty.
                                .ColumnCount = 3 * CInt(RCD.Fields("RecordCount").Value)
                                If .ColumnCount < 21 Then .ColumnCount = 21

                                ' Widths and visibility are set before filling; EditGridWidth
                                ' walks ColumnCount / 3 triples.
                                Call EditGridWidth(100)
                                ' This second SuspendLayout pairs with the ResumeLayout at the end
                                ' of the loop, and the first pairs with the one after the With
                                ' block or the one in the empty-result branch.
                                EditGrid.SuspendLayout()
                                Try
                                    Do Until RS.EOF
                                        ' IsNumeric is False for Null as well, so a missing order
                                        ' also gets MGroupMAXPage() + 1 and is saved, giving the
                                        ' record a column from now on.
                                        If IsNumeric(RS.Fields("表示順番").Value) = False Then
                                            RS.Fields("表示順番").Value = MGroupMAXPage() + 1

                                            Call RS.Update()
                                        End If
                                        SortKey = IIf(IsDBNull(RS.Fields("表示順番").Value) = False, RS.Fields("表示順番").Value, 0)

                                        ' SortKey 0 marks the header record, which gets no column;
                                        ' Col_i advances only for shown records, so the triples
                                        ' stay contiguous.
                                        If SortKey <> 0 Then

                                            ColTitle1 = False
                                            Row_i = 0

                                            ' The first hidden header holds the raw Code, and the
                                            ' second holds the text "True" or "False" for a
                                            ' negative 用紙サイズ.
                                            .Columns(Col_i * 3 + COL_FIELD0).HeaderText = RS.Fields("Code").Value

                                            .Columns(Col_i * 3 + COL_FIELD2).HeaderText = RS.Fields("グループ名").Value & "  " & RS.Fields("グループ名_2").Value

                                            ' ColTitle1 is reset to False for each record above,
                                            ' so one record's flag never carries into the next.
                                            If RS.Fields("用紙サイズ").Value < 0 Then ColTitle1 = True
                                            .Columns(Col_i * 3 + COL_FIELD1).HeaderText = ColTitle1

                                            ' A Null list becomes "", the entry loop is skipped,
                                            ' and the column gets its headers but no rows.
                                            OutCode = IIf(IsDBNull(RS.Fields("グループデータ").Value) = False, RS.Fields("グループデータ").Value, "")

                                            ' Each entry is six digits (three for the facility
                                            ' Code, three for 経理区分Code) plus one separator, and
                                            ' Mid(OutCode, 8) drops those seven characters. For
                                            ' example, "001002,003004" yields "001002", then
                                            ' "003004", then "". A final piece shorter than six
                                            ' characters makes Substring throw, which the Catch
                                            ' below reports.
                                            Do Until OutCode = ""
                                                '経理コード検索文字列
                                                RS2.Filter = "Code = " & OutCode.Substring(0, 3) & " AND 経理区分Code = " & OutCode.Substring(3, 3)

                                                If OutCode.Substring(0, 6) = "000000" Then
                                                    '集計の合計の場合
                                                    .Rows(Row_i).Cells(Col_i * 3 + COL_FIELD0).Value = "000000"
                                                    .Rows(Row_i).Cells(Col_i * 3 + COL_FIELD2).Value = "集計の合計"
                                                Else
                                                    If RS2.EOF = False Then
                                                        '画面表示を部門コード-部門名称とする
                                                        .Rows(Row_i).Cells(Col_i * 3 + COL_FIELD0).Value = OutCode.Substring(0, 6)
                                                        .Rows(Row_i).Cells(Col_i * 3 + COL_FIELD2).Value = RS2.Fields("短縮名").Value & " " & RS2.Fields("区分短縮名").Value
                                                    Else
                                                        '画面表示を部門コード-部門名称とする
                                                        .Rows(Row_i).Cells(Col_i * 3 + COL_FIELD0).Value = OutCode.Substring(0, 6)
                                                        ' The fallback label uses the last two digits of
                                                        ' each part: "001002" gives "01-02 ﾃﾞｰﾀなし". Because
                                                        ' it starts with a digit, PaperImage shades it pink.
                                                        .Rows(Row_i).Cells(Col_i * 3 + COL_FIELD2).Value = OutCode.Substring(1, 2) & "-" & OutCode.Substring(4, 2) & " " & "ﾃﾞｰﾀなし"
                                                    End If
                                                End If


                                                OutCode = Mid(OutCode, 8)
                                                ' One row per entry, counted from row 0 again for
                                                ' each column.
                                                Row_i += 1
                                            Loop
                                            Col_i += 1
                                        End If

                                        RS.MoveNext()
                                    Loop

                                    EditGridView = True
                                Finally
                                    EditGrid.ResumeLayout()
                                End Try
                            End With
                        Finally
                            EditGrid.ResumeLayout()
                        End Try
                    Else
                        EditGrid.ResumeLayout()
                    End If
                Finally
                    ' Runs whether or not RS had records, so the remembered column is reselected
                    ' while the grid still has it, and all three recordsets are closed even after
                    ' an error.
                    If Col_i2 < EditGrid.ColumnCount Then
                        EditGrid(Col_i2, 0).Selected = True
                    End If
                    EditGrid.Enabled = True

                    RCD.Close()
                    RCD = Nothing
                    RS2.Close()
                    RS2 = Nothing
                    RS.Close()
                    RS = Nothing
                End Try

                ' PaperImage turns 0 into blocks of 6 triples and 2 into blocks of 15. If neither
                ' option is checked, the rebuilt rows stay unshaded.
                If optPaperSize_A4V.Checked = True Then Call PaperImage(0)
                If optPaperSize_A3.Checked = True Then Call PaperImage(2)

                '列マージ後行に指定幅設定でセレクトボックスのボタン表示のバグ解消
                For Each column As DataGridViewColumn In EditGrid.Columns
                    column.SortMode = DataGridViewColumnSortMode.NotSortable
                Next

                ' Leaves with the result set after the loop and skips the Catch; the outer Finally
                ' still restores redraw.
                Exit Function

            Catch ex As Exception
                ' An error in the shading or sort-mode steps is shown here, but the result stays
                ' True because it was already set after the loop.
                EditGrid.Enabled = True
                MessageBox.Show(Me, ex.Message)
            End Try
        Finally
            ' Runs on every exit path, including errors that escape, so the grid never stays
            ' frozen.
            Call ModuleMessages.SetRedraw(EditGrid.Handle, True)
            EditGrid.Refresh()
        End Try

    End Function

    ''' <summary>
    ''' Fills one entry's code and names into row Row_i of triple Col_i, as EditGridView's inner
    ''' loop does, but leaves both cells unchanged when no facility row matches. The Filter set on
    ''' RS stays in place after return. The result is always True.
    ''' </summary>
    Private Function KeiriGridSet(ByRef RS As Recordset, ByRef Row_i As Integer, ByRef Col_i As Integer, ByRef Code As String, ByRef GroupCode As String) As Boolean
        KeiriGridSet = True

        RS.Filter = "Code = " & Code.Substring(0, 3) & " AND 経理区分Code = " & Code.Substring(3, 3)

        If Code.Substring(0, 6) = "000000" Then
            '集計の合計の場合
            EditGrid.Rows(Row_i).Cells(Col_i * 3 + COL_FIELD0).Value = "000000"
            EditGrid.Rows(Row_i).Cells(Col_i * 3 + COL_FIELD2).Value = "集計の合計"
        Else
            If RS.EOF = False Then
                '画面表示を部門コード-部門名称とする
                EditGrid.Rows(Row_i).Cells(Col_i * 3 + COL_FIELD0).Value = Code.Substring(0, 6)
                EditGrid.Rows(Row_i).Cells(Col_i * 3 + COL_FIELD2).Value = RS.Fields("短縮名").Value & " " & RS.Fields("区分短縮名").Value
            End If
        End If
    End Function

    ''' <summary>
    ''' Empties a group's entry list without removing its row: グループデータ becomes Null, which
    ''' EditGridView shows as a column with no rows. The match uses Code and the form's
    ''' EditCodeType; if no record matches, nothing is written.
    ''' </summary>
    Private Sub DeleteGroupData(ByRef Code As String)
        Dim strSQL As StringBuilder
        '部門データ削除処理
        strSQL = New StringBuilder
        strSQL.AppendLine("SELECT")
        strSQL.AppendLine("  Code,")
        strSQL.AppendLine("  グループデータ")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine("  M_グループ")
        strSQL.AppendLine("WHERE")
        strSQL.AppendLine("  Code = " & Val(Code))
        strSQL.AppendLine("  AND 種別 = " & EditCodeType.ToString)


        Dim upRecordset As Recordset = New Recordset
        upRecordset.Open(strSQL.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        Try
            If upRecordset.EOF = False Then
                upRecordset.Fields("グループデータ").Value = DBNull.Value
                upRecordset.Update()
            End If

        Finally
            upRecordset.Close()
            upRecordset = Nothing

        End Try

    End Sub

    '指定列幅にグリッドの列幅を変更する
    Private Sub EditGridWidth(Optional ByRef ColWidth As Integer = 100)
        ' For each triple, the first two columns are narrowed and hidden and the third is shown at
        ' ColWidth. ColumnCount / 3 is floating division and the loop bound is rounded to Integer,
        ' so 21 columns give triples 0 to 6.
        Dim Col_i As Integer

        With EditGrid
            For Col_i = 0 To .ColumnCount / 3 - 1
                ' The least width (MinimumWidth 5): .NET raises a smaller Width to it, Mono throws.
                EditGrid.Columns(Col_i * 3 + COL_FIELD0).Width = 5
                EditGrid.Columns(Col_i * 3 + COL_FIELD0).Visible = False

                EditGrid.Columns(Col_i * 3 + COL_FIELD1).Width = 5
                EditGrid.Columns(Col_i * 3 + COL_FIELD1).Visible = False

                EditGrid.Columns(Col_i * 3 + COL_FIELD2).Width = ColWidth
                EditGrid.Columns(Col_i * 3 + COL_FIELD2).Visible = True

            Next Col_i
        End With

    End Sub

    '部門の最後の種別を取得する
    Private Function getMAXType() As Integer
        ' Returns the next free 種別: the largest existing one plus 1, or 1 when MAX gives Null
        ' because M_グループ is empty. With 種別 values 1, 2 and 4 the result is 5.
        Dim strSQL = New StringBuilder
        strSQL.AppendLine("SELECT")
        strSQL.AppendLine("  MAX(種別) AS 種別の最大")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine("  M_グループ")

        Dim refCodeMaxType As Recordset = New Recordset
        refCodeMaxType.Open(strSQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Try

            getMAXType = If(IsDBNull(refCodeMaxType.Fields("種別の最大").Value), 0, refCodeMaxType.Fields("種別の最大").Value) + 1
        Finally
            refCodeMaxType.Close()
            refCodeMaxType = Nothing

        End Try

    End Function

    Private Sub cmbGroupName_KeyPress(ByVal Sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbGroupName.KeyPress
        Dim Box As System.Windows.Forms.ComboBox = CType(Sender, System.Windows.Forms.ComboBox)
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        EditGrid.MultiSelect = False

        ' Outside ModeStateOthers, Enter selects cell (2, 0) of EditGrid, moves focus to the next
        ' control in tab order and marks the key handled. In ModeStateOthers, Enter passes
        ' through. Other keys are checked by ModuleKeys.InputMaxLength, and a result of 0
        ' suppresses the key.
        If KeyAscii = System.Windows.Forms.Keys.Return Then
            If Mode_State <> ModeStateConstant.ModeStateOthers Then
                'ReadOnlyじゃないとき
                EditGrid.Item(2, 0).Selected = True
                Call SelectNextControl(Me.ActiveControl, True, True, True, True)
                e.Handled = True
            End If
        Else
            KeyAscii = ModuleKeys.InputMaxLength(Box.Text, Box.MaxLength, KeyAscii)
        End If
        ' The possibly changed code is written back so the box receives it.
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub cmbPrintTitle_KeyPress(ByVal Sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbPrintTitle.KeyPress
        Dim Box As System.Windows.Forms.ComboBox = CType(Sender, System.Windows.Forms.ComboBox)
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        ' Same Enter and length handling as cmbGroupName_KeyPress, tested against the literal 13,
        ' but EditGrid.MultiSelect is left as it is.
        If KeyAscii = 13 Then
            If Mode_State <> ModeStateConstant.ModeStateOthers Then
                'ReadOnlyじゃないとき
                EditGrid.Item(2, 0).Selected = True
                Call SelectNextControl(Me.ActiveControl, True, True, True, True)
                e.Handled = True
            End If
        Else
            KeyAscii = ModuleKeys.InputMaxLength(Box.Text, Box.MaxLength, KeyAscii)
        End If
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub cmbGroupName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbGroupName.Leave
        Dim BackButtonChk As Boolean
        Dim strSQL As System.Text.StringBuilder
        Dim OutCode As Integer
        Dim upRecordset As Recordset

        Dim Category As Integer
        Dim ChangeFlag As Boolean
        Dim AddflagName As Boolean
        Dim READOUTTITLE1 As String
        Dim Dummy As Integer
        Dim Wk_Count As Integer
        Dim EndFlg As Boolean

        ' Moving to the close button skips the name check and the save, so the form can close with
        ' an empty name.
        If Me.ActiveControl Is btnClose Then
            Exit Sub
        End If

        EditGrid.MultiSelect = False

        AddflagName = False
        ChangeFlag = False
        ' EditCodeType 0 means no 種別 is being edited, so there is no header record to write.
        If EditCodeType = 0 Then Exit Sub

        ' An empty name is refused: a message is shown and focus goes back to the box.
        If Trim(cmbGroupName.Text) = "" Then
            Dummy = MsgBox("集計名は必ず設定して下さい。", MsgBoxStyle.Critical, Me.Text)
            cmbGroupName.Focus()
            Exit Sub
        End If

        strSQL = New System.Text.StringBuilder
        strSQL.AppendLine("SELECT")
        strSQL.AppendLine("  Code,")
        strSQL.AppendLine("  グループ名,")
        strSQL.AppendLine("  種別,")
        strSQL.AppendLine("  表示順番")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine("  M_グループ")
        strSQL.AppendLine("  WHERE")
        ' The header key for EditCodeType 3 is Code = -3, 種別 = 3, 表示順番 = 0. The zero order keeps
        ' it out of EditGridView's columns.
        strSQL.AppendLine("  Code = " & (EditCodeType * -1))
        strSQL.AppendLine("  AND 種別 = " & EditCodeType)
        strSQL.AppendLine("  AND 表示順番 = 0")

        'UPdatebleなレコードセット作成
        upRecordset = New Recordset
        upRecordset.Open(strSQL.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        Try

            If upRecordset.EOF = False Then
                Category = upRecordset.Fields("種別").Value
                ' The current GroupGrid row is saved before GroupGridDisp reloads the list, so the
                ' same row index is reselected at the end.
                Wk_Count = GroupGrid.CurrentRow.Index
            Else
                ' A missing header is created with the negated 種別 as its Code.
                upRecordset.AddNew()
                OutCode = EditCodeType * -1
                Category = EditCodeType
                upRecordset.Fields("Code").Value = OutCode
                AddflagName = True
            End If

            ' A new record's name is Null and reads as "", so ChangeFlag is always set for it.
            READOUTTITLE1 = If(IsDBNull(upRecordset.Fields("グループ名").Value) = True, "", upRecordset.Fields("グループ名").Value)

            If (READOUTTITLE1 <> cmbGroupName.Text) Or READOUTTITLE1 = "" Then
                ChangeFlag = True
            End If
            ' The name is written and saved even when unchanged; only the list refresh depends on
            ' ChangeFlag.
            upRecordset.Fields("グループ名").Value = cmbGroupName.Text
            upRecordset.Fields("種別").Value = Category
            upRecordset.Fields("表示順番").Value = 0

            upRecordset.Update()

        Finally
            upRecordset.Close()
            upRecordset = Nothing

        End Try

        If ChangeFlag = True Then
            Call GroupGridDisp("")

            Call SelectedRow(1)

            'レコード新規で次の値のみ記録
            If AddflagName = True Then

                ' For a new header, the row to select is the count of header records (Code < 0,
                ' order 0) minus one: 4 headers give row 3.
                strSQL = New System.Text.StringBuilder
                strSQL.AppendLine("SELECT")
                strSQL.AppendLine(" COUNT(*) AS READCOUNT")
                strSQL.AppendLine("FROM")
                strSQL.AppendLine("  M_グループ")
                strSQL.AppendLine("WHERE")
                strSQL.AppendLine("  Code < 0")
                strSQL.AppendLine("  AND 表示順番 = 0")

                'UPdatebleなレコードセット作成
                upRecordset = New Recordset
                upRecordset.Open(strSQL.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                Try

                    If upRecordset.EOF() = False Then
                        Wk_Count = upRecordset.Fields("READCOUNT").Value - 1
                    Else
                        Wk_Count = 0
                    End If
                Finally
                    upRecordset.Close()
                    upRecordset = Nothing

                End Try

            End If

            ' Selects column 1 of the row chosen above.
            GroupGrid(1, Wk_Count).Selected = True
        End If

    End Sub

    Private Sub cmbPrinttitle_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPrintTitle.Leave
        Dim BackButtonChk As Boolean
        Dim strSQL As System.Text.StringBuilder
        Dim upRecordset As Recordset
        '
        Dim Dummy As Integer
        Dim EndFlg As Boolean


        BackButtonChk = False

        If EditCodeType = 0 Then Exit Sub
        If Trim(cmbPrintTitle.Text) = "" Then
            Exit Sub
        End If

        ' Uses the same header key as cmbGroupName_Leave; only 印刷タイトル is written.
        strSQL = New System.Text.StringBuilder
        strSQL.AppendLine("SELECT")
        strSQL.AppendLine("  印刷タイトル")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine("  M_グループ")
        strSQL.AppendLine("  WHERE")
        strSQL.AppendLine("  Code = " & (EditCodeType * -1))
        strSQL.AppendLine("  AND 種別 = " & EditCodeType)
        strSQL.AppendLine("  AND 表示順番 = 0")

        'UPdatebleなレコードセット作成
        upRecordset = New Recordset
        upRecordset.Open(strSQL.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)

        Try

            ' Saved only when the name record written by cmbGroupName_Leave exists. An empty
            ' title is not saved, and the stored one stays.
            If upRecordset.EOF = False Then
                upRecordset.Fields("印刷タイトル").Value = cmbPrintTitle.Text

                upRecordset.Update()
            End If

        Finally
            upRecordset.Close()

        End Try

    End Sub

    Private Sub PaperImage(ByRef Index As Integer)
        ' On any error the handler clears it and re-enables the grid, and shading already applied
        ' stays.
        On Error GoTo L_PaperImage_ERR

        Dim Row_i, Col_i, Worc_i, Work_i, Work_y As Integer

        ' 0, 1 and 2 become block sizes of 6, 8 and 15 triples; any other value is used as the
        ' block size itself. Index is ByRef, so a variable passed in is changed.
        Select Case Index
            Case 0  'A4横
                Index = 6
            Case 1  'A4縦
                Index = 8
            Case 2  'A3
                Index = 15
        End Select

        EditGrid.Enabled = False

        ' Col_i is only a sign flag here: positive blocks get the first background and negative
        ' blocks get the second.
        Col_i = 1
        Worc_i = 1
        '改ページで色替え
        For Work_i = 0 To (EditGrid.ColumnCount / 3) - 1
            If Col_i > 0 Then
                '改行部分の色替え
                Row_i = Work_i * 3 + 2
                For Work_y = 0 To EditGrid.RowCount - 1
                    ' Text that starts with a digit, such as the 'ﾃﾞｰﾀなし' fallback, gets Pink in
                    ' both block kinds. Empty cells give "" from Mid and are not numeric.
                    If IsNumeric(Mid(EditGrid.Rows(Work_y).Cells(Row_i).Value, 1, 1)) = True Then
                        EditGrid.Item(Row_i, Work_y).Style.BackColor = System.Drawing.Color.Pink
                    Else
                        EditGrid.Item(Row_i, Work_y).Style.BackColor = ColorTranslator.FromOle(&HF39E9E)
                    End If
                Next Work_y
            Else
                Row_i = Work_i * 3 + 2

                For Work_y = 0 To EditGrid.RowCount - 1
                    If IsNumeric(Mid(EditGrid.Rows(Work_y).Cells(Row_i).Value, 1, 1)) = True Then
                        EditGrid.Item(Row_i, Work_y).Style.BackColor = System.Drawing.Color.Pink
                    Else
                        EditGrid.Item(Row_i, Work_y).Style.BackColor = ColorTranslator.FromOle(&HFFFFFF)
                    End If
                Next Work_y
            End If
            '改行部分の色替え

            If Worc_i Mod Index = 0 Then
                ' Flips after every Index triples. With Index 6, triples 0 to 5 get the first
                ' color, 6 to 11 the second, and 12 to 17 the first again.
                Col_i = Col_i * -1
            End If
            Worc_i += 1
        Next Work_i

        EditGrid.Enabled = True
        Exit Sub

L_PaperImage_ERR:
        Err.Clear()
        EditGrid.Enabled = True

    End Sub


    Private Sub txtColTitle1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtColTitle1.TextChanged
        ' Only resets EditGrid.MultiSelect.
        EditGrid.MultiSelect = False

        If Me.Visible = False Then Exit Sub

    End Sub
    Private Sub txtColTitle2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtColTitle2.TextChanged
        EditGrid.MultiSelect = False

        If Me.Visible = False Then Exit Sub

    End Sub
    Private Sub txtColTitle1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtColTitle1.Enter
        Dim Col_i As Integer

        EditGrid.MultiSelect = False

        Col_i = EditGrid.CurrentCell.ColumnIndex

        ' Selects row 0 of the grid's current column, then puts the caret at the end of the text
        ' with nothing selected.
        EditGrid.Item(Col_i, 0).Selected = True

        txtColTitle1.SelectionStart = Len(txtColTitle1.Text)
        txtColTitle1.SelectionLength = 0

    End Sub
    Private Sub txtColTitle2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtColTitle2.Enter
        Dim Col_i As Integer

        EditGrid.MultiSelect = False

        Col_i = EditGrid.CurrentCell.ColumnIndex

        ' Same as txtColTitle1_Enter, for the second title box.
        EditGrid.Item(Col_i, 0).Selected = True

        txtColTitle2.SelectionStart = Len(txtColTitle2.Text)
        txtColTitle2.SelectionLength = 0

    End Sub
    Private Sub txtColTitle1_KeyPress(ByVal Sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtColTitle1.KeyPress
        Dim Box As System.Windows.Forms.TextBox = CType(Sender, System.Windows.Forms.TextBox)
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        EditGrid.MultiSelect = False

        ' txtTitleSetForcus moves focus only outside ModeStateOthers. The Enter branch below moves
        ' focus again in every mode and swallows the key by turning it into 0.
        Call txtTitleSetForcus(0, KeyAscii)

        If KeyAscii = 13 Then
            txtColTitle2.Focus()
            KeyAscii = 0
        Else
            KeyAscii = ModuleKeys.InputMaxLength(Box.Text, Box.MaxLength, KeyAscii)
        End If
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub
    Private Sub txtColTitle2_KeyPress(ByVal Sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtColTitle2.KeyPress
        Dim Box As System.Windows.Forms.TextBox = CType(Sender, System.Windows.Forms.TextBox)
        Dim KeyAscii As Integer = Asc(e.KeyChar)

        EditGrid.MultiSelect = False

        ' On Enter, focus goes to EditGrid instead of the second title box.
        Call txtTitleSetForcus(1, KeyAscii)

        If KeyAscii = 13 Then
            EditGrid.Focus()
            KeyAscii = 0
        Else
            KeyAscii = ModuleKeys.InputMaxLength(Box.Text, Box.MaxLength, KeyAscii)
        End If
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If


    End Sub

    Private Sub txtTitleSetForcus(ByRef Index As Integer, ByRef KeyAscii As Integer)

        ' ProgramRanning is True only while the Focus call runs. Index 0 sends focus to the second
        ' title box, and any other value sends it to the grid.
        If KeyAscii = 13 Then
            If Mode_State <> ModeStateConstant.ModeStateOthers Then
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

    Private Sub txtColTitle1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtColTitle1.Validating
        Dim Cancel As Boolean = eventArgs.Cancel

        Dim Col_i2 As Integer

        EditGrid.MultiSelect = False

        ' ColTitleSet's result is used as a grid column index and turned into a triple number.
        ' CInt rounds rather than truncates, so 4 gives 1 and 5 gives 2.
        Col_i2 = ColTitleSet()

        Col_i2 = CInt(Col_i2 / 3)

        ' When that triple lies past the grid's end, the grid grows to include it with the hidden,
        ' hidden, visible, unsortable layout that EditGridView produces; the widths keep the
        ' default.
        If EditGrid.ColumnCount < Col_i2 * 3 + 3 Then
            EditGrid.ColumnCount = Col_i2 * 3 + 3
            EditGrid.Columns(Col_i2 * 3 + COL_FIELD0).Visible = False
            EditGrid.Columns(Col_i2 * 3 + COL_FIELD0).SortMode = DataGridViewColumnSortMode.NotSortable
            EditGrid.Columns(Col_i2 * 3 + COL_FIELD1).Visible = False
            EditGrid.Columns(Col_i2 * 3 + COL_FIELD1).SortMode = DataGridViewColumnSortMode.NotSortable
            EditGrid.Columns(Col_i2 * 3 + COL_FIELD2).Visible = True
            EditGrid.Columns(Col_i2 * 3 + COL_FIELD2).SortMode = DataGridViewColumnSortMode.NotSortable

        End If
        ' Cancel is copied back unchanged, so this handler never blocks leaving the box.
        eventArgs.Cancel = Cancel

    End Sub
    Private Sub txtColTitle2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtColTitle2.Validating
        Dim Cancel As Boolean = eventArgs.Cancel

        Dim Col_i2 As Integer

        EditGrid.MultiSelect = False

        ' Same triple calculation and growth as txtColTitle1_Validating.
        Col_i2 = ColTitleSet()

        Col_i2 = CInt(Col_i2 / 3)

        If EditGrid.ColumnCount < Col_i2 * 3 + 3 Then
            EditGrid.ColumnCount = Col_i2 * 3 + 3
            EditGrid.Columns(Col_i2 * 3 + COL_FIELD0).Visible = False
            EditGrid.Columns(Col_i2 * 3 + COL_FIELD0).SortMode = DataGridViewColumnSortMode.NotSortable
            EditGrid.Columns(Col_i2 * 3 + COL_FIELD1).Visible = False
            EditGrid.Columns(Col_i2 * 3 + COL_FIELD1).SortMode = DataGridViewColumnSortMode.NotSortable
            EditGrid.Columns(Col_i2 * 3 + COL_FIELD2).Visible = True
            EditGrid.Columns(Col_i2 * 3 + COL_FIELD2).SortMode = DataGridViewColumnSortMode.NotSortable
        End If

        eventArgs.Cancel = Cancel
    End Sub


End Class
