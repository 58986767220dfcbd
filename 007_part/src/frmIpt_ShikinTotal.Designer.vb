<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIpt_ShikinTotal
    Inherits PageTranslationData

    'フォームはコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
    Public WithEvents Text1 As System.Windows.Forms.TextBox
    Public WithEvents comBack As System.Windows.Forms.Button
    Public WithEvents comStop As System.Windows.Forms.Button
    Public WithEvents comPrint As System.Windows.Forms.Button
    Public WithEvents comClose As System.Windows.Forms.Button
    Public WithEvents PanelBottom As System.Windows.Forms.Panel
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIpt_ShikinTotal))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.PanelBottom = New System.Windows.Forms.Panel
        Me.comBack = New System.Windows.Forms.Button
        Me.comStop = New System.Windows.Forms.Button
        Me.comPrint = New System.Windows.Forms.Button
        Me.comClose = New System.Windows.Forms.Button
        Me.PanelTop = New System.Windows.Forms.Panel
        Me.lblTitle = New System.Windows.Forms.Label
        Me.PanelClient = New System.Windows.Forms.Panel
        Me.grdShikin = New System.Windows.Forms.DataGridView
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lblNowCalcu = New System.Windows.Forms.Label
        Me.PanelBottom.SuspendLayout()
        Me.PanelTop.SuspendLayout()
        Me.PanelClient.SuspendLayout()
        CType(Me.grdShikin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Text1
        '
        Me.Text1.AcceptsReturn = True
        Me.Text1.BackColor = System.Drawing.SystemColors.Window
        Me.Text1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.Text1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.Text1.Location = New System.Drawing.Point(440, 8)
        Me.Text1.MaxLength = 0
        Me.Text1.Name = "Text1"
        Me.Text1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Text1.Size = New System.Drawing.Size(49, 20)
        Me.Text1.TabIndex = 7
        Me.Text1.Text = "Text1"
        Me.Text1.Visible = False
        '
        'PanelBottom
        '
        Me.PanelBottom.BackColor = System.Drawing.SystemColors.Control
        Me.PanelBottom.Controls.Add(Me.comBack)
        Me.PanelBottom.Controls.Add(Me.comStop)
        Me.PanelBottom.Controls.Add(Me.comPrint)
        Me.PanelBottom.Controls.Add(Me.comClose)
        Me.PanelBottom.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelBottom.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelBottom.Location = New System.Drawing.Point(0, 432)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelBottom.Size = New System.Drawing.Size(653, 58)
        Me.PanelBottom.TabIndex = 0
        Me.PanelBottom.TabStop = True
        '
        'comBack
        '
        Me.comBack.BackColor = System.Drawing.SystemColors.Control
        Me.comBack.Cursor = System.Windows.Forms.Cursors.Default
        Me.comBack.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comBack.Location = New System.Drawing.Point(273, 5)
        Me.comBack.Name = "comBack"
        Me.comBack.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comBack.Size = New System.Drawing.Size(106, 42)
        Me.comBack.TabIndex = 5
        Me.comBack.Text = "<< 戻る"
        Me.comBack.UseVisualStyleBackColor = True
        '
        'comStop
        '
        Me.comStop.BackColor = System.Drawing.SystemColors.Control
        Me.comStop.Cursor = System.Windows.Forms.Cursors.Default
        Me.comStop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comStop.Image = CType(resources.GetObject("comStop.Image"), System.Drawing.Image)
        Me.comStop.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comStop.Location = New System.Drawing.Point(533, 5)
        Me.comStop.Name = "comStop"
        Me.comStop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comStop.Size = New System.Drawing.Size(106, 42)
        Me.comStop.TabIndex = 3
        Me.comStop.Text = "中　止"
        Me.comStop.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comStop.UseVisualStyleBackColor = True
        '
        'comPrint
        '
        Me.comPrint.BackColor = System.Drawing.SystemColors.Control
        Me.comPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.comPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comPrint.Image = CType(resources.GetObject("comPrint.Image"), System.Drawing.Image)
        Me.comPrint.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comPrint.Location = New System.Drawing.Point(14, 5)
        Me.comPrint.Name = "comPrint"
        Me.comPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comPrint.Size = New System.Drawing.Size(106, 42)
        Me.comPrint.TabIndex = 2
        Me.comPrint.Text = "印　刷"
        Me.comPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comPrint.UseVisualStyleBackColor = True
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Location = New System.Drawing.Point(385, 5)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(106, 42)
        Me.comClose.TabIndex = 1
        Me.comClose.Text = "次へ >>"
        Me.comClose.UseVisualStyleBackColor = True
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.lblTitle)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Size = New System.Drawing.Size(653, 29)
        Me.PanelTop.TabIndex = 9
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(213, Byte), Integer))
        Me.lblTitle.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblTitle.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTitle.Location = New System.Drawing.Point(0, 0)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle.Size = New System.Drawing.Size(653, 29)
        Me.lblTitle.TabIndex = 5
        Me.lblTitle.Text = "資金日計表確認"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelClient
        '
        Me.PanelClient.Controls.Add(Me.grdShikin)
        Me.PanelClient.Location = New System.Drawing.Point(0, 29)
        Me.PanelClient.Name = "PanelClient"
        Me.PanelClient.Size = New System.Drawing.Size(653, 403)
        Me.PanelClient.TabIndex = 10
        '
        'grdShikin
        '
        Me.grdShikin.AllowUserToAddRows = False
        Me.grdShikin.AllowUserToDeleteRows = False
        Me.grdShikin.AllowUserToResizeColumns = False
        Me.grdShikin.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.HotTrack
        DataGridViewCellStyle1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdShikin.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.grdShikin.ColumnHeadersHeight = 20
        Me.grdShikin.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdShikin.Location = New System.Drawing.Point(0, 0)
        Me.grdShikin.MultiSelect = False
        Me.grdShikin.Name = "grdShikin"
        Me.grdShikin.ReadOnly = True
        Me.grdShikin.RowHeadersVisible = False
        Me.grdShikin.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.WindowText
        Me.grdShikin.RowsDefaultCellStyle = DataGridViewCellStyle2
        Me.grdShikin.RowTemplate.Height = 21
        Me.grdShikin.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdShikin.Size = New System.Drawing.Size(653, 403)
        Me.grdShikin.TabIndex = 9
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.ProgressBar1)
        Me.Panel1.Controls.Add(Me.lblNowCalcu)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 490)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(653, 22)
        Me.Panel1.TabIndex = 15
        '
        'ProgressBar1
        '
        Me.ProgressBar1.BackColor = System.Drawing.SystemColors.Control
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProgressBar1.Location = New System.Drawing.Point(330, 0)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(319, 18)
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
        Me.lblNowCalcu.Size = New System.Drawing.Size(330, 18)
        Me.lblNowCalcu.TabIndex = 6
        Me.lblNowCalcu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmIpt_ShikinTotal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(653, 512)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PanelClient)
        Me.Controls.Add(Me.PanelTop)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.PanelBottom)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIpt_ShikinTotal"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "資金日計表"
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelTop.ResumeLayout(False)
        Me.PanelClient.ResumeLayout(False)
        CType(Me.grdShikin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Public WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents PanelClient As System.Windows.Forms.Panel
    Friend WithEvents grdShikin As System.Windows.Forms.DataGridView
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Public WithEvents lblNowCalcu As System.Windows.Forms.Label
End Class
