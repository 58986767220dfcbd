' Stands in for JRO.JetEngine (Jet Replication Objects) over SQLite: CompactDatabase writes a compacted copy.
Namespace JRO
    Public Class JetEngine
        ''' <summary>Writes a compacted copy of the source database to the destination, which must not exist yet.</summary>
        Public Sub CompactDatabase(SourceConnection As String, Destconnection As String)
            Dim src = ADODB.Connection.ResolvePath(ADODB.Connection.ParseConnectionString(SourceConnection)("Data Source"))
            Dim dst = ADODB.Connection.ResolvePath(ADODB.Connection.ParseConnectionString(Destconnection)("Data Source"))
            If IO.File.Exists(dst) Then Throw New InvalidOperationException("Database already exists.")
            Dim cn As New ADODB.Connection
            cn.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & src)
            Try
                cn.NonQuery("VACUUM INTO ?", New Object() {dst})
            Finally
                cn.Close()
            End Try
        End Sub
    End Class
End Namespace
