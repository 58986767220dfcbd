' Builds the ADODB commands that read M_科目 and M_科目金額 rows and write amounts back to M_科目金額, all
' on the module's DB connection, so DB must be open before any builder runs. The four Create* subs
' store reusable SELECT commands in module fields, each with an integer @事業区分 parameter the caller
' fills before Execute. The functions instead return a fresh command with KeiriKubun.Code written
' into the SQL as literal text, leaving only a code value as a parameter. KamokuType picks which
' aggregate-code column the functions use. CheckSagakuCode turns a total code into the 収入/支出 code
' pair that the @収入コード and @支出コード parameters of cmd_select_sagaku take.
Imports ADODB
Imports System.Text

Partial Module ModuleZandaka

    ''' <summary>
    ''' Each field stays Nothing until its Create* sub runs, and each later call replaces the old
    ''' command object with a new one.
    ''' </summary>
    Public cmd_select_bs As Command
    Public cmd_select_cs As Command
    Public cmd_select_pl As Command
    Public cmd_select_sagaku As Command

    ''' <summary>
    ''' Selects rows that are in use and top-level (親レコード = 0) and have a positive 集計先コード, for one
    ''' 事業区分. Ordering by 集計先コード and then 固定コード puts rows that share a target next to each other.
    ''' </summary>
    Public Sub CreateZandakaBS()
        Dim stbSQL As New StringBuilder
        Dim prmKeiriKubunCode As Parameter

        With stbSQL
            .AppendLine("SELECT")
            .AppendLine("  固定コード,")
            .AppendLine("  科目名,")
            .AppendLine("  集計先コード")
            .AppendLine("FROM")
            .AppendLine("  M_科目")
            .AppendLine("WHERE")
            .AppendLine("  事業区分 = @事業区分")
            .AppendLine("  AND 使用 = True")
            ' The OR alternatives must stay inside these parentheses. AND binds tighter than OR,
            ' so without them a row such as 固定コード = 990100 would match without the 事業区分 and 使用
            ' filters.
            .AppendLine("  AND (")
            ' The numbers are joined into the SQL as text, so this line becomes "固定コード < 300000"
            ' and the following lines become equality tests.
            .AppendLine("  固定コード < " & 300000)
            .AppendLine("  OR 固定コード = " & 990100)
            .AppendLine("  OR 固定コード = " & 990000)
            .AppendLine("  OR 固定コード = " & 990002)
            .AppendLine("  OR 固定コード = " & 990200)
            .AppendLine("  OR 集計先コード = " & 990200)
            .AppendLine("  )")
            ' Rows whose 集計先コード is 0 are left out, and so are rows where it is NULL, because a
            ' comparison with NULL is never true.
            .AppendLine("  AND 集計先コード > 0")
            .AppendLine("  AND 親レコード = 0")
            .AppendLine("ORDER BY")
            .AppendLine("  集計先コード,")
            .AppendLine("  固定コード")
        End With

        cmd_select_bs = New Command
        cmd_select_bs.ActiveConnection = DB
        cmd_select_bs.CommandText = stbSQL.ToString
        ' Only the parameter object is created here. Its value has to be set on
        ' cmd_select_bs.Parameters before each Execute.
        prmKeiriKubunCode = cmd_select_bs.CreateParameter("@事業区分", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput)
        cmd_select_bs.Parameters.Append(prmKeiriKubunCode)
    End Sub

    ''' <summary>
    ''' Same shape as CreateZandakaBS, but keyed and ordered on 収支集計先コード, and with no 固定コード range
    ''' filter.
    ''' </summary>
    Public Sub CreateZandakaCS()
        Dim stbSQL As New StringBuilder
        Dim prmKeiriKubunCode As Parameter

        With stbSQL
            .AppendLine("SELECT")
            .AppendLine("  固定コード,")
            .AppendLine("  科目名,")
            .AppendLine("  収支集計先コード")
            .AppendLine("FROM")
            .AppendLine("  M_科目")
            .AppendLine("WHERE")
            .AppendLine("  事業区分 = @事業区分")
            .AppendLine("  AND 使用 = True")
            .AppendLine("  AND 収支集計先コード > 0")
            .AppendLine("  AND 親レコード = 0")
            .AppendLine("ORDER BY")
            .AppendLine("  収支集計先コード,")
            .AppendLine("  固定コード")
        End With

        cmd_select_cs = New Command
        cmd_select_cs.ActiveConnection = DB
        cmd_select_cs.CommandText = stbSQL.ToString
        prmKeiriKubunCode = cmd_select_cs.CreateParameter("@事業区分", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput)
        cmd_select_cs.Parameters.Append(prmKeiriKubunCode)
    End Sub

    ''' <summary>
    ''' Same shape as CreateZandakaCS, but keyed and ordered on 事業集計先コード.
    ''' </summary>
    Public Sub CreateZandakaPL()
        Dim stbSQL As New StringBuilder
        Dim prmKeiriKubunCode As Parameter

        With stbSQL
            .AppendLine("SELECT")
            .AppendLine("  固定コード,")
            .AppendLine("  科目名,")
            .AppendLine("  事業集計先コード")
            .AppendLine("FROM")
            .AppendLine("  M_科目")
            .AppendLine("WHERE")
            .AppendLine("  事業区分 = @事業区分")
            .AppendLine("  AND 使用 = True")
            .AppendLine("  AND 事業集計先コード > 0")
            .AppendLine("  AND 親レコード = 0")
            .AppendLine("ORDER BY")
            .AppendLine("  事業集計先コード,")
            .AppendLine("  固定コード")
        End With

        cmd_select_pl = New Command
        cmd_select_pl.ActiveConnection = DB
        cmd_select_pl.CommandText = stbSQL.ToString
        prmKeiriKubunCode = cmd_select_pl.CreateParameter("@事業区分", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput)
        cmd_select_pl.Parameters.Append(prmKeiriKubunCode)
    End Sub

    ''' <summary>
    ''' Reads two M_科目金額 rows of one 事業区分 side by side. The comma between the two derived tables
    ''' gives a cross product. If each code matches one row, the result is one row. If either code
    ''' matches nothing, the result is empty.
    ''' </summary>
    Public Sub CreateZandakaSagaku()
        Dim stbSQL As New StringBuilder
        Dim prmKeiriKubunCode As Parameter
        Dim prmInCode As Parameter
        Dim prmOutCode As Parameter

        With stbSQL
            .AppendLine("SELECT")
            ' The columns have no aliases and the same names appear on both sides. Positions 0–5
            ' hold the 収入 values and positions 6–11 the 支出 values, in the order listed.
            .AppendLine("  収入.期首残高,")
            .AppendLine("  収入.前年度残高,")
            .AppendLine("  収入.前年度内部取引_99,")
            .AppendLine("  収入.前年度内部取引_98,")
            .AppendLine("  収入.前年度内部取引_97,")
            .AppendLine("  収入.前年度内部取引_91,")
            .AppendLine("  支出.期首残高,")
            .AppendLine("  支出.前年度残高,")
            .AppendLine("  支出.前年度内部取引_99,")
            .AppendLine("  支出.前年度内部取引_98,")
            .AppendLine("  支出.前年度内部取引_97,")
            .AppendLine("   支出.前年度内部取引_91")
            .AppendLine("FROM")
            .AppendLine("  (SELECT")
            .AppendLine("    *")
            .AppendLine("  FROM")
            .AppendLine("    M_科目金額")
            .AppendLine("  WHERE")
            .AppendLine("    事業区分 = @事業区分")
            .AppendLine("    AND 固定コード = @収入コード")
            .AppendLine("  ) AS 収入,")
            .AppendLine("  (SELECT")
            .AppendLine("    *")
            .AppendLine("  FROM")
            .AppendLine("    M_科目金額")
            .AppendLine("  WHERE")
            .AppendLine("    事業区分 = @事業区分")
            .AppendLine("    AND 固定コード = @支出コード")
            .AppendLine("  ) AS 支出")
        End With
        cmd_select_sagaku = New Command
        cmd_select_sagaku.ActiveConnection = DB
        cmd_select_sagaku.CommandText = stbSQL.ToString
        ' Parameters are appended in the order 事業区分, 収入コード, 支出コード. Callers that set them by index
        ' depend on this order.
        prmKeiriKubunCode = cmd_select_sagaku.CreateParameter("@事業区分", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput)
        cmd_select_sagaku.Parameters.Append(prmKeiriKubunCode)
        ' The two code parameters take the InCode and OutCode pair that CheckSagakuCode yields,
        ' for example 980001 and 980002 for 980000.
        prmInCode = cmd_select_sagaku.CreateParameter("@収入コード", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput)
        cmd_select_sagaku.Parameters.Append(prmInCode)
        prmOutCode = cmd_select_sagaku.CreateParameter("@支出コード", DataTypeEnum.adInteger, ParameterDirectionEnum.adParamInput)
        cmd_select_sagaku.Parameters.Append(prmOutCode)
    End Sub

    ''' <summary>
    ''' Sums the amount columns over all M_科目 rows in one 事業区分 that share an aggregate code. The
    ''' code column is 集計先コード for BS, 収支集計先コード for CS, and 事業集計先コード for any other type. The same
    ''' column must be chosen in SELECT, WHERE and GROUP BY, or the grouped query is invalid.
    ''' Because the group key is fixed by the filter, the query returns at most one row, and no row
    ''' when nothing matches.
    ''' </summary>
    Public Function CreateZandakaChildSum(ByVal KeiriKubun As stKeiriKubun, ByVal KamokuType As enumKamokuType) As ADODB.Command
        Dim stbSQL As New StringBuilder
        Dim cmdRecord As ADODB.Command
        Dim prmKeiriKubunCode As Parameter

        With stbSQL
            .AppendLine("SELECT")
            .AppendLine("  SUM(M_科目金額.期首残高) AS 期首残高の合計,")
            .AppendLine("  SUM(M_科目金額.前年度残高) AS 前年度残高の合計,")
            .AppendLine("  SUM(M_科目金額.借方累計) AS 借方累計の合計,")
            .AppendLine("  SUM(M_科目金額.貸方累計) AS 貸方累計の合計,")
            .AppendLine("  SUM(M_科目金額.前年度内部取引_99) AS 前年度内部取引_99の合計,")
            .AppendLine("  SUM(M_科目金額.前年度内部取引_98) AS 前年度内部取引_98の合計,")
            .AppendLine("  SUM(M_科目金額.前年度内部取引_97) AS 前年度内部取引_97の合計,")
            .AppendLine("  SUM(M_科目金額.前年度内部取引_91) AS 前年度内部取引_91の合計,")
            ' This line ends with a comma, and the code column chosen below has none, which closes
            ' the select list.
            .AppendLine("  M_科目.事業区分,")

            If KamokuType = enumKamokuType.BS Then
                .AppendLine("M_科目.集計先コード")
            ElseIf KamokuType = enumKamokuType.CS Then
                .AppendLine("M_科目.収支集計先コード")
            Else
                .AppendLine("M_科目.事業集計先コード")
            End If

            .AppendLine("FROM")
            .AppendLine("  M_科目 INNER JOIN M_科目金額 ON (M_科目.事業区分 = M_科目金額.事業区分) AND (M_科目.固定コード = M_科目金額.固定コード)")
            .AppendLine("WHERE")
            ' The 事業区分 is fixed into the SQL text, so another 事業区分 needs a new command.
            .AppendLine("  M_科目.事業区分 = " & KeiriKubun.Code.ToString)

            If KamokuType = enumKamokuType.BS Then
                .AppendLine("  AND M_科目.集計先コード = @集計先コード")
            ElseIf KamokuType = enumKamokuType.CS Then
                .AppendLine("  AND M_科目.収支集計先コード = @集計先コード")
            Else
                .AppendLine("  AND M_科目.事業集計先コード = @集計先コード")
            End If

            .AppendLine("GROUP BY")
            .AppendLine("  M_科目.事業区分,")

            If KamokuType = enumKamokuType.BS Then
                .AppendLine("  M_科目.集計先コード")
            ElseIf KamokuType = enumKamokuType.CS Then
                .AppendLine("  M_科目.収支集計先コード")
            Else
                .AppendLine("  M_科目.事業集計先コード")
            End If
        End With

        cmdRecord = New ADODB.Command
        cmdRecord.ActiveConnection = DB
        cmdRecord.CommandText = stbSQL.ToString
        ' Despite the variable name, this is the @集計先コード parameter, the only one this command has.
        ' The caller sets it to the aggregate code to sum.
        prmKeiriKubunCode = cmdRecord.CreateParameter("@集計先コード", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput)
        cmdRecord.Parameters.Append(prmKeiriKubunCode)

        Return cmdRecord
    End Function

    ''' <summary>
    ''' Reads one M_科目 row by 固定コード and returns the type-specific aggregate code under the shared
    ''' alias 集計先コード. Callers therefore read the same field name whatever KamokuType is.
    ''' </summary>
    Private Function CreateKamokuOwnerCode(ByVal KeiriKubun As stKeiriKubun, ByVal KamokuType As enumKamokuType) As ADODB.Command
        Dim stbSQL As New StringBuilder
        Dim cmdRecord As ADODB.Command
        Dim prmKamokuCode As Parameter

        With stbSQL
            .AppendLine("SELECT")
            .AppendLine("  固定コード,")

            If KamokuType = enumKamokuType.BS Then
                .AppendLine("  集計先コード AS 集計先コード,")
            ElseIf KamokuType = enumKamokuType.CS Then
                .AppendLine("  収支集計先コード AS 集計先コード,")
            Else
                .AppendLine("  事業集計先コード AS 集計先コード,")
            End If

            .AppendLine("  事業区分,")
            .AppendLine("  分類コード")
            .AppendLine("FROM")
            .AppendLine("  M_科目")
            .AppendLine("WHERE")
            .AppendLine("  事業区分 = " & KeiriKubun.Code.ToString)
            .AppendLine("  AND 固定コード = @固定コード")
        End With

        cmdRecord = New ADODB.Command
        cmdRecord.ActiveConnection = DB
        cmdRecord.CommandText = stbSQL.ToString
        prmKamokuCode = cmdRecord.CreateParameter("@固定コード", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput)
        cmdRecord.Parameters.Append(prmKamokuCode)

        Return cmdRecord
    End Function

    ''' <summary>
    ''' Writes carried amounts to one M_科目金額 row. BS targets 期首残高, and every other type targets
    ''' 前年度残高. The four 前年度内部取引 columns are written in both cases.
    ''' </summary>
    Private Function CreateUpdateZandaka(ByVal KeiriKubun As stKeiriKubun, ByVal KamokuType As enumKamokuType) As ADODB.Command
        Dim stbSQL As New StringBuilder
        Dim cmdRecord As ADODB.Command
        Dim prmZandaka As Parameter

        With stbSQL
            .AppendLine("UPDATE M_科目金額 SET")

            If KamokuType = enumKamokuType.BS Then
                .AppendLine("  期首残高 = @残高,")
            Else
                .AppendLine("  前年度残高 = @残高,")
            End If

            .AppendLine("  前年度内部取引_99 = @前年度内部取引_99,")
            .AppendLine("  前年度内部取引_98 = @前年度内部取引_98,")
            .AppendLine("  前年度内部取引_97 = @前年度内部取引_97,")
            .AppendLine("  前年度内部取引_91 = @前年度内部取引_91")
            .AppendLine("WHERE")
            ' Only the row with this 事業区分 and the given 固定コード is updated. If no row matches,
            ' nothing changes.
            .AppendLine("  事業区分 = " & KeiriKubun.Code.ToString)
            .AppendLine("  AND 固定コード = @固定コード")
        End With

        cmdRecord = New ADODB.Command
        cmdRecord.ActiveConnection = DB
        cmdRecord.CommandText = stbSQL.ToString
        ' Parameters are appended in the order their placeholders appear in the SQL: 残高, the four
        ' 内部取引 values, then 固定コード. Keep this order in step with the SQL when editing. Amounts are
        ' 64-bit and the code is 32-bit.
        prmZandaka = cmdRecord.CreateParameter("@残高", ADODB.DataTypeEnum.adBigInt, ADODB.ParameterDirectionEnum.adParamInput)
        cmdRecord.Parameters.Append(prmZandaka)

        prmZandaka = cmdRecord.CreateParameter("@前年度内部取引_99", ADODB.DataTypeEnum.adBigInt, ADODB.ParameterDirectionEnum.adParamInput)
        cmdRecord.Parameters.Append(prmZandaka)

        prmZandaka = cmdRecord.CreateParameter("@前年度内部取引_98", ADODB.DataTypeEnum.adBigInt, ADODB.ParameterDirectionEnum.adParamInput)
        cmdRecord.Parameters.Append(prmZandaka)

        prmZandaka = cmdRecord.CreateParameter("@前年度内部取引_97", ADODB.DataTypeEnum.adBigInt, ADODB.ParameterDirectionEnum.adParamInput)
        cmdRecord.Parameters.Append(prmZandaka)

        prmZandaka = cmdRecord.CreateParameter("@前年度内部取引_91", ADODB.DataTypeEnum.adBigInt, ADODB.ParameterDirectionEnum.adParamInput)
        cmdRecord.Parameters.Append(prmZandaka)

        prmZandaka = cmdRecord.CreateParameter("@固定コード", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput)
        cmdRecord.Parameters.Append(prmZandaka)

        Return cmdRecord
    End Function

    ''' <summary>
    ''' Recognises six total codes. For each, InCode is the total plus 1 and OutCode is the total
    ''' plus 2, so 980200 gives 980201 and 980202. Any other code returns False and leaves InCode
    ''' and OutCode unchanged.
    ''' </summary>
    Private Function CheckSagakuCode(ByVal TotalCode As Integer, ByRef InCode As Integer, ByRef OutCode As Integer) As Boolean
        Dim bResult As Boolean

        If TotalCode = 980000 Then
            InCode = 980001
            OutCode = 980002
            bResult = True
        ElseIf TotalCode = 980100 Then
            InCode = 980101
            OutCode = 980102
            bResult = True
        ElseIf TotalCode = 980200 Then
            InCode = 980201
            OutCode = 980202
            bResult = True
        ElseIf TotalCode = 980500 Then
            InCode = 980501
            OutCode = 980502
            bResult = True
        ElseIf TotalCode = 980600 Then
            InCode = 980601
            OutCode = 980602
            bResult = True
        ElseIf TotalCode = 980800 Then
            InCode = 980801
            OutCode = 980802
            bResult = True
        Else
            bResult = False
        End If

        Return bResult
    End Function

End Module
