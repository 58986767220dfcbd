Partial Class frmMon_Check
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMon_Check))
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.Frame8 = New System.Windows.Forms.GroupBox()
        Me.lblBusinessName = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.cmbMonth = New System.Windows.Forms.ComboBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.PanelPL = New System.Windows.Forms.Panel()
        Me.PanelLerftPL = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.labelPL_2 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.labelPL_1 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.labelPL_0 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.PanelRightPL = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.labelPL_4 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.Panel12 = New System.Windows.Forms.Panel()
        Me.labelPL_3 = New System.Windows.Forms.Label()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.labelPL_7 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.labelPL_6 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.labelPL_5 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.PanelCF = New System.Windows.Forms.Panel()
        Me.PanelLeftCF = New System.Windows.Forms.Panel()
        Me.Panel8 = New System.Windows.Forms.Panel()
        Me.labelCF_2 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.labelCF_1 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.labelCF_0 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.PanelRightCF = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.labelCF_4 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Panel11 = New System.Windows.Forms.Panel()
        Me.labelCF_3 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.labelCF_7 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.labelCF_6 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.labelCF_5 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.PanelBS = New System.Windows.Forms.Panel()
        Me.Panel10 = New System.Windows.Forms.Panel()
        Me.PanelRightBS = New System.Windows.Forms.Panel()
        Me.PanelBSSagaku = New System.Windows.Forms.Panel()
        Me.labelBS_6 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.labelBS_5 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LabelBS5 = New System.Windows.Forms.Label()
        Me.labelBS_4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelBS4 = New System.Windows.Forms.Label()
        Me.labelBS_3 = New System.Windows.Forms.Label()
        Me.LabelBS2 = New System.Windows.Forms.Label()
        Me.PanelLeftBS = New System.Windows.Forms.Panel()
        Me.labelBS_2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.LabelBS6 = New System.Windows.Forms.Label()
        Me.labelBS_1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LabelBS3 = New System.Windows.Forms.Label()
        Me.labelBS_0 = New System.Windows.Forms.Label()
        Me.LabelBS1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Frame7 = New System.Windows.Forms.GroupBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.labelCheck3_1 = New System.Windows.Forms.Label()
        Me.labelCheck3_0 = New System.Windows.Forms.Label()
        Me._lblC3_1 = New System.Windows.Forms.Label()
        Me._lblC3_0 = New System.Windows.Forms.Label()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.labelCheck2_1 = New System.Windows.Forms.Label()
        Me.labelCheck2_0 = New System.Windows.Forms.Label()
        Me._lblC2_1 = New System.Windows.Forms.Label()
        Me._lblC2_0 = New System.Windows.Forms.Label()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.Line2 = New System.Windows.Forms.Label()
        Me.Line1 = New System.Windows.Forms.Label()
        Me.comHikiateSet = New System.Windows.Forms.Button()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.labelCheck1_3 = New System.Windows.Forms.Label()
        Me.labelCheck1_5 = New System.Windows.Forms.Label()
        Me.labelCheck1_1 = New System.Windows.Forms.Label()
        Me.labelCheck1_2 = New System.Windows.Forms.Label()
        Me.labelCheck1_6 = New System.Windows.Forms.Label()
        Me.labelCheck1_4 = New System.Windows.Forms.Label()
        Me.labelCheck1_0 = New System.Windows.Forms.Label()
        Me._Label37_0 = New System.Windows.Forms.Label()
        Me._lblC1_0 = New System.Windows.Forms.Label()
        Me._Label35_1 = New System.Windows.Forms.Label()
        Me.labelCheck1_7 = New System.Windows.Forms.Label()
        Me._Label37_3 = New System.Windows.Forms.Label()
        Me._Label37_2 = New System.Windows.Forms.Label()
        Me._Label37_1 = New System.Windows.Forms.Label()
        Me._lblC1_3 = New System.Windows.Forms.Label()
        Me._lblC1_2 = New System.Windows.Forms.Label()
        Me._lblC1_1 = New System.Windows.Forms.Label()
        Me._Label35_0 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.comClose = New System.Windows.Forms.Button()
        Me.lblList = New System.Windows.Forms.Label()
        Me.PanelTop.SuspendLayout()
        Me.Frame8.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.PanelPL.SuspendLayout()
        Me.PanelLerftPL.SuspendLayout()
        Me.PanelRightPL.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.PanelCF.SuspendLayout()
        Me.PanelLeftCF.SuspendLayout()
        Me.PanelRightCF.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelBS.SuspendLayout()
        Me.Panel10.SuspendLayout()
        Me.PanelRightBS.SuspendLayout()
        Me.PanelBSSagaku.SuspendLayout()
        Me.PanelLeftBS.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Frame7.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.Frame8)
        Me.PanelTop.Controls.Add(Me.Frame1)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(1008, 57)
        Me.PanelTop.TabIndex = 91
        '
        'Frame8
        '
        Me.Frame8.BackColor = System.Drawing.SystemColors.Control
        Me.Frame8.Controls.Add(Me.lblBusinessName)
        Me.Frame8.ForeColor = System.Drawing.Color.DarkGreen
        Me.Frame8.Location = New System.Drawing.Point(344, 3)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame8.Size = New System.Drawing.Size(650, 47)
        Me.Frame8.TabIndex = 90
        Me.Frame8.TabStop = False
        Me.Frame8.Text = "チェックｻｰﾋﾞｽ区分"
        '
        'lblBusinessName
        '
        Me.lblBusinessName.BackColor = System.Drawing.SystemColors.Control
        Me.lblBusinessName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBusinessName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBusinessName.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBusinessName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBusinessName.Location = New System.Drawing.Point(10, 21)
        Me.lblBusinessName.Name = "lblBusinessName"
        Me.lblBusinessName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBusinessName.Size = New System.Drawing.Size(625, 22)
        Me.lblBusinessName.TabIndex = 89
        Me.lblBusinessName.Text = "Label36"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.cmbMonth)
        Me.Frame1.ForeColor = System.Drawing.Color.DarkGreen
        Me.Frame1.Location = New System.Drawing.Point(12, 3)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(323, 47)
        Me.Frame1.TabIndex = 89
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "チェック年月"
        '
        'cmbMonth
        '
        Me.cmbMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMonth.FormattingEnabled = True
        Me.cmbMonth.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbMonth.Location = New System.Drawing.Point(29, 19)
        Me.cmbMonth.MaxLength = 2
        Me.cmbMonth.Name = "cmbMonth"
        Me.cmbMonth.Size = New System.Drawing.Size(119, 21)
        Me.cmbMonth.TabIndex = 16
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.PanelPL)
        Me.Panel2.Controls.Add(Me.Panel7)
        Me.Panel2.Controls.Add(Me.PanelCF)
        Me.Panel2.Controls.Add(Me.Panel6)
        Me.Panel2.Controls.Add(Me.PanelBS)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 57)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(12, 0, 12, 0)
        Me.Panel2.Size = New System.Drawing.Size(1008, 322)
        Me.Panel2.TabIndex = 92
        '
        'PanelPL
        '
        Me.PanelPL.BackColor = System.Drawing.Color.RoyalBlue
        Me.PanelPL.Controls.Add(Me.PanelLerftPL)
        Me.PanelPL.Controls.Add(Me.PanelRightPL)
        Me.PanelPL.Controls.Add(Me.Label17)
        Me.PanelPL.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelPL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelPL.Location = New System.Drawing.Point(672, 0)
        Me.PanelPL.Name = "PanelPL"
        Me.PanelPL.Padding = New System.Windows.Forms.Padding(2)
        Me.PanelPL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelPL.Size = New System.Drawing.Size(322, 322)
        Me.PanelPL.TabIndex = 32
        Me.PanelPL.Text = "Frame6"
        '
        'PanelLerftPL
        '
        Me.PanelLerftPL.BackColor = System.Drawing.Color.White
        Me.PanelLerftPL.Controls.Add(Me.Panel9)
        Me.PanelLerftPL.Controls.Add(Me.labelPL_2)
        Me.PanelLerftPL.Controls.Add(Me.Label29)
        Me.PanelLerftPL.Controls.Add(Me.labelPL_1)
        Me.PanelLerftPL.Controls.Add(Me.Label28)
        Me.PanelLerftPL.Controls.Add(Me.labelPL_0)
        Me.PanelLerftPL.Controls.Add(Me.Label27)
        Me.PanelLerftPL.Controls.Add(Me.Label18)
        Me.PanelLerftPL.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelLerftPL.Location = New System.Drawing.Point(161, 24)
        Me.PanelLerftPL.Name = "PanelLerftPL"
        Me.PanelLerftPL.Padding = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.PanelLerftPL.Size = New System.Drawing.Size(159, 296)
        Me.PanelLerftPL.TabIndex = 73
        '
        'Panel9
        '
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel9.Location = New System.Drawing.Point(0, 204)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(158, 92)
        Me.Panel9.TabIndex = 96
        '
        'labelPL_2
        '
        Me.labelPL_2.BackColor = System.Drawing.Color.White
        Me.labelPL_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelPL_2.Dock = System.Windows.Forms.DockStyle.Top
        Me.labelPL_2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelPL_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelPL_2.Location = New System.Drawing.Point(0, 158)
        Me.labelPL_2.Name = "labelPL_2"
        Me.labelPL_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelPL_2.Size = New System.Drawing.Size(158, 46)
        Me.labelPL_2.TabIndex = 72
        Me.labelPL_2.Text = "labelPL_2"
        Me.labelPL_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.White
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(0, 136)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(158, 22)
        Me.Label29.TabIndex = 71
        Me.Label29.Text = "特別費用"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelPL_1
        '
        Me.labelPL_1.BackColor = System.Drawing.Color.White
        Me.labelPL_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelPL_1.Dock = System.Windows.Forms.DockStyle.Top
        Me.labelPL_1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelPL_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelPL_1.Location = New System.Drawing.Point(0, 90)
        Me.labelPL_1.Name = "labelPL_1"
        Me.labelPL_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelPL_1.Size = New System.Drawing.Size(158, 46)
        Me.labelPL_1.TabIndex = 70
        Me.labelPL_1.Text = "labelPL_1"
        Me.labelPL_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.White
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(0, 68)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(158, 22)
        Me.Label28.TabIndex = 69
        Me.Label28.Text = "サービス活動外費用"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelPL_0
        '
        Me.labelPL_0.BackColor = System.Drawing.Color.White
        Me.labelPL_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelPL_0.Dock = System.Windows.Forms.DockStyle.Top
        Me.labelPL_0.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelPL_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelPL_0.Location = New System.Drawing.Point(0, 44)
        Me.labelPL_0.Name = "labelPL_0"
        Me.labelPL_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelPL_0.Size = New System.Drawing.Size(158, 24)
        Me.labelPL_0.TabIndex = 68
        Me.labelPL_0.Text = "labelPL_0"
        Me.labelPL_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.White
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(0, 22)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(158, 22)
        Me.Label27.TabIndex = 67
        Me.Label27.Text = "サービス活動費用"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.LightPink
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(0, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(158, 22)
        Me.Label18.TabIndex = 58
        Me.Label18.Text = "費用の部"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelRightPL
        '
        Me.PanelRightPL.BackColor = System.Drawing.Color.White
        Me.PanelRightPL.Controls.Add(Me.Panel4)
        Me.PanelRightPL.Controls.Add(Me.labelPL_7)
        Me.PanelRightPL.Controls.Add(Me.Label34)
        Me.PanelRightPL.Controls.Add(Me.labelPL_6)
        Me.PanelRightPL.Controls.Add(Me.Label33)
        Me.PanelRightPL.Controls.Add(Me.labelPL_5)
        Me.PanelRightPL.Controls.Add(Me.Label32)
        Me.PanelRightPL.Controls.Add(Me.Label19)
        Me.PanelRightPL.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelRightPL.Location = New System.Drawing.Point(2, 24)
        Me.PanelRightPL.Name = "PanelRightPL"
        Me.PanelRightPL.Padding = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.PanelRightPL.Size = New System.Drawing.Size(159, 296)
        Me.PanelRightPL.TabIndex = 72
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Panel5)
        Me.Panel4.Controls.Add(Me.labelPL_3)
        Me.Panel4.Controls.Add(Me.Label30)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 204)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(158, 92)
        Me.Panel4.TabIndex = 91
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.labelPL_4)
        Me.Panel5.Controls.Add(Me.Label31)
        Me.Panel5.Controls.Add(Me.Panel12)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(0, 44)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(158, 48)
        Me.Panel5.TabIndex = 100
        '
        'labelPL_4
        '
        Me.labelPL_4.BackColor = System.Drawing.Color.Transparent
        Me.labelPL_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelPL_4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labelPL_4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelPL_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelPL_4.Location = New System.Drawing.Point(39, 22)
        Me.labelPL_4.Name = "labelPL_4"
        Me.labelPL_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelPL_4.Size = New System.Drawing.Size(119, 26)
        Me.labelPL_4.TabIndex = 109
        Me.labelPL_4.Text = "labelPL_4"
        Me.labelPL_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label31
        '
        Me.Label31.BackColor = System.Drawing.Color.White
        Me.Label31.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label31.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label31.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label31.Location = New System.Drawing.Point(39, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label31.Size = New System.Drawing.Size(119, 22)
        Me.Label31.TabIndex = 108
        Me.Label31.Text = "うち当期活動差額"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel12
        '
        Me.Panel12.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel12.Location = New System.Drawing.Point(0, 0)
        Me.Panel12.Name = "Panel12"
        Me.Panel12.Size = New System.Drawing.Size(39, 48)
        Me.Panel12.TabIndex = 107
        '
        'labelPL_3
        '
        Me.labelPL_3.BackColor = System.Drawing.Color.Transparent
        Me.labelPL_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelPL_3.Dock = System.Windows.Forms.DockStyle.Top
        Me.labelPL_3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelPL_3.ForeColor = System.Drawing.Color.ForestGreen
        Me.labelPL_3.Location = New System.Drawing.Point(0, 22)
        Me.labelPL_3.Name = "labelPL_3"
        Me.labelPL_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelPL_3.Size = New System.Drawing.Size(158, 22)
        Me.labelPL_3.TabIndex = 99
        Me.labelPL_3.Text = "labelPL_3"
        Me.labelPL_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.White
        Me.Label30.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label30.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label30.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label30.Location = New System.Drawing.Point(0, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label30.Size = New System.Drawing.Size(158, 22)
        Me.Label30.TabIndex = 98
        Me.Label30.Text = "次期繰越活動差額"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelPL_7
        '
        Me.labelPL_7.BackColor = System.Drawing.Color.White
        Me.labelPL_7.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelPL_7.Dock = System.Windows.Forms.DockStyle.Top
        Me.labelPL_7.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelPL_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelPL_7.Location = New System.Drawing.Point(0, 158)
        Me.labelPL_7.Name = "labelPL_7"
        Me.labelPL_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelPL_7.Size = New System.Drawing.Size(158, 46)
        Me.labelPL_7.TabIndex = 90
        Me.labelPL_7.Text = "labelPL_7"
        Me.labelPL_7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label34
        '
        Me.Label34.BackColor = System.Drawing.Color.White
        Me.Label34.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label34.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label34.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label34.Location = New System.Drawing.Point(0, 136)
        Me.Label34.Name = "Label34"
        Me.Label34.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label34.Size = New System.Drawing.Size(158, 22)
        Me.Label34.TabIndex = 89
        Me.Label34.Text = "特別収益"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelPL_6
        '
        Me.labelPL_6.BackColor = System.Drawing.Color.White
        Me.labelPL_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelPL_6.Dock = System.Windows.Forms.DockStyle.Top
        Me.labelPL_6.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelPL_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelPL_6.Location = New System.Drawing.Point(0, 90)
        Me.labelPL_6.Name = "labelPL_6"
        Me.labelPL_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelPL_6.Size = New System.Drawing.Size(158, 46)
        Me.labelPL_6.TabIndex = 88
        Me.labelPL_6.Text = "labelPL_6"
        Me.labelPL_6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label33
        '
        Me.Label33.BackColor = System.Drawing.Color.White
        Me.Label33.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label33.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label33.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label33.Location = New System.Drawing.Point(0, 68)
        Me.Label33.Name = "Label33"
        Me.Label33.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label33.Size = New System.Drawing.Size(158, 22)
        Me.Label33.TabIndex = 87
        Me.Label33.Text = "サービス活動外収益"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelPL_5
        '
        Me.labelPL_5.BackColor = System.Drawing.Color.White
        Me.labelPL_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelPL_5.Dock = System.Windows.Forms.DockStyle.Top
        Me.labelPL_5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelPL_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelPL_5.Location = New System.Drawing.Point(0, 44)
        Me.labelPL_5.Name = "labelPL_5"
        Me.labelPL_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelPL_5.Size = New System.Drawing.Size(158, 24)
        Me.labelPL_5.TabIndex = 86
        Me.labelPL_5.Text = "labelPL_5"
        Me.labelPL_5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label32
        '
        Me.Label32.BackColor = System.Drawing.Color.White
        Me.Label32.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label32.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label32.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label32.Location = New System.Drawing.Point(0, 22)
        Me.Label32.Name = "Label32"
        Me.Label32.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label32.Size = New System.Drawing.Size(158, 22)
        Me.Label32.TabIndex = 85
        Me.Label32.Text = "サービス活動収益"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.PaleGreen
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(0, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(158, 22)
        Me.Label19.TabIndex = 62
        Me.Label19.Text = "収益の部"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.SystemColors.Window
        Me.Label17.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(2, 2)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(318, 22)
        Me.Label17.TabIndex = 22
        Me.Label17.Text = "事業活動計算書　（P/L）"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel7
        '
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel7.Location = New System.Drawing.Point(664, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(8, 322)
        Me.Panel7.TabIndex = 31
        '
        'PanelCF
        '
        Me.PanelCF.BackColor = System.Drawing.Color.RoyalBlue
        Me.PanelCF.Controls.Add(Me.PanelLeftCF)
        Me.PanelCF.Controls.Add(Me.PanelRightCF)
        Me.PanelCF.Controls.Add(Me.Label6)
        Me.PanelCF.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelCF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelCF.Location = New System.Drawing.Point(342, 0)
        Me.PanelCF.Name = "PanelCF"
        Me.PanelCF.Padding = New System.Windows.Forms.Padding(2)
        Me.PanelCF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelCF.Size = New System.Drawing.Size(322, 322)
        Me.PanelCF.TabIndex = 30
        Me.PanelCF.Text = "Frame3"
        '
        'PanelLeftCF
        '
        Me.PanelLeftCF.BackColor = System.Drawing.Color.White
        Me.PanelLeftCF.Controls.Add(Me.Panel8)
        Me.PanelLeftCF.Controls.Add(Me.labelCF_2)
        Me.PanelLeftCF.Controls.Add(Me.Label22)
        Me.PanelLeftCF.Controls.Add(Me.labelCF_1)
        Me.PanelLeftCF.Controls.Add(Me.Label21)
        Me.PanelLeftCF.Controls.Add(Me.labelCF_0)
        Me.PanelLeftCF.Controls.Add(Me.Label20)
        Me.PanelLeftCF.Controls.Add(Me.Label11)
        Me.PanelLeftCF.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelLeftCF.Location = New System.Drawing.Point(161, 24)
        Me.PanelLeftCF.Name = "PanelLeftCF"
        Me.PanelLeftCF.Padding = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.PanelLeftCF.Size = New System.Drawing.Size(159, 296)
        Me.PanelLeftCF.TabIndex = 62
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.White
        Me.Panel8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel8.Location = New System.Drawing.Point(0, 204)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(158, 92)
        Me.Panel8.TabIndex = 80
        '
        'labelCF_2
        '
        Me.labelCF_2.BackColor = System.Drawing.Color.White
        Me.labelCF_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelCF_2.Dock = System.Windows.Forms.DockStyle.Top
        Me.labelCF_2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelCF_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelCF_2.Location = New System.Drawing.Point(0, 158)
        Me.labelCF_2.Name = "labelCF_2"
        Me.labelCF_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelCF_2.Size = New System.Drawing.Size(158, 46)
        Me.labelCF_2.TabIndex = 75
        Me.labelCF_2.Text = "labelCF_2"
        Me.labelCF_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.White
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(0, 136)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(158, 22)
        Me.Label22.TabIndex = 74
        Me.Label22.Text = "その他の活動支出"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelCF_1
        '
        Me.labelCF_1.BackColor = System.Drawing.Color.White
        Me.labelCF_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelCF_1.Dock = System.Windows.Forms.DockStyle.Top
        Me.labelCF_1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelCF_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelCF_1.Location = New System.Drawing.Point(0, 90)
        Me.labelCF_1.Name = "labelCF_1"
        Me.labelCF_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelCF_1.Size = New System.Drawing.Size(158, 46)
        Me.labelCF_1.TabIndex = 73
        Me.labelCF_1.Text = "labelCF_1"
        Me.labelCF_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.White
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(0, 68)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(158, 22)
        Me.Label21.TabIndex = 72
        Me.Label21.Text = "施設整備等支出"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelCF_0
        '
        Me.labelCF_0.BackColor = System.Drawing.Color.White
        Me.labelCF_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelCF_0.Dock = System.Windows.Forms.DockStyle.Top
        Me.labelCF_0.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelCF_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelCF_0.Location = New System.Drawing.Point(0, 44)
        Me.labelCF_0.Name = "labelCF_0"
        Me.labelCF_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelCF_0.Size = New System.Drawing.Size(158, 24)
        Me.labelCF_0.TabIndex = 71
        Me.labelCF_0.Text = "labelCF_0"
        Me.labelCF_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.White
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(0, 22)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(158, 22)
        Me.Label20.TabIndex = 70
        Me.Label20.Text = "事業活動支出"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.LightPink
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(0, 0)
        Me.Label11.Name = "Label11"
        Me.Label11.Padding = New System.Windows.Forms.Padding(0, 1, 1, 0)
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(158, 22)
        Me.Label11.TabIndex = 69
        Me.Label11.Text = "支出の部"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelRightCF
        '
        Me.PanelRightCF.BackColor = System.Drawing.Color.White
        Me.PanelRightCF.Controls.Add(Me.Panel1)
        Me.PanelRightCF.Controls.Add(Me.labelCF_7)
        Me.PanelRightCF.Controls.Add(Me.Label26)
        Me.PanelRightCF.Controls.Add(Me.labelCF_6)
        Me.PanelRightCF.Controls.Add(Me.Label25)
        Me.PanelRightCF.Controls.Add(Me.labelCF_5)
        Me.PanelRightCF.Controls.Add(Me.Label24)
        Me.PanelRightCF.Controls.Add(Me.Label12)
        Me.PanelRightCF.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelRightCF.Location = New System.Drawing.Point(2, 24)
        Me.PanelRightCF.Name = "PanelRightCF"
        Me.PanelRightCF.Padding = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.PanelRightCF.Size = New System.Drawing.Size(159, 296)
        Me.PanelRightCF.TabIndex = 61
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.labelCF_4)
        Me.Panel1.Controls.Add(Me.Label14)
        Me.Panel1.Controls.Add(Me.Panel11)
        Me.Panel1.Controls.Add(Me.labelCF_3)
        Me.Panel1.Controls.Add(Me.Label23)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 204)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(158, 92)
        Me.Panel1.TabIndex = 66
        '
        'labelCF_4
        '
        Me.labelCF_4.BackColor = System.Drawing.Color.White
        Me.labelCF_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelCF_4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labelCF_4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelCF_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelCF_4.Location = New System.Drawing.Point(39, 66)
        Me.labelCF_4.Name = "labelCF_4"
        Me.labelCF_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelCF_4.Size = New System.Drawing.Size(119, 26)
        Me.labelCF_4.TabIndex = 87
        Me.labelCF_4.Text = "labelCF_4"
        Me.labelCF_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.White
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(39, 44)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(119, 22)
        Me.Label14.TabIndex = 86
        Me.Label14.Text = "うち当期収支差額"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel11
        '
        Me.Panel11.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel11.Location = New System.Drawing.Point(0, 44)
        Me.Panel11.Name = "Panel11"
        Me.Panel11.Size = New System.Drawing.Size(39, 48)
        Me.Panel11.TabIndex = 81
        '
        'labelCF_3
        '
        Me.labelCF_3.BackColor = System.Drawing.Color.White
        Me.labelCF_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelCF_3.Dock = System.Windows.Forms.DockStyle.Top
        Me.labelCF_3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelCF_3.ForeColor = System.Drawing.Color.Blue
        Me.labelCF_3.Location = New System.Drawing.Point(0, 22)
        Me.labelCF_3.Name = "labelCF_3"
        Me.labelCF_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelCF_3.Size = New System.Drawing.Size(158, 22)
        Me.labelCF_3.TabIndex = 80
        Me.labelCF_3.Text = "labelCF_3"
        Me.labelCF_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.White
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(0, 0)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(158, 22)
        Me.Label23.TabIndex = 77
        Me.Label23.Text = "当期末支払資金残高"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelCF_7
        '
        Me.labelCF_7.BackColor = System.Drawing.Color.White
        Me.labelCF_7.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelCF_7.Dock = System.Windows.Forms.DockStyle.Top
        Me.labelCF_7.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelCF_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelCF_7.Location = New System.Drawing.Point(0, 158)
        Me.labelCF_7.Name = "labelCF_7"
        Me.labelCF_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelCF_7.Size = New System.Drawing.Size(158, 46)
        Me.labelCF_7.TabIndex = 65
        Me.labelCF_7.Text = "labelCF_7"
        Me.labelCF_7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.White
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label26.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label26.Location = New System.Drawing.Point(0, 136)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(158, 22)
        Me.Label26.TabIndex = 64
        Me.Label26.Text = "その他の活動収入"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelCF_6
        '
        Me.labelCF_6.BackColor = System.Drawing.Color.White
        Me.labelCF_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelCF_6.Dock = System.Windows.Forms.DockStyle.Top
        Me.labelCF_6.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelCF_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelCF_6.Location = New System.Drawing.Point(0, 90)
        Me.labelCF_6.Name = "labelCF_6"
        Me.labelCF_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelCF_6.Size = New System.Drawing.Size(158, 46)
        Me.labelCF_6.TabIndex = 63
        Me.labelCF_6.Text = "labelCF_6"
        Me.labelCF_6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.White
        Me.Label25.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label25.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label25.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label25.Location = New System.Drawing.Point(0, 68)
        Me.Label25.Name = "Label25"
        Me.Label25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label25.Size = New System.Drawing.Size(158, 22)
        Me.Label25.TabIndex = 62
        Me.Label25.Text = "施設整備等収入"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelCF_5
        '
        Me.labelCF_5.BackColor = System.Drawing.Color.White
        Me.labelCF_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelCF_5.Dock = System.Windows.Forms.DockStyle.Top
        Me.labelCF_5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelCF_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelCF_5.Location = New System.Drawing.Point(0, 44)
        Me.labelCF_5.Name = "labelCF_5"
        Me.labelCF_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelCF_5.Size = New System.Drawing.Size(158, 24)
        Me.labelCF_5.TabIndex = 59
        Me.labelCF_5.Text = "labelCF_5"
        Me.labelCF_5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.White
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(0, 22)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(158, 22)
        Me.Label24.TabIndex = 56
        Me.Label24.Text = "事業活動収入"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.PaleGreen
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(0, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(158, 22)
        Me.Label12.TabIndex = 55
        Me.Label12.Text = "収入の部"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Window
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(2, 2)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(318, 22)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "資金収支計算書　（C/F)"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel6
        '
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel6.Location = New System.Drawing.Point(334, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Size = New System.Drawing.Size(8, 322)
        Me.Panel6.TabIndex = 26
        '
        'PanelBS
        '
        Me.PanelBS.BackColor = System.Drawing.Color.RoyalBlue
        Me.PanelBS.Controls.Add(Me.Panel10)
        Me.PanelBS.Controls.Add(Me.PanelLeftBS)
        Me.PanelBS.Controls.Add(Me.Label2)
        Me.PanelBS.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelBS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelBS.Location = New System.Drawing.Point(12, 0)
        Me.PanelBS.Name = "PanelBS"
        Me.PanelBS.Padding = New System.Windows.Forms.Padding(2)
        Me.PanelBS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelBS.Size = New System.Drawing.Size(322, 322)
        Me.PanelBS.TabIndex = 22
        Me.PanelBS.Text = "aaaa"
        '
        'Panel10
        '
        Me.Panel10.BackColor = System.Drawing.Color.White
        Me.Panel10.Controls.Add(Me.PanelRightBS)
        Me.Panel10.Controls.Add(Me.labelBS_5)
        Me.Panel10.Controls.Add(Me.Label5)
        Me.Panel10.Controls.Add(Me.LabelBS5)
        Me.Panel10.Controls.Add(Me.labelBS_4)
        Me.Panel10.Controls.Add(Me.Label1)
        Me.Panel10.Controls.Add(Me.LabelBS4)
        Me.Panel10.Controls.Add(Me.labelBS_3)
        Me.Panel10.Controls.Add(Me.LabelBS2)
        Me.Panel10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel10.Location = New System.Drawing.Point(161, 24)
        Me.Panel10.Name = "Panel10"
        Me.Panel10.Size = New System.Drawing.Size(159, 296)
        Me.Panel10.TabIndex = 48
        '
        'PanelRightBS
        '
        Me.PanelRightBS.Controls.Add(Me.PanelBSSagaku)
        Me.PanelRightBS.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelRightBS.Location = New System.Drawing.Point(0, 202)
        Me.PanelRightBS.Name = "PanelRightBS"
        Me.PanelRightBS.Size = New System.Drawing.Size(159, 94)
        Me.PanelRightBS.TabIndex = 71
        '
        'PanelBSSagaku
        '
        Me.PanelBSSagaku.Controls.Add(Me.labelBS_6)
        Me.PanelBSSagaku.Controls.Add(Me.Label10)
        Me.PanelBSSagaku.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelBSSagaku.Location = New System.Drawing.Point(39, 0)
        Me.PanelBSSagaku.Name = "PanelBSSagaku"
        Me.PanelBSSagaku.Padding = New System.Windows.Forms.Padding(1, 1, 0, 0)
        Me.PanelBSSagaku.Size = New System.Drawing.Size(120, 94)
        Me.PanelBSSagaku.TabIndex = 62
        '
        'labelBS_6
        '
        Me.labelBS_6.BackColor = System.Drawing.Color.White
        Me.labelBS_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelBS_6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labelBS_6.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelBS_6.ForeColor = System.Drawing.Color.ForestGreen
        Me.labelBS_6.Location = New System.Drawing.Point(1, 23)
        Me.labelBS_6.Name = "labelBS_6"
        Me.labelBS_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelBS_6.Size = New System.Drawing.Size(119, 71)
        Me.labelBS_6.TabIndex = 66
        Me.labelBS_6.Text = "labelBS_6"
        Me.labelBS_6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.White
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(1, 1)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(119, 22)
        Me.Label10.TabIndex = 65
        Me.Label10.Text = "次期繰越活動差額"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelBS_5
        '
        Me.labelBS_5.BackColor = System.Drawing.Color.White
        Me.labelBS_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelBS_5.Dock = System.Windows.Forms.DockStyle.Top
        Me.labelBS_5.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelBS_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelBS_5.Location = New System.Drawing.Point(0, 178)
        Me.labelBS_5.Name = "labelBS_5"
        Me.labelBS_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelBS_5.Size = New System.Drawing.Size(159, 24)
        Me.labelBS_5.TabIndex = 70
        Me.labelBS_5.Text = "labelBS_5"
        Me.labelBS_5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label5.Location = New System.Drawing.Point(0, 156)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(159, 22)
        Me.Label5.TabIndex = 69
        '
        'LabelBS5
        '
        Me.LabelBS5.BackColor = System.Drawing.Color.PaleTurquoise
        Me.LabelBS5.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelBS5.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelBS5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelBS5.Location = New System.Drawing.Point(0, 134)
        Me.LabelBS5.Name = "LabelBS5"
        Me.LabelBS5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelBS5.Size = New System.Drawing.Size(159, 22)
        Me.LabelBS5.TabIndex = 68
        Me.LabelBS5.Text = "純資産"
        Me.LabelBS5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelBS_4
        '
        Me.labelBS_4.BackColor = System.Drawing.Color.White
        Me.labelBS_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelBS_4.Dock = System.Windows.Forms.DockStyle.Top
        Me.labelBS_4.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelBS_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelBS_4.Location = New System.Drawing.Point(0, 112)
        Me.labelBS_4.Name = "labelBS_4"
        Me.labelBS_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelBS_4.Size = New System.Drawing.Size(159, 22)
        Me.labelBS_4.TabIndex = 61
        Me.labelBS_4.Text = "labelBS_4"
        Me.labelBS_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Location = New System.Drawing.Point(0, 90)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(159, 22)
        Me.Label1.TabIndex = 60
        '
        'LabelBS4
        '
        Me.LabelBS4.BackColor = System.Drawing.Color.Plum
        Me.LabelBS4.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelBS4.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelBS4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelBS4.Location = New System.Drawing.Point(0, 68)
        Me.LabelBS4.Name = "LabelBS4"
        Me.LabelBS4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelBS4.Size = New System.Drawing.Size(159, 22)
        Me.LabelBS4.TabIndex = 54
        Me.LabelBS4.Text = "固定負債"
        Me.LabelBS4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelBS_3
        '
        Me.labelBS_3.BackColor = System.Drawing.Color.White
        Me.labelBS_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelBS_3.Dock = System.Windows.Forms.DockStyle.Top
        Me.labelBS_3.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelBS_3.ForeColor = System.Drawing.Color.Blue
        Me.labelBS_3.Location = New System.Drawing.Point(0, 22)
        Me.labelBS_3.Name = "labelBS_3"
        Me.labelBS_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelBS_3.Size = New System.Drawing.Size(159, 46)
        Me.labelBS_3.TabIndex = 50
        Me.labelBS_3.Text = "labelBS_3"
        Me.labelBS_3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelBS2
        '
        Me.LabelBS2.BackColor = System.Drawing.Color.Plum
        Me.LabelBS2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelBS2.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelBS2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelBS2.Location = New System.Drawing.Point(0, 0)
        Me.LabelBS2.Name = "LabelBS2"
        Me.LabelBS2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelBS2.Size = New System.Drawing.Size(159, 22)
        Me.LabelBS2.TabIndex = 46
        Me.LabelBS2.Text = "流動負債"
        Me.LabelBS2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelLeftBS
        '
        Me.PanelLeftBS.BackColor = System.Drawing.Color.White
        Me.PanelLeftBS.Controls.Add(Me.labelBS_2)
        Me.PanelLeftBS.Controls.Add(Me.Label3)
        Me.PanelLeftBS.Controls.Add(Me.LabelBS6)
        Me.PanelLeftBS.Controls.Add(Me.labelBS_1)
        Me.PanelLeftBS.Controls.Add(Me.Label4)
        Me.PanelLeftBS.Controls.Add(Me.LabelBS3)
        Me.PanelLeftBS.Controls.Add(Me.labelBS_0)
        Me.PanelLeftBS.Controls.Add(Me.LabelBS1)
        Me.PanelLeftBS.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelLeftBS.Location = New System.Drawing.Point(2, 24)
        Me.PanelLeftBS.Name = "PanelLeftBS"
        Me.PanelLeftBS.Padding = New System.Windows.Forms.Padding(0, 0, 1, 0)
        Me.PanelLeftBS.Size = New System.Drawing.Size(159, 296)
        Me.PanelLeftBS.TabIndex = 46
        '
        'labelBS_2
        '
        Me.labelBS_2.BackColor = System.Drawing.Color.White
        Me.labelBS_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelBS_2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.labelBS_2.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelBS_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelBS_2.Location = New System.Drawing.Point(0, 180)
        Me.labelBS_2.Name = "labelBS_2"
        Me.labelBS_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelBS_2.Size = New System.Drawing.Size(158, 116)
        Me.labelBS_2.TabIndex = 60
        Me.labelBS_2.Text = "labelBS_2"
        Me.labelBS_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label3.Location = New System.Drawing.Point(0, 158)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(158, 22)
        Me.Label3.TabIndex = 59
        '
        'LabelBS6
        '
        Me.LabelBS6.BackColor = System.Drawing.Color.White
        Me.LabelBS6.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelBS6.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelBS6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelBS6.Location = New System.Drawing.Point(0, 136)
        Me.LabelBS6.Name = "LabelBS6"
        Me.LabelBS6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelBS6.Size = New System.Drawing.Size(158, 22)
        Me.LabelBS6.TabIndex = 56
        Me.LabelBS6.Text = "その他の固定資産"
        Me.LabelBS6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelBS_1
        '
        Me.labelBS_1.BackColor = System.Drawing.Color.White
        Me.labelBS_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelBS_1.Dock = System.Windows.Forms.DockStyle.Top
        Me.labelBS_1.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelBS_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelBS_1.Location = New System.Drawing.Point(0, 112)
        Me.labelBS_1.Name = "labelBS_1"
        Me.labelBS_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelBS_1.Size = New System.Drawing.Size(158, 24)
        Me.labelBS_1.TabIndex = 55
        Me.labelBS_1.Text = "labelBS_1"
        Me.labelBS_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.White
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(0, 90)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(158, 22)
        Me.Label4.TabIndex = 54
        Me.Label4.Text = "基本財産"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelBS3
        '
        Me.LabelBS3.BackColor = System.Drawing.Color.LightSteelBlue
        Me.LabelBS3.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelBS3.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelBS3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelBS3.Location = New System.Drawing.Point(0, 68)
        Me.LabelBS3.Name = "LabelBS3"
        Me.LabelBS3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelBS3.Size = New System.Drawing.Size(158, 22)
        Me.LabelBS3.TabIndex = 53
        Me.LabelBS3.Text = "固定資産"
        Me.LabelBS3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'labelBS_0
        '
        Me.labelBS_0.BackColor = System.Drawing.Color.White
        Me.labelBS_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelBS_0.Dock = System.Windows.Forms.DockStyle.Top
        Me.labelBS_0.Font = New System.Drawing.Font("MS UI Gothic", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelBS_0.ForeColor = System.Drawing.Color.Blue
        Me.labelBS_0.Location = New System.Drawing.Point(0, 22)
        Me.labelBS_0.Name = "labelBS_0"
        Me.labelBS_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelBS_0.Size = New System.Drawing.Size(158, 46)
        Me.labelBS_0.TabIndex = 46
        Me.labelBS_0.Text = "labelBS_0"
        Me.labelBS_0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelBS1
        '
        Me.LabelBS1.BackColor = System.Drawing.Color.LightSteelBlue
        Me.LabelBS1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelBS1.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelBS1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelBS1.Location = New System.Drawing.Point(0, 0)
        Me.LabelBS1.Name = "LabelBS1"
        Me.LabelBS1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelBS1.Size = New System.Drawing.Size(158, 22)
        Me.LabelBS1.TabIndex = 42
        Me.LabelBS1.Text = "流動資産"
        Me.LabelBS1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Window
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(2, 2)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(318, 22)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "貸　借　対　照　表　（B/S)"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Frame7)
        Me.Panel3.Controls.Add(Me.Frame5)
        Me.Panel3.Controls.Add(Me.Frame4)
        Me.Panel3.Controls.Add(Me.comClose)
        Me.Panel3.Controls.Add(Me.lblList)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 379)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(1008, 314)
        Me.Panel3.TabIndex = 93
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.SystemColors.Control
        Me.Frame7.Controls.Add(Me.Label16)
        Me.Frame7.Controls.Add(Me.labelCheck3_1)
        Me.Frame7.Controls.Add(Me.labelCheck3_0)
        Me.Frame7.Controls.Add(Me._lblC3_1)
        Me.Frame7.Controls.Add(Me._lblC3_0)
        Me.Frame7.ForeColor = System.Drawing.Color.DarkGreen
        Me.Frame7.Location = New System.Drawing.Point(12, 6)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(666, 57)
        Me.Frame7.TabIndex = 94
        Me.Frame7.TabStop = False
        Me.Frame7.Text = "貸借対照表のチェック"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(246, 28)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(29, 22)
        Me.Label16.TabIndex = 87
        Me.Label16.Text = "＝"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'labelCheck3_1
        '
        Me.labelCheck3_1.BackColor = System.Drawing.SystemColors.Window
        Me.labelCheck3_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labelCheck3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelCheck3_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelCheck3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelCheck3_1.Location = New System.Drawing.Point(435, 21)
        Me.labelCheck3_1.Name = "labelCheck3_1"
        Me.labelCheck3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelCheck3_1.Size = New System.Drawing.Size(106, 22)
        Me.labelCheck3_1.TabIndex = 86
        Me.labelCheck3_1.Text = "labelCheck3_1"
        Me.labelCheck3_1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'labelCheck3_0
        '
        Me.labelCheck3_0.BackColor = System.Drawing.SystemColors.Window
        Me.labelCheck3_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labelCheck3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelCheck3_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelCheck3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelCheck3_0.Location = New System.Drawing.Point(134, 21)
        Me.labelCheck3_0.Name = "labelCheck3_0"
        Me.labelCheck3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelCheck3_0.Size = New System.Drawing.Size(106, 22)
        Me.labelCheck3_0.TabIndex = 85
        Me.labelCheck3_0.Text = "labelCheck3_0"
        Me.labelCheck3_0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_lblC3_1
        '
        Me._lblC3_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._lblC3_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._lblC3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblC3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblC3_1.Location = New System.Drawing.Point(281, 21)
        Me._lblC3_1.Name = "_lblC3_1"
        Me._lblC3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblC3_1.Size = New System.Drawing.Size(155, 22)
        Me._lblC3_1.TabIndex = 84
        Me._lblC3_1.Text = "負債及び純資産の部合計"
        Me._lblC3_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_lblC3_0
        '
        Me._lblC3_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._lblC3_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._lblC3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblC3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblC3_0.Location = New System.Drawing.Point(29, 21)
        Me._lblC3_0.Name = "_lblC3_0"
        Me._lblC3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblC3_0.Size = New System.Drawing.Size(106, 22)
        Me._lblC3_0.TabIndex = 83
        Me._lblC3_0.Text = "資産の部合計"
        Me._lblC3_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.Label15)
        Me.Frame5.Controls.Add(Me.labelCheck2_1)
        Me.Frame5.Controls.Add(Me.labelCheck2_0)
        Me.Frame5.Controls.Add(Me._lblC2_1)
        Me.Frame5.Controls.Add(Me._lblC2_0)
        Me.Frame5.ForeColor = System.Drawing.Color.DarkGreen
        Me.Frame5.Location = New System.Drawing.Point(12, 244)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(666, 57)
        Me.Frame5.TabIndex = 93
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "次期収支差額のチェック"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(316, 28)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(29, 22)
        Me.Label15.TabIndex = 76
        Me.Label15.Text = "＝"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'labelCheck2_1
        '
        Me.labelCheck2_1.BackColor = System.Drawing.SystemColors.Window
        Me.labelCheck2_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labelCheck2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelCheck2_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelCheck2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelCheck2_1.Location = New System.Drawing.Point(539, 21)
        Me.labelCheck2_1.Name = "labelCheck2_1"
        Me.labelCheck2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelCheck2_1.Size = New System.Drawing.Size(113, 22)
        Me.labelCheck2_1.TabIndex = 75
        Me.labelCheck2_1.Text = "labelCheck2_1"
        Me.labelCheck2_1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'labelCheck2_0
        '
        Me.labelCheck2_0.BackColor = System.Drawing.SystemColors.Window
        Me.labelCheck2_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labelCheck2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelCheck2_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelCheck2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelCheck2_0.Location = New System.Drawing.Point(204, 21)
        Me.labelCheck2_0.Name = "labelCheck2_0"
        Me.labelCheck2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelCheck2_0.Size = New System.Drawing.Size(106, 22)
        Me.labelCheck2_0.TabIndex = 74
        Me.labelCheck2_0.Text = "labelCheck2_0"
        Me.labelCheck2_0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_lblC2_1
        '
        Me._lblC2_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblC2_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._lblC2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblC2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblC2_1.Location = New System.Drawing.Point(364, 21)
        Me._lblC2_1.Name = "_lblC2_1"
        Me._lblC2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblC2_1.Size = New System.Drawing.Size(176, 22)
        Me._lblC2_1.TabIndex = 73
        Me._lblC2_1.Text = "次期繰越活動差額　（P/L)"
        Me._lblC2_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_lblC2_0
        '
        Me._lblC2_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._lblC2_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._lblC2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblC2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblC2_0.Location = New System.Drawing.Point(29, 21)
        Me._lblC2_0.Name = "_lblC2_0"
        Me._lblC2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblC2_0.Size = New System.Drawing.Size(176, 22)
        Me._lblC2_0.TabIndex = 72
        Me._lblC2_0.Text = "次期繰越活動差額　（B/S)"
        Me._lblC2_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.Line2)
        Me.Frame4.Controls.Add(Me.Line1)
        Me.Frame4.Controls.Add(Me.comHikiateSet)
        Me.Frame4.Controls.Add(Me.Label36)
        Me.Frame4.Controls.Add(Me.labelCheck1_3)
        Me.Frame4.Controls.Add(Me.labelCheck1_5)
        Me.Frame4.Controls.Add(Me.labelCheck1_1)
        Me.Frame4.Controls.Add(Me.labelCheck1_2)
        Me.Frame4.Controls.Add(Me.labelCheck1_6)
        Me.Frame4.Controls.Add(Me.labelCheck1_4)
        Me.Frame4.Controls.Add(Me.labelCheck1_0)
        Me.Frame4.Controls.Add(Me._Label37_0)
        Me.Frame4.Controls.Add(Me._lblC1_0)
        Me.Frame4.Controls.Add(Me._Label35_1)
        Me.Frame4.Controls.Add(Me.labelCheck1_7)
        Me.Frame4.Controls.Add(Me._Label37_3)
        Me.Frame4.Controls.Add(Me._Label37_2)
        Me.Frame4.Controls.Add(Me._Label37_1)
        Me.Frame4.Controls.Add(Me._lblC1_3)
        Me.Frame4.Controls.Add(Me._lblC1_2)
        Me.Frame4.Controls.Add(Me._lblC1_1)
        Me.Frame4.Controls.Add(Me._Label35_0)
        Me.Frame4.Controls.Add(Me.Label13)
        Me.Frame4.ForeColor = System.Drawing.Color.DarkGreen
        Me.Frame4.Location = New System.Drawing.Point(12, 69)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(666, 169)
        Me.Frame4.TabIndex = 92
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "帳票チェック"
        '
        'Line2
        '
        Me.Line2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line2.Location = New System.Drawing.Point(29, 79)
        Me.Line2.Name = "Line2"
        Me.Line2.Size = New System.Drawing.Size(212, 1)
        Me.Line2.TabIndex = 103
        Me.Line2.Text = "Label7"
        '
        'Line1
        '
        Me.Line1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line1.Location = New System.Drawing.Point(281, 79)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(212, 1)
        Me.Line1.TabIndex = 102
        Me.Line1.Text = "Label7"
        '
        'comHikiateSet
        '
        Me.comHikiateSet.BackColor = System.Drawing.Color.SkyBlue
        Me.comHikiateSet.Cursor = System.Windows.Forms.Cursors.Default
        Me.comHikiateSet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comHikiateSet.Location = New System.Drawing.Point(504, 70)
        Me.comHikiateSet.Name = "comHikiateSet"
        Me.comHikiateSet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comHikiateSet.Size = New System.Drawing.Size(106, 36)
        Me.comHikiateSet.TabIndex = 100
        Me.comHikiateSet.Text = "支払資金設定"
        Me.comHikiateSet.UseVisualStyleBackColor = False
        '
        'Label36
        '
        Me.Label36.BackColor = System.Drawing.SystemColors.Info
        Me.Label36.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label36.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label36.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label36.Location = New System.Drawing.Point(504, 23)
        Me.Label36.Name = "Label36"
        Me.Label36.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label36.Size = New System.Drawing.Size(150, 40)
        Me.Label36.TabIndex = 101
        Me.Label36.Text = "支払資金に含めない科目を設定します。"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labelCheck1_3
        '
        Me.labelCheck1_3.BackColor = System.Drawing.SystemColors.Window
        Me.labelCheck1_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labelCheck1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelCheck1_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelCheck1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelCheck1_3.Location = New System.Drawing.Point(453, 140)
        Me.labelCheck1_3.Name = "labelCheck1_3"
        Me.labelCheck1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelCheck1_3.Size = New System.Drawing.Size(106, 22)
        Me.labelCheck1_3.TabIndex = 65
        Me.labelCheck1_3.Text = "lblCheck1(3)"
        Me.labelCheck1_3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'labelCheck1_5
        '
        Me.labelCheck1_5.BackColor = System.Drawing.SystemColors.Window
        Me.labelCheck1_5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labelCheck1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelCheck1_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelCheck1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelCheck1_5.Location = New System.Drawing.Point(386, 49)
        Me.labelCheck1_5.Name = "labelCheck1_5"
        Me.labelCheck1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelCheck1_5.Size = New System.Drawing.Size(106, 22)
        Me.labelCheck1_5.TabIndex = 93
        Me.labelCheck1_5.Text = "lblCheck1(5)"
        Me.labelCheck1_5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'labelCheck1_1
        '
        Me.labelCheck1_1.BackColor = System.Drawing.SystemColors.Window
        Me.labelCheck1_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labelCheck1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelCheck1_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelCheck1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelCheck1_1.Location = New System.Drawing.Point(386, 21)
        Me.labelCheck1_1.Name = "labelCheck1_1"
        Me.labelCheck1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelCheck1_1.Size = New System.Drawing.Size(106, 22)
        Me.labelCheck1_1.TabIndex = 63
        Me.labelCheck1_1.Text = "lblCheck1(1)"
        Me.labelCheck1_1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'labelCheck1_2
        '
        Me.labelCheck1_2.BackColor = System.Drawing.SystemColors.Window
        Me.labelCheck1_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labelCheck1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelCheck1_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelCheck1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelCheck1_2.Location = New System.Drawing.Point(134, 140)
        Me.labelCheck1_2.Name = "labelCheck1_2"
        Me.labelCheck1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelCheck1_2.Size = New System.Drawing.Size(106, 22)
        Me.labelCheck1_2.TabIndex = 64
        Me.labelCheck1_2.Text = "lblCheck1(2)"
        Me.labelCheck1_2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'labelCheck1_6
        '
        Me.labelCheck1_6.BackColor = System.Drawing.SystemColors.Window
        Me.labelCheck1_6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labelCheck1_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelCheck1_6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelCheck1_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelCheck1_6.Location = New System.Drawing.Point(134, 89)
        Me.labelCheck1_6.Name = "labelCheck1_6"
        Me.labelCheck1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelCheck1_6.Size = New System.Drawing.Size(106, 22)
        Me.labelCheck1_6.TabIndex = 95
        Me.labelCheck1_6.Text = "lblCheck1(6)"
        Me.labelCheck1_6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'labelCheck1_4
        '
        Me.labelCheck1_4.BackColor = System.Drawing.SystemColors.Window
        Me.labelCheck1_4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labelCheck1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelCheck1_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelCheck1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelCheck1_4.Location = New System.Drawing.Point(134, 49)
        Me.labelCheck1_4.Name = "labelCheck1_4"
        Me.labelCheck1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelCheck1_4.Size = New System.Drawing.Size(106, 22)
        Me.labelCheck1_4.TabIndex = 92
        Me.labelCheck1_4.Text = "lblCheck1(4)"
        Me.labelCheck1_4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'labelCheck1_0
        '
        Me.labelCheck1_0.BackColor = System.Drawing.SystemColors.Window
        Me.labelCheck1_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labelCheck1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelCheck1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelCheck1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelCheck1_0.Location = New System.Drawing.Point(134, 21)
        Me.labelCheck1_0.Name = "labelCheck1_0"
        Me.labelCheck1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelCheck1_0.Size = New System.Drawing.Size(106, 22)
        Me.labelCheck1_0.TabIndex = 62
        Me.labelCheck1_0.Text = "lblCheck1(0)"
        Me.labelCheck1_0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_Label37_0
        '
        Me._Label37_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Label37_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Label37_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label37_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label37_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label37_0.Location = New System.Drawing.Point(29, 49)
        Me._Label37_0.Name = "_Label37_0"
        Me._Label37_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label37_0.Size = New System.Drawing.Size(106, 22)
        Me._Label37_0.TabIndex = 91
        Me._Label37_0.Text = "支払資金除去額"
        Me._Label37_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_lblC1_0
        '
        Me._lblC1_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._lblC1_0.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._lblC1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblC1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblC1_0.Location = New System.Drawing.Point(29, 21)
        Me._lblC1_0.Name = "_lblC1_0"
        Me._lblC1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblC1_0.Size = New System.Drawing.Size(106, 22)
        Me._lblC1_0.TabIndex = 66
        Me._lblC1_0.Text = "流動資産"
        Me._lblC1_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label35_1
        '
        Me._Label35_1.BackColor = System.Drawing.Color.Transparent
        Me._Label35_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label35_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label35_1.Location = New System.Drawing.Point(246, 49)
        Me._Label35_1.Name = "_Label35_1"
        Me._Label35_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label35_1.Size = New System.Drawing.Size(29, 22)
        Me._Label35_1.TabIndex = 99
        Me._Label35_1.Text = "－）"
        Me._Label35_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._Label35_1.Visible = False
        '
        'labelCheck1_7
        '
        Me.labelCheck1_7.BackColor = System.Drawing.SystemColors.Window
        Me.labelCheck1_7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.labelCheck1_7.Cursor = System.Windows.Forms.Cursors.Default
        Me.labelCheck1_7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.labelCheck1_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.labelCheck1_7.Location = New System.Drawing.Point(386, 89)
        Me.labelCheck1_7.Name = "labelCheck1_7"
        Me.labelCheck1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.labelCheck1_7.Size = New System.Drawing.Size(106, 22)
        Me.labelCheck1_7.TabIndex = 98
        Me.labelCheck1_7.Text = "lblCheck1(7)"
        Me.labelCheck1_7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_Label37_3
        '
        Me._Label37_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Label37_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Label37_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label37_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label37_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label37_3.Location = New System.Drawing.Point(281, 89)
        Me._Label37_3.Name = "_Label37_3"
        Me._Label37_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label37_3.Size = New System.Drawing.Size(106, 22)
        Me._Label37_3.TabIndex = 97
        Me._Label37_3.Text = "（Ｂ）"
        Me._Label37_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label37_2
        '
        Me._Label37_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Label37_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Label37_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label37_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label37_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label37_2.Location = New System.Drawing.Point(29, 89)
        Me._Label37_2.Name = "_Label37_2"
        Me._Label37_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label37_2.Size = New System.Drawing.Size(106, 22)
        Me._Label37_2.TabIndex = 96
        Me._Label37_2.Text = "（Ａ）"
        Me._Label37_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label37_1
        '
        Me._Label37_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Label37_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._Label37_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label37_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label37_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label37_1.Location = New System.Drawing.Point(281, 49)
        Me._Label37_1.Name = "_Label37_1"
        Me._Label37_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label37_1.Size = New System.Drawing.Size(106, 22)
        Me._Label37_1.TabIndex = 94
        Me._Label37_1.Text = "支払資金除去額"
        Me._Label37_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_lblC1_3
        '
        Me._lblC1_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblC1_3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._lblC1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblC1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblC1_3.Location = New System.Drawing.Point(281, 140)
        Me._lblC1_3.Name = "_lblC1_3"
        Me._lblC1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblC1_3.Size = New System.Drawing.Size(173, 22)
        Me._lblC1_3.TabIndex = 70
        Me._lblC1_3.Text = "当期末支払資金残高　（C/S)"
        Me._lblC1_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_lblC1_2
        '
        Me._lblC1_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._lblC1_2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._lblC1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblC1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblC1_2.Location = New System.Drawing.Point(29, 140)
        Me._lblC1_2.Name = "_lblC1_2"
        Me._lblC1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblC1_2.Size = New System.Drawing.Size(106, 22)
        Me._lblC1_2.TabIndex = 69
        Me._lblC1_2.Text = "（Ａ）－（Ｂ）"
        Me._lblC1_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_lblC1_1
        '
        Me._lblC1_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._lblC1_1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me._lblC1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblC1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblC1_1.Location = New System.Drawing.Point(281, 21)
        Me._lblC1_1.Name = "_lblC1_1"
        Me._lblC1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblC1_1.Size = New System.Drawing.Size(106, 22)
        Me._lblC1_1.TabIndex = 68
        Me._lblC1_1.Text = "流動負債"
        Me._lblC1_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label35_0
        '
        Me._Label35_0.BackColor = System.Drawing.Color.Transparent
        Me._Label35_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label35_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label35_0.Location = New System.Drawing.Point(1, 56)
        Me._Label35_0.Name = "_Label35_0"
        Me._Label35_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label35_0.Size = New System.Drawing.Size(29, 22)
        Me._Label35_0.TabIndex = 67
        Me._Label35_0.Text = "－）"
        Me._Label35_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me._Label35_0.Visible = False
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(246, 140)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(29, 22)
        Me.Label13.TabIndex = 71
        Me.Label13.Text = "＝"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(886, 244)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(106, 42)
        Me.comClose.TabIndex = 91
        Me.comClose.TabStop = False
        Me.comClose.Text = "閉じる"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = True
        '
        'lblList
        '
        Me.lblList.BackColor = System.Drawing.SystemColors.Window
        Me.lblList.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblList.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblList.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblList.Location = New System.Drawing.Point(711, 6)
        Me.lblList.Name = "lblList"
        Me.lblList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblList.Size = New System.Drawing.Size(281, 225)
        Me.lblList.TabIndex = 95
        Me.lblList.Text = "Label36"
        '
        'frmMon_Check
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1008, 686)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.PanelTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 21)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMon_Check"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "帳票チェック"
        Me.PanelTop.ResumeLayout(False)
        Me.Frame8.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.PanelPL.ResumeLayout(False)
        Me.PanelLerftPL.ResumeLayout(False)
        Me.PanelRightPL.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.PanelCF.ResumeLayout(False)
        Me.PanelLeftCF.ResumeLayout(False)
        Me.PanelRightCF.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.PanelBS.ResumeLayout(False)
        Me.Panel10.ResumeLayout(False)
        Me.PanelRightBS.ResumeLayout(False)
        Me.PanelBSSagaku.ResumeLayout(False)
        Me.PanelLeftBS.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Frame7.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
