<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEnt_GroupName
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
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
	Private WithEvents Panel As System.Windows.Forms.Panel
	Private WithEvents comSetItem As System.Windows.Forms.Button
	Private WithEvents comPrint As System.Windows.Forms.Button
	Private WithEvents comEditGroup As System.Windows.Forms.Button
	Private WithEvents comDelGroup As System.Windows.Forms.Button
	Private WithEvents comAddGroup As System.Windows.Forms.Button
	Private WithEvents comClose As System.Windows.Forms.Button
	Private WithEvents PanelClient As System.Windows.Forms.Panel
	Private WithEvents grdCount As System.Windows.Forms.DataGridView
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEnt_GroupName))
    Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
    Me.Panel = New System.Windows.Forms.Panel
    Me.comSetItem = New System.Windows.Forms.Button
    Me.comPrint = New System.Windows.Forms.Button
    Me.comEditGroup = New System.Windows.Forms.Button
    Me.comDelGroup = New System.Windows.Forms.Button
    Me.comAddGroup = New System.Windows.Forms.Button
    Me.comClose = New System.Windows.Forms.Button
    Me.PanelClient = New System.Windows.Forms.Panel
    Me.grdCount = New System.Windows.Forms.DataGridView
    Me.Panel.SuspendLayout()
    Me.PanelClient.SuspendLayout()
    CType(Me.grdCount, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'Panel
    '
    Me.Panel.Controls.Add(Me.comSetItem)
    Me.Panel.Controls.Add(Me.comPrint)
    Me.Panel.Controls.Add(Me.comEditGroup)
    Me.Panel.Controls.Add(Me.comDelGroup)
    Me.Panel.Controls.Add(Me.comAddGroup)
    Me.Panel.Controls.Add(Me.comClose)
    Me.Panel.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.Panel.Location = New System.Drawing.Point(0, 448)
    Me.Panel.Name = "Panel"
    Me.Panel.Size = New System.Drawing.Size(733, 55)
    Me.Panel.TabIndex = 9
    '
    'comSetItem
    '
    Me.comSetItem.BackColor = System.Drawing.SystemColors.Control
    Me.comSetItem.Cursor = System.Windows.Forms.Cursors.Default
    Me.comSetItem.ForeColor = System.Drawing.SystemColors.ControlText
    Me.comSetItem.Image = CType(resources.GetObject("comSetItem.Image"), System.Drawing.Image)
    Me.comSetItem.ImageAlign = System.Drawing.ContentAlignment.TopCenter
    Me.comSetItem.Location = New System.Drawing.Point(148, 6)
    Me.comSetItem.Name = "comSetItem"
    Me.comSetItem.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.comSetItem.Size = New System.Drawing.Size(106, 42)
    Me.comSetItem.TabIndex = 12
    Me.comSetItem.Text = "設　定"
    Me.comSetItem.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.comSetItem.UseVisualStyleBackColor = True
    '
    'comPrint
    '
    Me.comPrint.BackColor = System.Drawing.SystemColors.Control
    Me.comPrint.Cursor = System.Windows.Forms.Cursors.Default
    Me.comPrint.ForeColor = System.Drawing.SystemColors.ControlText
    Me.comPrint.Image = CType(resources.GetObject("comPrint.Image"), System.Drawing.Image)
    Me.comPrint.ImageAlign = System.Drawing.ContentAlignment.TopCenter
    Me.comPrint.Location = New System.Drawing.Point(12, 6)
    Me.comPrint.Name = "comPrint"
    Me.comPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.comPrint.Size = New System.Drawing.Size(106, 42)
    Me.comPrint.TabIndex = 11
    Me.comPrint.Text = "印　刷"
    Me.comPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.comPrint.UseVisualStyleBackColor = True
    '
    'comEditGroup
    '
    Me.comEditGroup.BackColor = System.Drawing.SystemColors.Control
    Me.comEditGroup.Cursor = System.Windows.Forms.Cursors.Default
    Me.comEditGroup.ForeColor = System.Drawing.SystemColors.ControlText
    Me.comEditGroup.Image = CType(resources.GetObject("comEditGroup.Image"), System.Drawing.Image)
    Me.comEditGroup.ImageAlign = System.Drawing.ContentAlignment.TopCenter
    Me.comEditGroup.Location = New System.Drawing.Point(260, 6)
    Me.comEditGroup.Name = "comEditGroup"
    Me.comEditGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.comEditGroup.Size = New System.Drawing.Size(106, 42)
    Me.comEditGroup.TabIndex = 10
    Me.comEditGroup.Text = "集計名編集"
    Me.comEditGroup.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.comEditGroup.UseVisualStyleBackColor = True
    '
    'comDelGroup
    '
    Me.comDelGroup.BackColor = System.Drawing.SystemColors.Control
    Me.comDelGroup.Cursor = System.Windows.Forms.Cursors.Default
    Me.comDelGroup.ForeColor = System.Drawing.SystemColors.ControlText
    Me.comDelGroup.Image = CType(resources.GetObject("comDelGroup.Image"), System.Drawing.Image)
    Me.comDelGroup.ImageAlign = System.Drawing.ContentAlignment.TopCenter
    Me.comDelGroup.Location = New System.Drawing.Point(372, 6)
    Me.comDelGroup.Name = "comDelGroup"
    Me.comDelGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.comDelGroup.Size = New System.Drawing.Size(106, 42)
    Me.comDelGroup.TabIndex = 9
    Me.comDelGroup.Text = "集計名削除"
    Me.comDelGroup.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.comDelGroup.UseVisualStyleBackColor = True
    '
    'comAddGroup
    '
    Me.comAddGroup.BackColor = System.Drawing.SystemColors.Control
    Me.comAddGroup.Cursor = System.Windows.Forms.Cursors.Default
    Me.comAddGroup.ForeColor = System.Drawing.SystemColors.ControlText
    Me.comAddGroup.Image = CType(resources.GetObject("comAddGroup.Image"), System.Drawing.Image)
    Me.comAddGroup.ImageAlign = System.Drawing.ContentAlignment.TopCenter
    Me.comAddGroup.Location = New System.Drawing.Point(484, 6)
    Me.comAddGroup.Name = "comAddGroup"
    Me.comAddGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.comAddGroup.Size = New System.Drawing.Size(106, 42)
    Me.comAddGroup.TabIndex = 8
    Me.comAddGroup.Text = "集計名追加"
    Me.comAddGroup.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.comAddGroup.UseVisualStyleBackColor = True
    '
    'comClose
    '
    Me.comClose.BackColor = System.Drawing.SystemColors.Control
    Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
    Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
    Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
    Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
    Me.comClose.Location = New System.Drawing.Point(615, 6)
    Me.comClose.Name = "comClose"
    Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.comClose.Size = New System.Drawing.Size(106, 42)
    Me.comClose.TabIndex = 7
    Me.comClose.Text = "閉じる"
    Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.comClose.UseVisualStyleBackColor = True
    '
    'PanelClient
    '
    Me.PanelClient.Controls.Add(Me.grdCount)
    Me.PanelClient.Dock = System.Windows.Forms.DockStyle.Fill
    Me.PanelClient.Location = New System.Drawing.Point(0, 0)
    Me.PanelClient.Name = "PanelClient"
    Me.PanelClient.Padding = New System.Windows.Forms.Padding(8, 4, 8, 4)
    Me.PanelClient.Size = New System.Drawing.Size(733, 448)
    Me.PanelClient.TabIndex = 10
    '
    'grdCount
    '
    DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
    DataGridViewCellStyle1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.grdCount.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
    Me.grdCount.ColumnHeadersHeight = 22
    Me.grdCount.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
    Me.grdCount.Dock = System.Windows.Forms.DockStyle.Fill
    Me.grdCount.Location = New System.Drawing.Point(8, 4)
    Me.grdCount.MultiSelect = False
    Me.grdCount.Name = "grdCount"
    Me.grdCount.RowHeadersVisible = False
    Me.grdCount.RowTemplate.Height = 21
    Me.grdCount.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.grdCount.Size = New System.Drawing.Size(717, 440)
    Me.grdCount.TabIndex = 9
    '
    'frmEnt_GroupName
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.SystemColors.Control
    Me.ClientSize = New System.Drawing.Size(733, 503)
    Me.Controls.Add(Me.PanelClient)
    Me.Controls.Add(Me.Panel)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Location = New System.Drawing.Point(3, 21)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmEnt_GroupName"
    Me.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
    Me.Text = "集計名登録"
    Me.Panel.ResumeLayout(False)
    Me.PanelClient.ResumeLayout(False)
    CType(Me.grdCount, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
#End Region 
End Class
