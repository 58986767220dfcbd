' Defines three work-support categories and a fixed table giving each category its full and short
' display names.
Option Strict Off
Option Explicit On
Module ModuleSyurou

    Public Enum enumSyurouBunrui
        IKOU_SHIEN = 1
        SHIEN_A = 2
        SHIEN_B = 3
    End Enum
    Public Structure stSyurouBunrui
        Dim BunruiCode As enumSyurouBunrui
        Dim BunruiName As String
        Dim BunruiShortName As String
        Public Sub New(ByVal _code As enumSyurouBunrui, ByVal _name As String, ByVal _shortname As String)
            BunruiCode = _code
            BunruiName = _name
            BunruiShortName = _shortname
        End Sub
    End Structure

    ''' <summary>
    ''' Entries are in code order, so SyurouBunrui(code - 1) finds a code's entry. For example,
    ''' SHIEN_B = 3 gives index 2. The array is Public and can be changed by any caller.
    ''' </summary>
    Public SyurouBunrui() As stSyurouBunrui = {New stSyurouBunrui(enumSyurouBunrui.IKOU_SHIEN, "就労移行支援", "就労移行支援"), _
                                               New stSyurouBunrui(enumSyurouBunrui.SHIEN_A, "就労継続支援Ａ型", "就労支援Ａ型"), _
                                               New stSyurouBunrui(enumSyurouBunrui.SHIEN_B, "就労継続支援Ｂ型", "就労支援Ｂ型")}

End Module
