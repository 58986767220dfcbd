<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmYear
#Region "Windows フォーム デザイナで生成されたコード "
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
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
	Friend WithEvents Panel4 As System.Windows.Forms.Panel
	Friend WithEvents Panel6 As System.Windows.Forms.Panel
	Public WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
	Friend WithEvents Panel5 As System.Windows.Forms.Panel
	Public WithEvents ProgressBar2 As System.Windows.Forms.ProgressBar
	Public WithEvents LabelStatus As System.Windows.Forms.Label
	Public WithEvents lblMsg As System.Windows.Forms.Label
	Friend WithEvents Panel3 As System.Windows.Forms.Panel
	Public WithEvents comStart As System.Windows.Forms.Button
	Public WithEvents comClose As System.Windows.Forms.Button
	Public WithEvents Frame1 As System.Windows.Forms.Panel
	Public WithEvents Label3 As System.Windows.Forms.Label
	Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
	Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents GridKeiriKubun As System.Windows.Forms.DataGridView
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn

	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmYear))
		Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.GridKeiriKubun = New System.Windows.Forms.DataGridView()
		Me.Panel2 = New System.Windows.Forms.Panel()
		Me.Panel4 = New System.Windows.Forms.Panel()
		Me.lblMsg = New System.Windows.Forms.Label()
		Me.LabelStatus = New System.Windows.Forms.Label()
		Me.Panel6 = New System.Windows.Forms.Panel()
		Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
		Me.Panel5 = New System.Windows.Forms.Panel()
		Me.ProgressBar2 = New System.Windows.Forms.ProgressBar()
		Me.Panel3 = New System.Windows.Forms.Panel()
		Me.comStart = New System.Windows.Forms.Button()
		Me.comClose = New System.Windows.Forms.Button()
		Me.Frame1 = New System.Windows.Forms.Panel()
		Me.Label3 = New System.Windows.Forms.Label()
		Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
		Me.Panel1.SuspendLayout()
		CType(Me.GridKeiriKubun, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.Panel2.SuspendLayout()
		Me.Panel4.SuspendLayout()
		Me.Panel6.SuspendLayout()
		Me.Panel5.SuspendLayout()
		Me.Panel3.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.SuspendLayout()
		'
		'Panel1
		'
		Me.Panel1.Controls.Add(Me.GridKeiriKubun)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
		Me.Panel1.Location = New System.Drawing.Point(0, 0)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Padding = New System.Windows.Forms.Padding(4)
		Me.Panel1.Size = New System.Drawing.Size(441, 422)
		Me.Panel1.TabIndex = 10
		'
		'GridKeiriKubun
		'
		Me.GridKeiriKubun.AllowUserToAddRows = False
		Me.GridKeiriKubun.AllowUserToDeleteRows = False
		Me.GridKeiriKubun.AllowUserToResizeColumns = False
		Me.GridKeiriKubun.AllowUserToResizeRows = False
		Me.GridKeiriKubun.ColumnHeadersHeight = 20
		Me.GridKeiriKubun.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.GridKeiriKubun.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4})
		Me.GridKeiriKubun.Dock = System.Windows.Forms.DockStyle.Fill
		Me.GridKeiriKubun.Location = New System.Drawing.Point(4, 4)
		Me.GridKeiriKubun.MultiSelect = False
		Me.GridKeiriKubun.Name = "GridKeiriKubun"
		Me.GridKeiriKubun.RowHeadersVisible = False
		Me.GridKeiriKubun.RowHeadersWidth = 20
		Me.GridKeiriKubun.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
		DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
		DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Window
		DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.WindowText
		Me.GridKeiriKubun.RowsDefaultCellStyle = DataGridViewCellStyle5
		Me.GridKeiriKubun.RowTemplate.Height = 21
		Me.GridKeiriKubun.Size = New System.Drawing.Size(433, 414)
		Me.GridKeiriKubun.TabIndex = 11
		'
		'Panel2
		'
		Me.Panel2.Controls.Add(Me.Panel4)
		Me.Panel2.Controls.Add(Me.Panel3)
		Me.Panel2.Controls.Add(Me.Frame1)
		Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Panel2.Location = New System.Drawing.Point(441, 0)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Padding = New System.Windows.Forms.Padding(4)
		Me.Panel2.Size = New System.Drawing.Size(314, 422)
		Me.Panel2.TabIndex = 11
		'
		'Panel4
		'
		Me.Panel4.Controls.Add(Me.LabelStatus)
		Me.Panel4.Controls.Add(Me.lblMsg)
		Me.Panel4.Controls.Add(Me.Panel6)
		Me.Panel4.Controls.Add(Me.Panel5)
		Me.Panel4.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.Panel4.Location = New System.Drawing.Point(4, 204)
		Me.Panel4.Name = "Panel4"
		Me.Panel4.Size = New System.Drawing.Size(306, 152)
		Me.Panel4.TabIndex = 18
		'
		'lblMsg
		'
		Me.lblMsg.BackColor = System.Drawing.SystemColors.Control
		Me.lblMsg.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMsg.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblMsg.Location = New System.Drawing.Point(0, 64)
		Me.lblMsg.Name = "lblMsg"
		Me.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMsg.Size = New System.Drawing.Size(306, 22)
		Me.lblMsg.TabIndex = 19
		Me.lblMsg.Text = "lblMsg"
		Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'LabelStatus
		'
		Me.LabelStatus.BackColor = System.Drawing.SystemColors.Control
		Me.LabelStatus.Cursor = System.Windows.Forms.Cursors.Default
		Me.LabelStatus.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.LabelStatus.ForeColor = System.Drawing.SystemColors.ControlText
		Me.LabelStatus.Location = New System.Drawing.Point(0, 86)
		Me.LabelStatus.Name = "LabelStatus"
		Me.LabelStatus.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.LabelStatus.Size = New System.Drawing.Size(306, 22)
		Me.LabelStatus.TabIndex = 20
		Me.LabelStatus.Text = "Label4"
		Me.LabelStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Panel6
		'
		Me.Panel6.Controls.Add(Me.ProgressBar1)
		Me.Panel6.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.Panel6.Location = New System.Drawing.Point(0, 108)
		Me.Panel6.Name = "Panel6"
		Me.Panel6.Padding = New System.Windows.Forms.Padding(4, 1, 4, 1)
		Me.Panel6.Size = New System.Drawing.Size(306, 22)
		Me.Panel6.TabIndex = 22
		'
		'ProgressBar1
		'
		Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ProgressBar1.Location = New System.Drawing.Point(4, 1)
		Me.ProgressBar1.Name = "ProgressBar1"
		Me.ProgressBar1.Size = New System.Drawing.Size(298, 20)
		Me.ProgressBar1.TabIndex = 18
		'
		'Panel5
		'
		Me.Panel5.Controls.Add(Me.ProgressBar2)
		Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.Panel5.Location = New System.Drawing.Point(0, 130)
		Me.Panel5.Name = "Panel5"
		Me.Panel5.Padding = New System.Windows.Forms.Padding(4, 1, 4, 1)
		Me.Panel5.Size = New System.Drawing.Size(306, 22)
		Me.Panel5.TabIndex = 21
		'
		'ProgressBar2
		'
		Me.ProgressBar2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ProgressBar2.Location = New System.Drawing.Point(4, 1)
		Me.ProgressBar2.Name = "ProgressBar2"
		Me.ProgressBar2.Size = New System.Drawing.Size(298, 20)
		Me.ProgressBar2.TabIndex = 19
		'
		'Panel3
		'
		Me.Panel3.Controls.Add(Me.comStart)
		Me.Panel3.Controls.Add(Me.comClose)
		Me.Panel3.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.Panel3.Location = New System.Drawing.Point(4, 356)
		Me.Panel3.Name = "Panel3"
		Me.Panel3.Size = New System.Drawing.Size(306, 62)
		Me.Panel3.TabIndex = 17
		'
		'comStart
		'
		Me.comStart.BackColor = System.Drawing.SystemColors.Control
		Me.comStart.Cursor = System.Windows.Forms.Cursors.Default
		Me.comStart.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comStart.Image = CType(resources.GetObject("comStart.Image"), System.Drawing.Image)
		Me.comStart.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.comStart.Location = New System.Drawing.Point(75, 12)
		Me.comStart.Name = "comStart"
		Me.comStart.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comStart.Size = New System.Drawing.Size(106, 42)
		Me.comStart.TabIndex = 13
		Me.comStart.Text = "開　始"
		Me.comStart.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.comStart.UseVisualStyleBackColor = False
		'
		'comClose
		'
		Me.comClose.BackColor = System.Drawing.SystemColors.Control
		Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
		Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
		Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.comClose.Location = New System.Drawing.Point(191, 12)
		Me.comClose.Name = "comClose"
		Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comClose.Size = New System.Drawing.Size(106, 42)
		Me.comClose.TabIndex = 12
		Me.comClose.Text = "閉じる"
		Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.comClose.UseVisualStyleBackColor = False
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Info
		Me.Frame1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.Frame1.Controls.Add(Me.Label3)
		Me.Frame1.Dock = System.Windows.Forms.DockStyle.Top
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(4, 4)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(8, 0, 0, 0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(306, 30)
		Me.Frame1.TabIndex = 15
		Me.Frame1.Text = "Frame1"
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(8, 0)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(296, 28)
		Me.Label3.TabIndex = 8
		Me.Label3.Text = "全サービス区分を一括で年次更新します。"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'DataGridViewTextBoxColumn1
		'
		DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
		Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle6
		Me.DataGridViewTextBoxColumn1.HeaderText = "番号"
		Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
		Me.DataGridViewTextBoxColumn1.ReadOnly = True
		Me.DataGridViewTextBoxColumn1.Width = 50
		'
		'DataGridViewTextBoxColumn2
		'
		Me.DataGridViewTextBoxColumn2.HeaderText = "今年度"
		Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
		Me.DataGridViewTextBoxColumn2.ReadOnly = True
		Me.DataGridViewTextBoxColumn2.Width = 160
		'
		'DataGridViewTextBoxColumn3
		'
		Me.DataGridViewTextBoxColumn3.HeaderText = "次年度"
		Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
		Me.DataGridViewTextBoxColumn3.ReadOnly = True
		Me.DataGridViewTextBoxColumn3.Width = 160
		'
		'DataGridViewTextBoxColumn4
		'
		Me.DataGridViewTextBoxColumn4.HeaderText = "確認"
		Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
		Me.DataGridViewTextBoxColumn4.ReadOnly = True
		Me.DataGridViewTextBoxColumn4.Width = 40
		'
		'Column1
		'
		DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
		DataGridViewCellStyle1.BackColor = System.Drawing.Color.WhiteSmoke
		Me.Column1.DefaultCellStyle = DataGridViewCellStyle1
		Me.Column1.HeaderText = "番号"
		Me.Column1.Name = "Column1"
		Me.Column1.ReadOnly = True
		Me.Column1.Width = 50
		'
		'Column2
		'
		DataGridViewCellStyle2.BackColor = System.Drawing.Color.WhiteSmoke
		Me.Column2.DefaultCellStyle = DataGridViewCellStyle2
		Me.Column2.HeaderText = "今年度"
		Me.Column2.Name = "Column2"
		Me.Column2.ReadOnly = True
		Me.Column2.Width = 160
		'
		'Column3
		'
		DataGridViewCellStyle3.BackColor = System.Drawing.Color.WhiteSmoke
		Me.Column3.DefaultCellStyle = DataGridViewCellStyle3
		Me.Column3.HeaderText = "次年度"
		Me.Column3.Name = "Column3"
		Me.Column3.ReadOnly = True
		Me.Column3.Width = 160
		'
		'Column4
		'
		DataGridViewCellStyle4.BackColor = System.Drawing.Color.WhiteSmoke
		Me.Column4.DefaultCellStyle = DataGridViewCellStyle4
		Me.Column4.HeaderText = "確認"
		Me.Column4.Name = "Column4"
		Me.Column4.ReadOnly = True
		Me.Column4.Width = 40
		'
		'frmYear
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(755, 422)
		Me.Controls.Add(Me.Panel2)
		Me.Controls.Add(Me.Panel1)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(107, 363)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmYear"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "年次更新"
		Me.Panel1.ResumeLayout(False)
		CType(Me.GridKeiriKubun, System.ComponentModel.ISupportInitialize).EndInit()
		Me.Panel2.ResumeLayout(False)
		Me.Panel4.ResumeLayout(False)
		Me.Panel6.ResumeLayout(False)
		Me.Panel5.ResumeLayout(False)
		Me.Panel3.ResumeLayout(False)
		Me.Frame1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region
End Class
