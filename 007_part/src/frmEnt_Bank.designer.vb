Partial Class frmEnt_Bank
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEnt_Bank))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle44 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle45 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle46 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle42 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle43 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.comAddNew = New System.Windows.Forms.Button()
        Me.PanelButton = New System.Windows.Forms.Panel()
        Me.comClose = New System.Windows.Forms.Button()
        Me.comPrint = New System.Windows.Forms.Button()
        Me.cmdSearch = New System.Windows.Forms.Button()
        Me.comAllDisp = New System.Windows.Forms.Button()
        Me.PanelInput = New System.Windows.Forms.Panel()
        Me.Panel9 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.rbFurigana = New System.Windows.Forms.RadioButton()
        Me.rbKamoku = New System.Windows.Forms.RadioButton()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.Frame4 = New System.Windows.Forms.GroupBox()
        Me.comCancel = New System.Windows.Forms.Button()
        Me.comDelete = New System.Windows.Forms.Button()
        Me.comEntry = New System.Windows.Forms.Button()
        Me.flmHikiotosi = New System.Windows.Forms.GroupBox()
        Me.comStop = New System.Windows.Forms.Button()
        Me.txtGinkoKamoku = New System.Windows.Forms.TextBox()
        Me.comGinkoKamoku = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblGinkoName = New System.Windows.Forms.Label()
        Me._lblCaption_5 = New System.Windows.Forms.Label()
        Me._lblCaption_0 = New System.Windows.Forms.Label()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.flmMibarai = New System.Windows.Forms.GroupBox()
        Me.grdTesuryo = New System.Windows.Forms.DataGridView()
        Me.cmbShopName = New System.Windows.Forms.ComboBox()
        Me.txtKana = New System.Windows.Forms.TextBox()
        Me.txtMibaraiKamoku = New System.Windows.Forms.TextBox()
        Me.comMibaraiKamoku = New System.Windows.Forms.Button()
        Me.txtUketorinin = New System.Windows.Forms.TextBox()
        Me.frmSyubetu = New System.Windows.Forms.Panel()
        Me.cmbType = New System.Windows.Forms.ComboBox()
        Me.cmbBankName = New System.Windows.Forms.ComboBox()
        Me.comBankEdit = New System.Windows.Forms.Button()
        Me.txtAccountNumber = New System.Windows.Forms.TextBox()
        Me.frmSitei = New System.Windows.Forms.Panel()
        Me.cmbPart = New System.Windows.Forms.ComboBox()
        Me._lblCaption_9 = New System.Windows.Forms.Label()
        Me.lblOfficeNum = New System.Windows.Forms.Label()
        Me.lblBankNum = New System.Windows.Forms.Label()
        Me.lblBankID = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblCode = New System.Windows.Forms.Label()
        Me._lblCaption_8 = New System.Windows.Forms.Label()
        Me.lblMibaraiKamoku = New System.Windows.Forms.Label()
        Me.lblKamokuName = New System.Windows.Forms.Label()
        Me._lblCaption_2 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me._lblCaption_4 = New System.Windows.Forms.Label()
        Me._lblCaption_6 = New System.Windows.Forms.Label()
        Me._lblCaption_7 = New System.Windows.Forms.Label()
        Me._lblCaption_3 = New System.Windows.Forms.Label()
        Me._lblCaption_1 = New System.Windows.Forms.Label()
        Me.grdBank = New System.Windows.Forms.DataGridView()
        Me.PanelGrid = New System.Windows.Forms.Panel()
        Me.PanelClient = New System.Windows.Forms.Panel()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblKeiri = New System.Windows.Forms.Label()
        Me.PanelStatus = New System.Windows.Forms.Panel()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblNowCalcu = New System.Windows.Forms.Label()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn23 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column20 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column21 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column22 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column0 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column13 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column14 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column15 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column16 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column17 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column18 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column19 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Frame1.SuspendLayout()
        Me.PanelButton.SuspendLayout()
        Me.PanelInput.SuspendLayout()
        Me.Panel9.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.flmHikiotosi.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.flmMibarai.SuspendLayout()
        CType(Me.grdTesuryo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.frmSyubetu.SuspendLayout()
        Me.frmSitei.SuspendLayout()
        CType(Me.grdBank, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelGrid.SuspendLayout()
        Me.PanelClient.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        Me.PanelStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.comAddNew)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(770, 350)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(100, 31)
        Me.Frame1.TabIndex = 31
        Me.Frame1.TabStop = False
        Me.Frame1.Visible = False
        '
        'comAddNew
        '
        Me.comAddNew.BackColor = System.Drawing.SystemColors.Control
        Me.comAddNew.Cursor = System.Windows.Forms.Cursors.Default
        Me.comAddNew.Enabled = False
        Me.comAddNew.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comAddNew.Location = New System.Drawing.Point(7, 7)
        Me.comAddNew.Name = "comAddNew"
        Me.comAddNew.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comAddNew.Size = New System.Drawing.Size(77, 20)
        Me.comAddNew.TabIndex = 32
        Me.comAddNew.TabStop = False
        Me.comAddNew.Text = "新規追加"
        Me.comAddNew.UseVisualStyleBackColor = False
        '
        'PanelButton
        '
        Me.PanelButton.BackColor = System.Drawing.SystemColors.Control
        Me.PanelButton.Controls.Add(Me.comClose)
        Me.PanelButton.Controls.Add(Me.comPrint)
        Me.PanelButton.Controls.Add(Me.cmdSearch)
        Me.PanelButton.Controls.Add(Me.comAllDisp)
        Me.PanelButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelButton.Location = New System.Drawing.Point(0, 598)
        Me.PanelButton.Name = "PanelButton"
        Me.PanelButton.Size = New System.Drawing.Size(941, 54)
        Me.PanelButton.TabIndex = 56
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(812, 4)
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
        'cmdSearch
        '
        Me.cmdSearch.BackColor = System.Drawing.SystemColors.Control
        Me.cmdSearch.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdSearch.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmdSearch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdSearch.Image = CType(resources.GetObject("cmdSearch.Image"), System.Drawing.Image)
        Me.cmdSearch.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdSearch.Location = New System.Drawing.Point(258, 4)
        Me.cmdSearch.Name = "cmdSearch"
        Me.cmdSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdSearch.Size = New System.Drawing.Size(106, 42)
        Me.cmdSearch.TabIndex = 50
        Me.cmdSearch.TabStop = False
        Me.cmdSearch.Text = "支払先検索"
        Me.cmdSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdSearch.UseVisualStyleBackColor = True
        '
        'comAllDisp
        '
        Me.comAllDisp.BackColor = System.Drawing.SystemColors.Control
        Me.comAllDisp.Cursor = System.Windows.Forms.Cursors.Default
        Me.comAllDisp.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comAllDisp.Image = CType(resources.GetObject("comAllDisp.Image"), System.Drawing.Image)
        Me.comAllDisp.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comAllDisp.Location = New System.Drawing.Point(135, 4)
        Me.comAllDisp.Name = "comAllDisp"
        Me.comAllDisp.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comAllDisp.Size = New System.Drawing.Size(106, 42)
        Me.comAllDisp.TabIndex = 49
        Me.comAllDisp.Text = "全表示"
        Me.comAllDisp.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comAllDisp.UseVisualStyleBackColor = True
        '
        'PanelInput
        '
        Me.PanelInput.Controls.Add(Me.Panel9)
        Me.PanelInput.Controls.Add(Me.Panel6)
        Me.PanelInput.Controls.Add(Me.Panel5)
        Me.PanelInput.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelInput.Location = New System.Drawing.Point(474, 0)
        Me.PanelInput.Name = "PanelInput"
        Me.PanelInput.Size = New System.Drawing.Size(467, 568)
        Me.PanelInput.TabIndex = 59
        '
        'Panel9
        '
        Me.Panel9.Controls.Add(Me.GroupBox1)
        Me.Panel9.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel9.Location = New System.Drawing.Point(0, 0)
        Me.Panel9.Name = "Panel9"
        Me.Panel9.Size = New System.Drawing.Size(467, 45)
        Me.Panel9.TabIndex = 34
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbFurigana)
        Me.GroupBox1.Controls.Add(Me.rbKamoku)
        Me.GroupBox1.ForeColor = System.Drawing.Color.DodgerBlue
        Me.GroupBox1.Location = New System.Drawing.Point(10, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(441, 43)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "表示順"
        '
        'rbFurigana
        '
        Me.rbFurigana.AutoSize = True
        Me.rbFurigana.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbFurigana.Location = New System.Drawing.Point(168, 18)
        Me.rbFurigana.Name = "rbFurigana"
        Me.rbFurigana.Size = New System.Drawing.Size(75, 17)
        Me.rbFurigana.TabIndex = 1
        Me.rbFurigana.TabStop = True
        Me.rbFurigana.Text = "フリガナ順"
        Me.rbFurigana.UseVisualStyleBackColor = True
        '
        'rbKamoku
        '
        Me.rbKamoku.AutoSize = True
        Me.rbKamoku.Checked = True
        Me.rbKamoku.ForeColor = System.Drawing.SystemColors.ControlText
        Me.rbKamoku.Location = New System.Drawing.Point(21, 18)
        Me.rbKamoku.Name = "rbKamoku"
        Me.rbKamoku.Size = New System.Drawing.Size(93, 17)
        Me.rbKamoku.TabIndex = 0
        Me.rbKamoku.TabStop = True
        Me.rbKamoku.Text = "科目コード順"
        Me.rbKamoku.UseVisualStyleBackColor = True
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.Frame4)
        Me.Panel6.Controls.Add(Me.flmHikiotosi)
        Me.Panel6.Location = New System.Drawing.Point(0, 380)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Padding = New System.Windows.Forms.Padding(8)
        Me.Panel6.Size = New System.Drawing.Size(457, 188)
        Me.Panel6.TabIndex = 33
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me.comCancel)
        Me.Frame4.Controls.Add(Me.comDelete)
        Me.Frame4.Controls.Add(Me.comEntry)
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(10, 114)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(441, 66)
        Me.Frame4.TabIndex = 32
        Me.Frame4.TabStop = False
        '
        'comCancel
        '
        Me.comCancel.BackColor = System.Drawing.SystemColors.Control
        Me.comCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.comCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comCancel.Image = CType(resources.GetObject("comCancel.Image"), System.Drawing.Image)
        Me.comCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comCancel.Location = New System.Drawing.Point(217, 16)
        Me.comCancel.Name = "comCancel"
        Me.comCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comCancel.Size = New System.Drawing.Size(106, 42)
        Me.comCancel.TabIndex = 30
        Me.comCancel.TabStop = False
        Me.comCancel.Text = "キャンセル"
        Me.comCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comCancel.UseVisualStyleBackColor = True
        '
        'comDelete
        '
        Me.comDelete.BackColor = System.Drawing.SystemColors.Control
        Me.comDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.comDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comDelete.Image = CType(resources.GetObject("comDelete.Image"), System.Drawing.Image)
        Me.comDelete.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comDelete.Location = New System.Drawing.Point(14, 16)
        Me.comDelete.Name = "comDelete"
        Me.comDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comDelete.Size = New System.Drawing.Size(106, 42)
        Me.comDelete.TabIndex = 29
        Me.comDelete.TabStop = False
        Me.comDelete.Text = "削　除"
        Me.comDelete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comDelete.UseVisualStyleBackColor = True
        '
        'comEntry
        '
        Me.comEntry.BackColor = System.Drawing.SystemColors.Control
        Me.comEntry.Cursor = System.Windows.Forms.Cursors.Default
        Me.comEntry.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comEntry.Image = CType(resources.GetObject("comEntry.Image"), System.Drawing.Image)
        Me.comEntry.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comEntry.Location = New System.Drawing.Point(328, 16)
        Me.comEntry.Name = "comEntry"
        Me.comEntry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comEntry.Size = New System.Drawing.Size(106, 42)
        Me.comEntry.TabIndex = 9
        Me.comEntry.Text = "登　録"
        Me.comEntry.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comEntry.UseVisualStyleBackColor = True
        '
        'flmHikiotosi
        '
        Me.flmHikiotosi.BackColor = System.Drawing.SystemColors.Control
        Me.flmHikiotosi.Controls.Add(Me.comStop)
        Me.flmHikiotosi.Controls.Add(Me.txtGinkoKamoku)
        Me.flmHikiotosi.Controls.Add(Me.comGinkoKamoku)
        Me.flmHikiotosi.Controls.Add(Me.Label4)
        Me.flmHikiotosi.Controls.Add(Me.lblGinkoName)
        Me.flmHikiotosi.Controls.Add(Me._lblCaption_5)
        Me.flmHikiotosi.Controls.Add(Me._lblCaption_0)
        Me.flmHikiotosi.ForeColor = System.Drawing.Color.DodgerBlue
        Me.flmHikiotosi.Location = New System.Drawing.Point(10, 3)
        Me.flmHikiotosi.Name = "flmHikiotosi"
        Me.flmHikiotosi.Padding = New System.Windows.Forms.Padding(0)
        Me.flmHikiotosi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.flmHikiotosi.Size = New System.Drawing.Size(441, 111)
        Me.flmHikiotosi.TabIndex = 31
        Me.flmHikiotosi.TabStop = False
        Me.flmHikiotosi.Text = "引落銀行"
        '
        'comStop
        '
        Me.comStop.BackColor = System.Drawing.SystemColors.Control
        Me.comStop.Cursor = System.Windows.Forms.Cursors.Default
        Me.comStop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comStop.Location = New System.Drawing.Point(245, 42)
        Me.comStop.Name = "comStop"
        Me.comStop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comStop.Size = New System.Drawing.Size(78, 29)
        Me.comStop.TabIndex = 40
        Me.comStop.TabStop = False
        Me.comStop.Text = "振込中止"
        Me.comStop.UseVisualStyleBackColor = True
        '
        'txtGinkoKamoku
        '
        Me.txtGinkoKamoku.AcceptsReturn = True
        Me.txtGinkoKamoku.BackColor = System.Drawing.SystemColors.Window
        Me.txtGinkoKamoku.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtGinkoKamoku.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtGinkoKamoku.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGinkoKamoku.Location = New System.Drawing.Point(105, 46)
        Me.txtGinkoKamoku.MaxLength = 6
        Me.txtGinkoKamoku.Multiline = True
        Me.txtGinkoKamoku.Name = "txtGinkoKamoku"
        Me.txtGinkoKamoku.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtGinkoKamoku.Size = New System.Drawing.Size(49, 20)
        Me.txtGinkoKamoku.TabIndex = 8
        Me.txtGinkoKamoku.Tag = "TextBox"
        Me.txtGinkoKamoku.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'comGinkoKamoku
        '
        Me.comGinkoKamoku.BackColor = System.Drawing.SystemColors.Control
        Me.comGinkoKamoku.Cursor = System.Windows.Forms.Cursors.Default
        Me.comGinkoKamoku.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comGinkoKamoku.Location = New System.Drawing.Point(161, 42)
        Me.comGinkoKamoku.Name = "comGinkoKamoku"
        Me.comGinkoKamoku.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comGinkoKamoku.Size = New System.Drawing.Size(78, 29)
        Me.comGinkoKamoku.TabIndex = 11
        Me.comGinkoKamoku.TabStop = False
        Me.comGinkoKamoku.Text = "科目検索"
        Me.comGinkoKamoku.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(21, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(260, 22)
        Me.Label4.TabIndex = 33
        Me.Label4.Text = "未登録の場合 振込中止扱いとなります。"
        '
        'lblGinkoName
        '
        Me.lblGinkoName.BackColor = System.Drawing.SystemColors.Control
        Me.lblGinkoName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblGinkoName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblGinkoName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblGinkoName.Location = New System.Drawing.Point(105, 77)
        Me.lblGinkoName.Name = "lblGinkoName"
        Me.lblGinkoName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblGinkoName.Size = New System.Drawing.Size(218, 20)
        Me.lblGinkoName.TabIndex = 25
        Me.lblGinkoName.Tag = "Label"
        Me.lblGinkoName.Text = "Label3"
        Me.lblGinkoName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblCaption_5
        '
        Me._lblCaption_5.BackColor = System.Drawing.Color.Transparent
        Me._lblCaption_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCaption_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCaption_5.Location = New System.Drawing.Point(21, 77)
        Me._lblCaption_5.Name = "_lblCaption_5"
        Me._lblCaption_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCaption_5.Size = New System.Drawing.Size(85, 20)
        Me._lblCaption_5.TabIndex = 27
        Me._lblCaption_5.Text = "銀行科目名"
        Me._lblCaption_5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblCaption_0
        '
        Me._lblCaption_0.BackColor = System.Drawing.Color.Transparent
        Me._lblCaption_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCaption_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCaption_0.Location = New System.Drawing.Point(21, 46)
        Me._lblCaption_0.Name = "_lblCaption_0"
        Me._lblCaption_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCaption_0.Size = New System.Drawing.Size(85, 20)
        Me._lblCaption_0.TabIndex = 26
        Me._lblCaption_0.Text = "科目コード"
        Me._lblCaption_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.flmMibarai)
        Me.Panel5.Location = New System.Drawing.Point(0, 51)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Padding = New System.Windows.Forms.Padding(8)
        Me.Panel5.Size = New System.Drawing.Size(457, 329)
        Me.Panel5.TabIndex = 32
        '
        'flmMibarai
        '
        Me.flmMibarai.BackColor = System.Drawing.SystemColors.Control
        Me.flmMibarai.Controls.Add(Me.grdTesuryo)
        Me.flmMibarai.Controls.Add(Me.cmbShopName)
        Me.flmMibarai.Controls.Add(Me.txtKana)
        Me.flmMibarai.Controls.Add(Me.txtMibaraiKamoku)
        Me.flmMibarai.Controls.Add(Me.comMibaraiKamoku)
        Me.flmMibarai.Controls.Add(Me.txtUketorinin)
        Me.flmMibarai.Controls.Add(Me.frmSyubetu)
        Me.flmMibarai.Controls.Add(Me.cmbBankName)
        Me.flmMibarai.Controls.Add(Me.comBankEdit)
        Me.flmMibarai.Controls.Add(Me.txtAccountNumber)
        Me.flmMibarai.Controls.Add(Me.frmSitei)
        Me.flmMibarai.Controls.Add(Me._lblCaption_9)
        Me.flmMibarai.Controls.Add(Me.lblOfficeNum)
        Me.flmMibarai.Controls.Add(Me.lblBankNum)
        Me.flmMibarai.Controls.Add(Me.lblBankID)
        Me.flmMibarai.Controls.Add(Me.Label1)
        Me.flmMibarai.Controls.Add(Me.lblCode)
        Me.flmMibarai.Controls.Add(Me._lblCaption_8)
        Me.flmMibarai.Controls.Add(Me.lblMibaraiKamoku)
        Me.flmMibarai.Controls.Add(Me.lblKamokuName)
        Me.flmMibarai.Controls.Add(Me._lblCaption_2)
        Me.flmMibarai.Controls.Add(Me.Label2)
        Me.flmMibarai.Controls.Add(Me._lblCaption_4)
        Me.flmMibarai.Controls.Add(Me._lblCaption_6)
        Me.flmMibarai.Controls.Add(Me._lblCaption_7)
        Me.flmMibarai.Controls.Add(Me._lblCaption_3)
        Me.flmMibarai.Controls.Add(Me._lblCaption_1)
        Me.flmMibarai.ForeColor = System.Drawing.Color.DodgerBlue
        Me.flmMibarai.Location = New System.Drawing.Point(10, 3)
        Me.flmMibarai.Name = "flmMibarai"
        Me.flmMibarai.Padding = New System.Windows.Forms.Padding(0)
        Me.flmMibarai.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.flmMibarai.Size = New System.Drawing.Size(441, 323)
        Me.flmMibarai.TabIndex = 30
        Me.flmMibarai.TabStop = False
        Me.flmMibarai.Text = "未払科目の設定"
        '
        'grdTesuryo
        '
        Me.grdTesuryo.AllowUserToAddRows = False
        Me.grdTesuryo.AllowUserToDeleteRows = False
        Me.grdTesuryo.AllowUserToResizeColumns = False
        Me.grdTesuryo.AllowUserToResizeRows = False
        Me.grdTesuryo.BackgroundColor = System.Drawing.SystemColors.ControlDark
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.DarkBlue
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdTesuryo.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.grdTesuryo.ColumnHeadersHeight = 20
        Me.grdTesuryo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdTesuryo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column20, Me.Column21, Me.Column22})
        Me.grdTesuryo.Location = New System.Drawing.Point(112, 272)
        Me.grdTesuryo.MultiSelect = False
        Me.grdTesuryo.Name = "grdTesuryo"
        Me.grdTesuryo.ReadOnly = True
        Me.grdTesuryo.RowHeadersVisible = False
        Me.grdTesuryo.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.WindowText
        Me.grdTesuryo.RowsDefaultCellStyle = DataGridViewCellStyle15
        Me.grdTesuryo.RowTemplate.Height = 21
        Me.grdTesuryo.ScrollBars = System.Windows.Forms.ScrollBars.None
        Me.grdTesuryo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdTesuryo.Size = New System.Drawing.Size(321, 43)
        Me.grdTesuryo.TabIndex = 53
        Me.grdTesuryo.TabStop = False
        '
        'cmbShopName
        '
        Me.cmbShopName.BackColor = System.Drawing.SystemColors.Window
        Me.cmbShopName.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbShopName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.cmbShopName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbShopName.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbShopName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbShopName.Location = New System.Drawing.Point(161, 156)
        Me.cmbShopName.Name = "cmbShopName"
        Me.cmbShopName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbShopName.Size = New System.Drawing.Size(271, 20)
        Me.cmbShopName.TabIndex = 4
        '
        'txtKana
        '
        Me.txtKana.AcceptsReturn = True
        Me.txtKana.BackColor = System.Drawing.SystemColors.Window
        Me.txtKana.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtKana.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtKana.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtKana.Location = New System.Drawing.Point(112, 101)
        Me.txtKana.MaxLength = 30
        Me.txtKana.Name = "txtKana"
        Me.txtKana.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtKana.Size = New System.Drawing.Size(226, 20)
        Me.txtKana.TabIndex = 2
        Me.txtKana.Text = "123456789012345678901234567890"
        '
        'txtMibaraiKamoku
        '
        Me.txtMibaraiKamoku.AcceptsReturn = True
        Me.txtMibaraiKamoku.BackColor = System.Drawing.SystemColors.Window
        Me.txtMibaraiKamoku.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtMibaraiKamoku.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMibaraiKamoku.Location = New System.Drawing.Point(315, 47)
        Me.txtMibaraiKamoku.MaxLength = 0
        Me.txtMibaraiKamoku.Name = "txtMibaraiKamoku"
        Me.txtMibaraiKamoku.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMibaraiKamoku.Size = New System.Drawing.Size(49, 20)
        Me.txtMibaraiKamoku.TabIndex = 36
        Me.txtMibaraiKamoku.Text = "Text1"
        Me.txtMibaraiKamoku.Visible = False
        '
        'comMibaraiKamoku
        '
        Me.comMibaraiKamoku.BackColor = System.Drawing.SystemColors.Control
        Me.comMibaraiKamoku.Cursor = System.Windows.Forms.Cursors.Default
        Me.comMibaraiKamoku.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comMibaraiKamoku.Location = New System.Drawing.Point(168, 14)
        Me.comMibaraiKamoku.Name = "comMibaraiKamoku"
        Me.comMibaraiKamoku.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comMibaraiKamoku.Size = New System.Drawing.Size(78, 29)
        Me.comMibaraiKamoku.TabIndex = 23
        Me.comMibaraiKamoku.Text = "科目検索"
        Me.comMibaraiKamoku.UseVisualStyleBackColor = True
        Me.comMibaraiKamoku.Visible = False
        '
        'txtUketorinin
        '
        Me.txtUketorinin.AcceptsReturn = True
        Me.txtUketorinin.BackColor = System.Drawing.SystemColors.Window
        Me.txtUketorinin.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtUketorinin.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtUketorinin.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtUketorinin.Location = New System.Drawing.Point(112, 74)
        Me.txtUketorinin.MaxLength = 30
        Me.txtUketorinin.Name = "txtUketorinin"
        Me.txtUketorinin.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUketorinin.Size = New System.Drawing.Size(226, 20)
        Me.txtUketorinin.TabIndex = 1
        Me.txtUketorinin.Text = "見本商会 ミホン  見本 花子"
        '
        'frmSyubetu
        '
        Me.frmSyubetu.BackColor = System.Drawing.SystemColors.Control
        Me.frmSyubetu.Controls.Add(Me.cmbType)
        Me.frmSyubetu.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmSyubetu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmSyubetu.Location = New System.Drawing.Point(112, 212)
        Me.frmSyubetu.Name = "frmSyubetu"
        Me.frmSyubetu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmSyubetu.Size = New System.Drawing.Size(154, 23)
        Me.frmSyubetu.TabIndex = 6
        '
        'cmbType
        '
        Me.cmbType.BackColor = System.Drawing.SystemColors.Window
        Me.cmbType.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbType.Location = New System.Drawing.Point(0, 0)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbType.Size = New System.Drawing.Size(84, 21)
        Me.cmbType.TabIndex = 6
        '
        'cmbBankName
        '
        Me.cmbBankName.BackColor = System.Drawing.SystemColors.Window
        Me.cmbBankName.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbBankName.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawVariable
        Me.cmbBankName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBankName.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbBankName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbBankName.ItemHeight = 15
        Me.cmbBankName.Location = New System.Drawing.Point(161, 128)
        Me.cmbBankName.Name = "cmbBankName"
        Me.cmbBankName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbBankName.Size = New System.Drawing.Size(271, 21)
        Me.cmbBankName.TabIndex = 3
        '
        'comBankEdit
        '
        Me.comBankEdit.BackColor = System.Drawing.SystemColors.Control
        Me.comBankEdit.Cursor = System.Windows.Forms.Cursors.Default
        Me.comBankEdit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comBankEdit.Location = New System.Drawing.Point(327, 228)
        Me.comBankEdit.Name = "comBankEdit"
        Me.comBankEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comBankEdit.Size = New System.Drawing.Size(106, 36)
        Me.comBankEdit.TabIndex = 17
        Me.comBankEdit.TabStop = False
        Me.comBankEdit.Text = "銀行の編集"
        Me.comBankEdit.UseVisualStyleBackColor = True
        '
        'txtAccountNumber
        '
        Me.txtAccountNumber.AcceptsReturn = True
        Me.txtAccountNumber.BackColor = System.Drawing.SystemColors.Window
        Me.txtAccountNumber.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAccountNumber.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAccountNumber.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtAccountNumber.Location = New System.Drawing.Point(112, 244)
        Me.txtAccountNumber.MaxLength = 7
        Me.txtAccountNumber.Name = "txtAccountNumber"
        Me.txtAccountNumber.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAccountNumber.Size = New System.Drawing.Size(67, 20)
        Me.txtAccountNumber.TabIndex = 7
        Me.txtAccountNumber.Text = "1234567"
        '
        'frmSitei
        '
        Me.frmSitei.BackColor = System.Drawing.SystemColors.Control
        Me.frmSitei.Controls.Add(Me.cmbPart)
        Me.frmSitei.Cursor = System.Windows.Forms.Cursors.Default
        Me.frmSitei.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frmSitei.Location = New System.Drawing.Point(112, 184)
        Me.frmSitei.Name = "frmSitei"
        Me.frmSitei.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.frmSitei.Size = New System.Drawing.Size(113, 22)
        Me.frmSitei.TabIndex = 5
        '
        'cmbPart
        '
        Me.cmbPart.BackColor = System.Drawing.SystemColors.Window
        Me.cmbPart.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbPart.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPart.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbPart.Location = New System.Drawing.Point(0, 0)
        Me.cmbPart.Name = "cmbPart"
        Me.cmbPart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbPart.Size = New System.Drawing.Size(84, 21)
        Me.cmbPart.TabIndex = 5
        '
        '_lblCaption_9
        '
        Me._lblCaption_9.BackColor = System.Drawing.Color.Transparent
        Me._lblCaption_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCaption_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCaption_9.Location = New System.Drawing.Point(21, 272)
        Me._lblCaption_9.Name = "_lblCaption_9"
        Me._lblCaption_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCaption_9.Size = New System.Drawing.Size(92, 18)
        Me._lblCaption_9.TabIndex = 52
        Me._lblCaption_9.Text = "振込手数料"
        '
        'lblOfficeNum
        '
        Me.lblOfficeNum.BackColor = System.Drawing.SystemColors.Control
        Me.lblOfficeNum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblOfficeNum.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblOfficeNum.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblOfficeNum.Location = New System.Drawing.Point(112, 156)
        Me.lblOfficeNum.Name = "lblOfficeNum"
        Me.lblOfficeNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblOfficeNum.Size = New System.Drawing.Size(50, 21)
        Me.lblOfficeNum.TabIndex = 50
        Me.lblOfficeNum.Text = "lblOfficeNum"
        Me.lblOfficeNum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBankNum
        '
        Me.lblBankNum.BackColor = System.Drawing.SystemColors.Control
        Me.lblBankNum.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBankNum.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBankNum.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBankNum.Location = New System.Drawing.Point(112, 128)
        Me.lblBankNum.Name = "lblBankNum"
        Me.lblBankNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBankNum.Size = New System.Drawing.Size(50, 21)
        Me.lblBankNum.TabIndex = 49
        Me.lblBankNum.Text = "lblBankNum"
        Me.lblBankNum.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBankID
        '
        Me.lblBankID.BackColor = System.Drawing.SystemColors.Control
        Me.lblBankID.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblBankID.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblBankID.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblBankID.Location = New System.Drawing.Point(336, 186)
        Me.lblBankID.Name = "lblBankID"
        Me.lblBankID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblBankID.Size = New System.Drawing.Size(64, 22)
        Me.lblBankID.TabIndex = 44
        Me.lblBankID.Text = "lblBankID"
        Me.lblBankID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblBankID.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(21, 156)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(92, 21)
        Me.Label1.TabIndex = 43
        Me.Label1.Text = "支店名"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCode
        '
        Me.lblCode.BackColor = System.Drawing.SystemColors.Control
        Me.lblCode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCode.Location = New System.Drawing.Point(315, 21)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCode.Size = New System.Drawing.Size(58, 20)
        Me.lblCode.TabIndex = 42
        Me.lblCode.Text = "lblCode"
        Me.lblCode.Visible = False
        '
        '_lblCaption_8
        '
        Me._lblCaption_8.BackColor = System.Drawing.Color.Transparent
        Me._lblCaption_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCaption_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCaption_8.Location = New System.Drawing.Point(21, 101)
        Me._lblCaption_8.Name = "_lblCaption_8"
        Me._lblCaption_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCaption_8.Size = New System.Drawing.Size(92, 20)
        Me._lblCaption_8.TabIndex = 41
        Me._lblCaption_8.Text = "フリガナ"
        Me._lblCaption_8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMibaraiKamoku
        '
        Me.lblMibaraiKamoku.BackColor = System.Drawing.SystemColors.Control
        Me.lblMibaraiKamoku.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMibaraiKamoku.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMibaraiKamoku.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMibaraiKamoku.Location = New System.Drawing.Point(112, 21)
        Me.lblMibaraiKamoku.Name = "lblMibaraiKamoku"
        Me.lblMibaraiKamoku.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMibaraiKamoku.Size = New System.Drawing.Size(50, 20)
        Me.lblMibaraiKamoku.TabIndex = 35
        Me.lblMibaraiKamoku.Text = "Label5"
        Me.lblMibaraiKamoku.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKamokuName
        '
        Me.lblKamokuName.BackColor = System.Drawing.SystemColors.Control
        Me.lblKamokuName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKamokuName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblKamokuName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblKamokuName.Location = New System.Drawing.Point(112, 47)
        Me.lblKamokuName.Name = "lblKamokuName"
        Me.lblKamokuName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblKamokuName.Size = New System.Drawing.Size(204, 20)
        Me.lblKamokuName.TabIndex = 34
        Me.lblKamokuName.Text = "Label5"
        Me.lblKamokuName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblCaption_2
        '
        Me._lblCaption_2.BackColor = System.Drawing.Color.Transparent
        Me._lblCaption_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCaption_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCaption_2.Location = New System.Drawing.Point(21, 212)
        Me._lblCaption_2.Name = "_lblCaption_2"
        Me._lblCaption_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCaption_2.Size = New System.Drawing.Size(92, 21)
        Me._lblCaption_2.TabIndex = 14
        Me._lblCaption_2.Text = "口座種別"
        Me._lblCaption_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(21, 184)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(92, 21)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "振込指定"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblCaption_4
        '
        Me._lblCaption_4.BackColor = System.Drawing.Color.Transparent
        Me._lblCaption_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCaption_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCaption_4.Location = New System.Drawing.Point(21, 74)
        Me._lblCaption_4.Name = "_lblCaption_4"
        Me._lblCaption_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCaption_4.Size = New System.Drawing.Size(92, 20)
        Me._lblCaption_4.TabIndex = 22
        Me._lblCaption_4.Text = "受取人"
        Me._lblCaption_4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblCaption_6
        '
        Me._lblCaption_6.BackColor = System.Drawing.Color.Transparent
        Me._lblCaption_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCaption_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCaption_6.Location = New System.Drawing.Point(21, 47)
        Me._lblCaption_6.Name = "_lblCaption_6"
        Me._lblCaption_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCaption_6.Size = New System.Drawing.Size(92, 20)
        Me._lblCaption_6.TabIndex = 20
        Me._lblCaption_6.Text = "未払科目名"
        Me._lblCaption_6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblCaption_7
        '
        Me._lblCaption_7.BackColor = System.Drawing.Color.Transparent
        Me._lblCaption_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCaption_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCaption_7.Location = New System.Drawing.Point(21, 21)
        Me._lblCaption_7.Name = "_lblCaption_7"
        Me._lblCaption_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCaption_7.Size = New System.Drawing.Size(92, 20)
        Me._lblCaption_7.TabIndex = 19
        Me._lblCaption_7.Text = "科目コード"
        Me._lblCaption_7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblCaption_3
        '
        Me._lblCaption_3.BackColor = System.Drawing.Color.Transparent
        Me._lblCaption_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCaption_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCaption_3.Location = New System.Drawing.Point(21, 244)
        Me._lblCaption_3.Name = "_lblCaption_3"
        Me._lblCaption_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCaption_3.Size = New System.Drawing.Size(92, 20)
        Me._lblCaption_3.TabIndex = 15
        Me._lblCaption_3.Text = "口座番号"
        Me._lblCaption_3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblCaption_1
        '
        Me._lblCaption_1.BackColor = System.Drawing.Color.Transparent
        Me._lblCaption_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCaption_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblCaption_1.Location = New System.Drawing.Point(21, 128)
        Me._lblCaption_1.Name = "_lblCaption_1"
        Me._lblCaption_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCaption_1.Size = New System.Drawing.Size(92, 21)
        Me._lblCaption_1.TabIndex = 13
        Me._lblCaption_1.Text = "振込先銀行名"
        Me._lblCaption_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grdBank
        '
        Me.grdBank.AllowUserToAddRows = False
        Me.grdBank.AllowUserToDeleteRows = False
        Me.grdBank.AllowUserToResizeRows = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.Color.DarkBlue
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdBank.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.grdBank.ColumnHeadersHeight = 20
        Me.grdBank.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdBank.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column0, Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column6, Me.Column5, Me.Column8, Me.Column7, Me.Column9, Me.Column10, Me.Column11, Me.Column12, Me.Column13, Me.Column14, Me.Column15, Me.Column16, Me.Column17, Me.Column18, Me.Column19})
        Me.grdBank.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdBank.Location = New System.Drawing.Point(4, 0)
        Me.grdBank.MultiSelect = False
        Me.grdBank.Name = "grdBank"
        Me.grdBank.ReadOnly = True
        Me.grdBank.RowHeadersVisible = False
        Me.grdBank.RowTemplate.Height = 21
        Me.grdBank.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdBank.Size = New System.Drawing.Size(470, 568)
        Me.grdBank.TabIndex = 1
        '
        'PanelGrid
        '
        Me.PanelGrid.Controls.Add(Me.grdBank)
        Me.PanelGrid.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelGrid.Location = New System.Drawing.Point(0, 0)
        Me.PanelGrid.Name = "PanelGrid"
        Me.PanelGrid.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.PanelGrid.Size = New System.Drawing.Size(474, 568)
        Me.PanelGrid.TabIndex = 2
        '
        'PanelClient
        '
        Me.PanelClient.Controls.Add(Me.PanelInput)
        Me.PanelClient.Controls.Add(Me.PanelGrid)
        Me.PanelClient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelClient.Location = New System.Drawing.Point(0, 30)
        Me.PanelClient.Name = "PanelClient"
        Me.PanelClient.Size = New System.Drawing.Size(941, 568)
        Me.PanelClient.TabIndex = 58
        '
        'PanelTop
        '
        Me.PanelTop.BackColor = System.Drawing.SystemColors.Control
        Me.PanelTop.Controls.Add(Me.Label3)
        Me.PanelTop.Controls.Add(Me.lblKeiri)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(941, 30)
        Me.PanelTop.TabIndex = 61
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Info
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(474, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(440, 24)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "未払科目の支払先銀行と引落される銀行科目を登録してください。"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKeiri
        '
        Me.lblKeiri.BackColor = System.Drawing.Color.Honeydew
        Me.lblKeiri.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKeiri.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblKeiri.Font = New System.Drawing.Font("MS UI Gothic", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKeiri.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblKeiri.Location = New System.Drawing.Point(3, 4)
        Me.lblKeiri.Name = "lblKeiri"
        Me.lblKeiri.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblKeiri.Size = New System.Drawing.Size(471, 23)
        Me.lblKeiri.TabIndex = 43
        Me.lblKeiri.Text = "Label6"
        Me.lblKeiri.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelStatus
        '
        Me.PanelStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelStatus.Controls.Add(Me.ProgressBar1)
        Me.PanelStatus.Controls.Add(Me.lblNowCalcu)
        Me.PanelStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelStatus.Location = New System.Drawing.Point(0, 652)
        Me.PanelStatus.Name = "PanelStatus"
        Me.PanelStatus.Size = New System.Drawing.Size(941, 20)
        Me.PanelStatus.TabIndex = 62
        '
        'ProgressBar1
        '
        Me.ProgressBar1.BackColor = System.Drawing.SystemColors.Control
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProgressBar1.Location = New System.Drawing.Point(460, 0)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(477, 16)
        Me.ProgressBar1.TabIndex = 8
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
        Me.lblNowCalcu.Size = New System.Drawing.Size(460, 16)
        Me.lblNowCalcu.TabIndex = 7
        Me.lblNowCalcu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'DataGridViewTextBoxColumn1
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn1.DefaultCellStyle = DataGridViewCellStyle3
        Me.DataGridViewTextBoxColumn1.HeaderText = "科目ｺｰﾄﾞ"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Width = 63
        '
        'DataGridViewTextBoxColumn2
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn2.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewTextBoxColumn2.HeaderText = "科　目　名"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Width = 225
        '
        'DataGridViewTextBoxColumn3
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn3.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewTextBoxColumn3.HeaderText = "受　取　人"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Width = 225
        '
        'DataGridViewTextBoxColumn4
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridViewTextBoxColumn4.HeaderText = "フリガナ"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Width = 225
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "銀行ID"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Visible = False
        Me.DataGridViewTextBoxColumn5.Width = 225
        '
        'DataGridViewTextBoxColumn6
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle7
        Me.DataGridViewTextBoxColumn6.HeaderText = "銀行番号"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Width = 40
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "銀行名"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Width = 180
        '
        'DataGridViewTextBoxColumn8
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn8.DefaultCellStyle = DataGridViewCellStyle8
        Me.DataGridViewTextBoxColumn8.HeaderText = "支店番号"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Visible = False
        Me.DataGridViewTextBoxColumn8.Width = 40
        '
        'DataGridViewTextBoxColumn9
        '
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn9.DefaultCellStyle = DataGridViewCellStyle19
        Me.DataGridViewTextBoxColumn9.HeaderText = "支店名"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Width = 180
        '
        'DataGridViewTextBoxColumn10
        '
        Me.DataGridViewTextBoxColumn10.HeaderText = "種別コード"
        Me.DataGridViewTextBoxColumn10.Name = "DataGridViewTextBoxColumn10"
        Me.DataGridViewTextBoxColumn10.ReadOnly = True
        Me.DataGridViewTextBoxColumn10.Visible = False
        Me.DataGridViewTextBoxColumn10.Width = 180
        '
        'DataGridViewTextBoxColumn11
        '
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn11.DefaultCellStyle = DataGridViewCellStyle20
        Me.DataGridViewTextBoxColumn11.HeaderText = "種別"
        Me.DataGridViewTextBoxColumn11.Name = "DataGridViewTextBoxColumn11"
        Me.DataGridViewTextBoxColumn11.ReadOnly = True
        Me.DataGridViewTextBoxColumn11.Width = 45
        '
        'DataGridViewTextBoxColumn12
        '
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn12.DefaultCellStyle = DataGridViewCellStyle21
        Me.DataGridViewTextBoxColumn12.HeaderText = "区分コード"
        Me.DataGridViewTextBoxColumn12.Name = "DataGridViewTextBoxColumn12"
        Me.DataGridViewTextBoxColumn12.ReadOnly = True
        Me.DataGridViewTextBoxColumn12.Visible = False
        Me.DataGridViewTextBoxColumn12.Width = 180
        '
        'DataGridViewTextBoxColumn13
        '
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn13.DefaultCellStyle = DataGridViewCellStyle22
        Me.DataGridViewTextBoxColumn13.HeaderText = "区分"
        Me.DataGridViewTextBoxColumn13.Name = "DataGridViewTextBoxColumn13"
        Me.DataGridViewTextBoxColumn13.ReadOnly = True
        Me.DataGridViewTextBoxColumn13.Visible = False
        Me.DataGridViewTextBoxColumn13.Width = 45
        '
        'DataGridViewTextBoxColumn14
        '
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn14.DefaultCellStyle = DataGridViewCellStyle23
        Me.DataGridViewTextBoxColumn14.HeaderText = "口座番号"
        Me.DataGridViewTextBoxColumn14.Name = "DataGridViewTextBoxColumn14"
        Me.DataGridViewTextBoxColumn14.ReadOnly = True
        Me.DataGridViewTextBoxColumn14.Width = 78
        '
        'DataGridViewTextBoxColumn15
        '
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn15.DefaultCellStyle = DataGridViewCellStyle24
        Me.DataGridViewTextBoxColumn15.HeaderText = "銀行科目コード"
        Me.DataGridViewTextBoxColumn15.Name = "DataGridViewTextBoxColumn15"
        Me.DataGridViewTextBoxColumn15.ReadOnly = True
        Me.DataGridViewTextBoxColumn15.Visible = False
        '
        'DataGridViewTextBoxColumn16
        '
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataGridViewTextBoxColumn16.DefaultCellStyle = DataGridViewCellStyle25
        Me.DataGridViewTextBoxColumn16.HeaderText = "銀行科目名"
        Me.DataGridViewTextBoxColumn16.Name = "DataGridViewTextBoxColumn16"
        Me.DataGridViewTextBoxColumn16.ReadOnly = True
        Me.DataGridViewTextBoxColumn16.Width = 225
        '
        'DataGridViewTextBoxColumn17
        '
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn17.DefaultCellStyle = DataGridViewCellStyle26
        Me.DataGridViewTextBoxColumn17.HeaderText = "固定コード"
        Me.DataGridViewTextBoxColumn17.Name = "DataGridViewTextBoxColumn17"
        Me.DataGridViewTextBoxColumn17.ReadOnly = True
        Me.DataGridViewTextBoxColumn17.Visible = False
        Me.DataGridViewTextBoxColumn17.Width = 78
        '
        'DataGridViewTextBoxColumn18
        '
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn18.DefaultCellStyle = DataGridViewCellStyle27
        Me.DataGridViewTextBoxColumn18.HeaderText = "1万円未満"
        Me.DataGridViewTextBoxColumn18.Name = "DataGridViewTextBoxColumn18"
        Me.DataGridViewTextBoxColumn18.ReadOnly = True
        Me.DataGridViewTextBoxColumn18.Visible = False
        '
        'DataGridViewTextBoxColumn19
        '
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn19.DefaultCellStyle = DataGridViewCellStyle28
        Me.DataGridViewTextBoxColumn19.HeaderText = "1～3万円未満"
        Me.DataGridViewTextBoxColumn19.Name = "DataGridViewTextBoxColumn19"
        Me.DataGridViewTextBoxColumn19.ReadOnly = True
        Me.DataGridViewTextBoxColumn19.Visible = False
        Me.DataGridViewTextBoxColumn19.Width = 225
        '
        'DataGridViewTextBoxColumn20
        '
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn20.DefaultCellStyle = DataGridViewCellStyle31
        Me.DataGridViewTextBoxColumn20.HeaderText = "3万円以上"
        Me.DataGridViewTextBoxColumn20.Name = "DataGridViewTextBoxColumn20"
        Me.DataGridViewTextBoxColumn20.ReadOnly = True
        Me.DataGridViewTextBoxColumn20.Visible = False
        '
        'DataGridViewTextBoxColumn21
        '
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn21.DefaultCellStyle = DataGridViewCellStyle32
        Me.DataGridViewTextBoxColumn21.HeaderText = "1万円未満"
        Me.DataGridViewTextBoxColumn21.Name = "DataGridViewTextBoxColumn21"
        Me.DataGridViewTextBoxColumn21.ReadOnly = True
        Me.DataGridViewTextBoxColumn21.Visible = False
        Me.DataGridViewTextBoxColumn21.Width = 106
        '
        'DataGridViewTextBoxColumn22
        '
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn22.DefaultCellStyle = DataGridViewCellStyle33
        Me.DataGridViewTextBoxColumn22.HeaderText = "1～3万円未満"
        Me.DataGridViewTextBoxColumn22.Name = "DataGridViewTextBoxColumn22"
        Me.DataGridViewTextBoxColumn22.ReadOnly = True
        Me.DataGridViewTextBoxColumn22.Visible = False
        Me.DataGridViewTextBoxColumn22.Width = 106
        '
        'DataGridViewTextBoxColumn23
        '
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn23.DefaultCellStyle = DataGridViewCellStyle34
        Me.DataGridViewTextBoxColumn23.HeaderText = "3万円以上"
        Me.DataGridViewTextBoxColumn23.Name = "DataGridViewTextBoxColumn23"
        Me.DataGridViewTextBoxColumn23.ReadOnly = True
        Me.DataGridViewTextBoxColumn23.Visible = False
        Me.DataGridViewTextBoxColumn23.Width = 106
        '
        'Column20
        '
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column20.DefaultCellStyle = DataGridViewCellStyle35
        Me.Column20.HeaderText = "1万円未満"
        Me.Column20.Name = "Column20"
        Me.Column20.ReadOnly = True
        Me.Column20.Width = 106
        '
        'Column21
        '
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column21.DefaultCellStyle = DataGridViewCellStyle36
        Me.Column21.HeaderText = "1～3万円未満"
        Me.Column21.Name = "Column21"
        Me.Column21.ReadOnly = True
        Me.Column21.Width = 106
        '
        'Column22
        '
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column22.DefaultCellStyle = DataGridViewCellStyle37
        Me.Column22.HeaderText = "3万円以上"
        Me.Column22.Name = "Column22"
        Me.Column22.ReadOnly = True
        Me.Column22.Width = 106
        '
        'Column0
        '
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column0.DefaultCellStyle = DataGridViewCellStyle38
        Me.Column0.HeaderText = "科目ｺｰﾄﾞ"
        Me.Column0.Name = "Column0"
        Me.Column0.ReadOnly = True
        Me.Column0.Width = 63
        '
        'Column1
        '
        Me.Column1.HeaderText = "科　目　名"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 225
        '
        'Column2
        '
        Me.Column2.HeaderText = "受　取　人"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 225
        '
        'Column3
        '
        Me.Column3.HeaderText = "フリガナ"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Width = 225
        '
        'Column4
        '
        Me.Column4.HeaderText = "銀行ID"
        Me.Column4.Name = "Column4"
        Me.Column4.ReadOnly = True
        Me.Column4.Visible = False
        '
        'Column6
        '
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column6.DefaultCellStyle = DataGridViewCellStyle39
        Me.Column6.HeaderText = "銀行番号"
        Me.Column6.Name = "Column6"
        Me.Column6.ReadOnly = True
        Me.Column6.Width = 40
        '
        'Column5
        '
        Me.Column5.HeaderText = "銀行名"
        Me.Column5.Name = "Column5"
        Me.Column5.ReadOnly = True
        Me.Column5.Width = 180
        '
        'Column8
        '
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column8.DefaultCellStyle = DataGridViewCellStyle40
        Me.Column8.HeaderText = "支店番号"
        Me.Column8.Name = "Column8"
        Me.Column8.ReadOnly = True
        Me.Column8.Width = 40
        '
        'Column7
        '
        Me.Column7.HeaderText = "支店名"
        Me.Column7.Name = "Column7"
        Me.Column7.ReadOnly = True
        Me.Column7.Width = 180
        '
        'Column9
        '
        Me.Column9.HeaderText = "種別コード"
        Me.Column9.Name = "Column9"
        Me.Column9.ReadOnly = True
        Me.Column9.Visible = False
        '
        'Column10
        '
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column10.DefaultCellStyle = DataGridViewCellStyle41
        Me.Column10.HeaderText = "種別"
        Me.Column10.Name = "Column10"
        Me.Column10.ReadOnly = True
        Me.Column10.Width = 45
        '
        'Column11
        '
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column11.DefaultCellStyle = DataGridViewCellStyle42
        Me.Column11.HeaderText = "区分コード"
        Me.Column11.Name = "Column11"
        Me.Column11.ReadOnly = True
        Me.Column11.Visible = False
        '
        'Column12
        '
        DataGridViewCellStyle43.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Column12.DefaultCellStyle = DataGridViewCellStyle43
        Me.Column12.HeaderText = "区分"
        Me.Column12.Name = "Column12"
        Me.Column12.ReadOnly = True
        Me.Column12.Width = 45
        '
        'Column13
        '
        Me.Column13.HeaderText = "口座番号"
        Me.Column13.Name = "Column13"
        Me.Column13.ReadOnly = True
        Me.Column13.Width = 78
        '
        'Column14
        '
        DataGridViewCellStyle44.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column14.DefaultCellStyle = DataGridViewCellStyle44
        Me.Column14.HeaderText = "銀行科目コード"
        Me.Column14.Name = "Column14"
        Me.Column14.ReadOnly = True
        Me.Column14.Visible = False
        '
        'Column15
        '
        Me.Column15.HeaderText = "銀行科目名"
        Me.Column15.Name = "Column15"
        Me.Column15.ReadOnly = True
        Me.Column15.Width = 225
        '
        'Column16
        '
        DataGridViewCellStyle45.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column16.DefaultCellStyle = DataGridViewCellStyle45
        Me.Column16.HeaderText = "固定コード"
        Me.Column16.Name = "Column16"
        Me.Column16.ReadOnly = True
        Me.Column16.Visible = False
        '
        'Column17
        '
        DataGridViewCellStyle46.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column17.DefaultCellStyle = DataGridViewCellStyle46
        Me.Column17.HeaderText = "1万円未満"
        Me.Column17.Name = "Column17"
        Me.Column17.ReadOnly = True
        Me.Column17.Visible = False
        '
        'Column18
        '
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column18.DefaultCellStyle = DataGridViewCellStyle29
        Me.Column18.HeaderText = "1～3万円未満"
        Me.Column18.Name = "Column18"
        Me.Column18.ReadOnly = True
        Me.Column18.Visible = False
        '
        'Column19
        '
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column19.DefaultCellStyle = DataGridViewCellStyle30
        Me.Column19.HeaderText = "3万円以上"
        Me.Column19.Name = "Column19"
        Me.Column19.ReadOnly = True
        Me.Column19.Visible = False
        '
        'frmEnt_Bank
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(941, 672)
        Me.Controls.Add(Me.PanelClient)
        Me.Controls.Add(Me.PanelButton)
        Me.Controls.Add(Me.PanelStatus)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.PanelTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(136, 100)
        Me.MinimizeBox = False
        Me.Name = "frmEnt_Bank"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "支払先口座の登録"
        Me.Frame1.ResumeLayout(False)
        Me.PanelButton.ResumeLayout(False)
        Me.PanelInput.ResumeLayout(False)
        Me.Panel9.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel6.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        Me.flmHikiotosi.ResumeLayout(False)
        Me.flmHikiotosi.PerformLayout()
        Me.Panel5.ResumeLayout(False)
        Me.flmMibarai.ResumeLayout(False)
        Me.flmMibarai.PerformLayout()
        CType(Me.grdTesuryo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.frmSyubetu.ResumeLayout(False)
        Me.frmSitei.ResumeLayout(False)
        CType(Me.grdBank, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelGrid.ResumeLayout(False)
        Me.PanelClient.ResumeLayout(False)
        Me.PanelTop.ResumeLayout(False)
        Me.PanelStatus.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
