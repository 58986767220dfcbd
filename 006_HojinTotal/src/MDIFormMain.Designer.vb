<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MDIFormMain
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
    Private WithEvents _StatusBar1_Panel2 As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents _StatusBar1_Panel1 As System.Windows.Forms.ToolStripStatusLabel
    Private WithEvents CommonDialog1 As System.Windows.Forms.OpenFileDialog
    Public WithEvents StatusBar1 As System.Windows.Forms.StatusStrip
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MDIFormMain))
        Me.StatusBar1 = New System.Windows.Forms.StatusStrip()
        Me._StatusBar1_Panel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me._StatusBar1_Panel2 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.CommonDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.cmdMenu_0 = New System.Windows.Forms.Button()
        Me.cmdMenu_1 = New System.Windows.Forms.Button()
        Me.cmdMenu_2 = New System.Windows.Forms.Button()
        Me.cmdMenu_3 = New System.Windows.Forms.Button()
        Me.cmdMenu_4 = New System.Windows.Forms.Button()
        Me.cmdMenu_5 = New System.Windows.Forms.Button()
        Me.cmdMenu_8 = New System.Windows.Forms.Button()
        Me.cmdMenu_9 = New System.Windows.Forms.Button()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.PanelLeftMenu = New System.Windows.Forms.Panel()
        Me.cmdMenu_7 = New System.Windows.Forms.Button()
        Me.cmdMenu_6 = New System.Windows.Forms.Button()
        Me.PanelSystemEnd = New System.Windows.Forms.Panel()
        Me.cmdClose = New System.Windows.Forms.Button()
        Me.StatusBar1.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelLeftMenu.SuspendLayout()
        Me.PanelSystemEnd.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusBar1
        '
        Me.StatusBar1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me._StatusBar1_Panel1, Me._StatusBar1_Panel2, Me.ToolStripStatusLabel1})
        Me.StatusBar1.Location = New System.Drawing.Point(0, 650)
        Me.StatusBar1.Name = "StatusBar1"
        Me.StatusBar1.Size = New System.Drawing.Size(955, 22)
        Me.StatusBar1.TabIndex = 4
        '
        '_StatusBar1_Panel1
        '
        Me._StatusBar1_Panel1.AutoSize = False
        Me._StatusBar1_Panel1.BackColor = System.Drawing.SystemColors.Control
        Me._StatusBar1_Panel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel1.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel1.Name = "_StatusBar1_Panel1"
        Me._StatusBar1_Panel1.Size = New System.Drawing.Size(96, 23)
        Me._StatusBar1_Panel1.Text = "aaaaaa"
        Me._StatusBar1_Panel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._StatusBar1_Panel1.Visible = False
        '
        '_StatusBar1_Panel2
        '
        Me._StatusBar1_Panel2.AutoSize = False
        Me._StatusBar1_Panel2.BackColor = System.Drawing.SystemColors.Control
        Me._StatusBar1_Panel2.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me._StatusBar1_Panel2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me._StatusBar1_Panel2.Margin = New System.Windows.Forms.Padding(0)
        Me._StatusBar1_Panel2.Name = "_StatusBar1_Panel2"
        Me._StatusBar1_Panel2.Size = New System.Drawing.Size(96, 23)
        Me._StatusBar1_Panel2.Text = "bbbbb"
        Me._StatusBar1_Panel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me._StatusBar1_Panel2.Visible = False
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(136, 18)
        Me.ToolStripStatusLabel1.Text = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Visible = False
        '
        'cmdMenu_0
        '
        Me.cmdMenu_0.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMenu_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMenu_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMenu_0.Image = CType(resources.GetObject("cmdMenu_0.Image"), System.Drawing.Image)
        Me.cmdMenu_0.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdMenu_0.Location = New System.Drawing.Point(15, 15)
        Me.cmdMenu_0.Name = "cmdMenu_0"
        Me.cmdMenu_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMenu_0.Size = New System.Drawing.Size(134, 46)
        Me.cmdMenu_0.TabIndex = 0
        Me.cmdMenu_0.Text = "データ取込"
        Me.cmdMenu_0.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdMenu_0.UseVisualStyleBackColor = False
        '
        'cmdMenu_1
        '
        Me.cmdMenu_1.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMenu_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMenu_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMenu_1.Image = CType(resources.GetObject("cmdMenu_1.Image"), System.Drawing.Image)
        Me.cmdMenu_1.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdMenu_1.Location = New System.Drawing.Point(15, 67)
        Me.cmdMenu_1.Name = "cmdMenu_1"
        Me.cmdMenu_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMenu_1.Size = New System.Drawing.Size(134, 46)
        Me.cmdMenu_1.TabIndex = 1
        Me.cmdMenu_1.Text = "法人・事業" & vbCrLf & "区分別帳票出力"
        Me.cmdMenu_1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdMenu_1.UseVisualStyleBackColor = False
        '
        'cmdMenu_2
        '
        Me.cmdMenu_2.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMenu_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMenu_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMenu_2.Image = CType(resources.GetObject("cmdMenu_2.Image"), System.Drawing.Image)
        Me.cmdMenu_2.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdMenu_2.Location = New System.Drawing.Point(15, 119)
        Me.cmdMenu_2.Name = "cmdMenu_2"
        Me.cmdMenu_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMenu_2.Size = New System.Drawing.Size(134, 46)
        Me.cmdMenu_2.TabIndex = 2
        Me.cmdMenu_2.Text = "拠　　点" & vbCrLf & "区分別帳票出力"
        Me.cmdMenu_2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdMenu_2.UseVisualStyleBackColor = False
        '
        'cmdMenu_3
        '
        Me.cmdMenu_3.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMenu_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMenu_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMenu_3.Image = CType(resources.GetObject("cmdMenu_3.Image"), System.Drawing.Image)
        Me.cmdMenu_3.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdMenu_3.Location = New System.Drawing.Point(15, 171)
        Me.cmdMenu_3.Name = "cmdMenu_3"
        Me.cmdMenu_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMenu_3.Size = New System.Drawing.Size(134, 46)
        Me.cmdMenu_3.TabIndex = 3
        Me.cmdMenu_3.Text = "拠点・ｻｰﾋﾞｽ" & vbCrLf & "区分別帳票出力"
        Me.cmdMenu_3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdMenu_3.UseVisualStyleBackColor = False
        '
        'cmdMenu_4
        '
        Me.cmdMenu_4.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMenu_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMenu_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMenu_4.Image = CType(resources.GetObject("cmdMenu_4.Image"), System.Drawing.Image)
        Me.cmdMenu_4.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdMenu_4.Location = New System.Drawing.Point(15, 223)
        Me.cmdMenu_4.Name = "cmdMenu_4"
        Me.cmdMenu_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMenu_4.Size = New System.Drawing.Size(134, 46)
        Me.cmdMenu_4.TabIndex = 4
        Me.cmdMenu_4.Text = "就労支援事業" & vbCrLf & "帳票出力"
        Me.cmdMenu_4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdMenu_4.UseVisualStyleBackColor = False
        '
        'cmdMenu_5
        '
        Me.cmdMenu_5.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMenu_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMenu_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMenu_5.Image = CType(resources.GetObject("cmdMenu_5.Image"), System.Drawing.Image)
        Me.cmdMenu_5.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdMenu_5.Location = New System.Drawing.Point(15, 275)
        Me.cmdMenu_5.Name = "cmdMenu_5"
        Me.cmdMenu_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMenu_5.Size = New System.Drawing.Size(134, 46)
        Me.cmdMenu_5.TabIndex = 5
        Me.cmdMenu_5.Text = "集計帳票出力"
        Me.cmdMenu_5.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdMenu_5.UseVisualStyleBackColor = False
        '
        'cmdMenu_8
        '
        Me.cmdMenu_8.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMenu_8.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMenu_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMenu_8.Image = CType(resources.GetObject("cmdMenu_8.Image"), System.Drawing.Image)
        Me.cmdMenu_8.Location = New System.Drawing.Point(15, 433)
        Me.cmdMenu_8.Name = "cmdMenu_8"
        Me.cmdMenu_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMenu_8.Size = New System.Drawing.Size(134, 46)
        Me.cmdMenu_8.TabIndex = 6
        Me.cmdMenu_8.Text = "状　　態"
        Me.cmdMenu_8.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdMenu_8.UseVisualStyleBackColor = False
        '
        'cmdMenu_9
        '
        Me.cmdMenu_9.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMenu_9.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMenu_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMenu_9.Image = CType(resources.GetObject("cmdMenu_9.Image"), System.Drawing.Image)
        Me.cmdMenu_9.Location = New System.Drawing.Point(15, 485)
        Me.cmdMenu_9.Name = "cmdMenu_9"
        Me.cmdMenu_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMenu_9.Size = New System.Drawing.Size(134, 46)
        Me.cmdMenu_9.TabIndex = 7
        Me.cmdMenu_9.Text = "初期設定"
        Me.cmdMenu_9.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdMenu_9.UseVisualStyleBackColor = False
        '
        'PanelTop
        '
        Me.PanelTop.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.PanelTop.Controls.Add(Me.Panel1)
        Me.PanelTop.Controls.Add(Me.lblTitle)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(955, 32)
        Me.PanelTop.TabIndex = 6
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.lblVersion)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(755, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(0, 0, 12, 0)
        Me.Panel1.Size = New System.Drawing.Size(200, 32)
        Me.Panel1.TabIndex = 14
        '
        'lblVersion
        '
        Me.lblVersion.BackColor = System.Drawing.Color.Transparent
        Me.lblVersion.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblVersion.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.lblVersion.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblVersion.Location = New System.Drawing.Point(0, 17)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblVersion.Size = New System.Drawing.Size(188, 15)
        Me.lblVersion.TabIndex = 14
        Me.lblVersion.Text = "Label1"
        Me.lblVersion.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitle.Font = New System.Drawing.Font("ＭＳ ゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.Blue
        Me.lblTitle.Location = New System.Drawing.Point(0, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle.Size = New System.Drawing.Size(955, 32)
        Me.lblTitle.TabIndex = 4
        Me.lblTitle.Text = "財務会計システム法人集計"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelLeftMenu
        '
        Me.PanelLeftMenu.BackColor = System.Drawing.SystemColors.Control
        Me.PanelLeftMenu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelLeftMenu.Controls.Add(Me.cmdMenu_7)
        Me.PanelLeftMenu.Controls.Add(Me.cmdMenu_6)
        Me.PanelLeftMenu.Controls.Add(Me.cmdMenu_0)
        Me.PanelLeftMenu.Controls.Add(Me.cmdMenu_1)
        Me.PanelLeftMenu.Controls.Add(Me.cmdMenu_2)
        Me.PanelLeftMenu.Controls.Add(Me.cmdMenu_3)
        Me.PanelLeftMenu.Controls.Add(Me.cmdMenu_4)
        Me.PanelLeftMenu.Controls.Add(Me.cmdMenu_5)
        Me.PanelLeftMenu.Controls.Add(Me.cmdMenu_8)
        Me.PanelLeftMenu.Controls.Add(Me.cmdMenu_9)
        Me.PanelLeftMenu.Controls.Add(Me.PanelSystemEnd)
        Me.PanelLeftMenu.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelLeftMenu.Location = New System.Drawing.Point(0, 32)
        Me.PanelLeftMenu.Name = "PanelLeftMenu"
        Me.PanelLeftMenu.Size = New System.Drawing.Size(166, 618)
        Me.PanelLeftMenu.TabIndex = 7
        '
        'cmdMenu_7
        '
        Me.cmdMenu_7.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMenu_7.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMenu_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMenu_7.Image = CType(resources.GetObject("cmdMenu_7.Image"), System.Drawing.Image)
        Me.cmdMenu_7.Location = New System.Drawing.Point(15, 381)
        Me.cmdMenu_7.Name = "cmdMenu_7"
        Me.cmdMenu_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMenu_7.Size = New System.Drawing.Size(134, 46)
        Me.cmdMenu_7.TabIndex = 9
        Me.cmdMenu_7.Text = "財務開示データ出力"
        Me.cmdMenu_7.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdMenu_7.UseVisualStyleBackColor = False
        '
        'cmdMenu_6
        '
        Me.cmdMenu_6.BackColor = System.Drawing.SystemColors.Control
        Me.cmdMenu_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdMenu_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdMenu_6.Image = CType(resources.GetObject("cmdMenu_6.Image"), System.Drawing.Image)
        Me.cmdMenu_6.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmdMenu_6.Location = New System.Drawing.Point(15, 327)
        Me.cmdMenu_6.Name = "cmdMenu_6"
        Me.cmdMenu_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdMenu_6.Size = New System.Drawing.Size(134, 46)
        Me.cmdMenu_6.TabIndex = 8
        Me.cmdMenu_6.Text = "集計内部取引帳票出力"
        Me.cmdMenu_6.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdMenu_6.UseVisualStyleBackColor = False
        '
        'PanelSystemEnd
        '
        Me.PanelSystemEnd.Controls.Add(Me.cmdClose)
        Me.PanelSystemEnd.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelSystemEnd.Location = New System.Drawing.Point(0, 539)
        Me.PanelSystemEnd.Name = "PanelSystemEnd"
        Me.PanelSystemEnd.Size = New System.Drawing.Size(162, 75)
        Me.PanelSystemEnd.TabIndex = 1
        '
        'cmdClose
        '
        Me.cmdClose.BackColor = System.Drawing.SystemColors.Control
        Me.cmdClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdClose.Image = CType(resources.GetObject("cmdClose.Image"), System.Drawing.Image)
        Me.cmdClose.Location = New System.Drawing.Point(15, 9)
        Me.cmdClose.Name = "cmdClose"
        Me.cmdClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdClose.Size = New System.Drawing.Size(134, 49)
        Me.cmdClose.TabIndex = 2
        Me.cmdClose.Text = "終　了"
        Me.cmdClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.cmdClose.UseVisualStyleBackColor = False
        '
        'MDIFormMain
        '
        Me.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.ClientSize = New System.Drawing.Size(955, 672)
        Me.Controls.Add(Me.PanelLeftMenu)
        Me.Controls.Add(Me.PanelTop)
        Me.Controls.Add(Me.StatusBar1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "MDIFormMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "法人集計"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.StatusBar1.ResumeLayout(False)
        Me.StatusBar1.PerformLayout()
        Me.PanelTop.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.PanelLeftMenu.ResumeLayout(False)
        Me.PanelSystemEnd.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Private WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents PanelLeftMenu As System.Windows.Forms.Panel
    Friend WithEvents PanelSystemEnd As System.Windows.Forms.Panel
    Private WithEvents cmdClose As System.Windows.Forms.Button
    Private WithEvents cmdMenu_0 As System.Windows.Forms.Button
    Private WithEvents cmdMenu_1 As System.Windows.Forms.Button
    Private WithEvents cmdMenu_2 As System.Windows.Forms.Button
    Private WithEvents cmdMenu_3 As System.Windows.Forms.Button
    Private WithEvents cmdMenu_4 As System.Windows.Forms.Button
    Private WithEvents cmdMenu_5 As System.Windows.Forms.Button
    Private WithEvents cmdMenu_8 As System.Windows.Forms.Button
    Private WithEvents cmdMenu_9 As System.Windows.Forms.Button
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents lblVersion As System.Windows.Forms.Label
    Private WithEvents cmdMenu_6 As System.Windows.Forms.Button
    Private WithEvents cmdMenu_7 As System.Windows.Forms.Button
#End Region
End Class
