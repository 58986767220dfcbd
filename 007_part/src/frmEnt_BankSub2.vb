' Sends frmEnt_Bank's grdBank to its XLSPrint routine with mode 1 or 2, picked by the checked
' radio button, then closes.
Partial Public Class frmEnt_BankSub2

    Private Sub btnStart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStart.Click
        If rbKanji.Checked Then
            frmEnt_Bank.XLSPrint(frmEnt_Bank.grdBank, 1)
            Me.Close()
        End If
        ' If neither button is checked, nothing prints and the dialog stays open.
        If rbKana.Checked Then
            frmEnt_Bank.XLSPrint(frmEnt_Bank.grdBank, 2)
            Me.Close()
        End If
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
