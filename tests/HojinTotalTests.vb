' 006 法人集計 on a hojin.mdb made from its shipped data folder (006_HojinTotal/data) the way Data.targets makes it.
Public Class HojinTotalTests

    Private Shared Function Sqlite(ByVal mdb As String, ByVal args As String) As String
        ' Every call gets -bail and the database path put in front, so callers pass only the
        ' dot-commands or the quoted SQL.
        Dim p As Process = Process.Start(New ProcessStartInfo("sqlite3", "-bail """ & mdb & """ " & args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim output As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        ' A non-zero exit fails the test at once, so a broken schema or seed script is not
        ' mistaken for a difference in the results.
        Assert.Equal(0, p.ExitCode)
        ' Drops CR and trims, so that a single value or a .schema dump can be compared as a plain
        ' string, e.g. "3".
        Return output.Replace(vbCr, "").Trim()
    End Function

    ' Makes the file and opens it as 006's one connection (ModuleApplication.DB).
    Friend Shared Function OpenShippedDatabase() As String
        Dim dir As String = IO.Path.GetDirectoryName(GetType(HojinTotalTests).Assembly.Location)
        Do Until IO.Directory.Exists(IO.Path.Combine(dir, "006_HojinTotal", "data"))
            dir = IO.Path.GetDirectoryName(dir)
        Loop
        Dim data As String = IO.Path.Combine(dir, "006_HojinTotal", "data")
        ' A GUID in the name gives each test its own file, and the path is returned so it can be
        ' queried with sqlite3 after the connection is closed.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "hojin_" & Guid.NewGuid().ToString("N") & ".mdb")
        ' Unlike the report tests, this one loads seed.sql as well, which is why M_就労分類 already
        ' holds rows.
        Sqlite(file, """.read '" & data & "/schema.sql'"" "".read '" & data & "/seed.sql'""")
        HojinTotal.ModuleApplication.DB = New ADODB.Connection
        HojinTotal.ModuleApplication.DB.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & file)
        Return file
    End Function

    <Fact>
    Public Sub DbUpdateFindsTheShippedSchemaCurrent()
        Dim file As String = OpenShippedDatabase()
        Dim before As String = Sqlite(file, ".schema")
        ' Run on the shipped schema, DB_Update has to leave the .schema text unchanged and keep
        ' the three seeded work categories.
        HojinTotal.ModuleDB_Update.DB_Update()
        HojinTotal.ModuleApplication.DB.Close()
        Assert.Equal(before, Sqlite(file, ".schema"))
        Assert.Equal("3", Sqlite(file, """SELECT COUNT(*) FROM M_就労分類;"""))
    End Sub

    <Fact>
    Public Sub GroupColumnsSavedByTheMasterReadBackForReports()
        Dim file As String = OpenShippedDatabase()
        Using f As New HojinTotal.frmMas_Group2
            Dim t As Type = GetType(HojinTotal.frmMas_Group2)
            Dim flags As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic
            ' EditCodeType is set by reflection before AddMGroup is called, because the group rows
            ' are saved under the kind that this field holds.
            t.GetField("EditCodeType", flags).SetValue(f, 1)
            Dim addMGroup As Reflection.MethodInfo = t.GetMethod("AddMGroup", flags)
            ' Column 1: facility 1's divisions 1 and 2; column 2: facility 2's division 1.
            addMGroup.Invoke(f, New Object() {1, 1, 0})
            ' Each call passes the facility, the division and the zero-based column; the existing
            ' comment gives their meaning.
            addMGroup.Invoke(f, New Object() {1, 2, 0})
            addMGroup.Invoke(f, New Object() {2, 1, 1})
        End Using
        ' GetAllGroupData(1) joins every saved division as a zero-padded facility-division pair,
        ' in the order facility 1 division 1, facility 1 division 2, facility 2 division 1.
        Dim data As String = HojinTotal.ModuleReport.GetAllGroupData(1)
        Assert.Equal("001001,001002,002001", data)
        Dim info() As HojinTotal.ModuleReport.SISETU_KEIRI_CODE = Nothing
        ' getSisetuInformation fills the ByRef array by parsing that text back, and each pair has
        ' to come out unchanged.
        Assert.True(HojinTotal.ModuleReport.getSisetuInformation(data, info))
        Assert.Equal({"1-1", "1-2", "2-1"}, info.Select(Function(i) i.SisetuCode & "-" & i.keiriCode).ToArray())
        HojinTotal.ModuleApplication.DB.Close()
    End Sub

    <Fact>
    Public Sub RenamingAStoredWorkCategoryRewritesItsRow()
        Dim file As String = OpenShippedDatabase()
        Using f As New HojinTotal.frmMas_GroupSyurouEdit
            f.Show()
            Dim grid As DataGridView = f.Controls.Find("DataGridViewList", True)(0)
            ' Category 2 (row 1), which no group uses yet, gets a new short name and the row is left.
            grid.CurrentCell = grid.Rows(1).Cells(1)
            grid.EndEdit()
            grid.Rows(1).Cells(1).Value = "継続Ａ型"
            ' RowValidated is called directly with row 1, standing for the user leaving the row,
            ' and that is where the form writes the row back.
            GetType(HojinTotal.frmMas_GroupSyurouEdit).GetMethod("DataGridViewList_RowValidated", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, New Object() {grid, New DataGridViewCellEventArgs(1, 1)})
        End Using
        HojinTotal.ModuleApplication.DB.Close()
        ' Only the short name changes; the ID and the full name of category 2 stay as seeded.
        Assert.Equal("2|就労継続支援Ａ型|継続Ａ型", Sqlite(file, """SELECT 就労分類ID, 就労分類名称, 就労分類短縮 FROM M_就労分類 WHERE 就労分類ID = 2;"""))
    End Sub

    <Fact>
    Public Sub AStartDayPastTheMonthsEndIsRefusedOnSave()
        Dim file As String = OpenShippedDatabase()
        HojinTotal.ModuleApplication.DB.Execute("INSERT INTO M_基本情報 (Code, 期首日) VALUES (1, #2000/04/01#)")
        ' A balance row for 2026/4 exists before the form opens, so the check runs on a database
        ' that already holds data.
        HojinTotal.ModuleApplication.DB.Execute("INSERT INTO M_残高 (施設Code, Year, Month) VALUES (1, 2026, 4)")
        Using f As New HojinTotal.frmMas_Basic
            f.Show()
            f.TextBoxNumber.Text = "1234567890123"
            f.txtStartMonth.Text = "4"
            ' April has 30 days, so day 31 is past the month's end.
            f.txtStartDay.Text = "31"
            ' 登録, then the message about the start day.
            Dim t As New Timer With {.Interval = 100}
            ' Every 100 ms any modal form is given OK, so PerformClick below returns once the
            ' dialogs it raises have been closed.
            AddHandler t.Tick, Sub()
                                   For Each o As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If o.Modal Then o.DialogResult = DialogResult.OK
                                   Next
                               End Sub
            t.Start()
            f.comEntery.PerformClick()
            t.Stop()
        End Using
        HojinTotal.ModuleApplication.DB.Close()
        ' 期首日 is still the inserted date and 法人番号 is still empty (the trailing '|'), so the
        ' refused save wrote nothing at all.
        Assert.Equal("2000-04-01 00:00:00|", Sqlite(file, """SELECT 期首日, 法人番号 FROM M_基本情報;"""))
    End Sub

    <Fact>
    Public Sub ClosingAfterAnImportCompactsTheFileInPlace()
        Dim file As String = OpenShippedDatabase()
        HojinTotal.ModuleApplication.DB.Execute("INSERT INTO M_基本情報 (Code, 法人名) VALUES (1, 'テスト会')")
        HojinTotal.ModuleApplication.DB.Close()
        ' DataInputCount is set to 1 so that CompactDB takes its compacting path; it is put back
        ' to 0 in Finally because the field is shared with every other test.
        HojinTotal.ModuleApplication.DataInputCount = 1
        Try
            ' An empty string back from CompactDB means success; the closing query then proves the
            ' file at the same path still holds the row.
            Assert.Equal("", HojinTotal.MDIFormMain.CompactDB(IO.Path.GetTempPath(), file))
        Finally
            HojinTotal.ModuleApplication.DataInputCount = 0
        End Try
        Assert.Equal("テスト会", Sqlite(file, """SELECT 法人名 FROM M_基本情報;"""))
    End Sub

End Class
