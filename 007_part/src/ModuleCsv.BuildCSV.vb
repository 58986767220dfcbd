Option Strict Off
Option Explicit On
Imports ADODB
Partial Module ModuleCsv

    ''' <summary>
    ''' Writes RS into CSV_Name, one line per record, and returns 0 or the Err.Number of the failure
    ''' that stopped it. Writing starts at RS's current record, not the first, and leaves RS at EOF.
    ''' When the path contains "Zm", each row is routed by the code in field 0. Some rows are
    ''' recomputed from lookups in getSQL's result or from totals built by earlier rows; the rest
    ''' are copied. That routing expects field 1 to hold the division, fields 2 to 5 the balances
    ''' and flows, fields 6 and 7 (7 is the month), and the tax columns from field 8 on, with 12 to
    ''' 15 the differences.
    ''' </summary>
    Public Function BuildCSV(ByRef RS As Recordset, ByRef getSQL As System.Text.StringBuilder, ByRef CSV_Name As String, Optional ByRef H_ZandakaKeiri As ArrayList = Nothing, Optional ByRef Header As Short = 0, Optional ByRef ProgressBar As System.Windows.Forms.ProgressBar = Nothing) As Integer

        'Recordsetから全レコードをcsvファイルに出力する
        'RS     :作成元Recordset
        'Header :0=フィールド名をCSVに付与せず 1=フィールド名をCSVに付与
        'CSV_Name :保存先物理パス（ex C:\test01.csv）

        Dim CSV_arrange_zen_L As stZandaka
        ' Holds the 120000 row as copied by CopyFieldZandaka, so it can also be passed to
        ' CalcJunSisan. It is declared without New and gets its value at a month reset or when its
        ' row is read.
        Dim CSV_arrange_tougetu_L As stZandaka
        ' Holds the 130000 row in the same way. It feeds CalcJunSisan just as the 120000 copy
        ' above does.
        Dim CSV_arrange_yokingetu_L As stZandaka
        ' Holds the 140000 row, the last of the three copies that CalcJunSisan folds into
        ' CSV_arrange_Yokin_L.
        Dim CSV_arrange_taisyaku_L As stZandaka

        ' ZM202 keeps the income (Syunyu) and expenditure (Sisyutu) lookups found for the 980000
        ' row. The 980400 row reads them again later in the same month.
        Dim ZM202 As New stGetujiZandaka
        ' ZM203 does the same for the 980100 row, with lookup codes 980101 and 980102.
        Dim ZM203 As New stGetujiZandaka
        ' ZM209 does the same for the 980200 row, with lookup codes 980201 and 980202. It is the
        ' third of the three pairs that the 980400 group total adds together.
        Dim ZM209 As New stGetujiZandaka
        ' Used by the 980500 row. Like the two below, it is declared without New and gets its
        ' object at the month reset.
        Dim ZM_307_607 As stGetujiZandaka
        ' Used by the 980600 row, with lookup codes 980601 and 980602.
        Dim ZM_310_610 As stGetujiZandaka
        ' Used by the 980800 row, with lookup codes 980801 and 980802.
        Dim ZM_611 As stGetujiZandaka

        ' The group total built by the 980400 row from ZM202, ZM203 and ZM209. The 980402 row adds
        ' two more lookups to it.
        Dim Total99_total As New stZandaka
        Dim Total98_total As stZandaka
        Dim Total97_total As stZandaka
        ' The subtotal of the 980500 row. The 980700, 980900, 990002 and 980903 rows read it, and
        ' the adjusting rows 850000 to 990300 combine it with their own fields.
        Dim Total99_total_307_607 As New stZandaka
        ' The subtotal of the 980600 row, read by the same summary rows as the 980500 subtotal
        ' apart from the adjusting rows.
        Dim Total99_total_310_610 As New stZandaka
        ' The subtotal of the 980800 row. It joins the sums in 980900, 990002 and 980903.
        Dim Total99_total_6_10_611 As New stZandaka
        ' Filled from the 980901 record itself. If 980903 comes before any 980901 row in the
        ' month, it adds this object's reset value.
        Dim Total901_total As New stZandaka

        ' The running total. 980903 adds to it, the adjusting rows add to or take from it, 981000
        ' writes it, and 990000 passes it on to CSV_arrange_Yokin_L.
        Dim CSV_arrange_Baba As New stZandaka            '累計欄
        ' Receives CSV_arrange_Baba at the 990000 row and is written and folded into
        ' CSV_arrange_Yokin_L from there.
        Dim CSV_arrange_Baba_L As stZandaka              '累計欄
        ' Starts each month from a new object, and CalcJunSisan combines the 120000, 130000,
        ' 140000 and 990000 rows into it, one call per row.
        Dim CSV_arrange_Yokin_L As New stZandaka         '預金累計欄

        Dim FNo As Integer                               'ファイルハンドル
        Dim i As Integer
        Dim w_mode As Integer = -1
        Dim cell_No As Integer = 0
        ' The caller's list is replaced, not added to: whatever was passed in is dropped, and the
        ' caller's variable receives this new list of division codes.
        H_ZandakaKeiri = New ArrayList
        ' Stays 0 unless the outer Catch runs, so a caller can test the result for 0 to know the
        ' loop reached EOF.
        Dim ErrRtn As Integer = 0
        Dim LastF As String = ""
        Dim FieldName As String = ""                     'フィールド名格納バッファ
        ' Remembers the last field-7 value seen. Because it starts at 0, a first row whose field 7
        ' is 0 does not trigger the reset below.
        Dim _keiriKamoku4 As Integer = 0
        ' Remembers the last division from field 1. It is compared on every Zm row to spot a
        ' change of division.
        Dim _jigyouKbn As Integer = 0
        Dim CSVBuff As String = ""                       'CSV書き込みバッファ
        Dim _wHeader As Integer = 0
        ' Integer copies of fields 1, 6 and 7 with Null taken as 0. Each lookup branch sets them
        ' before use, so a value left over from another row is never written.
        Dim _wTorihikiFLG As Integer = 0
        Dim _wTANMatu As Integer = 0
        Dim _wTANTuki As Integer = 0

        ' Only the first two characters of the file name are taken; a shorter name gives fewer.
        Dim _pidB As String = Mid(System.IO.Path.GetFileName(CSV_Name), 1, 2)
        ' _max_field sizes the header and the copied rows; computed rows always have 16 columns
        ' whatever RS holds.
        Dim _max_field As Integer = RS.Fields.Count
        ' Deleting here and opening below both happen before the Try, so a locked or invalid path
        ' reaches the caller as an exception, not as the returned error number.
        If System.IO.File.Exists(CSV_Name) = True Then
            ' The old file is removed even if the FileOpen below then fails.
            System.IO.File.Delete(CSV_Name)
        End If
        ' FreeFile gives the next unused file number for the VB file functions used below.
        FNo = FreeFile()
        ' Output mode creates the file empty. Each PrintLine below then adds one whole line ending
        ' in a line break.
        FileOpen(FNo, CSV_Name, OpenMode.Output)
        '

        Try
            ' Only 1 adds the header line. Field names are quoted there; data values in later
            ' lines are not.
            If Header = 1 Then
                CSVBuff = ""
                ' Visits every field in order, so the header has exactly as many columns as RS.
                For i = 0 To _max_field - 1
                    ' Example: with fields 固定コード and Month the buffer becomes "固定コード","Month",
                    ' with a trailing comma still to strip.
                    CSVBuff = CSVBuff & Chr(34) & RS.Fields.Item(i).Name & Chr(34) & ","
                Next
                ' Drops the trailing comma. With no fields in RS the length would be -1, and Left
                ' raises an error.
                CSVBuff = Left(CSVBuff, Len(CSVBuff) - 1)
                CSVBuff = CSVBuff
                FieldName = CSVBuff
                ' The header is printed before the first record, and nothing else is written to
                ' the file before it.
                PrintLine(FNo, FieldName)
            End If
            '
            Dim _rs As New ADODB.Recordset
            ' ToUpper makes the test accept zm, Zm, zM and ZM alike, unlike the path test inside
            ' the loop.
            If _pidB.ToUpper = "ZM" Then
                ' CursorLocation must be set before Open; the client cursor is what allows the
                ' Optimize properties below.
                _rs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            End If

            ' _rs is a second, independent result of getSQL, used only for lookups through Filter;
            ' RS supplies the lines written. It is opened for every file name, even when no Filter
            ' is ever applied.
            _rs.Open(getSQL.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
            ' Must stay the same test as the one above the Open, since Optimize exists only on the
            ' client cursor that test sets up.
            If _pidB.ToUpper = "ZM" Then
                ' Optimize builds a local index on the field, so the repeated Filters per row
                ' don't scan the whole set. The property exists only on a client cursor, so this
                ' condition has to stay identical to the one that set CursorLocation. The getSQL
                ' result must have fields named 固定コード, 事業区分 and Month, or these lines fail.
                _rs.Fields("固定コード").Properties("Optimize").Value = True
                _rs.Fields("事業区分").Properties("Optimize").Value = True
                _rs.Fields("Month").Properties("Optimize").Value = True
            End If
            ' Every use of _rs sits inside this block, so the lookup set stays open for the whole
            ' loop and is closed before the file.
            Try
                ' The loop runs from RS's current position; move RS to its first record before
                ' calling to export everything.
                Do Until RS.EOF

                    ' Cleared for each record because the copying loops append to it. Without
                    ' this, a line would start with the previous line's text.
                    CSVBuff = ""

                    ' This test is case sensitive and looks at the whole path, folders included.
                    ' The cursor setup above compares only the first two letters of the file name,
                    ' in any case. A file can therefore take one route and not the other.
                    If (InStr(CSV_Name, "Zm", CompareMethod.Binary) > 0) Then
                        '資金収支計算書
                        If (_jigyouKbn <> RS.Fields(1).Value) Then
                            ' The new division is stored first, so the month test below compares
                            ' against 0 and resets for any nonzero field 7.
                            _jigyouKbn = RS.Fields(1).Value
                            ' A new division therefore resets the accumulators below whenever its
                            ' field 7 is not 0.
                            _keiriKamoku4 = 0

                            ' IsArray is False for an ArrayList, so this branch always runs. Each
                            ' change of division appends the new code, so a division that
                            ' reappears after another is appended again. A first division of 0
                            ' equals the starting value of _jigyouKbn and is not appended.
                            If IsArray(H_ZandakaKeiri) = False Then
                                H_ZandakaKeiri.Add(_jigyouKbn)
                            End If

                        End If
                        ' Accumulators are kept per value of field 7, which the lookups also use
                        ' as Month. When that value changes, every subtotal and running total
                        ' below starts again from new objects. So RS must arrive sorted with all
                        ' rows of one month together, and each source row must come ahead of the
                        ' rows that sum it.
                        If _keiriKamoku4 <> RS.Fields(7).Value Then
                            w_mode = RS.Fields(6).Value
                            ' Example: rows whose field 7 reads 4, 4, 5 reset at the first 4 and
                            ' again at the 5, so both 4 rows share the same totals.
                            _keiriKamoku4 = RS.Fields(7).Value
                            ' Every accumulator read by a summary row is renewed here. One added
                            ' later must be added to this list too, or its values run on into the
                            ' next month.
                            ZM202 = New stGetujiZandaka
                            ZM203 = New stGetujiZandaka
                            ZM209 = New stGetujiZandaka
                            Total99_total = New stZandaka
                            Total98_total = New stZandaka
                            Total97_total = New stZandaka
                            ZM_307_607 = New stGetujiZandaka
                            ZM_310_610 = New stGetujiZandaka
                            ZM_611 = New stGetujiZandaka
                            Total99_total_307_607 = New stZandaka
                            Total99_total_310_610 = New stZandaka
                            Total99_total_6_10_611 = New stZandaka
                            CSV_arrange_Baba = New stZandaka
                            Total901_total = New stZandaka
                            ' These four copies of the 110000 to 140000 rows are renewed too. A
                            ' row that reads one before its source row has come sees a fresh
                            ' object.
                            CSV_arrange_zen_L = New stZandaka
                            CSV_arrange_tougetu_L = New stZandaka
                            CSV_arrange_yokingetu_L = New stZandaka
                            CSV_arrange_taisyaku_L = New stZandaka
                            CSV_arrange_Baba_L = New stZandaka
                            ' Because CSV_arrange_Yokin_L restarts here, CalcJunSisan never
                            ' carries one month's 120000 to 990000 rows into the next.
                            CSV_arrange_Yokin_L = New stZandaka
                        End If

                        ' Field 0 must be numeric. A Null or text code raises an error that ends
                        ' the export through the outer Catch.
                        Dim _j As Integer = RS.Fields(0).Value
                        ' Each branch compares the code for equality. Codes not in this chain fall
                        ' to the last Else and are copied field by field, while listed codes
                        ' produce a 16-column line.
                        If _j = 980000 Then
                            '---------------------------
                            '      法人運営事業会計
                            '---------------------------
                            _wHeader = If(IsDBNull(RS.Fields(0).Value), 0, RS.Fields(0).Value)
                            ' Null in fields 1, 6 and 7 is written as 0, but the Filter below uses
                            ' the raw field values.
                            _wTorihikiFLG = If(IsDBNull(RS.Fields(1).Value), 0, RS.Fields(1).Value)
                            ' Field 6 with Null taken as 0 becomes the 7th column of this row.
                            _wTANMatu = If(IsDBNull(RS.Fields(6).Value), 0, RS.Fields(6).Value)
                            ' The month copy is only written. The Filters below read field 7
                            ' directly, not this copy.
                            _wTANTuki = If(IsDBNull(RS.Fields(7).Value), 0, RS.Fields(7).Value)
                            ' Setting Filter moves _rs to its first matching record; EOF means no
                            ' match. Division and month go in as raw text, so a Null there leaves
                            ' an empty comparison that ADO rejects, which ends the export.
                            _rs.Filter = "固定コード = " & 980001 & _
                                        " AND 事業区分 = " & RS.Fields(1).Value.ToString & _
                                        " AND Month = " & RS.Fields(7).Value.ToString
                            ' SetZandaka reads the record that Filter landed on. A second record
                            ' with the same code, division and month is not read.
                            If _rs.EOF = False Then
                                ZM202.Syunyu = SetZandaka(_rs)
                            Else
                                ' When the lookup finds nothing, ClearZandaka's value is used so
                                ' the row still gets all its columns.
                                ZM202.Syunyu = ClearZandaka()
                            End If
                            ' A new Filter string replaces the previous one and is applied to the
                            ' whole of _rs, not to the records left by the last Filter.
                            _rs.Filter = "固定コード = " & 980002 & _
                                        " AND 事業区分 = " & RS.Fields(1).Value.ToString & _
                                        " AND Month = " & RS.Fields(7).Value.ToString
                            If _rs.EOF = False Then
                                ' The expenditure side comes from code 980002. It is kept apart
                                ' from income so the columns below can net or add the two.
                                ZM202.Sisyutu = SetZandaka(_rs)
                            Else
                                ZM202.Sisyutu = ClearZandaka()
                            End If
                            ' With Option Strict Off the number becomes the text "980000"; the
                            ' code is written as a literal, not copied from field 0.
                            CSVBuff = 980000
                            CSVBuff = CSVBuff & "," & _wTorihikiFLG.ToString
                            ' Balances net income against expenditure, while the two flow columns
                            ' add both sides. Example: income of 500 and expenditure of 300
                            ' brought forward give 200; plus totals of 120 and 80 give 200.
                            CSVBuff = CSVBuff & "," & (ZM202.Syunyu.ZenGetuZan - ZM202.Sisyutu.ZenGetuZan).ToString '前月繰越
                            CSVBuff = CSVBuff & "," & (ZM202.Syunyu.Total_L + ZM202.Sisyutu.Total_L).ToString '当月発生（プラス計）
                            ' The minus-side total is added across income and expenditure in the
                            ' same way as the plus-side total.
                            CSVBuff = CSVBuff & "," & (ZM202.Syunyu.Total_R + ZM202.Sisyutu.Total_R).ToString  '当月発生（マイナス計）
                            ' The closing balance nets like the opening one. For example, 650 of
                            ' income against 400 of expenditure gives 250.
                            CSVBuff = CSVBuff & "," & (ZM202.Syunyu.TougetuZan - ZM202.Sisyutu.TougetuZan).ToString   '当月残高
                            ' Field 6 and the month fill the 7th and 8th columns of every computed
                            ' row, between the balances and the tax columns.
                            CSVBuff = CSVBuff & "," & _wTANMatu.ToString
                            ' The month written here is the Integer copy, so a Null month appears
                            ' as 0 even though the Filter above used the raw value.
                            CSVBuff = CSVBuff & "," & _wTANTuki.ToString
                            ' Each tax column nets the income side against the expenditure side,
                            ' as the balances do.
                            CSVBuff = CSVBuff & "," & (ZM202.Syunyu.Tax99Sum - ZM202.Sisyutu.Tax99Sum).ToString    '課税(返還)　10%
                            ' Example: an 8% sum of 90 on the income side and 30 on the
                            ' expenditure side writes 60.
                            CSVBuff = CSVBuff & "," & (ZM202.Syunyu.Tax98Sum - ZM202.Sisyutu.Tax98Sum).ToString    '課税(返還)　 8%
                            CSVBuff = CSVBuff & "," & (ZM202.Syunyu.Tax97Sum - ZM202.Sisyutu.Tax97Sum).ToString   '課税(返還)　7.8%
                            CSVBuff = CSVBuff & "," & (ZM202.Syunyu.Tax91Sum - ZM202.Sisyutu.Tax91Sum).ToString  '課税(返還)　8%
                            ' The four difference columns follow the four sums in the same rate
                            ' order, making columns 13 to 16 of the line.
                            CSVBuff = CSVBuff & "," & (ZM202.Syunyu.Tax99Sagaku - ZM202.Sisyutu.Tax99Sagaku).ToString
                            CSVBuff = CSVBuff & "," & (ZM202.Syunyu.Tax98Sagaku - ZM202.Sisyutu.Tax98Sagaku).ToString
                            CSVBuff = CSVBuff & "," & (ZM202.Syunyu.Tax97Sagaku - ZM202.Sisyutu.Tax97Sagaku).ToString
                            CSVBuff = CSVBuff & "," & (ZM202.Syunyu.Tax91Sagaku - ZM202.Sisyutu.Tax91Sagaku).ToString
                        ElseIf _j = 980100 Then
                            '---------------------------
                            '      総部門会計
                            '---------------------------
                            _wHeader = If(IsDBNull(RS.Fields(0).Value), 0, RS.Fields(0).Value)
                            _wTorihikiFLG = If(IsDBNull(RS.Fields(1).Value), 0, RS.Fields(1).Value)
                            _wTANMatu = If(IsDBNull(RS.Fields(6).Value), 0, RS.Fields(6).Value)
                            _wTANTuki = If(IsDBNull(RS.Fields(7).Value), 0, RS.Fields(7).Value)
                            ' Same pattern as the 980000 branch, with codes 980101 and 980102
                            ' filling ZM203 instead of ZM202.
                            _rs.Filter = "固定コード = " & 980101 & _
                                        " AND 事業区分 = " & RS.Fields(1).Value.ToString & _
                                        " AND Month = " & RS.Fields(7).Value.ToString
                            If _rs.EOF = False Then
                                ZM203.Syunyu = SetZandaka(_rs)
                            Else
                                ZM203.Syunyu = ClearZandaka()
                            End If
                            _rs.Filter = "固定コード = " & 980102 & _
                                        " AND 事業区分 = " & RS.Fields(1).Value.ToString & _
                                        " AND Month = " & RS.Fields(7).Value.ToString
                            If _rs.EOF = False Then
                                ZM203.Sisyutu = SetZandaka(_rs)
                            Else
                                ZM203.Sisyutu = ClearZandaka()
                            End If
                            ' The code is again a literal turned into text by the assignment, so
                            ' the line starts "980100" whatever field 0 held.
                            CSVBuff = 980100
                            CSVBuff = CSVBuff & "," & _wTorihikiFLG.ToString
                            ' Opening balance netted as for 980000. Example: 300 of income against
                            ' 120 of expenditure gives 180.
                            CSVBuff = CSVBuff & "," & (ZM203.Syunyu.ZenGetuZan - ZM203.Sisyutu.ZenGetuZan).ToString '前月繰越
                            CSVBuff = CSVBuff & "," & (ZM203.Syunyu.Total_L + ZM203.Sisyutu.Total_L).ToString '当月発生（プラス計）
                            CSVBuff = CSVBuff & "," & (ZM203.Syunyu.Total_R + ZM203.Sisyutu.Total_R).ToString  '当月発生（マイナス計）
                            CSVBuff = CSVBuff & "," & (ZM203.Syunyu.TougetuZan - ZM203.Sisyutu.TougetuZan).ToString   '当月残高
                            CSVBuff = CSVBuff & "," & _wTANMatu.ToString
                            CSVBuff = CSVBuff & "," & _wTANTuki.ToString
                            ' The tax columns net income against expenditure, exactly as the
                            ' 980000 row does.
                            CSVBuff = CSVBuff & "," & (ZM203.Syunyu.Tax99Sum - ZM203.Sisyutu.Tax99Sum).ToString    '課税(返還)　10%
                            CSVBuff = CSVBuff & "," & (ZM203.Syunyu.Tax98Sum - ZM203.Sisyutu.Tax98Sum).ToString    '課税(返還)　 8%
                            CSVBuff = CSVBuff & "," & (ZM203.Syunyu.Tax97Sum - ZM203.Sisyutu.Tax97Sum).ToString   '課税(返還)　7.8%
                            CSVBuff = CSVBuff & "," & (ZM203.Syunyu.Tax91Sum - ZM203.Sisyutu.Tax91Sum).ToString  '課税(返還)　8%
                            CSVBuff = CSVBuff & "," & (ZM203.Syunyu.Tax99Sagaku - ZM203.Sisyutu.Tax99Sagaku).ToString
                            CSVBuff = CSVBuff & "," & (ZM203.Syunyu.Tax98Sagaku - ZM203.Sisyutu.Tax98Sagaku).ToString
                            CSVBuff = CSVBuff & "," & (ZM203.Syunyu.Tax97Sagaku - ZM203.Sisyutu.Tax97Sagaku).ToString
                            CSVBuff = CSVBuff & "," & (ZM203.Syunyu.Tax91Sagaku - ZM203.Sisyutu.Tax91Sagaku).ToString
                        ElseIf _j = 980200 Then
                            '---------------------------
                            '      共通部門会計
                            '---------------------------
                            _wHeader = If(IsDBNull(RS.Fields(0).Value), 0, RS.Fields(0).Value)
                            _wTorihikiFLG = If(IsDBNull(RS.Fields(1).Value), 0, RS.Fields(1).Value)
                            _wTANMatu = If(IsDBNull(RS.Fields(6).Value), 0, RS.Fields(6).Value)
                            _wTANTuki = If(IsDBNull(RS.Fields(7).Value), 0, RS.Fields(7).Value)
                            ' Third division pair: codes 980201 and 980202 fill ZM209. The 980400
                            ' group total later reads ZM209 together with ZM202 and ZM203.
                            _rs.Filter = "固定コード = " & 980201 & _
                                        " AND 事業区分 = " & RS.Fields(1).Value.ToString & _
                                        " AND Month = " & RS.Fields(7).Value.ToString
                            If _rs.EOF = False Then
                                ZM209.Syunyu = SetZandaka(_rs)
                            Else
                                ZM209.Syunyu = ClearZandaka()
                            End If
                            _rs.Filter = "固定コード = " & 980202 & _
                                        " AND 事業区分 = " & RS.Fields(1).Value.ToString & _
                                        " AND Month = " & RS.Fields(7).Value.ToString
                            If _rs.EOF = False Then
                                ZM209.Sisyutu = SetZandaka(_rs)
                            Else
                                ZM209.Sisyutu = ClearZandaka()
                            End If
                            ' The line for 980200 starts with the literal code. The rest of the
                            ' columns follow the same order as the two rows above.
                            CSVBuff = 980200
                            CSVBuff = CSVBuff & "," & _wTorihikiFLG.ToString
                            CSVBuff = CSVBuff & "," & (ZM209.Syunyu.ZenGetuZan - ZM209.Sisyutu.ZenGetuZan).ToString '前月繰越
                            CSVBuff = CSVBuff & "," & (ZM209.Syunyu.Total_L + ZM209.Sisyutu.Total_L).ToString '当月発生（プラス計）
                            CSVBuff = CSVBuff & "," & (ZM209.Syunyu.Total_R + ZM209.Sisyutu.Total_R).ToString  '当月発生（マイナス計）
                            ' Example: a closing income of 90 and a closing expenditure of 40 give
                            ' 50.
                            CSVBuff = CSVBuff & "," & (ZM209.Syunyu.TougetuZan - ZM209.Sisyutu.TougetuZan).ToString   '当月残高
                            CSVBuff = CSVBuff & "," & _wTANMatu.ToString
                            CSVBuff = CSVBuff & "," & _wTANTuki.ToString
                            CSVBuff = CSVBuff & "," & (ZM209.Syunyu.Tax99Sum - ZM209.Sisyutu.Tax99Sum).ToString    '課税(返還)　10%
                            CSVBuff = CSVBuff & "," & (ZM209.Syunyu.Tax98Sum - ZM209.Sisyutu.Tax98Sum).ToString    '課税(返還)　 8%
                            CSVBuff = CSVBuff & "," & (ZM209.Syunyu.Tax97Sum - ZM209.Sisyutu.Tax97Sum).ToString   '課税(返還)　7.8%
                            CSVBuff = CSVBuff & "," & (ZM209.Syunyu.Tax91Sum - ZM209.Sisyutu.Tax91Sum).ToString  '課税(返還)　8%
                            ' The differences net income against expenditure in the same rate
                            ' order as the sums above.
                            CSVBuff = CSVBuff & "," & (ZM209.Syunyu.Tax99Sagaku - ZM209.Sisyutu.Tax99Sagaku).ToString
                            CSVBuff = CSVBuff & "," & (ZM209.Syunyu.Tax98Sagaku - ZM209.Sisyutu.Tax98Sagaku).ToString
                            CSVBuff = CSVBuff & "," & (ZM209.Syunyu.Tax97Sagaku - ZM209.Sisyutu.Tax97Sagaku).ToString
                            CSVBuff = CSVBuff & "," & (ZM209.Syunyu.Tax91Sagaku - ZM209.Sisyutu.Tax91Sagaku).ToString

                        ElseIf _j = 980400 Then
                            ' The group total nets income against expenditure in every column, the
                            ' flow columns included. Example: plus totals of 120 income and 80
                            ' expenditure in the 980000 lookups, and 50 and 10 in the 980100
                            ' lookups, give 40 + 40 = 80. The 980000, 980100 and 980200 rows of
                            ' the same month must come before this row.
                            Total99_total.ZenGetuZan = (ZM202.Syunyu.ZenGetuZan - ZM202.Sisyutu.ZenGetuZan) + (ZM203.Syunyu.ZenGetuZan - ZM203.Sisyutu.ZenGetuZan) + (ZM209.Syunyu.ZenGetuZan - ZM209.Sisyutu.ZenGetuZan)
                            Total99_total.Total_L = (ZM202.Syunyu.Total_L - ZM202.Sisyutu.Total_L) + (ZM203.Syunyu.Total_L - ZM203.Sisyutu.Total_L) + (ZM209.Syunyu.Total_L - ZM209.Sisyutu.Total_L)
                            ' Minus-side totals are netted too. Example: 30 against 10, 20 against
                            ' 5 and 0 against 0 give 20 + 15 + 0 = 35.
                            Total99_total.Total_R = (ZM202.Syunyu.Total_R - ZM202.Sisyutu.Total_R) + (ZM203.Syunyu.Total_R - ZM203.Sisyutu.Total_R) + (ZM209.Syunyu.Total_R - ZM209.Sisyutu.Total_R)
                            ' Example: closing nets of 250, 50 and -20 give a group closing
                            ' balance of 280.
                            Total99_total.TougetuZan = (ZM202.Syunyu.TougetuZan - ZM202.Sisyutu.TougetuZan) + (ZM203.Syunyu.TougetuZan - ZM203.Sisyutu.TougetuZan) + (ZM209.Syunyu.TougetuZan - ZM209.Sisyutu.TougetuZan)
                            Total99_total.Tax99Sum = (ZM202.Syunyu.Tax99Sum - ZM202.Sisyutu.Tax99Sum) + (ZM203.Syunyu.Tax99Sum - ZM203.Sisyutu.Tax99Sum) + (ZM209.Syunyu.Tax99Sum - ZM209.Sisyutu.Tax99Sum)
                            Total99_total.Tax98Sum = (ZM202.Syunyu.Tax98Sum - ZM202.Sisyutu.Tax98Sum) + (ZM203.Syunyu.Tax98Sum - ZM203.Sisyutu.Tax98Sum) + (ZM209.Syunyu.Tax98Sum - ZM209.Sisyutu.Tax98Sum)
                            Total99_total.Tax97Sum = (ZM202.Syunyu.Tax97Sum - ZM202.Sisyutu.Tax97Sum) + (ZM203.Syunyu.Tax97Sum - ZM203.Sisyutu.Tax97Sum) + (ZM209.Syunyu.Tax97Sum - ZM209.Sisyutu.Tax97Sum)
                            Total99_total.Tax91Sum = (ZM202.Syunyu.Tax91Sum - ZM202.Sisyutu.Tax91Sum) + (ZM203.Syunyu.Tax91Sum - ZM203.Sisyutu.Tax91Sum) + (ZM209.Syunyu.Tax91Sum - ZM209.Sisyutu.Tax91Sum)

                            ' The difference columns are combined with the same netting, one rate
                            ' at a time.
                            Total99_total.Tax99Sagaku = (ZM202.Syunyu.Tax99Sagaku - ZM202.Sisyutu.Tax99Sagaku) + (ZM203.Syunyu.Tax99Sagaku - ZM203.Sisyutu.Tax99Sagaku) + (ZM209.Syunyu.Tax99Sagaku - ZM209.Sisyutu.Tax99Sagaku)
                            Total99_total.Tax98Sagaku = (ZM202.Syunyu.Tax98Sagaku - ZM202.Sisyutu.Tax98Sagaku) + (ZM203.Syunyu.Tax98Sagaku - ZM203.Sisyutu.Tax98Sagaku) + (ZM209.Syunyu.Tax98Sagaku - ZM209.Sisyutu.Tax98Sagaku)
                            Total99_total.Tax97Sagaku = (ZM202.Syunyu.Tax97Sagaku - ZM202.Sisyutu.Tax97Sagaku) + (ZM203.Syunyu.Tax97Sagaku - ZM203.Sisyutu.Tax97Sagaku) + (ZM209.Syunyu.Tax97Sagaku - ZM209.Sisyutu.Tax97Sagaku)
                            Total99_total.Tax91Sagaku = (ZM202.Syunyu.Tax91Sagaku - ZM202.Sisyutu.Tax91Sagaku) + (ZM203.Syunyu.Tax91Sagaku - ZM203.Sisyutu.Tax91Sagaku) + (ZM209.Syunyu.Tax91Sagaku - ZM209.Sisyutu.Tax91Sagaku)

                            ' This branch does not refresh the Integer copies, so every field it
                            ' writes from RS below is raw.
                            CSVBuff = 980400
                            ' ToString on a Null field gives an empty column here, not the 0
                            ' written by the division rows.
                            CSVBuff = CSVBuff & "," & RS.Fields(1).Value.ToString
                            ' The group total's values are turned to text by &. No further
                            ' arithmetic happens on this line.
                            CSVBuff = CSVBuff & "," & Total99_total.ZenGetuZan
                            CSVBuff = CSVBuff & "," & Total99_total.Total_L
                            CSVBuff = CSVBuff & "," & Total99_total.Total_R
                            CSVBuff = CSVBuff & "," & Total99_total.TougetuZan

                            ' Fields 6 and 7 are also written raw, so a Null in either leaves an
                            ' empty column where the division rows would write 0.
                            CSVBuff = CSVBuff & "," & RS.Fields(6).Value.ToString
                            CSVBuff = CSVBuff & "," & RS.Fields(7).Value.ToString

                            CSVBuff = CSVBuff & "," & Total99_total.Tax99Sum
                            CSVBuff = CSVBuff & "," & Total99_total.Tax98Sum
                            CSVBuff = CSVBuff & "," & Total99_total.Tax97Sum
                            CSVBuff = CSVBuff & "," & Total99_total.Tax91Sum
                            CSVBuff = CSVBuff & "," & Total99_total.Tax99Sagaku
                            CSVBuff = CSVBuff & "," & Total99_total.Tax98Sagaku
                            CSVBuff = CSVBuff & "," & Total99_total.Tax97Sagaku
                            CSVBuff = CSVBuff & "," & Total99_total.Tax91Sagaku

                        ElseIf _j = 980402 Then
                            '---------------------------
                            '　  事業区分会計
                            '---------------------------
                            _wHeader = If(IsDBNull(RS.Fields(0).Value), 0, RS.Fields(0).Value)
                            ' The Integer copy of the division is used both as the 2nd column and,
                            ' unlike the other rows, in the second Filter below.
                            _wTorihikiFLG = If(IsDBNull(RS.Fields(1).Value), 0, RS.Fields(1).Value)
                            _wTANMatu = If(IsDBNull(RS.Fields(6).Value), 0, RS.Fields(6).Value)
                            _wTANTuki = If(IsDBNull(RS.Fields(7).Value), 0, RS.Fields(7).Value)
                            ' The first lookup still matches on the month, like the division rows,
                            ' but reads code 980401.
                            _rs.Filter = "固定コード = " & 980401 & _
                                      " AND 事業区分 = " & RS.Fields(1).Value.ToString & _
                                      " AND Month = " & RS.Fields(7).Value.ToString
                            If _rs.EOF = False Then
                                ' This overwrites ZM202.Syunyu, and below ZM203.Syunyu, so after
                                ' this row they no longer hold the 980000 and 980100 income
                                ' lookups.
                                ZM202.Syunyu = SetZandaka(_rs)
                            Else
                                ZM202.Syunyu = ClearZandaka()
                            End If
                            ' This lookup has no Month condition and matches on the division read
                            ' from field 1. With several matches, the first record in cursor order
                            ' is used.
                            _rs.Filter = "固定コード = " & 990310 & _
                                        " AND 事業区分 = " & _wTorihikiFLG
                            ' EOF here means no 990310 record exists for this division in any
                            ' month. ClearZandaka's value then fills that part.
                            If _rs.EOF = False Then
                                ZM203.Syunyu = SetZandaka(_rs)
                            Else
                                ZM203.Syunyu = ClearZandaka()
                            End If
                            CSVBuff = 980402
                            ' Written without ToString. The & operator turns the Integer into the
                            ' same text.
                            CSVBuff = CSVBuff & "," & _wTorihikiFLG
                            ' Adds the 980400 group total to the two lookups. Without a preceding
                            ' 980400 row in the month, Total99_total still holds its values from
                            ' the reset.
                            CSVBuff = CSVBuff & "," & Total99_total.ZenGetuZan + ZM202.Syunyu.ZenGetuZan + ZM203.Syunyu.ZenGetuZan
                            ' Because + binds tighter than &, the three values are summed before
                            ' the text is appended. For example, 80, 30 and 5 give 115.
                            CSVBuff = CSVBuff & "," & Total99_total.Total_L + ZM202.Syunyu.Total_L + ZM203.Syunyu.Total_L
                            ' Same three-way sum for the minus-side total. Example: 35, 10 and 0
                            ' give 45.
                            CSVBuff = CSVBuff & "," & Total99_total.Total_R + ZM202.Syunyu.Total_R + ZM203.Syunyu.Total_R
                            CSVBuff = CSVBuff & "," & Total99_total.TougetuZan + ZM202.Syunyu.TougetuZan + ZM203.Syunyu.TougetuZan
                            '
                            CSVBuff = CSVBuff & "," & _wTANMatu
                            CSVBuff = CSVBuff & "," & _wTANTuki
                            '
                            CSVBuff = CSVBuff & "," & Total99_total.Tax99Sum + ZM202.Syunyu.Tax99Sum + ZM203.Syunyu.Tax99Sum
                            CSVBuff = CSVBuff & "," & Total99_total.Tax98Sum + ZM202.Syunyu.Tax98Sum + ZM203.Syunyu.Tax98Sum
                            CSVBuff = CSVBuff & "," & Total99_total.Tax97Sum + ZM202.Syunyu.Tax97Sum + ZM203.Syunyu.Tax97Sum
                            CSVBuff = CSVBuff & "," & Total99_total.Tax91Sum + ZM202.Syunyu.Tax91Sum + ZM203.Syunyu.Tax91Sum
                            CSVBuff = CSVBuff & "," & Total99_total.Tax99Sagaku + ZM202.Syunyu.Tax99Sagaku + ZM203.Syunyu.Tax99Sagaku
                            CSVBuff = CSVBuff & "," & Total99_total.Tax98Sagaku + ZM202.Syunyu.Tax98Sagaku + ZM203.Syunyu.Tax98Sagaku
                            CSVBuff = CSVBuff & "," & Total99_total.Tax97Sagaku + ZM202.Syunyu.Tax97Sagaku + ZM203.Syunyu.Tax97Sagaku
                            CSVBuff = CSVBuff & "," & Total99_total.Tax91Sagaku + ZM202.Syunyu.Tax91Sagaku + ZM203.Syunyu.Tax91Sagaku

                        ElseIf _j = 980500 Then
                            '---------------------------
                            '　　障害福祉サービス
                            '---------------------------
                            _wHeader = If(IsDBNull(RS.Fields(0).Value), 0, RS.Fields(0).Value)
                            _wTorihikiFLG = If(IsDBNull(RS.Fields(1).Value), 0, RS.Fields(1).Value)
                            _wTANMatu = If(IsDBNull(RS.Fields(6).Value), 0, RS.Fields(6).Value)
                            _wTANTuki = If(IsDBNull(RS.Fields(7).Value), 0, RS.Fields(7).Value)
                            ' Codes 980501 and 980502 fill ZM_307_607. Its subtotal below outlives
                            ' this row for the summary and adjusting rows.
                            _rs.Filter = "固定コード = " & 980501 & _
                                        " AND 事業区分 = " & RS.Fields(1).Value.ToString & _
                                        " AND Month = " & RS.Fields(7).Value.ToString
                            If _rs.EOF = False Then
                                ZM_307_607.Syunyu = SetZandaka(_rs)
                            Else
                                ZM_307_607.Syunyu = ClearZandaka()
                            End If
                            _rs.Filter = "固定コード = " & 980502 & _
                                        " AND 事業区分 = " & RS.Fields(1).Value.ToString & _
                                        " AND Month = " & RS.Fields(7).Value.ToString
                            If _rs.EOF = False Then
                                ZM_307_607.Sisyutu = SetZandaka(_rs)
                            Else
                                ZM_307_607.Sisyutu = ClearZandaka()
                            End If

                            ' Unlike 980400, this subtotal uses the same formula as the printed
                            ' division rows (balances netted, flows summed). It is held for the
                            ' 980700, 980900, 990002 and 980903 rows.
                            Total99_total_307_607.ZenGetuZan = (ZM_307_607.Syunyu.ZenGetuZan - ZM_307_607.Sisyutu.ZenGetuZan)
                            ' Both flow columns add income and expenditure. For example, 70 and 30
                            ' give 100.
                            Total99_total_307_607.Total_L = (ZM_307_607.Syunyu.Total_L + ZM_307_607.Sisyutu.Total_L)
                            Total99_total_307_607.Total_R = (ZM_307_607.Syunyu.Total_R + ZM_307_607.Sisyutu.Total_R)
                            Total99_total_307_607.TougetuZan = (ZM_307_607.Syunyu.TougetuZan - ZM_307_607.Sisyutu.TougetuZan)
                            ' Tax sums net the two sides. For example, 12 against 4 gives 8.
                            Total99_total_307_607.Tax99Sum = (ZM_307_607.Syunyu.Tax99Sum - ZM_307_607.Sisyutu.Tax99Sum)
                            Total99_total_307_607.Tax98Sum = (ZM_307_607.Syunyu.Tax98Sum - ZM_307_607.Sisyutu.Tax98Sum)
                            Total99_total_307_607.Tax97Sum = (ZM_307_607.Syunyu.Tax97Sum - ZM_307_607.Sisyutu.Tax97Sum)
                            Total99_total_307_607.Tax91Sum = (ZM_307_607.Syunyu.Tax91Sum - ZM_307_607.Sisyutu.Tax91Sum)
                            Total99_total_307_607.Tax99Sagaku = (ZM_307_607.Syunyu.Tax99Sagaku - ZM_307_607.Sisyutu.Tax99Sagaku)
                            Total99_total_307_607.Tax98Sagaku = (ZM_307_607.Syunyu.Tax98Sagaku - ZM_307_607.Sisyutu.Tax98Sagaku)
                            Total99_total_307_607.Tax97Sagaku = (ZM_307_607.Syunyu.Tax97Sagaku - ZM_307_607.Sisyutu.Tax97Sagaku)
                            Total99_total_307_607.Tax91Sagaku = (ZM_307_607.Syunyu.Tax91Sagaku - ZM_307_607.Sisyutu.Tax91Sagaku)

                            ' The printed line carries the subtotal, so this row and the subtotal
                            ' kept for later rows always agree.
                            CSVBuff = 980500
                            CSVBuff = CSVBuff & "," & _wTorihikiFLG.ToString
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.ZenGetuZan
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Total_L
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Total_R
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.TougetuZan
                            ' Null-as-0 copies fill the 7th and 8th columns, as in the division
                            ' rows.
                            CSVBuff = CSVBuff & "," & _wTANMatu.ToString
                            CSVBuff = CSVBuff & "," & _wTANTuki.ToString
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Tax99Sum
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Tax98Sum
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Tax97Sum
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Tax91Sum
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Tax99Sagaku
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Tax98Sagaku
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Tax97Sagaku
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Tax91Sagaku

                        ElseIf _j = 980600 Then
                            '---------------------------
                            '　　障害児通所支援
                            '---------------------------
                            _wHeader = If(IsDBNull(RS.Fields(0).Value), 0, RS.Fields(0).Value)
                            _wTorihikiFLG = If(IsDBNull(RS.Fields(1).Value), 0, RS.Fields(1).Value)
                            _wTANMatu = If(IsDBNull(RS.Fields(6).Value), 0, RS.Fields(6).Value)
                            _wTANTuki = If(IsDBNull(RS.Fields(7).Value), 0, RS.Fields(7).Value)
                            ' Codes 980601 and 980602 fill ZM_310_610, giving the second subtotal
                            ' summed by 980700.
                            _rs.Filter = "固定コード = " & 980601 & _
                                        " AND 事業区分 = " & RS.Fields(1).Value.ToString & _
                                        " AND Month = " & RS.Fields(7).Value.ToString
                            If _rs.EOF = False Then
                                ZM_310_610.Syunyu = SetZandaka(_rs)
                            Else
                                ZM_310_610.Syunyu = ClearZandaka()
                            End If
                            _rs.Filter = "固定コード = " & 980602 & _
                                        " AND 事業区分 = " & RS.Fields(1).Value.ToString & _
                                        " AND Month = " & RS.Fields(7).Value.ToString
                            If _rs.EOF = False Then
                                ZM_310_610.Sisyutu = SetZandaka(_rs)
                            Else
                                ZM_310_610.Sisyutu = ClearZandaka()
                            End If
                            ' Kept for the same summary rows as the 980500 subtotal.
                            Total99_total_310_610.ZenGetuZan = (ZM_310_610.Syunyu.ZenGetuZan - ZM_310_610.Sisyutu.ZenGetuZan)
                            Total99_total_310_610.Total_L = (ZM_310_610.Syunyu.Total_L + ZM_310_610.Sisyutu.Total_L)
                            Total99_total_310_610.Total_R = (ZM_310_610.Syunyu.Total_R + ZM_310_610.Sisyutu.Total_R)
                            ' Example: closing income of 40 and expenditure of 15 give 25.
                            Total99_total_310_610.TougetuZan = (ZM_310_610.Syunyu.TougetuZan - ZM_310_610.Sisyutu.TougetuZan)
                            Total99_total_310_610.Tax99Sum = (ZM_310_610.Syunyu.Tax99Sum - ZM_310_610.Sisyutu.Tax99Sum)
                            Total99_total_310_610.Tax98Sum = (ZM_310_610.Syunyu.Tax98Sum - ZM_310_610.Sisyutu.Tax98Sum)
                            Total99_total_310_610.Tax97Sum = (ZM_310_610.Syunyu.Tax97Sum - ZM_310_610.Sisyutu.Tax97Sum)
                            Total99_total_310_610.Tax91Sum = (ZM_310_610.Syunyu.Tax91Sum - ZM_310_610.Sisyutu.Tax91Sum)
                            Total99_total_310_610.Tax99Sagaku = (ZM_310_610.Syunyu.Tax99Sagaku - ZM_310_610.Sisyutu.Tax99Sagaku)
                            Total99_total_310_610.Tax98Sagaku = (ZM_310_610.Syunyu.Tax98Sagaku - ZM_310_610.Sisyutu.Tax98Sagaku)
                            Total99_total_310_610.Tax97Sagaku = (ZM_310_610.Syunyu.Tax97Sagaku - ZM_310_610.Sisyutu.Tax97Sagaku)
                            Total99_total_310_610.Tax91Sagaku = (ZM_310_610.Syunyu.Tax91Sagaku - ZM_310_610.Sisyutu.Tax91Sagaku)

                            ' The line is written from the 980600 subtotal rather than straight
                            ' from the lookups.
                            CSVBuff = 980600
                            CSVBuff = CSVBuff & "," & _wTorihikiFLG.ToString
                            CSVBuff = CSVBuff & "," & Total99_total_310_610.ZenGetuZan
                            CSVBuff = CSVBuff & "," & Total99_total_310_610.Total_L
                            CSVBuff = CSVBuff & "," & Total99_total_310_610.Total_R
                            CSVBuff = CSVBuff & "," & Total99_total_310_610.TougetuZan
                            CSVBuff = CSVBuff & "," & _wTANMatu.ToString
                            CSVBuff = CSVBuff & "," & _wTANTuki.ToString
                            CSVBuff = CSVBuff & "," & Total99_total_310_610.Tax99Sum
                            CSVBuff = CSVBuff & "," & Total99_total_310_610.Tax98Sum
                            CSVBuff = CSVBuff & "," & Total99_total_310_610.Tax97Sum
                            CSVBuff = CSVBuff & "," & Total99_total_310_610.Tax91Sum
                            CSVBuff = CSVBuff & "," & Total99_total_310_610.Tax99Sagaku
                            CSVBuff = CSVBuff & "," & Total99_total_310_610.Tax98Sagaku
                            CSVBuff = CSVBuff & "," & Total99_total_310_610.Tax97Sagaku
                            CSVBuff = CSVBuff & "," & Total99_total_310_610.Tax91Sagaku

                        ElseIf _j = 980800 Then
                            '---------------------------
                            '　　一時預かり事業費明細
                            '---------------------------
                            _wHeader = If(IsDBNull(RS.Fields(0).Value), 0, RS.Fields(0).Value)
                            _wTorihikiFLG = If(IsDBNull(RS.Fields(1).Value), 0, RS.Fields(1).Value)
                            _wTANMatu = If(IsDBNull(RS.Fields(6).Value), 0, RS.Fields(6).Value)
                            _wTANTuki = If(IsDBNull(RS.Fields(7).Value), 0, RS.Fields(7).Value)
                            ' Codes 980801 and 980802 fill ZM_611, which is used only for the
                            ' 980800 subtotal.
                            _rs.Filter = "固定コード = " & 980801 & _
                                        " AND 事業区分 = " & RS.Fields(1).Value.ToString & _
                                        " AND Month = " & RS.Fields(7).Value.ToString
                            If _rs.EOF = False Then
                                ZM_611.Syunyu = SetZandaka(_rs)
                            Else
                                ZM_611.Syunyu = ClearZandaka()
                            End If
                            _rs.Filter = "固定コード = " & 980802 & _
                                        " AND 事業区分 = " & RS.Fields(1).Value.ToString & _
                                        " AND Month = " & RS.Fields(7).Value.ToString
                            If _rs.EOF = False Then
                                ZM_611.Sisyutu = SetZandaka(_rs)
                            Else
                                ZM_611.Sisyutu = ClearZandaka()
                            End If
                            ' Kept for the 980900, 990002 and 980903 rows, but not for 980700.
                            Total99_total_6_10_611.ZenGetuZan = (ZM_611.Syunyu.ZenGetuZan - ZM_611.Sisyutu.ZenGetuZan)
                            Total99_total_6_10_611.Total_L = (ZM_611.Syunyu.Total_L + ZM_611.Sisyutu.Total_L)
                            Total99_total_6_10_611.Total_R = (ZM_611.Syunyu.Total_R + ZM_611.Sisyutu.Total_R)
                            ' Example: closing income of 20 and expenditure of 30 give -10, which
                            ' may well be negative.
                            Total99_total_6_10_611.TougetuZan = (ZM_611.Syunyu.TougetuZan - ZM_611.Sisyutu.TougetuZan)
                            Total99_total_6_10_611.Tax99Sum = (ZM_611.Syunyu.Tax99Sum - ZM_611.Sisyutu.Tax99Sum)
                            Total99_total_6_10_611.Tax98Sum = (ZM_611.Syunyu.Tax98Sum - ZM_611.Sisyutu.Tax98Sum)
                            Total99_total_6_10_611.Tax97Sum = (ZM_611.Syunyu.Tax97Sum - ZM_611.Sisyutu.Tax97Sum)
                            Total99_total_6_10_611.Tax91Sum = (ZM_611.Syunyu.Tax91Sum - ZM_611.Sisyutu.Tax91Sum)
                            Total99_total_6_10_611.Tax99Sagaku = (ZM_611.Syunyu.Tax99Sagaku - ZM_611.Sisyutu.Tax99Sagaku)
                            Total99_total_6_10_611.Tax98Sagaku = (ZM_611.Syunyu.Tax98Sagaku - ZM_611.Sisyutu.Tax98Sagaku)
                            Total99_total_6_10_611.Tax97Sagaku = (ZM_611.Syunyu.Tax97Sagaku - ZM_611.Sisyutu.Tax97Sagaku)
                            Total99_total_6_10_611.Tax91Sagaku = (ZM_611.Syunyu.Tax91Sagaku - ZM_611.Sisyutu.Tax91Sagaku)

                            ' Like 980500 and 980600, the line is printed from the subtotal just
                            ' stored.
                            CSVBuff = 980800
                            CSVBuff = CSVBuff & "," & _wTorihikiFLG.ToString
                            CSVBuff = CSVBuff & "," & Total99_total_6_10_611.ZenGetuZan
                            CSVBuff = CSVBuff & "," & Total99_total_6_10_611.Total_L
                            CSVBuff = CSVBuff & "," & Total99_total_6_10_611.Total_R
                            CSVBuff = CSVBuff & "," & Total99_total_6_10_611.TougetuZan
                            CSVBuff = CSVBuff & "," & _wTANMatu.ToString
                            CSVBuff = CSVBuff & "," & _wTANTuki.ToString
                            CSVBuff = CSVBuff & "," & Total99_total_6_10_611.Tax99Sum    '課税(返還)　10%
                            CSVBuff = CSVBuff & "," & Total99_total_6_10_611.Tax98Sum    '課税(返還)　 8%
                            CSVBuff = CSVBuff & "," & Total99_total_6_10_611.Tax97Sum   '課税(返還)　7.8%
                            CSVBuff = CSVBuff & "," & Total99_total_6_10_611.Tax91Sum  '課税(返還)　8%
                            CSVBuff = CSVBuff & "," & Total99_total_6_10_611.Tax99Sagaku
                            CSVBuff = CSVBuff & "," & Total99_total_6_10_611.Tax98Sagaku
                            CSVBuff = CSVBuff & "," & Total99_total_6_10_611.Tax97Sagaku
                            CSVBuff = CSVBuff & "," & Total99_total_6_10_611.Tax91Sagaku

                        ElseIf _j = 980700 Then
                            '合計部分書き込み
                            CSVBuff = 980700
                            ' The division is taken raw from field 1, because this row does no
                            ' lookup and has no Integer copy.
                            CSVBuff = CSVBuff & "," & RS.Fields(1).Value
                            ' Needs the 980500 and 980600 rows earlier in the same month; one not
                            ' yet read adds its reset value.
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.ZenGetuZan + Total99_total_310_610.ZenGetuZan
                            ' Precedence makes these numeric sums. For example, subtotals of 200
                            ' and 50 give 250 in the opening column.
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Total_L + Total99_total_310_610.Total_L
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Total_R + Total99_total_310_610.Total_R
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.TougetuZan + Total99_total_310_610.TougetuZan

                            ' Fields 6 and 7 are written raw, as in the 980400 row.
                            CSVBuff = CSVBuff & "," & RS.Fields(6).Value
                            CSVBuff = CSVBuff & "," & RS.Fields(7).Value

                            ' The tax sums of the two subtotals are added one rate at a time.
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Tax99Sum + Total99_total_310_610.Tax99Sum
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Tax98Sum + Total99_total_310_610.Tax98Sum
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Tax97Sum + Total99_total_310_610.Tax97Sum
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Tax91Sum + Total99_total_310_610.Tax91Sum
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Tax99Sagaku + Total99_total_310_610.Tax99Sagaku
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Tax98Sagaku + Total99_total_310_610.Tax98Sagaku
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Tax97Sagaku + Total99_total_310_610.Tax97Sagaku
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Tax91Sagaku + Total99_total_310_610.Tax91Sagaku
                        ElseIf _j = 980900 Then

                            CSVBuff = 980900
                            ' This row, like 980700, reads no lookups. It only combines subtotals
                            ' already built in the month.
                            CSVBuff = CSVBuff & "," & RS.Fields(1).Value
                            ' Adds the 980800 subtotal to the two that 980700 sums.
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.ZenGetuZan + Total99_total_310_610.ZenGetuZan + Total99_total_6_10_611.ZenGetuZan
                            ' Example: plus-side totals of 100, 40 and 25 give 165.
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Total_L + Total99_total_310_610.Total_L + Total99_total_6_10_611.Total_L
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Total_R + Total99_total_310_610.Total_R + Total99_total_6_10_611.Total_R
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.TougetuZan + Total99_total_310_610.TougetuZan + Total99_total_6_10_611.TougetuZan

                            ' Raw fields 6 and 7 again fill the 7th and 8th columns.
                            CSVBuff = CSVBuff & "," & RS.Fields(6).Value
                            CSVBuff = CSVBuff & "," & RS.Fields(7).Value

                            ' Each tax column adds the matching column of the three subtotals.
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Tax99Sum + Total99_total_310_610.Tax99Sum + Total99_total_6_10_611.Tax99Sum
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Tax98Sum + Total99_total_310_610.Tax98Sum + Total99_total_6_10_611.Tax98Sum
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Tax97Sum + Total99_total_310_610.Tax97Sum + Total99_total_6_10_611.Tax97Sum
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Tax91Sum + Total99_total_310_610.Tax91Sum + Total99_total_6_10_611.Tax91Sum
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Tax99Sagaku + Total99_total_310_610.Tax99Sagaku + Total99_total_6_10_611.Tax99Sagaku
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Tax98Sagaku + Total99_total_310_610.Tax98Sagaku + Total99_total_6_10_611.Tax98Sagaku
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Tax97Sagaku + Total99_total_310_610.Tax97Sagaku + Total99_total_6_10_611.Tax97Sagaku
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Tax91Sagaku + Total99_total_310_610.Tax91Sagaku + Total99_total_6_10_611.Tax91Sagaku
                        ElseIf _j = 990002 Then

                            ' Gives the same values as the 980900 row; only the code in the first
                            ' column differs.
                            CSVBuff = 990002
                            CSVBuff = CSVBuff & "," & RS.Fields(1).Value
                            ' Same three subtotals as 980900. Example: 200, 50 and -10 give 240.
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.ZenGetuZan + Total99_total_310_610.ZenGetuZan + Total99_total_6_10_611.ZenGetuZan
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Total_L + Total99_total_310_610.Total_L + Total99_total_6_10_611.Total_L
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Total_R + Total99_total_310_610.Total_R + Total99_total_6_10_611.Total_R
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.TougetuZan + Total99_total_310_610.TougetuZan + Total99_total_6_10_611.TougetuZan

                            ' The middle columns come raw from this row's fields 6 and 7.
                            CSVBuff = CSVBuff & "," & RS.Fields(6).Value
                            CSVBuff = CSVBuff & "," & RS.Fields(7).Value

                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Tax99Sum + Total99_total_310_610.Tax99Sum + Total99_total_6_10_611.Tax99Sum
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Tax98Sum + Total99_total_310_610.Tax98Sum + Total99_total_6_10_611.Tax98Sum
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Tax97Sum + Total99_total_310_610.Tax97Sum + Total99_total_6_10_611.Tax97Sum
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Tax91Sum + Total99_total_310_610.Tax91Sum + Total99_total_6_10_611.Tax91Sum
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Tax99Sagaku + Total99_total_310_610.Tax99Sagaku + Total99_total_6_10_611.Tax99Sagaku
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Tax98Sagaku + Total99_total_310_610.Tax98Sagaku + Total99_total_6_10_611.Tax98Sagaku
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Tax97Sagaku + Total99_total_310_610.Tax97Sagaku + Total99_total_6_10_611.Tax97Sagaku
                            CSVBuff = CSVBuff & "," & Total99_total_307_607.Tax91Sagaku + Total99_total_310_610.Tax91Sagaku + Total99_total_6_10_611.Tax91Sagaku

                        ElseIf _j = 980901 Then

                            ' Read from the current RS row itself, not from _rs, and kept for the
                            ' 980903 row.
                            Total901_total = SetZandaka(RS)
                            ' The code column is a literal, while the numbers below come from the
                            ' values SetZandaka read from this record.
                            CSVBuff = 980901
                            CSVBuff = CSVBuff & "," & RS.Fields(1).Value
                            ' Opening balance as read from this record; 980903 adds it to the
                            ' three subtotals.
                            CSVBuff = CSVBuff & "," & Total901_total.ZenGetuZan
                            CSVBuff = CSVBuff & "," & Total901_total.Total_L
                            CSVBuff = CSVBuff & "," & Total901_total.Total_R
                            CSVBuff = CSVBuff & "," & Total901_total.TougetuZan

                            ' Fields 6 and 7 are copied raw from the same record.
                            CSVBuff = CSVBuff & "," & RS.Fields(6).Value
                            CSVBuff = CSVBuff & "," & RS.Fields(7).Value

                            CSVBuff = CSVBuff & "," & Total901_total.Tax99Sum
                            CSVBuff = CSVBuff & "," & Total901_total.Tax98Sum
                            CSVBuff = CSVBuff & "," & Total901_total.Tax97Sum
                            CSVBuff = CSVBuff & "," & Total901_total.Tax91Sum
                            CSVBuff = CSVBuff & "," & Total901_total.Tax99Sagaku
                            CSVBuff = CSVBuff & "," & Total901_total.Tax98Sagaku
                            CSVBuff = CSVBuff & "," & Total901_total.Tax97Sagaku
                            CSVBuff = CSVBuff & "," & Total901_total.Tax91Sagaku

                        ElseIf _j = 980903 Then

                            ' Declared inside the branch, so each 980903 row starts from a new
                            ' object and no earlier row's values carry in.
                            Dim total99_totalB As New stZandaka '消費税計

                            ' Example: subtotals of 200, 50 and -10 plus 40 from the 980901 row
                            ' give 280 brought forward.
                            total99_totalB.ZenGetuZan = Total99_total_307_607.ZenGetuZan + Total99_total_310_610.ZenGetuZan + Total99_total_6_10_611.ZenGetuZan + Total901_total.ZenGetuZan
                            ' Example: plus-side totals of 100, 40, 25 and 15 give 180.
                            total99_totalB.Total_L = Total99_total_307_607.Total_L + Total99_total_310_610.Total_L + Total99_total_6_10_611.Total_L + Total901_total.Total_L
                            total99_totalB.Total_R = Total99_total_307_607.Total_R + Total99_total_310_610.Total_R + Total99_total_6_10_611.Total_R + Total901_total.Total_R
                            total99_totalB.TougetuZan = Total99_total_307_607.TougetuZan + Total99_total_310_610.TougetuZan + Total99_total_6_10_611.TougetuZan + Total901_total.TougetuZan
                            ' Tax sums add the four sources one rate at a time.
                            total99_totalB.Tax99Sum = Total99_total_307_607.Tax99Sum + Total99_total_310_610.Tax99Sum + Total99_total_6_10_611.Tax99Sum + Total901_total.Tax99Sum
                            total99_totalB.Tax98Sum = Total99_total_307_607.Tax98Sum + Total99_total_310_610.Tax98Sum + Total99_total_6_10_611.Tax98Sum + Total901_total.Tax98Sum
                            total99_totalB.Tax97Sum = Total99_total_307_607.Tax97Sum + Total99_total_310_610.Tax97Sum + Total99_total_6_10_611.Tax97Sum + Total901_total.Tax97Sum
                            total99_totalB.Tax91Sum = Total99_total_307_607.Tax91Sum + Total99_total_310_610.Tax91Sum + Total99_total_6_10_611.Tax91Sum + Total901_total.Tax91Sum
                            '
                            total99_totalB.Tax99Sagaku = Total99_total_307_607.Tax99Sagaku + Total99_total_310_610.Tax99Sagaku + Total99_total_6_10_611.Tax99Sagaku + Total901_total.Tax99Sagaku
                            total99_totalB.Tax98Sagaku = Total99_total_307_607.Tax98Sagaku + Total99_total_310_610.Tax98Sagaku + Total99_total_6_10_611.Tax98Sagaku + Total901_total.Tax98Sagaku
                            total99_totalB.Tax97Sagaku = Total99_total_307_607.Tax97Sagaku + Total99_total_310_610.Tax97Sagaku + Total99_total_6_10_611.Tax97Sagaku + Total901_total.Tax97Sagaku
                            total99_totalB.Tax91Sagaku = Total99_total_307_607.Tax91Sagaku + Total99_total_310_610.Tax91Sagaku + Total99_total_6_10_611.Tax91Sagaku + Total901_total.Tax91Sagaku
                            '
                            SetZandakaCsvBuffer(CSVBuff, total99_totalB, 980903, RS)
                            '
                            CSV_arrange_Baba.ZenGetuZan = CSV_arrange_Baba.ZenGetuZan + (Total99_total_307_607.ZenGetuZan + Total99_total_310_610.ZenGetuZan + Total99_total_6_10_611.ZenGetuZan + Total901_total.ZenGetuZan)
                            CSV_arrange_Baba.Total_L = CSV_arrange_Baba.Total_L + (Total99_total_307_607.Total_L + Total99_total_310_610.Total_L + Total99_total_6_10_611.Total_L + Total901_total.Total_L)
                            CSV_arrange_Baba.Total_R = CSV_arrange_Baba.Total_R + (Total99_total_307_607.Total_R + Total99_total_310_610.Total_R + Total99_total_6_10_611.Total_R + Total901_total.Total_R)
                            CSV_arrange_Baba.TougetuZan = CSV_arrange_Baba.TougetuZan + (Total99_total_307_607.TougetuZan + Total99_total_310_610.TougetuZan + Total99_total_6_10_611.TougetuZan + Total901_total.TougetuZan)
                            '
                            CSV_arrange_Baba.Tax99Sum = CSV_arrange_Baba.Tax99Sum + (Total99_total_307_607.Tax99Sum + Total99_total_310_610.Tax99Sum + Total99_total_6_10_611.Tax99Sum + Total901_total.Tax99Sum)
                            CSV_arrange_Baba.Tax98Sum = CSV_arrange_Baba.Tax98Sum + (Total99_total_307_607.Tax98Sum + Total99_total_310_610.Tax98Sum + Total99_total_6_10_611.Tax98Sum + Total901_total.Tax98Sum)
                            CSV_arrange_Baba.Tax97Sum = CSV_arrange_Baba.Tax97Sum + (Total99_total_307_607.Tax97Sum + Total99_total_310_610.Tax97Sum + Total99_total_6_10_611.Tax97Sum + Total901_total.Tax97Sum)
                            CSV_arrange_Baba.Tax91Sum = CSV_arrange_Baba.Tax91Sum + (Total99_total_307_607.Tax91Sum + Total99_total_310_610.Tax91Sum + Total99_total_6_10_611.Tax91Sum + Total901_total.Tax91Sum)

                            ' The difference columns are accumulated the same way, rate by rate.
                            CSV_arrange_Baba.Tax99Sagaku = CSV_arrange_Baba.Tax99Sagaku + (Total99_total_307_607.Tax99Sagaku + Total99_total_310_610.Tax99Sagaku + Total99_total_6_10_611.Tax99Sagaku + Total901_total.Tax99Sagaku)
                            CSV_arrange_Baba.Tax98Sagaku = CSV_arrange_Baba.Tax98Sagaku + (Total99_total_307_607.Tax98Sagaku + Total99_total_310_610.Tax98Sagaku + Total99_total_6_10_611.Tax98Sagaku + Total901_total.Tax98Sagaku)
                            CSV_arrange_Baba.Tax97Sagaku = CSV_arrange_Baba.Tax97Sagaku + (Total99_total_307_607.Tax97Sagaku + Total99_total_310_610.Tax97Sagaku + Total99_total_6_10_611.Tax97Sagaku + Total901_total.Tax97Sagaku)
                            CSV_arrange_Baba.Tax91Sagaku = CSV_arrange_Baba.Tax91Sagaku + (Total99_total_307_607.Tax91Sagaku + Total99_total_310_610.Tax91Sagaku + Total99_total_6_10_611.Tax91Sagaku + Total901_total.Tax91Sagaku)

                        ElseIf _j = 850000 Then
                            ' Rows 850000 and 870000 add to the running total, and rows 860000,
                            ' 880000 and 990300 take from it. Each one combines the row's own
                            ' fields, with Null counted as 0, with the 980500 subtotal.
                            SetZandakaCsvBuffer(CSVBuff, RS, _max_field)
                            ' Example: a running total of 280, a subtotal of 200 and field 2 of 30
                            ' give 280 + 230 = 510.
                            CSV_arrange_Baba.ZenGetuZan = CSV_arrange_Baba.ZenGetuZan + (Total99_total_307_607.ZenGetuZan + If(IsDBNull(RS.Fields(2).Value) = True, 0, RS.Fields(2).Value))
                            ' Field 3 with Null as 0 joins the subtotal's plus-side total before
                            ' adding.
                            CSV_arrange_Baba.Total_L = CSV_arrange_Baba.Total_L + (Total99_total_307_607.Total_L + If(IsDBNull(RS.Fields(3).Value) = True, 0, RS.Fields(3).Value))
                            CSV_arrange_Baba.Total_R = CSV_arrange_Baba.Total_R + (Total99_total_307_607.Total_R + If(IsDBNull(RS.Fields(4).Value) = True, 0, RS.Fields(4).Value))
                            CSV_arrange_Baba.TougetuZan = CSV_arrange_Baba.TougetuZan + (Total99_total_307_607.TougetuZan + If(IsDBNull(RS.Fields(5).Value) = True, 0, RS.Fields(5).Value))
                            '課税(返還)
                            CSV_arrange_Baba.Tax99Sum = CSV_arrange_Baba.Tax99Sum + (Total99_total_307_607.Tax99Sum + If(IsDBNull(RS.Fields(8).Value) = True, 0, RS.Fields(8).Value))
                            CSV_arrange_Baba.Tax98Sum = CSV_arrange_Baba.Tax98Sum + (Total99_total_307_607.Tax98Sum + If(IsDBNull(RS.Fields(9).Value) = True, 0, RS.Fields(9).Value))
                            ' The 7.8% and other 8% sums are read through 課税_115 and 課税_116 as
                            ' given, not by a numeric index.
                            CSV_arrange_Baba.Tax97Sum = CSV_arrange_Baba.Tax97Sum + (Total99_total_307_607.Tax97Sum + If(IsDBNull(RS.Fields(課税_115).Value) = True, 0, RS.Fields(課税_115).Value))
                            CSV_arrange_Baba.Tax91Sum = CSV_arrange_Baba.Tax91Sum + (Total99_total_307_607.Tax91Sum + If(IsDBNull(RS.Fields(課税_116).Value) = True, 0, RS.Fields(課税_116).Value))
                            '差額(返還)
                            CSV_arrange_Baba.Tax99Sagaku = CSV_arrange_Baba.Tax99Sagaku + (Total99_total_307_607.Tax99Sagaku + If(IsDBNull(RS.Fields(12).Value) = True, 0, RS.Fields(12).Value))
                            CSV_arrange_Baba.Tax98Sagaku = CSV_arrange_Baba.Tax98Sagaku + (Total99_total_307_607.Tax98Sagaku + If(IsDBNull(RS.Fields(13).Value) = True, 0, RS.Fields(13).Value))
                            CSV_arrange_Baba.Tax97Sagaku = CSV_arrange_Baba.Tax97Sagaku + (Total99_total_307_607.Tax97Sagaku + If(IsDBNull(RS.Fields(14).Value) = True, 0, RS.Fields(14).Value))
                            CSV_arrange_Baba.Tax91Sagaku = CSV_arrange_Baba.Tax91Sagaku + (Total99_total_307_607.Tax91Sagaku + If(IsDBNull(RS.Fields(15).Value) = True, 0, RS.Fields(15).Value))
                        ElseIf _j = 860000 Then
                            ' Printed the same way as 850000. Only the effect on the running total
                            ' differs.
                            SetZandakaCsvBuffer(CSVBuff, RS, _max_field)
                            ' The minus sign sits inside the brackets for the balances. Example:
                            ' 510 - (200 - 30) = 340.
                            CSV_arrange_Baba.ZenGetuZan = CSV_arrange_Baba.ZenGetuZan - (Total99_total_307_607.ZenGetuZan - If(IsDBNull(RS.Fields(2).Value) = True, 0, RS.Fields(2).Value))
                            ' The flow columns subtract the subtotal and the field both. Example:
                            ' 60 - (20 + 5) = 35.
                            CSV_arrange_Baba.Total_L = CSV_arrange_Baba.Total_L - (Total99_total_307_607.Total_L + If(IsDBNull(RS.Fields(3).Value) = True, 0, RS.Fields(3).Value))
                            CSV_arrange_Baba.Total_R = CSV_arrange_Baba.Total_R - (Total99_total_307_607.Total_R + If(IsDBNull(RS.Fields(4).Value) = True, 0, RS.Fields(4).Value))
                            ' The closing balance follows the opening balance's form: with 300, a
                            ' subtotal of 250 and field 5 of 40, it gives 300 - 210 = 90.
                            CSV_arrange_Baba.TougetuZan = CSV_arrange_Baba.TougetuZan - (Total99_total_307_607.TougetuZan - If(IsDBNull(RS.Fields(5).Value) = True, 0, RS.Fields(5).Value))
                            '課税(返還)
                            CSV_arrange_Baba.Tax99Sum = CSV_arrange_Baba.Tax99Sum - (Total99_total_307_607.Tax99Sum + If(IsDBNull(RS.Fields(8).Value) = True, 0, RS.Fields(8).Value))
                            CSV_arrange_Baba.Tax98Sum = CSV_arrange_Baba.Tax98Sum - (Total99_total_307_607.Tax98Sum + If(IsDBNull(RS.Fields(9).Value) = True, 0, RS.Fields(9).Value))
                            CSV_arrange_Baba.Tax97Sum = CSV_arrange_Baba.Tax97Sum - (Total99_total_307_607.Tax97Sum + If(IsDBNull(RS.Fields(課税_115).Value) = True, 0, RS.Fields(課税_115).Value))
                            CSV_arrange_Baba.Tax91Sum = CSV_arrange_Baba.Tax91Sum - (Total99_total_307_607.Tax91Sum + If(IsDBNull(RS.Fields(課税_116).Value) = True, 0, RS.Fields(課税_116).Value))
                            '差額(返還)
                            CSV_arrange_Baba.Tax99Sagaku = CSV_arrange_Baba.Tax99Sagaku - (Total99_total_307_607.Tax99Sagaku + If(IsDBNull(RS.Fields(12).Value) = True, 0, RS.Fields(12).Value))
                            CSV_arrange_Baba.Tax98Sagaku = CSV_arrange_Baba.Tax98Sagaku - (Total99_total_307_607.Tax98Sagaku + If(IsDBNull(RS.Fields(13).Value) = True, 0, RS.Fields(13).Value))
                            CSV_arrange_Baba.Tax97Sagaku = CSV_arrange_Baba.Tax97Sagaku - (Total99_total_307_607.Tax97Sagaku + If(IsDBNull(RS.Fields(14).Value) = True, 0, RS.Fields(14).Value))
                            CSV_arrange_Baba.Tax91Sagaku = CSV_arrange_Baba.Tax91Sagaku - (Total99_total_307_607.Tax91Sagaku + If(IsDBNull(RS.Fields(15).Value) = True, 0, RS.Fields(15).Value))

                        ElseIf _j = 870000 Then
                            ' Same arithmetic as the 850000 row, adding the 980500 subtotal and
                            ' this row's fields.
                            SetZandakaCsvBuffer(CSVBuff, RS, _max_field)
                            ' Example: a running total of 90, a subtotal of 200 and field 2 of 10
                            ' give 300.
                            CSV_arrange_Baba.ZenGetuZan = CSV_arrange_Baba.ZenGetuZan + (Total99_total_307_607.ZenGetuZan + If(IsDBNull(RS.Fields(2).Value) = True, 0, RS.Fields(2).Value))
                            CSV_arrange_Baba.Total_L = CSV_arrange_Baba.Total_L + (Total99_total_307_607.Total_L + If(IsDBNull(RS.Fields(3).Value) = True, 0, RS.Fields(3).Value))
                            CSV_arrange_Baba.Total_R = CSV_arrange_Baba.Total_R + (Total99_total_307_607.Total_R + If(IsDBNull(RS.Fields(4).Value) = True, 0, RS.Fields(4).Value))
                            CSV_arrange_Baba.TougetuZan = CSV_arrange_Baba.TougetuZan + (Total99_total_307_607.TougetuZan + If(IsDBNull(RS.Fields(5).Value) = True, 0, RS.Fields(5).Value))
                            '課税(返還)
                            CSV_arrange_Baba.Tax99Sum = CSV_arrange_Baba.Tax99Sum + (Total99_total_307_607.Tax99Sum + If(IsDBNull(RS.Fields(8).Value) = True, 0, RS.Fields(8).Value))
                            CSV_arrange_Baba.Tax98Sum = CSV_arrange_Baba.Tax98Sum + (Total99_total_307_607.Tax98Sum + If(IsDBNull(RS.Fields(9).Value) = True, 0, RS.Fields(9).Value))
                            CSV_arrange_Baba.Tax97Sum = CSV_arrange_Baba.Tax97Sum + (Total99_total_307_607.Tax97Sum + If(IsDBNull(RS.Fields(課税_115).Value) = True, 0, RS.Fields(課税_115).Value))
                            CSV_arrange_Baba.Tax91Sum = CSV_arrange_Baba.Tax91Sum + (Total99_total_307_607.Tax91Sum + If(IsDBNull(RS.Fields(課税_116).Value) = True, 0, RS.Fields(課税_116).Value))
                            '差額(返還)
                            CSV_arrange_Baba.Tax99Sagaku = CSV_arrange_Baba.Tax99Sagaku + (Total99_total_307_607.Tax99Sagaku + If(IsDBNull(RS.Fields(12).Value) = True, 0, RS.Fields(12).Value))
                            CSV_arrange_Baba.Tax98Sagaku = CSV_arrange_Baba.Tax98Sagaku + (Total99_total_307_607.Tax98Sagaku + If(IsDBNull(RS.Fields(13).Value) = True, 0, RS.Fields(13).Value))
                            CSV_arrange_Baba.Tax97Sagaku = CSV_arrange_Baba.Tax97Sagaku + (Total99_total_307_607.Tax97Sagaku + If(IsDBNull(RS.Fields(14).Value) = True, 0, RS.Fields(14).Value))
                            CSV_arrange_Baba.Tax91Sagaku = CSV_arrange_Baba.Tax91Sagaku + (Total99_total_307_607.Tax91Sagaku + If(IsDBNull(RS.Fields(15).Value) = True, 0, RS.Fields(15).Value))

                        ElseIf _j = 880000 Then
                            ' Same arithmetic as the 860000 row: the balances keep the inner
                            ' minus, the other columns subtract both.
                            SetZandakaCsvBuffer(CSVBuff, RS, _max_field)
                            ' Example: 300 - (200 - 10) = 110.
                            CSV_arrange_Baba.ZenGetuZan = CSV_arrange_Baba.ZenGetuZan - (Total99_total_307_607.ZenGetuZan - If(IsDBNull(RS.Fields(2).Value) = True, 0, RS.Fields(2).Value))
                            CSV_arrange_Baba.Total_L = CSV_arrange_Baba.Total_L - (Total99_total_307_607.Total_L + If(IsDBNull(RS.Fields(3).Value) = True, 0, RS.Fields(3).Value))
                            CSV_arrange_Baba.Total_R = CSV_arrange_Baba.Total_R - (Total99_total_307_607.Total_R + If(IsDBNull(RS.Fields(4).Value) = True, 0, RS.Fields(4).Value))
                            CSV_arrange_Baba.TougetuZan = CSV_arrange_Baba.TougetuZan - (Total99_total_307_607.TougetuZan - If(IsDBNull(RS.Fields(5).Value) = True, 0, RS.Fields(5).Value))
                            '課税(返還)
                            CSV_arrange_Baba.Tax99Sum = CSV_arrange_Baba.Tax99Sum - (Total99_total_307_607.Tax99Sum + If(IsDBNull(RS.Fields(8).Value) = True, 0, RS.Fields(8).Value))
                            CSV_arrange_Baba.Tax98Sum = CSV_arrange_Baba.Tax98Sum - (Total99_total_307_607.Tax98Sum + If(IsDBNull(RS.Fields(9).Value) = True, 0, RS.Fields(9).Value))
                            CSV_arrange_Baba.Tax97Sum = CSV_arrange_Baba.Tax97Sum - (Total99_total_307_607.Tax97Sum + If(IsDBNull(RS.Fields(課税_115).Value) = True, 0, RS.Fields(課税_115).Value))
                            CSV_arrange_Baba.Tax91Sum = CSV_arrange_Baba.Tax91Sum - (Total99_total_307_607.Tax91Sum + If(IsDBNull(RS.Fields(課税_116).Value) = True, 0, RS.Fields(課税_116).Value))
                            '差額(返還)
                            CSV_arrange_Baba.Tax99Sagaku = CSV_arrange_Baba.Tax99Sagaku - (Total99_total_307_607.Tax99Sagaku + If(IsDBNull(RS.Fields(12).Value) = True, 0, RS.Fields(12).Value))
                            CSV_arrange_Baba.Tax98Sagaku = CSV_arrange_Baba.Tax98Sagaku - (Total99_total_307_607.Tax98Sagaku + If(IsDBNull(RS.Fields(13).Value) = True, 0, RS.Fields(13).Value))
                            CSV_arrange_Baba.Tax97Sagaku = CSV_arrange_Baba.Tax97Sagaku - (Total99_total_307_607.Tax97Sagaku + If(IsDBNull(RS.Fields(14).Value) = True, 0, RS.Fields(14).Value))
                            CSV_arrange_Baba.Tax91Sagaku = CSV_arrange_Baba.Tax91Sagaku - (Total99_total_307_607.Tax91Sagaku + If(IsDBNull(RS.Fields(15).Value) = True, 0, RS.Fields(15).Value))

                        ElseIf _j = 990300 Then
                            SetZandakaCsvBuffer(CSVBuff, RS, _max_field)
                            ' Unlike 860000 and 880000, the balances here subtract the subtotal
                            ' plus the field. Example: 110 - (200 + 10) = -100.
                            CSV_arrange_Baba.ZenGetuZan = CSV_arrange_Baba.ZenGetuZan - (Total99_total_307_607.ZenGetuZan + If(IsDBNull(RS.Fields(2).Value) = True, 0, RS.Fields(2).Value))
                            CSV_arrange_Baba.Total_L = CSV_arrange_Baba.Total_L - (Total99_total_307_607.Total_L + If(IsDBNull(RS.Fields(3).Value) = True, 0, RS.Fields(3).Value))
                            CSV_arrange_Baba.Total_R = CSV_arrange_Baba.Total_R - (Total99_total_307_607.Total_R + If(IsDBNull(RS.Fields(4).Value) = True, 0, RS.Fields(4).Value))
                            ' The closing balance is taken down the same way as the opening one in
                            ' this branch.
                            CSV_arrange_Baba.TougetuZan = CSV_arrange_Baba.TougetuZan - (Total99_total_307_607.TougetuZan + If(IsDBNull(RS.Fields(5).Value) = True, 0, RS.Fields(5).Value))
                            '課税(返還)
                            CSV_arrange_Baba.Tax99Sum = CSV_arrange_Baba.Tax99Sum - (Total99_total_307_607.Tax99Sum + If(IsDBNull(RS.Fields(8).Value) = True, 0, RS.Fields(8).Value))
                            CSV_arrange_Baba.Tax98Sum = CSV_arrange_Baba.Tax98Sum - (Total99_total_307_607.Tax98Sum + If(IsDBNull(RS.Fields(9).Value) = True, 0, RS.Fields(9).Value))
                            CSV_arrange_Baba.Tax97Sum = CSV_arrange_Baba.Tax97Sum - (Total99_total_307_607.Tax97Sum + If(IsDBNull(RS.Fields(課税_115).Value) = True, 0, RS.Fields(課税_115).Value))
                            CSV_arrange_Baba.Tax91Sum = CSV_arrange_Baba.Tax91Sum - (Total99_total_307_607.Tax91Sum + If(IsDBNull(RS.Fields(課税_116).Value) = True, 0, RS.Fields(課税_116).Value))
                            '差額(返還)
                            CSV_arrange_Baba.Tax99Sagaku = CSV_arrange_Baba.Tax99Sagaku - (Total99_total_307_607.Tax99Sagaku + If(IsDBNull(RS.Fields(12).Value) = True, 0, RS.Fields(12).Value))
                            CSV_arrange_Baba.Tax98Sagaku = CSV_arrange_Baba.Tax98Sagaku - (Total99_total_307_607.Tax98Sagaku + If(IsDBNull(RS.Fields(13).Value) = True, 0, RS.Fields(13).Value))
                            CSV_arrange_Baba.Tax97Sagaku = CSV_arrange_Baba.Tax97Sagaku - (Total99_total_307_607.Tax97Sagaku + If(IsDBNull(RS.Fields(14).Value) = True, 0, RS.Fields(14).Value))
                            CSV_arrange_Baba.Tax91Sagaku = CSV_arrange_Baba.Tax91Sagaku - (Total99_total_307_607.Tax91Sagaku + If(IsDBNull(RS.Fields(15).Value) = True, 0, RS.Fields(15).Value))

                        ElseIf _j = 981000 Then
                            ' Writes the running total as it stands after the adjusting rows
                            ' above.
                            SetZandakaCsvBuffer(CSVBuff, CSV_arrange_Baba, 981000, RS)
                        ElseIf _j = 110000 Then
                            ' The 110000 row is kept aside for 990200 and is not passed into
                            ' CSV_arrange_Yokin_L.
                            CSV_arrange_zen_L = CopyFieldZandaka(RS)
                            SetZandakaCsvBuffer(CSVBuff, CSV_arrange_zen_L, 110000, RS)
                        ElseIf _j = 120000 Then
                            ' The 120000 record is copied and written, then also folded into the
                            ' collected total below.
                            CSV_arrange_tougetu_L = CopyFieldZandaka(RS)
                            SetZandakaCsvBuffer(CSVBuff, CSV_arrange_tougetu_L, 120000, RS)
                            ' CSV_arrange_Yokin_L collects the 120000, 130000, 140000 and 990000
                            ' rows through CalcJunSisan. Row 990100 writes it, so all four must
                            ' come before that row in the month.
                            CSV_arrange_Yokin_L = CalcJunSisan(CSV_arrange_Yokin_L, CSV_arrange_tougetu_L)
                        ElseIf _j = 130000 Then
                            ' The 130000 row follows the same three steps: copy, write and fold
                            ' into CSV_arrange_Yokin_L.
                            CSV_arrange_yokingetu_L = CopyFieldZandaka(RS)
                            SetZandakaCsvBuffer(CSVBuff, CSV_arrange_yokingetu_L, 130000, RS)
                            CSV_arrange_Yokin_L = CalcJunSisan(CSV_arrange_Yokin_L, CSV_arrange_yokingetu_L)
                        ElseIf _j = 140000 Then
                            ' The 140000 row is the third copied row folded into the collected
                            ' total.
                            CSV_arrange_taisyaku_L = CopyFieldZandaka(RS)
                            SetZandakaCsvBuffer(CSVBuff, CSV_arrange_taisyaku_L, 140000, RS)
                            CSV_arrange_Yokin_L = CalcJunSisan(CSV_arrange_Yokin_L, CSV_arrange_taisyaku_L)
                        ElseIf _j = 990000 Then
                            ' Row 990000 takes CSV_arrange_Baba as left by 980903 and the
                            ' adjusting rows.
                            CSV_arrange_Baba_L = CSV_arrange_Baba
                            ' The running total is written under code 990000, and then the same
                            ' value is folded into the collected total.
                            SetZandakaCsvBuffer(CSVBuff, CSV_arrange_Baba_L, 990000, RS)
                            CSV_arrange_Yokin_L = CalcJunSisan(CSV_arrange_Yokin_L, CSV_arrange_Baba_L)
                        ElseIf _j = 990100 Then
                            ' Writes the collected total only; no arithmetic happens at this row.
                            SetZandakaCsvBuffer(CSVBuff, CSV_arrange_Yokin_L, 990100, RS)
                        ElseIf _j = 990200 Then
                            ' Combines the collected total with the 110000 row. Without an earlier
                            ' 110000 row in the month, its reset value is used.
                            Dim CSV_arrange_999200_L As stZandaka = CalcJunSisan(CSV_arrange_Yokin_L, CSV_arrange_zen_L)
                            ' The combined value lives only for this row and is not kept for later
                            ' rows.
                            SetZandakaCsvBuffer(CSVBuff, CSV_arrange_999200_L, 990200, RS)
                        Else
                            ' Copies every field of an unlisted Zm code, in RS order, so these
                            ' lines have _max_field columns.
                            For i = 0 To _max_field - 1
                                ' Null is written as 0; other values keep their default text.
                                CSVBuff = CSVBuff & If(IsDBNull(RS.Fields(i).Value), 0, RS.Fields(i).Value) & ","
                            Next
                            ' Drops the trailing comma; with no fields in RS, Left would get -1
                            ' and raise an error.
                            CSVBuff = Left(CSVBuff, Len(CSVBuff) - 1)
                            cell_No = cell_No + 1
                        End If
                    Else
                        ' Files whose path lacks "Zm" take only this branch: a straight copy of
                        ' every field of every record.
                        For i = 0 To _max_field - 1

                            ' IsNumeric also accepts text that reads as a number, so a text "0.0"
                            ' is caught by the zero test too.
                            If (IsNumeric(RS.Fields.Item(i).Value)) Then
                                ' Any numeric zero, such as a Decimal 0.00, is written as plain 0;
                                ' other numbers keep their default text.
                                If (RS.Fields.Item(i).Value = 0) Then
                                    CSVBuff = CSVBuff & (0) & ","
                                Else
                                    ' Nonzero numbers are appended with &, which gives their
                                    ' default text form.
                                    CSVBuff = CSVBuff & (RS.Fields.Item(i).Value) & ","
                                End If

                            Else
                                ' Values that are not numeric go in unchanged and unquoted, so
                                ' text holding a comma adds an extra column.
                                CSVBuff = CSVBuff & (RS.Fields.Item(i).Value) & ","
                            End If
                        Next
                        ' Same trailing-comma removal as above, with the same error when RS has no
                        ' fields.
                        CSVBuff = Left(CSVBuff, Len(CSVBuff) - 1)
                    End If
                    ' Written before MoveNext, so a failure on the next record leaves this line
                    ' already in the file.
                    PrintLine(FNo, CSVBuff)
                    ' MoveNext is the only advance. A branch that raised before here ends the loop
                    ' through the outer Catch, not by skipping the record.
                    RS.MoveNext()
                    ' DoEvents lets the progress bar repaint. It also runs pending UI events, so
                    ' the form stays usable during the export.
                    System.Windows.Forms.Application.DoEvents()
                    ' Stops one short of Maximum, so setting Value never goes out of range; with a
                    ' Maximum of 10 the bar ends at 9.
                    If ProgressBar IsNot Nothing AndAlso (ProgressBar.Maximum > (ProgressBar.Value + 1)) Then
                        ' The bar is never reset here. It moves one step per record from whatever
                        ' Value the caller left.
                        ProgressBar.Value += 1
                    End If

                Loop
            Finally
                ' Closes the lookup set even when a row fails; the error then passes on to the
                ' Catch below.
                _rs.Close()
            End Try
            LastF = CSVBuff                             '最終書き込み

        Catch e As Exception
            ' Inside a Catch, Err holds the caught exception, so the caller gets its number. Rows
            ' already printed stay in the file.
            ErrRtn = Err.Number

        Finally

            ' Closes the file on success and failure alike, so a partial export is left complete
            ' up to its last printed line.
            FileClose(FNo)                              '開いているファイルを閉じる
        End Try
        ' 0 means the loop reached EOF. Any other value is the caught error's number, and the file
        ' then holds the lines printed before it.
        Return ErrRtn
    End Function

End Module
