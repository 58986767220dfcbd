<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMon_MisyuMeisai
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'Form は、コンポーネント一覧に後処理を実行するために dispose をオーバーライドします。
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
	Friend WithEvents PanelTop As System.Windows.Forms.Panel
	Private WithEvents cmbPrintType As System.Windows.Forms.ComboBox
	Private WithEvents Label1 As System.Windows.Forms.Label
	Private WithEvents comPrint As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
	Friend WithEvents PanelClient As System.Windows.Forms.Panel
	Private WithEvents comPrintMisyu As System.Windows.Forms.Button
	Private WithEvents comPrintMibarai As System.Windows.Forms.Button
	Private WithEvents comPrintAzukari As System.Windows.Forms.Button
	Friend WithEvents PanelMessage As System.Windows.Forms.Panel
	Private WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
	Private WithEvents lblNowCalcu As System.Windows.Forms.Label
	Private WithEvents PanelButton As System.Windows.Forms.Panel
	Private WithEvents comClose As System.Windows.Forms.Button
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Private WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents cmbMonth As System.Windows.Forms.ComboBox
	Private WithEvents comPrintSyokuinAzukari As System.Windows.Forms.Button
	Private WithEvents comPrintJigyouMisyu As System.Windows.Forms.Button

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMon_MisyuMeisai))
		Me.comPrint = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
		Me.PanelTop = New System.Windows.Forms.Panel
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.cmbMonth = New System.Windows.Forms.ComboBox
		Me.Label2 = New System.Windows.Forms.Label
		Me.cmbPrintType = New System.Windows.Forms.ComboBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.PanelClient = New System.Windows.Forms.Panel
		Me.comPrintSyokuinAzukari = New System.Windows.Forms.Button
		Me.comPrintJigyouMisyu = New System.Windows.Forms.Button
		Me.comPrintMisyu = New System.Windows.Forms.Button
		Me.comPrintMibarai = New System.Windows.Forms.Button
		Me.comPrintAzukari = New System.Windows.Forms.Button
		Me.PanelMessage = New System.Windows.Forms.Panel
		Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
		Me.lblNowCalcu = New System.Windows.Forms.Label
		Me.PanelButton = New System.Windows.Forms.Panel
		Me.comClose = New System.Windows.Forms.Button
		CType(Me.comPrint, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.PanelTop.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.PanelClient.SuspendLayout()
		Me.PanelMessage.SuspendLayout()
		Me.PanelButton.SuspendLayout()
		Me.SuspendLayout()
		'
		'PanelTop
		'
		Me.PanelTop.Controls.Add(Me.Panel1)
		Me.PanelTop.Controls.Add(Me.cmbPrintType)
		Me.PanelTop.Controls.Add(Me.Label1)
		Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
		Me.PanelTop.Location = New System.Drawing.Point(0, 0)
		Me.PanelTop.Name = "PanelTop"
		Me.PanelTop.Padding = New System.Windows.Forms.Padding(2, 2, 2, 0)
		Me.PanelTop.Size = New System.Drawing.Size(406, 80)
		Me.PanelTop.TabIndex = 15
		'
		'Panel1
		'
		Me.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(251, Byte), Integer), CType(CType(193, Byte), Integer))
		Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Panel1.Controls.Add(Me.cmbMonth)
		Me.Panel1.Controls.Add(Me.Label2)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
		Me.Panel1.Location = New System.Drawing.Point(2, 2)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Padding = New System.Windows.Forms.Padding(9)
		Me.Panel1.Size = New System.Drawing.Size(402, 44)
		Me.Panel1.TabIndex = 20
		'
		'cmbMonth
		'
		Me.cmbMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbMonth.FormattingEnabled = True
		Me.cmbMonth.ImeMode = System.Windows.Forms.ImeMode.Off
		Me.cmbMonth.Location = New System.Drawing.Point(86, 11)
		Me.cmbMonth.MaxLength = 2
		Me.cmbMonth.Name = "cmbMonth"
		Me.cmbMonth.Size = New System.Drawing.Size(119, 21)
		Me.cmbMonth.TabIndex = 25
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.Color.Blue
		Me.Label2.Location = New System.Drawing.Point(12, 12)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(68, 20)
		Me.Label2.TabIndex = 24
		Me.Label2.Text = "処理年月"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		'
		'cmbPrintType
		'
		Me.cmbPrintType.BackColor = System.Drawing.SystemColors.Window
		Me.cmbPrintType.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbPrintType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbPrintType.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbPrintType.Location = New System.Drawing.Point(89, 52)
		Me.cmbPrintType.Name = "cmbPrintType"
		Me.cmbPrintType.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbPrintType.Size = New System.Drawing.Size(175, 21)
		Me.cmbPrintType.TabIndex = 14
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(18, 52)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(70, 22)
		Me.Label1.TabIndex = 19
		Me.Label1.Text = "印刷種別"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'PanelClient
		'
		Me.PanelClient.Controls.Add(Me.comPrintSyokuinAzukari)
		Me.PanelClient.Controls.Add(Me.comPrintJigyouMisyu)
		Me.PanelClient.Controls.Add(Me.comPrintMisyu)
		Me.PanelClient.Controls.Add(Me.comPrintMibarai)
		Me.PanelClient.Controls.Add(Me.comPrintAzukari)
		Me.PanelClient.Dock = System.Windows.Forms.DockStyle.Fill
		Me.PanelClient.Location = New System.Drawing.Point(0, 80)
		Me.PanelClient.Name = "PanelClient"
		Me.PanelClient.Size = New System.Drawing.Size(406, 180)
		Me.PanelClient.TabIndex = 16
		'
		'comPrintSyokuinAzukari
		'
		Me.comPrintSyokuinAzukari.BackColor = System.Drawing.SystemColors.Control
		Me.comPrintSyokuinAzukari.Cursor = System.Windows.Forms.Cursors.Default
		Me.comPrintSyokuinAzukari.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comPrintSyokuinAzukari.Location = New System.Drawing.Point(274, 55)
		Me.comPrintSyokuinAzukari.Name = "comPrintSyokuinAzukari"
		Me.comPrintSyokuinAzukari.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comPrintSyokuinAzukari.Size = New System.Drawing.Size(120, 36)
		Me.comPrintSyokuinAzukari.TabIndex = 19
		Me.comPrintSyokuinAzukari.TabStop = False
		Me.comPrintSyokuinAzukari.Tag = "12"
		Me.comPrintSyokuinAzukari.Text = "職員預り金印刷"
		Me.comPrintSyokuinAzukari.UseVisualStyleBackColor = False
		'
		'comPrintJigyouMisyu
		'
		Me.comPrintJigyouMisyu.BackColor = System.Drawing.SystemColors.Control
		Me.comPrintJigyouMisyu.Cursor = System.Windows.Forms.Cursors.Default
		Me.comPrintJigyouMisyu.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comPrintJigyouMisyu.Location = New System.Drawing.Point(12, 10)
		Me.comPrintJigyouMisyu.Name = "comPrintJigyouMisyu"
		Me.comPrintJigyouMisyu.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comPrintJigyouMisyu.Size = New System.Drawing.Size(120, 36)
		Me.comPrintJigyouMisyu.TabIndex = 18
		Me.comPrintJigyouMisyu.TabStop = False
		Me.comPrintJigyouMisyu.Tag = "10"
		Me.comPrintJigyouMisyu.Text = "事業未収金印刷"
		Me.comPrintJigyouMisyu.UseVisualStyleBackColor = False
		'
		'comPrintMisyu
		'
		Me.comPrintMisyu.BackColor = System.Drawing.SystemColors.Control
		Me.comPrintMisyu.Cursor = System.Windows.Forms.Cursors.Default
		Me.comPrintMisyu.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comPrintMisyu.Location = New System.Drawing.Point(12, 55)
		Me.comPrintMisyu.Name = "comPrintMisyu"
		Me.comPrintMisyu.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comPrintMisyu.Size = New System.Drawing.Size(120, 36)
		Me.comPrintMisyu.TabIndex = 17
		Me.comPrintMisyu.TabStop = False
		Me.comPrintMisyu.Tag = "0"
		Me.comPrintMisyu.Text = "未収金印刷"
		Me.comPrintMisyu.UseVisualStyleBackColor = False
		'
		'comPrintMibarai
		'
		Me.comPrintMibarai.BackColor = System.Drawing.SystemColors.Control
		Me.comPrintMibarai.Cursor = System.Windows.Forms.Cursors.Default
		Me.comPrintMibarai.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comPrintMibarai.Location = New System.Drawing.Point(144, 10)
		Me.comPrintMibarai.Name = "comPrintMibarai"
		Me.comPrintMibarai.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comPrintMibarai.Size = New System.Drawing.Size(120, 36)
		Me.comPrintMibarai.TabIndex = 16
		Me.comPrintMibarai.TabStop = False
		Me.comPrintMibarai.Tag = "1"
		Me.comPrintMibarai.Text = "事業未払金印刷"
		Me.comPrintMibarai.UseVisualStyleBackColor = False
		'
		'comPrintAzukari
		'
		Me.comPrintAzukari.BackColor = System.Drawing.SystemColors.Control
		Me.comPrintAzukari.Cursor = System.Windows.Forms.Cursors.Default
		Me.comPrintAzukari.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comPrintAzukari.Location = New System.Drawing.Point(274, 10)
		Me.comPrintAzukari.Name = "comPrintAzukari"
		Me.comPrintAzukari.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comPrintAzukari.Size = New System.Drawing.Size(120, 36)
		Me.comPrintAzukari.TabIndex = 15
		Me.comPrintAzukari.TabStop = False
		Me.comPrintAzukari.Tag = "2"
		Me.comPrintAzukari.Text = "預り金印刷"
		Me.comPrintAzukari.UseVisualStyleBackColor = False
		'
		'PanelMessage
		'
		Me.PanelMessage.BackColor = System.Drawing.SystemColors.Control
		Me.PanelMessage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.PanelMessage.Controls.Add(Me.ProgressBar1)
		Me.PanelMessage.Controls.Add(Me.lblNowCalcu)
		Me.PanelMessage.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.PanelMessage.Location = New System.Drawing.Point(0, 238)
		Me.PanelMessage.Name = "PanelMessage"
		Me.PanelMessage.Size = New System.Drawing.Size(406, 22)
		Me.PanelMessage.TabIndex = 18
		'
		'ProgressBar1
		'
		Me.ProgressBar1.BackColor = System.Drawing.SystemColors.Control
		Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Right
		Me.ProgressBar1.Location = New System.Drawing.Point(222, 0)
		Me.ProgressBar1.Name = "ProgressBar1"
		Me.ProgressBar1.Size = New System.Drawing.Size(180, 18)
		Me.ProgressBar1.TabIndex = 9
		'
		'lblNowCalcu
		'
		Me.lblNowCalcu.BackColor = System.Drawing.SystemColors.Control
		Me.lblNowCalcu.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblNowCalcu.Dock = System.Windows.Forms.DockStyle.Left
		Me.lblNowCalcu.ForeColor = System.Drawing.Color.Firebrick
		Me.lblNowCalcu.Location = New System.Drawing.Point(0, 0)
		Me.lblNowCalcu.Name = "lblNowCalcu"
		Me.lblNowCalcu.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblNowCalcu.Size = New System.Drawing.Size(224, 18)
		Me.lblNowCalcu.TabIndex = 10
		Me.lblNowCalcu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'PanelButton
		'
		Me.PanelButton.BackColor = System.Drawing.SystemColors.ControlDark
		Me.PanelButton.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.PanelButton.Controls.Add(Me.comClose)
		Me.PanelButton.Cursor = System.Windows.Forms.Cursors.Default
		Me.PanelButton.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.PanelButton.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PanelButton.Location = New System.Drawing.Point(0, 178)
		Me.PanelButton.Name = "PanelButton"
		Me.PanelButton.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PanelButton.Size = New System.Drawing.Size(406, 60)
		Me.PanelButton.TabIndex = 19
		Me.PanelButton.TabStop = True
		'
		'comClose
		'
		Me.comClose.BackColor = System.Drawing.SystemColors.Control
		Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
		Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
		Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.comClose.Location = New System.Drawing.Point(286, 6)
		Me.comClose.Name = "comClose"
		Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comClose.Size = New System.Drawing.Size(106, 42)
		Me.comClose.TabIndex = 10
		Me.comClose.TabStop = False
		Me.comClose.Text = "閉じる"
		Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.comClose.UseVisualStyleBackColor = True
		'
		'frmMon_MisyuMeisai
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.Beige
		Me.ClientSize = New System.Drawing.Size(406, 260)
		Me.Controls.Add(Me.PanelButton)
		Me.Controls.Add(Me.PanelMessage)
		Me.Controls.Add(Me.PanelClient)
		Me.Controls.Add(Me.PanelTop)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(3, 29)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmMon_MisyuMeisai"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "未収・未払・預り印刷"
		CType(Me.comPrint, System.ComponentModel.ISupportInitialize).EndInit()
		Me.PanelTop.ResumeLayout(False)
		Me.Panel1.ResumeLayout(False)
		Me.PanelClient.ResumeLayout(False)
		Me.PanelMessage.ResumeLayout(False)
		Me.PanelButton.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
