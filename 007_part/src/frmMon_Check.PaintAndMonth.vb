' Draws thin black border lines on labels and panels through their Paint handlers, fills the
' year-month combo from the monthly closing table, turns the combo text back into a yyyymm
' integer, and opens the aggregated-amount recordset for a given month. SetCmbMonth fills the
' combo with yyyymm numbers, newest first, and then adds the fixed CmbMonthText item at the end.
' GetComboYearMonth maps that fixed item to 999999 and any other entry to its yyyymm value.
' GetujiQuery picks its source from that value: 999999, the current operating month, or an earlier
' month. Every query is filtered by BusinessType and runs on the DB connection.
Option Strict Off
Option Explicit On

Partial Friend Class frmMon_Check
#Region "フォーム"
	Inherits System.Windows.Forms.Form
#End Region

#Region " 初期表示コード "
#End Region


#Region " フォームデザイン "

	''' <summary>
	''' Draws a 1-pixel black line along the top of the paint area as a top border. The coordinates
	''' come from VisibleClipBounds, the drawable area of the Graphics for this paint pass.
	''' </summary>
	Private Sub Label21_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Label21.Paint

		' The Using block disposes the pen after drawing, so each repaint creates and releases its
		' own GDI+ pen.
		Using p As New Pen(Color.Black, 1)
			e.Graphics.DrawLine(p, e.Graphics.VisibleClipBounds.Left, _
									e.Graphics.VisibleClipBounds.Top, _
									e.Graphics.VisibleClipBounds.Right, _
									e.Graphics.VisibleClipBounds.Top)
		End Using
	End Sub

	''' <summary>
	''' Draws the same top border as Label21.
	''' </summary>
	Private Sub Label22_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Label22.Paint

		Using p As New Pen(Color.Black, 1)
			e.Graphics.DrawLine(p, e.Graphics.VisibleClipBounds.Left, _
									e.Graphics.VisibleClipBounds.Top, _
									e.Graphics.VisibleClipBounds.Right, _
									e.Graphics.VisibleClipBounds.Top)
		End Using
	End Sub

	''' <summary>
	''' Draws the same top border as Label21.
	''' </summary>
	Private Sub Label25_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Label25.Paint

		Using p As New Pen(Color.Black, 1)
			e.Graphics.DrawLine(p, e.Graphics.VisibleClipBounds.Left, _
									e.Graphics.VisibleClipBounds.Top, _
									e.Graphics.VisibleClipBounds.Right, _
									e.Graphics.VisibleClipBounds.Top)
		End Using
	End Sub

	''' <summary>
	''' Draws the same top border as Label21.
	''' </summary>
	Private Sub Label26_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Label26.Paint

		Using p As New Pen(Color.Black, 1)
			e.Graphics.DrawLine(p, e.Graphics.VisibleClipBounds.Left, _
									e.Graphics.VisibleClipBounds.Top, _
									e.Graphics.VisibleClipBounds.Right, _
									e.Graphics.VisibleClipBounds.Top)
		End Using
	End Sub


	''' <summary>
	''' Draws a top border and a bottom border, so this label is framed above and below.
	''' </summary>
	Private Sub Label18_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Label18.Paint

		Using p As New Pen(Color.Black, 1)
			e.Graphics.DrawLine(p, e.Graphics.VisibleClipBounds.Left, _
									e.Graphics.VisibleClipBounds.Top, _
									e.Graphics.VisibleClipBounds.Right, _
									e.Graphics.VisibleClipBounds.Top)
			' Bottom is one past the last drawable row, so the line is drawn at Bottom - 1. For
			' example, a height of 20 gives Top 0 and Bottom 20, and the line lands on row 19,
			' which is still visible.
			e.Graphics.DrawLine(p, e.Graphics.VisibleClipBounds.Left, _
									e.Graphics.VisibleClipBounds.Bottom - 1, _
									e.Graphics.VisibleClipBounds.Right, _
									e.Graphics.VisibleClipBounds.Bottom - 1)
		End Using
	End Sub

	''' <summary>
	''' Draws the same top and bottom borders as Label18, with the bottom line at Bottom - 1 for the
	''' same reason.
	''' </summary>
	Private Sub Label19_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Label19.Paint

		Using p As New Pen(Color.Black, 1)
			e.Graphics.DrawLine(p, e.Graphics.VisibleClipBounds.Left, _
									e.Graphics.VisibleClipBounds.Top, _
									e.Graphics.VisibleClipBounds.Right, _
									e.Graphics.VisibleClipBounds.Top)
			e.Graphics.DrawLine(p, e.Graphics.VisibleClipBounds.Left, _
									e.Graphics.VisibleClipBounds.Bottom - 1, _
									e.Graphics.VisibleClipBounds.Right, _
									e.Graphics.VisibleClipBounds.Bottom - 1)
		End Using
	End Sub

	''' <summary>
	''' Draws a top border only, like the single-line labels above.
	''' </summary>
	Private Sub Label28_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Label28.Paint

		Using p As New Pen(Color.Black, 1)
			e.Graphics.DrawLine(p, e.Graphics.VisibleClipBounds.Left, _
									e.Graphics.VisibleClipBounds.Top, _
									e.Graphics.VisibleClipBounds.Right, _
									e.Graphics.VisibleClipBounds.Top)
		End Using
	End Sub

	''' <summary>
	''' Draws a top border only.
	''' </summary>
	Private Sub Label33_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Label33.Paint

		Using p As New Pen(Color.Black, 1)
			e.Graphics.DrawLine(p, e.Graphics.VisibleClipBounds.Left, _
									e.Graphics.VisibleClipBounds.Top, _
									e.Graphics.VisibleClipBounds.Right, _
									e.Graphics.VisibleClipBounds.Top)
		End Using
	End Sub

	''' <summary>
	''' Draws a top border only.
	''' </summary>
	Private Sub Label29_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Label29.Paint

		Using p As New Pen(Color.Black, 1)
			e.Graphics.DrawLine(p, e.Graphics.VisibleClipBounds.Left, _
									e.Graphics.VisibleClipBounds.Top, _
									e.Graphics.VisibleClipBounds.Right, _
									e.Graphics.VisibleClipBounds.Top)
		End Using
	End Sub

	''' <summary>
	''' Draws a top border only.
	''' </summary>
	Private Sub Label34_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Label34.Paint

		Using p As New Pen(Color.Black, 1)
			e.Graphics.DrawLine(p, e.Graphics.VisibleClipBounds.Left, _
									e.Graphics.VisibleClipBounds.Top, _
									e.Graphics.VisibleClipBounds.Right, _
									e.Graphics.VisibleClipBounds.Top)
		End Using
	End Sub

	''' <summary>
	''' Draws a top border only.
	''' </summary>
	Private Sub Label30_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Label30.Paint

		Using p As New Pen(Color.Black, 1)
			e.Graphics.DrawLine(p, e.Graphics.VisibleClipBounds.Left, _
									e.Graphics.VisibleClipBounds.Top, _
									e.Graphics.VisibleClipBounds.Right, _
									e.Graphics.VisibleClipBounds.Top)
		End Using
	End Sub

	''' <summary>
	''' Draws a top border only.
	''' </summary>
	Private Sub Label31_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Label31.Paint

		Using p As New Pen(Color.Black, 1)
			e.Graphics.DrawLine(p, e.Graphics.VisibleClipBounds.Left, _
									e.Graphics.VisibleClipBounds.Top, _
									e.Graphics.VisibleClipBounds.Right, _
									e.Graphics.VisibleClipBounds.Top)
		End Using
	End Sub


