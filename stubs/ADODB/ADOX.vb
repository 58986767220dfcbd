' Stands in for ADOX (ADO Extensions for DDL) over SQLite: the tables and columns of a database,
' renames through ALTER TABLE, new tables through CREATE TABLE.
Namespace ADOX

    Public Class Catalog
        Private _cn As ADODB.Connection
        Public Property ActiveConnection As Object
            Get
                Return _cn
            End Get
            Set(v As Object)
                ' Real ADOX also takes a connection string here and opens it; this stub takes only
                ' an ADODB.Connection, and a string fails the cast.
                _cn = CType(v, ADODB.Connection)
            End Set
        End Property

        Friend ReadOnly Property Conn As ADODB.Connection
            Get
                If _cn Is Nothing OrElse _cn.State = 0 Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
                Return _cn
            End Get
        End Property

        Public ReadOnly Property Tables As Tables
            Get
                Return New Tables(Me)
            End Get
        End Property
    End Class

    Public Class Tables
        Implements IEnumerable
        Private ReadOnly _cat As Catalog
        Friend Sub New(cat As Catalog)
            _cat = cat
        End Sub

        Private Function List() As List(Of Table)
            Return _cat.Conn.TableNames(True).Select(Function(t) New Table With {.ParentCatalog = _cat, .Stored = t(0)}).ToList()
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List().GetEnumerator()
        End Function

        Default Public ReadOnly Property Item(Item_ As Object) As Table
            Get
                Return ADODB.NamedItems.ByNameOrOrdinal(List(), Item_, Function(x) x.Name)
            End Get
        End Property

        Public Sub Delete(Item_ As Object)
            Dim t = Me.Item(Item_)
            Dim isView = _cat.Conn.TableNames(True).Any(Function(x) x(0) = t.Name AndAlso x(1) = "view")
            _cat.Conn.NonQuery(If(isView, "DROP VIEW ", "DROP TABLE ") & ADODB.JetSql.Quote(t.Name), Nothing)
        End Sub

        ''' <summary>Creates a new Table with the columns appended to it.</summary>
        Public Sub Append(Item_ As Object)
            Dim t = CType(Item_, Table)
            Dim defs = t.Columns.Pending.Select(Function(c) ADODB.JetSql.Quote(c.Name) & " " & ADODB.JetSql.JetTypeName(c.Type, c.DefinedSize))
            _cat.Conn.NonQuery("CREATE TABLE " & ADODB.JetSql.Quote(t.Name) & " (" & String.Join(", ", defs) & ")", Nothing)
            t.ParentCatalog = _cat
            t.Stored = t.Name
        End Sub
    End Class

    Public Class Table
        Private _name As String = ""
        Private _columns As Columns
        ''' <summary>The name the table has in the database; Nothing until it is appended.</summary>
        Friend Stored As String

        Public Property ParentCatalog As Catalog

        Public Property Name As String
            Get
                Return If(Stored, _name)
            End Get
            Set(v As String)
                If Stored IsNot Nothing Then
                    ParentCatalog.Conn.NonQuery("ALTER TABLE " & ADODB.JetSql.Quote(Stored) & " RENAME TO " & ADODB.JetSql.Quote(v), Nothing)
                    Stored = v
                End If
                _name = v
            End Set
        End Property

        Public ReadOnly Property Columns As Columns
            Get
                If _columns Is Nothing Then _columns = New Columns(Me)
                Return _columns
            End Get
        End Property
    End Class

    Public Class Columns
        Implements IEnumerable
        Private ReadOnly _table As Table
        Friend ReadOnly Pending As New List(Of Column)
        Friend Sub New(table As Table)
            _table = table
        End Sub

        Private Function List() As List(Of Column)
            If _table.Stored Is Nothing Then Return Pending
            Return _table.ParentCatalog.Conn.ColumnsOf(_table.Stored).Select(Function(c) New Column With {.Owner = _table, .Stored = c.Name, .DeclType = c.DeclType}).ToList()
        End Function

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Return List().GetEnumerator()
        End Function

        Default Public ReadOnly Property Item(Item_ As Object) As Column
            Get
                Return ADODB.NamedItems.ByNameOrOrdinal(List(), Item_, Function(x) x.Name)
            End Get
        End Property

        ''' <summary>Adds a column to a table not yet appended to the catalog.</summary>
        Public Sub Append(Item_ As Object, Optional Type As DataTypeEnum = DataTypeEnum.adVarWChar, Optional DefinedSize As Integer = 0)
            ' Real ADOX adds a column to a table already in the catalog through this call; this
            ' stub throws instead.
            If _table.Stored IsNot Nothing Then Throw New InvalidOperationException("Columns can be appended only to a new table.")
            Pending.Add(New Column With {.Name = CStr(Item_), .Type = Type, .DefinedSize = DefinedSize})
        End Sub
    End Class

    Public Class Column
        Private _name As String = ""
        Private _type As DataTypeEnum
        Private _props As ADODB.Properties
        Friend Owner As Table
        Friend Stored As String
        Friend DeclType As String
        Friend DefinedSize As Integer

        Public Property Name As String
            Get
                Return If(Stored, _name)
            End Get
            Set(v As String)
                If Stored IsNot Nothing Then
                    Owner.ParentCatalog.Conn.NonQuery("ALTER TABLE " & ADODB.JetSql.Quote(Owner.Stored) & " RENAME COLUMN " & ADODB.JetSql.Quote(Stored) & " TO " & ADODB.JetSql.Quote(v), Nothing)
                    Stored = v
                End If
                _name = v
            End Set
        End Property

        Public Property Type As DataTypeEnum
            Get
                Return If(Stored Is Nothing, _type, CType(ADODB.JetSql.AdoTypeOf(DeclType), DataTypeEnum))
            End Get
            Set(v As DataTypeEnum)
                ' As in ADOX, the type of a column already in a table cannot be changed.
                If Stored IsNot Nothing Then Throw New InvalidOperationException("Operation is not allowed in this context.")
                _type = v
            End Set
        End Property

        ''' <summary>Jet's column properties ("Jet OLEDB:Allow Zero Length"): set without effect.</summary>
        Public ReadOnly Property Properties As ADODB.Properties
            Get
                If _props Is Nothing Then _props = New ADODB.Properties(Nothing)
                Return _props
            End Get
        End Property
    End Class
End Namespace
