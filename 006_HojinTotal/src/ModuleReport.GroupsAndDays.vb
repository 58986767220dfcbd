' Reads report settings and balances from the database through ADO recordsets opened on DB. It
' joins the group codes for one category into a comma list, works out the fiscal-year start and
' end, decides whether an account line prints for the current PrintType, and opens the shared KRS
' recordset of per-code balance totals for one month. GetStartFinalDay and the three start-day
' functions repeat the same two steps in the same order. First they read or create the M_基本情報 row
' with Code 1 and write its 期首日 back. Then they take the newest Year and Month in M_残高 and step
' the year back by one when the month difference from the stored start day is negative. SetKingaku
' must run before any code reads KRS, and its filter follows KeiriInfo(1).SisetuKeiri as it stands
' at that moment.
Option Strict Off
Option Explicit On

Imports ADODB
Imports System.Text

Partial Module ModuleReport

    ''' <summary>表示順番順にグループデータのみをカンマ区切りで返す</summary>
    ''' <param name="SyubetuType">取得する種別</param>
    ''' <returns>カンマ区切りの文字列</returns>
    Public Function GetTotalGroupData(ByRef SyubetuType As Integer) As String
        ' strTemp gets each value followed by a comma, so with no matching rows it stays "" rather
        ' than holding a lone comma.
        Dim strTemp As String = ""
        Dim rs As Recordset
        Dim sql As StringBuilder = New StringBuilder

        sql.AppendLine("SELECT")
        sql.AppendLine("  Code,")
        sql.AppendLine("  用紙サイズ,")
        sql.AppendLine("  グループデータ,")
        sql.AppendLine("  種別,")
        sql.AppendLine("  表示順番")
        sql.AppendLine("FROM")
        ' The group table is chosen by the module-level SelectSyukeiGroup setting, and both tables
        ' must share the column names used below.
        If SelectSyukeiGroup = enumSelectSyukeiGroup.SYUROU Then    '集計グループ　v17.0　select処理変更
            sql.AppendLine("  M_グループ就労")
        Else
            sql.AppendLine("  M_グループ")
        End If

        sql.AppendLine("WHERE")
        sql.AppendLine("  Code >= 0")
        ' Rows with a negative Code or with group data '000000' never appear in the returned list.
        sql.AppendLine("  AND グループデータ <> '000000'")
        ' SyubetuType goes into the SQL text as a number; it is ByRef but this function does not
        ' change it.
        sql.AppendLine("  AND 種別 = " & SyubetuType.ToString)

        sql.AppendLine("ORDER BY")                          'v17.0　修正
        ' The ordering fixes the order of the list; for example, rows "010000" then "020000" give
        ' "010000,020000".
        sql.AppendLine("  表示順番")                        'v17.0　修正

        rs = New Recordset
        ' A forward-only, read-only cursor is enough because the rows are read once from first to
        ' last.
        rs.Open(sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Try

            While rs.EOF = False
                strTemp = strTemp & rs.Fields("グループデータ").Value.ToString
                strTemp = strTemp & ","
                rs.MoveNext()
            End While

            '末尾の「,」を取り除く
            If strTemp <> "" Then
                ' Drops the one trailing comma, so "010000,020000," becomes "010000,020000".
                strTemp = Left(strTemp, Len(strTemp) - 1)
            End If
        Finally
            ' Closing in Finally releases the recordset even when a field read throws.
            rs.Close()
            rs = Nothing
        End Try

        Return strTemp

    End Function

    ''' <summary>
    ''' Max_Lines is ByRef, so the caller sees the lowered count when the extent is below the A3_縦
    ''' value of 11328.
    ''' </summary>
    Public Sub getMaxLines(ByRef iPaperSize As Integer, ByRef iPrtOrientation As Integer, ByRef Max_Lines As Integer)
        Dim lPageExtentY As Integer
        Dim A3_縦 As Integer = 11328

        MsgBox(lPageExtentY)

        'v18.0 追加
        If lPageExtentY < A3_縦 Then
            Max_Lines = Max_Lines - 1           'A3横印字で２ページ目の最後の桁数減をなくす為
        End If

    End Sub

    '会計期間(期間指定/一括問わず）の開始日、終了日を取得する
    Public Sub GetStartFinalDay(ByRef SDate As Date, ByRef FDate As Date, Optional ByRef XDate As Object = -1)
        ' SDate and FDate are outputs covering one year. When XDate holds a date, it supplies the
        ' year and month in place of M_残高; the default -1 is not a date, so the balance table is
        ' used.
        Dim sMonth As Integer
        Dim sStartDay As String
        Dim sSE As Object
        Dim TYear As Integer
        Dim TMonth As Integer
        Dim cnt As Integer
        Dim rs As Recordset


        Dim sql As StringBuilder = New StringBuilder

        sql.AppendLine("SELECT")
        sql.AppendLine("  *")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_基本情報")
        sql.AppendLine("WHERE")
        sql.AppendLine("  Code = 1")

        '基本情報マスタのオープン
        rs = New Recordset
        ' A keyset cursor with a pessimistic lock is used because the row may be added and 期首日 is
        ' written back below.
        rs.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)

        Try

            If rs.EOF = False Then
                'データが読み込まれた場合
                If IsDate(rs.Fields("期首日").Value) = True Then
                    sStartDay = rs.Fields("期首日").Value
                Else
                    '期首日の設定がない場合
                    sStartDay = "#4/1/2000#"
                End If
            Else
                'データが存在しない場合、作成しとく
                sStartDay = #4/1/2000#
                '存在しない場合新規作成
                rs.AddNew()
                ' A fresh row gets Code 1 and zero flags, so later reads of the Code 1 row find
                ' it.
                rs.Fields("Code").Value = 1
                rs.Fields("年表示").Value = 0
                rs.Fields("消費税区分").Value = 0
                rs.Fields("課税区分を使う").Value = 0

            End If
            '基本情報の更新
            rs.Fields("期首日").Value = sStartDay
            ' Update runs on both paths, so every call writes 期首日 back, and on an empty table it
            ' inserts the Code 1 row.
            rs.Update()
        Finally
            rs.Close()
        End Try

        '期首月の設定がない場合
        If IsDate(XDate) = False Then

            ' A new builder is needed because the old one still holds the first query.
            sql = New StringBuilder

            sql.AppendLine("SELECT")
            sql.AppendLine("  Year,")
            sql.AppendLine("  Month")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_残高")
            sql.AppendLine("GROUP BY")
            sql.AppendLine("  Year,")
            sql.AppendLine("  Month")
            sql.AppendLine("ORDER BY")      ''並び順を年月の降順に
            ' Sorting descending on Year*100+Month puts the newest period first, e.g. 2024/3
            ' (202403) before 2023/12 (202312), so only the first row is read.
            sql.AppendLine("  (Year * 100) + Month DESC")

            ''残高マスタのオープン
            rs = New Recordset
            rs.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
            Try

                If rs.EOF = False Then
                    ''データが読み込まれた場合
                    TYear = If(IsNumeric(rs.Fields("Year").Value), CInt(rs.Fields("Year").Value), Today.Year)
                    sMonth = If(IsNumeric(rs.Fields("Month").Value), CInt(rs.Fields("Month").Value), Today.Month)
                Else
                    ' With no balance rows, sMonth keeps its Integer default of 0 and TYear is the
                    ' current year.
                    TYear = Today.Year
                End If
            Finally
                rs.Close()
            End Try

            If sMonth = 0 Then
                ' A month of 0, meaning no balance rows, is treated as April.
                sMonth = 4
            End If
            ' sSE is fixed in year 2000, so with a start day also in 2000 the difference below
            ' depends only on the months.
            sSE = CDate(2000 & "/" & sMonth & "/1")

        Else

            '契約期間の設定がない場合
            If IsDate(XDate) = False Then
                XDate = Today
            End If

            ' An explicit XDate supplies both the year and the month used for the comparison.
            TYear = Year(XDate)

            TMonth = Month(XDate)
            sSE = CDate(2000 & "/" & TMonth & "/1")

        End If

        cnt = 0

        ' Example: start day 2000/4/1 and sSE 2000/3/1 give a difference of -1, so cnt is -1 and a
        ' March period belongs to the year that began the previous April.
        If DateDiff(DateInterval.Month, CDate(sStartDay), CDate(sSE)) < 0 Then
            cnt = -1
        End If

        '作成
        SDate = CDate(TYear + cnt & "/" & Month(CDate(sStartDay)) & "/1")
        ' FDate is one day before the same date a year later, so 2023/4/1 gives 2024/3/31.
        FDate = DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Year, 1, SDate))

    End Sub

    '-----------------------------------------------------------------
    '機能 ： 基本情報の期首日と残高の年月をもとに
    '       期首の年月日を和暦で取得する関数
    '
    '戻り値：期首の和暦年月日
    '-----------------------------------------------------------------
    Public Function PrtWarekiStartDay(ByRef StartYear As String, ByRef StartMonth As String) As String
        Dim sMonth As Integer
        Dim sStartDay As String
        Dim sSE As Object
        Dim TYear As Integer
        Dim iChk As Integer
        Dim rs As Recordset
        Dim sql As StringBuilder = New StringBuilder

        ' Applies the same two database steps as GetStartFinalDay, without an XDate override; an
        ' exception propagates instead of returning "".
        PrtWarekiStartDay = ""

        ''基本情報マスタのオープン
        sql.AppendLine("SELECT")
        sql.AppendLine("  *")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_基本情報")
        sql.AppendLine("WHERE")
        sql.AppendLine("  Code = 1")

        rs = New Recordset
        rs.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)

        Try

            If rs.EOF = False Then
                'データが読み込まれた場合
                If IsDate(rs.Fields("期首日").Value) = True Then
                    sStartDay = rs.Fields("期首日").Value
                Else
                    '期首日の設定がない場合
                    sStartDay = "#4/1/2000#"
                End If
            Else
                'データが存在しない場合、作成しとく
                sStartDay = #4/1/2000#
                '存在しない場合新規作成
                rs.AddNew()
                rs.Fields("Code").Value = 1
                rs.Fields("年表示").Value = 0
                rs.Fields("消費税区分").Value = 0
                rs.Fields("課税区分を使う").Value = 0
            End If
            '基本情報の更新
            rs.Fields("期首日").Value = sStartDay
            ' As in GetStartFinalDay, this writes 期首日 back on every call and creates the Code 1
            ' row when it is missing.
            rs.Update()
        Finally
            rs.Close()
        End Try

        sql = New StringBuilder

        sql.AppendLine("SELECT")
        sql.AppendLine("  Year,")
        sql.AppendLine("  Month")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_残高")
        sql.AppendLine("GROUP BY")
        sql.AppendLine("  Year,")
        sql.AppendLine("  Month")
        sql.AppendLine("ORDER BY")      ''並び順を年月の降順に
        sql.AppendLine("  (Year * 100) + Month DESC")

        '残高マスタのオープン
        rs = New Recordset
        rs.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)

        Try

            If rs.EOF = False Then
                'データが読み込まれた場合
                TYear = If(IsNumeric(rs.Fields("Year").Value), CInt(rs.Fields("Year").Value), Today.Year)
                sMonth = If(IsNumeric(rs.Fields("Month").Value), CInt(rs.Fields("Month").Value), Today.Month)
            Else
                TYear = Today.Year

            End If
        Finally
            rs.Close()
        End Try

        ' No balance rows leaves sMonth at 0, which is treated as April.
        If sMonth = 0 Then
            sMonth = 4
        End If
        sSE = CDate(2000 & "/" & sMonth & "/1")

        iChk = 0

        ' A negative month difference means the latest balance month comes before the start month,
        ' so the fiscal year began in the previous calendar year.
        If DateDiff(DateInterval.Month, CDate(sStartDay), CDate(sSE)) < 0 Then
            iChk = -1
        End If

        ' Only the year is derived here; month 4 and day 1 are passed as fixed values, e.g. TYear
        ' 2024 with iChk -1 calls GetWareki(2023, 4, 1).
        PrtWarekiStartDay = GetWareki((TYear + iChk), 4, 1)

    End Function

    '基本情報の期首月の値をもとに年月を作成する
    Public Function GetWarekiStartDay() As String
        Dim sMonth As Integer
        Dim sStartDay As String
        Dim sSE As Object
        Dim TYear As Integer

        Dim iChk As Integer
        Dim rs As Recordset

        Dim sql As StringBuilder = New StringBuilder

        ' Takes no arguments but otherwise repeats the computation of PrtWarekiStartDay step for
        ' step.
        GetWarekiStartDay = ""

        ''基本情報マスタのオープン
        sql.AppendLine("SELECT")
        sql.AppendLine("  *")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_基本情報")
        sql.AppendLine("WHERE")
        sql.AppendLine("  Code = 1")

        rs = New Recordset
        rs.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)

        Try
            If rs.EOF = False Then
                'データが読み込まれた場合
                If IsDate(rs.Fields("期首日").Value) = True Then
                    sStartDay = rs.Fields("期首日").Value
                Else
                    '期首日の設定がない場合
                    sStartDay = "#4/1/2000#"
                End If
            Else
                'データが存在しない場合、作成しとく
                sStartDay = #4/1/2000#
                '存在しない場合新規作成
                rs.AddNew()
                rs.Fields("Code").Value = 1
                rs.Fields("年表示").Value = 0
                rs.Fields("消費税区分").Value = 0
                rs.Fields("課税区分を使う").Value = 0

            End If
            '基本情報の更新
            rs.Fields("期首日").Value = sStartDay
            ' Writes 期首日 back and may insert the Code 1 row, as in the other start-day routines.
            rs.Update()
        Finally
            rs.Close()
        End Try

        sql = New StringBuilder


        sql.AppendLine("SELECT")
        sql.AppendLine("  Year,")
        sql.AppendLine("  Month")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_残高")
        sql.AppendLine("GROUP BY")
        sql.AppendLine("  Year,")
        sql.AppendLine("  Month")
        sql.AppendLine("ORDER BY")      ''並び順を年月の降順に
        sql.AppendLine("  (Year * 100) + Month DESC")

        '残高マスタのオープン
        rs = New Recordset
        rs.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)

        Try

            If rs.EOF = False Then
                'データが読み込まれた場合
                TYear = If(IsNumeric(rs.Fields("Year").Value), CInt(rs.Fields("Year").Value), Today.Year)
                sMonth = If(IsNumeric(rs.Fields("Month").Value), CInt(rs.Fields("Month").Value), Today.Month)
            Else
                TYear = Today.Year
            End If
        Finally
            rs.Close()
        End Try

        If sMonth = 0 Then
            sMonth = 4
        End If
        sSE = CDate(2000 & "/" & sMonth & "/1")
        iChk = 0

        If DateDiff(DateInterval.Month, CDate(sStartDay), CDate(sSE)) < 0 Then
            iChk = -1
        End If

        ' The result is GetWareki's output for (TYear+iChk, 4, 1), e.g. year 2023 when the latest
        ' balance is 2024/2 and the start day is 2000/4/1.
        GetWarekiStartDay = GetWareki((TYear + iChk), 4, 1)

    End Function

    '基本情報の期首月の値をもとに西暦年月日を作成する
    Public Function GetSeirekiStartDay() As String
        Dim sMonth As Integer
        Dim sStartDay As String
        Dim sSE As Object
        Dim TYear As Integer

        Dim iChk As Integer
        Dim rs As Recordset

        Dim sql As StringBuilder = New StringBuilder

        ' Uses the same year derivation as GetWarekiStartDay but returns a Western-calendar
        ' string.
        GetSeirekiStartDay = ""

        ''基本情報マスタのオープン
        sql.AppendLine("SELECT")
        sql.AppendLine("  *")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_基本情報")
        sql.AppendLine("WHERE")
        sql.AppendLine("  Code = 1")

        rs = New Recordset
        rs.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)

        Try
            If rs.EOF = False Then
                'データが読み込まれた場合
                If IsDate(rs.Fields("期首日").Value) = True Then
                    sStartDay = rs.Fields("期首日").Value
                Else
                    '期首日の設定がない場合
                    sStartDay = "#4/1/2000#"
                End If
            Else
                'データが存在しない場合、作成しとく
                sStartDay = #4/1/2000#
                '存在しない場合新規作成
                rs.AddNew()
                rs.Fields("Code").Value = 1
                rs.Fields("年表示").Value = 0
                rs.Fields("消費税区分").Value = 0
                rs.Fields("課税区分を使う").Value = 0
            End If
            '基本情報の更新
            rs.Fields("期首日").Value = sStartDay
            rs.Update()
        Finally
            rs.Close()
        End Try

        sql = New StringBuilder

        sql.AppendLine("SELECT")
        sql.AppendLine("  Year,")
        sql.AppendLine("  Month")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_残高")
        sql.AppendLine("GROUP BY")
        sql.AppendLine("  Year,")
        sql.AppendLine("  Month")
        sql.AppendLine("ORDER BY")      ''並び順を年月の降順に
        sql.AppendLine("  (Year * 100) + Month DESC")

        ''残高マスタのオープン
        rs = New Recordset
        rs.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)

        Try
            If rs.EOF = False Then
                'データが読み込まれた場合
                TYear = If(IsNumeric(rs.Fields("Year").Value), CInt(rs.Fields("Year").Value), Today.Year)
                sMonth = If(IsNumeric(rs.Fields("Month").Value), CInt(rs.Fields("Month").Value), Today.Month)
            Else
                TYear = Today.Year
            End If
        Finally
            rs.Close()
        End Try

        If sMonth = 0 Then
            sMonth = 4
        End If
        sSE = CDate(2000 & "/" & sMonth & "/1")
        iChk = 0

        If DateDiff(DateInterval.Month, CDate(sStartDay), CDate(sSE)) < 0 Then
            iChk = -1
        End If

        ' Example: TYear 2024 with iChk -1 returns "2023/4/1"; the month and day in the string are
        ' always 4 and 1, whatever the month of 期首日.
        GetSeirekiStartDay = (TYear + iChk) & "/4/1"

    End Function

    '----------------------------------------------------------------
    '機能 ： 印字形式と科目の表示フラグから
    '       科目を印字するかどうかを判定する
    '
    '戻り値：印字する場合 True
    '------------------------------------------------------------------
    Private Function PrintCheck(ByVal Print As Integer, ByVal Type As Integer) As Boolean
        ' Any Print value other than 1 returns False before PrintType is looked at.
        PrintCheck = False
        If Print = 1 Then
            PrintCheck = True
        End If

        If PrintCheck = True Then
            PrintCheck = False

            ' The result depends on the module-level PrintType as well as the arguments.
            Select Case PrintType
                Case -1 ' v2.64 (再修正)
                    ' With repKamoku 1, Type 0 or 1 prints and Type 2 or more does not (the GoTo
                    ' leaves False); otherwise only Type below 1 prints. For example, repKamoku 1
                    ' with Type 1 gives True, and repKamoku 0 with Type 1 gives False.
                    If BaseInfo.repKamoku = 1 Then
                        If Type >= 2 Then GoTo jmpEnd
                        PrintCheck = True
                    Else
                        If Type < 1 Then
                            PrintCheck = True
                        End If
                    End If
                Case 1
                    If BaseInfo.repKamoku = 1 Then
                        If Type >= 2 Then GoTo jmpEnd
                        PrintCheck = True
                    Else
                        If Type < 1 Then
                            PrintCheck = True
                        End If
                    End If
                ' These print types follow the same Type and repKamoku rule as -1, 1 and 50.
                Case 2 To 3, 7, 9, 10, 18, 19, 23, 24
                    If BaseInfo.repKamoku = 1 Then
                        If Type >= 2 Then GoTo jmpEnd
                        PrintCheck = True
                    Else
                        If Type < 1 Then
                            PrintCheck = True
                        End If
                    End If
                Case 50 '一覧表
                    If BaseInfo.repKamoku = 1 Then
                        If Type >= 2 Then GoTo jmpEnd
                        PrintCheck = True
                    Else
                        If Type < 1 Then
                            PrintCheck = True
                        End If
                    End If
                ' These print types print every line flagged by Print, whatever Type or repKamoku
                ' is.
                Case -5, -4, 4, 11, 20 To 22
                    PrintCheck = True
                Case 5, 6, 8, 12 To 15 ' v2.64 (再修正) 2004/03/16
                    PrintCheck = True
                Case 51
                    PrintCheck = True
                Case 40
                    ' Case 40 applies the same Type and repKamoku rule, written with a block If.
                    If BaseInfo.repKamoku = 1 Then
                        If Type >= 2 Then
                            GoTo jmpEnd
                        End If
                        PrintCheck = True
                    Else
                        If Type < 1 Then
                            PrintCheck = True
                        End If
                    End If
                Case 41
                    PrintCheck = True
            End Select
        End If
' The GoTo jumps here with PrintCheck still False, and PrintType values matching no Case also end
' here with False.
jmpEnd:
    End Function

    '----------------------------------------------------------------
    '機能 ： 金額計算用のレコードセットを開く
    '
    '■引き数
    '   BYVAL Year AS INTEGER   ：金額を取得したい年
    '   BYREF Month AS INTEGER  ：金額を取得したい月
    '
    '機能説明：
    '   指定年月の残高を固定コードごとに合計する
    '   対象は KeiriInfo(1) の施設コードと事業区分の組み合わせ
    '       SELECT 固定コード, SUM(前月残), SUM(借方計), SUM(貸方計), SUM(残高)
    '       FROM M_残高
    '       WHERE (Year = XXXX AND Month = XX)
    '           AND ((施設Code = [施設code1] AND (事業区分 IN ([事業区分code], ...))) OR
    '                ....)
    '       GROUP BY 固定コード, Year, Month
    '----------------------------------------------------------------
    Public Sub SetKingaku(ByVal year As Integer, ByRef month As Integer)

        ' month is ByRef but is only read; both values go straight into the WHERE text.
        Dim s As System.Text.StringBuilder

        Dim i As Integer '2015.12.1 Add 
        Dim n As Integer
        Dim SisetuCode As Integer = 0
        Dim strKomonji As String

        n = 0
        strKomonji = ""


        '各事業区分の残高の合計を出すSQL文
        s = New Text.StringBuilder
        s.AppendLine("SELECT")
        s.AppendLine("  固定コード,")
        s.AppendLine("  SUM(前月残) AS 前月残の合計,")
        s.AppendLine("  SUM(借方計) AS 借方計の合計,")
        s.AppendLine("  SUM(貸方計) AS 貸方計の合計,")
        s.AppendLine("  SUM(残高) AS 残高の合計")
        s.AppendLine("FROM")
        s.AppendLine("  M_残高")
        '期間指定の時、SQL文の月の部分を変更する
        s.AppendLine("WHERE")
        ' Because one Year and Month are filtered, the later GROUP BY on Year and Month still
        ' yields one row per 固定コード.
        s.AppendLine("(Year=" & year & " AND Month=" & month & ")")

        ''施設コード追加 Ver2.98 2007/08/15
        If UBound(KeiriInfo(1).SisetuKeiri) > 0 Then
            ' 施設が複数の時 2009.07.03
            s.AppendLine(" AND (")
            ' Trace for pairs (1,10),(1,20),(2,30): the text is "(施設Code=1 AND (事業区分 IN (10, 20)))
            ' OR" followed by "(施設Code=2 AND (事業区分 IN (30))))". Only adjacent equal codes share an
            ' IN list.
            For i = 0 To UBound(KeiriInfo(1).SisetuKeiri)
                If SisetuCode <> KeiriInfo(1).SisetuKeiri(i).SisetuCode Then
                    If i > 0 Then
                        ' The three closing brackets close the IN list, the 事業区分 bracket and the
                        ' 施設Code bracket of the previous group before the OR.
                        strKomonji = strKomonji & "))) OR"
                    End If
                    If strKomonji <> "" Then s.AppendLine(strKomonji)
                    strKomonji = ""
                    '2009.07.02 「セットする施設コードが異なる場合」
                    SisetuCode = KeiriInfo(1).SisetuKeiri(i).SisetuCode
                    '2009.06.09 すり替えられた施設の処理が抜けていた
                    strKomonji = strKomonji & "(施設Code=" & KeiriInfo(1).SisetuKeiri(i).SisetuCode & " AND ("
                    ' Resetting n makes the next category start a new IN list for this facility.
                    n = 0
                End If
                If n > 0 Then
                    strKomonji = strKomonji & ", " & KeiriInfo(1).SisetuKeiri(i).keiriCode
                Else
                    strKomonji = strKomonji & "事業区分 IN (" & KeiriInfo(1).SisetuKeiri(i).keiriCode
                End If
                n = n + 1
            Next i
            ' The fourth closing bracket matches the " AND (" opened before the loop.
            s.AppendLine(strKomonji & "))))")
        ElseIf UBound(KeiriInfo(1).SisetuKeiri) = 0 Then
            s.AppendLine(" AND ")
            ' A single pair uses plain equality on both columns; when UBound is below 0, no
            ' facility filter is added and every row for the month is summed.
            s.AppendLine("(施設Code=" & KeiriInfo(1).SisetuKeiri(0).SisetuCode)
            s.AppendLine(" AND 事業区分=" & KeiriInfo(1).SisetuKeiri(0).keiriCode & ")")
        End If

        s.AppendLine("GROUP BY")
        s.AppendLine(" 固定コード,")
        s.AppendLine(" Year,")
        s.AppendLine(" Month")

        ' KRS is shared module state; callers read the totals from it after this returns.
        KRS = New Recordset
        ' v3.3 KRS.CursorLocation = adUseClient 追加
        KRS.CursorLocation = CursorLocationEnum.adUseClient
        KRS.Open(s.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
        ' Setting Optimize builds a local index on 固定コード, which speeds up Find and Filter on that
        ' field over the client cursor.
        KRS.Fields("固定コード").Properties("Optimize").Value = True 'V15.0 
    End Sub

End Module
