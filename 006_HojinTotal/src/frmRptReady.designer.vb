Partial Class frmRptReady
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRptReady))
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.optKamokuView = New System.Windows.Forms.RadioButton()
        Me.optKamokuNonView = New System.Windows.Forms.RadioButton()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.optMinus_0 = New System.Windows.Forms.RadioButton()
        Me.optMinus_1 = New System.Windows.Forms.RadioButton()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.optEn = New System.Windows.Forms.RadioButton()
        Me.optSenEn = New System.Windows.Forms.RadioButton()
        Me.Frame6 = New System.Windows.Forms.GroupBox()
        Me.optPaperSize_A3H = New System.Windows.Forms.RadioButton()
        Me.optPaperSize_A4V = New System.Windows.Forms.RadioButton()
        Me.txtTitle = New System.Windows.Forms.TextBox()
        Me.Frame7 = New System.Windows.Forms.GroupBox()
        Me.lblPrt_7 = New System.Windows.Forms.Label()
        Me.lblPrt_5 = New System.Windows.Forms.Label()
        Me.lblTitleEndDay = New System.Windows.Forms.TextBox()
        Me.lblTitleEndYear = New System.Windows.Forms.Label()
        Me.lblPrt_3 = New System.Windows.Forms.Label()
        Me.lblTitleStartDay = New System.Windows.Forms.Label()
        Me.lblPrt_2 = New System.Windows.Forms.Label()
        Me.lblTitleStartMonth = New System.Windows.Forms.Label()
        Me.lblPrt_1 = New System.Windows.Forms.Label()
        Me.lblTitleStartYear = New System.Windows.Forms.Label()
        Me.lblPrt_0 = New System.Windows.Forms.Label()
        Me.lblPrt_4 = New System.Windows.Forms.Label()
        Me.TitleMonth = New System.Windows.Forms.NumericUpDown()
        Me.lblPrt_6 = New System.Windows.Forms.Label()
        Me.TitleDay = New System.Windows.Forms.NumericUpDown()
        Me.comClose = New System.Windows.Forms.Button()
        Me.comPrint = New System.Windows.Forms.Button()
        Me.Frame12 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Picture1 = New System.Windows.Forms.Panel()
        Me.OptTitle = New System.Windows.Forms.RadioButton()
        Me._Label3_0 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Frame11 = New System.Windows.Forms.GroupBox()
        Me.lblTitle0 = New System.Windows.Forms.Label()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.txtDay = New System.Windows.Forms.TextBox()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.ButtonSearch = New System.Windows.Forms.Button()
        Me.PanelSyukei = New System.Windows.Forms.Panel()
        Me.RadioButtonSyurou = New System.Windows.Forms.RadioButton()
        Me.RadioButtonSyukei = New System.Windows.Forms.RadioButton()
        Me.cmbTotalGroup = New System.Windows.Forms.ComboBox()
        Me._Label3_1 = New System.Windows.Forms.Label()
        Me._Label3_2 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.cmbMonth = New System.Windows.Forms.ComboBox()
        Me.NumericUpDownMonth = New System.Windows.Forms.NumericUpDown()
        Me.NumericUpDownYear = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.groupBox4 = New System.Windows.Forms.GroupBox()
        Me.optTotaleType_10 = New System.Windows.Forms.RadioButton()
        Me.optTotaleType_9 = New System.Windows.Forms.RadioButton()
        Me.optTotaleType_11 = New System.Windows.Forms.RadioButton()
        Me.groupBox3 = New System.Windows.Forms.GroupBox()
        Me.optTotaleType_6 = New System.Windows.Forms.RadioButton()
        Me.optTotaleType_8 = New System.Windows.Forms.RadioButton()
        Me.optTotaleType_7 = New System.Windows.Forms.RadioButton()
        Me.groupBox2 = New System.Windows.Forms.GroupBox()
        Me.optTotaleType_5 = New System.Windows.Forms.RadioButton()
        Me.optTotaleType_4 = New System.Windows.Forms.RadioButton()
        Me.optTotaleType_3 = New System.Windows.Forms.RadioButton()
        Me.groupBox1 = New System.Windows.Forms.GroupBox()
        Me.optTotaleType_0 = New System.Windows.Forms.RadioButton()
        Me.optTotaleType_1 = New System.Windows.Forms.RadioButton()
        Me.optTotaleType_2 = New System.Windows.Forms.RadioButton()
        Me.comExcel = New System.Windows.Forms.Button()
        Me.Frame3.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.Frame7.SuspendLayout()
        CType(Me.TitleMonth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TitleDay, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame12.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Picture1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Frame11.SuspendLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel4.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.PanelSyukei.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Frame1.SuspendLayout()
        CType(Me.NumericUpDownMonth, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDownYear, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel7.SuspendLayout()
        Me.groupBox4.SuspendLayout()
        Me.groupBox3.SuspendLayout()
        Me.groupBox2.SuspendLayout()
        Me.groupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.optKamokuView)
        Me.Frame3.Controls.Add(Me.optKamokuNonView)
        Me.Frame3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame3.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Frame3.Location = New System.Drawing.Point(3, 56)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(193, 46)
        Me.Frame3.TabIndex = 19
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "未使用科目"
        '
        'optKamokuView
        '
        Me.optKamokuView.BackColor = System.Drawing.SystemColors.Control
        Me.optKamokuView.Cursor = System.Windows.Forms.Cursors.Default
        Me.optKamokuView.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optKamokuView.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optKamokuView.Location = New System.Drawing.Point(15, 22)
        Me.optKamokuView.Name = "optKamokuView"
        Me.optKamokuView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optKamokuView.Size = New System.Drawing.Size(75, 18)
        Me.optKamokuView.TabIndex = 21
        Me.optKamokuView.TabStop = True
        Me.optKamokuView.Text = "表示"
        Me.optKamokuView.UseVisualStyleBackColor = False
        '
        'optKamokuNonView
        '
        Me.optKamokuNonView.BackColor = System.Drawing.SystemColors.Control
        Me.optKamokuNonView.Cursor = System.Windows.Forms.Cursors.Default
        Me.optKamokuNonView.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optKamokuNonView.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optKamokuNonView.Location = New System.Drawing.Point(103, 22)
        Me.optKamokuNonView.Name = "optKamokuNonView"
        Me.optKamokuNonView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optKamokuNonView.Size = New System.Drawing.Size(75, 18)
        Me.optKamokuNonView.TabIndex = 20
        Me.optKamokuNonView.TabStop = True
        Me.optKamokuNonView.Text = "非表示"
        Me.optKamokuNonView.UseVisualStyleBackColor = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.optMinus_0)
        Me.Frame4.Controls.Add(Me.optMinus_1)
        Me.Frame4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame4.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Frame4.Location = New System.Drawing.Point(3, 159)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(193, 46)
        Me.Frame4.TabIndex = 16
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "マイナス記号"
        '
        'optMinus_0
        '
        Me.optMinus_0.BackColor = System.Drawing.SystemColors.Control
        Me.optMinus_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.optMinus_0.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optMinus_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMinus_0.Location = New System.Drawing.Point(15, 22)
        Me.optMinus_0.Name = "optMinus_0"
        Me.optMinus_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optMinus_0.Size = New System.Drawing.Size(47, 18)
        Me.optMinus_0.TabIndex = 18
        Me.optMinus_0.TabStop = True
        Me.optMinus_0.Text = "－"
        Me.optMinus_0.UseVisualStyleBackColor = False
        '
        'optMinus_1
        '
        Me.optMinus_1.BackColor = System.Drawing.SystemColors.Control
        Me.optMinus_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.optMinus_1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optMinus_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMinus_1.Location = New System.Drawing.Point(103, 22)
        Me.optMinus_1.Name = "optMinus_1"
        Me.optMinus_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optMinus_1.Size = New System.Drawing.Size(47, 18)
        Me.optMinus_1.TabIndex = 17
        Me.optMinus_1.TabStop = True
        Me.optMinus_1.Text = "▲"
        Me.optMinus_1.UseVisualStyleBackColor = False
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.optEn)
        Me.Frame5.Controls.Add(Me.optSenEn)
        Me.Frame5.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Frame5.Location = New System.Drawing.Point(3, 107)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(193, 46)
        Me.Frame5.TabIndex = 13
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "単　位"
        '
        'optEn
        '
        Me.optEn.BackColor = System.Drawing.SystemColors.Control
        Me.optEn.Cursor = System.Windows.Forms.Cursors.Default
        Me.optEn.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optEn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optEn.Location = New System.Drawing.Point(15, 22)
        Me.optEn.Name = "optEn"
        Me.optEn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optEn.Size = New System.Drawing.Size(75, 18)
        Me.optEn.TabIndex = 15
        Me.optEn.TabStop = True
        Me.optEn.Text = "円表示"
        Me.optEn.UseVisualStyleBackColor = False
        '
        'optSenEn
        '
        Me.optSenEn.BackColor = System.Drawing.SystemColors.Control
        Me.optSenEn.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSenEn.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optSenEn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSenEn.Location = New System.Drawing.Point(103, 22)
        Me.optSenEn.Name = "optSenEn"
        Me.optSenEn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSenEn.Size = New System.Drawing.Size(87, 18)
        Me.optSenEn.TabIndex = 14
        Me.optSenEn.TabStop = True
        Me.optSenEn.Text = "千円表示"
        Me.optSenEn.UseVisualStyleBackColor = False
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame6.Controls.Add(Me.optPaperSize_A3H)
        Me.Frame6.Controls.Add(Me.optPaperSize_A4V)
        Me.Frame6.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Frame6.Location = New System.Drawing.Point(3, 4)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(193, 46)
        Me.Frame6.TabIndex = 9
        Me.Frame6.TabStop = False
        Me.Frame6.Text = "用紙サイズ"
        '
        'optPaperSize_A3H
        '
        Me.optPaperSize_A3H.BackColor = System.Drawing.SystemColors.Control
        Me.optPaperSize_A3H.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPaperSize_A3H.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPaperSize_A3H.Location = New System.Drawing.Point(103, 22)
        Me.optPaperSize_A3H.Name = "optPaperSize_A3H"
        Me.optPaperSize_A3H.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPaperSize_A3H.Size = New System.Drawing.Size(47, 18)
        Me.optPaperSize_A3H.TabIndex = 12
        Me.optPaperSize_A3H.TabStop = True
        Me.optPaperSize_A3H.Text = "A3横"
        Me.optPaperSize_A3H.UseVisualStyleBackColor = False
        '
        'optPaperSize_A4V
        '
        Me.optPaperSize_A4V.BackColor = System.Drawing.SystemColors.Control
        Me.optPaperSize_A4V.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPaperSize_A4V.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPaperSize_A4V.Location = New System.Drawing.Point(15, 22)
        Me.optPaperSize_A4V.Name = "optPaperSize_A4V"
        Me.optPaperSize_A4V.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPaperSize_A4V.Size = New System.Drawing.Size(48, 18)
        Me.optPaperSize_A4V.TabIndex = 10
        Me.optPaperSize_A4V.TabStop = True
        Me.optPaperSize_A4V.Text = "A4縦"
        Me.optPaperSize_A4V.UseVisualStyleBackColor = False
        '
        'txtTitle
        '
        Me.txtTitle.AcceptsReturn = True
        Me.txtTitle.BackColor = System.Drawing.SystemColors.Window
        Me.txtTitle.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTitle.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTitle.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTitle.Location = New System.Drawing.Point(7, 37)
        Me.txtTitle.MaxLength = 0
        Me.txtTitle.Name = "txtTitle"
        Me.txtTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTitle.Size = New System.Drawing.Size(119, 18)
        Me.txtTitle.TabIndex = 68
        Me.txtTitle.Text = "Text1"
        Me.txtTitle.Visible = False
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.SystemColors.Control
        Me.Frame7.Controls.Add(Me.lblPrt_7)
        Me.Frame7.Controls.Add(Me.lblPrt_5)
        Me.Frame7.Controls.Add(Me.lblTitleEndDay)
        Me.Frame7.Controls.Add(Me.lblTitleEndYear)
        Me.Frame7.Controls.Add(Me.lblPrt_3)
        Me.Frame7.Controls.Add(Me.lblTitleStartDay)
        Me.Frame7.Controls.Add(Me.lblPrt_2)
        Me.Frame7.Controls.Add(Me.lblTitleStartMonth)
        Me.Frame7.Controls.Add(Me.lblPrt_1)
        Me.Frame7.Controls.Add(Me.lblTitleStartYear)
        Me.Frame7.Controls.Add(Me.lblPrt_0)
        Me.Frame7.Controls.Add(Me.lblPrt_4)
        Me.Frame7.Controls.Add(Me.TitleMonth)
        Me.Frame7.Controls.Add(Me.lblPrt_6)
        Me.Frame7.Controls.Add(Me.TitleDay)
        Me.Frame7.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Frame7.Location = New System.Drawing.Point(232, 370)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(572, 46)
        Me.Frame7.TabIndex = 57
        Me.Frame7.TabStop = False
        Me.Frame7.Text = "印刷タイトル日付"
        '
        'lblPrt_7
        '
        Me.lblPrt_7.AutoSize = True
        Me.lblPrt_7.BackColor = System.Drawing.SystemColors.Control
        Me.lblPrt_7.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrt_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrt_7.Location = New System.Drawing.Point(445, 27)
        Me.lblPrt_7.Name = "lblPrt_7"
        Me.lblPrt_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrt_7.Size = New System.Drawing.Size(17, 12)
        Me.lblPrt_7.TabIndex = 63
        Me.lblPrt_7.Text = "日"
        '
        'lblPrt_5
        '
        Me.lblPrt_5.AutoSize = True
        Me.lblPrt_5.BackColor = System.Drawing.SystemColors.Control
        Me.lblPrt_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrt_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrt_5.Location = New System.Drawing.Point(332, 27)
        Me.lblPrt_5.Name = "lblPrt_5"
        Me.lblPrt_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrt_5.Size = New System.Drawing.Size(17, 12)
        Me.lblPrt_5.TabIndex = 59
        Me.lblPrt_5.Text = "年"
        '
        'lblTitleEndDay
        '
        Me.lblTitleEndDay.BackColor = System.Drawing.SystemColors.Window
        Me.lblTitleEndDay.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitleEndDay.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTitleEndDay.Location = New System.Drawing.Point(409, 20)
        Me.lblTitleEndDay.Name = "lblTitleEndDay"
        Me.lblTitleEndDay.Size = New System.Drawing.Size(33, 20)
        Me.lblTitleEndDay.TabIndex = 76
        Me.lblTitleEndDay.Text = "99"
        Me.lblTitleEndDay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTitleEndYear
        '
        Me.lblTitleEndYear.BackColor = System.Drawing.SystemColors.Control
        Me.lblTitleEndYear.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTitleEndYear.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTitleEndYear.Location = New System.Drawing.Point(282, 20)
        Me.lblTitleEndYear.Name = "lblTitleEndYear"
        Me.lblTitleEndYear.Size = New System.Drawing.Size(47, 20)
        Me.lblTitleEndYear.TabIndex = 75
        Me.lblTitleEndYear.Text = "9999"
        Me.lblTitleEndYear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPrt_3
        '
        Me.lblPrt_3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrt_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblPrt_3.Location = New System.Drawing.Point(207, 27)
        Me.lblPrt_3.Name = "lblPrt_3"
        Me.lblPrt_3.Size = New System.Drawing.Size(17, 12)
        Me.lblPrt_3.TabIndex = 74
        Me.lblPrt_3.Text = "日"
        '
        'lblTitleStartDay
        '
        Me.lblTitleStartDay.BackColor = System.Drawing.SystemColors.Control
        Me.lblTitleStartDay.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTitleStartDay.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitleStartDay.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTitleStartDay.Location = New System.Drawing.Point(171, 20)
        Me.lblTitleStartDay.Name = "lblTitleStartDay"
        Me.lblTitleStartDay.Size = New System.Drawing.Size(33, 20)
        Me.lblTitleStartDay.TabIndex = 73
        Me.lblTitleStartDay.Text = "99"
        Me.lblTitleStartDay.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPrt_2
        '
        Me.lblPrt_2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrt_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblPrt_2.Location = New System.Drawing.Point(151, 27)
        Me.lblPrt_2.Name = "lblPrt_2"
        Me.lblPrt_2.Size = New System.Drawing.Size(17, 12)
        Me.lblPrt_2.TabIndex = 72
        Me.lblPrt_2.Text = "月"
        '
        'lblTitleStartMonth
        '
        Me.lblTitleStartMonth.BackColor = System.Drawing.SystemColors.Control
        Me.lblTitleStartMonth.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTitleStartMonth.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitleStartMonth.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTitleStartMonth.Location = New System.Drawing.Point(115, 20)
        Me.lblTitleStartMonth.Name = "lblTitleStartMonth"
        Me.lblTitleStartMonth.Size = New System.Drawing.Size(33, 20)
        Me.lblTitleStartMonth.TabIndex = 71
        Me.lblTitleStartMonth.Text = "99"
        Me.lblTitleStartMonth.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPrt_1
        '
        Me.lblPrt_1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrt_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblPrt_1.Location = New System.Drawing.Point(95, 27)
        Me.lblPrt_1.Name = "lblPrt_1"
        Me.lblPrt_1.Size = New System.Drawing.Size(17, 12)
        Me.lblPrt_1.TabIndex = 70
        Me.lblPrt_1.Text = "年"
        '
        'lblTitleStartYear
        '
        Me.lblTitleStartYear.BackColor = System.Drawing.SystemColors.Control
        Me.lblTitleStartYear.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTitleStartYear.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitleStartYear.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblTitleStartYear.Location = New System.Drawing.Point(45, 20)
        Me.lblTitleStartYear.Name = "lblTitleStartYear"
        Me.lblTitleStartYear.Size = New System.Drawing.Size(47, 20)
        Me.lblTitleStartYear.TabIndex = 69
        Me.lblTitleStartYear.Text = "9999"
        Me.lblTitleStartYear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblPrt_0
        '
        Me.lblPrt_0.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrt_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblPrt_0.Location = New System.Drawing.Point(3, 20)
        Me.lblPrt_0.Name = "lblPrt_0"
        Me.lblPrt_0.Size = New System.Drawing.Size(49, 20)
        Me.lblPrt_0.TabIndex = 68
        Me.lblPrt_0.Text = "（自）"
        Me.lblPrt_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPrt_4
        '
        Me.lblPrt_4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblPrt_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.lblPrt_4.Location = New System.Drawing.Point(240, 20)
        Me.lblPrt_4.Name = "lblPrt_4"
        Me.lblPrt_4.Size = New System.Drawing.Size(49, 20)
        Me.lblPrt_4.TabIndex = 67
        Me.lblPrt_4.Text = "（至）"
        Me.lblPrt_4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TitleMonth
        '
        Me.TitleMonth.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TitleMonth.Location = New System.Drawing.Point(352, 20)
        Me.TitleMonth.Maximum = New Decimal(New Integer() {13, 0, 0, 0})
        Me.TitleMonth.Name = "TitleMonth"
        Me.TitleMonth.Size = New System.Drawing.Size(39, 20)
        Me.TitleMonth.TabIndex = 65
        Me.TitleMonth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TitleMonth.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'lblPrt_6
        '
        Me.lblPrt_6.AutoSize = True
        Me.lblPrt_6.BackColor = System.Drawing.SystemColors.Control
        Me.lblPrt_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrt_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrt_6.Location = New System.Drawing.Point(389, 27)
        Me.lblPrt_6.Name = "lblPrt_6"
        Me.lblPrt_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrt_6.Size = New System.Drawing.Size(17, 12)
        Me.lblPrt_6.TabIndex = 62
        Me.lblPrt_6.Text = "月"
        Me.lblPrt_6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'TitleDay
        '
        Me.TitleDay.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TitleDay.Location = New System.Drawing.Point(439, 20)
        Me.TitleDay.Maximum = New Decimal(New Integer() {31, 0, 0, 0})
        Me.TitleDay.Name = "TitleDay"
        Me.TitleDay.Size = New System.Drawing.Size(39, 20)
        Me.TitleDay.TabIndex = 66
        Me.TitleDay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.TitleDay.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.TitleDay.Visible = False
        '
        'comClose
        '
        Me.comClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(677, 526)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(127, 49)
        Me.comClose.TabIndex = 51
        Me.comClose.TabStop = False
        Me.comClose.Text = "閉じる"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = False
        '
        'comPrint
        '
        Me.comPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comPrint.BackColor = System.Drawing.SystemColors.Control
        Me.comPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.comPrint.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.comPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comPrint.Image = CType(resources.GetObject("comPrint.Image"), System.Drawing.Image)
        Me.comPrint.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comPrint.Location = New System.Drawing.Point(539, 526)
        Me.comPrint.Name = "comPrint"
        Me.comPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comPrint.Size = New System.Drawing.Size(127, 49)
        Me.comPrint.TabIndex = 40
        Me.comPrint.Text = "印　刷"
        Me.comPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comPrint.UseVisualStyleBackColor = False
        '
        'Frame12
        '
        Me.Frame12.BackColor = System.Drawing.SystemColors.Control
        Me.Frame12.Controls.Add(Me.Frame3)
        Me.Frame12.Controls.Add(Me.Frame4)
        Me.Frame12.Controls.Add(Me.Frame5)
        Me.Frame12.Controls.Add(Me.Frame6)
        Me.Frame12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame12.Location = New System.Drawing.Point(12, 366)
        Me.Frame12.Name = "Frame12"
        Me.Frame12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame12.Size = New System.Drawing.Size(213, 215)
        Me.Frame12.TabIndex = 7
        Me.Frame12.Text = "Frame12"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Panel3)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(824, 74)
        Me.Panel1.TabIndex = 72
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Picture1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(576, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(248, 74)
        Me.Panel3.TabIndex = 49
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Window
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Picture1.Controls.Add(Me.txtTitle)
        Me.Picture1.Controls.Add(Me.OptTitle)
        Me.Picture1.Controls.Add(Me._Label3_0)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Enabled = False
        Me.Picture1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Picture1.Location = New System.Drawing.Point(17, 8)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(131, 60)
        Me.Picture1.TabIndex = 23
        Me.Picture1.TabStop = True
        Me.Picture1.Visible = False
        '
        'OptTitle
        '
        Me.OptTitle.Appearance = System.Windows.Forms.Appearance.Button
        Me.OptTitle.BackColor = System.Drawing.Color.White
        Me.OptTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptTitle.Font = New System.Drawing.Font("ＭＳ ゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OptTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptTitle.Location = New System.Drawing.Point(7, 0)
        Me.OptTitle.Name = "OptTitle"
        Me.OptTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptTitle.Size = New System.Drawing.Size(83, 18)
        Me.OptTitle.TabIndex = 23
        Me.OptTitle.TabStop = True
        Me.OptTitle.Text = "拠点別帳票"
        Me.OptTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.OptTitle.UseVisualStyleBackColor = False
        '
        '_Label3_0
        '
        Me._Label3_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label3_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label3_0.Location = New System.Drawing.Point(8, 21)
        Me._Label3_0.Name = "_Label3_0"
        Me._Label3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_0.Size = New System.Drawing.Size(74, 13)
        Me._Label3_0.TabIndex = 67
        Me._Label3_0.Text = "メインタイトル"
        Me._Label3_0.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Frame11)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(576, 74)
        Me.Panel2.TabIndex = 48
        '
        'Frame11
        '
        Me.Frame11.BackColor = System.Drawing.SystemColors.Control
        Me.Frame11.Controls.Add(Me.lblTitle0)
        Me.Frame11.Controls.Add(Me.Image1)
        Me.Frame11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame11.Location = New System.Drawing.Point(12, 12)
        Me.Frame11.Name = "Frame11"
        Me.Frame11.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame11.Size = New System.Drawing.Size(546, 53)
        Me.Frame11.TabIndex = 48
        Me.Frame11.TabStop = False
        '
        'lblTitle0
        '
        Me.lblTitle0.BackColor = System.Drawing.SystemColors.Info
        Me.lblTitle0.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle0.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!)
        Me.lblTitle0.ForeColor = System.Drawing.Color.Crimson
        Me.lblTitle0.Location = New System.Drawing.Point(43, 12)
        Me.lblTitle0.Name = "lblTitle0"
        Me.lblTitle0.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.lblTitle0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle0.Size = New System.Drawing.Size(487, 33)
        Me.lblTitle0.TabIndex = 47
        Me.lblTitle0.Text = "Label7"
        Me.lblTitle0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(12, 12)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(31, 33)
        Me.Image1.TabIndex = 48
        Me.Image1.TabStop = False
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Panel6)
        Me.Panel4.Controls.Add(Me.Panel5)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel4.Location = New System.Drawing.Point(0, 74)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(824, 76)
        Me.Panel4.TabIndex = 73
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.txtDay)
        Me.Panel6.Controls.Add(Me.Frame2)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel6.Location = New System.Drawing.Point(251, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Padding = New System.Windows.Forms.Padding(12, 4, 0, 8)
        Me.Panel6.Size = New System.Drawing.Size(573, 76)
        Me.Panel6.TabIndex = 1
        '
        'txtDay
        '
        Me.txtDay.Location = New System.Drawing.Point(514, 46)
        Me.txtDay.Name = "txtDay"
        Me.txtDay.Size = New System.Drawing.Size(28, 19)
        Me.txtDay.TabIndex = 32
        Me.txtDay.Visible = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.ButtonSearch)
        Me.Frame2.Controls.Add(Me.PanelSyukei)
        Me.Frame2.Controls.Add(Me.cmbTotalGroup)
        Me.Frame2.Controls.Add(Me._Label3_1)
        Me.Frame2.Controls.Add(Me._Label3_2)
        Me.Frame2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Frame2.Location = New System.Drawing.Point(6, 9)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(547, 59)
        Me.Frame2.TabIndex = 31
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "集計名"
        '
        'ButtonSearch
        '
        Me.ButtonSearch.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ButtonSearch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonSearch.Location = New System.Drawing.Point(291, 26)
        Me.ButtonSearch.Name = "ButtonSearch"
        Me.ButtonSearch.Size = New System.Drawing.Size(41, 23)
        Me.ButtonSearch.TabIndex = 37
        Me.ButtonSearch.Text = "検索"
        Me.ButtonSearch.UseVisualStyleBackColor = True
        '
        'PanelSyukei
        '
        Me.PanelSyukei.Controls.Add(Me.RadioButtonSyurou)
        Me.PanelSyukei.Controls.Add(Me.RadioButtonSyukei)
        Me.PanelSyukei.Location = New System.Drawing.Point(345, 16)
        Me.PanelSyukei.Name = "PanelSyukei"
        Me.PanelSyukei.Size = New System.Drawing.Size(197, 39)
        Me.PanelSyukei.TabIndex = 36
        '
        'RadioButtonSyurou
        '
        Me.RadioButtonSyurou.AutoSize = True
        Me.RadioButtonSyurou.Location = New System.Drawing.Point(89, 10)
        Me.RadioButtonSyurou.Name = "RadioButtonSyurou"
        Me.RadioButtonSyurou.Size = New System.Drawing.Size(95, 17)
        Me.RadioButtonSyurou.TabIndex = 1
        Me.RadioButtonSyurou.TabStop = True
        Me.RadioButtonSyurou.Text = "就労集計名"
        Me.RadioButtonSyurou.UseVisualStyleBackColor = True
        '
        'RadioButtonSyukei
        '
        Me.RadioButtonSyukei.AutoSize = True
        Me.RadioButtonSyukei.Location = New System.Drawing.Point(8, 10)
        Me.RadioButtonSyukei.Name = "RadioButtonSyukei"
        Me.RadioButtonSyukei.Size = New System.Drawing.Size(67, 17)
        Me.RadioButtonSyukei.TabIndex = 0
        Me.RadioButtonSyukei.TabStop = True
        Me.RadioButtonSyukei.Text = "集計名"
        Me.RadioButtonSyukei.UseVisualStyleBackColor = True
        '
        'cmbTotalGroup
        '
        Me.cmbTotalGroup.BackColor = System.Drawing.SystemColors.Window
        Me.cmbTotalGroup.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbTotalGroup.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTotalGroup.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbTotalGroup.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbTotalGroup.Location = New System.Drawing.Point(15, 26)
        Me.cmbTotalGroup.Name = "cmbTotalGroup"
        Me.cmbTotalGroup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbTotalGroup.Size = New System.Drawing.Size(271, 21)
        Me.cmbTotalGroup.TabIndex = 33
        '
        '_Label3_1
        '
        Me._Label3_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label3_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label3_1.Location = New System.Drawing.Point(15, 81)
        Me._Label3_1.Name = "_Label3_1"
        Me._Label3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_1.Size = New System.Drawing.Size(75, 20)
        Me._Label3_1.TabIndex = 35
        Me._Label3_1.Text = "サブタイトル①"
        '
        '_Label3_2
        '
        Me._Label3_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._Label3_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label3_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label3_2.Location = New System.Drawing.Point(15, 105)
        Me._Label3_2.Name = "_Label3_2"
        Me._Label3_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_2.Size = New System.Drawing.Size(75, 20)
        Me._Label3_2.TabIndex = 34
        Me._Label3_2.Text = "サブタイトル②"
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.Frame1)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel5.Location = New System.Drawing.Point(0, 0)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Padding = New System.Windows.Forms.Padding(12, 4, 0, 8)
        Me.Panel5.Size = New System.Drawing.Size(251, 76)
        Me.Panel5.TabIndex = 0
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.cmbMonth)
        Me.Frame1.Controls.Add(Me.NumericUpDownMonth)
        Me.Frame1.Controls.Add(Me.NumericUpDownYear)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Frame1.Location = New System.Drawing.Point(12, 9)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(231, 59)
        Me.Frame1.TabIndex = 37
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "集計月"
        '
        'cmbMonth
        '
        Me.cmbMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMonth.FormattingEnabled = True
        Me.cmbMonth.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbMonth.Location = New System.Drawing.Point(35, 26)
        Me.cmbMonth.MaxDropDownItems = 12
        Me.cmbMonth.Name = "cmbMonth"
        Me.cmbMonth.Size = New System.Drawing.Size(109, 21)
        Me.cmbMonth.TabIndex = 45
        '
        'NumericUpDownMonth
        '
        Me.NumericUpDownMonth.Location = New System.Drawing.Point(98, 26)
        Me.NumericUpDownMonth.Maximum = New Decimal(New Integer() {13, 0, 0, 0})
        Me.NumericUpDownMonth.Name = "NumericUpDownMonth"
        Me.NumericUpDownMonth.Size = New System.Drawing.Size(39, 20)
        Me.NumericUpDownMonth.TabIndex = 44
        Me.NumericUpDownMonth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericUpDownMonth.Value = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumericUpDownMonth.Visible = False
        '
        'NumericUpDownYear
        '
        Me.NumericUpDownYear.Location = New System.Drawing.Point(10, 26)
        Me.NumericUpDownYear.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.NumericUpDownYear.Minimum = New Decimal(New Integer() {1, 0, 0, -2147483648})
        Me.NumericUpDownYear.Name = "NumericUpDownYear"
        Me.NumericUpDownYear.Size = New System.Drawing.Size(60, 20)
        Me.NumericUpDownYear.TabIndex = 43
        Me.NumericUpDownYear.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.NumericUpDownYear.Value = New Decimal(New Integer() {1999, 0, 0, 0})
        Me.NumericUpDownYear.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(145, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(70, 21)
        Me.Label1.TabIndex = 42
        Me.Label1.Text = "分を集計"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(74, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(19, 14)
        Me.Label2.TabIndex = 41
        Me.Label2.Text = "年"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.groupBox4)
        Me.Panel7.Controls.Add(Me.groupBox3)
        Me.Panel7.Controls.Add(Me.groupBox2)
        Me.Panel7.Controls.Add(Me.groupBox1)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel7.Location = New System.Drawing.Point(0, 150)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Size = New System.Drawing.Size(824, 214)
        Me.Panel7.TabIndex = 74
        '
        'groupBox4
        '
        Me.groupBox4.Controls.Add(Me.optTotaleType_10)
        Me.groupBox4.Controls.Add(Me.optTotaleType_9)
        Me.groupBox4.Controls.Add(Me.optTotaleType_11)
        Me.groupBox4.ForeColor = System.Drawing.Color.RoyalBlue
        Me.groupBox4.Location = New System.Drawing.Point(638, 12)
        Me.groupBox4.Name = "groupBox4"
        Me.groupBox4.Size = New System.Drawing.Size(166, 199)
        Me.groupBox4.TabIndex = 82
        Me.groupBox4.TabStop = False
        Me.groupBox4.Text = "GroupBox4"
        '
        'optTotaleType_10
        '
        Me.optTotaleType_10.Appearance = System.Windows.Forms.Appearance.Button
        Me.optTotaleType_10.BackColor = System.Drawing.SystemColors.Control
        Me.optTotaleType_10.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTotaleType_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTotaleType_10.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.optTotaleType_10.Location = New System.Drawing.Point(6, 82)
        Me.optTotaleType_10.Name = "optTotaleType_10"
        Me.optTotaleType_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTotaleType_10.Size = New System.Drawing.Size(149, 48)
        Me.optTotaleType_10.TabIndex = 70
        Me.optTotaleType_10.Text = "Option1"
        Me.optTotaleType_10.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.optTotaleType_10.UseVisualStyleBackColor = False
        '
        'optTotaleType_9
        '
        Me.optTotaleType_9.Appearance = System.Windows.Forms.Appearance.Button
        Me.optTotaleType_9.BackColor = System.Drawing.SystemColors.Control
        Me.optTotaleType_9.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTotaleType_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTotaleType_9.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.optTotaleType_9.Location = New System.Drawing.Point(6, 28)
        Me.optTotaleType_9.Name = "optTotaleType_9"
        Me.optTotaleType_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTotaleType_9.Size = New System.Drawing.Size(149, 48)
        Me.optTotaleType_9.TabIndex = 69
        Me.optTotaleType_9.Text = "Option1"
        Me.optTotaleType_9.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.optTotaleType_9.UseVisualStyleBackColor = False
        '
        'optTotaleType_11
        '
        Me.optTotaleType_11.Appearance = System.Windows.Forms.Appearance.Button
        Me.optTotaleType_11.BackColor = System.Drawing.SystemColors.Control
        Me.optTotaleType_11.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTotaleType_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTotaleType_11.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.optTotaleType_11.Location = New System.Drawing.Point(6, 134)
        Me.optTotaleType_11.Name = "optTotaleType_11"
        Me.optTotaleType_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTotaleType_11.Size = New System.Drawing.Size(149, 48)
        Me.optTotaleType_11.TabIndex = 54
        Me.optTotaleType_11.Text = "Option1"
        Me.optTotaleType_11.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.optTotaleType_11.UseVisualStyleBackColor = False
        '
        'groupBox3
        '
        Me.groupBox3.Controls.Add(Me.optTotaleType_6)
        Me.groupBox3.Controls.Add(Me.optTotaleType_8)
        Me.groupBox3.Controls.Add(Me.optTotaleType_7)
        Me.groupBox3.ForeColor = System.Drawing.Color.RoyalBlue
        Me.groupBox3.Location = New System.Drawing.Point(434, 12)
        Me.groupBox3.Name = "groupBox3"
        Me.groupBox3.Size = New System.Drawing.Size(166, 199)
        Me.groupBox3.TabIndex = 81
        Me.groupBox3.TabStop = False
        Me.groupBox3.Text = "GroupBox3"
        '
        'optTotaleType_6
        '
        Me.optTotaleType_6.Appearance = System.Windows.Forms.Appearance.Button
        Me.optTotaleType_6.BackColor = System.Drawing.SystemColors.Control
        Me.optTotaleType_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTotaleType_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTotaleType_6.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.optTotaleType_6.Location = New System.Drawing.Point(6, 28)
        Me.optTotaleType_6.Name = "optTotaleType_6"
        Me.optTotaleType_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTotaleType_6.Size = New System.Drawing.Size(149, 48)
        Me.optTotaleType_6.TabIndex = 43
        Me.optTotaleType_6.Text = "Option1"
        Me.optTotaleType_6.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.optTotaleType_6.UseVisualStyleBackColor = False
        '
        'optTotaleType_8
        '
        Me.optTotaleType_8.Appearance = System.Windows.Forms.Appearance.Button
        Me.optTotaleType_8.BackColor = System.Drawing.SystemColors.Control
        Me.optTotaleType_8.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTotaleType_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTotaleType_8.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.optTotaleType_8.Location = New System.Drawing.Point(6, 134)
        Me.optTotaleType_8.Name = "optTotaleType_8"
        Me.optTotaleType_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTotaleType_8.Size = New System.Drawing.Size(149, 48)
        Me.optTotaleType_8.TabIndex = 29
        Me.optTotaleType_8.Text = "Option1"
        Me.optTotaleType_8.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.optTotaleType_8.UseVisualStyleBackColor = False
        '
        'optTotaleType_7
        '
        Me.optTotaleType_7.Appearance = System.Windows.Forms.Appearance.Button
        Me.optTotaleType_7.BackColor = System.Drawing.SystemColors.Control
        Me.optTotaleType_7.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTotaleType_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTotaleType_7.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.optTotaleType_7.Location = New System.Drawing.Point(6, 81)
        Me.optTotaleType_7.Name = "optTotaleType_7"
        Me.optTotaleType_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTotaleType_7.Size = New System.Drawing.Size(149, 48)
        Me.optTotaleType_7.TabIndex = 28
        Me.optTotaleType_7.Text = "Option1"
        Me.optTotaleType_7.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.optTotaleType_7.UseVisualStyleBackColor = False
        '
        'groupBox2
        '
        Me.groupBox2.Controls.Add(Me.optTotaleType_5)
        Me.groupBox2.Controls.Add(Me.optTotaleType_4)
        Me.groupBox2.Controls.Add(Me.optTotaleType_3)
        Me.groupBox2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.groupBox2.Location = New System.Drawing.Point(226, 11)
        Me.groupBox2.Name = "groupBox2"
        Me.groupBox2.Size = New System.Drawing.Size(166, 199)
        Me.groupBox2.TabIndex = 80
        Me.groupBox2.TabStop = False
        Me.groupBox2.Text = "GroupBox2"
        '
        'optTotaleType_5
        '
        Me.optTotaleType_5.Appearance = System.Windows.Forms.Appearance.Button
        Me.optTotaleType_5.BackColor = System.Drawing.SystemColors.Control
        Me.optTotaleType_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTotaleType_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTotaleType_5.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.optTotaleType_5.Location = New System.Drawing.Point(6, 134)
        Me.optTotaleType_5.Name = "optTotaleType_5"
        Me.optTotaleType_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTotaleType_5.Size = New System.Drawing.Size(149, 48)
        Me.optTotaleType_5.TabIndex = 5
        Me.optTotaleType_5.Text = "Option1"
        Me.optTotaleType_5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.optTotaleType_5.UseVisualStyleBackColor = False
        '
        'optTotaleType_4
        '
        Me.optTotaleType_4.Appearance = System.Windows.Forms.Appearance.Button
        Me.optTotaleType_4.BackColor = System.Drawing.SystemColors.Control
        Me.optTotaleType_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTotaleType_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTotaleType_4.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.optTotaleType_4.Location = New System.Drawing.Point(6, 81)
        Me.optTotaleType_4.Name = "optTotaleType_4"
        Me.optTotaleType_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTotaleType_4.Size = New System.Drawing.Size(149, 48)
        Me.optTotaleType_4.TabIndex = 4
        Me.optTotaleType_4.Text = "Option1"
        Me.optTotaleType_4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.optTotaleType_4.UseVisualStyleBackColor = False
        '
        'optTotaleType_3
        '
        Me.optTotaleType_3.Appearance = System.Windows.Forms.Appearance.Button
        Me.optTotaleType_3.BackColor = System.Drawing.SystemColors.Control
        Me.optTotaleType_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTotaleType_3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optTotaleType_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTotaleType_3.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.optTotaleType_3.Location = New System.Drawing.Point(6, 28)
        Me.optTotaleType_3.Name = "optTotaleType_3"
        Me.optTotaleType_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTotaleType_3.Size = New System.Drawing.Size(149, 48)
        Me.optTotaleType_3.TabIndex = 2
        Me.optTotaleType_3.Text = "Option1"
        Me.optTotaleType_3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.optTotaleType_3.UseVisualStyleBackColor = False
        '
        'groupBox1
        '
        Me.groupBox1.Controls.Add(Me.optTotaleType_0)
        Me.groupBox1.Controls.Add(Me.optTotaleType_1)
        Me.groupBox1.Controls.Add(Me.optTotaleType_2)
        Me.groupBox1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.groupBox1.Location = New System.Drawing.Point(15, 11)
        Me.groupBox1.Name = "groupBox1"
        Me.groupBox1.Size = New System.Drawing.Size(166, 199)
        Me.groupBox1.TabIndex = 79
        Me.groupBox1.TabStop = False
        Me.groupBox1.Text = "GroupBox"
        '
        'optTotaleType_0
        '
        Me.optTotaleType_0.Appearance = System.Windows.Forms.Appearance.Button
        Me.optTotaleType_0.BackColor = System.Drawing.SystemColors.Control
        Me.optTotaleType_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTotaleType_0.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optTotaleType_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTotaleType_0.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.optTotaleType_0.Location = New System.Drawing.Point(9, 28)
        Me.optTotaleType_0.Name = "optTotaleType_0"
        Me.optTotaleType_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTotaleType_0.Size = New System.Drawing.Size(149, 48)
        Me.optTotaleType_0.TabIndex = 1
        Me.optTotaleType_0.Text = "Option1"
        Me.optTotaleType_0.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.optTotaleType_0.UseVisualStyleBackColor = False
        '
        'optTotaleType_1
        '
        Me.optTotaleType_1.Appearance = System.Windows.Forms.Appearance.Button
        Me.optTotaleType_1.BackColor = System.Drawing.SystemColors.Control
        Me.optTotaleType_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTotaleType_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTotaleType_1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.optTotaleType_1.Location = New System.Drawing.Point(9, 82)
        Me.optTotaleType_1.Name = "optTotaleType_1"
        Me.optTotaleType_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTotaleType_1.Size = New System.Drawing.Size(149, 48)
        Me.optTotaleType_1.TabIndex = 3
        Me.optTotaleType_1.Text = "Option1"
        Me.optTotaleType_1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.optTotaleType_1.UseVisualStyleBackColor = False
        '
        'optTotaleType_2
        '
        Me.optTotaleType_2.Appearance = System.Windows.Forms.Appearance.Button
        Me.optTotaleType_2.BackColor = System.Drawing.SystemColors.Control
        Me.optTotaleType_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTotaleType_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTotaleType_2.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.optTotaleType_2.Location = New System.Drawing.Point(9, 135)
        Me.optTotaleType_2.Name = "optTotaleType_2"
        Me.optTotaleType_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTotaleType_2.Size = New System.Drawing.Size(149, 48)
        Me.optTotaleType_2.TabIndex = 44
        Me.optTotaleType_2.Text = "Option1"
        Me.optTotaleType_2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.optTotaleType_2.UseVisualStyleBackColor = False
        '
        'comExcel
        '
        Me.comExcel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.comExcel.BackColor = System.Drawing.SystemColors.Control
        Me.comExcel.Cursor = System.Windows.Forms.Cursors.Default
        Me.comExcel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.comExcel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comExcel.Image = CType(resources.GetObject("comExcel.Image"), System.Drawing.Image)
        Me.comExcel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comExcel.Location = New System.Drawing.Point(398, 526)
        Me.comExcel.Name = "comExcel"
        Me.comExcel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comExcel.Size = New System.Drawing.Size(127, 49)
        Me.comExcel.TabIndex = 75
        Me.comExcel.Text = "エクセル出力"
        Me.comExcel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comExcel.UseVisualStyleBackColor = False
        '
        'frmRptReady
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(824, 594)
        Me.ControlBox = False
        Me.Controls.Add(Me.comExcel)
        Me.Controls.Add(Me.Panel7)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Frame7)
        Me.Controls.Add(Me.comClose)
        Me.Controls.Add(Me.comPrint)
        Me.Controls.Add(Me.Frame12)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.Fixed3D
        Me.Location = New System.Drawing.Point(3, 21)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmRptReady"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "法人・事業別帳票"
        Me.Frame3.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame6.ResumeLayout(False)
        Me.Frame7.ResumeLayout(False)
        Me.Frame7.PerformLayout()
        CType(Me.TitleMonth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TitleDay, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame12.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Picture1.ResumeLayout(False)
        Me.Picture1.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Frame11.ResumeLayout(False)
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel4.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Panel6.PerformLayout()
        Me.Frame2.ResumeLayout(False)
        Me.PanelSyukei.ResumeLayout(False)
        Me.PanelSyukei.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        CType(Me.NumericUpDownMonth, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDownYear, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel7.ResumeLayout(False)
        Me.groupBox4.ResumeLayout(False)
        Me.groupBox3.ResumeLayout(False)
        Me.groupBox2.ResumeLayout(False)
        Me.groupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
