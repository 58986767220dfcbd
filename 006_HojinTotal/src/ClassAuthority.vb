' Gives the Everyone account full control of one file. It reads the file's access list, adds an
' allow rule and writes the list back. Any failure, such as a missing file or denied access, is
' shown in a message box and not passed to the caller.
Option Explicit On

Public Class ClassAuthority
    Public Shared Sub FileSecurityFull(ByVal path As String)
        'ファイルに誰でもアクセスできる権限を付ける
        Dim cInfo As New System.IO.FileInfo(path)
        Try
            Dim csFile As System.Security.AccessControl.FileSecurity = cInfo.GetAccessControl()

            'Everyoneにフル・コントロールを与える
            Dim rule As System.Security.AccessControl.FileSystemAccessRule = _
                New System.Security.AccessControl.FileSystemAccessRule( _
                            "Everyone", _
                            System.Security.AccessControl.FileSystemRights.FullControl, _
                            System.Security.AccessControl.AccessControlType.Allow)
            csFile.AddAccessRule(rule)

            ' The added rule only reaches the file once the changed security object is written
            ' back here.
            cInfo.SetAccessControl(csFile)
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
        End Try
    End Sub
End Class
