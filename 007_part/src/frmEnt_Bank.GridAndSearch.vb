' Maintains the bank-settings form's payee grid, its bank and branch combo boxes and its command
' buttons. Choosing a bank in cmbBankName refills cmbShopName with that bank's branches from
' T_銀行マスタ. Choosing a branch then looks up the bank ID and the three transfer-fee tiers, putting
' them in lblBankID and grdTesuryo. Both selection handlers set Modified only while FormLoadNow is
' False, so bulk refreshes such as comAllDisp_Click raise FormLoadNow around ViewShiharaiSaki.
' GridBankDelete and GridBankUpdate keep grdBank rows in step after a bank is removed or renamed,
' and ClearText resets every input and marks the form as saved.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Partial Friend Class frmEnt_Bank
	Inherits System.Windows.Forms.Form
	Public WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
	Public WithEvents lblNowCalcu As System.Windows.Forms.Label

    ''' <summary>
    ''' Gets the input context of window hwnd and sets its open status to vntMode. The context is
    ''' released after use, and the method does nothing when no context is returned (0).
    ''' </summary>
    Private Sub subControlIME(ByVal hwnd As Long, ByVal vntMode As Object)

        Dim hIMC As Long

        hIMC = ImmGetContext(hwnd)
        If hIMC <> 0 Then
            ImmSetOpenStatus(hIMC, vntMode)
            ImmReleaseContext(hwnd, hIMC)
        End If

    End Sub

    '２０１１年１月１７日　------------------------------------------
    'グリッドの支払い先コードを削除した場合の処理（金額関係）
    Public Sub GridBankDelete(ByVal OldBankID As Integer, ByRef NewBankID As Integer)
        ' Clearing only happens when there is no replacement ID; NewBankID is ByRef but is not
        ' changed here.
        If NewBankID > 0 Then Exit Sub

        Dim row As System.Windows.Forms.DataGridViewRow
        For Each row In grdBank.Rows
            Try
                ' Matches by text, e.g. OldBankID 12 against a cell holding "12"; a matching row
                ' then has columns 4 to 8 blanked together.
                If row.Cells(4).Value = OldBankID.ToString Then
                    row.Cells(4).Value = ""
                    row.Cells(5).Value = ""
                    row.Cells(6).Value = ""
                    row.Cells(7).Value = ""
                    row.Cells(8).Value = ""
                End If
            Catch ex As Exception
                ' A failing row is only logged to the console, and the loop goes on with the next
                ' row.
                Console.Write(ex.Message)
            End Try
        Next
    End Sub


    '２０１１年１月１７日　------------------------------------------
    'グリッドの銀行コードを変更した場合の処理（コード関係）
    Public Sub GridBankUpdate(ByVal OldBankCode As Integer, ByVal NewBankName As String)
        ' Codes of zero or below are ignored, so nothing is renamed for an unset bank.
        If OldBankCode <= 0 Then Exit Sub

        Dim row As System.Windows.Forms.DataGridViewRow
        For Each row In grdBank.Rows
            Try
                ' Blank or non-numeric column-5 cells are skipped before CInt, so they can't raise
                ' a conversion error; any other error on a row is swallowed silently.
                If IsNumeric(row.Cells(5).Value) = True Then
                    If CInt(row.Cells(5).Value) = OldBankCode Then
                        row.Cells(6).Value = NewBankName
                    End If
                End If
            Catch ex As Exception
            End Try
        Next
    End Sub

    '２０１１年１月１７日　------------------------------------------
    '入力項目のテキストをクリアーする。
    Public Sub ClearText()

        lblBankNum.Text = ""                '銀行番号
        lblOfficeNum.Text = ""              '支店番号
        lblCode.Text = ""                   'コード
        lblMibaraiKamoku.Text = ""          '未払科目
        lblKamokuName.Text = ""            '科目名
        ' The Count guards avoid setting an index on an empty list. Setting -1 raises the
        ' SelectedIndexChanged handlers, and for cmbBankName that empties cmbShopName.
        If cmbBankName.Items.Count > 0 Then cmbBankName.SelectedIndex = -1 '銀行名
        If cmbShopName.Items.Count > 0 Then cmbShopName.SelectedIndex = -1 '支店名
        txtAccountNumber.Text = ""          '口座番号
        txtUketorinin.Text = ""             '受取人
        txtKana.Text = ""                   'フリガナ
        txtGinkoKamoku.Text = ""            '振込先の科目
        lblGinkoName.Text = ""              '振込先の科目名
        cmbBankName.Text = "" '銀行名
        cmbShopName.Text = "" '支店名
        ' Requires grdTesuryo to have a row 0.
        grdTesuryo.Rows(0).Cells(0).Value = "" '１００００円未満
        grdTesuryo.Rows(0).Cells(1).Value = "" '３００００円未満
        grdTesuryo.Rows(0).Cells(2).Value = "" '以上

        ' Reset last, after every field is blank, so the cleared form counts as saved.
        Modified = False            '保存状態にする
    End Sub

    Private Sub cmbBankName_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbBankName.SelectedIndexChanged
        Dim SQL As String = ""
        Dim RecSet As ADODB.Recordset
        Dim Item As ModuleComboBox.ComboItem

        If cmbBankName.SelectedIndex >= 0 Then
            Item = CType(cmbBankName.Items(cmbBankName.SelectedIndex),  _
                         ModuleComboBox.ComboItem)
            ' Re-picking the same bank returns early, keeping the current branch list and
            ' lblBankNum.
            If Item.Data = BeforeBankCode Then
                Exit Sub
            End If
            If Item.Data > 0 Then
                ' Padded to four digits, e.g. 5 becomes "0005"; a non-positive Data leaves the
                ' label blank, which later sends control to the non-numeric branch.
                lblBankNum.Text = Item.Data.ToString("0000")     '銀行
            Else
                lblBankNum.Text = ""     '未選択
            End If
        Else
            ' With no bank selected, the branch list is emptied and lblBankNum keeps its old text.
            cmbShopName.Items.Clear()
            Exit Sub
        End If

        '支店のクリアー
        lblOfficeNum.Text = ""

        ' Layout is suspended while the list is rebuilt, and the Finally block always resumes it.
        cmbShopName.SuspendLayout()
        Try
            cmbShopName.Items.Clear()         '表示するアイテムをクリアー

            If IsNumeric(lblBankNum.Text) = True Then
                'SQL文作成
                Dim sbSql As New System.Text.StringBuilder
                sbSql.AppendLine("SELECT")
                sbSql.AppendLine("  支店番号,")
                sbSql.AppendLine("  支店名")
                sbSql.AppendLine("FROM")
                sbSql.AppendLine("  T_銀行マスタ")
                sbSql.AppendLine("WHERE")
                ' CLng turns the padded label back into a number, e.g. "0005" is sent as 5, and it
                ' is compared against 銀行番号 passed through INT.
                sbSql.AppendLine("  INT(T_銀行マスタ.銀行番号) = " & CLng(lblBankNum.Text).ToString)
                sbSql.AppendLine("ORDER BY")
                sbSql.AppendLine("  T_銀行マスタ.支店ﾌﾘｶﾞﾅ")
                RecSet = New ADODB.Recordset
                ' Forward-only, read-only cursor, read once from start to end.
                RecSet.Open(sbSql.ToString, DB_Bank, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
                Try
                    Try
                        While RecSet.EOF = False
                            ' A DBNull branch name becomes "", and a non-numeric branch number
                            ' gives 0 as the second argument.
                            cmbShopName.Items.Add( _
                                  New ModuleComboBox.ComboItem(If(IsDBNull(RecSet.Fields("支店名").Value) = True, "", RecSet.Fields("支店名").Value), _
                                        If(IsNumeric(RecSet.Fields("支店番号").Value) = True, RecSet.Fields("支店番号").Value, 0), RecSet.Fields("支店番号").Value.ToString))
                            RecSet.MoveNext()
                        End While
                    Catch ex As Exception
                        ' A read error stops filling, and the branches added so far stay in the
                        ' list; the recordset is still closed in Finally.
                        Console.Write(ex.Message)
                    End Try
                Finally
                    RecSet.Close()
                End Try
            Else
                lblBankNum.Text = ""
            End If

            ' Only user-driven changes mark the form as modified.
            If FormLoadNow = False Then Modified = True

        Finally
            cmbShopName.ResumeLayout()
        End Try
    End Sub

    ''' <summary>
    ''' Only the key code goes to KeyDown_Handl; the extra parentheses pass it as a value.
    ''' </summary>
    Private Sub cmbBankName_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmbBankName.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        Call KeyDown_Handl((KeyCode))
    End Sub

    Private Sub cmbPart_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmbPart.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        Call KeyDown_Handl((KeyCode))
    End Sub

    Private Sub cmbShopName_SelectedIndexChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmbShopName.SelectedIndexChanged
        Dim RecSet As ADODB.Recordset
        Dim Item As ModuleComboBox.ComboItem

        If cmbShopName.SelectedIndex >= 0 Then
            Item = CType(cmbShopName.Items(cmbShopName.SelectedIndex),  _
                         ModuleComboBox.ComboItem)
            If Item.Data > 0 Then
                ' Padded to three digits, e.g. 7 becomes "007".
                lblOfficeNum.Text = Item.Data.ToString("000")
            Else
                lblOfficeNum.Text = ""
            End If
        Else
            ' With no branch selected, lblBankID and the fee cells keep their previous values and
            ' Modified is not touched.
            lblOfficeNum.Text = ""
            Exit Sub
        End If

        '銀行ID
        If IsNumeric(lblBankNum.Text) = True AndAlso _
           IsNumeric(lblOfficeNum.Text) = True Then

            'SQL文作成
            Dim sbSql As New System.Text.StringBuilder
            sbSql.AppendLine("SELECT")
            sbSql.AppendLine("  *")
            sbSql.AppendLine("FROM")
            sbSql.AppendLine("  T_銀行マスタ")
            sbSql.AppendLine("WHERE")
            sbSql.AppendLine("  INT(T_銀行マスタ.銀行番号) = " & CLng(lblBankNum.Text).ToString)
            ' Both bank and branch numbers must match; only the first matching row is read.
            sbSql.AppendLine("  AND INT(T_銀行マスタ.支店番号) = " & CLng(lblOfficeNum.Text).ToString)
            RecSet = New ADODB.Recordset
            RecSet.Open(sbSql.ToString, DB_Bank, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Try
                If RecSet.EOF = False Then
                    '銀行ID
                    lblBankID.Text = IIf(IsDBNull(RecSet.Fields("銀行ID").Value) = True, 0, RecSet.Fields("銀行ID").Value)
                    '１００００円未満
                    grdTesuryo.Rows(0).Cells(0).Value = IIf(IsDBNull(RecSet.Fields("振込10000円未満").Value) = True, "", RecSet.Fields("振込10000円未満").Value)
                    '３００００円未満
                    grdTesuryo.Rows(0).Cells(1).Value = IIf(IsDBNull(RecSet.Fields("振込30000円未満").Value) = True, "", RecSet.Fields("振込30000円未満").Value)
                    '以上
                    grdTesuryo.Rows(0).Cells(2).Value = IIf(IsDBNull(RecSet.Fields("振込30000円以上").Value) = True, "", RecSet.Fields("振込30000円以上").Value)
                Else
                    ' No master row for this pair, so the ID and fees are blanked.
                    lblBankID.Text = ""
                    grdTesuryo.Rows(0).Cells(0).Value = "" '１００００円未満
                    grdTesuryo.Rows(0).Cells(1).Value = "" '３００００円未満
                    grdTesuryo.Rows(0).Cells(2).Value = "" '以上
                End If
            Finally
                RecSet.Close()
            End Try
        Else
            ' Reached when either label is blank or non-numeric.
            lblBankID.Text = ""
            grdTesuryo.Rows(0).Cells(0).Value = "" '１００００円未満
            grdTesuryo.Rows(0).Cells(1).Value = "" '３００００円未満
            grdTesuryo.Rows(0).Cells(2).Value = "" '以上
        End If

        If FormLoadNow = False Then Modified = True
    End Sub

    Private Sub cmbShopName_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmbShopName.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        Call KeyDown_Handl(KeyCode)
    End Sub

    Private Sub cmbType_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles cmbType.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        Call KeyDown_Handl(KeyCode)
    End Sub

    '２０１１年１月１７日　----------------------------------------------------
    '検索ボタンを押されたときの処理。
    Private Sub cmdSearch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSearch.Click
        Dim modalResult As System.Windows.Forms.DialogResult

        ' The search dialog is disposed as soon as it closes, so its state does not carry over to
        ' the next search.
        modalResult = frmEnt_BankSearch.ShowDialog()
        If frmEnt_BankSearch IsNot Nothing Then frmEnt_BankSearch.Dispose()

        'OKボタン
        If modalResult = System.Windows.Forms.DialogResult.OK Then
            ' OK runs the same steps as the Cancel button.
            comCancel_Click(comCancel, New System.EventArgs())

        End If

    End Sub

    '２０１１年１月１７日　----------------------------------------------------
    '新規ボタンを押されたときの処理
    Private Sub comAddNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comAddNew.Click
        '追加
        '未入力モードでなければ未入力モードに
        If EditOn = False Then
            ' Close is disabled and the entry frames and account buttons are enabled while a new
            ' entry is being made.
            comClose.Enabled = False
            comMibaraiKamoku.Enabled = True
            comGinkoKamoku.Enabled = True
            comCancel.Enabled = True
            flmMibarai.Enabled = True
            flmHikiotosi.Enabled = True
            '未払科目の画面クリア
            ClearText()
            ' EditMode False marks the entry as new rather than an edit.
            EditMode = False
        Else
            ' Unsaved edits (EditOn) must be registered first; answering No leaves the form
            ' exactly as it was.
            Dim MsgBoxResult As System.Windows.Forms.DialogResult = MsgBox("データは変更されています。登録してもよろしいですか？", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo, Me.Text)
            If MsgBoxResult = System.Windows.Forms.DialogResult.Yes Then
                comEntry_Click(comEntry, New System.EventArgs())
                comClose.Enabled = False
                comMibaraiKamoku.Enabled = True
                comGinkoKamoku.Enabled = True
                comCancel.Enabled = True
                flmMibarai.Enabled = True
                flmHikiotosi.Enabled = True
                '未払科目の画面クリア
                ClearText()
                EditMode = False
            End If
        End If
    End Sub

    '全表示ボタンをクリック
    Private Sub comAllDisp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comAllDisp.Click
        'フォームロード中とする
        FormLoadNow = True

        '金額一覧のデータ表示更新
        Call ViewShiharaiSaki()

        'フォームロード中を解除
        FormLoadNow = False

    End Sub

    '２０１１年１月１７日　----------------------------------------------------
    Private Sub comBankEdit_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comBankEdit.Click
        '未払科目設定の内容が変更されている場合、登録しますか？
        Dim preModified As Boolean = Modified
        ' Modified is captured before checkInput, which is True when the unpaid-account settings
        ' have pending changes.
        If checkInput() Then
            If System.Windows.Forms.MessageBox.Show(Me, "未払科目の設定は変更されています。" & vbCrLf & "登録を行って『銀行の編集』を行いますか？", _
                                                    Me.Text, System.Windows.Forms.MessageBoxButtons.YesNo, _
                                                System.Windows.Forms.MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
                ' After registering, preModified is False, so the form counts as saved once the
                ' bank editor closes.
                Call comEntry.PerformClick()
                '登録のみの処理とする
                preModified = False
            Else
                ' Declining registration cancels the bank edit entirely.
                Exit Sub
            End If
        End If

        '銀行編集時のみ
        BankReLoad = True

        ' Modal with this form as owner; it is disposed afterwards, so each edit starts from a
        ' fresh dialog.
        frmEnt_BankSub.ShowDialog(Me)
        If frmEnt_BankSub IsNot Nothing Then frmEnt_BankSub.Dispose()
        ' Lets pending window messages run before the grid selection is touched.
        System.Windows.Forms.Application.DoEvents()
        ' The current row is deselected and then selected again after the dialog, and only if a
        ' current row exists.
        If grdBank.CurrentRow Is Nothing = False Then
            grdBank.CurrentRow.Selected = False
            grdBank.CurrentRow.Selected = True
        End If
        ' Restores the flag so that opening the editor alone doesn't change the saved state.
        Modified = preModified
    End Sub
End Class
