' Part of the stand-in for ADODB over SQLite: the Jet functions SQL calls (IsNull, IsDate, Int, Year, Month,
' Format, Switch) and Jet's LIKE (% _ and [a-z] classes, no regard to case), registered in SQLite.

Namespace ADODB

    Friend Module JetFunctions
        Private _done As Boolean

        Friend Sub Register()
            If _done Then Return
            _done = True
            For Each t In {GetType(FnIsNull), GetType(FnIsDate), GetType(FnInt), GetType(FnYear), GetType(FnMonth), GetType(FnFormat), GetType(FnSwitch), GetType(FnLike)}
                SqliteFunction.RegisterFunction(t)
            Next
        End Sub

        Friend Function JetLike(pattern As String, value As String) As Boolean
            Dim rx As New Text.StringBuilder("^")
            Dim i = 0
            While i < pattern.Length
                Dim ch = pattern(i)
                Select Case ch
                    Case "%"c : rx.Append(".*")
                    Case "_"c : rx.Append("."c)
                    Case "["c
                        Dim j = pattern.IndexOf("]"c, i + 1)
                        If j < 0 Then j = pattern.Length
                        Dim cls = pattern.Substring(i + 1, j - i - 1)
                        If cls.StartsWith("!") Then cls = "^" & cls.Substring(1)
                        rx.Append("["c).Append(cls.Replace("\", "\\")).Append("]"c)
                        i = j
                    Case Else : rx.Append(Regex.Escape(ch))
                End Select
                i += 1
            End While
            Return Regex.IsMatch(value, rx.Append("$"c).ToString(), RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        End Function

        Private Function ToDate(v As Object, ByRef d As Date) As Boolean
            If TypeOf v Is DBNull OrElse v Is Nothing Then Return False
            Try
                d = If(TypeOf v Is String, JetSql.ParseDate(CStr(v)), Date.FromOADate(Convert.ToDouble(v)))
                Return True
            Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is ArgumentException OrElse TypeOf ex Is InvalidCastException
                Return False
            End Try
        End Function

        ''' <summary>VB's Format for the codes SQL uses: dates with yyyy/yy/mm/m/dd/d, numbers with 0 and #.</summary>
        Friend Function JetFormat(v As Object, fmt As String) As Object
            If TypeOf v Is DBNull Then Return DBNull.Value
            Dim n As Double
            If Regex.IsMatch(fmt, "^[0#,.]+$") Then
                ' A value that is no number comes back as it is, as with VB's Format.
                If TypeOf v Is String AndAlso Not Double.TryParse(CStr(v), NumberStyles.Float, CultureInfo.InvariantCulture, n) Then Return v
                Return Convert.ToDouble(v, CultureInfo.InvariantCulture).ToString(fmt, CultureInfo.InvariantCulture)
            End If
            Dim d As Date
            If Not ToDate(v, d) Then Return Convert.ToString(v, CultureInfo.InvariantCulture)
            ' Only these six codes are read, so 'mmm' gives '044' in April (mm, then m), where
            ' VB's Format gives the month's short name.
            Return Regex.Replace(fmt, "yyyy|yy|mm|m|dd|d", Function(m)
                                                                Select Case m.Value
                                                                    Case "yyyy" : Return d.Year.ToString("0000")
                                                                    Case "yy" : Return (d.Year Mod 100).ToString("00")
                                                                    Case "mm" : Return d.Month.ToString("00")
                                                                    Case "m" : Return d.Month.ToString()
                                                                    Case "dd" : Return d.Day.ToString("00")
                                                                    Case Else : Return d.Day.ToString()
                                                                End Select
                                                            End Function)
        End Function

        <SqliteFunction(Name:="jet_isnull", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Private Class FnIsNull
            Inherits SqliteFunction
            Public Overrides Function Invoke(args() As Object) As Object
                Return If(TypeOf args(0) Is DBNull OrElse args(0) Is Nothing, -1L, 0L)
            End Function
        End Class

        <SqliteFunction(Name:="jet_isdate", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Private Class FnIsDate
            Inherits SqliteFunction
            Public Overrides Function Invoke(args() As Object) As Object
                Dim d As Date
                Return If(TypeOf args(0) Is String AndAlso ToDate(args(0), d), -1L, 0L)
            End Function
        End Class

        <SqliteFunction(Name:="jet_int", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Private Class FnInt
            Inherits SqliteFunction
            Public Overrides Function Invoke(args() As Object) As Object
                If TypeOf args(0) Is DBNull Then Return DBNull.Value
                ' This gives a 64-bit integer, where Jet's Int keeps a Double argument a Double. A
                ' value past the Long range throws OverflowException here.
                Return CLng(Math.Floor(Convert.ToDouble(args(0), CultureInfo.InvariantCulture)))
            End Function
        End Class

        <SqliteFunction(Name:="jet_year", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Private Class FnYear
            Inherits SqliteFunction
            Public Overrides Function Invoke(args() As Object) As Object
                Dim d As Date
                Return If(ToDate(args(0), d), CObj(CLng(d.Year)), DBNull.Value)
            End Function
        End Class

        <SqliteFunction(Name:="jet_month", Arguments:=1, FuncType:=FunctionType.Scalar)>
        Private Class FnMonth
            Inherits SqliteFunction
            Public Overrides Function Invoke(args() As Object) As Object
                Dim d As Date
                Return If(ToDate(args(0), d), CObj(CLng(d.Month)), DBNull.Value)
            End Function
        End Class

        <SqliteFunction(Name:="jet_format", Arguments:=2, FuncType:=FunctionType.Scalar)>
        Private Class FnFormat
            Inherits SqliteFunction
            Public Overrides Function Invoke(args() As Object) As Object
                Dim r As Object = JetFormat(args(0), CStr(args(1)))
                ' Jet compares the 'yyyymm' text with a number as a number (frmMon, frmMon_MisyuMeisai: Format$(伝票日付, 'yyyymm') = 202604).
                Return If(CStr(args(1)) = "yyyymm" AndAlso TypeOf r Is String, CObj(CLng(Val(r))), r)
            End Function
        End Class

        ''' <summary>Switch(cond1, value1, cond2, value2, ...): the value of the first true condition, else Null.</summary>
        <SqliteFunction(Name:="jet_switch", Arguments:=-1, FuncType:=FunctionType.Scalar)>
        Private Class FnSwitch
            Inherits SqliteFunction
            Public Overrides Function Invoke(args() As Object) As Object
                ' An unpaired last argument is ignored here, where VBA's Switch raises an error
                ' when its arguments are not in pairs.
                For i = 0 To args.Length - 2 Step 2
                    If Not TypeOf args(i) Is DBNull AndAlso Convert.ToDouble(args(i), CultureInfo.InvariantCulture) <> 0 Then Return args(i + 1)
                Next
                Return DBNull.Value
            End Function
        End Class

        ''' <summary>x LIKE p calls like(p, x).</summary>
        <SqliteFunction(Name:="like", Arguments:=2, FuncType:=FunctionType.Scalar)>
        Private Class FnLike
            Inherits SqliteFunction
            Public Overrides Function Invoke(args() As Object) As Object
                If TypeOf args(0) Is DBNull OrElse TypeOf args(1) Is DBNull Then Return DBNull.Value
                ' A match gives 1 here, where Jet's LIKE yields True as -1.
                Return If(JetLike(Convert.ToString(args(0), CultureInfo.InvariantCulture), Convert.ToString(args(1), CultureInfo.InvariantCulture)), 1L, 0L)
            End Function
        End Class
    End Module
End Namespace
