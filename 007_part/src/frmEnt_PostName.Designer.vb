Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmEnt_PostName
#Region "Windows フォーム デザイナで生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub
    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer
    Public WithEvents comCancel As System.Windows.Forms.Button
    Public WithEvents comOk As System.Windows.Forms.Button
    Public WithEvents Picture1 As System.Windows.Forms.Panel
    Public WithEvents _txtPost_4 As System.Windows.Forms.TextBox
    Public WithEvents _txtPost_3 As System.Windows.Forms.TextBox
    Public WithEvents _txtPost_2 As System.Windows.Forms.TextBox
    Public WithEvents _txtPost_1 As System.Windows.Forms.TextBox
    Public WithEvents _txtPost_0 As System.Windows.Forms.TextBox
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents Label3 As System.Windows.Forms.Label
    Public WithEvents Frame6 As System.Windows.Forms.Panel
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEnt_PostName))
        Me.Picture1 = New System.Windows.Forms.Panel()
        Me.comCancel = New System.Windows.Forms.Button()
        Me.comOk = New System.Windows.Forms.Button()
        Me.Frame5 = New System.Windows.Forms.GroupBox()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me._txtPost_4 = New System.Windows.Forms.TextBox()
        Me._txtPost_3 = New System.Windows.Forms.TextBox()
        Me._txtPost_2 = New System.Windows.Forms.TextBox()
        Me._txtPost_1 = New System.Windows.Forms.TextBox()
        Me._txtPost_0 = New System.Windows.Forms.TextBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Frame6 = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Picture1.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Frame6.SuspendLayout()
        Me.SuspendLayout()
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Controls.Add(Me.comCancel)
        Me.Picture1.Controls.Add(Me.comOk)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Picture1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(0, 185)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(382, 64)
        Me.Picture1.TabIndex = 9
        Me.Picture1.TabStop = True
        '
        'comCancel
        '
        Me.comCancel.BackColor = System.Drawing.SystemColors.Control
        Me.comCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.comCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comCancel.Image = CType(resources.GetObject("comCancel.Image"), System.Drawing.Image)
        Me.comCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comCancel.Location = New System.Drawing.Point(266, 9)
        Me.comCancel.Name = "comCancel"
        Me.comCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comCancel.Size = New System.Drawing.Size(106, 42)
        Me.comCancel.TabIndex = 10
        Me.comCancel.TabStop = False
        Me.comCancel.Text = "閉じる"
        Me.comCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comCancel.UseVisualStyleBackColor = True
        '
        'comOk
        '
        Me.comOk.BackColor = System.Drawing.SystemColors.Control
        Me.comOk.Cursor = System.Windows.Forms.Cursors.Default
        Me.comOk.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comOk.Image = CType(resources.GetObject("comOk.Image"), System.Drawing.Image)
        Me.comOk.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comOk.Location = New System.Drawing.Point(150, 9)
        Me.comOk.Name = "comOk"
        Me.comOk.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comOk.Size = New System.Drawing.Size(106, 42)
        Me.comOk.TabIndex = 5
        Me.comOk.Text = "登　録"
        Me.comOk.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comOk.UseVisualStyleBackColor = True
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me.Frame3)
        Me.Frame5.Controls.Add(Me.Frame6)
        Me.Frame5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame5.Location = New System.Drawing.Point(7, 0)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(367, 183)
        Me.Frame5.TabIndex = 0
        Me.Frame5.TabStop = False
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me._txtPost_4)
        Me.Frame3.Controls.Add(Me._txtPost_3)
        Me.Frame3.Controls.Add(Me._txtPost_2)
        Me.Frame3.Controls.Add(Me._txtPost_1)
        Me.Frame3.Controls.Add(Me._txtPost_0)
        Me.Frame3.Controls.Add(Me.Panel1)
        Me.Frame3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(7, 56)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(353, 113)
        Me.Frame3.TabIndex = 8
        Me.Frame3.TabStop = False
        '
        '_txtPost_4
        '
        Me._txtPost_4.AcceptsReturn = True
        Me._txtPost_4.BackColor = System.Drawing.SystemColors.Window
        Me._txtPost_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPost_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPost_4.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me._txtPost_4.Location = New System.Drawing.Point(279, 18)
        Me._txtPost_4.MaxLength = 6
        Me._txtPost_4.Multiline = True
        Me._txtPost_4.Name = "_txtPost_4"
        Me._txtPost_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPost_4.Size = New System.Drawing.Size(61, 19)
        Me._txtPost_4.TabIndex = 4
        Me._txtPost_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_txtPost_3
        '
        Me._txtPost_3.AcceptsReturn = True
        Me._txtPost_3.BackColor = System.Drawing.SystemColors.Window
        Me._txtPost_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPost_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPost_3.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me._txtPost_3.Location = New System.Drawing.Point(212, 18)
        Me._txtPost_3.MaxLength = 6
        Me._txtPost_3.Multiline = True
        Me._txtPost_3.Name = "_txtPost_3"
        Me._txtPost_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPost_3.Size = New System.Drawing.Size(61, 19)
        Me._txtPost_3.TabIndex = 3
        Me._txtPost_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_txtPost_2
        '
        Me._txtPost_2.AcceptsReturn = True
        Me._txtPost_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtPost_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPost_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPost_2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me._txtPost_2.Location = New System.Drawing.Point(146, 18)
        Me._txtPost_2.MaxLength = 6
        Me._txtPost_2.Multiline = True
        Me._txtPost_2.Name = "_txtPost_2"
        Me._txtPost_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPost_2.Size = New System.Drawing.Size(61, 19)
        Me._txtPost_2.TabIndex = 2
        Me._txtPost_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_txtPost_1
        '
        Me._txtPost_1.AcceptsReturn = True
        Me._txtPost_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtPost_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPost_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPost_1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me._txtPost_1.Location = New System.Drawing.Point(80, 18)
        Me._txtPost_1.MaxLength = 6
        Me._txtPost_1.Multiline = True
        Me._txtPost_1.Name = "_txtPost_1"
        Me._txtPost_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPost_1.Size = New System.Drawing.Size(61, 19)
        Me._txtPost_1.TabIndex = 1
        Me._txtPost_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        '_txtPost_0
        '
        Me._txtPost_0.AcceptsReturn = True
        Me._txtPost_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtPost_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtPost_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtPost_0.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me._txtPost_0.Location = New System.Drawing.Point(13, 18)
        Me._txtPost_0.MaxLength = 6
        Me._txtPost_0.Name = "_txtPost_0"
        Me._txtPost_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtPost_0.Size = New System.Drawing.Size(61, 19)
        Me._txtPost_0.TabIndex = 0
        Me._txtPost_0.Text = "全角三a"
        Me._txtPost_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Window
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Location = New System.Drawing.Point(8, 15)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(336, 89)
        Me.Panel1.TabIndex = 12
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label6.Location = New System.Drawing.Point(266, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(1, 89)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Label6"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Location = New System.Drawing.Point(200, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(1, 89)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "Label5"
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Location = New System.Drawing.Point(134, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(1, 89)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "Label4"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Location = New System.Drawing.Point(0, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(340, 1)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Label1"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Location = New System.Drawing.Point(68, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(1, 89)
        Me.Label2.TabIndex = 1
        '
        'Frame6
        '
        Me.Frame6.BackColor = System.Drawing.SystemColors.Control
        Me.Frame6.Controls.Add(Me.Label3)
        Me.Frame6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Frame6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame6.Location = New System.Drawing.Point(7, 14)
        Me.Frame6.Name = "Frame6"
        Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame6.Size = New System.Drawing.Size(353, 36)
        Me.Frame6.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Info
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Label3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(353, 36)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "登録文字列は全角3文字(半角6文字)までです。"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmEnt_PostName
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(382, 249)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.Frame5)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEnt_PostName"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "承認印"
        Me.Picture1.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame3.ResumeLayout(False)
        Me.Frame3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Frame6.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
#End Region 
End Class
