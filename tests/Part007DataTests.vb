' 007's shipped data folder (007_part/data): the main file made from its schema the way Data.targets makes it,
' then brought up to date by 007's own ModuleDatabase.DB_Update.
Public Class Part007DataTests

    ''' <summary>
    ''' Finds 007_part/data by walking up from the test assembly's folder, then builds a new temp
    ''' file from the schema and seed in one sqlite3 run. Because of -bail, any failing statement
    ''' gives a non-zero exit code, which the assertion catches.
    ''' </summary>
    Private Shared Function MakeDatabase() As ADODB.Connection
        Dim dir As String = IO.Path.GetDirectoryName(GetType(Part007DataTests).Assembly.Location)
        Do Until IO.Directory.Exists(IO.Path.Combine(dir, "007_part", "data"))
            dir = IO.Path.GetDirectoryName(dir)
        Loop
        Dim data As String = IO.Path.Combine(dir, "007_part", "data")
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "kaikei_" & Guid.NewGuid().ToString("N") & ".mdb")
        Dim p As Process = Process.Start(New ProcessStartInfo("sqlite3", String.Format("-bail ""{0}"" "".read '{1}/schema_kaikei.sql'"" "".read '{1}/seed_kaikei.sql'""", file, data)) With {.UseShellExecute = False})
        p.WaitForExit()
        Assert.Equal(0, p.ExitCode)
        Dim db As New ADODB.Connection
        db.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & file)
        Return db
    End Function

    Private Shared Function VersionRow(db As ADODB.Connection) As ADODB.Recordset
        Dim rs As New ADODB.Recordset
        rs.Open("SELECT * FROM バージョン WHERE ID = 1", db, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Return rs
    End Function

    ''' <summary>
    ''' Lists every table.column in catalog order as one string, so any table or column that is
    ''' added, dropped or renamed changes the result.
    ''' </summary>
    Private Shared Function Schema(db As ADODB.Connection) As String
        Dim cat As New ADOX.Catalog With {.ActiveConnection = db}
        Dim names As New List(Of String)
        For Each t As ADOX.Table In cat.Tables
            For Each c As ADOX.Column In t.Columns
                names.Add(t.Name & "." & c.Name)
            Next
        Next
        Return String.Join(",", names)
    End Function

    <Fact>
    Public Sub ShippedDatabaseIsAtVersion15SoDbUpdateRunsNoStep()
        Dim db As ADODB.Connection = MakeDatabase()
        社福財務.ModuleDatabase.DB_Update(db)
        Dim row As ADODB.Recordset = VersionRow(db)
        ' The version stays at 15 and 更新日時 keeps its seeded date, so DB_Update changed nothing.
        Assert.Equal(15, CInt(row.Fields("バージョン番号").Value))
        Assert.Equal(#4/1/2026#, CDate(row.Fields("更新日時").Value))
    End Sub

    <Fact>
    Public Sub EveryMigrationFindsItsTablesAndColumnsAlreadyShipped()
        Dim db As ADODB.Connection = MakeDatabase()
        Dim before As String = Schema(db)
        ' With the version at 0, DB_Update runs every step from the first. The unchanged schema
        ' shows that each step found its table or column already there.
        db.Execute("UPDATE バージョン SET バージョン番号 = 0 WHERE ID = 1")
        社福財務.ModuleDatabase.DB_Update(db)
        Assert.Equal(15, CInt(VersionRow(db).Fields("バージョン番号").Value))
        Assert.Equal(before, Schema(db))
    End Sub

    <Fact>
    Public Sub UpdateFromVersion10FillsTheNewTotalColumnWithZero()
        Dim db As ADODB.Connection = MakeDatabase()
        ' The row goes in before the column is dropped, so the version 10 step that re-adds
        ' 課税収入_116 must fill a row that already exists.
        db.Execute("INSERT INTO T_集計 (ID, Year, Month, 事業区分, 固定コード, 借方計, 貸方計) VALUES (1, 2026, 4, 1, 310100, 0, 55000)")
        db.Execute("ALTER TABLE T_集計 DROP COLUMN 課税収入_116")
        db.Execute("UPDATE バージョン SET バージョン番号 = 10 WHERE ID = 1")
        社福財務.ModuleDatabase.DB_Update(db)
        Dim rs As New ADODB.Recordset
        rs.Open("SELECT 課税収入_116 FROM T_集計 WHERE ID = 1", db, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        ' The new value is the Decimal 0, not Null.
        Assert.Equal(Of Object)(0D, rs.Fields(0).Value)
    End Sub

    <Fact>
    Public Sub CurrentBalanceIsStoredBalancePlusThisMonthSignedBy処理区分()
        Dim db As ADODB.Connection = MakeDatabase()
        db.Execute("UPDATE M_科目金額 SET 残高 = 1000 WHERE 固定コード = 10111")
        db.Execute("UPDATE M_科目金額 SET 残高 = 3000 WHERE 固定コード = 90200")
        db.Execute("INSERT INTO T_集計 (ID, Year, Month, 事業区分, 固定コード, 借方計, 貸方計) VALUES (1, 2026, 4, 1, 10111, 500, 200)")
        db.Execute("INSERT INTO T_集計 (ID, Year, Month, 事業区分, 固定コード, 借方計, 貸方計) VALUES (2, 2026, 4, 1, 90200, 100, 800)")
        社福財務.ModuleZaimu.DB = db
        ' With ModuleZaimu.DB on this file, 10111 adds the month as debit minus credit: 1,000 +
        ' (500 − 200) = 1,300.
        Assert.Equal(1300D, 社福財務.ModuleZaimu.PubGetZandaka(10111, 1))
        ' 90200's sign is reversed: 3,000 + (100 − 800) × −1 = 3,700.
        Assert.Equal(3700D, 社福財務.ModuleZaimu.PubGetZandaka(90200, 1))
    End Sub

End Class
