<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKaijiSave
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmKaijiSave))
        Me.Button_BS_Out = New System.Windows.Forms.Button()
        Me.Button_CS_Out = New System.Windows.Forms.Button()
        Me.Button_PL_Out = New System.Windows.Forms.Button()
        Me.GroupGrid = New System.Windows.Forms.DataGridView()
        Me.Column1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column4 = New System.Windows.Forms.DataGridViewImageColumn()
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.PanelHoujinTitle = New System.Windows.Forms.Panel()
        Me.LabelHoujinNumber = New System.Windows.Forms.Label()
        Me.LabelHoujinName = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PanelBottom = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LabelStatus = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.PanelClient = New System.Windows.Forms.Panel()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.PanelNaibuTorihiki = New System.Windows.Forms.Panel()
        Me.Button_PL_Naibu = New System.Windows.Forms.Button()
        Me.Button_CS_Naibu = New System.Windows.Forms.Button()
        Me.Button_BS_Naibu = New System.Windows.Forms.Button()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.PanelKeisanOut = New System.Windows.Forms.Panel()
        Me.ButtonClose = New System.Windows.Forms.Button()
        Me.PanelBunrui = New System.Windows.Forms.Panel()
        Me.ComboBoxKaijiBunrui = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        CType(Me.GroupGrid, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelTop.SuspendLayout()
        Me.PanelHoujinTitle.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelClient.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.PanelNaibuTorihiki.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.PanelKeisanOut.SuspendLayout()
        Me.PanelBunrui.SuspendLayout()
        Me.SuspendLayout()
        '
        'Button_BS_Out
        '
        Me.Button_BS_Out.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button_BS_Out.Location = New System.Drawing.Point(365, 8)
        Me.Button_BS_Out.Name = "Button_BS_Out"
        Me.Button_BS_Out.Size = New System.Drawing.Size(106, 39)
        Me.Button_BS_Out.TabIndex = 0
        Me.Button_BS_Out.Text = "貸借対照表作成"
        Me.Button_BS_Out.UseVisualStyleBackColor = True
        '
        'Button_CS_Out
        '
        Me.Button_CS_Out.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button_CS_Out.Location = New System.Drawing.Point(47, 8)
        Me.Button_CS_Out.Name = "Button_CS_Out"
        Me.Button_CS_Out.Size = New System.Drawing.Size(106, 39)
        Me.Button_CS_Out.TabIndex = 1
        Me.Button_CS_Out.Text = "資金収支作成"
        Me.Button_CS_Out.UseVisualStyleBackColor = True
        '
        'Button_PL_Out
        '
        Me.Button_PL_Out.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button_PL_Out.Location = New System.Drawing.Point(207, 8)
        Me.Button_PL_Out.Name = "Button_PL_Out"
        Me.Button_PL_Out.Size = New System.Drawing.Size(106, 39)
        Me.Button_PL_Out.TabIndex = 2
        Me.Button_PL_Out.Text = "事業活動作成"
        Me.Button_PL_Out.UseVisualStyleBackColor = True
        '
        'GroupGrid
        '
        Me.GroupGrid.AllowUserToAddRows = False
        Me.GroupGrid.AllowUserToDeleteRows = False
        Me.GroupGrid.AllowUserToResizeColumns = False
        Me.GroupGrid.AllowUserToResizeRows = False
        Me.GroupGrid.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.GroupGrid.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column3, Me.Column4, Me.Column2})
        Me.GroupGrid.Location = New System.Drawing.Point(77, 42)
        Me.GroupGrid.MultiSelect = False
        Me.GroupGrid.Name = "GroupGrid"
        Me.GroupGrid.RowHeadersVisible = False
        Me.GroupGrid.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.GroupGrid.RowTemplate.Height = 21
        Me.GroupGrid.Size = New System.Drawing.Size(514, 263)
        Me.GroupGrid.TabIndex = 3
        '
        'Column1
        '
        Me.Column1.HeaderText = "出力"
        Me.Column1.Name = "Column1"
        Me.Column1.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column1.Width = 60
        '
        'Column3
        '
        Me.Column3.HeaderText = "種類"
        Me.Column3.Name = "Column3"
        Me.Column3.ReadOnly = True
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column3.Visible = False
        '
        'Column4
        '
        Me.Column4.HeaderText = "分類"
        Me.Column4.Name = "Column4"
        Me.Column4.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.Column4.Width = 40
        '
        'Column2
        '
        Me.Column2.HeaderText = "拠点名"
        Me.Column2.Name = "Column2"
        Me.Column2.ReadOnly = True
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column2.Width = 400
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.PanelHoujinTitle)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Padding = New System.Windows.Forms.Padding(4)
        Me.PanelTop.Size = New System.Drawing.Size(742, 70)
        Me.PanelTop.TabIndex = 4
        '
        'PanelHoujinTitle
        '
        Me.PanelHoujinTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(237, Byte), Integer), CType(CType(242, Byte), Integer), CType(CType(221, Byte), Integer))
        Me.PanelHoujinTitle.Controls.Add(Me.LabelHoujinNumber)
        Me.PanelHoujinTitle.Controls.Add(Me.LabelHoujinName)
        Me.PanelHoujinTitle.Controls.Add(Me.Label2)
        Me.PanelHoujinTitle.Controls.Add(Me.Label1)
        Me.PanelHoujinTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelHoujinTitle.Location = New System.Drawing.Point(4, 4)
        Me.PanelHoujinTitle.Name = "PanelHoujinTitle"
        Me.PanelHoujinTitle.Size = New System.Drawing.Size(734, 62)
        Me.PanelHoujinTitle.TabIndex = 4
        '
        'LabelHoujinNumber
        '
        Me.LabelHoujinNumber.AutoSize = True
        Me.LabelHoujinNumber.Location = New System.Drawing.Point(89, 37)
        Me.LabelHoujinNumber.Name = "LabelHoujinNumber"
        Me.LabelHoujinNumber.Size = New System.Drawing.Size(53, 12)
        Me.LabelHoujinNumber.TabIndex = 3
        Me.LabelHoujinNumber.Text = "法人番号"
        '
        'LabelHoujinName
        '
        Me.LabelHoujinName.AutoSize = True
        Me.LabelHoujinName.Location = New System.Drawing.Point(89, 14)
        Me.LabelHoujinName.Name = "LabelHoujinName"
        Me.LabelHoujinName.Size = New System.Drawing.Size(41, 12)
        Me.LabelHoujinName.TabIndex = 2
        Me.LabelHoujinName.Text = "法人名"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(28, 37)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "法人番号"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(28, 14)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "法人名"
        '
        'PanelBottom
        '
        Me.PanelBottom.Controls.Add(Me.Panel1)
        Me.PanelBottom.Controls.Add(Me.Label4)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.Location = New System.Drawing.Point(0, 544)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(742, 24)
        Me.PanelBottom.TabIndex = 5
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.LabelStatus)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(46, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(696, 24)
        Me.Panel1.TabIndex = 1
        '
        'LabelStatus
        '
        Me.LabelStatus.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelStatus.ForeColor = System.Drawing.Color.Blue
        Me.LabelStatus.Location = New System.Drawing.Point(0, 0)
        Me.LabelStatus.Name = "LabelStatus"
        Me.LabelStatus.Padding = New System.Windows.Forms.Padding(4, 0, 0, 0)
        Me.LabelStatus.Size = New System.Drawing.Size(696, 24)
        Me.LabelStatus.TabIndex = 2
        Me.LabelStatus.Text = "Label5"
        Me.LabelStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(0, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(46, 24)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "状態"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelClient
        '
        Me.PanelClient.Controls.Add(Me.GroupBox2)
        Me.PanelClient.Controls.Add(Me.GroupBox1)
        Me.PanelClient.Controls.Add(Me.ButtonClose)
        Me.PanelClient.Controls.Add(Me.PanelBunrui)
        Me.PanelClient.Controls.Add(Me.GroupGrid)
        Me.PanelClient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelClient.Location = New System.Drawing.Point(0, 70)
        Me.PanelClient.Name = "PanelClient"
        Me.PanelClient.Size = New System.Drawing.Size(742, 474)
        Me.PanelClient.TabIndex = 6
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.PanelNaibuTorihiki)
        Me.GroupBox2.ForeColor = System.Drawing.Color.RoyalBlue
        Me.GroupBox2.Location = New System.Drawing.Point(77, 390)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(514, 73)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "内部取引消去"
        '
        'PanelNaibuTorihiki
        '
        Me.PanelNaibuTorihiki.Controls.Add(Me.Button_PL_Naibu)
        Me.PanelNaibuTorihiki.Controls.Add(Me.Button_CS_Naibu)
        Me.PanelNaibuTorihiki.Controls.Add(Me.Button_BS_Naibu)
        Me.PanelNaibuTorihiki.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelNaibuTorihiki.Location = New System.Drawing.Point(3, 15)
        Me.PanelNaibuTorihiki.Name = "PanelNaibuTorihiki"
        Me.PanelNaibuTorihiki.Size = New System.Drawing.Size(508, 55)
        Me.PanelNaibuTorihiki.TabIndex = 8
        '
        'Button_PL_Naibu
        '
        Me.Button_PL_Naibu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button_PL_Naibu.Location = New System.Drawing.Point(207, 8)
        Me.Button_PL_Naibu.Name = "Button_PL_Naibu"
        Me.Button_PL_Naibu.Size = New System.Drawing.Size(106, 41)
        Me.Button_PL_Naibu.TabIndex = 2
        Me.Button_PL_Naibu.Text = "事業活動内部取引"
        Me.Button_PL_Naibu.UseVisualStyleBackColor = True
        '
        'Button_CS_Naibu
        '
        Me.Button_CS_Naibu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button_CS_Naibu.Location = New System.Drawing.Point(47, 8)
        Me.Button_CS_Naibu.Name = "Button_CS_Naibu"
        Me.Button_CS_Naibu.Size = New System.Drawing.Size(106, 41)
        Me.Button_CS_Naibu.TabIndex = 1
        Me.Button_CS_Naibu.Text = "資金収支内部取引"
        Me.Button_CS_Naibu.UseVisualStyleBackColor = True
        '
        'Button_BS_Naibu
        '
        Me.Button_BS_Naibu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Button_BS_Naibu.Location = New System.Drawing.Point(365, 8)
        Me.Button_BS_Naibu.Name = "Button_BS_Naibu"
        Me.Button_BS_Naibu.Size = New System.Drawing.Size(106, 41)
        Me.Button_BS_Naibu.TabIndex = 0
        Me.Button_BS_Naibu.Text = "貸借対照表内部取引"
        Me.Button_BS_Naibu.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.PanelKeisanOut)
        Me.GroupBox1.ForeColor = System.Drawing.Color.RoyalBlue
        Me.GroupBox1.Location = New System.Drawing.Point(77, 311)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(514, 73)
        Me.GroupBox1.TabIndex = 8
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "計算書"
        '
        'PanelKeisanOut
        '
        Me.PanelKeisanOut.Controls.Add(Me.Button_PL_Out)
        Me.PanelKeisanOut.Controls.Add(Me.Button_CS_Out)
        Me.PanelKeisanOut.Controls.Add(Me.Button_BS_Out)
        Me.PanelKeisanOut.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelKeisanOut.Location = New System.Drawing.Point(3, 15)
        Me.PanelKeisanOut.Name = "PanelKeisanOut"
        Me.PanelKeisanOut.Size = New System.Drawing.Size(508, 55)
        Me.PanelKeisanOut.TabIndex = 6
        '
        'ButtonClose
        '
        Me.ButtonClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.ButtonClose.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonClose.Image = CType(resources.GetObject("ButtonClose.Image"), System.Drawing.Image)
        Me.ButtonClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonClose.Location = New System.Drawing.Point(613, 405)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonClose.Size = New System.Drawing.Size(106, 49)
        Me.ButtonClose.TabIndex = 5
        Me.ButtonClose.TabStop = False
        Me.ButtonClose.Text = "閉じる"
        Me.ButtonClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonClose.UseVisualStyleBackColor = False
        '
        'PanelBunrui
        '
        Me.PanelBunrui.Controls.Add(Me.ComboBoxKaijiBunrui)
        Me.PanelBunrui.Controls.Add(Me.Label3)
        Me.PanelBunrui.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelBunrui.Location = New System.Drawing.Point(0, 0)
        Me.PanelBunrui.Name = "PanelBunrui"
        Me.PanelBunrui.Size = New System.Drawing.Size(742, 36)
        Me.PanelBunrui.TabIndex = 4
        '
        'ComboBoxKaijiBunrui
        '
        Me.ComboBoxKaijiBunrui.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed
        Me.ComboBoxKaijiBunrui.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxKaijiBunrui.FormattingEnabled = True
        Me.ComboBoxKaijiBunrui.ItemHeight = 18
        Me.ComboBoxKaijiBunrui.Location = New System.Drawing.Point(77, 6)
        Me.ComboBoxKaijiBunrui.Name = "ComboBoxKaijiBunrui"
        Me.ComboBoxKaijiBunrui.Size = New System.Drawing.Size(187, 24)
        Me.ComboBoxKaijiBunrui.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(32, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(41, 21)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "分類"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmKaijiSave
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(742, 568)
        Me.Controls.Add(Me.PanelClient)
        Me.Controls.Add(Me.PanelBottom)
        Me.Controls.Add(Me.PanelTop)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmKaijiSave"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "財務開示データ出力"
        CType(Me.GroupGrid, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelTop.ResumeLayout(False)
        Me.PanelHoujinTitle.ResumeLayout(False)
        Me.PanelHoujinTitle.PerformLayout()
        Me.PanelBottom.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.PanelClient.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.PanelNaibuTorihiki.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.PanelKeisanOut.ResumeLayout(False)
        Me.PanelBunrui.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Button_BS_Out As System.Windows.Forms.Button
    Friend WithEvents Button_CS_Out As System.Windows.Forms.Button
    Friend WithEvents Button_PL_Out As System.Windows.Forms.Button
    Friend WithEvents GroupGrid As System.Windows.Forms.DataGridView
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents LabelHoujinNumber As System.Windows.Forms.Label
    Friend WithEvents LabelHoujinName As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Friend WithEvents PanelClient As System.Windows.Forms.Panel
    Friend WithEvents PanelBunrui As System.Windows.Forms.Panel
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxKaijiBunrui As System.Windows.Forms.ComboBox
    Public WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents PanelKeisanOut As System.Windows.Forms.Panel
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column4 As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PanelHoujinTitle As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents PanelNaibuTorihiki As System.Windows.Forms.Panel
    Friend WithEvents Button_PL_Naibu As System.Windows.Forms.Button
    Friend WithEvents Button_CS_Naibu As System.Windows.Forms.Button
    Friend WithEvents Button_BS_Naibu As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LabelStatus As System.Windows.Forms.Label
End Class
