Partial Public Class frmUser

    ''' <summary>
    ''' Every read, write and blank-out in this form goes to this one ini file. Each user lives in a
    ''' section named "User0" to "User9".
    ''' </summary>
    Private iniPath As String = Data_Folder & "\Zaimu.ini"

    ''' <summary>
    ''' These values are used both as column indexes of the ListView and as slots of the row buffer
    ''' built in GetUser. Their order must match the column order added in InitializeListView. Bikou
    ''' is the last value (5), so declaring an array with upper bound Bikou gives six elements.
    ''' </summary>
    Private Enum enumUserItem
        UserNo = 0
        UserID = UserNo + 1
        Password = UserID + 1
        UsetrType = Password + 1
        UserName = UsetrType + 1
        Bikou = UserName + 1
    End Enum

    ''' <summary>
    ''' This is set only through ViewEditMode. comEntry_Click reads it to choose between finding a
    ''' free slot and overwriting the selected slot.
    ''' </summary>
    Private EditMode As enumEditMode
    Private Enum enumEditMode
        AddNewMode
        EditMode
    End Enum


    ''' <summary>
    ''' This is the ANSI profile reader. The caller passes a pre-sized string as the return buffer.
    ''' GetiniFile passes 256 spaces and trims the result at the first null character.
    ''' </summary>
    Private Declare Function GetPrivateProfileString Lib "kernel32" Alias "GetPrivateProfileStringA" (<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpApplicationName As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpKeyName As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpDefault As String, ByVal lpReturnedString As String, ByVal nSize As Integer, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer
    ''' <summary>
    ''' This is the ANSI profile writer. It returns zero on failure, which makes PutiniFile retry.
    ''' </summary>
    Private Declare Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (<System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpApplicationName As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpKeyName As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpString As String, <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.LPStr)> ByVal lpFileName As String) As Integer

    Private Sub comClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comClose.Click
        Me.Close()
    End Sub

    Private Sub frmUser_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()        'free up the resources inorder to avoid resource leak
    End Sub


    ''' <summary>
    ''' Order matters here: the columns must exist before GetUser adds six-part rows. The form then
    ''' starts in add mode, so the first press of Entry creates a user.
    ''' </summary>
    Private Sub frmUser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        '各ボタンの初期化（Enabledプロパティ）
        PanelEditMode.BackColor = SystemColors.Control
        LabelEditMode.Text = ""
        ' Delete and Cancel only make sense once a row has been loaded, so they stay disabled
        ' until comEdit_Click enables them.
        comDelete.Enabled = False
        comCancel.Enabled = False
        comEdit.Enabled = True
        comEntry.Enabled = True
        comClose.Enabled = True

        '入力項目の初期化　" "
        InitializeInput()

        'リストビューの初期化
        InitializeListView()

        '登録ユーザーの取得（最大10名）
        GetUser()

        ViewEditMode(enumEditMode.AddNewMode)

    End Sub

    ''' <summary>
    ''' This is the only place that changes EditMode, and it keeps the banner text and colour in
    ''' step with it. Any value other than AddNewMode is treated as edit mode.
    ''' </summary>
    Private Sub ViewEditMode(ByVal value As enumEditMode)

        If (value = enumEditMode.AddNewMode) Then
            EditMode = enumEditMode.AddNewMode
            LabelEditMode.Text = "新規作成"
            LabelEditMode.ForeColor = Color.White
            PanelEditMode.BackColor = Color.MidnightBlue
        Else
            EditMode = enumEditMode.EditMode
            LabelEditMode.Text = "編集"
            LabelEditMode.ForeColor = Color.White
            PanelEditMode.BackColor = Color.ForestGreen
        End If

    End Sub


    ''' <summary>
    ''' Builds six columns in enumUserItem order. The number, password and type columns get width 0,
    ''' so their values stay in each row for comEdit_Click and comDelete_Click but are not shown.
    ''' </summary>
    Private Sub InitializeListView()

        'リストビューの初期化
        ListView1.SuspendLayout()
        Try
            ListView1.FullRowSelect = True
            ListView1.View = View.Details
            ListView1.Columns.Clear()

            Dim col1 As System.Windows.Forms.ColumnHeader
            col1 = New System.Windows.Forms.ColumnHeader()
            col1.Text = "番号"
            ' Column 0 becomes each item's Text. comEntry_Click and comDelete_Click read it back
            ' as the ini slot number, so it is hidden rather than left out.
            col1.Width = 0

            Dim col2 As System.Windows.Forms.ColumnHeader
            col2 = New System.Windows.Forms.ColumnHeader()
            col2.Text = "ユーザーID"
            col2.Width = 140

            Dim col3 As System.Windows.Forms.ColumnHeader
            col3 = New System.Windows.Forms.ColumnHeader()
            col3.Text = "パスワード"
            col3.Width = 0

            Dim col4 As System.Windows.Forms.ColumnHeader
            col4 = New System.Windows.Forms.ColumnHeader()
            col4.Text = "権限"
            col4.Width = 0

            Dim col5 As System.Windows.Forms.ColumnHeader
            col5 = New System.Windows.Forms.ColumnHeader()
            col5.Text = "利用者名"
            col5.Width = 140


            Dim col6 As System.Windows.Forms.ColumnHeader
            col6 = New System.Windows.Forms.ColumnHeader()
            col6.Text = "備考"
            ' The remarks column takes whatever width the two visible columns leave. For example,
            ' a ListView 500 wide gives 500 - 140 - 140 = 220.
            col6.Width = ListView1.Width - col2.Width - col5.Width

            ListView1.Columns.AddRange(New ColumnHeader() {col1, col2, col3, col4, col5, col6})
        Finally
            ' Being in Finally, layout resumes even if building the columns throws.
            ListView1.ResumeLayout()
        End Try

    End Sub

    '登録ユーザーの取得（最大10名）
    Private Sub GetUser()

        ' GetUser rebuilds the list from the ten fixed ini slots and skips empty ones. Because of
        ' the skipping, a row's position can differ from its slot number, which is why the slot is
        ' stored in the UserNo column.
        Dim ret As Integer
        Dim strRead As String = ""

        ListView1.SuspendLayout()
        ' Clearing first lets GetUser be called again after each save without duplicating rows.
        ListView1.Items.Clear()

        Try
            ' Example: slots 0 and 2 hold users and slot 1 is blank. This produces two rows, whose
            ' UserNo values are "0" and "2".
            For idx As Integer = 0 To 9
                Dim lvItem As ListViewItem
                Dim lvItembuff(enumUserItem.Bikou) As String
                ' The Integer slot number is converted to its string form for the hidden first
                ' column.
                lvItembuff(enumUserItem.UserNo) = idx
                'ユーザーID
                strRead = ""
                ' The ini key "UserName" holds the login ID shown in the ID column, while
                ' "FullName" holds the display name. A blank or whitespace-only ID marks the slot
                ' as empty, so its other keys are not read.
                ret = GetiniFile("User" & idx, "UserName", iniPath, strRead)
                If (strRead.Trim() = "") Then
                    Continue For
                End If
                lvItembuff(enumUserItem.UserID) = strRead

                '利用者パスワード
                strRead = ""
                ret = GetiniFile("User" & idx, "Password", iniPath, strRead)
                ' The same key value 5 is passed to EncyptPassword in comEntry_Click. Both must
                ' stay equal for a stored password to read back as typed.
                Dim key As Byte = 5 'パスワード（暗号化）複合するためのキー
                strRead = DecryptedPassword(key, strRead)
                ' The decrypted text goes into a hidden column. comEdit_Click copies it into both
                ' password boxes.
                lvItembuff(enumUserItem.Password) = strRead


                '利用者種別
                strRead = ""
                ' UserType is read and displayed here and blanked by comDelete_Click, but
                ' comEntry_Click never writes it. Saving an existing user therefore leaves its
                ' stored value untouched.
                ret = GetiniFile("User" & idx, "UserType", iniPath, strRead)
                lvItembuff(enumUserItem.UsetrType) = strRead

                '利用者名
                strRead = ""
                ret = GetiniFile("User" & idx, "FullName", iniPath, strRead)
                lvItembuff(enumUserItem.UserName) = strRead

                '備考
                strRead = ""
                ret = GetiniFile("User" & idx, "Memo", iniPath, strRead)
                lvItembuff(enumUserItem.Bikou) = strRead


                ' The first array element becomes the item Text and the rest become subitems in
                ' column order.
                lvItem = New ListViewItem(lvItembuff)

                ListView1.Items.Add(lvItem)
            Next
        Finally
            ListView1.ResumeLayout()
        End Try

    End Sub

    ''' <summary>
    ''' Returns 0 when the API copied at least one character, and 1 otherwise. rbuff is always
    ''' assigned, and it is "" whenever the result is 1. A missing key and an empty value both read
    ''' as "" because the default passed is "".
    ''' </summary>
    Public Function GetiniFile(ByRef lpszSection As String, _
                       ByRef lpszKey As String, _
                       ByVal lpszFile As String, _
                       ByRef rbuff As String) As Integer
        ' nSize is passed as 255 of the 256-character buffer. Longer values come back truncated by
        ' the API.
        Dim retBuff As String = Space(256)

        Dim retCode As Integer = 0
        GetiniFile = 1                                       '** 失敗
        retCode = GetPrivateProfileString(lpszSection, _
                                          lpszKey, "", _
                                          retBuff, retBuff.Length - 1, lpszFile)
        If (retCode <> 0) Then                               '** 成功
            GetiniFile = 0
            rbuff = ""
            ' Example: stored value "abc" leaves "abc", a null character, then spaces in the
            ' buffer, so endPos is 3 and rbuff is "abc". If no null is found, the character count
            ' returned by the API is used instead.
            Dim endPos As Integer = retBuff.IndexOf(Chr(0))
            If (endPos < 0) Then endPos = Math.Min(retCode, retBuff.Length)
            rbuff = retBuff.Substring(0, endPos)
        Else
            rbuff = ""
        End If
    End Function


    ''' <summary>
    ''' Tries the write up to ten times and sleeps 500 ms after each failed attempt. Ten failures
    ''' therefore block the calling (UI) thread for about five seconds. Returns 0 on the first
    ''' success, or 1 if every attempt fails. Passing "" writes the key with an empty value, which
    ''' GetUser treats as an empty slot.
    ''' </summary>
    Public Function PutiniFile( _
            ByRef lpszSection As String, _
            ByRef lpszKey As String, _
            ByVal lpszFile As String, _
                                       ByRef rbuff As String) As Short
        Dim cnt As Short
        Dim retCode As Short = 0
        PutiniFile = 1
        cnt = 1
        Do While cnt <= 10
            retCode = WritePrivateProfileString(lpszSection, lpszKey, rbuff, _
                                                lpszFile)
            If retCode <> 0 Then
                PutiniFile = 0
                Exit Do
            End If
            Threading.Thread.Sleep(500) ' これを入れないと書き込みにいかないかも
            cnt = cnt + 1
        Loop
    End Function

    ''' <summary>
    ''' Clears the five input boxes. Used after save, cancel and delete, and on load.
    ''' </summary>
    Private Sub InitializeInput()
        textUserID.Text = ""
        textPassword.Text = ""
        textRePassword.Text = ""
        textUserName.Text = ""
        textMemo.Text = ""
    End Sub

    ''' <summary>
    ''' Checks the fields in order and stops at the first failure, focusing the box at fault.
    ''' Password and confirmation are compared after trimming, so "abc123 " and "abc123" match. The
    ''' user name and memo boxes are not checked.
    ''' </summary>
    Private Function InputCheck() As Boolean
        InputCheck = True

        If (textUserID.Text.Trim() = "") Then
            MessageBox.Show(Me, "ユーザーＩＤを入力してください。", Text, _
                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            textUserID.Focus()
            InputCheck = False
        ElseIf (textPassword.Text.Trim() = "") Then
            MessageBox.Show(Me, "パスワードを入力してください", Text, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            textPassword.Focus()
            InputCheck = False
        ElseIf (ClassStrings.LenB(textPassword.Text.Trim()) < 6) Then
            MessageBox.Show(Me, "パスワードは６文字以上で設定してください。", Text, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            textPassword.Focus()
            InputCheck = False
        ElseIf (textRePassword.Text.Trim() = "") Then
            MessageBox.Show(Me, "パスワード確認を入力してください。", Text, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            textRePassword.Focus()
            InputCheck = False
        ElseIf (textPassword.Text.Trim() <> textRePassword.Text.Trim()) Then
            MessageBox.Show(Me, "パスワードとパスワード確認が一致していません。", Text, _
                            MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            textPassword.Focus()
            InputCheck = False
        End If

        Return InputCheck
    End Function

    ''' <summary>
    ''' Validates the input, then picks the ini slot idx for the current mode and writes four keys
    ''' to it. In add mode the ID must not match any listed row, and the first slot with a blank
    ''' UserName is used. In edit mode the selected row's own slot is overwritten.
    ''' </summary>
    Private Sub comEntry_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comEntry.Click
        Dim writeBuf As String = ""
        Dim ret As Integer
        ' -1 means no slot was found. The final Else handles it for both modes.
        Dim idx As Integer = -1

        If (InputCheck() = False) Then
            Return
        End If

        'idx = 登録する番号
        If (EditMode = enumEditMode.AddNewMode) Then
            '新規作成モード

            'ユーザーIDの重複チェック　ListViewからユーザーIDを探す
            For i As Integer = 0 To ListView1.Items.Count - 1
                ' Both sides are trimmed, so IDs differing only by surrounding spaces count as
                ' duplicates.
                If (textUserID.Text.Trim() = ListView1.Items(i).SubItems(enumUserItem.UserID).Text.Trim()) Then
                    MessageBox.Show(Me, "ユーザーID " & textUserID.Text & " は既に登録済みのため新規作成はできません。", Text, _
                                     MessageBoxButtons.OK, MessageBoxIcon.Information)
                    textUserID.Focus()
                    Return
                End If
            Next

            '追加登録すべき空きindexを探す
            'Zaimu.ini からユーザーごとのユーザーIDを取得
            For no As Integer = 0 To 9
                Dim lvItembuff(enumUserItem.Bikou) As String
                writeBuf = ""
                'ユーザー"X"の部分
                Dim sect As String = "User" & no
                'ユーザーIDであることを表すキー文字列
                Dim key As String = "UserName"
                ' The free slot is found by re-reading the ini file, not the list. Example: with
                ' slots 0 to 3 used and slot 1 deleted, the next new user goes into slot 1.
                ret = GetiniFile(sect, key, iniPath, writeBuf)
                If (writeBuf.ToString.Trim = "") Then
                    idx = no
                    Exit For
                End If
            Next
        Else
            'レコードの修正モード IDは修正可能にしている
            If (ListView1.SelectedItems.Count = 0) Then
                Return
            End If
            ' The slot number comes from the hidden first column. If that text is not numeric, idx
            ' stays -1 and the full-list message is shown.
            If IsNumeric(ListView1.SelectedItems(0).Text) = True Then
                idx = CInt(ListView1.SelectedItems(0).Text)
            End If
            'ユーザーIDの重複チェック　ListViewからユーザーIDを探す
            For i As Integer = 0 To ListView1.Items.Count - 1
                ' The row being edited is excluded, so saving a user with its own unchanged ID
                ' passes.
                If (i <> ListView1.SelectedItems(0).Index) Then
                    If (textUserID.Text.Trim() = ListView1.Items(i).SubItems(enumUserItem.UserID).Text.Trim()) Then
                        MessageBox.Show(Me, "ユーザーID " & textUserID.Text & " は既に登録済みのため更新はできません。", Text, _
                                         MessageBoxButtons.OK, MessageBoxIcon.Information)
                        textUserID.Focus()
                        Return
                    End If
                End If
            Next
        End If

        ' Only UserName, Password, FullName and Memo are written here.
        If (idx >= 0) Then
            '各項目をZaimu.iniに書き込み処理を行う

            'ユーザーＩＤ書込み
            writeBuf = textUserID.Text.Trim()
            Dim sect As String = "User" & idx
            Dim key As String = "UserName"
            ret = PutiniFile(sect, key, iniPath, writeBuf)
            'パスワードの書き込み
            writeBuf = textPassword.Text.Trim()
            Dim keys As Byte = 5 'パスワード（暗号化）複合するためのキー
            ' The same key value 5 is used by DecryptedPassword in GetUser.
            writeBuf = EncyptPassword(keys, writeBuf)
            sect = "User" & idx
            key = "Password"
            ret = PutiniFile(sect, key, iniPath, writeBuf)


            '利用者名の書き込み
            writeBuf = textUserName.Text.Trim()
            sect = "User" & idx
            key = "FullName"
            ret = PutiniFile(sect, key, iniPath, writeBuf)
            ' 備考の書き込み
            writeBuf = textMemo.Text
            sect = "User" & idx
            key = "Memo"
            ret = PutiniFile(sect, key, iniPath, writeBuf)

            'ListView再読込
            GetUser()

            '入力項目の初期化　" "
            InitializeInput()
            'ボタンの初期化
            If (ListView1.Items.Count >= 10 AndAlso EditMode = enumEditMode.AddNewMode) Then
                ' The reload happens before this check. In add mode, the message therefore appears
                ' right after the save that filled the tenth slot.
                MessageBox.Show(Me, "ユーザー登録が10人になったため新規登録はできません。", Text, _
                MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' After any save, including an edit, the form returns to add mode with Delete and
            ' Cancel disabled.
            ViewEditMode(enumEditMode.AddNewMode)
            comDelete.Enabled = False
            comCancel.Enabled = False

            ' Deselecting raises SelectedIndexChanged and so comEdit_Click. With nothing selected,
            ' that handler does nothing, so the cleared inputs stay empty.
            If (ListView1.SelectedItems.Count > 0) Then
                ListView1.SelectedItems(0).Selected = False
            End If

            'フォーカスを上に戻す
            textUserID.Focus()

        Else

            ' This is reached when add mode found no blank slot, or when edit mode could not read
            ' a numeric slot number. The same message is shown in both cases.
            MessageBox.Show(Me, "ユーザー登録が10人になったため新規登録はできません。", Text, _
                            MessageBoxButtons.OK, MessageBoxIcon.Information)
            InitializeInput()

        End If
    End Sub

    ''' <summary>
    ''' Loads the selected row into the inputs. It fills both password boxes from the hidden
    ''' decrypted column and switches to edit mode. ListView1_SelectedIndexChanged also triggers it,
    ''' so simply selecting a row loads it.
    ''' </summary>
    Private Sub comEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comEdit.Click
        '選択されている行が反映されている
        If (ListView1.SelectedItems.Count > 0) Then
            ' Items(SelectedItems(0).Index) is the selected item itself, and this pattern repeats
            ' for each field.
            textUserID.Text = ListView1.Items(ListView1.SelectedItems(0).Index).SubItems(enumUserItem.UserID).Text
            textPassword.Text = ListView1.Items(ListView1.SelectedItems(0).Index).SubItems(enumUserItem.Password).Text
            textRePassword.Text = ListView1.Items(ListView1.SelectedItems(0).Index).SubItems(enumUserItem.Password).Text
            textUserName.Text = ListView1.Items(ListView1.SelectedItems(0).Index).SubItems(enumUserItem.UserName).Text
            textMemo.Text = ListView1.Items(ListView1.SelectedItems(0).Index).SubItems(enumUserItem.Bikou).Text

            ViewEditMode(enumEditMode.EditMode)
            comCancel.Enabled = True
            comDelete.Enabled = True
            textUserID.Focus()

        End If
    End Sub

    ''' <summary>
    ''' Discards the inputs and returns to add mode. The deselect below re-enters comEdit_Click,
    ''' which does nothing while nothing is selected.
    ''' </summary>
    Private Sub comCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comCancel.Click
        '入力項目の初期化　" "
        InitializeInput()
        '新規作成モードに切り返えて初期化
        ViewEditMode(enumEditMode.AddNewMode)
        'ボタンの制御（追加モード）
        comCancel.Enabled = False
        comDelete.Enabled = False

        If (ListView1.SelectedItems.Count > 0) Then
            ListView1.SelectedItems(0).Selected = False
        End If
    End Sub

    ''' <summary>
    ''' Deletes by blanking all five keys of the selected row's slot. GetUser then skips that slot,
    ''' and comEntry_Click can reuse it for a new user.
    ''' </summary>
    Private Sub comDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comDelete.Click
        Dim ret As Integer
        Dim sect As String
        Dim key As String
        Dim writeBuf As String
        Dim idx As Integer = -1

        If (ListView1.SelectedItems.Count = 0) Then
            Return
        End If

        ' The prompt names the ID currently in the text box, which comEdit_Click filled from the
        ' selected row.
        If (MessageBox.Show(Me, "ユーザーID " & textUserID.Text & " を削除します。よろしいですか？", Text, _
                    MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes) Then
            Return
        End If

        'idx = 削除する番号
        If IsNumeric(ListView1.Items(ListView1.SelectedItems(0).Index).SubItems(enumUserItem.UserNo).Text) = True Then
            ' The slot number comes from the hidden UserNo column, not from the row position.
            idx = CInt(ListView1.Items(ListView1.SelectedItems(0).Index).SubItems(enumUserItem.UserNo).Text)
        End If

        ' The row is removed from the list directly instead of reloading, so list and file stay in
        ' step only if every blank write succeeded.
        If (idx >= 0) Then
            'sect = User"X"
            sect = "User" & idx

            '書込みkey
            key = "UserName"

            '書き込む内容の指定　"ユーザーID"の消し込み
            ret = PutiniFile(sect, key, iniPath, "")

            '書込みkey
            key = "Password"
            '書き込む内容の指定　"パススワード"の消し込み
            ret = PutiniFile(sect, key, iniPath, "")

            '書込みkey
            key = "FullName"
            '書き込む内容の指定　"利用者名"の消し込み
            ret = PutiniFile(sect, key, iniPath, "")

            '書込みkey
            key = "UserType"
            '書き込む内容の指定　"権限"の消し込み
            ret = PutiniFile(sect, key, iniPath, "")

            '書込みkey
            key = "Memo"
            '書き込む内容の指定　"備考"の消し込み
            ret = PutiniFile(sect, key, iniPath, "")

            'ListViewの削除
            ListView1.Items(ListView1.SelectedItems(0).Index).Remove()

            '入力項目の初期化　" "
            InitializeInput()
            '新規作成モードに切り返えて初期化
            ViewEditMode(enumEditMode.AddNewMode)
            'ボタンの制御（追加モード）
            comCancel.Enabled = False
            ' Same end state as comCancel_Click: add mode, with Delete and Cancel disabled.
            comDelete.Enabled = False

            If (ListView1.SelectedItems.Count > 0) Then
                ListView1.SelectedItems(0).Selected = False
            End If

            'フォーカスを上に戻す
            textUserID.Focus()

        End If
    End Sub

    Private Sub ListView1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ListView1.SelectedIndexChanged
        ' Selecting a row acts like pressing Edit. PerformClick raises Click only when the button
        ' can be selected, and comEdit is left enabled from Load.
        comEdit.PerformClick()
    End Sub

    ''' <summary>
    ''' Enter moves focus down the form in a fixed chain: ID, password, confirmation, name, memo,
    ''' then the Entry button.
    ''' </summary>
    Private Sub textUserID_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textUserID.KeyPress
        If (e.KeyChar = Chr(13)) Then
            textPassword.Focus()
        End If
    End Sub

    Private Sub textPassword_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textPassword.KeyPress
        If (e.KeyChar = Chr(13)) Then
            textRePassword.Focus()
        End If
    End Sub

    Private Sub textRePassword_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textRePassword.KeyPress
        If (e.KeyChar = Chr(13)) Then
            textUserName.Focus()
        End If
    End Sub

    Private Sub textUserName_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textUserName.KeyPress
        If (e.KeyChar = Chr(13)) Then
            textMemo.Focus()
        End If
    End Sub

    Private Sub textMemo_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles textMemo.KeyPress
        If (e.KeyChar = Chr(13)) Then
            ' Enter in the memo box only focuses the Entry button and does not press it.
            comEntry.Focus()
        End If
    End Sub

    ''' <summary>
    ''' If any input box has Modified set, the user is asked whether to save. If validation fails,
    ''' the close is cancelled so the form stays open. Answering No closes without saving.
    ''' </summary>
    Private Sub frmUser_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim modifiedFlg As Boolean = False

        If (textUserID.Modified <> False) Then
            modifiedFlg = True
        ElseIf (textPassword.Modified <> False) Then
            modifiedFlg = True
        ElseIf (textRePassword.Modified <> False) Then
            modifiedFlg = True
        ElseIf (textUserName.Modified <> False) Then
            modifiedFlg = True
        ElseIf (textMemo.Modified <> False) Then
            modifiedFlg = True
        End If

        If (modifiedFlg = True) Then
            If (MessageBox.Show(Me, "ユーザー登録は変更されています。保存しますか？", Text, _
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes) Then
                If (InputCheck() = False) Then
                    e.Cancel = True
                    Return
                End If
                ' Saving goes through the Entry button handler, so the current EditMode decides
                ' whether a new slot is used or the selected slot is overwritten.
                comEntry.PerformClick()
            End If
        End If
    End Sub

End Class
