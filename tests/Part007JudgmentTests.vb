' 007 決裁処理 (frmIpt_Judgment) and 元帳転記 (frmIpt_MotocyouPosting), on a data folder made from 007_part/data
' with vouchers of 2026/4/10 written as 伝票入力 writes them.
Public Class Part007JudgmentTests

    ''' <summary>
    ''' Each row's fields are joined with "|" in SELECT order, and rows are joined with ";", so
    ''' "1|True;2|True" means two rows of two columns. Convert.ToString turns a Null field into
    ''' empty text, and a query with no rows gives "".
    ''' </summary>
    Friend Shared Function Rows(sql As String) As String
        Dim rs As New ADODB.Recordset, lines As New List(Of String)
        ' The query runs on the shared 社福財務.DB connection, so a data file must have been opened
        ' (NewData or OpenMonth) before any call.
        rs.Open(sql, 社福財務.DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Do Until rs.EOF
            lines.Add(String.Join("|", Enumerable.Range(0, rs.Fields.Count).Select(Function(i) Convert.ToString(rs.Fields(i).Value))))
            rs.MoveNext()
        Loop
        Return String.Join(";", lines)
    End Function

    ''' <summary>
    ''' Calls a non-public instance method by name with the arguments as given, so a handler such as
    ''' comSelectJudg_Click runs as a click would. It returns the method's result, which is Nothing
    ''' for a Sub.
    ''' </summary>
    Friend Shared Function Invoke(target As Object, name As String, ParamArray args As Object()) As Object
        Return target.GetType().GetMethod(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(target, args)
    End Function

    ''' <summary>Runs the action, answering each message box it shows with Yes (OK); returns their texts.</summary>
    Friend Shared Function Answered(action As Action) As List(Of String)
        Dim texts As New List(Of String)
        ' A Forms timer ticks on this thread's message loop, so it only fires while the action
        ' pumps messages, as a modal message box does.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               ' Message boxes are matched by type name and their text is read
                               ' from the private msgbox_text field. ToArray takes a snapshot
                               ' first, because closing a box changes OpenForms while the loop
                               ' runs.
                               For Each m As Form In Application.OpenForms.Cast(Of Form).Where(Function(x) x.GetType().Name = "MessageBoxForm").ToArray()
                                   texts.Add(CStr(m.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(m)))
                                   ' Setting DialogResult ends the box's modal loop, so the code
                                   ' that showed it carries on as if Yes were pressed.
                                   m.DialogResult = DialogResult.Yes
                               Next
                           End Sub
        t.Start()
        action()
        ' The timer is stopped so that boxes shown after the action are not answered; the list is
        ' empty when no box appeared.
        t.Stop()
        Return texts
    End Function

    ''' <summary>A new data file with vouchers (debit fixed code, credit fixed code, amount), all of 2026/4/10.</summary>
    Friend Shared Function NewData(ParamArray vouchers As Integer()()) As String
        ' The data folder is found three levels above the test binaries.
        Dim data As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../007_part/data"))
        ' Each call makes a new temp folder named "judg_" plus a hyphenless GUID, so no two tests
        ' share a database file.
        Dim mdb As String = IO.Path.Combine(IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "judg_" & Guid.NewGuid().ToString("N"))).FullName, "DB_KAIKEI.MDB")
        For Each sql As String In {"schema_kaikei.sql", "seed_kaikei.sql"}
            ' The schema must be read before the seed. -bail stops at the first failing statement,
            ' and WaitForExit makes sure the file is complete before the connection opens it.
            Process.Start(New ProcessStartInfo("sqlite3", "-bail """ & mdb & """ "".read '" & data & "/" & sql & "'""") With {.UseShellExecute = False}).WaitForExit()
        Next
        社福財務.ExeName = "netZaimu" : 社福財務.mdbName = mdb : 社福財務.TempMdbName = IO.Path.Combine(IO.Path.GetDirectoryName(mdb), "DB_NEXT_KAIKEI.MDB")
        社福財務.FirstDay = #4/1/2026# : 社福財務.FinalDay = #3/31/2027#
        社福財務.OperateYear = 2026 : 社福財務.OperateMonth = 4 : 社福財務.BusinessType = 1
        社福財務.DB = New ADODB.Connection
        社福財務.DB.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdb)
        社福財務.ClassLoging.LOG_DB = 社福財務.DB
        ' Voucher n (counting from 1) gets n as its Code, 伝票No and 詳細コード. It is stored unapproved
        ' (本登録 False), and its one line takes each side's 科目コード from M_科目 by fixed code. For
        ' example, {610100, 10131, 50000} debits 610100 and credits 10131 with 50000 each. A fixed
        ' code with no account gives the voucher no line at all.
        For n As Integer = 1 To vouchers.Length
            Dim v As Integer() = vouchers(n - 1)
            社福財務.DB.Execute(String.Format("INSERT INTO M_仕訳伝票 (Code, 事業区分, 伝票No, 伝票日付, 詳細コード, 金額, 保留伝票, 本登録, RecordLock) VALUES ({0}, 1, {0}, #2026/04/10#, {0}, {1}, False, False, False)", n, v(2)))
            社福財務.DB.Execute(String.Format("INSERT INTO M_仕訳伝票Sub (Code, 事業区分, 伝票No, RowID, 借方固定コード, 借方科目コード, 借方金額, 貸方固定コード, 貸方科目コード, 貸方金額) SELECT {0}, 1, {0}, 1, {1}, d.科目コード, {3}, {2}, c.科目コード, {3} FROM M_科目 d, M_科目 c WHERE d.事業区分 = 1 AND d.固定コード = {1} AND c.事業区分 = 1 AND c.固定コード = {2}", n, v(0), v(1), v(2)))
        Next
        Return mdb
    End Function

    ''' <summary>決裁処理 as the user runs it: the chosen rows approved with 一括決裁, then 元帳転記's own pass.</summary>
    Friend Shared Sub ApproveAndPost(ParamArray numbers As Integer())
        Dim f As New 社福財務.frmIpt_Judgment
        f.Show()
        ' DoEvents lets the form's load and show handlers run, so ListView1 is filled before it is
        ' read.
        Application.DoEvents()
        For Each item As ListViewItem In f.ListView1.Items
            ' Mid is 1-based, so the voucher number is read from the item name after its first
            ' five characters. Items whose number is listed become selected and all the others are
            ' deselected.
            item.Selected = numbers.Contains(CInt(Mid(item.Name, 6)))
        Next
        Invoke(f, "comSelectJudg_Click", f.comSelectJudg, EventArgs.Empty)
        社福財務.ModuleXlsReport.RptListCreate(False)
        Dim posting As New 社福財務.frmIpt_MotocyouPosting
        ' The posting form is never shown: MoveMotocyou is called directly and must return 0.
        Assert.Equal(0, Invoke(posting, "MoveMotocyou"))
        posting.Dispose()
        f.Close()
    End Sub

    <Fact>
    Public Sub PostingMovesApprovedVouchersToTheLedgerAndLeavesTheUnapprovedOne()
        NewData({610100, 10131, 50000}, {10111, 310100, 20000}, {610100, 10111, 30000})
        ApproveAndPost(1, 2)
        ' Only the approved vouchers 1 and 2 become 本登録.
        Assert.Equal("1|True;2|True;3|False", Rows("SELECT 伝票No, 本登録 FROM M_仕訳伝票 ORDER BY 伝票No"))
        Assert.Equal("1|610100|50000|10131;2|10111|20000|310100", Rows("SELECT 伝票番号, 借方科目, 借方金額, 貸方科目 FROM M_元帳 ORDER BY ID"))
        ' The totals come from vouchers 1 and 2 only. 10111 has 20000 debit from voucher 2, and
        ' 10131 has 50000 credit from voucher 1; the unapproved 30000 is in neither total.
        Assert.Equal("10111|20000|0;10131|0|50000;310100|0|20000;610100|50000|0",
                     Rows("SELECT 固定コード, 借方計, 貸方計 FROM T_集計 WHERE 固定コード IN (10111, 10131, 310100, 610100) ORDER BY 固定コード"))
    End Sub

    <Fact>
    Public Sub DayTotalsOfTheApprovedVouchersBalance()
        NewData({610100, 10131, 50000}, {10111, 310100, 20000})
        Dim f As New 社福財務.frmIpt_Judgment
        f.Show()
        Application.DoEvents()
        Invoke(f, "comAllSelect_Click", f.comAllSelect, EventArgs.Empty)
        Invoke(f, "comSelectJudg_Click", f.comSelectJudg, EventArgs.Empty)
        f.Close()
        社福財務.ModuleXlsReport.RptListCreate(False)
        ' Both approved vouchers count on both sides: 50000 + 20000 = 70000.
        Assert.Equal("70000|70000", Rows("SELECT SUM(発生借方), SUM(発生貸方) FROM RPT_日計表伝票"))
    End Sub

    <Fact>
    Public Sub PostingWithNothingApprovedShowsTheProgramsMessage()
        NewData({610100, 10131, 50000})
        Dim f As New 社福財務.frmIpt_Judgment
        f.Show()
        Application.DoEvents()
        ' No voucher is approved, so 元帳転記 answers with its own message and posts nothing.
        Dim texts As List(Of String) = Answered(Sub() Invoke(f, "comToroku_Click", f.comToroku, EventArgs.Empty))
        f.Close()
        Assert.Equal({"該当する伝票はありませんでした。"}, texts)
        Assert.Equal("0", Rows("SELECT COUNT(*) FROM M_元帳"))
    End Sub

    <Fact>
    Public Sub PostingThroughItsPagesReturnsToJudgmentWhichListsWhatIsLeft()
        NewData({610100, 10131, 50000}, {10111, 310100, 20000})
        Dim listed As String = Nothing
        ' The forms run on a thread of their own, so a ShowDialog that never returns fails the test instead of holding it.
        Dim th As New Threading.Thread(
            Sub()
                Dim f As New 社福財務.frmIpt_Judgment, clicked As New List(Of Form)
                ' The timer is created on the new thread, so it ticks in the message loop that
                ' ShowDialog starts there.
                Dim t As New Timer With {.Interval = 300}
                AddHandler t.Tick,
                    Sub()
                        For Each mb As Form In Application.OpenForms.Cast(Of Form).Where(Function(o) o.GetType().Name = "MessageBoxForm").ToArray()
                            mb.DialogResult = DialogResult.Yes
                        Next
                        ' Not from the DoEvents of a page's Shown: the page is not ready yet.
                        If New StackTrace().GetFrames().Any(Function(fr) fr.GetMethod().Name Like "*_Shown") Then Return
                        ' The page in front is the last visible form whose name starts with
                        ' frmIpt_.
                        Dim page As Form = Application.OpenForms.Cast(Of Form).LastOrDefault(Function(o) o.Visible AndAlso o.Name Like "frmIpt_*")
                        ' Once four different pages (this form included) have been clicked and
                        ' this form is back in front, the voucher numbers left in its list are
                        ' recorded. Closing the form then ends ShowDialog and lets the thread
                        ' finish.
                        If page Is f AndAlso clicked.Count = 4 Then listed = String.Join(",", f.ListView1.Items.Cast(Of ListViewItem).Select(Function(i) i.SubItems(1).Text)) : f.Close()
                        ' A page that was already clicked is left alone until a new page comes to
                        ' the front.
                        If page Is Nothing OrElse clicked.Contains(page) Then Return
                        ' Voucher 1 approved (一括決裁), 元帳転記, then each page's 次へ and 開始, clicked as the user does.
                        If page Is f Then f.ListView1.Items(0).Selected = True : Invoke(f, "comSelectJudg_Click", f.comSelectJudg, EventArgs.Empty)
                        clicked.Add(page)
                        ' comToroku is used on 決裁処理, comStart on the posting form, and comClose on
                        ' any other page.
                        Dim b As Button = CType(page.Controls.Find(If(page Is f, "comToroku", If(page.Name = "frmIpt_MotocyouPosting", "comStart", "comClose")), True)(0), Button)
                        ' BeginInvoke posts the click, so this tick returns before the click opens
                        ' its own modal loop.
                        page.BeginInvoke(New Action(AddressOf b.PerformClick))
                    End Sub
                t.Start()
                f.ShowDialog()
                t.Stop()
            End Sub) With {.IsBackground = True}
        th.Start()
        ' The thread is a background thread, so if it hangs it does not keep the test process
        ' alive after the 60-second wait runs out.
        Assert.True(th.Join(60000), "決裁処理's ShowDialog has not returned after 元帳転記")
        ' Only voucher 2, which was never approved, is still listed.
        Assert.Equal("2", listed)
        Assert.Equal("1|610100|50000", Rows("SELECT 伝票番号, 借方科目, 借方金額 FROM M_元帳"))
    End Sub

    <Fact>
    Public Sub PostingReserveLinesWithOneSideOnlyIsNotRolledBack()
        ' 880000 only debited, 850000 only credited: the other side of each new total reads Null.
        NewData({880000, 10111, 10000}, {10111, 850000, 5000})
        ' No message box may appear, so posting finishes without showing an error.
        Assert.Empty(Answered(Sub() ApproveAndPost(1, 2)))
        ' The missing side of each one-sided total reads 0.
        Assert.Equal("850000|0|5000;880000|10000|0", Rows("SELECT 固定コード, 借方計, 貸方計 FROM T_集計 WHERE 固定コード IN (850000, 880000) ORDER BY 固定コード"))
        ' The count difference is 0 only when no ID appears twice in T_集計.
        Assert.Equal("0", Rows("SELECT COUNT(*) - COUNT(DISTINCT ID) FROM T_集計"))
    End Sub

    <Fact>
    Public Sub EditingAPhraseToTheNumberOfAnotherKeepsTheOther()
        NewData()
        社福財務.DB.Execute("INSERT INTO M_摘要 (コード, 摘要, カナ分類) VALUES (1, '家賃', 'ﾔ'), (2, '電話代', 'ﾃ')")
        Dim f As New 社福財務.frmIpt_OutLine_Ent
        f.Show()
        Application.DoEvents()
        ' The grid's double-click handler is called with no sender. The number is then changed to
        ' 2, which the other phrase already holds.
        Invoke(f, "grdTekiyou_DoubleClick", Nothing, EventArgs.Empty)
        f.Controls.Find("txtNo", True)(0).Text = "2"
        Dim texts As List(Of String) = Answered(Sub() Invoke(f, "comInsert_Click", Nothing, EventArgs.Empty))
        f.Close()
        Assert.Equal({"No.が重複しています。"}, texts)
        ' Both phrases stay as they were.
        Assert.Equal("1|家賃;2|電話代", Rows("SELECT コード, 摘要 FROM M_摘要 ORDER BY コード"))
    End Sub

    <Fact>
    Public Sub PhraseListPrintsTheAccountOfAPhraseForEveryCategory()
        NewData()
        ' 家賃 for 現金 in every category (事業区分 Null), as the grid shows it.
        社福財務.DB.Execute("INSERT INTO M_摘要 (コード, 摘要, カナ分類, 適用科目) VALUES (1, '家賃', 'ﾔ', 10111)")
        Dim r As String = Part007MonthlyTests.Click(New 社福財務.frmIpt_OutLine_Ent, "comPrint")(0)
        Assert.Contains("**対照科目名" & vbTab & "現金" & vbCrLf & "**事業区分名" & vbTab & "全ての区分", r)
    End Sub

    <Fact>
    Public Sub JudgmentOpensReadOnlyWhileItsUserHasItOnAnotherComputer()
        NewData()
        社福財務.DB.Execute("INSERT INTO R_LOG (LOG_NO, COMPUTER_NAME, USER_NAME, OPTION_1) VALUES (3, 'OTHER-PC', '" & Environment.UserName.Replace("'", "''") & "', 1)")
        Dim f As New 社福財務.frmIpt_Judgment
        ' Show runs inside Answered because the in-use warning appears while the form opens.
        Dim texts As List(Of String) = Answered(Sub()
                                                    f.Show()
                                                    Application.DoEvents()
                                                End Sub)
        Assert.Contains(texts, Function(t) t.Contains("他のコンピュータで使用中"))
        Assert.False(f.comToroku.Enabled)
        f.Close()
    End Sub

End Class