#End Region

#Region " グリッド 枠線追加 "

	''' <summary>
	''' Draws a vertical line on the right edge of the panel, acting as a grid separator.
	''' </summary>
	Private Sub Panel5_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

		Using p As New Pen(Color.Black, 1)
			' Right is exclusive, so x = Right - 1 keeps the line visible. For example, a width of
			' 100 puts the line at x = 99.
			e.Graphics.DrawLine(p, e.Graphics.VisibleClipBounds.Right - 1, e.Graphics.VisibleClipBounds.Top, e.Graphics.VisibleClipBounds.Right - 1, e.Graphics.VisibleClipBounds.Bottom)
		End Using

	End Sub

	''' <summary>
	''' Draws a top border, as on the single-line labels.
	''' </summary>
	Private Sub Label14_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Label14.Paint

		Using p As New Pen(Color.Black, 1)
			e.Graphics.DrawLine(p, e.Graphics.VisibleClipBounds.Left, e.Graphics.VisibleClipBounds.Top _
								 , e.Graphics.VisibleClipBounds.Right, e.Graphics.VisibleClipBounds.Top)
		End Using
	End Sub


	''' <summary>
	''' Draws a right-edge separator at Right - 1, the same as Panel5.
	''' </summary>
	Private Sub Panel11_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel11.Paint

		Using p As New Pen(Color.Black, 1)
			e.Graphics.DrawLine(p, e.Graphics.VisibleClipBounds.Right - 1, e.Graphics.VisibleClipBounds.Top, e.Graphics.VisibleClipBounds.Right - 1, e.Graphics.VisibleClipBounds.Bottom)
		End Using
	End Sub

	''' <summary>
	''' Draws a right-edge separator at Right - 1.
	''' </summary>
	Private Sub PanelRightCF_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelRightCF.Paint

		Using p As New Pen(Color.Black, 1)
			e.Graphics.DrawLine(p, e.Graphics.VisibleClipBounds.Right - 1, e.Graphics.VisibleClipBounds.Top, e.Graphics.VisibleClipBounds.Right - 1, e.Graphics.VisibleClipBounds.Bottom)
		End Using

	End Sub

	''' <summary>
	''' Draws a right-edge separator at Right - 1.
	''' </summary>
	Private Sub PanelRightPL_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelRightPL.Paint

		Using p As New Pen(Color.Black, 1)
			e.Graphics.DrawLine(p, e.Graphics.VisibleClipBounds.Right - 1, e.Graphics.VisibleClipBounds.Top, e.Graphics.VisibleClipBounds.Right - 1, e.Graphics.VisibleClipBounds.Bottom)
		End Using

	End Sub
	''' <summary>
	''' Draws a top border.
	''' </summary>
	Private Sub Label23_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Label23.Paint

		Using p As New Pen(Color.Black, 1)
			e.Graphics.DrawLine(p, e.Graphics.VisibleClipBounds.Left, e.Graphics.VisibleClipBounds.Top _
								 , e.Graphics.VisibleClipBounds.Right, e.Graphics.VisibleClipBounds.Top)
		End Using

	End Sub

	''' <summary>
	''' Draws a top border across the panel.
	''' </summary>
	Private Sub Panel1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint

		Using p As New Pen(Color.Black, 1)
			e.Graphics.DrawLine(p, e.Graphics.VisibleClipBounds.Left, e.Graphics.VisibleClipBounds.Top _
								 , e.Graphics.VisibleClipBounds.Right, e.Graphics.VisibleClipBounds.Top)
		End Using

	End Sub

	''' <summary>
	''' Draws a top border across the panel.
	''' </summary>
	Private Sub Panel4_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

		Using p As New Pen(Color.Black, 1)
			e.Graphics.DrawLine(p, e.Graphics.VisibleClipBounds.Left, e.Graphics.VisibleClipBounds.Top _
								 , e.Graphics.VisibleClipBounds.Right, e.Graphics.VisibleClipBounds.Top)
		End Using

	End Sub


	Private Sub frmMon_Check_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
	End Sub

