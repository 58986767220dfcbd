<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIpt_Check
#Region "Windows フォーム デザイナで生成されたコード "
    <System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
        MyBase.New()
        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()
    End Sub
    'フォームが Dispose をオーバーライドしてコンポーネント一覧をクリーンアップします。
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
    Public WithEvents _lblBusinessName_0 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents _lblEndDate_2 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents _lblStartDate_1 As System.Windows.Forms.Label
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents comClose As System.Windows.Forms.Button
    Public WithEvents Picture1 As System.Windows.Forms.Panel
    Public WithEvents Label16 As System.Windows.Forms.Label
    Public WithEvents _lblCheck3_1 As System.Windows.Forms.Label
    Public WithEvents _lblCheck3_0 As System.Windows.Forms.Label
    Public WithEvents _lblC3_1 As System.Windows.Forms.Label
    Public WithEvents _lblC3_0 As System.Windows.Forms.Label
    Public WithEvents Frame7 As System.Windows.Forms.GroupBox
    Public WithEvents _Label3_0 As System.Windows.Forms.Label
    Public WithEvents Label2 As System.Windows.Forms.Label
    Public WithEvents Label15 As System.Windows.Forms.Label
    Public WithEvents _lblCheck2_1 As System.Windows.Forms.Label
    Public WithEvents _lblCheck2_0 As System.Windows.Forms.Label
    Public WithEvents _lblC2_1 As System.Windows.Forms.Label
    Public WithEvents _lblC2_0 As System.Windows.Forms.Label
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents _Label3_1 As System.Windows.Forms.Label
    Public WithEvents _lblCheck1_3 As System.Windows.Forms.Label
    Public WithEvents _lblCheck1_5 As System.Windows.Forms.Label
    Public WithEvents _lblCheck1_1 As System.Windows.Forms.Label
    Public WithEvents _lblCheck1_2 As System.Windows.Forms.Label
    Public WithEvents _lblCheck1_6 As System.Windows.Forms.Label
    Public WithEvents _lblCheck1_4 As System.Windows.Forms.Label
    Public WithEvents _lblCheck1_0 As System.Windows.Forms.Label
    Public WithEvents _Label37_0 As System.Windows.Forms.Label
    Public WithEvents _lblC1_0 As System.Windows.Forms.Label
    Public WithEvents _lblCheck1_7 As System.Windows.Forms.Label
    Public WithEvents _Label37_3 As System.Windows.Forms.Label
    Public WithEvents _Label37_2 As System.Windows.Forms.Label
    Public WithEvents _Label37_1 As System.Windows.Forms.Label
    Public WithEvents _lblC1_3 As System.Windows.Forms.Label
    Public WithEvents _lblC1_2 As System.Windows.Forms.Label
    Public WithEvents _lblC1_1 As System.Windows.Forms.Label
    Public WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents _Label4_1 As System.Windows.Forms.Label
    Public WithEvents _Label4_0 As System.Windows.Forms.Label
    Public WithEvents lblList As System.Windows.Forms.Label
    Public WithEvents Label3 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label37 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents Label4 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents lblBusinessName As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents lblC1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents lblC2 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents lblC3 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents lblCheck1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents lblCheck2 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents lblCheck3 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents lblEndDate As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    Public WithEvents lblStartDate As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    _
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIpt_Check))
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me._lblBusinessName_0 = New System.Windows.Forms.Label
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me._lblEndDate_2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me._lblStartDate_1 = New System.Windows.Forms.Label
        Me.Picture1 = New System.Windows.Forms.Panel
        Me.comClose = New System.Windows.Forms.Button
        Me.Frame7 = New System.Windows.Forms.GroupBox
        Me._lblCheck3_1 = New System.Windows.Forms.Label
        Me._lblCheck3_0 = New System.Windows.Forms.Label
        Me._lblC3_1 = New System.Windows.Forms.Label
        Me._lblC3_0 = New System.Windows.Forms.Label
        Me.Label16 = New System.Windows.Forms.Label
        Me.Frame5 = New System.Windows.Forms.GroupBox
        Me._Label3_0 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me._lblCheck2_1 = New System.Windows.Forms.Label
        Me._lblCheck2_0 = New System.Windows.Forms.Label
        Me._lblC2_1 = New System.Windows.Forms.Label
        Me._lblC2_0 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me._Label3_1 = New System.Windows.Forms.Label
        Me._lblCheck1_3 = New System.Windows.Forms.Label
        Me._lblCheck1_5 = New System.Windows.Forms.Label
        Me._lblCheck1_1 = New System.Windows.Forms.Label
        Me._lblCheck1_2 = New System.Windows.Forms.Label
        Me._lblCheck1_6 = New System.Windows.Forms.Label
        Me._lblCheck1_4 = New System.Windows.Forms.Label
        Me._lblCheck1_0 = New System.Windows.Forms.Label
        Me._Label37_0 = New System.Windows.Forms.Label
        Me._lblC1_0 = New System.Windows.Forms.Label
        Me._lblCheck1_7 = New System.Windows.Forms.Label
        Me._Label37_3 = New System.Windows.Forms.Label
        Me._Label37_2 = New System.Windows.Forms.Label
        Me._Label37_1 = New System.Windows.Forms.Label
        Me._lblC1_3 = New System.Windows.Forms.Label
        Me._lblC1_2 = New System.Windows.Forms.Label
        Me._lblC1_1 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me._Label4_1 = New System.Windows.Forms.Label
        Me._Label4_0 = New System.Windows.Forms.Label
        Me.lblList = New System.Windows.Forms.Label
        Me.Label3 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Label37 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Label4 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblBusinessName = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblC1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblC2 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblC3 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblCheck1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblCheck2 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblCheck3 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblEndDate = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.lblStartDate = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        Me.Picture1.SuspendLayout()
        Me.Frame7.SuspendLayout()
        Me.Frame5.SuspendLayout()
        Me.Frame4.SuspendLayout()
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label37, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblBusinessName, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblC1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblC2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblC3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCheck1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCheck2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblCheck3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblEndDate, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.lblStartDate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me._lblBusinessName_0)
        Me.Frame2.ForeColor = System.Drawing.Color.DarkGreen
        Me.Frame2.Location = New System.Drawing.Point(302, 12)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(430, 46)
        Me.Frame2.TabIndex = 42
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "経理区分"
        '
        '_lblBusinessName_0
        '
        Me._lblBusinessName_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblBusinessName_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblBusinessName_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblBusinessName_0.ForeColor = System.Drawing.Color.Blue
        Me.lblBusinessName.SetIndex(Me._lblBusinessName_0, CType(0, Short))
        Me._lblBusinessName_0.Location = New System.Drawing.Point(7, 18)
        Me._lblBusinessName_0.Name = "_lblBusinessName_0"
        Me._lblBusinessName_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblBusinessName_0.Size = New System.Drawing.Size(414, 20)
        Me._lblBusinessName_0.TabIndex = 43
        Me._lblBusinessName_0.Text = "Label36"
        Me._lblBusinessName_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me._lblEndDate_2)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me._lblStartDate_1)
        Me.Frame1.ForeColor = System.Drawing.Color.DarkGreen
        Me.Frame1.Location = New System.Drawing.Point(8, 12)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(280, 46)
        Me.Frame1.TabIndex = 32
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "年月日"
        '
        '_lblEndDate_2
        '
        Me._lblEndDate_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblEndDate_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblEndDate_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblEndDate_2.ForeColor = System.Drawing.Color.Blue
        Me.lblEndDate.SetIndex(Me._lblEndDate_2, CType(2, Short))
        Me._lblEndDate_2.Location = New System.Drawing.Point(148, 18)
        Me._lblEndDate_2.Name = "_lblEndDate_2"
        Me._lblEndDate_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblEndDate_2.Size = New System.Drawing.Size(99, 20)
        Me._lblEndDate_2.TabIndex = 35
        Me._lblEndDate_2.Text = "9999年99月99日"
        Me._lblEndDate_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(117, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(17, 13)
        Me.Label1.TabIndex = 34
        Me.Label1.Text = "～"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        '_lblStartDate_1
        '
        Me._lblStartDate_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblStartDate_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblStartDate_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblStartDate_1.ForeColor = System.Drawing.Color.Blue
        Me.lblStartDate.SetIndex(Me._lblStartDate_1, CType(1, Short))
        Me._lblStartDate_1.Location = New System.Drawing.Point(7, 18)
        Me._lblStartDate_1.Name = "_lblStartDate_1"
        Me._lblStartDate_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblStartDate_1.Size = New System.Drawing.Size(99, 20)
        Me._lblStartDate_1.TabIndex = 33
        Me._lblStartDate_1.Text = "9999年99月99日"
        Me._lblStartDate_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Controls.Add(Me.comClose)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(0, 357)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(742, 59)
        Me.Picture1.TabIndex = 31
        Me.Picture1.TabStop = True
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(616, 7)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(106, 42)
        Me.comClose.TabIndex = 38
        Me.comClose.TabStop = False
        Me.comClose.Text = "閉じる"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = True
        '
        'Frame7
        '
        Me.Frame7.BackColor = System.Drawing.SystemColors.Control
        Me.Frame7.Controls.Add(Me._lblCheck3_1)
        Me.Frame7.Controls.Add(Me._lblCheck3_0)
        Me.Frame7.Controls.Add(Me._lblC3_1)
        Me.Frame7.Controls.Add(Me._lblC3_0)
        Me.Frame7.Controls.Add(Me.Label16)
        Me.Frame7.ForeColor = System.Drawing.Color.DarkGreen
        Me.Frame7.Location = New System.Drawing.Point(8, 70)
        Me.Frame7.Name = "Frame7"
        Me.Frame7.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame7.Size = New System.Drawing.Size(501, 53)
        Me.Frame7.TabIndex = 16
        Me.Frame7.TabStop = False
        Me.Frame7.Text = "発生合計"
        '
        '_lblCheck3_1
        '
        Me._lblCheck3_1.BackColor = System.Drawing.SystemColors.Window
        Me._lblCheck3_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblCheck3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCheck3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCheck3.SetIndex(Me._lblCheck3_1, CType(1, Short))
        Me._lblCheck3_1.Location = New System.Drawing.Point(403, 19)
        Me._lblCheck3_1.Name = "_lblCheck3_1"
        Me._lblCheck3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCheck3_1.Size = New System.Drawing.Size(90, 20)
        Me._lblCheck3_1.TabIndex = 20
        Me._lblCheck3_1.Text = "Label16"
        Me._lblCheck3_1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_lblCheck3_0
        '
        Me._lblCheck3_0.BackColor = System.Drawing.SystemColors.Window
        Me._lblCheck3_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblCheck3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCheck3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCheck3.SetIndex(Me._lblCheck3_0, CType(0, Short))
        Me._lblCheck3_0.Location = New System.Drawing.Point(148, 19)
        Me._lblCheck3_0.Name = "_lblCheck3_0"
        Me._lblCheck3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCheck3_0.Size = New System.Drawing.Size(93, 20)
        Me._lblCheck3_0.TabIndex = 19
        Me._lblCheck3_0.Text = "9,999,999,999"
        Me._lblCheck3_0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_lblC3_1
        '
        Me._lblC3_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._lblC3_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblC3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblC3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblC3.SetIndex(Me._lblC3_1, CType(1, Short))
        Me._lblC3_1.Location = New System.Drawing.Point(261, 19)
        Me._lblC3_1.Name = "_lblC3_1"
        Me._lblC3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblC3_1.Size = New System.Drawing.Size(144, 20)
        Me._lblC3_1.TabIndex = 18
        Me._lblC3_1.Text = "負債及び純資産の部合計"
        Me._lblC3_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblC3_0
        '
        Me._lblC3_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._lblC3_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblC3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblC3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblC3.SetIndex(Me._lblC3_0, CType(0, Short))
        Me._lblC3_0.Location = New System.Drawing.Point(9, 19)
        Me._lblC3_0.Name = "_lblC3_0"
        Me._lblC3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblC3_0.Size = New System.Drawing.Size(144, 20)
        Me._lblC3_0.TabIndex = 17
        Me._lblC3_0.Text = "発生資産の部合計"
        Me._lblC3_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.Transparent
        Me.Label16.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label16.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label16.Location = New System.Drawing.Point(239, 26)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(25, 20)
        Me.Label16.TabIndex = 21
        Me.Label16.Text = "＝"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Frame5
        '
        Me.Frame5.BackColor = System.Drawing.SystemColors.Control
        Me.Frame5.Controls.Add(Me._Label3_0)
        Me.Frame5.Controls.Add(Me.Label2)
        Me.Frame5.Controls.Add(Me._lblCheck2_1)
        Me.Frame5.Controls.Add(Me._lblCheck2_0)
        Me.Frame5.Controls.Add(Me._lblC2_1)
        Me.Frame5.Controls.Add(Me._lblC2_0)
        Me.Frame5.Controls.Add(Me.Label15)
        Me.Frame5.ForeColor = System.Drawing.Color.DarkGreen
        Me.Frame5.Location = New System.Drawing.Point(8, 290)
        Me.Frame5.Name = "Frame5"
        Me.Frame5.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame5.Size = New System.Drawing.Size(501, 62)
        Me.Frame5.TabIndex = 1
        Me.Frame5.TabStop = False
        Me.Frame5.Text = "次期収支差額のチェック"
        '
        '_Label3_0
        '
        Me._Label3_0.BackColor = System.Drawing.Color.Transparent
        Me._Label3_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.SetIndex(Me._Label3_0, CType(0, Short))
        Me._Label3_0.Location = New System.Drawing.Point(266, 18)
        Me._Label3_0.Name = "_Label3_0"
        Me._Label3_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_0.Size = New System.Drawing.Size(35, 16)
        Me._Label3_0.TabIndex = 37
        Me._Label3_0.Text = "(P/L)"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(21, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(35, 16)
        Me.Label2.TabIndex = 36
        Me.Label2.Text = "(B/S)"
        '
        '_lblCheck2_1
        '
        Me._lblCheck2_1.BackColor = System.Drawing.SystemColors.Window
        Me._lblCheck2_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblCheck2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCheck2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCheck2.SetIndex(Me._lblCheck2_1, CType(1, Short))
        Me._lblCheck2_1.Location = New System.Drawing.Point(403, 34)
        Me._lblCheck2_1.Name = "_lblCheck2_1"
        Me._lblCheck2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCheck2_1.Size = New System.Drawing.Size(90, 20)
        Me._lblCheck2_1.TabIndex = 14
        Me._lblCheck2_1.Text = "Label15"
        Me._lblCheck2_1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_lblCheck2_0
        '
        Me._lblCheck2_0.BackColor = System.Drawing.SystemColors.Window
        Me._lblCheck2_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblCheck2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCheck2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCheck2.SetIndex(Me._lblCheck2_0, CType(0, Short))
        Me._lblCheck2_0.Location = New System.Drawing.Point(148, 34)
        Me._lblCheck2_0.Name = "_lblCheck2_0"
        Me._lblCheck2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCheck2_0.Size = New System.Drawing.Size(93, 20)
        Me._lblCheck2_0.TabIndex = 13
        Me._lblCheck2_0.Text = "Label15"
        Me._lblCheck2_0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_lblC2_1
        '
        Me._lblC2_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblC2_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblC2_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblC2_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblC2.SetIndex(Me._lblC2_1, CType(1, Short))
        Me._lblC2_1.Location = New System.Drawing.Point(261, 34)
        Me._lblC2_1.Name = "_lblC2_1"
        Me._lblC2_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblC2_1.Size = New System.Drawing.Size(144, 20)
        Me._lblC2_1.TabIndex = 12
        Me._lblC2_1.Text = "発生次期繰越活動差額"
        Me._lblC2_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_lblC2_0
        '
        Me._lblC2_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._lblC2_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblC2_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblC2_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblC2.SetIndex(Me._lblC2_0, CType(0, Short))
        Me._lblC2_0.Location = New System.Drawing.Point(9, 34)
        Me._lblC2_0.Name = "_lblC2_0"
        Me._lblC2_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblC2_0.Size = New System.Drawing.Size(144, 20)
        Me._lblC2_0.TabIndex = 11
        Me._lblC2_0.Text = "発生次期繰越活動差額"
        Me._lblC2_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(239, 41)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(25, 18)
        Me.Label15.TabIndex = 15
        Me.Label15.Text = "＝"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me._Label3_1)
        Me.Frame4.Controls.Add(Me._lblCheck1_3)
        Me.Frame4.Controls.Add(Me._lblCheck1_5)
        Me.Frame4.Controls.Add(Me._lblCheck1_1)
        Me.Frame4.Controls.Add(Me._lblCheck1_2)
        Me.Frame4.Controls.Add(Me._lblCheck1_6)
        Me.Frame4.Controls.Add(Me._lblCheck1_4)
        Me.Frame4.Controls.Add(Me._lblCheck1_0)
        Me.Frame4.Controls.Add(Me._Label37_0)
        Me.Frame4.Controls.Add(Me._lblC1_0)
        Me.Frame4.Controls.Add(Me._lblCheck1_7)
        Me.Frame4.Controls.Add(Me._Label37_3)
        Me.Frame4.Controls.Add(Me._Label37_2)
        Me.Frame4.Controls.Add(Me._Label37_1)
        Me.Frame4.Controls.Add(Me._lblC1_3)
        Me.Frame4.Controls.Add(Me._lblC1_2)
        Me.Frame4.Controls.Add(Me._lblC1_1)
        Me.Frame4.Controls.Add(Me.Label13)
        Me.Frame4.ForeColor = System.Drawing.Color.DarkGreen
        Me.Frame4.Location = New System.Drawing.Point(8, 128)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(501, 156)
        Me.Frame4.TabIndex = 0
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "帳票チェック"
        '
        '_Label3_1
        '
        Me._Label3_1.BackColor = System.Drawing.Color.Transparent
        Me._Label3_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label3_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.SetIndex(Me._Label3_1, CType(1, Short))
        Me._Label3_1.Location = New System.Drawing.Point(266, 112)
        Me._Label3_1.Name = "_Label3_1"
        Me._Label3_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label3_1.Size = New System.Drawing.Size(35, 16)
        Me._Label3_1.TabIndex = 39
        Me._Label3_1.Text = "(C/S)"
        '
        '_lblCheck1_3
        '
        Me._lblCheck1_3.BackColor = System.Drawing.SystemColors.Window
        Me._lblCheck1_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblCheck1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCheck1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCheck1.SetIndex(Me._lblCheck1_3, CType(3, Short))
        Me._lblCheck1_3.Location = New System.Drawing.Point(403, 129)
        Me._lblCheck1_3.Name = "_lblCheck1_3"
        Me._lblCheck1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCheck1_3.Size = New System.Drawing.Size(90, 20)
        Me._lblCheck1_3.TabIndex = 5
        Me._lblCheck1_3.Text = "lblCheck1(3)"
        Me._lblCheck1_3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_lblCheck1_5
        '
        Me._lblCheck1_5.BackColor = System.Drawing.SystemColors.Window
        Me._lblCheck1_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblCheck1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCheck1_5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCheck1.SetIndex(Me._lblCheck1_5, CType(5, Short))
        Me._lblCheck1_5.Location = New System.Drawing.Point(403, 45)
        Me._lblCheck1_5.Name = "_lblCheck1_5"
        Me._lblCheck1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCheck1_5.Size = New System.Drawing.Size(90, 20)
        Me._lblCheck1_5.TabIndex = 25
        Me._lblCheck1_5.Text = "lblCheck1(5)"
        Me._lblCheck1_5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_lblCheck1_1
        '
        Me._lblCheck1_1.BackColor = System.Drawing.SystemColors.Window
        Me._lblCheck1_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblCheck1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCheck1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCheck1.SetIndex(Me._lblCheck1_1, CType(1, Short))
        Me._lblCheck1_1.Location = New System.Drawing.Point(403, 19)
        Me._lblCheck1_1.Name = "_lblCheck1_1"
        Me._lblCheck1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCheck1_1.Size = New System.Drawing.Size(90, 20)
        Me._lblCheck1_1.TabIndex = 3
        Me._lblCheck1_1.Text = "lblCheck1(1)"
        Me._lblCheck1_1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_lblCheck1_2
        '
        Me._lblCheck1_2.BackColor = System.Drawing.SystemColors.Window
        Me._lblCheck1_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblCheck1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCheck1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCheck1.SetIndex(Me._lblCheck1_2, CType(2, Short))
        Me._lblCheck1_2.Location = New System.Drawing.Point(148, 129)
        Me._lblCheck1_2.Name = "_lblCheck1_2"
        Me._lblCheck1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCheck1_2.Size = New System.Drawing.Size(93, 20)
        Me._lblCheck1_2.TabIndex = 4
        Me._lblCheck1_2.Text = "lblCheck1(2)"
        Me._lblCheck1_2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_lblCheck1_6
        '
        Me._lblCheck1_6.BackColor = System.Drawing.SystemColors.Window
        Me._lblCheck1_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblCheck1_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCheck1_6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCheck1.SetIndex(Me._lblCheck1_6, CType(6, Short))
        Me._lblCheck1_6.Location = New System.Drawing.Point(148, 78)
        Me._lblCheck1_6.Name = "_lblCheck1_6"
        Me._lblCheck1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCheck1_6.Size = New System.Drawing.Size(93, 20)
        Me._lblCheck1_6.TabIndex = 27
        Me._lblCheck1_6.Text = "lblCheck1(6)"
        Me._lblCheck1_6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_lblCheck1_4
        '
        Me._lblCheck1_4.BackColor = System.Drawing.SystemColors.Window
        Me._lblCheck1_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblCheck1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCheck1_4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCheck1.SetIndex(Me._lblCheck1_4, CType(4, Short))
        Me._lblCheck1_4.Location = New System.Drawing.Point(148, 45)
        Me._lblCheck1_4.Name = "_lblCheck1_4"
        Me._lblCheck1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCheck1_4.Size = New System.Drawing.Size(93, 20)
        Me._lblCheck1_4.TabIndex = 24
        Me._lblCheck1_4.Text = "lblCheck1(4)"
        Me._lblCheck1_4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_lblCheck1_0
        '
        Me._lblCheck1_0.BackColor = System.Drawing.SystemColors.Window
        Me._lblCheck1_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblCheck1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCheck1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCheck1.SetIndex(Me._lblCheck1_0, CType(0, Short))
        Me._lblCheck1_0.Location = New System.Drawing.Point(148, 19)
        Me._lblCheck1_0.Name = "_lblCheck1_0"
        Me._lblCheck1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCheck1_0.Size = New System.Drawing.Size(93, 20)
        Me._lblCheck1_0.TabIndex = 2
        Me._lblCheck1_0.Text = "lblCheck1(0)"
        Me._lblCheck1_0.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_Label37_0
        '
        Me._Label37_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Label37_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label37_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label37_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label37.SetIndex(Me._Label37_0, CType(0, Short))
        Me._Label37_0.Location = New System.Drawing.Point(9, 45)
        Me._Label37_0.Name = "_Label37_0"
        Me._Label37_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label37_0.Size = New System.Drawing.Size(144, 20)
        Me._Label37_0.TabIndex = 23
        Me._Label37_0.Text = "微収不能引当金"
        Me._Label37_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_lblC1_0
        '
        Me._lblC1_0.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._lblC1_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblC1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblC1_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblC1.SetIndex(Me._lblC1_0, CType(0, Short))
        Me._lblC1_0.Location = New System.Drawing.Point(9, 19)
        Me._lblC1_0.Name = "_lblC1_0"
        Me._lblC1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblC1_0.Size = New System.Drawing.Size(144, 20)
        Me._lblC1_0.TabIndex = 6
        Me._lblC1_0.Text = "流動資産"
        Me._lblC1_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_lblCheck1_7
        '
        Me._lblCheck1_7.BackColor = System.Drawing.SystemColors.Window
        Me._lblCheck1_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblCheck1_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblCheck1_7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCheck1.SetIndex(Me._lblCheck1_7, CType(7, Short))
        Me._lblCheck1_7.Location = New System.Drawing.Point(403, 78)
        Me._lblCheck1_7.Name = "_lblCheck1_7"
        Me._lblCheck1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblCheck1_7.Size = New System.Drawing.Size(90, 20)
        Me._lblCheck1_7.TabIndex = 30
        Me._lblCheck1_7.Text = "lblCheck1(7)"
        Me._lblCheck1_7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        '_Label37_3
        '
        Me._Label37_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Label37_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label37_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label37_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label37.SetIndex(Me._Label37_3, CType(3, Short))
        Me._Label37_3.Location = New System.Drawing.Point(261, 78)
        Me._Label37_3.Name = "_Label37_3"
        Me._Label37_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label37_3.Size = New System.Drawing.Size(144, 20)
        Me._Label37_3.TabIndex = 29
        Me._Label37_3.Text = "（Ｂ）"
        Me._Label37_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label37_2
        '
        Me._Label37_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(217, Byte), Integer), CType(CType(217, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Label37_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label37_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label37_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label37.SetIndex(Me._Label37_2, CType(2, Short))
        Me._Label37_2.Location = New System.Drawing.Point(9, 78)
        Me._Label37_2.Name = "_Label37_2"
        Me._Label37_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label37_2.Size = New System.Drawing.Size(144, 20)
        Me._Label37_2.TabIndex = 28
        Me._Label37_2.Text = "（Ａ）"
        Me._Label37_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label37_1
        '
        Me._Label37_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._Label37_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label37_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label37_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label37.SetIndex(Me._Label37_1, CType(1, Short))
        Me._Label37_1.Location = New System.Drawing.Point(261, 45)
        Me._Label37_1.Name = "_Label37_1"
        Me._Label37_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label37_1.Size = New System.Drawing.Size(144, 20)
        Me._Label37_1.TabIndex = 26
        Me._Label37_1.Text = "引　当　金"
        Me._Label37_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_lblC1_3
        '
        Me._lblC1_3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblC1_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblC1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblC1_3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblC1.SetIndex(Me._lblC1_3, CType(3, Short))
        Me._lblC1_3.Location = New System.Drawing.Point(261, 129)
        Me._lblC1_3.Name = "_lblC1_3"
        Me._lblC1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblC1_3.Size = New System.Drawing.Size(144, 20)
        Me._lblC1_3.TabIndex = 9
        Me._lblC1_3.Text = "発生当期末支払資金残高"
        Me._lblC1_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_lblC1_2
        '
        Me._lblC1_2.BackColor = System.Drawing.Color.FromArgb(CType(CType(225, Byte), Integer), CType(CType(185, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._lblC1_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblC1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblC1_2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblC1.SetIndex(Me._lblC1_2, CType(2, Short))
        Me._lblC1_2.Location = New System.Drawing.Point(9, 129)
        Me._lblC1_2.Name = "_lblC1_2"
        Me._lblC1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblC1_2.Size = New System.Drawing.Size(144, 20)
        Me._lblC1_2.TabIndex = 8
        Me._lblC1_2.Text = "（Ａ）－（Ｂ）"
        Me._lblC1_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_lblC1_1
        '
        Me._lblC1_1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me._lblC1_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblC1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblC1_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblC1.SetIndex(Me._lblC1_1, CType(1, Short))
        Me._lblC1_1.Location = New System.Drawing.Point(261, 19)
        Me._lblC1_1.Name = "_lblC1_1"
        Me._lblC1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblC1_1.Size = New System.Drawing.Size(144, 20)
        Me._lblC1_1.TabIndex = 7
        Me._lblC1_1.Text = "流動負債"
        Me._lblC1_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Transparent
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(239, 136)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(25, 20)
        Me.Label13.TabIndex = 10
        Me.Label13.Text = "＝"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        '_Label4_1
        '
        Me._Label4_1.BackColor = System.Drawing.Color.Transparent
        Me._Label4_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.SetIndex(Me._Label4_1, CType(1, Short))
        Me._Label4_1.Location = New System.Drawing.Point(0, 18)
        Me._Label4_1.Name = "_Label4_1"
        Me._Label4_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_1.Size = New System.Drawing.Size(216, 18)
        Me._Label4_1.TabIndex = 41
        Me._Label4_1.Text = " 決裁された伝票のみ計算しています。"
        Me._Label4_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_Label4_0
        '
        Me._Label4_0.BackColor = System.Drawing.Color.Transparent
        Me._Label4_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label4_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.SetIndex(Me._Label4_0, CType(0, Short))
        Me._Label4_0.Location = New System.Drawing.Point(0, 0)
        Me._Label4_0.Name = "_Label4_0"
        Me._Label4_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label4_0.Size = New System.Drawing.Size(214, 18)
        Me._Label4_0.TabIndex = 40
        Me._Label4_0.Text = " 元帳転記する伝票チェックを行います。"
        Me._Label4_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblList
        '
        Me.lblList.BackColor = System.Drawing.SystemColors.Window
        Me.lblList.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblList.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblList.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblList.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblList.Location = New System.Drawing.Point(515, 126)
        Me.lblList.Name = "lblList"
        Me.lblList.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblList.Size = New System.Drawing.Size(217, 226)
        Me.lblList.TabIndex = 22
        Me.lblList.Text = "Label36"
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.SystemColors.Info
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me._Label4_0)
        Me.Panel1.Controls.Add(Me._Label4_1)
        Me.Panel1.Location = New System.Drawing.Point(520, 74)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(212, 38)
        Me.Panel1.TabIndex = 43
        '
        'frmIpt_Check
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(742, 416)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.Frame7)
        Me.Controls.Add(Me.Frame5)
        Me.Controls.Add(Me.Frame4)
        Me.Controls.Add(Me.lblList)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 21)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmIpt_Check"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "発生伝票チェック"
        Me.Frame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Picture1.ResumeLayout(False)
        Me.Frame7.ResumeLayout(False)
        Me.Frame5.ResumeLayout(False)
        Me.Frame4.ResumeLayout(False)
        CType(Me.Label3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label37, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.Label4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblBusinessName, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblC1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblC2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblC3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCheck1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCheck2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblCheck3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblEndDate, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.lblStartDate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
#End Region 
End Class
