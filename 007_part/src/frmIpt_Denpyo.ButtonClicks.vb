' Handles the journal-voucher form's category combo and its Add New, Cancel, Copy, Delete and
' dictionary buttons. Changing the business category reloads the open closing month and then calls
' the Activated handler again. Add New offers to save pending edits, then numbers a fresh voucher
' from the database maximum. Cancel redisplays the voucher kept in BackNumber, and Delete removes
' a voucher from two tables in one transaction before moving to a neighbouring voucher. The
' handlers coordinate through shared form state (NowEdit, EditMode, FormLoadNow, BusinessType,
' BackNumber), and DispMode sets the banner and button states for each mode.
Imports ADODB
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmIpt_Denpyo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Controls for the detail row with suffix _5, declared WithEvents so handlers can attach to
    ''' them through Handles clauses.
    ''' </summary>
    Private WithEvents _txtMoneyB_5 As System.Windows.Forms.TextBox
    Private WithEvents _lblNumber_5 As System.Windows.Forms.Label
    Private WithEvents _lblKanjyoNameA_5 As System.Windows.Forms.Label
    Private WithEvents _txtOutLine_5 As System.Windows.Forms.TextBox
    Private WithEvents _lblKanjyoNameB_5 As System.Windows.Forms.Label
    Private WithEvents _cmbTaxTypeB_5 As System.Windows.Forms.ComboBox
    Private WithEvents _cmbTaxTypeA_5 As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' DispMode enables or disables this panel as a whole, which locks or unlocks the voucher
    ''' inputs together.
    ''' </summary>
    Public WithEvents framDenpyou As System.Windows.Forms.Panel

#Region "変数／定数"
    'True:処理終了 False:まだ処理中

    'True:編集モード

    'True:編集済

    '前回の伝票No

    'スクロールバー位置

    'ダイアログでTargetとして決定されたコントロール

    'エントリー済フラグ

