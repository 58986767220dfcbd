Option Strict Off
Option Explicit On
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Friend Class frmEnt_KamokuSet
#Region "Windows フォーム デザイナによって生成されたコード "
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
	Public WithEvents comEntly As System.Windows.Forms.Button
	Public WithEvents comClose As System.Windows.Forms.Button
	Public WithEvents Picture1 As System.Windows.Forms.Panel
	Public WithEvents _txtKoteiCode_11 As System.Windows.Forms.TextBox
	Public WithEvents _txtKoteiCode_10 As System.Windows.Forms.TextBox
	Public WithEvents _txtKoteiCode_9 As System.Windows.Forms.TextBox
	Public WithEvents _txtKoteiCode_8 As System.Windows.Forms.TextBox
	Public WithEvents _txtKoteiCode_7 As System.Windows.Forms.TextBox
	Public WithEvents _txtKoteiCode_6 As System.Windows.Forms.TextBox
	Public WithEvents _txtKoteiCode_5 As System.Windows.Forms.TextBox
	Public WithEvents _txtKoteiCode_4 As System.Windows.Forms.TextBox
	Public WithEvents _txtKoteiCode_3 As System.Windows.Forms.TextBox
	Public WithEvents _txtKoteiCode_2 As System.Windows.Forms.TextBox
	Public WithEvents _txtKoteiCode_1 As System.Windows.Forms.TextBox
	Public WithEvents _txtKoteiCode_0 As System.Windows.Forms.TextBox
	Public WithEvents _lblNo_11 As System.Windows.Forms.Label
	Public WithEvents _Label1_11 As System.Windows.Forms.Label
	Public WithEvents _Label1_10 As System.Windows.Forms.Label
	Public WithEvents _lblNo_10 As System.Windows.Forms.Label
	Public WithEvents _lblNo_9 As System.Windows.Forms.Label
	Public WithEvents _Label1_9 As System.Windows.Forms.Label
	Public WithEvents _Label1_8 As System.Windows.Forms.Label
	Public WithEvents _lblNo_8 As System.Windows.Forms.Label
	Public WithEvents _Label1_7 As System.Windows.Forms.Label
	Public WithEvents _lblNo_7 As System.Windows.Forms.Label
	Public WithEvents _Label1_6 As System.Windows.Forms.Label
	Public WithEvents _lblNo_6 As System.Windows.Forms.Label
	Public WithEvents _Label1_5 As System.Windows.Forms.Label
	Public WithEvents _lblNo_5 As System.Windows.Forms.Label
	Public WithEvents _Label1_4 As System.Windows.Forms.Label
	Public WithEvents _lblNo_4 As System.Windows.Forms.Label
	Public WithEvents _lblNo_3 As System.Windows.Forms.Label
	Public WithEvents _Label1_3 As System.Windows.Forms.Label
	Public WithEvents _Label1_2 As System.Windows.Forms.Label
	Public WithEvents _lblNo_2 As System.Windows.Forms.Label
	Public WithEvents Label6 As System.Windows.Forms.Label
	Public WithEvents _lblNo_1 As System.Windows.Forms.Label
	Public WithEvents _lblNo_0 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Label2 As System.Windows.Forms.Label
	Public WithEvents _Label1_1 As System.Windows.Forms.Label
	Public WithEvents _Label1_0 As System.Windows.Forms.Label
	Public WithEvents Frame1 As System.Windows.Forms.GroupBox
	Public WithEvents Label5 As System.Windows.Forms.Label
	Public WithEvents Label3 As System.Windows.Forms.Label
	Public WithEvents Label1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
	Public WithEvents txtKoteiCode As Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。  
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEnt_KamokuSet))
        Me.Picture1 = New System.Windows.Forms.Panel
        Me.comEntly = New System.Windows.Forms.Button
        Me.comClose = New System.Windows.Forms.Button
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me._txtKoteiCode_14 = New System.Windows.Forms.TextBox
        Me._Label1_14 = New System.Windows.Forms.Label
        Me._lblNo_14 = New System.Windows.Forms.Label
        Me._txtKoteiCode_13 = New System.Windows.Forms.TextBox
        Me._Label1_13 = New System.Windows.Forms.Label
        Me._lblNo_13 = New System.Windows.Forms.Label
        Me._txtKoteiCode_11 = New System.Windows.Forms.TextBox
        Me._txtKoteiCode_10 = New System.Windows.Forms.TextBox
        Me._txtKoteiCode_9 = New System.Windows.Forms.TextBox
        Me._txtKoteiCode_8 = New System.Windows.Forms.TextBox
        Me._txtKoteiCode_7 = New System.Windows.Forms.TextBox
        Me._txtKoteiCode_6 = New System.Windows.Forms.TextBox
        Me._txtKoteiCode_5 = New System.Windows.Forms.TextBox
        Me._txtKoteiCode_4 = New System.Windows.Forms.TextBox
        Me._txtKoteiCode_3 = New System.Windows.Forms.TextBox
        Me._txtKoteiCode_2 = New System.Windows.Forms.TextBox
        Me._txtKoteiCode_1 = New System.Windows.Forms.TextBox
        Me._txtKoteiCode_0 = New System.Windows.Forms.TextBox
        Me._lblNo_11 = New System.Windows.Forms.Label
        Me._Label1_11 = New System.Windows.Forms.Label
        Me._Label1_10 = New System.Windows.Forms.Label
        Me._lblNo_10 = New System.Windows.Forms.Label
        Me._lblNo_9 = New System.Windows.Forms.Label
        Me._Label1_9 = New System.Windows.Forms.Label
        Me._Label1_8 = New System.Windows.Forms.Label
        Me._lblNo_8 = New System.Windows.Forms.Label
        Me._Label1_7 = New System.Windows.Forms.Label
        Me._lblNo_7 = New System.Windows.Forms.Label
        Me._Label1_6 = New System.Windows.Forms.Label
        Me._lblNo_6 = New System.Windows.Forms.Label
        Me._Label1_5 = New System.Windows.Forms.Label
        Me._lblNo_5 = New System.Windows.Forms.Label
        Me._Label1_4 = New System.Windows.Forms.Label
        Me._lblNo_4 = New System.Windows.Forms.Label
        Me._lblNo_3 = New System.Windows.Forms.Label
        Me._Label1_3 = New System.Windows.Forms.Label
        Me._Label1_2 = New System.Windows.Forms.Label
        Me._lblNo_2 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me._lblNo_1 = New System.Windows.Forms.Label
        Me._lblNo_0 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me._Label1_1 = New System.Windows.Forms.Label
        Me._Label1_0 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.txtKoteiCode = New Microsoft.VisualBasic.Compatibility.VB6.TextBoxArray(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Picture1.SuspendLayout()
        Me.Frame1.SuspendLayout()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKoteiCode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Controls.Add(Me.comEntly)
        Me.Picture1.Controls.Add(Me.comClose)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(7, 406)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(432, 60)
        Me.Picture1.TabIndex = 5
        Me.Picture1.TabStop = True
        '
        'comEntly
        '
        Me.comEntly.BackColor = System.Drawing.SystemColors.Control
        Me.comEntly.Cursor = System.Windows.Forms.Cursors.Default
        Me.comEntly.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comEntly.Image = CType(resources.GetObject("comEntly.Image"), System.Drawing.Image)
        Me.comEntly.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comEntly.Location = New System.Drawing.Point(188, 8)
        Me.comEntly.Name = "comEntly"
        Me.comEntly.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comEntly.Size = New System.Drawing.Size(99, 42)
        Me.comEntly.TabIndex = 9
        Me.comEntly.TabStop = False
        Me.comEntly.Text = "登　録"
        Me.comEntly.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comEntly.UseVisualStyleBackColor = False
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(305, 8)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(99, 42)
        Me.comClose.TabIndex = 6
        Me.comClose.TabStop = False
        Me.comClose.Text = "閉じる"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me._txtKoteiCode_14)
        Me.Frame1.Controls.Add(Me._Label1_14)
        Me.Frame1.Controls.Add(Me._lblNo_14)
        Me.Frame1.Controls.Add(Me._txtKoteiCode_13)
        Me.Frame1.Controls.Add(Me._Label1_13)
        Me.Frame1.Controls.Add(Me._lblNo_13)
        Me.Frame1.Controls.Add(Me._txtKoteiCode_11)
        Me.Frame1.Controls.Add(Me._txtKoteiCode_10)
        Me.Frame1.Controls.Add(Me._txtKoteiCode_9)
        Me.Frame1.Controls.Add(Me._txtKoteiCode_8)
        Me.Frame1.Controls.Add(Me._txtKoteiCode_7)
        Me.Frame1.Controls.Add(Me._txtKoteiCode_6)
        Me.Frame1.Controls.Add(Me._txtKoteiCode_5)
        Me.Frame1.Controls.Add(Me._txtKoteiCode_4)
        Me.Frame1.Controls.Add(Me._txtKoteiCode_3)
        Me.Frame1.Controls.Add(Me._txtKoteiCode_2)
        Me.Frame1.Controls.Add(Me._txtKoteiCode_1)
        Me.Frame1.Controls.Add(Me._txtKoteiCode_0)
        Me.Frame1.Controls.Add(Me._lblNo_11)
        Me.Frame1.Controls.Add(Me._Label1_11)
        Me.Frame1.Controls.Add(Me._Label1_10)
        Me.Frame1.Controls.Add(Me._lblNo_10)
        Me.Frame1.Controls.Add(Me._lblNo_9)
        Me.Frame1.Controls.Add(Me._Label1_9)
        Me.Frame1.Controls.Add(Me._Label1_8)
        Me.Frame1.Controls.Add(Me._lblNo_8)
        Me.Frame1.Controls.Add(Me._Label1_7)
        Me.Frame1.Controls.Add(Me._lblNo_7)
        Me.Frame1.Controls.Add(Me._Label1_6)
        Me.Frame1.Controls.Add(Me._lblNo_6)
        Me.Frame1.Controls.Add(Me._Label1_5)
        Me.Frame1.Controls.Add(Me._lblNo_5)
        Me.Frame1.Controls.Add(Me._Label1_4)
        Me.Frame1.Controls.Add(Me._lblNo_4)
        Me.Frame1.Controls.Add(Me._lblNo_3)
        Me.Frame1.Controls.Add(Me._Label1_3)
        Me.Frame1.Controls.Add(Me._Label1_2)
        Me.Frame1.Controls.Add(Me._lblNo_2)
        Me.Frame1.Controls.Add(Me.Label6)
        Me.Frame1.Controls.Add(Me._lblNo_1)
        Me.Frame1.Controls.Add(Me._lblNo_0)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me._Label1_1)
        Me.Frame1.Controls.Add(Me._Label1_0)
        Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame1.Location = New System.Drawing.Point(7, 55)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(432, 345)
        Me.Frame1.TabIndex = 3
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "科目定義"
        '
        '_txtKoteiCode_14
        '
        Me._txtKoteiCode_14.AcceptsReturn = True
        Me._txtKoteiCode_14.BackColor = System.Drawing.SystemColors.Window
        Me._txtKoteiCode_14.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtKoteiCode_14.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtKoteiCode_14.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKoteiCode.SetIndex(Me._txtKoteiCode_14, CType(13, Short))
        Me._txtKoteiCode_14.Location = New System.Drawing.Point(214, 318)
        Me._txtKoteiCode_14.MaxLength = 6
        Me._txtKoteiCode_14.Name = "_txtKoteiCode_14"
        Me._txtKoteiCode_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtKoteiCode_14.Size = New System.Drawing.Size(120, 20)
        Me._txtKoteiCode_14.TabIndex = 48
        Me._txtKoteiCode_14.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_Label1_14
        '
        Me._Label1_14.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label1_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.SetIndex(Me._Label1_14, CType(13, Short))
        Me._Label1_14.Location = New System.Drawing.Point(51, 318)
        Me._Label1_14.Name = "_Label1_14"
        Me._Label1_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_14.Size = New System.Drawing.Size(162, 20)
        Me._Label1_14.TabIndex = 50
        Me._Label1_14.Text = "職員預り金その他"
        Me._Label1_14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblNo_14
        '
        Me._lblNo_14.BackColor = System.Drawing.SystemColors.Control
        Me._lblNo_14.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblNo_14.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNo_14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblNo_14.Location = New System.Drawing.Point(21, 318)
        Me._lblNo_14.Name = "_lblNo_14"
        Me._lblNo_14.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNo_14.Size = New System.Drawing.Size(29, 20)
        Me._lblNo_14.TabIndex = 49
        Me._lblNo_14.Text = "14"
        Me._lblNo_14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_txtKoteiCode_13
        '
        Me._txtKoteiCode_13.AcceptsReturn = True
        Me._txtKoteiCode_13.BackColor = System.Drawing.SystemColors.Window
        Me._txtKoteiCode_13.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtKoteiCode_13.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtKoteiCode_13.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKoteiCode.SetIndex(Me._txtKoteiCode_13, CType(12, Short))
        Me._txtKoteiCode_13.Location = New System.Drawing.Point(214, 297)
        Me._txtKoteiCode_13.MaxLength = 6
        Me._txtKoteiCode_13.Name = "_txtKoteiCode_13"
        Me._txtKoteiCode_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtKoteiCode_13.Size = New System.Drawing.Size(120, 20)
        Me._txtKoteiCode_13.TabIndex = 45
        Me._txtKoteiCode_13.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_Label1_13
        '
        Me._Label1_13.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label1_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.SetIndex(Me._Label1_13, CType(12, Short))
        Me._Label1_13.Location = New System.Drawing.Point(51, 297)
        Me._Label1_13.Name = "_Label1_13"
        Me._Label1_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_13.Size = New System.Drawing.Size(162, 20)
        Me._Label1_13.TabIndex = 47
        Me._Label1_13.Text = "事業未収金その他"
        Me._Label1_13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblNo_13
        '
        Me._lblNo_13.BackColor = System.Drawing.SystemColors.Control
        Me._lblNo_13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblNo_13.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNo_13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblNo_13.Location = New System.Drawing.Point(21, 297)
        Me._lblNo_13.Name = "_lblNo_13"
        Me._lblNo_13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNo_13.Size = New System.Drawing.Size(29, 20)
        Me._lblNo_13.TabIndex = 46
        Me._lblNo_13.Text = "13"
        Me._lblNo_13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_txtKoteiCode_11
        '
        Me._txtKoteiCode_11.AcceptsReturn = True
        Me._txtKoteiCode_11.BackColor = System.Drawing.SystemColors.Window
        Me._txtKoteiCode_11.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtKoteiCode_11.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtKoteiCode_11.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKoteiCode.SetIndex(Me._txtKoteiCode_11, CType(11, Short))
        Me._txtKoteiCode_11.Location = New System.Drawing.Point(214, 255)
        Me._txtKoteiCode_11.MaxLength = 6
        Me._txtKoteiCode_11.Name = "_txtKoteiCode_11"
        Me._txtKoteiCode_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtKoteiCode_11.Size = New System.Drawing.Size(120, 20)
        Me._txtKoteiCode_11.TabIndex = 37
        Me._txtKoteiCode_11.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtKoteiCode_10
        '
        Me._txtKoteiCode_10.AcceptsReturn = True
        Me._txtKoteiCode_10.BackColor = System.Drawing.SystemColors.Window
        Me._txtKoteiCode_10.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtKoteiCode_10.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtKoteiCode_10.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKoteiCode.SetIndex(Me._txtKoteiCode_10, CType(10, Short))
        Me._txtKoteiCode_10.Location = New System.Drawing.Point(214, 276)
        Me._txtKoteiCode_10.MaxLength = 6
        Me._txtKoteiCode_10.Name = "_txtKoteiCode_10"
        Me._txtKoteiCode_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtKoteiCode_10.Size = New System.Drawing.Size(120, 20)
        Me._txtKoteiCode_10.TabIndex = 38
        Me._txtKoteiCode_10.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtKoteiCode_9
        '
        Me._txtKoteiCode_9.AcceptsReturn = True
        Me._txtKoteiCode_9.BackColor = System.Drawing.SystemColors.Window
        Me._txtKoteiCode_9.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtKoteiCode_9.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtKoteiCode_9.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKoteiCode.SetIndex(Me._txtKoteiCode_9, CType(9, Short))
        Me._txtKoteiCode_9.Location = New System.Drawing.Point(214, 234)
        Me._txtKoteiCode_9.MaxLength = 6
        Me._txtKoteiCode_9.Name = "_txtKoteiCode_9"
        Me._txtKoteiCode_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtKoteiCode_9.Size = New System.Drawing.Size(120, 20)
        Me._txtKoteiCode_9.TabIndex = 36
        Me._txtKoteiCode_9.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtKoteiCode_8
        '
        Me._txtKoteiCode_8.AcceptsReturn = True
        Me._txtKoteiCode_8.BackColor = System.Drawing.SystemColors.Window
        Me._txtKoteiCode_8.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtKoteiCode_8.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtKoteiCode_8.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKoteiCode.SetIndex(Me._txtKoteiCode_8, CType(8, Short))
        Me._txtKoteiCode_8.Location = New System.Drawing.Point(214, 213)
        Me._txtKoteiCode_8.MaxLength = 6
        Me._txtKoteiCode_8.Name = "_txtKoteiCode_8"
        Me._txtKoteiCode_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtKoteiCode_8.Size = New System.Drawing.Size(120, 20)
        Me._txtKoteiCode_8.TabIndex = 33
        Me._txtKoteiCode_8.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtKoteiCode_7
        '
        Me._txtKoteiCode_7.AcceptsReturn = True
        Me._txtKoteiCode_7.BackColor = System.Drawing.SystemColors.Window
        Me._txtKoteiCode_7.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtKoteiCode_7.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtKoteiCode_7.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKoteiCode.SetIndex(Me._txtKoteiCode_7, CType(7, Short))
        Me._txtKoteiCode_7.Location = New System.Drawing.Point(214, 192)
        Me._txtKoteiCode_7.MaxLength = 6
        Me._txtKoteiCode_7.Name = "_txtKoteiCode_7"
        Me._txtKoteiCode_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtKoteiCode_7.Size = New System.Drawing.Size(120, 20)
        Me._txtKoteiCode_7.TabIndex = 30
        Me._txtKoteiCode_7.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtKoteiCode_6
        '
        Me._txtKoteiCode_6.AcceptsReturn = True
        Me._txtKoteiCode_6.BackColor = System.Drawing.SystemColors.Window
        Me._txtKoteiCode_6.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtKoteiCode_6.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtKoteiCode_6.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKoteiCode.SetIndex(Me._txtKoteiCode_6, CType(6, Short))
        Me._txtKoteiCode_6.Location = New System.Drawing.Point(214, 171)
        Me._txtKoteiCode_6.MaxLength = 6
        Me._txtKoteiCode_6.Name = "_txtKoteiCode_6"
        Me._txtKoteiCode_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtKoteiCode_6.Size = New System.Drawing.Size(120, 20)
        Me._txtKoteiCode_6.TabIndex = 27
        Me._txtKoteiCode_6.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtKoteiCode_5
        '
        Me._txtKoteiCode_5.AcceptsReturn = True
        Me._txtKoteiCode_5.BackColor = System.Drawing.SystemColors.Window
        Me._txtKoteiCode_5.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtKoteiCode_5.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtKoteiCode_5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKoteiCode.SetIndex(Me._txtKoteiCode_5, CType(5, Short))
        Me._txtKoteiCode_5.Location = New System.Drawing.Point(214, 150)
        Me._txtKoteiCode_5.MaxLength = 6
        Me._txtKoteiCode_5.Name = "_txtKoteiCode_5"
        Me._txtKoteiCode_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtKoteiCode_5.Size = New System.Drawing.Size(120, 20)
        Me._txtKoteiCode_5.TabIndex = 24
        Me._txtKoteiCode_5.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtKoteiCode_4
        '
        Me._txtKoteiCode_4.AcceptsReturn = True
        Me._txtKoteiCode_4.BackColor = System.Drawing.SystemColors.Window
        Me._txtKoteiCode_4.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtKoteiCode_4.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtKoteiCode_4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKoteiCode.SetIndex(Me._txtKoteiCode_4, CType(4, Short))
        Me._txtKoteiCode_4.Location = New System.Drawing.Point(214, 129)
        Me._txtKoteiCode_4.MaxLength = 6
        Me._txtKoteiCode_4.Name = "_txtKoteiCode_4"
        Me._txtKoteiCode_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtKoteiCode_4.Size = New System.Drawing.Size(120, 20)
        Me._txtKoteiCode_4.TabIndex = 21
        Me._txtKoteiCode_4.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtKoteiCode_3
        '
        Me._txtKoteiCode_3.AcceptsReturn = True
        Me._txtKoteiCode_3.BackColor = System.Drawing.SystemColors.Window
        Me._txtKoteiCode_3.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtKoteiCode_3.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtKoteiCode_3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKoteiCode.SetIndex(Me._txtKoteiCode_3, CType(3, Short))
        Me._txtKoteiCode_3.Location = New System.Drawing.Point(214, 108)
        Me._txtKoteiCode_3.MaxLength = 6
        Me._txtKoteiCode_3.Name = "_txtKoteiCode_3"
        Me._txtKoteiCode_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtKoteiCode_3.Size = New System.Drawing.Size(120, 20)
        Me._txtKoteiCode_3.TabIndex = 18
        Me._txtKoteiCode_3.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtKoteiCode_2
        '
        Me._txtKoteiCode_2.AcceptsReturn = True
        Me._txtKoteiCode_2.BackColor = System.Drawing.SystemColors.Window
        Me._txtKoteiCode_2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtKoteiCode_2.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtKoteiCode_2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKoteiCode.SetIndex(Me._txtKoteiCode_2, CType(2, Short))
        Me._txtKoteiCode_2.Location = New System.Drawing.Point(214, 87)
        Me._txtKoteiCode_2.MaxLength = 6
        Me._txtKoteiCode_2.Name = "_txtKoteiCode_2"
        Me._txtKoteiCode_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtKoteiCode_2.Size = New System.Drawing.Size(120, 20)
        Me._txtKoteiCode_2.TabIndex = 15
        Me._txtKoteiCode_2.Text = "Text1"
        Me._txtKoteiCode_2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtKoteiCode_1
        '
        Me._txtKoteiCode_1.AcceptsReturn = True
        Me._txtKoteiCode_1.BackColor = System.Drawing.SystemColors.Window
        Me._txtKoteiCode_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtKoteiCode_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtKoteiCode_1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKoteiCode.SetIndex(Me._txtKoteiCode_1, CType(1, Short))
        Me._txtKoteiCode_1.Location = New System.Drawing.Point(214, 66)
        Me._txtKoteiCode_1.MaxLength = 6
        Me._txtKoteiCode_1.Name = "_txtKoteiCode_1"
        Me._txtKoteiCode_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtKoteiCode_1.Size = New System.Drawing.Size(120, 20)
        Me._txtKoteiCode_1.TabIndex = 1
        Me._txtKoteiCode_1.Text = "Text1"
        Me._txtKoteiCode_1.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_txtKoteiCode_0
        '
        Me._txtKoteiCode_0.AcceptsReturn = True
        Me._txtKoteiCode_0.BackColor = System.Drawing.SystemColors.Window
        Me._txtKoteiCode_0.Cursor = System.Windows.Forms.Cursors.IBeam
        Me._txtKoteiCode_0.ForeColor = System.Drawing.SystemColors.WindowText
        Me._txtKoteiCode_0.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKoteiCode.SetIndex(Me._txtKoteiCode_0, CType(0, Short))
        Me._txtKoteiCode_0.Location = New System.Drawing.Point(214, 45)
        Me._txtKoteiCode_0.MaxLength = 6
        Me._txtKoteiCode_0.Name = "_txtKoteiCode_0"
        Me._txtKoteiCode_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._txtKoteiCode_0.Size = New System.Drawing.Size(120, 20)
        Me._txtKoteiCode_0.TabIndex = 0
        Me._txtKoteiCode_0.Text = "Text1"
        Me._txtKoteiCode_0.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        '_lblNo_11
        '
        Me._lblNo_11.BackColor = System.Drawing.SystemColors.Control
        Me._lblNo_11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblNo_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNo_11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblNo_11.Location = New System.Drawing.Point(21, 255)
        Me._lblNo_11.Name = "_lblNo_11"
        Me._lblNo_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNo_11.Size = New System.Drawing.Size(29, 20)
        Me._lblNo_11.TabIndex = 44
        Me._lblNo_11.Text = "11"
        Me._lblNo_11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label1_11
        '
        Me._Label1_11.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_11.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label1_11.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.SetIndex(Me._Label1_11, CType(11, Short))
        Me._Label1_11.Location = New System.Drawing.Point(51, 255)
        Me._Label1_11.Name = "_Label1_11"
        Me._Label1_11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_11.Size = New System.Drawing.Size(162, 20)
        Me._Label1_11.TabIndex = 43
        Me._Label1_11.Text = "未収金その他"
        Me._Label1_11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_Label1_10
        '
        Me._Label1_10.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label1_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.SetIndex(Me._Label1_10, CType(10, Short))
        Me._Label1_10.Location = New System.Drawing.Point(51, 276)
        Me._Label1_10.Name = "_Label1_10"
        Me._Label1_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_10.Size = New System.Drawing.Size(162, 20)
        Me._Label1_10.TabIndex = 42
        Me._Label1_10.Text = "預り金その他"
        Me._Label1_10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblNo_10
        '
        Me._lblNo_10.BackColor = System.Drawing.SystemColors.Control
        Me._lblNo_10.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblNo_10.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNo_10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblNo_10.Location = New System.Drawing.Point(21, 276)
        Me._lblNo_10.Name = "_lblNo_10"
        Me._lblNo_10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNo_10.Size = New System.Drawing.Size(29, 20)
        Me._lblNo_10.TabIndex = 41
        Me._lblNo_10.Text = "12"
        Me._lblNo_10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_lblNo_9
        '
        Me._lblNo_9.BackColor = System.Drawing.SystemColors.Control
        Me._lblNo_9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblNo_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNo_9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblNo_9.Location = New System.Drawing.Point(21, 234)
        Me._lblNo_9.Name = "_lblNo_9"
        Me._lblNo_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNo_9.Size = New System.Drawing.Size(29, 20)
        Me._lblNo_9.TabIndex = 40
        Me._lblNo_9.Text = "10"
        Me._lblNo_9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label1_9
        '
        Me._Label1_9.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_9.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label1_9.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.SetIndex(Me._Label1_9, CType(9, Short))
        Me._Label1_9.Location = New System.Drawing.Point(51, 234)
        Me._Label1_9.Name = "_Label1_9"
        Me._Label1_9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_9.Size = New System.Drawing.Size(162, 20)
        Me._Label1_9.TabIndex = 39
        Me._Label1_9.Text = "徴収不能引当金"
        Me._Label1_9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_Label1_8
        '
        Me._Label1_8.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label1_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.SetIndex(Me._Label1_8, CType(8, Short))
        Me._Label1_8.Location = New System.Drawing.Point(51, 213)
        Me._Label1_8.Name = "_Label1_8"
        Me._Label1_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_8.Size = New System.Drawing.Size(162, 20)
        Me._Label1_8.TabIndex = 35
        Me._Label1_8.Text = "その他の積立金積立額"
        Me._Label1_8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblNo_8
        '
        Me._lblNo_8.BackColor = System.Drawing.SystemColors.Control
        Me._lblNo_8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblNo_8.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNo_8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblNo_8.Location = New System.Drawing.Point(21, 213)
        Me._lblNo_8.Name = "_lblNo_8"
        Me._lblNo_8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNo_8.Size = New System.Drawing.Size(29, 20)
        Me._lblNo_8.TabIndex = 34
        Me._lblNo_8.Text = "9"
        Me._lblNo_8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label1_7
        '
        Me._Label1_7.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label1_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.SetIndex(Me._Label1_7, CType(7, Short))
        Me._Label1_7.Location = New System.Drawing.Point(51, 192)
        Me._Label1_7.Name = "_Label1_7"
        Me._Label1_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_7.Size = New System.Drawing.Size(162, 20)
        Me._Label1_7.TabIndex = 32
        Me._Label1_7.Text = "その他の積立金取崩額"
        Me._Label1_7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblNo_7
        '
        Me._lblNo_7.BackColor = System.Drawing.SystemColors.Control
        Me._lblNo_7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblNo_7.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNo_7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblNo_7.Location = New System.Drawing.Point(21, 192)
        Me._lblNo_7.Name = "_lblNo_7"
        Me._lblNo_7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNo_7.Size = New System.Drawing.Size(29, 20)
        Me._lblNo_7.TabIndex = 31
        Me._lblNo_7.Text = "8"
        Me._lblNo_7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label1_6
        '
        Me._Label1_6.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label1_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.SetIndex(Me._Label1_6, CType(6, Short))
        Me._Label1_6.Location = New System.Drawing.Point(51, 171)
        Me._Label1_6.Name = "_Label1_6"
        Me._Label1_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_6.Size = New System.Drawing.Size(162, 20)
        Me._Label1_6.TabIndex = 29
        Me._Label1_6.Text = "基本金組入額"
        Me._Label1_6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblNo_6
        '
        Me._lblNo_6.BackColor = System.Drawing.SystemColors.Control
        Me._lblNo_6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblNo_6.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNo_6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblNo_6.Location = New System.Drawing.Point(21, 171)
        Me._lblNo_6.Name = "_lblNo_6"
        Me._lblNo_6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNo_6.Size = New System.Drawing.Size(29, 20)
        Me._lblNo_6.TabIndex = 28
        Me._lblNo_6.Text = "7"
        Me._lblNo_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label1_5
        '
        Me._Label1_5.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label1_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.SetIndex(Me._Label1_5, CType(5, Short))
        Me._Label1_5.Location = New System.Drawing.Point(51, 150)
        Me._Label1_5.Name = "_Label1_5"
        Me._Label1_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_5.Size = New System.Drawing.Size(162, 20)
        Me._Label1_5.TabIndex = 26
        Me._Label1_5.Text = "基本金取崩額"
        Me._Label1_5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblNo_5
        '
        Me._lblNo_5.BackColor = System.Drawing.SystemColors.Control
        Me._lblNo_5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblNo_5.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNo_5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblNo_5.Location = New System.Drawing.Point(21, 150)
        Me._lblNo_5.Name = "_lblNo_5"
        Me._lblNo_5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNo_5.Size = New System.Drawing.Size(29, 20)
        Me._lblNo_5.TabIndex = 25
        Me._lblNo_5.Text = "6"
        Me._lblNo_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label1_4
        '
        Me._Label1_4.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label1_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.SetIndex(Me._Label1_4, CType(4, Short))
        Me._Label1_4.Location = New System.Drawing.Point(51, 129)
        Me._Label1_4.Name = "_Label1_4"
        Me._Label1_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_4.Size = New System.Drawing.Size(162, 20)
        Me._Label1_4.TabIndex = 23
        Me._Label1_4.Text = "前期繰越活動収支差額"
        Me._Label1_4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblNo_4
        '
        Me._lblNo_4.BackColor = System.Drawing.SystemColors.Control
        Me._lblNo_4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblNo_4.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNo_4.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblNo_4.Location = New System.Drawing.Point(21, 129)
        Me._lblNo_4.Name = "_lblNo_4"
        Me._lblNo_4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNo_4.Size = New System.Drawing.Size(29, 20)
        Me._lblNo_4.TabIndex = 22
        Me._lblNo_4.Text = "5"
        Me._lblNo_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_lblNo_3
        '
        Me._lblNo_3.BackColor = System.Drawing.SystemColors.Control
        Me._lblNo_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblNo_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNo_3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblNo_3.Location = New System.Drawing.Point(21, 108)
        Me._lblNo_3.Name = "_lblNo_3"
        Me._lblNo_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNo_3.Size = New System.Drawing.Size(29, 20)
        Me._lblNo_3.TabIndex = 20
        Me._lblNo_3.Text = "4"
        Me._lblNo_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label1_3
        '
        Me._Label1_3.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label1_3.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.SetIndex(Me._Label1_3, CType(3, Short))
        Me._Label1_3.Location = New System.Drawing.Point(51, 108)
        Me._Label1_3.Name = "_Label1_3"
        Me._Label1_3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_3.Size = New System.Drawing.Size(162, 20)
        Me._Label1_3.TabIndex = 19
        Me._Label1_3.Text = "前期末支払資金残高"
        Me._Label1_3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_Label1_2
        '
        Me._Label1_2.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label1_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.SetIndex(Me._Label1_2, CType(2, Short))
        Me._Label1_2.Location = New System.Drawing.Point(51, 87)
        Me._Label1_2.Name = "_Label1_2"
        Me._Label1_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_2.Size = New System.Drawing.Size(162, 20)
        Me._Label1_2.TabIndex = 17
        Me._Label1_2.Text = "予　備　費"
        Me._Label1_2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_lblNo_2
        '
        Me._lblNo_2.BackColor = System.Drawing.SystemColors.Control
        Me._lblNo_2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblNo_2.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNo_2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblNo_2.Location = New System.Drawing.Point(21, 87)
        Me._lblNo_2.Name = "_lblNo_2"
        Me._lblNo_2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNo_2.Size = New System.Drawing.Size(29, 20)
        Me._lblNo_2.TabIndex = 16
        Me._lblNo_2.Text = "3"
        Me._lblNo_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label6.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.Label6.Location = New System.Drawing.Point(21, 22)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(29, 22)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "No."
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_lblNo_1
        '
        Me._lblNo_1.BackColor = System.Drawing.SystemColors.Control
        Me._lblNo_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblNo_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNo_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblNo_1.Location = New System.Drawing.Point(21, 66)
        Me._lblNo_1.Name = "_lblNo_1"
        Me._lblNo_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNo_1.Size = New System.Drawing.Size(29, 20)
        Me._lblNo_1.TabIndex = 13
        Me._lblNo_1.Text = "2"
        Me._lblNo_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_lblNo_0
        '
        Me._lblNo_0.BackColor = System.Drawing.SystemColors.Control
        Me._lblNo_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._lblNo_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._lblNo_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me._lblNo_0.Location = New System.Drawing.Point(21, 45)
        Me._lblNo_0.Name = "_lblNo_0"
        Me._lblNo_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._lblNo_0.Size = New System.Drawing.Size(29, 20)
        Me._lblNo_0.TabIndex = 12
        Me._lblNo_0.Text = "1"
        Me._lblNo_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.Label4.Location = New System.Drawing.Point(214, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(120, 22)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "固定コード"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(128, Byte), Integer))
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.Label2.Location = New System.Drawing.Point(51, 22)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(162, 22)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "科　目　名"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        '_Label1_1
        '
        Me._Label1_1.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label1_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.SetIndex(Me._Label1_1, CType(1, Short))
        Me._Label1_1.Location = New System.Drawing.Point(51, 66)
        Me._Label1_1.Name = "_Label1_1"
        Me._Label1_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_1.Size = New System.Drawing.Size(162, 20)
        Me._Label1_1.TabIndex = 8
        Me._Label1_1.Text = "その他未払い"
        Me._Label1_1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        '_Label1_0
        '
        Me._Label1_0.BackColor = System.Drawing.SystemColors.Control
        Me._Label1_0.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me._Label1_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._Label1_0.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.SetIndex(Me._Label1_0, CType(0, Short))
        Me._Label1_0.Location = New System.Drawing.Point(51, 45)
        Me._Label1_0.Name = "_Label1_0"
        Me._Label1_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._Label1_0.Size = New System.Drawing.Size(162, 20)
        Me._Label1_0.TabIndex = 7
        Me._Label1_0.Text = "事業未払金"
        Me._Label1_0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Info
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(0, 20)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(432, 20)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "ｻｰﾋﾞｽ区分間の集計を行う場合同じ固定コードを使用する必要があります。"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Info
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(0, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(432, 20)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "ｻｰﾋﾞｽ区分ごとの設定はありません。"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Location = New System.Drawing.Point(7, 8)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(432, 42)
        Me.Panel1.TabIndex = 6
        '
        'frmEnt_KamokuSet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(449, 468)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.Frame1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEnt_KamokuSet"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "科目定義"
        Me.Picture1.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        CType(Me.Label1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKoteiCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
	Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Public WithEvents _txtKoteiCode_14 As System.Windows.Forms.TextBox
    Public WithEvents _Label1_14 As System.Windows.Forms.Label
    Public WithEvents _lblNo_14 As System.Windows.Forms.Label
    Public WithEvents _txtKoteiCode_13 As System.Windows.Forms.TextBox
    Public WithEvents _Label1_13 As System.Windows.Forms.Label
    Public WithEvents _lblNo_13 As System.Windows.Forms.Label
#End Region 
End Class
