' Stands in for the VB6 compatibility library (Microsoft.VisualBasic.Compatibility): FixedLengthString,
' VB6's String * n. A new one holds n NUL characters; a value set is cut or padded with spaces to n.
Namespace Microsoft.VisualBasic.Compatibility.VB6

    Public Class FixedLengthString
        Private m_Value As String
        Private ReadOnly m_Length As Integer

        Public Sub New(ByVal MaxChars As Integer)
            m_Length = MaxChars
            m_Value = New String(ChrW(0), MaxChars)
        End Sub

        Public Property Value() As String
            Get
                Return m_Value
            End Get
            Set(ByVal value As String)
                If value Is Nothing Then value = ""
                If value.Length >= m_Length Then
                    m_Value = value.Substring(0, m_Length)
                Else
                    m_Value = value.PadRight(m_Length)
                End If
            End Set
        End Property
    End Class

End Namespace
