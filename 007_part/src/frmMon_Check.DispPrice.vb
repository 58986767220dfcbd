' Fills a monthly consistency-check screen from one recordset that GetujiQuery returns for the
' chosen month. Each figure is found by filtering on 固定コード, read from 式当月残 and shown in
' balance-sheet, cash-flow and activity-statement labels. Derived totals are written into labels
' and later parsed back from their text with CDec. DispPrice then compares three pairs of figures,
' highlights any pair that differs and calls DispList, which resets the shared ListStr with a
' title and appends one message per failed check. The remaining handlers limit year and month keys
' to digits and draw border lines on panels and labels.
Imports VB = Microsoft.VisualBasic

Partial Friend Class frmMon_Check
    Inherits System.Windows.Forms.Form

#Region "関数、処理等"
    ''' <summary>
    ''' Builds every figure on the screen and runs the three checks. Label text is the working
    ''' storage: later sums parse earlier labels back with CDec, so the order of the steps below
    ''' matters.
    ''' </summary>
    Private Sub DispPrice()

        ' Skips all work while the form is still loading.
        If FormLoadNow Then Return

        Dim K, M, N, Ley As Short
        Dim BSRec, PLRec, CFRec, BCRec As ADODB.Recordset
        Dim LastLey, LastTou, ChkLey As Integer
        Dim PLkekka, BSkekka As Decimal
        Dim Ley_1, Ley_2 As Decimal
        Dim RepVal As Decimal
        Dim CF_kekka3, t_kari, t_kasi As Decimal    'CFの当月末繰越額と前期末残差の取得

        LastLey = -1
        LastTou = CheckMonth()
        ' A negative result from CheckMonth stops here, before any label is reset or the cursor is
        ' changed.
        If LastTou < 0 Then Exit Sub
        ' The sums below parse the labels' current text with CDec and add to it, so they rely on
        ' the values LabelInitialize leaves in the labels.
        LabelInitialize()

        System.Windows.Forms.Cursor.Current = ModuleZaimuShare.MousePoint_1
        ' The outer Finally pairs this with ResumeLayout and restores the cursor on every exit,
        ' including the Exit Sub for an empty result and any conversion error.
        SuspendLayout()

        Try

            BSRec = GetujiQuery(LastTou)

            Try
                ' Exit Sub here still runs both Finally blocks, so the recordset is closed and the
                ' cursor and layout are restored.
                If BSRec.EOF = True Then
                    MsgBox("該当するデータはありませんでした。", MsgBoxStyle.Critical)
                    Exit Sub
                End If

                '科目コードから式　と　式当月残・式前月までを取得
                With BSRec
                    '貸借対照表の取得
                    .Filter = "固定コード =" & 10000
                    ' After each Filter, EOF means no row carries that code, and the label keeps
                    ' its initialized text. The 10000 value also seeds labelCheck1_0, the first
                    ' operand of labelCheck1_6.
                    If Not .EOF Then
                        labelBS_0.Text = (CDec(.Fields("式当月残").Value)).ToString("#,##0")
                        labelCheck1_0.Text = (CDec(.Fields("式当月残").Value)).ToString("#,##0")
                    End If
                    .Filter = "固定コード = " & 60000
                    If Not .EOF Then
                        labelBS_1.Text = (CDec(.Fields("式当月残").Value)).ToString("#,##0")
                    End If
                    .Filter = "固定コード = " & 70000
                    If Not .EOF Then
                        labelBS_2.Text = (CDec(.Fields("式当月残").Value)).ToString("#,##0")
                    End If
                    .Filter = "固定コード = " & 90000
                    If Not .EOF Then
                        labelBS_3.Text = (CDec(.Fields("式当月残").Value)).ToString("#,##0")
                        labelCheck1_1.Text = (CDec(.Fields("式当月残").Value)).ToString("#,##0")
                    End If
                    .Filter = "固定コード = " & 100000
                    If Not .EOF Then
                        labelBS_4.Text = (CDec(.Fields("式当月残").Value)).ToString("#,##0")
                    End If
                    .Filter = "固定コード = " & 990100
                    If Not .EOF Then
                        labelBS_5.Text = (CDec(.Fields("式当月残").Value)).ToString("#,##0")
                    End If


                    .Filter = "固定コード = " & 80000
                    ' These two codes feed only the check-3 pair, which is compared after the
                    ' recordset is closed.
                    If Not .EOF Then labelCheck3_0.Text = (CDec(.Fields("式当月残").Value)).ToString("#,##0")
                    .Filter = "固定コード = " & 990200
                    If Not .EOF Then labelCheck3_1.Text = (CDec(.Fields("式当月残").Value)).ToString("#,##0")

                    ' When the flag is False, the loop is skipped and labelCheck1_4 keeps its
                    ' initialized value. DispList case 2 then adds a note saying so.
                    If GotHikiateCode_1 = True Then
                        For M = 0 To UBound(HikiateCode_1)
                            .Filter = "固定コード = " & HikiateCode_1(M)
                            If .EOF = False Then
                                ' Builds a running total through the label text: for example,
                                ' "1,200" plus a row value of 300 becomes "1,500". A code with no
                                ' row adds nothing.
                                labelCheck1_4.Text = (CDec(labelCheck1_4.Text) + (CDec(.Fields("式当月残").Value))).ToString("#,##0")
                            End If
                        Next M

                    End If

                    If GotHikiateCode_2 = True Then
                        For M = 0 To UBound(HikiateCode_2)
                            .Filter = "固定コード = " & HikiateCode_2(M)
                            If .EOF = False Then
                                labelCheck1_5.Text = (CDec(labelCheck1_5.Text) + (CDec(.Fields("式当月残").Value))).ToString("#,##0")
                            End If
                        Next M
                    End If
                    ' These are the net figures after removing the summed codes. For example,
                    ' labelCheck1_0 of 1,000 less labelCheck1_4 of 200 gives 800.
                    labelCheck1_6.Text = (CDec(labelCheck1_0.Text) - CDec(labelCheck1_4.Text)).ToString("#,##0")
                    labelCheck1_7.Text = (CDec(labelCheck1_1.Text) - CDec(labelCheck1_5.Text)).ToString("#,##0")

                    '資金収支計算書の取得
                    .Filter = "固定コード = " & 980002
                    If Not .EOF Then
                        labelCF_0.Text = (CDec(.Fields("式当月残").Value)).ToString("#,##0")
                    End If
                    .Filter = "固定コード = " & 980102
                    If Not .EOF Then
                        labelCF_1.Text = (CDec(.Fields("式当月残").Value)).ToString("#,##0")
                    End If
                    .Filter = "固定コード = " & 980202
                    If Not .EOF Then
                        labelCF_2.Text = (CDec(.Fields("式当月残").Value)).ToString("#,##0")
                    End If
                    .Filter = "固定コード = " & 980001
                    If Not .EOF Then
                        labelCF_5.Text = (CDec(.Fields("式当月残").Value)).ToString("#,##0")
                    End If
                    .Filter = "固定コード = " & 980101
                    If Not .EOF Then
                        labelCF_6.Text = (CDec(.Fields("式当月残").Value)).ToString("#,##0")
                    End If
                    .Filter = "固定コード = " & 980201
                    If Not .EOF Then
                        labelCF_7.Text = (CDec(.Fields("式当月残").Value)).ToString("#,##0")
                    End If


                    ' Adds the three differences between each xxx01 code and its xxx02 partner.
                    ' For example, (500 − 300) + (200 − 250) + (0 − 0) = 150.
                    labelCF_4.Text = ((CDec(labelCF_5.Text) - CDec(labelCF_0.Text)) + (CDec(labelCF_6.Text) - CDec(labelCF_1.Text)) + (CDec(labelCF_7.Text) - CDec(labelCF_2.Text))).ToString("#,##0")
                    .Filter = "固定コード = " & 980401
                    If Not .EOF Then
                        ' If there is no 980401 row, CF_kekka3 stays at the Decimal default of 0,
                        ' so labelCF_3 equals labelCF_4.
                        CF_kekka3 = .Fields("式当月残").Value
                    End If
                    ' The same total goes to labelCheck1_3, the right-hand side of check 1.
                    labelCF_3.Text = (CDec(labelCF_4.Text) + CF_kekka3).ToString("#,##0")
                    labelCheck1_3.Text = (CDec(labelCF_4.Text) + CF_kekka3).ToString("#,##0")

                    '事業活動収支計算書の取得
                    .Filter = "固定コード = " & 980502
                    If Not .EOF Then
                        labelPL_0.Text = (CDec(.Fields("式当月残").Value)).ToString("#,##0")
                    End If
                    .Filter = "固定コード = " & 980602
                    If Not .EOF Then
                        labelPL_1.Text = (CDec(.Fields("式当月残").Value)).ToString("#,##0")
                    End If
                    .Filter = "固定コード = " & 980802
                    If Not .EOF Then
                        labelPL_2.Text = (CDec(.Fields("式当月残").Value)).ToString("#,##0")
                    End If
                    .Filter = "固定コード = " & 980501
                    If Not .EOF Then
                        labelPL_5.Text = (CDec(.Fields("式当月残").Value)).ToString("#,##0")
                    End If
                    .Filter = "固定コード = " & 980601
                    If Not .EOF Then
                        labelPL_6.Text = (CDec(.Fields("式当月残").Value)).ToString("#,##0")
                    End If
                    .Filter = "固定コード = " & 980801
                    If Not .EOF Then
                        labelPL_7.Text = (CDec(.Fields("式当月残").Value)).ToString("#,##0")
                    End If

                    ' Uses the same pairing as labelCF_4, applied to the 9805xx, 9806xx and 9808xx
                    ' codes.
                    labelPL_4.Text = ((CDec(labelPL_5.Text) - CDec(labelPL_0.Text)) + (CDec(labelPL_6.Text) - CDec(labelPL_1.Text)) + (CDec(labelPL_7.Text) - CDec(labelPL_2.Text))).ToString("#,##0")

                    .Filter = "固定コード = " & 980901
                    If Not .EOF Then
                        ' Ley_1 is reused. It first holds the 980901 value (0 when that row is
                        ' missing), and the next line replaces it with labelPL_4 plus that value.
                        Ley_1 = .Fields("式当月残").Value
                    End If
                    Ley_1 = CDec(labelPL_4.Text) + Ley_1

                    .Filter = "固定コード = " & 850000
                    If Not .EOF Then
                        RepVal = CDec(.Fields("式当月残").Value)
                    End If
                    .Filter = "固定コード = " & 860000
                    If Not .EOF Then
                        Ley_2 = CDec(.Fields("式当月残").Value)
                    End If
                    .Filter = "固定コード = " & 870000
                    If Not .EOF Then
                        t_kari = CDec(.Fields("式当月残").Value)
                    End If

                    .Filter = "固定コード = " & 880000
                    If Not .EOF Then
                        t_kasi = CDec(.Fields("式当月残").Value)
                    End If

                    ' Each term stays 0 when its code is absent. For example, 1,000 + 100 − 50 +
                    ' 20 − 10 = 1,060.
                    PLkekka = Ley_1 + RepVal - Ley_2 + t_kari - t_kasi
                    labelPL_3.Text = PLkekka.ToString("#,##0")
                    labelCheck2_1.Text = PLkekka.ToString("#,##0")
                    ' One result feeds three labels. labelCheck2_1 is the one compared with
                    ' labelCheck2_0, which is read from code 990000 on the next line.
                    labelBS_6.Text = PLkekka.ToString("#,##0")
                    .Filter = "固定コード = " & 990000
                    If Not .EOF Then labelCheck2_0.Text = (CDec(.Fields("式当月残").Value)).ToString("#,##0")

                    ' Runs last because it needs labelCheck1_6 and labelCheck1_7. It equals
                    ' (labelCheck1_0 − labelCheck1_4) − (labelCheck1_1 − labelCheck1_5). For
                    ' example, 800 − 300 = 500 is then compared with labelCheck1_3.
                    labelCheck1_2.Text = (CDec(labelCheck1_6.Text) - CDec(labelCheck1_7.Text)).ToString("#,##0")

                End With

            Finally
                ' Closes the recordset even when a CDec conversion inside the With block throws.
                BSRec.Close()
            End Try

            ' Must come before the checks: case 9 replaces ListStr, while the other cases append
            ' to it, so calling it later would erase the messages.
            DispList(9)             '印刷リスト値の初期化

            ' The checks run in this order, so the list shows the check-3 message (DispList 1)
            ' first, then check 1, then check 2. Values are compared as numbers, so formatting
            ' commas do not matter.
            If CDec(labelCheck3_0.Text) <> CDec(labelCheck3_1.Text) Then   '行[エラー：3] B/Sの貸方
                ' Marks both labels of the failing pair with the FromOle colour and
                ' window-coloured text. The two other checks follow the same pattern.
                labelCheck3_0.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                labelCheck3_0.ForeColor = System.Drawing.SystemColors.Window
                labelCheck3_1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                labelCheck3_1.ForeColor = System.Drawing.SystemColors.Window
                DispList(1)             '印刷リスト値の範囲指定
            End If


            If CDec(labelCheck1_2.Text) <> CDec(labelCheck1_3.Text) Then  '行[エラー：1]　B/S　と　C/Sの対比表
                labelCheck1_2.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                labelCheck1_2.ForeColor = System.Drawing.SystemColors.Window
                labelCheck1_3.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                labelCheck1_3.ForeColor = System.Drawing.SystemColors.Window

                DispList(2)             '印刷リスト値の範囲指定
            End If

            If CDec(labelCheck2_0.Text) <> CDec(labelCheck2_1.Text) Then  '行[エラー：2]　B/S　と　P/Lの対比表
                labelCheck2_0.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                labelCheck2_0.ForeColor = System.Drawing.SystemColors.Window
                labelCheck2_1.BackColor = System.Drawing.ColorTranslator.FromOle(&HFF)
                labelCheck2_1.ForeColor = System.Drawing.SystemColors.Window

                DispList(3)             '印刷リスト値の範囲指定
            End If

        Finally
            System.Windows.Forms.Cursor.Current = ModuleZaimuShare.MousePoint_0
            ResumeLayout()
        End Try

    End Sub

    ''' <summary>
    ''' Adds to the shared ListStr and then always copies it to lblList, even when no Case matches
    ''' and the text is unchanged. Every Case except 9 starts with a blank line so that messages
    ''' stay separated.
    ''' </summary>
    Private Sub DispList(ByVal ListVal As Integer)

        '項目の値は、名前決めの数字と呼応させる
        Select Case ListVal
            Case 0 ' 全ての帳票で整合性あり
                ListStr &= vbNewLine & vbNewLine
                ListStr &= "全ての帳票で整合性がとれています。"
            Case 1 ' 貸借対照表(貸借差額)
                ListStr &= vbNewLine & vbNewLine
                ListStr &= "貸借対照表で貸借が合っていません。"
                ' The sign follows labelCheck3_0 minus labelCheck3_1. For example, 5,000 against
                ' 4,800 gives 差額：200円, and the result is negative when the second label is larger.
                ListStr &= vbNewLine & "差額：" & (CDec(labelCheck3_0.Text) - CDec(labelCheck3_1.Text)).ToString("#,##0") & "円"
            Case 2 ' 貸借対照表と資金収支計算書の整合性
                ListStr &= vbNewLine & vbNewLine
                ListStr &= "貸借対照表と資金収支計算書の"
                ListStr &= vbNewLine & "整合性がとれていません。"
                ListStr &= vbNewLine & "差額：" & (CDec(labelCheck1_2.Text) - CDec(labelCheck1_3.Text)).ToString("#,##0") & "円"

                ' A False flag means DispPrice skipped that loop, so the check-1 figures were not
                ' reduced by those codes. The note warns the reader of this.
                If GotHikiateCode_1 = False Then
                    ListStr &= vbNewLine & "流動資産の除去金額は除外されていません。"
                End If
                If GotHikiateCode_2 = False Then
                    ListStr &= vbNewLine & "流動負債の除去金額は除外されていません。"
                End If

            ' Unlike cases 1 and 2, this message gives no difference amount.
            Case 3 ' 貸借対照表と事業活動収支計算書の整合性
                ListStr &= vbNewLine & vbNewLine
                ListStr &= "貸借対照表と事業活動収支計算書の"
                ListStr &= vbNewLine & "整合性がとれていません。"
            Case 9  '印刷リスト上部のタイトル（この項目は、初期化の時のみ使用）

                ' When the combo still shows CmbMonthText, that text is used after trimming.
                ' Otherwise two characters at offset 4 are parsed with CInt, which drops a leading
                ' zero, so "09" prints as 9. Text shorter than six characters makes Substring
                ' throw.
                If cmbMonth.Text = CmbMonthText Then
                    ListStr = "チェック月　　 -　" & Trim(CmbMonthText)
                    ListStr &= vbNewLine & "区　分　　　　-　" & lblBusinessName.Text
                Else
                    ListStr = "チェック月　　 -　" & CInt(cmbMonth.Text.Substring(4, 2)) & "月"
                    ListStr &= vbNewLine & "区　分　　　　-　" & lblBusinessName.Text
                End If

        End Select

        lblList.Text = ListStr  ''印刷用のリスト

    End Sub
