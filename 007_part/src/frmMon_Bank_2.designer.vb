<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmMon_Bank_2
#Region "Windows フォーム デザイナで生成されたコード "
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
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
    Private WithEvents txtYear As System.Windows.Forms.TextBox
    Private WithEvents txtMonth As System.Windows.Forms.TextBox
    Private WithEvents txtDay As System.Windows.Forms.TextBox
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents Frame1 As System.Windows.Forms.GroupBox
    Private WithEvents PanelTop As System.Windows.Forms.Panel
    Private WithEvents lblMsg As System.Windows.Forms.Label
    Private WithEvents lblBusinessInfo As System.Windows.Forms.Label
    Private WithEvents PanelStatus As System.Windows.Forms.Panel
    Private WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents PanelButton As System.Windows.Forms.Panel
	Private WithEvents comClose As System.Windows.Forms.Button
    Private WithEvents comExecute As System.Windows.Forms.Button

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMon_Bank_2))
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.txtYear = New System.Windows.Forms.TextBox
        Me.txtMonth = New System.Windows.Forms.TextBox
        Me.txtDay = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.PanelTop = New System.Windows.Forms.Panel
        Me.lblMsg = New System.Windows.Forms.Label
        Me.lblBusinessInfo = New System.Windows.Forms.Label
        Me.PanelStatus = New System.Windows.Forms.Panel
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Label1 = New System.Windows.Forms.Label
        Me.PanelButton = New System.Windows.Forms.Panel
        Me.comClose = New System.Windows.Forms.Button
        Me.comExecute = New System.Windows.Forms.Button
        Me.Frame1.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        Me.PanelStatus.SuspendLayout()
        Me.PanelButton.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.txtYear)
        Me.Frame1.Controls.Add(Me.txtMonth)
        Me.Frame1.Controls.Add(Me.txtDay)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.Controls.Add(Me.Label5)
        Me.Frame1.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Frame1.Location = New System.Drawing.Point(14, 60)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(372, 64)
        Me.Frame1.TabIndex = 9
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "銀行振込日"
        '
        'txtYear
        '
        Me.txtYear.AcceptsReturn = True
        Me.txtYear.BackColor = System.Drawing.SystemColors.Window
        Me.txtYear.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtYear.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtYear.Location = New System.Drawing.Point(49, 28)
        Me.txtYear.MaxLength = 5
        Me.txtYear.Name = "txtYear"
        Me.txtYear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtYear.Size = New System.Drawing.Size(43, 20)
        Me.txtYear.TabIndex = 0
        Me.txtYear.Text = "Text1"
        Me.txtYear.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMonth
        '
        Me.txtMonth.AcceptsReturn = True
        Me.txtMonth.BackColor = System.Drawing.SystemColors.Window
        Me.txtMonth.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMonth.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMonth.Location = New System.Drawing.Point(119, 28)
        Me.txtMonth.MaxLength = 2
        Me.txtMonth.Name = "txtMonth"
        Me.txtMonth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMonth.Size = New System.Drawing.Size(29, 20)
        Me.txtMonth.TabIndex = 1
        Me.txtMonth.Text = "Text2"
        Me.txtMonth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDay
        '
        Me.txtDay.AcceptsReturn = True
        Me.txtDay.BackColor = System.Drawing.SystemColors.Window
        Me.txtDay.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDay.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDay.Location = New System.Drawing.Point(175, 28)
        Me.txtDay.MaxLength = 2
        Me.txtDay.Name = "txtDay"
        Me.txtDay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDay.Size = New System.Drawing.Size(29, 20)
        Me.txtDay.TabIndex = 2
        Me.txtDay.Text = "Text3"
        Me.txtDay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(98, 35)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(29, 22)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "年"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(154, 35)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(22, 22)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "月"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(210, 35)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(22, 22)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "日"
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.lblMsg)
        Me.PanelTop.Controls.Add(Me.lblBusinessInfo)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(401, 55)
        Me.PanelTop.TabIndex = 10
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.SystemColors.Control
        Me.lblMsg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg.Location = New System.Drawing.Point(0, 22)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg.Size = New System.Drawing.Size(401, 33)
        Me.lblMsg.TabIndex = 10
        Me.lblMsg.Text = "Label1"
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBusinessInfo
        '
        Me.lblBusinessInfo.BackColor = System.Drawing.Color.Honeydew
        Me.lblBusinessInfo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBusinessInfo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBusinessInfo.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblBusinessInfo.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBusinessInfo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBusinessInfo.Location = New System.Drawing.Point(0, 0)
        Me.lblBusinessInfo.Name = "lblBusinessInfo"
        Me.lblBusinessInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBusinessInfo.Size = New System.Drawing.Size(401, 22)
        Me.lblBusinessInfo.TabIndex = 8
        Me.lblBusinessInfo.Text = "経理区分名"
        Me.lblBusinessInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelStatus
        '
        Me.PanelStatus.Controls.Add(Me.ProgressBar1)
        Me.PanelStatus.Controls.Add(Me.Label1)
        Me.PanelStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelStatus.Location = New System.Drawing.Point(0, 184)
        Me.PanelStatus.Name = "PanelStatus"
        Me.PanelStatus.Size = New System.Drawing.Size(401, 20)
        Me.PanelStatus.TabIndex = 11
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProgressBar1.Location = New System.Drawing.Point(120, 0)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(281, 20)
        Me.ProgressBar1.TabIndex = 9
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(120, 20)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "実行中．．．"
        '
        'PanelButton
        '
        Me.PanelButton.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PanelButton.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelButton.Controls.Add(Me.comClose)
        Me.PanelButton.Controls.Add(Me.comExecute)
        Me.PanelButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelButton.Location = New System.Drawing.Point(0, 132)
        Me.PanelButton.Name = "PanelButton"
        Me.PanelButton.Size = New System.Drawing.Size(401, 52)
        Me.PanelButton.TabIndex = 12
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(280, 4)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(106, 42)
        Me.comClose.TabIndex = 6
        Me.comClose.TabStop = False
        Me.comClose.Text = "閉じる"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = False
        '
        'comExecute
        '
        Me.comExecute.BackColor = System.Drawing.SystemColors.Control
        Me.comExecute.Cursor = System.Windows.Forms.Cursors.Default
        Me.comExecute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comExecute.Image = CType(resources.GetObject("comExecute.Image"), System.Drawing.Image)
        Me.comExecute.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comExecute.Location = New System.Drawing.Point(160, 4)
        Me.comExecute.Name = "comExecute"
        Me.comExecute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comExecute.Size = New System.Drawing.Size(106, 42)
        Me.comExecute.TabIndex = 5
        Me.comExecute.Text = "実  行"
        Me.comExecute.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comExecute.UseVisualStyleBackColor = False
        '
        'frmMon_Bank_2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(401, 204)
        Me.Controls.Add(Me.PanelButton)
        Me.Controls.Add(Me.PanelStatus)
        Me.Controls.Add(Me.PanelTop)
        Me.Controls.Add(Me.Frame1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(282, 292)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMon_Bank_2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "銀行一括支払処理"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.PanelTop.ResumeLayout(False)
        Me.PanelStatus.ResumeLayout(False)
        Me.PanelButton.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
