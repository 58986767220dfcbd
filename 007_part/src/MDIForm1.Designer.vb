<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MDIForm1
#Region "Windows フォーム デザイナによって生成されたコード "

	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub

	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub

	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Public WithEvents ImgUser As System.Windows.Forms.PictureBox
	Public WithEvents PanelLoinMode As System.Windows.Forms.Panel
	Public WithEvents PanelTop As System.Windows.Forms.Panel

	'メモ : 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MDIForm1))
        Me.PanelTop = New System.Windows.Forms.Panel
        Me.PanelTitle = New System.Windows.Forms.Panel
        Me.lblOperateMonth = New System.Windows.Forms.Label
        Me.lblKubunName = New System.Windows.Forms.Label
        Me.PanelLoinMode = New System.Windows.Forms.Panel
        Me.lblUserType = New System.Windows.Forms.Label
        Me.ImgUser = New System.Windows.Forms.PictureBox
        Me.PanelTop.SuspendLayout()
        Me.PanelTitle.SuspendLayout()
        Me.PanelLoinMode.SuspendLayout()
        CType(Me.ImgUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelTop
        '
        Me.PanelTop.BackColor = System.Drawing.Color.PaleGoldenrod
        Me.PanelTop.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelTop.Controls.Add(Me.PanelTitle)
        Me.PanelTop.Controls.Add(Me.PanelLoinMode)
        Me.PanelTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelTop.Size = New System.Drawing.Size(982, 45)
        Me.PanelTop.TabIndex = 30
        Me.PanelTop.TabStop = True
        '
        'PanelTitle
        '
        Me.PanelTitle.AutoSize = True
        Me.PanelTitle.BackColor = System.Drawing.Color.Transparent
        Me.PanelTitle.Controls.Add(Me.lblOperateMonth)
        Me.PanelTitle.Controls.Add(Me.lblKubunName)
        Me.PanelTitle.Location = New System.Drawing.Point(101, 6)
        Me.PanelTitle.Name = "PanelTitle"
        Me.PanelTitle.Padding = New System.Windows.Forms.Padding(2)
        Me.PanelTitle.Size = New System.Drawing.Size(646, 29)
        Me.PanelTitle.TabIndex = 34
        '
        'lblOperateMonth
        '
        Me.lblOperateMonth.BackColor = System.Drawing.Color.DarkOliveGreen
        Me.lblOperateMonth.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOperateMonth.Dock = System.Windows.Forms.DockStyle.Right
        Me.lblOperateMonth.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblOperateMonth.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblOperateMonth.Location = New System.Drawing.Point(484, 2)
        Me.lblOperateMonth.Name = "lblOperateMonth"
        Me.lblOperateMonth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOperateMonth.Size = New System.Drawing.Size(160, 25)
        Me.lblOperateMonth.TabIndex = 35
        Me.lblOperateMonth.Text = "処理年月：2012年04月"
        Me.lblOperateMonth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKubunName
        '
        Me.lblKubunName.BackColor = System.Drawing.Color.DarkSlateGray
        Me.lblKubunName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblKubunName.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblKubunName.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKubunName.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.lblKubunName.Location = New System.Drawing.Point(2, 2)
        Me.lblKubunName.Name = "lblKubunName"
        Me.lblKubunName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblKubunName.Size = New System.Drawing.Size(480, 25)
        Me.lblKubunName.TabIndex = 33
        Me.lblKubunName.Text = "区分名："
        Me.lblKubunName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelLoinMode
        '
        Me.PanelLoinMode.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PanelLoinMode.BackColor = System.Drawing.SystemColors.Window
        Me.PanelLoinMode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelLoinMode.Controls.Add(Me.lblUserType)
        Me.PanelLoinMode.Controls.Add(Me.ImgUser)
        Me.PanelLoinMode.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelLoinMode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelLoinMode.Location = New System.Drawing.Point(771, 6)
        Me.PanelLoinMode.Name = "PanelLoinMode"
        Me.PanelLoinMode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelLoinMode.Size = New System.Drawing.Size(197, 29)
        Me.PanelLoinMode.TabIndex = 33
        Me.PanelLoinMode.TabStop = True
        '
        'lblUserType
        '
        Me.lblUserType.BackColor = System.Drawing.SystemColors.Window
        Me.lblUserType.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUserType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblUserType.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblUserType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUserType.Location = New System.Drawing.Point(29, 0)
        Me.lblUserType.Name = "lblUserType"
        Me.lblUserType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUserType.Size = New System.Drawing.Size(164, 25)
        Me.lblUserType.TabIndex = 35
        Me.lblUserType.Text = "Label1"
        Me.lblUserType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ImgUser
        '
        Me.ImgUser.Cursor = System.Windows.Forms.Cursors.Default
        Me.ImgUser.Dock = System.Windows.Forms.DockStyle.Left
        Me.ImgUser.Location = New System.Drawing.Point(0, 0)
        Me.ImgUser.Name = "ImgUser"
        Me.ImgUser.Size = New System.Drawing.Size(29, 25)
        Me.ImgUser.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.ImgUser.TabIndex = 0
        Me.ImgUser.TabStop = False
        '
        'MDIForm1
        '
        Me.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.ClientSize = New System.Drawing.Size(982, 685)
        Me.Controls.Add(Me.PanelTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "MDIForm1"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text = "財務会計（新会計対応）"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.PanelTop.ResumeLayout(False)
        Me.PanelTop.PerformLayout()
        Me.PanelTitle.ResumeLayout(False)
        Me.PanelLoinMode.ResumeLayout(False)
        CType(Me.ImgUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents lblUserType As System.Windows.Forms.Label
    Friend WithEvents PanelTitle As System.Windows.Forms.Panel
    Public WithEvents lblOperateMonth As System.Windows.Forms.Label
    Public WithEvents lblKubunName As System.Windows.Forms.Label
#End Region
End Class
