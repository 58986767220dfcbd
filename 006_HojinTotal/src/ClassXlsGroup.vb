''' <summary>
''' Builds a paged spreadsheet report that lists each group and its member facilities, then shows it
''' in the preview form passed to the constructor. XlsPrint reads M_グループ and XlsKaijiPrint reads
''' K_開示拠点. Both read rows ordered by 種別 and 表示順番. A row whose 表示順番 is 0 or null is a section header
''' that starts a new page, and the rows after it become two-line entries whose facility short names
''' are looked up in a client-side copy of M_施設情報. The constructor must run first, because it
''' creates the shared XlsReport and clears the viewer that both print methods fill and display.
''' NextPage and NextPageKaiji start each page and write its heading.
''' </summary>
Public Class ClassXlsGroup
    '*----------------------------------------------------------*
    '|帳票出力                                                  |
    '*----------------------------------------------------------*
    Dim _viewerControl As PPLib.frmPreview     '// 帳票プレビューコントロール

    ''' <summary>
    ''' Number of facility slots (**短縮名1 to **短縮名7) on one printed line. A group with more codes
    ''' wraps onto further two-row lines of the same entry.
    ''' </summary>
    Dim _maxCols As Integer = 7                     '// 最大列数
    ''' <summary>
    ''' Upper bound for the line offset on a page. Entries take two lines each, so offsets 0, 2, …
    ''' 64 give 33 entries before a page break is forced.
    ''' </summary>
    Dim _maxLines As Integer = 66                   '// 最大行数
    Dim _parentForm As Form                   '// 親フォーム
    ''' <summary>
    ''' Both page-start methods pass this value to Page.Start, so every page of either report is
    ''' built from the same value.
    ''' </summary>
    Dim _fileName As String = "集計名登録"
    ''' <summary>
    ''' Fill applied to both sheet rows of entries whose display order is even, which gives
    ''' alternating bands down the page.
    ''' </summary>
    Dim VotesColor As AdvanceSoftware.VBReport7.xlColor = CType(1879048218, AdvanceSoftware.VBReport7.xlColor)

    ''' <summary>
    ''' Creates the report over the template file at xlsFilename and clears any document already in
    ''' the viewer, so each print run starts from an empty preview.
    ''' </summary>
    Public Sub New(ByVal xlsFilename As String, ByVal ParentForm As Form, ByVal viewerControl As PPLib.frmPreview)
        XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport
        XlsReport.FileName = xlsFilename
        '// クラス内部変数に代入
        _parentForm = ParentForm
        _viewerControl = viewerControl
        _viewerControl.ViewerControl1.Clear()
    End Sub

    ''' <summary>
    ''' Each header row opens a page titled with its group name and print title. Each following row
    ''' with Code &gt;= 0 becomes an entry showing its order, two names, facility count and facility
    ''' short names. Progress advances per entry, and a Cancel on frmProgress stops the run.
    ''' </summary>
    Public Sub XlsPrint(ByVal frmProgress As frmProgress)
        Dim i As Integer
        Dim LinePage As Integer = 0
        Dim SisetuKeiriCode() As SISETU_KEIRI_CODE
        Dim s As Integer
        Dim GroupData As String = ""
        Dim GroupName As String = "", GroupName_2 As String = ""
        Dim SaveGroupName As String = ""
        Dim TitleName As String = ""
        Dim GroupNo As Integer = 0
        Dim PrintGroup As Integer = 0
        Dim GroupCodeX As Integer
        Dim PrintPage As Integer
        Dim PrintCount As Integer = 0
        ' Each header row resets this to 0 before any entry is printed. It counts two lines per
        ' entry, and an entry at offset n occupies sheet rows n+7 and n+8.
        Dim PrintLineNo As Integer = 99
        ' True means the current section has no more entries to print. A header row sets it to
        ' False only when an entry row follows it.
        Dim nextRec As Boolean = True
        PrintPage = 0
        GroupCodeX = 0
        '  最大で２５６件まで処理する事ができる
        ReDim SisetuKeiriCode(256)
        Dim sql As New System.Text.StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  M_施設情報.Code,")
        sql.AppendLine("  M_施設情報.経理区分Code,")
        sql.AppendLine("  M_施設情報.短縮名,")
        sql.AppendLine("  M_施設情報.区分短縮名")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_施設情報")

        Dim rsKeiri As New ADODB.Recordset
        ' A client cursor lets Filter be applied again for every facility below without new
        ' queries. The Optimize property then builds local indexes on the two fields that filter
        ' uses.
        rsKeiri.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        rsKeiri.Open(sql.ToString(), DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        '// インデックスを設定
        rsKeiri.Fields("Code").Properties("Optimize").Value = True
        rsKeiri.Fields("経理区分Code").Properties("Optimize").Value = True

        sql = New System.Text.StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  COUNT(Code) AS レコード数")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_グループ")

        Dim rs2 As New ADODB.Recordset
        ' Only the row count is read here, to size the progress bar, and a non-numeric count falls
        ' back to a maximum of 100. The count includes header rows, although only entry rows
        ' advance the bar.
        rs2.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            If rs2.EOF = False Then
                frmProgress.ProgressBar1.Minimum = 0
                If IsNumeric(rs2.Fields("レコード数").Value) Then
                    frmProgress.ProgressBar1.Maximum = rs2.Fields("レコード数").Value
                Else
                    frmProgress.ProgressBar1.Maximum = 100
                End If
            End If
        Finally
            rs2.Close()
        End Try

        sql = New System.Text.StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  Code,")
        sql.AppendLine("  種別,")
        sql.AppendLine("  グループ名,")
        sql.AppendLine("  グループデータ,")
        sql.AppendLine("  表示順番,")
        sql.AppendLine("  グループ名_2,")
        sql.AppendLine("  印刷タイトル")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_グループ")
        sql.AppendLine("ORDER BY")
        sql.AppendLine("  種別,")
        sql.AppendLine("  表示順番")

        '// グループマスターから データを取得
        Dim rs As New ADODB.Recordset
        rs.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            ' With no rows, no report is started and the viewer is never shown. The recordsets are
            ' still closed in Finally.
            If rs.EOF = False Then
                'エクセル開始
                XlsReport.Report.Start()
                XlsReport.Report.File()
                '印刷開始
                Do Until rs.EOF
                    ' A header row closes the previous page, if there is one, and starts a new
                    ' page, so every section begins at the top of a page.
                    If If(IsDBNull(rs.Fields("表示順番").Value), 0, rs.Fields("表示順番").Value) = 0 Then
                        '次のグループに変わったか
                        GroupName = If(IsDBNull(rs.Fields("グループ名").Value), "", rs.Fields("グループ名").Value)
                        TitleName = If(IsDBNull(rs.Fields("印刷タイトル").Value), "", rs.Fields("印刷タイトル").Value)
                        ' The value -1 makes the first entry's Code differ from it, so that
                        ' entry's titles and count are written even when its Code is 0.
                        GroupCodeX = -1

                        '次のレコードが存在するか
                        nextRec = False
                        ' The header row is consumed here, which leaves the recordset on the first
                        ' entry row; the inner loop reads that row without moving first.
                        rs.MoveNext()
                        If rs.EOF Then
                            nextRec = True
                        Else
                            ' With no following row, a following Code below 0, or a following
                            ' header row, the header has no detail rows and nextRec stays True, so
                            ' only the heading page is produced.
                            If (If(IsDBNull(rs.Fields("Code").Value), 0, rs.Fields("Code").Value) < 0) OrElse If(IsDBNull(rs.Fields("表示順番").Value), 0, rs.Fields("表示順番").Value) = 0 Then
                                nextRec = True
                            End If
                        End If

                        PrintLineNo = 0
                        PrintPage = PrintPage + 1
                        ' No page is open yet before the first one, so Page.End is skipped only
                        ' then. Every later page closes the one before it.
                        If PrintPage > 1 Then
                            XlsReport.Page.End()
                        End If
                        NextPage(PrintPage, GroupName, TitleName)

                    End If
                    ' Handles one section. Each pass prints the current row at PrintLineNo, moves
                    ' down two lines, and stops when the next row has a Code below 1 or the data
                    ' ends.
                    Do Until nextRec
                        ' A null Code counts as 0 here and is printed as an entry. A negative Code
                        ' skips the printing block, and the check below then ends the section
                        ' because that Code is below 1.
                        If If(IsDBNull(rs.Fields("Code").Value), 0, rs.Fields("Code").Value) >= 0 Then
                            ' Overflow check. After the 33rd entry at offset 64, PrintLineNo is
                            ' 66, which is above 65, so a new page with the same section heading
                            ' is started before this entry is printed.
                            If PrintLineNo > (_maxLines - 1) Then
                                PrintLineNo = 0
                                PrintPage = PrintPage + 1
                                If PrintPage > 1 Then
                                    XlsReport.Page.End()
                                End If
                                NextPage(PrintPage, GroupName, TitleName)
                            End If
                            ' A row whose Code equals the previous entry's skips this block. Its
                            ' facilities are then printed from the GroupData, the array and the
                            ' saved titles of that earlier row.
                            If GroupCodeX <> rs.Fields("Code").Value Then
                                XlsReport.Cell("**No", 0, PrintLineNo).Value = If(IsDBNull(rs.Fields("表示順番").Value), 0, rs.Fields("表示順番").Value) & " "
                                XlsReport.Cell("**項目タイトル1", 0, PrintLineNo).Value = If(IsDBNull(rs.Fields("グループ名").Value), "", rs.Fields("グループ名").Value)
                                XlsReport.Cell("**項目タイトル2", 0, PrintLineNo).Value = If(IsDBNull(rs.Fields("グループ名_2").Value), "", rs.Fields("グループ名_2").Value)

                                GroupCodeX = If(IsDBNull(rs.Fields("Code").Value), 0, rs.Fields("Code").Value)
                                GroupData = If(IsDBNull(rs.Fields("グループデータ").Value), "", rs.Fields("グループデータ").Value)
                                ' The array filled by this call drives both the count in **合計 and
                                ' the facility loop below. Its Length after the call is taken as
                                ' the number of facilities.
                                getSisetuInformation(GroupData, SisetuKeiriCode, True)
                                ' Blank group data prints (0), whatever the array holds.
                                If Trim(GroupData) = "" Then
                                    XlsReport.Cell("**合計", 0, PrintLineNo).Value = "(0)"
                                Else
                                    XlsReport.Cell("**合計", 0, PrintLineNo).Value = "(" & SisetuKeiriCode.Length & ")"
                                End If

                                ' Underlines columns O to BR of the entry's second row. The
                                ' underline is skipped for an entry at offset 64, the last line
                                ' pair on a page.
                                If PrintLineNo < (_maxLines - 2) Then
                                    XlsReport.Cell("O" & CStr(PrintLineNo + 8) & ":" & "BR" & CStr(PrintLineNo + 8)).Attr.LineBottom(CType(117440512, AdvanceSoftware.VBReport7.BorderStyle), CType(1879048192, AdvanceSoftware.VBReport7.xlColor))
                                End If
                                '// 表示用情報退避
                                PrintGroup = If(IsDBNull(rs.Fields("表示順番").Value), 0, rs.Fields("表示順番").Value)
                                SaveGroupName = If(IsDBNull(rs.Fields("グループ名").Value), "", rs.Fields("グループ名").Value)
                                GroupName_2 = If(IsDBNull(rs.Fields("グループ名_2").Value), "", rs.Fields("グループ名_2").Value)
                                GroupNo = SisetuKeiriCode.Length
                                ' An even display order, such as 2 or 4, shades sheet rows
                                ' PrintLineNo+7 and +8 across A:BR. Odd orders stay unshaded.
                                PrintCount = PrintGroup Mod 2
                                If PrintCount = 0 Then
                                    With XlsReport.Cell(("A" & (PrintLineNo + 7)) + (":" & "BR" & (PrintLineNo + 7)))
                                        .Attr.BackColor = VotesColor
                                    End With
                                    With XlsReport.Cell(("A" & (PrintLineNo + 8)) + (":" & "BR" & (PrintLineNo + 8)))
                                        .Attr.BackColor = VotesColor
                                    End With
                                End If

                            End If

                            ' Blank group data leaves every facility slot empty.
                            If Trim(GroupData) = "" Then
                            Else
                                ' This exact value prints a fixed label in the first slot instead
                                ' of looking up facilities.
                                If GroupData = "000000" Then
                                    XlsReport.Cell("**短縮名1", 0, PrintLineNo).Value = "集計の合計"
                                Else
                                    'グループ数を表示
                                    s = 1
                                    LinePage = 0
                                    ' Each facility fills slot s on the current line. s runs from
                                    ' 1 to _maxCols and resets to 1 after each wrap.
                                    For i = 0 To SisetuKeiriCode.Length - 1
                                        ' The filter keeps only the M_施設情報 row that matches both
                                        ' codes, and EOF afterwards means there is no match. In
                                        ' that case the codes are printed zero-padded with データなし;
                                        ' for example, codes 5 and 3 give "05 データなし" and "03
                                        ' データなし".
                                        rsKeiri.Filter = "Code = " & SisetuKeiriCode(i).SisetuCode & " AND 経理区分Code = " & SisetuKeiriCode(i).keiriCode

                                        If (rsKeiri.EOF = False) Then
                                            XlsReport.Cell("**短縮名" & s, 0, PrintLineNo).Value = If(IsDBNull(rsKeiri.Fields("短縮名").Value), "", rsKeiri.Fields("短縮名").Value)
                                            XlsReport.Cell("**サービス区分名" & s, 0, PrintLineNo).Value = If(IsDBNull(rsKeiri.Fields("区分短縮名").Value), "", rsKeiri.Fields("区分短縮名").Value)
                                        Else
                                            XlsReport.Cell("**短縮名" & s, 0, PrintLineNo).Value = SisetuKeiriCode(i).SisetuCode.ToString("D2") & " データなし"
                                            XlsReport.Cell("**サービス区分名" & s, 0, PrintLineNo).Value = SisetuKeiriCode(i).keiriCode.ToString("D2") & " データなし"
                                        End If

                                        s = s + 1
                                        ' Wrapping happens only for groups with more than _maxCols
                                        ' facilities. With exactly 7, s reaches 8 after the last
                                        ' one, and the loop ends without writing anything further.
                                        If s > _maxCols And SisetuKeiriCode.Length > _maxCols Then
                                            ' An offset of 64 or more leaves no room for another
                                            ' line pair on this page. The page is therefore
                                            ' closed, and the entry's order, titles and count are
                                            ' repeated at offset 0 of a new page before the
                                            ' remaining facilities fill that line.
                                            If PrintLineNo >= (_maxLines - 2) Then
                                                '// ページ改行する
                                                PrintLineNo = 0
                                                PrintPage = PrintPage + 1
                                                ' This break calls Page.End unconditionally, because
                                                ' a page is always open at this point.
                                                XlsReport.Page.End()
                                                NextPage(PrintPage, GroupName, TitleName)
                                                XlsReport.Cell("**No", 0, PrintLineNo).Value = CStr(PrintGroup) & " "
                                                XlsReport.Cell("**項目タイトル1", 0, PrintLineNo).Value = SaveGroupName
                                                XlsReport.Cell("**項目タイトル2", 0, PrintLineNo).Value = GroupName_2
                                                XlsReport.Cell("**合計", 0, PrintLineNo).Value = "(" & CStr(GroupNo) & ")"
                                                PrintCount = PrintGroup Mod 2

                                                If PrintCount = 0 Then
                                                    With XlsReport.Cell(("A" & (PrintLineNo + 7)) + (":" & "BR" & (PrintLineNo + 7)))
                                                        .Attr.BackColor = VotesColor
                                                    End With
                                                    With XlsReport.Cell(("A" & (PrintLineNo + 8)) + (":" & "BR" & (PrintLineNo + 8)))
                                                        .Attr.BackColor = VotesColor
                                                    End With
                                                End If
                                            Else
                                                '改ページしないで次の欄を処理
                                                LinePage = LinePage + 1
                                                ' Uses floating division. With 10 facilities,
                                                ' LinePage is 1 after the 7th, and 1 < 10/7 ≈ 1.43,
                                                ' so the 8th to 10th go on the next line pair. With
                                                ' 14, the second wrap gives 2 < 2, which is false,
                                                ' so no line is added and the usual two-line step
                                                ' after the row takes over.
                                                If LinePage < (SisetuKeiriCode.Length / _maxCols) Then
                                                    PrintLineNo = PrintLineNo + 2
                                                End If
                                                PrintCount = PrintGroup Mod 2
                                                ' The continuation line gets the same band as the
                                                ' entry's first line, so all lines of one entry
                                                ' share a fill.
                                                If PrintCount = 0 Then
                                                    With XlsReport.Cell(("A" & (PrintLineNo + 7)) + (":" & "BR" & (PrintLineNo + 7)))
                                                        .Attr.BackColor = VotesColor
                                                    End With
                                                    With XlsReport.Cell(("A" & (PrintLineNo + 8)) + (":" & "BR" & (PrintLineNo + 8)))
                                                        .Attr.BackColor = VotesColor
                                                    End With
                                                End If
                                            End If
                                            ' Underlines the continuation line's second row, under
                                            ' the same offset limit as the entry's first line.
                                            If PrintLineNo < (_maxLines - 2) Then
                                                XlsReport.Cell("O" & CStr(PrintLineNo + 8) & ":" & "BR" & CStr(PrintLineNo + 8)).Attr.LineBottom(CType(117440512, AdvanceSoftware.VBReport7.BorderStyle), CType(1879048192, AdvanceSoftware.VBReport7.xlColor))
                                            End If
                                            ' The next facility starts again in the first slot of
                                            ' the new line.
                                            s = 1
                                        End If
                                    Next

                                End If

                            End If
                            ' Only entry rows move the recordset here; header rows were already
                            ' moved past above.
                            rs.MoveNext()
                            ' The cap keeps Value within Maximum when more rows are processed than
                            ' were counted.
                            If frmProgress.ProgressBar1.Value < frmProgress.ProgressBar1.Maximum Then
                                frmProgress.ProgressBar1.Value += 1
                            End If
                            ' Lets the progress form repaint and register a Cancel click while
                            ' this loop is running.
                            Application.DoEvents()
                            If frmProgress.Cancel Then
                                ' On cancel, the report and the preview form are disposed and
                                ' nothing is shown. The Finally block still closes both
                                ' recordsets.
                                XlsReport.Dispose()
                                DirectCast(_viewerControl, IDisposable).Dispose()
                                Return
                            End If
                        End If
                        ' Runs on every pass, including passes for skipped negative-Code rows, and
                        ' moves to the next line pair.
                        PrintLineNo = PrintLineNo + 2

                        If PrintLineNo < (_maxLines - 1) Then
                            ' Using the new PrintLineNo, row PrintLineNo+6 is the second sheet row
                            ' of the entry just printed. For example, an entry at offset 0 ends at
                            ' row 8, and this border goes under row 8 across A:BR.
                            XlsReport.Cell("A" & CStr(PrintLineNo + 6) & ":" & "BR" & CStr(PrintLineNo + 6)).Attr.LineBottom(CType(117440512, AdvanceSoftware.VBReport7.BorderStyle), CType(1879048192, AdvanceSoftware.VBReport7.xlColor))
                        End If

                        If rs.EOF = False Then
                            ' A following Code of 0, null or negative closes the section. The
                            ' section's last entry is then bordered again, with the style used
                            ' only for section ends.
                            If (If(IsDBNull(rs.Fields("Code").Value), 0, rs.Fields("Code").Value) < 1) Then
                                nextRec = True
                                If PrintLineNo < (_maxLines - 1) Then
                                    XlsReport.Cell("A" & CStr(PrintLineNo + 6) & ":" & "BR" & CStr(PrintLineNo + 6)).Attr.LineBottom(CType(16777216, AdvanceSoftware.VBReport7.BorderStyle), CType(1879048192, AdvanceSoftware.VBReport7.xlColor))
                                End If
                            End If
                        Else
                            ' Reaching the end of the data also ends the section.
                            nextRec = True
                        End If
                    Loop
                Loop
                ' After the last section, the final entry gets the section-end border, unless it
                ' sits at the bottom of a page.
                If PrintLineNo < (_maxLines - 1) Then
                    XlsReport.Cell("A" & CStr(PrintLineNo + 6) & ":" & "BR" & CStr(PrintLineNo + 6)).Attr.LineBottom(CType(16777216, AdvanceSoftware.VBReport7.BorderStyle), CType(1879048192, AdvanceSoftware.VBReport7.xlColor))
                End If
                ' Closes the last open page and the report before the finished document and its
                ' page count are handed to the viewer.
                XlsReport.Page.End()
                XlsReport.Report.End()

                _viewerControl.DocumentTitle = "集計名登録"
                _viewerControl.EnableSave = True
                _viewerControl.TotalPage = XlsReport.Page.TotalCount
                _viewerControl.ViewerControl1.Document = XlsReport.Document
                ' Shows the preview as an MDI child of the form given to the constructor.
                MDIFormMain.MDIChildShow(_viewerControl, _parentForm)
            End If
        Finally
            ' Both recordsets are closed here whether the run finishes, fails or is cancelled.
            rsKeiri.Close()
            rs.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Begins a page and fills its heading cells with the section name, its print title and the
    ''' current date, formatted as four-digit year, month and day separated by dots.
    ''' </summary>
    Private Sub NextPage(ByVal PageNo As Integer, ByVal GroupName As String, ByVal TilteName As String)
        XlsReport.Page.Start(_fileName, "1")
        XlsReport.Cell("**集計名").Value = "集 計 名： " & GroupName
        XlsReport.Cell("**印刷タイトル").Value = "印刷ﾀｲﾄﾙ： " & TilteName
        XlsReport.Cell("**印刷日").Value = Now.ToString("yyyy.MM.dd")
    End Sub

    ''' <summary>
    ''' Same page layout, pagination, wrapping and cancel handling as XlsPrint, but run over K_開示拠点.
    ''' That table supplies no print title, so NextPageKaiji heads each page with the site name
    ''' only. The viewer title is still set to 集計名登録.
    ''' </summary>
    Public Sub XlsKaijiPrint(ByVal frmProgress As frmProgress)
        Dim i As Integer
        Dim LinePage As Integer = 0
        Dim SisetuKeiriCode() As SISETU_KEIRI_CODE
        Dim s As Integer
        Dim GroupData As String = ""
        Dim GroupName As String = "", GroupName_2 As String = ""
        Dim SaveGroupName As String = ""
        Dim GroupNo As Integer = 0
        Dim PrintGroup As Integer = 0
        Dim GroupCodeX As Integer
        Dim PrintPage As Integer
        Dim PrintCount As Integer = 0
        Dim PrintLineNo As Integer = 99
        Dim nextRec As Boolean = True
        PrintPage = 0
        GroupCodeX = 0
        '  最大で２５６件まで処理する事ができる
        ReDim SisetuKeiriCode(256)

        Dim sql As New System.Text.StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  M_施設情報.Code,")
        sql.AppendLine("  M_施設情報.経理区分Code,")
        sql.AppendLine("  M_施設情報.短縮名,")
        sql.AppendLine("  M_施設情報.区分短縮名")
        sql.AppendLine("FROM")
        sql.AppendLine("  M_施設情報")

        Dim rsKeiri As New ADODB.Recordset
        rsKeiri.CursorLocation = ADODB.CursorLocationEnum.adUseClient
        ' As in XlsPrint, a client cursor with indexes on both filter fields lets each facility
        ' lookup below be a local Filter rather than a query.
        rsKeiri.Open(sql.ToString(), DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        '// インデックスを設定
        rsKeiri.Fields("Code").Properties("Optimize").Value = True
        rsKeiri.Fields("経理区分Code").Properties("Optimize").Value = True

        sql = New System.Text.StringBuilder
        sql.AppendLine("SELECT")
        ' The maximum comes from K_開示拠点, the rows read below. The cap at the increment keeps
        ' Value in range.
        sql.AppendLine("  COUNT(Code) AS レコード数")
        sql.AppendLine("FROM")
        sql.AppendLine("  K_開示拠点")

        Dim rs2 As New ADODB.Recordset
        ' A non-numeric count falls back to a maximum of 100.
        rs2.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            If rs2.EOF = False Then
                frmProgress.ProgressBar1.Minimum = 0
                If IsNumeric(rs2.Fields("レコード数").Value) Then
                    frmProgress.ProgressBar1.Maximum = rs2.Fields("レコード数").Value
                Else
                    frmProgress.ProgressBar1.Maximum = 100
                End If
            End If
        Finally
            rs2.Close()
        End Try

        sql = New System.Text.StringBuilder
        sql.AppendLine("SELECT")
        sql.AppendLine("  Code,")
        sql.AppendLine("  種別,")
        sql.AppendLine("  グループ名,")
        sql.AppendLine("  グループデータ,")
        sql.AppendLine("  表示順番,")
        sql.AppendLine("  グループ名_2")
        sql.AppendLine("FROM")
        sql.AppendLine("  K_開示拠点")
        sql.AppendLine("ORDER BY")
        sql.AppendLine("  種別,")
        sql.AppendLine("  表示順番")

        '// グループマスターから データを取得
        Dim rs As New ADODB.Recordset
        rs.Open(sql.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            ' With no rows, no report is started and the viewer is not shown.
            If rs.EOF = False Then
                'エクセル開始
                XlsReport.Report.Start()
                XlsReport.Report.File()
                '印刷開始
                Do Until rs.EOF
                    ' A row whose 表示順番 is 0 or null is a section header. Only its group name is
                    ' kept, because this table has no title column.
                    If If(IsDBNull(rs.Fields("表示順番").Value), 0, rs.Fields("表示順番").Value) = 0 Then
                        '次のグループに変わったか
                        GroupName = If(IsDBNull(rs.Fields("グループ名").Value), "", rs.Fields("グループ名").Value)
                        ' The value -1 ensures the first entry's titles and count are always
                        ' written.
                        GroupCodeX = -1

                        '次のレコードが存在するか
                        nextRec = False
                        ' Steps past the header so that the inner loop starts on the first entry
                        ' row. A following negative Code, a following header or the end of data
                        ' leaves the section empty apart from its heading page.
                        rs.MoveNext()
                        If rs.EOF Then
                            nextRec = True
                        Else
                            If (If(IsDBNull(rs.Fields("Code").Value), 0, rs.Fields("Code").Value) < 0) OrElse If(IsDBNull(rs.Fields("表示順番").Value), 0, rs.Fields("表示順番").Value) = 0 Then
                                nextRec = True
                            End If
                        End If

                        PrintLineNo = 0
                        PrintPage = PrintPage + 1
                        ' Closes the previous page only once one exists.
                        If PrintPage > 1 Then
                            XlsReport.Page.End()
                        End If
                        NextPageKaiji(PrintPage, GroupName)

                    End If
                    ' Prints entries two lines apart until the next row has a Code below 1 or the
                    ' data ends.
                    Do Until nextRec
                        If If(IsDBNull(rs.Fields("Code").Value), 0, rs.Fields("Code").Value) >= 0 Then
                            ' Once the offset passes 65, the entry moves to a new page that
                            ' carries the same site heading.
                            If PrintLineNo > (_maxLines - 1) Then
                                PrintLineNo = 0
                                PrintPage = PrintPage + 1
                                If PrintPage > 1 Then
                                    XlsReport.Page.End()
                                End If
                                NextPageKaiji(PrintPage, GroupName)
                            End If
                            ' Consecutive rows with the same Code reuse the earlier row's
                            ' GroupData and facility list, and only the facility names are printed
                            ' again.
                            If GroupCodeX <> rs.Fields("Code").Value Then
                                XlsReport.Cell("**No", 0, PrintLineNo).Value = If(IsDBNull(rs.Fields("表示順番").Value), 0, rs.Fields("表示順番").Value) & " "
                                XlsReport.Cell("**項目タイトル1", 0, PrintLineNo).Value = If(IsDBNull(rs.Fields("グループ名").Value), "", rs.Fields("グループ名").Value)
                                XlsReport.Cell("**項目タイトル2", 0, PrintLineNo).Value = If(IsDBNull(rs.Fields("グループ名_2").Value), "", rs.Fields("グループ名_2").Value)

                                GroupCodeX = If(IsDBNull(rs.Fields("Code").Value), 0, rs.Fields("Code").Value)
                                GroupData = If(IsDBNull(rs.Fields("グループデータ").Value), "", rs.Fields("グループデータ").Value)
                                ' The array's Length after this call gives both the printed count
                                ' and the number of facility lookups.
                                getSisetuInformation(GroupData, SisetuKeiriCode, True)
                                If Trim(GroupData) = "" Then
                                    XlsReport.Cell("**合計", 0, PrintLineNo).Value = "(0)"
                                Else
                                    XlsReport.Cell("**合計", 0, PrintLineNo).Value = "(" & SisetuKeiriCode.Length & ")"
                                End If

                                ' No underline is drawn for an entry at the last line pair of a
                                ' page.
                                If PrintLineNo < (_maxLines - 2) Then
                                    XlsReport.Cell("O" & CStr(PrintLineNo + 8) & ":" & "BR" & CStr(PrintLineNo + 8)).Attr.LineBottom(CType(117440512, AdvanceSoftware.VBReport7.BorderStyle), CType(1879048192, AdvanceSoftware.VBReport7.xlColor))
                                End If
                                '// 表示用情報退避
                                PrintGroup = If(IsDBNull(rs.Fields("表示順番").Value), 0, rs.Fields("表示順番").Value)
                                SaveGroupName = If(IsDBNull(rs.Fields("グループ名").Value), "", rs.Fields("グループ名").Value)
                                GroupName_2 = If(IsDBNull(rs.Fields("グループ名_2").Value), "", rs.Fields("グループ名_2").Value)
                                GroupNo = SisetuKeiriCode.Length
                                ' An even display order shades both sheet rows of the entry.
                                PrintCount = PrintGroup Mod 2
                                If PrintCount = 0 Then
                                    With XlsReport.Cell(("A" & (PrintLineNo + 7)) + (":" & "BR" & (PrintLineNo + 7)))
                                        .Attr.BackColor = VotesColor
                                    End With
                                    With XlsReport.Cell(("A" & (PrintLineNo + 8)) + (":" & "BR" & (PrintLineNo + 8)))
                                        .Attr.BackColor = VotesColor
                                    End With
                                End If

                            End If

                            If Trim(GroupData) = "" Then
                            Else
                                ' This value prints a fixed label rather than facility names.
                                If GroupData = "000000" Then
                                    XlsReport.Cell("**短縮名1", 0, PrintLineNo).Value = "集計の合計"
                                Else
                                    'グループ数を表示
                                    s = 1
                                    LinePage = 0
                                    For i = 0 To SisetuKeiriCode.Length - 1
                                        ' A filter that finds no matching row prints both codes
                                        ' zero-padded with データなし.
                                        rsKeiri.Filter = "Code = " & SisetuKeiriCode(i).SisetuCode & " AND 経理区分Code = " & SisetuKeiriCode(i).keiriCode

                                        If (rsKeiri.EOF = False) Then
                                            XlsReport.Cell("**短縮名" & s, 0, PrintLineNo).Value = If(IsDBNull(rsKeiri.Fields("短縮名").Value), "", rsKeiri.Fields("短縮名").Value)
                                            XlsReport.Cell("**サービス区分名" & s, 0, PrintLineNo).Value = If(IsDBNull(rsKeiri.Fields("区分短縮名").Value), "", rsKeiri.Fields("区分短縮名").Value)
                                        Else
                                            XlsReport.Cell("**短縮名" & s, 0, PrintLineNo).Value = SisetuKeiriCode(i).SisetuCode.ToString("D2") & " データなし"
                                            XlsReport.Cell("**サービス区分名" & s, 0, PrintLineNo).Value = SisetuKeiriCode(i).keiriCode.ToString("D2") & " データなし"
                                        End If

                                        s = s + 1
                                        ' The line wraps after seven facilities, but only when the
                                        ' group has more than seven.
                                        If s > _maxCols And SisetuKeiriCode.Length > _maxCols Then
                                            ' Offsets of 64 or more force a new page, with the
                                            ' entry's identifying cells repeated at offset 0.
                                            If PrintLineNo >= (_maxLines - 2) Then
                                                '// ページ改行する
                                                PrintLineNo = 0
                                                PrintPage = PrintPage + 1
                                                XlsReport.Page.End()
                                                NextPageKaiji(PrintPage, GroupName)
                                                XlsReport.Cell("**No", 0, PrintLineNo).Value = CStr(PrintGroup) & " "
                                                XlsReport.Cell("**項目タイトル1", 0, PrintLineNo).Value = SaveGroupName
                                                XlsReport.Cell("**項目タイトル2", 0, PrintLineNo).Value = GroupName_2
                                                XlsReport.Cell("**合計", 0, PrintLineNo).Value = "(" & CStr(GroupNo) & ")"
                                                PrintCount = PrintGroup Mod 2

                                                If PrintCount = 0 Then
                                                    With XlsReport.Cell(("A" & (PrintLineNo + 7)) + (":" & "BR" & (PrintLineNo + 7)))
                                                        .Attr.BackColor = VotesColor
                                                    End With
                                                    With XlsReport.Cell(("A" & (PrintLineNo + 8)) + (":" & "BR" & (PrintLineNo + 8)))
                                                        .Attr.BackColor = VotesColor
                                                    End With
                                                End If
                                            Else
                                                '改ページしないで次の欄を処理
                                                LinePage = LinePage + 1
                                                ' Moves down a line pair only while further
                                                ' facilities remain. For example, with 9 facilities,
                                                ' 1 < 9/7 ≈ 1.29 after the 7th, so the 8th and 9th
                                                ' go on the next pair.
                                                If LinePage < (SisetuKeiriCode.Length / _maxCols) Then
                                                    PrintLineNo = PrintLineNo + 2
                                                End If
                                                PrintCount = PrintGroup Mod 2
                                                If PrintCount = 0 Then
                                                    With XlsReport.Cell(("A" & (PrintLineNo + 7)) + (":" & "BR" & (PrintLineNo + 7)))
                                                        .Attr.BackColor = VotesColor
                                                    End With
                                                    With XlsReport.Cell(("A" & (PrintLineNo + 8)) + (":" & "BR" & (PrintLineNo + 8)))
                                                        .Attr.BackColor = VotesColor
                                                    End With
                                                End If
                                            End If
                                            ' Underlines the continuation line within the page
                                            ' limit.
                                            If PrintLineNo < (_maxLines - 2) Then
                                                XlsReport.Cell("O" & CStr(PrintLineNo + 8) & ":" & "BR" & CStr(PrintLineNo + 8)).Attr.LineBottom(CType(117440512, AdvanceSoftware.VBReport7.BorderStyle), CType(1879048192, AdvanceSoftware.VBReport7.xlColor))
                                            End If
                                            s = 1
                                        End If
                                    Next
                                End If
                            End If
                            rs.MoveNext()
                            ' The increment is capped so that Value never exceeds Maximum.
                            If frmProgress.ProgressBar1.Value < frmProgress.ProgressBar1.Maximum Then
                                frmProgress.ProgressBar1.Value += 1
                            End If
                            Application.DoEvents()
                            ' On cancel, the report and viewer are disposed; the recordsets are
                            ' closed by Finally.
                            If frmProgress.Cancel Then
                                XlsReport.Dispose()
                                DirectCast(_viewerControl, IDisposable).Dispose()
                                Return
                            End If
                        End If
                        ' Every pass moves to the next line pair.
                        PrintLineNo = PrintLineNo + 2

                        If PrintLineNo < (_maxLines - 1) Then
                            ' Draws the ordinary border under the second row of the entry just
                            ' printed.
                            XlsReport.Cell("A" & CStr(PrintLineNo + 6) & ":" & "BR" & CStr(PrintLineNo + 6)).Attr.LineBottom(CType(117440512, AdvanceSoftware.VBReport7.BorderStyle), CType(1879048192, AdvanceSoftware.VBReport7.xlColor))
                        End If

                        If rs.EOF = False Then
                            ' A Code below 1 ends the section with the section-end border under
                            ' its last entry.
                            If (If(IsDBNull(rs.Fields("Code").Value), 0, rs.Fields("Code").Value) < 1) Then
                                nextRec = True
                                If PrintLineNo < (_maxLines - 1) Then
                                    XlsReport.Cell("A" & CStr(PrintLineNo + 6) & ":" & "BR" & CStr(PrintLineNo + 6)).Attr.LineBottom(CType(16777216, AdvanceSoftware.VBReport7.BorderStyle), CType(1879048192, AdvanceSoftware.VBReport7.xlColor))
                                End If
                            End If
                        Else
                            nextRec = True
                        End If
                    Loop
                Loop
                ' Closes the final section's border unless the last entry is at the bottom of a
                ' page.
                If PrintLineNo < (_maxLines - 1) Then
                    XlsReport.Cell("A" & CStr(PrintLineNo + 6) & ":" & "BR" & CStr(PrintLineNo + 6)).Attr.LineBottom(CType(16777216, AdvanceSoftware.VBReport7.BorderStyle), CType(1879048192, AdvanceSoftware.VBReport7.xlColor))
                End If
                XlsReport.Page.End()
                ' Closes the report; the viewer then receives the document and its page count.
                XlsReport.Report.End()

                _viewerControl.DocumentTitle = "集計名登録"
                _viewerControl.EnableSave = True
                _viewerControl.TotalPage = XlsReport.Page.TotalCount
                _viewerControl.ViewerControl1.Document = XlsReport.Document
                MDIFormMain.MDIChildShow(_viewerControl, _parentForm)
            End If
        Finally
            ' Both recordsets are closed here, including after a cancel or an error.
            rsKeiri.Close()
            rs.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Starts a page with the same value as NextPage, then writes the site name and the current
    ''' date. It has no print-title cell.
    ''' </summary>
    Private Sub NextPageKaiji(ByVal PageNo As Integer, ByVal GroupName As String)
        XlsReport.Page.Start(_fileName, "1")
        XlsReport.Cell("**集計名").Value = "拠点名： " & GroupName
        XlsReport.Cell("**印刷日").Value = Now.ToString("yyyy.MM.dd")
    End Sub

End Class
