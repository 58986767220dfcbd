' 007 各種登録: a service category (frmEnt_Keiri) and a payee (frmEnt_Bank) saved and read back through the
' forms' own handlers, on a data folder made from 007_part/data.
Public Class Part007RegistrationTests

    ''' <summary>
    ''' Builds a separate data folder for each call from the checked-in 007_part/data, then points
    ''' the program's shared globals at it and opens a connection to the accounting database, so
    ''' each test starts from the seed alone.
    ''' </summary>
    Private Shared Function OpenData() As String
        Dim data As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../007_part/data"))
        ' The random GUID name keeps each test's folder apart, so rows saved by one test are never
        ' seen by another.
        Dim work As String = IO.Path.Combine(IO.Path.GetTempPath(), "zaimu_" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(work)
        IO.File.Copy(IO.Path.Combine(data, "Zaimu.INI"), IO.Path.Combine(work, "Zaimu.INI"))
        ' Each inner array is {database file, schema script, seed script}, and the schema runs
        ' before the seed so the seed's inserts find their tables.
        For Each f As String() In {New String() {"DB_KAIKEI.MDB", "schema_kaikei.sql", "seed_kaikei.sql"}, New String() {"銀行マスタ.mdb", "schema_bank.sql", "seed_bank.sql"}}
            For Each sql As String In {f(1), f(2)}
                ' -bail makes sqlite3 stop at the first failing statement, and WaitForExit keeps
                ' the next script and the connection opened below from starting before this script
                ' has finished writing.
                Process.Start(New ProcessStartInfo("sqlite3", "-bail """ & IO.Path.Combine(work, f(0)) & """ "".read '" & data & "/" & sql & "'""") With {.UseShellExecute = False}).WaitForExit()
            Next
        Next
        社福財務.Data_Folder = work
        社福財務.mdbName = IO.Path.Combine(work, "DB_KAIKEI.MDB")
        社福財務.TempMdbName = IO.Path.Combine(work, "DB_NEXT_KAIKEI.MDB")
        社福財務.BankMasterPath = work
        社福財務.FirstDay = #4/1/2026# : 社福財務.FinalDay = #3/31/2027#
        社福財務.OperateYear = 2026 : 社福財務.OperateMonth = 4 : 社福財務.BusinessType = 1
        社福財務.DB = New ADODB.Connection
        社福財務.DB.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & 社福財務.mdbName)
        Return work
    End Function

    ''' <summary>
    ''' Controls.Find with True also searches nested containers; an unknown name makes the (0)
    ''' throw, and a control that is not a T makes CType throw.
    ''' </summary>
    Private Shared Function Ctl(Of T As Control)(f As Form, name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    <Fact>
    Public Sub ServiceCategoryIsSavedAndListedAgain()
        OpenData()
        Dim f As New 社福財務.frmEnt_Keiri
        f.Show()
        ' comAddNew is pressed first so the fields typed below describe a new category rather than
        ' the seeded one.
        Ctl(Of Button)(f, "comAddNew").PerformClick()
        Ctl(Of TextBox)(f, "txtKeiriName").Text = "デイサービス"
        Ctl(Of TextBox)(f, "txtTitleName").Text = "デイ"
        Ctl(Of TextBox)(f, "txtStartYear").Text = "2026"
        ' The save goes through the form's own handler, named comEntery as the form spells it.
        Ctl(Of Button)(f, "comEntery").PerformClick()
        f.Dispose()

        ' A second, fresh form shows that the row was read back from the database and not kept in
        ' the first form's memory.
        Dim g As New 社福財務.frmEnt_Keiri
        g.Show()
        Dim grid As DataGridView = Ctl(Of DataGridView)(g, "grdKeiri")
        ' Two rows means the seeded category plus the new one, which is expected in row 1 with ID
        ' 2; "使用しない" and "会計基準" were never typed, so the save or the load supplies them.
        Assert.Equal(2, grid.Rows.Count)
        Assert.Equal({"2", "デイサービス", "デイ", "使用しない", "会計基準"}, grid.Rows(1).Cells.Cast(Of DataGridViewCell).Select(Function(c) CStr(c.Value)).ToArray())
        g.Dispose()
        Dim rs As New ADODB.Recordset
        ' Saving category 2 is expected to add its own M_月次締 row, with Year 2026 and Month 4
        ' matching OperateYear and OperateMonth from OpenData.
        rs.Open("SELECT Year, Month, 処理フラグ FROM M_月次締 WHERE 事業区分 = 2", 社福財務.DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        ' Joining the three fields into one string lets a single assert show all of them on
        ' failure.
        Assert.Equal("2026/4/False", rs("Year").Value & "/" & rs("Month").Value & "/" & rs("処理フラグ").Value)
    End Sub

    <Fact>
    Public Sub CloseWithSaveStaysOpenUntilTheCategoryIsSaved()
        OpenData()
        Dim f As New 社福財務.frmEnt_Keiri
        f.Show()
        Ctl(Of Button)(f, "comAddNew").PerformClick()
        Ctl(Of TextBox)(f, "txtTitleName").Text = "デイ"
        ' Assigning Text from code leaves TextBox.Modified False, so it is set by hand to make the
        ' form see an edit, as typing would.
        Ctl(Of TextBox)(f, "txtTitleName").Modified = True
        ' Every box is answered Yes (OK): 登録をして終了 with no 区分名 is refused and keeps the form open.
        Part007JudgmentTests.Answered(Sub() Ctl(Of Button)(f, "comClose").PerformClick())
        Assert.False(f.IsDisposed)
        ' With the name and start year filled in, the same Yes answer now saves and closes the
        ' form.
        Ctl(Of TextBox)(f, "txtKeiriName").Text = "デイサービス"
        Ctl(Of TextBox)(f, "txtStartYear").Text = "2026"
        Part007JudgmentTests.Answered(Sub() Ctl(Of Button)(f, "comClose").PerformClick())
        ' IsDisposed serves as the closed check because a form opened with Show is disposed by
        ' Close.
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub PayeeIsSavedWithItsBankAndListedAgain()
        OpenData()
        ' A payable sub-account (under 未払金 90200) for the payee, as 未払・預金科目登録 makes it.
        社福財務.DB.Execute("INSERT INTO M_科目 (ID, 固定コード, 科目コード, 科目名, 集計先コード, 使用, 事業区分) VALUES (100, 90201, 2201, '未払山田商店', 90200, -1, 1)")
        Dim f As New 社福財務.frmEnt_Bank
        f.Show()
        Dim bank As ComboBox = Ctl(Of ComboBox)(f, "cmbBankName")
        ' The bank is chosen by matching its name instead of by position, so the bank master's
        ' order does not matter; FindIndex gives -1 when nothing matches, which leaves no bank
        ' selected.
        bank.SelectedIndex = bank.Items.Cast(Of Object).ToList().FindIndex(Function(i) i.ToString().Contains("三井住友銀行"))
        ' Index 0 takes the first branch listed for the chosen bank, which the assert below
        ' expects to be 001.
        Ctl(Of ComboBox)(f, "cmbShopName").SelectedIndex = 0
        Ctl(Of TextBox)(f, "txtUketorinin").Text = "株式会社山田商店"
        Ctl(Of TextBox)(f, "txtKana").Text = "ｶ)ﾔﾏﾀﾞｼﾖｳﾃﾝ"
        Ctl(Of TextBox)(f, "txtAccountNumber").Text = "1234567"
        Ctl(Of TextBox)(f, "txtGinkoKamoku").Text = "1131"
        Ctl(Of Button)(f, "comEntry").PerformClick()
        f.Close()

        ' A new form instance reloads the payee list from the database.
        Dim g As New 社福財務.frmEnt_Bank
        g.Show()
        Dim row As DataGridViewRow = Ctl(Of DataGridView)(g, "grdBank").Rows(0)
        ' Only these column indexes are compared; 2201 comes from the sub-account inserted above,
        ' and the bank and branch codes and names come from the bank master through the two
        ' combos.
        Assert.Equal({"2201", "株式会社山田商店", "ｶ)ﾔﾏﾀﾞｼﾖｳﾃﾝ", "0009", "三井住友銀行", "001", "本店営業部", "1234567", "1131", "普通預金"},
                     {0, 2, 3, 5, 6, 7, 8, 13, 14, 15}.Select(Function(i) CStr(row.Cells(i).Value)).ToArray())
        g.Close()
    End Sub

End Class
