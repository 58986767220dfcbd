' Maintains rows of the M_科目 table on a two-tab form. Tab 0 lists rows whose 集計先コード equals
' KAMOKU_FUSAI_MIBARAI in grdMibarai, and tab 1 works with grdYokin. SetMibarai rebuilds
' grdMibarai from the database. A double-click on either grid reloads one row by 固定コード and 事業区分
' into that tab's edit fields, and MibaraiControl or YokinControl then unlocks those fields and
' the command buttons switch to edit state. KeyPress handlers move Enter through the fields and
' keep the code boxes numeric. MyScreenSizeSet rescales the layout through the shared CT and
' DispScale fields, and closing after a deletion runs SetParentKamoku with ProgressBar1 as its
' progress target.
Option Strict Off
Option Explicit On

Imports System.Text
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmEnt_MibaraiYokin
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード "

#End Region

    '初期表示か否かのフラグ
    '新規作成かどうかのフラグ
    '現在のコントロールのフラグ


    Private Sub MibaraiControl(ByRef Enable As Boolean)
        ' Locks or unlocks the four edit fields of the Mibarai tab together. Unlike YokinControl,
        ' disabling here keeps the field contents, so clearing is left to ClearText(0).
        If Enable Then
            ' Window background and button face: fields look editable when enabled and greyed when
            ' disabled.
            txtMibaraiKamoku.BackColor = System.Drawing.SystemColors.Window
            txtKana.BackColor = System.Drawing.SystemColors.Window
            cmbTaxType.BackColor = System.Drawing.SystemColors.Window
            txtMibaraiKamoku.Enabled = True
            txtKana.Enabled = True
            cmbTaxType.Enabled = True
            txtMibaraiCode.BackColor = System.Drawing.SystemColors.Window
            txtMibaraiCode.Enabled = True

        Else
            txtMibaraiCode.BackColor = System.Drawing.SystemColors.Control
            txtMibaraiKamoku.BackColor = System.Drawing.SystemColors.Control
            txtKana.BackColor = System.Drawing.SystemColors.Control
            cmbTaxType.BackColor = System.Drawing.SystemColors.Control
            txtMibaraiCode.Enabled = False
            txtMibaraiKamoku.Enabled = False
            txtKana.Enabled = False
            cmbTaxType.Enabled = False

        End If
    End Sub

    ''' <summary>
    ''' Locks or unlocks the Yokin tab fields. Disabling also blanks the code and name boxes but
    ''' leaves the cmbYokin selection and _lblKoteiCode_1 as they were.
    ''' </summary>
    Private Sub YokinControl(ByRef Enable As Boolean)
        If Enable Then
            cmbYokin.BackColor = System.Drawing.SystemColors.Window
            txtYokinCode.BackColor = System.Drawing.SystemColors.Window
            txtYokinKamoku.BackColor = System.Drawing.SystemColors.Window
            cmbYokin.Enabled = True
            txtYokinCode.Enabled = True
            txtYokinKamoku.Enabled = True

        Else
            ' Blanked before the colours change, so a locked Yokin tab never shows stale text in
            ' these two boxes.
            txtYokinCode.Text = ""
            txtYokinKamoku.Text = ""
            cmbYokin.BackColor = System.Drawing.SystemColors.Control
            txtYokinCode.BackColor = System.Drawing.SystemColors.Control
            txtYokinKamoku.BackColor = System.Drawing.SystemColors.Control
            cmbYokin.Enabled = False
            txtYokinCode.Enabled = False
            txtYokinKamoku.Enabled = False
        End If

    End Sub


    ''' <summary>
    ''' When DelFlag is set, the parent account recalculation in SetParentKamoku runs once more
    ''' before the form goes away.
    ''' </summary>
    Private Sub frmEnt_MibaraiYokin_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        ' ProgressBar1 is published through TargetProgressBar only for the length of the call,
        ' then reset to zero and detached so later code does not drive a bar on a closing form.
        If DelFlag Then
            TargetProgressBar = ProgressBar1
            SetParentKamoku()
            ProgressBar1.Value = 0
            TargetProgressBar = Nothing
        End If


        ' Cancel is read at the top and written back unchanged, so this handler never stops the
        ' close.
        eventArgs.Cancel = Cancel
    End Sub


    ''' <summary>
    ''' IsInitialize guards against rebuilding the grid while the form is still being set up; once
    ''' it is true, changing the sort option reloads grdMibarai in the new order.
    ''' </summary>
    Private Sub OptionCode_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OptionCode.CheckedChanged
        If IsInitialize Then
            Call SetMibarai()
        End If

    End Sub


    Private Sub OptionFurigana_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles OptionFurigana.CheckedChanged
        If IsInitialize Then
            Call SetMibarai()

        End If

    End Sub


    ''' <summary>
    ''' Any edit in progress on the old tab is discarded through the cancel button before the new
    ''' tab's message is shown. Index 0 gets TabMsg(0) and every other index gets TabMsg(1).
    ''' </summary>
    Private Sub SSTabSel_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SSTabSel.SelectedIndexChanged
        Static PreTab As Integer = SSTabSel.SelectedIndex

        ' MyScreenSizeSet changes SelectedIndex too, so this click and TabMsg also run during
        ' sizing whenever the index actually moves.
        comCancel.PerformClick()

        If SSTabSel.SelectedIndex = 0 Then
            TabMsg(0)
        Else
            TabMsg(1)
        End If
        PreTab = SSTabSel.SelectedIndex

    End Sub

    ''' <summary>
    ''' Index 0 clears the Mibarai fields and index 1 clears the Yokin fields. Any other value does
    ''' nothing. A SelectedIndex of -1 leaves the combo with no choice.
    ''' </summary>
    Private Sub ClearText(ByRef Index As Integer)


        If Index = 0 Then
            '未払金科目の入力項目をクリアする
            _lblKoteiCode_0.Text = ""
            txtMibaraiCode.Text = ""
            txtMibaraiKamoku.Text = ""
            txtKana.Text = ""
            cmbTaxType.SelectedIndex = -1


        ElseIf Index = 1 Then
            _lblKoteiCode_1.Text = ""
            txtYokinCode.Text = ""
            txtYokinKamoku.Text = ""
            cmbYokin.SelectedIndex = -1


        End If


    End Sub


    ''' <summary>
    ''' Enter moves focus on to cmbTaxType and is swallowed. Setting KeyAscii to 0 marks the key
    ''' handled so the box gets no carriage return; every other key passes through as typed.
    ''' </summary>
    Private Sub txtKana_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtKana.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = Keys.Return Then
            cmbTaxType.Focus()
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Runs when either txtKana or txtYokinKamoku loses focus. In both cases only txtKana's text is
    ''' rewritten, converted by StrConv to half-width katakana.
    ''' </summary>
    Private Sub txtKana_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtKana.Leave, txtYokinKamoku.Leave
        txtKana.Text = StrConv(txtKana.Text, VbStrConv.Narrow + VbStrConv.Katakana)
    End Sub


    ''' <summary>
    ''' Accepts only digits (ASCII 48 to 57), backspace (8) and period (46). For example, '5' (53)
    ''' passes, while 'a' (97) becomes 0 and is marked handled. Enter is zeroed before the test, so
    ''' it moves focus to txtMibaraiKamoku without being typed.
    ''' </summary>
    Private Sub txtMibaraiCode_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtMibaraiCode.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = Keys.Return Then
            txtMibaraiKamoku.Focus()
            KeyAscii = 0
        End If
        If (48 <= KeyAscii And KeyAscii <= 57) Or KeyAscii = 8 Or KeyAscii = 46 Then
        Else
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub


    Private Sub txtMibaraiKamoku_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtMibaraiKamoku.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = Keys.Return Then
            txtKana.Focus()
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same Enter pattern as the other boxes: Enter jumps straight to the entry button comEntery
    ''' and is swallowed.
    ''' </summary>
    Private Sub cmbTaxType_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = Keys.Return Then
            comEntery.Focus()
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Enter is turned into a Tab keystroke, so focus follows the form's tab order rather than a
    ''' fixed next control.
    ''' </summary>
    Private Sub cmbYokin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbYokin.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = Keys.Return Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Same digit, backspace and period filter as txtMibaraiCode, but Enter advances by a sent Tab.
    ''' </summary>
    Private Sub txtYokinCode_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtYokinCode.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = Keys.Return Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        End If
        If (48 <= KeyAscii And KeyAscii <= 57) Or KeyAscii = 8 Or KeyAscii = 46 Then
        Else
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Enter from the name box, the last Yokin field, goes straight to comEntery.
    ''' </summary>
    Private Sub txtYokinKamoku_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtYokinKamoku.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = Keys.Return Then
            comEntery.Focus()
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub


    ''' <summary>
    ''' Scales the form, the tab control and a fixed list of controls on both tabs by DispScale,
    ''' using twips as the common unit. Controls not listed keep their designer size.
    ''' </summary>
    Private Sub MyScreenSizeSet()

        Dim DispScaleX As Short
        Dim YokinTabTop As Integer
        Dim YokinTabLeft As Integer
        Dim YokinTabHeight As Integer
        Dim YokinTabWidth As Integer
        Dim FormHeight As Integer
        Dim FormWidth As Integer


        ' TwipsPerPixelX is 15 at 96 DPI, so DispScale is 1 there and nothing changes. At 12 twips
        ' per pixel, DispScale becomes 12/15 = 0.8. Storing the value in a Short rounds any
        ' fractional twips-per-pixel value first.
        DispScaleX = Microsoft.VisualBasic.Compatibility.VB6.Support.TwipsPerPixelX()
        DispScale = DispScaleX / 15

        With Me
            FormHeight = VB6.PixelsToTwipsY(.Height)
            FormWidth = VB6.PixelsToTwipsX(.Width)
            .Height = VB6.TwipsToPixelsY(FormHeight * DispScale)
            .Width = VB6.TwipsToPixelsX(FormWidth * DispScale)
            ' Position is scaled as well as size, so the form keeps the same relative place on the
            ' screen.
            .Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(.Left) * DispScale)
            .Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(.Top) * DispScale)

        End With

        With SSTabSel
            YokinTabHeight = VB6.PixelsToTwipsY(.Height)
            YokinTabWidth = VB6.PixelsToTwipsX(.Width)
            YokinTabLeft = VB6.PixelsToTwipsX(.Left)
            YokinTabTop = VB6.PixelsToTwipsY(.Top)
            .Height = VB6.TwipsToPixelsY(YokinTabHeight * DispScale)
            .Width = VB6.TwipsToPixelsX(YokinTabWidth * DispScale)
            .Left = VB6.TwipsToPixelsX(YokinTabLeft * DispScale)
            .Top = VB6.TwipsToPixelsY(YokinTabTop * DispScale)
            .Font = VB6.FontChangeSize(.Font, .Font.SizeInPoints * DispScale)
            ' Each tab page is made current before its controls are sized. Sizing leaves tab 1
            ' selected.
            .SelectedIndex = 0
            ' CT is the shared input of ControlSizeSet, so it must be set before every call; each
            ' pair below sizes one control.
            CT = Label14
            Call ControlSizeSet()
            CT = Label2
            Call ControlSizeSet()
            CT = Label5
            Call ControlSizeSet()
            CT = LabelTaxType
            Call ControlSizeSet()
            CT = txtMibaraiCode
            Call ControlSizeSet()
            CT = txtMibaraiKamoku
            Call ControlSizeSet()
            CT = cmbTaxType
            Call ControlSizeSet()
            CT = grdMibarai
            Call ControlSizeSet()
            .SelectedIndex = 1
            CT = Label15
            Call ControlSizeSet()
            CT = Label6
            Call ControlSizeSet()
            CT = Label8
            Call ControlSizeSet()
            CT = Label10
            Call ControlSizeSet()
            CT = cmbYokin
            Call ControlSizeSet()
            CT = txtYokinKamoku
            Call ControlSizeSet()
            CT = txtYokinCode
            Call ControlSizeSet()
            CT = grdYokin
            Call ControlSizeSet()
        End With
    End Sub


    ''' <summary>
    ''' Rescales whatever control CT currently holds. It converts each dimension to twips,
    ''' multiplies by DispScale and converts back. For example, a 100-pixel-wide control at 12 twips
    ''' per pixel is 1200 twips; times 0.8 that gives 960 twips, or 80 pixels.
    ''' </summary>
    Private Sub ControlSizeSet()

        ' Errors are ignored line by line, so a control that rejects a size, position or font
        ' change keeps the old value for that property and the rest still apply.
        On Error Resume Next

        Dim CtlHeight As Integer
        Dim CtlWidth As Integer
        Dim CtlLeft As Integer
        Dim CtlTop As Integer
        Dim DispScaleInv As Single
        With CT
            CtlHeight = VB6.PixelsToTwipsY(.Height)
            CtlWidth = VB6.PixelsToTwipsX(.Width)
            CtlLeft = VB6.PixelsToTwipsX(.Left)
            CtlTop = VB6.PixelsToTwipsY(.Top)
            .Height = VB6.TwipsToPixelsY(CtlHeight * DispScale)
            .Width = VB6.TwipsToPixelsX(CtlWidth * DispScale)
            .Left = VB6.TwipsToPixelsX(CtlLeft * DispScale)
            .Top = VB6.TwipsToPixelsY(CtlTop * DispScale)
            ' The font shrinks or grows by the same factor so text still fits the rescaled box.
            .Font = VB6.FontChangeSize(.Font, .Font.SizeInPoints * DispScale)
        End With
    End Sub

    ''' <summary>
    ''' Rebuilds the four grdMibarai columns from scratch. Column order matters: SetMibarai fills
    ''' cells 0 to 3 by position, and grdMibarai_DoubleClick reads the 固定コード value from cell 0.
    ''' </summary>
    Private Sub SetgrdMibaraiCaption()
        grdMibarai.SuspendLayout()
        Try
            ' Clearing the columns also drops any rows, so this must run before rows are added.
            grdMibarai.Columns.Clear() '列をクリア

            '列数を設定する
            With grdMibarai
                .ColumnCount = 4

                .Columns(0).Name = "KoteiCode"
                .Columns(0).HeaderText = "固定コード"
                .Columns(0).Width = 64
                .Columns(0).HeaderCell.Style.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)
                ' The two code columns are right-aligned like numbers, although SetMibarai stores
                ' them as strings.
                .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns(1).Name = "KamokuCode"
                .Columns(1).HeaderText = "科目コード"
                .Columns(1).Width = 64
                .Columns(1).HeaderCell.Style.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)
                .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns(2).Name = "KamokuName"
                .Columns(2).HeaderText = "科目名"
                .Columns(2).Width = 278
                .Columns(2).HeaderCell.Style.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)

                .Columns(3).Name = "ZeiKubun"
                .Columns(3).HeaderText = "消費税"
                .Columns(3).Width = 64
                .Columns(3).HeaderCell.Style.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)

            End With
        Finally
            grdMibarai.ResumeLayout()
        End Try

        '行の高さを調節する
        grdMibarai.RowTemplate.Height = 20
    End Sub

    ''' <summary>
    ''' Rebuilds the three grdYokin columns in the same way; grdYokin_DoubleClick expects 固定コード in
    ''' cell 0.
    ''' </summary>
    Private Sub SetgrdYosanCaption()
        grdYokin.SuspendLayout()
        Try
            grdYokin.Columns.Clear() '列をクリア
            '列数を設定する
            With grdYokin
                .ColumnCount = 3

                .Columns(0).Name = "KoteiCode"
                .Columns(0).HeaderText = "固定コード"
                .Columns(0).Width = 80
                .Columns(0).HeaderCell.Style.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)
                .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns(1).Name = "KamokuCode"
                .Columns(1).HeaderText = "科目コード"
                .Columns(1).Width = 70
                .Columns(1).HeaderCell.Style.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)
                .Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

                .Columns(2).Name = "KamokuName"
                .Columns(2).HeaderText = "科目名"
                .Columns(2).Width = 360
                .Columns(2).HeaderCell.Style.Font = New Font(.DefaultCellStyle.Font.FontFamily, 9)

            End With
        Finally
            grdYokin.ResumeLayout()
        End Try
        '行の高さを調節する
        grdYokin.RowTemplate.Height = 20
    End Sub

    ''' <summary>
    ''' A single click locks the edit fields. Only a double-click that finds the record unlocks them
    ''' again, so plain browsing cannot edit the last loaded row.
    ''' </summary>
    Private Sub grdMibarai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdMibarai.Click
        Call MibaraiControl(False)
    End Sub

    ''' <summary>
    ''' Loads the row under the cursor into the Mibarai edit fields. The fields are cleared first,
    ''' so if no row is current, or the query returns nothing, they stay empty.
    ''' </summary>
    Private Sub grdMibarai_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles grdMibarai.DoubleClick

        Dim RsType As ADODB.Recordset
        Dim KoteiCode As Integer

        Call ClearText(0)

        If grdMibarai.CurrentRow Is Nothing Then Exit Sub
        Me.grdMibarai.Rows(grdMibarai.CurrentRow.Index).Selected = True

        ' Cell 0 holds the 固定コード as text (see SetMibarai). With Option Strict Off it is converted
        ' to Integer on assignment.
        KoteiCode = grdMibarai.Rows(grdMibarai.CurrentRow.Index).Cells(0).Value

        Dim SQL As New StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_科目")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  固定コード = " & KoteiCode)
        ' Filtering on BusinessType as well as 固定コード keeps the lookup within the current 事業区分.
        SQL.AppendLine("  AND 事業区分 = " & BusinessType)

        RsType = New ADODB.Recordset
        RsType.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        Try
            With RsType
                '印字
                If Not .EOF Then
                    _lblKoteiCode_0.Text = KoteiCode
                    ' DBNull columns are shown as empty text. GetTaxIndex turns the stored 消費税区分
                    ' into a combo position.
                    txtMibaraiCode.Text = IIf(IsDBNull(RsType.Fields("科目コード").Value), "", RsType.Fields("科目コード").Value)
                    txtMibaraiKamoku.Text = IIf(IsDBNull(RsType.Fields("科目名").Value), "", RsType.Fields("科目名").Value)
                    txtKana.Text = IIf(IsDBNull(RsType.Fields("フリガナ").Value), "", RsType.Fields("フリガナ").Value)
                    cmbTaxType.SelectedIndex = GetTaxIndex(IIf(IsDBNull(RsType.Fields("消費税区分").Value), "", RsType.Fields("消費税区分").Value))
                    Call MibaraiControl(True)

                End If

            End With
        Finally
            ' The recordset is closed in Finally, so it is released even if filling a control
            ' throws.
            RsType.Close()
        End Try

        ' These button states and EditNew are set even when no record was found, leaving the form
        ' in edit mode with empty fields.
        EditNew = False

        comDelete.Enabled = True
        comCancel.Enabled = True
        comEntery.Enabled = True
        comAddNew.Enabled = False


    End Sub


    ''' <summary>
    ''' Handles double-clicks on both the tab control and grdYokin. ClearText(1) runs before the
    ''' guard, so a double-click while tab 0 is showing still blanks the Yokin fields but loads
    ''' nothing.
    ''' </summary>
    Private Sub grdYokin_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SSTabSel.DoubleClick, grdYokin.DoubleClick

        Dim RsType As ADODB.Recordset
        Dim KoteiCode As Integer

        'グリッド上の固定コードをクリックすると、対象科目は１件に絞られる

        Call ClearText(1)

        If grdYokin.CurrentRow Is Nothing OrElse SSTabSel.SelectedIndex <> 1 Then Exit Sub
        grdYokin.Rows(grdYokin.CurrentRow.Index).Selected = True

        KoteiCode = grdYokin.Rows(grdYokin.CurrentRow.Index).Cells(0).Value

        Dim SQL As New StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_科目")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  固定コード = " & KoteiCode.ToString)
        SQL.AppendLine("  AND 事業区分 = " & BusinessType.ToString)

        RsType = New ADODB.Recordset
        RsType.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        Try
            With RsType
                If Not .EOF Then
                    _lblKoteiCode_1.Text = KoteiCode
                    txtYokinCode.Text = IIf(IsDBNull(RsType.Fields("科目コード").Value), "", RsType.Fields("科目コード").Value)
                    txtYokinKamoku.Text = IIf(IsDBNull(RsType.Fields("科目名").Value), "", RsType.Fields("科目名").Value)
                    Dim TaxValue As Object = RsType.Fields("消費税区分").Value
                    ' 消費税区分 is used as the cmbYokin position only when it is a number within the
                    ' item range. For example, with five items a stored 3 selects index 3, while 7
                    ' or a null leaves the combo unselected.
                    If Not IsDBNull(TaxValue) AndAlso IsNumeric(TaxValue) AndAlso CInt(TaxValue) >= 0 AndAlso CInt(TaxValue) < cmbYokin.Items.Count Then
                        cmbYokin.SelectedIndex = CInt(TaxValue)
                    End If
                    Call YokinControl(True)
                    '編集モードにする
                    EditNew = False

                    ' The 集計先コード then overrides that choice for the five known deposit totals. For
                    ' example, a row whose 集計先コード equals KAMOKU_SISAN_FUTU_YOKIN always ends on
                    ' index 1. Any other code keeps the position taken from 消費税区分.
                    Select Case RsType.Fields("集計先コード").Value
                        Case ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TOUZA_YOKIN
                            cmbYokin.SelectedIndex = 0
                        Case ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_FUTU_YOKIN
                            cmbYokin.SelectedIndex = 1
                        Case ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TEIKI_YOKIN
                            cmbYokin.SelectedIndex = 2
                        Case ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TEIKI_TUMITATE
                            cmbYokin.SelectedIndex = 3
                        Case ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TUTI_YOKIN
                            cmbYokin.SelectedIndex = 4
                    End Select

                End If


            End With
        Finally
            RsType.Close()
        End Try

        ' Unlike EditNew, which is set only when a record is found, these button states are
        ' applied after every double-click that passes the guard.
        comDelete.Enabled = True
        comCancel.Enabled = True
        comEntery.Enabled = True
        comAddNew.Enabled = False


    End Sub


    ''' <summary>
    ''' Rebuilds grdMibarai from scratch. It recreates the columns, queries M_科目 for the current
    ''' 事業区分 and the KAMOKU_FUSAI_MIBARAI total, and orders the rows by 科目コード when OptionCode is
    ''' checked and by フリガナ otherwise.
    ''' </summary>
    Private Sub SetMibarai()
        Call SetgrdMibaraiCaption()

        Dim RsType As ADODB.Recordset

        Dim SQL As New StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  *")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_科目")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  集計先コード = " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_MIBARAI)
        SQL.AppendLine("  AND 事業区分=" & BusinessType.ToString)
        SQL.AppendLine("ORDER BY")
        If OptionCode.Checked = True Then
            SQL.AppendLine("  科目コード")
        Else
            SQL.AppendLine("  フリガナ;")
        End If

        RsType = New ADODB.Recordset
        RsType.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        grdMibarai.SuspendLayout()
        Try
            grdMibarai.Rows.Clear()
            With RsType
                Do Until .EOF
                    Dim RowIdx As Integer = grdMibarai.Rows.Add()
                    grdMibarai.Rows(RowIdx).Cells(0).Value = RsType.Fields("固定コード").Value.ToString
                    grdMibarai.Rows(RowIdx).Cells(1).Value = RsType.Fields("科目コード").Value.ToString
                    grdMibarai.Rows(RowIdx).Cells(2).Value = RsType.Fields("科目名").Value.ToString
                    ' Column 3 shows the short name of one of three tax fields, chosen by
                    ' SelectedTaxCode. Any other SelectedTaxCode value leaves the cell empty.
                    Select Case SelectedTaxCode
                        Case ETaxType.AllClass
                            grdMibarai.Rows(RowIdx).Cells(3).Value = GetShortTaxName(RsType.Fields("消費税区分").Value.ToString)
                        Case ETaxType.HonsokuClass
                            grdMibarai.Rows(RowIdx).Cells(3).Value = GetShortTaxName(RsType.Fields("本則消費税区分").Value.ToString)
                        Case ETaxType.KanitsuClass
                            grdMibarai.Rows(RowIdx).Cells(3).Value = GetShortTaxName(RsType.Fields("簡易消費税区分").Value.ToString)
                    End Select
                    ' The recordset is forward-only, so each row is read exactly once in query
                    ' order, and the grid order matches the ORDER BY.
                    RsType.MoveNext()
                Loop
            End With
        Finally
            ' Layout is resumed and the recordset closed even if a row fails to load, so the grid
            ' is not left suspended.
            RsType.Close()
            grdMibarai.ResumeLayout()
        End Try

        ' The first row is selected after a rebuild. With no matching accounts the grid stays
        ' empty and nothing is selected.
        If grdMibarai.Rows.Count > 0 Then
            grdMibarai.Rows(0).Selected = True
        End If
    End Sub

End Class
