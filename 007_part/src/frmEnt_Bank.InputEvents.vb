' Loads one row of the payee grid into the editing panel, filters what can be typed into each
' field, and writes the edited values back into a grid row. Selecting a grid row runs ViewItem,
' which reads the bank ID from column 4, looks up bank and branch numbers in T_銀行マスタ through
' DB_Bank, and fills the labels, text boxes, combos and the fee grid. Key handlers set EditOn,
' turn Enter into Tab and drop characters a field does not accept. Leave and Enter handlers look
' up subject names in M_科目 through DB, filtered by BusinessType. The Modified flag is set by
' change handlers only while FormLoadNow is False, and it is cleared after each load.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmEnt_Bank
	Inherits System.Windows.Forms.Form
	'編集中か
	'初期処理中か

	'変更されたか？

    Private Sub ViewItem(ByRef TargetRow As Integer)
        'マウスポインタを砂時計にする
        System.Windows.Forms.Cursor.Current = MousePoint_1
        'フォームの自動描画を中断(合計欄の描画が変なため)
        Me.PanelInput.SuspendLayout()
        '描画をストップさせる
        SetRedraw(flmMibarai.Handle, 0)
        ' Everything below runs with redraw stopped and layout suspended. The Finally block
        ' restores redraw, layout and the cursor even if a query or a cell conversion throws, so
        ' an exception cannot leave the panel frozen.
        Try
            ' EditOn is reset before the controls are refilled. The KeyDown handlers set it again
            ' once the user types.
            EditOn = False
            Call ClearText()
            '銀行コードを特定
            Dim BankNum As Integer = -1
            ' -1 means the number was not found. BankNum and ShopCode stay -1 when column 4 is not
            ' numeric, when the query returns no row, or when the master's number fields are not
            ' numeric, and the combos then fall back to the grid's own text.
            Dim ShopCode As Integer = -1
            ' Column 4 holds the bank ID. Only a numeric ID triggers the master lookup, so an
            ' empty or DBNull cell skips the query entirely.
            If IsNumeric(grdBank(4, TargetRow).Value) = True Then
                Dim objRecordset As ADODB.Recordset
                Dim objCommand As ADODB.Command
                Dim SQL_TEXT As New System.Text.StringBuilder()
                SQL_TEXT.AppendLine("SELECT")
                SQL_TEXT.AppendLine("  銀行番号,")
                SQL_TEXT.AppendLine("  銀行名,")
                SQL_TEXT.AppendLine("  支店番号,")
                SQL_TEXT.AppendLine("  支店名")
                SQL_TEXT.AppendLine("FROM")
                SQL_TEXT.AppendLine("  T_銀行マスタ")
                SQL_TEXT.AppendLine("WHERE")
                SQL_TEXT.AppendLine("  銀行ID = ?")

                objCommand = New ADODB.Command
                objCommand.ActiveConnection = DB_Bank
                objCommand.CommandText = SQL_TEXT.ToString
                ' The ID is bound to the ? placeholder as an adDouble parameter instead of being
                ' joined into the SQL. CDbl cannot fail here because IsNumeric has just passed.
                objCommand.Parameters.Append(objCommand.CreateParameter("銀行ID", ADODB.DataTypeEnum.adDouble, ADODB.ParameterDirectionEnum.adParamInput, , CDbl(grdBank(4, TargetRow).Value)))

                objRecordset = New ADODB.Recordset
                ' A forward-only, read-only cursor is enough, because only the first row returned
                ' is read.
                objRecordset.Open(objCommand, , ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                Try
                    If objRecordset.EOF = False Then
                        If IsNumeric(objRecordset.Fields("銀行番号").Value) = True Then
                            BankNum = CInt(objRecordset.Fields("銀行番号").Value)
                        End If
                        If IsNumeric(objRecordset.Fields("支店番号").Value) = True Then
                            ShopCode = CInt(objRecordset.Fields("支店番号").Value)
                        End If
                    End If
                Finally
                    ' Closing in Finally releases the recordset even when a CInt conversion of a
                    ' field throws.
                    objRecordset.Close()
                End Try
            End If
            Me.lblMibaraiKamoku.Text = grdBank.Rows(TargetRow).Cells(0).Value
            Me.lblKamokuName.Text = grdBank.Rows(TargetRow).Cells(1).Value
            Me.txtUketorinin.Text = grdBank.Rows(TargetRow).Cells(2).Value
            Me.txtKana.Text = grdBank.Rows(TargetRow).Cells(3).Value
            ' The combo item whose Data equals the master's bank number is selected. If no item
            ' matches, the loop ends and the selection is left as it was. Without a number, the
            ' bank name from column 6 is put into the combo's text instead.
            If BankNum <> -1 Then
                Dim MyItem As ComboItem
                For Each MyItem In Me.cmbBankName.Items
                    If MyItem.Data = BankNum Then
                        Me.cmbBankName.SelectedItem = MyItem
                        Exit For
                    End If
                Next
            Else
                Me.cmbBankName.SuspendLayout()
                Me.cmbBankName.Text = grdBank.Rows(TargetRow).Cells(6).Value
                Me.cmbBankName.ResumeLayout()
            End If
            ' This follows the same rule for the branch: match ShopCode against item Data, or else
            ' show the branch name from column 8.
            If ShopCode <> -1 Then
                Dim MyItem As ComboItem
                For Each MyItem In Me.cmbShopName.Items
                    If MyItem.Data = ShopCode Then
                        Me.cmbShopName.SelectedItem = MyItem
                        Exit For
                    End If
                Next
            Else
                Me.cmbShopName.SuspendLayout()
                Me.cmbShopName.Text = grdBank.Rows(TargetRow).Cells(8).Value
                Me.cmbShopName.ResumeLayout()
            End If

            ' Columns 9 and 11 hold the deposit-type and clearing codes that SetGridFurikomi
            ' writes. SetComboBox selects the item with the matching ItemData.
            Call SetComboBox(cmbType, grdBank(9, TargetRow).Value)
            Call SetComboBox(cmbPart, grdBank(11, TargetRow).Value)

            Me.txtAccountNumber.Text = grdBank.Rows(TargetRow).Cells(13).Value

            ' A numeric zero or a non-numeric value in column 14 shows as an empty box. For
            ' example, "0" becomes "", while "1112" is shown as is.
            If IsNumeric(grdBank.Rows(TargetRow).Cells(14).Value) = True Then
                If CInt(grdBank.Rows(TargetRow).Cells(14).Value) <> 0 Then
                    Me.txtGinkoKamoku.Text = grdBank.Rows(TargetRow).Cells(14).Value
                Else
                    Me.txtGinkoKamoku.Text = ""
                End If
            Else
                Me.txtGinkoKamoku.Text = ""
            End If
            Me.lblGinkoName.Text = grdBank.Rows(TargetRow).Cells(15).Value

            Me.lblCode.Text = grdBank.Rows(TargetRow).Cells(16).Value
            Me.lblBankID.Text = grdBank.Rows(TargetRow).Cells(4).Value

            '手数料の表示
            If IsNumeric(grdBank.Rows(TargetRow).Cells(17).Value) = True Then
                ' Columns 17 to 19 go into cells 0 to 2 of the first grdTesuryo row, one value per
                ' cell. A non-numeric value is shown as an empty cell.
                grdTesuryo.Rows(0).Cells(0).Value = grdBank.Rows(TargetRow).Cells(17).Value
            Else
                grdTesuryo.Rows(0).Cells(0).Value = ""
            End If
            If IsNumeric(grdBank.Rows(TargetRow).Cells(18).Value) = True Then
                grdTesuryo.Rows(0).Cells(1).Value = grdBank.Rows(TargetRow).Cells(18).Value
            Else
                grdTesuryo.Rows(0).Cells(1).Value = ""
            End If
            If IsNumeric(grdBank.Rows(TargetRow).Cells(19).Value) = True Then
                grdTesuryo.Rows(0).Cells(2).Value = grdBank.Rows(TargetRow).Cells(19).Value
            Else
                grdTesuryo.Rows(0).Cells(2).Value = ""
            End If

            '削除ボタン可
            Me.comDelete.Enabled = True
            '登録ボタン可
            Me.comEntry.Enabled = True
            ' Loading a row enables the delete, entry and cancel buttons and both subject-lookup
            ' buttons together.
            Me.comCancel.Enabled = True
            Me.comMibaraiKamoku.Enabled = True
            Me.comGinkoKamoku.Enabled = True

            '枠を表示
            flmMibarai.Enabled = True
            flmHikiotosi.Enabled = True

            'データ編集モード
            EditMode = True
        Finally
            '描画をスタートさせる
            SetRedraw(flmMibarai.Handle, -1)
            ' This call pairs with the SetRedraw(…, 0) above. The Refresh repaints everything that
            ' changed while drawing was stopped.
            flmMibarai.Refresh()
            '初期化中解除
            Me.PanelInput.ResumeLayout()
            'マウスポインタを元にもどす
            System.Windows.Forms.Cursor.Current = MousePoint_0
        End Try
        '変更フラグクリア
        Modified = False

    End Sub
    ''' <summary>
    ''' Filling txtGinkoKamoku and the combos fires change handlers that set Modified whenever
    ''' FormLoadNow is False. Modified is therefore cleared after loading, both at the end of
    ''' ViewItem and again here. The Disposing check avoids filling controls while the form is being
    ''' torn down.
    ''' </summary>
    Private Sub grdBank_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles grdBank.SelectionChanged
        If Me.Disposing Then Exit Sub
        ' CurrentCell gives the row that was just selected, and that row index is what ViewItem
        ' reads every column from.
        Call ViewItem(grdBank.CurrentCell.RowIndex)
        '変更フラグクリア
        Modified = False
    End Sub
    ''' <summary>
    ''' Enter in the grid moves focus to the recipient box. grdBank_KeyDown marks Return as handled
    ''' so the grid does not also move to the next row.
    ''' </summary>
    Private Sub grdBank_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles grdBank.KeyPress
        If e.KeyChar = ChrW(Keys.Return) Then
            Me.txtUketorinin.Focus()
        End If
    End Sub
    ''' <summary>
    ''' An empty or DBNull code is treated as 1. Because SetCode is ByRef, the replacement 1 goes
    ''' back to the caller's argument as well.
    ''' </summary>
    Private Sub SetComboBox(ByRef TargetComboBox As Windows.Forms.ComboBox, ByRef SetCode As Object)
        Dim i As Integer

        If IsDBNull(SetCode) = True OrElse CStr(SetCode) = "" Then
            SetCode = 1
        End If

        ' The items are scanned linearly and the first one whose ItemData equals SetCode is
        ' selected. If nothing matches, SelectedIndex is left unchanged.
        For i = 0 To TargetComboBox.Items.Count - 1
            If VB6.GetItemData(TargetComboBox, i) = SetCode Then
                TargetComboBox.SelectedIndex = i
                Exit For
            End If
        Next
    End Sub
    ''' <summary>
    ''' Every key is swallowed, so the combo cannot be typed into and only a selection changes it.
    ''' Enter is first turned into a Tab so that focus moves to the next control.
    ''' </summary>
    Private Sub cmbBankName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbBankName.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        Else
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' This follows the same rule as cmbBankName_KeyPress: Enter becomes Tab and every other key is
    ''' discarded.
    ''' </summary>
    Private Sub cmbShopName_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbShopName.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        Else
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Marking Return as handled stops the grid's default move to the next row. grdBank_KeyPress
    ''' moves focus instead.
    ''' </summary>
    Private Sub grdBank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles grdBank.KeyDown
        If e.KeyCode = Keys.Return Then e.Handled = True
    End Sub
    ''' <summary>
    ''' This follows the same rule as cmbBankName_KeyPress: Enter becomes Tab and every other key is
    ''' discarded.
    ''' </summary>
    Private Sub cmbPart_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbPart.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        Else
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' This follows the same rule as cmbBankName_KeyPress: Enter becomes Tab and every other key is
    ''' discarded.
    ''' </summary>
    Private Sub cmbType_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles cmbType.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        Else
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Any key pressed in the box marks the panel as being edited and passes the key code on to
    ''' KeyDown_Handl.
    ''' </summary>
    Private Sub txtAccountNumber_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtAccountNumber.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        EditOn = True
        Call KeyDown_Handl(KeyCode)
    End Sub
    ''' <summary>
    ''' Enter becomes Tab and is then dropped. After that, characters outside '0' to '9' are dropped
    ''' unless their code equals Keys.Back or Keys.Delete. For example, 'a' (97) is set to 0 and
    ''' marked handled.
    ''' </summary>
    Private Sub txtAccountNumber_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtAccountNumber.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        End If

        If (KeyAscii < Asc("0") Or KeyAscii > Asc("9")) And KeyAscii <> System.Windows.Forms.Keys.Back And KeyAscii <> System.Windows.Forms.Keys.Delete Then
            KeyAscii = 0
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The whole text is selected on entry, so the first keystroke replaces the old value.
    ''' </summary>
    Private Sub txtGinkoKamoku_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtGinkoKamoku.Enter
        With txtGinkoKamoku
            .SelectionStart = 0
            .SelectionLength = Len(.Text)

        End With
    End Sub
    ''' <summary>
    ''' This works the same way as txtAccountNumber_KeyDown: it sets EditOn and passes the key code
    ''' to KeyDown_Handl.
    ''' </summary>
    Private Sub txtGinkoKamoku_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtGinkoKamoku.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        EditOn = True
        Call KeyDown_Handl(KeyCode)
    End Sub
    ''' <summary>
    ''' This uses the same digit filter as txtAccountNumber_KeyPress, with Enter turned into Tab.
    ''' </summary>
    Private Sub txtGinkoKamoku_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtGinkoKamoku.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        End If
        If (KeyAscii < Asc("0") Or KeyAscii > Asc("9")) And KeyAscii <> System.Windows.Forms.Keys.Back And KeyAscii <> System.Windows.Forms.Keys.Delete Then
            KeyAscii = 0
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' A numeric code is looked up in M_科目 for the current BusinessType, and its name goes into
    ''' lblGinkoName only when the row exists and its fixed code passes the range test below. A
    ''' missing row or an out-of-range code shows an error box and clears the label. Non-numeric
    ''' text, including an empty box, clears the label without any message.
    ''' </summary>
    Private Sub txtGinkoKamoku_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtGinkoKamoku.Leave
        If IsNumeric(txtGinkoKamoku.Text) = True Then
            Dim objRecordset As ADODB.Recordset
            Dim objCommand As ADODB.Command
            Dim SQL_TEXT As New System.Text.StringBuilder()
            SQL_TEXT.AppendLine("SELECT")
            SQL_TEXT.AppendLine("  固定コード,")
            SQL_TEXT.AppendLine("  科目名")
            SQL_TEXT.AppendLine("FROM")
            SQL_TEXT.AppendLine("  M_科目")
            SQL_TEXT.AppendLine("WHERE")
            SQL_TEXT.AppendLine("  科目コード = ?")
            SQL_TEXT.AppendLine("  AND 事業区分 = " & BusinessType)

            objCommand = New ADODB.Command
            objCommand.ActiveConnection = DB
            objCommand.CommandText = SQL_TEXT.ToString
            ' The subject code is bound as a parameter, while BusinessType is joined directly into
            ' the SQL text above.
            objCommand.Parameters.Append(objCommand.CreateParameter("科目コード", ADODB.DataTypeEnum.adDouble, ADODB.ParameterDirectionEnum.adParamInput, , CDbl(txtGinkoKamoku.Text)))

            objRecordset = New ADODB.Recordset
            objRecordset.Open(objCommand, , ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            Try

                If objRecordset.EOF = False Then
                    ' Both bounds are exclusive: a fixed code equal to either constant is rejected
                    ' just like one outside the range.
                    If ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_TOUZA_YOKIN < objRecordset.Fields("固定コード").Value And ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_SISAN_YUUKA_SYOUKEN > objRecordset.Fields("固定コード").Value Then
                        lblGinkoName.Text = objRecordset.Fields("科目名").Value
                    Else
                        MsgBox("引落銀行が見つかりませんでした。", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, Text)
                        lblGinkoName.Text = ""
                    End If

                Else
                    MsgBox("引落銀行が見つかりませんでした。", MsgBoxStyle.Critical + MsgBoxStyle.OKOnly, Text)
                    lblGinkoName.Text = ""
                End If
            Finally
                objRecordset.Close()
            End Try
        ElseIf Not IsNumeric(txtGinkoKamoku.Text) Then
            lblGinkoName.Text = ""
        End If
    End Sub
    ''' <summary>
    ''' On entry the IME is switched to native katakana input with romaji conversion and no sentence
    ''' mode. Then the whole text is selected.
    ''' </summary>
    Private Sub txtKana_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtKana.Enter
        Dim txt As System.Windows.Forms.TextBox = eventSender

        Dim hIMC As System.IntPtr = System.IntPtr.Zero
        SetIMEConversionStatus(txt.Handle, IME_CMODE_ENUM.IME_CMODE_NATIVE Or IME_CMODE_ENUM.IME_CMODE_KATAKANA Or IME_CMODE_ENUM.IME_CMODE_ROMAN, IME_SMODE_ENUM.IME_SMODE_NONE)

        With txtKana
            .SelectionStart = 0
            .SelectionLength = Len(.Text)
        End With
    End Sub
    ''' <summary>
    ''' Unlike the other KeyDown handlers, this one does not set EditOn. It only passes the key code
    ''' to KeyDown_Handl.
    ''' </summary>
    Private Sub txtKana_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtKana.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        Call KeyDown_Handl(KeyCode)
    End Sub
    ''' <summary>
    ''' Enter becomes Tab. Every character, including the zeroed Enter, is passed through
    ''' ClassStrings.StrConv2 with StoLKanaHerf, and the result replaces the typed character.
    ''' </summary>
    Private Sub txtKana_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtKana.KeyPress

        Dim txt As System.Windows.Forms.TextBox = eventSender
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        End If

        eventArgs.KeyChar = ClassStrings.StrConv2(Chr(KeyAscii), ClassStrings.ChangeType.StoLKanaHerf)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If

    End Sub
    ''' <summary>
    ''' This handler only marks the panel as edited. There is no KeyDown_Handl call here.
    ''' </summary>
    Private Sub txtMibaraiKamoku_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtMibaraiKamoku.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        EditOn = True
    End Sub
    ''' <summary>
    ''' Enter looks up the typed code with SetKamoku and shows the name. An unknown or non-numeric
    ''' code clears both the box and the label. Enter is not turned into Tab here, so focus stays in
    ''' the box, and other keys pass through unchanged.
    ''' </summary>
    Private Sub txtMibaraiKamoku_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtMibaraiKamoku.KeyPress

        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            Dim Check As String
            If IsNumeric(txtMibaraiKamoku.Text) = True Then
                Check = SetKamoku(CInt(txtMibaraiKamoku.Text))
            Else
                Check = ""
            End If
            If Check = "" Then
                txtMibaraiKamoku.Text = ""
                Me.lblKamokuName.Text = ""
            Else
                lblKamokuName.Text = Check
            End If

            KeyAscii = 0
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' This works the same way as txtAccountNumber_KeyDown: it sets EditOn and passes the key code
    ''' to KeyDown_Handl.
    ''' </summary>
    Private Sub txtUketorinin_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtUketorinin.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        EditOn = True
        Call KeyDown_Handl(KeyCode)
    End Sub
    ''' <summary>
    ''' Enter becomes Tab. Any other key is passed to ClassStrings.InputMaxLength, whose result
    ''' replaces the key, and a result of 0 suppresses the keystroke.
    ''' </summary>
    Private Sub txtUketorinin_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtUketorinin.KeyPress
        Dim txt As System.Windows.Forms.TextBox = eventSender
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        Else
            KeyAscii = ClassStrings.InputMaxLength(txt, KeyAscii)
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' The whole text is selected on entry, so typing replaces the old account number.
    ''' </summary>
    Private Sub txtAccountNumber_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtAccountNumber.Enter
        With txtAccountNumber
            .SelectionStart = 0
            .SelectionLength = Len(.Text)
        End With
    End Sub
    ''' <summary>
    ''' The whole text is selected on entry, so typing replaces the old recipient name.
    ''' </summary>
    Private Sub txtUketorinin_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtUketorinin.Enter
        With txtUketorinin
            .SelectionStart = 0
            .SelectionLength = Len(.Text)
        End With
    End Sub
    ''' <summary>
    ''' Returns the subject name for Code under the current BusinessType. It returns "" when Code is
    ''' 0 or no row is found, and callers treat "" as not found. Because Code is an Integer, only
    ''' digits can be joined into the SQL text.
    ''' </summary>
    Private Function SetKamoku(ByRef Code As Integer) As String
        Dim objRecordset As ADODB.Recordset
        Dim SQL_TEXT As New System.Text.StringBuilder()
        SetKamoku = ""

        If Code <> 0 Then
            SQL_TEXT.AppendLine("SELECT")
            SQL_TEXT.AppendLine("  科目名")
            SQL_TEXT.AppendLine("FROM")
            SQL_TEXT.AppendLine("  M_科目")
            SQL_TEXT.AppendLine("WHERE")
            SQL_TEXT.AppendLine("  科目コード = " & Code)
            SQL_TEXT.AppendLine("  AND 事業区分 = " & BusinessType)

            objRecordset = New ADODB.Recordset
            objRecordset.Open(SQL_TEXT.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            Try
                If objRecordset.EOF = False Then
                    SetKamoku = objRecordset.Fields("科目名").Value
                End If
            Finally
                objRecordset.Close()
            End Try
        End If
    End Function

    ''' <summary>
    ''' Copies the panel back into the given grid row, using the column layout that ViewItem reads:
    ''' 2 to 8 for payee and bank, 9 to 12 for codes and names, and 13 to 15 for account and
    ''' withdrawal subject. Columns 0, 1 and 16 to 19 are not written. Focus returns to the grid at
    ''' the end.
    ''' </summary>
    Private Sub SetGridFurikomi(ByVal row As Integer)
        grdBank.SuspendLayout()

        Try
            grdBank.Rows(row).Cells(2).Value = txtUketorinin.Text '---受取人
            grdBank.Rows(row).Cells(3).Value = txtKana.Text '-------カナ
            grdBank.Rows(row).Cells(4).Value = lblBankID.Text '-----銀行ID
            grdBank.Rows(row).Cells(6).Value = cmbBankName.Text '---銀行名
            grdBank.Rows(row).Cells(5).Value = lblBankNum.Text '---銀行番号
            grdBank.Rows(row).Cells(8).Value = cmbShopName.Text '--支店名
            grdBank.Rows(row).Cells(7).Value = lblOfficeNum.Text '-支店番号
            ' When the withdrawal subject is "振込中止", both code pairs are set to -1 with empty
            ' names, whatever the combos show.
            If lblGinkoName.Text = "振込中止" Then
                grdBank.Rows(row).Cells(9).Value = -1 '--------------預金種別コード
                grdBank.Rows(row).Cells(10).Value = "" '-------------預金種別
                grdBank.Rows(row).Cells(11).Value = -1 '-------------手形交換所コード
                grdBank.Rows(row).Cells(12).Value = "" '-------------手形交換所
            Else
                '2007/06/13 cmb-項目が空白の場合-1設定を追加
                '2007/06/13 Cells(9)文字設定追加
                Select Case cmbType.Text
                    ' An empty combo stores -1 and "". Any text not listed in these cases leaves
                    ' columns 9 and 10 as they were.
                    Case ""
                        grdBank.Rows(row).Cells(9).Value = -1 '--預金種別コード
                        grdBank.Rows(row).Cells(10).Value = "" '-預金種別
                    Case "普通"
                        grdBank.Rows(row).Cells(9).Value = 1 '---預金種別コード
                        grdBank.Rows(row).Cells(10).Value = "普通" '-預金種別
                    Case "当座"
                        grdBank.Rows(row).Cells(9).Value = 2 '---預金種別コード
                        grdBank.Rows(row).Cells(10).Value = "当座" '-預金種別
                    Case "通知"
                        grdBank.Rows(row).Cells(9).Value = 3 '---預金種別コード
                        grdBank.Rows(row).Cells(10).Value = "通知" '-預金種別
                    Case "別途"
                        grdBank.Rows(row).Cells(9).Value = 4 '---預金種別コード
                        grdBank.Rows(row).Cells(10).Value = "別途" '-預金種別
                End Select

                Select Case cmbPart.Text
                    ' This follows the same rule for the clearing type. An empty combo stores -1,
                    ' and unlisted text leaves columns 11 and 12 unchanged.
                    Case ""
                        grdBank.Rows(row).Cells(11).Value = -1 '-手形交換所コード
                        grdBank.Rows(row).Cells(12).Value = "" '--手形交換所
                    Case "電信"
                        grdBank.Rows(row).Cells(11).Value = 1 '-手形交換所コード
                        grdBank.Rows(row).Cells(12).Value = "電信" '--手形交換所
                    Case "文書"
                        grdBank.Rows(row).Cells(11).Value = 2 '-手形交換所コード
                        grdBank.Rows(row).Cells(12).Value = "文書" '--手形交換所
                End Select
            End If
            grdBank.Rows(row).Cells(13).Value = txtAccountNumber.Text '--口座番号
            grdBank.Rows(row).Cells(14).Value = txtGinkoKamoku.Text '----引落銀行科目コード
            grdBank.Rows(row).Cells(15).Value = lblGinkoName.Text '------引落銀行科目
            grdBank.Focus()
        Finally
            grdBank.ResumeLayout()
        End Try
    End Sub
    ''' <summary>
    ''' CheckedChanged fires for both the button being unchecked and the one being checked. The
    ''' Checked test makes ViewShiharaiSaki run once per switch.
    ''' </summary>
    Private Sub rbKamoku_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbKamoku.CheckedChanged
        If rbKamoku.Checked = True Then ViewShiharaiSaki()
    End Sub

    ''' <summary>
    ''' The same Checked guard is used here, so the list is rebuilt only by the button that became
    ''' checked.
    ''' </summary>
    Private Sub rbFurigana_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbFurigana.CheckedChanged
        If rbFurigana.Checked = True Then ViewShiharaiSaki()
    End Sub
    ''' <summary>
    ''' Changes made during form load are not counted as edits. After that, any selection change
    ''' marks the panel as modified.
    ''' </summary>
    Private Sub cmbPart_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPart.SelectedIndexChanged
        If FormLoadNow = False Then
            Me.Modified = True
        End If
    End Sub

    ''' <summary>
    ''' This follows the same rule as cmbPart: changes count as edits only after loading has
    ''' finished.
    ''' </summary>
    Private Sub cmbType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbType.SelectedIndexChanged
        If FormLoadNow = False Then
            Me.Modified = True
        End If
    End Sub

    ''' <summary>
    ''' This follows the same rule: text changes count as edits only after loading has finished.
    ''' </summary>
    Private Sub txtGinkoKamoku_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtGinkoKamoku.TextChanged
        If FormLoadNow = False Then
            Me.Modified = True
        End If
    End Sub
    ''' <summary>
    ''' The prompt appears only when the grid itself has focus, so leaving a row because focus moved
    ''' to another control does not ask. If checkInput returns True, answering No (the default
    ''' button) cancels validation and keeps the current row selected.
    ''' </summary>
    Private Sub grdBank_RowValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles grdBank.RowValidating
        '他の行に移動した時
        If Me.ActiveControl.Name = DirectCast(sender, DataGridView).Name Then

            If checkInput() = True Then
                If MessageBox.Show(Me, "未払の内容が変更されています。他の未払に切り替えますか？", Me.Text, MessageBoxButtons.YesNo, _
                                MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    e.Cancel = True
                End If
            End If

        End If
    End Sub
    ''' <summary>
    ''' On leaving the kana box, the IME is switched to full-width native input with phrase
    ''' prediction. This is applied to whichever control has just become active.
    ''' </summary>
    Private Sub txtKana_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtKana.Leave
        SetIMEConversionStatus(Me.ActiveControl.Handle, _
                      ModuleIme.IME_CMODE_ENUM.IME_CMODE_NATIVE Or ModuleIme.IME_CMODE_ENUM.IME_CMODE_FULLSHAPE Or ModuleIme.IME_CMODE_ENUM.IME_CMODE_ROMAN, _
                      ModuleIme.IME_SMODE_ENUM.IME_SMODE_PHRASEPREDICT)
    End Sub

    ''' <summary>
    ''' This draws the combo items itself. A list item with Data above 0 gets its code zero-padded
    ''' to four digits, so Data 5 with text "X" shows as "(0005) X", and other items show "(----) ".
    ''' Index -1 draws the combo's current text.
    ''' </summary>
    Private Sub cmbBankName_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles cmbBankName.DrawItem

        Dim cmb As ComboBox = DirectCast(sender, ComboBox)
        e.DrawBackground()

        Dim strItem As String = ""
        If e.Index > -1 Then
            Dim ItemData As ComboItem = cmb.Items(e.Index)
            '値のある場合
            If ItemData.Data > 0 Then
                '候補一覧
                strItem = ItemData.Data.ToString("(0000) ") & ItemData.Text
            Else
                '候補一覧
                strItem = "(----) " & ItemData.Text
            End If
        Else
            '候補選択後
            strItem = cmb.Text
        End If

        Dim myFont As New Font(cmb.Font.Name, cmb.Font.Size)
        Dim myBrush As New SolidBrush(e.ForeColor)
        ' The offset centres the text vertically in the item. For example, a bounds height of 20
        ' and a text height of 14 gives a top offset of 3.
        Dim mySpace As Double = (e.Bounds.Height - e.Graphics.MeasureString(strItem, myFont).Height) / 2
        e.Graphics.DrawString(strItem, myFont, myBrush, e.Bounds.X, e.Bounds.Y + mySpace)
        ' The Font and the Brush are created on every draw, so they are disposed here rather than
        ' kept.
        myFont.Dispose()
        myBrush.Dispose()

        e.DrawFocusRectangle()
    End Sub
End Class
