' Holds the helpers behind the opening-balance entry form: a key filter for one tax box, six
' functions that each total one column of M_科目金額, a grid cell formatter, a check on whether the
' prior-period carry-forward may be entered, and handlers for form display and the
' internal-transaction checkbox. Every PubGet function filters on the shared BusinessType and the
' fixed code it is given, and reads through the shared DB connection with a read-only recordset
' that it always closes. ZenkiKurikosiChk builds its answer from eleven PubGetZenzan calls. The
' checkbox handler decides which tax box receives the top balance when internal transactions are
' turned off.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Partial Class frmEnt_Zandaka
    Inherits System.Windows.Forms.Form

#Region "内部構造体-定数"

    '内部構造体-定数----------------------------------------------------------
    Private Const MAX_NUMBER As Integer = 14
#End Region

#Region "内部構造体-列挙定数(抜き書き)"

    '列挙体定数(抜き書き)------------------------------------------------------
    Private Enum enumGrid
        ''' <summary>
        ''' Column order of gridZandaka; each member's position (KamokuCode = 0 through TaxFlag =
        ''' 13) serves as a cell index.
        ''' </summary>
        KamokuCode
        KamokuName
        KisyuZandaka
        ZengetuZan
        Kingaku_L_Sum
        Kingaku_R_Sum
        KoteiCode
        OwnerRecord
        PrintKamokuName
        TaxKingaku99
        TaxKingaku98
        TaxKingaku97
        TaxKubun
        TaxFlag
    End Enum

#End Region

#Region "内部構造体-変数構造体定員"

    ''' <summary>
    ''' Groups the Decimal amounts kept per account: opening, balance, the two side totals and the
    ''' four tax-class amounts.
    ''' </summary>
    Private Structure stKingaku
        Dim KisyuKingaku As Decimal
        Dim ZandakaKingaku As Decimal
        Dim Kingaku_L As Decimal
        Dim Kingaku_R As Decimal
        Dim Tax99 As Decimal
        Dim Tax98 As Decimal
        Dim Tax97 As Decimal
        Dim Tax91 As Decimal
    End Structure

#End Region

#Region "フォームオブジェクト"

