Partial Class frmEnt_CoData
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEnt_CoData))
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label23 = New System.Windows.Forms.Label()
        Me._Label22_3 = New System.Windows.Forms.Label()
        Me._Label22_0 = New System.Windows.Forms.Label()
        Me._Label22_2 = New System.Windows.Forms.Label()
        Me._Label22_1 = New System.Windows.Forms.Label()
        Me.txtHojinShortName = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtShisetuID = New System.Windows.Forms.TextBox()
        Me.txtHojinName = New System.Windows.Forms.TextBox()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.txtFurigana = New System.Windows.Forms.TextBox()
        Me.txtShisetuName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Picture5 = New System.Windows.Forms.Panel()
        Me.comClose = New System.Windows.Forms.Button()
        Me.comAddNew = New System.Windows.Forms.Button()
        Me.SSTab1 = New System.Windows.Forms.TabControl()
        Me._SSTab1_TabPage0 = New System.Windows.Forms.TabPage()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.txtTel = New System.Windows.Forms.TextBox()
        Me.txtAdd2 = New System.Windows.Forms.TextBox()
        Me.txtAdd1 = New System.Windows.Forms.TextBox()
        Me.txtCityName = New System.Windows.Forms.TextBox()
        Me.txtPostNumber = New System.Windows.Forms.TextBox()
        Me.txtFax = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me._SSTab1_TabPage1 = New System.Windows.Forms.TabPage()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.txtDaihyoPost = New System.Windows.Forms.TextBox()
        Me.txtDaihyoName = New System.Windows.Forms.TextBox()
        Me.txtDaihyoFurigana = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me._SSTab1_TabPage2 = New System.Windows.Forms.TabPage()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.lblFinalDayD = New System.Windows.Forms.Label()
        Me.lblFinalDayM = New System.Windows.Forms.Label()
        Me.lblFirstDayD = New System.Windows.Forms.Label()
        Me.lblFirstDayM = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.udFinalDayD = New System.Windows.Forms.NumericUpDown()
        Me.udFirstDayD = New System.Windows.Forms.NumericUpDown()
        Me.udYearCount = New System.Windows.Forms.NumericUpDown()
        Me.udFinalDayM = New System.Windows.Forms.NumericUpDown()
        Me.udFirstDayM = New System.Windows.Forms.NumericUpDown()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me._SSTab1_TabPage3 = New System.Windows.Forms.TabPage()
        Me.Frame4 = New System.Windows.Forms.Panel()
        Me.Panel7 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Frame8 = New System.Windows.Forms.GroupBox()
        Me.chkKazeiKubun = New System.Windows.Forms.CheckBox()
        Me.optTax_2 = New System.Windows.Forms.RadioButton()
        Me.optTax_1 = New System.Windows.Forms.RadioButton()
        Me.optTax_0 = New System.Windows.Forms.RadioButton()
        Me.Frame9 = New System.Windows.Forms.GroupBox()
        Me.cmbSumKeiriKubun = New System.Windows.Forms.ComboBox()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.optUserOn = New System.Windows.Forms.RadioButton()
        Me.optUserOff = New System.Windows.Forms.RadioButton()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.ButtonMonthUpdate = New System.Windows.Forms.Button()
        Me.optMonthUpdateOn = New System.Windows.Forms.RadioButton()
        Me.optMonthUpdateOff = New System.Windows.Forms.RadioButton()
        Me.Panel6 = New System.Windows.Forms.FlowLayoutPanel()
        Me.Frame6 = New System.Windows.Forms.GroupBox()
        Me._optReportYear_1 = New System.Windows.Forms.RadioButton()
        Me._optReportYear_0 = New System.Windows.Forms.RadioButton()
        Me.Frame7 = New System.Windows.Forms.GroupBox()
        Me._optBankCommitUse_0 = New System.Windows.Forms.RadioButton()
        Me._optBankCommitUse_1 = New System.Windows.Forms.RadioButton()
        Me.Frame10 = New System.Windows.Forms.GroupBox()
        Me.optSen = New System.Windows.Forms.RadioButton()
        Me.optYen = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.optJinendo3 = New System.Windows.Forms.RadioButton()
        Me.optJinendo2 = New System.Windows.Forms.RadioButton()
        Me._SSTab1_TabPage4 = New System.Windows.Forms.TabPage()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.LabelAutoDenDate = New System.Windows.Forms.Label()
        Me._optInputType_1 = New System.Windows.Forms.RadioButton()
        Me._optInputType_0 = New System.Windows.Forms.RadioButton()
        Me.comSearch = New System.Windows.Forms.Button()
        Me.txtCSVDataPath = New System.Windows.Forms.TextBox()
        Me.chkAutoDenpyo = New System.Windows.Forms.CheckBox()
        Me.comUpdate = New System.Windows.Forms.Button()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.Panel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.Picture5.SuspendLayout()
        Me.SSTab1.SuspendLayout()
        Me._SSTab1_TabPage0.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me._SSTab1_TabPage1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me._SSTab1_TabPage2.SuspendLayout()
        Me.Frame3.SuspendLayout()
        CType(Me.udFinalDayD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udFirstDayD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udYearCount, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udFinalDayM, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.udFirstDayM, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._SSTab1_TabPage3.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Panel7.SuspendLayout()
        Me.Frame8.SuspendLayout()
        Me.Frame9.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.Frame7.SuspendLayout()
        Me.Frame10.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me._SSTab1_TabPage4.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.GroupBox1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(8, 4, 8, 4)
        Me.Panel2.Size = New System.Drawing.Size(710, 156)
        Me.Panel2.TabIndex = 59
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel1)
        Me.GroupBox1.Controls.Add(Me.txtHojinShortName)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtShisetuID)
        Me.GroupBox1.Controls.Add(Me.txtHojinName)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.txtFurigana)
        Me.GroupBox1.Controls.Add(Me.txtShisetuName)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label24)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox1.Location = New System.Drawing.Point(8, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(694, 139)
        Me.GroupBox1.TabIndex = 69
        Me.GroupBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Info
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label23)
        Me.Panel1.Controls.Add(Me._Label22_3)
        Me.Panel1.Controls.Add(Me._Label22_0)
        Me.Panel1.Controls.Add(Me._Label22_2)
        Me.Panel1.Controls.Add(Me._Label22_1)
        Me.Panel1.Location = New System.Drawing.Point(362, 12)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(322, 120)
        Me.Panel1.TabIndex = 67
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.SystemColors.Info
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label23.Location = New System.Drawing.Point(7, 90)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(190, 12)
        Me.Label23.TabIndex = 55
        Me.Label23.Text = "入力範囲　（１～９９９）"
        '
        '_Label22_3
        '
        Me._Label22_3.BackColor = System.Drawing.SystemColors.Info
        Me._Label22_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label22_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label22_3.Location = New System.Drawing.Point(7, 70)
        Me._Label22_3.Name = "_Label22_3"
        Me._Label22_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label22_3.Size = New System.Drawing.Size(190, 12)
        Me._Label22_3.TabIndex = 54
        Me._Label22_3.Text = "場合、集計が正しく行われません。"
        '
        '_Label22_0
        '
        Me._Label22_0.BackColor = System.Drawing.SystemColors.Info
        Me._Label22_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label22_0.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label22_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label22_0.Location = New System.Drawing.Point(7, 8)
        Me._Label22_0.Name = "_Label22_0"
        Me._Label22_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label22_0.Size = New System.Drawing.Size(190, 12)
        Me._Label22_0.TabIndex = 51
        Me._Label22_0.Text = "施設ID： "
        '
        '_Label22_2
        '
        Me._Label22_2.BackColor = System.Drawing.SystemColors.Info
        Me._Label22_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label22_2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label22_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label22_2.Location = New System.Drawing.Point(7, 28)
        Me._Label22_2.Name = "_Label22_2"
        Me._Label22_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label22_2.Size = New System.Drawing.Size(190, 12)
        Me._Label22_2.TabIndex = 53
        Me._Label22_2.Text = "本部集計時の施設のインデックス"
        '
        '_Label22_1
        '
        Me._Label22_1.BackColor = System.Drawing.SystemColors.Info
        Me._Label22_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label22_1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label22_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Label22_1.Location = New System.Drawing.Point(7, 48)
        Me._Label22_1.Name = "_Label22_1"
        Me._Label22_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label22_1.Size = New System.Drawing.Size(190, 12)
        Me._Label22_1.TabIndex = 52
        Me._Label22_1.Text = "です。法人内で重複して指定した"
        '
        'txtHojinShortName
        '
        Me.txtHojinShortName.AcceptsReturn = True
        Me.txtHojinShortName.BackColor = System.Drawing.SystemColors.Window
        Me.txtHojinShortName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtHojinShortName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtHojinShortName.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtHojinShortName.Location = New System.Drawing.Point(81, 112)
        Me.txtHojinShortName.MaxLength = 12
        Me.txtHojinShortName.Name = "txtHojinShortName"
        Me.txtHojinShortName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtHojinShortName.Size = New System.Drawing.Size(78, 20)
        Me.txtHojinShortName.TabIndex = 63
        Me.txtHojinShortName.Text = "１２３４５６"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.SystemColors.Control
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(8, 12)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(67, 20)
        Me.Label15.TabIndex = 62
        Me.Label15.Text = "法人名"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 62)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(67, 20)
        Me.Label1.TabIndex = 63
        Me.Label1.Text = "施設名"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtShisetuID
        '
        Me.txtShisetuID.AcceptsReturn = True
        Me.txtShisetuID.BackColor = System.Drawing.SystemColors.Window
        Me.txtShisetuID.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtShisetuID.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtShisetuID.Location = New System.Drawing.Point(81, 37)
        Me.txtShisetuID.MaxLength = 3
        Me.txtShisetuID.Name = "txtShisetuID"
        Me.txtShisetuID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtShisetuID.Size = New System.Drawing.Size(35, 20)
        Me.txtShisetuID.TabIndex = 60
        Me.txtShisetuID.Text = "999"
        Me.txtShisetuID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtHojinName
        '
        Me.txtHojinName.AcceptsReturn = True
        Me.txtHojinName.BackColor = System.Drawing.SystemColors.Window
        Me.txtHojinName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtHojinName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtHojinName.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtHojinName.Location = New System.Drawing.Point(81, 12)
        Me.txtHojinName.MaxLength = 40
        Me.txtHojinName.Name = "txtHojinName"
        Me.txtHojinName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtHojinName.Size = New System.Drawing.Size(235, 20)
        Me.txtHojinName.TabIndex = 59
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.SystemColors.Control
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label21.Location = New System.Drawing.Point(8, 37)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(74, 20)
        Me.Label21.TabIndex = 65
        Me.Label21.Text = "施設ID"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFurigana
        '
        Me.txtFurigana.AcceptsReturn = True
        Me.txtFurigana.BackColor = System.Drawing.SystemColors.Window
        Me.txtFurigana.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFurigana.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFurigana.ImeMode = System.Windows.Forms.ImeMode.Katakana
        Me.txtFurigana.Location = New System.Drawing.Point(81, 87)
        Me.txtFurigana.MaxLength = 40
        Me.txtFurigana.Name = "txtFurigana"
        Me.txtFurigana.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFurigana.Size = New System.Drawing.Size(235, 20)
        Me.txtFurigana.TabIndex = 62
        '
        'txtShisetuName
        '
        Me.txtShisetuName.AcceptsReturn = True
        Me.txtShisetuName.BackColor = System.Drawing.SystemColors.Window
        Me.txtShisetuName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtShisetuName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtShisetuName.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtShisetuName.Location = New System.Drawing.Point(81, 62)
        Me.txtShisetuName.MaxLength = 40
        Me.txtShisetuName.Name = "txtShisetuName"
        Me.txtShisetuName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtShisetuName.Size = New System.Drawing.Size(235, 20)
        Me.txtShisetuName.TabIndex = 61
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 87)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(74, 20)
        Me.Label2.TabIndex = 64
        Me.Label2.Text = "フリガナ"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.SystemColors.Control
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(8, 112)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(73, 20)
        Me.Label24.TabIndex = 68
        Me.Label24.Text = "短縮名称"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.Panel4)
        Me.Panel3.Controls.Add(Me.SSTab1)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 156)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.Panel3.Size = New System.Drawing.Size(710, 373)
        Me.Panel3.TabIndex = 60
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Picture5)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel4.Location = New System.Drawing.Point(562, 0)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Padding = New System.Windows.Forms.Padding(8)
        Me.Panel4.Size = New System.Drawing.Size(140, 373)
        Me.Panel4.TabIndex = 20
        '
        'Picture5
        '
        Me.Picture5.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Picture5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture5.Controls.Add(Me.comClose)
        Me.Picture5.Controls.Add(Me.comAddNew)
        Me.Picture5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Picture5.ForeColor = System.Drawing.SystemColors.ControlDark
        Me.Picture5.Location = New System.Drawing.Point(8, 8)
        Me.Picture5.Name = "Picture5"
        Me.Picture5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture5.Size = New System.Drawing.Size(124, 357)
        Me.Picture5.TabIndex = 19
        Me.Picture5.TabStop = True
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(6, 298)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(106, 42)
        Me.comClose.TabIndex = 16
        Me.comClose.TabStop = False
        Me.comClose.Text = "閉じる"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = True
        '
        'comAddNew
        '
        Me.comAddNew.BackColor = System.Drawing.SystemColors.Control
        Me.comAddNew.Cursor = System.Windows.Forms.Cursors.Default
        Me.comAddNew.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comAddNew.Image = CType(resources.GetObject("comAddNew.Image"), System.Drawing.Image)
        Me.comAddNew.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comAddNew.Location = New System.Drawing.Point(6, 237)
        Me.comAddNew.Name = "comAddNew"
        Me.comAddNew.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comAddNew.Size = New System.Drawing.Size(106, 42)
        Me.comAddNew.TabIndex = 15
        Me.comAddNew.TabStop = False
        Me.comAddNew.Text = "登　録"
        Me.comAddNew.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comAddNew.UseVisualStyleBackColor = True
        '
        'SSTab1
        '
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage0)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage1)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage2)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage3)
        Me.SSTab1.Controls.Add(Me._SSTab1_TabPage4)
        Me.SSTab1.Dock = System.Windows.Forms.DockStyle.Left
        Me.SSTab1.ItemSize = New System.Drawing.Size(100, 18)
        Me.SSTab1.Location = New System.Drawing.Point(8, 0)
        Me.SSTab1.Name = "SSTab1"
        Me.SSTab1.SelectedIndex = 4
        Me.SSTab1.Size = New System.Drawing.Size(548, 373)
        Me.SSTab1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.SSTab1.TabIndex = 19
        '
        '_SSTab1_TabPage0
        '
        Me._SSTab1_TabPage0.Controls.Add(Me.Frame1)
        Me._SSTab1_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage0.Name = "_SSTab1_TabPage0"
        Me._SSTab1_TabPage0.Padding = New System.Windows.Forms.Padding(8)
        Me._SSTab1_TabPage0.Size = New System.Drawing.Size(540, 347)
        Me._SSTab1_TabPage0.TabIndex = 0
        Me._SSTab1_TabPage0.Text = "住所"
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.txtTel)
        Me.Frame1.Controls.Add(Me.txtAdd2)
        Me.Frame1.Controls.Add(Me.txtAdd1)
        Me.Frame1.Controls.Add(Me.txtCityName)
        Me.Frame1.Controls.Add(Me.txtPostNumber)
        Me.Frame1.Controls.Add(Me.txtFax)
        Me.Frame1.Controls.Add(Me.Label7)
        Me.Frame1.Controls.Add(Me.Label6)
        Me.Frame1.Controls.Add(Me.Label5)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.Label8)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(8, 8)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(524, 331)
        Me.Frame1.TabIndex = 18
        Me.Frame1.TabStop = False
        '
        'txtTel
        '
        Me.txtTel.AcceptsReturn = True
        Me.txtTel.BackColor = System.Drawing.SystemColors.Window
        Me.txtTel.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTel.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTel.Location = New System.Drawing.Point(81, 124)
        Me.txtTel.MaxLength = 13
        Me.txtTel.Name = "txtTel"
        Me.txtTel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTel.Size = New System.Drawing.Size(108, 20)
        Me.txtTel.TabIndex = 4
        '
        'txtAdd2
        '
        Me.txtAdd2.AcceptsReturn = True
        Me.txtAdd2.BackColor = System.Drawing.SystemColors.Window
        Me.txtAdd2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAdd2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAdd2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtAdd2.Location = New System.Drawing.Point(81, 98)
        Me.txtAdd2.MaxLength = 40
        Me.txtAdd2.Name = "txtAdd2"
        Me.txtAdd2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAdd2.Size = New System.Drawing.Size(235, 20)
        Me.txtAdd2.TabIndex = 3
        '
        'txtAdd1
        '
        Me.txtAdd1.AcceptsReturn = True
        Me.txtAdd1.BackColor = System.Drawing.SystemColors.Window
        Me.txtAdd1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAdd1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAdd1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtAdd1.Location = New System.Drawing.Point(81, 72)
        Me.txtAdd1.MaxLength = 40
        Me.txtAdd1.Name = "txtAdd1"
        Me.txtAdd1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAdd1.Size = New System.Drawing.Size(235, 20)
        Me.txtAdd1.TabIndex = 2
        '
        'txtCityName
        '
        Me.txtCityName.AcceptsReturn = True
        Me.txtCityName.BackColor = System.Drawing.SystemColors.Window
        Me.txtCityName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCityName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCityName.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtCityName.Location = New System.Drawing.Point(81, 46)
        Me.txtCityName.MaxLength = 8
        Me.txtCityName.Name = "txtCityName"
        Me.txtCityName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCityName.Size = New System.Drawing.Size(85, 20)
        Me.txtCityName.TabIndex = 1
        '
        'txtPostNumber
        '
        Me.txtPostNumber.AcceptsReturn = True
        Me.txtPostNumber.BackColor = System.Drawing.SystemColors.Window
        Me.txtPostNumber.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPostNumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPostNumber.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPostNumber.Location = New System.Drawing.Point(81, 21)
        Me.txtPostNumber.MaxLength = 8
        Me.txtPostNumber.Name = "txtPostNumber"
        Me.txtPostNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPostNumber.Size = New System.Drawing.Size(85, 20)
        Me.txtPostNumber.TabIndex = 0
        '
        'txtFax
        '
        Me.txtFax.AcceptsReturn = True
        Me.txtFax.BackColor = System.Drawing.SystemColors.Window
        Me.txtFax.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFax.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFax.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtFax.Location = New System.Drawing.Point(81, 150)
        Me.txtFax.MaxLength = 13
        Me.txtFax.Name = "txtFax"
        Me.txtFax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFax.Size = New System.Drawing.Size(108, 20)
        Me.txtFax.TabIndex = 5
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(14, 124)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(66, 20)
        Me.Label7.TabIndex = 24
        Me.Label7.Text = "電話番号"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(14, 98)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(66, 20)
        Me.Label6.TabIndex = 23
        Me.Label6.Text = "住所２"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(14, 72)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(61, 20)
        Me.Label5.TabIndex = 22
        Me.Label5.Text = "住所１"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(14, 46)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(66, 20)
        Me.Label4.TabIndex = 21
        Me.Label4.Text = "都道府県"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(14, 21)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(67, 20)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "郵便番号"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(14, 150)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(61, 20)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "FAX番号"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_SSTab1_TabPage1
        '
        Me._SSTab1_TabPage1.Controls.Add(Me.Frame2)
        Me._SSTab1_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage1.Name = "_SSTab1_TabPage1"
        Me._SSTab1_TabPage1.Padding = New System.Windows.Forms.Padding(8)
        Me._SSTab1_TabPage1.Size = New System.Drawing.Size(540, 347)
        Me._SSTab1_TabPage1.TabIndex = 1
        Me._SSTab1_TabPage1.Text = "代表者"
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.txtDaihyoPost)
        Me.Frame2.Controls.Add(Me.txtDaihyoName)
        Me.Frame2.Controls.Add(Me.txtDaihyoFurigana)
        Me.Frame2.Controls.Add(Me.Label9)
        Me.Frame2.Controls.Add(Me.Label10)
        Me.Frame2.Controls.Add(Me.Label11)
        Me.Frame2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(8, 8)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(524, 331)
        Me.Frame2.TabIndex = 25
        Me.Frame2.TabStop = False
        '
        'txtDaihyoPost
        '
        Me.txtDaihyoPost.AcceptsReturn = True
        Me.txtDaihyoPost.BackColor = System.Drawing.SystemColors.Window
        Me.txtDaihyoPost.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDaihyoPost.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDaihyoPost.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtDaihyoPost.Location = New System.Drawing.Point(91, 21)
        Me.txtDaihyoPost.MaxLength = 20
        Me.txtDaihyoPost.Name = "txtDaihyoPost"
        Me.txtDaihyoPost.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDaihyoPost.Size = New System.Drawing.Size(127, 20)
        Me.txtDaihyoPost.TabIndex = 6
        '
        'txtDaihyoName
        '
        Me.txtDaihyoName.AcceptsReturn = True
        Me.txtDaihyoName.BackColor = System.Drawing.SystemColors.Window
        Me.txtDaihyoName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDaihyoName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDaihyoName.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtDaihyoName.Location = New System.Drawing.Point(91, 46)
        Me.txtDaihyoName.MaxLength = 20
        Me.txtDaihyoName.Name = "txtDaihyoName"
        Me.txtDaihyoName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDaihyoName.Size = New System.Drawing.Size(127, 20)
        Me.txtDaihyoName.TabIndex = 7
        '
        'txtDaihyoFurigana
        '
        Me.txtDaihyoFurigana.AcceptsReturn = True
        Me.txtDaihyoFurigana.BackColor = System.Drawing.SystemColors.Window
        Me.txtDaihyoFurigana.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDaihyoFurigana.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDaihyoFurigana.ImeMode = System.Windows.Forms.ImeMode.Katakana
        Me.txtDaihyoFurigana.Location = New System.Drawing.Point(91, 72)
        Me.txtDaihyoFurigana.MaxLength = 20
        Me.txtDaihyoFurigana.Name = "txtDaihyoFurigana"
        Me.txtDaihyoFurigana.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDaihyoFurigana.Size = New System.Drawing.Size(183, 20)
        Me.txtDaihyoFurigana.TabIndex = 8
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(14, 21)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(74, 20)
        Me.Label9.TabIndex = 28
        Me.Label9.Text = "代表者役職"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(14, 46)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(74, 20)
        Me.Label10.TabIndex = 27
        Me.Label10.Text = "代表者名"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(14, 72)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(74, 20)
        Me.Label11.TabIndex = 26
        Me.Label11.Text = "フリガナ"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_SSTab1_TabPage2
        '
        Me._SSTab1_TabPage2.Controls.Add(Me.Frame3)
        Me._SSTab1_TabPage2.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage2.Name = "_SSTab1_TabPage2"
        Me._SSTab1_TabPage2.Padding = New System.Windows.Forms.Padding(8)
        Me._SSTab1_TabPage2.Size = New System.Drawing.Size(540, 347)
        Me._SSTab1_TabPage2.TabIndex = 2
        Me._SSTab1_TabPage2.Text = "期首/期末"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.lblFinalDayD)
        Me.Frame3.Controls.Add(Me.lblFinalDayM)
        Me.Frame3.Controls.Add(Me.lblFirstDayD)
        Me.Frame3.Controls.Add(Me.lblFirstDayM)
        Me.Frame3.Controls.Add(Me.Label19)
        Me.Frame3.Controls.Add(Me.Label18)
        Me.Frame3.Controls.Add(Me.Label17)
        Me.Frame3.Controls.Add(Me.Label16)
        Me.Frame3.Controls.Add(Me.udFinalDayD)
        Me.Frame3.Controls.Add(Me.udFirstDayD)
        Me.Frame3.Controls.Add(Me.udYearCount)
        Me.Frame3.Controls.Add(Me.udFinalDayM)
        Me.Frame3.Controls.Add(Me.udFirstDayM)
        Me.Frame3.Controls.Add(Me.Label12)
        Me.Frame3.Controls.Add(Me.Label13)
        Me.Frame3.Controls.Add(Me.Label14)
        Me.Frame3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame3.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Frame3.Location = New System.Drawing.Point(8, 8)
        Me.Frame3.Margin = New System.Windows.Forms.Padding(2)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(524, 331)
        Me.Frame3.TabIndex = 29
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "期首／期末"
        '
        'lblFinalDayD
        '
        Me.lblFinalDayD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFinalDayD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFinalDayD.Location = New System.Drawing.Point(159, 50)
        Me.lblFinalDayD.Name = "lblFinalDayD"
        Me.lblFinalDayD.Size = New System.Drawing.Size(26, 20)
        Me.lblFinalDayD.TabIndex = 50
        Me.lblFinalDayD.Text = "99"
        Me.lblFinalDayD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFinalDayM
        '
        Me.lblFinalDayM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFinalDayM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFinalDayM.Location = New System.Drawing.Point(90, 50)
        Me.lblFinalDayM.Name = "lblFinalDayM"
        Me.lblFinalDayM.Size = New System.Drawing.Size(26, 20)
        Me.lblFinalDayM.TabIndex = 49
        Me.lblFinalDayM.Text = "99"
        Me.lblFinalDayM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFirstDayD
        '
        Me.lblFirstDayD.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFirstDayD.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFirstDayD.Location = New System.Drawing.Point(159, 22)
        Me.lblFirstDayD.Name = "lblFirstDayD"
        Me.lblFirstDayD.Size = New System.Drawing.Size(26, 20)
        Me.lblFirstDayD.TabIndex = 48
        Me.lblFirstDayD.Text = "99"
        Me.lblFirstDayD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblFirstDayM
        '
        Me.lblFirstDayM.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFirstDayM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFirstDayM.Location = New System.Drawing.Point(90, 22)
        Me.lblFirstDayM.Name = "lblFirstDayM"
        Me.lblFirstDayM.Size = New System.Drawing.Size(26, 20)
        Me.lblFirstDayM.TabIndex = 47
        Me.lblFirstDayM.Text = "99"
        Me.lblFirstDayM.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.SystemColors.Control
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label19.Location = New System.Drawing.Point(190, 56)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(22, 15)
        Me.Label19.TabIndex = 36
        Me.Label19.Text = "日"
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.SystemColors.Control
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label18.Location = New System.Drawing.Point(120, 56)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(22, 15)
        Me.Label18.TabIndex = 35
        Me.Label18.Text = "月"
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.SystemColors.Control
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label17.Location = New System.Drawing.Point(190, 28)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(22, 15)
        Me.Label17.TabIndex = 34
        Me.Label17.Text = "日"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.SystemColors.Control
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(120, 28)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(22, 15)
        Me.Label16.TabIndex = 33
        Me.Label16.Text = "月"
        '
        'udFinalDayD
        '
        Me.udFinalDayD.Location = New System.Drawing.Point(159, 50)
        Me.udFinalDayD.Maximum = New Decimal(New Integer() {31, 0, 0, 0})
        Me.udFinalDayD.Name = "udFinalDayD"
        Me.udFinalDayD.Size = New System.Drawing.Size(44, 20)
        Me.udFinalDayD.TabIndex = 41
        Me.udFinalDayD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.udFinalDayD.Value = New Decimal(New Integer() {31, 0, 0, 0})
        Me.udFinalDayD.Visible = False
        '
        'udFirstDayD
        '
        Me.udFirstDayD.Location = New System.Drawing.Point(159, 22)
        Me.udFirstDayD.Maximum = New Decimal(New Integer() {31, 0, 0, 0})
        Me.udFirstDayD.Name = "udFirstDayD"
        Me.udFirstDayD.Size = New System.Drawing.Size(44, 20)
        Me.udFirstDayD.TabIndex = 40
        Me.udFirstDayD.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.udFirstDayD.Value = New Decimal(New Integer() {31, 0, 0, 0})
        Me.udFirstDayD.Visible = False
        '
        'udYearCount
        '
        Me.udYearCount.Location = New System.Drawing.Point(90, 99)
        Me.udYearCount.Name = "udYearCount"
        Me.udYearCount.Size = New System.Drawing.Size(44, 20)
        Me.udYearCount.TabIndex = 39
        Me.udYearCount.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.udYearCount.Value = New Decimal(New Integer() {99, 0, 0, 0})
        Me.udYearCount.Visible = False
        '
        'udFinalDayM
        '
        Me.udFinalDayM.Location = New System.Drawing.Point(90, 50)
        Me.udFinalDayM.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.udFinalDayM.Name = "udFinalDayM"
        Me.udFinalDayM.Size = New System.Drawing.Size(44, 20)
        Me.udFinalDayM.TabIndex = 38
        Me.udFinalDayM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.udFinalDayM.Value = New Decimal(New Integer() {12, 0, 0, 0})
        Me.udFinalDayM.Visible = False
        '
        'udFirstDayM
        '
        Me.udFirstDayM.Location = New System.Drawing.Point(90, 22)
        Me.udFirstDayM.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.udFirstDayM.Name = "udFirstDayM"
        Me.udFirstDayM.Size = New System.Drawing.Size(44, 20)
        Me.udFirstDayM.TabIndex = 37
        Me.udFirstDayM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.udFirstDayM.Value = New Decimal(New Integer() {12, 0, 0, 0})
        Me.udFirstDayM.Visible = False
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.SystemColors.Control
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(14, 21)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(92, 22)
        Me.Label12.TabIndex = 32
        Me.Label12.Text = "期首日付"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(14, 49)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(92, 22)
        Me.Label13.TabIndex = 31
        Me.Label13.Text = "期末日付"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.SystemColors.Control
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(14, 98)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(92, 22)
        Me.Label14.TabIndex = 30
        Me.Label14.Text = "年度数"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label14.Visible = False
        '
        '_SSTab1_TabPage3
        '
        Me._SSTab1_TabPage3.Controls.Add(Me.Frame4)
        Me._SSTab1_TabPage3.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage3.Name = "_SSTab1_TabPage3"
        Me._SSTab1_TabPage3.Padding = New System.Windows.Forms.Padding(12, 4, 12, 4)
        Me._SSTab1_TabPage3.Size = New System.Drawing.Size(540, 347)
        Me._SSTab1_TabPage3.TabIndex = 3
        Me._SSTab1_TabPage3.Text = "設　定"
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.Panel7)
        Me.Frame4.Controls.Add(Me.Panel6)
        Me.Frame4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(12, 4)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(516, 339)
        Me.Frame4.TabIndex = 42
        '
        'Panel7
        '
        Me.Panel7.Controls.Add(Me.Frame8)
        Me.Panel7.Controls.Add(Me.Frame9)
        Me.Panel7.Controls.Add(Me.GroupBox3)
        Me.Panel7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel7.Location = New System.Drawing.Point(253, 0)
        Me.Panel7.Name = "Panel7"
        Me.Panel7.Padding = New System.Windows.Forms.Padding(4)
        Me.Panel7.Size = New System.Drawing.Size(263, 339)
        Me.Panel7.TabIndex = 86
        '
        'Frame8
        '
        Me.Frame8.BackColor = System.Drawing.SystemColors.Control
        Me.Frame8.Controls.Add(Me.chkKazeiKubun)
        Me.Frame8.Controls.Add(Me.optTax_2)
        Me.Frame8.Controls.Add(Me.optTax_1)
        Me.Frame8.Controls.Add(Me.optTax_0)
        Me.Frame8.Dock = System.Windows.Forms.DockStyle.Top
        Me.Frame8.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Frame8.Location = New System.Drawing.Point(7, 7)
        Me.Frame8.Name = "Frame8"
        Me.Frame8.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame8.Size = New System.Drawing.Size(249, 108)
        Me.Frame8.TabIndex = 71
        Me.Frame8.TabStop = False
        Me.Frame8.Text = "税区分（消費税）"
        '
        'chkKazeiKubun
        '
        Me.chkKazeiKubun.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkKazeiKubun.Location = New System.Drawing.Point(40, 60)
        Me.chkKazeiKubun.Name = "chkKazeiKubun"
        Me.chkKazeiKubun.Size = New System.Drawing.Size(131, 23)
        Me.chkKazeiKubun.TabIndex = 75
        Me.chkKazeiKubun.Text = "課税区分を使う"
        Me.chkKazeiKubun.UseVisualStyleBackColor = True
        '
        'optTax_2
        '
        Me.optTax_2.BackColor = System.Drawing.SystemColors.Control
        Me.optTax_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTax_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTax_2.Location = New System.Drawing.Point(21, 84)
        Me.optTax_2.Name = "optTax_2"
        Me.optTax_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTax_2.Size = New System.Drawing.Size(90, 18)
        Me.optTax_2.TabIndex = 74
        Me.optTax_2.TabStop = True
        Me.optTax_2.Text = "簡易課税"
        Me.optTax_2.UseVisualStyleBackColor = False
        '
        'optTax_1
        '
        Me.optTax_1.BackColor = System.Drawing.SystemColors.Control
        Me.optTax_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTax_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTax_1.Location = New System.Drawing.Point(21, 40)
        Me.optTax_1.Name = "optTax_1"
        Me.optTax_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTax_1.Size = New System.Drawing.Size(90, 18)
        Me.optTax_1.TabIndex = 73
        Me.optTax_1.TabStop = True
        Me.optTax_1.Text = "本則課税"
        Me.optTax_1.UseVisualStyleBackColor = False
        '
        'optTax_0
        '
        Me.optTax_0.BackColor = System.Drawing.SystemColors.Control
        Me.optTax_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTax_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optTax_0.Location = New System.Drawing.Point(22, 16)
        Me.optTax_0.Name = "optTax_0"
        Me.optTax_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTax_0.Size = New System.Drawing.Size(90, 18)
        Me.optTax_0.TabIndex = 72
        Me.optTax_0.TabStop = True
        Me.optTax_0.Text = "消費税なし"
        Me.optTax_0.UseVisualStyleBackColor = False
        '
        'Frame9
        '
        Me.Frame9.BackColor = System.Drawing.SystemColors.Control
        Me.Frame9.Controls.Add(Me.cmbSumKeiriKubun)
        Me.Frame9.Controls.Add(Me.Label22)
        Me.Frame9.Controls.Add(Me.optUserOn)
        Me.Frame9.Controls.Add(Me.optUserOff)
        Me.Frame9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Frame9.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Frame9.Location = New System.Drawing.Point(7, 121)
        Me.Frame9.Name = "Frame9"
        Me.Frame9.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame9.Size = New System.Drawing.Size(249, 112)
        Me.Frame9.TabIndex = 81
        Me.Frame9.TabStop = False
        Me.Frame9.Text = "未払一括入力"
        '
        'cmbSumKeiriKubun
        '
        Me.cmbSumKeiriKubun.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSumKeiriKubun.FormattingEnabled = True
        Me.cmbSumKeiriKubun.Location = New System.Drawing.Point(40, 86)
        Me.cmbSumKeiriKubun.Name = "cmbSumKeiriKubun"
        Me.cmbSumKeiriKubun.Size = New System.Drawing.Size(181, 21)
        Me.cmbSumKeiriKubun.TabIndex = 71
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label22.Location = New System.Drawing.Point(37, 70)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(100, 13)
        Me.Label22.TabIndex = 70
        Me.Label22.Text = "集計サービス区分"
        '
        'optUserOn
        '
        Me.optUserOn.BackColor = System.Drawing.SystemColors.Control
        Me.optUserOn.Cursor = System.Windows.Forms.Cursors.Default
        Me.optUserOn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optUserOn.Location = New System.Drawing.Point(22, 45)
        Me.optUserOn.Name = "optUserOn"
        Me.optUserOn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optUserOn.Size = New System.Drawing.Size(134, 18)
        Me.optUserOn.TabIndex = 69
        Me.optUserOn.TabStop = True
        Me.optUserOn.Text = "使用する"
        Me.optUserOn.UseVisualStyleBackColor = False
        '
        'optUserOff
        '
        Me.optUserOff.BackColor = System.Drawing.SystemColors.Control
        Me.optUserOff.Cursor = System.Windows.Forms.Cursors.Default
        Me.optUserOff.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optUserOff.Location = New System.Drawing.Point(22, 21)
        Me.optUserOff.Name = "optUserOff"
        Me.optUserOff.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optUserOff.Size = New System.Drawing.Size(134, 18)
        Me.optUserOff.TabIndex = 68
        Me.optUserOff.TabStop = True
        Me.optUserOff.Text = "使用しない"
        Me.optUserOff.UseVisualStyleBackColor = False
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.ButtonMonthUpdate)
        Me.GroupBox3.Controls.Add(Me.optMonthUpdateOn)
        Me.GroupBox3.Controls.Add(Me.optMonthUpdateOff)
        Me.GroupBox3.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox3.ForeColor = System.Drawing.Color.DodgerBlue
        Me.GroupBox3.Location = New System.Drawing.Point(7, 239)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(249, 112)
        Me.GroupBox3.TabIndex = 84
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "一括月次更新"
        '
        'ButtonMonthUpdate
        '
        Me.ButtonMonthUpdate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonMonthUpdate.Location = New System.Drawing.Point(40, 67)
        Me.ButtonMonthUpdate.Name = "ButtonMonthUpdate"
        Me.ButtonMonthUpdate.Size = New System.Drawing.Size(180, 29)
        Me.ButtonMonthUpdate.TabIndex = 73
        Me.ButtonMonthUpdate.Text = "一括月次更新設定"
        Me.ButtonMonthUpdate.UseVisualStyleBackColor = True
        '
        'optMonthUpdateOn
        '
        Me.optMonthUpdateOn.BackColor = System.Drawing.SystemColors.Control
        Me.optMonthUpdateOn.Cursor = System.Windows.Forms.Cursors.Default
        Me.optMonthUpdateOn.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMonthUpdateOn.Location = New System.Drawing.Point(21, 43)
        Me.optMonthUpdateOn.Name = "optMonthUpdateOn"
        Me.optMonthUpdateOn.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optMonthUpdateOn.Size = New System.Drawing.Size(134, 18)
        Me.optMonthUpdateOn.TabIndex = 72
        Me.optMonthUpdateOn.TabStop = True
        Me.optMonthUpdateOn.Text = "使用する"
        Me.optMonthUpdateOn.UseVisualStyleBackColor = False
        '
        'optMonthUpdateOff
        '
        Me.optMonthUpdateOff.BackColor = System.Drawing.SystemColors.Control
        Me.optMonthUpdateOff.Cursor = System.Windows.Forms.Cursors.Default
        Me.optMonthUpdateOff.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optMonthUpdateOff.Location = New System.Drawing.Point(21, 19)
        Me.optMonthUpdateOff.Name = "optMonthUpdateOff"
        Me.optMonthUpdateOff.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optMonthUpdateOff.Size = New System.Drawing.Size(134, 18)
        Me.optMonthUpdateOff.TabIndex = 69
        Me.optMonthUpdateOff.TabStop = True
        Me.optMonthUpdateOff.Text = "使用しない"
        Me.optMonthUpdateOff.UseVisualStyleBackColor = False
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Frame6)
        Me.Panel6.Controls.Add(Me.Frame7)
        Me.Panel6.Controls.Add(Me.Frame10)
        Me.Panel6.Controls.Add(Me.GroupBox2)
        Me.Panel6.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel6.Location = New System.Drawing.Point(0, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Padding = New System.Windows.Forms.Padding(4)
        Me.Panel6.Size = New System.Drawing.Size(253, 339)
        Me.Panel6.TabIndex = 85
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame6.Controls.Add(Me._optReportYear_1)
        Me.Frame6.Controls.Add(Me._optReportYear_0)
        Me.Frame6.Dock = System.Windows.Forms.DockStyle.Top
        Me.Frame6.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Frame6.Location = New System.Drawing.Point(7, 7)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(251, 63)
        Me.Frame6.TabIndex = 59
        Me.Frame6.TabStop = False
        Me.Frame6.Text = "帳票の年月"
        '
        '_optReportYear_1
        '
        Me._optReportYear_1.BackColor = System.Drawing.SystemColors.Control
        Me._optReportYear_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optReportYear_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optReportYear_1.Location = New System.Drawing.Point(23, 40)
        Me._optReportYear_1.Name = "_optReportYear_1"
        Me._optReportYear_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optReportYear_1.Size = New System.Drawing.Size(134, 18)
        Me._optReportYear_1.TabIndex = 69
        Me._optReportYear_1.TabStop = True
        Me._optReportYear_1.Text = "西暦"
        Me._optReportYear_1.UseVisualStyleBackColor = False
        '
        '_optReportYear_0
        '
        Me._optReportYear_0.BackColor = System.Drawing.SystemColors.Control
        Me._optReportYear_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optReportYear_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optReportYear_0.Location = New System.Drawing.Point(23, 16)
        Me._optReportYear_0.Name = "_optReportYear_0"
        Me._optReportYear_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optReportYear_0.Size = New System.Drawing.Size(134, 18)
        Me._optReportYear_0.TabIndex = 68
        Me._optReportYear_0.TabStop = True
        Me._optReportYear_0.Text = "和暦"
        Me._optReportYear_0.UseVisualStyleBackColor = False
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.SystemColors.Control
        Me.Frame7.Controls.Add(Me._optBankCommitUse_0)
        Me.Frame7.Controls.Add(Me._optBankCommitUse_1)
        Me.Frame7.Dock = System.Windows.Forms.DockStyle.Top
        Me.Frame7.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Frame7.Location = New System.Drawing.Point(7, 76)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(251, 63)
        Me.Frame7.TabIndex = 80
        Me.Frame7.TabStop = False
        Me.Frame7.Text = "銀行振込手数料"
        '
        '_optBankCommitUse_0
        '
        Me._optBankCommitUse_0.BackColor = System.Drawing.SystemColors.Control
        Me._optBankCommitUse_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optBankCommitUse_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optBankCommitUse_0.Location = New System.Drawing.Point(23, 16)
        Me._optBankCommitUse_0.Name = "_optBankCommitUse_0"
        Me._optBankCommitUse_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optBankCommitUse_0.Size = New System.Drawing.Size(134, 18)
        Me._optBankCommitUse_0.TabIndex = 82
        Me._optBankCommitUse_0.TabStop = True
        Me._optBankCommitUse_0.Text = "使用しない"
        Me._optBankCommitUse_0.UseVisualStyleBackColor = False
        '
        '_optBankCommitUse_1
        '
        Me._optBankCommitUse_1.BackColor = System.Drawing.SystemColors.Control
        Me._optBankCommitUse_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optBankCommitUse_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optBankCommitUse_1.Location = New System.Drawing.Point(23, 40)
        Me._optBankCommitUse_1.Name = "_optBankCommitUse_1"
        Me._optBankCommitUse_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optBankCommitUse_1.Size = New System.Drawing.Size(134, 18)
        Me._optBankCommitUse_1.TabIndex = 81
        Me._optBankCommitUse_1.TabStop = True
        Me._optBankCommitUse_1.Text = "使用する"
        Me._optBankCommitUse_1.UseVisualStyleBackColor = False
        '
        'Frame10
        '
        Me.Frame10.BackColor = System.Drawing.SystemColors.Control
        Me.Frame10.Controls.Add(Me.optSen)
        Me.Frame10.Controls.Add(Me.optYen)
        Me.Frame10.Dock = System.Windows.Forms.DockStyle.Top
        Me.Frame10.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Frame10.Location = New System.Drawing.Point(7, 145)
        Me.Frame10.Name = "Frame10"
        Me.Frame10.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame10.Size = New System.Drawing.Size(251, 63)
        Me.Frame10.TabIndex = 82
        Me.Frame10.TabStop = False
        Me.Frame10.Text = "予算金額入力単位"
        '
        'optSen
        '
        Me.optSen.BackColor = System.Drawing.SystemColors.Control
        Me.optSen.Cursor = System.Windows.Forms.Cursors.Default
        Me.optSen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optSen.Location = New System.Drawing.Point(20, 16)
        Me.optSen.Name = "optSen"
        Me.optSen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optSen.Size = New System.Drawing.Size(134, 18)
        Me.optSen.TabIndex = 82
        Me.optSen.TabStop = True
        Me.optSen.Text = "千円単位"
        Me.optSen.UseVisualStyleBackColor = False
        '
        'optYen
        '
        Me.optYen.BackColor = System.Drawing.SystemColors.Control
        Me.optYen.Cursor = System.Windows.Forms.Cursors.Default
        Me.optYen.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optYen.Location = New System.Drawing.Point(20, 40)
        Me.optYen.Name = "optYen"
        Me.optYen.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optYen.Size = New System.Drawing.Size(134, 18)
        Me.optYen.TabIndex = 81
        Me.optYen.TabStop = True
        Me.optYen.Text = "円単位"
        Me.optYen.UseVisualStyleBackColor = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox2.Controls.Add(Me.optJinendo3)
        Me.GroupBox2.Controls.Add(Me.optJinendo2)
        Me.GroupBox2.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBox2.ForeColor = System.Drawing.Color.DodgerBlue
        Me.GroupBox2.Location = New System.Drawing.Point(7, 214)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox2.Size = New System.Drawing.Size(251, 63)
        Me.GroupBox2.TabIndex = 83
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "次年度作成"
        '
        'optJinendo3
        '
        Me.optJinendo3.BackColor = System.Drawing.SystemColors.Control
        Me.optJinendo3.Cursor = System.Windows.Forms.Cursors.Default
        Me.optJinendo3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optJinendo3.Location = New System.Drawing.Point(20, 15)
        Me.optJinendo3.Name = "optJinendo3"
        Me.optJinendo3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optJinendo3.Size = New System.Drawing.Size(170, 18)
        Me.optJinendo3.TabIndex = 82
        Me.optJinendo3.TabStop = True
        Me.optJinendo3.Text = "３月更新時（初期値）"
        Me.optJinendo3.UseVisualStyleBackColor = False
        '
        'optJinendo2
        '
        Me.optJinendo2.BackColor = System.Drawing.SystemColors.Control
        Me.optJinendo2.Cursor = System.Windows.Forms.Cursors.Default
        Me.optJinendo2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optJinendo2.Location = New System.Drawing.Point(20, 40)
        Me.optJinendo2.Name = "optJinendo2"
        Me.optJinendo2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optJinendo2.Size = New System.Drawing.Size(134, 18)
        Me.optJinendo2.TabIndex = 81
        Me.optJinendo2.TabStop = True
        Me.optJinendo2.Text = "２月更新時"
        Me.optJinendo2.UseVisualStyleBackColor = False
        '
        '_SSTab1_TabPage4
        '
        Me._SSTab1_TabPage4.Controls.Add(Me.Frame5)
        Me._SSTab1_TabPage4.Location = New System.Drawing.Point(4, 22)
        Me._SSTab1_TabPage4.Name = "_SSTab1_TabPage4"
        Me._SSTab1_TabPage4.Padding = New System.Windows.Forms.Padding(8)
        Me._SSTab1_TabPage4.Size = New System.Drawing.Size(540, 347)
        Me._SSTab1_TabPage4.TabIndex = 4
        Me._SSTab1_TabPage4.Text = "伝票入力"
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.LabelAutoDenDate)
        Me.Frame5.Controls.Add(Me._optInputType_1)
        Me.Frame5.Controls.Add(Me._optInputType_0)
        Me.Frame5.Controls.Add(Me.comSearch)
        Me.Frame5.Controls.Add(Me.txtCSVDataPath)
        Me.Frame5.Controls.Add(Me.chkAutoDenpyo)
        Me.Frame5.Controls.Add(Me.comUpdate)
        Me.Frame5.Controls.Add(Me.Label20)
        Me.Frame5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame5.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Frame5.Location = New System.Drawing.Point(8, 8)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(524, 331)
        Me.Frame5.TabIndex = 60
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "収支仕訳"
        '
        'LabelAutoDenDate
        '
        Me.LabelAutoDenDate.ForeColor = System.Drawing.Color.Blue
        Me.LabelAutoDenDate.Location = New System.Drawing.Point(110, 112)
        Me.LabelAutoDenDate.Name = "LabelAutoDenDate"
        Me.LabelAutoDenDate.Size = New System.Drawing.Size(300, 18)
        Me.LabelAutoDenDate.TabIndex = 68
        Me.LabelAutoDenDate.Text = "Label25"
        Me.LabelAutoDenDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_optInputType_1
        '
        Me._optInputType_1.BackColor = System.Drawing.SystemColors.Control
        Me._optInputType_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optInputType_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optInputType_1.Location = New System.Drawing.Point(35, 77)
        Me._optInputType_1.Name = "_optInputType_1"
        Me._optInputType_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optInputType_1.Size = New System.Drawing.Size(274, 18)
        Me._optInputType_1.TabIndex = 67
        Me._optInputType_1.TabStop = True
        Me._optInputType_1.Text = "収支科目も使用して伝票入力"
        Me._optInputType_1.UseVisualStyleBackColor = False
        '
        '_optInputType_0
        '
        Me._optInputType_0.BackColor = System.Drawing.SystemColors.Control
        Me._optInputType_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optInputType_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optInputType_0.Location = New System.Drawing.Point(35, 49)
        Me._optInputType_0.Name = "_optInputType_0"
        Me._optInputType_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optInputType_0.Size = New System.Drawing.Size(274, 18)
        Me._optInputType_0.TabIndex = 66
        Me._optInputType_0.TabStop = True
        Me._optInputType_0.Text = "貸借・事業科目のみで伝票入力"
        Me._optInputType_0.UseVisualStyleBackColor = False
        '
        'comSearch
        '
        Me.comSearch.BackColor = System.Drawing.SystemColors.Control
        Me.comSearch.Cursor = System.Windows.Forms.Cursors.Default
        Me.comSearch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comSearch.Location = New System.Drawing.Point(355, 131)
        Me.comSearch.Name = "comSearch"
        Me.comSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comSearch.Size = New System.Drawing.Size(55, 22)
        Me.comSearch.TabIndex = 65
        Me.comSearch.Text = "参照..."
        Me.comSearch.UseVisualStyleBackColor = False
        '
        'txtCSVDataPath
        '
        Me.txtCSVDataPath.AcceptsReturn = True
        Me.txtCSVDataPath.BackColor = System.Drawing.SystemColors.Window
        Me.txtCSVDataPath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCSVDataPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCSVDataPath.Location = New System.Drawing.Point(14, 133)
        Me.txtCSVDataPath.MaxLength = 0
        Me.txtCSVDataPath.Name = "txtCSVDataPath"
        Me.txtCSVDataPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCSVDataPath.Size = New System.Drawing.Size(338, 20)
        Me.txtCSVDataPath.TabIndex = 64
        Me.txtCSVDataPath.Text = "Text1"
        '
        'chkAutoDenpyo
        '
        Me.chkAutoDenpyo.BackColor = System.Drawing.SystemColors.Control
        Me.chkAutoDenpyo.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkAutoDenpyo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkAutoDenpyo.Location = New System.Drawing.Point(14, 28)
        Me.chkAutoDenpyo.Name = "chkAutoDenpyo"
        Me.chkAutoDenpyo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkAutoDenpyo.Size = New System.Drawing.Size(204, 18)
        Me.chkAutoDenpyo.TabIndex = 62
        Me.chkAutoDenpyo.Text = "自動作成を行う"
        Me.chkAutoDenpyo.UseVisualStyleBackColor = False
        '
        'comUpdate
        '
        Me.comUpdate.BackColor = System.Drawing.SystemColors.Control
        Me.comUpdate.Cursor = System.Windows.Forms.Cursors.Default
        Me.comUpdate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comUpdate.Location = New System.Drawing.Point(276, 159)
        Me.comUpdate.Name = "comUpdate"
        Me.comUpdate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comUpdate.Size = New System.Drawing.Size(76, 29)
        Me.comUpdate.TabIndex = 61
        Me.comUpdate.Text = "データ更新"
        Me.comUpdate.UseVisualStyleBackColor = False
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.SystemColors.Control
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label20.Location = New System.Drawing.Point(14, 112)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(102, 18)
        Me.Label20.TabIndex = 63
        Me.Label20.Text = "自動仕訳データ"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel5
        '
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel5.Location = New System.Drawing.Point(0, 529)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(710, 22)
        Me.Panel5.TabIndex = 61
        '
        'frmEnt_CoData
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(710, 551)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.Panel2)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(177, 139)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEnt_CoData"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "自施設名登録"
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.Picture5.ResumeLayout(False)
        Me.SSTab1.ResumeLayout(False)
        Me._SSTab1_TabPage0.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me._SSTab1_TabPage1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me._SSTab1_TabPage2.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        CType(Me.udFinalDayD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udFirstDayD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udYearCount, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udFinalDayM, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.udFirstDayM, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTab1_TabPage3.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.Panel7.ResumeLayout(False)
        Me.Frame8.ResumeLayout(False)
        Me.Frame9.ResumeLayout(False)
        Me.Frame9.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.Frame6.ResumeLayout(False)
        Me.Frame7.ResumeLayout(False)
        Me.Frame10.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me._SSTab1_TabPage4.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame5.PerformLayout()
        Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
