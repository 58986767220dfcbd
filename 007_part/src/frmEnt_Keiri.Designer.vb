<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEnt_Keiri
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

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer
    Public WithEvents Picture1 As System.Windows.Forms.Panel
    Public WithEvents lblMsg As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEnt_Keiri))
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.grdSyuurou = New System.Windows.Forms.GroupBox
        Me.rbUsed = New System.Windows.Forms.RadioButton
        Me.rbNotUsed = New System.Windows.Forms.RadioButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtTitleName = New System.Windows.Forms.TextBox
        Me.txtStartMonth = New System.Windows.Forms.TextBox
        Me.txtStartYear = New System.Windows.Forms.TextBox
        Me.txtKeiriName = New System.Windows.Forms.TextBox
        Me.cmbKeiriType = New System.Windows.Forms.ComboBox
        Me.lblPrintTitle = New System.Windows.Forms.Label
        Me.lblMonth = New System.Windows.Forms.Label
        Me.lblYear = New System.Windows.Forms.Label
        Me.lblStartYM = New System.Windows.Forms.Label
        Me.lblKubunName = New System.Windows.Forms.Label
        Me.lblSyubetu = New System.Windows.Forms.Label
        Me.lblNo = New System.Windows.Forms.Label
        Me.lblCode = New System.Windows.Forms.Label
        Me.Picture1 = New System.Windows.Forms.Panel
        Me.comCancel = New System.Windows.Forms.Button
        Me.comClose = New System.Windows.Forms.Button
        Me.comEdit = New System.Windows.Forms.Button
        Me.comEntery = New System.Windows.Forms.Button
        Me.comAddNew = New System.Windows.Forms.Button
        Me.comDelete = New System.Windows.Forms.Button
        Me.lblMsg = New System.Windows.Forms.Label
        Me.grdKeiri = New System.Windows.Forms.DataGridView
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.Frame1.SuspendLayout()
        Me.grdSyuurou.SuspendLayout()
        Me.Picture1.SuspendLayout()
        CType(Me.grdKeiri, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.grdSyuurou)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.txtTitleName)
        Me.Frame1.Controls.Add(Me.txtStartMonth)
        Me.Frame1.Controls.Add(Me.txtStartYear)
        Me.Frame1.Controls.Add(Me.txtKeiriName)
        Me.Frame1.Controls.Add(Me.cmbKeiriType)
        Me.Frame1.Controls.Add(Me.lblPrintTitle)
        Me.Frame1.Controls.Add(Me.lblMonth)
        Me.Frame1.Controls.Add(Me.lblYear)
        Me.Frame1.Controls.Add(Me.lblStartYM)
        Me.Frame1.Controls.Add(Me.lblKubunName)
        Me.Frame1.Controls.Add(Me.lblSyubetu)
        Me.Frame1.Controls.Add(Me.lblNo)
        Me.Frame1.Controls.Add(Me.lblCode)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(7, 1)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(566, 175)
        Me.Frame1.TabIndex = 0
        Me.Frame1.TabStop = False
        '
        'grdSyuurou
        '
        Me.grdSyuurou.Controls.Add(Me.rbUsed)
        Me.grdSyuurou.Controls.Add(Me.rbNotUsed)
        Me.grdSyuurou.Location = New System.Drawing.Point(99, 82)
        Me.grdSyuurou.Name = "grdSyuurou"
        Me.grdSyuurou.Size = New System.Drawing.Size(218, 34)
        Me.grdSyuurou.TabIndex = 3
        Me.grdSyuurou.TabStop = False
        '
        'rbUsed
        '
        Me.rbUsed.AutoSize = True
        Me.rbUsed.Location = New System.Drawing.Point(120, 11)
        Me.rbUsed.Name = "rbUsed"
        Me.rbUsed.Size = New System.Drawing.Size(72, 17)
        Me.rbUsed.TabIndex = 1
        Me.rbUsed.Text = "使用する"
        Me.rbUsed.UseVisualStyleBackColor = True
        '
        'rbNotUsed
        '
        Me.rbNotUsed.AutoSize = True
        Me.rbNotUsed.Checked = True
        Me.rbNotUsed.Location = New System.Drawing.Point(6, 11)
        Me.rbNotUsed.Name = "rbNotUsed"
        Me.rbNotUsed.Size = New System.Drawing.Size(82, 17)
        Me.rbNotUsed.TabIndex = 0
        Me.rbNotUsed.TabStop = True
        Me.rbNotUsed.Text = "使用しない"
        Me.rbNotUsed.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(8, 82)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 34)
        Me.Label1.TabIndex = 26
        Me.Label1.Text = "就労科目"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTitleName
        '
        Me.txtTitleName.AcceptsReturn = True
        Me.txtTitleName.BackColor = System.Drawing.SystemColors.Window
        Me.txtTitleName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTitleName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTitleName.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTitleName.Location = New System.Drawing.Point(99, 62)
        Me.txtTitleName.MaxLength = 14
        Me.txtTitleName.Name = "txtTitleName"
        Me.txtTitleName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTitleName.Size = New System.Drawing.Size(99, 20)
        Me.txtTitleName.TabIndex = 2
        '
        'txtStartMonth
        '
        Me.txtStartMonth.AcceptsReturn = True
        Me.txtStartMonth.BackColor = System.Drawing.SystemColors.Window
        Me.txtStartMonth.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStartMonth.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStartMonth.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtStartMonth.Location = New System.Drawing.Point(178, 147)
        Me.txtStartMonth.MaxLength = 3
        Me.txtStartMonth.Name = "txtStartMonth"
        Me.txtStartMonth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStartMonth.Size = New System.Drawing.Size(29, 20)
        Me.txtStartMonth.TabIndex = 6
        Me.txtStartMonth.Text = "99"
        Me.txtStartMonth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtStartYear
        '
        Me.txtStartYear.AcceptsReturn = True
        Me.txtStartYear.BackColor = System.Drawing.SystemColors.Window
        Me.txtStartYear.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStartYear.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStartYear.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtStartYear.Location = New System.Drawing.Point(99, 147)
        Me.txtStartYear.MaxLength = 5
        Me.txtStartYear.Name = "txtStartYear"
        Me.txtStartYear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStartYear.Size = New System.Drawing.Size(45, 20)
        Me.txtStartYear.TabIndex = 5
        Me.txtStartYear.Text = "9999"
        Me.txtStartYear.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtKeiriName
        '
        Me.txtKeiriName.AcceptsReturn = True
        Me.txtKeiriName.BackColor = System.Drawing.SystemColors.Window
        Me.txtKeiriName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtKeiriName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtKeiriName.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKeiriName.Location = New System.Drawing.Point(99, 37)
        Me.txtKeiriName.MaxLength = 40
        Me.txtKeiriName.Name = "txtKeiriName"
        Me.txtKeiriName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtKeiriName.Size = New System.Drawing.Size(235, 20)
        Me.txtKeiriName.TabIndex = 1
        '
        'cmbKeiriType
        '
        Me.cmbKeiriType.BackColor = System.Drawing.SystemColors.Window
        Me.cmbKeiriType.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbKeiriType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKeiriType.Enabled = False
        Me.cmbKeiriType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbKeiriType.Location = New System.Drawing.Point(99, 121)
        Me.cmbKeiriType.Name = "cmbKeiriType"
        Me.cmbKeiriType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbKeiriType.Size = New System.Drawing.Size(108, 21)
        Me.cmbKeiriType.TabIndex = 4
        '
        'lblPrintTitle
        '
        Me.lblPrintTitle.BackColor = System.Drawing.SystemColors.Control
        Me.lblPrintTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblPrintTitle.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblPrintTitle.Location = New System.Drawing.Point(8, 62)
        Me.lblPrintTitle.Name = "lblPrintTitle"
        Me.lblPrintTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblPrintTitle.Size = New System.Drawing.Size(85, 20)
        Me.lblPrintTitle.TabIndex = 25
        Me.lblPrintTitle.Text = "短縮名称"
        Me.lblPrintTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMonth
        '
        Me.lblMonth.BackColor = System.Drawing.SystemColors.Control
        Me.lblMonth.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMonth.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMonth.Location = New System.Drawing.Point(213, 154)
        Me.lblMonth.Name = "lblMonth"
        Me.lblMonth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMonth.Size = New System.Drawing.Size(22, 18)
        Me.lblMonth.TabIndex = 20
        Me.lblMonth.Text = "月"
        Me.lblMonth.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblYear
        '
        Me.lblYear.BackColor = System.Drawing.SystemColors.Control
        Me.lblYear.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblYear.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblYear.Location = New System.Drawing.Point(143, 154)
        Me.lblYear.Name = "lblYear"
        Me.lblYear.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblYear.Size = New System.Drawing.Size(31, 18)
        Me.lblYear.TabIndex = 19
        Me.lblYear.Text = "年"
        Me.lblYear.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'lblStartYM
        '
        Me.lblStartYM.BackColor = System.Drawing.SystemColors.Control
        Me.lblStartYM.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblStartYM.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblStartYM.Location = New System.Drawing.Point(8, 147)
        Me.lblStartYM.Name = "lblStartYM"
        Me.lblStartYM.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblStartYM.Size = New System.Drawing.Size(85, 20)
        Me.lblStartYM.TabIndex = 18
        Me.lblStartYM.Text = "開始年月"
        Me.lblStartYM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKubunName
        '
        Me.lblKubunName.BackColor = System.Drawing.SystemColors.Control
        Me.lblKubunName.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblKubunName.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblKubunName.Location = New System.Drawing.Point(8, 37)
        Me.lblKubunName.Name = "lblKubunName"
        Me.lblKubunName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblKubunName.Size = New System.Drawing.Size(85, 20)
        Me.lblKubunName.TabIndex = 15
        Me.lblKubunName.Text = "ｻｰﾋﾞｽ区分名"
        Me.lblKubunName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSyubetu
        '
        Me.lblSyubetu.BackColor = System.Drawing.SystemColors.Control
        Me.lblSyubetu.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblSyubetu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblSyubetu.Location = New System.Drawing.Point(8, 121)
        Me.lblSyubetu.Name = "lblSyubetu"
        Me.lblSyubetu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblSyubetu.Size = New System.Drawing.Size(85, 21)
        Me.lblSyubetu.TabIndex = 14
        Me.lblSyubetu.Text = "経理種別"
        Me.lblSyubetu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNo
        '
        Me.lblNo.BackColor = System.Drawing.SystemColors.Control
        Me.lblNo.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNo.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblNo.Location = New System.Drawing.Point(8, 12)
        Me.lblNo.Name = "lblNo"
        Me.lblNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNo.Size = New System.Drawing.Size(85, 20)
        Me.lblNo.TabIndex = 13
        Me.lblNo.Text = "番　号"
        Me.lblNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblCode
        '
        Me.lblCode.BackColor = System.Drawing.SystemColors.Control
        Me.lblCode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCode.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCode.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCode.Location = New System.Drawing.Point(99, 12)
        Me.lblCode.Name = "lblCode"
        Me.lblCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCode.Size = New System.Drawing.Size(38, 20)
        Me.lblCode.TabIndex = 0
        Me.lblCode.Text = "999"
        Me.lblCode.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Controls.Add(Me.comCancel)
        Me.Picture1.Controls.Add(Me.comClose)
        Me.Picture1.Controls.Add(Me.comEdit)
        Me.Picture1.Controls.Add(Me.comEntery)
        Me.Picture1.Controls.Add(Me.comAddNew)
        Me.Picture1.Controls.Add(Me.comDelete)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(590, 8)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(123, 497)
        Me.Picture1.TabIndex = 6
        Me.Picture1.TabStop = True
        '
        'comCancel
        '
        Me.comCancel.BackColor = System.Drawing.SystemColors.Control
        Me.comCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.comCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comCancel.Image = CType(resources.GetObject("comCancel.Image"), System.Drawing.Image)
        Me.comCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comCancel.Location = New System.Drawing.Point(7, 121)
        Me.comCancel.Name = "comCancel"
        Me.comCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comCancel.Size = New System.Drawing.Size(106, 42)
        Me.comCancel.TabIndex = 24
        Me.comCancel.Text = "キャンセル"
        Me.comCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comCancel.UseVisualStyleBackColor = False
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(7, 434)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(106, 42)
        Me.comClose.TabIndex = 10
        Me.comClose.TabStop = False
        Me.comClose.Text = "閉じる"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = False
        '
        'comEdit
        '
        Me.comEdit.BackColor = System.Drawing.SystemColors.Control
        Me.comEdit.Cursor = System.Windows.Forms.Cursors.Default
        Me.comEdit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comEdit.Location = New System.Drawing.Point(7, 250)
        Me.comEdit.Name = "comEdit"
        Me.comEdit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comEdit.Size = New System.Drawing.Size(99, 29)
        Me.comEdit.TabIndex = 9
        Me.comEdit.TabStop = False
        Me.comEdit.Text = "編   集"
        Me.comEdit.UseVisualStyleBackColor = False
        Me.comEdit.Visible = False
        '
        'comEntery
        '
        Me.comEntery.BackColor = System.Drawing.SystemColors.Control
        Me.comEntery.Cursor = System.Windows.Forms.Cursors.Default
        Me.comEntery.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comEntery.Image = CType(resources.GetObject("comEntery.Image"), System.Drawing.Image)
        Me.comEntery.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comEntery.Location = New System.Drawing.Point(7, 64)
        Me.comEntery.Name = "comEntery"
        Me.comEntery.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comEntery.Size = New System.Drawing.Size(106, 42)
        Me.comEntery.TabIndex = 5
        Me.comEntery.Text = "登   録"
        Me.comEntery.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comEntery.UseVisualStyleBackColor = False
        '
        'comAddNew
        '
        Me.comAddNew.BackColor = System.Drawing.SystemColors.Control
        Me.comAddNew.Cursor = System.Windows.Forms.Cursors.Default
        Me.comAddNew.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comAddNew.Image = CType(resources.GetObject("comAddNew.Image"), System.Drawing.Image)
        Me.comAddNew.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comAddNew.Location = New System.Drawing.Point(7, 7)
        Me.comAddNew.Name = "comAddNew"
        Me.comAddNew.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comAddNew.Size = New System.Drawing.Size(106, 42)
        Me.comAddNew.TabIndex = 8
        Me.comAddNew.TabStop = False
        Me.comAddNew.Text = "新   規"
        Me.comAddNew.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comAddNew.UseVisualStyleBackColor = False
        '
        'comDelete
        '
        Me.comDelete.BackColor = System.Drawing.SystemColors.Control
        Me.comDelete.Cursor = System.Windows.Forms.Cursors.Default
        Me.comDelete.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comDelete.Image = CType(resources.GetObject("comDelete.Image"), System.Drawing.Image)
        Me.comDelete.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comDelete.Location = New System.Drawing.Point(7, 178)
        Me.comDelete.Name = "comDelete"
        Me.comDelete.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comDelete.Size = New System.Drawing.Size(106, 42)
        Me.comDelete.TabIndex = 7
        Me.comDelete.TabStop = False
        Me.comDelete.Text = "削   除"
        Me.comDelete.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comDelete.UseVisualStyleBackColor = False
        '
        'lblMsg
        '
        Me.lblMsg.BackColor = System.Drawing.SystemColors.Control
        Me.lblMsg.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMsg.Dock = System.Windows.Forms.DockStyle.Left
        Me.lblMsg.ForeColor = System.Drawing.Color.Firebrick
        Me.lblMsg.Location = New System.Drawing.Point(0, 0)
        Me.lblMsg.Name = "lblMsg"
        Me.lblMsg.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMsg.Size = New System.Drawing.Size(266, 16)
        Me.lblMsg.TabIndex = 17
        Me.lblMsg.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grdKeiri
        '
        Me.grdKeiri.AllowUserToAddRows = False
        Me.grdKeiri.AllowUserToDeleteRows = False
        Me.grdKeiri.AllowUserToResizeRows = False
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle5.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.Color.DarkBlue
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.grdKeiri.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.grdKeiri.ColumnHeadersHeight = 20
        Me.grdKeiri.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.grdKeiri.Location = New System.Drawing.Point(7, 182)
        Me.grdKeiri.MultiSelect = False
        Me.grdKeiri.Name = "grdKeiri"
        Me.grdKeiri.ReadOnly = True
        Me.grdKeiri.RowHeadersVisible = False
        Me.grdKeiri.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.grdKeiri.RowTemplate.Height = 21
        Me.grdKeiri.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdKeiri.Size = New System.Drawing.Size(566, 323)
        Me.grdKeiri.TabIndex = 1
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.ProgressBar1)
        Me.Panel1.Controls.Add(Me.lblMsg)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 513)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(720, 20)
        Me.Panel1.TabIndex = 19
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.ProgressBar1.Location = New System.Drawing.Point(266, -4)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(450, 20)
        Me.ProgressBar1.TabIndex = 16
        '
        'frmEnt_Keiri
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(720, 533)
        Me.ControlBox = False
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.grdKeiri)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Picture1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(158, 169)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEnt_Keiri"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "ｻｰﾋﾞｽ区分登録"
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        Me.grdSyuurou.ResumeLayout(False)
        Me.grdSyuurou.PerformLayout()
        Me.Picture1.ResumeLayout(False)
        CType(Me.grdKeiri, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Private WithEvents grdKeiri As System.Windows.Forms.DataGridView
    Private WithEvents txtTitleName As System.Windows.Forms.TextBox
    Private WithEvents txtStartMonth As System.Windows.Forms.TextBox
    Private WithEvents txtStartYear As System.Windows.Forms.TextBox
    Private WithEvents txtKeiriName As System.Windows.Forms.TextBox
    Private WithEvents cmbKeiriType As System.Windows.Forms.ComboBox
    Private WithEvents lblPrintTitle As System.Windows.Forms.Label
    Private WithEvents lblMonth As System.Windows.Forms.Label
    Private WithEvents lblYear As System.Windows.Forms.Label
    Private WithEvents lblStartYM As System.Windows.Forms.Label
    Private WithEvents lblKubunName As System.Windows.Forms.Label
    Private WithEvents lblSyubetu As System.Windows.Forms.Label
    Private WithEvents lblNo As System.Windows.Forms.Label
    Private WithEvents lblCode As System.Windows.Forms.Label
    Private WithEvents comCancel As System.Windows.Forms.Button
    Private WithEvents comClose As System.Windows.Forms.Button
    Private WithEvents comEdit As System.Windows.Forms.Button
    Private WithEvents comEntery As System.Windows.Forms.Button
    Private WithEvents comAddNew As System.Windows.Forms.Button
    Private WithEvents comDelete As System.Windows.Forms.Button
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents grdSyuurou As System.Windows.Forms.GroupBox
    Private WithEvents rbNotUsed As System.Windows.Forms.RadioButton
    Private WithEvents rbUsed As System.Windows.Forms.RadioButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Private WithEvents Frame1 As System.Windows.Forms.GroupBox
End Class
