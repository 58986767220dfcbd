<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMessage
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMessage))
        Me.btnAllData = New System.Windows.Forms.Button
        Me.btnAppendData = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.PanelBottom = New System.Windows.Forms.Panel
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.Image1 = New System.Windows.Forms.PictureBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.PanelBottom.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnAllData
        '
        Me.btnAllData.BackColor = System.Drawing.SystemColors.Control
        Me.btnAllData.Image = CType(resources.GetObject("btnAllData.Image"), System.Drawing.Image)
        Me.btnAllData.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnAllData.Location = New System.Drawing.Point(114, 8)
        Me.btnAllData.Name = "btnAllData"
        Me.btnAllData.Size = New System.Drawing.Size(90, 48)
        Me.btnAllData.TabIndex = 1
        Me.btnAllData.Text = "取込開始"
        Me.btnAllData.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAllData.UseVisualStyleBackColor = False
        '
        'btnAppendData
        '
        Me.btnAppendData.BackColor = System.Drawing.SystemColors.Control
        Me.btnAppendData.Image = CType(resources.GetObject("btnAppendData.Image"), System.Drawing.Image)
        Me.btnAppendData.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnAppendData.Location = New System.Drawing.Point(230, 8)
        Me.btnAppendData.Name = "btnAppendData"
        Me.btnAppendData.Size = New System.Drawing.Size(90, 48)
        Me.btnAppendData.TabIndex = 2
        Me.btnAppendData.Text = "追加取込"
        Me.btnAppendData.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnAppendData.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnCancel.Location = New System.Drawing.Point(344, 8)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(90, 48)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "処理中止"
        Me.btnCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'PanelBottom
        '
        Me.PanelBottom.BackColor = System.Drawing.SystemColors.Control
        Me.PanelBottom.Controls.Add(Me.btnCancel)
        Me.PanelBottom.Controls.Add(Me.btnAllData)
        Me.PanelBottom.Controls.Add(Me.btnAppendData)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.Location = New System.Drawing.Point(4, 84)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(446, 62)
        Me.PanelBottom.TabIndex = 4
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.SystemColors.Info
        Me.Panel2.Controls.Add(Me.Image1)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(4, 4)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(36, 12, 12, 12)
        Me.Panel2.Size = New System.Drawing.Size(446, 142)
        Me.Panel2.TabIndex = 5
        '
        'Image1
        '
        Me.Image1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Image1.Image = CType(resources.GetObject("Image1.Image"), System.Drawing.Image)
        Me.Image1.Location = New System.Drawing.Point(0, 0)
        Me.Image1.Name = "Image1"
        Me.Image1.Size = New System.Drawing.Size(31, 33)
        Me.Image1.TabIndex = 49
        Me.Image1.TabStop = False
        '
        'Label1
        '
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!)
        Me.Label1.Location = New System.Drawing.Point(36, 12)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(398, 65)
        Me.Label1.TabIndex = 1
        '
        'frmMessage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(454, 150)
        Me.ControlBox = False
        Me.Controls.Add(Me.PanelBottom)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMessage"
        Me.Padding = New System.Windows.Forms.Padding(4)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "データ取込み確認"
        Me.PanelBottom.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        CType(Me.Image1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnAllData As System.Windows.Forms.Button
    Friend WithEvents btnAppendData As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents Image1 As System.Windows.Forms.PictureBox

End Class
