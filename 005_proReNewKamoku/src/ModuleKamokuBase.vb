' Replaces the account master table M_科目基本 with the rows of a CSV file read through the database
' engine's text-file driver, and records each import in a history table. SetKamokuData does this
' in one transaction on the shared connection DB. It first makes sure M_科目基本履歴, M_科目基本 and
' M_自動仕訳履歴 exist, then deletes every row, copies the CSV in, and appends a history row holding the
' file's last-write time and the current time as yyyymmdd and hhmmss integers. CompareKamokuDate
' reads those history rows to tell whether a CSV file matches or is older than an import already
' done. TableExist is the existence check both paths use.
Imports System.IO

Module ModuleKamokuBase

    ''' <summary>
    ''' Holds the two times CompareKamokuDate compares. File is the CSV's last-write time cut to
    ''' whole seconds, and DataBase is rebuilt from a history row. Both are left as they were when
    ''' no history row qualifies.
    ''' </summary>
    Public Structure stKamokuDate
        Dim File As Date            'ファイルの日付
        Dim DataBase As Date        '基本データの日付
    End Structure

    ''' <summary>
    ''' Returns True only after a commit. Every False return has rolled the transaction back first.
    ''' </summary>
    Public Function SetKamokuData(ByVal kamokuFileName As String) As Boolean

        '科目基本データの取込ができなかった場合はトランザクション中のデータを更新前に戻す
        DB.BeginTrans()

        Try
            '科目基本データの取込処理
            If CheckKamokuHistory() = False Then
                DB.RollbackTrans()
                Return False
            End If

            If CheckKamokuBase() = False Then
                DB.RollbackTrans()
                Return False
            End If

            If CheckAutoDenHistory() = False Then
                DB.RollbackTrans()
                Return False
            End If

            Dim sSql As New System.Text.StringBuilder

            ' Every existing row is removed so the table ends up holding only the CSV contents.
            ' Because this runs inside the transaction, a failing insert brings the old rows back
            ' through the rollback in Catch.
            sSql.AppendLine("DELETE")
            sSql.AppendLine("FROM")
            sSql.AppendLine("  M_科目基本")
            DB.Execute(sSql.ToString())

            sSql = New System.Text.StringBuilder
            ' No column list is given, so the SELECT items fill M_科目基本 by position in the order
            ' CheckKamokuBase created them. Adding or moving a column must be done in both places.
            sSql.AppendLine("INSERT INTO M_科目基本")
            sSql.AppendLine("SELECT")
            sSql.AppendLine("  M_CSV科目情報.ID,")
            sSql.AppendLine("  M_CSV科目情報.固定コード,")
            sSql.AppendLine("  M_CSV科目情報.科目コード,")
            sSql.AppendLine("  M_CSV科目情報.表示コード,")
            sSql.AppendLine("  M_CSV科目情報.フリガナ,")
            sSql.AppendLine("  M_CSV科目情報.科目名,")
            sSql.AppendLine("  M_CSV科目情報.印刷科目名,")
            sSql.AppendLine("  M_CSV科目情報.種別,")
            sSql.AppendLine("  M_CSV科目情報.経理区分,")

            sSql.AppendLine("  M_CSV科目情報.事業区分,")
            sSql.AppendLine("  M_CSV科目情報.印刷科目,")
            sSql.AppendLine("  M_CSV科目情報.表示区分,")
            sSql.AppendLine("  M_CSV科目情報.処理区分,")
            sSql.AppendLine("  M_CSV科目情報.借貸区分,")
            sSql.AppendLine("  M_CSV科目情報.消費税区分,")
            sSql.AppendLine("  M_CSV科目情報.集計先コード,")
            sSql.AppendLine("  M_CSV科目情報.収支集計先コード,")
            sSql.AppendLine("  M_CSV科目情報.事業集計先コード,")
            sSql.AppendLine("  M_CSV科目情報.分類コード,")

            sSql.AppendLine("  M_CSV科目情報.変更不可,")
            sSql.AppendLine("  M_CSV科目情報.補助科目設定,")
            sSql.AppendLine("  M_CSV科目情報.補助科目設定不可,")
            sSql.AppendLine("  M_CSV科目情報.部門設定,")
            sSql.AppendLine("  M_CSV科目情報.使用,")
            sSql.AppendLine("  M_CSV科目情報.改ページ,")
            sSql.AppendLine("  M_CSV科目情報.税率,")
            sSql.AppendLine("  M_CSV科目情報.レベル,")
            sSql.AppendLine("  M_CSV科目情報.親レコード,")
            sSql.AppendLine("  M_CSV科目情報.月次貸借対照_集計先,")

            sSql.AppendLine("  M_CSV科目情報.月次収支_集計先,")
            sSql.AppendLine("  M_CSV科目情報.月次事業_集計先,")
            sSql.AppendLine("  M_CSV科目情報.月次試算表_集計先,")
            sSql.AppendLine("  M_CSV科目情報.資金日計表_集計先,")
            sSql.AppendLine("  M_CSV科目情報.基準科目,")
            sSql.AppendLine("  M_CSV科目情報.本則消費税区分,")
            sSql.AppendLine("  M_CSV科目情報.簡易消費税区分,")
            sSql.AppendLine("  M_CSV科目情報.就労フラグ1,")
            sSql.AppendLine("  M_CSV科目情報.就労フラグ2")
            sSql.AppendLine("FROM")
            ' The directory becomes the text database and the file name becomes the table. HDR=YES
            ' makes the CSV's first row supply the column names, so that header must contain every
            ' name selected above.
            sSql.AppendLine("  [TEXT;DATABASE=" & Path.GetDirectoryName(kamokuFileName) & ";HDR=YES;].[" & Path.GetFileName(kamokuFileName) & "] AS M_CSV科目情報")
            DB.Execute(sSql.ToString())

            '履歴テーブルへのインサート
            Dim historyID As Integer = GetHistoryID("M_科目基本履歴")
            Dim fileDate As Date = System.IO.File.GetLastWriteTime(kamokuFileName)
            Dim updateDate As Date = Date.Now

            sSql = New System.Text.StringBuilder

            sSql.AppendLine("INSERT INTO M_科目基本履歴 (")
            sSql.AppendLine("  ID,")
            sSql.AppendLine("  ファイル日付,")
            sSql.AppendLine("  ファイル時刻,")
            sSql.AppendLine("  更新日付,")
            sSql.AppendLine("  更新時刻")
            sSql.AppendLine(") VALUES (")
            sSql.AppendLine(historyID.ToString & ",")
            ' Packs the date as year*10000+month*100+day, so later dates give larger numbers and
            ' CompareKamokuDate can compare them numerically.
            sSql.AppendLine((fileDate.Year * 10000 + fileDate.Month * 100 + fileDate.Day).ToString & ",")
            ' Packs the time to whole seconds, for example 9:05:07 gives 90507. Milliseconds are
            ' dropped here, which is why CompareKamokuDate truncates the file time too.
            sSql.AppendLine((fileDate.Hour * 10000 + fileDate.Minute * 100 + fileDate.Second).ToString & ",")
            sSql.AppendLine((updateDate.Year * 10000 + updateDate.Month * 100 + updateDate.Day).ToString & ",")
            sSql.AppendLine((updateDate.Hour * 10000 + updateDate.Minute * 100 + updateDate.Second).ToString)
            sSql.AppendLine(")")
            DB.Execute(sSql.ToString)

            DB.CommitTrans()

            Return True

        Catch ex As Exception
            ' Any exception is caught here, including a missing CSV or a header that lacks a
            ' selected column. The changes are undone, a message is shown, and False is returned.
            DB.RollbackTrans()
            MsgBox("科目の最終処理に失敗しました。" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' MAX over a table always returns one row, so an empty table reaches the DBNull case and gives
    ''' 1. IDs 1 to 4 give 5. TableName is placed unquoted into the SQL.
    ''' </summary>
    Private Function GetHistoryID(ByVal TableName As String) As Integer

        Dim sSql As New System.Text.StringBuilder

        sSql.AppendLine("SELECT")
        sSql.AppendLine("  MAX(ID) AS MAX_ID")
        sSql.AppendLine("FROM")
        sSql.AppendLine(TableName)

        Dim dba As New ADODB.Recordset
        ' Open sits outside the Try, so if it fails the exception goes to the caller without Close
        ' being called.
        dba.Open(sSql.ToString(), DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

        Try
            If dba.EOF = False Then
                Return If(IsDBNull(dba.Fields("MAX_ID").Value), 0, CInt(dba.Fields("MAX_ID").Value)) + 1
            Else
                Return 1
            End If
        Finally
            dba.Close()
        End Try

    End Function

    ''' <summary>
    ''' Creates M_科目基本 only when it is missing. An existing table is left as it is, whatever its
    ''' columns. Returns False only when the CREATE fails, after showing a message.
    ''' </summary>
    Private Function CheckKamokuBase() As Boolean
        Dim res As Boolean = True

        If TableExist(DB, "M_科目基本") = False Then
            Dim sSql As New System.Text.StringBuilder

            ' The column order here sets the positions the INSERT ... SELECT in SetKamokuData
            ' fills.
            sSql.AppendLine("CREATE TABLE M_科目基本 (")
            sSql.AppendLine("  ID LONG,")
            sSql.AppendLine("  固定コード LONG,")
            sSql.AppendLine("  科目コード LONG,")
            sSql.AppendLine("  表示コード LONG,")
            sSql.AppendLine("  フリガナ TEXT(60),")
            sSql.AppendLine("  科目名 TEXT(40),")
            sSql.AppendLine("  印刷科目名 TEXT(50),")
            sSql.AppendLine("  種別 LONG,")
            sSql.AppendLine("  経理区分 LONG,")

            sSql.AppendLine("  事業区分 LONG,")
            sSql.AppendLine("  印刷科目 LONG,")
            sSql.AppendLine("  表示区分 LONG,")
            sSql.AppendLine("  処理区分 INTEGER,")
            sSql.AppendLine("  借貸区分 BYTE,")
            sSql.AppendLine("  消費税区分 BYTE,")
            sSql.AppendLine("  集計先コード LONG,")
            sSql.AppendLine("  収支集計先コード LONG,")
            sSql.AppendLine("  事業集計先コード LONG,")
            sSql.AppendLine("  分類コード LONG,")

            sSql.AppendLine("  変更不可 YESNO,")
            sSql.AppendLine("  補助科目設定 YESNO,")
            sSql.AppendLine("  補助科目設定不可 YESNO,")
            sSql.AppendLine("  部門設定 YESNO,")
            sSql.AppendLine("  使用 YESNO,")
            sSql.AppendLine("  改ページ BYTE,")
            sSql.AppendLine("  税率 SINGLE,")
            sSql.AppendLine("  レベル LONG,")
            sSql.AppendLine("  親レコード YESNO,")
            sSql.AppendLine("  月次貸借対照_集計先 LONG,")

            sSql.AppendLine("  月次収支_集計先 LONG,")
            sSql.AppendLine("  月次事業_集計先 LONG,")
            sSql.AppendLine("  月次試算表_集計先 LONG,")
            sSql.AppendLine("  資金日計表_集計先 LONG,")
            sSql.AppendLine("  基準科目 LONG,")
            sSql.AppendLine("  本則消費税区分 LONG,")
            sSql.AppendLine("  簡易消費税区分 LONG,")
            sSql.AppendLine("  就労フラグ1 LONG,")
            sSql.AppendLine("  就労フラグ2 LONG")
            sSql.AppendLine(")")

            Try
                DB.Execute(sSql.ToString)
                res = True
            Catch ex As Exception
                MsgBox("科目の最終処理に失敗しました。" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                res = False
            End Try
        End If

        Return res
    End Function

    ''' <summary>
    ''' Creates the history table when it is missing. Date and time are stored as LONG integers in
    ''' packed yyyymmdd and hhmmss form, which the numeric WHERE in CompareKamokuDate depends on.
    ''' </summary>
    Private Function CheckKamokuHistory() As Boolean
        Dim res As Boolean = True

        If TableExist(DB, "M_科目基本履歴") = False Then
            Dim sSql As New System.Text.StringBuilder

            sSql.AppendLine("CREATE TABLE M_科目基本履歴 (")
            sSql.AppendLine("  ID LONG,")
            sSql.AppendLine("  ファイル日付 LONG,")
            sSql.AppendLine("  ファイル時刻 LONG,")
            sSql.AppendLine("  更新日付 LONG,")
            sSql.AppendLine("  更新時刻 LONG")
            sSql.AppendLine(")")

            Try
                DB.Execute(sSql.ToString())
                res = True
            Catch ex As Exception
                MsgBox("科目の最終処理に失敗しました。" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                res = False
            End Try
        End If

        Return res
    End Function

    ''' <summary>
    ''' Creates M_自動仕訳履歴 with the same layout as M_科目基本履歴 when it is missing. Nothing here writes
    ''' rows to it.
    ''' </summary>
    Private Function CheckAutoDenHistory() As Boolean

        Dim res As Boolean = True

        If TableExist(DB, "M_自動仕訳履歴") = False Then
            Dim sSql As New System.Text.StringBuilder

            sSql.AppendLine("CREATE TABLE M_自動仕訳履歴 (")
            sSql.AppendLine("  ID LONG,")
            sSql.AppendLine("  ファイル日付 LONG,")
            sSql.AppendLine("  ファイル時刻 LONG,")
            sSql.AppendLine("  更新日付 LONG,")
            sSql.AppendLine("  更新時刻 LONG")
            sSql.AppendLine(")")

            Try
                DB.Execute(sSql.ToString())
                res = True
            Catch ex As Exception
                MsgBox("科目の最終処理に失敗しました。" & vbCrLf & ex.Message, MsgBoxStyle.Critical)
                res = False
            End Try
        End If

        Return res

    End Function

    ''' <summary>
    ''' Returns 1 when there is no history table or no qualifying row. In that case KamokuDate is
    ''' not touched. Otherwise the latest qualifying import decides the result.
    ''' </summary>
    Public Function CompareKamokuDate(ByVal kamokuFileName As String, ByRef KamokuDate As stKamokuDate) As Integer

        ' The result starts at 1, so 1 is kept whenever no comparison takes place.
        Dim result As Integer = 1                           '0 同じ
        '1 新しい
        '-1 古い

        'ファイルの日付を調べる
        Dim fileDate As Date = System.IO.File.GetLastWriteTime(kamokuFileName)

        If TableExist(DB, "M_科目基本履歴") = True Then
            '最後に行った処理のファイル時刻を取得
            Dim sSql As New System.Text.StringBuilder

            sSql.AppendLine("SELECT")
            sSql.AppendLine("  *")
            sSql.AppendLine("FROM")
            sSql.AppendLine("  M_科目基本履歴")
            sSql.AppendLine("WHERE")
            ' Keeps only history rows whose stored file time is at or after this file's time. A
            ' file at 14:30:05 (143005) matches rows on the same day with a time of 143005 or
            ' later, and rows on any later day. ORDER BY ID DESC puts the most recent such import
            ' first.
            sSql.AppendLine("  (ファイル日付 > " & (fileDate.Year * 10000 + fileDate.Month * 100 + fileDate.Day).ToString)
            sSql.AppendLine("  OR (ファイル日付 = " & (fileDate.Year * 10000 + fileDate.Month * 100 + fileDate.Day).ToString & " AND ファイル時刻 >= " & (fileDate.Hour * 10000 + fileDate.Minute * 100 + fileDate.Second).ToString & "))")
            sSql.AppendLine("ORDER BY")
            sSql.AppendLine("  ID DESC")

            Dim dba As New ADODB.Recordset
            dba.Open(sSql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Try

                If dba.EOF = False Then
                    ' Subtracts the sub-second ticks so File has the same whole-second precision
                    ' as the stored value. Without this, a file written half a second past a
                    ' stored second would compare as greater.
                    KamokuDate.File = fileDate.AddTicks(-(fileDate.Ticks Mod TimeSpan.TicksPerSecond))

                    Dim iDate As Integer = dba.Fields("ファイル日付").Value
                    Dim iTime As Integer = dba.Fields("ファイル時刻").Value
                    ' The integer division \ binds tighter than Mod. So 143005 gives hour
                    ' 143005\10000=14, minute (143005\100) Mod 100=30 and second 143005 Mod 100=5.
                    ' The date is split the same way.
                    Dim dateBase As New Date(iDate \ 10000, iDate \ 100 Mod 100, iDate Mod 100, iTime \ 10000, iTime \ 100 Mod 100, iTime Mod 100)

                    KamokuDate.DataBase = dateBase

                    'ファイルの時刻とデータベースの時刻を比較する
                    If Date.Compare(KamokuDate.File, KamokuDate.DataBase) = 0 Then
                        result = 0
                    ElseIf Date.Compare(KamokuDate.File, KamokuDate.DataBase) > 0 Then
                        result = 1
                    Else
                        result = -1
                    End If

                End If
            Finally
                dba.Close()
            End Try

        End If

        Return result

    End Function

    ''' <summary>
    ''' Looks through the ADOX catalog of the connection passed in, which shadows the module-level
    ''' DB inside this function. Any exception during the walk is swallowed, so the function then
    ''' returns the result found so far, normally False.
    ''' </summary>
    Public Function TableExist(ByRef DB As ADODB.Connection, ByRef tableName As String) As Boolean

        Dim catalog As New ADOX.Catalog
        Dim res As Boolean = False

        catalog.ActiveConnection = DB

        Try
            For Each tb As ADOX.Table In catalog.Tables
                If tb.Name = tableName Then
                    res = True
                    Exit For
                End If
            Next
        Catch ex As Exception

        End Try

        catalog = Nothing

        Return res
    End Function

End Module
