' Handles loading and navigation of vouchers on this entry form, and keeps the six visible detail
' rows and their money boxes in step with the StrData array. Load builds the DenpyoMeisai row
' array from controls looked up by name and fills the tax and business-type combos. It then leaves
' FormLoadNow set so that filling the controls does not count as editing. ViewLastDenpyo and the
' month buttons pick a voucher number with an aggregate query and pass it to DispData. The
' money-box handlers share the NowScrolling, NowEdit and TargetControl flags to tell user edits
' from programmatic refills and to recalculate totals through DispTotal.
Option Strict Off
Option Explicit On

Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class frmIpt_Denpyo
    Inherits System.Windows.Forms.Form

    '機能　：履歴の伝票を表示
    '引数　：なし
    'memo　：
    Private Sub ViewLastDenpyo()

        Dim Ret As Boolean

        ' FormLoadNow is raised around ClearData so the money TextChanged handlers skip DispTotal
        ' and do not set NowEdit while the boxes are being emptied.
        FormLoadNow = True
        ClearData()
        FormLoadNow = False

        RowIndex = 1

        Dim rs As ADODB.Recordset
        Dim Sql As New System.Text.StringBuilder

        Sql.AppendLine("SELECT")
        Sql.AppendLine("  MAX(M_仕訳伝票.伝票No) AS 伝票Noの最大")
        Sql.AppendLine("FROM")
        Sql.AppendLine("  M_仕訳伝票")
        Sql.AppendLine("  INNER JOIN M_仕訳伝票Sub ON M_仕訳伝票.伝票No = M_仕訳伝票Sub.伝票No")

        ' When MenuButton.Parameter is 0, only vouchers whose 決裁日付 is null are considered; any
        ' other value searches every voucher of the current BusinessType.
        If MenuButton.Parameter = 0 Then
            Sql.AppendLine("WHERE")
            Sql.AppendLine("  決裁日付 IS NULL")
            Sql.AppendLine("  AND M_仕訳伝票.事業区分 = " & BusinessType.ToString)
        Else
            Sql.AppendLine("WHERE")
            Sql.AppendLine("  M_仕訳伝票.事業区分 = " & BusinessType.ToString)
        End If

        rs = New ADODB.Recordset

        rs.Open(Sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        Try
            ' MAX over no matching rows still returns one row holding null, so the null branch is
            ' the "no voucher yet" case and opens a blank new voucher instead of displaying one.
            If rs.EOF = False Then

                If IsDBNull(rs.Fields("伝票Noの最大").Value) = True Then
                    comAddNew_Click(comAddNew, New System.EventArgs())
                Else
                    ' VB.Int truncates the aggregate value to a whole number before it is handed
                    ' to DispData as the voucher number.
                    DispData(VB.Int(rs.Fields("伝票Noの最大").Value))
                End If

            End If
        Finally
            rs.Close()
        End Try

    End Sub


    ''' <summary>
    ''' Binds each detail row's controls into DenpyoMeisai by name suffix, so panelMeisaiLine_2
    ''' supplies _txtMoneyA_2 and the rest of row 2. Load must call this before any code indexes
    ''' DenpyoMeisai.
    ''' </summary>
    Private Sub InitializeControlArray()

        Dim Col As Integer
        Dim CreateControl As New stDenpyouMeisai

        Dim panelMeisai As Panel

        PanelLine1.Refresh()
        PanelLine2.Refresh()

        For Col = 0 To DenpyoMeisai.Length - 1

            panelMeisai = framDenpyou.Controls("panelMeisaiLine_" & Col.ToString)

            CreateControl.panelMeisai = panelMeisai

            CreateControl.labelNumber = panelMeisai.Controls("_lblNumber_" & Col.ToString)
            ' Each control's Tag holds its row index, which the shared Enter, Leave and
            ' TextChanged handlers read back from the sender to find their DenpyoMeisai entry.
            CreateControl.labelNumber.Tag = Col

            ' The labelKoteiCode labels are created new here rather than looked up in the panel
            ' like the other controls.
            CreateControl.labelKoteiCodeA = New Label

            CreateControl.textKanjyoCodeA = panelMeisai.Controls("_txtKanjyoCodeA_" & Col.ToString)
            CreateControl.textKanjyoCodeA.Tag = Col

            CreateControl.textKanjyoCodeA.Text = ""

            CreateControl.labelKanjyoNameA = panelMeisai.Controls("_lblKanjyoNameA_" & Col.ToString)
            CreateControl.labelKanjyoNameA.Tag = Col
            CreateControl.labelKanjyoNameA.Text = ""

            CreateControl.textTaxTypeA = panelMeisai.Controls("_txtTaxTypeA_" & Col.ToString)
            CreateControl.textTaxTypeA.Tag = Col
            CreateControl.textTaxTypeA.Text = ""

            CreateControl.comboTaxTypeA = panelMeisai.Controls("_cmbTaxTypeA_" & Col.ToString)
            CreateControl.comboTaxTypeA.Tag = Col
            CreateControl.comboTaxTypeA.Text = ""

            CreateControl.textTariffA = panelMeisai.Controls("_txtTariffA_" & Col.ToString)
            CreateControl.textTariffA.Tag = Col
            CreateControl.textTariffA.Text = ""

            CreateControl.textMoneyA = panelMeisai.Controls("_txtMoneyA_" & Col.ToString)
            CreateControl.textMoneyA.Tag = Col
            CreateControl.textMoneyA.Text = ""

            CreateControl.labelKoteiCodeB = New Label

            CreateControl.textKanjyoCodeB = panelMeisai.Controls("_txtKanjyoCodeB_" & Col.ToString)
            CreateControl.textKanjyoCodeB.Tag = Col

            CreateControl.textKanjyoCodeB.Text = ""

            CreateControl.labelKanjyoNameB = panelMeisai.Controls("_lblKanjyoNameB_" & Col.ToString)
            CreateControl.labelKanjyoNameB.Tag = Col
            CreateControl.labelKanjyoNameB.Text = ""

            CreateControl.textTaxTypeB = panelMeisai.Controls("_txtTaxTypeB_" & Col.ToString)
            CreateControl.textTaxTypeB.Tag = Col
            CreateControl.textTaxTypeB.Text = ""

            CreateControl.comboTaxTypeB = panelMeisai.Controls("_cmbTaxTypeB_" & Col.ToString)
            CreateControl.comboTaxTypeB.Tag = Col
            CreateControl.comboTaxTypeB.Text = ""

            CreateControl.textTariffB = panelMeisai.Controls("_txtTariffB_" & Col.ToString)
            CreateControl.textTariffB.Tag = Col
            CreateControl.textTariffB.Text = ""

            CreateControl.textMoneyB = panelMeisai.Controls("_txtMoneyB_" & Col.ToString)
            CreateControl.textMoneyB.Tag = Col
            CreateControl.textMoneyB.Text = ""

            CreateControl.textOutLine = panelMeisai.Controls("_txtOutLine_" & Col.ToString)
            CreateControl.textOutLine.Tag = Col
            CreateControl.textOutLine.Text = ""

            panelMeisai.Refresh()

            DenpyoMeisai(Col) = CreateControl

        Next

        For Col = 0 To buttonMonth.Length - 1

            ' Month buttons are named from _comSelectMonth_1, so slot Col holds month Col + 1; the
            ' Tag keeps that 1-based month for the CheckedChanged handler.
            buttonMonth(Col) = PanelButtonMonth.Controls("_comSelectMonth_" & (Col + 1).ToString)

            buttonMonth(Col).Checked = False
            buttonMonth(Col).Tag = Col + 1
            ' The handler is attached only after Checked is cleared, so this initial reset does
            ' not trigger a query.
            AddHandler buttonMonth(Col).CheckedChanged, AddressOf comSelectMonth_CheckedChanged

        Next

    End Sub

    '機能　：月の指定ラジオボタンがかちかちする
    '引数　：なし
    'memo　：
    Private Sub comSelectMonth_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim Button As System.Windows.Forms.RadioButton
        Dim rs As ADODB.Recordset
        Dim Sql As System.Text.StringBuilder
        Dim Month As Integer

        ' Radio buttons raise CheckedChanged on both the newly checked button and the one being
        ' unchecked. Only the checked one runs a query; the other just restores its colours.
        Button = sender
        Month = Button.Tag

        Sql = New System.Text.StringBuilder
        rs = New ADODB.Recordset

        If Button.Checked = True Then

            Button.BackColor = System.Drawing.Color.SteelBlue
            Button.ForeColor = System.Drawing.Color.White

            Sql.AppendLine("SELECT")
            Sql.AppendLine("  MIN(M_仕訳伝票.伝票No) AS 伝票Noの最小")
            Sql.AppendLine("FROM")
            Sql.AppendLine("  M_仕訳伝票")
            Sql.AppendLine("WHERE")
            Sql.AppendLine("  M_仕訳伝票.事業区分 = " & BusinessType.ToString)
            ' Format$ with 'm' yields the month without a leading zero, so for month 4 the
            ' comparison is against '4', matching Month.ToString.
            Sql.AppendLine("  AND Format$([伝票日付],'m') = '" & Month.ToString & "'")

            rs.Open(Sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            Try
                If rs.EOF = False Then
                    If IsDBNull(rs.Fields("伝票Noの最小").Value) = False Then
                        DispData(System.Convert.ToInt32(rs.Fields("伝票Noの最小").Value))
                    Else
                        ' With no voucher dated in that month, the form falls back to the newest
                        ' voucher, or a new blank one if none exist.
                        ViewLastDenpyo()
                    End If
                End If
            Finally
                rs.Close()
            End Try

        Else

            Button.BackColor = System.Drawing.SystemColors.Control
            Button.ForeColor = System.Drawing.SystemColors.ControlText

        End If

    End Sub
    Private Sub frmIpt_Denpyo_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        Dim DefBusinessType As Integer '選択される事業をデフォルト指定
        Dim Ret As Boolean

        Dim ii As Integer

        ' FormLoadNow stays True for the rest of this method, so filling txtDay and the combos
        ' below is not treated as an edit.
        FormLoadNow = True

        If MenuButton.Parameter = 0 Then
            FormTitle = "伝票入力"
        Else
            FormTitle = "保守伝票入力"
        End If

        Me.Text = FormTitle & " - " & GetKeiriName()

        ' The same cursor value is set again in the Finally block, whatever path the load takes.
        Cursor.Current = MousePoint_1

        framDenpyou.SuspendLayout()

        Try

            If MenuButton.Parameter = 0 Then
                PanelButtonMonth.Visible = False
            Else
                PanelButtonMonth.Visible = True
            End If

            ' InitializeControlArray must run first, because PanelDenpyoLineOff and the loops
            ' below read DenpyoMeisai.
            InitializeControlArray()
            PanelDenpyoLineOff() '初期化する

            VScroll1.Minimum = 0
            VScroll1.Maximum = 62

            Dim Sql As System.Text.StringBuilder
            Dim rs As ADODB.Recordset

            If AutoDenpyo = False Then
                '自動仕訳展開が無い場合
                Frame2.Visible = False
                Frame1.Left = Frame2.Left
            Else
                Frame2.Visible = True
            End If

            Dim tmpTariffEnble As Boolean = True

            ' The range 0 To 5 covers the six detail rows handled by the _0 to _5 event lists.
            ' tmpTariffEnble is fixed True, so the tax-type and tariff boxes end up enabled.
            For ii = 0 To 5
                DenpyoMeisai(ii).textTaxTypeA.Enabled = tmpTariffEnble
                DenpyoMeisai(ii).textTaxTypeB.Enabled = tmpTariffEnble
                DenpyoMeisai(ii).textTariffA.Enabled = tmpTariffEnble
                DenpyoMeisai(ii).textTariffB.Enabled = tmpTariffEnble
            Next

            ' BackKeiriType keeps the business type in effect at open; FormClosing puts it back
            ' into BusinessType unless the close is cancelled.
            BackKeiriType = BusinessType

            comKamokuSearch.Enabled = False
            comDicOpen.Enabled = False

            TargetControl = Nothing '初期化

            txtYear.Text = OperateYear
            txtMonth.Text = OperateMonth

            txtDay.Text = System.DateTime.Today.Day

            ' RegulateDate takes FinalDay's month and day and picks its year from OperateMonth.
            ' For example, with FinalDay in month 3 and FirstDay in month 4, OperateMonth 2 gives
            ' OperateYear/3/day and OperateMonth 5 gives (OperateYear + 1)/3/day. If neither
            ' branch matches, RegulateDate is left as it was.
            If OperateMonth <= FinalDay.Month Then

                RegulateDate = OperateYear & "/" & FinalDay.Month & "/" & FinalDay.Day

            ElseIf OperateMonth >= Month(FirstDay) Then

                ' The + binds tighter than &, so the year is incremented numerically before being
                ' joined into the date text.
                RegulateDate = OperateYear + 1 & "/" & FinalDay.Month & "/" & FinalDay.Day

            End If

            '消費税の登録
            For ii = 0 To DenpyoMeisai.Length - 1

                DenpyoMeisai(ii).comboTaxTypeA.BeginUpdate()
                DenpyoMeisai(ii).comboTaxTypeB.BeginUpdate()

                For jj As Integer = 0 To ArryTaxType.Count - 1
                    ' Blank entries in ArryTaxType are skipped. MaxDropDownItems below still
                    ' counts them, so the drop-down can be sized for more items than it holds.
                    If ArryTaxType.Item(jj) <> "" Then
                        DenpyoMeisai(ii).comboTaxTypeA.Items.Add(New ModuleComboBox.ComboItem(ArryTaxType.Item(jj), GetTaxCode(ArryTaxType.Item(jj)), ""))
                        DenpyoMeisai(ii).comboTaxTypeB.Items.Add(New ModuleComboBox.ComboItem(ArryTaxType.Item(jj), GetTaxCode(ArryTaxType.Item(jj)), ""))
                    End If
                Next

                DenpyoMeisai(ii).comboTaxTypeA.MaxDropDownItems = ArryTaxType.Count
                ' Tax combos start hidden with nothing selected; cmbTaxTypeHide is what later
                ' decides their visibility when a money box gains focus.
                DenpyoMeisai(ii).comboTaxTypeA.Visible = False
                DenpyoMeisai(ii).comboTaxTypeA.SelectedIndex = -1

                DenpyoMeisai(ii).comboTaxTypeB.MaxDropDownItems = ArryTaxType.Count
                DenpyoMeisai(ii).comboTaxTypeB.Visible = False
                DenpyoMeisai(ii).comboTaxTypeB.SelectedIndex = -1

                DenpyoMeisai(ii).comboTaxTypeA.EndUpdate()
                DenpyoMeisai(ii).comboTaxTypeB.EndUpdate()

            Next

            Dim Index As Integer = 0

            cmbKeiriType.Items.Clear()

            Sql = New System.Text.StringBuilder

            Sql.AppendLine("SELECT")
            Sql.AppendLine("  Code,")
            Sql.AppendLine("  区分名")
            Sql.AppendLine("FROM")
            Sql.AppendLine("  M_施設経理区分")
            Sql.AppendLine("ORDER BY")
            Sql.AppendLine("  Code")

            rs = New ADODB.Recordset

            rs.Open(Sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            Try
                If rs.EOF = False Then

                    While rs.EOF = False

                        ' Only rows with a non-empty 区分名 are added, and Index counts only those,
                        ' so DefBusinessType is a position in the combo and not in the recordset.
                        If IsDBNull(rs.Fields("区分名").Value) = False AndAlso rs.Fields("区分名").Value <> "" Then

                            cmbKeiriType.Items.Add(New Compatibility.VB6.ListBoxItem(rs.Fields("区分名").Value, CInt(rs.Fields("Code").Value)))

                            ' If no Code equals BackKeiriType, DefBusinessType keeps its default 0
                            ' and the first listed type is selected.
                            If rs.Fields("Code").Value = BackKeiriType Then
                                DefBusinessType = Index
                            End If

                            ' Index advances only for records added to the combo.
                            Index = Index + 1
                        End If
                        rs.MoveNext()
                    End While

                    cmbKeiriType.SelectedIndex = DefBusinessType
                    ' BusinessType is replaced by the Code stored as item data of the selected
                    ' entry, which is the value the voucher queries filter on.
                    BusinessType = Compatibility.VB6.Support.GetItemData(cmbKeiriType, cmbKeiriType.SelectedIndex)

                    ' The drop-down shows at most 16 entries; shorter lists are sized to their own
                    ' count.
                    If cmbKeiriType.Items.Count > 16 Then
                        cmbKeiriType.MaxDropDownItems = 16
                    Else
                        cmbKeiriType.MaxDropDownItems = cmbKeiriType.Items.Count
                    End If


                Else
                    ' With no business types defined, the form stays open but every voucher
                    ' command is disabled, so nothing can be entered or navigated.
                    MessageBox.Show(Me, "サービス区分が設定されていません。[各種設定] - [ｻｰﾋﾞｽ区分設定]で設定してください。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                    comMovePrevious.Enabled = False
                    comMoveNext.Enabled = False
                    comDelete.Enabled = False
                    comAddNew.Enabled = False
                    comEntry.Enabled = False
                    comCancel.Enabled = False
                    comRowDel.Enabled = False
                    comRowIns.Enabled = False
                    comInputEx.Enabled = False
                    comDicEnter.Enabled = False
                    comDicOpen.Enabled = False
                    comKamokuSearch.Enabled = False
                    comShiwakeEnt.Enabled = False

                End If

            Finally

                rs.Close()

            End Try

        Finally
            framDenpyou.ResumeLayout()
            Cursor.Current = MousePoint_1
        End Try

        TargetForm = Me 'モジュール内イベントから呼び出されるモジュールで使用します
        TargetForm = Nothing
        Exit Sub
    End Sub
    Private Sub frmIpt_Denpyo_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        Dim ret As Boolean
        Dim Ans As Object

        ' Yes tries to save and closes only if comEntry_Click left EntryOK True; No discards;
        ' Cancel keeps the form open and leaves BusinessType untouched.
        If NowEdit = True Then
            Ans = MsgBox("この伝票は変更されています。登録しますか？", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNoCancel, Me.Text)
            If Ans = MsgBoxResult.Yes Then
                ' EntryOK is cleared before the save so that a value left over from an earlier
                ' save cannot let the form close after this one fails.
                EntryOK = False
                comEntry_Click(comEntry, New System.EventArgs())
                If EntryOK = True Then
                    Cancel = False
                Else
                    Cancel = True
                End If
                BusinessType = BackKeiriType
            ElseIf Ans = MsgBoxResult.No Then
                Cancel = False
                BusinessType = BackKeiriType
            ElseIf Ans = MsgBoxResult.Cancel Then
                Cancel = True
            End If
        Else
            BusinessType = BackKeiriType
        End If

        If Cancel = False Then

            ' For the maintenance mode (Parameter 1), a modal frmSys_ReCalculation runs with
            ' MotocyouHandl set before the form is allowed to close.
            If MenuButton.Parameter = 1 Then

                MotocyouHandl = True
                Dim itom As frmSys_ReCalculation
                itom = New frmSys_ReCalculation
                itom.ShowDialog(Me)
                itom.Dispose()
            End If

        End If

        TargetControl = Nothing

        ' The decision is made in the local Cancel and written back only here, so every branch
        ' above reaches this single assignment.
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Resets the row-number labels of all detail rows to their unselected colours inside one
    ''' layout suspension, re-enables scrolling and turns off row delete and insert.
    ''' </summary>
    Private Sub ClearlblNumber()

        Dim i As Integer

        framDenpyou.SuspendLayout()

        Try
            For i = 0 To DenpyoMeisai.Length - 1
                DenpyoMeisai(i).labelNumber.BackColor = System.Drawing.Color.Transparent

                DenpyoMeisai(i).labelNumber.ForeColor = System.Drawing.SystemColors.ControlText
            Next
        Finally
            framDenpyou.ResumeLayout()
        End Try

        VScroll1.Enabled = True
        comRowDel.Enabled = False
        comRowIns.Enabled = False

    End Sub
    Private Sub txtDay_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtDay.Enter
        Dim Index As Integer

        ClearlblNumber()

        comKamokuSearch.Enabled = False

        With txtDay
            ' Selecting the whole text on entry means the first key typed replaces the value
            ' instead of appending to it.
            .SelectionStart = 0
            .SelectionLength = Len(txtDay.Text)
        End With

    End Sub
    Private Sub txtDay_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtDay.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        ' Every navigation key on this box goes through the shared KeyDown_Handl, like the money
        ' boxes.
        Call KeyDown_Handl(KeyCode)
    End Sub

    Private Sub txtMoneyA_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtMoneyA_1.TextChanged, _txtMoneyA_2.TextChanged, _txtMoneyA_3.TextChanged, _txtMoneyA_4.TextChanged, _txtMoneyA_0.TextChanged, _txtMoneyA_5.TextChanged
        ' Changes made while loading or while NowScrolling refills the rows are ignored. Any other
        ' change recomputes totals through DispTotal and marks the voucher as edited, which
        ' FormClosing later checks.
        If FormLoadNow = True Then
        Else
            If NowScrolling = True Then
            Else
                DispTotal()
                If NowScrolling = False Then
                    If NowEdit = False Then
                        NowEdit = True
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub txtMoneyA_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtMoneyA_1.Enter, _txtMoneyA_2.Enter, _txtMoneyA_3.Enter, _txtMoneyA_4.Enter, _txtMoneyA_0.Enter, _txtMoneyA_5.Enter
        Dim Index As Integer
        Dim txtMoneyA As System.Windows.Forms.TextBox
        txtMoneyA = eventSender
        Index = txtMoneyA.Tag
        ' TargetControl records the money box the user is in, so code elsewhere on the form knows
        ' which box to act on.
        TargetControl = DenpyoMeisai(Index).textMoneyA

        ClearlblNumber()
        comKamokuSearch.Enabled = False
        With DenpyoMeisai(Index).textMoneyA
            .SelectionStart = 0
            .SelectionLength = Len(DenpyoMeisai(Index).textMoneyA.Text)
        End With

        '消費税がある科目の場合コンボボックスを表示する
        Call cmbTaxTypeHide(eventSender)
    End Sub
    Private Sub txtMoneyA_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles _txtMoneyA_1.KeyDown, _txtMoneyA_2.KeyDown, _txtMoneyA_3.KeyDown, _txtMoneyA_4.KeyDown, _txtMoneyA_0.KeyDown, _txtMoneyA_5.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        Call KeyDown_Handl(KeyCode)
    End Sub

    Private Sub txtMoneyB_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtMoneyB_1.TextChanged, _txtMoneyB_2.TextChanged, _txtMoneyB_3.TextChanged, _txtMoneyB_4.TextChanged, _txtMoneyB_0.TextChanged, _txtMoneyB_5.TextChanged
        If FormLoadNow = True Then
        Else
            If NowScrolling = True Then
            Else
                DispTotal()
                If NowScrolling = False Then
                    If NowEdit = False Then
                        NowEdit = True
                    End If
                End If
            End If
        End If
    End Sub
    Private Sub txtMoneyB_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtMoneyB_1.Enter, _txtMoneyB_2.Enter, _txtMoneyB_3.Enter, _txtMoneyB_4.Enter, _txtMoneyB_0.Enter, _txtMoneyB_5.Enter
        Dim Index As Integer
        Dim txtMoneyB As System.Windows.Forms.TextBox

        txtMoneyB = eventSender
        Index = txtMoneyB.Tag

        ClearlblNumber()
        comKamokuSearch.Enabled = False

        ' Same entry steps as the A side, except that TargetControl is set after the text is
        ' selected.
        With DenpyoMeisai(Index).textMoneyB
            .SelectionStart = 0
            .SelectionLength = Len(DenpyoMeisai(Index).textMoneyB.Text)
        End With

        TargetControl = DenpyoMeisai(Index).textMoneyB

        '消費税がある科目の場合コンボボックスを表示する
        Call cmbTaxTypeHide(eventSender)

    End Sub
    Private Sub txtMoneyB_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles _txtMoneyB_1.KeyDown, _txtMoneyB_2.KeyDown, _txtMoneyB_3.KeyDown, _txtMoneyB_4.KeyDown, _txtMoneyB_0.KeyDown, _txtMoneyB_5.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode

        Call KeyDown_Handl(KeyCode)
    End Sub

    Private Sub txtMonth_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMonth.Enter
        Dim Index As Integer
        Dim R As Integer

        ClearlblNumber()

        With txtMonth
            .SelectionStart = 0
            .SelectionLength = Len(.Text)
        End With

    End Sub
    Private Sub txtNumber_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtNumber.Enter
        Dim Index As Integer
        Dim R As Integer

        ClearlblNumber()

        With txtNumber
            .SelectionStart = 0
            .SelectionLength = Len(txtNumber.Text)
            ' BackNumber keeps the voucher number as it was on entry, using 0 when the box is
            ' blank, together with the DenpyoNoEnter flag set below.
            BackNumber = VB.IIf(txtNumber.Text = "", 0, txtNumber.Text)

            ' The light grey background marks the number box as being edited.
            .BackColor = System.Drawing.Color.FromArgb(CType(244, Byte), CType(244, Byte), CType(244, Byte))

        End With

        DenpyoNoEnter = True
    End Sub
    Private Sub txtMoneyB_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtMoneyB_1.Leave, _txtMoneyB_2.Leave, _txtMoneyB_3.Leave, _txtMoneyB_4.Leave, _txtMoneyB_0.Leave, _txtMoneyB_5.Leave
        Dim Index As Integer
        Dim txtMoneyB As System.Windows.Forms.TextBox
        Dim i As Integer

        txtMoneyB = eventSender
        Index = txtMoneyB.Tag

        If NowScrolling = False Then
            ' Modified is set only by user typing, so text pushed in by code during scrolling does
            ' not mark the voucher as edited.
            If txtMoneyB.Modified = True Then
                NowEdit = True
            End If

        End If

        ' The row-number label holds a 1-based line number, and i - 1 is that line's StrData row.
        ' A label of 0 means no line is shown, so nothing is stored.
        i = CInt(DenpyoMeisai(Index).labelNumber.Text)

        If i > 0 Then
            i = i - 1
            If IsNumeric(DenpyoMeisai(Index).textTariffB.Text) = True Then
                If IsNumeric(DenpyoMeisai(Index).textMoneyB.Text) = True Then
                    DenpyoMeisai(Index).textMoneyB.Text = Format(CDec(DenpyoMeisai(Index).textMoneyB.Text), "#,##0") '金額
                    StrData(i, 13) = DenpyoMeisai(Index).textMoneyB.Text '金額
                Else
                End If
            Else
            End If

            ' Numeric input is reformatted with thousands separators, so 1234567 becomes
            ' 1,234,567, and the formatted text is stored in column 13. Non-numeric input clears
            ' column 13 but is left in the box.
            If IsNumeric(DenpyoMeisai(Index).textMoneyB.Text) = True Then
                DenpyoMeisai(Index).textMoneyB.Text = Format(CDec(DenpyoMeisai(Index).textMoneyB.Text), "#,##0") '金額
                StrData(i, 13) = DenpyoMeisai(Index).textMoneyB.Text '金額
            Else
                StrData(i, 13) = ""
            End If

            ' A blank A amount is filled with the B amount, both in the box and in column 6, so a
            ' line needs only one amount typed; DispTotal then runs on the updated pair.
            If DenpyoMeisai(Index).textMoneyA.Text.Trim = "" Then
                DenpyoMeisai(Index).textMoneyA.Text = DenpyoMeisai(Index).textMoneyB.Text
                StrData(i, 6) = DenpyoMeisai(Index).textMoneyB.Text
            End If

            DispTotal()

            TargetControl = DenpyoMeisai(Index).textMoneyB

        End If

    End Sub


    Private Function GetTax(ByRef Money As String, ByRef Tariff As String) As String

        GetTax = "" '返す値

        If Trim(Money) = "" Or Trim(Tariff) = "" Then
            Exit Function
        End If

        Exit Function

    End Function
    ' ======================================================================================================================
    ' 科目検索ボタンクリック
    ' ----------------------------------------------------------------------------------------------------------------------
    Private Sub comKamokuSearch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comKamokuSearch.Click

        Dim intOK As Integer

        ClearlblNumber()
        ' NowKamokuSearch is raised only while the modal search form is open; a negative result
        ' from MeShow means nothing was chosen and the row is left alone.
        NowKamokuSearch = True

        SearchMode = 4

        intOK = frmIpt_Kamoku_Search2.MeShow(Me, 0, frmIpt_Kamoku_Search2.enumOpenMode.NON)
        frmIpt_Kamoku_Search2.Dispose()

        NowKamokuSearch = False

        If intOK < 0 Then Exit Sub

        ' LastInputType selects the side last typed into: 0 for A and 1 for B, at row
        ' LastInputIndex. Focus moves only when that side's name label is filled.
        If LastInputType = 0 Then
            If DenpyoMeisai(LastInputIndex).labelKanjyoNameA.Text <> "" Then
                ' Focusing the code box first, then the money box, makes the code box's focus
                ' events run before the caret lands in the amount.
                DenpyoMeisai(LastInputIndex).textKanjyoCodeA.Focus()
                DenpyoMeisai(LastInputIndex).textMoneyA.Focus()
            End If
        ElseIf LastInputType = 1 Then
            If DenpyoMeisai(LastInputIndex).labelKanjyoNameB.Text <> "" Then
                DenpyoMeisai(LastInputIndex).textKanjyoCodeB.Focus()
                DenpyoMeisai(LastInputIndex).textMoneyB.Focus()
            End If
        End If


    End Sub
    ' ---------------------------------------------------------------------------------------------------------------------- 
End Class
