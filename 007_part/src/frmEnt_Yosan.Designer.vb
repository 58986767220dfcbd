Partial Class frmEnt_Yosan
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEnt_Yosan))
		Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Me.PanelBottom = New System.Windows.Forms.Panel
		Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
		Me.lblNowCalcu = New System.Windows.Forms.Label
		Me.PanelTop = New System.Windows.Forms.Panel
		Me.lblNowEdit = New System.Windows.Forms.Label
		Me.lblLastYosan = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.lblKeiri = New System.Windows.Forms.Label
		Me.PanelButton = New System.Windows.Forms.Panel
		Me.PanelYosanButton = New System.Windows.Forms.Panel
		Me.comInitialize = New System.Windows.Forms.Button
		Me.comCopy = New System.Windows.Forms.Button
		Me.optEditZenYosan = New System.Windows.Forms.RadioButton
		Me._comPreviousNext_1 = New System.Windows.Forms.Button
		Me._comPreviousNext_0 = New System.Windows.Forms.Button
		Me.chkNaibuPrint = New System.Windows.Forms.CheckBox
		Me.comClose = New System.Windows.Forms.Button
		Me.comPrint = New System.Windows.Forms.Button
		Me.comReView = New System.Windows.Forms.Button
		Me.PanelGridClient = New System.Windows.Forms.Panel
		Me.grdYosan = New System.Windows.Forms.DataGridView
		Me.PanelGridTop = New System.Windows.Forms.Panel
		Me.lblInputPos = New System.Windows.Forms.Label
		Me.PanelRight = New System.Windows.Forms.Panel
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.CheckBoxNaibu = New System.Windows.Forms.CheckBox
		Me.lblTaxKubun = New System.Windows.Forms.Label
		Me.GroupBox1 = New System.Windows.Forms.GroupBox
		Me.txtSearch = New System.Windows.Forms.TextBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.comSearch = New System.Windows.Forms.Button
		Me.GrpTax = New System.Windows.Forms.GroupBox
		Me.txtTax97 = New System.Windows.Forms.TextBox
		Me.txtTax98 = New System.Windows.Forms.TextBox
		Me.txtTax99 = New System.Windows.Forms.TextBox
		Me.ｌｂｌTax97 = New System.Windows.Forms.Label
		Me.lblTax98 = New System.Windows.Forms.Label
		Me.lblTax99 = New System.Windows.Forms.Label
		Me.txtMemo = New System.Windows.Forms.TextBox
		Me.comCancel = New System.Windows.Forms.Button
		Me.txtYosan = New System.Windows.Forms.TextBox
		Me.comAddNew = New System.Windows.Forms.Button
		Me.Label3 = New System.Windows.Forms.Label
		Me.lblZenYosan = New System.Windows.Forms.Label
		Me.lblKoteiCode = New System.Windows.Forms.Label
		Me.lblTani = New System.Windows.Forms.Label
		Me.lblKamokuName = New System.Windows.Forms.Label
		Me.lblKamoku = New System.Windows.Forms.Label
		Me.lblCodeView = New System.Windows.Forms.Label
		Me.lblCode = New System.Windows.Forms.Label
		Me.PanelClient_1 = New System.Windows.Forms.Panel
		Me.PanelClient = New System.Windows.Forms.Panel
		Me.Label2 = New System.Windows.Forms.Label
		Me.PanelBottom.SuspendLayout()
		Me.PanelTop.SuspendLayout()
		Me.PanelButton.SuspendLayout()
		Me.PanelYosanButton.SuspendLayout()
		Me.PanelGridClient.SuspendLayout()
		CType(Me.grdYosan, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.PanelGridTop.SuspendLayout()
		Me.PanelRight.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.GroupBox1.SuspendLayout()
		Me.GrpTax.SuspendLayout()
		Me.PanelClient_1.SuspendLayout()
		Me.PanelClient.SuspendLayout()
		Me.SuspendLayout()
		'
		'PanelBottom
		'
		Me.PanelBottom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.PanelBottom.Controls.Add(Me.ProgressBar1)
		Me.PanelBottom.Controls.Add(Me.lblNowCalcu)
		Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.PanelBottom.Location = New System.Drawing.Point(0, 614)
		Me.PanelBottom.Name = "PanelBottom"
		Me.PanelBottom.Size = New System.Drawing.Size(973, 20)
		Me.PanelBottom.TabIndex = 34
		'
		'ProgressBar1
		'
		Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.ProgressBar1.Location = New System.Drawing.Point(479, 0)
		Me.ProgressBar1.Name = "ProgressBar1"
		Me.ProgressBar1.Size = New System.Drawing.Size(490, 16)
		Me.ProgressBar1.TabIndex = 15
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
		Me.lblNowCalcu.Size = New System.Drawing.Size(479, 16)
		Me.lblNowCalcu.TabIndex = 2
		Me.lblNowCalcu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'PanelTop
		'
		Me.PanelTop.Controls.Add(Me.lblNowEdit)
		Me.PanelTop.Controls.Add(Me.lblLastYosan)
		Me.PanelTop.Controls.Add(Me.Label5)
		Me.PanelTop.Controls.Add(Me.Label4)
		Me.PanelTop.Controls.Add(Me.lblKeiri)
		Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
		Me.PanelTop.Location = New System.Drawing.Point(0, 0)
		Me.PanelTop.Name = "PanelTop"
		Me.PanelTop.Size = New System.Drawing.Size(973, 30)
		Me.PanelTop.TabIndex = 36
		'
		'lblNowEdit
		'
		Me.lblNowEdit.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.lblNowEdit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblNowEdit.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblNowEdit.Location = New System.Drawing.Point(860, 4)
		Me.lblNowEdit.Name = "lblNowEdit"
		Me.lblNowEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblNowEdit.Size = New System.Drawing.Size(100, 24)
		Me.lblNowEdit.TabIndex = 51
		Me.lblNowEdit.Text = "９９次補正予算"
		Me.lblNowEdit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblLastYosan
		'
		Me.lblLastYosan.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(128, Byte), Integer))
		Me.lblLastYosan.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblLastYosan.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblLastYosan.Location = New System.Drawing.Point(700, 4)
		Me.lblLastYosan.Name = "lblLastYosan"
		Me.lblLastYosan.Size = New System.Drawing.Size(100, 24)
		Me.lblLastYosan.TabIndex = 52
		Me.lblLastYosan.Text = "９９次補正予算"
		Me.lblLastYosan.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label5
		'
		Me.Label5.Location = New System.Drawing.Point(665, 4)
		Me.Label5.Name = "Label5"
		Me.Label5.Size = New System.Drawing.Size(40, 24)
		Me.Label5.TabIndex = 54
		Me.Label5.Text = "最終"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label4
		'
		Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Label4.Location = New System.Drawing.Point(810, 4)
		Me.Label4.Name = "Label4"
		Me.Label4.Size = New System.Drawing.Size(57, 24)
		Me.Label4.TabIndex = 53
		Me.Label4.Text = "編集中"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblKeiri
		'
		Me.lblKeiri.BackColor = System.Drawing.Color.Honeydew
		Me.lblKeiri.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblKeiri.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblKeiri.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblKeiri.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblKeiri.Location = New System.Drawing.Point(2, 4)
		Me.lblKeiri.Name = "lblKeiri"
		Me.lblKeiri.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblKeiri.Size = New System.Drawing.Size(589, 24)
		Me.lblKeiri.TabIndex = 50
		Me.lblKeiri.Text = "Label7"
		Me.lblKeiri.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'PanelButton
		'
		Me.PanelButton.Controls.Add(Me.PanelYosanButton)
		Me.PanelButton.Controls.Add(Me.chkNaibuPrint)
		Me.PanelButton.Controls.Add(Me.comClose)
		Me.PanelButton.Controls.Add(Me.comPrint)
		Me.PanelButton.Controls.Add(Me.comReView)
		Me.PanelButton.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.PanelButton.Location = New System.Drawing.Point(0, 559)
		Me.PanelButton.Name = "PanelButton"
		Me.PanelButton.Size = New System.Drawing.Size(973, 55)
		Me.PanelButton.TabIndex = 39
		'
		'PanelYosanButton
		'
		Me.PanelYosanButton.BackColor = System.Drawing.Color.DarkSeaGreen
		Me.PanelYosanButton.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.PanelYosanButton.Controls.Add(Me.comInitialize)
		Me.PanelYosanButton.Controls.Add(Me.comCopy)
		Me.PanelYosanButton.Controls.Add(Me.optEditZenYosan)
		Me.PanelYosanButton.Controls.Add(Me._comPreviousNext_1)
		Me.PanelYosanButton.Controls.Add(Me._comPreviousNext_0)
		Me.PanelYosanButton.Location = New System.Drawing.Point(251, 7)
		Me.PanelYosanButton.Name = "PanelYosanButton"
		Me.PanelYosanButton.Size = New System.Drawing.Size(500, 42)
		Me.PanelYosanButton.TabIndex = 40
		'
		'comInitialize
		'
		Me.comInitialize.BackColor = System.Drawing.SystemColors.Control
		Me.comInitialize.Cursor = System.Windows.Forms.Cursors.Default
		Me.comInitialize.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.comInitialize.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comInitialize.Location = New System.Drawing.Point(401, 4)
		Me.comInitialize.Name = "comInitialize"
		Me.comInitialize.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comInitialize.Size = New System.Drawing.Size(90, 32)
		Me.comInitialize.TabIndex = 43
		Me.comInitialize.Text = "初期化"
		Me.comInitialize.UseVisualStyleBackColor = False
		'
		'comCopy
		'
		Me.comCopy.BackColor = System.Drawing.SystemColors.Control
		Me.comCopy.Cursor = System.Windows.Forms.Cursors.Default
		Me.comCopy.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.comCopy.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comCopy.Location = New System.Drawing.Point(303, 4)
		Me.comCopy.Name = "comCopy"
		Me.comCopy.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comCopy.Size = New System.Drawing.Size(90, 32)
		Me.comCopy.TabIndex = 42
		Me.comCopy.Text = "コピー"
		Me.comCopy.UseVisualStyleBackColor = False
		'
		'optEditZenYosan
		'
		Me.optEditZenYosan.Appearance = System.Windows.Forms.Appearance.Button
		Me.optEditZenYosan.BackColor = System.Drawing.SystemColors.Control
		Me.optEditZenYosan.Cursor = System.Windows.Forms.Cursors.Default
		Me.optEditZenYosan.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.optEditZenYosan.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optEditZenYosan.Location = New System.Drawing.Point(9, 4)
		Me.optEditZenYosan.Name = "optEditZenYosan"
		Me.optEditZenYosan.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optEditZenYosan.Size = New System.Drawing.Size(90, 32)
		Me.optEditZenYosan.TabIndex = 41
		Me.optEditZenYosan.TabStop = True
		Me.optEditZenYosan.Text = "前年度予算"
		Me.optEditZenYosan.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me.optEditZenYosan.UseVisualStyleBackColor = False
		'
		'_comPreviousNext_1
		'
		Me._comPreviousNext_1.BackColor = System.Drawing.SystemColors.Control
		Me._comPreviousNext_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._comPreviousNext_1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._comPreviousNext_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comPreviousNext_1.Location = New System.Drawing.Point(205, 4)
		Me._comPreviousNext_1.Name = "_comPreviousNext_1"
		Me._comPreviousNext_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comPreviousNext_1.Size = New System.Drawing.Size(90, 32)
		Me._comPreviousNext_1.TabIndex = 40
		Me._comPreviousNext_1.Text = "次回予算 ->"
		Me._comPreviousNext_1.UseVisualStyleBackColor = False
		'
		'_comPreviousNext_0
		'
		Me._comPreviousNext_0.BackColor = System.Drawing.SystemColors.Control
		Me._comPreviousNext_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._comPreviousNext_0.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._comPreviousNext_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._comPreviousNext_0.Location = New System.Drawing.Point(107, 4)
		Me._comPreviousNext_0.Name = "_comPreviousNext_0"
		Me._comPreviousNext_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._comPreviousNext_0.Size = New System.Drawing.Size(90, 32)
		Me._comPreviousNext_0.TabIndex = 39
		Me._comPreviousNext_0.Text = "<- 前回予算"
		Me._comPreviousNext_0.UseVisualStyleBackColor = False
		'
		'chkNaibuPrint
		'
		Me.chkNaibuPrint.AutoSize = True
		Me.chkNaibuPrint.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.chkNaibuPrint.Location = New System.Drawing.Point(123, 21)
		Me.chkNaibuPrint.Name = "chkNaibuPrint"
		Me.chkNaibuPrint.Size = New System.Drawing.Size(114, 17)
		Me.chkNaibuPrint.TabIndex = 39
		Me.chkNaibuPrint.Text = "内部取引を印刷"
		Me.chkNaibuPrint.UseVisualStyleBackColor = True
		'
		'comClose
		'
		Me.comClose.BackColor = System.Drawing.SystemColors.Control
		Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
		Me.comClose.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
		Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.comClose.Location = New System.Drawing.Point(836, 7)
		Me.comClose.Name = "comClose"
		Me.comClose.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
		Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comClose.Size = New System.Drawing.Size(106, 42)
		Me.comClose.TabIndex = 33
		Me.comClose.Text = "閉じる"
		Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.comClose.UseVisualStyleBackColor = False
		'
		'comPrint
		'
		Me.comPrint.BackColor = System.Drawing.SystemColors.Control
		Me.comPrint.Cursor = System.Windows.Forms.Cursors.Default
		Me.comPrint.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.comPrint.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comPrint.Image = CType(resources.GetObject("comPrint.Image"), System.Drawing.Image)
		Me.comPrint.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.comPrint.Location = New System.Drawing.Point(11, 7)
		Me.comPrint.Name = "comPrint"
		Me.comPrint.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
		Me.comPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comPrint.Size = New System.Drawing.Size(106, 42)
		Me.comPrint.TabIndex = 32
		Me.comPrint.Text = "印  刷"
		Me.comPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.comPrint.UseVisualStyleBackColor = False
		'
		'comReView
		'
		Me.comReView.BackColor = System.Drawing.SystemColors.Control
		Me.comReView.Cursor = System.Windows.Forms.Cursors.Default
		Me.comReView.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.comReView.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comReView.Image = CType(resources.GetObject("comReView.Image"), System.Drawing.Image)
		Me.comReView.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.comReView.Location = New System.Drawing.Point(712, 7)
		Me.comReView.Name = "comReView"
		Me.comReView.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
		Me.comReView.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comReView.Size = New System.Drawing.Size(106, 42)
		Me.comReView.TabIndex = 31
		Me.comReView.Text = "再計算"
		Me.comReView.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.comReView.UseVisualStyleBackColor = False
		Me.comReView.Visible = False
		'
		'PanelGridClient
		'
		Me.PanelGridClient.AutoSize = True
		Me.PanelGridClient.Controls.Add(Me.grdYosan)
		Me.PanelGridClient.Controls.Add(Me.PanelGridTop)
		Me.PanelGridClient.Dock = System.Windows.Forms.DockStyle.Left
		Me.PanelGridClient.Location = New System.Drawing.Point(0, 0)
		Me.PanelGridClient.Name = "PanelGridClient"
		Me.PanelGridClient.Padding = New System.Windows.Forms.Padding(8, 0, 0, 0)
		Me.PanelGridClient.Size = New System.Drawing.Size(594, 529)
		Me.PanelGridClient.TabIndex = 0
		'
		'grdYosan
		'
		DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		DataGridViewCellStyle2.ForeColor = System.Drawing.Color.DarkBlue
		DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.grdYosan.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
		Me.grdYosan.ColumnHeadersHeight = 20
		Me.grdYosan.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.grdYosan.Dock = System.Windows.Forms.DockStyle.Left
		Me.grdYosan.Location = New System.Drawing.Point(8, 14)
		Me.grdYosan.MultiSelect = False
		Me.grdYosan.Name = "grdYosan"
		Me.grdYosan.ReadOnly = True
		Me.grdYosan.RowHeadersVisible = False
		Me.grdYosan.RowTemplate.Height = 21
		Me.grdYosan.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
		Me.grdYosan.Size = New System.Drawing.Size(586, 515)
		Me.grdYosan.TabIndex = 39
		'
		'PanelGridTop
		'
		Me.PanelGridTop.Controls.Add(Me.lblInputPos)
		Me.PanelGridTop.Dock = System.Windows.Forms.DockStyle.Top
		Me.PanelGridTop.Location = New System.Drawing.Point(8, 0)
		Me.PanelGridTop.Name = "PanelGridTop"
		Me.PanelGridTop.Size = New System.Drawing.Size(586, 14)
		Me.PanelGridTop.TabIndex = 38
		'
		'lblInputPos
		'
		Me.lblInputPos.BackColor = System.Drawing.Color.Transparent
		Me.lblInputPos.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblInputPos.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.lblInputPos.ForeColor = System.Drawing.Color.Red
		Me.lblInputPos.Location = New System.Drawing.Point(240, 0)
		Me.lblInputPos.Name = "lblInputPos"
		Me.lblInputPos.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblInputPos.Size = New System.Drawing.Size(56, 14)
		Me.lblInputPos.TabIndex = 38
		Me.lblInputPos.Text = "▼"
		Me.lblInputPos.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'PanelRight
		'
		Me.PanelRight.Controls.Add(Me.Frame1)
		Me.PanelRight.Dock = System.Windows.Forms.DockStyle.Fill
		Me.PanelRight.Location = New System.Drawing.Point(594, 0)
		Me.PanelRight.Name = "PanelRight"
		Me.PanelRight.Padding = New System.Windows.Forms.Padding(8, 0, 0, 0)
		Me.PanelRight.Size = New System.Drawing.Size(379, 529)
		Me.PanelRight.TabIndex = 2
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(Me.Label2)
		Me.Frame1.Controls.Add(Me.CheckBoxNaibu)
		Me.Frame1.Controls.Add(Me.lblTaxKubun)
		Me.Frame1.Controls.Add(Me.GroupBox1)
		Me.Frame1.Controls.Add(Me.GrpTax)
		Me.Frame1.Controls.Add(Me.txtMemo)
		Me.Frame1.Controls.Add(Me.comCancel)
		Me.Frame1.Controls.Add(Me.txtYosan)
		Me.Frame1.Controls.Add(Me.comAddNew)
		Me.Frame1.Controls.Add(Me.Label3)
		Me.Frame1.Controls.Add(Me.lblZenYosan)
		Me.Frame1.Controls.Add(Me.lblKoteiCode)
		Me.Frame1.Controls.Add(Me.lblTani)
		Me.Frame1.Controls.Add(Me.lblKamokuName)
		Me.Frame1.Controls.Add(Me.lblKamoku)
		Me.Frame1.Controls.Add(Me.lblCodeView)
		Me.Frame1.Controls.Add(Me.lblCode)
		Me.Frame1.Dock = System.Windows.Forms.DockStyle.Left
		Me.Frame1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Frame1.ForeColor = System.Drawing.Color.Red
		Me.Frame1.Location = New System.Drawing.Point(8, 0)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(361, 529)
		Me.Frame1.TabIndex = 2
		Me.Frame1.TabStop = False
		'
		'CheckBoxNaibu
		'
		Me.CheckBoxNaibu.AutoSize = True
		Me.CheckBoxNaibu.ForeColor = System.Drawing.Color.ForestGreen
		Me.CheckBoxNaibu.Location = New System.Drawing.Point(19, 105)
		Me.CheckBoxNaibu.Name = "CheckBoxNaibu"
		Me.CheckBoxNaibu.Size = New System.Drawing.Size(256, 17)
		Me.CheckBoxNaibu.TabIndex = 36
		Me.CheckBoxNaibu.Text = "チェックすると内部取引予算入力ができます。"
		Me.CheckBoxNaibu.UseVisualStyleBackColor = True
		'
		'lblTaxKubun
		'
		Me.lblTaxKubun.AutoSize = True
		Me.lblTaxKubun.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTaxKubun.Location = New System.Drawing.Point(226, 25)
		Me.lblTaxKubun.Name = "lblTaxKubun"
		Me.lblTaxKubun.Size = New System.Drawing.Size(74, 13)
		Me.lblTaxKubun.TabIndex = 35
		Me.lblTaxKubun.Text = "lblTaxKubun"
		Me.lblTaxKubun.Visible = False
		'
		'GroupBox1
		'
		Me.GroupBox1.Controls.Add(Me.txtSearch)
		Me.GroupBox1.Controls.Add(Me.Label1)
		Me.GroupBox1.Controls.Add(Me.comSearch)
		Me.GroupBox1.ForeColor = System.Drawing.Color.DodgerBlue
		Me.GroupBox1.Location = New System.Drawing.Point(10, 415)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.Size = New System.Drawing.Size(337, 83)
		Me.GroupBox1.TabIndex = 34
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "検　索"
		'
		'txtSearch
		'
		Me.txtSearch.AcceptsReturn = True
		Me.txtSearch.BackColor = System.Drawing.SystemColors.Window
		Me.txtSearch.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtSearch.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtSearch.ImeMode = System.Windows.Forms.ImeMode.Hiragana
		Me.txtSearch.Location = New System.Drawing.Point(10, 21)
		Me.txtSearch.MaxLength = 0
		Me.txtSearch.Name = "txtSearch"
		Me.txtSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtSearch.Size = New System.Drawing.Size(321, 20)
		Me.txtSearch.TabIndex = 15
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(133, 55)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(89, 21)
		Me.Label1.TabIndex = 16
		Me.Label1.Text = "F3 : 次を検索"
		'
		'comSearch
		'
		Me.comSearch.BackColor = System.Drawing.SystemColors.Control
		Me.comSearch.Cursor = System.Windows.Forms.Cursors.Default
		Me.comSearch.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comSearch.Location = New System.Drawing.Point(228, 47)
		Me.comSearch.Name = "comSearch"
		Me.comSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comSearch.Size = New System.Drawing.Size(103, 29)
		Me.comSearch.TabIndex = 14
		Me.comSearch.Text = "検索開始"
		Me.comSearch.UseVisualStyleBackColor = False
		'
		'GrpTax
		'
		Me.GrpTax.Controls.Add(Me.txtTax97)
		Me.GrpTax.Controls.Add(Me.txtTax98)
		Me.GrpTax.Controls.Add(Me.txtTax99)
		Me.GrpTax.Controls.Add(Me.ｌｂｌTax97)
		Me.GrpTax.Controls.Add(Me.lblTax98)
		Me.GrpTax.Controls.Add(Me.lblTax99)
		Me.GrpTax.ForeColor = System.Drawing.Color.DodgerBlue
		Me.GrpTax.Location = New System.Drawing.Point(10, 128)
		Me.GrpTax.Name = "GrpTax"
		Me.GrpTax.Size = New System.Drawing.Size(337, 115)
		Me.GrpTax.TabIndex = 8
		Me.GrpTax.TabStop = False
		Me.GrpTax.Text = "内部取引予算"
		'
		'txtTax97
		'
		Me.txtTax97.AcceptsReturn = True
		Me.txtTax97.BackColor = System.Drawing.SystemColors.Window
		Me.txtTax97.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtTax97.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txtTax97.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtTax97.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.txtTax97.Location = New System.Drawing.Point(88, 80)
		Me.txtTax97.MaxLength = 15
		Me.txtTax97.Multiline = True
		Me.txtTax97.Name = "txtTax97"
		Me.txtTax97.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtTax97.Size = New System.Drawing.Size(108, 22)
		Me.txtTax97.TabIndex = 3
		Me.txtTax97.Text = "Text97"
		Me.txtTax97.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'txtTax98
		'
		Me.txtTax98.AcceptsReturn = True
		Me.txtTax98.BackColor = System.Drawing.SystemColors.Window
		Me.txtTax98.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtTax98.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txtTax98.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtTax98.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.txtTax98.Location = New System.Drawing.Point(88, 52)
		Me.txtTax98.MaxLength = 15
		Me.txtTax98.Multiline = True
		Me.txtTax98.Name = "txtTax98"
		Me.txtTax98.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtTax98.Size = New System.Drawing.Size(108, 22)
		Me.txtTax98.TabIndex = 2
		Me.txtTax98.Text = "Text98"
		Me.txtTax98.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'txtTax99
		'
		Me.txtTax99.AcceptsReturn = True
		Me.txtTax99.BackColor = System.Drawing.SystemColors.Window
		Me.txtTax99.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtTax99.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txtTax99.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtTax99.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.txtTax99.Location = New System.Drawing.Point(88, 24)
		Me.txtTax99.MaxLength = 15
		Me.txtTax99.Multiline = True
		Me.txtTax99.Name = "txtTax99"
		Me.txtTax99.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtTax99.Size = New System.Drawing.Size(108, 22)
		Me.txtTax99.TabIndex = 1
		Me.txtTax99.Text = "Text99"
		Me.txtTax99.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'ｌｂｌTax97
		'
		Me.ｌｂｌTax97.ForeColor = System.Drawing.SystemColors.ControlText
		Me.ｌｂｌTax97.Location = New System.Drawing.Point(6, 80)
		Me.ｌｂｌTax97.Name = "ｌｂｌTax97"
		Me.ｌｂｌTax97.Size = New System.Drawing.Size(99, 22)
		Me.ｌｂｌTax97.TabIndex = 2
		Me.ｌｂｌTax97.Text = "事業間"
		Me.ｌｂｌTax97.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblTax98
		'
		Me.lblTax98.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTax98.Location = New System.Drawing.Point(6, 52)
		Me.lblTax98.Name = "lblTax98"
		Me.lblTax98.Size = New System.Drawing.Size(99, 22)
		Me.lblTax98.TabIndex = 1
		Me.lblTax98.Text = "拠点間"
		Me.lblTax98.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblTax99
		'
		Me.lblTax99.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTax99.Location = New System.Drawing.Point(6, 24)
		Me.lblTax99.Name = "lblTax99"
		Me.lblTax99.Size = New System.Drawing.Size(99, 22)
		Me.lblTax99.TabIndex = 0
		Me.lblTax99.Text = "サービス間"
		Me.lblTax99.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'txtMemo
		'
		Me.txtMemo.AcceptsReturn = True
		Me.txtMemo.BackColor = System.Drawing.SystemColors.Window
		Me.txtMemo.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMemo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txtMemo.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtMemo.ImeMode = System.Windows.Forms.ImeMode.Hiragana
		Me.txtMemo.Location = New System.Drawing.Point(10, 272)
		Me.txtMemo.MaxLength = 250
		Me.txtMemo.Multiline = True
		Me.txtMemo.Name = "txtMemo"
		Me.txtMemo.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMemo.Size = New System.Drawing.Size(337, 80)
		Me.txtMemo.TabIndex = 9
		Me.txtMemo.Text = "Text2"
		'
		'comCancel
		'
		Me.comCancel.BackColor = System.Drawing.SystemColors.Control
		Me.comCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.comCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comCancel.Image = CType(resources.GetObject("comCancel.Image"), System.Drawing.Image)
		Me.comCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.comCancel.Location = New System.Drawing.Point(110, 367)
		Me.comCancel.Name = "comCancel"
		Me.comCancel.Padding = New System.Windows.Forms.Padding(6, 0, 0, 0)
		Me.comCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comCancel.Size = New System.Drawing.Size(106, 42)
		Me.comCancel.TabIndex = 17
		Me.comCancel.Text = "キャンセル"
		Me.comCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.comCancel.UseVisualStyleBackColor = False
		'
		'txtYosan
		'
		Me.txtYosan.AcceptsReturn = True
		Me.txtYosan.BackColor = System.Drawing.SystemColors.Window
		Me.txtYosan.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtYosan.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.txtYosan.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtYosan.ImeMode = System.Windows.Forms.ImeMode.Disable
		Me.txtYosan.Location = New System.Drawing.Point(98, 72)
		Me.txtYosan.MaxLength = 15
		Me.txtYosan.Multiline = True
		Me.txtYosan.Name = "txtYosan"
		Me.txtYosan.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtYosan.Size = New System.Drawing.Size(108, 22)
		Me.txtYosan.TabIndex = 7
		Me.txtYosan.Text = "Text1"
		Me.txtYosan.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'comAddNew
		'
		Me.comAddNew.BackColor = System.Drawing.SystemColors.Control
		Me.comAddNew.Cursor = System.Windows.Forms.Cursors.Default
		Me.comAddNew.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comAddNew.Image = CType(resources.GetObject("comAddNew.Image"), System.Drawing.Image)
		Me.comAddNew.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.comAddNew.Location = New System.Drawing.Point(238, 367)
		Me.comAddNew.Name = "comAddNew"
		Me.comAddNew.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
		Me.comAddNew.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comAddNew.Size = New System.Drawing.Size(106, 42)
		Me.comAddNew.TabIndex = 2
		Me.comAddNew.Text = "登  録"
		Me.comAddNew.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.comAddNew.UseVisualStyleBackColor = False
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(7, 247)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(47, 22)
		Me.Label3.TabIndex = 31
		Me.Label3.Text = "摘要"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblZenYosan
		'
		Me.lblZenYosan.BackColor = System.Drawing.SystemColors.Control
		Me.lblZenYosan.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblZenYosan.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblZenYosan.Location = New System.Drawing.Point(7, 72)
		Me.lblZenYosan.Name = "lblZenYosan"
		Me.lblZenYosan.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblZenYosan.Size = New System.Drawing.Size(85, 22)
		Me.lblZenYosan.TabIndex = 21
		Me.lblZenYosan.Text = "Label7"
		Me.lblZenYosan.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblKoteiCode
		'
		Me.lblKoteiCode.BackColor = System.Drawing.SystemColors.Control
		Me.lblKoteiCode.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblKoteiCode.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblKoteiCode.Location = New System.Drawing.Point(161, 14)
		Me.lblKoteiCode.Name = "lblKoteiCode"
		Me.lblKoteiCode.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblKoteiCode.Size = New System.Drawing.Size(78, 15)
		Me.lblKoteiCode.TabIndex = 9
		Me.lblKoteiCode.Text = "Label6"
		Me.lblKoteiCode.Visible = False
		'
		'lblTani
		'
		Me.lblTani.BackColor = System.Drawing.SystemColors.Control
		Me.lblTani.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblTani.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblTani.Location = New System.Drawing.Point(212, 72)
		Me.lblTani.Name = "lblTani"
		Me.lblTani.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblTani.Size = New System.Drawing.Size(114, 22)
		Me.lblTani.TabIndex = 8
		Me.lblTani.Text = "（単位 ： 千円 ）"
		Me.lblTani.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblKamokuName
		'
		Me.lblKamokuName.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.lblKamokuName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblKamokuName.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblKamokuName.ForeColor = System.Drawing.Color.Red
		Me.lblKamokuName.Location = New System.Drawing.Point(74, 44)
		Me.lblKamokuName.Name = "lblKamokuName"
		Me.lblKamokuName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblKamokuName.Size = New System.Drawing.Size(273, 22)
		Me.lblKamokuName.TabIndex = 6
		Me.lblKamokuName.Text = "Label3"
		Me.lblKamokuName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblKamoku
		'
		Me.lblKamoku.BackColor = System.Drawing.SystemColors.Control
		Me.lblKamoku.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblKamoku.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblKamoku.Location = New System.Drawing.Point(7, 44)
		Me.lblKamoku.Name = "lblKamoku"
		Me.lblKamoku.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblKamoku.Size = New System.Drawing.Size(71, 22)
		Me.lblKamoku.TabIndex = 5
		Me.lblKamoku.Text = "科目名"
		Me.lblKamoku.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'lblCodeView
		'
		Me.lblCodeView.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(224, Byte), Integer))
		Me.lblCodeView.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
		Me.lblCodeView.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCodeView.ForeColor = System.Drawing.Color.Red
		Me.lblCodeView.Location = New System.Drawing.Point(74, 16)
		Me.lblCodeView.Name = "lblCodeView"
		Me.lblCodeView.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCodeView.Size = New System.Drawing.Size(45, 22)
		Me.lblCodeView.TabIndex = 4
		Me.lblCodeView.Text = "9999"
		Me.lblCodeView.TextAlign = System.Drawing.ContentAlignment.MiddleRight
		'
		'lblCode
		'
		Me.lblCode.BackColor = System.Drawing.SystemColors.Control
		Me.lblCode.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCode.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCode.Location = New System.Drawing.Point(7, 16)
		Me.lblCode.Name = "lblCode"
		Me.lblCode.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCode.Size = New System.Drawing.Size(71, 22)
		Me.lblCode.TabIndex = 3
		Me.lblCode.Text = "科目コード"
		Me.lblCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'PanelClient_1
		'
		Me.PanelClient_1.Controls.Add(Me.PanelRight)
		Me.PanelClient_1.Controls.Add(Me.PanelGridClient)
		Me.PanelClient_1.Dock = System.Windows.Forms.DockStyle.Fill
		Me.PanelClient_1.Location = New System.Drawing.Point(0, 0)
		Me.PanelClient_1.Name = "PanelClient_1"
		Me.PanelClient_1.Size = New System.Drawing.Size(973, 529)
		Me.PanelClient_1.TabIndex = 37
		'
		'PanelClient
		'
		Me.PanelClient.Controls.Add(Me.PanelClient_1)
		Me.PanelClient.Dock = System.Windows.Forms.DockStyle.Fill
		Me.PanelClient.Location = New System.Drawing.Point(0, 30)
		Me.PanelClient.Name = "PanelClient"
		Me.PanelClient.Size = New System.Drawing.Size(973, 529)
		Me.PanelClient.TabIndex = 40
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.Label2.ForeColor = System.Drawing.Color.DeepSkyBlue
		Me.Label2.Location = New System.Drawing.Point(63, 247)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(284, 22)
		Me.Label2.TabIndex = 37
		Me.Label2.Text = "Shift+Enterで改行します"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'frmEnt_Yosan
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(973, 634)
		Me.Controls.Add(Me.PanelClient)
		Me.Controls.Add(Me.PanelButton)
		Me.Controls.Add(Me.PanelTop)
		Me.Controls.Add(Me.PanelBottom)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.KeyPreview = True
		Me.Location = New System.Drawing.Point(65, 76)
		Me.MinimizeBox = False
		Me.Name = "frmEnt_Yosan"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "予算登録"
		Me.PanelBottom.ResumeLayout(False)
		Me.PanelTop.ResumeLayout(False)
		Me.PanelButton.ResumeLayout(False)
		Me.PanelButton.PerformLayout()
		Me.PanelYosanButton.ResumeLayout(False)
		Me.PanelGridClient.ResumeLayout(False)
		CType(Me.grdYosan, System.ComponentModel.ISupportInitialize).EndInit()
		Me.PanelGridTop.ResumeLayout(False)
		Me.PanelRight.ResumeLayout(False)
		Me.Frame1.ResumeLayout(False)
		Me.Frame1.PerformLayout()
		Me.GroupBox1.ResumeLayout(False)
		Me.GroupBox1.PerformLayout()
		Me.GrpTax.ResumeLayout(False)
		Me.GrpTax.PerformLayout()
		Me.PanelClient_1.ResumeLayout(False)
		Me.PanelClient_1.PerformLayout()
		Me.PanelClient.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
