''' <summary>
''' Builds a two-column balance-sheet report in a VB-Report Excel template, then shows it in a
''' preview form or saves it. XlsPrint drives the work: it opens the report and first page, splits
''' the shared KamokuJouhouArray into asset rows (codes below 90000) and liability rows (90000 and
''' up), raises Type for assets after code 50000, and adds a net-assets heading after code 110000.
''' It then walks both lists side by side, one sheet row per index, starting a new page every
''' MaxLines rows, and writes the two total rows last. The constructor must run first, since it
''' creates the shared ModuleApplication.XlsReport that every method writes to.
''' </summary>
Public Class TaisyakuKessan

    Private DocumentTitle As String = "貸借対照表（第３号の４様式）"
    Private SheetName As String = "貸借対照表"
    Private _parentForm As Form

    ''' <summary>
    ''' Selects the layout. True starts pages through NextPageRepeat and merges cells only for the
    ''' net-assets heading. False starts pages with NextPage, ends each page explicitly and merges
    ''' the column ranges of every row.
    ''' </summary>
    Private NewPrint As Boolean = True
    ''' <summary>
    ''' Body rows per page. When the row counter in XlsPrint reaches this value a new page starts,
    ''' so with 52 the indices 0 to 51 fill page one and index 52 opens page two.
    ''' </summary>
    Private _maxLines As Integer = 52

    ''' <summary>
    ''' Replaces the shared ModuleApplication.XlsReport with a new report bound to the given
    ''' template file, and clears the viewer so XlsPrint can load a fresh document into it.
    ''' </summary>
    Public Sub New(ByVal xlsFilename As String, ByVal ParentForm As Form, ByVal viewerControl As PPLib.frmPreview)
        ModuleApplication.XlsReport = New AdvanceSoftware.VBReport7.Xls.XlsReport()
        ModuleApplication.XlsReport.FileName = xlsFilename
        _parentForm = ParentForm
        _viewerControl = viewerControl
        _viewerControl.ViewerControl1.Clear()
    End Sub

    ''' <summary>
    ''' Lets callers change the page length before XlsPrint runs; the setter stores the value
    ''' without any range check.
    ''' </summary>
    Public Property MaxLines() As Integer
        Get
            Return _maxLines
        End Get
        Set(ByVal value As Integer)
            _maxLines = value
        End Set
    End Property

    ''' <summary>
    ''' Splits KamokuJouhouArray by code into asset rows (1 to 89999) and liability rows (90000 and
    ''' up), skips codes of 0 or less, and inserts Nothing as blank rows before codes 70000, 50000,
    ''' 110000 and 100000. It then pads one list so that the 50000 entry and the 100000 entry sit at
    ''' the same index, which puts those sections on the same printed row. Both lists are only
    ''' appended to or inserted into, so callers pass empty lists.
    ''' </summary>
    Private Sub DecompKamoku(ByRef Sisan As ArrayList, ByRef Fusai As ArrayList)
        ' Index of the 50000 entry in Sisan. It stays 0 if that code never appears, and the
        ' padding below then works from index 0.
        Dim shisanMoveLine As Integer = 0
        Dim fusaiMoveline As Integer = 0
        Dim a As Integer
        Dim kj As stKamokuJyouhou
        For a = 0 To KamokuJouhouArray.Count - 1
            kj = KamokuJouhouArray(a)
            If kj.Code < 90000 Then
                If kj.Code > 0 Then
                    ' A blank row goes in before the entry itself is added.
                    If kj.Code = 70000 Then 'PRG ADD 2017.04.11 退職給付引当金の時Nullを先に入れる
                        Sisan.Add(Nothing)
                    End If
                    Sisan.Add(kj)
                    If kj.Code = 50000 Then
                        ' The entry is added first and Nothing is then inserted at Count - 1, so
                        ' the blank lands before it and the entry stays last. Example: with 6
                        ' items, the add makes 7 and the insert at 6 makes 8, with the entry at
                        ' index 7, which becomes the move line.
                        Sisan.Insert(Sisan.Count - 1, Nothing)
                        shisanMoveLine = Sisan.Count - 1
                    End If
                End If
            Else
                If kj.Code > 0 Then
                    '負債科目
                    If kj.Code = 110000 Then 'PRG ADD 2017.04.11 負債の部の時Nullを先に入れる
                        Fusai.Add(Nothing)
                    End If
                    Fusai.Add(kj)
                    If kj.Code = 100000 Then
                        Fusai.Insert(Fusai.Count - 1, Nothing)
                        fusaiMoveline = Fusai.Count - 1
                    End If
                End If
            End If
        Next a
        '資産と負債の合計より下に印字する行を行き来出来るように、資産か負債の方にnullを追加する
        If fusaiMoveline < shisanMoveLine Then
            '負債の方にNULLを追加
            For a = 0 To (shisanMoveLine - fusaiMoveline - 1)
                ' Each insert at the 100000 entry's index pushes that entry down one place. With
                ' shisanMoveLine 8 and fusaiMoveline 5, the loop runs three times and the entry
                ' ends at index 8.
                Fusai.Insert(fusaiMoveline, Nothing)
            Next
        Else
            '資産の方にNULLを追加
            For a = 0 To (fusaiMoveline - shisanMoveLine - 1)
                ' Mirror case, padding the asset list at its 50000 entry. When both indices are
                ' equal the loop range is 0 to -1, so it runs no times.
                Sisan.Insert(shisanMoveLine, Nothing)
            Next
        End If

    End Sub

    ''' <summary>
    ''' True for the asset codes whose row gets a border above and below in XlsPrint.
    ''' </summary>
    Private Function SisanLine(ByVal KamokuCode As Integer) As Boolean
        SisanLine = False
        If KamokuCode = 10000 Then SisanLine = True
        If KamokuCode = 50000 Then SisanLine = True
        If KamokuCode = 60000 Then SisanLine = True
        If KamokuCode = 70000 Then SisanLine = True
    End Function

    ''' <summary>
    ''' Liability counterpart of SisanLine, used the same way for border rows on the right half.
    ''' </summary>
    Private Function FusaiLine(ByVal KamokuCode As Integer) As Boolean
        FusaiLine = False
        If KamokuCode = 90000 Then FusaiLine = True '流動負債
        If KamokuCode = 100000 Then FusaiLine = True '固定負債
        If KamokuCode = 110000 Then FusaiLine = True '負債の部
        If KamokuCode = 990100 Then FusaiLine = True
    End Function

    ''' <summary>
    ''' Adds one to Type for each asset entry with a code above 0 that follows the 50000 entry, up
    ''' to and including the 80000 entry. The 50000 entry itself is unchanged because the flag is
    ''' set only after its own check. Type is later passed to PrintKamokuName together with the
    ''' name. Example: for 50000, 51000 (Type 2) and 80000, entry 51000 becomes Type 3 and 80000
    ''' also goes up by one.
    ''' </summary>
    Private Sub KoteiShisanKaisou(ByVal SisanKamoku As ArrayList)
        Dim inKotei As Boolean = False
        Dim ks As stKamokuJyouhou
        Dim a As Integer
        For a = 0 To SisanKamoku.Count - 1
            ks = SisanKamoku(a)
            If inKotei AndAlso ks.Code > 0 Then
                ks.Type += 1
                ' Writing ks back stores the changed Type in the list.
                SisanKamoku(a) = ks
            End If

            If ks.Code = 50000 Then
                inKotei = True
            ElseIf inKotei AndAlso ks.Code = 80000 Then
                inKotei = False
            End If
        Next
    End Sub

    ''' <summary>
    ''' Inserts a net-assets heading with Type -2 directly after the first 110000 entry, or appends
    ''' it when that entry is last; with no 110000 entry the list is unchanged. The loop exits right
    ''' after the insert, so the bound fixed at its start is never checked against the grown list.
    ''' The new entry keeps its default Code, so XlsPrint recognises it by Type rather than by code.
    ''' </summary>
    Private Sub InsertKamokuJunShisanNoBu(ByRef FusaiKamoku As ArrayList)
        Dim kamoku As stKamokuJyouhou
        Dim a As Integer
        For a = 0 To FusaiKamoku.Count - 1
            kamoku = FusaiKamoku(a)
            If kamoku.Code = 110000 Then
                kamoku = New stKamokuJyouhou
                kamoku.Name = "純　　資　　産　　の　　部"
                kamoku.Type = -2
                If (a + 1) >= FusaiKamoku.Count Then
                    FusaiKamoku.Add(kamoku)
                    Exit For
                End If
                FusaiKamoku.Insert(a + 1, kamoku)
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Produces the whole report. DecompKamoku must run before KoteiShisanKaisou and
    ''' InsertKamokuJunShisanNoBu, because both act on the lists it fills. Each index i is one
    ''' printed row holding the i-th asset entry and the i-th liability entry, and cnt is that row's
    ''' position within the current page.
    ''' </summary>
    Public Sub XlsPrint()

        Dim CellBugAttr As New AdvanceSoftware.VBReport7.Xls.CellAttr(ModuleApplication.XlsReport)
        Dim nextpage As Integer = 1
        Dim cnt As Integer = 0
        Dim moveline As Integer = 0
        Dim flag As Integer = 0
        Dim shisan_In_Kamoku As New ArrayList()
        Dim fusai_In_Kamoku As New ArrayList()
        Dim ks As stKamokuJyouhou
        Dim kf As stKamokuJyouhou

        Dim ShisanOudanLine As Integer = 0
        Dim FusaiOudanLine As Integer = 0

        Dim i As Integer
        Dim MaxRow As Integer

        CellBugAttr.LineTop(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, AdvanceSoftware.VBReport7.xlColor))
        CellBugAttr.LineBottom(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, AdvanceSoftware.VBReport7.xlColor))

        ' The report and its first page must be opened before any cell is written.
        ModuleApplication.XlsReport.Report.Start()
        ModuleApplication.XlsReport.Report.File()

        If NewPrint = False Then
            Call Me.NextPage(nextpage)
        Else
            Call NextPageRepeat(nextpage)
        End If

        ' Runs before the split, which reads the shared KamokuJouhouArray.
        Call Public_GetKamokuKoteiCodeArry(False, -1)

        Call DecompKamoku(shisan_In_Kamoku, fusai_In_Kamoku)

        Call KoteiShisanKaisou(shisan_In_Kamoku) '←固定資産の開始終了ID追加

        Call InsertKamokuJunShisanNoBu(fusai_In_Kamoku) '純資産の部の追加

        moveline = 0

        ' Rows run to the length of the longer list; the shorter side stays blank on the extra
        ' rows.
        MaxRow = shisan_In_Kamoku.Count
        If MaxRow < fusai_In_Kamoku.Count Then MaxRow = fusai_In_Kamoku.Count

        For i = 0 To MaxRow - 1
            ' Cells are addressed by the page-relative row cnt, so when it reaches _maxLines it
            ' resets to 0 and a new page starts.
            If cnt > _maxLines - 1 Then
                If NewPrint = False Then
                    nextpage += 1
                    cnt = 0
                    ' In this layout the current page is closed before NextPage starts the next
                    ' one.
                    ModuleApplication.XlsReport.Page.End()
                    Call Me.NextPage(nextpage)
                Else
                    nextpage += 1
                    cnt = 0
                    Call NextPageRepeat(nextpage)
                End If
            End If

            If i < shisan_In_Kamoku.Count Then
                ' A Nothing entry leaves the left half of the row blank, but cnt still advances,
                ' so alignment padding takes up real rows.
                If shisan_In_Kamoku(i) IsNot Nothing Then
                    ks = shisan_In_Kamoku(i)
                    ' The 80000 entry is not printed in the body; its index is kept so the asset
                    ' total cells can be filled after the loop.
                    If ks.Code = 80000 Then
                        ShisanOudanLine = i
                    Else
                        If SisanLine(ks.Code) = True Then

                            ' Section rows listed in SisanLine get a border above and below across
                            ' all four asset cells.
                            ModuleApplication.XlsReport.Cell("**資産科目名", 0, cnt).Attr.LineTop(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, AdvanceSoftware.VBReport7.xlColor))
                            ModuleApplication.XlsReport.Cell("**資産当年度末", 0, cnt).Attr.LineTop(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, AdvanceSoftware.VBReport7.xlColor))
                            ModuleApplication.XlsReport.Cell("**資産前年度末", 0, cnt).Attr.LineTop(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, AdvanceSoftware.VBReport7.xlColor))
                            ModuleApplication.XlsReport.Cell("**資産増減", 0, cnt).Attr.LineTop(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, AdvanceSoftware.VBReport7.xlColor))
                            ModuleApplication.XlsReport.Cell("**資産科目名", 0, cnt).Attr.LineBottom(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, AdvanceSoftware.VBReport7.xlColor))
                            ModuleApplication.XlsReport.Cell("**資産当年度末", 0, cnt).Attr.LineBottom(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, AdvanceSoftware.VBReport7.xlColor))
                            ModuleApplication.XlsReport.Cell("**資産前年度末", 0, cnt).Attr.LineBottom(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, AdvanceSoftware.VBReport7.xlColor))
                            ModuleApplication.XlsReport.Cell("**資産増減", 0, cnt).Attr.LineBottom(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, AdvanceSoftware.VBReport7.xlColor))

                        End If

                        If NewPrint = False Then
                            Call MergeCells("B", "H", cnt) '資産科目
                            Call MergeCells("I", "M", cnt) '資産　当年度末残
                            Call MergeCells("N", "R", cnt) '資産　前年度末残
                            Call MergeCells("S", "W", cnt) '資産増減
                        End If

                        ' Each cell is found by its template name, with cnt passed as the row
                        ' argument.
                        ModuleApplication.XlsReport.Cell("**資産科目名", 0, cnt).Value = PrintKamokuName(shisan_In_Kamoku(i).Type, shisan_In_Kamoku(i).Name)
                        ModuleApplication.XlsReport.Cell("**資産当年度末", 0, cnt).Attr.Format = BaseInfo.repFormat
                        ModuleApplication.XlsReport.Cell("**資産前年度末", 0, cnt).Attr.Format = BaseInfo.repFormat
                        ModuleApplication.XlsReport.Cell("**資産増減", 0, cnt).Attr.Format = BaseInfo.repFormat
                        ks = shisan_In_Kamoku(i)
                        ' With repThousand set, each amount is divided by ThousandFigures and
                        ' stored as a Double, matching the unit label written when the page
                        ' started.
                        If BaseInfo.repThousand = True Then
                            ModuleApplication.XlsReport.Cell("**資産当年度末", 0, cnt).Value = CDbl(ks.ZanRuikei / ThousandFigures)
                            ModuleApplication.XlsReport.Cell("**資産前年度末", 0, cnt).Value = CDbl(ks.ZenZan / ThousandFigures)
                            ModuleApplication.XlsReport.Cell("**資産増減", 0, cnt).Value = CDbl(ks.Zougen / ThousandFigures)
                        Else
                            ModuleApplication.XlsReport.Cell("**資産当年度末", 0, cnt).Value = ks.ZanRuikei
                            ModuleApplication.XlsReport.Cell("**資産前年度末", 0, cnt).Value = ks.ZenZan
                            ModuleApplication.XlsReport.Cell("**資産増減", 0, cnt).Value = ks.Zougen
                        End If

                    End If
                End If
            End If

            If i < fusai_In_Kamoku.Count Then
                If fusai_In_Kamoku(i) IsNot Nothing Then
                    kf = fusai_In_Kamoku(i)
                    ' The 990200 entry is kept for the liability total cells rather than printed
                    ' as a body row.
                    If kf.Code = 990200 Then
                        FusaiOudanLine = i
                    Else
                        If FusaiLine(kf.Code) = True Then
                            ModuleApplication.XlsReport.Cell("**負債科目名", 0, cnt).Attr.LineTop(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, AdvanceSoftware.VBReport7.xlColor))
                            ModuleApplication.XlsReport.Cell("**負債当年度末", 0, cnt).Attr.LineTop(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, AdvanceSoftware.VBReport7.xlColor))
                            ModuleApplication.XlsReport.Cell("**負債前年度末", 0, cnt).Attr.LineTop(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, AdvanceSoftware.VBReport7.xlColor))
                            ModuleApplication.XlsReport.Cell("**負債増減", 0, cnt).Attr.LineTop(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, AdvanceSoftware.VBReport7.xlColor))
                            ModuleApplication.XlsReport.Cell("**負債科目名", 0, cnt).Attr.LineBottom(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, AdvanceSoftware.VBReport7.xlColor))
                            ModuleApplication.XlsReport.Cell("**負債当年度末", 0, cnt).Attr.LineBottom(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, AdvanceSoftware.VBReport7.xlColor))
                            ModuleApplication.XlsReport.Cell("**負債前年度末", 0, cnt).Attr.LineBottom(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, AdvanceSoftware.VBReport7.xlColor))
                            ModuleApplication.XlsReport.Cell("**負債増減", 0, cnt).Attr.LineBottom(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, AdvanceSoftware.VBReport7.xlColor))
                        End If
                        ' Type -2 marks the heading added by InsertKamokuJunShisanNoBu. In both
                        ' layouts it gets its own merge range, alignment and borders.
                        If kf.Type = -2 Then '純資産の部
                            If NewPrint = False Then
                                Call MergeCells("X", "AS", cnt)
                            Else
                                Call MergeCells("F", "I", cnt)
                            End If
                            ModuleApplication.XlsReport.Cell("**負債科目名", 0, cnt).Attr.HorizontalAlignment = CType(22, AdvanceSoftware.VBReport7.HorizontalAlignment)
                            ModuleApplication.XlsReport.Cell("**負債科目名", 0, cnt).Attr.LineTop(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, AdvanceSoftware.VBReport7.xlColor))
                            ModuleApplication.XlsReport.Cell("**負債当年度末", 0, cnt).Attr.LineTop(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, AdvanceSoftware.VBReport7.xlColor))
                            ModuleApplication.XlsReport.Cell("**負債前年度末", 0, cnt).Attr.LineTop(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, AdvanceSoftware.VBReport7.xlColor))
                            ModuleApplication.XlsReport.Cell("**負債増減", 0, cnt).Attr.LineTop(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, AdvanceSoftware.VBReport7.xlColor))
                            ModuleApplication.XlsReport.Cell("**負債科目名", 0, cnt).Attr.LineBottom(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, AdvanceSoftware.VBReport7.xlColor))
                            ModuleApplication.XlsReport.Cell("**負債当年度末", 0, cnt).Attr.LineBottom(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, AdvanceSoftware.VBReport7.xlColor))
                            ModuleApplication.XlsReport.Cell("**負債前年度末", 0, cnt).Attr.LineBottom(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, AdvanceSoftware.VBReport7.xlColor))
                            ModuleApplication.XlsReport.Cell("**負債増減", 0, cnt).Attr.LineBottom(CType(&H7000000, AdvanceSoftware.VBReport7.BorderStyle), CType(&H70000000, AdvanceSoftware.VBReport7.xlColor))
                        Else
                            ' Ordinary liability rows merge their four column ranges only in the
                            ' NewPrint = False layout.
                            If NewPrint = False Then
                                Call MergeCells("X", "AD", cnt) '負債科目
                                Call MergeCells("AE", "AI", cnt)
                                Call MergeCells("AJ", "AN", cnt)
                                Call MergeCells("AO", "AS", cnt)
                            End If
                        End If
                        ModuleApplication.XlsReport.Cell("**負債科目名", 0, cnt).Value = PrintKamokuName(kf.Type, kf.Name)

                        ModuleApplication.XlsReport.Cell("**負債当年度末", 0, cnt).Attr.Format = BaseInfo.repFormat
                        ModuleApplication.XlsReport.Cell("**負債前年度末", 0, cnt).Attr.Format = BaseInfo.repFormat
                        ModuleApplication.XlsReport.Cell("**負債増減", 0, cnt).Attr.Format = BaseInfo.repFormat
                        kf = fusai_In_Kamoku(i)
                        If BaseInfo.repThousand = True Then
                            ModuleApplication.XlsReport.Cell("**負債当年度末", 0, cnt).Value = CDbl(kf.ZanRuikei / ThousandFigures)
                            ModuleApplication.XlsReport.Cell("**負債前年度末", 0, cnt).Value = CDbl(kf.ZenZan / ThousandFigures)
                            ModuleApplication.XlsReport.Cell("**負債増減", 0, cnt).Value = CDbl(kf.Zougen / ThousandFigures)
                        Else
                            ModuleApplication.XlsReport.Cell("**負債当年度末", 0, cnt).Value = kf.ZanRuikei
                            ModuleApplication.XlsReport.Cell("**負債前年度末", 0, cnt).Value = kf.ZenZan
                            ModuleApplication.XlsReport.Cell("**負債増減", 0, cnt).Value = kf.Zougen
                        End If
                    End If
                End If
            End If
            cnt += 1
        Next i


        ' An index of 0 counts as not found. The totals are written once, after all body rows,
        ' into the template's named total cells.
        If ShisanOudanLine > 0 Then
            ModuleApplication.XlsReport.Cell("**資産当年度末合計").Attr.Format = BaseInfo.repFormat
            ModuleApplication.XlsReport.Cell("**資産前年度末合計").Attr.Format = BaseInfo.repFormat
            ModuleApplication.XlsReport.Cell("**資産増減合計").Attr.Format = BaseInfo.repFormat
            If BaseInfo.repThousand = True Then
                ks = shisan_In_Kamoku(ShisanOudanLine)
                ModuleApplication.XlsReport.Cell("**資産当年度末合計").Value = CDbl(ks.ZanRuikei / ThousandFigures)
                ks = shisan_In_Kamoku(ShisanOudanLine)
                ModuleApplication.XlsReport.Cell("**資産前年度末合計").Value = CDbl(ks.ZenZan / ThousandFigures)
                ks = shisan_In_Kamoku(ShisanOudanLine)
                ModuleApplication.XlsReport.Cell("**資産増減合計").Value = CDbl(ks.Zougen / ThousandFigures)
            Else
                ks = shisan_In_Kamoku(ShisanOudanLine)
                ModuleApplication.XlsReport.Cell("**資産当年度末合計").Value = ks.ZanRuikei
                ks = shisan_In_Kamoku(ShisanOudanLine)
                ModuleApplication.XlsReport.Cell("**資産前年度末合計").Value = ks.ZenZan
                ks = shisan_In_Kamoku(ShisanOudanLine)
                ModuleApplication.XlsReport.Cell("**資産増減合計").Value = ks.Zougen
            End If
        End If

        ' Liability totals follow the same rule, taken from the 990200 entry.
        If FusaiOudanLine > 0 Then
            ModuleApplication.XlsReport.Cell("**負債当年度末合計").Attr.Format = BaseInfo.repFormat
            ModuleApplication.XlsReport.Cell("**負債前年度末合計").Attr.Format = BaseInfo.repFormat
            ModuleApplication.XlsReport.Cell("**負債増減合計").Attr.Format = BaseInfo.repFormat
            If BaseInfo.repThousand = True Then
                kf = fusai_In_Kamoku(FusaiOudanLine)
                ModuleApplication.XlsReport.Cell("**負債当年度末合計").Value = CDbl(kf.ZanRuikei / ThousandFigures)
                kf = fusai_In_Kamoku(FusaiOudanLine)
                ModuleApplication.XlsReport.Cell("**負債前年度末合計").Value = CDbl(kf.ZenZan / ThousandFigures)
                kf = fusai_In_Kamoku(FusaiOudanLine)
                ModuleApplication.XlsReport.Cell("**負債増減合計").Value = CDbl(kf.Zougen / ThousandFigures)
            Else
                kf = fusai_In_Kamoku(FusaiOudanLine)
                ModuleApplication.XlsReport.Cell("**負債当年度末合計").Value = kf.ZanRuikei
                kf = fusai_In_Kamoku(FusaiOudanLine)
                ModuleApplication.XlsReport.Cell("**負債前年度末合計").Value = kf.ZenZan
                kf = fusai_In_Kamoku(FusaiOudanLine)
                ModuleApplication.XlsReport.Cell("**負債増減合計").Value = kf.Zougen
            End If
        End If

        ' The page and the report are closed before the document and its page count are handed to
        ' the viewer.
        ModuleApplication.XlsReport.Page.End()
        ModuleApplication.XlsReport.Report.End()

        _viewerControl.DocumentTitle = BaseInfo.repTitle(6)
        _viewerControl.EnableSave = True
        _viewerControl.TotalPage = ModuleApplication.XlsReport.Page.TotalCount
        _viewerControl.ViewerControl1.Document = ModuleApplication.XlsReport.Document

        ' ExcelOut selects the output: either show the preview as an MDI child of the parent form,
        ' or close the progress form and save through the viewer.
        If ExcelOut = False Then
            MDIFormMain.MDIChildShow(_viewerControl, _parentForm)
        Else
            OpenFormClose(frmProgress)
            ExcelReportSave(_viewerControl)
        End If
    End Sub

    ''' <summary>
    ''' Merges one row's column range. Body row y maps to sheet row y + 7, so startCol B, endCol H
    ''' and y 0 give B7:H7.
    ''' </summary>
    Private Sub MergeCells(ByVal startCol As String, ByVal endCol As String, ByVal y As Integer)
        Dim str As String
        str = startCol & (y + 7).ToString & ":" & endCol & (y + 7).ToString
        ModuleApplication.XlsReport.Cell(str).Attr.MergeCells = True
    End Sub

    ''' <summary>
    ''' Starts a page for the NewPrint layout. Page 1, and every page when not exporting, repeats
    ''' rows 1 to 59 and rewrites the titles and the unit label. When exporting, later pages repeat
    ''' only rows 7 to 59, starting at the first body row MergeCells uses (cnt 0 + 7), so no header
    ''' is repeated.
    ''' </summary>
    Private Sub NextPageRepeat(ByVal nextpage As Integer)
        If (nextpage = 1) OrElse (ExcelOut = False) Then
            If nextpage = 1 Then
                ModuleApplication.XlsReport.Page.Start(SheetName, "1")
            Else
                ModuleApplication.XlsReport.Page.Next(True)
            End If

            ModuleApplication.XlsReport.Page.Repeat(1, 59)

            ModuleApplication.XlsReport.Cell("C2").Value = BaseInfo.repTitle(1)
            ModuleApplication.XlsReport.Cell("C3").Value = BaseInfo.repTitle(3)
            ModuleApplication.XlsReport.Cell("H1").Value = BaseInfo.repTitle(5)
            ' The unit label follows repThousand, the same flag that decides whether XlsPrint
            ' divides the amounts.
            If BaseInfo.repThousand = False Then
                ModuleApplication.XlsReport.Cell("**単位").Value = "（単位：円）"
            Else
                ModuleApplication.XlsReport.Cell("**単位").Value = "（単位：千円）"
            End If
        Else
            ModuleApplication.XlsReport.Page.Next(True)
            ModuleApplication.XlsReport.Page.Repeat(7, 59)
        End If
    End Sub

    ''' <summary>
    ''' Starts a page for the NewPrint = False layout. Titles go to J2, J3 and AL1 of the wider
    ''' sheet, whose merged columns reach AS. The page number argument is not read.
    ''' </summary>
    Private Sub NextPage(ByVal nextpage As Integer)
        ModuleApplication.XlsReport.Page.Start(SheetName, "1")

        ModuleApplication.XlsReport.Cell("J2").Value = BaseInfo.repTitle(1)
        ModuleApplication.XlsReport.Cell("J3").Value = BaseInfo.repTitle(3)
        ModuleApplication.XlsReport.Cell("AL1").Value = BaseInfo.repTitle(5)
        If BaseInfo.repThousand = False Then
            ModuleApplication.XlsReport.Cell("**単位").Value = "（単位：円）"
        Else
            ModuleApplication.XlsReport.Cell("**単位").Value = "（単位：千円）"
        End If
    End Sub

#Region "Field"

    ''' <summary>
    ''' Preview form passed to the constructor; XlsPrint loads the finished document into it.
    ''' </summary>
    Private _viewerControl As PPLib.frmPreview

#End Region
End Class
