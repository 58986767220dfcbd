' Shows the journal-entry templates stored in M_仕訳事例 in a two-column grid, and lets the user
' narrow them by the first kana of フリガナ, delete one, or copy its lines out. Every reload goes
' through ViewFlexGrid, which rebuilds the columns with SetGridCaption and then refills the rows;
' it runs on load, whenever a kana option becomes checked, and after a delete. Deleting and
' copying both take the selected row's first cell as the template key, which matches コード in M_仕訳事例
' and Index in M_仕訳事例Sub. Copying fills the shared PubStrData array with one row per template line
' and then closes the form, whether it starts from the button or from a double-click.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Friend Class frmIpt_Shiwake_View
	Inherits System.Windows.Forms.Form
    '--------------------------------------------------------------------------------
    '   関数定義
    '--------------------------------------------------------------------------------
	
    '********************************************************************************
    '*　処理概要　:　ボタンイベント(閉じる)
    '*  引き数　　:　1.オブジェクト
    '*　　　　　　:　2.イベント引数
    '*  戻り値　　:  なし
    '*  機能説明　:　画面を閉じる
    '********************************************************************************
    Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
        ' Closes without writing anything to PubStrData.
        Me.Close()
    End Sub
    '********************************************************************************
    '*　処理概要　:　Flex 表示設定
    '*  戻り値　　:  なし
    '*  機能説明　:　
    '********************************************************************************
    Private Sub ViewFlexGrid()

        ' Holds the index of the grid row just added, as returned by Rows.Add.
        Dim intSt As Short
        Dim rsrdSql As ADODB.Recordset

        ' Holds halfwidth katakana ranges for the LIKE filter, indexed by the checked kana option;
        ' slot 0 is never read because option 0 means no filter.
        Dim strKey() As String = New String() {Nothing, _
                       "ｱ-ｵ", "ｶ-ｺﾞ", _
                       "ｻ-ｿﾞ", _
                       "ﾀ-ﾄﾞ", _
                       "ﾅ-ﾉ", _
                       "ﾊ-ﾎﾞ", _
                       "ﾏ-ﾓ", _
                       "ﾔ-ﾖ", "ﾗ-ﾛ", "ﾜ"}
        Dim intStart As Short = 0

        ' If no option is checked, intStart stays 0 and every template is listed.
        If _optKana_0.Checked = True Then
            intStart = 0
        ElseIf _optKana_1.Checked = True Then
            intStart = 1
        ElseIf _optKana_2.Checked = True Then
            intStart = 2
        ElseIf _optKana_3.Checked = True Then
            intStart = 3
        ElseIf _optKana_4.Checked = True Then
            intStart = 4
        ElseIf _optKana_5.Checked = True Then
            intStart = 5
        ElseIf _optKana_6.Checked = True Then
            intStart = 6
        ElseIf _optKana_7.Checked = True Then
            intStart = 7
        ElseIf _optKana_8.Checked = True Then
            intStart = 8
        ElseIf _optKana_9.Checked = True Then
            intStart = 9
        ElseIf _optKana_10.Checked = True Then
            intStart = 10
        End If

        ' Drawing is suspended while the grid is rebuilt; the outer Finally turns it back on and
        ' refreshes even when the query throws.
        Call SetRedraw(grdShiwake.Handle, 0) '画面描画停止 

        Try


            With grdShiwake
                ' Rebuilding the columns also empties the rows, so each reload starts from a blank
                ' grid.
                Call SetGridCaption()

                Dim Sql As New System.Text.StringBuilder

                ' Option 0 lists every template; either branch sorts by コード so the grid order is
                ' stable across reloads.
                If intStart = 0 Then
                    Sql.AppendLine("SELECT")
                    Sql.AppendLine("  *")
                    Sql.AppendLine("FROM")
                    Sql.AppendLine("  M_仕訳事例")
                    Sql.AppendLine("ORDER BY")
                    Sql.AppendLine("  コード")
                Else
                    Sql.AppendLine("SELECT")
                    Sql.AppendLine("  *")
                    Sql.AppendLine("FROM")
                    Sql.AppendLine("  M_仕訳事例")
                    Sql.AppendLine("WHERE")
                    ' For example, _optKana_2 gives フリガナ LIKE '[ｶ-ｺﾞ]%', which keeps only names
                    ' whose first character falls in that bracketed range.
                    Sql.AppendLine("  フリガナ LIKE '[" & strKey(intStart) & "]%'")
                    Sql.AppendLine("ORDER BY")
                    Sql.AppendLine("  コード")
                End If

                rsrdSql = New ADODB.Recordset
                ' A forward-only, read-only cursor is enough because each row is read once, in
                ' order, and only copied into the grid.
                rsrdSql.Open(Sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                Try

                    If rsrdSql.EOF = False Then
                        Do Until rsrdSql.EOF

                            Dim row As New DataGridViewRow()
                            row.CreateCells(Me.grdShiwake)

                            ' Rows.Add returns the new row's index, which the next two lines use
                            ' to address its cells.
                            intSt = .Rows.Add(row)

                            ' Column 0 holds コード, which the delete and copy handlers read back as
                            ' the key; a null code becomes "" and then fails their IsNumeric
                            ' check.
                            .Item(0, intSt).Value = IIf(IsDBNull(rsrdSql.Fields("コード").Value), "", rsrdSql.Fields("コード").Value)
                            .Item(1, intSt).Value = IIf(IsDBNull(rsrdSql.Fields("説明").Value), "", rsrdSql.Fields("説明").Value)

                            rsrdSql.MoveNext()
                        Loop

                    End If
                Finally
                    ' The recordset is closed even if filling the grid throws.
                    rsrdSql.Close()
                End Try


                ' This keeps the current font family at size 9 for the whole grid, and it stops
                ' the user from resizing columns or rows.
                grdShiwake.DefaultCellStyle.Font = New Font(grdShiwake.DefaultCellStyle.Font.FontFamily, 9)
                grdShiwake.AllowUserToResizeColumns = False
                grdShiwake.AllowUserToResizeRows = False

            End With
        Finally
            Call SetRedraw(grdShiwake.Handle, 1) '画面描画開始
            grdShiwake.Refresh()
        End Try
    End Sub

    '********************************************************************************
    '*　処理概要　:　グリッドの列見出しを設定する
    '*  戻り値　　:  なし
    '*  機能説明　:
    '********************************************************************************
    Private Sub SetGridCaption()

        ' Columns are dropped and re-added on every reload, so their headers, widths and fonts are
        ' always reset to the values below.
        grdShiwake.Columns.Clear()

        Try
            Dim txt As DataGridViewColumn

            With grdShiwake
                txt = New DataGridViewTextBoxColumn
                txt.HeaderText = "No."
                ' The 30-pixel, right-aligned No. column holds the template code; the 580-pixel
                ' column holds 説明.
                txt.Width = 30
                txt.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                txt.DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)
                .Columns.Add(txt)

                txt = New DataGridViewTextBoxColumn
                txt.HeaderText = "説     明"
                txt.Width = 580
                txt.DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)
                .Columns.Add(txt)
            End With

        Finally
            grdShiwake.ResumeLayout()
        End Try

    End Sub

    '********************************************************************************
    '*　処理概要　:　ボタン(削除)押下
    '*  引き数　　:　1.オブジェクト
    '*　　　　　　:　2.イベント引数
    '*  戻り値　　:  なし
    '*  機能説明　:
    '********************************************************************************
    Private Sub comDel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comDel.Click

        Dim intMsg As Object

        '行が選択されていなければ帰る
        If grdShiwake.CurrentRow Is Nothing Then Exit Sub

        '数値以外なら帰る
        If Not IsNumeric(grdShiwake(0, grdShiwake.CurrentRow.Index).Value) Then Exit Sub

        '仕訳事例Key を退避
        Dim intKey As Integer
        ' Option Strict Off converts the cell value implicitly; the IsNumeric check above keeps
        ' text such as "" out, while "12" becomes 12.
        intKey = grdShiwake(0, grdShiwake.CurrentRow.Index).Value

        ' Anything except Yes ends the handler without touching the database.
        intMsg = MsgBox("仕訳事例 No." & intKey & " を削除します。よろしいですか？", MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, Me.Text)
        If intMsg = MsgBoxResult.No Then Exit Sub

        ' The template and its lines are deleted in one transaction, so neither is left without
        ' the other. On any error the transaction is rolled back, the error is shown, and the grid
        ' is not reloaded.
        DB.BeginTrans()
        Try

            Dim Sql As System.Text.StringBuilder

            Sql = New System.Text.StringBuilder
            Sql.AppendLine("DELETE")
            Sql.AppendLine("FROM")
            Sql.AppendLine("  M_仕訳事例")
            Sql.AppendLine("WHERE")
            ' The key is the number from the grid, concatenated directly into the statement.
            Sql.AppendLine("  コード = " & intKey)
            DB.Execute(Sql.ToString)

            Sql = New System.Text.StringBuilder
            Sql.AppendLine("DELETE")
            Sql.AppendLine("FROM")
            Sql.AppendLine("  M_仕訳事例Sub")
            Sql.AppendLine("WHERE")
            ' Template lines are matched on their Index column, which carries the parent
            ' template's コード.
            Sql.AppendLine("  Index = " & intKey)
            DB.Execute(Sql.ToString)

            DB.CommitTrans()
            ' The reload keeps the kana option that is still checked, so the grid shows the same
            ' filter without the deleted row.
            ViewFlexGrid()

        Catch ex As Exception
            DB.RollbackTrans()
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try

    End Sub

    '********************************************************************************
    '*　処理概要　:　ボタンイベント(伝票に追加)
    '*  引き数　　:　1.オブジェクト
    '*　　　　　　:　2.イベント引数
    '*  戻り値　　:  なし
    '*  機能説明　:　伝票に追加ボタン押下処理
    '********************************************************************************
    Private Sub comWriteDenpyo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comWriteDenpyo.Click
        Dim rsrdSql As ADODB.Recordset
        Dim intSt As Short

        '行が選択されていなければ帰る
        If grdShiwake.CurrentRow Is Nothing Then Exit Sub

        '数値以外なら帰る
        If Not IsNumeric(grdShiwake(0, grdShiwake.CurrentRow.Index).Value) Then Exit Sub

        '仕訳事例Key を退避
        Dim intKey As Integer
        ' Uses the same key and guards as the delete handler.
        intKey = grdShiwake(0, grdShiwake.CurrentRow.Index).Value

        Dim Sql As System.Text.StringBuilder
        Sql = New System.Text.StringBuilder
        Sql.AppendLine("SELECT")
        Sql.AppendLine("  *")
        Sql.AppendLine("FROM")
        Sql.AppendLine("  M_仕訳事例Sub")
        Sql.AppendLine("WHERE")
        ' Fetches every line of the chosen template; with no ORDER BY, lines land in PubStrData in
        ' the order the recordset returns them.
        Sql.AppendLine("  Index = " & intKey)

        rsrdSql = New ADODB.Recordset
        rsrdSql.Open(Sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockPessimistic)

        Try
            If rsrdSql.EOF = False Then

                ' Each template line fills one PubStrData row, starting at row 0.
                intSt = 0
                Do Until rsrdSql.EOF

                    ' Columns 0 to 6 describe the debit side: fixed code, account code, account
                    ' name looked up for the current BusinessType, tax category, tax rate, tax
                    ' amount and amount.
                    PubStrData(intSt, 0) = IIf(IsDBNull(rsrdSql.Fields("借方固定コード").Value), "", rsrdSql.Fields("借方固定コード").Value)
                    PubStrData(intSt, 1) = IIf(IsDBNull(rsrdSql.Fields("借方科目コード").Value), "", rsrdSql.Fields("借方科目コード").Value)
                    PubStrData(intSt, 2) = GetKanjyouName(rsrdSql.Fields("借方固定コード").Value, BusinessType)
                    ' A missing tax category becomes "0" rather than "", unlike the other text
                    ' fields.
                    PubStrData(intSt, 3) = IIf(IsDBNull(rsrdSql.Fields("借方税区分").Value), "0", rsrdSql.Fields("借方税区分").Value)
                    PubStrData(intSt, 4) = IIf(IsDBNull(rsrdSql.Fields("借方税率").Value), "", rsrdSql.Fields("借方税率").Value)

                    ' The amount is stored comma-grouped, for example 10000 becomes "10,000".
                    PubStrData(intSt, 6) = IIf(IsDBNull(rsrdSql.Fields("借方金額").Value), "", VB6.Format(rsrdSql.Fields("借方金額").Value, "#,###,###,##0"))

                    ' Tax is computed only when both rate and amount are present: "10,000" read
                    ' back by CDbl times a rate of "0.1" gives 1000, stored as "1,000"; otherwise
                    ' it is "0".
                    If PubStrData(intSt, 4) <> "" And PubStrData(intSt, 6) <> "" Then
                        PubStrData(intSt, 5) = Format(CDbl(PubStrData(intSt, 6)) * CDbl(PubStrData(intSt, 4)), "#,##0")
                    Else
                        PubStrData(intSt, 5) = "0"
                    End If

                    ' Columns 7 to 13 mirror columns 0 to 6 for the credit side, using the 貸方
                    ' fields.
                    PubStrData(intSt, 7) = IIf(IsDBNull(rsrdSql.Fields("貸方固定コード").Value), "", rsrdSql.Fields("貸方固定コード").Value)
                    PubStrData(intSt, 8) = IIf(IsDBNull(rsrdSql.Fields("貸方科目コード").Value), "", rsrdSql.Fields("貸方科目コード").Value)
                    PubStrData(intSt, 9) = GetKanjyouName(rsrdSql.Fields("貸方固定コード").Value, BusinessType)
                    PubStrData(intSt, 10) = IIf(IsDBNull(rsrdSql.Fields("貸方税区分").Value), "0", rsrdSql.Fields("貸方税区分").Value)
                    PubStrData(intSt, 11) = IIf(IsDBNull(rsrdSql.Fields("貸方税率").Value), "", rsrdSql.Fields("貸方税率").Value)

                    PubStrData(intSt, 13) = IIf(IsDBNull(rsrdSql.Fields("貸方金額").Value), "", VB6.Format(rsrdSql.Fields("貸方金額").Value, "#,###,###,##0"))

                    If PubStrData(intSt, 11) <> "" And PubStrData(intSt, 13) <> "" Then
                        PubStrData(intSt, 12) = Format(CDbl(PubStrData(intSt, 13)) * CDbl(PubStrData(intSt, 11)), "#,##0") '消費税計算
                    Else
                        PubStrData(intSt, 12) = "0"
                    End If

                    ' Column 14 carries 摘要; columns 18 and 19 carry the debit and credit 予算執行者ID.
                    PubStrData(intSt, 14) = IIf(IsDBNull(rsrdSql.Fields("摘要").Value), "", rsrdSql.Fields("摘要").Value)

                    PubStrData(intSt, 18) = IIf(IsDBNull(rsrdSql.Fields("借方予算執行者ID").Value), "", rsrdSql.Fields("借方予算執行者ID").Value)
                    PubStrData(intSt, 19) = IIf(IsDBNull(rsrdSql.Fields("貸方予算執行者ID").Value), "", rsrdSql.Fields("貸方予算執行者ID").Value)

                    '借方に自動仕訳で出金が無い場合はフラグ変更
                    If IsNumeric(PubStrData(intSt, 0)) = True Then
                        Sql = New System.Text.StringBuilder
                        Sql.AppendLine("SELECT")
                        Sql.AppendLine("  M_科目.事業区分,")
                        Sql.AppendLine("  M_自動仕訳.OUT固定コード_L")
                        Sql.AppendLine("FROM")
                        Sql.AppendLine("  (M_自動仕訳 INNER JOIN M_科目 ON M_自動仕訳.OUT固定コード_L = M_科目.固定コード)")
                        Sql.AppendLine("WHERE")
                        Sql.AppendLine("  M_科目.事業区分 = " & BusinessType.ToString)
                        ' The fixed code has passed IsNumeric, so it is concatenated unquoted as a
                        ' number.
                        Sql.AppendLine("  AND M_自動仕訳.OUT固定コード_L = " & PubStrData(intSt, 0))

                        Dim rs As ADODB.Recordset
                        rs = New ADODB.Recordset

                        rs.Open(Sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
                        Try
                            If rs.EOF = False Then
                                PubStrData(intSt, 15) = 1
                            End If
                        Finally
                            rs.Close()
                        End Try
                    End If

                    '貸方に自動仕訳で出金が無い場合はフラグ変更
                    If IsNumeric(PubStrData(intSt, 7)) = True Then
                        Sql = New System.Text.StringBuilder
                        Sql.AppendLine("SELECT")
                        Sql.AppendLine("  M_科目.事業区分,")
                        Sql.AppendLine("  M_自動仕訳.OUT固定コード_R")
                        Sql.AppendLine("FROM")
                        Sql.AppendLine("  (M_自動仕訳 INNER JOIN M_科目 ON M_自動仕訳.OUT固定コード_R = M_科目.固定コード)")
                        Sql.AppendLine("WHERE")
                        Sql.AppendLine("  M_科目.事業区分 = " & BusinessType.ToString)
                        Sql.AppendLine("  AND M_自動仕訳.OUT固定コード_R = " & PubStrData(intSt, 7))

                        Dim rs As ADODB.Recordset
                        rs = New ADODB.Recordset

                        rs.Open(Sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
                        Try
                            If rs.EOF = False Then
                                PubStrData(intSt, 15) = 1
                            End If
                        Finally
                            rs.Close()
                        End Try
                    End If

                    intSt = intSt + 1

                    rsrdSql.MoveNext()
                Loop
            End If
        Finally
            rsrdSql.Close()
        End Try
        ' The form closes once the lines are copied, including when the template has no lines.
        Close()

    End Sub

    '********************************************************************************
    '*　処理概要　:　フォームイベント(Form_Load)
    '*  引き数　　:　1.オブジェクト
    '*　　　　　　:　2.イベント引数
    '*  戻り値　　:  なし
    '*  機能説明　:　フォームロード処理
    '********************************************************************************
    Private Sub frmIpt_Shiwake_View_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Appends the name returned by GetKeiriName to the window title.
        Text = Text & " - " & GetKeiriName()

        PanelTop.BackColor = System.Drawing.SystemColors.Control
        ' Starts with the option that lists all templates.
        _optKana_0.Checked = True
        Call ViewFlexGrid()
    End Sub
    ''' <summary>
    ''' 仕訳事例確定処理
    ''' </summary>
    ''' <param name="eventSender"></param>
    ''' <param name="eventArgs"></param>
    ''' <remarks></remarks>
    Private Sub grdShiwake_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles grdShiwake.DoubleClick

        ' Double-clicking a row runs the same guards and copy as the add-to-slip button.
        Call comWriteDenpyo_Click(comWriteDenpyo, New System.EventArgs())

    End Sub
    ''' <summary>
    ''' カナ選択時のイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub optKana_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles _optKana_10.CheckedChanged, _optKana_9.CheckedChanged, _optKana_8.CheckedChanged, _optKana_7.CheckedChanged, _
                _optKana_6.CheckedChanged, _optKana_5.CheckedChanged, _optKana_4.CheckedChanged, _optKana_3.CheckedChanged, _
                _optKana_2.CheckedChanged, _optKana_1.CheckedChanged, _optKana_0.CheckedChanged
        Dim rad As RadioButton = CType(sender, RadioButton)
        ' CheckedChanged fires for both the button losing the check and the one gaining it;
        ' testing Checked makes each switch reload the grid only once.
        If (rad.Checked) Then
            ViewFlexGrid()
        End If

    End Sub
    ''' <summary>
    ''' フォームの移動
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmIpt_Shiwake_View_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move

        'フォームの移動制御部
        If Not Me.Owner Is Nothing AndAlso Me.Owner.Name = "frmIpt_Denpyo" Then
            ' When the owner form is frmIpt_Denpyo, matched by its Name, its framDenpyou panel is
            ' repainted every time this form moves.
            Dim form As frmIpt_Denpyo = CType(Me.Owner, frmIpt_Denpyo)
            form.framDenpyou.Refresh()
        End If
    End Sub
End Class
