Partial Class frmIpt_Kamoku_Search2
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIpt_Kamoku_Search2))
        Me.PanelTop = New System.Windows.Forms.Panel
        Me.comBack = New System.Windows.Forms.Button
        Me._Label1_9 = New System.Windows.Forms.Label
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.PanelBottom = New System.Windows.Forms.Panel
        Me.PanelSearchText = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.comSearch = New System.Windows.Forms.Button
        Me.txtSearchStr = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.lblSearch = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.panelKana = New System.Windows.Forms.Panel
        Me.Panel1 = New System.Windows.Forms.Panel
        Me._optKana_8 = New System.Windows.Forms.RadioButton
        Me._optKana_7 = New System.Windows.Forms.RadioButton
        Me._optKana_6 = New System.Windows.Forms.RadioButton
        Me._optKana_5 = New System.Windows.Forms.RadioButton
        Me._optKana_4 = New System.Windows.Forms.RadioButton
        Me._optKana_3 = New System.Windows.Forms.RadioButton
        Me._optKana_2 = New System.Windows.Forms.RadioButton
        Me._optKana_1 = New System.Windows.Forms.RadioButton
        Me._optKana_0 = New System.Windows.Forms.RadioButton
        Me._optKana_99 = New System.Windows.Forms.RadioButton
        Me.PanelButton = New System.Windows.Forms.Panel
        Me.comOK = New System.Windows.Forms.Button
        Me.comClose = New System.Windows.Forms.Button
        Me._Label1_7 = New System.Windows.Forms.Label
        Me._Label1_8 = New System.Windows.Forms.Label
        Me.PanelKamokuSelect = New System.Windows.Forms.Panel
        Me.PanelKamokuType_2 = New System.Windows.Forms.Panel
        Me.LabelKamokuType2 = New System.Windows.Forms.Label
        Me.LabelKamokuType1 = New System.Windows.Forms.Label
        Me.LabelKamokuType0 = New System.Windows.Forms.Label
        Me.chkSikinKamoku = New System.Windows.Forms.CheckBox
        Me.optKamokuType_PL = New System.Windows.Forms.RadioButton
        Me.optKamokuType_CF = New System.Windows.Forms.RadioButton
        Me.optKamokuType_BS = New System.Windows.Forms.RadioButton
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.PanelKamokuSyusi = New System.Windows.Forms.Panel
        Me._optSyuusi_7 = New System.Windows.Forms.RadioButton
        Me._optSyuusi_6 = New System.Windows.Forms.RadioButton
        Me._optSyuusi_5 = New System.Windows.Forms.RadioButton
        Me._Frame1_0 = New System.Windows.Forms.GroupBox
        Me._optSyuusi_4 = New System.Windows.Forms.RadioButton
        Me._optSyuusi_3 = New System.Windows.Forms.RadioButton
        Me._optSyuusi_2 = New System.Windows.Forms.RadioButton
        Me._optSyuusi_1 = New System.Windows.Forms.RadioButton
        Me._optSyuusi_0 = New System.Windows.Forms.RadioButton
        Me._Frame1_1 = New System.Windows.Forms.GroupBox
        Me._Frame1_8 = New System.Windows.Forms.GroupBox
        Me._Label3_1 = New System.Windows.Forms.Label
        Me._Label1_13 = New System.Windows.Forms.Label
        Me._Label1_23 = New System.Windows.Forms.Label
        Me._Label1_22 = New System.Windows.Forms.Label
        Me._Label1_21 = New System.Windows.Forms.Label
        Me._Label1_20 = New System.Windows.Forms.Label
        Me._Label1_19 = New System.Windows.Forms.Label
        Me._Label1_18 = New System.Windows.Forms.Label
        Me._lblList_9 = New System.Windows.Forms.Label
        Me._lblList_8 = New System.Windows.Forms.Label
        Me._lblList_7 = New System.Windows.Forms.Label
        Me.PanelKamokuTaisyaku = New System.Windows.Forms.Panel
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me._optTaisyaku_7 = New System.Windows.Forms.RadioButton
        Me._optTaisyaku_6 = New System.Windows.Forms.RadioButton
        Me._optTaisyaku_5 = New System.Windows.Forms.RadioButton
        Me._optTaisyaku_3 = New System.Windows.Forms.RadioButton
        Me._optTaisyaku_4 = New System.Windows.Forms.RadioButton
        Me._optTaisyaku_2 = New System.Windows.Forms.RadioButton
        Me._optTaisyaku_0 = New System.Windows.Forms.RadioButton
        Me._optTaisyaku_1 = New System.Windows.Forms.RadioButton
        Me._Label1_27 = New System.Windows.Forms.Label
        Me._Label1_26 = New System.Windows.Forms.Label
        Me._Label1_25 = New System.Windows.Forms.Label
        Me._Label1_24 = New System.Windows.Forms.Label
        Me._lblList_10 = New System.Windows.Forms.Label
        Me._Label1_17 = New System.Windows.Forms.Label
        Me._Label1_16 = New System.Windows.Forms.Label
        Me._Label1_15 = New System.Windows.Forms.Label
        Me._Label1_14 = New System.Windows.Forms.Label
        Me._lblList_6 = New System.Windows.Forms.Label
        Me._lblList_5 = New System.Windows.Forms.Label
        Me._lblList_4 = New System.Windows.Forms.Label
        Me.PanelKamokuJigyou = New System.Windows.Forms.Panel
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me._optJigyou_5 = New System.Windows.Forms.RadioButton
        Me._optJigyou_4 = New System.Windows.Forms.RadioButton
        Me.Command1 = New System.Windows.Forms.Button
        Me._optJigyou_6 = New System.Windows.Forms.RadioButton
        Me._optJigyou_3 = New System.Windows.Forms.RadioButton
        Me._optJigyou_2 = New System.Windows.Forms.RadioButton
        Me._optJigyou_1 = New System.Windows.Forms.RadioButton
        Me._optJigyou_0 = New System.Windows.Forms.RadioButton
        Me._Label3_0 = New System.Windows.Forms.Label
        Me._Label1_12 = New System.Windows.Forms.Label
        Me._Label1_11 = New System.Windows.Forms.Label
        Me._Label1_10 = New System.Windows.Forms.Label
        Me._Label1_3 = New System.Windows.Forms.Label
        Me._Label1_2 = New System.Windows.Forms.Label
        Me._Label1_1 = New System.Windows.Forms.Label
        Me._Label1_0 = New System.Windows.Forms.Label
        Me._lblList_0 = New System.Windows.Forms.Label
        Me._lblList_1 = New System.Windows.Forms.Label
        Me._lblList_2 = New System.Windows.Forms.Label
        Me._lblList_3 = New System.Windows.Forms.Label
        Me.PanelKamokuList = New System.Windows.Forms.Panel
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.PanelTop.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
        Me.PanelSearchText.SuspendLayout()
        Me.panelKana.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelButton.SuspendLayout()
        Me.PanelKamokuSelect.SuspendLayout()
        Me.PanelKamokuType_2.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.PanelKamokuSyusi.SuspendLayout()
        Me.PanelKamokuTaisyaku.SuspendLayout()
        Me.PanelKamokuJigyou.SuspendLayout()
        Me.PanelKamokuList.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelTop
        '
        Me.PanelTop.BackColor = System.Drawing.SystemColors.Control
        Me.PanelTop.Controls.Add(Me.comBack)
        Me.PanelTop.Controls.Add(Me._Label1_9)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelTop.Size = New System.Drawing.Size(984, 50)
        Me.PanelTop.TabIndex = 66
        Me.PanelTop.Text = "Frame2"
        '
        'comBack
        '
        Me.comBack.BackColor = System.Drawing.SystemColors.Control
        Me.comBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.comBack.Enabled = False
        Me.comBack.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comBack.Image = CType(resources.GetObject("comBack.Image"), System.Drawing.Image)
        Me.comBack.Location = New System.Drawing.Point(12, 6)
        Me.comBack.Name = "comBack"
        Me.comBack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comBack.Size = New System.Drawing.Size(85, 29)
        Me.comBack.TabIndex = 67
        Me.comBack.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comBack.UseVisualStyleBackColor = False
        '
        '_Label1_9
        '
        Me._Label1_9.BackColor = System.Drawing.Color.Transparent
        Me._Label1_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_9.Enabled = False
        Me._Label1_9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_9.ForeColor = System.Drawing.Color.Blue
        Me._Label1_9.Location = New System.Drawing.Point(12, 36)
        Me._Label1_9.Name = "_Label1_9"
        Me._Label1_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_9.Size = New System.Drawing.Size(85, 15)
        Me._Label1_9.TabIndex = 68
        Me._Label1_9.Text = "Backspace"
        Me._Label1_9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageList1.Images.SetKeyName(0, "無題.jpg")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        '
        'PanelBottom
        '
        Me.PanelBottom.Controls.Add(Me.PanelSearchText)
        Me.PanelBottom.Controls.Add(Me.panelKana)
        Me.PanelBottom.Controls.Add(Me.PanelButton)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.Location = New System.Drawing.Point(0, 597)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(984, 73)
        Me.PanelBottom.TabIndex = 104
        '
        'PanelSearchText
        '
        Me.PanelSearchText.BackColor = System.Drawing.SystemColors.Control
        Me.PanelSearchText.Controls.Add(Me.Label1)
        Me.PanelSearchText.Controls.Add(Me.comSearch)
        Me.PanelSearchText.Controls.Add(Me.txtSearchStr)
        Me.PanelSearchText.Controls.Add(Me.Label4)
        Me.PanelSearchText.Controls.Add(Me.lblSearch)
        Me.PanelSearchText.Controls.Add(Me.Label2)
        Me.PanelSearchText.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelSearchText.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelSearchText.Location = New System.Drawing.Point(442, 0)
        Me.PanelSearchText.Name = "PanelSearchText"
        Me.PanelSearchText.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelSearchText.Size = New System.Drawing.Size(388, 73)
        Me.PanelSearchText.TabIndex = 102
        Me.PanelSearchText.Text = "Frame4"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(287, 52)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(92, 15)
        Me.Label1.TabIndex = 105
        Me.Label1.Text = "F12"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'comSearch
        '
        Me.comSearch.BackColor = System.Drawing.SystemColors.Control
        Me.comSearch.Cursor = System.Windows.Forms.Cursors.Default
        Me.comSearch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comSearch.Image = CType(resources.GetObject("comSearch.Image"), System.Drawing.Image)
        Me.comSearch.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comSearch.Location = New System.Drawing.Point(287, 8)
        Me.comSearch.Name = "comSearch"
        Me.comSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comSearch.Size = New System.Drawing.Size(92, 42)
        Me.comSearch.TabIndex = 101
        Me.comSearch.Text = "検　索"
        Me.comSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comSearch.UseVisualStyleBackColor = False
        '
        'txtSearchStr
        '
        Me.txtSearchStr.AcceptsReturn = True
        Me.txtSearchStr.BackColor = System.Drawing.SystemColors.Window
        Me.txtSearchStr.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSearchStr.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSearchStr.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtSearchStr.Location = New System.Drawing.Point(112, 8)
        Me.txtSearchStr.MaxLength = 0
        Me.txtSearchStr.Name = "txtSearchStr"
        Me.txtSearchStr.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSearchStr.Size = New System.Drawing.Size(167, 19)
        Me.txtSearchStr.TabIndex = 100
        Me.txtSearchStr.Text = "Text1"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(280, 35)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(92, 15)
        Me.Label4.TabIndex = 104
        Me.Label4.Text = "F12"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label4.Visible = False
        '
        'lblSearch
        '
        Me.lblSearch.BackColor = System.Drawing.SystemColors.Control
        Me.lblSearch.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSearch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSearch.Location = New System.Drawing.Point(7, 35)
        Me.lblSearch.Name = "lblSearch"
        Me.lblSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSearch.Size = New System.Drawing.Size(274, 30)
        Me.lblSearch.TabIndex = 103
        Me.lblSearch.Text = "Label4"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(7, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(106, 19)
        Me.Label2.TabIndex = 102
        Me.Label2.Text = "検索文字列"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'panelKana
        '
        Me.panelKana.BackColor = System.Drawing.SystemColors.Control
        Me.panelKana.Controls.Add(Me.Panel1)
        Me.panelKana.Dock = System.Windows.Forms.DockStyle.Left
        Me.panelKana.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panelKana.Location = New System.Drawing.Point(0, 0)
        Me.panelKana.Name = "panelKana"
        Me.panelKana.Padding = New System.Windows.Forms.Padding(8, 8, 0, 0)
        Me.panelKana.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.panelKana.Size = New System.Drawing.Size(442, 73)
        Me.panelKana.TabIndex = 100
        Me.panelKana.Text = "Frame4"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me._optKana_8)
        Me.Panel1.Controls.Add(Me._optKana_7)
        Me.Panel1.Controls.Add(Me._optKana_6)
        Me.Panel1.Controls.Add(Me._optKana_5)
        Me.Panel1.Controls.Add(Me._optKana_4)
        Me.Panel1.Controls.Add(Me._optKana_3)
        Me.Panel1.Controls.Add(Me._optKana_2)
        Me.Panel1.Controls.Add(Me._optKana_1)
        Me.Panel1.Controls.Add(Me._optKana_0)
        Me.Panel1.Controls.Add(Me._optKana_99)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(8, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(434, 26)
        Me.Panel1.TabIndex = 85
        '
        '_optKana_8
        '
        Me._optKana_8.Appearance = System.Windows.Forms.Appearance.Button
        Me._optKana_8.BackColor = System.Drawing.SystemColors.Control
        Me._optKana_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKana_8.Dock = System.Windows.Forms.DockStyle.Left
        Me._optKana_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKana_8.Location = New System.Drawing.Point(387, 0)
        Me._optKana_8.Name = "_optKana_8"
        Me._optKana_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKana_8.Size = New System.Drawing.Size(43, 26)
        Me._optKana_8.TabIndex = 103
        Me._optKana_8.TabStop = True
        Me._optKana_8.Tag = "8"
        Me._optKana_8.Text = "ら・わ"
        Me._optKana_8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optKana_8.UseVisualStyleBackColor = False
        '
        '_optKana_7
        '
        Me._optKana_7.Appearance = System.Windows.Forms.Appearance.Button
        Me._optKana_7.BackColor = System.Drawing.SystemColors.Control
        Me._optKana_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKana_7.Dock = System.Windows.Forms.DockStyle.Left
        Me._optKana_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKana_7.Location = New System.Drawing.Point(344, 0)
        Me._optKana_7.Name = "_optKana_7"
        Me._optKana_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKana_7.Size = New System.Drawing.Size(43, 26)
        Me._optKana_7.TabIndex = 102
        Me._optKana_7.TabStop = True
        Me._optKana_7.Tag = "7"
        Me._optKana_7.Text = "や"
        Me._optKana_7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optKana_7.UseVisualStyleBackColor = False
        '
        '_optKana_6
        '
        Me._optKana_6.Appearance = System.Windows.Forms.Appearance.Button
        Me._optKana_6.BackColor = System.Drawing.SystemColors.Control
        Me._optKana_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKana_6.Dock = System.Windows.Forms.DockStyle.Left
        Me._optKana_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKana_6.Location = New System.Drawing.Point(301, 0)
        Me._optKana_6.Name = "_optKana_6"
        Me._optKana_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKana_6.Size = New System.Drawing.Size(43, 26)
        Me._optKana_6.TabIndex = 101
        Me._optKana_6.TabStop = True
        Me._optKana_6.Tag = "6"
        Me._optKana_6.Text = "ま"
        Me._optKana_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optKana_6.UseVisualStyleBackColor = False
        '
        '_optKana_5
        '
        Me._optKana_5.Appearance = System.Windows.Forms.Appearance.Button
        Me._optKana_5.BackColor = System.Drawing.SystemColors.Control
        Me._optKana_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKana_5.Dock = System.Windows.Forms.DockStyle.Left
        Me._optKana_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKana_5.Location = New System.Drawing.Point(258, 0)
        Me._optKana_5.Name = "_optKana_5"
        Me._optKana_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKana_5.Size = New System.Drawing.Size(43, 26)
        Me._optKana_5.TabIndex = 100
        Me._optKana_5.TabStop = True
        Me._optKana_5.Tag = "5"
        Me._optKana_5.Text = "は"
        Me._optKana_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optKana_5.UseVisualStyleBackColor = False
        '
        '_optKana_4
        '
        Me._optKana_4.Appearance = System.Windows.Forms.Appearance.Button
        Me._optKana_4.BackColor = System.Drawing.SystemColors.Control
        Me._optKana_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKana_4.Dock = System.Windows.Forms.DockStyle.Left
        Me._optKana_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKana_4.Location = New System.Drawing.Point(215, 0)
        Me._optKana_4.Name = "_optKana_4"
        Me._optKana_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKana_4.Size = New System.Drawing.Size(43, 26)
        Me._optKana_4.TabIndex = 99
        Me._optKana_4.TabStop = True
        Me._optKana_4.Tag = "4"
        Me._optKana_4.Text = "な"
        Me._optKana_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optKana_4.UseVisualStyleBackColor = False
        '
        '_optKana_3
        '
        Me._optKana_3.Appearance = System.Windows.Forms.Appearance.Button
        Me._optKana_3.BackColor = System.Drawing.SystemColors.Control
        Me._optKana_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKana_3.Dock = System.Windows.Forms.DockStyle.Left
        Me._optKana_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKana_3.Location = New System.Drawing.Point(172, 0)
        Me._optKana_3.Name = "_optKana_3"
        Me._optKana_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKana_3.Size = New System.Drawing.Size(43, 26)
        Me._optKana_3.TabIndex = 98
        Me._optKana_3.TabStop = True
        Me._optKana_3.Tag = "3"
        Me._optKana_3.Text = "た"
        Me._optKana_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optKana_3.UseVisualStyleBackColor = False
        '
        '_optKana_2
        '
        Me._optKana_2.Appearance = System.Windows.Forms.Appearance.Button
        Me._optKana_2.BackColor = System.Drawing.SystemColors.Control
        Me._optKana_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKana_2.Dock = System.Windows.Forms.DockStyle.Left
        Me._optKana_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKana_2.Location = New System.Drawing.Point(129, 0)
        Me._optKana_2.Name = "_optKana_2"
        Me._optKana_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKana_2.Size = New System.Drawing.Size(43, 26)
        Me._optKana_2.TabIndex = 97
        Me._optKana_2.TabStop = True
        Me._optKana_2.Tag = "2"
        Me._optKana_2.Text = "さ"
        Me._optKana_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optKana_2.UseVisualStyleBackColor = False
        '
        '_optKana_1
        '
        Me._optKana_1.Appearance = System.Windows.Forms.Appearance.Button
        Me._optKana_1.BackColor = System.Drawing.SystemColors.Control
        Me._optKana_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKana_1.Dock = System.Windows.Forms.DockStyle.Left
        Me._optKana_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKana_1.Location = New System.Drawing.Point(86, 0)
        Me._optKana_1.Name = "_optKana_1"
        Me._optKana_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKana_1.Size = New System.Drawing.Size(43, 26)
        Me._optKana_1.TabIndex = 96
        Me._optKana_1.TabStop = True
        Me._optKana_1.Tag = "1"
        Me._optKana_1.Text = "か"
        Me._optKana_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optKana_1.UseVisualStyleBackColor = False
        '
        '_optKana_0
        '
        Me._optKana_0.Appearance = System.Windows.Forms.Appearance.Button
        Me._optKana_0.BackColor = System.Drawing.SystemColors.Control
        Me._optKana_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKana_0.Dock = System.Windows.Forms.DockStyle.Left
        Me._optKana_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKana_0.Location = New System.Drawing.Point(43, 0)
        Me._optKana_0.Name = "_optKana_0"
        Me._optKana_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKana_0.Size = New System.Drawing.Size(43, 26)
        Me._optKana_0.TabIndex = 95
        Me._optKana_0.TabStop = True
        Me._optKana_0.Tag = "0"
        Me._optKana_0.Text = "あ"
        Me._optKana_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optKana_0.UseVisualStyleBackColor = False
        '
        '_optKana_99
        '
        Me._optKana_99.Appearance = System.Windows.Forms.Appearance.Button
        Me._optKana_99.BackColor = System.Drawing.SystemColors.Control
        Me._optKana_99.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKana_99.Dock = System.Windows.Forms.DockStyle.Left
        Me._optKana_99.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKana_99.Location = New System.Drawing.Point(0, 0)
        Me._optKana_99.Name = "_optKana_99"
        Me._optKana_99.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKana_99.Size = New System.Drawing.Size(43, 26)
        Me._optKana_99.TabIndex = 85
        Me._optKana_99.TabStop = True
        Me._optKana_99.Tag = "99"
        Me._optKana_99.Text = "全て"
        Me._optKana_99.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optKana_99.UseVisualStyleBackColor = False
        '
        'PanelButton
        '
        Me.PanelButton.BackColor = System.Drawing.SystemColors.Control
        Me.PanelButton.Controls.Add(Me.comOK)
        Me.PanelButton.Controls.Add(Me.comClose)
        Me.PanelButton.Controls.Add(Me._Label1_7)
        Me.PanelButton.Controls.Add(Me._Label1_8)
        Me.PanelButton.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelButton.Location = New System.Drawing.Point(717, 0)
        Me.PanelButton.Name = "PanelButton"
        Me.PanelButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelButton.Size = New System.Drawing.Size(267, 73)
        Me.PanelButton.TabIndex = 103
        Me.PanelButton.Text = "Frame3"
        '
        'comOK
        '
        Me.comOK.BackColor = System.Drawing.SystemColors.Control
        Me.comOK.Cursor = System.Windows.Forms.Cursors.Default
        Me.comOK.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comOK.Image = CType(resources.GetObject("comOK.Image"), System.Drawing.Image)
        Me.comOK.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comOK.Location = New System.Drawing.Point(25, 8)
        Me.comOK.Name = "comOK"
        Me.comOK.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comOK.Size = New System.Drawing.Size(106, 42)
        Me.comOK.TabIndex = 71
        Me.comOK.Text = "OK"
        Me.comOK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comOK.UseVisualStyleBackColor = False
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(137, 8)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(106, 42)
        Me.comClose.TabIndex = 70
        Me.comClose.Text = "閉じる"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = False
        '
        '_Label1_7
        '
        Me._Label1_7.BackColor = System.Drawing.Color.Transparent
        Me._Label1_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_7.ForeColor = System.Drawing.Color.Blue
        Me._Label1_7.Location = New System.Drawing.Point(25, 52)
        Me._Label1_7.Name = "_Label1_7"
        Me._Label1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_7.Size = New System.Drawing.Size(106, 15)
        Me._Label1_7.TabIndex = 73
        Me._Label1_7.Text = "Enter"
        Me._Label1_7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_8
        '
        Me._Label1_8.BackColor = System.Drawing.Color.Transparent
        Me._Label1_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_8.ForeColor = System.Drawing.Color.Blue
        Me._Label1_8.Location = New System.Drawing.Point(137, 52)
        Me._Label1_8.Name = "_Label1_8"
        Me._Label1_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_8.Size = New System.Drawing.Size(106, 15)
        Me._Label1_8.TabIndex = 72
        Me._Label1_8.Text = "Esc"
        Me._Label1_8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PanelKamokuSelect
        '
        Me.PanelKamokuSelect.Controls.Add(Me.PanelKamokuType_2)
        Me.PanelKamokuSelect.Controls.Add(Me.Panel2)
        Me.PanelKamokuSelect.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelKamokuSelect.Location = New System.Drawing.Point(0, 381)
        Me.PanelKamokuSelect.Name = "PanelKamokuSelect"
        Me.PanelKamokuSelect.Padding = New System.Windows.Forms.Padding(8, 0, 0, 0)
        Me.PanelKamokuSelect.Size = New System.Drawing.Size(984, 216)
        Me.PanelKamokuSelect.TabIndex = 107
        '
        'PanelKamokuType_2
        '
        Me.PanelKamokuType_2.BackColor = System.Drawing.SystemColors.Control
        Me.PanelKamokuType_2.Controls.Add(Me.LabelKamokuType2)
        Me.PanelKamokuType_2.Controls.Add(Me.LabelKamokuType1)
        Me.PanelKamokuType_2.Controls.Add(Me.LabelKamokuType0)
        Me.PanelKamokuType_2.Controls.Add(Me.chkSikinKamoku)
        Me.PanelKamokuType_2.Controls.Add(Me.optKamokuType_PL)
        Me.PanelKamokuType_2.Controls.Add(Me.optKamokuType_CF)
        Me.PanelKamokuType_2.Controls.Add(Me.optKamokuType_BS)
        Me.PanelKamokuType_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelKamokuType_2.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelKamokuType_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelKamokuType_2.Location = New System.Drawing.Point(688, 0)
        Me.PanelKamokuType_2.Name = "PanelKamokuType_2"
        Me.PanelKamokuType_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelKamokuType_2.Size = New System.Drawing.Size(302, 216)
        Me.PanelKamokuType_2.TabIndex = 38
        Me.PanelKamokuType_2.TabStop = True
        Me.PanelKamokuType_2.Tag = "2"
        '
        'LabelKamokuType2
        '
        Me.LabelKamokuType2.BackColor = System.Drawing.Color.Transparent
        Me.LabelKamokuType2.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelKamokuType2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelKamokuType2.ForeColor = System.Drawing.Color.Blue
        Me.LabelKamokuType2.Location = New System.Drawing.Point(192, 51)
        Me.LabelKamokuType2.Name = "LabelKamokuType2"
        Me.LabelKamokuType2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelKamokuType2.Size = New System.Drawing.Size(85, 15)
        Me.LabelKamokuType2.TabIndex = 7
        Me.LabelKamokuType2.Text = "F11"
        Me.LabelKamokuType2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LabelKamokuType1
        '
        Me.LabelKamokuType1.BackColor = System.Drawing.Color.Transparent
        Me.LabelKamokuType1.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelKamokuType1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelKamokuType1.ForeColor = System.Drawing.Color.Blue
        Me.LabelKamokuType1.Location = New System.Drawing.Point(101, 51)
        Me.LabelKamokuType1.Name = "LabelKamokuType1"
        Me.LabelKamokuType1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelKamokuType1.Size = New System.Drawing.Size(85, 15)
        Me.LabelKamokuType1.TabIndex = 6
        Me.LabelKamokuType1.Text = "F10"
        Me.LabelKamokuType1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'LabelKamokuType0
        '
        Me.LabelKamokuType0.BackColor = System.Drawing.Color.Transparent
        Me.LabelKamokuType0.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelKamokuType0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelKamokuType0.ForeColor = System.Drawing.Color.Blue
        Me.LabelKamokuType0.Location = New System.Drawing.Point(10, 51)
        Me.LabelKamokuType0.Name = "LabelKamokuType0"
        Me.LabelKamokuType0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelKamokuType0.Size = New System.Drawing.Size(85, 15)
        Me.LabelKamokuType0.TabIndex = 5
        Me.LabelKamokuType0.Text = "F9"
        Me.LabelKamokuType0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'chkSikinKamoku
        '
        Me.chkSikinKamoku.BackColor = System.Drawing.SystemColors.Control
        Me.chkSikinKamoku.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkSikinKamoku.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkSikinKamoku.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkSikinKamoku.Location = New System.Drawing.Point(17, 2)
        Me.chkSikinKamoku.Name = "chkSikinKamoku"
        Me.chkSikinKamoku.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkSikinKamoku.Size = New System.Drawing.Size(197, 17)
        Me.chkSikinKamoku.TabIndex = 98
        Me.chkSikinKamoku.Tag = "1"
        Me.chkSikinKamoku.Text = "資金収支科目を使用する"
        Me.chkSikinKamoku.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.chkSikinKamoku.UseVisualStyleBackColor = False
        '
        'optKamokuType_PL
        '
        Me.optKamokuType_PL.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKamokuType_PL.BackColor = System.Drawing.SystemColors.Control
        Me.optKamokuType_PL.Cursor = System.Windows.Forms.Cursors.Default
        Me.optKamokuType_PL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optKamokuType_PL.Location = New System.Drawing.Point(192, 23)
        Me.optKamokuType_PL.Name = "optKamokuType_PL"
        Me.optKamokuType_PL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optKamokuType_PL.Size = New System.Drawing.Size(85, 29)
        Me.optKamokuType_PL.TabIndex = 4
        Me.optKamokuType_PL.Tag = "2"
        Me.optKamokuType_PL.Text = "事業活動"
        Me.optKamokuType_PL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optKamokuType_PL.UseVisualStyleBackColor = False
        '
        'optKamokuType_CF
        '
        Me.optKamokuType_CF.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKamokuType_CF.BackColor = System.Drawing.SystemColors.Control
        Me.optKamokuType_CF.Cursor = System.Windows.Forms.Cursors.Default
        Me.optKamokuType_CF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optKamokuType_CF.Location = New System.Drawing.Point(101, 23)
        Me.optKamokuType_CF.Name = "optKamokuType_CF"
        Me.optKamokuType_CF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optKamokuType_CF.Size = New System.Drawing.Size(85, 29)
        Me.optKamokuType_CF.TabIndex = 3
        Me.optKamokuType_CF.Tag = "1"
        Me.optKamokuType_CF.Text = "資金収支"
        Me.optKamokuType_CF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optKamokuType_CF.UseVisualStyleBackColor = False
        '
        'optKamokuType_BS
        '
        Me.optKamokuType_BS.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKamokuType_BS.BackColor = System.Drawing.SystemColors.Control
        Me.optKamokuType_BS.Cursor = System.Windows.Forms.Cursors.Default
        Me.optKamokuType_BS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optKamokuType_BS.Location = New System.Drawing.Point(10, 23)
        Me.optKamokuType_BS.Name = "optKamokuType_BS"
        Me.optKamokuType_BS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optKamokuType_BS.Size = New System.Drawing.Size(85, 29)
        Me.optKamokuType_BS.TabIndex = 0
        Me.optKamokuType_BS.Tag = "0"
        Me.optKamokuType_BS.Text = "貸借対照"
        Me.optKamokuType_BS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optKamokuType_BS.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.Control
        Me.Panel2.Controls.Add(Me.PanelKamokuSyusi)
        Me.Panel2.Controls.Add(Me.PanelKamokuTaisyaku)
        Me.Panel2.Controls.Add(Me.PanelKamokuJigyou)
        Me.Panel2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Panel2.Location = New System.Drawing.Point(8, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Panel2.Size = New System.Drawing.Size(680, 216)
        Me.Panel2.TabIndex = 37
        Me.Panel2.TabStop = True
        '
        'PanelKamokuSyusi
        '
        Me.PanelKamokuSyusi.BackColor = System.Drawing.SystemColors.Control
        Me.PanelKamokuSyusi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelKamokuSyusi.Controls.Add(Me._optSyuusi_7)
        Me.PanelKamokuSyusi.Controls.Add(Me._optSyuusi_6)
        Me.PanelKamokuSyusi.Controls.Add(Me._optSyuusi_5)
        Me.PanelKamokuSyusi.Controls.Add(Me._Frame1_0)
        Me.PanelKamokuSyusi.Controls.Add(Me._optSyuusi_4)
        Me.PanelKamokuSyusi.Controls.Add(Me._optSyuusi_3)
        Me.PanelKamokuSyusi.Controls.Add(Me._optSyuusi_2)
        Me.PanelKamokuSyusi.Controls.Add(Me._optSyuusi_1)
        Me.PanelKamokuSyusi.Controls.Add(Me._optSyuusi_0)
        Me.PanelKamokuSyusi.Controls.Add(Me._Frame1_1)
        Me.PanelKamokuSyusi.Controls.Add(Me._Frame1_8)
        Me.PanelKamokuSyusi.Controls.Add(Me._Label3_1)
        Me.PanelKamokuSyusi.Controls.Add(Me._Label1_13)
        Me.PanelKamokuSyusi.Controls.Add(Me._Label1_23)
        Me.PanelKamokuSyusi.Controls.Add(Me._Label1_22)
        Me.PanelKamokuSyusi.Controls.Add(Me._Label1_21)
        Me.PanelKamokuSyusi.Controls.Add(Me._Label1_20)
        Me.PanelKamokuSyusi.Controls.Add(Me._Label1_19)
        Me.PanelKamokuSyusi.Controls.Add(Me._Label1_18)
        Me.PanelKamokuSyusi.Controls.Add(Me._lblList_9)
        Me.PanelKamokuSyusi.Controls.Add(Me._lblList_8)
        Me.PanelKamokuSyusi.Controls.Add(Me._lblList_7)
        Me.PanelKamokuSyusi.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelKamokuSyusi.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelKamokuSyusi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelKamokuSyusi.Location = New System.Drawing.Point(0, 144)
        Me.PanelKamokuSyusi.Name = "PanelKamokuSyusi"
        Me.PanelKamokuSyusi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelKamokuSyusi.Size = New System.Drawing.Size(680, 72)
        Me.PanelKamokuSyusi.TabIndex = 89
        Me.PanelKamokuSyusi.TabStop = True
        '
        '_optSyuusi_7
        '
        Me._optSyuusi_7.Appearance = System.Windows.Forms.Appearance.Button
        Me._optSyuusi_7.BackColor = System.Drawing.SystemColors.Control
        Me._optSyuusi_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSyuusi_7.Enabled = False
        Me._optSyuusi_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSyuusi_7.Location = New System.Drawing.Point(588, 21)
        Me._optSyuusi_7.Name = "_optSyuusi_7"
        Me._optSyuusi_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSyuusi_7.Size = New System.Drawing.Size(78, 29)
        Me._optSyuusi_7.TabIndex = 89
        Me._optSyuusi_7.TabStop = True
        Me._optSyuusi_7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optSyuusi_7.UseVisualStyleBackColor = False
        '
        '_optSyuusi_6
        '
        Me._optSyuusi_6.Appearance = System.Windows.Forms.Appearance.Button
        Me._optSyuusi_6.BackColor = System.Drawing.SystemColors.Control
        Me._optSyuusi_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSyuusi_6.Enabled = False
        Me._optSyuusi_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSyuusi_6.Location = New System.Drawing.Point(511, 21)
        Me._optSyuusi_6.Name = "_optSyuusi_6"
        Me._optSyuusi_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSyuusi_6.Size = New System.Drawing.Size(78, 29)
        Me._optSyuusi_6.TabIndex = 88
        Me._optSyuusi_6.TabStop = True
        Me._optSyuusi_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optSyuusi_6.UseVisualStyleBackColor = False
        '
        '_optSyuusi_5
        '
        Me._optSyuusi_5.Appearance = System.Windows.Forms.Appearance.Button
        Me._optSyuusi_5.BackColor = System.Drawing.SystemColors.Control
        Me._optSyuusi_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSyuusi_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSyuusi_5.Location = New System.Drawing.Point(420, 21)
        Me._optSyuusi_5.Name = "_optSyuusi_5"
        Me._optSyuusi_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSyuusi_5.Size = New System.Drawing.Size(78, 29)
        Me._optSyuusi_5.TabIndex = 29
        Me._optSyuusi_5.TabStop = True
        Me._optSyuusi_5.Tag = "5"
        Me._optSyuusi_5.Text = "支出の部"
        Me._optSyuusi_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optSyuusi_5.UseVisualStyleBackColor = False
        '
        '_Frame1_0
        '
        Me._Frame1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Frame1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Frame1_0.Location = New System.Drawing.Point(168, 2)
        Me._Frame1_0.Name = "_Frame1_0"
        Me._Frame1_0.Padding = New System.Windows.Forms.Padding(0)
        Me._Frame1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame1_0.Size = New System.Drawing.Size(2, 60)
        Me._Frame1_0.TabIndex = 59
        Me._Frame1_0.TabStop = False
        '
        '_optSyuusi_4
        '
        Me._optSyuusi_4.Appearance = System.Windows.Forms.Appearance.Button
        Me._optSyuusi_4.BackColor = System.Drawing.SystemColors.Control
        Me._optSyuusi_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSyuusi_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSyuusi_4.Location = New System.Drawing.Point(343, 21)
        Me._optSyuusi_4.Name = "_optSyuusi_4"
        Me._optSyuusi_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSyuusi_4.Size = New System.Drawing.Size(78, 29)
        Me._optSyuusi_4.TabIndex = 28
        Me._optSyuusi_4.TabStop = True
        Me._optSyuusi_4.Tag = "4"
        Me._optSyuusi_4.Text = "収入の部"
        Me._optSyuusi_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optSyuusi_4.UseVisualStyleBackColor = False
        '
        '_optSyuusi_3
        '
        Me._optSyuusi_3.Appearance = System.Windows.Forms.Appearance.Button
        Me._optSyuusi_3.BackColor = System.Drawing.SystemColors.Control
        Me._optSyuusi_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSyuusi_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSyuusi_3.Location = New System.Drawing.Point(252, 21)
        Me._optSyuusi_3.Name = "_optSyuusi_3"
        Me._optSyuusi_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSyuusi_3.Size = New System.Drawing.Size(78, 29)
        Me._optSyuusi_3.TabIndex = 27
        Me._optSyuusi_3.TabStop = True
        Me._optSyuusi_3.Tag = "3"
        Me._optSyuusi_3.Text = "支出の部"
        Me._optSyuusi_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optSyuusi_3.UseVisualStyleBackColor = False
        '
        '_optSyuusi_2
        '
        Me._optSyuusi_2.Appearance = System.Windows.Forms.Appearance.Button
        Me._optSyuusi_2.BackColor = System.Drawing.SystemColors.Control
        Me._optSyuusi_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSyuusi_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSyuusi_2.Location = New System.Drawing.Point(175, 21)
        Me._optSyuusi_2.Name = "_optSyuusi_2"
        Me._optSyuusi_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSyuusi_2.Size = New System.Drawing.Size(78, 29)
        Me._optSyuusi_2.TabIndex = 26
        Me._optSyuusi_2.TabStop = True
        Me._optSyuusi_2.Tag = "2"
        Me._optSyuusi_2.Text = "収入の部"
        Me._optSyuusi_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optSyuusi_2.UseVisualStyleBackColor = False
        '
        '_optSyuusi_1
        '
        Me._optSyuusi_1.Appearance = System.Windows.Forms.Appearance.Button
        Me._optSyuusi_1.BackColor = System.Drawing.SystemColors.Control
        Me._optSyuusi_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSyuusi_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSyuusi_1.Location = New System.Drawing.Point(84, 21)
        Me._optSyuusi_1.Name = "_optSyuusi_1"
        Me._optSyuusi_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSyuusi_1.Size = New System.Drawing.Size(78, 29)
        Me._optSyuusi_1.TabIndex = 25
        Me._optSyuusi_1.TabStop = True
        Me._optSyuusi_1.Tag = "1"
        Me._optSyuusi_1.Text = "支出の部"
        Me._optSyuusi_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optSyuusi_1.UseVisualStyleBackColor = False
        '
        '_optSyuusi_0
        '
        Me._optSyuusi_0.Appearance = System.Windows.Forms.Appearance.Button
        Me._optSyuusi_0.BackColor = System.Drawing.SystemColors.Control
        Me._optSyuusi_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSyuusi_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSyuusi_0.Location = New System.Drawing.Point(7, 21)
        Me._optSyuusi_0.Name = "_optSyuusi_0"
        Me._optSyuusi_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSyuusi_0.Size = New System.Drawing.Size(78, 29)
        Me._optSyuusi_0.TabIndex = 24
        Me._optSyuusi_0.TabStop = True
        Me._optSyuusi_0.Tag = "0"
        Me._optSyuusi_0.Text = "収入の部"
        Me._optSyuusi_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optSyuusi_0.UseVisualStyleBackColor = False
        '
        '_Frame1_1
        '
        Me._Frame1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Frame1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Frame1_1.Location = New System.Drawing.Point(336, 2)
        Me._Frame1_1.Name = "_Frame1_1"
        Me._Frame1_1.Padding = New System.Windows.Forms.Padding(0)
        Me._Frame1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame1_1.Size = New System.Drawing.Size(2, 60)
        Me._Frame1_1.TabIndex = 58
        Me._Frame1_1.TabStop = False
        '
        '_Frame1_8
        '
        Me._Frame1_8.BackColor = System.Drawing.SystemColors.Control
        Me._Frame1_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._Frame1_8.Location = New System.Drawing.Point(504, 2)
        Me._Frame1_8.Name = "_Frame1_8"
        Me._Frame1_8.Padding = New System.Windows.Forms.Padding(0)
        Me._Frame1_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Frame1_8.Size = New System.Drawing.Size(2, 60)
        Me._Frame1_8.TabIndex = 87
        Me._Frame1_8.TabStop = False
        '
        '_Label3_1
        '
        Me._Label3_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_1.ForeColor = System.Drawing.SystemColors.GrayText
        Me._Label3_1.Location = New System.Drawing.Point(588, 49)
        Me._Label3_1.Name = "_Label3_1"
        Me._Label3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_1.Size = New System.Drawing.Size(78, 15)
        Me._Label3_1.TabIndex = 91
        Me._Label3_1.Text = "F8"
        Me._Label3_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_13
        '
        Me._Label1_13.BackColor = System.Drawing.Color.Transparent
        Me._Label1_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_13.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_13.ForeColor = System.Drawing.SystemColors.GrayText
        Me._Label1_13.Location = New System.Drawing.Point(511, 49)
        Me._Label1_13.Name = "_Label1_13"
        Me._Label1_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_13.Size = New System.Drawing.Size(78, 15)
        Me._Label1_13.TabIndex = 90
        Me._Label1_13.Text = "F7"
        Me._Label1_13.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_23
        '
        Me._Label1_23.BackColor = System.Drawing.Color.Transparent
        Me._Label1_23.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_23.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_23.ForeColor = System.Drawing.Color.Blue
        Me._Label1_23.Location = New System.Drawing.Point(420, 49)
        Me._Label1_23.Name = "_Label1_23"
        Me._Label1_23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_23.Size = New System.Drawing.Size(78, 13)
        Me._Label1_23.TabIndex = 35
        Me._Label1_23.Text = "F6"
        Me._Label1_23.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_22
        '
        Me._Label1_22.BackColor = System.Drawing.Color.Transparent
        Me._Label1_22.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_22.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_22.ForeColor = System.Drawing.Color.Blue
        Me._Label1_22.Location = New System.Drawing.Point(343, 49)
        Me._Label1_22.Name = "_Label1_22"
        Me._Label1_22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_22.Size = New System.Drawing.Size(78, 13)
        Me._Label1_22.TabIndex = 34
        Me._Label1_22.Text = "F5"
        Me._Label1_22.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_21
        '
        Me._Label1_21.BackColor = System.Drawing.Color.Transparent
        Me._Label1_21.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_21.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_21.ForeColor = System.Drawing.Color.Blue
        Me._Label1_21.Location = New System.Drawing.Point(252, 49)
        Me._Label1_21.Name = "_Label1_21"
        Me._Label1_21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_21.Size = New System.Drawing.Size(78, 13)
        Me._Label1_21.TabIndex = 33
        Me._Label1_21.Text = "F4"
        Me._Label1_21.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_20
        '
        Me._Label1_20.BackColor = System.Drawing.Color.Transparent
        Me._Label1_20.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_20.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_20.ForeColor = System.Drawing.Color.Blue
        Me._Label1_20.Location = New System.Drawing.Point(175, 49)
        Me._Label1_20.Name = "_Label1_20"
        Me._Label1_20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_20.Size = New System.Drawing.Size(78, 13)
        Me._Label1_20.TabIndex = 32
        Me._Label1_20.Text = "F3"
        Me._Label1_20.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_19
        '
        Me._Label1_19.BackColor = System.Drawing.Color.Transparent
        Me._Label1_19.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_19.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_19.ForeColor = System.Drawing.Color.Blue
        Me._Label1_19.Location = New System.Drawing.Point(84, 49)
        Me._Label1_19.Name = "_Label1_19"
        Me._Label1_19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_19.Size = New System.Drawing.Size(78, 13)
        Me._Label1_19.TabIndex = 31
        Me._Label1_19.Text = "F2"
        Me._Label1_19.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_18
        '
        Me._Label1_18.BackColor = System.Drawing.Color.Transparent
        Me._Label1_18.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_18.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_18.ForeColor = System.Drawing.Color.Blue
        Me._Label1_18.Location = New System.Drawing.Point(7, 49)
        Me._Label1_18.Name = "_Label1_18"
        Me._Label1_18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_18.Size = New System.Drawing.Size(78, 13)
        Me._Label1_18.TabIndex = 30
        Me._Label1_18.Text = "F1"
        Me._Label1_18.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblList_9
        '
        Me._lblList_9.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._lblList_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblList_9.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblList_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblList_9.Location = New System.Drawing.Point(7, 7)
        Me._lblList_9.Name = "_lblList_9"
        Me._lblList_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblList_9.Size = New System.Drawing.Size(155, 15)
        Me._lblList_9.TabIndex = 23
        Me._lblList_9.Text = "事業活動の部"
        Me._lblList_9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblList_8
        '
        Me._lblList_8.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblList_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblList_8.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblList_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblList_8.Location = New System.Drawing.Point(175, 7)
        Me._lblList_8.Name = "_lblList_8"
        Me._lblList_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblList_8.Size = New System.Drawing.Size(155, 15)
        Me._lblList_8.TabIndex = 22
        Me._lblList_8.Text = "施設整備等の部"
        Me._lblList_8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblList_7
        '
        Me._lblList_7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._lblList_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblList_7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblList_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblList_7.Location = New System.Drawing.Point(343, 7)
        Me._lblList_7.Name = "_lblList_7"
        Me._lblList_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblList_7.Size = New System.Drawing.Size(155, 15)
        Me._lblList_7.TabIndex = 21
        Me._lblList_7.Text = "その他活動の部"
        Me._lblList_7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PanelKamokuTaisyaku
        '
        Me.PanelKamokuTaisyaku.BackColor = System.Drawing.SystemColors.Control
        Me.PanelKamokuTaisyaku.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelKamokuTaisyaku.Controls.Add(Me.GroupBox3)
        Me.PanelKamokuTaisyaku.Controls.Add(Me.GroupBox2)
        Me.PanelKamokuTaisyaku.Controls.Add(Me.GroupBox1)
        Me.PanelKamokuTaisyaku.Controls.Add(Me._optTaisyaku_7)
        Me.PanelKamokuTaisyaku.Controls.Add(Me._optTaisyaku_6)
        Me.PanelKamokuTaisyaku.Controls.Add(Me._optTaisyaku_5)
        Me.PanelKamokuTaisyaku.Controls.Add(Me._optTaisyaku_3)
        Me.PanelKamokuTaisyaku.Controls.Add(Me._optTaisyaku_4)
        Me.PanelKamokuTaisyaku.Controls.Add(Me._optTaisyaku_2)
        Me.PanelKamokuTaisyaku.Controls.Add(Me._optTaisyaku_0)
        Me.PanelKamokuTaisyaku.Controls.Add(Me._optTaisyaku_1)
        Me.PanelKamokuTaisyaku.Controls.Add(Me._Label1_27)
        Me.PanelKamokuTaisyaku.Controls.Add(Me._Label1_26)
        Me.PanelKamokuTaisyaku.Controls.Add(Me._Label1_25)
        Me.PanelKamokuTaisyaku.Controls.Add(Me._Label1_24)
        Me.PanelKamokuTaisyaku.Controls.Add(Me._lblList_10)
        Me.PanelKamokuTaisyaku.Controls.Add(Me._Label1_17)
        Me.PanelKamokuTaisyaku.Controls.Add(Me._Label1_16)
        Me.PanelKamokuTaisyaku.Controls.Add(Me._Label1_15)
        Me.PanelKamokuTaisyaku.Controls.Add(Me._Label1_14)
        Me.PanelKamokuTaisyaku.Controls.Add(Me._lblList_6)
        Me.PanelKamokuTaisyaku.Controls.Add(Me._lblList_5)
        Me.PanelKamokuTaisyaku.Controls.Add(Me._lblList_4)
        Me.PanelKamokuTaisyaku.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelKamokuTaisyaku.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelKamokuTaisyaku.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelKamokuTaisyaku.Location = New System.Drawing.Point(0, 72)
        Me.PanelKamokuTaisyaku.Name = "PanelKamokuTaisyaku"
        Me.PanelKamokuTaisyaku.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelKamokuTaisyaku.Size = New System.Drawing.Size(680, 72)
        Me.PanelKamokuTaisyaku.TabIndex = 88
        Me.PanelKamokuTaisyaku.TabStop = True
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox3.Location = New System.Drawing.Point(504, 5)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox3.Size = New System.Drawing.Size(2, 60)
        Me.GroupBox3.TabIndex = 100
        Me.GroupBox3.TabStop = False
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox2.Location = New System.Drawing.Point(168, 5)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox2.Size = New System.Drawing.Size(2, 60)
        Me.GroupBox2.TabIndex = 99
        Me.GroupBox2.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox1.Location = New System.Drawing.Point(336, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(2, 60)
        Me.GroupBox1.TabIndex = 98
        Me.GroupBox1.TabStop = False
        '
        '_optTaisyaku_7
        '
        Me._optTaisyaku_7.Appearance = System.Windows.Forms.Appearance.Button
        Me._optTaisyaku_7.BackColor = System.Drawing.SystemColors.Control
        Me._optTaisyaku_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._optTaisyaku_7.Enabled = False
        Me._optTaisyaku_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optTaisyaku_7.Location = New System.Drawing.Point(588, 21)
        Me._optTaisyaku_7.Name = "_optTaisyaku_7"
        Me._optTaisyaku_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optTaisyaku_7.Size = New System.Drawing.Size(78, 29)
        Me._optTaisyaku_7.TabIndex = 96
        Me._optTaisyaku_7.TabStop = True
        Me._optTaisyaku_7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optTaisyaku_7.UseVisualStyleBackColor = False
        '
        '_optTaisyaku_6
        '
        Me._optTaisyaku_6.Appearance = System.Windows.Forms.Appearance.Button
        Me._optTaisyaku_6.BackColor = System.Drawing.SystemColors.Control
        Me._optTaisyaku_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._optTaisyaku_6.Enabled = False
        Me._optTaisyaku_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optTaisyaku_6.Location = New System.Drawing.Point(420, 21)
        Me._optTaisyaku_6.Name = "_optTaisyaku_6"
        Me._optTaisyaku_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optTaisyaku_6.Size = New System.Drawing.Size(78, 29)
        Me._optTaisyaku_6.TabIndex = 94
        Me._optTaisyaku_6.TabStop = True
        Me._optTaisyaku_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optTaisyaku_6.UseVisualStyleBackColor = False
        '
        '_optTaisyaku_5
        '
        Me._optTaisyaku_5.Appearance = System.Windows.Forms.Appearance.Button
        Me._optTaisyaku_5.BackColor = System.Drawing.SystemColors.Control
        Me._optTaisyaku_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._optTaisyaku_5.Enabled = False
        Me._optTaisyaku_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optTaisyaku_5.Location = New System.Drawing.Point(84, 21)
        Me._optTaisyaku_5.Name = "_optTaisyaku_5"
        Me._optTaisyaku_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optTaisyaku_5.Size = New System.Drawing.Size(78, 29)
        Me._optTaisyaku_5.TabIndex = 92
        Me._optTaisyaku_5.TabStop = True
        Me._optTaisyaku_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optTaisyaku_5.UseVisualStyleBackColor = False
        '
        '_optTaisyaku_3
        '
        Me._optTaisyaku_3.Appearance = System.Windows.Forms.Appearance.Button
        Me._optTaisyaku_3.BackColor = System.Drawing.SystemColors.Control
        Me._optTaisyaku_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._optTaisyaku_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optTaisyaku_3.Location = New System.Drawing.Point(343, 21)
        Me._optTaisyaku_3.Name = "_optTaisyaku_3"
        Me._optTaisyaku_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optTaisyaku_3.Size = New System.Drawing.Size(78, 29)
        Me._optTaisyaku_3.TabIndex = 10
        Me._optTaisyaku_3.TabStop = True
        Me._optTaisyaku_3.Tag = "3"
        Me._optTaisyaku_3.Text = "純資産の部"
        Me._optTaisyaku_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optTaisyaku_3.UseVisualStyleBackColor = False
        '
        '_optTaisyaku_4
        '
        Me._optTaisyaku_4.Appearance = System.Windows.Forms.Appearance.Button
        Me._optTaisyaku_4.BackColor = System.Drawing.SystemColors.Control
        Me._optTaisyaku_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._optTaisyaku_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optTaisyaku_4.Location = New System.Drawing.Point(511, 21)
        Me._optTaisyaku_4.Name = "_optTaisyaku_4"
        Me._optTaisyaku_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optTaisyaku_4.Size = New System.Drawing.Size(78, 29)
        Me._optTaisyaku_4.TabIndex = 56
        Me._optTaisyaku_4.TabStop = True
        Me._optTaisyaku_4.Tag = "4"
        Me._optTaisyaku_4.Text = "その他"
        Me._optTaisyaku_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optTaisyaku_4.UseVisualStyleBackColor = False
        '
        '_optTaisyaku_2
        '
        Me._optTaisyaku_2.Appearance = System.Windows.Forms.Appearance.Button
        Me._optTaisyaku_2.BackColor = System.Drawing.SystemColors.Control
        Me._optTaisyaku_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optTaisyaku_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optTaisyaku_2.Location = New System.Drawing.Point(252, 21)
        Me._optTaisyaku_2.Name = "_optTaisyaku_2"
        Me._optTaisyaku_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optTaisyaku_2.Size = New System.Drawing.Size(78, 29)
        Me._optTaisyaku_2.TabIndex = 18
        Me._optTaisyaku_2.TabStop = True
        Me._optTaisyaku_2.Tag = "2"
        Me._optTaisyaku_2.Text = "未払い"
        Me._optTaisyaku_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optTaisyaku_2.UseVisualStyleBackColor = False
        '
        '_optTaisyaku_0
        '
        Me._optTaisyaku_0.Appearance = System.Windows.Forms.Appearance.Button
        Me._optTaisyaku_0.BackColor = System.Drawing.SystemColors.Control
        Me._optTaisyaku_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optTaisyaku_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optTaisyaku_0.Location = New System.Drawing.Point(7, 21)
        Me._optTaisyaku_0.Name = "_optTaisyaku_0"
        Me._optTaisyaku_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optTaisyaku_0.Size = New System.Drawing.Size(78, 29)
        Me._optTaisyaku_0.TabIndex = 14
        Me._optTaisyaku_0.TabStop = True
        Me._optTaisyaku_0.Tag = "0"
        Me._optTaisyaku_0.Text = "資産の部"
        Me._optTaisyaku_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optTaisyaku_0.UseVisualStyleBackColor = False
        '
        '_optTaisyaku_1
        '
        Me._optTaisyaku_1.Appearance = System.Windows.Forms.Appearance.Button
        Me._optTaisyaku_1.BackColor = System.Drawing.SystemColors.Control
        Me._optTaisyaku_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optTaisyaku_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optTaisyaku_1.Location = New System.Drawing.Point(175, 21)
        Me._optTaisyaku_1.Name = "_optTaisyaku_1"
        Me._optTaisyaku_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optTaisyaku_1.Size = New System.Drawing.Size(78, 29)
        Me._optTaisyaku_1.TabIndex = 9
        Me._optTaisyaku_1.TabStop = True
        Me._optTaisyaku_1.Tag = "1"
        Me._optTaisyaku_1.Text = "負債の部"
        Me._optTaisyaku_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optTaisyaku_1.UseVisualStyleBackColor = False
        '
        '_Label1_27
        '
        Me._Label1_27.BackColor = System.Drawing.Color.Transparent
        Me._Label1_27.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_27.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_27.ForeColor = System.Drawing.SystemColors.GrayText
        Me._Label1_27.Location = New System.Drawing.Point(588, 49)
        Me._Label1_27.Name = "_Label1_27"
        Me._Label1_27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_27.Size = New System.Drawing.Size(78, 15)
        Me._Label1_27.TabIndex = 97
        Me._Label1_27.Text = "F8"
        Me._Label1_27.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_26
        '
        Me._Label1_26.BackColor = System.Drawing.Color.Transparent
        Me._Label1_26.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_26.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_26.ForeColor = System.Drawing.SystemColors.GrayText
        Me._Label1_26.Location = New System.Drawing.Point(420, 49)
        Me._Label1_26.Name = "_Label1_26"
        Me._Label1_26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_26.Size = New System.Drawing.Size(78, 15)
        Me._Label1_26.TabIndex = 95
        Me._Label1_26.Text = "F6"
        Me._Label1_26.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_25
        '
        Me._Label1_25.BackColor = System.Drawing.Color.Transparent
        Me._Label1_25.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_25.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_25.ForeColor = System.Drawing.SystemColors.GrayText
        Me._Label1_25.Location = New System.Drawing.Point(84, 49)
        Me._Label1_25.Name = "_Label1_25"
        Me._Label1_25.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_25.Size = New System.Drawing.Size(78, 15)
        Me._Label1_25.TabIndex = 93
        Me._Label1_25.Text = "F2"
        Me._Label1_25.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_24
        '
        Me._Label1_24.BackColor = System.Drawing.Color.Transparent
        Me._Label1_24.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_24.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_24.ForeColor = System.Drawing.Color.Blue
        Me._Label1_24.Location = New System.Drawing.Point(511, 49)
        Me._Label1_24.Name = "_Label1_24"
        Me._Label1_24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_24.Size = New System.Drawing.Size(78, 15)
        Me._Label1_24.TabIndex = 57
        Me._Label1_24.Text = "F7"
        Me._Label1_24.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblList_10
        '
        Me._lblList_10.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._lblList_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblList_10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblList_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblList_10.Location = New System.Drawing.Point(511, 7)
        Me._lblList_10.Name = "_lblList_10"
        Me._lblList_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblList_10.Size = New System.Drawing.Size(155, 15)
        Me._lblList_10.TabIndex = 55
        Me._lblList_10.Text = "その他"
        Me._lblList_10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_17
        '
        Me._Label1_17.BackColor = System.Drawing.Color.Transparent
        Me._Label1_17.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_17.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_17.ForeColor = System.Drawing.Color.Blue
        Me._Label1_17.Location = New System.Drawing.Point(343, 49)
        Me._Label1_17.Name = "_Label1_17"
        Me._Label1_17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_17.Size = New System.Drawing.Size(78, 15)
        Me._Label1_17.TabIndex = 19
        Me._Label1_17.Text = "F5"
        Me._Label1_17.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_16
        '
        Me._Label1_16.BackColor = System.Drawing.Color.Transparent
        Me._Label1_16.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_16.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_16.ForeColor = System.Drawing.Color.Blue
        Me._Label1_16.Location = New System.Drawing.Point(252, 49)
        Me._Label1_16.Name = "_Label1_16"
        Me._Label1_16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_16.Size = New System.Drawing.Size(78, 15)
        Me._Label1_16.TabIndex = 17
        Me._Label1_16.Text = "F4"
        Me._Label1_16.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_15
        '
        Me._Label1_15.BackColor = System.Drawing.Color.Transparent
        Me._Label1_15.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_15.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_15.ForeColor = System.Drawing.Color.Blue
        Me._Label1_15.Location = New System.Drawing.Point(175, 49)
        Me._Label1_15.Name = "_Label1_15"
        Me._Label1_15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_15.Size = New System.Drawing.Size(78, 15)
        Me._Label1_15.TabIndex = 16
        Me._Label1_15.Text = "F3"
        Me._Label1_15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_14
        '
        Me._Label1_14.BackColor = System.Drawing.Color.Transparent
        Me._Label1_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_14.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_14.ForeColor = System.Drawing.Color.Blue
        Me._Label1_14.Location = New System.Drawing.Point(7, 49)
        Me._Label1_14.Name = "_Label1_14"
        Me._Label1_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_14.Size = New System.Drawing.Size(78, 15)
        Me._Label1_14.TabIndex = 15
        Me._Label1_14.Text = "F1"
        Me._Label1_14.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblList_6
        '
        Me._lblList_6.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._lblList_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblList_6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblList_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblList_6.Location = New System.Drawing.Point(7, 7)
        Me._lblList_6.Name = "_lblList_6"
        Me._lblList_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblList_6.Size = New System.Drawing.Size(155, 15)
        Me._lblList_6.TabIndex = 13
        Me._lblList_6.Text = "資産の部"
        Me._lblList_6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblList_5
        '
        Me._lblList_5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblList_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblList_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblList_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblList_5.Location = New System.Drawing.Point(175, 7)
        Me._lblList_5.Name = "_lblList_5"
        Me._lblList_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblList_5.Size = New System.Drawing.Size(155, 15)
        Me._lblList_5.TabIndex = 12
        Me._lblList_5.Text = "負債の部"
        Me._lblList_5.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblList_4
        '
        Me._lblList_4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._lblList_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblList_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblList_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblList_4.Location = New System.Drawing.Point(343, 7)
        Me._lblList_4.Name = "_lblList_4"
        Me._lblList_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblList_4.Size = New System.Drawing.Size(148, 15)
        Me._lblList_4.TabIndex = 11
        Me._lblList_4.Text = "純資産の部"
        Me._lblList_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PanelKamokuJigyou
        '
        Me.PanelKamokuJigyou.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelKamokuJigyou.Controls.Add(Me.GroupBox6)
        Me.PanelKamokuJigyou.Controls.Add(Me.GroupBox5)
        Me.PanelKamokuJigyou.Controls.Add(Me.GroupBox4)
        Me.PanelKamokuJigyou.Controls.Add(Me._optJigyou_5)
        Me.PanelKamokuJigyou.Controls.Add(Me._optJigyou_4)
        Me.PanelKamokuJigyou.Controls.Add(Me.Command1)
        Me.PanelKamokuJigyou.Controls.Add(Me._optJigyou_6)
        Me.PanelKamokuJigyou.Controls.Add(Me._optJigyou_3)
        Me.PanelKamokuJigyou.Controls.Add(Me._optJigyou_2)
        Me.PanelKamokuJigyou.Controls.Add(Me._optJigyou_1)
        Me.PanelKamokuJigyou.Controls.Add(Me._optJigyou_0)
        Me.PanelKamokuJigyou.Controls.Add(Me._Label3_0)
        Me.PanelKamokuJigyou.Controls.Add(Me._Label1_12)
        Me.PanelKamokuJigyou.Controls.Add(Me._Label1_11)
        Me.PanelKamokuJigyou.Controls.Add(Me._Label1_10)
        Me.PanelKamokuJigyou.Controls.Add(Me._Label1_3)
        Me.PanelKamokuJigyou.Controls.Add(Me._Label1_2)
        Me.PanelKamokuJigyou.Controls.Add(Me._Label1_1)
        Me.PanelKamokuJigyou.Controls.Add(Me._Label1_0)
        Me.PanelKamokuJigyou.Controls.Add(Me._lblList_0)
        Me.PanelKamokuJigyou.Controls.Add(Me._lblList_1)
        Me.PanelKamokuJigyou.Controls.Add(Me._lblList_2)
        Me.PanelKamokuJigyou.Controls.Add(Me._lblList_3)
        Me.PanelKamokuJigyou.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelKamokuJigyou.Location = New System.Drawing.Point(0, 0)
        Me.PanelKamokuJigyou.Name = "PanelKamokuJigyou"
        Me.PanelKamokuJigyou.Size = New System.Drawing.Size(680, 72)
        Me.PanelKamokuJigyou.TabIndex = 87
        '
        'GroupBox6
        '
        Me.GroupBox6.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox6.Location = New System.Drawing.Point(336, 5)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox6.Size = New System.Drawing.Size(2, 60)
        Me.GroupBox6.TabIndex = 109
        Me.GroupBox6.TabStop = False
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox5.Location = New System.Drawing.Point(168, 5)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox5.Size = New System.Drawing.Size(2, 60)
        Me.GroupBox5.TabIndex = 108
        Me.GroupBox5.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox4.Location = New System.Drawing.Point(504, 5)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox4.Size = New System.Drawing.Size(2, 60)
        Me.GroupBox4.TabIndex = 107
        Me.GroupBox4.TabStop = False
        '
        '_optJigyou_5
        '
        Me._optJigyou_5.Appearance = System.Windows.Forms.Appearance.Button
        Me._optJigyou_5.BackColor = System.Drawing.SystemColors.Control
        Me._optJigyou_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._optJigyou_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optJigyou_5.Location = New System.Drawing.Point(422, 21)
        Me._optJigyou_5.Name = "_optJigyou_5"
        Me._optJigyou_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optJigyou_5.Size = New System.Drawing.Size(78, 29)
        Me._optJigyou_5.TabIndex = 96
        Me._optJigyou_5.TabStop = True
        Me._optJigyou_5.Tag = "5"
        Me._optJigyou_5.Text = "費用の部"
        Me._optJigyou_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optJigyou_5.UseVisualStyleBackColor = False
        '
        '_optJigyou_4
        '
        Me._optJigyou_4.Appearance = System.Windows.Forms.Appearance.Button
        Me._optJigyou_4.BackColor = System.Drawing.SystemColors.Control
        Me._optJigyou_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._optJigyou_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optJigyou_4.Location = New System.Drawing.Point(345, 21)
        Me._optJigyou_4.Name = "_optJigyou_4"
        Me._optJigyou_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optJigyou_4.Size = New System.Drawing.Size(78, 29)
        Me._optJigyou_4.TabIndex = 95
        Me._optJigyou_4.TabStop = True
        Me._optJigyou_4.Tag = "4"
        Me._optJigyou_4.Text = "収益の部"
        Me._optJigyou_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optJigyou_4.UseVisualStyleBackColor = False
        '
        'Command1
        '
        Me.Command1.BackColor = System.Drawing.SystemColors.Control
        Me.Command1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Command1.Enabled = False
        Me.Command1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Command1.Location = New System.Drawing.Point(590, 21)
        Me.Command1.Name = "Command1"
        Me.Command1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Command1.Size = New System.Drawing.Size(78, 29)
        Me.Command1.TabIndex = 105
        Me.Command1.UseVisualStyleBackColor = False
        '
        '_optJigyou_6
        '
        Me._optJigyou_6.Appearance = System.Windows.Forms.Appearance.Button
        Me._optJigyou_6.BackColor = System.Drawing.SystemColors.Control
        Me._optJigyou_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._optJigyou_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optJigyou_6.Location = New System.Drawing.Point(513, 21)
        Me._optJigyou_6.Name = "_optJigyou_6"
        Me._optJigyou_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optJigyou_6.Size = New System.Drawing.Size(78, 29)
        Me._optJigyou_6.TabIndex = 97
        Me._optJigyou_6.TabStop = True
        Me._optJigyou_6.Tag = "6"
        Me._optJigyou_6.Text = "差額の部"
        Me._optJigyou_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optJigyou_6.UseVisualStyleBackColor = False
        '
        '_optJigyou_3
        '
        Me._optJigyou_3.Appearance = System.Windows.Forms.Appearance.Button
        Me._optJigyou_3.BackColor = System.Drawing.SystemColors.Control
        Me._optJigyou_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._optJigyou_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optJigyou_3.Location = New System.Drawing.Point(254, 21)
        Me._optJigyou_3.Name = "_optJigyou_3"
        Me._optJigyou_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optJigyou_3.Size = New System.Drawing.Size(78, 29)
        Me._optJigyou_3.TabIndex = 94
        Me._optJigyou_3.TabStop = True
        Me._optJigyou_3.Tag = "3"
        Me._optJigyou_3.Text = "費用の部"
        Me._optJigyou_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optJigyou_3.UseVisualStyleBackColor = False
        '
        '_optJigyou_2
        '
        Me._optJigyou_2.Appearance = System.Windows.Forms.Appearance.Button
        Me._optJigyou_2.BackColor = System.Drawing.SystemColors.Control
        Me._optJigyou_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optJigyou_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optJigyou_2.Location = New System.Drawing.Point(177, 21)
        Me._optJigyou_2.Name = "_optJigyou_2"
        Me._optJigyou_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optJigyou_2.Size = New System.Drawing.Size(78, 29)
        Me._optJigyou_2.TabIndex = 93
        Me._optJigyou_2.TabStop = True
        Me._optJigyou_2.Tag = "2"
        Me._optJigyou_2.Text = "収益の部"
        Me._optJigyou_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optJigyou_2.UseVisualStyleBackColor = False
        '
        '_optJigyou_1
        '
        Me._optJigyou_1.Appearance = System.Windows.Forms.Appearance.Button
        Me._optJigyou_1.BackColor = System.Drawing.SystemColors.Control
        Me._optJigyou_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optJigyou_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optJigyou_1.Location = New System.Drawing.Point(86, 21)
        Me._optJigyou_1.Name = "_optJigyou_1"
        Me._optJigyou_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optJigyou_1.Size = New System.Drawing.Size(78, 29)
        Me._optJigyou_1.TabIndex = 92
        Me._optJigyou_1.TabStop = True
        Me._optJigyou_1.Tag = "1"
        Me._optJigyou_1.Text = "費用の部"
        Me._optJigyou_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optJigyou_1.UseVisualStyleBackColor = False
        '
        '_optJigyou_0
        '
        Me._optJigyou_0.Appearance = System.Windows.Forms.Appearance.Button
        Me._optJigyou_0.BackColor = System.Drawing.SystemColors.Control
        Me._optJigyou_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optJigyou_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optJigyou_0.Location = New System.Drawing.Point(9, 21)
        Me._optJigyou_0.Name = "_optJigyou_0"
        Me._optJigyou_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optJigyou_0.Size = New System.Drawing.Size(78, 29)
        Me._optJigyou_0.TabIndex = 91
        Me._optJigyou_0.TabStop = True
        Me._optJigyou_0.Tag = "0"
        Me._optJigyou_0.Text = "収益の部"
        Me._optJigyou_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optJigyou_0.UseVisualStyleBackColor = False
        '
        '_Label3_0
        '
        Me._Label3_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_0.ForeColor = System.Drawing.SystemColors.GrayText
        Me._Label3_0.Location = New System.Drawing.Point(590, 49)
        Me._Label3_0.Name = "_Label3_0"
        Me._Label3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_0.Size = New System.Drawing.Size(78, 15)
        Me._Label3_0.TabIndex = 106
        Me._Label3_0.Text = "F8"
        Me._Label3_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_12
        '
        Me._Label1_12.BackColor = System.Drawing.Color.Transparent
        Me._Label1_12.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_12.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_12.ForeColor = System.Drawing.Color.Blue
        Me._Label1_12.Location = New System.Drawing.Point(513, 49)
        Me._Label1_12.Name = "_Label1_12"
        Me._Label1_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_12.Size = New System.Drawing.Size(78, 15)
        Me._Label1_12.TabIndex = 104
        Me._Label1_12.Text = "F7"
        Me._Label1_12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_11
        '
        Me._Label1_11.BackColor = System.Drawing.Color.Transparent
        Me._Label1_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_11.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_11.ForeColor = System.Drawing.Color.Blue
        Me._Label1_11.Location = New System.Drawing.Point(422, 49)
        Me._Label1_11.Name = "_Label1_11"
        Me._Label1_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_11.Size = New System.Drawing.Size(78, 15)
        Me._Label1_11.TabIndex = 103
        Me._Label1_11.Text = "F6"
        Me._Label1_11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_10
        '
        Me._Label1_10.BackColor = System.Drawing.Color.Transparent
        Me._Label1_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_10.ForeColor = System.Drawing.Color.Blue
        Me._Label1_10.Location = New System.Drawing.Point(345, 49)
        Me._Label1_10.Name = "_Label1_10"
        Me._Label1_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_10.Size = New System.Drawing.Size(78, 15)
        Me._Label1_10.TabIndex = 102
        Me._Label1_10.Text = "F5"
        Me._Label1_10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_3
        '
        Me._Label1_3.BackColor = System.Drawing.Color.Transparent
        Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_3.ForeColor = System.Drawing.Color.Blue
        Me._Label1_3.Location = New System.Drawing.Point(254, 49)
        Me._Label1_3.Name = "_Label1_3"
        Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_3.Size = New System.Drawing.Size(78, 15)
        Me._Label1_3.TabIndex = 101
        Me._Label1_3.Text = "F4"
        Me._Label1_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_2
        '
        Me._Label1_2.BackColor = System.Drawing.Color.Transparent
        Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_2.ForeColor = System.Drawing.Color.Blue
        Me._Label1_2.Location = New System.Drawing.Point(177, 49)
        Me._Label1_2.Name = "_Label1_2"
        Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_2.Size = New System.Drawing.Size(78, 15)
        Me._Label1_2.TabIndex = 100
        Me._Label1_2.Text = "F3"
        Me._Label1_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_1
        '
        Me._Label1_1.BackColor = System.Drawing.Color.Transparent
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_1.ForeColor = System.Drawing.Color.Blue
        Me._Label1_1.Location = New System.Drawing.Point(86, 49)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(78, 15)
        Me._Label1_1.TabIndex = 99
        Me._Label1_1.Text = "F2"
        Me._Label1_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.Color.Transparent
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._Label1_0.ForeColor = System.Drawing.Color.Blue
        Me._Label1_0.Location = New System.Drawing.Point(9, 49)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(78, 15)
        Me._Label1_0.TabIndex = 98
        Me._Label1_0.Text = "F1"
        Me._Label1_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblList_0
        '
        Me._lblList_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._lblList_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblList_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblList_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblList_0.Location = New System.Drawing.Point(9, 7)
        Me._lblList_0.Name = "_lblList_0"
        Me._lblList_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblList_0.Size = New System.Drawing.Size(155, 15)
        Me._lblList_0.TabIndex = 90
        Me._lblList_0.Text = "サービス活動の部"
        Me._lblList_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblList_1
        '
        Me._lblList_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblList_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblList_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblList_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblList_1.Location = New System.Drawing.Point(177, 7)
        Me._lblList_1.Name = "_lblList_1"
        Me._lblList_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblList_1.Size = New System.Drawing.Size(155, 15)
        Me._lblList_1.TabIndex = 89
        Me._lblList_1.Text = "サービス活動外の部"
        Me._lblList_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblList_2
        '
        Me._lblList_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._lblList_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblList_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblList_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblList_2.Location = New System.Drawing.Point(345, 7)
        Me._lblList_2.Name = "_lblList_2"
        Me._lblList_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblList_2.Size = New System.Drawing.Size(155, 15)
        Me._lblList_2.TabIndex = 88
        Me._lblList_2.Text = "特別の部"
        Me._lblList_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblList_3
        '
        Me._lblList_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._lblList_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblList_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblList_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblList_3.Location = New System.Drawing.Point(513, 7)
        Me._lblList_3.Name = "_lblList_3"
        Me._lblList_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblList_3.Size = New System.Drawing.Size(155, 15)
        Me._lblList_3.TabIndex = 87
        Me._lblList_3.Text = "繰越活動増減差額の部"
        Me._lblList_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PanelKamokuList
        '
        Me.PanelKamokuList.Controls.Add(Me.ListView1)
        Me.PanelKamokuList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelKamokuList.Location = New System.Drawing.Point(0, 50)
        Me.PanelKamokuList.Name = "PanelKamokuList"
        Me.PanelKamokuList.Padding = New System.Windows.Forms.Padding(8)
        Me.PanelKamokuList.Size = New System.Drawing.Size(984, 331)
        Me.PanelKamokuList.TabIndex = 108
        '
        'ListView1
        '
        Me.ListView1.BackColor = System.Drawing.SystemColors.Window
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListView1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListView1.HideSelection = False
        Me.ListView1.LabelEdit = True
        Me.ListView1.Location = New System.Drawing.Point(8, 8)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(968, 315)
        Me.ListView1.TabIndex = 1
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'frmIpt_Kamoku_Search2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(984, 670)
        Me.Controls.Add(Me.PanelKamokuList)
        Me.Controls.Add(Me.PanelKamokuSelect)
        Me.Controls.Add(Me.PanelBottom)
        Me.Controls.Add(Me.PanelTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 21)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIpt_Kamoku_Search2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "科目検索"
        Me.PanelTop.ResumeLayout(False)
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelSearchText.ResumeLayout(False)
        Me.PanelSearchText.PerformLayout()
        Me.panelKana.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.PanelButton.ResumeLayout(False)
        Me.PanelKamokuSelect.ResumeLayout(False)
        Me.PanelKamokuType_2.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.PanelKamokuSyusi.ResumeLayout(False)
        Me.PanelKamokuTaisyaku.ResumeLayout(False)
        Me.PanelKamokuJigyou.ResumeLayout(False)
        Me.PanelKamokuList.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
