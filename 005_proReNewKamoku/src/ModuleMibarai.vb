' Marks ledger rows in M_元帳 as 振込済み for one 事業区分. It works on the accounts whose M_科目.集計先コード is
' 90200 or the code from GetSonotaMibaraiCode. MibaraiHandle collects those accounts from the
' ledger's 貸方科目 column and makes sure the GetSonotaMibaraiCode account is in the list. It then
' walks each account's ledger rows in voucher date, voucher number and ID order, keeping a running
' balance that starts from the 期首残高 that SetZan reads. At the end of each voucher date, a balance
' of zero or less marks all open rows so far as paid. Otherwise rows are buffered in a Mibarai
' array, and DelAiteKamokuFurikomiZumi later trims that buffer and hands the oldest rows to
' SetAiteKamokuFurikomiZumi for one UPDATE.
Option Explicit On

Imports System.Text

Module ModuleMibarai
    ' 未払い仕訳を作成するために必要な仕訳を拾い出す構造体
    Private Structure stMibarai
        ''' <summary>
        ''' Ledger row ID. SetAiteKamokuFurikomiZumi puts it into the ID list of its UPDATE.
        ''' </summary>
        Dim MotochoID As Integer        ' 仕訳ID
        ''' <summary>
        ''' Amount on the side where the processed account appears. DelAiteKamokuFurikomiZumi adds
        ''' these up starting from the newest buffered entry.
        ''' </summary>
        Dim Kingaku As Decimal          ' 仕訳金額
    End Structure
    ' 負債科目の未払いを計算するための構造体
    Private Structure stMibaraiMibarai
        Dim MotochouNo As Integer       ' ID
        Dim DenpyoDate As Date          ' 伝票日付
        Dim KarikataCode As Integer     ' 借方コード
        Dim KashikataCode As Integer    ' 貸方コード
        ''' <summary>
        ''' Taken from the row's 貸方金額 through CInt, which rounds any fraction to a whole number.
        ''' </summary>
        Dim Kingaku As Integer          ' 金額
    End Structure
    ''' <summary>
    ''' 未払い処理
    ''' </summary>
    ''' <param name="KeiriKubun">経理区分</param>
    ''' <param name="P_Bar">プログレスバー</param>
    ''' <param name="lblMsg">対象ラベルコントロール</param>
    ''' <remarks></remarks>
    Public Sub MibaraiHandle(ByVal KeiriKubun As ModuleZandaka.stKeiriKubun, ByVal P_Bar As ProgressBar, ByVal lblMsg As Label)
        Debug.Print(vbCrLf & "*******************************" & vbCrLf & "MibaraiHandle START " & Now.ToString & vbCrLf & "*****************************************")
        ' Account codes to process, in 貸方科目 order. They are held boxed in an ArrayList, so each
        ' use converts back with CInt or compares through late binding.
        Dim lngFusaiMibarai As New ArrayList
        ' Reused for every row. The matching branch below overwrites both fields before the value
        ' is copied into Mibarai, and the structure is copied by value, so later rows leave stored
        ' entries unchanged.
        Dim ShiwakeMibarai As stMibarai
        Try

            ' その他未払いコードの取得
            Dim SonotaMibaraiCode As Integer = GetSonotaMibaraiCode(KeiriKubun.Code)

            lblMsg.Text = "未払い処理中．．．"
            lblMsg.Refresh()

            ' Becomes True only when at least one ledger row exists for the selected accounts.
            ' While it stays False the whole clearing pass below is skipped.
            Dim READ_O As Boolean = False
            Dim sSQL As New StringBuilder
            Dim RS As ADODB.Recordset

            sSQL.AppendLine("SELECT")
            sSQL.AppendLine("  M_元帳.貸方科目")
            sSQL.AppendLine("FROM")
            ' GROUP BY 貸方科目 gives each account once. An account that appears only on the 借方 side
            ' of the ledger is not found by this query.
            sSQL.AppendLine("  M_元帳 LEFT JOIN M_科目 ON (M_元帳.貸方科目 = M_科目.固定コード) AND (M_元帳.事業区分 = M_科目.事業区分)")
            sSQL.AppendLine("WHERE")
            sSQL.AppendLine("  M_科目.事業区分 = " & KeiriKubun.Code)
            sSQL.AppendLine("  AND (")
            sSQL.AppendLine("  M_科目.集計先コード = " & 90200)
            If SonotaMibaraiCode > 0 Then
                sSQL.AppendLine("  OR M_科目.集計先コード = " & SonotaMibaraiCode.ToString)
            End If
            sSQL.AppendLine("  )")
            sSQL.AppendLine("GROUP BY")
            sSQL.AppendLine("  M_元帳.貸方科目")
            sSQL.AppendLine("ORDER BY")
            sSQL.AppendLine("  M_元帳.貸方科目")
            RS = New ADODB.Recordset
            ' Forward-only and read-only because the list is read once from start to end.
            RS.Open(sSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            ' その他未払い科目が元帳に計上されていない場合
            Dim bSonotaMibarai As Boolean = False
            Try
                With RS
                    If Not .EOF Then
                        Do Until .EOF
                            ' Records whether the GetSonotaMibaraiCode account already came back
                            ' from the ledger, so it is not added twice below.
                            If CInt(.Fields("貸方科目").Value) = SonotaMibaraiCode Then
                                bSonotaMibarai = True
                            End If
                            lngFusaiMibarai.Add(CInt(.Fields("貸方科目").Value))
                            .MoveNext()
                        Loop
                        READ_O = True
                    End If
                End With
            Finally
                RS.Close()
            End Try

            ' 元帳にない場合の対応
            If Not bSonotaMibarai Then
                ' Put at the front, so it is processed first. If it has no ledger rows, its query
                ' returns nothing and only the progress bar moves.
                lngFusaiMibarai.Insert(0, SonotaMibaraiCode)
            End If

            P_Bar.Value = 0
            P_Bar.Minimum = 0
            ' One step per account plus one. The bar is forced to Maximum after the loop.
            P_Bar.Maximum = lngFusaiMibarai.Count + 1

            If READ_O = True Then
                ' 元帳残高取得用，期首残高を再セットする(集計をとる科目を取得する)
                sSQL = New StringBuilder
                sSQL.AppendLine("SELECT")
                sSQL.AppendLine("  M_科目.集計先コード,")
                sSQL.AppendLine("  M_科目.事業区分,")
                sSQL.AppendLine("  M_科目.固定コード,")
                sSQL.AppendLine("  M_科目金額.期首残高")
                sSQL.AppendLine("FROM")
                sSQL.AppendLine("  M_科目 LEFT JOIN M_科目金額 ON (M_科目.事業区分 = M_科目金額.事業区分) AND (M_科目.固定コード = M_科目金額.固定コード)")
                sSQL.AppendLine("WHERE")
                sSQL.AppendLine("  (")
                sSQL.AppendLine("  M_科目.集計先コード = " & 90200)
                If SonotaMibaraiCode > 0 Then
                    sSQL.AppendLine("  OR M_科目.集計先コード = " & SonotaMibaraiCode.ToString)
                End If
                sSQL.AppendLine("  )")
                sSQL.AppendLine("  AND M_科目.事業区分 = " & KeiriKubun.Code)
                Dim RS_FUSAI As New ADODB.Recordset
                ' A client-side cursor with the Optimize index on 固定コード lets SetZan filter this
                ' one recordset again and again, once per account.
                RS_FUSAI.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                RS_FUSAI.Open(sSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
                RS_FUSAI.Fields("固定コード").Properties("Optimize").Value = True
                Try
                    For i = 0 To lngFusaiMibarai.Count - 1
                        Dim RSMotochou As ADODB.Recordset

                        ' その他未払い処理
                        sSQL = New StringBuilder
                        sSQL.AppendLine("SELECT")
                        sSQL.AppendLine("  M_元帳.*,")
                        sSQL.AppendLine("  M_借方科目.集計先コード AS 借方集計先,")
                        sSQL.AppendLine("  M_貸方科目.集計先コード AS 貸方集計先")
                        sSQL.AppendLine("FROM")
                        sSQL.AppendLine("  ((M_元帳")
                        sSQL.AppendLine("  LEFT JOIN M_科目 AS M_借方科目 ON M_元帳.借方科目 = M_借方科目.固定コード)")
                        sSQL.AppendLine("  LEFT JOIN M_科目 AS M_貸方科目 ON M_元帳.貸方科目 = M_貸方科目.固定コード)")
                        sSQL.AppendLine("WHERE")
                        sSQL.AppendLine("  M_元帳.事業区分 = " & KeiriKubun.Code)
                        ' Takes rows where the account is on either side. Both account joins must
                        ' belong to the same division, so a row whose other account has no M_科目
                        ' row in that division is dropped.
                        sSQL.AppendLine("  AND (M_元帳.借方科目 = " & CInt(lngFusaiMibarai(i)).ToString & " OR M_元帳.貸方科目 = " & CInt(lngFusaiMibarai(i)).ToString & ")")
                        sSQL.AppendLine("  AND M_借方科目.事業区分 = " & KeiriKubun.Code)
                        sSQL.AppendLine("  AND M_貸方科目.事業区分 = " & KeiriKubun.Code)
                        sSQL.AppendLine("ORDER BY")
                        sSQL.AppendLine("  M_元帳.伝票日付,")
                        sSQL.AppendLine("  M_元帳.伝票番号,")
                        sSQL.AppendLine("  M_元帳.ID")
                        RSMotochou = New ADODB.Recordset
                        ' The keyset cursor and pessimistic lock allow the MovePrevious look-ahead
                        ' and the in-place Update of 振込済み below.
                        RSMotochou.Open(sSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)

                        Try
                            With RSMotochou
                                If Not .EOF Then
                                    ' Starts from the opening balance; 借方 amounts lower it and 貸方
                                    ' amounts raise it. For example, an opening balance of 1000, a
                                    ' 借方 row of 300 and a 貸方 row of 500 give 1200.
                                    Dim ZanKarikata As Decimal = SetZan(RS_FUSAI, lngFusaiMibarai(i))
                                    Dim ZanKasikata As Decimal = SetZan(RS_FUSAI, lngFusaiMibarai(i))

                                    Dim MaeMotochouDate As Date = CDate(.Fields("伝票日付").Value)

                                    ' ii is the next free index of Mibarai, which buffers rows
                                    ' still unpaid after the current date.
                                    Dim ii As Integer = 0 ' 仕訳拾い出し件数
                                    Dim Mibarai() As stMibarai = Nothing    ' 仕訳拾い出し
                                    Dim NextMibarai() As stMibarai = Nothing   ' 消し込み後，中途半端に仕訳が残った時の退避用
                                    Dim MibaraiMibaraiList As New ArrayList
                                    Do
                                        Dim bLoopOut As Boolean = False
                                        If .Fields("借方科目").Value = lngFusaiMibarai(i) Then
                                            ZanKarikata -= .Fields("借方金額").Value

                                            ShiwakeMibarai.MotochoID = CInt(.Fields("ID").Value)
                                            ShiwakeMibarai.Kingaku = CDec(.Fields("借方金額").Value)

                                            ' 相手科目に「その他未払い」があると判断した対象を拾い出す
                                            If CInt(.Fields("借方集計先").Value) = 90200 AndAlso _
                                                .Fields("貸方集計先").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_MIBARAI Then
                                                ' Rows whose 借方 side totals to 90200 and whose 貸方
                                                ' side totals to KAMOKU_FUSAI_MIBARAI are also
                                                ' recorded in MibaraiMibaraiList.
                                                Dim mibaraimibarai As stMibaraiMibarai

                                                mibaraimibarai.MotochouNo = CInt(.Fields("ID").Value)
                                                mibaraimibarai.DenpyoDate = CDate(.Fields("伝票日付").Value)
                                                mibaraimibarai.KarikataCode = CInt(.Fields("借方科目").Value)
                                                mibaraimibarai.KashikataCode = CInt(.Fields("貸方科目").Value)
                                                mibaraimibarai.Kingaku = CInt(.Fields("貸方金額").Value)
                                                MibaraiMibaraiList.Add(mibaraimibarai)
                                            End If

                                        ElseIf .Fields("貸方科目").Value = lngFusaiMibarai(i) Then
                                            ZanKarikata += .Fields("貸方金額").Value

                                            ShiwakeMibarai.MotochoID = CInt(.Fields("ID").Value)
                                            ShiwakeMibarai.Kingaku = CDec(.Fields("貸方金額").Value)

                                        End If

                                        ' Looks one row ahead to see whether the next row has a
                                        ' different 伝票日付. MovePrevious then returns to the current
                                        ' row, so the balance check and updates below act on it.
                                        If Not .EOF Then
                                            MaeMotochouDate = CDate(.Fields("伝票日付").Value)
                                            .MoveNext()
                                            If Not .EOF Then
                                                If MaeMotochouDate <> .Fields("伝票日付").Value Then
                                                    bLoopOut = True
                                                End If
                                            Else
                                                bLoopOut = True
                                            End If
                                            .MovePrevious()
                                        Else
                                            bLoopOut = True
                                        End If

                                        ' The balance is judged only at the last row of each
                                        ' voucher date, so several rows on one date are settled
                                        ' together.
                                        If bLoopOut Then
                                            ' A zero or negative balance at the end of a date
                                            ' means everything so far is covered. All unpaid rows
                                            ' of this account with ID up to the current row and
                                            ' no later voucher date are marked paid.
                                            If ZanKarikata <= 0 Then
                                                ' 相手科目の消し込みをした後，自分の科目で消し込みが行われなかった場合はここで後処理を行う
                                                ' と言うより，未払科目は常に残高がプラス(借方残/未消込フラグオン)のはずで，
                                                ' 仮払未返金（未払）科目を仮払科目形式（借方項目）で振込押さえしていると起こる
                                                Dim SqlUpd As New StringBuilder
                                                ' Only rows still at 振込済み = False are touched. The
                                                ' date limit leaves open any row that has a lower ID
                                                ' but a later date.
                                                SqlUpd.AppendLine("UPDATE M_元帳 SET 振込済み = True " & _
                                                             "WHERE 事業区分 = " & KeiriKubun.Code & _
                                                             " AND 振込済み = False" & _
                                                             " AND (貸方科目 = " & lngFusaiMibarai(i) & " OR 借方科目 = " & lngFusaiMibarai(i) & ")" & _
                                                             " AND ID <= " & .Fields("ID").Value & " AND 伝票日付 <= @伝票日付")
                                                Dim CmdUpd As New ADODB.Command
                                                CmdUpd.ActiveConnection = DB
                                                CmdUpd.CommandText = SqlUpd.ToString
                                                CmdUpd.Parameters("@伝票日付").Value = .Fields("伝票日付").Value
                                                CmdUpd.Execute()

                                                ' Everything buffered is now covered by the UPDATE
                                                ' above, so the buffer starts empty again.
                                                ii = 0
                                                Mibarai = Nothing
                                            ' Reached when the balance is still positive and the
                                            ' current row carries the account on its 借方 side. The
                                            ' buffer is then trimmed to the rows that make up that
                                            ' balance.
                                            ElseIf .Fields("借方科目").Value = lngFusaiMibarai(i) Then
                                                ' 相手科目の消し込みをした後，自分の科目で消し込みが行われなかった場合にはここで消し込みを行う
                                                DelAiteKamokuFurikomiZumi(KeiriKubun.Code, Mibarai, NextMibarai, ZanKarikata)
                                            Else
                                                ' 消し込み対象の配列詰め込み（この配列に詰められた元帳への消し込みは後で行われる）
                                                .Fields("振込済み").Value = False
                                                ' The row is written back as unpaid before it is
                                                ' buffered, so a row cleared earlier becomes open
                                                ' again until a later step clears it.
                                                .Update()

                                                ' ReDim Preserve grows the buffer by one. With ii at
                                                ' 2, the array gets indexes 0 to 2 and the new row
                                                ' goes to index 2.
                                                ReDim Preserve Mibarai(ii)
                                                Mibarai(ii) = ShiwakeMibarai
                                                ii += 1
                                            End If
                                        End If

                                        ' Advances to the next row. Together with the MovePrevious
                                        ' above, each pass moves exactly one row.
                                        .MoveNext()

                                    Loop Until .EOF

                                End If
                            End With
                        Finally
                            RSMotochou.Close()
                        End Try
                        ' The guard keeps the value from passing Maximum.
                        If P_Bar.Value < P_Bar.Maximum Then
                            SetProgressBarValue(P_Bar, P_Bar.Value + 1)
                        End If
                    Next
                Finally
                    RS_FUSAI.Close()
                End Try
                P_Bar.Value = P_Bar.Maximum
            End If

            Debug.Print("MibaraiHandle END " & Now.ToString)
        Catch ex As Exception
            ' Any error stops the remaining accounts. The message goes to the console, and the
            ' error is passed on to the caller.
            Console.Write(ex.Message)
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' 期首残高の取得
    ''' </summary>
    ''' <param name="RS">科目金額レコードセット</param>
    ''' <param name="TargetCode">対象固定コード</param>
    ''' <returns>期首残高</returns>
    ''' <remarks></remarks>
    Private Function SetZan(ByRef RS As ADODB.Recordset, ByRef TargetCode As Integer) As Decimal
        ' Returns 0 when no row matches the code. It also returns 0 when 期首残高 is Null, which
        ' happens when the LEFT JOIN finds no M_科目金額 row.
        Dim Zan As Decimal = 0
        ' The Filter stays on the shared recordset after return. Each call replaces it, so calls
        ' do not depend on each other.
        RS.Filter = "固定コード=" & TargetCode
        If Not RS.EOF Then
            Zan = If(IsDBNull(RS.Fields("期首残高").Value), 0D, CDec(RS.Fields("期首残高").Value))
        End If
        Return Zan
    End Function

    ''' <summary>
    ''' その他未払いコードの取得
    ''' </summary>
    ''' <param name="KeiriKubun">経理区分</param>
    ''' <returns>その他未払いの固定コード</returns>
    ''' <remarks></remarks>
    Private Function GetSonotaMibaraiCode(ByVal KeiriKubun As Integer) As Integer
        ' Returned unchanged when the query finds no row. When several rows match, the first one
        ' read wins.
        Dim SonotaCode As Integer = 90899
        Dim RS As ADODB.Recordset
        Dim sSQL As New StringBuilder
        sSQL.AppendLine("SELECT")
        sSQL.AppendLine("  M_科目.固定コード")
        sSQL.AppendLine("FROM")
        sSQL.AppendLine("  S_科目登録 LEFT JOIN M_科目 ON S_科目登録.固定コード = M_科目.固定コード")
        sSQL.AppendLine("WHERE")
        sSQL.AppendLine("  S_科目登録.Code = " & 2)
        sSQL.AppendLine("  AND M_科目.事業区分 = " & KeiriKubun)
        RS = New ADODB.Recordset
        RS.Open(sSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            If Not RS.EOF Then
                SonotaCode = CInt(RS.Fields("固定コード").Value)
            End If
        Finally
            RS.Close()
        End Try
        Return SonotaCode
    End Function

    ''' <summary>
    ''' Builds "事業区分 = k AND ( ID = a OR ID = b ... )" so only the listed rows of this division are
    ''' marked paid. Errors are passed on to the caller.
    ''' </summary>
    Private Sub SetAiteKamokuFurikomiZumi(ByVal KeiriKubun As Integer, ByRef Mibarai() As stMibarai)
        Try
            ' 相手科目消し込み
            If UBound(Mibarai) >= 0 AndAlso IsNumeric(Mibarai(0).MotochoID) Then
                Dim ii As Integer
                Dim SQL As New StringBuilder
                SQL.AppendLine("UPDATE M_元帳 SET")
                SQL.AppendLine(" 振込済み = True")
                SQL.AppendLine("WHERE")
                SQL.AppendLine(" 事業区分 = " & KeiriKubun)
                For ii = LBound(Mibarai) To UBound(Mibarai)
                    If ii > 0 Then
                        SQL.AppendLine(" OR ID = " & Mibarai(ii).MotochoID)
                    Else
                        SQL.AppendLine(" AND (")
                        SQL.AppendLine(" ID = " & Mibarai(ii).MotochoID)
                    End If
                Next
                SQL.AppendLine(" )")
                ' Executed directly on the shared connection, outside any transaction started
                ' here.
                DB.Execute(SQL.ToString)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Private Sub DelAiteKamokuFurikomiZumi(ByVal KeiriKubun As Integer, _
                                           ByRef Mibarai() As stMibarai, ByRef AmariMibarai() As stMibarai, ByRef MibaraiPrice As Decimal)
        ' Stays -1 when the buffered amounts never reach MibaraiPrice.
        Dim TaisyouCursor As Integer = -1
        Try
            ' 元帳に存在しない前期繰越をその他未払いで計上した場合などに無限ループに陥ることがあったので
            ' チェックを加えた
            ' これが有効かどうかはわからない
            Dim dSum As Decimal = 0
            ' Mibarai is Nothing when nothing has been buffered yet; this check runs before UBound
            ' is called.
            If Mibarai IsNot Nothing AndAlso UBound(Mibarai) >= 0 AndAlso IsNumeric(Mibarai(0).MotochoID) Then
                ' Adds amounts from the newest buffered row backwards until they reach the
                ' remaining balance. For amounts 100, 200 and 300 and a balance of 400, 300 falls
                ' short and 300 + 200 = 500 reaches it, so TaisyouCursor is 1.
                For counter As Integer = UBound(Mibarai) To LBound(Mibarai) Step -1
                    dSum += Mibarai(counter).Kingaku
                    If dSum >= MibaraiPrice Then
                        TaisyouCursor = counter
                        Exit For
                    End If
                Next

                ' Rows before TaisyouCursor are marked paid and rows from it onward are kept. In
                ' the example, the row of 100 is cleared, and the rows of 200 and 300 go into
                ' AmariMibarai and back into Mibarai.
                If TaisyouCursor > 0 Then
                    ReDim AmariMibarai(UBound(Mibarai) - TaisyouCursor)
                    Dim sCursor As Integer = 0
                    For counter As Integer = TaisyouCursor To UBound(Mibarai)
                        AmariMibarai(sCursor) = Mibarai(counter)
                        sCursor += 1
                    Next
                    ' Trims Mibarai to just the rows to be cleared before the update.
                    ReDim Preserve Mibarai(TaisyouCursor - 1)
                    SetAiteKamokuFurikomiZumi(KeiriKubun, Mibarai)
                    ' Erase sets Mibarai to Nothing, and it is then rebuilt from AmariMibarai.
                    Erase Mibarai
                    If sCursor > 0 Then
                        ReDim Mibarai(sCursor - 1)
                        sCursor = 0
                        For counter As Integer = LBound(AmariMibarai) To UBound(AmariMibarai)
                            Mibarai(sCursor) = AmariMibarai(counter)
                            sCursor += 1
                        Next
                    End If
                Else
                    ' When the cursor is 0 or -1, the buffer is dropped with no database update.
                    Erase Mibarai
                End If
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub

End Module
