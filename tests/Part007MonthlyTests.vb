' 007 月次 prints: two April vouchers (現金 55,000 / 居宅介護料収入; 消耗器具備品費支出 11,000 / その他の未払金 with an internal
' 現金 / 普通預金 5,000) posted by 007's own 再計算 (ModuleReCalculation), then each print button; the report is read from frmPreview's pages.
Public Class Part007MonthlyTests

    Private Shared Sub OpenMonth()
        ' Opens DB_KAIKEI.MDB inside the folder that Part007Tests.NewDataFolder returns. It sets
        ' the period to April 2026 and adds two approved vouchers, then totals them with
        ' ReCalculation.
        Dim work As String = Part007Tests.NewDataFolder()
        Dim mdb As String = IO.Path.Combine(work, "DB_KAIKEI.MDB")
        社福財務.Data_Folder = work : 社福財務.ExeName = "netZaimu"
        社福財務.mdbName = mdb
        社福財務.FirstDay = #4/1/2026# : 社福財務.FinalDay = #3/31/2027#
        社福財務.OperateYear = 2026 : 社福財務.OperateMonth = 4 : 社福財務.BusinessType = 1
        ' As MDIForm1 sets them from the shipped Zaimu.INI (SelesTax=0).
        社福財務.SelesTax = True : 社福財務.SelectedTaxCode = 0 : 社福財務.SetNotTax()
        社福財務.DB = New ADODB.Connection
        社福財務.DB.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdb)
        ' As 伝票入力 saves them, approved (決裁) and registered (本登録); voucher 2's second row is an internal transfer (税区分 99).
        For Each v As String() In {New String() {"1", "2026-04-10 00:00:00", "55000", "1, 10111, 1111, 0, 55000, 310100, 5110, 1102, 55000, '4月分介護料'"},
                                   New String() {"2", "2026-04-20 00:00:00", "16000", "1, 620100, 6210, 5102, 11000, 90899, 2290, 0, 11000, '備品購入'"},
                                   New String() {"2", "", "", "2, 10111, 1111, 99, 5000, 10131, 1131, 99, 5000, '資金移動'"}}
            ' An entry with an empty date adds only a line. This one becomes RowID 2 of voucher 2,
            ' whose header amount is 16000 = 11000 + 5000.
            If v(1) <> "" Then 社福財務.DB.Execute("INSERT INTO M_仕訳伝票 (Code, 事業区分, 伝票No, 伝票日付, 詳細コード, 金額, 決裁日付, 保留伝票, 本登録) VALUES (" &
                                                  v(0) & ", 1, " & v(0) & ", '" & v(1) & "', " & v(0) & ", " & v(2) & ", '" & v(1) & "', 0, -1)")
            社福財務.DB.Execute("INSERT INTO M_仕訳伝票Sub (Code, 事業区分, 伝票No, 借方税率, 貸方税率, RowID, 借方固定コード, 借方科目コード, 借方税区分, 借方金額, " &
                               "貸方固定コード, 貸方科目コード, 貸方税区分, 貸方金額, 摘要) VALUES (" & v(0) & ", 1, " & v(0) & ", 0, 0, " & v(3) & ")")
        Next
        社福財務.MotocyouHandl = True
        社福財務.ModuleReCalculation.ReCalculation(New ProgressBar, New Label)
    End Sub

    ''' <summary>Shows the form and clicks the named buttons (after a ComboBox's name, the next name is the index it takes);
    ''' returns what the clicks showed: each report in frmPreview as the text of its pages, each message box's text.</summary>
    Friend Shared Function Click(f As Form, ParamArray names() As String) As List(Of String)
        Dim shown As New List(Of String)
        ' Each tick handles every visible form, so reports and messages are collected in the order
        ' they appear.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each o As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Visible).ToArray()
                                   If TypeOf o Is PPLib.frmPreview Then
                                       Dim file As String = IO.Path.GetTempFileName()
                                       ' The preview is saved as an Excel 2003 file and read back
                                       ' as text. The assertions read it as lines of a "**name"
                                       ' cell and its value, separated by a tab.
                                       CType(o, PPLib.frmPreview).ViewerControl1.SaveAs(file, AdvanceSoftware.VBReport7.xlsVersion.Excel2003)
                                       shown.Add(IO.File.ReadAllText(file))
                                       o.Close()
                                   ElseIf o.GetType().Name = "MessageBoxForm" Then
                                       shown.Add(CStr(o.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(o)))
                                       ' OK closes the box and lets the clicked button's handler
                                       ' carry on.
                                       o.DialogResult = DialogResult.OK
                                   End If
                               Next
                           End Sub
        t.Start()
        f.Show()
        ' A ComboBox takes the following name as its index. For example, "cmbPrintType", "1"
        ' selects index 1. Any other control found is clicked as a Button.
        For i As Integer = 0 To names.Length - 1
            ' Find searches nested controls and the first match is used, so an unknown name
            ' throws.
            Dim c As Control = f.Controls.Find(names(i), True)(0)
            If TypeOf c Is ComboBox Then
                i += 1
                CType(c, ComboBox).SelectedIndex = CInt(names(i))
            Else
                CType(c, Button).PerformClick()
            End If
        Next
        t.Stop()
        f.Close()
        Return shown
    End Function

    ''' <summary>The value of cell name on the report row whose key cell (科目名 ...) holds row: Cell(r, "**当月借方", "現金").</summary>
    Private Shared Function Cell(report As String, name As String, row As String, Optional key As String = "**科目名") As String
        Dim lines As String() = report.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
        ' The row is found by its key cell, and the suffix after the key is kept. For example,
        ' "**科目名(0,2)" holding 現金 gives "(0,2)", and the value is then read from "**当月借方(0,2)". A
        ' key with no suffix gives an empty suffix.
        Dim at As String = lines.First(Function(l) l.StartsWith(key) AndAlso l.Split(vbTab)(1).Trim() = row).Split(vbTab)(0).Substring(key.Length)
        ' First throws when the report has no such cell.
        Return lines.First(Function(l) l.StartsWith(name & at & vbTab)).Split(vbTab)(1)
    End Function

    <Fact>
    Public Sub MonthlyDetailAndBalancePrintsTotalTheVouchers()
        OpenMonth()
        社福財務.MenuButton.Parameter = 社福財務.frmMon_Meisai.print_Class.Meisai
        Dim r As List(Of String) = Click(New 社福財務.frmMon_Meisai, "comTaisyaku", "comSyusi", "comJigyou")
        ' 現金 has 60,000 debit: the 55,000 from voucher 1 plus the 5,000 internal transfer.
        Assert.Equal({"60,000", "0", "60,000"}, {Cell(r(0), "**当月借方", "現金"), Cell(r(0), "**当月貸方", "現金"), Cell(r(0), "**残高", "現金")})
        ' Assets are 60,000 less the 5,000 credited to the deposit, which gives 55,000. Net assets
        ' are 55,000 − 11,000 = 44,000.
        Assert.Equal({"55,000", "11,000", "44,000"}, {Cell(r(0), "**残高", "資産の部合計"), Cell(r(0), "**残高", "負債の部合計"), Cell(r(0), "**残高", "純資産の部合計")})
        Assert.Equal({"55,000", "11,000"}, {Cell(r(1), "**当月貸方", "事業活動収入計"), Cell(r(1), "**当月借方", "事業活動支出計")})
        Assert.Equal({"55,000", "11,000"}, {Cell(r(2), "**残高", "サービス活動収益計"), Cell(r(2), "**残高", "サービス活動費用計")})
        社福財務.MenuButton.Parameter = 社福財務.frmMon_Meisai.print_Class.Getuji
        r = Click(New 社福財務.frmMon_Meisai, "comTaisyaku")
        Assert.Contains("月次残高（貸借対照）", r(0))
        ' 11,000 + 44,000 = 55,000.
        Assert.Equal("55,000", Cell(r(0), "**残高", "負債及び純資産の部合計"))
    End Sub

    <Fact>
    Public Sub JournalPrintsEachVoucherWithItsTotalsAndFundsOnlyAccountsApart()
        OpenMonth()
        ' 伝票入力 saves an internal transfer's 税率 as Null.
        社福財務.DB.Execute("UPDATE M_仕訳伝票Sub SET 借方税率 = Null, 貸方税率 = Null WHERE 借方税区分 = 99")
        Dim d As New 社福財務.frmDiaryMenu
        d.Show()
        CType(d.Controls.Find("txtDay", True)(0), NumericUpDown).Value = 1
        ' Day 1 is chosen, and the journal prints both vouchers over two pages.
        Dim r As String = Click(d, "comPrint")(0)
        Assert.Contains("[仕訳伝票B5] 2 / 2", r)
        ' The transfer line's 税区分 99 prints as 内部取引. Voucher 2's business debit is 16,000 (11,000
        ' + 5,000).
        Assert.Contains("**摘要(0,2)" & vbTab & "資金移動" & vbCrLf & "**借方税区分(0,2)" & vbTab & "内部取引(サービス区分間)" & vbCrLf & "**貸方税区分(0,2)" & vbTab & "内部取引(サービス区分間)" & vbCrLf & "**事業貸借借方" & vbTab & "16,000", r)
        Assert.Contains("**摘要" & vbTab & "4月分介護料" & vbCrLf & "**貸方税区分" & vbTab & "未使用" & vbCrLf & "**事業貸借借方" & vbTab & "55,000" & vbCrLf & "**事業貸借貸方" & vbTab & "55,000" & vbCrLf & "**資金収支借方" & vbTab & "0", r)
        ' An account of the funds statement alone (no 事業集計先コード) puts its entry in the 資金収支 totals.
        社福財務.DB.Execute("UPDATE M_科目 SET 事業集計先コード = 0 WHERE 固定コード = 310100")
        d = New 社福財務.frmDiaryMenu
        d.Show()
        CType(d.Controls.Find("txtDay", True)(0), NumericUpDown).Value = 10
        r = Click(d, "comPrint")(0)
        ' Once 310100 has no business-activity target, voucher 1's 55,000 moves to the 資金収支 debit.
        Assert.Contains("**事業貸借借方" & vbTab & "0" & vbCrLf & "**事業貸借貸方" & vbTab & "0" & vbCrLf & "**資金収支借方" & vbTab & "55,000", r)
    End Sub

    <Fact>
    Public Sub JournalPrintsAOneSidedLineWithItsVoucher()
        OpenMonth()
        ' 伝票入力 saves an empty debit side as Null: voucher 2's second line keeps only its credit.
        社福財務.DB.Execute("UPDATE M_仕訳伝票Sub SET 借方固定コード = Null, 借方科目コード = Null, 借方金額 = Null WHERE 借方税区分 = 99")
        Dim d As New 社福財務.frmDiaryMenu
        d.Show()
        CType(d.Controls.Find("txtDay", True)(0), NumericUpDown).Value = 1
        Dim r As String = Click(d, "comPrint")(0)
        Assert.Contains("**摘要(0,2)" & vbTab & "資金移動", r)
        ' With the transfer's debit side gone, the business debit is 11,000, while the credit
        ' keeps 16,000.
        Assert.Contains("**事業貸借借方" & vbTab & "11,000" & vbCrLf & "**事業貸借貸方" & vbTab & "16,000", r)
    End Sub

    <Fact>
    Public Sub InternalTransactionDetailAndTotals()
        OpenMonth()
        Dim r As List(Of String) = Click(New 社福財務.frmMon_Exchange, "comMeisai", "comTaisyaku")
        Assert.Contains("**伝票番号" & vbTab & "    2- 2", r(0))
        Assert.Contains("**金額" & vbTab & "5,000", r(0))
        ' Inside 現金預金 the +5,000 and −5,000 cancel out to 0.
        Assert.Equal({"5,000", "-5,000", "0"}, {Cell(r(1), "**内部取引_99", "現金"), Cell(r(1), "**内部取引_99", "普通預金"), Cell(r(1), "**内部取引_99", "現金預金")})
    End Sub

    <Fact>
    Public Sub PayablesDetailAndBreakdown()
        OpenMonth()
        ' The payables detail is printed first, then again with print type 1 for the breakdown, so
        ' r(1) is the breakdown.
        Dim r As List(Of String) = Click(New 社福財務.frmMon_MisyuMeisai, "comPrintMibarai", "cmbPrintType", "1", "comPrintMibarai")
        Assert.Equal({"11,000", "11,000"}, {Cell(r(0), "**当月貸方", "その他の未払金"), Cell(r(0), "**残高", "合　　　　計")})
        Assert.Equal({"11,000", "備品購入"}, {Cell(r(1), "**貸方金額", "消耗器具備品費支出", "**相手科目名"), Cell(r(1), "**摘要", "消耗器具備品費支出", "**相手科目名")})
        Assert.Contains("**発生貸方" & vbTab & "11,000", r(1))
    End Sub

    <Fact>
    Public Sub TaxCategoryTablesOfTheStandardAndSimplifiedMethods()
        OpenMonth()
        ' cmbShisyutu and cmbUtiwake are clicked as buttons; a ComboBox would take the next name
        ' as its index. The reports come back as income, expense and breakdown.
        Dim r As List(Of String) = Click(New 社福財務.frmMon_Tax, "comSyunyu", "cmbShisyutu", "cmbUtiwake")
        Assert.Equal({"55000", "0"}, {Cell(r(0), "**課税_10", "収　入　合　計"), Cell(r(0), "**課税_8", "収　入　合　計")})
        Assert.Equal("11000", Cell(r(1), "**A課税支出_10", "支　出　合　計"))
        Assert.Equal("55000", Cell(r(2), "**課税", "居宅介護料収入"))
        ' User type 9 lists every account; each rate keeps its own column there too.
        社福財務.UserType = 9
        r = Click(New 社福財務.frmMon_Tax, "cmbShisyutu")
        社福財務.UserType = 0
        ' Each rate column is read for the one expense account. Only the _10 column holds its
        ' 11,000.
        Assert.Equal({"0", "11000", "0"}, {"_8", "_10", "_K8"}.Select(Function(c) Cell(r(0), "**A課税支出" & c, "消耗器具備品費支出")).ToArray())
        社福財務.SelectedTaxCode = 2
        r = Click(New 社福財務.frmMon_Tax, "comSyunyu")
        社福財務.SelectedTaxCode = 0
        ' SelectedTaxCode 2 prints the simplified income table instead.
        Assert.Contains("[簡易収入分類表_軽減]", r(0))
        Assert.Equal("55000", Cell(r(0), "**課税", "収　入　合　計"))
    End Sub

    <Fact>
    Public Sub EachTaxCategoryOfTheUsersListKeepsItsCode()
        ' With 課税区分 set by the user, 伝票入力's tax combos list these entries, each saved as GetTaxCode's code.
        社福財務.KazeiKubunUser = True
        Try
            社福財務.SetHonsokuKazei()
            For Each item As String In 社福財務.ArryTaxType
                ' Each entry is "code:name", and the part before the first colon must equal what
                ' GetTaxCode returns.
                Assert.Equal(CInt(item.Split(":"c)(0)), 社福財務.GetTaxCode(item))
            Next
        Finally
            社福財務.KazeiKubunUser = False
        End Try
    End Sub

    <Fact>
    Public Sub TaxCategoryTablesOfFiftyRowsPutTheTotalOnAPageOfTheirOwnSheet()
        ' Each copy of 310100 moves ID by k×100 and the codes by k, and gets a balance of 1, so
        ' every copy prints a row.
        OpenMonth()
        ' 42 more income accounts with a balance: 50 printed rows, a full page.
        For k As Integer = 1 To 42
            社福財務.DB.Execute("INSERT INTO M_科目 (ID, 固定コード, 科目コード, 表示コード, 科目名, 印刷科目名, 種別, 事業区分, 処理区分, 集計先コード, 収支集計先コード, 事業集計先コード, 使用, レベル) SELECT ID + " & k * 100 & ", 固定コード + " & k &
                               ", 科目コード + " & k & ", 表示コード + " & k & ", 科目名, 印刷科目名, 種別, 事業区分, 処理区分, 集計先コード, 収支集計先コード, 事業集計先コード, 使用, レベル FROM M_科目 WHERE 固定コード = 310100")
            社福財務.DB.Execute("INSERT INTO M_科目金額 (ID, 固定コード, 事業区分, 残高) VALUES (" & 1000 + k & ", " & 310100 + k & ", 1, 1)")
        Next
        Dim r As String = Click(New 社福財務.frmMon_Tax, "comSyunyu")(0)
        ' The 50 rows fill page 1, so the total lands on a second page.
        Assert.Contains("[本則_課税収入分類表_軽減] 2 / 2", r)
        社福財務.SelectedTaxCode = 2
        r = Click(New 社福財務.frmMon_Tax, "comSyunyu")(0)
        社福財務.SelectedTaxCode = 0
        Assert.Contains("[簡易収入分類表_軽減] 2 / 2", r)
    End Sub

    <Fact>
    Public Sub OutlineTotalsAskForTheTextFirst()
        OpenMonth()
        ' With no text entered, the only thing shown is the message; nothing is printed.
        Assert.Equal({"摘要を入力してください。"}, Click(New 社福財務.frmMon_OutLine, "comPrint"))
        Dim o As New 社福財務.frmMon_OutLine
        o.Show()
        o.Controls.Find("txtOutLine", True)(0).Text = "4"
        ' Text "4" matches only voucher 1's 摘要, so 備品購入 is left out.
        Dim r As String = Click(o, "comPrint")(0)
        Assert.Contains("**摘要" & vbTab & "4月分介護料", r)
        Assert.DoesNotContain("備品購入", r)
        Assert.Equal("55000", Cell(r, "**金額", "合計", "**貸方科目名"))
    End Sub

    <Fact>
    Public Sub ReportCheckAgreesUntilAnAccountLeavesTheFunds()
        OpenMonth()
        Dim f As New 社福財務.frmMon_Check
        f.Show()
        Dim v As Func(Of String, String) = Function(n) f.Controls.Find(n, True)(0).Text
        ' Before any exclusion, each check pair agrees: 55,000 with 55,000 and 44,000 with 44,000.
        Assert.Equal({"55,000", "55,000", "44,000", "44,000"}, {v("labelCheck3_0"), v("labelCheck3_1"), v("labelCheck1_2"), v("labelCheck1_3")})
        Assert.DoesNotContain("整合性がとれていません", v("lblList"))
        f.Close()
        ' 支払資金除去科目設定 (frmMon_Check_1) keeps 流動資産 left out of the funds as S_科目登録 Code 100.
        社福財務.DB.Execute("INSERT INTO S_科目登録 (ID, Code, 固定コード, Memo) VALUES (3, 100, 10111, '現金')")
        f = New 社福財務.frmMon_Check
        f.Show()
        ' With 10111 excluded, its 60,000 balance is shown apart, and 44,000 − 60,000 gives
        ' −16,000.
        Assert.Equal({"60,000", "-16,000"}, {v("labelCheck1_4"), v("labelCheck1_2")})
        Assert.Contains("貸借対照表と資金収支計算書の" & vbCrLf & "整合性がとれていません。" & vbCrLf & "差額：-60,000円", v("lblList"))
        f.Close()
    End Sub

    <Fact>
    Public Sub ReportCheckComparesTheBalanceSheetCarryForwardWithTheActivityStatement()
        OpenMonth()
        ' Opening balances: 純資産の部合計 11,000 (基本金 10,000 and a 次期繰越活動増減差額 of 1,000 that the P/L's 前期繰越 lacks).
        社福財務.DB.Execute("UPDATE M_科目金額 SET 残高 = 1000 WHERE 固定コード = 990000")
        社福財務.DB.Execute("UPDATE M_科目金額 SET 残高 = 11000 WHERE 固定コード = 990100")
        Dim f As New 社福財務.frmMon_Check
        f.Show()
        Dim v As Func(Of String, String) = Function(n) f.Controls.Find(n, True)(0).Text
        ' The first figure is the second plus 990000's opening balance of 1,000. The two figures
        ' differ, so the message names the activity statement.
        Assert.Equal({"45,000", "44,000"}, {v("labelCheck2_0"), v("labelCheck2_1")})
        Assert.Contains("貸借対照表と事業活動収支計算書の", v("lblList"))
        f.Close()
    End Sub

    <Fact>
    Public Sub PayablesDetailOfAFullPagePrintsItsTotalOnTheNextPage()
        OpenMonth()
        ' 51 accounts under 未払金 (100 each) and その他の未払金 after them fill the page's 52 rows.
        For i As Integer = 1 To 51
            社福財務.DB.Execute("INSERT INTO M_科目 (ID, 固定コード, 科目コード, 表示コード, 科目名, 印刷科目名, 種別, 事業区分, 処理区分, 集計先コード, 使用) VALUES (" &
                               (900 + i) & ", " & (90200 + i) & ", " & (2200 + i) & ", " & (90200 + i) & ", '未払" & i & "', '未払" & i & "', 1, 1, -1, 90200, -1)")
            社福財務.DB.Execute("INSERT INTO M_科目金額 (ID, 固定コード, 事業区分, 残高) VALUES (" & (900 + i) & ", " & (90200 + i) & ", 1, 100)")
        Next
        ' The 51 new accounts and その他の未払金 make the 52 rows that fill page 1.
        Dim r As String = Click(New 社福財務.frmMon_MisyuMeisai, "comPrintMibarai")(0)
        Assert.Equal("11,000", Cell(r, "**当月貸方", "その他の未払金"))
        ' Reading starts at the second page's header, so the total found there is 51 × 100 +
        ' 11,000 = 16,100.
        Assert.Equal("16,100", Cell(r.Substring(r.IndexOf("[明細表] 2 / 2")), "**残高", "合　　　　計"))
    End Sub

End Class
