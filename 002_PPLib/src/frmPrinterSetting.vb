''' <summary>
''' Controls, layout and the page setup dialog are declared in this class's designer partial.
''' </summary>
Public Class frmPrinterSetting

End Class
