<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEnt_BankSub3
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'This call is required by the Windows Form Designer.
		InitializeComponent()
	End Sub
	'Form は dispose をオーバーライドしてコンポーネント一覧をクリーンアップします。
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
	Friend WithEvents PanelRight As System.Windows.Forms.Panel
	Public WithEvents comOk As System.Windows.Forms.Button
	Public WithEvents comClose As System.Windows.Forms.Button
	Friend WithEvents PanelClient As System.Windows.Forms.Panel
	Public WithEvents TreeView1 As System.Windows.Forms.TreeView
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEnt_BankSub3))
		Me.PanelRight = New System.Windows.Forms.Panel
		Me.comOk = New System.Windows.Forms.Button
		Me.comClose = New System.Windows.Forms.Button
		Me.PanelClient = New System.Windows.Forms.Panel
		Me.TreeView1 = New System.Windows.Forms.TreeView
		Me.PanelRight.SuspendLayout()
		Me.PanelClient.SuspendLayout()
		Me.SuspendLayout()
		'
		'PanelRight
		'
		Me.PanelRight.BackColor = System.Drawing.SystemColors.ControlDark
		Me.PanelRight.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.PanelRight.Controls.Add(Me.comOk)
		Me.PanelRight.Controls.Add(Me.comClose)
		Me.PanelRight.Dock = System.Windows.Forms.DockStyle.Right
		Me.PanelRight.Location = New System.Drawing.Point(305, 0)
		Me.PanelRight.Name = "PanelRight"
		Me.PanelRight.Size = New System.Drawing.Size(127, 288)
		Me.PanelRight.TabIndex = 3
		'
		'comOk
		'
		Me.comOk.BackColor = System.Drawing.SystemColors.Control
		Me.comOk.Cursor = System.Windows.Forms.Cursors.Default
		Me.comOk.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comOk.Image = CType(resources.GetObject("comOk.Image"), System.Drawing.Image)
		Me.comOk.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.comOk.Location = New System.Drawing.Point(8, 164)
		Me.comOk.Name = "comOk"
		Me.comOk.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comOk.Size = New System.Drawing.Size(106, 42)
		Me.comOk.TabIndex = 4
		Me.comOk.Text = "決　定"
		Me.comOk.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.comOk.UseVisualStyleBackColor = True
		'
		'comClose
		'
		Me.comClose.BackColor = System.Drawing.SystemColors.Control
		Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
		Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
		Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.comClose.Location = New System.Drawing.Point(8, 223)
		Me.comClose.Name = "comClose"
		Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comClose.Size = New System.Drawing.Size(106, 42)
		Me.comClose.TabIndex = 3
		Me.comClose.Text = "閉じる"
		Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.comClose.UseVisualStyleBackColor = True
		'
		'PanelClient
		'
		Me.PanelClient.Controls.Add(Me.TreeView1)
		Me.PanelClient.Dock = System.Windows.Forms.DockStyle.Fill
		Me.PanelClient.Location = New System.Drawing.Point(0, 0)
		Me.PanelClient.Name = "PanelClient"
		Me.PanelClient.Padding = New System.Windows.Forms.Padding(8)
		Me.PanelClient.Size = New System.Drawing.Size(305, 288)
		Me.PanelClient.TabIndex = 4
		'
		'TreeView1
		'
		Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.TreeView1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.TreeView1.Location = New System.Drawing.Point(8, 8)
		Me.TreeView1.Name = "TreeView1"
		Me.TreeView1.Size = New System.Drawing.Size(289, 272)
		Me.TreeView1.TabIndex = 1
		'
		'frmEnt_BankSub3
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(432, 288)
		Me.Controls.Add(Me.PanelClient)
		Me.Controls.Add(Me.PanelRight)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmEnt_BankSub3"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Tag = "Form_0015"
		Me.Text = "引落銀行"
		Me.PanelRight.ResumeLayout(False)
		Me.PanelClient.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
