<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmData_Input
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナによって生成されたコード "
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
    Private WithEvents cmbFolderName As System.Windows.Forms.ComboBox
    Private WithEvents comSearch As System.Windows.Forms.Button
    Private WithEvents Picture1 As System.Windows.Forms.Panel
    Private WithEvents lblFolderName As System.Windows.Forms.Label
    Private WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Private WithEvents comClose As System.Windows.Forms.Button
    Private WithEvents comStart As System.Windows.Forms.Button
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PanelDest As System.Windows.Forms.Panel
    Private WithEvents ListViewDest As System.Windows.Forms.ListView
    Private WithEvents LabelDest As System.Windows.Forms.Label
    Friend WithEvents PanelSrc As System.Windows.Forms.Panel
    Private WithEvents ListViewSrc As System.Windows.Forms.ListView
    Private WithEvents LabelSrc As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmData_Input))
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.cmbFolderName = New System.Windows.Forms.ComboBox
        Me.Picture1 = New System.Windows.Forms.Panel
        Me.comSearch = New System.Windows.Forms.Button
        Me.lblFolderName = New System.Windows.Forms.Label
        Me.PanelBottom = New System.Windows.Forms.Panel
        Me.comClose = New System.Windows.Forms.Button
        Me.comStart = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.PanelDest = New System.Windows.Forms.Panel
        Me.ListViewDest = New System.Windows.Forms.ListView
        Me.LabelDest = New System.Windows.Forms.Label
        Me.PanelSrc = New System.Windows.Forms.Panel
        Me.ListViewSrc = New System.Windows.Forms.ListView
        Me.LabelSrc = New System.Windows.Forms.Label
        Me.Picture1.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.PanelDest.SuspendLayout()
        Me.PanelSrc.SuspendLayout()
        Me.SuspendLayout()
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.ImageList1.Images.SetKeyName(0, "")
        '
        'cmbFolderName
        '
        Me.cmbFolderName.BackColor = System.Drawing.SystemColors.Window
        Me.cmbFolderName.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbFolderName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbFolderName.Location = New System.Drawing.Point(12, 36)
        Me.cmbFolderName.Name = "cmbFolderName"
        Me.cmbFolderName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbFolderName.Size = New System.Drawing.Size(461, 20)
        Me.cmbFolderName.TabIndex = 16
        Me.cmbFolderName.Text = "Combo1"
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.Control
        Me.Picture1.Controls.Add(Me.comSearch)
        Me.Picture1.Controls.Add(Me.cmbFolderName)
        Me.Picture1.Controls.Add(Me.lblFolderName)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(0, 0)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(675, 69)
        Me.Picture1.TabIndex = 3
        Me.Picture1.TabStop = True
        '
        'comSearch
        '
        Me.comSearch.BackColor = System.Drawing.SystemColors.Control
        Me.comSearch.Cursor = System.Windows.Forms.Cursors.Default
        Me.comSearch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comSearch.Image = CType(resources.GetObject("comSearch.Image"), System.Drawing.Image)
        Me.comSearch.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comSearch.Location = New System.Drawing.Point(479, 12)
        Me.comSearch.Name = "comSearch"
        Me.comSearch.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comSearch.Size = New System.Drawing.Size(57, 46)
        Me.comSearch.TabIndex = 18
        Me.comSearch.Text = "参照"
        Me.comSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comSearch.UseVisualStyleBackColor = False
        '
        'lblFolderName
        '
        Me.lblFolderName.BackColor = System.Drawing.SystemColors.Control
        Me.lblFolderName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFolderName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFolderName.Location = New System.Drawing.Point(12, 12)
        Me.lblFolderName.Name = "lblFolderName"
        Me.lblFolderName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFolderName.Size = New System.Drawing.Size(160, 21)
        Me.lblFolderName.TabIndex = 17
        Me.lblFolderName.Text = "法人集計データフォルダ"
        Me.lblFolderName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelBottom
        '
        Me.PanelBottom.Controls.Add(Me.comClose)
        Me.PanelBottom.Controls.Add(Me.comStart)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.Location = New System.Drawing.Point(0, 474)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(675, 68)
        Me.PanelBottom.TabIndex = 22
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(536, 14)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(127, 48)
        Me.comClose.TabIndex = 29
        Me.comClose.Text = "閉じる"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = False
        '
        'comStart
        '
        Me.comStart.BackColor = System.Drawing.SystemColors.Control
        Me.comStart.Cursor = System.Windows.Forms.Cursors.Default
        Me.comStart.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comStart.Image = CType(resources.GetObject("comStart.Image"), System.Drawing.Image)
        Me.comStart.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comStart.Location = New System.Drawing.Point(394, 14)
        Me.comStart.Name = "comStart"
        Me.comStart.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comStart.Size = New System.Drawing.Size(127, 48)
        Me.comStart.TabIndex = 28
        Me.comStart.Text = "取込み開始"
        Me.comStart.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comStart.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.PanelDest)
        Me.Panel1.Controls.Add(Me.PanelSrc)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(0, 69)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(675, 405)
        Me.Panel1.TabIndex = 23
        '
        'PanelDest
        '
        Me.PanelDest.Controls.Add(Me.ListViewDest)
        Me.PanelDest.Controls.Add(Me.LabelDest)
        Me.PanelDest.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelDest.Location = New System.Drawing.Point(335, 0)
        Me.PanelDest.Name = "PanelDest"
        Me.PanelDest.Padding = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.PanelDest.Size = New System.Drawing.Size(340, 405)
        Me.PanelDest.TabIndex = 14
        '
        'ListViewDest
        '
        Me.ListViewDest.BackColor = System.Drawing.SystemColors.Window
        Me.ListViewDest.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewDest.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListViewDest.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListViewDest.FullRowSelect = True
        Me.ListViewDest.LargeImageList = Me.ImageList1
        Me.ListViewDest.Location = New System.Drawing.Point(4, 20)
        Me.ListViewDest.MultiSelect = False
        Me.ListViewDest.Name = "ListViewDest"
        Me.ListViewDest.Size = New System.Drawing.Size(332, 385)
        Me.ListViewDest.SmallImageList = Me.ImageList1
        Me.ListViewDest.TabIndex = 14
        Me.ListViewDest.UseCompatibleStateImageBehavior = False
        '
        'LabelDest
        '
        Me.LabelDest.BackColor = System.Drawing.Color.LightSteelBlue
        Me.LabelDest.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelDest.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelDest.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelDest.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelDest.Location = New System.Drawing.Point(4, 0)
        Me.LabelDest.Name = "LabelDest"
        Me.LabelDest.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelDest.Size = New System.Drawing.Size(332, 20)
        Me.LabelDest.TabIndex = 13
        Me.LabelDest.Text = "取込み済みファイル"
        Me.LabelDest.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'PanelSrc
        '
        Me.PanelSrc.Controls.Add(Me.ListViewSrc)
        Me.PanelSrc.Controls.Add(Me.LabelSrc)
        Me.PanelSrc.Dock = System.Windows.Forms.DockStyle.Left
        Me.PanelSrc.Location = New System.Drawing.Point(0, 0)
        Me.PanelSrc.Name = "PanelSrc"
        Me.PanelSrc.Padding = New System.Windows.Forms.Padding(4, 0, 4, 0)
        Me.PanelSrc.Size = New System.Drawing.Size(335, 405)
        Me.PanelSrc.TabIndex = 13
        '
        'ListViewSrc
        '
        Me.ListViewSrc.BackColor = System.Drawing.SystemColors.Window
        Me.ListViewSrc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ListViewSrc.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.ListViewSrc.ForeColor = System.Drawing.SystemColors.WindowText
        Me.ListViewSrc.FullRowSelect = True
        Me.ListViewSrc.LargeImageList = Me.ImageList1
        Me.ListViewSrc.Location = New System.Drawing.Point(4, 20)
        Me.ListViewSrc.MultiSelect = False
        Me.ListViewSrc.Name = "ListViewSrc"
        Me.ListViewSrc.Size = New System.Drawing.Size(327, 385)
        Me.ListViewSrc.SmallImageList = Me.ImageList1
        Me.ListViewSrc.TabIndex = 14
        Me.ListViewSrc.UseCompatibleStateImageBehavior = False
        '
        'LabelSrc
        '
        Me.LabelSrc.BackColor = System.Drawing.Color.YellowGreen
        Me.LabelSrc.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelSrc.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelSrc.Dock = System.Windows.Forms.DockStyle.Top
        Me.LabelSrc.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelSrc.Location = New System.Drawing.Point(4, 0)
        Me.LabelSrc.Name = "LabelSrc"
        Me.LabelSrc.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelSrc.Size = New System.Drawing.Size(327, 20)
        Me.LabelSrc.TabIndex = 15
        Me.LabelSrc.Text = "取込み元ファイル"
        Me.LabelSrc.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmData_Input
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(675, 542)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PanelBottom)
        Me.Controls.Add(Me.Picture1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(4, 23)
        Me.Name = "frmData_Input"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "データの取込み"
        Me.Picture1.ResumeLayout(False)
        Me.PanelBottom.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.PanelDest.ResumeLayout(False)
        Me.PanelSrc.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
