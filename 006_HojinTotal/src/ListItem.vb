''' <summary>
''' Holds an integer code, stored as text in Data, with a label. ToString returns the label, so list
''' controls show the label while the code stays on the item.
''' </summary>
Public Class ListItem
    Public Data As String
    Public Value As String
    Public Sub New(ByVal Data As Integer, ByVal Value As String)
        Me.Data = CStr(Data)
        Me.Value = Value
    End Sub
    Public Overrides Function ToString() As String
        Return Value
    End Function
End Class
