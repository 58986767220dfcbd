''' <summary>
''' Controls, layout and the page setup dialog are declared in this class's designer partial.
''' </summary>
Partial Public Class frmPrinterSetting

End Class
