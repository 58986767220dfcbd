<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmAlz_Change
#Region "Windows フォーム デザイナーで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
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
	Private WithEvents _optKamokuView_1 As System.Windows.Forms.RadioButton
	Private WithEvents _optKamokuView_0 As System.Windows.Forms.RadioButton
	Private WithEvents Frame1 As System.Windows.Forms.GroupBox
	Private WithEvents comClose As System.Windows.Forms.Button
	Private WithEvents comPrintTaisyaku As System.Windows.Forms.Button
	Private WithEvents comPrintSyusi As System.Windows.Forms.Button
	Private WithEvents comPrintJigyou As System.Windows.Forms.Button
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAlz_Change))
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me._optKamokuView_1 = New System.Windows.Forms.RadioButton
		Me._optKamokuView_0 = New System.Windows.Forms.RadioButton
		Me.comClose = New System.Windows.Forms.Button
		Me.comPrintTaisyaku = New System.Windows.Forms.Button
		Me.comPrintSyusi = New System.Windows.Forms.Button
		Me.comPrintJigyou = New System.Windows.Forms.Button
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
		Me.lblMsg = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.Frame1.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.Color.Transparent
		Me.Frame1.Controls.Add(Me._optKamokuView_1)
		Me.Frame1.Controls.Add(Me._optKamokuView_0)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(12, 63)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(211, 80)
		Me.Frame1.TabIndex = 6
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "表　示"
		'
		'_optKamokuView_1
		'
		Me._optKamokuView_1.BackColor = System.Drawing.Color.Transparent
		Me._optKamokuView_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._optKamokuView_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optKamokuView_1.Location = New System.Drawing.Point(28, 48)
		Me._optKamokuView_1.Name = "_optKamokuView_1"
		Me._optKamokuView_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optKamokuView_1.Size = New System.Drawing.Size(169, 22)
		Me._optKamokuView_1.TabIndex = 8
		Me._optKamokuView_1.TabStop = True
		Me._optKamokuView_1.Tag = "1"
		Me._optKamokuView_1.Text = "使用科目のみ表示"
		Me._optKamokuView_1.UseVisualStyleBackColor = False
		'
		'_optKamokuView_0
		'
		Me._optKamokuView_0.BackColor = System.Drawing.Color.Transparent
		Me._optKamokuView_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._optKamokuView_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optKamokuView_0.Location = New System.Drawing.Point(28, 19)
		Me._optKamokuView_0.Name = "_optKamokuView_0"
		Me._optKamokuView_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optKamokuView_0.Size = New System.Drawing.Size(169, 23)
		Me._optKamokuView_0.TabIndex = 7
		Me._optKamokuView_0.TabStop = True
		Me._optKamokuView_0.Tag = "0"
		Me._optKamokuView_0.Text = "全ての科目を表示"
		Me._optKamokuView_0.UseVisualStyleBackColor = False
		'
		'comClose
		'
		Me.comClose.BackColor = System.Drawing.SystemColors.Control
		Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
		Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
		Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.comClose.Location = New System.Drawing.Point(294, 101)
		Me.comClose.Name = "comClose"
		Me.comClose.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
		Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comClose.Size = New System.Drawing.Size(106, 42)
		Me.comClose.TabIndex = 3
		Me.comClose.TabStop = False
		Me.comClose.Text = "閉じる"
		Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.comClose.UseVisualStyleBackColor = True
		'
		'comPrintTaisyaku
		'
		Me.comPrintTaisyaku.BackColor = System.Drawing.SystemColors.Control
		Me.comPrintTaisyaku.Cursor = System.Windows.Forms.Cursors.Default
		Me.comPrintTaisyaku.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comPrintTaisyaku.Location = New System.Drawing.Point(12, 16)
		Me.comPrintTaisyaku.Name = "comPrintTaisyaku"
		Me.comPrintTaisyaku.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comPrintTaisyaku.Size = New System.Drawing.Size(120, 36)
		Me.comPrintTaisyaku.TabIndex = 2
		Me.comPrintTaisyaku.TabStop = False
		Me.comPrintTaisyaku.Tag = "0"
		Me.comPrintTaisyaku.Text = "貸借対照表印刷"
		Me.comPrintTaisyaku.UseVisualStyleBackColor = True
		'
		'comPrintSyusi
		'
		Me.comPrintSyusi.BackColor = System.Drawing.SystemColors.Control
		Me.comPrintSyusi.Cursor = System.Windows.Forms.Cursors.Default
		Me.comPrintSyusi.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comPrintSyusi.Location = New System.Drawing.Point(147, 16)
		Me.comPrintSyusi.Name = "comPrintSyusi"
		Me.comPrintSyusi.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comPrintSyusi.Size = New System.Drawing.Size(120, 36)
		Me.comPrintSyusi.TabIndex = 1
		Me.comPrintSyusi.TabStop = False
		Me.comPrintSyusi.Tag = "1"
		Me.comPrintSyusi.Text = "資金計算書印刷"
		Me.comPrintSyusi.UseVisualStyleBackColor = True
		'
		'comPrintJigyou
		'
		Me.comPrintJigyou.BackColor = System.Drawing.SystemColors.Control
		Me.comPrintJigyou.Cursor = System.Windows.Forms.Cursors.Default
		Me.comPrintJigyou.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comPrintJigyou.Location = New System.Drawing.Point(280, 16)
		Me.comPrintJigyou.Name = "comPrintJigyou"
		Me.comPrintJigyou.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comPrintJigyou.Size = New System.Drawing.Size(120, 36)
		Me.comPrintJigyou.TabIndex = 0
		Me.comPrintJigyou.TabStop = False
		Me.comPrintJigyou.Tag = "2"
		Me.comPrintJigyou.Text = "事業計算書印刷"
		Me.comPrintJigyou.UseVisualStyleBackColor = True
		'
		'Panel1
		'
		Me.Panel1.BackColor = System.Drawing.SystemColors.Control
		Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Panel1.Controls.Add(Me.ProgressBar1)
		Me.Panel1.Controls.Add(Me.lblMsg)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.Panel1.Location = New System.Drawing.Point(0, 169)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(429, 20)
		Me.Panel1.TabIndex = 7
		'
		'ProgressBar1
		'
		Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ProgressBar1.Location = New System.Drawing.Point(240, 0)
		Me.ProgressBar1.Name = "ProgressBar1"
		Me.ProgressBar1.Size = New System.Drawing.Size(185, 16)
		Me.ProgressBar1.TabIndex = 6
		Me.ProgressBar1.Visible = False
		'
		'lblMsg
		'
		Me.lblMsg.BackColor = System.Drawing.SystemColors.Control
		Me.lblMsg.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMsg.Dock = System.Windows.Forms.DockStyle.Left
		Me.lblMsg.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblMsg.ForeColor = System.Drawing.Color.Firebrick
		Me.lblMsg.Location = New System.Drawing.Point(0, 0)
		Me.lblMsg.Name = "lblMsg"
		Me.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMsg.Size = New System.Drawing.Size(240, 16)
		Me.lblMsg.TabIndex = 7
		Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label1
		'
		Me.Label1.AutoSize = True
		Me.Label1.ForeColor = System.Drawing.Color.DodgerBlue
		Me.Label1.Location = New System.Drawing.Point(10, 150)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(173, 12)
		Me.Label1.TabIndex = 8
		Me.Label1.Text = "※貸借対照表は残高推移です。"
		'
		'frmAlz_Change
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.Color.Beige
		Me.ClientSize = New System.Drawing.Size(429, 189)
		Me.Controls.Add(Me.Label1)
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.comClose)
		Me.Controls.Add(Me.comPrintTaisyaku)
		Me.Controls.Add(Me.comPrintSyusi)
		Me.Controls.Add(Me.comPrintJigyou)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmAlz_Change"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "発生額推移"
		Me.Frame1.ResumeLayout(False)
		Me.Panel1.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Private WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
	Private WithEvents lblMsg As System.Windows.Forms.Label
	Friend WithEvents Label1 As System.Windows.Forms.Label
#End Region 
End Class
