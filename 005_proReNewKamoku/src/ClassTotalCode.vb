''' <summary>
''' Loads the account master rows of one business division into a table keyed by fixed code, then
''' answers lookups from that table. The lookups give an account's own code and the code its amounts
''' roll up to. The query runs once at construction, so those lookups need no further database
''' access; GetSyoriKubun is the exception and queries again on each call. GetTotalCode also sets
''' TempTotalCode and TempFlag in one of its branches.
''' </summary>
Public Class ClassTotalCode


    Public Sub New(ByVal KeiriKubun As Integer)
        Dim sql As System.Text.StringBuilder = New System.Text.StringBuilder
        Dim RecKamoku As ADODB.Recordset = New ADODB.Recordset
        sql = New System.Text.StringBuilder

        'SQL組み立て　
        sql.AppendLine("SELECT")
        sql.AppendLine("  固定コード,")
        sql.AppendLine("  科目コード,")
        sql.AppendLine("  処理区分,")
        sql.AppendLine("  集計先コード,")
        sql.AppendLine("  収支集計先コード,")
        sql.AppendLine("  事業集計先コード")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_科目")
        sql.AppendLine("WHERE")
        sql.AppendLine("  事業区分 = " & KeiriKubun.ToString)
        sql.AppendLine("  AND 固定コード IS NOT NULL")

        '抽出　データセットに取得
        RecKamoku = New ADODB.Recordset
        ' The query excludes rows without a fixed code, so every key added below comes from a real
        ' value. Open sits before the Try, so a failed Open propagates without reaching Close.
        RecKamoku.Open(sql.ToString, DB, 0, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            While (RecKamoku.EOF = False)
                Dim Kamoku As ModuleZandaka.stKamoku

                ' Each null column becomes 0. ModuleZandaka.stKamoku carries the roll-up columns
                ' SyukeiSaki, CFSyukeiSaki and PLSyukeiSaki, which ClassKamoku.stKamoku lacks.
                Kamoku.KoteiCode = IIf(IsDBNull(RecKamoku.Fields("固定コード").Value), 0, RecKamoku.Fields("固定コード").Value)
                Kamoku.KamokuCode = IIf(IsDBNull(RecKamoku.Fields("科目コード").Value), 0, RecKamoku.Fields("科目コード").Value)
                Kamoku.SyoriKubun = IIf(IsDBNull(RecKamoku.Fields("処理区分").Value), 0, RecKamoku.Fields("処理区分").Value)
                Kamoku.SyukeiSaki = IIf(IsDBNull(RecKamoku.Fields("集計先コード").Value), 0, RecKamoku.Fields("集計先コード").Value)
                Kamoku.CFSyukeiSaki = IIf(IsDBNull(RecKamoku.Fields("収支集計先コード").Value), 0, RecKamoku.Fields("収支集計先コード").Value)
                Kamoku.PLSyukeiSaki = IIf(IsDBNull(RecKamoku.Fields("事業集計先コード").Value), 0, RecKamoku.Fields("事業集計先コード").Value)

                'コレクションに追加
                Try
                    ' Hashtable.Add throws on a repeated key, so when two rows share a fixed code
                    ' the first is kept and the second only writes a message to the console.
                    _parentKamokuList.Add(Kamoku.KoteiCode, Kamoku)

                Catch ex As Exception
                    Console.Write(ex.Message)
                End Try

                RecKamoku.MoveNext()
            End While

        Finally
            RecKamoku.Close()

        End Try

    End Sub

    '親科目コレクション

    Private _parentKamokuList As Collections.Hashtable = New Collections.Hashtable

    ''' <summary>
    ''' Replacing the table redirects every later lookup; the new table must hold
    ''' ModuleZandaka.stKamoku values under Integer keys, or the casts in the lookups fail.
    ''' </summary>
    Public Property ParentKamokuList() As Collections.Hashtable
        Get
            Return _parentKamokuList
        End Get
        Set(ByVal Value As Collections.Hashtable)
            _parentKamokuList = Value
        End Set
    End Property

    ''' <summary>
    ''' A missing key yields Nothing, which converts to an empty record. So an unknown fixed code
    ''' returns 0, and so does a stored code of zero or less.
    ''' </summary>
    Public Function GetSelfKamokuCode(ByVal value As Integer) As Integer
        Dim KamokuCode As Integer = 0

        'コレクションより抽出
        Dim Kamoku As ModuleZandaka.stKamoku = CType(_parentKamokuList.Item(value), ModuleZandaka.stKamoku)

        If Kamoku.KamokuCode > 0 Then
            KamokuCode = Kamoku.KamokuCode
        End If

        Return KamokuCode
    End Function

    ''' <summary>
    ''' Reads the processing kind from the database rather than the loaded table, taking the first
    ''' matching row, or 0 when none matches. A Return inside Try still runs Finally, so the
    ''' recordset is closed.
    ''' </summary>
    Public Function GetSyoriKubun(ByVal KeiriKubun As Integer, ByVal value As Integer) As Integer
        Dim sql As System.Text.StringBuilder = New System.Text.StringBuilder
        Dim RecKamoku As ADODB.Recordset = New ADODB.Recordset
        sql = New System.Text.StringBuilder

        sql.AppendLine("SELECT")
        sql.AppendLine("  固定コード,")
        sql.AppendLine("  科目コード,")
        sql.AppendLine("  処理区分,")
        sql.AppendLine("  集計先コード,")
        sql.AppendLine("  収支集計先コード,")
        sql.AppendLine("  事業集計先コード")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_科目")
        sql.AppendLine("WHERE")
        sql.AppendLine("  事業区分 = " & KeiriKubun.ToString)
        sql.AppendLine("  AND 固定コード = " & value)
        RecKamoku = New ADODB.Recordset
        RecKamoku.Open(sql.ToString, DB, 0, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            If RecKamoku.EOF = False Then
                Return CType(RecKamoku.Fields("処理区分").Value, Integer)
            Else
                Return 0
            End If

        Finally
            RecKamoku.Close()
        End Try

    End Function
    '科目コードを渡す関数
    Public Function GetTotalCode(ByVal value As Integer, Optional ByRef ReKamokuCode As Integer = 0) As Integer
        Dim TotalCode As Integer = 0

        'コレクションより抽出
        Dim Kamoku As ModuleZandaka.stKamoku = CType(_parentKamokuList.Item(value), ModuleZandaka.stKamoku)

        ' An unknown fixed code gives an empty record, so the method returns 0 and leaves
        ' ReKamokuCode as passed.
        If Kamoku.KoteiCode <> 0 Then
            TotalCode = Kamoku.SyukeiSaki
            ReKamokuCode = Kamoku.KamokuCode
            '消費税処理区分の有無によらず同じ処理をする


            If Kamoku.PLSyukeiSaki = 0 Or Kamoku.KoteiCode = Kamoku.PLSyukeiSaki Then

                TotalCode = Kamoku.SyukeiSaki

            ElseIf Kamoku.SyukeiSaki <> Kamoku.PLSyukeiSaki Then
                If Kamoku.SyukeiSaki = 0 Then
                    TotalCode = Kamoku.PLSyukeiSaki

                Else
                    ' With SyukeiSaki 200 and PLSyukeiSaki 300 the result is 300. The value 200 is
                    ' kept in TempTotalCode and TempFlag is set, for the steps that follow to
                    ' read.
                    TotalCode = Kamoku.PLSyukeiSaki
                    '20180809 st
                    '次の「消費税区分の貸借対照表への集計」で仮受仮払消費税を求める処理をスキップする
                    TempTotalCode = Kamoku.SyukeiSaki
                    TempFlag = True
                    '20180809 ed
                End If
            End If


        End If


        Return TotalCode

    End Function
End Class
