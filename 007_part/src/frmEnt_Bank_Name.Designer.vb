<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEnt_Bank_Name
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEnt_Bank_Name))
        Me.PanelBottom = New System.Windows.Forms.Panel
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.PanelFill = New System.Windows.Forms.Panel
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.grpBox2 = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtBankKana = New System.Windows.Forms.TextBox
        Me.txtBankName = New System.Windows.Forms.TextBox
        Me.grpBox1 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblAfterBankName = New System.Windows.Forms.Label
        Me.lblAfterBankKana = New System.Windows.Forms.Label
        Me.txtBankCode = New System.Windows.Forms.TextBox
        Me.PanelBottom.SuspendLayout()
        Me.PanelFill.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpBox2.SuspendLayout()
        Me.grpBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'PanelBottom
        '
        Me.PanelBottom.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PanelBottom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelBottom.Controls.Add(Me.btnClose)
        Me.PanelBottom.Controls.Add(Me.btnOk)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.Location = New System.Drawing.Point(0, 187)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(436, 54)
        Me.PanelBottom.TabIndex = 0
        '
        'btnClose
        '
        Me.btnClose.BackColor = System.Drawing.SystemColors.Control
        Me.btnClose.Image = CType(resources.GetObject("btnClose.Image"), System.Drawing.Image)
        Me.btnClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnClose.Location = New System.Drawing.Point(320, 5)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(106, 42)
        Me.btnClose.TabIndex = 2
        Me.btnClose.TabStop = False
        Me.btnClose.Text = "閉じる"
        Me.btnClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnClose.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.BackColor = System.Drawing.SystemColors.Control
        Me.btnOk.Image = CType(resources.GetObject("btnOk.Image"), System.Drawing.Image)
        Me.btnOk.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnOk.Location = New System.Drawing.Point(202, 4)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(106, 42)
        Me.btnOk.TabIndex = 3
        Me.btnOk.Text = "登　録"
        Me.btnOk.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'PanelFill
        '
        Me.PanelFill.Controls.Add(Me.PictureBox1)
        Me.PanelFill.Controls.Add(Me.grpBox2)
        Me.PanelFill.Controls.Add(Me.grpBox1)
        Me.PanelFill.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelFill.Location = New System.Drawing.Point(0, 0)
        Me.PanelFill.Name = "PanelFill"
        Me.PanelFill.Size = New System.Drawing.Size(436, 187)
        Me.PanelFill.TabIndex = 1
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(195, 82)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(24, 24)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 5
        Me.PictureBox1.TabStop = False
        '
        'grpBox2
        '
        Me.grpBox2.Controls.Add(Me.Label5)
        Me.grpBox2.Controls.Add(Me.Label6)
        Me.grpBox2.Controls.Add(Me.txtBankKana)
        Me.grpBox2.Controls.Add(Me.txtBankName)
        Me.grpBox2.ForeColor = System.Drawing.Color.MediumBlue
        Me.grpBox2.Location = New System.Drawing.Point(8, 104)
        Me.grpBox2.Name = "grpBox2"
        Me.grpBox2.Size = New System.Drawing.Size(420, 70)
        Me.grpBox2.TabIndex = 4
        Me.grpBox2.TabStop = False
        Me.grpBox2.Text = "新銀行名"
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(120, 42)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 20)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "ﾌﾘｶﾞﾅ"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(120, 17)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(53, 20)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "銀行名"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtBankKana
        '
        Me.txtBankKana.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtBankKana.Location = New System.Drawing.Point(174, 42)
        Me.txtBankKana.MaxLength = 15
        Me.txtBankKana.Name = "txtBankKana"
        Me.txtBankKana.Size = New System.Drawing.Size(230, 20)
        Me.txtBankKana.TabIndex = 2
        Me.txtBankKana.Text = "ｱｱｱｱｱｱｱｱｱｱｵｵｵｵｵ"
        '
        'txtBankName
        '
        Me.txtBankName.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBankName.Location = New System.Drawing.Point(174, 17)
        Me.txtBankName.MaxLength = 20
        Me.txtBankName.Name = "txtBankName"
        Me.txtBankName.Size = New System.Drawing.Size(230, 20)
        Me.txtBankName.TabIndex = 1
        '
        'grpBox1
        '
        Me.grpBox1.Controls.Add(Me.Label3)
        Me.grpBox1.Controls.Add(Me.Label2)
        Me.grpBox1.Controls.Add(Me.Label1)
        Me.grpBox1.Controls.Add(Me.lblAfterBankName)
        Me.grpBox1.Controls.Add(Me.lblAfterBankKana)
        Me.grpBox1.Controls.Add(Me.txtBankCode)
        Me.grpBox1.ForeColor = System.Drawing.Color.DodgerBlue
        Me.grpBox1.Location = New System.Drawing.Point(8, 10)
        Me.grpBox1.Name = "grpBox1"
        Me.grpBox1.Size = New System.Drawing.Size(420, 70)
        Me.grpBox1.TabIndex = 3
        Me.grpBox1.TabStop = False
        Me.grpBox1.Text = "旧銀行名"
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(120, 42)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 20)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "ﾌﾘｶﾞﾅ"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(120, 17)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 20)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "銀行名"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(5, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 20)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "銀行番号"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAfterBankName
        '
        Me.lblAfterBankName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAfterBankName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAfterBankName.Location = New System.Drawing.Point(174, 17)
        Me.lblAfterBankName.Name = "lblAfterBankName"
        Me.lblAfterBankName.Size = New System.Drawing.Size(230, 20)
        Me.lblAfterBankName.TabIndex = 1
        Me.lblAfterBankName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblAfterBankKana
        '
        Me.lblAfterBankKana.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAfterBankKana.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblAfterBankKana.Location = New System.Drawing.Point(174, 42)
        Me.lblAfterBankKana.Name = "lblAfterBankKana"
        Me.lblAfterBankKana.Size = New System.Drawing.Size(230, 20)
        Me.lblAfterBankKana.TabIndex = 2
        Me.lblAfterBankKana.Text = "123456789012345"
        Me.lblAfterBankKana.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBankCode
        '
        Me.txtBankCode.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBankCode.Location = New System.Drawing.Point(75, 17)
        Me.txtBankCode.MaxLength = 4
        Me.txtBankCode.Name = "txtBankCode"
        Me.txtBankCode.Size = New System.Drawing.Size(43, 20)
        Me.txtBankCode.TabIndex = 0
        '
        'frmEnt_Bank_Name
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(436, 241)
        Me.Controls.Add(Me.PanelFill)
        Me.Controls.Add(Me.PanelBottom)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEnt_Bank_Name"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "銀行名変更"
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelFill.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpBox2.ResumeLayout(False)
        Me.grpBox2.PerformLayout()
        Me.grpBox1.ResumeLayout(False)
        Me.grpBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents PanelFill As System.Windows.Forms.Panel
    Friend WithEvents txtBankCode As System.Windows.Forms.TextBox
    Friend WithEvents lblAfterBankName As System.Windows.Forms.Label
    Friend WithEvents lblAfterBankKana As System.Windows.Forms.Label
    Friend WithEvents grpBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents grpBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtBankKana As System.Windows.Forms.TextBox
    Friend WithEvents txtBankName As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class
