' Stands in for ADODB.Recordset (Jet 4.0) over SQLite: the rows of a query are held in memory (a client
' cursor); edits, new rows and deletes are written at once to the table the SELECT reads, by its rowid.

Namespace ADODB

    ''' <summary>
    ''' Imitates ADODB.Recordset over SQLite. OpenQuery reads every row of the query into memory,
    ''' and Filter and Find work on that list. AddNew, Update and Delete write to the single table
    ''' the SELECT reads, located by rowid, as soon as they are called.
    ''' </summary>
    Public Class Recordset
        Friend Class Col
            Public Name As String       ' the name ADO gives: "Col", or "Tbl.Col" where two tables share Col
            Public Plain As String      ' the column name without its table
            Public Qual As String = ""  ' the table or alias named before it
            Public Source As String     ' the column of the written table it reads, or Nothing
            Public DeclType As String = ""
            Public AdoType As DataTypeEnum
        End Class
        Friend Class Row
            Public Values As Object()
            Public Key As Object
            Public Serial As Integer
        End Class

        Friend Cols As New List(Of Col)
        Private _names As New Dictionary(Of String, Integer)   ' names already looked up, for speed
        Private _rows As New List(Of Row)
        Private _view As New List(Of Row)
        Private _pos As Integer
        Private _open As Boolean
        Private _conn As Connection
        Private _target As String         ' the table that edits go to, or Nothing
        Private _rowidName As String
        Private _lock As LockTypeEnum = LockTypeEnum.adLockReadOnly
        Private _edit As Object()         ' the current row being edited or added
        Private _adding As Boolean
        Private _deleted As Boolean       ' the current row was deleted; MoveNext stays on the row now at _pos
        Private _filter As Object = 0
        Private _serial As Integer

        Public Property CursorLocation As CursorLocationEnum = CursorLocationEnum.adUseServer
        Public Property CursorType As CursorTypeEnum = CursorTypeEnum.adOpenForwardOnly

        Public ReadOnly Property ActiveConnection As Connection
            Get
                Return _conn
            End Get
        End Property

        ''' <summary>
        ''' Options is ignored here, while ADO uses it to tell whether Source is a table name, a
        ''' stored query or SQL text.
        ''' </summary>
        Public Sub Open(Optional Source As Object = Nothing, Optional ActiveConnection As Object = Nothing, Optional CursorType As CursorTypeEnum = -1, Optional LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified, Optional Options As Integer = -1)
            If _open Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
            Dim cmd = TryCast(Source, Command)
            If cmd IsNot Nothing Then
                OpenQuery(If(cmd.ActiveConnection, CType(ActiveConnection, Connection)), cmd.CommandText, cmd.Values(), CursorType, LockType)
            Else
                OpenQuery(CType(ActiveConnection, Connection), CStr(Source), Nothing, CursorType, LockType)
            End If
        End Sub

        Friend Sub OpenQuery(conn As Connection, sql As String, values As IList(Of Object), ct As CursorTypeEnum, lt As LockTypeEnum)
            If conn Is Nothing Then Throw New InvalidOperationException("The connection cannot be used to perform this operation.")
            conn.RequireOpen()
            _conn = conn
            If ct <> -1 Then Me.CursorType = ct
            If CursorLocation = CursorLocationEnum.adUseClient Then Me.CursorType = CursorTypeEnum.adOpenStatic
            _lock = If(lt = LockTypeEnum.adLockUnspecified, LockTypeEnum.adLockReadOnly, lt)
            Dim q = JetSql.PrepareQuery(sql, conn)
            Cols = New List(Of Col)
            _rows = New List(Of Row)
            _target = q.Target
            _rowidName = q.RowidName
            Using c = conn.MakeCommand(q.Sql, values)
                Using rd = c.ExecuteReader()
                    Dim n = rd.FieldCount - If(_rowidName IsNot Nothing, 1, 0)
                    Dim unnamed = 1000
                    For i = 0 To n - 1
                        Dim col As New Col With {.Plain = rd.GetName(i), .DeclType = If(rd.GetDataTypeName(i), "")}
                        If q.Labels IsNot Nothing AndAlso q.Labels.Count = n Then
                            ' Jet names an expression without AS "Expr1000", "Expr1001", ...
                            col.Plain = If(q.Labels(i).Name, "Expr" & unnamed)
                            If q.Labels(i).Name Is Nothing Then unnamed += 1
                            col.Qual = q.Labels(i).Qual
                            col.Source = q.Labels(i).Source
                            col.DeclType = If(q.Labels(i).DeclType, "")
                        End If
                        col.AdoType = JetSql.AdoTypeOf(col.DeclType)
                        Cols.Add(col)
                    Next
                    While rd.Read()
                        Dim r As New Row With {.Values = New Object(n - 1) {}}
                        For i = 0 To n - 1
                            r.Values(i) = JetSql.FromStored(JetSql.RawValue(rd, i), Cols(i).DeclType)
                        Next
                        If _rowidName IsNot Nothing Then r.Key = rd.GetValue(n)
                        AddRow(r)
                    End While
                End Using
            End Using
            If q.Pivot IsNot Nothing Then PivotRows(q.Pivot)
            NameColumns()
            _open = True
            _filter = 0
            Reset(_rows)
        End Sub

        ''' <summary>A recordset of rows made here (OpenSchema).</summary>
        Friend Sub OpenRows(names As String(), rows As List(Of Object()))
            Cols = New List(Of Col)
            _rows = New List(Of Row)
            For Each n In names
                Cols.Add(New Col With {.Plain = n, .AdoType = CType(130, DataTypeEnum)})
            Next
            For Each v In rows
                AddRow(New Row With {.Values = v})
            Next
            NameColumns()
            _open = True
            Reset(_rows)
        End Sub

        Private Sub AddRow(r As Row)
            _serial += 1
            r.Serial = _serial
            _rows.Add(r)
        End Sub

        ''' <summary>TRANSFORM: the inner query gave the row headings, then the pivot value, then the aggregate;
        ''' one row per row heading, one column per pivot value in ascending order.</summary>
        Private Sub PivotRows(p As JetSql.PivotSpec)
            Dim keyCount = Cols.Count - 2
            Dim heads = _rows.Select(Function(r) r.Values(keyCount)).Distinct().ToList()
            Dim nulls = heads.Where(Function(h) TypeOf h Is DBNull).ToList()
            heads = heads.Where(Function(h) Not TypeOf h Is DBNull).OrderBy(Function(h) h, Comparer(Of Object).Create(AddressOf JetSql.CompareValues)).ToList()
            heads.InsertRange(0, nulls)
            If p.Columns IsNot Nothing Then heads = p.Columns.Cast(Of Object)().ToList()
            Dim valueCol = Cols(keyCount + 1)
            Cols.RemoveRange(keyCount, 2)
            For Each h In heads
                Dim nm = If(TypeOf h Is DBNull, "<>", Convert.ToString(h))
                Cols.Add(New Col With {.Plain = nm, .DeclType = valueCol.DeclType, .AdoType = valueCol.AdoType})
            Next
            Dim outRows As New List(Of Row)
            Dim byKey As New Dictionary(Of String, Row)
            For Each r In _rows
                Dim k = String.Join(ChrW(1), r.Values.Take(keyCount).Select(Function(v) If(TypeOf v Is DBNull, ChrW(2), Convert.ToString(v))))
                Dim o As Row = Nothing
                If Not byKey.TryGetValue(k, o) Then
                    o = New Row With {.Values = New Object(keyCount + heads.Count - 1) {}, .Serial = r.Serial}
                    Array.Copy(r.Values, o.Values, keyCount)
                    For i = keyCount To o.Values.Length - 1
                        o.Values(i) = DBNull.Value
                    Next
                    byKey(k) = o
                    outRows.Add(o)
                End If
                Dim hi = heads.FindIndex(Function(h) JetSql.CompareValues(h, r.Values(keyCount)) = 0)
                If hi >= 0 Then o.Values(keyCount + hi) = r.Values(keyCount + 1)
            Next
            _rows = outRows
            _target = Nothing
            _rowidName = Nothing
        End Sub

        ''' <summary>Jet's names: a column name that two tables of the query share is named "Tbl.Col".</summary>
        Private Sub NameColumns()
            _names.Clear()
            For Each c In Cols
                Dim same = Cols.Where(Function(x) String.Equals(x.Plain, c.Plain, StringComparison.OrdinalIgnoreCase)).Count()
                c.Name = If(same > 1 AndAlso c.Qual <> "", c.Qual & "." & c.Plain, c.Plain)
            Next
        End Sub

        Private Sub Reset(rows As List(Of Row))
            _view = New List(Of Row)(rows)
            _pos = 0
            _edit = Nothing
            _adding = False
            _deleted = False
        End Sub

        ''' <summary>Field names match as in ADO on Japanese Jet: without regard to case or to the width of kana.</summary>
        Private Shared Function NameEq(a As String, b As String) As Boolean
            Return Globalization.CultureInfo.InvariantCulture.CompareInfo.Compare(a, b, Globalization.CompareOptions.IgnoreCase Or Globalization.CompareOptions.IgnoreWidth Or Globalization.CompareOptions.IgnoreKanaType) = 0
        End Function

        Friend Function ColumnIndex(Index As Object) As Integer
            RequireOpen()
            If TypeOf Index Is String Then
                Dim s = CStr(Index)
                Dim i As Integer
                If _names.TryGetValue(s, i) Then Return i
                i = Cols.FindIndex(Function(c) NameEq(c.Name, s))
                If i < 0 AndAlso s.Contains(".") Then
                    Dim q = s.Substring(0, s.LastIndexOf("."c)), p = s.Substring(s.LastIndexOf("."c) + 1)
                    i = Cols.FindIndex(Function(c) NameEq(c.Qual, q) AndAlso NameEq(c.Plain, p))
                    If i < 0 Then i = Cols.FindIndex(Function(c) NameEq(c.Plain, p))
                End If
                If i < 0 Then i = Cols.FindIndex(Function(c) NameEq(c.Plain, s))
                If i < 0 Then Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal. (" & s & ")")
                _names(s) = i
                Return i
            End If
            Dim n = CInt(Index)
            If n < 0 OrElse n >= Cols.Count Then Throw New IndexOutOfRangeException("Item cannot be found in the collection corresponding to the requested name or ordinal.")
            Return n
        End Function

        Private Sub RequireOpen()
            If Not _open Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
        End Sub

        Private Function Current() As Row
            RequireOpen()
            If _deleted Then Throw New InvalidOperationException("Row handle referred to a deleted row or a row marked for deletion.")
            If _pos < 0 OrElse _pos >= _view.Count Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.")
            Return _view(_pos)
        End Function

        Friend Function GetValue(i As Integer) As Object
            If _edit IsNot Nothing Then Return _edit(i)
            Return Current().Values(i)
        End Function

        Friend Sub SetValue(i As Integer, v As Object)
            If _lock = LockTypeEnum.adLockReadOnly Then Throw New InvalidOperationException("Current Recordset does not support updating. This may be a limitation of the provider, or of the selected locktype.")
            If _edit Is Nothing Then _edit = CType(Current().Values.Clone(), Object())
            _edit(i) = JetSql.FromStored(JetSql.ToStored(v), Cols(i).DeclType)
        End Sub

        Public ReadOnly Property Fields As Fields
            Get
                Return New Fields(Me)
            End Get
        End Property

        Default Public ReadOnly Property Item(Index As Object) As Field
            Get
                Return New Field(Me, ColumnIndex(Index))
            End Get
        End Property

        Public ReadOnly Property State As Integer
            Get
                Return If(_open, ObjectStateEnum.adStateOpen, ObjectStateEnum.adStateClosed)
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                RequireOpen()
                Return _view.Count = 0 OrElse _pos >= _view.Count
            End Get
        End Property

        Public ReadOnly Property BOF As Boolean
            Get
                RequireOpen()
                Return _pos < 0 OrElse _view.Count = 0
            End Get
        End Property

        ''' <summary>-1 for a forward-only server cursor, as Jet gives; else the rows in view.</summary>
        Public ReadOnly Property RecordCount As Integer
            Get
                RequireOpen()
                If CursorType = CursorTypeEnum.adOpenForwardOnly AndAlso CursorLocation <> CursorLocationEnum.adUseClient Then Return -1
                Return _view.Count
            End Get
        End Property

        Private Sub BeforeMove()
            RequireOpen()
            If _edit IsNot Nothing Then Update()
        End Sub

        Public Sub MoveFirst()
            BeforeMove()
            If _view.Count = 0 Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.")
            _deleted = False
            _pos = 0
        End Sub

        Public Sub MoveLast()
            BeforeMove()
            If _view.Count = 0 Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.")
            _deleted = False
            _pos = _view.Count - 1
        End Sub

        Public Sub MoveNext()
            BeforeMove()
            If _pos >= _view.Count AndAlso Not _deleted Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.")
            If Not _deleted Then _pos += 1
            _deleted = False
        End Sub

        Public Sub MovePrevious()
            BeforeMove()
            ' A forward-only cursor can still move back here, while ADO raises an error on
            ' MovePrevious for adOpenForwardOnly.
            If _pos < 0 Then Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.")
            _deleted = False
            _pos -= 1
        End Sub

        Public Property Bookmark As Object
            Get
                Return CDbl(Current().Serial)
            End Get
            Set(v As Object)
                BeforeMove()
                Dim i = _view.FindIndex(Function(r) r.Serial = CInt(v))
                If i < 0 Then Throw New InvalidOperationException("Bookmark is invalid.")
                _deleted = False
                _pos = i
            End Set
        End Property

        ''' <summary>A second cursor on the same rows.</summary>
        Public Function Clone(Optional LockType As LockTypeEnum = LockTypeEnum.adLockUnspecified) As Recordset
            ' LockType is ignored and the clone keeps this recordset's lock, while in ADO
            ' adLockReadOnly makes the clone read-only.
            RequireOpen()
            Dim r As New Recordset With {.Cols = Cols, ._rows = _rows, ._conn = _conn, ._target = _target, ._rowidName = _rowidName, ._lock = _lock, ._open = True, .CursorType = CursorType, .CursorLocation = CursorLocation, ._serial = _serial}
            r.Reset(_rows)
            Return r
        End Function

        Public Sub Close()
            RequireOpen()
            _open = False
            ' An edit or new row not yet written is dropped silently here, while ADO raises an
            ' error on Close while an edit is in progress in immediate update mode.
            _edit = Nothing
            _rows = New List(Of Row)
            _view = New List(Of Row)
        End Sub

        Public Sub AddNew(Optional FieldList As Object = Nothing, Optional Values As Object = Nothing)
            BeforeMove()
            If _lock = LockTypeEnum.adLockReadOnly Then Throw New InvalidOperationException("Current Recordset does not support updating. This may be a limitation of the provider, or of the selected locktype.")
            _edit = Enumerable.Repeat(Of Object)(DBNull.Value, Cols.Count).ToArray()
            _adding = True
            _deleted = False
            If FieldList IsNot Nothing Then Update(FieldList, Values)
        End Sub

        ''' <summary>Writes the row being added or edited (after setting the fields given in arrays, if any).</summary>
        Public Sub Update(Optional Fields As Object = Nothing, Optional Values As Object = Nothing)
            RequireOpen()
            If Fields IsNot Nothing AndAlso Not TypeOf Fields Is Reflection.Missing Then
                If TypeOf Fields Is Array Then
                    Dim fa = CType(Fields, Array), va = CType(Values, Array)
                    For k = 0 To fa.Length - 1
                        SetValue(ColumnIndex(fa.GetValue(k)), va.GetValue(k))
                    Next
                Else
                    SetValue(ColumnIndex(Fields), Values)
                End If
            End If
            If _edit Is Nothing Then Return
            Dim target = RequireTarget()
            Dim setCols As New List(Of String), vals As New List(Of Object)
            For i = 0 To Cols.Count - 1
                If _adding Then
                    If TypeOf _edit(i) Is DBNull Then Continue For
                ElseIf JetSql.CompareValues(_edit(i), Current().Values(i)) = 0 AndAlso TypeOf _edit(i) Is DBNull = TypeOf Current().Values(i) Is DBNull Then
                    Continue For
                End If
                ' Only the columns of the table the SELECT reads first are written.
                If Cols(i).Source Is Nothing Then Throw New InvalidOperationException("Field '" & Cols(i).Name & "' is not updatable here: only columns of " & target & " are written.")
                setCols.Add(JetSql.Quote(Cols(i).Source))
                vals.Add(_edit(i))
            Next
            ' Every lock type other than read-only writes at once here, while ADO with
            ' adLockBatchOptimistic keeps changes until UpdateBatch.
            If _adding Then
                Dim sql = If(setCols.Count = 0, "INSERT INTO " & JetSql.Quote(target) & " DEFAULT VALUES",
                    "INSERT INTO " & JetSql.Quote(target) & " (" & String.Join(", ", setCols) & ") VALUES (" & String.Join(", ", setCols.Select(Function(x) "?")) & ")")
                _conn.NonQuery(sql, vals)
                Dim r As New Row With {.Values = _edit}
                If _rowidName IsNot Nothing Then
                    Using c = _conn.MakeCommand("SELECT last_insert_rowid()", Nothing)
                        r.Key = c.ExecuteScalar()
                    End Using
                End If
                AddRow(r)
                _view.Add(r)
                _pos = _view.Count - 1
            ElseIf setCols.Count > 0 Then
                Dim r = Current()
                vals.Add(RowKey(r))
                _conn.NonQuery("UPDATE " & JetSql.Quote(target) & " SET " & String.Join(", ", setCols.Select(Function(x) x & " = ?")) & " WHERE " & _rowidName & " = ?", vals)
                r.Values = _edit
            End If
            _edit = Nothing
            _adding = False
        End Sub

        Private Function RequireTarget() As String
            If _target Is Nothing OrElse _conn Is Nothing Then Throw New InvalidOperationException("Insufficient base table information for updating or refreshing.")
            Return _target
        End Function

        Private Function RowKey(r As Row) As Object
            If _rowidName Is Nothing OrElse r.Key Is Nothing Then Throw New InvalidOperationException("Insufficient key column information for updating or refreshing.")
            Return r.Key
        End Function

        Public ReadOnly Property EditMode As EditModeEnum
            Get
                Return If(_edit Is Nothing, EditModeEnum.adEditNone, If(_adding, EditModeEnum.adEditAdd, EditModeEnum.adEditInProgress))
            End Get
        End Property

        ''' <summary>Forgets the row being added or the edits not yet written.</summary>
        Public Sub CancelUpdate()
            _edit = Nothing
            _adding = False
        End Sub

        Public Sub Delete(Optional AffectRecords As AffectEnum = AffectEnum.adAffectCurrent)
            ' AffectRecords is ignored and only the current row is deleted, while ADO with
            ' adAffectGroup deletes every row the current Filter shows.
            If _lock = LockTypeEnum.adLockReadOnly Then Throw New InvalidOperationException("Current Recordset does not support updating. This may be a limitation of the provider, or of the selected locktype.")
            If _adding Then
                _edit = Nothing
                _adding = False
                Return
            End If
            Dim r = Current()
            Dim target = RequireTarget()
            _conn.NonQuery("DELETE FROM " & JetSql.Quote(target) & " WHERE " & _rowidName & " = ?", New Object() {RowKey(r)})
            _edit = Nothing
            _rows.Remove(r)
            _view.Remove(r)
            _deleted = True
        End Sub

        ''' <summary>ADO filter text (col op value joined by AND/OR); "" or 0 shows every row again.</summary>
        Public Property Filter As Object
            Get
                Return _filter
            End Get
            Set(v As Object)
                _filter = v
                If Not _open Then Return ' ADO takes a Filter on a closed Recordset (frmMon_Bank_1 clears one it never opens)
                BeforeMove()
                ' A value that is not a String, such as an array of bookmarks or a FilterGroupEnum
                ' constant, shows every row here, while ADO filters by those.
                Dim s = If(TypeOf v Is String, CStr(v), "")
                If s.Trim() = "" Then
                    Reset(_rows)
                Else
                    Dim pred = JetSql.ParseCriteria(s, Me)
                    Reset(_rows.Where(Function(r) pred(r.Values)).ToList())
                End If
            End Set
        End Property

        ''' <summary>Moves to the next row (from the current one, or the first with Start adBookmarkFirst, after SkipRecords) that meets "col op value"; EOF if none.</summary>
        Public Sub Find(Criteria As String, Optional SkipRecords As Integer = 0, Optional SearchDirection As SearchDirectionEnum = SearchDirectionEnum.adSearchForward, Optional Start As Object = Nothing)
            BeforeMove()
            Dim pred = JetSql.ParseCriteria(Criteria, Me)
            ' Start counts only when it is adBookmarkFirst; any other bookmark, or adBookmarkLast,
            ' is ignored and the search starts at the current row, while ADO starts at that
            ' bookmark.
            Dim i = If(Equals(Start, BookmarkEnum.adBookmarkFirst), 0, If(_deleted, _pos, Math.Max(_pos, 0))) + SkipRecords
            _deleted = False
            If SearchDirection = SearchDirectionEnum.adSearchForward Then
                While i < _view.Count AndAlso Not pred(_view(i).Values)
                    i += 1
                End While
                _pos = Math.Min(i, _view.Count)
            Else
                i = Math.Min(i, _view.Count - 1)
                While i >= 0 AndAlso Not pred(_view(i).Values)
                    i -= 1
                End While
                _pos = i
            End If
        End Sub
    End Class

    ''' <summary>The class name that 007 writes with New (frmEnt_CoDataMonthUpdate.vb).</summary>
    Public Class RecordsetClass
        Inherits Recordset
    End Class
End Namespace
