<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMon_Check_1
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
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
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents Image1 As System.Windows.Forms.PictureBox
    Private WithEvents Frame1 As System.Windows.Forms.GroupBox
    Private WithEvents _optSwitch_1 As System.Windows.Forms.RadioButton
    Private WithEvents _optSwitch_0 As System.Windows.Forms.RadioButton
    Private WithEvents gridList As System.Windows.Forms.DataGridView
    Private WithEvents _lblTemp_1 As System.Windows.Forms.Label
    Private WithEvents _lblTemp_0 As System.Windows.Forms.Label
    Private WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents comClose As System.Windows.Forms.Button
    Private WithEvents comSearch As System.Windows.Forms.Button
    Private WithEvents comDelete As System.Windows.Forms.Button
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMon_Check_1))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me._optSwitch_1 = New System.Windows.Forms.RadioButton()
        Me._optSwitch_0 = New System.Windows.Forms.RadioButton()
        Me.gridList = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me._lblTemp_1 = New System.Windows.Forms.Label()
        Me._lblTemp_0 = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.comClose = New System.Windows.Forms.Button()
        Me.comSearch = New System.Windows.Forms.Button()
        Me.comDelete = New System.Windows.Forms.Button()
        Me.Frame1.SuspendLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.gridList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Info
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.Image1)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(1, 231)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(305, 43)
        Me.Frame1.TabIndex = 8
        Me.Frame1.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Info
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(37, 7)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(268, 34)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "支払資金に含めない科目を設定します。"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(2, 7)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(36, 34)
        Me.Image1.TabIndex = 10
        Me.Image1.TabStop = False
        '
        '_optSwitch_1
        '
        Me._optSwitch_1.Appearance = System.Windows.Forms.Appearance.Button
        Me._optSwitch_1.BackColor = System.Drawing.SystemColors.Control
        Me._optSwitch_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSwitch_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSwitch_1.Location = New System.Drawing.Point(182, 7)
        Me._optSwitch_1.Name = "_optSwitch_1"
        Me._optSwitch_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSwitch_1.Size = New System.Drawing.Size(114, 29)
        Me._optSwitch_1.TabIndex = 3
        Me._optSwitch_1.Text = "流動負債"
        Me._optSwitch_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optSwitch_1.UseVisualStyleBackColor = True
        '
        '_optSwitch_0
        '
        Me._optSwitch_0.Appearance = System.Windows.Forms.Appearance.Button
        Me._optSwitch_0.BackColor = System.Drawing.SystemColors.Control
        Me._optSwitch_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optSwitch_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optSwitch_0.Location = New System.Drawing.Point(10, 7)
        Me._optSwitch_0.Name = "_optSwitch_0"
        Me._optSwitch_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optSwitch_0.Size = New System.Drawing.Size(114, 29)
        Me._optSwitch_0.TabIndex = 2
        Me._optSwitch_0.Text = "流動資産"
        Me._optSwitch_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optSwitch_0.UseVisualStyleBackColor = True
        '
        'gridList
        '
        Me.gridList.AllowUserToAddRows = False
        Me.gridList.AllowUserToDeleteRows = False
        Me.gridList.AllowUserToResizeColumns = False
        Me.gridList.AllowUserToResizeRows = False
        Me.gridList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.gridList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2})
        Me.gridList.Location = New System.Drawing.Point(0, 42)
        Me.gridList.MultiSelect = False
        Me.gridList.Name = "gridList"
        Me.gridList.ReadOnly = True
        Me.gridList.RowHeadersVisible = False
        Me.gridList.RowHeadersWidth = 20
        Me.gridList.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.gridList.RowTemplate.Height = 21
        Me.gridList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridList.Size = New System.Drawing.Size(308, 183)
        Me.gridList.TabIndex = 1
        '
        'Column1
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Column1.DefaultCellStyle = DataGridViewCellStyle1
        Me.Column1.HeaderText = "科目コード"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Width = 70
        '
        'Column2
        '
        Me.Column2.HeaderText = "科目名"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.Width = 215
        '
        '_lblTemp_1
        '
        Me._lblTemp_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblTemp_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblTemp_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTemp_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTemp_1.Location = New System.Drawing.Point(231, 21)
        Me._lblTemp_1.Name = "_lblTemp_1"
        Me._lblTemp_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTemp_1.Size = New System.Drawing.Size(78, 15)
        Me._lblTemp_1.TabIndex = 7
        Me._lblTemp_1.Text = "KamokuName"
        Me._lblTemp_1.Visible = False
        '
        '_lblTemp_0
        '
        Me._lblTemp_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblTemp_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblTemp_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblTemp_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblTemp_0.Location = New System.Drawing.Point(231, 0)
        Me._lblTemp_0.Name = "_lblTemp_0"
        Me._lblTemp_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblTemp_0.Size = New System.Drawing.Size(71, 15)
        Me._lblTemp_0.TabIndex = 6
        Me._lblTemp_0.Text = "Code"
        Me._lblTemp_0.Visible = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.comClose)
        Me.Panel1.Controls.Add(Me.comSearch)
        Me.Panel1.Controls.Add(Me.comDelete)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 280)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(308, 49)
        Me.Panel1.TabIndex = 9
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(208, 3)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(92, 42)
        Me.comClose.TabIndex = 6
        Me.comClose.TabStop = False
        Me.comClose.Text = "閉じる"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = True
        '
        'comSearch
        '
        Me.comSearch.BackColor = System.Drawing.SystemColors.Control
        Me.comSearch.Cursor = System.Windows.Forms.Cursors.Default
        Me.comSearch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comSearch.Location = New System.Drawing.Point(108, 3)
        Me.comSearch.Name = "comSearch"
        Me.comSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comSearch.Size = New System.Drawing.Size(92, 42)
        Me.comSearch.TabIndex = 8
        Me.comSearch.TabStop = False
        Me.comSearch.Text = "追　加"
        Me.comSearch.UseVisualStyleBackColor = True
        '
        'comDelete
        '
        Me.comDelete.BackColor = System.Drawing.SystemColors.Control
        Me.comDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.comDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comDelete.Image = CType(resources.GetObject("comDelete.Image"), System.Drawing.Image)
        Me.comDelete.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comDelete.Location = New System.Drawing.Point(7, 3)
        Me.comDelete.Name = "comDelete"
        Me.comDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comDelete.Size = New System.Drawing.Size(92, 42)
        Me.comDelete.TabIndex = 7
        Me.comDelete.TabStop = False
        Me.comDelete.Text = "削　除"
        Me.comDelete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comDelete.UseVisualStyleBackColor = True
        '
        'frmMon_Check_1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(308, 329)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me._optSwitch_1)
        Me.Controls.Add(Me._optSwitch_0)
        Me.Controls.Add(Me.gridList)
        Me.Controls.Add(Me._lblTemp_1)
        Me.Controls.Add(Me._lblTemp_0)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 21)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMon_Check_1"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "支払資金除去科目設定"
        Me.Frame1.ResumeLayout(False)
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.gridList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Private WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
#End Region 
End Class
