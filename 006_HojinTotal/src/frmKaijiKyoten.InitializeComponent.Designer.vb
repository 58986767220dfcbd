Partial Class frmKaijiKyoten
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナーで生成されたコード "

    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更してください。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.components = New System.ComponentModel.Container
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKaijiKyoten))
		Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.cmbGroupName = New System.Windows.Forms.ComboBox
        Me._Label1_0 = New System.Windows.Forms.Label
        Me._Label1_1 = New System.Windows.Forms.Label
        Me.TopPanel = New System.Windows.Forms.Panel
        Me.PanelEdit = New System.Windows.Forms.Panel
        Me.FrameTop = New System.Windows.Forms.GroupBox
        Me.ComboBoxKaijiBunrui = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.LabelJigyopuServiceName = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtColTitle1 = New System.Windows.Forms.TextBox
        Me.txtColTitle2 = New System.Windows.Forms.TextBox
        Me.PanelTopButton = New System.Windows.Forms.Panel
        Me.btnMoveRiht = New System.Windows.Forms.Button
        Me.btnMoveLeft = New System.Windows.Forms.Button
        Me.MIddlePanel = New System.Windows.Forms.Panel
        Me.EditGrid = New System.Windows.Forms.DataGridView
        Me.BottomPanel = New System.Windows.Forms.Panel
        Me.PanelSyuukei = New System.Windows.Forms.Panel
        Me.TreeView1 = New System.Windows.Forms.TreeView
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.btnAllOpen = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.PanelButton = New System.Windows.Forms.Panel
        Me.groupMainBotton = New System.Windows.Forms.GroupBox
        Me.btnSpaceIns = New System.Windows.Forms.Button
        Me.btnVotesCopy = New System.Windows.Forms.Button
        Me.btnKeiriIns = New System.Windows.Forms.Button
        Me.btnItemDelete = New System.Windows.Forms.Button
        Me.btnPrint = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnVotesIns = New System.Windows.Forms.Button
        Me.btnVotesDelete = New System.Windows.Forms.Button
        Me.btnVotesEdit = New System.Windows.Forms.Button
        Me.Splitter2 = New System.Windows.Forms.Splitter
        Me.PanelSyukeiList = New System.Windows.Forms.Panel
        Me.GroupGrid = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewImageColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.PanelSyukeiTitle = New System.Windows.Forms.Panel
        Me.TextBoxSearch = New System.Windows.Forms.TextBox
        Me.ButtonSearch = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Splitter1 = New System.Windows.Forms.Splitter
        Me.PanelBottomSplitter = New System.Windows.Forms.Panel
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.ErrorProvider1 = New System.Windows.Forms.ErrorProvider(Me.components)
        Me.TopPanel.SuspendLayout()
        Me.PanelEdit.SuspendLayout()
        Me.FrameTop.SuspendLayout()
        Me.PanelTopButton.SuspendLayout()
        Me.MIddlePanel.SuspendLayout()
        CType(Me.EditGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.BottomPanel.SuspendLayout()
        Me.PanelSyuukei.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelButton.SuspendLayout()
        Me.groupMainBotton.SuspendLayout()
        Me.PanelSyukeiList.SuspendLayout()
        CType(Me.GroupGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelSyukeiTitle.SuspendLayout()
        Me.PanelBottomSplitter.SuspendLayout()
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageList1.Images.SetKeyName(0, "")
        Me.ImageList1.Images.SetKeyName(1, "sum.ico")
        '
        'cmbGroupName
        '
        Me.cmbGroupName.BackColor = System.Drawing.SystemColors.Window
        Me.cmbGroupName.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbGroupName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.Simple
        Me.cmbGroupName.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbGroupName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbGroupName.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.cmbGroupName.Location = New System.Drawing.Point(116, 18)
        Me.cmbGroupName.MaxLength = 80
        Me.cmbGroupName.Name = "cmbGroupName"
        Me.cmbGroupName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbGroupName.Size = New System.Drawing.Size(502, 21)
        Me.cmbGroupName.TabIndex = 0
        Me.cmbGroupName.Text = "０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９"
        '
        '_Label1_0
        '
        Me._Label1_0.AutoSize = True
        Me._Label1_0.BackColor = System.Drawing.Color.Transparent
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.ForeColor = System.Drawing.Color.OrangeRed
        Me._Label1_0.Location = New System.Drawing.Point(69, 21)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(41, 12)
        Me._Label1_0.TabIndex = 32
        Me._Label1_0.Text = "拠点名"
        Me._Label1_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_Label1_1
        '
        Me._Label1_1.AutoSize = True
        Me._Label1_1.BackColor = System.Drawing.Color.Transparent
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.ForeColor = System.Drawing.Color.RoyalBlue
        Me._Label1_1.Location = New System.Drawing.Point(33, 46)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(77, 12)
        Me._Label1_1.TabIndex = 31
        Me._Label1_1.Text = "項目タイトル"
        Me._Label1_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TopPanel
        '
        Me.TopPanel.BackColor = System.Drawing.Color.LightYellow
        Me.TopPanel.Controls.Add(Me.PanelEdit)
        Me.TopPanel.Controls.Add(Me.PanelTopButton)
        Me.TopPanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.TopPanel.Location = New System.Drawing.Point(0, 0)
        Me.TopPanel.Name = "TopPanel"
        Me.TopPanel.Size = New System.Drawing.Size(1124, 106)
        Me.TopPanel.TabIndex = 29
        '
        'PanelEdit
        '
        Me.PanelEdit.BackColor = System.Drawing.Color.Honeydew
        Me.PanelEdit.Controls.Add(Me.FrameTop)
        Me.PanelEdit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelEdit.Location = New System.Drawing.Point(0, 0)
        Me.PanelEdit.Name = "PanelEdit"
        Me.PanelEdit.Padding = New System.Windows.Forms.Padding(8, 4, 8, 8)
        Me.PanelEdit.Size = New System.Drawing.Size(929, 106)
        Me.PanelEdit.TabIndex = 31
        '
        'FrameTop
        '
        Me.FrameTop.BackColor = System.Drawing.Color.Transparent
        Me.FrameTop.Controls.Add(Me.ComboBoxKaijiBunrui)
        Me.FrameTop.Controls.Add(Me.Label4)
        Me.FrameTop.Controls.Add(Me.LabelJigyopuServiceName)
        Me.FrameTop.Controls.Add(Me.Label1)
        Me.FrameTop.Controls.Add(Me.cmbGroupName)
        Me.FrameTop.Controls.Add(Me.txtColTitle1)
        Me.FrameTop.Controls.Add(Me.txtColTitle2)
        Me.FrameTop.Controls.Add(Me._Label1_0)
        Me.FrameTop.Controls.Add(Me._Label1_1)
        Me.FrameTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.FrameTop.ForeColor = System.Drawing.Color.DarkCyan
        Me.FrameTop.Location = New System.Drawing.Point(8, 4)
        Me.FrameTop.Name = "FrameTop"
        Me.FrameTop.Padding = New System.Windows.Forms.Padding(0)
        Me.FrameTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FrameTop.Size = New System.Drawing.Size(913, 94)
        Me.FrameTop.TabIndex = 29
        Me.FrameTop.TabStop = False
        Me.FrameTop.Text = "編集中拠点"
        '
        'ComboBoxKaijiBunrui
        '
        Me.ComboBoxKaijiBunrui.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxKaijiBunrui.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxKaijiBunrui.FormattingEnabled = True
        Me.ComboBoxKaijiBunrui.ItemHeight = 18
        Me.ComboBoxKaijiBunrui.Location = New System.Drawing.Point(669, 15)
        Me.ComboBoxKaijiBunrui.Name = "ComboBoxKaijiBunrui"
        Me.ComboBoxKaijiBunrui.Size = New System.Drawing.Size(187, 24)
        Me.ComboBoxKaijiBunrui.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.Color.OrangeRed
        Me.Label4.Location = New System.Drawing.Point(634, 21)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(29, 12)
        Me.Label4.TabIndex = 37
        Me.Label4.Text = "分類"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelJigyopuServiceName
        '
        Me.LabelJigyopuServiceName.AutoSize = True
        Me.LabelJigyopuServiceName.ForeColor = System.Drawing.Color.RoyalBlue
        Me.LabelJigyopuServiceName.Location = New System.Drawing.Point(191, 70)
        Me.LabelJigyopuServiceName.Name = "LabelJigyopuServiceName"
        Me.LabelJigyopuServiceName.Size = New System.Drawing.Size(41, 12)
        Me.LabelJigyopuServiceName.TabIndex = 36
        Me.LabelJigyopuServiceName.Text = "Label4"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.Label1.Location = New System.Drawing.Point(9, 70)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(101, 12)
        Me.Label1.TabIndex = 35
        Me.Label1.Text = "事業サービス区分"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtColTitle1
        '
        Me.txtColTitle1.AcceptsReturn = True
        Me.txtColTitle1.BackColor = System.Drawing.SystemColors.Window
        Me.txtColTitle1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtColTitle1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtColTitle1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtColTitle1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtColTitle1.Location = New System.Drawing.Point(116, 43)
        Me.txtColTitle1.MaxLength = 80
        Me.txtColTitle1.Name = "txtColTitle1"
        Me.txtColTitle1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtColTitle1.Size = New System.Drawing.Size(502, 19)
        Me.txtColTitle1.TabIndex = 3
        Me.txtColTitle1.Text = "０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９"
        '
        'txtColTitle2
        '
        Me.txtColTitle2.AcceptsReturn = True
        Me.txtColTitle2.BackColor = System.Drawing.SystemColors.Window
        Me.txtColTitle2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtColTitle2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtColTitle2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtColTitle2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtColTitle2.Location = New System.Drawing.Point(116, 67)
        Me.txtColTitle2.MaxLength = 8
        Me.txtColTitle2.Name = "txtColTitle2"
        Me.txtColTitle2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtColTitle2.Size = New System.Drawing.Size(69, 19)
        Me.txtColTitle2.TabIndex = 4
        Me.txtColTitle2.Text = "12345678"
        '
        'PanelTopButton
        '
        Me.PanelTopButton.BackColor = System.Drawing.Color.Honeydew
        Me.PanelTopButton.Controls.Add(Me.btnMoveRiht)
        Me.PanelTopButton.Controls.Add(Me.btnMoveLeft)
        Me.PanelTopButton.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelTopButton.Location = New System.Drawing.Point(929, 0)
        Me.PanelTopButton.Name = "PanelTopButton"
        Me.PanelTopButton.Size = New System.Drawing.Size(195, 106)
        Me.PanelTopButton.TabIndex = 30
        '
        'btnMoveRiht
        '
        Me.btnMoveRiht.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMoveRiht.BackColor = System.Drawing.SystemColors.Control
        Me.btnMoveRiht.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnMoveRiht.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnMoveRiht.Image = CType(resources.GetObject("btnMoveRiht.Image"), System.Drawing.Image)
        Me.btnMoveRiht.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnMoveRiht.Location = New System.Drawing.Point(100, 22)
        Me.btnMoveRiht.Name = "btnMoveRiht"
        Me.btnMoveRiht.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnMoveRiht.Size = New System.Drawing.Size(82, 43)
        Me.btnMoveRiht.TabIndex = 7
        Me.btnMoveRiht.Text = "列　右移動"
        Me.btnMoveRiht.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnMoveRiht.UseVisualStyleBackColor = False
        '
        'btnMoveLeft
        '
        Me.btnMoveLeft.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMoveLeft.BackColor = System.Drawing.SystemColors.Control
        Me.btnMoveLeft.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnMoveLeft.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnMoveLeft.Image = CType(resources.GetObject("btnMoveLeft.Image"), System.Drawing.Image)
        Me.btnMoveLeft.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnMoveLeft.Location = New System.Drawing.Point(12, 22)
        Me.btnMoveLeft.Name = "btnMoveLeft"
        Me.btnMoveLeft.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnMoveLeft.Size = New System.Drawing.Size(82, 43)
        Me.btnMoveLeft.TabIndex = 6
        Me.btnMoveLeft.Text = "列　左移動"
        Me.btnMoveLeft.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnMoveLeft.UseVisualStyleBackColor = False
        '
        'MIddlePanel
        '
        Me.MIddlePanel.Controls.Add(Me.EditGrid)
        Me.MIddlePanel.Dock = System.Windows.Forms.DockStyle.Top
        Me.MIddlePanel.Location = New System.Drawing.Point(0, 106)
        Me.MIddlePanel.Name = "MIddlePanel"
        Me.MIddlePanel.Padding = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.MIddlePanel.Size = New System.Drawing.Size(1124, 203)
        Me.MIddlePanel.TabIndex = 30
        '
        'EditGrid
        '
        Me.EditGrid.AllowUserToAddRows = False
        Me.EditGrid.AllowUserToDeleteRows = False
        Me.EditGrid.AllowUserToResizeRows = False
        Me.EditGrid.ColumnHeadersHeight = 40
        Me.EditGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.EditGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.EditGrid.Location = New System.Drawing.Point(2, 0)
        Me.EditGrid.MultiSelect = False
        Me.EditGrid.Name = "EditGrid"
        Me.EditGrid.ReadOnly = True
        Me.EditGrid.RowHeadersVisible = False
        DataGridViewCellStyle2.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.EditGrid.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.EditGrid.RowTemplate.Height = 21
        Me.EditGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.EditGrid.Size = New System.Drawing.Size(1120, 203)
        Me.EditGrid.StandardTab = True
        Me.EditGrid.TabIndex = 7
        '
        'BottomPanel
        '
        Me.BottomPanel.BackColor = System.Drawing.Color.Honeydew
        Me.BottomPanel.Controls.Add(Me.PanelSyuukei)
        Me.BottomPanel.Controls.Add(Me.PanelButton)
        Me.BottomPanel.Controls.Add(Me.Splitter2)
        Me.BottomPanel.Controls.Add(Me.PanelSyukeiList)
        Me.BottomPanel.Cursor = System.Windows.Forms.Cursors.Default
        Me.BottomPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BottomPanel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BottomPanel.Location = New System.Drawing.Point(0, 0)
        Me.BottomPanel.Name = "BottomPanel"
        Me.BottomPanel.Padding = New System.Windows.Forms.Padding(2, 4, 2, 4)
        Me.BottomPanel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.BottomPanel.Size = New System.Drawing.Size(1124, 331)
        Me.BottomPanel.TabIndex = 31
        Me.BottomPanel.Text = "Frame2"
        '
        'PanelSyuukei
        '
        Me.PanelSyuukei.Controls.Add(Me.TreeView1)
        Me.PanelSyuukei.Controls.Add(Me.Panel1)
        Me.PanelSyuukei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelSyuukei.Location = New System.Drawing.Point(342, 4)
        Me.PanelSyuukei.Name = "PanelSyuukei"
        Me.PanelSyuukei.Size = New System.Drawing.Size(523, 323)
        Me.PanelSyuukei.TabIndex = 24
        '
        'TreeView1
        '
        Me.TreeView1.CheckBoxes = True
        Me.TreeView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TreeView1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.TreeView1.FullRowSelect = True
        Me.TreeView1.HideSelection = False
        Me.TreeView1.ImageIndex = 0
        Me.TreeView1.ImageList = Me.ImageList1
        Me.TreeView1.Location = New System.Drawing.Point(0, 28)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.SelectedImageIndex = 0
        Me.TreeView1.Size = New System.Drawing.Size(523, 295)
        Me.TreeView1.TabIndex = 28
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnAllOpen)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Padding = New System.Windows.Forms.Padding(1)
        Me.Panel1.Size = New System.Drawing.Size(523, 28)
        Me.Panel1.TabIndex = 27
        '
        'btnAllOpen
        '
        Me.btnAllOpen.Location = New System.Drawing.Point(86, 2)
        Me.btnAllOpen.Name = "btnAllOpen"
        Me.btnAllOpen.Size = New System.Drawing.Size(93, 22)
        Me.btnAllOpen.TabIndex = 27
        Me.btnAllOpen.Text = "全て展開"
        Me.ToolTip1.SetToolTip(Me.btnAllOpen, "全サービス区分が表示されます。")
        Me.btnAllOpen.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.Location = New System.Drawing.Point(1, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.Label2.Size = New System.Drawing.Size(521, 28)
        Me.Label2.TabIndex = 26
        Me.Label2.Text = "施設データ"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelButton
        '
        Me.PanelButton.Controls.Add(Me.groupMainBotton)
        Me.PanelButton.Dock = System.Windows.Forms.DockStyle.Right
        Me.PanelButton.Location = New System.Drawing.Point(865, 4)
        Me.PanelButton.Name = "PanelButton"
        Me.PanelButton.Padding = New System.Windows.Forms.Padding(8, 0, 0, 8)
        Me.PanelButton.Size = New System.Drawing.Size(257, 323)
        Me.PanelButton.TabIndex = 26
        '
        'groupMainBotton
        '
        Me.groupMainBotton.BackColor = System.Drawing.Color.Transparent
        Me.groupMainBotton.Controls.Add(Me.btnSpaceIns)
        Me.groupMainBotton.Controls.Add(Me.btnVotesCopy)
        Me.groupMainBotton.Controls.Add(Me.btnKeiriIns)
        Me.groupMainBotton.Controls.Add(Me.btnItemDelete)
        Me.groupMainBotton.Controls.Add(Me.btnPrint)
        Me.groupMainBotton.Controls.Add(Me.btnClose)
        Me.groupMainBotton.Controls.Add(Me.btnVotesIns)
        Me.groupMainBotton.Controls.Add(Me.btnVotesDelete)
        Me.groupMainBotton.Controls.Add(Me.btnVotesEdit)
        Me.groupMainBotton.Dock = System.Windows.Forms.DockStyle.Left
        Me.groupMainBotton.ForeColor = System.Drawing.SystemColors.ControlText
        Me.groupMainBotton.Location = New System.Drawing.Point(8, 0)
        Me.groupMainBotton.Name = "groupMainBotton"
        Me.groupMainBotton.Padding = New System.Windows.Forms.Padding(0)
        Me.groupMainBotton.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.groupMainBotton.Size = New System.Drawing.Size(241, 315)
        Me.groupMainBotton.TabIndex = 22
        Me.groupMainBotton.TabStop = False
        '
        'btnSpaceIns
        '
        Me.btnSpaceIns.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnSpaceIns.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnSpaceIns.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnSpaceIns.Image = CType(resources.GetObject("btnSpaceIns.Image"), System.Drawing.Image)
        Me.btnSpaceIns.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSpaceIns.Location = New System.Drawing.Point(6, 118)
        Me.btnSpaceIns.Name = "btnSpaceIns"
        Me.btnSpaceIns.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnSpaceIns.Size = New System.Drawing.Size(102, 47)
        Me.btnSpaceIns.TabIndex = 18
        Me.btnSpaceIns.TabStop = False
        Me.btnSpaceIns.Text = "空白の追加"
        Me.btnSpaceIns.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSpaceIns.UseVisualStyleBackColor = False
        '
        'btnVotesCopy
        '
        Me.btnVotesCopy.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnVotesCopy.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnVotesCopy.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnVotesCopy.Location = New System.Drawing.Point(134, 68)
        Me.btnVotesCopy.Name = "btnVotesCopy"
        Me.btnVotesCopy.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnVotesCopy.Size = New System.Drawing.Size(102, 47)
        Me.btnVotesCopy.TabIndex = 17
        Me.btnVotesCopy.TabStop = False
        Me.btnVotesCopy.Text = "拠点コピー"
        Me.btnVotesCopy.UseVisualStyleBackColor = False
        '
        'btnKeiriIns
        '
        Me.btnKeiriIns.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnKeiriIns.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnKeiriIns.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnKeiriIns.Image = CType(resources.GetObject("btnKeiriIns.Image"), System.Drawing.Image)
        Me.btnKeiriIns.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnKeiriIns.Location = New System.Drawing.Point(6, 15)
        Me.btnKeiriIns.Name = "btnKeiriIns"
        Me.btnKeiriIns.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnKeiriIns.Size = New System.Drawing.Size(102, 47)
        Me.btnKeiriIns.TabIndex = 8
        Me.btnKeiriIns.Text = "ｻｰﾋﾞｽ区分追加"
        Me.btnKeiriIns.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnKeiriIns.UseVisualStyleBackColor = False
        '
        'btnItemDelete
        '
        Me.btnItemDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.btnItemDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnItemDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnItemDelete.Image = CType(resources.GetObject("btnItemDelete.Image"), System.Drawing.Image)
        Me.btnItemDelete.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnItemDelete.Location = New System.Drawing.Point(6, 171)
        Me.btnItemDelete.Name = "btnItemDelete"
        Me.btnItemDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnItemDelete.Size = New System.Drawing.Size(102, 47)
        Me.btnItemDelete.TabIndex = 11
        Me.btnItemDelete.TabStop = False
        Me.btnItemDelete.Text = "項目の削除"
        Me.btnItemDelete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnItemDelete.UseVisualStyleBackColor = False
        '
        'btnPrint
        '
        Me.btnPrint.BackColor = System.Drawing.SystemColors.Control
        Me.btnPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnPrint.Image = CType(resources.GetObject("btnPrint.Image"), System.Drawing.Image)
        Me.btnPrint.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnPrint.Location = New System.Drawing.Point(6, 234)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnPrint.Size = New System.Drawing.Size(102, 47)
        Me.btnPrint.TabIndex = 15
        Me.btnPrint.TabStop = False
        Me.btnPrint.Text = "拠点名印刷"
        Me.btnPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPrint.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnClose.Image = CType(resources.GetObject("btnClose.Image"), System.Drawing.Image)
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnClose.Location = New System.Drawing.Point(134, 234)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnClose.Size = New System.Drawing.Size(102, 47)
        Me.btnClose.TabIndex = 16
        Me.btnClose.TabStop = False
        Me.btnClose.Text = "閉じる"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnVotesIns
        '
        Me.btnVotesIns.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnVotesIns.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnVotesIns.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnVotesIns.Location = New System.Drawing.Point(134, 118)
        Me.btnVotesIns.Name = "btnVotesIns"
        Me.btnVotesIns.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnVotesIns.Size = New System.Drawing.Size(102, 47)
        Me.btnVotesIns.TabIndex = 13
        Me.btnVotesIns.TabStop = False
        Me.btnVotesIns.Text = "拠点追加"
        Me.btnVotesIns.UseVisualStyleBackColor = False
        '
        'btnVotesDelete
        '
        Me.btnVotesDelete.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnVotesDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnVotesDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnVotesDelete.Location = New System.Drawing.Point(134, 171)
        Me.btnVotesDelete.Name = "btnVotesDelete"
        Me.btnVotesDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnVotesDelete.Size = New System.Drawing.Size(102, 47)
        Me.btnVotesDelete.TabIndex = 14
        Me.btnVotesDelete.TabStop = False
        Me.btnVotesDelete.Text = "拠点削除"
        Me.btnVotesDelete.UseVisualStyleBackColor = False
        '
        'btnVotesEdit
        '
        Me.btnVotesEdit.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.btnVotesEdit.Cursor = System.Windows.Forms.Cursors.Default
        Me.btnVotesEdit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.btnVotesEdit.Location = New System.Drawing.Point(134, 15)
        Me.btnVotesEdit.Name = "btnVotesEdit"
        Me.btnVotesEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.btnVotesEdit.Size = New System.Drawing.Size(102, 47)
        Me.btnVotesEdit.TabIndex = 12
        Me.btnVotesEdit.TabStop = False
        Me.btnVotesEdit.Text = "拠点編集"
        Me.btnVotesEdit.UseVisualStyleBackColor = False
        '
        'Splitter2
        '
        Me.Splitter2.BackColor = System.Drawing.Color.PowderBlue
        Me.Splitter2.Location = New System.Drawing.Point(339, 4)
        Me.Splitter2.Name = "Splitter2"
        Me.Splitter2.Size = New System.Drawing.Size(3, 323)
        Me.Splitter2.TabIndex = 27
        Me.Splitter2.TabStop = False
        '
        'PanelSyukeiList
        '
        Me.PanelSyukeiList.Controls.Add(Me.GroupGrid)
        Me.PanelSyukeiList.Controls.Add(Me.PanelSyukeiTitle)
        Me.PanelSyukeiList.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelSyukeiList.Location = New System.Drawing.Point(2, 4)
        Me.PanelSyukeiList.Name = "PanelSyukeiList"
        Me.PanelSyukeiList.Size = New System.Drawing.Size(337, 323)
        Me.PanelSyukeiList.TabIndex = 28
        '
        'GroupGrid
        '
        Me.GroupGrid.AllowUserToAddRows = False
        Me.GroupGrid.AllowUserToDeleteRows = False
        Me.GroupGrid.AllowUserToResizeRows = False
        Me.GroupGrid.BackgroundColor = System.Drawing.Color.White
        Me.GroupGrid.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.GroupGrid.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
        Me.GroupGrid.ColumnHeadersHeight = 20
        Me.GroupGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.GroupGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column3, Me.Column2})
        Me.GroupGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupGrid.Location = New System.Drawing.Point(0, 28)
        Me.GroupGrid.MultiSelect = False
        Me.GroupGrid.Name = "GroupGrid"
        Me.GroupGrid.ReadOnly = True
        Me.GroupGrid.RowHeadersVisible = False
        Me.GroupGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.GroupGrid.RowsDefaultCellStyle = DataGridViewCellStyle3
        Me.GroupGrid.RowTemplate.Height = 21
        Me.GroupGrid.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.GroupGrid.Size = New System.Drawing.Size(337, 295)
        Me.GroupGrid.StandardTab = True
        Me.GroupGrid.TabIndex = 27
        '
        'Column1
        '
        Me.Column1.HeaderText = "種別"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column1.Visible = False
        Me.Column1.Width = 5
        '
        'Column3
        '
        Me.Column3.HeaderText = "分類"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.Column3.Width = 40
        '
        'Column2
        '
        Me.Column2.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        DataGridViewCellStyle1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Column2.DefaultCellStyle = DataGridViewCellStyle1
        Me.Column2.HeaderText = "拠点名"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'PanelSyukeiTitle
        '
        Me.PanelSyukeiTitle.Controls.Add(Me.TextBoxSearch)
        Me.PanelSyukeiTitle.Controls.Add(Me.ButtonSearch)
        Me.PanelSyukeiTitle.Controls.Add(Me.Label3)
        Me.PanelSyukeiTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelSyukeiTitle.Location = New System.Drawing.Point(0, 0)
        Me.PanelSyukeiTitle.Name = "PanelSyukeiTitle"
        Me.PanelSyukeiTitle.Padding = New System.Windows.Forms.Padding(1)
        Me.PanelSyukeiTitle.Size = New System.Drawing.Size(337, 28)
        Me.PanelSyukeiTitle.TabIndex = 26
        '
        'TextBoxSearch
        '
        Me.TextBoxSearch.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.TextBoxSearch.Location = New System.Drawing.Point(63, 5)
        Me.TextBoxSearch.MaxLength = 20
        Me.TextBoxSearch.Name = "TextBoxSearch"
        Me.TextBoxSearch.Size = New System.Drawing.Size(143, 19)
        Me.TextBoxSearch.TabIndex = 29
        Me.TextBoxSearch.TabStop = False
        '
        'ButtonSearch
        '
        Me.ButtonSearch.Location = New System.Drawing.Point(212, 3)
        Me.ButtonSearch.Name = "ButtonSearch"
        Me.ButtonSearch.Size = New System.Drawing.Size(67, 22)
        Me.ButtonSearch.TabIndex = 28
        Me.ButtonSearch.TabStop = False
        Me.ButtonSearch.Text = "絞込..."
        Me.ToolTip1.SetToolTip(Me.ButtonSearch, "全サービス区分が表示されます。")
        Me.ButtonSearch.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.Location = New System.Drawing.Point(1, 1)
        Me.Label3.Name = "Label3"
        Me.Label3.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.Label3.Size = New System.Drawing.Size(335, 26)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "拠点名"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Splitter1
        '
        Me.Splitter1.BackColor = System.Drawing.Color.PowderBlue
        Me.Splitter1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Splitter1.Location = New System.Drawing.Point(0, 309)
        Me.Splitter1.Name = "Splitter1"
        Me.Splitter1.Size = New System.Drawing.Size(1124, 3)
        Me.Splitter1.TabIndex = 32
        Me.Splitter1.TabStop = False
        '
        'PanelBottomSplitter
        '
        Me.PanelBottomSplitter.Controls.Add(Me.BottomPanel)
        Me.PanelBottomSplitter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelBottomSplitter.Location = New System.Drawing.Point(0, 312)
        Me.PanelBottomSplitter.Name = "PanelBottomSplitter"
        Me.PanelBottomSplitter.Size = New System.Drawing.Size(1124, 331)
        Me.PanelBottomSplitter.TabIndex = 31
        '
        'ErrorProvider1
        '
        Me.ErrorProvider1.ContainerControl = Me
        '
        'frmKaijiKyoten
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Honeydew
        Me.ClientSize = New System.Drawing.Size(1124, 643)
        Me.ControlBox = False
        Me.Controls.Add(Me.PanelBottomSplitter)
        Me.Controls.Add(Me.Splitter1)
        Me.Controls.Add(Me.MIddlePanel)
        Me.Controls.Add(Me.TopPanel)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 21)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmKaijiKyoten"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "財務開示拠点集計登録"
        Me.TopPanel.ResumeLayout(False)
        Me.PanelEdit.ResumeLayout(False)
        Me.FrameTop.ResumeLayout(False)
        Me.FrameTop.PerformLayout()
        Me.PanelTopButton.ResumeLayout(False)
        Me.MIddlePanel.ResumeLayout(False)
        CType(Me.EditGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.BottomPanel.ResumeLayout(False)
        Me.PanelSyuukei.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.PanelButton.ResumeLayout(False)
        Me.groupMainBotton.ResumeLayout(False)
        Me.PanelSyukeiList.ResumeLayout(False)
        CType(Me.GroupGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelSyukeiTitle.ResumeLayout(False)
        Me.PanelSyukeiTitle.PerformLayout()
        Me.PanelBottomSplitter.ResumeLayout(False)
        CType(Me.ErrorProvider1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
