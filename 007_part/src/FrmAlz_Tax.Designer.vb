<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmAlz_Tax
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmAlz_Tax))
        Me.Label1 = New System.Windows.Forms.Label
        Me.comPrintTaisyaku = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.ComboBoxMonth = New System.Windows.Forms.ComboBox
        Me.pnlButton = New System.Windows.Forms.Panel
        Me.Picture1 = New System.Windows.Forms.Panel
        Me.ButtonClose = New System.Windows.Forms.Button
        Me.pnlProgressBar = New System.Windows.Forms.Panel
        Me.lblNowCalcu = New System.Windows.Forms.Label
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RadioButtonServiceKubun = New System.Windows.Forms.RadioButton
        Me.RadioButtonKamoku = New System.Windows.Forms.RadioButton
        Me.pnlButton.SuspendLayout()
        Me.Picture1.SuspendLayout()
        Me.pnlProgressBar.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Label1.Location = New System.Drawing.Point(10, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(293, 12)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "すべてのサービス区分の簡易課税区分を印刷します。"
        '
        'comPrintTaisyaku
        '
        Me.comPrintTaisyaku.BackColor = System.Drawing.SystemColors.Control
        Me.comPrintTaisyaku.Cursor = System.Windows.Forms.Cursors.Default
        Me.comPrintTaisyaku.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comPrintTaisyaku.Location = New System.Drawing.Point(266, 73)
        Me.comPrintTaisyaku.Name = "comPrintTaisyaku"
        Me.comPrintTaisyaku.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comPrintTaisyaku.Size = New System.Drawing.Size(120, 36)
        Me.comPrintTaisyaku.TabIndex = 10
        Me.comPrintTaisyaku.Tag = "0"
        Me.comPrintTaisyaku.Text = "簡易課税印刷"
        Me.comPrintTaisyaku.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(12, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 19
        Me.Label2.Text = "処理年月"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ComboBoxMonth
        '
        Me.ComboBoxMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxMonth.FormattingEnabled = True
        Me.ComboBoxMonth.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.ComboBoxMonth.Location = New System.Drawing.Point(79, 44)
        Me.ComboBoxMonth.MaxLength = 2
        Me.ComboBoxMonth.Name = "ComboBoxMonth"
        Me.ComboBoxMonth.Size = New System.Drawing.Size(119, 20)
        Me.ComboBoxMonth.TabIndex = 18
        Me.ComboBoxMonth.TabStop = False
        '
        'pnlButton
        '
        Me.pnlButton.Controls.Add(Me.Picture1)
        Me.pnlButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButton.Location = New System.Drawing.Point(0, 131)
        Me.pnlButton.Name = "pnlButton"
        Me.pnlButton.Size = New System.Drawing.Size(409, 60)
        Me.pnlButton.TabIndex = 20
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Controls.Add(Me.ButtonClose)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(0, 0)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(409, 60)
        Me.Picture1.TabIndex = 5
        Me.Picture1.TabStop = True
        '
        'ButtonClose
        '
        Me.ButtonClose.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonClose.Image = CType(resources.GetObject("ButtonClose.Image"), System.Drawing.Image)
        Me.ButtonClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.ButtonClose.Location = New System.Drawing.Point(278, 6)
        Me.ButtonClose.Name = "ButtonClose"
        Me.ButtonClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonClose.Size = New System.Drawing.Size(106, 46)
        Me.ButtonClose.TabIndex = 6
        Me.ButtonClose.TabStop = False
        Me.ButtonClose.Text = "閉じる"
        Me.ButtonClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.ButtonClose.UseVisualStyleBackColor = False
        '
        'pnlProgressBar
        '
        Me.pnlProgressBar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlProgressBar.Controls.Add(Me.lblNowCalcu)
        Me.pnlProgressBar.Controls.Add(Me.ProgressBar1)
        Me.pnlProgressBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlProgressBar.Location = New System.Drawing.Point(0, 191)
        Me.pnlProgressBar.Name = "pnlProgressBar"
        Me.pnlProgressBar.Size = New System.Drawing.Size(409, 22)
        Me.pnlProgressBar.TabIndex = 21
        '
        'lblNowCalcu
        '
        Me.lblNowCalcu.BackColor = System.Drawing.SystemColors.Control
        Me.lblNowCalcu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNowCalcu.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNowCalcu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNowCalcu.ForeColor = System.Drawing.Color.Firebrick
        Me.lblNowCalcu.Location = New System.Drawing.Point(0, 0)
        Me.lblNowCalcu.Name = "lblNowCalcu"
        Me.lblNowCalcu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNowCalcu.Size = New System.Drawing.Size(235, 18)
        Me.lblNowCalcu.TabIndex = 10
        Me.lblNowCalcu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.ProgressBar1.Location = New System.Drawing.Point(235, 0)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(170, 18)
        Me.ProgressBar1.TabIndex = 7
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButtonServiceKubun)
        Me.GroupBox1.Controls.Add(Me.RadioButtonKamoku)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 73)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(222, 52)
        Me.GroupBox1.TabIndex = 22
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "印刷種別"
        '
        'RadioButtonServiceKubun
        '
        Me.RadioButtonServiceKubun.AutoSize = True
        Me.RadioButtonServiceKubun.Location = New System.Drawing.Point(102, 23)
        Me.RadioButtonServiceKubun.Name = "RadioButtonServiceKubun"
        Me.RadioButtonServiceKubun.Size = New System.Drawing.Size(95, 16)
        Me.RadioButtonServiceKubun.TabIndex = 1
        Me.RadioButtonServiceKubun.Text = "サービス区分"
        Me.RadioButtonServiceKubun.UseVisualStyleBackColor = True
        '
        'RadioButtonKamoku
        '
        Me.RadioButtonKamoku.AutoSize = True
        Me.RadioButtonKamoku.Location = New System.Drawing.Point(20, 23)
        Me.RadioButtonKamoku.Name = "RadioButtonKamoku"
        Me.RadioButtonKamoku.Size = New System.Drawing.Size(47, 16)
        Me.RadioButtonKamoku.TabIndex = 0
        Me.RadioButtonKamoku.Text = "科目"
        Me.RadioButtonKamoku.UseVisualStyleBackColor = True
        '
        'FrmAlz_Tax
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Beige
        Me.ClientSize = New System.Drawing.Size(409, 213)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.pnlButton)
        Me.Controls.Add(Me.comPrintTaisyaku)
        Me.Controls.Add(Me.pnlProgressBar)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.ComboBoxMonth)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "FrmAlz_Tax"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "消費税"
        Me.pnlButton.ResumeLayout(False)
        Me.Picture1.ResumeLayout(False)
        Me.pnlProgressBar.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents comPrintTaisyaku As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents ComboBoxMonth As System.Windows.Forms.ComboBox
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Private WithEvents Picture1 As System.Windows.Forms.Panel
    Private WithEvents ButtonClose As System.Windows.Forms.Button
    Friend WithEvents pnlProgressBar As System.Windows.Forms.Panel
    Private WithEvents lblNowCalcu As System.Windows.Forms.Label
    Private WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonServiceKubun As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonKamoku As System.Windows.Forms.RadioButton
End Class
