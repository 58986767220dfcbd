' Provides four DataTables, Kessan, Naibu, Zennen and Yosan, that share one eleven-column schema;
' each is created by its own Init method and exposed through a public field. The constructor
' stores the CSV file name in a shared field and ensures that a folder named after the assembly
' exists in the temp directory. The Init methods are independent and may be called in any order.
' Each table field is Nothing until its Init method runs, and repeating a call discards the
' earlier table and starts an empty one.
Imports System.IO
Imports System.Reflection

Public Class Class_CS_PL_State
    ''' <summary>
    ''' Because these fields are Shared, the most recently constructed instance sets the values seen
    ''' by every instance.
    ''' </summary>
    Private Shared userTempFolder As String
    Private Shared CsvFileName As String

    Private dtSetKessan As DataSet
    Public dtTblKessan As DataTable

    Private dtSetNaibu As DataSet
    Public dtTblNaibu As DataTable

    Private dtSetZennen As DataSet
    Public dtTblZennen As DataTable

    Private dtSetYosan As DataSet
    Public dtTblYosan As DataTable

    ''' <summary>
    ''' Every Init method builds its columns from this array in order, so adding or moving an entry
    ''' changes all four tables alike. The third value of each entry is not read when the columns
    ''' are built.
    ''' </summary>
    Private csvField() As ClassZaimuKaiji.stFieldData = {
        New ClassZaimuKaiji.stFieldData(GetType(String), "拠点名称", 40),
        New ClassZaimuKaiji.stFieldData(GetType(Integer), "レコード区分", 1),
        New ClassZaimuKaiji.stFieldData(GetType(String), "勘定科目第二区分", 64),
        New ClassZaimuKaiji.stFieldData(GetType(String), "勘定科目第三区分", 64),
        New ClassZaimuKaiji.stFieldData(GetType(String), "勘定科目大区分", 64),
        New ClassZaimuKaiji.stFieldData(GetType(String), "勘定科目中区分", 64),
        New ClassZaimuKaiji.stFieldData(GetType(String), "勘定科目小区分", 64),
        New ClassZaimuKaiji.stFieldData(GetType(String), "勘定科目細目", 64),
        New ClassZaimuKaiji.stFieldData(GetType(String), "サービス区分コード", 8),
        New ClassZaimuKaiji.stFieldData(GetType(String), "事業所名称", 256),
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
        dtSetKessan = New DataSet(FileName & ".xslt")
        ' Each table is named PersonalData inside its own DataSet, so the identical names do not
        ' clash across the four sets.
        dtTblKessan = dtSetKessan.Tables.Add("PersonalData")
        dtTblKessan.Columns.Clear()
        For Each strField As ClassZaimuKaiji.stFieldData In csvField
            dtTblKessan.Columns.Add(strField.FieldName, strField.FieldType)
        Next
    End Sub

    Public Sub InitDataSetNaibu(ByVal FileName As String)
        dtSetNaibu = New DataSet(FileName & ".xslt")
        dtTblNaibu = dtSetNaibu.Tables.Add("PersonalData")
        dtTblNaibu.Columns.Clear()
        For Each strField As ClassZaimuKaiji.stFieldData In csvField
            dtTblNaibu.Columns.Add(strField.FieldName, strField.FieldType)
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

    Public Sub InitDataSetYosan(ByVal FileName As String)
        dtSetYosan = New DataSet(FileName & ".xslt")
        dtTblYosan = dtSetYosan.Tables.Add("PersonalData")
        dtTblYosan.Columns.Clear()
        For Each strField As ClassZaimuKaiji.stFieldData In csvField
            dtTblYosan.Columns.Add(strField.FieldName, strField.FieldType)
        Next
    End Sub

End Class
