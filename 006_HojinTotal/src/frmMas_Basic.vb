' Edits the single basic-information row (Code = 1) of table M_基本情報: DispData loads it into the
' text boxes and option buttons, and comEntery_Click validates the inputs and writes them back
' through an ADODB recordset on the shared DB connection. The TextChanged handlers raise
' ItemChanged. Cancel and Load clear it after reloading, a successful save clears it, and
' FormClosing checks it to offer saving before the form closes. After a save attempt the globals
' are refreshed through GetStartFinalDay and GetHoujin, and comPrint_Click copies the current
' fields into the shared StandardInfo array. Key handlers turn Enter into Tab and filter what may
' be typed in the numeric fields.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports ADODB
Imports System.Text
Partial Friend Class frmMas_Basic
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Dirty flag for unsaved edits. It is set by every TextChanged handler below, cleared after a
    ''' reload or a successful save, and read by FormClosing.
    ''' </summary>
    Dim ItemChanged As Boolean

    Private Sub comCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comCancel.Click

        ' DispData writes into the text boxes, which fires their TextChanged handlers and sets
        ' ItemChanged, so the flag must be cleared after the reload, not before it.
        Call DispData()
        ItemChanged = False
    End Sub

    Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
        ' Close raises FormClosing, which can cancel the close; in that case the form is still
        ' visible and disposal is skipped.
        Me.Close()
        If Not Me.Visible Then
            Me.Dispose()
        End If
    End Sub

    Private Sub comEntery_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comEntery.Click

        ' チェック

        ' --- 法人番号 ---
        If TextBoxNumber.Text.Trim() = "" Then
            ' Whitespace-only input counts as blank here. The default button is No, so pressing
            ' Enter on the prompt aborts the save.
            If MessageBox.Show(Me, "法人番号が入力されていません。" & vbCrLf _
                & "空欄のまま登録してよろしいですか？" _
                , Me.Text, MessageBoxButtons.YesNo _
                , MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
        ElseIf TextBoxNumber.Text.Length <> 13 Then
            ' Length is taken on the untrimmed text, so surrounding spaces count toward the 13.
            ' Only the length is checked here; the characters allowed in are governed by
            ' TextBoxNumber_KeyPress.
            MessageBox.Show(Me, "法人番号は13桁で入力してください。", Me.Text _
             , MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        Dim dtStartDay As Date
        ' Becomes True only once rs.Update has returned, so the outer Finally can tell a completed
        ' save from an early exit or an exception.
        Dim saved As Boolean = False
        Dim rs As ADODB.Recordset

        Dim sb As System.Text.StringBuilder

        Try

            ' The year is fixed at 2000, so only the month and day are validated. For example,
            ' month 4 and day 1 give "2000/4/1", which passes; "2000/4/31" fails; and "2000/2/29"
            ' passes because 2000 is a leap year.
            If Not IsDate("2000/" & txtStartMonth.Text & "/" & txtStartDay.Text) Then
                VB.MsgBox("期首日の値が不正です。", MsgBoxStyle.Critical, Me.Text)
                With txtStartMonth
                    .SelectionStart = 0
                    .SelectionLength = Len(.Text)
                    .Focus()
                End With
                Exit Sub
            End If
            ' Stored as a full date in year 2000. DispData reads back only the month and day
            ' parts.
            dtStartDay = CDate("2000/" & txtStartMonth.Text & "/" & txtStartDay.Text)

            sb = New System.Text.StringBuilder
            sb.AppendLine("SELECT")
            sb.AppendLine("  *")
            sb.AppendLine("FROM")
            sb.AppendLine("  M_基本情報")
            sb.AppendLine("WHERE")
            sb.AppendLine("  Code = 1")

            rs = New ADODB.Recordset
            ' A dynamic cursor with pessimistic locking lets the fetched row be edited and updated
            ' in place.
            rs.Open(sb.ToString(), DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)
            Try

                ' When no row exists yet, one is appended with Code 1, so the first save creates
                ' the single row that both SELECTs look for.
                If rs.EOF = True Then
                    rs.AddNew()
                    rs.Fields("Code").Value = 1
                End If

                ' Each text field is stored trimmed, and blank input is stored as DBNull rather
                ' than an empty string. DispData turns DBNull back into an empty box through
                ' ToString.
                rs.Fields("法人名").Value = IIf(txtName_1.Text.Trim() = "", DBNull.Value, Trim(txtName_1.Text))
                rs.Fields("会計単位名").Value = IIf(txtUnit.Text.Trim() = "", DBNull.Value, Trim(txtUnit.Text))
                rs.Fields("郵便番号").Value = IIf(txtPostNum.Text.Trim() = "", DBNull.Value, Trim(txtPostNum.Text))
                rs.Fields("県名").Value = IIf(txtCityName.Text.Trim() = "", DBNull.Value, Trim(txtCityName.Text))
                rs.Fields("住所1").Value = IIf(txtAddress1.Text.Trim() = "", DBNull.Value, Trim(txtAddress1.Text))
                rs.Fields("住所2").Value = IIf(txtAddress2.Text.Trim() = "", DBNull.Value, Trim(txtAddress2.Text))
                rs.Fields("TEL").Value = IIf(txtTel.Text.Trim() = "", DBNull.Value, Trim(txtTel.Text))
                rs.Fields("FAX").Value = IIf(txtFax.Text.Trim() = "", DBNull.Value, Trim(txtFax.Text))
                rs.Fields("期首日").Value = dtStartDay

                ' If neither year option is checked, both the field and DispYearMode keep their
                ' previous values.
                If optYear(0).Checked = True Then
                    rs.Fields("年表示").Value = 0
                    DispYearMode = 0
                ElseIf optYear(1).Checked = True Then
                    rs.Fields("年表示").Value = 1
                    DispYearMode = 1
                End If

                ' 課税区分を使う is written as 1 only for tax mode 1 with the checkbox ticked. Modes 0
                ' and 2 always write 0, which matches the OptTax handlers that untick and disable
                ' the checkbox.
                If OptTax0.Checked = True Then
                    rs.Fields("消費税区分").Value = 0
                    rs.Fields("課税区分を使う").Value = 0
                ElseIf OptTax1.Checked = True Then
                    rs.Fields("消費税区分").Value = 1
                    If ChkKazeiUse.Checked = True Then
                        rs.Fields("課税区分を使う").Value = 1
                    Else
                        rs.Fields("課税区分を使う").Value = 0
                    End If
                ElseIf OptTax2.Checked = True Then
                    rs.Fields("消費税区分").Value = 2
                    rs.Fields("課税区分を使う").Value = 0
                End If

                ' 法人番号
                rs.Fields("法人番号").Value = TextBoxNumber.Text

                ' If Update throws, saved stays False. The inner Finally still closes the
                ' recordset, and the outer Finally still reloads the globals before the exception
                ' propagates.
                rs.Update()
                saved = True

            Finally

                ' Runs whether or not the update succeeded, so the recordset and its lock are
                ' released on every path once the recordset has been opened.
                rs.Close()

            End Try

        Finally

            ' This block runs on every exit from the outer Try, including the early Exit Sub, so
            ' the globals are reloaded either way. The flag is cleared only after a save.
            If saved Then
                ' Printing is re-enabled because a row now exists; DispData disables it only when
                ' the row is missing.
                ItemChanged = False
                comPrint.Enabled = True
            End If

            ' データの再取得
            Call GetStartFinalDay(StartDay, FinalDay, -1)
            Call GetHoujin()

        End Try

    End Sub

    Private Sub comPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comPrint.Click

        ' ReDim allocates a fresh array with indexes 0 to 10. Slot 0 is left unused and slots 1 to
        ' 10 take the fields in form order.
        ReDim StandardInfo(10)
        StandardInfo(1) = txtName_1.Text
        StandardInfo(2) = txtUnit.Text
        StandardInfo(3) = txtPostNum.Text
        StandardInfo(4) = txtCityName.Text
        StandardInfo(5) = txtAddress1.Text
        StandardInfo(6) = txtAddress2.Text
        StandardInfo(7) = txtTel.Text
        StandardInfo(8) = txtFax.Text
        ' Converted to full-width characters, so month "4" and day "1" become "４月１日".
        StandardInfo(9) = StrConv(txtStartMonth.Text & "月" & txtStartDay.Text & "日", VbStrConv.Wide)

        ' Defaults to 和暦表示 and switches to 西暦表示 only when the second year option is checked, so an
        ' unchecked pair still yields 和暦表示.
        StandardInfo(10) = "和暦表示"
        If optYear(1).Checked = True Then
            StandardInfo(10) = "西暦表示"
        End If

        ' Disabling the form blocks further input on it after the data has been copied into
        ' StandardInfo.
        Me.Enabled = False

    End Sub

    Private Sub frmMas_Basic_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' On close, a new frmSubMenu is shown as a child of the same MDI parent, which MdiParent
        ' still returns at this point.
        Call MDIFormMain.MDIChildShow(New frmSubMenu, Me.MdiParent)
        MaxMDIChild = False
    End Sub

    Private Sub frmMas_Basic_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Uses the same reload-then-clear order as Cancel, for the same TextChanged reason.
        Call DispData()
        ItemChanged = False
        CenteringForm(Me)

        ' パネルのメニューボタンを使用不可にする
        MDIFormMain.PanelLeftMenu.Enabled = False

    End Sub

    Private Sub DispData()

        ' Clears first so both branches below start from blank controls.
        Call ClearText()

        Dim rs As ADODB.Recordset

        Dim sb As System.Text.StringBuilder

        sb = New System.Text.StringBuilder
        sb.AppendLine("SELECT")
        sb.AppendLine("  *")
        sb.AppendLine("FROM")
        sb.AppendLine("  M_基本情報")
        sb.AppendLine("WHERE")
        sb.AppendLine("  Code=1")

        rs = New ADODB.Recordset
        ' Forward-only and read-only, because this path only reads the row.
        rs.Open(sb.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Try
            If rs.EOF = False Then
                ' For a DBNull field, ToString yields an empty string, so null columns show as
                ' empty boxes.
                txtName_1.Text = rs.Fields("法人名").Value.ToString().Trim()
                txtUnit.Text = rs.Fields("会計単位名").Value.ToString().Trim()
                txtPostNum.Text = rs.Fields("郵便番号").Value.ToString().Trim()
                txtCityName.Text = rs.Fields("県名").Value.ToString().Trim()
                txtAddress1.Text = rs.Fields("住所1").Value.ToString().Trim()
                txtAddress2.Text = rs.Fields("住所2").Value.ToString().Trim()
                txtTel.Text = rs.Fields("TEL").Value.ToString().Trim()
                txtFax.Text = rs.Fields("FAX").Value.ToString().Trim()
                ' A null 期首日 falls back to month 4 and day 1. Otherwise "M" and "d" give the parts
                ' without leading zeros, so a stored 2000/04/01 shows as "4" and "1".
                txtStartMonth.Text = IIf(IsDBNull(rs.Fields("期首日").Value) = True, "4", VB6.Format(rs.Fields("期首日").Value, "M"))
                txtStartDay.Text = IIf(IsDBNull(rs.Fields("期首日").Value) = True, "1", VB6.Format(rs.Fields("期首日").Value, "d"))

                ' A null or 0 value selects the first year option; any other value selects the
                ' second.
                If IsDBNull(rs.Fields("年表示").Value) = True Or _
                    IIf(IsDBNull(rs.Fields("年表示").Value) = True, 0, rs.Fields("年表示").Value) = 0 Then
                    Me.optYear(0).Checked = True
                Else
                    Me.optYear(1).Checked = True
                End If

                ' A null value is treated as 0. A value outside 0 to 2 matches no Case and leaves
                ' the tax options as they were.
                Select Case If(IsDBNull(rs.Fields("消費税区分").Value) = True, 0, CInt(rs.Fields("消費税区分").Value))
                    Case 0
                        OptTax0.Checked = True
                        ChkKazeiUse.Checked = False
                    Case 1
                        OptTax1.Checked = True
                        ' 課税区分を使う is consulted only in tax mode 1; the other modes always untick
                        ' the checkbox.
                        If rs.Fields("課税区分を使う").Value = 1 Then
                            ChkKazeiUse.Checked = True
                        Else
                            ChkKazeiUse.Checked = False
                        End If
                    Case 2
                        OptTax2.Checked = True
                        ChkKazeiUse.Checked = False
                End Select

                ' 法人番号
                TextBoxNumber.Text = rs.Fields("法人番号").Value.ToString

            Else

                ' With no row, the form shows blank fields and the default start date of 4/1.
                ' Printing stays disabled until the first save creates the row.
                Call ClearText()
                txtStartMonth.Text = 4
                txtStartDay.Text = 1
                comPrint.Enabled = False

            End If

        Finally

            ' The recordset is closed even if reading a field throws partway through.
            rs.Close()
            rs = Nothing

        End Try

    End Sub

    '----------------------------------------------------------------------------
    'データクリア
    '----------------------------------------------------------------------------
    Private Sub ClearText()
        ' Only the text boxes are reset; the option buttons and the checkbox keep their state.
        ' Each assignment fires TextChanged, so callers clear ItemChanged afterwards.
        txtName_1.Text = ""
        txtUnit.Text = ""
        txtPostNum.Text = ""
        txtCityName.Text = ""
        txtAddress1.Text = ""
        txtAddress2.Text = ""
        txtTel.Text = ""
        txtFax.Text = ""
        txtStartMonth.Text = ""
        txtStartDay.Text = ""
        TextBoxNumber.Clear()
    End Sub

    Private Sub frmMas_Basic_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        ' Starts from the incoming Cancel value, so a cancel already set by earlier handling is
        ' kept unless this handler sets it.
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        Dim result As DialogResult

        ' Yes saves and then closes, No closes without saving, and Cancel keeps the form open.
        If ItemChanged = True Then
            result = MsgBox("内容が変更されています。保存して終了しますか？", _
                 MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNoCancel, Me.Text)

            If result = System.Windows.Forms.DialogResult.Yes Then
                ' The save runs through the same handler as the button. ItemChanged is still True
                ' afterwards when that handler exits before saving, for example on an invalid
                ' start date, and the close is then cancelled.
                Call comEntery_Click(comEntery, New System.EventArgs())
                If ItemChanged = True Then
                    Cancel = True
                End If
            ElseIf result = System.Windows.Forms.DialogResult.Cancel Then
                Cancel = True
            End If
        End If

        eventArgs.Cancel = Cancel
    End Sub

    Private Sub txtCityName_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCityName.TextChanged
        ' These handlers also fire on programmatic text changes, which is why reload paths clear
        ' the flag afterwards.
        ItemChanged = True
    End Sub

    Private Sub txtStartDay_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtStartDay.TextChanged
        ItemChanged = True
    End Sub

    Private Sub txtStartMonth_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtStartMonth.TextChanged
        ItemChanged = True
    End Sub

    Private Sub txtUnit_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtUnit.TextChanged
        ItemChanged = True
    End Sub

    Private Sub txtAddress1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAddress1.TextChanged
        ItemChanged = True
    End Sub

    Private Sub txtAddress2_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAddress2.TextChanged
        ItemChanged = True
    End Sub

    Private Sub txtFax_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFax.TextChanged
        ItemChanged = True
    End Sub

    Private Sub txtName_1_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtName_1.TextChanged
        ItemChanged = True
    End Sub

    Private Sub txtPostNum_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPostNum.TextChanged
        ItemChanged = True
    End Sub

    Private Sub txtTel_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTel.TextChanged
        ItemChanged = True
    End Sub

    Private Sub txtStartMonth_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtStartMonth.Enter
        With txtStartMonth
            ' On entry the caret is placed after the existing text instead of selecting it, so
            ' typing appends rather than replaces. The other Enter handlers do the same.
            .SelectionStart = .Text.Length
            .SelectionLength = 0
        End With
    End Sub

    Private Sub txtStartDay_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtStartDay.Enter
        With txtStartDay
            .SelectionStart = .Text.Length
            .SelectionLength = 0
        End With
    End Sub

    Private Sub txtCityName_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtCityName.Enter
        With txtCityName
            .SelectionStart = .Text.Length
            .SelectionLength = 0
        End With
    End Sub

    Private Sub txtAddress1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAddress1.Enter
        With txtAddress1
            .SelectionStart = .Text.Length
            .SelectionLength = 0
        End With
    End Sub

    Private Sub txtAddress2_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAddress2.Enter
        With txtAddress2
            .SelectionStart = .Text.Length
            .SelectionLength = 0
        End With
    End Sub

    Private Sub txtFax_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFax.Enter
        With txtFax
            .SelectionStart = .Text.Length
            .SelectionLength = 0
        End With
    End Sub

    Private Sub txtName_1_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtName_1.Enter
        With txtName_1
            .SelectionStart = .Text.Length
            .SelectionLength = 0
        End With
    End Sub

    Private Sub txtPostNum_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtPostNum.Enter
        With txtPostNum
            .SelectionStart = .Text.Length
            .SelectionLength = 0
        End With
    End Sub

    Private Sub txtTel_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTel.Enter
        With txtTel
            .SelectionStart = .Text.Length
            .SelectionLength = 0
        End With
    End Sub

    Private Sub txtUnit_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtUnit.Enter
        With txtUnit
            .SelectionStart = .Text.Length
            .SelectionLength = 0
        End With
    End Sub


    '--- KeyPress ---


    Private Sub txtAddress1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtAddress1.KeyPress
        ' Enter (13) is turned into a Tab keystroke, which moves focus to the next control, and is
        ' zeroed. Writing back Chr(0) with Handled set keeps any character out of the box.
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtAddress2_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtAddress2.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtFax_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtFax.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        Else
            ' Besides Enter, any key that IsKeyNumricWithHyphen rejects is zeroed and dropped. The
            ' postal-code and phone handlers use the same filter.
            If Not IsKeyNumricWithHyphen(eventArgs.KeyChar) Then
                KeyAscii = 0
            End If
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtName_1_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtName_1.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtPostNum_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPostNum.KeyPress

        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        Else
            If Not IsKeyNumricWithHyphen(eventArgs.KeyChar) Then
                KeyAscii = 0
            End If
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub

    Private Sub txtTel_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtTel.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        Else
            If Not IsKeyNumricWithHyphen(eventArgs.KeyChar) Then
                KeyAscii = 0
            End If
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtUnit_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtUnit.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtCityName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtCityName.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtStartMonth_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtStartMonth.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        End If
        ' Allows only the digits 0 to 9 (&H30 to &H39), backspace (8) and '.' (46). Enter has
        ' already been zeroed above and stays rejected; typing "a" (97) becomes 0 and is dropped.
        If Not (&H30 <= KeyAscii And KeyAscii <= &H39 Or KeyAscii = 8 Or KeyAscii = 46) Then
            KeyAscii = 0
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtStartDay_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtStartDay.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)

        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        End If
        ' Uses the same digit, backspace and '.' filter as the start-month box.
        If Not (&H30 <= KeyAscii And KeyAscii <= &H39 Or KeyAscii = 8 Or KeyAscii = 46) Then
            KeyAscii = 0
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub frmMas_Basic_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

    Private Sub frmMas_Basic_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

    End Sub

    ''' <summary>
    ''' In tax mode 0 the checkbox is unticked and disabled, so comEntery_Click's write of 0 always
    ''' agrees with what is shown.
    ''' </summary>
    Private Sub OptTax0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptTax0.CheckedChanged
        If OptTax0.Checked = True Then
            ChkKazeiUse.Checked = False
            ChkKazeiUse.Enabled = False
        End If
    End Sub

    Private Sub OptTax1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptTax1.CheckedChanged
        ' Mode 1 enables the checkbox but leaves its current tick state unchanged.
        If OptTax1.Checked = True Then
            ChkKazeiUse.Enabled = True
        End If
    End Sub

    Private Sub OptTax2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptTax2.CheckedChanged
        ' Mode 2 unticks and disables the checkbox, in the same way as mode 0.
        If OptTax2.Checked = True Then
            ChkKazeiUse.Checked = False
            ChkKazeiUse.Enabled = False
        End If
    End Sub

    Private Sub TextBoxNumber_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxNumber.Enter
        ' Works on the sender rather than the named control. The cast assumes this handler is
        ' attached only to TextBox controls.
        Dim text_box As TextBox = DirectCast(sender, TextBox)
        text_box.SelectionStart = text_box.Text.Length
        text_box.SelectionLength = 0
    End Sub

    Private Sub TextBoxNumber_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBoxNumber.KeyPress

        ' Enter moves focus with a Tab keystroke and is swallowed. Every other key that
        ' IsKeyNumeric rejects is also swallowed before it reaches the box.
        If e.KeyChar = Chr(13) Then  'Enter
            SendKeys.Send("{Tab}")
            e.Handled = True
        ElseIf (IsKeyNumeric(e.KeyChar)) = False Then
            e.Handled = True
        End If
    End Sub
End Class
