' Holds two DataTables with the same eight-column schema, one reached through the Kessan members
' and one through the Zennen members, for a caller to fill and read. The constructor records the
' CSV file name and makes sure a folder named after the assembly exists under the user's temp
' path. Each Init method must be called before its public table is used, because that field stays
' Nothing until then.
Imports System.IO
Imports System.Reflection

Public Class Class_BS_State
    ''' <summary>
    ''' These fields are Shared, so constructing any instance overwrites the folder and file name
    ''' for all instances.
    ''' </summary>
    Private Shared userTempFolder As String
    Private Shared CsvFileName As String

    Private dtSetkessan As DataSet
    Public dtTblKessan As DataTable
    Private dtSetZennen As DataSet
    Public dtTblZennen As DataTable

    ''' <summary>
    ''' Column order and .NET types for both tables come from this array. Only the name and type of
    ''' each entry are read when the columns are built.
    ''' </summary>
    Private csvField() As ClassZaimuKaiji.stFieldData = {
        New ClassZaimuKaiji.stFieldData(GetType(String), "拠点名称", 40),
        New ClassZaimuKaiji.stFieldData(GetType(Integer), "レコード区分", 1),
        New ClassZaimuKaiji.stFieldData(GetType(String), "勘定科目第三区分", 64),
        New ClassZaimuKaiji.stFieldData(GetType(String), "勘定科目大区分", 64),
        New ClassZaimuKaiji.stFieldData(GetType(String), "勘定科目中区分", 64),
        New ClassZaimuKaiji.stFieldData(GetType(String), "勘定科目小区分", 64),
        New ClassZaimuKaiji.stFieldData(GetType(String), "勘定科目細目", 64),
        New ClassZaimuKaiji.stFieldData(GetType(Long), "金額", 14)
    }

    Public Sub New(ByVal _csvFileName As String)
        CsvFileName = _csvFileName
        userTempFolder = Path.GetTempPath() & My.Application.Info.AssemblyName
        If Directory.Exists(userTempFolder) = False Then
            Directory.CreateDirectory(userTempFolder)
        End If
    End Sub

    Public Sub InitDataSetKessan(ByVal FileName As String)
        dtSetkessan = New DataSet(FileName & ".xslt")
        dtTblKessan = dtSetkessan.Tables.Add("PersonalData")
        dtTblKessan.Columns.Clear()
        For Each strField As ClassZaimuKaiji.stFieldData In csvField
            dtTblKessan.Columns.Add(strField.FieldName, strField.FieldType)
        Next
    End Sub

    Public Sub InitDataSetZennen(ByVal FileName As String)
        dtSetZennen = New DataSet(FileName & ".xslt")
        dtTblZennen = dtSetZennen.Tables.Add("PersonalData")
        dtTblZennen.Columns.Clear()
        For Each strField As ClassZaimuKaiji.stFieldData In csvField
            dtTblZennen.Columns.Add(strField.FieldName, strField.FieldType)
        Next
    End Sub
End Class
