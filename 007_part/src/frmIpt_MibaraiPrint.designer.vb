<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIpt_MibaraiPrint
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIpt_MibaraiPrint))
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ButtonKamoku = New System.Windows.Forms.Button
        Me.ButtonGyosya = New System.Windows.Forms.Button
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.RadioButton3 = New System.Windows.Forms.RadioButton
        Me.RadioButton2 = New System.Windows.Forms.RadioButton
        Me.RadioButton1 = New System.Windows.Forms.RadioButton
        Me.ButtonKamokuVotes = New System.Windows.Forms.Button
        Me.ButtonGyosyaVotes = New System.Windows.Forms.Button
        Me.PanelBottom = New System.Windows.Forms.Panel
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lblNowCalcu = New System.Windows.Forms.Label
        Me.Panel5 = New System.Windows.Forms.Panel
        Me.comClose = New System.Windows.Forms.Button
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.ButtonDenpyoSakusei = New System.Windows.Forms.Button
        Me.ButtonShiharaiSyoko = New System.Windows.Forms.Button
        Me.Panel2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.Panel4.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.GroupBox1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(423, 72)
        Me.Panel2.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.ButtonKamoku)
        Me.GroupBox1.Controls.Add(Me.ButtonGyosya)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(408, 62)
        Me.GroupBox1.TabIndex = 4
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "一覧印刷"
        '
        'ButtonKamoku
        '
        Me.ButtonKamoku.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonKamoku.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonKamoku.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonKamoku.Location = New System.Drawing.Point(274, 16)
        Me.ButtonKamoku.Name = "ButtonKamoku"
        Me.ButtonKamoku.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonKamoku.Size = New System.Drawing.Size(120, 36)
        Me.ButtonKamoku.TabIndex = 5
        Me.ButtonKamoku.TabStop = False
        Me.ButtonKamoku.Text = "科目順一覧印刷"
        Me.ButtonKamoku.UseVisualStyleBackColor = True
        '
        'ButtonGyosya
        '
        Me.ButtonGyosya.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonGyosya.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonGyosya.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonGyosya.Location = New System.Drawing.Point(117, 16)
        Me.ButtonGyosya.Name = "ButtonGyosya"
        Me.ButtonGyosya.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonGyosya.Size = New System.Drawing.Size(120, 36)
        Me.ButtonGyosya.TabIndex = 4
        Me.ButtonGyosya.TabStop = False
        Me.ButtonGyosya.Text = "業者順一覧印刷"
        Me.ButtonGyosya.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.GroupBox2)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel3.Location = New System.Drawing.Point(0, 72)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(423, 86)
        Me.Panel3.TabIndex = 3
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.RadioButton3)
        Me.GroupBox2.Controls.Add(Me.RadioButton2)
        Me.GroupBox2.Controls.Add(Me.RadioButton1)
        Me.GroupBox2.Controls.Add(Me.ButtonKamokuVotes)
        Me.GroupBox2.Controls.Add(Me.ButtonGyosyaVotes)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 4)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(408, 76)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "集計印刷"
        '
        'RadioButton3
        '
        Me.RadioButton3.AutoSize = True
        Me.RadioButton3.Location = New System.Drawing.Point(35, 53)
        Me.RadioButton3.Name = "RadioButton3"
        Me.RadioButton3.Size = New System.Drawing.Size(51, 17)
        Me.RadioButton3.TabIndex = 9
        Me.RadioButton3.TabStop = True
        Me.RadioButton3.Text = "自動"
        Me.RadioButton3.UseVisualStyleBackColor = True
        '
        'RadioButton2
        '
        Me.RadioButton2.AutoSize = True
        Me.RadioButton2.Location = New System.Drawing.Point(35, 36)
        Me.RadioButton2.Name = "RadioButton2"
        Me.RadioButton2.Size = New System.Drawing.Size(43, 17)
        Me.RadioButton2.TabIndex = 8
        Me.RadioButton2.TabStop = True
        Me.RadioButton2.Text = "Ａ３"
        Me.RadioButton2.UseVisualStyleBackColor = True
        '
        'RadioButton1
        '
        Me.RadioButton1.AutoSize = True
        Me.RadioButton1.Location = New System.Drawing.Point(35, 19)
        Me.RadioButton1.Name = "RadioButton1"
        Me.RadioButton1.Size = New System.Drawing.Size(43, 17)
        Me.RadioButton1.TabIndex = 7
        Me.RadioButton1.TabStop = True
        Me.RadioButton1.Text = "Ａ４"
        Me.RadioButton1.UseVisualStyleBackColor = True
        '
        'ButtonKamokuVotes
        '
        Me.ButtonKamokuVotes.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonKamokuVotes.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonKamokuVotes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonKamokuVotes.Location = New System.Drawing.Point(274, 22)
        Me.ButtonKamokuVotes.Name = "ButtonKamokuVotes"
        Me.ButtonKamokuVotes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonKamokuVotes.Size = New System.Drawing.Size(120, 36)
        Me.ButtonKamokuVotes.TabIndex = 6
        Me.ButtonKamokuVotes.TabStop = False
        Me.ButtonKamokuVotes.Text = "科目別集計印刷"
        Me.ButtonKamokuVotes.UseVisualStyleBackColor = True
        '
        'ButtonGyosyaVotes
        '
        Me.ButtonGyosyaVotes.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonGyosyaVotes.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonGyosyaVotes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonGyosyaVotes.Location = New System.Drawing.Point(117, 22)
        Me.ButtonGyosyaVotes.Name = "ButtonGyosyaVotes"
        Me.ButtonGyosyaVotes.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonGyosyaVotes.Size = New System.Drawing.Size(120, 36)
        Me.ButtonGyosyaVotes.TabIndex = 5
        Me.ButtonGyosyaVotes.TabStop = False
        Me.ButtonGyosyaVotes.Text = "業者別集計印刷"
        Me.ButtonGyosyaVotes.UseVisualStyleBackColor = True
        '
        'PanelBottom
        '
        Me.PanelBottom.BackColor = System.Drawing.SystemColors.Control
        Me.PanelBottom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelBottom.Controls.Add(Me.ProgressBar1)
        Me.PanelBottom.Controls.Add(Me.lblNowCalcu)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.Location = New System.Drawing.Point(0, 265)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(423, 22)
        Me.PanelBottom.TabIndex = 15
        '
        'ProgressBar1
        '
        Me.ProgressBar1.BackColor = System.Drawing.SystemColors.Control
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProgressBar1.Location = New System.Drawing.Point(220, 0)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(199, 18)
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
        'Panel5
        '
        Me.Panel5.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel5.Controls.Add(Me.comClose)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel5.Location = New System.Drawing.Point(0, 211)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(423, 54)
        Me.Panel5.TabIndex = 16
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(294, 3)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(106, 42)
        Me.comClose.TabIndex = 2
        Me.comClose.TabStop = False
        Me.comClose.Text = "閉じる"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = True
        '
        'Panel4
        '
        Me.Panel4.Controls.Add(Me.ButtonDenpyoSakusei)
        Me.Panel4.Controls.Add(Me.ButtonShiharaiSyoko)
        Me.Panel4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel4.Location = New System.Drawing.Point(0, 158)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(423, 53)
        Me.Panel4.TabIndex = 17
        '
        'ButtonDenpyoSakusei
        '
        Me.ButtonDenpyoSakusei.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonDenpyoSakusei.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonDenpyoSakusei.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonDenpyoSakusei.Location = New System.Drawing.Point(282, 6)
        Me.ButtonDenpyoSakusei.Name = "ButtonDenpyoSakusei"
        Me.ButtonDenpyoSakusei.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonDenpyoSakusei.Size = New System.Drawing.Size(120, 36)
        Me.ButtonDenpyoSakusei.TabIndex = 4
        Me.ButtonDenpyoSakusei.TabStop = False
        Me.ButtonDenpyoSakusei.Text = "伝票生成確認印刷"
        Me.ButtonDenpyoSakusei.UseVisualStyleBackColor = True
        '
        'ButtonShiharaiSyoko
        '
        Me.ButtonShiharaiSyoko.BackColor = System.Drawing.SystemColors.Control
        Me.ButtonShiharaiSyoko.Cursor = System.Windows.Forms.Cursors.Default
        Me.ButtonShiharaiSyoko.ForeColor = System.Drawing.SystemColors.ControlText
        Me.ButtonShiharaiSyoko.Location = New System.Drawing.Point(125, 6)
        Me.ButtonShiharaiSyoko.Name = "ButtonShiharaiSyoko"
        Me.ButtonShiharaiSyoko.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ButtonShiharaiSyoko.Size = New System.Drawing.Size(120, 36)
        Me.ButtonShiharaiSyoko.TabIndex = 3
        Me.ButtonShiharaiSyoko.TabStop = False
        Me.ButtonShiharaiSyoko.Text = "支払証拠書類印刷"
        Me.ButtonShiharaiSyoko.UseVisualStyleBackColor = True
        '
        'frmIpt_MibaraiPrint
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Beige
        Me.ClientSize = New System.Drawing.Size(423, 287)
        Me.Controls.Add(Me.Panel4)
        Me.Controls.Add(Me.Panel5)
        Me.Controls.Add(Me.PanelBottom)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIpt_MibaraiPrint"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "未払明細表印刷"
        Me.Panel2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.PanelBottom.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.Panel4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Public WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Public WithEvents lblNowCalcu As System.Windows.Forms.Label
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Public WithEvents comClose As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents ButtonKamoku As System.Windows.Forms.Button
    Public WithEvents ButtonGyosya As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Public WithEvents ButtonKamokuVotes As System.Windows.Forms.Button
    Public WithEvents ButtonGyosyaVotes As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Public WithEvents ButtonDenpyoSakusei As System.Windows.Forms.Button
    Public WithEvents ButtonShiharaiSyoko As System.Windows.Forms.Button
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
End Class
