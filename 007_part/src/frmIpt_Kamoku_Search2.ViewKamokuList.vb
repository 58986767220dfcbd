' Fills ListView1 with account entries read from the M_科目 table over ADO, building one SQL
' statement from the form's ViewMode, KamokuType, SyuukeiType, SyubetuType, KanaType and
' BusinessType fields. In FORM_VIEWMODE it lists leaf accounts. For KAMOKU_TAISYAKU it selects
' them directly by fixed-code range. For KAMOKU_JIGYOU and KAMOKU_SYUUSI it walks a seven-level
' self-join of the summary hierarchy. In FORM_VIEWMODE_CHK it lists the accounts under one chosen
' parent, taking that parent's key, text and image from the TempKEY, TempText and TempTaisyaku
' arrays at index SyubetuType. Each item built from a record is keyed "KEYS_" plus its 固定コード,
' shows a padded code and a name, and gets image 2 or 1 by the sign of 処理区分. Painting is suspended
' while the list is rebuilt and restored in a Finally block.
Imports Microsoft.VisualBasic.Compatibility
Imports ADODB

Partial Friend Class frmIpt_Kamoku_Search2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Rebuilds the whole list on every call, so callers invoke it after changing any of the filter
    ''' fields it reads. The DB connection must already be open, because each branch opens its
    ''' recordset on it. The FORM_VIEWMODE block and the FORM_VIEWMODE_CHK block are separate If
    ''' statements. With any other ViewMode value the list is only cleared.
    ''' </summary>
    Private Sub ViewKamokuList()

        ' Holds the quoted Like pattern in the kana-search cases. In the check-mode loop it is
        ' reused for the display text of each row.
        Dim wstr As String
        ' Receives each item returned by Items.Add.
        Dim mItem As System.Windows.Forms.ListViewItem
        ' Each ViewMode block creates a fresh builder, so one call's SQL text never carries over
        ' into the next query.
        Dim sb As System.Text.StringBuilder

        '-------------------------------------------
        ' 更新禁止
        '-------------------------------------------
        SetRedraw(Me.ListView1.Handle, 0)

        '-------------------------------------------
        'ビュー クリア
        '-------------------------------------------
        Me.ListView1.View = View.List
        ' Renaming is turned off so the displayed text keeps matching the record it came from.
        ' Each item's key is built from that record, not from the label.
        Me.ListView1.LabelEdit = False
        ' The image indexes 1 and 2 passed to Items.Add refer to ImageList1, and List view draws
        ' from the small image list.
        Me.ListView1.SmallImageList = Me.ImageList1
        ' Clearing comes first, so the optional parent header added next becomes the first item
        ' and every record follows it.
        Me.ListView1.Items.Clear()

        '-----------------------------------------------------------------
        '科目 「一覧形式」
        '-----------------------------------------------------------------
        If ViewMode = enumViewMode.FORM_VIEWMODE_CHK And CInt(SyubetuType) > 1 Then
            ' VB's And evaluates both operands, so CInt(SyubetuType) runs even when ViewMode is
            ' not the check mode. The header's key, text and image come from the Temp arrays at
            ' that index, and " [ 親科目 ]" is appended to the text. The same TempKEY entry later
            ' supplies the parent code for the check-mode filters.
            mItem = Me.ListView1.Items.Add(TempKEY(CInt(SyubetuType)), TempText(CInt(SyubetuType)) & " [ 親科目 ]", TempTaisyaku(CInt(SyubetuType)))
            ' An item with empty key and text puts a blank line between the parent header and the
            ' records below it.
            mItem = Me.ListView1.Items.Add("", "", "")
        Else
            ' Up_Down is cleared whenever no parent header is added, either outside check mode or
            ' when SyubetuType is 1 or less. When the header is added, Up_Down keeps its current
            ' value.
            Up_Down = False
        End If


        ' The wait cursor is set before the queries run. The outer Finally resets it to the
        ' default even if a query throws.
        Cursor.Current = MousePoint_1
        ' BeginUpdate and the SetRedraw(…, 0) call above both suppress repainting during the many
        ' Items.Add calls. Each is undone in the outer Finally, in reverse order.
        Me.ListView1.BeginUpdate()

        ' This Try has no Catch, so a failing query or field read still reaches the caller. The
        ' Finally only restores drawing and the cursor.
        Try

            'レコード操作オブジェクト
            Dim ors As ADODB.Recordset

            '-----------------------------------------------------------------------------------------------------------------------
            ' KUBUN 0:科目  
            '-----------------------------------------------------------------------------------------------------------------------
            If ViewMode = enumViewMode.FORM_VIEWMODE Then

                ''--------------------------------------------------------------------------------------
                ''科目　代入
                ''--------------------------------------------------------------------------------------
                sb = New System.Text.StringBuilder()

                ' Only the three listed KamokuType values build a query. Any other value leaves
                ' the list empty apart from what was added above.
                Select Case KamokuType

                    ''--------------------------------------------------------------------------------------
                    ''貸借対照表
                    ''--------------------------------------------------------------------------------------
                    Case enumKamokuType.KAMOKU_TAISYAKU

                        ' Each case returns every column of the usable (使用 = True) non-parent
                        ' (親レコード = False) accounts in the current 事業区分, so only leaf accounts
                        ' appear. All cases sort by 表示コード except the kana search, which sorts by
                        ' reading.
                        Select Case SyuukeiType

                            '固定資産の部  
                            Case enumSyuukeiType.SISAN_NO_BU
                                'SQL文作成
                                sb.AppendLine("SELECT")
                                ' All columns are fetched so the loop below can read 固定コード, 科目コード,
                                ' 科目名 and 処理区分 by name.
                                sb.AppendLine("  *")
                                sb.AppendLine("FROM")
                                sb.AppendLine("  M_科目")
                                sb.AppendLine("WHERE")
                                ' Every query in this method repeats this condition, restricting
                                ' rows to the current business division held in BusinessType.
                                sb.AppendLine("  M_科目.事業区分 = " & BusinessType.ToString & "")
                                ' The asset section is every fixed code below KAMOKU_SISAN_GOUKEI.
                                sb.AppendLine("  AND M_科目.固定コード < " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_GOUKEI & "")
                                sb.AppendLine("  AND M_科目.使用 = True")
                                sb.AppendLine("  AND M_科目.親レコード = False")
                                sb.AppendLine("ORDER BY")
                                sb.AppendLine("  M_科目.表示コード")

                            '負債の部    
                            Case enumSyuukeiType.HUSAI_NO_BU
                                'SQL文作成
                                sb.AppendLine("SELECT")
                                sb.AppendLine("  *")
                                sb.AppendLine("FROM")
                                sb.AppendLine("  M_科目")
                                sb.AppendLine("WHERE")
                                sb.AppendLine("  M_科目.事業区分 = " & BusinessType.ToString & "")
                                ' Both bounds are strict, so the codes KAMOKU_FUSAI and
                                ' KAMOKU_JUNSISAN themselves are left out. Only codes strictly
                                ' between them are returned.
                                sb.AppendLine("  AND (M_科目.固定コード > " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI & " AND M_科目.固定コード < " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_JUNSISAN & ")")
                                ' Accounts that summarise into KAMOKU_FUSAI_MIBARAI are excluded
                                ' here. The MIBARAI_NO_BU case below selects exactly those
                                ' accounts instead, so the two cases never show the same row.
                                sb.AppendLine("  AND M_科目.集計先コード <> " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_MIBARAI & "")
                                sb.AppendLine("  AND M_科目.使用 = True")
                                sb.AppendLine("  AND M_科目.親レコード = False")
                                sb.AppendLine("ORDER BY")
                                sb.AppendLine("  M_科目.表示コード")

                            '純資産の部
                            Case enumSyuukeiType.JYUN_SISAN_NO_BU
                                'SQL文作成
                                sb.AppendLine("SELECT")
                                sb.AppendLine("  *")
                                sb.AppendLine("FROM")
                                sb.AppendLine("  M_科目")
                                sb.AppendLine("WHERE")
                                sb.AppendLine("  M_科目.事業区分 = " & BusinessType.ToString & "")
                                ' This range starts strictly above KAMOKU_JUNSISAN, where the
                                ' liability range ends, and stops below KAMOKU_TAISYAKU_END. The
                                ' two sections meet without overlapping.
                                sb.AppendLine("  AND (M_科目.固定コード > " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_JUNSISAN & " AND M_科目.固定コード < " & ClassKamoku.KAMOKU_TAISYAKU_END & ")")
                                sb.AppendLine("  AND M_科目.使用 = True")
                                sb.AppendLine("  AND M_科目.親レコード = False")
                                sb.AppendLine("ORDER BY")
                                sb.AppendLine("  M_科目.表示コード")

                            '繰越・増減科目
                            Case enumSyuukeiType.ETC_NO_BU
                                'SQL文作成
                                sb.AppendLine("SELECT")
                                sb.AppendLine("  *")
                                sb.AppendLine("FROM")
                                sb.AppendLine("  M_科目")
                                sb.AppendLine("WHERE")
                                ' Column names are unqualified because only one table is read.
                                sb.AppendLine("  事業区分 = " & BusinessType.ToString & "")
                                ' The three fixed codes are OR'ed inside one pair of parentheses.
                                ' Because AND binds tighter than OR, omitting them would apply the
                                ' 使用 and 親レコード conditions to the last code only.
                                sb.AppendLine("  AND (固定コード = " & ClassKamoku.KAMOKU_SONOTA.SIHARAI_SIKIN & "")
                                sb.AppendLine("  OR 固定コード = " & ClassKamoku.KAMOKU_SONOTA.FUGUGOU_SYOGUTI & "")
                                sb.AppendLine("  OR 固定コード = " & ClassKamoku.KAMOKU_SONOTA.KAMOKU_SYOGUTI & ")")
                                sb.AppendLine("  AND 使用 = True")
                                sb.AppendLine("  AND 親レコード = False")
                                sb.AppendLine("ORDER BY")
                                sb.AppendLine("  M_科目.表示コード")

                            'かな検索 ---------------------------------------------------------------
                            Case enumSyuukeiType.MIBARAI_NO_BU

                                '**************************
                                wstr = "'" & "*" & "'"
                                ' Each KanaType from 0 to 8 picks a bracketed character range
                                ' followed by the % wildcard. For example, KanaType 0 gives
                                ' '[ｱ-ｵ]%', which matches a フリガナ whose first character lies from ｱ
                                ' through ｵ. Any value not listed keeps the default set just
                                ' above.
                                Select Case KanaType
                                    Case 0
                                        wstr = "'[ｱ-ｵ]%'"
                                    Case 1
                                        wstr = "'[ｶ-ｺﾞ]%'"
                                    Case 2
                                        wstr = "'[ｻ-ｿﾞ]%'"
                                    Case 3
                                        wstr = "'[ﾀ-ﾄﾞ]%'"
                                    Case 4
                                        wstr = "'[ﾅ-ﾉ]%'"
                                    Case 5
                                        wstr = "'[ﾊ-ﾎﾞ]%'"
                                    Case 6
                                        wstr = "'[ﾏ-ﾓ]%'"
                                    Case 7
                                        wstr = "'[ﾔ-ﾖ]%'"
                                    Case 8
                                        wstr = "'[ﾗ-ﾜ]%'"
                                    ' For ALL_KANA the Like condition is never appended, so this
                                    ' pattern does not reach the SQL. All accounts under the
                                    ' summary code are returned.
                                    Case ALL_KANA
                                        wstr = "'" & "*" & "'"
                                End Select


                                'SQL文作成
                                sb.AppendLine("SELECT")
                                sb.AppendLine("  *")
                                sb.AppendLine("FROM")
                                sb.AppendLine("  M_科目")
                                sb.AppendLine("WHERE")
                                sb.AppendLine("  M_科目.事業区分 = " & BusinessType.ToString & "")
                                ' This is the complement of the liability filter: only accounts
                                ' summarised into KAMOKU_FUSAI_MIBARAI.
                                sb.AppendLine("  AND M_科目.集計先コード = " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_MIBARAI & "")
                                sb.AppendLine("  AND M_科目.使用 = True")
                                sb.AppendLine("  AND M_科目.親レコード = False")
                                '全てでは無い場合
                                If KanaType <> ALL_KANA Then
                                    '文字指定条件
                                    sb.AppendLine("  AND M_科目.フリガナ Like " & wstr & "")
                                End If
                                ' Sorting by reading keeps the kana-filtered list in syllabary
                                ' order rather than display-code order.
                                sb.AppendLine("ORDER BY")
                                sb.AppendLine("  M_科目.フリガナ")


                        End Select

                        'RecordSet取得
                        ors = New ADODB.Recordset
                        ' A forward-only, read-only cursor is enough because rows are read once,
                        ' front to back, with MoveNext until EOF.
                        ors.Open(sb.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

                        '該当レコード有りの場合
                        If ors.EOF = False Then

                            'ループ
                            With Me.ListView1
                                '******************************************************************************************************************
                                '科目追加処理
                                '******************************************************************************************************************
                                'あわせて最終レコードもとれます。
                                While ors.EOF = False

                                    ' The key is "KEYS_" plus the fixed code; for example, 固定コード
                                    ' 1500 gives "KEYS_1500". The "@@@@" format right-aligns the
                                    ' code in four characters, so 科目コード 12 becomes "  12". A null
                                    ' code becomes four spaces, keeping names aligned. A 処理区分
                                    ' below zero selects image 2; any other value selects image 1.
                                    mItem = Me.ListView1.Items.Add("KEYS_" & ors.Fields("固定コード").Value, IIf(IsDBNull(ors.Fields("科目コード").Value) = True, "    ", VB6.Format(ors.Fields("科目コード").Value, "@@@@")) & " " & ors.Fields("科目名").Value, IIf(ors.Fields("処理区分").Value < 0, 2, 1))
                                    '次ページへ
                                    ors.MoveNext()
                                End While
                            End With
                        End If
                        ' The recordset is closed and released once all rows have been read.
                        ors.Close()
                        ors = Nothing

                        '-----------------------------------------------------------------------------------------------------------------------
                        '事業スケジュール
                        '-----------------------------------------------------------------------------------------------------------------------
                    Case enumKamokuType.KAMOKU_JIGYOU


                        '拠点区分 1:拠点区分 2:施設区分 3:サービス区分 4:助成金区分
                        Select Case SyuukeiType

                            '保険事業収益・経常経費補助金収益
                            Case enumSyuukeiType.SISAN_NO_BU, enumSyuukeiType.HUSAI_NO_BU, enumSyuukeiType.MIBARAI_NO_BU, enumSyuukeiType.JYUN_SISAN_NO_BU, enumSyuukeiType.ETC_NO_BU, 5

                                'SQL文作成
                                sb.AppendLine("SELECT")
                                ' The same column names repeat across the seven aliases. Rows are
                                ' therefore read by qualified names such as "M_科目_2.親レコード". Items
                                ' come only from levels 2 to 7; the root and level 1 serve the
                                ' filter and the joins.
                                sb.AppendLine("  M_科目.月次事業_集計先,")
                                sb.AppendLine("  M_科目.事業区分,")
                                sb.AppendLine("  M_科目.固定コード,")
                                sb.AppendLine("  M_科目_1.固定コード,")
                                sb.AppendLine("  M_科目_1.科目名,")
                                sb.AppendLine("  M_科目_1.親レコード,")
                                sb.AppendLine("  M_科目_2.固定コード,")
                                sb.AppendLine("  M_科目_2.科目コード,")
                                sb.AppendLine("  M_科目_2.科目名,")
                                sb.AppendLine("  M_科目_2.親レコード,")
                                sb.AppendLine("  M_科目_2.処理区分,")
                                sb.AppendLine("  M_科目_2.使用,")
                                sb.AppendLine("  M_科目_3.固定コード,")
                                sb.AppendLine("  M_科目_3.科目コード,")
                                sb.AppendLine("  M_科目_3.科目名,")
                                sb.AppendLine("  M_科目_3.親レコード,")
                                sb.AppendLine("  M_科目_3.処理区分,")
                                sb.AppendLine("  M_科目_3.使用,")
                                sb.AppendLine("  M_科目_4.固定コード,")
                                sb.AppendLine("  M_科目_4.科目コード,")
                                sb.AppendLine("  M_科目_4.科目名,")
                                sb.AppendLine("  M_科目_4.親レコード,")
                                sb.AppendLine("  M_科目_4.処理区分,")
                                sb.AppendLine("  M_科目_4.使用,")
                                sb.AppendLine("  M_科目_5.固定コード,")
                                sb.AppendLine("  M_科目_5.科目コード,")
                                sb.AppendLine("  M_科目_5.科目名,")
                                sb.AppendLine("  M_科目_5.親レコード,")
                                sb.AppendLine("  M_科目_5.処理区分,")
                                sb.AppendLine("  M_科目_5.使用,")
                                sb.AppendLine("  M_科目_6.固定コード,")
                                sb.AppendLine("  M_科目_6.科目コード,")
                                sb.AppendLine("  M_科目_6.科目名,")
                                sb.AppendLine("  M_科目_6.親レコード,")
                                sb.AppendLine("  M_科目_6.処理区分,")
                                sb.AppendLine("  M_科目_6.使用,")
                                sb.AppendLine("  M_科目_7.固定コード,")
                                sb.AppendLine("  M_科目_7.科目コード,")
                                sb.AppendLine("  M_科目_7.科目名,")
                                sb.AppendLine("  M_科目_7.親レコード,")
                                sb.AppendLine("  M_科目_7.処理区分,")
                                sb.AppendLine("  M_科目_7.使用")
                                sb.AppendLine("FROM")
                                ' Jet SQL needs each chained join wrapped in parentheses. The six
                                ' opening parentheses here are closed at the end of the first six
                                ' JOIN lines.
                                sb.AppendLine("  ((((((M_科目")
                                ' Each join attaches the rows whose 事業集計先コード equals the previous
                                ' level's 固定コード in the same 事業区分. Every result row is one path
                                ' down the summary tree. The LEFT joins keep short paths: a path
                                ' ending at level 3 has nulls in levels 4 to 7.
                                sb.AppendLine("  LEFT JOIN M_科目 AS M_科目_1 ON (M_科目.事業区分 = M_科目_1.事業区分) AND (M_科目.固定コード = M_科目_1.事業集計先コード))")
                                sb.AppendLine("  LEFT JOIN M_科目 AS M_科目_2 ON (M_科目_1.事業区分 = M_科目_2.事業区分) AND (M_科目_1.固定コード = M_科目_2.事業集計先コード))")
                                sb.AppendLine("  LEFT JOIN M_科目 AS M_科目_3 ON (M_科目_2.事業区分 = M_科目_3.事業区分) AND (M_科目_2.固定コード = M_科目_3.事業集計先コード))")
                                sb.AppendLine("  LEFT JOIN M_科目 AS M_科目_4 ON (M_科目_3.事業区分 = M_科目_4.事業区分) AND (M_科目_3.固定コード = M_科目_4.事業集計先コード))")
                                sb.AppendLine("  LEFT JOIN M_科目 AS M_科目_5 ON (M_科目_4.事業区分 = M_科目_5.事業区分) AND (M_科目_4.固定コード = M_科目_5.事業集計先コード))")
                                sb.AppendLine("  LEFT JOIN M_科目 AS M_科目_6 ON (M_科目_5.事業区分 = M_科目_6.事業区分) AND (M_科目_5.固定コード = M_科目_6.事業集計先コード))")
                                ' Seven is the deepest level this query reaches. An account nested
                                ' below M_科目_7 is never listed.
                                sb.AppendLine("  LEFT JOIN M_科目 AS M_科目_7 ON (M_科目_6.事業区分 = M_科目_7.事業区分) AND (M_科目_6.固定コード = M_科目_7.事業集計先コード)")
                                sb.AppendLine("WHERE")
                                ' Root rows are matched on 月次事業_集計先 equal to SyuukeiType plus one.
                                ' For example, a SyuukeiType of 5 matches roots whose value is 6.
                                sb.AppendLine("  M_科目.月次事業_集計先 = " & (SyuukeiType + 1).ToString & "")
                                sb.AppendLine("  AND M_科目.事業区分 = " & BusinessType.ToString & "")
                                sb.AppendLine("ORDER BY")
                                ' Sorting by display code at each level in turn keeps the leaves
                                ' grouped under their parents in the order the levels define.
                                sb.AppendLine("  M_科目_2.表示コード,")
                                sb.AppendLine("  M_科目_3.表示コード,")
                                sb.AppendLine("  M_科目_4.表示コード,")
                                sb.AppendLine("  M_科目_5.表示コード,")
                                sb.AppendLine("  M_科目_6.表示コード,")
                                sb.AppendLine("  M_科目_7.表示コード")

                                'RecordSet取得
                                ors = New ADODB.Recordset
                                ' Opened as forward-only and read-only for a single pass.
                                ors.Open(sb.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

                                ' This inner Try closes the recordset even when reading a row
                                ' fails. The outer Finally then restores the list.
                                Try

                                    '該当レコード有りの場合
                                    If ors.EOF = False Then

                                        '******************************************************************************************************************
                                        '科目追加処理
                                        '******************************************************************************************************************
                                        'あわせて最終レコードもとれます。
                                        While ors.EOF = False

                                            '************************************************************
                                            'M_科目_2
                                            '************************************************************
                                            If ors.Fields("M_科目_2.親レコード").Value = False Then

                                                '使用可の場合
                                                If ors.Fields("M_科目_2.使用").Value = True Then
                                                    ' If level 2 is not a parent, it is the leaf of this
                                                    ' path and the deeper levels of the row are ignored.
                                                    ' It becomes an item only when 使用 is True, with the
                                                    ' same key, padded code and image scheme as the
                                                    ' balance-sheet list.
                                                    mItem = Me.ListView1.Items.Add("KEYS_" & ors.Fields("M_科目_2.固定コード").Value, IIf(IsDBNull(ors.Fields("M_科目_2.科目コード").Value) = True, "    ", VB6.Format(ors.Fields("M_科目_2.科目コード").Value, "@@@@")) & " " & ors.Fields("M_科目_2.科目名").Value, IIf(ors.Fields("M_科目_2.処理区分").Value < 0, 2, 1))
                                                End If

                                                '************************************************************
                                                'M_科目_3
                                                '************************************************************
                                            ElseIf ors.Fields("M_科目_3.親レコード").Value = False Then

                                                '使用可の場合
                                                If ors.Fields("M_科目_3.使用").Value = True Then
                                                    ' Level 3 is examined only when level 2 is a parent.
                                                    ' The same rule repeats for levels 4, 5 and 6: the
                                                    ' first non-parent level from the top is treated as
                                                    ' the leaf.
                                                    mItem = Me.ListView1.Items.Add("KEYS_" & ors.Fields("M_科目_3.固定コード").Value, IIf(IsDBNull(ors.Fields("M_科目_3.科目コード").Value) = True, "    ", VB6.Format(ors.Fields("M_科目_3.科目コード").Value, "@@@@")) & " " & ors.Fields("M_科目_3.科目名").Value, IIf(ors.Fields("M_科目_3.処理区分").Value < 0, 2, 1))
                                                End If

                                                '************************************************************
                                                'M_科目_4
                                                '************************************************************
                                            ElseIf ors.Fields("M_科目_4.親レコード").Value = False Then

                                                '使用可の場合
                                                If ors.Fields("M_科目_4.使用").Value = True Then
                                                    mItem = Me.ListView1.Items.Add("KEYS_" & ors.Fields("M_科目_4.固定コード").Value, IIf(IsDBNull(ors.Fields("M_科目_4.科目コード").Value) = True, "    ", VB6.Format(ors.Fields("M_科目_4.科目コード").Value, "@@@@")) & " " & ors.Fields("M_科目_4.科目名").Value, IIf(ors.Fields("M_科目_4.処理区分").Value < 0, 2, 1))
                                                End If

                                                '************************************************************
                                                'M_科目_5
                                                '************************************************************
                                            ElseIf ors.Fields("M_科目_5.親レコード").Value = False Then

                                                '使用可の場合
                                                If ors.Fields("M_科目_5.使用").Value = True Then
                                                    mItem = Me.ListView1.Items.Add("KEYS_" & ors.Fields("M_科目_5.固定コード").Value, IIf(IsDBNull(ors.Fields("M_科目_5.科目コード").Value) = True, "    ", VB6.Format(ors.Fields("M_科目_5.科目コード").Value, "@@@@")) & " " & ors.Fields("M_科目_5.科目名").Value, IIf(ors.Fields("M_科目_5.処理区分").Value < 0, 2, 1))
                                                End If

                                                '************************************************************
                                                'M_科目_6
                                                '************************************************************
                                            ElseIf ors.Fields("M_科目_6.親レコード").Value = False Then

                                                '使用可の場合
                                                If ors.Fields("M_科目_6.使用").Value = True Then
                                                    mItem = Me.ListView1.Items.Add("KEYS_" & ors.Fields("M_科目_6.固定コード").Value, IIf(IsDBNull(ors.Fields("M_科目_6.科目コード").Value) = True, "    ", VB6.Format(ors.Fields("M_科目_6.科目コード").Value, "@@@@")) & " " & ors.Fields("M_科目_6.科目名").Value, IIf(ors.Fields("M_科目_6.処理区分").Value < 0, 2, 1))
                                                End If

                                                '************************************************************
                                                'M_科目_7
                                                '************************************************************
                                            ElseIf ors.Fields("M_科目_7.使用").Value = True Then
                                                ' Level 7 is reached when levels 2 through 6 are all
                                                ' parents. Its 親レコード is not tested, only 使用, because
                                                ' no deeper level is joined.
                                                mItem = Me.ListView1.Items.Add("KEYS_" & ors.Fields("M_科目_7.固定コード").Value, IIf(IsDBNull(ors.Fields("M_科目_7.科目コード").Value) = True, "    ", VB6.Format(ors.Fields("M_科目_7.科目コード").Value, "@@@@")) & " " & ors.Fields("M_科目_7.科目名").Value, IIf(ors.Fields("M_科目_7.処理区分").Value < 0, 2, 1))
                                            End If

                                            '次ページへ
                                            ors.MoveNext()
                                        End While
                                    End If

                                Finally
                                    ' Closed whether or not the loop completed.
                                    ors.Close()

                                End Try

                                '-----------------------------------------------------------------------------------------------------------------------
                                '収入の測定個数累計内訳
                                '-----------------------------------------------------------------------------------------------------------------------
                            Case 6

                                'SQL文作成
                                sb.AppendLine("SELECT")
                                ' A plain single-table query, listing only the five columns the
                                ' loop reads. 使用 is not in the WHERE clause; it is tested per row
                                ' below.
                                sb.AppendLine("  固定コード,")
                                sb.AppendLine("  科目コード,")
                                sb.AppendLine("  科目名,")
                                sb.AppendLine("  処理区分,")
                                sb.AppendLine("  使用")
                                sb.AppendLine("FROM")
                                sb.AppendLine("  M_科目")
                                sb.AppendLine("WHERE")
                                sb.AppendLine("  M_科目.事業区分 = " & BusinessType.ToString & "")
                                ' Both bounds are strict, so only fixed codes greater than 850000
                                ' and less than 980000 are returned. Parent records are excluded.
                                sb.AppendLine("  AND (M_科目.固定コード > " & 850000 & "")
                                sb.AppendLine("  AND M_科目.固定コード < " & 980000 & ")")
                                sb.AppendLine("  AND M_科目.親レコード = False")
                                sb.AppendLine("ORDER BY")
                                sb.AppendLine("  M_科目.表示コード")

                                'RecordSet取得
                                ors = New ADODB.Recordset
                                ' Opened as forward-only and read-only for a single pass.
                                ors.Open(sb.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

                                Try

                                    '該当レコード有りの場合
                                    If ors.EOF = False Then

                                        'ループ
                                        With Me.ListView1
                                            '******************************************************************************************************************
                                            '科目追加処理
                                            '******************************************************************************************************************
                                            'あわせて最終レコードもとれます。
                                            While ors.EOF = False

                                                '使用可の場合
                                                If ors.Fields("使用").Value = True Then
                                                    ' Rows with 使用 = True become items. The key uses
                                                    ' "KEYS_" plus 固定コード, the code is padded to four
                                                    ' characters, and the image is chosen by the sign of
                                                    ' 処理区分, as in the other lists.
                                                    mItem = Me.ListView1.Items.Add("KEYS_" & ors.Fields("固定コード").Value, VB6.Format(ors.Fields("科目コード").Value, "@@@@") & " " & ors.Fields("科目名").Value, IIf(ors.Fields("処理区分").Value < 0, 2, 1))

                                                End If

                                                '次ページへ
                                                ors.MoveNext()
                                            End While

                                        End With
                                    End If

                                Finally
                                    ' Closed in Finally so a failed row read still releases the
                                    ' recordset.
                                    ors.Close()

                                End Try

                        End Select

                        '-----------------------------------------------------------------------------------------------------------------------
                        '資金収支内訳書
                        '-----------------------------------------------------------------------------------------------------------------------
                    Case enumKamokuType.KAMOKU_SYUUSI

                        'SQL文作成
                        sb.AppendLine("SELECT")
                        ' Same seven-level shape as the business query above, but the chain
                        ' follows 収支集計先コード and the roots are filtered on 月次収支_集計先.
                        sb.AppendLine("  M_科目.月次収支_集計先,")
                        sb.AppendLine("  M_科目.事業区分,")
                        sb.AppendLine("  M_科目.固定コード,")
                        sb.AppendLine("  M_科目_1.固定コード,")
                        sb.AppendLine("  M_科目_1.科目名,")
                        sb.AppendLine("  M_科目_1.親レコード,")
                        sb.AppendLine("  M_科目_2.固定コード,")
                        sb.AppendLine("  M_科目_2.科目コード,")
                        sb.AppendLine("  M_科目_2.科目名,")
                        sb.AppendLine("  M_科目_2.親レコード,")
                        sb.AppendLine("  M_科目_2.処理区分,")
                        sb.AppendLine("  M_科目_2.使用,")
                        sb.AppendLine("  M_科目_3.固定コード,")
                        sb.AppendLine("  M_科目_3.科目コード,")
                        sb.AppendLine("  M_科目_3.科目名,")
                        sb.AppendLine("  M_科目_3.親レコード,")
                        sb.AppendLine("  M_科目_3.処理区分,")
                        sb.AppendLine("  M_科目_3.使用,")
                        sb.AppendLine("  M_科目_4.固定コード,")
                        sb.AppendLine("  M_科目_4.科目コード,")
                        sb.AppendLine("  M_科目_4.科目名,")
                        sb.AppendLine("  M_科目_4.親レコード,")
                        sb.AppendLine("  M_科目_4.処理区分,")
                        sb.AppendLine("  M_科目_4.使用,")
                        sb.AppendLine("  M_科目_5.固定コード,")
                        sb.AppendLine("  M_科目_5.科目コード,")
                        sb.AppendLine("  M_科目_5.科目名,")
                        sb.AppendLine("  M_科目_5.親レコード,")
                        sb.AppendLine("  M_科目_5.処理区分,")
                        sb.AppendLine("  M_科目_5.使用,")
                        sb.AppendLine("  M_科目_6.固定コード,")
                        sb.AppendLine("  M_科目_6.科目コード,")
                        sb.AppendLine("  M_科目_6.科目名,")
                        sb.AppendLine("  M_科目_6.親レコード,")
                        sb.AppendLine("  M_科目_6.処理区分,")
                        sb.AppendLine("  M_科目_6.使用,")
                        sb.AppendLine("  M_科目_7.固定コード,")
                        sb.AppendLine("  M_科目_7.科目コード,")
                        sb.AppendLine("  M_科目_7.科目名,")
                        sb.AppendLine("  M_科目_7.親レコード,")
                        sb.AppendLine("  M_科目_7.処理区分,")
                        sb.AppendLine("  M_科目_7.使用")
                        sb.AppendLine("FROM")
                        sb.AppendLine("  ((((((M_科目")
                        ' Each level links to the one above through 収支集計先コード within the same 事業区分.
                        ' Each row is again one path, with nulls below its last level.
                        sb.AppendLine("  LEFT JOIN M_科目 AS M_科目_1 ON (M_科目.事業区分 = M_科目_1.事業区分) AND (M_科目.固定コード = M_科目_1.収支集計先コード))")
                        sb.AppendLine("  LEFT JOIN M_科目 AS M_科目_2 ON (M_科目_1.事業区分 = M_科目_2.事業区分) AND (M_科目_1.固定コード = M_科目_2.収支集計先コード))")
                        sb.AppendLine("  LEFT JOIN M_科目 AS M_科目_3 ON (M_科目_2.事業区分 = M_科目_3.事業区分) AND (M_科目_2.固定コード = M_科目_3.収支集計先コード))")
                        sb.AppendLine("  LEFT JOIN M_科目 AS M_科目_4 ON (M_科目_3.事業区分 = M_科目_4.事業区分) AND (M_科目_3.固定コード = M_科目_4.収支集計先コード))")
                        sb.AppendLine("  LEFT JOIN M_科目 AS M_科目_5 ON (M_科目_4.事業区分 = M_科目_5.事業区分) AND (M_科目_4.固定コード = M_科目_5.収支集計先コード))")
                        sb.AppendLine("  LEFT JOIN M_科目 AS M_科目_6 ON (M_科目_5.事業区分 = M_科目_6.事業区分) AND (M_科目_5.固定コード = M_科目_6.収支集計先コード))")
                        sb.AppendLine("  LEFT JOIN M_科目 AS M_科目_7 ON (M_科目_6.事業区分 = M_科目_7.事業区分) AND (M_科目_6.固定コード = M_科目_7.収支集計先コード)")
                        sb.AppendLine("WHERE")
                        ' SyuukeiType plus one selects the root group; for example, 0 matches
                        ' roots whose 月次収支_集計先 is 1.
                        sb.AppendLine("  M_科目.月次収支_集計先 = " & (SyuukeiType + 1).ToString & "")
                        sb.AppendLine("  AND M_科目.事業区分 =" & BusinessType.ToString & "")
                        sb.AppendLine("ORDER BY")
                        sb.AppendLine("  M_科目_2.表示コード,")
                        sb.AppendLine("  M_科目_3.表示コード,")
                        sb.AppendLine("  M_科目_4.表示コード,")
                        sb.AppendLine("  M_科目_5.表示コード,")
                        sb.AppendLine("  M_科目_6.表示コード,")
                        sb.AppendLine("  M_科目_7.表示コード")

                        'RecordSet取得
                        ors = New ADODB.Recordset
                        ' Opened as forward-only and read-only, like the other queries.
                        ors.Open(sb.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

                        ' The loop below is Do … Loop Until, whose body runs before the first
                        ' test. The EOF check just inside this Try is what keeps an empty result
                        ' from reading fields.
                        Try

                            '該当レコード有りの場合
                            If ors.EOF = False Then

                                '******************************************************************************************************************
                                '科目追加処理
                                '******************************************************************************************************************
                                'あわせて最終レコードもとれます。
                                Do

                                    '************************************************************
                                    'M_科目_2
                                    '************************************************************
                                    If ors.Fields("M_科目_2.親レコード").Value = False Then

                                        '使用可の場合
                                        If ors.Fields("M_科目_2.使用").Value = True Then
                                            ' As in the business list, the first non-parent level
                                            ' from level 2 downward is taken as the leaf. It is
                                            ' added only if 使用 is True.
                                            mItem = Me.ListView1.Items.Add("KEYS_" & ors.Fields("M_科目_2.固定コード").Value, IIf(IsDBNull(ors.Fields("M_科目_2.科目コード").Value) = True, "    ", VB6.Format(ors.Fields("M_科目_2.科目コード").Value, "@@@@")) & " " & ors.Fields("M_科目_2.科目名").Value, IIf(ors.Fields("M_科目_2.処理区分").Value < 0, 2, 1))
                                        End If

                                        '************************************************************
                                        'M_科目_3
                                        '************************************************************
                                    ElseIf ors.Fields("M_科目_3.親レコード").Value = False Then

                                        '使用可の場合
                                        If ors.Fields("M_科目_3.使用").Value = True Then
                                            mItem = Me.ListView1.Items.Add("KEYS_" & ors.Fields("M_科目_3.固定コード").Value, IIf(IsDBNull(ors.Fields("M_科目_3.科目コード").Value) = True, "    ", VB6.Format(ors.Fields("M_科目_3.科目コード").Value, "@@@@")) & " " & ors.Fields("M_科目_3.科目名").Value, IIf(ors.Fields("M_科目_3.処理区分").Value < 0, 2, 1))
                                        End If

                                        '************************************************************
                                        'M_科目_4
                                        '************************************************************
                                    ElseIf ors.Fields("M_科目_4.親レコード").Value = False Then

                                        '使用可の場合
                                        If ors.Fields("M_科目_4.使用").Value = True Then
                                            mItem = Me.ListView1.Items.Add("KEYS_" & ors.Fields("M_科目_4.固定コード").Value, IIf(IsDBNull(ors.Fields("M_科目_4.科目コード").Value) = True, "    ", VB6.Format(ors.Fields("M_科目_4.科目コード").Value, "@@@@")) & " " & ors.Fields("M_科目_4.科目名").Value, IIf(ors.Fields("M_科目_4.処理区分").Value < 0, 2, 1))
                                        End If

                                        '************************************************************
                                        'M_科目_5
                                        '************************************************************
                                    ElseIf ors.Fields("M_科目_5.親レコード").Value = False Then

                                        '使用可の場合
                                        If ors.Fields("M_科目_5.使用").Value = True Then
                                            mItem = Me.ListView1.Items.Add("KEYS_" & ors.Fields("M_科目_5.固定コード").Value, IIf(IsDBNull(ors.Fields("M_科目_5.科目コード").Value) = True, "    ", VB6.Format(ors.Fields("M_科目_5.科目コード").Value, "@@@@")) & " " & ors.Fields("M_科目_5.科目名").Value, IIf(ors.Fields("M_科目_5.処理区分").Value < 0, 2, 1))
                                        End If

                                        '************************************************************
                                        'M_科目_6
                                        '************************************************************
                                    ElseIf ors.Fields("M_科目_6.親レコード").Value = False Then

                                        '使用可の場合
                                        If ors.Fields("M_科目_6.使用").Value = True Then
                                            mItem = Me.ListView1.Items.Add("KEYS_" & ors.Fields("M_科目_6.固定コード").Value, IIf(IsDBNull(ors.Fields("M_科目_6.科目コード").Value) = True, "    ", VB6.Format(ors.Fields("M_科目_6.科目コード").Value, "@@@@")) & " " & ors.Fields("M_科目_6.科目名").Value, IIf(ors.Fields("M_科目_6.処理区分").Value < 0, 2, 1))
                                        End If

                                        '************************************************************
                                        'M_科目_7
                                        '************************************************************
                                    ElseIf ors.Fields("M_科目_7.使用").Value = True Then
                                        ' The deepest joined level is tested only for 使用, since
                                        ' nothing is joined below it.
                                        mItem = Me.ListView1.Items.Add("KEYS_" & ors.Fields("M_科目_7.固定コード").Value, IIf(IsDBNull(ors.Fields("M_科目_7.科目コード").Value) = True, "    ", VB6.Format(ors.Fields("M_科目_7.科目コード").Value, "@@@@")) & " " & ors.Fields("M_科目_7.科目名").Value, IIf(ors.Fields("M_科目_7.処理区分").Value < 0, 2, 1))

                                    End If

                                    '次ページへ
                                    ors.MoveNext()

                                Loop Until ors.EOF = True

                            End If

                        Finally
                            ' Closed in Finally so errors during the loop still release it.
                            ors.Close()

                        End Try

                End Select

                '-----------------------------------------------------------------------------------------------------------------------
            End If
            '-----------------------------------------------------------------------------------------------------------------------
            ' 一覧形式
            '-----------------------------------------------------------------------------------------------------------------------
            If ViewMode = enumViewMode.FORM_VIEWMODE_CHK Then

                '--------------------------------------------------------------------------------------
                ''科目　代入
                '--------------------------------------------------------------------------------------
                sb = New System.Text.StringBuilder()

                '科目区分
                Select Case KamokuType

                    ''--------------------------------------------------------------------------------------
                    ''貸借対照表
                    ''--------------------------------------------------------------------------------------
                    Case enumKamokuType.KAMOKU_TAISYAKU

                        ' Check mode uses the same code ranges as list mode but replaces the 親レコード
                        ' filter with 種別 = SyubetuType, so parent records are listed too. All
                        ' cases except the kana search end without ORDER BY, leaving room for the
                        ' parent-code condition appended after this Select.
                        Select Case SyuukeiType

                            '固定資産の部  
                            Case enumSyuukeiType.SISAN_NO_BU
                                'SQL文作成
                                sb.AppendLine("SELECT")
                                ' All columns are fetched because the shared loop reads 印刷科目名 and
                                ' 親レコード as well as the code fields.
                                sb.AppendLine("  *")
                                sb.AppendLine("FROM")
                                sb.AppendLine("  M_科目")
                                sb.AppendLine("WHERE")
                                sb.AppendLine("  M_科目.事業区分 = " & BusinessType.ToString & "")
                                sb.AppendLine("  AND M_科目.固定コード < " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_GOUKEI & "")
                                sb.AppendLine("  AND M_科目.使用 = True")
                                ' Only accounts whose 種別 equals the current SyubetuType are
                                ' listed.
                                sb.AppendLine("  AND M_科目.種別 = " & SyubetuType)

                            '負債の部    
                            Case enumSyuukeiType.HUSAI_NO_BU
                                'SQL文作成
                                sb.AppendLine("SELECT")
                                sb.AppendLine("  *")
                                sb.AppendLine("FROM")
                                sb.AppendLine("  M_科目")
                                sb.AppendLine("WHERE")
                                sb.AppendLine("  M_科目.事業区分 = " & BusinessType.ToString & "")
                                ' The parentheses group both bounds so the later AND conditions
                                ' apply to the whole range.
                                sb.AppendLine("  AND (M_科目.固定コード > " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI & "")
                                sb.AppendLine("  AND M_科目.固定コード < " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_JUNSISAN & ")")
                                sb.AppendLine("  AND M_科目.使用 = True")
                                sb.AppendLine("  AND M_科目.種別 = " & SyubetuType)

                            '純資産の部
                            Case enumSyuukeiType.JYUN_SISAN_NO_BU
                                'SQL文作成
                                sb.AppendLine("SELECT")
                                sb.AppendLine("  *")
                                sb.AppendLine("FROM")
                                sb.AppendLine("  M_科目")
                                sb.AppendLine("WHERE")
                                sb.AppendLine("  M_科目.事業区分 = " & BusinessType.ToString & "")
                                sb.AppendLine("  AND (M_科目.固定コード > " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_JUNSISAN & "")
                                sb.AppendLine("  AND M_科目.固定コード < " & ClassKamoku.KAMOKU_TAISYAKU_END & ")")
                                sb.AppendLine("  AND M_科目.使用 = True")
                                sb.AppendLine("  AND M_科目.種別 = " & SyubetuType)

                            '繰越・増減科目
                            Case enumSyuukeiType.ETC_NO_BU
                                'SQL文作成
                                sb.AppendLine("SELECT")
                                sb.AppendLine("  *")
                                sb.AppendLine("FROM")
                                sb.AppendLine("  M_科目")
                                sb.AppendLine("WHERE")
                                sb.AppendLine("  事業区分 = " & BusinessType.ToString & "")
                                sb.AppendLine("  AND (固定コード = " & ClassKamoku.KAMOKU_SONOTA.SIHARAI_SIKIN & "")
                                sb.AppendLine("  OR 固定コード = " & ClassKamoku.KAMOKU_SONOTA.FUGUGOU_SYOGUTI & "")
                                sb.AppendLine("  OR 固定コード = " & ClassKamoku.KAMOKU_SONOTA.KAMOKU_SYOGUTI & ")")
                                sb.AppendLine("  AND 使用 = True")
                                sb.AppendLine("  AND 種別 = " & SyubetuType)

                            'かな検索 ---------------------------------------------------------------
                            Case enumSyuukeiType.MIBARAI_NO_BU

                                '**************************
                                wstr = "'" & "*" & "'"
                                ' Same KanaType-to-pattern mapping as in list mode.
                                Select Case KanaType
                                    Case 0
                                        wstr = "'[ｱ-ｵ]%'"
                                    Case 1
                                        wstr = "'[ｶ-ｺﾞ]%'"
                                    Case 2
                                        wstr = "'[ｻ-ｿﾞ]%'"
                                    Case 3
                                        wstr = "'[ﾀ-ﾄﾞ]%'"
                                    Case 4
                                        wstr = "'[ﾅ-ﾉ]%'"
                                    Case 5
                                        wstr = "'[ﾊ-ﾎﾞ]%'"
                                    Case 6
                                        wstr = "'[ﾏ-ﾓ]%'"
                                    Case 7
                                        wstr = "'[ﾔ-ﾖ]%'"
                                    Case 8
                                        wstr = "'[ﾗ-ﾜ]%'"
                                    Case ALL_KANA
                                        wstr = "'" & "*" & "'"
                                End Select


                                'SQL文作成
                                sb.AppendLine("SELECT")
                                sb.AppendLine("  *")
                                sb.AppendLine("FROM")
                                sb.AppendLine("  M_科目")
                                sb.AppendLine("WHERE")
                                sb.AppendLine("  M_科目.事業区分 = " & BusinessType.ToString & "")
                                ' Unlike the other check-mode cases, this one keeps the 親レコード =
                                ' False filter and ends with its own ORDER BY. For that reason the
                                ' code after the Select skips it.
                                sb.AppendLine("  AND M_科目.集計先コード = " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_MIBARAI & "")
                                sb.AppendLine("  AND M_科目.使用 = True")
                                sb.AppendLine("  AND M_科目.親レコード = False")
                                '全てでは無い場合
                                If KanaType <> ALL_KANA Then
                                    '文字指定条件
                                    sb.AppendLine("  AND M_科目.フリガナ Like " & wstr & "")
                                End If

                                ' Kana results are ordered by reading, as in list mode.
                                sb.AppendLine("ORDER BY")
                                sb.AppendLine("  M_科目.フリガナ")

                        End Select

                        '仮払け金、リースの場合以外
                        If SyuukeiType <> enumSyuukeiType.MIBARAI_NO_BU Then
                            '集計先が「親科目」以外の場合
                            If CInt(SyubetuType) > 1 Then
                                '集計先CODE条件
                                sb.AppendLine("  AND 集計先コード = " & Mid(TempKEY(CInt(SyubetuType)), 6, Len(TempKEY(CInt(SyubetuType)))) & "")
                            End If
                            '"ORDER BY 表示コード"
                            sb.AppendLine("ORDER BY")
                            ' ORDER BY goes last because any WHERE condition must precede it.
                            ' Before it, when SyubetuType is above 1, a 集計先コード condition is added
                            ' from the parent's key with its first five characters removed by Mid.
                            ' For example, "KEYS_2100" yields "2100", giving "AND 集計先コード = 2100".
                            ' The length argument is the whole key length, which only means "the
                            ' rest of the string".
                            sb.AppendLine("  M_科目.表示コード")

                        End If

                        '-----------------------------------------------------------------------------------------------------------------------
                        '資金収支内訳書
                        '-----------------------------------------------------------------------------------------------------------------------
                    Case enumKamokuType.KAMOKU_SYUUSI

                        '種別
                        If SyubetuType = enumSyubetuType.SYUBETU_HOJYO Then

                            'SQL文作成
                            sb.AppendLine("SELECT")
                            ' Joins each root to its direct children through 収支集計先コード. Roots are
                            ' selected by 月次収支_集計先 = SyuukeiType + 1. Only the child's columns
                            ' that the shared loop reads are returned, including 印刷科目名 for
                            ' display.
                            sb.AppendLine("  M_科目.月次収支_集計先,")
                            sb.AppendLine("  M_科目_1.固定コード,")
                            sb.AppendLine("  M_科目_1.印刷科目名,")
                            sb.AppendLine("  M_科目_1.表示コード,")
                            sb.AppendLine("  M_科目_1.科目コード,")
                            sb.AppendLine("  M_科目_1.使用,")
                            sb.AppendLine("  M_科目_1.親レコード,")
                            sb.AppendLine("  M_科目_1.処理区分")
                            sb.AppendLine("FROM")
                            sb.AppendLine("  M_科目")
                            ' Each display column is selected once, from M_科目_1 only. The shared
                            ' loop can therefore read the unqualified names in both this query and
                            ' the single-table ones.
                            sb.AppendLine("  LEFT JOIN M_科目 AS M_科目_1 ON (M_科目.事業区分 = M_科目_1.事業区分) AND (M_科目.固定コード = M_科目_1.収支集計先コード)")
                            sb.AppendLine("WHERE")
                            sb.AppendLine("  M_科目.月次収支_集計先 = " & (SyuukeiType + 1).ToString & "")
                            sb.AppendLine("  AND M_科目.事業区分 = " & BusinessType.ToString & "")
                            ' Testing the joined alias in WHERE drops roots that have no child,
                            ' since a null 使用 never equals True. The LEFT JOIN therefore behaves
                            ' like an inner join here.
                            sb.AppendLine("  AND M_科目_1.使用 = True")
                            sb.AppendLine("ORDER BY")
                            sb.AppendLine("  M_科目_1.表示コード")

                        Else
                            '集計先が「親科目」以外の場合
                            If CInt(SyubetuType) > 1 Then
                                'SQL文作成
                                sb.AppendLine("SELECT")
                                ' For a chosen parent, this lists its direct children whose
                                ' 収支集計先コード equals the parent code, taken from TempKEY after the
                                ' five-character prefix.
                                sb.AppendLine("  *")
                                sb.AppendLine("FROM")
                                sb.AppendLine("  M_科目")
                                sb.AppendLine("WHERE")
                                ' Mid from position 6 strips "KEYS_"; for example, "KEYS_3050"
                                ' becomes 3050 in the condition.
                                sb.AppendLine("  収支集計先コード = " & Mid(TempKEY(CInt(SyubetuType)), 6, Len(TempKEY(CInt(SyubetuType)))) & "")
                                sb.AppendLine("  AND M_科目.事業区分 = " & BusinessType.ToString & "")
                                sb.AppendLine("  AND M_科目.使用 = True")
                                sb.AppendLine("ORDER BY")
                                sb.AppendLine("  M_科目.表示コード")
                            End If


                        End If


                        '-----------------------------------------------------------------------------------------------------------------------
                        '事業スケジュール
                        '-----------------------------------------------------------------------------------------------------------------------
                    Case enumKamokuType.KAMOKU_JIGYOU

                        '種別
                        If SyubetuType = enumSyubetuType.SYUBETU_HOJYO Then
                            ' Same one-level shape as the income/expense HOJYO query, but the join
                            ' follows 事業集計先コード and roots are chosen by 月次事業_集計先.
                            sb.AppendLine("SELECT")
                            sb.AppendLine("  M_科目_1.固定コード,")
                            sb.AppendLine("  M_科目_1.印刷科目名,")
                            sb.AppendLine("  M_科目_1.表示コード,")
                            sb.AppendLine("  M_科目_1.科目コード,")
                            sb.AppendLine("  M_科目_1.使用,")
                            sb.AppendLine("  M_科目_1.親レコード,")
                            sb.AppendLine("  M_科目_1.処理区分,")
                            sb.AppendLine("  M_科目.月次事業_集計先")
                            sb.AppendLine("FROM")
                            sb.AppendLine("  M_科目")
                            ' The join compares both the parent code and 事業区分, so a child is
                            ' matched only within the same business division.
                            sb.AppendLine("  LEFT JOIN M_科目 AS M_科目_1 ON (M_科目.固定コード = M_科目_1.事業集計先コード) AND (M_科目.事業区分 = M_科目_1.事業区分)")
                            sb.AppendLine("WHERE")
                            sb.AppendLine("  M_科目_1.使用 = True")
                            sb.AppendLine("  AND M_科目.事業区分 = " & BusinessType.ToString & "")
                            ' The sum SyuukeiType + 1 is converted to text by the & operator; for
                            ' example, 2 becomes "3".
                            sb.AppendLine("  AND M_科目.月次事業_集計先 =  " & (SyuukeiType + 1))
                            sb.AppendLine("ORDER BY")
                            sb.AppendLine("  M_科目_1.表示コード")

                            '科目の場合
                        Else
                            '集計先が「親科目」以外の場合
                            If CInt(SyubetuType) > 1 Then
                                ' Single-table query for the direct children of the chosen parent
                                ' in the business hierarchy.
                                sb.AppendLine("SELECT")
                                sb.AppendLine("  *")
                                sb.AppendLine("FROM")
                                sb.AppendLine("  M_科目")
                                sb.AppendLine("WHERE")
                                ' The parent code is the TempKEY entry after its "KEYS_" prefix,
                                ' as in the other check-mode filters.
                                sb.AppendLine("  事業集計先コード = " & Mid(TempKEY(CInt(SyubetuType)), 6, Len(TempKEY(CInt(SyubetuType)))))
                                sb.AppendLine("  AND M_科目.事業区分 = " & BusinessType.ToString & "")
                                sb.AppendLine("  AND M_科目.使用 = True")
                                sb.AppendLine("ORDER BY")
                                sb.AppendLine("  M_科目.表示コード")
                            End If


                        End If

                End Select

                'RecordSet取得
                ors = New ADODB.Recordset
                ' One recordset is opened for whichever check-mode statement was built above.
                ors.Open(sb.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

                ' For each row, the text is 印刷科目名 plus "→" when 親レコード is True, so a parent named X
                ' is shown as "X→". The key is "KEYS_" plus 固定コード. The code is padded to four
                ' characters, or four spaces when null, and the image is 2 for a negative 処理区分 and
                ' 1 otherwise.
                Try

                    '該当レコード有りの場合
                    If ors.EOF = False Then

                        'ループ
                        With Me.ListView1
                            '******************************************************************************************************************
                            '科目追加処理
                            '******************************************************************************************************************
                            'あわせて最終レコードもとれます。
                            While ors.EOF = False

                                'キーを作成
                                wstr = IIf(ors.Fields("親レコード").Value = True, ors.Fields("印刷科目名").Value & "→", ors.Fields("印刷科目名").Value)


                                ''処理区分:  -1:収入    1:支出

                                mItem = Me.ListView1.Items.Add("KEYS_" & ors.Fields("固定コード").Value, IIf(IsDBNull(ors.Fields("科目コード").Value) = True, "    ", VB6.Format(ors.Fields("科目コード").Value, "@@@@")) & " " & wstr, IIf(ors.Fields("処理区分").Value < 0, 2, 1))

                                '次ページへ
                                ors.MoveNext()
                            End While
                        End With
                    End If

                Finally
                    ' Closed even if a row read fails.
                    ors.Close()

                End Try


            End If

            ''==============================================================================

        Finally
            ' EndUpdate ends the BeginUpdate above. The SetRedraw(…, 1) call that follows undoes
            ' the earlier SetRedraw(…, 0), and both run even when a query has thrown.
            Me.ListView1.EndUpdate()
            '-------------------------------------------
            '更新許可
            '-------------------------------------------
            ModuleMessages.SetRedraw(Me.ListView1.Handle, 1)
            ' Refresh forces a repaint, since paint messages were suppressed while the items were
            ' added.
            Me.ListView1.Refresh()
            ' Resets the wait cursor set before the queries, whether or not they succeeded.
            Cursor.Current = System.Windows.Forms.Cursors.Default

        End Try

    End Sub


End Class