#End Region

    '--txtTax98_KeyPress------------------------------------------------------
    Private Sub txtTax98_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs) Handles txtTax98.KeyPress
        ' Short is wide enough because only ASCII codes are tested below.
        Dim KeyAsc As Short

        KeyAsc = Asc(e.KeyChar)

        ' Accepts digits 0-9 (48-57), Tab (9), Backspace (8), minus (45) and comma (44), so
        ' signed, comma-grouped amounts can be typed; any other key is turned into code 0.
        If ((48 <= KeyAsc And KeyAsc <= 57) Or KeyAsc = 9 Or KeyAsc = 8 Or KeyAsc = 45 Or KeyAsc = 44) = False Then
            KeyAsc = 0
        End If

        ' Writes back the same char for accepted keys, or Chr(0) for rejected ones.
        e.KeyChar = Chr(KeyAsc)

        If (KeyAsc = 0) Then
            ' Marking the event handled stops the rejected char from reaching the textbox.
            e.Handled = True
        End If

    End Sub

    '--PubGetZan--------------------------------------------------------------
    Private Function PubGetZan(ByRef KoteiCode As Integer, ByRef TargetSetUpCount As Object) As Long
        Dim RecSet As ADODB.Recordset
        Dim Zan As Long

        ' Stays 0 when no row comes back, so callers get 0 rather than an error.
        Zan = 0

        Dim SQLTxt As New System.Text.StringBuilder
        SQLTxt.AppendLine("SELECT")
        SQLTxt.AppendLine("  SUM(M_科目金額.残高) AS 残高の合計")
        SQLTxt.AppendLine("FROM")
        SQLTxt.AppendLine("  M_科目金額")
        SQLTxt.AppendLine("WHERE")
        ' The filter values are joined straight into the SQL text; KoteiCode is an Integer, so it
        ' always becomes plain digits.
        SQLTxt.AppendLine("  M_科目金額.事業区分 = " & BusinessType.ToString)
        SQLTxt.AppendLine(" AND M_科目金額.固定コード = " & KoteiCode)

        'Recordsetオブジェクトの生成
        RecSet = New ADODB.Recordset
        'Recordsetオブジェクトのオープン
        RecSet.Open(SQLTxt.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        ' Open sits outside the Try, so if Open throws there is no recordset to close; once it is
        ' open, Finally closes it even if reading the field fails.
        Try
            If RecSet.EOF = False Then
                ' SUM over zero matching rows gives one row holding NULL, which maps to 0 here; a
                ' non-NULL sum is converted to Long on assignment, rounding any fraction.
                Zan = If(IsDBNull(RecSet.Fields("残高の合計").Value) = True, 0, RecSet.Fields("残高の合計").Value)
            End If
        Finally
            'Recordsetオブジェクトのクローズ
            RecSet.Close()
        End Try

        ' Return value is the summed 残高 of every row for this business type and fixed code.
        PubGetZan = Zan
    End Function

    '--PubGetZenzan-----------------------------------------------------------
    Private Function PubGetZenzan(ByRef KoteiCode As Integer, ByRef TargetSetUpCount As Object) As Long
        Dim RecSet As ADODB.Recordset
        Dim Zenzan As Long

        ' Defaults to 0, as in PubGetZan.
        Zenzan = 0

        Dim SQLTxt As New System.Text.StringBuilder
        SQLTxt.AppendLine("SELECT")
        SQLTxt.AppendLine("  SUM(M_科目金額.前年度残高) AS 前年度残高の合計")
        SQLTxt.AppendLine("FROM")
        SQLTxt.AppendLine("  M_科目金額")
        SQLTxt.AppendLine("WHERE")
        SQLTxt.AppendLine("  M_科目金額.事業区分 = " & BusinessType.ToString)
        SQLTxt.AppendLine(" AND M_科目金額.固定コード = " & KoteiCode)

        'Recordsetオブジェクトの生成
        RecSet = New ADODB.Recordset
        'Recordsetオブジェクトのオープン
        RecSet.Open(SQLTxt.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            If RecSet.EOF = False Then
                ' Same NULL-to-0 handling as PubGetZan, applied to the prior-year balance column.
                Zenzan = If(IsDBNull(RecSet.Fields("前年度残高の合計").Value) = True, 0, RecSet.Fields("前年度残高の合計").Value)
            End If
        Finally
            'Recordsetオブジェクトのクローズ
            RecSet.Close()
        End Try

        ' ZenkiKurikosiChk uses this sum to decide whether carry-forward entry is allowed.
        PubGetZenzan = Zenzan
    End Function

    '--PubGetTax91------------------------------------------------------------
    Private Function PubGetTax91(ByRef KoteiCode As Integer, ByRef TargetSetUpCount As Object) As Long
        Dim RecSet As ADODB.Recordset
        Dim Tax91 As Long


        ' Same pattern as PubGetZan, here summing the prior-year class-91 internal transaction
        ' column.
        Tax91 = 0

        Dim SQLTxt As New System.Text.StringBuilder
        SQLTxt.AppendLine("SELECT")
        SQLTxt.AppendLine("  SUM(M_科目金額.前年度内部取引_91) AS 前年度内部取引_91の合計")
        SQLTxt.AppendLine("FROM")
        SQLTxt.AppendLine("  M_科目金額")
        SQLTxt.AppendLine("WHERE")
        SQLTxt.AppendLine("  M_科目金額.事業区分 = " & BusinessType.ToString)
        SQLTxt.AppendLine(" AND M_科目金額.固定コード = " & KoteiCode)

        'Recordsetオブジェクトの生成
        RecSet = New ADODB.Recordset
        'Recordsetオブジェクトのオープン
        RecSet.Open(SQLTxt.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            If RecSet.EOF = False Then
                ' A NULL sum, such as when no row matches, becomes 0.
                Tax91 = If(IsDBNull(RecSet.Fields("前年度内部取引_91の合計").Value) = True, 0, RecSet.Fields("前年度内部取引_91の合計").Value)
            End If
        Finally
            'Recordsetオブジェクトのクローズ
            RecSet.Close()
        End Try

        PubGetTax91 = Tax91
    End Function

    '--PubGetTax99------------------------------------------------------------
    Private Function PubGetTax99(ByRef KoteiCode As Integer, ByRef TargetSetUpCount As Object) As Long
        Dim RecSet As ADODB.Recordset
        Dim Tax99 As Long


        ' Same pattern, summing the class-99 column.
        Tax99 = 0

        Dim SQLTxt As New System.Text.StringBuilder
        SQLTxt.AppendLine("SELECT")
        SQLTxt.AppendLine("  SUM(M_科目金額.前年度内部取引_99) AS 前年度内部取引_99の合計")
        SQLTxt.AppendLine("FROM")
        SQLTxt.AppendLine("  M_科目金額")
        SQLTxt.AppendLine("WHERE")
        SQLTxt.AppendLine("  M_科目金額.事業区分 = " & BusinessType.ToString)
        SQLTxt.AppendLine(" AND M_科目金額.固定コード = " & KoteiCode)

        'Recordsetオブジェクトの生成
        RecSet = New ADODB.Recordset
        'Recordsetオブジェクトのオープン
        RecSet.Open(SQLTxt.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            If RecSet.EOF = False Then
                ' A NULL sum becomes 0 before the conversion to Long.
                Tax99 = If(IsDBNull(RecSet.Fields("前年度内部取引_99の合計").Value) = True, 0, RecSet.Fields("前年度内部取引_99の合計").Value)
            End If
        Finally
            'Recordsetオブジェクトのクローズ
            RecSet.Close()
        End Try

        PubGetTax99 = Tax99
    End Function

    '--PubGetTax98------------------------------------------------------------
    Private Function PubGetTax98(ByRef KoteiCode As Integer, ByRef TargetSetUpCount As Object) As Long
        Dim RecSet As ADODB.Recordset
        Dim Tax98 As Long

        ' Same pattern, summing the class-98 column.
        Tax98 = 0

        Dim SQLTxt As New System.Text.StringBuilder
        SQLTxt.AppendLine("SELECT")
        SQLTxt.AppendLine("  SUM(M_科目金額.前年度内部取引_98) AS 前年度内部取引_98の合計")
        SQLTxt.AppendLine("FROM")
        SQLTxt.AppendLine("  M_科目金額")
        SQLTxt.AppendLine("WHERE")
        SQLTxt.AppendLine("  M_科目金額.事業区分 = " & BusinessType.ToString)
        SQLTxt.AppendLine(" AND M_科目金額.固定コード = " & KoteiCode)

        'Recordsetオブジェクトの生成
        RecSet = New ADODB.Recordset
        'Recordsetオブジェクトのオープン
        RecSet.Open(SQLTxt.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            If RecSet.EOF = False Then
                ' A NULL sum becomes 0 before the conversion to Long.
                Tax98 = If(IsDBNull(RecSet.Fields("前年度内部取引_98の合計").Value) = True, 0, RecSet.Fields("前年度内部取引_98の合計").Value)
            End If
        Finally
            'Recordsetオブジェクトのクローズ
            RecSet.Close()
        End Try
        PubGetTax98 = Tax98
    End Function

    '--PubGetTax97------------------------------------------------------------
    Private Function PubGetTax97(ByRef KoteiCode As Integer, ByRef TargetSetUpCount As Object) As Long
        ' Same pattern as the other PubGet functions, using a differently named recordset
        ' variable.
        Dim objDB As ADODB.Recordset
        Dim Tax97 As Long

        Tax97 = 0

        Dim SQLTxt As New System.Text.StringBuilder
        SQLTxt.AppendLine("SELECT")
        SQLTxt.AppendLine("  SUM(M_科目金額.前年度内部取引_97) AS 前年度内部取引_97の合計")
        SQLTxt.AppendLine("FROM")
        SQLTxt.AppendLine("  M_科目金額")
        SQLTxt.AppendLine("WHERE")
        SQLTxt.AppendLine("  M_科目金額.事業区分 = " & BusinessType.ToString)
        SQLTxt.AppendLine(" AND M_科目金額.固定コード = " & KoteiCode)

        'Recordsetオブジェクトの生成
        objDB = New ADODB.Recordset
        'Recordsetオブジェクトのオープン
        objDB.Open(SQLTxt.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)
        Try
            If objDB.EOF = False Then
                ' IIf evaluates both branches and returns Object; reading a NULL field value is
                ' harmless, and the result is converted to Long on assignment.
                Tax97 = IIf(IsDBNull(objDB.Fields("前年度内部取引_97の合計").Value) = True, 0, objDB.Fields("前年度内部取引_97の合計").Value)
            End If
        Finally
            'Recordsetオブジェクトのクローズ
            objDB.Close()
        End Try

        ' Returns the class-97 total, or 0 when the sum was NULL.
        PubGetTax97 = Tax97
    End Function

    '--SetGrid----------------------------------------------------------------
    Private Sub SetGrid(ByVal Row_i As Integer, ByVal Col_i As Integer, ByVal Kingaku As Decimal)
        'グリッドにデータセット
        Dim FormatStr1 As String = " {0," & MAX_NUMBER.ToString & ":#,##0} "
        ' The cell becomes text, not a number: the amount is comma-grouped, right-aligned to
        ' MAX_NUMBER width, padded by one space each side and wrapped in parentheses, e.g. 1234567
        ' gives "(      1,234,567 )".
        Me.gridZandaka.Rows(Row_i).Cells(Col_i).Value = "(" & String.Format(FormatStr1, Kingaku) & ")"

    End Sub

    '--ZenkiKurikosiChk-------------------------------------------------------
    '   機能：前期繰越額が入力可能かチェックする
    '   返録：True = 入力可、False = 入力不可
    '-------------------------------------------------------------------------
    Private Function ZenkiKurikosiChk() As Boolean
        ' Has twelve slots, but only indexes 0-10 are filled and tested; index 11 stays 0 and
        ' never affects the result.
        Dim Zenzan(11) As Decimal   '前年度残高
        Dim i As Integer
        Dim Ret As Boolean

        ' Entry is allowed unless a non-zero balance is found below.
        Ret = True  '初期値True

        For i = 0 To 11
            Zenzan(i) = 0
        Next i

        ' Each call sums the prior-year balance for one fixed code under the current BusinessType;
        ' the trailing comments give the meaning of each code.
        Zenzan(0) = Me.PubGetZenzan(980501, BusinessType)   '移管時前期末残高
        Zenzan(1) = Me.PubGetZenzan(980502, BusinessType)   '次期繰越収支差額（社会福祉事業区分計）
        Zenzan(2) = Me.PubGetZenzan(980601, BusinessType)   '移管時前期末残高
        Zenzan(3) = Me.PubGetZenzan(980602, BusinessType)   '次期繰越収支差額（公益事業区分計）
        Zenzan(4) = Me.PubGetZenzan(980801, BusinessType)   '移管時前期末残高
        Zenzan(5) = Me.PubGetZenzan(980802, BusinessType)   '次期繰越収支差額（収益事業区分計）
        Zenzan(6) = Me.PubGetZenzan(980901, BusinessType)   '移管時前期末残高
        Zenzan(7) = Me.PubGetZenzan(850000, BusinessType)   '一般正味財産期末残高
        Zenzan(8) = Me.PubGetZenzan(860000, BusinessType)   '指定正味財産期末残高
        Zenzan(9) = Me.PubGetZenzan(870000, BusinessType)   '基本財産期末残高
        Zenzan(10) = Me.PubGetZenzan(880000, BusinessType)  '特定資産期末残高

        'いずれかが０以外の場合は入力不可
        If Not Zenzan(0) = 0 Or Not Zenzan(1) = 0 Or Not Zenzan(2) = 0 Or Not Zenzan(3) = 0 Or Not Zenzan(4) = 0 Or Not Zenzan(5) = 0 Or Not Zenzan(6) = 0 Or Not Zenzan(7) = 0 Or Not Zenzan(8) = 0 Or Not Zenzan(9) = 0 Or Not Zenzan(10) = 0 Then
            Ret = False
        End If

        Return Ret

    End Function

    Private Sub frmEnt_Zandaka_Shown(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Shown
        ' Moves focus to the grid once the form is on screen, so keyboard input goes straight to
        ' the grid.
        Me.gridZandaka.Focus()
    End Sub

    ''' <summary>
    ''' The checkbox state is applied to grpTax and the three tax textboxes, changing their enabled
    ''' state and background colour together.
    ''' </summary>
    Private Sub CheckBoxNaibu_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxNaibu.CheckedChanged
        Dim cb As CheckBox = DirectCast(sender, CheckBox)
        ' The group follows the checkbox; the boxes inside are also toggled one by one below.
        Me.grpTax.Enabled = cb.Checked
        If cb.Checked = True Then
            '内部取引は有効
            Me.txtTax99.Enabled = True
            Me.txtTax98.Enabled = True
            Me.txtTax97.Enabled = True

            ' Window background shows the boxes as editable.
            Me.txtTax99.BackColor = System.Drawing.SystemColors.Window
            Me.txtTax98.BackColor = System.Drawing.SystemColors.Window
            Me.txtTax97.BackColor = System.Drawing.SystemColors.Window

        Else
            '内部取引は無効

            Me.txtTax99.Enabled = False
            Me.txtTax98.Enabled = False
            Me.txtTax97.Enabled = False

            ' Control background shows the boxes as read-only.
            Me.txtTax99.BackColor = System.Drawing.SystemColors.Control
            Me.txtTax98.BackColor = System.Drawing.SystemColors.Control
            Me.txtTax97.BackColor = System.Drawing.SystemColors.Control

            ' With internal transactions off, the whole top balance goes to the tax box named by
            ' lblTaxKubun and the other two are set to 0. Any other label value leaves all three
            ' texts unchanged.
            Select Case Me.lblTaxKubun.Text
                Case "99"
                    ' For example, a txtTopZandaka of "1200000" becomes "1,200,000"; non-numeric
                    ' text becomes "0".
                    Me.txtTax99.Text = VB6.Format(If(IsNumeric(Me.txtTopZandaka.Text), CDec(Me.txtTopZandaka.Text), 0), "#,##0")
                    ' The Integer 0 is turned into the text "0" on assignment.
                    Me.txtTax98.Text = 0
                    Me.txtTax97.Text = 0
                Case "98"
                    Me.txtTax99.Text = 0
                    ' Class 98 gets the formatted top balance, with the same rules as the class-99
                    ' case.
                    Me.txtTax98.Text = VB6.Format(If(IsNumeric(Me.txtTopZandaka.Text), CDec(Me.txtTopZandaka.Text), 0), "#,##0")
                    Me.txtTax97.Text = 0
                Case "97"
                    Me.txtTax99.Text = 0
                    Me.txtTax98.Text = 0
                    ' Class 97 gets the formatted top balance; the other two boxes were set to "0"
                    ' above.
                    Me.txtTax97.Text = VB6.Format(If(IsNumeric(Me.txtTopZandaka.Text), CDec(Me.txtTopZandaka.Text), 0), "#,##0")
            End Select

        End If
    End Sub

End Class
