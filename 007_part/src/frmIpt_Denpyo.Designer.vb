Partial Class frmIpt_Denpyo
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナーで必要です。"
    Private WithEvents _cmbTaxTypeA_1 As System.Windows.Forms.ComboBox
    Private WithEvents _cmbTaxTypeB_1 As System.Windows.Forms.ComboBox
    Private WithEvents _cmbTaxTypeA_2 As System.Windows.Forms.ComboBox
    Private WithEvents _cmbTaxTypeB_2 As System.Windows.Forms.ComboBox
    Private WithEvents _cmbTaxTypeA_3 As System.Windows.Forms.ComboBox
    Private WithEvents _cmbTaxTypeB_3 As System.Windows.Forms.ComboBox
    Private WithEvents _cmbTaxTypeA_4 As System.Windows.Forms.ComboBox
    Private WithEvents _cmbTaxTypeB_4 As System.Windows.Forms.ComboBox
    Private WithEvents Label8 As System.Windows.Forms.Label
    Private WithEvents lblMsgBord As System.Windows.Forms.Label
    Private WithEvents PanelTop As System.Windows.Forms.Panel
    Private WithEvents comMoveNext As System.Windows.Forms.Button
    Private WithEvents comMovePrevious As System.Windows.Forms.Button
    Private WithEvents comDelete As System.Windows.Forms.Button
    Private WithEvents comRowIns As System.Windows.Forms.Button
    Private WithEvents comRowDel As System.Windows.Forms.Button
    Private WithEvents comShiwakeEnt As System.Windows.Forms.Button
    Private WithEvents comDicEnter As System.Windows.Forms.Button
    Private WithEvents PanelBottom1 As System.Windows.Forms.Panel
    Private WithEvents comPaste As System.Windows.Forms.Button
    Private WithEvents comCopy As System.Windows.Forms.Button
    Private WithEvents comDicOpen As System.Windows.Forms.Button
    Private WithEvents comInputEx As System.Windows.Forms.Button
    Private WithEvents comKamokuSearch As System.Windows.Forms.Button
    Private WithEvents comCancel As System.Windows.Forms.Button
    Private WithEvents comEntry As System.Windows.Forms.Button
    Private WithEvents comAddNew As System.Windows.Forms.Button
    Private WithEvents comClose As System.Windows.Forms.Button
    Private WithEvents _lblFunction_7 As System.Windows.Forms.Label
    Private WithEvents _lblFunction_6 As System.Windows.Forms.Label
    Private WithEvents _lblFunction_5 As System.Windows.Forms.Label
    Private WithEvents _lblFunction_2 As System.Windows.Forms.Label
    Private WithEvents _lblFunction_0 As System.Windows.Forms.Label
    Private WithEvents _lblFunction_1 As System.Windows.Forms.Label
    Private WithEvents _lblFunction_3 As System.Windows.Forms.Label
    Private WithEvents _lblFunction_4 As System.Windows.Forms.Label
    Private WithEvents PanelBottom2 As System.Windows.Forms.Panel
    Private WithEvents PanelMeisai As System.Windows.Forms.Panel
    Private WithEvents PanelGokei As System.Windows.Forms.Panel
    Private WithEvents Line51 As System.Windows.Forms.Label
    Private WithEvents Frame2 As System.Windows.Forms.Panel
    Private WithEvents Line58 As System.Windows.Forms.Label
    Private WithEvents Line57 As System.Windows.Forms.Label
    Private WithEvents lblTotalC As System.Windows.Forms.Label
    Private WithEvents lblTotalD As System.Windows.Forms.Label
    Private WithEvents lblTotalPriceC As System.Windows.Forms.Label
    Private WithEvents Label9 As System.Windows.Forms.Label
    Private WithEvents Frame1 As System.Windows.Forms.Panel
    Private WithEvents Line52 As System.Windows.Forms.Label
    Private WithEvents lblTotalB As System.Windows.Forms.Label
    Private WithEvents lblTotalA As System.Windows.Forms.Label
    Private WithEvents lblTotalPriceA As System.Windows.Forms.Label
    Private WithEvents lblTotalPriceB As System.Windows.Forms.Label
    Private WithEvents Line2 As System.Windows.Forms.Label
    Private WithEvents LineDenpyoKubun As System.Windows.Forms.Label
    Private WithEvents LineDenpyoNo As System.Windows.Forms.Label
    Private WithEvents LineDenpyoDate As System.Windows.Forms.Label
    Private WithEvents PanelLine1 As System.Windows.Forms.Panel
    Private WithEvents Label3 As System.Windows.Forms.Label
    Private WithEvents Label1 As System.Windows.Forms.Label
    Private WithEvents cmbKeiriType As System.Windows.Forms.ComboBox
    Private WithEvents txtDay As System.Windows.Forms.TextBox
    Private WithEvents txtMonth As System.Windows.Forms.TextBox
    Private WithEvents txtYear As System.Windows.Forms.TextBox
