<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIpt_JudgmentPrint
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'Visual Basic Form デザイナをサポートするために必要です。
		InitializeComponent()
	End Sub
	'フォームは Dispose をオーバーライドして、コンポーネント一覧をクリーンアップします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Visual Basic Form デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	'メモ: 以下のプロシージャは Visual Basic Form デザイナで必要です。
	'Visual Basic Form デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIpt_JudgmentPrint))
        Me.PanelBottom = New System.Windows.Forms.Panel
        Me.comCancel = New System.Windows.Forms.Button
        Me.PanelTop1 = New System.Windows.Forms.Panel
        Me.lblTitle = New System.Windows.Forms.Label
        Me.PanelTop2 = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.PanelClient = New System.Windows.Forms.Panel
        Me.Panel6 = New System.Windows.Forms.Panel
        Me.PanelPrint = New System.Windows.Forms.Panel
        Me.comHiKessai = New System.Windows.Forms.Button
        Me.comHoryu = New System.Windows.Forms.Button
        Me.PanelPrintSel = New System.Windows.Forms.Panel
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me._optPrintType_1 = New System.Windows.Forms.RadioButton
        Me._optPrintType_0 = New System.Windows.Forms.RadioButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lblNowCalcu = New System.Windows.Forms.Label
        Me.PanelBottom.SuspendLayout()
        Me.PanelTop1.SuspendLayout()
        Me.PanelTop2.SuspendLayout()
        Me.PanelClient.SuspendLayout()
        Me.Panel6.SuspendLayout()
        Me.PanelPrint.SuspendLayout()
        Me.PanelPrintSel.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelBottom
        '
        Me.PanelBottom.Controls.Add(Me.comCancel)
        Me.PanelBottom.Location = New System.Drawing.Point(0, 164)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(437, 52)
        Me.PanelBottom.TabIndex = 12
        '
        'comCancel
        '
        Me.comCancel.BackColor = System.Drawing.SystemColors.Control
        Me.comCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.comCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comCancel.Image = CType(resources.GetObject("comCancel.Image"), System.Drawing.Image)
        Me.comCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comCancel.Location = New System.Drawing.Point(307, 6)
        Me.comCancel.Name = "comCancel"
        Me.comCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comCancel.Size = New System.Drawing.Size(106, 42)
        Me.comCancel.TabIndex = 3
        Me.comCancel.Text = "閉じる"
        Me.comCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comCancel.UseVisualStyleBackColor = True
        '
        'PanelTop1
        '
        Me.PanelTop1.Controls.Add(Me.lblTitle)
        Me.PanelTop1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop1.Location = New System.Drawing.Point(0, 0)
        Me.PanelTop1.Name = "PanelTop1"
        Me.PanelTop1.Size = New System.Drawing.Size(437, 30)
        Me.PanelTop1.TabIndex = 13
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Honeydew
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(2, 2)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle.Size = New System.Drawing.Size(433, 23)
        Me.lblTitle.TabIndex = 11
        Me.lblTitle.Text = "Label6"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelTop2
        '
        Me.PanelTop2.BackColor = System.Drawing.SystemColors.Info
        Me.PanelTop2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelTop2.Controls.Add(Me.Label2)
        Me.PanelTop2.Controls.Add(Me.Label1)
        Me.PanelTop2.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop2.Location = New System.Drawing.Point(0, 30)
        Me.PanelTop2.Name = "PanelTop2"
        Me.PanelTop2.Size = New System.Drawing.Size(437, 42)
        Me.PanelTop2.TabIndex = 14
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.Color.ForestGreen
        Me.Label2.Location = New System.Drawing.Point(12, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(314, 13)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "被決裁または保留伝票の印刷ボタンをクリックしてください。"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.Color.ForestGreen
        Me.Label1.Location = New System.Drawing.Point(12, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(314, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "入力された伝票を印刷します。"
        '
        'PanelClient
        '
        Me.PanelClient.Controls.Add(Me.Panel6)
        Me.PanelClient.Controls.Add(Me.PanelPrintSel)
        Me.PanelClient.Location = New System.Drawing.Point(0, 72)
        Me.PanelClient.Name = "PanelClient"
        Me.PanelClient.Size = New System.Drawing.Size(437, 92)
        Me.PanelClient.TabIndex = 15
        '
        'Panel6
        '
        Me.Panel6.Controls.Add(Me.PanelPrint)
        Me.Panel6.Location = New System.Drawing.Point(140, 0)
        Me.Panel6.Name = "Panel6"
        Me.Panel6.Padding = New System.Windows.Forms.Padding(10, 13, 10, 11)
        Me.Panel6.Size = New System.Drawing.Size(297, 92)
        Me.Panel6.TabIndex = 15
        '
        'PanelPrint
        '
        Me.PanelPrint.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PanelPrint.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelPrint.Controls.Add(Me.comHiKessai)
        Me.PanelPrint.Controls.Add(Me.comHoryu)
        Me.PanelPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelPrint.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelPrint.Location = New System.Drawing.Point(10, 13)
        Me.PanelPrint.Name = "PanelPrint"
        Me.PanelPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelPrint.Size = New System.Drawing.Size(277, 68)
        Me.PanelPrint.TabIndex = 13
        Me.PanelPrint.TabStop = True
        '
        'comHiKessai
        '
        Me.comHiKessai.BackColor = System.Drawing.SystemColors.Control
        Me.comHiKessai.Cursor = System.Windows.Forms.Cursors.Default
        Me.comHiKessai.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comHiKessai.Image = CType(resources.GetObject("comHiKessai.Image"), System.Drawing.Image)
        Me.comHiKessai.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comHiKessai.Location = New System.Drawing.Point(17, 12)
        Me.comHiKessai.Name = "comHiKessai"
        Me.comHiKessai.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comHiKessai.Size = New System.Drawing.Size(106, 42)
        Me.comHiKessai.TabIndex = 0
        Me.comHiKessai.Text = "被決裁伝票印刷"
        Me.comHiKessai.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comHiKessai.UseVisualStyleBackColor = True
        '
        'comHoryu
        '
        Me.comHoryu.BackColor = System.Drawing.SystemColors.Control
        Me.comHoryu.Cursor = System.Windows.Forms.Cursors.Default
        Me.comHoryu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comHoryu.Image = CType(resources.GetObject("comHoryu.Image"), System.Drawing.Image)
        Me.comHoryu.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comHoryu.Location = New System.Drawing.Point(155, 12)
        Me.comHoryu.Name = "comHoryu"
        Me.comHoryu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comHoryu.Size = New System.Drawing.Size(106, 42)
        Me.comHoryu.TabIndex = 1
        Me.comHoryu.Text = "保留伝票印刷"
        Me.comHoryu.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comHoryu.UseVisualStyleBackColor = True
        '
        'PanelPrintSel
        '
        Me.PanelPrintSel.Controls.Add(Me.Frame1)
        Me.PanelPrintSel.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelPrintSel.Location = New System.Drawing.Point(0, 0)
        Me.PanelPrintSel.Name = "PanelPrintSel"
        Me.PanelPrintSel.Size = New System.Drawing.Size(140, 92)
        Me.PanelPrintSel.TabIndex = 14
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me._optPrintType_1)
        Me.Frame1.Controls.Add(Me._optPrintType_0)
        Me.Frame1.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Frame1.Location = New System.Drawing.Point(10, 6)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(121, 76)
        Me.Frame1.TabIndex = 14
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "印刷順序"
        '
        '_optPrintType_1
        '
        Me._optPrintType_1.BackColor = System.Drawing.SystemColors.Control
        Me._optPrintType_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optPrintType_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optPrintType_1.Location = New System.Drawing.Point(24, 48)
        Me._optPrintType_1.Name = "_optPrintType_1"
        Me._optPrintType_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optPrintType_1.Size = New System.Drawing.Size(94, 24)
        Me._optPrintType_1.TabIndex = 13
        Me._optPrintType_1.TabStop = True
        Me._optPrintType_1.Text = "伝票日付順"
        Me._optPrintType_1.UseVisualStyleBackColor = False
        '
        '_optPrintType_0
        '
        Me._optPrintType_0.BackColor = System.Drawing.SystemColors.Control
        Me._optPrintType_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optPrintType_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optPrintType_0.Location = New System.Drawing.Point(24, 22)
        Me._optPrintType_0.Name = "_optPrintType_0"
        Me._optPrintType_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optPrintType_0.Size = New System.Drawing.Size(94, 20)
        Me._optPrintType_0.TabIndex = 12
        Me._optPrintType_0.TabStop = True
        Me._optPrintType_0.Text = "伝票番号順"
        Me._optPrintType_0.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.ProgressBar1)
        Me.Panel1.Controls.Add(Me.lblNowCalcu)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 216)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(437, 22)
        Me.Panel1.TabIndex = 16
        '
        'ProgressBar1
        '
        Me.ProgressBar1.BackColor = System.Drawing.SystemColors.Control
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProgressBar1.Location = New System.Drawing.Point(230, 0)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(203, 18)
        Me.ProgressBar1.TabIndex = 7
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
        Me.lblNowCalcu.Size = New System.Drawing.Size(230, 18)
        Me.lblNowCalcu.TabIndex = 6
        Me.lblNowCalcu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmIpt_JudgmentPrint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(437, 238)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PanelClient)
        Me.Controls.Add(Me.PanelTop2)
        Me.Controls.Add(Me.PanelTop1)
        Me.Controls.Add(Me.PanelBottom)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIpt_JudgmentPrint"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "決裁依頼書印刷"
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelTop1.ResumeLayout(False)
        Me.PanelTop2.ResumeLayout(False)
        Me.PanelClient.ResumeLayout(False)
        Me.Panel6.ResumeLayout(False)
        Me.PanelPrint.ResumeLayout(False)
        Me.PanelPrintSel.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents PanelBottom As System.Windows.Forms.Panel
    Private WithEvents comCancel As System.Windows.Forms.Button
    Private WithEvents PanelTop1 As System.Windows.Forms.Panel
    Private WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents PanelTop2 As System.Windows.Forms.Panel
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents PanelClient As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Private WithEvents PanelPrint As System.Windows.Forms.Panel
    Private WithEvents comHiKessai As System.Windows.Forms.Button
    Private WithEvents comHoryu As System.Windows.Forms.Button
    Friend WithEvents PanelPrintSel As System.Windows.Forms.Panel
    Private WithEvents Frame1 As System.Windows.Forms.GroupBox
    Private WithEvents _optPrintType_1 As System.Windows.Forms.RadioButton
    Private WithEvents _optPrintType_0 As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Public WithEvents lblNowCalcu As System.Windows.Forms.Label
#End Region
End Class
