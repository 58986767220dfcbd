' 006 帳票出力 (frmRptReady 印刷) on two facilities imported by ModuleDataInput from Z*.CSV files laid out as 007
' writes them; the account master (ZK) is 007's shipped one. Each test prints one renderer family through the
' form and reads the cells it wrote from the preview (the VBReport7 stand-in saves them as "name<TAB>value").
Public Class HojinTotalReportTests

    Private Shared Function Sqlite(ByVal args As String) As String
        Dim p As Process = Process.Start(New ProcessStartInfo("sqlite3", args) With {.UseShellExecute = False, .RedirectStandardOutput = True})
        Dim output As String = p.StandardOutput.ReadToEnd()
        p.WaitForExit()
        Return output
    End Function

    ' Facility code: ZI, ZK, and ZM/ZY/ZS with amounts times scale (no internal transactions, so each
    ' 差額 column equals the amount).
    Private Shared Sub WriteFacility(ByVal folder As String, ByVal code As Integer, ByVal name As String, ByVal zk As String, ByVal scale As Integer)
        Dim n As String = code.ToString("000") & ".CSV"
        Dim sjis As Text.Encoding = Text.Encoding.GetEncoding("Shift_Jis")
        Dim rows As String = ""
        For Each a As Integer() In {({10300, 250000}), ({90200, 100000}), ({120100, 500000}), ({310100, 600000}), ({620100, 50000}), ({990000, 550000}), ({990002, 550000})}
            ' As 007 writes them: the accounts of its chart (ZK) only.
            If Not Text.RegularExpressions.Regex.IsMatch(zk, "(?m)^\d+," & a(0) & ",") Then Continue For
            rows &= String.Format("{0},1,0,{1},0,{1},2026,4,0,0,0,0,{1},{1},{1},{1}", a(0), a(1) * scale) & vbCrLf
        Next
        IO.File.WriteAllText(IO.Path.Combine(folder, "ZI" & n), code & "," & name & ",1,本部," & name & ",本部,1,0,0" & vbCrLf, sjis)
        IO.File.WriteAllText(IO.Path.Combine(folder, "ZK" & n), zk, sjis)
        IO.File.WriteAllText(IO.Path.Combine(folder, "ZM" & n), """固定コード""" & vbCrLf & rows, sjis)
        IO.File.WriteAllText(IO.Path.Combine(folder, "ZY" & n), String.Format("310100,1,{0},0,0,0,0,{0},{0},{0},{0}", 700000 * scale) & vbCrLf, sjis)
        IO.File.WriteAllText(IO.Path.Combine(folder, "ZS" & n), String.Format("1,2026,4,{0},0,{0},0,0,{0},0,0,0", 600000 * scale) & vbCrLf, sjis)
    End Sub

    ' A new hojin.mdb with both facilities imported and one 集計名 and one 就労集計名 group over them.
    Private Shared Sub OpenImported()
        Dim root As String = IO.Path.GetDirectoryName(GetType(HojinTotalReportTests).Assembly.Location)
        Do Until IO.Directory.Exists(IO.Path.Combine(root, "006_HojinTotal", "data"))
            root = IO.Path.GetDirectoryName(root)
        Loop
        Dim tmp As String = IO.Path.Combine(IO.Path.GetTempPath(), Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(tmp)
        Dim d007 As String = IO.Path.Combine(root, "007_part", "data")
        Sqlite("-bail """ & tmp & "/k.mdb"" "".read '" & d007 & "/schema_kaikei.sql'"" "".read '" & d007 & "/seed_kaikei.sql'""")
        Dim zk As String = Sqlite("-csv """ & tmp & "/k.mdb"" ""SELECT ID,固定コード,科目コード,表示コード,科目名,印刷科目名,種別,経理区分,事業区分,印刷科目,処理区分,集計先コード,収支集計先コード,事業集計先コード,分類コード,使用,改ページ,税率,レベル,月次貸借対照_集計先,月次収支_集計先,月次事業_集計先,基準科目,消費税区分,本則消費税区分,簡易消費税区分,就労フラグ1,就労フラグ2 FROM M_科目 ORDER BY ID""")
        WriteFacility(tmp, 1, "さくら園", zk, 2)
        WriteFacility(tmp, 2, "ひまわり園", zk, 1)
        Sqlite("-bail """ & tmp & "/hojin.mdb"" "".read '" & root & "/006_HojinTotal/data/schema.sql'""")
        HojinTotal.ModuleApplication.DB = New ADODB.Connection
        HojinTotal.ModuleApplication.DB.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & tmp & "/hojin.mdb")
        For code As Integer = 1 To 2
            For Each CsvFile As String In HojinTotal.ModuleDataInput.CsvFiles
                Assert.Equal(0, HojinTotal.ModuleDataInput.AddCSV(tmp & "/" & CsvFile & code.ToString("000") & ".csv"))
            Next
        Next
        For Each t As String In {"M_グループ", "M_グループ就労"}
            HojinTotal.ModuleApplication.DB.Execute("INSERT INTO " & t & " (Code, 用紙サイズ, グループ名, グループデータ, 種別, 表示順番, グループ名_2) VALUES (-1, 0, '法人全体', '', 1, 0, ''), (1, 0, 'さくら園', '001001', 1, 1, ''), (2, 0, 'ひまわり園', '002001', 1, 2, '')")
        Next
    End Sub

    ' 印刷 of report button totalType in menu mode (SubMenuMode), after extra SQL if any; the preview's cells as text.
    Private Shared Function Print(ByVal mode As Integer, ByVal totalType As Integer, Optional ByVal sql As String = "") As String
        OpenImported()
        If sql <> "" Then HojinTotal.ModuleApplication.DB.Execute(sql)
        HojinTotal.ModuleApplication.SubMenuMode = mode
        Using f As New HojinTotal.frmRptReady
            f.Show()
            CType(f.Controls.Find("optTotaleType_" & totalType, True)(0), RadioButton).Checked = True
            CType(f.Controls.Find("comPrint", True)(0), Button).PerformClick()
        End Using
        HojinTotal.ModuleApplication.DB.Close()
        Dim preview As PPLib.frmPreview = Application.OpenForms.OfType(Of PPLib.frmPreview)().Single()
        Dim file As String = IO.Path.GetTempFileName()
        preview.ViewerControl1.SaveAs(file, AdvanceSoftware.VBReport7.xlsVersion.Excel2003)
        preview.Close()
        Return IO.File.ReadAllText(file).Replace(vbCr, "")
    End Function

    <Fact>
    Public Sub BalanceSheetOfTheCorporationAddsBothFacilities()
        Dim text As String = Print(1, 0)
        Assert.Contains("**負債科目名" & vbTab & " 未払金" & vbLf & "**負債当年度末" & vbTab & "300000" & vbLf, text)
        Assert.Contains("**資産科目名(0,2)" & vbTab & " 事業未収金" & vbLf & "**資産当年度末(0,2)" & vbTab & "750000" & vbLf, text)
        Assert.Contains("**負債科目名(0,11)" & vbTab & " （うち当期活動増減差額）" & vbLf & "**負債当年度末(0,11)" & vbTab & "1650000" & vbLf, text)
    End Sub

    ' Each section of both statements prints, down to their last rows.
    <Fact>
    Public Sub FundAndActivityStatementsOfTheCorporationPrintEverySection()
        Assert.Contains("**科目名(0,30)" & vbTab & "当期末支払資金残高 ⑪+⑫" & vbLf, Print(1, 1))
        Assert.Contains("**科目名(0,35)" & vbTab & "次期繰越活動増減差額 ⑰=⑬+⑭+⑮-⑯" & vbLf, Print(1, 2))
    End Sub

    <Fact>
    Public Sub FundStatementOfTheBaseComparesBudgetAndActual()
        Dim text As String = Print(3, 1)
        Assert.Contains("**予算額(0,5)" & vbTab & "2100000" & vbLf & "**決算額(0,5)" & vbTab & "1800000" & vbLf & "**差異(0,5)" & vbTab & "300000", text)
    End Sub

    <Fact>
    Public Sub BreakdownPutsEachFacilityInItsColumn()
        Dim text As String = Print(4, 4)
        Assert.Contains("**経理区分金額1(0,5)" & vbTab & "1200000" & vbLf & "**経理区分金額2(0,5)" & vbTab & "600000", text)
    End Sub

    ' Five groups fill one page of six columns with 内部取引消去, so 法人合計 heads the next page only.
    <Fact>
    Public Sub BreakdownPutsTheColumnPastAFullPageOnTheNextPage()
        Dim text As String = Print(1, 3, "INSERT INTO M_グループ (Code, 用紙サイズ, グループ名, グループデータ, 種別, 表示順番, グループ名_2) VALUES (3, 0, '三', '001001', 1, 3, ''), (4, 0, '四', '001001', 1, 4, ''), (5, 0, '五', '001001', 1, 5, '')")
        Assert.Contains("**経理区分名1" & vbTab & "法人合計" & vbLf, text)
        Assert.DoesNotContain("**経理区分名7", text)
    End Sub

    <Fact>
    Public Sub MonthlyTrialBalanceComparesBudgetAndActual()
        Dim text As String = Print(4, 8)
        Assert.StartsWith("[予算管理]", text)
        Assert.Contains("**予算額(0,5)" & vbTab & "2100000" & vbLf & "**決算額(0,5)" & vbTab & "1800000" & vbLf & "**差異(0,5)" & vbTab & "300000", text)
    End Sub

    ' No consumption tax (M_基本情報 empty): HonsokuABunrui, the income table without its business-type part.
    <Fact>
    Public Sub IncomeTableWithoutTaxClassPrintsOnlyItsFirstPart()
        Dim text As String = Print(4, 9)
        Assert.Contains("**経理区分名1" & vbTab & "さくら園" & vbLf & vbLf & "**T／B1" & vbTab & "1200000", text)
        Assert.DoesNotContain("**T／B2", text)
    End Sub

    <Fact>
    Public Sub EmploymentSupportStatementHeadsItsColumns()
        Dim text As String = Print(8, 1)
        Assert.StartsWith("[原価明細書]", text)
        Assert.Contains("A2" & vbTab & "就労支援事業明細書" & vbLf, text)
    End Sub

End Class
