' 007 月次: 銀行振込 (frmMon_Bank_1 → frmMon_Bank_4), 月次更新 (frmMon) and 法人集計データ作成 (frmMon_BuildData) on the
' shipped data with the April payables of two payees, as voucher posting leaves them: 東京商事 33,000 + 22,000 and
' 大阪工業 110,000, each with a bank account (M_振込先) at a branch of the shipped 銀行マスタ.
Public Class Part007BankTests

    ''' <summary>
    ''' This script is run by sqlite3 after the seed, since its first step copies the seeded 90200
    ''' row. The copy becomes payee 90201 (2201) at level 2 under 90200, then, keeping those edits,
    ''' payee 90202 (2202). Three unpaid ledger lines debit 620100 and credit the payees. T_集計 holds
    ''' April's matching totals: a 165,000 debit on 620100 (33,000 + 22,000 + 110,000) and credits
    ''' of 55,000 and 110,000 on the payees. M_振込先 links each payee by 未払科目コード to bank codes 1 and 2
    ''' at branch 001.
    ''' </summary>
    Private Const Payables As String =
        "CREATE TEMP TABLE k AS SELECT * FROM M_科目 WHERE 固定コード = 90200;" &
        "UPDATE k SET ID = 28, 固定コード = 90201, 科目コード = 2201, 科目名 = '東京商事', 印刷科目名 = '東京商事', 種別 = 2, レベル = 2, 集計先コード = 90200;" &
        "INSERT INTO M_科目 SELECT * FROM k;" &
        "UPDATE k SET ID = 29, 固定コード = 90202, 科目コード = 2202, 科目名 = '大阪工業', 印刷科目名 = '大阪工業';" &
        "INSERT INTO M_科目 SELECT * FROM k;" &
        "INSERT INTO M_科目金額 (ID, 固定コード, 事業区分) VALUES (28, 90201, 1), (29, 90202, 1);" &
        "INSERT INTO M_元帳 (ID, 事業区分, 伝票日付, 伝票番号, 借方科目, 借方金額, 貸方科目, 貸方金額, 摘要, 振込済み, 行番号) VALUES" &
        " (1, 1, '2026-04-10 00:00:00', 1, 620100, 33000, 90201, 33000, '事務用品', 0, 1)," &
        " (2, 1, '2026-04-20 00:00:00', 2, 620100, 22000, 90201, 22000, 'コピー用紙', 0, 1)," &
        " (3, 1, '2026-04-25 00:00:00', 3, 620100, 110000, 90202, 110000, '車椅子', 0, 1);" &
        "INSERT INTO T_集計 (ID, Year, Month, 事業区分, 固定コード, 科目コード, 借方計, 貸方計) VALUES" &
        " (1, 2026, 4, 1, 620100, 6210, 165000, 0), (2, 2026, 4, 1, 90201, 2201, 0, 55000), (3, 2026, 4, 1, 90202, 2202, 0, 110000);" &
        "INSERT INTO M_振込先 (ID, 事業区分, 未払科目コード, 銀行コード, 支店コード, 種別, 区分, 口座番号, 受取人, フリガナ, 銀行科目コード) VALUES" &
        " (1, 1, 90201, 1, '001', 1, 1, '1234567', '東京商事', 'ﾄｳｷﾖｳｼﾖｳｼﾞ', 10131)," &
        " (2, 1, 90202, 2, '001', 1, 1, '7654321', '大阪工業', 'ｵｵｻｶｺｳｷﾞﾖｳ', 10131);"

    ''' <summary>
    ''' Builds a throwaway folder under the temp path holding the INI, DB_KAIKEI.MDB and 銀行マスタ.mdb,
    ''' points the program's shared settings at it and opens 社福財務.DB there. Every test calls it
    ''' first, so no test sees another's writes.
    ''' </summary>
    Private Shared Function OpenData() As String
        ' 007_part/data is looked up three folders above the test output folder.
        Dim data As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../007_part/data"))
        Dim work As String = IO.Path.Combine(IO.Path.GetTempPath(), "zaimu_" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(work)
        IO.File.Copy(IO.Path.Combine(data, "Zaimu.INI"), IO.Path.Combine(work, "Zaimu.INI"))
        IO.File.WriteAllText(IO.Path.Combine(work, "pay.sql"), Payables)
        ' Each entry is a target file name followed by the scripts to read into it, in order;
        ' pay.sql comes last for the main file.
        For Each f As String() In {New String() {"DB_KAIKEI.MDB", data & "/schema_kaikei.sql", data & "/seed_kaikei.sql", work & "/pay.sql"},
                                   New String() {"銀行マスタ.mdb", data & "/schema_bank.sql", data & "/seed_bank.sql"}}
            For Each sql As String In f.Skip(1)
                ' Runs sqlite3 once per script on the same file; -bail makes a script stop at its
                ' first failing statement.
                Process.Start(New ProcessStartInfo("sqlite3", "-bail """ & IO.Path.Combine(work, f(0)) & """ "".read '" & sql & "'""") With {.UseShellExecute = False}).WaitForExit()
            Next
        Next
        社福財務.Data_Folder = work : 社福財務.ExeName = "netZaimu" : 社福財務.BankMasterPath = work
        社福財務.mdbName = IO.Path.Combine(work, "DB_KAIKEI.MDB") : 社福財務.TempMdbName = IO.Path.Combine(work, "DB_NEXT_KAIKEI.MDB")
        社福財務.FirstDay = #4/1/2026# : 社福財務.FinalDay = #3/31/2027#
        社福財務.OperateYear = 2026 : 社福財務.OperateMonth = 4 : 社福財務.BusinessType = 1 : 社福財務.BusinessName = "本部"
        社福財務.DB = New ADODB.Connection
        社福財務.DB.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & 社福財務.mdbName)
        Return work
    End Function

    ''' <summary>Answers each message box the program shows with Yes (OK for a box with no Yes) while the test runs.</summary>
    Private Shared Function AnswerYes() As Timer
        ' Ticks every 100 ms on the UI thread, so it can answer boxes shown while a click handler
        ' waits on them. Callers must Stop the returned timer.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               ' Boxes are found by type name, and ToArray copies the list before
                               ' any box closes.
                               For Each mb As Form In Application.OpenForms.Cast(Of Form).Where(Function(o) o.GetType().Name = "MessageBoxForm").ToArray()
                                   ' Setting DialogResult on a form shown modally closes it with
                                   ' that result.
                                   mb.DialogResult = DialogResult.Yes
                               Next
                           End Sub
        t.Start()
        Return t
    End Function

    ''' <summary>
    ''' Joins rows with spaces and fields with "|", so "2026|4|True 2026|5|False" is two rows of
    ''' three fields. A query with no rows gives an empty string. Without a connection argument it
    ''' reads 社福財務.DB.
    ''' </summary>
    Private Shared Function Query(sql As String, Optional db As ADODB.Connection = Nothing) As String
        Dim rs As New ADODB.Recordset, s As New List(Of String)
        rs.Open(sql, If(db, 社福財務.DB), ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Do Until rs.EOF
            s.Add(String.Join("|", Enumerable.Range(0, rs.Fields.Count).Select(Function(i) CStr(rs.Fields(i).Value))))
            rs.MoveNext()
        Loop
        rs.Close()
        Return String.Join(" ", s)
    End Function

    ''' <summary>月次更新 of April through frmMon's 開始.</summary>
    Private Shared Sub CloseMonth()
        ' The answering timer runs from before the form is shown until the click has returned,
        ' covering the questions 開始 asks.
        Dim t As Timer = AnswerYes()
        Dim f As New 社福財務.frmMon
        f.Show()
        CType(f.Controls.Find("comStart", True)(0), Button).PerformClick()
        t.Stop()
        f.Close()
    End Sub

    ''' <summary>
    ''' Checks the transfer records field by field against the BANK_DATA1 settings below and the two
    ''' payees of the Payables script.
    ''' </summary>
    <Fact>
    Public Sub TransferRecordsOfTwoPayees()
        Dim work As String = OpenData()
        社福財務.PutiniFile("BANK_DATA1", "USER_CODE", work & "/Zaimu.INI", "1234567890")
        社福財務.PutiniFile("BANK_DATA1", "USER_NAME", work & "/Zaimu.INI", "ｼﾔｶｲﾌｸｼﾎｳｼﾞﾝ")
        ' TARGET_DATE 25 is the transfer day; with April as the operating month, the header shows
        ' it as 0425.
        For Each kv As String() In {New String() {"BANK_CODE", "0001"}, New String() {"BANK_NAME", "ﾐｽﾞﾎ"}, New String() {"OFFICE_CODE", "001"}, New String() {"OFFICE_NAME", "ﾄｳｷﾖｳ"}, New String() {"ACCOUNT_NUM", "7777777"}, New String() {"TARGET_DATE", "25"}}
            社福財務.PutiniFile("BANK_DATA1", kv(0), work & "/Zaimu.INI", kv(1))
        Next
        ' 銀行振込 lists the payees; データ作成 opens 銀行振込確認, which reads the list's count and total.
        社福財務.My.MyProject.Forms.frmMon_Bank_1.Show()
        ' frmMon_Bank_1's default instance is already shown, because 銀行振込確認 reads its list's count
        ' and total.
        Dim confirm As New 社福財務.frmMon_Bank_4
        confirm.Show()
        Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
        ' 実行 (comExecute_Click) starts each record array anew (ReDim x(0)), then Save_Data builds the records it writes.
        For Each name As String In {"Header_Record", "Data_Record", "Trailer_Record", "End_Record"}
            Dim fi As Reflection.FieldInfo = GetType(社福財務.frmMon_Bank_4).GetField(name, flags)
            fi.SetValue(confirm, Array.CreateInstance(fi.FieldType.GetElementType(), 1))
        Next
        ' Save_Data is called directly rather than through 実行, and it must return True.
        Assert.True(CBool(GetType(社福財務.frmMon_Bank_4).GetMethod("Save_Data", flags).Invoke(confirm, Nothing)))
        ' Turns one of the private record arrays into the strings that each element's ToWriteData
        ' returns.
        Dim rec = Function(name As String) CType(GetType(社福財務.frmMon_Bank_4).GetField(name, flags).GetValue(confirm), Array).Cast(Of Object).
                                               Select(Function(r) CStr(r.GetType().GetMethod("ToWriteData").Invoke(r, Nothing))).ToArray()
        ' Only the first two data records, one per payee, are compared; End_Record is left out.
        Dim lines As String() = rec("Header_Record").Concat(rec("Data_Record").Take(2)).Concat(rec("Trailer_Record")).ToArray()
        confirm.Close()
        社福財務.My.MyProject.Forms.frmMon_Bank_1.Close()
        ' Zengin layout, 120 bytes a record in Shift_JIS: header, one record per payee, trailer of count and total.
        Assert.All(lines, Sub(l) Assert.Equal(120, Text.Encoding.GetEncoding("Shift_Jis").GetByteCount(l)))
        ' The header starts with record type 1, kind 21 and code class 0, followed by the
        ' ten-digit USER_CODE and then USER_NAME.
        Assert.StartsWith("12101234567890ｼﾔｶｲﾌｸｼﾎｳｼﾞﾝ", lines(0))
        ' Offset 54 follows the 1 + 2 + 1 + 10 + 40 characters before it. There come the transfer
        ' date 0425 and then BANK_CODE 0001.
        Assert.Equal("04250001", lines(0).Substring(54, 8))
        ' The first data record carries bank 0001 and branch 001 with their padded names, then
        ' account kind 1, account 1234567, the padded kana name, and a 10-digit amount of 33,000 +
        ' 22,000 = 55,000.
        Assert.StartsWith("20001ﾐｽﾞﾎ           001ﾄｳｷﾖｳ              11234567ﾄｳｷﾖｳｼﾖｳｼﾞ                    0000055000", lines(1))
        ' 大阪工業's bank code 2 comes out as 0005 with that bank's kana name from 銀行マスタ, and the
        ' amount is its single 110,000 payable.
        Assert.StartsWith("20005ﾐﾂﾋﾞｼﾕ-ｴﾌｼﾞｴｲ  001ﾎﾝﾃﾝ               17654321ｵｵｻｶｺｳｷﾞﾖｳ                    0000110000", lines(2))
        ' The trailer has type 8, a six-digit count of 2 and a twelve-digit total of 55,000 +
        ' 110,000 = 165,000.
        Assert.StartsWith("8000002000000165000", lines(3))
    End Sub

    <Fact>
    Public Sub WithTheFeeTakenOffEachPayeeIsSentItsOwnAmountLessItsFee()
        ' With BankCommitType 1, each payee's amount has its fee taken off: 55,000 − 660 = 54,340
        ' and 110,000 − 154 = 109,846.
        OpenData()
        社福財務.BankCommitType = 1
        ' 銀行振込's hidden 振込金額 (column 11) is the amount that 銀行振込確認 writes into each payee's record.
        Dim f As 社福財務.frmMon_Bank_1 = 社福財務.My.MyProject.Forms.frmMon_Bank_1
        f.Show()
        ' The grid's empty new row is skipped, leaving one value per payee.
        Dim sent As String = String.Join(" ", f.grdFurikomiList.Rows.Cast(Of DataGridViewRow).Where(Function(r) Not r.IsNewRow).Select(Function(r) CStr(r.Cells(11).Value)))
        f.Close()
        社福財務.BankCommitType = 0
        ' BankCommitType is put back to 0 before this comparison, so a failure cannot leave it at
        ' 1 for other tests.
        Assert.Equal("54340 109846", sent)
    End Sub

    <Fact>
    Public Sub PaymentStatementTotalsTheTransferPayables()
        OpenData()
        ' 月次支払明細表: 振込未払合計 = 振込登録商店 (55,000 + 110,000) + その他の未払 (none).
        Dim f As New 社福財務.frmMon_Bank_0
        f.Show()
        ' The total row is found by its label in column 1; column 2 holds the amount already
        ' formatted with separators.
        Dim total As DataGridViewRow = f.gridMeisai.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(1).Value) = "＜＜振込未払合計＞＞")
        Dim amount As String = CStr(total.Cells(2).Value)
        f.Close()
        Assert.Equal("165,000", amount)
    End Sub

    <Fact>
    Public Sub MonthCloseKeepsBalancesAndOpensNextMonth()
        OpenData()
        CloseMonth()
        ' After the close, April is marked done, a May row is opened and OperateMonth moves to 5.
        Assert.Equal("2026|4|True 2026|5|False", Query("SELECT Year, Month, 処理フラグ FROM M_月次締 ORDER BY ID"))
        Assert.Equal(5, 社福財務.OperateMonth)
        ' H_残高 keeps April's month totals taken from T_集計. Zero rows are filtered out, and the
        ' descending order puts 620100 first.
        Assert.Equal("620100|165000|0 90202|0|110000 90201|0|55000",
                     Query("SELECT 固定コード, 月借方合計, 月貸方合計 FROM H_残高 WHERE Year = 2026 AND Month = 4 AND (月借方合計 <> 0 OR 月貸方合計 <> 0) ORDER BY 固定コード DESC"))
    End Sub

    <Fact>
    Public Sub BuildDataWritesTheMonthsCsv()
        Dim work As String = OpenData()
        ' The month is closed first, so the export has a closed April to write.
        CloseMonth()
        Dim t As Timer = AnswerYes()
        Dim f As New 社福財務.frmMon_BuildData
        f.Show()
        ' txtCsvName takes the folder the files are written to.
        f.Controls.Find("txtCsvName", True)(0).Text = work
        CType(f.Controls.Find("comBuild", True)(0), Button).PerformClick()
        t.Stop()
        f.Close()
        ' One file of each kind, named by its type and the facility's ShisetuID.
        Assert.Equal({"Zi001.csv", "Zk001.csv", "Zm001.csv", "Zs001.csv", "Zt001.csv", "Zu001.csv", "Zy001.csv", "Zz001.csv"},
                     IO.Directory.GetFiles(work, "Z*.csv").Select(Function(p) IO.Path.GetFileName(p)).OrderBy(Function(n) n, StringComparer.Ordinal).ToArray())
        ' Zi001 starts with the facility's details from the seed, in Shift_JIS.
        Assert.StartsWith("1,見本会 本部,1,本部,,本部,1,", IO.File.ReadAllText(IO.Path.Combine(work, "Zi001.csv"), Text.Encoding.GetEncoding("Shift_Jis")))
        ' 月次残高: the closed month's balances, with 当月残 = 前月残 + (借方 - 貸方) × 処理区分, ahead of the computed rows.
        Dim zm As String() = IO.File.ReadAllLines(IO.Path.Combine(work, "Zm001.csv"), Text.Encoding.GetEncoding("Shift_Jis"))
        Assert.StartsWith("""固定コード"",""事業区分"",""前月残""", zm(0))
        ' For the payable, 55,000 = 0 + (0 − 55,000) × 処理区分 only when its 処理区分 is −1, so the
        ' credit comes out positive.
        Assert.Contains("90201,1,0,0,55000,55000,2026,4,0,0,0,0,55000,55000,55000,55000", zm)
        ' For the expense, 0 + (165,000 − 0) × 1 = 165,000.
        Assert.Contains("620100,1,0,165000,0,165000,2026,4,0,0,0,0,165000,165000,165000,165000", zm)
        ' Quotes are stripped from Zs001's first data line before looking for business 1, year
        ' 2026 and month 4 together.
        Assert.Contains("1,2026,4", IO.File.ReadAllLines(IO.Path.Combine(work, "Zs001.csv"))(1).Replace("""", ""))
    End Sub

    <Fact>
    Public Sub SearchShowsThePayeeAfterAnAccountWithout()
        OpenData()
        ' 東京商事 (2201) loses its payee; 大阪商事 (2202) keeps 大阪工業's account; 名古屋 (2200) heads the full list.
        社福財務.DB.Execute("DELETE FROM M_振込先 WHERE ID = 1")
        社福財務.DB.Execute("INSERT INTO M_科目 (ID, 固定コード, 科目コード, 科目名, 集計先コード, 使用, 事業区分) VALUES (30, 90203, 2200, '名古屋', 90200, -1, 1)")
        社福財務.DB.Execute("UPDATE M_科目 SET 科目名 = '大阪商事' WHERE 固定コード = 90202")
        ' frmEnt_Bank's default instance is used because the search fills that instance's grid,
        ' which is read afterwards.
        Dim bank As 社福財務.frmEnt_Bank = 社福財務.My.MyProject.Forms.frmEnt_Bank
        bank.Show()
        Dim f As New 社福財務.frmEnt_BankSearch
        f.Show()
        f.txtSearch.Text = "商事"
        ' Searching "商事" leaves only the two accounts whose names contain it. 2201 no longer has a
        ' payee, so its payee and bank cells are empty.
        f.cmdExec.PerformClick()
        ' Cells 0, 2 and 6 are the account code, the payee and the bank name.
        Dim rows As String() = bank.grdBank.Rows.Cast(Of DataGridViewRow).Select(Function(r) CStr(r.Cells(0).Value) & "|" & CStr(r.Cells(2).Value) & "|" & CStr(r.Cells(6).Value)).ToArray()
        f.Close()
        bank.Close()
        Assert.Equal({"2201||", "2202|大阪工業|三菱ＵＦＪ銀行"}, rows)
    End Sub

    <Fact>
    Public Sub BankRenamedInBankMaster()
        Dim work As String = OpenData()
        社福財務.DB_Bank = New ADODB.Connection
        社福財務.DB_Bank.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & IO.Path.Combine(work, "銀行マスタ.mdb"))
        ' 銀行の編集 with 銀行番号 0009 (三井住友銀行), then 銀行名変更's 登録 with its question answered Yes.
        社福財務.My.MyProject.Forms.frmEnt_BankSub.txtBankNum.Text = "0009"
        ' The rename form works on the bank number set above in frmEnt_BankSub's default instance.
        Dim f As New 社福財務.frmEnt_Bank_Name
        f.Show()
        f.txtBankName.Text = "さくら銀行" : f.txtBankKana.Text = "ｻｸﾗ"
        ' The timer starts just before 登録, so its confirmation is answered Yes.
        Dim t As Timer = AnswerYes()
        f.btnOk.PerformClick()
        t.Stop()
        f.Close()
        社福財務.My.MyProject.Forms.frmEnt_BankSub.Dispose()
        社福財務.DB_Bank.Close()
        ' A fresh connection, opened after DB_Bank is closed, reads what the rename wrote to the
        ' file.
        Dim bank As New ADODB.Connection
        bank.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & IO.Path.Combine(work, "銀行マスタ.mdb"))
        ' Only 0009 takes the new name and kana; the other banks stay as seeded, in 銀行ID order.
        Assert.Equal("0001|みずほ銀行|ﾐｽﾞﾎ 0005|三菱ＵＦＪ銀行|ﾐﾂﾋﾞｼﾕ-ｴﾌｼﾞｴｲ 0009|さくら銀行|ｻｸﾗ 9900|ゆうちょ銀行|ﾕｳﾁﾖ",
                     Query("SELECT 銀行番号, 銀行名, 銀行ﾌﾘｶﾞﾅ FROM T_銀行マスタ ORDER BY 銀行ID", bank))
        bank.Close()
    End Sub

End Class
