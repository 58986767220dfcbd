<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIpt_MotochouKamoku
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle3 = New System.Windows.Forms.DataGridViewCellStyle
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIpt_MotochouKamoku))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle1 = New System.Windows.Forms.DataGridViewCellStyle
        Me.gridKamoku = New System.Windows.Forms.DataGridView
        Me.DataGridViewTextBoxColumn1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.DataGridViewTextBoxColumn9 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdKoteiCode = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdSyubetu = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdInOut = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdIcon = New System.Windows.Forms.DataGridViewImageColumn
        Me.ｇｒｄKamokuCode = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdKamokuName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdShortKamokuName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdOwnerRecord = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdSyoriKubun = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.grdSyukeiCode = New System.Windows.Forms.DataGridViewTextBoxColumn
        CType(Me.gridKamoku, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gridKamoku
        '
        Me.gridKamoku.AllowUserToAddRows = False
        Me.gridKamoku.AllowUserToDeleteRows = False
        Me.gridKamoku.AllowUserToResizeColumns = False
        Me.gridKamoku.AllowUserToResizeRows = False
        Me.gridKamoku.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.gridKamoku.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.gridKamoku.ColumnHeadersHeight = 20
        Me.gridKamoku.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.gridKamoku.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.grdKoteiCode, Me.grdSyubetu, Me.grdInOut, Me.grdIcon, Me.ｇｒｄKamokuCode, Me.grdKamokuName, Me.grdShortKamokuName, Me.grdOwnerRecord, Me.grdSyoriKubun, Me.grdSyukeiCode})
        Me.gridKamoku.Dock = System.Windows.Forms.DockStyle.Fill
        Me.gridKamoku.Location = New System.Drawing.Point(0, 0)
        Me.gridKamoku.MultiSelect = False
        Me.gridKamoku.Name = "gridKamoku"
        Me.gridKamoku.ReadOnly = True
        Me.gridKamoku.RowHeadersVisible = False
        Me.gridKamoku.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.gridKamoku.RowsDefaultCellStyle = DataGridViewCellStyle4
        Me.gridKamoku.RowTemplate.Height = 21
        Me.gridKamoku.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.gridKamoku.Size = New System.Drawing.Size(558, 452)
        Me.gridKamoku.TabIndex = 48
        '
        'DataGridViewTextBoxColumn1
        '
        Me.DataGridViewTextBoxColumn1.HeaderText = "固定コード"
        Me.DataGridViewTextBoxColumn1.Name = "DataGridViewTextBoxColumn1"
        Me.DataGridViewTextBoxColumn1.ReadOnly = True
        Me.DataGridViewTextBoxColumn1.Visible = False
        '
        'DataGridViewTextBoxColumn2
        '
        Me.DataGridViewTextBoxColumn2.HeaderText = "種別"
        Me.DataGridViewTextBoxColumn2.Name = "DataGridViewTextBoxColumn2"
        Me.DataGridViewTextBoxColumn2.ReadOnly = True
        Me.DataGridViewTextBoxColumn2.Visible = False
        '
        'DataGridViewTextBoxColumn3
        '
        Me.DataGridViewTextBoxColumn3.HeaderText = "出力"
        Me.DataGridViewTextBoxColumn3.Name = "DataGridViewTextBoxColumn3"
        Me.DataGridViewTextBoxColumn3.ReadOnly = True
        Me.DataGridViewTextBoxColumn3.Visible = False
        '
        'DataGridViewTextBoxColumn4
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.DataGridViewTextBoxColumn4.DefaultCellStyle = DataGridViewCellStyle5
        Me.DataGridViewTextBoxColumn4.HeaderText = "科目コード"
        Me.DataGridViewTextBoxColumn4.Name = "DataGridViewTextBoxColumn4"
        Me.DataGridViewTextBoxColumn4.ReadOnly = True
        Me.DataGridViewTextBoxColumn4.Width = 70
        '
        'DataGridViewTextBoxColumn5
        '
        Me.DataGridViewTextBoxColumn5.HeaderText = "印刷科目名"
        Me.DataGridViewTextBoxColumn5.Name = "DataGridViewTextBoxColumn5"
        Me.DataGridViewTextBoxColumn5.ReadOnly = True
        Me.DataGridViewTextBoxColumn5.Visible = False
        Me.DataGridViewTextBoxColumn5.Width = 120
        '
        'DataGridViewTextBoxColumn6
        '
        Me.DataGridViewTextBoxColumn6.HeaderText = "科目名"
        Me.DataGridViewTextBoxColumn6.Name = "DataGridViewTextBoxColumn6"
        Me.DataGridViewTextBoxColumn6.ReadOnly = True
        Me.DataGridViewTextBoxColumn6.Width = 450
        '
        'DataGridViewTextBoxColumn7
        '
        Me.DataGridViewTextBoxColumn7.HeaderText = "親レコード"
        Me.DataGridViewTextBoxColumn7.Name = "DataGridViewTextBoxColumn7"
        Me.DataGridViewTextBoxColumn7.ReadOnly = True
        Me.DataGridViewTextBoxColumn7.Visible = False
        '
        'DataGridViewTextBoxColumn8
        '
        Me.DataGridViewTextBoxColumn8.HeaderText = "処理区分"
        Me.DataGridViewTextBoxColumn8.Name = "DataGridViewTextBoxColumn8"
        Me.DataGridViewTextBoxColumn8.ReadOnly = True
        Me.DataGridViewTextBoxColumn8.Visible = False
        '
        'DataGridViewTextBoxColumn9
        '
        Me.DataGridViewTextBoxColumn9.HeaderText = "集計先コード"
        Me.DataGridViewTextBoxColumn9.Name = "DataGridViewTextBoxColumn9"
        Me.DataGridViewTextBoxColumn9.ReadOnly = True
        Me.DataGridViewTextBoxColumn9.Visible = False
        '
        'grdKoteiCode
        '
        Me.grdKoteiCode.HeaderText = "固定コード"
        Me.grdKoteiCode.Name = "grdKoteiCode"
        Me.grdKoteiCode.ReadOnly = True
        Me.grdKoteiCode.Visible = False
        '
        'grdSyubetu
        '
        Me.grdSyubetu.HeaderText = "種別"
        Me.grdSyubetu.Name = "grdSyubetu"
        Me.grdSyubetu.ReadOnly = True
        Me.grdSyubetu.Visible = False
        '
        'grdInOut
        '
        Me.grdInOut.HeaderText = "出力"
        Me.grdInOut.Name = "grdInOut"
        Me.grdInOut.ReadOnly = True
        Me.grdInOut.Visible = False
        '
        'grdIcon
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.TopCenter
        DataGridViewCellStyle3.NullValue = CType(resources.GetObject("DataGridViewCellStyle2.NullValue"), Object)
        Me.grdIcon.DefaultCellStyle = DataGridViewCellStyle3
        Me.grdIcon.HeaderText = ""
        Me.grdIcon.Name = "grdIcon"
        Me.grdIcon.ReadOnly = True
        Me.grdIcon.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdIcon.Width = 32
        '
        'ｇｒｄKamokuCode
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.ｇｒｄKamokuCode.DefaultCellStyle = DataGridViewCellStyle1
        Me.ｇｒｄKamokuCode.HeaderText = "科目コード"
        Me.ｇｒｄKamokuCode.Name = "ｇｒｄKamokuCode"
        Me.ｇｒｄKamokuCode.ReadOnly = True
        Me.ｇｒｄKamokuCode.Width = 70
        '
        'grdKamokuName
        '
        Me.grdKamokuName.HeaderText = "印刷科目名"
        Me.grdKamokuName.Name = "grdKamokuName"
        Me.grdKamokuName.ReadOnly = True
        Me.grdKamokuName.Visible = False
        Me.grdKamokuName.Width = 120
        '
        'grdShortKamokuName
        '
        Me.grdShortKamokuName.HeaderText = "科　　目　　名"
        Me.grdShortKamokuName.Name = "grdShortKamokuName"
        Me.grdShortKamokuName.ReadOnly = True
        Me.grdShortKamokuName.Width = 450
        '
        'grdOwnerRecord
        '
        Me.grdOwnerRecord.HeaderText = "親レコード"
        Me.grdOwnerRecord.Name = "grdOwnerRecord"
        Me.grdOwnerRecord.ReadOnly = True
        Me.grdOwnerRecord.Visible = False
        '
        'grdSyoriKubun
        '
        Me.grdSyoriKubun.HeaderText = "処理区分"
        Me.grdSyoriKubun.Name = "grdSyoriKubun"
        Me.grdSyoriKubun.ReadOnly = True
        Me.grdSyoriKubun.Visible = False
        '
        'grdSyukeiCode
        '
        Me.grdSyukeiCode.HeaderText = "集計先コード"
        Me.grdSyukeiCode.Name = "grdSyukeiCode"
        Me.grdSyukeiCode.ReadOnly = True
        Me.grdSyukeiCode.Visible = False
        '
        'frmIpt_MotochouKamoku
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(558, 452)
        Me.Controls.Add(Me.gridKamoku)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmIpt_MotochouKamoku"
        Me.Text = "frmIpt_MotochouSub"
        CType(Me.gridKamoku, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Public WithEvents gridKamoku As System.Windows.Forms.DataGridView
    Friend WithEvents DataGridViewTextBoxColumn1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn3 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn4 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn5 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn6 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn7 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn8 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn9 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdKoteiCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdSyubetu As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdInOut As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdIcon As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents ｇｒｄKamokuCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdKamokuName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdShortKamokuName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdOwnerRecord As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdSyoriKubun As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents grdSyukeiCode As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
