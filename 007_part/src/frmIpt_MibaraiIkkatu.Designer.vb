Partial Class frmIpt_MibaraiIkkatu
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIpt_MibaraiIkkatu))
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.PanelStatus = New System.Windows.Forms.Panel()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblNowCalcu = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.comCopy = New System.Windows.Forms.Button()
        Me.comPrint = New System.Windows.Forms.Button()
        Me.comNewMiharai = New System.Windows.Forms.Button()
        Me.comKamokuSearch = New System.Windows.Forms.Button()
        Me.comInsertRow = New System.Windows.Forms.Button()
        Me.comDeleteRow = New System.Windows.Forms.Button()
        Me.comEntry = New System.Windows.Forms.Button()
        Me.comClose = New System.Windows.Forms.Button()
        Me.comShiharaiShokoPrint = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PanelKingaku = New System.Windows.Forms.Panel()
        Me.PanelKingaku_3 = New System.Windows.Forms.Panel()
        Me.lblTotalC = New System.Windows.Forms.Label()
        Me.lblTotalPriceC = New System.Windows.Forms.Label()
        Me.PanelKingaku_2 = New System.Windows.Forms.Panel()
        Me.lblTotalB = New System.Windows.Forms.Label()
        Me.lblTotalPriceB = New System.Windows.Forms.Label()
        Me.PanelKingaku_1 = New System.Windows.Forms.Panel()
        Me.lblTotalA = New System.Windows.Forms.Label()
        Me.lblTotalPriceA = New System.Windows.Forms.Label()
        Me.LabelKingakuTitle = New System.Windows.Forms.Label()
        Me.DenpyoComment = New System.Windows.Forms.GroupBox()
        Me.Gatubun = New System.Windows.Forms.Label()
        Me.txtCmt = New System.Windows.Forms.TextBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.LabelUseAccount = New System.Windows.Forms.Label()
        Me.cmbOprtMonth = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.LabelStatus = New System.Windows.Forms.Label()
        Me.PanelClient = New System.Windows.Forms.Panel()
        Me.dgMibaraiIkkatu = New 社福財務.DataGridViewEx()
        Me.NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GyoshaCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GyoshaName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.KeiriKubun = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.KamokuCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.KamokuName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Kingaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Tekiyo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewComboBoxColumn1 = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PanelStatus.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.PanelKingaku.SuspendLayout()
        Me.PanelKingaku_3.SuspendLayout()
        Me.PanelKingaku_2.SuspendLayout()
        Me.PanelKingaku_1.SuspendLayout()
        Me.DenpyoComment.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.PanelClient.SuspendLayout()
        CType(Me.dgMibaraiIkkatu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PanelStatus
        '
        Me.PanelStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelStatus.Controls.Add(Me.ProgressBar1)
        Me.PanelStatus.Controls.Add(Me.lblNowCalcu)
        Me.PanelStatus.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelStatus.Location = New System.Drawing.Point(0, 626)
        Me.PanelStatus.Name = "PanelStatus"
        Me.PanelStatus.Size = New System.Drawing.Size(966, 20)
        Me.PanelStatus.TabIndex = 156
        '
        'ProgressBar1
        '
        Me.ProgressBar1.BackColor = System.Drawing.SystemColors.Control
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProgressBar1.Location = New System.Drawing.Point(420, 0)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(542, 16)
        Me.ProgressBar1.TabIndex = 9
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
        Me.lblNowCalcu.TabIndex = 8
        Me.lblNowCalcu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.comCopy)
        Me.Panel1.Controls.Add(Me.comPrint)
        Me.Panel1.Controls.Add(Me.comNewMiharai)
        Me.Panel1.Controls.Add(Me.comKamokuSearch)
        Me.Panel1.Controls.Add(Me.comInsertRow)
        Me.Panel1.Controls.Add(Me.comDeleteRow)
        Me.Panel1.Controls.Add(Me.comEntry)
        Me.Panel1.Controls.Add(Me.comClose)
        Me.Panel1.Controls.Add(Me.comShiharaiShokoPrint)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 566)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(966, 60)
        Me.Panel1.TabIndex = 158
        '
        'comCopy
        '
        Me.comCopy.BackColor = System.Drawing.SystemColors.Control
        Me.comCopy.Cursor = System.Windows.Forms.Cursors.Default
        Me.comCopy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comCopy.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comCopy.Location = New System.Drawing.Point(642, 8)
        Me.comCopy.Name = "comCopy"
        Me.comCopy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comCopy.Size = New System.Drawing.Size(99, 42)
        Me.comCopy.TabIndex = 163
        Me.comCopy.TabStop = False
        Me.comCopy.Text = "コ ピ ー"
        Me.comCopy.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comCopy.UseVisualStyleBackColor = True
        '
        'comPrint
        '
        Me.comPrint.BackColor = System.Drawing.SystemColors.Control
        Me.comPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.comPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comPrint.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comPrint.Location = New System.Drawing.Point(117, 8)
        Me.comPrint.Name = "comPrint"
        Me.comPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comPrint.Size = New System.Drawing.Size(99, 42)
        Me.comPrint.TabIndex = 162
        Me.comPrint.TabStop = False
        Me.comPrint.Text = "科目絞込印刷"
        Me.comPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comPrint.UseVisualStyleBackColor = True
        '
        'comNewMiharai
        '
        Me.comNewMiharai.BackColor = System.Drawing.SystemColors.Control
        Me.comNewMiharai.Cursor = System.Windows.Forms.Cursors.Default
        Me.comNewMiharai.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comNewMiharai.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comNewMiharai.Location = New System.Drawing.Point(537, 8)
        Me.comNewMiharai.Name = "comNewMiharai"
        Me.comNewMiharai.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comNewMiharai.Size = New System.Drawing.Size(99, 42)
        Me.comNewMiharai.TabIndex = 161
        Me.comNewMiharai.TabStop = False
        Me.comNewMiharai.Text = "初 期 化"
        Me.comNewMiharai.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comNewMiharai.UseVisualStyleBackColor = True
        '
        'comKamokuSearch
        '
        Me.comKamokuSearch.BackColor = System.Drawing.SystemColors.Control
        Me.comKamokuSearch.Cursor = System.Windows.Forms.Cursors.Default
        Me.comKamokuSearch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comKamokuSearch.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comKamokuSearch.Location = New System.Drawing.Point(432, 8)
        Me.comKamokuSearch.Name = "comKamokuSearch"
        Me.comKamokuSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comKamokuSearch.Size = New System.Drawing.Size(99, 42)
        Me.comKamokuSearch.TabIndex = 160
        Me.comKamokuSearch.Text = "検 索 科 目"
        Me.comKamokuSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comKamokuSearch.UseVisualStyleBackColor = True
        '
        'comInsertRow
        '
        Me.comInsertRow.BackColor = System.Drawing.SystemColors.Control
        Me.comInsertRow.Cursor = System.Windows.Forms.Cursors.Default
        Me.comInsertRow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comInsertRow.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comInsertRow.Location = New System.Drawing.Point(327, 8)
        Me.comInsertRow.Name = "comInsertRow"
        Me.comInsertRow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comInsertRow.Size = New System.Drawing.Size(99, 42)
        Me.comInsertRow.TabIndex = 159
        Me.comInsertRow.Text = "行 挿 入"
        Me.comInsertRow.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comInsertRow.UseVisualStyleBackColor = True
        '
        'comDeleteRow
        '
        Me.comDeleteRow.BackColor = System.Drawing.SystemColors.Control
        Me.comDeleteRow.Cursor = System.Windows.Forms.Cursors.Default
        Me.comDeleteRow.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comDeleteRow.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comDeleteRow.Location = New System.Drawing.Point(222, 8)
        Me.comDeleteRow.Name = "comDeleteRow"
        Me.comDeleteRow.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comDeleteRow.Size = New System.Drawing.Size(99, 42)
        Me.comDeleteRow.TabIndex = 158
        Me.comDeleteRow.TabStop = False
        Me.comDeleteRow.Text = "行 削 除"
        Me.comDeleteRow.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comDeleteRow.UseVisualStyleBackColor = True
        '
        'comEntry
        '
        Me.comEntry.BackColor = System.Drawing.SystemColors.Control
        Me.comEntry.Cursor = System.Windows.Forms.Cursors.Default
        Me.comEntry.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comEntry.Image = CType(resources.GetObject("comEntry.Image"), System.Drawing.Image)
        Me.comEntry.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comEntry.Location = New System.Drawing.Point(750, 8)
        Me.comEntry.Name = "comEntry"
        Me.comEntry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comEntry.Size = New System.Drawing.Size(99, 42)
        Me.comEntry.TabIndex = 157
        Me.comEntry.Text = "登   録"
        Me.comEntry.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comEntry.UseVisualStyleBackColor = True
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(855, 8)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(99, 42)
        Me.comClose.TabIndex = 156
        Me.comClose.TabStop = False
        Me.comClose.Text = "閉じる"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = True
        '
        'comShiharaiShokoPrint
        '
        Me.comShiharaiShokoPrint.BackColor = System.Drawing.SystemColors.Control
        Me.comShiharaiShokoPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.comShiharaiShokoPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comShiharaiShokoPrint.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comShiharaiShokoPrint.Location = New System.Drawing.Point(12, 8)
        Me.comShiharaiShokoPrint.Name = "comShiharaiShokoPrint"
        Me.comShiharaiShokoPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comShiharaiShokoPrint.Size = New System.Drawing.Size(99, 42)
        Me.comShiharaiShokoPrint.TabIndex = 164
        Me.comShiharaiShokoPrint.TabStop = False
        Me.comShiharaiShokoPrint.Text = "支払証拠印刷"
        Me.comShiharaiShokoPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comShiharaiShokoPrint.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.Panel4)
        Me.Panel2.Controls.Add(Me.PanelKingaku)
        Me.Panel2.Controls.Add(Me.DenpyoComment)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 512)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(966, 54)
        Me.Panel2.TabIndex = 159
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.Label3)
        Me.Panel4.Controls.Add(Me.Label2)
        Me.Panel4.Location = New System.Drawing.Point(248, 12)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(254, 32)
        Me.Panel4.TabIndex = 164
        '
        'Label3
        '
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.ForeColor = System.Drawing.Color.MediumBlue
        Me.Label3.Location = New System.Drawing.Point(0, 16)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(254, 16)
        Me.Label3.TabIndex = 166
        Me.Label3.Text = "登録する事はできません。"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label2.ForeColor = System.Drawing.Color.MediumBlue
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(254, 16)
        Me.Label2.TabIndex = 165
        Me.Label2.Text = "未払業者合計額がマイナスの場合は"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelKingaku
        '
        Me.PanelKingaku.Controls.Add(Me.PanelKingaku_3)
        Me.PanelKingaku.Controls.Add(Me.PanelKingaku_2)
        Me.PanelKingaku.Controls.Add(Me.PanelKingaku_1)
        Me.PanelKingaku.Controls.Add(Me.LabelKingakuTitle)
        Me.PanelKingaku.Location = New System.Drawing.Point(522, 8)
        Me.PanelKingaku.Name = "PanelKingaku"
        Me.PanelKingaku.Size = New System.Drawing.Size(432, 44)
        Me.PanelKingaku.TabIndex = 163
        '
        'PanelKingaku_3
        '
        Me.PanelKingaku_3.Controls.Add(Me.lblTotalC)
        Me.PanelKingaku_3.Controls.Add(Me.lblTotalPriceC)
        Me.PanelKingaku_3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelKingaku_3.Location = New System.Drawing.Point(300, 0)
        Me.PanelKingaku_3.Name = "PanelKingaku_3"
        Me.PanelKingaku_3.Size = New System.Drawing.Size(132, 44)
        Me.PanelKingaku_3.TabIndex = 166
        '
        'lblTotalC
        '
        Me.lblTotalC.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblTotalC.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTotalC.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTotalC.Location = New System.Drawing.Point(0, 22)
        Me.lblTotalC.Name = "lblTotalC"
        Me.lblTotalC.Size = New System.Drawing.Size(132, 22)
        Me.lblTotalC.TabIndex = 162
        Me.lblTotalC.Text = "0"
        Me.lblTotalC.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotalPriceC
        '
        Me.lblTotalPriceC.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblTotalPriceC.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTotalPriceC.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTotalPriceC.Location = New System.Drawing.Point(0, 0)
        Me.lblTotalPriceC.Name = "lblTotalPriceC"
        Me.lblTotalPriceC.Size = New System.Drawing.Size(132, 22)
        Me.lblTotalPriceC.TabIndex = 161
        Me.lblTotalPriceC.Text = "合計"
        Me.lblTotalPriceC.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelKingaku_2
        '
        Me.PanelKingaku_2.Controls.Add(Me.lblTotalB)
        Me.PanelKingaku_2.Controls.Add(Me.lblTotalPriceB)
        Me.PanelKingaku_2.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelKingaku_2.Location = New System.Drawing.Point(168, 0)
        Me.PanelKingaku_2.Name = "PanelKingaku_2"
        Me.PanelKingaku_2.Size = New System.Drawing.Size(132, 44)
        Me.PanelKingaku_2.TabIndex = 165
        '
        'lblTotalB
        '
        Me.lblTotalB.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblTotalB.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTotalB.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTotalB.Location = New System.Drawing.Point(0, 22)
        Me.lblTotalB.Name = "lblTotalB"
        Me.lblTotalB.Size = New System.Drawing.Size(132, 22)
        Me.lblTotalB.TabIndex = 152
        Me.lblTotalB.Text = "0"
        Me.lblTotalB.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotalPriceB
        '
        Me.lblTotalPriceB.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblTotalPriceB.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTotalPriceB.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTotalPriceB.Location = New System.Drawing.Point(0, 0)
        Me.lblTotalPriceB.Name = "lblTotalPriceB"
        Me.lblTotalPriceB.Size = New System.Drawing.Size(132, 22)
        Me.lblTotalPriceB.TabIndex = 148
        Me.lblTotalPriceB.Text = "特養以外"
        Me.lblTotalPriceB.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelKingaku_1
        '
        Me.PanelKingaku_1.Controls.Add(Me.lblTotalA)
        Me.PanelKingaku_1.Controls.Add(Me.lblTotalPriceA)
        Me.PanelKingaku_1.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelKingaku_1.Location = New System.Drawing.Point(36, 0)
        Me.PanelKingaku_1.Name = "PanelKingaku_1"
        Me.PanelKingaku_1.Size = New System.Drawing.Size(132, 44)
        Me.PanelKingaku_1.TabIndex = 164
        '
        'lblTotalA
        '
        Me.lblTotalA.BackColor = System.Drawing.Color.WhiteSmoke
        Me.lblTotalA.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTotalA.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTotalA.Location = New System.Drawing.Point(0, 22)
        Me.lblTotalA.Name = "lblTotalA"
        Me.lblTotalA.Size = New System.Drawing.Size(132, 22)
        Me.lblTotalA.TabIndex = 151
        Me.lblTotalA.Text = "0"
        Me.lblTotalA.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotalPriceA
        '
        Me.lblTotalPriceA.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblTotalPriceA.Dock = System.Windows.Forms.DockStyle.Top
        Me.lblTotalPriceA.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTotalPriceA.Location = New System.Drawing.Point(0, 0)
        Me.lblTotalPriceA.Name = "lblTotalPriceA"
        Me.lblTotalPriceA.Size = New System.Drawing.Size(132, 22)
        Me.lblTotalPriceA.TabIndex = 147
        Me.lblTotalPriceA.Text = "特養"
        Me.lblTotalPriceA.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LabelKingakuTitle
        '
        Me.LabelKingakuTitle.Dock = System.Windows.Forms.DockStyle.Left
        Me.LabelKingakuTitle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelKingakuTitle.Location = New System.Drawing.Point(0, 0)
        Me.LabelKingakuTitle.Name = "LabelKingakuTitle"
        Me.LabelKingakuTitle.Size = New System.Drawing.Size(36, 44)
        Me.LabelKingakuTitle.TabIndex = 163
        Me.LabelKingakuTitle.Text = "支払金額"
        Me.LabelKingakuTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'DenpyoComment
        '
        Me.DenpyoComment.Controls.Add(Me.Gatubun)
        Me.DenpyoComment.Controls.Add(Me.txtCmt)
        Me.DenpyoComment.Location = New System.Drawing.Point(12, 3)
        Me.DenpyoComment.Name = "DenpyoComment"
        Me.DenpyoComment.Size = New System.Drawing.Size(230, 45)
        Me.DenpyoComment.TabIndex = 159
        Me.DenpyoComment.TabStop = False
        '
        'Gatubun
        '
        Me.Gatubun.Location = New System.Drawing.Point(121, 15)
        Me.Gatubun.Name = "Gatubun"
        Me.Gatubun.Size = New System.Drawing.Size(103, 23)
        Me.Gatubun.TabIndex = 1
        Me.Gatubun.Text = "月分一括支払処理"
        Me.Gatubun.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCmt
        '
        Me.txtCmt.Location = New System.Drawing.Point(15, 15)
        Me.txtCmt.Name = "txtCmt"
        Me.txtCmt.Size = New System.Drawing.Size(100, 19)
        Me.txtCmt.TabIndex = 0
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.LabelUseAccount)
        Me.Panel3.Controls.Add(Me.cmbOprtMonth)
        Me.Panel3.Controls.Add(Me.Label1)
        Me.Panel3.Controls.Add(Me.LabelStatus)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Padding = New System.Windows.Forms.Padding(12, 2, 0, 2)
        Me.Panel3.Size = New System.Drawing.Size(966, 24)
        Me.Panel3.TabIndex = 160
        '
        'LabelUseAccount
        '
        Me.LabelUseAccount.BackColor = System.Drawing.Color.DarkRed
        Me.LabelUseAccount.ForeColor = System.Drawing.Color.White
        Me.LabelUseAccount.Location = New System.Drawing.Point(318, 2)
        Me.LabelUseAccount.Name = "LabelUseAccount"
        Me.LabelUseAccount.Size = New System.Drawing.Size(123, 20)
        Me.LabelUseAccount.TabIndex = 240
        Me.LabelUseAccount.Text = "他の端末で使用中"
        Me.LabelUseAccount.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbOprtMonth
        '
        Me.cmbOprtMonth.Dock = System.Windows.Forms.DockStyle.Left
        Me.cmbOprtMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOprtMonth.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbOprtMonth.FormattingEnabled = True
        Me.cmbOprtMonth.ItemHeight = 12
        Me.cmbOprtMonth.Location = New System.Drawing.Point(194, 2)
        Me.cmbOprtMonth.Name = "cmbOprtMonth"
        Me.cmbOprtMonth.Size = New System.Drawing.Size(105, 20)
        Me.cmbOprtMonth.TabIndex = 3
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.Location = New System.Drawing.Point(124, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 20)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "処理年月"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'LabelStatus
        '
        Me.LabelStatus.BackColor = System.Drawing.Color.ForestGreen
        Me.LabelStatus.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.LabelStatus.Dock = System.Windows.Forms.DockStyle.Left
        Me.LabelStatus.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelStatus.ForeColor = System.Drawing.Color.White
        Me.LabelStatus.Location = New System.Drawing.Point(12, 2)
        Me.LabelStatus.Name = "LabelStatus"
        Me.LabelStatus.Size = New System.Drawing.Size(112, 20)
        Me.LabelStatus.TabIndex = 0
        Me.LabelStatus.Text = "Label1"
        Me.LabelStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelClient
        '
        Me.PanelClient.Controls.Add(Me.dgMibaraiIkkatu)
        Me.PanelClient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelClient.Location = New System.Drawing.Point(0, 24)
        Me.PanelClient.Name = "PanelClient"
        Me.PanelClient.Padding = New System.Windows.Forms.Padding(12, 0, 12, 0)
        Me.PanelClient.Size = New System.Drawing.Size(966, 488)
        Me.PanelClient.TabIndex = 161
        '
        'dgMibaraiIkkatu
        '
        Me.dgMibaraiIkkatu.AllowUserToAddRows = False
        Me.dgMibaraiIkkatu.AllowUserToResizeRows = False
        Me.dgMibaraiIkkatu.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgMibaraiIkkatu.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.NO, Me.GyoshaCode, Me.GyoshaName, Me.KeiriKubun, Me.KamokuCode, Me.KamokuName, Me.Kingaku, Me.Tekiyo})
        Me.dgMibaraiIkkatu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgMibaraiIkkatu.EditMode = System.Windows.Forms.DataGridViewEditMode.EditOnEnter
        Me.dgMibaraiIkkatu.EnableHeadersVisualStyles = False
        Me.dgMibaraiIkkatu.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.dgMibaraiIkkatu.Location = New System.Drawing.Point(12, 0)
        Me.dgMibaraiIkkatu.MultiSelect = False
        Me.dgMibaraiIkkatu.Name = "dgMibaraiIkkatu"
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle18.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle18.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle18.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgMibaraiIkkatu.RowHeadersDefaultCellStyle = DataGridViewCellStyle18
        Me.dgMibaraiIkkatu.RowHeadersWidth = 50
        Me.dgMibaraiIkkatu.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgMibaraiIkkatu.RowTemplate.Height = 21
        Me.dgMibaraiIkkatu.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgMibaraiIkkatu.Size = New System.Drawing.Size(942, 488)
        Me.dgMibaraiIkkatu.TabIndex = 0
        '
        'NO
        '
        Me.NO.HeaderText = "NO"
        Me.NO.Name = "NO"
        Me.NO.Visible = False
        Me.NO.Width = 70
        '
        'GyoshaCode
        '
        Me.GyoshaCode.HeaderText = "業者ｺｰﾄﾞ"
        Me.GyoshaCode.MaxInputLength = 4
        Me.GyoshaCode.Name = "GyoshaCode"
        Me.GyoshaCode.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GyoshaCode.Width = 60
        '
        'GyoshaName
        '
        Me.GyoshaName.HeaderText = "業者名"
        Me.GyoshaName.Name = "GyoshaName"
        Me.GyoshaName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.GyoshaName.Width = 150
        '
        'KeiriKubun
        '
        Me.KeiriKubun.HeaderText = "サービス区分"
        Me.KeiriKubun.MaxDropDownItems = 50
        Me.KeiriKubun.Name = "KeiriKubun"
        Me.KeiriKubun.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.KeiriKubun.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.KeiriKubun.Width = 150
        '
        'KamokuCode
        '
        Me.KamokuCode.HeaderText = "科目ｺｰﾄﾞ"
        Me.KamokuCode.MaxInputLength = 4
        Me.KamokuCode.Name = "KamokuCode"
        Me.KamokuCode.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.KamokuCode.Width = 60
        '
        'KamokuName
        '
        Me.KamokuName.HeaderText = "科目名"
        Me.KamokuName.Name = "KamokuName"
        Me.KamokuName.Width = 150
        '
        'Kingaku
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "#,##0"
        DataGridViewCellStyle2.NullValue = "0"
        Me.Kingaku.DefaultCellStyle = DataGridViewCellStyle2
        Me.Kingaku.HeaderText = "金額"
        Me.Kingaku.Name = "Kingaku"
        Me.Kingaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Tekiyo
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        Me.Tekiyo.DefaultCellStyle = DataGridViewCellStyle3
        Me.Tekiyo.HeaderText = "摘要"
        Me.Tekiyo.MaxInputLength = 40
        Me.Tekiyo.Name = "Tekiyo"
        Me.Tekiyo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Tekiyo.Width = 200
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "NO"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.Width = 70
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "コード"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DataGridViewTextBoxColumn2.Width = 70
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "業者名"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'DataGridViewComboBoxColumn1
        '
        DataGridViewCellStyle4.NullValue = Nothing
        Me.DataGridViewComboBoxColumn1.DefaultCellStyle = DataGridViewCellStyle4
        Me.DataGridViewComboBoxColumn1.HeaderText = "税区分"
        Me.DataGridViewComboBoxColumn1.MaxDropDownItems = 50
        Me.DataGridViewComboBoxColumn1.Name = "DataGridViewComboBoxColumn1"
        Me.DataGridViewComboBoxColumn1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewComboBoxColumn1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.DataGridViewComboBoxColumn1.Width = 300
        '
        'DataGridViewTextBoxColumn4
        '
        Me.DataGridViewTextBoxColumn4.HeaderText = "コード"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn4.Width = 70
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "科目名"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        '
        'DataGridViewTextBoxColumn6
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "#,##0"
        DataGridViewCellStyle5.NullValue = "0"
        Me.DataGridViewTextBoxColumn6.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewTextBoxColumn6.HeaderText = "金額"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        '
        'DataGridViewTextBoxColumn7
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopLeft
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DataGridViewTextBoxColumn7.DefaultCellStyle = DataGridViewCellStyle6
        Me.DataGridViewTextBoxColumn7.HeaderText = "摘要"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        '
        'frmIpt_MibaraiIkkatu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(966, 646)
        Me.Controls.Add(Me.PanelClient)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PanelStatus)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimumSize = New System.Drawing.Size(972, 670)
        Me.Name = "frmIpt_MibaraiIkkatu"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "月次一括未払入力表"
        Me.PanelStatus.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.PanelKingaku.ResumeLayout(False)
        Me.PanelKingaku_3.ResumeLayout(False)
        Me.PanelKingaku_2.ResumeLayout(False)
        Me.PanelKingaku_1.ResumeLayout(False)
        Me.DenpyoComment.ResumeLayout(False)
        Me.DenpyoComment.PerformLayout()
        Me.Panel3.ResumeLayout(False)
        Me.PanelClient.ResumeLayout(False)
        CType(Me.dgMibaraiIkkatu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
End Class
