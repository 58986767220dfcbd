<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAlz_Yosan
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'Form はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
	Friend WithEvents PanelStatus As System.Windows.Forms.Panel
	Private WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
	Private WithEvents lblNowCalcu As System.Windows.Forms.Label
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Private WithEvents chkZeroView As System.Windows.Forms.CheckBox
	Private WithEvents comPrint As System.Windows.Forms.Button
	Private WithEvents comClose As System.Windows.Forms.Button
	Friend WithEvents PanelTop As System.Windows.Forms.Panel
	Private WithEvents lblKeiri As System.Windows.Forms.Label
	Friend WithEvents PanelClient As System.Windows.Forms.Panel
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	Friend WithEvents PanelTopRigh As System.Windows.Forms.Panel
	Friend WithEvents PanelTopLeft As System.Windows.Forms.Panel
	Friend WithEvents lblYMD As System.Windows.Forms.Label
	Friend WithEvents cmbMonth As System.Windows.Forms.ComboBox
	Private WithEvents gridYosan As System.Windows.Forms.DataGridView
	Friend WithEvents comDisplay As System.Windows.Forms.Button

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAlz_Yosan))
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
		Me.PanelStatus = New System.Windows.Forms.Panel()
		Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
		Me.lblNowCalcu = New System.Windows.Forms.Label()
		Me.Panel1 = New System.Windows.Forms.Panel()
		Me.chkZeroView = New System.Windows.Forms.CheckBox()
		Me.comPrint = New System.Windows.Forms.Button()
		Me.comClose = New System.Windows.Forms.Button()
		Me.PanelTop = New System.Windows.Forms.Panel()
		Me.PanelTopRigh = New System.Windows.Forms.Panel()
		Me.comDisplay = New System.Windows.Forms.Button()
		Me.cmbMonth = New System.Windows.Forms.ComboBox()
		Me.lblYMD = New System.Windows.Forms.Label()
		Me.PanelTopLeft = New System.Windows.Forms.Panel()
		Me.lblKeiri = New System.Windows.Forms.Label()
		Me.PanelClient = New System.Windows.Forms.Panel()
		Me.gridYosan = New System.Windows.Forms.DataGridView()
		Me.PanelStatus.SuspendLayout()
		Me.Panel1.SuspendLayout()
		Me.PanelTop.SuspendLayout()
		Me.PanelTopRigh.SuspendLayout()
		Me.PanelTopLeft.SuspendLayout()
		Me.PanelClient.SuspendLayout()
		CType(Me.gridYosan, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'PanelStatus
		'
		Me.PanelStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.PanelStatus.Controls.Add(Me.ProgressBar1)
		Me.PanelStatus.Controls.Add(Me.lblNowCalcu)
		Me.PanelStatus.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.PanelStatus.Location = New System.Drawing.Point(0, 568)
		Me.PanelStatus.Name = "PanelStatus"
		Me.PanelStatus.Size = New System.Drawing.Size(822, 20)
		Me.PanelStatus.TabIndex = 10
		'
		'ProgressBar1
		'
		Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ProgressBar1.Location = New System.Drawing.Point(373, 0)
		Me.ProgressBar1.Name = "ProgressBar1"
		Me.ProgressBar1.Size = New System.Drawing.Size(445, 16)
		Me.ProgressBar1.TabIndex = 3
		Me.ProgressBar1.Visible = False
		'
		'lblNowCalcu
		'
		Me.lblNowCalcu.BackColor = System.Drawing.SystemColors.Control
		Me.lblNowCalcu.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblNowCalcu.Dock = System.Windows.Forms.DockStyle.Left
		Me.lblNowCalcu.ForeColor = System.Drawing.Color.Firebrick
		Me.lblNowCalcu.Location = New System.Drawing.Point(0, 0)
		Me.lblNowCalcu.Name = "lblNowCalcu"
		Me.lblNowCalcu.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblNowCalcu.Size = New System.Drawing.Size(373, 16)
		Me.lblNowCalcu.TabIndex = 2
		Me.lblNowCalcu.Text = "Label2"
		Me.lblNowCalcu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Panel1
		'
		Me.Panel1.Controls.Add(Me.chkZeroView)
		Me.Panel1.Controls.Add(Me.comPrint)
		Me.Panel1.Controls.Add(Me.comClose)
		Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.Panel1.Location = New System.Drawing.Point(0, 508)
		Me.Panel1.Name = "Panel1"
		Me.Panel1.Size = New System.Drawing.Size(822, 60)
		Me.Panel1.TabIndex = 11
		'
		'chkZeroView
		'
		Me.chkZeroView.BackColor = System.Drawing.SystemColors.Control
		Me.chkZeroView.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkZeroView.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkZeroView.Location = New System.Drawing.Point(130, 34)
		Me.chkZeroView.Name = "chkZeroView"
		Me.chkZeroView.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkZeroView.Size = New System.Drawing.Size(162, 18)
		Me.chkZeroView.TabIndex = 10
		Me.chkZeroView.Text = "0円科目は印刷しない"
		Me.chkZeroView.UseVisualStyleBackColor = False
		'
		'comPrint
		'
		Me.comPrint.BackColor = System.Drawing.SystemColors.Control
		Me.comPrint.Cursor = System.Windows.Forms.Cursors.Default
		Me.comPrint.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comPrint.Image = CType(resources.GetObject("comPrint.Image"), System.Drawing.Image)
		Me.comPrint.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.comPrint.Location = New System.Drawing.Point(12, 11)
		Me.comPrint.Name = "comPrint"
		Me.comPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comPrint.Size = New System.Drawing.Size(106, 42)
		Me.comPrint.TabIndex = 8
		Me.comPrint.Text = "印  刷"
		Me.comPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.comPrint.UseVisualStyleBackColor = False
		'
		'comClose
		'
		Me.comClose.BackColor = System.Drawing.SystemColors.Control
		Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
		Me.comClose.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
		Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.comClose.Location = New System.Drawing.Point(704, 10)
		Me.comClose.Name = "comClose"
		Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comClose.Size = New System.Drawing.Size(106, 42)
		Me.comClose.TabIndex = 7
		Me.comClose.Text = "閉じる"
		Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.comClose.UseVisualStyleBackColor = False
		'
		'PanelTop
		'
		Me.PanelTop.Controls.Add(Me.PanelTopRigh)
		Me.PanelTop.Controls.Add(Me.PanelTopLeft)
		Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
		Me.PanelTop.Location = New System.Drawing.Point(0, 0)
		Me.PanelTop.Name = "PanelTop"
		Me.PanelTop.Size = New System.Drawing.Size(822, 35)
		Me.PanelTop.TabIndex = 12
		'
		'PanelTopRigh
		'
		Me.PanelTopRigh.Controls.Add(Me.comDisplay)
		Me.PanelTopRigh.Controls.Add(Me.cmbMonth)
		Me.PanelTopRigh.Controls.Add(Me.lblYMD)
		Me.PanelTopRigh.Dock = System.Windows.Forms.DockStyle.Left
		Me.PanelTopRigh.Location = New System.Drawing.Point(385, 0)
		Me.PanelTopRigh.Name = "PanelTopRigh"
		Me.PanelTopRigh.Size = New System.Drawing.Size(370, 35)
		Me.PanelTopRigh.TabIndex = 12
		'
		'comDisplay
		'
		Me.comDisplay.Location = New System.Drawing.Point(222, 4)
		Me.comDisplay.Name = "comDisplay"
		Me.comDisplay.Size = New System.Drawing.Size(90, 27)
		Me.comDisplay.TabIndex = 12
		Me.comDisplay.Text = "表　示"
		Me.comDisplay.UseVisualStyleBackColor = True
		'
		'cmbMonth
		'
		Me.cmbMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbMonth.FormattingEnabled = True
		Me.cmbMonth.ImeMode = System.Windows.Forms.ImeMode.Off
		Me.cmbMonth.Location = New System.Drawing.Point(70, 6)
		Me.cmbMonth.MaxLength = 2
		Me.cmbMonth.Name = "cmbMonth"
		Me.cmbMonth.Size = New System.Drawing.Size(119, 21)
		Me.cmbMonth.TabIndex = 2
		'
		'lblYMD
		'
		Me.lblYMD.Location = New System.Drawing.Point(6, 7)
		Me.lblYMD.Name = "lblYMD"
		Me.lblYMD.Size = New System.Drawing.Size(63, 21)
		Me.lblYMD.TabIndex = 0
		Me.lblYMD.Text = "処理年月"
		Me.lblYMD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'PanelTopLeft
		'
		Me.PanelTopLeft.Controls.Add(Me.lblKeiri)
		Me.PanelTopLeft.Dock = System.Windows.Forms.DockStyle.Left
		Me.PanelTopLeft.Location = New System.Drawing.Point(0, 0)
		Me.PanelTopLeft.Name = "PanelTopLeft"
		Me.PanelTopLeft.Size = New System.Drawing.Size(385, 35)
		Me.PanelTopLeft.TabIndex = 13
		'
		'lblKeiri
		'
		Me.lblKeiri.BackColor = System.Drawing.Color.Honeydew
		Me.lblKeiri.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblKeiri.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblKeiri.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblKeiri.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblKeiri.Location = New System.Drawing.Point(3, 2)
		Me.lblKeiri.Name = "lblKeiri"
		Me.lblKeiri.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblKeiri.Size = New System.Drawing.Size(379, 30)
		Me.lblKeiri.TabIndex = 9
		Me.lblKeiri.Text = "Label1"
		Me.lblKeiri.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'PanelClient
		'
		Me.PanelClient.Controls.Add(Me.gridYosan)
		Me.PanelClient.Dock = System.Windows.Forms.DockStyle.Fill
		Me.PanelClient.Location = New System.Drawing.Point(0, 35)
		Me.PanelClient.Name = "PanelClient"
		Me.PanelClient.Padding = New System.Windows.Forms.Padding(4, 0, 4, 0)
		Me.PanelClient.Size = New System.Drawing.Size(822, 473)
		Me.PanelClient.TabIndex = 13
		'
		'gridYosan
		'
		Me.gridYosan.AllowUserToAddRows = False
		Me.gridYosan.AllowUserToDeleteRows = False
		Me.gridYosan.AllowUserToResizeColumns = False
		Me.gridYosan.AllowUserToResizeRows = False
		DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		DataGridViewCellStyle1.ForeColor = System.Drawing.Color.DarkBlue
		DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.gridYosan.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
		Me.gridYosan.ColumnHeadersHeight = 20
		Me.gridYosan.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.gridYosan.Dock = System.Windows.Forms.DockStyle.Fill
		Me.gridYosan.Location = New System.Drawing.Point(4, 0)
		Me.gridYosan.MultiSelect = False
		Me.gridYosan.Name = "gridYosan"
		Me.gridYosan.RowHeadersVisible = False
		DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
		DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Window
		DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.WindowText
		Me.gridYosan.RowsDefaultCellStyle = DataGridViewCellStyle2
		Me.gridYosan.RowTemplate.Height = 21
		Me.gridYosan.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.gridYosan.Size = New System.Drawing.Size(814, 473)
		Me.gridYosan.TabIndex = 21
		'
		'frmAlz_Yosan
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(822, 588)
		Me.Controls.Add(Me.PanelClient)
		Me.Controls.Add(Me.PanelTop)
		Me.Controls.Add(Me.Panel1)
		Me.Controls.Add(Me.PanelStatus)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MinimizeBox = False
		Me.Name = "frmAlz_Yosan"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "予算管理"
		Me.PanelStatus.ResumeLayout(False)
		Me.Panel1.ResumeLayout(False)
		Me.PanelTop.ResumeLayout(False)
		Me.PanelTopRigh.ResumeLayout(False)
		Me.PanelTopLeft.ResumeLayout(False)
		Me.PanelClient.ResumeLayout(False)
		CType(Me.gridYosan, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
