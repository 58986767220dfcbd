' Tells callers whether the running system is Windows NT at version 6.2 or later.
Imports System.Windows.Forms

Module ModuleOSVersion

    Dim os As OperatingSystem = System.Environment.OSVersion

    Function IsWindows8Over() As Boolean
        Dim w8o As Boolean = False

        'Windows 8以降のとき
        If os.Platform = PlatformID.Win32NT AndAlso
           (os.Version.Major > 6 OrElse os.Version.Major = 6 AndAlso os.Version.Minor >= 2) Then
            w8o = True
        End If

        Return w8o
    End Function
End Module