#End Region

    ''' <summary>
    ''' Fires on every selection change. Only a change to a category different from BusinessType
    ''' reloads the period and the display; picking the same category again only updates the title.
    ''' </summary>
    Private Sub cmbKeiriType_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbKeiriType.SelectedIndexChanged

        ClearlblNumber()

        ' ClearlblNumber runs before this guard, so the row highlight is cleared even for
        ' programmatic changes made while FormLoadNow is set.
        If FormLoadNow = True Then Exit Sub

        '画面タイトルを変更
        Me.Text = FormTitle & " - " & cmbKeiriType.Text

        Dim NewSelect As Integer = VB6.GetItemData(cmbKeiriType, cmbKeiriType.SelectedIndex)

        If BusinessType <> NewSelect Then

            '事業区分が変わったら年月を取り直す
            Dim W_Keirikubun As Integer

            W_Keirikubun = VB6.GetItemData(cmbKeiriType, cmbKeiriType.SelectedIndex)

            'Adodb.Recordset生成
            Dim Rs As New ADODB.Recordset
            Dim SQL As New System.Text.StringBuilder

            SQL.AppendLine("SELECT")
            SQL.AppendLine("  M_月次締.事業区分,")
            SQL.AppendLine("  M_月次締.Year,")
            SQL.AppendLine("  M_月次締.Month")

            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_月次締")

            SQL.AppendLine("WHERE")
            ' Selects the month-close row whose processing flag is still False for the chosen
            ' category, meaning the open period. Only the first row read is used.
            SQL.AppendLine("  M_月次締.処理フラグ = False")
            SQL.AppendLine("  AND M_月次締.事業区分 = " & W_Keirikubun.ToString)

            Rs.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

            Try
                If Not Rs.EOF Then
                    ' Year and month are accepted only if they form a valid date on day 1. When no
                    ' row matches or the date is invalid, OperateYear and OperateMonth keep their
                    ' previous values.
                    If IsDate(Rs.Fields("Year").Value & "/" & Rs.Fields("Month").Value & "/1") Then
                        OperateYear = Rs.Fields("Year").Value
                        OperateMonth = Rs.Fields("Month").Value
                    End If
                End If
            Finally
                ' The Finally block closes the recordset even if reading a field throws.
                Call Rs.Close()
            End Try

            txtYear.Text = CStr(OperateYear)
            txtMonth.Text = CStr(OperateMonth)

            ' Keeps the typed day if it exists in the new month. For example, day 31 with month 2
            ' fails IsDate, so the day is reset to 1.
            If IsDate(OperateYear & "/" & OperateMonth & "/" & txtDay.Text) Then
            Else
                txtDay.Text = "1"
            End If

            Dim cLogin As New ClassLoging

            ' The log table number is 2, or 1002 when the next-period database is selected.
            Dim TableNo As Integer = 2

            If DBSelectStatus = enumDBSelect.NextDB Then
                TableNo = TableNo + 1000
            End If

            ' BusinessType has not been updated yet, so ResetLog receives the previously selected
            ' category.
            cLogin.ResetLog(TableNo, BusinessType, -1)

            comAddNew.Enabled = True
            comCancel.Enabled = True
            ' The Entry button is enabled only when UseAccount is False; comAddNew and DispMode
            ' apply the same rule.
            If UseAccount = True Then
                comEntry.Enabled = False
            Else
                comEntry.Enabled = True
            End If
            comMoveNext.Enabled = True
            comMovePrevious.Enabled = True

            ' FormLoadNow is left True and BusinessType is updated before the Activated handler is
            ' called directly. The handler therefore runs with the new category, and any selection
            ' change it causes returns early at the guard above.
            FormLoadNow = True

            BusinessType = VB6.GetItemData(cmbKeiriType, cmbKeiriType.SelectedIndex)

            Call frmIpt_Denpyo_Activated(Me, New System.EventArgs())

        End If

    End Sub

    ''' <summary>
    ''' With unsaved edits, a three-way prompt appears. Yes saves through comEntry_Click; No
    ''' discards the edits by clearing NowEdit; Cancel aborts.
    ''' </summary>
    Private Sub comAddNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comAddNew.Click

        Select Case True
            Case NowEdit = True
                Dim w_ret As Object
                w_ret = MsgBox("この伝票は変更されています。登録しますか？", _
                               MsgBoxStyle.OkCancel Or MsgBoxStyle.Exclamation Or MsgBoxStyle.YesNoCancel, _
                               Me.Text)
                Select Case True
                    Case w_ret = MsgBoxResult.Yes
                        Call comEntry_Click(comEntry, New System.EventArgs())
                        ' When EntryOK is True after the save, no new voucher is started.
                        ' Otherwise execution continues to the NowEdit check below.
                        If EntryOK = True Then
                            Exit Sub
                        End If
                    Case w_ret = MsgBoxResult.No
                        NowEdit = False
                    Case w_ret = MsgBoxResult.Cancel
                        Exit Sub
                End Select
        End Select

        ' Stops here whenever the edit flag is still set, for example after a save that did not
        ' clear it.
        If NowEdit = True Then
            Exit Sub
        End If

        ClearlblNumber()

        'イベントを発生させないためにScrollイベント外で実装
        VScroll1.Value = VScroll1.Minimum
        ' Resets the detail scroll to the top and calls the change handler directly with the new
        ' value.
        Call VScroll1_Change(VScroll1.Value)
        ' Remembers the currently shown voucher number (0 if it is not numeric) so Cancel can
        ' return to it.
        BackNumber = IIf(IsNumeric(txtNumber.Text) = True, txtNumber.Text, 0)

        ' Setting FormLoadNow around ClearData makes guarded handlers, such as the category
        ' combo's, return early while the fields are cleared.
        FormLoadNow = True
        Call ClearData()
        FormLoadNow = False

        Call SetDisplayMode(True)
        RowIndex = 1

        '伝票コード採番処理
        txtNumber.Text = GetNewCode(BusinessType)

        EditMode = False
        Call DispMode(0)
        'Vｂ６の「Call DispMode 0」というコードを実装。

        Call MoveBottunControl(Convert.ToInt32(txtNumber.Text), True)

        ' Navigation and Add New stay disabled while the new voucher is unsaved; Cancel re-enables
        ' Add New.
        comMovePrevious.Enabled = False
        comMoveNext.Enabled = False
        comAddNew.Enabled = False

        txtDay.Focus()

        If UseAccount = False Then
            comEntry.Enabled = True
        Else
            comEntry.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' Returns the category's highest voucher number plus one. For example, a maximum of 57 gives
    ''' 58, and a NULL maximum (no vouchers yet) gives 1. The ByRef parameter is only read.
    ''' </summary>
    Private Function GetNewCode(ByRef BusinessType As Integer) As Integer

        'Adodb.Recordset生成
        Dim Rs As New ADODB.Recordset
        Dim SQL As New System.Text.StringBuilder
        SQL.AppendLine("SELECT")
        SQL.AppendLine("  MAX(M_仕訳伝票.伝票No) AS 伝票Noの最大")
        SQL.AppendLine("FROM")
        SQL.AppendLine("  M_仕訳伝票")
        SQL.AppendLine("WHERE")
        SQL.AppendLine("  M_仕訳伝票.事業区分 = " & BusinessType)

        Rs.Open(SQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

        Try
            If Not Rs.EOF Then
                GetNewCode = If(IsDBNull(Rs.Fields("伝票Noの最大").Value), 0, Rs.Fields("伝票Noの最大").Value) + 1
            Else
                GetNewCode = 1
            End If
        Finally
            Call Rs.Close()
        End Try

    End Function

    ''' <summary>
    ''' Mode 0 is new entry, 1 is editing, and 2 is an approved voucher. Any other value leaves the
    ''' banner and buttons unchanged.
    ''' </summary>
    Private Sub DispMode(ByRef Mode_Type As Integer)

        If Mode_Type = 0 Then
            '新規追加の状態 0の場合

            lblMsgBord.Text = "新規登録"
            lblMsgBord.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF&)
            lblMsgBord.ForeColor = System.Drawing.SystemColors.HighlightText

            framDenpyou.Enabled = True

            If UseAccount = False Then
                comEntry.Enabled = True
            Else
                comEntry.Enabled = False
            End If

            comDelete.Enabled = False
            comShiwakeEnt.Enabled = False
            comInputEx.Enabled = True

        ElseIf Mode_Type = 1 Then
            '編集状態 1の場合

            lblMsgBord.Text = "編　　集"
            lblMsgBord.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF0000)
            lblMsgBord.ForeColor = System.Drawing.SystemColors.HighlightText

            framDenpyou.Enabled = True

            If UseAccount = False Then
                comEntry.Enabled = True
            Else
                comEntry.Enabled = False
            End If
            comDelete.Enabled = True
            comShiwakeEnt.Enabled = True
            comInputEx.Enabled = False

        ElseIf Mode_Type = 2 Then
            '編集状態 2の場合

            lblMsgBord.Text = "決裁済伝票"
            lblMsgBord.BackColor = System.Drawing.ColorTranslator.FromOle(&HFFFF&)
            lblMsgBord.ForeColor = System.Drawing.SystemColors.MenuText

            If UseAccount = False Then
                comEntry.Enabled = True
            Else
                comEntry.Enabled = False
            End If
            comDelete.Enabled = True
            comShiwakeEnt.Enabled = True
            comInputEx.Enabled = False

            ' When MenuButton.Parameter is 0, an approved voucher becomes read-only: the display
            ' mode is switched off and the frame and editing buttons are disabled. comMoveNext is
            ' not touched here.
            If MenuButton.Parameter = 0 Then
                '財務決裁
                Call SetDisplayMode(False)

                framDenpyou.Enabled = False
                comDelete.Enabled = False

                comMovePrevious.Enabled = False
                comShiwakeEnt.Enabled = False
                comEntry.Enabled = False
                comInputEx.Enabled = False
                comDicOpen.Enabled = False
                comPaste.Enabled = False
                comCopy.Enabled = False
                comDicEnter.Enabled = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Without pending edits, or after the user declines to cancel, the handler falls through to
    ''' restoring the voucher saved in BackNumber.
    ''' </summary>
    Private Sub comCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comCancel.Click

        If NowEdit = True Then
            Dim w_ret As DialogResult
            ' MsgBox returns a MsgBoxResult, which is compared with DialogResult here. Yes and No
            ' share the same numeric values in both enums, so the comparison holds.
            w_ret = MsgBox("入力をキャンセルしますか？", vbExclamation + vbYesNo, Me.Text)
            If w_ret = DialogResult.Yes Then
                ' Yes reloads the current voucher number through DispData, discarding the
                ' on-screen edits, and stops.
                Call DispData(Convert.ToInt32(txtNumber.Text))
                Exit Sub
            ElseIf w_ret = DialogResult.No Then
                Exit Sub
            End If
        End If

        ClearlblNumber()

        ' EditMode False means a new voucher was being entered. The form is cleared, the previous
        ' voucher is redisplayed, and ViewLastDenpyo runs. In edit mode, only the redisplay and
        ' button reset happen.
        If EditMode = False Then

            comAddNew.Enabled = True
            comPaste.Enabled = True
            comCopy.Enabled = True
            comDicEnter.Enabled = True
            FormLoadNow = True
            Call ClearData()
            FormLoadNow = False
            Call SetDisplayMode(True)
            Call DispData(BackNumber)
            Call MoveBottunControl(BackNumber, False)

            Call ViewLastDenpyo()

        Else
            Call SetDisplayMode(True)
            Call DispData(BackNumber)
            Call MoveBottunControl(BackNumber, False)

            comAddNew.Enabled = True
            comPaste.Enabled = True
            comCopy.Enabled = True
            comDicEnter.Enabled = True
        End If

        txtDay.Focus()

    End Sub

    Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click

    End Sub

    ''' <summary>
    ''' Row copy fills the Temp fields rather than the clipboard. With no target control, the
    ''' handler only clears the Temp fields.
    ''' </summary>
    Private Sub comCopy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comCopy.Click

        Dim W_I As Integer
        Dim W_Flg As Boolean = False

        TempCodeA = ""
        TempNameA = ""
        TempTaxTypeA = ""
        TempTariffA = ""
        TempTaxA = ""
        TempYosanPersonA = ""
        TempMoneyA = ""

        TempCodeB = ""
        TempNameB = ""
        TempTaxTypeB = ""
        TempTariffB = ""
        TempTaxB = ""
        TempYosanPersonB = ""
        TempMoneyB = ""

        TempOutLine = ""

        If TargetControl Is Nothing Then

            'コントロールを取得できなかった時の処理

        Else
            'フォーカスを持つコントロールを判別して処理

            For W_I = 0 To DenpyoMeisai.Length - 1
                ' A non-transparent number label marks the selected detail row. Only the first
                ' such row is copied, and the clipboard is emptied.
                If DenpyoMeisai(W_I).labelNumber.BackColor <> Color.Transparent Then
                    TempKoteiA = DenpyoMeisai(W_I).labelKoteiCodeA.Text
                    TempCodeA = DenpyoMeisai(W_I).textKanjyoCodeA.Text                 '勘定科目(A面)
                    TempNameA = DenpyoMeisai(W_I).labelKanjyoNameA.Text                 '名称（A面)
                    TempTaxTypeA = DenpyoMeisai(W_I).textTaxTypeA.Text                  '課税区分（Ａ面)
                    TempTariffA = DenpyoMeisai(W_I).textTariffA.Text                    '摘要(A面)
                    TempMoneyA = DenpyoMeisai(W_I).textMoneyA.Text
                    TempKoteiB = DenpyoMeisai(W_I).labelKoteiCodeB.Text
                    TempCodeB = DenpyoMeisai(W_I).textKanjyoCodeB.Text                  '勘定科目(B面)
                    TempNameB = DenpyoMeisai(W_I).labelKanjyoNameB.Text                 '名称(B面)
                    TempTaxTypeB = DenpyoMeisai(W_I).textTaxTypeB.Text                  '課税区分（Ｂ面)
                    TempTariffB = DenpyoMeisai(W_I).textTariffB.Text                    '摘要(B面)
                    TempMoneyB = DenpyoMeisai(W_I).textMoneyB.Text
                    TempOutLine = DenpyoMeisai(W_I).textOutLine.Text
                    W_Flg = True

                    My.Computer.Clipboard.Clear()

                    Exit For

                End If
            Next

            ' With no highlighted row, the focused control's text goes to the clipboard, but only
            ' when the control is a TextBox. Empty text leaves the clipboard cleared.
            If W_Flg = False Then
                My.Computer.Clipboard.Clear()
                If TypeOf TargetControl Is System.Windows.Forms.TextBox Then
                    If TargetControl.Text <> "" Then
                        My.Computer.Clipboard.SetText(TargetControl.Text)
                    End If
                End If

            End If
        End If

    End Sub

    Private Sub comCopy_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles comCopy.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' Shift is derived from the modifier bits of KeyData, but only the key code is forwarded.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        ' Forwards the key to the form's shared handler so shortcut keys still work while this
        ' button has focus.
        Call KeyDown_Handl(KeyCode)
    End Sub

    ''' <summary>
    ''' Runs only for a numeric voucher number and after confirmation. It deletes the header and sub
    ''' rows matching both the number and BusinessType inside one transaction; any error rolls back
    ''' and is shown in a message box.
    ''' </summary>
    Private Sub comDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comDelete.Click

        ClearlblNumber()

        Dim W_ret As DialogResult       '戻り値を受ける変数
        Dim W_Number As String

        W_Number = txtNumber.Text

        If IsNumeric(W_Number) = True Then

            '削除しますか？
            W_ret = MsgBox(cmbKeiriType.Text & " 伝票番号" & W_Number & " を削除します。 よろしいですか？",
                           MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, Me.Text)

            If W_ret = DialogResult.Yes Then

                'トランザクション開始
                DB.BeginTrans()

                Try
                    '該当伝票を削除する単票SQL
                    Dim SQL As New System.Text.StringBuilder
                    SQL.AppendLine("DELETE")
                    SQL.AppendLine("FROM")
                    SQL.AppendLine("  M_仕訳伝票")
                    SQL.AppendLine("WHERE")
                    SQL.AppendLine("  M_仕訳伝票.伝票No = " & CDec(W_Number))
                    SQL.AppendLine("  AND 事業区分 = " & BusinessType)

                    DB.Execute(SQL.ToString)

                    SQL = New System.Text.StringBuilder
                    SQL.AppendLine("DELETE")
                    SQL.AppendLine("FROM")
                    SQL.AppendLine("  M_仕訳伝票Sub")
                    SQL.AppendLine("WHERE")
                    SQL.AppendLine("  M_仕訳伝票Sub.伝票No = " & CDec(W_Number))
                    SQL.AppendLine("  AND 事業区分 = " & BusinessType)

                    DB.Execute(SQL.ToString)

                    'コミット
                    DB.CommitTrans()

                    NowEdit = False

                    ' After the commit, moves to the previous voucher if possible, otherwise the
                    ' next one, and otherwise starts a new voucher.
                    If comMovePrevious.Enabled = True Then
                        comMovePrevious.PerformClick()
                        Exit Sub
                    ElseIf comMoveNext.Enabled = True Then
                        comMoveNext.PerformClick()
                        Exit Sub
                    ElseIf comMovePrevious.Enabled = False AndAlso comMoveNext.Enabled = False Then
                        Call comAddNew.PerformClick()
                        Exit Sub
                    End If

                Catch exp As Exception
                    'ロールバック
                    DB.RollbackTrans()
                    MessageBox.Show(Me, exp.Message, Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End Try

            End If
        End If

    End Sub

    'F5キーで呼ばれる時もあるので、変数Targetに最後の部品を格納

    '辞書登録ボタンクリック
    Private Sub comDicEnter_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comDicEnter.Click

        ' Opens the outline dictionary registration form in mode 1. It is seeded with the target
        ' control's text, or with an empty string when no target is recorded.
        Dim W_frmIpt_OutLine_Ent As frmIpt_OutLine_Ent

        If TargetControl Is Nothing Then

            Call frmIpt_OutLine_Ent.MeShow(Me, 1, "")
            Call frmIpt_OutLine_Ent.Dispose()

        Else

            W_frmIpt_OutLine_Ent = New frmIpt_OutLine_Ent
            Call frmIpt_OutLine_Ent.MeShow(Me, 1, TargetControl.Text)
            Call frmIpt_OutLine_Ent.Dispose()

        End If

    End Sub
End Class
