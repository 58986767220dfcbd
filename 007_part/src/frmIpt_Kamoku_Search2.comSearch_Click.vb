' Filters the account list on the search form by the text typed in txtSearchStr, rebuilding
' ListView1 from the M_科目 table over the DB connection. A blank search hands off to ViewKamokuList
' and ListSetFocus. Otherwise the list is cleared and refilled from one of three queries, chosen
' by ViewMode and KamokuType, with each candidate name tested by KamokuSearch. The 収支 and 事業
' queries walk a parent-to-child chain of up to seven self-joined levels. Redraw, layout and
' cursor changes are made before the fill and undone in a Finally, so they are restored even if a
' query throws.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Text
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmIpt_Kamoku_Search2
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Runs on the search button; its result is the contents and first-item selection of ListView1,
	''' and it writes Up_Down only when no parent header is added.
	''' </summary>
	Private Sub comSearch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comSearch.Click
		
		Dim j As Short
		Dim rs As ADODB.Recordset
		Dim sbSQL As StringBuilder
		' Per-row flag for the final 事業 query: True means add the row, cleared when the name does
		' not match or the key is already listed.
		Dim fg As Boolean
        Dim listItm As System.Windows.Forms.ListViewItem
		
		
		' Whitespace-only input counts as empty, so a search for "  " shows the full list through
		' ViewKamokuList instead of filtering.
		If Trim(txtSearchStr.Text) = "" Then
			Call ViewKamokuList()
			
			Call ListSetFocus()
			
			' Selecting item 0 and calling Select gives the list keyboard focus with a current
			' row; on an empty list nothing is selected.
			If ListView1.Items.Count > 0 Then
				ListView1.Items(0).Selected = True
				
				ListView1.Select()
			End If
		Else
			' SetRedraw(…, 0) and the wait cursor are paired with SetRedraw(…, 1) and MousePoint_0
			' in the Finally below; moving either call outside the Try would leave the list frozen
			' or the cursor stuck if a query fails.
			System.Windows.Forms.Cursor.Current = MousePoint_1
			SetRedraw(ListView1.Handle, 0)
			'UPGRADE_WARNING: コントロール ListView1 のプロパティ LabelEdit の優先順位を満たすには、新しい SelectedLabelEdits クラス を使用します。 をクリックしてください。
			Call ListView1.SuspendLayout()
			Try
				'UPGRADE_WARNING: View に新しい値が与えられました。 をクリックしてください。
				ListView1.View = System.Windows.Forms.View.List
				' Label editing is switched off so a click on an item cannot start renaming it;
				' ImageList1 supplies images 1 and 2 used by the Add calls.
				ListView1.LabelEdit = False
				ListView1.SmallImageList = ImageList1
				
				' The list is emptied before any branch runs, so a ViewMode or KamokuType with no
				' matching Case leaves only the optional header rows.
				Call ListView1.Items.Clear()
				
				'－－－－－－－  次の科目の検索 －－－－－－－－－－
				'一般、収支、事業科目で、科目の途中に合致するデータがないか検索
				
				If (ViewMode = enumViewMode.FORM_VIEWMODE_CHK) And (SyubetuType > 1) Then
					' In check mode with SyubetuType above 1, the parent account stored in the
					' TempKEY/TempText/TempTaisyaku arrays at that index heads the list, followed
					' by a blank separator row, so search hits start at index 2.
					listItm = ListView1.Items.Add(TempKEY(SyubetuType), TempText(SyubetuType) & " [ 親科目 ]", TempTaisyaku(SyubetuType))
					' The separator has an empty key, text and image value; it stays in the list
					' and is counted by the scans below.
					listItm = ListView1.Items.Add("", "", "")
				Else
					' Up_Down is reset only on this path; after a header is added it keeps
					' whatever value it had before.
					Up_Down = False
				End If
				
				'科目種別ごとに動作が異なる
				Select Case ViewMode
					' Only FORM_VIEWMODE adds search hits; every other ViewMode falls through with
					' just the header rows, if any.
					Case enumViewMode.FORM_VIEWMODE
						Select Case KamokuType
							Case enumKamokuType.KAMOKU_TAISYAKU
								sbSQL = New StringBuilder
								sbSQL.AppendLine("SELECT")
								sbSQL.AppendLine("  *")
								sbSQL.AppendLine("FROM")
								sbSQL.AppendLine("  M_科目")
								sbSQL.AppendLine("WHERE")
								sbSQL.AppendLine("  M_科目.事業区分 = " & BusinessType.ToString)
								' Strict less-than against ClassKamoku.KAMOKU_TAISYAKU_END, so an
								' account whose fixed code equals that constant is excluded;
								' parent records and unused accounts are filtered in SQL, so the
								' loop only tests names.
								sbSQL.AppendLine("  AND M_科目.固定コード < " & ClassKamoku.KAMOKU_TAISYAKU_END)
								sbSQL.AppendLine("  AND M_科目.使用 = True")
								sbSQL.AppendLine("  AND M_科目.親レコード = False")
								sbSQL.AppendLine("ORDER BY")
								sbSQL.AppendLine("  M_科目.表示コード")
								rs = New ADODB.Recordset
								' ADO arguments 0, 1 and -1 are forward-only cursor, read-only
								' lock and unknown command type, so the rows are read once in
								' order with MoveNext and cannot be revisited.
								rs.Open(sbSQL.ToString, DB, 0, 1, -1)
								
								Try
									If Not rs.EOF Then
										With ListView1
											Do Until rs.EOF
												'リストビューに表示する（科目番号が一致する場合）
												If KamokuSearch((IIf(IsDBNull(rs.Fields("科目名").Value), "", rs.Fields("科目名").Value)), txtSearchStr.Text) Then
													' Key "KEYS_" plus the fixed code lets later code
													' find an item by Name; "@@@@" right-aligns the code
													' in four characters (code 12 becomes "  12 " before
													' the name), a null code becomes four spaces to keep
													' columns aligned, and 処理区分 below zero picks image
													' 2, otherwise image 1.
													listItm = ListView1.Items.Add("KEYS_" & rs.Fields("固定コード").Value, IIf(IsDBNull(rs.Fields("科目コード").Value), "    ", VB6.Format(rs.Fields("科目コード").Value, "@@@@")) & " " & rs.Fields("科目名").Value, IIf(rs.Fields("処理区分").Value < 0, 2, 1))
												End If
												
												' Without MoveNext the loop would never reach EOF.
												Call rs.MoveNext()
											Loop
										End With
									End If
								Finally
									' Close sits in Finally so the recordset is released even when
									' a field read or KamokuSearch throws mid-loop.
									Call rs.Close()
								End Try
								
							Case enumKamokuType.KAMOKU_SYUUSI
								
								sbSQL = New StringBuilder
								sbSQL.AppendLine("SELECT")
								sbSQL.AppendLine("  M_科目_2.使用,")
								sbSQL.AppendLine("  M_科目_3.使用,")
								sbSQL.AppendLine("  M_科目_4.使用,")
								sbSQL.AppendLine("  M_科目_5.使用,")
								sbSQL.AppendLine("  M_科目_6.使用,")
								sbSQL.AppendLine("  M_科目_7.使用,")
								sbSQL.AppendLine("  M_科目.月次収支_集計先,")
								sbSQL.AppendLine("  M_科目.事業区分,")
								sbSQL.AppendLine("  M_科目.固定コード,")
								sbSQL.AppendLine("  M_科目_1.固定コード,")
								sbSQL.AppendLine("  M_科目_1.科目名,")
								sbSQL.AppendLine("  M_科目_1.親レコード,")
								sbSQL.AppendLine("  M_科目_2.固定コード,")
								sbSQL.AppendLine("  M_科目_2.科目コード,")
								sbSQL.AppendLine("  M_科目_2.科目名,")
								sbSQL.AppendLine("  M_科目_2.親レコード,")
								sbSQL.AppendLine("  M_科目_2.処理区分,")
								sbSQL.AppendLine("  M_科目_3.固定コード,")
								sbSQL.AppendLine("  M_科目_3.科目コード,")
								sbSQL.AppendLine("  M_科目_3.科目名,")
								sbSQL.AppendLine("  M_科目_3.親レコード,")
								sbSQL.AppendLine("  M_科目_3.処理区分,")
								sbSQL.AppendLine("  M_科目_4.固定コード,")
								sbSQL.AppendLine("  M_科目_4.科目コード,")
								sbSQL.AppendLine("  M_科目_4.科目名,")
								sbSQL.AppendLine("  M_科目_4.処理区分,")
								sbSQL.AppendLine("  M_科目_4.親レコード,")
								sbSQL.AppendLine("  M_科目_4.表示コード,")
								sbSQL.AppendLine("  M_科目_5.表示コード,")
								sbSQL.AppendLine("  M_科目_5.固定コード,")
								sbSQL.AppendLine("  M_科目_5.科目コード,")
								sbSQL.AppendLine("  M_科目_5.科目名,")
								sbSQL.AppendLine("  M_科目_5.親レコード,")
								sbSQL.AppendLine("  M_科目_5.処理区分,")
								sbSQL.AppendLine("  M_科目_6.表示コード,")
								sbSQL.AppendLine("  M_科目_6.固定コード,")
								sbSQL.AppendLine("  M_科目_6.科目コード,")
								sbSQL.AppendLine("  M_科目_6.科目名,")
								sbSQL.AppendLine("  M_科目_6.親レコード,")
								sbSQL.AppendLine("  M_科目_6.処理区分,")
								sbSQL.AppendLine("  M_科目_7.表示コード,")
								sbSQL.AppendLine("  M_科目_7.固定コード,")
								sbSQL.AppendLine("  M_科目_7.科目コード,")
								sbSQL.AppendLine("  M_科目_7.科目名,")
								sbSQL.AppendLine("  M_科目_7.親レコード,")
								sbSQL.AppendLine("  M_科目_7.処理区分")
								sbSQL.AppendLine("FROM")
								sbSQL.AppendLine("  ((((((M_科目")
								' The INNER JOIN keeps only roots that have at least one child by
								' 収支集計先コード, and each LEFT JOIN adds one more level, so a row is
								' one path of up to seven levels and deeper levels are null where
								' the path ends.
								sbSQL.AppendLine("  INNER JOIN M_科目 AS M_科目_1 ON (M_科目.事業区分 = M_科目_1.事業区分) AND (M_科目.固定コード = M_科目_1.収支集計先コード))")
								sbSQL.AppendLine("  LEFT JOIN M_科目 AS M_科目_2 ON (M_科目_1.事業区分 = M_科目_2.事業区分) AND (M_科目_1.固定コード = M_科目_2.収支集計先コード))")
								sbSQL.AppendLine("  LEFT JOIN M_科目 AS M_科目_3 ON (M_科目_2.事業区分 = M_科目_3.事業区分) AND (M_科目_2.固定コード = M_科目_3.収支集計先コード))")
								sbSQL.AppendLine("  LEFT JOIN M_科目 AS M_科目_4 ON (M_科目_3.事業区分 = M_科目_4.事業区分) AND (M_科目_3.固定コード = M_科目_4.収支集計先コード))")
								sbSQL.AppendLine("  LEFT JOIN M_科目 AS M_科目_5 ON (M_科目_4.事業区分 = M_科目_5.事業区分) AND (M_科目_4.固定コード = M_科目_5.収支集計先コード))")
								sbSQL.AppendLine("  LEFT JOIN M_科目 AS M_科目_6 ON (M_科目_5.事業区分 = M_科目_6.事業区分) AND (M_科目_5.固定コード = M_科目_6.収支集計先コード))")
								sbSQL.AppendLine("  LEFT JOIN M_科目 AS M_科目_7 ON (M_科目_6.事業区分 = M_科目_7.事業区分) AND (M_科目_6.固定コード = M_科目_7.収支集計先コード)")
								sbSQL.AppendLine("WHERE")
								' Root rows must have 月次収支_集計先 above zero and the current business
								' type, and at least one of levels 2 to 7 must be a used,
								' non-parent account, otherwise the row is dropped before reaching
								' the loop.
								sbSQL.AppendLine("  (M_科目.月次収支_集計先 > 0")
								sbSQL.AppendLine("  AND M_科目.事業区分 = " & BusinessType.ToString & ")")
								sbSQL.AppendLine("  AND (M_科目_2.使用=True AND M_科目_2.親レコード=False")
								sbSQL.AppendLine("  OR M_科目_3.使用=True AND M_科目_3.親レコード=False")
								sbSQL.AppendLine("  OR M_科目_4.使用=True AND M_科目_4.親レコード=False")
								sbSQL.AppendLine("  OR M_科目_5.使用=True AND M_科目_5.親レコード=False")
								sbSQL.AppendLine("  OR M_科目_6.使用=True AND M_科目_6.親レコード=False")
								sbSQL.AppendLine("  OR M_科目_7.使用=True AND M_科目_7.親レコード=False)")
								sbSQL.AppendLine("ORDER BY")
								' Sorting by level-2 display code first, then deeper levels, keeps
								' children grouped under their level-2 ancestor in display order.
								sbSQL.AppendLine("  M_科目_2.表示コード,")
								sbSQL.AppendLine("  M_科目_3.表示コード,")
								sbSQL.AppendLine("  M_科目_4.表示コード,")
								sbSQL.AppendLine("  M_科目_5.表示コード,")
								sbSQL.AppendLine("  M_科目_6.表示コード,")
								sbSQL.AppendLine("  M_科目_7.表示コード")
								rs = New ADODB.Recordset
								rs.Open(sbSQL.ToString, DB, 0, 1, -1)
								Try
									If Not rs.EOF Then
										With ListView1
											Do Until rs.EOF
												' Fields are read by alias-qualified names because
												' every level returns columns with the same base
												' names; the ElseIf chain takes the shallowest level
												' from 2 to 6 whose 親レコード is False, and only that
												' level is considered for the row.
												If rs.Fields("M_科目_2.親レコード").Value = False Then
													If rs.Fields("M_科目_2.使用").Value = True Then
														'リストビューに表示する（科目番号が一致する場合）
														If KamokuSearch((IIf(IsDBNull(rs.Fields("M_科目_2.科目名").Value), "", rs.Fields("M_科目_2.科目名").Value)), txtSearchStr.Text) Then
															' Example: if level 2 is a parent and level 3 is a
															' used non-parent whose name matches, level 3 is
															' added and levels 4 to 7 of that row are ignored;
															' if level 3 is unused, nothing from the row is
															' added.
															listItm = ListView1.Items.Add("KEYS_" & rs.Fields("M_科目_2.固定コード").Value, IIf(IsDBNull(rs.Fields("M_科目_2.科目コード").Value), "    ", VB6.Format(rs.Fields("M_科目_2.科目コード").Value, "@@@@")) & " " & rs.Fields("M_科目_2.科目名").Value, IIf(rs.Fields("M_科目_2.処理区分").Value < 0, 2, 1))
														End If
													End If
												ElseIf rs.Fields("M_科目_3.親レコード").Value = False Then
													If rs.Fields("M_科目_3.使用").Value = True Then
														'リストビューに表示する（科目番号が一致する場合）
														If KamokuSearch((IIf(IsDBNull(rs.Fields("M_科目_3.科目名").Value), "", rs.Fields("M_科目_3.科目名").Value)), txtSearchStr.Text) Then
															listItm = ListView1.Items.Add("KEYS_" & rs.Fields("M_科目_3.固定コード").Value, IIf(IsDBNull(rs.Fields("M_科目_3.科目コード").Value), "    ", VB6.Format(rs.Fields("M_科目_3.科目コード").Value, "@@@@")) & " " & rs.Fields("M_科目_3.科目名").Value, IIf(rs.Fields("M_科目_3.処理区分").Value < 0, 2, 1))
														End If
													End If
												ElseIf rs.Fields("M_科目_4.親レコード").Value = False Then
													If rs.Fields("M_科目_4.使用").Value = True Then
														'リストビューに表示する（科目番号が一致する場合）
														If KamokuSearch((IIf(IsDBNull(rs.Fields("M_科目_4.科目名").Value), "", rs.Fields("M_科目_4.科目名").Value)), txtSearchStr.Text) Then
															listItm = ListView1.Items.Add("KEYS_" & rs.Fields("M_科目_4.固定コード").Value, IIf(IsDBNull(rs.Fields("M_科目_4.科目コード").Value), "    ", VB6.Format(rs.Fields("M_科目_4.科目コード").Value, "@@@@")) & " " & rs.Fields("M_科目_4.科目名").Value, IIf(rs.Fields("M_科目_4.処理区分").Value < 0, 2, 1))
														End If
													End If
												ElseIf rs.Fields("M_科目_5.親レコード").Value = False Then
													If rs.Fields("M_科目_5.使用").Value = True Then
														'リストビューに表示する（科目番号が一致する場合）
														If KamokuSearch((IIf(IsDBNull(rs.Fields("M_科目_5.科目名").Value), "", rs.Fields("M_科目_5.科目名").Value)), txtSearchStr.Text) Then
															listItm = ListView1.Items.Add("KEYS_" & rs.Fields("M_科目_5.固定コード").Value, IIf(IsDBNull(rs.Fields("M_科目_5.科目コード").Value), "    ", VB6.Format(rs.Fields("M_科目_5.科目コード").Value, "@@@@")) & " " & rs.Fields("M_科目_5.科目名").Value, IIf(rs.Fields("M_科目_5.処理区分").Value < 0, 2, 1))
														End If
													End If
												ElseIf rs.Fields("M_科目_6.親レコード").Value = False Then
													If rs.Fields("M_科目_6.使用").Value = True Then
														'リストビューに表示する（科目番号が一致する場合）
														If KamokuSearch((IIf(IsDBNull(rs.Fields("M_科目_6.科目名").Value), "", rs.Fields("M_科目_6.科目名").Value)), txtSearchStr.Text) Then
															listItm = ListView1.Items.Add("KEYS_" & rs.Fields("M_科目_6.固定コード").Value, IIf(IsDBNull(rs.Fields("M_科目_6.科目コード").Value), "    ", VB6.Format(rs.Fields("M_科目_6.科目コード").Value, "@@@@")) & " " & rs.Fields("M_科目_6.科目名").Value, IIf(rs.Fields("M_科目_6.処理区分").Value < 0, 2, 1))
														End If
													End If
												ElseIf rs.Fields("M_科目_7.使用").Value = True Then
													'リストビューに表示する（科目番号が一致する場合）
													If KamokuSearch((IIf(IsDBNull(rs.Fields("M_科目_7.科目名").Value), "", rs.Fields("M_科目_7.科目名").Value)), txtSearchStr.Text) Then
														' Level 7 is reached only when levels 2 to 6 are all
														' parents, and here 使用 alone is tested, without
														' checking 親レコード.
														listItm = ListView1.Items.Add("KEYS_" & rs.Fields("M_科目_7.固定コード").Value, IIf(IsDBNull(rs.Fields("M_科目_7.科目コード").Value), "    ", VB6.Format(rs.Fields("M_科目_7.科目コード").Value, "@@@@")) & " " & rs.Fields("M_科目_7.科目名").Value, IIf(rs.Fields("M_科目_7.処理区分").Value < 0, 2, 1))
													End If
												End If
												
												Call rs.MoveNext()
											Loop
										End With
										
									End If
								Finally
									Call rs.Close()
								End Try
								
							' Same chain walk as the 収支 case but linked by 事業集計先コード and filtered
							' on 月次事業_集計先, followed by a second query over a fixed-code range
							' whose rows are added only if not already listed.
							Case enumKamokuType.KAMOKU_JIGYOU
								
								'－－－－－－－  次の科目の検索 最終科目への集計用 －－－－－－－－－－
								sbSQL = New StringBuilder
								sbSQL.AppendLine("SELECT")
								sbSQL.AppendLine("  M_科目_2.使用,")
								sbSQL.AppendLine("  M_科目_3.使用,")
								sbSQL.AppendLine("  M_科目_4.使用,")
								sbSQL.AppendLine("  M_科目_5.使用,")
								sbSQL.AppendLine("  M_科目_6.使用,")
								sbSQL.AppendLine("  M_科目_7.使用,")
								sbSQL.AppendLine("  M_科目.月次事業_集計先,")
								sbSQL.AppendLine("  M_科目.事業区分,")
								sbSQL.AppendLine("  M_科目.固定コード,")
								sbSQL.AppendLine("  M_科目_1.固定コード,")
								sbSQL.AppendLine("  M_科目_1.科目名,")
								sbSQL.AppendLine("  M_科目_1.親レコード,")
								sbSQL.AppendLine("  M_科目_2.固定コード,")
								sbSQL.AppendLine("  M_科目_2.科目コード,")
								sbSQL.AppendLine("  M_科目_2.科目名,")
								sbSQL.AppendLine("  M_科目_2.親レコード,")
								sbSQL.AppendLine("  M_科目_2.処理区分,")
								sbSQL.AppendLine("  M_科目_3.固定コード,")
								sbSQL.AppendLine("  M_科目_3.科目コード,")
								sbSQL.AppendLine("  M_科目_3.科目名,")
								sbSQL.AppendLine("  M_科目_3.親レコード,")
								sbSQL.AppendLine("  M_科目_3.処理区分,")
								sbSQL.AppendLine("  M_科目_4.表示コード,")
								sbSQL.AppendLine("  M_科目_4.固定コード,")
								sbSQL.AppendLine("  M_科目_4.科目コード,")
								sbSQL.AppendLine("  M_科目_4.科目名,")
								sbSQL.AppendLine("  M_科目_4.親レコード,")
								sbSQL.AppendLine("  M_科目_4.処理区分,")
								sbSQL.AppendLine("  M_科目_5.表示コード,")
								sbSQL.AppendLine("  M_科目_5.固定コード,")
								sbSQL.AppendLine("  M_科目_5.科目コード,")
								sbSQL.AppendLine("  M_科目_5.科目名,")
								sbSQL.AppendLine("  M_科目_5.親レコード,")
								sbSQL.AppendLine("  M_科目_5.処理区分,")
								sbSQL.AppendLine("  M_科目_6.表示コード,")
								sbSQL.AppendLine("  M_科目_6.固定コード,")
								sbSQL.AppendLine("  M_科目_6.科目コード,")
								sbSQL.AppendLine("  M_科目_6.科目名,")
								sbSQL.AppendLine("  M_科目_6.親レコード,")
								sbSQL.AppendLine("  M_科目_6.処理区分,")
								sbSQL.AppendLine("  M_科目_7.表示コード,")
								sbSQL.AppendLine("  M_科目_7.固定コード,")
								sbSQL.AppendLine("  M_科目_7.科目コード,")
								sbSQL.AppendLine("  M_科目_7.科目名,")
								sbSQL.AppendLine("  M_科目_7.親レコード,")
								sbSQL.AppendLine("  M_科目_7.処理区分")
								sbSQL.AppendLine("FROM")
								sbSQL.AppendLine("  ((((((M_科目")
								' Level 1 is a LEFT JOIN here, unlike the INNER JOIN in the 収支
								' query, so roots without children are not removed by the join
								' itself; the WHERE on levels 2 to 7 still drops rows with no
								' usable descendant.
								sbSQL.AppendLine("  LEFT JOIN M_科目 AS M_科目_1 ON (M_科目.事業区分 = M_科目_1.事業区分) AND (M_科目.固定コード = M_科目_1.事業集計先コード))")
								sbSQL.AppendLine("  LEFT JOIN M_科目 AS M_科目_2 ON (M_科目_1.事業区分 = M_科目_2.事業区分) AND (M_科目_1.固定コード = M_科目_2.事業集計先コード))")
								sbSQL.AppendLine("  LEFT JOIN M_科目 AS M_科目_3 ON (M_科目_2.事業区分 = M_科目_3.事業区分) AND (M_科目_2.固定コード = M_科目_3.事業集計先コード))")
								sbSQL.AppendLine("  LEFT JOIN M_科目 AS M_科目_4 ON (M_科目_3.事業区分 = M_科目_4.事業区分) AND (M_科目_3.固定コード = M_科目_4.事業集計先コード))")
								sbSQL.AppendLine("  LEFT JOIN M_科目 AS M_科目_5 ON (M_科目_4.事業区分 = M_科目_5.事業区分) AND (M_科目_4.固定コード = M_科目_5.事業集計先コード))")
								sbSQL.AppendLine("  LEFT JOIN M_科目 AS M_科目_6 ON (M_科目_5.事業区分 = M_科目_6.事業区分) AND (M_科目_5.固定コード = M_科目_6.事業集計先コード))")
								sbSQL.AppendLine("  LEFT JOIN M_科目 AS M_科目_7 ON (M_科目_6.事業区分 = M_科目_7.事業区分) AND (M_科目_6.固定コード = M_科目_7.事業集計先コード)")
								sbSQL.AppendLine("WHERE")
								sbSQL.AppendLine("  (M_科目.月次事業_集計先 > 0")
								sbSQL.AppendLine("  AND M_科目.事業区分 = " & BusinessType.ToString & ")")
								sbSQL.AppendLine("  AND (M_科目_2.使用=True AND M_科目_2.親レコード=False")
								sbSQL.AppendLine("  OR M_科目_3.使用=True AND M_科目_3.親レコード=False")
								sbSQL.AppendLine("  OR M_科目_4.使用=True AND M_科目_4.親レコード=False")
								sbSQL.AppendLine("  OR M_科目_5.使用=True AND M_科目_5.親レコード=False")
								sbSQL.AppendLine("  OR M_科目_6.使用=True AND M_科目_6.親レコード=False")
								sbSQL.AppendLine("  OR M_科目_7.使用=True AND M_科目_7.親レコード=False)")
								sbSQL.AppendLine("ORDER BY")
								sbSQL.AppendLine("  M_科目_2.表示コード,")
								sbSQL.AppendLine("  M_科目_3.表示コード,")
								sbSQL.AppendLine("  M_科目_4.表示コード,")
								sbSQL.AppendLine("  M_科目_5.表示コード,")
								sbSQL.AppendLine("  M_科目_6.表示コード,")
								sbSQL.AppendLine("  M_科目_7.表示コード")
								rs = New ADODB.Recordset
								rs.Open(sbSQL.ToString, DB, 0, 1, -1)
								
								Try
									If Not rs.EOF Then
										Do Until rs.EOF
											
											' Each row has its own Try, so an exception while
											' reading or testing one row is written out and the
											' loop moves on to the next row instead of abandoning
											' the search.
											Try
												If rs.Fields("M_科目_2.親レコード").Value = False Then
													If rs.Fields("M_科目_2.使用").Value = True Then
														'リストビューに表示する（科目番号が一致する場合）
														If KamokuSearch((IIf(IsDBNull(rs.Fields("M_科目_2.科目名").Value), "", rs.Fields("M_科目_2.科目名").Value)), txtSearchStr.Text) Then
															listItm = ListView1.Items.Add("KEYS_" & rs.Fields("M_科目_2.固定コード").Value, IIf(IsDBNull(rs.Fields("M_科目_2.科目コード").Value), "    ", VB6.Format(rs.Fields("M_科目_2.科目コード").Value, "@@@@")) & " " & rs.Fields("M_科目_2.科目名").Value, IIf(rs.Fields("M_科目_2.処理区分").Value < 0, 2, 1))
														End If
													End If
												ElseIf rs.Fields("M_科目_3.親レコード").Value = False Then
													If rs.Fields("M_科目_3.使用").Value = True Then
														'リストビューに表示する（科目番号が一致する場合）
														If KamokuSearch((IIf(IsDBNull(rs.Fields("M_科目_3.科目名").Value), "", rs.Fields("M_科目_3.科目名").Value)), txtSearchStr.Text) Then
															listItm = ListView1.Items.Add("KEYS_" & rs.Fields("M_科目_3.固定コード").Value, IIf(IsDBNull(rs.Fields("M_科目_3.科目コード").Value), "    ", VB6.Format(rs.Fields("M_科目_3.科目コード").Value, "@@@@")) & " " & rs.Fields("M_科目_3.科目名").Value, IIf(rs.Fields("M_科目_3.処理区分").Value < 0, 2, 1))
														End If
													End If
												ElseIf rs.Fields("M_科目_4.親レコード").Value = False Then
													If rs.Fields("M_科目_4.使用").Value = True Then
														'リストビューに表示する（科目番号が一致する場合）
														If KamokuSearch((IIf(IsDBNull(rs.Fields("M_科目_4.科目名").Value), "", rs.Fields("M_科目_4.科目名").Value)), txtSearchStr.Text) Then
															listItm = ListView1.Items.Add("KEYS_" & rs.Fields("M_科目_4.固定コード").Value, IIf(IsDBNull(rs.Fields("M_科目_4.科目コード").Value), "    ", VB6.Format(rs.Fields("M_科目_4.科目コード").Value, "@@@@")) & " " & rs.Fields("M_科目_4.科目名").Value, IIf(rs.Fields("M_科目_4.処理区分").Value < 0, 2, 1))
														End If
													End If
												ElseIf rs.Fields("M_科目_5.親レコード").Value = False Then
													If rs.Fields("M_科目_5.使用").Value = True Then
														'リストビューに表示する（科目番号が一致する場合）
														If KamokuSearch((IIf(IsDBNull(rs.Fields("M_科目_5.科目名").Value), "", rs.Fields("M_科目_5.科目名").Value)), txtSearchStr.Text) Then
															listItm = ListView1.Items.Add("KEYS_" & rs.Fields("M_科目_5.固定コード").Value, IIf(IsDBNull(rs.Fields("M_科目_5.科目コード").Value), "    ", VB6.Format(rs.Fields("M_科目_5.科目コード").Value, "@@@@")) & " " & rs.Fields("M_科目_5.科目名").Value, IIf(rs.Fields("M_科目_5.処理区分").Value < 0, 2, 1))
														End If
													End If
												ElseIf rs.Fields("M_科目_6.親レコード").Value = False Then
													If rs.Fields("M_科目_6.使用").Value = True Then
														'リストビューに表示する（科目番号が一致する場合）
														If KamokuSearch((IIf(IsDBNull(rs.Fields("M_科目_6.科目名").Value), "", rs.Fields("M_科目_6.科目名").Value)), txtSearchStr.Text) Then
															listItm = ListView1.Items.Add("KEYS_" & rs.Fields("M_科目_6.固定コード").Value, IIf(IsDBNull(rs.Fields("M_科目_6.科目コード").Value), "    ", VB6.Format(rs.Fields("M_科目_6.科目コード").Value, "@@@@")) & " " & rs.Fields("M_科目_6.科目名").Value, IIf(rs.Fields("M_科目_6.処理区分").Value < 0, 2, 1))
														End If
													End If
												ElseIf rs.Fields("M_科目_7.使用").Value = True Then
													'リストビューに表示する（科目番号が一致する場合）
													If KamokuSearch((IIf(IsDBNull(rs.Fields("M_科目_7.科目名").Value), "", rs.Fields("M_科目_7.科目名").Value)), txtSearchStr.Text) Then
														listItm = ListView1.Items.Add("KEYS_" & rs.Fields("M_科目_7.固定コード").Value, IIf(IsDBNull(rs.Fields("M_科目_7.科目コード").Value), "    ", VB6.Format(rs.Fields("M_科目_7.科目コード").Value, "@@@@")) & " " & rs.Fields("M_科目_7.科目名").Value, IIf(rs.Fields("M_科目_7.処理区分").Value < 0, 2, 1))
													End If
												End If
											Catch ex As Exception
												' The message goes only to the console; the user
												' sees no error and the row is simply absent from
												' the list.
												System.Console.Write(ex.Message)
											End Try
											
											Call rs.MoveNext()
										Loop
										
									End If
								Finally
									Call rs.Close()
								End Try
								
								'－－－－－－－  次の科目の検索 最終－－－－－－－－－
								sbSQL = New StringBuilder
								sbSQL.AppendLine("SELECT")
								sbSQL.AppendLine("  *")
								sbSQL.AppendLine("FROM")
								sbSQL.AppendLine("  M_科目")
								sbSQL.AppendLine("WHERE")
								sbSQL.AppendLine("  M_科目.事業区分 = " & BusinessType.ToString)
								' Both bounds are exclusive: fixed codes exactly 850000 or 990000
								' are not returned.
								sbSQL.AppendLine("  AND M_科目.固定コード > " & 850000)
								sbSQL.AppendLine("  AND M_科目.固定コード < " & 990000)
								sbSQL.AppendLine("  AND M_科目.親レコード = False")
								sbSQL.AppendLine("  AND M_科目.使用 = True")
								sbSQL.AppendLine("ORDER BY")
								sbSQL.AppendLine("  M_科目.表示コード")
								rs = New ADODB.Recordset
								rs.Open(sbSQL.ToString, DB, 0, 1, -1)
								
								Try
									If Not rs.EOF Then
										With ListView1
											' Do…Loop Until tests EOF only after the body, so the
											' Not rs.EOF check above is what keeps an empty result
											' from reading a field past the end.
											Do
												fg = True
												If KamokuSearch((IIf(IsDBNull(rs.Fields("科目名").Value), "", rs.Fields("科目名").Value)), txtSearchStr.Text) Then
													' Scans every item, the header and separator
													' included, comparing Name with the key this row
													' would get; for example, if the chain query already
													' added "KEYS_860001", a matching row with fixed
													' code 860001 is skipped. The scan does not stop at
													' the first hit.
													For j = 0 To ListView1.Items.Count - 1
														If ListView1.Items(j).Name = "KEYS_" & rs.Fields("固定コード").Value Then
															fg = False
														End If
													Next j
												Else
													' A name that fails KamokuSearch is never added,
													' whether or not it is already listed.
													fg = False
												End If
												
												If fg = True Then
													' Unlike the other Add calls, 科目コード is passed to
													' Format without an IsDBNull check.
													listItm = ListView1.Items.Add("KEYS_" & rs.Fields("固定コード").Value, VB6.Format(rs.Fields("科目コード").Value, "@@@@") & " " & rs.Fields("科目名").Value, IIf(rs.Fields("処理区分").Value < 0, 2, 1))
												End If
												rs.MoveNext()

											Loop Until rs.EOF
										End With
									End If
								Finally
									Call rs.Close()
								End Try
								
						End Select
						
				End Select
				
				' Runs for every non-blank search path, so after filtering the first item,
				' possibly the parent header, is selected and focused.
				If ListView1.Items.Count > 0 Then
					ListView1.Items(0).Selected = True
					
					ListView1.Select()
				End If
			Finally
				' ResumeLayout, redraw on and Refresh undo the suspension set up before the Try,
				' and the cursor goes back to MousePoint_0, whether the fill finished or threw.
				Call ListView1.ResumeLayout()
				SetRedraw(ListView1.Handle, 1)
				ListView1.Refresh()
				
				System.Windows.Forms.Cursor.Current = MousePoint_0
			End Try
			
		End If
	End Sub
End Class
