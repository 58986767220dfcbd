' Stands in for the VBReport7 report engine (AdvanceSoftware.VBReport7.Xlsx): the .xlsx report takes
' the same calls as the .xls one, so it is the same plain stand-in.
Namespace AdvanceSoftware.VBReport7.Xlsx

    Public Class XlsxReport
        Inherits Xls.XlsReport
    End Class

End Namespace
