<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIpt_OutLine_Dic
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'Form は コンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Private WithEvents txtSearch As System.Windows.Forms.TextBox
	Private WithEvents comSearch As System.Windows.Forms.Button
	Private WithEvents txtNo As System.Windows.Forms.TextBox
	Private WithEvents comMove As System.Windows.Forms.Button
	Private WithEvents _optKana_10 As System.Windows.Forms.RadioButton
	Private WithEvents _optKana_9 As System.Windows.Forms.RadioButton
	Private WithEvents _optKana_8 As System.Windows.Forms.RadioButton
	Private WithEvents _optKana_7 As System.Windows.Forms.RadioButton
	Private WithEvents _optKana_6 As System.Windows.Forms.RadioButton
	Private WithEvents _optKana_5 As System.Windows.Forms.RadioButton
	Private WithEvents _optKana_4 As System.Windows.Forms.RadioButton
	Private WithEvents _optKana_3 As System.Windows.Forms.RadioButton
	Private WithEvents _optKana_2 As System.Windows.Forms.RadioButton
	Private WithEvents _optKana_1 As System.Windows.Forms.RadioButton
	Private WithEvents _optKana_0 As System.Windows.Forms.RadioButton
	Private WithEvents Frame1 As System.Windows.Forms.GroupBox
	Private WithEvents chkViewType As System.Windows.Forms.CheckBox
	Private WithEvents Label2 As System.Windows.Forms.Label
	Private WithEvents Label1 As System.Windows.Forms.Label
	Private WithEvents grdTekiyou As System.Windows.Forms.DataGridView
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Private WithEvents comClose As System.Windows.Forms.Button
	Private WithEvents comOk As System.Windows.Forms.Button
	Private WithEvents Label4 As System.Windows.Forms.Label
	Private WithEvents Label3 As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。   
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIpt_OutLine_Dic))
        Me.txtSearch = New System.Windows.Forms.TextBox()
        Me.comSearch = New System.Windows.Forms.Button()
        Me.txtNo = New System.Windows.Forms.TextBox()
        Me.comMove = New System.Windows.Forms.Button()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me._optKana_10 = New System.Windows.Forms.RadioButton()
        Me._optKana_9 = New System.Windows.Forms.RadioButton()
        Me._optKana_8 = New System.Windows.Forms.RadioButton()
        Me._optKana_7 = New System.Windows.Forms.RadioButton()
        Me._optKana_6 = New System.Windows.Forms.RadioButton()
        Me._optKana_5 = New System.Windows.Forms.RadioButton()
        Me._optKana_4 = New System.Windows.Forms.RadioButton()
        Me._optKana_3 = New System.Windows.Forms.RadioButton()
        Me._optKana_2 = New System.Windows.Forms.RadioButton()
        Me._optKana_1 = New System.Windows.Forms.RadioButton()
        Me._optKana_0 = New System.Windows.Forms.RadioButton()
        Me.chkViewType = New System.Windows.Forms.CheckBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.grdTekiyou = New System.Windows.Forms.DataGridView()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.comClose = New System.Windows.Forms.Button()
        Me.comOk = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Frame1.SuspendLayout
        CType(Me.grdTekiyou,System.ComponentModel.ISupportInitialize).BeginInit
        Me.Panel1.SuspendLayout
        Me.SuspendLayout
        '
        'txtSearch
        '
        Me.txtSearch.AcceptsReturn = true
        Me.txtSearch.BackColor = System.Drawing.SystemColors.Window
        Me.txtSearch.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtSearch.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtSearch.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtSearch.Location = New System.Drawing.Point(12, 78)
        Me.txtSearch.MaxLength = 0
        Me.txtSearch.Name = "txtSearch"
        Me.txtSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSearch.Size = New System.Drawing.Size(259, 19)
        Me.txtSearch.TabIndex = 21
        Me.txtSearch.Text = "Text2"
        '
        'comSearch
        '
        Me.comSearch.BackColor = System.Drawing.SystemColors.Control
        Me.comSearch.Cursor = System.Windows.Forms.Cursors.Default
        Me.comSearch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comSearch.Location = New System.Drawing.Point(276, 78)
        Me.comSearch.Name = "comSearch"
        Me.comSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comSearch.Size = New System.Drawing.Size(49, 20)
        Me.comSearch.TabIndex = 20
        Me.comSearch.Text = "検索"
        Me.comSearch.UseVisualStyleBackColor = false
        '
        'txtNo
        '
        Me.txtNo.AcceptsReturn = true
        Me.txtNo.BackColor = System.Drawing.SystemColors.Window
        Me.txtNo.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtNo.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtNo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtNo.Location = New System.Drawing.Point(12, 26)
        Me.txtNo.MaxLength = 0
        Me.txtNo.Name = "txtNo"
        Me.txtNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNo.Size = New System.Drawing.Size(49, 19)
        Me.txtNo.TabIndex = 18
        Me.txtNo.Text = "Text1"
        '
        'comMove
        '
        Me.comMove.BackColor = System.Drawing.SystemColors.Control
        Me.comMove.Cursor = System.Windows.Forms.Cursors.Default
        Me.comMove.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comMove.Location = New System.Drawing.Point(66, 26)
        Me.comMove.Name = "comMove"
        Me.comMove.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comMove.Size = New System.Drawing.Size(49, 20)
        Me.comMove.TabIndex = 17
        Me.comMove.Text = "移動"
        Me.comMove.UseVisualStyleBackColor = false
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me._optKana_10)
        Me.Frame1.Controls.Add(Me._optKana_9)
        Me.Frame1.Controls.Add(Me._optKana_8)
        Me.Frame1.Controls.Add(Me._optKana_7)
        Me.Frame1.Controls.Add(Me._optKana_6)
        Me.Frame1.Controls.Add(Me._optKana_5)
        Me.Frame1.Controls.Add(Me._optKana_4)
        Me.Frame1.Controls.Add(Me._optKana_3)
        Me.Frame1.Controls.Add(Me._optKana_2)
        Me.Frame1.Controls.Add(Me._optKana_1)
        Me.Frame1.Controls.Add(Me._optKana_0)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(6, 116)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(343, 20)
        Me.Frame1.TabIndex = 4
        Me.Frame1.TabStop = false
        Me.Frame1.Text = "Frame1"
        '
        '_optKana_10
        '
        Me._optKana_10.Appearance = System.Windows.Forms.Appearance.Button
        Me._optKana_10.BackColor = System.Drawing.SystemColors.Control
        Me._optKana_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKana_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKana_10.Location = New System.Drawing.Point(240, 0)
        Me._optKana_10.Name = "_optKana_10"
        Me._optKana_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKana_10.Size = New System.Drawing.Size(37, 20)
        Me._optKana_10.TabIndex = 15
        Me._optKana_10.TabStop = true
        Me._optKana_10.Text = "全て"
        Me._optKana_10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optKana_10.UseVisualStyleBackColor = false
        '
        '_optKana_9
        '
        Me._optKana_9.Appearance = System.Windows.Forms.Appearance.Button
        Me._optKana_9.BackColor = System.Drawing.SystemColors.Control
        Me._optKana_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKana_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKana_9.Location = New System.Drawing.Point(216, 0)
        Me._optKana_9.Name = "_optKana_9"
        Me._optKana_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKana_9.Size = New System.Drawing.Size(25, 20)
        Me._optKana_9.TabIndex = 14
        Me._optKana_9.TabStop = true
        Me._optKana_9.Text = "ワ"
        Me._optKana_9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optKana_9.UseVisualStyleBackColor = false
        '
        '_optKana_8
        '
        Me._optKana_8.Appearance = System.Windows.Forms.Appearance.Button
        Me._optKana_8.BackColor = System.Drawing.SystemColors.Control
        Me._optKana_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKana_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKana_8.Location = New System.Drawing.Point(192, 0)
        Me._optKana_8.Name = "_optKana_8"
        Me._optKana_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKana_8.Size = New System.Drawing.Size(25, 20)
        Me._optKana_8.TabIndex = 13
        Me._optKana_8.TabStop = true
        Me._optKana_8.Text = "ラ"
        Me._optKana_8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optKana_8.UseVisualStyleBackColor = false
        '
        '_optKana_7
        '
        Me._optKana_7.Appearance = System.Windows.Forms.Appearance.Button
        Me._optKana_7.BackColor = System.Drawing.SystemColors.Control
        Me._optKana_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKana_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKana_7.Location = New System.Drawing.Point(168, 0)
        Me._optKana_7.Name = "_optKana_7"
        Me._optKana_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKana_7.Size = New System.Drawing.Size(25, 20)
        Me._optKana_7.TabIndex = 12
        Me._optKana_7.TabStop = true
        Me._optKana_7.Text = "ヤ"
        Me._optKana_7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optKana_7.UseVisualStyleBackColor = false
        '
        '_optKana_6
        '
        Me._optKana_6.Appearance = System.Windows.Forms.Appearance.Button
        Me._optKana_6.BackColor = System.Drawing.SystemColors.Control
        Me._optKana_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKana_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKana_6.Location = New System.Drawing.Point(144, 0)
        Me._optKana_6.Name = "_optKana_6"
        Me._optKana_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKana_6.Size = New System.Drawing.Size(25, 20)
        Me._optKana_6.TabIndex = 11
        Me._optKana_6.TabStop = true
        Me._optKana_6.Text = "マ"
        Me._optKana_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optKana_6.UseVisualStyleBackColor = false
        '
        '_optKana_5
        '
        Me._optKana_5.Appearance = System.Windows.Forms.Appearance.Button
        Me._optKana_5.BackColor = System.Drawing.SystemColors.Control
        Me._optKana_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKana_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKana_5.Location = New System.Drawing.Point(120, 0)
        Me._optKana_5.Name = "_optKana_5"
        Me._optKana_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKana_5.Size = New System.Drawing.Size(25, 20)
        Me._optKana_5.TabIndex = 10
        Me._optKana_5.TabStop = true
        Me._optKana_5.Text = "ハ"
        Me._optKana_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optKana_5.UseVisualStyleBackColor = false
        '
        '_optKana_4
        '
        Me._optKana_4.Appearance = System.Windows.Forms.Appearance.Button
        Me._optKana_4.BackColor = System.Drawing.SystemColors.Control
        Me._optKana_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKana_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKana_4.Location = New System.Drawing.Point(96, 0)
        Me._optKana_4.Name = "_optKana_4"
        Me._optKana_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKana_4.Size = New System.Drawing.Size(25, 20)
        Me._optKana_4.TabIndex = 9
        Me._optKana_4.TabStop = true
        Me._optKana_4.Text = "ナ"
        Me._optKana_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optKana_4.UseVisualStyleBackColor = false
        '
        '_optKana_3
        '
        Me._optKana_3.Appearance = System.Windows.Forms.Appearance.Button
        Me._optKana_3.BackColor = System.Drawing.SystemColors.Control
        Me._optKana_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKana_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKana_3.Location = New System.Drawing.Point(72, 0)
        Me._optKana_3.Name = "_optKana_3"
        Me._optKana_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKana_3.Size = New System.Drawing.Size(25, 20)
        Me._optKana_3.TabIndex = 8
        Me._optKana_3.TabStop = true
        Me._optKana_3.Text = "タ"
        Me._optKana_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optKana_3.UseVisualStyleBackColor = false
        '
        '_optKana_2
        '
        Me._optKana_2.Appearance = System.Windows.Forms.Appearance.Button
        Me._optKana_2.BackColor = System.Drawing.SystemColors.Control
        Me._optKana_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKana_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKana_2.Location = New System.Drawing.Point(48, 0)
        Me._optKana_2.Name = "_optKana_2"
        Me._optKana_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKana_2.Size = New System.Drawing.Size(25, 20)
        Me._optKana_2.TabIndex = 7
        Me._optKana_2.TabStop = true
        Me._optKana_2.Text = "サ"
        Me._optKana_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optKana_2.UseVisualStyleBackColor = false
        '
        '_optKana_1
        '
        Me._optKana_1.Appearance = System.Windows.Forms.Appearance.Button
        Me._optKana_1.BackColor = System.Drawing.SystemColors.Control
        Me._optKana_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKana_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKana_1.Location = New System.Drawing.Point(24, 0)
        Me._optKana_1.Name = "_optKana_1"
        Me._optKana_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKana_1.Size = New System.Drawing.Size(25, 20)
        Me._optKana_1.TabIndex = 6
        Me._optKana_1.TabStop = true
        Me._optKana_1.Text = "カ"
        Me._optKana_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optKana_1.UseVisualStyleBackColor = false
        '
        '_optKana_0
        '
        Me._optKana_0.Appearance = System.Windows.Forms.Appearance.Button
        Me._optKana_0.BackColor = System.Drawing.SystemColors.Control
        Me._optKana_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optKana_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optKana_0.Location = New System.Drawing.Point(0, 0)
        Me._optKana_0.Name = "_optKana_0"
        Me._optKana_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optKana_0.Size = New System.Drawing.Size(25, 20)
        Me._optKana_0.TabIndex = 5
        Me._optKana_0.TabStop = true
        Me._optKana_0.Text = "ア"
        Me._optKana_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optKana_0.UseVisualStyleBackColor = false
        '
        'chkViewType
        '
        Me.chkViewType.BackColor = System.Drawing.SystemColors.Control
        Me.chkViewType.Cursor = System.Windows.Forms.Cursors.Default
        Me.chkViewType.ForeColor = System.Drawing.SystemColors.ControlText
        Me.chkViewType.Location = New System.Drawing.Point(6, 478)
        Me.chkViewType.Name = "chkViewType"
        Me.chkViewType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.chkViewType.Size = New System.Drawing.Size(229, 20)
        Me.chkViewType.TabIndex = 3
        Me.chkViewType.Text = "科目に対応する摘要のみ表示"
        Me.chkViewType.UseVisualStyleBackColor = false
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(12, 58)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(109, 14)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "文字列検索（含む）"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(12, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(115, 14)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "No.を指定して移動"
        '
        'grdTekiyou
        '
        Me.grdTekiyou.AllowUserToAddRows = false
        Me.grdTekiyou.AllowUserToDeleteRows = false
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdTekiyou.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.grdTekiyou.ColumnHeadersHeight = 20
        Me.grdTekiyou.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdTekiyou.Location = New System.Drawing.Point(6, 142)
        Me.grdTekiyou.MultiSelect = false
        Me.grdTekiyou.Name = "grdTekiyou"
        Me.grdTekiyou.ReadOnly = true
        Me.grdTekiyou.RowHeadersVisible = false
        Me.grdTekiyou.RowTemplate.Height = 21
        Me.grdTekiyou.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdTekiyou.Size = New System.Drawing.Size(343, 337)
        Me.grdTekiyou.TabIndex = 25
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.comClose)
        Me.Panel1.Controls.Add(Me.comOk)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 496)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(354, 65)
        Me.Panel1.TabIndex = 26
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"),System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(253, 3)
        Me.comClose.Name = "comClose"
        Me.comClose.Padding = New System.Windows.Forms.Padding(9, 0, 9, 0)
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(91, 42)
        Me.comClose.TabIndex = 25
        Me.comClose.Text = "閉じる"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = true
        '
        'comOk
        '
        Me.comOk.BackColor = System.Drawing.SystemColors.Control
        Me.comOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.comOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comOk.Image = CType(resources.GetObject("comOk.Image"),System.Drawing.Image)
        Me.comOk.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comOk.Location = New System.Drawing.Point(150, 3)
        Me.comOk.Name = "comOk"
        Me.comOk.Padding = New System.Windows.Forms.Padding(9, 0, 9, 0)
        Me.comOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comOk.Size = New System.Drawing.Size(91, 42)
        Me.comOk.TabIndex = 24
        Me.comOk.Text = "決　定"
        Me.comOk.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comOk.UseVisualStyleBackColor = true
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(253, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(91, 14)
        Me.Label4.TabIndex = 27
        Me.Label4.Text = "Esc"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label4.Visible = false
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(150, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(91, 14)
        Me.Label3.TabIndex = 26
        Me.Label3.Text = "Enter"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.Label3.Visible = false
        '
        'frmIpt_OutLine_Dic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 12!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(354, 561)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.grdTekiyou)
        Me.Controls.Add(Me.txtSearch)
        Me.Controls.Add(Me.comSearch)
        Me.Controls.Add(Me.txtNo)
        Me.Controls.Add(Me.comMove)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.chkViewType)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128,Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = false
        Me.MinimizeBox = false
        Me.Name = "frmIpt_OutLine_Dic"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = false
        Me.Text = "摘要辞書"
        Me.Frame1.ResumeLayout(false)
        CType(Me.grdTekiyou,System.ComponentModel.ISupportInitialize).EndInit
        Me.Panel1.ResumeLayout(false)
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
#End Region 
End Class
