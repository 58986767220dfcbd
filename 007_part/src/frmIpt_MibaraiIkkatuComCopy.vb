' Dialog that lets the user pick an operation month from a copy of the owning form's month list.
' On confirmation it writes the chosen index back to the owner's combo box and returns OK. The
' load handler must run before OK, because it captures the owner's combo box that the OK path
' later updates.
Partial Friend Class frmIpt_MibaraiIkkatuComCopy
    Private _cmbOwner As ComboBox = Nothing
    Public Property HasInputGdvData As Boolean

#Region "キャンセルボタン押下時処理"
    Private Sub comCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comCancel.Click
        DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub
#End Region

#Region "ロード時処理"
    Private Sub frmIpt_MibaraiIkkatuComCopy_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Owner must be a frmIpt_MibaraiIkkatu, or the cast throws.
        _cmbOwner = CType(Owner, frmIpt_MibaraiIkkatu).cmbOprtMonth
        ' An upper bound of Count - 1 gives exactly Count slots, so 12 months give 12. An empty
        ' list gives a zero-length array.
        Dim items(_cmbOwner.Items.Count - 1) As Object
        _cmbOwner.Items.CopyTo(items, 0)
        Me.cmbOprtMonth.Items.AddRange(items)
        Me.cmbOprtMonth.SelectedIndex = _cmbOwner.SelectedIndex
    End Sub
#End Region

#Region "OKボタン押下時処理"
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles comOk.Click
        ' The overwrite prompt appears only when HasInputGdvData is True. No is the default
        ' button, so Enter does not overwrite.
        If HasInputGdvData = True Then
            Dim msg As String = "既に存在するデータがあります。上書きしますか？"
            If MessageBox.Show(Me,
                               msg,
                               Me.Text,
                               MessageBoxButtons.YesNo,
                               MessageBoxIcon.Asterisk,
                               MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then
                ResultOK()
            End If
        Else
            ResultOK()
        End If
    End Sub

    Private Sub ResultOK()
        DialogResult = System.Windows.Forms.DialogResult.OK
        ' Copies the dialog's selection onto the owner's combo box, which changes the owning
        ' form's selected month.
        _cmbOwner.SelectedIndex = Me.cmbOprtMonth.SelectedIndex
    End Sub
#End Region

End Class
