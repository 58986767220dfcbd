' Part of the stand-in for ADODB over SQLite: turns the Jet SQL the code sends into SQLite SQL, maps values
' between Jet's types and what SQLite stores (True is -1, dates are 'yyyy-MM-dd HH:mm:ss' text), and reads
' ADO filter criteria.

Namespace ADODB

    Friend Module JetSql
        Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
        Private Const Opt As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline

        Friend Function Quote(name As String) As String
            Return """" & name.Trim("["c, "]"c).Replace("""", """""") & """"
        End Function

        Friend Function IsQuery(sql As String) As Boolean
            Return Regex.IsMatch(sql, "^[\s(]*(SELECT|TRANSFORM)\b", Opt)
        End Function

        ' ---- splitting SQL into code and string literals ----

        ''' <summary>Alternating pieces: even indexes are code, odd ones string literals ('...' or "...").</summary>
        Private Function SplitLiterals(sql As String) As List(Of String)
            Dim parts As New List(Of String)
            Dim sb As New StringBuilder
            Dim i = 0
            While i < sql.Length
                Dim ch = sql(i)
                If ch = "'"c OrElse ch = """"c Then
                    parts.Add(sb.ToString()) : sb.Clear()
                    Dim j = i + 1
                    While j < sql.Length
                        If sql(j) = ch Then
                            If j + 1 < sql.Length AndAlso sql(j + 1) = ch Then
                                j += 2 : Continue While
                            End If
                            Exit While
                        End If
                        j += 1
                    End While
                    parts.Add(sql.Substring(i, Math.Min(j, sql.Length - 1) - i + 1))
                    i = j + 1
                ElseIf ch = "["c Then
                    Dim j = sql.IndexOf("]"c, i)
                    If j < 0 Then j = sql.Length - 1
                    sb.Append(sql, i, j - i + 1)
                    i = j + 1
                Else
                    sb.Append(ch)
                    i += 1
                End If
            End While
            parts.Add(sb.ToString())
            Return parts
        End Function

        ''' <summary>A literal as SQLite takes it: "..." becomes '...'.</summary>
        Private Function SqlLiteral(lit As String) As String
            If lit.StartsWith("""") Then
                Dim inner = lit.Substring(1, Math.Max(lit.Length - 2, 0)).Replace("""""", """")
                Return "'" & inner.Replace("'", "''") & "'"
            End If
            Return lit
        End Function

        ''' <summary>The text of a literal.</summary>
        Private Function LiteralText(lit As String) As String
            Dim q = lit(0)
            Return lit.Substring(1, Math.Max(lit.Length - 2, 0)).Replace(q & q, q)
        End Function

        ''' <summary>The SQL with every literal and bracketed name blanked (same length), for finding keywords.</summary>
        Private Function Mask(sql As String) As String
            Dim parts = SplitLiterals(sql)
            Dim sb As New StringBuilder
            For k = 0 To parts.Count - 1
                If k Mod 2 = 1 Then
                    sb.Append("'"c).Append("_"c, Math.Max(parts(k).Length - 2, 0)).Append("'"c)
                Else
                    sb.Append(Regex.Replace(parts(k), "\[[^\]]*\]", Function(m) "[" & New String("_"c, m.Length - 2) & "]"))
                End If
            Next
            Return sb.ToString()
        End Function

        ''' <summary>Parenthesis depth before each character of masked SQL.</summary>
        Private Function Depths(masked As String) As Integer()
            Dim d(masked.Length) As Integer
            Dim cur = 0
            For i = 0 To masked.Length - 1
                If masked(i) = ")"c Then cur -= 1
                d(i) = cur
                If masked(i) = "("c Then cur += 1
            Next
            d(masked.Length) = cur
            Return d
        End Function

        ''' <summary>Index and length of the first match of the pattern at parenthesis depth 0, or (-1, 0).</summary>
        Private Function TopLevel(masked As String, pattern As String, Optional start As Integer = 0) As (Index As Integer, Length As Integer)
            Dim d = Depths(masked)
            Dim m = New Regex(pattern, Opt).Match(masked, start)
            While m.Success
                If d(m.Index) = 0 Then Return (m.Index, m.Length)
                m = m.NextMatch()
            End While
            Return (-1, 0)
        End Function

        ''' <summary>Pieces of a list split at commas of depth 0.</summary>
        Private Function SplitTop(text As String) As List(Of String)
            Dim masked = Mask(text)
            Dim d = Depths(masked)
            Dim l As New List(Of String)
            Dim last = 0
            For i = 0 To masked.Length - 1
                If masked(i) = ","c AndAlso d(i) = 0 Then
                    l.Add(text.Substring(last, i - last).Trim())
                    last = i + 1
                End If
            Next
            l.Add(text.Substring(last).Trim())
            Return l
        End Function

        ' ---- parameters ----

        ''' <summary>The distinct @names of the SQL, in order of first use.</summary>
        Friend Function ParameterNames(sql As String) As List(Of String)
            Dim l As New List(Of String)
            Dim parts = SplitLiterals(sql)
            For k = 0 To parts.Count - 1 Step 2
                For Each m As Match In Regex.Matches(parts(k), "@[\p{L}\p{N}_]+")
                    If Not l.Contains(m.Value, StringComparer.OrdinalIgnoreCase) Then l.Add(m.Value)
                Next
            Next
            Return l
        End Function

        ''' <summary>Placeholders ?n (the n-th value) become plain ? with the values in the order they are used.</summary>
        Friend Function BindOrder(ByRef sql As String, values As IList(Of Object)) As IList(Of Object)
            If Not Regex.IsMatch(sql, "\?\d") Then Return values
            Dim parts = SplitLiterals(sql)
            Dim used As New List(Of Object)
            For k = 0 To parts.Count - 1 Step 2
                parts(k) = Regex.Replace(parts(k), "\?(\d+)", Function(m)
                                                                 Dim n = CInt(m.Groups(1).Value) - 1
                                                                 ' A placeholder past the last value is bound to Null
                                                                 ' here, where Jet fails with its "No value given for
                                                                 ' one or more required parameters" error.
                                                                 used.Add(If(n < values.Count, values(n), DBNull.Value))
                                                                 Return "?"
                                                             End Function)
            Next
            sql = String.Concat(parts)
            Return used
        End Function

        ' ---- translation ----

        ''' <summary>Jet SQL to SQLite SQL. Statements SQLite needs no part of give "" (ALTER COLUMN).</summary>
        Friend Function Translate(sql As String, conn As Connection) As String
            sql = sql.Trim().TrimEnd(";"c)
            sql = TextSources(sql, conn)
            sql = AttachForeign(sql, conn)
            Dim m = Regex.Match(sql, "^ALTER\s+TABLE\s+(\[[^\]]+\]|\S+)\s+(ADD|DROP|ALTER)\s+(COLUMN\s+)?(\[[^\]]+\]|\S+)(.*)$", Opt)
            If m.Success Then
                Dim t = m.Groups(1).Value, c = m.Groups(4).Value, rest = m.Groups(5).Value
                Select Case m.Groups(2).Value.ToUpperInvariant()
                    Case "ADD"
                        ' SQLite adds no NOT NULL column without a default; Jet fills existing rows with Null.
                        rest = Regex.Replace(rest, "\bNOT\s+NULL\b", "", Opt)
                        ' An added COUNTER column is Null in existing rows and gets no numbering,
                        ' where Jet numbers them. A PRIMARY KEY or UNIQUE clause passes through
                        ' unchanged and makes SQLite refuse the statement.
                        Return "ALTER TABLE " & t & " ADD COLUMN " & c & " " & DdlTypes(rest.Trim())
                    Case "DROP"
                        Return "ALTER TABLE " & t & " DROP COLUMN " & c
                    Case Else
                        ' The one ALTER COLUMN widens a text column; SQLite does not bound text, so only its presence counts.
                        If Not conn.ColumnsOf(t.Trim("["c, "]"c)).Any(Function(x) String.Equals(x.Name, c.Trim("["c, "]"c), StringComparison.OrdinalIgnoreCase)) Then
                            Throw New InvalidOperationException("Field '" & c & "' does not exist in table '" & t & "'.")
                        End If
                        Return ""
                End Select
            End If
            m = Regex.Match(sql, "^DROP\s+INDEX\s+(\[[^\]]+\]|\S+)\s+ON\s+\S+$", Opt)
            ' The ON table is dropped because SQLite index names are unique across the whole
            ' database. Two tables therefore cannot each have an index of the same name, as Jet
            ' allows.
            If m.Success Then Return "DROP INDEX " & m.Groups(1).Value
            ' COUNTER passes through as a plain type name, and SQLite numbers only a column
            ' declared INTEGER PRIMARY KEY. An inserted row that leaves out such a column gets
            ' Null there, where Jet assigns the next number.
            If Regex.IsMatch(sql, "^CREATE\s+TABLE\b", Opt) Then sql = DdlTypes(sql)
            Return TranslateCode(DottedViewColumns(sql, conn))
        End Function

        ''' <summary>MEMO is Jet's LONGTEXT (a declared type with TEXT in it keeps SQLite from making numbers of text).</summary>
        Private Function DdlTypes(sql As String) As String
            Return Regex.Replace(sql, "\bMEMO\b", "LONGTEXT", Opt)
        End Function

        Private ReadOnly Renames As String()() = {
            New String() {"\bIsNull\s*\(", "jet_isnull("},
            New String() {"\bIsDate\s*\(", "jet_isdate("},
            New String() {"\bInt\s*\(", "jet_int("},
            New String() {"\bYear\s*\(", "jet_year("},
            New String() {"\bMonth\s*\(", "jet_month("},
            New String() {"\bFormat\$?\s*\(", "jet_format("},
            New String() {"\bSwitch\s*\(", "jet_switch("},
            New String() {"\bIIf\s*\(", "iif("},
            New String() {"\bTrue\b", "-1"},
            New String() {"\bFalse\b", "0"},
            New String() {"\bDISTINCTROW\b", "DISTINCT"},
            New String() {"(?<!\b(?:CREATE|UNIQUE|DROP)\s+|\[)\bIndex\b(?!\])", "[Index]"},
            New String() {"^(\s*DELETE)\b.*?\bFROM\b", "$1 FROM"}}

        ''' <summary>Function names, literals, #dates# and parameters of Jet written the SQLite way.</summary>
        Private Function TranslateCode(sql As String) As String
            Dim parts = SplitLiterals(sql)
            Dim names = ParameterNames(sql)
            Dim question = 0
            Dim sb As New StringBuilder
            For k = 0 To parts.Count - 1
                If k Mod 2 = 1 Then
                    sb.Append(SqlLiteral(parts(k)))
                    Continue For
                End If
                Dim code = parts(k)
                code = Regex.Replace(code, "#([^#\r\n]+)#", Function(d) "'" & DateText(ParseDate(d.Groups(1).Value)) & "'")
                For Each r In Renames
                    code = Regex.Replace(code, r(0), r(1), Opt)
                Next
                ' Jet binds by position: each distinct @name, and each ?, is the next value.
                code = Regex.Replace(code, "@[\p{L}\p{N}_]+|\?", Function(p)
                                                                     If p.Value = "?" Then
                                                                         question += 1
                                                                         Return "?" & question
                                                                     End If
                                                                     Return "?" & (names.FindIndex(Function(x) String.Equals(x, p.Value, StringComparison.OrdinalIgnoreCase)) + 1)
                                                                 End Function)
                sb.Append(code)
            Next
            Return sb.ToString()
        End Function

        ''' <summary>FROM t IN 'file.mdb': the file is attached and t read from it.</summary>
        Private Function AttachForeign(sql As String, conn As Connection) As String
            Return Regex.Replace(sql, "(\[[^\]]+\]|[\p{L}\p{N}_]+)\s+IN\s+'([^']+)'", Function(m)
                                                                                          Dim file = Connection.ResolvePath(m.Groups(2).Value)
                                                                                          Dim dbAlias = "ext_" & (Math.Abs(file.GetHashCode()) Mod 100000)
                                                                                          Using c = conn.MakeCommand("SELECT COUNT(*) FROM pragma_database_list WHERE name = ?", New Object() {dbAlias})
                                                                                              If Convert.ToInt32(c.ExecuteScalar()) = 0 Then
                                                                                                  If Not IO.File.Exists(file) Then Throw New IO.FileNotFoundException("Could not find file '" & m.Groups(2).Value & "'.")
                                                                                                  conn.NonQuery("ATTACH DATABASE ? AS " & dbAlias, New Object() {file})
                                                                                              End If
                                                                                          End Using
                                                                                          Return dbAlias & "." & m.Groups(1).Value
                                                                                      End Function, Opt)
        End Function

        ''' <summary>Jet names a query's column "Tbl.Col" where two tables share Col, and SQL outside reads it as
        ''' Tbl.Col or Q.Tbl.Col; the views keep such names, so these become Q."Tbl.Col" where Tbl is no table of the statement.</summary>
        Private Function DottedViewColumns(sql As String, conn As Connection) As String
            Dim dotted As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            Dim named As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For Each m As Match In Regex.Matches(Mask(sql), "\b(?:FROM|JOIN|AS)[\s(]+([\p{L}\p{N}_]+)", Opt)
                named.Add(m.Groups(1).Value)
            Next
            For Each v In conn.DottedViewColumns()
                If named.Contains(v.Key) Then dotted.UnionWith(v.Value)
            Next
            If dotted.Count = 0 Then Return sql
            Dim parts = SplitLiterals(sql)
            For k = 0 To parts.Count - 1 Step 2
                parts(k) = Regex.Replace(parts(k), "(?<![\p{L}\p{N}_\].])(?:([\p{L}\p{N}_]+)\.)?([\p{L}\p{N}_]+)\.([\p{L}\p{N}_]+)(?![\p{L}\p{N}_])", Function(m)
                                                                                                                                                    Dim key = m.Groups(2).Value & "." & m.Groups(3).Value
                                                                                                                                                    If Not dotted.Contains(key) OrElse (Not m.Groups(1).Success AndAlso named.Contains(m.Groups(2).Value)) Then Return m.Value
                                                                                                                                                    Return If(m.Groups(1).Success, m.Groups(1).Value & ".", "") & "[" & key & "]"
                                                                                                                                                End Function)
            Next
            Return String.Concat(parts)
        End Function

        ''' <summary>Jet lets a select item use the alias of an item before it ([式残高]+...); SQLite does not, so the
        ''' alias is replaced by that item's expression where no table of the query has a column of that name.</summary>
        Private Function InlineAliases(items As List(Of String), cols As Dictionary(Of String, List(Of Connection.ColumnInfo))) As Boolean
            Dim exprs As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim changed = False
            For i = 0 To items.Count - 1
                Dim asM = Regex.Match(items(i), "^(.*\S)\s+AS\s+(" & NamePat & ")$", Opt)
                Dim expr = If(asM.Success, asM.Groups(1).Value, items(i))
                If exprs.Count > 0 Then
                    Dim e2 = Regex.Replace(expr, "(?<![.\p{L}\p{N}_])(\[([^\]]+)\]|([\p{L}\p{N}_]+))(?![.\p{L}\p{N}_(])", Function(m)
                                                                                                                          Dim n = If(m.Groups(2).Success, m.Groups(2).Value, m.Groups(3).Value)
                                                                                                                          If Not exprs.ContainsKey(n) OrElse cols.Values.Any(Function(l) l.Any(Function(c) String.Equals(c.Name, n, StringComparison.OrdinalIgnoreCase))) Then Return m.Value
                                                                                                                          Return "(" & exprs(n) & ")"
                                                                                                                      End Function)
                    If e2 <> expr Then
                        changed = True
                        expr = e2
                        items(i) = If(asM.Success, expr & " AS " & asM.Groups(2).Value, expr)
                    End If
                End If
                If asM.Success Then exprs(Unbracket(asM.Groups(2).Value)) = expr
            Next
            Return changed
        End Function

        ' ---- text files as tables ----

        ''' <summary>[TEXT;DATABASE=dir;...].[file] in SQL, and on a text connection every FROM/JOIN name that
        ''' is a file of its folder: the file is read into a temporary table of that name.</summary>
        Private Function TextSources(sql As String, conn As Connection) As String
            ' Writing through this form goes only into the temporary table: an INSERT INTO
            ' [TEXT;DATABASE=d].[f.csv] never reaches the file. A file that does not exist yet
            ' throws when it is read, where Jet's text driver appends to or creates it.
            sql = Regex.Replace(sql, "\[TEXT;([^\]]*)\]\.\[([^\]]+)\]", Function(m)
                                                                          Dim kv = Connection.ParseConnectionString(m.Groups(1).Value)
                                                                          Dim dir = Connection.ResolvePath(kv("DATABASE"))
                                                                          Dim hdr = Not kv.ContainsKey("HDR") OrElse Not kv("HDR").Equals("NO", StringComparison.OrdinalIgnoreCase)
                                                                          Return "[" & LoadText(conn, dir, m.Groups(2).Value, hdr) & "]"
                                                                      End Function, Opt)
            If conn.TextDir Is Nothing Then Return sql
            Return Regex.Replace(sql, "\b(FROM|JOIN)\s+(\[[^\]]+\]|[^\s,()]+)", Function(m)
                                                                                  Dim name = m.Groups(2).Value.Trim("["c, "]"c).Replace("#", ".")
                                                                                  If Not IO.File.Exists(Connection.ResolvePath(IO.Path.Combine(conn.TextDir, name))) Then Return m.Value
                                                                                  Return m.Groups(1).Value & " [" & LoadText(conn, conn.TextDir, name, conn.TextHeader) & "]"
                                                                              End Function, Opt)
        End Function

        ''' <summary>Reads a CSV file (UTF-8, else Shift_JIS) into a temporary table named after it; a column is
        ''' LONG or DOUBLE where every value is such a number, else TEXT. Schema.ini's ColNameHeader is honoured.</summary>
        Private Function LoadText(conn As Connection, dir As String, file As String, header As Boolean) As String
            Dim path = Connection.ResolvePath(IO.Path.Combine(dir, file))
            Dim ini = Connection.ResolvePath(IO.Path.Combine(dir, "Schema.ini"))
            If IO.File.Exists(ini) Then
                Dim section = False
                For Each line In IO.File.ReadAllLines(ini, Encoding.GetEncoding(932))
                    Dim t = line.Trim()
                    If t.StartsWith("[") Then section = String.Equals(t.Trim("["c, "]"c), IO.Path.GetFileName(path), StringComparison.OrdinalIgnoreCase)
                    ' Only ColNameHeader is read. Format, CharacterSet and ColN column
                    ' definitions, which Jet's text driver applies, have no effect, and the
                    ' encoding is guessed below instead.
                    If section AndAlso t.StartsWith("ColNameHeader=", StringComparison.OrdinalIgnoreCase) Then header = t.Substring(14).Trim().Equals("True", StringComparison.OrdinalIgnoreCase)
                Next
            End If
            Dim bytes = IO.File.ReadAllBytes(path)
            Dim text As String
            Try
                text = New UTF8Encoding(False, True).GetString(bytes).TrimStart(ChrW(&HFEFF))
            Catch ex As DecoderFallbackException
                text = Encoding.GetEncoding(932).GetString(bytes)
            End Try
            Dim rows As New List(Of String())
            Using p As New Microsoft.VisualBasic.FileIO.TextFieldParser(New IO.StringReader(text))
                p.SetDelimiters(",")
                p.HasFieldsEnclosedInQuotes = True
                p.TrimWhiteSpace = False
                While Not p.EndOfData
                    rows.Add(p.ReadFields())
                End While
            End Using
            Dim width = If(rows.Count = 0, 0, rows.Max(Function(r) r.Length))
            Dim names As New List(Of String)
            For i = 0 To width - 1
                names.Add(If(header AndAlso rows.Count > 0 AndAlso i < rows(0).Length AndAlso rows(0)(i).Trim() <> "", rows(0)(i).Trim(), "F" & (i + 1)))
            Next
            If header AndAlso rows.Count > 0 Then rows.RemoveAt(0)
            Dim types As New List(Of String)
            For i = 0 To width - 1
                Dim c = i
                Dim vals = rows.Where(Function(r) c < r.Length AndAlso r(c) <> "").Select(Function(r) r(c)).ToList()
                Dim dummyL As Integer, dummyD As Double
                If vals.Count > 0 AndAlso vals.All(Function(v) Integer.TryParse(v, NumberStyles.Integer, Inv, dummyL)) Then
                    types.Add("LONG")
                ElseIf vals.Count > 0 AndAlso vals.All(Function(v) Double.TryParse(v, NumberStyles.Float, Inv, dummyD)) Then
                    types.Add("DOUBLE")
                Else
                    types.Add("TEXT")
                End If
            Next
            Dim table = IO.Path.GetFileName(file)
            conn.NonQuery("DROP TABLE IF EXISTS temp." & Quote(table), Nothing)
            conn.NonQuery("CREATE TEMP TABLE " & Quote(table) & " (" & String.Join(", ", names.Select(Function(n, i) Quote(n) & " " & types(i))) & ")", Nothing)
            Dim ins = "INSERT INTO temp." & Quote(table) & " VALUES (" & String.Join(", ", names.Select(Function(n) "?")) & ")"
            For Each r In rows
                conn.NonQuery(ins, Enumerable.Range(0, width).Select(Function(i) If(i < r.Length AndAlso r(i) <> "", CObj(r(i)), DBNull.Value)).ToList())
            Next
            Return table
        End Function

        ' ---- queries: names of the columns, the table written, TRANSFORM ----

        Friend Class Label
            Public Name As String
            Public Qual As String = ""
            Public Source As String
            Public DeclType As String
        End Class

        Friend Class PivotSpec
            Public Columns As List(Of String)
        End Class

        Friend Class QueryPlan
            Public Sql As String
            Public Labels As List(Of Label)
            Public Target As String
            Public RowidName As String
            Public Pivot As PivotSpec
        End Class

        Private Class FromRef
            Public Alias_ As String
            Public Table As String      ' Nothing for a subquery
        End Class

        ''' <summary>Translates a SELECT (or TRANSFORM), names its columns as Jet does, and for a plain SELECT on
        ''' one table adds that table's rowid as a hidden last column so edits can be written back.</summary>
        Friend Function PrepareQuery(sql As String, conn As Connection) As QueryPlan
            Dim plan As New QueryPlan
            Dim t = Translate(sql, conn)
            Dim masked = Mask(t)
            Dim tm = Regex.Match(masked, "^\s*TRANSFORM\s+", Opt)
            Dim agg As String = Nothing
            If tm.Success Then
                Dim sel = TopLevel(masked, "\bSELECT\b")
                agg = Regex.Replace(t.Substring(tm.Length, sel.Index - tm.Length).Trim(), "\s+AS\s+\S+$", "", Opt)
                Dim pv = TopLevel(masked, "\bPIVOT\b")
                Dim pivotText = t.Substring(pv.Index + pv.Length).Trim()
                Dim inList = Regex.Match(pivotText, "^(.*?)\s+IN\s*\((.*)\)\s*$", Opt)
                plan.Pivot = New PivotSpec
                If inList.Success Then
                    pivotText = inList.Groups(1).Value
                    plan.Pivot.Columns = SplitTop(inList.Groups(2).Value).Select(Function(v) v.Trim("'"c, """"c)).ToList()
                End If
                t = t.Substring(sel.Index, pv.Index - sel.Index).Trim()
                masked = Mask(t)
                Dim from0 = TopLevel(masked, "\bFROM\b")
                t = t.Substring(0, from0.Index) & ", (" & pivotText & ") AS pivot__, " & agg & " AS value__ " & t.Substring(from0.Index)
                masked = Mask(t)
                Dim gb = TopLevel(masked, "\bGROUP\s+BY\b")
                Dim gbEnd = TopLevel(masked, "\b(HAVING|ORDER\s+BY)\b", Math.Max(gb.Index, 0))
                Dim cut = If(gbEnd.Index < 0, t.Length, gbEnd.Index)
                t = t.Substring(0, cut).TrimEnd() & ", (" & pivotText & ") " & t.Substring(cut)
                masked = Mask(t)
            End If
            plan.Sql = t
            Dim s = TopLevel(masked, "^\s*SELECT\s+(DISTINCT\s+)?")
            Dim f = TopLevel(masked, "\bFROM\b")
            If s.Index < 0 OrElse f.Index < 0 Then Return plan
            Dim tail = TopLevel(masked, "\b(WHERE|GROUP\s+BY|HAVING|ORDER\s+BY|UNION)\b", f.Index)
            Dim fromText = t.Substring(f.Index + f.Length, If(tail.Index < 0, t.Length, tail.Index) - f.Index - f.Length)
            Dim refs = FromRefs(fromText)
            Dim items = SplitTop(t.Substring(s.Index + s.Length, f.Index - s.Index - s.Length))
            Dim first = refs.FirstOrDefault()
            Dim target As String = Nothing
            If first IsNot Nothing AndAlso first.Table IsNot Nothing AndAlso conn.TableNames(False).Any(Function(x) String.Equals(x(0), first.Table, StringComparison.OrdinalIgnoreCase)) Then target = first.Table
            Dim cols As New Dictionary(Of String, List(Of Connection.ColumnInfo))(StringComparer.OrdinalIgnoreCase)
            For Each r In refs
                If r.Table IsNot Nothing AndAlso Not cols.ContainsKey(r.Alias_) Then cols(r.Alias_) = conn.ColumnsOf(r.Table)
            Next
            If InlineAliases(items, cols) Then
                t = t.Substring(0, s.Index + s.Length) & String.Join(", ", items) & " " & t.Substring(f.Index)
                masked = Mask(t)
                plan.Sql = t
                f = TopLevel(masked, "\bFROM\b")
            End If
            plan.Labels = New List(Of Label)
            For Each item In items
                If Not AddLabels(item, refs, cols, target, plan.Labels) Then
                    plan.Labels = Nothing
                    Exit For
                End If
            Next
            Dim grouped = s.Length > 0 AndAlso Regex.IsMatch(masked.Substring(s.Index, s.Length), "DISTINCT", Opt) OrElse
                TopLevel(masked, "\b(GROUP\s+BY|HAVING|UNION)\b", f.Index).Index >= 0 OrElse
                items.Any(Function(x) Regex.IsMatch(Mask(x), "^\s*(SUM|COUNT|MIN|MAX|AVG)\s*\(", Opt))
            If target IsNot Nothing AndAlso agg Is Nothing AndAlso Not grouped Then
                Dim names = cols(first.Alias_).Select(Function(c) c.Name.ToLowerInvariant()).ToList()
                plan.RowidName = {"rowid", "_rowid_", "oid"}.FirstOrDefault(Function(n) Not names.Contains(n))
                If plan.RowidName IsNot Nothing Then
                    plan.Target = target
                    plan.Sql = t.Substring(0, f.Index).TrimEnd() & ", " & Quote(first.Alias_) & "." & plan.RowidName & " " & t.Substring(f.Index)
                End If
            End If
            Return plan
        End Function

        ''' <summary>The tables of a FROM clause in order, with their aliases (joins and their parentheses taken apart).</summary>
        Private Function FromRefs(fromText As String) As List(Of FromRef)
            Dim l As New List(Of FromRef)
            Dim masked = Mask(fromText)
            Dim d = Depths(masked)
            ' Subqueries become one token; the parentheses of joins are dropped.
            Dim sb As New StringBuilder, subs As New List(Of String)
            Dim i = 0
            While i < fromText.Length
                If masked(i) = "("c AndAlso Regex.IsMatch(masked.Substring(i + 1), "^\s*SELECT\b", Opt) Then
                    Dim j = i + 1
                    While j < masked.Length AndAlso d(j) > d(i)
                        j += 1
                    End While
                    subs.Add(fromText.Substring(i, j - i + 1))
                    sb.Append(" SUBQUERY" & (subs.Count - 1) & " ")
                    i = j + 1
                ElseIf masked(i) = "("c OrElse masked(i) = ")"c Then
                    sb.Append(" "c) : i += 1
                Else
                    sb.Append(fromText(i)) : i += 1
                End If
            End While
            Dim flat = sb.ToString()
            ' Split on the masked text but take names from the real one.
            Dim mflat = Mask(flat)
            Dim cuts = Regex.Matches(mflat, "\b(?:INNER|LEFT|RIGHT|FULL|CROSS)?\s*(?:OUTER\s+)?JOIN\b|,", Opt)
            Dim starts As New List(Of (Integer, Integer)) From {(0, 0)}
            For Each c As Match In cuts
                starts.Add((c.Index, c.Length))
            Next
            For k = 0 To starts.Count - 1
                Dim a = starts(k).Item1 + starts(k).Item2
                Dim b = If(k + 1 < starts.Count, starts(k + 1).Item1, flat.Length)
                Dim piece = flat.Substring(a, b - a)
                Dim onAt = Regex.Match(Mask(piece), "\bON\b", Opt)
                If onAt.Success Then piece = piece.Substring(0, onAt.Index)
                Dim m = Regex.Match(piece.Trim(), "^(\[[^\]]+\]|[^\s\[]+(?:\.(?:\[[^\]]+\]|[^\s\[]+))?)(?:\s+(?:AS\s+)?(\[[^\]]+\]|\S+))?$", Opt)
                If Not m.Success Then Continue For
                Dim name = m.Groups(1).Value
                Dim r As New FromRef
                If name.StartsWith("SUBQUERY") Then
                    r.Table = Nothing
                Else
                    r.Table = Unbracket(name.Substring(name.LastIndexOf("."c) + 1))
                    If name.Contains(".") AndAlso Not name.StartsWith("[") Then r.Table = Unbracket(name.Substring(name.IndexOf("."c) + 1))
                End If
                r.Alias_ = Unbracket(If(m.Groups(2).Success, m.Groups(2).Value, If(r.Table, name)))
                l.Add(r)
            Next
            Return l
        End Function

        Private Function Unbracket(s As String) As String
            s = s.Trim()
            If s.StartsWith("""") AndAlso s.EndsWith("""") AndAlso s.Length > 1 Then Return s.Substring(1, s.Length - 2).Replace("""""", """")
            Return s.Trim("["c, "]"c)
        End Function

        Private Const NamePat As String = "(?:\[[^\]]+\]|""(?:[^""]|"""")+""|[\p{L}\p{N}_$]+)"

        ''' <summary>Adds the labels of one select item; False where they cannot be known (the names SQLite gives are used).</summary>
        Private Function AddLabels(item As String, refs As List(Of FromRef), cols As Dictionary(Of String, List(Of Connection.ColumnInfo)), target As String, labels As List(Of Label)) As Boolean
            Dim targetAlias = If(target Is Nothing, Nothing, refs(0).Alias_)
            If item = "*" OrElse Regex.IsMatch(item, "^" & NamePat & "\.\*$") Then
                Dim q = If(item = "*", Nothing, Unbracket(item.Substring(0, item.Length - 2)))
                For Each r In refs
                    If q IsNot Nothing AndAlso Not String.Equals(q, r.Alias_, StringComparison.OrdinalIgnoreCase) Then Continue For
                    If Not cols.ContainsKey(r.Alias_) Then Return False
                    For Each c In cols(r.Alias_)
                        labels.Add(New Label With {.Name = c.Name, .Qual = r.Alias_, .DeclType = c.DeclType,
                            .Source = If(String.Equals(r.Alias_, targetAlias, StringComparison.OrdinalIgnoreCase), c.Name, Nothing)})
                    Next
                Next
                Return True
            End If
            Dim lb As New Label
            Dim expr = item
            Dim asM = Regex.Match(item, "^(.*\S)\s+AS\s+(" & NamePat & ")$", Opt)
            If asM.Success Then
                expr = asM.Groups(1).Value
                lb.Name = Unbracket(asM.Groups(2).Value)
            End If
            Dim colM = Regex.Match(expr.Trim(), "^(?:(" & NamePat & ")\.)?(" & NamePat & ")$")
            If colM.Success AndAlso Not Regex.IsMatch(expr.Trim(), "^[-\d.]+$") Then
                Dim q = If(colM.Groups(1).Success, Unbracket(colM.Groups(1).Value), Nothing)
                Dim c = Unbracket(colM.Groups(2).Value)
                If lb.Name Is Nothing Then lb.Name = c : lb.Qual = If(q, "")
                For Each r In refs
                    If q IsNot Nothing AndAlso Not String.Equals(q, r.Alias_, StringComparison.OrdinalIgnoreCase) Then Continue For
                    If Not cols.ContainsKey(r.Alias_) Then Continue For
                    Dim ci = cols(r.Alias_).Find(Function(x) String.Equals(x.Name, c, StringComparison.OrdinalIgnoreCase))
                    If ci Is Nothing Then Continue For
                    lb.DeclType = ci.DeclType
                    If String.Equals(r.Alias_, targetAlias, StringComparison.OrdinalIgnoreCase) Then lb.Source = ci.Name
                    Exit For
                Next
            ElseIf Regex.IsMatch(expr, "^\s*(SUM|MIN|MAX|iif)\s*\(", Opt) Then
                ' MIN and MAX of a column keep its type; Jet sums money as money.
                Dim one = Regex.Match(expr, "^\s*(?:MIN|MAX)\s*\(\s*(?:(" & NamePat & ")\.)?(" & NamePat & ")\s*\)\s*$", Opt)
                For Each m As Match In If(one.Success, New Match() {one}, Regex.Matches(expr, "(?:(" & NamePat & ")\.)?(" & NamePat & ")").Cast(Of Match)().ToArray())
                    Dim q = If(m.Groups(1).Success, Unbracket(m.Groups(1).Value), Nothing)
                    Dim c = Unbracket(m.Groups(2).Value)
                    For Each r In refs
                        If q IsNot Nothing AndAlso Not String.Equals(q, r.Alias_, StringComparison.OrdinalIgnoreCase) Then Continue For
                        If Not cols.ContainsKey(r.Alias_) Then Continue For
                        Dim ci = cols(r.Alias_).Find(Function(x) String.Equals(x.Name, c, StringComparison.OrdinalIgnoreCase))
                        If ci Is Nothing Then Continue For
                        If one.Success Then
                            lb.DeclType = ci.DeclType
                        ElseIf Regex.IsMatch(ci.DeclType, "^(MONEY|CURRENCY)", Opt) Then
                            lb.DeclType = "MONEY"
                        End If
                    Next
                Next
            End If
            labels.Add(lb)
            Return True
        End Function

        ' ---- values ----

        Private Function BaseType(decl As String) As String
            Dim m = Regex.Match(If(decl, ""), "^\s*([A-Za-z]+)")
            Return If(m.Success, m.Groups(1).Value.ToUpperInvariant(), "")
        End Function

        Private ReadOnly TypeCache As New Dictionary(Of String, Integer)

        ''' <summary>The ADO type of a declared type (6 currency, 11 boolean, 7 date, 3 long, 202 text, 203 memo ...);
        ''' 202 where there is none, 12 (variant) for a type Jet does not have.</summary>
        Friend Function AdoTypeOf(decl As String) As Integer
            decl = If(decl, "")
            Dim t As Integer
            If Not TypeCache.TryGetValue(decl, t) Then
                t = AdoTypeOfDecl(decl)
                TypeCache(decl) = t
            End If
            Return t
        End Function

        Private Function AdoTypeOfDecl(decl As String) As Integer
            Select Case BaseType(decl)
                Case "MONEY", "CURRENCY" : Return 6
                Case "YESNO", "BIT", "BOOLEAN", "LOGICAL" : Return 11
                Case "DATETIME", "DATE", "TIME", "TIMESTAMP" : Return 7
                Case "LONG", "INTEGER", "INT", "COUNTER", "AUTOINCREMENT" : Return 3
                Case "SHORT", "SMALLINT" : Return 2
                Case "BYTE", "TINYINT" : Return 17
                Case "SINGLE" : Return 4
                ' REAL is Jet's Single, which Jet reports as 4, and Jet's DECIMAL and NUMERIC are
                ' adNumeric (131) with exact Decimal values. Here all three are Doubles (5).
                Case "DOUBLE", "FLOAT", "REAL", "NUMERIC", "DECIMAL" : Return 5
                Case "BIGINT" : Return 20
                Case "MEMO", "LONGTEXT" : Return 203
                Case "TEXT", "VARCHAR", "CHAR", "NVARCHAR", "NCHAR", "STRING", "" : Return 202
                ' Jet's GUID and BINARY types, which ADO reports with types of their own, fall to
                ' 12 here.
                Case Else : Return 12
            End Select
        End Function

        ''' <summary>The Jet type written in DDL for an ADOX column type.</summary>
        Friend Function JetTypeName(type As Integer, size As Integer) As String
            Select Case type
                Case 6 : Return "MONEY"
                Case 3 : Return "LONG"
                Case 202 : Return "TEXT(" & If(size > 0, size, 255) & ")"
                ' Any other ADOX column type, adDate or adDouble among them, throws
                ' NotSupportedException here, though ADOX accepts it.
                Case Else : Throw New NotSupportedException("Column type " & type)
            End Select
        End Function

        ''' <summary>A value as SQLite stores it: True -1, dates as text, whole money as integers.</summary>
        Friend Function ToStored(v As Object) As Object
            If TypeOf v Is Field Then v = CType(v, Field).Value
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
            If TypeOf v Is Boolean Then Return If(CBool(v), -1L, 0L)
            If TypeOf v Is Date Then Return DateText(CDate(v))
            If TypeOf v Is Decimal Then
                Dim d = CDec(v)
                If d = Decimal.Truncate(d) AndAlso Math.Abs(d) < 9.0E+18D Then Return CLng(d)
                ' A fractional amount is kept as a binary Double, so it and sums over it are not
                ' exact to four decimals as Jet's Currency is.
                Return CDbl(d)
            End If
            If TypeOf v Is [Enum] OrElse TypeOf v Is Integer OrElse TypeOf v Is Short OrElse TypeOf v Is Byte OrElse TypeOf v Is Long Then Return Convert.ToInt64(v)
            If TypeOf v Is Single OrElse TypeOf v Is Double Then Return Convert.ToDouble(v)
            If TypeOf v Is Char Then Return CStr(v)
            Return v
        End Function

        Friend Function DateText(d As Date) As String
            ' Only whole seconds are kept, so 12:00:00.75 is stored as 12:00:00, where Jet's
            ' Double-based dates keep the fraction.
            Return d.ToString("yyyy-MM-dd HH:mm:ss", Inv)
        End Function

        Private ReadOnly DateFormats As String() = {"yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy/M/d", "yyyy/M/d H:mm:ss", "M/d/yyyy", "M/d/yyyy H:mm:ss", "yyyy-MM-ddTHH:mm:ss", "yyyy.M.d", "yyyyMMdd"}

        Friend Function ParseDate(s As String) As Date
            Dim d As Date
            s = s.Trim()
            If Date.TryParseExact(s, DateFormats, Inv, DateTimeStyles.AllowWhiteSpaces, d) Then Return d
            If Date.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, d) Then Return d
            Return Date.Parse(s, Inv)
        End Function

        ''' <summary>The value SQLite holds, without the reader's own conversions.</summary>
        Friend Function RawValue(rd As SqliteDataReader, i As Integer) As Object
            If rd.IsDBNull(i) Then Return DBNull.Value
            Try
                Return rd.GetValue(i)
            Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                Return rd.GetString(i)
            End Try
        End Function

        ''' <summary>A stored value as Jet gives it for the declared type (MONEY as Decimal, YESNO as Boolean, ...).</summary>
        Friend Function FromStored(v As Object, decl As String) As Object
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
            Try
                Select Case AdoTypeOf(decl)
                    Case 6 : Return If(TypeOf v Is String, Decimal.Parse(CStr(v), NumberStyles.Float Or NumberStyles.AllowThousands, Inv), Convert.ToDecimal(v, Inv))
                    Case 11 : Return If(TypeOf v Is String, CStr(v) <> "0" AndAlso Not CStr(v).Equals("False", StringComparison.OrdinalIgnoreCase), Convert.ToDouble(v) <> 0)
                    Case 7 : Return If(TypeOf v Is String, ParseDate(CStr(v)), If(TypeOf v Is Date, v, Date.FromOADate(Convert.ToDouble(v))))
                    Case 3 : Return Convert.ToInt32(v, Inv)
                    Case 2 : Return Convert.ToInt16(v, Inv)
                    Case 17 : Return Convert.ToByte(v, Inv)
                    Case 4 : Return Convert.ToSingle(v, Inv)
                    Case 5 : Return Convert.ToDouble(v, Inv)
                    Case 20 : Return Convert.ToInt64(v, Inv)
                    Case Else
                        If decl <> "" AndAlso Not TypeOf v Is Byte() AndAlso AdoTypeOf(decl) <> 12 Then
                            Return If(TypeOf v Is Double, CDbl(v).ToString("R", Inv), Convert.ToString(v, Inv))
                        End If
                        If TypeOf v Is Long AndAlso CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue Then Return CInt(v)
                        Return v
                End Select
            Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
                Return v
            End Try
        End Function

        ''' <summary>Orders two values: numbers as numbers, dates as dates, else text without regard to case.</summary>
        Friend Function CompareValues(a As Object, b As Object) As Integer
            If TypeOf a Is DBNull OrElse TypeOf b Is DBNull Then Return If(TypeOf a Is DBNull, If(TypeOf b Is DBNull, 0, -1), 1)
            If TypeOf a Is Boolean Then a = If(CBool(a), -1, 0)
            If TypeOf b Is Boolean Then b = If(CBool(b), -1, 0)
            Dim da, db As Double
            ' Text that parses as a number compares as one. A text column's '10' is therefore
            ' greater than '9' here, where Jet compares text as text and puts '10' first.
            If IsNum(a, da) AndAlso IsNum(b, db) Then
                If TypeOf a Is Decimal AndAlso TypeOf b Is Decimal Then Return CDec(a).CompareTo(CDec(b))
                Return da.CompareTo(db)
            End If
            If TypeOf a Is Date OrElse TypeOf b Is Date Then
                Try
                    Return If(TypeOf a Is Date, CDate(a), ParseDate(CStr(a))).CompareTo(If(TypeOf b Is Date, CDate(b), ParseDate(CStr(b))))
                Catch ex As FormatException
                End Try
            End If
            ' An ordinal comparison that ignores case puts 'ä' after 'z', where Jet's locale
            ' collation sorts it beside 'a'.
            Return String.Compare(Convert.ToString(a, Inv), Convert.ToString(b, Inv), StringComparison.OrdinalIgnoreCase)
        End Function

        Private Function IsNum(v As Object, ByRef d As Double) As Boolean
            If TypeOf v Is String Then Return Double.TryParse(CStr(v), NumberStyles.Float, Inv, d)
            If TypeOf v Is Date OrElse Not TypeOf v Is IConvertible Then Return False
            Try
                d = Convert.ToDouble(v, Inv)
                Return True
            Catch ex As InvalidCastException
                Return False
            End Try
        End Function

        ' ---- ADO filter and Find criteria ----

        ''' <summary>col op value [AND|OR ...] with parentheses; values are numbers, 'text', #date#, True/False or NULL.</summary>
        Friend Function ParseCriteria(text As String, rs As Recordset) As Func(Of Object(), Boolean)
            Dim toks As New List(Of String)
            For Each m As Match In Regex.Matches(text, "'(?:[^']|'')*'|""(?:[^""]|"""")*""|#[^#]*#|\[[^\]]+\](?:\.\[[^\]]+\])?|<>|<=|>=|[=<>()]|[^\s=<>()]+")
                toks.Add(m.Value)
            Next
            Dim pos = 0
            Dim parseOr As Func(Of Func(Of Object(), Boolean)) = Nothing
            Dim parseFactor = Function() As Func(Of Object(), Boolean)
                                  If toks(pos) = "(" Then
                                      pos += 1
                                      Dim inner = parseOr()
                                      pos += 1
                                      Return inner
                                  End If
                                  Dim idx = rs.ColumnIndex(toks(pos).Replace("[", "").Replace("]", ""))
                                  Dim op = toks(pos + 1).ToUpperInvariant()
                                  Dim lit = toks(pos + 2)
                                  pos += 3
                                  Dim value As Object
                                  If lit.StartsWith("'") OrElse lit.StartsWith("""") Then
                                      value = LiteralText(lit)
                                  ElseIf lit.StartsWith("#") Then
                                      value = ParseDate(lit.Trim("#"c))
                                  ElseIf lit.Equals("NULL", StringComparison.OrdinalIgnoreCase) Then
                                      value = DBNull.Value
                                  ElseIf lit.Equals("True", StringComparison.OrdinalIgnoreCase) OrElse lit.Equals("False", StringComparison.OrdinalIgnoreCase) Then
                                      value = lit.Equals("True", StringComparison.OrdinalIgnoreCase)
                                  Else
                                      value = lit
                                  End If
                                  Return Function(row As Object())
                                             Dim v = row(idx)
                                             If TypeOf value Is DBNull Then Return If(op = "=", TypeOf v Is DBNull, TypeOf v IsNot DBNull)
                                             If TypeOf v Is DBNull Then Return False
                                             ' ADO's Filter takes * as well as % as a wildcard.
                                             ' JetLike reads * as a literal star, so Name LIKE
                                             ' 'ab*' matches only the text ab*.
                                             If op = "LIKE" Then Return JetFunctions.JetLike(CStr(value), Convert.ToString(v, Inv))
                                             Dim c = CompareValues(v, value)
                                             Select Case op
                                                 Case "=" : Return c = 0
                                                 Case "<>" : Return c <> 0
                                                 Case "<" : Return c < 0
                                                 Case ">" : Return c > 0
                                                 Case "<=" : Return c <= 0
                                                 Case Else : Return c >= 0
                                             End Select
                                         End Function
                              End Function
            Dim parseAnd = Function() As Func(Of Object(), Boolean)
                               Dim left = parseFactor()
                               While pos < toks.Count AndAlso toks(pos).Equals("AND", StringComparison.OrdinalIgnoreCase)
                                   pos += 1
                                   Dim l = left, r = parseFactor()
                                   left = Function(row) l(row) AndAlso r(row)
                               End While
                               Return left
                           End Function
            ' Here AND binds tighter than OR and any grouping is accepted, so (a OR b) AND c
            ' filters as written. ADO's Filter gives AND and OR no precedence and rejects an OR
            ' group joined to another clause by AND.
            parseOr = Function() As Func(Of Object(), Boolean)
                          Dim left = parseAnd()
                          While pos < toks.Count AndAlso toks(pos).Equals("OR", StringComparison.OrdinalIgnoreCase)
                              pos += 1
                              Dim l = left, r = parseAnd()
                              left = Function(row) l(row) OrElse r(row)
                          End While
                          Return left
                      End Function
            Try
                ' Tokens after a complete expression are left unread, so "Qty = 1 Price" filters
                ' on Qty = 1 alone, where ADO rejects such criteria.
                Return parseOr()
            Catch ex As ArgumentOutOfRangeException
                Throw New ArgumentException("Arguments are of the wrong type, are out of acceptable range, or are in conflict with one another. (" & text & ")")
            End Try
        End Function
    End Module
End Namespace
