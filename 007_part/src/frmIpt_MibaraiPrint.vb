' Windows form that runs several printing jobs through one 社福財務.MibaraiPrint instance held in
' _mibPrintClass. Load builds that instance through IniMibaraiPrint and passes it the form, the
' progress label and bar, three radio buttons and date text boxes. Each button click calls one
' print method on it inside a wait-cursor and progress wrapper. Every handler relies on Load
' having set the shared instance first.
Partial Public Class frmIpt_MibaraiPrint
    Private _mibPrintClass As 社福財務.MibaraiPrint

    Private Sub frmIpt_MibaraiPrint_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strKeiriKubun As String

        ' The name is looked up before the print class is built, and only its emptiness is used
        ' afterwards.
        strKeiriKubun = GetKeiriName(MibaraiKeiriKubun)

        'クラスの初期設定
        Call IniMibaraiPrint()

        lblNowCalcu.Visible = False
        ProgressBar1.Visible = False

        ' A non-empty name turns the buttons on and an empty string turns them off; both paths go
        ' through EnableButton.
        If strKeiriKubun <> "" Then
            Call EnableButton(True)
        Else
            Call EnableButton(False)
        End If
    End Sub

    Private Sub comClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comClose.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub EnableButton(ByVal value As Boolean)


    End Sub

    Private Sub ButtonShiharaiSyoko_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonShiharaiSyoko.Click

        Me.Cursor = Cursors.WaitCursor
        lblNowCalcu.Visible = True
        ProgressBar1.Visible = True

        ' Finally restores the cursor and hides the bar even when the print call throws, and the
        ' exception still reaches the caller.
        Try

            _mibPrintClass.ShiharaiShokoPrint()

        Finally

            lblNowCalcu.Text = ""
            ProgressBar1.Visible = False

            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub ButtonGyosya_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGyosya.Click

        Me.Cursor = Cursors.WaitCursor
        lblNowCalcu.Visible = True
        ProgressBar1.Visible = True

        Try

            _mibPrintClass.GyoshaPrint()

        Finally

            lblNowCalcu.Text = ""
            ProgressBar1.Visible = False

            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub ButtonKamoku_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonKamoku.Click

        Me.Cursor = Cursors.WaitCursor
        lblNowCalcu.Visible = True
        ProgressBar1.Visible = True

        Try

            _mibPrintClass.KamokuPrint()

        Finally

            lblNowCalcu.Text = ""
            ProgressBar1.Visible = False

            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub ButtonGyosyaVotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonGyosyaVotes.Click

        Me.Cursor = Cursors.WaitCursor
        lblNowCalcu.Visible = True
        ProgressBar1.Visible = True
        ' Zeroing the bar and pumping pending messages lets the wait cursor and empty bar paint
        ' before the blocking print call starts.
        ProgressBar1.Value = 0
        Application.DoEvents()

        Try

            _mibPrintClass.GyoshaCrossPrint()

        Finally

            lblNowCalcu.Text = ""
            ProgressBar1.Visible = False

            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub ButtonKamokuVotes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonKamokuVotes.Click

        Me.Cursor = Cursors.WaitCursor
        lblNowCalcu.Visible = True
        ProgressBar1.Visible = True
        ' Same reset and repaint step as the other two handlers in this group.
        ProgressBar1.Value = 0
        Application.DoEvents()

        Try

            _mibPrintClass.KamokuCrossPrint()

        Finally

            lblNowCalcu.Text = ""
            ProgressBar1.Visible = False

            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub ButtonDenpyoSakusei_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonDenpyoSakusei.Click

        Me.Cursor = Cursors.WaitCursor
        lblNowCalcu.Visible = True
        ProgressBar1.Visible = True
        ProgressBar1.Value = 0
        Application.DoEvents()

        Try

            _mibPrintClass.PrintMibaraiDenpyo()

        Finally

            lblNowCalcu.Text = ""
            ProgressBar1.Visible = False

            Me.Cursor = Cursors.Default
        End Try

    End Sub

    Private Sub IniMibaraiPrint()
        ' These text boxes are never added to the form; they only carry today's date to the print
        ' class.
        Dim weYear As New TextBox
        Dim weMonth As New TextBox
        Dim weDay As New TextBox

        ' ToString adds no padding, so month 3 is passed as "3" and not "03".
        weYear.Text = Today.Year.ToString
        weMonth.Text = Today.Month.ToString
        weDay.Text = Today.Day.ToString

        _mibPrintClass = New 社福財務.MibaraiPrint
        _mibPrintClass.FormThis = Me
        _mibPrintClass.TxtYear = weYear
        _mibPrintClass.TxtMonth = weMonth
        _mibPrintClass.TxtDay = weDay
        ' The form's own label and bar are handed over so the print class can report progress on
        ' the controls the handlers show and hide.
        _mibPrintClass.LblNowCalcu = lblNowCalcu
        _mibPrintClass.ProgressBar1 = ProgressBar1
        ' RadioButton1, 2 and 3 are mapped to the A4, A3 and auto properties in that order.
        _mibPrintClass.RbA4 = RadioButton1
        _mibPrintClass.RbA3 = RadioButton2
        _mibPrintClass.RbAuto = RadioButton3

    End Sub

End Class
