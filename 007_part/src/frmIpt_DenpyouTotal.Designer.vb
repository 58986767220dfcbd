<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmIpt_DenpyouTotal
#Region "Windows フォーム デザイナによって生成されたコード "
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
	Public WithEvents comCancel As System.Windows.Forms.Button
	Public WithEvents comPrint As System.Windows.Forms.Button
	Public WithEvents comClose As System.Windows.Forms.Button
	Public WithEvents PanelBottom As System.Windows.Forms.Panel
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIpt_DenpyouTotal))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PanelBottom = New System.Windows.Forms.Panel()
        Me.comCancel = New System.Windows.Forms.Button()
        Me.comPrint = New System.Windows.Forms.Button()
        Me.comClose = New System.Windows.Forms.Button()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.LblTitle = New System.Windows.Forms.Label()
        Me.PanelClient = New System.Windows.Forms.Panel()
        Me.grdNikkeihyou = New System.Windows.Forms.DataGridView()
        Me.PanelSum = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblTotal_R = New System.Windows.Forms.Label()
        Me.lblTotal_L = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblNowCalcu = New System.Windows.Forms.Label()
        Me.PanelBottom.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        Me.PanelClient.SuspendLayout()
        CType(Me.grdNikkeihyou, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSum.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelBottom
        '
        Me.PanelBottom.BackColor = System.Drawing.SystemColors.Control
        Me.PanelBottom.Controls.Add(Me.comCancel)
        Me.PanelBottom.Controls.Add(Me.comPrint)
        Me.PanelBottom.Controls.Add(Me.comClose)
        Me.PanelBottom.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelBottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelBottom.Location = New System.Drawing.Point(0, 437)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelBottom.Size = New System.Drawing.Size(651, 58)
        Me.PanelBottom.TabIndex = 1
        Me.PanelBottom.TabStop = True
        '
        'comCancel
        '
        Me.comCancel.BackColor = System.Drawing.SystemColors.Control
        Me.comCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.comCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comCancel.Image = CType(resources.GetObject("comCancel.Image"), System.Drawing.Image)
        Me.comCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comCancel.Location = New System.Drawing.Point(532, 7)
        Me.comCancel.Name = "comCancel"
        Me.comCancel.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.comCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comCancel.Size = New System.Drawing.Size(106, 42)
        Me.comCancel.TabIndex = 8
        Me.comCancel.Text = "中　止"
        Me.comCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comCancel.UseVisualStyleBackColor = True
        '
        'comPrint
        '
        Me.comPrint.BackColor = System.Drawing.SystemColors.Control
        Me.comPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.comPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comPrint.Image = CType(resources.GetObject("comPrint.Image"), System.Drawing.Image)
        Me.comPrint.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comPrint.Location = New System.Drawing.Point(14, 7)
        Me.comPrint.Name = "comPrint"
        Me.comPrint.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.comPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comPrint.Size = New System.Drawing.Size(106, 42)
        Me.comPrint.TabIndex = 3
        Me.comPrint.Text = "印　刷"
        Me.comPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comPrint.UseVisualStyleBackColor = True
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Location = New System.Drawing.Point(385, 7)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(106, 42)
        Me.comClose.TabIndex = 2
        Me.comClose.Text = "次へ >>"
        Me.comClose.UseVisualStyleBackColor = True
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.LblTitle)
        Me.PanelTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(651, 30)
        Me.PanelTop.TabIndex = 11
        '
        'LblTitle
        '
        Me.LblTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.LblTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.LblTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LblTitle.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LblTitle.Location = New System.Drawing.Point(0, 0)
        Me.LblTitle.Name = "LblTitle"
        Me.LblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LblTitle.Size = New System.Drawing.Size(651, 30)
        Me.LblTitle.TabIndex = 10
        Me.LblTitle.Text = "伝票日計表確認"
        Me.LblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelClient
        '
        Me.PanelClient.Controls.Add(Me.grdNikkeihyou)
        Me.PanelClient.Location = New System.Drawing.Point(0, 30)
        Me.PanelClient.Name = "PanelClient"
        Me.PanelClient.Size = New System.Drawing.Size(651, 376)
        Me.PanelClient.TabIndex = 12
        '
        'grdNikkeihyou
        '
        Me.grdNikkeihyou.AllowUserToAddRows = False
        Me.grdNikkeihyou.AllowUserToDeleteRows = False
        Me.grdNikkeihyou.AllowUserToResizeColumns = False
        Me.grdNikkeihyou.AllowUserToResizeRows = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.HotTrack
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdNikkeihyou.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdNikkeihyou.ColumnHeadersHeight = 20
        Me.grdNikkeihyou.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdNikkeihyou.Location = New System.Drawing.Point(0, 0)
        Me.grdNikkeihyou.MultiSelect = False
        Me.grdNikkeihyou.Name = "grdNikkeihyou"
        Me.grdNikkeihyou.ReadOnly = True
        Me.grdNikkeihyou.RowHeadersVisible = False
        Me.grdNikkeihyou.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.WindowText
        Me.grdNikkeihyou.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.grdNikkeihyou.RowTemplate.Height = 21
        Me.grdNikkeihyou.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdNikkeihyou.Size = New System.Drawing.Size(651, 376)
        Me.grdNikkeihyou.TabIndex = 11
        '
        'PanelSum
        '
        Me.PanelSum.BackColor = System.Drawing.Color.LightCyan
        Me.PanelSum.Controls.Add(Me.Label3)
        Me.PanelSum.Controls.Add(Me.Label1)
        Me.PanelSum.Controls.Add(Me.lblTotal_R)
        Me.PanelSum.Controls.Add(Me.lblTotal_L)
        Me.PanelSum.Location = New System.Drawing.Point(0, 406)
        Me.PanelSum.Name = "PanelSum"
        Me.PanelSum.Size = New System.Drawing.Size(651, 31)
        Me.PanelSum.TabIndex = 12
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(423, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(99, 22)
        Me.Label3.TabIndex = 11
        Me.Label3.Text = "発生貸方合計"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(199, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(99, 22)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "発生借方合計"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTotal_R
        '
        Me.lblTotal_R.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblTotal_R.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotal_R.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotal_R.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTotal_R.Location = New System.Drawing.Point(526, 3)
        Me.lblTotal_R.Name = "lblTotal_R"
        Me.lblTotal_R.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotal_R.Size = New System.Drawing.Size(113, 22)
        Me.lblTotal_R.TabIndex = 9
        Me.lblTotal_R.Text = "Label3"
        Me.lblTotal_R.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotal_L
        '
        Me.lblTotal_L.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblTotal_L.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotal_L.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotal_L.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTotal_L.Location = New System.Drawing.Point(297, 3)
        Me.lblTotal_L.Name = "lblTotal_L"
        Me.lblTotal_L.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotal_L.Size = New System.Drawing.Size(113, 22)
        Me.lblTotal_L.TabIndex = 8
        Me.lblTotal_L.Text = "Label1"
        Me.lblTotal_L.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.ProgressBar1)
        Me.Panel1.Controls.Add(Me.lblNowCalcu)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 495)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(651, 22)
        Me.Panel1.TabIndex = 14
        '
        'ProgressBar1
        '
        Me.ProgressBar1.BackColor = System.Drawing.SystemColors.Control
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProgressBar1.Location = New System.Drawing.Point(330, 0)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(317, 18)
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
        Me.lblNowCalcu.Size = New System.Drawing.Size(330, 18)
        Me.lblNowCalcu.TabIndex = 6
        Me.lblNowCalcu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmIpt_DenpyouTotal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(651, 517)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PanelClient)
        Me.Controls.Add(Me.PanelSum)
        Me.Controls.Add(Me.PanelTop)
        Me.Controls.Add(Me.PanelBottom)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIpt_DenpyouTotal"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "伝票日計表"
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelTop.ResumeLayout(False)
        Me.PanelClient.ResumeLayout(False)
        CType(Me.grdNikkeihyou, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSum.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Public WithEvents LblTitle As System.Windows.Forms.Label
    Friend WithEvents PanelClient As System.Windows.Forms.Panel
    Friend WithEvents grdNikkeihyou As System.Windows.Forms.DataGridView
    Friend WithEvents PanelSum As System.Windows.Forms.Panel
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblTotal_R As System.Windows.Forms.Label
    Public WithEvents lblTotal_L As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Public WithEvents lblNowCalcu As System.Windows.Forms.Label
#End Region
End Class
