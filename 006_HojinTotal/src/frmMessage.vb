' Asks how a data import should begin and reports the choice through DialogResult. Setting
' DialogResult closes a modally shown form, and closing disposes it, so the choice comes back as
' ShowDialog's return value.
Partial Public Class frmMessage

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnAppendData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAppendData.Click
        ' Appending keeps the data already imported, so it returns No, which keeps it apart from
        ' the full re-import's OK.
        Me.DialogResult = Windows.Forms.DialogResult.No
    End Sub

    Private Sub btnAllData_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllData.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub frmMessage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Label1.Text = "データ取込みを開始します。" & vbCrLf & vbCrLf & "『取込開始』・・・取込済みデータを初期化して取り込みます。" & vbCrLf & vbCrLf & "『追加取込』・・・取込済みデータに追加または上書きします。"
    End Sub

    Private Sub frmMessage_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        Me.Dispose()
    End Sub
End Class
