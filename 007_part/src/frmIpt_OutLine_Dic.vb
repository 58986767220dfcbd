' A pick-list dialog over the M_摘要 table. The owner calls SetTargetIndex to hand over a
' destination text box and up to two 適用科目 codes, then shows the dialog. Each activation reloads
' the grid, filtered by the global BusinessType and, when the check box is on, by those codes.
' Every load goes through ViewFlexGrid, which rebuilds the three grid columns, adds one row per
' record and enables or disables the grid and buttons by whether any rows came back. Kana radio
' buttons narrow the list, the number and search boxes jump to a row, and OK or a double-click
' writes the chosen 摘要 into the destination box.
Imports VB = Microsoft.VisualBasic
Imports ADODB
Imports System.Text


Partial Friend Class frmIpt_OutLine_Dic
    Inherits System.Windows.Forms.Form
    Dim TargetIndex As Short
    ''' <summary>
    ''' Code from SetTargetIndex, 0 when none was given, concatenated straight into the 適用科目 filters
    ''' built by the check box handler, the activation handler and KanaSearch.
    ''' </summary>
    Dim TargetKoteiCode_1 As Integer
    Dim TargetKoteiCode_2 As Integer
    ''' <summary>
    ''' Box that comOk_Click writes into; only SetTargetIndex sets it, so that call has to come
    ''' before the user can press OK.
    ''' </summary>
    Dim TargetTextBox As Windows.Forms.TextBox

    ''' <summary>
    ''' Unchecked lists every row and Checked keeps rows whose 適用科目 equals either target code.
    ''' Neither query filters by BusinessType, which the KanaSearch(10) reload below adds.
    ''' </summary>
    Private Sub chkViewType_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkViewType.CheckStateChanged
        Dim strSQL As New StringBuilder

        If chkViewType.CheckState = CheckState.Unchecked Then
            strSQL.AppendLine("SELECT")
            strSQL.AppendLine("  *")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine("  M_摘要")
            strSQL.AppendLine("ORDER BY")
            strSQL.AppendLine("  コード")
        ElseIf chkViewType.CheckState = CheckState.Checked Then
            strSQL.AppendLine("SELECT")
            strSQL.AppendLine("  *")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine("  M_摘要")
            strSQL.AppendLine("WHERE")
            strSQL.AppendLine("  M_摘要.適用科目 = " & TargetKoteiCode_1 & " OR M_摘要.適用科目 = " & TargetKoteiCode_2)
            strSQL.AppendLine("ORDER BY")
            strSQL.AppendLine("  コード")
        End If

        ViewFlexGrid(strSQL)
        ' Checking "全て" reruns KanaSearch(10), which adds the business-type filter. If that
        ' button is already checked, KanaSearch(10) is called directly.
        If _optKana_10.Checked Then
            Call KanaSearch(10)
        Else
            _optKana_10.Checked = True
        End If
    End Sub

    Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
        Me.Close()
    End Sub

    Private Sub comClose_KeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles comClose.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
    End Sub

    Private Sub comMove_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comMove.Click
        Dim wkIndex As Short
        ' Enter in txtNo calls this handler directly, so this test stops a jump on a grid that the
        ' last load left empty and disabled.
        If comMove.Enabled = False Then Exit Sub
        ' An empty box only moves focus to the grid; the IsNumeric test below then returns.
        If Trim(txtNo.Text) = "" Then
            grdTekiyou.Focus()
        End If
        If Not IsNumeric(Trim(txtNo.Text)) Then Exit Sub
        With grdTekiyou
            For wkIndex = 0 To .RowCount - 1
                ' The first row whose No. cell equals the typed number wins; with no match,
                ' selection and focus stay as they were.
                If .Item(0, wkIndex).Value = Trim(txtNo.Text) Then
                    .Rows(wkIndex).Selected = True
                    .CurrentCell = grdTekiyou(0, wkIndex)
                    .Focus()
                    Exit For
                End If
            Next
        End With
    End Sub

    Private Sub comOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comOk.Click
        ' CurrentRow has to exist. ViewFlexGrid disables this button and the grid when a load
        ' returns no rows, which keeps both this path and the double-click path off an empty grid.
        Dim wkIndex As Short = grdTekiyou.CurrentRow.Index
        TargetTextBox.Text = ""
        ' Because the box was emptied on the line before, Left and Mid both return empty strings,
        ' so the box ends up holding only the trimmed 摘要 (column 1) of the current row.
        TargetTextBox.Text = Microsoft.VisualBasic.Left(TargetTextBox.Text, TargetTextBox.SelectionStart) & Trim(grdTekiyou.Item(1, wkIndex).Value) & Microsoft.VisualBasic.Mid(TargetTextBox.Text, TargetTextBox.SelectionStart + 1)
        ' Ends the dialog through DialogResult (Mono keeps a hidden modal dialog running). The
        ' Escape key in the grid ends it the same way.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub comSearch_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comSearch.Click
        Dim wkIndex As Short

        If comSearch.Enabled = False Then Exit Sub
        If Trim(txtSearch.Text) = "" Then Exit Sub

        With grdTekiyou
            For wkIndex = 0 To .RowCount - 1
                ' Matches anywhere inside the hidden カナ分類 column (index 2), not the visible 摘要
                ' text. For example, typing ｶ selects the first row whose カナ分類 contains ｶ at any
                ' position.
                If InStr(1, .Item(2, wkIndex).Value, Trim(txtSearch.Text)) > 0 Then
                    .Rows(wkIndex).Selected = True
                    .CurrentCell = grdTekiyou.Item(0, wkIndex)
                    .Focus()
                    Exit For
                End If
            Next
        End With
    End Sub

    ''' <summary>
    ''' Runs on every activation, not only the first, so both text boxes are cleared and the grid is
    ''' reloaded each time the dialog regains focus.
    ''' Shown runs it too, for a platform that raises no Activated for a window it opens.
    ''' </summary>
    Private Sub frmIpt_OutLine_Dic_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated, Me.Shown
        Dim viewType As Short

        Dim strSQL As New StringBuilder

        txtNo.Text = ""
        txtSearch.Text = ""

        ' Me.Owner is read without a Nothing check, so the dialog has to be shown with an owner.
        ' Under frmMon_OutLine the check box is hidden and forced off, and viewType keeps its
        ' initial 0.
        If Me.Owner.Name = "frmMon_OutLine" Then
            chkViewType.Visible = False
            chkViewType.CheckState = CheckState.Unchecked
        Else
            chkViewType.Visible = True
            ' Reads the state that FormClosing saved, defaulting to 0 (Unchecked); 1 means
            ' Checked.
            viewType = CShort(GetSetting(ExeName, "OUT_LINE_DIC", "chkViewType_VAL", 0))
            ' Assigning a state that differs from the current one raises
            ' chkViewType_CheckStateChanged, which loads the grid on its own before the query
            ' below reloads it.
            chkViewType.CheckState = viewType
        End If

        ' 0 filters by BusinessType only, and 1 also requires 適用科目 to equal either target code. A
        ' row whose 事業区分 is NULL passes both.
        If viewType = 0 Then
            strSQL.AppendLine("SELECT")
            strSQL.AppendLine("  *")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine("  M_摘要")
            strSQL.AppendLine("WHERE")
            strSQL.AppendLine("  事業区分 = " & BusinessType & " OR 事業区分 IS NULL")
            strSQL.AppendLine("ORDER BY")
            strSQL.AppendLine("  コード")
        ElseIf viewType = 1 Then
            strSQL.AppendLine("SELECT")
            strSQL.AppendLine("  *")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine("  M_摘要")
            strSQL.AppendLine("WHERE")
            strSQL.AppendLine("  ((M_摘要.適用科目 = " & TargetKoteiCode_1 & ") OR (M_摘要.適用科目 = " & TargetKoteiCode_2 & "))")
            strSQL.AppendLine("  AND ((M_摘要.事業区分 = " & BusinessType & ") OR (M_摘要.事業区分 IS NULL))")
            strSQL.AppendLine("ORDER BY")
            strSQL.AppendLine("  コード")
        End If

        ViewFlexGrid(strSQL)

        With grdTekiyou
            ' The first row is selected only when the load returned any rows; an empty result has
            ' already disabled the grid, so the focus call below is skipped too.
            If .RowCount > 0 Then
                .Rows(0).Selected = True
            End If
        End With

        If grdTekiyou.Enabled = True Then grdTekiyou.Focus()
    End Sub

    ''' <summary>
    ''' Stores the destination box and codes in the fields that the query builders and comOk_Click
    ''' read. An empty code string becomes 0, and any other string is converted to Integer on
    ''' assignment.
    ''' </summary>
    Public Sub SetTargetIndex(ByVal OwnerForm As Windows.Forms.Form, ByRef Com_TextBox As System.Windows.Forms.TextBox, ByRef Index As Short, Optional ByRef KoteiCode_1 As String = "", Optional ByRef KoteiCode_2 As String = "")
        TargetTextBox = Com_TextBox
        TargetIndex = Index
        TargetKoteiCode_1 = IIf(KoteiCode_1 = "", 0, KoteiCode_1)
        TargetKoteiCode_2 = IIf(KoteiCode_2 = "", 0, KoteiCode_2)
    End Sub

    Private Sub frmIpt_OutLine_Dic_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' GetKeiriName's result is appended to the designer title on every load.
        Me.Text = Me.Text & " - " & GetKeiriName()

        '入力画面の「入力No」を取得し、画面のTopとLeftを設定

        Me.Top = frmIpt_Denpyo.Top
        ' Together with Top above, this copies the position of the frmIpt_Denpyo default instance,
        ' so both forms share a top-left corner.
        Me.Left = frmIpt_Denpyo.Left

        '印刷用に他のフォームを取得した場合の設定
        TargetForm = Me

        TargetForm = Nothing

    End Sub

    ''' <summary>
    ''' Rebuilds the columns in the fixed order 0 No., 1 摘要, 2 hidden カナ分類. ViewFlexGrid fills cells
    ''' by these indexes, and the move, OK and search handlers read by them, so reordering the
    ''' columns here breaks all four.
    ''' </summary>
    Private Sub SetGrid()
        grdTekiyou.Columns.Clear()
        grdTekiyou.SuspendLayout()
        Try
            With grdTekiyou
                Dim datetext As New DataGridViewTextBoxColumn
                With datetext
                    .HeaderText = "No."
                    .Width = 30
                    .DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                    .DefaultCellStyle.Font = New Font(grdTekiyou.DefaultCellStyle.Font.FontFamily, 9)
                End With
                .Columns.Add(datetext)
                Dim cd As New DataGridViewTextBoxColumn
                With cd
                    .HeaderText = "摘　　要"
                    .Width = 350
                    .DefaultCellStyle.Font = New Font(grdTekiyou.DefaultCellStyle.Font.FontFamily, 9)
                End With
                .Columns.Add(cd)
                Dim nm As New DataGridViewTextBoxColumn
                With nm
                    .HeaderText = "カナ分類"
                    .Visible = False
                End With
                .Columns.Add(nm)
            End With
        Finally
            grdTekiyou.ResumeLayout()
        End Try
        grdTekiyou.RowTemplate.Height = 20
    End Sub

    Private Sub ViewFlexGrid(ByRef strSQL As StringBuilder)
        SetGrid()
        Dim intRow As Short
        Dim rsData As New ADODB.Recordset
        ' The forward-only, read-only cursor on the shared DB connection reads each record once,
        ' in the ORDER BY コード of the caller's query.
        Call rsData.Open(strSQL.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

        grdTekiyou.SuspendLayout()
        Try
            With rsData
                ' On an empty result the grid and the OK, move and search buttons are disabled, so
                ' none of their handlers can act on a grid with no rows. The next non-empty load
                ' enables them again.
                If Not .EOF Then
                    With grdTekiyou
                        While Not rsData.EOF
                            Dim row As New DataGridViewRow
                            row.CreateCells(grdTekiyou)
                            intRow = .Rows.Add(row)
                            ' DBNull fields become empty strings, so the later Trim, InStr and
                            ' comparison calls always get text.
                            .Item(0, intRow).Value = IIf(IsDBNull(rsData.Fields("コード").Value) = True, "", rsData.Fields("コード").Value)
                            .Item(1, intRow).Value = IIf(IsDBNull(rsData.Fields("摘要").Value) = True, "", rsData.Fields("摘要").Value)
                            .Item(2, intRow).Value = IIf(IsDBNull(rsData.Fields("カナ分類").Value) = True, "", rsData.Fields("カナ分類").Value)
                            rsData.MoveNext()
                        End While
                    End With
                    grdTekiyou.Enabled = True
                    comOk.Enabled = True
                    comMove.Enabled = True
                    comSearch.Enabled = True
                Else
                    grdTekiyou.Enabled = False
                    comOk.Enabled = False
                    comMove.Enabled = False
                    comSearch.Enabled = False
                End If
            End With
        Finally
            ' Closed in Finally, so the recordset is released even if filling a row throws.
            rsData.Close()
        End Try

        ' Colouring runs after the rows exist, on every load.
        Call ColorGrid(grdTekiyou, &HFFECEC)

        grdTekiyou.DefaultCellStyle.Font = New Font(grdTekiyou.DefaultCellStyle.Font.FontFamily, 9)
        grdTekiyou.AllowUserToResizeColumns = False
        grdTekiyou.AllowUserToResizeRows = False
        grdTekiyou.ResumeLayout()
    End Sub

    Private Sub frmIpt_OutLine_Dic_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Cancel is read and written back unchanged, so closing is never stopped here. The
        ' SaveSetting call stores the numeric CheckState text under the key the activation handler
        ' reads, so the next activation restores the check box.
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        '****************************************
        '   終了時に表示区分を保存
        '****************************************
        Call SaveSetting(ExeName, "OUT_LINE_DIC", "chkViewType_VAL", CStr(chkViewType.CheckState))
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub txtNo_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtNo.Enter
        With txtNo
            ' Selecting the whole number on entry makes typing replace it.
            .SelectionStart = 0
            .SelectionLength = Len(.Text)
            .Focus()
        End With
    End Sub

    Private Sub txtNo_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtNo.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Enter runs the jump first; since 13 lies outside the allowed set below, the key is then
        ' swallowed.
        If KeyAscii = 13 Then Call comMove_Click(comMove, New System.EventArgs())

        ' Only digits (48-57), backspace (8) and period (46) pass. Anything else, for example 'a'
        ' (97), becomes 0 and is marked handled, so it never reaches the box.
        If (48 <= KeyAscii And KeyAscii <= 57) Or KeyAscii = 8 Or KeyAscii = 46 Then
        Else
            KeyAscii = 0
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtSearch_Enter(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles txtSearch.Enter
        With txtSearch
            .SelectionStart = 0
            .SelectionLength = Len(.Text)
            .Focus()
        End With
    End Sub

    Private Sub txtSearch_KeyPress(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtSearch.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        ' Enter runs the search. KeyAscii is never changed here, so no key is filtered and Handled
        ' is set only for a NUL character.
        If KeyAscii = 13 Then Call comSearch_Click(comSearch, New System.EventArgs())
        eventArgs.KeyChar = Chr(KeyAscii)

        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub grdTekiyou_DoubleClick(sender As Object, e As EventArgs) Handles grdTekiyou.DoubleClick
        ' A double-click acts exactly like OK; a disabled grid receives no double-clicks.
        Call comOk_Click(comOk, New System.EventArgs())
    End Sub

    Private Sub grdTekiyou_KeyDown(sender As Object, e As KeyEventArgs) Handles grdTekiyou.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                ' Setting DialogResult ends the modal dialog with Cancel and leaves the
                ' destination box untouched.
                Me.DialogResult = DialogResult.Cancel
        End Select

    End Sub

    Private Sub grdTekiyou_KeyPress(sender As Object, e As KeyPressEventArgs) Handles grdTekiyou.KeyPress
    End Sub

    ''' <summary>
    ''' Index 0 to 9 selects a kana group whose text becomes a LIKE bracket class on the first
    ''' character of カナ分類, and 10 lists every row. Both branches keep the BusinessType filter and,
    ''' while the check box is on, the target-code filter.
    ''' </summary>
    Private Sub KanaSearch(ByVal index As Short)
        Dim KanaData(10) As String
        Dim strSQL As New StringBuilder
        ' The wait cursor covers the query and the grid fill and is reset after ViewFlexGrid
        ' returns.
        System.Windows.Forms.Cursor.Current = Cursors.WaitCursor
        KanaData(0) = "ｱ-ｵ"
        KanaData(1) = "ｶ-ｺﾞ"
        KanaData(2) = "ｻ-ｿﾞ"
        KanaData(3) = "ﾀ-ﾄﾞ"
        KanaData(4) = "ﾅ-ﾉ"
        KanaData(5) = "ﾊ-ﾎﾞ"
        KanaData(6) = "ﾏ-ﾓ"
        KanaData(7) = "ﾔ-ﾖ"
        KanaData(8) = "ﾗ-ﾛ"
        KanaData(9) = "ﾜ"
        If (index = 10) Then
            strSQL.AppendLine("SELECT")
            strSQL.AppendLine("  *")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine("  M_摘要")
            strSQL.AppendLine("WHERE")
            strSQL.AppendLine("  (事業区分 = " & BusinessType & " OR 事業区分 IS NULL)")
            If chkViewType.CheckState = CheckState.Checked Then
                strSQL.AppendLine("  AND (M_摘要.適用科目 = " & TargetKoteiCode_1 & " OR M_摘要.適用科目 = " & TargetKoteiCode_2 & ")")
            End If
            strSQL.AppendLine("ORDER BY")
            strSQL.AppendLine("  コード")
        Else
            strSQL.AppendLine("SELECT")
            strSQL.AppendLine("  *")
            strSQL.AppendLine("FROM")
            strSQL.AppendLine("  M_摘要")
            strSQL.AppendLine("WHERE")
            ' For example, index 1 gives カナ分類 LIKE '[ｶ-ｺﾞ]%', so only rows whose カナ分類 starts with
            ' a character from that class remain.
            strSQL.AppendLine("  カナ分類 LIKE '[" & KanaData(index) & "]%'")
            strSQL.AppendLine("  AND (事業区分 = " & BusinessType & " OR 事業区分 IS NULL)")
            If chkViewType.CheckState = CheckState.Checked Then
                strSQL.AppendLine("  AND (M_摘要.適用科目 = " & TargetKoteiCode_1 & " OR M_摘要.適用科目 = " & TargetKoteiCode_2 & ")")
            End If
            strSQL.AppendLine("ORDER BY")
            strSQL.AppendLine("  コード")
        End If

        ViewFlexGrid(strSQL)

        System.Windows.Forms.Cursor.Current = Cursors.Default
    End Sub

    Private Sub optKana_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _optKana_0.CheckedChanged, _optKana_1.CheckedChanged, _optKana_2.CheckedChanged, _optKana_3.CheckedChanged, _optKana_4.CheckedChanged, _optKana_5.CheckedChanged, _optKana_6.CheckedChanged, _optKana_7.CheckedChanged, _optKana_8.CheckedChanged, _optKana_9.CheckedChanged, _optKana_10.CheckedChanged
        ' Shared by all eleven buttons and raised when one turns off as well as when one turns on.
        ' Each call re-reads which button is checked; with none checked, Index stays 0 and the
        ' first kana group is queried.
        Dim Index As Short = 0

        If _optKana_0.Checked Then
            Index = 0
        ElseIf _optKana_1.Checked Then
            Index = 1
        ElseIf _optKana_2.Checked Then
            Index = 2
        ElseIf _optKana_3.Checked Then
            Index = 3
        ElseIf _optKana_4.Checked Then
            Index = 4
        ElseIf _optKana_5.Checked Then
            Index = 5
        ElseIf _optKana_6.Checked Then
            Index = 6
        ElseIf _optKana_7.Checked Then
            Index = 7
        ElseIf _optKana_8.Checked Then
            Index = 8
        ElseIf _optKana_9.Checked Then
            Index = 9
        ElseIf _optKana_10.Checked Then
            Index = 10
        End If

        Call KanaSearch(Index)
    End Sub

    Private Sub frmIpt_OutLine_Dic_Move(sender As Object, e As EventArgs) Handles Me.Move
        ' Only when owned by frmIpt_Denpyo is its framDenpyou panel refreshed, and that happens on
        ' every move of this dialog.
        If Me.Owner Is Nothing = False Then
            If Me.Owner.Name = frmIpt_Denpyo.Name Then
                ' The cast relies on the name check above.
                Dim w_frmIpt_Denpyo As frmIpt_Denpyo = Me.Owner
                w_frmIpt_Denpyo.framDenpyou.Refresh()

            End If
        End If

    End Sub
End Class