#End Region

#Region "イベント処理"
    ''' <summary>
    ''' Turns Enter into a Tab so focus moves to the next control, and accepts only digits,
    ''' backspace and period. Anything else is replaced by character 0 and marked as handled, so it
    ''' never reaches the box.
    ''' </summary>
    Private Sub txtMonth_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            ' Zeroing the Enter key stops it from being inserted, and the filter below leaves 0
            ' unchanged.
            KeyAscii = 0
        End If
        ' Keeps 0–9, backspace (8) and period (46). Every other code becomes 0.
        If (KeyAscii < Asc("0") Or KeyAscii > Asc("9")) And KeyAscii <> 8 And KeyAscii <> 46 Then
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            ' Handled stops the control from processing the suppressed key.
            eventArgs.Handled = True
        End If
    End Sub

    Private Sub txtYear_TextChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        ' Processes pending window messages each time the year text changes. Other handlers may
        ' therefore run before this returns.
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Uses the same key rules as txtMonth_KeyPress: Enter moves focus, and only digits, backspace
    ''' and period pass.
    ''' </summary>
    Private Sub txtYear_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
        Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
        If KeyAscii = 13 Then
            System.Windows.Forms.SendKeys.Send("{Tab}")
            KeyAscii = 0
        End If
        If (KeyAscii < Asc("0") Or KeyAscii > Asc("9")) And KeyAscii <> 8 And KeyAscii <> 46 Then
            KeyAscii = 0
        End If
        eventArgs.KeyChar = Chr(KeyAscii)
        If KeyAscii = 0 Then
            eventArgs.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Draws a one-pixel line down the right edge. Right − 1 is used because the Right coordinate
    ''' lies just outside the last visible pixel column.
    ''' </summary>
    Private Sub PanelLeftBS_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles PanelLeftBS.Paint

        Using pen As New Pen(Color.Black, 1)
            e.Graphics.DrawLine(pen, e.Graphics.VisibleClipBounds.Right - 1, e.Graphics.VisibleClipBounds.Top, e.Graphics.VisibleClipBounds.Right - 1, e.Graphics.VisibleClipBounds.Bottom)
        End Using

    End Sub

    ''' <summary>
    ''' Draws top and bottom lines. The bottom uses Bottom − 1 so the line falls on the last visible
    ''' row. LabelBS2–4, Label11 and Label12 repeat this pattern.
    ''' </summary>
    Private Sub LabelBS1_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles LabelBS1.Paint

        Using pen As New Pen(Color.Black, 1)
            e.Graphics.DrawLine(pen, e.Graphics.VisibleClipBounds.Left, e.Graphics.VisibleClipBounds.Top, e.Graphics.VisibleClipBounds.Right, e.Graphics.VisibleClipBounds.Top)
            e.Graphics.DrawLine(pen, e.Graphics.VisibleClipBounds.Left, e.Graphics.VisibleClipBounds.Bottom - 1, e.Graphics.VisibleClipBounds.Right, e.Graphics.VisibleClipBounds.Bottom - 1)
        End Using

    End Sub

    Private Sub LabelBS2_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles LabelBS2.Paint

        Using pen As New Pen(Color.Black, 1)
            e.Graphics.DrawLine(pen, e.Graphics.VisibleClipBounds.Left, e.Graphics.VisibleClipBounds.Top, e.Graphics.VisibleClipBounds.Right, e.Graphics.VisibleClipBounds.Top)
            e.Graphics.DrawLine(pen, e.Graphics.VisibleClipBounds.Left, e.Graphics.VisibleClipBounds.Bottom - 1, e.Graphics.VisibleClipBounds.Right, e.Graphics.VisibleClipBounds.Bottom - 1)
        End Using

    End Sub

    Private Sub LabelBS3_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles LabelBS3.Paint

        Using pen As New Pen(Color.Black, 1)
            e.Graphics.DrawLine(pen, e.Graphics.VisibleClipBounds.Left, e.Graphics.VisibleClipBounds.Top, e.Graphics.VisibleClipBounds.Right, e.Graphics.VisibleClipBounds.Top)
            e.Graphics.DrawLine(pen, e.Graphics.VisibleClipBounds.Left, e.Graphics.VisibleClipBounds.Bottom - 1, e.Graphics.VisibleClipBounds.Right, e.Graphics.VisibleClipBounds.Bottom - 1)
        End Using

    End Sub

    Private Sub LabelBS4_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles LabelBS4.Paint

        Using pen As New Pen(Color.Black, 1)
            e.Graphics.DrawLine(pen, e.Graphics.VisibleClipBounds.Left, e.Graphics.VisibleClipBounds.Top, e.Graphics.VisibleClipBounds.Right, e.Graphics.VisibleClipBounds.Top)
            e.Graphics.DrawLine(pen, e.Graphics.VisibleClipBounds.Left, e.Graphics.VisibleClipBounds.Bottom - 1, e.Graphics.VisibleClipBounds.Right, e.Graphics.VisibleClipBounds.Bottom - 1)
        End Using

    End Sub

    ''' <summary>
    ''' Draws the same top and bottom lines as LabelBS1_Paint.
    ''' </summary>
    Private Sub LabelBS5_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs)

        Using pen As New Pen(Color.Black, 1)
            e.Graphics.DrawLine(pen, e.Graphics.VisibleClipBounds.Left, e.Graphics.VisibleClipBounds.Top, e.Graphics.VisibleClipBounds.Right, e.Graphics.VisibleClipBounds.Top)
            e.Graphics.DrawLine(pen, e.Graphics.VisibleClipBounds.Left, e.Graphics.VisibleClipBounds.Bottom - 1, e.Graphics.VisibleClipBounds.Right, e.Graphics.VisibleClipBounds.Bottom - 1)
        End Using

    End Sub

    ''' <summary>
    ''' Draws the top and left edges, so this panel's border is open on the right and bottom.
    ''' </summary>
    Private Sub PanelBSSagaku_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles PanelBSSagaku.Paint

        Using pen As New Pen(Color.Black, 1)
            e.Graphics.DrawLine(pen, e.Graphics.VisibleClipBounds.Left, e.Graphics.VisibleClipBounds.Top, e.Graphics.VisibleClipBounds.Right, e.Graphics.VisibleClipBounds.Top)
            e.Graphics.DrawLine(pen, e.Graphics.VisibleClipBounds.Left, e.Graphics.VisibleClipBounds.Top, e.Graphics.VisibleClipBounds.Left, e.Graphics.VisibleClipBounds.Bottom - 1)
        End Using

    End Sub

    ''' <summary>
    ''' Draws the top edge only.
    ''' </summary>
    Private Sub LabelBS6_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles LabelBS6.Paint

        Using pen As New Pen(Color.Black, 1)
            e.Graphics.DrawLine(pen, e.Graphics.VisibleClipBounds.Left, e.Graphics.VisibleClipBounds.Top, e.Graphics.VisibleClipBounds.Right, e.Graphics.VisibleClipBounds.Top)
        End Using

    End Sub

    Private Sub Label11_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Label11.Paint

        Using pen As New Pen(Color.Black, 1)
            e.Graphics.DrawLine(pen, e.Graphics.VisibleClipBounds.Left, e.Graphics.VisibleClipBounds.Top, e.Graphics.VisibleClipBounds.Right, e.Graphics.VisibleClipBounds.Top)
            e.Graphics.DrawLine(pen, e.Graphics.VisibleClipBounds.Left, e.Graphics.VisibleClipBounds.Bottom - 1, e.Graphics.VisibleClipBounds.Right, e.Graphics.VisibleClipBounds.Bottom - 1)
        End Using

    End Sub

    Private Sub Label12_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Label12.Paint

        Using pen As New Pen(Color.Black, 1)
            e.Graphics.DrawLine(pen, e.Graphics.VisibleClipBounds.Left, e.Graphics.VisibleClipBounds.Top, e.Graphics.VisibleClipBounds.Right, e.Graphics.VisibleClipBounds.Top)
            e.Graphics.DrawLine(pen, e.Graphics.VisibleClipBounds.Left, e.Graphics.VisibleClipBounds.Bottom - 1, e.Graphics.VisibleClipBounds.Right, e.Graphics.VisibleClipBounds.Bottom - 1)
        End Using

    End Sub

#End Region

End Class
