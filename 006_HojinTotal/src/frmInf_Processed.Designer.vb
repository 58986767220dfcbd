<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmInf_Processed
#Region "Windows フォーム デザイナで生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Public ToolTip1 As System.Windows.Forms.ToolTip
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmInf_Processed))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.comClose = New System.Windows.Forms.Button
        Me.PanelStatus = New System.Windows.Forms.Panel
        Me.dataGridViewStatus = New System.Windows.Forms.DataGridView
        Me.Panel1.SuspendLayout()
        Me.PanelStatus.SuspendLayout()
        CType(Me.dataGridViewStatus, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.comClose)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Right
        Me.Panel1.Location = New System.Drawing.Point(707, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(127, 533)
        Me.Panel1.TabIndex = 3
        '
        'comClose
        '
        Me.comClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(9, 463)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(106, 49)
        Me.comClose.TabIndex = 2
        Me.comClose.TabStop = False
        Me.comClose.Text = "閉じる"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = False
        '
        'PanelStatus
        '
        Me.PanelStatus.Controls.Add(Me.dataGridViewStatus)
        Me.PanelStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.PanelStatus.Location = New System.Drawing.Point(0, 0)
        Me.PanelStatus.Name = "PanelStatus"
        Me.PanelStatus.Padding = New System.Windows.Forms.Padding(12, 24, 12, 24)
        Me.PanelStatus.Size = New System.Drawing.Size(707, 533)
        Me.PanelStatus.TabIndex = 4
        '
        'dataGridViewStatus
        '
        Me.dataGridViewStatus.AllowUserToAddRows = False
        Me.dataGridViewStatus.AllowUserToDeleteRows = False
        Me.dataGridViewStatus.AllowUserToResizeColumns = False
        Me.dataGridViewStatus.AllowUserToResizeRows = False
        Me.dataGridViewStatus.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dataGridViewStatus.Location = New System.Drawing.Point(12, 24)
        Me.dataGridViewStatus.MultiSelect = False
        Me.dataGridViewStatus.Name = "dataGridViewStatus"
        Me.dataGridViewStatus.ReadOnly = True
        Me.dataGridViewStatus.RowHeadersVisible = False
        DataGridViewCellStyle1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.dataGridViewStatus.RowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dataGridViewStatus.RowTemplate.Height = 21
        Me.dataGridViewStatus.ShowCellToolTips = False
        Me.dataGridViewStatus.ShowEditingIcon = False
        Me.dataGridViewStatus.Size = New System.Drawing.Size(683, 485)
        Me.dataGridViewStatus.TabIndex = 3
        '
        'frmInf_Processed
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(834, 533)
        Me.Controls.Add(Me.PanelStatus)
        Me.Controls.Add(Me.Panel1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(4, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmInf_Processed"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "進捗状況"
        Me.Panel1.ResumeLayout(False)
        Me.PanelStatus.ResumeLayout(False)
        CType(Me.dataGridViewStatus, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents comClose As System.Windows.Forms.Button
    Friend WithEvents PanelStatus As System.Windows.Forms.Panel
    Friend WithEvents dataGridViewStatus As System.Windows.Forms.DataGridView
#End Region
End Class
