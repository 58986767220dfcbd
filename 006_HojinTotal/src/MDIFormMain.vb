' Main MDI window of the application: it builds a left-hand column of ten menu buttons, opens the
' Jet database at startup and swaps the MDI child form when a button is clicked. At load the
' database path is read from an INI file in the user's roaming application-data folder, then from
' one in the program folder, then from a default, and the user is prompted with a file dialog
' until an existing file is chosen. After that the shared ADODB connection DB is opened. Menu
' clicks set the shared SubMenuMode and either create a child form or refresh the open
' report-selection form, and MDIChildShow replaces the previous child held in MdiChildForm. On
' closing, the connection is closed, the database compacted if data was imported, and the chosen
' path written back to the INI file.
Option Strict Off
Option Explicit On
Imports System
Imports System.IO
Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Imports VBRUN = Microsoft.VisualBasic.Compatibility.VB6


Partial Friend Class MDIFormMain
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Child form currently displayed; MDIChildShow reads it to close the previous child after the
	''' new one appears.
	''' </summary>
	Public Shared MdiChildForm As Form
    ''' <summary>
    ''' Filled by SetButtonGroup in tag order, so the index in cmdMenu_Click maps directly to
    ''' ButtonsMenu(index) for highlighting.
    ''' </summary>
    Public Shared ButtonsMenu() As Button
    ''' <summary>
    ''' Captions for cmdMenu_0 through cmdMenu_9, matched by position; SetButtonGroup later
    ''' overwrites the last caption.
    ''' </summary>
    Private buttonTitle() As String = {"データ取込", _
                           "法人・事業" & vbCrLf & "区分別帳票出力", _
                           "拠" & "　　" & "点" & vbCrLf & "区分別帳票出力", _
                           "拠点・ｻｰﾋﾞｽ" & vbCrLf & "区分別帳票出力", _
                           "就労支援事業" & vbCrLf & "帳票出力", _
                           "集計帳票出力", _
                           "集計内部取引" & vbCrLf & "帳票出力", _
                           "財務開示" & vbCrLf & "データ出力", _
                           "状　　態", _
                           "初期設定"}

    ''' <summary>
    ''' Index of the last menu button handled; -1 means none, so the first click always proceeds.
    ''' </summary>
    Dim bakMenuIndex As Integer = -1

    ''' <summary>
    ''' Lets other forms reset the remembered index, for example to -1 so that clicking the same
    ''' button again is no longer ignored.
    ''' </summary>
    Public WriteOnly Property ResetMenuIndex() As Integer
        Set(ByVal value As Integer)
            bakMenuIndex = value
        End Set
    End Property

    ''' <summary>
    ''' Closing the window runs MDIForm1_FormClosing, which closes the connection, compacts the
    ''' database and saves its path.
    ''' </summary>
    Private Sub comClose_Click(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles cmdClose.Click
        Me.Close()
        DB.Close()
        DB = Nothing
        Me.Dispose()
        End
    End Sub

	Private Sub cmdMenu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdMenu_0.Click, cmdMenu_1.Click, cmdMenu_2.Click, cmdMenu_3.Click, cmdMenu_4.Click, cmdMenu_5.Click, cmdMenu_8.Click, cmdMenu_9.Click, cmdMenu_6.Click, cmdMenu_7.Click
        ' The Tag holds the integer index assigned in SetButtonGroup.
        Dim index As Integer = CType(CType(sender, Button).Tag, Integer)
        Dim cfrm As Form
        Dim frm As Form = Nothing
        Dim mRptReady As frmRptReady
        Dim n As Integer
        Dim aform() As Form
        aform = Me.MdiChildren

        ' A repeated click on the active button does nothing until ResetMenuIndex changes the
        ' remembered index.
        If index = bakMenuIndex Then Exit Sub

        Select Case index
            Case 0
                frm = New frmData_Input
            Case 1
                ' Buttons 1 to 6 all use frmRptReady and differ only in SubMenuMode, which is not
                ' the button index: buttons 4, 5 and 6 set modes 8, 4 and 9. If the form is
                ' already open it is refreshed in place and frm stays Nothing, so no child is
                ' swapped.
                SubMenuMode = 1
                mRptReady = CType(Application.OpenForms("frmRptReady"), frmRptReady)
                If mRptReady Is Nothing Then
                    frm = New frmRptReady
                Else
                    mRptReady.RefreshButton()
                End If
            Case 2
                SubMenuMode = 2
                mRptReady = CType(Application.OpenForms("frmRptReady"), frmRptReady)
                If mRptReady Is Nothing Then
                    frm = New frmRptReady
                Else
                    mRptReady.RefreshButton()
                End If
            Case 3
                SubMenuMode = 3
                mRptReady = CType(Application.OpenForms("frmRptReady"), frmRptReady)
                If mRptReady Is Nothing Then
                    frm = New frmRptReady
                Else
                    mRptReady.RefreshButton()
                End If
            Case 4
                SubMenuMode = 8
                mRptReady = CType(Application.OpenForms("frmRptReady"), frmRptReady)
                If mRptReady Is Nothing Then
                    frm = New frmRptReady
                Else
                    mRptReady.RefreshButton()
                End If

            Case 5
                SubMenuMode = 4
                mRptReady = CType(Application.OpenForms("frmRptReady"), frmRptReady)
                If mRptReady Is Nothing Then
                    frm = New frmRptReady
                Else
                    mRptReady.RefreshButton()
                End If
            Case 6
                SubMenuMode = 9
                mRptReady = CType(Application.OpenForms("frmRptReady"), frmRptReady)
                If mRptReady Is Nothing Then
                    frm = New frmRptReady
                Else
                    mRptReady.RefreshButton()
                End If
            ' Buttons 7 to 9 always create a fresh form.
            Case 7
                SubMenuMode = 10
                frm = New frmKaijiSave
            Case 8
                SubMenuMode = 5
                frm = New frmInf_Processed
            Case 9
                SubMenuMode = 6
                frm = New frmSubMenu
        End Select
        ' Recorded even when an existing report form was only refreshed.
        bakMenuIndex = index

        ' Only when a new form was created, every other child with a different Name is closed. A
        ' child sharing the new form's Name is left for MDIChildShow to close.
        If frm IsNot Nothing Then
            For Each cfrm In aform
                If cfrm.Name <> frm.Name Then
                    cfrm.Close()
                    cfrm.Dispose()
                End If
            Next
            MDIChildShow(frm, Me)
        End If
        ' OLE colors are ordered blue, green, red, so &HFFD9D9 gives red D9, green D9 and blue FF
        ' for the active button.
        For n = 0 To ButtonsMenu.Count - 1
            ButtonsMenu(n).BackColor = System.Drawing.SystemColors.Control
        Next
        ButtonsMenu(index).BackColor = System.Drawing.ColorTranslator.FromOle(&HFFD9D9)
    End Sub

    ''' <summary>
    ''' The new form is shown before the old one is closed, so a child stays visible during the
    ''' swap. When the new form is frmPreview, the previous child is left open and only MdiChildForm
    ''' changes.
    ''' </summary>
    Public Sub MDIChildShow(ByVal frm As System.Windows.Forms.Form, ByVal mdi As Form)
        Dim mdiClient As MdiClient = ModuleLibrary.GetMdiClient(Me)
        Dim WkForm As Form = MdiChildForm
        MdiChildForm = frm
        MdiChildForm.MdiParent = mdi
        frm.Show()

        If frm.Name <> "frmPreview" Then
            If WkForm Is Nothing = False Then
                WkForm.Close()
                WkForm.Dispose()
            End If
        End If
    End Sub

    ''' <summary>
    ''' ReDim (9) gives ten slots. A button name not found in PanelLeftMenu leaves Nothing in its
    ''' slot.
    ''' </summary>
    Private Sub SetButtonGroup()
        ReDim ButtonsMenu(9)
        For n As Integer = 0 To ButtonsMenu.Count - 1
            Dim btn As Button = New Button
            btn = CType(PanelLeftMenu.Controls("cmdMenu_" & n.ToString), Button)
            If btn IsNot Nothing Then
                btn.Text = buttonTitle(n)
                btn.Tag = n
                ButtonsMenu(n) = btn
            End If
        Next
        ' Replaces the caption set from buttonTitle(9).
        cmdMenu_9.Text = "初期設定" + vbCrLf + "保　　守"
    End Sub

    Private Sub MDIForm1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim msg As String = ""
        Dim result As Boolean = False
        Dim RtnCode As Integer

        ' Enforces a 1024 by 768 minimum window size.
        Me.MinimumSize = New Size(1024, 768)

        Call SetButtonGroup()
        HiddenMessage = ""
        lblVersion.Text = "Ver. " & My.Application.Info.Version.Major & "." & My.Application.Info.Version.Minor & "." & My.Application.Info.Version.Revision

        'INIファイルロード
        Dim wAppDir As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData)
        Dim appIniName As String = wAppDir & "\netZaimu"
        ' A nonzero return from the first read triggers a second read from the INI file beside the
        ' executable; msg receives the stored path.
        RtnCode = GetIniFile("TargetFiles", "DataName", appIniName & "\HojinTotal.INI", msg)
        If RtnCode Then
            RtnCode = GetIniFile("TargetFiles", "DataName", My.Application.Info.DirectoryPath & "\HojinTotal.INI", msg)
        End If
        mdbName = msg
        ' An empty result falls back to Data\hojin.mdb in the program folder.
        If mdbName = "" Then
            mdbName = My.Application.Info.DirectoryPath & "\Data\hojin.mdb"
        End If
        Try
            ' A missing file jumps to the dialog loop with result still False; an existing file
            ' sets result True, so the loop is skipped.
            If IO.File.Exists(mdbName) = False Then
                MsgBox("データベースが見つかりませんでした。" + vbCr + "使用するデータベース名を指定してください。", MsgBoxStyle.Critical, Me.Text)
                GoTo skip_ad
            End If
            result = True
        Catch ex As Exception
            Console.WriteLine("The process failed: {0}", ex.ToString())
        End Try
