' Saves and deletes the entries of a monthly bulk unpaid-entry grid through ADO recordsets on the
' shared DB connection, and checks the grid before saving. GetListFromDgv walks the grid rows: it
' skips rows that chkGrEmptyLine judges empty, validates the rest with checkGridInput, and builds
' entry objects whose fixed codes and new-row flag come from updDgvList. Saving goes through
' ResistMibaraiData, which writes the header row in M_月次一括未払 only when that number has none, then
' always adds one detail row to M_月次一括未払入力明細. The delete methods remove detail rows and then the
' header once no details remain. The helpers that look up a list through FindRowID are always
' reached after _fndRowID has been set for the row in question. Form load and close take and
' release a usage log entry that makes a second session read-only.
Imports ADODB

Partial Public Class frmIpt_MibaraiIkkatu
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' 貸方金額マイナスかのチェック
    ''' </summary>
    ''' <param name="MibaraiNo">未払№</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function CheckGyousyaMinus(ByVal MibaraiNo As Integer) As Boolean
        ' Returns True when any credit fixed code under this unpaid number has a negative credit
        ' total. It then shows one message naming the first such group and counting the others.
        ' The query groups detail rows by 貸方固定コード. HAVING filters after the grouping, so a
        ' negative line that other lines in its group offset does not count. For example, groups
        ' A=-500, B=-200 and C=300 give two rows, and the message shows one name plus "他１件".
        Dim strKamokuMei As String = ""
        Dim intCnt As Integer = 0
        Dim existsErr As Boolean = False

        'マイナスがある場合、業者名を取得する
        Dim sql As New System.Text.StringBuilder
        Dim objMinusRows As Recordset
        sql.AppendLine("SELECT")
        sql.AppendLine("  M_月次一括未払入力明細.貸方固定コード,")
        sql.AppendLine("  SUM(M_月次一括未払入力明細.貸方金額) AS 金額合計,")
        sql.AppendLine("  M_科目.科目名")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_月次一括未払入力明細")
        ' The LEFT JOIN keeps codes that have no M_科目 row. For those, 科目名 comes back as DBNull,
        ' and ToString turns it into an empty name.
        sql.AppendLine("  LEFT JOIN M_科目 ON M_月次一括未払入力明細.貸方固定コード = M_科目.固定コード")
        sql.AppendLine("WHERE")
        sql.AppendLine("  M_月次一括未払入力明細.未払NO = " & MibaraiNo.ToString())
        sql.AppendLine("GROUP BY")
        sql.AppendLine("  M_月次一括未払入力明細.貸方固定コード,")
        sql.AppendLine("  M_科目.科目名")
        sql.AppendLine("HAVING")
        sql.AppendLine("  SUM(M_月次一括未払入力明細.貸方金額) < 0")
        objMinusRows = New Recordset()
        ' The cursor is forward-only and read-only because the rows are read once, in order. The
        ' Open call sits outside the Try, so if it fails the exception propagates and Close is
        ' never reached.
        objMinusRows.Open(sql.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Try
            If (objMinusRows.EOF = False) Then
                While objMinusRows.EOF = False
                    ' Only the first row's name is kept. There is no ORDER BY, so the database
                    ' decides which negative group is named.
                    If (intCnt = 0) Then
                        strKamokuMei = objMinusRows.Fields("科目名").Value.ToString()
                    End If
                    intCnt += 1
                    objMinusRows.MoveNext()
                End While
                ' existsErr and a non-zero intCnt are always set together, because the loop runs
                ' at least once whenever EOF was False.
                existsErr = True
            End If
        Finally
            objMinusRows.Close()
        End Try

        If existsErr AndAlso intCnt > 0 Then
            'メッセージを表示する
            Dim msg As String = "未払業者の合計がマイナスになるため登録できません。" & vbNewLine & vbNewLine
            msg &= String.Concat("　　業者名：", strKamokuMei)
            If (intCnt > 1) Then
                ' StrConv with Wide turns the remaining count into full-width digits to match the
                ' full-width message text. For example, intCnt=3 gives "他２件".
                msg &= vbNewLine & vbNewLine & _
                             "　　他" & StrConv((intCnt - 1).ToString, VbStrConv.Wide) & "件"
            End If
            MessageBox.Show(Me, msg, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Hand)
        End If

        ' The message has already been shown by the time True is returned, so callers only need to
        ' stop the save.
        Return existsErr
    End Function

    ''' <summary>
    ''' 登録成功したデータのRowID クリア
    ''' </summary>
    ''' <param name="resiItem"></param>
    ''' <remarks></remarks>
    Private Sub ClearIsNewRow(ByVal resiItem As MibaraiIkkatuEntryClass)
        ' Stores the saved entry's RowID in _fndRowID before calling SetIsNewRow. The lookup there
        ' runs after this field is set, so this order must be kept. The matching entry in
        ' updDgvList then has IsNewRow set to False.
        _fndRowID = CLng(resiItem.RowID)
        SetIsNewRow(updDgvList)
    End Sub

    ''' <summary>
    ''' 登録ボタンActive時 データクリア
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResetData()
        ' IsReWrMeisai chooses the state after a save. When True, the form enters rewrite mode and
        ' keeps the saved entries as the new baseline. Otherwise it returns to new-entry mode with
        ' empty lists and the row counter set back to 0.
        Dim MiMeisaiCheck As New MibaraiMeisaiCheckClass

        If MiMeisaiCheck.IsReWrMeisai Then
            ' After a new registration, the number just issued in _shinkiMiNo becomes the number
            ' that later saves update. In rewrite mode, _updMiNo is kept as it is.
            _updMiNo = If(_isNewMeisaiResist, _shinkiMiNo, _updMiNo)
            _isNewMeisaiResist = False
            _isReWrMeisaiResist = True
            Me.iniUpdDgvList.Clear()
            ' A new list is built from resistList before resistList is cleared on the next line.
            ' Reversing these two steps would leave the baseline empty.
            Me.iniUpdDgvList = New List(Of MibaraiIkkatuEntryClass)(resistList)
            resistList.Clear()
            Me.comCopy.Enabled = False
        Else
            _isNewMeisaiResist = True
            _isReWrMeisaiResist = False
            _nowMaxRowId = 0
            ' In new-entry mode, the insert-row button is clicked in code before the three lists
            ' are emptied.
            Me.comInsertRow.PerformClick()
            iniUpdDgvList.Clear()
            updDgvList.Clear()
            resistList.Clear()
        End If
    End Sub

    ''' <summary>
    ''' 貸方未払マスター未払明細登録
    ''' (登録処理)
    ''' </summary>
    ''' <param name="resistInfo"></param>
    ''' <param name="miNo"></param>
    ''' <remarks></remarks>
    Private Sub ResistMibaraiData(
        ByVal resistInfo As MibaraiIkkatuEntryClass,
        ByVal miNo As Long,
        ByVal resiDate As Date,
        ByVal mibOprtYearMonth As Integer)

        ' The header is inserted only the first time a number is seen. Calling this once per entry
        ' for number 12 with three entries therefore writes one header and three detail rows. The
        ' header total is read from lblTotalC.Text through CDec, so that label must hold a number.
        If Not HasMibaraiNo(miNo) Then
            ResistMibaraiHead(resistInfo, miNo, resiDate,
                            CDec(Me.lblTotalC.Text), Me.txtCmt.Text, mibOprtYearMonth)
        End If
        ResistMibaraiSub(resistInfo, miNo, resiDate)
    End Sub

    ''' <summary>
    ''' 未払マスター未払登録
    ''' </summary>
    ''' <param name="resistInfo"></param>
    ''' <param name="miNo"></param>
    ''' <param name="rDt">更新日付</param>
    ''' <remarks></remarks>
    Private Sub ResistMibaraiHead(
        ByVal resistInfo As MibaraiIkkatuEntryClass,
        ByVal miNo As Long,
        ByVal rDt As Date,
        ByVal totalKingaku As Decimal,
        ByVal cmt As String,
        ByVal mibOprtYearMonth As Integer)

        ''未払登録
        Dim objCommon As Recordset
        ' Opens the whole M_月次一括未払 table with a keyset, pessimistic-lock, client-side cursor only
        ' to append a row. AddNew, the field assignments and Update together perform one insert.
        Dim sql As New System.Text.StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  *")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_月次一括未払")

        objCommon = New Recordset()
        objCommon.CursorLocation = CursorLocationEnum.adUseClient
        objCommon.Open(sql.ToString(), DB,
                       CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        Try
            ' There is no Catch here. An exception from AddNew or Update reaches the caller, and
            ' the Finally still closes the recordset.
            objCommon.AddNew()
            objCommon.Fields("未払年月").Value = mibOprtYearMonth
            objCommon.Fields("未払No").Value = miNo
            objCommon.Fields("未払事業区分").Value = MibaraiKeiriKubun
            objCommon.Fields("各金額合計").Value = totalKingaku
            objCommon.Fields("摘要").Value = cmt
            objCommon.Update()
        Finally
            objCommon.Close()
        End Try
    End Sub

    ''' <summary>
    ''' 未払マスター未払更新
    ''' </summary>
    ''' <param name="miNo"></param>
    ''' <param name="totalKingaku"></param>
    ''' <remarks></remarks>
    Private Sub UpdateMibaraiHead(ByVal miNo As Long, ByVal totalKingaku As Decimal, ByVal cmt As String)

        ''未払更新
        Dim objCommon As Recordset
        ' Opens only the header row for miNo and overwrites its business division, total and
        ' description. 未払年月 is left unchanged.
        Dim sql As New System.Text.StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  *")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_月次一括未払")
        sql.AppendLine("WHERE")
        sql.AppendLine("  未払No = " & miNo)

        objCommon = New Recordset()
        objCommon.CursorLocation = CursorLocationEnum.adUseClient
        objCommon.Open(sql.ToString(), DB, _
                       CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        Try
            ' When no header exists for miNo, nothing is written; this method never inserts.
            If Not objCommon.EOF Then
                objCommon.Fields("未払No").Value = miNo
                objCommon.Fields("未払事業区分").Value = MibaraiKeiriKubun
                objCommon.Fields("各金額合計").Value = totalKingaku
                objCommon.Fields("摘要").Value = cmt
                objCommon.Update()
            End If
        Catch ex As Exception
            ' Errors are reported in a message box and not rethrown, so the caller continues
            ' afterwards.
            MessageBox.Show(Me, ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Finally
            objCommon.Close()
        End Try
    End Sub

    ''' <summary>
    ''' 未払明細
    ''' </summary>
    ''' <param name="miNo"></param>
    ''' <remarks></remarks>
    Private Sub ResistMibaraiSub(ByVal resistInfo As MibaraiIkkatuEntryClass, ByVal miNo As Long, ByVal rDt As Date)

        ' Writes one detail row per entry. The same Kingaku goes into both 借方金額 and 貸方金額, which is
        ' why the negative check can sum the credit column alone.
        Dim objCommon As Recordset
        Dim sql As New System.Text.StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  *")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_月次一括未払入力明細")

        objCommon = New Recordset()
        objCommon.CursorLocation = CursorLocationEnum.adUseClient
        objCommon.Open(sql.ToString(), DB, _
                       CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        Try
            objCommon.AddNew()
            objCommon.Fields("未払No").Value = miNo
            objCommon.Fields("RowID").Value = resistInfo.RowID
            objCommon.Fields("事業区分").Value = resistInfo.KeiriKubun.Id
            objCommon.Fields("事業区分印刷タイトル").Value = resistInfo.KeiriKubun.Name
            objCommon.Fields("借方固定コード").Value = resistInfo.KoteiKamokuCode
            objCommon.Fields("借方科目コード").Value = resistInfo.KamokuCode
            objCommon.Fields("借方金額").Value = resistInfo.Kingaku
            objCommon.Fields("貸方固定コード").Value = resistInfo.KoteiGyoshaCode
            objCommon.Fields("貸方科目コード").Value = resistInfo.GyoshaCode
            objCommon.Fields("貸方金額").Value = resistInfo.Kingaku
            ' An empty description is stored as DBNull instead of an empty string. IIf evaluates
            ' both branches, which is harmless here.
            objCommon.Fields("摘要").Value = IIf(resistInfo.Tekiyo.Length = 0, DBNull.Value, resistInfo.Tekiyo)
            objCommon.Fields("更新日付").Value = rDt
            objCommon.Update()
        Catch ex As Exception
            ' An exception during the insert is written to the console and not rethrown.
            Console.Write(ex.Message)
        Finally
            objCommon.Close()
        End Try
    End Sub


    ''' <summary>
    ''' 未払マスターからデータ存在チェック
    ''' </summary>
    ''' <param name="miNo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function HasMibaraiNo(ByVal miNo As Long) As Boolean
        ' Existence check on the header table. Only EOF is tested, so a forward-only, read-only
        ' cursor is enough.
        Dim has As Boolean = False

        Dim objCommon As Recordset
        Dim sql As System.Text.StringBuilder
        Try
            sql = New System.Text.StringBuilder
            sql.AppendLine("SELECT")
            sql.AppendLine("  未払No")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_月次一括未払")
            sql.AppendLine("WHERE")
            sql.AppendLine("  未払No = " & miNo)

            objCommon = New Recordset()
            objCommon.Open(sql.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
            Try
                If Not objCommon.EOF Then
                    has = True
                End If
            Finally
                objCommon.Close()
            End Try
        Finally
        End Try

        Return has
    End Function

    ''' <summary>
    ''' 未払明細からデータ取得
    ''' </summary>
    ''' <param name="miNo"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function HasMibaraiMeisaiNo(ByVal miNo As Long) As Boolean
        ' Existence check on the detail table. DeleteMibaraiData uses it after removing a detail
        ' row to decide whether the header should also go.
        Dim has As Boolean = False

        Dim objCommon As Recordset
        Dim sql As System.Text.StringBuilder
        Try
            sql = New System.Text.StringBuilder
            sql.AppendLine("SELECT")
            sql.AppendLine("  未払No")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_月次一括未払入力明細")
            sql.AppendLine("WHERE")
            sql.AppendLine("  未払No = " & miNo)

            objCommon = New Recordset()
            objCommon.Open(sql.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
            Try
                If Not objCommon.EOF Then
                    has = True
                End If
            Finally
                objCommon.Close()
            End Try
        Finally
        End Try

        Return has
    End Function

    ''' <summary>
    ''' 未払明細削除処理
    ''' </summary>
    ''' <param name="resistInfo"></param>
    ''' <remarks></remarks>
    Private Sub DeleteMibaraiData(ByVal resistInfo As MibaraiIkkatuEntryClass)
        ' Deletes one detail row by its RowID alone, then deletes the header for the entry's
        ' number once no details remain. For example, if number 12 has two details, the first
        ' delete keeps the header and the second removes it.
        Try
            Dim sql As System.Text.StringBuilder
            Try
                sql = New System.Text.StringBuilder
                sql.AppendLine("DELETE")
                sql.AppendLine("FROM")
                sql.AppendLine("  M_月次一括未払入力明細")
                sql.AppendLine("WHERE")
                sql.AppendLine("  RowID = " & CLng(resistInfo.RowID))
                DB.Execute(sql.ToString())

                ' This check must follow the detail delete. Otherwise the row being removed would
                ' still count and the header would never be deleted.
                If Not HasMibaraiMeisaiNo(CType(resistInfo.MiNo, Long)) Then
                    sql = New System.Text.StringBuilder
                    sql.AppendLine("DELETE")
                    sql.AppendLine("FROM")
                    sql.AppendLine("  M_月次一括未払")
                    sql.AppendLine("WHERE")
                    sql.AppendLine("  未払No = " & CLng(resistInfo.MiNo))
                    DB.Execute(sql.ToString())
                End If

            Catch ex As Exception
                MessageBox.Show(Me, ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        Finally

        End Try

    End Sub

    ''' <summary>
    ''' 未払明細、未払同時に削除
    ''' </summary>
    ''' <param name="miNo"></param>
    ''' <remarks></remarks>
    Private Sub DeleteMibaraiData(ByVal miNo As Long)
        ' Deletes every detail row of the number first, then its header. If the first statement
        ' fails, control jumps to the Catch and the header delete is skipped.
        Try
            Dim sql As System.Text.StringBuilder
            Try
                sql = New System.Text.StringBuilder
                sql.AppendLine("DELETE")
                sql.AppendLine("FROM")
                sql.AppendLine("  M_月次一括未払入力明細")
                sql.AppendLine("WHERE")
                sql.AppendLine("  未払No = " & miNo)
                DB.Execute(sql.ToString())

                sql = New System.Text.StringBuilder
                sql.AppendLine("DELETE")
                sql.AppendLine("FROM")
                sql.AppendLine("  M_月次一括未払")
                sql.AppendLine("WHERE")
                sql.AppendLine("  未払No = " & miNo)
                DB.Execute(sql.ToString())
            Catch ex As Exception
                MessageBox.Show(Me, ex.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End Try

        Finally

        End Try
    End Sub

    ''' <summary>
    ''' 更新・留保用リストに更新または留保するアイテムがあるか?
    ''' </summary>
    ''' <param name="updList"></param>
    ''' <param name="updOrStayItem">更新または留保アイテム</param>
    ''' <remarks></remarks>
    Private Sub UpdateList(ByVal updList As List(Of MibaraiIkkatuEntryClass), _
             ByVal updOrStayItem As MibaraiIkkatuEntryClass, ByVal iniList As List(Of MibaraiIkkatuEntryClass))

        ' updOrStayItem is compared with each baseline item on MiNo, vendor code and name,
        ' business division, subject code and name, amount and description. RowID and the fixed
        ' codes are not compared. Because the operator is And rather than AndAlso, every
        ' comparison is evaluated for each item.
        For Each item As MibaraiIkkatuEntryClass In iniList
            If (updOrStayItem.MiNo = item.MiNo And _
                updOrStayItem.GyoshaCode = item.GyoshaCode And _
                updOrStayItem.GyoshaMei = item.GyoshaMei And _
                updOrStayItem.KeiriKubun.Equals(item.KeiriKubun) And _
                updOrStayItem.KamokuCode = item.KamokuCode And _
                updOrStayItem.KamokuMei = item.KamokuMei And _
                updOrStayItem.Kingaku = item.Kingaku And _
                updOrStayItem.Tekiyo = item.Tekiyo _
            ) = False Then
                updList.Add(updOrStayItem)
            End If
        Next
    End Sub

    ''' <summary>
    ''' グリッドの行が1行だけ入力されているか
    ''' </summary>
    ''' <param name="rowData"></param>
    ''' <returns>'''True 1行のみ入力されている
    ''' False 1行のみ入力されていない</returns>
    ''' <remarks></remarks>
    Private Function checkGridInput(ByVal rowData As DataGridViewRow) As Boolean
        ' Returns True only when the vendor code and name, the subject code and name and a
        ' business division Id are all filled, and the amount parses as a Decimal. inputCount
        ' rises once for each filled code and once for the division. The amount is parsed only
        ' when the count reaches 3.
        Dim retFlg As Boolean = True
        Dim inputCount As Integer = 0

        '--’業者コード
        If rowData.Cells(IdxDgvCellColumn.GyoshaCode).Value <> "" Then
            '--’入力されている場合                 
            inputCount += 1
            ' A code without its name still increments inputCount, but it fails the row.
            If rowData.Cells(IdxDgvCellColumn.GyoshaMei).Value = "" Then
                retFlg = False
            End If
        Else
            '--’入力されていない場合               
            retFlg = False
        End If

        '--’科目コード
        If rowData.Cells(IdxDgvCellColumn.KamokuCode).Value <> "" Then
            '--’入力されている場合                 
            inputCount += 1
            If rowData.Cells(IdxDgvCellColumn.KamokuMei).Value = "" Then
                retFlg = False
            End If
        Else
            '--’入力されていない場合               
            retFlg = False
        End If

        '--’事業区分
        If retFlg Then
            '--’エラーが発生していない場合&科目区分が入力されている場合
            If DirectCast(rowData.Cells(IdxDgvCellColumn.KeiriKubun).Value, ComboItemClass).Id = "" Then
                ' The division is checked only while no earlier field has failed. After a failure
                ' the count stays at 2 or less, so the amount is never parsed.
                retFlg = False
            Else
                inputCount += 1
            End If
        End If

        '--’金額
        If inputCount = 3 Then
            Try
                'マイナスを登録できるようにする変更のため
                Dim dammy As Decimal = Decimal.Parse(rowData.Cells(IdxDgvCellColumn.Kingaku).Value)
            Catch ex As Exception
                retFlg = False
            End Try
        End If

        Return retFlg
    End Function

    ''' <summary>
    ''' グリッドの入力内容から登録用リストを作成する
    ''' </summary>
    ''' <param name="dgv"></param>
    ''' <param name="ErrorRowIndex">入力エラーの行</param>
    ''' <returns>登録用リスト</returns>
    ''' <remarks></remarks>
    Private Function GetListFromDgv(ByVal dgv As DataGridView, ByRef ErrorRowIndex As Integer) As List(Of MibaraiIkkatuEntryClass)
        ' Builds one entry per non-empty, valid row. The first invalid row stops the loop, sets
        ' ErrorRowIndex and returns the entries gathered so far. ErrorRowIndex is left unchanged
        ' when every row passes, so the caller must preset it.
        Dim rtnList As New List(Of MibaraiIkkatuEntryClass)
        Dim row As DataGridViewRow = New DataGridViewRow
        Dim toShin As MibaraiIkkatuEntryClass
        Dim iCount As Integer = 0
        For Each row In dgv.Rows
            If chkGrEmptyLine(row) Then
                Try
                    If checkGridInput(row) Then
                        ' _fndRowID serves two lookups for this row: FindKoteiCode receives it
                        ' directly, and the GetIsNewRow call below finds the matching updDgvList
                        ' item through FindRowID.
                        _fndRowID = row.Cells(IdxDgvCellColumn.RowID).Value
                        Dim KoteiCodes As stKoteiCode = FindKoteiCode(_fndRowID)

                        toShin = New MibaraiIkkatuEntryClass
                        ' Every entry takes the current _updMiNo, not a number read from the grid.
                        toShin.MiNo = _updMiNo
                        toShin.RowID = row.Cells(IdxDgvCellColumn.RowID).Value
                        toShin.KoteiGyoshaCode = KoteiCodes.KoteiGyosyaCode
                        toShin.GyoshaCode = row.Cells(IdxDgvCellColumn.GyoshaCode).Value
                        toShin.GyoshaMei = row.Cells(IdxDgvCellColumn.GyoshaMei).Value
                        toShin.KeiriKubun = row.Cells(IdxDgvCellColumn.KeiriKubun).Value
                        toShin.KoteiKamokuCode = KoteiCodes.KoteiKamokuCode
                        toShin.KamokuCode = row.Cells(IdxDgvCellColumn.KamokuCode).Value
                        toShin.KamokuMei = row.Cells(IdxDgvCellColumn.KamokuMei).Value
                        toShin.Kingaku = row.Cells(IdxDgvCellColumn.Kingaku).Value
                        toShin.Tekiyo = If(String.IsNullOrEmpty(row.Cells(IdxDgvCellColumn.Tekiyo).Value.ToString().Trim()), "", row.Cells(IdxDgvCellColumn.Tekiyo).Value.ToString().Trim())

                        toShin.IsNewRow = GetIsNewRow(updDgvList)
                        rtnList.Add(toShin)
                    Else
                        ErrorRowIndex = iCount
                        Exit For
                    End If
                Catch ex As Exception
                    Console.Write(ex.Message)
                End Try
            End If
            ' iCount counts skipped empty rows as well, so ErrorRowIndex matches the row's index
            ' in dgv.Rows.
            iCount += 1
        Next
        Return rtnList
    End Function

    ''' <summary>
    ''' Linear search of updDgvList that stops at the first entry with the same RowID. When no entry
    ''' matches, the structure is returned with its fields at their default values.
    ''' </summary>
    Private Function FindKoteiCode(ByVal RowID As Integer) As stKoteiCode

        Dim rtnKoteiCode As New stKoteiCode
        For Each CKTek As MibaraiIkkatuEntryClass In updDgvList
            If RowID = CKTek.RowID Then
                rtnKoteiCode.KoteiGyosyaCode = CKTek.KoteiGyoshaCode
                rtnKoteiCode.KoteiKamokuCode = CKTek.KoteiKamokuCode
                Exit For
            End If
        Next
        Return rtnKoteiCode
    End Function

    ''' <summary>
    ''' 空行チェック
    ''' 最終行は空行の可能性があるため、空行とチェックして空行でないと判断できればチェックをする為のチェック。
    ''' </summary>
    ''' <param name="rowData">データエリア</param>
    ''' <returns>空行状況（True:空行で無い、False:空行)</returns>
    ''' <remarks>空行でない場合、入力チェックを行う。</remarks>
    Private Function chkGrEmptyLine(ByVal rowData As DataGridViewRow) As Boolean

        ' Despite the name, this returns True when the row should be validated. That happens only
        ' when checkGridEmptyLine finds some content and checkGridExcptKeiri does not flag the
        ' row. A fully blank row, or a row with only a division chosen, returns False and is
        ' skipped.
        Dim blnGrEmptyLine1 As Boolean = True   '空行か
        Dim blnGrEmptyLine2 As Boolean = True   '経過月や月報入力済の月の場合に該当
        Dim blnGrEmptyLine As Boolean = False   '空行？

        'チェック
        blnGrEmptyLine1 = False
        blnGrEmptyLine2 = False

        If Me.checkGridEmptyLine(rowData) = True Then
            blnGrEmptyLine1 = True
        End If
        If Me.checkGridExcptKeiri(rowData) = True Then
            blnGrEmptyLine2 = True
        End If
        ' Comparison binds tighter than And in VB, so this reads as blnGrEmptyLine1 And
        ' (blnGrEmptyLine2 = True): both flags must be True.
        If blnGrEmptyLine1 And blnGrEmptyLine2 = True Then
            blnGrEmptyLine = True
        Else
            blnGrEmptyLine = False
        End If

        Return blnGrEmptyLine

    End Function

    ''' <summary>
    ''' 空行チェック
    ''' </summary>
    ''' <param name="rowData">データエリア</param>
    ''' <returns>空行状況（True:空行で無い、False:空行)</returns>
    ''' <remarks>空行でない場合、入力チェックを行う。</remarks>
    Private Function checkGridEmptyLine(ByVal rowData As DataGridViewRow) As Boolean

        ' Concatenates the text cells and the division Id and returns False only when the result
        ' is blank after Trim. For example, an amount cell holding only spaces still counts as
        ' blank.
        Dim blnGrEmptyLine As Boolean = True    '空行？
        Dim strChkStr As String

        'チェック
        strChkStr = ""
        strChkStr &= rowData.Cells(IdxDgvCellColumn.GyoshaCode).Value     '業者コード
        strChkStr &= rowData.Cells(IdxDgvCellColumn.GyoshaMei).Value     '業者名
        strChkStr &= rowData.Cells(IdxDgvCellColumn.KamokuCode).Value     '科目コード
        strChkStr &= rowData.Cells(IdxDgvCellColumn.KamokuMei).Value     '科目名
        strChkStr &= rowData.Cells(IdxDgvCellColumn.Kingaku).Value     '金額
        strChkStr &= rowData.Cells(IdxDgvCellColumn.Tekiyo).Value     '摘要
        strChkStr &= DirectCast(rowData.Cells(IdxDgvCellColumn.KeiriKubun).Value, ComboItemClass).Id     'ID

        If strChkStr.Trim = "" Then
            '空行とチェックした場合
            blnGrEmptyLine = False
        End If

        Return blnGrEmptyLine

    End Function

    ''' <summary>
    ''' 経過月や月報入力済の月の場合、下記の処理を行わないようにする。
    ''' 通常なら、空行とチェックする処理だが、下記を空行とみなしてしまうと、
    ''' 登録ボタン等をクリックした際に、下記の入力をしていないと更新できなくなるため、
    ''' この処理を追加している。
    ''' (2014/01/30)
    ''' </summary>
    ''' <param name="rowData">データエリア</param>
    ''' <returns>経過月や月報入力済の空行</returns>
    ''' <remarks>経過月や月報入力済の場合、登録しない項目。</remarks>
    Private Function checkGridExcptKeiri(ByVal rowData As DataGridViewRow) As Boolean

        ' Returns False only when every text cell is blank while a division Id is set. A row where
        ' only the division combo was filled is therefore treated as empty, so it is neither
        ' validated nor allowed to block the save.
        Dim blnGrEmptyLine As Boolean = True    '空行？
        Dim strChkStr As String

        '経過月や月報入力済の月の場合に上記の処理を実施しない
        'チェック
        strChkStr = ""
        strChkStr &= rowData.Cells(IdxDgvCellColumn.GyoshaCode).Value     '業者コード
        strChkStr &= rowData.Cells(IdxDgvCellColumn.GyoshaMei).Value     '業者名
        strChkStr &= rowData.Cells(IdxDgvCellColumn.KamokuCode).Value     '科目コード
        strChkStr &= rowData.Cells(IdxDgvCellColumn.KamokuMei).Value     '科目名
        strChkStr &= rowData.Cells(IdxDgvCellColumn.Kingaku).Value     '金額
        strChkStr &= rowData.Cells(IdxDgvCellColumn.Tekiyo).Value     '摘要

        If strChkStr.Trim = "" _
        AndAlso DirectCast(rowData.Cells(IdxDgvCellColumn.KeiriKubun).Value, ComboItemClass).Id <> "" Then
            '経過月や月報入力済の月の場合に該当
            blnGrEmptyLine = False
        End If

        Return blnGrEmptyLine

    End Function

    ''' <summary>
    ''' 該当行のis_new_rowをfalseにする。
    ''' </summary>
    ''' <param name="lst">問い合わせ対象リスト</param>
    ''' <remarks></remarks>
    Private Sub SetIsNewRow(ByVal lst As List(Of MibaraiIkkatuEntryClass))
        ' Finds the entry chosen through FindRowID and clears its IsNewRow flag. Callers set
        ' _fndRowID first, as ClearIsNewRow does.
        Dim foundItem As MibaraiIkkatuEntryClass = lst.Find(AddressOf FindRowID)
        foundItem.IsNewRow = False
    End Sub

    ''' <summary>
    ''' 該当行のis_new_rowがTrueならTrueを返す
    ''' </summary>
    ''' <param name="lst">問い合わせ対象リスト</param>
    ''' <remarks></remarks>
    Private Function GetIsNewRow(ByVal lst As List(Of MibaraiIkkatuEntryClass)) As Boolean
        ' Reports the IsNewRow flag of the entry matching _fndRowID. GetListFromDgv copies this
        ' flag into each entry it builds.
        Dim retFlg As Boolean = False
        Dim foundItem As MibaraiIkkatuEntryClass = lst.Find(AddressOf FindRowID)

        retFlg = foundItem.IsNewRow

        Return retFlg
    End Function

    ''' <summary>
    ''' RowIDをもとにcoteiCodeを返す。
    ''' </summary>
    ''' <param name="lst">問い合わせ対象リスト</param>
    ''' <remarks></remarks>
    Private Function GetRstGyoshaKotei(ByVal lst As List(Of MibaraiIkkatuEntryClass)) As Long
        ' Returns the vendor fixed code of the entry selected through FindRowID, converted to
        ' Long.
        Dim retCode As Long = 0
        Dim foundItem As MibaraiIkkatuEntryClass = lst.Find(AddressOf FindRowID)

        retCode = foundItem.KoteiGyoshaCode

        Return retCode
    End Function
    ''' <summary>
    ''' RowIDをもとにcoteiCodeを返す。
    ''' </summary>
    ''' <param name="lst">問い合わせ対象リスト</param>
    ''' <remarks></remarks>
    Private Function GetRstKamokuKotei(ByVal lst As List(Of MibaraiIkkatuEntryClass)) As Long
        ' Same lookup as GetRstGyoshaKotei, but it returns the subject fixed code instead.
        Dim retCode As Long = 0
        Dim foundItem As MibaraiIkkatuEntryClass = lst.Find(AddressOf FindRowID)

        retCode = foundItem.KoteiKamokuCode

        Return retCode
    End Function

#Region "初期表示"

    Private Sub comClose_MouseClick(sender As Object, e As MouseEventArgs) Handles comClose.MouseClick
        ' Closing the form raises FormClosed, which releases the usage log entry.
        Me.Close()
    End Sub

    ''' <summary>
    ''' log設定
    ''' </summary>
    ''' <returns>False:店舗にてuse中</returns>
    ''' <remarks></remarks>
    Private Function SetMibaraiLog() As Boolean
        ' Form id 4 identifies this screen, and 1000 is added when DBSelectStatus is NextDB. For
        ' example, the NextDB case uses 1004, so each database keeps its own log entry. Returns
        ' False when another computer already holds the entry.
        Dim cLog As New ClassLoging
        Dim checkRetF As Boolean = True
        Dim nFormId As Integer = 4 '未払1括入力

        If DBSelectStatus = enumDBSelect.NextDB Then
            nFormId += 1000
        End If

        ' When the screen is in use elsewhere, saving is disabled and the user chooses between
        ' read-only mode and closing the form.
        Dim isInUse As Boolean = cLog.CheckLog(nFormId, BusinessType, -1)

        If isInUse Then
            UseAccount = True
            Me.comEntry.Enabled = False
            Me.LabelUseAccount.Visible = True

            Dim ret As DialogResult
            ret = MessageBox.Show(Me, BusinessName + "は他のコンピュータで使用中のため登録をすることはできません。" & vbNewLine & "読み取り専用で開きますか？", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            ' Processes pending window messages after the dialog closes, before the form may be
            ' closed or carry on loading.
            Application.DoEvents()
            If ret = System.Windows.Forms.DialogResult.No Then
                Me.Close()
            End If
            checkRetF = False
        Else
            Me.LabelUseAccount.Visible = False
            Me.comEntry.Enabled = True
        End If
        ' SetLog runs in both branches, so this session's entry is recorded even when the form
        ' opened read-only.
        cLog.SetLog(nFormId, BusinessType, -1)

        Return checkRetF
    End Function
    ''' <summary>
    ''' log解放
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub frmIpt_MibaraiIkkatu_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed
        ' The id must be computed exactly as in SetMibaraiLog so that ResetLog releases the same
        ' entry.
        Dim cLog As New ClassLoging
        Dim nFormId As Integer = 4

        If DBSelectStatus = enumDBSelect.NextDB Then
            nFormId += 1000
        End If
        cLog.ResetLog(nFormId, -1, -1)
    End Sub
    Private Sub frmIpt_MibaraiIkkatu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor

        ' The form's starting size becomes its minimum size, so the user cannot shrink it below
        ' the designed layout.
        Me.MinimumSize = New Size(Me.Size)
        Me.LabelKingakuTitle.Text = "支払" + vbNewLine + "金額"

        '科目検索ボタン入力不可
        Me.comKamokuSearch.Enabled = False

        'ダブルバッファリング設定
        Dim doubleBufferPropertyInfo As System.Reflection.PropertyInfo = GetType(DataGridView).GetProperty("DoubleBuffered", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic)
        ' DoubleBuffered is a non-public property of DataGridView, so it is set through reflection
        ' to reduce flicker when the grid redraws.
        doubleBufferPropertyInfo.SetValue(Me.dgMibaraiIkkatu, True, Nothing)

        '----------------
        '画面項目初期化
        '----------------
        '画面項目初期化処理
        Me.IniFormLoad()

        ' Focus is given to the grid after IniFormLoad has filled the screen items, so input
        ' starts in the grid.
        Me.dgMibaraiIkkatu.Focus()

        Me.Cursor = Cursors.Default

    End Sub

#End Region

End Class
