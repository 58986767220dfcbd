' Centers the form over its owner on load and outlines Panel3 with a one-pixel dark green border.
Partial Public Class frmEnt_CoDataNext
    Private Sub frmEnt_CoDataNext_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Requires an Owner; integer division centers the form, e.g. an 800-wide owner and a
        ' 300-wide form gives an offset of 250.
        Me.Location = New Point(Me.Owner.Location.X + (Me.Owner.Width - Me.Width) \ 2, Me.Owner.Location.Y + (Me.Owner.Height - Me.Height) \ 2)
    End Sub

    Private Sub Panel3_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Panel3.Paint
        Dim g As Graphics
        Dim p As Pen
        With CType(sender, Panel)
            g = e.Graphics
            p = New Pen(Color.DarkGreen, 1)
            ' The width and height minus one keep the right and bottom lines inside the panel,
            ' since DrawRectangle spans width plus one pixels.
            g.DrawRectangle(p, 0, 0, .Width - 1, .Height - 1)
            p.Dispose()
        End With
    End Sub
End Class
