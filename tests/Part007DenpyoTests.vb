' 007 伝票入力 / 伝票修正 (frmIpt_Denpyo): vouchers typed into the form and saved through its own handlers,
' on a data folder made from 007_part/data.
Public Class Part007DenpyoTests

    ''' <summary>
    ''' Returns the first control of that name at any depth. Find gives an empty array when there is
    ''' none, so indexing it throws.
    ''' </summary>
    Private Shared Function Ctl(Of T As Control)(f As Form, name As String) As T
        Return CType(f.Controls.Find(name, True)(0), T)
    End Function

    ''' <summary>
    ''' Joins rows with ";" and fields with "|", always reading 社福財務.DB.
    ''' </summary>
    Private Shared Function Rows(sql As String) As String
        Dim rs As New ADODB.Recordset, lines As New List(Of String)
        rs.Open(sql, 社福財務.DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Do Until rs.EOF
            lines.Add(String.Join("|", Enumerable.Range(0, rs.Fields.Count).Select(Function(i) CStr(rs.Fields(i).Value))))
            rs.MoveNext()
        Loop
        Return String.Join(";", lines)
    End Function

    ''' <summary>A new data folder; then the form opened as 伝票入力 (0) or 伝票修正 (1) from the menu.</summary>
    Private Shared Function OpenForm(parameter As Integer, Optional newData As Boolean = True) As Form
        ' With newData False, the previous form's database stays open, so 伝票修正 finds the voucher
        ' just saved.
        If newData Then
            Dim data As String = IO.Path.GetFullPath(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "../../../007_part/data"))
            Dim mdb As String = IO.Path.Combine(IO.Path.GetTempPath(), "denpyo_" & Guid.NewGuid().ToString("N") & ".mdb")
            For Each sql As String In {"schema_kaikei.sql", "seed_kaikei.sql"}
                ' Runs the schema and then the seed, each in its own sqlite3 run against the new
                ' file.
                Process.Start(New ProcessStartInfo("sqlite3", "-bail """ & mdb & """ "".read '" & data & "/" & sql & "'""") With {.UseShellExecute = False}).WaitForExit()
            Next
            社福財務.FirstDay = #4/1/2026# : 社福財務.FinalDay = #3/31/2027#
            社福財務.OperateYear = 2026 : 社福財務.OperateMonth = 4 : 社福財務.BusinessType = 1
            社福財務.DB = New ADODB.Connection
            社福財務.DB.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdb)
            社福財務.ClassLoging.LOG_DB = 社福財務.DB
        End If
        社福財務.MenuButton.Parameter = parameter
        Dim f As New 社福財務.frmIpt_Denpyo
        f.Show()
        ' Lets the messages queued by Show be handled before the test types into the form.
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>Types text into a box of the entry rows and leaves it, as the user does.</summary>
    Private Shared Sub Type(f As Form, box As String, text As String, leave As String)
        Dim tb As TextBox = Ctl(Of TextBox)(f, box)
        tb.Text = text
        ' The Leave handler is called by reflection with the box as sender, because no real focus
        ' change happens in the test.
        f.GetType().GetMethod(leave, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(f, {tb, EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Types one line: debit code, amount, credit code. Only the debit amount is typed, and the
    ''' saved rows show the credit amount equal to it.
    ''' </summary>
    Private Shared Sub TypeLine(f As Form, row As Integer, codeA As String, money As String, codeB As String)
        Type(f, "_txtKanjyoCodeA_" & row, codeA, "txtKanjyoCodeA_Leave")
        Type(f, "_txtMoneyA_" & row, money, "txtMoneyA_Leave")
        ' The credit code box is passed through the same txtKanjyoCodeA_Leave handler as the debit
        ' code.
        Type(f, "_txtKanjyoCodeB_" & row, codeB, "txtKanjyoCodeA_Leave")
    End Sub

    <Fact>
    Public Sub SavingAVoucherWritesItsRows()
        Dim f As Form = OpenForm(0)
        TypeLine(f, 0, "6110", "50000", "1131")
        Type(f, "_txtOutLine_0", "4月分 給料", "txtOutLine_Leave")
        TypeLine(f, 1, "1111", "20000", "5110")
        Ctl(Of Button)(f, "comEntry").PerformClick()
        f.Dispose()
        ' One voucher, numbered 1, whose 金額 is 50,000 + 20,000 = 70,000.
        Assert.Equal("1|70000", Rows("SELECT 伝票No, 金額 FROM M_仕訳伝票"))
        ' Codes are saved with their fixed codes: 6110 → 610100, 1131 → 10131, 1111 → 10111 and
        ' 5110 → 310100. Only the first line has an 摘要.
        Assert.Equal("1|610100|6110|50000|10131|1131|50000|4月分 給料;2|10111|1111|20000|310100|5110|20000|",
                     Rows("SELECT RowID, 借方固定コード, 借方科目コード, 借方金額, 貸方固定コード, 貸方科目コード, 貸方金額, 摘要 FROM M_仕訳伝票Sub WHERE 伝票No = 1 ORDER BY RowID"))
    End Sub

    <Fact>
    Public Sub WrongKamokuCodeIsRefused()
        Dim f As Form = OpenForm(0)
        ' KamokuToKotei's message box (科目が存在しません。) is closed as the user would.
        Dim before As List(Of Form) = Application.OpenForms.Cast(Of Form).ToList()
        ' Every form that opens after the snapshot is closed, which takes down the refusal's
        ' message box so Type can return.
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each m As Form In Application.OpenForms.Cast(Of Form).Except(before).ToArray()
                                   m.Close()
                               Next
                           End Sub
        t.Start()
        Type(f, "_txtKanjyoCodeA_0", "9999", "txtKanjyoCodeA_Leave")
        t.Stop()
        ' After the refusal, the code box, the name label and StrData(0, 0) are all empty.
        Dim left As String = Ctl(Of TextBox)(f, "_txtKanjyoCodeA_0").Text & "|" & Ctl(Of Label)(f, "_lblKanjyoNameA_0").Text & "|" & 社福財務.StrData(0, 0)
        f.Dispose()
        Assert.Equal("||", left)
    End Sub

    <Fact>
    Public Sub CorrectionChangesTheSavedAmounts()
        Dim f As Form = OpenForm(0)
        TypeLine(f, 0, "6110", "50000", "1131")
        Ctl(Of Button)(f, "comEntry").PerformClick()
        f.Dispose()
        ' Reopened as 伝票修正 on the same data, the form loads voucher 1, so its first debit code
        ' shows 6110.
        f = OpenForm(1, False)
        Dim shownCode As String = Ctl(Of TextBox)(f, "_txtKanjyoCodeA_0").Text
        ' Both sides are retyped, so the saved debit, the saved credit and the header 金額 all
        ' become 60,000.
        Type(f, "_txtMoneyA_0", "60000", "txtMoneyA_Leave")
        Type(f, "_txtMoneyB_0", "60000", "txtMoneyB_Leave")
        Ctl(Of Button)(f, "comEntry").PerformClick()
        f.Dispose()
        社福財務.MenuButton.Parameter = 0
        ' Parameter was set back to 0 before these assertions, so a failure here still leaves 伝票入力
        ' mode for other code.
        Assert.Equal("6110", shownCode)
        Assert.Equal("60000", Rows("SELECT 金額 FROM M_仕訳伝票 WHERE 伝票No = 1"))
        Assert.Equal("60000|60000", Rows("SELECT 借方金額, 貸方金額 FROM M_仕訳伝票Sub WHERE 伝票No = 1"))
    End Sub

    <Fact>
    Public Sub RowInsertWithNoRowPickedKeepsTheLines()
        Dim f As Form = OpenForm(0)
        TypeLine(f, 0, "6110", "50000", "1131")
        TypeLine(f, 1, "1111", "20000", "5110")
        Ctl(Of Button)(f, "comEntry").PerformClick()
        f.Dispose()
        f = OpenForm(1, False)
        ' 行挿入 is enabled by a voucher of two lines, before any row number is picked.
        Ctl(Of Button)(f, "comRowIns").PerformClick()
        ' StrData(0, 1) and StrData(1, 1) still hold 6110 and 1111 in order, so inserting with no
        ' row picked neither shifted nor cleared a line.
        Dim codes As String = 社福財務.StrData(0, 1) & "|" & 社福財務.StrData(1, 1)
        f.Dispose()
        社福財務.MenuButton.Parameter = 0
        Assert.Equal("6110|1111", codes)
    End Sub

End Class
