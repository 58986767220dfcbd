' Stands in for ADODB.Command, Parameter and Parameters (over SQLite). Jet binds parameters by position:
' the n-th distinct @name or the n-th ? takes the n-th value.

Namespace ADODB

    Public Class Command
        Private _text As String = ""
        Private _params As Parameters

        Public Property ActiveConnection As Connection
        Public Property CommandText As String
            Get
                Return _text
            End Get
            Set(v As String)
                _text = If(v, "")
                _params = Nothing
            End Set
        End Property

        ''' <summary>The appended parameters; when none were appended, those the SQL names (ADO's Refresh).</summary>
        Public ReadOnly Property Parameters As Parameters
            Get
                If _params Is Nothing Then
                    _params = New Parameters
                    For Each n In JetSql.ParameterNames(_text)
                        _params.Derived.Add(New Parameter With {.Name = n})
                    Next
                End If
                Return _params
            End Get
        End Property

        Public Function CreateParameter(Optional Name As String = "", Optional Type As DataTypeEnum = 0, Optional Direction As ParameterDirectionEnum = ParameterDirectionEnum.adParamInput, Optional Size As Integer = 0, Optional Value As Object = Nothing) As Parameter
            ' Type, Direction and Size are dropped here, unlike ADO, which keeps them on the
            ' Parameter; only Name and Value reach the statement.
            Return New Parameter With {.Name = Name, .Value = If(Value, DBNull.Value)}
        End Function

        Public Function Execute(Optional ByRef RecordsAffected As Object = Nothing, Optional ByRef Parameters As Object = Nothing, Optional Options As Integer = -1) As Recordset
            If ActiveConnection Is Nothing Then Throw New InvalidOperationException("The connection cannot be used to perform this operation.")
            ' The Parameters and Options arguments are ignored here, while ADO would bind values
            ' passed in Parameters; only the collection's values are bound.
            Return ActiveConnection.ExecuteWith(_text, Values(), RecordsAffected)
        End Function

        Friend Function Values() As List(Of Object)
            Return Me.Parameters.All().Select(Function(p) p.Value).ToList()
        End Function
    End Class

    ''' <summary>The class name that 007 writes with New (frmEnt_CoDataMonthUpdate.vb).</summary>
    Public Class CommandClass
        Inherits Command
    End Class

    Public Class Parameter
        Friend Name As String = ""
        Public Property Value As Object = DBNull.Value
    End Class

    Public Class Parameters
        Private ReadOnly _appended As New List(Of Parameter)
        Friend ReadOnly Derived As New List(Of Parameter)

        Public Sub Append(Obj As Object)
            _appended.Add(CType(Obj, Parameter))
        End Sub

        Friend Function All() As List(Of Parameter)
            Return If(_appended.Count > 0, _appended, Derived)
        End Function

        Default Public ReadOnly Property Item(Index As Object) As Parameter
            Get
                Return NamedItems.ByNameOrOrdinal(All(), Index, Function(x) x.Name)
            End Get
        End Property
    End Class

    ''' <summary>ADO's collection lookup: by name (case ignored) or by ordinal.</summary>
    Friend Module NamedItems
        Friend Function ByNameOrOrdinal(Of T)(l As List(Of T), key As Object, name As Func(Of T, String)) As T
            If TypeOf key Is String Then
                Dim found = l.Find(Function(x) String.Equals(name(x), CStr(key), StringComparison.OrdinalIgnoreCase))
                If found Is Nothing Then Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal.")
                Return found
            End If
            Return l(CInt(key))
        End Function
    End Module
End Namespace
