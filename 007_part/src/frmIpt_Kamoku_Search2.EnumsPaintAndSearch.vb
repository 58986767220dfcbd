' Holds the option enums, border painting, key and focus handling, and the name-matching test for
' this search form. When the form is shown, OpenMode decides which optKamokuType and group option
' buttons start checked or disabled. ViewKamokuList and ListSetFocus then run, and the first
' ListView1 row is selected before IsFormLoaded becomes True. Escape is routed to comClose, and
' moving the form repaints the owner's framDenpyou when the owner is frmIpt_Denpyo. txtSearchStr
' turns SearchFlg on and off with its focus, and KamokuSearch reports whether typed text occurs
' inside a name, ignoring whitespace and retrying with narrow and wide forms.
Partial Friend Class frmIpt_Kamoku_Search2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The members have no explicit values, so they count up from 0; the blank line does not skip a
    ''' number, and KURIKOSI_KATUDOU is 6.
    ''' </summary>
    Private Enum enumJigyoType
        JIGYOU_KATUDOU_INCOME   '// 事業活動計算内 事業活動/収入
        JIGYOU_KATUDOU_PAY      '// 事業活動計算内 事業活動/支出
        JIGYOU_KATUDOU_GAI_INCOME   '// 事業活動計算内 事業活動外/収入
        JIGYOU_KATUDOU_GAI_PAY      '// 事業活動計算内 事業活動外/支出
        TOKUBETU_INCOME '// 事業活動計算外 特別増減 収入
        TOKUBETU_PAY    '// 事業活動計算外 特別増減 支出

        KURIKOSI_KATUDOU    '// 事業活動繰越勘定科目内 事業活動繰越
    End Enum
    Private Enum enumSyubetuType
        SYUBETU_KANJYOU
        SYUBETU_HOJYO
        SYUBETU_HOHOJYO
    End Enum
    Private Enum enumSyusiType
        KEIJYOU_KATUDOU_INCOME
        KEIJYOU_KATUDOU_PAY
        SISETU_SEIBI_INCOME
        SISETU_SEIBI_PAY
        ZAIMU_KATUDOU_INCOME
        ZAIMU_KATUDOU_PAY
    End Enum
    Private Enum enumSyuukeiType
        SISAN_NO_BU
        HUSAI_NO_BU
        MIBARAI_NO_BU
        JYUN_SISAN_NO_BU
        ETC_NO_BU
    End Enum
    ''' <summary>
    ''' ViewMode: 0 input (the search panel shown), 1 check (hidden).
    ''' </summary>
    Private Enum enumViewMode
        FORM_VIEWMODE = 0
        FORM_VIEWMODE_CHK = 1
    End Enum
    Private Enum enumKamokuType
        KAMOKU_TAISYAKU
        KAMOKU_SYUUSI
        KAMOKU_JIGYOU
    End Enum

    ''' <summary>
    ''' NON (0) matches no branch, so nothing is preselected.
    ''' </summary>
    Public Enum enumOpenMode
        NON = 0
        ''' <summary>
        ''' The Shown handler tests values 1 to 4 one by one; any other value leaves the option
        ''' buttons as the designer set them.
        ''' </summary>
        TAISYAKU_SHISAN = 1
        TAISYAKU_FUSAI = 2
        TAISYAKU_MIBARAI = 3
        JIGYO_HIYO = 4
    End Enum

    Private Sub Frame2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelTop.Paint
        ' sender is typed Object, so ClientRectangle is resolved late-bound at run time. A flat
        ' border is drawn over the control's whole client area on each repaint.
        ControlPaint.DrawBorder3D(e.Graphics, sender.ClientRectangle, System.Windows.Forms.Border3DStyle.Flat, System.Windows.Forms.Border3DSide.Middle)
    End Sub

    ''' <summary>
    ''' This draws the same border as Frame2_Paint, and so do the FrameKana and _Frame1_n handlers
    ''' below.
    ''' </summary>
    Private Sub Frame3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ControlPaint.DrawBorder3D(e.Graphics, sender.ClientRectangle, System.Windows.Forms.Border3DStyle.Flat, System.Windows.Forms.Border3DSide.Middle)
    End Sub

    Private Sub Frame4_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ControlPaint.DrawBorder3D(e.Graphics, sender.ClientRectangle, System.Windows.Forms.Border3DStyle.Flat, System.Windows.Forms.Border3DSide.Middle)
    End Sub

    Private Sub FrameKana_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ControlPaint.DrawBorder3D(e.Graphics, sender.ClientRectangle, System.Windows.Forms.Border3DStyle.Flat, System.Windows.Forms.Border3DSide.Middle)
    End Sub


    Private Sub _Frame1_0_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ControlPaint.DrawBorder3D(e.Graphics, sender.ClientRectangle, System.Windows.Forms.Border3DStyle.Flat, System.Windows.Forms.Border3DSide.Middle)
    End Sub

    Private Sub _Frame1_1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ControlPaint.DrawBorder3D(e.Graphics, sender.ClientRectangle, System.Windows.Forms.Border3DStyle.Flat, System.Windows.Forms.Border3DSide.Middle)
    End Sub

    Private Sub _Frame1_2_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ControlPaint.DrawBorder3D(e.Graphics, sender.ClientRectangle, System.Windows.Forms.Border3DStyle.Flat, System.Windows.Forms.Border3DSide.Middle)
    End Sub

    Private Sub _Frame1_3_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ControlPaint.DrawBorder3D(e.Graphics, sender.ClientRectangle, System.Windows.Forms.Border3DStyle.Flat, System.Windows.Forms.Border3DSide.Middle)
    End Sub


    Private Sub _Frame1_4_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ControlPaint.DrawBorder3D(e.Graphics, sender.ClientRectangle, System.Windows.Forms.Border3DStyle.Flat, System.Windows.Forms.Border3DSide.Middle)
    End Sub

    Private Sub _Frame1_5_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ControlPaint.DrawBorder3D(e.Graphics, sender.ClientRectangle, System.Windows.Forms.Border3DStyle.Flat, System.Windows.Forms.Border3DSide.Middle)
    End Sub

    Private Sub _Frame1_6_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ControlPaint.DrawBorder3D(e.Graphics, sender.ClientRectangle, System.Windows.Forms.Border3DStyle.Flat, System.Windows.Forms.Border3DSide.Middle)
    End Sub

    Private Sub _Frame1_7_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ControlPaint.DrawBorder3D(e.Graphics, sender.ClientRectangle, System.Windows.Forms.Border3DStyle.Flat, System.Windows.Forms.Border3DSide.Middle)
    End Sub

    Private Sub _Frame1_8_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        ControlPaint.DrawBorder3D(e.Graphics, sender.ClientRectangle, System.Windows.Forms.Border3DStyle.Flat, System.Windows.Forms.Border3DSide.Middle)
    End Sub

    Private Sub frmIpt_Kamoku_Search2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

        If e.KeyChar = ChrW(System.Windows.Forms.Keys.Escape) Then  '//キーが押されたとき
            '入力キャンセル
            e.Handled = True
            ' Handled is set first so the Escape character is not processed further. PerformClick
            ' then runs comClose's Click handler as if the button had been pressed.
            comClose.PerformClick()
        End If
    End Sub

    Private Sub frmIpt_Kamoku_Search2_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown

        Try
            ' Shown runs once, after the form first appears, so these choices override the
            ' designer defaults. The Try has no Catch, so an exception here still propagates.
            If OpenMode = enumOpenMode.TAISYAKU_SHISAN Then
                optKamokuType_BS.Checked = True
                _optTaisyaku_0.Checked = True
            ElseIf OpenMode = enumOpenMode.TAISYAKU_FUSAI Then
                optKamokuType_BS.Checked = True
                _optTaisyaku_1.Checked = True

            ElseIf OpenMode = enumOpenMode.TAISYAKU_MIBARAI Then
                ' Disabling optKamokuType_PL, chkSikinKamoku and every other _optTaisyaku button
                ' (0, 1 and 3 to 7) locks the search to the _optTaisyaku_2 group.
                optKamokuType_BS.Checked = True
                optKamokuType_PL.Enabled = False
                chkSikinKamoku.Enabled = False
                _optTaisyaku_2.Checked = True
                _optTaisyaku_0.Enabled = False
                _optTaisyaku_1.Enabled = False
                _optTaisyaku_3.Enabled = False
                _optTaisyaku_4.Enabled = False
                _optTaisyaku_5.Enabled = False
                _optTaisyaku_6.Enabled = False
                _optTaisyaku_7.Enabled = False
            ElseIf OpenMode = enumOpenMode.JIGYO_HIYO Then
                optKamokuType_PL.Checked = True
                ' In this mode the BS option stays enabled, so the user can still switch away from
                ' PL; only chkSikinKamoku is locked.
                optKamokuType_BS.Enabled = True
                chkSikinKamoku.Enabled = False
                _optJigyou_1.Checked = True
            End If
        Finally
        End Try
        ' The list is filled after the option states above are set, whatever OpenMode held.
        Call ViewKamokuList()
        Call ListSetFocus()
        ' The count check matters because Items(0) would throw on an empty list.
        If ListView1.Items.Count > 0 Then
            ListView1.Items(0).Selected = True
            ListView1.Select()
        End If

        ' The flag is set only after setup and the list fill have finished; until then it keeps
        ' its earlier value.
        IsFormLoaded = True

    End Sub

    Private Sub frmIpt_Kamoku_Search2_Move(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Move
        ' The owner is matched by its Name string before the CType cast, so an owner with any
        ' other name is ignored.
        If Not Owner Is Nothing Then
            If Owner.Name = "frmIpt_Denpyo" Then
                Dim frmMain As frmIpt_Denpyo
                frmMain = CType(Me.Owner, frmIpt_Denpyo)
                frmMain.framDenpyou.Refresh()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True when TextKamoku, with whitespace removed, occurs anywhere in kamokuName, with
    ''' whitespace removed. An empty kamokuName gives False. An empty TextKamoku gives True, because
    ''' IndexOf("") returns 0. Neither ByRef argument is reassigned.
    ''' </summary>
    Private Function KamokuSearch(ByRef kamokuName As String, ByRef TextKamoku As String) As Boolean
        KamokuSearch = False

        If kamokuName = "" Then Exit Function
        Dim wkKamoku1 As String
        Dim wkKamoku2 As String

        ' The \s pattern removes inner spaces as well as outer ones. "ABC 123" becomes "ABC123",
        ' so spacing differences never block a match.
        wkKamoku1 = System.Text.RegularExpressions.Regex.Replace(Trim(kamokuName), "\s", "")
        wkKamoku2 = System.Text.RegularExpressions.Regex.Replace(Trim(TextKamoku), "\s", "")
        If wkKamoku1.IndexOf(Trim(wkKamoku2)) > -1 Then '//第一引数が第二引数と一致するか調べる
            KamokuSearch = True
        Else
            ' The first retry converts the text to narrow characters. Example: with the name
            ' "ABC123", the full-width text "ＢＣ１" fails the first test, becomes "BC1" here, and
            ' then matches.
            wkKamoku2 = StrConv(wkKamoku2, VbStrConv.Narrow)
            If wkKamoku1.IndexOf(Trim(wkKamoku2)) > -1 Then '//第一引数が第二引数と一致するか調べる
                KamokuSearch = True
            Else
                ' The last retry turns the narrowed text into full-width characters, which covers
                ' names stored in full width while the text was typed narrow.
                wkKamoku2 = StrConv(wkKamoku2, VbStrConv.Wide)
                If wkKamoku1.IndexOf(Trim(wkKamoku2)) > -1 Then '//第一引数が第二引数と一致するか調べる
                    KamokuSearch = True
                End If
            End If
        End If

        Exit Function
    End Function



    Private Sub txtSearchStr_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtSearchStr.KeyPress

    End Sub

    Private Sub txtSearchStr_Enter_1(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearchStr.Enter
        ' SearchFlg is True only while txtSearchStr has focus; the Leave handler clears it.
        SearchFlg = True
    End Sub

    Private Sub txtSearchStr_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtSearchStr.Leave
        SearchFlg = False
    End Sub

End Class
