<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGetData
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'Form は dispose をオーバーライドしてコンポーネント一覧をクリーンアップします。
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
	Private WithEvents File1 As Microsoft.VisualBasic.Compatibility.VB6.FileListBox
	Private WithEvents comCancel As System.Windows.Forms.Button
	Private WithEvents comOk As System.Windows.Forms.Button
	Private WithEvents Label1 As System.Windows.Forms.Label
	Private WithEvents PanelTop As System.Windows.Forms.Panel
	Private WithEvents Drive1 As Microsoft.VisualBasic.Compatibility.VB6.DriveListBox
	Private WithEvents Dir1 As Microsoft.VisualBasic.Compatibility.VB6.DirListBox
	Friend WithEvents PanelClient As System.Windows.Forms.Panel
	Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Private WithEvents txtPath As System.Windows.Forms.TextBox
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.File1 = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox()
        Me.comCancel = New System.Windows.Forms.Button()
        Me.comOk = New System.Windows.Forms.Button()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Drive1 = New Microsoft.VisualBasic.Compatibility.VB6.DriveListBox()
        Me.Dir1 = New Microsoft.VisualBasic.Compatibility.VB6.DirListBox()
        Me.PanelClient = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtPath = New System.Windows.Forms.TextBox()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.PanelTop.SuspendLayout()
        Me.PanelClient.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'File1
        '
        Me.File1.BackColor = System.Drawing.SystemColors.Window
        Me.File1.Cursor = System.Windows.Forms.Cursors.Default
        Me.File1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.File1.FormattingEnabled = True
        Me.File1.Location = New System.Drawing.Point(247, 58)
        Me.File1.Name = "File1"
        Me.File1.Pattern = "*.*"
        Me.File1.Size = New System.Drawing.Size(230, 173)
        Me.File1.TabIndex = 8
        '
        'comCancel
        '
        Me.comCancel.BackColor = System.Drawing.SystemColors.Control
        Me.comCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.comCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comCancel.Location = New System.Drawing.Point(380, 245)
        Me.comCancel.Name = "comCancel"
        Me.comCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comCancel.Size = New System.Drawing.Size(99, 29)
        Me.comCancel.TabIndex = 7
        Me.comCancel.Text = "キャンセル"
        Me.comCancel.UseVisualStyleBackColor = False
        '
        'comOk
        '
        Me.comOk.BackColor = System.Drawing.SystemColors.Control
        Me.comOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.comOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comOk.Location = New System.Drawing.Point(275, 245)
        Me.comOk.Name = "comOk"
        Me.comOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comOk.Size = New System.Drawing.Size(99, 29)
        Me.comOk.TabIndex = 6
        Me.comOk.Text = "ＯＫ"
        Me.comOk.UseVisualStyleBackColor = False
        '
        'PanelTop
        '
        Me.PanelTop.BackColor = System.Drawing.Color.LightGoldenrodYellow
        Me.PanelTop.Controls.Add(Me.Label1)
        Me.PanelTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Padding = New System.Windows.Forms.Padding(8, 4, 0, 4)
        Me.PanelTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelTop.Size = New System.Drawing.Size(489, 31)
        Me.PanelTop.TabIndex = 3
        Me.PanelTop.Text = "Frame1"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(8, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(481, 23)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "データベース、INIファイルの含まれる"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Drive1
        '
        Me.Drive1.BackColor = System.Drawing.SystemColors.Window
        Me.Drive1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Drive1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Drive1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Drive1.FormattingEnabled = True
        Me.Drive1.Location = New System.Drawing.Point(7, 32)
        Me.Drive1.Name = "Drive1"
        Me.Drive1.Size = New System.Drawing.Size(176, 20)
        Me.Drive1.TabIndex = 1
        '
        'Dir1
        '
        Me.Dir1.BackColor = System.Drawing.SystemColors.Window
        Me.Dir1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Dir1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Dir1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Dir1.FormattingEnabled = True
        Me.Dir1.IntegralHeight = False
        Me.Dir1.Location = New System.Drawing.Point(7, 58)
        Me.Dir1.Name = "Dir1"
        Me.Dir1.Size = New System.Drawing.Size(234, 216)
        Me.Dir1.TabIndex = 0
        '
        'PanelClient
        '
        Me.PanelClient.Controls.Add(Me.Panel1)
        Me.PanelClient.Controls.Add(Me.File1)
        Me.PanelClient.Controls.Add(Me.comCancel)
        Me.PanelClient.Controls.Add(Me.comOk)
        Me.PanelClient.Controls.Add(Me.Drive1)
        Me.PanelClient.Controls.Add(Me.Dir1)
        Me.PanelClient.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelClient.Location = New System.Drawing.Point(0, 31)
        Me.PanelClient.Name = "PanelClient"
        Me.PanelClient.Size = New System.Drawing.Size(489, 286)
        Me.PanelClient.TabIndex = 9
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.txtPath)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(489, 24)
        Me.Panel1.TabIndex = 10
        '
        'txtPath
        '
        Me.txtPath.AcceptsReturn = True
        Me.txtPath.BackColor = System.Drawing.SystemColors.Window
        Me.txtPath.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPath.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPath.Location = New System.Drawing.Point(9, 2)
        Me.txtPath.MaxLength = 0
        Me.txtPath.Name = "txtPath"
        Me.txtPath.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPath.Size = New System.Drawing.Size(470, 20)
        Me.txtPath.TabIndex = 3
        Me.txtPath.Text = "Text1"
        '
        'frmGetData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(489, 317)
        Me.ControlBox = False
        Me.Controls.Add(Me.PanelClient)
        Me.Controls.Add(Me.PanelTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGetData"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "施設データの場所"
        Me.PanelTop.ResumeLayout(False)
        Me.PanelClient.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

	End Sub
#End Region 
End Class
