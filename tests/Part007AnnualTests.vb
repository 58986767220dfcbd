' 007 年次更新 and 分析: on a data folder made from 007_part/data, an April voucher posted by 007's 再計算
' and closed by its 月次更新 step (SetZandaka), a May voucher posted, a budget in 予算額1; then the next-year file,
' 発生額推移 (TRANSFORM ... PIVOT, read from frmPreview) and 予算管理 (its grid).
Public Class Part007AnnualTests

    ''' <summary>
    ''' Builds the shared fixture on a fresh data folder. It sets a 600,000 budget for 310100 in
    ''' both M_科目金額 and M_予算, then posts two vouchers that each debit cash 10111 and credit 310100,
    ''' running ReCalculation after each. April is closed between the two, so cash ends at 55,000 +
    ''' 20,000 = 75,000, split over a closed April and an open May.
    ''' </summary>
    Private Shared Sub TwoMonths()
        Dim work As String = Part007Tests.NewDataFolder()
        Dim mdb As String = IO.Path.Combine(work, "DB_KAIKEI.MDB")
        社福財務.Data_Folder = work : 社福財務.ExeName = "netZaimu"
        社福財務.mdbName = mdb : 社福財務.TempMdbName = IO.Path.Combine(work, "DB_NEXT_KAIKEI.MDB")
        社福財務.FirstDay = #4/1/2026# : 社福財務.FinalDay = #3/31/2027# : 社福財務.EndDate = #3/31/2027#
        社福財務.OperateYear = 2026 : 社福財務.OperateMonth = 4 : 社福財務.BusinessType = 1
        社福財務.DB = New ADODB.Connection
        社福財務.DB.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdb)
        社福財務.DB.Execute("UPDATE M_科目金額 SET 予算額1 = 600000 WHERE 固定コード = 310100")
        社福財務.DB.Execute("INSERT INTO M_予算 (事業区分, 固定コード, 設定回数, 予算額) VALUES (1, 310100, 1, 600000)")
        社福財務.MotocyouHandl = True
        ' 現金 / 居宅介護料収入: 55,000 on 4/10, 20,000 on 5/12.
        For Each v As String() In {New String() {"1", "2026-04-10", "55000"}, New String() {"2", "2026-05-12", "20000"}}
            社福財務.DB.Execute("INSERT INTO M_仕訳伝票 (Code, 事業区分, 伝票No, 伝票日付, 詳細コード, 金額, 決裁日付, 保留伝票, 本登録) VALUES (" &
                              v(0) & ", 1, " & v(0) & ", '" & v(1) & "', " & v(0) & ", " & v(2) & ", '" & v(1) & "', 0, -1)")
            社福財務.DB.Execute("INSERT INTO M_仕訳伝票Sub (Code, 事業区分, 伝票No, RowID, 借方固定コード, 借方科目コード, 借方税区分, 借方金額, " &
                              "貸方固定コード, 貸方科目コード, 貸方税区分, 貸方金額, 摘要) VALUES (" & v(0) & ", 1, " & v(0) &
                              ", 1, 10111, 1111, 0, " & v(2) & ", 310100, 5110, 1102, " & v(2) & ", '介護料')")
            社福財務.ModuleReCalculation.ReCalculation(New ProgressBar, New Label)
            ' The close runs after April's recalculation and before the May voucher is inserted,
            ' so SetZandaka keeps only the 55,000. With OperateMonth then 5, the second
            ' ReCalculation counts the 20,000 as May.
            If v(0) = "1" Then
                ' 月次更新's steps (frmMon): keep the month's balances, close it, open May.
                社福財務.SetZandaka(2026, 4, 1, New ProgressBar)
                社福財務.DB.Execute("UPDATE M_月次締 SET 処理フラグ = True")
                社福財務.DB.Execute("INSERT INTO M_月次締 (ID, 事業区分, Year, Month, 処理フラグ) VALUES (2, 1, 2026, 5, False)")
                社福財務.OperateMonth = 5
            End If
        Next
    End Sub

    ''' <summary>
    ''' Opens its own connection to the given file and returns the first column of the first row, so
    ''' it can read the next-year file that 社福財務.DB is not open on.
    ''' </summary>
    Private Shared Function Scalar(file As String, sql As String) As Object
        Dim con As New ADODB.Connection, rs As New ADODB.Recordset
        con.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & file)
        rs.Open(sql, con, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Scalar = rs(0).Value
        rs.Close() : con.Close()
    End Function

    <Fact>
    Public Sub NextYearCarriesOverBalances()
        TwoMonths()
        Assert.Equal(社福財務.ErrorFlag.Ok, 社福財務.frmSys_InitializNextDB.MakeTempDB())
        ' 期首残高 in the new year is this year's closing cash: 55,000 + 20,000 = 75,000.
        Assert.Equal(75000D, CDec(Scalar(社福財務.TempMdbName, "SELECT 期首残高 FROM M_科目金額 WHERE 固定コード = 10111 AND 事業区分 = 1")))
        ' The 600,000 set in 予算額1 this year is not carried into the new year's file.
        Assert.Equal(0D, CDec(Scalar(社福財務.TempMdbName, "SELECT 予算額1 FROM M_科目金額 WHERE 固定コード = 310100 AND 事業区分 = 1")))
    End Sub

    <Fact>
    Public Sub ChangePivotsTwoMonths()
        TwoMonths()
        Dim text As String = ""
        ' A Windows Forms timer ticks only from a message loop, so the preview is caught while the
        ' print click is still running. The handler stops the timer, copies the viewer's text and
        ' closes the preview.
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                   If TypeOf f Is PPLib.frmPreview Then
                                       t.Stop()
                                       ' The viewer's first TextBox lists the report's fields as
                                       ' "**name(column,row)", a tab and the formatted value, one
                                       ' per line, which is the shape the assertion matches.
                                       text = CType(f, PPLib.frmPreview).ViewerControl1.Controls.OfType(Of TextBox)().First().Text
                                       f.Close()
                                   End If
                               Next
                           End Sub
        t.Start()
        Using f As New 社福財務.frmAlz_Change
            f.Show()
            CType(f.Controls.Find("comPrintJigyou", True)(0), Button).PerformClick()
        End Using
        ' 居宅介護料収入 (row 3): April from H_残高, May from this month's T_集計, one pivot column each.
        Assert.Contains("**科目名(0,3)" & vbTab & "　居宅介護料収入" & vbCrLf & "**月金額1(0,3)" & vbTab & "55,000" & vbCrLf & "**月金額2(0,3)" & vbTab & "20,000", text)
    End Sub

    <Fact>
    Public Sub BudgetAgainstActual()
        TwoMonths()
        Using f As New 社福財務.frmAlz_Yosan
            f.Show()
            CType(f.Controls.Find("comDisplay", True)(0), Button).PerformClick()
            Dim grid As DataGridView = CType(f.Controls.Find("gridYosan", True)(0), DataGridView)
            ' Trim lets the row match even if the name is indented, as the full-width space before
            ' 科目名 in the pivot text is.
            Dim row As DataGridViewRow = grid.Rows.Cast(Of DataGridViewRow).First(Function(r) CStr(r.Cells(0).Value).Trim() = "居宅介護料収入")
            ' Columns 1 to 4 are the budget 600,000, the actual 75,000, the remainder 600,000 −
            ' 75,000 = 525,000, and 75,000 / 600,000 = 12.50 percent.
            Assert.Equal({"600,000", "75,000", "525,000", "12.50"}, Enumerable.Range(1, 4).Select(Function(i) CStr(row.Cells(i).FormattedValue)).ToArray())
        End Using
    End Sub

End Class
