<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIpt_MotocyouPosting
#Region "Windows フォーム デザイナで生成されたコード "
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
	Private WithEvents comBack As System.Windows.Forms.Button
	Private WithEvents lblMsg As System.Windows.Forms.Label
	Private WithEvents PanelTop As System.Windows.Forms.Panel
	Private WithEvents comStart As System.Windows.Forms.Button
	Private WithEvents comStop As System.Windows.Forms.Button
	Private WithEvents Panel1 As System.Windows.Forms.Panel
	Private WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
	Private WithEvents lblBarMsg As System.Windows.Forms.Label
	Private WithEvents Panel2 As System.Windows.Forms.Panel
	Private WithEvents lblMsg1 As System.Windows.Forms.Label
	'注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'変更するには Windows フォーム デザイナを使用してください。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIpt_MotocyouPosting))
		Me.comBack = New System.Windows.Forms.Button
		Me.PanelTop = New System.Windows.Forms.Panel
		Me.lblMsg1 = New System.Windows.Forms.Label
		Me.lblMsg = New System.Windows.Forms.Label
		Me.comStart = New System.Windows.Forms.Button
		Me.comStop = New System.Windows.Forms.Button
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
		Me.lblBarMsg = New System.Windows.Forms.Label
		Me.Panel2 = New System.Windows.Forms.Panel
		Me.PanelTop.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.Panel2.SuspendLayout()
		Me.SuspendLayout()
		'
		'comBack
		'
		Me.comBack.BackColor = System.Drawing.SystemColors.Control
		Me.comBack.Cursor = System.Windows.Forms.Cursors.Default
		Me.comBack.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comBack.ImageAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.comBack.Location = New System.Drawing.Point(10, 4)
		Me.comBack.Name = "comBack"
		Me.comBack.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
		Me.comBack.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comBack.Size = New System.Drawing.Size(106, 42)
		Me.comBack.TabIndex = 5
		Me.comBack.Text = "<< 戻る"
		Me.comBack.UseVisualStyleBackColor = True
		'
		'PanelTop
		'
		Me.PanelTop.BackColor = System.Drawing.SystemColors.Control
		Me.PanelTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.PanelTop.Controls.Add(Me.lblMsg1)
		Me.PanelTop.Controls.Add(Me.lblMsg)
		Me.PanelTop.Cursor = System.Windows.Forms.Cursors.Default
		Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
		Me.PanelTop.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PanelTop.Location = New System.Drawing.Point(0, 0)
		Me.PanelTop.Name = "PanelTop"
		Me.PanelTop.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PanelTop.Size = New System.Drawing.Size(388, 64)
		Me.PanelTop.TabIndex = 3
		'
		'lblMsg1
		'
		Me.lblMsg1.AutoSize = True
		Me.lblMsg1.Location = New System.Drawing.Point(330, 36)
		Me.lblMsg1.Name = "lblMsg1"
		Me.lblMsg1.Size = New System.Drawing.Size(0, 13)
		Me.lblMsg1.TabIndex = 5
		Me.lblMsg1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		Me.lblMsg1.Visible = False
		'
		'lblMsg
		'
		Me.lblMsg.BackColor = System.Drawing.SystemColors.Info
		Me.lblMsg.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMsg.Dock = System.Windows.Forms.DockStyle.Fill
		Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblMsg.Location = New System.Drawing.Point(0, 0)
		Me.lblMsg.Name = "lblMsg"
		Me.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMsg.Size = New System.Drawing.Size(386, 62)
		Me.lblMsg.TabIndex = 4
		Me.lblMsg.Text = "元帳転記を開始します。"
		Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'comStart
		'
		Me.comStart.BackColor = System.Drawing.SystemColors.Control
		Me.comStart.Cursor = System.Windows.Forms.Cursors.Default
		Me.comStart.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comStart.Image = CType(resources.GetObject("comStart.Image"), System.Drawing.Image)
		Me.comStart.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.comStart.Location = New System.Drawing.Point(154, 4)
		Me.comStart.Name = "comStart"
		Me.comStart.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
		Me.comStart.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comStart.Size = New System.Drawing.Size(106, 42)
		Me.comStart.TabIndex = 1
		Me.comStart.Text = "開  始"
		Me.comStart.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.comStart.UseVisualStyleBackColor = True
		'
		'comStop
		'
		Me.comStop.BackColor = System.Drawing.SystemColors.Control
		Me.comStop.Cursor = System.Windows.Forms.Cursors.Default
		Me.comStop.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comStop.Image = CType(resources.GetObject("comStop.Image"), System.Drawing.Image)
		Me.comStop.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.comStop.Location = New System.Drawing.Point(266, 4)
		Me.comStop.Name = "comStop"
		Me.comStop.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
		Me.comStop.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comStop.Size = New System.Drawing.Size(106, 42)
		Me.comStop.TabIndex = 0
		Me.comStop.Text = "中  止"
		Me.comStop.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.comStop.UseVisualStyleBackColor = True
		'
		'Panel1
		'
		Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Panel1.Controls.Add(Me.ProgressBar1)
		Me.Panel1.Controls.Add(Me.lblBarMsg)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.Panel1.Location = New System.Drawing.Point(0, 118)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(388, 20)
		Me.Panel1.TabIndex = 7
		'
		'ProgressBar1
		'
		Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ProgressBar1.Location = New System.Drawing.Point(197, 0)
		Me.ProgressBar1.Name = "ProgressBar1"
		Me.ProgressBar1.Size = New System.Drawing.Size(187, 16)
		Me.ProgressBar1.TabIndex = 7
		'
		'lblBarMsg
		'
		Me.lblBarMsg.BackColor = System.Drawing.SystemColors.Control
		Me.lblBarMsg.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblBarMsg.Dock = System.Windows.Forms.DockStyle.Left
		Me.lblBarMsg.ForeColor = System.Drawing.Color.Firebrick
		Me.lblBarMsg.Location = New System.Drawing.Point(0, 0)
		Me.lblBarMsg.Name = "lblBarMsg"
		Me.lblBarMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblBarMsg.Size = New System.Drawing.Size(197, 16)
		Me.lblBarMsg.TabIndex = 8
		'
		'Panel2
		'
		Me.Panel2.BackColor = System.Drawing.SystemColors.ControlDark
		Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Panel2.Controls.Add(Me.comStop)
		Me.Panel2.Controls.Add(Me.comStart)
		Me.Panel2.Controls.Add(Me.comBack)
		Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel2.Location = New System.Drawing.Point(0, 64)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Size = New System.Drawing.Size(388, 54)
		Me.Panel2.TabIndex = 8
		'
		'frmIpt_MotocyouPosting
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(388, 138)
		Me.Controls.Add(Me.Panel2)
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.PanelTop)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(71, 164)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmIpt_MotocyouPosting"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "元帳転記"
		Me.PanelTop.ResumeLayout(False)
		Me.PanelTop.PerformLayout()
		Me.Panel1.ResumeLayout(False)
		Me.Panel2.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
