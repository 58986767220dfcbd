<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIpt_OutLine_Ent
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIpt_OutLine_Ent))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PanelBottun = New System.Windows.Forms.Panel()
        Me.comCancel = New System.Windows.Forms.Button()
        Me.comAddNew = New System.Windows.Forms.Button()
        Me.comClose = New System.Windows.Forms.Button()
        Me.comInsert = New System.Windows.Forms.Button()
        Me.comDelete = New System.Windows.Forms.Button()
        Me.comPrint = New System.Windows.Forms.Button()
        Me.lblDelete = New System.Windows.Forms.Label()
        Me.lblCancel = New System.Windows.Forms.Label()
        Me.lblInsert = New System.Windows.Forms.Label()
        Me.lblAddNew = New System.Windows.Forms.Label()
        Me.PanelClient = New System.Windows.Forms.Panel()
        Me.PanelInputClient = New System.Windows.Forms.Panel()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me.txtName = New System.Windows.Forms.TextBox()
        Me.txtKanaName = New System.Windows.Forms.TextBox()
        Me.txtNo = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblKanaName = New System.Windows.Forms.Label()
        Me.lblNo = New System.Windows.Forms.Label()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me._optKubun_1 = New System.Windows.Forms.RadioButton()
        Me._optKubun_0 = New System.Windows.Forms.RadioButton()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.txtKamokuCode = New System.Windows.Forms.TextBox()
        Me.comSearch = New System.Windows.Forms.Button()
        Me.lblKamokuCode = New System.Windows.Forms.Label()
        Me.lblKoteiCode = New System.Windows.Forms.Label()
        Me.lblKamokuName = New System.Windows.Forms.Label()
        Me.lblLabelKamokuName = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.grdTekiyou = New System.Windows.Forms.DataGridView()
        Me.PanelStatus = New System.Windows.Forms.Panel()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblNowCalcu = New System.Windows.Forms.Label()
        Me.PanelBottun.SuspendLayout()
        Me.PanelClient.SuspendLayout()
        Me.PanelInputClient.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Frame1.SuspendLayout()
        CType(Me.grdTekiyou, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelStatus.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelBottun
        '
        Me.PanelBottun.Controls.Add(Me.comCancel)
        Me.PanelBottun.Controls.Add(Me.comAddNew)
        Me.PanelBottun.Controls.Add(Me.comClose)
        Me.PanelBottun.Controls.Add(Me.comInsert)
        Me.PanelBottun.Controls.Add(Me.comDelete)
        Me.PanelBottun.Controls.Add(Me.comPrint)
        Me.PanelBottun.Controls.Add(Me.lblDelete)
        Me.PanelBottun.Controls.Add(Me.lblCancel)
        Me.PanelBottun.Controls.Add(Me.lblInsert)
        Me.PanelBottun.Controls.Add(Me.lblAddNew)
        Me.PanelBottun.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottun.Location = New System.Drawing.Point(0, 460)
        Me.PanelBottun.Name = "PanelBottun"
        Me.PanelBottun.Size = New System.Drawing.Size(831, 60)
        Me.PanelBottun.TabIndex = 31
        '
        'comCancel
        '
        Me.comCancel.BackColor = System.Drawing.SystemColors.Control
        Me.comCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.comCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comCancel.Image = CType(resources.GetObject("comCancel.Image"), System.Drawing.Image)
        Me.comCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comCancel.Location = New System.Drawing.Point(148, 9)
        Me.comCancel.Name = "comCancel"
        Me.comCancel.Padding = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.comCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comCancel.Size = New System.Drawing.Size(106, 42)
        Me.comCancel.TabIndex = 35
        Me.comCancel.TabStop = False
        Me.comCancel.Text = "キャンセル"
        Me.comCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comCancel.UseVisualStyleBackColor = True
        '
        'comAddNew
        '
        Me.comAddNew.BackColor = System.Drawing.SystemColors.Control
        Me.comAddNew.Cursor = System.Windows.Forms.Cursors.Default
        Me.comAddNew.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comAddNew.Image = CType(resources.GetObject("comAddNew.Image"), System.Drawing.Image)
        Me.comAddNew.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comAddNew.Location = New System.Drawing.Point(372, 9)
        Me.comAddNew.Name = "comAddNew"
        Me.comAddNew.Padding = New System.Windows.Forms.Padding(8, 0, 2, 0)
        Me.comAddNew.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comAddNew.Size = New System.Drawing.Size(106, 42)
        Me.comAddNew.TabIndex = 34
        Me.comAddNew.TabStop = False
        Me.comAddNew.Text = "新規追加"
        Me.comAddNew.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comAddNew.UseVisualStyleBackColor = True
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(711, 9)
        Me.comClose.Name = "comClose"
        Me.comClose.Padding = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(106, 42)
        Me.comClose.TabIndex = 40
        Me.comClose.TabStop = False
        Me.comClose.Text = "閉じる"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = True
        '
        'comInsert
        '
        Me.comInsert.BackColor = System.Drawing.SystemColors.Control
        Me.comInsert.Cursor = System.Windows.Forms.Cursors.Default
        Me.comInsert.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comInsert.Image = CType(resources.GetObject("comInsert.Image"), System.Drawing.Image)
        Me.comInsert.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comInsert.Location = New System.Drawing.Point(484, 9)
        Me.comInsert.Name = "comInsert"
        Me.comInsert.Padding = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.comInsert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comInsert.Size = New System.Drawing.Size(106, 42)
        Me.comInsert.TabIndex = 31
        Me.comInsert.Text = "登　録"
        Me.comInsert.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comInsert.UseVisualStyleBackColor = True
        '
        'comDelete
        '
        Me.comDelete.BackColor = System.Drawing.SystemColors.Control
        Me.comDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.comDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comDelete.Image = CType(resources.GetObject("comDelete.Image"), System.Drawing.Image)
        Me.comDelete.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comDelete.Location = New System.Drawing.Point(260, 9)
        Me.comDelete.Name = "comDelete"
        Me.comDelete.Padding = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.comDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comDelete.Size = New System.Drawing.Size(106, 42)
        Me.comDelete.TabIndex = 33
        Me.comDelete.TabStop = False
        Me.comDelete.Text = "削　除"
        Me.comDelete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comDelete.UseVisualStyleBackColor = True
        '
        'comPrint
        '
        Me.comPrint.BackColor = System.Drawing.SystemColors.Control
        Me.comPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.comPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comPrint.Image = CType(resources.GetObject("comPrint.Image"), System.Drawing.Image)
        Me.comPrint.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comPrint.Location = New System.Drawing.Point(14, 9)
        Me.comPrint.Name = "comPrint"
        Me.comPrint.Padding = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.comPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comPrint.Size = New System.Drawing.Size(106, 42)
        Me.comPrint.TabIndex = 32
        Me.comPrint.TabStop = False
        Me.comPrint.Text = "印　刷"
        Me.comPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comPrint.UseVisualStyleBackColor = True
        '
        'lblDelete
        '
        Me.lblDelete.BackColor = System.Drawing.SystemColors.Control
        Me.lblDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblDelete.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblDelete.Location = New System.Drawing.Point(269, 9)
        Me.lblDelete.Name = "lblDelete"
        Me.lblDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblDelete.Size = New System.Drawing.Size(106, 15)
        Me.lblDelete.TabIndex = 39
        Me.lblDelete.Text = "Delete"
        Me.lblDelete.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblDelete.Visible = False
        '
        'lblCancel
        '
        Me.lblCancel.BackColor = System.Drawing.Color.Transparent
        Me.lblCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCancel.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblCancel.Location = New System.Drawing.Point(157, 9)
        Me.lblCancel.Name = "lblCancel"
        Me.lblCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCancel.Size = New System.Drawing.Size(106, 15)
        Me.lblCancel.TabIndex = 38
        Me.lblCancel.Text = "ESC"
        Me.lblCancel.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblCancel.Visible = False
        '
        'lblInsert
        '
        Me.lblInsert.BackColor = System.Drawing.Color.Transparent
        Me.lblInsert.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblInsert.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblInsert.Location = New System.Drawing.Point(493, 9)
        Me.lblInsert.Name = "lblInsert"
        Me.lblInsert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblInsert.Size = New System.Drawing.Size(106, 15)
        Me.lblInsert.TabIndex = 37
        Me.lblInsert.Text = "F11"
        Me.lblInsert.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblInsert.Visible = False
        '
        'lblAddNew
        '
        Me.lblAddNew.BackColor = System.Drawing.Color.Transparent
        Me.lblAddNew.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblAddNew.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblAddNew.Location = New System.Drawing.Point(381, 9)
        Me.lblAddNew.Name = "lblAddNew"
        Me.lblAddNew.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblAddNew.Size = New System.Drawing.Size(106, 15)
        Me.lblAddNew.TabIndex = 36
        Me.lblAddNew.Text = "F10"
        Me.lblAddNew.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblAddNew.Visible = False
        '
        'PanelClient
        '
        Me.PanelClient.Controls.Add(Me.PanelInputClient)
        Me.PanelClient.Controls.Add(Me.grdTekiyou)
        Me.PanelClient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelClient.Location = New System.Drawing.Point(0, 0)
        Me.PanelClient.Name = "PanelClient"
        Me.PanelClient.Padding = New System.Windows.Forms.Padding(8, 8, 0, 0)
        Me.PanelClient.Size = New System.Drawing.Size(831, 460)
        Me.PanelClient.TabIndex = 32
        '
        'PanelInputClient
        '
        Me.PanelInputClient.Controls.Add(Me.Frame2)
        Me.PanelInputClient.Controls.Add(Me.Frame3)
        Me.PanelInputClient.Controls.Add(Me.Frame1)
        Me.PanelInputClient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelInputClient.Location = New System.Drawing.Point(408, 8)
        Me.PanelInputClient.Name = "PanelInputClient"
        Me.PanelInputClient.Padding = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.PanelInputClient.Size = New System.Drawing.Size(423, 452)
        Me.PanelInputClient.TabIndex = 20
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.txtName)
        Me.Frame2.Controls.Add(Me.txtKanaName)
        Me.Frame2.Controls.Add(Me.txtNo)
        Me.Frame2.Controls.Add(Me.Label7)
        Me.Frame2.Controls.Add(Me.lblName)
        Me.Frame2.Controls.Add(Me.lblKanaName)
        Me.Frame2.Controls.Add(Me.lblNo)
        Me.Frame2.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Frame2.Location = New System.Drawing.Point(8, 100)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(408, 110)
        Me.Frame2.TabIndex = 1
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "摘　要"
        '
        'txtName
        '
        Me.txtName.AcceptsReturn = True
        Me.txtName.BackColor = System.Drawing.SystemColors.Window
        Me.txtName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtName.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtName.Location = New System.Drawing.Point(102, 54)
        Me.txtName.MaxLength = 60
        Me.txtName.Name = "txtName"
        Me.txtName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtName.Size = New System.Drawing.Size(299, 20)
        Me.txtName.TabIndex = 0
        Me.txtName.Text = "１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０"
        '
        'txtKanaName
        '
        Me.txtKanaName.AcceptsReturn = True
        Me.txtKanaName.BackColor = System.Drawing.SystemColors.Window
        Me.txtKanaName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtKanaName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtKanaName.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtKanaName.Location = New System.Drawing.Point(102, 77)
        Me.txtKanaName.MaxLength = 2
        Me.txtKanaName.Name = "txtKanaName"
        Me.txtKanaName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtKanaName.Size = New System.Drawing.Size(35, 20)
        Me.txtKanaName.TabIndex = 1
        Me.txtKanaName.Text = "Text2"
        '
        'txtNo
        '
        Me.txtNo.AcceptsReturn = True
        Me.txtNo.BackColor = System.Drawing.SystemColors.Window
        Me.txtNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNo.Location = New System.Drawing.Point(286, 24)
        Me.txtNo.MaxLength = 0
        Me.txtNo.Name = "txtNo"
        Me.txtNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNo.Size = New System.Drawing.Size(56, 20)
        Me.txtNo.TabIndex = 2
        Me.txtNo.Text = "Text1"
        Me.txtNo.Visible = False
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.Color.ForestGreen
        Me.Label7.Location = New System.Drawing.Point(14, 24)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(370, 20)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "摘要の語句を登録します。"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblName
        '
        Me.lblName.BackColor = System.Drawing.Color.Transparent
        Me.lblName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblName.Location = New System.Drawing.Point(21, 54)
        Me.lblName.Name = "lblName"
        Me.lblName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblName.Size = New System.Drawing.Size(75, 20)
        Me.lblName.TabIndex = 16
        Me.lblName.Text = " 摘　要"
        Me.lblName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKanaName
        '
        Me.lblKanaName.BackColor = System.Drawing.Color.Transparent
        Me.lblKanaName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblKanaName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblKanaName.Location = New System.Drawing.Point(21, 77)
        Me.lblKanaName.Name = "lblKanaName"
        Me.lblKanaName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblKanaName.Size = New System.Drawing.Size(75, 20)
        Me.lblKanaName.TabIndex = 15
        Me.lblKanaName.Text = " カナ"
        Me.lblKanaName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNo
        '
        Me.lblNo.BackColor = System.Drawing.Color.Transparent
        Me.lblNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNo.Location = New System.Drawing.Point(195, 24)
        Me.lblNo.Name = "lblNo"
        Me.lblNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNo.Size = New System.Drawing.Size(47, 20)
        Me.lblNo.TabIndex = 14
        Me.lblNo.Text = " No."
        Me.lblNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblNo.Visible = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me._optKubun_1)
        Me.Frame3.Controls.Add(Me._optKubun_0)
        Me.Frame3.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Frame3.Location = New System.Drawing.Point(8, 9)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(408, 85)
        Me.Frame3.TabIndex = 0
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "ｻｰﾋﾞｽ区分"
        '
        '_optKubun_1
        '
        Me._optKubun_1.BackColor = System.Drawing.Color.Transparent
        Me._optKubun_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKubun_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKubun_1.Location = New System.Drawing.Point(24, 52)
        Me._optKubun_1.Name = "_optKubun_1"
        Me._optKubun_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKubun_1.Size = New System.Drawing.Size(218, 20)
        Me._optKubun_1.TabIndex = 20
        Me._optKubun_1.TabStop = True
        Me._optKubun_1.Text = "全てのｻｰﾋﾞｽ区分で使用"
        Me._optKubun_1.UseVisualStyleBackColor = False
        '
        '_optKubun_0
        '
        Me._optKubun_0.BackColor = System.Drawing.Color.Transparent
        Me._optKubun_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKubun_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKubun_0.Location = New System.Drawing.Point(24, 26)
        Me._optKubun_0.Name = "_optKubun_0"
        Me._optKubun_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKubun_0.Size = New System.Drawing.Size(358, 20)
        Me._optKubun_0.TabIndex = 19
        Me._optKubun_0.TabStop = True
        Me._optKubun_0.Text = "Option1"
        Me._optKubun_0.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.txtKamokuCode)
        Me.Frame1.Controls.Add(Me.comSearch)
        Me.Frame1.Controls.Add(Me.lblKamokuCode)
        Me.Frame1.Controls.Add(Me.lblKoteiCode)
        Me.Frame1.Controls.Add(Me.lblKamokuName)
        Me.Frame1.Controls.Add(Me.lblLabelKamokuName)
        Me.Frame1.Controls.Add(Me.Label6)
        Me.Frame1.ForeColor = System.Drawing.Color.Indigo
        Me.Frame1.Location = New System.Drawing.Point(8, 306)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(408, 120)
        Me.Frame1.TabIndex = 2
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "関連付け"
        '
        'txtKamokuCode
        '
        Me.txtKamokuCode.AcceptsReturn = True
        Me.txtKamokuCode.BackColor = System.Drawing.SystemColors.Window
        Me.txtKamokuCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtKamokuCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtKamokuCode.Location = New System.Drawing.Point(102, 58)
        Me.txtKamokuCode.MaxLength = 0
        Me.txtKamokuCode.Name = "txtKamokuCode"
        Me.txtKamokuCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtKamokuCode.Size = New System.Drawing.Size(56, 20)
        Me.txtKamokuCode.TabIndex = 2
        Me.txtKamokuCode.Tag = "TextBox"
        Me.txtKamokuCode.Text = "Text1"
        '
        'comSearch
        '
        Me.comSearch.BackColor = System.Drawing.SystemColors.Control
        Me.comSearch.Cursor = System.Windows.Forms.Cursors.Default
        Me.comSearch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comSearch.Location = New System.Drawing.Point(164, 56)
        Me.comSearch.Name = "comSearch"
        Me.comSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comSearch.Size = New System.Drawing.Size(78, 22)
        Me.comSearch.TabIndex = 8
        Me.comSearch.TabStop = False
        Me.comSearch.Text = "参照(F12)"
        Me.comSearch.UseVisualStyleBackColor = True
        '
        'lblKamokuCode
        '
        Me.lblKamokuCode.BackColor = System.Drawing.Color.Transparent
        Me.lblKamokuCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblKamokuCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblKamokuCode.Location = New System.Drawing.Point(21, 58)
        Me.lblKamokuCode.Name = "lblKamokuCode"
        Me.lblKamokuCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblKamokuCode.Size = New System.Drawing.Size(64, 20)
        Me.lblKamokuCode.TabIndex = 12
        Me.lblKamokuCode.Text = "対象科目"
        Me.lblKamokuCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKoteiCode
        '
        Me.lblKoteiCode.BackColor = System.Drawing.SystemColors.Control
        Me.lblKoteiCode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKoteiCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblKoteiCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblKoteiCode.Location = New System.Drawing.Point(318, 56)
        Me.lblKoteiCode.Name = "lblKoteiCode"
        Me.lblKoteiCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblKoteiCode.Size = New System.Drawing.Size(83, 22)
        Me.lblKoteiCode.TabIndex = 11
        Me.lblKoteiCode.Tag = "Label"
        Me.lblKoteiCode.Text = "lblKoteiCode"
        Me.lblKoteiCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblKoteiCode.Visible = False
        '
        'lblKamokuName
        '
        Me.lblKamokuName.BackColor = System.Drawing.SystemColors.Control
        Me.lblKamokuName.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblKamokuName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblKamokuName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblKamokuName.Location = New System.Drawing.Point(102, 85)
        Me.lblKamokuName.Name = "lblKamokuName"
        Me.lblKamokuName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblKamokuName.Size = New System.Drawing.Size(299, 22)
        Me.lblKamokuName.TabIndex = 10
        Me.lblKamokuName.Tag = "Label"
        Me.lblKamokuName.Text = "Label4"
        Me.lblKamokuName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblLabelKamokuName
        '
        Me.lblLabelKamokuName.BackColor = System.Drawing.Color.Transparent
        Me.lblLabelKamokuName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblLabelKamokuName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblLabelKamokuName.Location = New System.Drawing.Point(21, 85)
        Me.lblLabelKamokuName.Name = "lblLabelKamokuName"
        Me.lblLabelKamokuName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblLabelKamokuName.Size = New System.Drawing.Size(75, 22)
        Me.lblLabelKamokuName.TabIndex = 9
        Me.lblLabelKamokuName.Text = "対象科目名"
        Me.lblLabelKamokuName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.Color.ForestGreen
        Me.Label6.Location = New System.Drawing.Point(14, 24)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(370, 20)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "特定の科目の時のみに使用する場合の科目名を指定します。"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grdTekiyou
        '
        Me.grdTekiyou.AllowUserToAddRows = False
        Me.grdTekiyou.AllowUserToDeleteRows = False
        Me.grdTekiyou.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.DarkBlue
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdTekiyou.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.grdTekiyou.ColumnHeadersHeight = 20
        Me.grdTekiyou.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdTekiyou.Dock = System.Windows.Forms.DockStyle.Left
        Me.grdTekiyou.Location = New System.Drawing.Point(8, 8)
        Me.grdTekiyou.MultiSelect = False
        Me.grdTekiyou.Name = "grdTekiyou"
        Me.grdTekiyou.ReadOnly = True
        Me.grdTekiyou.RowHeadersVisible = False
        Me.grdTekiyou.RowTemplate.Height = 21
        Me.grdTekiyou.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdTekiyou.Size = New System.Drawing.Size(400, 452)
        Me.grdTekiyou.TabIndex = 19
        '
        'PanelStatus
        '
        Me.PanelStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelStatus.Controls.Add(Me.ProgressBar1)
        Me.PanelStatus.Controls.Add(Me.lblNowCalcu)
        Me.PanelStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelStatus.Location = New System.Drawing.Point(0, 520)
        Me.PanelStatus.Name = "PanelStatus"
        Me.PanelStatus.Size = New System.Drawing.Size(831, 20)
        Me.PanelStatus.TabIndex = 33
        '
        'ProgressBar1
        '
        Me.ProgressBar1.BackColor = System.Drawing.SystemColors.Control
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProgressBar1.Location = New System.Drawing.Point(420, 0)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(407, 16)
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
        Me.lblNowCalcu.Size = New System.Drawing.Size(420, 16)
        Me.lblNowCalcu.TabIndex = 7
        Me.lblNowCalcu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmIpt_OutLine_Ent
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(831, 540)
        Me.Controls.Add(Me.PanelClient)
        Me.Controls.Add(Me.PanelBottun)
        Me.Controls.Add(Me.PanelStatus)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIpt_OutLine_Ent"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "摘要辞書登録"
        Me.PanelBottun.ResumeLayout(False)
        Me.PanelClient.ResumeLayout(False)
        Me.PanelInputClient.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.Frame3.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        CType(Me.grdTekiyou, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelStatus.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents grdTekiyou As System.Windows.Forms.DataGridView
    Private WithEvents PanelBottun As System.Windows.Forms.Panel
    Private WithEvents comCancel As System.Windows.Forms.Button
    Private WithEvents comAddNew As System.Windows.Forms.Button
    Private WithEvents comClose As System.Windows.Forms.Button
    Private WithEvents comInsert As System.Windows.Forms.Button
    Private WithEvents comDelete As System.Windows.Forms.Button
    Private WithEvents comPrint As System.Windows.Forms.Button
    Private WithEvents lblDelete As System.Windows.Forms.Label
    Private WithEvents lblCancel As System.Windows.Forms.Label
    Private WithEvents lblInsert As System.Windows.Forms.Label
    Private WithEvents lblAddNew As System.Windows.Forms.Label
    Private WithEvents PanelClient As System.Windows.Forms.Panel
    Private WithEvents PanelInputClient As System.Windows.Forms.Panel
    Private WithEvents Frame2 As System.Windows.Forms.GroupBox
    Private WithEvents txtName As System.Windows.Forms.TextBox
    Private WithEvents txtKanaName As System.Windows.Forms.TextBox
    Private WithEvents txtNo As System.Windows.Forms.TextBox
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents lblName As System.Windows.Forms.Label
    Private WithEvents lblKanaName As System.Windows.Forms.Label
    Private WithEvents lblNo As System.Windows.Forms.Label
    Private WithEvents Frame3 As System.Windows.Forms.GroupBox
    Private WithEvents _optKubun_1 As System.Windows.Forms.RadioButton
    Private WithEvents _optKubun_0 As System.Windows.Forms.RadioButton
    Private WithEvents Frame1 As System.Windows.Forms.GroupBox
    Private WithEvents txtKamokuCode As System.Windows.Forms.TextBox
    Private WithEvents comSearch As System.Windows.Forms.Button
    Private WithEvents lblKamokuCode As System.Windows.Forms.Label
    Private WithEvents lblKoteiCode As System.Windows.Forms.Label
    Private WithEvents lblKamokuName As System.Windows.Forms.Label
    Private WithEvents lblLabelKamokuName As System.Windows.Forms.Label
    Private WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PanelStatus As System.Windows.Forms.Panel
    Public WithEvents lblNowCalcu As System.Windows.Forms.Label
    Public WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
#End Region 
End Class
