<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDiaryMenu
#Region "Windows フォーム デザイナ生成コード "

	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは、Windows フーム デザイナで必要です。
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
	Private WithEvents optPaperSize_A4 As System.Windows.Forms.RadioButton
	Private WithEvents optPaperSize_B5 As System.Windows.Forms.RadioButton
	Private WithEvents Frame3 As System.Windows.Forms.GroupBox
	Private WithEvents comClose As System.Windows.Forms.Button
	Private WithEvents comPrint As System.Windows.Forms.Button
	Private WithEvents Picture1 As System.Windows.Forms.Panel
	Private WithEvents _optType_1 As System.Windows.Forms.RadioButton
	Private WithEvents _optType_0 As System.Windows.Forms.RadioButton
	Private WithEvents Frame2 As System.Windows.Forms.GroupBox
	Private WithEvents txtMonth2 As System.Windows.Forms.NumericUpDown
    Private WithEvents txtDay2 As System.Windows.Forms.NumericUpDown
    Private WithEvents txtDay As System.Windows.Forms.NumericUpDown
    Private WithEvents txtMonth As System.Windows.Forms.NumericUpDown
	Private WithEvents Label6 As System.Windows.Forms.Label
	Private WithEvents Label5 As System.Windows.Forms.Label
	Private WithEvents Label4 As System.Windows.Forms.Label
	Private WithEvents Label3 As System.Windows.Forms.Label
	Private WithEvents Label2 As System.Windows.Forms.Label
	Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents Frame1 As System.Windows.Forms.GroupBox
    Friend WithEvents PanelBottom As System.Windows.Forms.Panel
    Public WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Public WithEvents lblNowCalcu As System.Windows.Forms.Label
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDiaryMenu))
        Me.Frame3 = New System.Windows.Forms.GroupBox()
        Me.optPaperSize_A4 = New System.Windows.Forms.RadioButton()
        Me.optPaperSize_B5 = New System.Windows.Forms.RadioButton()
        Me.Picture1 = New System.Windows.Forms.Panel()
        Me.comClose = New System.Windows.Forms.Button()
        Me.comPrint = New System.Windows.Forms.Button()
        Me.Frame2 = New System.Windows.Forms.GroupBox()
        Me._optType_1 = New System.Windows.Forms.RadioButton()
        Me._optType_0 = New System.Windows.Forms.RadioButton()
        Me.Frame1 = New System.Windows.Forms.GroupBox()
        Me.txtMonth2 = New System.Windows.Forms.NumericUpDown()
        Me.txtDay2 = New System.Windows.Forms.NumericUpDown()
        Me.txtDay = New System.Windows.Forms.NumericUpDown()
        Me.txtMonth = New System.Windows.Forms.NumericUpDown()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.PanelBottom = New System.Windows.Forms.Panel()
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar()
        Me.lblNowCalcu = New System.Windows.Forms.Label()
        Me.Frame3.SuspendLayout()
        Me.Picture1.SuspendLayout()
        Me.Frame2.SuspendLayout()
        Me.Frame1.SuspendLayout()
        CType(Me.txtMonth2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDay2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDay, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMonth, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PanelBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'Frame3
        '
        Me.Frame3.BackColor = System.Drawing.Color.Transparent
        Me.Frame3.Controls.Add(Me.optPaperSize_A4)
        Me.Frame3.Controls.Add(Me.optPaperSize_B5)
        Me.Frame3.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame3.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Frame3.Location = New System.Drawing.Point(333, 7)
        Me.Frame3.Name = "Frame3"
        Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame3.Size = New System.Drawing.Size(97, 75)
        Me.Frame3.TabIndex = 17
        Me.Frame3.TabStop = False
        Me.Frame3.Text = "用紙サイズ"
        '
        'optPaperSize_A4
        '
        Me.optPaperSize_A4.BackColor = System.Drawing.Color.Transparent
        Me.optPaperSize_A4.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPaperSize_A4.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optPaperSize_A4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPaperSize_A4.Location = New System.Drawing.Point(15, 49)
        Me.optPaperSize_A4.Name = "optPaperSize_A4"
        Me.optPaperSize_A4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPaperSize_A4.Size = New System.Drawing.Size(78, 23)
        Me.optPaperSize_A4.TabIndex = 19
        Me.optPaperSize_A4.TabStop = True
        Me.optPaperSize_A4.Text = "A4用紙"
        Me.optPaperSize_A4.UseVisualStyleBackColor = False
        '
        'optPaperSize_B5
        '
        Me.optPaperSize_B5.BackColor = System.Drawing.Color.Transparent
        Me.optPaperSize_B5.Cursor = System.Windows.Forms.Cursors.Default
        Me.optPaperSize_B5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.optPaperSize_B5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.optPaperSize_B5.Location = New System.Drawing.Point(15, 22)
        Me.optPaperSize_B5.Name = "optPaperSize_B5"
        Me.optPaperSize_B5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.optPaperSize_B5.Size = New System.Drawing.Size(78, 21)
        Me.optPaperSize_B5.TabIndex = 18
        Me.optPaperSize_B5.TabStop = True
        Me.optPaperSize_B5.Text = "B5用紙"
        Me.optPaperSize_B5.UseVisualStyleBackColor = False
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Controls.Add(Me.comClose)
        Me.Picture1.Controls.Add(Me.comPrint)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(0, 91)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(438, 64)
        Me.Picture1.TabIndex = 14
        Me.Picture1.TabStop = True
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(322, 8)
        Me.comClose.Name = "comClose"
        Me.comClose.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(106, 42)
        Me.comClose.TabIndex = 15
        Me.comClose.TabStop = False
        Me.comClose.Text = "閉じる"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = False
        '
        'comPrint
        '
        Me.comPrint.BackColor = System.Drawing.SystemColors.Control
        Me.comPrint.Cursor = System.Windows.Forms.Cursors.Default
        Me.comPrint.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.comPrint.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comPrint.Image = CType(resources.GetObject("comPrint.Image"), System.Drawing.Image)
        Me.comPrint.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comPrint.Location = New System.Drawing.Point(10, 8)
        Me.comPrint.Name = "comPrint"
        Me.comPrint.Padding = New System.Windows.Forms.Padding(10, 0, 10, 0)
        Me.comPrint.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comPrint.Size = New System.Drawing.Size(106, 42)
        Me.comPrint.TabIndex = 5
        Me.comPrint.Text = "印　刷"
        Me.comPrint.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comPrint.UseVisualStyleBackColor = False
        '
        'Frame2
        '
        Me.Frame2.BackColor = System.Drawing.SystemColors.Control
        Me.Frame2.Controls.Add(Me._optType_1)
        Me.Frame2.Controls.Add(Me._optType_0)
        Me.Frame2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Frame2.Location = New System.Drawing.Point(7, 147)
        Me.Frame2.Name = "Frame2"
        Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame2.Size = New System.Drawing.Size(176, 85)
        Me.Frame2.TabIndex = 7
        Me.Frame2.TabStop = False
        Me.Frame2.Text = "形　式"
        Me.Frame2.Visible = False
        '
        '_optType_1
        '
        Me._optType_1.BackColor = System.Drawing.SystemColors.Control
        Me._optType_1.Cursor = System.Windows.Forms.Cursors.Default
        Me._optType_1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._optType_1.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optType_1.Location = New System.Drawing.Point(28, 49)
        Me._optType_1.Name = "_optType_1"
        Me._optType_1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optType_1.Size = New System.Drawing.Size(127, 22)
        Me._optType_1.TabIndex = 1
        Me._optType_1.TabStop = True
        Me._optType_1.Text = "単　票　（用紙：B5）"
        Me._optType_1.UseVisualStyleBackColor = False
        '
        '_optType_0
        '
        Me._optType_0.BackColor = System.Drawing.SystemColors.Control
        Me._optType_0.Cursor = System.Windows.Forms.Cursors.Default
        Me._optType_0.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me._optType_0.ForeColor = System.Drawing.SystemColors.ControlText
        Me._optType_0.Location = New System.Drawing.Point(28, 21)
        Me._optType_0.Name = "_optType_0"
        Me._optType_0.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me._optType_0.Size = New System.Drawing.Size(127, 22)
        Me._optType_0.TabIndex = 0
        Me._optType_0.TabStop = True
        Me._optType_0.Text = "一　覧　（用紙：A4）"
        Me._optType_0.UseVisualStyleBackColor = False
        '
        'Frame1
        '
        Me.Frame1.BackColor = System.Drawing.Color.Transparent
        Me.Frame1.Controls.Add(Me.txtMonth2)
        Me.Frame1.Controls.Add(Me.txtDay2)
        Me.Frame1.Controls.Add(Me.txtDay)
        Me.Frame1.Controls.Add(Me.txtMonth)
        Me.Frame1.Controls.Add(Me.Label6)
        Me.Frame1.Controls.Add(Me.Label5)
        Me.Frame1.Controls.Add(Me.Label4)
        Me.Frame1.Controls.Add(Me.Label3)
        Me.Frame1.Controls.Add(Me.Label2)
        Me.Frame1.Controls.Add(Me.Label1)
        Me.Frame1.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Frame1.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Frame1.Location = New System.Drawing.Point(7, 7)
        Me.Frame1.Name = "Frame1"
        Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
        Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Frame1.Size = New System.Drawing.Size(320, 75)
        Me.Frame1.TabIndex = 6
        Me.Frame1.TabStop = False
        Me.Frame1.Text = "日　付"
        '
        'txtMonth2
        '
        Me.txtMonth2.BackColor = System.Drawing.SystemColors.Window
        Me.txtMonth2.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtMonth2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMonth2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMonth2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtMonth2.Location = New System.Drawing.Point(172, 32)
        Me.txtMonth2.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.txtMonth2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtMonth2.Name = "txtMonth2"
        Me.txtMonth2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMonth2.Size = New System.Drawing.Size(46, 19)
        Me.txtMonth2.TabIndex = 25
        Me.txtMonth2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMonth2.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'txtDay2
        '
        Me.txtDay2.BackColor = System.Drawing.SystemColors.Window
        Me.txtDay2.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtDay2.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtDay2.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDay2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtDay2.Location = New System.Drawing.Point(247, 32)
        Me.txtDay2.Maximum = New Decimal(New Integer() {31, 0, 0, 0})
        Me.txtDay2.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtDay2.Name = "txtDay2"
        Me.txtDay2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDay2.Size = New System.Drawing.Size(43, 19)
        Me.txtDay2.TabIndex = 22
        Me.txtDay2.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDay2.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'txtDay
        '
        Me.txtDay.BackColor = System.Drawing.SystemColors.Window
        Me.txtDay.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtDay.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtDay.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtDay.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtDay.Location = New System.Drawing.Point(84, 32)
        Me.txtDay.Maximum = New Decimal(New Integer() {31, 0, 0, 0})
        Me.txtDay.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtDay.Name = "txtDay"
        Me.txtDay.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtDay.Size = New System.Drawing.Size(46, 19)
        Me.txtDay.TabIndex = 4
        Me.txtDay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtDay.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'txtMonth
        '
        Me.txtMonth.BackColor = System.Drawing.SystemColors.Window
        Me.txtMonth.Cursor = System.Windows.Forms.Cursors.Default
        Me.txtMonth.Font = New System.Drawing.Font("MS UI Gothic", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtMonth.ForeColor = System.Drawing.SystemColors.WindowText
        Me.txtMonth.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtMonth.Location = New System.Drawing.Point(14, 32)
        Me.txtMonth.Maximum = New Decimal(New Integer() {12, 0, 0, 0})
        Me.txtMonth.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.txtMonth.Name = "txtMonth"
        Me.txtMonth.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMonth.Size = New System.Drawing.Size(46, 19)
        Me.txtMonth.TabIndex = 3
        Me.txtMonth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtMonth.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.Transparent
        Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label6.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label6.Location = New System.Drawing.Point(219, 32)
        Me.Label6.Name = "Label6"
        Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label6.Size = New System.Drawing.Size(22, 19)
        Me.Label6.TabIndex = 26
        Me.Label6.Text = "月"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Transparent
        Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label5.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label5.Location = New System.Drawing.Point(290, 32)
        Me.Label5.Name = "Label5"
        Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label5.Size = New System.Drawing.Size(26, 20)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "日"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label4.Location = New System.Drawing.Point(152, 32)
        Me.Label4.Name = "Label4"
        Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label4.Size = New System.Drawing.Size(14, 20)
        Me.Label4.TabIndex = 20
        Me.Label4.Text = "～"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label3.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label3.Location = New System.Drawing.Point(128, 32)
        Me.Label3.Name = "Label3"
        Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label3.Size = New System.Drawing.Size(27, 20)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "日"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label2.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label2.Location = New System.Drawing.Point(58, 32)
        Me.Label2.Name = "Label2"
        Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label2.Size = New System.Drawing.Size(28, 22)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "月"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.SystemColors.Control
        Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label1.Font = New System.Drawing.Font("ＭＳ Ｐゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(84, 77)
        Me.Label1.Name = "Label1"
        Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label1.Size = New System.Drawing.Size(22, 22)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "年"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PanelBottom
        '
        Me.PanelBottom.BackColor = System.Drawing.SystemColors.Control
        Me.PanelBottom.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.PanelBottom.Controls.Add(Me.ProgressBar1)
        Me.PanelBottom.Controls.Add(Me.lblNowCalcu)
        Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.PanelBottom.Location = New System.Drawing.Point(0, 155)
        Me.PanelBottom.Name = "PanelBottom"
        Me.PanelBottom.Size = New System.Drawing.Size(438, 22)
        Me.PanelBottom.TabIndex = 18
        '
        'ProgressBar1
        '
        Me.ProgressBar1.BackColor = System.Drawing.SystemColors.Control
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ProgressBar1.Location = New System.Drawing.Point(222, 0)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(212, 18)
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
        Me.lblNowCalcu.Size = New System.Drawing.Size(222, 18)
        Me.lblNowCalcu.TabIndex = 6
        Me.lblNowCalcu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmDiaryMenu
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Beige
        Me.ClientSize = New System.Drawing.Size(438, 177)
        Me.Controls.Add(Me.PanelBottom)
        Me.Controls.Add(Me.Frame3)
        Me.Controls.Add(Me.Picture1)
        Me.Controls.Add(Me.Frame2)
        Me.Controls.Add(Me.Frame1)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDiaryMenu"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "仕訳日記帳"
        Me.Frame3.ResumeLayout(False)
        Me.Picture1.ResumeLayout(False)
        Me.Frame2.ResumeLayout(False)
        Me.Frame1.ResumeLayout(False)
        CType(Me.txtMonth2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDay2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDay, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMonth, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PanelBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
#End Region 
End Class
