' A DataGridView row header cell that paints everything the standard header cell paints except the
' content background. Paint passes every argument unchanged to the base class except the
' paint-parts flags.
Option Explicit On
Imports System.Drawing

Public Class dgvRowHeaderCell
    Inherits DataGridViewRowHeaderCell

    Public Sub New()
        MyBase.New()

    End Sub

    Protected Overrides Sub Paint(ByVal graphics As System.Drawing.Graphics, _
        ByVal clipBounds As System.Drawing.Rectangle, _
        ByVal cellBounds As System.Drawing.Rectangle, _
        ByVal rowIndex As Integer, _
        ByVal cellState As System.Windows.Forms.DataGridViewElementStates, _
        ByVal value As Object, _
        ByVal formattedValue As Object, _
        ByVal errorText As String, _
        ByVal cellStyle As System.Windows.Forms.DataGridViewCellStyle, _
        ByVal advancedBorderStyle As System.Windows.Forms.DataGridViewAdvancedBorderStyle, _
        ByVal paintParts As System.Windows.Forms.DataGridViewPaintParts)

        'セルの描画サービスを基本クラスに求める
        MyBase.Paint(graphics, clipBounds, cellBounds, rowIndex, _
            cellState, value, formattedValue, errorText, _
            cellStyle, advancedBorderStyle, CType(( _
            Not DataGridViewPaintParts.ContentBackground), DataGridViewPaintParts) _
        )

    End Sub

End Class
