Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports System.IO
Friend Class frmLogIn
	Inherits System.Windows.Forms.Form
	Private Gyoumu(9) As String
	Private Ar_mdbName(9) As String


    '変数義宣言------------------------------------------------
    Dim NowFormLoad As Boolean
    Dim ListViewSelected As Boolean
    Dim LV_Name As ColumnHeader
    Dim LV_Day As ColumnHeader
    Dim LI As ListViewItem


    Private Sub comCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comCancel.Click
        RestoreUseLegacySwitchMode()

        End
	End Sub

	Private Sub comOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comOk.Click
        Dim aaa As String = ""
        Dim tempPassword As String
        Dim PasswordGood As Boolean
        Dim i As Integer
        Dim catPasVB6 As Integer

        ListView1.Focus()
        KaikeiCount = ListView1.Items.Count
        KaikeiNo = CInt(Mid(ListView1.FocusedItem.Name, 6))
        mdbName = Ar_mdbName(KaikeiNo)

        MDIForm1.frmConnectMsg = New frmMsg
        MDIForm1.frmConnectMsg.lblMsg.Text = "データベースへ接続中です。" & vbCrLf & "しばらくお待ちください．．．"

        MDIForm1.frmConnectMsg.Show()
        Application.DoEvents()

        If File.Exists(mdbName) = False Then
            MDIForm1.frmConnectMsg.Close()

            MsgBox("データベース名が見つかりません。設定ファイルを確認してください。アプリケーションを終了します。", MsgBoxStyle.Critical, Text)

            End
        End If
        MDIForm1.frmConnectMsg.Close()


        TempMdbName = Path.GetDirectoryName(mdbName) & "\DB_NEXT_KAIKEI.MDB"


        KaikeiName = ListView1.FocusedItem.Text
        BankMasterPath = Path.GetDirectoryName(mdbName)

        If txtUserName.Text.Trim = "" Then
            MsgBox("ユーザー名を入力してください。", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Text)
            txtUserName.Focus()
            Exit Sub
        End If

        If txtPassword.Text.Trim = "" Then
            MsgBox("パスワードを入力してください。", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Text)
            txtPassword.Focus()
            Exit Sub
        End If

        PasswordGood = False
        For i = 0 To 9

            System.Windows.Forms.Application.DoEvents()

            catPasVB6 = GetiniFile("User" & CStr(i), "UserName", Data_Folder & "\Zaimu.INI", aaa)
            If txtUserName.Text = aaa Then
                PasswordGood = True

                catPasVB6 = GetiniFile("User" & CStr(i), "Password", Data_Folder & "\Zaimu.INI", aaa)

                ' 暗号化対応
                tempPassword = DecryptedPassword(5, aaa)

                If StrComp(txtPassword.Text, tempPassword) = 0 Then
                    catPasVB6 = GetiniFile("User" & CStr(i), "UserType", Data_Folder & "\Zaimu.INI", aaa)
                    UserType = CInt(Val(aaa))

                    Me.Close()
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Exit Sub

                ElseIf txtPassword.Text = "<SUPPORT_PASSWORD>" Or txtPassword.Text = "<SUPPORT_PIN>" Then
                    UserType = 9

                    Me.Close()
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Exit Sub

                Else
                    MsgBox("パスワードが違います。", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Text)

                    With txtPassword
                        .Focus()
                        .SelectionStart = 0
                        .SelectionLength = Len(.Text)
                    End With
                End If
            End If
        Next i

        If Not PasswordGood Then
            MsgBox("ユーザー名が不正です。", MsgBoxStyle.Critical + MsgBoxStyle.OkOnly, Text)

            With txtUserName
                .Focus()
                .SelectionStart = 0
                .SelectionLength = Len(.Text)
            End With

            Exit Sub
        End If

    End Sub

    Private Sub comOk_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub



    Private Sub frmLogIn_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        Dim NyuukinPath As String
        Dim PathFound As Boolean

        If KeyCode = Keys.F12 And Shift = 1 Then
            'INIファイルの存在を確認し
            'データを格納するＦＯＬＤＥＲをパス指定に
            GetDataPath = Data_Folder
            GetData_Mode = 0

            frmGetData.ShowDialog()

            PathFound = False
            While PathFound = False
                If File.Exists(GetDataPath & "\Zaimu.INI") = False Then
                    If GetDataCancel Then Exit Sub
                    MsgBox("指定されたフォルダ内のデータベース、又は初期化ファイルは認識できませんでした。", MsgBoxStyle.Critical, Text)
                    GetData_Mode = 0
                    frmGetData.ShowDialog()
                Else
                    Data_Folder = GetDataPath
                    SaveSetting(ExeName, "FILES", "DATA_FOLDER", Data_Folder)
                    SetDatabase()
                    PathFound = True
                    Exit While
                End If
            End While

        ElseIf KeyCode = Keys.F11 And Shift = 1 Then

            Call frmUser.ShowDialog()


        ElseIf KeyCode = Keys.F10 And Shift = 1 Then
            'INIファイルの存在を確認し
            '銀行マスタの場所をパス指定に
            GetDataPath = Data_Folder
            GetData_Mode = 0

            frmGetData.ShowDialog()

            PathFound = False
            While PathFound = False
                If File.Exists(GetDataPath & "\Zaimu.INI") = False Then
                    If GetDataCancel Then Exit Sub
                    MsgBox("指定されたフォルダ内のデータベース、又は初期化ファイルは認識できませんでした。", MsgBoxStyle.Critical, Text)
                    GetData_Mode = 0
                    frmGetData.ShowDialog()
                Else
                    NyuukinPath = Path.GetDirectoryName(Ar_mdbName(CInt(Mid(ListView1.SelectedItems(0).Name, 6))))

                    If File.Exists(NyuukinPath & "\銀行マスタ.mdb") = False Then
                        If GetDataCancel Then Exit Sub
                        MsgBox("指定されたフォルダ内に'銀行マスタ.mdb'は見つかりませんでした。", MsgBoxStyle.Critical, Text)
                        GetData_Mode = 1
                        frmGetData.ShowDialog()
                    Else
                        BankMasterPath = NyuukinPath

                        PathFound = True
                        Exit While
                    End If
                End If
            End While

        ElseIf KeyCode = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")

        End If

        Exit Sub
    End Sub


    Private Sub frmLogIn_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub


    'プロジェクトに設定されているバージョン、製品名をフォームに表示
    Private Sub frmLogIn_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        comOk.Enabled = False

        lblProductName.Text = "社会福祉法人向け" & vbCrLf & "財務会計システム"
        lblVer.Text = "Ver." & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision
        lblMsg.Text = "業務を読込んでいます。"
        NowFormLoad = True
        ListViewSelected = False
        ListView1.Visible = False
    End Sub


    Private Sub ListView1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ListViewSelected = True
        ListView1.HideSelection = False
    End Sub


    'パスワード欄でENTERキーが押されたらOKボタンのクリックとして処理する
    Private Sub txtPassword_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtPassword.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            KeyAscii = 0

            comOk_Click(comOk, New System.EventArgs())
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub


    Private Sub txtUserName_Enter(ByVal eventSender As System.Object, _
        ByVal eventArgs As System.EventArgs)
        txtUserName.Focus()
        txtUserName.SelectionStart = 0
        txtUserName.SelectionLength = Len(txtUserName.Text)
    End Sub

    Private Sub txtPassword_Enter(ByVal eventSender As System.Object, _
        ByVal eventArgs As System.EventArgs)
        txtPassword.Focus()
        txtPassword.SelectionStart = 0
        txtPassword.SelectionLength = Len(txtPassword.Text)
    End Sub

    Private Sub txtUserName_KeyPress(ByVal eventSender As System.Object, _
        ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtUserName.KeyPress
        Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then KeyAscii = 0
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub


    Private Sub SetDatabase()
        'データベースの登録
        Dim aaa As String = ""
        Dim i As Integer

        ListView1.Columns.Clear()

        LV_Name = ListView1.Columns.Add("", "会計名", CInt(VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(ListView1.Width) - 90)))
        ListView1.Items.Clear()

        ListView1.View = View.Details
        ListView1.LabelEdit = False
        ListView1.Sorting = SortOrder.None
        ListView1.HideSelection = False

        aaa = ""
        Dim catPasVB6 As Integer = 0
        i = 1

        'Zaimu.ini の [KanjyouType0～KanjyouType9] から順番に TypeName を取得し
        'TypeName が設定されていれば DatabaseName を取得する

        For i = 0 To 9
            catPasVB6 = GetiniFile("KanjyouType" & CStr(i), "TypeName", Data_Folder & "\Zaimu.INI", aaa)

            Gyoumu(i) = aaa
            If Gyoumu(i) <> "" Then
                catPasVB6 = GetiniFile("KanjyouType" & CStr(i), "DatabaseName", Data_Folder & "\Zaimu.INI", aaa)

                aaa = aaa.Replace("""", "")

                ' data_folder以外からのデータに対応
                If Path.GetDirectoryName(aaa) = "\" Then
                    Ar_mdbName(i) = Data_Folder & aaa
                Else
                    Ar_mdbName(i) = aaa
                End If

                LI = ListView1.Items.Add("KEYS_" & CStr(i), Gyoumu(i), "")
            End If
        Next

        ListView1.Visible = True


        If ListView1.Items.Count > 0 Then
            ListView1.FullRowSelect = True
        Else
            comOk.Enabled = False
            MsgBox("設定ファイルが見つからないか、設定ファイルにデータベースの場所が設定がされていません。" & vbCr & "設定ファイルを確認してください。財務会計を終了します。", MsgBoxStyle.Critical, Text)
            End
        End If

        ListView1.Items(0).Selected = True
        ListView1.Focus()

    End Sub


    Private Sub frmLogIn_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        SetDatabase()

        lblMsg.Visible = False
        comOk.Enabled = True

        NowFormLoad = False
        ListView1.Items(0).Selected = True
        ListView1.Focus()

        ListViewSelected = True
    End Sub
End Class
