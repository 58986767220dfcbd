' 007 各種登録: opening balances (frmEnt_Zandaka), budgets (frmEnt_Yosan) and payable accounts (frmEnt_MibaraiYokin) entered through the forms'
' own handlers, on a data folder made from 007_part/data.
Public Class Part007EntryTests

    ''' <summary>
    ''' Returns the first control of that name at any depth, and throws when there is none.
    ''' </summary>
    Private Shared Function Ctl(Of T As Control)(f As Form, name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>
    ''' Returns Nothing when the query finds no row, which BudgetThatIsNoNumberIsNotSaved relies on.
    ''' </summary>
    Private Shared Function Scalar(sql As String) As Object
        Dim rs As New ADODB.Recordset
        rs.Open(sql, 社福財務.DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Return If(rs.EOF, Nothing, rs.Fields(0).Value)
    End Function

    ''' <summary>Opens 予算登録 (amounts in yen) and, for each fixed code, selects its row, types the amount and saves.</summary>
    Private Shared Function EnterBudgets(ParamArray codeAmount As String()) As Form
        ' Each call starts from a fresh data folder.
        OpenData()
        Dim f As New 社福財務.frmEnt_Yosan
        f.Show()
        Dim grid As DataGridView = Ctl(Of DataGridView)(f, "grdYosan")
        ' Arguments come in code and amount pairs. With none, the form is only opened, which is
        ' how NextRevisionStartsWithItsBalanceRows uses it.
        For i As Integer = 0 To codeAmount.Length - 1 Step 2
            Dim code As String = codeAmount(i)
            ' Column 1 holds the fixed code; making a cell of that row current picks the account
            ' that comAddNew saves.
            grid.CurrentCell = grid(5, grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(1).Value) = code).Index)
            Ctl(Of TextBox)(f, "txtYosan").Text = codeAmount(i + 1)
            Ctl(Of Button)(f, "comAddNew").PerformClick()
        Next
        Return f
    End Function

    ''' <summary>
    ''' Points the program's shared settings at a fresh copy of the shipped data and opens 社福財務.DB
    ''' on it.
    ''' </summary>
    Private Shared Sub OpenData()
        Dim work As String = Part007Tests.NewDataFolder()
        社福財務.Data_Folder = work
        社福財務.mdbName = IO.Path.Combine(work, "DB_KAIKEI.MDB")
        社福財務.TempMdbName = IO.Path.Combine(work, "DB_NEXT_KAIKEI.MDB")
        社福財務.FirstDay = #4/1/2026# : 社福財務.FinalDay = #3/31/2027#
        社福財務.OperateYear = 2026 : 社福財務.OperateMonth = 4 : 社福財務.BusinessType = 1 : 社福財務.YosanInputMode = 1
        社福財務.DB = New ADODB.Connection
        社福財務.DB.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & 社福財務.mdbName)
    End Sub

    <Fact>
    Public Sub BudgetOfTwoAccountsIsSavedWithItsTotals()
        EnterBudgets("310100", "1200000", "610100", "800000").Dispose()
        Dim sum As String = "SELECT 予算額 FROM M_予算 WHERE 事業区分 = 1 AND 設定回数 = 1 AND 固定コード = "
        ' 310100's 1,200,000 is also the total on 310000 and 980001, and 610100's 800,000 is the
        ' total on 980002. 980000 is 1,200,000 − 800,000 = 400,000.
        Assert.Equal({1200000D, 1200000D, 1200000D, 800000D, 800000D, 400000D},
                     {"310100", "310000", "980001", "610100", "980002", "980000"}.Select(Function(c) CDec(Scalar(sum & c))).ToArray())
    End Sub

    <Fact>
    Public Sub BudgetThatIsNoNumberIsNotSaved()
        EnterBudgets("310100", "12a").Dispose()
        ' "12a" is refused, so 310100 gets no M_予算 row at all and Scalar returns Nothing.
        Assert.Null(Scalar("SELECT 予算額 FROM M_予算 WHERE 固定コード = 310100"))
    End Sub

    <Fact>
    Public Sub BudgetPrintShowsTheTotals()
        Dim f As Form = EnterBudgets("310100", "1200000", "610100", "800000")
        ' Printing shows a report viewer, and 200 ms later this one-shot timer closes it.
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               t.Stop()
                               社福財務.ModuleXlsReport._viewerControl.Close()
                           End Sub
        t.Start()
        Ctl(Of Button)(f, "comPrint").PerformClick()
        t.Dispose()
        f.Dispose()
        ' The report document left in XlsReport is loaded into a new ViewerControl so its fields
        ' can be read as text.
        Dim view As New AdvanceSoftware.VBReport7.ViewerControl With {.Document = 社福財務.ModuleXlsReport.XlsReport.Document}
        Dim text As String = view.Controls.OfType(Of TextBox)().First().Text
        Assert.Contains("**科目名(0,6)" & vbTab & "事業活動収入計", text)
        ' Row 6 carries 事業活動収入計 with the 1,200,000 budget, and row 26 carries the 800,000.
        Assert.Contains("**予算2(0,6)" & vbTab & "1,200,000", text)
        Assert.Contains("**予算2(0,26)" & vbTab & "800,000", text)
    End Sub

    <Fact>
    Public Sub NextRevisionStartsWithItsBalanceRows()
        Dim f As Form = EnterBudgets()
        ' Moving on to the first revision creates its 設定回数 2 rows for the balance codes 980401 and
        ' 980402.
        Ctl(Of Button)(f, "_comPreviousNext_1").PerformClick()
        Assert.Equal("1次補正予算", Ctl(Of Label)(f, "lblNowEdit").Text)
        Assert.Equal(2L, CLng(Scalar("SELECT COUNT(*) FROM M_予算 WHERE 設定回数 = 2 AND 固定コード IN (980401, 980402)")))
        ' Moving back shows the original budget again.
        Ctl(Of Button)(f, "_comPreviousNext_0").PerformClick()
        Assert.Equal("当初予算", Ctl(Of Label)(f, "lblNowEdit").Text)
        f.Dispose()
    End Sub

    <Fact>
    Public Sub OpeningBalanceIsSavedUpItsTotalsAndCopiedToLastYearOnClose()
        OpenData()
        Dim f As New 社福財務.frmEnt_Zandaka
        f.Show()
        ' 再計算 (its dialog's 実行) before any row is picked rebuilds the grid without an error.
        Dim t As New Timer With {.Interval = 100}
        ' Once the recalculation dialog appears, the timer stops and runs the dialog's
        ' comExecute_Click, as pressing 実行 would.
        AddHandler t.Tick, Sub()
                               For Each d As 社福財務.frmSys_ReCalculation In Application.OpenForms.OfType(Of 社福財務.frmSys_ReCalculation)().ToArray()
                                   t.Stop()
                                   Part007JudgmentTests.Invoke(d, "comExecute_Click", d.comExecute, EventArgs.Empty)
                               Next
                           End Sub
        t.Start()
        Part007JudgmentTests.Answered(Sub() Ctl(Of Button)(f, "comReView").PerformClick())
        t.Dispose()
        Dim grid As DataGridView = Ctl(Of DataGridView)(f, "gridZandaka")
        ' Column 6 holds the fixed code; cash 10111's row becomes current, so comAddNew saves to
        ' it.
        grid.CurrentCell = grid(1, grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(6).Value) = "10111").Index)
        Ctl(Of TextBox)(f, "txtTopZandaka").Text = "500000"
        Ctl(Of Button)(f, "comAddNew").PerformClick()
        ' The form is closed before 前年度残高 is read, because that copy is expected when the form
        ' closes.
        f.Close()
        Dim row As String = "FROM M_科目金額 WHERE 事業区分 = 1 AND 固定コード = "
        ' The 500,000 is summed up into 10100 and 80000 as well.
        Assert.Equal({500000D, 500000D, 500000D}, {"10111", "10100", "80000"}.Select(Function(c) CDec(Scalar("SELECT 期首残高 " & row & c))).ToArray())
        Assert.Equal(500000D, CDec(Scalar("SELECT 前年度残高 " & row & "10111")))
    End Sub

    <Fact>
    Public Sub CarriedForwardActivityBalanceIsSavedAndSummedUp()
        OpenData()
        Dim f As New 社福財務.frmEnt_Zandaka
        f.Show()
        ' The activity accounts are listed, so the 981000 row can be picked.
        Ctl(Of RadioButton)(f, "optKamokuPL").Checked = True
        Dim grid As DataGridView = Ctl(Of DataGridView)(f, "gridZandaka")
        grid.CurrentCell = grid(1, grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(6).Value) = "981000").Index)
        Ctl(Of TextBox)(f, "txtTopZandaka").Text = "300000"
        Ctl(Of Button)(f, "comAddNew").PerformClick()
        f.Close()
        ' The shipped data has no 130000 / 140000 rows: 990200 is the entered amount alone.
        Assert.Equal(300000D, CDec(Scalar("SELECT 期首残高 FROM M_科目金額 WHERE 事業区分 = 1 AND 固定コード = 990200")))
    End Sub

    <Fact>
    Public Sub PayableAccountIsSavedAsCreditUnderAccountsPayable()
        OpenData()
        Dim f As New 社福財務.frmEnt_MibaraiYokin
        f.Show()
        ' comAddNew starts a new entry before the code and name are typed.
        Ctl(Of Button)(f, "comAddNew").PerformClick()
        Ctl(Of TextBox)(f, "txtMibaraiCode").Text = "2201"
        Ctl(Of TextBox)(f, "txtMibaraiKamoku").Text = "未払A商店"
        Ctl(Of Button)(f, "comEntery").PerformClick()
        f.Dispose()
        ' The new account is saved as a credit account, with 借貸区分 1, under 90200.
        Assert.Equal(90200, CInt(Scalar("SELECT 集計先コード FROM M_科目 WHERE 科目コード = 2201 AND 借貸区分 = 1 AND 科目名 = '未払A商店'")))
    End Sub

End Class
