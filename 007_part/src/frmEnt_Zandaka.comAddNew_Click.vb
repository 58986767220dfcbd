' Saves the amounts typed for one account into the M_科目金額 table and then refreshes the totals that
' depend on it, both in the database and in gridZandaka. The handler first inserts or updates the
' account's own row. It then walks up the chain of parent codes given by GetTotalCode, recomputing
' each parent with PubGetKamokuTotal and saving the shared T_ totals. Depending on which statement
' option is checked, it next rebuilds fixed difference and sum rows from their subtotal and
' adjustment codes, and for codes 981000 and 980900 it also rewrites carry-forward rows. Finally
' it copies the typed text into the selected grid row and returns the form to its idle state.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports VBReport7
Imports PPSubForm
Imports ADODB
Imports Microsoft.VisualBasic.Compatibility

Partial Friend Class frmEnt_Zandaka
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Every query in this handler filters on the single BusinessType value. All derived figures
    ''' move through the shared T_ totals and the local pub arrays, so the order of the blocks below
    ''' matters: each later sum reads array slots that earlier blocks filled.
    ''' </summary>
    Private Sub comAddNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comAddNew.Click
        ' Holds the column name that receives the main amount. It is 期首残高 with optKamokuBS checked
        ' and 前年度残高 otherwise. Both the account's own row and every parent recomputed in the loop
        ' are written through it.
        Dim kaikei As String = ""
        ' Work slots for the derived rows. Index n across the five arrays describes one statement
        ' line: its balance and its four internal-transaction amounts. Each block zeroes the slots
        ' it uses before filling them, so a slot that is never filled takes part in later sums as
        ' 0.
        Dim pubZenzan(17), pubTax91(17), pubTax99(17), pubTax98(17), pubTax97(17) As Decimal
        ' Counts how many parent totals the loop visits.
        Dim intShiwakeCnt As Integer = 0
        ' Stops before any cursor, grid or database change when the label text is not a number,
        ' for example when it is empty.
        If Not IsNumeric(lblKoteiCode.Text) Then
            Exit Sub
        End If

        ' Raises the shared recalculation flag. This handler sets it but does not clear it.
        If Not ReCalculationFlag Then ReCalculationFlag = True
        System.Windows.Forms.Cursor.Current = MousePoint_1 '砂時計(ｸﾞﾙｸﾞﾙ)
        ' Layout stays suspended while the many cell writes below run. The outer Finally resumes
        ' it even if a query or Update throws.
        gridZandaka.SuspendLayout()

        Try
            Dim Recs As ADODB.Recordset
            Dim TrgStr As System.Text.StringBuilder
            Dim TargetRow As Integer
            Dim FrstDspRow As Integer
            Dim row As Integer

            If optKamokuBS.Checked = True Then
                kaikei = "期首残高"
            ElseIf optKamokuCF.Checked = True Then
                kaikei = "前年度残高"
            Else
                '9/15 金額表示追加
                kaikei = "前年度残高"
            End If

            ' The shared T_ totals are cleared here, before the first PubGetKamokuTotal call. This
            ' keeps the loop from starting with figures left over from an earlier click.
            T_TopZandaka = 0
            T_Tax_99 = 0
            T_Tax_98 = 0
            T_Tax_97 = 0
            T_Tax_91 = 0

            FrstDspRow = gridZandaka.FirstDisplayedScrollingRowIndex
            ' The selected row index is captured before any cells are rewritten. At the end, the
            ' typed text is copied back into this same row.
            row = gridZandaka.CurrentCell.RowIndex
            ' This is an implicit conversion under Option Strict Off. IsNumeric lets through text
            ' such as "12.5", which is rounded to 12. A value beyond the Integer range passes
            ' IsNumeric too, but it throws OverflowException here.
            Dim koteiC As Integer = lblKoteiCode.Text

            '自科目処理
            '-----------------------------------------------------------------------------------------------------------------------------------
            TrgStr = New System.Text.StringBuilder
            ' Fetches the account's own row for the current business type, if that row exists.
            ' koteiC is an Integer, so both criteria are appended as bare numbers without quotes.
            TrgStr.AppendLine("SELECT")
            TrgStr.AppendLine("  *")
            TrgStr.AppendLine("FROM")
            TrgStr.AppendLine("  M_科目金額")
            TrgStr.AppendLine("WHERE")
            TrgStr.AppendLine("  固定コード = " & koteiC.ToString)
            TrgStr.AppendLine("  AND 事業区分 = " & BusinessType.ToString)

            Recs = New ADODB.Recordset
            ' A client-side cursor with keyset type and pessimistic locking opens an updatable
            ' recordset. AddNew and Update below need that.
            Recs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            Recs.Open(TrgStr.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)
            Try

                ' Each text box is written as a whole number. Empty or
                ' non-numeric text becomes 0, and CLng rounds half to even, so 1234.5 is stored as
                ' 1234.
                If Recs.EOF = True Then
                    ' When no row exists yet, a new one is created and its two key columns are
                    ' filled. The same assignments then serve both the insert and the update.
                    Recs.AddNew()
                    Recs.Fields("固定コード").Value = koteiC
                    Recs.Fields("事業区分").Value = BusinessType
                End If
                    '期首残高
                    Recs.Fields(kaikei).Value = If(IsNumeric(txtTopZandaka.Text) = True, CLng(txtTopZandaka.Text), 0)
                    '前年度内部取引_99
                    Recs.Fields("前年度内部取引_99").Value = If(IsNumeric(txtTax99.Text) = True, CLng(txtTax99.Text), 0)
                    '前年度内部取引_98
                    Recs.Fields("前年度内部取引_98").Value = If(IsNumeric(txtTax98.Text) = True, CLng(txtTax98.Text), 0)
                    '前年度内部取引_97
                    Recs.Fields("前年度内部取引_97").Value = If(IsNumeric(txtTax97.Text) = True, CLng(txtTax97.Text), 0)

                    '手動内部取引チェックBOX（チェックした時のみ）
                    '---------------------------------------------------------------------
                    If CheckBoxNaibu.Checked Then
                        ' The manual internal-transaction flag is stored as 1 or 0. The same value
                        ' is copied into grid column 13 at the end.
                        Recs.Fields("手動内部取引").Value = 1
                    Else
                        Recs.Fields("手動内部取引").Value = 0
                    End If

                    ' 退職給付引当資産では前年度残高に期首残高を入れる (保有額＝前年度残高）
                    If koteiC = 980401 Or koteiC = 981000 Then
                        ' For codes 980401 and 981000, 期首残高 also receives the typed amount. With
                        ' optKamokuBS checked, kaikei is already 期首残高, so this writes the same
                        ' value twice. With the other options, typing 500000 stores 500000 in both
                        ' 前年度残高 and 期首残高.
                        Recs.Fields("期首残高").Value = If(IsNumeric(txtTopZandaka.Text) = True, CLng(txtTopZandaka.Text), 0)
                    End If
                ' A single Update commits all the fields, whether the row was added or found. The
                ' Finally below closes the recordset even when Update throws. The _91 column is
                ' not written for this row.
                Recs.Update()
            Finally
                Recs.Close()
            End Try
            '------------------------------------------------------------------------------------------------------------------------------------

            '集計先処理
            TrgStr = New System.Text.StringBuilder
            ' Loads every account row of the business type in one query. The loop and the
            ' derived-row blocks then move between rows with Filter instead of running one query
            ' per code.
            TrgStr.AppendLine("SELECT")
            TrgStr.AppendLine("  M_科目金額.固定コード,")
            TrgStr.AppendLine("  M_科目金額.事業区分,")
            TrgStr.AppendLine("  M_科目金額.残高,")
            TrgStr.AppendLine("  M_科目金額.期首残高,")
            TrgStr.AppendLine("  M_科目金額.前年度残高,")
            TrgStr.AppendLine("  M_科目金額.前年度内部取引_91,")
            TrgStr.AppendLine("  M_科目金額.前年度内部取引_99,")
            TrgStr.AppendLine("  M_科目金額.前年度内部取引_98,")
            TrgStr.AppendLine("  M_科目金額.前年度内部取引_97")
            TrgStr.AppendLine("FROM")
            TrgStr.AppendLine("  M_科目金額")
            TrgStr.AppendLine("WHERE")
            TrgStr.AppendLine("  M_科目金額.事業区分 = " & BusinessType.ToString)

            Recs = New ADODB.Recordset
            Recs.CursorLocation = ADODB.CursorLocationEnum.adUseClient
            Recs.Open(TrgStr.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)

            ' Setting Optimize on a client-side field builds an index on 固定コード. This speeds up the
            ' many Filter calls made on this recordset.
            Recs.Fields("固定コード").Properties("Optimize").Value = True

            Try
                Dim nextCode As Integer
                ' GetTotalCode gives the parent code of the code passed in. The loop below treats
                ' 0 as the end of the chain.
                nextCode = GetTotalCode(koteiC) '次に仕訳を生成する科目を取得
                ' When the first parent is 980401 or 981000, nextCode becomes 0. The loop then
                ' does not run, and no parent total is recomputed.
                If nextCode = 980401 Or nextCode = 981000 Then
                    nextCode = 0
                End If

                ' Each pass recomputes one parent and then moves up one level. The walk ends when
                ' the next code is 0, when it reaches a stop code, or when a parent row is
                ' missing.
                Do While nextCode <> 0
                    intShiwakeCnt = intShiwakeCnt + 1
                    ' Filter positions the recordset on the parent's row. EOF after filtering
                    ' means this code has no row for the business type.
                    Recs.Filter = "固定コード = " & nextCode.ToString
                    If Recs.EOF = False Then
                        ' After this call, the loop saves whatever values the shared T_ totals
                        ' hold. That includes T_Tax_91, which the own-row save above leaves
                        ' unwritten.
                        PubGetKamokuTotal(nextCode, 0)  '科目集計（4:0予算前年度最新 5:1決算 6予算振替後）
                        '集計した値をセーブ
                        Recs.Fields(kaikei).Value = T_TopZandaka
                        Recs.Fields("前年度内部取引_99").Value = T_Tax_99
                        Recs.Fields("前年度内部取引_98").Value = T_Tax_98
                        Recs.Fields("前年度内部取引_97").Value = T_Tax_97
                        Recs.Fields("前年度内部取引_91").Value = T_Tax_91
                        ' Each parent is committed before moving up a level. The row is therefore
                        ' already stored when GetTotalCode and PubGetKamokuTotal run for the next
                        ' level.
                        Recs.Update()
                        '集計金額を画面にセット
                        TargetRow = GetTargetRow(nextCode)
                        '画面にセット
                        If TargetRow >= 0 Then
                            ' The >= 0 check skips codes for which GetTargetRow gives a negative
                            ' index; those are updated only in the database. Values are shown with
                            ' thousands separators, so 1234567 appears as "1,234,567" and -1234 as
                            ' "-1,234". Columns 9 to 11 show _99, _98 and _97; _91 is saved but
                            ' not shown.
                            gridZandaka(2, TargetRow).Value = VB6.Format(T_TopZandaka, "#,##0")
                            gridZandaka(9, TargetRow).Value = VB6.Format(T_Tax_99, "#,##0")
                            gridZandaka(10, TargetRow).Value = VB6.Format(T_Tax_98, "#,##0")
                            gridZandaka(11, TargetRow).Value = VB6.Format(T_Tax_97, "#,##0")
                        End If
                        '仕訳があった場合のみ次の科目を生成
                        nextCode = GetTotalCode(nextCode)
                        ' The upward walk stops before recomputing a parent whose code is 980402
                        ' or 981000.
                        If nextCode = 980402 Or nextCode = 981000 Then
                            nextCode = 0
                        End If
                    Else
                        ' A missing parent ends the walk with a warning. Parents saved in earlier
                        ' passes stay saved, and the blocks below still run.
                        MessageBox.Show(Me, "集計先がみつかりませんでした。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Do
                    End If
                Loop

                '★改正 のれん償却額
                '------------------------------------------------------------------------------------------------------
                If optKamokuCF.Checked = True Then
                    ' With optKamokuCF checked, three difference rows are each rebuilt as subtotal
                    ' minus adjustment. Then their sum is stored at 980400. Slots 0 to 2 belong to
                    ' the first section.
                    pubZenzan(0) = 0
                    pubTax91(0) = 0
                    pubTax99(0) = 0
                    pubTax98(0) = 0
                    pubTax97(0) = 0
                    pubZenzan(1) = 0
                    pubTax91(1) = 0
                    pubTax99(1) = 0
                    pubTax98(1) = 0
                    pubTax97(1) = 0
                    pubZenzan(2) = 0
                    pubTax91(2) = 0
                    pubTax99(2) = 0
                    pubTax98(2) = 0
                    pubTax97(2) = 0
                    '9910 事業活動資源収支差額（内訳）
                    '991099-----------------------------------------------------------------
                    '小計
                    pubZenzan(0) = PubGetZenzan(980001, BusinessType)
                    ' The subtotal and adjustment amounts are fetched before the target row is
                    ' checked. They are read even when 980000 turns out to be missing. These calls
                    ' also come after the aggregation loop has saved the chain.
                    pubTax91(0) = PubGetTax91(980001, BusinessType)
                    pubTax99(0) = PubGetTax99(980001, BusinessType)
                    pubTax98(0) = PubGetTax98(980001, BusinessType)
                    pubTax97(0) = PubGetTax97(980001, BusinessType)

                    '調整額
                    pubZenzan(1) = PubGetZenzan(980002, BusinessType)
                    pubTax91(1) = PubGetTax91(980002, BusinessType)
                    pubTax99(1) = PubGetTax99(980002, BusinessType)
                    pubTax98(1) = PubGetTax98(980002, BusinessType)
                    pubTax97(1) = PubGetTax97(980002, BusinessType)
                    '----------------------------------------------
                    '9910 事業活動資金収支差額（内訳）
                    '---------------------------------------------
                    '事業活動資金収支差額
                    Recs.Filter = "固定コード = " & 980000
                    ' Filter moves the same recordset to the difference row. If that row is
                    ' absent, slot 2 keeps the zero set above.
                    If Recs.EOF = False Then
                        ' For example, a subtotal of 500,000 and an adjustment of 120,000 give
                        ' 380,000. Each internal-transaction column is subtracted in the same way.
                        pubZenzan(2) = pubZenzan(0) - pubZenzan(1)
                        pubTax91(2) = pubTax91(0) - pubTax91(1)
                        pubTax99(2) = pubTax99(0) - pubTax99(1)
                        pubTax98(2) = pubTax98(0) - pubTax98(1)
                        pubTax97(2) = pubTax97(0) - pubTax97(1)

                        ' Difference and sum rows in these blocks are written to 前年度残高, together
                        ' with all four internal-transaction columns.
                        Recs.Fields("前年度残高").Value = pubZenzan(2)
                        Recs.Fields("前年度内部取引_91").Value = pubTax91(2)
                        Recs.Fields("前年度内部取引_99").Value = pubTax99(2)
                        Recs.Fields("前年度内部取引_98").Value = pubTax98(2)
                        Recs.Fields("前年度内部取引_97").Value = pubTax97(2)
                        Recs.Update()
                        TargetRow = GetTargetRow(980000)
                        '画面にセット
                        gridZandaka(2, TargetRow).Value = VB6.Format(pubZenzan(2), "#,##0")
                        ' The recomputed line is shown in columns 2 and 9 to 11 using the same
                        ' "#,##0" format as in the loop.
                        gridZandaka(9, TargetRow).Value = VB6.Format(pubTax99(2), "#,##0")
                        gridZandaka(10, TargetRow).Value = VB6.Format(pubTax98(2), "#,##0")
                        gridZandaka(11, TargetRow).Value = VB6.Format(pubTax97(2), "#,##0")
                    Else
                        ' When this row is missing, slot 2 stays 0. The total at 980400 then
                        ' counts this section as zero instead of its real difference.
                        MessageBox.Show(Me, "事業活動資金収支差額がみつかりませんでした。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If


                    '------------------------------------------------------------------------------------------------------
                    '施設整備等資金収支計
                    '------------------------------------------------------------------------------------------------------
                    pubZenzan(3) = 0
                    ' Slots 3 to 5 belong to the second section, built from 980101 and 980102.
                    pubTax91(3) = 0
                    pubTax99(3) = 0
                    pubTax98(3) = 0
                    pubTax97(3) = 0
                    pubZenzan(4) = 0
                    pubTax91(4) = 0
                    pubTax99(4) = 0
                    pubTax98(4) = 0
                    pubTax97(4) = 0
                    pubZenzan(5) = 0
                    pubTax91(5) = 0
                    pubTax99(5) = 0
                    pubTax98(5) = 0
                    pubTax97(5) = 0
                    '小計
                    pubZenzan(3) = PubGetZenzan(980101, BusinessType)
                    pubTax91(3) = PubGetTax91(980101, BusinessType)
                    pubTax99(3) = PubGetTax99(980101, BusinessType)
                    pubTax98(3) = PubGetTax98(980101, BusinessType)
                    pubTax97(3) = PubGetTax97(980101, BusinessType)
                    '調整
                    pubZenzan(4) = PubGetZenzan(980102, BusinessType)
                    pubTax91(4) = PubGetTax91(980102, BusinessType)
                    pubTax99(4) = PubGetTax99(980102, BusinessType)
                    pubTax98(4) = PubGetTax98(980102, BusinessType)
                    pubTax97(4) = PubGetTax97(980102, BusinessType)
                    '施設整備等資金収支計
                    Recs.Filter = "固定コード = " & 980100
                    If Recs.EOF = False Then
                        ' For example, a subtotal of 80,000 and an adjustment of 130,000 give
                        ' -50,000, which is shown as "-50,000".
                        pubZenzan(5) = pubZenzan(3) - pubZenzan(4)
                        pubTax91(5) = pubTax91(3) - pubTax91(4)
                        pubTax99(5) = pubTax99(3) - pubTax99(4)
                        pubTax98(5) = pubTax98(3) - pubTax98(4)
                        pubTax97(5) = pubTax97(3) - pubTax97(4)
                        Recs.Fields("前年度残高").Value = pubZenzan(5)
                        Recs.Fields("前年度内部取引_91").Value = pubTax91(5)
                        Recs.Fields("前年度内部取引_99").Value = pubTax99(5)
                        Recs.Fields("前年度内部取引_98").Value = pubTax98(5)
                        Recs.Fields("前年度内部取引_97").Value = pubTax97(5)
                        Recs.Update()
                        TargetRow = GetTargetRow(980100)
                        '画面にセット
                        gridZandaka(2, TargetRow).Value = VB6.Format(pubZenzan(5), "#,##0")
                        gridZandaka(9, TargetRow).Value = VB6.Format(pubTax99(5), "#,##0")
                        gridZandaka(10, TargetRow).Value = VB6.Format(pubTax98(5), "#,##0")
                        gridZandaka(11, TargetRow).Value = VB6.Format(pubTax97(5), "#,##0")
                    Else
                        MessageBox.Show(Me, "施設整備等資金収支差額がみつかりませんでした。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

                    '------------------------------------------------------------------------------------------------------
                    '
                    'その他の活動資金収支計
                    pubZenzan(6) = 0
                    ' Slots 6 to 8 belong to the third section, built from 980201 and 980202.
                    pubTax91(6) = 0
                    pubTax99(6) = 0
                    pubTax98(6) = 0
                    pubTax97(6) = 0
                    pubZenzan(7) = 0
                    pubTax91(7) = 0
                    pubTax99(7) = 0
                    pubTax98(7) = 0
                    pubTax97(7) = 0
                    pubZenzan(8) = 0
                    pubTax91(8) = 0
                    pubTax99(8) = 0
                    pubTax98(8) = 0
                    pubTax97(8) = 0
                    '小計
                    pubZenzan(6) = PubGetZenzan(980201, BusinessType)
                    pubTax91(6) = PubGetTax91(980201, BusinessType)
                    pubTax99(6) = PubGetTax99(980201, BusinessType)
                    pubTax98(6) = PubGetTax98(980201, BusinessType)
                    pubTax97(6) = PubGetTax97(980201, BusinessType)
                    '調整
                    pubZenzan(7) = PubGetZenzan(980202, BusinessType)
                    pubTax91(7) = PubGetTax91(980202, BusinessType)
                    pubTax99(7) = PubGetTax99(980202, BusinessType)
                    pubTax98(7) = PubGetTax98(980202, BusinessType)
                    pubTax97(7) = PubGetTax97(980202, BusinessType)
                    'その他の活動資金収支計
                    Recs.Filter = "固定コード = " & 980200
                    If Recs.EOF = False Then
                        ' The result goes into slot 8, which the grand total below reads together
                        ' with slots 2 and 5.
                        pubZenzan(8) = pubZenzan(6) - pubZenzan(7)
                        pubTax91(8) = pubTax91(6) - pubTax91(7)
                        pubTax99(8) = pubTax99(6) - pubTax99(7)
                        pubTax98(8) = pubTax98(6) - pubTax98(7)
                        pubTax97(8) = pubTax97(6) - pubTax97(7)
                        Recs.Fields("前年度残高").Value = pubZenzan(8)
                        Recs.Fields("前年度内部取引_91").Value = pubTax91(8)
                        Recs.Fields("前年度内部取引_99").Value = pubTax99(8)
                        Recs.Fields("前年度内部取引_98").Value = pubTax98(8)
                        Recs.Fields("前年度内部取引_97").Value = pubTax97(8)
                        Recs.Update()
                        TargetRow = GetTargetRow(980200)
                        '画面にセット
                        gridZandaka(2, TargetRow).Value = VB6.Format(pubZenzan(8), "#,##0")
                        gridZandaka(9, TargetRow).Value = VB6.Format(pubTax99(8), "#,##0")
                        gridZandaka(10, TargetRow).Value = VB6.Format(pubTax98(8), "#,##0")
                        gridZandaka(11, TargetRow).Value = VB6.Format(pubTax97(8), "#,##0")
                    Else
                        MessageBox.Show(Me, "その他の活動資金収支差額がみつかりませんでした。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If


                    '------------------------------------------------------------------------------------------------------
                    '当期資金収支差額合計
                    '9040 当期資金収支差額合計----------------------------------------------
                    pubZenzan(9) = 0
                    ' Slot 9 holds the grand total. It stays 0 if row 980400 is missing.
                    pubTax91(9) = 0
                    pubTax99(9) = 0
                    pubTax98(9) = 0
                    pubTax97(9) = 0
                    Recs.Filter = "固定コード = " & 980400
                    If Recs.EOF = False Then
                        ' The grand total adds the three differences computed above. For example,
                        ' 380,000, -50,000 and 20,000 give 350,000. A section whose row was
                        ' missing adds its zeroed slot.
                        pubZenzan(9) = pubZenzan(2) + pubZenzan(5) + pubZenzan(8)
                        pubTax91(9) = pubTax91(2) + pubTax91(5) + pubTax91(8)
                        pubTax99(9) = pubTax99(2) + pubTax99(5) + pubTax99(8)
                        pubTax98(9) = pubTax98(2) + pubTax98(5) + pubTax98(8)
                        pubTax97(9) = pubTax97(2) + pubTax97(5) + pubTax97(8)
                        Recs.Fields("前年度残高").Value = pubZenzan(9)
                        Recs.Fields("前年度内部取引_91").Value = pubTax91(9)
                        Recs.Fields("前年度内部取引_99").Value = pubTax99(9)
                        Recs.Fields("前年度内部取引_98").Value = pubTax98(9)
                        Recs.Fields("前年度内部取引_97").Value = pubTax97(9)
                        Recs.Update()
                        TargetRow = GetTargetRow(980400)
                        '画面にセット
                        gridZandaka(2, TargetRow).Value = VB6.Format(pubZenzan(9), "#,##0")
                        gridZandaka(9, TargetRow).Value = VB6.Format(pubTax99(9), "#,##0")
                        gridZandaka(10, TargetRow).Value = VB6.Format(pubTax98(9), "#,##0")
                        gridZandaka(11, TargetRow).Value = VB6.Format(pubTax97(9), "#,##0")
                    Else
                        MessageBox.Show(Me, "当期資金収支差額合計がみつかりませんでした。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

                    '----------------------------------------------------------------------------------------
                    '残高集計　(9/15)
                    '----------------------------------------------------------------------------------------
                    pubZenzan(10) = 0
                    pubTax91(10) = 0
                    pubTax99(10) = 0
                    pubTax98(10) = 0
                    pubTax97(10) = 0
                    pubZenzan(11) = 0
                    pubTax91(11) = 0
                    pubTax99(11) = 0
                    pubTax98(11) = 0
                    pubTax97(11) = 0
                    Dim dblZan As Decimal = 0
                    pubZenzan(10) = PubGetZenzan(980401, BusinessType)
                    pubTax91(10) = PubGetTax91(980401, BusinessType)
                    pubTax99(10) = PubGetTax99(980401, BusinessType)
                    pubTax98(10) = PubGetTax98(980401, BusinessType)
                    pubTax97(10) = PubGetTax97(980401, BusinessType)
                    dblZan = PubGetZan(980401, BusinessType)
                End If

                ' With optKamokuPL checked, the lines are rebuilt in this order. First come two
                ' differences, at 980500 and 980600. Their sum goes to 980700, and a third
                ' difference to 980800. The sum of 980700 and 980800 goes to 980900, and finally
                ' 980903 is built from 980900 plus 980901. Each sum relies on the slots filled
                ' before it.
                If optKamokuPL.Checked = True Then

                    '------------------------------------------------------------------------------------------
                    'サービス活動増減の部 経常増減差額（内訳）
                    '------------------------------------------------------------------------------------------
                    pubZenzan(0) = 0
                    pubTax91(0) = 0
                    pubTax99(0) = 0
                    pubTax98(0) = 0
                    pubTax97(0) = 0
                    pubZenzan(1) = 0
                    pubTax91(1) = 0
                    pubTax99(1) = 0
                    pubTax98(1) = 0
                    pubTax97(1) = 0
                    pubZenzan(2) = 0
                    pubTax91(2) = 0
                    pubTax99(2) = 0
                    pubTax98(2) = 0
                    pubTax97(2) = 0
                    ' The first difference uses 980501 as the subtotal and 980502 as the
                    ' adjustment.
                    pubZenzan(0) = PubGetZenzan(980501, BusinessType)
                    pubTax91(0) = PubGetTax91(980501, BusinessType)
                    pubTax99(0) = PubGetTax99(980501, BusinessType)
                    pubTax98(0) = PubGetTax98(980501, BusinessType)
                    pubTax97(0) = PubGetTax97(980501, BusinessType)

                    '調整額
                    pubZenzan(1) = PubGetZenzan(980502, BusinessType)
                    pubTax91(1) = PubGetTax91(980502, BusinessType)
                    pubTax99(1) = PubGetTax99(980502, BusinessType)
                    pubTax98(1) = PubGetTax98(980502, BusinessType)
                    pubTax97(1) = PubGetTax97(980502, BusinessType)

                    'サービス活動増減差額
                    Recs.Filter = "固定コード = " & 980500
                    If Recs.EOF = False Then
                        ' For example, 900,000 minus 150,000 stores 750,000 at 980500, and the
                        ' grid row shows "750,000".
                        pubZenzan(2) = pubZenzan(0) - pubZenzan(1)
                        pubTax91(2) = pubTax91(0) - pubTax91(1)
                        pubTax99(2) = pubTax99(0) - pubTax99(1)
                        pubTax98(2) = pubTax98(0) - pubTax98(1)
                        pubTax97(2) = pubTax97(0) - pubTax97(1)
                        Recs.Fields("前年度残高").Value = pubZenzan(2)
                        Recs.Fields("前年度内部取引_91").Value = pubTax91(2)
                        Recs.Fields("前年度内部取引_99").Value = pubTax99(2)
                        Recs.Fields("前年度内部取引_98").Value = pubTax98(2)
                        Recs.Fields("前年度内部取引_97").Value = pubTax97(2)
                        Recs.Update()
                        TargetRow = GetTargetRow(980500)
                        '画面にセット
                        gridZandaka(2, TargetRow).Value = VB6.Format(pubZenzan(2), "#,##0")
                        gridZandaka(9, TargetRow).Value = VB6.Format(pubTax99(2), "#,##0")
                        gridZandaka(10, TargetRow).Value = VB6.Format(pubTax98(2), "#,##0")
                        gridZandaka(11, TargetRow).Value = VB6.Format(pubTax97(2), "#,##0")
                    Else
                        MessageBox.Show(Me, "サービス活動増減差額がみつかりませんでした。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

                    '------------------------------------------------------------------------------------------
                    'サービス活動外増減の部
                    '------------------------------------------------------------------------------------------
                    pubZenzan(3) = 0
                    pubTax91(3) = 0
                    pubTax99(3) = 0
                    pubTax98(3) = 0
                    pubTax97(3) = 0
                    pubZenzan(4) = 0
                    pubTax91(4) = 0
                    pubTax99(4) = 0
                    pubTax98(4) = 0
                    pubTax97(4) = 0
                    pubZenzan(5) = 0
                    pubTax91(5) = 0
                    pubTax99(5) = 0
                    pubTax98(5) = 0
                    pubTax97(5) = 0
                    '小計
                    pubZenzan(3) = PubGetZenzan(980601, BusinessType)
                    pubTax91(3) = PubGetTax91(980601, BusinessType)
                    pubTax99(3) = PubGetTax99(980601, BusinessType)
                    pubTax98(3) = PubGetTax98(980601, BusinessType)
                    pubTax97(3) = PubGetTax97(980601, BusinessType)
                    '調整
                    pubZenzan(4) = PubGetZenzan(980602, BusinessType)
                    pubTax91(4) = PubGetTax91(980602, BusinessType)
                    pubTax99(4) = PubGetTax99(980602, BusinessType)
                    pubTax98(4) = PubGetTax98(980602, BusinessType)
                    pubTax97(4) = PubGetTax97(980602, BusinessType)
                    'サービス活動外増減差額
                    Recs.Filter = "固定コード = " & 980600
                    If Recs.EOF = False Then
                        ' The second difference goes into slot 5, which the 980700 sum below
                        ' reads.
                        pubZenzan(5) = pubZenzan(3) - pubZenzan(4)
                        pubTax91(5) = pubTax91(3) - pubTax91(4)
                        pubTax99(5) = pubTax99(3) - pubTax99(4)
                        pubTax98(5) = pubTax98(3) - pubTax98(4)
                        pubTax97(5) = pubTax97(3) - pubTax97(4)

                        Recs.Fields("前年度残高").Value = pubZenzan(5)
                        Recs.Fields("前年度内部取引_91").Value = pubTax91(5)
                        Recs.Fields("前年度内部取引_99").Value = pubTax99(5)
                        Recs.Fields("前年度内部取引_98").Value = pubTax98(5)
                        Recs.Fields("前年度内部取引_97").Value = pubTax97(5)
                        Recs.Update()
                        TargetRow = GetTargetRow(980600)
                        '画面にセット
                        gridZandaka(2, TargetRow).Value = VB6.Format(pubZenzan(5), "#,##0")
                        gridZandaka(9, TargetRow).Value = VB6.Format(pubTax99(5), "#,##0")
                        gridZandaka(10, TargetRow).Value = VB6.Format(pubTax98(5), "#,##0")
                        gridZandaka(11, TargetRow).Value = VB6.Format(pubTax97(5), "#,##0")
                    Else
                        MessageBox.Show(Me, "サービス活動外増減差額がみつかりませんでした。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

                    '------------------------------------------------------------------------------------------
                    '経常増減差額
                    '------------------------------------------------------------------------------------------
                    pubZenzan(6) = 0
                    pubTax91(6) = 0
                    pubTax99(6) = 0
                    pubTax98(6) = 0
                    pubTax97(6) = 0
                    Recs.Filter = "固定コード = " & 980700
                    If Recs.EOF = False Then
                        ' Adds slots 2 and 5. For example, 750,000 + (-20,000) = 730,000. A
                        ' section skipped because its row was missing counts as zero.
                        pubZenzan(6) = pubZenzan(2) + pubZenzan(5)
                        pubTax91(6) = pubTax91(2) + pubTax91(5)
                        pubTax99(6) = pubTax99(2) + pubTax99(5)
                        pubTax98(6) = pubTax98(2) + pubTax98(5)
                        pubTax97(6) = pubTax97(2) + pubTax97(5)
                        Recs.Fields("前年度残高").Value = pubZenzan(6)
                        Recs.Fields("前年度内部取引_91").Value = pubTax91(6)
                        Recs.Fields("前年度内部取引_99").Value = pubTax99(6)
                        Recs.Fields("前年度内部取引_98").Value = pubTax98(6)
                        Recs.Fields("前年度内部取引_97").Value = pubTax97(6)
                        Recs.Update()
                        TargetRow = GetTargetRow(980700)
                        '画面にセット
                        gridZandaka(2, TargetRow).Value = VB6.Format(pubZenzan(6), "#,##0")
                        gridZandaka(9, TargetRow).Value = VB6.Format(pubTax99(6), "#,##0")
                        gridZandaka(10, TargetRow).Value = VB6.Format(pubTax98(6), "#,##0")
                        gridZandaka(11, TargetRow).Value = VB6.Format(pubTax97(6), "#,##0")
                    Else
                        MessageBox.Show(Me, "サービス活動外増減差額がみつかりませんでした。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

                    '------------------------------------------------------------------------------------------
                    '特別増減の部
                    '------------------------------------------------------------------------------------------
                    pubZenzan(7) = 0
                    pubTax91(7) = 0
                    pubTax99(7) = 0
                    pubTax98(7) = 0
                    pubTax97(7) = 0
                    pubZenzan(8) = 0
                    pubTax91(8) = 0
                    pubTax99(8) = 0
                    pubTax98(8) = 0
                    pubTax97(8) = 0
                    pubZenzan(9) = 0
                    pubTax91(9) = 0
                    pubTax99(9) = 0
                    pubTax98(9) = 0
                    pubTax97(9) = 0
                    '小計
                    pubZenzan(7) = PubGetZenzan(980801, BusinessType)
                    pubTax91(7) = PubGetTax91(980801, BusinessType)
                    pubTax99(7) = PubGetTax99(980801, BusinessType)
                    pubTax98(7) = PubGetTax98(980801, BusinessType)
                    pubTax97(7) = PubGetTax97(980801, BusinessType)
                    '調整
                    pubZenzan(8) = PubGetZenzan(980802, BusinessType)
                    pubTax91(8) = PubGetTax91(980802, BusinessType)
                    pubTax99(8) = PubGetTax99(980802, BusinessType)
                    pubTax98(8) = PubGetTax98(980802, BusinessType)
                    pubTax97(8) = PubGetTax97(980802, BusinessType)
                    '特別増減差額
                    Recs.Filter = "固定コード = " & 980800
                    If Recs.EOF = False Then
                        ' The special section's difference goes into slot 9, from 980801 minus
                        ' 980802.
                        pubZenzan(9) = pubZenzan(7) - pubZenzan(8)
                        pubTax91(9) = pubTax91(7) - pubTax91(8)
                        pubTax99(9) = pubTax99(7) - pubTax99(8)
                        pubTax98(9) = pubTax98(7) - pubTax98(8)
                        pubTax97(9) = pubTax97(7) - pubTax97(8)
                        Recs.Fields("前年度残高").Value = pubZenzan(9)
                        Recs.Fields("前年度内部取引_91").Value = pubTax91(9)
                        Recs.Fields("前年度内部取引_99").Value = pubTax99(9)
                        Recs.Fields("前年度内部取引_98").Value = pubTax98(9)
                        Recs.Fields("前年度内部取引_97").Value = pubTax97(9)
                        Recs.Update()
                        TargetRow = GetTargetRow(980800)
                        '画面にセット
                        gridZandaka(2, TargetRow).Value = VB6.Format(pubZenzan(9), "#,##0")
                        gridZandaka(9, TargetRow).Value = VB6.Format(pubTax99(9), "#,##0")
                        gridZandaka(10, TargetRow).Value = VB6.Format(pubTax98(9), "#,##0")
                        gridZandaka(11, TargetRow).Value = VB6.Format(pubTax97(9), "#,##0")
                    Else
                        MessageBox.Show(Me, "特別増減差額がみつかりませんでした。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    '------------------------------------------------------------------------------------------

                    '当期活動増減差額
                    pubZenzan(10) = 0
                    pubTax91(10) = 0
                    pubTax99(10) = 0
                    pubTax98(10) = 0
                    pubTax97(10) = 0
                    Recs.Filter = "固定コード = " & 980900
                    If Recs.EOF = False Then
                        ' 980900 = 980700 + 980800. For example, 730,000 + (-30,000) = 700,000.
                        ' Slot 10 then feeds both 990002 and 980903.
                        pubZenzan(10) = pubZenzan(6) + pubZenzan(9)
                        pubTax91(10) = pubTax91(6) + pubTax91(9)
                        pubTax99(10) = pubTax99(6) + pubTax99(9)
                        pubTax98(10) = pubTax98(6) + pubTax98(9)
                        pubTax97(10) = pubTax97(6) + pubTax97(9)
                        Recs.Fields("前年度残高").Value = pubZenzan(10)
                        Recs.Fields("前年度内部取引_91").Value = pubTax91(10)
                        Recs.Fields("前年度内部取引_99").Value = pubTax99(10)
                        Recs.Fields("前年度内部取引_98").Value = pubTax98(10)
                        Recs.Fields("前年度内部取引_97").Value = pubTax97(10)
                        Recs.Update()
                        TargetRow = GetTargetRow(980900)
                        '画面にセット
                        gridZandaka(2, TargetRow).Value = VB6.Format(pubZenzan(10), "#,##0")
                        gridZandaka(9, TargetRow).Value = VB6.Format(pubTax99(10), "#,##0")
                        gridZandaka(10, TargetRow).Value = VB6.Format(pubTax98(10), "#,##0")
                        gridZandaka(11, TargetRow).Value = VB6.Format(pubTax97(10), "#,##0")
                    Else
                        MessageBox.Show(Me, "当期活動増減差額がみつかりませんでした。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If

                    '9150 次期繰越活動 (B/S前期繰越活動増減差額）
                    '(サービス活動外の額式次に反映）
                    Recs.Filter = "固定コード = " & 990002
                    ' 990002 receives only the balance and none of the internal-transaction
                    ' columns. A missing row is skipped without a message. If 980900 was missing,
                    ' slot 10 is still 0, so 0 is written here.
                    If Recs.EOF = False Then
                        Recs.Fields("前年度残高").Value = pubZenzan(10)
                        Recs.Update()
                    End If

                    'サービス活動外増減の部
                    pubZenzan(11) = 0
                    pubTax91(11) = 0
                    pubTax99(11) = 0
                    pubTax98(11) = 0
                    pubTax97(11) = 0
                    pubZenzan(12) = 0
                    pubTax91(12) = 0
                    pubTax99(12) = 0
                    pubTax98(12) = 0
                    pubTax97(12) = 0
                    '小計
                    pubZenzan(11) = PubGetZenzan(980901, BusinessType)
                    ' Slot 11 takes the 980901 amounts, which are added to slot 10 below.
                    pubTax91(11) = PubGetTax91(980901, BusinessType)
                    pubTax99(11) = PubGetTax99(980901, BusinessType)
                    pubTax98(11) = PubGetTax98(980901, BusinessType)
                    pubTax97(11) = PubGetTax97(980901, BusinessType)

                    'サービス活動外増減差額
                    Recs.Filter = "固定コード = " & 980903
                    If Recs.EOF = False Then
                        ' 980903 = slot 10 + slot 11. For example, 700,000 + 25,000 = 725,000.
                        pubZenzan(12) = pubZenzan(10) + pubZenzan(11)
                        pubTax91(12) = pubTax91(10) + pubTax91(11)
                        pubTax99(12) = pubTax99(10) + pubTax99(11)
                        pubTax98(12) = pubTax98(10) + pubTax98(11)
                        pubTax97(12) = pubTax97(10) + pubTax97(11)
                        Recs.Fields("前年度残高").Value = pubZenzan(12)
                        Recs.Fields("前年度内部取引_91").Value = pubTax91(12)
                        Recs.Fields("前年度内部取引_99").Value = pubTax99(12)
                        Recs.Fields("前年度内部取引_98").Value = pubTax98(12)
                        Recs.Fields("前年度内部取引_97").Value = pubTax97(12)
                        Recs.Update()
                        TargetRow = GetTargetRow(980903)
                        '画面にセット
                        gridZandaka(2, TargetRow).Value = VB6.Format(pubZenzan(12), "#,##0")
                        gridZandaka(9, TargetRow).Value = VB6.Format(pubTax99(12), "#,##0")
                        gridZandaka(10, TargetRow).Value = VB6.Format(pubTax98(12), "#,##0")
                        gridZandaka(11, TargetRow).Value = VB6.Format(pubTax97(12), "#,##0")
                    Else
                        MessageBox.Show(Me, "特別増減差額がみつかりませんでした。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                    '-----------------------------------------------------------------------------------

                    '最上部集計---------------------------------------------------------------------------
                    If koteiC = 981000 Then '次期繰越活動増減差額
                        ' Runs only when the saved account is 981000. Slots 0 to 4 are reused to
                        ' rebuild 990000, 990100 and 990200 from the typed amounts and four other
                        ' rows. This uses a second recordset restricted to the listed codes.
                        pubZenzan(0) = 0
                        pubZenzan(1) = 0
                        pubZenzan(2) = 0
                        pubZenzan(3) = 0
                        pubZenzan(4) = 0
                        pubTax91(0) = 0
                        pubTax99(0) = 0
                        pubTax98(0) = 0
                        pubTax97(0) = 0
                        pubTax91(1) = 0
                        pubTax99(1) = 0
                        pubTax98(1) = 0
                        pubTax97(1) = 0
                        pubTax91(2) = 0
                        pubTax99(2) = 0
                        pubTax98(2) = 0
                        pubTax97(2) = 0
                        pubTax91(3) = 0
                        pubTax99(3) = 0
                        pubTax98(3) = 0
                        pubTax97(3) = 0
                        pubTax91(4) = 0
                        pubTax99(4) = 0
                        pubTax98(4) = 0
                        pubTax97(4) = 0
                        '今回は、コード指定で４つの科目を一括で演算するために"WHERE条件"で指定することが必要
                        Dim rec99 As ADODB.Recordset
                        TrgStr = New System.Text.StringBuilder
                        TrgStr.AppendLine("SELECT")
                        TrgStr.AppendLine("  *")
                        TrgStr.AppendLine("FROM")
                        TrgStr.AppendLine("  M_科目金額")
                        TrgStr.AppendLine("WHERE")
                        TrgStr.AppendLine("  (")
                        ' The OR list together with the business-type criterion loads only the
                        ' rows that this block filters on.
                        TrgStr.AppendLine("  固定コード = " & 990000)
                        TrgStr.AppendLine("  OR 固定コード = " & 110000)
                        TrgStr.AppendLine("  OR 固定コード = " & 120000)
                        TrgStr.AppendLine("  OR 固定コード = " & 130000)
                        TrgStr.AppendLine("  OR 固定コード = " & 140000)
                        TrgStr.AppendLine("  OR 固定コード = " & 990100)
                        TrgStr.AppendLine("  OR 固定コード = " & 990200)
                        TrgStr.AppendLine("  OR 固定コード = " & 980901) ' 特別増減差額
                        TrgStr.AppendLine("  )")
                        TrgStr.AppendLine("  AND 事業区分 = " & BusinessType.ToString)

                        rec99 = New ADODB.Recordset
                        rec99.CursorLocation = ADODB.CursorLocationEnum.adUseClient
                        ' This recordset uses optimistic locking, unlike the other two. Each
                        ' Update below commits the one row that the current Filter selects.
                        rec99.Open(TrgStr.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

                        '最適化設定（7/28）
                        rec99.Fields("固定コード").Properties("Optimize").Value = True

                        Try
                            ' This checks the unfiltered result. If none of the listed codes exist
                            ' for the business type, nothing in this block is written.
                            If rec99.EOF = False Then
                                ' CDec keeps fractions, unlike the CLng used for the account's own
                                ' row, so "1234.5" enters slot 0 as 1234.5 rather than 1234.
                                ' pubTax91(0) keeps the zero set above, because no _91 text box is
                                ' read.
                                pubZenzan(0) = If(IsNumeric(txtTopZandaka.Text) = False, 0, CDec(txtTopZandaka.Text))
                                pubTax99(0) = If(IsNumeric(txtTax99.Text) = False, 0, CDec(txtTax99.Text))
                                pubTax98(0) = If(IsNumeric(txtTax98.Text) = False, 0, CDec(txtTax98.Text))
                                pubTax97(0) = If(IsNumeric(txtTax97.Text) = False, 0, CDec(txtTax97.Text))

                                rec99.Filter = "固定コード = " & 990000   '前期繰越活動
                                If rec99.EOF = False Then
                                    ' 990000 receives the typed amount in both 期首残高 and 前年度残高.
                                    rec99.Fields("期首残高").Value = pubZenzan(0)
                                    rec99.Fields("前年度残高").Value = pubZenzan(0)
                                    rec99.Fields("前年度内部取引_91").Value = pubTax91(0)
                                    rec99.Fields("前年度内部取引_99").Value = pubTax99(0)
                                    rec99.Fields("前年度内部取引_98").Value = pubTax98(0)
                                    rec99.Fields("前年度内部取引_97").Value = pubTax97(0)
                                    rec99.Update()
                                End If

                                rec99.Filter = "固定コード = " & 120000   '有価証券評価損益
                                If rec99.EOF = False Then
                                    ' IsNumeric returns False for a Null field, so an empty value
                                    ' becomes 0. A missing row leaves its slot at the zero set
                                    ' above.
                                    pubZenzan(1) = CDec(IIf(IsNumeric(rec99.Fields("期首残高").Value) = True, rec99.Fields("期首残高").Value, 0))
                                    pubTax91(1) = CDec(IIf(IsNumeric(rec99.Fields("前年度内部取引_91").Value) = True, rec99.Fields("前年度内部取引_91").Value, 0))
                                    pubTax99(1) = CDec(IIf(IsNumeric(rec99.Fields("前年度内部取引_99").Value) = True, rec99.Fields("前年度内部取引_99").Value, 0))
                                    pubTax98(1) = CDec(IIf(IsNumeric(rec99.Fields("前年度内部取引_98").Value) = True, rec99.Fields("前年度内部取引_98").Value, 0))
                                    pubTax97(1) = CDec(IIf(IsNumeric(rec99.Fields("前年度内部取引_97").Value) = True, rec99.Fields("前年度内部取引_97").Value, 0))
                                End If

                                rec99.Filter = "固定コード = " & 130000   '積立金取崩額
                                If rec99.EOF = False Then
                                    pubZenzan(2) = CDec(IIf(IsNumeric(rec99.Fields("期首残高").Value) = True, rec99.Fields("期首残高").Value, 0))
                                    pubTax91(2) = CDec(IIf(IsNumeric(rec99.Fields("前年度内部取引_91").Value) = True, rec99.Fields("前年度内部取引_91").Value, 0))
                                    pubTax99(2) = CDec(IIf(IsNumeric(rec99.Fields("前年度内部取引_99").Value) = True, rec99.Fields("前年度内部取引_99").Value, 0))
                                    pubTax98(2) = CDec(IIf(IsNumeric(rec99.Fields("前年度内部取引_98").Value) = True, rec99.Fields("前年度内部取引_98").Value, 0))
                                    pubTax97(2) = CDec(IIf(IsNumeric(rec99.Fields("前年度内部取引_97").Value) = True, rec99.Fields("前年度内部取引_97").Value, 0))
                                End If

                                rec99.Filter = "固定コード = " & 140000 '積立金積立額
                                If rec99.EOF = False Then
                                    pubZenzan(3) = CDec(IIf(IsNumeric(rec99.Fields("期首残高").Value) = True, rec99.Fields("期首残高").Value, 0))
                                    pubTax91(3) = CDec(IIf(IsNumeric(rec99.Fields("前年度内部取引_91").Value) = True, rec99.Fields("前年度内部取引_91").Value, 0))
                                    pubTax99(3) = CDec(IIf(IsNumeric(rec99.Fields("前年度内部取引_99").Value) = True, rec99.Fields("前年度内部取引_99").Value, 0))
                                    pubTax98(3) = CDec(IIf(IsNumeric(rec99.Fields("前年度内部取引_98").Value) = True, rec99.Fields("前年度内部取引_98").Value, 0))
                                    pubTax97(3) = CDec(IIf(IsNumeric(rec99.Fields("前年度内部取引_97").Value) = True, rec99.Fields("前年度内部取引_97").Value, 0))
                                End If

                                rec99.Filter = "固定コード = " & 110000 'その他経常費
                                If rec99.EOF = False Then
                                    pubZenzan(4) = CDec(IIf(IsNumeric(rec99.Fields("期首残高").Value) = True, rec99.Fields("期首残高").Value, 0))
                                    pubTax91(4) = CDec(IIf(IsNumeric(rec99.Fields("前年度内部取引_91").Value) = True, rec99.Fields("前年度内部取引_91").Value, 0))
                                    pubTax99(4) = CDec(IIf(IsNumeric(rec99.Fields("前年度内部取引_99").Value) = True, rec99.Fields("前年度内部取引_99").Value, 0))
                                    pubTax98(4) = CDec(IIf(IsNumeric(rec99.Fields("前年度内部取引_98").Value) = True, rec99.Fields("前年度内部取引_98").Value, 0))
                                    pubTax97(4) = CDec(IIf(IsNumeric(rec99.Fields("前年度内部取引_97").Value) = True, rec99.Fields("前年度内部取引_97").Value, 0))
                                End If

                                rec99.Filter = "固定コード = " & 990100
                                If rec99.EOF = False Then
                                    ' 990100 sums the typed amount with rows 120000, 130000 and
                                    ' 140000, but not 110000. For example, 1,000,000 + 20,000 +
                                    ' 30,000 - 10,000 = 1,040,000.
                                    rec99.Fields("期首残高").Value = pubZenzan(0) + pubZenzan(1) + pubZenzan(2) + pubZenzan(3)
                                    rec99.Fields("前年度内部取引_91").Value = pubTax91(0) + pubTax91(1) + pubTax91(2) + pubTax91(3)
                                    rec99.Fields("前年度内部取引_99").Value = pubTax99(0) + pubTax99(1) + pubTax99(2) + pubTax99(3)
                                    rec99.Fields("前年度内部取引_98").Value = pubTax98(0) + pubTax98(1) + pubTax98(2) + pubTax98(3)
                                    rec99.Fields("前年度内部取引_97").Value = pubTax97(0) + pubTax97(1) + pubTax97(2) + pubTax97(3)
                                    rec99.Update()
                                End If

                                rec99.Filter = "固定コード = " & 990200
                                If rec99.EOF = False Then
                                    ' 990200 also adds row 110000. For example, 1,040,000 + 5,000
                                    ' = 1,045,000. Both 990100 and 990200 receive 期首残高 only, not
                                    ' 前年度残高.
                                    rec99.Fields("期首残高").Value = pubZenzan(0) + pubZenzan(1) + pubZenzan(2) + pubZenzan(3) + pubZenzan(4)
                                    rec99.Fields("前年度内部取引_91").Value = pubTax91(0) + pubTax91(1) + pubTax91(2) + pubTax91(3) + pubTax91(4)
                                    rec99.Fields("前年度内部取引_99").Value = pubTax99(0) + pubTax99(1) + pubTax99(2) + pubTax99(3) + pubTax99(4)
                                    rec99.Fields("前年度内部取引_98").Value = pubTax98(0) + pubTax98(1) + pubTax98(2) + pubTax98(3) + pubTax98(4)
                                    rec99.Fields("前年度内部取引_97").Value = pubTax97(0) + pubTax97(1) + pubTax97(2) + pubTax97(3) + pubTax97(4)
                                    rec99.Update()
                                End If
                            End If
                        Finally
                            ' Closes the second recordset even when a Filter or Update above
                            ' throws.
                            rec99.Close()
                        End Try
                    End If

                    ' Runs only when the saved account is 980900. Earlier in this same block,
                    ' 980900 received the computed sum. This step then overwrites its 期首残高 and
                    ' 前年度残高 with the typed amount. The grid cell for 980900 still shows the
                    ' computed figure unless it is the selected row.
                    If koteiC = 980900 Then   '当期活動増減

                        '063次期繰越活動増減差額
                        '---------------------------------------------------------------------
                        pubZenzan(0) = 0
                        pubTax91(0) = 0
                        pubTax99(0) = 0
                        pubTax98(0) = 0
                        pubTax97(0) = 0
                        pubZenzan(0) = If(IsNumeric(txtTopZandaka.Text) = False, 0, CDec(txtTopZandaka.Text))
                        pubTax99(0) = If(IsNumeric(txtTax99.Text) = False, 0, CDec(txtTax99.Text))
                        pubTax98(0) = If(IsNumeric(txtTax98.Text) = False, 0, CDec(txtTax98.Text))
                        pubTax97(0) = If(IsNumeric(txtTax97.Text) = False, 0, CDec(txtTax97.Text))
                        Recs.Filter = "固定コード = " & 980900
                        If Recs.EOF = False Then
                            '集計した値をセーブ
                            Recs.Fields("期首残高").Value = pubZenzan(0)
                            ' pubTax91(0) is zero from the reset above, so the _91 column is
                            ' cleared.
                            Recs.Fields("前年度残高").Value = pubZenzan(0)
                            Recs.Fields("前年度内部取引_91").Value = pubTax91(0)
                            Recs.Fields("前年度内部取引_99").Value = pubTax99(0)
                            Recs.Fields("前年度内部取引_98").Value = pubTax98(0)
                            Recs.Fields("前年度内部取引_97").Value = pubTax97(0)
                            Recs.Update()
                        Else
                            MessageBox.Show(Me, "当期活動収支差額が見つかりませんでした。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                    '------------------------------------------------------
                End If

            Finally
                ' Closes the shared recordset even when a Filter, helper call or Update above
                ' throws.
                Recs.Close()
            End Try

            ' Both branches do the same thing. The selected row gets the raw typed text, not the
            ' "#,##0" format used for recomputed rows. Column 13 gets the manual flag as 1 or 0.
            If optKamokuBS.Checked = True Then
                gridZandaka(2, row).Value = txtTopZandaka.Text
                gridZandaka(9, row).Value = txtTax99.Text
                gridZandaka(10, row).Value = txtTax98.Text
                gridZandaka(11, row).Value = txtTax97.Text

                '手動内部取引チェックBOXをセットする
                '---------------------------------------------------------------------
                If CheckBoxNaibu.Checked = True Then
                    gridZandaka(13, row).Value = 1
                Else
                    gridZandaka(13, row).Value = 0
                End If

            Else
                gridZandaka(2, row).Value = txtTopZandaka.Text
                gridZandaka(9, row).Value = txtTax99.Text
                gridZandaka(10, row).Value = txtTax98.Text
                gridZandaka(11, row).Value = txtTax97.Text

                '手動内部取引チェックBOXをセットする
                '---------------------------------------------------------------------
                If CheckBoxNaibu.Checked = True Then
                    gridZandaka(13, row).Value = 1
                Else
                    gridZandaka(13, row).Value = 0
                End If
            End If
        Finally
            ' This runs even when something above throws. The exception then propagates, and the
            ' lines after this Try, including ClearText and EditMode, are skipped.
            System.Windows.Forms.Cursor.Current = MousePoint_0 '通常のカーソルに戻す
            gridZandaka.ResumeLayout()
        End Try
        gridZandaka.DefaultCellStyle.Font = New Font(gridZandaka.DefaultCellStyle.Font.FontFamily, 9) '新規作成したときのセルフォントのサイズを9に設定
        ' Column and row resizing are locked again after every save.
        gridZandaka.AllowUserToResizeColumns = False
        gridZandaka.AllowUserToResizeRows = False
        '表示クリア
        ClearText()

        '画面入力モード（＝編集モード）
        EditMode(False)

        ' Focus returns to the grid after the input fields are cleared and EditMode(False) has
        ' been applied.
        gridZandaka.Focus()

        SearchFlag = False

        ' The auto-sum button is hidden after each save.
        btnAutoSum.Visible = False

    End Sub
End Class
