' Loads the account master rows for one accounting division from the M_科目 table through the shared
' ADODB connection DB and keeps them in memory as an ArrayList of ClassKamoku.stKamoku values for
' building financial statements. The constructor filters the rows by the requested list mode and
' adds section header rows before fixed codes 10000, 90000 and 120000. It also moves rows whose
' BS_SyukeiCode is 90200 into a block, sorted by ClassKamokuSort, placed next to the
' fixed-code-90200 row. After construction the list is read one row at a time through the
' parameterless Kamoku property, whose cursor Index can reset, or directly by index or fixed code.
Imports System.Windows.Forms.Control

Imports System.Text
Imports ADODB

#Region "科目クラス"

Public Class ClassKamokuBS

#Region "科目情報コレクション"

    '科目データ
    Private _kamokuList As New ArrayList

    ''' <summary>
    ''' Holds rows that aggregate into code 90200 and arrive after the fixed-code-90200 row. They
    ''' are kept aside during the read loop and spliced back into _kamokuList once the loop ends.
    ''' </summary>
    Private _mibaraiKamoku As New ArrayList

    ''' <summary>
    ''' Cursor for the parameterless Kamoku property; each successful read advances it by one.
    ''' </summary>
    Private _currentPos As Integer
    ''' <summary>
    ''' List index recorded when the fixed-code-90200 row is read. It stays 0 if that row never
    ''' appears, and a value of 0 also turns off the diversion into _mibaraiKamoku.
    ''' </summary>
    Private _mibaraiPos As Integer = 0
#End Region

#Region "メソッド"
    ''' <summary>
    ''' 財務諸表作成用の科目マスタを作る
    ''' </summary>
    ''' <param name="KeiriKubun">経理区分(事業単位か拠点単位か)</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal KeiriKubun As Integer, ByVal Mode As ClassKamoku.KamokuListMode)
        ' Both structures are reused across iterations, so any field not assigned for a row keeps
        ' the previous row's value.
        Dim rowKamoku As ClassKamoku.stKamoku = Nothing
        Dim headerKamoku As ClassKamoku.stKamoku = Nothing
        Dim rs As New ADODB.Recordset
        Dim strSQL As New StringBuilder
        Dim code As Integer
        Dim bConcrete As Boolean

        ' The cursor is switched to MousePoint_1 for the whole load, and the outer Finally always
        ' restores MousePoint_0, even when the query or a conversion throws.
        System.Windows.Forms.Cursor.Current = MousePoint_1
        Try

            With strSQL
                .AppendLine("SELECT")
                .AppendLine("  固定コード,")
                .AppendLine("  科目コード,")
                .AppendLine("  科目名,")
                .AppendLine("  印刷科目名,")
                .AppendLine("  種別,")
                .AppendLine("  処理区分,")                    '前期末繰越処理区分
                .AppendLine("  親レコード,")
                .AppendLine("  集計先コード,")
                .AppendLine("  消費税区分,")
                .AppendLine("  本則消費税区分,")
                .AppendLine("  簡易消費税区分,")
                .AppendLine("  基準科目,")
                '基準科目
                .AppendLine("  月次貸借対照_集計先")
                .AppendLine("FROM")
                .AppendLine("  M_科目")
                .AppendLine("WHERE")
                ' KeiriKubun is an Integer, so the concatenated text is always a plain number.
                .AppendLine("  事業区分 = " & KeiriKubun.ToString)
                .AppendLine("  AND 使用 = True")
                .AppendLine("  AND (")
                .AppendLine("  固定コード < " & CStr(300000))
                .AppendLine("  OR 固定コード = " & CStr(990100))
                .AppendLine("  OR 固定コード = " & CStr(990000))
                .AppendLine("  OR 固定コード = " & CStr(990002))
                .AppendLine("  OR 固定コード = " & CStr(990200))
                .AppendLine("  OR 集計先コード = " & CStr(990200))
                .AppendLine("  )")
                .AppendLine("ORDER BY")
                .AppendLine("  M_科目.表示コード")
            End With

            ' The cursor is forward-only and read-only, so the rows are consumed in a single pass
            ' in 表示コード order, which fixes the order of _kamokuList.
            rs.Open(strSQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

            Try
                Try

                    Do Until rs.EOF

                        ' This is set before the mode filter runs, so the recorded position is
                        ' where the next added row lands even if this row itself is filtered out.
                        If CInt(rs.Fields("固定コード").Value) = 90200 Then
                            _mibaraiPos = _kamokuList.Count
                        End If

                        bConcrete = False

                        ' Kijun keeps rows with a nonzero 基準科目, where null counts as 0. Input
                        ' keeps non-parent rows whose 科目コード is numeric. Every other mode keeps all
                        ' rows.
                        Select Case Mode
                            Case ClassKamoku.KamokuListMode.Kijun
                                If If(IsDBNull(rs.Fields("基準科目").Value), 0, CInt(rs.Fields("基準科目").Value)) <> 0 Then bConcrete = True
                            Case ClassKamoku.KamokuListMode.Input
                                If CBool(rs.Fields("親レコード").Value) = False AndAlso IsNumeric(rs.Fields("科目コード").Value) Then
                                    bConcrete = True
                                End If
                            Case Else
                                bConcrete = True
                        End Select

                        If bConcrete Then
                            code = If(IsDBNull(rs.Fields("固定コード").Value), 0, CInt(rs.Fields("固定コード").Value))
                            ' A header row with KoteiCode -1 and KamokuCode 0 is added just before
                            ' the rows with fixed codes 10000, 90000 and 120000, so those headers
                            ' exist only when those rows pass the mode filter.
                            Select Case code
                                Case 10000
                                    headerKamoku.KoteiCode = -1
                                    headerKamoku.KamokuCode = 0                              '科目コード（資産）
                                    headerKamoku.KamokuName = "＜資産の部＞"      '科目名
                                    headerKamoku.PrintKamokuName = "＜資産の部＞" '印刷科目名
                                    headerKamoku.KijunKamoku = 1     '基準科目:対象外
                                    headerKamoku.Votes = 0
                                    headerKamoku.PrintFlag = True
                                    headerKamoku.Kingaku = New ArrayList
                                    _kamokuList.Add(headerKamoku)
                                Case 90000
                                    headerKamoku.KoteiCode = -1
                                    headerKamoku.KamokuCode = 0                              '科目コード（負債）
                                    headerKamoku.KamokuName = "＜負債の部＞"                           '科目名（負債）
                                    headerKamoku.PrintKamokuName = "＜負債の部＞"           '印刷科目名（負債）
                                    headerKamoku.KijunKamoku = 1     '基準科目:対象外
                                    headerKamoku.Votes = 0
                                    headerKamoku.PrintFlag = True
                                    headerKamoku.Kingaku = New ArrayList
                                    _kamokuList.Add(headerKamoku)
                                Case 120000
                                    headerKamoku.KoteiCode = -1
                                    headerKamoku.KamokuCode = 0                              '科目コード（純資産）
                                    headerKamoku.KamokuName = "＜純資産の部＞"                           '科目名（純資産）
                                    headerKamoku.PrintKamokuName = "＜純資産の部＞"           '印刷科目名（純資産）
                                    headerKamoku.KijunKamoku = 1     '基準科目:対象外
                                    headerKamoku.Votes = 0
                                    headerKamoku.PrintFlag = True
                                    headerKamoku.Kingaku = New ArrayList
                                    _kamokuList.Add(headerKamoku)
                            End Select
                            rowKamoku.KoteiCode = code
                            rowKamoku.KamokuCode = If(IsDBNull(rs.Fields("科目コード").Value), 0, CInt(rs.Fields("科目コード").Value))                                              '科目コード
                            rowKamoku.Syubetu = If(IsDBNull(rs.Fields("種別").Value), 0, CInt(rs.Fields("種別").Value))
                            rowKamoku.KamokuName = rs.Fields("科目名").Value.ToString                            '科目名
                            rowKamoku.PrintKamokuName = rs.Fields("印刷科目名").Value.ToString          '印刷科目名
                            rowKamoku.SyoriKubun = If(IsDBNull(rs.Fields("処理区分").Value), 0, CInt(rs.Fields("処理区分").Value))                                                         '処理区分()
                            rowKamoku.ParentRecord = CBool(rs.Fields("親レコード").Value)                '親レコード
                            rowKamoku.BS_SyukeiCode = If(IsDBNull(rs.Fields("集計先コード").Value), 0, CInt(rs.Fields("集計先コード").Value))   '集計先コード
                            rowKamoku.CFPL_SyukeiCode = 0
                            ' ZeiKubun comes from one of three tax columns, chosen by the global
                            ' SelectedTaxCode. For any other value it is left unassigned and keeps
                            ' the reused rowKamoku's previous value.
                            Select Case SelectedTaxCode
                                Case ETaxType.AllClass
                                    rowKamoku.ZeiKubun = If(IsDBNull(rs.Fields("消費税区分").Value), 0, CInt(rs.Fields("消費税区分").Value))                   '消費税区分
                                Case ETaxType.HonsokuClass
                                    rowKamoku.ZeiKubun = If(IsDBNull(rs.Fields("本則消費税区分").Value), 0, CInt(rs.Fields("本則消費税区分").Value))
                                Case ETaxType.KanitsuClass
                                    rowKamoku.ZeiKubun = If(IsDBNull(rs.Fields("簡易消費税区分").Value), 0, CInt(rs.Fields("簡易消費税区分").Value))
                            End Select
                            rowKamoku.KijunKamoku = If(IsDBNull(rs.Fields("基準科目").Value), 0, CInt(rs.Fields("基準科目").Value))
                            ' Only these fixed codes are flagged for printing. Votes is 99 for
                            ' codes 80000, 110000, 990100 and 990200, 1 for 990000 and 0 for the
                            ' rest.
                            Select Case code
                                Case 80000, 110000, 990100, 990200
                                    rowKamoku.PrintFlag = True
                                    rowKamoku.Votes = 99
                                Case 990000
                                    rowKamoku.PrintFlag = True
                                    rowKamoku.Votes = 1
                                Case Else
                                    rowKamoku.PrintFlag = False
                                    rowKamoku.Votes = 0
                            End Select
                            rowKamoku.Kingaku = New ArrayList
                            ' _mibaraiPos > 0 means the fixed-code-90200 row has already been
                            ' passed. Aggregating rows read before it stay in their normal place,
                            ' and so do all of them if that row sits at index 0.
                            If _mibaraiPos > 0 AndAlso rowKamoku.BS_SyukeiCode = 90200 Then
                                _mibaraiKamoku.Add(rowKamoku)
                            Else
                                _kamokuList.Add(rowKamoku)
                            End If
                        End If
                        rs.MoveNext()
                    Loop

                    If _mibaraiKamoku.Count > 0 Then
                        ' The block is sorted by KamokuCode ascending through ClassKamokuSort, so
                        ' it no longer follows 表示コード order.
                        _mibaraiKamoku.Sort(New ClassKamokuSort)

                        ' Input mode inserts at the recorded index, ahead of whatever row occupies
                        ' it, while other modes insert one place later. Example: with the 90200
                        ' row recorded at index 40, Input puts the block at 40 and other modes put
                        ' it at 41, directly after that row.
                        If Mode = ClassKamoku.KamokuListMode.Input Then
                            _kamokuList.InsertRange(_mibaraiPos, _mibaraiKamoku)
                        Else
                            _kamokuList.InsertRange(_mibaraiPos + 1, _mibaraiKamoku)
                        End If
                    End If

                Catch ex As Exception
                    ' The bare Throw keeps the original stack trace, and the Finally blocks still
                    ' close the recordset and restore the cursor.
                    Throw
                End Try

                ' The read cursor is set to the first row only after a complete load.
                _currentPos = 0

            Finally
                rs.Close()
            End Try

        Finally
            System.Windows.Forms.Cursor.Current = MousePoint_0
        End Try

    End Sub

    ''' <summary>
    ''' The setter replaces the list without resetting Index, so the sequential cursor may point
    ''' past the new list's end; reads there return an empty stKamoku.
    ''' </summary>
    Public Property List() As ArrayList
        Get
            Return _kamokuList
        End Get
        Set(ByVal Value As ArrayList)
            _kamokuList = Value
        End Set
    End Property

    ''' <summary>
    ''' A linear search returns the first row whose KoteiCode matches, or a new empty stKamoku when
    ''' none does. The late-bound member access on the ArrayList item requires Option Strict Off.
    ''' Passing -1 returns the first section header.
    ''' </summary>
    Public Function FindKamoku(ByVal KoteiCode As Integer) As ClassKamoku.stKamoku
        Dim cnt As Integer
        FindKamoku = New ClassKamoku.stKamoku

        For cnt = 0 To _kamokuList.Count - 1
            If KoteiCode = _kamokuList(cnt).KoteiCode Then
                FindKamoku = CType(_kamokuList(cnt), ClassKamoku.stKamoku)
                Exit For
            End If
        Next
    End Function
