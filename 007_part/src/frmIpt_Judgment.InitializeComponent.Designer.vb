Partial Class frmIpt_Judgment
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
    
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIpt_Judgment))
        Me._comCalendar_1 = New System.Windows.Forms.Button
        Me._comCalendar_0 = New System.Windows.Forms.Button
        Me.Picture2 = New System.Windows.Forms.Panel
        Me.txtYear = New System.Windows.Forms.TextBox
        Me.txtMonth = New System.Windows.Forms.TextBox
        Me.txtDay = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label27 = New System.Windows.Forms.Label
        Me.Label28 = New System.Windows.Forms.Label
        Me.Label29 = New System.Windows.Forms.Label
        Me.cmbKeiriType = New System.Windows.Forms.ComboBox
        Me.Picture1 = New System.Windows.Forms.Panel
        Me.comAllSelect = New System.Windows.Forms.Button
        Me.comSelectOut = New System.Windows.Forms.Button
        Me.comSelectJudg = New System.Windows.Forms.Button
        Me.framIllust = New System.Windows.Forms.GroupBox
        Me.lblillust_2 = New System.Windows.Forms.Label
        Me.lblillust_1 = New System.Windows.Forms.Label
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.picList = New System.Windows.Forms.Panel
        Me.DTPicker2 = New System.Windows.Forms.DateTimePicker
        Me.DTPicker1 = New System.Windows.Forms.DateTimePicker
        Me._optDisp_0 = New System.Windows.Forms.RadioButton
        Me._optDisp_1 = New System.Windows.Forms.RadioButton
        Me._optDisp_2 = New System.Windows.Forms.RadioButton
        Me.chkDateSet = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.picInput = New System.Windows.Forms.Panel
        Me.comCheck = New System.Windows.Forms.Button
        Me._optStatus_0 = New System.Windows.Forms.RadioButton
        Me._optStatus_1 = New System.Windows.Forms.RadioButton
        Me._optStatus_2 = New System.Windows.Forms.RadioButton
        Me.comAddNew = New System.Windows.Forms.Button
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me._optDay_1 = New System.Windows.Forms.RadioButton
        Me._optDay_0 = New System.Windows.Forms.RadioButton
        Me.comDiaryPrint = New System.Windows.Forms.Button
        Me.comToroku = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblDnNumber1 = New System.Windows.Forms.Label
        Me.picPreview = New System.Windows.Forms.Panel
        Me.frmSpacer = New System.Windows.Forms.Panel
        Me.HScroll1 = New System.Windows.Forms.HScrollBar
        Me.VScroll1 = New System.Windows.Forms.VScrollBar
        Me.PanelSheet = New System.Windows.Forms.Panel
        Me.Line50 = New System.Windows.Forms.Label
        Me.Line49 = New System.Windows.Forms.Label
        Me.Line40 = New System.Windows.Forms.Label
        Me.Line39 = New System.Windows.Forms.Label
        Me.Line46 = New System.Windows.Forms.Label
        Me.Line45 = New System.Windows.Forms.Label
        Me.Line43 = New System.Windows.Forms.Label
        Me.Line42 = New System.Windows.Forms.Label
        Me.Line48 = New System.Windows.Forms.Label
        Me.Line38 = New System.Windows.Forms.Label
        Me.Line44 = New System.Windows.Forms.Label
        Me.Line41 = New System.Windows.Forms.Label
        Me.Line47 = New System.Windows.Forms.Label
        Me.Line31 = New System.Windows.Forms.Label
        Me.Line19 = New System.Windows.Forms.Label
        Me.Line17 = New System.Windows.Forms.Label
        Me.Line30 = New System.Windows.Forms.Label
        Me.Line27 = New System.Windows.Forms.Label
        Me.Line16 = New System.Windows.Forms.Label
        Me.Line14 = New System.Windows.Forms.Label
        Me.Line23 = New System.Windows.Forms.Label
        Me.Line21 = New System.Windows.Forms.Label
        Me.Line11 = New System.Windows.Forms.Label
        Me.Line9 = New System.Windows.Forms.Label
        Me.Line28 = New System.Windows.Forms.Label
        Me.Line15 = New System.Windows.Forms.Label
        Me.Line22 = New System.Windows.Forms.Label
        Me.Line10 = New System.Windows.Forms.Label
        Me.Line24 = New System.Windows.Forms.Label
        Me.Line8 = New System.Windows.Forms.Label
        Me.Line6 = New System.Windows.Forms.Label
        Me.Line36 = New System.Windows.Forms.Label
        Me.Line34 = New System.Windows.Forms.Label
        Me.Line32 = New System.Windows.Forms.Label
        Me.Line18 = New System.Windows.Forms.Label
        Me.Line13 = New System.Windows.Forms.Label
        Me.Line37 = New System.Windows.Forms.Label
        Me.Line35 = New System.Windows.Forms.Label
        Me.Line33 = New System.Windows.Forms.Label
        Me.Line20 = New System.Windows.Forms.Label
        Me.Line7 = New System.Windows.Forms.Label
        Me.Line5 = New System.Windows.Forms.Label
        Me.Line12 = New System.Windows.Forms.Label
        Me.Line1 = New System.Windows.Forms.Label
        Me.Line2 = New System.Windows.Forms.Label
        Me.Line26 = New System.Windows.Forms.Label
        Me.Line53 = New System.Windows.Forms.Label
        Me.Line52 = New System.Windows.Forms.Label
        Me.Line51 = New System.Windows.Forms.Label
        Me.Line3 = New System.Windows.Forms.Label
        Me.Line4 = New System.Windows.Forms.Label
        Me.VScroll2 = New System.Windows.Forms.VScrollBar
        Me._lblKanjyoNameB_4 = New System.Windows.Forms.Label
        Me._lblKanjyoNameB_3 = New System.Windows.Forms.Label
        Me._lblKanjyoNameB_2 = New System.Windows.Forms.Label
        Me._lblKanjyoNameB_1 = New System.Windows.Forms.Label
        Me._lblKanjyoNameB_0 = New System.Windows.Forms.Label
        Me._lblOutLine_4 = New System.Windows.Forms.Label
        Me._lblOutLine_3 = New System.Windows.Forms.Label
        Me._lblOutLine_2 = New System.Windows.Forms.Label
        Me._lblOutLine_1 = New System.Windows.Forms.Label
        Me._lblOutLine_0 = New System.Windows.Forms.Label
        Me.lblDiff = New System.Windows.Forms.Label
        Me.Label21 = New System.Windows.Forms.Label
        Me.lblTotalB = New System.Windows.Forms.Label
        Me.Label20 = New System.Windows.Forms.Label
        Me.lblTotalA = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me._lblMoneyB_4 = New System.Windows.Forms.Label
        Me._lblMoneyB_3 = New System.Windows.Forms.Label
        Me._lblMoneyB_2 = New System.Windows.Forms.Label
        Me._lblMoneyB_1 = New System.Windows.Forms.Label
        Me._lblMoneyB_0 = New System.Windows.Forms.Label
        Me._lblTaxB_4 = New System.Windows.Forms.Label
        Me._lblTaxB_3 = New System.Windows.Forms.Label
        Me._lblTaxB_2 = New System.Windows.Forms.Label
        Me._lblTaxB_1 = New System.Windows.Forms.Label
        Me._lblTaxB_0 = New System.Windows.Forms.Label
        Me._lblTariffB_4 = New System.Windows.Forms.Label
        Me._lblTariffB_3 = New System.Windows.Forms.Label
        Me._lblTariffB_2 = New System.Windows.Forms.Label
        Me._lblTariffB_1 = New System.Windows.Forms.Label
        Me._lblTariffB_0 = New System.Windows.Forms.Label
        Me._lblTaxTypeB_4 = New System.Windows.Forms.Label
        Me._lblTaxTypeB_3 = New System.Windows.Forms.Label
        Me._lblTaxTypeB_2 = New System.Windows.Forms.Label
        Me._lblTaxTypeB_1 = New System.Windows.Forms.Label
        Me._lblTaxTypeB_0 = New System.Windows.Forms.Label
        Me.lblCode = New System.Windows.Forms.Label
        Me._lblTaxA_2 = New System.Windows.Forms.Label
        Me._lblKanjyoNameA_2 = New System.Windows.Forms.Label
        Me._lblTaxA_4 = New System.Windows.Forms.Label
        Me._lblKanjyoNameA_4 = New System.Windows.Forms.Label
        Me._lblKanjyoNameA_3 = New System.Windows.Forms.Label
        Me._lblKanjyoNameA_0 = New System.Windows.Forms.Label
        Me._lblKanjyoNameA_1 = New System.Windows.Forms.Label
        Me._lblNumber_2 = New System.Windows.Forms.Label
        Me._lblNumber_4 = New System.Windows.Forms.Label
        Me._lblNumber_3 = New System.Windows.Forms.Label
        Me._lblNumber_1 = New System.Windows.Forms.Label
        Me._lblTaxA_3 = New System.Windows.Forms.Label
        Me._lblTaxA_1 = New System.Windows.Forms.Label
        Me._lblTaxA_0 = New System.Windows.Forms.Label
        Me._lblNumber_0 = New System.Windows.Forms.Label
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.Label22 = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.Label24 = New System.Windows.Forms.Label
        Me.lblDnNumber2 = New System.Windows.Forms.Label
        Me.lblInputDate = New System.Windows.Forms.Label
        Me._lblMoneyA_0 = New System.Windows.Forms.Label
        Me._lblKanjyoCodeA_0 = New System.Windows.Forms.Label
        Me._lblTariffA_0 = New System.Windows.Forms.Label
        Me._lblTaxTypeA_0 = New System.Windows.Forms.Label
        Me._lblKanjyoCodeA_1 = New System.Windows.Forms.Label
        Me._lblKanjyoCodeA_2 = New System.Windows.Forms.Label
        Me._lblKanjyoCodeA_3 = New System.Windows.Forms.Label
        Me._lblKanjyoCodeA_4 = New System.Windows.Forms.Label
        Me._lblTaxTypeA_3 = New System.Windows.Forms.Label
        Me._lblTaxTypeA_2 = New System.Windows.Forms.Label
        Me._lblTaxTypeA_1 = New System.Windows.Forms.Label
        Me._lblTaxTypeA_4 = New System.Windows.Forms.Label
        Me._lblTariffA_1 = New System.Windows.Forms.Label
        Me._lblTariffA_2 = New System.Windows.Forms.Label
        Me._lblTariffA_3 = New System.Windows.Forms.Label
        Me._lblTariffA_4 = New System.Windows.Forms.Label
        Me._lblMoneyA_1 = New System.Windows.Forms.Label
        Me._lblMoneyA_2 = New System.Windows.Forms.Label
        Me._lblMoneyA_3 = New System.Windows.Forms.Label
        Me._lblMoneyA_4 = New System.Windows.Forms.Label
        Me._lblKanjyoCodeB_0 = New System.Windows.Forms.Label
        Me._lblKanjyoCodeB_1 = New System.Windows.Forms.Label
        Me._lblKanjyoCodeB_2 = New System.Windows.Forms.Label
        Me._lblKanjyoCodeB_3 = New System.Windows.Forms.Label
        Me._lblKanjyoCodeB_4 = New System.Windows.Forms.Label
        Me.PanelButton = New System.Windows.Forms.Panel
        Me.JudgOverPrint = New System.Windows.Forms.Button
        Me.comClose = New System.Windows.Forms.Button
        Me.lblTitle = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.LabelUseAccount = New System.Windows.Forms.Label
        Me.Picture2.SuspendLayout()
        Me.Picture1.SuspendLayout()
        Me.framIllust.SuspendLayout()
        Me.picList.SuspendLayout()
        Me.picInput.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.picPreview.SuspendLayout()
        Me.PanelSheet.SuspendLayout()
        Me.PanelButton.SuspendLayout()
        Me.SuspendLayout()
        '
        '_comCalendar_1
        '
        Me._comCalendar_1.BackColor = System.Drawing.SystemColors.Control
        Me._comCalendar_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._comCalendar_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._comCalendar_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comCalendar_1.Image = CType(resources.GetObject("_comCalendar_1.Image"), System.Drawing.Image)
        Me._comCalendar_1.Location = New System.Drawing.Point(14, 21)
        Me._comCalendar_1.Name = "_comCalendar_1"
        Me._comCalendar_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comCalendar_1.Size = New System.Drawing.Size(29, 22)
        Me._comCalendar_1.TabIndex = 119
        Me._comCalendar_1.TabStop = False
        Me._comCalendar_1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._comCalendar_1.UseVisualStyleBackColor = False
        Me._comCalendar_1.Visible = False
        '
        '_comCalendar_0
        '
        Me._comCalendar_0.BackColor = System.Drawing.SystemColors.Control
        Me._comCalendar_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._comCalendar_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._comCalendar_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comCalendar_0.Image = CType(resources.GetObject("_comCalendar_0.Image"), System.Drawing.Image)
        Me._comCalendar_0.Location = New System.Drawing.Point(104, 42)
        Me._comCalendar_0.Name = "_comCalendar_0"
        Me._comCalendar_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comCalendar_0.Size = New System.Drawing.Size(29, 22)
        Me._comCalendar_0.TabIndex = 141
        Me._comCalendar_0.TabStop = False
        Me._comCalendar_0.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._comCalendar_0.UseVisualStyleBackColor = False
        Me._comCalendar_0.Visible = False
        '
        'Picture2
        '
        Me.Picture2.BackColor = System.Drawing.SystemColors.Control
        Me.Picture2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture2.Controls.Add(Me.txtYear)
        Me.Picture2.Controls.Add(Me.txtMonth)
        Me.Picture2.Controls.Add(Me.txtDay)
        Me.Picture2.Controls.Add(Me.Label26)
        Me.Picture2.Controls.Add(Me.Label27)
        Me.Picture2.Controls.Add(Me.Label28)
        Me.Picture2.Controls.Add(Me.Label29)
        Me.Picture2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture2.Location = New System.Drawing.Point(259, 28)
        Me.Picture2.Name = "Picture2"
        Me.Picture2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture2.Size = New System.Drawing.Size(330, 43)
        Me.Picture2.TabIndex = 131
        Me.Picture2.TabStop = True
        '
        'txtYear
        '
        Me.txtYear.AcceptsReturn = True
        Me.txtYear.BackColor = System.Drawing.SystemColors.Window
        Me.txtYear.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtYear.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtYear.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtYear.Location = New System.Drawing.Point(91, 7)
        Me.txtYear.MaxLength = 0
        Me.txtYear.Name = "txtYear"
        Me.txtYear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtYear.Size = New System.Drawing.Size(43, 20)
        Me.txtYear.TabIndex = 1
        Me.txtYear.Text = "Text1"
        Me.txtYear.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMonth
        '
        Me.txtMonth.AcceptsReturn = True
        Me.txtMonth.BackColor = System.Drawing.SystemColors.Window
        Me.txtMonth.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMonth.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMonth.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtMonth.Location = New System.Drawing.Point(161, 7)
        Me.txtMonth.MaxLength = 0
        Me.txtMonth.Name = "txtMonth"
        Me.txtMonth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMonth.Size = New System.Drawing.Size(29, 20)
        Me.txtMonth.TabIndex = 2
        Me.txtMonth.Text = "Text2"
        Me.txtMonth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDay
        '
        Me.txtDay.AcceptsReturn = True
        Me.txtDay.BackColor = System.Drawing.SystemColors.Window
        Me.txtDay.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDay.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDay.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtDay.Location = New System.Drawing.Point(217, 7)
        Me.txtDay.MaxLength = 0
        Me.txtDay.Name = "txtDay"
        Me.txtDay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDay.Size = New System.Drawing.Size(29, 20)
        Me.txtDay.TabIndex = 3
        Me.txtDay.Text = "Text3"
        Me.txtDay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.SeaGreen
        Me.Label26.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label26.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label26.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.Label26.Location = New System.Drawing.Point(7, 7)
        Me.Label26.Name = "Label26"
        Me.Label26.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label26.Size = New System.Drawing.Size(85, 21)
        Me.Label26.TabIndex = 135
        Me.Label26.Text = "決裁日付"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.SystemColors.Control
        Me.Label27.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label27.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label27.Location = New System.Drawing.Point(136, 14)
        Me.Label27.Name = "Label27"
        Me.Label27.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label27.Size = New System.Drawing.Size(22, 13)
        Me.Label27.TabIndex = 134
        Me.Label27.Text = "年"
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.SystemColors.Control
        Me.Label28.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label28.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label28.Location = New System.Drawing.Point(192, 14)
        Me.Label28.Name = "Label28"
        Me.Label28.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label28.Size = New System.Drawing.Size(22, 13)
        Me.Label28.TabIndex = 133
        Me.Label28.Text = "月"
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.SystemColors.Control
        Me.Label29.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label29.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label29.Location = New System.Drawing.Point(248, 14)
        Me.Label29.Name = "Label29"
        Me.Label29.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label29.Size = New System.Drawing.Size(22, 13)
        Me.Label29.TabIndex = 132
        Me.Label29.Text = "日"
        '
        'cmbKeiriType
        '
        Me.cmbKeiriType.BackColor = System.Drawing.SystemColors.Window
        Me.cmbKeiriType.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbKeiriType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKeiriType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbKeiriType.Location = New System.Drawing.Point(392, 0)
        Me.cmbKeiriType.Name = "cmbKeiriType"
        Me.cmbKeiriType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbKeiriType.Size = New System.Drawing.Size(183, 21)
        Me.cmbKeiriType.TabIndex = 120
        Me.cmbKeiriType.Visible = False
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Controls.Add(Me.comAllSelect)
        Me.Picture1.Controls.Add(Me.comSelectOut)
        Me.Picture1.Controls.Add(Me._comCalendar_1)
        Me.Picture1.Controls.Add(Me.comSelectJudg)
        Me.Picture1.Controls.Add(Me.framIllust)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(259, 70)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(330, 99)
        Me.Picture1.TabIndex = 112
        Me.Picture1.TabStop = True
        '
        'comAllSelect
        '
        Me.comAllSelect.BackColor = System.Drawing.SystemColors.Control
        Me.comAllSelect.Cursor = System.Windows.Forms.Cursors.Default
        Me.comAllSelect.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comAllSelect.Location = New System.Drawing.Point(7, 56)
        Me.comAllSelect.Name = "comAllSelect"
        Me.comAllSelect.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comAllSelect.Size = New System.Drawing.Size(99, 29)
        Me.comAllSelect.TabIndex = 145
        Me.comAllSelect.Text = "全て選択"
        Me.comAllSelect.UseVisualStyleBackColor = False
        '
        'comSelectOut
        '
        Me.comSelectOut.BackColor = System.Drawing.SystemColors.Control
        Me.comSelectOut.Cursor = System.Windows.Forms.Cursors.Default
        Me.comSelectOut.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comSelectOut.Location = New System.Drawing.Point(217, 56)
        Me.comSelectOut.Name = "comSelectOut"
        Me.comSelectOut.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comSelectOut.Size = New System.Drawing.Size(99, 29)
        Me.comSelectOut.TabIndex = 130
        Me.comSelectOut.Text = "一括未決済"
        Me.comSelectOut.UseVisualStyleBackColor = False
        '
        'comSelectJudg
        '
        Me.comSelectJudg.BackColor = System.Drawing.SystemColors.Control
        Me.comSelectJudg.Cursor = System.Windows.Forms.Cursors.Default
        Me.comSelectJudg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comSelectJudg.Location = New System.Drawing.Point(112, 56)
        Me.comSelectJudg.Name = "comSelectJudg"
        Me.comSelectJudg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comSelectJudg.Size = New System.Drawing.Size(99, 29)
        Me.comSelectJudg.TabIndex = 118
        Me.comSelectJudg.Text = "一括決裁"
        Me.comSelectJudg.UseVisualStyleBackColor = False
        '
        'framIllust
        '
        Me.framIllust.BackColor = System.Drawing.SystemColors.Info
        Me.framIllust.Controls.Add(Me.lblillust_2)
        Me.framIllust.Controls.Add(Me.lblillust_1)
        Me.framIllust.ForeColor = System.Drawing.SystemColors.ControlText
        Me.framIllust.Location = New System.Drawing.Point(70, 0)
        Me.framIllust.Name = "framIllust"
        Me.framIllust.Padding = New System.Windows.Forms.Padding(0)
        Me.framIllust.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.framIllust.Size = New System.Drawing.Size(253, 50)
        Me.framIllust.TabIndex = 114
        Me.framIllust.TabStop = False
        '
        'lblillust_2
        '
        Me.lblillust_2.BackColor = System.Drawing.Color.Transparent
        Me.lblillust_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblillust_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblillust_2.Location = New System.Drawing.Point(14, 28)
        Me.lblillust_2.Name = "lblillust_2"
        Me.lblillust_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblillust_2.Size = New System.Drawing.Size(218, 15)
        Me.lblillust_2.TabIndex = 116
        Me.lblillust_2.Text = "にします。（保留伝票は含まれない）"
        '
        'lblillust_1
        '
        Me.lblillust_1.BackColor = System.Drawing.Color.Transparent
        Me.lblillust_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblillust_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblillust_1.Location = New System.Drawing.Point(14, 14)
        Me.lblillust_1.Name = "lblillust_1"
        Me.lblillust_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblillust_1.Size = New System.Drawing.Size(218, 15)
        Me.lblillust_1.TabIndex = 115
        Me.lblillust_1.Text = "選択状態の未決済伝票を決裁、未決済"
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        '
        'ListView1
        '
        Me.ListView1.BackColor = System.Drawing.SystemColors.Window
        Me.ListView1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListView1.FullRowSelect = True
        Me.ListView1.GridLines = True
        Me.ListView1.HideSelection = False
        Me.ListView1.LabelEdit = True
        Me.ListView1.LargeImageList = Me.ImageList1
        Me.ListView1.Location = New System.Drawing.Point(0, 28)
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(260, 414)
        Me.ListView1.SmallImageList = Me.ImageList1
        Me.ListView1.TabIndex = 111
        Me.ListView1.UseCompatibleStateImageBehavior = False
        '
        'picList
        '
        Me.picList.BackColor = System.Drawing.SystemColors.Control
        Me.picList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picList.Controls.Add(Me.DTPicker2)
        Me.picList.Controls.Add(Me.DTPicker1)
        Me.picList.Controls.Add(Me._optDisp_0)
        Me.picList.Controls.Add(Me._optDisp_1)
        Me.picList.Controls.Add(Me._optDisp_2)
        Me.picList.Controls.Add(Me.chkDateSet)
        Me.picList.Controls.Add(Me.Label4)
        Me.picList.Cursor = System.Windows.Forms.Cursors.Default
        Me.picList.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.picList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picList.Location = New System.Drawing.Point(0, 441)
        Me.picList.Name = "picList"
        Me.picList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picList.Size = New System.Drawing.Size(260, 147)
        Me.picList.TabIndex = 9
        Me.picList.TabStop = True
        '
        'DTPicker2
        '
        Me.DTPicker2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DTPicker2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTPicker2.Location = New System.Drawing.Point(147, 108)
        Me.DTPicker2.Name = "DTPicker2"
        Me.DTPicker2.Size = New System.Drawing.Size(98, 20)
        Me.DTPicker2.TabIndex = 130
        '
        'DTPicker1
        '
        Me.DTPicker1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.DTPicker1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DTPicker1.Location = New System.Drawing.Point(10, 108)
        Me.DTPicker1.Name = "DTPicker1"
        Me.DTPicker1.Size = New System.Drawing.Size(98, 20)
        Me.DTPicker1.TabIndex = 129
        '
        '_optDisp_0
        '
        Me._optDisp_0.BackColor = System.Drawing.SystemColors.Control
        Me._optDisp_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optDisp_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optDisp_0.Location = New System.Drawing.Point(14, 14)
        Me._optDisp_0.Name = "_optDisp_0"
        Me._optDisp_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optDisp_0.Size = New System.Drawing.Size(148, 17)
        Me._optDisp_0.TabIndex = 127
        Me._optDisp_0.TabStop = True
        Me._optDisp_0.Text = "全て"
        Me._optDisp_0.UseVisualStyleBackColor = False
        '
        '_optDisp_1
        '
        Me._optDisp_1.BackColor = System.Drawing.SystemColors.Control
        Me._optDisp_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optDisp_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optDisp_1.Location = New System.Drawing.Point(14, 35)
        Me._optDisp_1.Name = "_optDisp_1"
        Me._optDisp_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optDisp_1.Size = New System.Drawing.Size(148, 17)
        Me._optDisp_1.TabIndex = 126
        Me._optDisp_1.TabStop = True
        Me._optDisp_1.Text = "未決済伝票"
        Me._optDisp_1.UseVisualStyleBackColor = False
        '
        '_optDisp_2
        '
        Me._optDisp_2.BackColor = System.Drawing.SystemColors.Control
        Me._optDisp_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optDisp_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optDisp_2.Location = New System.Drawing.Point(14, 56)
        Me._optDisp_2.Name = "_optDisp_2"
        Me._optDisp_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optDisp_2.Size = New System.Drawing.Size(148, 17)
        Me._optDisp_2.TabIndex = 125
        Me._optDisp_2.TabStop = True
        Me._optDisp_2.Text = "保留伝票"
        Me._optDisp_2.UseVisualStyleBackColor = False
        '
        'chkDateSet
        '
        Me.chkDateSet.BackColor = System.Drawing.SystemColors.Control
        Me.chkDateSet.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkDateSet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkDateSet.Location = New System.Drawing.Point(14, 80)
        Me.chkDateSet.Name = "chkDateSet"
        Me.chkDateSet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkDateSet.Size = New System.Drawing.Size(155, 17)
        Me.chkDateSet.TabIndex = 124
        Me.chkDateSet.Text = "伝票日付を指定"
        Me.chkDateSet.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(119, 112)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(22, 22)
        Me.Label4.TabIndex = 128
        Me.Label4.Text = "-"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'picInput
        '
        Me.picInput.BackColor = System.Drawing.SystemColors.Control
        Me.picInput.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picInput.Controls.Add(Me.comCheck)
        Me.picInput.Controls.Add(Me._optStatus_0)
        Me.picInput.Controls.Add(Me._optStatus_1)
        Me.picInput.Controls.Add(Me._optStatus_2)
        Me.picInput.Controls.Add(Me._comCalendar_0)
        Me.picInput.Controls.Add(Me.comAddNew)
        Me.picInput.Controls.Add(Me.Frame2)
        Me.picInput.Controls.Add(Me.comToroku)
        Me.picInput.Controls.Add(Me.Label1)
        Me.picInput.Controls.Add(Me.Panel1)
        Me.picInput.Cursor = System.Windows.Forms.Cursors.Default
        Me.picInput.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.picInput.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picInput.Location = New System.Drawing.Point(588, 28)
        Me.picInput.Name = "picInput"
        Me.picInput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picInput.Size = New System.Drawing.Size(402, 141)
        Me.picInput.TabIndex = 6
        Me.picInput.TabStop = True
        '
        'comCheck
        '
        Me.comCheck.BackColor = System.Drawing.Color.SkyBlue
        Me.comCheck.Cursor = System.Windows.Forms.Cursors.Default
        Me.comCheck.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comCheck.Location = New System.Drawing.Point(164, 99)
        Me.comCheck.Name = "comCheck"
        Me.comCheck.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comCheck.Size = New System.Drawing.Size(106, 29)
        Me.comCheck.TabIndex = 146
        Me.comCheck.Text = "発生伝票チェック"
        Me.comCheck.UseVisualStyleBackColor = False
        '
        '_optStatus_0
        '
        Me._optStatus_0.BackColor = System.Drawing.SystemColors.Control
        Me._optStatus_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optStatus_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._optStatus_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optStatus_0.Location = New System.Drawing.Point(21, 35)
        Me._optStatus_0.Name = "_optStatus_0"
        Me._optStatus_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optStatus_0.Size = New System.Drawing.Size(71, 20)
        Me._optStatus_0.TabIndex = 144
        Me._optStatus_0.Text = "決裁"
        Me._optStatus_0.UseVisualStyleBackColor = False
        '
        '_optStatus_1
        '
        Me._optStatus_1.BackColor = System.Drawing.SystemColors.Control
        Me._optStatus_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optStatus_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._optStatus_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optStatus_1.Location = New System.Drawing.Point(21, 56)
        Me._optStatus_1.Name = "_optStatus_1"
        Me._optStatus_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optStatus_1.Size = New System.Drawing.Size(113, 20)
        Me._optStatus_1.TabIndex = 143
        Me._optStatus_1.Text = "未決裁"
        Me._optStatus_1.UseVisualStyleBackColor = False
        '
        '_optStatus_2
        '
        Me._optStatus_2.BackColor = System.Drawing.SystemColors.Control
        Me._optStatus_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optStatus_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._optStatus_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optStatus_2.Location = New System.Drawing.Point(21, 77)
        Me._optStatus_2.Name = "_optStatus_2"
        Me._optStatus_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optStatus_2.Size = New System.Drawing.Size(113, 20)
        Me._optStatus_2.TabIndex = 142
        Me._optStatus_2.Text = "保留"
        Me._optStatus_2.UseVisualStyleBackColor = False
        '
        'comAddNew
        '
        Me.comAddNew.BackColor = System.Drawing.SystemColors.Control
        Me.comAddNew.Cursor = System.Windows.Forms.Cursors.Default
        Me.comAddNew.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comAddNew.Location = New System.Drawing.Point(37, 99)
        Me.comAddNew.Name = "comAddNew"
        Me.comAddNew.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comAddNew.Size = New System.Drawing.Size(99, 29)
        Me.comAddNew.TabIndex = 140
        Me.comAddNew.Text = "登  録"
        Me.comAddNew.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me._optDay_1)
        Me.Frame2.Controls.Add(Me._optDay_0)
        Me.Frame2.Controls.Add(Me.comDiaryPrint)
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(164, 0)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(233, 92)
        Me.Frame2.TabIndex = 136
        Me.Frame2.TabStop = False
        '
        '_optDay_1
        '
        Me._optDay_1.BackColor = System.Drawing.SystemColors.Control
        Me._optDay_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optDay_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optDay_1.Location = New System.Drawing.Point(14, 35)
        Me._optDay_1.Name = "_optDay_1"
        Me._optDay_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optDay_1.Size = New System.Drawing.Size(113, 17)
        Me._optDay_1.TabIndex = 139
        Me._optDay_1.TabStop = True
        Me._optDay_1.Text = "決裁日付で表示"
        Me._optDay_1.UseVisualStyleBackColor = False
        '
        '_optDay_0
        '
        Me._optDay_0.BackColor = System.Drawing.SystemColors.Control
        Me._optDay_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optDay_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optDay_0.Location = New System.Drawing.Point(14, 14)
        Me._optDay_0.Name = "_optDay_0"
        Me._optDay_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optDay_0.Size = New System.Drawing.Size(113, 17)
        Me._optDay_0.TabIndex = 138
        Me._optDay_0.TabStop = True
        Me._optDay_0.Text = "伝票日付で表示"
        Me._optDay_0.UseVisualStyleBackColor = False
        '
        'comDiaryPrint
        '
        Me.comDiaryPrint.BackColor = System.Drawing.SystemColors.Control
        Me.comDiaryPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.comDiaryPrint.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.comDiaryPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comDiaryPrint.Location = New System.Drawing.Point(120, 56)
        Me.comDiaryPrint.Name = "comDiaryPrint"
        Me.comDiaryPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comDiaryPrint.Size = New System.Drawing.Size(106, 29)
        Me.comDiaryPrint.TabIndex = 137
        Me.comDiaryPrint.TabStop = False
        Me.comDiaryPrint.Text = "仕訳日記帳印刷"
        Me.comDiaryPrint.UseVisualStyleBackColor = False
        '
        'comToroku
        '
        Me.comToroku.BackColor = System.Drawing.Color.PaleGreen
        Me.comToroku.Cursor = System.Windows.Forms.Cursors.Default
        Me.comToroku.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comToroku.Location = New System.Drawing.Point(284, 99)
        Me.comToroku.Name = "comToroku"
        Me.comToroku.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comToroku.Size = New System.Drawing.Size(106, 29)
        Me.comToroku.TabIndex = 117
        Me.comToroku.Text = "元帳転記"
        Me.comToroku.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.Label1.Location = New System.Drawing.Point(14, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(85, 18)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "登録伝票番号"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Controls.Add(Me.lblDnNumber1)
        Me.Panel1.Location = New System.Drawing.Point(10, 7)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(150, 28)
        Me.Panel1.TabIndex = 147
        '
        'lblDnNumber1
        '
        Me.lblDnNumber1.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblDnNumber1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblDnNumber1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDnNumber1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDnNumber1.Location = New System.Drawing.Point(95, 3)
        Me.lblDnNumber1.Name = "lblDnNumber1"
        Me.lblDnNumber1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDnNumber1.Size = New System.Drawing.Size(39, 20)
        Me.lblDnNumber1.TabIndex = 8
        Me.lblDnNumber1.Text = "Label2"
        Me.lblDnNumber1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'picPreview
        '
        Me.picPreview.BackColor = System.Drawing.SystemColors.ControlDark
        Me.picPreview.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picPreview.Controls.Add(Me.frmSpacer)
        Me.picPreview.Controls.Add(Me.HScroll1)
        Me.picPreview.Controls.Add(Me.VScroll1)
        Me.picPreview.Controls.Add(Me.PanelSheet)
        Me.picPreview.Cursor = System.Windows.Forms.Cursors.Default
        Me.picPreview.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.picPreview.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picPreview.Location = New System.Drawing.Point(259, 168)
        Me.picPreview.Name = "picPreview"
        Me.picPreview.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picPreview.Size = New System.Drawing.Size(732, 420)
        Me.picPreview.TabIndex = 5
        Me.picPreview.TabStop = True
        '
        'frmSpacer
        '
        Me.frmSpacer.BackColor = System.Drawing.SystemColors.Control
        Me.frmSpacer.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmSpacer.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmSpacer.Location = New System.Drawing.Point(462, 392)
        Me.frmSpacer.Name = "frmSpacer"
        Me.frmSpacer.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmSpacer.Size = New System.Drawing.Size(17, 17)
        Me.frmSpacer.TabIndex = 100
        Me.frmSpacer.Text = "Frame2"
        '
        'HScroll1
        '
        Me.HScroll1.Cursor = System.Windows.Forms.Cursors.Default
        Me.HScroll1.LargeChange = 1
        Me.HScroll1.Location = New System.Drawing.Point(42, 392)
        Me.HScroll1.Maximum = 32767
        Me.HScroll1.Minimum = 100
        Me.HScroll1.Name = "HScroll1"
        Me.HScroll1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.HScroll1.Size = New System.Drawing.Size(419, 17)
        Me.HScroll1.TabIndex = 98
        Me.HScroll1.Value = 100
        '
        'VScroll1
        '
        Me.VScroll1.Cursor = System.Windows.Forms.Cursors.Default
        Me.VScroll1.LargeChange = 1
        Me.VScroll1.Location = New System.Drawing.Point(672, 84)
        Me.VScroll1.Maximum = 63
        Me.VScroll1.Name = "VScroll1"
        Me.VScroll1.Size = New System.Drawing.Size(17, 214)
        Me.VScroll1.TabIndex = 97
        Me.VScroll1.Value = 63
        '
        'PanelSheet
        '
        Me.PanelSheet.BackColor = System.Drawing.SystemColors.Window
        Me.PanelSheet.Controls.Add(Me.Line50)
        Me.PanelSheet.Controls.Add(Me.Line49)
        Me.PanelSheet.Controls.Add(Me.Line40)
        Me.PanelSheet.Controls.Add(Me.Line39)
        Me.PanelSheet.Controls.Add(Me.Line46)
        Me.PanelSheet.Controls.Add(Me.Line45)
        Me.PanelSheet.Controls.Add(Me.Line43)
        Me.PanelSheet.Controls.Add(Me.Line42)
        Me.PanelSheet.Controls.Add(Me.Line48)
        Me.PanelSheet.Controls.Add(Me.Line38)
        Me.PanelSheet.Controls.Add(Me.Line44)
        Me.PanelSheet.Controls.Add(Me.Line41)
        Me.PanelSheet.Controls.Add(Me.Line47)
        Me.PanelSheet.Controls.Add(Me.Line31)
        Me.PanelSheet.Controls.Add(Me.Line19)
        Me.PanelSheet.Controls.Add(Me.Line17)
        Me.PanelSheet.Controls.Add(Me.Line30)
        Me.PanelSheet.Controls.Add(Me.Line27)
        Me.PanelSheet.Controls.Add(Me.Line16)
        Me.PanelSheet.Controls.Add(Me.Line14)
        Me.PanelSheet.Controls.Add(Me.Line23)
        Me.PanelSheet.Controls.Add(Me.Line21)
        Me.PanelSheet.Controls.Add(Me.Line11)
        Me.PanelSheet.Controls.Add(Me.Line9)
        Me.PanelSheet.Controls.Add(Me.Line28)
        Me.PanelSheet.Controls.Add(Me.Line15)
        Me.PanelSheet.Controls.Add(Me.Line22)
        Me.PanelSheet.Controls.Add(Me.Line10)
        Me.PanelSheet.Controls.Add(Me.Line24)
        Me.PanelSheet.Controls.Add(Me.Line8)
        Me.PanelSheet.Controls.Add(Me.Line6)
        Me.PanelSheet.Controls.Add(Me.Line36)
        Me.PanelSheet.Controls.Add(Me.Line34)
        Me.PanelSheet.Controls.Add(Me.Line32)
        Me.PanelSheet.Controls.Add(Me.Line18)
        Me.PanelSheet.Controls.Add(Me.Line13)
        Me.PanelSheet.Controls.Add(Me.Line37)
        Me.PanelSheet.Controls.Add(Me.Line35)
        Me.PanelSheet.Controls.Add(Me.Line33)
        Me.PanelSheet.Controls.Add(Me.Line20)
        Me.PanelSheet.Controls.Add(Me.Line7)
        Me.PanelSheet.Controls.Add(Me.Line5)
        Me.PanelSheet.Controls.Add(Me.Line12)
        Me.PanelSheet.Controls.Add(Me.Line1)
        Me.PanelSheet.Controls.Add(Me.Line2)
        Me.PanelSheet.Controls.Add(Me.Line26)
        Me.PanelSheet.Controls.Add(Me.Line53)
        Me.PanelSheet.Controls.Add(Me.Line52)
        Me.PanelSheet.Controls.Add(Me.Line51)
        Me.PanelSheet.Controls.Add(Me.Line3)
        Me.PanelSheet.Controls.Add(Me.Line4)
        Me.PanelSheet.Controls.Add(Me.VScroll2)
        Me.PanelSheet.Controls.Add(Me._lblKanjyoNameB_4)
        Me.PanelSheet.Controls.Add(Me._lblKanjyoNameB_3)
        Me.PanelSheet.Controls.Add(Me._lblKanjyoNameB_2)
        Me.PanelSheet.Controls.Add(Me._lblKanjyoNameB_1)
        Me.PanelSheet.Controls.Add(Me._lblKanjyoNameB_0)
        Me.PanelSheet.Controls.Add(Me._lblOutLine_4)
        Me.PanelSheet.Controls.Add(Me._lblOutLine_3)
        Me.PanelSheet.Controls.Add(Me._lblOutLine_2)
        Me.PanelSheet.Controls.Add(Me._lblOutLine_1)
        Me.PanelSheet.Controls.Add(Me._lblOutLine_0)
        Me.PanelSheet.Controls.Add(Me.lblDiff)
        Me.PanelSheet.Controls.Add(Me.Label21)
        Me.PanelSheet.Controls.Add(Me.lblTotalB)
        Me.PanelSheet.Controls.Add(Me.Label20)
        Me.PanelSheet.Controls.Add(Me.lblTotalA)
        Me.PanelSheet.Controls.Add(Me.Label5)
        Me.PanelSheet.Controls.Add(Me._lblMoneyB_4)
        Me.PanelSheet.Controls.Add(Me._lblMoneyB_3)
        Me.PanelSheet.Controls.Add(Me._lblMoneyB_2)
        Me.PanelSheet.Controls.Add(Me._lblMoneyB_1)
        Me.PanelSheet.Controls.Add(Me._lblMoneyB_0)
        Me.PanelSheet.Controls.Add(Me._lblTaxB_4)
        Me.PanelSheet.Controls.Add(Me._lblTaxB_3)
        Me.PanelSheet.Controls.Add(Me._lblTaxB_2)
        Me.PanelSheet.Controls.Add(Me._lblTaxB_1)
        Me.PanelSheet.Controls.Add(Me._lblTaxB_0)
        Me.PanelSheet.Controls.Add(Me._lblTariffB_4)
        Me.PanelSheet.Controls.Add(Me._lblTariffB_3)
        Me.PanelSheet.Controls.Add(Me._lblTariffB_2)
        Me.PanelSheet.Controls.Add(Me._lblTariffB_1)
        Me.PanelSheet.Controls.Add(Me._lblTariffB_0)
        Me.PanelSheet.Controls.Add(Me._lblTaxTypeB_4)
        Me.PanelSheet.Controls.Add(Me._lblTaxTypeB_3)
        Me.PanelSheet.Controls.Add(Me._lblTaxTypeB_2)
        Me.PanelSheet.Controls.Add(Me._lblTaxTypeB_1)
        Me.PanelSheet.Controls.Add(Me._lblTaxTypeB_0)
        Me.PanelSheet.Controls.Add(Me.lblCode)
        Me.PanelSheet.Controls.Add(Me._lblTaxA_2)
        Me.PanelSheet.Controls.Add(Me._lblKanjyoNameA_2)
        Me.PanelSheet.Controls.Add(Me._lblTaxA_4)
        Me.PanelSheet.Controls.Add(Me._lblKanjyoNameA_4)
        Me.PanelSheet.Controls.Add(Me._lblKanjyoNameA_3)
        Me.PanelSheet.Controls.Add(Me._lblKanjyoNameA_0)
        Me.PanelSheet.Controls.Add(Me._lblKanjyoNameA_1)
        Me.PanelSheet.Controls.Add(Me._lblNumber_2)
        Me.PanelSheet.Controls.Add(Me._lblNumber_4)
        Me.PanelSheet.Controls.Add(Me._lblNumber_3)
        Me.PanelSheet.Controls.Add(Me._lblNumber_1)
        Me.PanelSheet.Controls.Add(Me._lblTaxA_3)
        Me.PanelSheet.Controls.Add(Me._lblTaxA_1)
        Me.PanelSheet.Controls.Add(Me._lblTaxA_0)
        Me.PanelSheet.Controls.Add(Me._lblNumber_0)
        Me.PanelSheet.Controls.Add(Me.Label19)
        Me.PanelSheet.Controls.Add(Me.Label17)
        Me.PanelSheet.Controls.Add(Me.Label16)
        Me.PanelSheet.Controls.Add(Me.Label15)
        Me.PanelSheet.Controls.Add(Me.Label14)
        Me.PanelSheet.Controls.Add(Me.Label13)
        Me.PanelSheet.Controls.Add(Me.Label12)
        Me.PanelSheet.Controls.Add(Me.Label11)
        Me.PanelSheet.Controls.Add(Me.Label10)
        Me.PanelSheet.Controls.Add(Me.Label9)
        Me.PanelSheet.Controls.Add(Me.Label8)
        Me.PanelSheet.Controls.Add(Me.Label7)
        Me.PanelSheet.Controls.Add(Me.Label6)
        Me.PanelSheet.Controls.Add(Me.Label18)
        Me.PanelSheet.Controls.Add(Me.Label22)
        Me.PanelSheet.Controls.Add(Me.Label23)
        Me.PanelSheet.Controls.Add(Me.Label24)
        Me.PanelSheet.Controls.Add(Me.lblDnNumber2)
        Me.PanelSheet.Controls.Add(Me.lblInputDate)
        Me.PanelSheet.Controls.Add(Me._lblMoneyA_0)
        Me.PanelSheet.Controls.Add(Me._lblKanjyoCodeA_0)
        Me.PanelSheet.Controls.Add(Me._lblTariffA_0)
        Me.PanelSheet.Controls.Add(Me._lblTaxTypeA_0)
        Me.PanelSheet.Controls.Add(Me._lblKanjyoCodeA_1)
        Me.PanelSheet.Controls.Add(Me._lblKanjyoCodeA_2)
        Me.PanelSheet.Controls.Add(Me._lblKanjyoCodeA_3)
        Me.PanelSheet.Controls.Add(Me._lblKanjyoCodeA_4)
        Me.PanelSheet.Controls.Add(Me._lblTaxTypeA_3)
        Me.PanelSheet.Controls.Add(Me._lblTaxTypeA_2)
        Me.PanelSheet.Controls.Add(Me._lblTaxTypeA_1)
        Me.PanelSheet.Controls.Add(Me._lblTaxTypeA_4)
        Me.PanelSheet.Controls.Add(Me._lblTariffA_1)
        Me.PanelSheet.Controls.Add(Me._lblTariffA_2)
        Me.PanelSheet.Controls.Add(Me._lblTariffA_3)
        Me.PanelSheet.Controls.Add(Me._lblTariffA_4)
        Me.PanelSheet.Controls.Add(Me._lblMoneyA_1)
        Me.PanelSheet.Controls.Add(Me._lblMoneyA_2)
        Me.PanelSheet.Controls.Add(Me._lblMoneyA_3)
        Me.PanelSheet.Controls.Add(Me._lblMoneyA_4)
        Me.PanelSheet.Controls.Add(Me._lblKanjyoCodeB_0)
        Me.PanelSheet.Controls.Add(Me._lblKanjyoCodeB_1)
        Me.PanelSheet.Controls.Add(Me._lblKanjyoCodeB_2)
        Me.PanelSheet.Controls.Add(Me._lblKanjyoCodeB_3)
        Me.PanelSheet.Controls.Add(Me._lblKanjyoCodeB_4)
        Me.PanelSheet.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelSheet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelSheet.Location = New System.Drawing.Point(7, 7)
        Me.PanelSheet.Name = "PanelSheet"
        Me.PanelSheet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelSheet.Size = New System.Drawing.Size(655, 402)
        Me.PanelSheet.TabIndex = 10
        Me.PanelSheet.Text = "Frame2"
        '
        'Line50
        '
        Me.Line50.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line50.Location = New System.Drawing.Point(412, 298)
        Me.Line50.Name = "Line50"
        Me.Line50.Size = New System.Drawing.Size(1, 22)
        Me.Line50.TabIndex = 161
        '
        'Line49
        '
        Me.Line49.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line49.Location = New System.Drawing.Point(412, 256)
        Me.Line49.Name = "Line49"
        Me.Line49.Size = New System.Drawing.Size(1, 22)
        Me.Line49.TabIndex = 160
        '
        'Line40
        '
        Me.Line40.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line40.Location = New System.Drawing.Point(292, 298)
        Me.Line40.Name = "Line40"
        Me.Line40.Size = New System.Drawing.Size(1, 22)
        Me.Line40.TabIndex = 159
        '
        'Line39
        '
        Me.Line39.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line39.Location = New System.Drawing.Point(292, 256)
        Me.Line39.Name = "Line39"
        Me.Line39.Size = New System.Drawing.Size(1, 22)
        Me.Line39.TabIndex = 158
        '
        'Line46
        '
        Me.Line46.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line46.Location = New System.Drawing.Point(202, 298)
        Me.Line46.Name = "Line46"
        Me.Line46.Size = New System.Drawing.Size(1, 22)
        Me.Line46.TabIndex = 157
        '
        'Line45
        '
        Me.Line45.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line45.Location = New System.Drawing.Point(202, 256)
        Me.Line45.Name = "Line45"
        Me.Line45.Size = New System.Drawing.Size(1, 22)
        Me.Line45.TabIndex = 156
        '
        'Line43
        '
        Me.Line43.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line43.Location = New System.Drawing.Point(82, 298)
        Me.Line43.Name = "Line43"
        Me.Line43.Size = New System.Drawing.Size(1, 22)
        Me.Line43.TabIndex = 155
        '
        'Line42
        '
        Me.Line42.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line42.Location = New System.Drawing.Point(82, 256)
        Me.Line42.Name = "Line42"
        Me.Line42.Size = New System.Drawing.Size(1, 22)
        Me.Line42.TabIndex = 154
        '
        'Line48
        '
        Me.Line48.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line48.Location = New System.Drawing.Point(412, 214)
        Me.Line48.Name = "Line48"
        Me.Line48.Size = New System.Drawing.Size(1, 22)
        Me.Line48.TabIndex = 153
        '
        'Line38
        '
        Me.Line38.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line38.Location = New System.Drawing.Point(292, 214)
        Me.Line38.Name = "Line38"
        Me.Line38.Size = New System.Drawing.Size(1, 22)
        Me.Line38.TabIndex = 152
        '
        'Line44
        '
        Me.Line44.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line44.Location = New System.Drawing.Point(202, 214)
        Me.Line44.Name = "Line44"
        Me.Line44.Size = New System.Drawing.Size(1, 22)
        Me.Line44.TabIndex = 151
        '
        'Line41
        '
        Me.Line41.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line41.Location = New System.Drawing.Point(82, 214)
        Me.Line41.Name = "Line41"
        Me.Line41.Size = New System.Drawing.Size(1, 22)
        Me.Line41.TabIndex = 150
        '
        'Line47
        '
        Me.Line47.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line47.Location = New System.Drawing.Point(412, 172)
        Me.Line47.Name = "Line47"
        Me.Line47.Size = New System.Drawing.Size(1, 22)
        Me.Line47.TabIndex = 149
        '
        'Line31
        '
        Me.Line31.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line31.Location = New System.Drawing.Point(292, 172)
        Me.Line31.Name = "Line31"
        Me.Line31.Size = New System.Drawing.Size(1, 22)
        Me.Line31.TabIndex = 148
        '
        'Line19
        '
        Me.Line19.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line19.Location = New System.Drawing.Point(202, 172)
        Me.Line19.Name = "Line19"
        Me.Line19.Size = New System.Drawing.Size(1, 22)
        Me.Line19.TabIndex = 147
        '
        'Line17
        '
        Me.Line17.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line17.Location = New System.Drawing.Point(82, 172)
        Me.Line17.Name = "Line17"
        Me.Line17.Size = New System.Drawing.Size(1, 22)
        Me.Line17.TabIndex = 146
        '
        'Line30
        '
        Me.Line30.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line30.Location = New System.Drawing.Point(412, 130)
        Me.Line30.Name = "Line30"
        Me.Line30.Size = New System.Drawing.Size(1, 22)
        Me.Line30.TabIndex = 145
        '
        'Line27
        '
        Me.Line27.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line27.Location = New System.Drawing.Point(292, 130)
        Me.Line27.Name = "Line27"
        Me.Line27.Size = New System.Drawing.Size(1, 22)
        Me.Line27.TabIndex = 144
        '
        'Line16
        '
        Me.Line16.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line16.Location = New System.Drawing.Point(202, 130)
        Me.Line16.Name = "Line16"
        Me.Line16.Size = New System.Drawing.Size(1, 22)
        Me.Line16.TabIndex = 143
        '
        'Line14
        '
        Me.Line14.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line14.Location = New System.Drawing.Point(82, 130)
        Me.Line14.Name = "Line14"
        Me.Line14.Size = New System.Drawing.Size(1, 22)
        Me.Line14.TabIndex = 142
        Me.Line14.Text = "Label2"
        '
        'Line23
        '
        Me.Line23.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line23.Location = New System.Drawing.Point(412, 85)
        Me.Line23.Name = "Line23"
        Me.Line23.Size = New System.Drawing.Size(1, 20)
        Me.Line23.TabIndex = 141
        '
        'Line21
        '
        Me.Line21.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line21.Location = New System.Drawing.Point(292, 85)
        Me.Line21.Name = "Line21"
        Me.Line21.Size = New System.Drawing.Size(1, 20)
        Me.Line21.TabIndex = 140
        Me.Line21.Text = "Label2"
        '
        'Line11
        '
        Me.Line11.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line11.Location = New System.Drawing.Point(202, 85)
        Me.Line11.Name = "Line11"
        Me.Line11.Size = New System.Drawing.Size(1, 20)
        Me.Line11.TabIndex = 139
        '
        'Line9
        '
        Me.Line9.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line9.Location = New System.Drawing.Point(82, 85)
        Me.Line9.Name = "Line9"
        Me.Line9.Size = New System.Drawing.Size(1, 20)
        Me.Line9.TabIndex = 138
        '
        'Line28
        '
        Me.Line28.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line28.Location = New System.Drawing.Point(373, 130)
        Me.Line28.Name = "Line28"
        Me.Line28.Size = New System.Drawing.Size(1, 211)
        Me.Line28.TabIndex = 137
        '
        'Line15
        '
        Me.Line15.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line15.Location = New System.Drawing.Point(163, 130)
        Me.Line15.Name = "Line15"
        Me.Line15.Size = New System.Drawing.Size(1, 211)
        Me.Line15.TabIndex = 136
        '
        'Line22
        '
        Me.Line22.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line22.Location = New System.Drawing.Point(373, 85)
        Me.Line22.Name = "Line22"
        Me.Line22.Size = New System.Drawing.Size(1, 43)
        Me.Line22.TabIndex = 135
        '
        'Line10
        '
        Me.Line10.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line10.Location = New System.Drawing.Point(163, 85)
        Me.Line10.Name = "Line10"
        Me.Line10.Size = New System.Drawing.Size(1, 43)
        Me.Line10.TabIndex = 134
        '
        'Line24
        '
        Me.Line24.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line24.Location = New System.Drawing.Point(460, 65)
        Me.Line24.Name = "Line24"
        Me.Line24.Size = New System.Drawing.Size(1, 276)
        Me.Line24.TabIndex = 133
        '
        'Line8
        '
        Me.Line8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line8.Location = New System.Drawing.Point(250, 65)
        Me.Line8.Name = "Line8"
        Me.Line8.Size = New System.Drawing.Size(1, 276)
        Me.Line8.TabIndex = 132
        '
        'Line6
        '
        Me.Line6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line6.Location = New System.Drawing.Point(40, 65)
        Me.Line6.Name = "Line6"
        Me.Line6.Size = New System.Drawing.Size(1, 276)
        Me.Line6.TabIndex = 131
        Me.Line6.Text = "Label2"
        '
        'Line36
        '
        Me.Line36.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line36.Location = New System.Drawing.Point(40, 319)
        Me.Line36.Name = "Line36"
        Me.Line36.Size = New System.Drawing.Size(420, 1)
        Me.Line36.TabIndex = 130
        '
        'Line34
        '
        Me.Line34.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line34.Location = New System.Drawing.Point(40, 277)
        Me.Line34.Name = "Line34"
        Me.Line34.Size = New System.Drawing.Size(420, 1)
        Me.Line34.TabIndex = 129
        '
        'Line32
        '
        Me.Line32.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line32.Location = New System.Drawing.Point(40, 235)
        Me.Line32.Name = "Line32"
        Me.Line32.Size = New System.Drawing.Size(420, 1)
        Me.Line32.TabIndex = 128
        '
        'Line18
        '
        Me.Line18.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line18.Location = New System.Drawing.Point(40, 193)
        Me.Line18.Name = "Line18"
        Me.Line18.Size = New System.Drawing.Size(420, 1)
        Me.Line18.TabIndex = 127
        '
        'Line13
        '
        Me.Line13.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line13.Location = New System.Drawing.Point(40, 151)
        Me.Line13.Name = "Line13"
        Me.Line13.Size = New System.Drawing.Size(420, 1)
        Me.Line13.TabIndex = 126
        '
        'Line37
        '
        Me.Line37.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line37.Location = New System.Drawing.Point(15, 340)
        Me.Line37.Name = "Line37"
        Me.Line37.Size = New System.Drawing.Size(600, 1)
        Me.Line37.TabIndex = 125
        '
        'Line35
        '
        Me.Line35.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line35.Location = New System.Drawing.Point(15, 298)
        Me.Line35.Name = "Line35"
        Me.Line35.Size = New System.Drawing.Size(600, 1)
        Me.Line35.TabIndex = 124
        '
        'Line33
        '
        Me.Line33.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line33.Location = New System.Drawing.Point(15, 256)
        Me.Line33.Name = "Line33"
        Me.Line33.Size = New System.Drawing.Size(600, 1)
        Me.Line33.TabIndex = 123
        '
        'Line20
        '
        Me.Line20.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line20.Location = New System.Drawing.Point(15, 214)
        Me.Line20.Name = "Line20"
        Me.Line20.Size = New System.Drawing.Size(600, 1)
        Me.Line20.TabIndex = 122
        '
        'Line7
        '
        Me.Line7.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line7.Location = New System.Drawing.Point(15, 172)
        Me.Line7.Name = "Line7"
        Me.Line7.Size = New System.Drawing.Size(600, 1)
        Me.Line7.TabIndex = 121
        '
        'Line5
        '
        Me.Line5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line5.Location = New System.Drawing.Point(15, 130)
        Me.Line5.Name = "Line5"
        Me.Line5.Size = New System.Drawing.Size(600, 1)
        Me.Line5.TabIndex = 120
        '
        'Line12
        '
        Me.Line12.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line12.Location = New System.Drawing.Point(15, 127)
        Me.Line12.Name = "Line12"
        Me.Line12.Size = New System.Drawing.Size(600, 1)
        Me.Line12.TabIndex = 119
        '
        'Line1
        '
        Me.Line1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line1.Location = New System.Drawing.Point(40, 105)
        Me.Line1.Name = "Line1"
        Me.Line1.Size = New System.Drawing.Size(420, 1)
        Me.Line1.TabIndex = 118
        '
        'Line2
        '
        Me.Line2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line2.Location = New System.Drawing.Point(15, 85)
        Me.Line2.Name = "Line2"
        Me.Line2.Size = New System.Drawing.Size(600, 1)
        Me.Line2.TabIndex = 117
        '
        'Line26
        '
        Me.Line26.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line26.Location = New System.Drawing.Point(15, 65)
        Me.Line26.Name = "Line26"
        Me.Line26.Size = New System.Drawing.Size(600, 1)
        Me.Line26.TabIndex = 116
        '
        'Line53
        '
        Me.Line53.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line53.Location = New System.Drawing.Point(487, 373)
        Me.Line53.Name = "Line53"
        Me.Line53.Size = New System.Drawing.Size(131, 1)
        Me.Line53.TabIndex = 115
        '
        'Line52
        '
        Me.Line52.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line52.Location = New System.Drawing.Point(286, 373)
        Me.Line52.Name = "Line52"
        Me.Line52.Size = New System.Drawing.Size(174, 1)
        Me.Line52.TabIndex = 114
        '
        'Line51
        '
        Me.Line51.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line51.Location = New System.Drawing.Point(81, 373)
        Me.Line51.Name = "Line51"
        Me.Line51.Size = New System.Drawing.Size(168, 1)
        Me.Line51.TabIndex = 113
        '
        'Line3
        '
        Me.Line3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line3.Location = New System.Drawing.Point(240, 40)
        Me.Line3.Name = "Line3"
        Me.Line3.Size = New System.Drawing.Size(200, 1)
        Me.Line3.TabIndex = 112
        '
        'Line4
        '
        Me.Line4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Line4.Location = New System.Drawing.Point(33, 40)
        Me.Line4.Name = "Line4"
        Me.Line4.Size = New System.Drawing.Size(110, 1)
        Me.Line4.TabIndex = 111
        '
        'VScroll2
        '
        Me.VScroll2.Cursor = System.Windows.Forms.Cursors.Default
        Me.VScroll2.LargeChange = 4
        Me.VScroll2.Location = New System.Drawing.Point(630, 132)
        Me.VScroll2.Maximum = 63
        Me.VScroll2.Name = "VScroll2"
        Me.VScroll2.Size = New System.Drawing.Size(17, 211)
        Me.VScroll2.TabIndex = 99
        Me.VScroll2.Value = 1
        '
        '_lblKanjyoNameB_4
        '
        Me._lblKanjyoNameB_4.BackColor = System.Drawing.Color.Transparent
        Me._lblKanjyoNameB_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblKanjyoNameB_4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblKanjyoNameB_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblKanjyoNameB_4.Location = New System.Drawing.Point(252, 324)
        Me._lblKanjyoNameB_4.Name = "_lblKanjyoNameB_4"
        Me._lblKanjyoNameB_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblKanjyoNameB_4.Size = New System.Drawing.Size(117, 16)
        Me._lblKanjyoNameB_4.TabIndex = 110
        Me._lblKanjyoNameB_4.Text = "Label2"
        '
        '_lblKanjyoNameB_3
        '
        Me._lblKanjyoNameB_3.BackColor = System.Drawing.Color.Transparent
        Me._lblKanjyoNameB_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblKanjyoNameB_3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblKanjyoNameB_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblKanjyoNameB_3.Location = New System.Drawing.Point(252, 282)
        Me._lblKanjyoNameB_3.Name = "_lblKanjyoNameB_3"
        Me._lblKanjyoNameB_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblKanjyoNameB_3.Size = New System.Drawing.Size(117, 16)
        Me._lblKanjyoNameB_3.TabIndex = 109
        Me._lblKanjyoNameB_3.Text = "Label2"
        '
        '_lblKanjyoNameB_2
        '
        Me._lblKanjyoNameB_2.BackColor = System.Drawing.Color.Transparent
        Me._lblKanjyoNameB_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblKanjyoNameB_2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblKanjyoNameB_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblKanjyoNameB_2.Location = New System.Drawing.Point(252, 240)
        Me._lblKanjyoNameB_2.Name = "_lblKanjyoNameB_2"
        Me._lblKanjyoNameB_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblKanjyoNameB_2.Size = New System.Drawing.Size(117, 16)
        Me._lblKanjyoNameB_2.TabIndex = 108
        Me._lblKanjyoNameB_2.Text = "Label2"
        '
        '_lblKanjyoNameB_1
        '
        Me._lblKanjyoNameB_1.BackColor = System.Drawing.Color.Transparent
        Me._lblKanjyoNameB_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblKanjyoNameB_1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblKanjyoNameB_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblKanjyoNameB_1.Location = New System.Drawing.Point(252, 198)
        Me._lblKanjyoNameB_1.Name = "_lblKanjyoNameB_1"
        Me._lblKanjyoNameB_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblKanjyoNameB_1.Size = New System.Drawing.Size(117, 16)
        Me._lblKanjyoNameB_1.TabIndex = 107
        Me._lblKanjyoNameB_1.Text = "Label2"
        '
        '_lblKanjyoNameB_0
        '
        Me._lblKanjyoNameB_0.BackColor = System.Drawing.Color.Transparent
        Me._lblKanjyoNameB_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblKanjyoNameB_0.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblKanjyoNameB_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblKanjyoNameB_0.Location = New System.Drawing.Point(252, 156)
        Me._lblKanjyoNameB_0.Name = "_lblKanjyoNameB_0"
        Me._lblKanjyoNameB_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblKanjyoNameB_0.Size = New System.Drawing.Size(117, 16)
        Me._lblKanjyoNameB_0.TabIndex = 106
        Me._lblKanjyoNameB_0.Text = "Label2"
        '
        '_lblOutLine_4
        '
        Me._lblOutLine_4.BackColor = System.Drawing.Color.Transparent
        Me._lblOutLine_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOutLine_4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblOutLine_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOutLine_4.Location = New System.Drawing.Point(462, 312)
        Me._lblOutLine_4.Name = "_lblOutLine_4"
        Me._lblOutLine_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOutLine_4.Size = New System.Drawing.Size(166, 13)
        Me._lblOutLine_4.TabIndex = 105
        Me._lblOutLine_4.Text = "Label2"
        '
        '_lblOutLine_3
        '
        Me._lblOutLine_3.BackColor = System.Drawing.Color.Transparent
        Me._lblOutLine_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOutLine_3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblOutLine_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOutLine_3.Location = New System.Drawing.Point(462, 270)
        Me._lblOutLine_3.Name = "_lblOutLine_3"
        Me._lblOutLine_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOutLine_3.Size = New System.Drawing.Size(166, 13)
        Me._lblOutLine_3.TabIndex = 104
        Me._lblOutLine_3.Text = "Label2"
        '
        '_lblOutLine_2
        '
        Me._lblOutLine_2.BackColor = System.Drawing.Color.Transparent
        Me._lblOutLine_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOutLine_2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblOutLine_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOutLine_2.Location = New System.Drawing.Point(462, 228)
        Me._lblOutLine_2.Name = "_lblOutLine_2"
        Me._lblOutLine_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOutLine_2.Size = New System.Drawing.Size(166, 13)
        Me._lblOutLine_2.TabIndex = 103
        Me._lblOutLine_2.Text = "Label2"
        '
        '_lblOutLine_1
        '
        Me._lblOutLine_1.BackColor = System.Drawing.Color.Transparent
        Me._lblOutLine_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOutLine_1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblOutLine_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOutLine_1.Location = New System.Drawing.Point(462, 183)
        Me._lblOutLine_1.Name = "_lblOutLine_1"
        Me._lblOutLine_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOutLine_1.Size = New System.Drawing.Size(166, 13)
        Me._lblOutLine_1.TabIndex = 102
        Me._lblOutLine_1.Text = "Label2"
        '
        '_lblOutLine_0
        '
        Me._lblOutLine_0.BackColor = System.Drawing.Color.Transparent
        Me._lblOutLine_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblOutLine_0.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblOutLine_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblOutLine_0.Location = New System.Drawing.Point(462, 144)
        Me._lblOutLine_0.Name = "_lblOutLine_0"
        Me._lblOutLine_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblOutLine_0.Size = New System.Drawing.Size(166, 13)
        Me._lblOutLine_0.TabIndex = 101
        Me._lblOutLine_0.Text = "Label2"
        '
        'lblDiff
        '
        Me.lblDiff.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblDiff.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDiff.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDiff.Location = New System.Drawing.Point(532, 357)
        Me.lblDiff.Name = "lblDiff"
        Me.lblDiff.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDiff.Size = New System.Drawing.Size(82, 16)
        Me.lblDiff.TabIndex = 96
        Me.lblDiff.Text = "0"
        Me.lblDiff.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.Transparent
        Me.Label21.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label21.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label21.Location = New System.Drawing.Point(483, 357)
        Me.Label21.Name = "Label21"
        Me.Label21.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label21.Size = New System.Drawing.Size(38, 16)
        Me.Label21.TabIndex = 95
        Me.Label21.Text = "差額"
        '
        'lblTotalB
        '
        Me.lblTotalB.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblTotalB.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotalB.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTotalB.Location = New System.Drawing.Point(375, 357)
        Me.lblTotalB.Name = "lblTotalB"
        Me.lblTotalB.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotalB.Size = New System.Drawing.Size(82, 16)
        Me.lblTotalB.TabIndex = 94
        Me.lblTotalB.Text = "0"
        Me.lblTotalB.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.Transparent
        Me.Label20.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label20.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label20.Location = New System.Drawing.Point(282, 357)
        Me.Label20.Name = "Label20"
        Me.Label20.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label20.Size = New System.Drawing.Size(85, 16)
        Me.Label20.TabIndex = 93
        Me.Label20.Text = "貸方金額合計"
        '
        'lblTotalA
        '
        Me.lblTotalA.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblTotalA.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotalA.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTotalA.Location = New System.Drawing.Point(165, 357)
        Me.lblTotalA.Name = "lblTotalA"
        Me.lblTotalA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotalA.Size = New System.Drawing.Size(82, 16)
        Me.lblTotalA.TabIndex = 92
        Me.lblTotalA.Text = "0"
        Me.lblTotalA.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(78, 357)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(85, 16)
        Me.Label5.TabIndex = 91
        Me.Label5.Text = "借方金額合計"
        '
        '_lblMoneyB_4
        '
        Me._lblMoneyB_4.BackColor = System.Drawing.Color.Transparent
        Me._lblMoneyB_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblMoneyB_4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblMoneyB_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblMoneyB_4.Location = New System.Drawing.Point(375, 324)
        Me._lblMoneyB_4.Name = "_lblMoneyB_4"
        Me._lblMoneyB_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblMoneyB_4.Size = New System.Drawing.Size(82, 16)
        Me._lblMoneyB_4.TabIndex = 90
        Me._lblMoneyB_4.Text = "Label26"
        Me._lblMoneyB_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblMoneyB_3
        '
        Me._lblMoneyB_3.BackColor = System.Drawing.Color.Transparent
        Me._lblMoneyB_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblMoneyB_3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblMoneyB_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblMoneyB_3.Location = New System.Drawing.Point(375, 282)
        Me._lblMoneyB_3.Name = "_lblMoneyB_3"
        Me._lblMoneyB_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblMoneyB_3.Size = New System.Drawing.Size(82, 16)
        Me._lblMoneyB_3.TabIndex = 89
        Me._lblMoneyB_3.Text = "Label26"
        Me._lblMoneyB_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblMoneyB_2
        '
        Me._lblMoneyB_2.BackColor = System.Drawing.Color.Transparent
        Me._lblMoneyB_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblMoneyB_2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblMoneyB_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblMoneyB_2.Location = New System.Drawing.Point(375, 240)
        Me._lblMoneyB_2.Name = "_lblMoneyB_2"
        Me._lblMoneyB_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblMoneyB_2.Size = New System.Drawing.Size(82, 16)
        Me._lblMoneyB_2.TabIndex = 88
        Me._lblMoneyB_2.Text = "Label26"
        Me._lblMoneyB_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblMoneyB_1
        '
        Me._lblMoneyB_1.BackColor = System.Drawing.Color.Transparent
        Me._lblMoneyB_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblMoneyB_1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblMoneyB_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblMoneyB_1.Location = New System.Drawing.Point(375, 198)
        Me._lblMoneyB_1.Name = "_lblMoneyB_1"
        Me._lblMoneyB_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblMoneyB_1.Size = New System.Drawing.Size(82, 16)
        Me._lblMoneyB_1.TabIndex = 87
        Me._lblMoneyB_1.Text = "Label26"
        Me._lblMoneyB_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblMoneyB_0
        '
        Me._lblMoneyB_0.BackColor = System.Drawing.Color.Transparent
        Me._lblMoneyB_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblMoneyB_0.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblMoneyB_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblMoneyB_0.Location = New System.Drawing.Point(375, 156)
        Me._lblMoneyB_0.Name = "_lblMoneyB_0"
        Me._lblMoneyB_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblMoneyB_0.Size = New System.Drawing.Size(82, 16)
        Me._lblMoneyB_0.TabIndex = 86
        Me._lblMoneyB_0.Text = "Label26"
        Me._lblMoneyB_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblTaxB_4
        '
        Me._lblTaxB_4.BackColor = System.Drawing.Color.Transparent
        Me._lblTaxB_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTaxB_4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblTaxB_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTaxB_4.Location = New System.Drawing.Point(417, 303)
        Me._lblTaxB_4.Name = "_lblTaxB_4"
        Me._lblTaxB_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTaxB_4.Size = New System.Drawing.Size(40, 16)
        Me._lblTaxB_4.TabIndex = 85
        Me._lblTaxB_4.Text = "Label25"
        Me._lblTaxB_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblTaxB_3
        '
        Me._lblTaxB_3.BackColor = System.Drawing.Color.Transparent
        Me._lblTaxB_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTaxB_3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblTaxB_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTaxB_3.Location = New System.Drawing.Point(417, 261)
        Me._lblTaxB_3.Name = "_lblTaxB_3"
        Me._lblTaxB_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTaxB_3.Size = New System.Drawing.Size(40, 16)
        Me._lblTaxB_3.TabIndex = 84
        Me._lblTaxB_3.Text = "Label25"
        Me._lblTaxB_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblTaxB_2
        '
        Me._lblTaxB_2.BackColor = System.Drawing.Color.Transparent
        Me._lblTaxB_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTaxB_2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblTaxB_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTaxB_2.Location = New System.Drawing.Point(417, 219)
        Me._lblTaxB_2.Name = "_lblTaxB_2"
        Me._lblTaxB_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTaxB_2.Size = New System.Drawing.Size(40, 16)
        Me._lblTaxB_2.TabIndex = 83
        Me._lblTaxB_2.Text = "Label25"
        Me._lblTaxB_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblTaxB_1
        '
        Me._lblTaxB_1.BackColor = System.Drawing.Color.Transparent
        Me._lblTaxB_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTaxB_1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblTaxB_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTaxB_1.Location = New System.Drawing.Point(417, 177)
        Me._lblTaxB_1.Name = "_lblTaxB_1"
        Me._lblTaxB_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTaxB_1.Size = New System.Drawing.Size(40, 16)
        Me._lblTaxB_1.TabIndex = 82
        Me._lblTaxB_1.Text = "Label25"
        Me._lblTaxB_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblTaxB_0
        '
        Me._lblTaxB_0.BackColor = System.Drawing.Color.Transparent
        Me._lblTaxB_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTaxB_0.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblTaxB_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTaxB_0.Location = New System.Drawing.Point(417, 135)
        Me._lblTaxB_0.Name = "_lblTaxB_0"
        Me._lblTaxB_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTaxB_0.Size = New System.Drawing.Size(40, 16)
        Me._lblTaxB_0.TabIndex = 81
        Me._lblTaxB_0.Text = "Label25"
        Me._lblTaxB_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblTariffB_4
        '
        Me._lblTariffB_4.BackColor = System.Drawing.Color.Transparent
        Me._lblTariffB_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTariffB_4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblTariffB_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTariffB_4.Location = New System.Drawing.Point(375, 303)
        Me._lblTariffB_4.Name = "_lblTariffB_4"
        Me._lblTariffB_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTariffB_4.Size = New System.Drawing.Size(37, 16)
        Me._lblTariffB_4.TabIndex = 80
        Me._lblTariffB_4.Text = "Label25"
        Me._lblTariffB_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblTariffB_3
        '
        Me._lblTariffB_3.BackColor = System.Drawing.Color.Transparent
        Me._lblTariffB_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTariffB_3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblTariffB_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTariffB_3.Location = New System.Drawing.Point(375, 261)
        Me._lblTariffB_3.Name = "_lblTariffB_3"
        Me._lblTariffB_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTariffB_3.Size = New System.Drawing.Size(37, 16)
        Me._lblTariffB_3.TabIndex = 79
        Me._lblTariffB_3.Text = "Label25"
        Me._lblTariffB_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblTariffB_2
        '
        Me._lblTariffB_2.BackColor = System.Drawing.Color.Transparent
        Me._lblTariffB_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTariffB_2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblTariffB_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTariffB_2.Location = New System.Drawing.Point(375, 219)
        Me._lblTariffB_2.Name = "_lblTariffB_2"
        Me._lblTariffB_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTariffB_2.Size = New System.Drawing.Size(37, 16)
        Me._lblTariffB_2.TabIndex = 78
        Me._lblTariffB_2.Text = "Label25"
        Me._lblTariffB_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblTariffB_1
        '
        Me._lblTariffB_1.BackColor = System.Drawing.Color.Transparent
        Me._lblTariffB_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTariffB_1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblTariffB_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTariffB_1.Location = New System.Drawing.Point(375, 177)
        Me._lblTariffB_1.Name = "_lblTariffB_1"
        Me._lblTariffB_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTariffB_1.Size = New System.Drawing.Size(37, 16)
        Me._lblTariffB_1.TabIndex = 77
        Me._lblTariffB_1.Text = "Label25"
        Me._lblTariffB_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblTariffB_0
        '
        Me._lblTariffB_0.BackColor = System.Drawing.Color.Transparent
        Me._lblTariffB_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTariffB_0.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblTariffB_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTariffB_0.Location = New System.Drawing.Point(375, 135)
        Me._lblTariffB_0.Name = "_lblTariffB_0"
        Me._lblTariffB_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTariffB_0.Size = New System.Drawing.Size(37, 16)
        Me._lblTariffB_0.TabIndex = 76
        Me._lblTariffB_0.Text = "Label25"
        Me._lblTariffB_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblTaxTypeB_4
        '
        Me._lblTaxTypeB_4.BackColor = System.Drawing.Color.Transparent
        Me._lblTaxTypeB_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTaxTypeB_4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblTaxTypeB_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTaxTypeB_4.Location = New System.Drawing.Point(294, 303)
        Me._lblTaxTypeB_4.Name = "_lblTaxTypeB_4"
        Me._lblTaxTypeB_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTaxTypeB_4.Size = New System.Drawing.Size(76, 16)
        Me._lblTaxTypeB_4.TabIndex = 75
        Me._lblTaxTypeB_4.Text = "00"
        Me._lblTaxTypeB_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblTaxTypeB_3
        '
        Me._lblTaxTypeB_3.BackColor = System.Drawing.Color.Transparent
        Me._lblTaxTypeB_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTaxTypeB_3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblTaxTypeB_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTaxTypeB_3.Location = New System.Drawing.Point(294, 261)
        Me._lblTaxTypeB_3.Name = "_lblTaxTypeB_3"
        Me._lblTaxTypeB_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTaxTypeB_3.Size = New System.Drawing.Size(76, 16)
        Me._lblTaxTypeB_3.TabIndex = 74
        Me._lblTaxTypeB_3.Text = "00"
        Me._lblTaxTypeB_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblTaxTypeB_2
        '
        Me._lblTaxTypeB_2.BackColor = System.Drawing.Color.Transparent
        Me._lblTaxTypeB_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTaxTypeB_2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblTaxTypeB_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTaxTypeB_2.Location = New System.Drawing.Point(294, 219)
        Me._lblTaxTypeB_2.Name = "_lblTaxTypeB_2"
        Me._lblTaxTypeB_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTaxTypeB_2.Size = New System.Drawing.Size(76, 16)
        Me._lblTaxTypeB_2.TabIndex = 73
        Me._lblTaxTypeB_2.Text = "00"
        Me._lblTaxTypeB_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblTaxTypeB_1
        '
        Me._lblTaxTypeB_1.BackColor = System.Drawing.Color.Transparent
        Me._lblTaxTypeB_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTaxTypeB_1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblTaxTypeB_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTaxTypeB_1.Location = New System.Drawing.Point(294, 177)
        Me._lblTaxTypeB_1.Name = "_lblTaxTypeB_1"
        Me._lblTaxTypeB_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTaxTypeB_1.Size = New System.Drawing.Size(76, 16)
        Me._lblTaxTypeB_1.TabIndex = 72
        Me._lblTaxTypeB_1.Text = "00"
        Me._lblTaxTypeB_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblTaxTypeB_0
        '
        Me._lblTaxTypeB_0.BackColor = System.Drawing.Color.Transparent
        Me._lblTaxTypeB_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTaxTypeB_0.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblTaxTypeB_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTaxTypeB_0.Location = New System.Drawing.Point(294, 135)
        Me._lblTaxTypeB_0.Name = "_lblTaxTypeB_0"
        Me._lblTaxTypeB_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTaxTypeB_0.Size = New System.Drawing.Size(76, 16)
        Me._lblTaxTypeB_0.TabIndex = 71
        Me._lblTaxTypeB_0.Text = "00"
        Me._lblTaxTypeB_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblCode
        '
        Me.lblCode.BackColor = System.Drawing.Color.Transparent
        Me.lblCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCode.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCode.Location = New System.Drawing.Point(30, 24)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCode.Size = New System.Drawing.Size(52, 16)
        Me.lblCode.TabIndex = 70
        Me.lblCode.Text = "伝票No."
        '
        '_lblTaxA_2
        '
        Me._lblTaxA_2.BackColor = System.Drawing.Color.Transparent
        Me._lblTaxA_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTaxA_2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblTaxA_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTaxA_2.Location = New System.Drawing.Point(204, 219)
        Me._lblTaxA_2.Name = "_lblTaxA_2"
        Me._lblTaxA_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTaxA_2.Size = New System.Drawing.Size(43, 16)
        Me._lblTaxA_2.TabIndex = 69
        Me._lblTaxA_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblKanjyoNameA_2
        '
        Me._lblKanjyoNameA_2.BackColor = System.Drawing.Color.Transparent
        Me._lblKanjyoNameA_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblKanjyoNameA_2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblKanjyoNameA_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblKanjyoNameA_2.Location = New System.Drawing.Point(42, 240)
        Me._lblKanjyoNameA_2.Name = "_lblKanjyoNameA_2"
        Me._lblKanjyoNameA_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblKanjyoNameA_2.Size = New System.Drawing.Size(118, 16)
        Me._lblKanjyoNameA_2.TabIndex = 68
        Me._lblKanjyoNameA_2.Tag = "Label"
        '
        '_lblTaxA_4
        '
        Me._lblTaxA_4.BackColor = System.Drawing.Color.Transparent
        Me._lblTaxA_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTaxA_4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblTaxA_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTaxA_4.Location = New System.Drawing.Point(204, 303)
        Me._lblTaxA_4.Name = "_lblTaxA_4"
        Me._lblTaxA_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTaxA_4.Size = New System.Drawing.Size(43, 16)
        Me._lblTaxA_4.TabIndex = 67
        Me._lblTaxA_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblKanjyoNameA_4
        '
        Me._lblKanjyoNameA_4.BackColor = System.Drawing.Color.Transparent
        Me._lblKanjyoNameA_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblKanjyoNameA_4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblKanjyoNameA_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblKanjyoNameA_4.Location = New System.Drawing.Point(42, 324)
        Me._lblKanjyoNameA_4.Name = "_lblKanjyoNameA_4"
        Me._lblKanjyoNameA_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblKanjyoNameA_4.Size = New System.Drawing.Size(118, 16)
        Me._lblKanjyoNameA_4.TabIndex = 66
        Me._lblKanjyoNameA_4.Tag = "Label"
        '
        '_lblKanjyoNameA_3
        '
        Me._lblKanjyoNameA_3.BackColor = System.Drawing.Color.Transparent
        Me._lblKanjyoNameA_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblKanjyoNameA_3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblKanjyoNameA_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblKanjyoNameA_3.Location = New System.Drawing.Point(42, 282)
        Me._lblKanjyoNameA_3.Name = "_lblKanjyoNameA_3"
        Me._lblKanjyoNameA_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblKanjyoNameA_3.Size = New System.Drawing.Size(118, 16)
        Me._lblKanjyoNameA_3.TabIndex = 65
        Me._lblKanjyoNameA_3.Tag = "Label"
        '
        '_lblKanjyoNameA_0
        '
        Me._lblKanjyoNameA_0.BackColor = System.Drawing.Color.Transparent
        Me._lblKanjyoNameA_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblKanjyoNameA_0.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblKanjyoNameA_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblKanjyoNameA_0.Location = New System.Drawing.Point(42, 156)
        Me._lblKanjyoNameA_0.Name = "_lblKanjyoNameA_0"
        Me._lblKanjyoNameA_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblKanjyoNameA_0.Size = New System.Drawing.Size(118, 16)
        Me._lblKanjyoNameA_0.TabIndex = 64
        Me._lblKanjyoNameA_0.Tag = "Label"
        '
        '_lblKanjyoNameA_1
        '
        Me._lblKanjyoNameA_1.BackColor = System.Drawing.Color.Transparent
        Me._lblKanjyoNameA_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblKanjyoNameA_1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblKanjyoNameA_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblKanjyoNameA_1.Location = New System.Drawing.Point(42, 198)
        Me._lblKanjyoNameA_1.Name = "_lblKanjyoNameA_1"
        Me._lblKanjyoNameA_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblKanjyoNameA_1.Size = New System.Drawing.Size(118, 16)
        Me._lblKanjyoNameA_1.TabIndex = 63
        Me._lblKanjyoNameA_1.Tag = "Label"
        '
        '_lblNumber_2
        '
        Me._lblNumber_2.BackColor = System.Drawing.Color.Transparent
        Me._lblNumber_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNumber_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblNumber_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblNumber_2.Location = New System.Drawing.Point(15, 231)
        Me._lblNumber_2.Name = "_lblNumber_2"
        Me._lblNumber_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNumber_2.Size = New System.Drawing.Size(22, 19)
        Me._lblNumber_2.TabIndex = 62
        Me._lblNumber_2.Text = "3"
        Me._lblNumber_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblNumber_4
        '
        Me._lblNumber_4.BackColor = System.Drawing.Color.Transparent
        Me._lblNumber_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNumber_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblNumber_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblNumber_4.Location = New System.Drawing.Point(15, 315)
        Me._lblNumber_4.Name = "_lblNumber_4"
        Me._lblNumber_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNumber_4.Size = New System.Drawing.Size(22, 19)
        Me._lblNumber_4.TabIndex = 61
        Me._lblNumber_4.Text = "5"
        Me._lblNumber_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblNumber_3
        '
        Me._lblNumber_3.BackColor = System.Drawing.Color.Transparent
        Me._lblNumber_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNumber_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblNumber_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblNumber_3.Location = New System.Drawing.Point(15, 273)
        Me._lblNumber_3.Name = "_lblNumber_3"
        Me._lblNumber_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNumber_3.Size = New System.Drawing.Size(22, 19)
        Me._lblNumber_3.TabIndex = 60
        Me._lblNumber_3.Text = "4"
        Me._lblNumber_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblNumber_1
        '
        Me._lblNumber_1.BackColor = System.Drawing.Color.Transparent
        Me._lblNumber_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNumber_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblNumber_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblNumber_1.Location = New System.Drawing.Point(15, 189)
        Me._lblNumber_1.Name = "_lblNumber_1"
        Me._lblNumber_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNumber_1.Size = New System.Drawing.Size(22, 19)
        Me._lblNumber_1.TabIndex = 59
        Me._lblNumber_1.Text = "2"
        Me._lblNumber_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblTaxA_3
        '
        Me._lblTaxA_3.BackColor = System.Drawing.Color.Transparent
        Me._lblTaxA_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTaxA_3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblTaxA_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTaxA_3.Location = New System.Drawing.Point(204, 261)
        Me._lblTaxA_3.Name = "_lblTaxA_3"
        Me._lblTaxA_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTaxA_3.Size = New System.Drawing.Size(43, 16)
        Me._lblTaxA_3.TabIndex = 58
        Me._lblTaxA_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblTaxA_1
        '
        Me._lblTaxA_1.BackColor = System.Drawing.Color.Transparent
        Me._lblTaxA_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTaxA_1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblTaxA_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTaxA_1.Location = New System.Drawing.Point(204, 177)
        Me._lblTaxA_1.Name = "_lblTaxA_1"
        Me._lblTaxA_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTaxA_1.Size = New System.Drawing.Size(43, 16)
        Me._lblTaxA_1.TabIndex = 57
        Me._lblTaxA_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblTaxA_0
        '
        Me._lblTaxA_0.BackColor = System.Drawing.Color.Transparent
        Me._lblTaxA_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTaxA_0.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblTaxA_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTaxA_0.Location = New System.Drawing.Point(204, 135)
        Me._lblTaxA_0.Name = "_lblTaxA_0"
        Me._lblTaxA_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTaxA_0.Size = New System.Drawing.Size(43, 16)
        Me._lblTaxA_0.TabIndex = 56
        Me._lblTaxA_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblNumber_0
        '
        Me._lblNumber_0.BackColor = System.Drawing.Color.Transparent
        Me._lblNumber_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNumber_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblNumber_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblNumber_0.Location = New System.Drawing.Point(15, 147)
        Me._lblNumber_0.Name = "_lblNumber_0"
        Me._lblNumber_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNumber_0.Size = New System.Drawing.Size(22, 19)
        Me._lblNumber_0.TabIndex = 55
        Me._lblNumber_0.Text = "1"
        Me._lblNumber_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.Transparent
        Me.Label19.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label19.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label19.Location = New System.Drawing.Point(462, 99)
        Me.Label19.Name = "Label19"
        Me.Label19.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label19.Size = New System.Drawing.Size(157, 19)
        Me.Label19.TabIndex = 54
        Me.Label19.Text = "摘        要"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.Transparent
        Me.Label17.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label17.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label17.Location = New System.Drawing.Point(375, 111)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(82, 16)
        Me.Label17.TabIndex = 53
        Me.Label17.Text = "金      額"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(165, 111)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(82, 16)
        Me.Label16.TabIndex = 52
        Me.Label16.Text = "金      額"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(414, 90)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(43, 16)
        Me.Label15.TabIndex = 51
        Me.Label15.Text = "税  額"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(204, 90)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(43, 16)
        Me.Label14.TabIndex = 50
        Me.Label14.Text = "税  額"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(375, 90)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(34, 16)
        Me.Label13.TabIndex = 49
        Me.Label13.Text = "税 率"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label12.Location = New System.Drawing.Point(165, 90)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(34, 16)
        Me.Label12.TabIndex = 48
        Me.Label12.Text = "税 率"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.Transparent
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(294, 90)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(76, 16)
        Me.Label11.TabIndex = 47
        Me.Label11.Text = "税  区  分"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label10.Location = New System.Drawing.Point(84, 90)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(76, 16)
        Me.Label10.TabIndex = 46
        Me.Label10.Text = "税  区  分"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.Transparent
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(252, 112)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(120, 22)
        Me.Label9.TabIndex = 45
        Me.Label9.Text = "科   目   名"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(42, 112)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(120, 22)
        Me.Label8.TabIndex = 44
        Me.Label8.Text = "科   目   名"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(252, 90)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(37, 16)
        Me.Label7.TabIndex = 43
        Me.Label7.Text = "コード"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(42, 90)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(37, 16)
        Me.Label6.TabIndex = 42
        Me.Label6.Text = "コード"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.Transparent
        Me.Label18.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label18.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label18.Location = New System.Drawing.Point(252, 69)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(205, 16)
        Me.Label18.TabIndex = 41
        Me.Label18.Text = "貸         方"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.Transparent
        Me.Label22.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label22.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label22.Location = New System.Drawing.Point(42, 69)
        Me.Label22.Name = "Label22"
        Me.Label22.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label22.Size = New System.Drawing.Size(205, 16)
        Me.Label22.TabIndex = 40
        Me.Label22.Text = "借         方"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Transparent
        Me.Label23.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label23.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label23.Location = New System.Drawing.Point(15, 99)
        Me.Label23.Name = "Label23"
        Me.Label23.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label23.Size = New System.Drawing.Size(22, 19)
        Me.Label23.TabIndex = 39
        Me.Label23.Text = "No."
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Transparent
        Me.Label24.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label24.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label24.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label24.Location = New System.Drawing.Point(245, 24)
        Me.Label24.Name = "Label24"
        Me.Label24.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label24.Size = New System.Drawing.Size(61, 16)
        Me.Label24.TabIndex = 38
        Me.Label24.Text = "伝票日付"
        '
        'lblDnNumber2
        '
        Me.lblDnNumber2.BackColor = System.Drawing.Color.Transparent
        Me.lblDnNumber2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDnNumber2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblDnNumber2.Location = New System.Drawing.Point(78, 24)
        Me.lblDnNumber2.Name = "lblDnNumber2"
        Me.lblDnNumber2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDnNumber2.Size = New System.Drawing.Size(64, 16)
        Me.lblDnNumber2.TabIndex = 37
        Me.lblDnNumber2.Text = "Label25"
        Me.lblDnNumber2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'lblInputDate
        '
        Me.lblInputDate.BackColor = System.Drawing.Color.Transparent
        Me.lblInputDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInputDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblInputDate.Location = New System.Drawing.Point(302, 24)
        Me.lblInputDate.Name = "lblInputDate"
        Me.lblInputDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInputDate.Size = New System.Drawing.Size(108, 16)
        Me.lblInputDate.TabIndex = 36
        Me.lblInputDate.Text = "1999年12月31日"
        Me.lblInputDate.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblMoneyA_0
        '
        Me._lblMoneyA_0.BackColor = System.Drawing.Color.Transparent
        Me._lblMoneyA_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblMoneyA_0.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblMoneyA_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblMoneyA_0.Location = New System.Drawing.Point(165, 156)
        Me._lblMoneyA_0.Name = "_lblMoneyA_0"
        Me._lblMoneyA_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblMoneyA_0.Size = New System.Drawing.Size(82, 16)
        Me._lblMoneyA_0.TabIndex = 35
        Me._lblMoneyA_0.Text = "1,234,567,890"
        Me._lblMoneyA_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblKanjyoCodeA_0
        '
        Me._lblKanjyoCodeA_0.BackColor = System.Drawing.Color.Transparent
        Me._lblKanjyoCodeA_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblKanjyoCodeA_0.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblKanjyoCodeA_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblKanjyoCodeA_0.Location = New System.Drawing.Point(42, 135)
        Me._lblKanjyoCodeA_0.Name = "_lblKanjyoCodeA_0"
        Me._lblKanjyoCodeA_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblKanjyoCodeA_0.Size = New System.Drawing.Size(37, 16)
        Me._lblKanjyoCodeA_0.TabIndex = 34
        Me._lblKanjyoCodeA_0.Text = "12345"
        Me._lblKanjyoCodeA_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblTariffA_0
        '
        Me._lblTariffA_0.BackColor = System.Drawing.Color.Transparent
        Me._lblTariffA_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTariffA_0.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblTariffA_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTariffA_0.Location = New System.Drawing.Point(165, 135)
        Me._lblTariffA_0.Name = "_lblTariffA_0"
        Me._lblTariffA_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTariffA_0.Size = New System.Drawing.Size(34, 16)
        Me._lblTariffA_0.TabIndex = 33
        Me._lblTariffA_0.Text = "0.335"
        Me._lblTariffA_0.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblTaxTypeA_0
        '
        Me._lblTaxTypeA_0.BackColor = System.Drawing.Color.Transparent
        Me._lblTaxTypeA_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTaxTypeA_0.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblTaxTypeA_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTaxTypeA_0.Location = New System.Drawing.Point(84, 135)
        Me._lblTaxTypeA_0.Name = "_lblTaxTypeA_0"
        Me._lblTaxTypeA_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTaxTypeA_0.Size = New System.Drawing.Size(76, 16)
        Me._lblTaxTypeA_0.TabIndex = 32
        Me._lblTaxTypeA_0.Text = "00"
        Me._lblTaxTypeA_0.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblKanjyoCodeA_1
        '
        Me._lblKanjyoCodeA_1.BackColor = System.Drawing.Color.Transparent
        Me._lblKanjyoCodeA_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblKanjyoCodeA_1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblKanjyoCodeA_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblKanjyoCodeA_1.Location = New System.Drawing.Point(42, 177)
        Me._lblKanjyoCodeA_1.Name = "_lblKanjyoCodeA_1"
        Me._lblKanjyoCodeA_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblKanjyoCodeA_1.Size = New System.Drawing.Size(37, 16)
        Me._lblKanjyoCodeA_1.TabIndex = 31
        Me._lblKanjyoCodeA_1.Text = "12345"
        Me._lblKanjyoCodeA_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblKanjyoCodeA_2
        '
        Me._lblKanjyoCodeA_2.BackColor = System.Drawing.Color.Transparent
        Me._lblKanjyoCodeA_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblKanjyoCodeA_2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblKanjyoCodeA_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblKanjyoCodeA_2.Location = New System.Drawing.Point(42, 219)
        Me._lblKanjyoCodeA_2.Name = "_lblKanjyoCodeA_2"
        Me._lblKanjyoCodeA_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblKanjyoCodeA_2.Size = New System.Drawing.Size(37, 16)
        Me._lblKanjyoCodeA_2.TabIndex = 30
        Me._lblKanjyoCodeA_2.Text = "12345"
        Me._lblKanjyoCodeA_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblKanjyoCodeA_3
        '
        Me._lblKanjyoCodeA_3.BackColor = System.Drawing.Color.Transparent
        Me._lblKanjyoCodeA_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblKanjyoCodeA_3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblKanjyoCodeA_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblKanjyoCodeA_3.Location = New System.Drawing.Point(42, 261)
        Me._lblKanjyoCodeA_3.Name = "_lblKanjyoCodeA_3"
        Me._lblKanjyoCodeA_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblKanjyoCodeA_3.Size = New System.Drawing.Size(37, 16)
        Me._lblKanjyoCodeA_3.TabIndex = 29
        Me._lblKanjyoCodeA_3.Text = "12345"
        Me._lblKanjyoCodeA_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblKanjyoCodeA_4
        '
        Me._lblKanjyoCodeA_4.BackColor = System.Drawing.Color.Transparent
        Me._lblKanjyoCodeA_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblKanjyoCodeA_4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblKanjyoCodeA_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblKanjyoCodeA_4.Location = New System.Drawing.Point(42, 303)
        Me._lblKanjyoCodeA_4.Name = "_lblKanjyoCodeA_4"
        Me._lblKanjyoCodeA_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblKanjyoCodeA_4.Size = New System.Drawing.Size(37, 16)
        Me._lblKanjyoCodeA_4.TabIndex = 28
        Me._lblKanjyoCodeA_4.Text = "12345"
        Me._lblKanjyoCodeA_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblTaxTypeA_3
        '
        Me._lblTaxTypeA_3.BackColor = System.Drawing.Color.Transparent
        Me._lblTaxTypeA_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTaxTypeA_3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblTaxTypeA_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTaxTypeA_3.Location = New System.Drawing.Point(84, 261)
        Me._lblTaxTypeA_3.Name = "_lblTaxTypeA_3"
        Me._lblTaxTypeA_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTaxTypeA_3.Size = New System.Drawing.Size(76, 16)
        Me._lblTaxTypeA_3.TabIndex = 27
        Me._lblTaxTypeA_3.Text = "00"
        Me._lblTaxTypeA_3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblTaxTypeA_2
        '
        Me._lblTaxTypeA_2.BackColor = System.Drawing.Color.Transparent
        Me._lblTaxTypeA_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTaxTypeA_2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblTaxTypeA_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTaxTypeA_2.Location = New System.Drawing.Point(84, 219)
        Me._lblTaxTypeA_2.Name = "_lblTaxTypeA_2"
        Me._lblTaxTypeA_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTaxTypeA_2.Size = New System.Drawing.Size(76, 16)
        Me._lblTaxTypeA_2.TabIndex = 26
        Me._lblTaxTypeA_2.Text = "00"
        Me._lblTaxTypeA_2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblTaxTypeA_1
        '
        Me._lblTaxTypeA_1.BackColor = System.Drawing.Color.Transparent
        Me._lblTaxTypeA_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTaxTypeA_1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblTaxTypeA_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTaxTypeA_1.Location = New System.Drawing.Point(84, 177)
        Me._lblTaxTypeA_1.Name = "_lblTaxTypeA_1"
        Me._lblTaxTypeA_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTaxTypeA_1.Size = New System.Drawing.Size(76, 16)
        Me._lblTaxTypeA_1.TabIndex = 25
        Me._lblTaxTypeA_1.Text = "00"
        Me._lblTaxTypeA_1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblTaxTypeA_4
        '
        Me._lblTaxTypeA_4.BackColor = System.Drawing.Color.Transparent
        Me._lblTaxTypeA_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTaxTypeA_4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblTaxTypeA_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTaxTypeA_4.Location = New System.Drawing.Point(84, 303)
        Me._lblTaxTypeA_4.Name = "_lblTaxTypeA_4"
        Me._lblTaxTypeA_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTaxTypeA_4.Size = New System.Drawing.Size(76, 16)
        Me._lblTaxTypeA_4.TabIndex = 24
        Me._lblTaxTypeA_4.Text = "00"
        Me._lblTaxTypeA_4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_lblTariffA_1
        '
        Me._lblTariffA_1.BackColor = System.Drawing.Color.Transparent
        Me._lblTariffA_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTariffA_1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblTariffA_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTariffA_1.Location = New System.Drawing.Point(165, 177)
        Me._lblTariffA_1.Name = "_lblTariffA_1"
        Me._lblTariffA_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTariffA_1.Size = New System.Drawing.Size(34, 16)
        Me._lblTariffA_1.TabIndex = 23
        Me._lblTariffA_1.Text = "0.335"
        Me._lblTariffA_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblTariffA_2
        '
        Me._lblTariffA_2.BackColor = System.Drawing.Color.Transparent
        Me._lblTariffA_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTariffA_2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblTariffA_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTariffA_2.Location = New System.Drawing.Point(165, 219)
        Me._lblTariffA_2.Name = "_lblTariffA_2"
        Me._lblTariffA_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTariffA_2.Size = New System.Drawing.Size(34, 16)
        Me._lblTariffA_2.TabIndex = 22
        Me._lblTariffA_2.Text = "0.335"
        Me._lblTariffA_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblTariffA_3
        '
        Me._lblTariffA_3.BackColor = System.Drawing.Color.Transparent
        Me._lblTariffA_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTariffA_3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblTariffA_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTariffA_3.Location = New System.Drawing.Point(165, 261)
        Me._lblTariffA_3.Name = "_lblTariffA_3"
        Me._lblTariffA_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTariffA_3.Size = New System.Drawing.Size(34, 16)
        Me._lblTariffA_3.TabIndex = 21
        Me._lblTariffA_3.Text = "0.335"
        Me._lblTariffA_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblTariffA_4
        '
        Me._lblTariffA_4.BackColor = System.Drawing.Color.Transparent
        Me._lblTariffA_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTariffA_4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblTariffA_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTariffA_4.Location = New System.Drawing.Point(165, 303)
        Me._lblTariffA_4.Name = "_lblTariffA_4"
        Me._lblTariffA_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTariffA_4.Size = New System.Drawing.Size(34, 16)
        Me._lblTariffA_4.TabIndex = 20
        Me._lblTariffA_4.Text = "0.335"
        Me._lblTariffA_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblMoneyA_1
        '
        Me._lblMoneyA_1.BackColor = System.Drawing.Color.Transparent
        Me._lblMoneyA_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblMoneyA_1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblMoneyA_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblMoneyA_1.Location = New System.Drawing.Point(165, 198)
        Me._lblMoneyA_1.Name = "_lblMoneyA_1"
        Me._lblMoneyA_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblMoneyA_1.Size = New System.Drawing.Size(82, 16)
        Me._lblMoneyA_1.TabIndex = 19
        Me._lblMoneyA_1.Text = "1,234,567,890"
        Me._lblMoneyA_1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblMoneyA_2
        '
        Me._lblMoneyA_2.BackColor = System.Drawing.Color.Transparent
        Me._lblMoneyA_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblMoneyA_2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblMoneyA_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblMoneyA_2.Location = New System.Drawing.Point(165, 240)
        Me._lblMoneyA_2.Name = "_lblMoneyA_2"
        Me._lblMoneyA_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblMoneyA_2.Size = New System.Drawing.Size(82, 16)
        Me._lblMoneyA_2.TabIndex = 18
        Me._lblMoneyA_2.Text = "1,234,567,890"
        Me._lblMoneyA_2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblMoneyA_3
        '
        Me._lblMoneyA_3.BackColor = System.Drawing.Color.Transparent
        Me._lblMoneyA_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblMoneyA_3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblMoneyA_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblMoneyA_3.Location = New System.Drawing.Point(165, 282)
        Me._lblMoneyA_3.Name = "_lblMoneyA_3"
        Me._lblMoneyA_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblMoneyA_3.Size = New System.Drawing.Size(82, 16)
        Me._lblMoneyA_3.TabIndex = 17
        Me._lblMoneyA_3.Text = "1,234,567,890"
        Me._lblMoneyA_3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblMoneyA_4
        '
        Me._lblMoneyA_4.BackColor = System.Drawing.Color.Transparent
        Me._lblMoneyA_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblMoneyA_4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblMoneyA_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblMoneyA_4.Location = New System.Drawing.Point(165, 324)
        Me._lblMoneyA_4.Name = "_lblMoneyA_4"
        Me._lblMoneyA_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblMoneyA_4.Size = New System.Drawing.Size(82, 16)
        Me._lblMoneyA_4.TabIndex = 16
        Me._lblMoneyA_4.Text = "1,234,567,890"
        Me._lblMoneyA_4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblKanjyoCodeB_0
        '
        Me._lblKanjyoCodeB_0.BackColor = System.Drawing.Color.Transparent
        Me._lblKanjyoCodeB_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblKanjyoCodeB_0.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblKanjyoCodeB_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblKanjyoCodeB_0.Location = New System.Drawing.Point(252, 135)
        Me._lblKanjyoCodeB_0.Name = "_lblKanjyoCodeB_0"
        Me._lblKanjyoCodeB_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblKanjyoCodeB_0.Size = New System.Drawing.Size(37, 16)
        Me._lblKanjyoCodeB_0.TabIndex = 15
        Me._lblKanjyoCodeB_0.Text = "Label25"
        '
        '_lblKanjyoCodeB_1
        '
        Me._lblKanjyoCodeB_1.BackColor = System.Drawing.Color.Transparent
        Me._lblKanjyoCodeB_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblKanjyoCodeB_1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblKanjyoCodeB_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblKanjyoCodeB_1.Location = New System.Drawing.Point(252, 177)
        Me._lblKanjyoCodeB_1.Name = "_lblKanjyoCodeB_1"
        Me._lblKanjyoCodeB_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblKanjyoCodeB_1.Size = New System.Drawing.Size(37, 16)
        Me._lblKanjyoCodeB_1.TabIndex = 14
        Me._lblKanjyoCodeB_1.Text = "Label25"
        '
        '_lblKanjyoCodeB_2
        '
        Me._lblKanjyoCodeB_2.BackColor = System.Drawing.Color.Transparent
        Me._lblKanjyoCodeB_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblKanjyoCodeB_2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblKanjyoCodeB_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblKanjyoCodeB_2.Location = New System.Drawing.Point(252, 219)
        Me._lblKanjyoCodeB_2.Name = "_lblKanjyoCodeB_2"
        Me._lblKanjyoCodeB_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblKanjyoCodeB_2.Size = New System.Drawing.Size(37, 16)
        Me._lblKanjyoCodeB_2.TabIndex = 13
        Me._lblKanjyoCodeB_2.Text = "Label25"
        '
        '_lblKanjyoCodeB_3
        '
        Me._lblKanjyoCodeB_3.BackColor = System.Drawing.Color.Transparent
        Me._lblKanjyoCodeB_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblKanjyoCodeB_3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblKanjyoCodeB_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblKanjyoCodeB_3.Location = New System.Drawing.Point(252, 261)
        Me._lblKanjyoCodeB_3.Name = "_lblKanjyoCodeB_3"
        Me._lblKanjyoCodeB_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblKanjyoCodeB_3.Size = New System.Drawing.Size(37, 16)
        Me._lblKanjyoCodeB_3.TabIndex = 12
        Me._lblKanjyoCodeB_3.Text = "Label25"
        '
        '_lblKanjyoCodeB_4
        '
        Me._lblKanjyoCodeB_4.BackColor = System.Drawing.Color.Transparent
        Me._lblKanjyoCodeB_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblKanjyoCodeB_4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._lblKanjyoCodeB_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblKanjyoCodeB_4.Location = New System.Drawing.Point(252, 303)
        Me._lblKanjyoCodeB_4.Name = "_lblKanjyoCodeB_4"
        Me._lblKanjyoCodeB_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblKanjyoCodeB_4.Size = New System.Drawing.Size(37, 16)
        Me._lblKanjyoCodeB_4.TabIndex = 11
        Me._lblKanjyoCodeB_4.Text = "Label25"
        '
        'PanelButton
        '
        Me.PanelButton.BackColor = System.Drawing.SystemColors.Control
        Me.PanelButton.Controls.Add(Me.JudgOverPrint)
        Me.PanelButton.Controls.Add(Me.comClose)
        Me.PanelButton.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelButton.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PanelButton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelButton.Location = New System.Drawing.Point(0, 594)
        Me.PanelButton.Name = "PanelButton"
        Me.PanelButton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelButton.Size = New System.Drawing.Size(991, 63)
        Me.PanelButton.TabIndex = 0
        Me.PanelButton.TabStop = True
        '
        'JudgOverPrint
        '
        Me.JudgOverPrint.BackColor = System.Drawing.SystemColors.Control
        Me.JudgOverPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.JudgOverPrint.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.JudgOverPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.JudgOverPrint.Image = CType(resources.GetObject("JudgOverPrint.Image"), System.Drawing.Image)
        Me.JudgOverPrint.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.JudgOverPrint.Location = New System.Drawing.Point(14, 10)
        Me.JudgOverPrint.Name = "JudgOverPrint"
        Me.JudgOverPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.JudgOverPrint.Size = New System.Drawing.Size(106, 42)
        Me.JudgOverPrint.TabIndex = 113
        Me.JudgOverPrint.Text = "決済伝票印刷"
        Me.JudgOverPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.JudgOverPrint.UseVisualStyleBackColor = True
        Me.JudgOverPrint.Visible = False
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(873, 10)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(106, 42)
        Me.comClose.TabIndex = 4
        Me.comClose.TabStop = False
        Me.comClose.Text = "閉じる"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = True
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Honeydew
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(0, 3)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle.Size = New System.Drawing.Size(589, 22)
        Me.lblTitle.TabIndex = 129
        Me.lblTitle.Text = "Label25"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlLight
        Me.Label3.Location = New System.Drawing.Point(322, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(78, 21)
        Me.Label3.TabIndex = 121
        Me.Label3.Text = "経理区分"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label3.Visible = False
        '
        'LabelUseAccount
        '
        Me.LabelUseAccount.BackColor = System.Drawing.Color.DarkRed
        Me.LabelUseAccount.ForeColor = System.Drawing.Color.White
        Me.LabelUseAccount.Location = New System.Drawing.Point(603, 3)
        Me.LabelUseAccount.Name = "LabelUseAccount"
        Me.LabelUseAccount.Size = New System.Drawing.Size(123, 22)
        Me.LabelUseAccount.TabIndex = 240
        Me.LabelUseAccount.Text = "他の端末で使用中"
        Me.LabelUseAccount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmIpt_Judgment
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(991, 657)
        Me.Controls.Add(Me.LabelUseAccount)
        Me.Controls.Add(Me.Picture2)
        Me.Controls.Add(Me.cmbKeiriType)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.ListView1)
        Me.Controls.Add(Me.picList)
        Me.Controls.Add(Me.picInput)
        Me.Controls.Add(Me.picPreview)
        Me.Controls.Add(Me.PanelButton)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.Label3)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIpt_Judgment"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "決裁処理"
        Me.Picture2.ResumeLayout(False)
        Me.Picture2.PerformLayout()
        Me.Picture1.ResumeLayout(False)
        Me.framIllust.ResumeLayout(False)
        Me.picList.ResumeLayout(False)
        Me.picInput.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.picPreview.ResumeLayout(False)
        Me.PanelSheet.ResumeLayout(False)
        Me.PanelButton.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
