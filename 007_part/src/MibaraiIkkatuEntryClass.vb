''' <summary>
''' Holds one row of the bulk unpaid entry grid as string fields and answers yes/no questions about
''' table M_月次一括未払 and its detail table M_月次一括未払入力明細. MibaraiIkkatuEntryClass stores the values,
''' rebuilds an eight-element object array from them on every read of AddNewRowArry, and sorts by
''' RowID. MibaraiMeisaiCheckClass builds Count(*) or MAX queries and reads the single result row
''' through forward-only, read-only ADODB recordsets on the shared DB connection or on a connection
''' passed in. The checks sort rows by 登録区別 into 0, 1 and NULL groups. HasMibarai falls back to a
''' connection that CheckMibaraiZennendo opens, then closes it.
''' </summary>
Public Class MibaraiIkkatuEntryClass
    Implements IComparable(Of MibaraiIkkatuEntryClass)

    ''' <summary>
    ''' The only field with no initializer, so MiNo is Nothing until set, while the other string
    ''' fields start as "".
    ''' </summary>
    Dim _miNo As String
    Dim _rowID As String = ""
    Dim _koteiGyoshaCode As String = ""
    Dim _gyoshaCode As String = ""
    Dim _gyoshaMei As String = ""
    ''' <summary>
    ''' Stays Nothing until KeiriKubun is assigned, and it goes into the row array as the object
    ''' itself, not as a string.
    ''' </summary>
    Dim _keiriKubun As ComboItemClass
    Dim _koteiKamokuCode As String = ""
    Dim _kamokuCode As String = ""
    Dim _kamokuMei As String = ""
    Dim _kingaku As String = ""
    Dim _tekiyo As String = ""
    ''' <summary>
    ''' Only stored and returned here; nothing in this class reads it to change behaviour.
    ''' </summary>
    Dim _isNewRow As Boolean = False
    ''' <summary>
    ''' Starts as eight empty strings, but every read through AddNewRowArry overwrites it first, so
    ''' this start value is only seen by code that reads the field directly.
    ''' </summary>
    Dim _addNewRowArry As Object() = {"", "", "", "", "", "", "", ""}

    ''' <summary>
    ''' Ten column indices, No = 0 through Tekiyo = 9, for callers that address grid cells by
    ''' position.
    ''' </summary>
    Public Enum IdxCol
        No
        KoteiGyoshaCode
        GyoshaCode
        GyoshaMei
        KeiriKubun
        KoteiKamokuCode
        KamokuCode
        KamokuMei
        Kingaku
        Tekiyo
    End Enum

    Public Property MiNo As String
        Get
            Return _miNo
        End Get
        Set(ByVal value As String)
            _miNo = value
        End Set
    End Property

    Public Property RowID As String
        Get
            Return _rowID
        End Get
        Set(ByVal value As String)
            _rowID = value
        End Set
    End Property

    Public Property KoteiGyoshaCode As String
        Get
            Return _koteiGyoshaCode
        End Get
        Set(ByVal value As String)
            _koteiGyoshaCode = value
        End Set
    End Property


    Public Property GyoshaCode As String
        Get
            Return _gyoshaCode
        End Get
        Set(ByVal value As String)
            _gyoshaCode = value
        End Set
    End Property

    Public Property GyoshaMei As String
        Get
            Return _gyoshaMei
        End Get
        Set(ByVal value As String)
            _gyoshaMei = value
        End Set
    End Property

    Public Property KeiriKubun As ComboItemClass
        Get
            Return _keiriKubun
        End Get
        Set(ByVal value As ComboItemClass)
            _keiriKubun = value
        End Set
    End Property

    Public Property KoteiKamokuCode As String
        Get
            Return _koteiKamokuCode
        End Get
        Set(ByVal value As String)
            _koteiKamokuCode = value
        End Set
    End Property

    Public Property KamokuCode As String
        Get
            Return _kamokuCode
        End Get
        Set(ByVal value As String)
            _kamokuCode = value
        End Set
    End Property

    Public Property KamokuMei As String
        Get
            Return _kamokuMei
        End Get
        Set(ByVal value As String)
            _kamokuMei = value
        End Set
    End Property

    Public Property Kingaku As String
        Get
            Return _kingaku
        End Get
        Set(ByVal value As String)
            _kingaku = value
        End Set
    End Property

    Public Property Tekiyo As String
        Get
            Return _tekiyo
        End Get
        Set(ByVal value As String)
            _tekiyo = value
        End Set
    End Property

    Public Property IsNewRow As Boolean
        Get
            Return _isNewRow
        End Get
        Set(ByVal value As Boolean)
            _isNewRow = value
        End Set
    End Property

    ''' <summary>
    ''' The getter calls SetAddNewRow before returning, so a read always reflects the current field
    ''' values, and any array assigned through the setter is replaced on the next read.
    ''' </summary>
    Public Property AddNewRowArry As Object()
        Get
            SetAddNewRow()
            Return _addNewRowArry
        End Get
        Set(ByVal value As Object())
            _addNewRowArry = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the array in this fixed order: RowID, GyoshaCode, GyoshaMei, KeiriKubun, KamokuCode,
    ''' KamokuMei, Kingaku, Tekiyo. MiNo and both Kotei codes are left out, and it assigns through
    ''' the property setter.
    ''' </summary>
    Private Sub SetAddNewRow()
        AddNewRowArry = {_rowID, _gyoshaCode, _gyoshaMei, _keiriKubun, _
                         _kamokuCode, _kamokuMei, _kingaku, _tekiyo}
    End Sub

    ''' <summary>
    ''' Orders entries by RowID string comparison, not by number, so RowID "10" sorts before "9"
    ''' because '1' comes before '9'.
    ''' </summary>
    Public Overloads Function CompareTo(ByVal other As MibaraiIkkatuEntryClass) As Integer _
        Implements IComparable(Of MibaraiIkkatuEntryClass).CompareTo
        Return Me.RowID.CompareTo(other.RowID)
    End Function
End Class

''' <summary>
''' Has no fields, so each method is independent and works only through the shared DB connection or
''' the connection argument it receives.
''' </summary>
Public Class MibaraiMeisaiCheckClass

    Sub New()

    End Sub
    ''' <summary>
    ''' 未払データの存在チェック(削除チェック)
    ''' 未払NO をテーブルから取得した場合
    ''' </summary>
    ''' <returns>True:未払データが存在する False:未払データが存在しない</returns>
    ''' <remarks></remarks>
    Private Function HasMiNo() As Boolean

    End Function

    ''' <summary>
    ''' 初期化される未払明細があるかどうかチェック(初期化登録)
    ''' </summary>
    ''' <returns>True:初期化される未払明細が存在する  False:初期化される未払明細が存在しない</returns>
    ''' <remarks></remarks>
    Public Function IsMustIniMeisai() As Boolean
        ' Count(*) with no GROUP BY always returns exactly one row, so the loop below runs once
        ' and the result is True only when at least one row has 登録区別 = 0.
        Dim _rtn As Boolean = False
        ' This outer Try has an empty Finally, so errors from building or opening the query reach
        ' the caller unchanged.
        Try
            Dim _sql As New System.Text.StringBuilder
            Dim _rs As ADODB.Recordset
            _sql.AppendLine("SELECT")
            _sql.AppendLine("  Count(*) As 未初期化件数 ")
            _sql.AppendLine("FROM")
            _sql.AppendLine("  M_月次一括未払")
            _sql.AppendLine("WHERE")
            _sql.AppendLine("  登録区別 = 0")

            _rs = New ADODB.Recordset
            ' The inner Try starts after Open succeeds, so Close runs only on a recordset that
            ' really opened.
            _rs.Open(_sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Try
                If _rs.EOF Then
                Else
                    Do Until _rs.EOF
                        If Integer.Parse(_rs.Fields("未初期化件数").Value) > 0 Then

                            _rtn = True

                        End If
                        _rs.MoveNext()
                    Loop
                End If
            Finally
                _rs.Close()
            End Try
        Finally
        End Try

        Return _rtn
    End Function
    ''' <summary>
    ''' 年月、未初期化の未払明細があるかどうか
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function IsMustIniMeisai(ByVal oprtYearMonth As Integer) As Boolean
        ' Same check as the overload without arguments, narrowed to one 未払年月.
        Dim _rtn As Boolean = False
        Try
            Dim _sql As New System.Text.StringBuilder
            Dim _rs As ADODB.Recordset
            _sql.AppendLine("SELECT")
            _sql.AppendLine("  Count(*) As 未初期化件数 ")
            _sql.AppendLine("FROM")
            _sql.AppendLine("  M_月次一括未払")
            _sql.AppendLine("WHERE")
            _sql.AppendLine("  登録区別 = 0")
            ' The integer is added as plain digits with no quotes, so the column is compared as a
            ' number.
            _sql.AppendLine("  And 未払年月 = " & oprtYearMonth)

            _rs = New ADODB.Recordset
            _rs.Open(_sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Try
                If _rs.EOF Then
                Else
                    Do Until _rs.EOF
                        If Integer.Parse(_rs.Fields("未初期化件数").Value) > 0 Then

                            _rtn = True

                        End If
                        _rs.MoveNext()
                    Loop
                End If
            Finally
                _rs.Close()
            End Try
        Finally
        End Try

        Return _rtn

    End Function


    ''' <summary>
    ''' 全ての未払明細が本登録済みか
    ''' </summary>
    ''' <returns>True:全件本登録済み  False:本登録されていない未払明細が存在</returns>
    ''' <remarks></remarks>
    Public Function IsNewMeisai() As Boolean
        ' Compares two separate counts from the table; the second query does not filter, so rows
        ' whose 登録区別 is 0, NULL or any other value count toward the total but not toward 本登録件数.
        Dim _rtn As Boolean = False
        Dim _newDenCount As Integer = 0
        Dim _AllCount As Integer = 0
        Dim _rs As ADODB.Recordset

        Dim _sql As System.Text.StringBuilder

        Try

            _sql = New System.Text.StringBuilder
            _sql.AppendLine("SELECT")
            _sql.AppendLine("  Count(*) As 本登録件数 ")
            _sql.AppendLine("FROM")
            _sql.AppendLine("  M_月次一括未払")
            _sql.AppendLine("WHERE")
            _sql.AppendLine("  登録区別 = 1")

            _rs = New ADODB.Recordset
            _rs.Open(_sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Try
                If _rs.EOF Then
                Else
                    Do Until _rs.EOF
                        If Integer.Parse(_rs.Fields("本登録件数").Value) > 0 Then
                            ' Both counts start at 0 and are set only when the count is positive,
                            ' so an empty table gives 0 = 0 and the method returns True.
                            _newDenCount = Integer.Parse(_rs.Fields("本登録件数").Value)
                        End If
                        _rs.MoveNext()
                    Loop
                End If
            Finally
                _rs.Close()
            End Try

            _sql = New System.Text.StringBuilder
            _sql.AppendLine("SELECT")
            _sql.AppendLine("  Count(*) As 全件数 ")
            _sql.AppendLine("FROM")
            _sql.AppendLine("  M_月次一括未払")

            _rs = New ADODB.Recordset
            _rs.Open(_sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Try
                If _rs.EOF Then
                Else
                    Do Until _rs.EOF
                        If Integer.Parse(_rs.Fields("全件数").Value) > 0 Then
                            _AllCount = Integer.Parse(_rs.Fields("全件数").Value)
                        End If
                        _rs.MoveNext()
                    Loop
                End If
            Finally
                _rs.Close()
            End Try

            ' For example, 3 rows with 登録区別 = 1 out of 3 total gives True, while 2 out of 3 gives
            ' False.
            If _newDenCount = _AllCount Then
                _rtn = True
            End If
        Finally
        End Try

        Return _rtn

    End Function
    ''' <summary>
    ''' 仮登録する未払明細が存在するか
    ''' </summary>
    ''' <returns>True:仮登録する未払明細が存在  False:仮登録する未払明細が存在しない</returns>
    ''' <remarks></remarks>
    Public Function IsReWrMeisai() As Boolean
        ' Looks only at rows where 登録区別 IS NULL; rows with 0 or 1 do not affect the result.
        Dim _rtn As Boolean = False

        Try
            Dim _sql As New System.Text.StringBuilder
            Dim _rs As ADODB.Recordset
            _sql.AppendLine("SELECT")
            _sql.AppendLine("  Count(*) As 仮登録件数 ")
            _sql.AppendLine("FROM")
            _sql.AppendLine("  M_月次一括未払")
            _sql.AppendLine("WHERE")
            _sql.AppendLine("  登録区別 IS NULL")

            _rs = New ADODB.Recordset
            _rs.Open(_sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Try
                If _rs.EOF Then
                Else
                    Do Until _rs.EOF
                        If Integer.Parse(_rs.Fields("仮登録件数").Value) > 0 Then

                            _rtn = True

                        End If
                        _rs.MoveNext()
                    Loop
                End If
            Finally
                _rs.Close()
            End Try
        Finally
        End Try

        Return _rtn
    End Function
    ''' <summary>
    ''' 仮登録する未払明細が存在するか
    ''' </summary>
    ''' <returns>True:仮登録する未払明細が存在  False:仮登録する未払明細が存在しない</returns>
    ''' <remarks></remarks>
    Public Function IsReWrMeisai(ByVal oprtYearMonth As Integer) As Boolean
        ' Same NULL-only check as the overload without arguments, narrowed to one 未払年月 given as
        ' plain digits.
        Dim _rtn As Boolean = False

        Try
            Dim _sql As New System.Text.StringBuilder
            Dim _rs As ADODB.Recordset
            _sql.AppendLine("SELECT")
            _sql.AppendLine("  Count(*) As 仮登録件数 ")
            _sql.AppendLine("FROM")
            _sql.AppendLine("  M_月次一括未払")
            _sql.AppendLine("WHERE")
            _sql.AppendLine("  登録区別 IS NULL")
            _sql.AppendLine("  And 未払年月 = " & oprtYearMonth)

            _rs = New ADODB.Recordset
            _rs.Open(_sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Try
                If _rs.EOF Then
                Else
                    Do Until _rs.EOF
                        If Integer.Parse(_rs.Fields("仮登録件数").Value) > 0 Then

                            _rtn = True

                        End If
                        _rs.MoveNext()
                    Loop
                End If
            Finally
                _rs.Close()
            End Try
        Finally
        End Try

        Return _rtn
    End Function
    ''' <summary>
    ''' 処理年月より大きい日付のデータがあるかチェック
    ''' 仮登録の場合呼ばれる
    ''' </summary>
    ''' <returns>True:処理年月より大きい日付のデータあり False:該当データなし</returns>
    ''' <remarks></remarks>
    Public Function IsMoreOprtYM(ByVal denYM As Integer) As Boolean
        ' Reads 未払年月 from the first row returned for 登録区別 IS NULL and compares it with denYM.
        ' There is no ORDER BY, so which row comes first is up to the provider.
        Dim _rtn As Boolean = False

        ' Stays 0 when no NULL-flag row exists or its 未払年月 is DBNull, so the method then returns
        ' True only for a negative denYM.
        Dim _denYM As Integer

        Dim _rs As ADODB.Recordset
        Dim _sql As New System.Text.StringBuilder
        _sql.AppendLine("SELECT")
        _sql.AppendLine("  *")
        _sql.AppendLine("FROM")
        _sql.AppendLine("  M_月次一括未払")
        _sql.AppendLine("WHERE")
        _sql.AppendLine("  登録区別 IS NULL")
        _rs = New ADODB.Recordset
        _rs.Open(_sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            If _rs.EOF Then
            Else
                _denYM = CInt(If(IsDBNull(_rs.Fields("未払年月").Value), 0, _rs.Fields("未払年月").Value))
            End If
        Finally
            _rs.Close()
        End Try
        ' For example, a stored value of 7 against a denYM of 5 returns True, and 5 against 5
        ' returns False.
        If _denYM > denYM Then
            _rtn = True
        End If
        Return _rtn

    End Function
    ''' <summary>
    ''' 前年度未払の確認に使うデータベース接続を取得する
    ''' </summary>
    ''' <param name="MibaraiNo">前年度未払の最大NO</param>
    ''' <returns>ADODB.Connection : データベースへの接続オブジェクト</returns>
    ''' <remarks></remarks>
    Public Function CheckMibaraiZennendo(ByRef MibaraiNo As Integer) As ADODB.Connection
        ' Always opens a new connection, and the caller owns whichever connection comes back and
        ' must close it, as HasMibarai does in its Finally.
        Dim _rtnMdb As New ADODB.Connection()

        _rtnMdb.Open(DB.ConnectionString)

        'テンポラリファイルが存在しなかったら終了（初年度）
        If System.IO.File.Exists(TempMdbName) = False Then
            ' When the file named by TempMdbName is absent, MibaraiNo is returned unchanged and
            ' the connection points at the same database as DB.
            Return _rtnMdb
        End If
        '対象データの削除
        ModuleNendoKousin.CheckDeleteMibaraiIkkatu(MibaraiKeiriKubun, OperateYear, TempMdbName)
        ' Queries the shared DB connection, not the _rtnMdb connection just opened, and fills the
        ' ByRef argument for the caller.
        MibaraiNo = CheckZenkaiMibarai(MibaraiKeiriKubun, DB)
        ' Zero or the -1 "not found" value switches to a Jet connection on mdbName. The first
        ' connection is closed here so that only the returned one stays open.
        If MibaraiNo <= 0 Then

            Dim _existMdb As New ADODB.Connection()

            DBOpen(_existMdb, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdbName)
            _rtnMdb.Close()
            Return _existMdb

        End If
        Return _rtnMdb
    End Function
    ''' <summary>
    ''' 前年度未払のチェック
    ''' </summary>
    ''' <param name="KeiriKubun">経理区分</param>
    ''' <param name="MIBARAI_DB">営業年度の未払DB</param>
    ''' <returns>前年度未払の最大NO（存在しない場合は-1）</returns>
    ''' <remarks></remarks>
    Public Function CheckZenkaiMibarai(ByVal KeiriKubun As Integer, ByVal MIBARAI_DB As ADODB.Connection) As Integer
        ' Stays -1 unless MAX gives a numeric value; with no matching rows MAX returns NULL,
        ' IsNumeric is False, and -1 is returned.
        Dim _rtn As Integer = -1


        Dim _rs As ADODB.Recordset

        Dim _addSql As New System.Text.StringBuilder
        _addSql.AppendLine("SELECT")
        _addSql.AppendLine("  MAX(未払NO) AS 最大未払番号")
        _addSql.AppendLine("FROM")
        _addSql.AppendLine("  M_月次一括未払")
        _addSql.AppendLine("WHERE")
        ' Filters on 未払事業区分, with the integer added as plain digits; a MAX of 12 for that value
        ' makes the method return 12.
        _addSql.AppendLine("  未払事業区分 = " & KeiriKubun.ToString)

        _rs = New ADODB.Recordset
        _rs.Open(_addSql.ToString, MIBARAI_DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            If _rs.EOF Then
                '存在しない
            Else
                '取得出来る場合
                If IsNumeric(_rs.Fields("最大未払番号").Value) Then
                    _rtn = CInt(_rs.Fields("最大未払番号").Value)
                End If
            End If
        Finally
            _rs.Close()
        End Try
        Return _rtn


    End Function
    ''' <summary>
    ''' 未払明細に前年度の明細を取り込む
    ''' </summary>
    ''' <returns>True:処理Yes、Flase:処理No</returns>
    ''' <remarks></remarks>
    Public Function CanComCopy() As Boolean

        '未初期化データがあれば処理中止
        If IsNotShokikaZumi() Then
            ' Checked first, so a table that still has NULL or 0 flags stops here, before
            ' HasMibarai can open a second connection.
            Return False
        End If

        '一括データが無い場合
        If HasMibarai(DB) Then
        Else
            Return False
        End If

        Return True
    End Function
    ''' <summary>
    ''' 未初期化の未払明細が存在するかチェック
    ''' </summary>
    ''' <returns>登録区別= Null 又は　0のデータが存在→ True
    ''' 存在しない場合　False</returns>
    ''' <remarks></remarks>
    Public Function IsNotShokikaZumi() As Boolean
        Dim rtnWk As Integer
        Dim _rtn As Boolean = False
        Dim _rs As ADODB.Recordset
        Dim _sql As New System.Text.StringBuilder
        _sql.AppendLine("SELECT")
        _sql.AppendLine("  Count(*) As 未初期化件数 ")
        _sql.AppendLine("FROM")
        _sql.AppendLine("  M_月次一括未払")
        _sql.AppendLine("WHERE")
        ' Both the NULL and the 0 flag count here, so this is the union of what IsReWrMeisai and
        ' IsMustIniMeisai test.
        _sql.AppendLine("  登録区別 IS NULL")
        _sql.AppendLine("  OR 登録区別 = 0")

        _rs = New ADODB.Recordset
        _rs.Open(_sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            If _rs.EOF Then
            Else
                ' Count(*) should not be DBNull, but the guard maps DBNull to 0 so CInt cannot
                ' fail on it.
                rtnWk = CInt(If(IsDBNull(_rs.Fields("未初期化件数").Value), 0, _rs.Fields("未初期化件数").Value))

                If rtnWk > 0 Then

                    _rtn = True

                End If

            End If
        Finally
            _rs.Close()
        End Try

        Return _rtn

    End Function

    ''' <summary>
    ''' 引数で渡されたコネクションに一括データが存在するかどうか
    ''' </summary>
    ''' <param name="MIBARAI_DB">未払DB、営業用DBに存在しない場合前年度の存在確認も行う</param>
    ''' <returns>データあり→ True
    ''' 無し（存在しない）場合　False</returns>
    ''' <remarks></remarks>
    Public Function HasMibarai(ByVal MIBARAI_DB As ADODB.Connection) As Boolean
        ' First counts all rows on the given connection and returns at once when any exist.
        Dim hadMibarai As Boolean = False

        Dim _sql As New System.Text.StringBuilder
        Dim _rs As ADODB.Recordset
        _sql.AppendLine("SELECT")
        _sql.AppendLine("  Count(*) As 全件数")
        _sql.AppendLine("FROM")
        _sql.AppendLine("  M_月次一括未払")

        _rs = New ADODB.Recordset
        _rs.Open(_sql.ToString, MIBARAI_DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            If _rs.EOF Then
            Else
                If Integer.Parse(_rs.Fields("全件数").Value) > 0 Then
                    hadMibarai = True
                Else
                    '存在しない
                End If
            End If
        Finally
            _rs.Close()
        End Try
        If hadMibarai Then
            Return True
        Else
            ' Only when the given connection has no rows is a second connection taken from
            ' CheckMibaraiZennendo. Depending on that method's branch, it may point at the same
            ' database as DB or at mdbName.
            Dim _zenTable As ADODB.Connection

            Dim _nexttempRows As Integer
            ' The MAX value written into _nexttempRows is not used here; only the returned
            ' connection is.
            _zenTable = CheckMibaraiZennendo(_nexttempRows)
            Try
                _sql = New System.Text.StringBuilder
                _sql.AppendLine("SELECT")
                _sql.AppendLine("  Count(*) As 全件数")
                _sql.AppendLine("FROM")
                _sql.AppendLine("  M_月次一括未払")
                _rs = New ADODB.Recordset
                _rs.Open(_sql.ToString, _zenTable, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
                Try
                    If _rs.EOF Then
                    Else
                        If Integer.Parse(_rs.Fields("全件数").Value) > 0 Then
                            hadMibarai = True
                        Else
                            '全データが０件
                        End If
                    End If
                Finally
                    _rs.Close()
                End Try
            Finally
                ' Closes the connection from CheckMibaraiZennendo even when the count query fails,
                ' because this method owns it.
                _zenTable.Close()
            End Try
            Return hadMibarai
        End If
    End Function

    ''' <summary>
    ''' 借方及び貸方金額が０が存在するかチェック
    ''' </summary>
    ''' <param name="miNo">未払No</param>
    ''' <returns>借方及び貸方金額が０があれば　True
    ''' 存在しない場合　False</returns>
    ''' <remarks></remarks>
    Public Function IsKingakuZERO(ByVal miNo As Integer) As Boolean
        ' Counts detail rows for one 未払No where either the debit or the credit amount is 0, so the
        ' answer is True when either amount is 0, not only when both are.
        Dim _sql As New System.Text.StringBuilder
        Dim _rs As ADODB.Recordset
        _sql.AppendLine("SELECT")
        _sql.AppendLine("  Count(*) As 全件数 ")
        _sql.AppendLine("FROM")
        _sql.AppendLine("  M_月次一括未払入力明細")
        _sql.AppendLine("WHERE")
        ' The number is quoted and has no wildcard, so LIKE acts as an exact text match: miNo 15
        ' gives 未払No LIKE '15' and does not match 150.
        _sql.AppendLine("  未払No LIKE '" & miNo.ToString & "'")
        _sql.AppendLine("  AND (借方金額 = 0 OR 貸方金額 = 0)")

        _rs = New ADODB.Recordset
        _rs.Open(_sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            If _rs.EOF Then
            Else
                If Integer.Parse(_rs.Fields("全件数").Value) > 0 Then
                    ' Returning inside Try still runs the Finally, so the recordset is closed on
                    ' this path too.
                    Return True
                End If
            End If
        Finally
            _rs.Close()
        End Try

        Return False

    End Function
    ''' <summary>
    ''' 借方及び貸方金額が０が存在するかチェック
    ''' </summary>
    ''' <param name="miNo">未払No</param>
    ''' <param name="koteiGyoshaCode">貸方固定コード</param>
    ''' <returns>借方及び貸方金額が０があれば　True
    ''' 存在しない場合　False</returns>
    ''' <remarks></remarks>
    Public Function IsKingakuGyoshaZERO(ByVal miNo As Integer, ByVal koteiGyoshaCode As Long) As Boolean
        ' Same zero-amount check, further limited to rows whose 貸方固定コード equals the given code.
        Dim _sql As New System.Text.StringBuilder
        Dim _rs As ADODB.Recordset
        _sql.AppendLine("SELECT")
        _sql.AppendLine("  Count(*) As 全件数 ")
        _sql.AppendLine("FROM")
        _sql.AppendLine("  M_月次一括未払入力明細")
        _sql.AppendLine("WHERE")
        _sql.AppendLine("  未払No LIKE '" & miNo.ToString & "'")
        _sql.AppendLine("  AND 貸方固定コード = " & koteiGyoshaCode)
        _sql.AppendLine("  AND (借方金額 = 0 OR 貸方金額 = 0)")

        _rs = New ADODB.Recordset
        _rs.Open(_sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            If _rs.EOF Then
            Else
                If Integer.Parse(_rs.Fields("全件数").Value) > 0 Then
                    Return True
                End If
            End If
        Finally
            _rs.Close()
        End Try

        Return False

    End Function
    ''' <summary>
    ''' 借方及び貸方金額が０が存在するかチェック
    ''' </summary>
    ''' <param name="miNo">未払No</param>
    ''' <param name="koteiGyoshaCode">借方固定コード</param>
    ''' <returns>借方及び貸方金額が０があれば　True
    ''' 存在しない場合　False</returns>
    ''' <remarks></remarks>
    Public Function IsKingakuKamokuZERO(ByVal miNo As Integer, ByVal koteiGyoshaCode As Long) As Boolean
        ' Same zero-amount check, but the koteiGyoshaCode argument filters 借方固定コード, not a 貸方
        ' column.
        Dim _sql As New System.Text.StringBuilder
        Dim _rs As ADODB.Recordset
        _sql.AppendLine("SELECT")
        _sql.AppendLine("  Count(*) As 全件数 ")
        _sql.AppendLine("FROM")
        _sql.AppendLine("  M_月次一括未払入力明細")
        _sql.AppendLine("WHERE")
        _sql.AppendLine("  未払No LIKE '" & miNo.ToString & "'")
        _sql.AppendLine("  AND 借方固定コード = " & koteiGyoshaCode)
        _sql.AppendLine("  AND (借方金額 = 0 OR 貸方金額 = 0)")


        _rs = New ADODB.Recordset
        ' Like the other checks, the recordset is opened on the shared DB connection, not on a
        ' connection passed in.
        _rs.Open(_sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            If _rs.EOF Then
            Else
                ' One row with 借方金額 = 0 for this 未払No and code is enough to return True.
                If Integer.Parse(_rs.Fields("全件数").Value) > 0 Then
                    Return True
                End If
            End If
        Finally
            _rs.Close()
        End Try

        Return False

    End Function

End Class
