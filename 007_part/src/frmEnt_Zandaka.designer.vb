Partial Class frmEnt_Zandaka
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード "
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()

        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEnt_Zandaka))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.PanelStatusBar = New System.Windows.Forms.Panel()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblMsg = New System.Windows.Forms.Label()
        Me.PanelBottom = New System.Windows.Forms.Panel()
        Me.chkZeroPrint = New System.Windows.Forms.CheckBox()
        Me.comClose = New System.Windows.Forms.Button()
        Me.comPrint = New System.Windows.Forms.Button()
        Me.comReView = New System.Windows.Forms.Button()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.optKamokuBS = New System.Windows.Forms.RadioButton()
        Me.optKamokuCF = New System.Windows.Forms.RadioButton()
        Me.optKamokuPL = New System.Windows.Forms.RadioButton()
        Me.PanelClient = New System.Windows.Forms.Panel()
        Me.PanelRight = New System.Windows.Forms.Panel()
        Me.Frame2 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me.lblMsg1 = New System.Windows.Forms.Label()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.comSearch = New System.Windows.Forms.Button()
        Me.txtSearch = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.comAddNew = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.CheckBoxNaibu = New System.Windows.Forms.CheckBox()
        Me.btnAutoSum = New System.Windows.Forms.Button()
        Me.lblTaxKubun = New System.Windows.Forms.Label()
        Me.grpTax = New System.Windows.Forms.GroupBox()
        Me.txtTax97 = New System.Windows.Forms.TextBox()
        Me.lblTax97 = New System.Windows.Forms.Label()
        Me.txtTax98 = New System.Windows.Forms.TextBox()
        Me.lblTax98 = New System.Windows.Forms.Label()
        Me.txtTax99 = New System.Windows.Forms.TextBox()
        Me.lblTax99 = New System.Windows.Forms.Label()
        Me.txtTopZandaka = New System.Windows.Forms.TextBox()
        Me.lblKoteiCode = New System.Windows.Forms.Label()
        Me.lblCodeView = New System.Windows.Forms.Label()
        Me.lblCode = New System.Windows.Forms.Label()
        Me.lblKamokuView = New System.Windows.Forms.Label()
        Me.lblTopZandaka = New System.Windows.Forms.Label()
        Me.lblKamoku = New System.Windows.Forms.Label()
        Me.comCancel = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.gridZandaka = New System.Windows.Forms.DataGridView()
        Me.KamokuCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.zan1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PanelStatusBar.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.PanelClient.SuspendLayout()
        Me.PanelRight.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel4.SuspendLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Frame3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.grpTax.SuspendLayout()
        CType(Me.gridZandaka, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "")
        Me.ImageList1.Images.SetKeyName(2, "")
        Me.ImageList1.Images.SetKeyName(3, "")
        Me.ImageList1.Images.SetKeyName(4, "")
        Me.ImageList1.Images.SetKeyName(5, "")
        Me.ImageList1.Images.SetKeyName(6, "")
        Me.ImageList1.Images.SetKeyName(7, "")
        Me.ImageList1.Images.SetKeyName(8, "")
        Me.ImageList1.Images.SetKeyName(9, "")
        Me.ImageList1.Images.SetKeyName(10, "")
        Me.ImageList1.Images.SetKeyName(11, "")
        Me.ImageList1.Images.SetKeyName(12, "")
        Me.ImageList1.Images.SetKeyName(13, "")
        '
        'PanelStatusBar
        '
        Me.PanelStatusBar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelStatusBar.Controls.Add(Me.ProgressBar1)
        Me.PanelStatusBar.Controls.Add(Me.lblMsg)
        Me.PanelStatusBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelStatusBar.Location = New System.Drawing.Point(0, 563)
        Me.PanelStatusBar.Name = "PanelStatusBar"
        Me.PanelStatusBar.Size = New System.Drawing.Size(1020, 20)
        Me.PanelStatusBar.TabIndex = 47
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProgressBar1.Location = New System.Drawing.Point(479, 0)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(537, 16)
        Me.ProgressBar1.TabIndex = 34
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.SystemColors.Control
        Me.lblMsg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblMsg.ForeColor = System.Drawing.Color.Firebrick
        Me.lblMsg.Location = New System.Drawing.Point(0, 0)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg.Size = New System.Drawing.Size(479, 16)
        Me.lblMsg.TabIndex = 33
        Me.lblMsg.Text = "Label5"
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelBottom
        '
        Me.PanelBottom.Controls.Add(Me.chkZeroPrint)
        Me.PanelBottom.Controls.Add(Me.comClose)
        Me.PanelBottom.Controls.Add(Me.comPrint)
        Me.PanelBottom.Controls.Add(Me.comReView)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.Location = New System.Drawing.Point(0, 504)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(1020, 59)
        Me.PanelBottom.TabIndex = 48
        '
        'chkZeroPrint
        '
        Me.chkZeroPrint.BackColor = System.Drawing.SystemColors.Control
        Me.chkZeroPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkZeroPrint.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.chkZeroPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkZeroPrint.Location = New System.Drawing.Point(120, 21)
        Me.chkZeroPrint.Name = "chkZeroPrint"
        Me.chkZeroPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkZeroPrint.Size = New System.Drawing.Size(169, 20)
        Me.chkZeroPrint.TabIndex = 51
        Me.chkZeroPrint.Text = "0円科目は印刷しない"
        Me.chkZeroPrint.UseVisualStyleBackColor = False
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(876, 9)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(106, 42)
        Me.comClose.TabIndex = 50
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
        Me.comPrint.Location = New System.Drawing.Point(8, 9)
        Me.comPrint.Name = "comPrint"
        Me.comPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comPrint.Size = New System.Drawing.Size(106, 42)
        Me.comPrint.TabIndex = 49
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
        Me.comReView.Location = New System.Drawing.Point(747, 9)
        Me.comReView.Name = "comReView"
        Me.comReView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comReView.Size = New System.Drawing.Size(106, 42)
        Me.comReView.TabIndex = 42
        Me.comReView.Text = "再計算"
        Me.comReView.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comReView.UseVisualStyleBackColor = False
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.lblTitle)
        Me.PanelTop.Controls.Add(Me.Panel3)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PanelTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(1020, 42)
        Me.PanelTop.TabIndex = 49
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Honeydew
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(635, 6)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle.Size = New System.Drawing.Size(354, 24)
        Me.lblTitle.TabIndex = 49
        Me.lblTitle.Text = "Label7"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.optKamokuBS)
        Me.Panel3.Controls.Add(Me.optKamokuCF)
        Me.Panel3.Controls.Add(Me.optKamokuPL)
        Me.Panel3.Location = New System.Drawing.Point(8, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(616, 42)
        Me.Panel3.TabIndex = 41
        '
        'optKamokuBS
        '
        Me.optKamokuBS.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKamokuBS.BackColor = System.Drawing.SystemColors.Control
        Me.optKamokuBS.Cursor = System.Windows.Forms.Cursors.Default
        Me.optKamokuBS.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optKamokuBS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optKamokuBS.Location = New System.Drawing.Point(13, 6)
        Me.optKamokuBS.Name = "optKamokuBS"
        Me.optKamokuBS.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optKamokuBS.Size = New System.Drawing.Size(115, 31)
        Me.optKamokuBS.TabIndex = 43
        Me.optKamokuBS.TabStop = True
        Me.optKamokuBS.Text = "期首残高"
        Me.optKamokuBS.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optKamokuBS.UseVisualStyleBackColor = False
        '
        'optKamokuCF
        '
        Me.optKamokuCF.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKamokuCF.BackColor = System.Drawing.SystemColors.Control
        Me.optKamokuCF.Cursor = System.Windows.Forms.Cursors.Default
        Me.optKamokuCF.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optKamokuCF.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optKamokuCF.Location = New System.Drawing.Point(135, 6)
        Me.optKamokuCF.Name = "optKamokuCF"
        Me.optKamokuCF.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optKamokuCF.Size = New System.Drawing.Size(115, 31)
        Me.optKamokuCF.TabIndex = 42
        Me.optKamokuCF.TabStop = True
        Me.optKamokuCF.Text = "前年度収支"
        Me.optKamokuCF.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optKamokuCF.UseVisualStyleBackColor = False
        '
        'optKamokuPL
        '
        Me.optKamokuPL.Appearance = System.Windows.Forms.Appearance.Button
        Me.optKamokuPL.BackColor = System.Drawing.SystemColors.Control
        Me.optKamokuPL.Cursor = System.Windows.Forms.Cursors.Default
        Me.optKamokuPL.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optKamokuPL.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optKamokuPL.Location = New System.Drawing.Point(258, 6)
        Me.optKamokuPL.Name = "optKamokuPL"
        Me.optKamokuPL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optKamokuPL.Size = New System.Drawing.Size(115, 31)
        Me.optKamokuPL.TabIndex = 41
        Me.optKamokuPL.TabStop = True
        Me.optKamokuPL.Text = "前年度事業"
        Me.optKamokuPL.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.optKamokuPL.UseVisualStyleBackColor = False
        '
        'PanelClient
        '
        Me.PanelClient.Controls.Add(Me.PanelRight)
        Me.PanelClient.Controls.Add(Me.gridZandaka)
        Me.PanelClient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelClient.Location = New System.Drawing.Point(0, 42)
        Me.PanelClient.Name = "PanelClient"
        Me.PanelClient.Size = New System.Drawing.Size(1020, 462)
        Me.PanelClient.TabIndex = 50
        '
        'PanelRight
        '
        Me.PanelRight.Controls.Add(Me.Frame2)
        Me.PanelRight.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelRight.Location = New System.Drawing.Point(626, 0)
        Me.PanelRight.Name = "PanelRight"
        Me.PanelRight.Padding = New System.Windows.Forms.Padding(8, 0, 0, 0)
        Me.PanelRight.Size = New System.Drawing.Size(382, 462)
        Me.PanelRight.TabIndex = 23
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.GroupBox1)
        Me.Frame2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(8, 0)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(374, 462)
        Me.Frame2.TabIndex = 23
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Panel4)
        Me.GroupBox1.Controls.Add(Me.Frame3)
        Me.GroupBox1.Controls.Add(Me.comAddNew)
        Me.GroupBox1.Controls.Add(Me.Panel2)
        Me.GroupBox1.Controls.Add(Me.comCancel)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupBox1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.GroupBox1.Location = New System.Drawing.Point(0, 0)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(371, 459)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.SystemColors.Info
        Me.Panel4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel4.Controls.Add(Me.Image1)
        Me.Panel4.Controls.Add(Me.lblMsg1)
        Me.Panel4.Location = New System.Drawing.Point(9, 251)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(341, 53)
        Me.Panel4.TabIndex = 52
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(9, 7)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(36, 36)
        Me.Image1.TabIndex = 0
        Me.Image1.TabStop = False
        '
        'lblMsg1
        '
        Me.lblMsg1.BackColor = System.Drawing.Color.Transparent
        Me.lblMsg1.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblMsg1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg1.Location = New System.Drawing.Point(48, 18)
        Me.lblMsg1.Name = "lblMsg1"
        Me.lblMsg1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg1.Size = New System.Drawing.Size(274, 13)
        Me.lblMsg1.TabIndex = 45
        Me.lblMsg1.Text = "期首残高を変更した場合は再計算が必要です。"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.comSearch)
        Me.Frame3.Controls.Add(Me.txtSearch)
        Me.Frame3.Controls.Add(Me.Label5)
        Me.Frame3.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame3.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Frame3.Location = New System.Drawing.Point(9, 367)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(349, 83)
        Me.Frame3.TabIndex = 47
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "検　索"
        '
        'comSearch
        '
        Me.comSearch.BackColor = System.Drawing.SystemColors.Control
        Me.comSearch.Cursor = System.Windows.Forms.Cursors.Default
        Me.comSearch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comSearch.Location = New System.Drawing.Point(242, 47)
        Me.comSearch.Name = "comSearch"
        Me.comSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comSearch.Size = New System.Drawing.Size(99, 29)
        Me.comSearch.TabIndex = 21
        Me.comSearch.Text = "検索開始"
        Me.comSearch.UseVisualStyleBackColor = False
        '
        'txtSearch
        '
        Me.txtSearch.AcceptsReturn = True
        Me.txtSearch.BackColor = System.Drawing.SystemColors.Window
        Me.txtSearch.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSearch.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSearch.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtSearch.Location = New System.Drawing.Point(14, 21)
        Me.txtSearch.MaxLength = 0
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSearch.Size = New System.Drawing.Size(327, 20)
        Me.txtSearch.TabIndex = 20
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(142, 55)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(113, 15)
        Me.Label5.TabIndex = 36
        Me.Label5.Text = "F3 : 次を検索"
        '
        'comAddNew
        '
        Me.comAddNew.BackColor = System.Drawing.SystemColors.Control
        Me.comAddNew.Cursor = System.Windows.Forms.Cursors.Default
        Me.comAddNew.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.comAddNew.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comAddNew.Image = CType(resources.GetObject("comAddNew.Image"), System.Drawing.Image)
        Me.comAddNew.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comAddNew.Location = New System.Drawing.Point(244, 319)
        Me.comAddNew.Name = "comAddNew"
        Me.comAddNew.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comAddNew.Size = New System.Drawing.Size(106, 42)
        Me.comAddNew.TabIndex = 45
        Me.comAddNew.Text = "登   録"
        Me.comAddNew.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comAddNew.UseVisualStyleBackColor = False
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.CheckBoxNaibu)
        Me.Panel2.Controls.Add(Me.btnAutoSum)
        Me.Panel2.Controls.Add(Me.lblTaxKubun)
        Me.Panel2.Controls.Add(Me.grpTax)
        Me.Panel2.Controls.Add(Me.txtTopZandaka)
        Me.Panel2.Controls.Add(Me.lblKoteiCode)
        Me.Panel2.Controls.Add(Me.lblCodeView)
        Me.Panel2.Controls.Add(Me.lblCode)
        Me.Panel2.Controls.Add(Me.lblKamokuView)
        Me.Panel2.Controls.Add(Me.lblTopZandaka)
        Me.Panel2.Controls.Add(Me.lblKamoku)
        Me.Panel2.Location = New System.Drawing.Point(9, 13)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(349, 232)
        Me.Panel2.TabIndex = 51
        '
        'CheckBoxNaibu
        '
        Me.CheckBoxNaibu.AutoSize = True
        Me.CheckBoxNaibu.ForeColor = System.Drawing.Color.ForestGreen
        Me.CheckBoxNaibu.Location = New System.Drawing.Point(10, 88)
        Me.CheckBoxNaibu.Name = "CheckBoxNaibu"
        Me.CheckBoxNaibu.Size = New System.Drawing.Size(256, 17)
        Me.CheckBoxNaibu.TabIndex = 40
        Me.CheckBoxNaibu.Text = "チェックすると内部取引残高入力ができます。"
        Me.CheckBoxNaibu.UseVisualStyleBackColor = True
        '
        'btnAutoSum
        '
        Me.btnAutoSum.Location = New System.Drawing.Point(201, 56)
        Me.btnAutoSum.Name = "btnAutoSum"
        Me.btnAutoSum.Size = New System.Drawing.Size(75, 22)
        Me.btnAutoSum.TabIndex = 39
        Me.btnAutoSum.Text = "自動計算"
        Me.btnAutoSum.UseVisualStyleBackColor = True
        Me.btnAutoSum.Visible = False
        '
        'lblTaxKubun
        '
        Me.lblTaxKubun.AutoSize = True
        Me.lblTaxKubun.Location = New System.Drawing.Point(271, 3)
        Me.lblTaxKubun.Name = "lblTaxKubun"
        Me.lblTaxKubun.Size = New System.Drawing.Size(72, 13)
        Me.lblTaxKubun.TabIndex = 38
        Me.lblTaxKubun.Text = "lblTaxkubun"
        Me.lblTaxKubun.Visible = False
        '
        'grpTax
        '
        Me.grpTax.Controls.Add(Me.txtTax97)
        Me.grpTax.Controls.Add(Me.lblTax97)
        Me.grpTax.Controls.Add(Me.txtTax98)
        Me.grpTax.Controls.Add(Me.lblTax98)
        Me.grpTax.Controls.Add(Me.txtTax99)
        Me.grpTax.Controls.Add(Me.lblTax99)
        Me.grpTax.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.grpTax.ForeColor = System.Drawing.Color.DodgerBlue
        Me.grpTax.Location = New System.Drawing.Point(0, 111)
        Me.grpTax.Name = "grpTax"
        Me.grpTax.Size = New System.Drawing.Size(341, 111)
        Me.grpTax.TabIndex = 35
        Me.grpTax.TabStop = False
        Me.grpTax.Text = "内部取引残高"
        '
        'txtTax97
        '
        Me.txtTax97.AcceptsReturn = True
        Me.txtTax97.BackColor = System.Drawing.SystemColors.Window
        Me.txtTax97.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTax97.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTax97.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTax97.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTax97.Location = New System.Drawing.Point(73, 75)
        Me.txtTax97.MaxLength = 15
        Me.txtTax97.Multiline = True
        Me.txtTax97.Name = "txtTax97"
        Me.txtTax97.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTax97.Size = New System.Drawing.Size(108, 22)
        Me.txtTax97.TabIndex = 5
        Me.txtTax97.Text = "Text1"
        Me.txtTax97.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTax97
        '
        Me.lblTax97.BackColor = System.Drawing.Color.Transparent
        Me.lblTax97.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTax97.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTax97.Location = New System.Drawing.Point(6, 75)
        Me.lblTax97.Name = "lblTax97"
        Me.lblTax97.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTax97.Size = New System.Drawing.Size(91, 22)
        Me.lblTax97.TabIndex = 48
        Me.lblTax97.Text = "事業間"
        Me.lblTax97.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTax98
        '
        Me.txtTax98.AcceptsReturn = True
        Me.txtTax98.BackColor = System.Drawing.SystemColors.Window
        Me.txtTax98.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTax98.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTax98.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTax98.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTax98.Location = New System.Drawing.Point(73, 47)
        Me.txtTax98.MaxLength = 15
        Me.txtTax98.Multiline = True
        Me.txtTax98.Name = "txtTax98"
        Me.txtTax98.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTax98.Size = New System.Drawing.Size(108, 22)
        Me.txtTax98.TabIndex = 4
        Me.txtTax98.Text = "Text1"
        Me.txtTax98.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTax98
        '
        Me.lblTax98.BackColor = System.Drawing.Color.Transparent
        Me.lblTax98.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTax98.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTax98.Location = New System.Drawing.Point(6, 47)
        Me.lblTax98.Name = "lblTax98"
        Me.lblTax98.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTax98.Size = New System.Drawing.Size(91, 22)
        Me.lblTax98.TabIndex = 46
        Me.lblTax98.Text = "拠点間"
        Me.lblTax98.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTax99
        '
        Me.txtTax99.AcceptsReturn = True
        Me.txtTax99.BackColor = System.Drawing.SystemColors.Window
        Me.txtTax99.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTax99.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTax99.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTax99.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTax99.Location = New System.Drawing.Point(73, 19)
        Me.txtTax99.MaxLength = 15
        Me.txtTax99.Multiline = True
        Me.txtTax99.Name = "txtTax99"
        Me.txtTax99.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTax99.Size = New System.Drawing.Size(108, 22)
        Me.txtTax99.TabIndex = 3
        Me.txtTax99.Text = "Text1"
        Me.txtTax99.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblTax99
        '
        Me.lblTax99.BackColor = System.Drawing.Color.Transparent
        Me.lblTax99.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTax99.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTax99.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTax99.Location = New System.Drawing.Point(6, 19)
        Me.lblTax99.Name = "lblTax99"
        Me.lblTax99.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTax99.Size = New System.Drawing.Size(91, 22)
        Me.lblTax99.TabIndex = 44
        Me.lblTax99.Text = "サービス間"
        Me.lblTax99.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTopZandaka
        '
        Me.txtTopZandaka.AcceptsReturn = True
        Me.txtTopZandaka.BackColor = System.Drawing.SystemColors.Window
        Me.txtTopZandaka.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTopZandaka.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtTopZandaka.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTopZandaka.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTopZandaka.Location = New System.Drawing.Point(74, 56)
        Me.txtTopZandaka.MaxLength = 15
        Me.txtTopZandaka.Multiline = True
        Me.txtTopZandaka.Name = "txtTopZandaka"
        Me.txtTopZandaka.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTopZandaka.Size = New System.Drawing.Size(108, 22)
        Me.txtTopZandaka.TabIndex = 30
        Me.txtTopZandaka.Text = "999,999,999,999"
        Me.txtTopZandaka.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblKoteiCode
        '
        Me.lblKoteiCode.BackColor = System.Drawing.SystemColors.Control
        Me.lblKoteiCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblKoteiCode.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKoteiCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblKoteiCode.Location = New System.Drawing.Point(176, 0)
        Me.lblKoteiCode.Name = "lblKoteiCode"
        Me.lblKoteiCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblKoteiCode.Size = New System.Drawing.Size(85, 22)
        Me.lblKoteiCode.TabIndex = 37
        Me.lblKoteiCode.Text = "LabelKoteiCode"
        Me.lblKoteiCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblKoteiCode.Visible = False
        '
        'lblCodeView
        '
        Me.lblCodeView.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblCodeView.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblCodeView.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCodeView.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCodeView.ForeColor = System.Drawing.Color.Red
        Me.lblCodeView.Location = New System.Drawing.Point(74, 0)
        Me.lblCodeView.Name = "lblCodeView"
        Me.lblCodeView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCodeView.Size = New System.Drawing.Size(45, 22)
        Me.lblCodeView.TabIndex = 36
        Me.lblCodeView.Text = "1234"
        Me.lblCodeView.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCode
        '
        Me.lblCode.BackColor = System.Drawing.Color.Transparent
        Me.lblCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCode.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCode.Location = New System.Drawing.Point(7, 0)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCode.Size = New System.Drawing.Size(71, 22)
        Me.lblCode.TabIndex = 34
        Me.lblCode.Text = "科目コード"
        Me.lblCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKamokuView
        '
        Me.lblKamokuView.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.lblKamokuView.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKamokuView.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblKamokuView.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKamokuView.ForeColor = System.Drawing.Color.Red
        Me.lblKamokuView.Location = New System.Drawing.Point(74, 28)
        Me.lblKamokuView.Name = "lblKamokuView"
        Me.lblKamokuView.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblKamokuView.Size = New System.Drawing.Size(267, 22)
        Me.lblKamokuView.TabIndex = 33
        Me.lblKamokuView.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTopZandaka
        '
        Me.lblTopZandaka.BackColor = System.Drawing.Color.Transparent
        Me.lblTopZandaka.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTopZandaka.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTopZandaka.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTopZandaka.Location = New System.Drawing.Point(7, 56)
        Me.lblTopZandaka.Name = "lblTopZandaka"
        Me.lblTopZandaka.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTopZandaka.Size = New System.Drawing.Size(61, 22)
        Me.lblTopZandaka.TabIndex = 32
        Me.lblTopZandaka.Text = "期首残高"
        Me.lblTopZandaka.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKamoku
        '
        Me.lblKamoku.BackColor = System.Drawing.Color.Transparent
        Me.lblKamoku.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblKamoku.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKamoku.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblKamoku.Location = New System.Drawing.Point(7, 28)
        Me.lblKamoku.Name = "lblKamoku"
        Me.lblKamoku.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblKamoku.Size = New System.Drawing.Size(61, 22)
        Me.lblKamoku.TabIndex = 31
        Me.lblKamoku.Text = "科目名"
        Me.lblKamoku.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'comCancel
        '
        Me.comCancel.BackColor = System.Drawing.SystemColors.Control
        Me.comCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.comCancel.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.comCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comCancel.Image = CType(resources.GetObject("comCancel.Image"), System.Drawing.Image)
        Me.comCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comCancel.Location = New System.Drawing.Point(113, 319)
        Me.comCancel.Name = "comCancel"
        Me.comCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comCancel.Size = New System.Drawing.Size(106, 42)
        Me.comCancel.TabIndex = 46
        Me.comCancel.Text = "キャンセル"
        Me.comCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comCancel.UseVisualStyleBackColor = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label7.Location = New System.Drawing.Point(138, 371)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(92, 15)
        Me.Label7.TabIndex = 49
        Me.Label7.Text = "Esc"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label7.Visible = False
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(266, 371)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(92, 15)
        Me.Label6.TabIndex = 48
        Me.Label6.Text = "Enter"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label6.Visible = False
        '
        'gridZandaka
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.DarkBlue
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridZandaka.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.gridZandaka.ColumnHeadersHeight = 20
        Me.gridZandaka.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.gridZandaka.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.KamokuCode, Me.Column1, Me.zan1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8, Me.Column9, Me.Column11})
        Me.gridZandaka.Dock = System.Windows.Forms.DockStyle.Left
        Me.gridZandaka.Location = New System.Drawing.Point(0, 0)
        Me.gridZandaka.MultiSelect = False
        Me.gridZandaka.Name = "gridZandaka"
        Me.gridZandaka.ReadOnly = True
        Me.gridZandaka.RowHeadersVisible = False
        Me.gridZandaka.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.gridZandaka.RowTemplate.Height = 21
        Me.gridZandaka.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridZandaka.Size = New System.Drawing.Size(626, 462)
        Me.gridZandaka.TabIndex = 20
        '
        'KamokuCode
        '
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.KamokuCode.DefaultCellStyle = DataGridViewCellStyle2
        Me.KamokuCode.Frozen = True
        Me.KamokuCode.HeaderText = "ｺｰﾄﾞ"
        Me.KamokuCode.Name = "KamokuCode"
        Me.KamokuCode.ReadOnly = True
        Me.KamokuCode.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.KamokuCode.Width = 45
        '
        'Column1
        '
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle3
        Me.Column1.Frozen = True
        Me.Column1.HeaderText = "科目名"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 230
        '
        'zan1
        '
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        Me.zan1.DefaultCellStyle = DataGridViewCellStyle4
        Me.zan1.DividerWidth = 1
        Me.zan1.Frozen = True
        Me.zan1.HeaderText = "期首残高"
        Me.zan1.Name = "zan1"
        Me.zan1.ReadOnly = True
        Me.zan1.Width = 110
        '
        'Column2
        '
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle5
        Me.Column2.Frozen = True
        Me.Column2.HeaderText = "前月残"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Visible = False
        '
        'Column3
        '
        Me.Column3.Frozen = True
        Me.Column3.HeaderText = "借方累計"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Visible = False
        '
        'Column4
        '
        Me.Column4.Frozen = True
        Me.Column4.HeaderText = "固定コード"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Visible = False
        '
        'Column5
        '
        Me.Column5.Frozen = True
        Me.Column5.HeaderText = "親コード"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Visible = False
        '
        'Column6
        '
        Me.Column6.Frozen = True
        Me.Column6.HeaderText = "印刷科目名"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Visible = False
        '
        'Column7
        '
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Column7.DefaultCellStyle = DataGridViewCellStyle6
        Me.Column7.Frozen = True
        Me.Column7.HeaderText = "前年度サービス間残高"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.Width = 110
        '
        'Column8
        '
        Me.Column8.Frozen = True
        Me.Column8.HeaderText = "前年度拠点区分間残高"
        Me.Column8.Name = "Column8"
        Me.Column8.ReadOnly = True
        Me.Column8.Width = 110
        '
        'Column9
        '
        Me.Column9.Frozen = True
        Me.Column9.HeaderText = "前年度事業区分間残高"
        Me.Column9.Name = "Column9"
        Me.Column9.ReadOnly = True
        Me.Column9.Width = 110
        '
        'Column11
        '
        Me.Column11.Frozen = True
        Me.Column11.HeaderText = "消費税区分"
        Me.Column11.Name = "Column11"
        Me.Column11.ReadOnly = True
        Me.Column11.Visible = False
        '
        'frmEnt_Zandaka
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(1020, 583)
        Me.Controls.Add(Me.PanelClient)
        Me.Controls.Add(Me.PanelTop)
        Me.Controls.Add(Me.PanelBottom)
        Me.Controls.Add(Me.PanelStatusBar)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MinimizeBox = False
        Me.Name = "frmEnt_Zandaka"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "残高登録"
        Me.PanelStatusBar.ResumeLayout(False)
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelTop.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.PanelClient.ResumeLayout(False)
        Me.PanelRight.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.grpTax.ResumeLayout(False)
        Me.grpTax.PerformLayout()
        CType(Me.gridZandaka, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
