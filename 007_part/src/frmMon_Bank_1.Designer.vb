<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmMon_Bank_1
#Region "Windows フォーム デザイナで生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub
    'Form は Dispose をオーバーライドしてコンポーネント一覧をクリーンアップします。
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer
    Private WithEvents Label4 As System.Windows.Forms.Label
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents PanelTop As System.Windows.Forms.Panel
    Public WithEvents cmbKeiriType As System.Windows.Forms.ComboBox
    Public WithEvents LabelFurikomiTotal As System.Windows.Forms.Label
    Public WithEvents lblCount As System.Windows.Forms.Label
    Public WithEvents lblTotal As System.Windows.Forms.Label
    Public WithEvents OptionKeiriKubun As System.Windows.Forms.RadioButton
    Public WithEvents OptionAllKeiri As System.Windows.Forms.RadioButton
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Private WithEvents comClose As System.Windows.Forms.Button
    Private WithEvents comIrai As System.Windows.Forms.Button
    Private WithEvents comTuti As System.Windows.Forms.Button
    Private WithEvents comBuildData As System.Windows.Forms.Button
    Public WithEvents grdFurikomiList As System.Windows.Forms.DataGridView
    Friend WithEvents PanelClient As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Public WithEvents lblNowCalcu As System.Windows.Forms.Label
    Friend WithEvents BankName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ShitenName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Syubetu As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KouzaNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Uketori As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Furigana As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Kingaku As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Kubun As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BankCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ShitenCode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TesuuRyou As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FurikomiKingaku As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents BankKana As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ShitenKana As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label3 As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMon_Bank_1))
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.comBuildData = New System.Windows.Forms.Button()
        Me.PanelTop = New System.Windows.Forms.Panel()
        Me.cmbKeiriType = New System.Windows.Forms.ComboBox()
        Me.OptionKeiriKubun = New System.Windows.Forms.RadioButton()
        Me.OptionAllKeiri = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LabelFurikomiTotal = New System.Windows.Forms.Label()
        Me.lblCount = New System.Windows.Forms.Label()
        Me.lblTotal = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.PanelBottom = New System.Windows.Forms.Panel()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.comClose = New System.Windows.Forms.Button()
        Me.comIrai = New System.Windows.Forms.Button()
        Me.comTuti = New System.Windows.Forms.Button()
        Me.grdFurikomiList = New System.Windows.Forms.DataGridView()
        Me.BankName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ShitenName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Syubetu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.KouzaNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Uketori = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Furigana = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Kingaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Kubun = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BankCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ShitenCode = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TesuuRyou = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.FurikomiKingaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.BankKana = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ShitenKana = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.PanelClient = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblNowCalcu = New System.Windows.Forms.Label()
        Me.PanelTop.SuspendLayout()
        Me.PanelBottom.SuspendLayout()
        CType(Me.grdFurikomiList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelClient.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'comBuildData
        '
        Me.comBuildData.BackColor = System.Drawing.SystemColors.Control
        Me.comBuildData.Cursor = System.Windows.Forms.Cursors.Default
        Me.comBuildData.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comBuildData.Image = CType(resources.GetObject("comBuildData.Image"), System.Drawing.Image)
        Me.comBuildData.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comBuildData.Location = New System.Drawing.Point(256, 11)
        Me.comBuildData.Name = "comBuildData"
        Me.comBuildData.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comBuildData.Size = New System.Drawing.Size(106, 42)
        Me.comBuildData.TabIndex = 9
        Me.comBuildData.Text = "データ作成"
        Me.comBuildData.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comBuildData.UseVisualStyleBackColor = True
        '
        'PanelTop
        '
        Me.PanelTop.BackColor = System.Drawing.SystemColors.Control
        Me.PanelTop.Controls.Add(Me.cmbKeiriType)
        Me.PanelTop.Controls.Add(Me.OptionKeiriKubun)
        Me.PanelTop.Controls.Add(Me.OptionAllKeiri)
        Me.PanelTop.Controls.Add(Me.Label4)
        Me.PanelTop.Controls.Add(Me.LabelFurikomiTotal)
        Me.PanelTop.Controls.Add(Me.lblCount)
        Me.PanelTop.Controls.Add(Me.lblTotal)
        Me.PanelTop.Controls.Add(Me.Label1)
        Me.PanelTop.Controls.Add(Me.Label2)
        Me.PanelTop.Cursor = System.Windows.Forms.Cursors.Default
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.ForeColor = System.Drawing.SystemColors.ControlText
        Me.PanelTop.Location = New System.Drawing.Point(0, 0)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.PanelTop.Size = New System.Drawing.Size(969, 43)
        Me.PanelTop.TabIndex = 1
        Me.PanelTop.TabStop = True
        '
        'cmbKeiriType
        '
        Me.cmbKeiriType.BackColor = System.Drawing.SystemColors.Window
        Me.cmbKeiriType.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbKeiriType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKeiriType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbKeiriType.Location = New System.Drawing.Point(231, 11)
        Me.cmbKeiriType.Name = "cmbKeiriType"
        Me.cmbKeiriType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbKeiriType.Size = New System.Drawing.Size(235, 21)
        Me.cmbKeiriType.TabIndex = 2
        '
        'OptionKeiriKubun
        '
        Me.OptionKeiriKubun.BackColor = System.Drawing.SystemColors.Control
        Me.OptionKeiriKubun.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionKeiriKubun.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionKeiriKubun.Location = New System.Drawing.Point(130, 12)
        Me.OptionKeiriKubun.Name = "OptionKeiriKubun"
        Me.OptionKeiriKubun.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionKeiriKubun.Size = New System.Drawing.Size(105, 19)
        Me.OptionKeiriKubun.TabIndex = 4
        Me.OptionKeiriKubun.TabStop = True
        Me.OptionKeiriKubun.Text = "ｻｰﾋﾞｽ区分別"
        Me.OptionKeiriKubun.UseVisualStyleBackColor = False
        '
        'OptionAllKeiri
        '
        Me.OptionAllKeiri.BackColor = System.Drawing.SystemColors.Control
        Me.OptionAllKeiri.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptionAllKeiri.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptionAllKeiri.Location = New System.Drawing.Point(7, 12)
        Me.OptionAllKeiri.Name = "OptionAllKeiri"
        Me.OptionAllKeiri.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptionAllKeiri.Size = New System.Drawing.Size(123, 19)
        Me.OptionAllKeiri.TabIndex = 3
        Me.OptionAllKeiri.TabStop = True
        Me.OptionAllKeiri.Text = "全てのｻｰﾋﾞｽ区分"
        Me.OptionAllKeiri.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(788, 11)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(57, 21)
        Me.Label4.TabIndex = 15
        Me.Label4.Text = "振込合計"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelFurikomiTotal
        '
        Me.LabelFurikomiTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.LabelFurikomiTotal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.LabelFurikomiTotal.Cursor = System.Windows.Forms.Cursors.Default
        Me.LabelFurikomiTotal.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LabelFurikomiTotal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelFurikomiTotal.Location = New System.Drawing.Point(846, 11)
        Me.LabelFurikomiTotal.Name = "LabelFurikomiTotal"
        Me.LabelFurikomiTotal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.LabelFurikomiTotal.Size = New System.Drawing.Size(113, 21)
        Me.LabelFurikomiTotal.TabIndex = 14
        Me.LabelFurikomiTotal.Text = "Label1"
        Me.LabelFurikomiTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblCount
        '
        Me.lblCount.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblCount.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCount.Location = New System.Drawing.Point(538, 11)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCount.Size = New System.Drawing.Size(50, 21)
        Me.lblCount.TabIndex = 12
        Me.lblCount.Text = "Label1"
        Me.lblCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTotal
        '
        Me.lblTotal.BackColor = System.Drawing.Color.FromArgb(CType(CType(253, Byte), Integer), CType(CType(254, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.lblTotal.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotal.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotal.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTotal.Location = New System.Drawing.Point(660, 11)
        Me.lblTotal.Name = "lblTotal"
        Me.lblTotal.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotal.Size = New System.Drawing.Size(113, 21)
        Me.lblTotal.TabIndex = 11
        Me.lblTotal.Text = "Label1"
        Me.lblTotal.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(481, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(57, 21)
        Me.Label1.TabIndex = 10
        Me.Label1.Text = "件 数"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(603, 11)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(57, 21)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "金額合計"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PanelBottom
        '
        Me.PanelBottom.Controls.Add(Me.Label3)
        Me.PanelBottom.Controls.Add(Me.comClose)
        Me.PanelBottom.Controls.Add(Me.comIrai)
        Me.PanelBottom.Controls.Add(Me.comTuti)
        Me.PanelBottom.Controls.Add(Me.comBuildData)
        Me.PanelBottom.Location = New System.Drawing.Point(0, 543)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(969, 65)
        Me.PanelBottom.TabIndex = 17
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(398, 30)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 13)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "Label3"
        Me.Label3.Visible = False
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(848, 11)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(106, 42)
        Me.comClose.TabIndex = 12
        Me.comClose.Text = "閉じる"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = True
        '
        'comIrai
        '
        Me.comIrai.BackColor = System.Drawing.SystemColors.Control
        Me.comIrai.Cursor = System.Windows.Forms.Cursors.Default
        Me.comIrai.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comIrai.Image = CType(resources.GetObject("comIrai.Image"), System.Drawing.Image)
        Me.comIrai.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comIrai.Location = New System.Drawing.Point(15, 11)
        Me.comIrai.Name = "comIrai"
        Me.comIrai.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comIrai.Size = New System.Drawing.Size(106, 42)
        Me.comIrai.TabIndex = 11
        Me.comIrai.Text = "依頼書印 刷"
        Me.comIrai.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comIrai.UseVisualStyleBackColor = True
        '
        'comTuti
        '
        Me.comTuti.BackColor = System.Drawing.SystemColors.Control
        Me.comTuti.Cursor = System.Windows.Forms.Cursors.Default
        Me.comTuti.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comTuti.Image = CType(resources.GetObject("comTuti.Image"), System.Drawing.Image)
        Me.comTuti.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comTuti.Location = New System.Drawing.Point(134, 11)
        Me.comTuti.Name = "comTuti"
        Me.comTuti.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comTuti.Size = New System.Drawing.Size(106, 42)
        Me.comTuti.TabIndex = 10
        Me.comTuti.Text = "通知書印刷"
        Me.comTuti.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comTuti.UseVisualStyleBackColor = True
        '
        'grdFurikomiList
        '
        Me.grdFurikomiList.AllowUserToAddRows = False
        Me.grdFurikomiList.AllowUserToDeleteRows = False
        Me.grdFurikomiList.AllowUserToResizeRows = False
        Me.grdFurikomiList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.BankName, Me.ShitenName, Me.Syubetu, Me.KouzaNo, Me.Uketori, Me.Furigana, Me.Kingaku, Me.Kubun, Me.BankCode, Me.ShitenCode, Me.TesuuRyou, Me.FurikomiKingaku, Me.BankKana, Me.ShitenKana, Me.Column1})
        Me.grdFurikomiList.Dock = System.Windows.Forms.DockStyle.Top
        Me.grdFurikomiList.Location = New System.Drawing.Point(8, 0)
        Me.grdFurikomiList.MultiSelect = False
        Me.grdFurikomiList.Name = "grdFurikomiList"
        Me.grdFurikomiList.ReadOnly = True
        Me.grdFurikomiList.RowHeadersVisible = False
        Me.grdFurikomiList.RowHeadersWidth = 20
        Me.grdFurikomiList.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.WindowText
        Me.grdFurikomiList.RowsDefaultCellStyle = DataGridViewCellStyle5
        Me.grdFurikomiList.RowTemplate.Height = 21
        Me.grdFurikomiList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.grdFurikomiList.Size = New System.Drawing.Size(953, 500)
        Me.grdFurikomiList.TabIndex = 19
        '
        'BankName
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.BankName.DefaultCellStyle = DataGridViewCellStyle1
        Me.BankName.HeaderText = "銀行名"
        Me.BankName.Name = "BankName"
        Me.BankName.ReadOnly = True
        Me.BankName.Width = 120
        '
        'ShitenName
        '
        Me.ShitenName.HeaderText = "支店名"
        Me.ShitenName.Name = "ShitenName"
        Me.ShitenName.ReadOnly = True
        Me.ShitenName.Width = 120
        '
        'Syubetu
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Syubetu.DefaultCellStyle = DataGridViewCellStyle2
        Me.Syubetu.HeaderText = "種別"
        Me.Syubetu.Name = "Syubetu"
        Me.Syubetu.ReadOnly = True
        Me.Syubetu.Width = 40
        '
        'KouzaNo
        '
        Me.KouzaNo.HeaderText = "口座番号"
        Me.KouzaNo.Name = "KouzaNo"
        Me.KouzaNo.ReadOnly = True
        Me.KouzaNo.Width = 80
        '
        'Uketori
        '
        Me.Uketori.HeaderText = "受取人"
        Me.Uketori.Name = "Uketori"
        Me.Uketori.ReadOnly = True
        Me.Uketori.Width = 200
        '
        'Furigana
        '
        Me.Furigana.HeaderText = "フリガナ"
        Me.Furigana.Name = "Furigana"
        Me.Furigana.ReadOnly = True
        Me.Furigana.Visible = False
        '
        'Kingaku
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.Kingaku.DefaultCellStyle = DataGridViewCellStyle3
        Me.Kingaku.HeaderText = "金額"
        Me.Kingaku.Name = "Kingaku"
        Me.Kingaku.ReadOnly = True
        '
        'Kubun
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.Kubun.DefaultCellStyle = DataGridViewCellStyle4
        Me.Kubun.HeaderText = "区分"
        Me.Kubun.Name = "Kubun"
        Me.Kubun.ReadOnly = True
        Me.Kubun.Width = 40
        '
        'BankCode
        '
        Me.BankCode.HeaderText = "銀行番号"
        Me.BankCode.Name = "BankCode"
        Me.BankCode.ReadOnly = True
        Me.BankCode.Width = 70
        '
        'ShitenCode
        '
        Me.ShitenCode.HeaderText = "支店番号"
        Me.ShitenCode.Name = "ShitenCode"
        Me.ShitenCode.ReadOnly = True
        Me.ShitenCode.Width = 70
        '
        'TesuuRyou
        '
        Me.TesuuRyou.HeaderText = "相手先手数料"
        Me.TesuuRyou.Name = "TesuuRyou"
        Me.TesuuRyou.ReadOnly = True
        Me.TesuuRyou.Visible = False
        '
        'FurikomiKingaku
        '
        Me.FurikomiKingaku.HeaderText = "振込金額"
        Me.FurikomiKingaku.Name = "FurikomiKingaku"
        Me.FurikomiKingaku.ReadOnly = True
        Me.FurikomiKingaku.Visible = False
        '
        'BankKana
        '
        Me.BankKana.HeaderText = "銀行ﾌﾘｶﾞﾅ"
        Me.BankKana.Name = "BankKana"
        Me.BankKana.ReadOnly = True
        Me.BankKana.Visible = False
        '
        'ShitenKana
        '
        Me.ShitenKana.HeaderText = "支店ﾌﾘｶﾞﾅ"
        Me.ShitenKana.Name = "ShitenKana"
        Me.ShitenKana.ReadOnly = True
        Me.ShitenKana.Visible = False
        '
        'Column1
        '
        Me.Column1.HeaderText = "エラー"
        Me.Column1.Name = "Column1"
        Me.Column1.ReadOnly = True
        Me.Column1.Visible = False
        '
        'PanelClient
        '
        Me.PanelClient.Controls.Add(Me.grdFurikomiList)
        Me.PanelClient.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelClient.Location = New System.Drawing.Point(0, 43)
        Me.PanelClient.Name = "PanelClient"
        Me.PanelClient.Padding = New System.Windows.Forms.Padding(8, 0, 8, 0)
        Me.PanelClient.Size = New System.Drawing.Size(969, 500)
        Me.PanelClient.TabIndex = 20
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Control
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.ProgressBar1)
        Me.Panel1.Controls.Add(Me.lblNowCalcu)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 608)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(969, 22)
        Me.Panel1.TabIndex = 21
        '
        'ProgressBar1
        '
        Me.ProgressBar1.BackColor = System.Drawing.SystemColors.Control
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProgressBar1.Location = New System.Drawing.Point(480, 0)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(485, 18)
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
        Me.lblNowCalcu.Size = New System.Drawing.Size(480, 18)
        Me.lblNowCalcu.TabIndex = 6
        Me.lblNowCalcu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmMon_Bank_1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(969, 630)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PanelClient)
        Me.Controls.Add(Me.PanelBottom)
        Me.Controls.Add(Me.PanelTop)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MinimizeBox = False
        Me.Name = "frmMon_Bank_1"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "銀行振込"
        Me.PanelTop.ResumeLayout(False)
        Me.PanelBottom.ResumeLayout(False)
        Me.PanelBottom.PerformLayout()
        CType(Me.grdFurikomiList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelClient.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region
End Class
