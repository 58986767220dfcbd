''' <summary>
''' 銀行の編集（frmEnt_Bank の「銀行の編集」から開く）。銀行番号を入れて 銀行名変更 frmEnt_Bank_Name へ進む。
''' frmEnt_Bank_Name はここの txtBankNum の銀行番号を読む。
''' </summary>
Partial Friend Class frmEnt_BankSub

    Private Sub frmEnt_BankSub_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = Me.Text & " - " & GetKeiriName()
    End Sub

    '----------[銀行名変更]ボタンクリック---------------
    Private Sub btnBankName_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBankName.Click
        ' Shown modally with this form as owner, so the line below runs only after the name dialog
        ' closes.
        frmEnt_Bank_Name.ShowDialog(Me)
        ' Disposing the default instance means the next click builds a fresh form rather than
        ' reusing the closed one's state.
        If frmEnt_Bank_Name IsNot Nothing Then frmEnt_Bank_Name.Dispose()
    End Sub

    '----------[閉じる]ボタンクリック---------------
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
