' Stands in for the Field, Fields, Property and Properties objects of the ADODB COM library (over SQLite).
Namespace ADODB

    ''' <summary>One column of a Recordset; its Value reads and writes the current row.</summary>
    Public Class Field
        Implements IConvertible
        Friend ReadOnly Owner As Recordset
        Friend ReadOnly Index As Integer
        Private _props As Properties

        Friend Sub New(owner As Recordset, index As Integer)
            Me.Owner = owner
            Me.Index = index
        End Sub

        ''' <summary>
        ''' Name, Value, Type and Properties are the only members of ADO's Field here. ADO's
        ''' DefinedSize, ActualSize, OriginalValue, UnderlyingValue and Attributes are absent.
        ''' </summary>
        Public ReadOnly Property Name As String
            Get
                Return Owner.Cols(Index).Name
            End Get
        End Property

        Public Property Value As Object
            Get
                Return Owner.GetValue(Index)
            End Get
            Set(v As Object)
                Owner.SetValue(Index, v)
            End Set
        End Property

        Public ReadOnly Property Type As DataTypeEnum
            Get
                Return Owner.Cols(Index).AdoType
            End Get
        End Property

        ''' <summary>Dynamic properties such as "Optimize": kept, without effect.</summary>
        Public ReadOnly Property Properties As Properties
            Get
                ' The list starts empty and has no source, so a provider property that ADO fills
                ' in for a field, such as BASECOLUMNNAME, reads Nothing here.
                If _props Is Nothing Then _props = New Properties(Nothing)
                Return _props
            End Get
        End Property

        ' A Field handed where a value is wanted (DispPrice(rs.Fields("x"))) converts through its Value.
        Private Function Conv() As IConvertible
            Dim v = Value
            If TypeOf v Is DBNull Then Throw New InvalidCastException("Null value in field " & Name)
            Return CType(v, IConvertible)
        End Function
        Public Function GetTypeCode() As TypeCode Implements IConvertible.GetTypeCode
            Return Convert.GetTypeCode(Value)
        End Function
        Public Function ToBoolean(p As IFormatProvider) As Boolean Implements IConvertible.ToBoolean
            Return Conv().ToBoolean(p)
        End Function
        Public Function ToChar(p As IFormatProvider) As Char Implements IConvertible.ToChar
            Return Conv().ToChar(p)
        End Function
        Public Function ToSByte(p As IFormatProvider) As SByte Implements IConvertible.ToSByte
            Return Conv().ToSByte(p)
        End Function
        Public Function ToByte(p As IFormatProvider) As Byte Implements IConvertible.ToByte
            Return Conv().ToByte(p)
        End Function
        Public Function ToInt16(p As IFormatProvider) As Short Implements IConvertible.ToInt16
            Return Conv().ToInt16(p)
        End Function
        Public Function ToUInt16(p As IFormatProvider) As UShort Implements IConvertible.ToUInt16
            Return Conv().ToUInt16(p)
        End Function
        Public Function ToInt32(p As IFormatProvider) As Integer Implements IConvertible.ToInt32
            Return Conv().ToInt32(p)
        End Function
        Public Function ToUInt32(p As IFormatProvider) As UInteger Implements IConvertible.ToUInt32
            Return Conv().ToUInt32(p)
        End Function
        Public Function ToInt64(p As IFormatProvider) As Long Implements IConvertible.ToInt64
            Return Conv().ToInt64(p)
        End Function
        Public Function ToUInt64(p As IFormatProvider) As ULong Implements IConvertible.ToUInt64
            Return Conv().ToUInt64(p)
        End Function
        Public Function ToSingle(p As IFormatProvider) As Single Implements IConvertible.ToSingle
            Return Conv().ToSingle(p)
        End Function
        Public Function ToDouble(p As IFormatProvider) As Double Implements IConvertible.ToDouble
            Return Conv().ToDouble(p)
        End Function
        Public Function ToDecimal(p As IFormatProvider) As Decimal Implements IConvertible.ToDecimal
            Return Conv().ToDecimal(p)
        End Function
        Public Function ToDateTime(p As IFormatProvider) As Date Implements IConvertible.ToDateTime
            Return Conv().ToDateTime(p)
        End Function
        Public Overloads Function ToString(p As IFormatProvider) As String Implements IConvertible.ToString
            Dim v = Value
            If TypeOf v Is DBNull Then Return ""
            Return Convert.ToString(v, p)
        End Function
        Public Function ToType(t As System.Type, p As IFormatProvider) As Object Implements IConvertible.ToType
            Return Convert.ChangeType(Value, t, p)
        End Function
    End Class

    ''' <summary>The columns of a Recordset, by name ("Col" or "Tbl.Col"), by index, or enumerated.</summary>
    Public Class Fields
        Implements IEnumerable
        Private ReadOnly _rs As Recordset
        Friend Sub New(rs As Recordset)
            _rs = rs
        End Sub

        Default Public ReadOnly Property Item(Index As Object) As Field
            Get
                Return New Field(_rs, _rs.ColumnIndex(Index))
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _rs.Cols.Count
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator Implements IEnumerable.GetEnumerator
            Dim l As New List(Of Field)
            For i = 0 To _rs.Cols.Count - 1
                l.Add(New Field(_rs, i))
            Next
            Return l.GetEnumerator()
        End Function
    End Class

    Public Class [Property]
        Friend Name As String
        Public Property Value As Object
    End Class

    ''' <summary>Named properties: a name not yet there is added, so Jet's settings can be set without effect.</summary>
    Public Class Properties
        Private ReadOnly _list As New List(Of [Property])
        Private ReadOnly _source As Func(Of List(Of [Property]))

        ''' <param name="source">Gives the current list (a Connection's come from its connection string).</param>
        Friend Sub New(source As Func(Of List(Of [Property])))
            _source = source
        End Sub

        Default Public ReadOnly Property Item(Index As Object) As [Property]
            Get
                Dim l = If(_source Is Nothing, _list, _source())
                If TypeOf Index Is String Then
                    Dim p = l.Find(Function(x) String.Equals(x.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    If p Is Nothing Then
                        p = _list.Find(Function(x) String.Equals(x.Name, CStr(Index), StringComparison.OrdinalIgnoreCase))
                    End If
                    ' A name found in neither list is added with Value Nothing and returned, where
                    ' ADO raises an item-not-found error for a name the collection lacks.
                    If p Is Nothing Then
                        p = New [Property] With {.Name = CStr(Index)}
                        _list.Add(p)
                    End If
                    Return p
                End If
                ' A number past the end throws ArgumentOutOfRangeException from the List here,
                ' whereas ADO raises its own item-not-found error.
                Return l(CInt(Index))
            End Get
        End Property
    End Class
End Namespace
