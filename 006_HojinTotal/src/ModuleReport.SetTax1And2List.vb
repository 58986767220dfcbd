' Builds the two consumption-tax statement lists: income sums from M_収入分類表 into SyunyuArray, and
' expenditure sums from M_支出分類表 into ShisyutuArray. Both methods walk the M_グループ rows whose 種別
' equals BaseInfo.repGroupNO, in 表示順番 order. For each row they load facility/division pairs into
' KeiriInfo(1).SisetuKeiri through getSisetuInformation, then turn those pairs into a WHERE filter
' for one summing query per group for the given year and month. Group names from the outer row and
' sums from the inner row are copied into the module-level Syunyu or Shisyutu value, which is then
' appended to the list.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.Text

Partial Module ModuleReport


    '消費税明細書(1)
    Public Sub SetTax1List(ByVal year As Integer, ByRef month As Integer)

        ' The list is recreated on every call, so it holds only the groups of this run, in the
        ' same order as the group query returns them.
        SyunyuArray = New ArrayList()

        Dim rs As Recordset
        Dim sql As New StringBuilder

        sql.AppendLine("SELECT")
        sql.AppendLine(" *")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_グループ")
        sql.AppendLine("WHERE")
        sql.AppendLine("  Code >= 0")
        ' Only groups of the report group number currently set in BaseInfo are listed, and 表示順番
        ' fixes the order of entries in SyunyuArray.
        sql.AppendLine("  AND 種別 = " & BaseInfo.repGroupNO.ToString)
        sql.AppendLine("ORDER BY")
        sql.AppendLine("  表示順番")

        rs = New ADODB.Recordset
        ' The recordset is opened dynamic and optimistic but is only read and moved forward here.
        rs.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Try
            If rs.EOF = False Then

                Do Until rs.EOF

                    '施設データにグループコードが入っているか調べる
                    If rs.Fields("グループデータ").Value.ToString <> "000000" Then
                        ' A group data value other than "000000" is passed to getSisetuInformation
                        ' as it stands. "000000" takes the other branch, which asks
                        ' GetAllGroupData for data built from the row's 種別 instead. Either way,
                        ' the filter loop below reads KeiriInfo(1).SisetuKeiri as left by this
                        ' call.
                        getSisetuInformation(rs.Fields("グループデータ").Value.ToString, KeiriInfo(1).SisetuKeiri, True)
                    Else
                        Dim group As Integer = CInt(rs.Fields("種別").Value)
                        Dim groupdata As String
                        groupdata = GetAllGroupData(group)
                        getSisetuInformation(groupdata, KeiriInfo(1).SisetuKeiri, True)
                    End If

                    ' These three locals belong to one group row. sisetuCode is the facility of
                    ' the clause being built, keiriCode counts how many division codes that clause
                    ' already holds (it is not a code value), and group1 is the text of the clause
                    ' not yet appended.
                    Dim sisetuCode As Integer = 0
                    Dim keiriCode As Integer = 0
                    Dim group1 As String = ""

                    sql = New StringBuilder

                    sql.AppendLine("SELECT")
                    ' SUM over no matching rows yields NULL, so each column is wrapped in
                    ' IIF(ISNULL(...), 0, ...) and the assignments below receive 0 rather than
                    ' DBNull. An aggregate without GROUP BY returns a single row, so each group
                    ' row normally adds one entry.
                    sql.AppendLine("  IIF(ISNULL(SUM(TB)), 0, SUM(TB)) AS TB集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(内部取引等除去)), 0, SUM(内部取引等除去)) AS 内部取引等除去集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(内部取引等除去後TB)), 0, SUM(内部取引等除去後TB)) AS 内部取引等除去後TB集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税)), 0, SUM(課税)) AS 課税集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(非課税)), 0, SUM(非課税)) AS 非課税集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(不課税)), 0, SUM(不課税)) AS 不課税集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税支出に係る特定収入)), 0, SUM(課税支出に係る特定収入)) AS 課税支出に係る特定収入集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(使途不特定の特定収入)), 0, SUM(使途不特定の特定収入)) AS 使途不特定の特定収入集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(特定収入以外の収入)), 0, SUM(特定収入以外の収入)) AS 特定収入以外の収入集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税_111)), 0, SUM(課税_111)) AS 課税_111集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税_112)), 0, SUM(課税_112)) AS 課税_112集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税_113)), 0, SUM(課税_113)) AS 課税_113集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税_114)), 0, SUM(課税_114)) AS 課税_114集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税_115)), 0, SUM(課税_115)) AS 課税_115集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税_116)), 0, SUM(課税_116)) AS 課税_116集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税_1101)), 0, SUM(課税_1101)) AS 課税_1101集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税_1102)), 0, SUM(課税_1102)) AS 課税_1102集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税_1103)), 0, SUM(課税_1103)) AS 課税_1103集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税_1111)), 0, SUM(課税_1111)) AS 課税_1111集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税_1112)), 0, SUM(課税_1112)) AS 課税_1112集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税_1113)), 0, SUM(課税_1113)) AS 課税_1113集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税_1121)), 0, SUM(課税_1121)) AS 課税_1121集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税_1122)), 0, SUM(課税_1122)) AS 課税_1122集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税_1123)), 0, SUM(課税_1123)) AS 課税_1123集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税_1131)), 0, SUM(課税_1131)) AS 課税_1131集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税_1132)), 0, SUM(課税_1132)) AS 課税_1132集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税_1133)), 0, SUM(課税_1133)) AS 課税_1133集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税_1141)), 0, SUM(課税_1141)) AS 課税_1141集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税_1142)), 0, SUM(課税_1142)) AS 課税_1142集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税_1143)), 0, SUM(課税_1143)) AS 課税_1143集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税_1151)), 0, SUM(課税_1151)) AS 課税_1151集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税_1152)), 0, SUM(課税_1152)) AS 課税_1152集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税_1153)), 0, SUM(課税_1153)) AS 課税_1153集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税_1161)), 0, SUM(課税_1161)) AS 課税_1161集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税_1162)), 0, SUM(課税_1162)) AS 課税_1162集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税_1163)), 0, SUM(課税_1163)) AS 課税_1163集計")
                    sql.AppendLine("FROM")
                    sql.AppendLine("  M_収入分類表")
                    sql.AppendLine("WHERE")
                    ' Year and month are concatenated directly into the SQL as integer text; month
                    ' is only read in this method.
                    sql.AppendLine("  (Year=" & year.ToString & " AND Month=" & month.ToString & ")")
                    ' This opening parenthesis is closed by the final "))))" or by the third
                    ' closing parenthesis of the fallback clause below.
                    sql.AppendLine(" AND (")

                    ' Consecutive entries with the same SisetuCode are merged into one clause. For
                    ' example, pairs (10,1),(10,2),(20,3) produce "(施設Code=10 AND (事業区分 IN (1,
                    ' 2))) OR" and then "(施設Code=20 AND (事業区分 IN (3))))". A facility that
                    ' reappears after another one gets a second clause joined by OR.
                    For i As Integer = 0 To UBound(KeiriInfo(1).SisetuKeiri, 1)
                        If KeiriInfo(1).SisetuKeiri(i).SisetuCode > 0 Then

                            ' In this method a new facility clause is opened only when the
                            ' facility changes and the entry's keiriCode is positive. Any other
                            ' entry with a positive SisetuCode is appended to whichever clause is
                            ' currently open.
                            If sisetuCode <> KeiriInfo(1).SisetuKeiri(i).SisetuCode And KeiriInfo(1).SisetuKeiri(i).keiriCode > 0 Then
                                If group1 <> "" Then
                                    ' ")))" closes the IN list, the "AND (" and the "(施設Code=" of
                                    ' the finished clause. The trailing OR joins it to the next
                                    ' clause, which is why a clause is written out only once the
                                    ' next facility starts.
                                    group1 += ")))" & " OR"
                                End If
                                If group1 <> "" Then
                                    sql.AppendLine(group1)
                                End If
                                group1 = ""
                                sisetuCode = KeiriInfo(1).SisetuKeiri(i).SisetuCode
                                ' Starting a clause resets the counter, so the next code is
                                ' written with the "事業区分 IN (" prefix instead of a leading comma.
                                group1 = "(施設Code=" & KeiriInfo(1).SisetuKeiri(i).SisetuCode & " AND ("
                                keiriCode = 0
                            End If

                            If keiriCode > 0 Then
                                group1 += ", " & KeiriInfo(1).SisetuKeiri(i).keiriCode
                            Else
                                group1 += "事業区分 IN (" & KeiriInfo(1).SisetuKeiri(i).keiriCode
                            End If

                            ' The counter is increased after every appended code, so only the
                            ' first code of a clause takes the IN prefix.
                            keiriCode += 1

                        End If
                    Next

                    ' The last clause never receives ")))" OR in the loop, so it is closed here
                    ' with four parentheses, the extra one matching the "AND (" opened after the
                    ' year/month condition.
                    If group1 <> "" Then
                        sql.AppendLine(group1 & "))))")
                    Else
                        ' With no usable facility entries, this clause keeps the WHERE text
                        ' balanced and limits the sums to facility 0, division 0.
                        sql.AppendLine("(施設Code=0 AND (事業区分=0)))")
                    End If

                    Dim rsData As Recordset
                    rsData = New ADODB.Recordset
                    rsData.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    Try
                        If rsData.EOF = False Then
                            ' Group names come from the outer group row, not the sum row, and are
                            ' trimmed, with DBNull turned into an empty string.
                            Syunyu.GroupName1 = If(IsDBNull(rs.Fields("グループ名").Value), "", rs.Fields("グループ名").Value.ToString.Trim)
                            Syunyu.GroupName2 = If(IsDBNull(rs.Fields("グループ名_2").Value), "", rs.Fields("グループ名_2").Value.ToString.Trim)
                            Syunyu.Tb = rsData.Fields("TB集計").Value
                            Syunyu.Naibu = rsData.Fields("内部取引等除去集計").Value
                            Syunyu.TbTotal = rsData.Fields("内部取引等除去後TB集計").Value

                            Syunyu.Kazei = rsData.Fields("課税集計").Value
                            Syunyu.HiKazei = rsData.Fields("非課税集計").Value
                            Syunyu.FuKazei = rsData.Fields("不課税集計").Value
                            Syunyu.Tokutei1 = rsData.Fields("課税支出に係る特定収入集計").Value
                            Syunyu.Tokutei2 = rsData.Fields("使途不特定の特定収入集計").Value
                            Syunyu.Tokutei3 = rsData.Fields("特定収入以外の収入集計").Value

                            Syunyu.Kazei111 = rsData.Fields("課税_111集計").Value
                            Syunyu.Kazei112 = rsData.Fields("課税_112集計").Value
                            Syunyu.Kazei113 = rsData.Fields("課税_113集計").Value
                            Syunyu.Kazei114 = rsData.Fields("課税_114集計").Value
                            Syunyu.Kazei115 = rsData.Fields("課税_115集計").Value
                            Syunyu.Kazei116 = rsData.Fields("課税_116集計").Value
                            Syunyu.Kazei1101 = rsData.Fields("課税_1101集計").Value
                            Syunyu.Kazei1102 = rsData.Fields("課税_1102集計").Value
                            Syunyu.Kazei1103 = rsData.Fields("課税_1103集計").Value
                            Syunyu.Kazei1111 = rsData.Fields("課税_1111集計").Value
                            Syunyu.Kazei1112 = rsData.Fields("課税_1112集計").Value
                            Syunyu.Kazei1113 = rsData.Fields("課税_1113集計").Value
                            Syunyu.Kazei1121 = rsData.Fields("課税_1121集計").Value
                            Syunyu.Kazei1122 = rsData.Fields("課税_1122集計").Value
                            Syunyu.Kazei1123 = rsData.Fields("課税_1123集計").Value
                            Syunyu.Kazei1131 = rsData.Fields("課税_1131集計").Value
                            Syunyu.Kazei1132 = rsData.Fields("課税_1132集計").Value
                            Syunyu.Kazei1133 = rsData.Fields("課税_1133集計").Value
                            Syunyu.Kazei1141 = rsData.Fields("課税_1141集計").Value
                            Syunyu.Kazei1142 = rsData.Fields("課税_1142集計").Value
                            Syunyu.Kazei1143 = rsData.Fields("課税_1143集計").Value
                            Syunyu.Kazei1151 = rsData.Fields("課税_1151集計").Value
                            Syunyu.Kazei1152 = rsData.Fields("課税_1152集計").Value
                            Syunyu.Kazei1153 = rsData.Fields("課税_1153集計").Value
                            Syunyu.Kazei1161 = rsData.Fields("課税_1161集計").Value
                            Syunyu.Kazei1162 = rsData.Fields("課税_1162集計").Value
                            Syunyu.Kazei1163 = rsData.Fields("課税_1163集計").Value

                            ' The same module-level Syunyu is filled and added for every group,
                            ' after all its fields have been set from the current rows.
                            SyunyuArray.Add(Syunyu)

                        End If

                    Finally
                        ' The sum recordset is closed after each group, even when reading a field
                        ' fails, before the group cursor moves on.
                        rsData.Close()
                    End Try
                    ' MoveNext runs only after the inner Try has finished, so an exception while
                    ' building or reading one group skips the rest and goes straight to the outer
                    ' Finally.
                    rs.MoveNext()
                Loop
            End If
        Finally
            ' The group recordset is closed whether the loop ends normally or an exception leaves
            ' it.
            rs.Close()
        End Try
    End Sub
    '消費税明細書(2)
    Public Sub SetTax2List(ByVal year As Integer, ByRef month As Integer)

        ' The expenditure list is recreated here, independently of SyunyuArray, with one entry per
        ' matching group row.
        ShisyutuArray = New ArrayList()

        Dim rs As Recordset
        Dim sql As New StringBuilder

        sql.AppendLine("SELECT")
        sql.AppendLine(" *")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_グループ")
        sql.AppendLine("WHERE")
        sql.AppendLine("  Code >= 0")
        sql.AppendLine("  AND 種別 = " & BaseInfo.repGroupNO.ToString)
        sql.AppendLine("ORDER BY")
        sql.AppendLine("  表示順番")

        rs = New ADODB.Recordset
        rs.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        Try
            If rs.EOF = False Then
                Do Until rs.EOF
                    ' The group data is resolved exactly as in the income method, so both lists
                    ' are built from the same facility/division pairs for the same group rows.
                    If rs.Fields("グループデータ").Value.ToString <> "000000" Then
                        getSisetuInformation(rs.Fields("グループデータ").Value.ToString, KeiriInfo(1).SisetuKeiri, True)
                    Else
                        Dim group As Integer = CInt(rs.Fields("種別").Value)
                        Dim groupdata As String
                        groupdata = GetAllGroupData(group)
                        getSisetuInformation(groupdata, KeiriInfo(1).SisetuKeiri, True)
                    End If

                    ' These locals play the same roles as in the income method: the current
                    ' facility, a count of codes in its clause, and the pending clause text.
                    Dim sisetuCode As Integer = 0
                    Dim keiriCode As Integer = 0
                    Dim group1 As String = ""

                    sql = New StringBuilder

                    sql.AppendLine("SELECT")
                    ' As in the income query, every SUM is wrapped so that empty selections give
                    ' 0. Here the classified totals are followed by nine rate-split purchase
                    ' columns whose aliases carry an A, B or C prefix.
                    sql.AppendLine("  IIF(ISNULL(SUM(TB)), 0, SUM(TB)) AS TB集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(内部取引等除去)), 0, SUM(内部取引等除去)) AS 内部取引等除去集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(内部取引等除去後TB)), 0, SUM(内部取引等除去後TB)) AS 内部取引等除去後TB集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税支出以外)), 0, SUM(課税支出以外)) AS 課税支出以外集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(A課税収入にのみ要する支出)), 0, SUM(A課税収入にのみ要する支出)) AS A課税収入にのみ要する支出集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(B非課税収入にのみ要する支出)), 0, SUM(B非課税収入にのみ要する支出)) AS B非課税収入にのみ要する支出集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(Cいずれにも区分できない共通支出)), 0, SUM(Cいずれにも区分できない共通支出)) AS Cいずれにも区分できない共通支出集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税支出合計)), 0, SUM(課税支出合計)) AS 課税支出合計集計,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税売上に係る課税仕入_51_8)), 0, SUM(課税売上に係る課税仕入_51_8)) AS A課税売上に係る課税仕入_51_8,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税売上に係る課税仕入_51_10)), 0, SUM(課税売上に係る課税仕入_51_10)) AS A課税売上に係る課税仕入_51_10,")
                    sql.AppendLine("  IIF(ISNULL(SUM(課税売上に係る課税仕入_51_K8)), 0, SUM(課税売上に係る課税仕入_51_K8)) AS A課税売上に係る課税仕入_51_K8,")
                    sql.AppendLine("  IIF(ISNULL(SUM(非課税売上に係る課税仕入_61_8)), 0, SUM(非課税売上に係る課税仕入_61_8)) AS B非課税売上に係る課税仕入_61_8,")
                    sql.AppendLine("  IIF(ISNULL(SUM(非課税売上に係る課税仕入_61_10)), 0, SUM(非課税売上に係る課税仕入_61_10)) AS B非課税売上に係る課税仕入_61_10,")
                    sql.AppendLine("  IIF(ISNULL(SUM(非課税売上に係る課税仕入_61_K8)), 0, SUM(非課税売上に係る課税仕入_61_K8)) AS B非課税売上に係る課税仕入_61_K8,")
                    sql.AppendLine("  IIF(ISNULL(SUM(共通課税仕入_71_8)), 0, SUM(共通課税仕入_71_8)) AS C共通課税仕入_71_8,")
                    sql.AppendLine("  IIF(ISNULL(SUM(共通課税仕入_71_10)), 0, SUM(共通課税仕入_71_10)) AS C共通課税仕入_71_10,")
                    sql.AppendLine("  IIF(ISNULL(SUM(共通課税仕入_71_K8)), 0, SUM(共通課税仕入_71_K8)) AS C共通課税仕入_71_K8")
                    sql.AppendLine("FROM")
                    sql.AppendLine("  M_支出分類表")
                    sql.AppendLine("WHERE")
                    sql.AppendLine("  (Year=" & year.ToString & " AND Month=" & month.ToString & ")")
                    sql.AppendLine("  AND (")

                    For i As Integer = 0 To UBound(KeiriInfo(1).SisetuKeiri, 1)
                        ' Unlike the income method, an entry is skipped entirely unless both its
                        ' SisetuCode and its keiriCode are positive, so every clause starts with a
                        ' real facility and division.
                        If KeiriInfo(1).SisetuKeiri(i).SisetuCode > 0 And KeiriInfo(1).SisetuKeiri(i).keiriCode > 0 Then

                            ' A facility change closes the pending clause with ")))" OR, writes it
                            ' out and opens a new one. The clause text and its parentheses are
                            ' balanced exactly as traced for the income query.
                            If sisetuCode <> KeiriInfo(1).SisetuKeiri(i).SisetuCode Then
                                If group1 <> "" Then
                                    group1 += ")))" & " OR"
                                End If
                                If group1 <> "" Then
                                    sql.AppendLine(group1)
                                End If
                                group1 = ""
                                sisetuCode = KeiriInfo(1).SisetuKeiri(i).SisetuCode
                                group1 = "(施設Code=" & KeiriInfo(1).SisetuKeiri(i).SisetuCode & " AND ("
                                keiriCode = 0
                            End If

                            If keiriCode > 0 Then
                                group1 += ", " & KeiriInfo(1).SisetuKeiri(i).keiriCode
                            Else
                                group1 += "事業区分 IN (" & KeiriInfo(1).SisetuKeiri(i).keiriCode
                            End If

                            keiriCode += 1

                        End If
                    Next

                    ' The last clause takes the extra closing parenthesis for the "AND (" after
                    ' the year/month condition. The fallback keeps the statement valid when no
                    ' entry qualified.
                    If group1 <> "" Then
                        sql.AppendLine(group1 & "))))")
                    Else
                        sql.AppendLine("(施設Code=0  AND (事業区分=0)))")
                    End If

                    Dim rsData As Recordset
                    rsData = New ADODB.Recordset
                    rsData.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
                    Try
                        If rsData.EOF = False Then
                            ' Unlike the income method, these names are not trimmed or converted
                            ' with ToString, and DBNull becomes an empty string.
                            Shisyutu.GroupName1 = If(IsDBNull(rs.Fields("グループ名").Value), "", rs.Fields("グループ名").Value)
                            Shisyutu.GroupName2 = If(IsDBNull(rs.Fields("グループ名_2").Value), "", rs.Fields("グループ名_2").Value)

                            Shisyutu.Tb = rsData.Fields("TB集計").Value
                            Shisyutu.Naibu = rsData.Fields("内部取引等除去集計").Value
                            Shisyutu.TbTotal = rsData.Fields("内部取引等除去後TB集計").Value

                            ' The total of 課税支出以外 is stored in the Kazei field; the A, B and C
                            ' fields hold the expenditure split by purpose.
                            Shisyutu.Kazei = rsData.Fields("課税支出以外集計").Value
                            Shisyutu.KazeiA = rsData.Fields("A課税収入にのみ要する支出集計").Value
                            Shisyutu.KazeiB = rsData.Fields("B非課税収入にのみ要する支出集計").Value
                            Shisyutu.KazeiC = rsData.Fields("Cいずれにも区分できない共通支出集計").Value
                            Shisyutu.KazeiTotal = rsData.Fields("課税支出合計集計").Value

                            Shisyutu.KazeiA_8 = rsData.Fields("A課税売上に係る課税仕入_51_8").Value
                            Shisyutu.KazeiA_10 = rsData.Fields("A課税売上に係る課税仕入_51_10").Value
                            Shisyutu.KazeiA_K8 = rsData.Fields("A課税売上に係る課税仕入_51_K8").Value

                            Shisyutu.KazeiB_8 = rsData.Fields("B非課税売上に係る課税仕入_61_8").Value
                            Shisyutu.KazeiB_10 = rsData.Fields("B非課税売上に係る課税仕入_61_10").Value
                            Shisyutu.KazeiB_K8 = rsData.Fields("B非課税売上に係る課税仕入_61_K8").Value

                            Shisyutu.KazeiC_8 = rsData.Fields("C共通課税仕入_71_8").Value
                            Shisyutu.KazeiC_10 = rsData.Fields("C共通課税仕入_71_10").Value
                            Shisyutu.KazeiC_K8 = rsData.Fields("C共通課税仕入_71_K8").Value

                            ' KazeiTotal is not replaced: the nine rate-split amounts are added on
                            ' top of the summed 課税支出合計. For example, a summed total of 100 and
                            ' breakdowns of 20+10+5+5+5+0+3+2+0 give 150.
                            Shisyutu.KazeiTotal += Shisyutu.KazeiA_8 + Shisyutu.KazeiA_10 + Shisyutu.KazeiA_K8 + Shisyutu.KazeiB_8 + Shisyutu.KazeiB_10 + Shisyutu.KazeiB_K8 + Shisyutu.KazeiC_8 + Shisyutu.KazeiC_10 + Shisyutu.KazeiC_K8

                            ' The module-level Shisyutu is added once per group after all of its
                            ' fields have been filled from the current rows.
                            ShisyutuArray.Add(Shisyutu)

                        End If

                    Finally
                        rsData.Close()
                    End Try
                    ' The group cursor advances only after the sum recordset has been closed, and
                    ' the outer Finally closes it when the loop ends or an exception leaves it.
                    rs.MoveNext()
                Loop
            End If
        Finally
            rs.Close()
        End Try
    End Sub
End Module
