' Generates an automatic fund-entry line from an input voucher row and handles the voucher form's
' closing and arrow-key navigation. It also provides helpers for walking controls and for drawing
' the condensed layout. OutDen_1 reads the amounts and remark from one row of DenpyoMeisai and
' looks up a paired account in M_自動仕訳 and M_科目. It writes the paired accounts into the next row of
' the shared StrData grid, scrolls VScroll1 if needed, redraws through VScroll1_Change and
' DispTotal, and paints that row red with SetShikinFontColor. PanelDenpyoLineOff removes the panel
' borders and rebuilds MeisaiLinePoints as a list of line segments for drawing instead.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports ADODB

Partial Friend Class frmIpt_Denpyo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns the adjusted visible row index when a matching auto-entry rule exists, or -1 when no
    ''' rule matches, when mode is neither 0 nor 1, or when the target row is past 63. Row_i is
    ''' ByRef, so the caller also sees the row moved up by one when the list scrolls.
    ''' </summary>
    Private Function OutDen_1(ByRef mode As Integer, ByRef Row_i As Integer, ByRef TargetCode As Integer) As Integer
        Dim Row_i_OutDen As Integer
        Dim i_out As Integer
        Dim rs_Out As Recordset
        Dim SQL As System.Text.StringBuilder
        Dim KingakuL As Decimal
        Dim KingakuR As Decimal
        Dim Bikou As String
        Dim Kshu As Integer

        ' Stays -1 on every early exit, including the Exit Function paths, which still pass
        ' through the Finally blocks.
        OutDen_1 = -1

        KingakuL = 0
        KingakuR = 0
        Bikou = ""
        Kshu = 0
        ' Paired with ResumeLayout in the outer Finally, so the frame resumes layout even if the
        ' query throws or the function exits early.
        Me.framDenpyou.SuspendLayout()

        Try
            '金額変換
            If IsNumeric(DenpyoMeisai(Row_i).textMoneyA.Text) = True Then
                KingakuL = CDec(DenpyoMeisai(Row_i).textMoneyA.Text)
            End If

            If IsNumeric(DenpyoMeisai(Row_i).textMoneyB.Text) = True Then
                KingakuR = CDec(DenpyoMeisai(Row_i).textMoneyB.Text)
            End If

            ' The trimmed remark is copied unchanged into column 14 of the generated row.
            Bikou = Trim(DenpyoMeisai(Row_i).textOutLine.Text)

            '固定コード取得
            If mode = 0 Then
                SQL = New System.Text.StringBuilder
                SQL.AppendLine("SELECT")
                SQL.AppendLine("  M_科目.事業区分,")
                SQL.AppendLine("  M_自動仕訳.IN固定コード_L,")
                SQL.AppendLine("  M_科目.固定コード,")
                SQL.AppendLine("  M_科目.科目コード,")
                SQL.AppendLine("  M_科目.科目名,")
                SQL.AppendLine("  M_科目.消費税区分,")
                SQL.AppendLine("  M_科目.本則消費税区分,")
                SQL.AppendLine("  M_科目.簡易消費税区分,")
                SQL.AppendLine("  M_科目.税率,")
                SQL.AppendLine("  M_科目_1.固定コード,")
                SQL.AppendLine("  M_科目_1.科目コード,")
                SQL.AppendLine("  M_科目_1.科目名,")
                SQL.AppendLine("  M_科目_1.消費税区分,")
                SQL.AppendLine("  M_科目_1.本則消費税区分,")
                SQL.AppendLine("  M_科目_1.簡易消費税区分,")
                SQL.AppendLine("  M_科目_1.税率")
                SQL.AppendLine("FROM")
                ' M_科目 is joined twice: once for the left output account and once, aliased M_科目_1,
                ' for the right output account. The right account must be in the same business
                ' type as the left one.
                SQL.AppendLine("  (M_自動仕訳 INNER JOIN M_科目 ON M_自動仕訳.OUT固定コード_L = M_科目.固定コード)")
                SQL.AppendLine("  INNER JOIN M_科目 AS M_科目_1 ON (M_科目.事業区分 = M_科目_1.事業区分) AND (M_自動仕訳.OUT固定コード_R = M_科目_1.固定コード)")
                SQL.AppendLine("WHERE")
                ' BusinessType and TargetCode are numeric values concatenated directly into the
                ' SQL text.
                SQL.AppendLine("  M_科目.事業区分 = " & BusinessType.ToString)
                SQL.AppendLine("  AND M_自動仕訳.IN固定コード_L = " & TargetCode.ToString)

                rs_Out = New Recordset
                ' Only the first matching rule is read. Any further rows returned by the query are
                ' ignored.
                rs_Out.Open(SQL.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

                Try
                    If Not rs_Out.EOF Then
                        ' The row's displayed number selects the StrData row that is written. It
                        ' is converted implicitly from label text, which Option Strict Off allows.
                        Row_i_OutDen = DenpyoMeisai(Row_i).labelNumber.Text

                        '資金計上
                        If Row_i_OutDen > 63 Then
                            MsgBox("最終行の為、資金収支仕訳の表示ができません。次の伝票に計上しなおしてください。", MsgBoxStyle.Information, Me.Text)
                            Exit Function
                        End If

                        ' Columns 0 to 2 hold the left account's fixed code, account code and
                        ' name.
                        StrData(Row_i_OutDen, 0) = rs_Out.Fields("M_科目.固定コード").Value
                        StrData(Row_i_OutDen, 1) = rs_Out.Fields("M_科目.科目コード").Value
                        StrData(Row_i_OutDen, 2) = rs_Out.Fields("M_科目.科目名").Value

                        ' Tax type and rate columns are zeroed first, so a null or non-positive
                        ' tax type leaves both type and rate at 0.
                        StrData(Row_i_OutDen, 3) = 0
                        StrData(Row_i_OutDen, 4) = 0
                        StrData(Row_i_OutDen, 10) = 0
                        StrData(Row_i_OutDen, 11) = 0
                        '初期化
                        Select Case SelectedTaxCode
                            Case 0
                                If Not IsDBNull(rs_Out.Fields("M_科目.消費税区分").Value) AndAlso rs_Out.Fields("M_科目.消費税区分").Value > 0 Then
                                    StrData(Row_i_OutDen, 3) = rs_Out.Fields("M_科目.消費税区分").Value
                                    StrData(Row_i_OutDen, 4) = rs_Out.Fields("M_科目.税率").Value
                                End If
                                If Not IsDBNull(rs_Out.Fields("M_科目_1.消費税区分").Value) AndAlso rs_Out.Fields("M_科目_1.消費税区分").Value > 0 Then
                                    StrData(Row_i_OutDen, 10) = rs_Out.Fields("M_科目_1.消費税区分").Value
                                    StrData(Row_i_OutDen, 11) = rs_Out.Fields("M_科目_1.税率").Value
                                End If
                            Case 1

                                ' IIf evaluates both branches, which is harmless here because both
                                ' are plain field reads. A DBNull tax type becomes 0 and skips the
                                ' assignment below.
                                i_out = IIf(IsDBNull(rs_Out.Fields("M_科目.本則消費税区分").Value), 0, rs_Out.Fields("M_科目.本則消費税区分").Value)

                                If i_out > 0 Then
                                    StrData(Row_i_OutDen, 3) = i_out
                                    StrData(Row_i_OutDen, 4) = rs_Out.Fields("M_科目.税率").Value
                                End If

                                i_out = IIf(IsDBNull(rs_Out.Fields("M_科目_1.本則消費税区分").Value), 0, rs_Out.Fields("M_科目_1.本則消費税区分").Value)
                                If i_out > 0 Then
                                    StrData(Row_i_OutDen, 10) = rs_Out.Fields("M_科目_1.本則消費税区分").Value
                                    StrData(Row_i_OutDen, 11) = rs_Out.Fields("M_科目_1.税率").Value
                                End If

                            Case 2

                                i_out = IIf(IsDBNull(rs_Out.Fields("M_科目.簡易消費税区分").Value), 0, rs_Out.Fields("M_科目.簡易消費税区分").Value)

                                If i_out > 0 Then
                                    StrData(Row_i_OutDen, 3) = i_out
                                    StrData(Row_i_OutDen, 4) = rs_Out.Fields("M_科目.税率").Value
                                End If

                                i_out = IIf(IsDBNull(rs_Out.Fields("M_科目_1.簡易消費税区分").Value), 0, rs_Out.Fields("M_科目_1.簡易消費税区分").Value)
                                If i_out > 0 Then
                                    StrData(Row_i_OutDen, 10) = rs_Out.Fields("M_科目_1.簡易消費税区分").Value
                                    StrData(Row_i_OutDen, 11) = rs_Out.Fields("M_科目_1.税率").Value
                                End If
                        End Select

                        ' Columns 5 and 12 are set to 0, and column 15 is set to 1 on every
                        ' generated row. Columns 7 to 9 take the right account's codes and name,
                        ' and 6 and 13 take the formatted amounts.
                        StrData(Row_i_OutDen, 5) = 0
                        ' The amount is stored as display text with thousands separators, so
                        ' 1234567 becomes "1,234,567".
                        StrData(Row_i_OutDen, 6) = VB6.Format(KingakuL, "#,##0")
                        StrData(Row_i_OutDen, 7) = rs_Out.Fields("M_科目_1.固定コード").Value
                        StrData(Row_i_OutDen, 8) = rs_Out.Fields("M_科目_1.科目コード").Value
                        StrData(Row_i_OutDen, 9) = rs_Out.Fields("M_科目_1.科目名").Value
                        StrData(Row_i_OutDen, 12) = 0
                        StrData(Row_i_OutDen, 13) = VB6.Format(KingakuR, "#,##0")
                        StrData(Row_i_OutDen, 14) = Bikou
                        StrData(Row_i_OutDen, 15) = 1

                        ' From visible row 5 down, the list scrolls one step so the new line stays
                        ' in view. Row_i is then reduced by one so it still refers to the same
                        ' data row.
                        If Row_i >= 5 Then
                            Me.VScroll1.SuspendLayout()
                            Try
                                '表示伝票数が複数で金額を入力するときVスクロールをスクロールに
                                With Me.VScroll1
                                    ' Mode 0 scrolls only while Value + 1 stays within Maximum - LargeChange + 1.
                                    If (.Maximum - .LargeChange + 1) >= (.Value + 1) Then
                                        ' With Maximum 70 and LargeChange 6, a Value of 64 scrolls
                                        ' to 65 because 65 >= 65, but a Value of 65 does not
                                        ' scroll because 65 >= 66 fails.
                                        .Value = .Value + 1
                                        Row_i = Row_i - 1
                                        AutoMoneyFocus(Row_i)
                                    End If
                                End With
                            Finally
                                Me.VScroll1.ResumeLayout()
                            End Try

                        End If
                        ' Called whether or not the scroll moved, so the newly filled StrData row
                        ' is redrawn into the visible controls.
                        Call VScroll1_Change(VScroll1.Value)
                        Call DispTotal() '合計額表示処理

                        ' Row_i + 1 is the visible row just below the source line, after any
                        ' scroll adjustment, and holds the generated entry.
                        Call SetShikinFontColor(Row_i + 1)

                        ' Returns the possibly decremented row, which matches the ByRef value left
                        ' in Row_i.
                        OutDen_1 = Row_i
                    End If

                Finally
                    ' The recordset is closed on success, on the early exit and on exceptions.
                    rs_Out.Close()
                    rs_Out = Nothing
                End Try

            ElseIf mode = 1 Then
                SQL = New System.Text.StringBuilder
                SQL.AppendLine("SELECT")
                SQL.AppendLine("  M_科目.事業区分,")
                SQL.AppendLine("  M_自動仕訳.IN固定コード_L,")
                SQL.AppendLine("  M_科目.固定コード,")
                SQL.AppendLine("  M_科目.科目コード,")
                SQL.AppendLine("  M_科目.科目名,")
                SQL.AppendLine("  M_科目.消費税区分,")
                SQL.AppendLine("  M_科目.本則消費税区分,")
                SQL.AppendLine("  M_科目.簡易消費税区分,")
                SQL.AppendLine("  M_科目.税率,")
                SQL.AppendLine("  M_科目_1.固定コード,")
                SQL.AppendLine("  M_科目_1.科目コード,")
                SQL.AppendLine("  M_科目_1.科目名,")
                SQL.AppendLine("  M_科目_1.消費税区分,")
                SQL.AppendLine("  M_科目_1.本則消費税区分,")
                SQL.AppendLine("  M_科目_1.簡易消費税区分,")
                SQL.AppendLine("  M_科目_1.税率")
                SQL.AppendLine("FROM")
                SQL.AppendLine("  (M_自動仕訳 INNER JOIN M_科目 ON M_自動仕訳.OUT固定コード_L = M_科目.固定コード)")
                SQL.AppendLine("  INNER JOIN M_科目 AS M_科目_1 ON (M_科目.事業区分 = M_科目_1.事業区分) AND (M_自動仕訳.OUT固定コード_R = M_科目_1.固定コード)")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  M_科目.事業区分 = " & BusinessType.ToString)
                ' This is the only difference in the query: the rule is matched on the right input
                ' code.
                SQL.AppendLine("  AND M_自動仕訳.IN固定コード_R = " & TargetCode.ToString)

                rs_Out = New Recordset
                rs_Out.Open(SQL.ToString(), DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)

                Try
                    If Not rs_Out.EOF Then
                        Row_i_OutDen = DenpyoMeisai(Row_i).labelNumber.Text

                        '資金計上
                        If Row_i_OutDen > 63 Then
                            MsgBox("最終行の為、資金収支仕訳の表示ができません。次の伝票に計上しなおしてください。", MsgBoxStyle.Information, Me.Text)
                            Exit Function
                        End If

                        StrData(Row_i_OutDen, 0) = rs_Out.Fields("M_科目.固定コード").Value
                        StrData(Row_i_OutDen, 1) = rs_Out.Fields("M_科目.科目コード").Value
                        StrData(Row_i_OutDen, 2) = rs_Out.Fields("M_科目.科目名").Value
                        StrData(Row_i_OutDen, 3) = 0
                        StrData(Row_i_OutDen, 4) = 0
                        StrData(Row_i_OutDen, 10) = 0
                        StrData(Row_i_OutDen, 11) = 0
                        '初期化
                        Select Case SelectedTaxCode
                            Case 0
                                If Not IsDBNull(rs_Out.Fields("M_科目.消費税区分").Value) AndAlso rs_Out.Fields("M_科目.消費税区分").Value > 0 Then
                                    StrData(Row_i_OutDen, 3) = rs_Out.Fields("M_科目.消費税区分").Value
                                    StrData(Row_i_OutDen, 4) = rs_Out.Fields("M_科目.税率").Value
                                End If
                                If Not IsDBNull(rs_Out.Fields("M_科目_1.消費税区分").Value) AndAlso rs_Out.Fields("M_科目_1.消費税区分").Value > 0 Then
                                    StrData(Row_i_OutDen, 10) = rs_Out.Fields("M_科目_1.消費税区分").Value
                                    StrData(Row_i_OutDen, 11) = rs_Out.Fields("M_科目_1.税率").Value
                                End If
                            Case 1

                                i_out = IIf(IsDBNull(rs_Out.Fields("M_科目.本則消費税区分").Value), 0, rs_Out.Fields("M_科目.本則消費税区分").Value)

                                If i_out > 0 Then
                                    StrData(Row_i_OutDen, 3) = i_out
                                    StrData(Row_i_OutDen, 4) = rs_Out.Fields("M_科目.税率").Value
                                End If

                                i_out = IIf(IsDBNull(rs_Out.Fields("M_科目_1.本則消費税区分").Value), 0, rs_Out.Fields("M_科目_1.本則消費税区分").Value)
                                If i_out > 0 Then
                                    StrData(Row_i_OutDen, 10) = i_out
                                    StrData(Row_i_OutDen, 11) = rs_Out.Fields("M_科目_1.税率").Value
                                End If

                            Case 2

                                i_out = IIf(IsDBNull(rs_Out.Fields("M_科目.簡易消費税区分").Value), 0, rs_Out.Fields("M_科目.簡易消費税区分").Value)

                                If i_out > 0 Then
                                    StrData(Row_i_OutDen, 3) = i_out
                                    StrData(Row_i_OutDen, 4) = rs_Out.Fields("M_科目.税率").Value
                                End If

                                i_out = IIf(IsDBNull(rs_Out.Fields("M_科目_1.簡易消費税区分").Value), 0, rs_Out.Fields("M_科目_1.簡易消費税区分").Value)
                                If i_out > 0 Then
                                    StrData(Row_i_OutDen, 10) = i_out
                                    StrData(Row_i_OutDen, 11) = rs_Out.Fields("M_科目_1.税率").Value
                                End If

                        End Select
                        StrData(Row_i_OutDen, 5) = 0
                        StrData(Row_i_OutDen, 6) = VB6.Format(KingakuL, "#,##0")
                        StrData(Row_i_OutDen, 7) = rs_Out.Fields("M_科目_1.固定コード").Value
                        StrData(Row_i_OutDen, 8) = rs_Out.Fields("M_科目_1.科目コード").Value
                        StrData(Row_i_OutDen, 9) = rs_Out.Fields("M_科目_1.科目名").Value
                        StrData(Row_i_OutDen, 12) = 0
                        StrData(Row_i_OutDen, 13) = VB6.Format(KingakuR, "#,##0")
                        StrData(Row_i_OutDen, 14) = Bikou
                        StrData(Row_i_OutDen, 15) = 1


                        ' The scroll rule and row adjustment are the same as in mode 0.
                        If Row_i >= 5 Then
                            With Me.VScroll1
                                If (.Maximum - .LargeChange + 1) >= (.Value + 1) Then
                                    .Value = .Value + 1
                                    Row_i = Row_i - 1
                                    AutoMoneyFocus(Row_i)
                                End If
                            End With
                        End If
                        Call VScroll1_Change(VScroll1.Value)
                        Call DispTotal() '合計額表示処理

                        Call SetShikinFontColor(Row_i + 1)

                        OutDen_1 = Row_i
                    End If

                Finally
                    rs_Out.Close()
                    rs_Out = Nothing
                End Try

            End If

        Finally
            Me.framDenpyou.ResumeLayout()
        End Try

    End Function

    ''' <summary>
    ''' Paints every account, tax, rate, amount and remark field of one visible row red, on both the
    ''' left and right sides, to mark it as a generated fund entry. The index is a Short, so callers
    ''' passing Integer rely on implicit narrowing.
    ''' </summary>
    Private Sub SetShikinFontColor(ByRef Row_i As Short)

        DenpyoMeisai(Row_i).textKanjyoCodeA.ForeColor = Color.Red
        DenpyoMeisai(Row_i).labelKanjyoNameA.ForeColor = Color.Red
        DenpyoMeisai(Row_i).textTaxTypeA.ForeColor = Color.Red
        DenpyoMeisai(Row_i).textTariffA.ForeColor = Color.Red
        DenpyoMeisai(Row_i).textMoneyA.ForeColor = Color.Red

        DenpyoMeisai(Row_i).textKanjyoCodeB.ForeColor = Color.Red
        DenpyoMeisai(Row_i).labelKanjyoNameB.ForeColor = Color.Red
        DenpyoMeisai(Row_i).textTaxTypeB.ForeColor = Color.Red
        DenpyoMeisai(Row_i).textTariffB.ForeColor = Color.Red
        DenpyoMeisai(Row_i).textMoneyB.ForeColor = Color.Red

        DenpyoMeisai(Row_i).textOutLine.ForeColor = Color.Red
    End Sub


    ''' <summary>
    ''' Records program end through ClassLoging.ResetLog when the form closes.
    ''' </summary>
    Private Sub frmIpt_Denpyo_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        'プログラムの終了を記録する
        Dim Log As New ClassLoging()
        Dim LogStart As Integer = 2
        ' Under the NextDB selection the log number is offset by 1000, so 2 becomes 1002.
        If DBSelectStatus = enumDBSelect.NextDB Then
            LogStart += 1000
        End If
        Log.ResetLog(LogStart, -1, -1)
    End Sub


    Private Sub frmIpt_Denpyo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Down and Up arrows act like clicks on the next and previous buttons, running those
        ' buttons' Click handlers.
        If e.KeyCode = Windows.Forms.Keys.Down Then
            Me.comMoveNext.PerformClick()
        ElseIf e.KeyCode = Windows.Forms.Keys.Up Then
            Me.comMovePrevious.PerformClick()
        End If

    End Sub
    ''' <summary>
    ''' 指定されたコントロールの配下にある全てのコントロールを返す
    ''' </summary>
    ''' <param name="top">最上位コントロール</param>
    ''' <returns>配下の全コントロールの配列</returns>
    ''' <remarks>入れ子になったコントロールも全て列挙される</remarks>
    Public Function GetAllControls(ByVal top As Control) As Control()
        ' Builds a flat list in depth-first pre-order: each control is added, followed at once by
        ' all of its descendants. A control with no children yields an empty array.
        Dim tarray As New ArrayList
        Dim item As Control
        ' The recursion depth equals the nesting depth of the control tree.
        For Each item In top.Controls
            tarray.Add(item)
            tarray.AddRange(GetAllControls(item))
        Next item
        ' ToArray with a type gives a Control array rather than an Object array.
        Return tarray.ToArray(GetType(Control))
    End Function

    Private Sub PanelDenpyoLineOff()
        Dim i As Integer
        Dim SzWork As Size

        '集約表示モード用控え
        '枠非表示
        PanelLine1.BorderStyle = BorderStyle.None

        'サイズ変更によるデータ〜なしを避ける為控え
        SzWork = Panel2_0.Size
        ' Panel2_0 is resized when PanelLine2 loses its border, so its saved size is restored
        ' right after to keep the row panels' data area unchanged.
        PanelLine2.BorderStyle = BorderStyle.None
        Panel2_0.Size = SzWork

        ' Borders are removed from every row panel in DenpyoMeisai.
        For i = 0 To DenpyoMeisai.Length - 1
            DenpyoMeisai(i).panelMeisai.BorderStyle = BorderStyle.None
        Next

        '集約モード設定
        MeisaiLinePoints = New ArrayList()

        ' A new list replaces any earlier one, so repeated calls do not pile up segments. Each
        ' segment takes a label's Left offset by Panel2_0.Left, giving an x in the parent's
        ' coordinates, and spans the Top to Bottom of the line panel it belongs to.
        MeisaiLinePoints.Add(New stMeisaiLine(Panel2_0.Left + lblTaxTypeA.Left, PanelLine2_2.Top, Panel2_0.Left + lblTaxTypeA.Left, PanelLine2_2.Bottom))
        MeisaiLinePoints.Add(New stMeisaiLine(Panel2_0.Left + _lblTaxA_5.Left, PanelLine2_2.Top, Panel2_0.Left + _lblTaxA_5.Left, PanelLine2_2.Bottom))
        MeisaiLinePoints.Add(New stMeisaiLine(Panel2_0.Left + lblTaxPriceA.Left, PanelLine2_2.Top, Panel2_0.Left + lblTaxPriceA.Left, PanelLine2_2.Bottom))

        MeisaiLinePoints.Add(New stMeisaiLine(Panel2_0.Left + lblPriceA.Left, PanelLine2_3.Top, Panel2_0.Left + lblPriceA.Left, PanelLine2_3.Bottom))

        '貸方項目
        MeisaiLinePoints.Add(New stMeisaiLine(Panel2_0.Left + lblCodeB.Left, Panel2_0.Top, Panel2_0.Left + lblCodeB.Left, Panel2_0.Height))

        MeisaiLinePoints.Add(New stMeisaiLine(Panel2_0.Left + lblTaxTypeB.Left, PanelLine2_2.Top, Panel2_0.Left + lblTaxTypeB.Left, PanelLine2_2.Bottom))
        MeisaiLinePoints.Add(New stMeisaiLine(Panel2_0.Left + _lblTaxB_5.Left, PanelLine2_2.Top, Panel2_0.Left + _lblTaxB_5.Left, PanelLine2_2.Bottom))
        MeisaiLinePoints.Add(New stMeisaiLine(Panel2_0.Left + lblTaxPriceB.Left, PanelLine2_2.Top, Panel2_0.Left + lblTaxPriceB.Left, PanelLine2_2.Bottom))
        MeisaiLinePoints.Add(New stMeisaiLine(Panel2_0.Left + lblPriceB.Left, PanelLine2_3.Top, Panel2_0.Left + lblPriceB.Left, PanelLine2_3.Bottom))

        '貸方・摘要
        MeisaiLinePoints.Add(New stMeisaiLine(Panel2_0.Left + PanelLine2_3.Left, PanelLine2_3.Top, Panel2_0.Left + PanelLine2_3.Width, PanelLine2_3.Top))

        ' The remark separator is offset by PanelLine2_4.Left instead of Panel2_0.Left, because
        ' lblOutLine's position is taken relative to that panel.
        MeisaiLinePoints.Add(New stMeisaiLine(PanelLine2_4.Left + lblOutLine.Left, PanelLine2_4.Top, PanelLine2_4.Left + lblOutLine.Left, PanelLine2_4.Bottom))

    End Sub

End Class
