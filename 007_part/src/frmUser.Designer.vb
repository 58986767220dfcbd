<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmUser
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmUser))
        Me.GroupBoxEdit = New System.Windows.Forms.GroupBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.textUserName = New System.Windows.Forms.TextBox
        Me.textMemo = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.textRePassword = New System.Windows.Forms.TextBox
        Me.textPassword = New System.Windows.Forms.TextBox
        Me.textUserID = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.comEdit = New System.Windows.Forms.Button
        Me.comClose = New System.Windows.Forms.Button
        Me.comCancel = New System.Windows.Forms.Button
        Me.comDelete = New System.Windows.Forms.Button
        Me.comEntry = New System.Windows.Forms.Button
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.ListView1 = New System.Windows.Forms.ListView
        Me.ColumnHeader1 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.ColumnHeader2 = CType(New System.Windows.Forms.ColumnHeader, System.Windows.Forms.ColumnHeader)
        Me.Label1 = New System.Windows.Forms.Label
        Me.PanelEditMode = New System.Windows.Forms.Panel
        Me.LabelEditMode = New System.Windows.Forms.Label
        Me.GroupBoxEdit.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.PanelEditMode.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBoxEdit
        '
        Me.GroupBoxEdit.Controls.Add(Me.Label7)
        Me.GroupBoxEdit.Controls.Add(Me.textUserName)
        Me.GroupBoxEdit.Controls.Add(Me.textMemo)
        Me.GroupBoxEdit.Controls.Add(Me.Label6)
        Me.GroupBoxEdit.Controls.Add(Me.Label5)
        Me.GroupBoxEdit.Controls.Add(Me.textRePassword)
        Me.GroupBoxEdit.Controls.Add(Me.textPassword)
        Me.GroupBoxEdit.Controls.Add(Me.textUserID)
        Me.GroupBoxEdit.Controls.Add(Me.Label4)
        Me.GroupBoxEdit.Controls.Add(Me.Label3)
        Me.GroupBoxEdit.Controls.Add(Me.Label2)
        Me.GroupBoxEdit.Dock = System.Windows.Forms.DockStyle.Top
        Me.GroupBoxEdit.Location = New System.Drawing.Point(8, 8)
        Me.GroupBoxEdit.Name = "GroupBoxEdit"
        Me.GroupBoxEdit.Size = New System.Drawing.Size(586, 102)
        Me.GroupBoxEdit.TabIndex = 0
        Me.GroupBoxEdit.TabStop = False
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.BackColor = System.Drawing.Color.Transparent
        Me.Label7.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.OrangeRed
        Me.Label7.Location = New System.Drawing.Point(244, 77)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(311, 12)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "※パスワードは６文字以上で登録し忘れない様にご注意ください。"
        '
        'textUserName
        '
        Me.textUserName.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.textUserName.Location = New System.Drawing.Point(327, 24)
        Me.textUserName.MaxLength = 20
        Me.textUserName.Name = "textUserName"
        Me.textUserName.Size = New System.Drawing.Size(135, 20)
        Me.textUserName.TabIndex = 3
        Me.textUserName.Text = "０１２３４５６７８９"
        '
        'textMemo
        '
        Me.textMemo.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.textMemo.Location = New System.Drawing.Point(327, 49)
        Me.textMemo.MaxLength = 40
        Me.textMemo.Name = "textMemo"
        Me.textMemo.Size = New System.Drawing.Size(245, 20)
        Me.textMemo.TabIndex = 4
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(257, 49)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(64, 19)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "備考"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(257, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 19)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "利用者名"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'textRePassword
        '
        Me.textRePassword.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.textRePassword.Location = New System.Drawing.Point(96, 74)
        Me.textRePassword.Name = "textRePassword"
        Me.textRePassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.textRePassword.Size = New System.Drawing.Size(140, 20)
        Me.textRePassword.TabIndex = 2
        '
        'textPassword
        '
        Me.textPassword.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.textPassword.Location = New System.Drawing.Point(96, 49)
        Me.textPassword.Name = "textPassword"
        Me.textPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.textPassword.Size = New System.Drawing.Size(140, 20)
        Me.textPassword.TabIndex = 1
        '
        'textUserID
        '
        Me.textUserID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.textUserID.Location = New System.Drawing.Point(96, 24)
        Me.textUserID.Name = "textUserID"
        Me.textUserID.Size = New System.Drawing.Size(140, 20)
        Me.textUserID.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(5, 74)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(91, 19)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "パスワード確認"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(5, 49)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 19)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "パスワード"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(5, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "ユーザーＩＤ"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.comEdit)
        Me.Panel1.Controls.Add(Me.comClose)
        Me.Panel1.Controls.Add(Me.comCancel)
        Me.Panel1.Controls.Add(Me.comDelete)
        Me.Panel1.Controls.Add(Me.comEntry)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(8, 317)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(586, 57)
        Me.Panel1.TabIndex = 1
        '
        'comEdit
        '
        Me.comEdit.BackColor = System.Drawing.SystemColors.Control
        Me.comEdit.Cursor = System.Windows.Forms.Cursors.Default
        Me.comEdit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comEdit.Image = CType(resources.GetObject("comEdit.Image"), System.Drawing.Image)
        Me.comEdit.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comEdit.Location = New System.Drawing.Point(240, 6)
        Me.comEdit.Name = "comEdit"
        Me.comEdit.Padding = New System.Windows.Forms.Padding(8, 0, 2, 0)
        Me.comEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comEdit.Size = New System.Drawing.Size(106, 42)
        Me.comEdit.TabIndex = 35
        Me.comEdit.TabStop = False
        Me.comEdit.Text = "編　集"
        Me.comEdit.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comEdit.UseVisualStyleBackColor = True
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(480, 6)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(106, 42)
        Me.comClose.TabIndex = 34
        Me.comClose.TabStop = False
        Me.comClose.Text = "閉じる"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = True
        '
        'comCancel
        '
        Me.comCancel.BackColor = System.Drawing.SystemColors.Control
        Me.comCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.comCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comCancel.Image = CType(resources.GetObject("comCancel.Image"), System.Drawing.Image)
        Me.comCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comCancel.Location = New System.Drawing.Point(120, 6)
        Me.comCancel.Name = "comCancel"
        Me.comCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comCancel.Size = New System.Drawing.Size(106, 42)
        Me.comCancel.TabIndex = 33
        Me.comCancel.TabStop = False
        Me.comCancel.Text = "キャンセル"
        Me.comCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comCancel.UseVisualStyleBackColor = True
        '
        'comDelete
        '
        Me.comDelete.BackColor = System.Drawing.SystemColors.Control
        Me.comDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.comDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comDelete.Image = CType(resources.GetObject("comDelete.Image"), System.Drawing.Image)
        Me.comDelete.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comDelete.Location = New System.Drawing.Point(0, 6)
        Me.comDelete.Name = "comDelete"
        Me.comDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comDelete.Size = New System.Drawing.Size(106, 42)
        Me.comDelete.TabIndex = 32
        Me.comDelete.TabStop = False
        Me.comDelete.Text = "削　除"
        Me.comDelete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comDelete.UseVisualStyleBackColor = True
        '
        'comEntry
        '
        Me.comEntry.BackColor = System.Drawing.SystemColors.Control
        Me.comEntry.Cursor = System.Windows.Forms.Cursors.Default
        Me.comEntry.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comEntry.Image = CType(resources.GetObject("comEntry.Image"), System.Drawing.Image)
        Me.comEntry.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comEntry.Location = New System.Drawing.Point(360, 6)
        Me.comEntry.Name = "comEntry"
        Me.comEntry.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comEntry.Size = New System.Drawing.Size(106, 42)
        Me.comEntry.TabIndex = 31
        Me.comEntry.Text = "登　録"
        Me.comEntry.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comEntry.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.ListView1)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(8, 110)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Padding = New System.Windows.Forms.Padding(0, 4, 0, 0)
        Me.Panel2.Size = New System.Drawing.Size(586, 207)
        Me.Panel2.TabIndex = 2
        '
        'ListView1
        '
        Me.ListView1.Columns.AddRange(New System.Windows.Forms.ColumnHeader() {Me.ColumnHeader1, Me.ColumnHeader2})
        Me.ListView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListView1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListView1.FullRowSelect = True
        Me.ListView1.HideSelection = False
        Me.ListView1.Location = New System.Drawing.Point(0, 26)
        Me.ListView1.MultiSelect = False
        Me.ListView1.Name = "ListView1"
        Me.ListView1.Size = New System.Drawing.Size(586, 181)
        Me.ListView1.TabIndex = 1
        Me.ListView1.TabStop = False
        Me.ListView1.UseCompatibleStateImageBehavior = False
        Me.ListView1.View = System.Windows.Forms.View.List
        '
        'ColumnHeader1
        '
        Me.ColumnHeader1.Text = "ユーザーID"
        '
        'ColumnHeader2
        '
        Me.ColumnHeader2.Text = "利用者名"
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.DarkSlateGray
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(0, 4)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(586, 22)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "登録ユーザー（最大10名）"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelEditMode
        '
        Me.PanelEditMode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PanelEditMode.Controls.Add(Me.LabelEditMode)
        Me.PanelEditMode.Location = New System.Drawing.Point(8, 4)
        Me.PanelEditMode.Name = "PanelEditMode"
        Me.PanelEditMode.Size = New System.Drawing.Size(90, 23)
        Me.PanelEditMode.TabIndex = 11
        '
        'LabelEditMode
        '
        Me.LabelEditMode.BackColor = System.Drawing.Color.Transparent
        Me.LabelEditMode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LabelEditMode.Location = New System.Drawing.Point(0, 0)
        Me.LabelEditMode.Name = "LabelEditMode"
        Me.LabelEditMode.Size = New System.Drawing.Size(88, 21)
        Me.LabelEditMode.TabIndex = 0
        Me.LabelEditMode.Text = "Label8"
        Me.LabelEditMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmUser
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(602, 374)
        Me.Controls.Add(Me.PanelEditMode)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.GroupBoxEdit)
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmUser"
        Me.Padding = New System.Windows.Forms.Padding(8, 8, 8, 0)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "財務会計（新会計対応）-ユーザー登録"
        Me.GroupBoxEdit.ResumeLayout(False)
        Me.GroupBoxEdit.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.PanelEditMode.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBoxEdit As System.Windows.Forms.GroupBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ListView1 As System.Windows.Forms.ListView
    Friend WithEvents ColumnHeader1 As System.Windows.Forms.ColumnHeader
    Friend WithEvents ColumnHeader2 As System.Windows.Forms.ColumnHeader
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents textUserName As System.Windows.Forms.TextBox
    Friend WithEvents textMemo As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents textRePassword As System.Windows.Forms.TextBox
    Friend WithEvents textPassword As System.Windows.Forms.TextBox
    Friend WithEvents textUserID As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents comCancel As System.Windows.Forms.Button
    Private WithEvents comDelete As System.Windows.Forms.Button
    Private WithEvents comEntry As System.Windows.Forms.Button
    Private WithEvents comClose As System.Windows.Forms.Button
    Private WithEvents comEdit As System.Windows.Forms.Button
    Friend WithEvents PanelEditMode As System.Windows.Forms.Panel
    Friend WithEvents LabelEditMode As System.Windows.Forms.Label
End Class
