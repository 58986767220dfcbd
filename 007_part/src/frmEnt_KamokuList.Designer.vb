<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEnt_KamokuList
#Region "Windows フォーム デザイナで生成されたコード "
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
	Private WithEvents cmdPLList As System.Windows.Forms.Button
	Private WithEvents cmdCFList As System.Windows.Forms.Button
	Private WithEvents cmdBSList As System.Windows.Forms.Button
	Private WithEvents comInput As System.Windows.Forms.Button
	Private WithEvents Frame1 As System.Windows.Forms.GroupBox
    Private WithEvents comClose As System.Windows.Forms.Button
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEnt_KamokuList))
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.comAutoDen = New System.Windows.Forms.Button
        Me.CheckBox1 = New System.Windows.Forms.CheckBox
        Me.cmdPLList = New System.Windows.Forms.Button
        Me.cmdCFList = New System.Windows.Forms.Button
        Me.cmdBSList = New System.Windows.Forms.Button
        Me.comInput = New System.Windows.Forms.Button
        Me.comClose = New System.Windows.Forms.Button
        Me.PanelBottom = New System.Windows.Forms.Panel
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lblMsg = New System.Windows.Forms.Label
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Frame1.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.comAutoDen)
        Me.Frame1.Controls.Add(Me.CheckBox1)
        Me.Frame1.Controls.Add(Me.cmdPLList)
        Me.Frame1.Controls.Add(Me.cmdCFList)
        Me.Frame1.Controls.Add(Me.cmdBSList)
        Me.Frame1.Controls.Add(Me.comInput)
        Me.Frame1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame1.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Frame1.Location = New System.Drawing.Point(12, 12)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(412, 123)
        Me.Frame1.TabIndex = 1
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "印　刷　種　類"
        '
        'comAutoDen
        '
        Me.comAutoDen.BackColor = System.Drawing.SystemColors.Control
        Me.comAutoDen.Cursor = System.Windows.Forms.Cursors.Default
        Me.comAutoDen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comAutoDen.Location = New System.Drawing.Point(143, 19)
        Me.comAutoDen.Name = "comAutoDen"
        Me.comAutoDen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comAutoDen.Size = New System.Drawing.Size(127, 36)
        Me.comAutoDen.TabIndex = 7
        Me.comAutoDen.Text = "自動仕訳科目"
        Me.comAutoDen.UseVisualStyleBackColor = True
        '
        'CheckBox1
        '
        Me.CheckBox1.AutoSize = True
        Me.CheckBox1.ForeColor = System.Drawing.Color.DodgerBlue
        Me.CheckBox1.Location = New System.Drawing.Point(14, 103)
        Me.CheckBox1.Name = "CheckBox1"
        Me.CheckBox1.Size = New System.Drawing.Size(117, 16)
        Me.CheckBox1.TabIndex = 6
        Me.CheckBox1.Text = "基準科目のみ印刷"
        Me.CheckBox1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.CheckBox1.UseVisualStyleBackColor = True
        '
        'cmdPLList
        '
        Me.cmdPLList.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPLList.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPLList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPLList.Location = New System.Drawing.Point(276, 61)
        Me.cmdPLList.Name = "cmdPLList"
        Me.cmdPLList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPLList.Size = New System.Drawing.Size(127, 36)
        Me.cmdPLList.TabIndex = 5
        Me.cmdPLList.Text = "事業活動科目印刷"
        Me.cmdPLList.UseVisualStyleBackColor = True
        '
        'cmdCFList
        '
        Me.cmdCFList.BackColor = System.Drawing.SystemColors.Control
        Me.cmdCFList.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdCFList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdCFList.Location = New System.Drawing.Point(143, 61)
        Me.cmdCFList.Name = "cmdCFList"
        Me.cmdCFList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdCFList.Size = New System.Drawing.Size(127, 36)
        Me.cmdCFList.TabIndex = 4
        Me.cmdCFList.Text = "資金収支科目印刷"
        Me.cmdCFList.UseVisualStyleBackColor = True
        '
        'cmdBSList
        '
        Me.cmdBSList.BackColor = System.Drawing.SystemColors.Control
        Me.cmdBSList.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdBSList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdBSList.Location = New System.Drawing.Point(10, 61)
        Me.cmdBSList.Name = "cmdBSList"
        Me.cmdBSList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdBSList.Size = New System.Drawing.Size(127, 36)
        Me.cmdBSList.TabIndex = 3
        Me.cmdBSList.Text = "貸借科目印刷"
        Me.cmdBSList.UseVisualStyleBackColor = True
        '
        'comInput
        '
        Me.comInput.BackColor = System.Drawing.SystemColors.Control
        Me.comInput.Cursor = System.Windows.Forms.Cursors.Default
        Me.comInput.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comInput.Location = New System.Drawing.Point(10, 19)
        Me.comInput.Name = "comInput"
        Me.comInput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comInput.Size = New System.Drawing.Size(127, 36)
        Me.comInput.TabIndex = 2
        Me.comInput.Text = "入力科目一覧印刷"
        Me.comInput.UseVisualStyleBackColor = True
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(307, 3)
        Me.comClose.Name = "comClose"
        Me.comClose.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(106, 42)
        Me.comClose.TabIndex = 0
        Me.comClose.TabStop = False
        Me.comClose.Text = "閉じる"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = True
        '
        'PanelBottom
        '
        Me.PanelBottom.BackColor = System.Drawing.SystemColors.Control
        Me.PanelBottom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelBottom.Controls.Add(Me.ProgressBar1)
        Me.PanelBottom.Controls.Add(Me.lblMsg)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.Location = New System.Drawing.Point(0, 196)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(436, 20)
        Me.PanelBottom.TabIndex = 8
        '
        'ProgressBar1
        '
        Me.ProgressBar1.BackColor = System.Drawing.SystemColors.Control
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProgressBar1.Location = New System.Drawing.Point(221, 0)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(211, 16)
        Me.ProgressBar1.TabIndex = 8
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.SystemColors.Control
        Me.lblMsg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblMsg.ForeColor = System.Drawing.Color.Firebrick
        Me.lblMsg.Location = New System.Drawing.Point(0, 0)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg.Size = New System.Drawing.Size(221, 16)
        Me.lblMsg.TabIndex = 9
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.comClose)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 143)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(436, 53)
        Me.Panel2.TabIndex = 9
        '
        'frmEnt_KamokuList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Beige
        Me.ClientSize = New System.Drawing.Size(436, 216)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.PanelBottom)
        Me.Controls.Add(Me.Frame1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 21)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEnt_KamokuList"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "科目一覧印刷"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.PanelBottom.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents CheckBox1 As System.Windows.Forms.CheckBox
    Private WithEvents PanelBottom As System.Windows.Forms.Panel
    Private WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Private WithEvents lblMsg As System.Windows.Forms.Label
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
	Private WithEvents comAutoDen As System.Windows.Forms.Button
#End Region
End Class
