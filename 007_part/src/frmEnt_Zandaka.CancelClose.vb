' Handles the Cancel and Close buttons of a balance-entry form whose rows are listed in
' gridZandaka. Cancel returns the form to browse mode. It does this by putting focus back on the
' grid and running the grid's selection handler before calling EditMode(False). Close reads
' ReCalculationFlag first. When balances have changed, it asks the user before the form may close,
' and it chooses the hint text from the optKamokuBS option.
Partial Class frmEnt_Zandaka
    Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナで生成されたコード "
    Private WithEvents ImageList1 As System.Windows.Forms.ImageList
    Private WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Private WithEvents lblMsg As System.Windows.Forms.Label
    Private WithEvents chkZeroPrint As System.Windows.Forms.CheckBox
    Private WithEvents comClose As System.Windows.Forms.Button
    Private WithEvents comPrint As System.Windows.Forms.Button
    Private WithEvents comReView As System.Windows.Forms.Button
    ''' <summary>
    ''' Grid of balances; Cancel hands focus back to it and replays its selection handler.
    ''' </summary>
    Private WithEvents gridZandaka As System.Windows.Forms.DataGridView
    Private WithEvents Frame2 As System.Windows.Forms.Panel
    ''' <summary>
    ''' The Close prompt adds a different hint depending on whether this option is checked.
    ''' </summary>
    Private WithEvents optKamokuBS As System.Windows.Forms.RadioButton
    Private WithEvents optKamokuCF As System.Windows.Forms.RadioButton
    Private WithEvents optKamokuPL As System.Windows.Forms.RadioButton
    Private WithEvents Image1 As System.Windows.Forms.PictureBox
    Private WithEvents lblMsg1 As System.Windows.Forms.Label
    Private WithEvents Frame3 As System.Windows.Forms.GroupBox
    Private WithEvents comSearch As System.Windows.Forms.Button
    Private WithEvents txtSearch As System.Windows.Forms.TextBox
    Private WithEvents Label5 As System.Windows.Forms.Label
    Private WithEvents comAddNew As System.Windows.Forms.Button
    Private WithEvents comCancel As System.Windows.Forms.Button
    Private WithEvents Label7 As System.Windows.Forms.Label
    Private WithEvents Label6 As System.Windows.Forms.Label
    Private WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Private WithEvents txtTax97 As System.Windows.Forms.TextBox
    Private WithEvents lblTax97 As System.Windows.Forms.Label
    Private WithEvents txtTax98 As System.Windows.Forms.TextBox
    Private WithEvents lblTax98 As System.Windows.Forms.Label
    Private WithEvents txtTax99 As System.Windows.Forms.TextBox
    Private WithEvents lblTax99 As System.Windows.Forms.Label
    Private WithEvents txtTopZandaka As System.Windows.Forms.TextBox
    Private WithEvents lblKoteiCode As System.Windows.Forms.Label
    Private WithEvents lblCodeView As System.Windows.Forms.Label
    Private WithEvents lblCode As System.Windows.Forms.Label
    Private WithEvents lblKamokuView As System.Windows.Forms.Label
    Private WithEvents lblTopZandaka As System.Windows.Forms.Label
    Private WithEvents lblKamoku As System.Windows.Forms.Label
    Private WithEvents PanelBottom As System.Windows.Forms.Panel
    Private WithEvents Panel3 As System.Windows.Forms.Panel
    Private WithEvents lblTitle As System.Windows.Forms.Label
#End Region
#Region "コマンドボタン"

    '取消ボタンをクリック
    Private Sub comCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comCancel.Click

        '一覧表側にフォーカスをセット
        gridZandaka.Focus()
        ' Calling the selection handler by hand repeats what it does for the current row, as if
        ' the selection had just changed, so the user need not click the grid.
        Call gridZandaka_SelectionChanged(gridZandaka, New System.EventArgs())

        '閲覧モードに設定する
        Call EditMode(False)
        ' This is set after EditMode(False), so the button ends up hidden whatever EditMode does
        ' to it.
        btnAutoSum.Visible = False
    End Sub
    '閉じるボタンをクリック
    Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
        Dim ret As System.Windows.Forms.DialogResult
        ' Both branches below assign msg before it is shown, so the empty start value never
        ' reaches the dialog.
        Dim msg As String = ""

        '残高が変更されているか？
        If ReCalculationFlag = True Then
            '再計算の和写を確認するメッセージを表示(Yes or No)
            If optKamokuBS.Checked = False Then
                ' Used when the BS option is not selected: the user is asked to select the opening
                ' balance first and then press recalculate.
                msg = "期首残高を選択して再計算ボタンをクリックしてください。"
            Else
                msg = "再計算ボタンをクリックしてください。"
            End If
            ' The question and the hint appear on two lines, and the caption reuses the form's
            ' title.
            ret = MessageBox.Show(Me, _
                                  "残高が変更されています。再計算しますか？" + ControlChars.CrLf + msg, Me.Text, _
                                  System.Windows.Forms.MessageBoxButtons.YesNo, _
                                  System.Windows.Forms.MessageBoxIcon.Question)

            ' Lets queued window messages run after the dialog closes and before the form acts on
            ' the answer.
            Application.DoEvents()
            ' No means skip recalculation and close. Yes keeps the form open so the user can
            ' recalculate.
            If ret = Windows.Forms.DialogResult.No Then
                '画面を閉じる
                Me.Close()
            Else
                ' Only ReCalcFlag is cleared here; ReCalculationFlag, which is tested above, is
                ' left unchanged.
                ReCalcFlag = False
            End If
        Else
            '画面を閉じる
            Me.Close()
        End If
    End Sub
#End Region
End Class
