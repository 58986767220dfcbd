<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMon_OutLine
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
	Public WithEvents comPrint As System.Windows.Forms.Button
	Public WithEvents comClose As System.Windows.Forms.Button
	Public WithEvents Picture1 As System.Windows.Forms.Panel
	Public WithEvents _optLikeType_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optLikeType_0 As System.Windows.Forms.RadioButton
	Public WithEvents txtOutLine As System.Windows.Forms.TextBox
	Public WithEvents comOutLineSearch As System.Windows.Forms.Button
	Public WithEvents optLikeType As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	Public WithEvents optOutLineType As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMon_OutLine))
        Me.Picture1 = New System.Windows.Forms.Panel
        Me.comPrint = New System.Windows.Forms.Button
        Me.comClose = New System.Windows.Forms.Button
        Me._optLikeType_1 = New System.Windows.Forms.RadioButton
        Me._optLikeType_0 = New System.Windows.Forms.RadioButton
        Me.txtOutLine = New System.Windows.Forms.TextBox
        Me.comOutLineSearch = New System.Windows.Forms.Button
        Me.optLikeType = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.optOutLineType = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblTekiyo = New System.Windows.Forms.Label
        Me.lblChushutu = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.dtpDenpStart = New System.Windows.Forms.DateTimePicker
        Me.dtpDenpEnd = New System.Windows.Forms.DateTimePicker
        Me.Picture1.SuspendLayout()
        CType(Me.optLikeType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.optOutLineType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Controls.Add(Me.comPrint)
        Me.Picture1.Controls.Add(Me.comClose)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(0, 147)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(454, 59)
        Me.Picture1.TabIndex = 8
        Me.Picture1.TabStop = True
        '
        'comPrint
        '
        Me.comPrint.BackColor = System.Drawing.SystemColors.Control
        Me.comPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.comPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comPrint.Image = CType(resources.GetObject("comPrint.Image"), System.Drawing.Image)
        Me.comPrint.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comPrint.Location = New System.Drawing.Point(10, 6)
        Me.comPrint.Name = "comPrint"
        Me.comPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comPrint.Size = New System.Drawing.Size(106, 42)
        Me.comPrint.TabIndex = 1
        Me.comPrint.Text = "印　刷"
        Me.comPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comPrint.UseVisualStyleBackColor = False
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(331, 6)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(106, 42)
        Me.comClose.TabIndex = 9
        Me.comClose.TabStop = False
        Me.comClose.Text = "閉じる"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = False
        '
        '_optLikeType_1
        '
        Me._optLikeType_1.BackColor = System.Drawing.SystemColors.Control
        Me._optLikeType_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLikeType_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLikeType.SetIndex(Me._optLikeType_1, CType(1, Short))
        Me._optLikeType_1.Location = New System.Drawing.Point(138, 4)
        Me._optLikeType_1.Name = "_optLikeType_1"
        Me._optLikeType_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLikeType_1.Size = New System.Drawing.Size(73, 20)
        Me._optLikeType_1.TabIndex = 7
        Me._optLikeType_1.TabStop = True
        Me._optLikeType_1.Text = "完全一致"
        Me._optLikeType_1.UseVisualStyleBackColor = False
        '
        '_optLikeType_0
        '
        Me._optLikeType_0.BackColor = System.Drawing.SystemColors.Control
        Me._optLikeType_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optLikeType_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optLikeType.SetIndex(Me._optLikeType_0, CType(0, Short))
        Me._optLikeType_0.Location = New System.Drawing.Point(3, 4)
        Me._optLikeType_0.Name = "_optLikeType_0"
        Me._optLikeType_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optLikeType_0.Size = New System.Drawing.Size(73, 20)
        Me._optLikeType_0.TabIndex = 6
        Me._optLikeType_0.TabStop = True
        Me._optLikeType_0.Text = "含む"
        Me._optLikeType_0.UseVisualStyleBackColor = False
        '
        'txtOutLine
        '
        Me.txtOutLine.AcceptsReturn = True
        Me.txtOutLine.BackColor = System.Drawing.SystemColors.Window
        Me.txtOutLine.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOutLine.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOutLine.Location = New System.Drawing.Point(68, 62)
        Me.txtOutLine.MaxLength = 30
        Me.txtOutLine.Name = "txtOutLine"
        Me.txtOutLine.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOutLine.Size = New System.Drawing.Size(259, 19)
        Me.txtOutLine.TabIndex = 4
        Me.txtOutLine.Text = "Text1"
        '
        'comOutLineSearch
        '
        Me.comOutLineSearch.BackColor = System.Drawing.SystemColors.Control
        Me.comOutLineSearch.Cursor = System.Windows.Forms.Cursors.Default
        Me.comOutLineSearch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comOutLineSearch.Image = CType(resources.GetObject("comOutLineSearch.Image"), System.Drawing.Image)
        Me.comOutLineSearch.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comOutLineSearch.Location = New System.Drawing.Point(333, 51)
        Me.comOutLineSearch.Name = "comOutLineSearch"
        Me.comOutLineSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comOutLineSearch.Size = New System.Drawing.Size(91, 42)
        Me.comOutLineSearch.TabIndex = 6
        Me.comOutLineSearch.Text = "摘要辞書参照"
        Me.comOutLineSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comOutLineSearch.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me._optLikeType_0)
        Me.Panel1.Controls.Add(Me._optLikeType_1)
        Me.Panel1.Location = New System.Drawing.Point(68, 107)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(356, 27)
        Me.Panel1.TabIndex = 5
        '
        'lblTekiyo
        '
        Me.lblTekiyo.Location = New System.Drawing.Point(10, 62)
        Me.lblTekiyo.Name = "lblTekiyo"
        Me.lblTekiyo.Size = New System.Drawing.Size(55, 23)
        Me.lblTekiyo.TabIndex = 13
        Me.lblTekiyo.Text = "摘　要"
        Me.lblTekiyo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblChushutu
        '
        Me.lblChushutu.Location = New System.Drawing.Point(10, 111)
        Me.lblChushutu.Name = "lblChushutu"
        Me.lblChushutu.Size = New System.Drawing.Size(55, 23)
        Me.lblChushutu.TabIndex = 14
        Me.lblChushutu.Text = "抽　出"
        Me.lblChushutu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(55, 23)
        Me.Label1.TabIndex = 15
        Me.Label1.Text = "伝票日付"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(170, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 23)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "～"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dtpDenpStart
        '
        Me.dtpDenpStart.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!)
        Me.dtpDenpStart.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDenpStart.Location = New System.Drawing.Point(68, 12)
        Me.dtpDenpStart.MaxDate = New Date(2100, 12, 31, 0, 0, 0, 0)
        Me.dtpDenpStart.MinDate = New Date(1900, 1, 1, 0, 0, 0, 0)
        Me.dtpDenpStart.Name = "dtpDenpStart"
        Me.dtpDenpStart.Size = New System.Drawing.Size(100, 20)
        Me.dtpDenpStart.TabIndex = 2
        '
        'dtpDenpEnd
        '
        Me.dtpDenpEnd.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dtpDenpEnd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDenpEnd.Location = New System.Drawing.Point(227, 13)
        Me.dtpDenpEnd.Name = "dtpDenpEnd"
        Me.dtpDenpEnd.Size = New System.Drawing.Size(100, 20)
        Me.dtpDenpEnd.TabIndex = 3
        '
        'frmMon_OutLine
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(454, 206)
        Me.Controls.Add(Me.dtpDenpEnd)
        Me.Controls.Add(Me.dtpDenpStart)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblChushutu)
        Me.Controls.Add(Me.lblTekiyo)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.txtOutLine)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.comOutLineSearch)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 21)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMon_OutLine"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "摘要検索"
        Me.Picture1.ResumeLayout(False)
        CType(Me.optLikeType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.optOutLineType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents lblTekiyo As System.Windows.Forms.Label
    Friend WithEvents lblChushutu As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents dtpDenpStart As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpDenpEnd As System.Windows.Forms.DateTimePicker
#End Region 
End Class
