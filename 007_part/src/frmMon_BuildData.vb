<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmMon_BuildData
	Inherits System.Windows.Forms.Form

	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	''' <summary>
	''' The suffix numbers do not follow screen order: _lblDisp_6 (consumption tax) sits above
	''' _lblDisp_5 (data export). Check each Location before assuming the number gives top-to-bottom
	''' order.
	''' </summary>
	Private WithEvents _lblDisp_6 As System.Windows.Forms.Label
	Private WithEvents _lblDisp_5 As System.Windows.Forms.Label
	Private WithEvents _lblDisp_4 As System.Windows.Forms.Label
	Private WithEvents _lblDisp_0 As System.Windows.Forms.Label
	''' <summary>
	''' Image1 is a 21x21 picture at Frame1's top-left corner, so the labels start at x=21 to sit to
	''' its right.
	''' </summary>
	Private WithEvents Image1 As System.Windows.Forms.PictureBox
	Private WithEvents _lblDisp_1 As System.Windows.Forms.Label
	Private WithEvents _lblDisp_2 As System.Windows.Forms.Label
	Private WithEvents _lblDisp_3 As System.Windows.Forms.Label
	Private WithEvents Frame1 As System.Windows.Forms.GroupBox
	''' <summary>
	''' ProgressBar1 gets no Minimum or Maximum here, so it keeps the WinForms range of 0 to 100
	''' unless code elsewhere sets one.
	''' </summary>
	Private WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
	Private WithEvents comCancel As System.Windows.Forms.Button
	Private WithEvents comBuild As System.Windows.Forms.Button
	Private WithEvents comClose As System.Windows.Forms.Button
	Private WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
	''' <summary>
	''' Panel1 is docked to the top at 48 pixels high, which is why Frame1 starts at y=55 and the
	''' form's other controls sit below it.
	''' </summary>
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
	Private WithEvents comReference As System.Windows.Forms.Button
	''' <summary>
	''' MaxLength = 0 lifts the WinForms length limit, so any path length can be typed or assigned
	''' here.
	''' </summary>
	Private WithEvents txtCsvName As System.Windows.Forms.TextBox
	Private WithEvents Label1 As System.Windows.Forms.Label

    Private MyOperateYear As Integer        '処理年度
    Private MyOperateMonth As Integer       '処理月

    Private CancelHandle As Boolean     '処理中断フラグ

#Region "Windows フォーム デザイナによって生成されたコード "
	''' <summary>
	''' InitializeComponent creates every control, so the control fields stay Nothing until this
	''' constructor has run.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			' InitializeComponent here never assigns components, so this Nothing check keeps
			' Dispose from failing.
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		' The base call runs whether or not Disposing is set, so the form's own resources are
		' still released.
		MyBase.Dispose(Disposing)
	End Sub
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMon_BuildData))
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me._lblDisp_6 = New System.Windows.Forms.Label()
        Me._lblDisp_5 = New System.Windows.Forms.Label()
        Me._lblDisp_4 = New System.Windows.Forms.Label()
        Me._lblDisp_0 = New System.Windows.Forms.Label()
        Me.Image1 = New System.Windows.Forms.PictureBox()
        Me._lblDisp_1 = New System.Windows.Forms.Label()
        Me._lblDisp_2 = New System.Windows.Forms.Label()
        Me._lblDisp_3 = New System.Windows.Forms.Label()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.comCancel = New System.Windows.Forms.Button()
        Me.comBuild = New System.Windows.Forms.Button()
        Me.comClose = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.comReference = New System.Windows.Forms.Button()
        Me.txtCsvName = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Frame1.SuspendLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me._lblDisp_6)
        Me.Frame1.Controls.Add(Me._lblDisp_5)
        Me.Frame1.Controls.Add(Me._lblDisp_4)
        Me.Frame1.Controls.Add(Me._lblDisp_0)
        Me.Frame1.Controls.Add(Me.Image1)
        Me.Frame1.Controls.Add(Me._lblDisp_1)
        Me.Frame1.Controls.Add(Me._lblDisp_2)
        Me.Frame1.Controls.Add(Me._lblDisp_3)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(6, 55)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(143, 170)
        Me.Frame1.TabIndex = 5
        Me.Frame1.TabStop = False
        '
        '_lblDisp_6
        '
        Me._lblDisp_6.BackColor = System.Drawing.SystemColors.Control
        Me._lblDisp_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblDisp_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblDisp_6.Location = New System.Drawing.Point(21, 125)
        Me._lblDisp_6.Name = "_lblDisp_6"
        Me._lblDisp_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblDisp_6.Size = New System.Drawing.Size(116, 22)
        Me._lblDisp_6.TabIndex = 15
        Me._lblDisp_6.Text = "消費税データ作成中"
        Me._lblDisp_6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblDisp_5
        '
        Me._lblDisp_5.BackColor = System.Drawing.SystemColors.Control
        Me._lblDisp_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblDisp_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblDisp_5.Location = New System.Drawing.Point(21, 147)
        Me._lblDisp_5.Name = "_lblDisp_5"
        Me._lblDisp_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblDisp_5.Size = New System.Drawing.Size(116, 21)
        Me._lblDisp_5.TabIndex = 14
        Me._lblDisp_5.Text = "データ出力中"
        Me._lblDisp_5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblDisp_4
        '
        Me._lblDisp_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblDisp_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblDisp_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblDisp_4.Location = New System.Drawing.Point(21, 103)
        Me._lblDisp_4.Name = "_lblDisp_4"
        Me._lblDisp_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblDisp_4.Size = New System.Drawing.Size(116, 22)
        Me._lblDisp_4.TabIndex = 13
        Me._lblDisp_4.Text = "科目データ作成中"
        Me._lblDisp_4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblDisp_0
        '
        Me._lblDisp_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblDisp_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblDisp_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblDisp_0.Location = New System.Drawing.Point(21, 15)
        Me._lblDisp_0.Name = "_lblDisp_0"
        Me._lblDisp_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblDisp_0.Size = New System.Drawing.Size(116, 22)
        Me._lblDisp_0.TabIndex = 9
        Me._lblDisp_0.Text = "施設情報作成中"
        Me._lblDisp_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(0, 0)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(21, 21)
        Me.Image1.TabIndex = 16
        Me.Image1.TabStop = False
        '
        '_lblDisp_1
        '
        Me._lblDisp_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblDisp_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblDisp_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblDisp_1.Location = New System.Drawing.Point(21, 37)
        Me._lblDisp_1.Name = "_lblDisp_1"
        Me._lblDisp_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblDisp_1.Size = New System.Drawing.Size(116, 22)
        Me._lblDisp_1.TabIndex = 8
        Me._lblDisp_1.Text = "残高データ１作成中"
        Me._lblDisp_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblDisp_2
        '
        Me._lblDisp_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblDisp_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblDisp_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblDisp_2.Location = New System.Drawing.Point(21, 59)
        Me._lblDisp_2.Name = "_lblDisp_2"
        Me._lblDisp_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblDisp_2.Size = New System.Drawing.Size(116, 22)
        Me._lblDisp_2.TabIndex = 7
        Me._lblDisp_2.Text = "残高データ２作成中"
        Me._lblDisp_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblDisp_3
        '
        Me._lblDisp_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblDisp_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblDisp_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._lblDisp_3.Location = New System.Drawing.Point(21, 81)
        Me._lblDisp_3.Name = "_lblDisp_3"
        Me._lblDisp_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblDisp_3.Size = New System.Drawing.Size(116, 20)
        Me._lblDisp_3.TabIndex = 6
        Me._lblDisp_3.Text = "予算データ作成中"
        Me._lblDisp_3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(154, 146)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(330, 20)
        Me.ProgressBar1.TabIndex = 4
        '
        'comCancel
        '
        Me.comCancel.BackColor = System.Drawing.SystemColors.Control
        Me.comCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.comCancel.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.comCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comCancel.Image = CType(resources.GetObject("comCancel.Image"), System.Drawing.Image)
        Me.comCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comCancel.Location = New System.Drawing.Point(154, 183)
        Me.comCancel.Name = "comCancel"
        Me.comCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comCancel.Size = New System.Drawing.Size(106, 42)
        Me.comCancel.TabIndex = 3
        Me.comCancel.Text = "キャンセル"
        Me.comCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comCancel.UseVisualStyleBackColor = True
        '
        'comBuild
        '
        Me.comBuild.BackColor = System.Drawing.SystemColors.Control
        Me.comBuild.Cursor = System.Windows.Forms.Cursors.Default
        Me.comBuild.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.comBuild.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comBuild.Image = CType(resources.GetObject("comBuild.Image"), System.Drawing.Image)
        Me.comBuild.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comBuild.Location = New System.Drawing.Point(266, 183)
        Me.comBuild.Name = "comBuild"
        Me.comBuild.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comBuild.Size = New System.Drawing.Size(106, 42)
        Me.comBuild.TabIndex = 2
        Me.comBuild.Text = "作　成"
        Me.comBuild.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comBuild.UseVisualStyleBackColor = True
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(378, 183)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(106, 42)
        Me.comClose.TabIndex = 1
        Me.comClose.Text = "閉じる"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.comReference)
        Me.Panel1.Controls.Add(Me.txtCsvName)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(489, 48)
        Me.Panel1.TabIndex = 23
        '
        'comReference
        '
        Me.comReference.BackColor = System.Drawing.SystemColors.Control
        Me.comReference.Cursor = System.Windows.Forms.Cursors.Default
        Me.comReference.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comReference.Location = New System.Drawing.Point(431, 16)
        Me.comReference.Name = "comReference"
        Me.comReference.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comReference.Size = New System.Drawing.Size(53, 22)
        Me.comReference.TabIndex = 24
        Me.comReference.Text = "参照..."
        Me.comReference.UseVisualStyleBackColor = False
        '
        'txtCsvName
        '
        Me.txtCsvName.AcceptsReturn = True
        Me.txtCsvName.BackColor = System.Drawing.SystemColors.Window
        Me.txtCsvName.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtCsvName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCsvName.Location = New System.Drawing.Point(83, 16)
        Me.txtCsvName.MaxLength = 0
        Me.txtCsvName.Name = "txtCsvName"
        Me.txtCsvName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCsvName.Size = New System.Drawing.Size(342, 20)
        Me.txtCsvName.TabIndex = 22
        Me.txtCsvName.Text = "Text1"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(3, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(85, 20)
        Me.Label1.TabIndex = 23
        Me.Label1.Text = "データ出力先"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmMon_BuildData
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(489, 237)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.comCancel)
        Me.Controls.Add(Me.comBuild)
        Me.Controls.Add(Me.comClose)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMon_BuildData"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "法人集計"
        Me.Frame1.ResumeLayout(False)
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
