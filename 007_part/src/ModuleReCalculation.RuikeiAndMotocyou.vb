' Rebuilds the accounting data of the current BusinessType during a recalculation. Initialization
' clears the M_元帳 ledger rows when MotocyouHandl is set, the H_残高 rows inside the recalculation
' range and all T_集計 rows. MoveMotocyou is then called for one year and month at a time. It copies
' the lines of posted journal vouchers into M_元帳 under new, consecutive IDs. SetRuikei fills one
' row's cumulative debit and credit from its balance, based on the matching account's processing
' category.
Imports System.Text

Partial Module ModuleReCalculation
    ''' <summary>
    ''' Upper bound for the H_残高 deletion in Initialization, and the bound is not included. It is
    ''' read through CStr and DateTime.Parse, so it must hold a value that parses as a date before
    ''' Initialization runs.
    ''' </summary>
    Private MyFinalDate As Object

    ''' <summary>
    ''' The Filter stays set on RS_K after this returns, so a caller that reuses RS_K sees only the
    ''' rows for KoteiCode. When no account matches, both cumulative totals become 0.
    ''' </summary>
    Private Sub SetRuikei(ByRef RS_K As ADODB.Recordset, ByRef RS As ADODB.Recordset, ByRef KoteiCode As Integer)
        RS_K.Filter = "固定コード = " & KoteiCode
        If RS_K.EOF Then
            RS.Fields("借方累計").Value = 0
            RS.Fields("貸方累計").Value = 0
        Else
            ' A 処理区分 of -1 puts the balance on the credit side, and any other value puts it on the
            ' debit side. For example, a 残高 of 500 with 処理区分 -1 gives 借方累計 0 and 貸方累計 500.
            If RS_K.Fields("処理区分").Value = -1 Then
                RS.Fields("借方累計").Value = 0
                RS.Fields("貸方累計").Value = RS.Fields("残高").Value
            Else
                RS.Fields("借方累計").Value = RS.Fields("残高").Value
                RS.Fields("貸方累計").Value = 0
            End If
        End If
    End Sub
    Private Sub Initialization()   '再計算の初期設定
        Dim strSQL As StringBuilder
        '当事業年度の元帳履歴を削除
        If MotocyouHandl = True Then
            strSQL = New StringBuilder
            With strSQL
                .AppendLine("DELETE")
                .AppendLine("FROM")
                .AppendLine("  M_元帳")
                .AppendLine("WHERE")
                .AppendLine("  M_元帳.事業区分 = " & BusinessType.ToString)
            End With
            DB.Execute(strSQL.ToString)
        End If
        'H_残高を削除
        strSQL = New StringBuilder
        With strSQL
            .AppendLine("DELETE")
            .AppendLine("FROM")
            .AppendLine("  H_残高")
            .AppendLine("WHERE")
            .AppendLine("  事業区分 = " & BusinessType.ToString)
            ' Year and month are packed as Year*100+Month so they can be compared with the yyyyMM
            ' text of the bounds. Month 4 of year Y becomes Y*100+4. The month of MyFirstDate is
            ' included and the month of MyFinalDate is excluded.
            .AppendLine("  AND ((Year * 100) + Month) >= " & DateTime.Parse(CStr(MyFirstDate)).ToString("yyyyMM") & " AND ((Year * 100) + Month) < " & DateTime.Parse(CStr(MyFinalDate)).ToString("yyyyMM"))
        End With
        DB.Execute(strSQL.ToString)
        'T_集計を削除
        strSQL = New StringBuilder
        With strSQL
            .AppendLine("DELETE")
            .AppendLine("FROM")
            .AppendLine("  T_集計")
            .AppendLine("WHERE")
            ' Unlike H_残高, every T_集計 row of the business type is removed, whatever its date.
            .AppendLine("  T_集計.事業区分 = " & BusinessType.ToString)
        End With
        DB.Execute(strSQL.ToString)
    End Sub
    ''' <summary>
    ''' Appends one ledger row per detail line of every posted voucher in TargetYear/TargetMonth.
    ''' All inserts share one transaction, so a failure leaves no partial month behind.
    ''' </summary>
    Private Sub MoveMotocyou(ByRef TargetYear As Integer, ByRef TargetMonth As Integer, ByRef MyP_Bar As ProgressBar)


        Dim strSQL As StringBuilder
        Dim RS_M As ADODB.Recordset
        Dim RS_S As ADODB.Recordset
        Dim RS_B As ADODB.Recordset
        Dim RowCount As Integer
        Dim Temp_MotoID As Integer

        Cursor.Current = MousePoint_1

        strSQL = New StringBuilder
        '元帳最大ID番号を取得
        With strSQL
            .AppendLine("SELECT")
            .AppendLine("  MAX(M_元帳.ID) AS 元帳ID")
            .AppendLine("FROM")
            .AppendLine("  M_元帳")
        End With
        RS_M = New ADODB.Recordset
        With RS_M
            .Open(strSQL.ToString, DB)
            Try
                If Not .EOF Then
                    ' MAX over an empty table still returns one row, holding NULL. The DBNull
                    ' check is what turns that into 0, so the first new ID is 1.
                    Temp_MotoID = IIf(IsDBNull(.Fields("元帳ID").Value) = True, 0, .Fields("元帳ID").Value)
                Else
                    Temp_MotoID = 0
                End If
            Finally
                .Close()
            End Try
        End With

        strSQL = New StringBuilder
        With strSQL
            .AppendLine("SELECT")
            .AppendLine("  *")
            .AppendLine("FROM")
            .AppendLine("  M_仕訳伝票Sub")
            .AppendLine("WHERE")
            .AppendLine("  事業区分=" & BusinessType.ToString)
        End With
        RS_S = New ADODB.Recordset
        With RS_S
            ' Optimize needs a client-side cursor. It builds a local index on 伝票No, which speeds
            ' up the repeated Find calls below.
            .CursorLocation = ADODB.CursorLocationEnum.adUseClient
            .Open(strSQL.ToString, DB)
            .Fields("伝票No").Properties("Optimize").Value = True
        End With


        strSQL = New StringBuilder
        With strSQL
            .AppendLine("SELECT")
            .AppendLine("  *")
            .AppendLine("FROM")
            .AppendLine("  M_元帳")
        End With
        RS_B = New ADODB.Recordset
        RS_B.Open(strSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)

        DB.BeginTrans()
        Try
            strSQL = New StringBuilder
            With strSQL
                .AppendLine("SELECT")
                .AppendLine("  *")
                .AppendLine("FROM")
                .AppendLine("  M_仕訳伝票")
                .AppendLine("WHERE")
                .AppendLine("  IsDate(M_仕訳伝票.決裁日付)")
                .AppendLine("  AND M_仕訳伝票.保留伝票 = False")
                .AppendLine("  AND 本登録 = True")
                ' Format$ with 'yyyy/m' leaves the month unpadded, which matches
                ' TargetMonth.ToString. Month 4 is compared as 'Y/4', not 'Y/04'.
                .AppendLine("  AND Format$(伝票日付,'yyyy/m') = '" & TargetYear.ToString & "/" & TargetMonth.ToString & "'")
                .AppendLine("  AND 事業区分 = " & BusinessType.ToString)
                .AppendLine("ORDER BY")
                .AppendLine("  伝票日付,")
                .AppendLine("  伝票No")
            End With
            RS_M = New ADODB.Recordset
            With RS_M
                .Open(strSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)

                Try

                    If Not .EOF Then
                        ' Moving to the last row and back makes RecordCount reliable for sizing
                        ' the progress bar. The bar gets 11 more steps than there are vouchers.
                        .MoveLast()
                        .MoveFirst()
                        With MyP_Bar
                            .Minimum = 0
                            .Value = 0
                            .Maximum = RS_M.RecordCount + 11
                        End With

                        Do Until .EOF
                            RS_S.MoveFirst()
                            ' A detail row matches when its 伝票No equals the header's 詳細コード. The
                            ' ledger row stores the header's 伝票No as 伝票番号.
                            RS_S.Find("伝票No = " & RS_M.Fields("詳細コード").Value.ToString, 0, ADODB.SearchDirectionEnum.adSearchForward)
                            If Not RS_S.EOF Then
                                RowCount = 0
                                ' The ID is raised once before every inserted row. After a maximum
                                ' ID of 10, a voucher with three detail lines gets IDs 11, 12 and
                                ' 13.
                                Temp_MotoID += 1
                                Do Until RS_S.EOF
                                    RS_B.AddNew()
                                    RS_B.Fields("ID").Value = Temp_MotoID
                                    RS_B.Fields("借方科目").Value = RS_S.Fields("借方固定コード").Value
                                    RS_B.Fields("貸方科目").Value = RS_S.Fields("貸方固定コード").Value
                                    RS_B.Fields("伝票日付").Value = RS_M.Fields("伝票日付").Value
                                    RS_B.Fields("事業区分").Value = BusinessType
                                    RS_B.Fields("伝票番号").Value = RS_M.Fields("伝票No").Value
                                    RS_B.Fields("行番号").Value = RS_S.Fields("RowID").Value
                                    RS_B.Fields("借方金額").Value = RS_S.Fields("借方金額").Value
                                    RS_B.Fields("貸方金額").Value = RS_S.Fields("貸方金額").Value
                                    RS_B.Fields("借方税区分").Value = RS_S.Fields("借方税区分").Value
                                    RS_B.Fields("貸方税区分").Value = RS_S.Fields("貸方税区分").Value
                                    RS_B.Fields("借方税率").Value = RS_S.Fields("借方税率").Value
                                    RS_B.Fields("貸方税率").Value = RS_S.Fields("貸方税率").Value
                                    RS_B.Fields("摘要").Value = RS_S.Fields("摘要").Value
                                    RS_B.Fields("借方予算執行者ID").Value = RS_S.Fields("借方予算執行者ID").Value
                                    RS_B.Fields("貸方予算執行者ID").Value = RS_S.Fields("貸方予算執行者ID").Value
                                    RS_B.Update()

                                    ' A skip of 1 starts the search at the row after the current
                                    ' one, so each matching line is inserted once. EOF means the
                                    ' voucher has no more lines.
                                    RS_S.Find("伝票No = " & RS_M.Fields("詳細コード").Value.ToString, 1, ADODB.SearchDirectionEnum.adSearchForward)
                                    If RS_S.EOF Then
                                        Exit Do
                                    Else
                                        RowCount += 1
                                        Temp_MotoID += 1
                                    End If
                                Loop
                            End If
                            RS_M.MoveNext()
                            ' The cap keeps the bar from going past Maximum.
                            If MyP_Bar.Value < MyP_Bar.Maximum Then
                                MyP_Bar.Value += 1
                            End If
                        Loop
                    End If

                Finally
                    .Close()
                End Try
            End With

            ' The commit happens only after every voucher of the month has been processed. An
            ' exception anywhere above rolls back all rows added in this call.
            DB.CommitTrans()
            Cursor.Current = MousePoint_0
            MyP_Bar.Value = 0
            Application.DoEvents()

        Catch ex As Exception
            DB.RollbackTrans()
            MessageBox.Show(ex.Message & vbCrLf & "再計算に失敗しました。", "再計算", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            RS_S.Close()
            ' A failure during AddNew can leave RS_B with a pending row. That row is discarded
            ' before the recordset is closed.
            If RS_B.EditMode <> ADODB.EditModeEnum.adEditNone Then
                RS_B.CancelUpdate()
            End If
            RS_B.Close()
        End Try
    End Sub
End Module
