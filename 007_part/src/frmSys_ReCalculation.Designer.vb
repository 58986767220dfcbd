<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSys_ReCalculation
#Region "Windows フォーム デザイナによって生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		InitializeComponent()
	End Sub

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
	Friend WithEvents PanelTop As System.Windows.Forms.Panel
	Public WithEvents lblKeiriName As System.Windows.Forms.Label
	Public WithEvents PanelClient As System.Windows.Forms.Panel
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents Label1 As System.Windows.Forms.Label
	Friend WithEvents Panel2 As System.Windows.Forms.Panel
	Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
	Friend WithEvents lblMonth As System.Windows.Forms.Label
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents chkAllKeiri As System.Windows.Forms.CheckBox
	Public WithEvents Frame2 As System.Windows.Forms.Panel
	Friend WithEvents UpDownMonth As System.Windows.Forms.NumericUpDown
	Friend WithEvents UpDownYear As System.Windows.Forms.NumericUpDown
	Public WithEvents _lblMonthUnit_1 As System.Windows.Forms.Label
	Public WithEvents _lblMonthUnit_0 As System.Windows.Forms.Label
	Public WithEvents _optCulcMode_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optCulcMode_0 As System.Windows.Forms.RadioButton
	Public WithEvents comExecute As System.Windows.Forms.Button
	Public WithEvents comCancel As System.Windows.Forms.Button

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSys_ReCalculation))
		Me.PanelTop = New System.Windows.Forms.Panel
		Me.lblKeiriName = New System.Windows.Forms.Label
		Me.PanelClient = New System.Windows.Forms.Panel
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.Panel2 = New System.Windows.Forms.Panel
		Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
		Me.lblMonth = New System.Windows.Forms.Label
		Me.Panel1 = New System.Windows.Forms.Panel
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.chkAllKeiri = New System.Windows.Forms.CheckBox
		Me._optCulcMode_1 = New System.Windows.Forms.RadioButton
		Me.Frame2 = New System.Windows.Forms.Panel
		Me.UpDownMonth = New System.Windows.Forms.NumericUpDown
		Me.UpDownYear = New System.Windows.Forms.NumericUpDown
		Me._lblMonthUnit_1 = New System.Windows.Forms.Label
		Me._lblMonthUnit_0 = New System.Windows.Forms.Label
		Me._optCulcMode_0 = New System.Windows.Forms.RadioButton
		Me.comExecute = New System.Windows.Forms.Button
		Me.comCancel = New System.Windows.Forms.Button
		Me.PanelTop.SuspendLayout()
		Me.PanelClient.SuspendLayout()
		Me.Panel2.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.Frame2.SuspendLayout()
		CType(Me.UpDownMonth, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.UpDownYear, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'PanelTop
		'
		Me.PanelTop.Controls.Add(Me.lblKeiriName)
		Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
		Me.PanelTop.Location = New System.Drawing.Point(0, 0)
		Me.PanelTop.Name = "PanelTop"
		Me.PanelTop.Size = New System.Drawing.Size(481, 35)
		Me.PanelTop.TabIndex = 10
		'
		'lblKeiriName
		'
		Me.lblKeiriName.BackColor = System.Drawing.Color.Honeydew
		Me.lblKeiriName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblKeiriName.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblKeiriName.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblKeiriName.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblKeiriName.Location = New System.Drawing.Point(2, 4)
		Me.lblKeiriName.Name = "lblKeiriName"
		Me.lblKeiriName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblKeiriName.Size = New System.Drawing.Size(476, 26)
		Me.lblKeiriName.TabIndex = 7
		Me.lblKeiriName.Text = "経理区分"
		Me.lblKeiriName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'PanelClient
		'
		Me.PanelClient.BackColor = System.Drawing.SystemColors.Info
		Me.PanelClient.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.PanelClient.Controls.Add(Me.Label3)
		Me.PanelClient.Controls.Add(Me.Label2)
		Me.PanelClient.Controls.Add(Me.Label1)
		Me.PanelClient.Cursor = System.Windows.Forms.Cursors.Default
		Me.PanelClient.Dock = System.Windows.Forms.DockStyle.Fill
		Me.PanelClient.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.PanelClient.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PanelClient.Location = New System.Drawing.Point(0, 35)
		Me.PanelClient.Name = "PanelClient"
		Me.PanelClient.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PanelClient.Size = New System.Drawing.Size(481, 170)
		Me.PanelClient.TabIndex = 13
		Me.PanelClient.TabStop = True
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(7, 49)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(430, 15)
		Me.Label3.TabIndex = 5
		Me.Label3.Text = "バックアップをしておくことを推奨します。"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(7, 28)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(430, 15)
		Me.Label2.TabIndex = 4
		Me.Label2.Text = "実行後は復旧できませんので"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(7, 7)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(430, 15)
		Me.Label1.TabIndex = 3
		Me.Label1.Text = "期首から再計算します。"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Panel2
		'
		Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.Panel2.Controls.Add(Me.ProgressBar1)
		Me.Panel2.Controls.Add(Me.lblMonth)
		Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.Panel2.Location = New System.Drawing.Point(0, 183)
		Me.Panel2.Name = "Panel2"
		Me.Panel2.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
		Me.Panel2.Size = New System.Drawing.Size(481, 22)
		Me.Panel2.TabIndex = 14
		'
		'ProgressBar1
		'
		Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ProgressBar1.Location = New System.Drawing.Point(235, 0)
		Me.ProgressBar1.Name = "ProgressBar1"
		Me.ProgressBar1.Size = New System.Drawing.Size(237, 18)
		Me.ProgressBar1.TabIndex = 1
		'
		'lblMonth
		'
		Me.lblMonth.Dock = System.Windows.Forms.DockStyle.Left
		Me.lblMonth.ForeColor = System.Drawing.Color.Firebrick
		Me.lblMonth.Location = New System.Drawing.Point(5, 0)
		Me.lblMonth.Name = "lblMonth"
		Me.lblMonth.Size = New System.Drawing.Size(230, 18)
		Me.lblMonth.TabIndex = 0
		Me.lblMonth.Text = "Label4"
		Me.lblMonth.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Panel1
		'
		Me.Panel1.Controls.Add(Me.Frame1)
		Me.Panel1.Controls.Add(Me.comExecute)
		Me.Panel1.Controls.Add(Me.comCancel)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.Panel1.Location = New System.Drawing.Point(0, 114)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(481, 69)
		Me.Panel1.TabIndex = 15
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.chkAllKeiri)
		Me.Frame1.Controls.Add(Me._optCulcMode_1)
		Me.Frame1.Controls.Add(Me.Frame2)
		Me.Frame1.Controls.Add(Me._optCulcMode_0)
		Me.Frame1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
		Me.Frame1.ForeColor = System.Drawing.Color.DodgerBlue
		Me.Frame1.Location = New System.Drawing.Point(1, 5)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(243, 54)
		Me.Frame1.TabIndex = 12
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "再計算"
		'
		'chkAllKeiri
		'
		Me.chkAllKeiri.BackColor = System.Drawing.SystemColors.Control
		Me.chkAllKeiri.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkAllKeiri.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkAllKeiri.Location = New System.Drawing.Point(21, 21)
		Me.chkAllKeiri.Name = "chkAllKeiri"
		Me.chkAllKeiri.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkAllKeiri.Size = New System.Drawing.Size(201, 23)
		Me.chkAllKeiri.TabIndex = 19
		Me.chkAllKeiri.Text = "全ｻｰﾋﾞｽ区分を再計算"
		Me.chkAllKeiri.UseVisualStyleBackColor = False
		'
		'_optCulcMode_1
		'
		Me._optCulcMode_1.BackColor = System.Drawing.SystemColors.Control
		Me._optCulcMode_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._optCulcMode_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optCulcMode_1.Location = New System.Drawing.Point(21, 21)
		Me._optCulcMode_1.Name = "_optCulcMode_1"
		Me._optCulcMode_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optCulcMode_1.Size = New System.Drawing.Size(197, 15)
		Me._optCulcMode_1.TabIndex = 11
		Me._optCulcMode_1.TabStop = True
		Me._optCulcMode_1.Text = "月を指定して再計算"
		Me._optCulcMode_1.UseVisualStyleBackColor = False
		Me._optCulcMode_1.Visible = False
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(Me.UpDownMonth)
		Me.Frame2.Controls.Add(Me.UpDownYear)
		Me.Frame2.Controls.Add(Me._lblMonthUnit_1)
		Me.Frame2.Controls.Add(Me._lblMonthUnit_0)
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(25, 22)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(211, 26)
		Me.Frame2.TabIndex = 12
		Me.Frame2.Visible = False
		'
		'UpDownMonth
		'
		Me.UpDownMonth.Location = New System.Drawing.Point(108, 0)
		Me.UpDownMonth.Name = "UpDownMonth"
		Me.UpDownMonth.Size = New System.Drawing.Size(47, 20)
		Me.UpDownMonth.TabIndex = 20
		'
		'UpDownYear
		'
		Me.UpDownYear.Location = New System.Drawing.Point(0, 0)
		Me.UpDownYear.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
		Me.UpDownYear.Name = "UpDownYear"
		Me.UpDownYear.Size = New System.Drawing.Size(69, 20)
		Me.UpDownYear.TabIndex = 19
		Me.UpDownYear.Value = New Decimal(New Integer() {1, 0, 0, 0})
		'
		'_lblMonthUnit_1
		'
		Me._lblMonthUnit_1.BackColor = System.Drawing.Color.Transparent
		Me._lblMonthUnit_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblMonthUnit_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblMonthUnit_1.Location = New System.Drawing.Point(154, 7)
		Me._lblMonthUnit_1.Name = "_lblMonthUnit_1"
		Me._lblMonthUnit_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblMonthUnit_1.Size = New System.Drawing.Size(43, 19)
		Me._lblMonthUnit_1.TabIndex = 18
		Me._lblMonthUnit_1.Text = "月分"
		Me._lblMonthUnit_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_lblMonthUnit_0
		'
		Me._lblMonthUnit_0.BackColor = System.Drawing.Color.Transparent
		Me._lblMonthUnit_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblMonthUnit_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._lblMonthUnit_0.Location = New System.Drawing.Point(70, 7)
		Me._lblMonthUnit_0.Name = "_lblMonthUnit_0"
		Me._lblMonthUnit_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblMonthUnit_0.Size = New System.Drawing.Size(22, 13)
		Me._lblMonthUnit_0.TabIndex = 17
		Me._lblMonthUnit_0.Text = "年"
		Me._lblMonthUnit_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'_optCulcMode_0
		'
		Me._optCulcMode_0.BackColor = System.Drawing.SystemColors.Control
		Me._optCulcMode_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._optCulcMode_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optCulcMode_0.Location = New System.Drawing.Point(21, 21)
		Me._optCulcMode_0.Name = "_optCulcMode_0"
		Me._optCulcMode_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optCulcMode_0.Size = New System.Drawing.Size(197, 17)
		Me._optCulcMode_0.TabIndex = 10
		Me._optCulcMode_0.TabStop = True
		Me._optCulcMode_0.Text = "期首から再計算"
		Me._optCulcMode_0.UseVisualStyleBackColor = False
		Me._optCulcMode_0.Visible = False
		'
		'comExecute
		'
		Me.comExecute.BackColor = System.Drawing.SystemColors.Control
		Me.comExecute.Cursor = System.Windows.Forms.Cursors.Default
		Me.comExecute.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comExecute.Image = CType(resources.GetObject("comExecute.Image"), System.Drawing.Image)
		Me.comExecute.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.comExecute.Location = New System.Drawing.Point(250, 17)
		Me.comExecute.Name = "comExecute"
		Me.comExecute.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comExecute.Size = New System.Drawing.Size(106, 42)
		Me.comExecute.TabIndex = 11
		Me.comExecute.Text = "実　行"
		Me.comExecute.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.comExecute.UseVisualStyleBackColor = False
		'
		'comCancel
		'
		Me.comCancel.BackColor = System.Drawing.SystemColors.Control
		Me.comCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.comCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comCancel.Image = CType(resources.GetObject("comCancel.Image"), System.Drawing.Image)
		Me.comCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.comCancel.Location = New System.Drawing.Point(363, 17)
		Me.comCancel.Name = "comCancel"
		Me.comCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comCancel.Size = New System.Drawing.Size(106, 42)
		Me.comCancel.TabIndex = 10
		Me.comCancel.Text = "あとで実行"
		Me.comCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.comCancel.UseVisualStyleBackColor = False
		'
		'frmSys_ReCalculation
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(481, 205)
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.Panel2)
		Me.Controls.Add(Me.PanelClient)
		Me.Controls.Add(Me.PanelTop)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmSys_ReCalculation"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "再計算"
		Me.PanelTop.ResumeLayout(False)
		Me.PanelClient.ResumeLayout(False)
		Me.Panel2.ResumeLayout(False)
		Me.Panel1.ResumeLayout(False)
		Me.Frame1.ResumeLayout(False)
		Me.Frame2.ResumeLayout(False)
		CType(Me.UpDownMonth, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.UpDownYear, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
