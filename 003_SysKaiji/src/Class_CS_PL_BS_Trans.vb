' Builds one DataTable with a seven-column schema, which a caller fills through the public dtTbl
' field. The constructor records the file name and creates a temp subfolder named after the
' assembly if it is missing. InitDataSet must run before dtTbl is read, and calling it again
' replaces the DataSet and table with fresh empty ones.
Imports System.IO
Imports System.Reflection
Public Class Class_CS_PL_BS_Trans
    Private Shared userTempFolder As String
    Private Shared CsvFileName As String

    Private dtSet As DataSet
    Public dtTbl As DataTable

    Private csvField() As ClassZaimuKaiji.stFieldData = {
        New ClassZaimuKaiji.stFieldData(GetType(Integer), "レコード区分", 1),
        New ClassZaimuKaiji.stFieldData(GetType(Integer), "レコード詳細区分", 1),
        New ClassZaimuKaiji.stFieldData(GetType(String), "勘定科目第二区分", 64),
        New ClassZaimuKaiji.stFieldData(GetType(String), "勘定科目第三区分", 64),
        New ClassZaimuKaiji.stFieldData(GetType(String), "勘定科目大区分", 64),
        New ClassZaimuKaiji.stFieldData(GetType(String), "勘定科目中区分", 64),
        New ClassZaimuKaiji.stFieldData(GetType(Long), "金額", 14)
    }

    Public Sub New(ByVal _csvFileName As String)

        CsvFileName = _csvFileName

        ' GetTempPath ends with a directory separator, so the assembly name becomes a subfolder of
        ' the temp directory.
        userTempFolder = Path.GetTempPath() & My.Application.Info.AssemblyName
        If Directory.Exists(userTempFolder) = False Then
            Directory.CreateDirectory(userTempFolder)
        End If
    End Sub

    Public Sub InitDataSet(ByVal FileName As String)
        dtSet = New DataSet(FileName & ".xslt")
        dtTbl = dtSet.Tables.Add("PersonalData")
        dtTbl.Columns.Clear()
        For Each strField As ClassZaimuKaiji.stFieldData In csvField
            dtTbl.Columns.Add(strField.FieldName, strField.FieldType)
        Next
    End Sub
End Class
