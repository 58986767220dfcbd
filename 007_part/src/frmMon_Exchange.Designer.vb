<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMon_Exchange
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMon_Exchange))
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.cmbMonth = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.PanelClose = New System.Windows.Forms.Panel
        Me.comClose = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.comJigyou = New System.Windows.Forms.Button
        Me.comSyusi = New System.Windows.Forms.Button
        Me.comTaisyaku = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.cmbNaibuTorihiki = New System.Windows.Forms.ComboBox
        Me.comMeisai = New System.Windows.Forms.Button
        Me.PanelProgreaBar = New System.Windows.Forms.Panel
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lblNowCalcu = New System.Windows.Forms.Label
        Me.Panel1.SuspendLayout()
        Me.PanelClose.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.PanelProgreaBar.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cmbMonth)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(414, 45)
        Me.Panel1.TabIndex = 0
        '
        'cmbMonth
        '
        Me.cmbMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMonth.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbMonth.FormattingEnabled = True
        Me.cmbMonth.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbMonth.Location = New System.Drawing.Point(88, 12)
        Me.cmbMonth.MaxLength = 2
        Me.cmbMonth.Name = "cmbMonth"
        Me.cmbMonth.Size = New System.Drawing.Size(119, 21)
        Me.cmbMonth.TabIndex = 17
        Me.cmbMonth.TabStop = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(20, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(54, 20)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "処理年月"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelClose
        '
        Me.PanelClose.BackColor = System.Drawing.SystemColors.ControlDark
        Me.PanelClose.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelClose.Controls.Add(Me.comClose)
        Me.PanelClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelClose.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.PanelClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelClose.Location = New System.Drawing.Point(0, 189)
        Me.PanelClose.Name = "PanelClose"
        Me.PanelClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelClose.Size = New System.Drawing.Size(414, 60)
        Me.PanelClose.TabIndex = 15
        Me.PanelClose.TabStop = True
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(286, 8)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(106, 42)
        Me.comClose.TabIndex = 13
        Me.comClose.TabStop = False
        Me.comClose.Text = "閉じる"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.comJigyou)
        Me.GroupBox1.Controls.Add(Me.comSyusi)
        Me.GroupBox1.Controls.Add(Me.comTaisyaku)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 123)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(390, 60)
        Me.GroupBox1.TabIndex = 20
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "内部取引集計"
        '
        'comJigyou
        '
        Me.comJigyou.BackColor = System.Drawing.SystemColors.Control
        Me.comJigyou.Cursor = System.Windows.Forms.Cursors.Default
        Me.comJigyou.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comJigyou.Location = New System.Drawing.Point(262, 18)
        Me.comJigyou.Name = "comJigyou"
        Me.comJigyou.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comJigyou.Size = New System.Drawing.Size(120, 36)
        Me.comJigyou.TabIndex = 21
        Me.comJigyou.TabStop = False
        Me.comJigyou.Text = "事業計算書印刷"
        Me.comJigyou.UseVisualStyleBackColor = True
        '
        'comSyusi
        '
        Me.comSyusi.BackColor = System.Drawing.SystemColors.Control
        Me.comSyusi.Cursor = System.Windows.Forms.Cursors.Default
        Me.comSyusi.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comSyusi.Location = New System.Drawing.Point(136, 18)
        Me.comSyusi.Name = "comSyusi"
        Me.comSyusi.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comSyusi.Size = New System.Drawing.Size(120, 36)
        Me.comSyusi.TabIndex = 20
        Me.comSyusi.TabStop = False
        Me.comSyusi.Text = "資金計算書印刷"
        Me.comSyusi.UseVisualStyleBackColor = True
        '
        'comTaisyaku
        '
        Me.comTaisyaku.BackColor = System.Drawing.SystemColors.Control
        Me.comTaisyaku.Cursor = System.Windows.Forms.Cursors.Default
        Me.comTaisyaku.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comTaisyaku.Location = New System.Drawing.Point(10, 18)
        Me.comTaisyaku.Name = "comTaisyaku"
        Me.comTaisyaku.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comTaisyaku.Size = New System.Drawing.Size(120, 36)
        Me.comTaisyaku.TabIndex = 19
        Me.comTaisyaku.TabStop = False
        Me.comTaisyaku.Text = "貸借対照表印刷"
        Me.comTaisyaku.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.cmbNaibuTorihiki)
        Me.GroupBox2.Controls.Add(Me.comMeisai)
        Me.GroupBox2.Location = New System.Drawing.Point(14, 51)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(388, 60)
        Me.GroupBox2.TabIndex = 21
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "内部取引明細"
        '
        'cmbNaibuTorihiki
        '
        Me.cmbNaibuTorihiki.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNaibuTorihiki.FormattingEnabled = True
        Me.cmbNaibuTorihiki.Location = New System.Drawing.Point(134, 27)
        Me.cmbNaibuTorihiki.Name = "cmbNaibuTorihiki"
        Me.cmbNaibuTorihiki.Size = New System.Drawing.Size(161, 20)
        Me.cmbNaibuTorihiki.TabIndex = 21
        Me.cmbNaibuTorihiki.TabStop = False
        '
        'comMeisai
        '
        Me.comMeisai.BackColor = System.Drawing.SystemColors.Control
        Me.comMeisai.Cursor = System.Windows.Forms.Cursors.Default
        Me.comMeisai.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comMeisai.Location = New System.Drawing.Point(8, 18)
        Me.comMeisai.Name = "comMeisai"
        Me.comMeisai.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comMeisai.Size = New System.Drawing.Size(120, 36)
        Me.comMeisai.TabIndex = 20
        Me.comMeisai.TabStop = False
        Me.comMeisai.Text = "明細書印刷"
        Me.comMeisai.UseVisualStyleBackColor = True
        '
        'PanelProgreaBar
        '
        Me.PanelProgreaBar.BackColor = System.Drawing.SystemColors.Control
        Me.PanelProgreaBar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelProgreaBar.Controls.Add(Me.ProgressBar1)
        Me.PanelProgreaBar.Controls.Add(Me.lblNowCalcu)
        Me.PanelProgreaBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelProgreaBar.Location = New System.Drawing.Point(0, 249)
        Me.PanelProgreaBar.Name = "PanelProgreaBar"
        Me.PanelProgreaBar.Size = New System.Drawing.Size(414, 22)
        Me.PanelProgreaBar.TabIndex = 22
        '
        'ProgressBar1
        '
        Me.ProgressBar1.BackColor = System.Drawing.SystemColors.Control
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProgressBar1.Location = New System.Drawing.Point(220, 0)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(190, 18)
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
        Me.lblNowCalcu.Size = New System.Drawing.Size(220, 18)
        Me.lblNowCalcu.TabIndex = 6
        Me.lblNowCalcu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmMon_Exchange
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Beige
        Me.ClientSize = New System.Drawing.Size(414, 271)
        Me.Controls.Add(Me.PanelProgreaBar)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PanelClose)
        Me.Controls.Add(Me.Panel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMon_Exchange"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "内部取引確認"
        Me.Panel1.ResumeLayout(False)
        Me.PanelClose.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.PanelProgreaBar.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents Panel1 As System.Windows.Forms.Panel
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents PanelClose As System.Windows.Forms.Panel
    Private WithEvents comClose As System.Windows.Forms.Button
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents comJigyou As System.Windows.Forms.Button
    Private WithEvents comSyusi As System.Windows.Forms.Button
    Private WithEvents comTaisyaku As System.Windows.Forms.Button
    Private WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Private WithEvents cmbNaibuTorihiki As System.Windows.Forms.ComboBox
    Private WithEvents comMeisai As System.Windows.Forms.Button
    Friend WithEvents cmbMonth As System.Windows.Forms.ComboBox
    Friend WithEvents PanelProgreaBar As System.Windows.Forms.Panel
    Public WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Public WithEvents lblNowCalcu As System.Windows.Forms.Label
End Class