#End Region


#Region " グリッド 枠線追加 "

	''' <summary>
	''' Draws a right-edge separator at Right - 1, as in the grid-border region above.
	''' </summary>
	Private Sub Panel12_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel12.Paint

		Using p As New Pen(Color.Black, 1)
			e.Graphics.DrawLine(p, e.Graphics.VisibleClipBounds.Right - 1, e.Graphics.VisibleClipBounds.Top, e.Graphics.VisibleClipBounds.Right - 1, e.Graphics.VisibleClipBounds.Bottom)
		End Using

	End Sub

#End Region


#Region "年月セット"
	' 条件年月コンボボックスの値をセットする
	Private Sub SetCmbMonth(ByVal combo As ComboBox)
		' The combo receives numeric Double yyyymm items from the database, then the fixed
		' CmbMonthText item last.
		Dim objRecordset As ADODB.Recordset
		Dim objSQL As New System.Text.StringBuilder
		Dim strYear As String
		Dim strMonth As String

		' This call is paired with ResumeLayout in the outer Finally, so layout resumes even if
		' the query throws.
		combo.SuspendLayout()
		Try
			' The list is cleared first so that repeated calls do not stack duplicate months.
			combo.Items.Clear()

			objSQL.AppendLine("SELECT")
			objSQL.AppendLine("  M_月次締.ID,")
			objSQL.AppendLine("  M_月次締.Year,")
			objSQL.AppendLine("  M_月次締.Month")
			objSQL.AppendLine("FROM")
			objSQL.AppendLine("  M_月次締")
			objSQL.AppendLine("WHERE")
			' BusinessType is concatenated into the SQL text, so only closing rows of the current
			' business type are listed.
			objSQL.AppendLine("  M_月次締.事業区分 = " & BusinessType.ToString)
			objSQL.AppendLine("ORDER BY")
			' Year * 100 + Month sorts later years above earlier ones whatever the month, because
			' Month stays below 100. This puts the newest month at the top of the list.
			objSQL.AppendLine("  (M_月次締.Year * 100) + M_月次締.Month DESC")

			objRecordset = New ADODB.Recordset
			' A forward-only, read-only cursor is enough because the rows are read once, in order,
			' by the loop below.
			objRecordset.Open(objSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
			Try
				' On an empty result the loop is skipped, but the fixed item is still added after
				' it.
				If objRecordset.EOF <> True Then
					Do Until objRecordset.EOF

						' A Null Year or Month becomes 0. The text "0/0/1" then fails Date.Parse
						' below, so such rows never reach the combo.
						strYear = IIf(IsDBNull(objRecordset.Fields("Year").Value) = True, 0, objRecordset.Fields("Year").Value)
						strMonth = IIf(IsDBNull(objRecordset.Fields("Month").Value) = True, 0, objRecordset.Fields("Month").Value)

						' Date.Parse is used only as a validity check. A month such as 13 throws,
						' the empty Catch swallows it, and that row is skipped.
						Try
							'日付の１月のように日付をセット出来なければ次へ
							Date.Parse(strYear.ToString & "/" & strMonth.ToString & "/1")

							'年月の値をセット
							combo.Items.Add((CDbl(strYear) * 100) + CDbl(strMonth))

						Catch ex As Exception

						End Try
						' MoveNext sits outside the inner Try, so skipped rows still advance the
						' cursor. Without this, the loop would never reach EOF.
						objRecordset.MoveNext()

					Loop

				End If
			Finally
				' The recordset is closed in Finally, so it is released even when a row read
				' fails.
				objRecordset.Close()
			End Try

			'常に一番最後に固定で入れる

			combo.Items.Add(CmbMonthText)
		Finally
			' Layout is resumed here, pairing with the SuspendLayout call above.
			combo.ResumeLayout()
		End Try

	End Sub

	' 年月指定コンボボックスの値を確認する
	Private Function CheckMonth() As Integer

		' The result is -1 when the combo text is not a valid year-month, 999999 for the fixed
		' item, and yyyymm otherwise.
		CheckMonth = GetComboYearMonth(cmbMonth)
	End Function

	'年月指定コンボボックスから年月を取り出す
	Private Function GetComboYearMonth(ByVal combo As ComboBox) As Integer
		Dim strYear As String
		Dim strMonth As String
		Dim Work_yyyymm As Integer

		' -1 is the default result, returned when Date.Parse or Integer.Parse throws inside the
		' swallowed Try below.
		GetComboYearMonth = -1

		' The fixed last item becomes 9999 * 100 + 99 = 999999. This is the value GetujiQuery
		' tests for its first branch.
		If combo.Text = CmbMonthText Then
			' Under Option Strict Off, the integers 9999 and 99 are converted implicitly to
			' strings and parsed back.
			strYear = 9999
			strMonth = 99
			Work_yyyymm = (Integer.Parse(strYear) * 100) + Integer.Parse(strMonth)

			GetComboYearMonth = Work_yyyymm
			Exit Function
		End If

		' The text must have at least six characters: four for the year, then two for the month.
		' Substring is outside the Try, so shorter text raises to the caller. For example,
		' "123412" gives "1234" and "12".
		strYear = combo.Text.Substring(0, 4)
		strMonth = combo.Text.Substring(4, 2)

		Try
			'日付の１月のように日付をセット出来なければ次へ
			Date.Parse(strYear.ToString & "/" & strMonth.ToString & "/1")

			' Continuing the example, 1234 * 100 + 12 gives 123412, the same encoding SetCmbMonth
			' uses for its items.
			Work_yyyymm = (Integer.Parse(strYear) * 100) + Integer.Parse(strMonth)


			GetComboYearMonth = Work_yyyymm

		Catch ex As Exception

		End Try

	End Function
#End Region

	''' <summary>
	''' 年月別 集計結果クエリーセット
	''' </summary>
	''' <returns>レコードセット</returns>
	Private Function GetujiQuery(ByVal yyyymm As Integer) As ADODB.Recordset
		' In every branch the returned recordset exposes a 固定コード field with an optimized index.
		' The caller owns the open recordset and must close it.
		Dim Record_Gen As ADODB.Recordset
		Dim Record_gen_Pr As ADODB.Recordset
		Dim objSQL As System.Text.StringBuilder

		' For the 999999 value, balances come from H_残高 rows with Month = 4. 残高 is renamed 式当月残 so
		' that callers read the same column name as in the other branches.
		If yyyymm = 999999 Then
			objSQL = New System.Text.StringBuilder
			objSQL.AppendLine("SELECT")
			objSQL.AppendLine(" 固定コード,")
			objSQL.AppendLine(" 残高 AS 式当月残")
			objSQL.AppendLine("FROM")
			objSQL.AppendLine(" H_残高")
			objSQL.AppendLine("WHERE")
			objSQL.AppendLine(" 事業区分 = " & BusinessType.ToString)
			objSQL.AppendLine("  AND Month = 4")

			Record_Gen = New ADODB.Recordset
			' Optimize is an ADO client-cursor-engine field property that builds an index on 固定コード
			' for later Find or Filter by code. It needs adUseClient.
			Record_Gen.CursorLocation = ADODB.CursorLocationEnum.adUseClient
			Record_Gen.Open(objSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
			Record_Gen.Fields("固定コード").Properties("Optimize").Value = True

			Try
				' If H_残高 has rows, that recordset is returned still open.
				If Record_Gen.EOF <> True Then
					Return Record_Gen
				End If
				' When H_残高 has no matching rows, it is closed. The code then falls back to the
				' balances joined from M_科目 and M_科目金額, ordered by 表示コード.
				Record_Gen.Close()

				objSQL = New System.Text.StringBuilder
				objSQL.AppendLine("SELECT")
				objSQL.AppendLine(" M_科目.固定コード,")
				objSQL.AppendLine(" M_科目金額.残高 AS 式当月残")
				objSQL.AppendLine("FROM")
				objSQL.AppendLine(" M_科目")
				objSQL.AppendLine(" INNER JOIN M_科目金額 ON")
				objSQL.AppendLine(" (M_科目.事業区分 = M_科目金額.事業区分) AND (M_科目.固定コード = M_科目金額.固定コード)")
				objSQL.AppendLine("WHERE")
				objSQL.AppendLine(" M_科目.事業区分 = " & BusinessType.ToString)
				objSQL.AppendLine("ORDER BY")
				objSQL.AppendLine(" M_科目.表示コード;")

				Record_gen_Pr = New ADODB.Recordset
				Record_gen_Pr.CursorLocation = ADODB.CursorLocationEnum.adUseClient
				Record_gen_Pr.Open(objSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
				Record_gen_Pr.Fields("固定コード").Properties("Optimize").Value = True

				Return Record_gen_Pr

			Finally
			End Try

		ElseIf (ModuleZaimu.OperateYear * 100) + ModuleZaimu.OperateMonth = yyyymm Then

			' For the current operating month, the query reads Q_集計金額_当 without a year or month
			' filter. Rows whose four amounts are all zero are excluded.
			objSQL = New System.Text.StringBuilder

			objSQL.AppendLine("SELECT")
			objSQL.AppendLine("  *")
			objSQL.AppendLine("FROM")
			objSQL.AppendLine("  Q_集計金額_当")
			objSQL.AppendLine("WHERE")
			objSQL.AppendLine("  事業区分 = " & BusinessType.ToString)
			objSQL.AppendLine("  AND (式残高 <> 0 or 式借方計 <> 0 or 式貸方計 <> 0 or 式当月残 <> 0)")

		Else
			' For any other month, the query reads Q_集計金額_前 filtered by the year and month split
			' out of yyyymm.
			objSQL = New System.Text.StringBuilder

			objSQL.AppendLine("SELECT")
			objSQL.AppendLine("  *")
			objSQL.AppendLine("FROM")
			objSQL.AppendLine("  Q_集計金額_前")
			objSQL.AppendLine("WHERE")
			objSQL.AppendLine("  事業区分 = " & BusinessType.ToString)
			' The / operator divides as a floating-point number and Int truncates the result. For
			' example, 123412 / 100 = 1234.12 gives 1234, and 123412 Mod 100 gives 12.
			objSQL.AppendLine("  AND Year = " & Int(yyyymm / 100).ToString)
			objSQL.AppendLine("  AND Month = " & Int(yyyymm Mod 100).ToString)
			objSQL.AppendLine("  AND (式残高 <> 0 or 式借方計 <> 0 or 式貸方計 <> 0 or 式当月残 <> 0)")
		End If
		' This code is shared by the current-month and other-month branches. The 999999 branch
		' always returns before reaching it.
		Record_Gen = New ADODB.Recordset
		Record_Gen.CursorLocation = ADODB.CursorLocationEnum.adUseClient
		Record_Gen.Open(objSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
		Record_Gen.Fields("固定コード").Properties("Optimize").Value = True
		Return Record_Gen

	End Function
#Region " コンボボックス描画 "

	''' <summary>
	''' Drawing of each combo item is delegated to ClassComboMonth.ComboDrawItem, which receives the
	''' combo and the draw arguments.
	''' </summary>
	Private Sub cmbMonth_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbMonth.DrawItem
		Dim combo As ComboBox = CType(sender, ComboBox)

		ClassComboMonth.ComboDrawItem(combo, e)
	End Sub

#End Region

#Region " 入力箇所変更・キー押下 "

	''' <summary>
	''' Every change of the selected index refreshes the displayed amounts through DispPrice.
	''' </summary>
	Private Sub cmbMonth_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbMonth.SelectedIndexChanged

		DispPrice()
	End Sub

#End Region

End Class
