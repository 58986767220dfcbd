' 006 データ取込 (ModuleDataInput) on a hojin.mdb made from 006's shipped schema, reading Z*.CSV files laid out as
' 007's BuildCSV writes them (Shift_JIS; ZI without a header, ZM with a header row and 16 columns).
Public Class HojinTotalImportTests

    ''' <summary>
    ''' Runs the sqlite3 command-line tool on the file with -bail and the SQL as one argument,
    ''' reading all output before waiting for exit; rows come back in its default "col|col" form,
    ''' one per line, with CR removed and the ends trimmed so they compare against vbLf-joined
    ''' strings.
    ''' </summary>
    Private Shared Function Sqlite(ByVal mdb As String, ByVal sql As String) As String
        Dim p As Process = Process.Start(New ProcessStartInfo("sqlite3", "-bail """ & mdb & """ """ & sql & """") With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim output As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return output.Replace(vbCr, "").Trim()
    End Function

    ''' <summary>
    ''' Walks up from the test assembly's folder to the first ancestor holding 006_HojinTotal/data,
    ''' builds a new database from its schema.sql, and points ModuleApplication.DB at that file.
    ''' </summary>
    Private Shared Function OpenDatabase() As String
        Dim dir As String = IO.Path.GetDirectoryName(GetType(HojinTotalImportTests).Assembly.Location)
        Do Until IO.Directory.Exists(IO.Path.Combine(dir, "006_HojinTotal", "data"))
            dir = IO.Path.GetDirectoryName(dir)
        Loop
        ' A new file name for each test, so no test sees rows left by another.
        Dim file As String = IO.Path.Combine(IO.Path.GetTempPath(), "hojin_" & Guid.NewGuid().ToString("N") & ".mdb")
        Sqlite(file, ".read '" & IO.Path.Combine(dir, "006_HojinTotal", "data", "schema.sql") & "'")
        HojinTotal.ModuleApplication.DB = New ADODB.Connection
        HojinTotal.ModuleApplication.DB.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & file)
        Return file
    End Function

    ' One facility's ZI and ZM files (current balance Amount on two accounts) in a new folder, as comStart reads them.
    Private Shared Function WriteFacility(ByVal folder As String, ByVal code As Integer, ByVal name As String, ByVal amount As Integer) As String
        Dim sjis As Text.Encoding = Text.Encoding.GetEncoding("Shift_Jis")
        IO.Directory.CreateDirectory(folder)
        ' ZI has no header: code, name, then fixed fields; code 1 gives Zi001.csv.
        IO.File.WriteAllText(IO.Path.Combine(folder, "Zi" & code.ToString("000") & ".csv"), code & "," & name & ",1,本部,本部,本部,1,0,0" & vbCrLf, sjis)
        ' ZM has a header and two accounts, each with amount as the month's debit and current
        ' balance, so a facility's balance total is twice amount (1000 gives 2000).
        IO.File.WriteAllText(IO.Path.Combine(folder, "Zm" & code.ToString("000") & ".csv"),
            """固定コード"",""事業区分"",""前月残"",""月借方合計"",""月貸方合計"",""当月残"",""Year"",""Month"",""a"",""b"",""c"",""d"",""e"",""f"",""g"",""h""" & vbCrLf &
            "10100,1,0," & amount & ",0," & amount & ",2026,4,0,0,0,0,0,0,0,0" & vbCrLf &
            "10111,1,0," & amount & ",0," & amount & ",2026,4,0,0,0,0,0,0,0,0" & vbCrLf, sjis)
        ' The trailing "/" lets Import join the folder and file name by plain concatenation.
        Return folder & "/"
    End Function

    ''' <summary>
    ''' For each entry of CsvFiles, reads the file named from that entry and the three-digit code;
    ''' AddCSV must return 0 each time.
    ''' </summary>
    Private Shared Sub Import(ByVal path As String, ByVal code As Integer)
        For Each CsvFile As String In HojinTotal.ModuleDataInput.CsvFiles
            Assert.Equal(0, HojinTotal.ModuleDataInput.AddCSV(path & CsvFile & code.ToString("000") & ".csv"))
        Next
    End Sub

    <Fact>
    Public Sub TwoFacilitiesFillBalancesWithTheirTotals()
        Dim file As String = OpenDatabase()
        Dim path As String = WriteFacility(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N")), 1, "さくら園", 1000)
        WriteFacility(path, 2, "ひまわり園", 2500)
        Assert.Equal(0, HojinTotal.ModuleDataInput.AllClearData())
        Import(path, 1)
        Import(path, 2)
        ' The connection is closed before sqlite3 reads the file.
        HojinTotal.ModuleApplication.DB.Close()
        ' 2 × 1000 = 2000 for facility 1 and 2 × 2500 = 5000 for facility 2.
        Assert.Equal("1|2000" & vbLf & "2|5000", Sqlite(file, "SELECT 施設Code, SUM(残高) FROM M_残高 WHERE Year = 2026 AND Month = 4 GROUP BY 施設Code"))
        Assert.Equal("1|さくら園" & vbLf & "2|ひまわり園", Sqlite(file, "SELECT Code, 施設名 FROM M_施設情報 ORDER BY Code"))
    End Sub

    <Fact>
    Public Sub ClearAllLeavesNoRowsOfAnEarlierImportAndClearOneKeepsTheOthers()
        Dim file As String = OpenDatabase()
        Dim path As String = WriteFacility(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N")), 1, "さくら園", 1000)
        WriteFacility(path, 2, "ひまわり園", 2500)
        Import(path, 1)
        Import(path, 2)
        ' 追加取込: facility 2 is cleared and imported again, facility 1 stays.
        Assert.Equal(0, HojinTotal.ModuleDataInput.CodeClearData(2))
        Import(path, 2)
        ' Two rows each: clearing facility 2 before its second import leaves no duplicates.
        Assert.Equal("1|2" & vbLf & "2|2", Sqlite(file, "SELECT 施設Code, COUNT(*) FROM M_残高 GROUP BY 施設Code"))
        ' 取込開始: all cleared, then only facility 2 imported.
        Assert.Equal(0, HojinTotal.ModuleDataInput.AllClearData())
        Import(path, 2)
        HojinTotal.ModuleApplication.DB.Close()
        ' AllClearData removed facility 1's rows and facility record as well.
        Assert.Equal("2", Sqlite(file, "SELECT DISTINCT 施設Code FROM M_残高"))
        Assert.Equal("2", Sqlite(file, "SELECT Code FROM M_施設情報"))
    End Sub

    <Fact>
    Public Sub AFolderTypedWithoutItsSeparatorListsAndImportsItsFacilities()
        Dim file As String = OpenDatabase()
        Dim path As String = WriteFacility(IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N")), 1, "さくら園", 1000)
        Using f As New HojinTotal.frmData_Input
            f.Show()
            Dim box As ComboBox = f.Controls.Find("cmbFolderName", True)(0)
            Dim list As ListView = f.Controls.Find("ListViewSrc", True)(0)
            ' The folder typed without its trailing separator and confirmed with Enter.
            box.Text = path.TrimEnd("/"c)
            ' OnKeyPress is protected, so it is called by reflection with Enter (13), as a typed
            ' keystroke would raise it.
            GetType(Control).GetMethod("OnKeyPress", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(box, New Object() {New KeyPressEventArgs(ChrW(13))})
            ' Each list row as "code|name" from its first two subitems.
            Assert.Equal("1|さくら園", String.Join("/", list.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(0).Text & "|" & i.SubItems(1).Text)))
            ' 取込開始 (frmMessage's OK), then the closing message.
            Dim t As New Timer With {.Interval = 100}
            AddHandler t.Tick, Sub()
                                   ' ToArray copies the list, since forms close while it is
                                   ' walked.
                                   For Each o As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                       If o.Modal Then o.DialogResult = DialogResult.OK
                                   Next
                               End Sub
            t.Start()
            ' PerformClick returns only after the handler and its dialogs finish.
            CType(f.Controls.Find("comStart", True)(0), Button).PerformClick()
            t.Stop()
        End Using
        HojinTotal.ModuleApplication.DB.Close()
        ' The one facility written with 1000 totals 2000.
        Assert.Equal("1|2000", Sqlite(file, "SELECT 施設Code, SUM(残高) FROM M_残高 GROUP BY 施設Code"))
    End Sub

End Class
