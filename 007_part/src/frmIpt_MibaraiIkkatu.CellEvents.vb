' Handles the editing cycle of the dgMibaraiIkkatu grid and keeps its rows in step with
' updDgvList, whose entries are matched to grid rows through the RowID column. Entering a cell
' opens it for editing. Leaving it commits the edit and, for the GyoshaCode and KamokuCode
' columns, looks the typed code up in M_科目 over the ADODB connection DB, then writes the confirmed
' code and name into the cell, the column to its right and the matching entry. The DenpyoMeisai A
' and B controls are recreated as scratch holders before each lookup or search. The shared field
' _fndRowID must be set before FindRowID is used as a List.Find predicate. Value changes recompute
' the three totals, collect description text for autocomplete and mark the form as modified once
' it has loaded.
Imports ADODB
Imports System.Text
Partial Public Class frmIpt_MibaraiIkkatu
    Inherits System.Windows.Forms.Form

#Region "フィールド"


#End Region

#Region "補完候補"
#End Region

#Region "業者科目検索"

    ''' <summary>
    ''' Fills the current cell from the account search dialog. Fresh scratch controls are assigned
    ''' to SendControl1 to SendControl4 before MeShow, and the chosen fixed code, code and name are
    ''' read back from them afterwards. Nothing is written when the dialog returns 0 or less or
    ''' leaves the fixed code empty.
    ''' </summary>
    Private Sub SetGyoshaKarikata()

        Dim frm As New frmIpt_Kamoku_Search2

        DenpyoMeisai.labelKoteiCodeA = New Label
        DenpyoMeisai.textKanjyoCodeA = New TextBox
        DenpyoMeisai.labelKanjyoNameA = New Label
        DenpyoMeisai.textTaxTypeA = New TextBox

        SendControl1 = DenpyoMeisai.labelKoteiCodeA
        SendControl2 = DenpyoMeisai.textKanjyoCodeA
        SendControl3 = DenpyoMeisai.labelKanjyoNameA
        SendControl4 = DenpyoMeisai.textTaxTypeA

        Dim ret As Integer
        Dim i As Integer

        '科目検索画面を開く
        ret = frm.MeShow(Me, 0, frmIpt_Kamoku_Search2.enumOpenMode.TAISYAKU_MIBARAI)

        If ret > 0 AndAlso DenpyoMeisai.labelKoteiCodeA.Text <> "" Then

            i = 1

            ' Except for KAMOKU_FUSAI_SONOTA_JIGYOU, a name starting with 未払い loses that text; any
            ' other name has every 未払 in it removed instead. The result is then trimmed.
            If CDbl(DenpyoMeisai.labelKoteiCodeA.Text) <> ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_SONOTA_JIGYOU Then
                DenpyoMeisai.labelKanjyoNameA.Text = If(DenpyoMeisai.labelKanjyoNameA.Text.StartsWith("未払い"), DenpyoMeisai.labelKanjyoNameA.Text.Replace("未払い", "").Trim, DenpyoMeisai.labelKanjyoNameA.Text.Replace("未払", "").Trim)
            End If

            dgMibaraiIkkatu.CurrentCell.Value = DenpyoMeisai.textKanjyoCodeA.Text
            ' i is 1, so the name lands in the column immediately to the right of the code column.
            dgMibaraiIkkatu.Item(dgMibaraiIkkatu.CurrentCell.ColumnIndex + i, dgMibaraiIkkatu.CurrentCell.RowIndex).Value = DenpyoMeisai.labelKanjyoNameA.Text

            ' The list entry is found by the RowID cell of the current row, so CLng needs that
            ' cell to hold a number.
            SetTrgGyoshaList(updDgvList, CLng(dgMibaraiIkkatu.Item(IdxDgvCellColumn.RowID, dgMibaraiIkkatu.CurrentCell.RowIndex).Value), DenpyoMeisai.labelKoteiCodeA.Text, DenpyoMeisai.textKanjyoCodeA.Text, DenpyoMeisai.labelKanjyoNameA.Text)

            dgMibaraiIkkatu.EndEdit()
            dgMibaraiIkkatu.Focus()
            ' After the edit is closed, the selection moves on to the KeiriKubun cell of the same
            ' row.
            dgMibaraiIkkatu.Rows(dgMibaraiIkkatu.CurrentCell.RowIndex).Cells(IdxDgvCellColumn.KeiriKubun).Selected = True

        End If

        ' The dialog is disposed on every normal return, whether or not a choice was made.
        frm.Dispose()

    End Sub

#End Region

