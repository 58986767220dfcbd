<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSys_DataSelect
#Region "Windows フォーム デザイナで生成されたコード "
  <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
    MyBase.New()
    'この呼び出しは Windows フォーム デザイナで必要です。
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
  Private WithEvents ToolTip1 As System.Windows.Forms.ToolTip
  Private WithEvents comExecute As System.Windows.Forms.Button
  Private WithEvents comClose As System.Windows.Forms.Button
  '注: 以下のプロシージャは Windows フォーム デザイナで必要です。
  'Windows フォーム デザイナを使用して変更できます。  
  'コード エディタを使って変更しないでください。
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Me.components = New System.ComponentModel.Container
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSys_DataSelect))
    Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
    Me.comExecute = New System.Windows.Forms.Button
    Me.comClose = New System.Windows.Forms.Button
    Me.Panel1 = New System.Windows.Forms.Panel
    Me.gridList = New System.Windows.Forms.DataGridView
    Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
    Me.Panel1.SuspendLayout()
    CType(Me.gridList, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'comExecute
    '
    Me.comExecute.BackColor = System.Drawing.SystemColors.Control
    Me.comExecute.Cursor = System.Windows.Forms.Cursors.Default
    Me.comExecute.ForeColor = System.Drawing.SystemColors.ControlText
    Me.comExecute.Image = CType(resources.GetObject("comExecute.Image"), System.Drawing.Image)
    Me.comExecute.ImageAlign = System.Drawing.ContentAlignment.TopCenter
    Me.comExecute.Location = New System.Drawing.Point(413, 184)
    Me.comExecute.Name = "comExecute"
    Me.comExecute.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.comExecute.Size = New System.Drawing.Size(106, 43)
    Me.comExecute.TabIndex = 2
    Me.comExecute.Text = "決　定"
    Me.comExecute.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.comExecute.UseVisualStyleBackColor = True
    '
    'comClose
    '
    Me.comClose.BackColor = System.Drawing.SystemColors.Control
    Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
    Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
    Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
    Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
    Me.comClose.Location = New System.Drawing.Point(413, 245)
    Me.comClose.Name = "comClose"
    Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.comClose.Size = New System.Drawing.Size(106, 43)
    Me.comClose.TabIndex = 0
    Me.comClose.Text = "閉じる"
    Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.comClose.UseVisualStyleBackColor = True
    '
    'Panel1
    '
    Me.Panel1.Controls.Add(Me.gridList)
    Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
    Me.Panel1.Location = New System.Drawing.Point(0, 0)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Padding = New System.Windows.Forms.Padding(8)
    Me.Panel1.Size = New System.Drawing.Size(407, 296)
    Me.Panel1.TabIndex = 3
    '
    'gridList
    '
    Me.gridList.AllowUserToAddRows = False
    Me.gridList.AllowUserToDeleteRows = False
    Me.gridList.AllowUserToResizeColumns = False
    Me.gridList.AllowUserToResizeRows = False
    Me.gridList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column4, Me.Column1, Me.Column2, Me.Column3})
    Me.gridList.Dock = System.Windows.Forms.DockStyle.Fill
    Me.gridList.Location = New System.Drawing.Point(8, 8)
    Me.gridList.MultiSelect = False
    Me.gridList.Name = "gridList"
    Me.gridList.ReadOnly = True
    Me.gridList.RowHeadersVisible = False
    Me.gridList.RowHeadersWidth = 20
    Me.gridList.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
    Me.gridList.RowTemplate.Height = 21
    Me.gridList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.gridList.Size = New System.Drawing.Size(391, 280)
    Me.gridList.TabIndex = 2
    '
    'Column4
    '
    Me.Column4.HeaderText = "ID"
    Me.Column4.Name = "Column4"
    Me.Column4.ReadOnly = True
    Me.Column4.Visible = False
    '
    'Column1
    '
    Me.Column1.HeaderText = "会計年度"
    Me.Column1.Name = "Column1"
    Me.Column1.ReadOnly = True
    '
    'Column2
    '
    Me.Column2.HeaderText = "会　計　期　間"
    Me.Column2.Name = "Column2"
    Me.Column2.ReadOnly = True
    Me.Column2.Width = 240
    '
    'Column3
    '
    Me.Column3.HeaderText = "データベース名"
    Me.Column3.Name = "Column3"
    Me.Column3.ReadOnly = True
    Me.Column3.Visible = False
    '
    'frmSys_DataSelect
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.SystemColors.Control
    Me.ClientSize = New System.Drawing.Size(527, 296)
    Me.Controls.Add(Me.Panel1)
    Me.Controls.Add(Me.comExecute)
    Me.Controls.Add(Me.comClose)
    Me.Cursor = System.Windows.Forms.Cursors.Default
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Location = New System.Drawing.Point(3, 22)
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmSys_DataSelect"
    Me.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.ShowInTaskbar = False
    Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
    Me.Text = "データの選択"
    Me.Panel1.ResumeLayout(False)
    CType(Me.gridList, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)

  End Sub
  Friend WithEvents Panel1 As System.Windows.Forms.Panel
  Private WithEvents gridList As System.Windows.Forms.DataGridView
  Friend WithEvents Column4 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Column2 As System.Windows.Forms.DataGridViewTextBoxColumn
  Friend WithEvents Column3 As System.Windows.Forms.DataGridViewTextBoxColumn
#End Region
End Class
