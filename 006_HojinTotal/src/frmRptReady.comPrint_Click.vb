Option Strict Off
Option Explicit On

Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6
Imports ADODB
Partial Public Class frmRptReady
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared handler for the print and Excel buttons. It checks the title date and the chosen
    ''' report, checks that the month has data, fills BaseInfo and the column layout for the chosen
    ''' report type, runs the aggregation, and then passes the template to the renderer that
    ''' PrintFormat selects.
    ''' </summary>
    Private Sub comPrint_Click(ByVal Sender As System.Object, ByVal e As System.EventArgs) Handles comPrint.Click, comExcel.Click

        ' Slot index into KeiriInfo on the breakdown path. It counts the group rows copied in,
        ' then keeps counting through the appended total columns and the blank filler columns.
        ' After each of those steps it equals the number of slots filled so far.
        Dim j As Integer
        ' The report view identifier handed to ReportViewerType just before rendering. Most
        ' TotalType cases set it before their sub-menu Select, and the employment-support
        ' sub-menus replace it with View_SYUROU. The tax cases set it only inside their DETAIL
        ' branch.
        Dim ReportId As viewType

        ' Passed as MaxCols to every renderer except TaisyakuKessan. For breakdown reports it is
        ' the columns per page and equals the paper code. For the single statements and
        ' employment-support forms it is a fixed 4, 6 or 15. A value left at 0 becomes 6 before
        ' the page arithmetic.
        Dim EndCol As Integer
        ' Passed to the renderers as MaxLines. Paths that assign nothing leave it at the Integer
        ' default of 0. These include the company and base balance sheets, Case Else, and any
        ' breakdown whose paper code is neither 6 nor 15.
        Dim EndLine As Integer
        ' Read back from the 種別 of each group row. It is used only as the argument of
        ' GetTotalGroupData when the total columns are appended, so it matters only on the
        ' breakdown path.
        Dim TotalGroup As Integer

        ' ExcelOut is set before any check, so it reflects the last button pressed even when the
        ' run stops at a validation message.
        If Sender Is comPrint Then
            ExcelOut = False
        Else
            ' The only other sender wired to this handler is comExcel, so the Excel button sets
            ' the flag.
            ExcelOut = True
        End If

        ' Start date text used after （自） in every period title. It is either the wareki form from
        ' SeirekiToWarekiStructure or the year, month and day taken unchanged from the title start
        ' labels.
        Dim FromWareki As String
        ' End-of-month date text in the same calendar as FromWareki, built from TempYear,
        ' TempMonth and txtDay.
        Dim ToWareki As String

        ' Year and month are cut from the chosen month entry by position. For example, an entry of
        ' "202403" gives "2024" and "03". They feed the first-of-month date, the st_Date title
        ' prefix, and every Set and renderer call as integers.
        Dim TempYear As String
        Dim TempMonth As String

        ' Reused for two purposes. It first holds the title end date checked by IsDate, then the
        ' end-date text placed after （至） or before 現在 in the titles.
        Dim tmpFromDate As String

        ' FirstDate is the text of the first of the chosen month, stDate is its parsed value, and
        ' st_Date is the year-month prefix for repTitle(6).
        Dim FirstDate As String
        Dim stDate As Date
        Dim st_Date As String

        ' GroupTitle comes from GetPrintTitle for the chosen group number, PrintTitle from the
        ' combo text, and GroupCount from GetMGroupRecCnt.
        Dim GroupTitle As String
        Dim PrintTitle As String
        Dim GroupCount As Integer

        Dim ToDate As Date

        ' The 種別 of a group row whose group data is "000000". It is passed to GetAllGroupData so
        ' the column covers every site of that group.
        Dim NthInfo As Integer

        ' One recordset variable serves both the maximum-order query and the group list query.
        ' Each Open is paired with a Close in its own Finally.
        Dim rs As ADODB.Recordset
        ' Upper bound for 表示順番 in the group list query. It starts at 99 and is replaced by the
        ' maximum found, so an empty or non-numeric result keeps the cap at 99.
        Dim MaxCode As Integer
        ' A fresh builder is created for each query, so text from the maximum query never carries
        ' into the list query.
        Dim sqlText As System.Text.StringBuilder

        ' Holds the first day of the chosen month as text, for example "2024/03/1". It is passed
        ' to GetStartFinalDay once all the checks have passed.
        Dim tmpInfo As Object

        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        '       着手手順１．タイトルに指定された日付のチェック
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        Try
            ' This parse only serves as a check that the title end year, month and day form a real
            ' date. A date such as February 30 stops the run with focus on the day box.
            ToDate = DateTime.Parse(lblTitleEndYear.Text & "/" & TitleMonth.Text & "/" & lblTitleEndDay.Text)
        Catch
            ' Focus is set before the message box, so the day box is the active control once the
            ' box is dismissed.
            lblTitleEndDay.Focus()
            ' This message is owned by this form and uses its caption, while the later messages
            ' use the product name.
            MessageBox.Show(Me, "印刷タイトル日付が不正です、印刷することはできません。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try

        ' If the label still holds its prompt text, no report has been chosen yet. The comparison
        ' depends on the prompt text matching exactly.
        If lblTitle0.Text = "出力する帳票を選択した後、［印　刷］ボタンを押して下さい。" Then
            ' Nothing shared has been changed yet, so leaving here keeps every setting from the
            ' previous run.
            MessageBox.Show("印刷する種類を選択して下さい。", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

        ' TaxKubun and KazeiKubun are read again on every click. The budget cases below force
        ' TaxKubun to 0, and that only affects this run.
        TaxKubun = GetTaxKubun()

        ' In this handler KazeiKubun is read only by the tax tables. It chooses the two-sheet
        ' income template with 49 lines, the 29-line expense layout, and the HonsokuBBunrui
        ' renderer for income with the standard method.
        KazeiKubun = GetKazeiKubun()

        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        '       着手手順３－０．月次データ存在チェック
        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
        ' With no months listed there is no monthly data to print.
        If cmbMonth.Items.Count = 0 Then
            ' The test is whether the month list is empty. The combo text itself is not checked
            ' here.
            MessageBox.Show("月次データはありませんでした。" & vbCrLf & "集計年月を確認してください。", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' cmbMonth.Text must hold at least six characters with the year first. The month is then
        ' taken from characters 5 and 6 by position.
        TempYear = cmbMonth.Text.Substring(0, 4)
        TempMonth = cmbMonth.Text.Substring(4, 2)
        ' For example, "2024" and "03" give "2024/03/01".
        FirstDate = TempYear & "/" & TempMonth & "/01"
        ' TryParse keeps a malformed month from throwing here. The later CInt calls on TempYear
        ' and TempMonth still expect digits.
        If DateTime.TryParse(FirstDate, stDate) = True Then
            ' This is the last day of the chosen month: one month after the 1st, minus one day.
            ' For example, 2024/02/01 gives 2024/02/29 and "29". Mid takes characters 9 and 10 of
            ' the Date converted to text, which assumes a yyyy/MM/dd date format. If FirstDate
            ' does not parse, txtDay keeps its previous value.
            txtDay.Text = Mid(stDate.AddMonths(1).AddDays(-1), 9, 2)
        End If
        ' A negative TotalType is treated as "nothing selected" and ends in the message at the
        ' very bottom.
        If TotalType >= 0 Then

            ' Types 6, 7 and 8 skip the balance check and always go on. For the other types,
            ' ZandakaEOF must report that balance data exists for the chosen year and month.
            If ZandakaEOF(Trim(TempYear), Trim(TempMonth)) = False Or Math.Abs(TotalType) = 6 Or Math.Abs(TotalType) = 7 Or Math.Abs(TotalType) = 8 Then
                '圧縮保存では残高データが作成されてない場合でも入力済年月まで印刷できるようにする
                '残高作成確認の代わりに対象年月データ確認

                tmpInfo = Trim(TempYear) & "/" & Trim(TempMonth) & "/1"

                ' This check uses the title end date. An invalid one ends in the 集計年月が不正です message
                ' before any aggregation.
                tmpFromDate = Trim(lblTitleEndYear.Text) & "/" & Trim(CStr(TitleMonth.Value)) & "/" & Trim(lblTitleEndDay.Text)

                ' Unlike the first parse, which used TitleMonth.Text, this check builds the date
                ' from TitleMonth.Value.
                If IsDate(tmpFromDate) = True Then

                    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                    '       着手手順４．集計作業
                    '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++

                    If IsPrintWareki() = True Then
                        ' In both calendar modes the start date comes from the three start labels,
                        ' so changing the chosen month does not move the （自） date.
                        FromWareki = SeirekiToWarekiStructure(lblTitleStartYear.Text, lblTitleStartMonth.Text, lblTitleStartDay.Text)
                        ' In wareki mode, the end date shown in titles is the title end date. The
                        ' start date comes from the title start labels, and ToWareki from the last
                        ' day of the chosen month.
                        tmpFromDate = SeirekiToWarekiStructure(CInt(Trim(lblTitleEndYear.Text)), CInt(Trim(CStr(TitleMonth.Value))), CInt(Trim(lblTitleEndDay.Text)))
                        ' txtDay must hold a number here. It was filled with the last day of the
                        ' month above, or keeps its previous text if that date did not parse.
                        ToWareki = SeirekiToWarekiStructure(CInt(Trim(TempYear)), CInt(Trim(TempMonth)), CInt(Trim(txtDay.Text)))
                    Else
                        ' Western mode uses the label text unchanged, so the start date appears as
                        ' the labels display it, for example "2024/4/1".
                        FromWareki = lblTitleStartYear.Text & "/" & lblTitleStartMonth.Text & "/" & lblTitleStartDay.Text
                        ' In Western mode, the end date shown in titles is the last day of the
                        ' chosen month from txtDay, not the title end date.
                        tmpFromDate = Trim(TempYear) & "/" & Trim(TempMonth) & "/" & Trim(txtDay.Text)
                        ' In this branch ToWareki and tmpFromDate hold the same text.
                        ToWareki = Trim(TempYear) & "/" & Trim(TempMonth) & "/" & Trim(txtDay.Text)
                    End If

                    '-- 2014.12.01 グループ分類のコード変更対応 --
                    GroupCount = GetMGroupRecCnt(cmbTotalGroup.SelectedValue)
                    ' This check runs before BaseInfo is touched, so an empty group leaves the
                    ' previous report settings as they were.
                    If GroupCount < 1 Then
                        ' An empty group is reported as having no data to aggregate, and nothing
                        ' is printed.
                        MessageBox.Show("集計にデータが存在しません。", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                    ' repSyuukeiType carries the report type into the aggregation. The sign flip
                    ' below is the only change made to it in this handler.
                    BaseInfo.repSyuukeiType = TotalType

                    If AccountingPrint Then
                        ' A negative repSyuukeiType carries the accounting request on from this
                        ' point. TotalType itself keeps its sign.
                        BaseInfo.repSyuukeiType = BaseInfo.repSyuukeiType * -1
                    End If

                    ' The group number chosen in the combo drives both group queries,
                    ' GetAllGroupData on the single-column path, and GetPrintSyurouJigyousyo.
                    BaseInfo.repGroupNO = cmbTotalGroup.SelectedValue
                    BaseInfo.repBreakDown = True
                    ' repResults is False for every report this handler prints.
                    BaseInfo.repResults = False

                    ' Looked up once from the stored group number. It is reused in the section and
                    ' base titles and in repTitle(4).
                    GroupTitle = GetPrintTitle(BaseInfo.repGroupNO)
                    ' The visible combo text, stored later in repTitle(7).
                    PrintTitle = cmbTotalGroup.Text

                    ' For example, "2024年03月". It prefixes every repTitle(6).
                    st_Date = TempYear & "年" & TempMonth & "月"

                    ' repSummary is False for every report from this handler.
                    BaseInfo.repSummary = False
                    ' repBreakDown is cleared before the report Select. Only the cases that need
                    ' one column per group set it back to True, and its final value decides how
                    ' KeiriInfo is built after the Select.
                    BaseInfo.repBreakDown = False

                    ' Clearing and re-dimensioning gives nine empty slots, so a label such as
                    ' repTitle(8) from an earlier run never appears in this one.
                    BaseInfo.repTitle = Nothing
                    ' repTitle gets slots 0 to 8. Slot 1 is the report title, 2 the corporation
                    ' name, 3 the date or period line, 4 the group title, 5 the form or variant
                    ' label, 6 the dated report name, 7 the text of the chosen group, and 8 an
                    ' extra label used by some reports. Slot 0 is never set here.
                    ReDim BaseInfo.repTitle(8)

                    ' The cases fill ReportId, repKamoku, PrintType, PrintFormat, the titles and
                    ' the template, mostly through a nested Select on SubMenuMode. A TotalType
                    ' with no case here reaches Case Else.
                    Select Case TotalType
                        ' Each case sets PrintType and PrintFormat as a pair. PrintFormat picks
                        ' the renderer family in the Select after aggregation, and PrintType picks
                        ' the class within it. A pair not listed there produces no output.
                        Case TotalTypes.TAISYAKU1
                            ' The view is set before the sub-menu Select, so every balance-sheet
                            ' variant except SYUROU prints from View_TAISYAKU1.
                            ReportId = viewType.View_TAISYAKU1
                            ' repKamoku follows the statement kind as set in these cases: 1 for
                            ' balance, 2 for fund, 3 for budget, 4 for activity, and 5 to 7 for
                            ' the employment-support statements.
                            BaseInfo.repKamoku = 1
                            ' PrintType and PrintFormat are not locals, so a SubMenuMode with no
                            ' case here keeps the values an earlier run left in them.
                            Select Case SubMenuMode
                                Case SubMenus.COMPANY
                                    ' The negative print types -1 and -4 do not set repBreakDown,
                                    ' so they aggregate as a single column and are printed by the
                                    ' single-statement renderers.
                                    PrintType = -1
                                    ' With PrintFormat 3, PrintType -1 reaches TaisyakuKessan,
                                    ' which is built without MaxCols or MaxLines.
                                    PrintFormat = 3
                                    BaseInfo.repTitle(1) = "法人単位　貸借対照表"
                                    ' Balance sheets show a single date with 現在. The flow
                                    ' statements below use a （自）…（至）… period instead.
                                    BaseInfo.repTitle(3) = tmpFromDate & "現在"
                                    ' Slot 5 holds the form label. Slot 6 joins the year-month
                                    ' prefix with the report name, for example "2024年03月
                                    ' 貸借対照表(第3号の1様式)".
                                    BaseInfo.repTitle(5) = "第三号第一様式"
                                    BaseInfo.repTitle(6) = st_Date & " 貸借対照表(第3号の1様式)"
                                    ' The company and base balance sheets share this template and
                                    ' sheet. Only their titles differ.
                                    BaseInfo.ReportName.FileName = "決算書_1.XLT"
                                    BaseInfo.ReportName.SheetName = "貸借対照表"
                                Case SubMenus.SECTION
                                    ' PrintType 3 later appends an elimination column with GCode
                                    ' 99998 and a 事業区分合計 column with GCode 999998 after the group
                                    ' columns.
                                    PrintType = 3
                                    PrintFormat = 3
                                    ' This sends the report down the multi-column path, which
                                    ' sizes KeiriInfo from repCols and loads the group rows from
                                    ' the database.
                                    BaseInfo.repBreakDown = True
                                    BaseInfo.repTitle(1) = GroupTitle & "事業区分　貸借対照表内訳表"
                                    BaseInfo.repTitle(3) = tmpFromDate & "現在"
                                    BaseInfo.repTitle(5) = "第三号第三様式"
                                    BaseInfo.repTitle(6) = st_Date & " " & GroupTitle & "事業区分_貸借対照表内訳表(第3号の3様式)"
                                    ' Every breakdown report uses 試算内訳表_1.XLT. Only the sheet
                                    ' changes, and it depends on the paper code.
                                    BaseInfo.ReportName.FileName = "試算内訳表_1.XLT"
                                    ' Only paper codes 6 and 15 select a sheet. Any other value
                                    ' leaves SheetName and EndLine unassigned in this run.
                                    Select Case PaperSizeView()
                                        Case 6
                                            ' Paper code 6 chooses the A4 portrait sheet and 15
                                            ' the A3 landscape sheet, each with 50 lines.
                                            BaseInfo.ReportName.SheetName = "決算内訳A4縦"
                                            EndLine = 50
                                        Case 15
                                            BaseInfo.ReportName.SheetName = "決算内訳A3横"
                                            EndLine = 50
                                    End Select
                                    ' The paper code itself becomes the number of columns per
                                    ' page: 6 for the A4 portrait sheet and 15 for the A3
                                    ' landscape sheet.
                                    EndCol = PaperSizeView()
                                Case SubMenus.BASE
                                    ' PrintType -4 follows the same single-column path and
                                    ' renderer as -1. The base-level titles are the only
                                    ' difference.
                                    PrintType = -4
                                    PrintFormat = 3
                                    BaseInfo.repTitle(1) = GroupTitle & "拠点区分　貸借対照表"
                                    BaseInfo.repTitle(3) = tmpFromDate & "現在"
                                    BaseInfo.repTitle(5) = "第三号第四様式"
                                    BaseInfo.repTitle(6) = st_Date & " " & GroupTitle & "拠点区分_貸借対照表(第3号の4様式)"
                                    BaseInfo.ReportName.FileName = "決算書_1.XLT"
                                    BaseInfo.ReportName.SheetName = "貸借対照表"
                                Case SubMenus.DETAIL
                                    ' PrintType 7 is in the list of types that get no extra
                                    ' columns, so its pages hold only group and blank columns.
                                    PrintType = 7
                                    ' PrintFormat 0 always goes to BreakDown, whatever PrintType
                                    ' is.
                                    PrintFormat = 0
                                    BaseInfo.repBreakDown = True
                                    BaseInfo.repTitle(1) = "貸借対照内訳表"
                                    BaseInfo.repTitle(3) = tmpFromDate & "現在"
                                    BaseInfo.repTitle(5) = "大区分集計"
                                    BaseInfo.repTitle(6) = st_Date & " 貸借対照内訳表(大区分集計)"

                                    BaseInfo.ReportName.FileName = "試算内訳表_1.XLT"

                                    Select Case PaperSizeView()
                                        Case 6
                                            BaseInfo.ReportName.SheetName = "決算内訳A4縦"
                                            EndLine = 50
                                        Case 15
                                            BaseInfo.ReportName.SheetName = "決算内訳A3横"
                                            EndLine = 50
                                    End Select

                                    ' In this handler slot 8 is filled only by the DETAIL and
                                    ' DETAIL_INTER statement breakdowns and by the multi-function
                                    ' employment-support forms.
                                    BaseInfo.repTitle(8) = "集計貸借"
                                    EndCol = PaperSizeView()
                                Case SubMenus.DETAIL_INTER
                                    ' PrintType 50 is one of the four types that append the five
                                    ' internal-transaction columns, GCode 99899 down to 99895.
                                    PrintType = 50
                                    PrintFormat = 0
                                    BaseInfo.repBreakDown = True
                                    BaseInfo.repTitle(1) = "貸借対照内訳表（内部取引含む）"
                                    BaseInfo.repTitle(3) = tmpFromDate & "現在"
                                    BaseInfo.repTitle(5) = "大区分集計（内部取引含む）"
                                    ' The dated name in slot 6 is the same as in the DETAIL case.
                                    ' Only slots 1, 5 and 8 mark the internal-transaction variant.
                                    BaseInfo.repTitle(6) = st_Date & " 貸借対照内訳表(大区分集計)"

                                    BaseInfo.ReportName.FileName = "試算内訳表_1.XLT"

                                    Select Case PaperSizeView()
                                        Case 6
                                            BaseInfo.ReportName.SheetName = "決算内訳A4縦"
                                            EndLine = 50
                                        Case 15
                                            BaseInfo.ReportName.SheetName = "決算内訳A3横"
                                            EndLine = 50
                                    End Select
                                    BaseInfo.repTitle(8) = "集計貸借（内部取引含む）"
                                    EndCol = PaperSizeView()
                                ' The employment-support variant replaces the ReportId and
                                ' repKamoku set for the balance sheet above.
                                Case SubMenus.SYUROU
                                    ' PrintType 13 with PrintFormat 4 is rendered by SyurouJigyou.
                                    PrintType = 13
                                    PrintFormat = 4
                                    ReportId = viewType.View_SYUROU
                                    BaseInfo.repKamoku = 5
                                    BaseInfo.repBreakDown = True
                                    BaseInfo.repTitle(1) = "就労支援事業別事業活動明細書"
                                    ' Although it sits under the balance-sheet type, this activity
                                    ' statement is a period report, so it uses the （自）…（至）… form.
                                    BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                    BaseInfo.repTitle(5) = "別紙３（⑮）"
                                    BaseInfo.repTitle(6) = st_Date & " 就労支援事業別事業活動明細書(別紙11)"
                                    BaseInfo.ReportName.FileName = "就労支援_1.XLT"
                                    BaseInfo.ReportName.SheetName = "活動明細書"
                                    ' EndCol is also the divisor for the page count computed after
                                    ' this Select.
                                    EndCol = 6             '印刷するページ数
                                    ' The other single-form employment-support statements use 50
                                    ' lines, and the multi-function forms use 48.
                                    EndLine = 49           '印刷する行数

                            End Select

                        Case TotalTypes.SYUUSI1
                            ' Every fund variant except SYUROU prints from View_SYUUSI1.
                            ReportId = viewType.View_SYUUSI1
                            BaseInfo.repKamoku = 2
                            Select Case SubMenuMode
                                Case SubMenus.COMPANY
                                    PrintType = -1
                                    ' With PrintFormat 1, PrintType -1 reaches SyusiKessan.
                                    PrintFormat = 1
                                    BaseInfo.repTitle(1) = "法人単位　資金収支計算書"
                                    BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                    BaseInfo.repTitle(5) = "第一号第一様式"
                                    BaseInfo.repTitle(6) = st_Date & " 資金収支計算書(第1号の1様式)"
                                    BaseInfo.ReportName.FileName = "決算書_1.XLT"
                                    BaseInfo.ReportName.SheetName = "資金計算書"
                                    ' For the single statements, EndCol is a fixed 4 rather than
                                    ' the paper code. The page arithmetic still runs on it: 10
                                    ' groups give 10 / 4 + 0.499999 = 2.999999, which is stored as
                                    ' 3 pages and 12 slots.
                                    EndCol = 4             '印刷するページ数
                                    EndLine = 50           '印刷する行数
                                Case SubMenus.SECTION
                                    ' Under PrintFormat 1, PrintType 3 is one of the three types
                                    ' (2, 3 and 5) sent to BreakDown.
                                    PrintType = 3
                                    PrintFormat = 1
                                    BaseInfo.repBreakDown = True
                                    BaseInfo.repTitle(1) = GroupTitle & "事業区分　資金収支内訳表"
                                    BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                    BaseInfo.repTitle(5) = "第一号第三様式"
                                    BaseInfo.repTitle(6) = st_Date & " " & GroupTitle & "事業区分_資金収支内訳表(第1号の3様式)"
                                    BaseInfo.ReportName.FileName = "試算内訳表_1.XLT"
                                    Select Case PaperSizeView()
                                        Case 6
                                            BaseInfo.ReportName.SheetName = "決算内訳A4縦"
                                            EndLine = 50
                                        Case 15
                                            BaseInfo.ReportName.SheetName = "決算内訳A3横"
                                            EndLine = 50
                                    End Select
                                    EndCol = PaperSizeView()
                                Case SubMenus.BASE
                                    ' Under PrintFormat 1, PrintType -4 also reaches SyusiKessan,
                                    ' with the same 4 pages and 50 lines as the company statement.
                                    PrintType = -4
                                    PrintFormat = 1
                                    BaseInfo.repTitle(1) = GroupTitle & "拠点区分　資金収支計算書"
                                    BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                    BaseInfo.repTitle(5) = "第一号第四様式"
                                    BaseInfo.repTitle(6) = st_Date & " " & GroupTitle & "拠点区分_資金収支計算書(第1号の4様式)"
                                    BaseInfo.ReportName.FileName = "決算書_1.XLT"
                                    BaseInfo.ReportName.SheetName = "資金計算書"
                                    EndCol = 4             '印刷するページ数
                                    EndLine = 50           '印刷する行数
                                Case SubMenus.DETAIL
                                    ' PrintType 7 is shared by the DETAIL variant of TAISYAKU1,
                                    ' SYUUSI1 and JIGYOU1.
                                    PrintType = 7
                                    PrintFormat = 0
                                    BaseInfo.repBreakDown = True
                                    BaseInfo.repTitle(1) = "資金収支内訳表"
                                    BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                    BaseInfo.repTitle(5) = "大区分集計"
                                    BaseInfo.repTitle(6) = st_Date & " 資金収支計算明細表(大区分集計)"

                                    BaseInfo.ReportName.FileName = "試算内訳表_1.XLT"

                                    Select Case PaperSizeView()
                                        Case 6
                                            BaseInfo.ReportName.SheetName = "決算内訳A4縦"
                                            EndLine = 50
                                        Case 15
                                            BaseInfo.ReportName.SheetName = "決算内訳A3横"
                                            EndLine = 50
                                    End Select

                                    BaseInfo.repTitle(8) = "集計資金収支"
                                    EndCol = PaperSizeView()
                                Case SubMenus.DETAIL_INTER
                                    ' The DETAIL_INTER variants of TAISYAKU1, SYUUSI1 and JIGYOU1
                                    ' all use PrintType 50.
                                    PrintType = 50
                                    PrintFormat = 0
                                    BaseInfo.repBreakDown = True
                                    BaseInfo.repTitle(1) = "資金収支内訳表（内部取引含む）"
                                    BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                    BaseInfo.repTitle(5) = "大区分集計（内部取引含む）"
                                    BaseInfo.repTitle(6) = st_Date & " 資金収支計算明細表(大区分集計)"

                                    BaseInfo.ReportName.FileName = "試算内訳表_1.XLT"

                                    Select Case PaperSizeView()
                                        Case 6
                                            BaseInfo.ReportName.SheetName = "決算内訳A4縦"
                                            EndLine = 50
                                        Case 15
                                            BaseInfo.ReportName.SheetName = "決算内訳A3横"
                                            EndLine = 50
                                    End Select
                                    BaseInfo.repTitle(8) = "集計資金収支（内部取引含む）"
                                    EndCol = PaperSizeView()
                                Case SubMenus.SYUROU
                                    ' PrintType 14 is the only type whose renderer setup reads the
                                    ' PrintButtonsGrp selection.
                                    PrintType = 14
                                    PrintFormat = 4
                                    ReportId = viewType.View_SYUROU
                                    ' repKamoku 6 is shared by all three PrintType 14 cases.
                                    BaseInfo.repKamoku = 6
                                    BaseInfo.repBreakDown = True
                                    BaseInfo.repTitle(1) = "就労支援事業明細書"
                                    BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                    BaseInfo.repTitle(5) = "別紙３（⑱）"
                                    BaseInfo.repTitle(6) = st_Date & " 就労支援事業明細書(別紙3)"
                                    BaseInfo.ReportName.FileName = "就労支援_1.XLT"
                                    ' The SYUUSI2 SYUROU case also uses this sheet name, together
                                    ' with the same PrintType and line count. Only the titles
                                    ' differ.
                                    BaseInfo.ReportName.SheetName = "原価明細書"
                                    EndCol = 6             '印刷するページ数
                                    EndLine = 50           '印刷する行数

                            End Select

                        Case TotalTypes.JIGYOU1
                            ' Every activity variant except SYUROU prints from View_JIGYOU1.
                            ReportId = viewType.View_JIGYOU1
                            BaseInfo.repKamoku = 4
                            Select Case SubMenuMode
                                Case SubMenus.COMPANY
                                    PrintType = -1
                                    ' With PrintFormat 2, both PrintType -1 and -4 reach
                                    ' JigyouKessan.
                                    PrintFormat = 2
                                    BaseInfo.repTitle(1) = "法人単位　事業活動計算書"
                                    BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                    BaseInfo.repTitle(5) = "第二号第一様式"
                                    BaseInfo.repTitle(6) = st_Date & " 事業活動計算書(第2号の1様式)"
                                    BaseInfo.ReportName.FileName = "決算書_1.XLT"
                                    BaseInfo.ReportName.SheetName = "事業活動計算書"
                                    EndCol = 4             '印刷するページ数
                                    EndLine = 50           '印刷する行数
                                Case SubMenus.SECTION
                                    ' Under PrintFormat 2, PrintType 3 goes to BreakDown. The
                                    ' shared PrintType 3 step appends its 99998 and 999998
                                    ' columns.
                                    PrintType = 3
                                    PrintFormat = 2
                                    BaseInfo.repBreakDown = True
                                    BaseInfo.repTitle(1) = GroupTitle & "事業区分　事業活動内訳表"
                                    BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                    BaseInfo.repTitle(5) = "第二号第三様式"
                                    BaseInfo.repTitle(6) = st_Date & " " & GroupTitle & "事業区分_事業活動内訳表(第2号の3様式)"
                                    BaseInfo.ReportName.FileName = "試算内訳表_1.XLT"
                                    Select Case PaperSizeView()
                                        Case 6
                                            BaseInfo.ReportName.SheetName = "決算内訳A4縦"
                                            EndLine = 50
                                        Case 15
                                            BaseInfo.ReportName.SheetName = "決算内訳A3横"
                                            EndLine = 50
                                    End Select
                                    EndCol = PaperSizeView()
                                Case SubMenus.BASE
                                    ' This uses the same renderer, page count and line count as
                                    ' the company activity statement. Only the titles name the
                                    ' base.
                                    PrintType = -4
                                    PrintFormat = 2
                                    BaseInfo.repTitle(1) = GroupTitle & "拠点区分　事業活動計算書"
                                    BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                    BaseInfo.repTitle(5) = "第二号第四様式"
                                    BaseInfo.repTitle(6) = st_Date & " " & GroupTitle & "拠点区分_事業活動計算書(第2号の4様式)"
                                    BaseInfo.ReportName.FileName = "決算書_1.XLT"
                                    BaseInfo.ReportName.SheetName = "事業活動計算書"
                                    EndCol = 4             '印刷するページ数
                                    EndLine = 50           '印刷する行数
                                Case SubMenus.DETAIL
                                    PrintType = 7
                                    PrintFormat = 0
                                    BaseInfo.repBreakDown = True
                                    BaseInfo.repTitle(1) = "事業活動内訳表"
                                    BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                    BaseInfo.repTitle(5) = "大区分集計"
                                    BaseInfo.repTitle(6) = st_Date & " 事業活動内訳表(大区分集計)"

                                    BaseInfo.ReportName.FileName = "試算内訳表_1.XLT"

                                    Select Case PaperSizeView()
                                        Case 6
                                            BaseInfo.ReportName.SheetName = "決算内訳A4縦"
                                            EndLine = 50
                                        Case 15
                                            BaseInfo.ReportName.SheetName = "決算内訳A3横"
                                            EndLine = 50
                                    End Select
                                    BaseInfo.repTitle(8) = "集計事業活動"
                                    EndCol = PaperSizeView()
                                Case SubMenus.DETAIL_INTER
                                    PrintType = 50
                                    PrintFormat = 0
                                    BaseInfo.repBreakDown = True
                                    BaseInfo.repTitle(1) = "事業活動内訳表（内部取引含む）"
                                    BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                    BaseInfo.repTitle(5) = "大区分集計（内部取引含む）"
                                    BaseInfo.repTitle(6) = st_Date & " 事業活動内訳表(大区分集計)"

                                    BaseInfo.ReportName.FileName = "試算内訳表_1.XLT"

                                    Select Case PaperSizeView()
                                        Case 6
                                            BaseInfo.ReportName.SheetName = "決算内訳A4縦"
                                            EndLine = 50
                                        Case 15
                                            BaseInfo.ReportName.SheetName = "決算内訳A3横"
                                            EndLine = 50
                                    End Select
                                    BaseInfo.repTitle(8) = "集計事業活動（内部取引含む）"
                                    EndCol = PaperSizeView()
                                Case SubMenus.SYUROU
                                    ' PrintType 15 reaches SyurouGenkaHanbai with xlsType 0,
                                    ' because the button check applies only to 14.
                                    PrintType = 15
                                    PrintFormat = 4
                                    ReportId = viewType.View_SYUROU
                                    ' repKamoku 7 is shared with the YOSAN3 SYUROU case, which
                                    ' also uses PrintType 15.
                                    BaseInfo.repKamoku = 7
                                    BaseInfo.repBreakDown = True
                                    BaseInfo.repTitle(1) = "就労支援事業販管費明細書"
                                    BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                    BaseInfo.repTitle(5) = "別紙３（⑰）"
                                    BaseInfo.repTitle(6) = st_Date & " 就労支援事業販管費明細書(別紙3)"
                                    BaseInfo.ReportName.FileName = "就労支援_1.XLT"
                                    BaseInfo.ReportName.SheetName = "販管費明細書"
                                    EndCol = 6             '印刷するページ数
                                    EndLine = 50           '印刷する行数

                            End Select

                        Case TotalTypes.TAISYAKU_KESSAN
                            ' Every balance-sheet breakdown prints from View_TAISYAKU_KESSAN. This
                            ' type has no SECTION or SYUROU case.
                            ReportId = viewType.View_TAISYAKU_KESSAN
                            BaseInfo.repKamoku = 1
                            Select Case SubMenuMode
                                Case SubMenus.COMPANY
                                    ' PrintType 2 later appends an elimination column with GCode
                                    ' 99997 and a 法人合計 column with GCode 999997.
                                    PrintType = 2
                                    ' Under PrintFormat 3, PrintType 2 goes to BreakDown.
                                    PrintFormat = 3
                                    BaseInfo.repBreakDown = True
                                    BaseInfo.repTitle(1) = "貸借対照表内訳表"
                                    BaseInfo.repTitle(3) = tmpFromDate & "現在"
                                    BaseInfo.repTitle(5) = "第三号第二様式"
                                    BaseInfo.repTitle(6) = st_Date & " 貸借対照表内訳表(第3号の2様式)"
                                    BaseInfo.ReportName.FileName = "試算内訳表_1.XLT"
                                    Select Case PaperSizeView()
                                        Case 6
                                            BaseInfo.ReportName.SheetName = "決算内訳A4縦"
                                            EndLine = 50
                                        Case 15
                                            BaseInfo.ReportName.SheetName = "決算内訳A3横"
                                            EndLine = 50
                                    End Select
                                    EndCol = PaperSizeView()
                                Case SubMenus.BASE
                                    ' PrintType 5 later appends columns 99999 and 999999, the
                                    ' second titled 拠点区分合計. Under PrintFormat 3 it goes to
                                    ' BreakDown.
                                    PrintType = 5
                                    PrintFormat = 3
                                    BaseInfo.repBreakDown = True
                                    BaseInfo.repTitle(1) = GroupTitle & "拠点区分　貸借対照明細書"
                                    BaseInfo.repTitle(3) = tmpFromDate & "現在"
                                    BaseInfo.repTitle(5) = "別紙"
                                    BaseInfo.repTitle(6) = st_Date & " " & GroupTitle & "拠点区分_貸借対照明細書(別紙)"
                                    BaseInfo.ReportName.FileName = "試算内訳表_1.XLT"
                                    Select Case PaperSizeView()
                                        Case 6
                                            BaseInfo.ReportName.SheetName = "決算内訳A4縦"
                                            EndLine = 50
                                        Case 15
                                            BaseInfo.ReportName.SheetName = "決算内訳A3横"
                                            EndLine = 50
                                    End Select
                                    EndCol = PaperSizeView()
                                Case SubMenus.DETAIL
                                    ' PrintType 8 is the DETAIL type of TAISYAKU_KESSAN, SYUUSI2
                                    ' and JIGYOU2, and it gets no extra columns.
                                    PrintType = 8
                                    PrintFormat = 0
                                    BaseInfo.repBreakDown = True
                                    BaseInfo.repTitle(1) = "貸借対照内訳表"
                                    BaseInfo.repTitle(3) = tmpFromDate & "現在"
                                    BaseInfo.repTitle(5) = "集計"
                                    BaseInfo.repTitle(6) = st_Date & " 貸借対照内訳表(集計)"

                                    BaseInfo.ReportName.FileName = "試算内訳表_1.XLT"

                                    Select Case PaperSizeView()
                                        Case 6
                                            BaseInfo.ReportName.SheetName = "決算内訳A4縦"
                                            EndLine = 50
                                        Case 15
                                            BaseInfo.ReportName.SheetName = "決算内訳A3横"
                                            EndLine = 50
                                    End Select

                                    BaseInfo.repTitle(8) = "集計貸借明細書"
                                    EndCol = PaperSizeView()
                                Case SubMenus.DETAIL_INTER
                                    ' PrintType 51 appends the same five internal-transaction
                                    ' columns as 40, 41 and 50.
                                    PrintType = 51
                                    PrintFormat = 0
                                    BaseInfo.repBreakDown = True
                                    BaseInfo.repTitle(1) = "貸借対照内訳表（内部取引含む）"
                                    BaseInfo.repTitle(3) = tmpFromDate & "現在"
                                    BaseInfo.repTitle(5) = "基準科目集計（内部取引含む）"
                                    BaseInfo.repTitle(6) = st_Date & " 貸借対照内訳表(集計)"

                                    BaseInfo.ReportName.FileName = "試算内訳表_1.XLT"

                                    Select Case PaperSizeView()
                                        Case 6
                                            BaseInfo.ReportName.SheetName = "決算内訳A4縦"
                                            EndLine = 50
                                        Case 15
                                            BaseInfo.ReportName.SheetName = "決算内訳A3横"
                                            EndLine = 50
                                    End Select

                                    BaseInfo.repTitle(8) = "集計貸借（内部取引含む）"
                                    EndCol = PaperSizeView()
                            End Select

                        Case TotalTypes.SYUUSI2
                            ' Every fund breakdown except SYUROU prints from View_SYUUSI2.
                            ReportId = viewType.View_SYUUSI2
                            BaseInfo.repKamoku = 2
                            Select Case SubMenuMode
                                Case SubMenus.COMPANY
                                    ' Under PrintFormat 1, PrintType 2 reaches BreakDown and gains
                                    ' the 99997 and 999997 columns.
                                    PrintType = 2
                                    PrintFormat = 1
                                    BaseInfo.repBreakDown = True
                                    BaseInfo.repTitle(1) = "資金収支内訳表"
                                    BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                    BaseInfo.repTitle(5) = "第一号第二様式"
                                    BaseInfo.repTitle(6) = st_Date & " 資金収支内訳表(第1号の2様式)"
                                    BaseInfo.ReportName.FileName = "試算内訳表_1.XLT"
                                    Select Case PaperSizeView()
                                        Case 6
                                            BaseInfo.ReportName.SheetName = "決算内訳A4縦"
                                            EndLine = 50
                                        Case 15
                                            BaseInfo.ReportName.SheetName = "決算内訳A3横"
                                            EndLine = 50
                                    End Select
                                    EndCol = PaperSizeView()
                                Case SubMenus.BASE
                                    ' Under PrintFormat 1, PrintType 5 reaches BreakDown and gains
                                    ' the 99999 and 999999 columns.
                                    PrintType = 5
                                    PrintFormat = 1
                                    BaseInfo.repBreakDown = True
                                    BaseInfo.repTitle(1) = GroupTitle & "拠点区分　資金収支明細書"
                                    BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                    BaseInfo.repTitle(5) = "別紙３（⑩）"
                                    BaseInfo.repTitle(6) = st_Date & " " & GroupTitle & "拠点区分_資金収支明細書(別紙3)"
                                    BaseInfo.ReportName.FileName = "試算内訳表_1.XLT"
                                    Select Case PaperSizeView()
                                        Case 6
                                            BaseInfo.ReportName.SheetName = "決算内訳A4縦"
                                            EndLine = 50
                                        Case 15
                                            BaseInfo.ReportName.SheetName = "決算内訳A3横"
                                            EndLine = 50
                                    End Select
                                    EndCol = PaperSizeView()
                                Case SubMenus.DETAIL
                                    PrintType = 8
                                    PrintFormat = 0
                                    BaseInfo.repBreakDown = True
                                    BaseInfo.repTitle(1) = "資金収支内訳表"
                                    BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                    BaseInfo.repTitle(5) = "集計"
                                    BaseInfo.repTitle(6) = st_Date & " 資金収支明細書(集計)"

                                    BaseInfo.ReportName.FileName = "試算内訳表_1.XLT"

                                    Select Case PaperSizeView()
                                        Case 6
                                            BaseInfo.ReportName.SheetName = "決算内訳A4縦"
                                            EndLine = 50
                                        Case 15
                                            BaseInfo.ReportName.SheetName = "決算内訳A3横"
                                            EndLine = 50
                                    End Select

                                    BaseInfo.repTitle(8) = "集計資金収支明細書"
                                    EndCol = PaperSizeView()
                                Case SubMenus.DETAIL_INTER
                                    PrintType = 51
                                    PrintFormat = 0
                                    BaseInfo.repBreakDown = True
                                    BaseInfo.repTitle(1) = "資金収支内訳表（内部取引含む）"
                                    BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                    BaseInfo.repTitle(5) = "基準科目集計（内部取引含む）"
                                    BaseInfo.repTitle(6) = st_Date & " 資金収支明細書(集計)"

                                    BaseInfo.ReportName.FileName = "試算内訳表_1.XLT"

                                    Select Case PaperSizeView()
                                        Case 6
                                            BaseInfo.ReportName.SheetName = "決算内訳A4縦"
                                            EndLine = 50
                                        Case 15
                                            BaseInfo.ReportName.SheetName = "決算内訳A3横"
                                            EndLine = 50
                                    End Select

                                    BaseInfo.repTitle(8) = "集計資金収支（内部取引含む）"
                                    EndCol = PaperSizeView()
                                Case SubMenus.SYUROU
                                    ' This uses the same PrintType, sheet and line count as the
                                    ' SYUUSI1 SYUROU case. Slots 1, 5 and 6 carry their own
                                    ' wording.
                                    PrintType = 14
                                    PrintFormat = 4
                                    ReportId = viewType.View_SYUROU
                                    BaseInfo.repKamoku = 6
                                    BaseInfo.repBreakDown = True
                                    BaseInfo.repTitle(1) = "就労支援事業製造原価明細書"
                                    BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                    BaseInfo.repTitle(5) = "別紙３（⑯）"
                                    BaseInfo.repTitle(6) = st_Date & " 就労支援事業明細書(別紙3)"
                                    BaseInfo.ReportName.FileName = "就労支援_1.XLT"
                                    BaseInfo.ReportName.SheetName = "原価明細書"
                                    EndCol = 6             '印刷するページ数
                                    EndLine = 50           '印刷する行数
                            End Select

                        Case TotalTypes.JIGYOU2
                            ' Every activity breakdown except SYUROU prints from View_JIGYOU2.
                            ReportId = viewType.View_JIGYOU2
                            BaseInfo.repKamoku = 4
                            Select Case SubMenuMode
                                Case SubMenus.COMPANY
                                    ' Under PrintFormat 2, PrintType 2 reaches BreakDown.
                                    PrintType = 2
                                    PrintFormat = 2
                                    BaseInfo.repBreakDown = True
                                    BaseInfo.repTitle(1) = "事業活動内訳表"
                                    BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                    BaseInfo.repTitle(5) = "第二号第二様式"
                                    BaseInfo.repTitle(6) = st_Date & " 事業活動内訳表(第2号の2様式)"
                                    BaseInfo.ReportName.FileName = "試算内訳表_1.XLT"
                                    Select Case PaperSizeView()
                                        Case 6
                                            BaseInfo.ReportName.SheetName = "決算内訳A4縦"
                                            EndLine = 50
                                        Case 15
                                            BaseInfo.ReportName.SheetName = "決算内訳A3横"
                                            EndLine = 50
                                    End Select
                                    EndCol = PaperSizeView()
                                Case SubMenus.BASE
                                    ' PrintType 6 is assigned only here. It appends the 99999 and
                                    ' 999999 columns and, under PrintFormat 2, goes to BreakDown.
                                    PrintType = 6
                                    PrintFormat = 2
                                    BaseInfo.repBreakDown = True
                                    BaseInfo.repTitle(1) = GroupTitle & "拠点区分　事業活動明細書"
                                    BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                    BaseInfo.repTitle(5) = "別紙３（⑪）"
                                    BaseInfo.repTitle(6) = st_Date & " " & GroupTitle & "拠点区分_事業活動明細書(別紙4)"
                                    BaseInfo.ReportName.FileName = "試算内訳表_1.XLT"
                                    Select Case PaperSizeView()
                                        Case 6
                                            BaseInfo.ReportName.SheetName = "決算内訳A4縦"
                                            EndLine = 50
                                        Case 15
                                            BaseInfo.ReportName.SheetName = "決算内訳A3横"
                                            EndLine = 50
                                    End Select
                                    EndCol = PaperSizeView()
                                Case SubMenus.DETAIL
                                    ' As in the other DETAIL breakdowns of this group, PrintType 8
                                    ' adds no total columns.
                                    PrintType = 8
                                    PrintFormat = 0
                                    BaseInfo.repBreakDown = True
                                    BaseInfo.repTitle(1) = "事業活動内訳表"
                                    BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                    BaseInfo.repTitle(5) = "集計"
                                    BaseInfo.repTitle(6) = st_Date & " 事業活動内訳表(集計)"

                                    BaseInfo.ReportName.FileName = "試算内訳表_1.XLT"

                                    Select Case PaperSizeView()
                                        Case 6
                                            BaseInfo.ReportName.SheetName = "決算内訳A4縦"
                                            EndLine = 50
                                        Case 15
                                            BaseInfo.ReportName.SheetName = "決算内訳A3横"
                                            EndLine = 50
                                    End Select

                                    BaseInfo.repTitle(8) = "集計事業活動明細書"
                                    EndCol = PaperSizeView()
                                Case SubMenus.DETAIL_INTER
                                    ' The DETAIL_INTER variants of the second group all use
                                    ' PrintType 51.
                                    PrintType = 51
                                    PrintFormat = 0
                                    BaseInfo.repBreakDown = True
                                    BaseInfo.repTitle(1) = "事業活動内訳表（内部取引含む）"
                                    BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                    BaseInfo.repTitle(5) = "基準科目集計（内部取引含む）"
                                    BaseInfo.repTitle(6) = st_Date & " 事業活動内訳表(集計)"

                                    BaseInfo.ReportName.FileName = "試算内訳表_1.XLT"

                                    Select Case PaperSizeView()
                                        Case 6
                                            BaseInfo.ReportName.SheetName = "決算内訳A4縦"
                                            EndLine = 50
                                        Case 15
                                            BaseInfo.ReportName.SheetName = "決算内訳A3横"
                                            EndLine = 50
                                    End Select
                                    BaseInfo.repTitle(8) = "集計事業活動（内部取引含む）"
                                    EndCol = PaperSizeView()
                            End Select

                        ' These defaults are applied before the sub-menu Select. The SYUROU case
                        ' overrides ReportId, repKamoku and PrintFormat, but TaxKubun stays at 0.
                        Case TotalTypes.YOSAN1
                            ' These defaults cover every YOSAN1 sub-menu. The block after the
                            ' Select sets most of them again for all sub-menus except SYUROU.
                            BaseInfo.repBreakDown = True
                            ReportId = viewType.View_YOSAN
                            BaseInfo.repKamoku = 3
                            PrintFormat = 0
                            TaxKubun = 0            '課税計算なし
                            ' Between the five budget breakdowns, only PrintType and the variant
                            ' labels in slots 5 and 6 differ.
                            Select Case SubMenuMode
                                Case SubMenus.COMPANY
                                    ' PrintType 9 adds no total columns, and neither do 10, 11 and
                                    ' 24.
                                    PrintType = 9
                                    BaseInfo.repTitle(6) = st_Date & " 予算内訳表(事業区分間)"
                                    BaseInfo.repTitle(5) = "事業区分間"

                                Case SubMenus.SECTION
                                    PrintType = 10
                                    BaseInfo.repTitle(6) = st_Date & " 予算内訳表(拠点区分間)"
                                    BaseInfo.repTitle(5) = "拠点区分間"

                                Case SubMenus.BASE           'サービス区分間
                                    PrintType = 11
                                    BaseInfo.repTitle(6) = st_Date & " 予算内訳表(サービス区分間)"
                                    BaseInfo.repTitle(5) = "サービス区分間"

                                Case SubMenus.DETAIL
                                    PrintType = 24
                                    BaseInfo.repTitle(6) = st_Date & " 予算内訳表(大区分集計)"
                                    BaseInfo.repTitle(5) = "大区分集計"

                                Case SubMenus.DETAIL_INTER
                                    ' PrintType 40 appends the five internal-transaction columns.
                                    PrintType = 40
                                    BaseInfo.repTitle(6) = st_Date & " 予算内訳表　内部取引（大区分集計）"
                                    BaseInfo.repTitle(5) = "大区分集計（内部取引）"

                                Case SubMenus.SYUROU
                                    ' The multi-function activity statement reuses PrintType 13,
                                    ' and with it the SyurouJigyou renderer of the single form.
                                    PrintType = 13
                                    PrintFormat = 4
                                    ReportId = viewType.View_SYUROU
                                    BaseInfo.repKamoku = 5
                                    BaseInfo.repBreakDown = True
                                    BaseInfo.repTitle(1) = "就労支援事業別事業活動明細書（多機能型事業所等用）"
                                    BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                    ' Slot 4 is set again to the same GroupTitle after the report
                                    ' Select.
                                    BaseInfo.repTitle(4) = GroupTitle
                                    BaseInfo.repTitle(5) = "別紙３(⑮-2)"
                                    BaseInfo.repTitle(6) = st_Date & " 就労支援事業別事業活動明細書　別紙３(⑮-2)"
                                    ' Slot 8 holds the text that GetPrintSyurouJigyousyo returns
                                    ' for the chosen group number.
                                    BaseInfo.repTitle(8) = GetPrintSyurouJigyousyo(BaseInfo.repGroupNO)
                                    BaseInfo.ReportName.FileName = "就労支援_1.XLT"
                                    Select Case PaperSizeView()
                                        Case 6
                                            BaseInfo.ReportName.SheetName = "活動明細書_多機能"
                                            EndCol = 6             '印刷するページ数
                                        ' Here any paper code other than 6 picks the A3 sheet. In
                                        ' the other multi-function cases, only 15 does.
                                        Case Else
                                            BaseInfo.ReportName.SheetName = "活動明細書_多機能A3横"
                                            EndCol = 15             '印刷するページ数
                                    End Select
                                    ' The multi-function forms print 48 lines whichever sheet was
                                    ' chosen.
                                    EndLine = 48           '印刷する行数
                            End Select

                            ' This block completes the breakdown settings shared by all sub-menus
                            ' except SYUROU. The cases above only chose PrintType and the variant
                            ' titles.
                            If SubMenuMode = SubMenus.COMPANY OrElse SubMenuMode = SubMenus.SECTION OrElse SubMenuMode = SubMenus.BASE OrElse SubMenuMode = SubMenus.DETAIL OrElse SubMenuMode = SubMenus.DETAIL_INTER Then
                                BaseInfo.repBreakDown = True
                                ReportId = viewType.View_YOSAN
                                BaseInfo.repKamoku = 3
                                PrintFormat = 0
                                TaxKubun = 0            '課税計算なし
                                ' Slot 1 is the same fixed title for all five budget breakdowns.
                                ' The sub-menu cases changed only slots 5 and 6.
                                BaseInfo.repTitle(1) = "予算内訳表"
                                BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                BaseInfo.ReportName.FileName = "試算内訳表_1.XLT"
                                Select Case PaperSizeView()
                                    Case 6
                                        BaseInfo.ReportName.SheetName = "決算内訳A4縦"
                                        EndLine = 50
                                    Case 15
                                        BaseInfo.ReportName.SheetName = "決算内訳A3横"
                                        EndLine = 50
                                End Select
                                ' For the budget breakdowns, as for the other breakdowns, the
                                ' paper code doubles as the columns per page.
                                EndCol = PaperSizeView()
                            End If

                        ' No defaults are set before this Select. COMPANY, SECTION and BASE rely
                        ' on the block after it for the template, ReportId, repKamoku and
                        ' PrintFormat. DETAIL_INTER and SYUROU are fully set inside the Select.
                        Case TotalTypes.YOSAN2
                            Select Case SubMenuMode
                                Case SubMenus.COMPANY
                                    ' PrintType 18 later appends 99997 and a 999997 column titled
                                    ' 事業区分合計, where PrintType 2 titles the same code 法人合計.
                                    PrintType = 18
                                    BaseInfo.repTitle(6) = st_Date & " 予算内訳表(事業区分間内部消去)"
                                    BaseInfo.repTitle(5) = "事業区分間(内部消去)"
                                Case SubMenus.SECTION
                                    ' PrintType 19 later appends 99998 and a 999998 column titled
                                    ' 拠点区分合計.
                                    PrintType = 19
                                    BaseInfo.repTitle(6) = st_Date & " 予算内訳表(拠点区分間内部消去)"
                                    BaseInfo.repTitle(5) = "拠点区分間(内部消去)"
                                Case SubMenus.BASE
                                    ' PrintType 20 later appends 99999 and a 999999 column titled
                                    ' ｻｰﾋﾞｽ区分合計.
                                    PrintType = 20
                                    BaseInfo.repTitle(6) = st_Date & " 予算内訳表(サービス区分間内部消去)"
                                    BaseInfo.repTitle(5) = "サービス区分間(内部消去)"
                                Case SubMenus.DETAIL
                                    ' PrintType 12 adds no total columns. This case sets its whole
                                    ' configuration itself, and the block after the Select then
                                    ' writes the same values again for DETAIL.
                                    PrintType = 12
                                    BaseInfo.repTitle(1) = "予算内訳表"
                                    BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                    BaseInfo.repTitle(5) = "集計"
                                    BaseInfo.repTitle(6) = st_Date & " 予算内訳表(集計)"
                                    BaseInfo.ReportName.FileName = "試算内訳表_1.XLT"
                                    BaseInfo.repBreakDown = True
                                    ReportId = viewType.View_YOSAN
                                    BaseInfo.repKamoku = 3
                                    PrintFormat = 0
                                    TaxKubun = 0            '課税計算なし
                                    Select Case PaperSizeView()
                                        Case 6
                                            BaseInfo.ReportName.SheetName = "決算内訳A4縦"
                                            EndLine = 50
                                        Case 15
                                            BaseInfo.ReportName.SheetName = "決算内訳A3横"
                                            EndLine = 50
                                    End Select
                                    EndCol = PaperSizeView()
                                Case SubMenus.DETAIL_INTER
                                    ' PrintType 41 appends the five internal-transaction columns.
                                    PrintType = 41
                                    BaseInfo.repTitle(1) = "予算内訳表"
                                    BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                    BaseInfo.repTitle(5) = "集計（内部取引）"
                                    BaseInfo.repTitle(6) = st_Date & " 予算内訳表 内部取引含む(集計)"
                                    BaseInfo.ReportName.FileName = "試算内訳表_1.XLT"
                                    BaseInfo.repBreakDown = True
                                    ReportId = viewType.View_YOSAN
                                    BaseInfo.repKamoku = 3
                                    PrintFormat = 0
                                    TaxKubun = 0            '課税計算なし
                                    Select Case PaperSizeView()
                                        Case 6
                                            BaseInfo.ReportName.SheetName = "決算内訳A4縦"
                                            EndLine = 50
                                        Case 15
                                            BaseInfo.ReportName.SheetName = "決算内訳A3横"
                                            EndLine = 50
                                    End Select
                                    EndCol = PaperSizeView()
                                Case SubMenus.SYUROU
                                    ' This is the third PrintType 14 case, so the renderer again
                                    ' reads the PrintButtonsGrp selection.
                                    PrintType = 14
                                    PrintFormat = 4
                                    ReportId = viewType.View_SYUROU
                                    BaseInfo.repKamoku = 6
                                    BaseInfo.repBreakDown = True
                                    BaseInfo.repTitle(1) = "就労支援事業明細書（多機能型事業所等用）"
                                    BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                    BaseInfo.repTitle(4) = GroupTitle
                                    BaseInfo.repTitle(5) = "別紙３(⑱-2)"
                                    BaseInfo.repTitle(6) = st_Date & " 就労支援事業明細書　別紙３(⑱-2)"
                                    BaseInfo.repTitle(8) = GetPrintSyurouJigyousyo(BaseInfo.repGroupNO)
                                    BaseInfo.ReportName.FileName = "就労支援_1.XLT"
                                    Select Case PaperSizeView()
                                        Case 6
                                            BaseInfo.ReportName.SheetName = "原価明細書_多機能"
                                            EndCol = 6             '印刷するページ数
                                        Case 15
                                            BaseInfo.ReportName.SheetName = "原価明細書_多機能A3横"
                                            EndCol = 15             '印刷するページ数
                                    End Select
                                    ' The multi-function forms print 48 lines.
                                    EndLine = 48           '印刷する行数
                            End Select

                            ' DETAIL_INTER is left out of this list because its case above already
                            ' sets the full breakdown configuration.
                            If SubMenuMode = SubMenus.COMPANY OrElse SubMenuMode = SubMenus.SECTION OrElse SubMenuMode = SubMenus.BASE OrElse SubMenuMode = SubMenus.DETAIL Then
                                BaseInfo.repBreakDown = True
                                ReportId = viewType.View_YOSAN
                                BaseInfo.repKamoku = 3
                                PrintFormat = 0
                                TaxKubun = 0            '課税計算なし
                                BaseInfo.repTitle(1) = "予算内訳表"
                                BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                BaseInfo.ReportName.FileName = "試算内訳表_1.XLT"
                                Select Case PaperSizeView()
                                    Case 6
                                        BaseInfo.ReportName.SheetName = "決算内訳A4縦"
                                        EndLine = 50
                                    Case 15
                                        BaseInfo.ReportName.SheetName = "決算内訳A3横"
                                        EndLine = 50
                                End Select
                                EndCol = PaperSizeView()
                            End If

                        Case TotalTypes.YOSAN3
                            Select Case SubMenuMode
                                Case SubMenus.COMPANY
                                    ' PrintType 21 shares its appended columns, 99997 and a 999997
                                    ' titled 事業区分合計, with PrintType 18.
                                    PrintType = 21
                                    BaseInfo.repTitle(6) = st_Date & " 予算内訳表(事業区分間内部消去小区分)"
                                    BaseInfo.repTitle(5) = "事業区分間(内部消去・小区分)"

                                Case SubMenus.SECTION
                                    ' PrintType 22 shares its appended columns, 99998 and a 999998
                                    ' titled 拠点区分合計, with PrintType 19.
                                    PrintType = 22
                                    BaseInfo.repTitle(6) = st_Date & " 予算内訳表(拠点区分間内部消去小区分)"
                                    BaseInfo.repTitle(5) = "拠点区分間(内部消去・小区分)"

                                Case SubMenus.BASE
                                    ' PrintType 23 shares its appended columns, 99999 and a 999999
                                    ' titled ｻｰﾋﾞｽ区分合計, with PrintType 20.
                                    PrintType = 23
                                    BaseInfo.repTitle(6) = st_Date & " 予算内訳表(サービス区分間内部消去大区分)"
                                    BaseInfo.repTitle(5) = "サービス区分間(内部消去・大区分)"

                                ' The monthly trial balance runs on the single-column path with
                                ' PrintFormat 1, and PrintType -5 sends it to ClassXlsYosan.
                                Case SubMenus.DETAIL
                                    PrintType = -5
                                    PrintFormat = 1
                                    BaseInfo.repTitle(1) = "月　次　試　算　表"
                                    BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                    BaseInfo.repTitle(5) = "月次試算表"
                                    BaseInfo.repTitle(6) = st_Date & " 予算管理"
                                    ' The monthly trial balance has its own template and sheet,
                                    ' unlike the budget breakdowns, which all use 試算内訳表_1.XLT.
                                    BaseInfo.ReportName.FileName = "予算管理.XLT"
                                    BaseInfo.ReportName.SheetName = "予算管理"
                                    ' repBreakDown is already False from the reset before the
                                    ' report Select, and the guard below keeps the shared block
                                    ' from setting it back to True.
                                    BaseInfo.repBreakDown = False

                                    ReportId = viewType.View_YOSAN
                                    ' This uses repKamoku 2, the value of the fund statements,
                                    ' rather than the 3 of the budget breakdowns.
                                    BaseInfo.repKamoku = 2
                                    TaxKubun = 0            '課税計算なし
                                    ' EndCol 4 serves as MaxCols for ClassXlsYosan and as the
                                    ' divisor in the page arithmetic.
                                    EndCol = 4             '印刷するページ数
                                    EndLine = 50           '印刷する行数

                                Case SubMenus.SYUROU
                                    ' PrintType 15 is shared with the JIGYOU1 SYUROU case, so
                                    ' SyurouGenkaHanbai runs with xlsType 0.
                                    PrintType = 15
                                    PrintFormat = 4
                                    ReportId = viewType.View_SYUROU
                                    BaseInfo.repKamoku = 7
                                    BaseInfo.repBreakDown = True
                                    BaseInfo.repTitle(1) = "就労支援事業販管費明細書（多機能型事業所等用）"
                                    BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                    BaseInfo.repTitle(5) = "別紙３(⑰-2)"
                                    BaseInfo.repTitle(6) = st_Date & " 就労支援事業販管費明細書　別紙３(⑰-2)"
                                    ' Slot 8 holds the text that GetPrintSyurouJigyousyo returns
                                    ' for the chosen group number.
                                    BaseInfo.repTitle(8) = GetPrintSyurouJigyousyo(BaseInfo.repGroupNO)
                                    BaseInfo.ReportName.FileName = "就労支援_1.XLT"
                                    Select Case PaperSizeView()
                                        Case 6
                                            BaseInfo.ReportName.SheetName = "販管費明細書_多機能"
                                            EndCol = 6             '印刷するページ数
                                        Case 15
                                            BaseInfo.ReportName.SheetName = "販管費明細書_多機能A3横"
                                            EndCol = 15             '印刷するページ数
                                    End Select
                                    ' The multi-function forms print 48 lines.
                                    EndLine = 48           '印刷する行数
                            End Select

                            ' The DETAIL sub-menu of this type sets PrintType -5 for the monthly
                            ' trial balance, using 予算管理.XLT with repBreakDown False. Without this
                            ' guard, the block below would also match DETAIL and turn that report
                            ' back into a budget breakdown on 試算内訳表_1.XLT.
                            If PrintType <> -5 Then
                                If SubMenuMode = SubMenus.COMPANY OrElse SubMenuMode = SubMenus.SECTION OrElse SubMenuMode = SubMenus.BASE OrElse SubMenuMode = SubMenus.DETAIL Then
                                    BaseInfo.repBreakDown = True
                                    ReportId = viewType.View_YOSAN
                                    BaseInfo.repKamoku = 3
                                    PrintFormat = 0
                                    TaxKubun = 0            '課税計算なし
                                    BaseInfo.repTitle(1) = "予算内訳表"
                                    BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                    BaseInfo.ReportName.FileName = "試算内訳表_1.XLT"
                                    Select Case PaperSizeView()
                                        Case 6
                                            BaseInfo.ReportName.SheetName = "決算内訳A4縦"
                                            EndLine = 50
                                        Case 15
                                            BaseInfo.ReportName.SheetName = "決算内訳A3横"
                                            EndLine = 50
                                    End Select
                                    EndCol = PaperSizeView()
                                End If
                            End If

                        ' Only the DETAIL sub-menu is configured for the tax tables. repBreakDown
                        ' stays False, so they take the single-column path and are filled by
                        ' SetTax1List, SetTax2List or SetTax3List.
                        Case TotalTypes.TAX1
                            Select Case SubMenuMode
                                Case SubMenus.DETAIL
                                    ' With PrintType 16, the renderer is chosen after aggregation
                                    ' by TaxKubun again.
                                    PrintType = 16
                                    ' PrintFormat 5 is the tax-table renderer family. Every tax
                                    ' case sets it.
                                    PrintFormat = 5
                                    ReportId = viewType.View_TAX_SYUNYU

                                    BaseInfo.repTitle(1) = "収入分類表"
                                    BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                    ' All income variants use this one template and differ only by
                                    ' sheet.
                                    BaseInfo.ReportName.FileName = "消費税帳票_1.XLT"

                                    ' TaxKubun 0, 1 and 2 are no tax, standard and simplified. The
                                    ' standard method with KazeiKubun 1 also fills SheetName1 with
                                    ' a second sheet and uses 49 lines. A TaxKubun outside 0 to 2
                                    ' leaves the sheet and line count unset.
                                    Select Case TaxKubun
                                        Case 0  '消費税なし
                                            BaseInfo.ReportName.SheetName = "本則収入分類表_軽減"
                                            BaseInfo.repTitle(5) = "消費税なし"
                                            BaseInfo.repTitle(6) = st_Date & " 収入分類表(消費税なし)"
                                            EndLine = 19          '印刷する行数

                                        Case 1  '本則計算
                                            If KazeiKubun = 1 Then
                                                BaseInfo.ReportName.SheetName = "本則_課税収入分類表_軽減"
                                                BaseInfo.ReportName.SheetName1 = "本則_課税収入分類表２_軽減"
                                                BaseInfo.repTitle(5) = "本則課税(課税区分を使う)"
                                                BaseInfo.repTitle(6) = st_Date & " 収入分類表(本則課税〔課税区分を使う〕)"
                                                EndLine = 49          '印刷する行数
                                            Else
                                                BaseInfo.ReportName.SheetName = "本則_課税収入分類表_軽減"
                                                BaseInfo.repTitle(5) = "本則課税"
                                                BaseInfo.repTitle(6) = st_Date & " 収入分類表(本則課税)"
                                                EndLine = 19          '印刷する行数
                                            End If

                                        Case 2  '簡易計算
                                            BaseInfo.ReportName.SheetName = "簡易収入分類表_軽減"
                                            BaseInfo.repTitle(5) = "簡易課税"
                                            BaseInfo.repTitle(6) = st_Date & " 収入分類表(簡易課税)"
                                            EndLine = 21          '印刷する行数
                                    End Select
                            End Select

                        Case TotalTypes.TAX2
                            Select Case SubMenuMode
                                Case SubMenus.DETAIL
                                    ' PrintType 17 is rendered by SyushiBunrui after SetTax2List
                                    ' fills its list.
                                    PrintType = 17
                                    PrintFormat = 5
                                    ReportId = viewType.View_TAX_SISYUTU
                                    BaseInfo.repTitle(1) = "支出分類表"
                                    BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                    BaseInfo.ReportName.FileName = "消費税帳票_1.XLT"
                                    BaseInfo.ReportName.SheetName = "支出分類表_軽減"

                                    ' The sheet is the same for every tax method. Only the variant
                                    ' titles and the line count change, with 29 lines for
                                    ' KazeiKubun 1.
                                    Select Case TaxKubun
                                        Case 0  '消費税なし
                                            BaseInfo.repTitle(5) = "消費税なし"
                                            BaseInfo.repTitle(6) = st_Date & " 支出分類表(消費税なし)"
                                            EndLine = 19          '印刷する行数

                                        Case 1  '本則計算
                                            If KazeiKubun = 1 Then
                                                BaseInfo.repTitle(5) = "本則課税(課税区分を使う)"
                                                BaseInfo.repTitle(6) = st_Date & " 支出分類表(本則課税〔課税区分を使う〕)"
                                                EndLine = 29          '印刷する行数
                                            Else
                                                BaseInfo.repTitle(5) = "本則課税"
                                                BaseInfo.repTitle(6) = st_Date & " 支出分類表(本則課税)"
                                                EndLine = 19          '印刷する行数
                                            End If

                                        Case 2  '簡易計算
                                            BaseInfo.repTitle(5) = "簡易課税"
                                            BaseInfo.repTitle(6) = st_Date & " 支出分類表(簡易課税)"
                                            EndLine = 19          '印刷する行数
                                    End Select
                            End Select

                        Case TotalTypes.TAX3
                            Select Case SubMenuMode
                                Case SubMenus.DETAIL
                                    ' PrintType 30 is rendered by ClassXlsKazeiMeisai after
                                    ' SetTax3List fills its list.
                                    PrintType = 30
                                    PrintFormat = 5
                                    ReportId = viewType.View_KAZEI_MEISAI
                                    BaseInfo.repTitle(1) = "支出分類表"
                                    BaseInfo.repTitle(3) = "（自）" & FromWareki & " （至）" & tmpFromDate
                                    ' Unlike the other templates, this one is an .XLS file.
                                    BaseInfo.ReportName.FileName = "課税明細表.XLS"
                                    BaseInfo.ReportName.SheetName = "課税区分明細表（事業）8"
                                    BaseInfo.repTitle(5) = "課税区分明細表"
                                    ' Unlike the other cases, this slot 6 title carries no
                                    ' year-month prefix.
                                    BaseInfo.repTitle(6) = "課税区分（収入）明細表"
                                    EndLine = 51          '印刷する行数
                            End Select
                        ' These are placeholder settings: an empty template name and ReportId 99.
                        Case Else
                            ReportId = 99
                            ' Case Else sets no PrintType, so under PrintFormat 4 a renderer runs
                            ' only if an earlier value of PrintType is 13, 14 or 15.
                            PrintFormat = 4
                            BaseInfo.repTitle(1) = "帳票タイトル"
                            BaseInfo.repTitle(3) = ""
                            BaseInfo.repTitle(5) = ""
                            BaseInfo.repTitle(6) = st_Date & " 帳票タイトル"
                            BaseInfo.ReportName.FileName = ""
                            BaseInfo.ReportName.SheetName = ""
                    End Select

                    ' repPaper is the raw paper code, 6 or 15. It also serves as the
                    ' columns-per-page count in the colPos formula.
                    BaseInfo.repPaper = PaperSizeView()

                    '出力する部数設定
                    '=0ならデフォルトは６部とする
                    If EndCol = 0 Then
                        ' The tax tables never set EndCol, so they reach this line and use 6. So
                        ' do the YOSAN2 and YOSAN3 multi-function forms when the paper code is
                        ' neither 6 nor 15.
                        EndCol = 6
                    End If
                    ' Adding 0.499999 before the quotient is stored as a whole page count makes it
                    ' round up instead of to the nearest page. With 6 columns per page, 7 groups
                    ' give about 1.17 + 0.5 ≈ 1.67, so 2 pages. 12 groups give 2.499999, so still
                    ' 2 pages, and 13 groups give about 2.67, so 3 pages.
                    BaseInfo.repGroups = (GroupCount / EndCol) + 0.499999
                    ' repCols is the page count times the columns per page, so the slots always
                    ' fill whole pages. For example, 7 groups at 6 per page give 12 slots, and the
                    ' 5 left over become blank columns further down.
                    BaseInfo.repCols = BaseInfo.repGroups * EndCol

                    ' Slot 2 is filled after the Select for every report, so no case needs to set
                    ' the corporation name.
                    BaseInfo.repTitle(2) = GetHoujin()
                    ' Slot 4 is always the group title from here on, overwriting any value a case
                    ' set earlier with the same text.
                    BaseInfo.repTitle(4) = GroupTitle
                    ' Slot 7 is the visible text of the chosen group.
                    BaseInfo.repTitle(7) = PrintTitle

                    ' Called only after every check has passed, with the first of the chosen month
                    ' in tmpInfo. StartDay and FinalDay are not locals of this handler.
                    GetStartFinalDay(StartDay, FinalDay, tmpInfo)       '仮設置 

                    ' This is the first of the chosen month without zero-padding the day, for
                    ' example "2024/03/1".
                    BaseInfo.repDate = TempYear & "/" & TempMonth & "/1"

                    ' Codes other than 6 and 15 leave repSize unchanged.
                    Select Case PaperSizeView()
                        Case 6
                            ' Codes 6 and 15 map to sizes 1 and 3.
                            BaseInfo.repSize = 1 'A4
                        Case 15
                            BaseInfo.repSize = 3 'A3
                    End Select

                    ' These view settings are read again on each run, so a changed option applies
                    ' to the next print.
                    BaseInfo.repUsed = UsedKamokuView()
                    BaseInfo.repFormat = MinusView()
                    ' Rounding mode 0 is fixed for every report from this handler.
                    BaseInfo.repRound = 0
                    BaseInfo.repThousand = ThousandView()
                    ' &H3E8 is 1000.
                    ThousandFigures = &H3E8 '1000倍

                    If AccountingPrint = True Then
                        ' Accounting output always uses full amounts, whatever ThousandView
                        ' returned.
                        BaseInfo.repThousand = False
                    End If

                    ' The wait cursor covers both aggregation and rendering. The Finally block
                    ' sets the form cursor back to the default.
                    Cursor.Current = System.Windows.Forms.Cursors.WaitCursor
                    ' The progress form is only set up and shown when it is not already open. The
                    ' Finally block below always closes it, whether or not this handler opened it.
                    If frmProgress.Visible = False Then
                        frmProgress.Text = "集計の処理中"
                        frmProgress.lblTitle.Text = "集計処理を行っています。" & vbCrLf & "しばらくお待ちください。"
                        ' The bar is hidden, so the form shows only the text.
                        frmProgress.ProgressBar1.Visible = False
                        ' Showing the form with this form as owner keeps it tied to the report
                        ' window.
                        frmProgress.Show(Me)
                        ' Refresh paints the form at once. The aggregation runs on the same thread
                        ' and would otherwise keep it from drawing.
                        frmProgress.Refresh()
                    End If

                    ' Every exit from here on, including the early Exit Sub calls, passes through
                    ' the Finally block at the end. That block closes frmProgress and resets the
                    ' cursor.
                    Try
                        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                        '       着手手順５．データが取れない時は|||から印刷させない
                        '+++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++++
                        If BaseInfo.repBreakDown = True Then
                            ' There is one slot for each column on the printed pages, with indexes
                            ' 0 to repCols - 1. RepKeiriInfoArray is rebuilt on every run.
                            ReDim KeiriInfo(BaseInfo.repCols - 1)
                            ' RepKeiriInfoArray gets one entry for each group row copied into
                            ' KeiriInfo. It gets none for the total or blank columns.
                            RepKeiriInfoArray = New ArrayList

                            ' The employment-support grouping reads M_グループ就労 joined to M_就労分類, and
                            ' every other grouping reads M_グループ.
                            If SelectSyukeiGroup = enumSelectSyukeiGroup.SYUROU Then
                                ' 就労福祉
                                MaxCode = 99

                                ' 就労グループの最大表示順番取得
                                sqlText = New Text.StringBuilder
                                ' First query: the highest 表示順番 among the rows in use.
                                sqlText.AppendLine("SELECT")
                                sqlText.AppendLine("  MAX(表示順番) AS 最大有効番号")
                                sqlText.AppendLine("FROM")
                                sqlText.AppendLine("  M_グループ就労")
                                sqlText.AppendLine("WHERE")
                                ' Code >= 0 is applied in both queries, so rows with a negative
                                ' Code never become columns.
                                sqlText.AppendLine("  Code >= 0")
                                ' The group number is written into the SQL text as its number
                                ' string.
                                sqlText.AppendLine("  AND 種別 = " & BaseInfo.repGroupNO.ToString)
                                ' A row counts as in use when either its second name or its group
                                ' data is not empty.
                                sqlText.AppendLine("  AND (グループ名_2 <> '' OR グループデータ <> '')")

                                rs = New ADODB.Recordset
                                ' A forward-only, read-only cursor is enough, since the result is
                                ' read in a single pass.
                                rs.Open(sqlText.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                                Try
                                    If rs.EOF = False Then
                                        ' MAX over no rows returns NULL, and IsNumeric rejects it,
                                        ' so MaxCode keeps 99.
                                        If IsNumeric(rs.Fields("最大有効番号").Value) = True Then
                                            MaxCode = CInt(rs.Fields("最大有効番号").Value)
                                        End If
                                    End If
                                Finally
                                    ' Closing in Finally releases the recordset even when reading
                                    ' the maximum throws.
                                    rs.Close()
                                End Try

                                ' 就労グループの表示順番一覧取得
                                sqlText = New Text.StringBuilder
                                ' Second query: the group rows, in display order, that become
                                ' columns.
                                sqlText.AppendLine("SELECT")
                                sqlText.AppendLine("  M_グループ就労.Code,")
                                ' 用紙サイズ is read for each row as the sub-column marker.
                                sqlText.AppendLine("  M_グループ就労.用紙サイズ,")
                                sqlText.AppendLine("  M_就労分類.就労分類名称 AS グループ名,")
                                sqlText.AppendLine("  M_グループ就労.グループ名_2,")
                                sqlText.AppendLine("  M_グループ就労.グループデータ,")
                                sqlText.AppendLine("  M_グループ就労.種別")
                                sqlText.AppendLine("FROM")
                                sqlText.AppendLine("  M_グループ就労")
                                ' The LEFT JOIN keeps groups that have no classification. Their
                                ' グループ名 is then NULL.
                                sqlText.AppendLine("  LEFT JOIN M_就労分類 ON M_グループ就労.就労分類 = M_就労分類.就労分類ID")
                                sqlText.AppendLine("WHERE")
                                sqlText.AppendLine("  Code >= 0")
                                sqlText.AppendLine("  AND 種別 = " & BaseInfo.repGroupNO.ToString)
                                ' Only rows up to the highest 表示順番 that has a second name or group
                                ' data are taken. Unused rows at the end of the list are therefore
                                ' skipped, but empty rows in between are kept as columns.
                                sqlText.AppendLine("  AND 表示順番 <= " & MaxCode)
                                sqlText.AppendLine("ORDER BY")
                                ' The ORDER BY fixes the column order, and with it each group's
                                ' colPos.
                                sqlText.AppendLine("  表示順番")
                            Else
                                ' 通常
                                MaxCode = 99

                                ' グループの最大表示順番取得
                                sqlText = New Text.StringBuilder
                                ' This is the same maximum query as in the employment-support
                                ' branch, run against M_グループ.
                                sqlText.AppendLine("SELECT")
                                sqlText.AppendLine("  MAX(表示順番) AS 最大有効番号")
                                sqlText.AppendLine("FROM")
                                sqlText.AppendLine("  M_グループ")
                                sqlText.AppendLine("WHERE")
                                sqlText.AppendLine("  Code >= 0")
                                sqlText.AppendLine("  AND 種別 = " & BaseInfo.repGroupNO.ToString)
                                sqlText.AppendLine("  AND (グループ名_2 <> '' OR グループデータ <> '')")

                                rs = New ADODB.Recordset
                                rs.Open(sqlText.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                                Try
                                    If rs.EOF = False Then
                                        If IsNumeric(rs.Fields("最大有効番号").Value) = True Then
                                            MaxCode = CInt(rs.Fields("最大有効番号").Value)
                                        End If
                                    End If
                                Finally
                                    rs.Close()
                                End Try

                                ' グループの表示順番一覧取得
                                sqlText = New Text.StringBuilder
                                ' SELECT * must still return every column read below: Code, 用紙サイズ,
                                ' グループ名, グループ名_2, グループデータ and 種別. The employment-support query
                                ' aliases 就労分類名称 as グループ名 to match.
                                sqlText.AppendLine("SELECT")
                                sqlText.AppendLine("  *")
                                sqlText.AppendLine("FROM")
                                sqlText.AppendLine("  M_グループ")
                                sqlText.AppendLine("WHERE")
                                sqlText.AppendLine("  Code >= 0")
                                sqlText.AppendLine("  AND 種別 = " & BaseInfo.repGroupNO.ToString)
                                ' This is the same cap as in the employment-support query.
                                sqlText.AppendLine("  AND 表示順番 <= " & MaxCode)
                                sqlText.AppendLine("ORDER BY")
                                sqlText.AppendLine("  表示順番")
                            End If
                            rs = New ADODB.Recordset
                            ' The list query uses the same one-pass cursor as the maximum query.
                            rs.Open(sqlText.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                            Try
                                ' An empty list means the group has no rows to print, and the run
                                ' stops.
                                If rs.EOF = False Then
                                    ' Group columns start at slot 0, so the first group gets
                                    ' colPos repPaper by the formula below.
                                    j = 0
                                    ' Every row is read, including rows that no longer fit in a
                                    ' slot.
                                    While rs.EOF = False
                                        ' Rows beyond the allocated slots are still read but are
                                        ' dropped. If the group table has more rows than repCols,
                                        ' only the first repCols groups in 表示順番 order are printed.
                                        If j < KeiriInfo.Length Then
                                            ' Code must be numeric. It becomes the column's GCode,
                                            ' which the total columns replace with fixed codes.
                                            KeiriInfo(j).GCode = CInt(rs.Fields("Code").Value)
                                            ' A 用紙サイズ of -1 marks the group column as a sub
                                            ' column, and any other value gives SubCol False. The
                                            ' added total columns and the blank columns always set
                                            ' SubCol True.
                                            KeiriInfo(j).SubCol = IIf(rs.Fields("用紙サイズ").Value = -1, True, False)
                                            ' colPos is the 1-based column within a page, and a
                                            ' remainder of 0 maps to the last column. With
                                            ' repPaper 6, j = 1 to 5 give 1 to 5, j = 6 gives 6
                                            ' and j = 7 gives 1 again. j = 0 also gives 6.
                                            KeiriInfo(j).colPos = IIf(j Mod BaseInfo.repPaper <> 0, j Mod BaseInfo.repPaper, BaseInfo.repPaper)
                                            ' DBNull.ToString gives an empty string, so a NULL
                                            ' name prints as a blank heading.
                                            KeiriInfo(j).colTitle1 = rs.Fields("グループ名").Value.ToString
                                            ' The second title line. A NULL also prints as a
                                            ' blank.
                                            KeiriInfo(j).colTitle2 = rs.Fields("グループ名_2").Value.ToString

                                            ' 内部取引計算書から取り込むフラグ
                                            If rs.Fields("グループデータ").Value.ToString <> "000000" Then
                                                ' GokeiFlag is True only for a row whose group data
                                                ' is exactly "000000". The same test chooses
                                                ' GetAllGroupData below.
                                                KeiriInfo(j).GokeiFlag = False
                                            Else
                                                KeiriInfo(j).GokeiFlag = True
                                            End If

                                            ' 事業活動 内部取引含む印刷対応
                                            RepKeiriInfo.GCode = CInt(rs.Fields("Code").Value)
                                            RepKeiriInfo.SubCol = IIf(rs.Fields("用紙サイズ").Value = -1, True, False)
                                            RepKeiriInfo.colPos = IIf(j Mod BaseInfo.repPaper <> 0, j Mod BaseInfo.repPaper, BaseInfo.repPaper)
                                            RepKeiriInfo.colTitle1 = rs.Fields("グループ名").Value.ToString
                                            RepKeiriInfo.colTitle2 = rs.Fields("グループ名_2").Value.ToString
                                            ' Entries are added in display order, matching the
                                            ' first slots of KeiriInfo.
                                            RepKeiriInfoArray.Add(RepKeiriInfo)

                                            If rs.Fields("グループデータ").Value.ToString <> "000000" Then
                                                ' The group data string is passed as it is, so the
                                                ' column covers exactly the sites listed in it.
                                                getSisetuInformation(rs.Fields("グループデータ").Value.ToString, KeiriInfo(j).SisetuKeiri, True)
                                            Else
                                                ' グループすべての拠点を指定
                                                NthInfo = CInt(rs.Fields("種別").Value)
                                                ' The row's 種別, which equals the chosen group
                                                ' number, selects all sites of that group.
                                                getSisetuInformation(GetAllGroupData(NthInfo), KeiriInfo(j).SisetuKeiri, True)
                                            End If

                                            ' j advances only for rows that got a slot.
                                            j += 1

                                            ' The list query filters on 種別 = repGroupNO, so every
                                            ' row carries the same 種別. TotalGroup therefore ends
                                            ' up as the selected group number, and it feeds
                                            ' GetTotalGroupData for the total columns added after
                                            ' the loop.
                                            TotalGroup = CInt(rs.Fields("種別").Value)

                                        End If
                                        ' The move happens outside the slot check, so the loop
                                        ' still reaches EOF after the slots run out.
                                        rs.MoveNext()

                                    End While
                                Else
                                    ' Exiting here still runs both Finally blocks, so the
                                    ' recordset is closed and the progress form is dismissed.
                                    MessageBox.Show("集計情報が見つかりませんでした。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    ' No columns have been filled and nothing is printed.
                                    Exit Sub
                                End If
                            Finally
                                ' Closing in Finally releases the list recordset on both the
                                ' normal and the early-exit path.
                                rs.Close()
                            End Try

                            ' These columns are added after the real groups for internal
                            ' elimination and totals. Each one gets a fixed GCode instead of a
                            ' group Code, colPos 0, and the sites of the whole group from
                            ' GetTotalGroupData. If the array has no spare slot left, it is grown
                            ' with ReDim Preserve, so these columns can run past the last full
                            ' page.
                            Select Case PrintType
                                '内部消去計算を追加（表の一番右欄）
                                '===========================================
                                ' 内部消去欄追加
                                '===========================================
                                Case 2
                                    ' A slot is added only when the array is full. For example, 7
                                    ' groups on 6-column pages give 12 slots and j = 7, so these
                                    ' columns take slots 7 and 8 with no resize. With 12 groups, j
                                    ' = 12, and ReDim Preserve grows the array to 13 entries, then
                                    ' to 14.
                                    If j >= KeiriInfo.Length Then
                                        ReDim Preserve KeiriInfo(j)
                                    End If
                                    ' GCode 99997 is shared with PrintType 18 and 21.
                                    KeiriInfo(j).GCode = 99997
                                    KeiriInfo(j).SubCol = True
                                    ' The appended total columns get colPos 0, while group and
                                    ' blank columns get a position from 1 to repPaper.
                                    KeiriInfo(j).colPos = 0
                                    KeiriInfo(j).colTitle1 = "内部取引消去"
                                    KeiriInfo(j).colTitle2 = ""
                                    ' The added total columns take their sites from
                                    ' GetTotalGroupData. Whole-group rows in the loop above use
                                    ' GetAllGroupData instead.
                                    getSisetuInformation(GetTotalGroupData(TotalGroup), KeiriInfo(j).SisetuKeiri, True)
                                    ' j now points past the elimination column, ready for the
                                    ' total.
                                    j += 1

                                    '===========================================
                                    ' 中計追加
                                    '===========================================
                                    If j >= KeiriInfo.Length Then
                                        ReDim Preserve KeiriInfo(j)
                                    End If
                                    ' GCode 999997 is shared with PrintType 18 and 21, which title
                                    ' it 事業区分合計.
                                    KeiriInfo(j).GCode = 999997
                                    KeiriInfo(j).SubCol = True
                                    KeiriInfo(j).colPos = 0
                                    KeiriInfo(j).colTitle1 = "法人合計"
                                    KeiriInfo(j).colTitle2 = ""
                                    getSisetuInformation(GetTotalGroupData(TotalGroup), KeiriInfo(j).SisetuKeiri, True)
                                    j += 1
                                ' PrintType 3 shares 99998 and 999998 with PrintType 19 and 22.
                                ' The total is titled 事業区分合計 here and 拠点区分合計 there.
                                Case 3
                                    If j >= KeiriInfo.Length Then
                                        ReDim Preserve KeiriInfo(j)
                                    End If
                                    ' GCode 99998 is shared with PrintType 19 and 22.
                                    KeiriInfo(j).GCode = 99998
                                    KeiriInfo(j).SubCol = True
                                    KeiriInfo(j).colPos = 0
                                    KeiriInfo(j).colTitle1 = "内部取引消去"
                                    KeiriInfo(j).colTitle2 = ""
                                    getSisetuInformation(GetTotalGroupData(TotalGroup), KeiriInfo(j).SisetuKeiri, True)
                                    j += 1

                                    '===========================================
                                    ' 中計追加
                                    '===========================================
                                    If j >= KeiriInfo.Length Then
                                        ReDim Preserve KeiriInfo(j)
                                    End If
                                    ' GCode 999998 is shared with PrintType 19 and 22.
                                    KeiriInfo(j).GCode = 999998
                                    KeiriInfo(j).SubCol = True
                                    KeiriInfo(j).colPos = 0
                                    KeiriInfo(j).colTitle1 = "事業区分合計"
                                    KeiriInfo(j).colTitle2 = ""
                                    getSisetuInformation(GetTotalGroupData(TotalGroup), KeiriInfo(j).SisetuKeiri, True)
                                    j += 1
                                    Exit Select
                                ' PrintType 5 comes from the site-level fund and balance
                                ' statements, and PrintType 6 from the site-level activity
                                ' statement. Both share 99999 and 999999 with PrintType 20 and 23,
                                ' whose total is titled ｻｰﾋﾞｽ区分合計.
                                Case 5, 6
                                    If j >= KeiriInfo.Length Then
                                        ReDim Preserve KeiriInfo(j)
                                    End If
                                    ' GCode 99999 is shared with PrintType 20 and 23.
                                    KeiriInfo(j).GCode = 99999
                                    KeiriInfo(j).SubCol = True
                                    KeiriInfo(j).colPos = 0
                                    KeiriInfo(j).colTitle1 = "内部取引消去"
                                    KeiriInfo(j).colTitle2 = ""
                                    getSisetuInformation(GetTotalGroupData(TotalGroup), KeiriInfo(j).SisetuKeiri, True)
                                    j += 1

                                    '===========================================
                                    ' 中計追加
                                    '===========================================
                                    If j >= KeiriInfo.Length Then
                                        ReDim Preserve KeiriInfo(j)
                                    End If
                                    ' GCode 999999 is shared with PrintType 20 and 23, which title
                                    ' it ｻｰﾋﾞｽ区分合計.
                                    KeiriInfo(j).GCode = 999999
                                    KeiriInfo(j).SubCol = True
                                    KeiriInfo(j).colPos = 0
                                    KeiriInfo(j).colTitle1 = "拠点区分合計"
                                    KeiriInfo(j).colTitle2 = ""
                                    getSisetuInformation(GetTotalGroupData(TotalGroup), KeiriInfo(j).SisetuKeiri, True)
                                    j += 1
                                    Exit Select
                                Case 18, 21
                                    If j >= KeiriInfo.Length Then
                                        ReDim Preserve KeiriInfo(j)
                                    End If
                                    ' This is the same GCode pair as PrintType 2. Only the title
                                    ' of the second column differs.
                                    KeiriInfo(j).GCode = 99997
                                    KeiriInfo(j).SubCol = True
                                    KeiriInfo(j).colPos = 0
                                    KeiriInfo(j).colTitle1 = "内部取引消去"
                                    KeiriInfo(j).colTitle2 = ""
                                    getSisetuInformation(GetTotalGroupData(TotalGroup), KeiriInfo(j).SisetuKeiri, True)
                                    j += 1

                                    '===========================================
                                    ' 中計追加
                                    '===========================================
                                    If j >= KeiriInfo.Length Then
                                        ReDim Preserve KeiriInfo(j)
                                    End If
                                    KeiriInfo(j).GCode = 999997
                                    KeiriInfo(j).SubCol = True
                                    KeiriInfo(j).colPos = 0
                                    ' The title is 事業区分合計 here, where PrintType 2 uses 法人合計 for
                                    ' the same GCode.
                                    KeiriInfo(j).colTitle1 = "事業区分合計"
                                    KeiriInfo(j).colTitle2 = ""
                                    getSisetuInformation(GetTotalGroupData(TotalGroup), KeiriInfo(j).SisetuKeiri, True)
                                    j += 1
                                    Exit Select
                                Case 19, 22
                                    If j >= KeiriInfo.Length Then
                                        ReDim Preserve KeiriInfo(j)
                                    End If
                                    ' This is the same GCode pair as PrintType 3.
                                    KeiriInfo(j).GCode = 99998
                                    KeiriInfo(j).SubCol = True
                                    KeiriInfo(j).colPos = 0
                                    KeiriInfo(j).colTitle1 = "内部取引消去"
                                    KeiriInfo(j).colTitle2 = ""
                                    getSisetuInformation(GetTotalGroupData(TotalGroup), KeiriInfo(j).SisetuKeiri, True)
                                    j += 1

                                    '===========================================
                                    ' 中計追加
                                    '===========================================
                                    If j >= KeiriInfo.Length Then
                                        ReDim Preserve KeiriInfo(j)
                                    End If
                                    KeiriInfo(j).GCode = 999998
                                    KeiriInfo(j).SubCol = True
                                    KeiriInfo(j).colPos = 0
                                    ' The title is 拠点区分合計 here, where PrintType 3 uses 事業区分合計 for
                                    ' the same GCode.
                                    KeiriInfo(j).colTitle1 = "拠点区分合計"
                                    KeiriInfo(j).colTitle2 = ""
                                    getSisetuInformation(GetTotalGroupData(TotalGroup), KeiriInfo(j).SisetuKeiri, True)
                                    j += 1
                                    Exit Select
                                Case 20, 23
                                    If j >= KeiriInfo.Length Then
                                        ReDim Preserve KeiriInfo(j)
                                    End If
                                    ' This is the same GCode pair as PrintType 5 and 6.
                                    KeiriInfo(j).GCode = 99999
                                    KeiriInfo(j).SubCol = True
                                    KeiriInfo(j).colPos = 0
                                    KeiriInfo(j).colTitle1 = "内部取引消去"
                                    KeiriInfo(j).colTitle2 = ""
                                    getSisetuInformation(GetTotalGroupData(TotalGroup), KeiriInfo(j).SisetuKeiri, True)
                                    j += 1

                                    '===========================================
                                    ' 中計追加
                                    '===========================================
                                    If j >= KeiriInfo.Length Then
                                        ReDim Preserve KeiriInfo(j)
                                    End If
                                    KeiriInfo(j).GCode = 999999
                                    KeiriInfo(j).SubCol = True
                                    KeiriInfo(j).colPos = 0
                                    ' The title is ｻｰﾋﾞｽ区分合計 here, where PrintType 5 and 6 use
                                    ' 拠点区分合計 for the same GCode.
                                    KeiriInfo(j).colTitle1 = "ｻｰﾋﾞｽ区分合計"
                                    KeiriInfo(j).colTitle2 = ""
                                    getSisetuInformation(GetTotalGroupData(TotalGroup), KeiriInfo(j).SisetuKeiri, True)
                                    j += 1

                                    Exit Select
                                ' The variants of the detail reports that include internal
                                ' transactions (PrintType 40, 41, 50, 51) get five columns, GCode
                                ' 99899 down to 99895. These are service division, site division,
                                ' business division, total, and elimination total.
                                Case 40, 41, 50, 51
                                    '===========================================
                                    ' 内部取引欄追加
                                    '===========================================
                                    If j >= KeiriInfo.Length Then
                                        ReDim Preserve KeiriInfo(j)
                                    End If
                                    ' Each of the five columns has 内部取引 as its first title line
                                    ' and the level or total as its second.
                                    KeiriInfo(j).GCode = 99899
                                    KeiriInfo(j).SubCol = True
                                    KeiriInfo(j).colPos = 0
                                    KeiriInfo(j).colTitle1 = "内部取引"
                                    KeiriInfo(j).colTitle2 = "サービス区分"
                                    getSisetuInformation(GetTotalGroupData(TotalGroup), KeiriInfo(j).SisetuKeiri, True)
                                    j += 1

                                    If j >= KeiriInfo.Length Then
                                        ReDim Preserve KeiriInfo(j)
                                    End If
                                    ' Second internal-transaction column, for the site division.
                                    KeiriInfo(j).GCode = 99898
                                    KeiriInfo(j).SubCol = True
                                    KeiriInfo(j).colPos = 0
                                    KeiriInfo(j).colTitle1 = "内部取引"
                                    KeiriInfo(j).colTitle2 = "拠点区分"
                                    getSisetuInformation(GetTotalGroupData(TotalGroup), KeiriInfo(j).SisetuKeiri, True)
                                    j += 1

                                    If j >= KeiriInfo.Length Then
                                        ReDim Preserve KeiriInfo(j)
                                    End If
                                    ' Third internal-transaction column, for the business
                                    ' division.
                                    KeiriInfo(j).GCode = 99897
                                    KeiriInfo(j).SubCol = True
                                    KeiriInfo(j).colPos = 0
                                    KeiriInfo(j).colTitle1 = "内部取引"
                                    KeiriInfo(j).colTitle2 = "事業区分"
                                    getSisetuInformation(GetTotalGroupData(TotalGroup), KeiriInfo(j).SisetuKeiri, True)
                                    j += 1

                                    If j >= KeiriInfo.Length Then
                                        ReDim Preserve KeiriInfo(j)
                                    End If
                                    ' Fourth internal-transaction column, the total.
                                    KeiriInfo(j).GCode = 99896
                                    KeiriInfo(j).SubCol = True
                                    KeiriInfo(j).colPos = 0
                                    KeiriInfo(j).colTitle1 = "内部取引"
                                    KeiriInfo(j).colTitle2 = "合計"
                                    getSisetuInformation(GetTotalGroupData(TotalGroup), KeiriInfo(j).SisetuKeiri, True)
                                    j += 1

                                    If j >= KeiriInfo.Length Then
                                        ReDim Preserve KeiriInfo(j)
                                    End If
                                    ' Fifth internal-transaction column, the elimination total.
                                    KeiriInfo(j).GCode = 99895
                                    KeiriInfo(j).SubCol = True
                                    KeiriInfo(j).colPos = 0
                                    KeiriInfo(j).colTitle1 = "内部取引"
                                    KeiriInfo(j).colTitle2 = "消去合計"
                                    getSisetuInformation(GetTotalGroupData(TotalGroup), KeiriInfo(j).SisetuKeiri, True)
                                    j += 1
                                ' These print types get no extra columns. Any print type not
                                ' listed anywhere in this Select also gets none.
                                Case 4, 7, 8, 9, 10, 11, 12, 13, 14, 15, 16, 17, 24, 25, 26, 27, 28, 29, 30, 31, 32, 33, 34, 35, 36, 37, 38, 39, 42, 43, 44, 45, 46, 47, 48, 49
                            End Select

                            '===========================================
                            ' 空白欄追加
                            '===========================================
                            While j <= UBound(KeiriInfo)
                                If j >= KeiriInfo.Length Then
                                    ReDim Preserve KeiriInfo(j)
                                End If
                                ' GCode -1 marks a blank column.
                                KeiriInfo(j).GCode = -1
                                KeiriInfo(j).SubCol = True

                                ' 2014.12.03 空白欄が５軒目にある時に法人合計が空白になるバグ修正 --
                                KeiriInfo(j).colPos = If(j Mod BaseInfo.repPaper <> 0, j Mod BaseInfo.repPaper, BaseInfo.repPaper)
                                ' Both title lines are empty, so the column heading prints blank.
                                KeiriInfo(j).colTitle1 = ""
                                KeiriInfo(j).colTitle2 = ""
                                ' Entry 1 of the blank column's site array is set to site 0 and
                                ' accounting code 0, so the column refers to no site. Entry 0 is
                                ' left at its default.
                                ReDim KeiriInfo(j).SisetuKeiri(1)
                                KeiriInfo(j).SisetuKeiri(1).SisetuCode = 0
                                KeiriInfo(j).SisetuKeiri(1).keiriCode = 0
                                ' The loop ends once j passes the last slot of the last page.
                                j += 1
                            End While

                            ' A False return ends the handler without printing. The Finally block
                            ' below still closes the progress form and resets the cursor.
                            If SetUtiwakeKingaku(CInt(Trim(TempYear)), CInt(Trim(TempMonth)), 0, 0, False) = False Then Exit Sub

                        Else
                            ' Only index 1 is used on the single-column path. It holds the sites
                            ' of every group for repGroupNO.
                            ReDim KeiriInfo(1)
                            getSisetuInformation(GetAllGroupData(BaseInfo.repGroupNO), KeiriInfo(1).SisetuKeiri, True)

                            ' The tax tables fill their own lists. Every other single-column
                            ' report loads the budget first and then the amounts, and stops
                            ' without printing if SetYosan returns False.
                            Select Case PrintType
                                ' Each tax list receives the year and month as integers, and the
                                ' run then goes on to rendering.
                                Case 16
                                    SetTax1List(CInt(Trim(TempYear)), CInt(Trim(TempMonth)))
                                Case 17
                                    SetTax2List(CInt(Trim(TempYear)), CInt(Trim(TempMonth)))
                                Case 30
                                    SetTax3List(CInt(Trim(TempYear)), CInt(Trim(TempMonth)))
                                Case Else
                                    If SetYosan(CInt(Trim(TempYear)), CInt(Trim(TempMonth)), False) = False Then Exit Sub

                                    ' SetKingaku runs only after SetYosan has returned True.
                                    SetKingaku(CInt(Trim(TempYear)), CInt(Trim(TempMonth)))
                            End Select
                        End If

                        ' The view chosen in the report Select is stored here, after aggregation
                        ' and before any renderer is built.
                        ReportViewerType = ReportId
                        ' 2014.12.01 弥生データ出力対応 --
                        AccountingFlag = AccountingPrint

                        ' PrintFormat selects the renderer family. Every renderer is built from
                        ' the application folder, XLT_Dir and the template name, together with the
                        ' parent form and a new preview window.
                        Select Case PrintFormat
                            ' PrintFormat 0 always goes to BreakDown, and PrintType is not
                            ' consulted.
                            Case 0
                                Dim xlsYosanData As BreakDown
                                ' XLT_Dir sits between the application folder and the file name
                                ' with no separator added here, so it must carry its own path
                                ' separators.
                                xlsYosanData = New BreakDown(My.Application.Info.DirectoryPath & XLT_Dir & BaseInfo.ReportName.FileName, Me.ParentForm, New PPLib.frmPreview)
                                ' Both limits are set before XlsPrint is called. The same order
                                ' holds for every renderer below except TaisyakuKessan.
                                xlsYosanData.MaxCols = EndCol
                                xlsYosanData.MaxLines = EndLine
                                xlsYosanData.XlsPrint()

                            Case 1
                                ' Within PrintFormat 1, PrintType picks the renderer class.
                                Select Case PrintType
                                    ' Only -1, -4 and -5 get a single-statement renderer. The
                                    ' breakdown types 2, 3 and 5 share BreakDown.
                                    Case -1, -4 '資金収支計算書　拠点
                                        Dim ProfitLoss As SyusiKessan
                                        ProfitLoss = New SyusiKessan(My.Application.Info.DirectoryPath & XLT_Dir & BaseInfo.ReportName.FileName, Me.ParentForm, New PPLib.frmPreview)
                                        ProfitLoss.MaxCols = EndCol
                                        ProfitLoss.MaxLines = EndLine
                                        ProfitLoss.XlsPrint()
                                    Case 2, 3, 5          '資金収支　拠点内訳
                                        Dim ProfitLoss As BreakDown
                                        ' Breakdown fund reports use the same BreakDown class as
                                        ' PrintFormat 0.
                                        ProfitLoss = New BreakDown(My.Application.Info.DirectoryPath & XLT_Dir & BaseInfo.ReportName.FileName, Me.ParentForm, New PPLib.frmPreview)
                                        ProfitLoss.MaxCols = EndCol
                                        ProfitLoss.MaxLines = EndLine
                                        ProfitLoss.XlsPrint()
                                    Case -5
                                        Dim xlsYosanData As ClassXlsYosan
                                        ' ClassXlsYosan is reached only through PrintType -5, the
                                        ' monthly trial balance.
                                        xlsYosanData = New ClassXlsYosan(My.Application.Info.DirectoryPath & XLT_Dir & BaseInfo.ReportName.FileName, Me.ParentForm, New PPLib.frmPreview)
                                        xlsYosanData.MaxCols = EndCol
                                        xlsYosanData.MaxLines = EndLine
                                        xlsYosanData.XlsPrint()
                                    ' These print types produce no output for fund statements.
                                    Case -3, -2, 0, 1, 4

                                End Select

                            Case 2
                                '事業活動計算書
                                Select Case PrintType
                                    ' PrintType -1 and -4 both reach JigyouKessan.
                                    Case -1, -4  '計算書　集計
                                        Dim xlsJigyouKessan As JigyouKessan
                                        xlsJigyouKessan = New JigyouKessan(My.Application.Info.DirectoryPath & XLT_Dir & BaseInfo.ReportName.FileName, Me.ParentForm, New PPLib.frmPreview)
                                        xlsJigyouKessan.MaxCols = EndCol
                                        xlsJigyouKessan.MaxLines = EndLine
                                        xlsJigyouKessan.XlsPrint()

                                    ' Breakdown activity reports go to BreakDown, including
                                    ' PrintType 6, which only the JIGYOU2 BASE case sets.
                                    Case 2, 3, 6
                                        Dim ProfitLoss As BreakDown
                                        ProfitLoss = New BreakDown(My.Application.Info.DirectoryPath & XLT_Dir & BaseInfo.ReportName.FileName, Me.ParentForm, New PPLib.frmPreview)
                                        ProfitLoss.MaxCols = EndCol
                                        ProfitLoss.MaxLines = EndLine
                                        ProfitLoss.XlsPrint()

                                    ' These print types produce no output for activity statements.
                                    Case -3, -2, 0, 1, 4, 5

                                End Select
                            Case 3
                                Select Case PrintType
                                    ' PrintType -1 and -4 both reach TaisyakuKessan.
                                    Case -1, -4
                                        '内訳書　法人
                                        Dim xlsTaisyakuKessan As TaisyakuKessan
                                        xlsTaisyakuKessan = New TaisyakuKessan(My.Application.Info.DirectoryPath & XLT_Dir & BaseInfo.ReportName.FileName, Me.ParentForm, New PPLib.frmPreview)
                                        ' MaxCols and MaxLines are not passed to this renderer.
                                        ' The balance-sheet cases that reach it set no EndLine.
                                        xlsTaisyakuKessan.XlsPrint()
                                    ' Breakdown balance-sheet reports go to BreakDown.
                                    Case 2, 3, 5, 7
                                        Dim ProfitLoss As BreakDown
                                        ProfitLoss = New BreakDown(My.Application.Info.DirectoryPath & XLT_Dir & BaseInfo.ReportName.FileName, Me.ParentForm, New PPLib.frmPreview)
                                        ProfitLoss.MaxCols = EndCol
                                        ProfitLoss.MaxLines = EndLine
                                        ProfitLoss.XlsPrint()
                                    ' These print types produce no output for balance sheets.
                                    Case -3, -2, 0, 1, 4, 6

                                End Select

                            Case 4
                                '一般
                                Select Case PrintType
                                    ' PrintType 13 comes from the TAISYAKU1 and YOSAN1 SYUROU
                                    ' cases.
                                    Case 13
                                        Dim xlsJigyou As SyurouJigyou
                                        xlsJigyou = New SyurouJigyou(My.Application.Info.DirectoryPath & XLT_Dir & BaseInfo.ReportName.FileName, Me.ParentForm, New PPLib.frmPreview)
                                        xlsJigyou.MaxCols = EndCol
                                        xlsJigyou.MaxLines = EndLine
                                        xlsJigyou.XlsPrint()
                                    ' PrintType 14 and 15 share SyurouGenkaHanbai. The variant is
                                    ' passed to its constructor as xlsType.
                                    Case 14, 15
                                        Dim xlsJigyou As SyurouGenkaHanbai
                                        Dim xlsType As Integer
                                        ' xlsType starts at 0 on every run, so a previous button
                                        ' choice never carries over.
                                        xlsType = 0

                                        ' Only PrintType 14 reads the PrintButtonsGrp selection.
                                        ' Button 1 gives 18 and button 4 gives 16. Any other
                                        ' selection, and PrintType 15, gives 0.
                                        If PrintType = 14 AndAlso PrintButtonsGrp(1).Checked = True Then
                                            xlsType = 18
                                        ElseIf PrintType = 14 AndAlso PrintButtonsGrp(4).Checked = True Then
                                            xlsType = 16
                                        End If

                                        '-- 2014.11.14 印刷帳票選択 --
                                        xlsJigyou = New SyurouGenkaHanbai(My.Application.Info.DirectoryPath & XLT_Dir & BaseInfo.ReportName.FileName, Me.ParentForm, New PPLib.frmPreview, xlsType)

                                        ' The page and line limits come from the SYUROU case that
                                        ' set PrintType.
                                        xlsJigyou.MaxCols = EndCol
                                        xlsJigyou.MaxLines = EndLine
                                        xlsJigyou.XlsPrint()
                                End Select
                            Case 5
                                ' PrintType 16, the income table, picks its class by TaxKubun.
                                ' PrintType 17, the expense table, and 30, the taxation detail,
                                ' each have one class.
                                If PrintType = 16 Then
                                    ' TaxKubun here is the value GetTaxKubun returned, since the
                                    ' tax cases never reset it. A value outside 0 to 2 produces no
                                    ' output.
                                    Select Case TaxKubun
                                        Case 0  '本則簡易なし
                                            Dim xlsShainbo As HonsokuABunrui
                                            ' The tax renderers also receive the year and month as
                                            ' integers and are started with XlsPrint_Keigen
                                            ' instead of XlsPrint.
                                            xlsShainbo = New HonsokuABunrui(My.Application.Info.DirectoryPath & XLT_Dir & BaseInfo.ReportName.FileName, Me.ParentForm, New PPLib.frmPreview, CInt(Trim(TempYear)), CInt(Trim(TempMonth)))
                                            xlsShainbo.MaxCols = EndCol
                                            xlsShainbo.MaxLines = EndLine
                                            xlsShainbo.XlsPrint_Keigen()
                                        ' HonsokuBBunrui is used only with KazeiKubun 1, which
                                        ' matches the two-sheet template chosen earlier.
                                        ' Otherwise, standard taxation shares HonsokuABunrui with
                                        ' the no-tax case.
                                        Case 1  '本則計算
                                            ' The same KazeiKubun test chose the two-sheet
                                            ' template and 49 lines in the report Select.
                                            If KazeiKubun = 1 Then
                                                Dim xlsShainbo As HonsokuBBunrui
                                                xlsShainbo = New HonsokuBBunrui(My.Application.Info.DirectoryPath & XLT_Dir & BaseInfo.ReportName.FileName, Me.ParentForm, New PPLib.frmPreview, CInt(Trim(TempYear)), CInt(Trim(TempMonth)))
                                                xlsShainbo.MaxCols = EndCol
                                                xlsShainbo.MaxLines = EndLine
                                                xlsShainbo.XlsPrint_Keigen()
                                            Else
                                                Dim xlsShainbo As HonsokuABunrui
                                                xlsShainbo = New HonsokuABunrui(My.Application.Info.DirectoryPath & XLT_Dir & BaseInfo.ReportName.FileName, Me.ParentForm, New PPLib.frmPreview, CInt(Trim(TempYear)), CInt(Trim(TempMonth)))
                                                xlsShainbo.MaxCols = EndCol
                                                xlsShainbo.MaxLines = EndLine
                                                xlsShainbo.XlsPrint_Keigen()
                                            End If
                                        Case 2  '簡易計算
                                            ' Simplified taxation uses KaniBunrui, matching the 簡易
                                            ' sheet chosen earlier.
                                            Dim xlsShainbo As KaniBunrui
                                            xlsShainbo = New KaniBunrui(My.Application.Info.DirectoryPath & XLT_Dir & BaseInfo.ReportName.FileName, Me.ParentForm, New PPLib.frmPreview, CInt(Trim(TempYear)), CInt(Trim(TempMonth)))
                                            xlsShainbo.MaxCols = EndCol
                                            xlsShainbo.MaxLines = EndLine
                                            xlsShainbo.XlsPrint_Keigen()
                                    End Select
                                ElseIf PrintType = 17 Then
                                    Dim xlsShiharibo As SyushiBunrui
                                    ' The expense table uses one class for every tax method. Only
                                    ' the titles and line count set earlier differ.
                                    xlsShiharibo = New SyushiBunrui(My.Application.Info.DirectoryPath & XLT_Dir & BaseInfo.ReportName.FileName, Me.ParentForm, New PPLib.frmPreview, CInt(Trim(TempYear)), CInt(Trim(TempMonth)))
                                    xlsShiharibo.MaxCols = EndCol
                                    xlsShiharibo.MaxLines = EndLine
                                    xlsShiharibo.XlsPrint_Keugen()
                                ElseIf PrintType = 30 Then
                                    Dim xlsKazeiMeisai As ClassXlsKazeiMeisai
                                    ' The taxation detail is built from the .XLS template chosen
                                    ' in the TAX3 case.
                                    xlsKazeiMeisai = New ClassXlsKazeiMeisai(My.Application.Info.DirectoryPath & XLT_Dir & BaseInfo.ReportName.FileName, Me.ParentForm, New PPLib.frmPreview, CInt(Trim(TempYear)), CInt(Trim(TempMonth)))
                                    xlsKazeiMeisai.MaxCols = EndCol
                                    xlsKazeiMeisai.MaxLines = EndLine
                                    xlsKazeiMeisai.XlsPrint()
                                End If
                        End Select
                    Finally
                        ' This runs on every path out of the Try, whether printing finished, a Set
                        ' call returned False, or no group rows were found. AccountingPrint is
                        ' consumed once its last reader above has run, so the next run starts with
                        ' the flag off.
                        frmProgress.Close()
                        Me.Cursor = System.Windows.Forms.Cursors.Default
                        ' Refresh repaints this form after the progress form closes.
                        Me.Refresh()
                        AccountingPrint = False

                    End Try

                Else
                    ' This message ends a run in which the title end date failed IsDate. No shared
                    ' report settings have been changed.
                    MessageBox.Show("集計年月が不正です。集計年月を確認してください。", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            Else
                ' Reached when ZandakaEOF returns True for a type other than 6, 7 and 8. No shared
                ' report settings have been changed.
                MessageBox.Show("月次データはありませんでした。" & vbCrLf & "集計年月を確認してください。", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Else
            ' Reached when TotalType is negative. The text matches the message shown when no
            ' report label was chosen.
            MessageBox.Show("印刷する種類を選択して下さい。", Application.ProductName, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

End Class
