<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmMon_Bank_4
#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フォーム デザイナで必要です。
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
	Private WithEvents txtTargetDate As System.Windows.Forms.TextBox
	Private WithEvents Label15 As System.Windows.Forms.Label
	Private WithEvents lblTotalPrice As System.Windows.Forms.Label
	Private WithEvents Label13 As System.Windows.Forms.Label
	Private WithEvents Label12 As System.Windows.Forms.Label
	Private WithEvents lblCount As System.Windows.Forms.Label
	Private WithEvents Label10 As System.Windows.Forms.Label
	Private WithEvents Frame3 As System.Windows.Forms.GroupBox
	Private WithEvents SaveFileDialog1 As System.Windows.Forms.SaveFileDialog
	Private WithEvents txtOfficeName As System.Windows.Forms.TextBox
	Private WithEvents txtBankName As System.Windows.Forms.TextBox
	Private WithEvents optFutu As System.Windows.Forms.RadioButton
	Private WithEvents optTouza As System.Windows.Forms.RadioButton
	Private WithEvents optChotiku As System.Windows.Forms.RadioButton
	Private WithEvents txtAccountNum As System.Windows.Forms.TextBox
	Private WithEvents txtUserName As System.Windows.Forms.TextBox
	Private WithEvents txtUserCode As System.Windows.Forms.TextBox
	Private WithEvents txtOfficeCode As System.Windows.Forms.TextBox
	Private WithEvents txtBankCode As System.Windows.Forms.TextBox
	Private WithEvents Label8 As System.Windows.Forms.Label
	Private WithEvents Label7 As System.Windows.Forms.Label
	Private WithEvents Label6 As System.Windows.Forms.Label
	Private WithEvents Label5 As System.Windows.Forms.Label
	Private WithEvents Label4 As System.Windows.Forms.Label
	Private WithEvents Label3 As System.Windows.Forms.Label
	Private WithEvents Label2 As System.Windows.Forms.Label
	Private WithEvents Label1 As System.Windows.Forms.Label
	Private WithEvents Frame1 As System.Windows.Forms.GroupBox
	Private WithEvents comExecute As System.Windows.Forms.Button
	Private WithEvents comClose As System.Windows.Forms.Button
	Private WithEvents lblMessage As System.Windows.Forms.Label
	Private WithEvents lblFurikomiDate As System.Windows.Forms.Label
	Private WithEvents optAccountType As Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray
	'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMon_Bank_4))
        Me.txtTargetDate = New System.Windows.Forms.TextBox()
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblTotalPrice = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblCount = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.txtOfficeName = New System.Windows.Forms.TextBox()
        Me.txtBankName = New System.Windows.Forms.TextBox()
        Me.optFutu = New System.Windows.Forms.RadioButton()
        Me.optTouza = New System.Windows.Forms.RadioButton()
        Me.optChotiku = New System.Windows.Forms.RadioButton()
        Me.txtAccountNum = New System.Windows.Forms.TextBox()
        Me.txtUserName = New System.Windows.Forms.TextBox()
        Me.txtUserCode = New System.Windows.Forms.TextBox()
        Me.txtOfficeCode = New System.Windows.Forms.TextBox()
        Me.txtBankCode = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog()
        Me.comExecute = New System.Windows.Forms.Button()
        Me.comClose = New System.Windows.Forms.Button()
        Me.lblMessage = New System.Windows.Forms.Label()
        Me.lblFurikomiDate = New System.Windows.Forms.Label()
        Me.optAccountType = New Microsoft.VisualBasic.Compatibility.VB6.RadioButtonArray(Me.components)
        Me.Frame3.SuspendLayout()
        Me.Frame1.SuspendLayout()
        CType(Me.optAccountType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'txtTargetDate
        '
        Me.txtTargetDate.AcceptsReturn = True
        Me.txtTargetDate.BackColor = System.Drawing.SystemColors.Window
        Me.txtTargetDate.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtTargetDate.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtTargetDate.Location = New System.Drawing.Point(350, 294)
        Me.txtTargetDate.MaxLength = 0
        Me.txtTargetDate.Name = "txtTargetDate"
        Me.txtTargetDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTargetDate.Size = New System.Drawing.Size(148, 20)
        Me.txtTargetDate.TabIndex = 10
        Me.txtTargetDate.Text = "Text6"
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.SystemColors.Control
        Me.Frame3.Controls.Add(Me.Label15)
        Me.Frame3.Controls.Add(Me.lblTotalPrice)
        Me.Frame3.Controls.Add(Me.Label13)
        Me.Frame3.Controls.Add(Me.Label12)
        Me.Frame3.Controls.Add(Me.lblCount)
        Me.Frame3.Controls.Add(Me.Label10)
        Me.Frame3.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Frame3.Location = New System.Drawing.Point(7, 287)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(260, 85)
        Me.Frame3.TabIndex = 22
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "集計情報"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.Transparent
        Me.Label15.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label15.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label15.Location = New System.Drawing.Point(231, 56)
        Me.Label15.Name = "Label15"
        Me.Label15.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label15.Size = New System.Drawing.Size(22, 22)
        Me.Label15.TabIndex = 28
        Me.Label15.Text = "円"
        '
        'lblTotalPrice
        '
        Me.lblTotalPrice.BackColor = System.Drawing.SystemColors.Control
        Me.lblTotalPrice.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblTotalPrice.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblTotalPrice.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblTotalPrice.Location = New System.Drawing.Point(84, 49)
        Me.lblTotalPrice.Name = "lblTotalPrice"
        Me.lblTotalPrice.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblTotalPrice.Size = New System.Drawing.Size(141, 22)
        Me.lblTotalPrice.TabIndex = 27
        Me.lblTotalPrice.Text = "Label14"
        Me.lblTotalPrice.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.SystemColors.Control
        Me.Label13.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label13.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label13.Location = New System.Drawing.Point(21, 49)
        Me.Label13.Name = "Label13"
        Me.Label13.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label13.Size = New System.Drawing.Size(66, 22)
        Me.Label13.TabIndex = 26
        Me.Label13.Text = "合計金額"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Transparent
        Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label12.Location = New System.Drawing.Point(231, 21)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(22, 22)
        Me.Label12.TabIndex = 25
        Me.Label12.Text = "件"
        '
        'lblCount
        '
        Me.lblCount.BackColor = System.Drawing.SystemColors.Control
        Me.lblCount.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblCount.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblCount.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblCount.Location = New System.Drawing.Point(168, 21)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblCount.Size = New System.Drawing.Size(57, 22)
        Me.lblCount.TabIndex = 24
        Me.lblCount.Text = "Label11"
        Me.lblCount.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.SystemColors.Control
        Me.Label10.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label10.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label10.Location = New System.Drawing.Point(21, 21)
        Me.Label10.Name = "Label10"
        Me.Label10.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label10.Size = New System.Drawing.Size(85, 22)
        Me.Label10.TabIndex = 23
        Me.Label10.Text = "合計件数"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.SystemColors.Control
        Me.Frame1.Controls.Add(Me.txtOfficeName)
        Me.Frame1.Controls.Add(Me.txtBankName)
        Me.Frame1.Controls.Add(Me.optFutu)
        Me.Frame1.Controls.Add(Me.optTouza)
        Me.Frame1.Controls.Add(Me.optChotiku)
        Me.Frame1.Controls.Add(Me.txtAccountNum)
        Me.Frame1.Controls.Add(Me.txtUserName)
        Me.Frame1.Controls.Add(Me.txtUserCode)
        Me.Frame1.Controls.Add(Me.txtOfficeCode)
        Me.Frame1.Controls.Add(Me.txtBankCode)
        Me.Frame1.Controls.Add(Me.Label8)
        Me.Frame1.Controls.Add(Me.Label7)
        Me.Frame1.Controls.Add(Me.Label6)
        Me.Frame1.Controls.Add(Me.Label5)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Frame1.Location = New System.Drawing.Point(7, 7)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(498, 274)
        Me.Frame1.TabIndex = 13
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "委託者情報"
        '
        'txtOfficeName
        '
        Me.txtOfficeName.AcceptsReturn = True
        Me.txtOfficeName.BackColor = System.Drawing.SystemColors.Window
        Me.txtOfficeName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOfficeName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOfficeName.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtOfficeName.Location = New System.Drawing.Point(119, 175)
        Me.txtOfficeName.MaxLength = 15
        Me.txtOfficeName.Name = "txtOfficeName"
        Me.txtOfficeName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOfficeName.Size = New System.Drawing.Size(201, 20)
        Me.txtOfficeName.TabIndex = 5
        Me.txtOfficeName.Text = "Text1"
        '
        'txtBankName
        '
        Me.txtBankName.AcceptsReturn = True
        Me.txtBankName.BackColor = System.Drawing.SystemColors.Window
        Me.txtBankName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBankName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBankName.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtBankName.Location = New System.Drawing.Point(119, 112)
        Me.txtBankName.MaxLength = 15
        Me.txtBankName.Name = "txtBankName"
        Me.txtBankName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBankName.Size = New System.Drawing.Size(201, 20)
        Me.txtBankName.TabIndex = 3
        Me.txtBankName.Text = "１２３４５６７８９０１２３４５"
        '
        'optFutu
        '
        Me.optFutu.BackColor = System.Drawing.SystemColors.Control
        Me.optFutu.Cursor = System.Windows.Forms.Cursors.Default
        Me.optFutu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAccountType.SetIndex(Me.optFutu, CType(0, Short))
        Me.optFutu.Location = New System.Drawing.Point(119, 210)
        Me.optFutu.Name = "optFutu"
        Me.optFutu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optFutu.Size = New System.Drawing.Size(69, 20)
        Me.optFutu.TabIndex = 6
        Me.optFutu.TabStop = True
        Me.optFutu.Text = "普通"
        Me.optFutu.UseVisualStyleBackColor = False
        '
        'optTouza
        '
        Me.optTouza.BackColor = System.Drawing.SystemColors.Control
        Me.optTouza.Cursor = System.Windows.Forms.Cursors.Default
        Me.optTouza.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAccountType.SetIndex(Me.optTouza, CType(1, Short))
        Me.optTouza.Location = New System.Drawing.Point(203, 210)
        Me.optTouza.Name = "optTouza"
        Me.optTouza.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optTouza.Size = New System.Drawing.Size(78, 20)
        Me.optTouza.TabIndex = 7
        Me.optTouza.TabStop = True
        Me.optTouza.Text = "当座"
        Me.optTouza.UseVisualStyleBackColor = False
        '
        'optChotiku
        '
        Me.optChotiku.BackColor = System.Drawing.SystemColors.Control
        Me.optChotiku.Cursor = System.Windows.Forms.Cursors.Default
        Me.optChotiku.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optAccountType.SetIndex(Me.optChotiku, CType(2, Short))
        Me.optChotiku.Location = New System.Drawing.Point(287, 210)
        Me.optChotiku.Name = "optChotiku"
        Me.optChotiku.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optChotiku.Size = New System.Drawing.Size(85, 20)
        Me.optChotiku.TabIndex = 8
        Me.optChotiku.TabStop = True
        Me.optChotiku.Text = "貯蓄預金"
        Me.optChotiku.UseVisualStyleBackColor = False
        '
        'txtAccountNum
        '
        Me.txtAccountNum.AcceptsReturn = True
        Me.txtAccountNum.BackColor = System.Drawing.SystemColors.Window
        Me.txtAccountNum.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtAccountNum.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtAccountNum.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtAccountNum.Location = New System.Drawing.Point(119, 238)
        Me.txtAccountNum.MaxLength = 7
        Me.txtAccountNum.Name = "txtAccountNum"
        Me.txtAccountNum.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtAccountNum.Size = New System.Drawing.Size(69, 20)
        Me.txtAccountNum.TabIndex = 9
        Me.txtAccountNum.Text = "1234567"
        '
        'txtUserName
        '
        Me.txtUserName.AcceptsReturn = True
        Me.txtUserName.BackColor = System.Drawing.SystemColors.Window
        Me.txtUserName.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtUserName.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtUserName.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtUserName.Location = New System.Drawing.Point(119, 49)
        Me.txtUserName.MaxLength = 0
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUserName.Size = New System.Drawing.Size(372, 20)
        Me.txtUserName.TabIndex = 1
        Me.txtUserName.Text = "１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０１２３４５６７８９０"
        '
        'txtUserCode
        '
        Me.txtUserCode.AcceptsReturn = True
        Me.txtUserCode.BackColor = System.Drawing.SystemColors.Window
        Me.txtUserCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtUserCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtUserCode.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtUserCode.Location = New System.Drawing.Point(119, 21)
        Me.txtUserCode.MaxLength = 10
        Me.txtUserCode.Name = "txtUserCode"
        Me.txtUserCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUserCode.Size = New System.Drawing.Size(169, 20)
        Me.txtUserCode.TabIndex = 0
        Me.txtUserCode.Text = "1234567890"
        '
        'txtOfficeCode
        '
        Me.txtOfficeCode.AcceptsReturn = True
        Me.txtOfficeCode.BackColor = System.Drawing.SystemColors.Window
        Me.txtOfficeCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtOfficeCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtOfficeCode.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtOfficeCode.Location = New System.Drawing.Point(119, 147)
        Me.txtOfficeCode.MaxLength = 3
        Me.txtOfficeCode.Name = "txtOfficeCode"
        Me.txtOfficeCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOfficeCode.Size = New System.Drawing.Size(43, 20)
        Me.txtOfficeCode.TabIndex = 4
        Me.txtOfficeCode.Text = "123"
        '
        'txtBankCode
        '
        Me.txtBankCode.AcceptsReturn = True
        Me.txtBankCode.BackColor = System.Drawing.SystemColors.Window
        Me.txtBankCode.Cursor = System.Windows.Forms.Cursors.IBeam
        Me.txtBankCode.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtBankCode.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtBankCode.Location = New System.Drawing.Point(119, 84)
        Me.txtBankCode.MaxLength = 4
        Me.txtBankCode.Name = "txtBankCode"
        Me.txtBankCode.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBankCode.Size = New System.Drawing.Size(43, 20)
        Me.txtBankCode.TabIndex = 2
        Me.txtBankCode.Text = "1234"
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.SystemColors.Control
        Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label8.Location = New System.Drawing.Point(21, 175)
        Me.Label8.Name = "Label8"
        Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label8.Size = New System.Drawing.Size(99, 20)
        Me.Label8.TabIndex = 30
        Me.Label8.Text = "取引先支店名"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.SystemColors.Control
        Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label7.Location = New System.Drawing.Point(21, 238)
        Me.Label7.Name = "Label7"
        Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label7.Size = New System.Drawing.Size(99, 20)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "口座番号"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(21, 210)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(99, 20)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "預金種別"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.SystemColors.Control
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.ForeColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(21, 147)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(99, 20)
        Me.Label5.TabIndex = 18
        Me.Label5.Text = "取引支店コード"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(21, 84)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(99, 20)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "取引銀行コード"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Control
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.ForeColor = System.Drawing.Color.Blue
        Me.Label3.Location = New System.Drawing.Point(21, 112)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(99, 20)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "取引先銀行名"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(21, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(99, 20)
        Me.Label2.TabIndex = 15
        Me.Label2.Text = "名称（半角ｶﾀｶﾅ）"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(21, 21)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(99, 20)
        Me.Label1.TabIndex = 14
        Me.Label1.Text = "コード"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'comExecute
        '
        Me.comExecute.BackColor = System.Drawing.SystemColors.Control
        Me.comExecute.Cursor = System.Windows.Forms.Cursors.Default
        Me.comExecute.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comExecute.Image = CType(resources.GetObject("comExecute.Image"), System.Drawing.Image)
        Me.comExecute.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comExecute.Location = New System.Drawing.Point(273, 329)
        Me.comExecute.Name = "comExecute"
        Me.comExecute.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comExecute.Size = New System.Drawing.Size(106, 42)
        Me.comExecute.TabIndex = 11
        Me.comExecute.Text = "実  行"
        Me.comExecute.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comExecute.UseVisualStyleBackColor = False
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(392, 329)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(106, 42)
        Me.comClose.TabIndex = 12
        Me.comClose.Text = "閉じる"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = False
        '
        'lblMessage
        '
        Me.lblMessage.BackColor = System.Drawing.SystemColors.Control
        Me.lblMessage.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMessage.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblMessage.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblMessage.Location = New System.Drawing.Point(0, 378)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblMessage.Size = New System.Drawing.Size(512, 20)
        Me.lblMessage.TabIndex = 31
        '
        'lblFurikomiDate
        '
        Me.lblFurikomiDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(236, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblFurikomiDate.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblFurikomiDate.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblFurikomiDate.ForeColor = System.Drawing.SystemColors.ControlText
        Me.lblFurikomiDate.Location = New System.Drawing.Point(273, 294)
        Me.lblFurikomiDate.Name = "lblFurikomiDate"
        Me.lblFurikomiDate.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblFurikomiDate.Size = New System.Drawing.Size(78, 20)
        Me.lblFurikomiDate.TabIndex = 21
        Me.lblFurikomiDate.Text = "振込日："
        Me.lblFurikomiDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmMon_Bank_4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(513, 401)
        Me.Controls.Add(Me.txtTargetDate)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Frame1)
        Me.Controls.Add(Me.comExecute)
        Me.Controls.Add(Me.comClose)
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.lblFurikomiDate)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 21)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMon_Bank_4"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "銀行振込確認"
        Me.Frame3.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        Me.Frame1.PerformLayout()
        CType(Me.optAccountType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region
End Class
