' Handles keyboard, focus and option events for the company-data entry form, working on the
' control events and not on saving. TextChanged handlers set the shared EditFlag. The KeyPress
' handlers share one pattern: turn KeyChar into a code, change it, write it back, and mark the key
' handled when the code ends up as 0. Enter moves focus on through a simulated Tab, sometimes
' switching SSTab1 to another page first, and several fields also filter characters or cap length
' through ClassStrings.InputMaxLength. The option handlers keep dependent controls consistent, and
' opening _SSTab1_TabPage4 shows a last-update timestamp.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Partial Friend Class frmEnt_CoData
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Pairs an integer ID with its display name.
	''' </summary>
	Private Structure stKessanKeiri
		Dim KeiriID As Integer
		Dim KeiriName As String
	End Structure

	Private Sub txtShisetuID_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtShisetuID.TextChanged
		' TextChanged also fires when code assigns Text, so loading values into these boxes sets
		' EditFlag as well as typing does.
		EditFlag = True
	End Sub

	Private Sub txtShisetuName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtShisetuName.TextChanged
		EditFlag = True
	End Sub

	Private Sub txtTel_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTel.TextChanged
		EditFlag = True
	End Sub

	Private Sub txtYearCount_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
		EditFlag = True
	End Sub

	Private Sub txtYearCount_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles udYearCount.Leave
		If Not IsNumeric(udYearCount.Value) Then
			udYearCount.Value = ""
		End If
	End Sub

	''' <summary>
	''' Enter becomes a Tab to the next control. Any other key goes to ClassStrings.InputMaxLength,
	''' whose returned code replaces the key, and a returned 0 swallows it. txtShisetuName,
	''' txtCityName, txtAdd1, txtAdd2, txtDaihyoPost and txtDaihyoName repeat this same handler.
	''' </summary>
	Private Sub txtHojinName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtHojinName.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		' The cast from Object works because Option Strict is off. It throws if this handler is
		' ever attached to a control that is not a TextBox.
		Dim eventSender2 As System.Windows.Forms.TextBox = eventSender
		' Keys.Return is 13, the same code Asc gives for the carriage return that KeyPress
		' delivers for Enter.
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			System.Windows.Forms.SendKeys.Send("{Tab}")
			' Zeroing the code makes the shared tail set Handled, so the Enter itself is not
			' passed on to the box.
			KeyAscii = 0
		Else
			KeyAscii = ClassStrings.InputMaxLength(eventSender2, KeyAscii)
		End If
		' Chr(0) is written back for rejected keys. Handled is what actually stops them.
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub txtShisetuName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtShisetuName.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim eventSender2 As System.Windows.Forms.TextBox = eventSender
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		Else
			KeyAscii = ClassStrings.InputMaxLength(eventSender2, KeyAscii)
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	''' <summary>
	''' Enter moves on with no length check, so these boxes rely on the control's own settings for
	''' size. txtTel uses the same handler.
	''' </summary>
	Private Sub txtFurigana_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtFurigana.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub txtPostNumber_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPostNumber.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		End If
		' Allows digits 48–57, backspace 8 and the hyphen. For example, "a" (97) fails every test
		' and becomes 0, while "-" passes.
		If Not (KeyAscii >= 48 And KeyAscii <= 57) And KeyAscii <> 8 And KeyAscii <> Asc("-") Then
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub txtCityName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtCityName.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim eventSender2 As System.Windows.Forms.TextBox = eventSender
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		Else
			KeyAscii = ClassStrings.InputMaxLength(eventSender2, KeyAscii)
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub txtAdd1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtAdd1.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim eventSender2 As System.Windows.Forms.TextBox = eventSender
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		Else
			KeyAscii = ClassStrings.InputMaxLength(eventSender2, KeyAscii)
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub txtAdd2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtAdd2.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim eventSender2 As System.Windows.Forms.TextBox = eventSender
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		Else
			KeyAscii = ClassStrings.InputMaxLength(eventSender2, KeyAscii)
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub txtTel_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtTel.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub txtDaihyoPost_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtDaihyoPost.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim eventSender2 As System.Windows.Forms.TextBox = eventSender
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		Else
			KeyAscii = ClassStrings.InputMaxLength(eventSender2, KeyAscii)
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub txtDaihyoName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtDaihyoName.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		Dim eventSender2 As System.Windows.Forms.TextBox = eventSender
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		Else
			KeyAscii = ClassStrings.InputMaxLength(eventSender2, KeyAscii)
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub txtFax_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtFax.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			' Selects tab page 1 before the Tab is sent, so focus continues onto the next page
			' rather than staying on this one.
			SSTab1.SelectedIndex = 1
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub txtDaihyoFurigana_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtDaihyoFurigana.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			' Same as the txtFax handler, but it moves to page 2.
			SSTab1.SelectedIndex = 2
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	''' <summary>
	''' Enter moves on, and only digits, backspace 8 and "." (46) are kept. The other date-part
	''' handlers and txtShisetuID use the same filter.
	''' </summary>
	Private Sub txtFirstDayM_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		End If
		' Runs after the Enter branch. A zeroed Enter fails the digit test and stays 0, so it is
		' still swallowed.
		If Not (KeyAscii >= 48 And KeyAscii <= 57) And KeyAscii <> 8 And KeyAscii <> 46 Then
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub txtYearCount_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles udYearCount.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			' Selects page 3 before moving on from the year count.
			SSTab1.SelectedIndex = 3
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		End If
		If Not (KeyAscii >= 48 And KeyAscii <= 57) And KeyAscii <> 8 And KeyAscii <> 46 Then
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub txtFirstDayD_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		End If
		If Not (KeyAscii >= 48 And KeyAscii <= 57) And KeyAscii <> 8 And KeyAscii <> 46 Then
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub txtFinalDayM_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		End If
		If Not (KeyAscii >= 48 And KeyAscii <= 57) And KeyAscii <> 8 And KeyAscii <> 46 Then
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub txtFinalDayD_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		End If
		If Not (KeyAscii >= 48 And KeyAscii <= 57) And KeyAscii <> 8 And KeyAscii <> 46 Then
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub

	Private Sub txtShisetuID_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtShisetuID.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = System.Windows.Forms.Keys.Return Then
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		End If
		If Not (KeyAscii >= 48 And KeyAscii <= 57) And KeyAscii <> 8 And KeyAscii <> 46 Then
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub


	''' <summary>
	''' Clamps the month to 1–12, only when the value is numeric. For example, 0 becomes 1 and 15
	''' becomes 12.
	''' </summary>
	Private Sub udFirstDayM_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
		If IsNumeric(udFirstDayM.Value) Then
			If udFirstDayM.Value < 1 Then
				udFirstDayM.Value = 1
			End If
			If udFirstDayM.Value > 12 Then
				udFirstDayM.Value = 12
			End If
		End If
	End Sub

	''' <summary>
	''' Clamps the day to 1–31 the same way. For example, 40 becomes 31. Non-numeric values are left
	''' unchanged.
	''' </summary>
	Private Sub udFirstDayD_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
		If IsNumeric(udFirstDayD.Value) Then
			If udFirstDayD.Value < 1 Then
				udFirstDayD.Value = 1
			End If
			If udFirstDayD.Value > 31 Then
				udFirstDayD.Value = 31
			End If
		End If
	End Sub

	Private Sub udFinalDayM_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
		If IsNumeric(udFinalDayM.Value) Then
			If udFinalDayM.Value < 1 Then
				udFinalDayM.Value = 1
			End If
			If udFinalDayM.Value > 12 Then
				udFinalDayM.Value = 12
			End If
		End If
	End Sub

	Private Sub udFinalDayD_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
		If IsNumeric(udFinalDayD.Value) Then
			If udFinalDayD.Value < 1 Then
				udFinalDayD.Value = 1
			End If
			If udFinalDayD.Value > 31 Then
				udFinalDayD.Value = 31
			End If
		End If
	End Sub

	''' <summary>
	''' CheckedChanged fires on both the radio being unchecked and the one being checked. Every
	''' branch reads the current state of all three, so the last event leaves the same result.
	''' chkKazeiKubun is always cleared, and it is enabled only while optTax_1 is selected.
	''' </summary>
	Private Sub optTax_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optTax_0.CheckedChanged, optTax_1.CheckedChanged, optTax_2.CheckedChanged
		If optTax_0.Checked Then
			chkKazeiKubun.Checked = False
			chkKazeiKubun.Enabled = False
		ElseIf optTax_1.Checked Then
			chkKazeiKubun.Checked = False
			chkKazeiKubun.Enabled = True
		ElseIf optTax_2.Checked Then
			chkKazeiKubun.Checked = False
			chkKazeiKubun.Enabled = False
		End If
	End Sub

	''' <summary>
	''' Either way the combo's selection is cleared. Setting -1 raises SelectedIndexChanged, and
	''' that handler's guard leaves MibaraiKeiriKubun holding its previous value.
	''' </summary>
	Private Sub optUser_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optUserOn.CheckedChanged, optUserOff.CheckedChanged
		If optUserOn.Checked Then
			cmbSumKeiriKubun.SelectedIndex = -1
			cmbSumKeiriKubun.Enabled = True
		Else
			cmbSumKeiriKubun.SelectedIndex = -1
			cmbSumKeiriKubun.Enabled = False
		End If
	End Sub

	Private Sub frmEnt_CoData_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
	End Sub

	Private Sub txtHojinShortName_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHojinShortName.TextChanged
		EditFlag = True
	End Sub

	''' <summary>
	''' Enter does not use the Tab chain here. It jumps to the first field of the page that is
	''' currently selected. On any other page index, focus stays put, but the key is still
	''' swallowed.
	''' </summary>
	Private Sub txtHojinShortName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtHojinShortName.KeyPress
		Dim KeyAscii As Short = Asc(e.KeyChar)
		Dim eventSender As System.Windows.Forms.TextBox = sender
		If e.KeyChar = ControlChars.Cr Then
			Select Case SSTab1.SelectedIndex
				Case 0
					txtPostNumber.Focus()
				Case 1
					txtDaihyoPost.Focus()
				Case 2
					udFirstDayM.Focus()
			End Select
			' Exit Sub skips the length check, so Enter is never passed to InputMaxLength.
			e.Handled = True
			Exit Sub
		End If
		KeyAscii = ClassStrings.InputMaxLength(eventSender, KeyAscii)
		e.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			e.Handled = True
		End If
	End Sub

	''' <summary>
	''' Shown runs once, after the form is first displayed, when a Focus call can take effect.
	''' </summary>
	Private Sub frmEnt_CoData_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
		txtHojinName.Focus()
	End Sub

	Private Sub cmbSumKeiriKubun_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbSumKeiriKubun.SelectedIndexChanged
		' The guard skips the -1 that comes from clearing the combo. Every item must be a
		' ComboItem, or the CType throws.
		If cmbSumKeiriKubun.SelectedIndex >= 0 Then
			MibaraiKeiriKubun = CType(cmbSumKeiriKubun.Items(cmbSumKeiriKubun.SelectedIndex), ComboItem).Data
		End If
	End Sub


	Private Sub SSTab1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SSTab1.SelectedIndexChanged
		Dim DT As Integer, TM As Integer
		' The label is blanked first, so it shows a timestamp only when GetAutoDenDate returns -1.
		' Any other result leaves the label empty.
		If SSTab1.SelectedTab Is _SSTab1_TabPage4 Then
			LabelAutoDenDate.Text = ""
			If GetAutoDenDate(DT, TM) = -1 Then
				ViewAutoDendate(DT, TM)
			End If
		End If
	End Sub

	''' <summary>
	''' Splits packed integers into their parts by integer division and Mod. For example, 12345678
	''' gives year 1234, month 56 and day 78, and hhmmss 93005 gives 9, 30 and 5.
	''' </summary>
	Private Sub ViewAutoDendate(ByVal yyyymmdd As Integer, ByVal hhmmss As Integer)
		Dim wYear As Integer, wMonth As Integer, wDay As Integer
		Dim dblHour As Integer, dblMinute As Integer, dblSecond As Integer

		wYear = yyyymmdd \ 10000
		' \ binds tighter than Mod, so this is (yyyymmdd \ 100) Mod 100, the middle two digits.
		wMonth = yyyymmdd \ 100 Mod 100
		wDay = yyyymmdd Mod 100

		dblHour = hhmmss \ 10000
		dblMinute = hhmmss \ 100 Mod 100
		dblSecond = hhmmss Mod 100

		' Month, day and time parts are zero-padded to two digits, so 93005 displays as 09:30:05.
		' The year is not padded.
		LabelAutoDenDate.Text = "(最終更新日時 ： " & wYear.ToString & "年" & wMonth.ToString.PadLeft(2, "0"c) & "月" & wDay.ToString.PadLeft(2, "0"c) & "日 " & dblHour.ToString.PadLeft(2, "0"c) & ":" & dblMinute.ToString.PadLeft(2, "0"c) & ":" & dblSecond.ToString.PadLeft(2, "0"c) & ")"

	End Sub

	''' <summary>
	''' Only optMonthUpdateOn is wired. Because a radio also raises CheckedChanged when it is
	''' unchecked, selecting another radio in its group disables the button again.
	''' </summary>
	Private Sub optUpdateOn_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles optMonthUpdateOn.CheckedChanged
		Dim RB As System.Windows.Forms.RadioButton = sender
		If RB.Checked Then
			ButtonMonthUpdate.Enabled = True
		Else
			ButtonMonthUpdate.Enabled = False
		End If
	End Sub

	Private Sub ButtonMonthUpdate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonMonthUpdate.Click
		' ShowDialog does not dispose the form, so the Finally block disposes it whether or not
		' the OK branch runs.
		Dim frmMD As New frmEnt_CoDataMonthUpdate()
		Dim ret As DialogResult = frmMD.ShowDialog(Me)

		Try
			If ret = Windows.Forms.DialogResult.OK Then
				' On OK, this only processes pending window messages. Nothing on this form is
				' reloaded here.
				Application.DoEvents()
			End If
		Finally
			frmMD.Dispose()
		End Try

	End Sub

	''' <summary>
	''' Places the caret at the end with nothing selected, so entering by Tab does not select the
	''' whole text. Typing then appends instead of replacing the text. The following Enter handlers
	''' do the same for their boxes.
	''' </summary>
	Private Sub txtHojinName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHojinName.Enter
		Dim T As TextBox = CType(sender, TextBox)
		' The length is cleared before the start is moved, so the new caret position does not keep
		' an old selection span.
		T.SelectionLength = 0
		T.SelectionStart = T.Text.Length
	End Sub

	Private Sub txtShisetuID_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtShisetuID.Enter

		Dim T As TextBox = CType(sender, TextBox)
		T.SelectionLength = 0
		T.SelectionStart = T.Text.Length
	End Sub

	Private Sub txtShisetuName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtShisetuName.Enter
		Dim T As TextBox = CType(sender, TextBox)
		T.SelectionLength = 0
		T.SelectionStart = T.Text.Length
	End Sub

	Private Sub txtFurigana_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFurigana.Enter
		Dim T As TextBox = CType(sender, TextBox)
		T.SelectionLength = 0
		T.SelectionStart = T.Text.Length
	End Sub

	Private Sub txtHojinShortName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtHojinShortName.Enter
		Dim T As TextBox = CType(sender, TextBox)
		T.SelectionLength = 0
		T.SelectionStart = T.Text.Length
	End Sub

	Private Sub txtPostNumber_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPostNumber.Enter
		Dim T As TextBox = CType(sender, TextBox)
		T.SelectionLength = 0
		T.SelectionStart = T.Text.Length
	End Sub

	Private Sub txtCityName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCityName.Enter
		Dim T As TextBox = CType(sender, TextBox)
		T.SelectionLength = 0
		T.SelectionStart = T.Text.Length
	End Sub

	Private Sub txtAdd1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAdd1.Enter
		Dim T As TextBox = CType(sender, TextBox)
		T.SelectionLength = 0
		T.SelectionStart = T.Text.Length
	End Sub

	Private Sub txtAdd2_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtAdd2.Enter
		Dim T As TextBox = CType(sender, TextBox)
		T.SelectionLength = 0
		T.SelectionStart = T.Text.Length
	End Sub

	Private Sub txtTel_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTel.Enter
		Dim T As TextBox = CType(sender, TextBox)
		T.SelectionLength = 0
		T.SelectionStart = T.Text.Length
	End Sub

	Private Sub txtFax_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtFax.Enter
		Dim T As TextBox = CType(sender, TextBox)
		T.SelectionLength = 0
		T.SelectionStart = T.Text.Length
	End Sub

	Private Sub txtDaihyoPost_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDaihyoPost.Enter
		Dim T As TextBox = CType(sender, TextBox)
		T.SelectionLength = 0
		T.SelectionStart = T.Text.Length
	End Sub

	Private Sub txtDaihyoName_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDaihyoName.Enter
		Dim T As TextBox = CType(sender, TextBox)
		T.SelectionLength = 0
		T.SelectionStart = T.Text.Length
	End Sub

	Private Sub txtDaihyoFurigana_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDaihyoFurigana.Enter
		Dim T As TextBox = CType(sender, TextBox)
		T.SelectionLength = 0
		T.SelectionStart = T.Text.Length
	End Sub
End Class