skip_ad:
        ' Repeats until a file is chosen; the filter only offers files named DB_VOTES.mdb.
        ' Cancelling asks whether to quit: Yes ends the process at once, No reopens the dialog.
        Do While result = False
            With CommonDialog1
                CommonDialog1.Filter = "法人集計データ(DB_VOTES.mdb)|DB_VOTES.mdb"
                CommonDialog1.InitialDirectory = My.Application.Info.DirectoryPath
                If CommonDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    mdbName = CommonDialog1.FileName
                    result = True
                Else
                    If MsgBox("データベースが選択されませんでした。" & vbCr & "アプリケーションを終了しますか？", MsgBoxStyle.YesNo, Me.Text) = MsgBoxResult.Yes Then
                        End
                    End If
                End If
            End With
        Loop

        ' Stores the program folder in the registry settings for this assembly.
        SaveSetting(My.Application.Info.AssemblyName, "FILES", "APP_PATH", My.Application.Info.DirectoryPath)

        '------------------------------
        '使用するデータベースファイルを開く
        '------------------------------
        DB = New ADODB.Connection
        DB.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdbName
        ' Any exception from opening or from the startup calls below is shown in one message box,
        ' and loading continues.
        Try
            DB.Open()
            GetStartFinalDay(StartDay, FinalDay, -1)
            ' The output year and month settings are reset to 1990 and 4 on every start.
            SaveSetting(My.Application.Info.AssemblyName, "PRINT", "OUTPUTYEAR", CStr(1990))
            SaveSetting(My.Application.Info.AssemblyName, "PRINT", "OUTPUTMONTH", CStr(4))
            DB_Update()
            GetHoujin()
        Catch ex As Exception
            MessageBox.Show(Me, "データベースに接続できませんでした。" & vbCrLf & ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try

    End Sub

    Private Sub MDIForm1_FormClosing(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        Dim RtnCode As Integer
        '------------
        '開いているデータベースを閉じる
        '------------
        Dim ldbName As String

        ' State 0 is the closed state of an ADODB connection.
        If DB.State <> 0 Then
            DB.Close()
        End If
        If DB.State = 0 Then
            ' Jet keeps its lock file beside the database with the same name and an .ldb
            ' extension; it is removed before compacting. The message returned by CompactDB is not
            ' acted on.
            ldbName = IO.Path.ChangeExtension(mdbName, "ldb") 'ロックファイル名取得
            Try
                If IO.File.Exists(ldbName) Then IO.File.Delete(ldbName) 'ロックファイル削除
                If CompactDB(IO.Path.GetDirectoryName(Application.ExecutablePath), mdbName) <> "" Then
                End If
            Catch ex As Exception
                Console.Write(ex.Message)
            End Try
        End If

        Dim wAppDir As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData)
        Dim appIniName As String = wAppDir & "\netZaimu"

        Dim wkDBName As String = mdbName
        ' Creates the folder before writing, so the next load finds this INI file on its first
        ' read.
        If Not System.IO.Directory.Exists(appIniName) Then
            System.IO.Directory.CreateDirectory(appIniName)
        End If
        ' Writes the path in use so that the next start opens the same database.
        RtnCode = PutIniFile("TargetFiles", "DataName", appIniName & "\HojinTotal.INI", wkDBName)

        End
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Compacts only when DataInputCount is above zero, and otherwise returns an empty string. A
    ''' waiting form is shown and DoEvents lets it paint, then Jet compacts into temp\CompactDB.mdb
    ''' under the roaming netZaimu folder. The copy then replaces the original. Any failure is
    ''' returned as the exception message instead of being thrown.
    ''' </summary>
    Public Shared Function CompactDB(ByVal appPath As String, ByVal srcDBName As String) As String
        Dim msg As String = ""
        Dim jetEngine As JRO.JetEngine = New JRO.JetEngine
        Dim Conn As ADODB.Connection = New ADODB.Connection
        Dim tempDBName As String = "temp"
        Dim tempCompactName As String = "CompactDB.mdb"

        Try
            If DataInputCount > 0 Then

                Dim mForm As FormEndMessage = New FormEndMessage
                mForm.Show()
                Application.DoEvents()
                Try
                    Dim appIniName As String = System.Environment.GetFolderPath(System.Environment.SpecialFolder.ApplicationData) + "\netZaimu"
                    Dim dbName As String
                    Dim srcDBPath As String
                    Dim tmpDBPath As String

                    If Conn.State Then
                        Conn.Close()
                    End If
                    dbName = System.IO.Path.GetFileName(srcDBName)
                    tmpDBPath = appIniName & "\" & tempDBName & "\"
                    If Not System.IO.Directory.Exists(tmpDBPath) Then
                        System.IO.Directory.CreateDirectory(tmpDBPath)
                    End If
                    srcDBPath = tmpDBPath + tempCompactName
                    ' JRO CompactDatabase fails if the destination file already exists, so a
                    ' leftover copy is removed first.
                    If System.IO.File.Exists(srcDBPath) Then
                        System.IO.File.Delete(srcDBPath)
                    End If
                    jetEngine.CompactDatabase("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & srcDBName, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & srcDBPath)
                    ' Overwrites the original database with the compacted copy.
                    My.Computer.FileSystem.MoveFile(srcDBPath, srcDBName, True)
                    mForm.Close()
                    mForm.Dispose()
                Catch ex As Exception
                    If (mForm Is Nothing) = False Then
                        mForm.Close()
                        mForm.Dispose()
                    End If
                    msg = ex.Message
                End Try
            End If
        Catch ex As Exception
            msg = ex.Message
        End Try
        Return msg
    End Function

    Private Sub MDIForm1_Resize(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        Dim mdiChildSize As System.Drawing.Size
        Dim mdiClient As MdiClient
        Dim mdiCtrl As Control
        Dim showForm As Form
        ' Status bar panels split the width 80/20; a 1000-pixel window gives 800 and 200.
        StatusBar1.Items(0).Width = CInt(Me.Width * 0.8)
        StatusBar1.Items(1).Width = Me.Width - StatusBar1.Items(0).Width
        mdiChildSize = New System.Drawing.Size
        ' The MdiClient control's client area is the space children are positioned within.
        For Each mdiCtrl In Me.Controls
            If TypeOf mdiCtrl Is MdiClient Then
                mdiChildSize.Width = mdiCtrl.ClientRectangle.Width
                mdiChildSize.Height = mdiCtrl.ClientRectangle.Height
                Exit For
            End If
        Next
        'サブフォームの位置をmainを基準に設定
        For Each showForm In Me.MdiChildren
            ' Children are centered; a 1000 by 700 area with a 600 by 400 child gives left 200,
            ' top 150, and a larger child gets negative values. With MaxMDIChild set, each child
            ' fills the area from the origin instead.
            If MaxMDIChild = False Then
                showForm.Left = CInt((mdiChildSize.Width - showForm.Width) / 2)
                showForm.Top = CInt((mdiChildSize.Height - showForm.Height) / 2)
            Else
                mdiClient = ModuleLibrary.GetMdiClient(Me)
                If mdiClient Is Nothing = False Then
                    showForm.Location = New Drawing.Point(0, 0)
                    showForm.Size = mdiClient.ClientRectangle.Size
                End If
            End If
        Next
    End Sub

    Private Sub MDIFormMain_Shown(sender As Object, e As System.EventArgs) Handles MyBase.Shown
        ' Publishes this window as TopForm once it is first shown.
        TopForm = Me
    End Sub
End Class
