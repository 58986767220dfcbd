' Loads one 伝票 (header rows in M_仕訳伝票 joined to detail rows in M_仕訳伝票Sub) into the form's 64-row
' StrData grid, and handles moving between 伝票 numbers. DispData reads the rows for one number and
' 事業区分, fills StrData and the date boxes, then calls MoveBottunControl. MoveBottunControl finds
' the nearest existing lower and higher numbers, storing them in PreviousCode and NextCode and
' setting the enabled state of the move buttons. The move-button handlers pass those codes back to
' DispData, first offering to save through comEntry_Click when NowEdit is set. comInputEx_Click
' merges rows that a modal dialog returns in PubStrData. When MenuButton.Parameter is 0, the load
' and all navigation lookups only see 伝票 whose 決裁日付 is null.
Imports ADODB
Imports System.Text
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmIpt_Denpyo
    Inherits System.Windows.Forms.Form

    '//追加NO10
    '//End

    Private Sub DispData(ByRef DnNumber As Integer)
        Dim BottomNum As Integer
        Dim NewBtnFrag As Boolean
        Dim DelFrag As Boolean
        Dim InputNumber As Integer

        Dim i As Integer = 0

        Dim RS As ADODB.Recordset
        Dim CommandSql As StringBuilder

        DelFrag = False
        PrevYosan = 0

        ' CheckCancel and FormLoadNow stay True while the 伝票 loads, and both go back to False at
        ' the end of the normal path. Per the comment where it is reset, CheckCancel being True
        ' makes the row-insert routine skip.
        CheckCancel = True

        FormLoadNow = True '// フォームロード中記憶

        CommandSql = New StringBuilder
        CommandSql.AppendLine("SELECT")
        CommandSql.AppendLine("  M_仕訳伝票.*,")
        CommandSql.AppendLine("  M_仕訳伝票Sub.*")
        CommandSql.AppendLine("FROM")
        CommandSql.AppendLine("  M_仕訳伝票")
        ' Detail rows are matched on the header's 詳細コード, not its 伝票No. The 事業区分 value is the item
        ' data of the selected cmbKeiriType entry.
        CommandSql.AppendLine("  INNER JOIN M_仕訳伝票Sub ON (M_仕訳伝票.事業区分 = M_仕訳伝票Sub.事業区分) AND (M_仕訳伝票.詳細コード = M_仕訳伝票Sub.伝票No)")
        CommandSql.AppendLine("WHERE")
        CommandSql.AppendLine("  M_仕訳伝票.伝票No = " & DnNumber.ToString)
        CommandSql.AppendLine("  AND M_仕訳伝票.事業区分 = " & CStr(VB6.GetItemData(cmbKeiriType, cmbKeiriType.SelectedIndex)))

        ' With Parameter 0, a 伝票 that already has a 決裁日付 returns no rows here, so it takes the
        ' empty-result branch below.
        If MenuButton.Parameter = 0 Then
            CommandSql.AppendLine("  AND 決裁日付 IS NULL")
        End If

        CommandSql.AppendLine("ORDER BY")
        CommandSql.AppendLine("  RowID")

        RS = New ADODB.Recordset

        ' A keyset cursor is used so that RecordCount below reports the real number of joined
        ' detail rows.
        RS.Open(CommandSql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)

        Try
            If Not RS.EOF Then
                ' Row delete and row insert are enabled only when the 伝票 has two or more detail
                ' rows. A single-row 伝票 disables both.
                If RS.RecordCount > 1 Then
                    comRowDel.Enabled = True
                    comRowIns.Enabled = True
                Else
                    comRowDel.Enabled = False
                    comRowIns.Enabled = False
                End If

                ClearData()

                ' 本登録 = False selects DispMode(1). Any other value selects DispMode(2).
                If RS.Fields("本登録").Value = False Then
                    DispMode(1)
                Else
                    '修正
                    DispMode(2)
                End If

                ' The number and date come from the first joined row. Every row carries the same
                ' header columns, so the choice of row does not matter.
                txtNumber.Text = RS.Fields("M_仕訳伝票.伝票No").Value
                txtYear.Text = CStr(Year(CDate(RS.Fields("伝票日付").Value)))
                txtMonth.Text = CStr(Month(CDate(RS.Fields("伝票日付").Value)))
                txtDay.Text = CStr(DateAndTime.Day(CDate(RS.Fields("伝票日付").Value)))

                Do Until RS.EOF
                    '// 行データは 0 ベース 変換
                    i = RS.Fields("RowID").Value - 1
                    ' StrData holds rows 0 to 63, the same range that comInputEx_Click copies.
                    ' RowID 1 to 64 is displayed. RowID 65 gives i = 64 and goes to the delete
                    ' branch instead.
                    If i < 64 Then
                        '// 借方
                        StrData(i, 0) = IIf(IsDBNull(RS.Fields("借方固定コード").Value), "", RS.Fields("借方固定コード").Value)
                        StrData(i, 1) = IIf(IsDBNull(RS.Fields("借方科目コード").Value), "", RS.Fields("借方科目コード").Value)
                        ' The display name is looked up from the 固定コード together with the 事業区分
                        ' selected in the combo.
                        StrData(i, 2) = GetKanjyouName(Int(RS.Fields("借方固定コード").Value), Int(VB6.GetItemData(cmbKeiriType, cmbKeiriType.SelectedIndex)))
                        StrData(i, 3) = IIf(IsDBNull(RS.Fields("借方税区分").Value), "0", RS.Fields("借方税区分").Value)
                        StrData(i, 4) = IIf(IsDBNull(RS.Fields("借方税率").Value), "", RS.Fields("借方税率").Value)
                        StrData(i, 6) = IIf(IsDBNull(RS.Fields("借方金額").Value), "", Format(RS.Fields("借方金額").Value, "#,##0"))
                        ' Tax is derived from the already formatted amount. For example, 借方金額 1000
                        ' is stored as "1,000"; with 税率 0.08 this gives 1000 × 0.08 = 80, shown as
                        ' "80". If either value is missing, the tax column gets "0".
                        If StrData(i, 4) <> "" And StrData(i, 6) <> "" Then
                            StrData(i, 5) = Format(CDbl(StrData(i, 6)) * CDbl(StrData(i, 4)), "#,##0") '// 消費税額
                        Else
                            StrData(i, 5) = "0"
                        End If
                        '// 貸方
                        StrData(i, 7) = IIf(IsDBNull(RS.Fields("貸方固定コード").Value), "", RS.Fields("貸方固定コード").Value)
                        StrData(i, 8) = IIf(IsDBNull(RS.Fields("貸方科目コード").Value), "", RS.Fields("貸方科目コード").Value)
                        StrData(i, 9) = GetKanjyouName(Int(RS.Fields("貸方固定コード").Value), Int(VB6.GetItemData(cmbKeiriType, cmbKeiriType.SelectedIndex)))
                        StrData(i, 10) = IIf(IsDBNull(RS.Fields("貸方税区分").Value), "0", RS.Fields("貸方税区分").Value)
                        StrData(i, 11) = IIf(IsDBNull(RS.Fields("貸方税率").Value), "", RS.Fields("貸方税率").Value)
                        StrData(i, 13) = IIf(IsDBNull(RS.Fields("貸方金額").Value), "", Format(RS.Fields("貸方金額").Value, "#,##0"))
                        If StrData(i, 11) <> "" And StrData(i, 13) <> "" Then
                            StrData(i, 12) = Format(CDbl(StrData(i, 13)) * CDbl(StrData(i, 11)), "#,##0") '// 消費税額
                        Else
                            StrData(i, 12) = "0"
                        End If
                        '// 摘要
                        StrData(i, 14) = IIf(IsDBNull(RS.Fields("摘要").Value), "", RS.Fields("摘要").Value)
                        StrData(i, 15) = IIf(IsDBNull(RS.Fields("種別").Value), "", RS.Fields("種別").Value)
                        '// 予算執行者ID ADD 2016/02/01
                        StrData(i, 18) = IIf(IsDBNull(RS.Fields("借方予算執行者ID").Value), "", RS.Fields("借方予算執行者ID").Value)
                        StrData(i, 19) = IIf(IsDBNull(RS.Fields("貸方予算執行者ID").Value), "", RS.Fields("貸方予算執行者ID").Value)
                    Else
                        ' A detail row beyond the 64 the grid can hold is deleted from M_仕訳伝票Sub
                        ' straight away. DelFrag records this so a notice can be shown after
                        ' loading.
                        CommandSql = New StringBuilder
                        CommandSql.AppendLine("DELETE")
                        CommandSql.AppendLine("FROM")
                        CommandSql.AppendLine("  M_仕訳伝票Sub")
                        CommandSql.AppendLine("WHERE")
                        CommandSql.AppendLine("  M_仕訳伝票Sub.伝票No = " & DnNumber.ToString)
                        CommandSql.AppendLine("  AND M_仕訳伝票Sub.RowID = " & RS.Fields("RowID").Value)
                        CommandSql.AppendLine("  AND M_仕訳伝票Sub.事業区分 = " & BusinessType.ToString)

                        DB.Execute(CommandSql.ToString)

                        DelFrag = True
                    End If
                    RS.MoveNext()
                Loop

                If IsNumeric(txtNumber.Text) Then
                    DetailCode = CInt(txtNumber.Text)
                End If

                ' VScroll1_Change is called directly so the grid redraws from the top. Assigning
                ' Value when it is already at Minimum would not raise the Change event.
                VScroll1.Value = VScroll1.Minimum
                VScroll1_Change(VScroll1.Value)

                ' NowEdit is set during the load and cleared near the end of the method, so a
                ' freshly loaded 伝票 does not trigger the save prompt in the move handlers.
                NowEdit = True

                '//追加NO7
                EditMode = True
            Else
                '//追加NO7
                If EditMode = False Then
                    '未入力
                    InputNumber = CInt(IIf(txtNumber.Text = "", 0, txtNumber.Text))
                    ' No rows and not yet in edit mode: the date boxes default to the operating
                    ' year and month and today's day. txtNumber is left as it was.
                    txtYear.Text = CStr(OperateYear)
                    txtMonth.Text = CStr(OperateMonth)
                    txtDay.Text = CStr(Today.Day)
                    '//End
                Else
                    ' Exit Sub still runs the Finally block that closes RS. It skips DispTotal,
                    ' the button update and the flag resets below.
                    ViewLastDenpyo()
                    Exit Sub
                    '//End
                End If
            End If

        Finally
            RS.Close()
        End Try

        ' Totals are recomputed after RS is closed, so they reflect the StrData just filled.
        DispTotal()

        If DelFrag = True Then
            MessageBox.Show(Me, "不正な伝票の行を検出したため削除しました。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If

        NewBtnFrag = False
        If IsNumeric(txtNumber.Text) Then
            ' In the empty-result branch, txtNumber still holds whatever it had before, so the
            ' navigation buttons are computed from that number.
            BottomNum = Convert.ToInt32(txtNumber.Text)
        Else
            BottomNum = 0
        End If

        ' NewData is False here, so the previous and next buttons change only if BottomNum exists
        ' in the filtered header set.
        MoveBottunControl(BottomNum, False)

        ' This second query looks for a 決裁日付 that is set. The first query excluded such 伝票, so
        ' this decides whether the screen switches to DispMode(2) and locks the day box.
        If MenuButton.Parameter = 0 Then
            CommandSql = New StringBuilder
            CommandSql.AppendLine("SELECT")
            CommandSql.AppendLine("  決裁日付,伝票No")
            CommandSql.AppendLine("FROM")
            CommandSql.AppendLine("  M_仕訳伝票")
            CommandSql.AppendLine("WHERE")
            CommandSql.AppendLine("  伝票No = " & DnNumber.ToString)
            CommandSql.AppendLine("  AND 決裁日付 IS NOT NULL")
            CommandSql.AppendLine("  AND 事業区分 = " & CStr(VB6.GetItemData(cmbKeiriType, cmbKeiriType.SelectedIndex)))

            RS = New ADODB.Recordset

            RS.Open(CommandSql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

            Try
                Do Until RS.EOF
                    ' The numeric field is compared late-bound with the text in txtNumber. A match
                    ' is needed before the display mode is changed.
                    If RS.Fields("伝票No").Value = Me.txtNumber.Text Then
                        DispMode(2)
                        NewBtnFrag = True
                        Exit Do
                    End If
                    RS.MoveNext()
                Loop
            Catch ex As Exception
                Console.Write(ex.Message)

            Finally
                RS.Close()
            End Try
        End If

        RowIndex = 1

        If NewBtnFrag = False Then
            txtDay.Enabled = True
        Else
            ' NewBtnFrag is True only when the 伝票 has a 決裁日付. In that case the day cannot be
            ' edited.
            txtDay.Enabled = False
        End If

        NowEdit = False

        CheckCancel = False '// True なら行挿入ルーチンをパスする
        '//追加NO11
        VScroll1.Value = VScroll1.Minimum
        '//End
        FormLoadNow = False '// フォームロード中記憶
    End Sub
    ''' <summary>
    ''' Sets PreviousCode, NextCode and the move buttons by stepping outward one number at a time
    ''' from CheckCode. The search covers the header numbers matching the same 決裁日付 and BusinessType
    ''' filter, bounded by their MIN and MAX. With NewData True, only the "previous" side is
    ''' searched, and "next" is always disabled.
    ''' </summary>
    Private Sub MoveBottunControl(ByRef CheckCode As Integer, ByRef NewData As Boolean)

        Dim i As Integer
        Dim RS As ADODB.Recordset

        Dim MaxNumber As Integer
        Dim MinNumber As Integer
        Dim CommandSql As StringBuilder

        i = 0

        MaxNumber = 0
        MinNumber = 0

        CommandSql = New StringBuilder
        CommandSql.AppendLine("SELECT")
        ' MAX returns NULL for an empty set, which becomes 0 below. MinNumber behaves the same
        ' way.
        CommandSql.AppendLine("  MAX(M_仕訳伝票.伝票No) AS MaxNo")
        CommandSql.AppendLine("FROM")
        CommandSql.AppendLine("  M_仕訳伝票")

        If MenuButton.Parameter = 0 Then
            CommandSql.AppendLine("WHERE")
            CommandSql.AppendLine("  M_仕訳伝票.決裁日付 IS NULL")
            CommandSql.AppendLine("  AND M_仕訳伝票.事業区分 = " & BusinessType.ToString)
        Else
            CommandSql.AppendLine("WHERE")
            CommandSql.AppendLine("  M_仕訳伝票.事業区分 = " & BusinessType)
        End If

        RS = New ADODB.Recordset

        RS.Open(CommandSql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

        Try
            If Not RS.EOF Then
                MaxNumber = IIf(IsDBNull(RS.Fields("MaxNo").Value), 0, RS.Fields("MaxNo").Value)
            End If
        Finally
            RS.Close()
        End Try

        CommandSql = New StringBuilder
        CommandSql.AppendLine("SELECT")
        CommandSql.AppendLine("  MIN(M_仕訳伝票.伝票No) AS MinNo")
        CommandSql.AppendLine("FROM")
        CommandSql.AppendLine("  M_仕訳伝票")

        If MenuButton.Parameter = 0 Then
            CommandSql.AppendLine("WHERE")
            CommandSql.AppendLine("  M_仕訳伝票.決裁日付 IS NULL")
            CommandSql.AppendLine("  AND M_仕訳伝票.事業区分 = " & BusinessType.ToString)
        Else
            CommandSql.AppendLine("WHERE")
            CommandSql.AppendLine("  M_仕訳伝票.事業区分 = " & BusinessType)
        End If

        RS = New ADODB.Recordset

        RS.Open(CommandSql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

        Try
            If Not RS.EOF Then
                MinNumber = IIf(IsDBNull(RS.Fields("MinNo").Value), 0, RS.Fields("MinNo").Value)
            End If

        Finally
            RS.Close()
        End Try

        CommandSql = New StringBuilder
        '//前伝票
        CommandSql.AppendLine("SELECT")
        CommandSql.AppendLine("  M_仕訳伝票.伝票No,")
        CommandSql.AppendLine("  M_仕訳伝票.伝票日付")
        CommandSql.AppendLine("FROM")
        CommandSql.AppendLine("  M_仕訳伝票")

        If MenuButton.Parameter = 0 Then
            CommandSql.AppendLine("WHERE")
            CommandSql.AppendLine("  M_仕訳伝票.決裁日付 IS NULL")
            CommandSql.AppendLine("  AND M_仕訳伝票.事業区分 = " & BusinessType.ToString)
        Else
            CommandSql.AppendLine("WHERE")
            CommandSql.AppendLine("  M_仕訳伝票.事業区分 = " & BusinessType)
        End If

        CommandSql.AppendLine("ORDER BY")
        CommandSql.AppendLine("  M_仕訳伝票.伝票日付,")
        CommandSql.AppendLine("  M_仕訳伝票.伝票No")

        Dim RS2 As ADODB.Recordset '// LastNo
        RS2 = New ADODB.Recordset

        ' A client-side cursor is required for the Filter property and for the Optimize property,
        ' which builds a local index on 伝票No to speed up the repeated filters.
        RS2.CursorLocation = CursorLocationEnum.adUseClient
        RS2.Open(CommandSql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

        RS2.Fields("伝票No").Properties("Optimize").Value = True

        '//後伝票
        CommandSql = New StringBuilder
        CommandSql.AppendLine("SELECT")
        CommandSql.AppendLine("  M_仕訳伝票.伝票No,")
        CommandSql.AppendLine("  M_仕訳伝票.伝票日付")
        CommandSql.AppendLine("FROM")
        CommandSql.AppendLine("  M_仕訳伝票")

        If MenuButton.Parameter = 0 Then
            CommandSql.AppendLine("WHERE")
            CommandSql.AppendLine("  M_仕訳伝票.決裁日付 IS NULL")
            CommandSql.AppendLine("  AND M_仕訳伝票.事業区分 = " & BusinessType.ToString)
        Else
            CommandSql.AppendLine("WHERE")
            CommandSql.AppendLine("  M_仕訳伝票.事業区分 = " & BusinessType.ToString)
        End If

        CommandSql.AppendLine("ORDER BY")
        CommandSql.AppendLine("  M_仕訳伝票.伝票日付,")
        CommandSql.AppendLine("  M_仕訳伝票.伝票No")

        ' RS3 runs the same query as RS2. It is only used to check that CheckCode itself exists,
        ' while RS2 is re-filtered during the search.
        Dim RS3 As ADODB.Recordset '// LastNo
        RS3 = New ADODB.Recordset

        RS3.CursorLocation = CursorLocationEnum.adUseClient
        RS3.Open(CommandSql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

        RS3.Fields("伝票No").Properties("Optimize").Value = True

        Try
            i = 1

            If NewData = True Then
                ' In the NewData case, the previous button is only touched when CheckCode − 1
                ' exists. It is then enabled with PreviousCode = CheckCode − 1. Otherwise the
                ' button keeps its earlier state.
                RS2.Filter = "伝票No = " & CStr(CheckCode - i)
                If RS2.EOF = False Then
                    comMovePrevious.Enabled = False

                    While CheckCode - i >= MinNumber
                        If RS2.EOF = False Then
                            comMovePrevious.Enabled = True
                            PreviousCode = RS2.Fields("伝票No").Value
                            Exit While
                        End If
                        i = i + 1

                        RS2.Filter = "伝票No = " & CStr(CheckCode - i)
                    End While
                End If
            Else
                ' If CheckCode is not in the filtered set, neither button is changed.
                RS3.Filter = "伝票No = " & CheckCode.ToString
                If RS3.EOF = False Then
                    RS2.Filter = "伝票No = " & (CheckCode - i).ToString
                    comMovePrevious.Enabled = False

                    ' Steps downward until a number exists. For example, with CheckCode 10,
                    ' MinNumber 7 and only 7 and 10 present, it tries 9, 8 and then 7, giving
                    ' PreviousCode 7. If CheckCode equals MinNumber, the loop never runs and the
                    ' button stays disabled.
                    While CheckCode - i >= MinNumber

                        If RS2.EOF = False Then
                            comMovePrevious.Enabled = True
                            PreviousCode = RS2.Fields("伝票No").Value
                            Exit While
                        End If
                        i = i + 1

                        RS2.Filter = "伝票No = " & (CheckCode - i).ToString
                    End While
                End If
            End If

            i = 1

            If NewData = True Then

                comMoveNext.Enabled = False
                ' A new 伝票 has no next one. NextCode is set to CheckCode − 1, but the button is
                ' disabled.
                NextCode = CheckCode - 1

            Else

                RS3.Filter = "伝票No = " & CheckCode.ToString
                If RS3.EOF = False Then
                    comMoveNext.Enabled = False

                    RS2.Filter = "伝票No = " & (CheckCode + i).ToString

                    ' Mirrors the downward search. For example, CheckCode 10 with MaxNumber 12 and
                    ' 12 present tries 11 and then 12, giving NextCode 12. CheckCode equal to
                    ' MaxNumber leaves the button disabled.
                    While CheckCode + i <= MaxNumber
                        If RS2.EOF = False Then
                            comMoveNext.Enabled = True
                            NextCode = RS2.Fields("伝票No").Value
                            Exit While
                        End If
                        i = i + 1

                        RS2.Filter = "伝票No = " & (CheckCode + i).ToString
                    End While
                End If
            End If

        Finally
            ' Both client recordsets were opened before the Try block. Closing them here releases
            ' them whatever the search did.
            RS2.Close()
            RS3.Close()
        End Try

    End Sub
    Private Sub comInputEx_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comInputEx.Click

        Dim intRow As Integer
        Dim intCol As Integer

        '//表示しているラベルをクリア

        ClearlblNumber()

        ' The dialog's default instance is disposed after use, so My.Forms creates a fresh one the
        ' next time it is shown.
        My.Forms.frmIpt_Shiwake_View.ShowDialog(Me)
        My.Forms.frmIpt_Shiwake_View.Dispose()

        '// ★班決定時にデータの格納箇所を
        For intRow = 0 To 63
            ' Only rows whose column 0 in PubStrData is non-empty overwrite the grid, copying all
            ' 20 columns. Other rows keep their current StrData contents. Any copied row marks the
            ' 伝票 as edited.
            If PubStrData(intRow, 0) <> "" Then
                For intCol = 0 To 19
                    StrData(intRow, intCol) = PubStrData(intRow, intCol)
                Next
                NowEdit = True
            End If
        Next intRow

        ' The grid is redrawn at the current scroll position, then totals are recalculated from
        ' the merged data.
        VScroll1_Change(VScroll1.Value)

        DispTotal()

    End Sub
    Private Sub comMovePrevious_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comMovePrevious.Click

        Dim r As DialogResult

        ClearlblNumber()

        If NowEdit = True Then
            ' MsgBox returns a MsgBoxResult. Its Yes, No and Cancel values are the same as the
            ' matching DialogResult values, so these comparisons select the intended branch.
            r = MsgBox("この伝票は変更されています。登録しますか？", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNoCancel, Me.Text)
            If r = DialogResult.Yes Then
                ' After a save attempt, the form moves only if comEntry_Click set EntryOK.
                ' Otherwise the current 伝票 stays on screen with its edits.
                comEntry_Click(comEntry, New System.EventArgs())
                If EntryOK = True Then DispData(PreviousCode)
            ElseIf r = DialogResult.No Then
                DispData(PreviousCode)
            ElseIf r = DialogResult.Cancel Then
                Exit Sub
            End If
        Else
            DispData(PreviousCode)
        End If

    End Sub
    ''' <summary>
    ''' Same flow as comMovePrevious_Click, but it loads NextCode as set by MoveBottunControl.
    ''' </summary>
    Private Sub comMoveNext_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comMoveNext.Click

        Dim r As DialogResult
        ClearlblNumber()
        If NowEdit = True Then
            r = MsgBox("この伝票は変更されています。登録しますか？", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNoCancel, Me.Text)
            If r = DialogResult.Yes Then
                '//追加NO10
                comEntry_Click(comEntry, New System.EventArgs())

                '//End
                If EntryOK = True Then DispData(NextCode)
            ElseIf r = DialogResult.No Then
                DispData(NextCode)
            ElseIf r = DialogResult.Cancel Then
                Exit Sub
            End If
        Else
            DispData(NextCode)
        End If

    End Sub
End Class
