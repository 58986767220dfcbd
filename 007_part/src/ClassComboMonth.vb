Option Strict On
Option Explicit On

Imports System.Text
Imports ADODB

Public Class ClassComboMonth

	''' <summary>
	''' Refills combo with every closing month for BusinessType that parses as a valid year and
	''' month, stored as yyyymm numbers with the newest first, read through DB.
	''' </summary>
	Public Shared Sub SetCmbMonth(ByVal combo As ComboBox)

		' --------------------------
		' ComboBoxの更新を抑制します
		' --------------------------
		combo.SuspendLayout()
		' The Finally resumes layout even if the query or the Items calls throw.
		Try
			' ---------------------
			' コンボの項目を空にする
			' ---------------------
			combo.Items.Clear()

			With New StringBuilder
				.AppendLine("SELECT")
				.AppendLine("  M_月次締.ID,")
				.AppendLine("  M_月次締.Year,")
				.AppendLine("  M_月次締.Month")
				.AppendLine("FROM")
				.AppendLine("  M_月次締")
				.AppendLine("WHERE")
				.AppendLine("  M_月次締.事業区分 = " & BusinessType.ToString)
				.AppendLine("ORDER BY")
				' Sorting on Year * 100 + Month orders by year and then by month using a single
				' key.
				.AppendLine("  (M_月次締.Year * 100) + M_月次締.Month DESC")

				Dim sql As String = .ToString

				With New Recordset
					.Open(sql, DB)
					Try
						If .EOF = False Then
							While .EOF = False

								' A NULL Year or Month becomes 0, which fails Date.Parse below, so
								' that row is skipped.
								Dim yyyy As String = CStr(IIf(IsDBNull(.Fields("Year").Value), 0, .Fields("Year").Value))
								Dim mm As String = CStr(IIf(IsDBNull(.Fields("Month").Value), 0, .Fields("Month").Value))

								' ----------------------
								' 入力された年月の正当性をチェック
								' ----------------------
								Try
									' Parse only validates: a failure, such as Month 13, goes to
									' the empty Catch and the row is left out.
									Date.Parse(yyyy.ToString & "/" & mm.ToString & "/1")

                                    ' Stored as a Double, Year * 100 + Month, so Month 4 yields a
                                    ' value ending in 04. This is the six-digit form that
                                    ' ComboDrawItem and GetComboYearMonth slice.
                                    combo.Items.Add( _
                                        CDbl(yyyy) * 100 + CDbl(mm))

								Catch ex As Exception
								End Try

								.MoveNext()
							End While
						End If
					Finally
						.Close()
					End Try
				End With
			End With

		Finally
			' --------------------------
			' ComboBoxの更新を再開します
			' --------------------------
			combo.ResumeLayout()
		End Try
	End Sub

	''' <summary>
	''' Same as SetCmbMonth, except the ORDER BY has no DESC, so months are listed oldest first.
	''' </summary>
	Public Shared Sub SetFastCmbMonth(ByVal combo As ComboBox)

		' --------------------------
		' ComboBoxの更新を抑制します
		' --------------------------
		combo.SuspendLayout()
		Try
			' ---------------------
			' コンボの項目を空にする
			' ---------------------
			combo.Items.Clear()

			With New StringBuilder
				.AppendLine("SELECT")
				.AppendLine("  M_月次締.ID,")
				.AppendLine("  M_月次締.Year,")
				.AppendLine("  M_月次締.Month")
				.AppendLine("FROM")
				.AppendLine("  M_月次締")
				.AppendLine("WHERE")
				.AppendLine("  M_月次締.事業区分 = " & BusinessType.ToString)
				.AppendLine("ORDER BY")
				.AppendLine("  (M_月次締.Year * 100) + M_月次締.Month")

				Dim sql As String = .ToString

				With New Recordset
					.Open(sql, DB)
					Try
						If .EOF = False Then
							While .EOF = False
								Dim yyyy As String = CStr(IIf(IsDBNull(.Fields("Year").Value), 0, .Fields("Year").Value))
								Dim mm As String = CStr(IIf(IsDBNull(.Fields("Month").Value), 0, .Fields("Month").Value))

								' ----------------------
								' 入力された年月の正当性をチェック
								' ----------------------
								Try
									Date.Parse(yyyy.ToString & "/" & mm.ToString & "/1")

                                    combo.Items.Add( _
                                        CDbl(yyyy) * 100 + CDbl(mm))

								Catch ex As Exception
								End Try

								.MoveNext()
							End While
						End If
					Finally
						.Close()
					End Try
				End With
			End With

		Finally
			' --------------------------
			' ComboBoxの更新を再開します
			' --------------------------
			combo.ResumeLayout()
		End Try
	End Sub

	Public Shared Sub ComboDrawItem(ByVal combo As ComboBox, ByVal e As System.Windows.Forms.DrawItemEventArgs)

		' Paints the background first so the text drawn next sits on top of it, and draws the
		' focus rectangle last.
		e.DrawBackground()

		Dim FontStr As String
		Dim yyyy, mm As String

		If e.Index >= 0 Then

			' --------------------------
			' 締月(文字列)をyyyymmへパース
			' --------------------------
			FontStr = CStr(combo.Items(e.Index))

			' Expects the six-digit yyyymm text the fill methods store: characters 0 to 3 are the
			' year and characters 4 to 5 are the month.
			yyyy = FontStr.Substring(0, 4)
			mm = FontStr.Substring(4, 2)

			Try
				Date.Parse(yyyy & "/" & mm & "/1")
				' If parsing fails, the raw item text is drawn unchanged.
				FontStr = yyyy & "年" & mm & "月"
			Catch ex As Exception
			End Try

		Else

			' -----------------------------------------------
			' Comboに格納されていない項目は手入力として扱う
			' -----------------------------------------------
			FontStr = combo.Text

		End If

		Dim DrawFont As New Font(combo.Font.FontFamily, combo.Font.Size)
		Dim ForeColor As New SolidBrush(e.ForeColor)
		Dim Pos As Single
		' Centres the text vertically by taking half the gap between the item height and the
		' measured text height.
		Pos = (e.Bounds.Height - e.Graphics.MeasureString(FontStr, DrawFont).Height) / 2

		e.Graphics.DrawString(FontStr, DrawFont, ForeColor, e.Bounds.X, e.Bounds.Y + Pos)

		' The font and brush are created for each item, so both are disposed here after drawing.
		DrawFont.Dispose()
		ForeColor.Dispose()

		e.DrawFocusRectangle()


	End Sub


	''' <summary>
	''' コンボボックスから年月情報を取得します
	''' </summary>
	''' <param name="combo">年月を持つコンボボックス</param>
	''' <returns>整数型の年月(例:205704)</returns>
	Public Shared Function GetComboYearMonth(ByVal combo As ComboBox) As Integer

		Dim yyyy, mm As String
		' Stays -1 whenever the text is shorter than six characters or is not a valid year and
		' month.
		Dim nowYearMonth As Integer = -1

		' yyyymmが日付パース出来れば処理継続
		Try
			yyyy = combo.Text.Substring(0, 4)
			mm = combo.Text.Substring(4, 2)
			Date.Parse(yyyy & "/" & mm & "/1")
			' Characters past the sixth are ignored.
			nowYearMonth = Integer.Parse(yyyy) * 100 + Integer.Parse(mm)
		Catch ex As Exception
		End Try

		Return nowYearMonth
    End Function

End Class
