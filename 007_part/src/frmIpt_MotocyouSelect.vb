' A modal choice dialog in which four radio buttons each map to one enumKamokuSelect value, and
' whichever is checked is written to the public SelectKamokuType field. Load checks the first
' button, so the field reads DisplayKamoku if the user changes nothing. OK and Cancel only set
' DialogResult, which closes a modally shown form. The caller should test for OK before reading
' SelectKamokuType, since the field keeps the last checked value even on Cancel.
Partial Public Class frmIpt_MotocyouSelect

    Public SelectKamokuType As enumKamokuSelect

    ''' <summary>
    ''' Members after DisplayKamoku take implicit values 1, 2 and 3 in declaration order.
    ''' </summary>
    Public Enum enumKamokuSelect
        DisplayKamoku = 0
        TaisyakuKamoku
        SyusiKamoku
        JigyoKamoku
    End Enum

    Private Sub ButtonCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub frmIpt_MotocyouSelect_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        RadioButtonSelect_1.Checked = True
    End Sub

    Private Sub RadioButtonSelect_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonSelect_1.CheckedChanged
        Dim obj As RadioButton = CType(sender, RadioButton)
        ' CheckedChanged fires for both the button being cleared and the one being set, so only
        ' the newly checked button writes the field.
        If obj.Checked Then
            Me.SelectKamokuType = enumKamokuSelect.DisplayKamoku
        End If
    End Sub
    Private Sub RadioButtonSelect_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonSelect_2.CheckedChanged
        Dim obj As RadioButton = CType(sender, RadioButton)
        If obj.Checked Then
            Me.SelectKamokuType = enumKamokuSelect.TaisyakuKamoku
        End If
    End Sub
    Private Sub RadioButtonSelect_3_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonSelect_3.CheckedChanged
        Dim obj As RadioButton = CType(sender, RadioButton)
        If obj.Checked Then
            Me.SelectKamokuType = enumKamokuSelect.SyusiKamoku
        End If
    End Sub
    Private Sub RadioButtonSelect_4_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButtonSelect_4.CheckedChanged
        Dim obj As RadioButton = CType(sender, RadioButton)
        If obj.Checked Then
            Me.SelectKamokuType = enumKamokuSelect.JigyoKamoku
        End If
    End Sub
End Class
