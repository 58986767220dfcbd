' Handles entry in the six visible detail rows of a slip and keeps each row's values in the 64-row
' StrData table. Each box's Tag gives its slot 0–5, and labelNumber gives the 1-based StrData row;
' 0 or less means the slot has no row. Enter handlers prepare shared state for comKamokuSearch
' (Kamoku position and tab, SendControl1–5, LastInputType/Index, TargetControl). KeyPress handlers
' filter characters, KeyDown with Delete clears one side, and Leave handlers normalise text into
' fixed columns (A side 0–6 and 18, B side 7–13 and 19, 摘要 14, 種別 15). NowEdit is raised only
' while NowScrolling is False, because VScroll1_Change rewrites every box from StrData, and
' DispTotal re-sums columns 6 and 13.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmIpt_Denpyo
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared by the six A-side rate boxes. Text that is not numeric empties both the box and
    ''' column 4. Numeric text is rewritten with the "#" pattern, which rounds to a whole number
    ''' (for example "8.0" becomes "8"), before it is stored.
    ''' </summary>
    Private Sub txtTariffA_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtTariffA_1.Leave, _txtTariffA_2.Leave, _txtTariffA_3.Leave, _txtTariffA_4.Leave, _txtTariffA_0.Leave, _txtTariffA_5.Leave
        Dim sender As System.Windows.Forms.TextBox = eventSender
        Dim Index As Integer
        Dim DenRow As Integer
        Index = CInt(sender.Tag)
        DenRow = CInt(DenpyoMeisai(Index).labelNumber.Text)
        ' A slot with no row stores nothing, but focus still moves to the amount box, as on the
        ' normal path.
        If DenRow <= 0 Then DenpyoMeisai(Index).textMoneyA.Focus() : Exit Sub
        ' Converts the 1-based label to the 0-based StrData index; for example, label "3"
        ' addresses row 2.
        DenRow = DenRow - 1
        If IsNumeric(DenpyoMeisai(Index).textTariffA.Text) = False Then
            DenpyoMeisai(Index).textTariffA.Text = ""
            StrData(DenRow, 4) = ""
        Else
            DenpyoMeisai(Index).textTariffA.Text = VB6.Format(DenpyoMeisai(Index).textTariffA.Text, "#")

            StrData(DenRow, 4) = DenpyoMeisai(Index).textTariffA.Text

            ' TextBox.Modified is set only by user typing, so a value that was merely reformatted
            ' or written by scrolling does not mark the slip as edited.
            If NowScrolling = False Then
                If sender.Modified Then
                    NowEdit = True
                End If
            End If
        End If

        ' Leaving the rate box always hands focus to the A amount box of the same slot, whether
        ' the input was kept or cleared.
        DenpyoMeisai(Index).textMoneyA.Focus()
    End Sub
    ''' <summary>
    ''' Selects the whole code text so typing replaces it, and disables the 科目 search while a rate
    ''' box has focus.
    ''' </summary>
    Private Sub txtTariffB_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _txtTariffB_1.Enter, _txtTariffB_2.Enter, _txtTariffB_3.Enter, _txtTariffB_4.Enter, _txtTariffB_0.Enter, _txtTariffB_5.Enter
        Dim TBB As System.Windows.Forms.TextBox
        TBB = sender
        Dim Index As Integer
        Index = CInt(TBB.Tag)
        ClearlblNumber()
        comKamokuSearch.Enabled = False
        DenpyoMeisai(Index).textTariffB.SelectionStart = 0
        DenpyoMeisai(Index).textTariffB.SelectionLength = Len(DenpyoMeisai(Index).textTariffB.Text)
        ' The sender is a text box, so no combo name matches it and every row's tax combos are
        ' hidden.
        cmbTaxTypeHide(CType(sender, System.Windows.Forms.Control))
    End Sub

    Private Sub txtTariffB_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _txtTariffB_1.KeyPress, _txtTariffB_2.KeyPress, _txtTariffB_3.KeyPress, _txtTariffB_4.KeyPress, _txtTariffB_0.KeyPress, _txtTariffB_5.KeyPress
        Dim TBB As System.Windows.Forms.TextBox
        TBB = sender
        Dim Index As Integer
        Index = CInt(TBB.Tag)

        Dim KeyAscii As Integer
        KeyAscii = Asc(e.KeyChar)
        ' Enter moves focus to the B amount box of the same slot.
        If KeyAscii = 13 Then
            DenpyoMeisai(Index).textMoneyB.Focus()
            If DenpyoMeisai(Index).textTariffB.Text <> "" Then
                KeyAscii = 0
            End If
        End If
        ' Only digits, Backspace (8) and '.' (46) get through. Any other key, Enter included,
        ' becomes character 0 and is marked Handled, so the box never receives it.
        If Not (((48 <= KeyAscii) And (KeyAscii <= 57)) Or (KeyAscii = 8) Or (KeyAscii = 46)) Then
            KeyAscii = 0
        End If
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same as the A-side rate handler, but it stores to column 11 and does not move focus.
    ''' Non-numeric input returns before the edit flag is checked.
    ''' </summary>
    Private Sub txtTariffB_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _txtTariffB_1.Leave, _txtTariffB_2.Leave, _txtTariffB_3.Leave, _txtTariffB_4.Leave, _txtTariffB_0.Leave, _txtTariffB_5.Leave
        Dim TBB As System.Windows.Forms.TextBox
        TBB = sender
        Dim Index As Integer
        Index = CInt(TBB.Tag)
        Dim DenRow As Integer
        DenRow = CInt(DenpyoMeisai(Index).labelNumber.Text)
        If DenRow <= 0 Then Exit Sub
        DenRow = DenRow - 1


        ' The unnumbered-slot check above returns silently here, unlike the A side, which still
        ' moves focus.
        If IsNumeric(DenpyoMeisai(Index).textTariffB.Text) = False Then
            DenpyoMeisai(Index).textTariffB.Text = ""
            StrData(DenRow, 11) = ""
            Exit Sub
        End If

        DenpyoMeisai(Index).textTariffB.Text = VB6.Format(DenpyoMeisai(Index).textTariffB.Text, "#")

        StrData(DenRow, 11) = DenpyoMeisai(Index).textTariffB.Text

        If NowScrolling = False Then
            If TBB.Modified Then
                NowEdit = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Entering an A code box records it as TargetControl even during form load. Once loading is
    ''' done, the handler also wires the search state to this slot's A side.
    ''' </summary>
    Private Sub txtKanjyoCodeA_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _txtKanjyoCodeA_1.Enter, _txtKanjyoCodeA_2.Enter, _txtKanjyoCodeA_3.Enter, _txtKanjyoCodeA_4.Enter, _txtKanjyoCodeA_0.Enter, _txtKanjyoCodeA_5.Enter
        Dim TB As System.Windows.Forms.TextBox
        Dim Index As Integer

        TB = sender
        Index = CInt(TB.Tag)
        TargetControl = DenpyoMeisai(Index).textKanjyoCodeA
        ClearlblNumber()

        If FormLoadNow = True Then Exit Sub
        ' Remembers the code as it was on entry, before the user types.
        OldKanjyoCode_A = TB.Text
        comKamokuSearch.Enabled = True

        ' The search window for the A side opens at Left 7000, Top 2000 on tab 0. The B side uses
        ' Left 1000 and tab 1.
        Kamoku.Left_Renamed = 7000
        Kamoku.Top = 2000
        Kamoku.Tab_Renamed = 0
        Kamoku.TabChange = False
        ' LastInputType is 0 for the A side and 1 for the B side.
        LastInputType = 0
        LastInputIndex = Index
        ' SendControl1–5 point at this slot's A-side code label, code box, name label, tax type
        ' box and rate box, giving the search the controls that make up one side of the row.
        SendControl1 = DenpyoMeisai(Index).labelKoteiCodeA
        SendControl2 = DenpyoMeisai(Index).textKanjyoCodeA
        SendControl3 = DenpyoMeisai(Index).labelKanjyoNameA
        SendControl4 = DenpyoMeisai(Index).textTaxTypeA
        SendControl5 = DenpyoMeisai(Index).textTariffA
        DenpyoMeisai(Index).textKanjyoCodeA.SelectionStart = 0
        DenpyoMeisai(Index).textKanjyoCodeA.SelectionLength = Len(DenpyoMeisai(Index).textKanjyoCodeA.Text)
        cmbTaxTypeHide(CType(sender, System.Windows.Forms.Control))
    End Sub
    ''' <summary>
    ''' Delete (46) wipes the whole A side of the row, both on screen and in StrData columns 0–6 and
    ''' 18. Every key code, Delete included, is then passed to KeyDown_Handl.
    ''' </summary>
    Private Sub txtKanjyoCodeA_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _txtKanjyoCodeA_1.KeyDown, _txtKanjyoCodeA_2.KeyDown, _txtKanjyoCodeA_3.KeyDown, _txtKanjyoCodeA_4.KeyDown, _txtKanjyoCodeA_0.KeyDown, _txtKanjyoCodeA_5.KeyDown
        Dim TB As System.Windows.Forms.TextBox

        TB = sender
        Dim Index As Integer
        Index = CInt(TB.Tag)

        Dim KeyCode As Integer = e.KeyCode
        ' The modifier bits of KeyData divided by &H10000 give Shift=1, Ctrl=2 and Alt=4; for
        ' example, Ctrl+Shift gives 3.
        Dim Shift As Integer = e.KeyData \ &H10000
        Dim SenderName As String = CType(sender, System.Windows.Forms.TextBox).Name

        Dim DenRow As Integer
        DenRow = CInt(DenpyoMeisai(Index).labelNumber.Text)
        ' For a slot without a row, neither the Delete clearing nor KeyDown_Handl runs.
        If DenRow <= 0 Then Exit Sub

        DenRow = DenRow - 1
        If KeyCode = 46 Then
            If NowScrolling = False Then
                ' The slip counts as edited only if there was a code to delete.
                If TB.Text <> "" Then
                    NowEdit = True
                End If
            End If
            DenpyoMeisai(Index).textKanjyoCodeA.Text = ""
            DenpyoMeisai(Index).labelKanjyoNameA.Text = ""
            DenpyoMeisai(Index).textMoneyA.Text = ""
            StrData(DenRow, 0) = ""
            StrData(DenRow, 1) = ""
            StrData(DenRow, 2) = ""
            StrData(DenRow, 3) = ""
            StrData(DenRow, 4) = ""
            StrData(DenRow, 5) = ""
            StrData(DenRow, 6) = ""
            StrData(DenRow, 18) = ""
            DenpyoMeisai(Index).textTaxTypeA.Text = ""
            DenpyoMeisai(Index).textTariffA.Text = ""
        End If


        KeyDown_Handl(KeyCode)
    End Sub

    ''' <summary>
    ''' Runs the 科目 search for the B code box. The old numeric code is compared with the code after
    ''' the search to decide NowEdit.
    ''' </summary>
    Private Sub txtKanjyoCodeB_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _txtKanjyoCodeB_1.DoubleClick, _txtKanjyoCodeB_2.DoubleClick, _txtKanjyoCodeB_3.DoubleClick, _txtKanjyoCodeB_4.DoubleClick, _txtKanjyoCodeB_0.DoubleClick, _txtKanjyoCodeB_5.DoubleClick
        ' 勘定科目検索処理
        Dim TB As System.Windows.Forms.TextBox

        TB = sender
        Dim Index As Integer
        Dim BeforeValue As Integer
        Index = CInt(TB.Tag)
        If IsNumeric(DenpyoMeisai(Index).textKanjyoCodeB.Text) = True Then
            BeforeValue = CInt(DenpyoMeisai(Index).textKanjyoCodeB.Text)
        End If
        ' PerformClick raises the search button's Click at once, and the comparison below runs
        ' after it returns.
        comKamokuSearch.PerformClick()

        If IsNumeric(DenpyoMeisai(Index).textKanjyoCodeB.Text) = True Then
            ' For example, a code changing from 101 to 205 sets NowEdit. A box left empty or
            ' non-numeric does not.
            If BeforeValue <> CDbl(DenpyoMeisai(Index).textKanjyoCodeB.Text) Then  '変更あり？
                NowEdit = True
            End If
        End If
        ' Replays the shared Leave handler with the B box as sender. Because that box is not
        ' textKanjyoCodeA, the handler writes columns 7–9.
        txtKanjyoCodeA_Leave(DenpyoMeisai(Index).textKanjyoCodeB, New System.EventArgs())    '月計処理
    End Sub
    Private Sub txtKanjyoCodeB_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _txtKanjyoCodeB_1.Enter, _txtKanjyoCodeB_2.Enter, _txtKanjyoCodeB_3.Enter, _txtKanjyoCodeB_4.Enter, _txtKanjyoCodeB_0.Enter, _txtKanjyoCodeB_5.Enter
        Dim TB As System.Windows.Forms.TextBox
        Dim Index As Integer

        TB = sender
        Index = CInt(TB.Tag)
        TargetControl = DenpyoMeisai(Index).textKanjyoCodeB
        ClearlblNumber()

        If FormLoadNow = True Then Exit Sub
        OldKanjyoCode_B = TB.Text
        comKamokuSearch.Enabled = True
        ' The B-side search window is placed left of the A-side one and opens on tab 1.
        Kamoku.Left_Renamed = 1000
        Kamoku.Top = 2000
        Kamoku.Tab_Renamed = 1
        Kamoku.TabChange = False
        LastInputType = 1
        LastInputIndex = Index
        SendControl1 = DenpyoMeisai(Index).labelKoteiCodeB
        SendControl2 = DenpyoMeisai(Index).textKanjyoCodeB
        SendControl3 = DenpyoMeisai(Index).labelKanjyoNameB
        SendControl4 = DenpyoMeisai(Index).textTaxTypeB
        SendControl5 = DenpyoMeisai(Index).textTariffB
        DenpyoMeisai(Index).textKanjyoCodeB.SelectionStart = 0
        DenpyoMeisai(Index).textKanjyoCodeB.SelectionLength = Len(DenpyoMeisai(Index).textKanjyoCodeB.Text)
        cmbTaxTypeHide(CType(sender, System.Windows.Forms.Control))

    End Sub
    ''' <summary>
    ''' Delete (46) wipes the whole B side of the row: its boxes plus StrData columns 7–13 and 19.
    ''' Every key code then goes to KeyDown_Handl.
    ''' </summary>
    Private Sub txtKanjyoCodeB_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _txtKanjyoCodeB_1.KeyDown, _txtKanjyoCodeB_2.KeyDown, _txtKanjyoCodeB_3.KeyDown, _txtKanjyoCodeB_4.KeyDown, _txtKanjyoCodeB_0.KeyDown, _txtKanjyoCodeB_5.KeyDown
        Dim TB As System.Windows.Forms.TextBox

        TB = sender
        Dim Index As Integer
        Index = CInt(TB.Tag)

        Dim KeyCode As Integer = e.KeyCode
        Dim Shift As Integer = e.KeyData \ &H10000

        Dim DenRow As Integer
        DenRow = CInt(DenpyoMeisai(Index).labelNumber.Text)
        If DenRow <= 0 Then Exit Sub

        DenRow = DenRow - 1

        If KeyCode = 46 Then
            If NowScrolling = False Then
                If TB.Text <> "" Then
                    NowEdit = True
                End If
            End If
            DenpyoMeisai(Index).textKanjyoCodeB.Text = ""
            DenpyoMeisai(Index).labelKanjyoNameB.Text = ""
            DenpyoMeisai(Index).textMoneyB.Text = ""

            StrData(DenRow, 7) = ""
            StrData(DenRow, 8) = ""
            StrData(DenRow, 9) = ""
            StrData(DenRow, 10) = ""
            StrData(DenRow, 11) = ""
            StrData(DenRow, 12) = ""
            StrData(DenRow, 13) = ""
            StrData(DenRow, 19) = ""
            DenpyoMeisai(Index).textTaxTypeB.Text = ""
            DenpyoMeisai(Index).textTariffB.Text = ""
        End If

        KeyDown_Handl(KeyCode)
    End Sub

    ''' <summary>
    ''' Enter moves focus to the next control in tab order and is swallowed. Only digits and
    ''' Backspace pass, so a code box takes no '.' and no sign.
    ''' </summary>
    Private Sub txtKanjyoCodeA_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _txtKanjyoCodeA_1.KeyPress, _txtKanjyoCodeA_2.KeyPress, _txtKanjyoCodeA_3.KeyPress, _txtKanjyoCodeA_4.KeyPress, _txtKanjyoCodeA_0.KeyPress, _txtKanjyoCodeA_5.KeyPress
        Dim KeyAscii As Integer
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            ' 特別処理ここから
            Me.GetNextControl(CType(sender, System.Windows.Forms.Control), True).Focus()
            KeyAscii = 0
        End If
        If Not (((48 <= KeyAscii) And (KeyAscii <= 57)) Or (KeyAscii = 8)) Then
            KeyAscii = 0
        End If
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same filter as the A code box: Enter advances and is swallowed, and only digits and
    ''' Backspace are accepted.
    ''' </summary>
    Private Sub txtKanjyoCodeB_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles _txtKanjyoCodeB_1.KeyPress, _txtKanjyoCodeB_2.KeyPress, _txtKanjyoCodeB_3.KeyPress, _txtKanjyoCodeB_4.KeyPress, _txtKanjyoCodeB_0.KeyPress, _txtKanjyoCodeB_5.KeyPress
        Dim KeyAscii As Integer
        KeyAscii = Asc(e.KeyChar)
        If KeyAscii = 13 Then
            ' 特別処理ここから
            Me.GetNextControl(CType(sender, System.Windows.Forms.Control), True).Focus()
            KeyAscii = 0
        End If
        If Not (((48 <= KeyAscii) And (KeyAscii <= 57)) Or (KeyAscii = 8)) Then
            KeyAscii = 0
        End If
        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Walks every slot and hides each A and B tax combo whose Name differs from the sender's.
    ''' Names are compared rather than references, so only a combo passed in as sender stays
    ''' visible.
    ''' </summary>
    Private Sub cmbTaxTypeHide(ByVal sender As System.Windows.Forms.Control)
        Dim i As Integer
        For i = 0 To DenpyoMeisai.Length - 1 '一明細行
            If sender.Name <> DenpyoMeisai(i).comboTaxTypeA.Name Then
                DenpyoMeisai(i).comboTaxTypeA.Visible = False
            End If
            If sender.Name <> DenpyoMeisai(i).comboTaxTypeB.Name Then
                DenpyoMeisai(i).comboTaxTypeB.Visible = False
            End If
        Next i
    End Sub

    ''' <summary>
    ''' Hides this row's tax text box, puts the combo in front, and hides the row's B combo. The
    ''' final call hides every other combo, while the sender's own combo keeps its state because its
    ''' name matches.
    ''' </summary>
    Private Sub cmbTaxTypeA_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _cmbTaxTypeA_1.Enter, _cmbTaxTypeA_2.Enter, _cmbTaxTypeA_3.Enter, _cmbTaxTypeA_4.Enter, _cmbTaxTypeA_0.Enter, _cmbTaxTypeA_5.Enter
        Dim CB As System.Windows.Forms.ComboBox
        CB = sender
        Dim Index As Integer
        Index = CInt(CB.Tag)
        DenpyoMeisai(Index).textTaxTypeA.Visible = False
        DenpyoMeisai(Index).comboTaxTypeA.BringToFront()
        DenpyoMeisai(Index).comboTaxTypeB.Visible = False
        cmbTaxTypeHide(CType(sender, System.Windows.Forms.Control))
    End Sub

    ''' <summary>
    ''' Shows this row's B combo and hides its A combo. No cmbTaxTypeHide call follows, so combos in
    ''' other rows keep their visibility.
    ''' </summary>
    Private Sub cmbTaxTypeB_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _cmbTaxTypeB_1.Enter, _cmbTaxTypeB_2.Enter, _cmbTaxTypeB_3.Enter, _cmbTaxTypeB_4.Enter, _cmbTaxTypeB_0.Enter, _cmbTaxTypeB_5.Enter
        Dim CB As System.Windows.Forms.ComboBox
        CB = sender
        Dim Index As Integer
        Index = CInt(CB.Tag)
        DenpyoMeisai(Index).comboTaxTypeB.Visible = True
        DenpyoMeisai(Index).comboTaxTypeB.BringToFront()
        DenpyoMeisai(Index).comboTaxTypeA.Visible = False
    End Sub

    ''' <summary>
    ''' Toggles selection of one row number. Every other label goes back to normal colours. The
    ''' clicked one switches between selected (DarkBlue, highlight text) and unselected, enabling or
    ''' disabling row insert and delete to match.
    ''' </summary>
    Private Sub lblNumber_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _lblNumber_2.Click, _lblNumber_3.Click, _lblNumber_4.Click, _lblNumber_1.Click, _lblNumber_0.Click, _lblNumber_5.Click

        Dim L As System.Windows.Forms.Label
        L = sender
        Dim Index As Integer
        Index = CInt(L.Tag)
        Dim I As Integer
        ' Moving focus to comCopy first lets the Leave handler of whichever entry box had focus
        ' store its value before the selection changes.
        comCopy.Focus()

        For I = 0 To DenpyoMeisai.Length - 1
            If I <> Index Then
                DenpyoMeisai(I).labelNumber.BackColor = System.Drawing.Color.Transparent
                DenpyoMeisai(I).labelNumber.ForeColor = System.Drawing.SystemColors.ControlText
                VScroll1.Enabled = True
            End If
        Next I

        ' A Transparent background is the unselected state, so this branch selects the row.
        If DenpyoMeisai(Index).labelNumber.BackColor = System.Drawing.Color.Transparent Then
            DenpyoMeisai(Index).labelNumber.BackColor = System.Drawing.Color.DarkBlue
            DenpyoMeisai(Index).labelNumber.ForeColor = System.Drawing.SystemColors.HighlightText


            LastInputIndex = Index
            comRowDel.Enabled = True
            comRowIns.Enabled = True
        Else
            DenpyoMeisai(Index).labelNumber.BackColor = System.Drawing.Color.Transparent
            DenpyoMeisai(Index).labelNumber.ForeColor = System.Drawing.SystemColors.ControlText
            comRowDel.Enabled = False
            comRowIns.Enabled = False
        End If
        ' TargetControl points at the label whether the row was selected or deselected.
        TargetControl = DenpyoMeisai(Index).labelNumber
    End Sub

    ''' <summary>
    ''' Same flow as the B double-click. BeforeValue starts at 0, so an empty box that receives a
    ''' nonzero code counts as a change, and the Leave replay then stores columns 0–2.
    ''' </summary>
    Private Sub txtKanjyoCodeA_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _txtKanjyoCodeA_1.DoubleClick, _txtKanjyoCodeA_2.DoubleClick, _txtKanjyoCodeA_3.DoubleClick, _txtKanjyoCodeA_4.DoubleClick, _txtKanjyoCodeA_0.DoubleClick, _txtKanjyoCodeA_5.DoubleClick
        Dim TB As System.Windows.Forms.TextBox
        Dim Index As Integer
        Dim BeforeValue As Integer

        ' 勘定科目検索処理

        TB = sender
        Index = TB.Tag
        BeforeValue = 0
        If IsNumeric(DenpyoMeisai(Index).textKanjyoCodeA.Text) = True Then
            BeforeValue = CInt(DenpyoMeisai(Index).textKanjyoCodeA.Text)
        End If
        comKamokuSearch.PerformClick()
        If IsNumeric(DenpyoMeisai(Index).textKanjyoCodeA.Text) = True Then
            If BeforeValue <> CDbl(DenpyoMeisai(Index).textKanjyoCodeA.Text) Then  '変更あり？
                NowEdit = True
            End If
        End If
        txtKanjyoCodeA_Leave(DenpyoMeisai(Index).textKanjyoCodeA, New System.EventArgs())    '月計処理
    End Sub
    Private Sub txtMoneyA_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _txtMoneyA_1.Leave, _txtMoneyA_2.Leave, _txtMoneyA_3.Leave, _txtMoneyA_4.Leave, _txtMoneyA_0.Leave, _txtMoneyA_5.Leave
        Dim TB As System.Windows.Forms.TextBox
        Dim Index As Integer
        TB = sender
        Index = CInt(TB.Tag)

        ' Modified is checked before the row test, so typing in an unnumbered slot still sets
        ' NowEdit.
        If NowScrolling = False Then
            If TB.Modified Then
                NowEdit = True
            End If
        End If

        Dim DenRow As Integer
        DenRow = CInt(DenpyoMeisai(Index).labelNumber.Text)
        If DenRow <= 0 Then Exit Sub
        DenRow = DenRow - 1
        If IsNumeric(DenpyoMeisai(Index).textTariffA.Text) = True Then
            If IsNumeric(DenpyoMeisai(Index).textMoneyA.Text) = True Then
                ' "#,##0" adds grouping and rounds to a whole number; for example, 1234.4 becomes
                ' "1,234".
                DenpyoMeisai(Index).textMoneyA.Text = Format(CDec(DenpyoMeisai(Index).textMoneyA.Text), "#,##0")
                StrData(DenRow, 6) = DenpyoMeisai(Index).textMoneyA.Text
            End If
        End If
        ' Stores the formatted amount in column 6 whether or not the rate is numeric.
        If IsNumeric(DenpyoMeisai(Index).textMoneyA.Text) = True Then
            DenpyoMeisai(Index).textMoneyA.Text = Format(CDec(DenpyoMeisai(Index).textMoneyA.Text), "#,##0")
            StrData(DenRow, 6) = DenpyoMeisai(Index).textMoneyA.Text
            ' An empty B amount is filled with the A amount, on screen and in column 13, so a
            ' one-line entry balances by default.
            If DenpyoMeisai(Index).textMoneyB.Text.Trim = "" Then
                DenpyoMeisai(Index).textMoneyB.Text = DenpyoMeisai(Index).textMoneyA.Text
                StrData(DenRow, 13) = DenpyoMeisai(Index).textMoneyA.Text
            End If
        Else
            ' Text that is not numeric clears column 6 but stays visible in the box.
            StrData(DenRow, 6) = ""
        End If
        TargetControl = DenpyoMeisai(Index).textMoneyA
        ' Totals and Diff are recomputed from all 64 rows after every leave of an A amount.
        DispTotal()
    End Sub

    ''' <summary>
    ''' 摘要 boxes do no key handling of their own. Every key code goes to KeyDown_Handl, and Delete
    ''' clears nothing here.
    ''' </summary>
    Private Sub txtOutLine_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles _txtOutLine_1.KeyDown, _txtOutLine_2.KeyDown, _txtOutLine_3.KeyDown, _txtOutLine_4.KeyDown, _txtOutLine_0.KeyDown, _txtOutLine_5.KeyDown
        Dim sender As System.Windows.Forms.TextBox = eventSender
        Dim Index As Integer
        Index = CInt(sender.Tag)

        Dim KeyCode As Integer = eventArgs.KeyCode
        Dim Shift As Integer = eventArgs.KeyData \ &H10000
        KeyDown_Handl(KeyCode)
    End Sub
    ''' <summary>
    ''' Returns -1 unless a one-sided automatic line is produced, and does nothing at all when
    ''' ModuleZaimu.AutoDenpyo is False. SpecialCNT counts reasons to skip; the automatic output
    ''' runs only when it stays 0.
    ''' </summary>
    Private Function SpecialDenpyo(ByVal KoteiCode_L As Integer, ByRef KoteiCode_R As Integer, ByRef Row_i As Integer, ByRef KamokuType_L As String, ByRef KamokuType_R As String) As Integer
        ' The OutDen_0 path also leaves -1, because its result is not passed back.
        SpecialDenpyo = -1
        Dim SpecialCNT As Short
        SpecialCNT = 0
        Dim DenRow As Integer
        Dim SS As Short
        Dim RowOut As Integer

        If ModuleZaimu.AutoDenpyo = False Then Exit Function

        If IsNumeric(KoteiCode_L) = True And IsNumeric(KoteiCode_R) = True Then
            DenRow = CInt(DenpyoMeisai(Row_i).labelNumber.Text)
            If DenRow <= 0 Then Exit Function
            ' If either side is SIHARAI_SIKIN, no automatic line is made.
            If KoteiCode_L = ClassKamoku.KAMOKU_SONOTA.SIHARAI_SIKIN Or KoteiCode_R = ClassKamoku.KAMOKU_SONOTA.SIHARAI_SIKIN Then
                SpecialCNT = SpecialCNT + 1
            Else
                ' The label number is used unchanged as a StrData index; for example, label 3
                ' reads row index 3. Label 64 fails the SS < 64 test, so nothing is checked.
                SS = CShort(DenRow)
                If SS < 64 Then
                    ' When that row holds 999997 in column 0 or 7, this slot's 摘要 is copied to the
                    ' next slot (if there is one) and into column 14 of that row, and the
                    ' automatic output is skipped.
                    If StrData(SS, 0) = CStr(999997) Or StrData(SS, 7) = CStr(999997) Then


                        If Row_i < DenpyoMeisai.Length - 1 Then
                            DenpyoMeisai(Row_i + 1).textOutLine.Text = DenpyoMeisai(Row_i).textOutLine.Text
                        End If
                        StrData(SS, 14) = Trim(DenpyoMeisai(Row_i).textOutLine.Text)
                        SpecialCNT = SpecialCNT + 1



                    ElseIf StrData(SS, 0) <> "" Or StrData(SS, 7) <> "" Then
                        ' Any other code already present in that row also blocks the automatic
                        ' output.
                        SpecialCNT = SpecialCNT + 1
                    End If
                End If
            End If
            ' OutDen_0 is tried first for a rule on the exact pair. When it finds none, OutDen_1
            ' runs once per side (mode 0 with the left code, mode 1 with the right). A
            ' non-negative B result overrides the A result, so the later side wins.
            If SpecialCNT < 1 Then
                ' デビット
                If OutDen_0(Row_i, (KoteiCode_L), (KoteiCode_R)) = False Then
                    ' クレジット
                    RowOut = OutDen_1(0, Row_i, KoteiCode_L)
                    If RowOut >= 0 Then SpecialDenpyo = RowOut
                    RowOut = OutDen_1(1, Row_i, KoteiCode_R)
                    If RowOut >= 0 Then SpecialDenpyo = RowOut

                End If
            End If
        End If


    End Function
    ''' <summary>
    ''' Moves focus to the B amount box of the given slot. The active control's Name must be at
    ''' least 12 characters long, such as "_txtMoneyB_3" (which yields "3"), or Substring throws
    ''' before focus moves.
    ''' </summary>
    Private Sub AutoMoneyFocus(ByVal index As Integer)
        Dim ActiControl As System.Windows.Forms.Control
        ActiControl = Me.ActiveControl
        Dim tmp As String
        tmp = ActiControl.Name.Substring("_txtMoneyB_".Length, 1)
        DenpyoMeisai(index).textMoneyB.Focus()
    End Sub
    ''' <summary>
    ''' Shows StrData rows newScrollValue to newScrollValue + 5 on the six entry rows. labelNumber takes
    ''' the 1-based row number; a row past the 64th shows "0", which the handlers skip.
    ''' </summary>
    Private Sub VScroll1_Change(ByVal newScrollValue As Integer)
        ' Both flags stay raised while the boxes are rewritten, so Leave and edit checks ignore
        ' the change. Finally clears them even if a row throws.
        NowScrolling = True
        Scrolling = True
        Try
            For i As Integer = 0 To DenpyoMeisai.Length - 1
                Dim r As Integer = newScrollValue + i
                ' S reads column c of row r. Past row 63 it returns "", and & "" turns a Nothing
                ' cell into "".
                Dim S As Func(Of Integer, String) = Function(c) If(r > 63, "", StrData(r, c) & "")
                With DenpyoMeisai(i)
                    .labelNumber.Text = If(r > 63, "0", CStr(r + 1))
                    .labelKoteiCodeA.Text = S(0) : .textKanjyoCodeA.Text = S(1) : .labelKanjyoNameA.Text = S(2)
                    .textTaxTypeA.Text = S(3) : .textTariffA.Text = S(4) : .textMoneyA.Text = S(6)
                    .labelKoteiCodeB.Text = S(7) : .textKanjyoCodeB.Text = S(8) : .labelKanjyoNameB.Text = S(9)
                    .textTaxTypeB.Text = S(10) : .textTariffB.Text = S(11) : .textMoneyB.Text = S(13)
                    .textOutLine.Text = S(14)
                End With
                ' Val of an empty column 15 gives 0, so rows past the table and rows without a 種別
                ' get the colour for 0.
                SetFontColor(i, CInt(Val(S(15))))
            Next
        Finally
            Scrolling = False
            NowScrolling = False
        End Try
    End Sub

    ''' <summary>
    ''' Adds up the amounts of the 64 rows: the automatic fund lines (種別 1) go to the 収支 totals C and
    ''' D, the others to A (借方) and B (貸方). Diff keeps the two differences that 登録 checks.
    ''' </summary>
    Private Sub DispTotal()
        Dim Total(3) As Decimal
        For i As Integer = 0 To 63
            ' A row with 種別 "1" sends its amounts to Total(2) and Total(3); any other row uses
            ' Total(0) and Total(1). For example, a type-1 row with 1,000 on both sides adds 1,000
            ' to C and to D.
            Dim k As Integer = If(StrData(i, 15) = "1", 2, 0)
            ' The amounts are stored with grouping commas from "#,##0", which IsNumeric and CDec
            ' accept; "1,234" adds 1234.
            If IsNumeric(StrData(i, 6)) Then Total(k) += CDec(StrData(i, 6))
            If IsNumeric(StrData(i, 13)) Then Total(k + 1) += CDec(StrData(i, 13))
        Next
        lblTotalA.Text = Format(Total(0), "#,##0")
        lblTotalB.Text = Format(Total(1), "#,##0")
        lblTotalC.Text = Format(Total(2), "#,##0")
        lblTotalD.Text = Format(Total(3), "#,##0")
        ' Each difference is zero when its pair of totals balances.
        Diff.Taisyaku = Total(0) - Total(1)
        Diff.CS = Total(2) - Total(3)
    End Sub

    ''' <summary>
    ''' Leaving a 科目 code box of either side (txtKanjyoCodeB_DoubleClick passes a B box too) looks the
    ''' code up in the current 区分 and keeps the 科目 in StrData (A: columns 0-4, B: 7-11), with the tax
    ''' type and rate that the search or the user put in the row. An empty box clears the side; an
    ''' unknown code is refused with KamokuToKotei's message and the box is emptied.
    ''' </summary>
    Private Sub txtKanjyoCodeA_Leave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _txtKanjyoCodeA_0.Leave, _txtKanjyoCodeA_1.Leave, _txtKanjyoCodeA_2.Leave, _txtKanjyoCodeA_3.Leave, _txtKanjyoCodeA_4.Leave, _txtKanjyoCodeA_5.Leave, _txtKanjyoCodeB_0.Leave, _txtKanjyoCodeB_1.Leave, _txtKanjyoCodeB_2.Leave, _txtKanjyoCodeB_3.Leave, _txtKanjyoCodeB_4.Leave, _txtKanjyoCodeB_5.Leave
        Dim TB As System.Windows.Forms.TextBox = sender
        Dim Index As Integer = CInt(TB.Tag)
        ' Column 0 is the A side's base; anything else is a B box and uses base 7. The tax type
        ' and rate columns follow at base + 3 and base + 4.
        Dim Col As Integer = If(TB Is DenpyoMeisai(Index).textKanjyoCodeA, 0, 7)
        Dim DenRow As Integer = CInt(DenpyoMeisai(Index).labelNumber.Text) - 1
        If FormLoadNow Or NowScrolling Or DenRow < 0 Then Exit Sub
        ' Skips the lookup when the text matches the stored code and the box is either empty or
        ' already resolved. A code still unresolved in column Col is looked up again.
        If TB.Text = StrData(DenRow, Col + 1) And (TB.Text = "" Or StrData(DenRow, Col) <> "") Then Exit Sub

        Dim Kotei As Integer = 0
        ' KamokuToKotei yields 0 for a code not found in the current BusinessType, and 0 drives
        ' every clearing branch below.
        If TB.Text <> "" Then Kotei = KamokuToKotei(TB.Text, BusinessType)
        If Kotei = 0 Then TB.Text = ""
        ' NowEdit is set when a code resolves or when an earlier resolved code is dropped. Leaving
        ' an empty or unknown code on an already empty side does not flag.
        If Kotei <> 0 Or StrData(DenRow, Col) <> "" Then NowEdit = True
        With DenpyoMeisai(Index)
            Dim Name As String = If(Kotei = 0, "", GetKanjyouName(Kotei, BusinessType))
            If Col = 0 Then
                .labelKoteiCodeA.Text = If(Kotei = 0, "", CStr(Kotei)) : .labelKanjyoNameA.Text = Name
                ' Only an unknown or empty code clears the tax type and rate. Otherwise the values
                ' already in the boxes are copied to StrData unchanged.
                If Kotei = 0 Then .textTaxTypeA.Text = "" : .textTariffA.Text = ""
                StrData(DenRow, 3) = .textTaxTypeA.Text : StrData(DenRow, 4) = .textTariffA.Text
            Else
                .labelKoteiCodeB.Text = If(Kotei = 0, "", CStr(Kotei)) : .labelKanjyoNameB.Text = Name
                If Kotei = 0 Then .textTaxTypeB.Text = "" : .textTariffB.Text = ""
                StrData(DenRow, 10) = .textTaxTypeB.Text : StrData(DenRow, 11) = .textTariffB.Text
            End If
            ' For the B side this writes columns 7, 8 and 9; for the A side, 0, 1 and 2.
            StrData(DenRow, Col) = If(Kotei = 0, "", CStr(Kotei))
            StrData(DenRow, Col + 1) = TB.Text
            StrData(DenRow, Col + 2) = Name
        End With
    End Sub

    ''' <summary>
    ''' Leaving a 摘要 box (comDicOpen_Click replays it after the dictionary) keeps its trimmed text in
    ''' column 14 of the row.
    ''' </summary>
    Private Sub txtOutLine_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _txtOutLine_0.Leave, _txtOutLine_1.Leave, _txtOutLine_2.Leave, _txtOutLine_3.Leave, _txtOutLine_4.Leave, _txtOutLine_5.Leave
        Dim txt As System.Windows.Forms.TextBox = eventSender
        Dim DenRow As Integer = CInt(DenpyoMeisai(CInt(txt.Tag)).labelNumber.Text) - 1
        If FormLoadNow Or NowScrolling Or DenRow < 0 Then Exit Sub
        ' The trimmed text is compared, so adding or removing only surrounding spaces does not
        ' mark the slip as edited.
        If Trim(txt.Text) <> StrData(DenRow, 14) Then NowEdit = True
        StrData(DenRow, 14) = Trim(txt.Text)
    End Sub

    ''' <summary>
    ''' The automatic line for a pair: when M_自動仕訳 has a rule for exactly this 借方/貸方 pair, the line
    ''' is made once from the 借方 side (OutDen_1 mode 0), and True makes SpecialDenpyo skip the
    ''' one-sided lookups.
    ''' </summary>
    Private Function OutDen_0(ByRef Row_i As Integer, ByVal KoteiCode_L As Integer, ByVal KoteiCode_R As Integer) As Boolean
        Dim Cmd As New ADODB.Command
        Cmd.ActiveConnection = DB
        ' ADO binds the ? markers by position, so the L parameter must be appended before R.
        Cmd.CommandText = "SELECT Code FROM M_自動仕訳 WHERE IN固定コード_L = ? AND IN固定コード_R = ?"
        Cmd.Parameters.Append(Cmd.CreateParameter("L", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, , KoteiCode_L))
        Cmd.Parameters.Append(Cmd.CreateParameter("R", ADODB.DataTypeEnum.adInteger, ADODB.ParameterDirectionEnum.adParamInput, , KoteiCode_R))
        Dim rs As ADODB.Recordset = Cmd.Execute()
        Try
            ' Any matching row counts as a rule; the Code value is not read. The recordset is
            ' closed in Finally even if the EOF check throws.
            OutDen_0 = Not rs.EOF
        Finally
            rs.Close()
        End Try
        ' OutDen_1 runs in mode 0 with the left code only, and its return value is ignored. Row_i
        ' is passed on by reference.
        If OutDen_0 Then OutDen_1(0, Row_i, KoteiCode_L)
    End Function
End Class
