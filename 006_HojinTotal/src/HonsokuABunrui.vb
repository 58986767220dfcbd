''' <summary>
''' 収入分類表 without the tax class (課税区分): part one of HonsokuBBunrui alone, used with no
''' consumption tax and with standard taxation when KazeiKubun is not 1.
''' </summary>
Public Class HonsokuABunrui
    Inherits HonsokuBBunrui

    Sub New(ByVal xlsFilename As String, ByVal ParentForm As System.Windows.Forms.Form, ByVal viewerControl As PPLib.frmPreview, ByVal setYear As Integer, ByVal setMonth As Integer)
        MyBase.New(xlsFilename, ParentForm, viewerControl, setYear, setMonth)
        WithKazeiKubun = False
    End Sub
End Class
