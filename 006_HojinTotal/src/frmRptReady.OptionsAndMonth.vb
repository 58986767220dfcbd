' Handles the report-preparation form's print options and its closing month, keeping shared report
' settings and the form's labels in step. Each option radio button sets a shared value such as the
' negative-number format, paper size or thousands display, and saves it with SaveSetting under the
' "PRINT" section so the choice persists. The closing month comes either from cmbMonth, filled
' from the distinct Year/Month rows of M_残高, or from stepping TitleMonth. Both paths set
' lblTitleEndYear and TempPrtMonth and then GetPrtLastDay, which writes the month's last day into
' lblTitleEndDay.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic

Partial Public Class frmRptReady
    Inherits System.Windows.Forms.Form

    Private Sub cmbTotalGroup_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbTotalGroup.SelectedIndexChanged
        ' The chosen group's text becomes Title(1) even when nothing is saved; the index is stored
        ' under a separate key for each of the two lists, so switching lists keeps each list's
        ' last choice.
        Title(1) = cmbTotalGroup.Text
        If cmbTotalGroup.DataSource IsNot Nothing Then
            If cmbTotalGroup.DataSource Is SyukeiGroup Then
                SaveSetting(My.Application.Info.AssemblyName, "PRINT", "OUTPUTKAIKEI", cmbTotalGroup.SelectedIndex)
            Else
                SaveSetting(My.Application.Info.AssemblyName, "PRINT", "OUTPUTSYUROU", cmbTotalGroup.SelectedIndex)
            End If
        End If
    End Sub

    Private Sub txtYear_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        ' Enter moves focus to the month control, but 13 is not in the allowed set below, so the
        ' Enter character itself is also suppressed.
        If KeyAscii = 13 Then
            NumericUpDownMonth.Focus()
        End If
        ' Only digits, backspace (8) and period (46) pass; any other key becomes Chr(0) and is
        ' marked handled so it never reaches the text box.
        If (48 <= KeyAscii And KeyAscii <= 57) Or KeyAscii = 8 Or KeyAscii = 46 Then
        Else
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub frmRptReady_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        MaxMDIChild = False
        ' ResetMenuIndex is cleared only when the parent really is MDIFormMain; under any other
        ' parent only the flag above is reset.
        If TypeOf MdiParent Is MDIFormMain Then
            CType(MdiParent, MDIFormMain).ResetMenuIndex = -1
        End If
        ' フォームは不要となったため、破棄する
        Me.Dispose()
    End Sub


    Private Sub GetPrtLastDay()
        Dim strDate As String
        Dim dayDate As Date

        ' Months below 1 are raised to 1 so the date string stays parseable.
        If TitleMonth.Value < 1 Then
            TitleMonth.Value = "1"
        End If
        strDate = lblTitleEndYear.Text & "/" & CStr(TitleMonth.Value) & "/01"
        ' The last day is the first of the next month minus one day, e.g. 2024/2/01 gives
        ' 2024/02/29. Mid takes characters 9 and 10 of the date's text, so this relies on a
        ' yyyy/MM/dd form. If parsing fails, the label keeps its old value.
        If Date.TryParse(strDate, dayDate) Then
            lblTitleEndDay.Text = Mid(dayDate.AddMonths(1).AddDays(-1), 9, 2)
        End If
    End Sub

    Private Sub optMinus_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optMinus_0.CheckedChanged
        Dim eventSender As System.Windows.Forms.RadioButton = sender
        If eventSender.Checked Then
            ' The part after the semicolon formats negatives, so -1234 shows as -1,234 here and as
            ' ▲1,234 with the other option.
            MinusView = "#,##0;-#,##0"
            SaveSetting(My.Application.Info.AssemblyName, "PRINT", "MINUS_FORMAT", "0")
        End If
    End Sub

    Private Sub optMinus_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optMinus_1.CheckedChanged
        Dim eventSender As System.Windows.Forms.RadioButton = sender
        If eventSender.Checked Then
            MinusView = "#,##0;▲#,##0"
            SaveSetting(My.Application.Info.AssemblyName, "PRINT", "MINUS_FORMAT", "1")
        End If
    End Sub

    Private Sub optPaperSize_A4V_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPaperSize_A4V.CheckedChanged
        Dim eventSender As System.Windows.Forms.RadioButton = sender
        ' These handlers act only while Frame6 is enabled. Frame6_EnabledChanged calls both
        ' directly, and only the checked one stores its size.
        If Frame6.Enabled = True Then
            If eventSender.Checked Then
                PaperSizeView = 6
                SaveSetting(My.Application.Info.AssemblyName, "PRINT", "PAPER_SIZE", "0")
                OptPaperSize = 0
            End If

        End If
    End Sub

    Private Sub optPaperSize_A3H_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPaperSize_A3H.CheckedChanged
        Dim eventSender As System.Windows.Forms.RadioButton = sender
        If Frame6.Enabled = True Then
            If eventSender.Checked Then
                PaperSizeView = 15
                SaveSetting(My.Application.Info.AssemblyName, "PRINT", "PAPER_SIZE", "1")
                OptPaperSize = 1
            End If

        End If
    End Sub

    Private Sub optKamokuView_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optKamokuView.CheckedChanged
        Dim eventSender As System.Windows.Forms.RadioButton = sender
        If eventSender.Checked Then
            UsedKamokuView = True
            SaveSetting(My.Application.Info.AssemblyName, "PRINT", "PRINT_MODE", "0")
        End If
    End Sub

    Private Sub optKamokuNonView_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optKamokuNonView.CheckedChanged
        Dim eventSender As System.Windows.Forms.RadioButton = sender
        If eventSender.Checked Then
            UsedKamokuView = False
            SaveSetting(My.Application.Info.AssemblyName, "PRINT", "PRINT_MODE", "1")
        End If
    End Sub

    Private Sub optEn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optEn.CheckedChanged
        Dim eventSender As System.Windows.Forms.RadioButton = sender
        If eventSender.Checked Then
            ThousandView = False
            SaveSetting(My.Application.Info.AssemblyName, "PRINT", "THOUSAND", "0")
        End If
    End Sub

    Private Sub optSenEn_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optSenEn.CheckedChanged
        Dim eventSender As System.Windows.Forms.RadioButton = sender
        If eventSender.Checked Then
            ThousandView = True
            SaveSetting(My.Application.Info.AssemblyName, "PRINT", "THOUSAND", "1")
        End If
    End Sub

    Private Sub TitleMonth_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TitleMonth.KeyPress
        GetPrtLastDay()
    End Sub


    Private Sub TitleMonth_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles TitleMonth.MouseDown
        GetPrtLastDay()
    End Sub

    Private Sub TitleMonth_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TitleMonth.ValueChanged
        Dim rsRep As ADODB.Recordset
        Dim strSQL As System.Text.StringBuilder
        Dim intYear As Integer

        intYear = CInt(lblTitleEndYear.Text)
        ' Stepping from one below Maximum up to Maximum wraps to one above Minimum and advances
        ' the end year. The next check does the reverse, stepping back a year. TempPrtMonth holds
        ' the month before this change.
        If TempPrtMonth = TitleMonth.Maximum - 1 AndAlso TitleMonth.Value = TitleMonth.Maximum Then
            TitleMonth.Value = TitleMonth.Minimum + 1
            intYear = CInt(lblTitleEndYear.Text)
            lblTitleEndYear.Text = CStr(intYear + 1)
        End If
        If TempPrtMonth = TitleMonth.Minimum + 1 AndAlso TitleMonth.Value = TitleMonth.Minimum Then
            TitleMonth.Value = TitleMonth.Maximum - 1
            intYear = CInt(lblTitleEndYear.Text)
            lblTitleEndYear.Text = CStr(intYear - 1)
        End If

        ' A month below 4 reached from 4 or above is looked up under the following year. For
        ' example, end year 2023 stepping from 4 to 3 queries Year 2024, Month 3.
        If TempPrtMonth >= 4 AndAlso TitleMonth.Value < 4 Then
            intYear = intYear + 1
        End If
        TempPrtMonth = TitleMonth.Value
        strSQL = New System.Text.StringBuilder
        strSQL.AppendLine("SELECT")
        strSQL.AppendLine("  Year,")
        strSQL.AppendLine("  Month")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine("  M_残高")
        strSQL.AppendLine("WHERE")
        strSQL.AppendLine("  Year = " & CStr(intYear))
        strSQL.AppendLine("  AND Month = " & CStr(TempPrtMonth))
        rsRep = New ADODB.Recordset
        rsRep.Open(strSQL.ToString, DB)
        Try
            ' If that month exists, its year is shown. Otherwise the end year falls back to the
            ' start year, plus one for months 1 to 3. For example, start year 2023 with month 2
            ' shows 2024.
            If rsRep.EOF = False Then
                lblTitleEndYear.Text = CStr(intYear)
            Else
                lblTitleEndYear.Text = lblTitleStartYear.Text
                If TitleMonth.Value < 4 Then
                    intYear = CInt(lblTitleEndYear.Text)
                    lblTitleEndYear.Text = CStr(intYear + 1)
                End If
            End If
        Finally
            rsRep.Close()
        End Try
        GetPrtLastDay()
    End Sub

    Private Sub cmbMonth_DrawItem(sender As Object, e As System.Windows.Forms.DrawItemEventArgs) Handles cmbMonth.DrawItem
        Dim cmb As ComboBox = CType(sender, ComboBox)
        ComboDrawItem(cmb, e)
    End Sub

    Public Sub SetCmbMonth(combo As ComboBox)
        Dim strYear As String
        Dim strMonth As String
        Dim rsTemp As ADODB.Recordset
        Dim strSQL As New System.Text.StringBuilder

        ' Redrawing is suspended while items are rebuilt and restored in the outer Finally, even
        ' if the query throws.
        SetRedraw(combo.Handle, 0)
        Try
            combo.Items.Clear()


            strSQL.AppendLine("SELECT")
            strSQL.AppendLine("  Year,")
            strSQL.AppendLine("  Month")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine("  M_残高")
            strSQL.AppendLine("GROUP BY")
            strSQL.AppendLine("  Year,")
            strSQL.AppendLine("  Month")
            strSQL.AppendLine("ORDER BY")
            ' Sorting on Year*100+Month lists the newest month first, e.g. 2024/4 as 202404 before
            ' 202403.
            strSQL.AppendLine("  (Year * 100) + Month DESC")

            rsTemp = New ADODB.Recordset
            rsTemp.Open(strSQL.ToString, DB)
            Try
                If rsTemp.EOF = False Then
                    While rsTemp.EOF = False
                        ' A null field becomes 0. That makes the date "0/0/1", which fails to
                        ' parse, so the row is skipped.
                        strYear = IIf(IsDBNull(rsTemp.Fields("Year").Value) = True, 0, rsTemp.Fields("Year").Value)
                        strMonth = IIf(IsDBNull(rsTemp.Fields("Month").Value) = True, 0, rsTemp.Fields("Month").Value)

                        Try
                            ' Date.Parse only validates the pair. Invalid year/month rows are
                            ' dropped silently, and valid ones are stored as a Double in the form
                            ' yyyymm.
                            Date.Parse(strYear.ToString & "/" & strMonth.ToString & "/1")
                            combo.Items.Add(CDbl(strYear) * 100 + CDbl(strMonth))
                        Catch ex As Exception
                        End Try
                        rsTemp.MoveNext()
                    End While
                Else
                    ' With an empty table, the only entry is month 4 of the current year.
                    strYear = Year(Today)
                    strMonth = 4
                    Try
                        Date.Parse(strYear.ToString & "/" & strMonth.ToString & "/1")
                        combo.Items.Add(CDbl(strYear) * 100 + CDbl(strMonth))
                    Catch ex As Exception
                    End Try
                End If
            Finally
                rsTemp.Close()
            End Try
        Finally
            SetRedraw(combo.Handle, 1)
            combo.Refresh()
        End Try
    End Sub

    Public Sub ComboDrawItem(combo As ComboBox, e As System.Windows.Forms.DrawItemEventArgs)
        Dim strDate As String
        Dim strYear As String
        Dim offsetY As Single
        Dim stFont As Font
        Dim stBrush As SolidBrush
        Dim strMonth As String

        e.DrawBackground()
        If e.Index >= 0 Then
            ' Items are yyyymm numbers, so 202404 splits into "2024" and "04" and is drawn as
            ' 2024年04月. If the split does not form a date, the raw text is drawn instead.
            strDate = combo.Items(e.Index)
            strYear = strDate.Substring(0, 4)
            strMonth = strDate.Substring(4, 2)
            Try
                Date.Parse(strYear & "/" & strMonth & "/1")
                strDate = strYear & "年" & strMonth & "月"
            Catch ex As Exception
            End Try
        Else
            ' A negative index, such as the edit portion with no item, draws the combo's current
            ' text.
            strDate = combo.Text
        End If
        stFont = New Font(combo.Font.Name, combo.Font.Size)
        stBrush = New SolidBrush(e.ForeColor)
        ' This centres the text vertically. For example, a 20-pixel row with 14-pixel text gives
        ' an offset of 3.
        offsetY = (e.Bounds.Height - e.Graphics.MeasureString(strDate, stFont).Height) / 2
        e.Graphics.DrawString(strDate, stFont, stBrush, e.Bounds.X, e.Bounds.Y + offsetY)
        ' The font and brush are created for each item and disposed here so each draw releases
        ' them.
        stFont.Dispose()
        stBrush.Dispose()
        e.DrawFocusRectangle()
    End Sub

    Public Function GetComboYearMonth(combo As ComboBox) As Integer
        Dim strYear As String
        Dim strMonth As String
        Dim nRet As Integer = -1

        Try
            ' Any failure returns -1, including text shorter than six characters, non-digits or
            ' month 13. Otherwise "202404" gives 202404.
            strYear = combo.Text.Substring(0, 4)
            strMonth = combo.Text.Substring(4, 2)
            Date.Parse(strYear & "/" & strMonth & "/1")
            nRet = Integer.Parse(strYear) * 100 + Integer.Parse(strMonth)
        Catch ex As Exception
        End Try
        Return nRet
    End Function

    Private Sub lblTitleEndDay_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles lblTitleEndDay.KeyPress
        KeyPressNumber(sender, e)
    End Sub

    Private Sub cmbMonth_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cmbMonth.SelectedIndexChanged
        Dim cmb As ComboBox = CType(sender, ComboBox)
        Dim ym As String

        If cmb.SelectedIndex >= 0 Then
            ym = cmb.SelectedItem
            If IsNumeric(ym) Then
                ' The quotient gives the year and the remainder the month, e.g. 202404 gives 2024
                ' and 4. Setting TitleMonth then runs its ValueChanged handler for that year.
                Dim idst As Integer = ym Mod 100
                lblTitleEndYear.Text = CStr(ym \ 100)
                ' TempPrtMonth is set to the new month before Value, so the ValueChanged checks
                ' see no step and no wrap, and they query the year just placed in the label.
                TempPrtMonth = idst
                TitleMonth.Value = idst
                ' The last day is recomputed here as well, so the label updates for the chosen
                ' year.
                GetPrtLastDay()
            End If
        End If
    End Sub

    ' 帳票の選択: SetButtonGroup put the report type in each radio's Tag.
    Private Sub optTotaleType_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optTotaleType_0.CheckedChanged, optTotaleType_1.CheckedChanged, optTotaleType_2.CheckedChanged, optTotaleType_3.CheckedChanged, optTotaleType_4.CheckedChanged, optTotaleType_5.CheckedChanged, optTotaleType_6.CheckedChanged, optTotaleType_7.CheckedChanged, optTotaleType_8.CheckedChanged, optTotaleType_9.CheckedChanged, optTotaleType_10.CheckedChanged, optTotaleType_11.CheckedChanged
        Dim eventSender As System.Windows.Forms.RadioButton = sender
        If eventSender.Checked Then
            ' The report type comes from the button's Tag. Enabling Frame6 here lets the
            ' paper-size handlers store their choice.
            TotalType = CInt(eventSender.Tag)
            OptTitle.Text = eventSender.Text
            lblTitle0.Text = "［印　刷］または［エクセル出力］ボタンを押して下さい。"
            Frame6.Enabled = True
        End If
    End Sub

    ' 用紙サイズ: once the frame is enabled, the saved size is checked again and taken by the optPaperSize handlers.
    Private Sub Frame6_EnabledChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Frame6.EnabledChanged
        If Frame6.Enabled Then
            ' Any saved value other than 1 selects A4V, so one of the two is always checked once
            ' the frame is enabled.
            optPaperSize_A3H.Checked = (OptPaperSize = 1)
            optPaperSize_A4V.Checked = (OptPaperSize <> 1)
            optPaperSize_A4V_CheckedChanged(optPaperSize_A4V, e)
            optPaperSize_A3H_CheckedChanged(optPaperSize_A3H, e)
        End If
    End Sub

    ' 集計名 / 就労集計名: the groups listed in cmbTotalGroup and read by the reports.
    Private Sub RadioButtonSyukei_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonSyukei.CheckedChanged, RadioButtonSyurou.CheckedChanged
        ' Both radios share this handler, which runs for the button being unchecked too. Reading
        ' the checked state rather than the sender gives the same result on either call.
        If RadioButtonSyurou.Checked Then
            SelectSyukeiGroup = enumSelectSyukeiGroup.SYUROU
            SetComboBoxSyukei(SyurouGroup)
        ElseIf RadioButtonSyukei.Checked Then
            SelectSyukeiGroup = enumSelectSyukeiGroup.SYUKEI
            SetComboBoxSyukei(SyukeiGroup)
        End If
    End Sub

    ' 検索: picks a group in frmRptSearch; its Code is the negative of the combo's ID.
    Private Sub ButtonSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonSearch.Click
        Using frm As New frmRptSearch
            frm.SelectGroup = IIf(RadioButtonSyurou.Checked, frmRptSearch.enumGroup.Syurou, frmRptSearch.enumGroup.Syukei)
            ' The combo changes only when the search dialog returns OK; Using disposes the dialog
            ' either way.
            If frm.ShowDialog(Me) = DialogResult.OK Then
                cmbTotalGroup.SelectedValue = -frm.GroupCode
            End If
        End Using
    End Sub

    Private Sub comClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comClose.Click
        Me.Close()
    End Sub

    Private Sub frmRptReady_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' This runs before FormClosed, while the form and its parent are still live.
        MainFormActive()
    End Sub

    ' Inside the main window the form stays at the top-left corner, where Load puts it.
    Private Sub frmRptReady_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        ' When no MDI client is found for the parent, the form can be moved freely.
        If GetMdiClient(Me.MdiParent) IsNot Nothing AndAlso Me.Location <> Point.Empty Then
            Me.Location = Point.Empty
        End If
    End Sub
End Class
