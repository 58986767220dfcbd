''' <summary>
''' Copies approved vouchers of one 事業区分 and month from M_仕訳伝票, with their detail lines from
''' M_仕訳伝票Sub, into M_元帳, writing one ledger row per detail line. MoveMotocyou first reads the
''' highest ledger ID and loads the division's detail lines into a client-side recordset indexed on
''' 伝票No. It then walks the matching headers in date and number order, using Find to reach each
''' header's lines and AddNew to write them with consecutive IDs. The inserts run in one transaction
''' on the shared DB connection. That transaction is committed at the end or rolled back with a
''' message box on any error.
''' </summary>
Module ModuleMotochou

    ' 元帳処理フィールドリスト
    Private MotochouFieldList As Object = New Object() {"ID", _
                                   "借方科目", _
                                   "貸方科目", _
                                   "伝票日付", _
                                   "事業区分", _
                                   "伝票番号", _
                                   "行番号", _
                                   "借方金額", _
                                   "貸方金額", _
                                   "借方税区分", _
                                   "貸方税区分", _
                                   "借方税率", _
                                   "貸方税率", _
                                   "摘要", _
                                   "借方予算執行者ID", _
                                   "貸方予算執行者ID"}

    ''' <summary>
    ''' 仕訳伝票から元帳への移動
    ''' </summary>
    ''' <param name="KeiriKubun">移動対象経理区分</param>
    ''' <param name="TargetYear">対象年</param>
    ''' <param name="TargetMonth">対象月</param>
    ''' <param name="MyP_Bar">対象プログレスバー</param>
    ''' <returns>正常終了の成否</returns>
    ''' <remarks></remarks>
    Public Function MoveMotocyou(ByVal KeiriKubun As Integer, ByVal TargetYear As Integer, ByVal TargetMonth As Integer, _
                                 ByVal MyP_Bar As ProgressBar) As Boolean
        ' Stays True unless the Catch block runs.
        Dim RV As Boolean = True
        Dim RS As ADODB.Recordset
        Dim RSM As ADODB.Recordset
        Dim RSS As ADODB.Recordset

        ' ID for the next ledger row. IDs are assigned here, continuing after the current maximum.
        Dim DBID As Integer
        Dim DBSID As Integer


        Dim sSQL As New System.Text.StringBuilder

        sSQL.AppendLine("SELECT")
        sSQL.AppendLine("  MAX(M_元帳.ID) AS 元帳ID")
        sSQL.AppendLine("FROM")
        sSQL.AppendLine("  M_元帳")
        RS = New ADODB.Recordset
        RS.Open(sSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            With RS
                If Not .EOF Then
                    ' On an empty ledger MAX returns Null, giving 0, so the first new row gets ID
                    ' 1.
                    DBID = If(IsDBNull(.Fields("元帳ID").Value), 0, CInt(.Fields("元帳ID").Value))
                Else
                    DBID = 0
                End If
            End With
        Finally
            RS.Close()

        End Try

        sSQL = New System.Text.StringBuilder
        sSQL.AppendLine("SELECT")
        sSQL.AppendLine("  *")
        sSQL.AppendLine("FROM")
        sSQL.AppendLine("  M_仕訳伝票Sub")
        sSQL.AppendLine("WHERE")
        sSQL.AppendLine("  事業区分=" & KeiriKubun.ToString)
        RSS = New ADODB.Recordset
        ' The whole division's detail lines are loaded once. The client cursor and the Optimize
        ' index on 伝票No speed up the many Find calls below.
        RSS.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        RSS.Open(sSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        RSS.Fields("伝票No").Properties("Optimize").Value = True

        sSQL = New System.Text.StringBuilder
        sSQL.AppendLine("SELECT")
        sSQL.AppendLine("  *")
        sSQL.AppendLine("FROM")
        sSQL.AppendLine("  M_元帳")
        RSM = New ADODB.Recordset
        ' Opened on the whole table only so new rows can be added through AddNew.
        RSM.Open(sSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockPessimistic)


        ' The transaction starts after the lookups and covers every AddNew.
        DB.BeginTrans()
        Try
            sSQL = New System.Text.StringBuilder
            sSQL.AppendLine("SELECT")
            sSQL.AppendLine("  *")
            sSQL.AppendLine("FROM")
            sSQL.AppendLine("  M_仕訳伝票")
            sSQL.AppendLine("WHERE")
            sSQL.AppendLine("  IsDate(M_仕訳伝票.決裁日付)")
            sSQL.AppendLine("  AND M_仕訳伝票.保留伝票 = False")
            sSQL.AppendLine("  AND 本登録 = True")
            ' Neither side pads the month, so month 4 yields "/4" in both the Format$ result and
            ' the built string, and they match.
            sSQL.AppendLine("  AND Format$(伝票日付,'yyyy/m') = '" & TargetYear.ToString & "/" & TargetMonth.ToString & "'")
            sSQL.AppendLine("  AND 事業区分 = " & KeiriKubun.ToString)
            sSQL.AppendLine("ORDER BY")
            sSQL.AppendLine("  伝票日付,")
            sSQL.AppendLine("  伝票No")
            RS = New ADODB.Recordset
            RS.Open(sSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)

            Try
                With RS
                    If Not .EOF Then
                        ' MoveLast then MoveFirst makes sure RecordCount is filled before it sets
                        ' the bar's Maximum.
                        .MoveLast()
                        .MoveFirst()
                        With MyP_Bar
                            .Minimum = 0
                            .Value = 0
                            .Maximum = RS.RecordCount + 11
                        End With
                        Do Until .EOF

                            ' The previous header's search ended at EOF, so the search must
                            ' restart from the first row.
                            RSS.MoveFirst()
                            ' Skip 0 lets the current row match. The header's 詳細コード links to 伝票No
                            ' in M_仕訳伝票Sub.
                            RSS.Find("伝票No = " & .Fields("詳細コード").Value.ToString, 0, ADODB.SearchDirectionEnum.adSearchForward)
                            If Not RSS.EOF Then
                                DBSID = 0
                                ' The first line of a header takes its ID here and each further
                                ' line at the DBID += 1 below. With a maximum of 50 and three
                                ' lines, the rows get 51, 52 and 53.
                                DBID += 1
                                Do Until RSS.EOF

                                    ' 項目設定
                                    Dim DataList As Object() = {DBID, _
                                                                RSS.Fields("借方固定コード").Value, _
                                                                RSS.Fields("貸方固定コード").Value, _
                                                                .Fields("伝票日付").Value, _
                                                                KeiriKubun, _
                                                                .Fields("伝票No").Value, _
                                                                RSS.Fields("RowID").Value, _
                                                                RSS.Fields("借方金額").Value, _
                                                                RSS.Fields("貸方金額").Value, _
                                                                RSS.Fields("借方税区分").Value, _
                                                                RSS.Fields("貸方税区分").Value, _
                                                                RSS.Fields("借方税率").Value, _
                                                                RSS.Fields("貸方税率").Value, _
                                                                RSS.Fields("摘要").Value, _
                                                                RSS.Fields("借方予算執行者ID").Value, _
                                                                RSS.Fields("貸方予算執行者ID").Value}
                                    RSM.AddNew(MotochouFieldList, DataList)

                                    ' Skip 1 continues from the row after the current match. EOF
                                    ' means the header has no more lines.
                                    RSS.Find("伝票No = " & .Fields("詳細コード").Value.ToString, 1, ADODB.SearchDirectionEnum.adSearchForward)
                                    If RSS.EOF Then
                                        Exit Do
                                    Else
                                        DBSID += 1
                                        DBID += 1
                                    End If
                                Loop
                            End If

                            ' 次へ
                            .MoveNext()
                            If MyP_Bar.Value < MyP_Bar.Maximum Then
                                SetProgressBarValue(MyP_Bar, MyP_Bar.Value + 1)
                            End If
                        Loop

                    End If

                End With

            Finally
                RS.Close()

            End Try

            ' Committed only after every header has been copied, so a failure leaves no partial
            ' month.
            DB.CommitTrans()

            MyP_Bar.Value = 0
            Application.DoEvents()
        Catch ex As Exception
            RV = False
            ' A pending AddNew is cancelled before the rollback.
            If RSM.EditMode <> ADODB.EditModeEnum.adEditNone Then RSM.CancelUpdate()
            DB.RollbackTrans()
            MessageBox.Show(ex.Message & vbCrLf & "再計算に失敗しました。", "再計算", MessageBoxButtons.OK, MessageBoxIcon.Stop)
        Finally
            ' Both recordsets are closed in every case, including after a failure.
            RSS.Close()
            RSM.Close()
        End Try

        Return RV
    End Function

End Module
