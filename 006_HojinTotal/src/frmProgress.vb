' Progress window: FormShow sets its caption and title, and its cancel button records the request
' in the public Cancel flag before closing and disposing the form.
Partial Public Class frmProgress
    Public Cancel As Boolean = False
    Public Sub FormShow(ByVal Caption As String, ByVal Title As String)
        Me.Text = Caption
        Me.lblTitle.Text = Title
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' The flag is set before Close and Dispose, so whoever holds this instance can still read
        ' it afterwards.
        Cancel = True
        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub frmProgress_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Me.Dispose()
    End Sub

    Private Sub frmProgress_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ShowInTaskbar = False
    End Sub
End Class
