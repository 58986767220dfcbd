Partial Class frmIpt_Motocyou
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIpt_Motocyou))
        Me.PanelStatus = New System.Windows.Forms.Panel
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lblMsg = New System.Windows.Forms.Label
        Me.PanelBottun = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkExcel = New System.Windows.Forms.CheckBox
        Me.comCancel = New System.Windows.Forms.Button
        Me.comPrint = New System.Windows.Forms.Button
        Me.comClose = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.lblTitle = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.optKamokuSonota = New System.Windows.Forms.RadioButton
        Me.optKamokuTaisyaku = New System.Windows.Forms.RadioButton
        Me.optKamokuShikin = New System.Windows.Forms.RadioButton
        Me.optKamokuJigyou = New System.Windows.Forms.RadioButton
        Me.PanelBase = New System.Windows.Forms.Panel
        Me.PanelButtons = New System.Windows.Forms.Panel
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.comSelectCancel = New System.Windows.Forms.Button
        Me.optPrintSelect_4 = New System.Windows.Forms.RadioButton
        Me.optPrintSelect_3 = New System.Windows.Forms.RadioButton
        Me.optPrintSelect_2 = New System.Windows.Forms.RadioButton
        Me.optPrintSelect_1 = New System.Windows.Forms.RadioButton
        Me.optPrintSelect_0 = New System.Windows.Forms.RadioButton
        Me.comUnOutput = New System.Windows.Forms.Button
        Me.comOutput = New System.Windows.Forms.Button
        Me.lblSelectCancel = New System.Windows.Forms.Label
        Me._lblOptLabel_4 = New System.Windows.Forms.Label
        Me._lblOptLabel_3 = New System.Windows.Forms.Label
        Me._lblOptLabel_2 = New System.Windows.Forms.Label
        Me._lblOptLabel_1 = New System.Windows.Forms.Label
        Me._lblOptLabel_0 = New System.Windows.Forms.Label
        Me.lblUnOutput = New System.Windows.Forms.Label
        Me.lblOutput = New System.Windows.Forms.Label
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.cmbToMonth = New System.Windows.Forms.ComboBox
        Me.cmbFromMonth = New System.Windows.Forms.ComboBox
        Me.txtToYear = New System.Windows.Forms.NumericUpDown
        Me.txtToMonth = New System.Windows.Forms.NumericUpDown
        Me.txtFromMonth = New System.Windows.Forms.NumericUpDown
        Me.txtFromYear = New System.Windows.Forms.NumericUpDown
        Me._lblMonthUnit_3 = New System.Windows.Forms.Label
        Me._lblMonthUnit_0 = New System.Windows.Forms.Label
        Me._Label5_0 = New System.Windows.Forms.Label
        Me._Label5_1 = New System.Windows.Forms.Label
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.optPrintMode_0 = New System.Windows.Forms.RadioButton
        Me.optPrintMode_1 = New System.Windows.Forms.RadioButton
        Me.PanelGridKamoku = New System.Windows.Forms.Panel
        Me.PanelStatus.SuspendLayout()
        Me.PanelBottun.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelBase.SuspendLayout()
        Me.PanelButtons.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Frame1.SuspendLayout()
        CType(Me.txtToYear, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtToMonth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFromMonth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtFromYear, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelStatus
        '
        Me.PanelStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelStatus.Controls.Add(Me.ProgressBar1)
        Me.PanelStatus.Controls.Add(Me.lblMsg)
        Me.PanelStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelStatus.Location = New System.Drawing.Point(0, 634)
        Me.PanelStatus.Name = "PanelStatus"
        Me.PanelStatus.Padding = New System.Windows.Forms.Padding(1, 0, 0, 0)
        Me.PanelStatus.Size = New System.Drawing.Size(996, 20)
        Me.PanelStatus.TabIndex = 48
        Me.PanelStatus.Text = "StatusStrip1"
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProgressBar1.Location = New System.Drawing.Point(502, 0)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(490, 16)
        Me.ProgressBar1.TabIndex = 2
        '
        'lblMsg
        '
        Me.lblMsg.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblMsg.ForeColor = System.Drawing.Color.Firebrick
        Me.lblMsg.Location = New System.Drawing.Point(1, 0)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.Size = New System.Drawing.Size(501, 16)
        Me.lblMsg.TabIndex = 0
        Me.lblMsg.Text = "lblMsg"
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelBottun
        '
        Me.PanelBottun.Controls.Add(Me.Label1)
        Me.PanelBottun.Controls.Add(Me.chkExcel)
        Me.PanelBottun.Controls.Add(Me.comCancel)
        Me.PanelBottun.Controls.Add(Me.comPrint)
        Me.PanelBottun.Controls.Add(Me.comClose)
        Me.PanelBottun.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottun.Location = New System.Drawing.Point(0, 578)
        Me.PanelBottun.Name = "PanelBottun"
        Me.PanelBottun.Size = New System.Drawing.Size(996, 56)
        Me.PanelBottun.TabIndex = 49
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.OrangeRed
        Me.Label1.Location = New System.Drawing.Point(259, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(333, 13)
        Me.Label1.TabIndex = 51
        Me.Label1.Text = "プリンタを変更する場合には通常使うプリンタに設定してください。"
        '
        'chkExcel
        '
        Me.chkExcel.AutoSize = True
        Me.chkExcel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.chkExcel.ForeColor = System.Drawing.Color.MidnightBlue
        Me.chkExcel.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.chkExcel.Location = New System.Drawing.Point(262, 31)
        Me.chkExcel.Name = "chkExcel"
        Me.chkExcel.Size = New System.Drawing.Size(119, 17)
        Me.chkExcel.TabIndex = 50
        Me.chkExcel.Text = "Excel形式で保存"
        Me.chkExcel.UseVisualStyleBackColor = True
        '
        'comCancel
        '
        Me.comCancel.BackColor = System.Drawing.SystemColors.Control
        Me.comCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.comCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comCancel.Image = CType(resources.GetObject("comCancel.Image"), System.Drawing.Image)
        Me.comCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comCancel.Location = New System.Drawing.Point(13, 7)
        Me.comCancel.Name = "comCancel"
        Me.comCancel.Padding = New System.Windows.Forms.Padding(4, 0, 8, 0)
        Me.comCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comCancel.Size = New System.Drawing.Size(106, 42)
        Me.comCancel.TabIndex = 49
        Me.comCancel.Text = "キャンセル"
        Me.comCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comCancel.UseVisualStyleBackColor = True
        '
        'comPrint
        '
        Me.comPrint.AutoSize = True
        Me.comPrint.BackColor = System.Drawing.SystemColors.Control
        Me.comPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.comPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comPrint.Image = CType(resources.GetObject("comPrint.Image"), System.Drawing.Image)
        Me.comPrint.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comPrint.Location = New System.Drawing.Point(143, 7)
        Me.comPrint.Name = "comPrint"
        Me.comPrint.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.comPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comPrint.Size = New System.Drawing.Size(106, 42)
        Me.comPrint.TabIndex = 48
        Me.comPrint.Text = "印  刷"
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
        Me.comClose.Location = New System.Drawing.Point(874, 7)
        Me.comClose.Name = "comClose"
        Me.comClose.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(106, 42)
        Me.comClose.TabIndex = 47
        Me.comClose.TabStop = False
        Me.comClose.Text = "閉じる"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Panel2)
        Me.Panel3.Controls.Add(Me.Panel1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(8, 0, 0, 0)
        Me.Panel3.Size = New System.Drawing.Size(996, 42)
        Me.Panel3.TabIndex = 51
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblTitle)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(588, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(408, 42)
        Me.Panel2.TabIndex = 53
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Honeydew
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(29, 9)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle.Size = New System.Drawing.Size(328, 24)
        Me.lblTitle.TabIndex = 48
        Me.lblTitle.Text = "Label7"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.optKamokuSonota)
        Me.Panel1.Controls.Add(Me.optKamokuTaisyaku)
        Me.Panel1.Controls.Add(Me.optKamokuShikin)
        Me.Panel1.Controls.Add(Me.optKamokuJigyou)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(8, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(580, 42)
        Me.Panel1.TabIndex = 52
        '
        'optKamokuSonota
        '
        Me.optKamokuSonota.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKamokuSonota.BackColor = System.Drawing.SystemColors.Control
        Me.optKamokuSonota.Cursor = System.Windows.Forms.Cursors.Default
        Me.optKamokuSonota.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optKamokuSonota.Location = New System.Drawing.Point(379, 6)
        Me.optKamokuSonota.Name = "optKamokuSonota"
        Me.optKamokuSonota.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optKamokuSonota.Size = New System.Drawing.Size(115, 31)
        Me.optKamokuSonota.TabIndex = 55
        Me.optKamokuSonota.Text = "その他"
        Me.optKamokuSonota.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optKamokuSonota.UseVisualStyleBackColor = False
        '
        'optKamokuTaisyaku
        '
        Me.optKamokuTaisyaku.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKamokuTaisyaku.BackColor = System.Drawing.SystemColors.Control
        Me.optKamokuTaisyaku.Cursor = System.Windows.Forms.Cursors.Default
        Me.optKamokuTaisyaku.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optKamokuTaisyaku.Location = New System.Drawing.Point(13, 6)
        Me.optKamokuTaisyaku.Name = "optKamokuTaisyaku"
        Me.optKamokuTaisyaku.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optKamokuTaisyaku.Size = New System.Drawing.Size(115, 31)
        Me.optKamokuTaisyaku.TabIndex = 54
        Me.optKamokuTaisyaku.Text = "貸借対照"
        Me.optKamokuTaisyaku.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optKamokuTaisyaku.UseVisualStyleBackColor = False
        '
        'optKamokuShikin
        '
        Me.optKamokuShikin.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKamokuShikin.BackColor = System.Drawing.SystemColors.Control
        Me.optKamokuShikin.Cursor = System.Windows.Forms.Cursors.Default
        Me.optKamokuShikin.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optKamokuShikin.Location = New System.Drawing.Point(135, 6)
        Me.optKamokuShikin.Name = "optKamokuShikin"
        Me.optKamokuShikin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optKamokuShikin.Size = New System.Drawing.Size(115, 31)
        Me.optKamokuShikin.TabIndex = 53
        Me.optKamokuShikin.Text = "資金収支"
        Me.optKamokuShikin.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optKamokuShikin.UseVisualStyleBackColor = False
        '
        'optKamokuJigyou
        '
        Me.optKamokuJigyou.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKamokuJigyou.BackColor = System.Drawing.SystemColors.Control
        Me.optKamokuJigyou.Cursor = System.Windows.Forms.Cursors.Default
        Me.optKamokuJigyou.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optKamokuJigyou.Location = New System.Drawing.Point(258, 6)
        Me.optKamokuJigyou.Name = "optKamokuJigyou"
        Me.optKamokuJigyou.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optKamokuJigyou.Size = New System.Drawing.Size(115, 31)
        Me.optKamokuJigyou.TabIndex = 52
        Me.optKamokuJigyou.Text = "事業活動"
        Me.optKamokuJigyou.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optKamokuJigyou.UseVisualStyleBackColor = False
        '
        'PanelBase
        '
        Me.PanelBase.Controls.Add(Me.PanelButtons)
        Me.PanelBase.Controls.Add(Me.PanelGridKamoku)
        Me.PanelBase.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBase.Location = New System.Drawing.Point(0, 42)
        Me.PanelBase.Name = "PanelBase"
        Me.PanelBase.Padding = New System.Windows.Forms.Padding(8, 0, 0, 0)
        Me.PanelBase.Size = New System.Drawing.Size(996, 536)
        Me.PanelBase.TabIndex = 52
        '
        'PanelButtons
        '
        Me.PanelButtons.Controls.Add(Me.Panel4)
        Me.PanelButtons.Controls.Add(Me.Frame1)
        Me.PanelButtons.Controls.Add(Me.Frame3)
        Me.PanelButtons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelButtons.Location = New System.Drawing.Point(588, 0)
        Me.PanelButtons.Name = "PanelButtons"
        Me.PanelButtons.Size = New System.Drawing.Size(408, 536)
        Me.PanelButtons.TabIndex = 51
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.comSelectCancel)
        Me.Panel4.Controls.Add(Me.optPrintSelect_4)
        Me.Panel4.Controls.Add(Me.optPrintSelect_3)
        Me.Panel4.Controls.Add(Me.optPrintSelect_2)
        Me.Panel4.Controls.Add(Me.optPrintSelect_1)
        Me.Panel4.Controls.Add(Me.optPrintSelect_0)
        Me.Panel4.Controls.Add(Me.comUnOutput)
        Me.Panel4.Controls.Add(Me.comOutput)
        Me.Panel4.Controls.Add(Me.lblSelectCancel)
        Me.Panel4.Controls.Add(Me._lblOptLabel_4)
        Me.Panel4.Controls.Add(Me._lblOptLabel_3)
        Me.Panel4.Controls.Add(Me._lblOptLabel_2)
        Me.Panel4.Controls.Add(Me._lblOptLabel_1)
        Me.Panel4.Controls.Add(Me._lblOptLabel_0)
        Me.Panel4.Controls.Add(Me.lblUnOutput)
        Me.Panel4.Controls.Add(Me.lblOutput)
        Me.Panel4.Location = New System.Drawing.Point(29, 191)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(363, 321)
        Me.Panel4.TabIndex = 83
        '
        'comSelectCancel
        '
        Me.comSelectCancel.BackColor = System.Drawing.SystemColors.Control
        Me.comSelectCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.comSelectCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comSelectCancel.Image = CType(resources.GetObject("comSelectCancel.Image"), System.Drawing.Image)
        Me.comSelectCancel.Location = New System.Drawing.Point(60, 241)
        Me.comSelectCancel.Name = "comSelectCancel"
        Me.comSelectCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comSelectCancel.Size = New System.Drawing.Size(34, 31)
        Me.comSelectCancel.TabIndex = 81
        Me.comSelectCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comSelectCancel.UseVisualStyleBackColor = False
        '
        'optPrintSelect_4
        '
        Me.optPrintSelect_4.Appearance = System.Windows.Forms.Appearance.Button
        Me.optPrintSelect_4.BackColor = System.Drawing.SystemColors.Control
        Me.optPrintSelect_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPrintSelect_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPrintSelect_4.Image = CType(resources.GetObject("optPrintSelect_4.Image"), System.Drawing.Image)
        Me.optPrintSelect_4.Location = New System.Drawing.Point(19, 280)
        Me.optPrintSelect_4.Name = "optPrintSelect_4"
        Me.optPrintSelect_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPrintSelect_4.Size = New System.Drawing.Size(34, 31)
        Me.optPrintSelect_4.TabIndex = 79
        Me.optPrintSelect_4.TabStop = True
        Me.optPrintSelect_4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.optPrintSelect_4.UseVisualStyleBackColor = False
        '
        'optPrintSelect_3
        '
        Me.optPrintSelect_3.Appearance = System.Windows.Forms.Appearance.Button
        Me.optPrintSelect_3.BackColor = System.Drawing.SystemColors.Control
        Me.optPrintSelect_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPrintSelect_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPrintSelect_3.Image = CType(resources.GetObject("optPrintSelect_3.Image"), System.Drawing.Image)
        Me.optPrintSelect_3.Location = New System.Drawing.Point(19, 124)
        Me.optPrintSelect_3.Name = "optPrintSelect_3"
        Me.optPrintSelect_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPrintSelect_3.Size = New System.Drawing.Size(34, 31)
        Me.optPrintSelect_3.TabIndex = 77
        Me.optPrintSelect_3.TabStop = True
        Me.optPrintSelect_3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.optPrintSelect_3.UseVisualStyleBackColor = False
        '
        'optPrintSelect_2
        '
        Me.optPrintSelect_2.Appearance = System.Windows.Forms.Appearance.Button
        Me.optPrintSelect_2.BackColor = System.Drawing.SystemColors.Control
        Me.optPrintSelect_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPrintSelect_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPrintSelect_2.Image = CType(resources.GetObject("optPrintSelect_2.Image"), System.Drawing.Image)
        Me.optPrintSelect_2.Location = New System.Drawing.Point(19, 85)
        Me.optPrintSelect_2.Name = "optPrintSelect_2"
        Me.optPrintSelect_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPrintSelect_2.Size = New System.Drawing.Size(34, 31)
        Me.optPrintSelect_2.TabIndex = 76
        Me.optPrintSelect_2.TabStop = True
        Me.optPrintSelect_2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.optPrintSelect_2.UseVisualStyleBackColor = False
        '
        'optPrintSelect_1
        '
        Me.optPrintSelect_1.Appearance = System.Windows.Forms.Appearance.Button
        Me.optPrintSelect_1.BackColor = System.Drawing.SystemColors.Control
        Me.optPrintSelect_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPrintSelect_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPrintSelect_1.Image = CType(resources.GetObject("optPrintSelect_1.Image"), System.Drawing.Image)
        Me.optPrintSelect_1.Location = New System.Drawing.Point(19, 48)
        Me.optPrintSelect_1.Name = "optPrintSelect_1"
        Me.optPrintSelect_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPrintSelect_1.Size = New System.Drawing.Size(34, 31)
        Me.optPrintSelect_1.TabIndex = 75
        Me.optPrintSelect_1.TabStop = True
        Me.optPrintSelect_1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.optPrintSelect_1.UseVisualStyleBackColor = False
        '
        'optPrintSelect_0
        '
        Me.optPrintSelect_0.Appearance = System.Windows.Forms.Appearance.Button
        Me.optPrintSelect_0.BackColor = System.Drawing.SystemColors.Control
        Me.optPrintSelect_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPrintSelect_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPrintSelect_0.Image = CType(resources.GetObject("optPrintSelect_0.Image"), System.Drawing.Image)
        Me.optPrintSelect_0.Location = New System.Drawing.Point(19, 11)
        Me.optPrintSelect_0.Name = "optPrintSelect_0"
        Me.optPrintSelect_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPrintSelect_0.Size = New System.Drawing.Size(34, 31)
        Me.optPrintSelect_0.TabIndex = 74
        Me.optPrintSelect_0.TabStop = True
        Me.optPrintSelect_0.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.optPrintSelect_0.UseVisualStyleBackColor = False
        '
        'comUnOutput
        '
        Me.comUnOutput.BackColor = System.Drawing.SystemColors.Control
        Me.comUnOutput.Cursor = System.Windows.Forms.Cursors.Default
        Me.comUnOutput.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comUnOutput.Image = CType(resources.GetObject("comUnOutput.Image"), System.Drawing.Image)
        Me.comUnOutput.Location = New System.Drawing.Point(60, 200)
        Me.comUnOutput.Name = "comUnOutput"
        Me.comUnOutput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comUnOutput.Size = New System.Drawing.Size(34, 31)
        Me.comUnOutput.TabIndex = 69
        Me.comUnOutput.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comUnOutput.UseVisualStyleBackColor = False
        '
        'comOutput
        '
        Me.comOutput.BackColor = System.Drawing.SystemColors.Control
        Me.comOutput.Cursor = System.Windows.Forms.Cursors.Default
        Me.comOutput.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comOutput.Image = CType(resources.GetObject("comOutput.Image"), System.Drawing.Image)
        Me.comOutput.Location = New System.Drawing.Point(60, 163)
        Me.comOutput.Name = "comOutput"
        Me.comOutput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comOutput.Size = New System.Drawing.Size(34, 31)
        Me.comOutput.TabIndex = 67
        Me.comOutput.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comOutput.UseVisualStyleBackColor = False
        '
        'lblSelectCancel
        '
        Me.lblSelectCancel.BackColor = System.Drawing.SystemColors.Control
        Me.lblSelectCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSelectCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSelectCancel.Location = New System.Drawing.Point(109, 241)
        Me.lblSelectCancel.Name = "lblSelectCancel"
        Me.lblSelectCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSelectCancel.Size = New System.Drawing.Size(181, 31)
        Me.lblSelectCancel.TabIndex = 82
        Me.lblSelectCancel.Text = "中　止"
        Me.lblSelectCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblOptLabel_4
        '
        Me._lblOptLabel_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblOptLabel_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOptLabel_4.ForeColor = System.Drawing.Color.Blue
        Me._lblOptLabel_4.Location = New System.Drawing.Point(68, 280)
        Me._lblOptLabel_4.Name = "_lblOptLabel_4"
        Me._lblOptLabel_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOptLabel_4.Size = New System.Drawing.Size(254, 31)
        Me._lblOptLabel_4.TabIndex = 80
        Me._lblOptLabel_4.Text = "科目を指定して出力"
        Me._lblOptLabel_4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblOptLabel_3
        '
        Me._lblOptLabel_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblOptLabel_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOptLabel_3.ForeColor = System.Drawing.Color.Blue
        Me._lblOptLabel_3.Location = New System.Drawing.Point(68, 124)
        Me._lblOptLabel_3.Name = "_lblOptLabel_3"
        Me._lblOptLabel_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOptLabel_3.Size = New System.Drawing.Size(254, 31)
        Me._lblOptLabel_3.TabIndex = 78
        Me._lblOptLabel_3.Text = "範囲を指定して出力"
        Me._lblOptLabel_3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblOptLabel_2
        '
        Me._lblOptLabel_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblOptLabel_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOptLabel_2.ForeColor = System.Drawing.Color.Blue
        Me._lblOptLabel_2.Location = New System.Drawing.Point(68, 85)
        Me._lblOptLabel_2.Name = "_lblOptLabel_2"
        Me._lblOptLabel_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOptLabel_2.Size = New System.Drawing.Size(238, 31)
        Me._lblOptLabel_2.TabIndex = 73
        Me._lblOptLabel_2.Text = "補助勘定科目を出力"
        Me._lblOptLabel_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblOptLabel_1
        '
        Me._lblOptLabel_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblOptLabel_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOptLabel_1.ForeColor = System.Drawing.Color.Blue
        Me._lblOptLabel_1.Location = New System.Drawing.Point(68, 48)
        Me._lblOptLabel_1.Name = "_lblOptLabel_1"
        Me._lblOptLabel_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOptLabel_1.Size = New System.Drawing.Size(230, 31)
        Me._lblOptLabel_1.TabIndex = 72
        Me._lblOptLabel_1.Text = "総勘定科目を出力"
        Me._lblOptLabel_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblOptLabel_0
        '
        Me._lblOptLabel_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblOptLabel_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOptLabel_0.ForeColor = System.Drawing.Color.Blue
        Me._lblOptLabel_0.Location = New System.Drawing.Point(68, 11)
        Me._lblOptLabel_0.Name = "_lblOptLabel_0"
        Me._lblOptLabel_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOptLabel_0.Size = New System.Drawing.Size(230, 31)
        Me._lblOptLabel_0.TabIndex = 71
        Me._lblOptLabel_0.Text = "全ての科目を出力"
        Me._lblOptLabel_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblUnOutput
        '
        Me.lblUnOutput.BackColor = System.Drawing.SystemColors.Control
        Me.lblUnOutput.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblUnOutput.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblUnOutput.Location = New System.Drawing.Point(109, 202)
        Me.lblUnOutput.Name = "lblUnOutput"
        Me.lblUnOutput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblUnOutput.Size = New System.Drawing.Size(222, 31)
        Me.lblUnOutput.TabIndex = 70
        Me.lblUnOutput.Text = "選択科目を「出力しない」に設定"
        Me.lblUnOutput.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOutput
        '
        Me.lblOutput.BackColor = System.Drawing.SystemColors.Control
        Me.lblOutput.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOutput.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOutput.Location = New System.Drawing.Point(109, 163)
        Me.lblOutput.Name = "lblOutput"
        Me.lblOutput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOutput.Size = New System.Drawing.Size(213, 31)
        Me.lblOutput.TabIndex = 68
        Me.lblOutput.Text = "選択科目を「出力する」に設定"
        Me.lblOutput.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.cmbToMonth)
        Me.Frame1.Controls.Add(Me.cmbFromMonth)
        Me.Frame1.Controls.Add(Me.txtToYear)
        Me.Frame1.Controls.Add(Me.txtToMonth)
        Me.Frame1.Controls.Add(Me.txtFromMonth)
        Me.Frame1.Controls.Add(Me.txtFromYear)
        Me.Frame1.Controls.Add(Me._lblMonthUnit_3)
        Me.Frame1.Controls.Add(Me._lblMonthUnit_0)
        Me.Frame1.Controls.Add(Me._Label5_0)
        Me.Frame1.Controls.Add(Me._Label5_1)
        Me.Frame1.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Frame1.Location = New System.Drawing.Point(29, 7)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(363, 65)
        Me.Frame1.TabIndex = 66
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "期間指定"
        '
        'cmbToMonth
        '
        Me.cmbToMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbToMonth.FormattingEnabled = True
        Me.cmbToMonth.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbToMonth.Location = New System.Drawing.Point(184, 30)
        Me.cmbToMonth.MaxDropDownItems = 12
        Me.cmbToMonth.MaxLength = 2
        Me.cmbToMonth.Name = "cmbToMonth"
        Me.cmbToMonth.Size = New System.Drawing.Size(119, 21)
        Me.cmbToMonth.TabIndex = 23
        '
        'cmbFromMonth
        '
        Me.cmbFromMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFromMonth.FormattingEnabled = True
        Me.cmbFromMonth.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbFromMonth.Location = New System.Drawing.Point(26, 29)
        Me.cmbFromMonth.MaxDropDownItems = 12
        Me.cmbFromMonth.MaxLength = 2
        Me.cmbFromMonth.Name = "cmbFromMonth"
        Me.cmbFromMonth.Size = New System.Drawing.Size(119, 21)
        Me.cmbFromMonth.TabIndex = 22
        '
        'txtToYear
        '
        Me.txtToYear.BackColor = System.Drawing.SystemColors.Window
        Me.txtToYear.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtToYear.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtToYear.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtToYear.Location = New System.Drawing.Point(49, 57)
        Me.txtToYear.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.txtToYear.Name = "txtToYear"
        Me.txtToYear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtToYear.Size = New System.Drawing.Size(65, 20)
        Me.txtToYear.TabIndex = 11
        Me.txtToYear.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtToYear.Value = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.txtToYear.Visible = False
        '
        'txtToMonth
        '
        Me.txtToMonth.BackColor = System.Drawing.SystemColors.Window
        Me.txtToMonth.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtToMonth.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtToMonth.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtToMonth.Location = New System.Drawing.Point(157, 57)
        Me.txtToMonth.Maximum = New Decimal(New Integer() {13, 0, 0, 0})
        Me.txtToMonth.Name = "txtToMonth"
        Me.txtToMonth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtToMonth.Size = New System.Drawing.Size(50, 20)
        Me.txtToMonth.TabIndex = 10
        Me.txtToMonth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtToMonth.Value = New Decimal(New Integer() {12, 0, 0, 0})
        Me.txtToMonth.Visible = False
        '
        'txtFromMonth
        '
        Me.txtFromMonth.BackColor = System.Drawing.SystemColors.Window
        Me.txtFromMonth.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtFromMonth.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFromMonth.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtFromMonth.Location = New System.Drawing.Point(144, 7)
        Me.txtFromMonth.Maximum = New Decimal(New Integer() {13, 0, 0, 0})
        Me.txtFromMonth.Name = "txtFromMonth"
        Me.txtFromMonth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFromMonth.Size = New System.Drawing.Size(50, 20)
        Me.txtFromMonth.TabIndex = 9
        Me.txtFromMonth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtFromMonth.Value = New Decimal(New Integer() {12, 0, 0, 0})
        Me.txtFromMonth.Visible = False
        '
        'txtFromYear
        '
        Me.txtFromYear.BackColor = System.Drawing.SystemColors.Window
        Me.txtFromYear.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtFromYear.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFromYear.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtFromYear.Location = New System.Drawing.Point(49, 30)
        Me.txtFromYear.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.txtFromYear.Name = "txtFromYear"
        Me.txtFromYear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFromYear.Size = New System.Drawing.Size(65, 20)
        Me.txtFromYear.TabIndex = 8
        Me.txtFromYear.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtFromYear.Value = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.txtFromYear.Visible = False
        '
        '_lblMonthUnit_3
        '
        Me._lblMonthUnit_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblMonthUnit_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblMonthUnit_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblMonthUnit_3.Location = New System.Drawing.Point(119, 57)
        Me._lblMonthUnit_3.Name = "_lblMonthUnit_3"
        Me._lblMonthUnit_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblMonthUnit_3.Size = New System.Drawing.Size(26, 20)
        Me._lblMonthUnit_3.TabIndex = 20
        Me._lblMonthUnit_3.Text = "年"
        Me._lblMonthUnit_3.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me._lblMonthUnit_3.Visible = False
        '
        '_lblMonthUnit_0
        '
        Me._lblMonthUnit_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblMonthUnit_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblMonthUnit_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblMonthUnit_0.Location = New System.Drawing.Point(119, 30)
        Me._lblMonthUnit_0.Name = "_lblMonthUnit_0"
        Me._lblMonthUnit_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblMonthUnit_0.Size = New System.Drawing.Size(26, 20)
        Me._lblMonthUnit_0.TabIndex = 16
        Me._lblMonthUnit_0.Text = "年"
        Me._lblMonthUnit_0.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        Me._lblMonthUnit_0.Visible = False
        '
        '_Label5_0
        '
        Me._Label5_0.BackColor = System.Drawing.Color.Transparent
        Me._Label5_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_0.Location = New System.Drawing.Point(144, 30)
        Me._Label5_0.Name = "_Label5_0"
        Me._Label5_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_0.Size = New System.Drawing.Size(39, 20)
        Me._Label5_0.TabIndex = 18
        Me._Label5_0.Text = "から"
        Me._Label5_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label5_1
        '
        Me._Label5_1.BackColor = System.Drawing.Color.Transparent
        Me._Label5_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label5_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label5_1.Location = New System.Drawing.Point(309, 31)
        Me._Label5_1.Name = "_Label5_1"
        Me._Label5_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label5_1.Size = New System.Drawing.Size(34, 20)
        Me._Label5_1.TabIndex = 21
        Me._Label5_1.Text = "まで"
        Me._Label5_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.optPrintMode_0)
        Me.Frame3.Controls.Add(Me.optPrintMode_1)
        Me.Frame3.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Frame3.Location = New System.Drawing.Point(29, 90)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(363, 85)
        Me.Frame3.TabIndex = 65
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "出　力"
        '
        'optPrintMode_0
        '
        Me.optPrintMode_0.BackColor = System.Drawing.SystemColors.Control
        Me.optPrintMode_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPrintMode_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPrintMode_0.Location = New System.Drawing.Point(26, 27)
        Me.optPrintMode_0.Name = "optPrintMode_0"
        Me.optPrintMode_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPrintMode_0.Size = New System.Drawing.Size(213, 20)
        Me.optPrintMode_0.TabIndex = 6
        Me.optPrintMode_0.TabStop = True
        Me.optPrintMode_0.Text = "残高がある科目のみ"
        Me.optPrintMode_0.UseVisualStyleBackColor = False
        '
        'optPrintMode_1
        '
        Me.optPrintMode_1.BackColor = System.Drawing.SystemColors.Control
        Me.optPrintMode_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPrintMode_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPrintMode_1.Location = New System.Drawing.Point(26, 53)
        Me.optPrintMode_1.Name = "optPrintMode_1"
        Me.optPrintMode_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPrintMode_1.Size = New System.Drawing.Size(205, 20)
        Me.optPrintMode_1.TabIndex = 5
        Me.optPrintMode_1.TabStop = True
        Me.optPrintMode_1.Text = "動きのある科目のみ"
        Me.optPrintMode_1.UseVisualStyleBackColor = False
        '
        'PanelGridKamoku
        '
        Me.PanelGridKamoku.BackColor = System.Drawing.Color.WhiteSmoke
        Me.PanelGridKamoku.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelGridKamoku.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PanelGridKamoku.Location = New System.Drawing.Point(8, 0)
        Me.PanelGridKamoku.Name = "PanelGridKamoku"
        Me.PanelGridKamoku.Padding = New System.Windows.Forms.Padding(2)
        Me.PanelGridKamoku.Size = New System.Drawing.Size(580, 536)
        Me.PanelGridKamoku.TabIndex = 50
        '
        'frmIpt_Motocyou
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(996, 654)
        Me.ControlBox = False
        Me.Controls.Add(Me.PanelBase)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.PanelBottun)
        Me.Controls.Add(Me.PanelStatus)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIpt_Motocyou"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "元帳科目一覧選択"
        Me.PanelStatus.ResumeLayout(False)
        Me.PanelBottun.ResumeLayout(False)
        Me.PanelBottun.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.PanelBase.ResumeLayout(False)
        Me.PanelButtons.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        CType(Me.txtToYear, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtToMonth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFromMonth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtFromYear, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
