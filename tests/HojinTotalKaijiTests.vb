' 006 財務開示データ出力 (frmKaijiSave → SysKaiji.ClassMain) on two facilities imported by ModuleDataInput (as in
' HojinTotalReportTests), with one 開示拠点 group over both and one 内部取引 group; the written file is read back.
Public Class HojinTotalKaijiTests

    ''' <summary>
    ''' Reads all of standard output before WaitForExit, because a child that fills the pipe would
    ''' otherwise block and the wait would never return; the exit code is not looked at, so a
    ''' failing script only shows up as missing data later.
    ''' </summary>
    Private Shared Function Sqlite(ByVal args As String) As String
        Dim p As Process = Process.Start(New ProcessStartInfo("sqlite3", args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim output As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return output
    End Function

    ' Facility code with 事業未収金 250000, 介護保険事業収入 600000 (times scale) in 2026/4 and its budget.
    Private Shared Function Save(ByVal serial As SysKaiji.ClassZaimuKaiji.enumCsvSerial, ByVal row As Integer) As String()
        Dim root As String = IO.Path.GetDirectoryName(GetType(HojinTotalKaijiTests).Assembly.Location)
        ' Walks up from the test assembly's folder, one parent at a time, until a folder is found
        ' that holds 006_HojinTotal/data; the 007_part and 006 data paths below are both built
        ' from that root.
        Do Until IO.Directory.Exists(IO.Path.Combine(root, "006_HojinTotal", "data"))
            root = IO.Path.GetDirectoryName(root)
        Loop
        ' Each call gets its own GUID-named folder, so the three tests in this class never share a
        ' database or an output file.
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(tmp)
        Dim d007 As String = IO.Path.Combine(root, "007_part", "data")
        ' Builds 007's accounting database only so that its account master can be exported below;
        ' -bail stops sqlite3 at the first failing statement.
        Sqlite("-bail """ & tmp & "/k.mdb"" "".read '" & d007 & "/schema_kaikei.sql'"" "".read '" & d007 & "/seed_kaikei.sql'""")
        ' sqlite3 -csv prints no header row by default, so the output is the account rows alone,
        ' in the fixed column order given here; the same text becomes every facility's ZK file.
        Dim zk As String = Sqlite("-csv """ & tmp & "/k.mdb"" ""SELECT ID,固定コード,科目コード,表示コード,科目名,印刷科目名,種別,経理区分,事業区分,印刷科目,処理区分,集計先コード,収支集計先コード,事業集計先コード,分類コード,使用,改ページ,税率,レベル,月次貸借対照_集計先,月次収支_集計先,月次事業_集計先,基準科目,消費税区分,本則消費税区分,簡易消費税区分,就労フラグ1,就労フラグ2 FROM M_科目 ORDER BY ID""")
        Dim sjis As Text.Encoding = Text.Encoding.GetEncoding("Shift_Jis")
        ' hojin.mdb gets 006's schema only, with no seed, so it holds nothing but what the imports
        ' and inserts below put in.
        Sqlite("-bail """ & tmp & "/hojin.mdb"" "".read '" & root & "/006_HojinTotal/data/schema.sql'""")
        HojinTotal.ModuleApplication.DB = New ADODB.Connection
        HojinTotal.ModuleApplication.DB.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & tmp & "/hojin.mdb")
        For code As Integer = 1 To 2
            ' n keeps a {0} slot for the file letter, so for facility 2 it yields tmp/ZI002.CSV,
            ' tmp/ZK002.CSV, tmp/ZM002.CSV and tmp/ZY002.CSV.
            Dim n As String = tmp & "/Z{0}" & code.ToString("000") & ".CSV"
            IO.File.WriteAllText(String.Format(n, "I"), code & ",園" & code & ",1,本部,園" & code & ",本部,1,0,0" & vbCrLf, sjis)
            IO.File.WriteAllText(String.Format(n, "K"), zk, sjis)
            ' Facility 2 gets 500000 on account 10300 and 1200000 on 310100 for 2026/4; facility 1
            ' gets half of each.
            IO.File.WriteAllText(String.Format(n, "M"), """固定コード""" & vbCrLf & String.Format("10300,1,0,{0},0,{0},2026,4,0,0,0,0,{0},{0},{0},{0}" & vbCrLf & "310100,1,0,{1},0,{1},2026,4,0,0,0,0,{1},{1},{1},{1}", 250000 * code, 600000 * code) & vbCrLf, sjis)
            ' The budget on 310100 is 700000 times the facility code, so the two facilities
            ' together budget 2100000.
            IO.File.WriteAllText(String.Format(n, "Y"), String.Format("310100,1,{0},0,0,0,0,{0},{0},{0},{0}", 700000 * code) & vbCrLf, sjis)
            ' Imports both facilities, one after the other, into the shared connection before any
            ' group rows exist.
            For Each CsvFile As String In HojinTotal.ModuleDataInput.CsvFiles
                HojinTotal.ModuleDataInput.AddCSV(tmp & "/" & CsvFile & code.ToString("000") & ".csv")
            Next
        Next
        ' Facility 2 sold 40000 of its 介護保険事業収入 to facility 1's other 拠点 (拠点区分間, 内部取引_98).
        HojinTotal.ModuleApplication.DB.Execute("UPDATE M_残高 SET 内部取引_98 = 40000 WHERE 施設Code = 2 AND 固定コード = 310100")
        ' The 法人番号 inserted here comes back as the second field of the output file's first line in
        ' every test below.
        HojinTotal.ModuleApplication.DB.Execute("INSERT INTO M_基本情報 (Code, 法人名, 法人番号) VALUES (1, '福祉会', '1234567890123')")
        ' Group data holds three-digit facility and division codes, so '001001' is facility 1,
        ' division 1; the 種別 1 rows are the 拠点 groups, the 種別 2 rows the 内部取引 side, and the value
        ' in グループ名_2 is the code that ends up in the fund file's rows.
        HojinTotal.ModuleApplication.DB.Execute("INSERT INTO K_開示拠点 (Code, 用紙サイズ, グループ名, グループデータ, 種別, 表示順番, グループ名_2, 分類) VALUES " &
            "(-1, 0, '本部拠点', '', 1, 0, '', 1), (1, 0, '園1', '001001', 1, 1, '01030201', 0), (2, 0, '園2', '002001', 1, 2, '02120201', 0), " &
            "(-2, 0, '内部取引', '', 2, 0, '', 4), (3, 0, '社会福祉事業', '001001,002001', 2, 1, '', 0)")
        Dim file As String = tmp & "/out.txt"
        Using f As New HojinTotal.frmKaijiSave
            f.Show()
            Dim combo As ComboBox = CType(f.Controls.Find("ComboBoxKaijiBunrui", True)(0), ComboBox)
            combo.SelectedIndex = row
            ' Setting SelectedIndex in code does not raise SelectionChangeCommitted, so the
            ' protected OnSelectionChangeCommitted is called through reflection, letting the form
            ' reload its group list for the chosen row.
            combo.GetType().GetMethod("OnSelectionChangeCommitted", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(combo, {EventArgs.Empty})
            ' Ticks the first listed group, so that one group is marked for output.
            CType(f.Controls.Find("GroupGrid", True)(0), DataGridView).Rows(0).Cells(0).Value = True
            f.SaveKaijiData(serial, file)
        End Using
        HojinTotal.ModuleApplication.DB.Close()
        ' Strips CR and splits on LF; a trailing line break leaves an empty last element, which
        ' the assertions ignore.
        Return IO.File.ReadAllText(file, sjis).Replace(vbCr, "").Split(ChrW(10))
    End Function

    ' Before any データ取込 M_残高 is empty: the form still opens.
    <Fact>
    Public Sub FormOpensBeforeAnyBalanceIsImported()
        ' The shipped seed is used with no import at all, so the form has to open on an empty
        ' M_残高.
        HojinTotalTests.OpenShippedDatabase()
        HojinTotal.ModuleApplication.DB.Execute("INSERT INTO M_基本情報 (Code, 法人名, 法人番号) VALUES (1, '福祉会', '1234567890123')")
        Using f As New HojinTotal.frmKaijiSave
            f.Show()
            Assert.True(f.Visible)
        End Using
        HojinTotal.ModuleApplication.DB.Close()
    End Sub

    <Fact>
    Public Sub BalanceSheetFileHasHeaderAndTheGroupsBalances()
        Dim lines As String() = Save(SysKaiji.ClassZaimuKaiji.enumCsvSerial.BS_ID, 0)
        Assert.Equal("IF0001-03" & vbTab & "1234567890123", lines(0))
        ' 事業未収金 is 250000 for facility 1 plus 500000 for facility 2, which gives the 750000 on the
        ' 本部拠点 row.
        Assert.Contains(lines, Function(l) l.StartsWith("本部拠点" & vbTab & "0" & vbTab) AndAlso l.Contains("事業未収金") AndAlso l.EndsWith(vbTab & "750000"))
    End Sub

    <Fact>
    Public Sub FundFileHasOneRowPerFacilityAndTheBudget()
        Dim lines As String() = Save(SysKaiji.ClassZaimuKaiji.enumCsvSerial.CS_ID, 0)
        Assert.Equal("IF0001-01" & vbTab & "1234567890123", lines(0))
        ' Each facility row carries the code from its group's グループ名_2 and its own actual amount
        ' (600000 × code).
        Assert.Contains(lines, Function(l) l.EndsWith("居宅介護料収入" & vbTab & vbTab & vbTab & "01030201" & vbTab & "園1" & vbTab & "600000"))
        Assert.Contains(lines, Function(l) l.EndsWith("居宅介護料収入" & vbTab & vbTab & vbTab & "02120201" & vbTab & "園2" & vbTab & "1200000"))
        ' The 本部拠点 row of kind 2 uses code 99999999 and no name, and carries the two budgets
        ' added: 700000 + 1400000 = 2100000.
        Assert.Contains(lines, Function(l) l.StartsWith("本部拠点" & vbTab & "2" & vbTab) AndAlso l.EndsWith("居宅介護料収入" & vbTab & vbTab & vbTab & "99999999" & vbTab & vbTab & "2100000"))
    End Sub

    <Fact>
    Public Sub InternalTransactionFileCarriesTheBaseToBaseAmount()
        ' Row 3 of the category combo is the one tied to the 内部取引 group, and the 40000 set on
        ' facility 2's 310100 balance is the amount expected.
        Dim lines As String() = Save(SysKaiji.ClassZaimuKaiji.enumCsvSerial.CS_NAIBU_ID, 3)
        Assert.Equal("IF0001-04" & vbTab & "1234567890123", lines(0))
        Assert.Contains(lines, Function(l) l.StartsWith("0" & vbTab & "1" & vbTab) AndAlso l.EndsWith("介護保険事業収入" & vbTab & "居宅介護料収入" & vbTab & "40000"))
    End Sub

End Class
