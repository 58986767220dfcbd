' An MDI child submenu that, in StdMaster mode, labels and shows a set of image buttons and opens
' the matching master-maintenance form for a clicked button. Its state is shared with the main MDI
' form: it toggles the left menu panel's Enabled flag, writes status-bar text, and sets
' ResetMenuIndex when closed. A Ctrl+Shift key sequence switches a hidden mode held in
' HiddenMessage and HiddenWord. The form sizes itself to 539 by 274 and centres in the MDI client
' area, both in the constructor and again once shown.
Partial Friend Class frmSubMenu
	Inherits System.Windows.Forms.Form

    Private Shared SubChildForm As Form
    Private Sub frmSubMenu_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode
        ' Integer division by &H10000 keeps only the modifier bits: Shift is 1, Ctrl is 2 and Alt
        ' is 4. For example, Ctrl+Shift+D gives (&H44 Or &H30000) \ &H10000 = 3.
        Dim Shift As Integer = eventArgs.KeyData \ &H10000

        If KeyCode = vbKeyD And Shift = 3 Then
            KeyCode = 0
            HiddenMessage = "shadowskill"
            HiddenWord = HWORD_CANCEL
            MDIFormMain.StatusBar1.Items(1).Text = "各種 Shift + ?"
            MDIFormMain.StatusBar1.Items(2).Text = "解除キー　Shift+Ctrl+Z"
            System.Windows.Forms.Application.DoEvents()
        ElseIf HiddenMessage = "shadowskill" And KeyCode = vbKeyZ And Shift = 3 Then
            HiddenMessage = ""
            HiddenWord = HWORD_CANCEL
            MDIFormMain.StatusBar1.Items(1).Text = ""
            MDIFormMain.StatusBar1.Items(2).Text = ""
        ElseIf HiddenMessage = "shadowskill" And KeyCode = vbKeyK And Shift = 1 Then
            MDIFormMain.StatusBar1.Items(1).Text = "裏技： 固定コードの表示 "
            HiddenWord = HWORD_CODE
		End If
	End Sub
	
	
	Private Sub comButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comButton.Click
        ' The control-array index decides which form opens. Only indices 0, 1, 2 and 5 are mapped,
        ' which matches the buttons that SetCaption leaves visible.
        Dim Index As Integer = comButton.GetIndex(eventSender)

        ' The left menu is disabled before the child form opens, so it cannot launch another
        ' screen in the meantime.
        MDIFormMain.PanelLeftMenu.Enabled = False

        If SubMenuMode = StdMaster Then
            Select Case Index
                Case 0
                    MDIFormMain.MDIChildShow(New frmMas_Basic, Me.MdiParent)
                Case 1
                    MDIFormMain.MDIChildShow(New frmMas_Group2, Me.MdiParent)
                Case 2
                    MDIFormMain.MDIChildShow(New frmMas_GroupSyurou, Me.MdiParent)
                Case 5
                    MDIFormMain.MDIChildShow(New frmKaijiKyoten, Me.MdiParent)
            End Select
        End If

    End Sub
	
	Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
		Me.Close()
		Me.Dispose()
    End Sub

    Private Sub frmSubMenu_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        SetCaption()
        MDIFormMain.PanelLeftMenu.Enabled = True

        Me.Height = 274
        Me.Width = 539

    End Sub
	
	Private Sub SetCaption()
		Dim Cnt As Integer
		
		' Every button is made visible first, so each mode then only hides the buttons it does not
		' use.
		For Cnt = 0 To 10
            comButton(Cnt).Visible = True
        Next Cnt


        If SubMenuMode = StdMaster Then
            Me.Text = "初期設定メニュー"
            comButton(0).Text = "法人名登録"
            comButton(0).Image = My.Resources.ico101.ToBitmap
            comButton(1).Text = "集計名登録"
            comButton(1).Image = My.Resources.ico102.ToBitmap
            comButton(2).Text = "就労集計名登録"
            comButton(2).Image = My.Resources.ico110.ToBitmap
            comButton(3).Visible = False
            comButton(4).Visible = False
            comButton(5).Text = "開示集計名登録"
            comButton(5).Image = My.Resources.grid_row_insert_below.ToBitmap
            comButton(5).Visible = True
            comButton(6).Visible = False
            comButton(7).Visible = False
            comButton(8).Text = "バックアップ"
            comButton(8).Visible = False
            comButton(9).Visible = False
            comButton(10).Visible = False

            Dim rs As ADODB.Recordset
            Dim sb As New System.Text.StringBuilder

            sb.AppendLine("SELECT")
            sb.AppendLine("  *")
            sb.AppendLine("FROM")
            sb.AppendLine("  M_施設情報")
            rs = New ADODB.Recordset
            ' A forward-only, read-only cursor is enough here, because the only question is
            ' whether any row exists.
            rs.Open(sb.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            ' If the facility table has no row, the summary-name button stays disabled.
            If rs.EOF = True Then
                comButton(1).Enabled = False
            Else
                comButton(1).Enabled = True
            End If
            rs.Close()
            rs = Nothing
        End If


    End Sub

    Public Sub New()

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.Height = 274
        Me.Width = 539
        ' MDIの中心座標に移動
        Dim mdiClientObject As System.Windows.Forms.MdiClient = GetMdiClient(TopForm)
        If mdiClientObject IsNot Nothing Then
            ' With a client width of 1000, (1000 − 539) / 2 = 230.5, and the Double result is
            ' converted to an Integer for Left.
            Me.Left = (mdiClientObject.Size.Width - Me.Size.Width) / 2
            Me.Top = (mdiClientObject.Size.Height - Me.Size.Height) / 2
        End If
    End Sub

    Private Sub frmSubMenu_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As [Boolean] = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        MainFormActive()

        ' The Cancel value is written back unchanged, so closing is never blocked here.
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub frmSubMenu_Resize(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Resize
    End Sub

    Private Sub frmSubMenu_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' MDIの中心座標に移動
        Dim mdiClientObject As System.Windows.Forms.MdiClient = GetMdiClient(MdiParent)
        If mdiClientObject IsNot Nothing Then
            Me.Left = (mdiClientObject.Size.Width - Me.Size.Width) / 2
            Me.Top = (mdiClientObject.Size.Height - Me.Size.Height) / 2
        End If
    End Sub

    Private Sub frmSubMenu_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' The menu index is reset only when the parent really is MDIFormMain, which keeps the cast
        ' on the next line valid.
        If TypeOf Me.MdiParent Is MDIFormMain Then
            Dim mainForm As MDIFormMain = Me.MdiParent
            mainForm.ResetMenuIndex = -1
        End If
    End Sub
End Class
