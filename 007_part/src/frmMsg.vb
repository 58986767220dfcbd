' Shows a message label in a top-level window, where a timer sets the label's visibility from the
' parity of a counter, and disposes the form once it closes.
Imports VB = Microsoft.VisualBasic
Partial Friend Class frmMsg
    Inherits System.Windows.Forms.Form
    Dim Brink As Integer = 0

    Private Sub frmMsg_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        '非モーダルフォームにする
        Me.TopLevel = True
    End Sub
    Private Sub frmMsg_FormClosed(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' An even Brink shows the label and an odd one hides it, so at its starting value of 0 the
    ''' label stays visible.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Timer1.Tick
        Dim r As Integer
        r = Brink Mod 2
        Select Case r
            Case 0
                lblMsg.Visible = True
            Case Else
                lblMsg.Visible = False
        End Select
    End Sub
End Class
