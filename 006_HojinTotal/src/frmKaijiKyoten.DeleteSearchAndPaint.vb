' Maintains rows of the K_開示拠点 table and drives several grids and controls of this form. Deleting
' a row by Code also renumbers the 表示順番 of later rows within the current 種別, while a separate
' cleanup removes rows with a positive Code and a 表示順番 below 1. The classification combo box works
' as a pair of handlers. Its Enter handler records the selection as BeforeKaijiBunrui, and the
' commit handler asks ChangeKaijiBunrui for confirmation before it writes 分類 to the header row,
' reloads GroupGrid and reshapes EditGrid through SetNaibuTorihikiGrid. The search, key and paint
' handlers reload GroupGrid only when the text changes, turn Enter into a button press or focus
' move, and draw icons, borders and owner-drawn combo items.
Option Strict On

Imports ADODB
Imports System.Text

Partial Friend Class frmKaijiKyoten
    Inherits System.Windows.Forms.Form

#Region " Windows フォーム デザイナで生成されたコード "
#End Region

    '編集グリッド内部情報
    Private Structure COL_INFOMATION
        Dim ColCode As String
        Dim ColName As String
        Dim ColBreakedown As String
    End Structure

    '動作モード

    Private Enum enumMoveButton
        Left
        Right
    End Enum


    ''' <summary>
    ''' Opens a forward-only, read-only cursor only to test whether any row matches. The DELETE with
    ''' the same WHERE clause and the message run only when one exists, so nothing is shown when
    ''' there are no such rows. The reader is closed in Finally even if the DELETE fails.
    ''' </summary>
    Private Sub GroupDataDelete()

        Dim rs As Recordset
        Dim cmd As Command
        Dim sql As New StringBuilder

        sql.AppendLine("SELECT")
        sql.AppendLine(" *")
        sql.AppendLine("FROM")
        sql.AppendLine(" K_開示拠点")
        sql.AppendLine("WHERE")
        sql.AppendLine("  Code > 0 ")
        sql.AppendLine("  AND 表示順番 < 1 ")
        rs = New Recordset
        rs.Open(sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Try
            If rs.EOF = False Then

                sql = New StringBuilder
                sql.AppendLine("DELETE")
                sql.AppendLine("FROM")
                sql.AppendLine("  K_開示拠点")
                sql.AppendLine("WHERE")
                sql.AppendLine("  Code > 0 ")
                sql.AppendLine(" AND 表示順番 < 1 ")
                cmd = New Command
                cmd.ActiveConnection = DB
                cmd.CommandText = sql.ToString
                cmd.Execute()

                MessageBox.Show(Me, "不明な設定がありましたので削除しました。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Finally
            rs.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Deletes the row with the given Code, then closes the gap it leaves in 表示順番 and redisplays
    ''' EditGrid with the cell in column Col_i of the first row selected. The sort order must be
    ''' read before the DELETE, because the row is gone afterwards. When no row has that Code,
    ''' SortOrder stays 0 and renumbering starts at 1.
    ''' </summary>
    Private Sub ColDelete(ByVal Code As Integer, ByVal Col_i As Integer)

        Dim rs As Recordset
        Dim cmd As Command
        Dim sql As New StringBuilder
        Dim SortOrder As Integer
        Dim GroupMAXSortOrder As Integer
        Dim i As Integer

        'ソートオーダーの取り出し'
        sql.AppendLine("SELECT")
        sql.AppendLine("  表示順番")
        sql.AppendLine("FROM")
        sql.AppendLine("  K_開示拠点")
        sql.AppendLine("WHERE")
        sql.AppendLine("  Code = " & Code)
        rs = New Recordset
        rs.Open(sql.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Try
            If rs.EOF = False Then
                SortOrder = CInt(rs.Fields("表示順番").Value)
            End If
        Finally
            rs.Close()
            rs = Nothing
        End Try

        'その他のMAXページ'
        GroupMAXSortOrder = MGroupMAXPage()

        '指定列を削除'
        sql = New StringBuilder
        sql.AppendLine("DELETE")
        sql.AppendLine("FROM")
        sql.AppendLine("  K_開示拠点")
        sql.AppendLine("WHERE")
        sql.AppendLine("  Code = " & Code)

        cmd = New Command
        cmd.ActiveConnection = DB
        cmd.CommandText = sql.ToString
        cmd.Execute()

        '削除した後から全てのソートオーダーを-1する'
        sql = New StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  表示順番")
        sql.AppendLine("FROM")
        sql.AppendLine("  K_開示拠点")
        sql.AppendLine("WHERE")
        sql.AppendLine("  種別 = " & EditCodeType)
        sql.AppendLine("  AND 種別=" & EditCodeType.ToString())
        rs = New Recordset
        rs.Open(sql.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' Each pass filters the open recordset to one 表示順番 value and lowers the current matching
        ' row by one. For example, deleting the row at 3 with an upper value of 6 runs i = 4 and
        ' 5, moving 4 to 3 and then 5 to 4. Going upward means the value a row moves into has
        ' already been vacated.
        For i = SortOrder + 1 To GroupMAXSortOrder - 1
            rs.Filter = "表示順番 = " & i
            If rs.EOF = False Then
                rs.Fields("表示順番").Value = CInt(rs.Fields("表示順番").Value) - 1
                rs.Update()
            End If
        Next
        rs.Close()
        rs = Nothing

        EditGrid.Item(Col_i, 0).Selected = True
        EditGridView(CStr(EditCodeType))

    End Sub

    Private Sub EditGrid_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditGrid.Enter
        Dim dg As DataGridView = CType(sender, DataGridView)
        Dim clm As DataGridViewColumn

        ' Turns off header-click sorting every time the grid gains focus, so clicking a header
        ' cannot reorder the rows on display.
        For Each clm In dg.Columns
            clm.SortMode = DataGridViewColumnSortMode.NotSortable
        Next clm

    End Sub

    Private Sub PanelSyukeiTitle_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelSyukeiTitle.Paint
        ' Draws a raised 3D edge around the area being repainted, which is e.ClipRectangle rather
        ' than the whole panel bounds.
        ControlPaint.DrawBorder3D(e.Graphics, e.ClipRectangle, Border3DStyle.Raised)
    End Sub

    Private Sub PanelSyuukei_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelSyuukei.Paint
        ' Same raised edge as the title panel, drawn around the repainted area.
        ControlPaint.DrawBorder3D(e.Graphics, e.ClipRectangle, Border3DStyle.Raised)
    End Sub

    '検索ボタンを押した場合
    Private Sub ButtonSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSearch.Click
        Dim strSearch As String

        strSearch = Me.TextBoxSearch.Text.Trim

        ' Skips the GroupGrid reload when the trimmed text equals the last searched text, so
        ' searching " abc" after "abc" does nothing. BeforeSearch is updated either way.
        If Me.BeforeSearch <> strSearch Then
            GroupGridDisp(strSearch)
        End If

        Me.BeforeSearch = strSearch

    End Sub

    '検索テキストでEnterを押した場合
    Private Sub TextBoxSearch_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxSearch.KeyPress

        ' Enter runs the same path as the search button, and Handled stops the text box from
        ' processing the key itself.
        If e.KeyChar = ChrW(Keys.Enter) Then
            ButtonSearch.PerformClick()
            e.Handled = True
        End If

    End Sub

    Private Sub ButtonserviceSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim frm As frmKaijiServiceList

        ' Opens the list form as a modal dialog owned by this form.
        frm = New frmKaijiServiceList()
        If frm.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
        End If

    End Sub

    Private Sub txtColTitle2_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtColTitle2.Leave

    End Sub

    'グリッドのセルが描画される前に発生します。'
    Private Sub GroupGrid_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles GroupGrid.CellFormatting
        Dim grid As DataGridView = CType(sender, DataGridView)
        ' Only column 1 is replaced: its stored value becomes an icon image. Values 1 to 4 each
        ' pick a specific resource, and any other number, text or null gets none_item. CInt
        ' rounds, so 2.6 shows the icon for 3. FormattingApplied tells the grid that no further
        ' conversion is needed.
        If e.ColumnIndex = 1 Then

            If IsNumeric(e.Value) Then
                Select Case CInt(e.Value)
                    Case 1
                        e.Value = My.Resources.icon_syafuku
                        e.FormattingApplied = True
                    Case 2
                        e.Value = My.Resources.icon_koueki
                        e.FormattingApplied = True
                    Case 3
                        e.Value = My.Resources.icon_syueki
                        e.FormattingApplied = True
                    Case 4
                        e.Value = My.Resources.icon_naibu
                        e.FormattingApplied = True
                    Case Else
                        e.Value = My.Resources.none_item
                        e.FormattingApplied = True
                End Select
            Else
                e.Value = My.Resources.none_item
                e.FormattingApplied = True
            End If
        End If

    End Sub

    ''' <summary>
    ''' Owner-draws each entry so its text is vertically centred in the item bounds.
    ''' </summary>
    Private Sub ComboBoxKaijiBunrui_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ComboBoxKaijiBunrui.DrawItem
        Dim font As Font
        Dim foreBrush As SolidBrush
        Dim fontHeight As Single
        Dim text As String
        Dim comboBox As ComboBox

        e.DrawBackground()
        comboBox = CType(sender, ComboBox)

        ' Index -1 means the edit portion is drawn with no list item, so the combo's own Text is
        ' used.
        If e.Index > -1 Then
            text = comboBox.Items.Item(e.Index).ToString()

        Else
            '描画するアイテムがない場合DropDownStyleが"DropDown(手動入力有り)"時
            text = comboBox.Text
        End If
        ' Only the name and size are copied, so a bold or italic style set on the combo is not
        ' used here. The font and brush are created on every call and disposed after drawing.
        font = New Font(comboBox.Font.Name, comboBox.Font.Size)

        foreBrush = New SolidBrush(e.ForeColor)

        ' The offset is half of the leftover height; for example, bounds 20 high and text 14 high
        ' give 3.
        fontHeight = (e.Bounds.Height - e.Graphics.MeasureString(text, font).Height) / 2
        e.Graphics.DrawString(text, font, foreBrush, e.Bounds.X, e.Bounds.Y + fontHeight)

        font.Dispose()
        foreBrush.Dispose()
        e.DrawFocusRectangle()

    End Sub

    ''' <summary>
    ''' Returns True unless the user declines a change away from a previous classification whose
    ''' Data is 1 to 4. With no prior value in that range, or no change, no question is asked. The
    ''' question defaults to No. On No, the combo is set back to BeforeKaijiBunrui and False is
    ''' returned so the caller stops.
    ''' </summary>
    Private Function ChangeKaijiBunrui() As Boolean
        Dim msg As String
        Dim selection As ModuleComboBox.ComboItem
        ChangeKaijiBunrui = True
        If Me.BeforeKaijiBunrui.Data >= 1 _
         AndAlso Me.BeforeKaijiBunrui.Data <= 4 Then
            ' A fresh item stands for no selection, so the comparison below still has an item to
            ' read.
            selection = New ModuleComboBox.ComboItem
            If ComboBoxKaijiBunrui.SelectedIndex >= 0 Then
                selection = DirectCast(ComboBoxKaijiBunrui.SelectedItem, ModuleComboBox.ComboItem)
            End If
            If Me.BeforeKaijiBunrui.Data <> selection.Data Then
                msg = ("拠点の分類を変更されようとしています。" & vbCrLf & "変更してもよろしいですか？" & vbCrLf & _
                "　　変更前：" & Me.BeforeKaijiBunrui.Text & vbCrLf & _
                "　　変更後：" & selection.Text)
                If MessageBox.Show(Me, msg, Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    ComboBoxKaijiBunrui.SelectedItem = Me.BeforeKaijiBunrui
                    ChangeKaijiBunrui = False
                End If
            End If
        End If

    End Function

    '内部取引グリッド処理
    Private Sub ComboBoxKaijiBunrui_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxKaijiBunrui.SelectionChangeCommitted

        ' Saves the newly chosen classification into the 分類 column of the header row for the
        ' current 種別, reloads GroupGrid when the stored value actually changed, then adapts
        ' EditGrid. Nothing is saved when EditCodeType is 0, the group name is blank, or the user
        ' declines in ChangeKaijiBunrui.
        EditGrid.MultiSelect = False

        Dim Value As String
        Dim Cansell As Boolean
        Cansell = False

        Dim Col_i As Integer
        Dim rs As Recordset
        Dim sql As StringBuilder
        Dim RowIndex As Integer
        Dim Code As Integer

        Dim bChage As Boolean = False

        If EditCodeType = 0 Then
            Exit Sub
        End If
        If Trim(cmbGroupName.Text) = "" Then
            Col_i = MsgBox("拠点名は必ず設定して下さい。", MsgBoxStyle.Critical, Me.Text)
            cmbGroupName.Focus()
            Exit Sub
        End If

        If ChangeKaijiBunrui() = False Then
            '変更しない
            Exit Sub
        End If

        sql = New StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  *")
        sql.AppendLine("FROM")
        sql.AppendLine("  K_開示拠点")
        sql.AppendLine("WHERE")
        ' The header row is keyed by the negative of EditCodeType with 表示順番 0; for example,
        ' EditCodeType 5 looks for Code -5.
        sql.AppendLine("  Code = " & (EditCodeType * -1))
        sql.AppendLine("  AND 種別 = " & EditCodeType)
        sql.AppendLine("  AND 表示順番 = 0")
        rs = New Recordset
        rs.Open(sql.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        Try
            If rs.EOF = False Then
                Code = CInt(rs.Fields("種別").Value)
                ' Remembered so the same GroupGrid row can be reselected after the reload below.
                RowIndex = GroupGrid.CurrentRow.Index
            Else
                ' Exit Sub inside Try still runs Finally, so the recordset is closed.
                Exit Sub
            End If

            If IsDBNull(rs.Fields("分類").Value) = False Then
                Value = rs.Fields("分類").Value.ToString
            Else
                Value = ""
            End If

            ' A blank stored value always counts as a change; otherwise it is compared as a number
            ' with the selected item's Data.
            If Value = "" OrElse CDbl(Value) <> DirectCast(ComboBoxKaijiBunrui.Items.Item(ComboBoxKaijiBunrui.SelectedIndex), ModuleComboBox.ComboItem).Data Then
                bChage = True
            End If

            ' When nothing is selected, 0 is stored.
            rs.Fields("分類").Value = If(ComboBoxKaijiBunrui.SelectedIndex < 0, 0, DirectCast(ComboBoxKaijiBunrui.Items.Item(ComboBoxKaijiBunrui.SelectedIndex), ModuleComboBox.ComboItem).Data)
            rs.Update()
        Finally
            rs.Close()
            rs = Nothing
        End Try

        If bChage = True Then
            GroupGridDisp("")
            If Cansell = True Then

                sql = New StringBuilder
                sql.AppendLine("SELECT")
                sql.AppendLine(" COUNT(*) AS READCOUNT")
                sql.AppendLine("FROM")
                sql.AppendLine("  K_開示拠点")
                sql.AppendLine("WHERE")
                sql.AppendLine("  Code < 0")
                sql.AppendLine("  AND 表示順番 = 0")
                rs = New Recordset
                rs.Open(sql.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                Try
                    If rs.EOF = False Then
                        RowIndex = CInt(rs.Fields("READCOUNT").Value) - 1
                    Else
                        RowIndex = 0
                    End If
                Finally
                    rs.Close()
                    rs = Nothing
                End Try
            End If
            ' Reselects column 1 of the remembered row after GroupGridDisp rebuilds the grid.
            GroupGrid.Item(1, RowIndex).Selected = True
        End If
        ' Runs whether or not the value changed, so the grid layout always follows the current
        ' selection.
        SetNaibuTorihikiGrid()

    End Sub

    '内部取引の場合グリッドのタイトルを分類名に変更する。
    '設計上からいうと好ましくない、反面デザイナーで設定するのが面倒な為
    Private Sub SetNaibuTorihikiGrid()
        Dim Bunrui As ModuleComboBox.ComboItem
        ' When the selected item's Data is 4, EditGrid is set to nine columns, columns 2, 5 and 8
        ' take their headers from the first three KaijiBunrui names, and the title boxes and
        ' space-insert button are disabled. Any other selection, or none, re-enables those
        ' controls without touching the columns.
        If ComboBoxKaijiBunrui.SelectedIndex >= 0 Then
            Bunrui = DirectCast(ComboBoxKaijiBunrui.SelectedItem, ModuleComboBox.ComboItem)
            If Bunrui.Data = 4 Then
                If EditGrid.ColumnCount > 9 Then
                    EditGrid.ColumnCount = 9
                Else
                    ' BlankAddIn runs once for each step of 3 from the current count up to 8. For
                    ' example, 3 columns give i = 3 and 6, which is two calls, and 0 columns give
                    ' three calls.
                    For i As Integer = EditGrid.ColumnCount To 8 Step 3
                        BlankAddIn()
                    Next i
                End If

                EditGridWidth(100)
                txtColTitle1.Enabled = False
                txtColTitle2.Enabled = False
                btnSpaceIns.Enabled = False
                For i As Integer = 0 To 2
                    ' i = 0, 1 and 2 map to columns 2, 5 and 8, which need the nine-column layout
                    ' above.
                    EditGrid.Columns(i * 3 + 2).HeaderText = KaijiBunrui(i).BunruiName
                Next i
            Else
                txtColTitle1.Enabled = True
                txtColTitle2.Enabled = True
                btnSpaceIns.Enabled = True
            End If
        Else
            txtColTitle1.Enabled = True
            txtColTitle2.Enabled = True
            btnSpaceIns.Enabled = True
        End If
    End Sub


    '------------------------------------------------------------------------------------
    '機能：Enterを押された時の処理
    '------------------------------------------------------------------------------------
    Private Sub ComboBoxKaijiBunrui_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles ComboBoxKaijiBunrui.KeyPress
        ' In any mode other than MODE_VIEW, Enter selects the third column of the first EditGrid
        ' row and moves focus forward in tab order, wrapping at the end, instead of being handled
        ' by the combo.
        If e.KeyChar = ChrW(Keys.Enter) AndAlso Mode_State <> MODE_VIEW Then

            Me.EditGrid.Item(2, 0).Selected = True
            SelectNextControl(Me.ActiveControl, True, True, True, True)

            e.Handled = True
        End If

    End Sub

    Private Sub ComboBoxKaijiBunrui_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxKaijiBunrui.Enter
        Dim cmb As ComboBox = CType(sender, ComboBox)
        ' Records the selection held when focus arrives, as the baseline that ChangeKaijiBunrui
        ' compares against. Index 0 is treated like no selection, so a change away from the first
        ' entry raises no confirmation.
        If cmb.SelectedIndex > 0 Then
            Me.BeforeKaijiBunrui = DirectCast(cmb.SelectedItem, ModuleComboBox.ComboItem)
        Else
            Me.BeforeKaijiBunrui = New ModuleComboBox.ComboItem
        End If

    End Sub

    Private Sub EditGrid_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles EditGrid.Paint
    End Sub

End Class
