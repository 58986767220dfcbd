<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIpt_MibaraiIkkatuComCopy
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(Disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIpt_MibaraiIkkatuComCopy))
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.comOk = New System.Windows.Forms.Button
        Me.comCancel = New System.Windows.Forms.Button
        Me.lblMsg = New System.Windows.Forms.Label
        Me.lblMsg1 = New System.Windows.Forms.Label
        Me.PanelTop = New System.Windows.Forms.Panel
        Me.cmbOprtMonth = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label3 = New System.Windows.Forms.Label
        Me.Image1 = New System.Windows.Forms.PictureBox
        Me.Panel2.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel2.Controls.Add(Me.comOk)
        Me.Panel2.Controls.Add(Me.comCancel)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel2.Location = New System.Drawing.Point(0, 113)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(304, 55)
        Me.Panel2.TabIndex = 8
        '
        'comOk
        '
        Me.comOk.BackColor = System.Drawing.SystemColors.Control
        Me.comOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.comOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comOk.Image = CType(resources.GetObject("comOk.Image"), System.Drawing.Image)
        Me.comOk.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comOk.Location = New System.Drawing.Point(75, 2)
        Me.comOk.Name = "comOk"
        Me.comOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comOk.Size = New System.Drawing.Size(106, 42)
        Me.comOk.TabIndex = 160
        Me.comOk.Text = "実　行"
        Me.comOk.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comOk.UseVisualStyleBackColor = True
        '
        'comCancel
        '
        Me.comCancel.BackColor = System.Drawing.SystemColors.Control
        Me.comCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.comCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comCancel.Image = CType(resources.GetObject("comCancel.Image"), System.Drawing.Image)
        Me.comCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comCancel.Location = New System.Drawing.Point(187, 2)
        Me.comCancel.Name = "comCancel"
        Me.comCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comCancel.Size = New System.Drawing.Size(106, 42)
        Me.comCancel.TabIndex = 159
        Me.comCancel.TabStop = False
        Me.comCancel.Text = "キャンセル"
        Me.comCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comCancel.UseVisualStyleBackColor = True
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.SystemColors.Info
        Me.lblMsg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMsg.Location = New System.Drawing.Point(7, 7)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg.Size = New System.Drawing.Size(241, 48)
        Me.lblMsg.TabIndex = 4
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMsg1
        '
        Me.lblMsg1.AutoSize = True
        Me.lblMsg1.Location = New System.Drawing.Point(337, 43)
        Me.lblMsg1.Name = "lblMsg1"
        Me.lblMsg1.Size = New System.Drawing.Size(0, 13)
        Me.lblMsg1.TabIndex = 5
        Me.lblMsg1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblMsg1.Visible = False
        '
        'PanelTop
        '
        Me.PanelTop.BackColor = System.Drawing.SystemColors.Info
        Me.PanelTop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelTop.Controls.Add(Me.Panel1)
        Me.PanelTop.Controls.Add(Me.Label1)
        Me.PanelTop.Controls.Add(Me.cmbOprtMonth)
        Me.PanelTop.Controls.Add(Me.lblMsg1)
        Me.PanelTop.Controls.Add(Me.lblMsg)
        Me.PanelTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelTop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Padding = New System.Windows.Forms.Padding(7, 7, 7, 5)
        Me.PanelTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelTop.Size = New System.Drawing.Size(304, 168)
        Me.PanelTop.TabIndex = 3
        '
        'cmbOprtMonth
        '
        Me.cmbOprtMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOprtMonth.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbOprtMonth.FormattingEnabled = True
        Me.cmbOprtMonth.Location = New System.Drawing.Point(76, 61)
        Me.cmbOprtMonth.Name = "cmbOprtMonth"
        Me.cmbOprtMonth.Size = New System.Drawing.Size(105, 23)
        Me.cmbOprtMonth.TabIndex = 6
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Label1.Location = New System.Drawing.Point(7, 61)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 23)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "処理年月"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Info
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Image1)
        Me.Panel1.Location = New System.Drawing.Point(10, 7)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(284, 49)
        Me.Panel1.TabIndex = 9
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(58, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(212, 50)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "前回の未払一括入力をコピーします。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "処理年月を確認して実行し" & _
            "てください。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(7, 7)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(36, 36)
        Me.Image1.TabIndex = 6
        Me.Image1.TabStop = False
        '
        'frmIpt_MibaraiIkkatuComCopy
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Info
        Me.ClientSize = New System.Drawing.Size(304, 168)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.PanelTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(71, 164)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIpt_MibaraiIkkatuComCopy"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "コ ピ ー"
        Me.Panel2.ResumeLayout(False)
        Me.PanelTop.ResumeLayout(False)
        Me.PanelTop.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents Panel2 As System.Windows.Forms.Panel
    Private WithEvents lblMsg As System.Windows.Forms.Label
    Private WithEvents lblMsg1 As System.Windows.Forms.Label
    Private WithEvents PanelTop As System.Windows.Forms.Panel
    Private WithEvents comCancel As System.Windows.Forms.Button
    Public WithEvents comOk As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents cmbOprtMonth As System.Windows.Forms.ComboBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Image1 As System.Windows.Forms.PictureBox
End Class
