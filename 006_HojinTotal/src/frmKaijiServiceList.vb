Option Strict Off
Option Explicit On

''' <summary>
''' The disclosure service divisions (SysKaiji.ClassZaimuKaiji.ServiceKubun), code and name, for
''' frmKaijiKyoten's service search; 選択 closes it with OK.
''' </summary>
Friend Class frmKaijiServiceList
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Column 0 holds the code and column 1 holds the name.
    ''' </summary>
    Private ListService As New ListView With {.Dock = DockStyle.Fill, .View = View.Details, .FullRowSelect = True}
    Private WithEvents ButtonOK As New Button With {.Text = "選択", .Dock = DockStyle.Bottom}

    Public Sub New()
        Me.Text = "サービス区分一覧"
        Me.Size = New Size(480, 480)
        ListService.Columns.Add("コード", 90)
        ListService.Columns.Add("サービス区分", 340)
        ' Rows keep the order of ServiceKubun, and an empty list leaves the view blank.
        For Each item As SysKaiji.ClassZaimuKaiji.stServiceKubun In SysKaiji.ClassZaimuKaiji.ServiceKubun
            ListService.Items.Add(New ListViewItem(New String() {item.strCode, item.strName}))
        Next
        ' Adding the fill list before the bottom button makes WinForms dock the button first, so
        ' the list fills only the space above it.
        Me.Controls.Add(ListService)
        Me.Controls.Add(ButtonOK)
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles ButtonOK.Click
        ' On a modal form this closes it, and OK is returned even when no row is selected.
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
