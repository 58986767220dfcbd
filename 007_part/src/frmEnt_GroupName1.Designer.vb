<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEnt_GroupName1
#Region "Windows フォーム デザイナは接続されたコードをサポートするために必要です "
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    Private components As System.ComponentModel.IContainer
    Private WithEvents txtGroupName As System.Windows.Forms.TextBox
	Private WithEvents Frame1 As System.Windows.Forms.GroupBox
	Private WithEvents cmbPaperSize As System.Windows.Forms.ComboBox
	Private WithEvents Frame2 As System.Windows.Forms.GroupBox
	Private WithEvents Panel1 As System.Windows.Forms.Panel
	Private WithEvents comClose As System.Windows.Forms.Button
	Private WithEvents comEnter As System.Windows.Forms.Button
	Private WithEvents comCancel As System.Windows.Forms.Button
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEnt_GroupName1))
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.txtGroupName = New System.Windows.Forms.TextBox
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.cmbPaperSize = New System.Windows.Forms.ComboBox
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.comClose = New System.Windows.Forms.Button
		Me.comEnter = New System.Windows.Forms.Button
		Me.comCancel = New System.Windows.Forms.Button
		Me.Frame1.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.SuspendLayout()
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.txtGroupName)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(7, 7)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(330, 57)
		Me.Frame1.TabIndex = 4
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "グループ名"
		'
		'txtGroupName
		'
		Me.txtGroupName.AcceptsReturn = True
		Me.txtGroupName.BackColor = System.Drawing.SystemColors.Window
		Me.txtGroupName.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtGroupName.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtGroupName.ImeMode = System.Windows.Forms.ImeMode.Hiragana
		Me.txtGroupName.Location = New System.Drawing.Point(56, 21)
		Me.txtGroupName.MaxLength = 20
		Me.txtGroupName.Name = "txtGroupName"
		Me.txtGroupName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtGroupName.Size = New System.Drawing.Size(197, 19)
		Me.txtGroupName.TabIndex = 0
		Me.txtGroupName.Text = "１２３４５６７８９０１２３４５６７８９０"
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(Me.cmbPaperSize)
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(7, 70)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(330, 57)
		Me.Frame2.TabIndex = 3
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "用紙サイズ"
		'
		'cmbPaperSize
		'
		Me.cmbPaperSize.BackColor = System.Drawing.SystemColors.Window
		Me.cmbPaperSize.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbPaperSize.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbPaperSize.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbPaperSize.Location = New System.Drawing.Point(56, 21)
		Me.cmbPaperSize.Name = "cmbPaperSize"
		Me.cmbPaperSize.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbPaperSize.Size = New System.Drawing.Size(197, 20)
		Me.cmbPaperSize.TabIndex = 1
		'
		'Panel1
		'
		Me.Panel1.Controls.Add(Me.comClose)
		Me.Panel1.Controls.Add(Me.comEnter)
		Me.Panel1.Controls.Add(Me.comCancel)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.Panel1.Location = New System.Drawing.Point(0, 133)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(344, 59)
		Me.Panel1.TabIndex = 5
		'
		'comClose
		'
		Me.comClose.BackColor = System.Drawing.SystemColors.Control
		Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
		Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
		Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.comClose.Location = New System.Drawing.Point(231, 4)
		Me.comClose.Name = "comClose"
		Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comClose.Size = New System.Drawing.Size(106, 43)
		Me.comClose.TabIndex = 9
		Me.comClose.TabStop = False
		Me.comClose.Text = "閉じる"
		Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.comClose.UseVisualStyleBackColor = True
		'
		'comEnter
		'
		Me.comEnter.BackColor = System.Drawing.SystemColors.Control
		Me.comEnter.Cursor = System.Windows.Forms.Cursors.Default
		Me.comEnter.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comEnter.Image = CType(resources.GetObject("comEnter.Image"), System.Drawing.Image)
		Me.comEnter.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.comEnter.Location = New System.Drawing.Point(119, 4)
		Me.comEnter.Name = "comEnter"
		Me.comEnter.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comEnter.Size = New System.Drawing.Size(106, 43)
		Me.comEnter.TabIndex = 7
		Me.comEnter.Text = "登　録"
		Me.comEnter.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.comEnter.UseVisualStyleBackColor = True
		'
		'comCancel
		'
		Me.comCancel.BackColor = System.Drawing.SystemColors.Control
		Me.comCancel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
		Me.comCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.comCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comCancel.Image = CType(resources.GetObject("comCancel.Image"), System.Drawing.Image)
		Me.comCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.comCancel.Location = New System.Drawing.Point(7, 4)
		Me.comCancel.Name = "comCancel"
		Me.comCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comCancel.Size = New System.Drawing.Size(106, 43)
		Me.comCancel.TabIndex = 8
		Me.comCancel.TabStop = False
		Me.comCancel.Text = "キャンセル"
		Me.comCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.comCancel.UseVisualStyleBackColor = True
		'
		'frmEnt_GroupName1
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(344, 192)
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.Frame1)
		Me.Controls.Add(Me.Frame2)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(3, 21)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmEnt_GroupName1"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
		Me.Text = "集計名登録"
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.Frame2.ResumeLayout(False)
		Me.Panel1.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
