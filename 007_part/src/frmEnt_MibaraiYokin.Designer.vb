Partial Class frmEnt_MibaraiYokin
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEnt_MibaraiYokin))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lblNowCalcu = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.PanelClient = New System.Windows.Forms.Panel()
        Me.groupBoxInput = New System.Windows.Forms.GroupBox()
        Me.comDelete = New System.Windows.Forms.Button()
        Me.comCancel = New System.Windows.Forms.Button()
        Me.comAddNew = New System.Windows.Forms.Button()
        Me.comEntery = New System.Windows.Forms.Button()
        Me.lblTozaCode = New System.Windows.Forms.Label()
        Me.SSTabSel = New System.Windows.Forms.TabControl()
        Me._SSTabSel_TabPage0 = New System.Windows.Forms.TabPage()
        Me.ButtonMibaraiKamokuCode = New System.Windows.Forms.Button()
        Me.lblMsg1 = New System.Windows.Forms.Label()
        Me.PanelGrid = New System.Windows.Forms.Panel()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.OptionFurigana = New System.Windows.Forms.RadioButton()
        Me.OptionCode = New System.Windows.Forms.RadioButton()
        Me.grdMibarai = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.LabelTaxType = New System.Windows.Forms.Label()
        Me._lblKoteiCode_0 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtMibaraiCode = New System.Windows.Forms.TextBox()
        Me.txtMibaraiKamoku = New System.Windows.Forms.TextBox()
        Me.cmbTaxType = New System.Windows.Forms.ComboBox()
        Me.txtKana = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me._SSTabSel_TabPage1 = New System.Windows.Forms.TabPage()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.lblMsg2 = New System.Windows.Forms.Label()
        Me.grdYokin = New System.Windows.Forms.DataGridView()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me._lblKoteiCode_1 = New System.Windows.Forms.Label()
        Me.txtYokinCode = New System.Windows.Forms.TextBox()
        Me.txtYokinKamoku = New System.Windows.Forms.TextBox()
        Me.cmbYokin = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.PanelButton = New System.Windows.Forms.Panel()
        Me.comClose = New System.Windows.Forms.Button()
        Me.comPrint = New System.Windows.Forms.Button()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.PanelClient.SuspendLayout()
        Me.groupBoxInput.SuspendLayout()
        Me.SSTabSel.SuspendLayout()
        Me._SSTabSel_TabPage0.SuspendLayout()
        Me.PanelGrid.SuspendLayout()
        Me.Frame1.SuspendLayout()
        CType(Me.grdMibarai, System.ComponentModel.ISupportInitialize).BeginInit()
        Me._SSTabSel_TabPage1.SuspendLayout()
        CType(Me.grdYokin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelButton.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.lblNowCalcu)
        Me.Panel1.Controls.Add(Me.ProgressBar1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 553)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(767, 20)
        Me.Panel1.TabIndex = 50
        '
        'lblNowCalcu
        '
        Me.lblNowCalcu.BackColor = System.Drawing.SystemColors.Control
        Me.lblNowCalcu.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblNowCalcu.ForeColor = System.Drawing.Color.Firebrick
        Me.lblNowCalcu.Location = New System.Drawing.Point(0, 0)
        Me.lblNowCalcu.Name = "lblNowCalcu"
        Me.lblNowCalcu.Size = New System.Drawing.Size(380, 16)
        Me.lblNowCalcu.TabIndex = 50
        Me.lblNowCalcu.Text = "Label1"
        Me.lblNowCalcu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.ProgressBar1.Location = New System.Drawing.Point(397, 0)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(366, 16)
        Me.ProgressBar1.TabIndex = 49
        Me.ProgressBar1.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.lblTitle)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(767, 30)
        Me.Panel2.TabIndex = 51
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Honeydew
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(2, 4)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle.Size = New System.Drawing.Size(762, 22)
        Me.lblTitle.TabIndex = 36
        Me.lblTitle.Text = "Label6"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelClient
        '
        Me.PanelClient.Controls.Add(Me.groupBoxInput)
        Me.PanelClient.Controls.Add(Me.SSTabSel)
        Me.PanelClient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelClient.Location = New System.Drawing.Point(0, 30)
        Me.PanelClient.Name = "PanelClient"
        Me.PanelClient.Padding = New System.Windows.Forms.Padding(8, 0, 0, 0)
        Me.PanelClient.Size = New System.Drawing.Size(767, 469)
        Me.PanelClient.TabIndex = 52
        '
        'groupBoxInput
        '
        Me.groupBoxInput.BackColor = System.Drawing.Color.Transparent
        Me.groupBoxInput.Controls.Add(Me.comDelete)
        Me.groupBoxInput.Controls.Add(Me.comCancel)
        Me.groupBoxInput.Controls.Add(Me.comAddNew)
        Me.groupBoxInput.Controls.Add(Me.comEntery)
        Me.groupBoxInput.Controls.Add(Me.lblTozaCode)
        Me.groupBoxInput.Cursor = System.Windows.Forms.Cursors.Default
        Me.groupBoxInput.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.groupBoxInput.ForeColor = System.Drawing.SystemColors.ControlText
        Me.groupBoxInput.Location = New System.Drawing.Point(631, 6)
        Me.groupBoxInput.Name = "groupBoxInput"
        Me.groupBoxInput.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.groupBoxInput.Size = New System.Drawing.Size(124, 250)
        Me.groupBoxInput.TabIndex = 15
        Me.groupBoxInput.TabStop = False
        '
        'comDelete
        '
        Me.comDelete.BackColor = System.Drawing.SystemColors.Control
        Me.comDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.comDelete.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.comDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comDelete.Image = CType(resources.GetObject("comDelete.Image"), System.Drawing.Image)
        Me.comDelete.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comDelete.Location = New System.Drawing.Point(7, 187)
        Me.comDelete.Name = "comDelete"
        Me.comDelete.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.comDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comDelete.Size = New System.Drawing.Size(106, 42)
        Me.comDelete.TabIndex = 12
        Me.comDelete.TabStop = False
        Me.comDelete.Text = "削   除"
        Me.comDelete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comDelete.UseVisualStyleBackColor = True
        '
        'comCancel
        '
        Me.comCancel.BackColor = System.Drawing.SystemColors.Control
        Me.comCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.comCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comCancel.Image = CType(resources.GetObject("comCancel.Image"), System.Drawing.Image)
        Me.comCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comCancel.Location = New System.Drawing.Point(7, 132)
        Me.comCancel.Name = "comCancel"
        Me.comCancel.Padding = New System.Windows.Forms.Padding(10, 0, 0, 0)
        Me.comCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comCancel.Size = New System.Drawing.Size(106, 42)
        Me.comCancel.TabIndex = 47
        Me.comCancel.Text = "キャンセル"
        Me.comCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comCancel.UseVisualStyleBackColor = True
        '
        'comAddNew
        '
        Me.comAddNew.BackColor = System.Drawing.SystemColors.Control
        Me.comAddNew.Cursor = System.Windows.Forms.Cursors.Default
        Me.comAddNew.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.comAddNew.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comAddNew.Image = CType(resources.GetObject("comAddNew.Image"), System.Drawing.Image)
        Me.comAddNew.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comAddNew.Location = New System.Drawing.Point(7, 22)
        Me.comAddNew.Name = "comAddNew"
        Me.comAddNew.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.comAddNew.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comAddNew.Size = New System.Drawing.Size(106, 42)
        Me.comAddNew.TabIndex = 11
        Me.comAddNew.TabStop = False
        Me.comAddNew.Text = "新   規"
        Me.comAddNew.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comAddNew.UseVisualStyleBackColor = True
        '
        'comEntery
        '
        Me.comEntery.BackColor = System.Drawing.SystemColors.Control
        Me.comEntery.Cursor = System.Windows.Forms.Cursors.Default
        Me.comEntery.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.comEntery.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comEntery.Image = CType(resources.GetObject("comEntery.Image"), System.Drawing.Image)
        Me.comEntery.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comEntery.Location = New System.Drawing.Point(7, 77)
        Me.comEntery.Name = "comEntery"
        Me.comEntery.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.comEntery.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comEntery.Size = New System.Drawing.Size(106, 42)
        Me.comEntery.TabIndex = 8
        Me.comEntery.Text = "登   録"
        Me.comEntery.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comEntery.UseVisualStyleBackColor = True
        '
        'lblTozaCode
        '
        Me.lblTozaCode.BackColor = System.Drawing.SystemColors.Control
        Me.lblTozaCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTozaCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTozaCode.Location = New System.Drawing.Point(77, 189)
        Me.lblTozaCode.Name = "lblTozaCode"
        Me.lblTozaCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTozaCode.Size = New System.Drawing.Size(36, 15)
        Me.lblTozaCode.TabIndex = 18
        Me.lblTozaCode.Text = "10121"
        Me.lblTozaCode.Visible = False
        '
        'SSTabSel
        '
        Me.SSTabSel.Controls.Add(Me._SSTabSel_TabPage0)
        Me.SSTabSel.Controls.Add(Me._SSTabSel_TabPage1)
        Me.SSTabSel.Dock = System.Windows.Forms.DockStyle.Left
        Me.SSTabSel.ItemSize = New System.Drawing.Size(150, 18)
        Me.SSTabSel.Location = New System.Drawing.Point(8, 0)
        Me.SSTabSel.Name = "SSTabSel"
        Me.SSTabSel.SelectedIndex = 1
        Me.SSTabSel.Size = New System.Drawing.Size(617, 469)
        Me.SSTabSel.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.SSTabSel.TabIndex = 14
        '
        '_SSTabSel_TabPage0
        '
        Me._SSTabSel_TabPage0.Controls.Add(Me.ButtonMibaraiKamokuCode)
        Me._SSTabSel_TabPage0.Controls.Add(Me.lblMsg1)
        Me._SSTabSel_TabPage0.Controls.Add(Me.PanelGrid)
        Me._SSTabSel_TabPage0.Controls.Add(Me.Label2)
        Me._SSTabSel_TabPage0.Controls.Add(Me.Label5)
        Me._SSTabSel_TabPage0.Controls.Add(Me.LabelTaxType)
        Me._SSTabSel_TabPage0.Controls.Add(Me._lblKoteiCode_0)
        Me._SSTabSel_TabPage0.Controls.Add(Me.Label16)
        Me._SSTabSel_TabPage0.Controls.Add(Me.txtMibaraiCode)
        Me._SSTabSel_TabPage0.Controls.Add(Me.txtMibaraiKamoku)
        Me._SSTabSel_TabPage0.Controls.Add(Me.cmbTaxType)
        Me._SSTabSel_TabPage0.Controls.Add(Me.txtKana)
        Me._SSTabSel_TabPage0.Controls.Add(Me.Label14)
        Me._SSTabSel_TabPage0.Location = New System.Drawing.Point(4, 22)
        Me._SSTabSel_TabPage0.Name = "_SSTabSel_TabPage0"
        Me._SSTabSel_TabPage0.Size = New System.Drawing.Size(609, 443)
        Me._SSTabSel_TabPage0.TabIndex = 0
        Me._SSTabSel_TabPage0.Text = "未払科目"
        Me._SSTabSel_TabPage0.UseVisualStyleBackColor = True
        '
        'ButtonMibaraiKamokuCode
        '
        Me.ButtonMibaraiKamokuCode.Location = New System.Drawing.Point(131, 14)
        Me.ButtonMibaraiKamokuCode.Name = "ButtonMibaraiKamokuCode"
        Me.ButtonMibaraiKamokuCode.Size = New System.Drawing.Size(75, 23)
        Me.ButtonMibaraiKamokuCode.TabIndex = 52
        Me.ButtonMibaraiKamokuCode.Text = "取得"
        Me.ButtonMibaraiKamokuCode.UseVisualStyleBackColor = True
        Me.ButtonMibaraiKamokuCode.Visible = False
        '
        'lblMsg1
        '
        Me.lblMsg1.BackColor = System.Drawing.SystemColors.Info
        Me.lblMsg1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMsg1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg1.ForeColor = System.Drawing.Color.ForestGreen
        Me.lblMsg1.Location = New System.Drawing.Point(268, 14)
        Me.lblMsg1.Name = "lblMsg1"
        Me.lblMsg1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg1.Size = New System.Drawing.Size(308, 21)
        Me.lblMsg1.TabIndex = 51
        Me.lblMsg1.Text = "Label6"
        Me.lblMsg1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelGrid
        '
        Me.PanelGrid.Controls.Add(Me.Frame1)
        Me.PanelGrid.Controls.Add(Me.grdMibarai)
        Me.PanelGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelGrid.Location = New System.Drawing.Point(0, 98)
        Me.PanelGrid.Name = "PanelGrid"
        Me.PanelGrid.Size = New System.Drawing.Size(609, 345)
        Me.PanelGrid.TabIndex = 50
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.OptionFurigana)
        Me.Frame1.Controls.Add(Me.OptionCode)
        Me.Frame1.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Frame1.Location = New System.Drawing.Point(498, 3)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(104, 95)
        Me.Frame1.TabIndex = 52
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "表示順"
        '
        'OptionFurigana
        '
        Me.OptionFurigana.BackColor = System.Drawing.Color.Transparent
        Me.OptionFurigana.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionFurigana.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OptionFurigana.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionFurigana.Location = New System.Drawing.Point(8, 55)
        Me.OptionFurigana.Name = "OptionFurigana"
        Me.OptionFurigana.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionFurigana.Size = New System.Drawing.Size(97, 25)
        Me.OptionFurigana.TabIndex = 52
        Me.OptionFurigana.TabStop = True
        Me.OptionFurigana.Text = "フリガナ順"
        Me.OptionFurigana.UseVisualStyleBackColor = False
        '
        'OptionCode
        '
        Me.OptionCode.BackColor = System.Drawing.Color.Transparent
        Me.OptionCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionCode.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.OptionCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionCode.Location = New System.Drawing.Point(8, 24)
        Me.OptionCode.Name = "OptionCode"
        Me.OptionCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionCode.Size = New System.Drawing.Size(97, 25)
        Me.OptionCode.TabIndex = 51
        Me.OptionCode.TabStop = True
        Me.OptionCode.Text = "科目コード順"
        Me.OptionCode.UseVisualStyleBackColor = False
        '
        'grdMibarai
        '
        Me.grdMibarai.AllowUserToAddRows = False
        Me.grdMibarai.AllowUserToDeleteRows = False
        Me.grdMibarai.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.DarkBlue
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdMibarai.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.grdMibarai.ColumnHeadersHeight = 20
        Me.grdMibarai.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdMibarai.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column7})
        Me.grdMibarai.Cursor = System.Windows.Forms.Cursors.Default
        Me.grdMibarai.Dock = System.Windows.Forms.DockStyle.Left
        Me.grdMibarai.Location = New System.Drawing.Point(0, 0)
        Me.grdMibarai.MultiSelect = False
        Me.grdMibarai.Name = "grdMibarai"
        Me.grdMibarai.ReadOnly = True
        Me.grdMibarai.RowHeadersVisible = False
        Me.grdMibarai.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grdMibarai.RowTemplate.Height = 21
        Me.grdMibarai.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdMibarai.Size = New System.Drawing.Size(492, 345)
        Me.grdMibarai.TabIndex = 53
        '
        'Column1
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle2
        Me.Column1.HeaderText = "固定コード"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Width = 90
        '
        'Column2
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column2.HeaderText = "科目コード"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column2.Width = 80
        '
        'Column3
        '
        DataGridViewCellStyle4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Column3.DefaultCellStyle = DataGridViewCellStyle4
        Me.Column3.HeaderText = "科目名"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column3.Width = 240
        '
        'Column7
        '
        Me.Column7.HeaderText = "税区分"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.Width = 60
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(8, 16)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(64, 20)
        Me.Label2.TabIndex = 36
        Me.Label2.Text = "科目コード"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(8, 40)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(64, 20)
        Me.Label5.TabIndex = 37
        Me.Label5.Text = "科目名"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelTaxType
        '
        Me.LabelTaxType.BackColor = System.Drawing.Color.Transparent
        Me.LabelTaxType.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelTaxType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelTaxType.Location = New System.Drawing.Point(354, 41)
        Me.LabelTaxType.Name = "LabelTaxType"
        Me.LabelTaxType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelTaxType.Size = New System.Drawing.Size(51, 21)
        Me.LabelTaxType.TabIndex = 38
        Me.LabelTaxType.Text = "消費税"
        Me.LabelTaxType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblKoteiCode_0
        '
        Me._lblKoteiCode_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(213, Byte), Integer))
        Me._lblKoteiCode_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblKoteiCode_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblKoteiCode_0.Location = New System.Drawing.Point(75, -2)
        Me._lblKoteiCode_0.Name = "_lblKoteiCode_0"
        Me._lblKoteiCode_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblKoteiCode_0.Size = New System.Drawing.Size(71, 15)
        Me._lblKoteiCode_0.TabIndex = 39
        Me._lblKoteiCode_0.Text = "固定コード"
        Me._lblKoteiCode_0.Visible = False
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(11, 67)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(61, 20)
        Me.Label16.TabIndex = 49
        Me.Label16.Text = "ｶﾅ"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMibaraiCode
        '
        Me.txtMibaraiCode.BackColor = System.Drawing.SystemColors.Window
        Me.txtMibaraiCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMibaraiCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMibaraiCode.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtMibaraiCode.Location = New System.Drawing.Point(78, 16)
        Me.txtMibaraiCode.MaxLength = 4
        Me.txtMibaraiCode.Name = "txtMibaraiCode"
        Me.txtMibaraiCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMibaraiCode.Size = New System.Drawing.Size(47, 20)
        Me.txtMibaraiCode.TabIndex = 1
        Me.txtMibaraiCode.Text = "Text1"
        '
        'txtMibaraiKamoku
        '
        Me.txtMibaraiKamoku.BackColor = System.Drawing.SystemColors.Window
        Me.txtMibaraiKamoku.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMibaraiKamoku.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMibaraiKamoku.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtMibaraiKamoku.Location = New System.Drawing.Point(78, 41)
        Me.txtMibaraiKamoku.MaxLength = 20
        Me.txtMibaraiKamoku.Name = "txtMibaraiKamoku"
        Me.txtMibaraiKamoku.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMibaraiKamoku.Size = New System.Drawing.Size(267, 20)
        Me.txtMibaraiKamoku.TabIndex = 2
        Me.txtMibaraiKamoku.Text = "012345678901234567890123456789"
        '
        'cmbTaxType
        '
        Me.cmbTaxType.BackColor = System.Drawing.SystemColors.Window
        Me.cmbTaxType.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbTaxType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTaxType.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbTaxType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbTaxType.Location = New System.Drawing.Point(408, 41)
        Me.cmbTaxType.Name = "cmbTaxType"
        Me.cmbTaxType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbTaxType.Size = New System.Drawing.Size(168, 20)
        Me.cmbTaxType.TabIndex = 4
        '
        'txtKana
        '
        Me.txtKana.BackColor = System.Drawing.SystemColors.Window
        Me.txtKana.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtKana.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtKana.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtKana.Location = New System.Drawing.Point(78, 67)
        Me.txtKana.MaxLength = 1
        Me.txtKana.Name = "txtKana"
        Me.txtKana.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtKana.Size = New System.Drawing.Size(29, 20)
        Me.txtKana.TabIndex = 3
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.Transparent
        Me.Label14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label14.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label14.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label14.Location = New System.Drawing.Point(0, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label14.Size = New System.Drawing.Size(609, 98)
        Me.Label14.TabIndex = 35
        '
        '_SSTabSel_TabPage1
        '
        Me._SSTabSel_TabPage1.Controls.Add(Me.Button1)
        Me._SSTabSel_TabPage1.Controls.Add(Me.lblMsg2)
        Me._SSTabSel_TabPage1.Controls.Add(Me.grdYokin)
        Me._SSTabSel_TabPage1.Controls.Add(Me.Label8)
        Me._SSTabSel_TabPage1.Controls.Add(Me.Label10)
        Me._SSTabSel_TabPage1.Controls.Add(Me.Label6)
        Me._SSTabSel_TabPage1.Controls.Add(Me._lblKoteiCode_1)
        Me._SSTabSel_TabPage1.Controls.Add(Me.txtYokinCode)
        Me._SSTabSel_TabPage1.Controls.Add(Me.txtYokinKamoku)
        Me._SSTabSel_TabPage1.Controls.Add(Me.cmbYokin)
        Me._SSTabSel_TabPage1.Controls.Add(Me.Label15)
        Me._SSTabSel_TabPage1.Location = New System.Drawing.Point(4, 22)
        Me._SSTabSel_TabPage1.Name = "_SSTabSel_TabPage1"
        Me._SSTabSel_TabPage1.Padding = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me._SSTabSel_TabPage1.Size = New System.Drawing.Size(609, 443)
        Me._SSTabSel_TabPage1.TabIndex = 1
        Me._SSTabSel_TabPage1.Text = "預金科目"
        Me._SSTabSel_TabPage1.UseVisualStyleBackColor = True
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(127, 39)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(75, 23)
        Me.Button1.TabIndex = 53
        Me.Button1.Text = "取得"
        Me.Button1.UseVisualStyleBackColor = True
        Me.Button1.Visible = False
        '
        'lblMsg2
        '
        Me.lblMsg2.BackColor = System.Drawing.SystemColors.Info
        Me.lblMsg2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMsg2.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg2.ForeColor = System.Drawing.Color.ForestGreen
        Me.lblMsg2.Location = New System.Drawing.Point(288, 15)
        Me.lblMsg2.Name = "lblMsg2"
        Me.lblMsg2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg2.Size = New System.Drawing.Size(308, 21)
        Me.lblMsg2.TabIndex = 52
        Me.lblMsg2.Text = "Label6"
        Me.lblMsg2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grdYokin
        '
        Me.grdYokin.AllowUserToAddRows = False
        Me.grdYokin.AllowUserToDeleteRows = False
        Me.grdYokin.AllowUserToResizeRows = False
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.DarkBlue
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdYokin.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.grdYokin.ColumnHeadersHeight = 20
        Me.grdYokin.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdYokin.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column4, Me.Column5, Me.Column6})
        Me.grdYokin.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdYokin.Location = New System.Drawing.Point(8, 98)
        Me.grdYokin.MultiSelect = False
        Me.grdYokin.Name = "grdYokin"
        Me.grdYokin.ReadOnly = True
        Me.grdYokin.RowHeadersVisible = False
        Me.grdYokin.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grdYokin.RowTemplate.Height = 21
        Me.grdYokin.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdYokin.Size = New System.Drawing.Size(593, 345)
        Me.grdYokin.TabIndex = 47
        '
        'Column4
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Column4.DefaultCellStyle = DataGridViewCellStyle6
        Me.Column4.HeaderText = "固定コード"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Width = 90
        '
        'Column5
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Column5.DefaultCellStyle = DataGridViewCellStyle7
        Me.Column5.HeaderText = "科目コード"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Width = 90
        '
        'Column6
        '
        DataGridViewCellStyle8.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Column6.DefaultCellStyle = DataGridViewCellStyle8
        Me.Column6.HeaderText = "科目名"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Width = 330
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.Transparent
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(8, 41)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(64, 20)
        Me.Label8.TabIndex = 41
        Me.Label8.Text = "科目コード"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.Transparent
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(8, 67)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(64, 20)
        Me.Label10.TabIndex = 42
        Me.Label10.Text = "科目名"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(8, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(64, 21)
        Me.Label6.TabIndex = 43
        Me.Label6.Text = "預金種別"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblKoteiCode_1
        '
        Me._lblKoteiCode_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(213, Byte), Integer))
        Me._lblKoteiCode_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblKoteiCode_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblKoteiCode_1.Location = New System.Drawing.Point(198, 6)
        Me._lblKoteiCode_1.Name = "_lblKoteiCode_1"
        Me._lblKoteiCode_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblKoteiCode_1.Size = New System.Drawing.Size(71, 15)
        Me._lblKoteiCode_1.TabIndex = 44
        Me._lblKoteiCode_1.Text = "固定コード"
        Me._lblKoteiCode_1.Visible = False
        '
        'txtYokinCode
        '
        Me.txtYokinCode.BackColor = System.Drawing.SystemColors.Window
        Me.txtYokinCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtYokinCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtYokinCode.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtYokinCode.Location = New System.Drawing.Point(78, 41)
        Me.txtYokinCode.MaxLength = 4
        Me.txtYokinCode.Name = "txtYokinCode"
        Me.txtYokinCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtYokinCode.Size = New System.Drawing.Size(43, 20)
        Me.txtYokinCode.TabIndex = 6
        Me.txtYokinCode.Text = "Text1"
        '
        'txtYokinKamoku
        '
        Me.txtYokinKamoku.BackColor = System.Drawing.SystemColors.Window
        Me.txtYokinKamoku.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtYokinKamoku.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtYokinKamoku.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtYokinKamoku.Location = New System.Drawing.Point(78, 67)
        Me.txtYokinKamoku.MaxLength = 20
        Me.txtYokinKamoku.Name = "txtYokinKamoku"
        Me.txtYokinKamoku.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtYokinKamoku.Size = New System.Drawing.Size(267, 20)
        Me.txtYokinKamoku.TabIndex = 7
        Me.txtYokinKamoku.Text = "あああああああああああああああ"
        '
        'cmbYokin
        '
        Me.cmbYokin.BackColor = System.Drawing.SystemColors.Window
        Me.cmbYokin.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbYokin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbYokin.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbYokin.Items.AddRange(New Object() {"当座預金", "普通預金", "定期預金", "定期積立", "通知預金"})
        Me.cmbYokin.Location = New System.Drawing.Point(78, 16)
        Me.cmbYokin.Name = "cmbYokin"
        Me.cmbYokin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbYokin.Size = New System.Drawing.Size(134, 21)
        Me.cmbYokin.TabIndex = 5
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(8, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(593, 98)
        Me.Label15.TabIndex = 40
        '
        'PanelButton
        '
        Me.PanelButton.BackColor = System.Drawing.SystemColors.Control
        Me.PanelButton.Controls.Add(Me.comClose)
        Me.PanelButton.Controls.Add(Me.comPrint)
        Me.PanelButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelButton.Location = New System.Drawing.Point(0, 499)
        Me.PanelButton.Name = "PanelButton"
        Me.PanelButton.Size = New System.Drawing.Size(767, 54)
        Me.PanelButton.TabIndex = 57
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(638, 4)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(106, 42)
        Me.comClose.TabIndex = 52
        Me.comClose.TabStop = False
        Me.comClose.Text = "閉じる"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = True
        '
        'comPrint
        '
        Me.comPrint.BackColor = System.Drawing.SystemColors.Control
        Me.comPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.comPrint.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.comPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comPrint.Image = CType(resources.GetObject("comPrint.Image"), System.Drawing.Image)
        Me.comPrint.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comPrint.Location = New System.Drawing.Point(11, 4)
        Me.comPrint.Name = "comPrint"
        Me.comPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comPrint.Size = New System.Drawing.Size(106, 42)
        Me.comPrint.TabIndex = 51
        Me.comPrint.TabStop = False
        Me.comPrint.Text = "印　刷"
        Me.comPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comPrint.UseVisualStyleBackColor = True
        '
        'frmEnt_MibaraiYokin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(767, 573)
        Me.Controls.Add(Me.PanelClient)
        Me.Controls.Add(Me.PanelButton)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(110, 97)
        Me.MinimizeBox = False
        Me.Name = "frmEnt_MibaraiYokin"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "未払・預金科目登録"
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.PanelClient.ResumeLayout(False)
        Me.groupBoxInput.ResumeLayout(False)
        Me.SSTabSel.ResumeLayout(False)
        Me._SSTabSel_TabPage0.ResumeLayout(False)
        Me._SSTabSel_TabPage0.PerformLayout()
        Me.PanelGrid.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        CType(Me.grdMibarai, System.ComponentModel.ISupportInitialize).EndInit()
        Me._SSTabSel_TabPage1.ResumeLayout(False)
        Me._SSTabSel_TabPage1.PerformLayout()
        CType(Me.grdYokin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelButton.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
