' Form partial that opens at the screen's top-left corner and turns the paper-size code into a
' display name.
Imports ADODB


Partial Public Class frmRptReady
	Inherits System.Windows.Forms.Form

    Dim TotalType As Integer = -1
    Dim Title(2) As String
    Dim SyukeiGroup As New DataTable
    Dim SyurouGroup As New DataTable

    Dim bakSumMenu As Integer = -1

    Public Sub New()
        InitializeComponent()
        Me.Location = New Point(0)
    End Sub

    Private Function GetPaperSizeName() As String
        Dim rtn As String = ""
        ' Only codes 6 and 15 have names; any other value returns an empty string.
        Select Case PaperSizeView
            Case 6 : rtn = "A4縦"
            Case 15 : rtn = "A3横"
        End Select
        Return rtn
    End Function

End Class
