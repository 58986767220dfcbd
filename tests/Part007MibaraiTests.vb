' 007 未払一括 (batch payables) and 元帳印刷 (ledger print), on a data folder made from 007_part/data with two
' payable vendors under 未払金, as 未払・預金科目登録 saves them.
Public Class Part007MibaraiTests

    Private Const Hidden As BindingFlags = BindingFlags.Instance Or BindingFlags.NonPublic

    Private Shared Function Rows(sql As String) As String
        Dim rs As New ADODB.Recordset, lines As New List(Of String)
        rs.Open(sql, 社福財務.DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Do Until rs.EOF
            lines.Add(String.Join("|", Enumerable.Range(0, rs.Fields.Count).Select(Function(i) CStr(rs.Fields(i).Value))))
            rs.MoveNext()
        Loop
        rs.Close()
        Return String.Join(";", lines)
    End Function

    Private Shared Sub OpenData()
        Dim data As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../007_part/data"))
        Dim mdb As String = IO.Path.Combine(IO.Path.GetTempPath(), "mibarai_" & Guid.NewGuid().ToString("N") & ".mdb")
        For Each sql As String In {"schema_kaikei.sql", "seed_kaikei.sql"}
            Process.Start(New ProcessStartInfo("sqlite3", "-bail """ & mdb & """ "".read '" & data & "/" & sql & "'""") With {.UseShellExecute = False}).WaitForExit()
        Next
        社福財務.mdbName = mdb : 社福財務.ExeName = "netZaimu"
        社福財務.FirstDay = #4/1/2026# : 社福財務.FinalDay = #3/31/2027#
        社福財務.OperateYear = 2026 : 社福財務.OperateMonth = 4 : 社福財務.BusinessType = 1 : 社福財務.MibaraiKeiriKubun = 1
        社福財務.DB = New ADODB.Connection
        社福財務.DB.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdb)
        社福財務.ClassLoging.LOG_DB = 社福財務.DB
        For Each v As String() In {New String() {"28", "90201", "2201", "未払山田商店"}, New String() {"29", "90202", "2202", "未払鈴木商店"}}
            社福財務.DB.Execute("INSERT INTO M_科目 (ID, 固定コード, 科目コード, 表示コード, 科目名, 印刷科目名, 種別, 事業区分, 処理区分, 借貸区分, 集計先コード, 使用, 親レコード) " &
                               "VALUES (" & v(0) & ", " & v(1) & ", " & v(2) & ", " & v(1) & ", '" & v(3) & "', '" & v(3) & "', 2, 1, -1, 1, 90200, -1, 0)")
            社福財務.DB.Execute("INSERT INTO M_科目金額 (ID, 固定コード, 事業区分) VALUES (" & v(0) & ", " & v(1) & ", 1)")
        Next
    End Sub

    <Fact>
    Public Sub VouchersMadeFromABatchEqualItsLines()
        OpenData()
        ' The batch of April, saved line by line by 未払一括入力's own save.
        Dim entry As New 社福財務.frmIpt_MibaraiIkkatu
        entry.Controls.Find("lblTotalC", True)(0).Text = "42000"
        For Each l As String() In {New String() {"1", "620100", "6210", "90201", "2201", "12000", "事務用品"},
                                   New String() {"2", "610100", "6110", "90202", "2202", "30000", "臨時給与"}}
            Dim line As New 社福財務.MibaraiIkkatuEntryClass With {.RowID = l(0), .KeiriKubun = New 社福財務.ComboItemClass("1", "本部"),
                .KoteiKamokuCode = l(1), .KamokuCode = l(2), .KoteiGyoshaCode = l(3), .GyoshaCode = l(4), .Kingaku = l(5), .Tekiyo = l(6)}
            GetType(社福財務.frmIpt_MibaraiIkkatu).GetMethod("ResistMibaraiData", Hidden).Invoke(entry, {line, 1L, Now, 202604})
        Next
        entry.Dispose()

        ' 未払一括伝票作成処理 on 2026/4/14.
        Dim create As New 社福財務.frmIpt_CreateMibaraiIkkatu
        create.Show()
        create.Controls.Find("txtDay", True)(0).Text = "14"
        Dim tabulation As 社福財務.CrossTabulation = CType(GetType(社福財務.frmIpt_CreateMibaraiIkkatu).GetField("_crossTabulationClass", Hidden).GetValue(create), 社福財務.CrossTabulation)
        Assert.True(tabulation.ResistShiwakeDenpyo())
        create.Dispose()

        ' One voucher of the expenses and one of the vendors, each line of the batch on both, against 諸口.
        Assert.Equal("1|42000|1;2|42000|1", Rows("SELECT 伝票No, 金額, 未払No FROM M_仕訳伝票 ORDER BY 伝票No"))
        Assert.Equal("1|610100|30000|999999|30000;1|620100|12000|999999|12000;2|999999|12000|90201|12000;2|999999|30000|90202|30000",
                     Rows("SELECT 伝票No, 借方固定コード, 借方金額, 貸方固定コード, 貸方金額 FROM M_仕訳伝票Sub ORDER BY 伝票No, RowID"))
        Assert.Equal("0", Rows("SELECT 登録区別 FROM M_月次一括未払 WHERE 未払No = 1"))
    End Sub

    <Fact>
    Public Sub TabFromTheVendorCodeShowsItsNameAndMovesOn()
        OpenData()
        ' 2201 typed into line 1's 業者ｺｰﾄﾞ, then Tab as the grid's own key handling takes it.
        Dim entry As New 社福財務.frmIpt_MibaraiIkkatu
        entry.Show()
        Dim grid As DataGridView = CType(entry.Controls.Find("dgMibaraiIkkatu", True)(0), DataGridView)
        grid.Focus()
        grid.CurrentCell = grid(1, 0)
        grid.EditingControl.Text = "2201"
        grid.GetType().GetMethod("ProcessDialogKey", Hidden).Invoke(grid, {Keys.Tab})
        Assert.Equal("山田商店", grid(2, 0).Value)
        Assert.Equal(3, grid.CurrentCell.ColumnIndex)
        entry.Dispose()
    End Sub

    ''' <summary>Types text into column col of the grid's first line and leaves the cell with Tab, as a user does.</summary>
    Private Shared Sub TypeCell(grid As DataGridView, col As Integer, text As String)
        grid.CurrentCell = grid(col, 0)
        grid.EditingControl.Text = text
        grid.GetType().GetMethod("ProcessDialogKey", Hidden).Invoke(grid, {Keys.Tab})
    End Sub

    <Fact>
    Public Sub APayableTypedAsTheExpenseIsRefusedAndNotKept()
        OpenData()
        ' 2201 (未払山田商店) typed into line 1's 科目ｺｰﾄﾞ, then Tab: the form says it is a vendor (OK closes it).
        Dim entry As New 社福財務.frmIpt_MibaraiIkkatu
        entry.Show()
        Dim grid As DataGridView = CType(entry.Controls.Find("dgMibaraiIkkatu", True)(0), DataGridView)
        Part007JudgmentTests.Answered(Sub()
                                          grid.Focus()
                                          TypeCell(grid, 4, "2201")
                                      End Sub)
        ' The refused account is neither named in the line nor kept as its expense.
        Assert.Equal("", grid(5, 0).Value)
        Dim lines = CType(GetType(社福財務.frmIpt_MibaraiIkkatu).GetField("updDgvList", Hidden).GetValue(entry), List(Of 社福財務.MibaraiIkkatuEntryClass))
        Assert.Equal("", lines(0).KoteiKamokuCode)
        entry.Dispose()
    End Sub

    <Fact>
    Public Sub ANewBatchThatLeavesAVendorNegativeIsNotSaved()
        OpenData()
        ' A new batch of one line, 山田商店 (2201) / 消耗器具備品費支出 (6210) -5,000, saved with 登録 (OK closes the message).
        Dim entry As New 社福財務.frmIpt_MibaraiIkkatu
        entry.Show()
        Dim grid As DataGridView = CType(entry.Controls.Find("dgMibaraiIkkatu", True)(0), DataGridView)
        Part007JudgmentTests.Answered(Sub()
                                          grid.Focus()
                                          TypeCell(grid, 1, "2201")
                                          TypeCell(grid, 4, "6210")
                                          TypeCell(grid, 6, "-5000")
                                          grid(3, 0).Value = New 社福財務.ComboItemClass("1", "本部")
                                          entry.Controls.Find("lblTotalC", True)(0).Text = "-5000"
                                          CType(entry.Controls.Find("comEntry", True)(0), Button).PerformClick()
                                      End Sub)
        entry.Dispose()
        ' 山田商店's total would be below zero: nothing is saved.
        Assert.Equal("", Rows("SELECT 未払No, 貸方金額 FROM M_月次一括未払入力明細"))
    End Sub

    <Fact>
    Public Sub LedgerKeepsTheRunningBalanceOfTwoEntries()
        OpenData()
        ' 4/14 消耗器具備品費支出 12,000 / 未払山田商店, 4/20 未払山田商店 5,000 / 普通預金: approved and posted by 再計算.
        For Each v As String() In {New String() {"1", "2026-04-14", "620100, 6210, 12000, 90201, 2201, 12000, '事務用品'"},
                                   New String() {"2", "2026-04-20", "90201, 2201, 5000, 10131, 1131, 5000, '支払'"}}
            社福財務.DB.Execute("INSERT INTO M_仕訳伝票 (Code, 事業区分, 伝票No, 伝票日付, 詳細コード, 金額, 決裁日付, 保留伝票, 本登録) VALUES (" &
                               v(0) & ", 1, " & v(0) & ", '" & v(1) & "', " & v(0) & ", 0, '" & v(1) & "', 0, -1)")
            社福財務.DB.Execute("INSERT INTO M_仕訳伝票Sub (Code, 事業区分, 伝票No, RowID, 借方固定コード, 借方科目コード, 借方金額, " &
                               "貸方固定コード, 貸方科目コード, 貸方金額, 摘要) VALUES (" & v(0) & ", 1, " & v(0) & ", 1, " & v(2) & ")")
        Next
        社福財務.MotocyouHandl = True
        社福財務.ModuleReCalculation.ReCalculation(New ProgressBar, New Label)

        Dim f As New 社福財務.frmIpt_Motocyou
        f.Show()
        Dim shown As New List(Of String)
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each mb As Form In Application.OpenForms.Cast(Of Form).Where(Function(o) o.GetType().Name = "MessageBoxForm").ToArray()
                                   shown.Add("message: " & mb.Text)
                                   mb.DialogResult = DialogResult.OK
                               Next
                               Dim viewer As PPLib.frmPreview = 社福財務.ModuleXlsReport._viewerControl
                               If viewer IsNot Nothing AndAlso viewer.Visible Then
                                   shown.Add(viewer.ViewerControl1.Controls.OfType(Of TextBox)().First().Text)
                                   viewer.Close()
                               End If
                           End Sub
        t.Start()
        Dim print As Button = CType(f.Controls.Find("comPrint", True)(0), Button)
        ' No account chosen: the form says so and prints nothing.
        print.PerformClick()
        ' 未払山田商店 chosen in the 貸借対照 list, as a double-click does under 科目を指定して出力.
        Dim grid As 社福財務.frmIpt_MotochouKamoku = CType(GetType(社福財務.frmIpt_Motocyou).GetField("gridKamoku", Hidden).GetValue(f), 社福財務.frmIpt_MotochouKamoku())(0)
        Dim row As DataGridViewRow = grid.gridKamoku.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells(0).Value) = 90201)
        grid.SetPrintIcon(row, 社福財務.frmIpt_MotochouKamoku.enumPrintIcon.IconPrint)
        ' Another report's preview, closed (frmPreview disposes itself), is still in the shared viewer field.
        社福財務.ModuleXlsReport._viewerControl = New PPLib.frmPreview
        社福財務.ModuleXlsReport._viewerControl.Dispose()
        print.PerformClick()
        t.Stop()
        f.Dispose()

        Assert.Equal("message: 元帳印刷", shown(0))
        Dim ledger As String = shown(1)
        Assert.Contains("**科目名" & vbTab & "未払山田商店", ledger)
        Assert.Contains("**貸方金額(0,2)" & vbTab & "12000", ledger)
        Assert.Contains("**残高(0,2)" & vbTab & "12000", ledger)
        Assert.Contains("**借方金額(0,4)" & vbTab & "5000", ledger)
        Assert.Contains("**残高(0,4)" & vbTab & "7000", ledger)
        Assert.Equal(社福財務.frmIpt_MotochouKamoku.enumPrintIcon.IconPrintOk, CType(row.Cells(2).Value, 社福財務.frmIpt_MotochouKamoku.enumPrintIcon))
    End Sub

    <Fact>
    Public Sub CodeButtonSuggestsTheNextFreePayableCode()
        OpenData()
        ' 未払・預金科目登録's コード button: 2201 and 2202 are taken under 未払金, so 2203 is suggested.
        Dim f As New 社福財務.frmEnt_MibaraiYokin
        Dim suggest = GetType(社福財務.frmEnt_MibaraiYokin).GetMethod("GetKamokuCode", Hidden)
        Assert.Equal(2203, CInt(suggest.Invoke(f, Nothing)))
        ' With no payable account yet, nothing is suggested.
        社福財務.DB.Execute("DELETE FROM M_科目 WHERE 集計先コード = 90200")
        Assert.Equal(-1, CInt(suggest.Invoke(f, Nothing)))
        f.Dispose()
    End Sub

    <Fact>
    Public Sub DoubleClickOnAnEmptyPayableListLoadsNothing()
        OpenData()
        社福財務.DB.Execute("DELETE FROM M_科目 WHERE 集計先コード = 90200")
        社福財務.TempMdbName = 社福財務.mdbName & ".next"
        ' 未払・預金科目登録 with no payable account yet: a double-click on its empty list.
        Dim f As New 社福財務.frmEnt_MibaraiYokin
        f.Show()
        Dim grid As DataGridView = CType(f.Controls.Find("grdMibarai", True)(0), DataGridView)
        Assert.Equal(0, grid.RowCount)
        grid.GetType().GetMethod("OnDoubleClick", Hidden).Invoke(grid, {EventArgs.Empty})
        Assert.Equal("", f.Controls.Find("txtMibaraiCode", True)(0).Text)
        f.Dispose()
    End Sub

End Class
