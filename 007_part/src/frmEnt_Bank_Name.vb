' Lets the user rename one bank, and optionally its kana reading, in T_銀行マスタ for the bank number
' taken from frmEnt_BankSub.txtBankNum. On load SearchBank reads the current row into the old-name
' labels and copies the same values into the editable boxes. NotFound records whether the last
' lookup succeeded, and it gates focus moves and 登録. btnOk_Click validates the edits, asks for
' confirmation, then runs one parameterized UPDATE inside a DB_Bank transaction covering every row
' whose number is numerically equal. Escape and F12 in any of the three text boxes are routed to
' the close and 登録 handlers through KeyDown_Handl.
#Region "インポート文"

Imports ADODB
Imports System.Text

#End Region

Partial Public Class frmEnt_Bank_Name

#Region "メンバー定数宣言"

    ''' <summary>
    ''' True after a lookup that found no row or got a non-numeric code. 登録 refuses the number
    ''' while it is set.
    ''' </summary>
    Private NotFound As Boolean '==データが見つからなかった場合にフラグ

#End Region

#Region "フォームロード"

    Private Sub frmEnt_Bank_Name_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'フォームタイトル
        Me.Text = Me.Text & " - " & GetKeiriName()

        ' The fields are emptied and NotFound reset before the lookup, so SearchBank alone decides
        ' what is shown and whether 登録 is blocked.
        Call ClearText()
        NotFound = False

        '銀行コードの入力は不可にする
        txtBankCode.Enabled = False

        '銀行コードを取り込む
        txtBankCode.Text = frmEnt_BankSub.txtBankNum.Text

        ' The lookup uses the unpadded text; SearchBank compares numerically, so padding is not
        ' needed before it.
        Call SearchBank(frmEnt_BankSub.txtBankNum.Text) '検索結果取得


        ' Left-pads the displayed number with zeros to four digits, e.g. "7" becomes "0007" and
        ' "123" becomes "0123"; empty text or four or more characters are left as they are.
        Select Case Len(txtBankCode.Text)

            Case 1
                txtBankCode.Text = "000" & txtBankCode.Text
            Case 2
                txtBankCode.Text = "00" & txtBankCode.Text
            Case 3
                txtBankCode.Text = "0" & txtBankCode.Text
            Case 4
                txtBankCode.Text = txtBankCode.Text

            Case Else

        End Select


        txtBankCode.Focus()

    End Sub

#End Region

