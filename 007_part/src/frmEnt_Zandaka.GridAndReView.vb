' Builds and drives the balance-entry grid of frmEnt_Zandaka. SetGridCaption lays out a fixed set
' of 14 columns, and every other routine here reads them by index. DispType_2 fills that grid from
' the ClassKamokuPL item list, taking amounts from M_科目金額 for the current BusinessType. ReView
' chooses the fill routine from the three option buttons and keeps the scroll position. Selecting
' a row by mouse, double click or Enter copies its cells into the edit panel, and EditMode enables
' the panel only for rows with a non-negative fixed code and a False column 7 flag. When the form
' closes, each queried M_科目金額 row has 前年度残高 overwritten with 期首残高.
Option Strict Off
Option Explicit On

Imports ADODB
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Friend Class frmEnt_Zandaka
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the grid with one row per item in KamokuList, in list order, and expects
    ''' SetGridCaption to have built the columns first, as ReView does. Column 6 holds the fixed
    ''' code and column 7 a flag that locks the row against editing. Columns 2 and 9 to 13 hold
    ''' amounts looked up in a single recordset by fixed code.
    ''' </summary>
    Private Sub DispType_2()

        Dim TmpKamoku As ClassKamoku.stKamoku
        Dim KamokuList As ClassKamokuPL

        Dim RS As Recordset
        Dim sqlYmd As System.Text.StringBuilder

        Dim CellPosition As Integer

        Dim col As DataGridViewColumn

        System.Windows.Forms.Cursor.Current = MousePoint_1


        '====================================================================================================================
        SetRedraw(Me.gridZandaka.Handle, 0)

        Me.gridZandaka.SuspendLayout()

        Try

            ' Items whose KoteiCode is not numeric are skipped below, so they get no grid row at
            ' all.
            KamokuList = New ClassKamokuPL(BusinessType, ClassKamoku.KamokuListMode.None)       '利用者要望 2009/04/02

            '--------------------------------------------------------------------------------------------

            ProgressBar1.Visible = True

            sqlYmd = New System.Text.StringBuilder
            sqlYmd.AppendLine("SELECT")
            sqlYmd.AppendLine("  *")
            sqlYmd.AppendLine("FROM")
            sqlYmd.AppendLine("  M_科目金額")
            sqlYmd.AppendLine("WHERE")
            sqlYmd.AppendLine("  事業区分 = " & BusinessType)
            sqlYmd.AppendLine("ORDER BY")
            sqlYmd.AppendLine("  固定コード")

            ' A client-side cursor is needed here, because the loop below narrows the same open
            ' recordset with Filter once per item instead of sending a new query each time.
            RS = New ADODB.Recordset
            RS.CursorLocation = CursorLocationEnum.adUseClient
            RS.Open(sqlYmd.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockReadOnly)
            ' With the ADO client cursor engine, the dynamic Optimize property builds a local
            ' index on 固定コード, which speeds up the repeated Filter calls on that field.
            RS.Fields("固定コード").Properties("Optimize").Value = True

            Try

                For Each TmpKamoku In KamokuList.List

                    If IsNumeric(TmpKamoku.KoteiCode) = False Then
                        Continue For
                    End If

                    ' Rows.Add returns the new row's index, and every cell write for this item
                    ' goes through CellPosition.
                    CellPosition = gridZandaka.Rows.Add()

                    '2010/10/23
                    If TmpKamoku.KamokuCode > 0 Then
                        gridZandaka.Item(0, CellPosition).Value = TmpKamoku.KamokuCode
                    Else
                        gridZandaka.Item(0, CellPosition).Value = ""
                    End If

                    gridZandaka.Item(1, CellPosition).Value = ClassKamoku.SpaceKamokuName(TmpKamoku.Syubetu, TmpKamoku.PrintKamokuName)
                    gridZandaka.Item(6, CellPosition).Value = TmpKamoku.KoteiCode
                    gridZandaka.Item(7, CellPosition).Value = TmpKamoku.ParentRecord
                    gridZandaka.Item(8, CellPosition).Value = TmpKamoku.KamokuName     '理用者要望 2009/04/02 追加

                    gridZandaka.Item(12, CellPosition).Value = TmpKamoku.ZeiKubun

                    ' Rows with this fixed code are forced read-only through the column 7 flag,
                    ' whatever ParentRecord held.
                    If gridZandaka.Item(6, CellPosition).Value = ClassKamoku.KAMOKU_JIGYOU.KAMOKU_TOUKIMATU_SAGAKU Then
                        gridZandaka.Item(7, CellPosition).Value = True
                    End If


                    ' A negative fixed code gets blank amount cells instead of zeros.
                    ' SelectionChanged and DoubleClick never enable editing for such rows.
                    If TmpKamoku.KoteiCode >= 0 Then
                        RS.Filter = "固定コード = " & TmpKamoku.KoteiCode.ToString

                        ' When no row matches the filter, EOF is True, and the amounts fall back
                        ' to 0. Column 13 is then left empty, which selection handlers read as not
                        ' equal to 1, so the checkbox stays clear.
                        If RS.EOF = False Then

                            '利用者要望 2009/04/02
                            gridZandaka.Item(2, CellPosition).Value = If(IsNumeric(RS.Fields("前年度残高").Value), RS.Fields("前年度残高").Value, 0)
                            ' A Null or non-numeric field fails IsNumeric and shows as 0. For
                            ' example, a Null 前年度内部取引_99 puts 0 into column 9.
                            gridZandaka.Item(9, CellPosition).Value = If(IsNumeric(RS.Fields("前年度内部取引_99").Value), RS.Fields("前年度内部取引_99").Value, 0)
                            gridZandaka.Item(10, CellPosition).Value = If(IsNumeric(RS.Fields("前年度内部取引_98").Value), RS.Fields("前年度内部取引_98").Value, 0)
                            gridZandaka.Item(11, CellPosition).Value = If(IsNumeric(RS.Fields("前年度内部取引_97").Value), RS.Fields("前年度内部取引_97").Value, 0)

                            gridZandaka.Item(13, CellPosition).Value = If(IsNumeric(RS.Fields("手動内部取引").Value), RS.Fields("手動内部取引").Value, 0)


                            '20101102 変更
                            If TmpKamoku.Votes <> 0 Then
                                Call ColorGridRow(gridZandaka.Rows(CellPosition), &HFFECEC)
                            End If

                            gridZandaka.Item(8, CellPosition).Style.ForeColor = Color.DarkBlue

                        Else

                            gridZandaka.Item(2, CellPosition).Value = 0
                            gridZandaka.Item(9, CellPosition).Value = 0
                            gridZandaka.Item(10, CellPosition).Value = 0
                            gridZandaka.Item(11, CellPosition).Value = 0
                            gridZandaka.Item(8, CellPosition).Style.ForeColor = Color.DarkBlue

                        End If

                    Else

                        gridZandaka.Item(2, CellPosition).Value = ""
                        gridZandaka.Item(9, CellPosition).Value = ""
                        gridZandaka.Item(10, CellPosition).Value = ""
                        gridZandaka.Item(11, CellPosition).Value = ""
                        gridZandaka.Item(8, CellPosition).Style.ForeColor = Color.DarkBlue
                    End If

                    '資金収支差額
                    If TmpKamoku.KoteiCode = 981000 Then
                        ' The code 981000 is set back to editable here, after the parent-record
                        ' assignment above.
                        gridZandaka.Item(7, CellPosition).Value = False
                    End If

                    If TmpKamoku.KoteiCode = 980501 OrElse TmpKamoku.KoteiCode = 980500 OrElse TmpKamoku.KoteiCode = 980601 OrElse _
                       TmpKamoku.KoteiCode = 980600 OrElse TmpKamoku.KoteiCode = 980700 OrElse TmpKamoku.KoteiCode = 980801 Then
                        ' This adds an empty spacer row after the current one. Its column 6 is
                        ' empty, so selecting it makes SelectionChanged clear and disable the edit
                        ' panel.
                        gridZandaka.Rows.Add()
                    End If

                    If TmpKamoku.KoteiCode = 980501 OrElse TmpKamoku.KoteiCode = 980502 OrElse _
                       TmpKamoku.KoteiCode = 980601 OrElse TmpKamoku.KoteiCode = 980602 OrElse TmpKamoku.KoteiCode = 980801 OrElse _
                       TmpKamoku.KoteiCode = 980802 Then
                        ' Rows with these codes are shaded, and the later check can override the
                        ' shade for codes that appear in both lists. 980501 is in both of the
                        ' first two lists, so it gets a spacer row and this shade.
                        Call BackColorGridRow(gridZandaka.Rows(CellPosition), &HFFFDE6)
                        gridZandaka.Item(8, CellPosition).Style.ForeColor = Color.DarkBlue
                    End If

                    If TmpKamoku.KoteiCode = 980500 OrElse TmpKamoku.KoteiCode = 980600 OrElse _
                       TmpKamoku.KoteiCode = 980700 OrElse TmpKamoku.KoteiCode = 980800 OrElse TmpKamoku.KoteiCode = 980900 OrElse _
                       TmpKamoku.KoteiCode = 980903 Then
                        Call BackColorGridRow(gridZandaka.Rows(CellPosition), &HFFFFC0)
                        gridZandaka.Item(8, CellPosition).Style.ForeColor = Color.DarkBlue
                    End If

                Next

            Finally
                ' Closing the recordset here runs even if filling a row throws, before the outer
                ' Finally restores the grid.
                RS.Close()
            End Try

            ProgressBar1.Value = 0
            lblMsg.Text = ""

        Finally


            ' This always scrolls back to the top, and ReView then restores the previous top row
            ' after this returns.
            gridZandaka.FirstDisplayedScrollingRowIndex = 0

            System.Windows.Forms.Cursor.Current = MousePoint_0

            gridZandaka.ResumeLayout()
            ' Redraw is switched back on inside Finally, because an exception during the fill
            ' would otherwise leave the grid unpainted.
            SetRedraw(gridZandaka.Handle, -1)
            gridZandaka.Refresh()

            ProgressBar1.Visible = False

        End Try
        '====================================================================================================================

        gridZandaka.DefaultCellStyle.Font = New Font(gridZandaka.DefaultCellStyle.Font.FontFamily, 9)

        'ソートをFalse
        For Each col In gridZandaka.Columns
            ' Turning off sorting keeps rows in the order built above, which the spacer rows and
            ' shading depend on.
            col.SortMode = DataGridViewColumnSortMode.NotSortable
        Next

        gridZandaka.AllowUserToResizeColumns = False
        gridZandaka.AllowUserToResizeRows = False
        gridZandaka.AllowUserToDeleteRows = False

        gridZandaka.Focus()

    End Sub

    ''' <summary>
    ''' Paints every cell of one grid row with a preset background chosen by ColorID from 0 to 3.
    ''' Any other ColorID leaves ColorVal at zero. FromOle reads the value as an OLE colour, so the
    ''' constants are in that byte order, not ARGB.
    ''' </summary>
    Private Sub GridMaskHandler(ByRef ColorID As Integer, ByRef TargetRow As Integer)

        Dim ColorVal As Double
        Dim WCell As DataGridViewCell
        Dim WRow As DataGridViewRow

        Select Case ColorID
            Case 0
                ColorVal = &HFFFFC0
            Case 1
                ColorVal = &HFFFDE6
            Case 2
                ColorVal = &HC0C0C0
            Case 3
                ColorVal = &H8000000E
        End Select

        WRow = Me.gridZandaka.Rows(TargetRow)
        For Each WCell In WRow.Cells
            WCell.Style.BackColor = System.Drawing.ColorTranslator.FromOle(CInt(ColorVal))
        Next

    End Sub

    ''' <summary>
    ''' Rebuilds the grid's columns from scratch in a fixed order. Columns 0 to 2 and 9 to 11 are
    ''' visible, and the rest are hidden data columns. Callers and handlers rely on these positions:
    ''' 6 is the fixed code, 7 the lock flag, 8 the print name, 12 the tax class and 13 the manual
    ''' internal-trade marker.
    ''' </summary>
    Private Sub SetGridCaption()

        Dim WColumn As DataGridViewColumn

        gridZandaka.SuspendLayout()

        Try

            gridZandaka.Columns.Clear()

            WColumn = New DataGridViewTextBoxColumn
            WColumn.HeaderText = "コード"
            WColumn.Width = 45
            WColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            WColumn.DefaultCellStyle.Font = New System.Drawing.Font("MS UI Gothic", 9)
            gridZandaka.Columns.Add(WColumn)

            WColumn = New DataGridViewTextBoxColumn
            WColumn.HeaderText = "科　目　名"
            WColumn.Width = 230
            WColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleLeft
            WColumn.DefaultCellStyle.Font = New System.Drawing.Font("MS UI Gothic", 9)
            gridZandaka.Columns.Add(WColumn)

            WColumn = New DataGridViewTextBoxColumn
            ' Only the header text of the amount column depends on the selected option. The value
            ' put into it is chosen by the fill routine.
            If optKamokuBS.Checked = True Then
                WColumn.HeaderText = "期首残高"
            Else
                WColumn.HeaderText = "前年度決算額"
            End If
            WColumn.Width = 110                                                                         '利用者要望 2009/04/02 set to 95 from 110 '前期繰越収支差額が隠れてしまうため修正 2009/06/10
            WColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            WColumn.DefaultCellStyle.Font = New System.Drawing.Font("ＭＳ　ゴシック", 9)
            gridZandaka.Columns.Add(WColumn)

            WColumn = New DataGridViewTextBoxColumn
            WColumn.HeaderText = "前月残"
            WColumn.Visible = False
            gridZandaka.Columns.Add(WColumn)

            WColumn = New DataGridViewTextBoxColumn
            WColumn.HeaderText = "借方累計"
            WColumn.Visible = False
            gridZandaka.Columns.Add(WColumn)

            WColumn = New DataGridViewTextBoxColumn
            WColumn.HeaderText = "貸方累計"
            WColumn.Visible = False
            gridZandaka.Columns.Add(WColumn)

            WColumn = New DataGridViewTextBoxColumn
            WColumn.HeaderText = "固定コード"
            WColumn.Visible = False
            gridZandaka.Columns.Add(WColumn)

            WColumn = New DataGridViewTextBoxColumn
            WColumn.HeaderText = "親レコード"
            WColumn.Visible = False
            gridZandaka.Columns.Add(WColumn)

            WColumn = New DataGridViewTextBoxColumn
            WColumn.HeaderText = "印刷科目名"
            WColumn.Visible = False
            gridZandaka.Columns.Add(WColumn)

            WColumn = New DataGridViewTextBoxColumn
            WColumn.HeaderText = "ｻｰﾋﾞｽ区分間"
            WColumn.Width = 110                                    '利用者要望 2009/04/02
            WColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            WColumn.DefaultCellStyle.Font = New System.Drawing.Font("ＭＳ　ゴシック", 9)
            gridZandaka.Columns.Add(WColumn)

            WColumn = New DataGridViewTextBoxColumn
            WColumn.HeaderText = "拠点区分間"
            WColumn.Width = 110                                    '利用者要望 2009/04/02
            WColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            WColumn.DefaultCellStyle.Font = New System.Drawing.Font("ＭＳ　ゴシック", 9)
            gridZandaka.Columns.Add(WColumn)

            WColumn = New DataGridViewTextBoxColumn
            WColumn.Width = 110
            WColumn.HeaderText = "事業区分間"
            WColumn.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            WColumn.DefaultCellStyle.Font = New System.Drawing.Font("ＭＳ　ゴシック", 9)
            gridZandaka.Columns.Add(WColumn)

            WColumn = New DataGridViewTextBoxColumn
            WColumn.HeaderText = "消費税区分"
            WColumn.Visible = False
            gridZandaka.Columns.Add(WColumn)

            WColumn = New DataGridViewTextBoxColumn
            WColumn.HeaderText = "手動内部取引"
            WColumn.Visible = False
            gridZandaka.Columns.Add(WColumn)

            gridZandaka.Columns(2).FillWeight = 1.0!
            ' Freezing column 2 also freezes the columns to its left, so the code, name and first
            ' amount stay in view while the user scrolls sideways.
            gridZandaka.Columns(2).Frozen = True
        Finally
            gridZandaka.ResumeLayout()
        End Try

        ' The row template only affects rows added later, so the fill routines that ReView runs
        ' after this get 20-pixel rows.
        gridZandaka.RowTemplate.Height = 20

    End Sub

    ''' <summary>
    ''' True enables the amount inputs with the window background colour (SystemColors.Window). False
    ''' greys them with the button-face colour (SystemColors.Control). btnAutoSum is not touched here.
    ''' </summary>
    Private Sub EditMode(ByRef Switch_Renamed As Boolean)


        ' Both branches switch the same labels, amount boxes, buttons and checkbox. A change to
        ' the set of edit controls must be made in both.
        Select Case Switch_Renamed

            Case True

                Label6.Enabled = True
                Label7.Enabled = True

                lblCodeView.Enabled = True
                lblKamokuView.Enabled = True
                txtTopZandaka.Enabled = True
                txtTax99.Enabled = True
                txtTax98.Enabled = True
                txtTax97.Enabled = True
                comCancel.Enabled = True
                comAddNew.Enabled = True
                CheckBoxNaibu.Enabled = True

                txtTopZandaka.BackColor = System.Drawing.SystemColors.Window
                txtTax99.BackColor = System.Drawing.SystemColors.Window
                txtTax98.BackColor = System.Drawing.SystemColors.Window
                txtTax97.BackColor = System.Drawing.SystemColors.Window

            Case False

                Label6.Enabled = False
                Label7.Enabled = False

                lblCodeView.Enabled = False
                lblKamokuView.Enabled = False
                txtTopZandaka.Enabled = False
                comCancel.Enabled = False
                comAddNew.Enabled = False

                txtTax99.Enabled = False
                txtTax98.Enabled = False
                txtTax97.Enabled = False
                CheckBoxNaibu.Enabled = False

                txtTopZandaka.BackColor = System.Drawing.SystemColors.Control
                txtTax99.BackColor = System.Drawing.SystemColors.Control
                txtTax98.BackColor = System.Drawing.SystemColors.Control
                txtTax97.BackColor = System.Drawing.SystemColors.Control

        End Select

    End Sub

    ''' <summary>
    ''' Blanks the edit panel and clears the checkbox without changing EditMode. SelectionChanged
    ''' does the same clearing inline.
    ''' </summary>
    Private Sub ClearText()

        lblKoteiCode.Text = ""
        lblCodeView.Text = ""
        lblKamokuView.Text = ""
        txtTopZandaka.Text = ""
        txtTax99.Text = ""
        txtTax98.Text = ""
        txtTax97.Text = ""
        lblTaxKubun.Text = ""
        CheckBoxNaibu.Checked = False

    End Sub

    ''' <summary>
    ''' Closes the two shared recordsets if they are open. It then carries each opening balance into
    ''' the previous-year column for business-type accounts (fixed code below 300000) and three
    ''' extra fixed codes. DispType_2 shows 前年度残高 in column 2, so the next fill shows the values
    ''' copied here.
    ''' </summary>
    Private Sub frmEnt_Zandaka_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        Dim RS As ADODB.Recordset

        Dim sqladd As System.Text.StringBuilder

        If RS_PubGetTotalCode.State Then RS_PubGetTotalCode.Close()

        If RS_PubGetKamokuPrice.State Then RS_PubGetKamokuPrice.Close()


        sqladd = New System.Text.StringBuilder()
        sqladd.AppendLine("SELECT")
        sqladd.AppendLine("  *")
        sqladd.AppendLine("FROM")
        sqladd.AppendLine("  M_科目金額")
        sqladd.AppendLine("WHERE")
        sqladd.AppendLine("  固定コード < " & 300000)            '事業区分科目
        sqladd.AppendLine("  OR 固定コード = " & 990100) '次期繰越収支差額を含む
        sqladd.AppendLine("  OR 固定コード = " & 990000)         '預金を含む
        sqladd.AppendLine("  OR 固定コード = " & 990200)    '預金(封鎖残高)を含む
        sqladd.AppendLine("ORDER BY")
        sqladd.AppendLine("  固定コード")

        RS = New ADODB.Recordset

        ' A keyset cursor with pessimistic locking lets each row be updated in place as the loop
        ' moves through the rows.
        RS.Open(sqladd.ToString(), DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
        Try

            If RS.EOF = False Then
                Do Until RS.EOF = True

                    ' 前事業年度残高に金額を代入 2009/04/11
                    RS.Fields("前年度残高").Value = RS.Fields("期首残高").Value

                    RS.Update()
                    RS.MoveNext()

                Loop
            End If

        Finally
            RS.Close()
        End Try

        ' Cancel was read from the event and is written back unchanged, so this handler never
        ' stops the form from closing.
        eventArgs.Cancel = Cancel


    End Sub

    ''' <summary>
    ''' Loads the current row into the edit panel, as SelectionChanged does. Amounts go through
    ''' DelKakko and are then formatted with thousands separators; for example, 1234567 becomes
    ''' "1,234,567". A row without a numeric fixed code leaves the panel as it was.
    ''' </summary>
    Private Sub gridZandaka_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gridZandaka.DoubleClick

        Dim i As Integer
        Dim iKoteiCode As Integer

        i = gridZandaka.CurrentCell.RowIndex

        If IsNumeric(gridZandaka.Item(6, i).Value) Then

            iKoteiCode = CInt(gridZandaka.Item(6, i).Value)

            lblKoteiCode.Text = iKoteiCode.ToString
            lblCodeView.Text = Trim(gridZandaka.Item(0, i).Value)
            lblKamokuView.Text = Trim(gridZandaka.Item(1, i).Value)
            '利用者要望 2009/04/02
            txtTopZandaka.Text = VB6.Format(DelKakko(gridZandaka.Item(2, i).Value), "#,##0")
            txtTax99.Text = VB6.Format(DelKakko(gridZandaka.Item(9, i).Value), "#,##0")
            txtTax98.Text = VB6.Format(DelKakko(gridZandaka.Item(10, i).Value), "#,##0")
            txtTax97.Text = VB6.Format(DelKakko(gridZandaka.Item(11, i).Value), "#,##0")

            lblTaxKubun.Text = Trim(gridZandaka.Item(12, i).Value)

            ' The cell holds 1 for a manual internal trade. An empty cell fails the comparison and
            ' unchecks the box.
            If gridZandaka.Item(13, i).Value = 1 Then
                CheckBoxNaibu.Checked = True
            Else
                CheckBoxNaibu.Checked = False
            End If

            ' Rows flagged in column 7 always open read-only. Other rows are editable only when
            ' the fixed code is not negative, and in that case focus goes to the opening-balance
            ' box.
            If gridZandaka.Item(7, i).Value Then
                EditMode(False)
            Else
                If iKoteiCode >= 0 Then
                    EditMode(True)
                    txtTopZandaka.Focus()
                Else
                    EditMode(False)
                End If
            End If

        End If

    End Sub

    Private Sub gridZandaka_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles gridZandaka.KeyPress

        ' Enter (character 13) on the grid does the same as a double click. The focus check also
        ' covers a spacer row, where the panel keeps whatever enabled state it already had.
        If e.KeyChar = ChrW(13) Then

            gridZandaka_DoubleClick(gridZandaka, New System.EventArgs())
            If txtTopZandaka.Enabled = True Then
                txtTopZandaka.Focus()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Redraws the grid for the selected account view and tries to keep the same top row in view.
    ''' If no option is checked, DisplayType stays 0 and the first view is drawn.
    ''' </summary>
    Private Sub ReView()

        Dim DisplayType As Integer
        Dim SaveTopIndex As Integer

        '-------------------------------------------------------------------------

        SaveTopIndex = gridZandaka.FirstDisplayedScrollingRowIndex

        If optKamokuBS.Checked = True Then
            DisplayType = 0
        ElseIf optKamokuCF.Checked = True Then
            DisplayType = 1
        ElseIf optKamokuPL.Checked = True Then
            DisplayType = 2
        End If

        ' Rows are cleared before SetGridCaption rebuilds the columns, and each fill routine then
        ' adds rows against the new layout.
        gridZandaka.Rows.Clear()

        Call SetGridCaption()

        Select Case DisplayType
            Case 0
                Call DispType_0()

            Case 1
                Call DispType_1()
            Case 2
                Call DispType_2()
        End Select

        ' The fill routines reset the scroll to the top, so the index saved before the rebuild is
        ' put back last.
        gridZandaka.FirstDisplayedScrollingRowIndex = SaveTopIndex

    End Sub

    Private Sub gridZandaka_SelectionChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles gridZandaka.SelectionChanged

        Dim i As Integer

        Dim iKoteiCode As Integer
        Dim blnGyaku As Boolean

        ' Mono raises SelectionChanged while it builds the grid, before any cell is current (as frmEnt_Yosan's twin does)
        ' or before SetGridCaption has added the 14 columns read below.
        If gridZandaka.CurrentCell Is Nothing OrElse gridZandaka.ColumnCount < 14 Then Exit Sub
        ' Column 6 decides everything below. Spacer rows and rows without a numeric fixed code
        ' clear and disable the panel, then return.
        i = gridZandaka.CurrentCell.RowIndex

        If IsNumeric(gridZandaka.Item(6, i).Value) = False Then
            Call EditMode(False)
            lblKoteiCode.Text = ""
            lblCodeView.Text = ""
            lblKamokuView.Text = ""
            txtTopZandaka.Text = ""
            txtTax99.Text = ""
            txtTax98.Text = ""
            txtTax97.Text = ""
            lblTaxKubun.Text = ""
            CheckBoxNaibu.Checked = False

            gridZandaka.Focus()
            Exit Sub
        End If

        iKoteiCode = CInt(gridZandaka.Item(6, i).Value)
        ' The column 7 flag, set from ParentRecord or forced by DispType_2, makes the row
        ' read-only even when its fixed code is valid.
        blnGyaku = CBool(gridZandaka.Item(7, i).Value)

        '科目金額編集モードの   ＯＮ／ＯＦＦ
        If blnGyaku = True Then
            EditMode(False)
        Else
            If iKoteiCode >= 0 Then
                '科目金額編集モードの   ＯＮ／ＯＦＦ
                EditMode(True)
            Else
                EditMode(False)
            End If
        End If

        ' The panel is filled only for non-negative fixed codes. Negative ones blank it, and only
        ' this branch also hides btnAutoSum.
        If iKoteiCode >= 0 Then
            lblKoteiCode.Text = iKoteiCode.ToString
            lblCodeView.Text = Trim(gridZandaka.Item(0, i).Value)
            lblKamokuView.Text = Trim(gridZandaka.Item(1, i).Value)
            '利用者要望 2009/04/02
            txtTopZandaka.Text = VB6.Format(DelKakko(gridZandaka.Item(2, i).Value), "#,##0")
            txtTax99.Text = VB6.Format(DelKakko(gridZandaka.Item(9, i).Value), "#,##0")
            txtTax98.Text = VB6.Format(DelKakko(gridZandaka.Item(10, i).Value), "#,##0")
            txtTax97.Text = VB6.Format(DelKakko(gridZandaka.Item(11, i).Value), "#,##0")
            lblTaxKubun.Text = Trim(gridZandaka.Item(12, i).Value)

            If gridZandaka.Item(13, i).Value = 1 Then
                CheckBoxNaibu.Checked = True
            Else
                CheckBoxNaibu.Checked = False
            End If
        Else

            lblKoteiCode.Text = ""
            lblCodeView.Text = ""
            lblKamokuView.Text = ""
            txtTopZandaka.Text = ""
            txtTax99.Text = ""
            txtTax98.Text = ""
            txtTax97.Text = ""
            lblTaxKubun.Text = ""
            btnAutoSum.Visible = False
            CheckBoxNaibu.Checked = False

        End If

        ' Focus goes back to the grid so that arrow keys keep moving the selection after the panel
        ' has been filled.
        gridZandaka.Focus()

    End Sub

    ''' <summary>
    ''' LookUpFlag is reset on every key typed into the search box. While SearchFlag is set, Enter
    ''' runs the search and the key is swallowed by setting it to 0 and marking it Handled. Other
    ''' keys, and all keys when SearchFlag is off, pass through unchanged.
    ''' </summary>
    Private Sub txtSearch_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSearch.KeyPress

        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        LookUpFlag = False

        If SearchFlag Then
            If KeyAscii = System.Windows.Forms.Keys.Enter Then
                Call comSearch_Click(comSearch, New System.EventArgs())
                KeyAscii = 0
            End If

            eventArgs.KeyChar = Chr(KeyAscii)

            If KeyAscii = 0 Then eventArgs.Handled = True

        End If

    End Sub

    ''' <summary>
    ''' Selecting the whole text on entry means a typed amount replaces the old value instead of
    ''' being inserted into it.
    ''' </summary>
    Private Sub txtTopZandaka_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTopZandaka.Enter

        With txtTopZandaka

            .SelectionStart = 0
            .SelectionLength = Len(.Text)

        End With

    End Sub


End Class
