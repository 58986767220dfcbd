' The main MDI window of the program: it loads settings from Zaimu.INI into module-level globals,
' opens the shared ADO Jet connection, and hosts one tracked child form at a time. Load reads the
' settings, but only while DBError is false. Shown then opens the connection and points logging at
' it. It also reads the unpaid-account codes and may open the simple menu. GetMibarai must run
' after the connection is open, and FormClosing closes that same shared connection. Activated
' re-reads two of the tax-related keys once, on first activation.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.Runtime.InteropServices

Partial Friend Class MDIForm1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to True only at the end of a Load pass that ran with DBError false.
    ''' </summary>
    Private IsInitialize As Boolean = False
    ''' <summary>
    ''' Keeps the INI re-read in the Activated handler to the first activation only.
    ''' </summary>
    Private FormActived As Boolean = False

    Private Const MENU_MAX_WIDTH As Short = 4300
    Private Const MENU_MIN_WIDTH As Short = 1875
    Private Const BaseClearance As Short = 30

    Private MenuMode As Integer
    Private TargetForm(16) As System.Windows.Forms.Form
    Private MenuIndex, SubIndex As Integer
    Private EnabledMainLabel As Label
    Private OpenGetOperateMonth As Boolean

    ''' <summary>
    ''' Holds the child most recently shown by MDIChildShow. Because it is Shared, MDIChildShow
    ''' reaches it through the class name rather than through Me.
    ''' </summary>
    Public Shared MdiChildForm As Form

    ''' <summary>
    ''' Created on demand in the Shown handler and closed in that handler's Finally block.
    ''' </summary>
    Public frmConnectMsg As frmMsg

    '終了前の処理
    Private Sub MDIForm1_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Cancel is read and written back unchanged, so this handler never stops the close.
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        'データベースの接続を解除
        If DB IsNot Nothing Then
            ' The connection is only closed, and its reference only cleared, when it is not
            ' already closed; an already closed connection object stays referenced.
            If DB.State <> ADODB.ObjectStateEnum.adStateClosed Then
                DB.Close()
                DB = Nothing
            End If
        End If
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' The "/" gives a Double that is rounded when assigned, e.g. panel width 800 and title 301
    ''' give 249.5, which becomes 250.
    ''' </summary>
    Private Sub MDIForm1_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Resize
        'PanelTitleをPanelTop上のセンターにします
        PanelTitle.Left = (PanelTop.Width - PanelTitle.Width) / 2
    End Sub

    ''' <summary>
    ''' Replaces the global DB with a new connection, using TempMdbName for NextDB and mdbName
    ''' otherwise. It returns True only if DBOpen does not throw. A failure is swallowed, sets
    ''' DBError to True and returns False. A later success does not reset DBError.
    ''' </summary>
    Public Function ConnectionDatabase(ByVal value As enumDBSelect) As Boolean
        Dim retValue As Boolean = False
        DB = New ADODB.Connection
        If value = enumDBSelect.NextDB Then
            DB.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TempMdbName
        Else
            DB.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdbName
        End If
        Try
            DBOpen(DB)
            retValue = True

        Catch ex As Exception
            DBError = True
        End Try
        Return retValue
    End Function

    ''' <summary>
    ''' Reads the company settings into globals. Load runs before Shown, where the connection is
    ''' opened, so DBError here is whatever it was before this form loaded.
    ''' </summary>
    Private Sub MDIForm1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim KubunStr As String = ""
        Dim INIFilePath As String = Data_Folder & "\" & "Zaimu.INI"
        Try
            Me.IsMdiContainer = True
            Me.OpenGetOperateMonth = False
            'DBからデータを読込
            If Not DBError Then

                MenuMode = 0
                ' Types 0 and 1 hide the login-mode panel. Types 2 and 9 show it with their label
                ' and icon, and only 9 sets ErrHandle to False. Any other value changes nothing.
                Select Case UserType
                    Case 0 'システム管理者以外
                        Me.PanelLoinMode.Visible = False
                        ErrHandle = True

                    Case 1 '一般
                        Me.PanelLoinMode.Visible = False
                        ErrHandle = True

                    Case 2 'システム管理者 モード
                        Me.PanelLoinMode.Visible = True
                        Me.lblUserType.Text = "システム管理者 モード"
                        ErrHandle = True
                        Me.ImgUser.Image = My.Resources.ico1.ToBitmap

                    Case 9 'アドミニ管理者 モード
                        Me.PanelLoinMode.Visible = True
                        Me.lblUserType.Text = "アドミニ権限 モード"
                        ErrHandle = False
                        Me.ImgUser.Image = My.Resources.ico1.ToBitmap
                End Select
                '基本情報の取得
                Dim Result As Integer

                Result = GetiniFile("CoData", "FirstDay", INIFilePath, KubunStr)
                If IsDate(KubunStr) Then
                    FirstDay = KubunStr
                Else
                    ' The fallback fiscal start is April 1. A month of 4 or later in year Y gives
                    ' Y/4/1, while month 3 gives Y-1/4/1.
                    If VB.DateAndTime.Now.Month > 3 Then
                        FirstDay = VB.DateAndTime.Now.Year & "/4/1"
                    Else
                        FirstDay = VB.DateAndTime.Now.Year - 1 & "/4/1"
                    End If
                End If
                Result = GetiniFile("CoData", "FinalDay", INIFilePath, KubunStr)
                If IsDate(KubunStr) Then
                    FinalDay = KubunStr
                Else
                    ' The default end is the day before the start's anniversary, so a 4/1 start
                    ' gives 3/31 of the next year.
                    FinalDay = FirstDay.AddYears(1).AddDays(-1)
                End If
                Result = GetiniFile("CoData", "YosanInput", INIFilePath, KubunStr)
                ' Values other than "0" and "1" leave YosanInputMode as it was.
                If KubunStr = "0" Then
                    YosanInputMode = 0
                ElseIf KubunStr = "1" Then
                    YosanInputMode = 1
                End If
                Result = GetiniFile("CoData", "ReportYear", INIFilePath, KubunStr)
                ' Any value other than "0" or blank counts as 1.
                If KubunStr = "0" Or Trim$(KubunStr) = "" Then
                    ReportYear = 0
                Else
                    ReportYear = 1
                End If
                Result = GetiniFile("CoData", "AutoDenpyo", INIFilePath, KubunStr)
                ' Values other than "0", blank or "1" leave AutoDenpyo unchanged.
                If KubunStr = "0" Or KubunStr = "" Then
                    AutoDenpyo = False
                ElseIf KubunStr = "1" Then
                    AutoDenpyo = True
                End If

                Result = GetiniFile("CoData", "InpDenType", INIFilePath, KubunStr)
                If KubunStr = "1" Then
                    InpDenType = 1
                Else
                    InpDenType = 0
                End If

                Result = GetiniFile("CoData", "BankCommitType", INIFilePath, KubunStr)
                If KubunStr = "1" Then
                    BankCommitType = 1
                Else
                    BankCommitType = 0
                End If

                Result = GetiniFile("CoData", "SelesTax", INIFilePath, KubunStr)
                ' SelesTax is set to True whatever the key holds. A blank or "0" selects
                ' SetNotTax, "1" SetHonsokuKazei and "2" SetKaniKazei. Other values leave the
                ' previous tax setup in place.
                SelesTax = True
                If KubunStr = "0" OrElse KubunStr = "" Then
                    SelectedTaxCode = 0
                    SetNotTax()
                ElseIf KubunStr = "1" Then
                    SelectedTaxCode = 1
                    SetHonsokuKazei()
                ElseIf KubunStr = "2" Then
                    SelectedTaxCode = 2
                    SetKaniKazei()
                End If

                Result = GetiniFile("CoData", "PersonalYosan", INIFilePath, KubunStr)
                If KubunStr = "0" Or KubunStr = "" Then
                    KazeiKubunUser = False
                ElseIf KubunStr = "1" Then
                    KazeiKubunUser = True
                End If

                Result = GetiniFile("CoData", "UseMibarai", INIFilePath, KubunStr)

                Try
                    ' A blank or non-numeric value makes CInt throw, and the Catch then sets
                    ' MibaraiKeiri to True.
                    MibaraiKeiri = CInt(KubunStr)
                Catch
                    MibaraiKeiri = True
                End Try
                ' The kubun stays -1 unless MibaraiKeiri is True and MibaraiKubun parses as an
                ' integer; a parse failure is swallowed and leaves -1.
                MibaraiKeiriKubun = -1
                If ModuleZaimu.MibaraiKeiri = True Then
                    Result = GetiniFile("CoData", "MibaraiKubun", INIFilePath, KubunStr)
                    Try
                        ModuleZaimu.MibaraiKeiriKubun = CInt(KubunStr)
                    Catch
                    End Try
                End If

                '人件費の更新方法を取得 1.0.0.79
                Result = GetiniFile("CoData", "JinendoKousin", INIFilePath, KubunStr)
                Try
                    ' Only a value that converts to 1 yields 1; everything else, including blank
                    ' or non-numeric text, yields 0.
                    If CInt(KubunStr) = 0 Then
                        JinendoKousin = 0
                    ElseIf CInt(KubunStr) = 1 Then
                        JinendoKousin = 1
                    Else
                        JinendoKousin = 0
                    End If
                Catch ex As Exception
                    JinendoKousin = 0
                End Try

                IsInitialize = True
            End If
        Finally
        End Try
    End Sub

    ''' <summary>
    ''' Needs the open connection from Shown. It reads the rows with Code 1 and 2 from S_科目登録. A
    ''' Null 固定コード falls back to 90200 or 90899 respectively. If a row is absent, that global is
    ''' left untouched.
    ''' </summary>
    Private Sub GetMibarai()
        Dim strSQL As New System.Text.StringBuilder
        Dim RS As ADODB.Recordset

        strSQL.AppendLine("SELECT")
        strSQL.AppendLine("  Code,")
        strSQL.AppendLine("  固定コード")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine("  S_科目登録")
        strSQL.AppendLine("WHERE")
        strSQL.AppendLine("  Code = 1 OR Code = 2")

        RS = New ADODB.Recordset
        RS.Open(strSQL.ToString(), DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            Do Until RS.EOF
                If RS.Fields("Code").Value = 1 Then
                    If IsDBNull(RS.Fields("固定コード").Value) Then
                        ModuleZaimu.MibaraiCode = 90200
                    Else
                        ModuleZaimu.MibaraiCode = CInt(RS.Fields("固定コード").Value)
                    End If
                ElseIf RS.Fields("Code").Value = 2 Then
                    If IsDBNull(RS.Fields("固定コード").Value) Then
                        ModuleZaimu.SonotaMibaraiCode = 90899
                    Else
                        ModuleZaimu.SonotaMibaraiCode = CInt(RS.Fields("固定コード").Value)
                    End If
                End If
                RS.MoveNext()
            Loop
        Finally
            ' The recordset is closed even when a field conversion in the loop throws.
            RS.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Records frm as the tracked child, parents it to mdi, and shows it with redraw suspended. It
    ''' then repaints once and only afterwards closes and disposes the previous child, so the new
    ''' form appears before the old one goes.
    ''' </summary>
    Public Sub MDIChildShow(ByVal frm As Form, ByVal mdi As Form)
        Dim OldChildForm As Form = MDIForm1.MdiChildForm

        MDIForm1.MdiChildForm = frm
        MDIForm1.MdiChildForm.MdiParent = mdi

        ' Redraw is switched off with 0 and back on with -1 around Show, so that Refresh paints
        ' the finished layout in one pass.
        ModuleMessages.SetRedraw(Me.Handle, 0)
        frm.Show()
        ModuleMessages.SetRedraw(Me.Handle, -1)

        Me.Refresh()
        If OldChildForm IsNot Nothing Then
            OldChildForm.Close()
            OldChildForm.Dispose()
        End If
    End Sub


    ''' <summary>
    ''' Shows a wait message and opens the database. On failure it exits the application; on success
    ''' it sets up logging, reads the unpaid-account codes and may open the simple menu.
    ''' </summary>
    Private Sub MDIForm1_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        If frmConnectMsg Is Nothing Then
            frmConnectMsg = New frmMsg
        End If
        frmConnectMsg.lblMsg.Text = "データベースへ接続中です。" & vbCrLf & _
                                    "しばらくお待ちください．．．"
        frmConnectMsg.Show()

        ' Lets the wait message paint before the blocking connection attempt.
        Call System.Windows.Forms.Application.DoEvents()

        Try
            Dim LDBcactch As Boolean = False
            Try
                Dim strLDBFileName As String
                ' The lock-file name comes from the fixed name DB_KAIKEI.MDB in Data_Folder, not
                ' from mdbName. File.Delete does not throw for a missing file, so the flag is also
                ' set when no lock file existed. A file that is in use throws, and the flag stays
                ' False.
                strLDBFileName = Data_Folder & "\" & System.IO.Path.GetFileNameWithoutExtension("DB_KAIKEI.MDB") & ".LDB"

                System.IO.File.Delete(strLDBFileName)
                LDBcactch = True
            Catch ex As Exception
            End Try

            '現在のデータベースに接続
            DBSelectStatus = enumDBSelect.NowDB
            If Not ConnectionDatabase(DBSelectStatus) Then
                'データベースファイルが存在した場合。＝接続エラー
                If System.IO.File.Exists(mdbName) Then
                    System.Windows.Forms.MessageBox.Show(Me, "データベースに接続できませんでした。" & vbCrLf & _
                                                             "データベースの修復または復元を行ってください。", _
                                                             System.Windows.Forms.Application.ProductName, _
                                                             System.Windows.Forms.MessageBoxButtons.OK, _
                                                             System.Windows.Forms.MessageBoxIcon.Error _
                                                             )
                Else
                    System.Windows.Forms.MessageBox.Show(Me, "データベースに接続できませんでした。" & vbCrLf & _
                                                             "データベースを確認してください。", _
                                                             System.Windows.Forms.Application.ProductName, _
                                                             System.Windows.Forms.MessageBoxButtons.OK, _
                                                             System.Windows.Forms.MessageBoxIcon.Error _
                                                             )
                End If
                Application.Exit()
                Exit Sub
            End If
            'ログデータベースの設定
            ClassLoging.LOG_DB = DB
            If LDBcactch Then
                Dim LC As New ClassLoging
                LC.DeleteLog()
            End If
            '未払金取得
            GetMibarai()

        Finally
            frmConnectMsg.Close()
        End Try
        ' Runs after the Finally block, so the wait message is gone before the simple menu
        ' appears; it is reached only after a successful connection.
        If ModuleZaimu.MenuType = 1 Then
            MDIChildShow(New frmSimpleMenu, Me)
        End If
    End Sub

    ''' <summary>
    ''' Uses the same key-to-value mapping as Load for PersonalYosan and SelesTax, but does not set
    ''' SelesTax itself.
    ''' </summary>
    Private Sub MDIForm1_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Dim KubunStr As String = ""
        Dim Result As Integer
        If Not FormActived Then
            Result = GetiniFile("CoData", "PersonalYosan", Data_Folder & "\" & "Zaimu.INI", KubunStr)
            If KubunStr = "0" Or KubunStr = "" Then
                KazeiKubunUser = False
            ElseIf KubunStr = "1" Then
                KazeiKubunUser = True
            End If

            Result = GetiniFile("CoData", "SelesTax", Data_Folder & "\" & "Zaimu.INI", KubunStr)
            If KubunStr = "0" Or KubunStr = "" Then
                SelectedTaxCode = 0
                SetNotTax()
            ElseIf KubunStr = "1" Then
                SelectedTaxCode = 1
                SetHonsokuKazei()
            ElseIf KubunStr = "2" Then
                SelectedTaxCode = 2
                SetKaniKazei()
            End If
            '初回終了
            FormActived = True
        End If
    End Sub

    Private Sub lblKaikeiName_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lblKubunName.Paint
    End Sub

    Private Sub lblOperateMonth_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles lblOperateMonth.Paint
    End Sub

    Private Sub PanelTitle_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelTitle.Paint
        Dim G As System.Drawing.Graphics = e.Graphics
        'PanelTitleの枠を描く
        System.Windows.Forms.ControlPaint.DrawBorder3D(G, PanelTitle.ClientRectangle, Windows.Forms.Border3DStyle.Raised, Windows.Forms.Border3DSide.All)
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so nothing in this class attaches it to an event.
    ''' </summary>
    Private Sub PanelKaikeiName_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim G As System.Drawing.Graphics = e.Graphics
    End Sub
End Class
