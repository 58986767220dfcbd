' Reads rows of K_開示拠点 for one 種別 and joins their グループデータ values into one string. Rows whose
' グループデータ is '000000' are skipped, and rows are taken in 表示順番 order. getKaijiGroupData glues the
' values for a single Code with no separator. The other two functions comma-join values across
' every non-negative Code, and GetKaijiNaibuGroupData also narrows to one 表示順番. Each function
' builds its SQL, opens a forward-only, read-only recordset on the shared DB connection, and
' closes it in a Finally block.
Option Strict Off
Option Explicit On

Module ModuleKaiji

    ''' <summary>
    ''' Returns the values for one Code back to back, so rows holding 123456 and 234567 give
    ''' 123456234567. With no matching rows the result stays empty.
    ''' </summary>
    Public Function getKaijiGroupData(ByVal SyubetuType As Integer, ByVal Code As Integer) As String

        '開示拠点から、グループデータを取得
        getKaijiGroupData = ""

        Dim w_rs As ADODB.Recordset
        Dim w_SQL As New System.Text.StringBuilder

        w_SQL.AppendLine("SELECT")
        w_SQL.AppendLine("  *")
        w_SQL.AppendLine("FROM")
        w_SQL.AppendLine("  K_開示拠点")
        w_SQL.AppendLine("WHERE")
        w_SQL.AppendLine("  Code = " & Code.ToString)
        w_SQL.AppendLine("  AND グループデータ <> '000000'")

        '種別によって開示拠点の対象の表(帳票又は項目)を選択します。
        'グループ名は項目or帳票Nameです。
        w_SQL.AppendLine("  AND 種別 = " & SyubetuType.ToString)

        w_SQL.AppendLine("ORDER BY")
        w_SQL.AppendLine("  表示順番")

        w_rs = New ADODB.Recordset
        ' The recordset is opened before the Try, so the Finally block only closes a recordset
        ' that actually opened.
        w_rs.Open(w_SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly, -1)

        Try
            Do Until w_rs.EOF
                ' A DBNull field becomes an empty string here rather than throwing.
                getKaijiGroupData &= w_rs.Fields("グループデータ").Value.ToString
                w_rs.MoveNext()
            Loop

        Finally
            w_rs.Close()
        End Try

    End Function

    ''' <summary>
    ''' Runs the same query as getKaijiGroupData, but over every Code that is zero or more, with
    ''' values separated by commas.
    ''' </summary>
    Public Function GetKaijiAllGroupData(ByVal SyubetuType As Integer) As String
        '開示拠点から、グループデータを取得
        GetKaijiAllGroupData = ""

        Dim w_rs As ADODB.Recordset
        Dim w_SQL As New System.Text.StringBuilder

        w_SQL.AppendLine("SELECT")
        w_SQL.AppendLine("  *")
        w_SQL.AppendLine("FROM")
        w_SQL.AppendLine("  K_開示拠点")
        w_SQL.AppendLine("WHERE")
        w_SQL.AppendLine("  Code >= 0")
        w_SQL.AppendLine("  AND グループデータ <> '000000'")

        '種別によって開示拠点の対象の表(帳票又は項目)を選択します。
        'グループ名は項目or帳票Nameです。
        w_SQL.AppendLine("  AND 種別 = " & SyubetuType.ToString)

        w_SQL.AppendLine("ORDER BY")
        w_SQL.AppendLine("  表示順番")

        w_rs = New ADODB.Recordset
        w_rs.Open(w_SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly, -1)

        Try
            Do Until w_rs.EOF
                GetKaijiAllGroupData &= w_rs.Fields("グループデータ").Value.ToString
                GetKaijiAllGroupData &= ","
                w_rs.MoveNext()
            Loop
            ' Drops the trailing comma the loop adds, so rows A and B give A,B. The check keeps
            ' Substring from getting a length of -1 when no rows were read.
            If GetKaijiAllGroupData <> "" Then
                GetKaijiAllGroupData = GetKaijiAllGroupData.Substring(0, GetKaijiAllGroupData.Length - 1)
            End If

        Finally
            w_rs.Close()
        End Try

    End Function

    Public Function GetKaijiNaibuGroupData(ByVal SyubetuType As Integer, ByVal ItemNo As Integer) As String

        '開示拠点から、グループデータを取得
        GetKaijiNaibuGroupData = ""

        Dim w_rs As ADODB.Recordset
        Dim w_SQL As New System.Text.StringBuilder

        w_SQL.AppendLine("SELECT")
        w_SQL.AppendLine("  *")
        w_SQL.AppendLine("FROM")
        w_SQL.AppendLine("  K_開示拠点")
        w_SQL.AppendLine("WHERE")
        w_SQL.AppendLine("  Code >= 0")
        w_SQL.AppendLine("  AND グループデータ <> '000000'")
        w_SQL.AppendLine("  AND 種別 = " & SyubetuType.ToString)
        ' Limits the result to rows at this display position; if more than one row matches, they
        ' still come back comma-joined.
        w_SQL.AppendLine("  AND 表示順番 = " & ItemNo.ToString)

        w_SQL.AppendLine("ORDER BY")
        w_SQL.AppendLine("  表示順番")

        w_rs = New ADODB.Recordset
        w_rs.Open(w_SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly, -1)

        Try
            Do Until w_rs.EOF
                GetKaijiNaibuGroupData &= w_rs.Fields("グループデータ").Value.ToString
                GetKaijiNaibuGroupData &= ","
                w_rs.MoveNext()
            Loop
            If GetKaijiNaibuGroupData <> "" Then
                GetKaijiNaibuGroupData = GetKaijiNaibuGroupData.Substring(0, GetKaijiNaibuGroupData.Length - 1)
            End If

        Finally
            w_rs.Close()
        End Try

    End Function

End Module
