' Wraps the Win32 SendMessage call to switch a control's redrawing off and back on, so many
' changes can be made without repainting after each one. EndControlUpdate undoes
' BeginControlUpdate.
Option Strict Off
Option Explicit On

Module ModuleMessages

    Private Declare Function SendMessage Lib "user32" Alias "SendMessageA" _
                (ByVal hWnd As IntPtr, _
                 ByVal wMsg As Integer, _
                 ByVal wParam As Integer, _
                 ByVal lParam As IntPtr) As Integer

    Public Sub SetRedraw(ByVal hwnd As IntPtr, ByVal value As Integer)
        ' Message &HB is WM_SETREDRAW; a value of 0 stops drawing and any other value restarts it.
        SendMessage(hwnd, &HB, value, 0)
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////
    ' コントロールの表示更新を一時停止します。
    '//////////////////////////////////////////////////////////////////////////////////
    Public Sub BeginControlUpdate(ByVal control As Control)
        SendMessage(New System.Runtime.InteropServices.HandleRef(control, control.Handle), &HB, IntPtr.Zero, IntPtr.Zero)
    End Sub

    '//////////////////////////////////////////////////////////////////////////////////
    ' コントロールの表示更新を再開します。
    '//////////////////////////////////////////////////////////////////////////////////
    Public Sub EndControlUpdate(ByVal control As Control)
        SendMessage(New System.Runtime.InteropServices.HandleRef(control, control.Handle), &HB, (New System.IntPtr(1)), IntPtr.Zero)
        ' Changes made while drawing was off were never painted, so the control is invalidated to
        ' repaint it.
        control.Invalidate()
    End Sub

End Module
