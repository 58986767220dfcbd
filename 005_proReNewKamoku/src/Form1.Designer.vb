<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
	Private WithEvents txtDataPath As System.Windows.Forms.TextBox
	Private WithEvents comSearch As System.Windows.Forms.Button
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Private WithEvents Menu_File_End As System.Windows.Forms.ToolStripMenuItem
	Private WithEvents Menu_File As System.Windows.Forms.ToolStripMenuItem
	Private WithEvents MainMenu1 As System.Windows.Forms.MenuStrip
    Private WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Private WithEvents comClose As System.Windows.Forms.Button
    Private WithEvents comStart As System.Windows.Forms.Button
    Private WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Private WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents 科目データの選択ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents LabelKamokuData As System.Windows.Forms.TextBox
    Friend WithEvents バージョン情報VToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents バージョン情報VToolStripMenuItem1 As System.Windows.Forms.ToolStripMenuItem
    '注: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.MainMenu1 = New System.Windows.Forms.MenuStrip
        Me.Menu_File = New System.Windows.Forms.ToolStripMenuItem
        Me.科目データの選択ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.Menu_File_End = New System.Windows.Forms.ToolStripMenuItem
        Me.バージョン情報VToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.バージョン情報VToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.comClose = New System.Windows.Forms.Button
        Me.comStart = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtDataPath = New System.Windows.Forms.TextBox
        Me.comSearch = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.LabelKamokuData = New System.Windows.Forms.TextBox
        Me.MainMenu1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'MainMenu1
        '
        Me.MainMenu1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Menu_File, Me.バージョン情報VToolStripMenuItem})
        Me.MainMenu1.Location = New System.Drawing.Point(0, 0)
        Me.MainMenu1.Name = "MainMenu1"
        Me.MainMenu1.Size = New System.Drawing.Size(428, 26)
        Me.MainMenu1.TabIndex = 8
        '
        'Menu_File
        '
        Me.Menu_File.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.科目データの選択ToolStripMenuItem, Me.ToolStripSeparator1, Me.Menu_File_End})
        Me.Menu_File.Name = "Menu_File"
        Me.Menu_File.Size = New System.Drawing.Size(85, 22)
        Me.Menu_File.Text = "ファイル(&F)"
        '
        '科目データの選択ToolStripMenuItem
        '
        Me.科目データの選択ToolStripMenuItem.Name = "科目データの選択ToolStripMenuItem"
        Me.科目データの選択ToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.科目データの選択ToolStripMenuItem.Text = "科目データの選択"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(169, 6)
        '
        'Menu_File_End
        '
        Me.Menu_File_End.Name = "Menu_File_End"
        Me.Menu_File_End.Size = New System.Drawing.Size(172, 22)
        Me.Menu_File_End.Text = "終了(&Q)"
        '
        'バージョン情報VToolStripMenuItem
        '
        Me.バージョン情報VToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.バージョン情報VToolStripMenuItem1})
        Me.バージョン情報VToolStripMenuItem.Name = "バージョン情報VToolStripMenuItem"
        Me.バージョン情報VToolStripMenuItem.Size = New System.Drawing.Size(122, 22)
        Me.バージョン情報VToolStripMenuItem.Text = "バージョン情報(&V)"
        '
        'バージョン情報VToolStripMenuItem1
        '
        Me.バージョン情報VToolStripMenuItem1.Name = "バージョン情報VToolStripMenuItem1"
        Me.バージョン情報VToolStripMenuItem1.Size = New System.Drawing.Size(178, 22)
        Me.バージョン情報VToolStripMenuItem1.Text = "バージョン情報(&V)"
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(327, 140)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(96, 38)
        Me.comClose.TabIndex = 1
        Me.comClose.Text = "終了"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = True
        '
        'comStart
        '
        Me.comStart.BackColor = System.Drawing.SystemColors.Control
        Me.comStart.Cursor = System.Windows.Forms.Cursors.Default
        Me.comStart.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comStart.Image = CType(resources.GetObject("comStart.Image"), System.Drawing.Image)
        Me.comStart.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comStart.Location = New System.Drawing.Point(204, 140)
        Me.comStart.Name = "comStart"
        Me.comStart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comStart.Size = New System.Drawing.Size(96, 38)
        Me.comStart.TabIndex = 0
        Me.comStart.Text = "実　行"
        Me.comStart.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comStart.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ProgressBar1)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 184)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(428, 20)
        Me.Panel1.TabIndex = 9
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProgressBar1.Location = New System.Drawing.Point(273, 0)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(155, 20)
        Me.ProgressBar1.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoEllipsis = True
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(0, 0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(273, 20)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Label1"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDataPath
        '
        Me.txtDataPath.AcceptsReturn = True
        Me.txtDataPath.BackColor = System.Drawing.SystemColors.Window
        Me.txtDataPath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtDataPath.ForeColor = System.Drawing.Color.Blue
        Me.txtDataPath.Location = New System.Drawing.Point(14, 83)
        Me.txtDataPath.MaxLength = 0
        Me.txtDataPath.Name = "txtDataPath"
        Me.txtDataPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDataPath.Size = New System.Drawing.Size(353, 19)
        Me.txtDataPath.TabIndex = 11
        Me.txtDataPath.Text = "Text2"
        '
        'comSearch
        '
        Me.comSearch.BackColor = System.Drawing.SystemColors.Control
        Me.comSearch.Cursor = System.Windows.Forms.Cursors.Default
        Me.comSearch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comSearch.Location = New System.Drawing.Point(370, 81)
        Me.comSearch.Name = "comSearch"
        Me.comSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comSearch.Size = New System.Drawing.Size(47, 22)
        Me.comSearch.TabIndex = 10
        Me.comSearch.Text = "参　照"
        Me.comSearch.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(11, 70)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(96, 12)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "データベースの場所"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label3.Location = New System.Drawing.Point(11, 109)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(233, 12)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "デスクトップの科目データで科目を再生成します。"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label4.Location = New System.Drawing.Point(12, 125)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(355, 12)
        Me.Label4.TabIndex = 14
        Me.Label4.Text = "科目データがデスクトップ上に存在しない場合には科目データの選択画面が"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label5.Location = New System.Drawing.Point(12, 141)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(170, 12)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "表示されますので選択してください。"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.ForeColor = System.Drawing.Color.Green
        Me.Label6.Location = New System.Drawing.Point(12, 30)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(91, 12)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "科目データの場所"
        '
        'LabelKamokuData
        '
        Me.LabelKamokuData.ForeColor = System.Drawing.Color.Green
        Me.LabelKamokuData.Location = New System.Drawing.Point(14, 44)
        Me.LabelKamokuData.Name = "LabelKamokuData"
        Me.LabelKamokuData.ReadOnly = True
        Me.LabelKamokuData.Size = New System.Drawing.Size(353, 19)
        Me.LabelKamokuData.TabIndex = 17
        Me.LabelKamokuData.Text = "Label7"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ClientSize = New System.Drawing.Size(428, 204)
        Me.Controls.Add(Me.LabelKamokuData)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtDataPath)
        Me.Controls.Add(Me.comSearch)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.comClose)
        Me.Controls.Add(Me.comStart)
        Me.Controls.Add(Me.MainMenu1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Location = New System.Drawing.Point(3, 41)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form1"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "科目生成"
        Me.MainMenu1.ResumeLayout(False)
        Me.MainMenu1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
