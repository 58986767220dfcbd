<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSimpleMenu
#Region "Windows フォーム デザイナで生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ModuleDatabase.DB_Update(DB)
    End Sub
    'Form は Dispose をオーバーライドしてコンポーネントの一覧をクリーンアップします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        If Disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(Disposing)
    End Sub
    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer
    Public WithEvents cmbKeiriType As System.Windows.Forms.ComboBox
    Public WithEvents lblTitle As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents panelKeiriKubun As System.Windows.Forms.Panel
    Public WithEvents comSubMenu_13 As System.Windows.Forms.Button
    Public WithEvents comSubMenu_12 As System.Windows.Forms.Button
    Public WithEvents comSubMenu_11 As System.Windows.Forms.Button
    Public WithEvents comSubMenu_10 As System.Windows.Forms.Button
    Public WithEvents comSubMenu_9 As System.Windows.Forms.Button
    Public WithEvents comSubMenu_8 As System.Windows.Forms.Button
    Public WithEvents comSubMenu_7 As System.Windows.Forms.Button
    Public WithEvents comSubMenu_6 As System.Windows.Forms.Button
    Public WithEvents comSubMenu_5 As System.Windows.Forms.Button
    Public WithEvents comSubMenu_4 As System.Windows.Forms.Button
    Public WithEvents comSubMenu_3 As System.Windows.Forms.Button
    Public WithEvents comSubMenu_2 As System.Windows.Forms.Button
    Public WithEvents comSubMenu_1 As System.Windows.Forms.Button
    Public WithEvents comSubMenu_0 As System.Windows.Forms.Button
    Public WithEvents comSubMenu_14 As System.Windows.Forms.Button
    Public WithEvents panelBottuns As System.Windows.Forms.Panel
    Public WithEvents _optMenuBottun_9 As System.Windows.Forms.RadioButton
    Public WithEvents _optMenuBottun_0 As System.Windows.Forms.RadioButton
    Public WithEvents _optMenuBottun_1 As System.Windows.Forms.RadioButton
    Public WithEvents _optMenuBottun_2 As System.Windows.Forms.RadioButton
    Public WithEvents _optMenuBottun_3 As System.Windows.Forms.RadioButton
    Public WithEvents _optMenuBottun_4 As System.Windows.Forms.RadioButton
    Public WithEvents _optMenuBottun_5 As System.Windows.Forms.RadioButton
    Public WithEvents comClose As System.Windows.Forms.Button
    Public WithEvents _optMenuBottun_6 As System.Windows.Forms.RadioButton
    Public WithEvents _optMenuBottun_7 As System.Windows.Forms.RadioButton
    Public WithEvents _optMenuBottun_8 As System.Windows.Forms.RadioButton
    Public WithEvents Picture1 As System.Windows.Forms.Panel
    Public WithEvents optMenuBottun As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
    'メモ : 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSimpleMenu))
        Me.panelBottuns = New System.Windows.Forms.Panel
        Me.frameButtons = New System.Windows.Forms.Panel
        Me.comSubMenu_14 = New System.Windows.Forms.Button
        Me.comSubMenu_13 = New System.Windows.Forms.Button
        Me.comSubMenu_12 = New System.Windows.Forms.Button
        Me.comSubMenu_11 = New System.Windows.Forms.Button
        Me.comSubMenu_10 = New System.Windows.Forms.Button
        Me.comSubMenu_9 = New System.Windows.Forms.Button
        Me.comSubMenu_8 = New System.Windows.Forms.Button
        Me.comSubMenu_7 = New System.Windows.Forms.Button
        Me.comSubMenu_6 = New System.Windows.Forms.Button
        Me.comSubMenu_5 = New System.Windows.Forms.Button
        Me.comSubMenu_4 = New System.Windows.Forms.Button
        Me.comSubMenu_3 = New System.Windows.Forms.Button
        Me.comSubMenu_2 = New System.Windows.Forms.Button
        Me.comSubMenu_1 = New System.Windows.Forms.Button
        Me.comSubMenu_0 = New System.Windows.Forms.Button
        Me.panelKeiriKubun = New System.Windows.Forms.Panel
        Me.cmbKeiriType = New System.Windows.Forms.ComboBox
        Me.lblTitle = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Picture1 = New System.Windows.Forms.Panel
        Me._optMenuBottun_9 = New System.Windows.Forms.RadioButton
        Me._optMenuBottun_0 = New System.Windows.Forms.RadioButton
        Me._optMenuBottun_1 = New System.Windows.Forms.RadioButton
        Me._optMenuBottun_2 = New System.Windows.Forms.RadioButton
        Me._optMenuBottun_3 = New System.Windows.Forms.RadioButton
        Me._optMenuBottun_4 = New System.Windows.Forms.RadioButton
        Me._optMenuBottun_5 = New System.Windows.Forms.RadioButton
        Me.comClose = New System.Windows.Forms.Button
        Me._optMenuBottun_6 = New System.Windows.Forms.RadioButton
        Me._optMenuBottun_7 = New System.Windows.Forms.RadioButton
        Me._optMenuBottun_8 = New System.Windows.Forms.RadioButton
        Me.optMenuBottun = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.PanelTop = New System.Windows.Forms.Panel
        Me.panelBottuns.SuspendLayout()
        Me.frameButtons.SuspendLayout()
        Me.panelKeiriKubun.SuspendLayout()
        Me.Picture1.SuspendLayout()
        CType(Me.optMenuBottun, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'panelBottuns
        '
        Me.panelBottuns.BackColor = System.Drawing.SystemColors.Control
        Me.panelBottuns.Controls.Add(Me.frameButtons)
        Me.panelBottuns.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panelBottuns.ForeColor = System.Drawing.SystemColors.ControlText
        Me.panelBottuns.Location = New System.Drawing.Point(255, 56)
        Me.panelBottuns.Name = "panelBottuns"
        Me.panelBottuns.Padding = New System.Windows.Forms.Padding(6, 2, 2, 2)
        Me.panelBottuns.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.panelBottuns.Size = New System.Drawing.Size(472, 341)
        Me.panelBottuns.TabIndex = 11
        '
        'frameButtons
        '
        Me.frameButtons.BackColor = System.Drawing.SystemColors.Control
        Me.frameButtons.Controls.Add(Me.comSubMenu_14)
        Me.frameButtons.Controls.Add(Me.comSubMenu_13)
        Me.frameButtons.Controls.Add(Me.comSubMenu_12)
        Me.frameButtons.Controls.Add(Me.comSubMenu_11)
        Me.frameButtons.Controls.Add(Me.comSubMenu_10)
        Me.frameButtons.Controls.Add(Me.comSubMenu_9)
        Me.frameButtons.Controls.Add(Me.comSubMenu_8)
        Me.frameButtons.Controls.Add(Me.comSubMenu_7)
        Me.frameButtons.Controls.Add(Me.comSubMenu_6)
        Me.frameButtons.Controls.Add(Me.comSubMenu_5)
        Me.frameButtons.Controls.Add(Me.comSubMenu_4)
        Me.frameButtons.Controls.Add(Me.comSubMenu_3)
        Me.frameButtons.Controls.Add(Me.comSubMenu_2)
        Me.frameButtons.Controls.Add(Me.comSubMenu_1)
        Me.frameButtons.Controls.Add(Me.comSubMenu_0)
        Me.frameButtons.Dock = System.Windows.Forms.DockStyle.Fill
        Me.frameButtons.ForeColor = System.Drawing.SystemColors.ControlText
        Me.frameButtons.Location = New System.Drawing.Point(6, 2)
        Me.frameButtons.Name = "frameButtons"
        Me.frameButtons.Size = New System.Drawing.Size(464, 337)
        Me.frameButtons.TabIndex = 51
        '
        'comSubMenu_14
        '
        Me.comSubMenu_14.BackColor = System.Drawing.SystemColors.Control
        Me.comSubMenu_14.Cursor = System.Windows.Forms.Cursors.Default
        Me.comSubMenu_14.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comSubMenu_14.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comSubMenu_14.Location = New System.Drawing.Point(314, 266)
        Me.comSubMenu_14.Name = "comSubMenu_14"
        Me.comSubMenu_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comSubMenu_14.Size = New System.Drawing.Size(141, 50)
        Me.comSubMenu_14.TabIndex = 50
        Me.comSubMenu_14.Text = "Command2"
        Me.comSubMenu_14.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comSubMenu_14.UseVisualStyleBackColor = False
        '
        'comSubMenu_13
        '
        Me.comSubMenu_13.BackColor = System.Drawing.SystemColors.Control
        Me.comSubMenu_13.Cursor = System.Windows.Forms.Cursors.Default
        Me.comSubMenu_13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comSubMenu_13.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comSubMenu_13.Location = New System.Drawing.Point(314, 204)
        Me.comSubMenu_13.Name = "comSubMenu_13"
        Me.comSubMenu_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comSubMenu_13.Size = New System.Drawing.Size(141, 50)
        Me.comSubMenu_13.TabIndex = 26
        Me.comSubMenu_13.Text = "Command2"
        Me.comSubMenu_13.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comSubMenu_13.UseVisualStyleBackColor = False
        '
        'comSubMenu_12
        '
        Me.comSubMenu_12.BackColor = System.Drawing.SystemColors.Control
        Me.comSubMenu_12.Cursor = System.Windows.Forms.Cursors.Default
        Me.comSubMenu_12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comSubMenu_12.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comSubMenu_12.Location = New System.Drawing.Point(314, 142)
        Me.comSubMenu_12.Name = "comSubMenu_12"
        Me.comSubMenu_12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comSubMenu_12.Size = New System.Drawing.Size(141, 50)
        Me.comSubMenu_12.TabIndex = 25
        Me.comSubMenu_12.Text = "Command2"
        Me.comSubMenu_12.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comSubMenu_12.UseVisualStyleBackColor = False
        '
        'comSubMenu_11
        '
        Me.comSubMenu_11.BackColor = System.Drawing.SystemColors.Control
        Me.comSubMenu_11.Cursor = System.Windows.Forms.Cursors.Default
        Me.comSubMenu_11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comSubMenu_11.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comSubMenu_11.Location = New System.Drawing.Point(314, 80)
        Me.comSubMenu_11.Name = "comSubMenu_11"
        Me.comSubMenu_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comSubMenu_11.Size = New System.Drawing.Size(141, 50)
        Me.comSubMenu_11.TabIndex = 24
        Me.comSubMenu_11.Text = "Command2"
        Me.comSubMenu_11.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comSubMenu_11.UseVisualStyleBackColor = False
        '
        'comSubMenu_10
        '
        Me.comSubMenu_10.BackColor = System.Drawing.SystemColors.Control
        Me.comSubMenu_10.Cursor = System.Windows.Forms.Cursors.Default
        Me.comSubMenu_10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comSubMenu_10.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comSubMenu_10.Location = New System.Drawing.Point(314, 18)
        Me.comSubMenu_10.Name = "comSubMenu_10"
        Me.comSubMenu_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comSubMenu_10.Size = New System.Drawing.Size(141, 50)
        Me.comSubMenu_10.TabIndex = 23
        Me.comSubMenu_10.Text = "Command2"
        Me.comSubMenu_10.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comSubMenu_10.UseVisualStyleBackColor = False
        '
        'comSubMenu_9
        '
        Me.comSubMenu_9.BackColor = System.Drawing.SystemColors.Control
        Me.comSubMenu_9.Cursor = System.Windows.Forms.Cursors.Default
        Me.comSubMenu_9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comSubMenu_9.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comSubMenu_9.Location = New System.Drawing.Point(160, 266)
        Me.comSubMenu_9.Name = "comSubMenu_9"
        Me.comSubMenu_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comSubMenu_9.Size = New System.Drawing.Size(141, 50)
        Me.comSubMenu_9.TabIndex = 22
        Me.comSubMenu_9.Text = "Command2"
        Me.comSubMenu_9.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comSubMenu_9.UseVisualStyleBackColor = False
        '
        'comSubMenu_8
        '
        Me.comSubMenu_8.BackColor = System.Drawing.SystemColors.Control
        Me.comSubMenu_8.Cursor = System.Windows.Forms.Cursors.Default
        Me.comSubMenu_8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comSubMenu_8.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comSubMenu_8.Location = New System.Drawing.Point(160, 204)
        Me.comSubMenu_8.Name = "comSubMenu_8"
        Me.comSubMenu_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comSubMenu_8.Size = New System.Drawing.Size(141, 50)
        Me.comSubMenu_8.TabIndex = 21
        Me.comSubMenu_8.Text = "Command2"
        Me.comSubMenu_8.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comSubMenu_8.UseVisualStyleBackColor = False
        '
        'comSubMenu_7
        '
        Me.comSubMenu_7.BackColor = System.Drawing.SystemColors.Control
        Me.comSubMenu_7.Cursor = System.Windows.Forms.Cursors.Default
        Me.comSubMenu_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comSubMenu_7.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comSubMenu_7.Location = New System.Drawing.Point(160, 142)
        Me.comSubMenu_7.Name = "comSubMenu_7"
        Me.comSubMenu_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comSubMenu_7.Size = New System.Drawing.Size(141, 50)
        Me.comSubMenu_7.TabIndex = 20
        Me.comSubMenu_7.Text = "Command2"
        Me.comSubMenu_7.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comSubMenu_7.UseVisualStyleBackColor = False
        '
        'comSubMenu_6
        '
        Me.comSubMenu_6.BackColor = System.Drawing.SystemColors.Control
        Me.comSubMenu_6.Cursor = System.Windows.Forms.Cursors.Default
        Me.comSubMenu_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comSubMenu_6.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comSubMenu_6.Location = New System.Drawing.Point(160, 80)
        Me.comSubMenu_6.Name = "comSubMenu_6"
        Me.comSubMenu_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comSubMenu_6.Size = New System.Drawing.Size(141, 50)
        Me.comSubMenu_6.TabIndex = 19
        Me.comSubMenu_6.Text = "Command2"
        Me.comSubMenu_6.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comSubMenu_6.UseVisualStyleBackColor = False
        '
        'comSubMenu_5
        '
        Me.comSubMenu_5.BackColor = System.Drawing.SystemColors.Control
        Me.comSubMenu_5.Cursor = System.Windows.Forms.Cursors.Default
        Me.comSubMenu_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comSubMenu_5.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comSubMenu_5.Location = New System.Drawing.Point(160, 18)
        Me.comSubMenu_5.Name = "comSubMenu_5"
        Me.comSubMenu_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comSubMenu_5.Size = New System.Drawing.Size(141, 50)
        Me.comSubMenu_5.TabIndex = 18
        Me.comSubMenu_5.Text = "Command2"
        Me.comSubMenu_5.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comSubMenu_5.UseVisualStyleBackColor = False
        '
        'comSubMenu_4
        '
        Me.comSubMenu_4.BackColor = System.Drawing.SystemColors.Control
        Me.comSubMenu_4.Cursor = System.Windows.Forms.Cursors.Default
        Me.comSubMenu_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comSubMenu_4.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comSubMenu_4.Location = New System.Drawing.Point(6, 266)
        Me.comSubMenu_4.Name = "comSubMenu_4"
        Me.comSubMenu_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comSubMenu_4.Size = New System.Drawing.Size(141, 50)
        Me.comSubMenu_4.TabIndex = 17
        Me.comSubMenu_4.Text = "Command2"
        Me.comSubMenu_4.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comSubMenu_4.UseVisualStyleBackColor = False
        '
        'comSubMenu_3
        '
        Me.comSubMenu_3.BackColor = System.Drawing.SystemColors.Control
        Me.comSubMenu_3.Cursor = System.Windows.Forms.Cursors.Default
        Me.comSubMenu_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comSubMenu_3.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comSubMenu_3.Location = New System.Drawing.Point(6, 204)
        Me.comSubMenu_3.Name = "comSubMenu_3"
        Me.comSubMenu_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comSubMenu_3.Size = New System.Drawing.Size(141, 50)
        Me.comSubMenu_3.TabIndex = 16
        Me.comSubMenu_3.Text = "Command2"
        Me.comSubMenu_3.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comSubMenu_3.UseVisualStyleBackColor = False
        '
        'comSubMenu_2
        '
        Me.comSubMenu_2.BackColor = System.Drawing.SystemColors.Control
        Me.comSubMenu_2.Cursor = System.Windows.Forms.Cursors.Default
        Me.comSubMenu_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comSubMenu_2.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comSubMenu_2.Location = New System.Drawing.Point(6, 142)
        Me.comSubMenu_2.Name = "comSubMenu_2"
        Me.comSubMenu_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comSubMenu_2.Size = New System.Drawing.Size(141, 50)
        Me.comSubMenu_2.TabIndex = 15
        Me.comSubMenu_2.Text = "Command2"
        Me.comSubMenu_2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comSubMenu_2.UseVisualStyleBackColor = False
        '
        'comSubMenu_1
        '
        Me.comSubMenu_1.BackColor = System.Drawing.SystemColors.Control
        Me.comSubMenu_1.Cursor = System.Windows.Forms.Cursors.Default
        Me.comSubMenu_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comSubMenu_1.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comSubMenu_1.Location = New System.Drawing.Point(6, 80)
        Me.comSubMenu_1.Name = "comSubMenu_1"
        Me.comSubMenu_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comSubMenu_1.Size = New System.Drawing.Size(141, 50)
        Me.comSubMenu_1.TabIndex = 14
        Me.comSubMenu_1.Text = "Command2"
        Me.comSubMenu_1.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comSubMenu_1.UseVisualStyleBackColor = False
        '
        'comSubMenu_0
        '
        Me.comSubMenu_0.BackColor = System.Drawing.SystemColors.Control
        Me.comSubMenu_0.Cursor = System.Windows.Forms.Cursors.Default
        Me.comSubMenu_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comSubMenu_0.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comSubMenu_0.Location = New System.Drawing.Point(6, 18)
        Me.comSubMenu_0.Name = "comSubMenu_0"
        Me.comSubMenu_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comSubMenu_0.Size = New System.Drawing.Size(141, 50)
        Me.comSubMenu_0.TabIndex = 13
        Me.comSubMenu_0.Text = "Command2"
        Me.comSubMenu_0.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comSubMenu_0.UseVisualStyleBackColor = False
        '
        'panelKeiriKubun
        '
        Me.panelKeiriKubun.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(233, Byte), Integer), CType(CType(186, Byte), Integer))
        Me.panelKeiriKubun.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panelKeiriKubun.Controls.Add(Me.cmbKeiriType)
        Me.panelKeiriKubun.Controls.Add(Me.lblTitle)
        Me.panelKeiriKubun.Controls.Add(Me.Label1)
        Me.panelKeiriKubun.Cursor = System.Windows.Forms.Cursors.Default
        Me.panelKeiriKubun.ForeColor = System.Drawing.SystemColors.WindowText
        Me.panelKeiriKubun.Location = New System.Drawing.Point(8, 8)
        Me.panelKeiriKubun.Name = "panelKeiriKubun"
        Me.panelKeiriKubun.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.panelKeiriKubun.Size = New System.Drawing.Size(456, 38)
        Me.panelKeiriKubun.TabIndex = 27
        Me.panelKeiriKubun.TabStop = True
        '
        'cmbKeiriType
        '
        Me.cmbKeiriType.BackColor = System.Drawing.SystemColors.Window
        Me.cmbKeiriType.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbKeiriType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKeiriType.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.cmbKeiriType.ForeColor = System.Drawing.SystemColors.WindowText
        Me.cmbKeiriType.Location = New System.Drawing.Point(123, 5)
        Me.cmbKeiriType.Name = "cmbKeiriType"
        Me.cmbKeiriType.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbKeiriType.Size = New System.Drawing.Size(316, 24)
        Me.cmbKeiriType.TabIndex = 28
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.Transparent
        Me.lblTitle.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTitle.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblTitle.Location = New System.Drawing.Point(455, 7)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTitle.Size = New System.Drawing.Size(85, 22)
        Me.lblTitle.TabIndex = 30
        Me.lblTitle.Text = "Label2"
        Me.lblTitle.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.lblTitle.Visible = False
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(-1, 5)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(118, 24)
        Me.Label1.TabIndex = 29
        Me.Label1.Text = "サービス区分"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.Color.DarkGray
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Controls.Add(Me._optMenuBottun_9)
        Me.Picture1.Controls.Add(Me._optMenuBottun_0)
        Me.Picture1.Controls.Add(Me._optMenuBottun_1)
        Me.Picture1.Controls.Add(Me._optMenuBottun_2)
        Me.Picture1.Controls.Add(Me._optMenuBottun_3)
        Me.Picture1.Controls.Add(Me._optMenuBottun_4)
        Me.Picture1.Controls.Add(Me._optMenuBottun_5)
        Me.Picture1.Controls.Add(Me.comClose)
        Me.Picture1.Controls.Add(Me._optMenuBottun_6)
        Me.Picture1.Controls.Add(Me._optMenuBottun_7)
        Me.Picture1.Controls.Add(Me._optMenuBottun_8)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Picture1.ForeColor = System.Drawing.Color.Black
        Me.Picture1.Location = New System.Drawing.Point(2, 2)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(253, 395)
        Me.Picture1.TabIndex = 0
        Me.Picture1.TabStop = True
        '
        '_optMenuBottun_9
        '
        Me._optMenuBottun_9.Appearance = System.Windows.Forms.Appearance.Button
        Me._optMenuBottun_9.BackColor = System.Drawing.SystemColors.Control
        Me._optMenuBottun_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._optMenuBottun_9.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._optMenuBottun_9.ForeColor = System.Drawing.Color.Red
        Me.optMenuBottun.SetIndex(Me._optMenuBottun_9, CType(9, Short))
        Me._optMenuBottun_9.Location = New System.Drawing.Point(125, 259)
        Me._optMenuBottun_9.Name = "_optMenuBottun_9"
        Me._optMenuBottun_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optMenuBottun_9.Size = New System.Drawing.Size(112, 36)
        Me._optMenuBottun_9.TabIndex = 31
        Me._optMenuBottun_9.TabStop = True
        Me._optMenuBottun_9.Text = "決算中保守"
        Me._optMenuBottun_9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optMenuBottun_9.UseVisualStyleBackColor = False
        '
        '_optMenuBottun_0
        '
        Me._optMenuBottun_0.Appearance = System.Windows.Forms.Appearance.Button
        Me._optMenuBottun_0.BackColor = System.Drawing.SystemColors.Control
        Me._optMenuBottun_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optMenuBottun_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._optMenuBottun_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optMenuBottun.SetIndex(Me._optMenuBottun_0, CType(0, Short))
        Me._optMenuBottun_0.Location = New System.Drawing.Point(7, 14)
        Me._optMenuBottun_0.Name = "_optMenuBottun_0"
        Me._optMenuBottun_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optMenuBottun_0.Size = New System.Drawing.Size(112, 36)
        Me._optMenuBottun_0.TabIndex = 10
        Me._optMenuBottun_0.TabStop = True
        Me._optMenuBottun_0.Text = "日    常"
        Me._optMenuBottun_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optMenuBottun_0.UseVisualStyleBackColor = False
        '
        '_optMenuBottun_1
        '
        Me._optMenuBottun_1.Appearance = System.Windows.Forms.Appearance.Button
        Me._optMenuBottun_1.BackColor = System.Drawing.SystemColors.Control
        Me._optMenuBottun_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optMenuBottun_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._optMenuBottun_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optMenuBottun.SetIndex(Me._optMenuBottun_1, CType(1, Short))
        Me._optMenuBottun_1.Location = New System.Drawing.Point(7, 63)
        Me._optMenuBottun_1.Name = "_optMenuBottun_1"
        Me._optMenuBottun_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optMenuBottun_1.Size = New System.Drawing.Size(112, 36)
        Me._optMenuBottun_1.TabIndex = 9
        Me._optMenuBottun_1.TabStop = True
        Me._optMenuBottun_1.Text = "月    次"
        Me._optMenuBottun_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optMenuBottun_1.UseVisualStyleBackColor = False
        '
        '_optMenuBottun_2
        '
        Me._optMenuBottun_2.Appearance = System.Windows.Forms.Appearance.Button
        Me._optMenuBottun_2.BackColor = System.Drawing.SystemColors.Control
        Me._optMenuBottun_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._optMenuBottun_2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._optMenuBottun_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optMenuBottun.SetIndex(Me._optMenuBottun_2, CType(2, Short))
        Me._optMenuBottun_2.Location = New System.Drawing.Point(7, 112)
        Me._optMenuBottun_2.Name = "_optMenuBottun_2"
        Me._optMenuBottun_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optMenuBottun_2.Size = New System.Drawing.Size(112, 36)
        Me._optMenuBottun_2.TabIndex = 8
        Me._optMenuBottun_2.TabStop = True
        Me._optMenuBottun_2.Text = "年    次"
        Me._optMenuBottun_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optMenuBottun_2.UseVisualStyleBackColor = False
        '
        '_optMenuBottun_3
        '
        Me._optMenuBottun_3.Appearance = System.Windows.Forms.Appearance.Button
        Me._optMenuBottun_3.BackColor = System.Drawing.SystemColors.Control
        Me._optMenuBottun_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._optMenuBottun_3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._optMenuBottun_3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optMenuBottun.SetIndex(Me._optMenuBottun_3, CType(3, Short))
        Me._optMenuBottun_3.Location = New System.Drawing.Point(7, 161)
        Me._optMenuBottun_3.Name = "_optMenuBottun_3"
        Me._optMenuBottun_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optMenuBottun_3.Size = New System.Drawing.Size(112, 36)
        Me._optMenuBottun_3.TabIndex = 7
        Me._optMenuBottun_3.TabStop = True
        Me._optMenuBottun_3.Text = "分    析"
        Me._optMenuBottun_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optMenuBottun_3.UseVisualStyleBackColor = False
        '
        '_optMenuBottun_4
        '
        Me._optMenuBottun_4.Appearance = System.Windows.Forms.Appearance.Button
        Me._optMenuBottun_4.BackColor = System.Drawing.SystemColors.Control
        Me._optMenuBottun_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._optMenuBottun_4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._optMenuBottun_4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optMenuBottun.SetIndex(Me._optMenuBottun_4, CType(4, Short))
        Me._optMenuBottun_4.Location = New System.Drawing.Point(7, 210)
        Me._optMenuBottun_4.Name = "_optMenuBottun_4"
        Me._optMenuBottun_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optMenuBottun_4.Size = New System.Drawing.Size(112, 36)
        Me._optMenuBottun_4.TabIndex = 6
        Me._optMenuBottun_4.TabStop = True
        Me._optMenuBottun_4.Text = "各種登録"
        Me._optMenuBottun_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optMenuBottun_4.UseVisualStyleBackColor = False
        '
        '_optMenuBottun_5
        '
        Me._optMenuBottun_5.Appearance = System.Windows.Forms.Appearance.Button
        Me._optMenuBottun_5.BackColor = System.Drawing.SystemColors.Control
        Me._optMenuBottun_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._optMenuBottun_5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._optMenuBottun_5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.optMenuBottun.SetIndex(Me._optMenuBottun_5, CType(5, Short))
        Me._optMenuBottun_5.Location = New System.Drawing.Point(7, 259)
        Me._optMenuBottun_5.Name = "_optMenuBottun_5"
        Me._optMenuBottun_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optMenuBottun_5.Size = New System.Drawing.Size(112, 36)
        Me._optMenuBottun_5.TabIndex = 5
        Me._optMenuBottun_5.TabStop = True
        Me._optMenuBottun_5.Text = "保    守"
        Me._optMenuBottun_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optMenuBottun_5.UseVisualStyleBackColor = False
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(7, 329)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(112, 50)
        Me.comClose.TabIndex = 4
        Me.comClose.TabStop = False
        Me.comClose.Text = "システム終了"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = False
        '
        '_optMenuBottun_6
        '
        Me._optMenuBottun_6.Appearance = System.Windows.Forms.Appearance.Button
        Me._optMenuBottun_6.BackColor = System.Drawing.SystemColors.Control
        Me._optMenuBottun_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._optMenuBottun_6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._optMenuBottun_6.ForeColor = System.Drawing.Color.Red
        Me.optMenuBottun.SetIndex(Me._optMenuBottun_6, CType(6, Short))
        Me._optMenuBottun_6.Location = New System.Drawing.Point(125, 14)
        Me._optMenuBottun_6.Name = "_optMenuBottun_6"
        Me._optMenuBottun_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optMenuBottun_6.Size = New System.Drawing.Size(112, 36)
        Me._optMenuBottun_6.TabIndex = 3
        Me._optMenuBottun_6.TabStop = True
        Me._optMenuBottun_6.Text = "決算中日常"
        Me._optMenuBottun_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optMenuBottun_6.UseVisualStyleBackColor = False
        '
        '_optMenuBottun_7
        '
        Me._optMenuBottun_7.Appearance = System.Windows.Forms.Appearance.Button
        Me._optMenuBottun_7.BackColor = System.Drawing.SystemColors.Control
        Me._optMenuBottun_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._optMenuBottun_7.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._optMenuBottun_7.ForeColor = System.Drawing.Color.Red
        Me.optMenuBottun.SetIndex(Me._optMenuBottun_7, CType(7, Short))
        Me._optMenuBottun_7.Location = New System.Drawing.Point(125, 63)
        Me._optMenuBottun_7.Name = "_optMenuBottun_7"
        Me._optMenuBottun_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optMenuBottun_7.Size = New System.Drawing.Size(112, 36)
        Me._optMenuBottun_7.TabIndex = 2
        Me._optMenuBottun_7.TabStop = True
        Me._optMenuBottun_7.Text = "決算中月次"
        Me._optMenuBottun_7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optMenuBottun_7.UseVisualStyleBackColor = False
        '
        '_optMenuBottun_8
        '
        Me._optMenuBottun_8.Appearance = System.Windows.Forms.Appearance.Button
        Me._optMenuBottun_8.BackColor = System.Drawing.SystemColors.Control
        Me._optMenuBottun_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._optMenuBottun_8.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._optMenuBottun_8.ForeColor = System.Drawing.Color.Red
        Me.optMenuBottun.SetIndex(Me._optMenuBottun_8, CType(8, Short))
        Me._optMenuBottun_8.Location = New System.Drawing.Point(125, 210)
        Me._optMenuBottun_8.Name = "_optMenuBottun_8"
        Me._optMenuBottun_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optMenuBottun_8.Size = New System.Drawing.Size(112, 36)
        Me._optMenuBottun_8.TabIndex = 1
        Me._optMenuBottun_8.TabStop = True
        Me._optMenuBottun_8.Text = "決算中各種登録"
        Me._optMenuBottun_8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me._optMenuBottun_8.UseVisualStyleBackColor = False
        '
        'PanelTop
        '
        Me.PanelTop.Controls.Add(Me.panelKeiriKubun)
        Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.PanelTop.Location = New System.Drawing.Point(255, 2)
        Me.PanelTop.Name = "PanelTop"
        Me.PanelTop.Padding = New System.Windows.Forms.Padding(8, 8, 8, 2)
        Me.PanelTop.Size = New System.Drawing.Size(472, 54)
        Me.PanelTop.TabIndex = 12
        '
        'frmSimpleMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(727, 399)
        Me.ControlBox = False
        Me.Controls.Add(Me.panelBottuns)
        Me.Controls.Add(Me.PanelTop)
        Me.Controls.Add(Me.Picture1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.Location = New System.Drawing.Point(104, 232)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmSimpleMenu"
        Me.Padding = New System.Windows.Forms.Padding(2, 2, 0, 2)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "メインメニュー"
        Me.panelBottuns.ResumeLayout(False)
        Me.frameButtons.ResumeLayout(False)
        Me.panelKeiriKubun.ResumeLayout(False)
        Me.Picture1.ResumeLayout(False)
        CType(Me.optMenuBottun, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents PanelTop As System.Windows.Forms.Panel
    Friend WithEvents frameButtons As System.Windows.Forms.Panel
#End Region 
End Class
