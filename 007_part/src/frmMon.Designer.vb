<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmMon
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'    この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'Form は、コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
	Private WithEvents ProgressBar2 As System.Windows.Forms.ProgressBar
	Private WithEvents Text1 As System.Windows.Forms.TextBox
	Private WithEvents comUndo As System.Windows.Forms.Button
	Private WithEvents imgChip As System.Windows.Forms.PictureBox
	Private WithEvents _lblMoniter_1 As System.Windows.Forms.Label
	Private WithEvents _lblMoniter_0 As System.Windows.Forms.Label
	Private WithEvents FramMoniter As System.Windows.Forms.GroupBox
	Private WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
	Private WithEvents lblTitle As System.Windows.Forms.Label
	Private WithEvents LabelKousinMsg As System.Windows.Forms.Label
	Private WithEvents PanelTop As System.Windows.Forms.Panel
	Private WithEvents comStart As System.Windows.Forms.Button
	Private WithEvents comClose As System.Windows.Forms.Button
	Private WithEvents Picture1 As System.Windows.Forms.Panel
	Private WithEvents lblNowCalcu As System.Windows.Forms.Label
	'注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMon))
		Me.ProgressBar2 = New System.Windows.Forms.ProgressBar
		Me.Text1 = New System.Windows.Forms.TextBox
		Me.comUndo = New System.Windows.Forms.Button
		Me.FramMoniter = New System.Windows.Forms.GroupBox
		Me.imgChip = New System.Windows.Forms.PictureBox
		Me._lblMoniter_1 = New System.Windows.Forms.Label
		Me._lblMoniter_0 = New System.Windows.Forms.Label
		Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
		Me.PanelTop = New System.Windows.Forms.Panel
		Me.lblTitle = New System.Windows.Forms.Label
		Me.LabelKousinMsg = New System.Windows.Forms.Label
		Me.Picture1 = New System.Windows.Forms.Panel
		Me.comStart = New System.Windows.Forms.Button
		Me.comClose = New System.Windows.Forms.Button
		Me.lblNowCalcu = New System.Windows.Forms.Label
		Me.FramMoniter.SuspendLayout()
		CType(Me.imgChip, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.PanelTop.SuspendLayout()
		Me.Picture1.SuspendLayout()
		Me.SuspendLayout()
		'
		'ProgressBar2
		'
		Me.ProgressBar2.Location = New System.Drawing.Point(155, 131)
		Me.ProgressBar2.Name = "ProgressBar2"
		Me.ProgressBar2.Size = New System.Drawing.Size(261, 19)
		Me.ProgressBar2.TabIndex = 17
		'
		'Text1
		'
		Me.Text1.AcceptsReturn = True
		Me.Text1.BackColor = System.Drawing.SystemColors.Window
		Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
		Me.Text1.Location = New System.Drawing.Point(226, 68)
		Me.Text1.MaxLength = 0
		Me.Text1.Name = "Text1"
		Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Text1.Size = New System.Drawing.Size(92, 20)
		Me.Text1.TabIndex = 15
		Me.Text1.Text = "Text1"
		Me.Text1.Visible = False
		'
		'comUndo
		'
		Me.comUndo.BackColor = System.Drawing.SystemColors.Control
		Me.comUndo.Cursor = System.Windows.Forms.Cursors.Default
		Me.comUndo.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comUndo.Image = CType(resources.GetObject("comUndo.Image"), System.Drawing.Image)
		Me.comUndo.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.comUndo.Location = New System.Drawing.Point(310, 61)
		Me.comUndo.Name = "comUndo"
		Me.comUndo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comUndo.Size = New System.Drawing.Size(106, 42)
		Me.comUndo.TabIndex = 13
		Me.comUndo.Text = "元に戻す"
		Me.comUndo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.comUndo.UseVisualStyleBackColor = True
		Me.comUndo.Visible = False
		'
		'FramMoniter
		'
		Me.FramMoniter.BackColor = System.Drawing.SystemColors.Control
		Me.FramMoniter.Controls.Add(Me.imgChip)
		Me.FramMoniter.Controls.Add(Me._lblMoniter_1)
		Me.FramMoniter.Controls.Add(Me._lblMoniter_0)
		Me.FramMoniter.ForeColor = System.Drawing.SystemColors.ControlText
		Me.FramMoniter.Location = New System.Drawing.Point(12, 61)
		Me.FramMoniter.Name = "FramMoniter"
		Me.FramMoniter.Padding = New System.Windows.Forms.Padding(0)
		Me.FramMoniter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.FramMoniter.Size = New System.Drawing.Size(134, 89)
		Me.FramMoniter.TabIndex = 8
		Me.FramMoniter.TabStop = False
		'
		'imgChip
		'
		Me.imgChip.Cursor = System.Windows.Forms.Cursors.Default
		Me.imgChip.Image = CType(resources.GetObject("imgChip.Image"), System.Drawing.Image)
		Me.imgChip.Location = New System.Drawing.Point(7, 21)
		Me.imgChip.Name = "imgChip"
		Me.imgChip.Size = New System.Drawing.Size(21, 21)
		Me.imgChip.TabIndex = 0
		Me.imgChip.TabStop = False
		'
		'_lblMoniter_1
		'
		Me._lblMoniter_1.BackColor = System.Drawing.SystemColors.Control
		Me._lblMoniter_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblMoniter_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblMoniter_1.Location = New System.Drawing.Point(28, 49)
		Me._lblMoniter_1.Name = "_lblMoniter_1"
		Me._lblMoniter_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblMoniter_1.Size = New System.Drawing.Size(87, 22)
		Me._lblMoniter_1.TabIndex = 10
		Me._lblMoniter_1.Text = "集計先 集計"
		'
		'_lblMoniter_0
		'
		Me._lblMoniter_0.BackColor = System.Drawing.SystemColors.Control
		Me._lblMoniter_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblMoniter_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblMoniter_0.Location = New System.Drawing.Point(28, 21)
		Me._lblMoniter_0.Name = "_lblMoniter_0"
		Me._lblMoniter_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblMoniter_0.Size = New System.Drawing.Size(87, 22)
		Me._lblMoniter_0.TabIndex = 9
		Me._lblMoniter_0.Text = "残高 保持"
		'
		'ProgressBar1
		'
		Me.ProgressBar1.Location = New System.Drawing.Point(155, 107)
		Me.ProgressBar1.Name = "ProgressBar1"
		Me.ProgressBar1.Size = New System.Drawing.Size(261, 19)
		Me.ProgressBar1.TabIndex = 6
		'
		'PanelTop
		'
		Me.PanelTop.BackColor = System.Drawing.SystemColors.Control
		Me.PanelTop.Controls.Add(Me.lblTitle)
		Me.PanelTop.Controls.Add(Me.LabelKousinMsg)
		Me.PanelTop.Cursor = System.Windows.Forms.Cursors.Default
		Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
		Me.PanelTop.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PanelTop.Location = New System.Drawing.Point(0, 0)
		Me.PanelTop.Name = "PanelTop"
		Me.PanelTop.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PanelTop.Size = New System.Drawing.Size(421, 55)
		Me.PanelTop.TabIndex = 2
		'
		'lblTitle
		'
		Me.lblTitle.BackColor = System.Drawing.Color.Transparent
		Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTitle.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTitle.Location = New System.Drawing.Point(14, 9)
		Me.lblTitle.Name = "lblTitle"
		Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTitle.Size = New System.Drawing.Size(397, 22)
		Me.lblTitle.TabIndex = 14
		Me.lblTitle.Text = "Label2"
		Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'LabelKousinMsg
		'
		Me.LabelKousinMsg.BackColor = System.Drawing.Color.Transparent
		Me.LabelKousinMsg.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabelKousinMsg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LabelKousinMsg.Location = New System.Drawing.Point(43, 31)
		Me.LabelKousinMsg.Name = "LabelKousinMsg"
		Me.LabelKousinMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabelKousinMsg.Size = New System.Drawing.Size(301, 24)
		Me.LabelKousinMsg.TabIndex = 3
		Me.LabelKousinMsg.Text = "の会計を更新しています。"
		Me.LabelKousinMsg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Picture1
		'
		Me.Picture1.BackColor = System.Drawing.SystemColors.ControlDark
		Me.Picture1.Controls.Add(Me.comStart)
		Me.Picture1.Controls.Add(Me.comClose)
		Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Picture1.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.Picture1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Picture1.Location = New System.Drawing.Point(0, 161)
		Me.Picture1.Name = "Picture1"
		Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Picture1.Size = New System.Drawing.Size(421, 58)
		Me.Picture1.TabIndex = 0
		Me.Picture1.TabStop = True
		'
		'comStart
		'
		Me.comStart.BackColor = System.Drawing.SystemColors.Control
		Me.comStart.Cursor = System.Windows.Forms.Cursors.Default
		Me.comStart.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comStart.Image = CType(resources.GetObject("comStart.Image"), System.Drawing.Image)
		Me.comStart.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.comStart.Location = New System.Drawing.Point(185, 8)
		Me.comStart.Name = "comStart"
		Me.comStart.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comStart.Size = New System.Drawing.Size(106, 42)
		Me.comStart.TabIndex = 16
		Me.comStart.TabStop = False
		Me.comStart.Text = "開　始"
		Me.comStart.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.comStart.UseVisualStyleBackColor = True
		'
		'comClose
		'
		Me.comClose.BackColor = System.Drawing.SystemColors.Control
		Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
		Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
		Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.comClose.Location = New System.Drawing.Point(304, 8)
		Me.comClose.Name = "comClose"
		Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comClose.Size = New System.Drawing.Size(106, 42)
		Me.comClose.TabIndex = 1
		Me.comClose.TabStop = False
		Me.comClose.Text = "閉じる"
		Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.comClose.UseVisualStyleBackColor = True
		'
		'lblNowCalcu
		'
		Me.lblNowCalcu.BackColor = System.Drawing.SystemColors.Control
		Me.lblNowCalcu.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblNowCalcu.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblNowCalcu.Location = New System.Drawing.Point(155, 82)
		Me.lblNowCalcu.Name = "lblNowCalcu"
		Me.lblNowCalcu.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblNowCalcu.Size = New System.Drawing.Size(176, 22)
		Me.lblNowCalcu.TabIndex = 7
		Me.lblNowCalcu.Text = "更新中．．．"
		'
		'frmMon
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(421, 219)
		Me.Controls.Add(Me.ProgressBar2)
		Me.Controls.Add(Me.Text1)
		Me.Controls.Add(Me.comUndo)
		Me.Controls.Add(Me.FramMoniter)
		Me.Controls.Add(Me.ProgressBar1)
		Me.Controls.Add(Me.PanelTop)
		Me.Controls.Add(Me.Picture1)
		Me.Controls.Add(Me.lblNowCalcu)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(121, 133)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmMon"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "月次更新"
		Me.FramMoniter.ResumeLayout(False)
		CType(Me.imgChip, System.ComponentModel.ISupportInitialize).EndInit()
		Me.PanelTop.ResumeLayout(False)
		Me.Picture1.ResumeLayout(False)
		Me.ResumeLayout(False)
		Me.PerformLayout()

	End Sub
#End Region 
End Class
