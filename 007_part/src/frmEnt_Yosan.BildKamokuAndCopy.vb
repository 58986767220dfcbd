' Fills the form's grid and copies M_予算 data from one 設定回数 to another. BildKamoku appends a row
' for each item in ClassKamokuYosan whose KijunKamoku is 1, storing the item's KoteiCode in column
' 1 and its ParentRecord in column 3. Add_Price reads those two columns to fill columns 4 to 10
' and MAX_NUMBER from the M_予算 records at SetUpCount and SetUpCount + 1. comCopy_Click writes one
' setup count's rows from the grid's values, then rebuilds the grid by calling BildKamoku and
' Add_Price in that order. All three depend on the shared BusinessType, SetUpCount, DB and
' optEditZenYosan.
Option Strict Off
Option Explicit On

Imports ADODB
Partial Friend Class frmEnt_Yosan
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only appends rows and never clears the grid itself; the row index Ret returned by Rows.Add
    ''' addresses every cell written for that item.
    ''' </summary>
    Private Sub BildKamoku()
        Dim Ret As Integer
        Dim TargetRow As Integer
        Dim Kamoku As ClassKamoku.stKamoku

        Dim CK As ClassKamokuYosan

        ' Layout and redraw are switched off for the whole loop, and the Finally block turns them
        ' back on, so the grid repaints once even when building the rows throws.
        Cursor.Current = Cursors.WaitCursor
        grdYosan.SuspendLayout()
        SetRedraw(grdYosan.Handle, False)

        Try
            TargetRow = 0

            ' Only items whose KijunKamoku equals 1 get a row; all other items in CK.List are
            ' skipped.
            CK = New ClassKamokuYosan(BusinessType, False)
            For Each Kamoku In CK.List
                If Kamoku.KijunKamoku = 1 Then
                    Ret = grdYosan.Rows.Add
                    ' Column 1 is the key that Add_Price and comCopy_Click match against 固定コード,
                    ' and rows whose column 1 is zero or not numeric are treated there as rows
                    ' without amounts.
                    grdYosan.Rows(Ret).Cells(1).Value = Kamoku.KoteiCode
                    grdYosan.Rows(Ret).Cells(0).Value = ClassKamoku.SpaceKamokuName(Kamoku.Syubetu, Kamoku.PrintKamokuName)
                    grdYosan.Rows(Ret).Cells(2).Value = Kamoku.KamokuCode
                    ' Add_Price compares this column with "False" to decide whether the row shows
                    ' 摘要.
                    grdYosan.Rows(Ret).Cells(3).Value = Kamoku.ParentRecord
                    grdYosan.Rows(Ret).Cells(11).Value = Kamoku.ZeiKubun
                    grdYosan.Rows(Ret).Cells(12).Value = Kamoku.Votes
                    grdYosan.Rows(Ret).Cells(13).Value = Kamoku.PrintFlag

                    grdYosan(0, Ret).Style.ForeColor = Drawing.Color.DarkBlue

                    ' Rows with a nonzero Votes value are tinted through ColorGridRow.
                    If Kamoku.Votes <> 0 Then
                        ColorGridRow(grdYosan.Rows(Ret), &HFFECEC)
                    End If

                    ' KamokuCode -1 paints the row with GridMaskHandler colour 1, and -2 paints it
                    ' with colour 0. These calls come after the tint, and GridMaskHandler sets the
                    ' back colour of every cell in the row.
                    If Kamoku.KamokuCode = -1 Then
                        GridMaskHandler(1, Ret)
                    End If

                    If Kamoku.KamokuCode = -2 Then
                        GridMaskHandler(0, Ret)
                    End If

                End If
            Next
        Finally
            grdYosan.ResumeLayout()
            SetRedraw(grdYosan.Handle, True)
            Cursor.Current = Cursors.Default
        End Try

    End Sub

    ''' <summary>
    ''' Fills the amount columns of every grid row. Column 4 gets 予算額 at SetUpCount, column 5 gets
    ''' 予算額 at SetUpCount + 1, and column 6 gets their difference. Columns 8 to 10 get 内部取引_99, _98
    ''' and _97, column 7 gets 摘要, and MAX_NUMBER gets 手動内部取引. BildKamoku must have run first,
    ''' because rows are matched through columns 1 and 3.
    ''' </summary>
    Private Sub Add_Price()
        Dim TargetRow As Integer
        Dim Yosan As Decimal
        Dim Yosan_Kaisu1 As Decimal
        Dim Tori_99 As Decimal
        Dim Tori_98 As Decimal
        Dim Tori_97 As Decimal
        Dim Tori_91 As Decimal
        Dim TekiyouDefault As String
        Dim dr As Recordset
        Dim ManualTori As Integer                               '手動内部取引


        Cursor.Current = Cursors.WaitCursor
        grdYosan.SuspendLayout()
        SetRedraw(grdYosan.Handle, False)
        Try
            Dim stdmts As New System.Text.StringBuilder
            stdmts.AppendLine("SELECT")
            stdmts.AppendLine("  M_予算.固定コード,")
            stdmts.AppendLine("  M_予算.予算額,")
            stdmts.AppendLine("  M_予算.内部取引_99,")
            stdmts.AppendLine("  M_予算.内部取引_98,")
            stdmts.AppendLine("  M_予算.内部取引_97,")
            stdmts.AppendLine("  M_予算.内部取引_91,")
            stdmts.AppendLine("  M_予算.設定回数,")
            stdmts.AppendLine("  M_予算.摘要,")
            stdmts.AppendLine("  M_予算.手動内部取引")
            stdmts.AppendLine("FROM")
            stdmts.AppendLine("  M_予算")
            stdmts.AppendLine("WHERE")
            stdmts.AppendLine("  M_予算.事業区分=" & BusinessType.ToString)
            ' Both setup counts are fetched in one query, and each grid row is then matched
            ' through client-side Filter calls rather than a separate query per row.
            stdmts.AppendLine("  AND (設定回数 = " & SetUpCount.ToString & " OR 設定回数 = " & (SetUpCount + 1).ToString & ")")
            stdmts.AppendLine("ORDER BY")
            stdmts.AppendLine("  M_予算.固定コード")

            dr = New Recordset
            ' A client-side cursor is needed for Filter and for the ADO "Optimize" field property.
            ' That property builds a local index on 固定コード and 設定回数, which the repeated filters
            ' use.
            dr.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            dr.Open(stdmts.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            dr.Fields("固定コード").Properties("Optimize").Value = True
            dr.Fields("設定回数").Properties("Optimize").Value = True

            Try
                ' EOF here means M_予算 has no record for either setup count. In that case the Else
                ' branch shows zeros for keyed rows and blanks for the rest.
                If dr.EOF = False Then
                    For TargetRow = 0 To grdYosan.RowCount - 1
                        If IsNumeric(grdYosan(1, TargetRow).Value) And grdYosan(1, TargetRow).Value <> 0 Then
                            Yosan = 0
                            Yosan_Kaisu1 = 0
                            Tori_99 = 0
                            Tori_98 = 0
                            Tori_97 = 0
                            Tori_91 = 0
                            TekiyouDefault = ""
                            ManualTori = 0
                            ' Filter one selects the current-count record. Its 予算額 goes to column
                            ' 4, and its other fields are used only when optEditZenYosan is
                            ' checked.
                            dr.Filter = "固定コード = " & grdYosan(1, TargetRow).Value & " AND 設定回数 = " & SetUpCount
                            If dr.EOF = False Then
                                Yosan = If(IsDBNull(dr.Fields("予算額").Value), 0, dr.Fields("予算額").Value)
                                If optEditZenYosan.Checked = True Then
                                    Tori_99 = If(IsDBNull(dr.Fields("内部取引_99").Value), 0, dr.Fields("内部取引_99").Value)
                                    Tori_98 = If(IsDBNull(dr.Fields("内部取引_98").Value), 0, dr.Fields("内部取引_98").Value)
                                    Tori_97 = If(IsDBNull(dr.Fields("内部取引_97").Value), 0, dr.Fields("内部取引_97").Value)
                                    Tori_91 = If(IsDBNull(dr.Fields("内部取引_91").Value), 0, dr.Fields("内部取引_91").Value)
                                    If SetUpCount = 0 Then
                                        TekiyouDefault = IIf(IsDBNull(dr.Fields("摘要").Value), "", dr.Fields("摘要").Value)
                                    Else
                                        TekiyouDefault = ""
                                    End If
                                    ManualTori = If(IsDBNull(dr.Fields("手動内部取引").Value), 0, dr.Fields("手動内部取引").Value)
                                End If
                            End If

                            ' Filter two selects the next-count record. When optEditZenYosan is
                            ' unchecked, the 内部取引 fields and 手動内部取引 come from this record instead.
                            dr.Filter = "固定コード = " & grdYosan(1, TargetRow).Value & " AND 設定回数 = " & (SetUpCount + 1)
                            If dr.EOF = False Then
                                Yosan_Kaisu1 = If(IsDBNull(dr.Fields("予算額").Value), 0, dr.Fields("予算額").Value)
                                TekiyouDefault = If(IsDBNull(dr.Fields("摘要").Value), "", dr.Fields("摘要").Value.ToString)
                                If optEditZenYosan.Checked = False Then
                                    Tori_99 = If(IsDBNull(dr.Fields("内部取引_99").Value), 0, dr.Fields("内部取引_99").Value)
                                    Tori_98 = If(IsDBNull(dr.Fields("内部取引_98").Value), 0, dr.Fields("内部取引_98").Value)
                                    Tori_97 = If(IsDBNull(dr.Fields("内部取引_97").Value), 0, dr.Fields("内部取引_97").Value)
                                    Tori_91 = If(IsDBNull(dr.Fields("内部取引_91").Value), 0, dr.Fields("内部取引_91").Value)
                                    ManualTori = If(IsDBNull(dr.Fields("手動内部取引").Value), 0, dr.Fields("手動内部取引").Value)
                                End If
                            End If

                            ' Amounts are stored as formatted text. For example, 1350000 at the
                            ' next count and 1200000 at the current count give "1,350,000",
                            ' "1,200,000" and a difference of "150,000". Reversed, the difference
                            ' shows as "-150,000". A count with no record shows "0".
                            grdYosan.Rows(TargetRow).Cells(4).Value = Yosan.ToString("#,##0")
                            grdYosan.Rows(TargetRow).Cells(5).Value = Yosan_Kaisu1.ToString("#,##0")
                            grdYosan.Rows(TargetRow).Cells(6).Value = (Yosan_Kaisu1 - Yosan).ToString("#,##0")
                            grdYosan.Rows(TargetRow).Cells(8).Value = Tori_99.ToString("#,##0")
                            grdYosan.Rows(TargetRow).Cells(9).Value = Tori_98.ToString("#,##0")
                            grdYosan.Rows(TargetRow).Cells(10).Value = Tori_97.ToString("#,##0")
                            ' 摘要 is shown only for rows whose column 3 compares equal to "False";
                            ' every other keyed row gets an empty column 7.
                            If grdYosan(3, TargetRow).Value = "False" Then
                                grdYosan.Rows(TargetRow).Cells(7).Value = TekiyouDefault
                            Else
                                grdYosan.Rows(TargetRow).Cells(7).Value = ""
                            End If
                            grdYosan.Rows(TargetRow).Cells(MAX_NUMBER).Value = ManualTori
                        Else
                            grdYosan.Rows(TargetRow).Cells(4).Value = ""
                            grdYosan.Rows(TargetRow).Cells(5).Value = ""
                            grdYosan.Rows(TargetRow).Cells(6).Value = ""
                            grdYosan.Rows(TargetRow).Cells(8).Value = ""
                            grdYosan.Rows(TargetRow).Cells(9).Value = ""
                            grdYosan.Rows(TargetRow).Cells(10).Value = ""
                            grdYosan.Rows(TargetRow).Cells(7).Value = ""
                            grdYosan.Rows(TargetRow).Cells(MAX_NUMBER).Value = 0
                        End If
                    Next
                Else
                    ' TargetRow is still 0 here because the For loop above did not run. Every
                    ' keyed row gets "0" amounts and an empty 摘要.
                    Do While TargetRow < grdYosan.RowCount
                        If IsNumeric(grdYosan(1, TargetRow).Value) And grdYosan(1, TargetRow).Value <> 0 Then
                            Yosan = 0
                            Yosan_Kaisu1 = 0
                            Tori_99 = 0
                            Tori_98 = 0
                            Tori_97 = 0


                            grdYosan.Rows(TargetRow).Cells(4).Value = Yosan.ToString("#,##0")
                            grdYosan.Rows(TargetRow).Cells(5).Value = Yosan_Kaisu1.ToString("#,##0")
                            grdYosan.Rows(TargetRow).Cells(6).Value = (Yosan_Kaisu1 - Yosan).ToString("#,##0")
                            grdYosan.Rows(TargetRow).Cells(8).Value = Tori_99.ToString("#,##0")
                            grdYosan.Rows(TargetRow).Cells(9).Value = Tori_98.ToString("#,##0")
                            grdYosan.Rows(TargetRow).Cells(10).Value = Tori_97.ToString("#,##0")
                            grdYosan.Rows(TargetRow).Cells(7).Value = ""
                            grdYosan.Rows(TargetRow).Cells(MAX_NUMBER).Value = 0
                        Else
                            grdYosan.Rows(TargetRow).Cells(4).Value = ""
                            grdYosan.Rows(TargetRow).Cells(5).Value = ""
                            grdYosan.Rows(TargetRow).Cells(6).Value = ""
                            grdYosan.Rows(TargetRow).Cells(8).Value = ""
                            grdYosan.Rows(TargetRow).Cells(9).Value = ""
                            grdYosan.Rows(TargetRow).Cells(10).Value = ""
                            grdYosan.Rows(TargetRow).Cells(7).Value = ""
                            grdYosan.Rows(TargetRow).Cells(MAX_NUMBER).Value = 0
                        End If

                        TargetRow += 1
                    Loop
                End If
            Finally
                ' The recordset is closed on every path, including when a filter or field read
                ' throws.
                dr.Close()
                dr = Nothing
            End Try
        Finally
            grdYosan.ResumeLayout()
            SetRedraw(grdYosan.Handle, True)
            Cursor.Current = Cursors.Default
        End Try

        ' The font is replaced with size 9 of the same family on every call, and sorting is
        ' disabled on every column.
        grdYosan.DefaultCellStyle.Font = New Drawing.Font(grdYosan.DefaultCellStyle.Font.FontFamily, 9)
        For Each col As DataGridViewColumn In grdYosan.Columns
            col.SortMode = DataGridViewColumnSortMode.NotSortable   '列ごとのソートアイコン表示を行わない
        Next

        grdYosan.AllowUserToResizeColumns = False                 '列サイイズ変更を行わない（列ごとのソートアイコン表示を行わない場合のみ上記とセットで使用）
        grdYosan.AllowUserToResizeRows = False                    '行サイズ変更を行わない

    End Sub

    ''' <summary>
    ''' Maps ColorID 0 to 3 to an OLE colour and paints the back colour of every cell in the row.
    ''' Any other ColorID leaves TargetColor at 0, which FromOle turns into black. Both parameters
    ''' are ByRef Short, so an Integer row index passed in is narrowed to Short.
    ''' </summary>
    Private Sub GridMaskHandler(ByRef ColorID As Short, ByRef TargetRow As Short)
        Dim targetcell As DataGridViewCell
        Dim TargetYoko As DataGridViewRow
        Dim TargetColor As Double

        Select Case ColorID
            Case 0
                TargetColor = &HFFFFC0
            Case 1
                TargetColor = &HFFFDE6
            Case 2
                TargetColor = &HC0C0C0
            Case 3
                ' This literal has its high bit set, and FromOle reads such values as a system
                ' colour index rather than an RGB value.
                TargetColor = &H8000000E
        End Select

        TargetYoko = grdYosan.Rows(TargetRow)

        For Each targetcell In TargetYoko.Cells
            targetcell.Style.BackColor = ColorTranslator.FromOle(TargetColor)
        Next

    End Sub

    ''' <summary>
    ''' Copies one setup count to another. When optEditZenYosan is checked, the copy goes from count
    ''' 1 to count 0 and 予算額 is taken from grid column 5. Otherwise it goes from SetUpCount to
    ''' SetUpCount + 1 and 予算額 is taken from column 4. The amounts come from what the grid shows,
    ''' not from the source records. The source records supply only the 内部取引 fields and 手動内部取引.
    ''' </summary>
    Private Sub comCopy_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comCopy.Click
        Dim Result As Object
        Dim YosanData, KansanData As Recordset
        Dim TargetSetup_From, TargetSetup_To As Integer
        Dim Rec As Short
        If optEditZenYosan.Checked = True Then
            Result = MsgBox(CopyYosanName_1 & " から " & CopyYosanName_0 & " へコピーします。よろしいですか？", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton1, Me.Text)
        Else
            Result = MsgBox(CopyYosanName_0 & " から " & CopyYosanName_1 & " へコピーします。よろしいですか？", MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton1, Me.Text)
        End If

        ' Answering No skips the copy, but the controls are still reset after End If.
        If Result = MsgBoxResult.Yes Then
            If optEditZenYosan.Checked = True Then
                TargetSetup_From = 1
                TargetSetup_To = 0
            Else
                TargetSetup_From = SetUpCount
                TargetSetup_To = TargetSetup_From + 1
            End If

            Dim stdmts As New System.Text.StringBuilder
            stdmts.AppendLine("SELECT")
            stdmts.AppendLine("  *")
            stdmts.AppendLine("FROM")
            stdmts.AppendLine("  M_予算")
            stdmts.AppendLine("WHERE")
            stdmts.AppendLine("  事業区分 = " & BusinessType.ToString)
            stdmts.AppendLine("  AND 設定回数 = " & TargetSetup_From.ToString)

            YosanData = New Recordset
            YosanData.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            YosanData.Open(stdmts.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            YosanData.Fields("固定コード").Properties("Optimize").Value = True

            stdmts = New System.Text.StringBuilder
            stdmts.AppendLine("DELETE")
            stdmts.AppendLine("FROM")
            stdmts.AppendLine("  M_予算")
            stdmts.AppendLine("WHERE")
            stdmts.AppendLine("  事業区分 = " & BusinessType.ToString)
            stdmts.AppendLine("  AND 設定回数 = " & TargetSetup_To.ToString)

            ' Target records are removed before the new ones are added, so repeating the copy
            ' replaces the target count instead of duplicating it.
            DB.Execute(stdmts.ToString)  'すでに存在していれば削除

            stdmts = New System.Text.StringBuilder
            stdmts.AppendLine("SELECT")
            stdmts.AppendLine("  *")
            stdmts.AppendLine("FROM")
            stdmts.AppendLine("   M_予算")

            KansanData = New Recordset
            ' The whole table is opened with a dynamic, pessimistic cursor only to receive the
            ' AddNew records.
            KansanData.Open(stdmts.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

            Try
                ' The check is against the whole M_予算 table, not the source count. A source count
                ' with no records still produces one new record per keyed grid row, with its 内部取引
                ' fields set to 0.
                If Not KansanData.EOF Then							        'レコードセットが空の場合は何もしない
                    For Rec = 0 To grdYosan.RowCount - 1
                        ' Only rows with a nonzero numeric key are written, which matches the rows
                        ' that Add_Price filled with amounts.
                        If IsNumeric(grdYosan(1, Rec).Value) And grdYosan(1, Rec).Value <> 0 Then
                            KansanData.AddNew()

                            KansanData.Fields("固定コード").Value = grdYosan(1, Rec).Value
                            KansanData.Fields("事業区分").Value = BusinessType
                            KansanData.Fields("設定回数").Value = TargetSetup_To
                            If optEditZenYosan.Checked = True Then
                                KansanData.Fields("予算額").Value = DelKakko(grdYosan(5, Rec).Value)
                            Else
                                KansanData.Fields("予算額").Value = DelKakko(grdYosan(4, Rec).Value)
                            End If
                            ' The copy always leaves 摘要 empty in the target count.
                            KansanData.Fields("摘要").Value = DBNull.Value

                            YosanData.Filter = "固定コード = " & grdYosan(1, Rec).Value
                            ' The 内部取引額 fields, which the grid never shows, are carried over from
                            ' the source record as well. Nulls in the source are stored as 0.
                            If YosanData.EOF = False Then
                                KansanData.Fields("内部取引_99").Value = If(IsDBNull(YosanData.Fields("内部取引_99").Value), 0, YosanData.Fields("内部取引_99").Value)
                                KansanData.Fields("内部取引_98").Value = If(IsDBNull(YosanData.Fields("内部取引_98").Value), 0, YosanData.Fields("内部取引_98").Value)
                                KansanData.Fields("内部取引_97").Value = If(IsDBNull(YosanData.Fields("内部取引_97").Value), 0, YosanData.Fields("内部取引_97").Value)
                                KansanData.Fields("内部取引_91").Value = If(IsDBNull(YosanData.Fields("内部取引_91").Value), 0, YosanData.Fields("内部取引_91").Value)

                                KansanData.Fields("内部取引額_99").Value = If(IsDBNull(YosanData.Fields("内部取引額_99").Value), 0, YosanData.Fields("内部取引額_99").Value)
                                KansanData.Fields("内部取引額_98").Value = If(IsDBNull(YosanData.Fields("内部取引額_98").Value), 0, YosanData.Fields("内部取引額_98").Value)
                                KansanData.Fields("内部取引額_97").Value = If(IsDBNull(YosanData.Fields("内部取引額_97").Value), 0, YosanData.Fields("内部取引額_97").Value)

                                KansanData.Fields("手動内部取引").Value = If(IsDBNull(YosanData.Fields("手動内部取引").Value), 0, YosanData.Fields("手動内部取引").Value)
                            Else
                                KansanData.Fields("内部取引_99").Value = 0
                                KansanData.Fields("内部取引_98").Value = 0
                                KansanData.Fields("内部取引_97").Value = 0
                                KansanData.Fields("内部取引_91").Value = 0

                                KansanData.Fields("内部取引額_99").Value = 0
                                KansanData.Fields("内部取引額_98").Value = 0
                                KansanData.Fields("内部取引額_97").Value = 0

                                KansanData.Fields("手動内部取引").Value = 0
                            End If

                            KansanData.Update()
                        End If
                    Next
                End If
            Finally
                KansanData.Close()
                YosanData.Close()
            End Try

            ' The grid is rebuilt with GridViewing set to True. Captions come first, then the
            ' rows, then the amounts, because Add_Price reads columns 1 and 3 from the rows that
            ' BildKamoku adds.
            grdYosan.SuspendLayout()
            Try
                GridViewing = True
                SetTitle(SetUpCount, GetMaxCount() - 1)
                SetGridCaption()
                BildKamoku()
                Add_Price()
                GridViewing = False
                ' Selecting column 5 of row 4 requires the rebuilt grid to have at least five
                ' rows.
                grdYosan.Item(5, 4).Selected = True
            Finally
                grdYosan.Refresh()
                grdYosan.ResumeLayout() 'レイアウトロジックを再開す
            End Try
        End If
        ' This reset runs whether or not the copy was confirmed. It leaves edit mode and
        ' re-enables the option, navigation, copy, initialize and grid controls.
        ClearText()
        Call EditMode(False)
        optEditZenYosan.Enabled = True

        SetBeforeYosan(SetUpCount)
        _comPreviousNext_1.Enabled = True
        comCopy.Enabled = True
        comInitialize.Enabled = True
        grdYosan.Enabled = True
        grdYosan.Focus()
    End Sub

End Class
