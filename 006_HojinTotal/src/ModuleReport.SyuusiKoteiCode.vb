' Builds the row list for a three-section funds-flow statement. Each row's amounts come from ADODB
' recordsets filtered by fixed account code, are written into the shared KamokuJouhou record and
' appended to KamokuJouhouArray. Public_GetSyuusiKoteiCodeArry is called once per section
' boundary: each call advances BKMarkCnt and inserts the heading and total rows for that stage
' through InsertKamokuInfo. BKMarkCnt also tells InsertKamokuInfo whether an ordinary row adds to
' the running income or expense sum. Two helper queries report whether fixed codes 990310 and
' 990300 are absent from M_科目.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.Math

Imports SysKaiji

Partial Module ModuleReport

    '決算情報
    '基本情報
    '科目情報

    '決算レコードセット
    '印刷タイプ
    'ヘッダーが指定枚数ではない場合

    'stCode -> stKamokuJyouhou

    '基金運用益
    '基金運用損

    '科目情報の追加
    Private Sub InsertKamokuInfo(ByRef kamokuNO As Integer, ByRef kamokuCode As Long, ByRef KamokuName As String, ByRef KamokuType As Integer, ByRef BKMarkCnt As Integer, Optional ByRef Flag As Boolean = False, Optional ByRef Print As Integer = 1)

        ' Each early exit returns before the row is appended, so kamokuNO is not advanced for a
        ' skipped account.
        If NotPrintFlag = True Then Exit Sub
        If PrintCheck(Print, KamokuType) = False Then Exit Sub
        If InsideCheck(kamokuCode) = False Then Exit Sub

        ' KamokuJouhou is shared module state that is overwritten for each row. Fields that a
        ' branch below does not assign keep the values from the previous call.
        KamokuJouhou.Code = kamokuCode
        KamokuJouhou.Name = KamokuName
        KamokuJouhou.Type = KamokuType
        KamokuJouhou.TotalFlag = Flag
        '予算かどうか
        If BaseInfo.repBreakDown = False Then
            '予算以外の時
            If PrintType = -1 Or PrintType = -4 Or PrintType = -5 Then
                ' Used only by the print types -1, -4 and -5, which compare the opening amount
                ' with the current balance.
                Dim zougen As Long = 0
                '貸借対照表の為
                If KamokuType < 0 Then
                    '小計か計科目の時
                    URS(1).Filter = "固定コード = " & kamokuCode.ToString
                    ' Setting Filter on an ADODB recordset moves it to the first matching record,
                    ' so EOF here means no row exists for this code and the opening amount becomes
                    ' 0.
                    If URS(1).EOF = False Then
                        '前年度残高の合計の取得
                        If BaseInfo.repKamoku = 2 Then
                            ' When repKamoku is 2, the executed-budget total is the baseline
                            ' instead of the prior-year balance. The same choice is made for
                            ' ordinary rows below.
                            KamokuJouhou.ZenZan = If(Not IsDBNull(URS(1).Fields("執行予算額の合計").Value), URS(1).Fields("執行予算額の合計").Value, 0)
                        Else
                            KamokuJouhou.ZenZan = If(Not IsDBNull(URS(1).Fields("前年度残高の合計").Value), URS(1).Fields("前年度残高の合計").Value, 0)
                        End If
                    Else
                        KamokuJouhou.ZenZan = 0
                    End If
                Else
                    URS(1).Filter = "固定コード = " & kamokuCode
                    If URS(1).EOF = False Then
                        '決算残高の合計の取得
                        If BaseInfo.repKamoku = 2 Then
                            KamokuJouhou.ZenZan = If(Not IsDBNull(URS(1).Fields("執行予算額の合計").Value), URS(1).Fields("執行予算額の合計").Value, 0)
                        Else
                            KamokuJouhou.ZenZan = If(Not IsDBNull(URS(1).Fields("前年度残高の合計").Value), URS(1).Fields("前年度残高の合計").Value, 0)
                        End If
                    Else
                        KamokuJouhou.ZenZan = 0
                    End If
                    If KamokuType = 0 Then
                        ' Only ordinary rows (type 0) are summed. Odd stages 1, 3 and 5 are the
                        ' income parts of each section and go to InPrice; stages 2, 4 and 6 are
                        ' the expense parts and go to OutPrice. From stage 7 on, neither sum
                        ' changes.
                        If BKMarkCnt = 1 Or BKMarkCnt = 3 Or BKMarkCnt = 5 Then
                            InPrice = InPrice + KamokuJouhou.ZenZan
                        ElseIf BKMarkCnt = 2 Or BKMarkCnt = 4 Or BKMarkCnt = 6 Then
                            OutPrice = OutPrice + KamokuJouhou.ZenZan
                        End If
                    End If
                End If
                ' URS(2) holds the current-year figures, while URS(1) above holds the comparison
                ' baseline.
                URS(2).Filter = "固定コード = " & kamokuCode.ToString
                If URS(2).EOF = False Then
                    '本年度も残高の取得
                    KamokuJouhou.ZanRuikei = If(Not IsDBNull(URS(2).Fields("残高の合計").Value), URS(2).Fields("残高の合計").Value, 0)
                Else
                    KamokuJouhou.ZanRuikei = 0
                End If
                ' Difference is current minus baseline. For example, ZanRuikei 800 and ZenZan 500
                ' give Zougen 300, and a fall from 800 to 500 gives -300.
                zougen = KamokuJouhou.ZanRuikei - KamokuJouhou.ZenZan
                '増減の取得
                KamokuJouhou.Zougen = zougen
            Else
                ' All other non-breakdown print types read opening balance, debits, credits and
                ' closing balance from KRS.
                KRS.Filter = "固定コード = " & kamokuCode.ToString
                If KRS.EOF = False Then
                    '前月残の取得
                    KamokuJouhou.ZenZan = If(Not IsDBNull(KRS.Fields("前月残の合計").Value), KRS.Fields("前月残の合計").Value, 0)
                    '借方の取得
                    KamokuJouhou.TouKari = If(Not IsDBNull(KRS.Fields("借方計の合計").Value), KRS.Fields("借方計の合計").Value, 0)
                    '貸方の取得
                    KamokuJouhou.TouKashi = If(Not IsDBNull(KRS.Fields("貸方計の合計").Value), KRS.Fields("貸方計の合計").Value, 0)
                    '残高の取得
                    KamokuJouhou.ZanRuikei = If(Not IsDBNull(KRS.Fields("残高の合計").Value), KRS.Fields("残高の合計").Value, 0)
                Else
                    ' With no matching row, all four amounts are reset so values from the previous
                    ' account do not carry over.
                    KamokuJouhou.ZenZan = 0
                    KamokuJouhou.TouKari = 0
                    KamokuJouhou.TouKashi = 0
                    KamokuJouhou.ZanRuikei = 0
                End If
            End If
        Else
            '予算の時
            ReDim KamokuJouhou.Money(BaseInfo.repCols)
            ' ReDim without Preserve gives a new zeroed array on each call, so any column not
            ' written below stays 0. Print types 13, 14 and rsA3Hori fill one column per KeiriInfo
            ' entry.
            If PrintType = 13 Or PrintType = 14 Or PrintType = rsA3Hori Then
                '基金運用集計表の時は違う形で取得する
                For i As Integer = 0 To UBound(KeiriInfo)
                    ' Codes 1, 2, 3 and 5 are not looked up directly. Each is built by summing the
                    ' balances of several fixed codes within the same column recordset.
                    Select Case kamokuCode
                        '1～5の科目は該当の科目を足し上げる
                        Case 1
                            KamokuJouhou.Money(i) = 0
                            URS(i).Filter = "固定コード = " & 660100
                            If URS(i).EOF = False Then
                                KamokuJouhou.Money(i) += If(Not IsDBNull(URS(i).Fields("残高の合計").Value), URS(i).Fields("残高の合計").Value, 0)
                            End If
                            URS(i).Filter = "固定コード = " & 660110
                            If URS(i).EOF = False Then
                                KamokuJouhou.Money(i) += If(Not IsDBNull(URS(i).Fields("残高の合計").Value), URS(i).Fields("残高の合計").Value, 0)
                            End If
                        Case 2
                            KamokuJouhou.Money(i) = 0
                            URS(i).Filter = "固定コード = " & 660001
                            If URS(i).EOF = False Then
                                KamokuJouhou.Money(i) += If(Not IsDBNull(URS(i).Fields("残高の合計").Value), URS(i).Fields("残高の合計").Value, 0)
                            End If
                            URS(i).Filter = "固定コード = " & 660002
                            If URS(i).EOF = False Then
                                KamokuJouhou.Money(i) += If(Not IsDBNull(URS(i).Fields("残高の合計").Value), URS(i).Fields("残高の合計").Value, 0)
                            End If
                        Case 3
                            KamokuJouhou.Money(i) = 0
                            URS(i).Filter = "固定コード = " & 600031
                            If URS(i).EOF = False Then
                                KamokuJouhou.Money(i) += If(Not IsDBNull(URS(i).Fields("残高の合計").Value), URS(i).Fields("残高の合計").Value, 0)
                            End If
                            URS(i).Filter = "固定コード = " & 600032
                            If URS(i).EOF = False Then
                                KamokuJouhou.Money(i) += If(Not IsDBNull(URS(i).Fields("残高の合計").Value), URS(i).Fields("残高の合計").Value, 0)
                            End If
                            URS(i).Filter = "固定コード = " & 600033
                            If URS(i).EOF = False Then
                                KamokuJouhou.Money(i) += If(Not IsDBNull(URS(i).Fields("残高の合計").Value), URS(i).Fields("残高の合計").Value, 0)
                            End If
                        ' Code 5 is a net figure: 300005 minus 600004. For example, balances of
                        ' 1000 and 300 give 700.
                        Case 5
                            KamokuJouhou.Money(i) = 0
                            URS(i).Filter = "固定コード = " & 300005
                            If URS(i).EOF = False Then
                                KamokuJouhou.Money(i) += If(Not IsDBNull(URS(i).Fields("残高の合計").Value), URS(i).Fields("残高の合計").Value, 0)
                            End If
                            URS(i).Filter = "固定コード = " & 600004
                            If URS(i).EOF = False Then
                                KamokuJouhou.Money(i) -= If(Not IsDBNull(URS(i).Fields("残高の合計").Value), URS(i).Fields("残高の合計").Value, 0)
                            End If
                        ' Any other code is a direct lookup. If no row matches, the zero from the
                        ' ReDim above is kept.
                        Case Else
                            URS(i).Filter = "固定コード = " & kamokuCode.ToString
                            If URS(i).EOF = False Then
                                '残高の合計の取得
                                KamokuJouhou.Money(i) = If(Not IsDBNull(URS(i).Fields("残高の合計").Value), URS(i).Fields("残高の合計").Value, 0)
                                ' Only for print type 13 is code 600034 reported with its sign
                                ' reversed. For example, 250 is shown as -250.
                                If PrintType = 13 Then
                                    If kamokuCode = 600034 Then
                                        If KamokuJouhou.Money(i) <> 0 Then
                                            KamokuJouhou.Money(i) = KamokuJouhou.Money(i) * -1
                                        End If
                                    End If
                                End If
                            End If
                    End Select

                    ' These running totals are not reset here, so they accumulate across calls and
                    ' columns. CLng rounds each amount to a whole number before adding.
                    If kamokuCode = 660100 Or kamokuCode = 660110 Then
                        GenkaList_Total1 = GenkaList_Total1 + CLng(KamokuJouhou.Money(i))
                    End If
                    If kamokuCode = 660001 Or kamokuCode = 660002 Then
                        GenkaList_Total2 = GenkaList_Total2 + CLng(KamokuJouhou.Money(i))
                    End If
                Next
            Else
                ' Other breakdown reports take one column per KeiriInfo entry but only when a
                ' recordset exists at that index. Columns without one stay as the ReDim left them.
                For i As Integer = 0 To UBound(KeiriInfo)
                    If i < URS.Length Then
                        If URS(i) IsNot Nothing Then
                            URS(i).Filter = "固定コード = " & kamokuCode.ToString '20170227
                            If URS(i).EOF = False Then
                                '予算の時は実績のBreakDown
                                If CheckYosanPrintType() Then
                                    '20170227 予算の時は予算額も取得
                                    If i >= KamokuJouhou.Money.Length Then ReDim Preserve KamokuJouhou.Money(i)
                                    ' CheckYosanPrintType decides whether the column shows the
                                    ' budget amount or the actual balance. The array is grown with
                                    ' Preserve first, in case repCols is smaller than the
                                    ' KeiriInfo count.
                                    KamokuJouhou.Money(i) = If(Not IsDBNull(URS(i).Fields("予算の合計").Value), URS(i).Fields("予算の合計").Value, 0)
                                Else
                                    '残高の合計の取得
                                    If i >= KamokuJouhou.Money.Length Then ReDim Preserve KamokuJouhou.Money(i)
                                    KamokuJouhou.Money(i) = If(Not IsDBNull(URS(i).Fields("残高の合計").Value), URS(i).Fields("残高の合計").Value, 0)
                                End If

                            Else
                                ' A missing row becomes an explicit 0, so the column exists even
                                ' when the account has no data for that entry.
                                If i >= KamokuJouhou.Money.Length Then ReDim Preserve KamokuJouhou.Money(i)
                                KamokuJouhou.Money(i) = 0
                            End If
                        End If

                    End If
                Next
            End If
        End If

        ' The row is appended only after all amounts are set. kamokuNO then advances once per
        ' appended row.
        KamokuJouhouArray.Add(KamokuJouhou)

        kamokuNO += 1

    End Sub

    ''' <summary>
    ''' Returns True when M_科目 has no account with fixed code 990310, and False when at least one
    ''' exists.
    ''' </summary>
    Private Function CoalitionSYUUSI_EOF() As Boolean
        Dim sql As New System.Text.StringBuilder

        sql.AppendLine("SELECT")
        sql.AppendLine("  固定コード")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_科目")
        sql.AppendLine("WHERE")
        sql.AppendLine("  固定コード = " & CStr(990310))

        Dim wrs As New ADODB.Recordset
        ' The recordset is opened forward-only and read-only because only its EOF state is read.
        ' The Finally block closes it even if reading EOF fails.
        wrs.Open(sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Try
            CoalitionSYUUSI_EOF = wrs.EOF
        Finally
            wrs.Close()
            wrs = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Same probe as CoalitionSYUUSI_EOF, but for fixed code 990300.
    ''' </summary>
    Private Function CoalitionJIGYOU_EOF() As Boolean
        Dim sql As New System.Text.StringBuilder

        sql.AppendLine("SELECT")
        sql.AppendLine("  固定コード")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_科目")
        sql.AppendLine("WHERE")
        sql.AppendLine("  固定コード = " & CStr(990300))

        Dim wrs As New ADODB.Recordset
        wrs.Open(sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Try
            CoalitionJIGYOU_EOF = wrs.EOF
        Finally
            wrs.Close()
            wrs = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Each call advances BKMarkCnt by one and emits the rows for that boundary. Calls must
    ''' therefore come in statement order, with the section's ordinary accounts inserted between
    ''' calls. Stage 1 opens the operating section, and stage 7 or later closes the whole statement.
    ''' </summary>
    Public Sub Public_GetSyuusiKoteiCodeArry(ByRef kamokuNO As Integer, ByRef BKMarkCnt As Integer, Optional ByRef Index As Integer = 0)

        BKMarkCnt += 1

        If BKMarkCnt = 1 Then
            ' Heading rows use code 0 and type -2, so they carry labels only. Total rows use type
            ' -1 with TotalFlag True.
            InsertKamokuInfo(kamokuNO, 0, "＜事業活動による収支＞", -2, BKMarkCnt, , 1)
            InsertKamokuInfo(kamokuNO, 0, "（収入の部）", -2, BKMarkCnt)
        ElseIf BKMarkCnt = 2 Then
            ' The circled numbers in the labels link totals to the difference rows. For example, ③
            ' is ① minus ②.
            InsertKamokuInfo(kamokuNO, 980001, "事業活動収入計 ①", -1, BKMarkCnt, True)
            InsertKamokuInfo(kamokuNO, 0, "（支出の部）", -2, BKMarkCnt)
        ElseIf BKMarkCnt = 3 Then
            InsertKamokuInfo(kamokuNO, 980002, "事業活動支出計 ②", -1, BKMarkCnt, True)
            InsertKamokuInfo(kamokuNO, 980000, "事業活動資金収支差額 ③=①-②", -1, BKMarkCnt, True)
            InsertKamokuInfo(kamokuNO, 0, "＜施設整備等による収支＞", -2, BKMarkCnt)
            InsertKamokuInfo(kamokuNO, 0, "（収入の部）", -2, BKMarkCnt)
        ElseIf BKMarkCnt = 4 Then
            InsertKamokuInfo(kamokuNO, 980101, "施設整備等収入計 ④", -1, BKMarkCnt, True)
            InsertKamokuInfo(kamokuNO, 0, "（支出の部）", -2, BKMarkCnt)
        ElseIf BKMarkCnt = 5 Then
            InsertKamokuInfo(kamokuNO, 980102, "施設整備等支出計 ⑤", -1, BKMarkCnt, True)
            InsertKamokuInfo(kamokuNO, 980100, "施設整備等資金収支差額 ⑥=④-⑤", -1, BKMarkCnt, True)
            InsertKamokuInfo(kamokuNO, 0, "＜その他の活動による収支＞", -2, BKMarkCnt)
            InsertKamokuInfo(kamokuNO, 0, "（収入の部）", -2, BKMarkCnt)
        ElseIf BKMarkCnt = 6 Then
            InsertKamokuInfo(kamokuNO, 980201, "その他の活動収入計 ⑦", -1, BKMarkCnt, True)
            InsertKamokuInfo(kamokuNO, 0, "（支出の部）", -2, BKMarkCnt)
        Else

            InsertKamokuInfo(kamokuNO, 980202, "その他の活動支出計 ⑧", -1, BKMarkCnt, True)
            InsertKamokuInfo(kamokuNO, 980200, "その他の活動資金収支差額 ⑨=⑦-⑧", -1, BKMarkCnt, True)
            ' Print types -1, -4, -5 and 9 through 49 add a reserve-fund expense row ⑩. This
            ' shifts the numbering of the grand totals, which also subtract ⑩.
            If PrintType = -1 Or PrintType = -4 Or PrintType = -5 Or (PrintType >= 9 And PrintType < 50) Then
                InsertKamokuInfo(kamokuNO, 980300, "予備費支出 ⑩", 0, BKMarkCnt, False, 1)
                ' The extra 980350 row is added only when ExistKamokuYobiFurikae reports one, and
                ' it has an empty label.
                If ExistKamokuYobiFurikae() Then
                    InsertKamokuInfo(kamokuNO, 980350, "", 0, BKMarkCnt, False, 1)
                End If
                InsertKamokuInfo(kamokuNO, 980400, "当期資金収支差額合計 ⑪=③+⑥+⑨-⑩", 0, BKMarkCnt, True)
                InsertKamokuInfo(kamokuNO, 980401, "前期末支払資金残高 ⑫", 0, BKMarkCnt)
                InsertKamokuInfo(kamokuNO, 980402, "当期末支払資金残高 ⑪+⑫", 0, BKMarkCnt, True)
            Else
                ' Without the reserve row, the grand total is ③+⑥+⑨ and the closing balance is
                ' ⑩+⑪.
                InsertKamokuInfo(kamokuNO, 980400, "当期資金収支差額合計 ⑩=③+⑥+⑨", 0, BKMarkCnt, True)
                InsertKamokuInfo(kamokuNO, 980401, "前期末支払資金残高 ⑪", 0, BKMarkCnt)
                InsertKamokuInfo(kamokuNO, 980402, "当期末支払資金残高 ⑩+⑪", 0, BKMarkCnt, True)
            End If
            ' After the closing rows, kamokuNO is stepped back by one, so it ends one below where
            ' the last InsertKamokuInfo left it.
            kamokuNO -= 1

        End If

    End Sub

End Module