#End Region
    ' Makes every control declared for this form, with a plain layout: the header (区分, 伝票No, 日付),
    ' the month buttons of 保守伝票入力, six entry rows (No, 借方 科目/名称/税区分/税率/金額, 貸方 the same,
    ' 摘要 under them) with the scroll bar, the totals and two rows of buttons. The rows and the month
    ' buttons are made in loops, because the code finds them by name with their number as suffix.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        Me.Name = "frmIpt_Denpyo"
        Me.Text = "伝票入力"
        Me.ClientSize = New System.Drawing.Size(840, 650)
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent

        Add(Of Panel)(Me, "PanelTop", 0, 0, 840, 56)
        Add(Of Label)(PanelTop, "lblMsgBord", 8, 8, 90, 40).TextAlign = ContentAlignment.MiddleCenter
        Add(Of Label)(PanelTop, "Label1", 104, 8, 200, 18, "経理区分")
        Add(Of ComboBox)(PanelTop, "cmbKeiriType", 104, 26, 200, 22).DropDownStyle = ComboBoxStyle.DropDownList
        Add(Of Label)(PanelTop, "Label3", 312, 8, 70, 18, "伝票No")
        Add(Of TextBox)(PanelTop, "txtNumber", 312, 26, 70, 22).TextAlign = HorizontalAlignment.Right
        Add(Of Label)(PanelTop, "LineDenpyoDate", 390, 8, 170, 18, "伝票日付")
        Add(Of TextBox)(PanelTop, "txtYear", 390, 26, 48, 22)
        Add(Of Label)(PanelTop, "Label4", 438, 30, 18, 18, "年")
        Add(Of TextBox)(PanelTop, "txtMonth", 456, 26, 30, 22)
        Add(Of Label)(PanelTop, "Label5", 486, 30, 18, 18, "月")
        Add(Of TextBox)(PanelTop, "txtDay", 504, 26, 30, 22)
        Add(Of Label)(PanelTop, "Label6", 534, 30, 18, 18, "日")
        Add(Of Label)(PanelTop, "LabelUseAccount", 570, 28, 260, 18, "他のコンピュータで使用中 (読み取り専用)").ForeColor = Color.Red
        LabelUseAccount.Visible = False
        Add(Of Label)(PanelTop, "Label8", 570, 8, 260, 18)
        Add(Of Label)(PanelTop, "LineDenpyoKubun", 104, 50, 200, 1).BackColor = LineColor
        Add(Of Label)(PanelTop, "LineDenpyoNo", 312, 50, 70, 1).BackColor = LineColor
        Add(Of Label)(PanelTop, "Line2", 390, 50, 170, 1).BackColor = LineColor

        Add(Of Panel)(Me, "PanelButtonMonth", 0, 56, 840, 28)
        For m As Integer = 1 To 12
            With Add(Of RadioButton)(PanelButtonMonth, "_comSelectMonth_" & m, 8 + ((m + 8) Mod 12) * 64, 2, 62, 24, m & "月")
                .Appearance = Appearance.Button
                .TextAlign = ContentAlignment.MiddleCenter
            End With
        Next

        Add(Of Panel)(Me, "framDenpyou", 0, 86, 840, 370)
        Add(Of Panel)(framDenpyou, "PanelLine1", 0, 0, 812, 20)
        Add(Of Label)(PanelLine1, "lblCode", 2, 2, 30, 16)
        Add(Of Label)(PanelLine1, "lblA", 34, 2, 380, 16, "借方").TextAlign = ContentAlignment.MiddleCenter
        Add(Of Label)(PanelLine1, "lblB", 424, 2, 380, 16, "貸方").TextAlign = ContentAlignment.MiddleCenter
        Add(Of Panel)(framDenpyou, "PanelLine2", 0, 20, 812, 44)
        Add(Of Panel)(PanelLine2, "Panel2_0", 0, 0, 812, 44)
        Add(Of Panel)(Panel2_0, "PanelLine2_1", 0, 0, 32, 44)
        Add(Of Label)(PanelLine2_1, "_lblNumber_Title", 2, 14, 28, 16, "No")
        Add(Of Panel)(Panel2_0, "PanelLine2_2", 32, 0, 780, 22)
        Add(Of Panel)(Panel2_0, "PanelLine2_3", 32, 22, 2, 22)
        Add(Of Panel)(Panel2_0, "PanelLine2_4", 32, 22, 780, 22)
        Add(Of Label)(PanelLine2_4, "lblOutLine", 2, 4, 60, 16, "摘要")
        For Each side As String In {"A", "B"}
            Dim x As Integer = If(side = "A", 2, 392)
            Add(Of Label)(PanelLine2_2, "lblCode" & side, x, 4, 56, 16, "科目")
            Add(Of Label)(PanelLine2_2, "lblKamokuName" & side, x + 58, 4, 150, 16, "科目名")
            Add(Of Label)(PanelLine2_2, "lblTaxType" & side, x + 210, 4, 40, 16, "税区分")
            Add(Of Label)(PanelLine2_2, "_lblTax" & side & "_5", x + 252, 4, 30, 16, "税率")
            Add(Of Label)(PanelLine2_2, "lblTaxPrice" & side, x + 284, 4, 100, 16, "金額")
            Add(Of Label)(PanelLine2_3, "lblPrice" & side, 0, 0, 0, 0)
        Next
        PanelLine2_1.BringToFront()

        For i As Integer = 0 To 5
            Dim p As Panel = Add(Of Panel)(framDenpyou, "panelMeisaiLine_" & i, 0, 64 + i * 50, 812, 50)
            ' Tab order (the Enter key goes on by it): code A, amount A, code B, amount B, 摘要.
            Add(Of Label)(p, "_lblNumber_" & i, 2, 4, 30, 20).TextAlign = ContentAlignment.MiddleRight
            For Each side As String In {"A", "B"}
                Dim x As Integer = If(side = "A", 34, 424)
                Add(Of TextBox)(p, "_txtKanjyoCode" & side & "_" & i, x, 2, 56, 22)
                Add(Of TextBox)(p, "_txtMoney" & side & "_" & i, x + 284, 2, 100, 22).TextAlign = HorizontalAlignment.Right
            Next
            Add(Of TextBox)(p, "_txtOutLine_" & i, 34, 26, 774, 22)
            For Each side As String In {"A", "B"}
                Dim x As Integer = If(side = "A", 34, 424)
                Add(Of Label)(p, "_lblKanjyoName" & side & "_" & i, x + 58, 4, 150, 20)
                Add(Of TextBox)(p, "_txtTaxType" & side & "_" & i, x + 210, 2, 40, 22)
                Add(Of ComboBox)(p, "_cmbTaxType" & side & "_" & i, x + 210, 2, 220, 22).DropDownStyle = ComboBoxStyle.DropDownList
                Add(Of TextBox)(p, "_txtTariff" & side & "_" & i, x + 252, 2, 30, 22)
            Next
        Next
        Add(Of Panel)(framDenpyou, "PanelMeisai", 0, 64, 0, 0)
        With Add(Of VScrollBar)(framDenpyou, "VScroll1", 814, 64, 20, 300)
            .LargeChange = DISP_MEISAI_LINE
        End With

        Add(Of Panel)(Me, "PanelGokei", 0, 458, 840, 48)
        Add(Of Label)(PanelGokei, "Line51", 0, 0, 840, 1).BackColor = LineColor
        Add(Of Panel)(PanelGokei, "Frame2", 4, 4, 410, 40)
        Add(Of Label)(Frame2, "Line57", 0, 0, 410, 1).BackColor = LineColor
        Add(Of Label)(Frame2, "Label9", 4, 12, 60, 18, "収支合計")
        Add(Of Label)(Frame2, "lblTotalPriceC", 64, 12, 0, 0)
        Add(Of Label)(Frame2, "lblC", 66, 12, 36, 18, "借方")
        Add(Of Label)(Frame2, "lblTotalC", 102, 10, 110, 22, "0")
        Add(Of Label)(Frame2, "lblD", 220, 12, 36, 18, "貸方")
        Add(Of Label)(Frame2, "lblTotalD", 256, 10, 110, 22, "0")
        Add(Of Label)(Frame2, "Line58", 0, 39, 410, 1).BackColor = LineColor
        Add(Of Panel)(PanelGokei, "Frame1", 424, 4, 410, 40)
        Add(Of Label)(Frame1, "Line52", 0, 0, 410, 1).BackColor = LineColor
        Add(Of Label)(Frame1, "lblTotalPriceA", 4, 12, 60, 18, "借方合計")
        Add(Of Label)(Frame1, "lblTotalA", 66, 10, 120, 22, "0")
        Add(Of Label)(Frame1, "lblTotalPriceB", 200, 12, 60, 18, "貸方合計")
        Add(Of Label)(Frame1, "lblTotalB", 262, 10, 120, 22, "0")
        For Each t As Label In {lblTotalA, lblTotalB, lblTotalC, lblTotalD}
            t.TextAlign = ContentAlignment.MiddleRight
            t.BorderStyle = BorderStyle.FixedSingle
        Next

        Add(Of Panel)(Me, "PanelBottom1", 0, 508, 840, 56)
        Dim keys() As String = {"ESC", "F6", "F7", "F8", "F9", "F10", "F11", "F12"}
        Dim row1() As String = {"comCancel|取消", "comAddNew|新規", "comPaste|貼付", "comCopy|複写", "comInputEx|仕訳事例", "comDicEnter|辞書登録", "comKamokuSearch|科目検索", "comEntry|登録"}
        For b As Integer = 0 To 7
            Add(Of Label)(PanelBottom1, "_lblFunction_" & b, 8 + b * 104, 2, 100, 14, keys(b)).TextAlign = ContentAlignment.MiddleCenter
            Add(Of Button)(PanelBottom1, row1(b).Split("|"c)(0), 8 + b * 104, 18, 100, 32, row1(b).Split("|"c)(1))
        Next
        Add(Of Panel)(Me, "PanelBottom2", 0, 566, 840, 44)
        Dim row2() As String = {"comMovePrevious|前伝票", "comMoveNext|次伝票", "comDelete|伝票削除", "comRowIns|行挿入", "comRowDel|行削除", "comShiwakeEnt|仕訳事例登録", "comDicOpen|摘要辞書", "comClose|閉じる"}
        For b As Integer = 0 To 7
            Add(Of Button)(PanelBottom2, row2(b).Split("|"c)(0), 8 + b * 104, 6, 100, 32, row2(b).Split("|"c)(1))
        Next
        Add(Of Splitter)(Me, "Splitter1", 0, 0, 0, 0).Visible = False

        Me.ResumeLayout(False)
    End Sub

    ' Creates one control, puts it in its parent in tab order and binds it to the WithEvents member
    ' of the same name, so that the Handles clauses of that member receive its events.
    Private Function Add(Of T As {Control, New})(ByVal Parent As Control, ByVal Name As String, ByVal X As Integer, ByVal Y As Integer, ByVal W As Integer, ByVal H As Integer, Optional ByVal Text As String = "") As T
        Dim c As New T
        c.Name = Name
        c.Bounds = New Rectangle(X, Y, W, H)
        c.Text = Text
        c.TabIndex = Parent.Controls.Count
        Parent.Controls.Add(c)
        Me.GetType().GetProperty(Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.NonPublic).SetValue(Me, c, Nothing)
        Return c
    End Function
End Class
