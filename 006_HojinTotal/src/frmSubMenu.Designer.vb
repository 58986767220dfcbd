<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSubMenu
#Region "Windows フォーム デザイナで必要です。"
    Inherits System.Windows.Forms.Form
    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    Public WithEvents comButton As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSubMenu))
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.comClose = New System.Windows.Forms.Button
        Me._comButton_0 = New System.Windows.Forms.Button
        Me._comButton_1 = New System.Windows.Forms.Button
        Me._comButton_2 = New System.Windows.Forms.Button
        Me._comButton_3 = New System.Windows.Forms.Button
        Me._comButton_4 = New System.Windows.Forms.Button
        Me._comButton_5 = New System.Windows.Forms.Button
        Me._comButton_6 = New System.Windows.Forms.Button
        Me._comButton_7 = New System.Windows.Forms.Button
        Me._comButton_8 = New System.Windows.Forms.Button
        Me._comButton_9 = New System.Windows.Forms.Button
        Me._comButton_10 = New System.Windows.Forms.Button
        Me.comButton = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
        CType(Me.comButton, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(357, 185)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(149, 49)
        Me.comClose.TabIndex = 11
        Me.comClose.Text = "閉じる"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = False
        '
        '_comButton_0
        '
        Me._comButton_0.BackColor = System.Drawing.SystemColors.Control
        Me._comButton_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._comButton_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comButton_0.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comButton.SetIndex(Me._comButton_0, CType(0, Short))
        Me._comButton_0.Location = New System.Drawing.Point(12, 12)
        Me._comButton_0.Name = "_comButton_0"
        Me._comButton_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comButton_0.Size = New System.Drawing.Size(149, 49)
        Me._comButton_0.TabIndex = 0
        Me._comButton_0.Text = "Command1"
        Me._comButton_0.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._comButton_0.UseVisualStyleBackColor = False
        '
        '_comButton_1
        '
        Me._comButton_1.BackColor = System.Drawing.SystemColors.Control
        Me._comButton_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._comButton_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comButton_1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comButton.SetIndex(Me._comButton_1, CType(1, Short))
        Me._comButton_1.Location = New System.Drawing.Point(12, 69)
        Me._comButton_1.Name = "_comButton_1"
        Me._comButton_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comButton_1.Size = New System.Drawing.Size(149, 49)
        Me._comButton_1.TabIndex = 1
        Me._comButton_1.Text = "Command1"
        Me._comButton_1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._comButton_1.UseVisualStyleBackColor = False
        '
        '_comButton_2
        '
        Me._comButton_2.BackColor = System.Drawing.SystemColors.Control
        Me._comButton_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._comButton_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comButton_2.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comButton.SetIndex(Me._comButton_2, CType(2, Short))
        Me._comButton_2.Location = New System.Drawing.Point(12, 128)
        Me._comButton_2.Name = "_comButton_2"
        Me._comButton_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comButton_2.Size = New System.Drawing.Size(149, 49)
        Me._comButton_2.TabIndex = 2
        Me._comButton_2.Text = "Command1"
        Me._comButton_2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._comButton_2.UseVisualStyleBackColor = False
        '
        '_comButton_3
        '
        Me._comButton_3.BackColor = System.Drawing.SystemColors.Control
        Me._comButton_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._comButton_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comButton_3.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comButton.SetIndex(Me._comButton_3, CType(3, Short))
        Me._comButton_3.Location = New System.Drawing.Point(12, 185)
        Me._comButton_3.Name = "_comButton_3"
        Me._comButton_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comButton_3.Size = New System.Drawing.Size(149, 49)
        Me._comButton_3.TabIndex = 3
        Me._comButton_3.Text = "Command1"
        Me._comButton_3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._comButton_3.UseVisualStyleBackColor = False
        '
        '_comButton_4
        '
        Me._comButton_4.BackColor = System.Drawing.SystemColors.Control
        Me._comButton_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._comButton_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comButton_4.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comButton.SetIndex(Me._comButton_4, CType(4, Short))
        Me._comButton_4.Location = New System.Drawing.Point(189, 14)
        Me._comButton_4.Name = "_comButton_4"
        Me._comButton_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comButton_4.Size = New System.Drawing.Size(149, 49)
        Me._comButton_4.TabIndex = 4
        Me._comButton_4.Text = "Command1"
        Me._comButton_4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._comButton_4.UseVisualStyleBackColor = False
        '
        '_comButton_5
        '
        Me._comButton_5.BackColor = System.Drawing.SystemColors.Control
        Me._comButton_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._comButton_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comButton_5.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comButton.SetIndex(Me._comButton_5, CType(5, Short))
        Me._comButton_5.Location = New System.Drawing.Point(189, 69)
        Me._comButton_5.Name = "_comButton_5"
        Me._comButton_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comButton_5.Size = New System.Drawing.Size(149, 49)
        Me._comButton_5.TabIndex = 5
        Me._comButton_5.Text = "Command1"
        Me._comButton_5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._comButton_5.UseVisualStyleBackColor = False
        '
        '_comButton_6
        '
        Me._comButton_6.BackColor = System.Drawing.SystemColors.Control
        Me._comButton_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._comButton_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comButton_6.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comButton.SetIndex(Me._comButton_6, CType(6, Short))
        Me._comButton_6.Location = New System.Drawing.Point(189, 128)
        Me._comButton_6.Name = "_comButton_6"
        Me._comButton_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comButton_6.Size = New System.Drawing.Size(149, 49)
        Me._comButton_6.TabIndex = 6
        Me._comButton_6.Text = "Command1"
        Me._comButton_6.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._comButton_6.UseVisualStyleBackColor = False
        '
        '_comButton_7
        '
        Me._comButton_7.BackColor = System.Drawing.SystemColors.Control
        Me._comButton_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._comButton_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comButton_7.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comButton.SetIndex(Me._comButton_7, CType(7, Short))
        Me._comButton_7.Location = New System.Drawing.Point(189, 185)
        Me._comButton_7.Name = "_comButton_7"
        Me._comButton_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comButton_7.Size = New System.Drawing.Size(149, 49)
        Me._comButton_7.TabIndex = 7
        Me._comButton_7.Text = "Command1"
        Me._comButton_7.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._comButton_7.UseVisualStyleBackColor = False
        '
        '_comButton_8
        '
        Me._comButton_8.BackColor = System.Drawing.SystemColors.Control
        Me._comButton_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._comButton_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comButton_8.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comButton.SetIndex(Me._comButton_8, CType(8, Short))
        Me._comButton_8.Location = New System.Drawing.Point(357, 14)
        Me._comButton_8.Name = "_comButton_8"
        Me._comButton_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comButton_8.Size = New System.Drawing.Size(149, 49)
        Me._comButton_8.TabIndex = 8
        Me._comButton_8.Text = "Command1"
        Me._comButton_8.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._comButton_8.UseVisualStyleBackColor = False
        '
        '_comButton_9
        '
        Me._comButton_9.BackColor = System.Drawing.SystemColors.Control
        Me._comButton_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._comButton_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comButton_9.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comButton.SetIndex(Me._comButton_9, CType(9, Short))
        Me._comButton_9.Location = New System.Drawing.Point(357, 69)
        Me._comButton_9.Name = "_comButton_9"
        Me._comButton_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comButton_9.Size = New System.Drawing.Size(149, 49)
        Me._comButton_9.TabIndex = 9
        Me._comButton_9.Text = "Command1"
        Me._comButton_9.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._comButton_9.UseVisualStyleBackColor = False
        '
        '_comButton_10
        '
        Me._comButton_10.BackColor = System.Drawing.SystemColors.Control
        Me._comButton_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._comButton_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me._comButton_10.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comButton.SetIndex(Me._comButton_10, CType(10, Short))
        Me._comButton_10.Location = New System.Drawing.Point(357, 128)
        Me._comButton_10.Name = "_comButton_10"
        Me._comButton_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._comButton_10.Size = New System.Drawing.Size(149, 49)
        Me._comButton_10.TabIndex = 10
        Me._comButton_10.Text = "Command1"
        Me._comButton_10.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me._comButton_10.UseVisualStyleBackColor = False
        '
        'frmSubMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(607, 320)
        Me.ControlBox = False
        Me.Controls.Add(Me.comClose)
        Me.Controls.Add(Me._comButton_0)
        Me.Controls.Add(Me._comButton_1)
        Me.Controls.Add(Me._comButton_2)
        Me.Controls.Add(Me._comButton_3)
        Me.Controls.Add(Me._comButton_4)
        Me.Controls.Add(Me._comButton_5)
        Me.Controls.Add(Me._comButton_6)
        Me.Controls.Add(Me._comButton_7)
        Me.Controls.Add(Me._comButton_8)
        Me.Controls.Add(Me._comButton_9)
        Me.Controls.Add(Me._comButton_10)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(32, 116)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSubMenu"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "Form1"
        CType(Me.comButton, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents comClose As System.Windows.Forms.Button
    Private WithEvents _comButton_0 As System.Windows.Forms.Button
    Private WithEvents _comButton_1 As System.Windows.Forms.Button
    Private WithEvents _comButton_2 As System.Windows.Forms.Button
    Private WithEvents _comButton_3 As System.Windows.Forms.Button
    Private WithEvents _comButton_4 As System.Windows.Forms.Button
    Private WithEvents _comButton_5 As System.Windows.Forms.Button
    Private WithEvents _comButton_6 As System.Windows.Forms.Button
    Private WithEvents _comButton_7 As System.Windows.Forms.Button
    Private WithEvents _comButton_8 As System.Windows.Forms.Button
    Private WithEvents _comButton_9 As System.Windows.Forms.Button
    Private WithEvents _comButton_10 As System.Windows.Forms.Button
#End Region
End Class
