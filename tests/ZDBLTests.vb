' 001 ZDBL's helpers on a database made here with Jet SQL through the ADODB stand-in.
Public Class ZDBLTests

    ''' <summary>
    ''' xUnit makes a new class instance for each test, so each test gets its own temp folder.
    ''' </summary>
    Private ReadOnly work As String = IO.Path.Combine(IO.Path.GetTempPath(), "zdbl_" & Guid.NewGuid().ToString("N"))

    Private Function NewDb() As ADODB.Connection
        IO.Directory.CreateDirectory(work)
        Dim file As String = IO.Path.Combine(work, "DB_KAIKEI.MDB")
        ' An empty file is written and opened, so the tables come only from the SQL below.
        IO.File.WriteAllBytes(file, New Byte() {})
        Dim db As New ADODB.Connection
        db.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & file)
        ' The four column types, LONG, TEXT, MONEY and YESNO, let the compact test check that each
        ' survives.
        db.Execute("CREATE TABLE M_科目 (固定コード LONG, 科目名 TEXT(50), 金額 MONEY, 使用 YESNO)")
        db.Execute("INSERT INTO M_科目 VALUES (1, '現金', 1500, True)")
        db.Execute("INSERT INTO M_科目 VALUES (2, '預金', 2000.5, False)")
        Return db
    End Function

    <Fact>
    Public Sub TableExistAndFieldExist()
        Dim db = NewDb()
        Assert.True(ClassMdbUtils.TableExist(db, "M_科目"))
        Assert.False(ClassMdbUtils.TableExist(db, "M_科目金額"))
        Assert.True(ClassMdbUtils.FieldExist(db, "M_科目", "科目名"))
        Assert.False(ClassMdbUtils.FieldExist(db, "M_科目", "集計先コード"))
        Assert.False(ClassMdbUtils.FieldExist(db, "M_科目金額", "科目名"))
        db.Close()
    End Sub

    <Fact>
    Public Sub RenameTableAndRenameFieldAreSeenAfterwards()
        Dim db = NewDb()
        ClassMdbUtils.RenameTable(db, "M_科目", "M_科目_旧")
        ClassMdbUtils.RenameField(db, "M_科目_旧", "科目名", "名称")
        Assert.False(ClassMdbUtils.TableExist(db, "M_科目"))
        Assert.True(ClassMdbUtils.FieldExist(db, "M_科目_旧", "名称"))
        Dim rs As New ADODB.Recordset
        rs.Open("SELECT 名称 FROM M_科目_旧 WHERE 固定コード = 2", db)
        Assert.Equal("預金", rs.Fields("名称").Value)
        rs.Close()
        db.Close()
    End Sub

    <Fact>
    Public Sub CompactDBLeavesTheDataWhole()
        Dim db = NewDb()
        ' An empty string means success; Temp\CompactDB.MDB is expected inside the given folder,
        ' and the connection is opened again before reading.
        Assert.Equal("", ClassMdbUtils.CompactDB(work, db))
        Assert.True(IO.File.Exists(IO.Path.Combine(work, "Temp", "CompactDB.MDB")))
        db.Open()
        Dim rs As New ADODB.Recordset
        rs.Open("SELECT * FROM M_科目 ORDER BY 固定コード", db)
        Assert.Equal(1, rs.Fields("固定コード").Value)
        ' MONEY values come back as Decimal, hence 1500D and 2000.5D.
        Assert.Equal(1500D, rs.Fields("金額").Value)
        Assert.Equal(True, rs.Fields("使用").Value)
        rs.MoveNext()
        Assert.Equal(2000.5D, rs.Fields("金額").Value)
        rs.MoveNext()
        ' Exactly two rows must remain after compacting.
        Assert.True(rs.EOF)
        rs.Close()
        db.Close()
    End Sub

    <Fact>
    Public Sub CompactToAnExistingFileReportsTheError()
        Dim db = NewDb()
        db.Close()
        Dim dest As String = IO.Path.Combine(work, "DB_NEXT_KAIKEI.MDB")
        IO.File.WriteAllText(dest, "older")
        ' When the target file already exists, the call must return a non-empty message and leave
        ' that file's content untouched.
        Assert.NotEqual("", ClassMdbUtils.CompactDB(IO.Path.Combine(work, "DB_KAIKEI.MDB"), db, dest, True))
        Assert.Equal("older", IO.File.ReadAllText(dest))
    End Sub

End Class
