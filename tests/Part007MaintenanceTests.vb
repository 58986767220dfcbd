' 007 保守: バックアップ / リストア (frmSysBackup) and 再計算 (frmSys_ReCalculation), on a data folder made from
' 007_part/data (Zaimu.INI, DB_KAIKEI.MDB, 銀行マスタ.mdb); the message boxes are answered Yes / OK.
Public Class Part007MaintenanceTests

    ''' <summary>
    ''' Builds a database with two vouchers, then places Zaimu.INI and a new 銀行マスタ.mdb beside it.
    ''' Data_Folder and BankMasterPath point at that folder, so backup and restore work there.
    ''' </summary>
    Private Shared Function NewFolder() As String
        Dim mdb As String = Part007JudgmentTests.NewData({610100, 10131, 50000}, {10111, 310100, 20000})
        Dim dir As String = IO.Path.GetDirectoryName(mdb)
        Dim data As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../007_part/data"))
        IO.File.Copy(IO.Path.Combine(data, "Zaimu.INI"), IO.Path.Combine(dir, "Zaimu.INI"))
        ' 銀行マスタ.mdb is built from schema_bank.sql alone; no seed is read into it.
        Process.Start(New ProcessStartInfo("sqlite3", "-bail """ & dir & "/銀行マスタ.mdb"" "".read '" & data & "/schema_bank.sql'""") With {.UseShellExecute = False}).WaitForExit()
        社福財務.Data_Folder = dir : 社福財務.BankMasterPath = dir
        Return dir
    End Function

    ''' <summary>Runs 実行 of frmSysBackup in the given mode and returns the texts of the message boxes it showed.</summary>
    Private Shared Function RunBackupForm(mode As Integer, folder As String, name As String) As List(Of String)
        社福財務.MenuButton.Parameter = mode
        Dim f As New 社福財務.frmSysBackup
        f.Show()
        f.textBoxBackUpFolder.Text = folder
        f.textBoxFileName.Text = name
        ' The texts come back in the order the boxes appeared, so the final result message is the
        ' last entry.
        Dim texts As List(Of String) = Part007JudgmentTests.Answered(Sub() Part007JudgmentTests.Invoke(f, "comBackup_Click", f.comBackup, EventArgs.Empty))
        f.Dispose()
        Return texts
    End Function

    <Fact>
    Public Sub BackupThenRestoreBringsTheSameRowsBack()
        Dim dir As String = NewFolder()
        Dim target As String = IO.Directory.CreateDirectory(dir & "_backup").FullName
        ' The rows are captured as one string, so a restore that brings every column back can be
        ' compared with a single Equal.
        Dim before As String = Part007JudgmentTests.Rows("SELECT * FROM M_仕訳伝票Sub ORDER BY Code")
        RunBackupForm(0, target, "bk")
        Assert.True(IO.File.Exists(IO.Path.Combine(target, "bk.AZ2")))
        社福財務.DB.Execute("DELETE FROM M_仕訳伝票Sub")
        Dim texts As List(Of String) = RunBackupForm(1, target, "bk")
        Assert.Equal("リストアは正常に終了しました。", texts.Last())
        Assert.Equal(before, Part007JudgmentTests.Rows("SELECT * FROM M_仕訳伝票Sub ORDER BY Code"))
    End Sub

    <Fact>
    Public Sub RestoreFromAFolderWithoutBackupIsRefused()
        Dim dir As String = NewFolder()
        Dim texts As List(Of String) = RunBackupForm(1, IO.Directory.CreateDirectory(dir & "_empty").FullName, "bk")
        Assert.Contains("は見つからないためリストアはできません。", texts.Single())
        ' The refused restore leaves both voucher lines in place.
        Assert.Equal("2", Part007JudgmentTests.Rows("SELECT COUNT(*) FROM M_仕訳伝票Sub"))
    End Sub

    <Fact>
    Public Sub RestoreWhoseDatabaseFailsItsCheckLeavesTheIniAsItWas()
        Dim dir As String = NewFolder()
        Dim src As String = IO.Directory.CreateDirectory(dir & "_src").FullName
        Dim ini As String = IO.File.ReadAllText(IO.Path.Combine(dir, "Zaimu.INI"))
        ' A backup of Zaimu.INI (its YearCount changed) and of a damaged DB_KAIKEI.MDB, in that order.
        IO.File.WriteAllText(IO.Path.Combine(src, "Zaimu.INI"), ini.Replace("YearCount=1", "YearCount=2"))
        IO.File.WriteAllText(IO.Path.Combine(src, "DB_KAIKEI.MDB"), "not a database")
        ' ZipFile returns True once bk.AZ2 holds both files.
        Assert.True(New ZUTL.ClassZip(IO.Path.Combine(src, "bk.AZ2"), New ArrayList({IO.Path.Combine(src, "Zaimu.INI"), IO.Path.Combine(src, "DB_KAIKEI.MDB")})).ZipFile())
        Assert.StartsWith("リストアはエラーになりました。", RunBackupForm(1, src, "bk").Last())
        ' The live Zaimu.INI must not take the backup's YearCount=2 when the database in the same
        ' backup fails its check.
        Assert.Equal(ini, IO.File.ReadAllText(IO.Path.Combine(dir, "Zaimu.INI")))
    End Sub

    <Fact>
    Public Sub RecalculationRebuildsTheTotalsOfTwoPostedVouchers()
        NewFolder()
        Part007JudgmentTests.ApproveAndPost(1, 2)
        社福財務.DB.Execute("UPDATE T_集計 SET 借方計 = 999, 貸方計 = 999")
        Dim f As New 社福財務.frmSys_ReCalculation
        f.Show()
        Part007JudgmentTests.Invoke(f, "comExecute_Click", f.comExecute, EventArgs.Empty)
        f.Dispose()
        Assert.Equal("10111|20000|0;10131|0|50000;310100|0|20000;610100|50000|0",
                     Part007JudgmentTests.Rows("SELECT 固定コード, 借方計, 貸方計 FROM T_集計 WHERE 固定コード IN (10111, 10131, 310100, 610100) ORDER BY 固定コード"))
        ' 次期繰越活動増減差額 (990000): income 20,000 less expense 50,000.
        Assert.Equal("-30000", Part007JudgmentTests.Rows("SELECT 貸方計 - 借方計 FROM T_集計 WHERE 固定コード = 990000"))
    End Sub

End Class
