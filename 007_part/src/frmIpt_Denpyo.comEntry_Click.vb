' Saves the journal voucher shown on the form when the register button is clicked. The handler
' first runs a chain of checks on the voucher number, date, category, balance differences and the
' 64 grid rows held in StrData; most failures show a message, move focus, set EntryOK to False and
' return. It then writes the header table M_仕訳伝票 and the line table M_仕訳伝票Sub inside one
' transaction on the shared connection DB. In edit mode it deletes and rebuilds the lines and
' updates the header; in new mode it inserts both. After a successful save the form is reset and
' the add-new handler is run.
Option Strict Off
Option Explicit On
Imports ADODB

Partial Friend Class frmIpt_Denpyo
    Inherits System.Windows.Forms.Form

#Region "登録ボタンクリック"
    ''' <summary>
    ''' 登録ボタンクリック
    ''' </summary>
    ''' <param name="eventSender">イベント発生オブジェクト</param>
    ''' <param name="eventArgs">イベントパラメータオブジェクト</param>
    Private Sub comEntry_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comEntry.Click
        Dim i As Integer
        Dim Drec As ADODB.Recordset
        Dim Srec As ADODB.Recordset
        ' Holds the voucher date as the joined "year/month/day" text; that same text is written to
        ' the date fields, not a converted Date.
        Dim Date3 As Object
        Dim FreeID As Integer
        Dim sql As System.Text.StringBuilder

        Try

            ' Runs before any check, so it happens even when validation later stops the save.
            Call ClearlblNumber()

            'エラーチェック
            '伝票№を数値チェック（非数値はエラー）
            If Not IsNumeric(txtNumber.Text) Then
                ' Empty or non-numeric text such as "12a" stops here. Later SQL puts the trimmed
                ' number in unquoted, so every query below depends on this check.
                MsgBox("伝票No.が入力されていないか、不正な値です。", MsgBoxStyle.Critical, Me.Text)
                With txtNumber
                    .Enabled = True
                    .Focus()
                    .SelectionStart = 0
                    .SelectionLength = Len(.Text)
                End With
                EntryOK = False
                Exit Sub
            End If

            ' Only a new voucher is checked for duplicates; in edit mode the number already
            ' belongs to the voucher being edited.
            If EditMode = False Then
                '伝票番号の重複をチェック
                sql = New System.Text.StringBuilder
                sql.AppendLine("SELECT")
                sql.AppendLine("  *")
                sql.AppendLine("FROM")
                sql.AppendLine("  M_仕訳伝票")
                sql.AppendLine("WHERE")
                sql.AppendLine("  伝票No = " & Trim(txtNumber.Text))
                ' The same voucher number may exist under another business type; only the pair of
                ' number and 事業区分 must be unique.
                sql.AppendLine("  AND 事業区分 = " & BusinessType.ToString())

                Dim Erec As New ADODB.Recordset
                ' Cursor type 0 is forward-only and lock type 1 is read-only; only EOF is read, to
                ' see whether any row matches.
                Erec.Open(sql.ToString(), DB, 0, 1)
                Try
                    If Erec.EOF = False Then
                        MsgBox("伝票番号が重複しています。伝票番号を変更して下さい。", MsgBoxStyle.Critical, Me.Text)
                        With txtNumber
                            .Focus()
                            .SelectionStart = 0
                            .SelectionLength = Len(.Text)
                        End With
                        EntryOK = False
                        Exit Sub
                    End If
                Finally
                    ' A Finally block also runs on Exit Sub, so the recordset is closed on the
                    ' duplicate path as well.
                    Erec.Close()
                End Try
            End If

            '伝票日付の入力をチェック（非日付型はエラー）
            Date3 = txtYear.Text & "/" & txtMonth.Text & "/" & txtDay.Text
            ' IsDate rejects impossible combinations, e.g. a day of 30 in month 2, and any empty
            ' part.
            If Not IsDate(Date3) Then
                MsgBox("伝票日付が入力されていないか、不正な値です。", MsgBoxStyle.Critical, Me.Text)
                txtMonth.Focus()
                txtMonth.SelectionStart = 0
                txtMonth.SelectionLength = Len(txtMonth.Text)
                EntryOK = False
                Exit Sub
            End If
            If ModuleZaimuShare.MenuButton.Parameter = 0 Then
                ' DateDiff returns a negative count when the voucher date falls before the 1st of
                ' the processing month, so that date itself is allowed. This lower bound applies
                ' only when MenuButton.Parameter is 0.
                If DateDiff(DateInterval.Day, CDate(OperateYear & "/" & OperateMonth & "/1"), CDate(Date3)) < 0 Then
                    MsgBox("処理月より前の日付は入力できません。", MsgBoxStyle.Critical, Me.Text)
                    txtYear.Focus()
                    txtYear.SelectionStart = 0
                    txtYear.SelectionLength = Len(txtYear.Text)
                    EntryOK = False
                    Exit Sub
                End If
            End If
            ' Negative means the voucher date lies after RegulateDate. RegulateDate itself is
            ' still accepted, making it the last allowed day.
            If DateDiff(DateInterval.Day, CDate(Date3), CDate(RegulateDate)) < 0 Then
                MsgBox("処理年度をこえる日付は入力できません。", MsgBoxStyle.Critical, Me.Text)
                txtYear.Focus()
                txtYear.SelectionStart = 0
                txtYear.SelectionLength = Len(txtYear.Text)
                EntryOK = False
                Exit Sub
            End If

            '区分の選択をチェック
            If cmbKeiriType.SelectedIndex = -1 Then
                MsgBox("区分を選択してください。", MsgBoxStyle.Critical, Me.Text)
                cmbKeiriType.Focus()
                EntryOK = False
                Exit Sub
            End If

            '借方と貸方（借主と貸主）の金額合計が一致しない場合
            If Diff.Taisyaku <> 0 Then
                'エラーメッセージを表示
                MsgBox("借方と貸方の金額合計に差額があります。" & vbCr & "修正後再度登録してください。", MsgBoxStyle.Critical, Me.Text)
                ' Any non-zero difference, positive or negative, blocks the save; a difference of
                ' 1 is enough.
                EntryOK = False
                Exit Sub
            End If

            '収支借方と収支貸方（借主と貸主）の金額合計が一致しない場合
            If Diff.CS <> 0 Then
                ' Same rule as the debit/credit balance, applied to the income-and-expenditure
                ' difference.
                MsgBox("収支借方と収支貸方の金額合計に差額があります。" & vbCr & "修正後再度登録してください。", MsgBoxStyle.Critical, Me.Text)
                EntryOK = False
                Exit Sub
            End If

            '合計行の金額すべてが０円の場合
            If CDec(lblTotalA.Text) + CDec(lblTotalB.Text) + CDec(lblTotalC.Text) + CDec(lblTotalD.Text) = 0 Then
                MsgBox("合計金額が0です。登録は中断されました。", MsgBoxStyle.Critical, Me.Text)
                EntryOK = False
                Exit Sub
            End If

            '１行目の科目の省略をチェック
            If StrData(0, 0) = "" Or StrData(0, 7) = "" Then
                MsgBox("科目の省略はできません。", MsgBoxStyle.Critical, Me.Text)
                If StrData(0, 0) = "" Then
                    DenpyoMeisai(0).textKanjyoCodeA.Focus()
                ElseIf StrData(0, 7) = "" Then
                    DenpyoMeisai(0).textKanjyoCodeB.Focus()
                End If
                EntryOK = False
                Exit Sub
            End If

            ' Scans all 64 grid rows (0 to 63). A row with either fixed code filled needs a
            ' non-zero amount on both sides. These two returns leave EntryOK unchanged.
            For i = 0 To 63
                If StrData(i, 0) <> "" Or StrData(i, 7) <> "" Then
                    '借方または貸方の科目入力がある場合に、金額がないとエラー
                    '借方
                    If CDec(IIf(StrData(i, 6) = "", 0, StrData(i, 6))) = 0 Then
                        MsgBox((i + 1) & "行目の金額が入力されていません。金額を入力するか、行を削除してください。", MsgBoxStyle.Exclamation, Me.Text)
                        Exit Sub
                    End If
                    '貸方
                    If CDec(IIf(StrData(i, 13) = "", 0, StrData(i, 13))) = 0 Then
                        MsgBox((i + 1) & "行目の金額が入力されていません。金額を入力するか、行を削除してください。", MsgBoxStyle.Exclamation, Me.Text)
                        Exit Sub
                    End If
                End If
            Next

            '更新(DBへ書き込み)スタート
            If EditMode = True Then
                '編集モードのとき
                '修正内容の更新
                DB.BeginTrans()
                Try
                    '「仕訳伝票Sub」の削除
                    sql = New System.Text.StringBuilder
                    ' Removes every stored line of this voucher and business type, so the lines
                    ' are rebuilt from the grid. A row cleared on the form is not written back.
                    ' The deletion is undone if the transaction rolls back.
                    sql.AppendLine("DELETE")
                    sql.AppendLine("  M_仕訳伝票Sub.伝票No,")
                    sql.AppendLine("  *")
                    sql.AppendLine("FROM")
                    sql.AppendLine("  M_仕訳伝票Sub")
                    sql.AppendLine("WHERE")
                    sql.AppendLine("  M_仕訳伝票Sub.伝票No = " & Trim(txtNumber.Text))
                    sql.AppendLine("  AND 事業区分 = " & BusinessType.ToString())
                    DB.Execute(sql.ToString())

                    '「仕訳伝票」の更新
                    '該当レコードを呼び出し
                    sql = New System.Text.StringBuilder
                    sql.AppendLine("SELECT")
                    sql.AppendLine("  *")
                    sql.AppendLine("FROM")
                    sql.AppendLine("  M_仕訳伝票")
                    sql.AppendLine("WHERE")
                    sql.AppendLine("  伝票No = " & Trim(txtNumber.Text))
                    sql.AppendLine("  AND 事業区分 = " & BusinessType.ToString())

                    Drec = New ADODB.Recordset
                    ' Cursor type 1 is keyset and lock type 2 is pessimistic, which lets the
                    ' matched header row be edited in place.
                    Drec.Open(sql.ToString(), DB, 1, 2)
                    Try
                        If Drec.EOF = False Then
                            '伝票更新
                            Drec.Fields("伝票日付").Value = Date3
                            ' The header amount comes from lblTotalA alone; the other totals are
                            ' not stored on the header.
                            Drec.Fields("金額").Value = lblTotalA.Text
                            Drec.Fields("事業区分").Value = BusinessType
                            Drec.Update()
                        Else
                            '通常ありえないロジック。
                            '存在するから編集モードになり、このボタンが押下されたはずなので。
                            MsgBox("伝票番号 " & Trim(txtNumber.Text) & " は、未登録です。新規登録モードで入力してください。", MsgBoxStyle.Critical, Me.Text)
                            ' The add-new handler runs first and the rollback follows, which
                            ' restores the lines deleted above.
                            comAddNew_Click(comAddNew, New System.EventArgs())
                            DB.RollbackTrans()
                            EntryOK = False
                            Exit Sub
                        End If
                    Finally
                        Drec.Close()
                    End Try

                    '「仕訳伝票Sub」の新規追加
                    sql = New System.Text.StringBuilder
                    sql.AppendLine("SELECT")
                    sql.AppendLine("  *")
                    sql.AppendLine("FROM")
                    sql.AppendLine("  M_仕訳伝票Sub")
                    '枠が存在するだけループ
                    Srec = New ADODB.Recordset
                    ' The whole line table is opened only as a target for AddNew; no existing rows
                    ' are read.
                    Srec.Open(sql.ToString(), DB, 1, 2)
                    Try
                        For i = 0 To 63
                            '金額が未入力だったら０を入れる
                            If StrData(i, 6) = "" Then StrData(i, 6) = 0
                            ' Column 2 filled with a zero debit amount stops the save and rolls
                            ' back the deletion. ErrForcus receives the debit amount field and the
                            ' row index.
                            If StrData(i, 2) <> "" And CDbl(StrData(i, 6)) = 0 Then
                                MsgBox("金額が必要です。", MsgBoxStyle.Critical, Me.Text)
                                ErrForcus(DenpyoMeisai(0).textMoneyA, i)
                                DB.RollbackTrans()
                                EntryOK = False
                                Exit Sub
                            End If

                            '金額が未入力だったら０を入れる
                            If StrData(i, 13) = "" Then StrData(i, 13) = 0
                            ' Same rule for the credit side, using column 9 and credit amount
                            ' column 13.
                            If StrData(i, 9) <> "" And CDbl(StrData(i, 13)) = 0 Then
                                MsgBox("金額が必要です。", MsgBoxStyle.Critical, Me.Text)
                                ErrForcus(DenpyoMeisai(0).textMoneyB, i)
                                DB.RollbackTrans()
                                EntryOK = False
                                Exit Sub
                            End If
                            ' Only a strictly positive amount with an empty column 2 or 9 is
                            ' reported, so a negative amount without a name passes.
                            If StrData(i, 2) <> "" Or StrData(i, 9) <> "" Then
                                If StrData(i, 2) = "" And CDbl(StrData(i, 6)) > 0 Then
                                    MsgBox("科目名を指定して下さい。", MsgBoxStyle.Critical, Me.Text)
                                    ErrForcus(DenpyoMeisai(0).textKanjyoCodeA, i)
                                    DB.RollbackTrans()
                                    EntryOK = False
                                    Exit Sub
                                ElseIf (StrData(i, 9) = "" And CDbl(StrData(i, 13)) > 0) Then
                                    '貸方
                                    MsgBox("科目名を指定して下さい。", MsgBoxStyle.Critical, Me.Text)
                                    ErrForcus(DenpyoMeisai(0).textKanjyoCodeB, i)
                                    DB.RollbackTrans()
                                    EntryOK = False
                                    Exit Sub
                                End If
                            End If

                            '入力されたものを追加
                            If StrData(i, 0) <> "" And StrData(i, 7) <> "" Then
                                '行があってかつ科目が入っていればサブテーブルに登録
                                '新しいレコードとして作成
                                Srec.AddNew()

                                ' In edit mode each line item gets its own Code from GetID, as
                                ' on the new-voucher path.
                                Srec.Fields("Code").Value = GetID("M_仕訳伝票Sub", "Code")
                                Srec.Fields("伝票No").Value = txtNumber.Text
                                Srec.Fields("事業区分").Value = BusinessType
                                ' RowID is one-based: grid row 0 is stored as 1 and grid row 63 as
                                ' 64.
                                Srec.Fields("RowID").Value = i + 1

                                Srec.Fields("借方固定コード").Value = IIf(StrData(i, 0) = "", DBNull.Value, StrData(i, 0)) '借方固定コード
                                Srec.Fields("借方科目コード").Value = IIf(StrData(i, 1) = "", DBNull.Value, StrData(i, 1)) '借方科目コード
                                Srec.Fields("借方税区分").Value = IIf(StrData(i, 3) = "", DBNull.Value, StrData(i, 3)) '借方予算区分
                                Srec.Fields("借方税率").Value = IIf(StrData(i, 4) = "", DBNull.Value, StrData(i, 4)) '借方会計区分
                                Srec.Fields("貸方税区分").Value = IIf(StrData(i, 10) = "", DBNull.Value, StrData(i, 10)) '貸方予算区分
                                Srec.Fields("貸方税率").Value = IIf(StrData(i, 11) = "", DBNull.Value, StrData(i, 11)) '貸方会計区分
                                Srec.Fields("借方金額").Value = IIf(StrData(i, 6) = "", DBNull.Value, StrData(i, 6)) '借方金額
                                Srec.Fields("貸方固定コード").Value = IIf(StrData(i, 7) = "", DBNull.Value, StrData(i, 7))   '貸方固定コード
                                Srec.Fields("貸方科目コード").Value = IIf(StrData(i, 8) = "", DBNull.Value, StrData(i, 8)) '貸方科目コード
                                Srec.Fields("貸方金額").Value = IIf(StrData(i, 13) = "", DBNull.Value, StrData(i, 13)) '貸方金額
                                ' The description is copied as is, so an empty description is
                                ' stored as an empty string rather than Null.
                                Srec.Fields("摘要").Value = StrData(i, 14) '摘要
                                Srec.Fields("種別").Value = IIf(StrData(i, 15) = "", DBNull.Value, StrData(i, 15)) '摘要線
                                Srec.Fields("借方予算執行者ID").Value = IIf(StrData(i, 18) = "", DBNull.Value, StrData(i, 18)) '借方予算執行者ID
                                Srec.Fields("貸方予算執行者ID").Value = IIf(StrData(i, 19) = "", DBNull.Value, StrData(i, 19)) '貸方予算執行者ID
                                Srec.Update()
                            End If
                        Next
                    Finally
                        Srec.Close()
                    End Try

                    ' The deletion, header update and new lines become permanent together. After
                    ' this the method continues to the reset at the end.
                    DB.CommitTrans()
                    EntryOK = True
                Catch excp As System.Exception
                    'エラー処理
                    DB.RollbackTrans()
                    ' EntryOK is set to False here, and the reset below is skipped so the input
                    ' stays on the form.
                    Call MessageBox.Show(Me, excp.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    ' Any exception from the statements above lands here after the rollback.
                    ' Returning early skips the reset, so the user's input stays on the form.
                    EntryOK = False
                    Exit Sub
                End Try
            Else
                ' 新規登録モードだったとき
                ' まず0円の入力は不明などで起票されない
                If lblTotalA.Text = 0 Then
                Else
                    'IDの生成
                    FreeID = GetMaxID("M_仕訳伝票", "Code")

                    ' FreeID is taken before the transaction begins, and the header uses it.
                    DB.BeginTrans()
                    '「仕訳伝票」登録
                    Try
                        ' Header insertion for a new voucher, using the FreeID obtained before the
                        ' transaction began.
                        sql = New System.Text.StringBuilder
                        sql.AppendLine("SELECT")
                        sql.AppendLine("  *")
                        sql.AppendLine("FROM")
                        sql.AppendLine("  M_仕訳伝票")

                        Srec = New ADODB.Recordset
                        ' Opened with a keyset cursor and pessimistic lock, only to append one
                        ' row.
                        Srec.Open(sql.ToString(), DB, 1, 2)
                        Try
                            Srec.AddNew() '仕訳伝票新規登録
                            Srec.Fields("Code").Value = FreeID
                            ' The trimmed voucher number is stored both as 伝票No and as 詳細コード.
                            Srec.Fields("伝票No").Value = Trim(txtNumber.Text)
                            Srec.Fields("伝票日付").Value = Date3
                            Srec.Fields("金額").Value = lblTotalA.Text
                            Srec.Fields("事業区分").Value = BusinessType
                            Srec.Fields("詳細コード").Value = Trim(txtNumber.Text)
                            '2017/6/15 登録モード追加
                            If ModuleZaimuShare.MenuButton.Parameter = 1 Then
                                ' With MenuButton.Parameter 1 the header is flagged as 本登録, and
                                ' 決裁日付 takes the voucher date. With Parameter 0 the
                                ' processing-month check ran earlier instead.
                                Srec.Fields("本登録").Value = True
                                Srec.Fields("決裁日付").Value = Date3
                            End If
                            Srec.Update()
                        Finally
                            Srec.Close()
                        End Try

                        'サブテーブルへの登録
                        sql = New System.Text.StringBuilder
                        sql.AppendLine("SELECT")
                        sql.AppendLine("  *")
                        sql.AppendLine("FROM")
                        sql.AppendLine("  M_仕訳伝票Sub")

                        Dim Srec2 = New ADODB.Recordset
                        ' Unlike the edit path, this loop does not repeat the per-row amount and
                        ' name checks; rows are written as the grid holds them.
                        Srec2.Open(sql.ToString(), DB, 1, 2)
                        Try
                            For i = 0 To 63
                                ' A row is inserted only when both fixed codes are present. Blank
                                ' amounts here are still "", so they become Null.
                                If StrData(i, 0) <> "" And StrData(i, 7) <> "" Then
                                    '行があってかつ科目が入っていればサブテーブルに登録
                                    Srec2.AddNew() '新しいレコードとして作成
                                    ' Every line item of the new voucher gets its own Code
                                    ' from GetID.
                                    Srec2.Fields("Code").Value = GetID("M_仕訳伝票Sub", "Code")
                                    Srec2.Fields("伝票No").Value = txtNumber.Text
                                    Srec2.Fields("事業区分").Value = BusinessType
                                    ' As in edit mode, RowID is the grid index plus one.
                                    Srec2.Fields("RowID").Value = i + 1

                                    Srec2.Fields("借方固定コード").Value = IIf(StrData(i, 0) = "", DBNull.Value, StrData(i, 0)) '借方固定コード
                                    Srec2.Fields("借方科目コード").Value = IIf(StrData(i, 1) = "", DBNull.Value, StrData(i, 1)) '借方科目コード
                                    Srec2.Fields("借方税区分").Value = IIf(StrData(i, 3) = "", DBNull.Value, StrData(i, 3)) '借方予算区分
                                    Srec2.Fields("借方税率").Value = IIf(StrData(i, 4) = "", DBNull.Value, StrData(i, 4)) '借方会計区分
                                    Srec2.Fields("貸方税区分").Value = IIf(StrData(i, 10) = "", DBNull.Value, StrData(i, 10)) '貸方予算区分
                                    Srec2.Fields("貸方税率").Value = IIf(StrData(i, 11) = "", DBNull.Value, StrData(i, 11)) '貸方会計区分
                                    Srec2.Fields("借方金額").Value = IIf(StrData(i, 6) = "", DBNull.Value, StrData(i, 6)) '借方金額
                                    Srec2.Fields("貸方固定コード").Value = IIf(StrData(i, 7) = "", DBNull.Value, StrData(i, 7)) '貸方固定コード
                                    Srec2.Fields("貸方科目コード").Value = IIf(StrData(i, 8) = "", DBNull.Value, StrData(i, 8)) '貸方科目コード
                                    Srec2.Fields("貸方金額").Value = IIf(StrData(i, 13) = "", DBNull.Value, StrData(i, 13)) '貸方金額
                                    Srec2.Fields("摘要").Value = StrData(i, 14) '摘要
                                    Srec2.Fields("種別").Value = IIf(StrData(i, 15) = "", DBNull.Value, StrData(i, 15)) '摘要線
                                    Srec2.Fields("借方予算執行者ID").Value = IIf(StrData(i, 18) = "", DBNull.Value, StrData(i, 18)) '借方予算執行者ID
                                    Srec2.Fields("貸方予算執行者ID").Value = IIf(StrData(i, 19) = "", DBNull.Value, StrData(i, 19)) '貸方予算執行者ID
                                    Srec2.Update()
                                End If
                            Next
                        Finally
                            Srec2.Close()
                        End Try
                        ' The form switches to edit mode for the voucher just saved before the
                        ' commit is issued.
                        EditMode = True
                        NowEdit = False
                        ' The header and all line rows are committed together; an exception before
                        ' this point rolls both back.
                        DB.CommitTrans()

                        EntryOK = True '仕訳明細へ

                    Catch excp As System.Exception
                        'エラー処理
                        DB.RollbackTrans()
                        Call MessageBox.Show(Me, excp.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                        ' The input is kept on the form, because returning here skips the reset.
                        EntryOK = False
                        Exit Sub
                    End Try
                End If
            End If
            '更新が終了

            '更新成功
            txtNumber.Enabled = True
            ' This reset runs after either branch. That includes a new voucher whose total is
            ' zero, where nothing is written.
            NowEdit = False

            ' This reset also runs after a new voucher whose lblTotalA is 0, where nothing was
            ' written.
            Call DispMode(1) '１行目:通常モード、２行目：閲覧モード
            comAddNew.Enabled = True
            ' Convert.ToInt32 needs the voucher text to be a whole number; otherwise the exception
            ' is reported by the outer handler after the data has already been committed.
            Call MoveBottunControl(Convert.ToInt32(txtNumber.Text), False)
            ' This runs the same add-new handler that the edit path calls when the header row is
            ' missing, preparing the form for the next voucher.
            comAddNew.PerformClick()

        Catch ex As Exception
            ' Exceptions from validation queries and from the reset steps arrive here. No rollback
            ' happens at this level, and EntryOK is left as it was.
            MessageBox.Show(Me, ex.Message)
        End Try

    End Sub
#End Region


End Class
