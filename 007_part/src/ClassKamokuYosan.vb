' Builds, when constructed, an ordered list of ClassKamoku.stKamoku rows for a fund
' income-and-expenditure report layout, read from M_科目 for the business type in BusinessType. A
' seven-level self-join of M_科目 is walked record by record and level by level, and each account
' code seen for the first time at its level becomes one row. As the Votes value (月次収支_集計先) steps
' through 1 to 6, section titles, income and expense labels, spacer rows and difference rows are
' inserted around the account rows. Closing rows are then appended only when the matching fixed
' code exists among the active accounts. Callers read the finished list through List, Count,
' FindKamoku, the indexed GetKamoku, or the cursor-style GetKamoku, whose position is shared with
' Index.
Option Explicit On



Public Class ClassKamokuYosan


    ''' <summary>
    ''' Pairs a section number with its heading text. The Title array holds three of these, and for
    ''' Votes 1, 3 and 5 it is indexed 0 to 2 by Int(Votes / 2).
    ''' </summary>
    Private Structure stTitle

        Public TitleNo As Integer

        Public TitleName As String

        Public Sub New(ByVal _titleNo As Integer, ByVal _titleName As String)
            TitleNo = _titleNo
            TitleName = _titleName
        End Sub
    End Structure

    ''' <summary>
    ''' The heading rows inserted at the start of each of the three sections use these texts. Index
    ''' 0 is used when Votes first reaches 1, index 1 when it reaches 3, and index 2 when it reaches
    ''' 5.
    ''' </summary>
    Private Title() As stTitle = {New stTitle(0, "＜事業活動による収支＞"), _
                                  New stTitle(1, "＜施設整備等による収支＞"), _
                                  New stTitle(2, "＜その他の活動による収支＞")}

    ''' <summary>
    ''' Holds the finished rows in display order. The constructor fills it once, and the List setter
    ''' can replace it later.
    ''' </summary>
    Private _kamokuList As New ArrayList

    ''' <summary>
    ''' Read position for the parameterless GetKamoku. The constructor sets it back to 0 after
    ''' loading, and the Index property can read it or move it.
    ''' </summary>
    Private _currentPos As Integer = 0
    ''' <summary>
    ''' Read once from GetKeiriSyuurouFlag during construction. When it is False, both 就労フラグ columns
    ''' are ignored and Syuurou1 and Syuurou2 are stored as 0.
    ''' </summary>
    Private SYuurouUseFlag As Boolean

    ''' <summary>
    ''' Kijun = True keeps only accounts whose 基準科目 is 0 or null, and Kijun = False keeps every
    ''' account. Both queries filter on BusinessType. Errors raised while reading rows are written
    ''' to the console, and the list keeps whatever was built before the error.
    ''' </summary>
    Public Sub New(ByVal KeiriKubun As Integer, ByVal Kijun As Boolean)

        Dim tmpCnt As Integer
        Dim queryBuilder As New System.Text.StringBuilder
        Dim tmpRecordset As ADODB.Recordset = New ADODB.Recordset
        Dim tmpKamokuMasterRecordset As ADODB.Recordset = New ADODB.Recordset

        ' One slot per join level, 0 to 7. Each slot holds the last fixed code emitted at that
        ' level, so an account repeated across several joined records is emitted only once. The
        ' starting value of -1 makes the first non-null code at each level count as new.
        Dim tmpCodeCheck() As Integer = {-1, -1, -1, -1, -1, -1, -1, -1}

        Dim tmpKamokuIndex As Integer
        Dim tmpTitleIndex As Integer


        ' The row being built for the current level. It is filled again for every new code and is
        ' also reused for the closing rows after the loop.
        Dim workedKamoku As New ClassKamoku.stKamoku
        ' Holds the most recent row whose Votes is 1 to 6 until the next such row arrives or the
        ' loop ends. It starts with Votes 0, so the first such row flushes nothing.
        Dim tmpKamoku As New ClassKamoku.stKamoku

        ' Tracks progress through the six sections, from 0 up to 6. Each step moves forward by one
        ' only when the matching Votes value arrives, so each group of headers is inserted once.
        Dim CurrentSyubetu As Integer = 0
        Dim Index As Integer = 0

        'グローバル変数セット
        SYuurouUseFlag = GetKeiriSyuurouFlag()

        ' Lists the active accounts of the business type. After the main loop, this recordset is
        ' only narrowed with Filter to test whether certain fixed codes exist.
        queryBuilder = New System.Text.StringBuilder
        queryBuilder.AppendLine("SELECT")
        queryBuilder.AppendLine("  固定コード,")
        queryBuilder.AppendLine("  科目名,")
        queryBuilder.AppendLine("  印刷科目名")
        queryBuilder.AppendLine("FROM")
        queryBuilder.AppendLine("  M_科目")
        queryBuilder.AppendLine("WHERE")
        queryBuilder.AppendLine("  事業区分 = " & BusinessType.ToString())
        queryBuilder.AppendLine("  AND 使用 = True")

        tmpKamokuMasterRecordset = New ADODB.Recordset
        ' A client-side cursor is needed so that the Optimize property and the repeated Filter
        ' calls below can work on the local copy of the rows.
        tmpKamokuMasterRecordset.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        tmpKamokuMasterRecordset.Open(queryBuilder.ToString(), DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        ' The ADO Optimize property builds a local index on 固定コード, which speeds up the six Filter
        ' lookups on that field.
        tmpKamokuMasterRecordset.Fields("固定コード").Properties("Optimize").Value = True


        Try

            ' Self-joins M_科目 up to seven times so that a single record carries an account and the
            ' chain of accounts beneath it, one alias per level. Fields are read later by
            ' alias-qualified names such as "M_科目_1.固定コード", because the same column appears under
            ' every alias.
            queryBuilder = New System.Text.StringBuilder
            queryBuilder.AppendLine("SELECT")
            queryBuilder.AppendLine("  M_科目.処理区分,")
            queryBuilder.AppendLine("  M_科目.使用,")
            queryBuilder.AppendLine("  M_科目.固定コード,")
            queryBuilder.AppendLine("  M_科目.科目コード,")
            queryBuilder.AppendLine("  M_科目.種別,")
            queryBuilder.AppendLine("  M_科目.科目名,")
            queryBuilder.AppendLine("  M_科目.印刷科目名,")
            queryBuilder.AppendLine("  M_科目.集計先コード,")
            queryBuilder.AppendLine("  M_科目.収支集計先コード,")
            queryBuilder.AppendLine("  M_科目.事業集計先コード,")
            queryBuilder.AppendLine("  M_科目.消費税区分,")
            queryBuilder.AppendLine("  M_科目.基準科目,")
            queryBuilder.AppendLine("  M_科目.就労フラグ1,")
            queryBuilder.AppendLine("  M_科目.就労フラグ2,")
            queryBuilder.AppendLine("  M_科目.月次収支_集計先,")
            queryBuilder.AppendLine("  M_科目_1.固定コード,")
            queryBuilder.AppendLine("  M_科目_1.科目コード,")
            queryBuilder.AppendLine("  M_科目_1.種別,")
            queryBuilder.AppendLine("  M_科目_1.科目名,")
            queryBuilder.AppendLine("  M_科目_1.印刷科目名,")
            queryBuilder.AppendLine("  M_科目_1.処理区分,")
            queryBuilder.AppendLine("  M_科目_1.集計先コード,")
            queryBuilder.AppendLine("  M_科目_1.収支集計先コード,")
            queryBuilder.AppendLine("  M_科目_1.事業集計先コード,")
            queryBuilder.AppendLine("  M_科目_1.消費税区分,")
            queryBuilder.AppendLine("  M_科目_1.基準科目,")
            queryBuilder.AppendLine("  M_科目_1.就労フラグ1,")
            queryBuilder.AppendLine("  M_科目_1.就労フラグ2,")
            queryBuilder.AppendLine("  M_科目_1.月次収支_集計先,")
            queryBuilder.AppendLine("  M_科目_2.固定コード,")
            queryBuilder.AppendLine("  M_科目_2.科目コード,")
            queryBuilder.AppendLine("  M_科目_2.種別,")
            queryBuilder.AppendLine("  M_科目_2.科目名,")
            queryBuilder.AppendLine("  M_科目_2.印刷科目名,")
            queryBuilder.AppendLine("  M_科目_2.処理区分,")
            queryBuilder.AppendLine("  M_科目_2.集計先コード,")
            queryBuilder.AppendLine("  M_科目_2.収支集計先コード,")
            queryBuilder.AppendLine("  M_科目_2.事業集計先コード,")
            queryBuilder.AppendLine("  M_科目_2.消費税区分,")
            queryBuilder.AppendLine("  M_科目_2.基準科目,")
            queryBuilder.AppendLine("  M_科目_2.就労フラグ1,")
            queryBuilder.AppendLine("  M_科目_2.就労フラグ2,")
            queryBuilder.AppendLine("  M_科目_2.月次収支_集計先,")
            queryBuilder.AppendLine("  M_科目_3.種別,")
            queryBuilder.AppendLine("  M_科目_3.固定コード,")
            queryBuilder.AppendLine("  M_科目_3.科目コード,")
            ' Returns NULL instead of the print name when 種別 is above 1 at this level. The same
            ' pattern is used for levels 4 to 7.
            queryBuilder.AppendLine("  IIf(M_科目_3.種別 > 1, NULL, M_科目_3.印刷科目名) AS 式印刷科目名3,")
            queryBuilder.AppendLine("  M_科目_3.科目名,")
            queryBuilder.AppendLine("  M_科目_3.印刷科目名,")
            queryBuilder.AppendLine("  M_科目_3.処理区分,")
            queryBuilder.AppendLine("  M_科目_3.集計先コード,")
            queryBuilder.AppendLine("  M_科目_3.収支集計先コード,")
            queryBuilder.AppendLine("  M_科目_3.事業集計先コード,")
            queryBuilder.AppendLine("  M_科目_3.消費税区分,")
            queryBuilder.AppendLine("  M_科目_3.基準科目,")
            queryBuilder.AppendLine("  M_科目_3.就労フラグ1,")
            queryBuilder.AppendLine("  M_科目_3.就労フラグ2,")
            queryBuilder.AppendLine("  M_科目_3.月次収支_集計先,")
            queryBuilder.AppendLine("  M_科目_4.固定コード,")
            queryBuilder.AppendLine("  M_科目_4.科目コード,")
            queryBuilder.AppendLine("  M_科目_4.種別,")
            queryBuilder.AppendLine("  IIf(M_科目_4.種別 > 1, NULL, M_科目_4.印刷科目名) AS 式印刷科目名4,")
            queryBuilder.AppendLine("  M_科目_4.科目名,")
            queryBuilder.AppendLine("  M_科目_4.印刷科目名,")
            queryBuilder.AppendLine("  M_科目_4.処理区分,")
            queryBuilder.AppendLine("  M_科目_4.集計先コード,")
            queryBuilder.AppendLine("  M_科目_4.収支集計先コード,")
            queryBuilder.AppendLine("  M_科目_4.消費税区分,")
            queryBuilder.AppendLine("  M_科目_4.基準科目,")
            queryBuilder.AppendLine("  M_科目_4.就労フラグ1,")
            queryBuilder.AppendLine("  M_科目_4.就労フラグ2,")
            queryBuilder.AppendLine("  M_科目_4.月次収支_集計先,")
            queryBuilder.AppendLine("  M_科目_5.固定コード,")
            queryBuilder.AppendLine("  M_科目_5.科目コード,")
            queryBuilder.AppendLine("  M_科目_5.種別,")
            queryBuilder.AppendLine("  IIf(M_科目_5.種別 > 1, NULL, M_科目_5.印刷科目名) AS 式印刷科目名5,")
            queryBuilder.AppendLine("  M_科目_5.科目名,")
            queryBuilder.AppendLine("  M_科目_5.印刷科目名,")
            queryBuilder.AppendLine("  M_科目_5.処理区分,")
            queryBuilder.AppendLine("  M_科目_5.集計先コード,")
            queryBuilder.AppendLine("  M_科目_5.収支集計先コード,")
            queryBuilder.AppendLine("  M_科目_5.消費税区分,")
            queryBuilder.AppendLine("  M_科目_5.基準科目,")
            queryBuilder.AppendLine("  M_科目_5.就労フラグ1,")
            queryBuilder.AppendLine("  M_科目_5.就労フラグ2,")
            queryBuilder.AppendLine("  M_科目_5.月次収支_集計先,")
            queryBuilder.AppendLine("  M_科目_6.固定コード,")
            queryBuilder.AppendLine("  M_科目_6.科目コード,")
            queryBuilder.AppendLine("  M_科目_6.種別,")
            queryBuilder.AppendLine("  IIf(M_科目_6.種別 > 1, NULL, M_科目_6.印刷科目名) AS 式印刷科目名6,")
            queryBuilder.AppendLine("  M_科目_6.科目名,")
            queryBuilder.AppendLine("  M_科目_6.印刷科目名,")
            queryBuilder.AppendLine("  M_科目_6.処理区分,")
            queryBuilder.AppendLine("  M_科目_6.集計先コード,")
            queryBuilder.AppendLine("  M_科目_6.収支集計先コード,")
            queryBuilder.AppendLine("  M_科目_6.消費税区分,")
            queryBuilder.AppendLine("  M_科目_6.基準科目,")
            queryBuilder.AppendLine("  M_科目_6.就労フラグ1,")
            queryBuilder.AppendLine("  M_科目_6.就労フラグ2,")
            queryBuilder.AppendLine("  M_科目_6.月次収支_集計先,")
            queryBuilder.AppendLine("  M_科目_7.固定コード,")
            queryBuilder.AppendLine("  M_科目_7.科目コード,")
            queryBuilder.AppendLine("  M_科目_7.種別,")
            queryBuilder.AppendLine("  IIf(M_科目_7.種別 > 1, NULL, M_科目_7.印刷科目名) AS 式印刷科目名7,")
            queryBuilder.AppendLine("  M_科目_7.科目名,")
            queryBuilder.AppendLine("  M_科目_7.印刷科目名,")
            queryBuilder.AppendLine("  M_科目_7.処理区分,")
            queryBuilder.AppendLine("  M_科目_7.集計先コード,")
            queryBuilder.AppendLine("  M_科目_7.収支集計先コード,")
            queryBuilder.AppendLine("  M_科目_7.消費税区分,")
            queryBuilder.AppendLine("  M_科目_7.基準科目,")
            queryBuilder.AppendLine("  M_科目_7.就労フラグ1,")
            queryBuilder.AppendLine("  M_科目_7.就労フラグ2,")
            queryBuilder.AppendLine("  M_科目_7.月次収支_集計先")
            queryBuilder.AppendLine("FROM")
            ' Each alias k+1 holds accounts in the same 事業区分 whose 収支集計先コード equals alias k's
            ' 固定コード. The first join is INNER, so a top account with no such row produces no
            ' record. The later joins are LEFT, so a shorter chain leaves null columns at the
            ' deeper levels.
            queryBuilder.AppendLine("  ((((((M_科目")
            queryBuilder.AppendLine("  INNER JOIN M_科目 AS M_科目_1 ON (M_科目.事業区分 = M_科目_1.事業区分) AND (M_科目.固定コード = M_科目_1.収支集計先コード))")
            queryBuilder.AppendLine("  LEFT JOIN M_科目 AS M_科目_2 ON (M_科目_1.事業区分 = M_科目_2.事業区分) AND (M_科目_1.固定コード = M_科目_2.収支集計先コード))")
            queryBuilder.AppendLine("  LEFT JOIN M_科目 AS M_科目_3 ON (M_科目_2.固定コード = M_科目_3.収支集計先コード) AND (M_科目_2.事業区分 = M_科目_3.事業区分))")
            queryBuilder.AppendLine("  LEFT JOIN M_科目 AS M_科目_4 ON (M_科目_3.固定コード = M_科目_4.収支集計先コード) AND (M_科目_3.事業区分 = M_科目_4.事業区分))")
            queryBuilder.AppendLine("  LEFT JOIN M_科目 AS M_科目_5 ON (M_科目_4.固定コード = M_科目_5.収支集計先コード) AND (M_科目_4.事業区分 = M_科目_5.事業区分))")
            queryBuilder.AppendLine("  LEFT JOIN M_科目 AS M_科目_6 ON (M_科目_5.固定コード = M_科目_6.収支集計先コード) AND (M_科目_5.事業区分 = M_科目_6.事業区分))")
            queryBuilder.AppendLine("  LEFT JOIN M_科目 AS M_科目_7 ON (M_科目_6.固定コード = M_科目_7.収支集計先コード) AND (M_科目_6.事業区分 = M_科目_7.事業区分)")
            ' Only the top level is filtered by 使用 and by 月次収支_集計先 > 0. The deeper aliases are not
            ' filtered, so they can carry any Votes value, including 0.
            queryBuilder.AppendLine("WHERE")
            queryBuilder.AppendLine("  M_科目.事業区分 = " & BusinessType.ToString())
            queryBuilder.AppendLine("  AND M_科目.使用 = True")
            queryBuilder.AppendLine("  AND M_科目.月次収支_集計先 > 0")
            ' Sorting by the top Votes value and then by 表示コード at every level keeps all records
            ' that share an ancestor next to each other. The duplicate check on tmpCodeCheck
            ' depends on this ordering.
            queryBuilder.AppendLine("ORDER BY")
            queryBuilder.AppendLine("  M_科目.月次収支_集計先,")
            queryBuilder.AppendLine("  M_科目.表示コード,")
            queryBuilder.AppendLine("  M_科目_1.表示コード,")
            queryBuilder.AppendLine("  M_科目_2.表示コード,")
            queryBuilder.AppendLine("  M_科目_3.表示コード,")
            queryBuilder.AppendLine("  M_科目_4.表示コード,")
            queryBuilder.AppendLine("  M_科目_5.表示コード,")
            queryBuilder.AppendLine("  M_科目_6.表示コード,")
            queryBuilder.AppendLine("  M_科目_7.表示コード,")
            queryBuilder.AppendLine("  M_科目.処理区分")

            tmpRecordset = New ADODB.Recordset
            ' Opened with the default cursor location, unlike the master recordset. The loop below
            ' only moves forward through it.
            tmpRecordset.Open(queryBuilder.ToString(), DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

            ' The outer Try guarantees the recordset is closed. The inner Try catches errors
            ' raised while building rows, so a failure stops the loop but keeps the partial list.
            Try

                Try

                    Dim tmpKoteiCode As String
                    Dim tmpParent As String

                    While tmpRecordset.EOF = False

                        ' Walks levels 0 to 7 of one joined record. It stops at the first null
                        ' fixed code, because every level below that one is null as well.
                        For tmpKamokuIndex = LBound(tmpCodeCheck) To UBound(tmpCodeCheck)

                            ' Both names are cleared so that a level whose code equals the last
                            ' emitted code falls through the If below without emitting anything.
                            tmpKoteiCode = ""
                            tmpParent = ""

                            ' Each case handles one alias. tmpKoteiCode is set to the alias prefix
                            ' only when that level's fixed code differs from the last one seen.
                            ' tmpParent is set to the next deeper alias.
                            Select Case tmpKamokuIndex

                                Case 0
                                    If IsDBNull(tmpRecordset.Fields("M_科目.固定コード").Value) Then
                                        Exit For
                                    End If

                                    ' Example: if records (A, B1) and then (A, B2) arrive, the
                                    ' first record emits A and B1. In the second record, A matches
                                    ' slot 0 and is skipped, and B2 differs from slot 1 and is
                                    ' emitted.
                                    If tmpRecordset.Fields("M_科目.固定コード").Value <> tmpCodeCheck(tmpKamokuIndex) Then

                                        tmpKoteiCode = "M_科目."
                                        tmpCodeCheck(tmpKamokuIndex) = tmpRecordset.Fields("M_科目.固定コード").Value
                                        ' Names the next join level, whose rows use this level's
                                        ' fixed code as their 収支集計先コード. That deeper row is
                                        ' consulted later to decide ParentRecord.
                                        tmpParent = "M_科目_1."

                                    End If

                                Case 1
                                    If IsDBNull(tmpRecordset.Fields("M_科目_1.固定コード").Value) Then
                                        Exit For
                                    End If

                                    If tmpRecordset.Fields("M_科目_1.固定コード").Value <> tmpCodeCheck(tmpKamokuIndex) Then
                                        tmpKoteiCode = "M_科目_1."
                                        tmpCodeCheck(tmpKamokuIndex) = tmpRecordset.Fields("M_科目_1.固定コード").Value
                                        tmpParent = "M_科目_2."
                                    End If

                                Case 2
                                    If IsDBNull(tmpRecordset.Fields("M_科目_2.固定コード").Value) Then
                                        Exit For
                                    End If

                                    If tmpRecordset.Fields("M_科目_2.固定コード").Value <> tmpCodeCheck(tmpKamokuIndex) Then
                                        tmpKoteiCode = "M_科目_2."
                                        tmpCodeCheck(tmpKamokuIndex) = tmpRecordset.Fields("M_科目_2.固定コード").Value
                                        tmpParent = "M_科目_3."
                                    End If
                                Case 3
                                    If IsDBNull(tmpRecordset.Fields("M_科目_3.固定コード").Value) Then
                                        Exit For
                                    End If

                                    If tmpRecordset.Fields("M_科目_3.固定コード").Value <> tmpCodeCheck(tmpKamokuIndex) Then
                                        tmpKoteiCode = "M_科目_3."
                                        tmpCodeCheck(tmpKamokuIndex) = tmpRecordset.Fields("M_科目_3.固定コード").Value
                                        tmpParent = "M_科目_4."
                                    End If
                                Case 4
                                    If IsDBNull(tmpRecordset.Fields("M_科目_4.固定コード").Value) Then
                                        Exit For
                                    End If

                                    If tmpRecordset.Fields("M_科目_4.固定コード").Value <> tmpCodeCheck(tmpKamokuIndex) Then
                                        tmpKoteiCode = "M_科目_4."
                                        tmpCodeCheck(tmpKamokuIndex) = tmpRecordset.Fields("M_科目_4.固定コード").Value
                                        tmpParent = "M_科目_5."
                                    End If
                                Case 5
                                    If IsDBNull(tmpRecordset.Fields("M_科目_5.固定コード").Value) Then
                                        Exit For
                                    End If

                                    If tmpRecordset.Fields("M_科目_5.固定コード").Value <> tmpCodeCheck(tmpKamokuIndex) Then
                                        tmpKoteiCode = "M_科目_5."
                                        tmpCodeCheck(tmpKamokuIndex) = tmpRecordset.Fields("M_科目_5.固定コード").Value
                                        tmpParent = "M_科目_6."
                                    End If
                                Case 6
                                    If IsDBNull(tmpRecordset.Fields("M_科目_6.固定コード").Value) Then
                                        Exit For
                                    End If

                                    If tmpRecordset.Fields("M_科目_6.固定コード").Value <> tmpCodeCheck(tmpKamokuIndex) Then
                                        tmpKoteiCode = "M_科目_6."
                                        tmpCodeCheck(tmpKamokuIndex) = tmpRecordset.Fields("M_科目_6.固定コード").Value
                                        tmpParent = "M_科目_7."
                                    End If
                                Case 7
                                    If IsDBNull(tmpRecordset.Fields("M_科目_7.固定コード").Value) Then
                                        Exit For
                                    End If
                                    If tmpRecordset.Fields("M_科目_7.固定コード").Value <> tmpCodeCheck(tmpKamokuIndex) Then
                                        tmpKoteiCode = "M_科目_7."
                                        tmpCodeCheck(tmpKamokuIndex) = tmpRecordset.Fields("M_科目_7.固定コード").Value
                                        ' There is no deeper alias after level 7, so ParentRecord
                                        ' is never checked for rows at this level.
                                        tmpParent = ""
                                    End If

                            End Select


                            ' Only a code seen for the first time at this level is processed.
                            ' Otherwise the loop moves on to the next level.
                            If tmpKoteiCode <> "" Then

                                ' And binds tighter than Or here, so the test reads as Kijun =
                                ' False, or Kijun = True with 基準科目 equal to 0 or null. IIf
                                ' evaluates both of its arguments, but the second argument only
                                ' reads Value, so a null value does not throw.
                                If ((Kijun = False) Or (Kijun = True) And IIf(IsDBNull(tmpRecordset.Fields(tmpKoteiCode & "基準科目").Value), 0, tmpRecordset.Fields(tmpKoteiCode & "基準科目").Value) = 0) Then

                                    ' Null numeric columns become 0 through IIf and are then
                                    ' converted to Integer. The other numeric fields below are
                                    ' read the same way.
                                    workedKamoku.KoteiCode = CType((IIf(IsDBNull(tmpRecordset.Fields(tmpKoteiCode & "固定コード").Value), 0, tmpRecordset.Fields(tmpKoteiCode & "固定コード").Value)), Integer)
                                    workedKamoku.KamokuCode = CType((IIf(IsDBNull(tmpRecordset.Fields(tmpKoteiCode & "科目コード").Value), 0, tmpRecordset.Fields(tmpKoteiCode & "科目コード").Value)), Integer)
                                    workedKamoku.Syubetu = CType((IIf(IsDBNull(tmpRecordset.Fields(tmpKoteiCode & "種別").Value), 0, tmpRecordset.Fields(tmpKoteiCode & "種別").Value)), Integer)

                                    ' DBNull.ToString returns an empty string, so null names
                                    ' become "" instead of raising an error.
                                    workedKamoku.KamokuName = tmpRecordset.Fields(tmpKoteiCode & "科目名").Value.ToString
                                    workedKamoku.PrintKamokuName = tmpRecordset.Fields(tmpKoteiCode & "印刷科目名").Value.ToString

                                    ' 集計先コード is stored as BS_SyukeiCode, and 収支集計先コード is stored as
                                    ' CFPL_SyukeiCode.
                                    workedKamoku.BS_SyukeiCode = CType((IIf(IsDBNull(tmpRecordset.Fields(tmpKoteiCode & "集計先コード").Value), 0, tmpRecordset.Fields(tmpKoteiCode & "集計先コード").Value)), Integer)
                                    workedKamoku.CFPL_SyukeiCode = CType((IIf(IsDBNull(tmpRecordset.Fields(tmpKoteiCode & "収支集計先コード").Value), 0, tmpRecordset.Fields(tmpKoteiCode & "収支集計先コード").Value)), Integer)

                                    workedKamoku.SyoriKubun = CType((IIf(IsDBNull(tmpRecordset.Fields(tmpKoteiCode & "処理区分").Value), 0, tmpRecordset.Fields(tmpKoteiCode & "処理区分").Value)), Integer)

                                    workedKamoku.ZeiKubun = CType((IIf(IsDBNull(tmpRecordset.Fields(tmpKoteiCode & "消費税区分").Value), 0, tmpRecordset.Fields(tmpKoteiCode & "消費税区分").Value)), Integer)

                                    ' Votes decides which section branch below handles this row.
                                    workedKamoku.Votes = CType((IIf(IsDBNull(tmpRecordset.Fields(tmpKoteiCode & "月次収支_集計先").Value), 0, tmpRecordset.Fields(tmpKoteiCode & "月次収支_集計先").Value)), Integer)
                                    workedKamoku.KijunKamoku = CType((IIf(IsDBNull(tmpRecordset.Fields(tmpKoteiCode & "基準科目").Value), 0, tmpRecordset.Fields(tmpKoteiCode & "基準科目").Value)), Integer)

                                    '就労フラグ初期化

                                    If SYuurouUseFlag Then
                                        workedKamoku.Syuurou1 = CType((IIf(IsDBNull(tmpRecordset.Fields(tmpKoteiCode & "就労フラグ1").Value), 0, tmpRecordset.Fields(tmpKoteiCode & "就労フラグ1").Value)), Integer)
                                        workedKamoku.Syuurou2 = CType((IIf(IsDBNull(tmpRecordset.Fields(tmpKoteiCode & "就労フラグ2").Value), 0, tmpRecordset.Fields(tmpKoteiCode & "就労フラグ2").Value)), Integer)

                                        ' Example: with 基準科目 0 and 就労フラグ1 = 1, KijunKamoku becomes
                                        ' 1. The Kijun filter above has already tested the raw
                                        ' 基準科目 value, so this promotion affects only ParentRecord
                                        ' and the stored field.
                                        If (workedKamoku.KijunKamoku = 0) And (((workedKamoku.Syuurou1 = 1) Or (workedKamoku.Syuurou2 = 1))) Then
                                            workedKamoku.KijunKamoku = 1
                                        End If
                                    Else
                                        ' With the flag off, both flags are zeroed, so the
                                        ' promotion above and the 就労フラグ2 test below cannot apply.
                                        workedKamoku.Syuurou1 = 0
                                        workedKamoku.Syuurou2 = 0
                                    End If

                                    ' ParentRecord defaults to False and becomes True only through
                                    ' the two tests below.
                                    workedKamoku.ParentRecord = False

                                    ' Only the deeper row in the record where this code first
                                    ' appears is examined, and because of the sort that is the
                                    ' first child in 表示コード order. That child's 基準科目 = 1 sets
                                    ' ParentRecord. With the flag on, that child's 就労フラグ2 = 1 also
                                    ' sets it.
                                    If workedKamoku.KijunKamoku = 1 Then
                                        If tmpParent <> "" Then

                                            If SYuurouUseFlag Then
                                                If (IIf(IsDBNull(tmpRecordset.Fields(tmpParent & "就労フラグ2").Value), 0, tmpRecordset.Fields(tmpParent & "就労フラグ2").Value) = 1) Then
                                                    workedKamoku.ParentRecord = True
                                                End If
                                            End If

                                            If (IIf(IsDBNull(tmpRecordset.Fields(tmpParent & "基準科目").Value), 0, tmpRecordset.Fields(tmpParent & "基準科目").Value) = 1) Then
                                                workedKamoku.ParentRecord = True
                                            End If

                                        End If
                                    End If

                                    ' Every emitted account row gets its own empty Kingaku list.
                                    workedKamoku.Kingaku = New ArrayList

                                    ' Only these six fixed codes get PrintFlag True among the rows
                                    ' read from the query. The inserted header and difference rows
                                    ' set their own PrintFlag explicitly.
                                    If (workedKamoku.KoteiCode = 980001) Or _
                                        (workedKamoku.KoteiCode = 980002) Or _
                                        (workedKamoku.KoteiCode = 980101) Or _
                                        (workedKamoku.KoteiCode = 980102) Or _
                                        (workedKamoku.KoteiCode = 980201) Or _
                                        (workedKamoku.KoteiCode = 980202) Then
                                        workedKamoku.PrintFlag = True
                                    Else
                                        workedKamoku.PrintFlag = False
                                    End If

                                    ' Votes 1, 3 and 5 open the income part of a section, and 2, 4
                                    ' and 6 open its expense part. Any other value is appended
                                    ' directly.
                                    Select Case workedKamoku.Votes

                                        Case 1, 3, 5

                                            ' Example: Votes 5 gives Int(2.5) = 2, which is
                                            ' Title(2). Votes 3 gives 1, and Votes 1 gives 0.
                                            tmpTitleIndex = CType((Int((workedKamoku.Votes) / 2)), Integer)
                                            ' With three titles the largest index is 2, so Votes
                                            ' 1, 3 and 5 always pass this guard. A failing index
                                            ' would skip only the current level.
                                            If tmpTitleIndex > (Title.Length() - 1) Then
                                                Continue For
                                            End If

                                            ' Adds the row held back from earlier, so it comes
                                            ' before any headers that this new row triggers.
                                            If tmpKamoku.Votes <> 0 Then
                                                _kamokuList.Add(tmpKamoku)
                                            End If
                                            ' The new row is held rather than added, so the
                                            ' headers appended below land in the list ahead of it.
                                            tmpKamoku = workedKamoku

                                            Dim tmpKamokuShoukei As New ClassKamoku.stKamoku

                                            ' Runs once, when Votes 3 follows the expense part of
                                            ' section one. It adds difference row 980000
                                            ' (KamokuCode -2, Votes 99), a spacer with no name,
                                            ' the Title(1) heading with Votes 9, and the income
                                            ' label.
                                            If ((workedKamoku.Votes = 3) And (CurrentSyubetu = 2)) Then

                                                tmpKamokuShoukei.KoteiCode = 980000
                                                tmpKamokuShoukei.KamokuCode = -2
                                                tmpKamokuShoukei.KamokuName = "事業活動資金収支差額(3)=(1)-(2)"
                                                tmpKamokuShoukei.PrintKamokuName = "事業活動資金収支差額" & " " & "(3)=(1)-(2)"
                                                tmpKamokuShoukei.ParentRecord = True
                                                tmpKamokuShoukei.KijunKamoku = 1
                                                tmpKamokuShoukei.Votes = 99
                                                tmpKamokuShoukei.PrintFlag = True

                                                _kamokuList.Add(tmpKamokuShoukei)

                                                ' Spacer row: both names are Nothing and Votes is 0.
                                                ' The other fields keep the values just set for the
                                                ' difference row.
                                                tmpKamokuShoukei.KoteiCode = 0
                                                tmpKamokuShoukei.KamokuCode = 0
                                                tmpKamokuShoukei.KamokuName = Nothing '"改行"
                                                tmpKamokuShoukei.PrintKamokuName = Nothing
                                                tmpKamokuShoukei.ParentRecord = True
                                                tmpKamokuShoukei.Votes = 0
                                                tmpKamokuShoukei.KijunKamoku = 1
                                                _kamokuList.Add(tmpKamokuShoukei)

                                                tmpKamokuShoukei.KoteiCode = 0
                                                tmpKamokuShoukei.KamokuCode = 0
                                                tmpKamokuShoukei.KamokuName = Title(1).TitleName
                                                tmpKamokuShoukei.PrintKamokuName = Title(1).TitleName
                                                tmpKamokuShoukei.ParentRecord = True
                                                tmpKamokuShoukei.KijunKamoku = 1
                                                tmpKamokuShoukei.Votes = 9
                                                tmpKamokuShoukei.PrintFlag = True
                                                _kamokuList.Add(tmpKamokuShoukei)

                                                tmpKamokuShoukei.KoteiCode = 0
                                                tmpKamokuShoukei.KamokuCode = 0
                                                tmpKamokuShoukei.KamokuName = "（収入の部）"
                                                tmpKamokuShoukei.PrintKamokuName = "（収入の部）"
                                                tmpKamokuShoukei.ParentRecord = True
                                                tmpKamokuShoukei.KijunKamoku = 1
                                                tmpKamokuShoukei.Votes = 0
                                                tmpKamokuShoukei.PrintFlag = True
                                                _kamokuList.Add(tmpKamokuShoukei)

                                                ' Moving to 3 stops this block from repeating for
                                                ' later Votes 3 rows.
                                                CurrentSyubetu = 3

                                            ElseIf ((workedKamoku.Votes = 5) And (CurrentSyubetu = 4)) Then


                                                ' Same pattern as the 980000 block, for the second
                                                ' section's difference row 980100, followed by the
                                                ' Title(2) heading.
                                                tmpKamokuShoukei.KoteiCode = 980100
                                                tmpKamokuShoukei.KamokuCode = -2
                                                tmpKamokuShoukei.KamokuName = "施設整備等資金収支差額(6)=(4)-(5)"
                                                tmpKamokuShoukei.PrintKamokuName = "施設整備等資金収支差額" & " " & "(6)=(4)-(5)"
                                                tmpKamokuShoukei.ParentRecord = True
                                                tmpKamokuShoukei.KijunKamoku = 1
                                                tmpKamokuShoukei.Votes = 99
                                                tmpKamokuShoukei.PrintFlag = True

                                                _kamokuList.Add(tmpKamokuShoukei)

                                                tmpKamokuShoukei.KoteiCode = 0
                                                tmpKamokuShoukei.KamokuCode = 0
                                                tmpKamokuShoukei.KamokuName = Nothing '"改行"
                                                tmpKamokuShoukei.PrintKamokuName = Nothing
                                                tmpKamokuShoukei.ParentRecord = True
                                                tmpKamokuShoukei.Votes = 0
                                                tmpKamokuShoukei.KijunKamoku = 1
                                                _kamokuList.Add(tmpKamokuShoukei)

                                                tmpKamokuShoukei.KoteiCode = 0
                                                tmpKamokuShoukei.KamokuCode = 0
                                                tmpKamokuShoukei.KamokuName = Title(2).TitleName
                                                tmpKamokuShoukei.PrintKamokuName = Title(2).TitleName
                                                tmpKamokuShoukei.ParentRecord = True
                                                tmpKamokuShoukei.KijunKamoku = 1
                                                tmpKamokuShoukei.Votes = 9
                                                tmpKamokuShoukei.PrintFlag = True
                                                _kamokuList.Add(tmpKamokuShoukei)

                                                tmpKamokuShoukei.KoteiCode = 0
                                                tmpKamokuShoukei.KamokuCode = 0
                                                tmpKamokuShoukei.KamokuName = "（収入の部）"
                                                tmpKamokuShoukei.PrintKamokuName = "（収入の部）"
                                                tmpKamokuShoukei.ParentRecord = True
                                                tmpKamokuShoukei.KijunKamoku = 1
                                                tmpKamokuShoukei.Votes = 0
                                                tmpKamokuShoukei.PrintFlag = True
                                                _kamokuList.Add(tmpKamokuShoukei)

                                                CurrentSyubetu = 5

                                            ElseIf (workedKamoku.Votes = 1) And (CurrentSyubetu = 0) Then


                                                ' The first section has no earlier section to close,
                                                ' so only the Title(0) heading and the income label
                                                ' are added, with no difference row or spacer.
                                                tmpKamokuShoukei.KoteiCode = 0
                                                tmpKamokuShoukei.KamokuCode = 0
                                                tmpKamokuShoukei.KamokuName = Title(0).TitleName
                                                tmpKamokuShoukei.PrintKamokuName = Title(0).TitleName
                                                tmpKamokuShoukei.ParentRecord = True
                                                tmpKamokuShoukei.KijunKamoku = 1
                                                tmpKamokuShoukei.Votes = 9
                                                tmpKamokuShoukei.PrintFlag = True
                                                _kamokuList.Add(tmpKamokuShoukei)

                                                tmpKamokuShoukei.KoteiCode = 0
                                                tmpKamokuShoukei.KamokuCode = 0
                                                tmpKamokuShoukei.KamokuName = "（収入の部）"
                                                tmpKamokuShoukei.PrintKamokuName = "（収入の部）"
                                                tmpKamokuShoukei.ParentRecord = True
                                                tmpKamokuShoukei.KijunKamoku = 1
                                                tmpKamokuShoukei.Votes = 0
                                                tmpKamokuShoukei.PrintFlag = True
                                                _kamokuList.Add(tmpKamokuShoukei)


                                                CurrentSyubetu = 1

                                            End If


                                        ' The same hold-and-flush step as above. On the first row
                                        ' of each expense part it adds a spacer and the expense
                                        ' label.
                                        Case 2, 4, 6

                                            If tmpKamoku.Votes <> 0 Then
                                                _kamokuList.Add(tmpKamoku)
                                            End If
                                            tmpKamoku = workedKamoku

                                            Dim tmpKamokuShoukei As New ClassKamoku.stKamoku

                                            ' Fires only when section one's income part has been
                                            ' reached. If Votes 1 never occurs, CurrentSyubetu
                                            ' stays 0, and none of the later header blocks run.
                                            If (workedKamoku.Votes = 2) And (CurrentSyubetu = 1) Then

                                                tmpKamokuShoukei.KoteiCode = 0
                                                tmpKamokuShoukei.KamokuCode = 0
                                                tmpKamokuShoukei.KamokuName = Nothing ' "改行"
                                                tmpKamokuShoukei.PrintKamokuName = Nothing
                                                tmpKamokuShoukei.ParentRecord = True
                                                tmpKamokuShoukei.KijunKamoku = 1
                                                tmpKamokuShoukei.Votes = 0
                                                _kamokuList.Add(tmpKamokuShoukei)

                                                tmpKamokuShoukei.KoteiCode = 0
                                                tmpKamokuShoukei.KamokuCode = 0
                                                tmpKamokuShoukei.KamokuName = "（支出の部）"
                                                tmpKamokuShoukei.PrintKamokuName = "（支出の部）"
                                                tmpKamokuShoukei.ParentRecord = True
                                                tmpKamokuShoukei.KijunKamoku = 1
                                                tmpKamokuShoukei.Votes = 0
                                                tmpKamokuShoukei.PrintFlag = True
                                                _kamokuList.Add(tmpKamokuShoukei)

                                                ' From here, a Votes 3 row triggers the block that
                                                ' closes section one.
                                                CurrentSyubetu = 2

                                            ElseIf (workedKamoku.Votes = 4) And (CurrentSyubetu = 3) Then

                                                tmpKamokuShoukei.KoteiCode = 0
                                                tmpKamokuShoukei.KamokuCode = 0
                                                tmpKamokuShoukei.KamokuName = Nothing ' "改行"
                                                tmpKamokuShoukei.PrintKamokuName = Nothing
                                                tmpKamokuShoukei.ParentRecord = True
                                                tmpKamokuShoukei.KijunKamoku = 1
                                                tmpKamokuShoukei.Votes = 0
                                                _kamokuList.Add(tmpKamokuShoukei)

                                                tmpKamokuShoukei.KoteiCode = 0
                                                tmpKamokuShoukei.KamokuCode = 0
                                                tmpKamokuShoukei.KamokuName = "（支出の部）"
                                                tmpKamokuShoukei.PrintKamokuName = "（支出の部）"
                                                tmpKamokuShoukei.ParentRecord = True
                                                tmpKamokuShoukei.KijunKamoku = 1
                                                tmpKamokuShoukei.Votes = 0
                                                tmpKamokuShoukei.PrintFlag = True
                                                _kamokuList.Add(tmpKamokuShoukei)

                                                CurrentSyubetu = 4

                                            ElseIf (workedKamoku.Votes = 6) And (CurrentSyubetu = 5) Then

                                                tmpKamokuShoukei.KoteiCode = 0
                                                tmpKamokuShoukei.KamokuCode = 0
                                                tmpKamokuShoukei.KamokuName = Nothing  '"改行"
                                                tmpKamokuShoukei.PrintKamokuName = Nothing
                                                tmpKamokuShoukei.ParentRecord = True
                                                tmpKamokuShoukei.KijunKamoku = 1
                                                tmpKamokuShoukei.Votes = 0
                                                _kamokuList.Add(tmpKamokuShoukei)

                                                tmpKamokuShoukei.KoteiCode = 0
                                                tmpKamokuShoukei.KamokuCode = 0
                                                tmpKamokuShoukei.KamokuName = "（支出の部）"
                                                tmpKamokuShoukei.PrintKamokuName = "（支出の部）"
                                                tmpKamokuShoukei.ParentRecord = True
                                                tmpKamokuShoukei.KijunKamoku = 1
                                                tmpKamokuShoukei.Votes = 0
                                                tmpKamokuShoukei.PrintFlag = True
                                                _kamokuList.Add(tmpKamokuShoukei)

                                                CurrentSyubetu = 6

                                            End If
                                        ' Rows with Votes outside 1 to 6, such as deeper accounts
                                        ' with 0, are added immediately and not held. They can
                                        ' therefore appear ahead of a row that is still held in
                                        ' tmpKamoku.
                                        Case Else
                                            _kamokuList.Add(workedKamoku)

                                    End Select

                                Else

                                    '「基準表示」かつ、「非基準科目」のレコードは表示しない

                                End If

                            End If

                        Next

                        ' Moves on only after all eight levels of the current record have been
                        ' handled.
                        tmpRecordset.MoveNext()

                    End While

                    ' Flushes the last held row, which no later row can push into the list.
                    If tmpKamoku.Votes <> 0 Then
                        _kamokuList.Add(tmpKamoku)
                    End If

                Catch ex As Exception
                    ' Only the message is written out. Rows added before the failure stay in the
                    ' list, and construction continues with the closing rows.
                    Console.Write(ex.Message)
                End Try


                ' Puts the cursor at the first row for the parameterless GetKamoku.
                _currentPos = 0

            Finally
                tmpRecordset.Close()

            End Try


            ' Appends the fixed closing rows in this order: 980200, 980300, 980350, 980400,
            ' 980401, 980402. Each one is added only if an active account with that code exists
            ' for the business type.
            Try

                ' Filter narrows the master recordset to one code, and EOF = False means a
                ' matching active account exists. Example: if no active row has 固定コード 980200, the
                ' difference row for the third section is left out.
                tmpKamokuMasterRecordset.Filter = "固定コード = " & 980200
                If tmpKamokuMasterRecordset.EOF = False Then
                    ' workedKamoku is reused here, and only the fields assigned in each block are
                    ' set for that closing row.
                    workedKamoku.KoteiCode = 980200
                    workedKamoku.KamokuCode = -2
                    workedKamoku.KamokuName = "その他の活動資金収支差額(9)=(7)-(8)"
                    workedKamoku.PrintKamokuName = "その他の活動資金収支差額" & " " & "(9)=(7)-(8)"
                    workedKamoku.Syubetu = 0
                    workedKamoku.ParentRecord = True
                    workedKamoku.KijunKamoku = 1
                    workedKamoku.Votes = 99
                    workedKamoku.PrintFlag = True
                    _kamokuList.Add(workedKamoku)
                End If

                ' Unlike the difference rows, this row and 980350 use KamokuCode 0, Votes 0 and
                ' ParentRecord False.
                tmpKamokuMasterRecordset.Filter = "固定コード = " & 980300
                If tmpKamokuMasterRecordset.EOF = False Then
                    workedKamoku.KoteiCode = 980300
                    workedKamoku.KamokuCode = 0
                    workedKamoku.KamokuName = "予備費支出(10)"
                    workedKamoku.PrintKamokuName = "予備費支出" & " " & "(10)"
                    workedKamoku.Syubetu = 0
                    workedKamoku.ParentRecord = False
                    workedKamoku.KijunKamoku = 1
                    workedKamoku.Votes = 0
                    workedKamoku.PrintFlag = True
                    _kamokuList.Add(workedKamoku)
                End If

                tmpKamokuMasterRecordset.Filter = "固定コード = " & 980350
                If tmpKamokuMasterRecordset.EOF = False Then
                    workedKamoku.KoteiCode = 980350
                    workedKamoku.KamokuCode = 0
                    workedKamoku.KamokuName = "予備費から振替"
                    workedKamoku.PrintKamokuName = "予備費から振替"
                    ' 980350 is the only closing row with 種別 set to 1.
                    workedKamoku.Syubetu = 1
                    workedKamoku.ParentRecord = False
                    workedKamoku.KijunKamoku = 1
                    workedKamoku.Votes = 0
                    workedKamoku.PrintFlag = True
                    _kamokuList.Add(workedKamoku)
                End If


                ' The total row for the period. It is marked like the other difference rows, with
                ' KamokuCode -2, Votes 99 and ParentRecord True.
                tmpKamokuMasterRecordset.Filter = "固定コード = " & 980400
                If tmpKamokuMasterRecordset.EOF = False Then
                    workedKamoku.KoteiCode = 980400
                    workedKamoku.KamokuCode = -2
                    workedKamoku.KamokuName = "当期資金収支差額合計(11)=(3)+(6)+(9)-(10)"
                    workedKamoku.PrintKamokuName = "当期資金収支差額合計" & " " & "(11)=(3)+(6)+(9)-(10)"
                    workedKamoku.Syubetu = 0
                    workedKamoku.ParentRecord = True
                    workedKamoku.KijunKamoku = 1
                    workedKamoku.Votes = 99
                    workedKamoku.PrintFlag = True
                    _kamokuList.Add(workedKamoku)
                End If

                ' This block and the next also set SyoriKubun to 0 explicitly.
                tmpKamokuMasterRecordset.Filter = "固定コード = " & 980401
                If tmpKamokuMasterRecordset.EOF = False Then
                    workedKamoku.KoteiCode = 980401
                    workedKamoku.KamokuCode = 0
                    workedKamoku.Syubetu = 0
                    workedKamoku.KamokuName = "前期末支払資金残高(12)"
                    workedKamoku.PrintKamokuName = "前期末支払資金残高" & " " & "(12)"
                    workedKamoku.SyoriKubun = 0
                    workedKamoku.ParentRecord = False
                    workedKamoku.KijunKamoku = 1
                    workedKamoku.Votes = 0
                    workedKamoku.PrintFlag = True
                    _kamokuList.Add(workedKamoku)
                End If


                ' The last row of the list. It is added only when the master recordset has code
                ' 980402.
                tmpKamokuMasterRecordset.Filter = "固定コード = " & 980402
                If tmpKamokuMasterRecordset.EOF = False Then
                    workedKamoku.KoteiCode = 980402
                    workedKamoku.KamokuCode = -2
                    workedKamoku.Syubetu = 0
                    workedKamoku.KamokuName = "当期末支払資金残高(11)+(12)"
                    workedKamoku.PrintKamokuName = "当期末支払資金残高" & " " & "(11)+(12)"
                    workedKamoku.SyoriKubun = 0
                    workedKamoku.ParentRecord = True
                    workedKamoku.KijunKamoku = 1
                    workedKamoku.Votes = 99
                    workedKamoku.PrintFlag = True
                    _kamokuList.Add(workedKamoku)
                End If

            Catch ex As Exception
                ' A failure here keeps the closing rows already appended and skips the rest.
                Console.Write(ex.Message)
            End Try

        Finally
            ' Closes the master recordset in every case that reaches the outer Try.
            tmpKamokuMasterRecordset.Close()

        End Try


    End Sub


    ''' <summary>
    ''' Exposes the backing ArrayList itself, so changes made through List change what GetKamoku,
    ''' FindKamoku and Count see.
    ''' </summary>
    Public Property List() As IList
        Get
            Return _kamokuList
        End Get
        Set(ByVal Value As IList)
            ' The value must be an ArrayList or Nothing for the CType conversion to succeed. The
            ' cursor in _currentPos is not reset.
            _kamokuList = CType(Value, ArrayList)
        End Set
    End Property


    ''' <summary>
    ''' A linear scan that returns the first row whose KoteiCode matches, or a new empty stKamoku if
    ''' none does. Example: FindKamoku(0) returns the first inserted header or spacer row, because
    ''' those rows use fixed code 0.
    ''' </summary>
    Public Function FindKamoku(ByVal KoteiCode As Integer) As ClassKamoku.stKamoku

        Dim intLoop As Integer

        FindKamoku = New ClassKamoku.stKamoku

        For intLoop = 0 To _kamokuList.Count - 1
            ' The list element is read late-bound. Reading KoteiCode fails for an element that has
            ' no such member.
            If KoteiCode = _kamokuList(intLoop).KoteiCode Then
                FindKamoku = CType(_kamokuList(intLoop), ClassKamoku.stKamoku)
                Exit For
            End If
        Next

    End Function


    ''' <summary>
    ''' Returns the row at the cursor and moves the cursor forward by one. Past the end, the
    ''' indexing error is swallowed, and a new empty stKamoku is returned without moving the cursor.
    ''' </summary>
    Public ReadOnly Property GetKamoku() As ClassKamoku.stKamoku
        Get
            GetKamoku = New ClassKamoku.stKamoku
            Try
                GetKamoku = CType(_kamokuList(_currentPos), ClassKamoku.stKamoku)
                _currentPos = _currentPos + 1
            Catch
            End Try

        End Get
    End Property


    ''' <summary>
    ''' Returns the row at a zero-based Index and does not touch the cursor. For an index outside 0
    ''' to Count - 1 it returns a new empty stKamoku.
    ''' </summary>
    Public ReadOnly Property GetKamoku(ByVal Index As Integer) As ClassKamoku.stKamoku
        Get

            GetKamoku = New ClassKamoku.stKamoku
            Try
                GetKamoku = CType(_kamokuList(Index), ClassKamoku.stKamoku)
            Catch
            End Try

        End Get
    End Property


    ''' <summary>
    ''' Includes the inserted header, spacer, difference and closing rows as well as the account
    ''' rows.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Count = _kamokuList.Count
        End Get
    End Property


    ''' <summary>
    ''' Reads or moves the cursor used by the parameterless GetKamoku. The value is not checked, so
    ''' an out-of-range position only makes the next reads return empty rows.
    ''' </summary>
    Public Property Index() As Integer
        Get
            Index = _currentPos
        End Get
        Set(ByVal Value As Integer)
            _currentPos = Value
        End Set
    End Property

End Class
