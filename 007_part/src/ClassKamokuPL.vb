''' <summary>
''' Builds the whole item list when constructed; list order is layout order. Headings and
''' subheadings are added items with negative 固定コード.
''' </summary>
Public Class ClassKamokuPL
    ''' <summary>
    ''' Pairs a heading number with the heading text shown as a section title. Lookups go by array
    ''' position, not by TitleNo. In the table below each entry's TitleNo equals its index.
    ''' </summary>
    Private Structure stTitle
        Public TitleNo As Integer
        Public TitleName As String

        ''' <summary>
        ''' Both fields are set together, so an entry never has a number without its text.
        ''' </summary>
        Sub New(ByVal _titleNo As Integer, ByVal _titleName As String)
            TitleNo = _titleNo
            TitleName = _titleName
        End Sub
    End Structure
    ''' <summary>
    ''' Indexed by Int(月次事業_集計先 / 2) for the odd values 1, 3 and 5.
    ''' </summary>
    Private Title() As stTitle = {New stTitle(0, "＜サービス活動増減の部＞"), _
                                  New stTitle(1, "＜サービス活動外増減の部＞"), _
                                  New stTitle(2, "＜特別増減の部＞"), _
                                  New stTitle(3, "＜繰越活動増減差額の部＞")}
    ''' <summary>
    ''' Holds boxed ClassKamoku.stKamoku values in the order they are laid out: tree items, section
    ''' totals, headings, subheadings and the summary lines appended after the tree. The constructor
    ''' is the only code here that adds to it, and the List setter can replace it whole.
    ''' </summary>
    Private _kamokuList As New ArrayList()
    ''' <summary>
    ''' The next position the parameterless GetKamoku reads. Index exposes it, and the constructor
    ''' sets it back to 0 once the list is built.
    ''' </summary>
    Private _currentPos As Integer = 0
    ''' <summary>
    ''' Everything is built in this constructor, in two phases that share one lookup recordset,
    ''' RSCommon. First it walks the account tree row by row and lays out sections with headings and
    ''' held totals. Then it appends a fixed series of summary lines, each with its child accounts.
    ''' Mode decides which tree items and which child accounts are kept. Headings, subheadings and
    ''' fixed lines are added in every mode.
    ''' </summary>
    Public Sub New(ByVal KeiriKubun As Integer, ByVal Mode As ClassKamoku.KamokuListMode)
        ' One slot per tree level: 0 for the top copy of M_科目, and 1 to 7 for M_科目_1 to M_科目_7.
        ' The For loop runs over this array's bounds, so its length must match the number of
        ' joined levels. Each slot keeps the 固定コード last added at that level.
        Dim TitleIndex() As Integer = {-1, -1, -1, -1, -1, -1, -1, -1}        '大区分１〜４、中区分５〜７
        ' stTmp holds the current section's own item until it can be placed as the section's
        ' closing line. Votes 0 means nothing is pending.
        Dim stTmp As New ClassKamoku.stKamoku()

        ' The cursor is set to MousePoint_1 for the whole load and set back to MousePoint_0 in the
        ' outermost Finally, however the constructor exits.
        Cursor.Current = MousePoint_1

        ' Errors while opening the recordsets are not caught here and reach the caller. Per-row
        ' errors and errors in the summary part are only written to the console.
        Try
            ' Holds a column name, not a value. It is placed into the SELECT list of all eight
            ' levels and read back later as ObjName & CustomCode, so both uses name the same
            ' column.
            Dim CustomCode As String
            ' SelectedTaxCode picks which tax column is read into ZeiKubun: 1 selects the 本則
            ' column, 2 the 簡易 column, and any other value the plain one. The name is spliced into
            ' the SELECT and used again as a field name when each level is read.
            Select Case SelectedTaxCode
                Case 1
                    CustomCode = "本則消費税区分"
                Case 2
                    CustomCode = "簡易消費税区分"
                Case Else
                    CustomCode = "消費税区分"
            End Select
            '2014/12/05〜**************　ここから
            Dim sbSearchFixedCode As New System.Text.StringBuilder
            ' This query loads every in-use account of BusinessType, with no join and no order. It
            ' is never walked in order. It serves only as a lookup table for the fixed heading and
            ' summary lines, each found by its 固定コード.
            sbSearchFixedCode.AppendLine("SELECT")
            sbSearchFixedCode.AppendLine("  固定コード,")
            sbSearchFixedCode.AppendLine("  科目コード,")
            sbSearchFixedCode.AppendLine("  科目名,")
            sbSearchFixedCode.AppendLine("  印刷科目名,")
            sbSearchFixedCode.AppendLine("  種別,")
            sbSearchFixedCode.AppendLine("  処理区分,")
            sbSearchFixedCode.AppendLine("  親レコード,")
            sbSearchFixedCode.AppendLine("  基準科目")
            sbSearchFixedCode.AppendLine("FROM")
            sbSearchFixedCode.AppendLine("  M_科目")
            sbSearchFixedCode.AppendLine("WHERE")
            ' The tree query and the three child queries below use the same BusinessType filter,
            ' so every line in the list comes from one 事業区分.
            sbSearchFixedCode.AppendLine("  事業区分 = " & BusinessType.ToString)
            ' A fixed line whose row is not in use is never loaded. Its lookup later ends on EOF,
            ' and that line is left out of the list.
            sbSearchFixedCode.AppendLine("  AND 使用 = True")

            ' RSCommon stays open through both phases and is closed only in the Finally that ends
            ' them, so every lookup below reuses it.
            Dim RSCommon As New ADODB.Recordset
            ' A client-side cursor lets the Optimize property build a local index on 固定コード. Every
            ' fixed line below is looked up on that field.
            RSCommon.CursorLocation = ADODB.CursorLocationEnum.adUseClient

            ' A keyset cursor opened read-only: rows are searched again and again, but nothing is
            ' written back.
            RSCommon.Open(sbSearchFixedCode.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

            RSCommon.Fields("固定コード").Properties("Optimize").Value = True

            Try
                '2014/12/05
                Dim sbSQL As New System.Text.StringBuilder()
                ' Each of the eight levels in this query returns the same set of columns, prefixed
                ' by its table alias.
                sbSQL.AppendLine("SELECT")
                ' Every joined copy of M_科目 returns the same columns, so the loop can read any
                ' level by putting ObjName in front of the column name. The eight column lists
                ' must stay in step.
                sbSQL.AppendLine("  M_科目.月次事業_集計先,")
                ' Level 0 is the top item of each path, the row that carries the section value in
                ' 月次事業_集計先 and is filtered in the WHERE clause.
                sbSQL.AppendLine("  M_科目.固定コード,")
                sbSQL.AppendLine("  M_科目.科目コード,")
                sbSQL.AppendLine("  M_科目.種別,")
                sbSQL.AppendLine("  M_科目.科目名,")
                sbSQL.AppendLine("  M_科目.印刷科目名,")
                sbSQL.AppendLine("  M_科目.処理区分,")
                sbSQL.AppendLine("  M_科目.親レコード,")
                sbSQL.AppendLine("  M_科目.集計先コード,")

                sbSQL.AppendLine("  M_科目.事業集計先コード,")
                ' CustomCode is spliced in here and in each of the seven levels below. The loop
                ' later reads it with the same alias prefix.
                sbSQL.AppendLine("  M_科目." & CustomCode & ",")
                sbSQL.AppendLine("  M_科目.基準科目,")
                sbSQL.AppendLine("  M_科目.月次事業_集計先,")

                ' Level 1 is a direct child of the top item. It is never null on a returned row,
                ' because its join is INNER.
                sbSQL.AppendLine("  M_科目_1.固定コード,")
                sbSQL.AppendLine("  M_科目_1.科目コード,")
                sbSQL.AppendLine("  M_科目_1.種別,")
                sbSQL.AppendLine("  M_科目_1.科目名,")
                sbSQL.AppendLine("  M_科目_1.印刷科目名,")
                sbSQL.AppendLine("  M_科目_1.処理区分,")
                sbSQL.AppendLine("  M_科目_1.親レコード,")
                sbSQL.AppendLine("  M_科目_1.集計先コード,")

                sbSQL.AppendLine("  M_科目_1.事業集計先コード,")
                sbSQL.AppendLine("  M_科目_1." & CustomCode & ",")
                sbSQL.AppendLine("  M_科目_1.基準科目,")
                sbSQL.AppendLine("  M_科目_1.月次事業_集計先,")

                sbSQL.AppendLine("  M_科目_2.固定コード,")
                sbSQL.AppendLine("  M_科目_2.科目コード,")
                sbSQL.AppendLine("  M_科目_2.種別,")
                sbSQL.AppendLine("  M_科目_2.科目名,")
                sbSQL.AppendLine("  M_科目_2.印刷科目名,")
                sbSQL.AppendLine("  M_科目_2.処理区分,")
                sbSQL.AppendLine("  M_科目_2.親レコード,")
                sbSQL.AppendLine("  M_科目_2.集計先コード,")

                sbSQL.AppendLine("  M_科目_2.事業集計先コード,")
                sbSQL.AppendLine("  M_科目_2." & CustomCode & ",")
                sbSQL.AppendLine("  M_科目_2.基準科目,")
                sbSQL.AppendLine("  M_科目_2.月次事業_集計先,")

                ' Columns are read by their alias-qualified name, so 種別 coming first in this level
                ' changes nothing.
                sbSQL.AppendLine("  M_科目_3.種別,")
                sbSQL.AppendLine("  M_科目_3.固定コード,")
                sbSQL.AppendLine("  M_科目_3.科目コード,")
                sbSQL.AppendLine("  M_科目_3.科目名,")
                sbSQL.AppendLine("  M_科目_3.印刷科目名,")
                sbSQL.AppendLine("  M_科目_3.処理区分,")
                sbSQL.AppendLine("  M_科目_3.親レコード,")
                sbSQL.AppendLine("  M_科目_3.集計先コード,")

                sbSQL.AppendLine("  M_科目_3.事業集計先コード,")
                sbSQL.AppendLine("  M_科目_3." & CustomCode & ",")
                sbSQL.AppendLine("  M_科目_3.基準科目,")
                sbSQL.AppendLine("  M_科目_3.月次事業_集計先,")

                sbSQL.AppendLine("  M_科目_4.固定コード,")
                sbSQL.AppendLine("  M_科目_4.科目コード,")
                sbSQL.AppendLine("  M_科目_4.種別,")
                sbSQL.AppendLine("  M_科目_4.科目名,")
                sbSQL.AppendLine("  M_科目_4.印刷科目名,")
                sbSQL.AppendLine("  M_科目_4.処理区分,")
                sbSQL.AppendLine("  M_科目_4.親レコード,")
                sbSQL.AppendLine("  M_科目_4.集計先コード,")

                sbSQL.AppendLine("  M_科目_4.事業集計先コード,")
                sbSQL.AppendLine("  M_科目_4." & CustomCode & ",")
                sbSQL.AppendLine("  M_科目_4.基準科目,")
                sbSQL.AppendLine("  M_科目_4.月次事業_集計先,")

                sbSQL.AppendLine("  M_科目_5.固定コード,")
                sbSQL.AppendLine("  M_科目_5.科目コード,")
                sbSQL.AppendLine("  M_科目_5.種別,")
                sbSQL.AppendLine("  M_科目_5.科目名,")
                sbSQL.AppendLine("  M_科目_5.印刷科目名,")
                sbSQL.AppendLine("  M_科目_5.処理区分,")
                sbSQL.AppendLine("  M_科目_5.親レコード,")
                sbSQL.AppendLine("  M_科目_5.集計先コード,")

                sbSQL.AppendLine("  M_科目_5.事業集計先コード,")
                sbSQL.AppendLine("  M_科目_5." & CustomCode & ",")
                sbSQL.AppendLine("  M_科目_5.基準科目,")
                sbSQL.AppendLine("  M_科目_5.月次事業_集計先,")

                sbSQL.AppendLine("  M_科目_6.固定コード,")
                sbSQL.AppendLine("  M_科目_6.科目コード,")
                sbSQL.AppendLine("  M_科目_6.種別,")
                sbSQL.AppendLine("  M_科目_6.科目名,")
                sbSQL.AppendLine("  M_科目_6.印刷科目名,")
                sbSQL.AppendLine("  M_科目_6.処理区分,")
                sbSQL.AppendLine("  M_科目_6.親レコード,")
                sbSQL.AppendLine("  M_科目_6.集計先コード,")

                sbSQL.AppendLine("  M_科目_6.事業集計先コード,")
                sbSQL.AppendLine("  M_科目_6." & CustomCode & ",")
                sbSQL.AppendLine("  M_科目_6.基準科目,")
                sbSQL.AppendLine("  M_科目_6.月次事業_集計先,")

                sbSQL.AppendLine("  M_科目_7.固定コード,")
                sbSQL.AppendLine("  M_科目_7.科目コード,")
                sbSQL.AppendLine("  M_科目_7.種別,")
                sbSQL.AppendLine("  M_科目_7.科目名,")
                sbSQL.AppendLine("  M_科目_7.印刷科目名,")
                sbSQL.AppendLine("  M_科目_7.処理区分,")
                sbSQL.AppendLine("  M_科目_7.親レコード,")
                sbSQL.AppendLine("  M_科目_7.集計先コード,")

                sbSQL.AppendLine("  M_科目_7.事業集計先コード,")
                sbSQL.AppendLine("  M_科目_7." & CustomCode & ",")
                sbSQL.AppendLine("  M_科目_7.基準科目,")
                sbSQL.AppendLine("  M_科目_7.月次事業_集計先")

                sbSQL.AppendLine("FROM")
                ' Each of the six opening parentheses closes at the end of one of the first six
                ' JOIN lines, so the joins nest from the innermost outward.
                sbSQL.AppendLine("  ((((((M_科目")
                ' The INNER JOIN on the first child drops any top-level item that has no child in
                ' the same 事業区分. Each further level is a LEFT JOIN from 事業集計先コード to the parent's
                ' 固定コード, so at most seven levels below the top are loaded.
                sbSQL.AppendLine("  INNER JOIN M_科目 AS M_科目_1 ON (M_科目.固定コード = M_科目_1.事業集計先コード) AND (M_科目.事業区分 = M_科目_1.事業区分))")
                ' Each join also requires the parent's 事業区分, so a child from another business type
                ' never attaches to a parent.
                sbSQL.AppendLine("  LEFT JOIN M_科目 AS M_科目_2 ON (M_科目_1.固定コード = M_科目_2.事業集計先コード) AND (M_科目_1.事業区分 = M_科目_2.事業区分))")
                sbSQL.AppendLine("  LEFT JOIN M_科目 AS M_科目_3 ON (M_科目_2.固定コード = M_科目_3.事業集計先コード) AND (M_科目_2.事業区分 = M_科目_3.事業区分))")
                sbSQL.AppendLine("  LEFT JOIN M_科目 AS M_科目_4 ON (M_科目_3.固定コード = M_科目_4.事業集計先コード) AND (M_科目_3.事業区分 = M_科目_4.事業区分))")
                sbSQL.AppendLine("  LEFT JOIN M_科目 AS M_科目_5 ON (M_科目_4.固定コード = M_科目_5.事業集計先コード) AND (M_科目_4.事業区分 = M_科目_5.事業区分))")
                sbSQL.AppendLine("  LEFT JOIN M_科目 AS M_科目_6 ON (M_科目_5.固定コード = M_科目_6.事業集計先コード) AND (M_科目_5.事業区分 = M_科目_6.事業区分))")
                sbSQL.AppendLine("  LEFT JOIN M_科目 AS M_科目_7 ON (M_科目_6.固定コード = M_科目_7.事業集計先コード) AND (M_科目_6.事業区分 = M_科目_7.事業区分)")
                sbSQL.AppendLine("WHERE")
                ' Only the top copy of M_科目 is filtered here. Levels 1 to 7 are limited by the
                ' join conditions alone, not by 使用 or 月次事業_集計先.
                sbSQL.AppendLine("  M_科目.事業区分 = " & BusinessType.ToString)
                sbSQL.AppendLine("  AND M_科目.使用 <> False")
                ' A top-level item with 月次事業_集計先 of 0, negative or null is left out, and its whole
                ' subtree with it.
                sbSQL.AppendLine("  AND M_科目.月次事業_集計先 > 0")
                ' Sections are ordered by 月次事業_集計先, then by display code at each level. The repeat
                ' check in the loop depends on this order.
                sbSQL.AppendLine("ORDER BY")
                sbSQL.AppendLine("  M_科目.月次事業_集計先,")
                sbSQL.AppendLine("  M_科目.表示コード,")
                sbSQL.AppendLine("  M_科目_1.表示コード,")
                sbSQL.AppendLine("  M_科目_2.表示コード,")
                sbSQL.AppendLine("  M_科目_3.表示コード,")
                sbSQL.AppendLine("  M_科目_4.表示コード,")
                sbSQL.AppendLine("  M_科目_5.表示コード,")
                sbSQL.AppendLine("  M_科目_6.表示コード,")
                sbSQL.AppendLine("  M_科目_7.表示コード")

                ' RS is read once from start to end. It is closed in the Finally below, even if
                ' the loop throws.
                Dim RS As New ADODB.Recordset

                ' A forward-only cursor is enough, because the loop only moves on with MoveNext
                ' and never searches.
                RS.Open(sbSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                ' SQL holds the find criterion passed to ADOFindFirst, such as "固定コード = " followed
                ' by a code. It is rebuilt before each lookup.
                Dim SQL As String
                Try
                    ' pos runs from 0 to 7 and picks which alias's columns the current pass reads.
                    Dim pos As Integer
                    ' Each row is one path from a top-level item down through up to seven levels
                    ' of children. TitleIndex keeps, for each level, the 固定コード added last. Rows
                    ' are sorted by display code at every level, so a parent repeats on
                    ' consecutive rows and is added only on the first of them. The -1 start makes
                    ' the first row add every level it has.
                    Do Until RS.EOF
                        Try
                            ' Worked example, with levels written as codes: row (A, B, C) adds A,
                            ' B and C. The next row, (A, B, D), finds A and B equal to
                            ' TitleIndex(0) and TitleIndex(1), so it adds only D. A row (A, E,
                            ' null) adds E and then jumps to Continue_Do at level 2.
                            For pos = LBound(TitleIndex) To UBound(TitleIndex)
                                ' A fresh struct is made for every level, so no field of the
                                ' previous level's item carries over.
                                Dim TmpKamoku As New ClassKamoku.stKamoku()

                                ' Set below only when this level's code differs from the previous
                                ' row's. It serves both as the add-or-skip flag and as the column
                                ' prefix.
                                Dim ObjName As String = ""
                                Select Case pos
                                    Case 0
                                        ' At the first null level the rest of the row is skipped.
                                        ' In the LEFT JOIN chain every deeper level is then null
                                        ' as well.
                                        If IsDBNull(RS.Fields("M_科目.固定コード").Value) Then
                                            ' GoTo leaves both the For and the inner Try and lands
                                            ' on MoveNext. The deeper levels of this row are
                                            ' neither read nor recorded in TitleIndex.
                                            GoTo Continue_Do
                                        Else
                                            ' Compares the row's code with the one last recorded
                                            ' at this level. Deeper slots of TitleIndex are not
                                            ' cleared when a code here changes, so each child is
                                            ' judged only by its own code.
                                            If CInt(RS.Fields("M_科目.固定コード").Value) = TitleIndex(pos) Then
                                            Else
                                                ObjName = "M_科目."
                                                ' The new code is recorded before the mode filter
                                                ' runs. An item that the filter rejects is therefore
                                                ' still treated as seen on later rows.
                                                TitleIndex(pos) = RS.Fields("M_科目.固定コード").Value
                                            End If
                                        End If
                                    ' Levels 1 to 7 repeat the level-0 steps, each with its own
                                    ' alias prefix.
                                    Case 1
                                        If IsDBNull(RS.Fields("M_科目_1.固定コード").Value) Then
                                            GoTo Continue_Do
                                        Else
                                            If CInt(RS.Fields("M_科目_1.固定コード").Value) = TitleIndex(pos) Then
                                            Else
                                                ObjName = "M_科目_1."
                                                TitleIndex(pos) = RS.Fields("M_科目_1.固定コード").Value
                                            End If
                                        End If
                                    Case 2
                                        If IsDBNull(RS.Fields("M_科目_2.固定コード").Value) Then
                                            GoTo Continue_Do
                                        Else
                                            If CInt(RS.Fields("M_科目_2.固定コード").Value) = TitleIndex(pos) Then
                                            Else
                                                ObjName = "M_科目_2."
                                                TitleIndex(pos) = RS.Fields("M_科目_2.固定コード").Value
                                            End If
                                        End If
                                    Case 3
                                        If IsDBNull(RS.Fields("M_科目_3.固定コード").Value) Then
                                            GoTo Continue_Do
                                        Else
                                            If CInt(RS.Fields("M_科目_3.固定コード").Value) = TitleIndex(pos) Then
                                            Else
                                                ObjName = "M_科目_3."
                                                TitleIndex(pos) = RS.Fields("M_科目_3.固定コード").Value
                                            End If
                                        End If
                                    Case 4
                                        If IsDBNull(RS.Fields("M_科目_4.固定コード").Value) Then
                                            GoTo Continue_Do
                                        Else
                                            If CInt(RS.Fields("M_科目_4.固定コード").Value) = TitleIndex(pos) Then
                                            Else
                                                ObjName = "M_科目_4."
                                                TitleIndex(pos) = RS.Fields("M_科目_4.固定コード").Value
                                            End If
                                        End If
                                    Case 5
                                        If IsDBNull(RS.Fields("M_科目_5.固定コード").Value) Then
                                            GoTo Continue_Do
                                        Else
                                            If CInt(RS.Fields("M_科目_5.固定コード").Value) = TitleIndex(pos) Then
                                            Else
                                                ObjName = "M_科目_5."
                                                TitleIndex(pos) = RS.Fields("M_科目_5.固定コード").Value
                                            End If
                                        End If
                                    Case 6
                                        If IsDBNull(RS.Fields("M_科目_6.固定コード").Value) Then
                                            GoTo Continue_Do
                                        Else
                                            If CInt(RS.Fields("M_科目_6.固定コード").Value) = TitleIndex(pos) Then
                                            Else
                                                ObjName = "M_科目_6."
                                                TitleIndex(pos) = RS.Fields("M_科目_6.固定コード").Value
                                            End If
                                        End If
                                    ' Level 7 is the deepest alias in the query, so no level
                                    ' beyond it is ever read.
                                    Case 7
                                        If IsDBNull(RS.Fields("M_科目_7.固定コード").Value) Then
                                            GoTo Continue_Do
                                        Else
                                            If CInt(RS.Fields("M_科目_7.固定コード").Value) = TitleIndex(pos) Then
                                            Else
                                                ObjName = "M_科目_7."
                                                TitleIndex(pos) = RS.Fields("M_科目_7.固定コード").Value
                                            End If
                                        End If
                                End Select

                                ' An empty ObjName means this level repeats the previous row and
                                ' is not added again. Deeper levels of the same row are still
                                ' checked.
                                If ObjName = "" Then
                                Else
                                    ' Stays False unless the mode test below admits this level's
                                    ' item.
                                    Dim flg As Boolean = False
                                    ' The mode filter runs after TitleIndex is updated, so a
                                    ' parent that is filtered out is not added but its children
                                    ' still are. Kijun keeps items with a nonzero 基準科目. Input
                                    ' keeps leaf items (親レコード False) whose 科目コード is numeric. None
                                    ' and any other mode keep everything.
                                    Select Case Mode
                                        Case ClassKamoku.KamokuListMode.Kijun
                                            ' A null 基準科目 counts as 0, so Kijun mode leaves that
                                            ' item out.
                                            If If(IsDBNull(RS.Fields(ObjName & "基準科目").Value) = True, 0, CInt(RS.Fields(ObjName & "基準科目").Value)) <> 0 Then
                                                flg = True
                                            End If
                                        Case ClassKamoku.KamokuListMode.Input
                                            ' CBool on a null 親レコード throws. The row's Catch then
                                            ' drops the remaining levels of that row.
                                            If CBool(RS.Fields(ObjName & "親レコード").Value) = False AndAlso IsNumeric(RS.Fields(ObjName & "科目コード").Value) Then
                                                ' Both tests must pass, so a parent record or an
                                                ' item with a non-numeric code is skipped.
                                                flg = True
                                            End If
                                        ' None lands here along with any mode not listed, and
                                        ' every item is kept.
                                        Case Else
                                            flg = True
                                    End Select

                                    ' When flg is False, TmpKamoku is dropped before the Votes
                                    ' switch. A section item with Votes 1 to 6 is then neither
                                    ' held nor headed, and its section gets no heading, subheading
                                    ' or total line.
                                    If flg Then
                                        With TmpKamoku
                                            .PrintFlag = False
                                            ' Null numeric columns become 0. Null names become
                                            ' empty strings through ToString.
                                            .KoteiCode = If(IsDBNull(RS.Fields(ObjName & "固定コード").Value) = True, 0, CInt(RS.Fields(ObjName & "固定コード").Value))
                                            ' CInt throws on a 科目コード that is not numeric, and the
                                            ' row's Catch then drops the rest of that row. Input
                                            ' mode admits only numeric codes, so only the other
                                            ' modes can reach that case.
                                            .KamokuCode = If(IsDBNull(RS.Fields(ObjName & "科目コード").Value) = True, 0, CInt(RS.Fields(ObjName & "科目コード").Value))
                                            .Syubetu = If(IsDBNull(RS.Fields(ObjName & "種別").Value) = True, 0, CInt(RS.Fields(ObjName & "種別").Value))
                                            .KamokuName = RS.Fields(ObjName & "科目名").Value.ToString
                                            .PrintKamokuName = RS.Fields(ObjName & "印刷科目名").Value.ToString
                                            .SyoriKubun = If(IsDBNull(RS.Fields(ObjName & "処理区分").Value) = True, 0, CInt(RS.Fields(ObjName & "処理区分").Value))
                                            ' 親レコード is copied as stored, without the null default
                                            ' that the numeric fields get.
                                            .ParentRecord = RS.Fields(ObjName & "親レコード").Value
                                            .BS_SyukeiCode = If(IsDBNull(RS.Fields(ObjName & "集計先コード").Value) = True, 0, CInt(RS.Fields(ObjName & "集計先コード").Value))
                                            ' Each level is joined on its 事業集計先コード, so this value
                                            ' equals the 固定コード of the level above on the same row.
                                            .CFPL_SyukeiCode = If(IsDBNull(RS.Fields(ObjName & "事業集計先コード").Value) = True, 0, CInt(RS.Fields(ObjName & "事業集計先コード").Value))
                                            ' Which tax column this reads depends on
                                            ' SelectedTaxCode, by way of CustomCode.
                                            .ZeiKubun = If(IsDBNull(RS.Fields(ObjName & CustomCode).Value) = True, 0, CInt(RS.Fields(ObjName & CustomCode).Value))
                                            ' In Kijun mode the filter above has already required
                                            ' this value to be nonzero.
                                            .KijunKamoku = If(IsDBNull(RS.Fields(ObjName & "基準科目").Value) = True, 0, CInt(RS.Fields(ObjName & "基準科目").Value))
                                            ' Votes copies this level's own 月次事業_集計先 and decides
                                            ' where the item is placed below.
                                            .Votes = If(IsDBNull(RS.Fields(ObjName & "月次事業_集計先").Value) = True, 0, CInt(RS.Fields(ObjName & "月次事業_集計先").Value))
                                            ' These six codes always print. All other items read
                                            ' from rows start with PrintFlag False.
                                            If .KoteiCode = 980501 OrElse .KoteiCode = 980502 OrElse .KoteiCode = 980601 OrElse .KoteiCode = 980602 OrElse .KoteiCode = 980801 OrElse .KoteiCode = 980802 Then
                                                .PrintFlag = True
                                            End If
                                            ' Each item gets its own new ArrayList, so the copies
                                            ' stored in the list never share one amount list.
                                            .Kingaku = New ArrayList()
                                            ' 月次事業_集計先 drives the layout. The values 1, 3 and 5
                                            ' open a major section, and 2, 4 and 6 open its
                                            ' expense half. Any other value is added in place. The
                                            ' section's own item is not added here but held in
                                            ' stTmp. It is written out only when the next section
                                            ' starts or the rows run out, so it appears below its
                                            ' children as the closing total line.
                                            Select Case .Votes
                                                ' Worked trace for a top item X with Votes 1, then Y
                                                ' with Votes 2, then Z with Votes 3. X gives a
                                                ' heading and （収益）, then X's children. Y adds X as
                                                ' the total, then （費用）, then Y's children. Z adds Y,
                                                ' the 980500 line, a heading, （収益）, then Z's
                                                ' children. Z is added after the last row.
                                                Case 1, 3, 5
                                                    ' Int rounds down, so 1, 3 and 5 map to Title 0, 1
                                                    ' and 2.
                                                    Dim TitleNo As Integer = Int(.Votes / 2)
                                                    ' There are four titles, so the bound is 3. Votes 5
                                                    ' gives Int(2.5) = 2, which keeps the three section
                                                    ' values in range.
                                                    If TitleNo > Title.Length - 1 Then
                                                        Continue For
                                                    Else
                                                        ' stTmp.Votes is converted to Boolean, so only a
                                                        ' nonzero value counts as pending. The first section
                                                        ' finds the empty initial struct and adds nothing.
                                                        If stTmp.Votes Then
                                                            ' The previous section's held item is placed here,
                                                            ' after all its children, so it closes that section.
                                                            _kamokuList.Add(stTmp)
                                                        End If
                                                        ' Assigning a Structure copies it, so stTmp keeps
                                                        ' this item's values while TmpKamoku is built afresh
                                                        ' at the next level.
                                                        stTmp = TmpKamoku
                                                        ' One struct is refilled for the fixed lines and
                                                        ' then for this section's heading and subheading.
                                                        ' Each Add stores a copy.
                                                        Dim _kihonKamoku As New ClassKamoku.stKamoku()
                                                        If TmpKamoku.Votes = 3 Then
                                                            SQL = "固定コード = " & 980500
                                                            ' Whether the code was found is judged by
                                                            ' RSCommon.EOF afterwards. On EOF the fixed line is
                                                            ' left out, but the heading is still added.
                                                            ADOFindFirst(RSCommon, SQL)
                                                            If RSCommon.EOF = False Then
                                                                ' 固定コード is copied as stored, unlike the numeric
                                                                ' fields beside it, which turn a null into 0.
                                                                _kihonKamoku.KoteiCode = RSCommon.Fields("固定コード").Value
                                                                _kihonKamoku.KamokuCode = If(IsDBNull(RSCommon.Fields("科目コード").Value) = True, 0, CInt(RSCommon.Fields("科目コード").Value))
                                                                _kihonKamoku.Syubetu = If(IsDBNull(RSCommon.Fields("種別").Value) = True, 0, CInt(RSCommon.Fields("種別").Value))
                                                                _kihonKamoku.KamokuName = RSCommon.Fields("科目名").Value.ToString
                                                                _kihonKamoku.PrintKamokuName = RSCommon.Fields("印刷科目名").Value.ToString
                                                                _kihonKamoku.ParentRecord = RSCommon.Fields("親レコード").Value
                                                                _kihonKamoku.KijunKamoku = If(IsDBNull(RSCommon.Fields("基準科目").Value) = True, 0, CInt(RSCommon.Fields("基準科目").Value))
                                                                ' Votes 99 sets fixed lines apart from headings,
                                                                ' which carry 0, and from tree items, whose Votes is
                                                                ' their own 月次事業_集計先.
                                                                _kihonKamoku.Votes = 99
                                                                ' Fixed lines are always printed, whatever the mode.
                                                                _kihonKamoku.PrintFlag = True
                                                                _kihonKamoku.Kingaku = New ArrayList()
                                                                _kamokuList.Add(_kihonKamoku)
                                                            End If
                                                        ElseIf TmpKamoku.Votes = 5 Then
                                                            ' Same steps as the Votes 3 branch, here for the
                                                            ' first of this section's two fixed lines.
                                                            SQL = "固定コード = " & 980600
                                                            ADOFindFirst(RSCommon, SQL)
                                                            If RSCommon.EOF = False Then
                                                                _kihonKamoku.KoteiCode = RSCommon.Fields("固定コード").Value
                                                                _kihonKamoku.KamokuCode = If(IsDBNull(RSCommon.Fields("科目コード").Value) = True, 0, CInt(RSCommon.Fields("科目コード").Value))
                                                                _kihonKamoku.Syubetu = If(IsDBNull(RSCommon.Fields("種別").Value) = True, 0, CInt(RSCommon.Fields("種別").Value))
                                                                _kihonKamoku.KamokuName = RSCommon.Fields("科目名").Value.ToString
                                                                _kihonKamoku.PrintKamokuName = RSCommon.Fields("印刷科目名").Value.ToString
                                                                _kihonKamoku.ParentRecord = RSCommon.Fields("親レコード").Value
                                                                _kihonKamoku.KijunKamoku = If(IsDBNull(RSCommon.Fields("基準科目").Value) = True, 0, CInt(RSCommon.Fields("基準科目").Value))
                                                                _kihonKamoku.Votes = 99
                                                                _kihonKamoku.PrintFlag = True
                                                                _kihonKamoku.Kingaku = New ArrayList()
                                                                _kamokuList.Add(_kihonKamoku)
                                                            End If
                                                            ' The struct is refilled for the second line. The
                                                            ' copy of the first one is already in the list.
                                                            SQL = "固定コード = " & 980700
                                                            ADOFindFirst(RSCommon, SQL)
                                                            If RSCommon.EOF = False Then
                                                                _kihonKamoku.KoteiCode = RSCommon.Fields("固定コード").Value
                                                                _kihonKamoku.KamokuCode = If(IsDBNull(RSCommon.Fields("科目コード").Value) = True, 0, CInt(RSCommon.Fields("科目コード").Value))
                                                                _kihonKamoku.Syubetu = If(IsDBNull(RSCommon.Fields("種別").Value) = True, 0, CInt(RSCommon.Fields("種別").Value))
                                                                _kihonKamoku.KamokuName = RSCommon.Fields("科目名").Value.ToString
                                                                _kihonKamoku.PrintKamokuName = RSCommon.Fields("印刷科目名").Value.ToString
                                                                _kihonKamoku.ParentRecord = RSCommon.Fields("親レコード").Value
                                                                _kihonKamoku.KijunKamoku = If(IsDBNull(RSCommon.Fields("基準科目").Value) = True, 0, CInt(RSCommon.Fields("基準科目").Value))
                                                                _kihonKamoku.Votes = 99
                                                                _kihonKamoku.PrintFlag = True
                                                                _kihonKamoku.Kingaku = New ArrayList()
                                                                _kamokuList.Add(_kihonKamoku)
                                                            End If
                                                        End If
                                                        '大区分名追加
                                                        With _kihonKamoku
                                                            ' _kihonKamoku is a Structure, so each Add stores a
                                                            ' boxed copy and the variable can be refilled for
                                                            ' the next line. Fields not set here, such as
                                                            ' ParentRecord and KijunKamoku, keep the values of
                                                            ' the fixed line filled just before. KoteiCode -1
                                                            ' marks a section heading and -2 a （収益） or （費用）
                                                            ' subheading. Several lines share -2.
                                                            .KoteiCode = -1
                                                            .KamokuCode = 0
                                                            .Syubetu = 0
                                                            ' TitleNo indexes Title, so Votes 1, 3 and 5 give
                                                            ' the first three section titles in order.
                                                            .KamokuName = Title(TitleNo).TitleName
                                                            .PrintKamokuName = Title(TitleNo).TitleName
                                                            .Kingaku = New ArrayList()
                                                            ' Headings and subheadings carry Votes 0, so they
                                                            ' are never held in stTmp and never treated as a
                                                            ' section start.
                                                            .Votes = 0
                                                            .PrintFlag = True
                                                            ' The heading comes after any fixed lines inserted
                                                            ' above and before the （収益） line.
                                                            _kamokuList.Add(_kihonKamoku)
                                                        End With
                                                        '大区分のタイトル.収益追加
                                                        With _kihonKamoku
                                                            ' Every section opens with this （収益） line right
                                                            ' after its heading.
                                                            .KoteiCode = -2
                                                            .KamokuCode = 0
                                                            .Syubetu = 0
                                                            .KamokuName = "（収益）"
                                                            .PrintKamokuName = "（収益）"
                                                            .Kingaku = New ArrayList()
                                                            .Votes = 0
                                                            .PrintFlag = True
                                                            _kamokuList.Add(_kihonKamoku)
                                                        End With
                                                        ' Skipping the Add below keeps the held item from
                                                        ' being added twice; it is placed later as the
                                                        ' section total.
                                                        Continue For
                                                    End If
                                                ' This flushes the previous total, holds this item
                                                ' as the new total, and inserts the （費用） subheading.
                                                Case 2, 4, 6
                                                    ' On the first Votes 2 item, stTmp holds the Votes 1
                                                    ' item. It is added here as the closing line of the
                                                    ' revenue half.
                                                    If stTmp.Votes Then
                                                        _kamokuList.Add(stTmp)
                                                    End If
                                                    stTmp = TmpKamoku
                                                    '中区分名追加
                                                    Dim _chuKamoku As New ClassKamoku.stKamoku()
                                                    With _chuKamoku
                                                        .KoteiCode = -2
                                                        .KamokuCode = 0
                                                        .Syubetu = 0
                                                        .KamokuName = "（費用）"
                                                        .PrintKamokuName = "（費用）"
                                                        .Votes = 0
                                                        .PrintFlag = True
                                                        .Kingaku = New ArrayList()
                                                        ' The （費用） line sits between the revenue half's
                                                        ' total, added just above, and the expense items
                                                        ' that follow.
                                                        _kamokuList.Add(_chuKamoku)
                                                    End With
                                                    ' As above, the held item must not be added here as
                                                    ' well.
                                                    Continue For
                                            End Select
                                            ' Every admitted item whose Votes is not 1 to 6 is
                                            ' added here directly, in row order.
                                            _kamokuList.Add(TmpKamoku)
                                        End With
                                    End If
                                End If
                            Next pos
                        Catch ex As Exception
                            ' An error on one row is only written to the console, and the loop
                            ' moves on. Levels already recorded in TitleIndex stay recorded, so
                            ' they are not retried on the next row.
                            Console.Write(ex.Message)
                        End Try
' Reached when the For finishes, from the GoTo on a null level, and after a caught error. Every
' row therefore ends with MoveNext, so the loop cannot stall on one row.
Continue_Do:
                        RS.MoveNext()
                    Loop
                    ' This flushes the last section's total line, which would otherwise never be
                    ' added.
                    If stTmp.Votes Then
                        _kamokuList.Add(stTmp)
                    End If

                Finally
                    ' Runs even when the loop throws, so the forward-only recordset is closed
                    ' either way.
                    RS.Close()
                End Try

                ' Any failure from here on is only written to the console. The summary lines not
                ' yet added are then missing, and the list keeps everything added before.
                Try

                    ' KeihiKariage is refilled for every line, and each Add stores a boxed copy.
                    ' Fields never set on it, such as ZeiKubun and the two 集計先 codes, stay 0 on
                    ' all summary lines. A code missing from the master is skipped, and list order
                    ' is the order of these blocks.
                    Dim KeihiKariage As New ClassKamoku.stKamoku()

                    ' The summary lines follow the tree in a fixed order. Each one is looked up in
                    ' RSCommon by its 固定コード and built in KeihiKariage.
                    SQL = "固定コード = " & 980800        '控除額
                    ADOFindFirst(RSCommon, SQL)
                    If RSCommon.EOF = False Then
                        ' 固定コード is copied as stored, while 科目コード and 種別 turn a null into 0.
                        KeihiKariage.KoteiCode = RSCommon.Fields("固定コード").Value
                        KeihiKariage.KamokuCode = If(IsDBNull(RSCommon.Fields("科目コード").Value) = True, 0, CInt(RSCommon.Fields("科目コード").Value))
                        KeihiKariage.Syubetu = If(IsDBNull(RSCommon.Fields("種別").Value) = True, 0, CInt(RSCommon.Fields("種別").Value))
                        KeihiKariage.KamokuName = RSCommon.Fields("科目名").Value.ToString
                        KeihiKariage.PrintKamokuName = RSCommon.Fields("印刷科目名").Value.ToString
                        KeihiKariage.SyoriKubun = If(IsDBNull(RSCommon.Fields("処理区分").Value) = True, 0, CInt(RSCommon.Fields("処理区分").Value))
                        KeihiKariage.ParentRecord = RSCommon.Fields("親レコード").Value
                        ' 基準科目 is copied as stored here, while the fixed lines in the tree loop
                        ' turn a null into 0.
                        KeihiKariage.KijunKamoku = RSCommon.Fields("基準科目").Value
                        ' Votes 99 matches the fixed lines inserted between sections.
                        KeihiKariage.Votes = 99
                        KeihiKariage.PrintFlag = True
                        KeihiKariage.Kingaku = New ArrayList()
                        _kamokuList.Add(KeihiKariage)
                    End If

                    ' KeihiKariage is refilled for the next line. The previous copy is already in
                    ' the list.
                    SQL = "固定コード = " & 980900        '当期活動
                    ADOFindFirst(RSCommon, SQL)
                    If RSCommon.EOF = False Then
                        KeihiKariage.KoteiCode = RSCommon.Fields("固定コード").Value
                        KeihiKariage.KamokuCode = If(IsDBNull(RSCommon.Fields("科目コード").Value) = True, 0, CInt(RSCommon.Fields("科目コード").Value))
                        KeihiKariage.Syubetu = If(IsDBNull(RSCommon.Fields("種別").Value) = True, 0, CInt(RSCommon.Fields("種別").Value))
                        KeihiKariage.KamokuName = RSCommon.Fields("科目名").Value.ToString
                        KeihiKariage.PrintKamokuName = RSCommon.Fields("印刷科目名").Value.ToString
                        KeihiKariage.SyoriKubun = If(IsDBNull(RSCommon.Fields("処理区分").Value) = True, 0, CInt(RSCommon.Fields("処理区分").Value))
                        KeihiKariage.ParentRecord = RSCommon.Fields("親レコード").Value
                        KeihiKariage.KijunKamoku = RSCommon.Fields("基準科目").Value
                        KeihiKariage.Votes = 99
                        KeihiKariage.PrintFlag = True
                        KeihiKariage.Kingaku = New ArrayList()
                        _kamokuList.Add(KeihiKariage)
                    End If

                    SQL = "固定コード = " & 980901        '差額（経常増減差額）
                    ADOFindFirst(RSCommon, SQL)
                    If RSCommon.EOF = False Then
                        KeihiKariage.KoteiCode = RSCommon.Fields("固定コード").Value
                        KeihiKariage.KamokuCode = If(IsDBNull(RSCommon.Fields("科目コード").Value) = True, 0, CInt(RSCommon.Fields("科目コード").Value))
                        KeihiKariage.Syubetu = If(IsDBNull(RSCommon.Fields("種別").Value) = True, 0, CInt(RSCommon.Fields("種別").Value))
                        KeihiKariage.KamokuName = RSCommon.Fields("科目名").Value.ToString
                        KeihiKariage.PrintKamokuName = RSCommon.Fields("印刷科目名").Value.ToString
                        KeihiKariage.SyoriKubun = If(IsDBNull(RSCommon.Fields("処理区分").Value) = True, 0, CInt(RSCommon.Fields("処理区分").Value))
                        KeihiKariage.ParentRecord = RSCommon.Fields("親レコード").Value
                        KeihiKariage.KijunKamoku = RSCommon.Fields("基準科目").Value
                        ' This line alone gets Votes 0 instead of 99.
                        KeihiKariage.Votes = 0
                        KeihiKariage.PrintFlag = True
                        KeihiKariage.Kingaku = New ArrayList()
                        _kamokuList.Add(KeihiKariage)
                    End If

                    SQL = "固定コード = " & 980903        '当期活動
                    ADOFindFirst(RSCommon, SQL)
                    If RSCommon.EOF = False Then
                        KeihiKariage.KoteiCode = RSCommon.Fields("固定コード").Value
                        KeihiKariage.KamokuCode = If(IsDBNull(RSCommon.Fields("科目コード").Value) = True, 0, CInt(RSCommon.Fields("科目コード").Value))
                        KeihiKariage.Syubetu = If(IsDBNull(RSCommon.Fields("種別").Value) = True, 0, CInt(RSCommon.Fields("種別").Value))
                        KeihiKariage.KamokuName = RSCommon.Fields("科目名").Value.ToString
                        KeihiKariage.PrintKamokuName = RSCommon.Fields("印刷科目名").Value.ToString
                        KeihiKariage.SyoriKubun = If(IsDBNull(RSCommon.Fields("処理区分").Value) = True, 0, CInt(RSCommon.Fields("処理区分").Value))
                        KeihiKariage.ParentRecord = RSCommon.Fields("親レコード").Value
                        ' CInt of a True Boolean is -1 in Visual Basic, so a set flag is stored
                        ' here as -1, not 1.
                        KeihiKariage.KijunKamoku = CInt(CBool(RSCommon.Fields("基準科目").Value))
                        KeihiKariage.Votes = 99
                        KeihiKariage.PrintFlag = True
                        KeihiKariage.Kingaku = New ArrayList()
                        _kamokuList.Add(KeihiKariage)
                    End If
                    '2015/02/12------------ここから
                    '介護保険事業支出決算額
                    SQL = "固定コード = " & 850000        '事業区分１
                    ADOFindFirst(RSCommon, SQL)
                    If RSCommon.EOF = False Then
                        KeihiKariage.KoteiCode = RSCommon.Fields("固定コード").Value
                        KeihiKariage.KamokuCode = If(IsDBNull(RSCommon.Fields("科目コード").Value) = True, 0, CInt(RSCommon.Fields("科目コード").Value))
                        KeihiKariage.Syubetu = If(IsDBNull(RSCommon.Fields("種別").Value) = True, 0, CInt(RSCommon.Fields("種別").Value))
                        KeihiKariage.KamokuName = RSCommon.Fields("科目名").Value.ToString
                        KeihiKariage.PrintKamokuName = RSCommon.Fields("印刷科目名").Value.ToString
                        KeihiKariage.SyoriKubun = If(IsDBNull(RSCommon.Fields("処理区分").Value) = True, 0, CInt(RSCommon.Fields("処理区分").Value))
                        KeihiKariage.ParentRecord = RSCommon.Fields("親レコード").Value
                        KeihiKariage.KijunKamoku = RSCommon.Fields("基準科目").Value
                        KeihiKariage.PrintFlag = True
                        ' Votes 1 is also given to the two later block headers, 870000 and 880000.
                        KeihiKariage.Votes = 1
                        KeihiKariage.Kingaku = New ArrayList()
                        _kamokuList.Add(KeihiKariage)
                    End If

                    ' Lists the in-use accounts of this 事業区分 whose 事業集計先コード is 850000, in display
                    ' order, so they follow the 850000 line directly.
                    Dim rsJigyo As New ADODB.Recordset
                    sbSQL = New System.Text.StringBuilder
                    sbSQL.AppendLine("SELECT")
                    sbSQL.AppendLine("  *")
                    sbSQL.AppendLine("FROM")
                    sbSQL.AppendLine("  M_科目")
                    sbSQL.AppendLine("WHERE")
                    sbSQL.AppendLine("  事業集計先コード = " & 850000)
                    sbSQL.AppendLine("  AND 事業区分 = " & BusinessType.ToString)
                    sbSQL.AppendLine("  AND 使用 = True")
                    sbSQL.AppendLine("ORDER BY")
                    sbSQL.AppendLine("  表示コード")
                    ' Read once, forward only, and closed in the Finally below.
                    rsJigyo.Open(sbSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                    Try
                        If rsJigyo.EOF = False Then
                            Do Until rsJigyo.EOF
                                ' For area children, None and Input keep every row. Other modes
                                ' keep only rows whose 基準科目 is exactly 1, unlike the nonzero test
                                ' in the account loop.
                                Select Case Mode
                                    ' The empty branch keeps the row in None and Input mode.
                                    Case ClassKamoku.KamokuListMode.None, ClassKamoku.KamokuListMode.Input

                                    Case Else
                                        ' CInt on a null 基準科目 throws. The outer Catch then stops
                                        ' all remaining summary lines.
                                        If CInt(rsJigyo.Fields("基準科目").Value) <> 1 Then
                                            ' Jumps past the Add to the MoveNext at Continue_Do3,
                                            ' which skips only this row.
                                            GoTo Continue_Do3
                                        End If
                                End Select
                                ' KeihiKariage is reused, so each child overwrites the header's
                                ' values before its copy is added.
                                With KeihiKariage
                                    .KoteiCode = rsJigyo.Fields("固定コード").Value
                                    .KamokuCode = If(IsDBNull(rsJigyo.Fields("科目コード").Value) = True, 0, CInt(rsJigyo.Fields("科目コード").Value))
                                    .Syubetu = If(IsDBNull(rsJigyo.Fields("種別").Value) = True, 0, CInt(rsJigyo.Fields("種別").Value))
                                    .KamokuName = rsJigyo.Fields("科目名").Value.ToString
                                    .PrintKamokuName = rsJigyo.Fields("印刷科目名").Value.ToString
                                    .SyoriKubun = If(IsDBNull(rsJigyo.Fields("処理区分").Value) = True, 0, CInt(rsJigyo.Fields("処理区分").Value))
                                    .ParentRecord = rsJigyo.Fields("親レコード").Value
                                    .KijunKamoku = rsJigyo.Fields("基準科目").Value
                                    ' Child accounts are added unprinted and with Votes 0, unlike
                                    ' the block header above them.
                                    .PrintFlag = False
                                    .Votes = 0
                                    .Kingaku = New ArrayList()
                                    _kamokuList.Add(KeihiKariage)
                                End With
Continue_Do3:
                                rsJigyo.MoveNext()
                            Loop
                        End If
                    Finally
                        ' Closes this recordset even if a row throws. The next block opens a fresh
                        ' one.
                        rsJigyo.Close()
                    End Try

                    ' Header line of the second block. It is built like the 850000 line and
                    ' followed by its children.
                    SQL = "固定コード = " & 870000        '介護保険事業支出決算額
                    ADOFindFirst(RSCommon, SQL)
                    If RSCommon.EOF = False Then
                        KeihiKariage.KoteiCode = RSCommon.Fields("固定コード").Value
                        KeihiKariage.KamokuCode = If(IsDBNull(RSCommon.Fields("科目コード").Value) = True, 0, CInt(RSCommon.Fields("科目コード").Value))
                        KeihiKariage.Syubetu = If(IsDBNull(RSCommon.Fields("種別").Value) = True, 0, CInt(RSCommon.Fields("種別").Value))
                        KeihiKariage.KamokuName = RSCommon.Fields("科目名").Value.ToString
                        KeihiKariage.PrintKamokuName = RSCommon.Fields("印刷科目名").Value.ToString
                        KeihiKariage.SyoriKubun = If(IsDBNull(RSCommon.Fields("処理区分").Value) = True, 0, CInt(RSCommon.Fields("処理区分").Value))
                        KeihiKariage.ParentRecord = RSCommon.Fields("親レコード").Value
                        KeihiKariage.KijunKamoku = RSCommon.Fields("基準科目").Value
                        KeihiKariage.PrintFlag = True
                        KeihiKariage.Votes = 1
                        KeihiKariage.Kingaku = New ArrayList()
                        _kamokuList.Add(KeihiKariage)
                    End If

                    ' The same child query as before, with 870000 as the parent code.
                    sbSQL = New System.Text.StringBuilder
                    sbSQL.AppendLine("SELECT")
                    sbSQL.AppendLine("  *")
                    sbSQL.AppendLine("FROM")
                    sbSQL.AppendLine("  M_科目")
                    sbSQL.AppendLine("WHERE")
                    sbSQL.AppendLine("  事業集計先コード = " & 870000)
                    sbSQL.AppendLine("  AND 事業区分 = " & BusinessType.ToString)
                    sbSQL.AppendLine("  AND 使用 = True")
                    sbSQL.AppendLine("ORDER BY")
                    sbSQL.AppendLine("  表示コード")
                    ' A new Recordset object is created, because the previous one was closed in
                    ' its Finally.
                    rsJigyo = New ADODB.Recordset
                    rsJigyo.Open(sbSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                    ' No EOF check is needed first, since Do Until EOF does nothing on an empty
                    ' result.
                    Try
                        Do Until rsJigyo.EOF
                            Select Case Mode
                                Case ClassKamoku.KamokuListMode.None, ClassKamoku.KamokuListMode.Input

                                Case Else
                                    ' In Kijun and any mode other than None and Input, a row whose
                                    ' 基準科目 is not 1 jumps to Continue_Do2 and is skipped.
                                    If Not rsJigyo.Fields("基準科目").Value = 1 Then
                                        GoTo Continue_Do2
                                    End If
                            End Select
                            With KeihiKariage
                                .KoteiCode = rsJigyo.Fields("固定コード").Value
                                .KamokuCode = If(IsDBNull(rsJigyo.Fields("科目コード").Value) = True, 0, CInt(rsJigyo.Fields("科目コード").Value))
                                .Syubetu = If(IsDBNull(rsJigyo.Fields("種別").Value) = True, 0, CInt(rsJigyo.Fields("種別").Value))
                                .KamokuName = rsJigyo.Fields("科目名").Value.ToString
                                .PrintKamokuName = rsJigyo.Fields("印刷科目名").Value.ToString
                                .SyoriKubun = If(IsDBNull(rsJigyo.Fields("処理区分").Value) = True, 0, CInt(rsJigyo.Fields("処理区分").Value))
                                .ParentRecord = rsJigyo.Fields("親レコード").Value
                                .KijunKamoku = rsJigyo.Fields("基準科目").Value
                                .PrintFlag = False
                                .Votes = 0
                                .Kingaku = New ArrayList()
                                _kamokuList.Add(KeihiKariage)
                            End With
Continue_Do2:
                            rsJigyo.MoveNext()
                        Loop
                    Finally
                        rsJigyo.Close()
                    End Try

                    ' Header line of the third block. The accounts whose 事業集計先コード is 880000 follow
                    ' it.
                    SQL = "固定コード = " & 880000        '介護保険事業合計
                    ADOFindFirst(RSCommon, SQL)
                    If RSCommon.EOF = False Then
                        KeihiKariage.KoteiCode = RSCommon.Fields("固定コード").Value
                        KeihiKariage.KamokuCode = If(IsDBNull(RSCommon.Fields("科目コード").Value) = True, 0, CInt(RSCommon.Fields("科目コード").Value))
                        KeihiKariage.Syubetu = If(IsDBNull(RSCommon.Fields("種別").Value) = True, 0, CInt(RSCommon.Fields("種別").Value))
                        KeihiKariage.KamokuName = RSCommon.Fields("科目名").Value.ToString
                        KeihiKariage.PrintKamokuName = RSCommon.Fields("印刷科目名").Value.ToString
                        KeihiKariage.SyoriKubun = If(IsDBNull(RSCommon.Fields("処理区分").Value) = True, 0, CInt(RSCommon.Fields("処理区分").Value))
                        KeihiKariage.ParentRecord = RSCommon.Fields("親レコード").Value
                        KeihiKariage.KijunKamoku = RSCommon.Fields("基準科目").Value
                        KeihiKariage.PrintFlag = True
                        KeihiKariage.Votes = 1
                        KeihiKariage.Kingaku = New ArrayList()
                        _kamokuList.Add(KeihiKariage)
                    End If

                    sbSQL = New System.Text.StringBuilder
                    sbSQL.AppendLine("SELECT")
                    sbSQL.AppendLine("  *")
                    sbSQL.AppendLine("FROM")
                    sbSQL.AppendLine("  M_科目")
                    sbSQL.AppendLine("WHERE")
                    sbSQL.AppendLine("  事業集計先コード = " & 880000)
                    sbSQL.AppendLine("  AND 事業区分 = " & BusinessType.ToString)
                    sbSQL.AppendLine("  AND 使用 = True")
                    sbSQL.AppendLine("ORDER BY")
                    sbSQL.AppendLine("  表示コード")
                    ' A fresh Recordset again, because the last one was closed.
                    rsJigyo = New ADODB.Recordset
                    rsJigyo.Open(sbSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                    Try
                        ' This block applies the same keep rule as the two before it, written as a
                        ' single If.
                        Do Until rsJigyo.EOF
                            ' Or does not short-circuit, so 基準科目 is compared even in None and
                            ' Input mode.
                            If Mode = ClassKamoku.KamokuListMode.None Or Mode = ClassKamoku.KamokuListMode.Input Or rsJigyo.Fields("基準科目").Value = 1 Then

                                With KeihiKariage
                                    .KoteiCode = rsJigyo.Fields("固定コード").Value
                                    .KamokuCode = If(IsDBNull(rsJigyo.Fields("科目コード").Value) = True, 0, CInt(rsJigyo.Fields("科目コード").Value))
                                    .Syubetu = If(IsDBNull(rsJigyo.Fields("種別").Value) = True, 0, CInt(rsJigyo.Fields("種別").Value))
                                    .KamokuName = rsJigyo.Fields("科目名").Value.ToString
                                    .PrintKamokuName = rsJigyo.Fields("印刷科目名").Value.ToString
                                    .Syubetu = If(IsDBNull(rsJigyo.Fields("種別").Value) = True, 0, CInt(rsJigyo.Fields("種別").Value))
                                    .SyoriKubun = If(IsDBNull(rsJigyo.Fields("処理区分").Value) = True, 0, CInt(rsJigyo.Fields("処理区分").Value))
                                    .ParentRecord = rsJigyo.Fields("親レコード").Value
                                    .KijunKamoku = rsJigyo.Fields("基準科目").Value
                                    .PrintFlag = False
                                    .Votes = 0
                                    .Kingaku = New ArrayList()
                                    _kamokuList.Add(KeihiKariage)
                                End With

                            End If
                            ' No label is needed here, since a rejected row simply falls through
                            ' to MoveNext.
                            rsJigyo.MoveNext()
                        Loop
                    Finally
                        rsJigyo.Close()
                    End Try
                    ' The last summary line, with Votes 99. It is placed after all three child
                    ' blocks.
                    SQL = "固定コード = " & 981000        '当期活動
                    ADOFindFirst(RSCommon, SQL)
                    If RSCommon.EOF = False Then
                        KeihiKariage.KoteiCode = RSCommon.Fields("固定コード").Value
                        KeihiKariage.KamokuCode = If(IsDBNull(RSCommon.Fields("科目コード").Value) = True, 0, CInt(RSCommon.Fields("科目コード").Value))
                        KeihiKariage.Syubetu = If(IsDBNull(RSCommon.Fields("種別").Value) = True, 0, CInt(RSCommon.Fields("種別").Value))
                        KeihiKariage.KamokuName = RSCommon.Fields("科目名").Value.ToString
                        KeihiKariage.PrintKamokuName = RSCommon.Fields("印刷科目名").Value.ToString
                        KeihiKariage.SyoriKubun = If(IsDBNull(RSCommon.Fields("処理区分").Value) = True, 0, CInt(RSCommon.Fields("処理区分").Value))
                        KeihiKariage.ParentRecord = RSCommon.Fields("親レコード").Value
                        KeihiKariage.KijunKamoku = RSCommon.Fields("基準科目").Value
                        KeihiKariage.PrintFlag = True
                        KeihiKariage.Votes = 99
                        KeihiKariage.Kingaku = New ArrayList()
                        _kamokuList.Add(KeihiKariage)
                    End If

                    '2015/02/12------------ここまで

                Catch ex As Exception
                    ' The message is written without a line break. Lines added before the failure
                    ' stay in the list.
                    Console.Write(ex.Message)
                End Try
            Finally
                ' Closing happens here after both phases, whether the summary part succeeded or
                ' failed.
                RSCommon.Close()
            End Try

            ' This resets the read position so GetKamoku starts at the first item.
            _currentPos = 0

        Finally
            ' This restores the cursor even when loading throws.
            Cursor.Current = MousePoint_0
        End Try
    End Sub
    ''' <summary>
    ''' Copies seven fields from the current row of RS into kamoku. kamoku is passed ByRef, so the
    ''' caller's struct is filled in place. 種別, 親レコード and 基準科目 turn a null into 0. The other four
    ''' fields are taken as stored, and no other field of kamoku is changed.
    ''' </summary>
    Private Sub SetOtherKamoku(ByRef kamoku As ClassKamoku.stKamoku, ByRef RS As ADODB.Recordset)
        With kamoku
            .KoteiCode = RS.Fields("固定コード").Value
            .KamokuCode = RS.Fields("科目コード").Value
            .KamokuName = RS.Fields("科目名").Value.ToString
            .PrintKamokuName = RS.Fields("印刷科目名").Value.ToString
            ' A non-null value is assigned without CInt, so any conversion is left to the field's
            ' declared type.
            .Syubetu = If(IsDBNull(RS.Fields("種別").Value), 0, RS.Fields("種別").Value)
            .ParentRecord = If(IsDBNull(RS.Fields("親レコード").Value), 0, RS.Fields("親レコード").Value)
            .KijunKamoku = If(IsDBNull(RS.Fields("基準科目").Value), 0, RS.Fields("基準科目").Value)
        End With
    End Sub
    ''' <summary>
    ''' Returns the internal list itself, so changes made through it change this object's list.
    ''' Setting it does not reset Index.
    ''' </summary>
    Public Property List() As ArrayList
        Get
            ' The same ArrayList instance is returned, not a copy.
            Return _kamokuList
        End Get
        Set(ByVal value As ArrayList)
            ' The new list is not checked. An element that is not a stKamoku makes CType throw in
            ' GetKamoku, which then returns an empty struct.
            _kamokuList = value
        End Set
    End Property

    ''' <summary>
    ''' This is a linear search that returns the first match. If nothing matches it returns a new
    ''' struct with all fields at their defaults, so KoteiCode is 0. For -2 only the first
    ''' subheading is found.
    ''' </summary>
    Public Function FindKamoku(ByVal KoteiCode As Integer) As ClassKamoku.stKamoku
        ' The default result, returned unchanged when no item matches.
        Dim stTmp As New ClassKamoku.stKamoku()

        For pos As Integer = 0 To _kamokuList.Count - 1
            ' The ArrayList holds Object, so KoteiCode is resolved late bound at run time.
            If KoteiCode = _kamokuList(pos).KoteiCode Then
                ' Unboxing copies the Structure, so changes to the returned value do not reach the
                ' stored item.
                stTmp = _kamokuList(pos)
                Exit For
            End If
        Next

        Return stTmp
    End Function

    ''' <summary>
    ''' Sequential reader that returns the item at Index and then advances. At or past the end it
    ''' returns an empty struct and Index stays put, because the read throws before the increment.
    ''' Compare Index with Count to stop.
    ''' </summary>
    Public ReadOnly Property GetKamoku() As ClassKamoku.stKamoku
        Get
            ' Returned as it is if the read fails.
            Dim stTmp As New ClassKamoku.stKamoku()

            Try
                ' CType unboxes a copy, so changing the returned item leaves the list as it was.
                stTmp = CType(_kamokuList(_currentPos), ClassKamoku.stKamoku)
                ' Reached only after a successful read, so a failed read never moves the position.
                _currentPos += 1
            Catch
            End Try
            Return stTmp
        End Get
    End Property
    ''' <summary>
    ''' An index out of range returns an empty struct and leaves Index unchanged.
    ''' </summary>
    Public ReadOnly Property GetKamoku(ByVal Index As Integer) As ClassKamoku.stKamoku
        Get
            ' Returned when Index is out of range or the element is not a stKamoku.
            Dim stTmp As New ClassKamoku.stKamoku()
            Try
                ' Unlike the parameterless form, this reads one given position and never changes
                ' Index.
                stTmp = CType(_kamokuList(Index), ClassKamoku.stKamoku)
            Catch
            End Try
            Return stTmp
        End Get
    End Property
    ''' <summary>
    ''' The number of items in the list, counting headings, subheadings, totals and summary lines as
    ''' well as accounts.
    ''' </summary>
    Public ReadOnly Property Count() As Integer
        Get
            Return _kamokuList.Count
        End Get
    End Property
    ''' <summary>
    ''' The setter has no range check. GetKamoku returns empty items for a position outside the
    ''' list.
    ''' </summary>
    Public Property Index() As Integer
        Get
            Return _currentPos
        End Get
        Set(ByVal value As Integer)
            ' Setting 0 starts the sequential read again from the first item.
            _currentPos = value
        End Set
    End Property
End Class
