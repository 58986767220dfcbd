''' <summary>
''' Converts Gregorian dates to Japanese era forms, and also finds month-end dates and ages in whole
''' years. A fixed table of eras, ordered by start date packed as yyyymmdd integers, is scanned from
''' newest to oldest by the SeirekiToWarekiStructure overloads. The first era whose start is not
''' after the date wins, and the date is re-expressed with the era year in the ten-thousands place.
''' Gengo builds on the DateTime overload, while SeirekiToWareki and SeirekiToWarekiYear use the
''' .NET JapaneseCalendar instead. The remaining functions are independent month-end and age
''' helpers.
''' </summary>
Module ModuleDateTime

    ''' <summary>
    ''' 元号クラス
    ''' </summary>
    Public Structure stWareki
        Public Code As Integer
        Public Kigou As String
        Public ShortKanji As String
        Public Kanji As String
        Public start_yyyymmdd As Integer
        Public Sub New(ByVal _code As Integer, _
                        ByVal _kigou As String, _
                        ByVal _shortkanji As String, _
                        ByVal _kanji As String, _
                        ByVal _yyyymmdd As Integer)
            Code = _code
            Kigou = _kigou
            ShortKanji = _shortkanji
            Kanji = _kanji
            start_yyyymmdd = _yyyymmdd
        End Sub
    End Structure

    Public Structure stReturnWareki
        Public Code As Integer
        Public Kigou As String
        Public ShortKanji As String
        Public Kanji As String
        Public yymmdd As Integer
    End Structure


    ''' <summary>
    ''' Entries must stay in ascending start order, because every lookup scans backwards and takes
    ''' the first match. Start dates are packed yyyymmdd integers, so they compare directly with
    ''' other packed dates.
    ''' </summary>
    Public Gen_Data() As stWareki = New stWareki() { _
        New stWareki(1, "M", "明", "明治", 1868 * 10000 + 9 * 100 + 8), _
        New stWareki(3, "T", "大", "大正", 1912 * 10000 + 7 * 100 + 30), _
        New stWareki(5, "S", "昭", "昭和", 1926 * 10000 + 12 * 100 + 25), _
        New stWareki(7, "H", "平", "平成", 1989 * 10000 + 1 * 100 + 8), _
        New stWareki(9, "R", "令", "令和", 2019 * 10000 + 5 * 100 + 1) _
    }

    ''' <summary>
    ''' 西暦→和暦変換
    ''' </summary>
    ''' <param name="yyyy"></param>
    ''' <param name="mm"></param>
    ''' <param name="dd"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SeirekiToWarekiStructure(ByVal yyyy As Integer, _
                                    ByVal mm As Integer, _
                                    ByVal dd As Integer _
                                ) As String
        Dim ch As stReturnWareki
        Dim dt As Integer
        ' mm and dd are not range-checked; packing 2020, 3, 15 gives 20200315.
        dt = yyyy * 10000 + mm * 100 + dd
        For i = Gen_Data.Length - 1 To 0 Step -1
            If dt >= Gen_Data(i).start_yyyymmdd Then
                ch.Code = Gen_Data(i).Code
                ch.Kigou = Gen_Data(i).Kigou
                ch.ShortKanji = Gen_Data(i).ShortKanji
                ch.Kanji = Gen_Data(i).Kanji
                ' Dividing by 10000 gives, for example, 2019.0501, which CInt rounds to 2019, the
                ' era's first Gregorian year. Subtracting (that year − 1)×10000 leaves era
                ' year×10000 + mmdd: for 20200315, 20200315 − 20180000 = 20315, which is year 2,
                ' March 15.
                ch.yymmdd = dt - (CInt(Gen_Data(i).start_yyyymmdd / 10000) - 1) * 10000
                '和暦を返す
                If ch.yymmdd \ 10000 = 1 Then
                    Return ch.Kanji & "元年" & (ch.yymmdd \ 100) Mod 100 & "月" & ch.yymmdd Mod 100 & "日"
                Else
                    Return ch.Kanji & ch.yymmdd \ 10000 & "年" & (ch.yymmdd \ 100) Mod 100 & "月" & ch.yymmdd Mod 100 & "日"
                End If
            End If
        Next
        ' Reached only when the date precedes the first table entry.
        Return ""
    End Function


    ''' <summary>
    ''' 西暦→和暦変換
    ''' </summary>
    ''' <param name="yyyymmdd"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SeirekiToWarekiStructure(ByVal yyyymmdd As Integer) As stReturnWareki
        Dim ch As stReturnWareki
        For i = Gen_Data.Length - 1 To 0 Step -1
            If yyyymmdd >= Gen_Data(i).start_yyyymmdd Then
                ch.Code = Gen_Data(i).Code
                ch.Kigou = Gen_Data(i).Kigou
                ch.ShortKanji = Gen_Data(i).ShortKanji
                ch.Kanji = Gen_Data(i).Kanji
                ' Same arithmetic as the string overload, but the result stays packed as yymmdd
                ' for the caller to split with \ and Mod.
                ch.yymmdd = yyyymmdd - (CInt(Gen_Data(i).start_yyyymmdd / 10000) - 1) * 10000
                Return ch
            End If
        Next
        ' Code -1 marks a date before the first era, and yymmdd then holds the input unchanged.
        ch.Code = -1
        ch.Kigou = ""
        ch.ShortKanji = ""
        ch.Kanji = ""
        ch.yymmdd = yyyymmdd
        Return ch
    End Function
    Public Function SeirekiToWarekiStructure(ByVal seireki As DateTime) As stReturnWareki
        Dim ch As stReturnWareki
        Dim yyyymmdd As Integer
        If IsDate(seireki) Then
            yyyymmdd = CInt(seireki.Year * 10000 + seireki.Month * 100 + seireki.Day)
            For i = Gen_Data.Length - 1 To 0 Step -1
                If yyyymmdd >= Gen_Data(i).start_yyyymmdd Then
                    ch.Code = Gen_Data(i).Code
                    ch.Kigou = Gen_Data(i).Kigou
                    ch.ShortKanji = Gen_Data(i).ShortKanji
                    ch.Kanji = Gen_Data(i).Kanji
                    ch.yymmdd = yyyymmdd - (CInt(Gen_Data(i).start_yyyymmdd / 10000) - 1) * 10000
                    Return ch
                End If
            Next
        End If
        ' In this overload the fallback sets yymmdd to 0, not to the input.
        ch.Code = -1
        ch.Kigou = ""
        ch.ShortKanji = ""
        ch.Kanji = ""
        ch.yymmdd = 0
        Return ch
    End Function

    ''' <summary>
    ''' 西暦を和暦年（元号yy年表示）に変換する
    ''' </summary>
    ''' <param name="wkDate"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Gengo(ByVal wkDate As Date) As String
        Dim rtn As String = ""
        Dim x = SeirekiToWarekiStructure(wkDate)
        ' Code > 0 serves as the found test, because table codes are positive and the fallback
        ' code is -1.
        If x.Code > 0 Then
            If x.yymmdd \ 10000 = 1 Then
                rtn = x.Kanji & "元年"
            Else
                ' PadLeft gives at least two digits, so year 5 becomes 平成05年.
                rtn = x.Kanji & (x.yymmdd \ 10000).ToString.PadLeft(2, "0"c) & "年"
            End If
        Else
            rtn = ""
        End If
        Return rtn
    End Function

    Public Function SeirekiToWareki(ByVal wkDate As Date) As String
        Dim culture As New System.Globalization.CultureInfo("ja-JP")

        Dim seireki As Date
        Dim wareki As String

        seireki = wkDate

        ' With this calendar, gg formats as the era name and yy as the era year instead of the
        ' Gregorian year.
        culture.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar()

        wareki = seireki.ToString("ggyy年MM月dd日", culture)

        Return wareki
    End Function

    ''' <summary>
    ''' 西暦を和暦年度（ggyy年度表示）に変換する
    ''' </summary>
    ''' <param name="wkDate"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function SeirekiToWarekiYear(ByVal wkDate As Date) As String
        Dim culture As New System.Globalization.CultureInfo("ja-JP")

        Dim seireki As Date
        Dim wareki As String

        seireki = wkDate

        culture.DateTimeFormat.Calendar = New System.Globalization.JapaneseCalendar()

        ' The year shown is the era year that contains wkDate itself; no month-based shift is
        ' applied.
        wareki = seireki.ToString("ggyy年度", culture)

        Return wareki

        ' print output: 平成17年度

    End Function

    ''' <summary>
    ''' yyyy/MMの指定をうけて、その月の末日を返す
    ''' </summary>
    ''' <param name="yyyymm"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function EndMonthDay(ByRef yyyymm As String) As Date

        Dim x As Date

        ' TryParse uses the current culture, so "2024/02" becomes 2024/02/01. Adding a month and
        ' subtracting a day then gives 2024/02/29.
        If Date.TryParse(yyyymm & "/01", x) Then
            Return x.AddMonths(1).AddDays(-1)
        Else
            Throw New ArgumentException("日付が不正です。yyyy/MMを指定してください。")
        End If
    End Function

    ''' <summary>
    ''' 月末日を返す
    ''' </summary>
    ''' <param name="d"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function EndMonthDay(ByRef d As Date) As Date
        Dim x As Date
        ' Stepping back to the 1st before AddMonths avoids clamping: from Jan 31, AddMonths(1)
        ' would give Feb 28 or 29, and one day less would miss the month end. The time of day in d
        ' is kept.
        x = d.AddDays(-(d.Day - 1))
        Return x.AddMonths(1).AddDays(-1)

    End Function

    ''' <summary>
    ''' 満年齢
    ''' </summary>
    ''' <param name="Birthday"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetAge(ByRef Birthday As DateTime) As Integer
        '現在の年から誕生年を引き、今年の誕生日がまだ来ていなければ1を引く

        Dim bthday As Date
        Dim nowyear As Integer
        Dim nowday As Date
        Dim birthyear As Integer
        Dim myadd As Integer

        nowyear = Today.Year
        ' Year 2000 is a leap year, so Feb 29 is valid for both dates, and putting both in one
        ' year compares only month and day. In non-leap years, a Feb 29 birthday counts as reached
        ' on Mar 1.
        nowday = New Date(2000, Today.Month, Today.Day)
        birthyear = Birthday.Year
        bthday = New Date(2000, Birthday.Month, Birthday.Day)
        myadd = 0
        If DateDiff(DateInterval.Day, bthday, nowday) < 0 Then
            'まだお誕生日が来てない時は-1補正
            myadd = 1
        End If
        ' For someone born 1990-08-20, on 2024-05-01 this gives 2024 − 1990 − 1 = 33.
        Return nowyear - birthyear - myadd
    End Function

    Public Function GetLastDate(ByRef nDate As Object) As Object
        If IsDate(nDate) Then
            ' The string "yyyy/m/1" is parsed by CDate into the first of the month; adding one
            ' month and subtracting one day gives the month end, returned boxed as a Date.
            Return DateAdd(DateInterval.Day, -1, DateAdd(DateInterval.Month, 1, CDate(Year(CDate(nDate)) & "/" & Month(CDate(nDate)) & "/1")))
        Else
            ' Non-date input yields an Integer 0 rather than a Date.
            Return 0
        End If
    End Function

End Module
