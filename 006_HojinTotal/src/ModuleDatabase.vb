' Reads single values from the shared ADO connection DB, which must already be open before any of
' these functions is called. Each function builds its SQL text with a StringBuilder, opens a
' forward-only, read-only recordset, reads only the first row if there is one, and closes the
' recordset in a Finally block. When no row is found, the string lookups return an empty string,
' GetMaxID returns 1 and ExistKamokuYobiFurikae returns False.
Imports System.Text
Imports ADODB
Imports System.Windows.Forms

Module ModuleDatabase

    Public Function GetHoujin() As String
        Dim Houjin As String = ""
        Dim rs As Recordset

        Dim str As New StringBuilder
        With str
            .AppendLine("SELECT")
            .AppendLine("  Code,")
            .AppendLine("  法人名")
            .AppendLine("FROM")
            .AppendLine("  M_基本情報")
            .AppendLine("WHERE")
            ' The company name is read from the basic-information row whose Code is 1.
            .AppendLine("  Code = 1")
        End With

        rs = New Recordset
        ' Open comes before the Try, so if the query fails there is no recordset to close and the
        ' error reaches the caller.
        rs.Open(str.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

        Try
            If Not rs.EOF Then
                ' A null column value becomes an empty string through DBNull.ToString.
                Houjin = rs.Fields("法人名").Value.ToString
            End If
        Finally
            rs.Close()
        End Try

        Return Houjin
    End Function

    Public Function GetHoujinNumber() As String
        Dim Houjin As String = ""
        Dim rs As Recordset

        Dim str As New StringBuilder
        With str
            .AppendLine("SELECT")
            .AppendLine("  Code,")
            .AppendLine("  法人番号")
            .AppendLine("FROM")
            .AppendLine("  M_基本情報")
            .AppendLine("WHERE")
            ' Reads from the same Code = 1 row as GetHoujin, but takes the company number column.
            .AppendLine("  Code = 1")
        End With

        rs = New Recordset
        rs.Open(str.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

        Try
            If Not rs.EOF Then
                Houjin = rs.Fields("法人番号").Value.ToString
            End If
        Finally
            rs.Close()
        End Try

        Return Houjin
    End Function

    Public Function GetPrintTitle(ByVal SetCode As Integer) As String
        Dim PrintTitle As String = ""
        Dim rs As Recordset

        ' Callers pass group codes as negative numbers; for example, -3 looks up the row whose
        ' Code is 3.
        SetCode = SetCode * -1 'SetCodeの正負反転

        Dim str As New StringBuilder
        With str
            .AppendLine("SELECT")
            .AppendLine("  印刷タイトル")
            .AppendLine("FROM")
            ' The source table depends on the current SelectSyukeiGroup: SYUROU reads the
            ' employment group table, and any other value reads the regular group table.
            If SelectSyukeiGroup = enumSelectSyukeiGroup.SYUROU Then
                .AppendLine("  M_グループ就労")
            Else
                .AppendLine("  M_グループ")
            End If
            .AppendLine("WHERE")
            .AppendLine("  Code = " & SetCode)
        End With

        rs = New Recordset
        rs.Open(str.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

        Try
            If Not rs.EOF Then
                PrintTitle = rs.Fields("印刷タイトル").Value.ToString
            End If
        Finally
            rs.Close()
        End Try

        Return PrintTitle
    End Function

    Public Function GetPrintSyurouJigyousyo(ByVal SetCode As Integer) As String
        Dim PrintTitle As String = ""
        Dim rs As Recordset

        ' Uses the same sign flip as GetPrintTitle, but always reads the office name from the
        ' employment group table.
        SetCode = SetCode * -1 'SetCodeの正負反転

        Dim str As New StringBuilder
        With str
            .AppendLine("SELECT")
            .AppendLine("  事業所名")
            .AppendLine("FROM")
            .AppendLine("  M_グループ就労")
            .AppendLine("WHERE")
            .AppendLine("  Code = " & SetCode)
        End With

        rs = New Recordset
        rs.Open(str.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

        Try
            If Not rs.EOF Then
                PrintTitle = rs.Fields("事業所名").Value.ToString
            End If
        Finally
            rs.Close()
        End Try

        Return PrintTitle
    End Function

    '各テーブルからMaxIDを取得
    Public Function GetMaxID(ByVal TableName As String, ByRef FieldName As String) As Long

        Dim MaxID As Long
        Dim rs As Recordset

        Dim str As New StringBuilder
        With str
            .AppendLine("SELECT")
            ' The table and field names are inserted into the SQL as given, so they must be valid
            ' identifiers in the database.
            .AppendLine("  MAX(" & FieldName & ") AS MAX_ID")
            .AppendLine("FROM")
            .AppendLine("  " & TableName)
        End With

        rs = New Recordset
        rs.Open(str.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

        Try
            If Not rs.EOF Then
                ' MAX returns NULL on an empty table, so the next ID starts at 1; for a current
                ' maximum of 41 the result is 42.
                MaxID = IIf(IsDBNull(rs.Fields("MAX_ID").Value), 0, rs.Fields("MAX_ID").Value) + 1
            Else
                MaxID = 1
            End If
        Finally
            rs.Close()
        End Try

        Return MaxID

    End Function

    Public Function ExistKamokuYobiFurikae() As Boolean
        Dim rs As Recordset
        Dim result As Boolean

        Dim str As New StringBuilder
        With str
            .AppendLine("SELECT")
            .AppendLine("  固定コード")
            .AppendLine("FROM")
            .AppendLine("  M_科目")
            .AppendLine("WHERE")
            ' Any row with this fixed code makes the result True; the result stays at its default
            ' of False when there is none.
            .AppendLine("  固定コード = " & 980350)
        End With

        rs = New Recordset
        rs.Open(str.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

        Try
            If Not rs.EOF Then
                result = True
            End If
        Finally
            rs.Close()
        End Try

        Return result
    End Function
End Module
