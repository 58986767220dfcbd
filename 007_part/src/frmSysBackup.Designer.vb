<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSysBackup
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
    Friend WithEvents PanelTopBackup As System.Windows.Forms.Panel
    Friend WithEvents RadioButtonAll As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonNow As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents LabelStatus As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents picBottun As System.Windows.Forms.Panel
    Public WithEvents comBackup As System.Windows.Forms.Button
    Public WithEvents comClose As System.Windows.Forms.Button
    Friend WithEvents PanelRestore As System.Windows.Forms.Panel
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents comRestorePathSet As System.Windows.Forms.Button
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents textBoxRestoreFolder As System.Windows.Forms.TextBox
    Friend WithEvents PanelBackup As System.Windows.Forms.Panel
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents textBoxFileName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents comBackupPathSet As System.Windows.Forms.Button
    Public WithEvents textBoxBackUpFolder As System.Windows.Forms.TextBox
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.PanelTopBackup = New System.Windows.Forms.Panel()
        Me.RadioButtonAll = New System.Windows.Forms.RadioButton()
        Me.RadioButtonNow = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.LabelStatus = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.picBottun = New System.Windows.Forms.Panel()
        Me.comBackup = New System.Windows.Forms.Button()
        Me.comClose = New System.Windows.Forms.Button()
        Me.PanelRestore = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.comRestorePathSet = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.textBoxRestoreFolder = New System.Windows.Forms.TextBox()
        Me.PanelBackup = New System.Windows.Forms.Panel()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.textBoxFileName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.comBackupPathSet = New System.Windows.Forms.Button()
        Me.textBoxBackUpFolder = New System.Windows.Forms.TextBox()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.PanelTopBackup.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.picBottun.SuspendLayout()
        Me.PanelRestore.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.PanelBackup.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelTopBackup
        '
        Me.PanelTopBackup.Controls.Add(Me.RadioButtonAll)
        Me.PanelTopBackup.Controls.Add(Me.RadioButtonNow)
        Me.PanelTopBackup.Controls.Add(Me.Label3)
        Me.PanelTopBackup.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTopBackup.Location = New System.Drawing.Point(0, 0)
        Me.PanelTopBackup.Name = "PanelTopBackup"
        Me.PanelTopBackup.Size = New System.Drawing.Size(477, 33)
        Me.PanelTopBackup.TabIndex = 5
        '
        'RadioButtonAll
        '
        Me.RadioButtonAll.AutoSize = True
        Me.RadioButtonAll.ForeColor = System.Drawing.Color.MidnightBlue
        Me.RadioButtonAll.Location = New System.Drawing.Point(276, 9)
        Me.RadioButtonAll.Name = "RadioButtonAll"
        Me.RadioButtonAll.Size = New System.Drawing.Size(63, 16)
        Me.RadioButtonAll.TabIndex = 2
        Me.RadioButtonAll.TabStop = True
        Me.RadioButtonAll.Text = "全データ"
        Me.RadioButtonAll.UseVisualStyleBackColor = True
        '
        'RadioButtonNow
        '
        Me.RadioButtonNow.AutoSize = True
        Me.RadioButtonNow.ForeColor = System.Drawing.Color.MidnightBlue
        Me.RadioButtonNow.Location = New System.Drawing.Point(113, 9)
        Me.RadioButtonNow.Name = "RadioButtonNow"
        Me.RadioButtonNow.Size = New System.Drawing.Size(121, 16)
        Me.RadioButtonNow.TabIndex = 1
        Me.RadioButtonNow.TabStop = True
        Me.RadioButtonNow.Text = "現在使用中のデータ"
        Me.RadioButtonNow.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label3.Location = New System.Drawing.Point(18, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(57, 12)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "対象データ"
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.LabelStatus)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 303)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(477, 20)
        Me.Panel1.TabIndex = 9
        '
        'LabelStatus
        '
        Me.LabelStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelStatus.Location = New System.Drawing.Point(38, 0)
        Me.LabelStatus.Name = "LabelStatus"
        Me.LabelStatus.Size = New System.Drawing.Size(439, 20)
        Me.LabelStatus.TabIndex = 1
        Me.LabelStatus.Text = "Label7"
        Me.LabelStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label6.Location = New System.Drawing.Point(0, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(38, 20)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "状態"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'picBottun
        '
        Me.picBottun.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.picBottun.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.picBottun.Controls.Add(Me.comBackup)
        Me.picBottun.Controls.Add(Me.comClose)
        Me.picBottun.Cursor = System.Windows.Forms.Cursors.Default
        Me.picBottun.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.picBottun.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.picBottun.ForeColor = System.Drawing.SystemColors.ControlText
        Me.picBottun.Location = New System.Drawing.Point(0, 241)
        Me.picBottun.Name = "picBottun"
        Me.picBottun.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.picBottun.Size = New System.Drawing.Size(477, 62)
        Me.picBottun.TabIndex = 10
        Me.picBottun.TabStop = True
        '
        'comBackup
        '
        Me.comBackup.BackColor = System.Drawing.SystemColors.Control
        Me.comBackup.Cursor = System.Windows.Forms.Cursors.Default
        Me.comBackup.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comBackup.Location = New System.Drawing.Point(227, 6)
        Me.comBackup.Name = "comBackup"
        Me.comBackup.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comBackup.Size = New System.Drawing.Size(106, 42)
        Me.comBackup.TabIndex = 2
        Me.comBackup.Text = "実行"
        Me.comBackup.UseVisualStyleBackColor = True
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Location = New System.Drawing.Point(357, 6)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(106, 42)
        Me.comClose.TabIndex = 1
        Me.comClose.Text = "キャンセル"
        Me.comClose.UseVisualStyleBackColor = True
        '
        'PanelRestore
        '
        Me.PanelRestore.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(222, Byte), Integer))
        Me.PanelRestore.Controls.Add(Me.GroupBox1)
        Me.PanelRestore.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelRestore.Location = New System.Drawing.Point(0, 135)
        Me.PanelRestore.Name = "PanelRestore"
        Me.PanelRestore.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelRestore.Size = New System.Drawing.Size(477, 94)
        Me.PanelRestore.TabIndex = 11
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.comRestorePathSet)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.textBoxRestoreFolder)
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox1.Location = New System.Drawing.Point(10, 10)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(457, 74)
        Me.GroupBox1.TabIndex = 7
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "リストア（復元）先の設定"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.ForeColor = System.Drawing.Color.DarkRed
        Me.Label4.Location = New System.Drawing.Point(68, 49)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(209, 12)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "復元先を変更する場合に設定してください。"
        '
        'comRestorePathSet
        '
        Me.comRestorePathSet.BackColor = System.Drawing.SystemColors.Control
        Me.comRestorePathSet.Cursor = System.Windows.Forms.Cursors.Default
        Me.comRestorePathSet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comRestorePathSet.Location = New System.Drawing.Point(382, 40)
        Me.comRestorePathSet.Name = "comRestorePathSet"
        Me.comRestorePathSet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comRestorePathSet.Size = New System.Drawing.Size(61, 28)
        Me.comRestorePathSet.TabIndex = 8
        Me.comRestorePathSet.Text = "参照..."
        Me.comRestorePathSet.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(8, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 12)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "復元場所"
        '
        'textBoxRestoreFolder
        '
        Me.textBoxRestoreFolder.AcceptsReturn = True
        Me.textBoxRestoreFolder.BackColor = System.Drawing.SystemColors.Control
        Me.textBoxRestoreFolder.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.textBoxRestoreFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.textBoxRestoreFolder.Location = New System.Drawing.Point(67, 19)
        Me.textBoxRestoreFolder.MaxLength = 0
        Me.textBoxRestoreFolder.Name = "textBoxRestoreFolder"
        Me.textBoxRestoreFolder.ReadOnly = True
        Me.textBoxRestoreFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.textBoxRestoreFolder.Size = New System.Drawing.Size(376, 19)
        Me.textBoxRestoreFolder.TabIndex = 5
        Me.textBoxRestoreFolder.TabStop = False
        Me.textBoxRestoreFolder.Text = "Text1"
        '
        'PanelBackup
        '
        Me.PanelBackup.BackColor = System.Drawing.Color.FromArgb(CType(CType(222, Byte), Integer), CType(CType(222, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.PanelBackup.Controls.Add(Me.Frame1)
        Me.PanelBackup.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelBackup.Location = New System.Drawing.Point(0, 33)
        Me.PanelBackup.Name = "PanelBackup"
        Me.PanelBackup.Padding = New System.Windows.Forms.Padding(10)
        Me.PanelBackup.Size = New System.Drawing.Size(477, 92)
        Me.PanelBackup.TabIndex = 12
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.textBoxFileName)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.comBackupPathSet)
        Me.Frame1.Controls.Add(Me.textBoxBackUpFolder)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(10, 10)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(457, 72)
        Me.Frame1.TabIndex = 5
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "バックアップ先の設定"
        '
        'textBoxFileName
        '
        Me.textBoxFileName.AcceptsReturn = True
        Me.textBoxFileName.BackColor = System.Drawing.SystemColors.Window
        Me.textBoxFileName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.textBoxFileName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.textBoxFileName.Location = New System.Drawing.Point(67, 43)
        Me.textBoxFileName.MaxLength = 0
        Me.textBoxFileName.Name = "textBoxFileName"
        Me.textBoxFileName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.textBoxFileName.Size = New System.Drawing.Size(309, 19)
        Me.textBoxFileName.TabIndex = 9
        Me.textBoxFileName.Text = "Text1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(51, 12)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "ファイル名"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "保存場所"
        '
        'comBackupPathSet
        '
        Me.comBackupPathSet.BackColor = System.Drawing.SystemColors.Control
        Me.comBackupPathSet.Cursor = System.Windows.Forms.Cursors.Default
        Me.comBackupPathSet.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comBackupPathSet.Location = New System.Drawing.Point(382, 39)
        Me.comBackupPathSet.Name = "comBackupPathSet"
        Me.comBackupPathSet.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comBackupPathSet.Size = New System.Drawing.Size(61, 28)
        Me.comBackupPathSet.TabIndex = 6
        Me.comBackupPathSet.Text = "参照..."
        Me.comBackupPathSet.UseVisualStyleBackColor = False
        '
        'textBoxBackUpFolder
        '
        Me.textBoxBackUpFolder.AcceptsReturn = True
        Me.textBoxBackUpFolder.BackColor = System.Drawing.SystemColors.Control
        Me.textBoxBackUpFolder.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.textBoxBackUpFolder.ForeColor = System.Drawing.SystemColors.WindowText
        Me.textBoxBackUpFolder.Location = New System.Drawing.Point(67, 19)
        Me.textBoxBackUpFolder.MaxLength = 0
        Me.textBoxBackUpFolder.Name = "textBoxBackUpFolder"
        Me.textBoxBackUpFolder.ReadOnly = True
        Me.textBoxBackUpFolder.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.textBoxBackUpFolder.Size = New System.Drawing.Size(376, 19)
        Me.textBoxBackUpFolder.TabIndex = 5
        Me.textBoxBackUpFolder.TabStop = False
        Me.textBoxBackUpFolder.Text = "Text1"
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'Panel2
        '
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 125)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(477, 10)
        Me.Panel2.TabIndex = 13
        '
        'Panel3
        '
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 229)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(477, 10)
        Me.Panel3.TabIndex = 14
        '
        'frmSysBackup
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(477, 323)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.PanelRestore)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.PanelBackup)
        Me.Controls.Add(Me.picBottun)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PanelTopBackup)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSysBackup"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = ""
        Me.Text = "データのバックアップ"
        Me.PanelTopBackup.ResumeLayout(False)
        Me.PanelTopBackup.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.picBottun.ResumeLayout(False)
        Me.PanelRestore.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.PanelBackup.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
