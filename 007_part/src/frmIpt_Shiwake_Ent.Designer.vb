<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmIpt_Shiwake_Ent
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
	Private WithEvents _lblHint_3 As System.Windows.Forms.Label
	Private WithEvents _lblHint_2 As System.Windows.Forms.Label
	Private WithEvents _lblHint_1 As System.Windows.Forms.Label
	Private WithEvents _lblHint_0 As System.Windows.Forms.Label
	'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
	'Windows フォーム デザイナーを使用して変更できます。
	'コード エディタを使って変更しないでください。
	<System.Diagnostics.DebuggerStepThrough()> _
	Private Sub InitializeComponent()
		Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmIpt_Shiwake_Ent))
		Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
		Me.PanelTop = New System.Windows.Forms.Panel
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.comAddNew = New System.Windows.Forms.Button
		Me.comCancel = New System.Windows.Forms.Button
		Me.Frame3 = New System.Windows.Forms.GroupBox
		Me._optBusinessType_1 = New System.Windows.Forms.RadioButton
		Me._optBusinessType_0 = New System.Windows.Forms.RadioButton
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me._optPriceEnt_0 = New System.Windows.Forms.RadioButton
		Me._optPriceEnt_1 = New System.Windows.Forms.RadioButton
		Me.txtFurigana = New System.Windows.Forms.TextBox
		Me.txtSetumei = New System.Windows.Forms.TextBox
		Me.lblCode = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.PanelBottom = New System.Windows.Forms.Panel
		Me._lblHint_3 = New System.Windows.Forms.Label
		Me._lblHint_2 = New System.Windows.Forms.Label
		Me._lblHint_1 = New System.Windows.Forms.Label
		Me._lblHint_0 = New System.Windows.Forms.Label
		Me.PanelKana = New System.Windows.Forms.Panel
		Me._optKana_10 = New System.Windows.Forms.RadioButton
		Me._optKana_9 = New System.Windows.Forms.RadioButton
		Me._optKana_8 = New System.Windows.Forms.RadioButton
		Me._optKana_7 = New System.Windows.Forms.RadioButton
		Me._optKana_6 = New System.Windows.Forms.RadioButton
		Me._optKana_5 = New System.Windows.Forms.RadioButton
		Me._optKana_4 = New System.Windows.Forms.RadioButton
		Me._optKana_3 = New System.Windows.Forms.RadioButton
		Me._optKana_2 = New System.Windows.Forms.RadioButton
		Me._optKana_1 = New System.Windows.Forms.RadioButton
		Me._optKana_0 = New System.Windows.Forms.RadioButton
		Me.PanelClient = New System.Windows.Forms.Panel
		Me.grdShiwake = New System.Windows.Forms.DataGridView
		Me.PanelTop.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.Frame3.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.PanelBottom.SuspendLayout()
		Me.PanelKana.SuspendLayout()
		Me.PanelClient.SuspendLayout()
		CType(Me.grdShiwake, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.SuspendLayout()
		'
		'PanelTop
		'
		Me.PanelTop.BackColor = System.Drawing.SystemColors.Control
		Me.PanelTop.Controls.Add(Me.Frame2)
		Me.PanelTop.Dock = System.Windows.Forms.DockStyle.Top
		Me.PanelTop.Location = New System.Drawing.Point(0, 0)
		Me.PanelTop.Name = "PanelTop"
		Me.PanelTop.Padding = New System.Windows.Forms.Padding(8, 0, 8, 8)
		Me.PanelTop.Size = New System.Drawing.Size(534, 172)
		Me.PanelTop.TabIndex = 0
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(Me.comAddNew)
		Me.Frame2.Controls.Add(Me.comCancel)
		Me.Frame2.Controls.Add(Me.Frame3)
		Me.Frame2.Controls.Add(Me.Frame1)
		Me.Frame2.Controls.Add(Me.txtFurigana)
		Me.Frame2.Controls.Add(Me.txtSetumei)
		Me.Frame2.Controls.Add(Me.lblCode)
		Me.Frame2.Controls.Add(Me.Label3)
		Me.Frame2.Controls.Add(Me.Label2)
		Me.Frame2.Controls.Add(Me.Label1)
		Me.Frame2.Dock = System.Windows.Forms.DockStyle.Fill
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(8, 0)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(518, 164)
		Me.Frame2.TabIndex = 1
		Me.Frame2.TabStop = False
		'
		'comAddNew
		'
		Me.comAddNew.BackColor = System.Drawing.SystemColors.Control
		Me.comAddNew.Cursor = System.Windows.Forms.Cursors.Default
		Me.comAddNew.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comAddNew.Image = CType(resources.GetObject("comAddNew.Image"), System.Drawing.Image)
		Me.comAddNew.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.comAddNew.Location = New System.Drawing.Point(275, 104)
		Me.comAddNew.Name = "comAddNew"
		Me.comAddNew.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comAddNew.Size = New System.Drawing.Size(106, 42)
		Me.comAddNew.TabIndex = 3
		Me.comAddNew.Text = "登  録"
		Me.comAddNew.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.comAddNew.UseVisualStyleBackColor = True
		'
		'comCancel
		'
		Me.comCancel.BackColor = System.Drawing.SystemColors.Control
		Me.comCancel.Cursor = System.Windows.Forms.Cursors.Default
		Me.comCancel.ForeColor = System.Drawing.SystemColors.ControlText
		Me.comCancel.Image = CType(resources.GetObject("comCancel.Image"), System.Drawing.Image)
		Me.comCancel.ImageAlign = System.Drawing.ContentAlignment.TopCenter
		Me.comCancel.Location = New System.Drawing.Point(398, 104)
		Me.comCancel.Name = "comCancel"
		Me.comCancel.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.comCancel.Size = New System.Drawing.Size(106, 42)
		Me.comCancel.TabIndex = 28
		Me.comCancel.TabStop = False
		Me.comCancel.Text = "キャンセル"
		Me.comCancel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
		Me.comCancel.UseVisualStyleBackColor = True
		'
		'Frame3
		'
		Me.Frame3.BackColor = System.Drawing.Color.Transparent
		Me.Frame3.Controls.Add(Me._optBusinessType_1)
		Me.Frame3.Controls.Add(Me._optBusinessType_0)
		Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame3.Location = New System.Drawing.Point(300, 20)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(204, 64)
		Me.Frame3.TabIndex = 14
		Me.Frame3.TabStop = False
		Me.Frame3.Text = "事業区分"
		Me.Frame3.Visible = False
		'
		'_optBusinessType_1
		'
		Me._optBusinessType_1.BackColor = System.Drawing.Color.Transparent
		Me._optBusinessType_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._optBusinessType_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optBusinessType_1.Location = New System.Drawing.Point(21, 35)
		Me._optBusinessType_1.Name = "_optBusinessType_1"
		Me._optBusinessType_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optBusinessType_1.Size = New System.Drawing.Size(176, 22)
		Me._optBusinessType_1.TabIndex = 6
		Me._optBusinessType_1.TabStop = True
		Me._optBusinessType_1.Text = "現在の事業固有の事例"
		Me._optBusinessType_1.UseVisualStyleBackColor = False
		'
		'_optBusinessType_0
		'
		Me._optBusinessType_0.BackColor = System.Drawing.Color.Transparent
		Me._optBusinessType_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._optBusinessType_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optBusinessType_0.Location = New System.Drawing.Point(21, 14)
		Me._optBusinessType_0.Name = "_optBusinessType_0"
		Me._optBusinessType_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optBusinessType_0.Size = New System.Drawing.Size(134, 22)
		Me._optBusinessType_0.TabIndex = 5
		Me._optBusinessType_0.TabStop = True
		Me._optBusinessType_0.Text = "共通"
		Me._optBusinessType_0.UseVisualStyleBackColor = False
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.Color.Transparent
		Me.Frame1.Controls.Add(Me._optPriceEnt_0)
		Me.Frame1.Controls.Add(Me._optPriceEnt_1)
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(56, 90)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.Padding = New System.Windows.Forms.Padding(0)
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(183, 63)
		Me.Frame1.TabIndex = 2
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "金　額"
		'
		'_optPriceEnt_0
		'
		Me._optPriceEnt_0.BackColor = System.Drawing.Color.Transparent
		Me._optPriceEnt_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._optPriceEnt_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optPriceEnt_0.Location = New System.Drawing.Point(28, 14)
		Me._optPriceEnt_0.Name = "_optPriceEnt_0"
		Me._optPriceEnt_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optPriceEnt_0.Size = New System.Drawing.Size(127, 22)
		Me._optPriceEnt_0.TabIndex = 0
		Me._optPriceEnt_0.TabStop = True
		Me._optPriceEnt_0.Text = "登録する"
		Me._optPriceEnt_0.UseVisualStyleBackColor = False
		'
		'_optPriceEnt_1
		'
		Me._optPriceEnt_1.BackColor = System.Drawing.Color.Transparent
		Me._optPriceEnt_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._optPriceEnt_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optPriceEnt_1.Location = New System.Drawing.Point(28, 35)
		Me._optPriceEnt_1.Name = "_optPriceEnt_1"
		Me._optPriceEnt_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optPriceEnt_1.Size = New System.Drawing.Size(127, 22)
		Me._optPriceEnt_1.TabIndex = 1
		Me._optPriceEnt_1.TabStop = True
		Me._optPriceEnt_1.Text = "登録しない"
		Me._optPriceEnt_1.UseVisualStyleBackColor = False
		'
		'txtFurigana
		'
		Me.txtFurigana.AcceptsReturn = True
		Me.txtFurigana.BackColor = System.Drawing.SystemColors.Window
		Me.txtFurigana.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtFurigana.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtFurigana.ImeMode = System.Windows.Forms.ImeMode.Katakana
		Me.txtFurigana.Location = New System.Drawing.Point(56, 64)
		Me.txtFurigana.MaxLength = 1
		Me.txtFurigana.Name = "txtFurigana"
		Me.txtFurigana.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtFurigana.Size = New System.Drawing.Size(36, 20)
		Me.txtFurigana.TabIndex = 1
		Me.txtFurigana.Text = "T"
		Me.txtFurigana.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
		'
		'txtSetumei
		'
		Me.txtSetumei.AcceptsReturn = True
		Me.txtSetumei.BackColor = System.Drawing.SystemColors.Window
		Me.txtSetumei.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtSetumei.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtSetumei.ImeMode = System.Windows.Forms.ImeMode.Hiragana
		Me.txtSetumei.Location = New System.Drawing.Point(56, 40)
		Me.txtSetumei.MaxLength = 40
		Me.txtSetumei.Name = "txtSetumei"
		Me.txtSetumei.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtSetumei.Size = New System.Drawing.Size(238, 20)
		Me.txtSetumei.TabIndex = 0
		Me.txtSetumei.Text = "Text1"
		'
		'lblCode
		'
		Me.lblCode.BackColor = System.Drawing.Color.Transparent
		Me.lblCode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
		Me.lblCode.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblCode.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblCode.Location = New System.Drawing.Point(56, 13)
		Me.lblCode.Name = "lblCode"
		Me.lblCode.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblCode.Size = New System.Drawing.Size(78, 22)
		Me.lblCode.TabIndex = 10
		Me.lblCode.Text = "Label4"
		Me.lblCode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.Color.Transparent
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(14, 13)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(36, 22)
		Me.Label3.TabIndex = 9
		Me.Label3.Text = "コード"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.Color.Transparent
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(14, 60)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(36, 22)
		Me.Label2.TabIndex = 8
		Me.Label2.Text = "カナ"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.Color.Transparent
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(14, 38)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(36, 22)
		Me.Label1.TabIndex = 7
		Me.Label1.Text = "説明"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
		'
		'PanelBottom
		'
		Me.PanelBottom.Controls.Add(Me._lblHint_3)
		Me.PanelBottom.Controls.Add(Me._lblHint_2)
		Me.PanelBottom.Controls.Add(Me._lblHint_1)
		Me.PanelBottom.Controls.Add(Me._lblHint_0)
		Me.PanelBottom.Dock = System.Windows.Forms.DockStyle.Bottom
		Me.PanelBottom.Location = New System.Drawing.Point(0, 474)
		Me.PanelBottom.Name = "PanelBottom"
		Me.PanelBottom.Size = New System.Drawing.Size(534, 76)
		Me.PanelBottom.TabIndex = 35
		'
		'_lblHint_3
		'
		Me._lblHint_3.BackColor = System.Drawing.SystemColors.Control
		Me._lblHint_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHint_3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._lblHint_3.ForeColor = System.Drawing.Color.Red
		Me._lblHint_3.Location = New System.Drawing.Point(5, 54)
		Me._lblHint_3.Name = "_lblHint_3"
		Me._lblHint_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHint_3.Size = New System.Drawing.Size(435, 18)
		Me._lblHint_3.TabIndex = 36
		Me._lblHint_3.Text = "dddd"
		'
		'_lblHint_2
		'
		Me._lblHint_2.BackColor = System.Drawing.SystemColors.Control
		Me._lblHint_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHint_2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._lblHint_2.ForeColor = System.Drawing.Color.Red
		Me._lblHint_2.Location = New System.Drawing.Point(5, 39)
		Me._lblHint_2.Name = "_lblHint_2"
		Me._lblHint_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHint_2.Size = New System.Drawing.Size(435, 18)
		Me._lblHint_2.TabIndex = 35
		Me._lblHint_2.Text = "cccc"
		'
		'_lblHint_1
		'
		Me._lblHint_1.BackColor = System.Drawing.SystemColors.Control
		Me._lblHint_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHint_1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._lblHint_1.ForeColor = System.Drawing.Color.Red
		Me._lblHint_1.Location = New System.Drawing.Point(5, 18)
		Me._lblHint_1.Name = "_lblHint_1"
		Me._lblHint_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHint_1.Size = New System.Drawing.Size(435, 18)
		Me._lblHint_1.TabIndex = 34
		Me._lblHint_1.Text = "bbbb"
		'
		'_lblHint_0
		'
		Me._lblHint_0.BackColor = System.Drawing.SystemColors.Control
		Me._lblHint_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._lblHint_0.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me._lblHint_0.ForeColor = System.Drawing.Color.Red
		Me._lblHint_0.Location = New System.Drawing.Point(5, 3)
		Me._lblHint_0.Name = "_lblHint_0"
		Me._lblHint_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._lblHint_0.Size = New System.Drawing.Size(435, 18)
		Me._lblHint_0.TabIndex = 33
		Me._lblHint_0.Text = "aaaa"
		'
		'PanelKana
		'
		Me.PanelKana.BackColor = System.Drawing.SystemColors.Control
		Me.PanelKana.Controls.Add(Me._optKana_10)
		Me.PanelKana.Controls.Add(Me._optKana_9)
		Me.PanelKana.Controls.Add(Me._optKana_8)
		Me.PanelKana.Controls.Add(Me._optKana_7)
		Me.PanelKana.Controls.Add(Me._optKana_6)
		Me.PanelKana.Controls.Add(Me._optKana_5)
		Me.PanelKana.Controls.Add(Me._optKana_4)
		Me.PanelKana.Controls.Add(Me._optKana_3)
		Me.PanelKana.Controls.Add(Me._optKana_2)
		Me.PanelKana.Controls.Add(Me._optKana_1)
		Me.PanelKana.Controls.Add(Me._optKana_0)
		Me.PanelKana.Cursor = System.Windows.Forms.Cursors.Default
		Me.PanelKana.Dock = System.Windows.Forms.DockStyle.Top
		Me.PanelKana.ForeColor = System.Drawing.SystemColors.ControlText
		Me.PanelKana.Location = New System.Drawing.Point(0, 172)
		Me.PanelKana.Name = "PanelKana"
		Me.PanelKana.Padding = New System.Windows.Forms.Padding(8, 4, 0, 4)
		Me.PanelKana.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.PanelKana.Size = New System.Drawing.Size(534, 37)
		Me.PanelKana.TabIndex = 36
		Me.PanelKana.Text = "Frame1"
		'
		'_optKana_10
		'
		Me._optKana_10.Appearance = System.Windows.Forms.Appearance.Button
		Me._optKana_10.BackColor = System.Drawing.SystemColors.Control
		Me._optKana_10.Cursor = System.Windows.Forms.Cursors.Default
		Me._optKana_10.Dock = System.Windows.Forms.DockStyle.Left
		Me._optKana_10.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optKana_10.Location = New System.Drawing.Point(312, 4)
		Me._optKana_10.Name = "_optKana_10"
		Me._optKana_10.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optKana_10.Size = New System.Drawing.Size(29, 29)
		Me._optKana_10.TabIndex = 20
		Me._optKana_10.TabStop = True
		Me._optKana_10.Text = "わ"
		Me._optKana_10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me._optKana_10.UseVisualStyleBackColor = False
		'
		'_optKana_9
		'
		Me._optKana_9.Appearance = System.Windows.Forms.Appearance.Button
		Me._optKana_9.BackColor = System.Drawing.SystemColors.Control
		Me._optKana_9.Cursor = System.Windows.Forms.Cursors.Default
		Me._optKana_9.Dock = System.Windows.Forms.DockStyle.Left
		Me._optKana_9.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optKana_9.Location = New System.Drawing.Point(283, 4)
		Me._optKana_9.Name = "_optKana_9"
		Me._optKana_9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optKana_9.Size = New System.Drawing.Size(29, 29)
		Me._optKana_9.TabIndex = 19
		Me._optKana_9.TabStop = True
		Me._optKana_9.Text = "ら"
		Me._optKana_9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me._optKana_9.UseVisualStyleBackColor = False
		'
		'_optKana_8
		'
		Me._optKana_8.Appearance = System.Windows.Forms.Appearance.Button
		Me._optKana_8.BackColor = System.Drawing.SystemColors.Control
		Me._optKana_8.Cursor = System.Windows.Forms.Cursors.Default
		Me._optKana_8.Dock = System.Windows.Forms.DockStyle.Left
		Me._optKana_8.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optKana_8.Location = New System.Drawing.Point(254, 4)
		Me._optKana_8.Name = "_optKana_8"
		Me._optKana_8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optKana_8.Size = New System.Drawing.Size(29, 29)
		Me._optKana_8.TabIndex = 18
		Me._optKana_8.TabStop = True
		Me._optKana_8.Text = "や"
		Me._optKana_8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me._optKana_8.UseVisualStyleBackColor = False
		'
		'_optKana_7
		'
		Me._optKana_7.Appearance = System.Windows.Forms.Appearance.Button
		Me._optKana_7.BackColor = System.Drawing.SystemColors.Control
		Me._optKana_7.Cursor = System.Windows.Forms.Cursors.Default
		Me._optKana_7.Dock = System.Windows.Forms.DockStyle.Left
		Me._optKana_7.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optKana_7.Location = New System.Drawing.Point(225, 4)
		Me._optKana_7.Name = "_optKana_7"
		Me._optKana_7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optKana_7.Size = New System.Drawing.Size(29, 29)
		Me._optKana_7.TabIndex = 17
		Me._optKana_7.TabStop = True
		Me._optKana_7.Text = "ま"
		Me._optKana_7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me._optKana_7.UseVisualStyleBackColor = False
		'
		'_optKana_6
		'
		Me._optKana_6.Appearance = System.Windows.Forms.Appearance.Button
		Me._optKana_6.BackColor = System.Drawing.SystemColors.Control
		Me._optKana_6.Cursor = System.Windows.Forms.Cursors.Default
		Me._optKana_6.Dock = System.Windows.Forms.DockStyle.Left
		Me._optKana_6.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optKana_6.Location = New System.Drawing.Point(196, 4)
		Me._optKana_6.Name = "_optKana_6"
		Me._optKana_6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optKana_6.Size = New System.Drawing.Size(29, 29)
		Me._optKana_6.TabIndex = 16
		Me._optKana_6.TabStop = True
		Me._optKana_6.Text = "は"
		Me._optKana_6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me._optKana_6.UseVisualStyleBackColor = False
		'
		'_optKana_5
		'
		Me._optKana_5.Appearance = System.Windows.Forms.Appearance.Button
		Me._optKana_5.BackColor = System.Drawing.SystemColors.Control
		Me._optKana_5.Cursor = System.Windows.Forms.Cursors.Default
		Me._optKana_5.Dock = System.Windows.Forms.DockStyle.Left
		Me._optKana_5.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optKana_5.Location = New System.Drawing.Point(167, 4)
		Me._optKana_5.Name = "_optKana_5"
		Me._optKana_5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optKana_5.Size = New System.Drawing.Size(29, 29)
		Me._optKana_5.TabIndex = 15
		Me._optKana_5.TabStop = True
		Me._optKana_5.Text = "な"
		Me._optKana_5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me._optKana_5.UseVisualStyleBackColor = False
		'
		'_optKana_4
		'
		Me._optKana_4.Appearance = System.Windows.Forms.Appearance.Button
		Me._optKana_4.BackColor = System.Drawing.SystemColors.Control
		Me._optKana_4.Cursor = System.Windows.Forms.Cursors.Default
		Me._optKana_4.Dock = System.Windows.Forms.DockStyle.Left
		Me._optKana_4.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optKana_4.Location = New System.Drawing.Point(138, 4)
		Me._optKana_4.Name = "_optKana_4"
		Me._optKana_4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optKana_4.Size = New System.Drawing.Size(29, 29)
		Me._optKana_4.TabIndex = 14
		Me._optKana_4.TabStop = True
		Me._optKana_4.Text = "た"
		Me._optKana_4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me._optKana_4.UseVisualStyleBackColor = False
		'
		'_optKana_3
		'
		Me._optKana_3.Appearance = System.Windows.Forms.Appearance.Button
		Me._optKana_3.BackColor = System.Drawing.SystemColors.Control
		Me._optKana_3.Cursor = System.Windows.Forms.Cursors.Default
		Me._optKana_3.Dock = System.Windows.Forms.DockStyle.Left
		Me._optKana_3.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optKana_3.Location = New System.Drawing.Point(109, 4)
		Me._optKana_3.Name = "_optKana_3"
		Me._optKana_3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optKana_3.Size = New System.Drawing.Size(29, 29)
		Me._optKana_3.TabIndex = 13
		Me._optKana_3.TabStop = True
		Me._optKana_3.Text = "さ"
		Me._optKana_3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me._optKana_3.UseVisualStyleBackColor = False
		'
		'_optKana_2
		'
		Me._optKana_2.Appearance = System.Windows.Forms.Appearance.Button
		Me._optKana_2.BackColor = System.Drawing.SystemColors.Control
		Me._optKana_2.Cursor = System.Windows.Forms.Cursors.Default
		Me._optKana_2.Dock = System.Windows.Forms.DockStyle.Left
		Me._optKana_2.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optKana_2.Location = New System.Drawing.Point(80, 4)
		Me._optKana_2.Name = "_optKana_2"
		Me._optKana_2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optKana_2.Size = New System.Drawing.Size(29, 29)
		Me._optKana_2.TabIndex = 12
		Me._optKana_2.TabStop = True
		Me._optKana_2.Text = "か"
		Me._optKana_2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me._optKana_2.UseVisualStyleBackColor = False
		'
		'_optKana_1
		'
		Me._optKana_1.Appearance = System.Windows.Forms.Appearance.Button
		Me._optKana_1.BackColor = System.Drawing.SystemColors.Control
		Me._optKana_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._optKana_1.Dock = System.Windows.Forms.DockStyle.Left
		Me._optKana_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optKana_1.Location = New System.Drawing.Point(51, 4)
		Me._optKana_1.Name = "_optKana_1"
		Me._optKana_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optKana_1.Size = New System.Drawing.Size(29, 29)
		Me._optKana_1.TabIndex = 11
		Me._optKana_1.TabStop = True
		Me._optKana_1.Text = "あ"
		Me._optKana_1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me._optKana_1.UseVisualStyleBackColor = False
		'
		'_optKana_0
		'
		Me._optKana_0.Appearance = System.Windows.Forms.Appearance.Button
		Me._optKana_0.BackColor = System.Drawing.SystemColors.Control
		Me._optKana_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._optKana_0.Dock = System.Windows.Forms.DockStyle.Left
		Me._optKana_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._optKana_0.Location = New System.Drawing.Point(8, 4)
		Me._optKana_0.Name = "_optKana_0"
		Me._optKana_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._optKana_0.Size = New System.Drawing.Size(43, 29)
		Me._optKana_0.TabIndex = 0
		Me._optKana_0.TabStop = True
		Me._optKana_0.Text = "全て"
		Me._optKana_0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
		Me._optKana_0.UseVisualStyleBackColor = False
		'
		'PanelClient
		'
		Me.PanelClient.Controls.Add(Me.grdShiwake)
		Me.PanelClient.Dock = System.Windows.Forms.DockStyle.Fill
		Me.PanelClient.Location = New System.Drawing.Point(0, 209)
		Me.PanelClient.Name = "PanelClient"
		Me.PanelClient.Padding = New System.Windows.Forms.Padding(8)
		Me.PanelClient.Size = New System.Drawing.Size(534, 265)
		Me.PanelClient.TabIndex = 37
		'
		'grdShiwake
		'
		Me.grdShiwake.AllowUserToAddRows = False
		Me.grdShiwake.AllowUserToDeleteRows = False
		Me.grdShiwake.AllowUserToResizeRows = False
		DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
		DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
		DataGridViewCellStyle1.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
		DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
		DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
		DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
		Me.grdShiwake.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
		Me.grdShiwake.ColumnHeadersHeight = 20
		Me.grdShiwake.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
		Me.grdShiwake.Dock = System.Windows.Forms.DockStyle.Fill
		Me.grdShiwake.Location = New System.Drawing.Point(8, 8)
		Me.grdShiwake.MultiSelect = False
		Me.grdShiwake.Name = "grdShiwake"
		Me.grdShiwake.ReadOnly = True
		Me.grdShiwake.RowHeadersVisible = False
		Me.grdShiwake.RowTemplate.Height = 21
		Me.grdShiwake.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
		Me.grdShiwake.Size = New System.Drawing.Size(518, 249)
		Me.grdShiwake.TabIndex = 34
		'
		'frmIpt_Shiwake_Ent
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(534, 550)
		Me.Controls.Add(Me.PanelClient)
		Me.Controls.Add(Me.PanelKana)
		Me.Controls.Add(Me.PanelBottom)
		Me.Controls.Add(Me.PanelTop)
		Me.Cursor = System.Windows.Forms.Cursors.Default
		Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
		Me.Location = New System.Drawing.Point(3, 22)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmIpt_Shiwake_Ent"
		Me.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "仕訳事例登録"
		Me.PanelTop.ResumeLayout(False)
		Me.Frame2.ResumeLayout(False)
		Me.Frame2.PerformLayout()
		Me.Frame3.ResumeLayout(False)
		Me.Frame1.ResumeLayout(False)
		Me.PanelBottom.ResumeLayout(False)
		Me.PanelKana.ResumeLayout(False)
		Me.PanelClient.ResumeLayout(False)
		CType(Me.grdShiwake, System.ComponentModel.ISupportInitialize).EndInit()
		Me.ResumeLayout(False)

	End Sub
	Private WithEvents PanelTop As System.Windows.Forms.Panel
    Private WithEvents Frame2 As System.Windows.Forms.GroupBox
    Private WithEvents comAddNew As System.Windows.Forms.Button
    Private WithEvents comCancel As System.Windows.Forms.Button
    Private WithEvents Frame3 As System.Windows.Forms.GroupBox
    Private WithEvents _optBusinessType_1 As System.Windows.Forms.RadioButton
    Private WithEvents _optBusinessType_0 As System.Windows.Forms.RadioButton
    Private WithEvents Frame1 As System.Windows.Forms.GroupBox
    Private WithEvents _optPriceEnt_0 As System.Windows.Forms.RadioButton
    Private WithEvents _optPriceEnt_1 As System.Windows.Forms.RadioButton
    Private WithEvents txtFurigana As System.Windows.Forms.TextBox
    Private WithEvents txtSetumei As System.Windows.Forms.TextBox
    Private WithEvents lblCode As System.Windows.Forms.Label
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents Label2 As System.Windows.Forms.Label
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents PanelBottom As System.Windows.Forms.Panel
    Private WithEvents PanelKana As System.Windows.Forms.Panel
    Private WithEvents _optKana_0 As System.Windows.Forms.RadioButton
    Private WithEvents PanelClient As System.Windows.Forms.Panel
    Private WithEvents grdShiwake As System.Windows.Forms.DataGridView
    Private WithEvents _optKana_10 As System.Windows.Forms.RadioButton
    Private WithEvents _optKana_9 As System.Windows.Forms.RadioButton
    Private WithEvents _optKana_8 As System.Windows.Forms.RadioButton
    Private WithEvents _optKana_7 As System.Windows.Forms.RadioButton
    Private WithEvents _optKana_6 As System.Windows.Forms.RadioButton
    Private WithEvents _optKana_5 As System.Windows.Forms.RadioButton
    Private WithEvents _optKana_4 As System.Windows.Forms.RadioButton
    Private WithEvents _optKana_3 As System.Windows.Forms.RadioButton
    Private WithEvents _optKana_2 As System.Windows.Forms.RadioButton
    Private WithEvents _optKana_1 As System.Windows.Forms.RadioButton
End Class
