' Gets the report-print form ready and answers small database questions for it. Load reads saved
' print options with GetSetting and fills the month combo. It fills two group tables, SyukeiGroup
' from M_グループ and SyurouGroup from M_グループ就労, storing each Code negated. It then labels the report
' radio buttons for the current SubMenuMode and builds the era-style title. SetButtonGroup must
' fill PrintButtonsGrp before RefreshButton reads it. SetComboBoxSyukei(dt) and GetMGroupRecCnt
' tell the two tables apart by comparing them by reference with cmbTotalGroup.DataSource, so Load
' must create the tables first.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Public Class frmRptReady
	Inherits System.Windows.Forms.Form
	'========================================================================================
	'   クラス変数定義
	'----------------------------------------------------------------------------------------

    '印刷するレポートタイプ
    '印刷用紙サイズ
    '印刷中の年月

    '========================================================================================
    '   Keypress 関連のイベント・サブルーチン
    '----------------------------------------------------------------------------------------
    Private Sub KeyPressNumber(ByVal eventSender As System.Object, ByVal EventArgs As System.Windows.Forms.KeyPressEventArgs)
        ' Asc gives the typed character's code. The handler rewrites KeyChar rather than only
        ' setting Handled, so a code of zero both blanks the character and marks the event
        ' handled.
        Dim KeyAscii As Integer = Asc(EventArgs.KeyChar)

        ' Enterキーは次のコントロールにフォーカスを移動
        If KeyAscii = 13 Then
            ' Moves forward through the tab order, wrapping and including nested controls.
            ' KeyAscii is zeroed so the Enter character is not also typed.
            Me.SelectNextControl(eventSender, True, True, True, True)
            KeyAscii = 0
        End If

        ' 数字(0-9)とBackSpace以外は入力不可
        If Not (&H30 <= KeyAscii And KeyAscii <= &H39 Or KeyAscii = 8) Then KeyAscii = 0

        ' VB's And binds tighter than Or, so the test above reads "in 48–57, or backspace". Typing
        ' "a" (97) fails it, giving Chr(0) and Handled = True. Typing "5" (53) passes unchanged.
        EventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            EventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Reads 年表示 from the first row of M_基本情報 and returns False only when it equals 1. NULL counts
    ''' as 0, and an empty table leaves True.
    ''' </summary>
    Private Function IsPrintWareki() As Boolean
        Dim ret As Boolean = True
        Dim rs As ADODB.Recordset = Nothing
        Dim prmList As New System.Text.StringBuilder
        prmList.AppendLine("SELECT")
        prmList.AppendLine("  年表示")
        prmList.AppendLine("FROM")
        prmList.AppendLine("  M_基本情報")

        rs = New ADODB.Recordset()
        ' Open runs before the Try, so the Finally only ever closes a recordset that opened.
        rs.Open(prmList.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            If rs.EOF = False Then
                If IIf(IsDBNull(rs.Fields("年表示").Value), 0, rs.Fields("年表示").Value) = 1 Then
                    ret = False
                End If
            End If
        Finally
            rs.Close()
            rs = Nothing
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Counts the rows of the chosen group table whose 種別 matches and whose Code is 0 or more, then
    ''' adds fixed extra rows by SubMenuMode and TotalType. With no matching rows the count starts
    ''' at -1. Example: SubMenuMode 1, TotalType 3 and four groups gives 6, while no groups gives 1.
    ''' </summary>
    Private Function GetMGroupRecCnt(ByRef SyubetuType As Integer) As Integer
        Dim rs As ADODB.Recordset
        Dim RecCnt As Long = 0
        Dim GroupRecCnt As Integer = -1

        Dim prmList As New System.Text.StringBuilder
        prmList.AppendLine("SELECT")
        prmList.AppendLine("  *")
        prmList.AppendLine("FROM")
        ' This is a reference comparison against the table built in Load, so a SyurouGroup-bound
        ' combo reads M_グループ就労.
        If Me.cmbTotalGroup.DataSource Is Me.SyurouGroup Then
            prmList.AppendLine("  M_グループ就労")
        Else
            prmList.AppendLine("  M_グループ")
        End If
        prmList.AppendLine("WHERE")
        prmList.AppendLine("  Code >= 0")
        prmList.AppendLine("  AND 種別 = " + SyubetuType.ToString())

        rs = New ADODB.Recordset()
        ' A keyset cursor is used because ADO reports RecordCount as -1 on a forward-only cursor.
        rs.Open(prmList.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

        Try
            '空でない場合
            If rs.EOF = False Then
                ' Moving to the last row and back makes the provider know the full row count
                ' before RecordCount is read.
                rs.MoveLast()
                rs.MoveFirst()
                '行数をカウント
                GroupRecCnt = rs.RecordCount
            End If
        Finally
            rs.Close()
            rs = Nothing
        End Try

        'グループ名追加にともない、行数の足し込み
        Select Case SubMenuMode
            ' Only the TotalType values listed below get the two extra rows. SubMenuMode 4 and any
            ' value not listed add nothing.
            Case 1
                Select Case TotalType
                    Case 3, 4, 5, 7, 8
                        '本日迄残高
                        GroupRecCnt += 2
                    Case Else
                End Select
            Case 2
                Select Case TotalType
                    Case 0, 1, 2, 7, 8
                        '予算 前月 残高は3行
                        GroupRecCnt += 2
                    Case Else
                End Select
            Case 3
                Select Case TotalType
                    Case 3, 4, 5, 7, 8
                        GroupRecCnt += 2
                    Case Else
                End Select
            Case 4
                Select Case TotalType
                    Case Else
                End Select
            Case 9
                ' Mode 9 adds five rows whatever TotalType is.
                GroupRecCnt += 5
        End Select
        GetMGroupRecCnt = GroupRecCnt
    End Function

    ''' <summary>
    ''' Returns True when M_残高 has no row for the given Year and Month. It also returns True when
    ''' either string is not numeric; then no query runs. Example: "2024" and "3" with a stored row
    ''' gives False.
    ''' </summary>
    Private Function ZandakaEOF(ByRef StrYear As String, ByRef StrMonth As String) As Boolean
        Dim rs As ADODB.Recordset
        Dim ret As Boolean = True
        Dim prmList As System.Text.StringBuilder

        If IsNumeric(StrYear) And IsNumeric(StrMonth) Then
            prmList = New System.Text.StringBuilder
            prmList.AppendLine("SELECT")
            prmList.AppendLine("  Year,")
            prmList.AppendLine("  Month,")
            prmList.AppendLine("  残高")
            prmList.AppendLine("FROM")
            prmList.AppendLine("  M_残高")
            prmList.AppendLine("WHERE")
            prmList.AppendLine("  Year = " + StrYear.ToString)
            prmList.AppendLine("  AND Month=" + StrMonth.ToString)

            rs = New ADODB.Recordset
            rs.Open(prmList.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Try
                ' EOF straight after opening means no row matched.
                ret = rs.EOF
            Finally
                Call rs.Close()
                rs = Nothing
            End Try
        End If
        ZandakaEOF = ret
    End Function

    ''' <summary>
    ''' Resets TotalType to -1 so no report counts as chosen, puts back the instruction texts and
    ''' shows the form. RefreshButton also calls this to clear the choice.
    ''' </summary>
    Public Overloads Sub ShowMe(Optional ByRef AccountingType As Boolean = False)
        TotalType = -1
        OptTitle.Text = "出力する帳票を選択して下さい。"
        lblTitle0.Text = "出力する帳票を選択した後、［印　刷］ボタンを押して下さい。"
        Me.Show()
    End Sub

    ''' <summary>
    ''' Shows the report buttons that comPrint_Click handles for the current SubMenuMode, with their names; called at load and when another report menu reuses this form.
    ''' </summary>
    Public Sub RefreshButton()
        ' Entry i of names labels PrintButtonsGrp(i); an empty entry hides that button. DETAIL
        ' lists twelve names, so buttons 9–11 appear. The other lists stop at nine, so 9–11 get ""
        ' and are hidden. SYUROU's empty 4th and 6th entries hide buttons 3 and 5.
        Dim names() As String
        Select Case SubMenuMode
            Case SubMenus.SECTION
                names = Split("貸借対照表内訳表,資金収支内訳表,事業活動内訳表,,,,予算内訳表(拠点区分間),予算内訳表(内部消去),予算内訳表(内部消去・小区分)", ",")
            Case SubMenus.BASE
                names = Split("貸借対照表,資金収支計算書,事業活動計算書,貸借対照明細書,資金収支明細書,事業活動明細書,予算内訳表(サービス区分間),予算内訳表(内部消去),予算内訳表(内部消去・大区分)", ",")
            Case SubMenus.DETAIL
                names = Split("貸借対照内訳表(大区分),資金収支内訳表(大区分),事業活動内訳表(大区分),貸借対照内訳表,資金収支内訳表,事業活動内訳表,予算内訳表(大区分),予算内訳表,月次試算表,収入分類表,支出分類表,課税区分明細表", ",")
            Case SubMenus.DETAIL_INTER
                names = Split("貸借対照内訳表(大区分),資金収支内訳表(大区分),事業活動内訳表(大区分),貸借対照内訳表,資金収支内訳表,事業活動内訳表,予算内訳表(大区分),予算内訳表", ",")
            Case SubMenus.SYUROU
                names = Split("就労支援事業別事業活動明細書,就労支援事業明細書,就労支援事業販管費明細書,,就労支援事業製造原価明細書,,事業活動明細書(多機能型),事業明細書(多機能型),販管費明細書(多機能型)", ",")
            Case Else
                names = Split("貸借対照表,資金収支計算書,事業活動計算書,貸借対照表内訳表,資金収支内訳表,事業活動内訳表,予算内訳表(事業区分間),予算内訳表(内部消去),予算内訳表(内部消去・小区分)", ",")
        End Select
        For i As Integer = 0 To 11
            If PrintButtonsGrp(i) IsNot Nothing Then
                PrintButtonsGrp(i).Checked = False
                PrintButtonsGrp(i).Text = If(i < names.Length, names(i), "")
                ' Visibility follows the label, so unchecking and hiding happen in one pass for
                ' every slot that exists.
                PrintButtonsGrp(i).Visible = PrintButtonsGrp(i).Text <> ""
            End If
        Next
        groupBox1.Text = "決算" : groupBox2.Text = "内訳・明細" : groupBox3.Text = "予算" : groupBox4.Text = "消費税"
        ' The two texts are joined, so the box shows when button 3 or button 4 has a name. Under
        ' SYUROU, button 3 is blank but button 4 keeps it visible.
        groupBox2.Visible = optTotaleType_3.Text & optTotaleType_4.Text <> ""
        ' Only button 9's label decides this, and among these lists only DETAIL's reaches index 9.
        groupBox4.Visible = optTotaleType_9.Text <> ""
        ' 就労支援 reports total by the 就労集計名 groups, the others by the 集計名 groups.
        RadioButtonSyurou.Checked = (SubMenuMode = SubMenus.SYUROU)
        RadioButtonSyukei.Checked = (SubMenuMode <> SubMenus.SYUROU)
        ' Another menu's buttons were shown before: the choice is cleared as when the form is shown.
        If bakSumMenu <> -1 Then ShowMe()
        ' Once stored, later calls find a value here other than -1 and so run ShowMe, unless
        ' SubMenuMode itself is -1.
        bakSumMenu = SubMenuMode
    End Sub

    ''' <summary>
    ''' Builds PrintButtonsGrp so that index i holds the optTotaleType_i button of the group box
    ''' that contains it, with Tag set to i. The array has slots 0–12; slot 12 matches no Case and
    ''' keeps the new RadioButton made at the top of the loop.
    ''' </summary>
    Private Sub SetButtonGroup()
        Dim rb As System.Windows.Forms.RadioButton
        ReDim PrintButtonsGrp(12)
        For i As Integer = 0 To PrintButtonsGrp.Length - 1
            rb = New System.Windows.Forms.RadioButton
            Select Case i
                Case 0, 1, 2
                    ' Controls(name) gives Nothing when no child has that name. The slot then
                    ' stays empty, and RefreshButton skips it.
                    rb = groupBox1.Controls("optTotaleType_" & i.ToString)
                Case 3, 4, 5
                    rb = groupBox2.Controls("optTotaleType_" & i.ToString)
                Case 6, 7, 8
                    rb = groupBox3.Controls("optTotaleType_" & i.ToString)
                Case 9, 10, 11
                    rb = groupBox4.Controls("optTotaleType_" & i.ToString)
            End Select
            If Not rb Is Nothing Then
                rb.Tag = i
                PrintButtonsGrp(i) = rb
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Fills cmbTotalGroup with ComboItem objects, not through DataSource, from M_グループ rows with a
    ''' negative Code and 表示順番 0, ordered by 種別. Each value is the Code negated, so -3 becomes 3.
    ''' Rows with a NULL name are skipped.
    ''' </summary>
    Private Sub SetComboBoxSyukei()
        Dim prmList As System.Text.StringBuilder
        Dim rs As ADODB.Recordset
        Dim item As ModuleComboBox.ComboItem
        Dim SettingValue As Integer

        Me.cmbTotalGroup.Items.Clear()

        prmList = New System.Text.StringBuilder
        prmList.AppendLine("SELECT")
        prmList.AppendLine("  Code,")
        prmList.AppendLine("  グループ名,")
        prmList.AppendLine("  種別,")
        prmList.AppendLine("  表示順番")
        prmList.AppendLine("FROM")
        prmList.AppendLine("  M_グループ")
        prmList.AppendLine("WHERE")
        prmList.AppendLine("  Code < 0")
        prmList.AppendLine("  AND 表示順番 = 0")
        prmList.AppendLine("ORDER BY")
        prmList.AppendLine("  種別")

        rs = New ADODB.Recordset
        rs.Open(prmList.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            If rs.EOF = False Then
                'EOFでない限り（レコードが存在する場合)
                Do Until rs.EOF
                    If IsDBNull(rs.Fields("グループ名").Value) = True Then
                    Else
                        item = New ModuleComboBox.ComboItem(rs.Fields("グループ名").Value.ToString, CInt(rs.Fields("Code").Value) * -1, "")
                        Me.cmbTotalGroup.Items.Add(item)
                    End If
                    rs.MoveNext()
                Loop

                Me.cmbTotalGroup.MaxDropDownItems = 20

                SettingValue = GetSetting(My.Application.Info.AssemblyName, "PRINT", "OUTPUTKAIKEI", "0")
                ' Index 0 is set first, so a saved index at or past the item count falls back to
                ' the first item. Example: saved 5 with three items stays at 0.
                Me.cmbTotalGroup.SelectedIndex = 0
                If SettingValue < cmbTotalGroup.Items.Count Then
                    cmbTotalGroup.SelectedIndex = SettingValue
                End If
            Else
                ' Printing stays disabled until the form is built again.
                MsgBox("出力する会計が、登録されていません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Me.Text)
                comPrint.Enabled = False
            End If
        Finally
            rs.Close()
            rs = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' The order matters here. Saved options come first, then the buttons, the month combo, the
    ''' start and end dates, the two group tables, the button labels and finally the title.
    ''' </summary>
    Private Sub frmRptReady_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Dim prmList As System.Text.StringBuilder
        Dim rs As ADODB.Recordset
        Dim RepDate As String
        Dim MdiObj As System.Windows.Forms.MdiClient
        Dim dr, dr2 As System.Data.DataRow

        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
        Try
            MdiObj = GetMdiClient(Me.MdiParent)
            If Not (MdiObj Is Nothing) Then
                Me.Location = New System.Drawing.Point(0, 0)
            End If

            Dim Temp As Integer

            '内訳集計を出力する機能変更対応
            Temp = GetSetting(My.Application.Info.AssemblyName, "PRINT", "PRINT_MODE", CStr(0))
            ' Any saved value other than 0 selects the second option. The MINUS_FORMAT and
            ' THOUSAND settings below follow the same rule.
            Select Case Temp
                Case 0
                    Me.optKamokuView.Checked = True
                Case Else
                    Me.optKamokuNonView.Checked = True
            End Select

            Temp = GetSetting(My.Application.Info.AssemblyName, "PRINT", "MINUS_FORMAT", CStr(0))
            Select Case Temp
                Case 0
                    Me.optMinus_0.Checked = True
                Case Else
                    Me.optMinus_1.Checked = True
            End Select

            Temp = GetSetting(My.Application.Info.AssemblyName, "PRINT", "THOUSAND", CStr(0))
            Select Case Temp
                Case 0
                    Me.optEn.Checked = True
                Case Else
                    Me.optSenEn.Checked = True
            End Select

            ' Both are cleared first, so a saved value other than 0 or 1 leaves neither checked at
            ' this point.
            Me.optPaperSize_A4V.Checked = False
            Me.optPaperSize_A3H.Checked = False

            Temp = GetSetting(My.Application.Info.AssemblyName, "PRINT", "PAPER_SIZE", CStr(0))
            Select Case Temp
                Case 0
                    Me.optPaperSize_A4V.Checked = True
                Case 1
                    Me.optPaperSize_A3H.Checked = True
            End Select
            ' OptPaperSize keeps the raw saved number even when it matched neither case. A4V is
            ' checked again near the end of Load.
            OptPaperSize = Temp

            '選択ボタンのグループ
            Call SetButtonGroup()
            ' The handler is detached while the list is filled and index 0 is chosen, so
            ' cmbMonth_SelectedIndexChanged does not run during setup.
            RemoveHandler Me.cmbMonth.SelectedIndexChanged, AddressOf Me.cmbMonth_SelectedIndexChanged
            RepDate = ""
            Me.cmbMonth.TabStop = False
            Me.cmbMonth.DropDownStyle = ComboBoxStyle.DropDownList
            Me.cmbMonth.DrawMode = DrawMode.OwnerDrawFixed

            '決算年月コンボボックス
            SetCmbMonth(cmbMonth)

            '最大表示数
            If cmbMonth.Items.Count > 0 Then
                ' The drop-down is as tall as the list, so every month shows without scrolling.
                cmbMonth.MaxDropDownItems = cmbMonth.Items.Count
                cmbMonth.SelectedIndex = 0
            End If

            '決算年月イベント
            AddHandler Me.cmbMonth.SelectedIndexChanged, AddressOf Me.cmbMonth_SelectedIndexChanged

            ' Requires the month text to start with six digits, year then month. With no months
            ' listed, the current year and month are used. The day is fixed at 1, giving
            ' "YYYY/MM/1" for the era formatting below.
            Dim MonthText As String = Me.cmbMonth.Text
            If Me.cmbMonth.Items.Count = 0 Then
                MonthText = Today.ToString("yyyyMM")
            End If
            ' Example: "202403" gives "2024/03/1".
            RepDate = MonthText.Substring(0, 4) & "/" & MonthText.Substring(4, 2) & "/1"

            ' Groups M_残高 to distinct Year and Month pairs, sorted by Year*100+Month. Thus 2023/4
            ' (202304) comes before 2024/1 (202401), and the first row holds the earliest year.
            prmList = New System.Text.StringBuilder
            prmList.AppendLine("SELECT")
            prmList.AppendLine("  Year,")
            prmList.AppendLine("  Month")
            prmList.AppendLine("FROM")
            prmList.AppendLine("  M_残高")
            prmList.AppendLine("GROUP BY")
            prmList.AppendLine("  Year,")
            prmList.AppendLine("  Month")
            prmList.AppendLine("ORDER BY")
            prmList.AppendLine("  (Year * 100) + Month")

            rs = New ADODB.Recordset
            rs.Open(prmList.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Try
                '空でない場合
                If rs.EOF = False Then
                    ' A NULL year falls back to the current year, as an empty table does.
                    Me.lblTitleStartYear.Text = IIf(IsDBNull(rs.Fields("Year").Value) = False, rs.Fields("Year").Value.ToString, Today.Year.ToString)
                Else
                    Me.lblTitleStartYear.Text = Today.Year.ToString
                End If
            Finally
                rs.Close()
                rs = Nothing
            End Try

            ' The start date is fixed at month 4, day 1. The end year and month come from the
            ' month text read above.
            Me.lblTitleStartMonth.Text = 4
            Me.lblTitleStartDay.Text = 1
            Me.lblTitleEndYear.Text = MonthText.Substring(0, 4)
            Me.TitleMonth.Value = MonthText.Substring(4, 2)

            '最終頁印刷
            GetPrtLastDay()

            Me.cmbTotalGroup.Items.Clear()

            If Me.SyukeiGroup Is Nothing Then
                Me.SyukeiGroup = New System.Data.DataTable
            End If
            ' ID holds the negated Code and NAME the display text, matching the ValueMember and
            ' DisplayMember set in SetComboBoxSyukei(dt).
            Me.SyukeiGroup.Columns.Add("ID", GetType(Integer))
            Me.SyukeiGroup.Columns.Add("NAME")

            prmList = New System.Text.StringBuilder
            prmList.AppendLine("SELECT")
            prmList.AppendLine("  Code,")
            prmList.AppendLine("  グループ名,")
            prmList.AppendLine("  種別,")
            prmList.AppendLine("  表示順番")
            prmList.AppendLine("FROM")
            prmList.AppendLine("  M_グループ")
            prmList.AppendLine("WHERE")
            prmList.AppendLine("  Code < 0")
            prmList.AppendLine("  AND 表示順番 = 0")
            prmList.AppendLine("ORDER BY")
            prmList.AppendLine("  種別")

            rs = New ADODB.Recordset
            rs.Open(prmList.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Try
                If rs.EOF = False Then
                    Do Until rs.EOF
                        If IsDBNull(rs.Fields("グループ名").Value) = True Then
                        Else
                            dr = Me.SyukeiGroup.NewRow()
                            dr("ID") = CInt(rs.Fields("Code").Value) * -1
                            dr("NAME") = rs.Fields("グループ名").Value.ToString
                            Me.SyukeiGroup.Rows.Add(dr)
                        End If
                        rs.MoveNext()
                    Loop
                Else
                    ' Only this query reports an empty table and disables printing. An empty
                    ' M_グループ就労 below just leaves SyurouGroup with no rows.
                    MsgBox("出力する会計が、登録されていません。", MsgBoxStyle.OkOnly + MsgBoxStyle.Critical, Me.Text)
                    comPrint.Enabled = False
                End If
            Finally
                rs.Close()
                rs = Nothing
            End Try

            If Me.SyurouGroup Is Nothing Then
                Me.SyurouGroup = New System.Data.DataTable
            End If
            Me.SyurouGroup.Columns.Add("ID", GetType(Integer))
            Me.SyurouGroup.Columns.Add("NAME")

            prmList = New System.Text.StringBuilder
            prmList.AppendLine("SELECT")
            prmList.AppendLine("  Code,")
            prmList.AppendLine("  グループ名,")
            prmList.AppendLine("  種別,")
            prmList.AppendLine("  表示順番")
            prmList.AppendLine("FROM")
            prmList.AppendLine("  M_グループ就労")
            prmList.AppendLine("WHERE")
            prmList.AppendLine("  Code < 0")
            prmList.AppendLine("  AND 表示順番 = 0")
            prmList.AppendLine("ORDER BY")
            prmList.AppendLine("  種別")

            rs = New ADODB.Recordset
            rs.Open(prmList.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Try
                If rs.EOF = False Then
                    Do Until rs.EOF
                        If IsDBNull(rs.Fields("グループ名").Value) = True Then
                        Else
                            dr2 = Me.SyurouGroup.NewRow()
                            dr2("ID") = CInt(rs.Fields("Code").Value) * -1
                            dr2("NAME") = rs.Fields("グループ名").Value.ToString
                            Me.SyurouGroup.Rows.Add(dr2)
                        End If
                        rs.MoveNext()
                    Loop
                End If
            Finally
                rs.Close()
                rs = Nothing
            End Try

            '集計表の種別（デフォルト）
            TotalType = 0
            Me.Frame6.Enabled = False
            Me.Frame7.Visible = False
            Me.optPaperSize_A4V.Checked = True
            ' TotalType is set to 0 just before this call. RefreshButton may reset it to -1
            ' through ShowMe if bakSumMenu is already other than -1.
            Call RefreshButton()

            ' VB6.Format gives the era name ("ggg"), the era year ("ee") and the month ("m"). "@@"
            ' right-aligns each to two characters, e.g. month 3 becomes " 3", and StrConv then
            ' widens the whole string to full-width.
            Title(0) = StrConv(VB6.Format(RepDate, "ggg") & VB6.Format(VB6.Format(RepDate, "ee"), "@@年") & VB6.Format(VB6.Format(RepDate, "m"), "@@月"), VbStrConv.Wide) & "  資金収支内訳表"
            Me.txtTitle.Text = Title(0)

            Title(1) = Me.cmbTotalGroup.Text
            Title(2) = ""

            OptTitle.Text = "出力する帳票を選択して下さい。"
            lblTitle0.Text = "出力する帳票を選択した後、［印　刷］ボタンを押して下さい。"
            Me.Frame5.Enabled = True
        Finally
            System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
        End Try

        ' This runs after the Finally only when the Try finished without an exception, and it
        ' takes the month TitleMonth shows at the end of loading.
        TempPrtMonth = CInt(Me.TitleMonth.Value)
    End Sub

    ''' <summary>
    ''' Rebinds the combo only when dt is not already its DataSource. The handler is detached
    ''' meanwhile, so setting DataSource and the index does not fire
    ''' cmbTotalGroup_SelectedIndexChanged. The saved index comes from OUTPUTSYUROU for SyurouGroup
    ''' and OUTPUTKAIKEI otherwise. Returns the item count either way.
    ''' </summary>
    Private Function SetComboBoxSyukei(ByVal dt As System.Data.DataTable) As Integer
        Dim SelectedIndex As Integer

        SelectedIndex = cmbTotalGroup.SelectedIndex

        If Me.cmbTotalGroup.DataSource IsNot dt Then
            RemoveHandler Me.cmbTotalGroup.SelectedIndexChanged, AddressOf Me.cmbTotalGroup_SelectedIndexChanged
            Me.cmbTotalGroup.DataSource = dt
            Me.cmbTotalGroup.DisplayMember = "NAME"
            Me.cmbTotalGroup.ValueMember = "ID"
            AddHandler Me.cmbTotalGroup.SelectedIndexChanged, AddressOf Me.cmbTotalGroup_SelectedIndexChanged

            If dt Is Me.SyurouGroup Then
                Dim settingValue As Integer
                settingValue = GetSetting(My.Application.Info.AssemblyName, "PRINT", "OUTPUTSYUROU", "0")
                If Me.cmbTotalGroup.Items.Count > 0 Then
                    If settingValue < Me.cmbTotalGroup.Items.Count Then
                        ' A saved index at or past the count falls back to 0; e.g. saved 4 with
                        ' three items selects the first.
                        Me.cmbTotalGroup.SelectedIndex = settingValue
                    Else
                        Me.cmbTotalGroup.SelectedIndex = 0
                    End If
                End If
            Else
                Dim settingValue As Integer
                settingValue = GetSetting(My.Application.Info.AssemblyName, "PRINT", "OUTPUTKAIKEI", "0")
                If Me.cmbTotalGroup.Items.Count > 0 Then
                    If settingValue < Me.cmbTotalGroup.Items.Count Then
                        Me.cmbTotalGroup.SelectedIndex = settingValue
                    Else
                        Me.cmbTotalGroup.SelectedIndex = 0
                    End If
                End If
            End If
        End If

        Return Me.cmbTotalGroup.Items.Count
    End Function

    ''' <summary>
    ''' Walks the table rowset from OpenSchema comparing each TABLE_NAME. The Return inside the Try
    ''' still runs the Finally, so the recordset is closed on both outcomes.
    ''' </summary>
    Private Function tableKaniKazeiExists() As Boolean
        Dim rs As ADODB.Recordset

        rs = DB.OpenSchema(ADODB.SchemaEnum.adSchemaTables)
        Try
            While rs.EOF = False
                If rs.Fields("TABLE_NAME").Value = "M_簡易課税収入" Then
                    Return True
                End If
                rs.MoveNext()
            End While
        Finally
            rs.Close()
        End Try

        Return False
    End Function

End Class
