' 005 科目生成: runs through Form1's own 実行 button on a copy of 007's shipped database.
Public Class Part005Tests

    Private Shared Function Sqlite(ByVal mdb As String, ByVal sql As String) As String
        ' The SQL is wrapped in double quotes on the command line, so statements passed in use
        ' only single quotes inside.
        Dim p As Process = Process.Start(New ProcessStartInfo("sqlite3", "-bail """ & mdb & """ """ & sql & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim output As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return output.Trim()
    End Function

    <Fact>
    Public Sub GenerationLeavesOneCopyPerUnitAndKeepsBalanceAndSubAccount()
        ' Three folders up from the base directory is where 007_part/data sits next to the test
        ' project's build output.
        Dim data As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../007_part/data"))
        Dim work As String = IO.Path.Combine(IO.Path.GetTempPath(), "kamoku_" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(work)
        IO.File.Copy(IO.Path.Combine(data, "会計基準_Data/KamokuData.txt"), IO.Path.Combine(work, "KamokuData.txt"))
        Dim mdb As String = IO.Path.Combine(work, "DB_KAIKEI.MDB")
        Sqlite(mdb, ".read '" & data & "/schema_kaikei.sql'")
        Sqlite(mdb, ".read '" & data & "/seed_kaikei.sql'")
        ' A second service category; in the first, a balance on 現金 and a bank sub-account of 普通預金 set before the run.
        Sqlite(mdb, "INSERT INTO M_施設経理区分 (Code, 区分名, 経理区分, テーブル追加済み) VALUES (2, '第二', 1, 0);" & _
                    "INSERT INTO M_科目 (ID, 固定コード, 科目名, 経理区分, 事業区分, 集計先コード) VALUES (100, 10132, 'A銀行', 1, 1, 10131);" & _
                    "UPDATE M_科目金額 SET 期首残高 = 12345, 予算額1 = 500 WHERE 固定コード = 10111 AND 事業区分 = 1;")
        Dim appPath As String = GetSetting("netZaimu", "FILES", "APP_PATH", "")
        ' The run reads APP_PATH from the registry, so it is pointed at the work folder here and
        ' put back, or removed if it was unset, in Finally.
        SaveSetting("netZaimu", "FILES", "APP_PATH", work)
        Try
            Using f As New proReNew_Kamoku.Form1
                f.Show()
                f.Controls.Find("txtDataPath", True)(0).Text = mdb
                f.LabelKamokuData.Text = work
                ' Answers every question and closes every message the run shows.
                Dim t As New Timer With {.Interval = 100}
                AddHandler t.Tick, Sub()
                                       For Each o As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                           ' Every visible form other than Form1 is given Yes,
                                           ' which both answers confirmations and closes plain
                                           ' messages.
                                           If o IsNot f AndAlso o.Visible Then o.DialogResult = DialogResult.Yes
                                       Next
                                   End Sub
                t.Start()
                CType(f.Controls.Find("comStart", True)(0), Button).PerformClick()
                t.Stop()
            End Using
        Finally
            If appPath = "" Then DeleteSetting("netZaimu", "FILES", "APP_PATH") Else SaveSetting("netZaimu", "FILES", "APP_PATH", appPath)
        End Try

        ' csv is the data file's line count minus its header line; for N account lines, division 1
        ' expects N + 1 accounts (the added A銀行) and division 2 expects N.
        Dim csv As Integer = IO.File.ReadAllLines(IO.Path.Combine(work, "KamokuData.txt")).Length - 1
        ' COUNT equal to COUNT(DISTINCT 固定コード) in each division shows that no account was created
        ' twice.
        Assert.Equal("1|" & csv + 1 & "|" & csv + 1 & vbLf & "2|" & csv & "|" & csv, _
                     Sqlite(mdb, "SELECT 事業区分, COUNT(*), COUNT(DISTINCT 固定コード) FROM M_科目 GROUP BY 事業区分;").Replace(vbCr, ""))
        Assert.Equal(csv.ToString, Sqlite(mdb, "SELECT COUNT(*) FROM M_科目金額 WHERE 事業区分 = 2;"))
        Assert.Equal("0|諸口", Sqlite(mdb, "SELECT 科目コード, 科目名 FROM M_科目 WHERE 固定コード = 999999 AND 事業区分 = 1;"))
        ' The 12345 opening balance and the 500 budget set before the run must come through the
        ' generation unchanged.
        Assert.Equal("12345|500", Sqlite(mdb, "SELECT 期首残高, 予算額1 FROM M_科目金額 WHERE 固定コード = 10111 AND 事業区分 = 1;"))
        ' The parent 10131 must end up with a non-zero 親レコード, which shows the bank sub-account
        ' under it was kept.
        Assert.Equal("A銀行|1", Sqlite(mdb, "SELECT s.科目名, p.親レコード <> 0 FROM M_科目 s, M_科目 p WHERE s.固定コード = 10132 AND p.固定コード = 10131 AND p.事業区分 = 1;"))
        Assert.True(IO.File.Exists(IO.Path.Combine(work, "会計基準_Data/KamokuData.txt")))
        IO.Directory.Delete(work, True)
    End Sub

    <Fact>
    Public Sub MonthCloseWithoutAProgressBarKeepsTheTaxCategoriesInTheHistory()
        ' 005's month close on 現金, whose April totals in T_集計 hold 200 of 課税売上_11.
        Part007JudgmentTests.NewData()
        社福財務.DB.Execute("INSERT INTO T_集計 (ID, Year, Month, 事業区分, 固定コード, 借方計, 貸方計, 課税売上_11) VALUES (1, 2026, 4, 1, 10111, 300, 100, 200)")
        proReNew_Kamoku.ModuleZandaka.SetZandaka(2026, 4, 1)
        ' The 200 of 課税売上_11 must appear both in M_科目金額 and in the H_残高 history row for the same
        ' account and division.
        Assert.Equal("200|200", Part007JudgmentTests.Rows("SELECT m.課税売上_11, h.課税売上_11 FROM M_科目金額 m, H_残高 h WHERE m.固定コード = 10111 AND m.事業区分 = 1 AND h.固定コード = 10111 AND h.事業区分 = 1"))
    End Sub

    <Fact>
    Public Sub KamokuFileComparedWithTheLastImport()
        Dim work As String = Part007Tests.NewDataFolder()
        Dim file As String = IO.Path.Combine(work, "KamokuData.txt")
        IO.File.Copy(IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../007_part/data/会計基準_Data/KamokuData.txt")), file)
        ' The timestamp carries 500 ms, so the comparison has to hold with a fractional second in
        ' the stored date.
        IO.File.SetLastWriteTime(file, New Date(2026, 5, 10, 9, 30, 15, 500))
        社福財務.DB = New ADODB.Connection
        社福財務.DB.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & IO.Path.Combine(work, "DB_KAIKEI.MDB"))
        Try
            ' SetKamokuData records this file as the last import; CompareKamokuDate then compares
            ' the file's time with that record.
            Assert.True(proReNew_Kamoku.ModuleKamokuBase.SetKamokuData(file))
            Dim kd As proReNew_Kamoku.ModuleKamokuBase.stKamokuDate
            ' The same file again is the same, and a file from the day before at a later hour is older.
            Assert.Equal(0, proReNew_Kamoku.ModuleKamokuBase.CompareKamokuDate(file, kd))
            IO.File.SetLastWriteTime(file, New Date(2026, 5, 9, 10, 0, 0))
            ' 9 May 10:00 is a later hour but an earlier day than 10 May 9:30, and it still counts
            ' as older (-1), so the date is compared before the time.
            Assert.Equal(-1, proReNew_Kamoku.ModuleKamokuBase.CompareKamokuDate(file, kd))
        Finally
            社福財務.DB.Close()
        End Try
        IO.Directory.Delete(work, True)
    End Sub

    <Fact>
    Public Sub WithoutDataFolderSettingTheDatabaseIsBesideTheProgram()
        Dim folder As String = GetSetting("netZaimu", "FILES", "DATA_FOLDER", "")
        ' DATA_FOLDER is removed for the test and restored in Finally only if it had a value, so a
        ' machine without it stays without it.
        If folder <> "" Then DeleteSetting("netZaimu", "FILES", "DATA_FOLDER")
        Try
            Using f As New proReNew_Kamoku.Form1
                f.Show()
                ' With no setting, the path is the executable's folder joined with a backslash and
                ' DB_KAIKEI.MDB.
                Assert.Equal(IO.Path.GetDirectoryName(Application.ExecutablePath) & "\DB_KAIKEI.MDB", f.Controls.Find("txtDataPath", True)(0).Text)
            End Using
        Finally
            If folder <> "" Then SaveSetting("netZaimu", "FILES", "DATA_FOLDER", folder)
        End Try
    End Sub

End Class