#Region "変更したら自動で保存する部分(親子関係を解決する)"

    ''' <summary>
    ''' Runs after a cell value is committed. Any exception in the column handling is swallowed, so
    ''' the modified flag below is still set.
    ''' </summary>
    Private Sub dgMibaraiIkkatu_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMibaraiIkkatu.CellValueChanged

        Dim dgv As DataGridView = CType(sender, DataGridView)

        Try

            If e.ColumnIndex = IdxDgvCellColumn.GyoshaCode Or e.ColumnIndex = IdxDgvCellColumn.KamokuCode Then
                '編集モード確定時に行われる

                If e.RowIndex > -1 Then

                    Dim i As Integer = 1

                    ' Uses CurrentCell, not the cell in e, and turns a Nothing code into an empty
                    ' string in both the code cell and its name cell. Writing here raises this
                    ' event again, but the value is then an empty string rather than Nothing, so
                    ' it stops after one pass.
                    If dgv.CurrentCell.Value Is Nothing Then
                        dgv.CurrentCell.Value = ""
                        dgv.Item(dgv.CurrentCell.ColumnIndex + i, dgv.CurrentCell.RowIndex).Value = ""
                    End If

                End If

            ElseIf e.ColumnIndex = IdxDgvCellColumn.Kingaku Or e.ColumnIndex = IdxDgvCellColumn.KeiriKubun Then
                '編集モード確定時に行われる
                If e.RowIndex > -1 Then

                    ' Amount and KeiriKubun changes both affect the totals, so every row is summed
                    ' again.
                    SetSumTotal()

                End If
            ElseIf e.ColumnIndex = IdxDgvCellColumn.Tekiyo Then

                ' 摘要の場合
                If 0 <= e.ColumnIndex And 0 <= e.RowIndex Then
                    Dim strTekiyou As String = CType(dgv.Item(e.ColumnIndex, e.RowIndex).Value, String)
                    If Not String.IsNullOrEmpty(strTekiyou) Then
                        ' Each distinct non-empty description is added once to autoCompleteSource;
                        ' duplicates and empty text are ignored.
                        If Not autoCompleteSource.Contains(strTekiyou) Then
                            autoCompleteSource.Add(strTekiyou)
                        End If
                    End If
                End If
            End If

        Catch ex As Exception
        End Try

        ' Changes made before IsFormLoaded is true do not mark the form as modified.
        If IsFormLoaded Then
            IsMibaraiModified = True
        End If
    End Sub
#End Region

#Region "帳票の選択チェックをすると合計金額が計算される"
    ''' <summary>
    ''' Sums the Kingaku column into three totals over rows whose KeiriKubun item has a non-empty
    ''' Id. totalA takes rows whose Id equals BusinessType, totalB takes all other Ids, and totalC
    ''' takes both. For example, one BusinessType row of 1000 and one other row of 500 show 1000,
    ''' 500 and 1500.
    ''' </summary>
    Private Sub SetSumTotal()


        Dim totalA As Decimal
        Dim totalB As Decimal
        Dim totalC As Decimal

        For Each row As DataGridViewRow In dgMibaraiIkkatu.Rows

            ' A row with no combo value fails the Id access; this catch skips that row without
            ' stopping the loop.
            Try

                '行がからでないかどうかのチェック
                If CType(row.Cells(IdxDgvCellColumn.KeiriKubun).Value, ComboItemClass).Id <> "" Then

                    ' Empty amounts are left out. Text that Decimal.Parse rejects is caught
                    ' separately in each total, so one bad amount never aborts the sum.
                    If row.Cells(IdxDgvCellColumn.Kingaku).Value <> "" And CType(row.Cells(IdxDgvCellColumn.KeiriKubun).Value, ComboItemClass).Id = BusinessType Then

                        Try

                            Dim cellDecimal As Decimal = Decimal.Parse(CType(row.Cells(IdxDgvCellColumn.Kingaku).Value, String))
                            totalA = totalA + cellDecimal

                        Catch ex As Exception
                        End Try

                    End If

                    '事業金額
                    If row.Cells(IdxDgvCellColumn.Kingaku).Value <> "" And (Not CType(row.Cells(IdxDgvCellColumn.KeiriKubun).Value, ComboItemClass).Id = BusinessType) Then

                        Try

                            Dim cellDecimal As Decimal = Decimal.Parse(CType(row.Cells(IdxDgvCellColumn.Kingaku).Value, String))
                            totalB = totalB + cellDecimal

                        Catch ex As Exception
                        End Try

                    End If

                    '合計金額
                    If row.Cells(IdxDgvCellColumn.Kingaku).Value <> "" Then

                        Try
                            Dim cellDecimal As Decimal = Decimal.Parse(CType(row.Cells(IdxDgvCellColumn.Kingaku).Value, String))
                            totalC = totalC + cellDecimal

                        Catch ex As Exception
                        End Try

                    End If

                End If

            Catch ex As Exception
            End Try

        Next

        ' All three labels are refreshed through FORMAT_MONEY even when no row was counted, in
        ' which case each total is zero.
        lblTotalA.Text = String.Format(FORMAT_MONEY, totalA)
        lblTotalB.Text = String.Format(FORMAT_MONEY, totalB)
        lblTotalC.Text = String.Format(FORMAT_MONEY, totalC)


    End Sub
