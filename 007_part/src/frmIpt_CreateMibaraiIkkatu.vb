' Collects a slip-creation date and then runs slip creation or printing through a CrossTabulation
' instance. On load the date boxes are filled from OperateYear, OperateMonth and today's day. The
' CrossTabulation object is created at the same time and given references to this form, the three
' date boxes, the status label and the progress bar, so it must exist before either button is
' used. The execute handler checks the typed date against the operating month, a
' MibaraiMeisaiCheckClass check and the April-to-March fiscal year, then asks for confirmation.
' Key handlers keep the date boxes to digits and select their text when entered.
Partial Public Class frmIpt_CreateMibaraiIkkatu
    ''' <summary>
    ''' Added as the last line of the confirmation prompt in cmdExec_Click.
    ''' </summary>
    Private Const MESSAGE_CAUTION As String = "実行後は追加・編集はできません。"

    '---------------------------------------------------------------------------
    ' インスタンス変数(依存関係)
    '---------------------------------------------------------------------------
    Private _crossTabulationClass As CrossTabulation
    ''' <summary>
    ''' Created with the form; only IsMoreOprtYM is used, as the second date check before slip
    ''' creation.
    ''' </summary>
    Private _chk As New MibaraiMeisaiCheckClass

    '未払一括フォームロード
    Private Sub frmIpt_CreateMibaraiIkkatu_Load(ByVal sender As Object, _
                                                ByVal e As System.EventArgs) Handles MyBase.Load

        ' Must run before any button handler, because it creates the CrossTabulation instance that
        ' cmdExec_Click and cmdPrint_Click call.
        Call IniMibaraiCrossTabulation()

    End Sub

    '伝票作成実行ボタン押下
    Private Sub cmdExec_Click(ByVal sender As Object, _
                              ByVal e As System.EventArgs) _
               Handles cmdExec.Click
        Dim MsgKind As String
        Dim Msg As String
        Dim NewDenpyoDate As DateTime
        Dim msgCreateMib As String

        Dim yyyymmFrom As Integer
        Dim yyyymmTo As Integer

        Dim yyyymm As Integer
        Dim year As Integer
        Dim month As Integer
        Dim day As Integer

        Try
            ' The fiscal year runs April to March. With OperateYear 2024 and OperateMonth 2 the
            ' range is 202304 to 202403; with OperateMonth 5 it is 202404 to 202503.
            If OperateMonth >= 1 AndAlso OperateMonth <= 3 Then
                yyyymmFrom = (OperateYear - 1) * 100 + 4
                yyyymmTo = OperateYear * 100 + 3
            Else
                yyyymmFrom = OperateYear * 100 + 4
                yyyymmTo = (OperateYear + 1) * 100 + 3
            End If

            'フォーム画面の値を取得
            year = Integer.Parse(Me.txtYear.Text)
            ' If any box is empty or not a number, Integer.Parse throws before NewDenpyoDate is
            ' set, so the first Catch shows the invalid-date message.
            month = Integer.Parse(Me.txtMonth.Text)
            day = Integer.Parse(Me.txtDay.Text)

            ' Requires a four-digit year. For example, 2024 and 5 give 202405, which is six
            ' digits, while 24 and 5 give 2405 and go to the "enter a Western year" branch.
            Dim pymmdd As Integer = year * 100 + month

            '入力年月が６桁かチェック
            If pymmdd.ToString.Length = 6 Then

                ' Throws for an impossible date such as month 13 or 31 February. NewDenpyoDate is
                ' still MinValue then, so the filtered Catch below reports it.
                NewDenpyoDate = New DateTime(year, month, day)
                ' Equal to year * 100 + month, because the date was built from those values.
                yyyymm = NewDenpyoDate.Year * 100 + NewDenpyoDate.Month

                '既に締め済みかどうかチェック
                If yyyymm < OperateYear * 100 + OperateMonth Then

                    Me.txtYear.Focus()

                    Msg = "伝票作成日は処理年月以前のため伝票作成を実行することはできません。"

                    MessageBox.Show(Me, Msg, Me.Text, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)

                ElseIf _chk.IsMoreOprtYM(yyyymm) Then
                    ' Each rejection puts focus back on the year box and leaves the form open for
                    ' another try.
                    Me.txtYear.Focus()
                    Msg = "伝票作成日は未払年月以前のため伝票作成を実行することはできません。"
                    MessageBox.Show(Me, Msg, Me.Text, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)

                    'From～Toの範囲外の場合
                ElseIf yyyymmFrom > year * 100 + month Or _
                         yyyymmTo < year * 100 + month Then

                    ' Checked after the two month checks, so a date in the current or a later
                    ' month can still fail here if it is past March of the fiscal year.
                    Me.txtYear.Focus()

                    Msg = "伝票作成日は年度内で設定してください。"

                    MessageBox.Show(Me, Msg, Me.Text, _
                                    MessageBoxButtons.OK, MessageBoxIcon.Error)

                Else
                    ' The prefix text comes from CrossTabulation and is placed before the
                    ' formatted date and the caution line.
                    msgCreateMib = _crossTabulationClass.GetMsgCreateMib()
                    MsgKind = msgCreateMib _
                        & NewDenpyoDate.Year _
                        & "年" & NewDenpyoDate.Month & "月" _
                        & NewDenpyoDate.Day & "日で伝票作成を実行します。" & vbCr _
                        & "よろしいですか？" & vbCr & MESSAGE_CAUTION

                    ' Button2 makes No the default, so pressing Enter does not start creation.
                    If MessageBox.Show(MsgKind, Me.Text, _
                                       MessageBoxButtons.YesNo, _
                                       MessageBoxIcon.Question, _
                                       MessageBoxDefaultButton.Button2) = DialogResult.Yes Then
                        ' Lets pending paint messages run before the long ResistShiwakeDenpyo
                        ' call.
                        System.Windows.Forms.Application.DoEvents()
                        If _crossTabulationClass.ResistShiwakeDenpyo Then
                            MessageBox.Show(Me, "伝票作成は正常に作成されました。", Me.Text, _
                                            MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                        ' Runs after any Yes answer, whether or not ResistShiwakeDenpyo returned
                        ' True.
                        Me.Close()
                    End If

                End If

            Else
                Me.txtYear.Focus()
                Msg = "伝票作成日は西暦で入力してください。"
                MessageBox.Show(Me, Msg, Me.Text, _
                                MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If

        Catch ex As Exception When NewDenpyoDate = DateTime.MinValue
            ' Reached only while NewDenpyoDate is unset, meaning a parse or DateTime construction
            ' failure. Later exceptions go to the general Catch.
            Me.txtYear.Focus()
            Msg = "伝票作成日が不正です、伝票作成を実行することはできません。"
            MessageBox.Show(Me, Msg, Me.Text, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)

        Catch ex As Exception
            MessageBox.Show(Me, ex.Message, Me.Text, _
                            MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Sub

    '閉じるボタン押下
    Private Sub comClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles comClose.Click

        Me.Close()

    End Sub

    '月次一括未払伝票の印刷
    Private Sub cmdPrint_Click(ByVal sender As Object, _
                              ByVal e As System.EventArgs) _
               Handles cmdPrint.Click

        ' CrossTabulation holds references to the label and progress bar, so it can update them
        ' while printing.
        Me.Cursor = Cursors.WaitCursor

        Me.lblNowCalcu.Visible = True
        Me.ProgressBar1.Visible = True
        Me.ProgressBar1.Value = 0
        Me.lblNowCalcu.Text = "集計中です．．．"
        System.Windows.Forms.Application.DoEvents()

        Try
            _crossTabulationClass.PrintMibaraiDenpyo()

        Finally
            ' The Finally block clears the status even if printing throws. The label stays visible
            ' with empty text.
            Me.lblNowCalcu.Text = ""
            Me.ProgressBar1.Visible = False

            Me.Cursor = Cursors.Default

        End Try

    End Sub

    '未払一括伝票作成フォームの初期化
    Private Sub IniMibaraiCrossTabulation()

        '操作年月
        Me.txtYear.Text = OperateYear.ToString '年
        ' The day comes from today's date, so together with the operating year and month it can
        ' form an invalid date such as 31 in a 30-day month.
        Me.txtMonth.Text = OperateMonth.ToString '月
        Me.txtDay.Text = DateAndTime.Today.Day.ToString '日

        '月次一括未払集計処理インスタンス生成
        _crossTabulationClass = New CrossTabulation

        ' Hands over the form's own controls so CrossTabulation can read the date and report
        ' progress.
        Me._crossTabulationClass.FormThis = Me
        Me._crossTabulationClass.TxtYear = Me.txtYear
        Me._crossTabulationClass.TxtMonth = Me.txtMonth
        Me._crossTabulationClass.TxtDay = Me.txtDay
        Me._crossTabulationClass.LblNowCalcu = Me.lblNowCalcu
        Me._crossTabulationClass.ProgressBar1 = Me.ProgressBar1
    End Sub

    ''' <summary>
    ''' Shared digit filter for the three date boxes. Enter moves focus to the next control, and
    ''' only 0 to 9 and Backspace (8) are let through.
    ''' </summary>
    Private Sub KeyPressNumber(ByVal eventSender As System.Object, _
                               ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs)

        Dim KeyAscii As Integer

        KeyAscii = Asc(EventArgs.KeyChar)
        If KeyAscii = 13 Then
            Dim nextControl As Control = Me.GetNextControl(CType(eventSender, Control), True)
            If nextControl IsNot Nothing Then
                nextControl.Focus()
            End If
            ' Zeroing here makes the Enter key go through the rejection path below, so it is
            ' swallowed instead of typed.
            KeyAscii = 0
        End If
        If (Not (48 <= KeyAscii And KeyAscii <= 57)) And _
           (Not (KeyAscii = System.Windows.Forms.Keys.Back)) Then
            KeyAscii = 0
        End If

        ' Rejected keys become Chr(0) and are marked Handled, so the TextBox ignores them.
        EventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            EventArgs.Handled = True
        End If

    End Sub
    Private Sub txtYear_KeyPress(ByVal sender As Object, _
                                 ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                 Handles txtYear.KeyPress

        KeyPressNumber(sender, e)

    End Sub

    Private Sub txtMonth_KeyPress(ByVal sender As Object, _
                                  ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                  Handles txtMonth.KeyPress

        KeyPressNumber(sender, e)

    End Sub

    Private Sub txtDay_KeyPress(ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                                Handles txtDay.KeyPress

        KeyPressNumber(sender, e)

    End Sub

    Private Sub txtYear_Enter(ByVal sender As Object, _
                              ByVal e As System.EventArgs) _
                              Handles txtYear.Enter

        SelectionTxt()

    End Sub

    Private Sub txtMonth_Enter(ByVal sender As Object, _
                               ByVal e As System.EventArgs) _
                               Handles txtMonth.Enter

        Me.txtMonth.SelectAll()

    End Sub

    Private Sub txtDay_Enter(ByVal sender As Object, _
                             ByVal e As System.EventArgs) _
                             Handles txtDay.Enter
        Me.txtDay.SelectAll()

    End Sub

    Private Sub SelectionTxt()

        Me.txtYear.SelectionStart = 0
        ' Selects the whole year text, the same effect as the SelectAll used for the month and day
        ' boxes.
        Me.txtYear.SelectionLength = Len(txtYear.Text)

    End Sub

    ''' <summary>
    ''' Puts focus on the year box once the form is displayed; doing it in Load would be too early.
    ''' </summary>
    Private Sub frmIpt_CreateMibaraiIkkatu_Shown(ByVal sender As Object, _
                                                 ByVal e As System.EventArgs) _
                                                 Handles MyBase.Shown

        '年月フォーカスセット
        Me.txtYear.Focus()

    End Sub
End Class
