' Builds disclosure files from ledger amounts: the user picks a 分類 in the combo box, ticks groups
' in GroupGrid and presses one of six buttons, each of which calls SaveKaijiData with its own
' enumCsvSerial. For each checked group, SaveKaijiData calls SetKaijiKingaku to load the shared
' KeiriInfo columns and amounts, then calls one Create_* builder that walks KamokuJouhouArray and
' appends DataRows. The builders share one scheme: ColKamokuName holds the current account path,
' headings (Type below 0) and parent entries only fill name slots, and leaf entries with a nonzero
' amount become rows. The filled DataTables go to SysKaiji.ClassMain with the file name and
' HoujinNumber. KeiriInfo, KamokuJouhouArray, BaseInfo and PrintType live outside this form and
' are shared, so SetKaijiKingaku must run before each builder, and Create_CS_Data and
' Create_PL_Data replace KeiriInfo partway through.
Imports System.Text

Partial Public Class frmKaijiSave
    ''' <summary>
    ''' One checked grid row. Syubetu is the key for the K_開示拠点 queries and for the amount loaders,
    ''' and Name is written into 拠点名称 on the computation-file rows.
    ''' </summary>
    Private Structure stGroup
        Dim Syubetu As Integer
        Dim Name As String
    End Structure
    ''' <summary>
    ''' The earliest and latest month in M_残高, each packed as Year * 100 + Month by GetMonthZandaka.
    ''' SaveKaijiData reads only EndMonth and splits it back with \ 100 and Mod 100. Both fields
    ''' stay 0 when the table is empty.
    ''' </summary>
    Private Structure stMonthZandaka
        Dim StartMonth As Integer
        Dim EndMonth As Integer
    End Structure
    ''' <summary>
    ''' Column indexes of GroupGrid. GroupGridDisp fills cells 1 to 3 by number, while
    ''' GetCheckSyukei and GroupGrid_CellFormatting read them through these names, so this order
    ''' must match the grid's column order. Check (0) is the checkbox column, and
    ''' GroupGrid_SelectionChanged keeps the current cell on it.
    ''' </summary>
    Private Enum enumGrid
        Check
        Syubetu
        Bunrui
        Name
    End Enum
    Private Enum enumCS_PL_KamokuKubun
        Kubun2
        Kubun3
        KubunDai
        KubunChu
        KubunSyou
        KubunSaimoku
    End Enum
    ''' <summary>
    ''' Account codes treated as parenthesised sub-entries. CheckKamokuKakko matches the first four,
    ''' for Type 1 entries, and Create_CS_Data and Create_PL_Data then drop those entries.
    ''' KamokuKakkoIndex matches all seven to decide whether the leaf test looks one entry further
    ''' ahead. Each value here is 2000 less than the member of the same name in enumSkipKamoku_CS,
    ''' e.g. 300210 and 302210.
    ''' </summary>
    Private Enum enumSkipKamoku_PL
        SKIP_KAIGO_HOUKYU_1 = 300210
        SKIP_RIYOUSYA_FUTAN_1 = 300240
        SKIP_KAIGO_HOUSYU_2 = 300310
        SKIP_RIYOUSYA_FUTAN_2 = 300340
        SKIP_SATEI_GEN_1 = 300660
        SKIP_SATEI_GEN_2 = 320540
        SKIP_SATEI_GEN_3 = 330740
    End Enum
    ''' <summary>
    ''' The same seven roles in the other code range. Both enums are always tested side by side, so
    ''' a code from either set gets the same treatment.
    ''' </summary>
    Private Enum enumSkipKamoku_CS
        SKIP_KAIGO_HOUSYU_1 = 302210
        SKIP_RIYOUSYA_FUTAN_1 = 302240
        SKIP_KAIGO_HOUSYU_2 = 302310
        SKIP_RIYOUSYA_FUTAN_2 = 302340
        SKIP_SATEI_GEN_1 = 302660
        SKIP_SATEI_GEN_2 = 322540
        SKIP_SATEI_GEN_3 = 332740
    End Enum
    ''' <summary>
    ''' レコード区分 of the internal-transaction files, as SysKaiji numbers them (enumDataKubunNaibu).
    ''' </summary>
    Private Enum enumRecordKubun
        ''' <summary>
        ''' For each group, SaveKaijiData walks these three values in the order Data, Naibu, ZenZan
        ''' when it writes an internal-transaction file. The internal builders store the numeric
        ''' value itself in レコード区分.
        ''' </summary>
        RecKb_Data = SysKaiji.ClassZaimuKaiji.enumDataKubunNaibu.KYOTEN_KUBUN
        RecKb_Naibu = SysKaiji.ClassZaimuKaiji.enumDataKubunNaibu.JIGYOU_KUBUN
        RecKb_ZenZan = SysKaiji.ClassZaimuKaiji.enumDataKubunNaibu.YOSAN_ZEN_NENDO
    End Enum
    ''' <summary>
    ''' GCode from which a KeiriInfo entry is an internal-transaction or total column (99895 up).
    ''' </summary>
    Private Enum enumMaxCode
        ''' <summary>
        ''' Create_CS_Data and Create_PL_Data send KeiriInfo entries that have a colTitle1 and a
        ''' GCode below this value to the per-facility pass, and all others to the internal pass.
        ''' The 99997 and 99998 codes set by SetKaijiKingaku are above it.
        ''' </summary>
        GROUP_MAX = 99895
    End Enum
    ''' <summary>
    ''' Loaded once in frmKaijiSave_Load. A save that runs before Load would see the default 0 in
    ''' EndMonth.
    ''' </summary>
    Dim MonthZandaka As stMonthZandaka
    ''' <summary>
    ''' Characters KamokuTrim strips from both ends of an account name: the circled numbers ① to ⑳
    ''' and the full-width ＝, ＋ and －.
    ''' </summary>
    Dim trimChar() As Char = {"①"c, "②"c, "③"c, "④"c, "⑤"c, "⑥"c, "⑦"c, "⑧"c, "⑨"c, "⑩"c, "⑪"c, "⑫"c, "⑬"c, "⑭"c, "⑮"c, "⑯"c, "⑰"c, "⑱"c, "⑲"c, "⑳"c, "＝"c, "＋"c, "－"c}
    ''' <summary>
    ''' This and HoujinNumber are evaluated as field initializers when the form is constructed,
    ''' before the constructor body runs InitializeComponent. frmKaijiSave_Shown displays both, and
    ''' HoujinNumber is also passed to SysKaiji.ClassMain with every file.
    ''' </summary>
    Dim HoujinName As String = GetHoujin()
    Dim HoujinNumber As String = GetHoujinNumber()
    Dim IniFolder As String = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData) & "\netZaimu"
    Dim strOutMode As String = ""

    ''' <summary>
    ''' The six output buttons are wired by AddHandler, not Handles, so each click reaches its
    ''' handler once. Adding a Handles clause to one of these handlers as well would attach it twice
    ''' and run SaveKaijiData twice per click.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler Button_BS_Out.Click, AddressOf Button_BS_Out_Click
        AddHandler Button_CS_Out.Click, AddressOf Button_CS_Out_Click
        AddHandler Button_PL_Out.Click, AddressOf Button_PL_Out_Click
        AddHandler Button_PL_Naibu.Click, AddressOf Button_PL_Naibu_Click
        AddHandler Button_CS_Naibu.Click, AddressOf Button_CS_Naibu_Click
        AddHandler Button_BS_Naibu.Click, AddressOf Button_BS_Naibu_Click
    End Sub
    ''' <summary>
    ''' The six click handlers differ only in the enumCsvSerial they pass. The serial both chooses
    ''' the builder in SaveKaijiData and numbers the default file name.
    ''' </summary>
    Private Sub Button_BS_Out_Click(ByVal sender As Object, ByVal e As EventArgs)
        SaveKaijiData(SysKaiji.ClassZaimuKaiji.enumCsvSerial.BS_ID)
    End Sub
    Private Sub Button_CS_Out_Click(ByVal sender As Object, ByVal e As EventArgs)
        SaveKaijiData(SysKaiji.ClassZaimuKaiji.enumCsvSerial.CS_ID)
    End Sub
    Private Sub Button_PL_Out_Click(ByVal sender As Object, ByVal e As EventArgs)
        SaveKaijiData(SysKaiji.ClassZaimuKaiji.enumCsvSerial.PL_ID)
    End Sub
    Private Sub Button_PL_Naibu_Click(ByVal sender As Object, ByVal e As EventArgs)
        SaveKaijiData(SysKaiji.ClassZaimuKaiji.enumCsvSerial.PL_NAIBU_ID)
    End Sub
    Private Sub Button_CS_Naibu_Click(ByVal sender As Object, ByVal e As EventArgs)
        SaveKaijiData(SysKaiji.ClassZaimuKaiji.enumCsvSerial.CS_NAIBU_ID)
    End Sub
    Private Sub Button_BS_Naibu_Click(ByVal sender As Object, ByVal e As EventArgs)
        SaveKaijiData(SysKaiji.ClassZaimuKaiji.enumCsvSerial.BS_NAIBU_ID)
    End Sub
    ''' <summary>
    ''' Builds the rows of every checked group for the last month in M_残高 and writes them through
    ''' SysKaiji.ClassMain to the file the user chooses.
    ''' </summary>
    Friend Sub SaveKaijiData(ByVal serial As SysKaiji.ClassZaimuKaiji.enumCsvSerial, Optional ByVal fileName As String = "")
        ' The checked groups are read before anything else. With nothing checked, the method
        ' returns before a dialog opens or any table is prepared.
        Dim groups As ArrayList = GetCheckSyukei()
        If groups.Count = 0 Then Exit Sub
        ' A caller can pass fileName to bypass the dialog. The suggested name is HEADER, a dash
        ' and the serial padded to two digits, e.g. serial 3 gives HEADER-03.txt. Cancelling the
        ' dialog returns without building anything.
        If fileName = "" Then
            Using dlg As New SaveFileDialog
                dlg.FileName = SysKaiji.ClassZaimuKaiji.HEADER & "-" & CInt(serial).ToString("00") & ".txt"
                dlg.Filter = "開示データ(*.txt)|*.txt|すべてのファイル(*.*)|*.*"
                If dlg.ShowDialog(Me) <> DialogResult.OK Then Exit Sub
                fileName = dlg.FileName
            End Using
        End If
        ' EndMonth is Year * 100 + Month, so \ 100 yields the year and Mod 100 the month; a value
        ' stored as Y * 100 + 3 splits back into Y and 3. With an empty M_残高 both come out 0.
        Dim y As Integer = MonthZandaka.EndMonth \ 100, m As Integer = MonthZandaka.EndMonth Mod 100
        ' The three state objects are created once, before the group loop, so rows from every
        ' checked group accumulate in the same DataTables. All the Init* calls run whatever the
        ' serial, so every table is prepared even when only some are filled.
        Dim cs As New SysKaiji.Class_CS_PL_State(fileName), bs As New SysKaiji.Class_BS_State(fileName), tr As New SysKaiji.Class_CS_PL_BS_Trans(fileName)
        cs.InitDataSetKessan(fileName) : cs.InitDataSetNaibu(fileName) : cs.InitDataSetYosan(fileName) : cs.InitDataSetZennen(fileName)
        bs.InitDataSetKessan(fileName) : bs.InitDataSetZennen(fileName) : tr.InitDataSet(fileName)
        ' dts starts as the transaction table. The internal-transaction serials never reassign it
        ' in the loop, so they hand tr.dtTbl to ClassMain.
        Dim dts() As DataTable = {tr.dtTbl}
        Cursor.Current = Cursors.WaitCursor
        For Each g As stGroup In groups
            ' For the three computation serials, each group gets one SetKaijiKingaku call and then
            ' the matching builder. The kamoku argument (2, 4 or 1) and the record kind differ per
            ' file.
            Select Case serial
                Case SysKaiji.ClassZaimuKaiji.enumCsvSerial.CS_ID
                    SetKaijiKingaku(g, y, m, 2, enumRecordKubun.RecKb_Data, False)
                    Create_CS_Data(y, m, g, cs.dtTblKessan, cs.dtTblNaibu, cs.dtTblYosan)
                    ' dts is pointed at the same table objects on every group, so reassigning it
                    ' per group keeps the rows that earlier groups added.
                    dts = New DataTable() {cs.dtTblKessan, cs.dtTblNaibu, cs.dtTblYosan}
                Case SysKaiji.ClassZaimuKaiji.enumCsvSerial.PL_ID
                    SetKaijiKingaku(g, y, m, 4, enumRecordKubun.RecKb_Data, False)
                    Create_PL_Data(y, m, g, cs.dtTblKessan, cs.dtTblNaibu, cs.dtTblZennen)
                    ' The PL file pairs the facility and internal tables with dtTblZennen instead
                    ' of dtTblYosan, because Create_PL_Data writes prior-period figures there.
                    dts = New DataTable() {cs.dtTblKessan, cs.dtTblNaibu, cs.dtTblZennen}
                Case SysKaiji.ClassZaimuKaiji.enumCsvSerial.BS_ID
                    ' The BS file loads with RecKb_ZenZan, which is the group-level load.
                    ' Create_BS_Data then reads ZanRuikei and ZenZan rather than per-column Money,
                    ' and fills the separate bs tables.
                    SetKaijiKingaku(g, y, m, 1, enumRecordKubun.RecKb_ZenZan, False)
                    Create_BS_Data(g, bs.dtTblKessan, bs.dtTblZennen)
                    dts = New DataTable() {bs.dtTblKessan, bs.dtTblZennen}
                Case Else
                    ' Internal-transaction files run the load-and-build pair three times per
                    ' group, once per record kind, and append each time to tr.dtTbl. The order
                    ' Data, Naibu, ZenZan fixes the order in which rows appear in the table.
                    For Each kb As Integer In New Integer() {enumRecordKubun.RecKb_Data, enumRecordKubun.RecKb_Naibu, enumRecordKubun.RecKb_ZenZan}
                        Select Case serial
                            Case SysKaiji.ClassZaimuKaiji.enumCsvSerial.CS_NAIBU_ID
                                ' Passing naibu as True makes SetKaijiKingaku relabel every
                                ' per-member column as GCode 99998. The internal builders filter
                                ' columns only in the Naibu pass, so they keep all of these
                                ' columns in the Data pass.
                                SetKaijiKingaku(g, y, m, 2, kb, True) : Create_CS_Naibu_Data(y, m, g, tr.dtTbl, kb)
                            Case SysKaiji.ClassZaimuKaiji.enumCsvSerial.PL_NAIBU_ID
                                SetKaijiKingaku(g, y, m, 4, kb, True) : Create_PL_Naibu_Data(y, m, g, tr.dtTbl, kb)
                            Case Else
                                ' This inner Case Else covers BS_NAIBU_ID and any serial not named
                                ' in the inner or outer Select, and sends all of them to the
                                ' balance-sheet internal builder with kamoku 1.
                                SetKaijiKingaku(g, y, m, 1, kb, True) : Create_BS_Naibu_Data(y, m, g, tr.dtTbl, kb)
                        End Select
                    Next
            End Select
        Next
        ' The tables built above reach SysKaiji.ClassMain only through this constructor, together
        ' with the serial, path and HoujinNumber. The status label then shows the path used.
        Dim main As New SysKaiji.ClassMain(serial, fileName, HoujinNumber, dts)
        LabelStatus.Text = fileName
    End Sub
    ''' <summary>
    ''' Loads the amounts the builders read: one column per group member (RecKb_Data; for the
    ''' internal-transaction files each member's 拠点区分間 amount, GCode 99998), one 事業区分間 column
    ''' (RecKb_Naibu, GCode 99997), or the group's single column with budget or prior-year figures (RecKb_ZenZan).
    ''' </summary>
    Private Sub SetKaijiKingaku(ByVal g As stGroup, ByVal y As Integer, ByVal m As Integer, ByVal kamoku As Integer, ByVal kb As Integer, ByVal naibu As Boolean)
        ' repKamoku, repDate, PrintType and repBreakDown are shared settings read by the amount
        ' loaders called below, so they are set first. repDate is the first day of the month, e.g.
        ' year Y and month 3 give the text "Y/3/1".
        BaseInfo.repKamoku = kamoku
        BaseInfo.repDate = y & "/" & m & "/1"
        PrintType = enumPrintType.PrintType_CS_Data
        ' Breakdown by column is on for the per-member and 事業区分間 loads, and off for the group-wide
        ' ZenZan load.
        BaseInfo.repBreakDown = (kb <> enumRecordKubun.RecKb_ZenZan)
        If kb = enumRecordKubun.RecKb_ZenZan Then
            ' Two entries are created, but only index 1 gets SisetuKeiri; index 0 stays default.
            ' SetYosan loads the group figures, and the method returns before repCols and
            ' SetUtiwakeKingaku, so the ZenZan builders read ZenZan, not Money.
            KeiriInfo = New REP_KEIRI_INFO(1) {}
            getSisetuInformation(GetKaijiAllGroupData(g.Syubetu), KeiriInfo(1).SisetuKeiri, True)
            SetYosan(y, m, True, g.Syubetu)
            Exit Sub
        ElseIf kb = enumRecordKubun.RecKb_Naibu Then
            ' One column that holds the whole group's member list under GCode 99997. That code is
            ' at or above GROUP_MAX and the entry has no colTitle1, so the CS and PL builders
            ' treat it as an internal column.
            KeiriInfo = New REP_KEIRI_INFO(0) {}
            KeiriInfo(0).GCode = 99997
            getSisetuInformation(GetKaijiAllGroupData(g.Syubetu), KeiriInfo(0).SisetuKeiri, True)
        Else
            ' Sized from the member count. GetKaijiMGroupRecCnt returns -1 for a group with no
            ' members, and Math.Max raises that to 1, giving one empty entry. E.g. 3 members give
            ' New REP_KEIRI_INFO(2), i.e. three entries, which GetKaijiGroupDetail then fills in
            ' 表示順番 order.
            KeiriInfo = New REP_KEIRI_INFO(Math.Max(GetKaijiMGroupRecCnt(g.Syubetu), 1) - 1) {}
            GetKaijiGroupDetail(g.Syubetu)
            ' Each entry's SisetuKeiri is looked up from its own GCode. The GCode must therefore
            ' be read before the 99998 overwrite on the next line; swapping the two would look
            ' every column up under 99998.
            For i As Integer = 0 To UBound(KeiriInfo)
                getSisetuInformation(getKaijiGroupData(g.Syubetu, KeiriInfo(i).GCode), KeiriInfo(i).SisetuKeiri, True)
                If naibu Then KeiriInfo(i).GCode = 99998
            Next
        End If
        ' repCols tells SetUtiwakeKingaku how many columns to fill, so it must match the final
        ' KeiriInfo size. The builders then read column i of the loaded amounts as Money(i).
        BaseInfo.repCols = KeiriInfo.Length
        SetUtiwakeKingaku(y, m, 0, 0, True, g.Syubetu)
    End Sub

    ''' <summary>
    ''' One aggregate query returns the smallest and largest Year * 100 + Month in M_残高. The
    ''' recordset is closed in Finally even when reading a field throws.
    ''' </summary>
    Private Function GetMonthZandaka() As stMonthZandaka
        Dim rec As ADODB.Recordset
        Dim rtn As stMonthZandaka = New stMonthZandaka
        Dim sb As StringBuilder = New StringBuilder
        sb.AppendLine("SELECT")
        sb.AppendLine("  MIN(Year * 100 + Month) AS MIN_MONTH,")
        sb.AppendLine("  MAX(Year * 100 + Month) AS MAX_MONTH")
        sb.AppendLine("FROM")
        sb.AppendLine("  M_残高")
        rec = New ADODB.Recordset
        rec.Open(sb.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            ' MIN and MAX are NULL together for an empty table, so testing MIN_MONTH alone covers
            ' both fields and leaves the result at 0 and 0.
            If rec.EOF = False AndAlso Not IsDBNull(rec.Fields("MIN_MONTH").Value) Then
                rtn.StartMonth = CInt(rec.Fields("MIN_MONTH").Value)
                rtn.EndMonth = CInt(rec.Fields("MAX_MONTH").Value)
            End If
        Finally
            rec.Close()
        End Try
        Return rtn
    End Function
    ''' <summary>
    ''' Fills the combo from KaijiBunrui, with BunruiName shown and BunruiID kept as Data;
    ''' GroupGridDisp later uses that Data in its WHERE clause. Setting SelectedIndex to 0 requires
    ''' at least one entry, because a ComboBox throws for index 0 when it has no items.
    ''' </summary>
    Private Sub setComboBoxKaijiBunrui()
        Dim kaiji As stKaijiBunrui
        ComboBoxKaijiBunrui.Items.Clear()
        For Each kaiji In KaijiBunrui
            ComboBoxKaijiBunrui.Items.Add(New ComboItem(kaiji.BunruiName, kaiji.BunruiID, ""))
        Next
        ComboBoxKaijiBunrui.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Sets ResetMenuIndex to -1 only when the MDI parent is an MDIFormMain. Any other parent, or
    ''' none, is left alone.
    ''' </summary>
    Private Sub frmKaijiSave_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        If TypeOf Me.MdiParent Is MDIFormMain Then
            DirectCast(Me.MdiParent, MDIFormMain).ResetMenuIndex = -1
        End If
    End Sub
    ''' <summary>
    ''' The order of steps matters here. MonthZandaka must be loaded before any save can use it, and
    ''' the combo must be filled before its selected item is read for the first grid load.
    ''' </summary>
    Private Sub frmKaijiSave_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim RecKubun As ComboItem
        'MDI子フォームの場合は、親画面の中央に表示する
        Dim clientRect As Control = ModuleLibrary.GetMdiClient(Me.MdiParent)
        ' Centres the form on the MDI client area, e.g. a client 1000 wide and a form 600 wide
        ' give Left 200. Without an MDI client the designer position stays.
        If (clientRect IsNot Nothing) Then
            Me.Left = (clientRect.Size.Width - Me.Size.Width) / 2
            Me.Top = (clientRect.Size.Height - Me.Size.Height) / 2
        End If
        LabelStatus.Text = ""
        ' vbCrLf splits each of the three internal-transaction button captions over two lines.
        Button_CS_Naibu.Text = "資金収支" & vbCrLf & "内部取引作成"
        Button_PL_Naibu.Text = "事業活動" & vbCrLf & "内部取引作成"
        Button_BS_Naibu.Text = "貸借対照表" & vbCrLf & "内部取引作成"
        MonthZandaka = GetMonthZandaka()
        ' The last grid column stretches to fill the remaining width.
        GroupGrid.Columns(GroupGrid.Columns.Count - 1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        setComboBoxKaijiBunrui()
        RecKubun = ComboBoxKaijiBunrui.Items(ComboBoxKaijiBunrui.SelectedIndex)
        GroupGridDisp(RecKubun)
    End Sub
    Private Function SetKamokuName(ByVal orgKamokuName As String) As String
        ' StrConv with VbStrConv.Wide converts half-width characters to full-width ones before the
        ' loop looks for full-width spaces.
        Dim kamokuName As String = StrConv(orgKamokuName, VbStrConv.Wide)

        For i As Integer = 0 To kamokuName.Length - 1
            If kamokuName(i) = "　" Then
                kamokuName.Remove(i, 1)
            End If
        Next
        Return kamokuName
    End Function
    ''' <summary>
    ''' Lists the groups of one 分類. K_開示拠点 rows with Code &lt; 0 and 表示順番 = 0 are the group rows,
    ''' sorted by 種別, while the member rows (Code &gt;= 0) are read by GetKaijiGroupDetail.
    ''' kaijiBunrui.Data is concatenated as a number. strSearch goes into a LIKE pattern with each
    ''' single quote doubled, so the quote stays inside the SQL string literal.
    ''' </summary>
    Private Sub GroupGridDisp(ByVal kaijiBunrui As ComboItem, Optional ByVal strSearch As String = "")
        Dim rec As ADODB.Recordset
        Dim sb As StringBuilder = New StringBuilder
        sb.AppendLine("SELECT")
        sb.AppendLine("  Code,")
        sb.AppendLine("  グループ名,")
        sb.AppendLine("  種別,")
        sb.AppendLine("  表示順番,")
        sb.AppendLine("  分類")
        sb.AppendLine("FROM")
        sb.AppendLine("  K_開示拠点")
        sb.AppendLine("WHERE")
        sb.AppendLine("  Code < 0")
        sb.AppendLine("  AND 表示順番 = 0")
        sb.AppendLine("  AND 分類 = " & kaijiBunrui.Data.ToString)
        If strSearch <> "" Then
            sb.AppendLine("  AND グループ名 LIKE '%" & strSearch.Replace("'", "''") & "%'")
        End If
        sb.AppendLine("ORDER BY")
        sb.AppendLine("  種別")
        rec = New ADODB.Recordset
        rec.Open(sb.ToString, DB, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
        ' BeginControlUpdate and EndControlUpdate bracket the refill. EndControlUpdate sits in the
        ' outer Finally, so it runs even when reading a row throws.
        BeginControlUpdate(GroupGrid)
        Try
            ' DataSource is cleared first because a data-bound DataGridView does not allow
            ' Rows.Clear or Rows.Add.
            GroupGrid.DataSource = Nothing
            GroupGrid.SuspendLayout()
            GroupGrid.Rows.Clear()
            Try
                With GroupGrid
                    If rec.EOF = False Then
                        While rec.EOF = False
                            ' Cells are filled by position: 1 is 種別, 2 is 分類 and 3 is グループ名. A
                            ' NULL 分類 becomes 0, which GroupGrid_CellFormatting shows as
                            ' none_item. Cell 0, the checkbox, stays empty, so new rows start
                            ' unchecked.
                            Dim row As DataGridViewRow = New DataGridViewRow
                            row.CreateCells(GroupGrid)
                            row.Cells(1).Value = rec.Fields("種別").Value
                            row.Cells(2).Value = If(IsDBNull(rec.Fields("分類").Value), 0, CInt(rec.Fields("分類").Value))
                            row.Cells(3).Value = rec.Fields("グループ名").Value
                            GroupGrid.Rows.Add(row)
                            rec.MoveNext()
                        End While
                    End If
                End With
            Finally
                ' The recordset is closed in the inner Finally before the grid layout resumes, so
                ' a failure while reading rows still releases it.
                rec.Close()
                rec = Nothing
                If GroupGrid.Rows.Count > 0 Then
                    ' Selects the checkbox cell of the first row when the list is not empty.
                    GroupGrid.Item(0, 0).Selected = True
                End If
                GroupGrid.ResumeLayout()
            End Try
            Dim column As DataGridViewColumn
            ' Sorting is switched off for every column, so a header click cannot reorder the rows.
            For Each column In GroupGrid.Columns
                column.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            ' The font size is fixed at 10 and the grid's current font family is kept.
            GroupGrid.DefaultCellStyle.Font = New Font(GroupGrid.DefaultCellStyle.Font.FontFamily, 10)
        Finally
            EndControlUpdate(GroupGrid)
        End Try
        ' 分類 1 to 3 enable PanelKeisanOut, and 4 enables PanelNaibuTorihiki. Any other value, or
        ' an empty list, disables both panels.
        If GroupGrid.Rows.Count > 0 Then
            If kaijiBunrui.Data >= 1 AndAlso kaijiBunrui.Data <= 3 Then
                PanelKeisanOut.Enabled = True
                PanelNaibuTorihiki.Enabled = False
            ElseIf kaijiBunrui.Data = 4 Then
                PanelKeisanOut.Enabled = False
                PanelNaibuTorihiki.Enabled = True
            Else
                PanelKeisanOut.Enabled = False
                PanelNaibuTorihiki.Enabled = False
            End If
        Else
            PanelKeisanOut.Enabled = False
            PanelNaibuTorihiki.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Fills KeiriInfo, which SetKaijiKingaku must already have sized with GetKaijiMGroupRecCnt
    ''' using the same Code and 種別 filter. Rows are written from index 0 in 表示順番 order. The builders
    ''' use colTitle1 and colTitle2 as 事業所名称 and サービス区分コード, and colPos as レコード詳細区分.
    ''' </summary>
    Private Sub GetKaijiGroupDetail(ByVal SyubetuType As Integer)
        Dim rec As ADODB.Recordset
        Dim sb As StringBuilder = New StringBuilder
        sb.AppendLine("SELECT")
        sb.AppendLine("  *")
        sb.AppendLine("FROM")
        sb.AppendLine("  K_開示拠点")
        sb.AppendLine("WHERE")
        sb.AppendLine("  Code >= 0")
        ' 種別 is an Integer taken from the grid and concatenated into the SQL.
        sb.AppendLine("  AND 種別 = " & SyubetuType.ToString)
        sb.AppendLine("ORDER BY")
        sb.AppendLine("  表示順番")
        rec = New ADODB.Recordset
        rec.Open(sb.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            Dim i As Integer = 0
            While rec.EOF = False
                ' GCode is the member row's Code. A Code of 99895 or more would reach or exceed
                ' GROUP_MAX, and the builders would then treat that member as an internal column.
                KeiriInfo(i).GCode = rec.Fields("Code").Value
                KeiriInfo(i).colTitle1 = rec.Fields("グループ名").Value.ToString
                KeiriInfo(i).colTitle2 = rec.Fields("グループ名_2").Value.ToString
                ' GokeiFlag is True only when グループデータ is exactly the text 000000; any other text
                ' gives False.
                If rec.Fields("グループデータ").Value.ToString <> "000000" Then
                    KeiriInfo(i).GokeiFlag = False
                Else
                    KeiriInfo(i).GokeiFlag = True
                End If
                KeiriInfo(i).colPos = rec.Fields("表示順番").Value
                i = i + 1
                rec.MoveNext()
            End While
        Finally
            rec.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Counts member rows with the same filter as GetKaijiGroupDetail. A keyset cursor plus
    ''' MoveLast and MoveFirst makes ADO fill in RecordCount. An empty result returns -1, not 0, and
    ''' SetKaijiKingaku turns that into a single entry.
    ''' </summary>
    Private Function GetKaijiMGroupRecCnt(ByRef SyubetuType As Integer) As Integer
        Dim rtn As Integer = -1
        Dim rec As ADODB.Recordset

        Dim sb As StringBuilder = New StringBuilder
        sb.AppendLine("SELECT")
        sb.AppendLine("  Code,")
        sb.AppendLine("  グループ名,")
        sb.AppendLine("  グループ名_2,")
        sb.AppendLine("  グループデータ,")
        sb.AppendLine("  種別,")
        sb.AppendLine("  表示順番")
        sb.AppendLine("FROM")
        sb.AppendLine("  K_開示拠点")
        sb.AppendLine("WHERE")
        sb.AppendLine("  Code >= 0")
        sb.AppendLine("  AND 種別 = " & SyubetuType.ToString)
        rec = New ADODB.Recordset
        rec.Open(sb.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            If rec.EOF = False Then
                rec.MoveLast()
                rec.MoveFirst()
                rtn = rec.RecordCount
            End If
        Finally
            rec.Close()
            rec = Nothing
        End Try
        Return rtn
    End Function
    ''' <summary>
    ''' Collects the checked rows in grid order. stGroup is a structure, so Add boxes a copy, and
    ''' reusing Group for the next row leaves earlier entries unchanged. A checkbox that was never
    ''' set holds Nothing, which does not compare equal to True, so that row is skipped.
    ''' </summary>
    Private Function GetCheckSyukei() As ArrayList
        Dim rtnGroup As ArrayList = New ArrayList
        Dim Group As stGroup
        For Each row As DataGridViewRow In GroupGrid.Rows
            If row.Cells(enumGrid.Check).Value = True Then
                Group.Syubetu = row.Cells(enumGrid.Syubetu).Value
                Group.Name = row.Cells(enumGrid.Name).Value.ToString
                rtnGroup.Add(Group)
            End If
        Next
        Return rtnGroup
    End Function
    ''' <summary>
    ''' Entries that every builder drops before they can set a name slot or produce a row. It
    ''' matches the 介護報酬収入 and 利用者負担金収入 parentheticals, the listed 計 totals, 収支差額 and 当期末支払資金残高
    ''' anywhere in the name with IndexOf, and two codes by number. Because it tests substrings, any
    ''' name that merely contains one of these phrases is dropped too.
    ''' </summary>
    Private Function SkipKamoku(ByVal Kamoku As stKamokuJyouhou) As Boolean
        If Kamoku.Name.IndexOf("（介護報酬収入）") >= 0 Then
            Return True
        End If
        If Kamoku.Name.IndexOf("（利用者負担金収入）") >= 0 Then
            Return True
        End If
        If Kamoku.Name.IndexOf("事業活動収入計") >= 0 OrElse _
            Kamoku.Name.IndexOf("事業活動支出計") >= 0 Then
            Return True
        End If
        If Kamoku.Name.IndexOf("施設整備等収入計") >= 0 OrElse _
            Kamoku.Name.IndexOf("施設整備等支出計") >= 0 Then
            Return True
        End If
        If Kamoku.Name.IndexOf("その他の活動収入計") >= 0 OrElse _
            Kamoku.Name.IndexOf("その他の活動支出計") >= 0 Then
            Return True
        End If
        If Kamoku.Name.IndexOf("収支差額") >= 0 Then
            Return True
        End If
        If Kamoku.Name.IndexOf("当期末支払資金残高") >= 0 Then
            Return True
        End If
        ' These two entries are excluded by code alone, whatever their name.
        If Kamoku.Code = 980903 Then
            Return True
        End If
        If Kamoku.Code = 981000 Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Removes trimChar characters from both ends, then whitespace; characters in the middle stay.
    ''' E.g. "①介護報酬収入＝" becomes "介護報酬収入", while "収入①計" keeps its ①.
    ''' </summary>
    Private Function KamokuTrim(ByVal KamokuName As String) As String
        Dim rtn As String = KamokuName
        rtn = KamokuName.Trim(trimChar).Trim()
        Return rtn
    End Function
    ''' <summary>
    ''' True only for Type 1 entries whose Code is one of the four KAIGO_HOUSYU/KAIGO_HOUKYU or
    ''' RIYOUSYA_FUTAN codes from either enum; the SATEI_GEN codes do not count here. Create_CS_Data
    ''' and Create_PL_Data skip an entry when this is True and its Type is 1, which covers every
    ''' True result.
    ''' </summary>
    Private Function CheckKamokuKakko(ByVal Kamoku As stKamokuJyouhou) As Boolean
        Dim Kakko As Boolean = False
        If Kamoku.Type = 1 Then
            Select Case Kamoku.Code
                Case enumSkipKamoku_PL.SKIP_KAIGO_HOUKYU_1, enumSkipKamoku_PL.SKIP_RIYOUSYA_FUTAN_1, enumSkipKamoku_PL.SKIP_KAIGO_HOUSYU_2, enumSkipKamoku_PL.SKIP_RIYOUSYA_FUTAN_2
                    Kakko = True
                Case enumSkipKamoku_CS.SKIP_KAIGO_HOUSYU_1, enumSkipKamoku_CS.SKIP_RIYOUSYA_FUTAN_1, enumSkipKamoku_CS.SKIP_KAIGO_HOUSYU_2, enumSkipKamoku_CS.SKIP_RIYOUSYA_FUTAN_2
                    Kakko = True
            End Select
        ElseIf Kamoku.Type < 1 Then
            Kakko = False
        End If
        Return Kakko
    End Function
    ''' <summary>
    ''' Two codes whose names CS_ConvertKamoku replaces. The CS builders put them in slot 0 and
    ''' clear the rest, whatever their Type.
    ''' </summary>
    Private Function CS_CheckSpecialKamoku(ByVal kamoku As stKamokuJyouhou) As Boolean
        Dim rtn As Boolean = False
        If kamoku.Code = 980300 Then
            rtn = True
        ElseIf kamoku.Code = 980401 Then
            rtn = True
        End If
        Return rtn
    End Function
    ''' <summary>
    ''' Returns a copy of the entry. Its name is widened, full-width spaces are removed anywhere in
    ''' it, and KamokuTrim is applied. For the two special codes the name is then replaced by a
    ''' fixed label that carries its number in full-width parentheses.
    ''' </summary>
    Private Function CS_ConvertKamoku(ByVal kamoku As stKamokuJyouhou) As stKamokuJyouhou
        Dim tmpKamoku As stKamokuJyouhou = kamoku
        tmpKamoku.Name = KamokuTrim(StrConv(kamoku.Name, VbStrConv.Wide).Replace("　", ""))
        If kamoku.Code = 980300 Then
            tmpKamoku.Name = "予備費支出（１０）"
        ElseIf kamoku.Code = 980401 Then
            tmpKamoku.Name = "前期末支払資金残高（１２）"
        End If
        Return tmpKamoku
    End Function
    ''' <summary>
    ''' Fills three tables for one group in three passes over KamokuJouhouArray. Per-facility
    ''' columns go to dtTblKessan as KESSAN_GAKU, internal columns to dtTblNaibu, and, after the
    ''' group figures are reloaded, ZenZan amounts go to dtTblYosan as YOSAN rows. intYear and
    ''' intMonth are used only for that SetYosan reload.
    ''' </summary>
    Private Sub Create_CS_Data(ByVal intYear As Integer, ByVal intMonth As Integer, ByVal Group As stGroup, ByVal dtTblKessan As DataTable, ByVal dtTblNaibu As DataTable, ByVal dtTblYosan As DataTable)
        '資金収支（台帳から）
        PrintType = enumPrintType.PrintType_CS_Data
        Public_GetKamokuKoteiCodeArry(True, Group.Syubetu)
        ' Six name slots in the row's column order: 第二区分, 第三区分, 大区分, 中区分, 小区分, 細目. Headings fill
        ' slot 0 or 1, entries of Type t fill slot t + 2, and in this method each write clears the
        ' slots after it, so a row carries the path from the latest heading down to the current
        ' entry.
        Dim ColKamokuName As String() = {"", "", "", "", "", ""}
        ' The Type of the last entry that reached the naming step. -9999 matches no real Type, so
        ' the first entry of a column takes the first branch.
        Dim bkType As Integer = -9999
        Dim addKamoku As Integer
        Dim kakkoIdx As Integer
        Dim kamoku As stKamokuJyouhou
        Dim kamokuIdx As Integer
        Dim kamokuName As String
        Dim i, j As Integer
        Dim skip As Boolean
        Dim rowData As DataRow
        Dim kakko As Boolean
        Dim zenzanRow As DataRow
        Dim kamokuBK As stKamokuJyouhou
        Dim kamokuIdx_1 As Integer
        Dim kakkoIdx_1 As Integer
        Dim rowData_G As DataRow
        Dim rowZenzan As DataRow
        Dim kamoku_G As stKamokuJyouhou, kamokuBK_G As stKamokuJyouhou
        Dim kamokuIdx_G As Integer
        Dim kakkoIdx_G As Integer
        Dim kamokuName_G As String
        Dim kakko_G As Boolean
        kamokuIdx_1 = 0 : i = 0

        '--------------------------------------------------------
        '拠点データ作成
        '--------------------------------------------------------
        While i <= UBound(KeiriInfo)
            ' Only columns that have a title and a GCode below GROUP_MAX count as facilities here;
            ' the rest are left to the internal pass below. bkType is reset per column because the
            ' name slots are rebuilt from the top for each facility.
            If KeiriInfo(i).colTitle1 Is Nothing OrElse KeiriInfo(i).GCode >= enumMaxCode.GROUP_MAX Then GoTo Continue_i
            bkType = -9999
            For kamokuIdx_1 = 0 To KamokuJouhouArray.Count - 1
                kamoku = KamokuJouhouArray(kamokuIdx_1)
                If SkipKamoku(kamoku) Then GoTo Continue_kamokuIdx_1
                kamokuName = kamoku.Name
                kakko = CheckKamokuKakko(kamoku)
                ' Parenthesised Type 1 sub-entries are dropped before naming, so they neither
                ' overwrite the 中区分 slot nor produce a row.
                If kakko = True AndAlso kamoku.Type = 1 Then GoTo Continue_kamokuIdx_1
                ' The two branches below differ only in the trim chain for headings: Trim versus
                ' TrimStart on ＜, and TrimEnd versus Trim on ＞. Slot choice and clearing are the
                ' same in both.
                If bkType <> kamoku.Type Then
                    '種別が異る場合にセット
                    If kamoku.Type < 0 Then
                        ' A heading that contains ＜ goes in slot 0, otherwise in slot 1. The chain
                        ' strips ＜ and ＞, a leading （, any trailing run of の, 部 and ）, and △ at
                        ' both ends. E.g. "（収入の部）" has no ＜, goes to slot 1 and becomes "収入".
                        addKamoku = 1
                        If kamokuName.IndexOf("＜") >= 0 Then
                            addKamoku = 0
                        End If
                        kamokuName = kamokuName.Trim(New Char() {"＜"c}).TrimEnd(New Char() {"＞"c}).TrimStart(New Char() {"（"c}).TrimEnd(New Char() {"の"c, "部"c, "）"c}).Trim(New Char() {"△"c})
                        ColKamokuName(addKamoku) = KamokuTrim(StrConv(kamokuName, VbStrConv.Wide).Replace("　", ""))
                        For j = addKamoku + 1 To ColKamokuName.Length - 1
                            ColKamokuName(j) = ""
                        Next
                    Else
                        ' Each of the two special codes replaces slot 0 and clears everything
                        ' after it, so the rows that follow carry that fixed label as their only
                        ' higher level until the next heading.
                        skip = CS_CheckSpecialKamoku(kamoku)
                        If skip Then
                            '中区分の場合
                            ColKamokuName(0) = CS_ConvertKamoku(kamoku).Name
                            For j = 1 To ColKamokuName.Length - 1
                                ColKamokuName(j) = ""
                            Next
                        Else
                            ' Type 0 writes slot 2 (大区分), Type 1 slot 3 (中区分) and Type 2 slot 4
                            ' (小区分). E.g. after a Type 0 name, the 中区分, 小区分 and 細目 slots are
                            ' emptied so an older child name cannot leak into the next row.
                            ColKamokuName(kamoku.Type + 2) = KamokuTrim(StrConv(kamokuName, VbStrConv.Wide).Replace("　", ""))
                            For j = kamoku.Type + 3 To ColKamokuName.Length - 1
                                ColKamokuName(j) = ""
                            Next
                        End If
                    End If
                    ' bkType takes the entry's stored Type. That is the same value tested above,
                    ' because the CS entries are not re-typed.
                    kamokuBK = KamokuJouhouArray(kamokuIdx_1)
                    bkType = kamokuBK.Type
                Else
                    If kamoku.Type < 0 Then
                        addKamoku = 1
                        If kamokuName.IndexOf("＜") >= 0 Then
                            addKamoku = 0
                        End If
                        kamokuName = kamokuName.TrimStart(New Char() {"＜"c}).Trim(New Char() {"＞"c}).TrimStart(New Char() {"（"c}).TrimEnd(New Char() {"の"c, "部"c, "）"c}).Trim(New Char() {"△"c})
                        ColKamokuName(addKamoku) = KamokuTrim(StrConv(kamokuName, VbStrConv.Wide).Replace("　", ""))
                        For j = addKamoku + 1 To ColKamokuName.Length - 1
                            ColKamokuName(j) = ""
                        Next
                    Else
                        skip = CS_CheckSpecialKamoku(kamoku)
                        If skip Then
                            '中区分の場合
                            ColKamokuName(0) = CS_ConvertKamoku(kamoku).Name
                            For j = 1 To ColKamokuName.Length - 1
                                ColKamokuName(j) = ""
                            Next
                        Else
                            ColKamokuName(kamoku.Type + 2) = KamokuTrim(StrConv(kamokuName, VbStrConv.Wide).Replace("　", ""))
                            For j = kamoku.Type + 3 To ColKamokuName.Length - 1
                                ColKamokuName(j) = ""
                            Next
                        End If
                    End If
                End If
                'DATA格納
                If kamoku.Type = 2 Then
                    '項目行
                    If i < kamoku.Money.Length AndAlso kamoku.Money(i) <> 0 Then
                        ' Type 2 entries are leaves. One is written when column i exists in its
                        ' Money and the amount is nonzero; zero amounts produce no row.
                        rowData = dtTblKessan.NewRow
                        rowData.Item("拠点名称") = Group.Name
                        rowData.Item("レコード区分") = SysKaiji.ClassZaimuKaiji.enumDataKubunKeisan_CS.KESSAN_GAKU
                        rowData.Item("勘定科目第二区分") = ColKamokuName(0)
                        rowData.Item("勘定科目第三区分") = ColKamokuName(1)
                        rowData.Item("勘定科目大区分") = ColKamokuName(2)
                        rowData.Item("勘定科目中区分") = ColKamokuName(3)
                        rowData.Item("勘定科目小区分") = ColKamokuName(4)
                        rowData.Item("勘定科目細目") = ColKamokuName(5)
                        ' サービス区分コード and 事業所名称 come from the member row that GetKaijiGroupDetail
                        ' read, i.e. グループ名_2 and グループ名.
                        rowData.Item("サービス区分コード") = KeiriInfo(i).colTitle2
                        rowData.Item("事業所名称") = KeiriInfo(i).colTitle1
                        ' Money(i) is this entry's amount for KeiriInfo column i, as loaded by
                        ' SetKaijiKingaku.
                        rowData.Item("金額") = kamoku.Money(i)
                        dtTblKessan.Rows.Add(rowData)
                    End If
                ElseIf kamoku.Type >= 0 Then
                    '項目行
                    If kamokuIdx_1 < KamokuJouhouArray.Count - 1 Then
                        ' A Type 0 or 1 entry is written only when it has no children:
                        ' KamokuKakkoIndex must return 1 and the next entry must not be deeper.
                        ' E.g. Type 1 followed by Type 2 is a parent and skipped; Type 1 followed
                        ' by Type 1 is a leaf and written. The last entry in the list is never
                        ' written on this path, because the index check above excludes it.
                        kakkoIdx_1 = KamokuKakkoIndex(kamokuIdx_1)
                        If kakkoIdx_1 = 1 Then
                            ' The range check above keeps kamokuIdx_1 + 1 valid for this lookup,
                            ' and kakkoIdx_1 is 1 at this point.
                            If kamoku.Type >= CType(KamokuJouhouArray(kamokuIdx_1 + kakkoIdx_1), stKamokuJyouhou).Type Then
                                If i < kamoku.Money.Length AndAlso kamoku.Money(i) <> 0 Then
                                    rowData = dtTblKessan.NewRow
                                    rowData.Item("拠点名称") = Group.Name
                                    rowData.Item("レコード区分") = SysKaiji.ClassZaimuKaiji.enumDataKubunKeisan_CS.KESSAN_GAKU
                                    rowData.Item("勘定科目第二区分") = ColKamokuName(0)
                                    rowData.Item("勘定科目第三区分") = ColKamokuName(1)
                                    rowData.Item("勘定科目大区分") = ColKamokuName(2)
                                    rowData.Item("勘定科目中区分") = ColKamokuName(3)
                                    rowData.Item("勘定科目小区分") = ColKamokuName(4)
                                    rowData.Item("勘定科目細目") = ColKamokuName(5)
                                    rowData.Item("サービス区分コード") = KeiriInfo(i).colTitle2
                                    rowData.Item("事業所名称") = KeiriInfo(i).colTitle1
                                    rowData.Item("金額") = kamoku.Money(i)
                                    dtTblKessan.Rows.Add(rowData)
                                End If
                            End If
                        End If
                    End If
                End If
Continue_kamokuIdx_1:
            Next kamokuIdx_1
Continue_i:
            i += 1
        End While

        '--------------------------------------------------------
        '拠点内部データ作成
        '--------------------------------------------------------
        i = 0
        While i <= UBound(KeiriInfo)
            ' The complement of the first pass: columns without a title, or with a GCode at or
            ' above GROUP_MAX, such as the 99997 column.
            If KeiriInfo(i).colTitle1 IsNot Nothing AndAlso KeiriInfo(i).GCode < enumMaxCode.GROUP_MAX Then GoTo Continue_i_2
            '拠点内部
            For kamokuIdx_G = 0 To KamokuJouhouArray.Count - 1
                kamoku_G = KamokuJouhouArray(kamokuIdx_G)
                If SkipKamoku(kamoku_G) Then GoTo Continue_kamokuIdx_G
                kamokuName_G = kamoku_G.Name
                kakko_G = CheckKamokuKakko(kamoku_G)
                If kakko_G = True AndAlso kamoku_G.Type = 1 Then GoTo Continue_kamokuIdx_G
                If bkType <> kamoku_G.Type Then
                    '種別が異る場合にセット
                    If kamoku_G.Type < 0 Then
                        addKamoku = 1
                        If kamokuName_G.IndexOf("＜") >= 0 Then
                            addKamoku = 0
                        End If
                        kamokuName_G = kamokuName_G.Trim(New Char() {"＜"c}).TrimEnd(New Char() {"＞"c}).TrimStart(New Char() {"（"c}).TrimEnd(New Char() {"の"c, "部"c, "）"c}).Trim(New Char() {"△"c})
                        ColKamokuName(addKamoku) = KamokuTrim(StrConv(kamokuName_G, VbStrConv.Wide).Replace("　", ""))
                        For j = addKamoku + 1 To ColKamokuName.Length - 1
                            ColKamokuName(j) = ""
                        Next
                    Else
                        skip = CS_CheckSpecialKamoku(kamoku_G)
                        If skip Then
                            '中区分の場合
                            ColKamokuName(0) = CS_ConvertKamoku(kamoku_G).Name
                            For j = 1 To ColKamokuName.Length - 1
                                ColKamokuName(j) = ""
                            Next
                        Else
                            ColKamokuName(kamoku_G.Type + 2) = KamokuTrim(StrConv(kamokuName_G, VbStrConv.Wide).Replace("　", ""))
                            For j = kamoku_G.Type + 3 To ColKamokuName.Length - 1
                                ColKamokuName(j) = ""
                            Next
                        End If
                    End If
                    kamokuBK_G = KamokuJouhouArray(kamokuIdx_G)
                    bkType = kamokuBK_G.Type
                Else
                    If kamoku_G.Type < 0 Then
                        addKamoku = 1
                        If kamokuName_G.IndexOf("＜") >= 0 Then
                            addKamoku = 0
                        End If
                        kamokuName_G = kamokuName_G.TrimStart(New Char() {"＜"c}).Trim(New Char() {"＞"c}).TrimStart(New Char() {"（"c}).TrimEnd(New Char() {"の"c, "部"c, "）"c}).Trim(New Char() {"△"c})
                        ColKamokuName(addKamoku) = KamokuTrim(StrConv(kamokuName_G, VbStrConv.Wide).Replace("　", ""))
                        For j = addKamoku + 1 To ColKamokuName.Length - 1
                            ColKamokuName(j) = ""
                        Next
                    Else
                        skip = CS_CheckSpecialKamoku(kamoku_G)
                        If skip Then
                            '中区分の場合
                            ColKamokuName(0) = CS_ConvertKamoku(kamoku_G).Name
                            For j = 1 To ColKamokuName.Length - 1
                                ColKamokuName(j) = ""
                            Next
                        Else
                            ColKamokuName(kamoku_G.Type + 2) = KamokuTrim(StrConv(kamokuName_G, VbStrConv.Wide).Replace("　", ""))
                            For j = kamoku_G.Type + 3 To ColKamokuName.Length - 1
                                ColKamokuName(j) = ""
                            Next
                        End If
                    End If
                End If
                'DATA格納
                If kamoku_G.Type = 2 Then
                    '項目行
                    If i < kamoku_G.Money.Length AndAlso kamoku_G.Money(i) <> 0 Then
                        ' Internal rows carry no facility. サービス区分コード is the fixed 99999999, 事業所名称
                        ' is empty, and レコード区分 is SERVICE_NAIBU.
                        rowData_G = dtTblNaibu.NewRow
                        rowData_G.Item("拠点名称") = Group.Name
                        rowData_G.Item("レコード区分") = SysKaiji.ClassZaimuKaiji.enumDataKubunKeisan_CS.SERVICE_NAIBU
                        rowData_G.Item("勘定科目第二区分") = ColKamokuName(0)
                        rowData_G.Item("勘定科目第三区分") = ColKamokuName(1)
                        rowData_G.Item("勘定科目大区分") = ColKamokuName(2)
                        rowData_G.Item("勘定科目中区分") = ColKamokuName(3)
                        rowData_G.Item("勘定科目小区分") = ColKamokuName(4)
                        rowData_G.Item("勘定科目細目") = ColKamokuName(5)
                        rowData_G.Item("サービス区分コード") = 99999999
                        rowData_G.Item("事業所名称") = ""
                        rowData_G.Item("金額") = kamoku_G.Money(i)
                        dtTblNaibu.Rows.Add(rowData_G)
                    End If
                ElseIf kamoku_G.Type >= 0 Then
                    '項目行
                    If kamokuIdx_G < KamokuJouhouArray.Count - 1 Then
                        kakkoIdx_G = KamokuKakkoIndex(kamokuIdx_G)
                        If kakkoIdx_G = 1 Then
                            ' The same leaf test as the first pass: KamokuKakkoIndex must return
                            ' 1, and the following entry must not be deeper.
                            If kamoku_G.Type >= CType(KamokuJouhouArray(kamokuIdx_G + kakkoIdx_G), stKamokuJyouhou).Type Then
                                If i < kamoku_G.Money.Length AndAlso kamoku_G.Money(i) <> 0 Then
                                    rowData_G = dtTblNaibu.NewRow
                                    rowData_G.Item("拠点名称") = Group.Name
                                    rowData_G.Item("レコード区分") = SysKaiji.ClassZaimuKaiji.enumDataKubunKeisan_CS.SERVICE_NAIBU
                                    rowData_G.Item("勘定科目第二区分") = ColKamokuName(0)
                                    rowData_G.Item("勘定科目第三区分") = ColKamokuName(1)
                                    rowData_G.Item("勘定科目大区分") = ColKamokuName(2)
                                    rowData_G.Item("勘定科目中区分") = ColKamokuName(3)
                                    rowData_G.Item("勘定科目小区分") = ColKamokuName(4)
                                    rowData_G.Item("勘定科目細目") = ColKamokuName(5)
                                    rowData_G.Item("サービス区分コード") = 99999999
                                    rowData_G.Item("事業所名称") = ""
                                    rowData_G.Item("金額") = kamoku_G.Money(i)
                                    dtTblNaibu.Rows.Add(rowData_G)
                                End If
                            End If
                        End If
                    End If
                End If
Continue_kamokuIdx_G:
            Next kamokuIdx_G
Continue_i_2:
            i += 1
        End While
        ' From here KeiriInfo is a two-entry array holding the whole group in index 1, with
        ' breakdown off. SaveKaijiData rebuilds KeiriInfo through SetKaijiKingaku at the top of
        ' each group, so the next group does not see this array.
        BaseInfo.repBreakDown = False
        PrintType = enumPrintType.PrintType_PL_Data
        KeiriInfo = New REP_KEIRI_INFO(1) {}
        getSisetuInformation(GetKaijiAllGroupData(Group.Syubetu), KeiriInfo(1).SisetuKeiri, True)

        ' SetYosan fills the group figures. KamokuJouhouArray is reloaded right after it, and the
        ' pass below then writes ZenZan as YOSAN rows.
        SetYosan(intYear, intMonth, True, Group.Syubetu)
        '予算(資金収支)　データ作成
        Public_GetKamokuKoteiCodeArry(True, Group.Syubetu)
        ' This third pass reads ZenZan rather than Money(i), so it runs once and not per column.
        ' Like the internal rows, it writes サービス区分コード 99999999 and an empty 事業所名称.
        For kamokuIdx = 0 To KamokuJouhouArray.Count - 1
            kamoku = KamokuJouhouArray(kamokuIdx)
            If SkipKamoku(kamoku) Then GoTo Continue_kamokuIdx
            kamokuName = kamoku.Name
            kakko = CheckKamokuKakko(kamoku)
            If kakko = True AndAlso kamoku.Type = 1 Then GoTo Continue_kamokuIdx
            ' bkType still holds its value from the second pass, so the first entry here may take
            ' either branch. Both branches fill the slots the same way.
            If bkType <> kamoku.Type Then
                '種別が異る場合にセット
                If kamoku.Type < 0 Then
                    addKamoku = 1
                    If kamokuName.IndexOf("＜") >= 0 Then
                        addKamoku = 0
                    End If
                    kamokuName = kamokuName.Trim(New Char() {"＜"c}).TrimEnd(New Char() {"＞"c}).TrimStart(New Char() {"（"c}).TrimEnd(New Char() {"の"c, "部"c, "）"c}).Trim(New Char() {"△"c})
                    ColKamokuName(addKamoku) = KamokuTrim(StrConv(kamokuName, VbStrConv.Wide).Replace("　", ""))
                    For j = addKamoku + 1 To ColKamokuName.Length - 1
                        ColKamokuName(j) = ""
                    Next
                Else
                    skip = CS_CheckSpecialKamoku(kamoku)
                    If skip Then
                        '中区分の場合
                        ColKamokuName(0) = CS_ConvertKamoku(kamoku).Name
                        For j = 1 To ColKamokuName.Length - 1
                            ColKamokuName(j) = ""
                        Next
                    Else
                        ColKamokuName(kamoku.Type + 2) = KamokuTrim(StrConv(kamokuName, VbStrConv.Wide).Replace("　", ""))
                        For j = kamoku.Type + 3 To ColKamokuName.Length - 1
                            ColKamokuName(j) = ""
                        Next
                    End If
                End If
                kamokuBK = KamokuJouhouArray(kamokuIdx)
                bkType = kamokuBK.Type
            Else
                If kamoku.Type < 0 Then
                    addKamoku = 1
                    If kamokuName.IndexOf("＜") >= 0 Then
                        addKamoku = 0
                    End If
                    kamokuName = kamokuName.TrimStart(New Char() {"＜"c}).Trim(New Char() {"＞"c}).TrimStart(New Char() {"（"c}).TrimEnd(New Char() {"の"c, "部"c, "）"c}).Trim(New Char() {"△"c})
                    ColKamokuName(addKamoku) = KamokuTrim(StrConv(kamokuName, VbStrConv.Wide).Replace("　", ""))
                    For j = addKamoku + 1 To ColKamokuName.Length - 1
                        ColKamokuName(j) = ""
                    Next
                Else
                    skip = CS_CheckSpecialKamoku(kamoku)
                    If skip Then
                        '中区分の場合
                        ColKamokuName(0) = CS_ConvertKamoku(kamoku).Name
                        For j = 1 To ColKamokuName.Length - 1
                            ColKamokuName(j) = ""
                        Next
                    Else
                        ColKamokuName(kamoku.Type + 2) = KamokuTrim(StrConv(kamokuName, VbStrConv.Wide).Replace("　", ""))
                        For j = kamoku.Type + 3 To ColKamokuName.Length - 1
                            ColKamokuName(j) = ""
                        Next
                    End If
                End If
            End If
            'DATA格納
            If kamoku.Type = 2 Then
                '項目行
                If kamoku.ZenZan <> 0 Then
                    rowZenzan = dtTblYosan.NewRow
                    rowZenzan.Item("拠点名称") = Group.Name
                    ' YOSAN rows carry Group.Name and the fixed サービス区分コード, because the figures are
                    ' group-wide.
                    rowZenzan.Item("レコード区分") = SysKaiji.ClassZaimuKaiji.enumDataKubunKeisan_CS.YOSAN
                    rowZenzan.Item("勘定科目第二区分") = ColKamokuName(0)
                    rowZenzan.Item("勘定科目第三区分") = ColKamokuName(1)
                    rowZenzan.Item("勘定科目大区分") = ColKamokuName(2)
                    rowZenzan.Item("勘定科目中区分") = ColKamokuName(3)
                    rowZenzan.Item("勘定科目小区分") = ColKamokuName(4)
                    rowZenzan.Item("勘定科目細目") = ColKamokuName(5)
                    rowZenzan.Item("サービス区分コード") = 99999999
                    rowZenzan.Item("事業所名称") = ""
                    rowZenzan.Item("金額") = kamoku.ZenZan
                    dtTblYosan.Rows.Add(rowZenzan)
                End If
            ElseIf kamoku.Type >= 0 Then
                '項目行
                If kamokuIdx < KamokuJouhouArray.Count - 1 Then
                    kakkoIdx = KamokuKakkoIndex(kamokuIdx)
                    If kakkoIdx = 1 Then
                        ' The same leaf test as the per-column passes, applied to ZenZan. Zero
                        ' budget amounts produce no row.
                        If kamoku.Type >= CType(KamokuJouhouArray(kamokuIdx + kakkoIdx), stKamokuJyouhou).Type Then
                            If kamoku.ZenZan <> 0 Then
                                zenzanRow = dtTblYosan.NewRow
                                zenzanRow.Item("拠点名称") = Group.Name
                                zenzanRow.Item("レコード区分") = SysKaiji.ClassZaimuKaiji.enumDataKubunKeisan_CS.YOSAN
                                zenzanRow.Item("勘定科目第二区分") = ColKamokuName(0)
                                zenzanRow.Item("勘定科目第三区分") = ColKamokuName(1)
                                zenzanRow.Item("勘定科目大区分") = ColKamokuName(2)
                                zenzanRow.Item("勘定科目中区分") = ColKamokuName(3)
                                zenzanRow.Item("勘定科目小区分") = ColKamokuName(4)
                                zenzanRow.Item("勘定科目細目") = ColKamokuName(5)
                                zenzanRow.Item("サービス区分コード") = 99999999
                                zenzanRow.Item("事業所名称") = ""
                                zenzanRow.Item("金額") = kamoku.ZenZan
                                dtTblYosan.Rows.Add(zenzanRow)
                            End If
                        End If
                    End If
                End If
            End If
Continue_kamokuIdx:
        Next kamokuIdx

    End Sub
    ''' <summary>
    ''' Writes one group's internal-transaction rows into dtTbl for one RecordKubun; SaveKaijiData
    ''' calls it three times per group. Data and Naibu loop over the KeiriInfo columns and write
    ''' Money(i), with レコード詳細区分 set to the column's colPos in Data and 0 in Naibu. ZenZan writes
    ''' ZenZan and leaves after the first column. Only the first four name columns go into the rows.
    ''' </summary>
    Private Sub Create_CS_Naibu_Data(ByVal intYear As Integer, ByVal intMonth As Integer, ByVal Group As stGroup, ByVal dtTbl As DataTable, ByVal RecordKubun As Integer)
        Public_GetKamokuKoteiCodeArry(True, Group.Syubetu)
        Dim kamoku As stKamokuJyouhou
        Dim kamokuIdx As Integer
        Dim rowData As DataRow
        Dim zenRow As DataRow
        Dim i As Integer
        ' These internal builders keep their own slot array and bkType, so nothing carries over
        ' between the three calls for a group.
        Dim ColKamokuName As String() = {"", "", "", "", "", ""}
        Dim bkType As Integer = -9999
        Dim addKamoku As Integer, skip_1 As Boolean
        i = 0
        While i <= UBound(KeiriInfo)
            ' Only the Naibu pass skips titled facility columns below GROUP_MAX. SetKaijiKingaku
            ' builds that pass from a single untitled 99997 entry, which is kept. The Data pass
            ' keeps every column, since its GCodes were relabelled to 99998.
            If RecordKubun = enumRecordKubun.RecKb_Naibu AndAlso KeiriInfo(i).colTitle1 IsNot Nothing AndAlso KeiriInfo(i).GCode < enumMaxCode.GROUP_MAX Then GoTo Continue_i
            bkType = -9999
            For kamokuIdx = 0 To KamokuJouhouArray.Count - 1
                kamoku = KamokuJouhouArray(kamokuIdx)
                If SkipKamoku(kamoku) Then GoTo Continue_kamokuIdx
                Dim kamokuName As String = kamoku.Name
                ' Unlike Create_CS_Data, this method does not drop parenthesised Type 1 entries,
                ' and the leaf test below compares with the very next entry without
                ' KamokuKakkoIndex.
                If bkType <> kamoku.Type Then
                    '種別が異る場合にセット
                    If kamoku.Type < 0 Then
                        addKamoku = 1
                        If kamokuName.IndexOf("＜") >= 0 Then
                            addKamoku = 0
                        End If
                        kamokuName = kamokuName.Trim(New Char() {"＜"c}).TrimEnd(New Char() {"＞"c}).TrimStart(New Char() {"（"c}).TrimEnd(New Char() {"の"c, "部"c, "）"c}).Trim(New Char() {"△"c})
                        kamokuName = kamokuName.Trim(New Char() {"△"c})
                        ColKamokuName(addKamoku) = KamokuTrim(StrConv(kamokuName, VbStrConv.Wide).Replace("　", ""))
                        For j = addKamoku + 1 To ColKamokuName.Length - 1
                            ColKamokuName(j) = ""
                        Next
                    Else
                        skip_1 = CS_CheckSpecialKamoku(kamoku)
                        If skip_1 Then
                            '中区分の場合
                            ColKamokuName(0) = CS_ConvertKamoku(kamoku).Name
                            For j = 1 To ColKamokuName.Length - 1
                                ColKamokuName(j) = ""
                            Next
                        Else
                            ColKamokuName(kamoku.Type + 2) = KamokuTrim(StrConv(kamokuName, VbStrConv.Wide).Replace("　", ""))
                            For j = kamoku.Type + 3 To ColKamokuName.Length - 1
                                ColKamokuName(j) = ""
                            Next
                        End If
                    End If
                    bkType = CType(KamokuJouhouArray(kamokuIdx), stKamokuJyouhou).Type
                Else
                    ' When the Type repeats, a heading goes into slot 1 whether or not it has ＜. A
                    ' non-heading overwrites slot t + 2 without clearing the deeper slots and
                    ' without the special-code label.
                    If kamoku.Type < 0 Then
                        kamokuName = kamokuName.TrimStart(New Char() {"＜"c}).Trim(New Char() {"＞"c}).TrimStart(New Char() {"（"c}).TrimEnd(New Char() {"の"c, "部"c, "）"c}).Trim(New Char() {"△"c})
                        kamokuName = kamokuName.Trim(New Char() {"△"c})
                        ColKamokuName(1) = KamokuTrim(StrConv(kamokuName, VbStrConv.Wide).Replace("　", ""))
                    Else
                        ColKamokuName(kamoku.Type + 2) = KamokuTrim(StrConv(kamokuName, VbStrConv.Wide).Replace("　", ""))
                    End If
                End If
                'DATA格納
                If kamoku.Type = 2 Then
                    ' Data and Naibu write the current column's Money(i), and ZenZan writes the
                    ' loaded ZenZan figure. Both skip zero amounts.
                    If RecordKubun <> enumRecordKubun.RecKb_ZenZan Then
                        If i < kamoku.Money.Length AndAlso kamoku.Money(i) <> 0 Then
                            rowData = dtTbl.NewRow
                            ' レコード区分 holds the numeric RecordKubun itself, which is the SysKaiji
                            ' enumDataKubunNaibu value that enumRecordKubun maps to.
                            rowData.Item("レコード区分") = RecordKubun
                            If RecordKubun = enumRecordKubun.RecKb_Data Then
                                rowData.Item("レコード詳細区分") = KeiriInfo(i).colPos
                            Else
                                rowData.Item("レコード詳細区分") = 0
                            End If
                            rowData.Item("勘定科目第二区分") = ColKamokuName(0)
                            rowData.Item("勘定科目第三区分") = ColKamokuName(1)
                            rowData.Item("勘定科目大区分") = ColKamokuName(2)
                            rowData.Item("勘定科目中区分") = ColKamokuName(3)
                            rowData.Item("金額") = kamoku.Money(i)
                            dtTbl.Rows.Add(rowData)
                        End If
                    Else
                        If kamoku.ZenZan <> 0 Then
                            zenRow = dtTbl.NewRow
                            zenRow.Item("レコード区分") = RecordKubun
                            zenRow.Item("レコード詳細区分") = 0
                            zenRow.Item("勘定科目第二区分") = ColKamokuName(0)
                            zenRow.Item("勘定科目第三区分") = ColKamokuName(1)
                            zenRow.Item("勘定科目大区分") = ColKamokuName(2)
                            zenRow.Item("勘定科目中区分") = ColKamokuName(3)
                            zenRow.Item("金額") = kamoku.ZenZan
                            dtTbl.Rows.Add(zenRow)
                        End If
                    End If
                ElseIf kamoku.Type >= 0 Then
                    If kamokuIdx < KamokuJouhouArray.Count - 1 Then
                        ' Leaf test: a row is written only when the next entry's Type is the same
                        ' or shallower. E.g. a Type 1 followed by a Type 2 is skipped as a parent.
                        If CType(KamokuJouhouArray(kamokuIdx + 1), stKamokuJyouhou).Type <= kamoku.Type Then
                            If RecordKubun <> enumRecordKubun.RecKb_ZenZan Then
                                If i < kamoku.Money.Length AndAlso kamoku.Money(i) <> 0 Then
                                    rowData = dtTbl.NewRow
                                    rowData.Item("レコード区分") = RecordKubun
                                    If RecordKubun = enumRecordKubun.RecKb_Data Then
                                        rowData.Item("レコード詳細区分") = KeiriInfo(i).colPos
                                    Else
                                        rowData.Item("レコード詳細区分") = 0
                                    End If
                                    rowData.Item("勘定科目第二区分") = ColKamokuName(0)
                                    rowData.Item("勘定科目第三区分") = ColKamokuName(1)
                                    rowData.Item("勘定科目大区分") = ColKamokuName(2)
                                    rowData.Item("勘定科目中区分") = ColKamokuName(3)
                                    rowData.Item("金額") = kamoku.Money(i)
                                    dtTbl.Rows.Add(rowData)
                                End If
                            Else
                                If kamoku.ZenZan <> 0 Then
                                    zenRow = dtTbl.NewRow
                                    zenRow.Item("レコード区分") = RecordKubun
                                    zenRow.Item("レコード詳細区分") = 0
                                    zenRow.Item("勘定科目第二区分") = ColKamokuName(0)
                                    zenRow.Item("勘定科目第三区分") = ColKamokuName(1)
                                    zenRow.Item("勘定科目大区分") = ColKamokuName(2)
                                    zenRow.Item("勘定科目中区分") = ColKamokuName(3)
                                    zenRow.Item("金額") = kamoku.ZenZan
                                    dtTbl.Rows.Add(zenRow)
                                End If
                            End If
                        End If
                    End If
                End If
Continue_kamokuIdx:
            Next kamokuIdx
            ' The ZenZan figure does not depend on the column, so one pass is enough. Without this
            ' exit, the ZenZan load's two KeiriInfo entries would write every row twice.
            If RecordKubun = enumRecordKubun.RecKb_ZenZan Then Exit While
Continue_i:
            i += 1
        End While
    End Sub
    ''' <summary>
    ''' Returns how far ahead the leaf test looks: 2 when the next entry is a Type 1 parenthesised
    ''' sub-entry, using any of the seven codes in either enum, and 1 otherwise. E.g. index 5 Type 0
    ''' and index 6 Type 1 with code 302210 give 2, so the caller compares with index 7. The
    ''' lookahead is only tried while KamokuIndex + 2 is still in range, so the returned offset
    ''' never points past the list.
    ''' </summary>
    Private Function KamokuKakkoIndex(ByVal KamokuIndex As Integer) As Integer
        Dim rtn As Integer = 1
        Dim NextKamoku As stKamokuJyouhou = Nothing
        '科目種別によって丸括弧のデータがある場合
        If KamokuIndex < KamokuJouhouArray.Count - 2 Then
            NextKamoku = KamokuJouhouArray(KamokuIndex + rtn)
            If NextKamoku.Type = 1 Then
                Select Case NextKamoku.Code
                    Case enumSkipKamoku_PL.SKIP_KAIGO_HOUKYU_1, enumSkipKamoku_PL.SKIP_RIYOUSYA_FUTAN_1, _
                         enumSkipKamoku_PL.SKIP_KAIGO_HOUSYU_2, enumSkipKamoku_PL.SKIP_RIYOUSYA_FUTAN_2, _
                         enumSkipKamoku_PL.SKIP_SATEI_GEN_1, enumSkipKamoku_PL.SKIP_SATEI_GEN_2, enumSkipKamoku_PL.SKIP_SATEI_GEN_3
                        rtn += 1
                    Case enumSkipKamoku_CS.SKIP_KAIGO_HOUSYU_1, enumSkipKamoku_CS.SKIP_RIYOUSYA_FUTAN_1, _
                         enumSkipKamoku_CS.SKIP_KAIGO_HOUSYU_2, enumSkipKamoku_CS.SKIP_RIYOUSYA_FUTAN_2, _
                         enumSkipKamoku_CS.SKIP_SATEI_GEN_1, enumSkipKamoku_CS.SKIP_SATEI_GEN_2, enumSkipKamoku_CS.SKIP_SATEI_GEN_3
                        rtn += 1
                End Select
            End If
        End If
        Return rtn
    End Function
    ''' <summary>
    ''' Four codes whose names PL_ConvertKamoku replaces with fixed labels. Create_PL_Data places
    ''' them at slot Type + PL_Zengetu + 1, and Create_PL_Naibu_Data places them at slot 0.
    ''' </summary>
    Private Function PL_CheckSpecialKamoku(ByVal kamoku As stKamokuJyouhou) As Boolean
        Dim rtn As Boolean = False
        If kamoku.Code = 980901 Then 'PL-1
            rtn = True
        ElseIf kamoku.Code = 850000 Then
            rtn = True
        ElseIf kamoku.Code = 870000 Then
            rtn = True
        ElseIf kamoku.Code = 880000 Then
            rtn = True
        End If
        Return rtn
    End Function
    ''' <summary>
    ''' Works like CS_ConvertKamoku: the name is widened, spaces are removed, it is trimmed, and the
    ''' four special codes get fixed labels. Once PL_Zengetu is set, Create_PL_Data also uses it for
    ''' ordinary entries, where it just returns the cleaned name.
    ''' </summary>
    Private Function PL_ConvertKamoku(ByVal kamoku As stKamokuJyouhou) As stKamokuJyouhou
        Dim tmpKamoku As stKamokuJyouhou = kamoku
        tmpKamoku.Name = KamokuTrim(StrConv(kamoku.Name, VbStrConv.Wide).Replace("　", ""))
        If kamoku.Code = 980901 Then
            tmpKamoku.Name = "前期繰越活動増減差額（１２）"
        ElseIf kamoku.Code = 850000 Then
            tmpKamoku.Name = "基本金取崩額（１４）"
        ElseIf kamoku.Code = 870000 Then
            tmpKamoku.Name = "その他の積立金取崩額（１５）"
        ElseIf kamoku.Code = 880000 Then
            tmpKamoku.Name = "その他の積立金積立額（１６）"
        End If
        Return tmpKamoku
    End Function
    ''' <summary>
    ''' Same three-pass layout as Create_CS_Data. Per-facility amounts go into dtTblKessan and
    ''' non-facility entries into dtTblNaibu. A final group pass writes ZenZan as ZENKI_GAKU rows into
    ''' dtTblZennen. KeiriInfo is replaced after the second pass.
    ''' </summary>
    Private Sub Create_PL_Data(ByVal intYear As Integer, ByVal intMonth As Integer, ByVal Group As stGroup, ByVal dtTblKessan As DataTable, ByVal dtTblNaibu As DataTable, ByVal dtTblZennen As DataTable)
        ' PL_Zengetu is 0 or 1 and moves where special names land. It becomes 1 when a heading
        ' that starts with 繰越活動増減差額 is met, and it is reset at the start of each facility column
        ' and before each later pass.
        Dim PL_Zengetu As Integer = 0
        BaseInfo.repBreakDown = True
        PrintType = enumPrintType.PrintType_PL_Data
        Public_GetKamokuKoteiCodeArry(True, Group.Syubetu)
        Dim ColKamokuName As String() = {"", "", "", "", "", ""}
        Dim bkType As Integer = -9999
        Dim addKamoku As Integer
        Dim kakkoIdx As Integer
        Dim kamoku As stKamokuJyouhou
        Dim kamokuIdx As Integer
        Dim kamokuName As String
        Dim i, j As Integer
        Dim skip As Boolean
        Dim kakko As Boolean
        Dim rowData As DataRow
        Dim zenzanRow As DataRow
        Dim kamokuBK As stKamokuJyouhou
        Dim kamokuIdx_1 As Integer
        Dim kakkoIdx_1 As Integer
        Dim rowData_G As DataRow
        Dim kamoku_G As stKamokuJyouhou, kamokuBK_G As stKamokuJyouhou
        Dim kamokuIdx_G As Integer
        Dim kakkoIdx_G As Integer
        Dim kamokuName_G As String
        Dim kakko_G As Boolean

        kamokuIdx_1 = 0 : i = 0
        '--------------------------------------------------------
        '拠点データ作成
        '--------------------------------------------------------
        While i <= UBound(KeiriInfo)
            ' The same column split as Create_CS_Data. bkType and PL_Zengetu restart for each
            ' facility, so its name slots are rebuilt from the top.
            If KeiriInfo(i).colTitle1 Is Nothing OrElse KeiriInfo(i).GCode >= enumMaxCode.GROUP_MAX Then GoTo Continue_i
            bkType = -9999
            PL_Zengetu = 0
            For kamokuIdx_1 = 0 To KamokuJouhouArray.Count - 1
                kamoku = KamokuJouhouArray(kamokuIdx_1)
                If SkipKamoku(kamoku) Then GoTo Continue_kamokuIdx_1
                kamokuName = kamoku.Name
                kakko = CheckKamokuKakko(kamoku)
                If kakko = True AndAlso kamoku.Type = 1 Then GoTo Continue_kamokuIdx_1
                If bkType <> kamoku.Type Then
                    '種別が異る場合にセット
                    If kamoku.Type < 0 Then
                        addKamoku = 1
                        If kamokuName.IndexOf("＜") >= 0 Then
                            addKamoku = 0
                        End If
                        ' Unlike the CS chain, の, 部 and ） are trimmed only from headings that
                        ' start with 収益 or 費用, e.g. "（収益の部）" becomes "収益". A heading that starts
                        ' with 繰越活動増減差額 keeps its text, is wrapped back in ＜＞ (KamokuTrim leaves
                        ' those) and switches PL_Zengetu on.
                        kamokuName = kamokuName.Trim(New Char() {"＜"c}).TrimEnd(New Char() {"＞"c}).TrimStart(New Char() {"（"c}).Trim(New Char() {"△"c})
                        If kamokuName.IndexOf("収益") = 0 OrElse kamokuName.IndexOf("費用") = 0 Then
                            kamokuName = kamokuName.TrimEnd(New Char() {"の"c, "部"c, "）"c})
                        ElseIf kamokuName.IndexOf("繰越活動増減差額") = 0 Then
                            kamokuName = "＜" & kamokuName & "＞"
                            ' PL_Zengetu stays 1 for the rest of this column, which moves later
                            ' special entries from slot Type + 1 to slot Type + 2.
                            PL_Zengetu = 1
                        End If
                        ColKamokuName(addKamoku) = KamokuTrim(StrConv(kamokuName, VbStrConv.Wide).Replace("　", ""))
                        For j = addKamoku + 1 To ColKamokuName.Length - 1
                            ColKamokuName(j) = ""
                        Next
                    Else
                        skip = PL_CheckSpecialKamoku(kamoku)
                        If skip Then
                            '前期繰越
                            ColKamokuName(kamoku.Type + PL_Zengetu + 1) = PL_ConvertKamoku(kamoku).Name
                            For j = kamoku.Type + PL_Zengetu + 2 To ColKamokuName.Length - 1
                                ColKamokuName(j) = ""
                            Next
                        Else
                            If PL_Zengetu > 0 Then
                                ColKamokuName(kamoku.Type + PL_Zengetu + 1) = KamokuTrim(StrConv(kamokuName, VbStrConv.Wide).Replace("　", ""))
                                For j = kamoku.Type + PL_Zengetu + 2 To ColKamokuName.Length - 1
                                    ColKamokuName(j) = ""
                                Next
                            Else
                                ColKamokuName(kamoku.Type + 2) = KamokuTrim(StrConv(kamokuName, VbStrConv.Wide).Replace("　", ""))
                                For j = kamoku.Type + 3 To ColKamokuName.Length - 1
                                    ColKamokuName(j) = ""
                                Next
                            End If
                        End If
                    End If
                    kamokuBK = KamokuJouhouArray(kamokuIdx_1)
                    bkType = kamokuBK.Type
                Else
                    If kamoku.Type < 0 Then
                        addKamoku = 1
                        If kamokuName.IndexOf("＜") >= 0 Then
                            addKamoku = 0
                        End If
                        ' Unlike the first branch, this same-Type heading chain has no 繰越活動増減差額
                        ' case, so a repeated heading of that name is stored without ＜＞ and leaves
                        ' PL_Zengetu as it was.
                        kamokuName = kamokuName.TrimStart(New Char() {"＜"c}).Trim(New Char() {"＞"c}).TrimStart(New Char() {"（"c}).Trim(New Char() {"△"c})
                        If kamokuName.IndexOf("収益") = 0 OrElse kamokuName.IndexOf("費用") = 0 Then
                            kamokuName = kamokuName.TrimEnd(New Char() {"の"c, "部"c, "）"c})
                        End If
                        ColKamokuName(addKamoku) = KamokuTrim(StrConv(kamokuName, VbStrConv.Wide).Replace("　", ""))
                        For j = addKamoku + 1 To ColKamokuName.Length - 1
                            ColKamokuName(j) = ""
                        Next
                    Else
                        skip = PL_CheckSpecialKamoku(kamoku)
                        ' In the same-Type branch, PL_Zengetu 1 also sends ordinary entries
                        ' through PL_ConvertKamoku, which returns their cleaned name at slot Type
                        ' + 2. A special code with PL_Zengetu 0 lands at slot Type + 1.
                        If skip OrElse PL_Zengetu > 0 Then
                            '前期繰越
                            ColKamokuName(kamoku.Type + PL_Zengetu + 1) = PL_ConvertKamoku(kamoku).Name
                            For j = kamoku.Type + PL_Zengetu + 2 To ColKamokuName.Length - 1
                                ColKamokuName(j) = ""
                            Next
                        Else
                            ColKamokuName(kamoku.Type + PL_Zengetu + 2) = KamokuTrim(StrConv(kamokuName, VbStrConv.Wide).Replace("　", ""))
                            For j = kamoku.Type + PL_Zengetu + 3 To ColKamokuName.Length - 1
                                ColKamokuName(j) = ""
                            Next
                        End If
                    End If
                End If
                'DATA格納
                If kamoku.Type = 2 Then
                    '項目行
                    If i < kamoku.Money.Length AndAlso kamoku.Money(i) <> 0 Then
                        rowData = dtTblKessan.NewRow
                        rowData.Item("拠点名称") = Group.Name
                        ' These rows use KESSAN_GAKU from the PL enum, not the CS one used in
                        ' Create_CS_Data.
                        rowData.Item("レコード区分") = SysKaiji.ClassZaimuKaiji.enumDataKubunKeisan_PL.KESSAN_GAKU
                        rowData.Item("勘定科目第二区分") = ColKamokuName(0)
                        rowData.Item("勘定科目第三区分") = ColKamokuName(1)
                        rowData.Item("勘定科目大区分") = ColKamokuName(2)
                        rowData.Item("勘定科目中区分") = ColKamokuName(3)
                        rowData.Item("勘定科目小区分") = ColKamokuName(4)
                        rowData.Item("勘定科目細目") = ColKamokuName(5)
                        rowData.Item("サービス区分コード") = KeiriInfo(i).colTitle2
                        rowData.Item("事業所名称") = KeiriInfo(i).colTitle1
                        rowData.Item("金額") = kamoku.Money(i)
                        dtTblKessan.Rows.Add(rowData)

                    End If
                ElseIf kamoku.Type >= 0 Then
                    '項目行
                    If kamokuIdx_1 < KamokuJouhouArray.Count - 1 Then
                        ' The same leaf test as Create_CS_Data: no row when KamokuKakkoIndex
                        ' returns 2 or the next entry is deeper.
                        kakkoIdx_1 = KamokuKakkoIndex(kamokuIdx_1)
                        If kakkoIdx_1 = 1 Then
                            If kamoku.Type >= CType(KamokuJouhouArray(kamokuIdx_1 + kakkoIdx_1), stKamokuJyouhou).Type Then
                                If i < kamoku.Money.Length AndAlso kamoku.Money(i) <> 0 Then
                                    rowData = dtTblKessan.NewRow
                                    rowData.Item("拠点名称") = Group.Name
                                    rowData.Item("レコード区分") = SysKaiji.ClassZaimuKaiji.enumDataKubunKeisan_PL.KESSAN_GAKU
                                    rowData.Item("勘定科目第二区分") = ColKamokuName(0)
                                    rowData.Item("勘定科目第三区分") = ColKamokuName(1)
                                    rowData.Item("勘定科目大区分") = ColKamokuName(2)
                                    rowData.Item("勘定科目中区分") = ColKamokuName(3)
                                    rowData.Item("勘定科目小区分") = ColKamokuName(4)
                                    rowData.Item("勘定科目細目") = ColKamokuName(5)
                                    rowData.Item("サービス区分コード") = KeiriInfo(i).colTitle2
                                    rowData.Item("事業所名称") = KeiriInfo(i).colTitle1
                                    rowData.Item("金額") = kamoku.Money(i)
                                    dtTblKessan.Rows.Add(rowData)
                                End If
                            End If
                        End If
                    End If
                End If
Continue_kamokuIdx_1:
            Next kamokuIdx_1
Continue_i:
            i += 1
        End While

        '--------------------------------------------------------
        '拠点内部データ作成
        '--------------------------------------------------------
        PL_Zengetu = 0 : i = 0
        ' The internal pass. Unlike in Create_CS_Data, PL_Zengetu is reset before it, and its leaf
        ' test below does not require KamokuKakkoIndex to return 1.
        While i <= UBound(KeiriInfo)
            If KeiriInfo(i).colTitle1 IsNot Nothing AndAlso KeiriInfo(i).GCode < enumMaxCode.GROUP_MAX Then GoTo Continue_i_2
            '拠点内部
            For kamokuIdx_G = 0 To KamokuJouhouArray.Count - 1
                kamoku_G = KamokuJouhouArray(kamokuIdx_G)
                If SkipKamoku(kamoku_G) Then GoTo Continue_kamokuIdx_G
                kamokuName_G = kamoku_G.Name
                kakko_G = CheckKamokuKakko(kamoku_G)
                If kakko_G = True AndAlso kamoku_G.Type = 1 Then GoTo Continue_kamokuIdx_G
                If bkType <> kamoku_G.Type Then
                    '種別が異る場合にセット
                    If kamoku_G.Type < 0 Then
                        addKamoku = 1
                        If kamokuName_G.IndexOf("＜") >= 0 Then
                            addKamoku = 0
                        End If
                        kamokuName_G = kamokuName_G.Trim(New Char() {"＜"c}).TrimEnd(New Char() {"＞"c}).TrimStart(New Char() {"（"c}).Trim(New Char() {"△"c})
                        If kamokuName_G.IndexOf("収益") = 0 OrElse kamokuName_G.IndexOf("費用") = 0 Then
                            kamokuName_G = kamokuName_G.TrimEnd(New Char() {"の"c, "部"c, "）"c})
                        ElseIf kamokuName_G.IndexOf("繰越活動増減差額") = 0 Then
                            kamokuName_G = "＜" & kamokuName_G & "＞"
                            PL_Zengetu = 1
                        End If
                        ColKamokuName(addKamoku) = KamokuTrim(StrConv(kamokuName_G, VbStrConv.Wide).Replace("　", ""))
                        For j = addKamoku + 1 To ColKamokuName.Length - 1
                            ColKamokuName(j) = ""
                        Next
                    Else
                        skip = PL_CheckSpecialKamoku(kamoku_G)
                        If skip Then
                            '前期繰越
                            ColKamokuName(kamoku_G.Type + PL_Zengetu + 1) = PL_ConvertKamoku(kamoku_G).Name
                            For j = kamoku_G.Type + PL_Zengetu + 2 To ColKamokuName.Length - 1
                                ColKamokuName(j) = ""
                            Next
                        ElseIf PL_Zengetu > 0 Then
                            ColKamokuName(kamoku_G.Type + PL_Zengetu + 1) = PL_ConvertKamoku(kamoku_G).Name
                            For j = kamoku_G.Type + PL_Zengetu + 2 To ColKamokuName.Length - 1
                                ColKamokuName(j) = ""
                            Next
                        Else
                            ColKamokuName(kamoku_G.Type + 2) = KamokuTrim(StrConv(kamokuName_G, VbStrConv.Wide).Replace("　", ""))
                            For j = kamoku_G.Type + 3 To ColKamokuName.Length - 1
                                ColKamokuName(j) = ""
                            Next
                        End If
                    End If
                    kamokuBK_G = KamokuJouhouArray(kamokuIdx_G)
                    bkType = kamokuBK_G.Type
                Else
                    If kamoku_G.Type < 0 Then
                        addKamoku = 1
                        If kamokuName_G.IndexOf("＜") >= 0 Then
                            addKamoku = 0
                        End If
                        kamokuName_G = kamokuName_G.TrimStart(New Char() {"＜"c}).Trim(New Char() {"＞"c}).TrimStart(New Char() {"（"c}).Trim(New Char() {"△"c})
                        If kamokuName_G.IndexOf("収益") = 0 OrElse kamokuName_G.IndexOf("費用") = 0 Then
                            kamokuName_G = kamokuName_G.TrimEnd(New Char() {"の"c, "部"c, "）"c})
                        ElseIf kamokuName_G.IndexOf("繰越活動増減差額") = 0 Then
                            kamokuName_G = "＜" & kamokuName_G & "＞"
                        End If
                        ColKamokuName(addKamoku) = KamokuTrim(StrConv(kamokuName_G, VbStrConv.Wide).Replace("　", ""))
                        For j = addKamoku + 1 To ColKamokuName.Length - 1
                            ColKamokuName(j) = ""
                        Next
                    Else
                        skip = PL_CheckSpecialKamoku(kamoku_G)
                        If skip OrElse PL_Zengetu > 0 Then
                            '前期繰越
                            ColKamokuName(kamoku_G.Type + PL_Zengetu + 1) = PL_ConvertKamoku(kamoku_G).Name
                            For j = kamoku_G.Type + PL_Zengetu + 2 To ColKamokuName.Length - 1
                                ColKamokuName(j) = ""
                            Next
                        Else
                            ColKamokuName(kamoku_G.Type + 2) = KamokuTrim(StrConv(kamokuName_G, VbStrConv.Wide).Replace("　", ""))
                            For j = kamoku_G.Type + 3 To ColKamokuName.Length - 1
                                ColKamokuName(j) = ""
                            Next
                        End If
                    End If
                End If

                'DATA格納
                If kamoku_G.Type = 2 Then
                    '項目行
                    If i < kamoku_G.Money.Length AndAlso kamoku_G.Money(i) <> 0 Then
                        rowData_G = dtTblNaibu.NewRow
                        rowData_G.Item("拠点名称") = Group.Name
                        rowData_G.Item("レコード区分") = SysKaiji.ClassZaimuKaiji.enumDataKubunKeisan_PL.SERVICE_NAIBU
                        rowData_G.Item("勘定科目第二区分") = ColKamokuName(0)
                        rowData_G.Item("勘定科目第三区分") = ColKamokuName(1)
                        rowData_G.Item("勘定科目大区分") = ColKamokuName(2)
                        rowData_G.Item("勘定科目中区分") = ColKamokuName(3)
                        rowData_G.Item("勘定科目小区分") = ColKamokuName(4)
                        rowData_G.Item("勘定科目細目") = ColKamokuName(5)
                        rowData_G.Item("サービス区分コード") = 99999999
                        rowData_G.Item("事業所名称") = ""
                        rowData_G.Item("金額") = kamoku_G.Money(i)
                        dtTblNaibu.Rows.Add(rowData_G)
                    End If
                ElseIf kamoku_G.Type >= 0 Then
                    '項目行
                    If kamokuIdx_G < KamokuJouhouArray.Count - 1 Then
                        kakkoIdx_G = KamokuKakkoIndex(kamokuIdx_G)
                        ' Compares with the entry that KamokuKakkoIndex points to, so a parent
                        ' followed by a parenthesised sub-entry is judged by the entry after that.
                        ' E.g. Type 0 at index 4, sub-entry at 5 and Type 0 at 6: the comparison
                        ' is with 6, and index 4 is written as a leaf.
                        If kamoku_G.Type >= CType(KamokuJouhouArray(kamokuIdx_G + kakkoIdx_G), stKamokuJyouhou).Type Then
                            If i < kamoku_G.Money.Length AndAlso kamoku_G.Money(i) <> 0 Then
                                rowData_G = dtTblNaibu.NewRow
                                rowData_G.Item("拠点名称") = Group.Name
                                rowData_G.Item("レコード区分") = SysKaiji.ClassZaimuKaiji.enumDataKubunKeisan_PL.SERVICE_NAIBU
                                rowData_G.Item("勘定科目第二区分") = ColKamokuName(0)
                                rowData_G.Item("勘定科目第三区分") = ColKamokuName(1)
                                rowData_G.Item("勘定科目大区分") = ColKamokuName(2)
                                rowData_G.Item("勘定科目中区分") = ColKamokuName(3)
                                rowData_G.Item("勘定科目小区分") = ColKamokuName(4)
                                rowData_G.Item("勘定科目細目") = ColKamokuName(5)
                                rowData_G.Item("サービス区分コード") = 99999999
                                rowData_G.Item("事業所名称") = ""
                                rowData_G.Item("金額") = kamoku_G.Money(i)
                                dtTblNaibu.Rows.Add(rowData_G)
                            End If
                        End If
                    End If
                End If
Continue_kamokuIdx_G:
            Next kamokuIdx_G
Continue_i_2:
            i += 1
        End While
        BaseInfo.repBreakDown = False
        PrintType = enumPrintType.PrintType_PL_Data

        ' KeiriInfo is replaced by the group-wide two-entry array only after both per-column
        ' passes have finished with it.
        KeiriInfo = New REP_KEIRI_INFO(1) {}
        Dim AllGroupData As String = GetKaijiAllGroupData(Group.Syubetu)
        getSisetuInformation(AllGroupData, KeiriInfo(1).SisetuKeiri, True)

        SetYosan(intYear, intMonth, True, Group.Syubetu)
        ' SetKingaku runs after SetYosan and before KamokuJouhouArray is reloaded. The pass below
        ' reads ZenZan and writes ZENKI_GAKU rows into dtTblZennen.
        SetKingaku(intYear, intMonth)
        '予算(事業活動)　データ作成
        Public_GetKamokuKoteiCodeArry(True, Group.Syubetu)
        ' Reset again so the last pass starts without the shift left over from pass 2.
        PL_Zengetu = 0
        For kamokuIdx = 0 To KamokuJouhouArray.Count - 1
            kamoku = KamokuJouhouArray(kamokuIdx)
            If SkipKamoku(kamoku) Then GoTo Continue_kamokuIdx
            kamokuName = kamoku.Name
            kakko = CheckKamokuKakko(kamoku)
            If kakko = True AndAlso kamoku.Type = 1 Then GoTo Continue_kamokuIdx
            If bkType <> kamoku.Type Then
                '種別が異る場合にセット
                If kamoku.Type < 0 Then
                    addKamoku = 1
                    If kamokuName.IndexOf("＜") >= 0 Then
                        addKamoku = 0
                    End If
                    kamokuName = kamokuName.Trim(New Char() {"＜"c}).TrimEnd(New Char() {"＞"c}).TrimStart(New Char() {"（"c}).Trim(New Char() {"△"c})
                    If kamokuName.IndexOf("収益") = 0 OrElse kamokuName.IndexOf("費用") = 0 Then
                        kamokuName = kamokuName.TrimEnd(New Char() {"の"c, "部"c, "）"c})
                    ElseIf kamokuName.IndexOf("繰越活動増減差額") = 0 Then
                        kamokuName = "＜" & kamokuName & "＞"
                        PL_Zengetu = 1
                    End If
                    ColKamokuName(addKamoku) = KamokuTrim(StrConv(kamokuName, VbStrConv.Wide).Replace("　", ""))
                    For j = addKamoku + 1 To ColKamokuName.Length - 1
                        ColKamokuName(j) = ""
                    Next
                Else
                    skip = PL_CheckSpecialKamoku(kamoku)
                    If skip Then
                        '前期繰越
                        ColKamokuName(kamoku.Type + PL_Zengetu + 1) = PL_ConvertKamoku(kamoku).Name
                        For j = kamoku.Type + PL_Zengetu + 2 To ColKamokuName.Length - 1
                            ColKamokuName(j) = ""
                        Next
                    Else
                        If PL_Zengetu > 0 Then
                            ColKamokuName(kamoku.Type + PL_Zengetu + 1) = KamokuTrim(StrConv(kamokuName, VbStrConv.Wide).Replace("　", ""))
                            For j = kamoku.Type + PL_Zengetu + 2 To ColKamokuName.Length - 1
                                ColKamokuName(j) = ""
                            Next
                        Else
                            ColKamokuName(kamoku.Type + 2) = KamokuTrim(StrConv(kamokuName, VbStrConv.Wide).Replace("　", ""))
                            For j = kamoku.Type + 3 To ColKamokuName.Length - 1
                                ColKamokuName(j) = ""
                            Next
                        End If
                    End If

                End If
                kamokuBK = KamokuJouhouArray(kamokuIdx)
                bkType = kamokuBK.Type
            Else
                If kamoku.Type < 0 Then
                    addKamoku = 1
                    If kamokuName.IndexOf("＜") >= 0 Then
                        addKamoku = 0
                    End If
                    kamokuName = kamokuName.TrimStart(New Char() {"＜"c}).Trim(New Char() {"＞"c}).TrimStart(New Char() {"（"c}).Trim(New Char() {"△"c})
                    If kamokuName.IndexOf("収益") = 0 OrElse kamokuName.IndexOf("費用") = 0 Then
                        kamokuName = kamokuName.TrimEnd(New Char() {"の"c, "部"c, "）"c})
                    End If
                    ColKamokuName(addKamoku) = KamokuTrim(StrConv(kamokuName, VbStrConv.Wide).Replace("　", ""))
                    For j = addKamoku + 1 To ColKamokuName.Length - 1
                        ColKamokuName(j) = ""
                    Next
                Else
                    skip = PL_CheckSpecialKamoku(kamoku)
                    If skip OrElse PL_Zengetu > 0 Then
                        '前期繰越
                        ColKamokuName(kamoku.Type + PL_Zengetu + 1) = PL_ConvertKamoku(kamoku).Name
                        For j = kamoku.Type + PL_Zengetu + 2 To ColKamokuName.Length - 1
                            ColKamokuName(j) = ""
                        Next
                    Else
                        ColKamokuName(kamoku.Type + PL_Zengetu + 2) = KamokuTrim(StrConv(kamokuName, VbStrConv.Wide).Replace("　", ""))
                        For j = kamoku.Type + PL_Zengetu + 3 To ColKamokuName.Length - 1
                            ColKamokuName(j) = ""
                        Next
                    End If

                End If
            End If
            'DATA格納
            If kamoku.Type = 2 Then
                '項目行
                If kamoku.ZenZan <> 0 Then
                    ' Prior-period rows: one per leaf with a nonzero ZenZan, written for the group
                    ' as a whole.
                    zenzanRow = dtTblZennen.NewRow
                    zenzanRow.Item("拠点名称") = Group.Name
                    zenzanRow.Item("レコード区分") = SysKaiji.ClassZaimuKaiji.enumDataKubunKeisan_PL.ZENKI_GAKU
                    zenzanRow.Item("勘定科目第二区分") = ColKamokuName(0)
                    zenzanRow.Item("勘定科目第三区分") = ColKamokuName(1)
                    zenzanRow.Item("勘定科目大区分") = ColKamokuName(2)
                    zenzanRow.Item("勘定科目中区分") = ColKamokuName(3)
                    zenzanRow.Item("勘定科目小区分") = ColKamokuName(4)
                    zenzanRow.Item("勘定科目細目") = ColKamokuName(5)
                    ' Here サービス区分コード is the text "99999999", where the other builders assign the
                    ' number.
                    zenzanRow.Item("サービス区分コード") = "99999999"
                    zenzanRow.Item("事業所名称") = ""
                    zenzanRow.Item("金額") = kamoku.ZenZan
                    dtTblZennen.Rows.Add(zenzanRow)
                End If
            ElseIf kamoku.Type >= 0 Then
                '項目行
                If kamokuIdx < KamokuJouhouArray.Count - 1 Then
                    kakkoIdx = KamokuKakkoIndex(kamokuIdx)
                    If kamoku.Type >= CType(KamokuJouhouArray(kamokuIdx + kakkoIdx), stKamokuJyouhou).Type Then
                        If kamoku.ZenZan <> 0 Then
                            zenzanRow = dtTblZennen.NewRow
                            zenzanRow.Item("拠点名称") = Group.Name
                            zenzanRow.Item("レコード区分") = SysKaiji.ClassZaimuKaiji.enumDataKubunKeisan_PL.ZENKI_GAKU
                            zenzanRow.Item("勘定科目第二区分") = ColKamokuName(0)
                            zenzanRow.Item("勘定科目第三区分") = ColKamokuName(1)
                            zenzanRow.Item("勘定科目大区分") = ColKamokuName(2)
                            zenzanRow.Item("勘定科目中区分") = ColKamokuName(3)
                            zenzanRow.Item("勘定科目小区分") = ColKamokuName(4)
                            zenzanRow.Item("勘定科目細目") = ColKamokuName(5)
                            zenzanRow.Item("サービス区分コード") = "99999999"
                            zenzanRow.Item("事業所名称") = ""
                            zenzanRow.Item("金額") = kamoku.ZenZan
                            dtTblZennen.Rows.Add(zenzanRow)
                        End If
                    End If
                End If
            End If
Continue_kamokuIdx:
        Next kamokuIdx
    End Sub
    ''' <summary>
    ''' Reclassifies five Type 0 entries as headings (-1), four by code and one by exact name. Every
    ''' other entry keeps its Type.
    ''' </summary>
    Private Function Convert_BS_Type(ByVal Kamoku As stKamokuJyouhou) As Integer
        Dim TypeLevel As Integer
        TypeLevel = Kamoku.Type
        If Kamoku.Type = 0 Then
            If Kamoku.Code = 10000 Then '資産の部
                TypeLevel = -1
            ElseIf Kamoku.Code = 50000 Then '負債の部
                TypeLevel = -1
            ElseIf Kamoku.Code = 90000 Then '流動資産合計
                TypeLevel = -1
            ElseIf Kamoku.Code = 100000 Then '流動負債合計
                TypeLevel = -1
            ElseIf Kamoku.Name = "純資産の部" Then
                TypeLevel = -1
            End If
        End If
        Return TypeLevel
    End Function
    ''' <summary>
    ''' A single group-level pass. Each leaf writes its ZanRuikei as a NOW_NENDO row into dtTblKessan
    ''' and its ZenZan as a ZEN_NENDO row into dtTblZennen, each only when nonzero. There is no 第二区分
    ''' column: slot 0 is written as 第三区分 and slot 4 as 細目.
    ''' </summary>
    Private Sub Create_BS_Data(ByVal Group As stGroup, ByVal dtTblKessan As DataTable, ByVal dtTblZennen As DataTable)
        Dim bkType As Integer = -9999
        Public_GetKamokuKoteiCodeArry(True, Group.Syubetu)
        Dim ColKamokuName As String() = {"", "", "", "", "", ""}
        Dim addKamoku As Integer
        Dim kamoku As stKamokuJyouhou
        Dim kamokuIdx As Integer
        Dim kamokuName As String
        Dim i, j As Integer
        Dim rowData As DataRow
        Dim zenzanRow As DataRow

        j = 0 : i = 0
        For kamokuIdx = 0 To KamokuJouhouArray.Count - 1
            kamoku = KamokuJouhouArray(kamokuIdx)
            If SkipKamoku(kamoku) Then GoTo Continue_kamokuIdx
            kamokuName = kamoku.Name
            ' Re-typed before the comparison with bkType, so the coded headings take the heading
            ' branch. Compared with the CS and PL files, the name slots feed row columns one level
            ' to the left.
            kamoku.Type = Convert_BS_Type(kamoku)
            If bkType <> kamoku.Type Then
                '種別が異る場合にセット
                If kamoku.Type < 0 Then
                    addKamoku = 1
                    If kamokuName.IndexOf("＜") >= 0 Then
                        addKamoku = 0
                    End If
                    kamokuName = kamokuName.Trim(New Char() {"＜"c}).TrimEnd(New Char() {"＞"c}).TrimStart(New Char() {"（"c}).Trim(New Char() {"△"c})
                    ' Only four heading kinds write names. Codes 10000, 90000 and 100000 put the
                    ' raw name in slot 0 and its KamokuTrim result in slot 1; 50000 and 純資産の部 fill
                    ' slot 0 and clear the rest. Any other heading leaves the slots as they were.
                    Select Case kamoku.Code
                        Case 10000, 90000, 100000
                            addKamoku = 0
                            ColKamokuName(addKamoku) = kamokuName
                            ColKamokuName(addKamoku + 1) = KamokuTrim(ColKamokuName(addKamoku))
                            For j = addKamoku + 2 To ColKamokuName.Length - 1
                                ColKamokuName(j) = ""
                            Next
                        Case 50000
                            addKamoku = 0
                            ColKamokuName(addKamoku) = kamokuName
                            For j = addKamoku + 1 To ColKamokuName.Length - 1
                                ColKamokuName(j) = ""
                            Next
                        Case Else
                            If kamokuName = "純資産の部" Then
                                addKamoku = 0
                                ColKamokuName(addKamoku) = kamokuName
                                For j = addKamoku + 1 To ColKamokuName.Length - 1
                                    ColKamokuName(j) = ""
                                Next
                            End If
                    End Select
                Else
                    ' Non-heading entries go to slot Type + 1, one lower than in the CS and PL
                    ' builders: Type 0 goes to slot 1 (written as 大区分) and Type 2 to slot 3 (小区分).
                    ColKamokuName(kamoku.Type + 1) = KamokuTrim(StrConv(kamokuName, VbStrConv.Wide).Replace("　", ""))
                    For j = kamoku.Type + 2 To ColKamokuName.Length - 1
                        ColKamokuName(j) = ""
                    Next
                End If
                bkType = CType(KamokuJouhouArray(kamokuIdx), stKamokuJyouhou).Type
            Else
                If kamoku.Type < 0 Then
                    kamokuName = kamokuName.TrimStart(New Char() {"＜"c}).Trim(New Char() {"＞"c}).TrimStart(New Char() {"（"c}).Trim(New Char() {"△"c})
                    ' A repeated heading overwrites slot 1 only; slot 0 keeps the earlier
                    ' heading's name.
                    ColKamokuName(1) = KamokuTrim(StrConv(kamokuName, VbStrConv.Wide).Replace("　", ""))
                Else
                    ColKamokuName(kamoku.Type + 1) = KamokuTrim(StrConv(kamokuName, VbStrConv.Wide).Replace("　", ""))
                End If
            End If
            'DATA格納
            If kamoku.Type = 2 Then
                ' ZanRuikei and ZenZan are checked separately, so a leaf can appear in one table
                ' and not the other.
                If kamoku.ZanRuikei <> 0 Then
                    rowData = dtTblKessan.NewRow
                    rowData.Item("拠点名称") = Group.Name
                    rowData.Item("レコード区分") = SysKaiji.ClassZaimuKaiji.enumDataKubunKeisan_BS.NOW_NENDO
                    rowData.Item("勘定科目第三区分") = ColKamokuName(0)
                    rowData.Item("勘定科目大区分") = ColKamokuName(1)
                    rowData.Item("勘定科目中区分") = ColKamokuName(2)
                    rowData.Item("勘定科目小区分") = ColKamokuName(3)
                    rowData.Item("勘定科目細目") = ColKamokuName(4)
                    rowData.Item("金額") = kamoku.ZanRuikei
                    dtTblKessan.Rows.Add(rowData)
                End If
                If kamoku.ZenZan <> 0 Then
                    zenzanRow = dtTblZennen.NewRow
                    zenzanRow.Item("拠点名称") = Group.Name
                    zenzanRow.Item("レコード区分") = SysKaiji.ClassZaimuKaiji.enumDataKubunKeisan_BS.ZEN_NENDO
                    zenzanRow.Item("勘定科目第三区分") = ColKamokuName(0)
                    zenzanRow.Item("勘定科目大区分") = ColKamokuName(1)
                    zenzanRow.Item("勘定科目中区分") = ColKamokuName(2)
                    zenzanRow.Item("勘定科目小区分") = ColKamokuName(3)
                    zenzanRow.Item("勘定科目細目") = ColKamokuName(4)
                    zenzanRow.Item("金額") = kamoku.ZenZan
                    dtTblZennen.Rows.Add(zenzanRow)
                End If
            ElseIf kamoku.Type >= 0 Then
                If kamokuIdx < KamokuJouhouArray.Count - 1 Then
                    ' Leaf test against the very next entry, without KamokuKakkoIndex.
                    If CType(KamokuJouhouArray(kamokuIdx + 1), stKamokuJyouhou).Type <= kamoku.Type Then
                        If kamoku.ZanRuikei <> 0 Then
                            rowData = dtTblKessan.NewRow
                            rowData.Item("拠点名称") = Group.Name
                            rowData.Item("レコード区分") = SysKaiji.ClassZaimuKaiji.enumDataKubunKeisan_BS.NOW_NENDO
                            rowData.Item("勘定科目第三区分") = ColKamokuName(0)
                            rowData.Item("勘定科目大区分") = ColKamokuName(1)
                            rowData.Item("勘定科目中区分") = ColKamokuName(2)
                            rowData.Item("勘定科目小区分") = ColKamokuName(3)
                            rowData.Item("勘定科目細目") = ColKamokuName(4)
                            rowData.Item("金額") = kamoku.ZanRuikei
                            dtTblKessan.Rows.Add(rowData)
                        End If
                        If kamoku.ZenZan <> 0 Then
                            zenzanRow = dtTblZennen.NewRow
                            zenzanRow.Item("拠点名称") = Group.Name
                            zenzanRow.Item("レコード区分") = SysKaiji.ClassZaimuKaiji.enumDataKubunKeisan_BS.ZEN_NENDO
                            zenzanRow.Item("勘定科目第三区分") = ColKamokuName(0)
                            zenzanRow.Item("勘定科目大区分") = ColKamokuName(1)
                            zenzanRow.Item("勘定科目中区分") = ColKamokuName(2)
                            zenzanRow.Item("勘定科目小区分") = ColKamokuName(3)
                            zenzanRow.Item("勘定科目細目") = ColKamokuName(4)
                            zenzanRow.Item("金額") = kamoku.ZenZan
                            dtTblZennen.Rows.Add(zenzanRow)
                        End If
                    End If
                End If
            End If
Continue_kamokuIdx:
        Next kamokuIdx
    End Sub
    ''' <summary>
    ''' The same structure as Create_CS_Naibu_Data, with the PL special codes: a special entry fills
    ''' slot 0 with its fixed label and clears the rest. Headings here trim の, 部 and ） in both
    ''' branches, with no 収益 or 費用 test as in Create_PL_Data.
    ''' </summary>
    Private Sub Create_PL_Naibu_Data(ByVal intYear As Integer, ByVal intMonth As Integer, ByVal Group As stGroup, ByVal dtTbl As DataTable, ByVal RecordKubun As Integer)
        Public_GetKamokuKoteiCodeArry(True, Group.Syubetu)
        Dim kamoku As stKamokuJyouhou
        Dim kamokuIdx As Integer
        Dim rowData As DataRow
        Dim zenRow As DataRow
        Dim i As Integer
        Dim ColKamokuName As String() = {"", "", "", "", "", ""}
        Dim bkType As Integer = -9999
        Dim addKamoku As Integer, skip_1 As Boolean
        i = 0
        While i <= UBound(KeiriInfo)
            ' The same column filter as Create_CS_Naibu_Data: only the Naibu pass skips titled
            ' facility columns below GROUP_MAX.
            If RecordKubun = enumRecordKubun.RecKb_Naibu AndAlso KeiriInfo(i).colTitle1 IsNot Nothing AndAlso KeiriInfo(i).GCode < enumMaxCode.GROUP_MAX Then GoTo Continue_i
            bkType = -9999
            For kamokuIdx = 0 To KamokuJouhouArray.Count - 1
                kamoku = KamokuJouhouArray(kamokuIdx)
                If SkipKamoku(kamoku) Then GoTo Continue_kamokuIdx
                Dim kamokuName As String = kamoku.Name
                If bkType <> kamoku.Type Then
                    '種別が異る場合にセット
                    If kamoku.Type < 0 Then
                        addKamoku = 1
                        If kamokuName.IndexOf("＜") >= 0 Then
                            addKamoku = 0
                        End If
                        kamokuName = kamokuName.Trim(New Char() {"＜"c}).TrimEnd(New Char() {"＞"c}).TrimStart(New Char() {"（"c}).TrimEnd(New Char() {"の"c, "部"c, "）"c}).Trim(New Char() {"△"c})
                        ColKamokuName(addKamoku) = KamokuTrim(StrConv(kamokuName, VbStrConv.Wide).Replace("　", ""))
                        For j = addKamoku + 1 To ColKamokuName.Length - 1
                            ColKamokuName(j) = ""
                        Next
                    Else
                        skip_1 = PL_CheckSpecialKamoku(kamoku)
                        If skip_1 Then
                            '前期繰越
                            ColKamokuName(0) = PL_ConvertKamoku(kamoku).Name
                            For j = 1 To ColKamokuName.Length - 1
                                ColKamokuName(j) = ""
                            Next
                        Else
                            ColKamokuName(kamoku.Type + 2) = KamokuTrim(StrConv(kamokuName, VbStrConv.Wide).Replace("　", ""))
                            For j = kamoku.Type + 3 To ColKamokuName.Length - 1
                                ColKamokuName(j) = ""
                            Next
                        End If
                    End If
                    bkType = CType(KamokuJouhouArray(kamokuIdx), stKamokuJyouhou).Type
                Else
                    If kamoku.Type < 0 Then
                        kamokuName = kamokuName.TrimStart(New Char() {"＜"c}).Trim(New Char() {"＞"c}).TrimStart(New Char() {"（"c}).TrimEnd(New Char() {"の"c, "部"c, "）"c}).Trim(New Char() {"△"c})
                        ColKamokuName(1) = KamokuTrim(StrConv(kamokuName, VbStrConv.Wide).Replace("　", ""))
                    Else
                        ColKamokuName(kamoku.Type + 2) = KamokuTrim(StrConv(kamokuName, VbStrConv.Wide).Replace("　", ""))
                    End If
                End If
                'DATA格納
                If kamoku.Type = 2 Then
                    If RecordKubun <> enumRecordKubun.RecKb_ZenZan Then
                        If i < kamoku.Money.Length AndAlso kamoku.Money(i) <> 0 Then
                            rowData = dtTbl.NewRow
                            rowData.Item("レコード区分") = RecordKubun
                            If RecordKubun = enumRecordKubun.RecKb_Data Then
                                rowData.Item("レコード詳細区分") = KeiriInfo(i).colPos
                            Else
                                rowData.Item("レコード詳細区分") = 0
                            End If
                            rowData.Item("勘定科目第二区分") = ColKamokuName(0)
                            rowData.Item("勘定科目第三区分") = ColKamokuName(1)
                            rowData.Item("勘定科目大区分") = ColKamokuName(2)
                            rowData.Item("勘定科目中区分") = ColKamokuName(3)
                            rowData.Item("金額") = kamoku.Money(i)
                            dtTbl.Rows.Add(rowData)
                        End If
                    Else
                        If kamoku.ZenZan <> 0 Then
                            zenRow = dtTbl.NewRow
                            zenRow.Item("レコード区分") = RecordKubun
                            zenRow.Item("レコード詳細区分") = 0
                            zenRow.Item("勘定科目第二区分") = ColKamokuName(0)
                            zenRow.Item("勘定科目第三区分") = ColKamokuName(1)
                            zenRow.Item("勘定科目大区分") = ColKamokuName(2)
                            zenRow.Item("勘定科目中区分") = ColKamokuName(3)
                            zenRow.Item("金額") = kamoku.ZenZan
                            dtTbl.Rows.Add(zenRow)
                        End If
                    End If
                ElseIf kamoku.Type >= 0 Then
                    If kamokuIdx < KamokuJouhouArray.Count - 1 Then
                        If CType(KamokuJouhouArray(kamokuIdx + 1), stKamokuJyouhou).Type <= kamoku.Type Then
                            If RecordKubun <> enumRecordKubun.RecKb_ZenZan Then
                                If i < kamoku.Money.Length AndAlso kamoku.Money(i) <> 0 Then
                                    rowData = dtTbl.NewRow
                                    rowData.Item("レコード区分") = RecordKubun
                                    If RecordKubun = enumRecordKubun.RecKb_Data Then
                                        rowData.Item("レコード詳細区分") = KeiriInfo(i).colPos
                                    Else
                                        rowData.Item("レコード詳細区分") = 0
                                    End If
                                    rowData.Item("勘定科目第二区分") = ColKamokuName(0)
                                    rowData.Item("勘定科目第三区分") = ColKamokuName(1)
                                    rowData.Item("勘定科目大区分") = ColKamokuName(2)
                                    rowData.Item("勘定科目中区分") = ColKamokuName(3)
                                    rowData.Item("金額") = kamoku.Money(i)
                                    dtTbl.Rows.Add(rowData)
                                End If
                            Else
                                If kamoku.ZenZan <> 0 Then
                                    zenRow = dtTbl.NewRow
                                    zenRow.Item("レコード区分") = RecordKubun
                                    zenRow.Item("レコード詳細区分") = 0
                                    zenRow.Item("勘定科目第二区分") = ColKamokuName(0)
                                    zenRow.Item("勘定科目第三区分") = ColKamokuName(1)
                                    zenRow.Item("勘定科目大区分") = ColKamokuName(2)
                                    zenRow.Item("勘定科目中区分") = ColKamokuName(3)
                                    zenRow.Item("金額") = kamoku.ZenZan
                                    dtTbl.Rows.Add(zenRow)
                                End If
                            End If
                        End If
                    End If
                End If
Continue_kamokuIdx:
            Next kamokuIdx
            ' As in the CS version, the ZenZan record kind is written from a single pass.
            If RecordKubun = enumRecordKubun.RecKb_ZenZan Then Exit While
Continue_i:
            i += 1
        End While
    End Sub
    ''' <summary>
    ''' Internal-transaction rows for the balance sheet, one RecordKubun per call. Headings come
    ''' from Convert_BS_Type. The coded headings and 純資産の部 also copy their trimmed name into the
    ''' next slot, and non-heading names go to slot Type + 2 as in the CS and PL files.
    ''' </summary>
    Private Sub Create_BS_Naibu_Data(ByVal intYear As Integer, ByVal intMonth As Integer, ByVal Group As stGroup, ByVal dtTbl As DataTable, ByVal RecordKubun As Integer)
        Public_GetKamokuKoteiCodeArry(True, Group.Syubetu)
        Dim kamoku As stKamokuJyouhou
        Dim kamokuIdx As Integer
        Dim rowData As DataRow
        Dim zenRow As DataRow
        Dim i As Integer
        Dim ColKamokuName As String() = {"", "", "", "", "", ""}
        Dim bkType As Integer = -9999
        Dim addKamoku As Integer
        i = 0
        While i <= UBound(KeiriInfo)
            If RecordKubun = enumRecordKubun.RecKb_Naibu AndAlso KeiriInfo(i).colTitle1 IsNot Nothing AndAlso KeiriInfo(i).GCode < enumMaxCode.GROUP_MAX Then GoTo Continue_i

            '貸借対照表
            For kamokuIdx = 0 To KamokuJouhouArray.Count - 1
                kamoku = KamokuJouhouArray(kamokuIdx)
                If SkipKamoku(kamoku) Then GoTo Continue_kamokuIdx
                Dim kamokuName As String = kamoku.Name
                ' Re-typed before the comparison with bkType, so the coded headings take the
                ' heading branch.
                kamoku.Type = Convert_BS_Type(kamoku)
                If bkType <> kamoku.Type Then
                    '種別が異る場合にセット
                    If kamoku.Type < 0 Then
                        addKamoku = 1
                        If kamokuName.IndexOf("＜") >= 0 Then
                            addKamoku = 0
                        End If
                        kamokuName = kamokuName.Trim(New Char() {"＜"c}).TrimEnd(New Char() {"＞"c}).TrimStart(New Char() {"（"c}).Trim(New Char() {"△"c})
                        ' Unlike Create_BS_Data, every heading first writes its name to slot 0 or
                        ' 1. The coded headings then copy a second KamokuTrim of it into the next
                        ' slot.
                        ColKamokuName(addKamoku) = KamokuTrim(StrConv(kamokuName, VbStrConv.Wide).Replace("　", ""))
                        For j = addKamoku + 1 To ColKamokuName.Length - 1
                            ColKamokuName(j) = ""
                        Next
                        Select Case kamoku.Code
                            Case 10000, 90000, 100000
                                ColKamokuName(addKamoku + 1) = KamokuTrim(ColKamokuName(addKamoku))
                            Case Else
                                If kamokuName = "純資産の部" Then
                                    ColKamokuName(addKamoku + 1) = KamokuTrim(ColKamokuName(addKamoku))
                                End If
                        End Select
                    Else
                        ColKamokuName(kamoku.Type + 2) = KamokuTrim(StrConv(kamokuName, VbStrConv.Wide).Replace("　", ""))
                        For j = kamoku.Type + 3 To ColKamokuName.Length - 1
                            ColKamokuName(j) = ""
                        Next
                    End If
                    bkType = CType(KamokuJouhouArray(kamokuIdx), stKamokuJyouhou).Type
                Else
                    If kamoku.Type < 0 Then
                        kamokuName = kamokuName.TrimStart(New Char() {"＜"c}).Trim(New Char() {"＞"c}).TrimStart(New Char() {"（"c}).Trim(New Char() {"△"c})
                        ColKamokuName(1) = StrConv(kamokuName, VbStrConv.Wide).Replace("　", "")
                    Else
                        ColKamokuName(kamoku.Type + 2) = StrConv(kamokuName, VbStrConv.Wide).Replace("　", "")
                    End If
                End If
                'DATA格納
                If kamoku.Type = 1 Then
                    ' Here Type 1 entries are written directly, and entries of Type 0 or 2 go
                    ' through the next-entry leaf test. The ZenZan rows below are added without a
                    ' nonzero check, so zero figures appear as rows.
                    If RecordKubun <> enumRecordKubun.RecKb_ZenZan Then
                        If i < kamoku.Money.Length AndAlso kamoku.Money(i) <> 0 Then
                            rowData = dtTbl.NewRow
                            rowData.Item("レコード区分") = RecordKubun
                            If RecordKubun = enumRecordKubun.RecKb_Data Then
                                rowData.Item("レコード詳細区分") = KeiriInfo(i).colPos
                            Else
                                rowData.Item("レコード詳細区分") = 0
                            End If
                            rowData.Item("勘定科目第二区分") = ColKamokuName(0)
                            rowData.Item("勘定科目第三区分") = ColKamokuName(1)
                            rowData.Item("勘定科目大区分") = ColKamokuName(2)
                            rowData.Item("勘定科目中区分") = ColKamokuName(3)
                            rowData.Item("金額") = kamoku.Money(i)
                            dtTbl.Rows.Add(rowData)
                        End If
                    Else
                        zenRow = dtTbl.NewRow
                        zenRow.Item("レコード区分") = RecordKubun
                        zenRow.Item("レコード詳細区分") = 0
                        zenRow.Item("勘定科目第二区分") = ColKamokuName(0)
                        zenRow.Item("勘定科目第三区分") = ColKamokuName(1)
                        zenRow.Item("勘定科目大区分") = ColKamokuName(2)
                        zenRow.Item("勘定科目中区分") = ColKamokuName(3)
                        zenRow.Item("金額") = kamoku.ZenZan
                        dtTbl.Rows.Add(zenRow)
                    End If
                ElseIf kamoku.Type >= 0 Then
                    If kamokuIdx < KamokuJouhouArray.Count - 1 Then
                        If CType(KamokuJouhouArray(kamokuIdx + 1), stKamokuJyouhou).Type <= kamoku.Type Then
                            If RecordKubun <> enumRecordKubun.RecKb_ZenZan Then
                                If i < kamoku.Money.Length AndAlso kamoku.Money(i) <> 0 Then
                                    rowData = dtTbl.NewRow
                                    rowData.Item("レコード区分") = RecordKubun
                                    If RecordKubun = enumRecordKubun.RecKb_Data Then
                                        rowData.Item("レコード詳細区分") = KeiriInfo(i).colPos
                                    Else
                                        rowData.Item("レコード詳細区分") = 0
                                    End If
                                    rowData.Item("勘定科目第二区分") = ColKamokuName(0)
                                    rowData.Item("勘定科目第三区分") = ColKamokuName(1)
                                    rowData.Item("勘定科目大区分") = ColKamokuName(2)
                                    rowData.Item("勘定科目中区分") = ColKamokuName(3)
                                    rowData.Item("金額") = kamoku.Money(i)
                                    dtTbl.Rows.Add(rowData)
                                End If
                            Else
                                zenRow = dtTbl.NewRow
                                zenRow.Item("レコード区分") = RecordKubun
                                zenRow.Item("レコード詳細区分") = 0
                                zenRow.Item("勘定科目第二区分") = ColKamokuName(0)
                                zenRow.Item("勘定科目第三区分") = ColKamokuName(1)
                                zenRow.Item("勘定科目大区分") = ColKamokuName(2)
                                zenRow.Item("勘定科目中区分") = ColKamokuName(3)
                                zenRow.Item("金額") = kamoku.ZenZan
                                dtTbl.Rows.Add(zenRow)
                            End If
                        End If
                    End If
                End If
Continue_kamokuIdx:
            Next kamokuIdx
            ' One pass for ZenZan, as in the other internal builders.
            If RecordKubun = enumRecordKubun.RecKb_ZenZan Then Exit While
Continue_i:
            i += 1
        End While
    End Sub
#Region "イベントプロシージャ"
    ''' <summary>
    ''' Keeps the current cell in column 0, the checkbox column. Moving CurrentCell raises
    ''' SelectionChanged again, but the column is then 0, so the handler does nothing the second
    ''' time.
    ''' </summary>
    Private Sub GroupGrid_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GroupGrid.SelectionChanged
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)
        If (dgv.CurrentCell IsNot Nothing) AndAlso (dgv.CurrentCell.ColumnIndex <> 0) Then
            dgv.CurrentCell = dgv.Rows(dgv.CurrentRow.Index).Cells(0)
        End If
    End Sub
    ''' <summary>
    ''' Shown fires after Load, so the message appears over the visible form when HoujinNumber is
    ''' blank.
    ''' </summary>
    Private Sub frmKaijiSave_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        LabelHoujinName.Text = HoujinName
        LabelHoujinNumber.Text = HoujinNumber
        If HoujinNumber.Trim = "" Then MessageBox.Show(Me, "法人番号を登録してください。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub
    ''' <summary>
    ''' SelectionChangeCommitted is raised for user choices, not for the SelectedIndex = 0 set in
    ''' code by setComboBoxKaijiBunrui, which is why Load calls GroupGridDisp itself.
    ''' </summary>
    Private Sub ComboBoxKaijiBunrui_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs) Handles ComboBoxKaijiBunrui.SelectionChangeCommitted
        Dim cmb As ComboBox = DirectCast(sender, ComboBox)
        Dim RecKubun As ComboItem
        If cmb.SelectedIndex >= 0 Then
            RecKubun = cmb.Items(cmb.SelectedIndex)
            GroupGridDisp(RecKubun)
        End If
    End Sub
    ''' <summary>
    ''' Owner-draw handler that centres the text vertically, e.g. a 20-pixel item with 14-pixel text
    ''' gets an offset of 3. e.Index is -1 for the edit portion, where the combo's Text is drawn
    ''' instead.
    ''' </summary>
    Private Sub ComboBoxKaijiBunrui_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles ComboBoxKaijiBunrui.DrawItem
        Dim cmb_Bunrui As ComboBox
        Dim font As Font
        Dim brush As SolidBrush
        Dim value As String
        e.DrawBackground()
        cmb_Bunrui = DirectCast(sender, ComboBox)
        If e.Index > -1 Then
            value = cmb_Bunrui.Items(e.Index).ToString()
        Else
            value = cmb_Bunrui.Text
        End If
        ' A new Font and SolidBrush are made for each item and disposed at the end of the handler.
        font = New Font(cmb_Bunrui.Font.FontFamily, cmb_Bunrui.Font.Size)
        ' 文字色を変える
        brush = New SolidBrush(e.ForeColor)
        ' 項目を描画する
        Dim offset_V As Single
        offset_V = (e.Bounds.Height - e.Graphics.MeasureString(value, font).Height) / 2
        e.Graphics.DrawString(value, font, brush, e.Bounds.X, e.Bounds.Y + offset_V)
        ' フォントとブラシを破棄する
        font.Dispose()
        brush.Dispose()
        e.DrawFocusRectangle()
    End Sub
    Private Sub ButtonClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ButtonClose.Click
        Me.Close()
    End Sub
    Private Sub GroupGrid_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles GroupGrid.CellFormatting
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)
        ' Only the Bunrui column is formatted here; other columns keep their normal formatting.
        If e.ColumnIndex = enumGrid.Bunrui Then
            If IsNumeric(e.Value) Then
                ' Turns the 分類 number into an icon: 1 to 4 each pick one of four resources. Any
                ' other number, including the 0 stored for a NULL 分類, shows none_item.
                Select Case CInt(e.Value)
                    Case 1
                        e.Value = My.Resources.icon_syafuku
                        e.FormattingApplied = True
                    Case 2
                        e.Value = My.Resources.icon_koueki
                        e.FormattingApplied = True
                    Case 3
                        e.Value = My.Resources.icon_syueki
                        e.FormattingApplied = True
                    Case 4
                        e.Value = My.Resources.icon_naibu
                        e.FormattingApplied = True
                    Case Else
                        e.Value = My.Resources.none_item
                        e.FormattingApplied = True
                End Select
            Else
                ' A non-numeric value also shows none_item, so the image cell is always given an
                ' image.
                e.Value = My.Resources.none_item
                e.FormattingApplied = True
            End If
        End If
    End Sub
    Private Sub PanelHoujinTitle_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelHoujinTitle.Paint
        ' Draws a raised 3D border around the area being repainted.
        ControlPaint.DrawBorder3D(e.Graphics, e.ClipRectangle, Border3DStyle.Raised)
    End Sub
    Private Sub PanelBunrui_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PanelBunrui.Paint
        Using linePen As New Pen(Color.Blue, 1)
            ' Two 1-pixel blue lines along the top and bottom of the repainted area, starting 4
            ' pixels in from its left edge.
            e.Graphics.DrawLine(linePen, e.ClipRectangle.Left + 4, e.ClipRectangle.Top, e.ClipRectangle.Width - 4, e.ClipRectangle.Top)
            e.Graphics.DrawLine(linePen, e.ClipRectangle.Left + 4, e.ClipRectangle.Bottom - 1, e.ClipRectangle.Width - 4, e.ClipRectangle.Bottom - 1)
        End Using
    End Sub
#End Region

End Class
