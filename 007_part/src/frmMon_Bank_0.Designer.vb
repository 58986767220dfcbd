<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMon_Bank_0
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub

	'Form は dispose をオーバーライドして、コンポーネント一覧をクリーンアップします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナーで必要です。
	Private components As System.ComponentModel.IContainer
	Public WithEvents comPrint As System.Windows.Forms.Button
	Public WithEvents comClose As System.Windows.Forms.Button
	Public WithEvents PanelBotton As System.Windows.Forms.Panel
	'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
	'Windows フォーム デザイナーを使用して変更できます。  
	'コード エディターを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMon_Bank_0))
    Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Me.PanelBotton = New System.Windows.Forms.Panel()
    Me.comPrint = New System.Windows.Forms.Button()
    Me.comClose = New System.Windows.Forms.Button()
    Me.PanelTop = New System.Windows.Forms.Panel()
    Me.lblBusinessInfo = New System.Windows.Forms.Label()
    Me.PanelClient = New System.Windows.Forms.Panel()
    Me.gridMeisai = New System.Windows.Forms.DataGridView()
    Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.MibaraiKamoku = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.MibaraiKingaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.MibaraiDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.AiteKamoku = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.AiteKingaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.PanelBottom = New System.Windows.Forms.Panel()
    Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
    Me.lblNowCalcu = New System.Windows.Forms.Label()
    Me.PanelBotton.SuspendLayout()
    Me.PanelTop.SuspendLayout()
    Me.PanelClient.SuspendLayout()
    CType(Me.gridMeisai, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.PanelBottom.SuspendLayout()
    Me.SuspendLayout()
    '
    'PanelBotton
    '
    Me.PanelBotton.BackColor = System.Drawing.SystemColors.Control
    Me.PanelBotton.Controls.Add(Me.comPrint)
    Me.PanelBotton.Controls.Add(Me.comClose)
    Me.PanelBotton.Cursor = System.Windows.Forms.Cursors.Default
    Me.PanelBotton.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.PanelBotton.ForeColor = System.Drawing.SystemColors.ControlText
    Me.PanelBotton.Location = New System.Drawing.Point(0, 458)
    Me.PanelBotton.Name = "PanelBotton"
    Me.PanelBotton.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.PanelBotton.Size = New System.Drawing.Size(695, 60)
    Me.PanelBotton.TabIndex = 0
    Me.PanelBotton.TabStop = True
    '
    'comPrint
    '
    Me.comPrint.BackColor = System.Drawing.SystemColors.Control
    Me.comPrint.Cursor = System.Windows.Forms.Cursors.Default
    Me.comPrint.ForeColor = System.Drawing.SystemColors.ControlText
    Me.comPrint.Image = CType(resources.GetObject("comPrint.Image"), System.Drawing.Image)
    Me.comPrint.ImageAlign = System.Drawing.ContentAlignment.TopCenter
    Me.comPrint.Location = New System.Drawing.Point(10, 9)
    Me.comPrint.Name = "comPrint"
    Me.comPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.comPrint.Size = New System.Drawing.Size(106, 42)
    Me.comPrint.TabIndex = 2
    Me.comPrint.Text = "印 刷"
    Me.comPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.comPrint.UseVisualStyleBackColor = True
    '
    'comClose
    '
    Me.comClose.BackColor = System.Drawing.SystemColors.Control
    Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
    Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
    Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
    Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
    Me.comClose.Location = New System.Drawing.Point(581, 9)
    Me.comClose.Name = "comClose"
    Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.comClose.Size = New System.Drawing.Size(106, 42)
    Me.comClose.TabIndex = 1
    Me.comClose.Text = "閉じる"
    Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.comClose.UseVisualStyleBackColor = True
    '
    'PanelTop
    '
    Me.PanelTop.Controls.Add(Me.lblBusinessInfo)
    Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
    Me.PanelTop.Location = New System.Drawing.Point(0, 0)
    Me.PanelTop.Name = "PanelTop"
    Me.PanelTop.Size = New System.Drawing.Size(695, 28)
    Me.PanelTop.TabIndex = 6
    '
    'lblBusinessInfo
    '
    Me.lblBusinessInfo.BackColor = System.Drawing.Color.Transparent
    Me.lblBusinessInfo.Cursor = System.Windows.Forms.Cursors.Default
    Me.lblBusinessInfo.Dock = System.Windows.Forms.DockStyle.Fill
    Me.lblBusinessInfo.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.lblBusinessInfo.ForeColor = System.Drawing.SystemColors.ControlText
    Me.lblBusinessInfo.Location = New System.Drawing.Point(0, 0)
    Me.lblBusinessInfo.Name = "lblBusinessInfo"
    Me.lblBusinessInfo.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.lblBusinessInfo.Size = New System.Drawing.Size(695, 28)
    Me.lblBusinessInfo.TabIndex = 7
    Me.lblBusinessInfo.Text = "Label1"
    Me.lblBusinessInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'PanelClient
    '
    Me.PanelClient.Controls.Add(Me.gridMeisai)
    Me.PanelClient.Location = New System.Drawing.Point(0, 28)
    Me.PanelClient.Name = "PanelClient"
    Me.PanelClient.Padding = New System.Windows.Forms.Padding(8, 0, 8, 0)
    Me.PanelClient.Size = New System.Drawing.Size(695, 430)
    Me.PanelClient.TabIndex = 7
    '
    'gridMeisai
    '
    Me.gridMeisai.AllowUserToAddRows = False
    Me.gridMeisai.AllowUserToDeleteRows = False
    Me.gridMeisai.AllowUserToResizeColumns = False
    Me.gridMeisai.AllowUserToResizeRows = False
    Me.gridMeisai.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
    Me.gridMeisai.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.MibaraiKamoku, Me.MibaraiKingaku, Me.MibaraiDate, Me.AiteKamoku, Me.AiteKingaku})
    Me.gridMeisai.Location = New System.Drawing.Point(8, 0)
    Me.gridMeisai.MultiSelect = False
    Me.gridMeisai.Name = "gridMeisai"
    Me.gridMeisai.ReadOnly = True
    Me.gridMeisai.RowHeadersVisible = False
    Me.gridMeisai.RowHeadersWidth = 20
    Me.gridMeisai.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
    DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Window
    DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.WindowText
    Me.gridMeisai.RowsDefaultCellStyle = DataGridViewCellStyle1
    Me.gridMeisai.RowTemplate.Height = 21
    Me.gridMeisai.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.gridMeisai.Size = New System.Drawing.Size(679, 430)
    Me.gridMeisai.TabIndex = 8
    '
    'Column1
    '
    Me.Column1.HeaderText = "種類"
    Me.Column1.Name = "Column1"
    Me.Column1.ReadOnly = True
    Me.Column1.Visible = False
    '
    'MibaraiKamoku
    '
    Me.MibaraiKamoku.HeaderText = "未払科目"
    Me.MibaraiKamoku.Name = "MibaraiKamoku"
    Me.MibaraiKamoku.ReadOnly = True
    Me.MibaraiKamoku.Width = 234
    '
    'MibaraiKingaku
    '
    DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    Me.MibaraiKingaku.DefaultCellStyle = DataGridViewCellStyle2
    Me.MibaraiKingaku.HeaderText = "金   額"
    Me.MibaraiKingaku.Name = "MibaraiKingaku"
    Me.MibaraiKingaku.ReadOnly = True
    '
    'MibaraiDate
    '
    DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    Me.MibaraiDate.DefaultCellStyle = DataGridViewCellStyle3
    Me.MibaraiDate.HeaderText = "日   付"
    Me.MibaraiDate.Name = "MibaraiDate"
    Me.MibaraiDate.ReadOnly = True
    Me.MibaraiDate.Width = 70
    '
    'AiteKamoku
    '
    Me.AiteKamoku.HeaderText = "相手科目"
    Me.AiteKamoku.Name = "AiteKamoku"
    Me.AiteKamoku.ReadOnly = True
    Me.AiteKamoku.Width = 133
    '
    'AiteKingaku
    '
    DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    Me.AiteKingaku.DefaultCellStyle = DataGridViewCellStyle4
    Me.AiteKingaku.HeaderText = "金　　額"
    Me.AiteKingaku.Name = "AiteKingaku"
    Me.AiteKingaku.ReadOnly = True
    '
    'PanelBottom
    '
    Me.PanelBottom.BackColor = System.Drawing.SystemColors.Control
    Me.PanelBottom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.PanelBottom.Controls.Add(Me.ProgressBar1)
    Me.PanelBottom.Controls.Add(Me.lblNowCalcu)
    Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
    Me.PanelBottom.Location = New System.Drawing.Point(0, 516)
    Me.PanelBottom.Name = "PanelBottom"
    Me.PanelBottom.Size = New System.Drawing.Size(695, 22)
    Me.PanelBottom.TabIndex = 14
    '
    'ProgressBar1
    '
    Me.ProgressBar1.BackColor = System.Drawing.SystemColors.Control
    Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Fill
    Me.ProgressBar1.Location = New System.Drawing.Point(350, 0)
    Me.ProgressBar1.Name = "ProgressBar1"
    Me.ProgressBar1.Size = New System.Drawing.Size(341, 18)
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
    Me.lblNowCalcu.Size = New System.Drawing.Size(350, 18)
    Me.lblNowCalcu.TabIndex = 6
    Me.lblNowCalcu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'frmMon_Bank_0
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.SystemColors.Control
    Me.ClientSize = New System.Drawing.Size(695, 538)
    Me.Controls.Add(Me.PanelBottom)
    Me.Controls.Add(Me.PanelClient)
    Me.Controls.Add(Me.PanelTop)
    Me.Controls.Add(Me.PanelBotton)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Location = New System.Drawing.Point(3, 22)
    Me.MinimizeBox = False
    Me.Name = "frmMon_Bank_0"
    Me.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "月次支払明細書"
    Me.PanelBotton.ResumeLayout(False)
    Me.PanelTop.ResumeLayout(False)
    Me.PanelClient.ResumeLayout(False)
    CType(Me.gridMeisai, System.ComponentModel.ISupportInitialize).EndInit()
    Me.PanelBottom.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents PanelTop As System.Windows.Forms.Panel
  Public WithEvents lblBusinessInfo As System.Windows.Forms.Label
  Friend WithEvents PanelClient As System.Windows.Forms.Panel
  Public WithEvents gridMeisai As System.Windows.Forms.DataGridView
  Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents MibaraiKamoku As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents MibaraiKingaku As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents MibaraiDate As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents AiteKamoku As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents AiteKingaku As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents PanelBottom As System.Windows.Forms.Panel
  Public WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
  Public WithEvents lblNowCalcu As System.Windows.Forms.Label
#End Region
End Class
