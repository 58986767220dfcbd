<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIpt_MotocyouSelect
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
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ButtonOK = New System.Windows.Forms.Button
        Me.ButtonCancel = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.RadioButtonSelect_4 = New System.Windows.Forms.RadioButton
        Me.RadioButtonSelect_3 = New System.Windows.Forms.RadioButton
        Me.RadioButtonSelect_2 = New System.Windows.Forms.RadioButton
        Me.RadioButtonSelect_1 = New System.Windows.Forms.RadioButton
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.ButtonOK)
        Me.Panel1.Controls.Add(Me.ButtonCancel)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 161)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(319, 52)
        Me.Panel1.TabIndex = 4
        '
        'ButtonOK
        '
        Me.ButtonOK.Location = New System.Drawing.Point(135, 8)
        Me.ButtonOK.Name = "ButtonOK"
        Me.ButtonOK.Size = New System.Drawing.Size(75, 32)
        Me.ButtonOK.TabIndex = 1
        Me.ButtonOK.Text = "選択"
        Me.ButtonOK.UseVisualStyleBackColor = True
        '
        'ButtonCancel
        '
        Me.ButtonCancel.Location = New System.Drawing.Point(227, 8)
        Me.ButtonCancel.Name = "ButtonCancel"
        Me.ButtonCancel.Size = New System.Drawing.Size(75, 32)
        Me.ButtonCancel.TabIndex = 0
        Me.ButtonCancel.Text = "キャンセル"
        Me.ButtonCancel.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.ForeColor = System.Drawing.Color.MidnightBlue
        Me.Label1.Location = New System.Drawing.Point(18, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(160, 13)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "科目種別を選択してください。"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.RadioButtonSelect_4)
        Me.GroupBox1.Controls.Add(Me.RadioButtonSelect_3)
        Me.GroupBox1.Controls.Add(Me.RadioButtonSelect_2)
        Me.GroupBox1.Controls.Add(Me.RadioButtonSelect_1)
        Me.GroupBox1.Location = New System.Drawing.Point(21, 36)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(281, 120)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "科目種別の選択"
        '
        'RadioButtonSelect_4
        '
        Me.RadioButtonSelect_4.AutoSize = True
        Me.RadioButtonSelect_4.Location = New System.Drawing.Point(30, 93)
        Me.RadioButtonSelect_4.Name = "RadioButtonSelect_4"
        Me.RadioButtonSelect_4.Size = New System.Drawing.Size(103, 17)
        Me.RadioButtonSelect_4.TabIndex = 7
        Me.RadioButtonSelect_4.TabStop = True
        Me.RadioButtonSelect_4.Text = "事業活動科目"
        Me.RadioButtonSelect_4.UseVisualStyleBackColor = True
        '
        'RadioButtonSelect_3
        '
        Me.RadioButtonSelect_3.AutoSize = True
        Me.RadioButtonSelect_3.Location = New System.Drawing.Point(30, 70)
        Me.RadioButtonSelect_3.Name = "RadioButtonSelect_3"
        Me.RadioButtonSelect_3.Size = New System.Drawing.Size(103, 17)
        Me.RadioButtonSelect_3.TabIndex = 6
        Me.RadioButtonSelect_3.TabStop = True
        Me.RadioButtonSelect_3.Text = "資金収支科目"
        Me.RadioButtonSelect_3.UseVisualStyleBackColor = True
        '
        'RadioButtonSelect_2
        '
        Me.RadioButtonSelect_2.AutoSize = True
        Me.RadioButtonSelect_2.Location = New System.Drawing.Point(30, 47)
        Me.RadioButtonSelect_2.Name = "RadioButtonSelect_2"
        Me.RadioButtonSelect_2.Size = New System.Drawing.Size(103, 17)
        Me.RadioButtonSelect_2.TabIndex = 5
        Me.RadioButtonSelect_2.TabStop = True
        Me.RadioButtonSelect_2.Text = "貸借対照科目"
        Me.RadioButtonSelect_2.UseVisualStyleBackColor = True
        '
        'RadioButtonSelect_1
        '
        Me.RadioButtonSelect_1.AutoSize = True
        Me.RadioButtonSelect_1.Location = New System.Drawing.Point(30, 24)
        Me.RadioButtonSelect_1.Name = "RadioButtonSelect_1"
        Me.RadioButtonSelect_1.Size = New System.Drawing.Size(117, 17)
        Me.RadioButtonSelect_1.TabIndex = 4
        Me.RadioButtonSelect_1.TabStop = True
        Me.RadioButtonSelect_1.Text = "表示している科目"
        Me.RadioButtonSelect_1.UseVisualStyleBackColor = True
        '
        'frmIpt_MotocyouSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(319, 213)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmIpt_MotocyouSelect"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "元帳科目選択"
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents ButtonOK As System.Windows.Forms.Button
    Friend WithEvents ButtonCancel As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButtonSelect_4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonSelect_3 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonSelect_2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButtonSelect_1 As System.Windows.Forms.RadioButton
End Class
