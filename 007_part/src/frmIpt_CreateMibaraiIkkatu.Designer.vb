<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIpt_CreateMibaraiIkkatu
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIpt_CreateMibaraiIkkatu))
        Me.comClose = New System.Windows.Forms.Button()
        Me.pnlTitle = New System.Windows.Forms.Panel()
        Me.lblSummary = New System.Windows.Forms.Label()
        Me.grpDenpyoSakuseiDate = New System.Windows.Forms.GroupBox()
        Me.lblDay = New System.Windows.Forms.Label()
        Me.lblMonth = New System.Windows.Forms.Label()
        Me.lblYear = New System.Windows.Forms.Label()
        Me.txtDay = New System.Windows.Forms.TextBox()
        Me.txtMonth = New System.Windows.Forms.TextBox()
        Me.txtYear = New System.Windows.Forms.TextBox()
        Me.cmdExec = New System.Windows.Forms.Button()
        Me.cmdPrint = New System.Windows.Forms.Button()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblNowCalcu = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pnlTitle.SuspendLayout()
        Me.grpDenpyoSakuseiDate.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(305, 125)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(99, 42)
        Me.comClose.TabIndex = 32
        Me.comClose.TabStop = False
        Me.comClose.Text = "閉じる"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = True
        '
        'pnlTitle
        '
        Me.pnlTitle.BackColor = System.Drawing.SystemColors.Control
        Me.pnlTitle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTitle.Controls.Add(Me.lblTitle)
        Me.pnlTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitle.Font = New System.Drawing.Font("MS UI Gothic", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.pnlTitle.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitle.Name = "pnlTitle"
        Me.pnlTitle.Size = New System.Drawing.Size(423, 39)
        Me.pnlTitle.TabIndex = 33
        Me.pnlTitle.Tag = ""
        '
        'lblSummary
        '
        Me.lblSummary.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSummary.ForeColor = System.Drawing.Color.MediumBlue
        Me.lblSummary.Location = New System.Drawing.Point(9, 42)
        Me.lblSummary.Name = "lblSummary"
        Me.lblSummary.Size = New System.Drawing.Size(395, 18)
        Me.lblSummary.TabIndex = 34
        Me.lblSummary.Text = "月次一括未払データから仕訳伝票を作成します。"
        Me.lblSummary.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpDenpyoSakuseiDate
        '
        Me.grpDenpyoSakuseiDate.Controls.Add(Me.lblDay)
        Me.grpDenpyoSakuseiDate.Controls.Add(Me.lblMonth)
        Me.grpDenpyoSakuseiDate.Controls.Add(Me.lblYear)
        Me.grpDenpyoSakuseiDate.Controls.Add(Me.txtDay)
        Me.grpDenpyoSakuseiDate.Controls.Add(Me.txtMonth)
        Me.grpDenpyoSakuseiDate.Controls.Add(Me.txtYear)
        Me.grpDenpyoSakuseiDate.Location = New System.Drawing.Point(25, 69)
        Me.grpDenpyoSakuseiDate.Name = "grpDenpyoSakuseiDate"
        Me.grpDenpyoSakuseiDate.Size = New System.Drawing.Size(379, 50)
        Me.grpDenpyoSakuseiDate.TabIndex = 36
        Me.grpDenpyoSakuseiDate.TabStop = False
        Me.grpDenpyoSakuseiDate.Text = "伝票作成日"
        '
        'lblDay
        '
        Me.lblDay.AutoSize = True
        Me.lblDay.Location = New System.Drawing.Point(216, 26)
        Me.lblDay.Name = "lblDay"
        Me.lblDay.Size = New System.Drawing.Size(17, 12)
        Me.lblDay.TabIndex = 5
        Me.lblDay.Text = "日"
        '
        'lblMonth
        '
        Me.lblMonth.AutoSize = True
        Me.lblMonth.Location = New System.Drawing.Point(163, 26)
        Me.lblMonth.Name = "lblMonth"
        Me.lblMonth.Size = New System.Drawing.Size(17, 12)
        Me.lblMonth.TabIndex = 4
        Me.lblMonth.Text = "月"
        '
        'lblYear
        '
        Me.lblYear.AutoSize = True
        Me.lblYear.Location = New System.Drawing.Point(108, 26)
        Me.lblYear.Name = "lblYear"
        Me.lblYear.Size = New System.Drawing.Size(17, 12)
        Me.lblYear.TabIndex = 3
        Me.lblYear.Text = "年"
        '
        'txtDay
        '
        Me.txtDay.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDay.Location = New System.Drawing.Point(185, 23)
        Me.txtDay.MaxLength = 2
        Me.txtDay.Name = "txtDay"
        Me.txtDay.Size = New System.Drawing.Size(28, 19)
        Me.txtDay.TabIndex = 2
        Me.txtDay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMonth
        '
        Me.txtMonth.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMonth.Location = New System.Drawing.Point(132, 23)
        Me.txtMonth.MaxLength = 2
        Me.txtMonth.Name = "txtMonth"
        Me.txtMonth.Size = New System.Drawing.Size(28, 19)
        Me.txtMonth.TabIndex = 1
        Me.txtMonth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtYear
        '
        Me.txtYear.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtYear.Location = New System.Drawing.Point(51, 23)
        Me.txtYear.MaxLength = 4
        Me.txtYear.Name = "txtYear"
        Me.txtYear.Size = New System.Drawing.Size(54, 19)
        Me.txtYear.TabIndex = 0
        Me.txtYear.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmdExec
        '
        Me.cmdExec.BackColor = System.Drawing.SystemColors.Control
        Me.cmdExec.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdExec.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdExec.Image = CType(resources.GetObject("cmdExec.Image"), System.Drawing.Image)
        Me.cmdExec.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdExec.Location = New System.Drawing.Point(190, 125)
        Me.cmdExec.Name = "cmdExec"
        Me.cmdExec.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdExec.Size = New System.Drawing.Size(99, 42)
        Me.cmdExec.TabIndex = 37
        Me.cmdExec.Text = "実　行"
        Me.cmdExec.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdExec.UseVisualStyleBackColor = True
        '
        'cmdPrint
        '
        Me.cmdPrint.BackColor = System.Drawing.SystemColors.Control
        Me.cmdPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmdPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmdPrint.Image = CType(resources.GetObject("cmdPrint.Image"), System.Drawing.Image)
        Me.cmdPrint.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.cmdPrint.Location = New System.Drawing.Point(25, 125)
        Me.cmdPrint.Name = "cmdPrint"
        Me.cmdPrint.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.cmdPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmdPrint.Size = New System.Drawing.Size(99, 42)
        Me.cmdPrint.TabIndex = 39
        Me.cmdPrint.TabStop = False
        Me.cmdPrint.Text = "確認印刷"
        Me.cmdPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.cmdPrint.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.ProgressBar1)
        Me.Panel2.Controls.Add(Me.lblNowCalcu)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 173)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.Panel2.Size = New System.Drawing.Size(423, 22)
        Me.Panel2.TabIndex = 40
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProgressBar1.Location = New System.Drawing.Point(193, 0)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(221, 18)
        Me.ProgressBar1.TabIndex = 1
        '
        'lblNowCalcu
        '
        Me.lblNowCalcu.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblNowCalcu.ForeColor = System.Drawing.Color.Firebrick
        Me.lblNowCalcu.Location = New System.Drawing.Point(5, 0)
        Me.lblNowCalcu.Name = "lblNowCalcu"
        Me.lblNowCalcu.Size = New System.Drawing.Size(188, 18)
        Me.lblNowCalcu.TabIndex = 0
        Me.lblNowCalcu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.SystemColors.Info
        Me.lblTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitle.Location = New System.Drawing.Point(0, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(421, 37)
        Me.lblTitle.TabIndex = 1
        Me.lblTitle.Text = "未払一括伝票作成処理"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmIpt_CreateMibaraiIkkatu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(423, 195)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.cmdPrint)
        Me.Controls.Add(Me.cmdExec)
        Me.Controls.Add(Me.grpDenpyoSakuseiDate)
        Me.Controls.Add(Me.lblSummary)
        Me.Controls.Add(Me.pnlTitle)
        Me.Controls.Add(Me.comClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIpt_CreateMibaraiIkkatu"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "未払一括伝票作成処理"
        Me.pnlTitle.ResumeLayout(False)
        Me.grpDenpyoSakuseiDate.ResumeLayout(False)
        Me.grpDenpyoSakuseiDate.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents comClose As System.Windows.Forms.Button
    Friend WithEvents pnlTitle As System.Windows.Forms.Panel
    Friend WithEvents lblSummary As System.Windows.Forms.Label
    Friend WithEvents grpDenpyoSakuseiDate As System.Windows.Forms.GroupBox
    Friend WithEvents txtDay As System.Windows.Forms.TextBox
    Friend WithEvents txtMonth As System.Windows.Forms.TextBox
    Friend WithEvents txtYear As System.Windows.Forms.TextBox
    Friend WithEvents lblDay As System.Windows.Forms.Label
    Friend WithEvents lblMonth As System.Windows.Forms.Label
    Friend WithEvents lblYear As System.Windows.Forms.Label
    Public WithEvents cmdExec As System.Windows.Forms.Button
    Private WithEvents cmdPrint As System.Windows.Forms.Button
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents lblNowCalcu As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
End Class
