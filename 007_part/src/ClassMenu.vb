Option Strict Off
Option Explicit On 
Imports System.Runtime.InteropServices
Imports System.Windows.Forms

''' <summary>
''' Removes items from a form's window menu through user32, e.g. SC_CLOSE to take away Close.
''' </summary>
Public Class ClassMenu

    ''' <summary>
    ''' 閉じるコマンド
    ''' </summary>
    Public Const SC_CLOSE As UInteger = &HF060UI

    ''' <summary>
    ''' コマンドIDで指定する
    ''' </summary>
    Private Const MF_BYCOMMAND As UInteger = &H0UI

    ''' <summary>
    ''' システムメニューのハンドルを取得する関数（Win32API）
    ''' </summary>
    ''' <param name="hwnd">ウィンドウハンドル。</param>
    ''' <param name="bRevert">bRevert を true にセットすると、デフォルトの状態へメニューを強制的に戻すことができる。</param>
    ''' <returns>システムメニューのハンドル。</returns>
    <DllImport("user32.dll", EntryPoint:="GetSystemMenu")> _
    Private Shared Function GetSystemMenu(ByVal hwnd As IntPtr, _
                                          ByVal bRevert As Boolean) As IntPtr
    End Function

    ''' <summary>
    ''' 指定したメニューに含まれる項目数を返す Win32API
    ''' </summary>
    ''' <param name="hMenu">指定するメニューのハンドルです。</param>
    ''' <returns>メニューの項目数です。</returns>
    ''' <remarks>エラーが発生した場合、返り値は－１。</remarks>
    <DllImport("user32.dll", EntryPoint:="GetMenuItemCount")> _
    Public Shared Function GetMenuItemCount(ByVal hMenu As IntPtr) As Integer
    End Function

    ''' <summary>
    ''' メニューバーの再描画を行う関数（Win32API）
    ''' </summary>
    ''' <param name="hWnd">再描画を行いたいメニューのウィンドウハンドル。</param>
    ''' <returns>関数が成功した場合、0以外の値を返す。失敗した場合は0を返す。</returns>
    <DllImport("user32.dll", EntryPoint:="DrawMenuBar")> _
    Public Shared Function DrawMenuBar(ByVal hWnd As IntPtr) As Boolean
    End Function

    ''' <summary>
    ''' システムメニューを取り除く関数（Win32API）
    ''' </summary>
    ''' <param name="hMenu">取り除きたい項目のメニューハンドル。</param>
    ''' <param name="nPosition">識別番号。</param>
    ''' <param name="wFlags">フラグ。</param>
    ''' <returns>関数が成功した場合、0以外の値を返す。失敗した場合は0を返す。</returns>
    <DllImport("user32.dll", EntryPoint:="RemoveMenu")> _
    Private Shared Function RemoveMenu(ByVal hMenu As IntPtr, _
                                       ByVal nPosition As UInteger, _
                                       ByVal wFlags As UInteger) As Long
    End Function

    ''' <summary>
    ''' メニューバーからメニューを削除します。
    ''' </summary>
    ''' <param name="frm">ウィンドウ</param>
    ''' <param name="Menu">削除するメニューID</param>
    Public Shared Sub MenuDisable(ByVal frm As System.Windows.Forms.Form, ByVal Menu As Integer)
        ' GetSystemMenu with bRevert False returns the form's own copy of the window menu, so the
        ' change affects only this form.
        Dim hMenu As IntPtr
        Dim intMenuItemCnt As Integer

        'FORMのメニューハンドル値を獲得する
        hMenu = GetSystemMenu(frm.Handle, False)

        'FORMのメニュー数を獲得する
        intMenuItemCnt = GetMenuItemCount(hMenu)

        ' MF_BYCOMMAND makes Menu a command ID such as SC_CLOSE, not a position. The bar is
        ' redrawn afterwards so the change shows at once.
        RemoveMenu(hMenu, CUInt(Menu), MF_BYCOMMAND)

        'メニューバー再描写する
        DrawMenuBar(frm.Handle)

    End Sub

End Class
