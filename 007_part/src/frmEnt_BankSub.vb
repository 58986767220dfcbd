''' <summary>
''' 銀行の編集（frmEnt_Bank の「銀行の編集」から開く）。銀行名変更 frmEnt_Bank_Name がここの銀行番号を読む。
''' </summary>
Friend Class frmEnt_BankSub
    Inherits System.Windows.Forms.Form

    Friend WithEvents txtBankNum As New System.Windows.Forms.TextBox

    Public Sub New()
        Me.Controls.Add(txtBankNum)
        Me.Text = "銀行の編集"
    End Sub

End Class
