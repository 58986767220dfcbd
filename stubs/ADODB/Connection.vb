' Stands in for ADODB.Connection (Jet 4.0 on .mdb files, Jet Text and the ODBC Text driver) over SQLite:
' the file named by Data Source is an SQLite file; a text-file folder is read into an in-memory database.

Namespace ADODB

    Public Class Connection
        Private _cs As String = ""
        Private _props As Properties
        Private _level As Integer
        Friend Db As SqliteConnection
        ''' <summary>The folder of a text-file connection (Jet Text or the ODBC Text driver), else Nothing.</summary>
        Friend TextDir As String
        Friend TextHeader As Boolean = True

        Public Property ConnectionString As String
            Get
                Return _cs
            End Get
            Set(v As String)
                _cs = If(v, "")
            End Set
        End Property

        ''' <summary>Jet's Properties: index 5 is the Data Source; any named one can be set without effect.</summary>
        Public ReadOnly Property Properties As Properties
            Get
                If _props Is Nothing Then _props = New Properties(AddressOf PropertyList)
                Return _props
            End Get
        End Property

        Private Function PropertyList() As List(Of [Property])
            Dim kv = ParseConnectionString(_cs)
            Dim l As New List(Of [Property])
            For Each n In {"Provider", "Password", "User ID", "Mode", "Extended Properties", "Data Source"}
                l.Add(New [Property] With {.Name = n, .Value = If(kv.ContainsKey(n), kv(n), "")})
            Next
            Return l
        End Function

        Public ReadOnly Property State As Integer
            Get
                Return If(Db Is Nothing, ObjectStateEnum.adStateClosed, ObjectStateEnum.adStateOpen)
            End Get
        End Property

        ''' <summary>
        ''' UserID, Password and Options are ignored, and the Provider in the string is never
        ''' checked: any Data Source file is opened by SQLite.
        ''' </summary>
        Public Sub Open(Optional ConnectionString As String = "", Optional UserID As String = "", Optional Password As String = "", Optional Options As Integer = -1)
            If Db IsNot Nothing Then Throw New InvalidOperationException("The connection is already open.")
            If ConnectionString <> "" Then _cs = ConnectionString
            Dim kv = ParseConnectionString(_cs)
            Dim ext = If(kv.ContainsKey("Extended Properties"), kv("Extended Properties"), "")
            If kv.ContainsKey("Driver") AndAlso kv("Driver").IndexOf("Text", StringComparison.OrdinalIgnoreCase) >= 0 Then
                TextDir = ResolvePath(If(kv.ContainsKey("DBQ"), kv("DBQ"), If(kv.ContainsKey("DefaultDir"), kv("DefaultDir"), ".")))
            ElseIf ext.StartsWith("Text", StringComparison.OrdinalIgnoreCase) Then
                TextDir = ResolvePath(kv("Data Source"))
                TextHeader = ext.IndexOf("HDR=NO", StringComparison.OrdinalIgnoreCase) < 0
            End If
            Dim file As String
            If TextDir IsNot Nothing Then
                If Not Directory.Exists(TextDir) Then Throw New DirectoryNotFoundException(TextDir)
                file = ":memory:"
            Else
                If Not kv.ContainsKey("Data Source") Then Throw New ArgumentException("No Data Source in the connection string.")
                file = ResolvePath(kv("Data Source"))
                ' Jet opens only an existing file.
                If Not IO.File.Exists(file) Then Throw New FileNotFoundException("Could not find file '" & kv("Data Source") & "'.", file)
            End If
            JetFunctions.Register()
            Dim c As New SqliteConnection("Data Source=" & file & ";Version=3;")
            c.Open()
            Using cmd = c.CreateCommand()
                cmd.CommandText = "PRAGMA busy_timeout=5000"
                cmd.ExecuteNonQuery()
            End Using
            Db = c
            _level = 0
        End Sub

        Public Sub Close()
            If Db Is Nothing Then Throw New InvalidOperationException("The connection is already closed.")
            DropPrepared()
            Db.Close()
            Db.Dispose()
            Db = Nothing
            TextDir = Nothing
        End Sub

        Public Function Execute(CommandText As String, Optional ByRef RecordsAffected As Object = Nothing, Optional Options As Integer = -1) As Recordset
            ' Options is ignored here; ADO reads it for the command type and for flags such as
            ' adExecuteNoRecords.
            Return ExecuteWith(CommandText, Nothing, RecordsAffected)
        End Function

        ''' <summary>Runs one statement with positional values; a query gives an open Recordset, anything else Nothing.</summary>
        Friend Function ExecuteWith(sql As String, values As IList(Of Object), ByRef affected As Object) As Recordset
            RequireOpen()
            If JetSql.IsQuery(sql) Then
                Dim rs As New Recordset
                rs.OpenQuery(Me, sql, values, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                affected = 0
                Return rs
            End If
            affected = NonQuery(JetSql.Translate(sql, Me), values)
            ' A statement that returns no rows gives Nothing in this stub, where ADO gives a
            ' closed Recordset.
            Return Nothing
        End Function

        Private ReadOnly _prepared As New Dictionary(Of String, SqliteCommand)

        ''' <summary>Runs a statement. One with values is kept prepared and run again with new values (the driver
        ''' maps parameters in time that grows with the square of their count); any other statement drops them.</summary>
        Friend Function NonQuery(sql As String, values As IList(Of Object)) As Integer
            If sql = "" Then Return 0
            If values Is Nothing OrElse values.Count = 0 Then
                DropPrepared()
                Using cmd = MakeCommand(sql, values)
                    Return cmd.ExecuteNonQuery()
                End Using
            End If
            Dim prepared As SqliteCommand = Nothing
            If Not _prepared.TryGetValue(sql, prepared) Then
                prepared = MakeCommand(sql, values)
                _prepared(sql) = prepared
            Else
                Dim ordered = JetSql.BindOrder(sql, values)
                For k = 0 To ordered.Count - 1
                    prepared.Parameters(k).Value = JetSql.ToStored(ordered(k))
                Next
            End If
            Return prepared.ExecuteNonQuery()
        End Function

        Private Sub DropPrepared()
            For Each c In _prepared.Values
                c.Dispose()
            Next
            _prepared.Clear()
        End Sub

        Friend Function MakeCommand(sql As String, values As IList(Of Object)) As SqliteCommand
            RequireOpen()
            Dim cmd = Db.CreateCommand()
            If values IsNot Nothing Then values = JetSql.BindOrder(sql, values)
            cmd.CommandText = sql
            If values IsNot Nothing Then
                For Each v In values
                    cmd.Parameters.Add(New SqliteParameter With {.Value = JetSql.ToStored(v)})
                Next
            End If
            Return cmd
        End Function

        Friend Sub RequireOpen()
            If Db Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
        End Sub

        Public Function BeginTrans() As Integer
            RequireOpen()
            NonQuery(If(_level = 0, "BEGIN", "SAVEPOINT lvl" & _level), Nothing)
            _level += 1
            Return _level
        End Function

        Public Sub CommitTrans()
            If _level = 0 Then Throw New InvalidOperationException("No transaction is active.")
            _level -= 1
            NonQuery(If(_level = 0, "COMMIT", "RELEASE lvl" & _level), Nothing)
        End Sub

        Public Sub RollbackTrans()
            If _level = 0 Then Throw New InvalidOperationException("No transaction is active.")
            _level -= 1
            NonQuery(If(_level = 0, "ROLLBACK", "ROLLBACK TO lvl" & _level & "; RELEASE lvl" & _level), Nothing)
        End Sub

        ''' <summary>adSchemaTables (TABLE_NAME, TABLE_TYPE) and adSchemaColumns (TABLE_NAME, COLUMN_NAME, DATA_TYPE),
        ''' restricted by {catalog, schema, table[, column]}.</summary>
        Public Function OpenSchema(Schema As SchemaEnum, Optional Restrictions As Object = Nothing) As Recordset
            RequireOpen()
            Dim r = TryCast(Restrictions, Object())
            Dim tbl = If(r IsNot Nothing AndAlso r.Length > 2, r(2), Nothing)
            Dim col = If(r IsNot Nothing AndAlso r.Length > 3, r(3), Nothing)
            Dim rows As New List(Of Object())
            For Each t In TableNames(True)
                If tbl IsNot Nothing AndAlso Not String.Equals(CStr(tbl), t(0), StringComparison.OrdinalIgnoreCase) Then Continue For
                If Schema = SchemaEnum.adSchemaTables Then
                    rows.Add(New Object() {t(0), If(t(1) = "view", "VIEW", "TABLE")})
                Else
                    For Each c In ColumnsOf(t(0))
                        If col IsNot Nothing AndAlso Not String.Equals(CStr(col), c.Name, StringComparison.OrdinalIgnoreCase) Then Continue For
                        rows.Add(New Object() {t(0), c.Name, JetSql.AdoTypeOf(c.DeclType)})
                    Next
                End If
            Next
            Dim rs As New Recordset
            ' Any schema other than adSchemaTables gives column rows here, and only the listed
            ' fields exist, whereas ADO also returns TABLE_CATALOG, TABLE_SCHEMA and further
            ' fields.
            If Schema = SchemaEnum.adSchemaTables Then
                rs.OpenRows({"TABLE_NAME", "TABLE_TYPE"}, rows)
            Else
                rs.OpenRows({"TABLE_NAME", "COLUMN_NAME", "DATA_TYPE"}, rows)
            End If
            Return rs
        End Function

        ''' <summary>Names and kinds ("table"/"view") of the user tables, in creation order.</summary>
        Friend Function TableNames(withViews As Boolean) As List(Of String())
            Dim l As New List(Of String())
            Using cmd = MakeCommand("SELECT name, type FROM sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite\_%' ESCAPE '\' ORDER BY rowid", Nothing)
                Using rd = cmd.ExecuteReader()
                    While rd.Read()
                        If withViews OrElse rd.GetString(1) = "table" Then l.Add({rd.GetString(0), rd.GetString(1)})
                    End While
                End Using
            End Using
            Return l
        End Function

        Private _dotted As Dictionary(Of String, HashSet(Of String))
        Private _dottedVersion As Long = -1

        ''' <summary>For each view, its column names with a dot in them ("Tbl.Col"), read again when the schema changes.</summary>
        Friend Function DottedViewColumns() As Dictionary(Of String, HashSet(Of String))
            Dim version As Long
            Using cmd = MakeCommand("PRAGMA schema_version", Nothing)
                version = Convert.ToInt64(cmd.ExecuteScalar())
            End Using
            If version <> _dottedVersion Then
                _dotted = New Dictionary(Of String, HashSet(Of String))(StringComparer.OrdinalIgnoreCase)
                For Each t In TableNames(True).Where(Function(x) x(1) = "view")
                    _dotted(t(0)) = New HashSet(Of String)(ColumnsOf(t(0)).Select(Function(c) c.Name).Where(Function(n) n.Contains(".")), StringComparer.OrdinalIgnoreCase)
                Next
                _dottedVersion = version
            End If
            Return _dotted
        End Function

        Friend Class ColumnInfo
            Public Name As String
            Public DeclType As String
            Public Pk As Integer
        End Class

        Friend Function ColumnsOf(table As String) As List(Of ColumnInfo)
            Dim l As New List(Of ColumnInfo)
            Using cmd = MakeCommand("PRAGMA table_info(" & JetSql.Quote(table) & ")", Nothing)
                Using rd = cmd.ExecuteReader()
                    While rd.Read()
                        l.Add(New ColumnInfo With {.Name = rd.GetString(1), .DeclType = If(rd.IsDBNull(2), "", rd.GetString(2)), .Pk = Convert.ToInt32(rd.GetValue(5))})
                    End While
                End Using
            End Using
            Return l
        End Function

        ''' <summary>Key=value pairs of an OLE DB or ODBC connection string; values may be quoted or in braces.</summary>
        Friend Shared Function ParseConnectionString(s As String) As Dictionary(Of String, String)
            Dim d As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim i = 0
            While i < s.Length
                Dim eq = s.IndexOf("="c, i)
                If eq < 0 Then Exit While
                Dim key = s.Substring(i, eq - i).Trim(" "c, ";"c)
                Dim j = eq + 1
                While j < s.Length AndAlso s(j) = " "c
                    j += 1
                End While
                Dim value As String
                If j < s.Length AndAlso (s(j) = """"c OrElse s(j) = "'"c OrElse s(j) = "{"c) Then
                    Dim close = If(s(j) = "{"c, "}"c, s(j))
                    Dim k = s.IndexOf(close, j + 1)
                    If k < 0 Then k = s.Length
                    value = s.Substring(j + 1, k - j - 1)
                    i = k + 1
                    Dim semi = s.IndexOf(";"c, Math.Min(i, s.Length))
                    i = If(semi < 0, s.Length, semi + 1)
                Else
                    Dim semi = s.IndexOf(";"c, j)
                    If semi < 0 Then semi = s.Length
                    value = s.Substring(j, semi - j).Trim()
                    i = semi + 1
                End If
                If key <> "" Then d(key) = value
            End While
            Return d
        End Function

        ''' <summary>A Windows path as the code writes it, found on this file system: backslashes become
        ''' separators and each part that is not there as written is matched without regard to case.</summary>
        Friend Shared Function ResolvePath(p As String) As String
            If Path.DirectorySeparatorChar = "\"c Then Return p
            p = p.Replace("\"c, "/"c)
            If File.Exists(p) OrElse Directory.Exists(p) Then Return p
            Dim parts = p.Split("/"c)
            Dim cur = If(p.StartsWith("/"), "/", "")
            For n = 0 To parts.Length - 1
                Dim part = parts(n)
                If part = "" Then Continue For
                Dim nextPath = If(cur = "", part, Path.Combine(cur, part))
                If Not File.Exists(nextPath) AndAlso Not Directory.Exists(nextPath) Then
                    Dim dir = If(cur = "", ".", cur)
                    Dim found As String = Nothing
                    If Directory.Exists(dir) Then
                        found = Directory.EnumerateFileSystemEntries(dir).FirstOrDefault(Function(e) String.Equals(Path.GetFileName(e), part, StringComparison.OrdinalIgnoreCase))
                    End If
                    If found Is Nothing Then
                        ' Not there (a file about to be made): the rest stays as written.
                        Return String.Join("/", {nextPath}.Concat(parts.Skip(n + 1)))
                    End If
                    nextPath = If(cur = "", Path.GetFileName(found), found)
                End If
                cur = nextPath
            Next
            Return cur
        End Function
    End Class
End Namespace
