<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMon_Meisai
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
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
    Public WithEvents comJigyou As System.Windows.Forms.Button
    Public WithEvents comSyusi As System.Windows.Forms.Button
    Public WithEvents comTaisyaku As System.Windows.Forms.Button
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMon_Meisai))
        Me.comJigyou = New System.Windows.Forms.Button
        Me.comSyusi = New System.Windows.Forms.Button
        Me.comTaisyaku = New System.Windows.Forms.Button
        Me.PanelBottom = New System.Windows.Forms.Panel
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lblNowCalcu = New System.Windows.Forms.Label
        Me.PanelClose = New System.Windows.Forms.Panel
        Me.comClose = New System.Windows.Forms.Button
        Me.cmbMonth = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.PanelBottom.SuspendLayout()
        Me.PanelClose.SuspendLayout()
        Me.SuspendLayout()
        '
        'comJigyou
        '
        Me.comJigyou.BackColor = System.Drawing.SystemColors.Control
        Me.comJigyou.Cursor = System.Windows.Forms.Cursors.Default
        Me.comJigyou.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comJigyou.Location = New System.Drawing.Point(266, 63)
        Me.comJigyou.Name = "comJigyou"
        Me.comJigyou.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comJigyou.Size = New System.Drawing.Size(120, 36)
        Me.comJigyou.TabIndex = 2
        Me.comJigyou.TabStop = False
        Me.comJigyou.Text = "事業計算書印刷"
        Me.comJigyou.UseVisualStyleBackColor = True
        '
        'comSyusi
        '
        Me.comSyusi.BackColor = System.Drawing.SystemColors.Control
        Me.comSyusi.Cursor = System.Windows.Forms.Cursors.Default
        Me.comSyusi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comSyusi.Location = New System.Drawing.Point(140, 63)
        Me.comSyusi.Name = "comSyusi"
        Me.comSyusi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comSyusi.Size = New System.Drawing.Size(120, 36)
        Me.comSyusi.TabIndex = 1
        Me.comSyusi.TabStop = False
        Me.comSyusi.Text = "資金計算書印刷"
        Me.comSyusi.UseVisualStyleBackColor = True
        '
        'comTaisyaku
        '
        Me.comTaisyaku.BackColor = System.Drawing.SystemColors.Control
        Me.comTaisyaku.Cursor = System.Windows.Forms.Cursors.Default
        Me.comTaisyaku.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comTaisyaku.Location = New System.Drawing.Point(14, 63)
        Me.comTaisyaku.Name = "comTaisyaku"
        Me.comTaisyaku.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comTaisyaku.Size = New System.Drawing.Size(120, 36)
        Me.comTaisyaku.TabIndex = 0
        Me.comTaisyaku.TabStop = False
        Me.comTaisyaku.Text = "貸借対照表印刷"
        Me.comTaisyaku.UseVisualStyleBackColor = True
        '
        'PanelBottom
        '
        Me.PanelBottom.BackColor = System.Drawing.SystemColors.Control
        Me.PanelBottom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelBottom.Controls.Add(Me.ProgressBar1)
        Me.PanelBottom.Controls.Add(Me.lblNowCalcu)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.Location = New System.Drawing.Point(0, 178)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(406, 22)
        Me.PanelBottom.TabIndex = 13
        '
        'ProgressBar1
        '
        Me.ProgressBar1.BackColor = System.Drawing.SystemColors.Control
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProgressBar1.Location = New System.Drawing.Point(220, 0)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(182, 18)
        Me.ProgressBar1.TabIndex = 7
        Me.ProgressBar1.Visible = False
        '
        'lblNowCalcu
        '
        Me.lblNowCalcu.BackColor = System.Drawing.SystemColors.Control
        Me.lblNowCalcu.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNowCalcu.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblNowCalcu.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNowCalcu.ForeColor = System.Drawing.Color.Firebrick
        Me.lblNowCalcu.Location = New System.Drawing.Point(0, 0)
        Me.lblNowCalcu.Name = "lblNowCalcu"
        Me.lblNowCalcu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNowCalcu.Size = New System.Drawing.Size(220, 18)
        Me.lblNowCalcu.TabIndex = 6
        Me.lblNowCalcu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelClose
        '
        Me.PanelClose.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PanelClose.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelClose.Controls.Add(Me.comClose)
        Me.PanelClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelClose.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PanelClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelClose.Location = New System.Drawing.Point(0, 118)
        Me.PanelClose.Name = "PanelClose"
        Me.PanelClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelClose.Size = New System.Drawing.Size(406, 60)
        Me.PanelClose.TabIndex = 5
        Me.PanelClose.TabStop = True
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(278, 8)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(106, 42)
        Me.comClose.TabIndex = 1
        Me.comClose.TabStop = False
        Me.comClose.Text = "閉じる"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = True
        '
        'cmbMonth
        '
        Me.cmbMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMonth.FormattingEnabled = True
        Me.cmbMonth.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbMonth.Location = New System.Drawing.Point(80, 24)
        Me.cmbMonth.MaxDropDownItems = 12
        Me.cmbMonth.MaxLength = 2
        Me.cmbMonth.Name = "cmbMonth"
        Me.cmbMonth.Size = New System.Drawing.Size(119, 21)
        Me.cmbMonth.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(14, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 21)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "処理年月"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmMon_Meisai
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Beige
        Me.ClientSize = New System.Drawing.Size(406, 200)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cmbMonth)
        Me.Controls.Add(Me.PanelClose)
        Me.Controls.Add(Me.PanelBottom)
        Me.Controls.Add(Me.comJigyou)
        Me.Controls.Add(Me.comSyusi)
        Me.Controls.Add(Me.comTaisyaku)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMon_Meisai"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "月次明細印刷"
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelClose.ResumeLayout(False)
        Me.ResumeLayout(False)

	End Sub
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Public WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Public WithEvents lblNowCalcu As System.Windows.Forms.Label
    Public WithEvents PanelClose As System.Windows.Forms.Panel
    Public WithEvents comClose As System.Windows.Forms.Button
    Friend WithEvents cmbMonth As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
#End Region 
End Class
