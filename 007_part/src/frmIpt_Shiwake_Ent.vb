' Saves a journal-entry template held under the code NewCode, either keeping that code or moving
' it onto an existing template picked from the list. ShowHandler must supply NewCode before the
' form loads, because Load copies it into lblCode; double-clicking a grid row then replaces
' lblCode, the description and the kana with that row's values. On register, comAddNew_Click
' either updates the NewCode row of M_仕訳事例, or deletes the chosen template with its M_仕訳事例Sub rows
' and renumbers the NewCode rows to the chosen code. Cancel deletes the NewCode rows instead. The
' kana option buttons filter the grid by the one-character フリガナ that register stores.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Imports ADODB
Imports System.Text

Partial Friend Class frmIpt_Shiwake_Ent
	Inherits System.Windows.Forms.Form
	
	'コード
	Private NewCode As Integer
	
    'GridFlexのデータエリアの列定数を定義
    Private Const COL_NUMBER As Short = 0

    Private Const COL_MEMO As Short = 1

    ''' <summary>
    ''' Hidden column that holds each template's kana, so a double-click can put it back into
    ''' txtFurigana.
    ''' </summary>
    Private Const COL_KANA As Short = 2

    Private Sub comAddNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comAddNew.Click
        ' A blank description is only a warning the user may accept, while the kana below is
        ' mandatory.
        If Trim(txtSetumei.Text) = "" Then
            Dim Result As Object
            Result = MsgBox("説明が空白です。このまま登録を続行しますか？", MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.Critical)
            If Result = MsgBoxResult.No Then
                txtSetumei.Focus()
                Exit Sub
            End If
        End If
        If txtFurigana.Text = "" Then
            MsgBox("カナは省略できません。", MsgBoxStyle.Critical, Me.Text)
            txtFurigana.Focus()
            Exit Sub
        ElseIf IsNumeric(lblCode.Text) = False Then
            MsgBox("内部エラー　不正なNo.です。", MsgBoxStyle.Critical, Me.Text)
            Exit Sub
        End If

        Dim Rs As Recordset
        Dim SQL As StringBuilder

        '仕訳事例の追加処理
        If CShort(lblCode.Text) = NewCode Then

            ' lblCode still equals NewCode, meaning no existing template was picked: the NewCode
            ' row is edited in place.
            SQL = New StringBuilder
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  *")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_仕訳事例")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  コード = " & NewCode)

            Rs = New Recordset
            Rs.Open(SQL.ToString,
                    DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
            Try
                If Rs.EOF = False Then

                    ' 事業区分 is cleared only when the first business-type option is checked;
                    ' otherwise the stored value is left as it is.
                    If _optBusinessType_0.Checked Then
                        Rs.Fields("事業区分").Value = System.DBNull.Value
                    End If
                    Rs.Fields("説明").Value = IIf(IsDBNull(txtSetumei.Text), System.DBNull.Value, Trim(txtSetumei.Text))
                    ' Only the first character of the trimmed kana is kept, e.g. "ｶｲｹｲ" is stored
                    ' as "ｶ", which is what the kana filter in ViewFlexGrid matches on.
                    Rs.Fields("フリガナ").Value = Microsoft.VisualBasic.Left(Trim(txtFurigana.Text), 1)
                    Rs.Update()
                Else
                    MsgBox("仕訳事例のコードが見つかりませんでした。登録の処理を中止します。", MsgBoxStyle.Critical)
                End If
            Finally
                Rs.Close()
            End Try

        Else
            '消す
            SQL = New StringBuilder
            ' Overwrite path: the picked template and its detail rows are removed first, so that
            ' the NewCode rows can take over its code without leaving two rows under it.
            SQL.AppendLine("DELETE FROM M_仕訳事例")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  コード = " & CShort(lblCode.Text))
            DB.Execute(SQL.ToString)

            SQL = New StringBuilder
            SQL.AppendLine("DELETE FROM M_仕訳事例Sub")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  Index = " & CShort(lblCode.Text))
            DB.Execute(SQL.ToString)

            '追加
            SQL = New StringBuilder
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  *")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_仕訳事例")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  コード = " & NewCode)

            Rs = New Recordset
            Rs.Open(SQL.ToString,
                    DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
            Try
                If Rs.EOF = False Then
                    ' Renumbers the NewCode row to the picked code, e.g. NewCode 57 with lblCode
                    ' "12" turns row 57 into row 12.
                    Rs.Fields("コード").Value = CType(lblCode.Text, Short)
                    If _optBusinessType_0.Checked Then
                        Rs.Fields("事業区分").Value = System.DBNull.Value
                    End If
                    Rs.Fields("説明").Value = IIf(IsDBNull(txtSetumei.Text), System.DBNull.Value, Trim(txtSetumei.Text))
                    Rs.Fields("フリガナ").Value = Microsoft.VisualBasic.Left(Trim(txtFurigana.Text), 1)
                    Rs.Update()
                Else
                    MsgBox("仕訳事例のコードが見つかりませんでした。登録の処理を中止します。", MsgBoxStyle.Critical)
                End If
            Finally
                Rs.Close()
            End Try

            SQL = New StringBuilder
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  *")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_仕訳事例Sub")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  Index = " & NewCode)

            Rs = New Recordset
            Rs.Open(SQL.ToString,
                    DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
            If Rs.EOF = False Then
                Do While Rs.EOF = False
                    ' Each detail row of the NewCode template follows its header to the picked
                    ' code. When the new template has no detail rows, the message is shown, but
                    ' the header has already been renumbered and the old template deleted.
                    Rs.Fields("Index").Value = CType(lblCode.Text, Short)
                    Rs.Update()
                    Rs.MoveNext()
                Loop
            Else
                MsgBox("仕訳事例のコードが見つかりませんでした。登録の処理を中止します。", MsgBoxStyle.Critical)
            End If
            Rs.Close()

        End If

        ' Amounts are set to DBNull only on detail rows whose Index equals the code in lblCode.
        If _optPriceEnt_1.Checked Then
            '金額は省略する
            SQL = New StringBuilder
            ' Runs after either branch, so in the overwrite path it reaches the detail rows just
            ' renumbered to lblCode.
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  *")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_仕訳事例Sub")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  Index = " & CShort(lblCode.Text))

            Rs = New Recordset
            Rs.Open(SQL.ToString,
                    DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
            Try
                If Rs.EOF = False Then
                    Do While Rs.EOF = False
                        Rs.Fields("借方金額").Value = System.DBNull.Value
                        Rs.Fields("貸方金額").Value = System.DBNull.Value
                        Rs.Update()
                        Rs.MoveNext()
                    Loop
                End If
            Finally
                Rs.Close()
            End Try
        End If

        ' The form closes whether or not a record was found above; the failure messages do not
        ' keep it open.
        Me.Close()

    End Sub

    ''' <summary>
    ''' Cancel discards the template and detail rows stored under NewCode, so nothing is left under
    ''' that code after the form is dismissed.
    ''' </summary>
    Private Sub comCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comCancel.Click

        ' Both deletes run in one transaction, so the template row and its detail rows go together
        ' or not at all. On failure the form stays open and the exception is reported.
        DB.BeginTrans()

        Try
            Dim SQL As StringBuilder
            SQL = New StringBuilder
            SQL.AppendLine("DELETE")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_仕訳事例")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  コード = " & NewCode)
            DB.Execute(SQL.ToString)

            SQL = New StringBuilder
            SQL.AppendLine("DELETE")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_仕訳事例Sub")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  Index = " & NewCode)
            DB.Execute(SQL.ToString)

            ' The commit comes before Close, so a failing delete jumps to the rollback and the
            ' form stays open.
            DB.CommitTrans()

            Me.Close()
        Catch ex As Exception
            DB.RollbackTrans()
            MsgBox(ex.Message, MsgBoxStyle.Critical, Me.Text)
        End Try
    End Sub

    Private Sub frmIpt_Shiwake_Ent_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Text = Me.Text & " - " & GetKeiriName()

        _lblHint_0.Text = "※仕訳事例を登録するには、説明とカナを入力した後 登録ボタン"
        _lblHint_1.Text = "　を押してください。"
        _lblHint_2.Text = "　既存の仕訳事例に上書きするには、上書きしたい仕訳事例をダブル"
        _lblHint_3.Text = "　クリックして指定した後 登録ボタンを押してください。"

        ' The form starts on the NewCode branch of comAddNew_Click until a grid row is
        ' double-clicked.
        lblCode.Text = NewCode
        txtSetumei.Text = ""
        txtFurigana.Text = ""
        '金額は登録するに決定
        _optPriceEnt_0.Checked = True

        ModuleZaimuShare.TargetForm = Me

        ModuleZaimuShare.TargetForm = Nothing

    End Sub

    'GridFlexのセル幅、ヘッダーのキャプチャなどを設定する
    Private Sub ViewFlexGrid()

        ' Slot 0 is left empty because KanaNo 0 means "no filter"; slots 1 to 10 are half-width
        ' katakana ranges for the ten kana rows.
        Dim Kana(10) As String

        Kana(1) = "ｱ-ｵ"
        Kana(2) = "ｶ-ｺﾞ"
        Kana(3) = "ｻ-ｿﾞ"
        Kana(4) = "ﾀ-ﾄﾞ"
        Kana(5) = "ﾅ-ﾉ"
        Kana(6) = "ﾊ-ﾎﾞ"
        Kana(7) = "ﾏ-ﾓ"
        Kana(8) = "ﾔ-ﾖ"
        Kana(9) = "ﾗ-ﾛ"
        Kana(10) = "ﾜ"

        Dim Rs As Recordset

        Dim KanaNo As Integer

        KanaNo = 0
        ' The option buttons act as one group, so the first checked one found decides the filter;
        ' if none is checked, KanaNo stays 0 and every template is listed.
        If _optKana_0.Checked Then
            KanaNo = 0
        ElseIf _optKana_1.Checked Then
            KanaNo = 1
        ElseIf _optKana_2.Checked Then
            KanaNo = 2
        ElseIf _optKana_3.Checked Then
            KanaNo = 3
        ElseIf _optKana_4.Checked Then
            KanaNo = 4
        ElseIf _optKana_5.Checked Then
            KanaNo = 5
        ElseIf _optKana_6.Checked Then
            KanaNo = 6
        ElseIf _optKana_7.Checked Then
            KanaNo = 7
        ElseIf _optKana_8.Checked Then
            KanaNo = 8
        ElseIf _optKana_9.Checked Then
            KanaNo = 9
        ElseIf _optKana_10.Checked Then
            KanaNo = 10
        End If

        With grdShiwake
            .SuspendLayout()
            Try
                ' Rows and columns are rebuilt on every call, so repeated refreshes never stack
                ' duplicate columns.
                .Rows.Clear()

                SetGridCaption()


                Dim SQL As StringBuilder

                If KanaNo = 0 Then
                    SQL = New StringBuilder
                    SQL.AppendLine("SELECT")
                    SQL.AppendLine("  *")
                    SQL.AppendLine("FROM")
                    SQL.AppendLine("  M_仕訳事例")
                    SQL.AppendLine("ORDER BY")
                    SQL.AppendLine("  コード")
                Else
                    SQL = New StringBuilder
                    SQL.AppendLine("SELECT")
                    SQL.AppendLine("  *")
                    SQL.AppendLine("FROM")
                    SQL.AppendLine("  M_仕訳事例")
                    SQL.AppendLine("WHERE")
                    ' Bracket pattern matches a フリガナ whose first character falls in the range,
                    ' e.g. option 2 gives LIKE '[ｶ-ｺﾞ]%', which lists a template stored with "ｶ".
                    SQL.AppendLine("  フリガナ LIKE '[" & Kana(KanaNo) & "]%' ")
                    SQL.AppendLine("ORDER BY")
                    SQL.AppendLine("  コード")
                End If


                Rs = New Recordset
                ' Forward-only, read-only cursor, since the rows are only read once in order to
                ' fill the grid.
                Rs.Open(SQL.ToString,
                        DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                Try
                    If Rs.EOF = False Then
                        Do Until Rs.EOF

                            Dim row As DataGridViewRow = New DataGridViewRow()
                            row.CreateCells(grdShiwake)
                            ' Null fields are shown as empty text, so the double-click handler can
                            ' read every cell as a string.
                            row.Cells(COL_NUMBER).Value = IIf(IsDBNull(Rs.Fields("コード").Value), "", Rs.Fields("コード").Value)
                            row.Cells(COL_MEMO).Value = IIf(IsDBNull(Rs.Fields("説明").Value), "", Rs.Fields("説明").Value)
                            row.Cells(COL_KANA).Value = IIf(IsDBNull(Rs.Fields("フリガナ").Value), "", Rs.Fields("フリガナ").Value)
                            .Rows.Add(row)

                            Rs.MoveNext()
                        Loop
                    End If
                Finally
                    Rs.Close()
                End Try
            Finally
                .ResumeLayout()
            End Try

        End With
    End Sub

    'GridFlexの見出しのキャプチャを設定
    Private Sub SetGridCaption()
        With Me.grdShiwake
            .SuspendLayout()
            Try
                .Columns.Clear()

                Dim Column As DataGridViewColumn

                'No.
                With .Columns
                    ' Columns are added in the order 0, 1, 2 so their positions match COL_NUMBER,
                    ' COL_MEMO and COL_KANA.
                    Column = New DataGridViewTextBoxColumn
                    Column.HeaderText = "No."
                    Column.Width = 40
                    Column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    .Add(Column)

                    Column = New DataGridViewTextBoxColumn
                    Column.HeaderText = "説     明"
                    Column.Width = 420
                    .Add(Column)

                    Column = New DataGridViewTextBoxColumn
                    Column.HeaderText = ""
                    Column.Visible = False
                    .Add(Column)

                End With

            Finally
                .ResumeLayout()
            End Try
            ' Set before ViewFlexGrid adds rows, so every row it creates uses this height.
            .RowTemplate.Height = 20
        End With

    End Sub

    Private Sub grdShiwake_DblClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles grdShiwake.DoubleClick
        With Me.grdShiwake
            If .CurrentRow Is Nothing Then Exit Sub
            ' Copying the code into lblCode makes comAddNew_Click take the overwrite path, because
            ' it no longer equals NewCode.
            lblCode.Text = CType(.Item(COL_NUMBER, .CurrentRow.Index).Value, String)
            txtSetumei.Text = CType(.Item(COL_MEMO, .CurrentRow.Index).Value, String)
            txtFurigana.Text = CType(.Item(COL_KANA, .CurrentRow.Index).Value, String)
        End With
    End Sub

    ''' <summary>
    ''' Only the code is kept; it must be set before the form's Load handler runs, which displays it
    ''' in lblCode.
    ''' </summary>
    Public Sub ShowHandler(ByVal OwnerForm As Form, ByRef SendNewCode As Integer)
        NewCode = SendNewCode
    End Sub

    Private Sub optKana_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _optKana_1.CheckedChanged, _optKana_10.CheckedChanged, _optKana_2.CheckedChanged, _optKana_3.CheckedChanged, _optKana_4.CheckedChanged, _optKana_5.CheckedChanged, _optKana_6.CheckedChanged, _optKana_7.CheckedChanged, _optKana_8.CheckedChanged, _optKana_9.CheckedChanged, _optKana_0.CheckedChanged
        With CType(sender, RadioButton)
            ' Every option button fires this handler, both the one losing the check and the one
            ' gaining it; only the newly checked one is highlighted and triggers a grid reload, so
            ' the list is loaded once per change.
            If .Checked = True Then
                .BackColor = System.Drawing.Color.SteelBlue
                .ForeColor = System.Drawing.Color.White
                ViewFlexGrid()
            Else
                .BackColor = System.Drawing.SystemColors.Control
                .ForeColor = System.Drawing.SystemColors.ControlText
            End If
        End With
    End Sub

    Private Sub optPriceEnt_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _optPriceEnt_0.KeyPress, _optPriceEnt_1.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Enter (13) is turned into a Tab keystroke to move focus to the next control, and the
        ' original key is swallowed through Handled.
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub


    Private Sub txtFurigana_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtFurigana.KeyPress
        ' Same Enter-to-Tab handling as the price options, letting the user move from the kana
        ' field by pressing Enter.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtSetumei_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSetumei.KeyPress
        ' Same Enter-to-Tab handling, so Enter in the description moves on instead of being typed
        ' into the text.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub frmIpt_Shiwake_Ent_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' The explicit ViewFlexGrid call fills the grid even when this option was already checked,
        ' in which case no CheckedChanged event fires.
        _optKana_0.Checked = True
        ViewFlexGrid()
    End Sub

    Private Sub frmIpt_Shiwake_Ent_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Move
        ' When the owner is the voucher form, its framDenpyou is refreshed on every move so it is
        ' redrawn while this form slides over it.
        If Me.Owner Is Nothing = False Then
            If Me.Owner.Name = "frmIpt_Denpyo" Then
                Dim frmA As frmIpt_Denpyo
                frmA = Me.Owner
                frmA.framDenpyou.Refresh()
            End If
        End If
    End Sub

End Class
