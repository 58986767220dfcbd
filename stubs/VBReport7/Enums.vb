' Stands in for the VBReport7 report engine (AdvanceSoftware.VBReport7): the enums the code names.
Namespace AdvanceSoftware.VBReport7

    ''' <summary>Every name the code uses for "no error" has the value 0.</summary>
    Public Enum ErrorNo As Integer
        None = 0
        NoError = 0
        Success = 0
        Normal = 0
        _Normal = 0
        OK = 0
    End Enum

    Public Enum xlColor As Integer
        Automatic
        Black
        White
        Blue
        Gray
        LightCyan
        WhiteSmoke
        SilverD
        indexBlack
        xlColorGray
        xlColorAqua
    End Enum

    Public Enum BorderStyle As Integer
        Hair
        Thin
        Medium
        BORDER_Hair
        IndexHair
    End Enum

    Public Enum HorizontalAlignment As Integer
        Right
    End Enum

    Public Enum xlsVersion As Integer
        Excel2003 = 2003
        xlVer2003 = 2003
    End Enum

End Namespace
