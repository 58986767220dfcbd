<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmLogIn
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()

		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
	Private WithEvents Picture2 As System.Windows.Forms.PictureBox
	Private WithEvents Label4 As System.Windows.Forms.Label
	Private WithEvents Picture1 As System.Windows.Forms.Panel
	Private WithEvents lblVer As System.Windows.Forms.Label
	Private WithEvents lblProductName As System.Windows.Forms.Label
	Private WithEvents lblMsg As System.Windows.Forms.Label
	Private WithEvents imgLogo As System.Windows.Forms.PictureBox
	Private WithEvents PanelBase As System.Windows.Forms.Panel
	Private WithEvents Label5 As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
	Private WithEvents comOk As System.Windows.Forms.Button
	Private WithEvents comCancel As System.Windows.Forms.Button
	Private WithEvents Frame2 As System.Windows.Forms.GroupBox
	Private WithEvents txtUserName As System.Windows.Forms.TextBox
	Private WithEvents txtPassword As System.Windows.Forms.TextBox
	Private WithEvents Label2 As System.Windows.Forms.Label
	Private WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Private WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Panel3 As System.Windows.Forms.Panel
	Private WithEvents ListView1 As System.Windows.Forms.ListView
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLogIn))
		Me.Picture2 = New System.Windows.Forms.PictureBox
		Me.PanelBase = New System.Windows.Forms.Panel
		Me.Label5 = New System.Windows.Forms.Label
		Me.Picture1 = New System.Windows.Forms.Panel
		Me.Panel3 = New System.Windows.Forms.Panel
		Me.ListView1 = New System.Windows.Forms.ListView
		Me.Panel2 = New System.Windows.Forms.Panel
		Me.comOk = New System.Windows.Forms.Button
		Me.comCancel = New System.Windows.Forms.Button
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.txtUserName = New System.Windows.Forms.TextBox
		Me.txtPassword = New System.Windows.Forms.TextBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.Label1 = New System.Windows.Forms.Label
		Me.lblVer = New System.Windows.Forms.Label
		Me.lblProductName = New System.Windows.Forms.Label
		Me.lblMsg = New System.Windows.Forms.Label
		Me.imgLogo = New System.Windows.Forms.PictureBox
		Me.Label4 = New System.Windows.Forms.Label
		CType(Me.Picture2, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.PanelBase.SuspendLayout()
		Me.Picture1.SuspendLayout()
		Me.Panel3.SuspendLayout()
		Me.Panel2.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.Panel1.SuspendLayout()
		CType(Me.imgLogo, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'Picture2
		'
		Me.Picture2.BackColor = System.Drawing.SystemColors.Control
		Me.Picture2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Picture2.Image = CType(resources.GetObject("Picture2.Image"), System.Drawing.Image)
		Me.Picture2.Location = New System.Drawing.Point(446, 19)
		Me.Picture2.Name = "Picture2"
		Me.Picture2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture2.Size = New System.Drawing.Size(88, 27)
		Me.Picture2.TabIndex = 18
		Me.Picture2.TabStop = False
		'
		'PanelBase
		'
		Me.PanelBase.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(200, Byte), Integer))
		Me.PanelBase.Controls.Add(Me.Label5)
		Me.PanelBase.Controls.Add(Me.Picture2)
		Me.PanelBase.Controls.Add(Me.Picture1)
		Me.PanelBase.Controls.Add(Me.lblVer)
		Me.PanelBase.Controls.Add(Me.lblProductName)
		Me.PanelBase.Controls.Add(Me.lblMsg)
		Me.PanelBase.Controls.Add(Me.imgLogo)
		Me.PanelBase.Controls.Add(Me.Label4)
		Me.PanelBase.Dock = System.Windows.Forms.DockStyle.Fill
		Me.PanelBase.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.PanelBase.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PanelBase.Location = New System.Drawing.Point(2, 2)
		Me.PanelBase.Name = "PanelBase"
		Me.PanelBase.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PanelBase.Size = New System.Drawing.Size(540, 348)
		Me.PanelBase.TabIndex = 4
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.Color.Transparent
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(15, 331)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(217, 14)
		Me.Label5.TabIndex = 15
		Me.Label5.Text = "CopyRight (C) EvtaRex.Corp. 1998-2011"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'Picture1
		'
		Me.Picture1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(200, Byte), Integer))
		Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Picture1.Controls.Add(Me.Panel3)
		Me.Picture1.Controls.Add(Me.Panel2)
		Me.Picture1.Controls.Add(Me.Panel1)
		Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Picture1.Location = New System.Drawing.Point(6, 105)
		Me.Picture1.Name = "Picture1"
		Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture1.Size = New System.Drawing.Size(528, 223)
		Me.Picture1.TabIndex = 6
		Me.Picture1.TabStop = True
		'
		'Panel3
		'
		Me.Panel3.Controls.Add(Me.ListView1)
		Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel3.Location = New System.Drawing.Point(0, 20)
		Me.Panel3.Name = "Panel3"
		Me.Panel3.Padding = New System.Windows.Forms.Padding(10)
		Me.Panel3.Size = New System.Drawing.Size(243, 201)
		Me.Panel3.TabIndex = 0
		'
		'ListView1
		'
		Me.ListView1.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(253, Byte), Integer), CType(CType(255, Byte), Integer))
		Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ListView1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.ListView1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.ListView1.FullRowSelect = True
		Me.ListView1.HideSelection = False
		Me.ListView1.LabelWrap = False
		Me.ListView1.Location = New System.Drawing.Point(10, 10)
		Me.ListView1.MultiSelect = False
		Me.ListView1.Name = "ListView1"
		Me.ListView1.Size = New System.Drawing.Size(223, 181)
		Me.ListView1.TabIndex = 0
		Me.ListView1.UseCompatibleStateImageBehavior = False
		Me.ListView1.View = System.Windows.Forms.View.Details
		'
		'Panel2
		'
		Me.Panel2.Controls.Add(Me.comOk)
		Me.Panel2.Controls.Add(Me.comCancel)
		Me.Panel2.Controls.Add(Me.Frame2)
		Me.Panel2.Dock = System.Windows.Forms.DockStyle.Right
		Me.Panel2.Location = New System.Drawing.Point(243, 20)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(283, 201)
		Me.Panel2.TabIndex = 1
		'
		'comOk
		'
		Me.comOk.BackColor = System.Drawing.SystemColors.Control
		Me.comOk.Cursor = System.Windows.Forms.Cursors.Default
		Me.comOk.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comOk.Location = New System.Drawing.Point(35, 162)
		Me.comOk.Name = "comOk"
		Me.comOk.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comOk.Size = New System.Drawing.Size(85, 27)
		Me.comOk.TabIndex = 2
		Me.comOk.Text = "OK"
		Me.comOk.UseVisualStyleBackColor = False
		'
		'comCancel
		'
		Me.comCancel.BackColor = System.Drawing.SystemColors.Control
		Me.comCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.comCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comCancel.Location = New System.Drawing.Point(168, 162)
		Me.comCancel.Name = "comCancel"
		Me.comCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comCancel.Size = New System.Drawing.Size(85, 27)
		Me.comCancel.TabIndex = 22
		Me.comCancel.TabStop = False
		Me.comCancel.Text = "キャンセル"
		Me.comCancel.UseVisualStyleBackColor = False
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(250, Byte), Integer), CType(CType(200, Byte), Integer))
		Me.Frame2.Controls.Add(Me.txtUserName)
		Me.Frame2.Controls.Add(Me.txtPassword)
		Me.Frame2.Controls.Add(Me.Label2)
		Me.Frame2.Controls.Add(Me.Label3)
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(10, 6)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(263, 91)
		Me.Frame2.TabIndex = 0
		Me.Frame2.TabStop = False
		'
		'txtUserName
		'
		Me.txtUserName.AcceptsReturn = True
		Me.txtUserName.BackColor = System.Drawing.SystemColors.Window
		Me.txtUserName.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtUserName.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtUserName.ImeMode = System.Windows.Forms.ImeMode.Off
		Me.txtUserName.Location = New System.Drawing.Point(78, 26)
		Me.txtUserName.MaxLength = 20
		Me.txtUserName.Name = "txtUserName"
		Me.txtUserName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtUserName.Size = New System.Drawing.Size(169, 19)
		Me.txtUserName.TabIndex = 0
		'
		'txtPassword
		'
		Me.txtPassword.AcceptsReturn = True
		Me.txtPassword.BackColor = System.Drawing.SystemColors.Window
		Me.txtPassword.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPassword.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPassword.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.txtPassword.Location = New System.Drawing.Point(78, 52)
		Me.txtPassword.MaxLength = 20
		Me.txtPassword.Name = "txtPassword"
		Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
		Me.txtPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPassword.Size = New System.Drawing.Size(169, 19)
		Me.txtPassword.TabIndex = 1
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(6, 26)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(66, 18)
		Me.Label2.TabIndex = 9
		Me.Label2.Text = "ユーザー名"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(6, 52)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(67, 18)
		Me.Label3.TabIndex = 8
		Me.Label3.Text = "パスワード"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Panel1
		'
		Me.Panel1.Controls.Add(Me.Label1)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel1.Location = New System.Drawing.Point(0, 0)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(526, 20)
		Me.Panel1.TabIndex = 18
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Label1.ForeColor = System.Drawing.Color.Blue
		Me.Label1.Location = New System.Drawing.Point(0, 0)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(526, 20)
		Me.Label1.TabIndex = 11
		Me.Label1.Text = "会計業務を選択し、ユーザー名とパスワードを入力して下さい。"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblVer
		'
		Me.lblVer.BackColor = System.Drawing.Color.Transparent
		Me.lblVer.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblVer.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblVer.Location = New System.Drawing.Point(416, 78)
		Me.lblVer.Name = "lblVer"
		Me.lblVer.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblVer.Size = New System.Drawing.Size(117, 15)
		Me.lblVer.TabIndex = 20
		Me.lblVer.Text = "Ver"
		Me.lblVer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblProductName
		'
		Me.lblProductName.BackColor = System.Drawing.Color.Transparent
		Me.lblProductName.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblProductName.Font = New System.Drawing.Font("MS UI Gothic", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblProductName.ForeColor = System.Drawing.Color.Green
		Me.lblProductName.Location = New System.Drawing.Point(78, 27)
		Me.lblProductName.Name = "lblProductName"
		Me.lblProductName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblProductName.Size = New System.Drawing.Size(356, 51)
		Me.lblProductName.TabIndex = 14
		Me.lblProductName.Text = "製品名"
		Me.lblProductName.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'lblMsg
		'
		Me.lblMsg.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.lblMsg.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblMsg.Location = New System.Drawing.Point(148, 78)
		Me.lblMsg.Name = "lblMsg"
		Me.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMsg.Size = New System.Drawing.Size(247, 15)
		Me.lblMsg.TabIndex = 11
		Me.lblMsg.Text = "Label4"
		'
		'imgLogo
		'
		Me.imgLogo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.imgLogo.Cursor = System.Windows.Forms.Cursors.Default
		Me.imgLogo.Image = CType(resources.GetObject("imgLogo.Image"), System.Drawing.Image)
		Me.imgLogo.Location = New System.Drawing.Point(12, 19)
		Me.imgLogo.Name = "imgLogo"
		Me.imgLogo.Size = New System.Drawing.Size(60, 69)
		Me.imgLogo.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
		Me.imgLogo.TabIndex = 21
		Me.imgLogo.TabStop = False
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(183, 12)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(121, 15)
		Me.Label4.TabIndex = 13
		Me.Label4.Text = "Shift + F12 ： DB変更"
		Me.Label4.Visible = False
		'
		'frmLogIn
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.BackColor = System.Drawing.Color.DodgerBlue
		Me.ClientSize = New System.Drawing.Size(544, 352)
		Me.ControlBox = False
		Me.Controls.Add(Me.PanelBase)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(17, 87)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmLogIn"
		Me.Padding = New System.Windows.Forms.Padding(2)
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "財務会計（新会計対応）-ログイン"
		CType(Me.Picture2, System.ComponentModel.ISupportInitialize).EndInit()
		Me.PanelBase.ResumeLayout(False)
		Me.Picture1.ResumeLayout(False)
		Me.Panel3.ResumeLayout(False)
		Me.Panel2.ResumeLayout(False)
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		Me.Panel1.ResumeLayout(False)
		CType(Me.imgLogo, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
