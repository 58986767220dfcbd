' Maintains Jet (.mdb) databases through ADO, JRO and ADOX. Each compact routine closes the source
' connection and runs JetEngine.CompactDatabase into a new file, and some overloads then copy a
' scratch file back over a destination or over the source. Compact routines return an empty string
' on success and the exception message on failure. The schema helpers bind an ADOX Catalog to the
' caller's connection to look up or rename tables and columns, or to change a column type, and
' they swallow errors. Calls share nothing except the two constants naming the scratch folder and
' file.
Imports System.IO
Imports ADODB
Imports ADOX

Public Class ClassMdbUtils

    ''' <summary>
    ''' Two overloads append this to appPath. The optional-argument overload uses appPath &amp; "\"
    ''' instead, so its scratch file sits directly in appPath.
    ''' </summary>
    Private Const workDirectory = "\Temp\"
    Private Const workMdbName = "CompactDB.MDB"

    ''' <summary>
    ''' Compacts straight into destDBName with no scratch file, so the source file is not replaced.
    ''' </summary>
    Public Shared Function CompactDbUseBackup(ByRef srcDB As Connection, ByVal destDBName As String) As String
        Dim b As String

        b = ""
        Dim M As New JRO.JetEngine
        Dim srcDbName As String
        Try
            ' State is nonzero when the connection is open. Closing it first releases the file so
            ' Jet can compact it.
            If srcDB.State Then srcDB.Close()
            srcDbName = srcDB.Properties(5).Value()
            Dim destDir As String = Path.GetDirectoryName(destDBName)
            ' GetDirectoryName returns "" for a bare file name, so no folder is created in that
            ' case.
            If destDir <> "" AndAlso Not Directory.Exists(destDir) Then Directory.CreateDirectory(destDir)
            M.CompactDatabase(srcDB.ConnectionString, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & destDBName)

        Catch ex As Exception
            b = ex.Message
        End Try
        Return b
    End Function
    ''' <summary>
    ''' If localTempDB is False, the open connection is compacted into appPath\CompactDB.MDB, which
    ''' then replaces destDBName. If it is True, appPath is itself the source file path and is
    ''' compacted directly to destDBName, and srcDB is only closed.
    ''' </summary>
    Public Shared Function CompactDB(ByVal appPath As String, ByVal srcDB As Connection, ByVal destDBName As String, Optional ByVal localTempDB As Boolean = False) As String
        Dim M As New JRO.JetEngine
        Dim srcDbName As String
        Dim s As String
        s = ""
        Try
            If srcDB.State Then srcDB.Close()
            If localTempDB = False Then
                srcDbName = srcDB.Properties(5).Value()
                Dim w_path As String = appPath & "\"
                If Not Directory.Exists(w_path) Then Directory.CreateDirectory(w_path)
                ' A leftover scratch file from an earlier run is removed so the compact can create
                ' a fresh one.
                If File.Exists(w_path & workMdbName) Then File.Delete(w_path & workMdbName)
                M.CompactDatabase(srcDB.ConnectionString, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & w_path & workMdbName)
                If File.Exists(destDBName) Then File.Delete(destDBName)
                File.Copy(w_path & workMdbName, destDBName, True)
            Else
                M.CompactDatabase("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & appPath, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & destDBName)
            End If
        Catch ex As Exception
            s = ex.Message
        End Try
        Return s
    End Function

    ''' <summary>
    ''' Compacts in place. For example, appPath "C:\App" gives the scratch file
    ''' "C:\App\Temp\CompactDB.MDB", which is then copied over the path read from the connection's
    ''' sixth property.
    ''' </summary>
    Public Shared Function CompactDB(ByVal appPath As String, ByVal srcDB As Connection) As String
        Dim M As New JRO.JetEngine
        Dim srcDbName As String
        Dim s As String
        s = ""
        Try
            If srcDB.State Then srcDB.Close()
            srcDbName = srcDB.Properties(5).Value()
            Dim w_path As String = appPath & workDirectory
            If Not Directory.Exists(w_path) Then Directory.CreateDirectory(w_path)
            If File.Exists(w_path & workMdbName) Then File.Delete(w_path & workMdbName)
            M.CompactDatabase(srcDB.ConnectionString, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & w_path & workMdbName)
            File.Copy(w_path & workMdbName, srcDbName, True)
        Catch ex As Exception
            s = ex.Message
        End Try
        Return s
    End Function

    ''' <summary>
    ''' Same in-place compact as the previous overload, but driven by a file path. The new
    ''' connection is never opened, so the Close check below does nothing.
    ''' </summary>
    Public Shared Function CompactDB(ByVal appPath As String, ByVal srcDBName As String) As String
        Dim srcDB As New Connection
        Dim M As New JRO.JetEngine
        Dim s As String
        s = ""
        Try
            srcDB.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & srcDBName
            If srcDB.State Then srcDB.Close()
            Dim dbName As String = Path.GetFileName(srcDBName)
            Dim w_path As String = appPath & workDirectory
            If Not Directory.Exists(w_path) Then Directory.CreateDirectory(w_path)
            If File.Exists(w_path & workMdbName) Then File.Delete(w_path & workMdbName)
            M.CompactDatabase("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & srcDBName, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & w_path & workMdbName)
            File.Copy(w_path & workMdbName, srcDBName, True)
        Catch ex As Exception
            s = ex.Message
        End Try
        Return s
    End Function

    ''' <summary>
    ''' Scans every table in the catalog. DB must be usable as an ADOX active connection. Any error
    ''' during enumeration leaves the result False.
    ''' </summary>
    Public Shared Function TableExist(ByRef DB As Connection, ByRef tableName As String) As Boolean
        Dim cat As New ADOX.Catalog
        Dim tbl As ADOX.Table
        Dim found As Boolean = False
        cat.ActiveConnection = DB
        Try
            For Each tbl In cat.Tables
                If tbl.Name = tableName Then
                    found = True
                    Exit For
                End If
            Next
        Catch
        End Try
        TableExist = found

    End Function
    ''' <summary>
    ''' If the table does not exist, the Tables lookup throws, the error is caught, and the result
    ''' is False.
    ''' </summary>
    Public Shared Function FieldExist(ByRef DB As Connection, ByRef tableName As String, ByRef fieldName As String) As Boolean
        Dim cat As New ADOX.Catalog
        Dim col As ADOX.Column
        Dim found As Boolean = False
        cat.ActiveConnection = DB
        Try
            For Each col In cat.Tables(tableName).Columns
                If col.Name = fieldName Then
                    found = True
                    Exit For
                End If
            Next
        Catch
        End Try
        FieldExist = found
    End Function
    ''' <summary>
    ''' A missing table or a clashing name fails silently. Callers can confirm the rename with
    ''' TableExist.
    ''' </summary>
    Public Shared Sub RenameTable(ByRef DB As Connection, ByRef OldTableName As String, ByRef NewTableName As String)
        Dim cat As New ADOX.Catalog
        cat.ActiveConnection = DB
        Try
            cat.Tables(OldTableName).Name() = NewTableName
        Catch
        End Try
    End Sub
    Public Shared Sub RenameField(ByRef DB As Connection, ByRef TableName As String, ByRef OldFieldName As String, ByRef NewFieldName As String)
        Dim cat As New ADOX.Catalog
        cat.ActiveConnection = DB
        Try
            cat.Tables(TableName).Columns(OldFieldName).Name() = NewFieldName
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' The type is assigned only when it differs. Errors are written to the console rather than
    ''' raised, so callers get no failure signal.
    ''' </summary>
    Public Shared Sub ChangeField(ByRef DB As Connection, ByRef TableName As String, ByRef FieldName As String, ByRef FieldType As ADOX.DataTypeEnum)
        Dim cat As New ADOX.Catalog
        cat.ActiveConnection = DB
        Try
            If cat.Tables(TableName).Columns(FieldName).Type <> FieldType Then
                cat.Tables(TableName).Columns(FieldName).Type = FieldType
            End If
        Catch ex As Exception
            Console.Write(ex.Message)
        End Try
    End Sub

End Class
