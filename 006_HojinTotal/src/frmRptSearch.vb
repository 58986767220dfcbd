' A modal picker that lists group codes and names from one of two tables and returns the code of
' the chosen row. The caller sets SelectGroup before showing the form, because the load handler's
' query reads it to pick the table. The filter button or Enter reloads the grid with a name filter
' through ViewGroup. Choosing a row, by button or double-click, stores its code in GroupCode and
' returns OK, while Cancel or Escape returns Cancel.
Partial Public Class frmRptSearch

    ''' <summary>選択コード</summary>
    Private _groupCode As Integer

    ''' <summary>
    ''' Values double as grid column indexes (Code = 0, Name = 1), so the grid's column order must
    ''' match.
    ''' </summary>
    Public Enum enumGrid
        Code
        Name
    End Enum

    ''' <summary>
    ''' Only Syurou changes the query; None and Syukei both read M_グループ.
    ''' </summary>
    Public Enum enumGroup
        None
        Syukei
        Syurou
    End Enum

    ''' <summary>検証対象選択</summary>
    Private _selectGroup As enumGroup = enumGroup.None

    ''' <summary>
    ''' Written only by comClose_Click; until a row is chosen it keeps its prior value, initially
    ''' zero.
    ''' </summary>
    Public ReadOnly Property GroupCode() As Integer
        Get
            Return _groupCode
        End Get
    End Property

    ''' <summary>
    ''' Read by ViewGroup during Load, so a change after the form is shown takes effect only on the
    ''' next filter.
    ''' </summary>
    Public Property SelectGroup() As enumGroup
        Get
            Return _selectGroup
        End Get
        Set(value As enumGroup)
            _selectGroup = value
        End Set
    End Property

    ''' <summary>
    ''' 画面ロード時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub frmRptSearch_Load(sender As Object, e As System.EventArgs) Handles Me.Load

        ' An empty string adds no name condition, so every row passing the fixed conditions is
        ' listed.
        ViewGroup("")

    End Sub

    ''' <summary>
    ''' グリッド表示
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ViewGroup(ByVal StrSearch As String)

        Me.Cursor = Cursors.WaitCursor
        Try
            Dim sql As New System.Text.StringBuilder
            sql.AppendLine()
            sql.AppendLine("SELECT")
            sql.AppendLine("  *")
            sql.AppendLine("FROM")

            If Me._selectGroup = enumGroup.Syurou Then
                sql.AppendLine("  M_グループ就労")
            Else
                sql.AppendLine("  M_グループ")
            End If

            sql.AppendLine("WHERE")
            ' These two conditions always apply, with or without search text.
            sql.AppendLine("  Code < 0")
            sql.AppendLine("  AND 表示順番 = 0")

            If StrSearch <> "" Then
                ' Doubling quotes keeps the text inside the literal, e.g. a'b becomes '%a''b%'. A
                ' percent sign or underscore typed by the user still acts as a LIKE wildcard.
                sql.AppendLine("  AND グループ名 LIKE '%" & StrSearch.Replace("'", "''") & "%'")
            End If

            sql.AppendLine("ORDER BY")
            sql.AppendLine("  種別")

            Dim rs As New ADODB.Recordset
            ' Opened forward-only and read-only, since rows are read once, front to back.
            rs.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Try
                ' Painting is suspended while rows are cleared and added. The inner Finally turns
                ' it back on and repaints even if reading fails.
                SetRedraw(gridGroup.Handle, 0)
                gridGroup.Rows.Clear()
                Try
                    Do While Not rs.EOF

                        Dim newRow As New DataGridViewRow()

                        newRow.CreateCells(gridGroup)
                        ' Cells are addressed by enumGrid index, matching the column order.
                        newRow.Cells(enumGrid.Code).Value = rs.Fields("Code").Value
                        newRow.Cells(enumGrid.Name).Value = rs.Fields("グループ名").Value
                        gridGroup.Rows.Add(newRow)
                        rs.MoveNext()

                    Loop
                Finally
                    SetRedraw(gridGroup.Handle, 1)
                    gridGroup.Refresh()
                End Try
            Finally
                ' The recordset is closed even when filling the grid throws. The outer Finally
                ' then restores the cursor.
                rs.Close()
            End Try
        Finally
            Me.Cursor = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' キャンセルボタンクリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ButtonCancel_Click(sender As Object, e As EventArgs) Handles ButtonCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    ''' <summary>
    ''' 選択ボタンクリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub comClose_Click(sender As Object, e As EventArgs) Handles comClose.Click

        ' CurrentCell is Nothing when no cell is current, e.g. an empty grid.
        If gridGroup.CurrentCell IsNot Nothing Then

            _groupCode = CInt(gridGroup.Rows(gridGroup.CurrentCell.RowIndex).Cells(enumGrid.Code).Value)

            ' Setting DialogResult closes the modal form with OK.
            Me.DialogResult = Windows.Forms.DialogResult.OK

        Else
            MessageBox.Show(Me, "集計を選択してください。", Me.Text, _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' キー入力時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub frmRptSearch_KeyPress(sender As Object, e As KeyPressEventArgs) Handles Me.KeyPress

        '<ESC>キーでキャンセル
        If e.KeyChar = ChrW(Keys.Escape) Then
            ' Goes through the Cancel button's handler so both paths end the same way.
            Me.ButtonCancel.PerformClick()
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' 絞込クリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub ButtonSearch_Click(sender As System.Object, e As System.EventArgs) Handles ButtonSearch.Click

        ' Trimming turns whitespace-only input into an unfiltered reload.
        ViewGroup(TextBoxSearch.Text.Trim)

    End Sub

    ''' <summary>
    ''' 行番号描画
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub gridGroup_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles gridGroup.CellPainting

        Dim grid As DataGridView = CType(sender, DataGridView)
        ' A negative column index is the row header; requiring RowIndex >= 0 skips the column
        ' header.
        If e.ColumnIndex < 0 And e.RowIndex >= 0 Then

            ' Draws the default header first so the number is laid over its normal background.
            e.Paint(e.ClipBounds, DataGridViewPaintParts.All)

            Dim rectAdjust As Rectangle = e.CellBounds
            ' Shrinks the rectangle by 4 px on each side horizontally and 2 px vertically, so text
            ' stays off the border.
            rectAdjust.Inflate(-4, -2)

            ' Row numbers are 1-based: row index 0 shows "1".
            TextRenderer.DrawText(e.Graphics, _
               (e.RowIndex + 1).ToString(), _
                e.CellStyle.Font, _
                rectAdjust, _
                e.CellStyle.ForeColor, _
                TextFormatFlags.Right Or TextFormatFlags.VerticalCenter)

            ' Marks the cell painted so the default drawing does not overwrite the number.
            e.Handled = True

        End If

    End Sub

    ''' <summary>
    ''' テキストキー入力時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub TextBoxSearch_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxSearch.KeyPress

        '<Enter>キーで検索
        If e.KeyChar = ChrW(Keys.Enter) Then
            Me.ButtonSearch.PerformClick()
            ' Handled suppresses the Enter key's default handling in the text box.
            e.Handled = True
        End If


    End Sub

    ''' <summary>
    ''' グリッドダブルクリック時
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub gridGroup_CellDoubleClick(sender As Object, e As DataGridViewCellEventArgs) Handles gridGroup.CellDoubleClick
        ' Reuses the select button's logic, including the check for a current cell.
        Me.comClose.PerformClick()
    End Sub
End Class
