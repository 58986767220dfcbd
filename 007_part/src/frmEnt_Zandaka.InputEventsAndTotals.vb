' Part of frmEnt_Zandaka that handles input on the top amount box and the three txtTax boxes, the
' three optKamoku radio buttons that switch the grid's mode, custom painting of amount cells, and
' database lookups for totals. Input starts at txtTopZandaka. There, Return or Leave normalizes
' the text and, when CheckBoxNaibu is off, copies it into whichever txtTax box lblTaxKubun names.
' Return then steps through txtTax99, txtTax98 and txtTax97 to comAddNew_Click. The radio state is
' shared: GetTotalCode and PubGetKamokuTotal read it to choose a grouping column, so a mode switch
' changes what they return. GetTotalCode and PubGetPriceInfo work by setting Filter on shared
' recordsets, and PubGetKamokuTotal and PubGetPriceInfo deliver results through form fields rather
' than return values.
Option Strict Off
Option Explicit On

Imports System.Text
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class frmEnt_Zandaka
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' On Return the amount is normalized and distributed at once; on Escape the cancel handler
    ''' runs only when comCancel is enabled. txtTopZandaka_Leave performs the same normalization and
    ''' distribution, so both paths leave identical text and running both gives the same result.
    ''' </summary>
    Private Sub txtTopZandaka_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtTopZandaka.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        Select Case KeyCode
            Case System.Windows.Forms.Keys.Return
                ' 1999/11/04 - 消費税金額欄へ移動を追加
                Dim TempZ As Decimal
                ' Text that CDec cannot parse, including an empty box, becomes 0. A fractional
                ' entry is rounded by the format, so "1234.6" shows as "1,235".
                Try
                    TempZ = CDec(txtTopZandaka.Text)
                Catch
                    TempZ = 0
                End Try
                txtTopZandaka.Text = TempZ.ToString("#,##0")

                ' With CheckBoxNaibu off, the whole amount goes into the one txtTax box matching
                ' lblTaxKubun and the other two are zeroed. For example, amount "5,000" with
                ' lblTaxKubun "98" gives 0 / 5,000 / 0 in 99 / 98 / 97. Any other lblTaxKubun
                ' value leaves all three boxes unchanged.
                If CheckBoxNaibu.Checked = False Then
                    Select Case lblTaxKubun.Text
                        Case "99"
                            txtTax99.Text = VB6.Format(IIf(IsNumeric(txtTopZandaka.Text) = False, 0, CDec(txtTopZandaka.Text)), "#,##0")
                            txtTax98.Text = CStr(0)
                            txtTax97.Text = CStr(0)
                        Case "98"
                            txtTax99.Text = CStr(0)
                            txtTax98.Text = VB6.Format(IIf(IsNumeric(txtTopZandaka.Text) = False, 0, CDec(txtTopZandaka.Text)), "#,##0")
                            txtTax97.Text = CStr(0)
                        Case "97"
                            txtTax99.Text = CStr(0)
                            txtTax98.Text = CStr(0)
                            txtTax97.Text = VB6.Format(IIf(IsNumeric(txtTopZandaka.Text) = False, 0, CDec(txtTopZandaka.Text)), "#,##0")
                    End Select
                End If

                ' With CheckBoxNaibu on, the tax boxes are not filled automatically, so focus goes
                ' to txtTax99 for manual entry; otherwise it skips straight to comAddNew.
                If (CheckBoxNaibu.Checked) Then
                    txtTax99.Focus()
                Else
                    comAddNew.Focus()
                End If

            Case System.Windows.Forms.Keys.Escape
                If comCancel.Enabled = True Then
                    Call comCancel_Click(comCancel, New System.EventArgs())
                End If
        End Select  '##End Select
    End Sub

    ''' <summary>
    ''' Runs whenever focus leaves the box, so the amount is normalized and redistributed even when
    ''' the user tabs or clicks away instead of pressing Return.
    ''' </summary>
    Private Sub txtTopZandaka_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTopZandaka.Leave
        If txtTopZandaka.Text = "" Then txtTopZandaka.Text = CStr(0)
        ' Focus() only requests focus back and execution continues, so the CDec fallback below
        ' still turns unparsable text into "0".
        If IsNumeric(txtTopZandaka.Text) = False Then
            txtTopZandaka.Focus()
        End If
        txtTopZandaka.Text = VB6.Format(txtTopZandaka.Text, "#,##0")
        ' 20130726
        Dim TempZZ As Decimal
        ' The VB6.Format result is parsed again so the box always ends as a Decimal rendered with
        ' "#,##0", the same form the Return path produces.
        Try
            TempZZ = CDec(txtTopZandaka.Text)
        Catch
            TempZZ = 0
        End Try
        txtTopZandaka.Text = TempZZ.ToString("#,##0")
        If CheckBoxNaibu.Checked = False Then
            Select Case lblTaxKubun.Text
                Case "99"
                    txtTax99.Text = VB6.Format(IIf(IsNumeric(txtTopZandaka.Text) = False, 0, CDec(txtTopZandaka.Text)), "#,##0")
                    txtTax98.Text = CStr(0)
                    txtTax97.Text = CStr(0)
                Case "98"
                    txtTax99.Text = CStr(0)
                    txtTax98.Text = VB6.Format(IIf(IsNumeric(txtTopZandaka.Text) = False, 0, CDec(txtTopZandaka.Text)), "#,##0")
                    txtTax97.Text = CStr(0)
                Case "97"
                    txtTax99.Text = CStr(0)
                    txtTax98.Text = CStr(0)
                    txtTax97.Text = VB6.Format(IIf(IsNumeric(txtTopZandaka.Text) = False, 0, CDec(txtTopZandaka.Text)), "#,##0")
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Accepts only digits, tab (9), backspace (8), minus (45) and comma (44). Any other key is
    ''' replaced by Chr(0) and marked handled so it never reaches the box. A period is not in the
    ''' list, so only whole amounts can be typed.
    ''' </summary>
    Private Sub txtTopZandaka_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtTopZandaka.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        If (48 <= KeyAscii And KeyAscii <= 57) Or KeyAscii = 9 Or KeyAscii = 8 Or KeyAscii = 45 Or KeyAscii = 44 Then
        Else
            KeyAscii = 0
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Looks up K_Code on the shared RS_PubGetTotalCode by replacing its Filter, then reads the
    ''' grouping column chosen by the radio buttons: 集計先コード for optKamokuBS, 収支集計先コード for
    ''' optKamokuCF, 事業集計先コード for optKamokuPL. Returns 0 when no row matches, when no radio is
    ''' checked, or when the column is DBNull. The filter stays on the shared recordset after the
    ''' call.
    ''' </summary>
    Function GetTotalCode(ByRef K_Code As Integer) As Integer
        Dim WW As ADODB.Recordset
        WW = RS_PubGetTotalCode
        GetTotalCode = 0
        WW.Filter = "固定コード = " & K_Code.ToString

        If WW.EOF = False Then
            If optKamokuBS.Checked = True Then
                GetTotalCode = CInt(VB.IIf(IsDBNull(WW.Fields("集計先コード").Value) = True, 0, WW.Fields("集計先コード").Value))
            ElseIf optKamokuCF.Checked = True Then
                GetTotalCode = CInt(VB.IIf(IsDBNull(WW.Fields("収支集計先コード").Value) = True, 0, WW.Fields("収支集計先コード").Value))
            ElseIf optKamokuPL.Checked = True Then
                GetTotalCode = CInt(VB.IIf(IsDBNull(WW.Fields("事業集計先コード").Value) = True, 0, WW.Fields("事業集計先コード").Value))
            End If
        End If
    End Function

    ''' <summary>
    ''' Sums the M_科目金額 amounts of every M_科目 row in the current ModuleZaimu.BusinessType whose
    ''' grouping column equals KamokuCode, and stores the totals in T_TopZandaka and T_Tax_99,
    ''' T_Tax_98, T_Tax_97 and T_Tax_91. The grouping column follows the radio buttons unless MyMode
    ''' is 1, which forces 集計先コード.
    ''' </summary>
    Private Sub PubGetKamokuTotal(ByRef KamokuCode As Integer, Optional ByRef MyMode As Short = 0)
        Dim Mykamoku As String = ""
        If optKamokuBS.Checked = True Then
            Mykamoku = "集計先コード"
        ElseIf optKamokuCF.Checked = True Then
            Mykamoku = "収支集計先コード"
        ElseIf optKamokuPL.Checked = True Then
            Mykamoku = "事業集計先コード"
        End If
        ' MyMode 1 overrides the radio choice here and again when T_TopZandaka is chosen below, so
        ' the 集計先コード column and 期首残高の合計 are used whatever mode the screen is in.
        If MyMode = 1 Then Mykamoku = "集計先コード" '20090612

        Dim rs As ADODB.Recordset
        Dim sSQL As New StringBuilder
        ' 20131209
        sSQL.AppendLine("SELECT")
        sSQL.AppendLine("  SUM(M_科目金額.期首残高) AS 期首残高の合計,")
        sSQL.AppendLine("  SUM(M_科目金額.前年度残高) AS 前年度残高の合計,")
        sSQL.AppendLine("  SUM(M_科目金額.借方累計) AS 借方累計の合計,")
        sSQL.AppendLine("  SUM(M_科目金額.貸方累計) AS 貸方累計の合計,")
        sSQL.AppendLine("  SUM(M_科目金額.前年度内部取引_99) AS 前年度内部取引_99の合計,")
        sSQL.AppendLine("  SUM(M_科目金額.前年度内部取引_98) AS 前年度内部取引_98の合計,")
        sSQL.AppendLine("  SUM(M_科目金額.前年度内部取引_97) AS 前年度内部取引_97の合計,")
        sSQL.AppendLine("  SUM(M_科目金額.前年度内部取引_91) AS 前年度内部取引_91の合計,")
        sSQL.AppendLine("  M_科目.事業区分,")
        sSQL.AppendLine("  M_科目." & Mykamoku)
        sSQL.AppendLine("FROM")
        sSQL.AppendLine("  M_科目 INNER JOIN M_科目金額 ON (M_科目.事業区分 = M_科目金額.事業区分) AND (M_科目.固定コード = M_科目金額.固定コード)")
        sSQL.AppendLine("WHERE")
        sSQL.AppendLine("  M_科目.事業区分 = " & ModuleZaimu.BusinessType.ToString)
        sSQL.AppendLine("  AND M_科目." & Mykamoku & " = " & KamokuCode.ToString)
        sSQL.AppendLine("GROUP BY")
        sSQL.AppendLine("  M_科目.事業区分,")
        sSQL.AppendLine("  M_科目." & Mykamoku)
        rs = New ADODB.Recordset
        rs.Open(sSQL.ToString, ModuleZaimu.DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
        ' rs is closed in Finally so the recordset is released even if a conversion throws. Open
        ' sits before the Try, so a failed Open leaves nothing to close.
        Try
            ' When no account matches, the recordset is empty and T_TopZandaka and the T_Tax
            ' fields keep whatever values they held before the call. Each 前年度内部取引 sum is DBNull
            ' when every summed value is null, so those four fall back to 0.
            If rs.EOF = False Then
                If MyMode = 1 Then
                    T_TopZandaka = CDec(rs.Fields("期首残高の合計").Value)
                Else
                    ' BS takes 期首残高の合計, while CF and PL both take 前年度残高の合計.
                    If optKamokuBS.Checked = True Then
                        T_TopZandaka = CDec(rs.Fields("期首残高の合計").Value)
                    ElseIf optKamokuCF.Checked = True Then
                        ' 前年度データは、別フィールドに保存されている
                        T_TopZandaka = CDec(rs.Fields("前年度残高の合計").Value)
                    ElseIf optKamokuPL.Checked = True Then
                        T_TopZandaka = CDec(rs.Fields("前年度残高の合計").Value)
                    End If
                End If
                '20120528
                T_Tax_99 = CDec(IIf(IsDBNull(rs.Fields("前年度内部取引_99の合計").Value), 0, rs.Fields("前年度内部取引_99の合計").Value))
                T_Tax_98 = CDec(IIf(IsDBNull(rs.Fields("前年度内部取引_98の合計").Value), 0, rs.Fields("前年度内部取引_98の合計").Value))
                T_Tax_97 = CDec(IIf(IsDBNull(rs.Fields("前年度内部取引_97の合計").Value), 0, rs.Fields("前年度内部取引_97の合計").Value))
                T_Tax_91 = CDec(IIf(IsDBNull(rs.Fields("前年度内部取引_91の合計").Value), 0, rs.Fields("前年度内部取引_91の合計").Value)) '20120612
            End If
        Finally
            rs.Close()
        End Try
    End Sub


    ''' <summary>
    ''' Loads display values for the account whose 固定コード is KoteiCode from the shared
    ''' RS_PubGetKamokuPrice into form fields. These are PubKamokuCode, KamokuName, the four price
    ''' strings produced by ModuleZaimu.DispPrice, and ParentRecord.
    ''' </summary>
    Private Sub PubGetPriceInfo(ByRef KoteiCode As Integer)
        'レポートパラメータ消去
        Call CObj(ModuleZaimu.DB).CreateQueryDef()
        Dim rs As ADODB.Recordset
        rs = RS_PubGetKamokuPrice
        ' Every output is reset first, so when no row matches callers see code "0", an empty name,
        ' "0" prices and ParentRecord False, rather than values from an earlier account.
        PubKamokuCode = CStr(0)
        KamokuName = ""
        KisyuPrice = CStr(0)
        ZenZanPrice = CStr(0)
        L_Total = CStr(0)
        R_Total = CStr(0)
        ParentRecord = False
        ' Replacing the Filter narrows the shared recordset to the matching row; the filter
        ' remains in effect after the method returns.
        RS_PubGetKamokuPrice.Filter = "固定コード = " & KoteiCode.ToString

        If RS_PubGetKamokuPrice.EOF = False Then
            PubKamokuCode = CStr(IIf(IsDBNull(RS_PubGetKamokuPrice.Fields("科目コード").Value), "", RS_PubGetKamokuPrice.Fields("科目コード").Value))
            KamokuName = CStr(IIf(IsDBNull(RS_PubGetKamokuPrice.Fields("科目名").Value), "", RS_PubGetKamokuPrice.Fields("科目名").Value))
            KisyuPrice = ModuleZaimu.DispPrice(RS_PubGetKamokuPrice.Fields("期首残高金額"))
            ZenZanPrice = ModuleZaimu.DispPrice(RS_PubGetKamokuPrice.Fields("残高金額"))
            L_Total = ModuleZaimu.DispPrice(RS_PubGetKamokuPrice.Fields("借方累計金額"))
            R_Total = ModuleZaimu.DispPrice(RS_PubGetKamokuPrice.Fields("貸方累計金額"))
            ParentRecord = CBool(RS_PubGetKamokuPrice.Fields("親レコード").Value)
        End If
    End Sub

    ''' <summary>
    ''' Removes RPT_グループ集計 rows whose amount columns 金額_0 through 金額_3 are all zero. A row with NULL
    ''' in any of these columns is kept, because NULL = 0 is not true in SQL.
    ''' </summary>
    Private Sub DelZeroPrice()
        Dim sSQL As New StringBuilder
        sSQL.AppendLine("DELETE")
        sSQL.AppendLine("FROM")
        sSQL.AppendLine("  RPT_グループ集計")
        sSQL.AppendLine("WHERE")
        sSQL.AppendLine("  RPT_グループ集計.金額_0 = 0")
        sSQL.AppendLine("  AND RPT_グループ集計.金額_1 = 0")
        sSQL.AppendLine("  AND RPT_グループ集計.金額_2 = 0")
        sSQL.AppendLine("  AND RPT_グループ集計.金額_3 = 0")
        ModuleZaimu.DB.Execute(sSQL.ToString)
    End Sub

    ''' <summary>
    ''' CheckedChanged fires both for the button being cleared and for the one being set, so the
    ''' rb.Checked guard lets only the newly selected mode do the work. Selecting BS highlights it,
    ''' enables comReView and sets the print title to 期首残高.
    ''' </summary>
    Private Sub _optKamokuType_0_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optKamokuBS.CheckedChanged
        Dim rb As System.Windows.Forms.RadioButton = CType(eventSender, System.Windows.Forms.RadioButton)
        If rb.Checked Then
            optKamokuBS.BackColor = System.Drawing.Color.DarkGreen
            optKamokuBS.ForeColor = System.Drawing.Color.White
            optKamokuCF.BackColor = System.Drawing.SystemColors.Control
            optKamokuCF.ForeColor = System.Drawing.SystemColors.ControlText
            optKamokuPL.BackColor = System.Drawing.SystemColors.Control
            optKamokuPL.ForeColor = System.Drawing.SystemColors.ControlText
            comReView.Enabled = True '再表示可
            btnAutoSum.Visible = False '2009.08.14
            lblMsg1.Text = "期首残高を変更した場合は再計算が必要です。"
            lblTopZandaka.Text = "期首残高"
            '2009.06.09
            PrintTitla = "期首残高"
            ' Rows are cleared before SetGridCaption and DispType_0 so no rows from the previous
            ' mode remain under the new captions.
            gridZandaka.Rows.Clear() '2009.06.09
            Call SetGridCaption()
            Call DispType_0()
        End If
    End Sub

    ''' <summary>
    ''' Selecting CF highlights it and, unlike BS, disables comReView; DispType_1 then fills the
    ''' grid.
    ''' </summary>
    Private Sub _optKamokuType_1_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optKamokuCF.CheckedChanged
        Dim rb As System.Windows.Forms.RadioButton = CType(eventSender, System.Windows.Forms.RadioButton)
        If rb.Checked Then
            optKamokuCF.BackColor = System.Drawing.Color.DarkGreen
            optKamokuCF.ForeColor = System.Drawing.Color.White
            optKamokuBS.BackColor = System.Drawing.SystemColors.Control
            optKamokuBS.ForeColor = System.Drawing.SystemColors.ControlText
            optKamokuPL.BackColor = System.Drawing.SystemColors.Control
            optKamokuPL.ForeColor = System.Drawing.SystemColors.ControlText
            comReView.Enabled = False
            btnAutoSum.Visible = False
            lblMsg1.Text = "決算額は決算帳票に使用されます。"
            lblTopZandaka.Text = "決算額"
            '2009.06.09
            PrintTitla = "前年度決算額"
            gridZandaka.Rows.Clear() '2009.06.09
            Call SetGridCaption()
            '2009.06.09
            Call DispType_1()
        End If
    End Sub

    ''' <summary>
    ''' PL matches CF in labels, print title and comReView state, and differs only in calling
    ''' DispType_2 and in making GetTotalCode and PubGetKamokuTotal use 事業集計先コード.
    ''' </summary>
    Private Sub _optKamokuType_2_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles optKamokuPL.CheckedChanged
        Dim rb As System.Windows.Forms.RadioButton = CType(eventSender, System.Windows.Forms.RadioButton)
        If rb.Checked Then
            optKamokuPL.BackColor = System.Drawing.Color.DarkGreen
            optKamokuPL.ForeColor = System.Drawing.Color.White
            optKamokuBS.BackColor = System.Drawing.SystemColors.Control
            optKamokuBS.ForeColor = System.Drawing.SystemColors.ControlText
            optKamokuCF.BackColor = System.Drawing.SystemColors.Control
            optKamokuCF.ForeColor = System.Drawing.SystemColors.ControlText
            comReView.Enabled = False
            btnAutoSum.Visible = False
            lblMsg1.Text = "決算額は決算帳票に使用されます。"
            lblTopZandaka.Text = "決算額"
            PrintTitla = "前年度決算額"
            gridZandaka.Rows.Clear()
            Call SetGridCaption()
            Call DispType_2()
        End If
    End Sub

    ''' <summary>
    ''' Marking Enter as handled stops the grid's default move to the next row, so Enter leaves the
    ''' current cell selected.
    ''' </summary>
    Private Sub grdZandaka_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles gridZandaka.KeyDown

        If e.KeyCode = Keys.Enter Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Selecting all text on entry lets a typed amount replace the value instead of being added to
    ''' it; txtTax98 and txtTax97 do the same.
    ''' </summary>
    Private Sub txtTax99_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTax99.Enter
        With txtTax99
            .SelectionStart = 0
            .SelectionLength = Len(.Text)
        End With
    End Sub

    Private Sub txtTax98_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTax98.Enter
        With txtTax98
            .SelectionStart = 0
            .SelectionLength = Len(.Text)
        End With
    End Sub

    Private Sub txtTax97_Enter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTax97.Enter
        With txtTax97
            .SelectionStart = 0
            .SelectionLength = Len(.Text)
        End With
    End Sub

    ''' <summary>
    ''' Return moves focus from txtTax99 to txtTax98, and from there to txtTax97, only when the next
    ''' box is enabled; otherwise focus stays put. Escape behaves as on txtTopZandaka.
    ''' </summary>
    Private Sub txtTax99_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtTax99.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        Select Case KeyCode
            Case System.Windows.Forms.Keys.Return

                If txtTax98.Enabled = True Then
                    txtTax98.Focus()
                End If

            Case System.Windows.Forms.Keys.Escape
                If comCancel.Enabled = True Then
                    Call comCancel_Click(comCancel, New System.EventArgs())
                End If
        End Select  '##End Select
    End Sub

    Private Sub txtTax98_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtTax98.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        Select Case KeyCode
            Case System.Windows.Forms.Keys.Return

                If txtTax97.Enabled = True Then
                    txtTax97.Focus()
                End If

            Case System.Windows.Forms.Keys.Escape
                If comCancel.Enabled = True Then
                    Call comCancel_Click(comCancel, New System.EventArgs())
                End If
        End Select  '##End Select
    End Sub

    Private Sub txtTax97_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles txtTax97.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        Select Case KeyCode
            Case System.Windows.Forms.Keys.Return

                ' comAddNew_Click is called directly without moving focus, so txtTax97_Leave has
                ' not run yet. An empty box is set to "0" here so the add step does not receive
                ' blank text.
                If comAddNew.Enabled = True Then
                    If txtTax97.Text = "" Then txtTax97.Text = CStr(0)
                    Call comAddNew_Click(comAddNew, New System.EventArgs())
                End If

            Case System.Windows.Forms.Keys.Escape
                If comCancel.Enabled = True Then
                    Call comCancel_Click(comCancel, New System.EventArgs())
                End If
        End Select  '##End Select
    End Sub

    ''' <summary>
    ''' Has no Handles clause, so it runs only if attached as a handler at run time. Its key set
    ''' differs from the other filters: it allows digits, backspace, period (46) and minus, but not
    ''' tab or comma.
    ''' </summary>
    Private Sub txtTax_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(e.KeyChar)

        If (48 <= KeyAscii And KeyAscii <= 57) Or KeyAscii = 8 Or KeyAscii = 46 Or KeyAscii = 45 Then
        Else
            KeyAscii = 0
        End If

        e.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Uses the same allowed keys as txtTopZandaka_KeyPress: digits, tab, backspace, minus and
    ''' comma.
    ''' </summary>
    Private Sub txtTax97_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtTax97.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        If (48 <= KeyAscii And KeyAscii <= 57) Or KeyAscii = 9 Or KeyAscii = 8 Or KeyAscii = 45 Or KeyAscii = 44 Then
        Else
            KeyAscii = 0
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Empty text becomes "0" and the value is reformatted with thousands separators. Unlike
    ''' txtTopZandaka_Leave, there is no CDec fallback and no redistribution, so editing one tax box
    ''' leaves the others unchanged.
    ''' </summary>
    Private Sub txtTax99_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTax99.Leave
        If txtTax99.Text = "" Then txtTax99.Text = CStr(0)
        If IsNumeric(txtTax99.Text) = False Then
            txtTax99.Focus()
        End If
        txtTax99.Text = VB6.Format(txtTax99.Text, "#,##0")

    End Sub

    Private Sub txtTax98_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTax98.Leave
        If txtTax98.Text = "" Then txtTax98.Text = CStr(0)
        If IsNumeric(txtTax98.Text) = False Then
            txtTax98.Focus()
        End If
        txtTax98.Text = VB6.Format(txtTax98.Text, "#,##0")

    End Sub

    Private Sub txtTax97_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtTax97.Leave
        If txtTax97.Text = "" Then txtTax97.Text = CStr(0)
        If IsNumeric(txtTax97.Text) = False Then
            txtTax97.Focus()
        End If
        txtTax97.Text = VB6.Format(txtTax97.Text, "#,##0")

    End Sub


    ''' <summary>
    ''' SearchFlag is set whenever focus leaves the search box, whether or not its text changed.
    ''' </summary>
    Private Sub txtSearch_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtSearch.Leave
        SearchFlag = True '20101217
    End Sub

    Private Sub frmEnt_Zandaka_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
    End Sub

    ''' <summary>
    ''' Draws amount columns 2 to 11 itself. Header cells (RowIndex below 0) and all other columns
    ''' keep default painting.
    ''' </summary>
    Private Sub gridZandaka_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles gridZandaka.CellPainting
        Dim dgv As DataGridView = DirectCast(sender, DataGridView)

        '行ヘッダでもカラムヘッダでもない時
        If e.RowIndex < 0 Then

        Else
            Select Case e.ColumnIndex
                Case 2 To 11
                    ' 金額
                    Dim val As String
                    ' Non-numeric values, including empty cells, are drawn as blank.
                    If Not IsNumeric(dgv.Item(e.ColumnIndex, e.RowIndex).Value) Then
                        val = ""
                    Else
                        Dim format As String
                        ' When column 7 of the same row is True, the amount is wrapped in
                        ' parentheses; otherwise it gets one space on each side so digits line up
                        ' with parenthesized rows. Both pad the number to MAX_NUMBER characters:
                        ' with a width of 10, 1500 becomes "(     1,500)" or "      1,500 ". CLng
                        ' rounds any fraction away before formatting.
                        If dgv.Item(7, e.RowIndex).Value = True Then
                            format = "({0," + MAX_NUMBER.ToString + ":#,##0})"
                        Else
                            format = " {0," + MAX_NUMBER.ToString + ":#,##0} "
                        End If
                        val = String.Format(format, CLng(dgv.Item(e.ColumnIndex, e.RowIndex).Value))
                    End If

                    '選択されているか調べ、色を決定する
                    Dim fSelected As Boolean = ((e.State And DataGridViewElementStates.Selected) = DataGridViewElementStates.Selected)
                    'セルを描く
                    e.PaintBackground(e.ClipBounds, fSelected)

                    '前景色に使用する色を決定する
                    Dim foreBrush As Color
                    If fSelected Then
                        '選択されている時は、選択時の前景色に設定
                        foreBrush = e.CellStyle.SelectionForeColor
                    Else
                        '選択されていない時は、通常の前景色を使用する
                        foreBrush = e.CellStyle.ForeColor
                    End If
                    '水平位置は右詰め、垂直位置は中央
                    Dim flag As TextFormatFlags = TextFormatFlags.Right Or TextFormatFlags.VerticalCenter
                    ' A Font is created for each painted cell and disposed by Using. TextRenderer
                    ' draws the text right-aligned and vertically centred within the cell bounds.
                    Using f As New Font("ＭＳ ゴシック", 9)
                        TextRenderer.DrawText(e.Graphics, val, f, e.CellBounds, foreBrush, flag)
                    End Using
                    ' Handled stops the grid from painting its own text over the custom drawing.
                    e.Handled = True
            End Select
        End If
    End Sub

    ''' <summary>
    ''' Uses the same allowed keys as txtTax97_KeyPress: digits, tab, backspace, minus and comma.
    ''' </summary>
    Private Sub txtTax99_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtTax99.KeyPress
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)

        If (48 <= KeyAscii And KeyAscii <= 57) Or KeyAscii = 9 Or KeyAscii = 8 Or KeyAscii = 45 Or KeyAscii = 44 Then
        Else
            KeyAscii = 0
        End If

        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub
End Class