#End Region

#Region "dataGridViewの編集開始イベント"

    ''' <summary>
    ''' Highlights the entered cell and opens it for editing with the caret at the start and nothing
    ''' selected.
    ''' </summary>
    Private Sub dgMibaraiIkkatu_CellEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMibaraiIkkatu.CellEnter

        Dim dgv As DataGridView = CType(sender, DataGridView)

        dgv.SuspendLayout()

        '新しく追加された行に入る場合は何もしない
        If dgv.Rows(e.RowIndex).Selected = True Then
            ' ResumeLayout is needed on this early exit too, to balance the SuspendLayout above.
            dgv.ResumeLayout()
            Exit Sub
        End If
        '科目検索ボタンの使用可、不可
        If e.ColumnIndex = IdxDgvCellColumn.GyoshaCode Or e.ColumnIndex = IdxDgvCellColumn.KamokuCode Then
            ' The search button is only turned on here. CellLeave turns it off again when a code
            ' column is left by any route other than the button.
            comKamokuSearch.Enabled = True
        End If

        '背景色の設定
        If 0 <= e.ColumnIndex And 0 <= e.RowIndex Then
            ' The colour set here is cleared again in CellLeave.
            dgv(e.ColumnIndex, e.RowIndex).Style.BackColor = SELECTION_CELL_COLOR
        End If

        '編集可として扱う
        dgv.BeginEdit(True)
        ' BeginEdit(True) selects all the text. Setting both selection values to 0 then leaves an
        ' empty selection with the caret at the start.
        If TypeOf dgv.EditingControl Is DataGridViewTextBoxEditingControl Then
            Dim tb As DataGridViewTextBoxEditingControl = CType(dgv.EditingControl, DataGridViewTextBoxEditingControl)
            tb.SelectionStart = 0 ' 選択開始位置を指定
            tb.SelectionLength = 0 ' 選択文字数を指定
        End If

        dgv.ResumeLayout()

    End Sub
#End Region

