Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Friend Class frmMon_Tax
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナで生成されたコード "
	<System.Diagnostics.DebuggerNonUserCode()> Public Sub New()
		MyBase.New()
		'この呼び出しは Windows フォーム デザイナで必要です。
		InitializeComponent()
	End Sub
	'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
		' Managed components are released only on an explicit Dispose call (Disposing True); a
		' finalizer pass skips them and goes straight to the base class.
		If Disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(Disposing)
	End Sub
	'Windows フォーム デザイナで必要です。
	Private components As System.ComponentModel.IContainer
	Private WithEvents comClose As System.Windows.Forms.Button
    Private WithEvents Picture1 As System.Windows.Forms.Panel
    Private WithEvents cmbShisyutu As System.Windows.Forms.Button
    Private WithEvents comSyunyu As System.Windows.Forms.Button
    Private WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Private WithEvents lblNowCalcu As System.Windows.Forms.Label
    ''' <summary>
    ''' LabelArray and ButtonArray are VB6 compatibility control arrays that register with the
    ''' components container, so Dispose releases them with it.
    ''' </summary>
    Private WithEvents UpDown1 As Microsoft.VisualBasic.Compatibility.VB6.LabelArray
    ''' <summary>
    ''' Groups comSyunyu at index 0 and cmbShisyutu at index 1, while cmbUtiwake is left out of the
    ''' array.
    ''' </summary>
    Private WithEvents comPrint As Microsoft.VisualBasic.Compatibility.VB6.ButtonArray
    Friend WithEvents pnlProgressBar As System.Windows.Forms.Panel
    Friend WithEvents pnlMain As System.Windows.Forms.Panel
    Friend WithEvents pnlButton As System.Windows.Forms.Panel
    Private WithEvents cmbUtiwake As System.Windows.Forms.Button
    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMon_Tax))
        Me.Picture1 = New System.Windows.Forms.Panel
        Me.comClose = New System.Windows.Forms.Button
        Me.cmbShisyutu = New System.Windows.Forms.Button
        Me.comSyunyu = New System.Windows.Forms.Button
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lblNowCalcu = New System.Windows.Forms.Label
        Me.UpDown1 = New Microsoft.VisualBasic.Compatibility.VB6.LabelArray(Me.components)
        Me.comPrint = New Microsoft.VisualBasic.Compatibility.VB6.ButtonArray(Me.components)
        Me.pnlProgressBar = New System.Windows.Forms.Panel
        Me.pnlMain = New System.Windows.Forms.Panel
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbMonth = New System.Windows.Forms.ComboBox
        Me.cmbUtiwake = New System.Windows.Forms.Button
        Me.pnlButton = New System.Windows.Forms.Panel
        Me.Picture1.SuspendLayout()
        CType(Me.UpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.comPrint, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlProgressBar.SuspendLayout()
        Me.pnlMain.SuspendLayout()
        Me.pnlButton.SuspendLayout()
        Me.SuspendLayout()
        '
        'Picture1
        '
        Me.Picture1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Picture1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Picture1.Controls.Add(Me.comClose)
        Me.Picture1.Cursor = System.Windows.Forms.Cursors.Default
        Me.Picture1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Picture1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Picture1.Location = New System.Drawing.Point(0, 0)
        Me.Picture1.Name = "Picture1"
        Me.Picture1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Picture1.Size = New System.Drawing.Size(422, 60)
        Me.Picture1.TabIndex = 5
        Me.Picture1.TabStop = True
        '
        'comClose
        '
        Me.comClose.BackColor = System.Drawing.SystemColors.Control
        Me.comClose.Cursor = System.Windows.Forms.Cursors.Default
        Me.comClose.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comClose.Image = CType(resources.GetObject("comClose.Image"), System.Drawing.Image)
        Me.comClose.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.comClose.Location = New System.Drawing.Point(278, 6)
        Me.comClose.Name = "comClose"
        Me.comClose.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comClose.Size = New System.Drawing.Size(106, 46)
        Me.comClose.TabIndex = 6
        Me.comClose.TabStop = False
        Me.comClose.Text = "閉じる"
        Me.comClose.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.comClose.UseVisualStyleBackColor = False
        '
        'cmbShisyutu
        '
        Me.cmbShisyutu.BackColor = System.Drawing.SystemColors.Control
        Me.cmbShisyutu.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbShisyutu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comPrint.SetIndex(Me.cmbShisyutu, CType(1, Short))
        Me.cmbShisyutu.Location = New System.Drawing.Point(150, 63)
        Me.cmbShisyutu.Name = "cmbShisyutu"
        Me.cmbShisyutu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbShisyutu.Size = New System.Drawing.Size(120, 36)
        Me.cmbShisyutu.TabIndex = 3
        Me.cmbShisyutu.TabStop = False
        Me.cmbShisyutu.Text = "支出分類表"
        Me.cmbShisyutu.UseVisualStyleBackColor = False
        '
        'comSyunyu
        '
        Me.comSyunyu.BackColor = System.Drawing.SystemColors.Control
        Me.comSyunyu.Cursor = System.Windows.Forms.Cursors.Default
        Me.comSyunyu.ForeColor = System.Drawing.SystemColors.ControlText
        Me.comPrint.SetIndex(Me.comSyunyu, CType(0, Short))
        Me.comSyunyu.Location = New System.Drawing.Point(14, 63)
        Me.comSyunyu.Name = "comSyunyu"
        Me.comSyunyu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.comSyunyu.Size = New System.Drawing.Size(120, 36)
        Me.comSyunyu.TabIndex = 2
        Me.comSyunyu.TabStop = False
        Me.comSyunyu.Text = "収入分類表"
        Me.comSyunyu.UseVisualStyleBackColor = False
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Dock = System.Windows.Forms.DockStyle.Right
        Me.ProgressBar1.Location = New System.Drawing.Point(248, 0)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(170, 18)
        Me.ProgressBar1.TabIndex = 7
        '
        'lblNowCalcu
        '
        Me.lblNowCalcu.BackColor = System.Drawing.SystemColors.Control
        Me.lblNowCalcu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblNowCalcu.Cursor = System.Windows.Forms.Cursors.Default
        Me.lblNowCalcu.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblNowCalcu.ForeColor = System.Drawing.Color.Firebrick
        Me.lblNowCalcu.Location = New System.Drawing.Point(0, 0)
        Me.lblNowCalcu.Name = "lblNowCalcu"
        Me.lblNowCalcu.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.lblNowCalcu.Size = New System.Drawing.Size(248, 18)
        Me.lblNowCalcu.TabIndex = 10
        Me.lblNowCalcu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlProgressBar
        '
        Me.pnlProgressBar.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.pnlProgressBar.Controls.Add(Me.lblNowCalcu)
        Me.pnlProgressBar.Controls.Add(Me.ProgressBar1)
        Me.pnlProgressBar.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlProgressBar.Location = New System.Drawing.Point(0, 194)
        Me.pnlProgressBar.Name = "pnlProgressBar"
        Me.pnlProgressBar.Size = New System.Drawing.Size(422, 22)
        Me.pnlProgressBar.TabIndex = 14
        '
        'pnlMain
        '
        Me.pnlMain.BackColor = System.Drawing.Color.Beige
        Me.pnlMain.Controls.Add(Me.Label2)
        Me.pnlMain.Controls.Add(Me.Label1)
        Me.pnlMain.Controls.Add(Me.cmbMonth)
        Me.pnlMain.Controls.Add(Me.cmbUtiwake)
        Me.pnlMain.Controls.Add(Me.cmbShisyutu)
        Me.pnlMain.Controls.Add(Me.comSyunyu)
        Me.pnlMain.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlMain.Location = New System.Drawing.Point(0, 0)
        Me.pnlMain.Name = "pnlMain"
        Me.pnlMain.Size = New System.Drawing.Size(422, 136)
        Me.pnlMain.TabIndex = 15
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.ForeColor = System.Drawing.Color.DodgerBlue
        Me.Label2.Location = New System.Drawing.Point(18, 111)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(124, 13)
        Me.Label2.TabIndex = 18
        Me.Label2.Text = "A3用紙で印刷します。"
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Blue
        Me.Label1.Location = New System.Drawing.Point(14, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 21)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "処理年月"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbMonth
        '
        Me.cmbMonth.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMonth.FormattingEnabled = True
        Me.cmbMonth.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cmbMonth.Location = New System.Drawing.Point(80, 24)
        Me.cmbMonth.MaxLength = 2
        Me.cmbMonth.Name = "cmbMonth"
        Me.cmbMonth.Size = New System.Drawing.Size(119, 21)
        Me.cmbMonth.TabIndex = 16
        '
        'cmbUtiwake
        '
        Me.cmbUtiwake.BackColor = System.Drawing.SystemColors.Control
        Me.cmbUtiwake.Cursor = System.Windows.Forms.Cursors.Default
        Me.cmbUtiwake.ForeColor = System.Drawing.SystemColors.ControlText
        Me.cmbUtiwake.Location = New System.Drawing.Point(285, 63)
        Me.cmbUtiwake.Name = "cmbUtiwake"
        Me.cmbUtiwake.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.cmbUtiwake.Size = New System.Drawing.Size(120, 36)
        Me.cmbUtiwake.TabIndex = 4
        Me.cmbUtiwake.TabStop = False
        Me.cmbUtiwake.Text = "課税収入内訳"
        Me.cmbUtiwake.UseVisualStyleBackColor = False
        '
        'pnlButton
        '
        Me.pnlButton.Controls.Add(Me.Picture1)
        Me.pnlButton.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlButton.Location = New System.Drawing.Point(0, 134)
        Me.pnlButton.Name = "pnlButton"
        Me.pnlButton.Size = New System.Drawing.Size(422, 60)
        Me.pnlButton.TabIndex = 16
        '
        'frmMon_Tax
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(422, 216)
        Me.Controls.Add(Me.pnlButton)
        Me.Controls.Add(Me.pnlMain)
        Me.Controls.Add(Me.pnlProgressBar)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Font = New System.Drawing.Font("MS UI Gothic", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Location = New System.Drawing.Point(3, 22)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmMon_Tax"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "消費税分類表"
        Me.Picture1.ResumeLayout(False)
        CType(Me.UpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.comPrint, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlProgressBar.ResumeLayout(False)
        Me.pnlMain.ResumeLayout(False)
        Me.pnlMain.PerformLayout()
        Me.pnlButton.ResumeLayout(False)
        Me.ResumeLayout(False)

End Sub
#End Region 
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbMonth As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label

    ''' <summary>
    ''' Set True in comPrint_Click only when the chosen month equals OperateYear and OperateMonth,
    ''' and cleared at the start of every click.
    ''' </summary>
    Dim NowMonthFlage As Boolean
    Dim yyyymm As Integer

    '閉じるボタン処理
    Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
        Me.Close()
    End Sub

    '
    ' フォーム Load イベント処理
    '
    Private Sub frmMon_Tax_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' These Tag values select the report in comPrint_Click and must stay 0, 1 and 2 to match
        ' its Select Case; the comPrint indexes are not what is read.
        Me.comSyunyu.Tag = 0
        Me.cmbShisyutu.Tag = 1
        Me.cmbUtiwake.Tag = 2

        ' The title becomes the designer text, " - ", then whatever GetKeiriName returns.
        Me.Text = Me.Text & " - " & GetKeiriName()

        ' 前年繰越金額用
        cmbMonth.TabStop = False
        cmbMonth.DropDownStyle = ComboBoxStyle.DropDownList
        ' With OwnerDrawFixed, WinForms does not paint the item text itself and leaves each item
        ' to a DrawItem handler.
        cmbMonth.DrawMode = System.Windows.Forms.DrawMode.OwnerDrawFixed


        ' ClassComboMonth.SetCmbMonth fills the month list, and the check below guards against it
        ' adding nothing.
        ClassComboMonth.SetCmbMonth(Me.cmbMonth)

        If Me.cmbMonth.Items.Count > 0 Then
            ' Lets the list show every month without a scroll bar.
            Me.cmbMonth.MaxDropDownItems = Me.cmbMonth.Items.Count
            ' The first entry is preselected, so a report button pressed right away already has a
            ' month to work from.
            Me.cmbMonth.SelectedIndex = 0
        End If

        ' フォーム設定
        TargetForm = Me

        '連打防止フラグクリア
        TargetForm = Nothing
        ' Progress is hidden until a report is started.
        Me.lblNowCalcu.Visible = False
        Me.ProgressBar1.Visible = False

    End Sub

    ''' <summary>
    ''' Works on the character code so that a rejected key can be written back as Chr(0) and flagged
    ''' as handled in the same pass.
    ''' </summary>
    Private Sub UpDownYear_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)

        ' Enter moves focus to the next control and is then dropped as a keystroke.
        If KeyAscii = 13 Then
            ' SendKeys posts a Tab keystroke, which moves focus along the form's tab order as if
            ' the user had pressed Tab.
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        End If

        ' Only digits 0-9, backspace (8) and '.' (46) get through; everything else becomes 0.
        If Not ((KeyAscii >= 48 And KeyAscii <= 57) Or KeyAscii = 8 Or KeyAscii = 46) Then
            KeyAscii = 0
        End If

        e.KeyChar = Chr(KeyAscii)

        ' A zeroed key is marked handled so nothing reaches the control.
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Applies the same digit, backspace and period filter as UpDownYear_KeyPress, so the two
    ''' should be changed together.
    ''' </summary>
    Private Sub UpDownMonth_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        End If

        If Not ((KeyAscii >= 48 And KeyAscii <= 57) Or KeyAscii = 8 Or KeyAscii = 46) Then
            KeyAscii = 0
        End If

        e.KeyChar = Chr(KeyAscii)

        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    '
    ' 各集計分類表の印刷
    '
    Private Sub comPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbShisyutu.Click, comSyunyu.Click, cmbUtiwake.Click
        ' Handles all three report buttons, reading the button's Tag to choose the report and
        ' CheckMonth's yyyymm to choose the period.
        Dim Index As Integer
        Dim YearMonth As Integer
        Dim senderButton As System.Windows.Forms.Button

        senderButton = CType(sender, System.Windows.Forms.Button)
        ' If a Tag were Nothing, CInt would return 0 and the income report would print. A Tag
        ' outside 0 to 2 matches no Case, so nothing prints.
        Index = CInt(senderButton.Tag)

        ' Reset on every click so a match from an earlier click does not carry over.
        NowMonthFlage = False

        ' The value is treated as yyyymm in everything that follows.
        YearMonth = CheckMonth()
        ' YearMonth is yyyymm, so 202404 splits into year 2024 and month 4. With months 1 to 12
        ' the fraction after dividing by 100 stays below .5, so CInt never rounds the year up.
        If CInt(YearMonth / 100) = OperateYear.ToString() And (YearMonth Mod 100) = OperateMonth.ToString() Then
            ' For example, 202404 matches when OperateYear is 2024 and OperateMonth is 4. Option
            ' Strict Off lets each Integer be compared with the ToString text, which VB turns back
            ' into a number for the comparison.
            NowMonthFlage = True
        End If

        ' Cursor.Current holds only while the UI thread is busy, which covers the synchronous
        ' SetPrint calls below.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor

        ' The reports build on the UI thread, so the progress bar is shown first and hidden once
        ' printing returns.
        lblNowCalcu.Visible = True                              '進捗バー
        ProgressBar1.Visible = True

        ' Income summary and the taxable-income breakdown share SetPrint_1, which receives Index
        ' to tell them apart.
        Select Case Index
            ' Cases 0 and 2 both go to SetPrint_1, and Index is what makes them produce different
            ' reports.
            Case 0  '収入：消費税集計表[収入]
                SetPrint_1(Index, YearMonth)

            Case 1  '支出：消費税整理表[支出]
                ' The expense report uses its own routine, SetPrint_2, but takes the same Index
                ' and YearMonth arguments.
                SetPrint_2(Index, YearMonth)

            Case 2  '課税収入内訳
                SetPrint_1(Index, YearMonth)
        End Select

        lblNowCalcu.Visible = False                             '進捗バー
        ProgressBar1.Visible = False

        ' The cursor and progress controls are restored here only after the Select Case has
        ' returned.
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default

    End Sub

End Class
