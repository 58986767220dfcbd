' Stands in for the VBReport7 report engine (AdvanceSoftware.VBReport7): the finished report, a list of
' pages, each keeping the cell names and values written to it in the order they were first written.
Namespace AdvanceSoftware.VBReport7

    Public Class ReportDocument
        Friend ReadOnly Pages As New List(Of ReportPage)

        ''' <summary>One page as text: one "name&lt;TAB&gt;value" line per cell that has a value.</summary>
        Friend Function PageText(index As Integer) As String
            Dim sb As New System.Text.StringBuilder
            For Each c As Xls.CellRef In Pages(index).Cells
                If c.Value IsNot Nothing Then sb.Append(c.Name).Append(vbTab).Append(Convert.ToString(c.Value)).Append(vbCrLf)
            Next
            Return sb.ToString()
        End Function
    End Class

    Friend Class ReportPage
        Friend Sheet As String
        Friend Footer As String()
        Friend ReadOnly Cells As New List(Of Xls.CellRef)

        Friend Sub New(sheet As String)
            Me.Sheet = sheet
        End Sub
    End Class

End Namespace
