<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMas_Basic
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'Form0 はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
	Public WithEvents comPrint As System.Windows.Forms.Button
	Public WithEvents comCancel As System.Windows.Forms.Button
	Public WithEvents comClose As System.Windows.Forms.Button
	Public WithEvents comEntery As System.Windows.Forms.Button
	Public WithEvents Frame3 As System.Windows.Forms.GroupBox
	Public WithEvents _optYear_1 As System.Windows.Forms.RadioButton
	Public WithEvents _optYear_0 As System.Windows.Forms.RadioButton
	Public WithEvents Frame4 As System.Windows.Forms.GroupBox
	Public WithEvents txtStartDay As System.Windows.Forms.TextBox
	Public WithEvents txtStartMonth As System.Windows.Forms.TextBox
	Public WithEvents Label11 As System.Windows.Forms.Label
	Public WithEvents Label4 As System.Windows.Forms.Label
	Public WithEvents Frame2 As System.Windows.Forms.GroupBox
	Public WithEvents optYear As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
	'Windows フォーム デザイナを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMas_Basic))
        Me.Frame3 = New System.Windows.Forms.GroupBox
        Me.comPrint = New System.Windows.Forms.Button
        Me.comCancel = New System.Windows.Forms.Button
        Me.comClose = New System.Windows.Forms.Button
        Me.comEntery = New System.Windows.Forms.Button
        Me.Frame2 = New System.Windows.Forms.GroupBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.ChkKazeiUse = New System.Windows.Forms.CheckBox
        Me.OptTax2 = New System.Windows.Forms.RadioButton
        Me.OptTax0 = New System.Windows.Forms.RadioButton
        Me.OptTax1 = New System.Windows.Forms.RadioButton
        Me.Frame4 = New System.Windows.Forms.GroupBox
        Me._optYear_0 = New System.Windows.Forms.RadioButton
        Me._optYear_1 = New System.Windows.Forms.RadioButton
        Me.txtStartMonth = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtStartDay = New System.Windows.Forms.TextBox
        Me.Frame1 = New System.Windows.Forms.GroupBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.TextBoxNumber = New System.Windows.Forms.TextBox
        Me.txtUnit = New System.Windows.Forms.TextBox
        Me.txtCityName = New System.Windows.Forms.TextBox
        Me.txtName_1 = New System.Windows.Forms.TextBox
        Me.txtPostNum = New System.Windows.Forms.TextBox
        Me.txtAddress1 = New System.Windows.Forms.TextBox
        Me.txtAddress2 = New System.Windows.Forms.TextBox
        Me.txtTel = New System.Windows.Forms.TextBox
        Me.txtFax = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.optYear = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.Frame3.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.Frame4.SuspendLayout()
        Me.Frame1.SuspendLayout()
        CType(Me.optYear, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.comPrint)
        Me.Frame3.Controls.Add(Me.comCancel)
        Me.Frame3.Controls.Add(Me.comClose)
        Me.Frame3.Controls.Add(Me.comEntery)
        Me.Frame3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame3.Location = New System.Drawing.Point(8, 491)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(748, 78)
        Me.Frame3.TabIndex = 23
        Me.Frame3.TabStop = False
        '
        'comPrint
        '
        Me.comPrint.BackColor = System.Drawing.SystemColors.Control
        Me.comPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.comPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comPrint.Image = CType(resources.GetObject("comPrint.Image"), System.Drawing.Image)
        Me.comPrint.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comPrint.Location = New System.Drawing.Point(7, 16)
        Me.comPrint.Name = "comPrint"
        Me.comPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comPrint.Size = New System.Drawing.Size(124, 51)
        Me.comPrint.TabIndex = 27
        Me.comPrint.TabStop = False
        Me.comPrint.Text = "印　刷"
        Me.comPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comPrint.UseVisualStyleBackColor = False
        Me.comPrint.Visible = False
        '
        'comCancel
        '
        Me.comCancel.BackColor = System.Drawing.SystemColors.Control
        Me.comCancel.Cursor = System.Windows.Forms.Cursors.Default
        Me.comCancel.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comCancel.Image = CType(resources.GetObject("comCancel.Image"), System.Drawing.Image)
        Me.comCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comCancel.Location = New System.Drawing.Point(227, 16)
        Me.comCancel.Name = "comCancel"
        Me.comCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comCancel.Size = New System.Drawing.Size(124, 51)
        Me.comCancel.TabIndex = 26
        Me.comCancel.TabStop = False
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
        Me.comClose.Location = New System.Drawing.Point(602, 16)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(124, 51)
        Me.comClose.TabIndex = 25
        Me.comClose.TabStop = False
        Me.comClose.Text = "閉じる"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = False
        '
        'comEntery
        '
        Me.comEntery.BackColor = System.Drawing.SystemColors.Control
        Me.comEntery.Cursor = System.Windows.Forms.Cursors.Default
        Me.comEntery.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comEntery.Image = CType(resources.GetObject("comEntery.Image"), System.Drawing.Image)
        Me.comEntery.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comEntery.Location = New System.Drawing.Point(369, 16)
        Me.comEntery.Name = "comEntery"
        Me.comEntery.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comEntery.Size = New System.Drawing.Size(124, 51)
        Me.comEntery.TabIndex = 24
        Me.comEntery.Text = "登   録"
        Me.comEntery.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comEntery.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me.GroupBox1)
        Me.Frame2.Controls.Add(Me.Frame4)
        Me.Frame2.Controls.Add(Me.txtStartMonth)
        Me.Frame2.Controls.Add(Me.Label11)
        Me.Frame2.Controls.Add(Me.Label4)
        Me.Frame2.Controls.Add(Me.txtStartDay)
        Me.Frame2.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Frame2.Location = New System.Drawing.Point(8, 307)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(748, 164)
        Me.Frame2.TabIndex = 19
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "その他の設定"
        '
        'GroupBox1
        '
        Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox1.Controls.Add(Me.ChkKazeiUse)
        Me.GroupBox1.Controls.Add(Me.OptTax2)
        Me.GroupBox1.Controls.Add(Me.OptTax0)
        Me.GroupBox1.Controls.Add(Me.OptTax1)
        Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox1.Location = New System.Drawing.Point(270, 30)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Padding = New System.Windows.Forms.Padding(0)
        Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.GroupBox1.Size = New System.Drawing.Size(311, 120)
        Me.GroupBox1.TabIndex = 29
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "消費税区分"
        '
        'ChkKazeiUse
        '
        Me.ChkKazeiUse.Location = New System.Drawing.Point(45, 66)
        Me.ChkKazeiUse.Name = "ChkKazeiUse"
        Me.ChkKazeiUse.Size = New System.Drawing.Size(142, 21)
        Me.ChkKazeiUse.TabIndex = 32
        Me.ChkKazeiUse.Text = "課税区分を使う"
        Me.ChkKazeiUse.UseVisualStyleBackColor = True
        '
        'OptTax2
        '
        Me.OptTax2.AutoSize = True
        Me.OptTax2.Location = New System.Drawing.Point(20, 92)
        Me.OptTax2.Name = "OptTax2"
        Me.OptTax2.Size = New System.Drawing.Size(81, 17)
        Me.OptTax2.TabIndex = 31
        Me.OptTax2.TabStop = True
        Me.OptTax2.Text = "簡易課税"
        Me.OptTax2.UseVisualStyleBackColor = True
        '
        'OptTax0
        '
        Me.OptTax0.BackColor = System.Drawing.SystemColors.Control
        Me.OptTax0.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptTax0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptTax0.Location = New System.Drawing.Point(20, 18)
        Me.OptTax0.Name = "OptTax0"
        Me.OptTax0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptTax0.Size = New System.Drawing.Size(99, 21)
        Me.OptTax0.TabIndex = 29
        Me.OptTax0.TabStop = True
        Me.OptTax0.Text = "消費税なし"
        Me.OptTax0.UseVisualStyleBackColor = False
        '
        'OptTax1
        '
        Me.OptTax1.BackColor = System.Drawing.SystemColors.Control
        Me.OptTax1.Cursor = System.Windows.Forms.Cursors.Default
        Me.OptTax1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.OptTax1.Location = New System.Drawing.Point(20, 43)
        Me.OptTax1.Name = "OptTax1"
        Me.OptTax1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OptTax1.Size = New System.Drawing.Size(99, 21)
        Me.OptTax1.TabIndex = 30
        Me.OptTax1.TabStop = True
        Me.OptTax1.Text = "本則課税"
        Me.OptTax1.UseVisualStyleBackColor = False
        '
        'Frame4
        '
        Me.Frame4.BackColor = System.Drawing.SystemColors.Control
        Me.Frame4.Controls.Add(Me._optYear_0)
        Me.Frame4.Controls.Add(Me._optYear_1)
        Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame4.Location = New System.Drawing.Point(36, 30)
        Me.Frame4.Name = "Frame4"
        Me.Frame4.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame4.Size = New System.Drawing.Size(166, 120)
        Me.Frame4.TabIndex = 28
        Me.Frame4.TabStop = False
        Me.Frame4.Text = "年号"
        '
        '_optYear_0
        '
        Me._optYear_0.BackColor = System.Drawing.SystemColors.Control
        Me._optYear_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optYear_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optYear.SetIndex(Me._optYear_0, CType(0, Short))
        Me._optYear_0.Location = New System.Drawing.Point(20, 18)
        Me._optYear_0.Name = "_optYear_0"
        Me._optYear_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optYear_0.Size = New System.Drawing.Size(99, 21)
        Me._optYear_0.TabIndex = 29
        Me._optYear_0.TabStop = True
        Me._optYear_0.Text = "和暦表示"
        Me._optYear_0.UseVisualStyleBackColor = False
        '
        '_optYear_1
        '
        Me._optYear_1.BackColor = System.Drawing.SystemColors.Control
        Me._optYear_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optYear_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optYear.SetIndex(Me._optYear_1, CType(1, Short))
        Me._optYear_1.Location = New System.Drawing.Point(20, 43)
        Me._optYear_1.Name = "_optYear_1"
        Me._optYear_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optYear_1.Size = New System.Drawing.Size(99, 21)
        Me._optYear_1.TabIndex = 30
        Me._optYear_1.TabStop = True
        Me._optYear_1.Text = "西暦表示"
        Me._optYear_1.UseVisualStyleBackColor = False
        '
        'txtStartMonth
        '
        Me.txtStartMonth.AcceptsReturn = True
        Me.txtStartMonth.BackColor = System.Drawing.SystemColors.Window
        Me.txtStartMonth.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStartMonth.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStartMonth.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtStartMonth.Location = New System.Drawing.Point(131, 30)
        Me.txtStartMonth.MaxLength = 2
        Me.txtStartMonth.Name = "txtStartMonth"
        Me.txtStartMonth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStartMonth.Size = New System.Drawing.Size(33, 20)
        Me.txtStartMonth.TabIndex = 8
        Me.txtStartMonth.Text = "8"
        Me.txtStartMonth.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtStartMonth.Visible = False
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.SystemColors.Control
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label11.Location = New System.Drawing.Point(261, 38)
        Me.Label11.Name = "Label11"
        Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label11.Size = New System.Drawing.Size(26, 24)
        Me.Label11.TabIndex = 22
        Me.Label11.Text = "日"
        Me.Label11.Visible = False
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(16, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(99, 16)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "期首日"
        Me.Label4.Visible = False
        '
        'txtStartDay
        '
        Me.txtStartDay.AcceptsReturn = True
        Me.txtStartDay.BackColor = System.Drawing.SystemColors.Window
        Me.txtStartDay.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtStartDay.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtStartDay.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtStartDay.Location = New System.Drawing.Point(220, 30)
        Me.txtStartDay.MaxLength = 2
        Me.txtStartDay.Name = "txtStartDay"
        Me.txtStartDay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtStartDay.Size = New System.Drawing.Size(33, 20)
        Me.txtStartDay.TabIndex = 9
        Me.txtStartDay.Text = "9"
        Me.txtStartDay.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.txtStartDay.Visible = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.Label10)
        Me.Frame1.Controls.Add(Me.TextBoxNumber)
        Me.Frame1.Controls.Add(Me.txtUnit)
        Me.Frame1.Controls.Add(Me.txtCityName)
        Me.Frame1.Controls.Add(Me.txtName_1)
        Me.Frame1.Controls.Add(Me.txtPostNum)
        Me.Frame1.Controls.Add(Me.txtAddress1)
        Me.Frame1.Controls.Add(Me.txtAddress2)
        Me.Frame1.Controls.Add(Me.txtTel)
        Me.Frame1.Controls.Add(Me.txtFax)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.Label5)
        Me.Frame1.Controls.Add(Me.Label6)
        Me.Frame1.Controls.Add(Me.Label7)
        Me.Frame1.Controls.Add(Me.Label8)
        Me.Frame1.Controls.Add(Me.Label9)
        Me.Frame1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Frame1.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Frame1.Location = New System.Drawing.Point(8, 8)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(748, 293)
        Me.Frame1.TabIndex = 10
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "法人情報"
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.ForestGreen
        Me.Label10.Location = New System.Drawing.Point(18, 261)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(115, 20)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = "法人番号"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TextBoxNumber
        '
        Me.TextBoxNumber.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.TextBoxNumber.Location = New System.Drawing.Point(139, 261)
        Me.TextBoxNumber.MaxLength = 13
        Me.TextBoxNumber.Name = "TextBoxNumber"
        Me.TextBoxNumber.Size = New System.Drawing.Size(148, 20)
        Me.TextBoxNumber.TabIndex = 8
        '
        'txtUnit
        '
        Me.txtUnit.AcceptsReturn = True
        Me.txtUnit.BackColor = System.Drawing.SystemColors.Window
        Me.txtUnit.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtUnit.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtUnit.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtUnit.Location = New System.Drawing.Point(139, 54)
        Me.txtUnit.MaxLength = 0
        Me.txtUnit.Name = "txtUnit"
        Me.txtUnit.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUnit.Size = New System.Drawing.Size(442, 20)
        Me.txtUnit.TabIndex = 1
        Me.txtUnit.Text = "Text2"
        '
        'txtCityName
        '
        Me.txtCityName.AcceptsReturn = True
        Me.txtCityName.BackColor = System.Drawing.SystemColors.Window
        Me.txtCityName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtCityName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtCityName.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtCityName.Location = New System.Drawing.Point(139, 114)
        Me.txtCityName.MaxLength = 0
        Me.txtCityName.Name = "txtCityName"
        Me.txtCityName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtCityName.Size = New System.Drawing.Size(98, 20)
        Me.txtCityName.TabIndex = 3
        Me.txtCityName.Text = "Text1"
        '
        'txtName_1
        '
        Me.txtName_1.AcceptsReturn = True
        Me.txtName_1.BackColor = System.Drawing.SystemColors.Window
        Me.txtName_1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtName_1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtName_1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtName_1.Location = New System.Drawing.Point(139, 23)
        Me.txtName_1.MaxLength = 30
        Me.txtName_1.Name = "txtName_1"
        Me.txtName_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtName_1.Size = New System.Drawing.Size(442, 20)
        Me.txtName_1.TabIndex = 0
        Me.txtName_1.Text = "１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０"
        '
        'txtPostNum
        '
        Me.txtPostNum.AcceptsReturn = True
        Me.txtPostNum.BackColor = System.Drawing.SystemColors.Window
        Me.txtPostNum.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtPostNum.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtPostNum.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtPostNum.Location = New System.Drawing.Point(139, 83)
        Me.txtPostNum.MaxLength = 8
        Me.txtPostNum.Name = "txtPostNum"
        Me.txtPostNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtPostNum.Size = New System.Drawing.Size(98, 20)
        Me.txtPostNum.TabIndex = 2
        Me.txtPostNum.Text = "Text1"
        '
        'txtAddress1
        '
        Me.txtAddress1.AcceptsReturn = True
        Me.txtAddress1.BackColor = System.Drawing.SystemColors.Window
        Me.txtAddress1.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAddress1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAddress1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtAddress1.Location = New System.Drawing.Point(139, 144)
        Me.txtAddress1.MaxLength = 30
        Me.txtAddress1.Name = "txtAddress1"
        Me.txtAddress1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAddress1.Size = New System.Drawing.Size(368, 20)
        Me.txtAddress1.TabIndex = 4
        Me.txtAddress1.Text = "Text2"
        '
        'txtAddress2
        '
        Me.txtAddress2.AcceptsReturn = True
        Me.txtAddress2.BackColor = System.Drawing.SystemColors.Window
        Me.txtAddress2.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAddress2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAddress2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtAddress2.Location = New System.Drawing.Point(139, 174)
        Me.txtAddress2.MaxLength = 30
        Me.txtAddress2.Name = "txtAddress2"
        Me.txtAddress2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAddress2.Size = New System.Drawing.Size(368, 20)
        Me.txtAddress2.TabIndex = 5
        Me.txtAddress2.Text = "Text3"
        '
        'txtTel
        '
        Me.txtTel.AcceptsReturn = True
        Me.txtTel.BackColor = System.Drawing.SystemColors.Window
        Me.txtTel.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTel.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTel.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTel.Location = New System.Drawing.Point(139, 205)
        Me.txtTel.MaxLength = 13
        Me.txtTel.Name = "txtTel"
        Me.txtTel.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTel.Size = New System.Drawing.Size(147, 20)
        Me.txtTel.TabIndex = 6
        Me.txtTel.Text = "Text4"
        '
        'txtFax
        '
        Me.txtFax.AcceptsReturn = True
        Me.txtFax.BackColor = System.Drawing.SystemColors.Window
        Me.txtFax.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtFax.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtFax.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtFax.Location = New System.Drawing.Point(139, 235)
        Me.txtFax.MaxLength = 13
        Me.txtFax.Name = "txtFax"
        Me.txtFax.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFax.Size = New System.Drawing.Size(147, 20)
        Me.txtFax.TabIndex = 7
        Me.txtFax.Text = "Text5"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(18, 54)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(107, 20)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "会計単位名"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(18, 114)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(91, 20)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "都道府県名"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(18, 23)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(115, 20)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "社会福祉法人名"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(18, 83)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(115, 20)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "郵便番号"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(18, 144)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(115, 20)
        Me.Label6.TabIndex = 14
        Me.Label6.Text = "住所１"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(18, 173)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(115, 20)
        Me.Label7.TabIndex = 13
        Me.Label7.Text = "住所２"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label8.Location = New System.Drawing.Point(18, 205)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(115, 20)
        Me.Label8.TabIndex = 12
        Me.Label8.Text = "ＴＥＬ"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.SystemColors.Control
        Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label9.Location = New System.Drawing.Point(18, 235)
        Me.Label9.Name = "Label9"
        Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label9.Size = New System.Drawing.Size(115, 20)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "ＦＡＸ"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmMas_Basic
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(764, 577)
        Me.ControlBox = False
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMas_Basic"
        Me.Padding = New System.Windows.Forms.Padding(8)
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "法人名登録"
        Me.Frame3.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Frame4.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        CType(Me.optYear, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

	End Sub
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents OptTax0 As System.Windows.Forms.RadioButton
    Public WithEvents OptTax1 As System.Windows.Forms.RadioButton
    Friend WithEvents OptTax2 As System.Windows.Forms.RadioButton
    Friend WithEvents ChkKazeiUse As System.Windows.Forms.CheckBox
    Friend WithEvents TextBoxNumber As System.Windows.Forms.TextBox
    Private WithEvents txtUnit As System.Windows.Forms.TextBox
    Private WithEvents txtCityName As System.Windows.Forms.TextBox
    Private WithEvents txtName_1 As System.Windows.Forms.TextBox
    Private WithEvents txtPostNum As System.Windows.Forms.TextBox
    Private WithEvents txtAddress1 As System.Windows.Forms.TextBox
    Private WithEvents txtAddress2 As System.Windows.Forms.TextBox
    Private WithEvents txtTel As System.Windows.Forms.TextBox
    Private WithEvents txtFax As System.Windows.Forms.TextBox
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents Label8 As System.Windows.Forms.Label
    Private WithEvents Label9 As System.Windows.Forms.Label
    Private WithEvents Frame1 As System.Windows.Forms.GroupBox
    Private WithEvents Label10 As System.Windows.Forms.Label
#End Region
End Class