#Region "dataGridViewの編集終了イベント"

    ''' <summary>
    ''' During CellLeave, CurrentCell is still the cell being left, so the column tests below look
    ''' at that cell. The edit is committed first, with every error context flag set by the -1 cast,
    ''' so the lookups read the typed value.
    ''' </summary>
    Private Sub dgMibaraiIkkatu_CellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgMibaraiIkkatu.CellLeave
        Dim dgv As DataGridView = CType(sender, DataGridView)

        '背景色の設定
        If 0 <= e.ColumnIndex And 0 <= e.RowIndex Then
            dgv(e.ColumnIndex, e.RowIndex).Style.BackColor = Color.Empty
            dgv(e.ColumnIndex, e.RowIndex).Style.SelectionBackColor = Color.Empty
        End If

        'コミットする
        dgv.CommitEdit(CType(-1, DataGridViewDataErrorContexts))

        'フォーカスの次の位置へ戻した場合に実行しない対策
        If Me.dgMibaraiIkkatu.CurrentCell.ColumnIndex = IdxDgvCellColumn.KamokuCode Then

            ' When focus has moved to the search button, the cell is remembered and the button's
            ' click handler is called directly instead of validating the typed code.
            If Me.ActiveControl.Name <> comKamokuSearch.Name Then

                ' Validation runs only for a non-empty code and only while KamokuKamokuError holds
                ' no cell. A failed lookup stores the cell there, and a successful one clears it.
                If dgv.CurrentCell.Value <> "" AndAlso KamokuKamokuError Is Nothing Then
                    If SetLeaveKamokuKashikata(sender, e) = False Then
                        KamokuKamokuError = dgv.CurrentCell
                    Else
                        KamokuKamokuError = Nothing
                    End If
                End If

                ' Leaving a code column by any route but the search button disables that button
                ' again.
                comKamokuSearch.Enabled = False

            Else
                KamokuKamokuError = dgv.CurrentCell
                comKamokuSearch_Click(sender, e)
            End If

        ElseIf dgMibaraiIkkatu.CurrentCell.ColumnIndex = IdxDgvCellColumn.GyoshaCode Then
            ' Same flow for the GyoshaCode column, using GyosyaKamokuError and
            ' SetLeaveGyoshaKarikata.
            If Me.ActiveControl.Name <> comKamokuSearch.Name Then

                If dgv.CurrentCell.Value <> "" AndAlso GyosyaKamokuError Is Nothing Then
                    If SetLeaveGyoshaKarikata(sender, e) = False Then
                        GyosyaKamokuError = dgv.CurrentCell
                    Else
                        GyosyaKamokuError = Nothing
                    End If
                End If

                comKamokuSearch.Enabled = False
            Else
                KamokuKamokuError = dgv.CurrentCell
                comKamokuSearch_Click(sender, e)
            End If
        ElseIf Me.dgMibaraiIkkatu.CurrentCell.ColumnIndex = IdxDgvCellColumn.KeiriKubun Then

        ElseIf Me.dgMibaraiIkkatu.CurrentCell.ColumnIndex = IdxDgvCellColumn.RowID Then

        ElseIf Me.dgMibaraiIkkatu.CurrentCell.ColumnIndex = IdxDgvCellColumn.Kingaku Then

        ElseIf Me.dgMibaraiIkkatu.CurrentCell.ColumnIndex = IdxDgvCellColumn.Tekiyo Then

        End If

    End Sub
#End Region

#Region "行業者確定"
    ''' <summary>
    ''' Validates the code in the current cell against M_科目 for MibaraiKeiriKubun. It returns True
    ''' only for a record whose 集計先コード is not KAMOKU_FUSAI_MIBARAI, and each early exit returns
    ''' False. Every Exit Function still passes through both Finally blocks, so the recordset is
    ''' closed and SetKamokuDgvMeisaiCellData writes the scratch values back to the grid and list.
    ''' On a refused code, the name becomes empty while the typed code stays.
    ''' </summary>
    Private Function SetLeaveKamokuKashikata(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) As Boolean

        Dim focusOK As Boolean = False

        DenpyoMeisai.labelKoteiCodeA = New Label
        DenpyoMeisai.textKanjyoCodeA = New TextBox
        DenpyoMeisai.labelKanjyoNameA = New Label
        DenpyoMeisai.textMoneyA = New TextBox
        DenpyoMeisai.textTaxTypeA = New TextBox

        ' A Nothing cell value skips the lookup and the write-back entirely, and the function
        ' returns False.
        If (DirectCast(sender, DataGridView)).CurrentCell.Value IsNot Nothing Then
            DenpyoMeisai.textKanjyoCodeA.Text = CStr(DirectCast(sender, DataGridView).CurrentCell.Value)

            Dim RS As Recordset
            Dim i As Integer = -1
            TargetControl = Me.DenpyoMeisai.textKanjyoCodeA

            'コントロールの描画処理開始
            dgMibaraiIkkatu.SuspendLayout()
            Try
                '数値のみかチェック
                Dim dataCheck As Boolean = IsNumeric(DenpyoMeisai.textKanjyoCodeA.Text)

                ' Only numeric text is passed on, because GetSelectKamokuCode places the code into
                ' the SQL unquoted. Non-numeric text clears the code and fixed code, which empties
                ' the cell and its name cell.
                If dataCheck = True Then

                    'SQL分を作成
                    Dim sql As StringBuilder = GetSelectKamokuCode(Trim(Me.DenpyoMeisai.textKanjyoCodeA.Text), MibaraiKeiriKubun.ToString, "True")

                    RS = New Recordset
                    'SQL分実行
                    RS.Open(sql.ToString, DB)
                    Try

                        If RS.EOF = False Then

                            '親分チェック
                            If RS.Fields("親レコード").Value = True Then

                                ' A record flagged 親レコード has sub-accounts and is refused.
                                MsgBox("補助科目を持つ科目は選択できません。", MsgBoxStyle.Critical, Me.Text)

                                DenpyoMeisai.textKanjyoCodeA.Focus()
                                DenpyoMeisai.textKanjyoCodeA.SelectionStart = 0 ' 選択開始位置を指定
                                DenpyoMeisai.textKanjyoCodeA.SelectionLength = Len(DenpyoMeisai.textKanjyoCodeA.Text) ' 選択文字数を指定

                                '終了
                                Exit Function

                            Else

                                DenpyoMeisai.labelKoteiCodeA.Text = RS.Fields("固定コード").Value.ToString
                                DenpyoMeisai.labelKanjyoNameA.Text = RS.Fields("科目名").Value.ToString

                                '集計先コードが未払い以外か
                                If RS.Fields("集計先コード").Value <> ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_MIBARAI Then

                                    ' Any account that does not total into KAMOKU_FUSAI_MIBARAI is
                                    ' accepted here. One that does is refused, and its fixed code
                                    ' and name are cleared.
                                    focusOK = True

                                Else

                                    MsgBox("指定された科目は未払業者です。" & vbNewLine & "費用の科目を指定してください。", MsgBoxStyle.Critical, Me.Text)

                                    DenpyoMeisai.labelKoteiCodeA.Text = ""
                                    DenpyoMeisai.labelKanjyoNameA.Text = ""

                                    Exit Function
                                End If

                            End If

                        Else

                            ' When no record matches, the scratch fields are cleared; the typed
                            ' code stays in the cell and its name cell is emptied.
                            MsgBox("指定した科目は見つかりませんでした。", MsgBoxStyle.Critical, Me.Text)

                            DenpyoMeisai.labelKoteiCodeA.Text = ""
                            DenpyoMeisai.textMoneyA.Text = ""
                            DenpyoMeisai.labelKanjyoNameA.Text = ""
                            DenpyoMeisai.textTaxTypeA.Text = ""
                            Exit Function

                        End If

                    Finally
                        ' Closing in Finally means every exit from the record checks releases the
                        ' recordset.
                        RS.Close()
                    End Try
                Else

                    DenpyoMeisai.labelKoteiCodeA.Text = ""
                    DenpyoMeisai.textKanjyoCodeA.Text = ""

                End If

                '行き先をtextKanjyoCodeAに設定
                TargetControl = Me.DenpyoMeisai.textKanjyoCodeA
            Finally
                ' Runs on every path after the lookup, including the early exits, so the grid
                ' always shows what the scratch controls hold.
                SetKamokuDgvMeisaiCellData(sender, DenpyoMeisai.labelKoteiCodeA, DenpyoMeisai.textKanjyoCodeA, DenpyoMeisai.labelKanjyoNameA)
                dgMibaraiIkkatu.ResumeLayout()
            End Try

        End If

        Return focusOK

    End Function

    ''' <summary>
    ''' Mirrors SetLeaveKamokuKashikata for the GyoshaCode cell, using the B scratch controls, but
    ''' with the rule reversed: it returns True only when the record's 集計先コード equals
    ''' KAMOKU_FUSAI_MIBARAI. Results go through SetGyoshaDgvMeisaiCellData, which does nothing
    ''' while updDgvList is Nothing.
    ''' </summary>
    Private Function SetLeaveGyoshaKarikata(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) As Boolean

        Dim focusOK As Boolean = False

        DenpyoMeisai.labelKoteiCodeB = New Label
        DenpyoMeisai.textKanjyoCodeB = New TextBox
        DenpyoMeisai.labelKanjyoNameB = New Label
        DenpyoMeisai.textMoneyB = New TextBox

        If (DirectCast(sender, DataGridView)).CurrentCell.Value IsNot Nothing Then
            DenpyoMeisai.textKanjyoCodeB.Text = CStr(DirectCast(sender, DataGridView).CurrentCell.Value)

            Dim RS As Recordset
            Dim i As Integer = -1
            TargetControl = Me.DenpyoMeisai.textKanjyoCodeB

            'コントロールの処理開始
            dgMibaraiIkkatu.SuspendLayout()
            Try

                '数値のみかチェック
                Dim dataCheck As Boolean = IsNumeric(DenpyoMeisai.textKanjyoCodeB.Text)

                If dataCheck = True Then

                    'sql文作成
                    Dim sql As StringBuilder = GetSelectKamokuCode(Trim(Me.DenpyoMeisai.textKanjyoCodeB.Text), MibaraiKeiriKubun.ToString, "True")

                    RS = New Recordset
                    RS.Open(sql.ToString, DB)

                    Try

                        If RS.EOF = False Then

                            '親分チェック
                            If RS.Fields("親レコード").Value = True Then

                                MsgBox("補助科目を持つ科目は選択できません。", MsgBoxStyle.Critical, Me.Text)

                                DenpyoMeisai.textKanjyoCodeB.Focus()
                                DenpyoMeisai.textKanjyoCodeB.SelectionStart = 0 ' 選択開始位置を指定
                                DenpyoMeisai.textKanjyoCodeB.SelectionLength = Len(DenpyoMeisai.textKanjyoCodeB.Text) ' 選択文字数を指定

                                '終了
                                Exit Function

                            Else


                                DenpyoMeisai.labelKoteiCodeB.Text = RS.Fields("固定コード").Value.ToString
                                '未払い科目の場合は「未払い」を表示しない
                                If CDbl(DenpyoMeisai.labelKoteiCodeB.Text) <> ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_SONOTA_JIGYOU Then
                                    ' Same name rule as SetGyoshaKarikata: a name starting with
                                    ' 未払い loses that text, any other name has every 未払 removed,
                                    ' and the result is trimmed. KAMOKU_FUSAI_SONOTA_JIGYOU keeps
                                    ' the full name.
                                    DenpyoMeisai.labelKanjyoNameB.Text = If(RS.Fields("科目名").Value.ToString.StartsWith("未払い"), RS.Fields("科目名").Value.ToString.Replace("未払い", "").Trim, RS.Fields("科目名").Value.ToString.Replace("未払", "").Trim)
                                Else
                                    DenpyoMeisai.labelKanjyoNameB.Text = RS.Fields("科目名").Value.ToString
                                End If

                                '集計先コードが未払いか
                                If RS.Fields("集計先コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_MIBARAI Then

                                    focusOK = True

                                Else

                                    ' A record outside KAMOKU_FUSAI_MIBARAI is refused, and its
                                    ' fixed code and name are cleared before the write-back.
                                    MsgBox("未払業者の科目を指定してください。", MsgBoxStyle.Critical, Me.Text)

                                    DenpyoMeisai.labelKoteiCodeB.Text = ""
                                    DenpyoMeisai.labelKanjyoNameB.Text = ""

                                    Exit Function
                                End If

                            End If

                        Else

                            MsgBox("指定した科目は見つかりませんでした。", MsgBoxStyle.Critical, Me.Text)

                            DenpyoMeisai.labelKoteiCodeB.Text = ""
                            DenpyoMeisai.textMoneyB.Text = ""
                            DenpyoMeisai.labelKanjyoNameB.Text = ""
                            Exit Function

                        End If
                    Finally
                        RS.Close()
                    End Try
                Else

                    DenpyoMeisai.labelKoteiCodeB.Text = ""
                    DenpyoMeisai.textKanjyoCodeB.Text = ""

                End If

                TargetControl = Me.DenpyoMeisai.textKanjyoCodeB
            Finally
                ' Runs on every exit path, including the early ones inside the record checks.
                SetGyoshaDgvMeisaiCellData(sender, DenpyoMeisai.labelKoteiCodeB, DenpyoMeisai.textKanjyoCodeB, DenpyoMeisai.labelKanjyoNameB)
                dgMibaraiIkkatu.ResumeLayout()
            End Try

        End If

        Return focusOK

    End Function
    ''' <summary>
    ''' 科目コードをSELECTしてしてのサマリーインフォメーションを取得するSQLを作成する
    ''' </summary>
    ''' <param name="whereKamokuCode">科目コード</param>
    ''' <param name="whereKeiriKubun">経理区分</param>
    ''' <param name="whereShiyou">使用</param>
    ''' <returns>SQL文</returns>
    Private Function GetSelectKamokuCode(ByVal whereKamokuCode As String, _
                                       ByVal whereKeiriKubun As String, _
                                       ByVal whereShiyou As String) As StringBuilder
        ' Builds SELECT * FROM M_科目 filtered on 科目コード, 事業区分 and 使用. Each value is appended as-is
        ' without quotes, so callers pass numeric text and the literal True. For code 5110 and
        ' division 1, the WHERE clause reads 科目コード = 5110 AND 事業区分 = 1 AND 使用 = True.
        Dim sql As New StringBuilder

        sql.AppendLine("SELECT")
        sql.AppendLine("  *")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_科目")
        sql.AppendLine("WHERE")

        sql.AppendLine("  科目コード = " & whereKamokuCode.ToString)
        sql.AppendLine("  AND 事業区分 = " & whereKeiriKubun.ToString)
        sql.AppendLine("  AND 使用 = " & whereShiyou.ToString)

        Return sql
    End Function
    ''' <summary>
    ''' 行業者の補助科目のDataGridView内部データの処理
    ''' </summary>
    ''' <param name="dgv">DataGridView</param>
    ''' <param name="trgLblKotei">固定コード</param>
    ''' <param name="trgTxtKanjoCode">科目コード</param>
    ''' <param name="trgLblKanjoName">科目名</param>
    Private Sub SetGyoshaDgvMeisaiCellData(ByVal dgv As DataGridView, _
                                            ByVal trgLblKotei As Label, _
                                            ByVal trgTxtKanjoCode As TextBox, _
                                            ByVal trgLblKanjoName As Label)

        ' Without updDgvList, neither the list nor the grid is touched.
        If updDgvList IsNot Nothing Then

            Dim i As Integer = 1
            ' 行の追加
            SetTrgGyoshaList(updDgvList, CLng(dgMibaraiIkkatu.Item(IdxDgvCellColumn.RowID, dgMibaraiIkkatu.CurrentCell.RowIndex).Value), trgLblKotei.Text, trgTxtKanjoCode.Text, trgLblKanjoName.Text)

            ' Writing these cells raises CellValueChanged. Its code-column branch acts only on
            ' Nothing values, so these strings pass through unchanged, and the form is marked as
            ' modified once loaded.
            dgv.CurrentCell.Value = trgTxtKanjoCode.Text
            dgv.Item(dgv.CurrentCell.ColumnIndex + i, dgv.CurrentCell.RowIndex).Value = trgLblKanjoName.Text

            dgv.EndEdit()
        End If

    End Sub


    ''' <summary>
    ''' Finds the updDgvList entry whose RowID equals no and overwrites its Gyosha fields; when no
    ''' entry matches, nothing changes. _fndRowID must be set before Find, because FindRowID reads
    ''' it instead of taking the ID as an argument.
    ''' </summary>
    Private Sub SetTrgGyoshaList(ByVal rstList As List(Of MibaraiIkkatuEntryClass), ByVal no As Long, ByVal koteiCode As String, ByVal code As String, ByVal name As String)

        _fndRowID = no

        ' List.Find returns only the first match, so a single entry is updated even if RowIDs
        ' repeat.
        Dim updData As MibaraiIkkatuEntryClass = rstList.Find(AddressOf FindRowID)

        If updData IsNot Nothing Then
            updData.KoteiGyoshaCode = koteiCode
            updData.GyoshaCode = code
            updData.GyoshaMei = name

        End If

    End Sub
    ''' <summary>
    ''' 行ＩＤを検索する
    ''' </summary>
    ''' <param name="rstList"></param>
    ''' <returns></returns>
    ''' <remarks>
    ''' 使用元:SetTrgKamokuList、SetTrgGyoshaList
    ''' </remarks>
    Private Function FindRowID(ByVal rstList As MibaraiIkkatuEntryClass) As Boolean
        ' Compares against the shared _fndRowID, so each caller must assign it immediately before
        ' using this predicate.
        If rstList.RowID = _fndRowID Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#Region "科目検索ボタン"

    ''' <summary>
    ''' Kamoku counterpart of SetGyoshaDgvMeisaiCellData. It updates the entry's Kamoku fields by
    ''' RowID, puts the code in the current cell and the name one column to the right, and then ends
    ''' the edit.
    ''' </summary>
    Private Sub SetKamokuDgvMeisaiCellData(ByVal dgv As DataGridView, _
                                            ByVal trgLblKotei As Label, _
                                            ByVal trgTxtKanjoCode As TextBox, _
                                            ByVal trgLblKanjoName As Label)

        Dim i As Integer = 1

        ' 行の追加
        SetTrgKamokuList(updDgvList, CLng(dgMibaraiIkkatu.Item(IdxDgvCellColumn.RowID, dgMibaraiIkkatu.CurrentCell.RowIndex).Value), trgLblKotei.Text, trgTxtKanjoCode.Text, trgLblKanjoName.Text)

        dgv.CurrentCell.Value = trgTxtKanjoCode.Text
        dgv.Item(dgv.CurrentCell.ColumnIndex + i, dgv.CurrentCell.RowIndex).Value = trgLblKanjoName.Text

        dgv.EndEdit()

    End Sub

    ''' <summary>
    ''' Works like SetTrgGyoshaList but writes the Kamoku fields. An unmatched RowID leaves the list
    ''' unchanged.
    ''' </summary>
    Private Sub SetTrgKamokuList(ByVal rstList As List(Of MibaraiIkkatuEntryClass), ByVal no As Long, ByVal koteiCode As String, ByVal code As String, ByVal name As String)

        _fndRowID = no

        Dim updData As MibaraiIkkatuEntryClass = rstList.Find(AddressOf FindRowID)

        If updData IsNot Nothing Then
            updData.KoteiKamokuCode = koteiCode
            updData.KamokuCode = code
            updData.KamokuMei = name

        End If

    End Sub


#End Region

#Region "科目の種類の取得"

    ''' <summary>
    ''' Classifies an M_科目 record as 0 to 4 from its fixed code and its three 集計先 columns, reading
    ''' DBNull as -1. The checks run in order. SIHARAI_SIKIN gives 4. A 集計先コード below
    ''' KAMOKU_TAISYAKU_END gives 1 inside the SISAN or FUSAI ranges (bounds excluded) and 2
    ''' otherwise. Next, 3 is given when 収支 is 0 or less and 事業 is 0 or more, then 4 when 収支 is 0 or
    ''' more and 事業 is 0 or less. Anything else stays 0.
    ''' </summary>
    Private Function GetKamokuType(ByRef RS As Recordset) As Integer

        Dim kubun As Integer
        Dim syukei_saki As Integer = 0
        Dim syuushi_syukei_saki As Integer = 0
        Dim jigyou_syukei_saki As Integer = 0

        ' DBNull becomes -1, so the > -1 tests below treat a missing code as absent.
        syukei_saki = IIf(IsDBNull(RS.Fields("集計先コード").Value), -1, RS.Fields("集計先コード").Value)
        syuushi_syukei_saki = IIf(IsDBNull(RS.Fields("収支集計先コード").Value), -1, RS.Fields("収支集計先コード").Value)
        jigyou_syukei_saki = IIf(IsDBNull(RS.Fields("事業集計先コード").Value), -1, RS.Fields("事業集計先コード").Value)

        kubun = 0

        If RS.Fields("固定コード").Value = ClassKamoku.KAMOKU_SONOTA.SIHARAI_SIKIN Then
            kubun = 4
        ElseIf syukei_saki < ClassKamoku.KAMOKU_TAISYAKU_END Then
            If (RS.Fields("固定コード").Value > ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN And RS.Fields("固定コード").Value < ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_GOUKEI) Or _
            (RS.Fields("固定コード").Value > ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI And RS.Fields("固定コード").Value < ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_KOTEI) Then
                ' 資産科目
                kubun = 1
            Else
                kubun = 2
            End If
        ElseIf syukei_saki > -1 And (syuushi_syukei_saki < 0 Or syuushi_syukei_saki = 0) And jigyou_syukei_saki > -1 Then
            ' Because this test comes before the next one, a record with 収支 0 and 事業 0 gets 3, not
            ' 4. With 収支 7 and 事業 0, it falls through to 4.
            kubun = 3
        ElseIf (syukei_saki > -1 And syuushi_syukei_saki > -1 And (jigyou_syukei_saki < 0 Or jigyou_syukei_saki = 0)) Or _
        (RS.Fields("固定コード").Value = ClassKamoku.KAMOKU_SONOTA.SIHARAI_SIKIN) Then
            kubun = 4
        End If

        Return kubun
    End Function

#End Region

#Region "明細追加"

    ''' <summary>
    ''' Appends a blank row to the grid and a matching entry to updDgvList; the entry carries a
    ''' RowID from GetNextRowId(_nowMaxRowId) and is flagged IsNewRow. When a cell is current, the
    ''' new row takes the KeiriKubun of the last grid row if that value's text is not empty, and
    ''' otherwise an empty item.
    ''' </summary>
    Private Sub MeisaiAddRow()

        Dim updData As New MibaraiIkkatuEntryClass
        updData.RowID = GetNextRowId(_nowMaxRowId) '行ＩＤプロパティ値の取得と設定
        updData.KoteiGyoshaCode = ""
        updData.GyoshaCode = ""
        updData.GyoshaMei = ""
        updData.KoteiKamokuCode = ""
        updData.KamokuCode = ""
        updData.KamokuMei = ""
        updData.Kingaku = ""
        updData.Tekiyo = ""
        updData.IsNewRow = True


        If dgMibaraiIkkatu.CurrentCell Is Nothing Then
            updData.KeiriKubun = New ComboItemClass("", "")
            ' The grid row is built from the entry's AddNewRowArry before the entry joins
            ' updDgvList, the list that later lookups search by RowID.
            dgMibaraiIkkatu.Rows.Add(updData.AddNewRowArry) '行追加
            updDgvList.Add(updData)

        Else

            Dim newR As Integer
            ' Rows.Count - 1 is the last grid row, whose KeiriKubun is reused as the default.
            Dim newRowIdx As Integer = dgMibaraiIkkatu.Rows.Count - 1
            ' 事業区分（ＤＢ）をデフォルト表示
            updData.KeiriKubun = If(CType(dgMibaraiIkkatu.Item(IdxDgvCellColumn.KeiriKubun, newRowIdx).Value, ComboItemClass).ToString <> "", CType(dgMibaraiIkkatu.Item(IdxDgvCellColumn.KeiriKubun, newRowIdx).Value, ComboItemClass), New ComboItemClass("", ""))

            newR = dgMibaraiIkkatu.CurrentCell.RowIndex

            dgMibaraiIkkatu.Rows.Add(updData.AddNewRowArry) '行追加
            updDgvList.Add(updData)

        End If

    End Sub

#End Region
End Class
