' Writes, deletes and queries rows of the R_LOG table through the shared ADODB connection LOG_DB,
' stamping each row with the computer and user names read when the instance is built. Every method
' opens LOG_DB only when it finds it closed, and closes it again only in that case, so a caller
' that keeps the connection open can make several calls on it. Rows are matched by log number,
' this workstation's names and, when positive, the two option columns. CheckLog and NotOwnLogin
' look for rows with the same log number written from another workstation. LOG_DB must be assigned
' before any call, since each method reads its State first.
Option Strict Off
Option Explicit On

Imports System.Text

Public Class ClassLoging

    ''' <summary>ログイン</summary>
    Public Const LOG_LOGIN As Integer = 1
    ''' <summary>伝票入力</summary>
    Public Const DENPYO_INPUT As Integer = 2
    ''' <summary>決裁入力</summary>
    Public Const DENPYO_KESSAI As Integer = 3
    ''' <summary>未払入力</summary>
    Public Const MIBARAI_INPUT As Integer = 4
    ''' <summary>元帳印刷</summary>
    Public Const MOTOCHO_PRINT As Integer = 5
    ''' <summary>決算</summary>
    Public Const KESSAN As Integer = 1000

    ''' <summary>読み込み専用</summary>
    Public Const OPTION_2_READONLY = 1

    ''' <summary>
    ''' ログ書き込み先データベース ＜最初に接続して下さい＞
    ''' </summary>
    Public Shared LOG_DB As ADODB.Connection
    ''' <summary>コンピュータ名</summary>
    Dim _computerName As String = ""
    ''' <summary>ユーザ名</summary>
    Dim _userName As String = ""

    Public Sub New()
        ' Single quotes are doubled so the names can sit inside the quoted SQL literals every
        ' query builds; a name ab'c becomes ab''c here and is written to the table as ab'c.
        _computerName = System.Environment.MachineName.Replace("'", "''")
        _userName = System.Environment.UserName.Replace("'", "''")
    End Sub

    ''' <summary>
    ''' ログの書き込み
    ''' </summary>
    ''' <param name="LogNo">ログ番号</param>
    ''' <param name="optValue_1">オプション値（１）</param>
    ''' <param name="optValue_2">オプション値（２）</param>
    ''' <returns>成否</returns>
    Public Function SetLog(ByVal LogNo As Integer, _
                            Optional ByVal optValue_1 As Integer = -1, _
                            Optional ByVal optValue_2 As Integer = -1) As Boolean

        ' The clock is read once so the date and time columns come from the same instant.
        Dim udDate As DateTime = Now

        Dim isConnect As Boolean = False
        Dim writeResult As Boolean = False

        ' Opened here only if closed, and isConnect records that this call owns the connection so
        ' it is closed at the end; a failing Open is outside the Try and reaches the caller.
        If (LOG_DB.State = ADODB.ObjectStateEnum.adStateClosed) Then
            LOG_DB.Open()
            isConnect = True
        End If

        Try
            With New StringBuilder

                .AppendLine("INSERT INTO R_LOG (")
                .AppendLine("  LOG_NO,")
                .AppendLine("  COMPUTER_NAME,")
                .AppendLine("  USER_NAME,")
                ' The column list and the value list test the same conditions, so they stay
                ' aligned: with optValue_1 = 3 and optValue_2 left at -1, OPTION_1 and the value 3
                ' are both added and OPTION_2 is left out. Zero and negative values are never
                ' written.
                If optValue_1 > 0 Then .AppendLine("  OPTION_1,")
                If optValue_2 > 0 Then .AppendLine("  OPTION_2,")
                .AppendLine("  UPDATE_DATE,")
                .AppendLine("  UPDATE_TIME")
                .AppendLine(") VALUES (")
                .AppendLine(LogNo.ToString & ",")
                .AppendLine("'" & _computerName & "',")
                .AppendLine("'" & _userName & "',")
                If optValue_1 > 0 Then .AppendLine(optValue_1.ToString & ",")
                If optValue_2 > 0 Then .AppendLine(optValue_2.ToString & ",")
                ' The date is packed as year*10000 + month*100 + day, so month 3, day 5 of year Y
                ' gives the number Y0305; the time line below packs the same way, 14:07:09 giving
                ' 140709.
                .AppendLine(((udDate.Year * 10000) + (udDate.Month * 100) + udDate.Day).ToString & ",")
                .AppendLine(((udDate.Hour * 10000) + (udDate.Minute * 100) + udDate.Second).ToString)
                .AppendLine(")")

                ' A failure in Execute is caught and becomes a False return rather than an
                ' exception.
                LOG_DB.Execute(.ToString)

                writeResult = True
            End With

        Catch ex As Exception
            writeResult = False
        End Try

        '接続していた場合は、閉じてあげる
        If (isConnect) Then
            ' A connection that was already open when the call began is left open.
            LOG_DB.Close()
        End If

        Return writeResult

    End Function

    ''' <summary>
    ''' ログを削除する
    ''' </summary>
    ''' <param name="LogNo">対象のログ番号</param>
    ''' <param name="optValue_1">オプション（１）</param>
    ''' <param name="optValue_2">オプション（２）</param>
    ''' <returns>成否</returns>
    Public Function ResetLog(ByVal LogNo As Integer, _
                        Optional ByVal optValue_1 As Integer = -1, _
                        Optional ByVal optValue_2 As Integer = -1) As Boolean

        ' Deletes only this workstation's rows for LogNo; options left at -1 or given as 0 add no
        ' condition, so rows with any option value match.
        Dim isConnect As Boolean = False
        Dim deleteResult As Boolean = False

        'コネクションがなかったときのみ、接続
        If (LOG_DB.State = ADODB.ObjectStateEnum.adStateClosed) Then
            LOG_DB.Open()
            isConnect = True
        End If

        Try
            With New StringBuilder

                .AppendLine("DELETE")
                .AppendLine("FROM")
                .AppendLine("  R_LOG")
                .AppendLine("WHERE")
                .AppendLine("  LOG_NO = " & LogNo.ToString)
                .AppendLine("  AND COMPUTER_NAME = '" & _computerName & "'")
                .AppendLine("  AND USER_NAME = '" & _userName & "'")
                If optValue_1 > 0 Then .AppendLine("  AND OPTION_1 = " & optValue_1.ToString)
                If optValue_2 > 0 Then .AppendLine("  AND OPTION_2 = " & optValue_2.ToString)

                ' Success means the statement ran, not that a row was removed; deleting nothing
                ' still returns True.
                LOG_DB.Execute(.ToString)

                deleteResult = True
            End With

        Catch ex As Exception
            deleteResult = False
        End Try

        '自分が接続していた場合は、閉じる
        If (isConnect) Then
            LOG_DB.Close()
        End If

        Return deleteResult

    End Function

    ''' <summary>
    ''' コンピュータ名、ユーザー名と一致するすべてのログを削除します
    ''' </summary>
    ''' <returns>成否</returns>
    Public Function AllResetLog() As Boolean

        ' Removes every log number written by this computer and user, leaving other workstations'
        ' rows.
        Dim isConnect As Boolean = False
        Dim deleteResult As Boolean = False

        'コネクションがなかったときのみ、接続
        If (LOG_DB.State = ADODB.ObjectStateEnum.adStateClosed) Then
            LOG_DB.Open()
            isConnect = True
        End If

        Try
            With New StringBuilder

                .AppendLine("DELETE")
                .AppendLine("FROM")
                .AppendLine("  R_LOG")
                .AppendLine("WHERE")
                .AppendLine("  COMPUTER_NAME = '" & _computerName & "'")
                .AppendLine("  AND USER_NAME = '" & _userName & "'")

                LOG_DB.Execute(.ToString)

                deleteResult = True
            End With

        Catch ex As Exception
            deleteResult = False
        End Try

        '自分が接続していた場合は、閉じる
        If (isConnect) Then
            LOG_DB.Close()
        End If

        Return deleteResult

    End Function

    ''' <summary>
    ''' すべてのログを削除します
    ''' </summary>
    Public Sub DeleteLog()

        ' Unlike the other delete methods there is no WHERE clause, so every workstation's rows
        ' go, and an execution error is swallowed with no result for the caller.
        Dim isConnect As Boolean = False

        If (LOG_DB.State = ADODB.ObjectStateEnum.adStateClosed) Then
            LOG_DB.Open()
            isConnect = True
        End If

        Try
            With New StringBuilder

                .AppendLine("DELETE")
                .AppendLine("FROM")
                .AppendLine("  R_LOG")

                LOG_DB.Execute(.ToString)

            End With

        Catch ex As Exception
        End Try

        '接続していた場合は、閉じる
        If (isConnect) Then
            LOG_DB.Close()
        End If

    End Sub

    ''' <summary>
    ''' チェックログインログ(指定したログ番号が他のPCでログインされていたら、通知する)
    ''' </summary>
    ''' <param name="LogNo">ログ番号</param>
    ''' <param name="optValue_1">オプション（１）</param>
    ''' <param name="optValue_2">オプション（２）</param>
    ''' <returns>成否</returns>
    Public Function CheckLog(ByVal LogNo As Integer, _
                             Optional ByVal optValue_1 As Integer = -1, _
                             Optional ByVal optValue_2 As Integer = -1) As Boolean

        ' True when at least one row matches. A row counts unless both its computer name and its
        ' user name are this workstation's.
        Dim isConnect As Boolean = False
        Dim result As Boolean = False

        If (LOG_DB.State = ADODB.ObjectStateEnum.adStateClosed) Then
            LOG_DB.Open()
            isConnect = True
        End If

        ' Unlike the write and delete methods, errors from opening the recordset are not caught
        ' here: the Finally block only cleans up and the exception reaches the caller.
        With New StringBuilder

            .AppendLine("SELECT")
            .AppendLine("  *")
            .AppendLine("FROM")
            .AppendLine("  R_LOG")
            .AppendLine("WHERE")
            .AppendLine("  LOG_NO = " & LogNo.ToString)
            ' The parentheses keep the OR together so the option filters below apply to both
            ' alternatives; without them AND would bind first.
            .AppendLine("  AND (COMPUTER_NAME <> '" & _computerName & "'")
            .AppendLine("  OR USER_NAME <> '" & _userName & "')")
            If optValue_1 > 0 Then .AppendLine("  AND OPTION_1 = " & optValue_1.ToString)
            If optValue_2 > 0 Then .AppendLine("  AND OPTION_2 = " & optValue_2.ToString)

            Dim rs As New ADODB.Recordset

            Try
                rs.Open(.ToString, LOG_DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                '一件でも一致するレコードが存在しており、かつTrue
                If (Not (rs.EOF)) Then
                    result = True
                End If

            Finally
                ' The recordset is closed only if its Open got that far, so a failed Open does not
                ' raise a second error here.
                If (rs.State <> ADODB.ObjectStateEnum.adStateClosed) Then rs.Close()
                If (isConnect) Then
                    LOG_DB.Close()
                End If
            End Try

        End With

        Return result

    End Function

    ''' <summary>
    ''' こんそールログではないログインカウント返す
    ''' </summary>
    ''' <param name="LogNo">ログ番号</param>
    ''' <returns>ログイン数</returns>
    Public Function NotOwnLogin(ByVal LogNo As Integer) As Integer

        ' Counts rows from other computers only; unlike CheckLog the user name is ignored, so the
        ' same computer under another user adds nothing.
        Dim isConnect As Boolean
        Dim loginCount As Integer = 0

        isConnect = False
        If (LOG_DB.State = ADODB.ObjectStateEnum.adStateClosed) Then
            LOG_DB.Open()
            isConnect = True
        End If

        With New StringBuilder

            .AppendLine("SELECT")
            .AppendLine("  COUNT(LOG_NO) AS ログイン数")
            .AppendLine("FROM")
            .AppendLine("  R_LOG")
            .AppendLine("WHERE")
            .AppendLine("  LOG_NO = " & LogNo.ToString)
            .AppendLine("  AND COMPUTER_NAME <> '" & _computerName & "'")

            Dim rs As New ADODB.Recordset

            Try
                rs.Open(.ToString, LOG_DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

                If (Not (rs.EOF)) Then
                    ' COUNT yields one row even when nothing matches, giving 0 in that case; the
                    ' EOF test is only a guard.
                    loginCount = CInt(rs.Fields("ログイン数").Value)
                End If
            Finally
                If (rs.State <> ADODB.ObjectStateEnum.adStateClosed) Then rs.Close()
                If (isConnect) Then
                    LOG_DB.Close()
                End If
            End Try

        End With

        Return loginCount

    End Function

End Class
