Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmIpt_Shiwake_View
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer
	Private WithEvents _optKana_10 As System.Windows.Forms.RadioButton
	Private WithEvents _optKana_9 As System.Windows.Forms.RadioButton
	Private WithEvents _optKana_8 As System.Windows.Forms.RadioButton
	Private WithEvents _optKana_7 As System.Windows.Forms.RadioButton
	Private WithEvents _optKana_6 As System.Windows.Forms.RadioButton
	Private WithEvents _optKana_5 As System.Windows.Forms.RadioButton
	Private WithEvents _optKana_4 As System.Windows.Forms.RadioButton
	Private WithEvents _optKana_3 As System.Windows.Forms.RadioButton
	Private WithEvents _optKana_2 As System.Windows.Forms.RadioButton
	Private WithEvents _optKana_1 As System.Windows.Forms.RadioButton
	Private WithEvents _optKana_0 As System.Windows.Forms.RadioButton
	Private WithEvents PanelTop As System.Windows.Forms.Panel
	Private WithEvents comDel As System.Windows.Forms.Button
	Private WithEvents comWriteDenpyo As System.Windows.Forms.Button
	Private WithEvents comClose As System.Windows.Forms.Button
	Private WithEvents PanelBottom As System.Windows.Forms.Panel
	Private WithEvents PanelClient As System.Windows.Forms.Panel
    Private WithEvents grdShiwake As System.Windows.Forms.DataGridView
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIpt_Shiwake_View))
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me._optKana_10 = New System.Windows.Forms.RadioButton()
        Me._optKana_9 = New System.Windows.Forms.RadioButton()
        Me._optKana_8 = New System.Windows.Forms.RadioButton()
        Me._optKana_7 = New System.Windows.Forms.RadioButton()
        Me._optKana_6 = New System.Windows.Forms.RadioButton()
        Me._optKana_5 = New System.Windows.Forms.RadioButton()
        Me._optKana_4 = New System.Windows.Forms.RadioButton()
        Me._optKana_3 = New System.Windows.Forms.RadioButton()
        Me._optKana_2 = New System.Windows.Forms.RadioButton()
        Me._optKana_1 = New System.Windows.Forms.RadioButton()
        Me._optKana_0 = New System.Windows.Forms.RadioButton()
        Me.PanelBottom = New System.Windows.Forms.Panel()
        Me.comDel = New System.Windows.Forms.Button()
        Me.comWriteDenpyo = New System.Windows.Forms.Button()
        Me.comClose = New System.Windows.Forms.Button()
        Me.PanelClient = New System.Windows.Forms.Panel()
        Me.grdShiwake = New System.Windows.Forms.DataGridView()
        Me.PanelTop.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
        Me.PanelClient.SuspendLayout()
        CType(Me.grdShiwake, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelTop
        '
        Me.PanelTop.BackColor = System.Drawing.Color.Beige
        Me.PanelTop.Controls.Add(Me._optKana_10)
        Me.PanelTop.Controls.Add(Me._optKana_9)
        Me.PanelTop.Controls.Add(Me._optKana_8)
        Me.PanelTop.Controls.Add(Me._optKana_7)
        Me.PanelTop.Controls.Add(Me._optKana_6)
        Me.PanelTop.Controls.Add(Me._optKana_5)
        Me.PanelTop.Controls.Add(Me._optKana_4)
        Me.PanelTop.Controls.Add(Me._optKana_3)
        Me.PanelTop.Controls.Add(Me._optKana_2)
        Me.PanelTop.Controls.Add(Me._optKana_1)
        Me.PanelTop.Controls.Add(Me._optKana_0)
        Me.PanelTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelTop.Size = New System.Drawing.Size(636, 37)
        Me.PanelTop.TabIndex = 0
        Me.PanelTop.Text = "Frame1"
        '
        '_optKana_10
        '
        Me._optKana_10.Appearance = System.Windows.Forms.Appearance.Button
        Me._optKana_10.BackColor = System.Drawing.SystemColors.Control
        Me._optKana_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKana_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKana_10.Location = New System.Drawing.Point(307, 7)
        Me._optKana_10.Name = "_optKana_10"
        Me._optKana_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKana_10.Size = New System.Drawing.Size(29, 22)
        Me._optKana_10.TabIndex = 10
        Me._optKana_10.TabStop = True
        Me._optKana_10.Text = "わ"
        Me._optKana_10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optKana_10.UseVisualStyleBackColor = False
        '
        '_optKana_9
        '
        Me._optKana_9.Appearance = System.Windows.Forms.Appearance.Button
        Me._optKana_9.BackColor = System.Drawing.SystemColors.Control
        Me._optKana_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKana_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKana_9.Location = New System.Drawing.Point(279, 7)
        Me._optKana_9.Name = "_optKana_9"
        Me._optKana_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKana_9.Size = New System.Drawing.Size(29, 22)
        Me._optKana_9.TabIndex = 9
        Me._optKana_9.TabStop = True
        Me._optKana_9.Text = "ら"
        Me._optKana_9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optKana_9.UseVisualStyleBackColor = False
        '
        '_optKana_8
        '
        Me._optKana_8.Appearance = System.Windows.Forms.Appearance.Button
        Me._optKana_8.BackColor = System.Drawing.SystemColors.Control
        Me._optKana_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKana_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKana_8.Location = New System.Drawing.Point(251, 7)
        Me._optKana_8.Name = "_optKana_8"
        Me._optKana_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKana_8.Size = New System.Drawing.Size(29, 22)
        Me._optKana_8.TabIndex = 8
        Me._optKana_8.TabStop = True
        Me._optKana_8.Text = "や"
        Me._optKana_8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optKana_8.UseVisualStyleBackColor = False
        '
        '_optKana_7
        '
        Me._optKana_7.Appearance = System.Windows.Forms.Appearance.Button
        Me._optKana_7.BackColor = System.Drawing.SystemColors.Control
        Me._optKana_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKana_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKana_7.Location = New System.Drawing.Point(223, 7)
        Me._optKana_7.Name = "_optKana_7"
        Me._optKana_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKana_7.Size = New System.Drawing.Size(29, 22)
        Me._optKana_7.TabIndex = 7
        Me._optKana_7.TabStop = True
        Me._optKana_7.Text = "ま"
        Me._optKana_7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optKana_7.UseVisualStyleBackColor = False
        '
        '_optKana_6
        '
        Me._optKana_6.Appearance = System.Windows.Forms.Appearance.Button
        Me._optKana_6.BackColor = System.Drawing.SystemColors.Control
        Me._optKana_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKana_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKana_6.Location = New System.Drawing.Point(195, 7)
        Me._optKana_6.Name = "_optKana_6"
        Me._optKana_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKana_6.Size = New System.Drawing.Size(29, 22)
        Me._optKana_6.TabIndex = 6
        Me._optKana_6.TabStop = True
        Me._optKana_6.Text = "は"
        Me._optKana_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optKana_6.UseVisualStyleBackColor = False
        '
        '_optKana_5
        '
        Me._optKana_5.Appearance = System.Windows.Forms.Appearance.Button
        Me._optKana_5.BackColor = System.Drawing.SystemColors.Control
        Me._optKana_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKana_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKana_5.Location = New System.Drawing.Point(167, 7)
        Me._optKana_5.Name = "_optKana_5"
        Me._optKana_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKana_5.Size = New System.Drawing.Size(29, 22)
        Me._optKana_5.TabIndex = 5
        Me._optKana_5.TabStop = True
        Me._optKana_5.Text = "な"
        Me._optKana_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optKana_5.UseVisualStyleBackColor = False
        '
        '_optKana_4
        '
        Me._optKana_4.Appearance = System.Windows.Forms.Appearance.Button
        Me._optKana_4.BackColor = System.Drawing.SystemColors.Control
        Me._optKana_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKana_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKana_4.Location = New System.Drawing.Point(139, 7)
        Me._optKana_4.Name = "_optKana_4"
        Me._optKana_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKana_4.Size = New System.Drawing.Size(29, 22)
        Me._optKana_4.TabIndex = 4
        Me._optKana_4.TabStop = True
        Me._optKana_4.Text = "た"
        Me._optKana_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optKana_4.UseVisualStyleBackColor = False
        '
        '_optKana_3
        '
        Me._optKana_3.Appearance = System.Windows.Forms.Appearance.Button
        Me._optKana_3.BackColor = System.Drawing.SystemColors.Control
        Me._optKana_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKana_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKana_3.Location = New System.Drawing.Point(111, 7)
        Me._optKana_3.Name = "_optKana_3"
        Me._optKana_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKana_3.Size = New System.Drawing.Size(29, 22)
        Me._optKana_3.TabIndex = 3
        Me._optKana_3.TabStop = True
        Me._optKana_3.Text = "さ"
        Me._optKana_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optKana_3.UseVisualStyleBackColor = False
        '
        '_optKana_2
        '
        Me._optKana_2.Appearance = System.Windows.Forms.Appearance.Button
        Me._optKana_2.BackColor = System.Drawing.SystemColors.Control
        Me._optKana_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKana_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKana_2.Location = New System.Drawing.Point(83, 7)
        Me._optKana_2.Name = "_optKana_2"
        Me._optKana_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKana_2.Size = New System.Drawing.Size(29, 22)
        Me._optKana_2.TabIndex = 2
        Me._optKana_2.TabStop = True
        Me._optKana_2.Text = "か"
        Me._optKana_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optKana_2.UseVisualStyleBackColor = False
        '
        '_optKana_1
        '
        Me._optKana_1.Appearance = System.Windows.Forms.Appearance.Button
        Me._optKana_1.BackColor = System.Drawing.SystemColors.Control
        Me._optKana_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKana_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKana_1.Location = New System.Drawing.Point(55, 7)
        Me._optKana_1.Name = "_optKana_1"
        Me._optKana_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKana_1.Size = New System.Drawing.Size(29, 22)
        Me._optKana_1.TabIndex = 1
        Me._optKana_1.TabStop = True
        Me._optKana_1.Text = "あ"
        Me._optKana_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optKana_1.UseVisualStyleBackColor = False
        '
        '_optKana_0
        '
        Me._optKana_0.Appearance = System.Windows.Forms.Appearance.Button
        Me._optKana_0.BackColor = System.Drawing.SystemColors.Control
        Me._optKana_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKana_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKana_0.Location = New System.Drawing.Point(13, 7)
        Me._optKana_0.Name = "_optKana_0"
        Me._optKana_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKana_0.Size = New System.Drawing.Size(43, 22)
        Me._optKana_0.TabIndex = 0
        Me._optKana_0.TabStop = True
        Me._optKana_0.Text = "全て"
        Me._optKana_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optKana_0.UseVisualStyleBackColor = False
        '
        'PanelBottom
        '
        Me.PanelBottom.BackColor = System.Drawing.SystemColors.Control
        Me.PanelBottom.Controls.Add(Me.comDel)
        Me.PanelBottom.Controls.Add(Me.comWriteDenpyo)
        Me.PanelBottom.Controls.Add(Me.comClose)
        Me.PanelBottom.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelBottom.Location = New System.Drawing.Point(0, 413)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelBottom.Size = New System.Drawing.Size(636, 61)
        Me.PanelBottom.TabIndex = 1
        Me.PanelBottom.TabStop = True
        '
        'comDel
        '
        Me.comDel.BackColor = System.Drawing.SystemColors.Control
        Me.comDel.Cursor = System.Windows.Forms.Cursors.Default
        Me.comDel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comDel.Image = CType(resources.GetObject("comDel.Image"), System.Drawing.Image)
        Me.comDel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comDel.Location = New System.Drawing.Point(7, 6)
        Me.comDel.Name = "comDel"
        Me.comDel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comDel.Size = New System.Drawing.Size(106, 42)
        Me.comDel.TabIndex = 16
        Me.comDel.TabStop = False
        Me.comDel.Text = "削　除"
        Me.comDel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comDel.UseVisualStyleBackColor = True
        '
        'comWriteDenpyo
        '
        Me.comWriteDenpyo.BackColor = System.Drawing.SystemColors.Control
        Me.comWriteDenpyo.Cursor = System.Windows.Forms.Cursors.Default
        Me.comWriteDenpyo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comWriteDenpyo.Image = CType(resources.GetObject("comWriteDenpyo.Image"), System.Drawing.Image)
        Me.comWriteDenpyo.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comWriteDenpyo.Location = New System.Drawing.Point(392, 6)
        Me.comWriteDenpyo.Name = "comWriteDenpyo"
        Me.comWriteDenpyo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comWriteDenpyo.Size = New System.Drawing.Size(106, 42)
        Me.comWriteDenpyo.TabIndex = 3
        Me.comWriteDenpyo.Text = "伝票に追加"
        Me.comWriteDenpyo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comWriteDenpyo.UseVisualStyleBackColor = True
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(518, 6)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(106, 42)
        Me.comClose.TabIndex = 2
        Me.comClose.TabStop = False
        Me.comClose.Text = "閉じる"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = True
        '
        'PanelClient
        '
        Me.PanelClient.Controls.Add(Me.grdShiwake)
        Me.PanelClient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelClient.Location = New System.Drawing.Point(0, 37)
        Me.PanelClient.Name = "PanelClient"
        Me.PanelClient.Padding = New System.Windows.Forms.Padding(8)
        Me.PanelClient.Size = New System.Drawing.Size(636, 376)
        Me.PanelClient.TabIndex = 5
        '
        'grdShiwake
        '
        Me.grdShiwake.AllowUserToAddRows = False
        Me.grdShiwake.AllowUserToDeleteRows = False
        Me.grdShiwake.AllowUserToResizeRows = False
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle19.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle19.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdShiwake.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle19
        Me.grdShiwake.ColumnHeadersHeight = 19
        Me.grdShiwake.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdShiwake.Location = New System.Drawing.Point(8, 8)
        Me.grdShiwake.MultiSelect = False
        Me.grdShiwake.Name = "grdShiwake"
        Me.grdShiwake.ReadOnly = True
        Me.grdShiwake.RowHeadersVisible = False
        Me.grdShiwake.RowTemplate.Height = 21
        Me.grdShiwake.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdShiwake.Size = New System.Drawing.Size(620, 360)
        Me.grdShiwake.TabIndex = 6
        '
        'frmIpt_Shiwake_View
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(636, 474)
        Me.Controls.Add(Me.PanelClient)
        Me.Controls.Add(Me.PanelTop)
        Me.Controls.Add(Me.PanelBottom)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIpt_Shiwake_View"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "仕訳事例表示"
        Me.PanelTop.ResumeLayout(False)
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelClient.ResumeLayout(False)
        CType(Me.grdShiwake, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
