' Maintains the M_グループ就労 master behind this form. Each group (種別) has one header row, whose Code
' is the negated 種別 and whose 表示順番 is 0; it holds the group name and print title. The group also
' has detail rows, whose グループデータ string lists six-digit codes that are looked up in M_施設情報.
' GroupEditIn loads the group chosen in GroupGrid into the combo boxes and calls EditGridView,
' which lays out EditGrid as column triples (hidden Code, hidden title flag, visible name), one
' triple per detail row and one grid row per listed code. The Leave handlers of the name and title
' combos write back to the header row, and PaperImage shades the triples in page-sized bands. The
' shared field EditCodeType carries the current 種別 between these methods, so GroupAddNewIn or
' GroupEditIn must set it before the Leave handlers or MGroupMAXPage do any work.
Option Strict Off
Option Explicit On
Imports System.Text
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmMas_GroupSyurou
    Inherits System.Windows.Forms.Form

    '-------------------------------------------------------------------------------
    ' 関数名 　　：　MGroupMAXID
    ' 機能　　　 ：　グループ就労の最大
    ' 返り値　　 ：　最大
    ' 機能説明　 ：　グループ就労データベースから最大採番を求める
    '-------------------------------------------------------------------------------
    Private Function MGroupMAXID() As Integer
        Dim RS As ADODB.Recordset
        Dim strSQL As New StringBuilder

        strSQL.AppendLine("SELECT")
        ' Only positive Codes are counted, so the negative Codes of header rows never affect the
        ' next detail number. On an empty table MAX yields Null, which is turned into 0, so the
        ' function returns 1.
        strSQL.AppendLine("  MAX(Code) AS Codeの最大")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine("  M_グループ就労")
        strSQL.AppendLine("WHERE")
        strSQL.AppendLine("  Code > 0")

        RS = New ADODB.Recordset
        RS.Open(strSQL.ToString, DB, 0, 1)
        Try
            'データがあれば最大Codeに1を加算
            MGroupMAXID = If(IsDBNull(RS.Fields("Codeの最大").Value), 0, RS.Fields("Codeの最大").Value) + 1
        Finally
            RS.Close()
            RS = Nothing
        End Try
    End Function

    '-------------------------------------------------------------------------------
    ' 関数名 　　：　MGroupMAXPage
    ' 機能　　　 ：　グループ就労の表示順最大
    ' 返り値　　 ：　最大
    ' 機能説明　 ：　グループ就労の表示順の最大を求める
    '-------------------------------------------------------------------------------
    Private Function MGroupMAXPage() As Integer
        Dim RS As ADODB.Recordset
        Dim strSQL As New StringBuilder

        strSQL.AppendLine("SELECT")
        strSQL.AppendLine("  MAX(表示順番) AS 表示順番の最大")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine("  M_グループ就労")
        strSQL.AppendLine("WHERE")
        ' Scoped to the current EditCodeType, which must already be set. It returns 0 when the
        ' type has no rows, and the header row's 表示順番 of 0 never raises the result.
        strSQL.AppendLine("種別 = " & EditCodeType)

        RS = New ADODB.Recordset
        RS.Open(strSQL.ToString, DB, 0, 1)
        Try
            MGroupMAXPage = If(IsDBNull(RS.Fields("表示順番の最大").Value), 0, RS.Fields("表示順番の最大").Value)
        Finally
            RS.Close()
            RS = Nothing
        End Try
    End Function

    '-------------------------------------------------------------------------------
    ' 関数名 　　：　GroupAddNewIn
    ' 機能　　　 ：　グループ新規入力
    ' 返り値　　 ：　Status = 処理の可否
    ' 機能説明　 ：　用紙印刷の新規入力を選択した後状態を新規に切り替える
    ' 　　　　　 ：　クリアされたテキストまたはコンボを入力可にして
    ' 　　　　　 ：　フォーカスを設定し入力可能にする、
    '-------------------------------------------------------------------------------
    Private Function GroupAddNewIn() As Boolean
        Dim Status As Boolean
        Dim RS As ADODB.Recordset
        Dim strSQL As New StringBuilder

        Status = False
        strSQL.AppendLine("SELECT")
        strSQL.AppendLine("  MAX(種別) AS 種別MAX")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine("  M_グループ就労")

        RS = New ADODB.Recordset
        RS.Open(strSQL.ToString, DB, 0, 1)
        Try
            ' Clearing the rows before resizing and then rebuilding to GRID_MAX_LINES rows and 21
            ' columns gives an empty grid of seven column triples. That is the same minimum width
            ' EditGridView uses.
            With EditGrid
                .RowCount = 0
                .ColumnCount = 2
                .RowCount = GRID_MAX_LINES
                .ColumnCount = 21
                EditGridWidth(100)
            End With
            ' The new type is one past the highest 種別 in the table (1 when the table is empty),
            ' the same value getMAXType computes. No row is written here; cmbGroupName_Leave
            ' creates the header row once a name is entered.
            EditCodeType = IIf(Not IsDBNull(RS.Fields("種別MAX").Value), RS.Fields("種別MAX").Value, 0) + 1
            cmbGroupName.Text = ""            'テキストクリア
            cmbPrintTitle.Text = ""         'テキストクリア
            cmbGroupName.Focus()            'フォーカスセット
        Finally
            RS.Close()
            RS = Nothing
        End Try

        '-- 終了処理 --
        Status = True

        ' Status is True whenever this line is reached. A failing query or grid call throws out of
        ' the function instead of returning False.
        GroupAddNewIn = Status
    End Function

    '-------------------------------------------------------------------------------
    ' 関数名 　　：　GroupEditIn
    ' 機能　　　 ：　グループ入力設定
    ' 返り値　　 ：　Status = 処理の可否
    ' 機能説明　 ：　選択された用紙印刷のデータを状態別に設定する
    '-------------------------------------------------------------------------------
    Private Function GroupEditIn() As Boolean
        Dim Status As Boolean
        Dim Code As String
        Dim RowIndex As Integer
        Dim RS As ADODB.Recordset
        Dim strSQL As StringBuilder
        Dim SelectionRow As DataGridViewRow

        SelectionRow = GroupGrid.CurrentRow
        Status = False
        ' With no current cell nothing is loaded and False is returned.
        If GroupGrid.CurrentCell Is Nothing Then

        Else
            With GroupGrid
                RowIndex = .CurrentRow.Index
                ' Column 0 of GroupGrid holds the group's 種別. A non-numeric value is refused with
                ' a message asking the user to pick a total name.
                Code = CStr(.Item(0, RowIndex).Value)

                If VB.IsNumeric(Code) Then
                    ' EditCodeType is set before the query and stays set even when no header row
                    ' is found, so the Leave handlers then act on this type.
                    EditCodeType = CInt(Code)
                    strSQL = New StringBuilder
                    strSQL.AppendLine("SELECT")
                    strSQL.AppendLine("  *")
                    strSQL.AppendLine("FROM")
                    strSQL.AppendLine("  M_グループ就労")
                    strSQL.AppendLine("WHERE")
                    strSQL.AppendLine("  種別 = " & Code.ToString)
                    ' Code < 0 together with 表示順番 = 0 selects the group's header row.
                    strSQL.AppendLine("  AND Code < 0")
                    strSQL.AppendLine("  AND 表示順番 = 0")

                    RS = New ADODB.Recordset
                    RS.Open(strSQL.ToString, DB, 0, 1)
                    Try
                        If Not RS.EOF Then
                            cmbGroupName.Text = RS.Fields("グループ名").Value.ToString
                            cmbPrintTitle.Text = RS.Fields("印刷タイトル").Value.ToString
                            ' Name and title are shown before the grid is built and set again,
                            ' with the office name, only when EditGridView succeeds. The query
                            ' already limits rows to 表示順番 = 0, so the inner check holds whenever
                            ' it is reached.
                            If EditGridView(Code) Then
                                If CInt(RS.Fields("表示順番").Value) = 0 Then
                                    cmbGroupName.Text = RS.Fields("グループ名").Value.ToString
                                    cmbPrintTitle.Text = RS.Fields("印刷タイトル").Value.ToString
                                    ComboBoxJigyousyo.Text = RS.Fields("事業所名").Value.ToString
                                End If
                                ' Status becomes True only on this path; a failed grid build
                                ' leaves it False.
                                SelectedCell(1, 0)
                                Status = True
                                txtColTitle2.Text = ""   'テキストクリア
                            Else
                                txtColTitle2.Text = ""   'テキストクリア
                            End If
                        Else
                            ' With no header row for the type, every input is cleared and
                            ' GroupGrid is redrawn; Status stays False.
                            cmbGroupName.Text = ""                    'テキストクリア
                            cmbPrintTitle.Text = ""                   'テキストクリア
                            ComboBoxJigyousyo.Text = ""
                            ComboBoxSyurouBunrui.SelectedIndex = -1
                            txtColTitle2.Text = ""                  'テキストクリア
                            GroupGridDisp("")
                        End If
                    Finally
                        RS.Close()
                        RS = Nothing
                    End Try
                Else
                    MsgBox("集計名を選択して下さい。", MsgBoxStyle.Critical, Me.Text)
                End If
            End With
        End If

        GroupEditIn = Status
    End Function

    '-------------------------------------------------------------------------------
    ' 機能　　　 ：　グループマスタを作成
    '-------------------------------------------------------------------------------
    Private Function EditGridView(ByRef Code As String) As Boolean
        Dim Status As Boolean = False
        Dim strSQL As StringBuilder
        Dim Count2 As Integer
        Dim Count As Integer
        Dim GroupList As String
        Dim GroupCode As Integer
        Dim RS_GrpUpData As ADODB.Recordset
        Dim RS_Count As ADODB.Recordset
        Dim RS_KeiriKBN As ADODB.Recordset
        Dim column As DataGridViewColumn
        Dim tmpStatus As Boolean '20060201
        Dim TitleStatus As Boolean
        Dim ColumnIndex As Integer '20060201

        '20060201
        ' 再描画
        SetRedraw(EditGrid.Handle, FALSE)   ' エラー処理に注意して下さい

        ' Redraw was switched off just above and is switched back on in this Try's Finally, so it
        ' is restored on every exit. Failures before the inner Try, such as a missing current cell
        ' or a failing Open, are not caught here. They reach the caller with EditGrid still
        ' disabled.
        Try
            tmpStatus = False

            EditGrid.Enabled = False       'フォームの使用不可
            EditGrid.MultiSelect = False   '行選択不可

            ' The current column is remembered so it can be reselected in row 0 after the rebuild.
            ' CurrentCell must not be Nothing at this point.
            ColumnIndex = EditGrid.CurrentCell.ColumnIndex

            strSQL = New StringBuilder   '
            strSQL.AppendLine("SELECT")
            strSQL.AppendLine("  Code,")
            strSQL.AppendLine("  グループ名,")
            strSQL.AppendLine("  グループデータ,")
            strSQL.AppendLine("  種別,")
            strSQL.AppendLine("  表示順番,")
            strSQL.AppendLine("  グループ名_2,")
            strSQL.AppendLine("  用紙サイズ")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine("  M_グループ就労")
            strSQL.AppendLine("WHERE")
            strSQL.AppendLine("  種別 = " & Code)
            strSQL.AppendLine("ORDER BY")
            strSQL.AppendLine("  表示順番")

            RS_GrpUpData = New ADODB.Recordset
            ' Opened with cursor type 2 and lock type 2 (dynamic, pessimistic) because the loop
            ' below may write a missing 表示順番 back through this recordset.
            RS_GrpUpData.Open(strSQL.ToString, DB, 2, 2)

            strSQL = New StringBuilder   '
            strSQL.AppendLine("SELECT")
            strSQL.AppendLine("  COUNT(*) AS RecordCount")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine("  M_グループ就労")
            strSQL.AppendLine("WHERE")
            strSQL.AppendLine("  種別 = " & Code)

            RS_Count = New ADODB.Recordset
            ' The count includes the header row, so the grid gets one more column triple than
            ' there are detail rows.
            RS_Count.Open(strSQL.ToString, DB, 1, 1)

            strSQL = New StringBuilder
            strSQL.AppendLine("SELECT")
            strSQL.AppendLine("  *")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine("  M_施設情報")

            RS_KeiriKBN = New ADODB.Recordset
            ' M_施設情報 is read once here and narrowed with Filter for each code inside the loop.
            RS_KeiriKBN.Open(strSQL.ToString, DB, 0, 1)

            Try
                'グリッドのレイアウトを一時停止
                EditGrid.SuspendLayout()

                'データ表示時に、グリッドの操作をさせない(2006/Nice3)
                RemoveHandler EditGrid.SelectionChanged, AddressOf EditGrid_SelectionChanged

                Try
                    ' When the type has no rows the grid is left as it was, and the function
                    ' returns False.
                    If Not RS_GrpUpData.EOF Then
                        Try
                            GroupCode = 0
                            Count = 0
                            With EditGrid
                                ' Rows are cleared before the columns change. Shrinking to two
                                ' columns and blanking their headers means every column header
                                ' starts empty.
                                .RowCount = 0
                                .RowCount = GRID_MAX_LINES
                                .ColumnCount = 2
                                .Columns(0).HeaderText = ""
                                .Columns(1).HeaderText = ""
                                ' Three columns per record, raised to at least 21. Five records
                                ' give 15, which is raised to 21 (seven triples); ten records give
                                ' 30.
                                .ColumnCount = 3 * CInt(RS_Count.Fields("RecordCount").Value)
                                If .ColumnCount < 21 Then
                                    .ColumnCount = 21
                                End If
                                EditGridWidth()

                                'グリッドのレイアウトを一時停止
                                EditGrid.SuspendLayout()
                                Try
                                    While Not RS_GrpUpData.EOF
                                        ' A Null or non-numeric 表示順番 is replaced with one past the
                                        ' type's current maximum and saved at once, so displaying
                                        ' a group can write to the database.
                                        If VB.IsNumeric(RS_GrpUpData.Fields("表示順番").Value) <> True Then
                                            RS_GrpUpData.Fields("表示順番").Value = MGroupMAXPage() + 1
                                            RS_GrpUpData.Update()
                                        End If

                                        'データベースの集計区分数が50以内の時
                                        Count2 = If(Not IsDBNull(RS_GrpUpData.Fields("表示順番").Value), _
                                            RS_GrpUpData.Fields("表示順番").Value, 0)
                                        ' Rows with 表示順番 0 are the header row and get no triple.
                                        ' Count counts only detail rows, so triple n shows the
                                        ' n-th detail row in 表示順番 order.
                                        If Count2 <> 0 Then
                                            TitleStatus = False                   ' 印刷タイプを集計データに初期化
                                            GroupCode = 0
                                            ' The hidden first column of the triple carries the
                                            ' detail row's Code in its header. Grid rows restart
                                            ' at 0 for each triple.
                                            .Columns(Count * 3 + 0).HeaderText = RS_GrpUpData.Fields("Code").Value
                                            .Columns(Count * 3 + 2).HeaderText = RS_GrpUpData.Fields("グループ名").Value.ToString.Trim & vbCrLf & RS_GrpUpData.Fields("グループ名_2").Value
                                            ' A negative 用紙サイズ (Null counts as 0) marks the detail
                                            ' row as having a printed title. The flag is kept as
                                            ' the text True or False in the hidden middle column's
                                            ' header.
                                            If If(IsDBNull(RS_GrpUpData.Fields("用紙サイズ").Value), 0, RS_GrpUpData.Fields("用紙サイズ").Value) < 0 Then
                                                TitleStatus = True                ' タイトル印刷あり
                                            End If
                                            .Columns(Count * 3 + 1).HeaderText = TitleStatus
                                            ' グループデータ is a run of seven-character entries. In each
                                            ' entry the first three digits are matched against
                                            ' Code and the next three against 経理区分Code, and one
                                            ' further character follows, which Mid(GroupList, 8)
                                            ' skips along with the code.
                                            GroupList = If(Not IsDBNull(RS_GrpUpData.Fields("グループデータ").Value), RS_GrpUpData.Fields("グループデータ").Value.ToString, "")
                                            Do While GroupList <> ""
                                                RS_KeiriKBN.Filter = "Code = " & GroupList.Substring(0, 3) & " AND 経理区分Code = " & GroupList.Substring(3, 3)
                                                ' 000000 is the total entry and is shown as 集計の合計
                                                ' without a lookup.
                                                If GroupList.Substring(0, 6) = "000000" Then
                                                    .Rows(GroupCode).Cells(Count * 3 + 0).Value = "000000"
                                                    .Rows(GroupCode).Cells(Count * 3 + 2).Value = "集計の合計"
                                                ElseIf RS_KeiriKBN.EOF = False Then
                                                    .Rows(GroupCode).Cells(Count * 3 + 0).Value = GroupList.Substring(0, 6)

                                                    'Ver2.00　追加start ---------------------------->
                                                    '短縮名を短縮名＋区分短縮名に変更
                                                    .Rows(GroupCode).Cells(Count * 3 + 2).Value = RS_KeiriKBN.Fields("短縮名").Value.ToString & " " & RS_KeiriKBN.Fields("区分短縮名").Value.ToString
                                                    'Ver2.00　追加end   <----------------------------
                                                Else
                                                    '該当データ無し
                                                    .Rows(GroupCode).Cells(Count * 3 + 0).Value = GroupList.Substring(0, 6)
                                                    ' An unmatched code shows its digits 2–3 and 5–6
                                                    ' with a no-data mark; 012034 becomes 12-34 ﾃﾞｰﾀなし.
                                                    ' PaperImage later paints such cells pink because
                                                    ' they start with a digit.
                                                    .Rows(GroupCode).Cells(Count * 3 + 2).Value = GroupList.Substring(1, 2) & "-" & GroupList.Substring(4, 2) & " ﾃﾞｰﾀなし"
                                                End If
                                                ' An entry shorter than six characters makes
                                                ' Substring throw, and more entries than
                                                ' GRID_MAX_LINES run past the last row. Either case
                                                ' ends in the Catch below, which shows the message
                                                ' and returns False.
                                                GroupList = Microsoft.VisualBasic.Mid(GroupList, 8)
                                                GroupCode = GroupCode + 1
                                            Loop
                                            Count = Count + 1
                                        End If
                                        RS_GrpUpData.MoveNext()

                                    End While

                                    ' Set only after every record has been placed.
                                    tmpStatus = True    ' 一連の表示処理が完了した

                                Finally
                                    'グリッドのレイアウトを再開
                                    EditGrid.ResumeLayout()
                                End Try

                            End With
                        Finally
                            ' データ設定完了後にグリッド操作を可能にする(2006/Nice3)
                            AddHandler EditGrid.SelectionChanged, AddressOf EditGrid_SelectionChanged
                            ' グリッドのレイアウトを再開
                            EditGrid.ResumeLayout()
                        End Try

                    End If


                Finally
                    ' The remembered column is reselected in row 0 only if the rebuilt grid still
                    ' has that many columns.
                    If ColumnIndex < EditGrid.ColumnCount Then
                        EditGrid(ColumnIndex, 0).Selected = True '選択可にする
                    End If

                    EditGrid.Enabled = True                  'フォームを使用可
                    ' All three recordsets are closed here whether or not the fill succeeded.
                    RS_Count.Close()
                    RS_Count = Nothing
                    RS_KeiriKBN.Close()
                    RS_KeiriKBN = Nothing
                    RS_GrpUpData.Close()
                    RS_GrpUpData = Nothing
                End Try

                ' 印刷方向の設定(移動)
                If optPaperSize_A4V.Checked Then
                    ' The paper option picks the band size PaperImage uses: 0 for A4 portrait (6
                    ' triples per band), 2 for A3 (15). With neither option checked, the cells
                    ' keep their previous colours.
                    PaperImage(0)
                End If
                If optPaperSize_A3.Checked Then
                    PaperImage(2)
                End If

                ' ソート機能停止(移動)
                For Each column In EditGrid.Columns
                    ' Sorting is switched off so that a header click cannot reorder rows away from
                    ' the entry order of グループデータ.
                    column.SortMode = DataGridViewColumnSortMode.NotSortable
                Next

            Catch ex As Exception
                ' ここに例外を捕捉した時の回復処理を記述します。

                ' 例外をメッセージに表示します。
                EditGrid.Enabled = True                  'フォームを使用可

                ' Any failure during the fill is shown as a message and leaves tmpStatus False.
                System.Windows.Forms.MessageBox.Show(Me, ex.Message)
            End Try

        Finally
            SetRedraw(EditGrid.Handle, TRUE)    ' 再描画を許可
            ' The grid is repainted once redraw is allowed again.
            EditGrid.Refresh()

        End Try
        EditGridView = tmpStatus

    End Function

    '-------------------------------------------------------------------------------
    ' 機能　　　 ：　経理区分の行のセッティング
    '-------------------------------------------------------------------------------
    Private Function KeiriGridSet(ByRef RS As ADODB.Recordset, ByRef Row_i As Integer, ByRef Col_i As Integer, ByRef Code As String, ByRef GroupCode As String) As Boolean
        Dim Status As Boolean

        Status = True

        ' Fills one grid row the way the loop in EditGridView does, with Col_i counting column
        ' triples: the code goes to column Col_i*3 and the short names to Col_i*3+2. Unlike that
        ' loop, an unmatched code leaves the cells untouched, and the result is True in every
        ' case.
        RS.Filter = "Code = " & Code.Substring(0, 3) & " AND 経理区分Code = " & Code.Substring(3, 3)
        If Code.Substring(0, 6) = "000000" Then
            With EditGrid
                .Rows(Row_i).Cells(Col_i * 3 + 0).Value = "000000"
                .Rows(Row_i).Cells(Col_i * 3 + 2).Value = "集計の合計"
            End With
        Else
            If RS.EOF = False Then
                With EditGrid
                    .Rows(Row_i).Cells(Col_i * 3 + 0).Value = Code.Substring(0, 6)
                    .Rows(Row_i).Cells(Col_i * 3 + 2).Value = RS.Fields("短縮名").Value & " " & RS.Fields("区分短縮名").Value
                End With
            End If
        End If


        KeiriGridSet = Status
    End Function

    '-------------------------------------------------------------------------------
    ' 関数名 　　：　DeleteGroupData
    ' 機能　　　 ：　データにグループデータを削除する
    ' 返り値　　 ：　なし
    ' 機能説明　 ：　指定されたCode, GroupCode, データの期間にグループデータを削除する
    ' 変更点　　 ：　02/28 新規作成
    '-------------------------------------------------------------------------------
    Private Sub DeleteGroupData(ByRef Code As String)
        Dim RS_GrpUpdata As ADODB.Recordset
        Dim strSQL As New StringBuilder '20060201

        strSQL.AppendLine("SELECT")
        strSQL.AppendLine("  Code,")
        strSQL.AppendLine("  グループデータ")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine("  M_グループ就労")
        strSQL.AppendLine("WHERE")
        ' Code is placed into the SQL as given, so it must be a numeric string. Only the matching
        ' detail row of the current type is affected.
        strSQL.AppendLine("  Code = " & Code)
        strSQL.AppendLine("  AND 種別 = " & EditCodeType.ToString)

        RS_GrpUpdata = New ADODB.Recordset
        RS_GrpUpdata.Open(strSQL.ToString, DB, 2, 2)
        Try
            If Not RS_GrpUpdata.EOF Then
                ' Only グループデータ is set to Null; the row and its 表示順番 stay. When no row matches,
                ' nothing changes.
                RS_GrpUpdata.Fields("グループデータ").Value = System.DBNull.Value
                RS_GrpUpdata.Update()
            End If
        Finally
            RS_GrpUpdata.Close()
            RS_GrpUpdata = Nothing
        End Try
    End Sub

    Private Sub EditGridWidth(Optional ByRef ColWidth As Integer = 100)
        Dim Count As Integer

        With EditGrid
            ' ColumnCount / 3 is a floating division whose bound is rounded to Integer, so the
            ' column count must be a multiple of 3. Callers here set 21 or 3 × record count; 21
            ' columns run Count from 0 to 6.
            For Count = 0 To .ColumnCount / 3 - 1
                ' The least width (MinimumWidth 5): .NET raises a smaller Width to it, Mono throws.
                EditGrid.Columns(Count * 3 + 0).Width = 5
                EditGrid.Columns(Count * 3 + 0).Visible = False
                EditGrid.Columns(Count * 3 + 1).Width = 5
                EditGrid.Columns(Count * 3 + 1).Visible = False
                ' Only the third column of each triple is shown, at ColWidth (100 unless a width
                ' is passed).
                EditGrid.Columns(Count * 3 + 2).Width = ColWidth
                EditGrid.Columns(Count * 3 + 2).Visible = True
            Next
        End With
    End Sub

    '-------------------------------------------------------------------------------
    ' 関数名 　　：　getMAXType
    ' 機能　　　 ：　種別の最大を取得
    ' 返り値　　 ：　種別の最大
    ' 機能説明　 ：　新規入力時に使用する種別のCodeを取得する
    ' 変更点　　 ：　06/01 最大＋1を求める形式に変更
    '-------------------------------------------------------------------------------
    Private Function getMAXType() As Integer
        Dim RS As ADODB.Recordset
        Dim strSQL As New StringBuilder '20060201

        strSQL.AppendLine("SELECT")
        strSQL.AppendLine("  MAX(種別) AS 種別の最大")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine("  M_グループ就労")

        RS = New ADODB.Recordset
        RS.Open(strSQL.ToString, DB, 0, 1)
        Try
            ' One past the highest 種別 in the whole table, or 1 when it is empty; header rows carry
            ' their type's 種別 too.
            getMAXType = If(IsDBNull(RS.Fields("種別の最大").Value), 0, RS.Fields("種別の最大").Value) + 1
        Finally
            RS.Close()
            RS = Nothing
        End Try
    End Function

    '-------------------------------------------------------------------------------
    ' 関数名 　　：　cmbGroupName_KeyPress
    ' 機能　　　 ：　グループ名＆印刷タイトル＆事業所名/キー押し
    ' 返り値　　 ：　なし
    ' 機能説明　 ：　コンボボックスにキーが入力されたときの処理
    ' 変更点　　 ：　99/07/19  Vista7.0 に追加
    ' 　　　　　 ：　03/09/02  半角は照会、懸変換
    ' 　　　　　 ：　04/08/02  共通関数に変更
    ' 　　　　　 ：　20060119　グリッドマルチセレクト追加
    ' 　　　　　 ：　20060105　二連続の ESC　処理を完了としない(KEY_EXIT=1)
    '-------------------------------------------------------------------------------
    Private Sub cmbGroupName_KeyPress(ByVal Sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbGroupName.KeyPress
        Dim Cmb As ComboBox
        Dim KeyAscii As Integer

        Cmb = Sender
        ' Asc of the Enter character is 13, the same value as Keys.Enter, so the character code
        ' can be compared to that Keys member.
        KeyAscii = Asc(e.KeyChar)

        EditGrid.MultiSelect = False   '行選択不可

        'Enterキーが押されたときは名称ブックに行く
        If KeyAscii = System.Windows.Forms.Keys.Enter Then        'Enterキーが押されたときは名称ブックに行く
            '編集モード以外はタブ印刷タイプに移動する
            If Not Mode_State = MODE_VIEW Then
                ' Outside view mode, Enter selects row 0, column 2 of EditGrid (the first visible
                ' name column) and moves focus to the next control in tab order. In view mode
                ' Enter passes through unchanged.
                EditGrid.Item(2, 0).Selected = True
                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                e.Handled = True
            End If
        Else
            ' InputMaxLength checks the byte count against MaxLength and returns the character to
            ' keep; a 0 result is treated below as a rejected key.
            KeyAscii = ModuleKeys.InputMaxLength(Cmb.Text, Cmb.MaxLength, KeyAscii)  'バイト数チェック
        End If
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    '-------------------------------------------------------------------------------
    ' 関数名 　　：　cmbPrintTitle_KeyPress
    ' 機能　　　 ：　グループ名＆印刷タイトル＆事業所名/キー押し
    ' 返り値　　 ：　なし
    ' 機能説明　 ：　コンボボックスにキーが入力されたときの処理
    ' 変更点　　 ：　99/07/19  Vista7.0 に追加
    ' 　　　　　 ：　03/09/02  半角は照会、懸変換
    ' 　　　　　 ：　04/08/02  共通関数に変更
    ' 　　　　　 ：　20060105　二連続の ESC　処理を完了としない(KEY_EXIT=1)
    '-------------------------------------------------------------------------------
    Private Sub cmbPrintTitle_KeyPress(ByVal Sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles cmbPrintTitle.KeyPress
        Dim Cmb As ComboBox
        Dim KeyAscii As Integer

        Cmb = Sender
        KeyAscii = Asc(e.KeyChar)

        ' Handled the same way as cmbGroupName_KeyPress, except that EditGrid.MultiSelect is not
        ' reset here.
        If KeyAscii = System.Windows.Forms.Keys.Enter Then        'Enterキーが押されたときは名称ブックに行く
            '編集モード以外はタブ印刷タイプに移動する
            If Not Mode_State = MODE_VIEW Then
                EditGrid.Item(2, 0).Selected = True
                Me.SelectNextControl(Me.ActiveControl, True, True, True, True)
                e.Handled = True
            End If
        Else
            KeyAscii = ModuleKeys.InputMaxLength(Cmb.Text, Cmb.MaxLength, KeyAscii)  'バイト数チェック
        End If
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    '-------------------------------------------------------------------------------
    ' 関数名 　　：　cmbGroupName_Leave
    ' 機能　　　 ：　グループ名のフォーカス移動時の処理
    ' 返り値　　 ：　なし
    ' 機能説明　 ：　コンボボックスからフォーカスが移動した時の処理
    ' 　　　　　 ：　入力が無いときは履行せず、入力が有る時はデータベースにデータを書き込む
    ' 変更点　　 ：　01/04/20  データがあり無しのチェックを追加
    ' 　　　　　 ：　 04/07/16 Vista2.2.4.1施設マスタより移植する
    '-------------------------------------------------------------------------------
    Private Sub cmbGroupName_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbGroupName.Leave
        ' Leaving toward the close button skips saving, so closing the form does not trigger the
        ' empty-name message.
        If Me.ActiveControl Is btnClose Then Exit Sub

        EditGrid.MultiSelect = False   '行選択不可

        Dim Code As Integer
        Dim GroupName As String
        Dim DetaType As Integer
        Dim NewStatus As Boolean = False
        Dim Index As Integer
        Dim RS As ADODB.Recordset
        Dim ostrMsg As Integer
        Dim StatusChange As Boolean = False '20060201
        Dim strSQL As StringBuilder '20060201

        ' EditCodeType 0 means no group is being edited, so nothing is written.
        If EditCodeType = 0 Then Exit Sub

        If Trim(cmbGroupName.Text) = "" Then
            ' An empty name is refused and focus is pulled back, so a header row is never saved
            ' without a name.
            ostrMsg = MsgBox("集計名は必ず設定して下さい。", MsgBoxStyle.Critical, Me.Text)
            cmbGroupName.Focus()
        Else
            strSQL = New StringBuilder   '格納先のStringBuilderクラスのインスタンスを生成

            strSQL.AppendLine("SELECT")
            strSQL.AppendLine("  Code,")
            strSQL.AppendLine("  グループ名,")
            strSQL.AppendLine("  種別,")
            strSQL.AppendLine("  表示順番")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine("  M_グループ就労")
            strSQL.AppendLine("  WHERE")
            ' The header row of type N has Code -N and 表示順番 0; type 3 uses Code -3. It is opened
            ' writable because it is updated or created below.
            strSQL.AppendLine("  Code = " & EditCodeType * -1)
            strSQL.AppendLine("  AND 種別 = " & EditCodeType)
            strSQL.AppendLine("  AND 表示順番 = 0")

            RS = New ADODB.Recordset
            RS.Open(strSQL.ToString, DB, 2, 2)
            Try
                'データベースの読み込み
                If Not RS.EOF Then
                    DetaType = RS.Fields("種別").Value
                    ' For an existing group, the GroupGrid row to reselect is the current one,
                    ' read before the grid is redrawn.
                    Index = GroupGrid.CurrentRow.Index
                Else
                    ' With no header row yet, one is added with Code -EditCodeType. Its stored
                    ' name starts empty, so StatusChange is always set for a new row.
                    RS.AddNew()
                    Code = EditCodeType * -1
                    DetaType = EditCodeType
                    RS.Fields("Code").Value = Code
                    NewStatus = True
                End If
                GroupName = If(Not IsDBNull(RS.Fields("グループ名").Value), _
                    RS.Fields("グループ名").Value, "")
                ' StatusChange decides whether GroupGrid must be redrawn. An unchanged name is
                ' still written back but causes no redraw.
                If GroupName <> cmbGroupName.Text Or GroupName = "" Then
                    StatusChange = True
                End If
                'データベースの書き込み
                RS.Fields("グループ名").Value = cmbGroupName.Text
                RS.Fields("種別").Value = DetaType
                RS.Fields("表示順番").Value = 0
                RS.Update()
            Finally
                RS.Close()
                RS = Nothing
            End Try
            If StatusChange Then
                GroupGridDisp("")
                SelectedRow(1)
                If NewStatus Then
                    strSQL = New StringBuilder   '格納先のStringBuilderクラスのインスタンスを生成

                    strSQL.AppendLine("SELECT")
                    strSQL.AppendLine(" COUNT(*) AS READCOUNT")
                    strSQL.AppendLine("FROM")
                    strSQL.AppendLine("  M_グループ就労")
                    strSQL.AppendLine("WHERE")
                    strSQL.AppendLine("  Code < 0")
                    strSQL.AppendLine("  AND 表示順番 = 0")

                    RS = New ADODB.Recordset
                    RS.Open(strSQL.ToString, DB, 2, 1)
                    Try
                        If Not RS.EOF Then
                            ' For a new group the row to select is the header-row count minus one;
                            ' five header rows give index 4.
                            Index = RS.Fields("READCOUNT").Value - 1
                        Else
                            Index = 0
                        End If
                    Finally
                        RS.Close()
                        RS = Nothing
                    End Try
                End If
                ' Column 1 of the chosen GroupGrid row is selected to mark the group just saved.
                GroupGrid.Item(1, Index).Selected = True
            End If
        End If
    End Sub

    Private Sub cmbPrinttitle_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbPrintTitle.Leave
        Dim cmb As ComboBox
        Dim RS As ADODB.Recordset
        Dim strSQL As StringBuilder '20060201

        cmb = eventSender

        If EditCodeType = 0 Then Exit Sub

        ' A blank title is not written, so clearing the combo leaves the stored title unchanged.
        If Trim(cmbPrintTitle.Text) = "" Then Exit Sub

        strSQL = New StringBuilder   '格納先のStringBuilderクラスのインスタンスを生成

        strSQL.AppendLine("SELECT")
        strSQL.AppendLine("  印刷タイトル")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine("  M_グループ就労")
        strSQL.AppendLine("  WHERE")
        strSQL.AppendLine("  Code = " & EditCodeType * -1)
        strSQL.AppendLine("  AND 種別 = " & EditCodeType)
        strSQL.AppendLine("  AND 表示順番 = 0")

        RS = New ADODB.Recordset
        RS.Open(strSQL.ToString, DB, 2, 2)
        Try
            'データベースの読み込み
            If Not RS.EOF Then
                ' The title is saved only to an existing header row; no row is created here. A
                ' title typed before the group name has been saved is therefore not stored.
                RS.Fields("印刷タイトル").Value = cmb.Text
                RS.Update()
            End If
        Finally
            RS.Close()
        End Try

    End Sub
    Private Sub PaperImage(ByRef Index As Integer)
        ' Any error jumps to ErrorHandle, which discards it and re-enables the grid.
        On Error GoTo ErrorHandle

        ' Index is turned from a paper option (0 A4 portrait, 1 A4 landscape, 2 A3) into the
        ' number of column triples per band: 6, 8 or 15. Any other value is used as the band size
        ' directly.
        Select Case Index
            Case 0 'A4Vのとき
                Index = 6
            Case 1 'A4Hのとき
                Index = 8
            Case 2 'A3のとき
                Index = 15
        End Select

        Dim Count As Integer
        Dim Count2 As Integer
        Dim Count3 As Integer
        Dim ColorTime As Integer
        Dim Col_i As Integer

        EditGrid.Enabled = False       'フォームの使用不可

        ' ColorTime flips sign after every Index-th triple, and Count3 counts triples from 1. With
        ' Index 6, triples 0–5 get the &HF8FFEE background, 6–11 get &HFFFFFF, and 12–17 get
        ' &HF8FFEE again.
        ColorTime = 1
        Count3 = 1

        With EditGrid
            For Count = 0 To .ColumnCount / 3 - 1
                If ColorTime > 0 Then

                    '最大ページ数のとき
                    Col_i = Count * 3 + 2
                    For Count2 = 0 To EditGrid.RowCount - 1
                        ' Cells whose text begins with a digit, such as the 12-34 ﾃﾞｰﾀなし entries
                        ' for codes not found, are painted pink in either band.
                        If VB.IsNumeric(VB.Mid(EditGrid.Rows(Count2).Cells(Col_i).Value, 1, 1)) Then
                            .Item(Col_i, Count2).Style.BackColor = System.Drawing.Color.Pink
                        Else
                            .Item(Col_i, Count2).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HF8FFEE)
                        End If
                    Next Count2
                Else
                    '最大ページ数のとき
                    Col_i = Count * 3 + 2

                    For Count2 = 0 To EditGrid.RowCount - 1
                        If VB.IsNumeric(VB.Mid(EditGrid.Rows(Count2).Cells(Col_i).Value, 1, 1)) Then
                            .Item(Col_i, Count2).Style.BackColor = System.Drawing.Color.Pink
                        Else
                            .Item(Col_i, Count2).Style.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFFFF)
                        End If
                    Next Count2
                End If
                ' The band flips after the Index-th, 2×Index-th and later triples, because Count3
                ' is checked before it is incremented.
                If Count3 Mod Index = 0 Then
                    ColorTime = ColorTime * -1
                End If
                Count3 = Count3 + 1
            Next Count
        End With

        EditGrid.Enabled = True       'フォームを使用可

        Exit Sub

ErrorHandle:

        '----- エラーを無視して続行する場合
        Call Err.Clear()

        ' After an error the colouring stops where it failed, the error is discarded, and the grid
        ' is re-enabled as on the normal path.
        EditGrid.Enabled = True       'フォームを使用可

    End Sub

End Class
