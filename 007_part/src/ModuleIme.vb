Option Strict Off
Option Explicit On

'================================================================================
' 機能：IMEの入力モード設定（支払先口座登録・銀行名変更のカナ入力欄）
'================================================================================
Module ModuleIme

    ''' <summary>
    ''' Each context obtained here must be handed back with ImmReleaseContext once used.
    ''' </summary>
    Private Declare Function ImmGetContext Lib "imm32.dll" (ByVal hwnd As IntPtr) As IntPtr
    Private Declare Function ImmReleaseContext Lib "imm32.dll" (ByVal hwnd As IntPtr, ByVal himc As IntPtr) As Integer
    Private Declare Function ImmSetConversionStatus Lib "imm32.dll" (ByVal himc As IntPtr, ByVal dw1 As Integer, ByVal dw2 As Integer) As Integer

    '変換モード
    Public Enum IME_CMODE_ENUM
        IME_CMODE_NATIVE = &H1
        IME_CMODE_KATAKANA = &H2
        IME_CMODE_FULLSHAPE = &H8
        IME_CMODE_ROMAN = &H10
    End Enum

    '文変換モード
    Public Enum IME_SMODE_ENUM
        IME_SMODE_NONE = &H0
        IME_SMODE_PHRASEPREDICT = &H8
    End Enum

    'ウィンドウのIMEに変換モードと文変換モードを設定する
    Public Sub SetIMEConversionStatus(ByVal hwnd As IntPtr, ByVal CMode As IME_CMODE_ENUM, ByVal SMode As IME_SMODE_ENUM)
        Dim hIMC As IntPtr = ImmGetContext(hwnd)
        ' A window without an input context yields zero, and then nothing is set or released.
        If hIMC <> IntPtr.Zero Then
            ' The mode values are bit flags that can be combined, so NATIVE Or KATAKANA Or
            ' FULLSHAPE gives &HB.
            ImmSetConversionStatus(hIMC, CMode, SMode)
            ImmReleaseContext(hwnd, hIMC)
        End If
    End Sub

    'コントロールのIMEモードを設定する
    Public Sub SetImeMode(ByVal ctl As Control, ByVal Mode As ImeMode)
        ' This sets the managed ImeMode property instead of calling imm32 directly.
        ctl.ImeMode = Mode
    End Sub

End Module