#End Region

#Region "取得プロパティー"

    ''' <summary>
    ''' Each read returns the row at the cursor and advances it. Past the end, the exception is
    ''' swallowed, an empty stKamoku comes back and the cursor stays put, so the end must be
    ''' detected through Count or Index rather than an error.
    ''' </summary>
    Public ReadOnly Property Kamoku() As ClassKamoku.stKamoku
        Get
            Dim result As New ClassKamoku.stKamoku
            Try
                result = CType(_kamokuList(_currentPos), ClassKamoku.stKamoku)
                _currentPos = _currentPos + 1
            Catch
            End Try
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Random access that does not move the cursor; an out-of-range Index yields an empty stKamoku
    ''' instead of an exception.
    ''' </summary>
    Public ReadOnly Property Kamoku(ByVal Index As Integer) As ClassKamoku.stKamoku
        Get
            Dim result As New ClassKamoku.stKamoku
            Try
                result = CType(_kamokuList(Index), ClassKamoku.stKamoku)
            Catch
            End Try
            Return result
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return _kamokuList.Count
        End Get
    End Property

    ''' <summary>
    ''' Setting this repositions the sequential reader; for example, 0 reads from the first row
    ''' again.
    ''' </summary>
    Public Property Index() As Integer
        Get
            Return _currentPos
        End Get
        Set(ByVal Value As Integer)
            _currentPos = Value
        End Set
    End Property
#End Region
End Class

#End Region
