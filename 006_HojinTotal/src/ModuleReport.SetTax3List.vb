' Builds report data from the database through ADO recordsets. SetTax3List fills KazeiMeisaiList
' with simplified-tax income rows for each report group. TotalKingaku opens the shared TRS
' recordsets with balance, subject and budget or prior-year totals for the current PrintType. Both
' turn the facility and division list from getSisetuInformation into a nested OR/IN WHERE clause,
' with one bracketed fragment per run of equal facility codes. Smaller helpers read tax settings
' from M_基本情報, indent subject names by level, format era dates and build a number format string.
' The code relies on the module state DB, BaseInfo, PrintType, KeiriInfo, TRS and KazeiMeisaiList
' being set up before these calls.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.Text
Imports HojinTotal.ModuleApplication

Partial Module ModuleReport

#Region "列挙体"
    ''' <summary>
    ''' 印刷科目列挙体
    ''' </summary>
    Public Enum PrintKamoku As Integer
        ''' <summary>
        ''' Numbering starts at 1 with no zero member, so a default-initialised PrintKamoku variable
        ''' holds 0, which matches no named value.
        ''' </summary>
        TAISYAKU_KAMOKU = 1
        SYUUSI_KAMOKU = 2
        YOSAN_KAMOKU = 3
        JIGYOU_KAMOKU = 4
        SYUROU_JIGYOU = 5
        SYUROU_GENKA = 6
        SYUROU_HANBAI = 7
        SYUROU_YOSAN = 8
    End Enum

    ''' <summary>
    ''' 内部取引列挙体
    ''' </summary>
    Public Enum NaibuTorihiki As Integer
        ''' <summary>
        ''' The numbers match the suffixes of the 内部取引_97/98/99 columns that TotalKingaku sums;
        ''' there the 97 case adds all three internal columns, 98 adds 99 and 98, and 99 adds only
        ''' 99.
        ''' </summary>
        JIGYOU_DIVISION = 97
        KYOTEN_DIVISION = 98
        SERVICE_DIVISION = 99
    End Enum
#End Region

#Region "施設簡易課税"
    ''' <summary>
    '''  施設簡易課税
    ''' </summary>
    ''' <param name="year">対象年</param>
    ''' <param name="month">対象月</param>
    Public Sub SetTax3List(ByVal year As Integer, ByRef month As Integer)
        Dim retKingaku As Boolean
        Dim SisetuCode As Integer
        Dim msgStr As String
        Dim SQLwk As String
        Dim KamokuName As String
        Dim i, j As Integer
        Dim RS2 As Recordset
        Dim StrSQL As StringBuilder
        Dim WhereWork As String = ""
        Dim OrderWork As String = ""
        Dim KeiriKubunName As String = ""

        ' The list is replaced on every call, so it holds only rows from this run, appended group
        ' by group in display order.
        KazeiMeisaiList = New ArrayList

        'M_グループの取得
        StrSQL = New StringBuilder
        StrSQL.AppendLine("SELECT")
        StrSQL.AppendLine(" *")
        StrSQL.AppendLine("FROM")
        StrSQL.AppendLine("  M_グループ")
        StrSQL.AppendLine("WHERE")
        StrSQL.AppendLine("  Code >= 0")
        ' Only groups of the report's group kind are read; Code >= 0 leaves out rows with negative
        ' codes, and ordering by 表示順番 fixes the order in which each group's rows reach the list.
        StrSQL.AppendLine("  AND 種別 = " & BaseInfo.repGroupNO.ToString)
        StrSQL.AppendLine("ORDER BY")
        StrSQL.AppendLine("  表示順番")
        Dim RS As New Recordset
        RS.Open(StrSQL.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
        With RS
            Try
                If .EOF = False Then
                    Do Until .EOF
                        Dim WorkBuf As String
                        Dim workidx As Integer
                        Dim KazeiData As ClassXlsKazeiMeisai.stKaniKazeiIN
                        Dim keiriWork As String
                        ' A group data value of "000000" takes the other branch, where the
                        ' combined data for the row's 種別 is fetched and getSisetuInformation is
                        ' called with True as its third argument.
                        If .Fields("グループデータ").Value.ToString() <> "000000" Then
                            keiriWork = .Fields("グループデータ").Value.ToString()
                            Call getSisetuInformation(keiriWork, KeiriInfo(1).SisetuKeiri)
                        Else
                            workidx = CInt(.Fields("種別").Value)
                            keiriWork = GetAllGroupData(workidx)
                            Call getSisetuInformation(keiriWork, KeiriInfo(1).SisetuKeiri, True)
                        End If
                        ' i holds the facility code of the fragment being built and j the
                        ' division's position within it; WorkBuf and WhereWork are cleared too, so
                        ' nothing from the previous group's query leaks into this one.
                        i = 0
                        j = 0
                        WorkBuf = ""
                        WhereWork = ""
                        '簡易課税の表示科目は、M_簡易課税収入のレコードから作成する
                        '従って、簡易課税収入にてレコードがある時に始めて帳票を印刷可とする
                        StrSQL = New StringBuilder
                        StrSQL.AppendLine("SELECT")
                        StrSQL.AppendLine("  M_簡易課税収入.施設Code,")
                        StrSQL.AppendLine("  M_施設情報.施設名,")
                        StrSQL.AppendLine("  M_簡易課税収入.事業区分,")
                        StrSQL.AppendLine("  M_施設情報.経理区分名 AS 事業区分名,")
                        StrSQL.AppendLine("  M_簡易課税収入.処理年,")
                        StrSQL.AppendLine("  M_簡易課税収入.処理月,")
                        StrSQL.AppendLine("  M_簡易課税収入.固定コード,")
                        StrSQL.AppendLine("  M_科目.印刷科目名,")
                        ' Each NULL amount becomes 0 in SQL, so the CLng conversions below never
                        ' receive DBNull.
                        StrSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1111) = TRUE, 0, M_簡易課税収入.課税1111) AS 課税1111,")
                        StrSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1112) = TRUE, 0, M_簡易課税収入.課税1112) AS 課税1112,")
                        StrSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1113) = TRUE, 0, M_簡易課税収入.課税1113) AS 課税1113,")
                        StrSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1121) = TRUE, 0, M_簡易課税収入.課税1121) AS 課税1121,")
                        StrSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1122) = TRUE, 0, M_簡易課税収入.課税1122) AS 課税1122,")
                        StrSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1123) = TRUE, 0, M_簡易課税収入.課税1123) AS 課税1123,")
                        StrSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1131) = TRUE, 0, M_簡易課税収入.課税1131) AS 課税1131,")
                        StrSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1132) = TRUE, 0, M_簡易課税収入.課税1132) AS 課税1132,")
                        StrSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1133) = TRUE, 0, M_簡易課税収入.課税1133) AS 課税1133,")
                        StrSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1141) = TRUE, 0, M_簡易課税収入.課税1141) AS 課税1141,")
                        StrSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1142) = TRUE, 0, M_簡易課税収入.課税1142) AS 課税1142,")
                        StrSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1143) = TRUE, 0, M_簡易課税収入.課税1143) AS 課税1143,")
                        StrSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1151) = TRUE, 0, M_簡易課税収入.課税1151) AS 課税1151,")
                        StrSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1152) = TRUE, 0, M_簡易課税収入.課税1152) AS 課税1152,")
                        StrSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1153) = TRUE, 0, M_簡易課税収入.課税1153) AS 課税1153,")
                        StrSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1161) = TRUE, 0, M_簡易課税収入.課税1161) AS 課税1161,")
                        StrSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1162) = TRUE, 0, M_簡易課税収入.課税1162) AS 課税1162,")
                        StrSQL.AppendLine("  IIF(ISNULL(M_簡易課税収入.課税1163) = TRUE, 0, M_簡易課税収入.課税1163) AS 課税1163")
                        StrSQL.AppendLine("FROM")
                        StrSQL.AppendLine("  (M_簡易課税収入")
                        ' The LEFT JOINs keep income rows that have no matching subject or
                        ' facility record; their text columns then come back NULL, and ToString on
                        ' DBNull gives an empty string.
                        StrSQL.AppendLine("    LEFT JOIN M_科目 ON (M_簡易課税収入.固定コード = M_科目.固定コード))")
                        StrSQL.AppendLine("    LEFT JOIN M_施設情報 ON (M_簡易課税収入.施設Code = M_施設情報.Code) AND (M_簡易課税収入.事業区分 = M_施設情報.経理区分Code)")
                        StrSQL.AppendLine("WHERE")
                        ' year and month are integers concatenated straight into the SQL text.
                        StrSQL.AppendLine("  (処理年=" & year.ToString & " AND 処理月=" & month.ToString & ")")
                        StrSQL.AppendLine("  AND (")

                        ' One fragment is built per run of equal facility codes. A change of code
                        ' with a positive division closes the previous fragment with ")))" plus OR
                        ' and opens a new one. Example: entries (10,1),(10,2),(20,1) give
                        ' "(…施設Code=10 AND (…事業区分 IN (1, 2))) OR", then "(…施設Code=20 AND (…事業区分 IN
                        ' (1", which the line after the loop closes.
                        For SisetuCode = 0 To UBound(KeiriInfo(1).SisetuKeiri)
                            ' Entries with a facility code of 0 or less are skipped, so unfilled
                            ' array slots add nothing to the query.
                            If KeiriInfo(1).SisetuKeiri(SisetuCode).SisetuCode > 0 Then
                                If i <> KeiriInfo(1).SisetuKeiri(SisetuCode).SisetuCode And KeiriInfo(1).SisetuKeiri(SisetuCode).keiriCode > 0 Then
                                    If WorkBuf <> "" Then
                                        WorkBuf = WorkBuf & ")))" & " OR"
                                    End If
                                    If WorkBuf <> "" Then
                                        StrSQL.AppendLine(WorkBuf)
                                    End If
                                    WorkBuf = ""
                                    i = KeiriInfo(1).SisetuKeiri(SisetuCode).SisetuCode
                                    WorkBuf = "(M_簡易課税収入.施設Code=" & KeiriInfo(1).SisetuKeiri(SisetuCode).SisetuCode & " AND ("
                                    j = 0
                                End If
                                If j > 0 Then
                                    WorkBuf = WorkBuf & ", " & KeiriInfo(1).SisetuKeiri(SisetuCode).keiriCode
                                    ' WhereWork collects SWITCH argument pairs of the form
                                    ' "condition, position", and the division's position j inside
                                    ' its facility becomes the sort key.
                                    WhereWork = WhereWork & ", M_簡易課税収入.事業区分 = " & KeiriInfo(1).SisetuKeiri(SisetuCode).keiriCode.ToString & ", " & j.ToString
                                Else
                                    WorkBuf = WorkBuf & "M_簡易課税収入.事業区分 IN (" & KeiriInfo(1).SisetuKeiri(SisetuCode).keiriCode
                                    ' A leading comma is added only when earlier pairs exist, so
                                    ' the SWITCH argument list never starts with a comma.
                                    WhereWork = WhereWork & If(WhereWork <> "", ", ", "") & "M_簡易課税収入.事業区分 = " & KeiriInfo(1).SisetuKeiri(SisetuCode).keiriCode.ToString & ", " & j.ToString
                                End If
                                j = j + 1
                            End If
                        Next SisetuCode
                        If WorkBuf <> "" Then
                            ' Four closers are appended: three for the IN list, the AND group and
                            ' the facility group, and one for the "AND (" opened before the loop.
                            StrSQL.AppendLine(WorkBuf & "))))")
                        Else
                            ' With no usable facility the query stays well formed by filtering on
                            ' facility 0 and division 0; the third bracket closes the "AND ("
                            ' opened before the loop.
                            StrSQL.AppendLine("(施設Code=0 AND (事業区分=0)))")
                        End If
                        If WhereWork <> "" Then
                            StrSQL.AppendLine("ORDER BY")
                            ' SWITCH returns the position of the first pair whose division matches
                            ' the row, so divisions appear in the order they were listed. Example:
                            ' a facility listing division 3 and then 1 gives SWITCH(…=3, 0, …=1,
                            ' 1), so division 3 rows sort first, each then ordered by 固定コード.
                            StrSQL.AppendLine("  SWITCH(" & WhereWork & ")")
                            StrSQL.AppendLine("  , M_簡易課税収入.固定コード")
                        End If
                        RS2 = New Recordset
                        With RS2
                            .Open(StrSQL.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                            Try
                                While (Not .EOF())
                                    KazeiData = New ClassXlsKazeiMeisai.stKaniKazeiIN()

                                    KazeiData.SisetuCode = CInt(.Fields("施設Code").Value)
                                    KazeiData.SisetuName = .Fields("施設名").Value.ToString()
                                    KazeiData.JigyoKubunID = CInt(.Fields("事業区分").Value)
                                    KazeiData.JigyoKubunName = .Fields("事業区分名").Value.ToString()
                                    KazeiData.KamokuName = .Fields("印刷科目名").Value.ToString()
                                    ' The amount columns map by their digits: the first three (111
                                    ' to 116) pick kazei111_10 to kazei116_10, and the last digit
                                    ' picks Zei_8 for 1, Zei_10 for 2 and Zei_K8 for 3.
                                    KazeiData.kazei111_10.Zei_8 = CLng(.Fields("課税1111").Value)
                                    KazeiData.kazei111_10.Zei_10 = CLng(.Fields("課税1112").Value)
                                    KazeiData.kazei111_10.Zei_K8 = CLng(.Fields("課税1113").Value)
                                    KazeiData.kazei112_10.Zei_8 = CLng(.Fields("課税1121").Value)
                                    KazeiData.kazei112_10.Zei_10 = CLng(.Fields("課税1122").Value)
                                    KazeiData.kazei112_10.Zei_K8 = CLng(.Fields("課税1123").Value)
                                    KazeiData.kazei113_10.Zei_8 = CLng(.Fields("課税1131").Value)
                                    KazeiData.kazei113_10.Zei_10 = CLng(.Fields("課税1132").Value)
                                    KazeiData.kazei113_10.Zei_K8 = CLng(.Fields("課税1133").Value)
                                    KazeiData.kazei114_10.Zei_8 = CLng(.Fields("課税1141").Value)
                                    KazeiData.kazei114_10.Zei_10 = CLng(.Fields("課税1142").Value)
                                    KazeiData.kazei114_10.Zei_K8 = CLng(.Fields("課税1143").Value)
                                    KazeiData.kazei115_10.Zei_8 = CLng(.Fields("課税1151").Value)
                                    KazeiData.kazei115_10.Zei_10 = CLng(.Fields("課税1152").Value)
                                    KazeiData.kazei115_10.Zei_K8 = CLng(.Fields("課税1153").Value)
                                    KazeiData.kazei116_10.Zei_8 = CLng(.Fields("課税1161").Value)
                                    KazeiData.kazei116_10.Zei_10 = CLng(.Fields("課税1162").Value)
                                    KazeiData.kazei116_10.Zei_K8 = CLng(.Fields("課税1163").Value)

                                    KazeiMeisaiList.Add(KazeiData)
                                    .MoveNext()
                                End While
                            Finally
                                ' The inner recordset is closed for each group in Finally, so an
                                ' exception while reading its rows does not leave it open.
                                .Close()
                            End Try
                        End With
                        ' The loop moves to the next group only after all detail rows of this
                        ' group have been added.
                        .MoveNext()
                    Loop
                End If
            Finally
                .Close()
            End Try
        End With
    End Sub


#End Region

#Region "合計計算"
    ''' <summary>
    ''' 合計計算
    ''' </summary>
    Function TotalKingaku(ByVal year As Integer, ByVal month As Integer, ByVal Kaiji As Boolean, ByVal KaijiGroupNo As Integer) As Boolean
        Dim rtnKingaku As Boolean = True
        Dim SisetuCode, lJikofund, lOyaJigyoCode As Integer
        Dim SisetuKeiriCode() As SISETU_KEIRI_CODE
        Dim StrSQL As StringBuilder
        Dim WhereSisetuCode As String = ""
        Dim i As Integer
        Dim SisetuKeiriwork As Integer

        ' These print types need none of the recordsets below, so the function returns True
        ' without resizing TRS.
        If PrintType = 5 _
            OrElse PrintType = 6 _
            OrElse PrintType = 7 _
            OrElse PrintType = 8 _
            OrElse PrintType = 50 _
            OrElse PrintType = 51 _
            OrElse PrintType = 12 Then
            Return rtnKingaku
        End If

        If PrintType = 1 OrElse PrintType = 4 OrElse PrintType = -1 OrElse PrintType = -4 OrElse PrintType = -5 Then
            ' ReDim without Preserve drops earlier recordset references. The five-element array is
            ' needed only by the types that later fill TRS(4).
            ReDim TRS(4)
        Else
            ReDim TRS(2)
        End If

        '施設分計算集計処理
        ReDim SisetuKeiriCode(256)
        ' Room is made for 257 facility and division entries. Slots that getSisetuInformation
        ' leaves unfilled keep their default values, and the WHERE loops below still walk them.
        Dim GroupData As String
        ' Kaiji selects the source of the combined group data: the report group number in
        ' BaseInfo, or KaijiGroupNo through ModuleKaiji.
        If Kaiji = False Then
            GroupData = GetTotalGroupData(BaseInfo.repGroupNO)
            Call getSisetuInformation(GroupData, SisetuKeiriCode, True)
        Else
            GroupData = ModuleKaiji.GetKaijiAllGroupData(KaijiGroupNo)
            Call getSisetuInformation(GroupData, SisetuKeiriCode, True)
        End If

        'trs1関連
        If PrintType <> 9 AndAlso
            PrintType <> 10 AndAlso
            PrintType <> 11 AndAlso
            PrintType <> 12 AndAlso
            PrintType <> 18 AndAlso
            PrintType <> 19 AndAlso
            PrintType <> 20 AndAlso
            PrintType <> 21 AndAlso
            PrintType <> 22 AndAlso
            PrintType <> 23 AndAlso
            PrintType <> 24 AndAlso
            PrintType <> 40 AndAlso
            PrintType <> 41 AndAlso
            PrintType <> -5 _
            Then

            ' Only print types outside the excluded list reach this point. lJikofund holds the
            ' facility code of the current WHERE fragment, and SisetuKeiriwork counts the
            ' divisions already added to it.
            lJikofund = 0
            SisetuKeiriwork = 0
            WhereSisetuCode = ""
            '集計した数字を合計する
            'エラーが発生した時の処理
            StrSQL = New StringBuilder
            ' The print type picks which difference column is summed as 合計 and which
            ' internal-transaction columns are added into 内部取引合計.
            Select Case PrintType
                Case -1, 1
                    StrSQL.AppendLine("SELECT")
                    StrSQL.AppendLine("  固定コード,")
                    StrSQL.AppendLine("  SUM(式内部取引_97差額) AS 合計,")
                    StrSQL.AppendLine("  SUM(内部取引_99) + SUM(内部取引_98) + SUM(内部取引_97) AS 内部取引合計")
                Case 2
                    StrSQL.AppendLine("SELECT")
                    StrSQL.AppendLine("  固定コード,")
                    StrSQL.AppendLine("  SUM(式内部取引_98差額) AS 合計,")
                    StrSQL.AppendLine("  SUM(内部取引_99) + SUM(内部取引_98) AS 内部取引合計")
                Case -4, 3, 4, 13, 14, 15
                    StrSQL.AppendLine("SELECT")
                    StrSQL.AppendLine("  固定コード,")
                    StrSQL.AppendLine("  SUM(式内部取引_99差額) AS 合計,")
                    StrSQL.AppendLine("  SUM(内部取引_99) AS 内部取引合計")
            End Select
            StrSQL.AppendLine("FROM")
            StrSQL.AppendLine("  M_残高")
            StrSQL.AppendLine("WHERE")
            StrSQL.AppendLine("  (Year = " & year.ToString)
            StrSQL.AppendLine("  AND Month = " & month.ToString & ")")
            StrSQL.AppendLine(" AND (")
            ' Unlike SetTax3List, this loop walks every slot, including those with facility code
            ' 0. A change of facility code closes the previous fragment and starts a new one, and
            ' no OR is added before the first slot.
            For SisetuCode = 0 To UBound(SisetuKeiriCode)
                If lJikofund <> CDbl(SisetuKeiriCode(SisetuCode).SisetuCode.ToString()) Then
                    If SisetuCode > 0 Then
                        WhereSisetuCode = WhereSisetuCode & ")))" & " OR"
                    End If
                    If WhereSisetuCode <> "" Then
                        Call StrSQL.AppendLine(WhereSisetuCode)
                    End If
                    WhereSisetuCode = ""
                    lJikofund = CInt(SisetuKeiriCode(SisetuCode).SisetuCode.ToString())
                    WhereSisetuCode = "(施設Code=" & SisetuKeiriCode(SisetuCode).SisetuCode.ToString & " AND ("
                    SisetuKeiriwork = 0
                End If
                If SisetuKeiriwork > 0 Then
                    WhereSisetuCode = WhereSisetuCode & ", " & SisetuKeiriCode(SisetuCode).keiriCode.ToString()
                Else
                    WhereSisetuCode = WhereSisetuCode & "事業区分 IN (" & SisetuKeiriCode(SisetuCode).keiriCode.ToString()
                End If
                SisetuKeiriwork = SisetuKeiriwork + 1
            Next SisetuCode
            ' Counting the open brackets in the last fragment lets the closing string fit its
            ' shape, and the extra bracket closes the " AND (" opened before the loop. Example:
            ' "(施設Code=5 AND (事業区分 IN (1, 2" holds three, so four closers are appended.
            i = CountChar(WhereSisetuCode, "("c)
            WhereSisetuCode = WhereSisetuCode & StrDup(i + 1, ")")
            StrSQL.AppendLine(WhereSisetuCode)
            ' Grouping by Year and month as well as 固定コード still yields one row per code, because
            ' the WHERE clause fixes a single year and month.
            StrSQL.AppendLine("GROUP BY")
            StrSQL.AppendLine("  固定コード,")
            StrSQL.AppendLine("  Year,")
            StrSQL.AppendLine("  month")
            Try

                TRS(1) = New Recordset()
                TRS(1).CursorLocation = CursorLocationEnum.adUseClient
                TRS(1).Open(StrSQL.ToString(), DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                ' The client-side cursor allows ADO's Optimize field property, which builds an
                ' index on 固定コード for later Find or Filter calls on this recordset.
                TRS(1).Fields("固定コード").Properties("Optimize").Value = True

            Catch ex As Exception
                ' On failure the user sees the message and the function returns False, so TRS(2)
                ' and TRS(4) are never opened in that case.
                MsgBox("印刷の処理に失敗しました。" + vbCrLf + ex.Message, MsgBoxStyle.Critical, Application.ProductName)
                rtnKingaku = False
                Return rtnKingaku
            End Try

        End If

        '科目関連
        StrSQL = New StringBuilder()
        ' This reads the subject master with its three tax category columns, with NULLs read as 0.
        ' It runs for every type that passes the early return and is not inside a Try, so an error
        ' here reaches the caller.
        StrSQL.AppendLine("SELECT")
        StrSQL.AppendLine("  固定コード,")
        StrSQL.AppendLine("  種別,")
        StrSQL.AppendLine("  IIf(IsNull(本則消費税区分),0,本則消費税区分) AS 本則消費税区分,")
        StrSQL.AppendLine("  IIf(IsNull(簡易消費税区分),0,簡易消費税区分) AS 簡易消費税区分,")
        StrSQL.AppendLine("  IIf(IsNull(消費税区分),0,消費税区分) AS 消費税区分 ")
        StrSQL.AppendLine("FROM")
        StrSQL.AppendLine("  M_科目")
        TRS(2) = New Recordset()
        TRS(2).CursorLocation = CursorLocationEnum.adUseClient
        TRS(2).Open(StrSQL.ToString(), DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
        TRS(2).Fields("固定コード").Properties("Optimize").Value = True

        '予算
        If PrintType = 1 OrElse PrintType = 4 OrElse PrintType = -1 OrElse PrintType = -4 OrElse PrintType = -5 Then
            ' Only the types that sized TRS to five elements reach this block, so TRS(4) exists.
            lJikofund = 0
            SisetuKeiriwork = 0
            WhereSisetuCode = ""
            'SQL文切り替え（前年度残高or予算）
            'エラーが発生した時の処理
            If BaseInfo.repKamoku = 2 Then
                StrSQL = New StringBuilder()
                StrSQL.AppendLine("SELECT")
                StrSQL.AppendLine("  M_予算.固定コード,")
                ' Among the types that reach this block, -1 and 1 sum the 97 difference, -4 and 4
                ' sum the 99 difference, and -5 falls to Case Else and sums the plain budget
                ' amount.
                Select Case PrintType
                    Case -1, 1, 2
                        StrSQL.AppendLine("  SUM(M_予算.予算内部取引_97差額) AS 執行予算額の合計")
                    Case 3
                        StrSQL.AppendLine("  SUM(M_予算.予算内部取引_98差額) AS 執行予算額の合計")
                    Case -4, 4
                        StrSQL.AppendLine("  SUM(M_予算.予算内部取引_99差額) AS 執行予算額の合計")
                    Case Else
                        StrSQL.AppendLine("  SUM(M_予算.執行予算額) AS 執行予算額の合計")
                End Select
                StrSQL.AppendLine("FROM")
                StrSQL.AppendLine("  M_予算")
                StrSQL.AppendLine("WHERE")
                ' This bracket is closed by the fourth closer appended after the loop. Neither
                ' table gets a year or month condition.
                StrSQL.AppendLine("(")
                For SisetuCode = 0 To UBound(SisetuKeiriCode)
                    If lJikofund <> SisetuKeiriCode(SisetuCode).SisetuCode Then
                        If SisetuCode > 0 Then
                            WhereSisetuCode = WhereSisetuCode & ")))" & " OR"
                        End If
                        If WhereSisetuCode <> "" Then
                            StrSQL.AppendLine(WhereSisetuCode)
                        End If

                        WhereSisetuCode = ""
                        lJikofund = CInt(SisetuKeiriCode(SisetuCode).SisetuCode)
                        WhereSisetuCode = "(施設Code=" & SisetuKeiriCode(SisetuCode).SisetuCode & " AND ("
                        SisetuKeiriwork = 0
                    End If
                    If SisetuKeiriwork > 0 Then
                        WhereSisetuCode = WhereSisetuCode & ", " & SisetuKeiriCode(SisetuCode).keiriCode
                    Else
                        WhereSisetuCode = WhereSisetuCode & "事業区分 IN (" & SisetuKeiriCode(SisetuCode).keiriCode
                    End If
                    SisetuKeiriwork = SisetuKeiriwork + 1
                Next SisetuCode
                ' The fixed four closers match a last fragment that has the facility prefix and an
                ' IN list, which is three open brackets plus the one opened before the loop.
                StrSQL.AppendLine(WhereSisetuCode & "))))")
                StrSQL.AppendLine("GROUP BY")
                StrSQL.AppendLine("  M_予算.固定コード")
            Else
                StrSQL = New StringBuilder()
                StrSQL.AppendLine("SELECT")
                StrSQL.AppendLine("  M_前年度残高.固定コード,")
                ' This follows the same mapping as the budget branch: -1 and 1 take the 97
                ' difference balance, -4 and 4 the 99 difference, and -5 the plain prior-year
                ' balance.
                Select Case PrintType
                    Case -1, 1
                        StrSQL.AppendLine("  SUM(M_前年度残高.前年度内部取引_97差額残高) AS 前年度残高の合計")
                    Case 2
                        StrSQL.AppendLine("  SUM(M_前年度残高.前年度内部取引_98差額残高) AS 前年度残高の合計")
                    Case -4, 3, 4
                        StrSQL.AppendLine("  SUM(M_前年度残高.前年度内部取引_99差額残高) AS 前年度残高の合計")
                    Case Else
                        StrSQL.AppendLine("  SUM(M_前年度残高.前年度残高) AS 前年度残高の合計")
                End Select
                StrSQL.AppendLine("FROM")
                StrSQL.AppendLine("  M_前年度残高")
                StrSQL.AppendLine("WHERE")
                StrSQL.AppendLine("(")
                For SisetuCode = 0 To UBound(SisetuKeiriCode)
                    If lJikofund <> SisetuKeiriCode(SisetuCode).SisetuCode Then
                        If SisetuCode > 0 Then
                            WhereSisetuCode = WhereSisetuCode & ")))" & " OR"
                        End If
                        If WhereSisetuCode <> "" Then
                            StrSQL.AppendLine(WhereSisetuCode)
                        End If
                        WhereSisetuCode = ""
                        lJikofund = CInt(SisetuKeiriCode(SisetuCode).SisetuCode)
                        WhereSisetuCode = "(施設Code=" & SisetuKeiriCode(SisetuCode).SisetuCode & " AND ("
                        SisetuKeiriwork = 0
                    End If
                    If SisetuKeiriwork > 0 Then
                        WhereSisetuCode = WhereSisetuCode & ", " & SisetuKeiriCode(SisetuCode).keiriCode
                    Else
                        WhereSisetuCode = WhereSisetuCode & "事業区分 IN (" & SisetuKeiriCode(SisetuCode).keiriCode
                    End If
                    SisetuKeiriwork = SisetuKeiriwork + 1
                Next SisetuCode
                StrSQL.AppendLine(WhereSisetuCode & "))))")
                StrSQL.AppendLine("GROUP BY")
                StrSQL.AppendLine("  M_前年度残高.固定コード")
            End If
            Try
                TRS(4) = New Recordset()
                TRS(4).CursorLocation = CursorLocationEnum.adUseClient
                TRS(4).Open(StrSQL.ToString(), DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
                TRS(4).Fields("固定コード").Properties("Optimize").Value = True
            Catch ex As Exception
                MsgBox("印刷の処理に失敗しました。" + vbCrLf + ex.Message, MsgBoxStyle.Critical, Application.ProductName)
                rtnKingaku = False
                Return rtnKingaku
            End Try
        End If
        ' The result is True unless one of the guarded recordset opens failed.
        Return rtnKingaku
    End Function

    ''' <summary>
    ''' 内部を確認するか
    ''' </summary>
    Private Function InsideCheck(ByRef Code As Long) As Boolean
        ' ret is never reassigned, so the result is True for every Code, zero or not.
        Dim ret As Boolean = True

        If Not Code = 0 Then
            ' インナー勘定を見れない
        End If

        Return ret
    End Function

    ''' <summary>
    ''' 科目の印刷名を体系にあわせる
    ''' </summary>
    Public Function PrintKamokuName(KamokuType As Integer, KamokuName As String) As String
        ' The name is indented by subject level: no spaces below 1, one to four spaces for levels
        ' 1 to 4, six for 5, and seven for 6 or more. Example: type 2 with "現金" returns two spaces
        ' followed by "現金".
        Dim retKokumoku As String = KamokuName

        If KamokuType < 1 Then
            retKokumoku = KamokuName
        ElseIf KamokuType < 2 Then
            retKokumoku = " " & retKokumoku
        ElseIf KamokuType < 3 Then
            retKokumoku = "  " & retKokumoku
        ElseIf KamokuType < 4 Then
            retKokumoku = "   " & retKokumoku
        ElseIf KamokuType < 5 Then
            retKokumoku = "    " & retKokumoku
        ElseIf KamokuType < 6 Then
            retKokumoku = "      " & retKokumoku
        Else
            retKokumoku = "       " & retKokumoku
        End If

        Return retKokumoku
    End Function

    ''' <summary>
    ''' M_基本情報より消費税区分を取得します。
    ''' </summary>
    Public Function GetTaxKubun() As Integer
        ' 0 is returned both when M_基本情報 has no row with Code 1 and when 消費税区分 is NULL.
        Dim rtnTaxKubun As Integer = 0
        Dim StrSQL As StringBuilder
        StrSQL = New StringBuilder()
        StrSQL.AppendLine("SELECT")
        StrSQL.AppendLine("  消費税区分")
        StrSQL.AppendLine("FROM")
        StrSQL.AppendLine("  M_基本情報")
        StrSQL.AppendLine("WHERE")
        StrSQL.AppendLine("  Code = 1")

        Dim RS As New Recordset
        RS.Open(StrSQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        With RS
            Try
                If .EOF = False Then
                    rtnTaxKubun = If(IsDBNull(.Fields("消費税区分").Value), 0, CInt(.Fields("消費税区分").Value))
                End If
            Finally
                .Close()
            End Try
        End With

        Return rtnTaxKubun
    End Function


    ''' <summary>
    ''' M_基本情報より課税区分を使うかどうかを取得します。
    ''' </summary>
    Public Function GetKazeiKubun() As Integer
        ' This uses the same lookup pattern as GetTaxKubun, and 0 stands for both a missing row
        ' and a NULL 課税区分を使う value.
        Dim rtnTaxKubun As Integer = 0
        Dim StrSQL As StringBuilder
        StrSQL = New StringBuilder()
        StrSQL.AppendLine("SELECT")
        StrSQL.AppendLine("  課税区分を使う")
        StrSQL.AppendLine("FROM")
        StrSQL.AppendLine("  M_基本情報")
        StrSQL.AppendLine("WHERE")
        StrSQL.AppendLine("  Code = 1")

        Dim RS As New Recordset
        RS.Open(StrSQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
        With RS
            Try
                If .EOF = False Then
                    rtnTaxKubun = If(IsDBNull(.Fields("課税区分を使う").Value), 0, CInt(.Fields("課税区分を使う").Value))
                End If
            Finally
                .Close()
            End Try
        End With

        Return rtnTaxKubun
    End Function

    '----------
    '年度キャプション取得
    '----------
    Public Function GetWareki(ByVal Year As Integer, ByVal Month As Integer, ByVal Day As Integer) As String
        Dim wrkWareki As String
        ' The Japanese culture's calendar is switched to the Japanese era calendar, so "gg" prints
        ' the era name and "yy" the era year.
        Dim myCi As New Globalization.CultureInfo("ja-JP", True)
        myCi.DateTimeFormat.Calendar = New Globalization.JapaneseCalendar()
        Dim DT As Date

        Try
            ' An impossible date, such as month 13 or day 31 in a 30-day month, throws here, and
            ' today's date is formatted instead.
            DT = New Date(Year, Month, Day)
        Catch ex As Exception
            DT = Today
        End Try

        ' M and d print without a leading zero, while yy always prints two digits.
        wrkWareki = DT.ToString("ggyy年M月d日", myCi)

        Return wrkWareki
    End Function

    '----------
    '印刷項目取得
    '出力位置が集計元の上にあっても対応可のSQL文とする
    ' Col =3:全て印刷
    ' Col =2:符号なし
    ' Col =0:金額表示なし（科目の下についている項目で発生）
    '----------
    Public Function SetPrtKingaku(ByRef Code As Integer, ByRef Kijyun As Integer, ByRef Col As Integer) As String
        Dim StrSQL As New Text.StringBuilder
        Dim RS As Recordset = Nothing
        Dim RSCount As Long


        SetPrtKingaku = ""
        StrSQL.AppendLine("SELECT")
        StrSQL.AppendLine("  固定コード")
        StrSQL.AppendLine("FROM")
        StrSQL.AppendLine("  M_科目")
        StrSQL.AppendLine("WHERE")
        ' The query looks for subjects that total into Code; when Kijyun is 1 it counts only those
        ' flagged 基準科目.
        StrSQL.AppendLine("  集計先コード = " & Code)
        If Kijyun = 1 Then
            StrSQL.AppendLine("  AND 基準科目 = 1")
        End If
        RS = New Recordset
        With RS
            .Open(StrSQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            Try
                ' The result is a composite format string with Col as the alignment width, and the
                ' item is wrapped in brackets when Code has child subjects. Example: Col 3 with
                ' child rows gives "({0,3:#,##0})", which formats 1234 as "(1,234)".
                If .EOF = False Then
                    Return "({0," & Col & ":#,##0})"
                Else
                    Return "{0," & Col & ":#,##0}"
                End If
            Finally
                ' Closing in Finally means the early Returns inside Try still close the recordset.
                .Close()
            End Try
        End With
    End Function

#End Region

End Module
