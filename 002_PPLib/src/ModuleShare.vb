' Shared helpers: Win32 declarations for finding a window by class or title, bringing it forward
' and posting or sending it messages, plus a keystroke filter for numeric text box input.
Imports System.Runtime.InteropServices

Module ModuleShare

#Region "API" 'APIを使うなら必ず追加！

    Public Declare Function PostMessage Lib "user32" Alias "PostMessage" (ByVal hwnd As IntPtr, _
            ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    Public Declare Function SendMessage Lib "user32" Alias "SendMessage" (ByVal hwnd As IntPtr, _
            ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As Integer) As Integer

    Public Declare Auto Function FindWindow Lib "user32.dll" Alias "FindWindow" _
            (ByVal lpClassName As String, ByVal lpWindowName As String) As IntPtr

    Public Declare Function SetForegroundWindow Lib "user32.dll" Alias "SetForegroundWindow" (ByVal hWnd As IntPtr) As Boolean

    '定数
    Public Const WM_SHOW As Integer = &H18S

#End Region

    Public Function IsKeyNumeric(ByVal key As Char) As Boolean
        '関数名：IsKeyNumeric
        '機能：数値のみTextBoxへの入力を許可する
        'key:押されたキー
        If (key < "0" Or key > "9") And Asc(key) <> 13 And Asc(key) <> 9 And Asc(key) <> 46 And Asc(key) <> 8 Then
            Return True
        End If
        Return False
    End Function

End Module
