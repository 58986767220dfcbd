' Orders SISETU_KEIRI_CODE values by SisetuCode in ascending order for IComparer-based sorts, such
' as Array.Sort. keiriCode is ignored, so entries with the same facility code tie.
Option Strict Off
Option Explicit On

Public Class CompareSisetu
    Implements System.Collections.IComparer
    Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
        Dim Sisetu1 As ModuleReport.SISETU_KEIRI_CODE
        Dim Sisetu2 As ModuleReport.SISETU_KEIRI_CODE
        Dim RetNum As Integer
        Sisetu1 = CType(x, ModuleReport.SISETU_KEIRI_CODE)
        Sisetu2 = CType(y, ModuleReport.SISETU_KEIRI_CODE)
        Try
            ' The sign of the difference gives the order. If the subtraction overflows, the
            ' exception is caught and the pair counts as equal.
            RetNum = Sisetu1.SisetuCode - Sisetu2.SisetuCode
        Catch
            RetNum = 0
        End Try
        Compare = RetNum
    End Function
End Class
