' Handles input events for a judgment entry form and records its use with the ClassLoging log
' class. The month and day boxes accept only digits and backspace, and Enter moves focus to the
' next control. The scroll bars pass their final position to their change routines. Changing a
' date picker or display option rebuilds the list view. Selecting a list item shows the slip whose
' number is in that item's name. When the form is shown, a log check chooses read-only or editable
' mode, and closing the form resets the same log entry.
Partial Friend Class frmIpt_Judgment
	Inherits System.Windows.Forms.Form

	
    Private Sub txtMonth_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtMonth.KeyPress
        ' Enter (13) is sent on as a Tab press and then dropped. After that, only digits (48–57)
        ' and backspace (8) survive. For example, "a" (97) becomes 0.
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        '１個のテキストボックスのみ対象の時は下記
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        End If
        If KeyAscii < 48 Or 57 < KeyAscii Then
            If KeyAscii <> 8 Then KeyAscii = 0
        End If
        ' Writing back Chr(0) and setting Handled stops the box from inserting the rejected key.
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
	
	
    ''' <summary>
    ''' Applies the same Enter-to-Tab and digits-or-backspace filter as the month box.
    ''' </summary>
    Private Sub txtDay_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtDay.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        '１個のテキストボックスのみ対象の時は下記
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        End If
        If KeyAscii < 48 Or 57 < KeyAscii Then
            If KeyAscii <> 8 Then KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
	
    Private Sub HScroll1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles HScroll1.Scroll
        Select Case eventArgs.Type
            Case System.Windows.Forms.ScrollEventType.EndScroll
                ' The value is forwarded only on EndScroll, so the change routine runs once when
                ' the thumb is released, not for every step.
                Call HScroll1_Change(eventArgs.NewValue)
        End Select
    End Sub
	
    Private Sub VScroll1_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles VScroll1.Scroll
        Select Case eventArgs.Type
            Case System.Windows.Forms.ScrollEventType.EndScroll
                Call VScroll1_Change(eventArgs.NewValue)
        End Select
    End Sub
	
    Private Sub VScroll2_Scroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles VScroll2.Scroll
        Select Case eventArgs.Type
            Case System.Windows.Forms.ScrollEventType.EndScroll
                ' One is subtracted first, so a scroll value of 1 reaches VScroll2_Change as 0.
                Call VScroll2_Change(eventArgs.NewValue - 1)
        End Select
    End Sub
	
    Private Sub ListView1_ItemCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.ItemCheckEventArgs) Handles ListView1.ItemCheck
        Dim BangoNum As String
        BangoNum = ""
        ND_Index = e.Index
        If IsNumeric(BangoNum) Then Call DispDenpyou(BangoNum)
    End Sub
	
    ''' <summary>
    ''' A change in either date picker rebuilds the list.
    ''' </summary>
    Private Sub DTPicker_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DTPicker2.ValueChanged, DTPicker1.ValueChanged
        Call DispListView()
    End Sub
	
    Private Sub _optDisp_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _optDisp_0.CheckedChanged
        ' The event also fires for the button being unchecked, and that call exits here.
        ' NowFormLoad stops refreshes while the form loads. Together these give one refresh per
        ' option switch.
        If _optDisp_0.Checked = False Then Exit Sub
        If NowFormLoad = False Then
            Call DispListView()
        End If
    End Sub
	
    Private Sub _optDisp_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _optDisp_1.CheckedChanged
        If _optDisp_1.Checked = False Then Exit Sub
        If NowFormLoad = False Then
            Call DispListView()
        End If
    End Sub
	
    Private Sub _optDisp_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _optDisp_2.CheckedChanged
        If _optDisp_2.Checked = False Then Exit Sub
        If NowFormLoad = False Then
            Call DispListView()
        End If
    End Sub
	
    Private Sub ListView1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        '伝票選択の時起動
        Dim itmx As Integer
        Dim BangoNum As String
        BangoNum = ""
        With ListView1
            .BeginUpdate()
            Try
                ' Only the first selected item is used; the loop stops as soon as it finds one.
                For itmx = 0 To .Items.Count - 1
                    If .Items.Item(itmx).Selected = True Then
                        ND_Index = .Items.Item(itmx).Index
                        '制度現場券判定の入力番号を取得
                        BangoNum = Mid(.Items.Item(itmx).Name, 6)
                        Exit For
                    End If
                Next
            Finally
                ' EndUpdate sits in Finally so the list repaints again even if the scan throws.
                .EndUpdate()
            End Try
        End With
        ' With no selection the number stays "", which is not numeric, so no slip is shown.
        If IsNumeric(BangoNum) Then Call DispDenpyou(BangoNum)
	End Sub
	
	
	 ' 機能：ログクラスを初期化し、現在のユーザーがログインするか否か調べる
     ' 返り：bool   ログインOK    :true
     '             ログインNG    :false
	Private Function SetLogging() As Boolean
        Dim log As ClassLoging
        Dim ProcNum As Integer
        Dim ResultLog As Boolean
        '初期化
        SetLogging = True
        log = New ClassLoging
        'システム情報のセット
        ProcNum = 3    '現場券発行入力
        ' The process number is 3, or 1003 when the next database is selected, so each database
        ' has its own log entry.
        If DBSelectStatus = enumDBSelect.NextDB Then ProcNum = ProcNum + 1000
        'ログインしているか否か調べる
        ResultLog = log.CheckLog(ProcNum, BusinessType, -1)
        ' A True result puts the form in read-only mode. It disables the add and register buttons,
        ' shows the label, warns the user and makes the function return False.
        If ResultLog = True Then
            '初期値として読み込み
            UseAccount = True  '読み込み専用:Ｔ 登録OK:F
            comAddNew.Enabled = False
            comToroku.Enabled = False
            LabelUseAccount.Visible = True
            '最大使用人数を越している場合（使用できない）
            Dim result = MessageBox.Show(Me, BusinessName & "は他のコンピュータで使用中のため登録をすることはできません。" & vbNewLine _
                                  & "読み取り専用で開きます。", _
                               Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' DoEvents lets the form repaint after the message box closes.
            System.Windows.Forms.Application.DoEvents()
            SetLogging = False
        Else
            '読み込み専用でない場合
            LabelUseAccount.Visible = False
            comAddNew.Enabled = True
            comToroku.Enabled = True
        End If
        'ログインフラグを設定する
        log.SetLog(ProcNum, BusinessType, -1)
    End Function

    Private Sub frmIpt_Judgment_Shown(sender As Object, e As System.EventArgs) Handles Me.Shown
        ' The return value is ignored; only the button and label states set inside the function
        ' matter.
        SetLogging()
    End Sub

    Private Sub frmIpt_Judgment_FormClosed(sender As Object, e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        '初期化
        Dim log As ClassLoging
        Dim ProcNum As Integer
        log = New ClassLoging
        'システム情報のセット
        ProcNum = 3    '現場券発行入力
        ' The process number is worked out the same way as in SetLogging, so the reset targets the
        ' entry that was set when the form was shown.
        If DBSelectStatus = enumDBSelect.NextDB Then ProcNum = ProcNum + 1000
        '次期科目に一回替えないとログが解除できない不具合対応'17/09/08
        log.ResetLog(ProcNum, -1, -1)

    End Sub
End Class
