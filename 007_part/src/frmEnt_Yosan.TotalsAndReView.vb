' Recalculates the rolled-up budget rows for the current business type and setting round, writes
' them back to M_予算, and then redraws the budget grid. ReView opens a snapshot of budget sums
' grouped by 収支集計先コード and an updatable set of M_予算 rows. For each flagged grid row it walks a
' chain of codes through GetTotalCode and writes each code's sums, which it reads through the
' GetKamoku* helpers. It then derives the period difference and the ending balance and stores them
' as two more rows. The form stays disabled with a progress bar until ViewFlexGrid has rebuilt the
' titles, accounts and amounts.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB
Partial Friend Class frmEnt_Yosan
    Inherits System.Windows.Forms.Form
	
        ''' <summary>
        ''' Scans grid column 1 from the top and returns the index of the first row whose numeric
        ''' value equals KoteiCode. It returns -1 when nothing matches or the grid is empty. Cells
        ''' that are not numeric are skipped before CInt, so a text cell cannot throw here.
        ''' </summary>
        Private Function GetTargetRow(ByRef KoteiCode As Integer) As Integer
            Dim r As Integer

            GetTargetRow = -1
            For r = 0 To grdYosan.RowCount - 1
                If IsNumeric(grdYosan.Item(1, r).Value) AndAlso CInt(grdYosan.Item(1, r).Value) = KoteiCode Then
                    GetTargetRow = r
                    Exit For
                End If
            Next
        End Function

        ''' <summary>
        ''' Returns the summed 予算額 for one aggregation code, or zero when the code is 0 or has no
        ''' group row. RS is passed ByRef and replaced by ADOFindFirst's result, so the caller's
        ''' recordset is left positioned on the found row.
        ''' </summary>
        Private Function GetKamokuTotal(ByRef RS As ADODB.Recordset, ByRef KoteiCode As Integer) As Decimal
            GetKamokuTotal = New Decimal
            If KoteiCode <> 0 Then
                ' The sums are grouped by 収支集計先コード, so each code has at most one row and
                ' ADOFindFirst finds it wherever the cursor is. When nothing matches, the cursor
                ' is left at EOF.
                RS = ADOFindFirst(RS, "収支集計先コード=" & KoteiCode)
                If RS.EOF = False Then
                    ' A group whose summed values are all NULL yields DBNull, which is read as 0
                    ' so the caller can always do decimal arithmetic.
                    GetKamokuTotal = If(IsDBNull(RS.Fields("予算額の合計").Value), 0, CDec(RS.Fields("予算額の合計").Value))
                End If
            End If
        End Function

        ''' <summary>
        ''' Same lookup as GetKamokuTotal but reads the 内部取引_99 sum. Each helper runs its own
        ''' search, so the helpers can be called in any order on the same recordset.
        ''' </summary>
        Private Function GetKamokuTax99(ByRef RS As ADODB.Recordset, ByRef KoteiCode As Integer) As Decimal
            GetKamokuTax99 = New Decimal
            If KoteiCode <> 0 Then
                RS = ADOFindFirst(RS, "収支集計先コード=" & KoteiCode)
                If RS.EOF = False Then
                    GetKamokuTax99 = If(IsDBNull(RS.Fields("内部取引_99の合計").Value), 0, CDec(RS.Fields("内部取引_99の合計").Value))
                End If
            End If
        End Function

        ''' <summary>
        ''' Same lookup pattern, returning the 内部取引_98 sum or zero.
        ''' </summary>
        Private Function GetKamokuTax98(ByRef RS As ADODB.Recordset, ByRef KoteiCode As Integer) As Decimal
            GetKamokuTax98 = New Decimal
            If KoteiCode <> 0 Then
                RS = ADOFindFirst(RS, "収支集計先コード=" & KoteiCode)
                If RS.EOF = False Then
                    GetKamokuTax98 = If(IsDBNull(RS.Fields("内部取引_98の合計").Value), 0, CDec(RS.Fields("内部取引_98の合計").Value))
                End If
            End If
        End Function

        ''' <summary>
        ''' Same lookup pattern, returning the 内部取引_97 sum or zero.
        ''' </summary>
        Private Function GetKamokuTax97(ByRef RS As ADODB.Recordset, ByRef KoteiCode As Integer) As Decimal
            GetKamokuTax97 = New Decimal
            If KoteiCode <> 0 Then
                RS = ADOFindFirst(RS, "収支集計先コード=" & KoteiCode)
                If RS.EOF = False Then
                    GetKamokuTax97 = If(IsDBNull(RS.Fields("内部取引_97の合計").Value), 0, CDec(RS.Fields("内部取引_97の合計").Value))
                End If
            End If
        End Function

        ''' <summary>
        ''' Same lookup pattern, returning the 内部取引_91 sum or zero.
        ''' </summary>
        Private Function GetKamokuTax91(ByRef RS As ADODB.Recordset, ByRef KoteiCode As Integer) As Decimal
            GetKamokuTax91 = New Decimal
            If KoteiCode <> 0 Then
                RS = ADOFindFirst(RS, "収支集計先コード=" & KoteiCode)
                If RS.EOF = False Then
                    GetKamokuTax91 = If(IsDBNull(RS.Fields("内部取引_91の合計").Value), 0, CDec(RS.Fields("内部取引_91の合計").Value))
                End If
            End If
        End Function

        ''' <summary>
        ''' Leaves editing without saving. It reloads the prior budget for SetUpCount and re-enables
        ''' the navigation, copy and initialize buttons. It then raises the selection-changed
        ''' handler so the dependent display matches the current cell before EditMode(False) runs,
        ''' and returns focus to the grid.
        ''' </summary>
        Private Sub comCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comCancel.Click

            optEditZenYosan.Enabled = True
            Call SetBeforeYosan(SetUpCount)
            _comPreviousNext_1.Enabled = True
            comCopy.Enabled = True
            comInitialize.Enabled = True
            Call MSFlexGrid1_SelectionChanged(grdYosan, New System.EventArgs())
            Call EditMode(False)
            grdYosan.Enabled = True
            grdYosan.Focus()
        End Sub

        Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
            Me.Close()
        End Sub

        ''' <summary>
        ''' ViewMode 0 redraws the grid once the recalculation is done; any other value only
        ''' recalculates and stores the values.
        ''' </summary>
        Private Sub ReView(Optional ByRef ViewMode As Short = 0)
            Dim r As Short
            Dim day99(1), day98(1), day97(1), day91(1), YosanGK(1) As Decimal
            Dim YosanGK413(1) As Decimal
            Dim day9913(1), day9813(1), day9713(1), day9113(1) As Decimal
            Dim YosanGK413Kurai(1) As Decimal
            Dim day9913kurai(1), day9813kurai(1), day9713kurai(1), day9113kurai(1) As Decimal
            Dim YosanGK414(1) As Decimal
            Dim day9914(1), day9814(1), day9714(1), day9114(1) As Decimal
            Dim YosanGK415(1) As Decimal
            Dim day9915(1), day9815(1), day9715(1), day9115(1) As Decimal
            Dim YosanGK416(1) As Decimal
            Dim day9916(1), day9816(1), day9716(1), day9116(1) As Decimal
            Dim YosanGK417(1) As Decimal
            Dim day9917(1), day9817(1), day9717(1), day9117(1) As Decimal
            Dim YosanGK418(1) As Decimal
            Dim day9918(1), day9818(1), day9718(1), day9118(1) As Decimal
            Dim YosanGK420(1) As Decimal
            Dim day9920(1), day9820(1), day9720(1), day9120(1) As Decimal
            Dim YosanGK421(1) As Decimal
            Dim day9921(1), day9821(1), day9721(1), day9121(1) As Decimal

            Dim sql As New System.Text.StringBuilder
            Dim rsKamoku As ADODB.Recordset
            Dim rsWork As ADODB.Recordset
            Dim rsYosan As ADODB.Recordset
            Dim KamokuCode As Integer
            Dim temp As Short

            ' The target round is SetUpCount itself when the previous budget is being edited,
            ' otherwise the next round; for example, SetUpCount 3 without the option selects rows
            ' with 設定回数 4.
            If optEditZenYosan.Checked Then
                temp = SetUpCount
            Else
                temp = SetUpCount + 1
            End If

            '科目の対応表のデータセット
            sql.AppendLine("SELECT")
            sql.AppendLine("  固定コード,")
            sql.AppendLine("  科目コード,")
            sql.AppendLine("  集計先コード,")
            sql.AppendLine("  事業集計先コード,")
            sql.AppendLine("  事業区分,")
            sql.AppendLine("  分類コード")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_科目")
            sql.AppendLine("WHERE")
            sql.AppendLine("  事業区分 = " & BusinessType.ToString)

            rsKamoku = New ADODB.Recordset
            rsKamoku.Open(sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

            '集計先別のデータセット
            sql = New System.Text.StringBuilder
            ' Sums are grouped by the account's 収支集計先コード. Because of the LEFT JOIN, budget rows
            ' with no matching account fall into a group whose code is NULL.
            sql.AppendLine("SELECT")
            sql.AppendLine("  SUM(M_予算.予算額) AS 予算額の合計,")
            sql.AppendLine("  SUM(M_予算.内部取引_99) AS 内部取引_99の合計,")
            sql.AppendLine("  SUM(M_予算.内部取引_98) AS 内部取引_98の合計,")
            sql.AppendLine("  SUM(M_予算.内部取引_97) AS 内部取引_97の合計,")
            sql.AppendLine("  SUM(M_予算.内部取引_91) AS 内部取引_91の合計,")
            sql.AppendLine("  M_科目.収支集計先コード")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_予算")
            sql.AppendLine(" LEFT JOIN M_科目 ON (M_予算.固定コード = M_科目.固定コード) AND (M_予算.事業区分 = M_科目.事業区分)")
            sql.AppendLine("WHERE")
            sql.AppendLine("  M_予算.事業区分 = " & BusinessType.ToString)
            sql.AppendLine("  AND M_予算.設定回数 = " & temp.ToString)
            sql.AppendLine("GROUP BY")
            sql.AppendLine("  M_科目.収支集計先コード")

            rsWork = New ADODB.Recordset
            ' A static cursor gives a snapshot, so every sum read later reflects the budget rows
            ' as they were before this recalculation, not the rows ReView rewrites.
            rsWork.Open(sql.ToString, DB, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)

            '計算した値を設定するためのデータセット
            sql = New System.Text.StringBuilder
            sql.AppendLine("SELECT")
            sql.AppendLine("  *")
            sql.AppendLine("FROM")
            sql.AppendLine("  M_予算")
            sql.AppendLine("WHERE")
            sql.AppendLine("  事業区分 = " & BusinessType.ToString)
            sql.AppendLine("  AND 設定回数 = " & temp.ToString)

            rsYosan = New ADODB.Recordset
            ' A dynamic cursor with pessimistic locking is what allows the AddNew and Update calls
            ' that write the computed values back.
            rsYosan.Open(sql.ToString, DB, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockPessimistic)

            Try
                ' When the round has no budget rows, a warning is shown and the method returns.
                ' The outer Finally still closes rsYosan and rsWork, and rsKamoku is closed here
                ' because the inner Finally has not been reached yet.
                If rsYosan.EOF Then
                    MsgBox("予算設定がしてありません。再計算は必要ありません。", MsgBoxStyle.Exclamation, Me.Text)
                    rsKamoku.Close()
                    Exit Sub
                End If

                '集計作業中はマウスポインタをビジー状態にする
                Cursor.Current = MousePoint_1
                ' The form is disabled for the whole calculation. It is re-enabled either at the
                ' end or in the Catch below before the error is rethrown.
                Me.Enabled = False

                '//////////////////////////////////////
                'プログレスバー表示
                '//////////////////////////////////////
                ProgressBar1.Visible = True
                lblNowCalcu.Text = "　計算中．．．"
                Application.DoEvents()
                With ProgressBar1
                    .Minimum = 0
                    .Value = 0
                    ' One step for each grid row, plus headroom that is filled when the value is
                    ' set to Maximum before the display phase.
                    .Maximum = grdYosan.RowCount + 1
                End With

                Try
                    'データグリッドが入力されている場所にて処理を行う
                    For r = 0 To grdYosan.RowCount - 1
                        ' Only rows whose column 3 holds the text "True" are recalculated; all
                        ' other rows just advance the progress bar.
                        If grdYosan.Item(3, r).Value = "True" Then
                            '勘定科目コードの取得
                            KamokuCode = DelKakko(grdYosan.Item(1, r).Value)

                            ' Walks upward through the aggregation chain. After each row is
                            ' written, GetTotalCode gives the code it rolls into, and the loop
                            ' stops at 0. For example, code A rolling into B, and B into 0,
                            ' updates A and then B.
                            Do While KamokuCode <> 0
                                ' ADO Find searches forward from the current row, so the cursor is
                                ' reset first; otherwise rows above the cursor would be missed. A
                                ' failed Find leaves EOF, which triggers the insert.
                                rsYosan.MoveFirst()
                                rsYosan.Find("固定コード=" & KamokuCode)
                                If rsYosan.EOF Then
                                    rsYosan.AddNew()
                                    rsYosan.Fields("固定コード").Value = KamokuCode
                                    rsYosan.Fields("事業区分").Value = BusinessType
                                    rsYosan.Fields("設定回数").Value = temp
                                End If
                                ' Each value is the snapshot sum for budget rows whose account
                                ' aggregates into this code, or zero when no such group exists.
                                rsYosan.Fields("予算額").Value = GetKamokuTotal(rsWork, KamokuCode)
                                rsYosan.Fields("内部取引_99").Value = GetKamokuTax99(rsWork, KamokuCode)
                                rsYosan.Fields("内部取引_98").Value = GetKamokuTax98(rsWork, KamokuCode)
                                rsYosan.Fields("内部取引_97").Value = GetKamokuTax97(rsWork, KamokuCode)
                                rsYosan.Fields("内部取引_91").Value = GetKamokuTax91(rsWork, KamokuCode)
                                rsYosan.Update()
                                '次のコード取得
                                KamokuCode = GetTotalCode(CInt(rsYosan.Fields("固定コード").Value), BusinessType, 0)
                            Loop
                        End If
                        ProgressBar1.Value = ProgressBar1.Value + 1
                    Next
                Finally
                    ' rsKamoku is closed whether the loop finishes or throws.
                    rsKamoku.Close()
                End Try

                ' The seven category totals are read from the same pre-update snapshot using fixed
                ' aggregation codes: business, facility and other income and expenditure, plus the
                ' reserve.
                YosanGK413(0) = GetKamokuTotal(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_JIGYO_SYUNYU)
                day9913(0) = GetKamokuTax99(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_JIGYO_SYUNYU)
                day9813(0) = GetKamokuTax98(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_JIGYO_SYUNYU)
                day9713(0) = GetKamokuTax97(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_JIGYO_SYUNYU)
                day9113(0) = GetKamokuTax91(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_JIGYO_SYUNYU)
                YosanGK414(0) = GetKamokuTotal(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_JIGYO_SISYUTU)
                day9914(0) = GetKamokuTax99(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_JIGYO_SISYUTU)
                day9814(0) = GetKamokuTax98(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_JIGYO_SISYUTU)
                day9714(0) = GetKamokuTax97(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_JIGYO_SISYUTU)
                day9114(0) = GetKamokuTax91(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_JIGYO_SISYUTU)
                YosanGK415(0) = GetKamokuTotal(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_SISETU_SYUNYU)
                day9915(0) = GetKamokuTax99(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_SISETU_SYUNYU)
                day9815(0) = GetKamokuTax98(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_SISETU_SYUNYU)
                day9715(0) = GetKamokuTax97(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_SISETU_SYUNYU)
                day9115(0) = GetKamokuTax91(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_SISETU_SYUNYU)
                YosanGK416(0) = GetKamokuTotal(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_SISETU_SISYUTU)
                day9916(0) = GetKamokuTax99(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_SISETU_SISYUTU)
                day9816(0) = GetKamokuTax98(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_SISETU_SISYUTU)
                day9716(0) = GetKamokuTax97(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_SISETU_SISYUTU)
                day9116(0) = GetKamokuTax91(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_SISETU_SISYUTU)

                YosanGK417(0) = GetKamokuTotal(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_SONOTA_SYUNYU)
                day9917(0) = GetKamokuTax99(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_SONOTA_SYUNYU)
                day9817(0) = GetKamokuTax98(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_SONOTA_SYUNYU)
                day9717(0) = GetKamokuTax97(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_SONOTA_SYUNYU)
                day9117(0) = GetKamokuTax91(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_SONOTA_SYUNYU)
                YosanGK418(0) = GetKamokuTotal(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_SONOTA_SISYUTU)
                day9918(0) = GetKamokuTax99(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_SONOTA_SISYUTU)
                day9818(0) = GetKamokuTax98(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_SONOTA_SISYUTU)
                day9718(0) = GetKamokuTax97(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_SONOTA_SISYUTU)
                day9118(0) = GetKamokuTax91(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_SONOTA_SISYUTU)
                YosanGK420(0) = GetKamokuTotal(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_YOBI)
                day9920(0) = GetKamokuTax99(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_YOBI)
                day9820(0) = GetKamokuTax98(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_YOBI)
                day9720(0) = GetKamokuTax97(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_YOBI)
                day9120(0) = GetKamokuTax91(rsWork, ClassKamoku.KAMOKU_SIKIN.KAMOKU_YOBI)

                '当期活動収支差額
                YosanGK(0) = (YosanGK413(0) - YosanGK414(0)) + (YosanGK415(0) - YosanGK416(0)) + (YosanGK417(0) - YosanGK418(0)) - YosanGK420(0)
                day99(0) = (day9913(0) - day9914(0)) + (day9915(0) - day9916(0)) + (day9917(0) - day9918(0)) - day9920(0)
                day98(0) = (day9813(0) - day9814(0)) + (day9815(0) - day9816(0)) + (day9817(0) - day9818(0)) - day9820(0)
                day97(0) = (day9713(0) - day9714(0)) + (day9715(0) - day9716(0)) + (day9717(0) - day9718(0)) - day9720(0)
                day91(0) = (day9113(0) - day9114(0)) + (day9115(0) - day9116(0)) + (day9117(0) - day9118(0)) - day9120(0)

                rsYosan.MoveFirst()
                ' Upsert of the period-difference row: it is found from the top, or added with its
                ' key fields when missing, and then overwritten.
                rsYosan.Find("固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_SAGAKU)
                If rsYosan.EOF Then
                    rsYosan.AddNew()
                    rsYosan.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_SAGAKU
                    rsYosan.Fields("事業区分").Value = BusinessType
                    rsYosan.Fields("設定回数").Value = temp
                End If
                rsYosan.Fields("予算額").Value = YosanGK(0)
                rsYosan.Fields("内部取引_99").Value = day99(0)
                rsYosan.Fields("内部取引_98").Value = day98(0)
                rsYosan.Fields("内部取引_97").Value = day97(0)
                rsYosan.Fields("内部取引_91").Value = day91(0)
                rsYosan.Update()

                rsYosan.MoveFirst()
                ' The previous-period ending balance row is only read here. A missing row or NULL
                ' fields count as zero.
                rsYosan.Find("固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_ZENKIMATU_ZANDAKA)

                If rsYosan.EOF Then
                    YosanGK413Kurai(0) = 0
                    day9913kurai(0) = 0
                    day9813kurai(0) = 0
                    day9713kurai(0) = 0
                    day9113kurai(0) = 0
                Else
                    YosanGK413Kurai(0) = If(IsDBNull(rsYosan.Fields("予算額").Value), 0, CDec(rsYosan.Fields("予算額").Value))
                    day9913kurai(0) = If(IsDBNull(rsYosan.Fields("内部取引_99").Value), 0, CDec(rsYosan.Fields("内部取引_99").Value))
                    day9813kurai(0) = If(IsDBNull(rsYosan.Fields("内部取引_98").Value), 0, CDec(rsYosan.Fields("内部取引_98").Value))
                    day9713kurai(0) = If(IsDBNull(rsYosan.Fields("内部取引_97").Value), 0, CDec(rsYosan.Fields("内部取引_97").Value))
                    day9113kurai(0) = If(IsDBNull(rsYosan.Fields("内部取引_91").Value), 0, CDec(rsYosan.Fields("内部取引_91").Value))
                End If

                ' Ending balance = previous ending balance + period difference; for example, 500 +
                ' 200 = 700. This is computed for the amount and for each internal-transaction
                ' column.
                YosanGK421(0) = YosanGK413Kurai(0) + YosanGK(0)
                day9921(0) = day9913kurai(0) + day99(0)
                day9821(0) = day9813kurai(0) + day98(0)
                day9721(0) = day9713kurai(0) + day97(0)
                day9121(0) = day9113kurai(0) + day91(0)

                rsYosan.MoveFirst()
                ' Upsert of the ending-balance row, using the same find-or-add sequence as the
                ' difference row.
                rsYosan.Find("固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_ZANDAKA)
                If rsYosan.EOF Then
                    rsYosan.AddNew()
                    rsYosan.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_ZANDAKA
                    rsYosan.Fields("事業区分").Value = BusinessType
                    rsYosan.Fields("設定回数").Value = temp
                End If
                rsYosan.Fields("予算額").Value = YosanGK421(0)
                rsYosan.Fields("内部取引_99").Value = day9921(0)
                rsYosan.Fields("内部取引_98").Value = day9821(0)
                rsYosan.Fields("内部取引_97").Value = day9721(0)
                rsYosan.Fields("内部取引_91").Value = day9121(0)
                rsYosan.Update()

            Catch
                Me.Enabled = True
                Cursor.Current = MousePoint_0
                Throw
            Finally
                rsYosan.Close()
                rsWork.Close()
            End Try


        ' The bar jumps to full once the data is written, and the label switches to show that the
        ' display is being rebuilt.
        ProgressBar1.Value = ProgressBar1.Maximum
        lblNowCalcu.Text = "　表示中．．．"
        Application.DoEvents()

        If ViewMode = 0 Then
            Call ViewFlexGrid()
        End If

        ' The progress UI is reset and the form re-enabled on the normal path, regardless of
        ' ViewMode.
        ProgressBar1.Value = 0
        lblNowCalcu.Text = ""
        ProgressBar1.Visible = False
        Me.Enabled = True
        Cursor.Current = MousePoint_0

    End Sub

    ''' <summary>
    ''' Rebuilds the grid while it is hidden. GridViewing is set while the titles, previous budget,
    ''' captions and account rows are rebuilt. Only when BildKamoku leaves NotFoundFlage False are
    ''' the amounts added, GridViewing cleared and the grid shown again; otherwise the grid stays
    ''' hidden and GridViewing stays True.
    ''' </summary>
    Private Sub ViewFlexGrid()
        grdYosan.Visible = False
        GridViewing = True
        Call SetTitle(SetUpCount, SetUpCount)
        Call SetBeforeYosan(SetUpCount)
        Call SetGridCaption()
        Call BildKamoku()
        '科目がグリッドに設定されていれば金額を設定（科目登録がされていなかった場合には金額の設定は行わない）
        If NotFoundFlage = False Then
            Call Add_Price()
            GridViewing = False

            If DispFirst = True Then
                ' On the first display, cell (4, 4) is selected, and the click handler is then
                ' raised so the dependent display follows the selected cell.
                grdYosan.Item(4, 4).Selected = True
            End If

            Call MSFlexGrid1_Click(grdYosan, New System.EventArgs())
            grdYosan.Visible = True
        End If
    End Sub

End Class
