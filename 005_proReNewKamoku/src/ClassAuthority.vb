''' <summary>
''' Grants the built-in Everyone group full control over the file at the given path. It reads the
''' file's current access control list, adds one allow rule and writes the list back.
''' </summary>
Public Class ClassAuthority
    '===================================================================================================
    '   機能： ファイルのセキュリティを全てに設定する
    '
    '   引数： path = ファイルパス
    '
    '  戻値：   なし
    '===================================================================================================
    Public Shared Sub FileSecurityFull(ByVal path As String)
        Dim fi As New System.IO.FileInfo(path)

        Try
            'セキュリティ情報の取得
            Dim acl As System.Security.AccessControl.FileSecurity = fi.GetAccessControl()
            '新しいアクセスルールを作成する
            Dim rule As New System.Security.AccessControl.FileSystemAccessRule("Everyone", _
                System.Security.AccessControl.FileSystemRights.FullControl, _
                System.Security.AccessControl.AccessControlType.Allow)
            'アクセスルールの追加
            acl.AddAccessRule(rule)

            'アクセスルールの変更
            fi.SetAccessControl(acl)

        Catch ex As Exception
            ' Any failure is shown to the user and the method returns without rethrowing, so
            ' callers cannot tell whether the rule was applied. Failures include a missing file or
            ' lacking the rights to change the list.
            MessageBox.Show(ex.Message)
            Exit Sub
        End Try

    End Sub
End Class
