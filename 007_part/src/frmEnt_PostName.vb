' Edits five post names kept in the PostName section of Zaimu.INI in the data folder, under keys
' Post1 to Post5, with one key per text box from _txtPost_0 to _txtPost_4. Load clears the boxes
' and fills them from the file. OK trims and checks each box in turn, writes it back before moving
' to the next box, then closes the form. Cancel closes the form, but first offers to run the OK
' path when EditFlag is set. Enter moves to the next box like Tab, other keys go through a shared
' length filter, and entering a box selects its text.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Friend Class frmEnt_PostName
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set to False after loading and after a full save; Cancel reads it to decide whether to offer
    ''' saving.
    ''' </summary>
    Dim EditFlag As Boolean

    Private Sub comCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comCancel.Click

        Dim answer As Object
        If EditFlag = True Then

            answer = MsgBox("内容は変更されています。保存しますか？", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo)

            If answer = MsgBoxResult.Yes Then
                ' Calls the OK handler directly. If its length check fails, it exits early without
                ' closing, but Me.Close below still runs, so the form closes with the remaining
                ' boxes unsaved.
                comOk_Click(comOk, New System.EventArgs())
            End If
        End If

        Me.Close()
    End Sub

    Private Sub comOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comOk.Click

        Dim i As Short
        Dim ret As Short
        Dim pstr As String = ""
        pstr = ""
        ' i serves both as the key suffix and as the box selector, so box _txtPost_(i-1) maps to
        ' key Post i; for example, i = 3 reads _txtPost_2 and writes key Post3.
        For i = 1 To 5
            Select Case i
                Case 1
                    pstr = Trim(_txtPost_0.Text)
                Case 2
                    pstr = Trim(_txtPost_1.Text)
                Case 3
                    pstr = Trim(_txtPost_2.Text)
                Case 4
                    pstr = Trim(_txtPost_3.Text)
                Case 5
                    pstr = Trim(_txtPost_4.Text)
            End Select

            '入力チェック
            If Len(pstr) > 6 Then
                ' The limit is measured after Trim, so "  ABCDEFG " counts as 7 and is rejected,
                ' while "ABCDEF" passes. Boxes checked on earlier passes have already been written
                ' to the file and keep those values.
                MsgBox("入力文字列が長すぎます。", MsgBoxStyle.Critical)
                Select Case i
                    Case 1
                        _txtPost_0.Focus()
                        _txtPost_0.SelectionStart = 0
                        _txtPost_0.SelectionLength = Len(_txtPost_0.Text)
                    Case 2
                        _txtPost_1.Focus()
                        _txtPost_1.SelectionStart = 0
                        _txtPost_1.SelectionLength = Len(_txtPost_1.Text)
                    Case 3
                        _txtPost_2.Focus()
                        _txtPost_2.SelectionStart = 0
                        _txtPost_2.SelectionLength = Len(_txtPost_2.Text)
                    Case 4
                        _txtPost_3.Focus()
                        _txtPost_3.SelectionStart = 0
                        _txtPost_3.SelectionLength = Len(_txtPost_3.Text)
                    Case 5
                        _txtPost_4.Focus()
                        _txtPost_4.SelectionStart = 0
                        _txtPost_4.SelectionLength = Len(_txtPost_4.Text)
                End Select
                ' Leaves without clearing EditFlag or closing, so the user can correct the
                ' selected box and press OK again.
                Exit Sub
            End If

            ' Each box is written as soon as it passes the check; ret is not examined.
            ret = PutiniFile("PostName", "Post" & i, Data_Folder & "\Zaimu.INI", pstr)

        Next i

        EditFlag = False

        ' Reached only after all five keys have been written.
        Me.Close()
    End Sub

    Private Sub frmEnt_PostName_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        ' Runs on every activation, so returning to the form always puts the cursor back in the
        ' first box.
        _txtPost_0.Focus()
    End Sub

    Private Sub frmEnt_PostName_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim pstr As String = ""
        Dim ret As Short
        Dim i As Short

        pstr = ""
        Call ClearText()

        For i = 1 To 5
            ' pstr is reused on every pass, and whatever GetiniFile leaves in it is trimmed into
            ' box _txtPost_(i-1).
            ret = GetiniFile("PostName", "Post" & i, Data_Folder & "\Zaimu.INI", pstr)
            Select Case i
                Case 1
                    _txtPost_0.Text = Trim(pstr)
                Case 2
                    _txtPost_1.Text = Trim(pstr)
                Case 3
                    _txtPost_2.Text = Trim(pstr)
                Case 4
                    _txtPost_3.Text = Trim(pstr)
                Case 5
                    _txtPost_4.Text = Trim(pstr)
            End Select
        Next i

        TargetForm = Me
        TargetForm = Nothing

        ' Reset last so that filling the boxes above does not count as an edit.
        EditFlag = False
    End Sub

    Private Sub ClearText()
        _txtPost_0.Text = ""
        _txtPost_1.Text = ""
        _txtPost_2.Text = ""
        _txtPost_3.Text = ""
        _txtPost_4.Text = ""
    End Sub

    Private Sub txtPost_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

    End Sub

    Private Sub txtPost_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)

    End Sub
    Private Sub txtPost_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles _txtPost_0.KeyPress, _txtPost_1.KeyPress, _txtPost_2.KeyPress, _txtPost_3.KeyPress, _txtPost_4.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        Dim eventSender1 As System.Windows.Forms.TextBox = eventSender
        ' Enter moves focus the way Tab does; KeyAscii 0 then marks the key as handled, so no
        ' character is inserted.
        If KeyAscii = Keys.Return Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        Else
            ' The filter's return value replaces the typed key, and a return of 0 drops the key in
            ' the same way as Enter.
            KeyAscii = ClassStrings.InputMaxLength(eventSender1, KeyAscii)
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub _txtPost_0_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _txtPost_0.Enter
        ' Selecting all the text on entry lets typing replace the old name instead of appending to
        ' it.
        _txtPost_0.SelectionStart = 0
        _txtPost_0.SelectionLength = Len(_txtPost_0.Text)
    End Sub

    Private Sub _txtPost_1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _txtPost_1.Enter
        _txtPost_1.SelectionStart = 0
        _txtPost_1.SelectionLength = Len(_txtPost_1.Text)
    End Sub

    Private Sub _txtPost_2_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _txtPost_2.Enter
        _txtPost_2.SelectionStart = 0
        _txtPost_2.SelectionLength = Len(_txtPost_2.Text)
    End Sub

    Private Sub _txtPost_3_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _txtPost_3.Enter
        _txtPost_3.SelectionStart = 0
        _txtPost_3.SelectionLength = Len(_txtPost_3.Text)
    End Sub

    Private Sub _txtPost_4_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _txtPost_4.Enter
        _txtPost_4.SelectionStart = 0
        _txtPost_4.SelectionLength = Len(_txtPost_4.Text)
    End Sub

End Class