#Region "イベント処理"

    '==============================================================================
    ' [機能]  TEXTに入ったとき全選択にする
    '==============================================================================
    Private Sub txtBankCode_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBankCode.Enter

        ' Selecting the whole text on entry means the next keystroke replaces the number instead
        ' of appending to it.
        With txtBankCode
            .SelectionStart = 0
            .SelectionLength = Len(.Text)
        End With

    End Sub

    '==============================================================================
    ' [機能]  TEXTに入ったとき全選択にする
    '==============================================================================
    Private Sub txtBankName_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBankName.Enter

        ' After a failed lookup focus is sent back to the number box; as that box is disabled, the
        ' name stays editable and 登録 refuses the unregistered number.
        If NotFound = True Then
            Call txtBankCode.Focus()
        End If

        With txtBankName
            .SelectionStart = 0
            .SelectionLength = Len(.Text)
        End With

    End Sub

    '==============================================================================
    ' [機能]  TEXTに入ったとき全選択にする
    '==============================================================================
    Private Sub txtBankKana_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBankKana.Enter

        ' The sender is this same kana box; it is cast only to pass it to SetImeMode.
        Dim txtbox As TextBox
        txtbox = CType(sender, TextBox)

        ' After a failed lookup the kana box is skipped and the IME mode is left unchanged.
        If NotFound = True Then
            Call txtBankCode.Focus()
            Exit Sub
        End If

        ' Switches input to half-width katakana, matching the 登録 check that rejects a reading that
        ' is not half-width.
        Call SetImeMode(txtbox, ImeMode.KatakanaHalf)

        With txtBankKana
            .SelectionStart = 0
            .SelectionLength = Len(.Text)
        End With

    End Sub

    '==============================================================================
    ' [機能]  KeyDownイベント処理
    '==============================================================================
    Private Sub txtBankCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBankCode.KeyDown, txtBankName.KeyDown, txtBankKana.KeyDown

        ' One handler serves all three text boxes, so Escape and F12 act the same whichever box
        ' has focus.
        Dim KeyCode As Integer = e.KeyCode
        Dim ShiftKey As Integer = e.KeyData \ &H10000

        Call Me.KeyDown_Handl(KeyCode)

    End Sub

    ''' <summary>
    ''' Maps Escape to closing without saving and F12 to 登録 by calling the button handlers directly;
    ''' Up, Down and every other key do nothing.
    ''' </summary>
    Private Sub KeyDown_Handl(ByRef KeyCode As Integer)

        Select Case (KeyCode)
            Case System.Windows.Forms.Keys.Up
            Case System.Windows.Forms.Keys.Down

                '/* ESCAPE・・・閉じる */
            Case System.Windows.Forms.Keys.Escape
                Call btnClose_Click(btnClose, New System.EventArgs())

                '/* F12・・・登録 */
            Case System.Windows.Forms.Keys.F12
                Call btnOk_Click(btnOk, New System.EventArgs())

        End Select

        KeyCode = 0

    End Sub

    '==============================================================================
    ' [機能]  LostFocus時処理
    '==============================================================================
    Private Sub txtBankCode_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBankCode.Leave

        ' When focus is leaving for the close button, the lookup and its messages are skipped so
        ' the form can close without a warning.
        If Me.ActiveControl.Name = "btnClose" Then
            Exit Sub
        Else
            ' Re-reads the row for the edited number, overwriting both the old-name labels and the
            ' editable name boxes.
            Call SearchBank(txtBankCode.Text) '検索結果取得


            If NotFound = False Then


                ' Same four-digit zero padding as on load, applied only after a successful lookup.
                Select Case Len(txtBankCode.Text)

                    Case 1
                        txtBankCode.Text = "000" & txtBankCode.Text
                    Case 2
                        txtBankCode.Text = "00" & txtBankCode.Text
                    Case 3
                        txtBankCode.Text = "0" & txtBankCode.Text
                    Case 4
                        txtBankCode.Text = txtBankCode.Text

                    Case Else

                End Select
            Else

                '取り消し
                Call txtBankCode.Undo()

            End If

        End If

    End Sub

    '==============================================================================
    ' [機能]  KeyPress時のイベント
    '==============================================================================
    Private Sub txtBankCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBankCode.KeyPress

        Dim KeyAscii As Integer

        ' Enter becomes a Tab so focus moves on and the Leave lookup runs; any other key goes
        ' through ClassStrings.IsNumeric, and a zero result cancels the key.
        KeyAscii = Asc(e.KeyChar)

        '''/* Enter */
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
            '''/* 数字のみ */
        Else
            KeyAscii = ClassStrings.IsNumeric(KeyAscii)

        End If

        If KeyAscii = 0 Then

            ' Marking the event handled keeps the character out of the box.
            e.Handled = True

        End If

    End Sub

    '==============================================================================
    ' [機能]  閉じるボタン処理
    '==============================================================================
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click

        '処理を中断する
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

    End Sub

    ''' <summary>
    ''' Checks run in a fixed order and stop at the first failure: number present, lookup succeeded,
    ''' new name present, something actually changed, reading half-width. Only then is the user
    ''' asked to confirm and the update run.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        Dim Sql As StringBuilder
        Dim Sql1_1 As String
        Dim Sql1_2 As String
        Dim Msg As String
        Dim res As DialogResult

        '入力チェック
        If txtBankCode.Text.Trim = "" Then
            MessageBox.Show(Me, "銀行番号を入力してください。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtBankCode.Focus()
            Exit Sub
        End If
        If NotFound = True Then
            MessageBox.Show(Me, "未登録の銀行番号です。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        If txtBankName.Text.Trim = "" Then
            MessageBox.Show(Me, "新銀行名を入力してください。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtBankName.Focus()
            Exit Sub
        End If

        '旧銀行名と新銀行名が同じならNG
        If lblAfterBankName.Text.Trim = txtBankName.Text.Trim AndAlso lblAfterBankKana.Text.Trim = txtBankKana.Text.Trim Then
            ' This refusal needs both the name and the reading to match the originals; a change to
            ' either one is let through.
            MessageBox.Show("旧銀行名と新銀行名が同じため登録できません。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtBankName.Focus()
            Exit Sub
        End If

        'フリガナが半角でないならNG
        If Not ClassStrings.IsHankaku(txtBankKana.Text) Then
            MessageBox.Show(Me, "ﾌﾘｶﾞﾅは半角で入力してください。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtBankKana.Focus()
            Exit Sub
        End If

        ' The confirmation shows the old and new names by default; when the name is unchanged and
        ' only the reading differs, it shows the two readings instead.
        Msg = "銀行名 "
        Sql1_1 = lblAfterBankName.Text
        Sql1_2 = txtBankName.Text

        '銀行名が同じでフリガナが異なればフリガナに対しての処理と記述
        If Trim(lblAfterBankName.Text) = Trim(txtBankName.Text) And _
           Trim(lblAfterBankKana.Text) <> Trim(txtBankKana.Text) Then
            Msg = "フリガナ "
            Sql1_1 = lblAfterBankKana.Text
            Sql1_2 = txtBankKana.Text
        End If

        res = MessageBox.Show(Me, "変更前銀行名　『" & Sql1_1 & "』" & vbCrLf & vbCrLf & "変更後銀行名　『" & Sql1_2 & "』" & vbCrLf & vbCrLf & "一括で変更します。よろしいですか？", Me.Text, _
                MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If res = Windows.Forms.DialogResult.Yes Then

            'SQLの組み立て
            Sql = New StringBuilder
            'SQL文に組み立て （全ての銀行名を変更）
            Sql.AppendLine("UPDATE T_銀行マスタ SET")
            ' The ? placeholders are positional, so the parameter appended first fills 銀行名 and the
            ' second fills 銀行ﾌﾘｶﾞﾅ; both columns are written even when only one changed.
            Sql.AppendLine("  銀行名 = ?,")
            Sql.AppendLine("  銀行ﾌﾘｶﾞﾅ = ?")
            Sql.AppendLine("WHERE")
            ' INT(銀行番号) compares numerically, so a box holding "0012" matches every stored row
            ' whose number converts to 12, and all such rows are updated together.
            Sql.AppendLine("  INT(銀行番号) = " & CInt(txtBankCode.Text))

            ' The transaction is opened before Try so the Catch can roll it back when the command
            ' or the commit fails.
            DB_Bank.BeginTrans()

            Try

                Dim irecAffect As Object
                irecAffect = 0
                Dim Cmd As New ADODB.Command
                Cmd.ActiveConnection = DB_Bank
                Cmd.CommandText = Sql.ToString()
                Cmd.Parameters.Append(Cmd.CreateParameter("銀行名", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, txtBankName.Text))
                Cmd.Parameters.Append(Cmd.CreateParameter("銀行ﾌﾘｶﾞﾅ", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, txtBankKana.Text))
                ' Execute stores the number of affected rows in irecAffect, which the success
                ' message reports.
                Cmd.Execute(irecAffect)
                DB_Bank.CommitTrans()
                Call MessageBox.Show(Me, lblAfterBankName.Text & " から " & txtBankName.Text & " へ" & irecAffect & "件変更しました。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Setting DialogResult ends the dialog and reports success to the caller.
                Me.DialogResult = Windows.Forms.DialogResult.OK

            Catch oExcept As Exception

                ' On an exception the update is rolled back and the form stays open with the error
                ' text, so the user can retry or close.
                DB_Bank.RollbackTrans()

                Call MessageBox.Show(Me, "銀行名の変更に失敗しました。" & vbCrLf & oExcept.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)

            End Try

        Else
            ' Declining the confirmation leaves every value as entered and changes nothing in the
            ' table.
            txtBankCode.Focus()
            Exit Sub
        End If

    End Sub

#End Region

#Region "ユーザー定義関数"

    '==============================================================================
    ' [機能]  コントロールを初期化する
    ' [引数]  なし
    ' [戻値]  なし
    '==============================================================================
    Private Sub ClearText()

        txtBankCode.Text = ""       '銀行コード
        lblAfterBankName.Text = ""  '旧銀行名
        lblAfterBankKana.Text = ""  '旧銀行名ﾌﾘｶﾞﾅ
        txtBankName.Text = ""       '新銀行名
        txtBankKana.Text = ""       '新銀行名ﾌﾘｶﾞﾅ

    End Sub

    '==============================================================================
    ' [機能]  銀行データを取得する
    ' [引数]  (I/ )BankCode
    ' [戻値]  なし
    '==============================================================================
    Private Sub SearchBank(ByRef BankCode As String)

        '名称の検索用変数
        Dim rs As Recordset ' T_銀行マスタ参照用レコードセット
        Dim Sql As StringBuilder

        '入力チェック
        If IsNumeric(BankCode) = False Then

            ' Non-numeric input clears every field and sets NotFound before any SQL is built, so
            ' CInt below only sees text that IsNumeric accepted.
            MessageBox.Show(Me, "変更前の銀行番号を入力してください。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Call ClearText() '登録用テキスト初期化
            NotFound = True

            Exit Sub

        End If

        'SQLの組み立て
        Sql = New StringBuilder

        Sql.AppendLine("SELECT")
        Sql.AppendLine("  銀行番号,")
        Sql.AppendLine("  銀行名,")
        Sql.AppendLine("  銀行ﾌﾘｶﾞﾅ")
        Sql.AppendLine("FROM")
        Sql.AppendLine("  T_銀行マスタ")
        Sql.AppendLine("WHERE")
        ' The number is inserted as an integer, so "12" and "0012" find the same row; when several
        ' rows match, only the first is read.
        Sql.AppendLine("  INT(銀行番号) = " & CInt(BankCode))
        rs = New Recordset
        ' A forward-only, read-only cursor is enough because the row is read once and never edited
        ' through the recordset.
        rs.Open(Sql.ToString(), DB_Bank, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

        Try

            ' On a match both the old-name labels and the editable boxes get the stored values,
            ' with NULL shown as an empty string; the labels stay as the baseline that 登録 compares
            ' against.
            If rs.EOF = False Then

                NotFound = False

                '各項目に内容をセットする
                lblAfterBankName.Text = IIf(IsDBNull(rs.Fields("銀行名").Value), "", rs.Fields("銀行名").Value)         '銀行名
                lblAfterBankKana.Text = IIf(IsDBNull(rs.Fields("銀行ﾌﾘｶﾞﾅ").Value), "", rs.Fields("銀行ﾌﾘｶﾞﾅ").Value) '銀行名ﾌﾘｶﾞﾅ
                txtBankName.Text = IIf(IsDBNull(rs.Fields("銀行名").Value), "", rs.Fields("銀行名").Value)         '銀行名
                txtBankKana.Text = IIf(IsDBNull(rs.Fields("銀行ﾌﾘｶﾞﾅ").Value), "", rs.Fields("銀行ﾌﾘｶﾞﾅ").Value) '銀行名ﾌﾘｶﾞﾅ
                Call txtBankName.Focus()

            Else

                ' The boxes keep whatever they held before; only NotFound changes, which blocks 登録
                ' and redirects focus away from the kana box.
                MsgBox("未登録の銀行番号です。", MsgBoxStyle.Exclamation)
                NotFound = True

            End If

        Finally
            'レコードセットを閉じる
            rs.Close()

        End Try

    End Sub

#End Region

    Private Sub frmEnt_Bank_Name_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub

    ''' <summary>
    ''' Runs once the form is visible, so focus lands on the name box rather than on the disabled
    ''' number box.
    ''' </summary>
    Private Sub frmEnt_Bank_Name_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        txtBankName.Focus()

    End Sub

    Private Sub txtBankName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBankName.KeyPress

        Dim KeyAscii As Integer

        ' Enter is turned into a Tab and swallowed; any other character reaches the box unchanged.
        KeyAscii = Asc(e.KeyChar)

        '/* Enter */
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0

        End If

        If KeyAscii = 0 Then

            e.Handled = True

        End If

    End Sub

    Private Sub txtBankKana_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtBankKana.KeyPress
        Dim KeyAscii As Integer

        ' Enter is turned into a Tab and KeyAscii becomes 0, so the converted Chr(0) is suppressed
        ' below; any other typed character is replaced by the result of ClassStrings.StrConv2 with
        ' ChangeType.StoLKanaHerf before it reaches the box.
        KeyAscii = Asc(e.KeyChar)

        ''/* Enter */
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        End If

        'KeyPress以降で半角カナを全角化にすると全角のハイフン（ー）が2つに化ける
        e.KeyChar = CChar(ClassStrings.StrConv2(Chr(KeyAscii), ClassStrings.ChangeType.StoLKanaHerf))

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
End Class
