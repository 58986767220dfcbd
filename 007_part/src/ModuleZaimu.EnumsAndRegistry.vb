Option Strict Off
Option Explicit On

Partial Module ModuleZaimu

    ''' <summary>ログイン時の UserType（frmLogIn：0 通常、9 アドミニ権限）</summary>
    Public Enum enumUserType As Integer
        TeisiUser = 9
    End Enum

    ''' <summary>SelectedTaxCode：科目の消費税区分の列（0 消費税区分、1 本則消費税区分、2 簡易消費税区分）</summary>
    Public Enum ETaxType As Integer
        AllClass = 0
        HonsokuClass = 1
        KanitsuClass = 2
    End Enum

    ''' <summary>
    ''' Members take RegistryHive values, so OpenBaseKey below receives them directly.
    ''' </summary>
    Public Enum hKeyConstants As Integer
        HKEY_USERS = Microsoft.Win32.RegistryHive.Users
    End Enum

    ''' <summary>
    ''' Members take RegistryValueKind values, so RegSetValue passes them straight to SetValue.
    ''' </summary>
    Public Enum RegTypeConstants As Integer
        REG_SZ = Microsoft.Win32.RegistryValueKind.String
    End Enum

    Public Function RegSetValue(ByVal hKey As hKeyConstants, ByVal SubKey As String, ByVal ValueName As String, ByVal RegType As RegTypeConstants, ByVal Value As String) As Short
        ' CreateSubKey creates the subkey and any missing parents, so the write needs no existing
        ' key.
        Using Key As Microsoft.Win32.RegistryKey = Microsoft.Win32.RegistryKey.OpenBaseKey(hKey, Microsoft.Win32.RegistryView.Default).CreateSubKey(SubKey)
            Key.SetValue(ValueName, Value, RegType)
        End Using
        ' Failures surface as exceptions, so the result is 0 whenever the call returns.
        Return 0
    End Function

    Public Function RegGetValue(ByVal hKey As hKeyConstants, ByVal SubKey As String, ByVal ValueName As String, ByVal RegType As RegTypeConstants, ByVal DefaultValue As String) As String
        Using Key As Microsoft.Win32.RegistryKey = Microsoft.Win32.RegistryKey.OpenBaseKey(hKey, Microsoft.Win32.RegistryView.Default).OpenSubKey(SubKey)
            ' OpenSubKey gives Nothing for an absent subkey, which returns the default instead of
            ' failing.
            If Key Is Nothing Then Return DefaultValue
            ' GetValue also falls back to DefaultValue when the value name is absent.
            Return CStr(Key.GetValue(ValueName, DefaultValue))
        End Using
    End Function

End Module
