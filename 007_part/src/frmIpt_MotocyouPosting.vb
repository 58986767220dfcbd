Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Data.OleDb
Imports ADODB
Imports System.Text

Partial Friend Class frmIpt_MotocyouPosting
	Inherits PageTranslationData

    ''' <summary>
    ''' Holds one value for each of the 内部取引_99, _98, _97 and _91 columns of T_集計, so a line's four
    ''' figures can be carried and summed together.
    ''' </summary>
    <System.Runtime.InteropServices.StructLayoutAttribute(System.Runtime.InteropServices.LayoutKind.Sequential)> _
    Structure stTax
        ''' <summary>
        ''' Each field starts at 0 when an stTax variable is declared, so a struct that is never
        ''' assigned adds nothing when it is summed with others.
        ''' </summary>
        Dim Tax99 As Decimal
        Dim Tax98 As Decimal
        Dim Tax97 As Decimal
        Dim Tax91 As Decimal
    End Structure

    ''' <summary>
    ''' Set by SetJikiNozoku_TOTAL.
    ''' </summary>
    Private JikiNozoku_TOTAL_L As Decimal
    ''' <summary>
    ''' JikiNozoku_TOTAL_R is the credit partner of JikiNozoku_TOTAL_L. SetJikiNozoku_TOTAL fills _L
    ''' from the 式借方計 column and _R from the 式貸方計 column of the same seven rows.
    ''' </summary>
    Private JikiNozoku_TOTAL_R As Decimal
    ''' <summary>
    ''' ProceFlag is True only after MoveMotocyou has returned 0 in comStart_Click. comStop_Click
    ''' reads it to decide whether to ask before closing. Each new run clears it first.
    ''' </summary>
    Private ProceFlag As Boolean

    '============================================================================
    '機能      : 戻るボタンのクリックイベント処理
    '
    '返り値    : なし
    '
    '機能説明  : 資金集計画面に戻る
    '
    '備考      : 
    '============================================================================
    Private Sub comBack_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comBack.Click
        ' This form is closed before the total screen opens as a modal dialog over FormJudgment.
        Close()
        ' ShowDialog blocks this handler until the total screen closes, and the Using block then
        ' disposes that screen. _pagePrev is set to this already closed form before the dialog
        ' opens.
        Using f As New frmIpt_ShikinTotal
            _pagePrev = Me
            f.ShowDialog(FormJudgment)
        End Using
    End Sub

    '============================================================================
    '機能      : 開始ボタンのクリックイベント処理
    '
    '返り値    : なし
    '
    '機能説明  : 元帳転記を行う
    '
    '備考      : 
    '============================================================================
    Private Sub comStart_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comStart.Click
        Dim rs As ADODB.Recordset
        Dim TempResult As DialogResult
        Dim sb As System.Text.StringBuilder

        ' Only a Yes answer starts the post. Any other answer leaves the form and the data as they
        ' are.
        TempResult = MessageBox.Show(Me, "元帳転記を開始します。よろしいですか？", "元帳転記", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If TempResult = DialogResult.Yes Then
            ' The run calls Application.DoEvents many times. The buttons are disabled so that a
            ' click in between cannot start a second post or close the form midway.
            comStart.Enabled = False
            comBack.Enabled = False
            comStop.Enabled = False
            Try
                ' The flag is cleared before the run, so it reflects this run's result and not an
                ' earlier one.
                ProceFlag = False
                ' MoveMotocyou returns 0 after CommitTrans and 1 after a rollback, so only a
                ' committed post sets ProceFlag.
                If MoveMotocyou() = 0 Then
                    ProceFlag = True
                End If

                ' The next-year prompt appears only after a successful post, when KessanFlag is
                ' set and the open connection is not already the TempMdbName database.
                If ProceFlag AndAlso (KessanFlag And DB.ConnectionString.IndexOf(TempMdbName) = -1) Then
                    ' Nothing changes for the next year unless the user answers Yes here. A No
                    ' answer goes straight to the completion message.
                    TempResult = MessageBox.Show(Me, "次年度期首残高が変化しました。次年度期首残高を更新しますか？" & vbCrLf & "必要なければここでする必要はありません。", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    ' The form repaints after the dialog closes and before the long renewal
                    ' starts, because the UI thread is blocked for the rest of the handler.
                    Application.DoEvents()
                    If TempResult = DialogResult.Yes Then
                        ' Renewal receives the progress bar and label so it can report on this
                        ' form, together with both database names and the business type.
                        ModuleNendoKousin.Renewal(ProgressBar1, BusinessType, mdbName, TempMdbName, lblBarMsg)
                        ' MotocyouHandl is set only on this path, after Renewal has returned
                        ' without throwing.
                        MotocyouHandl = True
                        ' ReCalculation works on the shared DB connection. DB is pointed at
                        ' TempMdbName for it and then reopened on mdbName. Keep this order, or the
                        ' recalculation runs against mdbName.
                        DB.Close()
                        DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TempMdbName)
                        ModuleReCalculation.ReCalculation(ProgressBar1, lblMsg)
                        DB.Close()
                        DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdbName)

                        ' This query is built by string concatenation with BusinessType, like
                        ' every other query in this form, and it runs on DB after DB has been
                        ' reopened on mdbName.
                        sb = New System.Text.StringBuilder
                        sb.AppendLine("SELECT")
                        sb.AppendLine("  M_月次締.ID,")
                        sb.AppendLine("  M_月次締.Year,")
                        sb.AppendLine("  M_月次締.Month")
                        sb.AppendLine("FROM")
                        sb.AppendLine("  M_月次締")
                        sb.AppendLine("WHERE")
                        ' Only closes of the current 事業区分 are considered, so one unit's closes
                        ' never set another unit's operating month.
                        sb.AppendLine("  M_月次締.事業区分 = " & BusinessType)
                        sb.AppendLine("  AND M_月次締.処理フラグ = False")
                        sb.AppendLine("ORDER BY")
                        sb.AppendLine("  M_月次締.ID DESC")
                        rs = New ADODB.Recordset
                        ' With ID DESC the first row is the newest unprocessed monthly close of
                        ' this 事業区分. If there is none, OperateYear and OperateMonth keep their
                        ' values.
                        rs.Open(sb.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                        Try
                            If rs.EOF = False Then
                                OperateYear = CInt(rs.Fields("Year").Value)
                                OperateMonth = CInt(rs.Fields("Month").Value)
                            End If
                        Finally
                            ' Closing in Finally releases the recordset even if reading Year or
                            ' Month throws.
                            rs.Close()
                        End Try
                    End If
                End If

                ' Relabelling turns the stop button into a close button. ProceFlag then decides
                ' whether it still asks for confirmation.
                comStop.Text = "閉じる"
                comStop.Enabled = True
                ' The bar is reset before the result message, so the dialog never shows over a
                ' full bar.
                ProgressBar1.Value = 0
                If ProceFlag Then
                    ' This success message also appears when the user declined the next-year
                    ' update, because it depends only on ProceFlag.
                    MessageBox.Show(Me, "元帳転記は完了しました。", "元帳転記", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show(Me, "元帳転記は異常終了しました。", "元帳転記", MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                ' The form closes after either message. The Finally block below still runs first
                ' and re-enables the buttons on the closing form.
                Close()
            Finally
                ' Runs even on an exception, so the buttons are usable again if the form stays
                ' open.
                comStart.Enabled = True
                comBack.Enabled = True
                comStop.Enabled = True
            End Try
        End If
    End Sub

    '============================================================================
    '機能      : 中止ボタンのクリックイベント処理
    '
    '返り値    : なし
    '
    '機能説明  : 画面を閉じる
    '
    '備考      : 
    '============================================================================
    Private Sub comStop_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comStop.Click
        ' Once a post has succeeded this button closes the form without asking. Before that it
        ' asks for confirmation.
        If ProceFlag Then
            ' Close is immediate because the ledger is already committed and nothing is left to
            ' cancel.
            Close()
        ElseIf MessageBox.Show(Me, "元帳転記を中止します。よろしいですか？", Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
            ' Closing here abandons nothing in the database, since a transaction is never left
            ' open between button clicks.
            Close()
        End If
    End Sub

    '============================================================================
    '機能      : 元帳転記処理
    '
    '返り値    : 0=正常 1=異常
    '
    '機能説明  : 仕訳データを元帳及び合計残高試算表へ転記する
    '
    '備考      : 
    '============================================================================
    Private Function MoveMotocyou() As Integer
        Dim rs As ADODB.Recordset
        Dim rs1 As ADODB.Recordset
        Dim rsTotal As ADODB.Recordset
        Dim rsDetail As ADODB.Recordset
        Dim rsDetail2 As ADODB.Recordset
        Dim sb As System.Text.StringBuilder
        ' mstSQL holds the criterion text, such as "固定コード = 123", that ADOFindFirst uses to find a
        ' T_集計 row.
        Dim mstSQL As String
        ' MaxID is used twice. First it numbers new M_元帳 rows, then it is reloaded from T_集計 and
        ' numbers new total rows.
        Dim MaxID As Integer
        ' KeyCode is the 集計先コード whose ledger entries are checked in the settlement pass at the
        ' end.
        Dim KeyCode As Integer
        ' OtherCode is treated differently in the settlement pass. It is settled only at an exact
        ' zero balance, while other accounts are settled at zero or below.
        Dim OtherCode As Integer
        Dim KariKamoku As Integer  '借方科目コードを一時保管
        ' TotalKamoku supplies the parent chain for each fixed code through GetTotalCode, and the
        ' list of codes for 990100 through GetKoteiCodeTotal.
        Dim TotalKamoku As ClassTotalCode
        Dim TotalCode As Integer
        Dim Recnt As Integer
        Dim CodeArray As System.Collections.ArrayList
        Dim Counter As Integer

        ' OSA and OEA hold the debit and credit of the first account of each pair read below, and
        ' FSA and FEA hold those of the second.
        Dim OSA As Decimal
        Dim OEA As Decimal
        Dim FSA As Decimal
        Dim FEA As Decimal

        ' KariTotal1 to KariTotal3 and KasiTotal1 to KasiTotal3 keep the three difference lines of
        ' one group so that their summary line can be built from them.
        Dim KariTotal1 As Decimal
        Dim KariTotal2 As Decimal
        Dim KariTotal3 As Decimal
        Dim KasiTotal1 As Decimal
        Dim KasiTotal2 As Decimal
        Dim KasiTotal3 As Decimal
        ' TempTax1 to TempTax3 keep the four 内部取引 values of the same three difference lines for
        ' the summary lines.
        Dim TempTax1 As stTax
        Dim TempTax2 As stTax
        Dim TempTax3 As stTax

        ' SubKari, SubKasi and SubTax hold the KAMOKU_YOBI row, which is subtracted from the
        ' period-end difference.
        Dim SubKari As Decimal
        Dim SubKasi As Decimal
        Dim SubTax As stTax
        ' TouKiTax keeps the tax values written to the KAMOKU_TOUKIMATU_SAGAKU line. The
        ' KAMOKU_TOUKIMATU_ZANDAKA line adds ZenkiTax to them.
        Dim TouKiTax As stTax
        Dim GappeiKari As Decimal
        Dim GappeiKasi As Decimal
        Dim ZenkiKari As Decimal
        Dim ZenkiKasi As Decimal
        Dim ZenkiTax As stTax
        Dim SagakuTax As stTax
        Dim KurikosiTax As stTax
        Dim TouKimatuKari As Decimal
        Dim TouKimatuKasi As Decimal
        Dim TouKimatuTax As stTax
        Dim Kari85 As Decimal
        Dim Kasi85 As Decimal
        Dim Tax85 As stTax
        Dim Kari86 As Decimal
        Dim Kasi86 As Decimal
        Dim Tax86 As stTax
        Dim Kari87 As Decimal
        Dim Kasi87 As Decimal
        Dim Kari88 As Decimal
        Dim Kasi88 As Decimal
        Dim Tax88 As stTax
        Dim Kari9903 As Decimal
        Dim Kasi9903 As Decimal
        Dim Tax9903 As stTax
        Dim JikiKari As Decimal
        Dim JikiKasi As Decimal
        Dim JikiTax As stTax
        Dim UtiKari As Decimal
        Dim UtiKasi As Decimal
        Dim UtiTax As stTax
        Dim Kari11 As Decimal
        Dim Kasi11 As Decimal
        Dim Tax11 As stTax
        Dim JunKari As Decimal
        Dim JunKasi As Decimal
        Dim JunTax As stTax

        ' KariKamoku is not reassigned in this method, so every parent or derived total row that
        ' the roll-up loops add stores 0 as its 科目コード.
        KariKamoku = 0
        ' Stays 0 unless the Catch below runs.
        MoveMotocyou = 0

        ' The cursor goes back to MousePoint_0 on every exit path: after the commit, in each Catch
        ' block and in the outer Finally block.
        System.Windows.Forms.Cursor.Current = MousePoint_1

        ' Everything from here to CommitTrans is one transaction. Ledger rows, T_集計 totals, the
        ' 本登録 flags and the 振込済み flags are rolled back together on any exception. A failed run can
        ' therefore be repeated for the same month without counting anything twice.
        DB.BeginTrans()
        Try
            lblBarMsg.Text = "　元帳転記を実行中です．．．"
            ' Refresh paints the label at once, since the UI thread stays busy until the next
            ' DoEvents call.
            lblBarMsg.Refresh()
            '**********************************************************
            'データベースから集計用の科目コード取得
            '**********************************************************
            sb = New System.Text.StringBuilder
            sb.AppendLine("SELECT")
            sb.AppendLine("  *")
            sb.AppendLine("FROM")
            sb.AppendLine("  S_科目登録")
            sb.AppendLine("WHERE")
            ' Only the rows with Code 1 and 2 are read. The first supplies KeyCode and the second
            ' supplies OtherCode.
            sb.AppendLine("  Code = 1 OR Code = 2")
            rs = New ADODB.Recordset
            ' A keyset cursor is used so that Filter can be applied twice to the same rows and EOF
            ' reflects each filter in turn.
            rs.Open(sb.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            Try
                ' Both filters work on the one keyset recordset already read. A missing row or a
                ' non-numeric 固定コード falls back to the named constant.
                rs.Filter = "Code = 1"
                If rs.EOF = True Then
                    KeyCode = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_MIBARAI
                Else
                    ' The three-argument If evaluates only the branch it picks. With Option Strict
                    ' Off the field value is converted to Integer implicitly.
                    KeyCode = If(IsNumeric(rs.Fields("固定コード").Value), rs.Fields("固定コード").Value, ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_MIBARAI)
                End If
                rs.Filter = "Code = 2"
                If rs.EOF = True Then
                    OtherCode = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_SONOTA_JIGYOU
                Else
                    OtherCode = If(IsNumeric(rs.Fields("固定コード").Value), rs.Fields("固定コード").Value, ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_SONOTA_JIGYOU)
                End If
            Finally
                ' The recordset is released in Finally even if a filter or a field read throws.
                ' That exception then reaches the outer Catch and rolls back.
                rs.Close()
            End Try

            '*****************************************************
            'データベースから最大のＩＤを取得
            '*****************************************************
            sb = New System.Text.StringBuilder
            sb.AppendLine("SELECT")
            sb.AppendLine("  *")
            sb.AppendLine("FROM")
            sb.AppendLine("  M_元帳")
            rs1 = New ADODB.Recordset
            ' rs1 is opened before the voucher read so rows can be appended inside the loop.
            ' Pessimistic locking lets each Update write at once within the transaction.
            rs1.Open(sb.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
            ' New ledger rows take IDs from MaxID onward, one per inserted row.
            MaxID = GetMaxID("M_元帳", "ID")

            '***************************************************************************
            '元帳及び合計残高試算表への仕訳
            '***************************************************************************
            '条件:本登録されていないもの
            '***************************************************************************

            '仕訳データの取得
            '仕訳の借方・貸方科目コードをM_元帳の各々の科目コードへセット
            sb = New System.Text.StringBuilder
            ' Each selected column is copied one-for-one into the new M_元帳 row below. Adding a
            ' ledger column needs both this list and the copy lines to change.
            sb.AppendLine("SELECT")
            sb.AppendLine("  M_仕訳伝票Sub.借方固定コード,")
            sb.AppendLine("  M_仕訳伝票Sub.貸方固定コード,")
            sb.AppendLine("  M_仕訳伝票.伝票日付,")
            sb.AppendLine("  M_仕訳伝票.伝票No,")
            sb.AppendLine("  M_仕訳伝票Sub.RowID,")
            sb.AppendLine("  M_仕訳伝票Sub.借方金額,")
            sb.AppendLine("  M_仕訳伝票Sub.貸方金額,")
            sb.AppendLine("  M_仕訳伝票Sub.摘要,")
            sb.AppendLine("  M_仕訳伝票Sub.借方科目コード,")
            sb.AppendLine("  M_仕訳伝票Sub.貸方科目コード,")
            sb.AppendLine("  M_仕訳伝票Sub.借方税区分,")
            sb.AppendLine("  M_仕訳伝票Sub.貸方税区分,")
            sb.AppendLine("  M_仕訳伝票Sub.借方税率,")
            sb.AppendLine("  M_仕訳伝票Sub.貸方税率,")
            sb.AppendLine("  M_仕訳伝票Sub.借方予算執行者ID,")
            sb.AppendLine("  M_仕訳伝票Sub.貸方予算執行者ID,")
            sb.AppendLine("  M_仕訳伝票.事業区分")
            sb.AppendLine("FROM")
            sb.AppendLine("  M_仕訳伝票 INNER JOIN M_仕訳伝票Sub ON (M_仕訳伝票.事業区分 = M_仕訳伝票Sub.事業区分)")
            ' Voucher headers are matched to detail lines on 詳細コード = 伝票No within the same 事業区分, so
            ' one header with three detail lines gives three ledger rows.
            sb.AppendLine("    AND (M_仕訳伝票.詳細コード = M_仕訳伝票Sub.伝票No)")
            sb.AppendLine("WHERE")
            ' Only vouchers whose 決裁日付 holds a valid date are posted. A header with an empty or
            ' non-date 決裁日付 is left for a later run.
            sb.AppendLine("  IsDate(M_仕訳伝票.決裁日付) <> False")
            ' Vouchers flagged as 保留伝票 are skipped here and stay unposted, because the UPDATE
            ' below uses the same filter.
            sb.AppendLine("  AND M_仕訳伝票.保留伝票 = False")
            ' This filter makes the post repeatable. Vouchers already posted in an earlier run are
            ' not copied into the ledger again.
            sb.AppendLine("  AND M_仕訳伝票.本登録 = False")
            ' Format$ with 'yyyy/m' writes the month without a leading zero, and the right side is
            ' built the same way. Month 4 of year Y gives 'Y/4', never 'Y/04'. Changing either
            ' side to a two-digit month stops every row from matching. The same pattern is
            ' repeated in the debit, credit and UPDATE queries below, and all four must stay
            ' identical.
            sb.AppendLine("  AND Format$(M_仕訳伝票.伝票日付,'yyyy/m') = '" & OperateYear & "/" & OperateMonth & "'")
            ' Only the current 事業区分 is posted. The ledger rows also receive BusinessType directly
            ' rather than the voucher's own column.
            sb.AppendLine("  AND M_仕訳伝票.事業区分 = " & BusinessType.ToString)

            rs = New ADODB.Recordset
            rs.Open(sb.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
            Try
                ' When no voucher matches, the bar is left untouched and no ledger row is written,
                ' but the total pass below still runs and rebuilds the derived lines.
                If rs.EOF = False Then
                    ProgressBar1.Minimum = 0
                    ProgressBar1.Value = 0
                    ' RecordCount is known here because the recordset uses a keyset cursor; a
                    ' forward-only cursor reports -1. The 11 extra steps leave room at the end,
                    ' and the bar is filled completely once the derived lines are written.
                    ProgressBar1.Maximum = rs.RecordCount + 11
                    Do While rs.EOF = False
                        ' rs1 spans the whole ledger table but is used only to append. One ledger
                        ' row is written per voucher detail line, with its debit and credit sides
                        ' together.
                        rs1.AddNew()
                        rs1.Fields("ID").Value = MaxID
                        ' The ledger stores the fixed codes (借方固定コード and 貸方固定コード) as its 借方科目 and
                        ' 貸方科目. The 科目コード columns are read by the query but not copied.
                        rs1.Fields("借方科目").Value = rs.Fields("借方固定コード").Value
                        rs1.Fields("貸方科目").Value = rs.Fields("貸方固定コード").Value
                        rs1.Fields("伝票日付").Value = rs.Fields("伝票日付").Value
                        rs1.Fields("事業区分").Value = BusinessType
                        ' 伝票No and RowID together identify the source line in the ledger. For
                        ' example, voucher 12 row 3 becomes 伝票番号 12 and 行番号 3.
                        rs1.Fields("伝票番号").Value = rs.Fields("伝票No").Value
                        rs1.Fields("行番号").Value = rs.Fields("RowID").Value
                        rs1.Fields("借方金額").Value = rs.Fields("借方金額").Value
                        rs1.Fields("貸方金額").Value = rs.Fields("貸方金額").Value
                        rs1.Fields("借方税区分").Value = rs.Fields("借方税区分").Value
                        rs1.Fields("貸方税区分").Value = rs.Fields("貸方税区分").Value
                        rs1.Fields("借方税率").Value = rs.Fields("借方税率").Value
                        rs1.Fields("貸方税率").Value = rs.Fields("貸方税率").Value
                        rs1.Fields("摘要").Value = rs.Fields("摘要").Value
                        rs1.Fields("借方予算執行者ID").Value = rs.Fields("借方予算執行者ID").Value
                        rs1.Fields("貸方予算執行者ID").Value = rs.Fields("貸方予算執行者ID").Value
                        ' Each Update writes the row inside the open transaction, so a later
                        ' failure removes it again at rollback.
                        rs1.Update()
                        ' IDs are assigned in read order. With a starting MaxID of 100 and three
                        ' vouchers, the rows get 100, 101 and 102.
                        MaxID = MaxID + 1
                        rs.MoveNext()
                        ' The check keeps Value from going past Maximum, which would throw.
                        If ProgressBar1.Value < ProgressBar1.Maximum Then
                            ProgressBar1.Value = ProgressBar1.Value + 1
                        End If
                    Loop
                End If
            Finally
                ' Both recordsets are closed in Finally. rs1 is not used again, and the settlement
                ' pass opens fresh ledger recordsets.
                rs.Close()
                rs1.Close()
            End Try

            ' Lets the window repaint between the ledger copy and the totals, since no other UI
            ' message is processed during the run.
            Application.DoEvents()

            '合計残高試算表への代入
            TotalKamoku = New ClassTotalCode(BusinessType)

            sb = New System.Text.StringBuilder
            sb.AppendLine("SELECT")
            sb.AppendLine("  *")
            sb.AppendLine("FROM")
            sb.AppendLine("  T_集計")
            sb.AppendLine("WHERE")
            ' rsTotal holds every T_集計 row of this unit, and every find-or-add below works on it,
            ' so totals of other units are never touched.
            sb.AppendLine("  事業区分 = " & BusinessType.ToString)

            ' A server-side keyset cursor with optimistic locking lets ADOFindFirst and AddNew
            ' work on the same recordset throughout the pass.
            rsTotal = New ADODB.Recordset
            rsTotal.CursorLocation = CursorLocationEnum.adUseServer
            rsTotal.Open(sb.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockOptimistic)
            Try
                ' MaxID is reloaded from T_集計. New total rows use MaxID + 1 because the increment
                ' comes before the assignment, so with a maximum of 57 the first new row gets 58.
                MaxID = GetMaxID("T_集計", "ID")

                '借方　空白以外の部分
                sb = New System.Text.StringBuilder
                ' The grouping includes tax category and rate, so one account can come back as
                ' several rows. Each of them adds into the same T_集計 row and passes its own tax
                ' category to SetTaxField.
                sb.AppendLine("SELECT")
                sb.AppendLine("  M_仕訳伝票Sub.借方固定コード,")
                sb.AppendLine("  M_仕訳伝票Sub.借方科目コード,")
                sb.AppendLine("  SUM(M_仕訳伝票Sub.借方金額) AS 借方金額の合計,")
                sb.AppendLine("  M_仕訳伝票Sub.借方税区分,")
                sb.AppendLine("  M_仕訳伝票Sub.借方税率,")
                ' 処理区分 comes from M_科目 through a LEFT JOIN, so a fixed code with no M_科目 row still
                ' appears, with a Null 処理区分.
                sb.AppendLine("  M_科目.処理区分 AS 借方処理区分")
                sb.AppendLine("FROM")
                sb.AppendLine("  (M_仕訳伝票")
                sb.AppendLine("  LEFT JOIN M_仕訳伝票Sub ON (M_仕訳伝票.事業区分 = M_仕訳伝票Sub.事業区分) AND (M_仕訳伝票.詳細コード = M_仕訳伝票Sub.伝票No))")
                ' M_科目 is matched on both 事業区分 and 固定コード, so an account defined in several units
                ' joins only its own unit's definition.
                sb.AppendLine("  LEFT JOIN M_科目 ON (M_仕訳伝票Sub.事業区分 = M_科目.事業区分) AND (M_仕訳伝票Sub.借方固定コード = M_科目.固定コード)")
                sb.AppendLine("WHERE")
                sb.AppendLine("  IsDate(M_仕訳伝票.決裁日付) <> False")
                sb.AppendLine("  AND M_仕訳伝票.保留伝票 = False")
                sb.AppendLine("  AND M_仕訳伝票.本登録 = False")
                ' The month literal is built the same way as in the ledger query. The ToString
                ' calls give the same text as plain concatenation.
                sb.AppendLine("  AND Format$(伝票日付,'yyyy/m') = '" & OperateYear.ToString & "/" & OperateMonth.ToString & "'")
                sb.AppendLine("  AND M_仕訳伝票.事業区分 = " & BusinessType.ToString)
                sb.AppendLine("GROUP BY")
                sb.AppendLine("  M_仕訳伝票Sub.借方固定コード,")
                sb.AppendLine("  M_仕訳伝票Sub.借方科目コード,")
                sb.AppendLine("  M_仕訳伝票Sub.借方税区分,")
                sb.AppendLine("  M_仕訳伝票Sub.借方税率,")
                sb.AppendLine("  M_科目.処理区分")
                '借方集計対象科目の並び順
                sb.AppendLine("ORDER BY")
                ' Sorting by fixed code keeps all tax-category rows of one account next to each
                ' other, so they update the same T_集計 row one after another.
                sb.AppendLine("  M_仕訳伝票Sub.借方固定コード")

                rs = New ADODB.Recordset
                ' A forward-only, read-only cursor is enough because each group is read once, in
                ' order.
                rs.Open(sb.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                Try
                    If rs.EOF = False Then
                        Do While rs.EOF = False
                            ' A voucher with no detail rows comes through the LEFT JOIN with a
                            ' Null account code. This check skips such groups.
                            If IsNumeric(rs.Fields("借方固定コード").Value) = True Then
                                ' The criterion uses the fixed code as it appears in the group
                                ' row, for example "固定コード = 1234".
                                mstSQL = "固定コード = " & rs.Fields("借方固定コード").Value.ToString
                                ' Find-or-add keeps one T_集計 row per fixed code. rsTotal was
                                ' opened filtered on 事業区分, so this holds within one accounting
                                ' unit.
                                rsTotal = ADOFindFirst(rsTotal, mstSQL)

                                ' A missing row is added with its key fields only. The amount line
                                ' below then treats its Null 借方計 as 0 through NullYen.
                                If True = rsTotal.EOF Then
                                    MaxID = MaxID + 1
                                    rsTotal.AddNew()
                                    rsTotal.Fields("ID").Value = MaxID
                                    rsTotal.Fields("固定コード").Value = rs.Fields("借方固定コード").Value
                                    rsTotal.Fields("科目コード").Value = rs.Fields("借方科目コード").Value
                                    rsTotal.Fields("事業区分").Value = BusinessType
                                End If

                                ' The month's group sum is added to the stored running total. For
                                ' example, a stored 2,000 plus a group sum of 500 leaves 2,500.
                                rsTotal.Fields("借方計").Value = NullYen(rsTotal.Fields("借方計").Value) + rs.Fields("借方金額の合計").Value
                                ' SetTaxField receives 1 here and 2 in the credit pass, so it can
                                ' tell which side's columns to read from rs.
                                Call SetTaxField(1, rsTotal, rs) '税区分の更新
                                ' Update must come before the next ADOFindFirst, which moves
                                ' rsTotal to another row.
                                rsTotal.Update()

                                '合計科目の場合
                                Recnt = 0
                                ' The group amount is also added to every parent total that
                                ' GetTotalCode returns, walking upward until it returns 0.
                                ' Example: a group of 1,000 on an account with two parent levels
                                ' adds 1,000 to three rows.
                                TotalCode = TotalKamoku.GetTotalCode(rs.Fields("借方固定コード").Value, Recnt)
                                ' When the account has no parent, GetTotalCode returns 0 at once
                                ' and the loop body never runs.
                                Do Until TotalCode = 0
                                    ' MaxID advances on every step even when the parent row
                                    ' already exists. IDs stay unique, but they are not
                                    ' consecutive.
                                    MaxID = MaxID + 1
                                    mstSQL = "固定コード = " & TotalCode.ToString
                                    rsTotal = ADOFindFirst(rsTotal, mstSQL)
                                    If True = rsTotal.EOF Then
                                        rsTotal.AddNew()
                                        rsTotal.Fields("ID").Value = MaxID
                                        rsTotal.Fields("固定コード").Value = TotalCode
                                        ' Parent rows added here receive KariKamoku, which is 0,
                                        ' as their 科目コード, since a parent total has no single
                                        ' account code.
                                        rsTotal.Fields("科目コード").Value = KariKamoku
                                        rsTotal.Fields("事業区分").Value = BusinessType
                                    End If
                                    rsTotal.Fields("借方計").Value = NullYen(rsTotal.Fields("借方計").Value) + rs.Fields("借方金額の合計").Value
                                    Call SetTaxField(1, rsTotal, rs) '税区分の更新
                                    rsTotal.Update()
                                    ' Recnt is passed in again on each step. It was set to 0 only
                                    ' before the first call of this chain.
                                    TotalCode = TotalKamoku.GetTotalCode(TotalCode, Recnt)
                                Loop

                                ' TempFlag and TempTotalCode are shared state. They are reset
                                ' right after use so the next group does not walk this chain
                                ' again.
                                If TempFlag = True Then
                                    ' TempFlag and TempTotalCode are not assigned in this method
                                    ' before this check. When the flag is set, a second chain
                                    ' starting at TempTotalCode receives the same group amount.
                                    TotalCode = TempTotalCode
                                    Do Until TotalCode = 0
                                        mstSQL = "固定コード = " & TotalCode.ToString
                                        rsTotal = ADOFindFirst(rsTotal, mstSQL)
                                        If True = rsTotal.EOF Then
                                            ' In this chain MaxID advances only when a row is
                                            ' actually added, unlike the first chain above.
                                            MaxID = MaxID + 1
                                            rsTotal.AddNew()
                                            rsTotal.Fields("ID").Value = MaxID
                                            rsTotal.Fields("固定コード").Value = TotalCode
                                            rsTotal.Fields("科目コード").Value = KariKamoku
                                            rsTotal.Fields("事業区分").Value = BusinessType
                                        End If
                                        ' IIf turns a Null stored debit into 0 before the group
                                        ' sum is added, the same result the NullYen calls give
                                        ' elsewhere.
                                        rsTotal.Fields("借方計").Value = IIf(IsDBNull(rsTotal.Fields("借方計").Value), 0, rsTotal.Fields("借方計").Value) + rs.Fields("借方金額の合計").Value
                                        Call SetTaxField(1, rsTotal, rs) '税区分の更新
                                        rsTotal.Update()
                                        ' Recnt is cleared before each GetTotalCode call in this
                                        ' chain, unlike the first chain, which carries it from
                                        ' step to step.
                                        Recnt = 0
                                        TotalCode = TotalKamoku.GetTotalCode(TotalCode, Recnt)
                                    Loop
                                    TempTotalCode = 0
                                    TempFlag = False
                                End If
                            End If
                            ' MoveNext runs for skipped Null-code groups too, so one bad group
                            ' cannot stop the loop.
                            rs.MoveNext()
                        Loop
                    End If
                Finally
                    rs.Close()
                End Try

                ' Lets the window repaint between the debit and credit passes.
                Application.DoEvents()

                '貸方　空白以外の部分
                sb = New System.Text.StringBuilder
                ' The credit pass mirrors the debit pass with the 貸方 columns. The joins and
                ' filters are the same; only the order of the ON conditions is written
                ' differently.
                sb.AppendLine("SELECT")
                sb.AppendLine("  M_仕訳伝票Sub.貸方固定コード,")
                sb.AppendLine("  M_仕訳伝票Sub.貸方科目コード,")
                sb.AppendLine("  SUM(M_仕訳伝票Sub.貸方金額) AS 貸方金額の合計,")
                sb.AppendLine("  M_仕訳伝票Sub.貸方税区分,")
                sb.AppendLine("  M_仕訳伝票Sub.貸方税率,")
                sb.AppendLine("  M_科目.処理区分 AS 貸方処理区分")
                sb.AppendLine("FROM")
                sb.AppendLine("  (")
                sb.AppendLine("    M_仕訳伝票")
                sb.AppendLine("      LEFT JOIN M_仕訳伝票Sub ON (M_仕訳伝票.詳細コード = M_仕訳伝票Sub.伝票No)")
                sb.AppendLine("        AND (M_仕訳伝票.事業区分 = M_仕訳伝票Sub.事業区分)")
                sb.AppendLine("  )")
                ' As on the debit side, M_科目 is matched on both fixed code and 事業区分.
                sb.AppendLine("      LEFT JOIN M_科目 ON (M_仕訳伝票Sub.貸方固定コード = M_科目.固定コード)")
                sb.AppendLine("        AND (M_仕訳伝票Sub.事業区分 = M_科目.事業区分)")
                sb.AppendLine("WHERE")
                sb.AppendLine("  IsDate(M_仕訳伝票.決裁日付) <> False")
                sb.AppendLine("  AND M_仕訳伝票.保留伝票 = False")
                sb.AppendLine("  AND M_仕訳伝票.本登録 = False")
                ' This date condition must stay identical to the ledger, debit and UPDATE queries
                ' so that all of them select the same vouchers.
                sb.AppendLine("  AND Format$(伝票日付,'yyyy/m') = '" & OperateYear & "/" & OperateMonth & "'")
                sb.AppendLine("  AND M_仕訳伝票.事業区分 = " & BusinessType)
                sb.AppendLine("GROUP BY")
                sb.AppendLine("  M_仕訳伝票Sub.貸方固定コード,")
                sb.AppendLine("  M_仕訳伝票Sub.貸方科目コード,")
                sb.AppendLine("  M_仕訳伝票Sub.貸方税区分,")
                sb.AppendLine("  M_仕訳伝票Sub.貸方税率,")
                sb.AppendLine("  M_科目.処理区分")
                sb.AppendLine("ORDER BY")
                sb.AppendLine("  M_仕訳伝票Sub.貸方固定コード")

                rs = New ADODB.Recordset
                rs.Open(sb.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                Try
                    If rs.EOF = False Then
                        Do While rs.EOF = False
                            ' Groups whose credit fixed code is Null are skipped, just as on the
                            ' debit side.
                            If IsNumeric(rs.Fields("貸方固定コード").Value) = True Then
                                mstSQL = "固定コード = " & rs.Fields("貸方固定コード").Value.ToString
                                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                                If True = rsTotal.EOF Then
                                    MaxID = MaxID + 1
                                    rsTotal.AddNew()
                                    rsTotal.Fields("ID").Value = MaxID
                                    rsTotal.Fields("固定コード").Value = rs.Fields("貸方固定コード").Value
                                    rsTotal.Fields("科目コード").Value = rs.Fields("貸方科目コード").Value
                                    rsTotal.Fields("事業区分").Value = BusinessType
                                End If
                                ' Only 貸方計 changes here, so one T_集計 row can take debit amounts
                                ' from the first pass and credit amounts from this one.
                                rsTotal.Fields("貸方計").Value = NullYen(rsTotal.Fields("貸方計").Value) + rs.Fields("貸方金額の合計").Value
                                ' Passing 2 tells SetTaxField to read the credit group's tax
                                ' fields.
                                Call SetTaxField(2, rsTotal, rs) '税区分の更新
                                rsTotal.Update()

                                '合計科目の場合
                                Recnt = 0
                                ' The parent chain is walked again for the credit sum, so parent
                                ' rows get both sides, each from its own pass.
                                TotalCode = TotalKamoku.GetTotalCode(rs.Fields("貸方固定コード").Value, Recnt)
                                Do Until TotalCode = 0
                                    MaxID = MaxID + 1
                                    mstSQL = "固定コード = " & TotalCode.ToString
                                    rsTotal = ADOFindFirst(rsTotal, mstSQL)
                                    If True = rsTotal.EOF Then
                                        rsTotal.AddNew()
                                        rsTotal.Fields("ID").Value = MaxID
                                        rsTotal.Fields("固定コード").Value = TotalCode
                                        ' New parent rows get 科目コード 0 here as well, since
                                        ' KariKamoku is shared by both passes.
                                        rsTotal.Fields("科目コード").Value = KariKamoku
                                        rsTotal.Fields("事業区分").Value = BusinessType
                                    End If
                                    rsTotal.Fields("貸方計").Value = NullYen(rsTotal.Fields("貸方計").Value) + rs.Fields("貸方金額の合計").Value
                                    Call SetTaxField(2, rsTotal, rs) '税区分の更新
                                    rsTotal.Update()
                                    TotalCode = TotalKamoku.GetTotalCode(TotalCode, Recnt)
                                Loop

                                ' The same shared flag is checked and cleared after each credit
                                ' group.
                                If TempFlag = True Then
                                    TotalCode = TempTotalCode
                                    Do Until TotalCode = 0
                                        mstSQL = "固定コード = " & TotalCode.ToString
                                        rsTotal = ADOFindFirst(rsTotal, mstSQL)
                                        If True = rsTotal.EOF Then
                                            MaxID = MaxID + 1
                                            rsTotal.AddNew()
                                            rsTotal.Fields("ID").Value = MaxID
                                            rsTotal.Fields("固定コード").Value = TotalCode
                                            rsTotal.Fields("科目コード").Value = KariKamoku
                                            rsTotal.Fields("事業区分").Value = BusinessType
                                        End If
                                        ' NullYen is used here where the debit pass used IIf. Both
                                        ' give 0 for a Null stored credit.
                                        rsTotal.Fields("貸方計").Value = NullYen(rsTotal.Fields("貸方計").Value) + rs.Fields("貸方金額の合計").Value
                                        Call SetTaxField(2, rsTotal, rs) '税区分の更新
                                        rsTotal.Update()
                                        Recnt = 0
                                        TotalCode = TotalKamoku.GetTotalCode(TotalCode, Recnt)
                                    Loop
                                    TempTotalCode = 0
                                    TempFlag = False
                                End If
                            End If
                            rs.MoveNext()
                        Loop
                    End If
                Finally
                    ' Closed in Finally so the recordset is released even if a T_集計 update fails.
                    rs.Close()
                End Try

                ' Vouchers are marked as posted only after the ledger copy and both aggregate
                ' queries have run. All of those select rows with 本登録 = False, so setting the flag
                ' earlier would leave this month's ledger and totals empty. This WHERE uses the
                ' same filter, so exactly the rows just summed get flagged.
                sb = New System.Text.StringBuilder
                sb.AppendLine("UPDATE M_仕訳伝票 SET")
                sb.AppendLine("  本登録 = True")
                sb.AppendLine("WHERE")
                ' IsDate alone as the condition selects the same rows as the "<> False" test used
                ' in the SELECT queries.
                sb.AppendLine("  IsDate(M_仕訳伝票.決裁日付)")
                sb.AppendLine("  AND M_仕訳伝票.保留伝票 = False")
                sb.AppendLine("  AND 本登録 = False")
                sb.AppendLine("  AND Format$([伝票日付],'yyyy/m') = '" & OperateYear & "/" & OperateMonth & "'")
                sb.AppendLine("  AND 事業区分 = " & BusinessType.ToString)
                ' Execute runs on the same connection, so the flag change is rolled back together
                ' with the ledger and the totals if a later step fails.
                DB.Execute(sb.ToString)

                ' Lets the window repaint before the derived lines are rebuilt.
                Application.DoEvents()

                ' Clearing every running value here means each derived line starts from 0 when its
                ' source rows are missing.
                KariTotal1 = 0
                KasiTotal1 = 0
                KariTotal2 = 0
                KasiTotal2 = 0
                KariTotal3 = 0
                KasiTotal3 = 0
                SubKari = 0
                SubKasi = 0
                ZenkiKari = 0
                ZenkiKasi = 0
                OSA = 0
                OEA = 0
                FSA = 0
                FEA = 0

                ' From here the derived statement lines are rebuilt from the totals just updated.
                ' Each line is found or added and then overwritten, not added to, so the same
                ' totals always give the same line values.
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_JIGYO_SYUNYU
                ' EOF after ADOFindFirst means this unit has no row for the code, and the pair
                ' keeps its zero values.
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If rsTotal.EOF = False Then
                    ' A Null stored total counts as 0, so a row that only ever had credits still
                    ' gives a debit of 0 here.
                    OSA = If(IsDBNull(rsTotal.Fields("借方計").Value), 0, rsTotal.Fields("借方計").Value)
                    OEA = If(IsDBNull(rsTotal.Fields("貸方計").Value), 0, rsTotal.Fields("貸方計").Value)
                End If
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_JIGYO_SISYUTU
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If rsTotal.EOF = False Then
                    FSA = If(IsDBNull(rsTotal.Fields("借方計").Value), 0, rsTotal.Fields("借方計").Value)
                    FEA = If(IsDBNull(rsTotal.Fields("貸方計").Value), 0, rsTotal.Fields("貸方計").Value)
                End If

                ' MaxID is increased before the find, so it is used only if the difference row
                ' must be added.
                MaxID = MaxID + 1
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_JIGYOU_SAGAKU
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If True = rsTotal.EOF Then
                    rsTotal.AddNew()
                    rsTotal.Fields("ID").Value = MaxID
                    rsTotal.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_JIGYOU_SAGAKU
                    ' Derived lines store a Null 科目コード because they summarise other rows and do
                    ' not stand for one account.
                    rsTotal.Fields("科目コード").Value = System.DBNull.Value
                    rsTotal.Fields("事業区分").Value = BusinessType
                End If
                ' Example: 980001 with debit 100 and 980002 with debit 50 give this line a debit
                ' of 150. A missing source row counts as 0.
                rsTotal.Fields("借方計").Value = OSA + FSA
                rsTotal.Fields("貸方計").Value = OEA + FEA
                ' KariTotal1 and KasiTotal1 keep the line's amounts for the period-end lines built
                ' below.
                KariTotal1 = OSA + FSA
                KasiTotal1 = OEA + FEA
                ' The 内部取引 columns of this line are read as already stored, not recomputed here. A
                ' newly added row reads as 0.
                TempTax1.Tax99 = If(IsDBNull(rsTotal.Fields("内部取引_99").Value), 0, rsTotal.Fields("内部取引_99").Value)
                TempTax1.Tax98 = If(IsDBNull(rsTotal.Fields("内部取引_98").Value), 0, rsTotal.Fields("内部取引_98").Value)
                TempTax1.Tax97 = If(IsDBNull(rsTotal.Fields("内部取引_97").Value), 0, rsTotal.Fields("内部取引_97").Value)
                TempTax1.Tax91 = If(IsDBNull(rsTotal.Fields("内部取引_91").Value), 0, rsTotal.Fields("内部取引_91").Value)
                ' Update saves the overwritten amounts. The 内部取引 columns of this row are only read
                ' here, never written.
                rsTotal.Update()

                ' The four amounts are cleared before each pair of rows is read. Otherwise a
                ' missing row would carry over the previous pair's values.
                OSA = 0 : OEA = 0 : FSA = 0 : FEA = 0
                ' Same pair pattern as above, for the KAMOKU_SISETU codes.
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_SISETU_SYUNYU
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If rsTotal.EOF = False Then
                    OSA = If(IsDBNull(rsTotal.Fields("借方計").Value), 0, rsTotal.Fields("借方計").Value)
                    OEA = If(IsDBNull(rsTotal.Fields("貸方計").Value), 0, rsTotal.Fields("貸方計").Value)
                End If
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_SISETU_SISYUTU
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If rsTotal.EOF = False Then
                    FSA = If(IsDBNull(rsTotal.Fields("借方計").Value), 0, rsTotal.Fields("借方計").Value)
                    FEA = If(IsDBNull(rsTotal.Fields("貸方計").Value), 0, rsTotal.Fields("貸方計").Value)
                End If

                MaxID = MaxID + 1
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_SISETU_SAGAKU
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If True = rsTotal.EOF Then
                    rsTotal.AddNew()
                    rsTotal.Fields("ID").Value = MaxID
                    rsTotal.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_SISETU_SAGAKU
                    rsTotal.Fields("科目コード").Value = System.DBNull.Value
                    rsTotal.Fields("事業区分").Value = BusinessType
                End If
                ' Overwritten, not added to, so running the post twice in a month leaves the same
                ' line value.
                rsTotal.Fields("借方計").Value = OSA + FSA
                rsTotal.Fields("貸方計").Value = OEA + FEA
                KariTotal2 = OSA + FSA
                KasiTotal2 = OEA + FEA
                TempTax2.Tax99 = If(IsDBNull(rsTotal.Fields("内部取引_99").Value), 0, rsTotal.Fields("内部取引_99").Value)
                TempTax2.Tax98 = If(IsDBNull(rsTotal.Fields("内部取引_98").Value), 0, rsTotal.Fields("内部取引_98").Value)
                TempTax2.Tax97 = If(IsDBNull(rsTotal.Fields("内部取引_97").Value), 0, rsTotal.Fields("内部取引_97").Value)
                TempTax2.Tax91 = If(IsDBNull(rsTotal.Fields("内部取引_91").Value), 0, rsTotal.Fields("内部取引_91").Value)
                ' Saves the second difference line before the cursor moves to the next pair.
                rsTotal.Update()

                OSA = 0 : OEA = 0 : FSA = 0 : FEA = 0
                ' Third pair, for the KAMOKU_SONOTA codes, feeding KariTotal3 and TempTax3.
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_SONOTA_SYUNYU
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If rsTotal.EOF = False Then
                    OSA = If(IsDBNull(rsTotal.Fields("借方計").Value), 0, rsTotal.Fields("借方計").Value)
                    OEA = If(IsDBNull(rsTotal.Fields("貸方計").Value), 0, rsTotal.Fields("貸方計").Value)
                End If
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_SONOTA_SISYUTU
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If rsTotal.EOF = False Then
                    FSA = If(IsDBNull(rsTotal.Fields("借方計").Value), 0, rsTotal.Fields("借方計").Value)
                    FEA = If(IsDBNull(rsTotal.Fields("貸方計").Value), 0, rsTotal.Fields("貸方計").Value)
                End If

                MaxID = MaxID + 1
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_SONOTA_SAGAKU
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If True = rsTotal.EOF Then
                    rsTotal.AddNew()
                    rsTotal.Fields("ID").Value = MaxID
                    rsTotal.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_SONOTA_SAGAKU
                    rsTotal.Fields("科目コード").Value = System.DBNull.Value
                    rsTotal.Fields("事業区分").Value = BusinessType
                End If
                rsTotal.Fields("借方計").Value = OSA + FSA
                rsTotal.Fields("貸方計").Value = OEA + FEA
                KariTotal3 = OSA + FSA
                KasiTotal3 = OEA + FEA
                TempTax3.Tax99 = If(IsDBNull(rsTotal.Fields("内部取引_99").Value), 0, rsTotal.Fields("内部取引_99").Value)
                TempTax3.Tax98 = If(IsDBNull(rsTotal.Fields("内部取引_98").Value), 0, rsTotal.Fields("内部取引_98").Value)
                TempTax3.Tax97 = If(IsDBNull(rsTotal.Fields("内部取引_97").Value), 0, rsTotal.Fields("内部取引_97").Value)
                TempTax3.Tax91 = If(IsDBNull(rsTotal.Fields("内部取引_91").Value), 0, rsTotal.Fields("内部取引_91").Value)
                ' After this Update all three difference lines of the first group are in T_集計 and
                ' in the KariTotal and TempTax variables.
                rsTotal.Update()

                ' If the KAMOKU_YOBI row is missing, SubKari, SubKasi and SubTax stay 0 and
                ' nothing is subtracted below.
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_YOBI
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If rsTotal.EOF = False Then
                    SubKari = If(IsDBNull(rsTotal.Fields("借方計").Value), 0, rsTotal.Fields("借方計").Value)
                    SubKasi = If(IsDBNull(rsTotal.Fields("貸方計").Value), 0, rsTotal.Fields("貸方計").Value)
                    SubTax.Tax99 = If(IsDBNull(rsTotal.Fields("内部取引_99").Value), 0, rsTotal.Fields("内部取引_99").Value)
                    SubTax.Tax98 = If(IsDBNull(rsTotal.Fields("内部取引_98").Value), 0, rsTotal.Fields("内部取引_98").Value)
                    SubTax.Tax97 = If(IsDBNull(rsTotal.Fields("内部取引_97").Value), 0, rsTotal.Fields("内部取引_97").Value)
                    SubTax.Tax91 = If(IsDBNull(rsTotal.Fields("内部取引_91").Value), 0, rsTotal.Fields("内部取引_91").Value)
                End If

                MaxID = MaxID + 1
                ' This line combines the three difference lines of the first group. It must follow
                ' them so that their totals are current.
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_SAGAKU
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If True = rsTotal.EOF Then
                    rsTotal.AddNew()
                    rsTotal.Fields("ID").Value = MaxID
                    rsTotal.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_SAGAKU
                    rsTotal.Fields("科目コード").Value = System.DBNull.Value
                    rsTotal.Fields("事業区分").Value = BusinessType
                End If
                ' Example: KariTotal1 300, KariTotal2 200, KariTotal3 100 and SubKari 50 give 550.
                rsTotal.Fields("借方計").Value = KariTotal1 + KariTotal2 + KariTotal3 - SubKari
                rsTotal.Fields("貸方計").Value = KasiTotal1 + KasiTotal2 + KasiTotal3 - SubKasi
                ' Each tax column follows the same rule as the amounts: the three lines' values
                ' minus the KAMOKU_YOBI row's value.
                rsTotal.Fields("内部取引_99").Value = TempTax1.Tax99 + TempTax2.Tax99 + TempTax3.Tax99 - SubTax.Tax99
                rsTotal.Fields("内部取引_98").Value = TempTax1.Tax98 + TempTax2.Tax98 + TempTax3.Tax98 - SubTax.Tax98
                rsTotal.Fields("内部取引_97").Value = TempTax1.Tax97 + TempTax2.Tax97 + TempTax3.Tax97 - SubTax.Tax97
                rsTotal.Fields("内部取引_91").Value = TempTax1.Tax91 + TempTax2.Tax91 + TempTax3.Tax91 - SubTax.Tax91
                ' Reading back the values just assigned gives TouKiTax the same four numbers for
                ' the 当期末残高 line.
                TouKiTax.Tax99 = If(IsDBNull(rsTotal.Fields("内部取引_99").Value), 0, rsTotal.Fields("内部取引_99").Value)
                TouKiTax.Tax98 = If(IsDBNull(rsTotal.Fields("内部取引_98").Value), 0, rsTotal.Fields("内部取引_98").Value)
                TouKiTax.Tax97 = If(IsDBNull(rsTotal.Fields("内部取引_97").Value), 0, rsTotal.Fields("内部取引_97").Value)
                TouKiTax.Tax91 = If(IsDBNull(rsTotal.Fields("内部取引_91").Value), 0, rsTotal.Fields("内部取引_91").Value)
                ' Saved before GetGUSSZ runs, so later reads of this row see the new values.
                rsTotal.Update()

                GappeiKari = 0
                GappeiKasi = 0
                ' Both amounts are cleared first, so if GetGUSSZ leaves them unchanged the 合併 line
                ' below is skipped.
                GetGUSSZ(BusinessType, GappeiKari, GappeiKasi, OperateYear, OperateMonth)
                ' When both amounts are 0 the 990310 row is neither added nor changed, so any
                ' earlier value stays.
                If GappeiKari <> 0 Or GappeiKasi <> 0 Then
                    MaxID = MaxID + 1
                    mstSQL = "固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_GAPPEI
                    rsTotal = ADOFindFirst(rsTotal, mstSQL)
                    If True = rsTotal.EOF Then
                        rsTotal.AddNew()
                        rsTotal.Fields("ID").Value = MaxID
                        rsTotal.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_GAPPEI
                        rsTotal.Fields("科目コード").Value = System.DBNull.Value
                        rsTotal.Fields("事業区分").Value = BusinessType
                    End If
                    ' The 合併 line takes GetGUSSZ's amounts directly. Its tax columns are not
                    ' touched.
                    rsTotal.Fields("借方計").Value = GappeiKari
                    rsTotal.Fields("貸方計").Value = GappeiKasi
                    rsTotal.Update()
                End If

                ' If the 前期末残高 row is missing, ZenkiKari, ZenkiKasi and ZenkiTax stay 0 and the
                ' balance line equals the period difference plus the 合併 amounts.
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_ZENKIMATU_ZANDAKA
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If rsTotal.EOF = False Then
                    ZenkiKari = If(IsDBNull(rsTotal.Fields("借方計").Value), 0, rsTotal.Fields("借方計").Value)
                    ZenkiKasi = If(IsDBNull(rsTotal.Fields("貸方計").Value), 0, rsTotal.Fields("貸方計").Value)
                    ZenkiTax.Tax99 = If(IsDBNull(rsTotal.Fields("内部取引_99").Value), 0, rsTotal.Fields("内部取引_99").Value)
                    ZenkiTax.Tax98 = If(IsDBNull(rsTotal.Fields("内部取引_98").Value), 0, rsTotal.Fields("内部取引_98").Value)
                    ZenkiTax.Tax97 = If(IsDBNull(rsTotal.Fields("内部取引_97").Value), 0, rsTotal.Fields("内部取引_97").Value)
                    ZenkiTax.Tax91 = If(IsDBNull(rsTotal.Fields("内部取引_91").Value), 0, rsTotal.Fields("内部取引_91").Value)
                End If

                MaxID = MaxID + 1
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_ZANDAKA
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If True = rsTotal.EOF Then
                    rsTotal.AddNew()
                    rsTotal.Fields("ID").Value = MaxID
                    rsTotal.Fields("固定コード").Value = ClassKamoku.KAMOKU_SIKIN.KAMOKU_TOUKIMATU_ZANDAKA
                    rsTotal.Fields("科目コード").Value = System.DBNull.Value
                    rsTotal.Fields("事業区分").Value = BusinessType
                End If
                ' This is the 980400 figure plus the GetGUSSZ amounts and the 980401 row. Its tax
                ' columns are the 980400 tax values plus those of 980401.
                rsTotal.Fields("借方計").Value = KariTotal1 + KariTotal2 + KariTotal3 + GappeiKari + ZenkiKari - SubKari
                rsTotal.Fields("貸方計").Value = KasiTotal1 + KasiTotal2 + KasiTotal3 + GappeiKasi + ZenkiKasi - SubKasi
                ' The 合併 amounts have no tax figures here, so only TouKiTax and ZenkiTax make up
                ' the tax columns.
                rsTotal.Fields("内部取引_99").Value = TouKiTax.Tax99 + ZenkiTax.Tax99
                rsTotal.Fields("内部取引_98").Value = TouKiTax.Tax98 + ZenkiTax.Tax98
                rsTotal.Fields("内部取引_97").Value = TouKiTax.Tax97 + ZenkiTax.Tax97
                rsTotal.Fields("内部取引_91").Value = TouKiTax.Tax91 + ZenkiTax.Tax91
                ' Saving this row completes the first group. The variables below are reused for
                ' the second group.
                rsTotal.Update()

                OSA = 0 : OEA = 0 : FSA = 0 : FEA = 0
                ' The second group starts with the KAMOKU_SERVICE pair, using the same four
                ' temporaries.
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_JIGYOU.KAMOKU_SERVICE_SYUEKI
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If rsTotal.EOF = False Then
                    OSA = If(IsDBNull(rsTotal.Fields("借方計").Value), 0, rsTotal.Fields("借方計").Value)
                    OEA = If(IsDBNull(rsTotal.Fields("貸方計").Value), 0, rsTotal.Fields("貸方計").Value)
                End If
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_JIGYOU.KAMOKU_SERVICE_HIYOU
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If rsTotal.EOF = False Then
                    FSA = If(IsDBNull(rsTotal.Fields("借方計").Value), 0, rsTotal.Fields("借方計").Value)
                    FEA = If(IsDBNull(rsTotal.Fields("貸方計").Value), 0, rsTotal.Fields("貸方計").Value)
                End If

                MaxID = MaxID + 1
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_JIGYOU.KAMOKU_SERVICE_KATUDOU_ZOUGEN_SAGAKU
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If True = rsTotal.EOF Then
                    rsTotal.AddNew()
                    rsTotal.Fields("ID").Value = MaxID
                    rsTotal.Fields("固定コード").Value = ClassKamoku.KAMOKU_JIGYOU.KAMOKU_SERVICE_KATUDOU_ZOUGEN_SAGAKU
                    rsTotal.Fields("科目コード").Value = System.DBNull.Value
                    rsTotal.Fields("事業区分").Value = BusinessType
                End If
                ' Overwrites the service difference line with the sum of its pair.
                rsTotal.Fields("借方計").Value = OSA + FSA
                rsTotal.Fields("貸方計").Value = OEA + FEA
                ' KariTotal1 to KariTotal3 and TempTax1 to TempTax3 are reused from here for
                ' 980500, 980600 and 980800. The 980400 and 980402 lines must already be written
                ' before this point.
                KariTotal1 = OSA + FSA
                KasiTotal1 = OEA + FEA
                TempTax1.Tax99 = If(IsDBNull(rsTotal.Fields("内部取引_99").Value), 0, rsTotal.Fields("内部取引_99").Value)
                TempTax1.Tax98 = If(IsDBNull(rsTotal.Fields("内部取引_98").Value), 0, rsTotal.Fields("内部取引_98").Value)
                TempTax1.Tax97 = If(IsDBNull(rsTotal.Fields("内部取引_97").Value), 0, rsTotal.Fields("内部取引_97").Value)
                TempTax1.Tax91 = If(IsDBNull(rsTotal.Fields("内部取引_91").Value), 0, rsTotal.Fields("内部取引_91").Value)
                ' Saves the first difference line of the second group.
                rsTotal.Update()

                OSA = 0 : OEA = 0 : FSA = 0 : FEA = 0
                ' Pair for the KAMOKU_SERVICE_GAI codes, feeding KariTotal2 and TempTax2.
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_JIGYOU.KAMOKU_SERVICE_GAI_SYUKEI
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If rsTotal.EOF = False Then
                    OSA = If(IsDBNull(rsTotal.Fields("借方計").Value), 0, rsTotal.Fields("借方計").Value)
                    OEA = If(IsDBNull(rsTotal.Fields("貸方計").Value), 0, rsTotal.Fields("貸方計").Value)
                End If
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_JIGYOU.KAMOKU_SERVICE_GAI_HIYOU
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If rsTotal.EOF = False Then
                    FSA = If(IsDBNull(rsTotal.Fields("借方計").Value), 0, rsTotal.Fields("借方計").Value)
                    FEA = If(IsDBNull(rsTotal.Fields("貸方計").Value), 0, rsTotal.Fields("貸方計").Value)
                End If

                MaxID = MaxID + 1
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_JIGYOU.KAMOKU_SREVICE_GAI_ZOUGEN_SAGAKU
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If True = rsTotal.EOF Then
                    rsTotal.AddNew()
                    rsTotal.Fields("ID").Value = MaxID
                    rsTotal.Fields("固定コード").Value = ClassKamoku.KAMOKU_JIGYOU.KAMOKU_SREVICE_GAI_ZOUGEN_SAGAKU
                    rsTotal.Fields("科目コード").Value = System.DBNull.Value
                    rsTotal.Fields("事業区分").Value = BusinessType
                End If
                ' Same overwrite rule as the other difference lines.
                rsTotal.Fields("借方計").Value = OSA + FSA
                rsTotal.Fields("貸方計").Value = OEA + FEA
                KariTotal2 = OSA + FSA
                KasiTotal2 = OEA + FEA
                TempTax2.Tax99 = If(IsDBNull(rsTotal.Fields("内部取引_99").Value), 0, rsTotal.Fields("内部取引_99").Value)
                TempTax2.Tax98 = If(IsDBNull(rsTotal.Fields("内部取引_98").Value), 0, rsTotal.Fields("内部取引_98").Value)
                TempTax2.Tax97 = If(IsDBNull(rsTotal.Fields("内部取引_97").Value), 0, rsTotal.Fields("内部取引_97").Value)
                TempTax2.Tax91 = If(IsDBNull(rsTotal.Fields("内部取引_91").Value), 0, rsTotal.Fields("内部取引_91").Value)
                rsTotal.Update()

                OSA = 0 : OEA = 0 : FSA = 0 : FEA = 0
                ' Pair for the KAMOKU_TOKUBETU codes, feeding KariTotal3 and TempTax3.
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_JIGYOU.KAMOKU_TOKUBETU_SYUKEI
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If rsTotal.EOF = False Then
                    OSA = If(IsDBNull(rsTotal.Fields("借方計").Value), 0, rsTotal.Fields("借方計").Value)
                    OEA = If(IsDBNull(rsTotal.Fields("貸方計").Value), 0, rsTotal.Fields("貸方計").Value)
                End If
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_JIGYOU.KAMOKU_TOKUBETU_HIYOU
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If rsTotal.EOF = False Then
                    FSA = If(IsDBNull(rsTotal.Fields("借方計").Value), 0, rsTotal.Fields("借方計").Value)
                    FEA = If(IsDBNull(rsTotal.Fields("貸方計").Value), 0, rsTotal.Fields("貸方計").Value)
                End If

                MaxID = MaxID + 1
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_JIGYOU.KAMOKU_TOKUBETU_SAGAKU
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If True = rsTotal.EOF Then
                    rsTotal.AddNew()
                    rsTotal.Fields("ID").Value = MaxID
                    rsTotal.Fields("固定コード").Value = ClassKamoku.KAMOKU_JIGYOU.KAMOKU_TOKUBETU_SAGAKU
                    rsTotal.Fields("科目コード").Value = System.DBNull.Value
                    rsTotal.Fields("事業区分").Value = BusinessType
                End If
                rsTotal.Fields("借方計").Value = OSA + FSA
                rsTotal.Fields("貸方計").Value = OEA + FEA
                KariTotal3 = OSA + FSA
                KasiTotal3 = OEA + FEA
                TempTax3.Tax99 = If(IsDBNull(rsTotal.Fields("内部取引_99").Value), 0, rsTotal.Fields("内部取引_99").Value)
                TempTax3.Tax98 = If(IsDBNull(rsTotal.Fields("内部取引_98").Value), 0, rsTotal.Fields("内部取引_98").Value)
                TempTax3.Tax97 = If(IsDBNull(rsTotal.Fields("内部取引_97").Value), 0, rsTotal.Fields("内部取引_97").Value)
                TempTax3.Tax91 = If(IsDBNull(rsTotal.Fields("内部取引_91").Value), 0, rsTotal.Fields("内部取引_91").Value)
                ' After this Update all three difference lines of the second group are saved.
                rsTotal.Update()

                ' The KAMOKU_KAIJYO_ZOUGEN_SAGAKU line comes next, built only from values already
                ' held in variables.
                MaxID = MaxID + 1
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_JIGYOU.KAMOKU_KAIJYO_ZOUGEN_SAGAKU
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If True = rsTotal.EOF Then
                    rsTotal.AddNew()
                    rsTotal.Fields("ID").Value = MaxID
                    rsTotal.Fields("固定コード").Value = ClassKamoku.KAMOKU_JIGYOU.KAMOKU_KAIJYO_ZOUGEN_SAGAKU
                    rsTotal.Fields("科目コード").Value = System.DBNull.Value
                    rsTotal.Fields("事業区分").Value = BusinessType
                End If
                ' 980700 takes the first two of these three lines; 980900 below takes all three.
                rsTotal.Fields("借方計").Value = KariTotal1 + KariTotal2
                rsTotal.Fields("貸方計").Value = KasiTotal1 + KasiTotal2
                ' The tax columns follow the same two-line rule as the amounts.
                rsTotal.Fields("内部取引_99").Value = TempTax1.Tax99 + TempTax2.Tax99
                rsTotal.Fields("内部取引_98").Value = TempTax1.Tax98 + TempTax2.Tax98
                rsTotal.Fields("内部取引_97").Value = TempTax1.Tax97 + TempTax2.Tax97
                rsTotal.Fields("内部取引_91").Value = TempTax1.Tax91 + TempTax2.Tax91
                rsTotal.Update()

                ' The KAMOKU_TOUKI_SAGAKU line holds all three lines of the second group.
                MaxID = MaxID + 1
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_JIGYOU.KAMOKU_TOUKI_SAGAKU
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If True = rsTotal.EOF Then
                    rsTotal.AddNew()
                    rsTotal.Fields("ID").Value = MaxID
                    rsTotal.Fields("固定コード").Value = ClassKamoku.KAMOKU_JIGYOU.KAMOKU_TOUKI_SAGAKU
                    rsTotal.Fields("科目コード").Value = System.DBNull.Value
                    rsTotal.Fields("事業区分").Value = BusinessType
                End If
                rsTotal.Fields("借方計").Value = KariTotal1 + KariTotal2 + KariTotal3
                rsTotal.Fields("貸方計").Value = KasiTotal1 + KasiTotal2 + KasiTotal3
                rsTotal.Fields("内部取引_99").Value = TempTax1.Tax99 + TempTax2.Tax99 + TempTax3.Tax99
                rsTotal.Fields("内部取引_98").Value = TempTax1.Tax98 + TempTax2.Tax98 + TempTax3.Tax98
                rsTotal.Fields("内部取引_97").Value = TempTax1.Tax97 + TempTax2.Tax97 + TempTax3.Tax97
                rsTotal.Fields("内部取引_91").Value = TempTax1.Tax91 + TempTax2.Tax91 + TempTax3.Tax91
                ' The Update comes before the read-back, so SagakuTax and the row hold the same
                ' values.
                rsTotal.Update()
                SagakuTax.Tax99 = If(IsDBNull(rsTotal.Fields("内部取引_99").Value), 0, rsTotal.Fields("内部取引_99").Value)
                SagakuTax.Tax98 = If(IsDBNull(rsTotal.Fields("内部取引_98").Value), 0, rsTotal.Fields("内部取引_98").Value)
                SagakuTax.Tax97 = If(IsDBNull(rsTotal.Fields("内部取引_97").Value), 0, rsTotal.Fields("内部取引_97").Value)
                SagakuTax.Tax91 = If(IsDBNull(rsTotal.Fields("内部取引_91").Value), 0, rsTotal.Fields("内部取引_91").Value)

                ' OSA and OEA are reused as the carried-forward amounts, so they are cleared
                ' together with KurikosiTax first.
                OSA = 0
                OEA = 0
                KurikosiTax.Tax99 = 0
                KurikosiTax.Tax98 = 0
                KurikosiTax.Tax97 = 0
                KurikosiTax.Tax91 = 0
                ' The row is looked up by a literal fixed code. If it is missing, OSA, OEA and
                ' KurikosiTax stay 0.
                mstSQL = "固定コード = " & 980901
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If rsTotal.EOF = False Then
                    OSA = If(IsDBNull(rsTotal.Fields("借方計").Value), 0, rsTotal.Fields("借方計").Value)
                    OEA = If(IsDBNull(rsTotal.Fields("貸方計").Value), 0, rsTotal.Fields("貸方計").Value)
                    KurikosiTax.Tax99 = If(IsDBNull(rsTotal.Fields("内部取引_99").Value), 0, rsTotal.Fields("内部取引_99").Value)
                    KurikosiTax.Tax98 = If(IsDBNull(rsTotal.Fields("内部取引_98").Value), 0, rsTotal.Fields("内部取引_98").Value)
                    KurikosiTax.Tax97 = If(IsDBNull(rsTotal.Fields("内部取引_97").Value), 0, rsTotal.Fields("内部取引_97").Value)
                    KurikosiTax.Tax91 = If(IsDBNull(rsTotal.Fields("内部取引_91").Value), 0, rsTotal.Fields("内部取引_91").Value)
                End If

                MaxID = MaxID + 1
                ' TouKimatuTax is cleared first, although every field is assigned again below.
                TouKimatuTax.Tax99 = 0
                TouKimatuTax.Tax98 = 0
                TouKimatuTax.Tax97 = 0
                TouKimatuTax.Tax91 = 0
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_JIGYOU.KAMOKU_TOUKIMATU_SAGAKU
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If True = rsTotal.EOF Then
                    rsTotal.AddNew()
                    rsTotal.Fields("ID").Value = MaxID
                    rsTotal.Fields("固定コード").Value = ClassKamoku.KAMOKU_JIGYOU.KAMOKU_TOUKIMATU_SAGAKU
                    rsTotal.Fields("科目コード").Value = System.DBNull.Value
                    rsTotal.Fields("事業区分").Value = BusinessType
                End If
                ' Example: 980900 with debit 500 plus 980901 with debit 120 gives 620.
                rsTotal.Fields("借方計").Value = KariTotal1 + KariTotal2 + KariTotal3 + OSA
                rsTotal.Fields("貸方計").Value = KasiTotal1 + KasiTotal2 + KasiTotal3 + OEA
                ' The tax columns are the 980900 tax values plus those of the carried-forward row,
                ' matching the rule for the amounts.
                rsTotal.Fields("内部取引_99").Value = SagakuTax.Tax99 + KurikosiTax.Tax99
                rsTotal.Fields("内部取引_98").Value = SagakuTax.Tax98 + KurikosiTax.Tax98
                rsTotal.Fields("内部取引_97").Value = SagakuTax.Tax97 + KurikosiTax.Tax97
                rsTotal.Fields("内部取引_91").Value = SagakuTax.Tax91 + KurikosiTax.Tax91
                TouKimatuKari = KariTotal1 + KariTotal2 + KariTotal3 + OSA
                TouKimatuKasi = KasiTotal1 + KasiTotal2 + KasiTotal3 + OEA
                TouKimatuTax.Tax99 = SagakuTax.Tax99 + KurikosiTax.Tax99
                TouKimatuTax.Tax98 = SagakuTax.Tax98 + KurikosiTax.Tax98
                TouKimatuTax.Tax97 = SagakuTax.Tax97 + KurikosiTax.Tax97
                TouKimatuTax.Tax91 = SagakuTax.Tax91 + KurikosiTax.Tax91
                ' Saves the period-end difference line of the second group.
                rsTotal.Update()

                ' Kari85, Kasi85 and Tax85 start at 0 so that a missing KAMOKU_KIHONKIN_TORIKUZUSI
                ' row reads as zeros.
                Kari85 = 0
                Kasi85 = 0
                Tax85.Tax99 = 0
                Tax85.Tax98 = 0
                Tax85.Tax97 = 0
                Tax85.Tax91 = 0
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_JIGYOU.KAMOKU_KIHONKIN_TORIKUZUSI
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If rsTotal.EOF = False Then
                    Kari85 = If(IsDBNull(rsTotal.Fields("借方計").Value), 0, rsTotal.Fields("借方計").Value)
                    Kasi85 = If(IsDBNull(rsTotal.Fields("貸方計").Value), 0, rsTotal.Fields("貸方計").Value)
                    Tax85.Tax99 = If(IsDBNull(rsTotal.Fields("内部取引_99").Value), 0, rsTotal.Fields("内部取引_99").Value)
                    Tax85.Tax98 = If(IsDBNull(rsTotal.Fields("内部取引_98").Value), 0, rsTotal.Fields("内部取引_98").Value)
                    Tax85.Tax97 = If(IsDBNull(rsTotal.Fields("内部取引_97").Value), 0, rsTotal.Fields("内部取引_97").Value)
                    Tax85.Tax91 = If(IsDBNull(rsTotal.Fields("内部取引_91").Value), 0, rsTotal.Fields("内部取引_91").Value)
                End If

                ' Same zero-then-read pattern for the KAMOKU_KIHONKIN_KUMIIRE row.
                Kari86 = 0
                Kasi86 = 0
                Tax86.Tax99 = 0
                Tax86.Tax98 = 0
                Tax86.Tax97 = 0
                Tax86.Tax91 = 0
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_JIGYOU.KAMOKU_KIHONKIN_KUMIIRE
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If rsTotal.EOF = False Then
                    Kari86 = If(IsDBNull(rsTotal.Fields("借方計").Value), 0, rsTotal.Fields("借方計").Value)
                    Kasi86 = If(IsDBNull(rsTotal.Fields("貸方計").Value), 0, rsTotal.Fields("貸方計").Value)
                    Tax86.Tax99 = If(IsDBNull(rsTotal.Fields("内部取引_99").Value), 0, rsTotal.Fields("内部取引_99").Value)
                    Tax86.Tax98 = If(IsDBNull(rsTotal.Fields("内部取引_98").Value), 0, rsTotal.Fields("内部取引_98").Value)
                    Tax86.Tax97 = If(IsDBNull(rsTotal.Fields("内部取引_97").Value), 0, rsTotal.Fields("内部取引_97").Value)
                    Tax86.Tax91 = If(IsDBNull(rsTotal.Fields("内部取引_91").Value), 0, rsTotal.Fields("内部取引_91").Value)
                End If

                Kari87 = 0
                Kasi87 = 0
                Tax85.Tax99 = 0
                Tax85.Tax98 = 0
                Tax85.Tax97 = 0
                Tax85.Tax91 = 0
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_JIGYOU.KAMOKU_SONOTA_TUMITATE_TORIKUZUSI
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If rsTotal.EOF = False Then
                    Kari87 = If(IsDBNull(rsTotal.Fields("借方計").Value), 0, rsTotal.Fields("借方計").Value)
                    Kasi87 = If(IsDBNull(rsTotal.Fields("貸方計").Value), 0, rsTotal.Fields("貸方計").Value)
                    Tax85.Tax99 = If(IsDBNull(rsTotal.Fields("内部取引_99").Value), 0, rsTotal.Fields("内部取引_99").Value)
                    Tax85.Tax98 = If(IsDBNull(rsTotal.Fields("内部取引_98").Value), 0, rsTotal.Fields("内部取引_98").Value)
                    Tax85.Tax97 = If(IsDBNull(rsTotal.Fields("内部取引_97").Value), 0, rsTotal.Fields("内部取引_97").Value)
                    Tax85.Tax91 = If(IsDBNull(rsTotal.Fields("内部取引_91").Value), 0, rsTotal.Fields("内部取引_91").Value)
                End If

                ' Same pattern for the KAMOKU_SONOTA_TUMITATE_TUMITATE row.
                Kari88 = 0
                Kasi88 = 0
                Tax88.Tax99 = 0
                Tax88.Tax98 = 0
                Tax88.Tax97 = 0
                Tax88.Tax91 = 0
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_JIGYOU.KAMOKU_SONOTA_TUMITATE_TUMITATE
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If rsTotal.EOF = False Then
                    Kari88 = If(IsDBNull(rsTotal.Fields("借方計").Value), 0, rsTotal.Fields("借方計").Value)
                    Kasi88 = If(IsDBNull(rsTotal.Fields("貸方計").Value), 0, rsTotal.Fields("貸方計").Value)
                    Tax88.Tax99 = If(IsDBNull(rsTotal.Fields("内部取引_99").Value), 0, rsTotal.Fields("内部取引_99").Value)
                    Tax88.Tax98 = If(IsDBNull(rsTotal.Fields("内部取引_98").Value), 0, rsTotal.Fields("内部取引_98").Value)
                    Tax88.Tax97 = If(IsDBNull(rsTotal.Fields("内部取引_97").Value), 0, rsTotal.Fields("内部取引_97").Value)
                    Tax88.Tax91 = If(IsDBNull(rsTotal.Fields("内部取引_91").Value), 0, rsTotal.Fields("内部取引_91").Value)
                End If

                Tax9903.Tax99 = 0
                Tax9903.Tax98 = 0
                Tax9903.Tax97 = 0
                Tax9903.Tax91 = 0
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_JIGYOU.KAMOKU_GAPPEI_UKEIRE
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If rsTotal.EOF = False Then
                    Kari9903 = Kari9903 + If(IsDBNull(rsTotal.Fields("借方計").Value), 0, rsTotal.Fields("借方計").Value)
                    Kasi9903 = Kasi9903 + If(IsDBNull(rsTotal.Fields("貸方計").Value), 0, rsTotal.Fields("貸方計").Value)
                    Tax9903.Tax99 = Tax9903.Tax99 + If(IsDBNull(rsTotal.Fields("内部取引_99").Value), 0, rsTotal.Fields("内部取引_99").Value)
                    Tax9903.Tax98 = Tax9903.Tax98 + If(IsDBNull(rsTotal.Fields("内部取引_98").Value), 0, rsTotal.Fields("内部取引_98").Value)
                    Tax9903.Tax97 = Tax9903.Tax97 + If(IsDBNull(rsTotal.Fields("内部取引_97").Value), 0, rsTotal.Fields("内部取引_97").Value)
                    Tax9903.Tax91 = Tax9903.Tax91 + If(IsDBNull(rsTotal.Fields("内部取引_91").Value), 0, rsTotal.Fields("内部取引_91").Value)
                End If

                MaxID = MaxID + 1
                ' The JIKI_KURIKOSI_SAGAKU row's values start at 0, so a missing source row gives
                ' a zero 次期繰越 line.
                JikiKari = 0
                JikiKasi = 0
                JikiTax.Tax99 = 0
                JikiTax.Tax98 = 0
                JikiTax.Tax97 = 0
                JikiTax.Tax91 = 0
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_JIGYOU.KAMOKU_JIKI_KURIKOSI_SAGAKU
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If rsTotal.EOF = False Then
                    JikiKari = If(IsDBNull(rsTotal.Fields("借方計").Value), 0, rsTotal.Fields("借方計").Value)
                    JikiKasi = If(IsDBNull(rsTotal.Fields("貸方計").Value), 0, rsTotal.Fields("貸方計").Value)
                    JikiTax.Tax99 = If(IsDBNull(rsTotal.Fields("内部取引_99").Value), 0, rsTotal.Fields("内部取引_99").Value)
                    JikiTax.Tax98 = If(IsDBNull(rsTotal.Fields("内部取引_98").Value), 0, rsTotal.Fields("内部取引_98").Value)
                    JikiTax.Tax97 = If(IsDBNull(rsTotal.Fields("内部取引_97").Value), 0, rsTotal.Fields("内部取引_97").Value)
                    JikiTax.Tax91 = If(IsDBNull(rsTotal.Fields("内部取引_91").Value), 0, rsTotal.Fields("内部取引_91").Value)
                End If

                ' The 990000 line is a copy of the 981000 row. When 981000 is missing, it is set
                ' to zeros.
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_JIKI_KURIKOSI
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If True = rsTotal.EOF Then
                    rsTotal.AddNew()
                    rsTotal.Fields("ID").Value = MaxID
                    rsTotal.Fields("固定コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_JIKI_KURIKOSI
                    rsTotal.Fields("科目コード").Value = System.DBNull.Value
                    rsTotal.Fields("事業区分").Value = BusinessType
                End If
                ' All six columns are overwritten, so a value left from an earlier run cannot
                ' remain on this line.
                rsTotal.Fields("借方計").Value = JikiKari
                rsTotal.Fields("貸方計").Value = JikiKasi
                rsTotal.Fields("内部取引_99").Value = JikiTax.Tax99
                rsTotal.Fields("内部取引_98").Value = JikiTax.Tax98
                rsTotal.Fields("内部取引_97").Value = JikiTax.Tax97
                rsTotal.Fields("内部取引_91").Value = JikiTax.Tax91
                rsTotal.Update()

                MaxID = MaxID + 1
                ' UtiKari, UtiKasi and UtiTax start at 0 and take the 当期差額 values read next.
                UtiKari = 0
                UtiKasi = 0
                UtiTax.Tax99 = 0
                UtiTax.Tax98 = 0
                UtiTax.Tax97 = 0
                UtiTax.Tax91 = 0
                ' This reads back the 980900 row written above, so it must stay after that update.
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_JIGYOU.KAMOKU_TOUKI_SAGAKU
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If rsTotal.EOF = False Then
                    UtiKari = If(IsDBNull(rsTotal.Fields("借方計").Value), 0, rsTotal.Fields("借方計").Value)
                    UtiKasi = If(IsDBNull(rsTotal.Fields("貸方計").Value), 0, rsTotal.Fields("貸方計").Value)
                    UtiTax.Tax99 = If(IsDBNull(rsTotal.Fields("内部取引_99").Value), 0, rsTotal.Fields("内部取引_99").Value)
                    UtiTax.Tax98 = If(IsDBNull(rsTotal.Fields("内部取引_98").Value), 0, rsTotal.Fields("内部取引_98").Value)
                    UtiTax.Tax97 = If(IsDBNull(rsTotal.Fields("内部取引_97").Value), 0, rsTotal.Fields("内部取引_97").Value)
                    UtiTax.Tax91 = If(IsDBNull(rsTotal.Fields("内部取引_91").Value), 0, rsTotal.Fields("内部取引_91").Value)
                End If

                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_UTI_TOUKI_KURIKOSI
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If True = rsTotal.EOF Then
                    rsTotal.AddNew()
                    rsTotal.Fields("ID").Value = MaxID
                    rsTotal.Fields("固定コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_UTI_TOUKI_KURIKOSI
                    rsTotal.Fields("科目コード").Value = System.DBNull.Value
                    rsTotal.Fields("事業区分").Value = BusinessType
                End If
                ' The UTI_TOUKI_KURIKOSI line becomes a copy of the KAMOKU_TOUKI_SAGAKU row.
                rsTotal.Fields("借方計").Value = UtiKari
                rsTotal.Fields("貸方計").Value = UtiKasi
                rsTotal.Fields("内部取引_99").Value = UtiTax.Tax99
                rsTotal.Fields("内部取引_98").Value = UtiTax.Tax98
                rsTotal.Fields("内部取引_97").Value = UtiTax.Tax97
                rsTotal.Fields("内部取引_91").Value = UtiTax.Tax91
                rsTotal.Update()

                ' The FUSAI_GOUKEI row is read here and added to the 990100 sum in the
                ' KAMOKU_FUSAI_JUNSISAN_GOKEI line below.
                Kari11 = 0
                Kasi11 = 0
                Tax11.Tax99 = 0
                Tax11.Tax98 = 0
                Tax11.Tax97 = 0
                Tax11.Tax91 = 0
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_GOUKEI
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If rsTotal.EOF = False Then
                    Kari11 = If(IsDBNull(rsTotal.Fields("借方計").Value), 0, rsTotal.Fields("借方計").Value)
                    Kasi11 = If(IsDBNull(rsTotal.Fields("貸方計").Value), 0, rsTotal.Fields("貸方計").Value)
                    Tax11.Tax99 = If(IsDBNull(rsTotal.Fields("内部取引_99").Value), 0, rsTotal.Fields("内部取引_99").Value)
                    Tax11.Tax98 = If(IsDBNull(rsTotal.Fields("内部取引_98").Value), 0, rsTotal.Fields("内部取引_98").Value)
                    Tax11.Tax97 = If(IsDBNull(rsTotal.Fields("内部取引_97").Value), 0, rsTotal.Fields("内部取引_97").Value)
                    Tax11.Tax91 = If(IsDBNull(rsTotal.Fields("内部取引_91").Value), 0, rsTotal.Fields("内部取引_91").Value)
                End If

                JunKari = 0
                JunKasi = 0
                JunTax.Tax99 = 0
                JunTax.Tax98 = 0
                JunTax.Tax97 = 0
                JunTax.Tax91 = 0
                ' Recnt is 0 here, and a newly added JUNSISAN_GOKEI row stores it as its 科目コード.
                Recnt = 0
                CodeArray = New System.Collections.ArrayList
                ' The 990100 line is the sum of every code that GetKoteiCodeTotal lists for
                ' 990100. Codes with no T_集計 row add nothing.
                CodeArray = TotalKamoku.GetKoteiCodeTotal(990100)
                ' An empty list skips the loop, and the line below is written with zeros.
                For Counter = 0 To CodeArray.Count - 1
                    mstSQL = "固定コード = " & CodeArray(Counter).ToString
                    rsTotal = ADOFindFirst(rsTotal, mstSQL)
                    If rsTotal.EOF = False Then
                        ' Each listed code adds its row's amounts. For example, codes with debits
                        ' 120 and 80 give JunKari 200.
                        JunKari = JunKari + If(IsDBNull(rsTotal.Fields("借方計").Value), 0, rsTotal.Fields("借方計").Value)
                        JunKasi = JunKasi + If(IsDBNull(rsTotal.Fields("貸方計").Value), 0, rsTotal.Fields("貸方計").Value)
                        JunTax.Tax99 = JunTax.Tax99 + If(IsDBNull(rsTotal.Fields("内部取引_99").Value), 0, rsTotal.Fields("内部取引_99").Value)
                        JunTax.Tax98 = JunTax.Tax98 + If(IsDBNull(rsTotal.Fields("内部取引_98").Value), 0, rsTotal.Fields("内部取引_98").Value)
                        JunTax.Tax97 = JunTax.Tax97 + If(IsDBNull(rsTotal.Fields("内部取引_97").Value), 0, rsTotal.Fields("内部取引_97").Value)
                        JunTax.Tax91 = JunTax.Tax91 + If(IsDBNull(rsTotal.Fields("内部取引_91").Value), 0, rsTotal.Fields("内部取引_91").Value)
                    End If
                Next

                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_JUNSISAN_GOKEI
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If True = rsTotal.EOF Then
                    ' MaxID advances only when this row is added. The next block advances it
                    ' before its own find.
                    MaxID = MaxID + 1
                    rsTotal.AddNew()
                    rsTotal.Fields("ID").Value = MaxID
                    rsTotal.Fields("固定コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_JUNSISAN_GOKEI
                    rsTotal.Fields("科目コード").Value = Recnt
                    rsTotal.Fields("事業区分").Value = BusinessType
                End If
                ' Every column of the 990100 line is overwritten with the sum just built.
                rsTotal.Fields("借方計").Value = JunKari
                rsTotal.Fields("貸方計").Value = JunKasi
                rsTotal.Fields("内部取引_99").Value = JunTax.Tax99
                rsTotal.Fields("内部取引_98").Value = JunTax.Tax98
                rsTotal.Fields("内部取引_97").Value = JunTax.Tax97
                rsTotal.Fields("内部取引_91").Value = JunTax.Tax91
                rsTotal.Update()

                MaxID = MaxID + 1
                mstSQL = "固定コード = " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_JUNSISAN_GOKEI
                rsTotal = ADOFindFirst(rsTotal, mstSQL)
                If True = rsTotal.EOF Then
                    rsTotal.AddNew()
                    rsTotal.Fields("ID").Value = MaxID
                    rsTotal.Fields("固定コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_JUNSISAN_GOKEI
                    rsTotal.Fields("科目コード").Value = System.DBNull.Value
                    rsTotal.Fields("事業区分").Value = BusinessType
                End If
                ' Example: 110000 with debit 800 and the 990100 sum with debit 200 give 1,000.
                rsTotal.Fields("借方計").Value = Kari11 + JunKari
                rsTotal.Fields("貸方計").Value = Kasi11 + JunKasi
                rsTotal.Fields("内部取引_99").Value = Tax11.Tax99 + JunTax.Tax99
                rsTotal.Fields("内部取引_98").Value = Tax11.Tax98 + JunTax.Tax98
                rsTotal.Fields("内部取引_97").Value = Tax11.Tax97 + JunTax.Tax97
                rsTotal.Fields("内部取引_91").Value = Tax11.Tax91 + JunTax.Tax91
                rsTotal.Update()

                ' Marks the derived lines as done, whatever the count of vouchers was.
                ProgressBar1.Value = ProgressBar1.Maximum
                ' Repaints the full bar before the settlement pass starts.
                Application.DoEvents()

                '***************************************************************************
                '振込済みの更新
                '***************************************************************************
                sb = New System.Text.StringBuilder
                ' Settlement pass. Each unsettled ledger entry whose debit account rolls up to
                ' KeyCode is checked against that account's balance.
                sb.AppendLine("SELECT")
                sb.AppendLine("  *")
                sb.AppendLine("FROM")
                sb.AppendLine("  M_元帳")
                ' Because the WHERE clause tests M_科目.集計先コード, ledger rows with no matching account
                ' drop out, and this LEFT JOIN selects like an inner join.
                sb.AppendLine("    LEFT JOIN M_科目 ON (M_元帳.事業区分 = M_科目.事業区分) AND (M_元帳.借方科目 = M_科目.固定コード)")
                sb.AppendLine("WHERE")
                ' Only entries whose debit account has KeyCode as its 集計先コード are candidates.
                sb.AppendLine("  M_科目.集計先コード = " & KeyCode.ToString)
                sb.AppendLine("  AND M_元帳.振込済み = False")
                sb.AppendLine("  AND M_元帳.事業区分 = " & BusinessType.ToString)
                sb.AppendLine("ORDER BY")
                ' Sorting by debit account keeps one account's entries together, so its balance
                ' check and marking happen on the first of them.
                sb.AppendLine("  M_元帳.借方科目")
                rs = New ADODB.Recordset
                ' rs is only read. The marking runs through separate keyset recordsets, so rs
                ' needs no update locks.
                rs.Open(sb.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
                Try
                    If rs.EOF = False Then
                        Do While rs.EOF = False
                            ' With Option Strict Off this compares the field value to the Integer
                            ' code by late binding.
                            If rs.Fields("借方科目").Value <> OtherCode Then
                                ' For accounts other than OtherCode, a balance of 0 or less marks
                                ' every unsettled entry of that account as settled, on either
                                ' side. An account can appear many times in rs. After the first
                                ' marking, later queries for it find no unsettled rows.
                                If PubGetZandaka(rs.Fields("固定コード").Value, BusinessType) <= 0 Then
                                    ' Updating 振込済み on ledger rows that rs is reading is why the
                                    ' read uses its own forward-only recordset.
                                    sb = New System.Text.StringBuilder
                                    sb.AppendLine("SELECT")
                                    sb.AppendLine("  M_元帳.事業区分,")
                                    sb.AppendLine("  *")
                                    sb.AppendLine("FROM")
                                    sb.AppendLine("  M_元帳")
                                    sb.AppendLine("WHERE")
                                    sb.AppendLine("  (")
                                    sb.AppendLine("    M_元帳.事業区分 = " & BusinessType.ToString)
                                    ' 固定コード comes from the joined M_科目 row and equals 借方科目 by the
                                    ' join condition. An account with code 5000 marks rows with
                                    ' 5000 on either side.
                                    sb.AppendLine("    AND M_元帳.貸方科目 = " & rs.Fields("固定コード").Value.ToString)
                                    sb.AppendLine("    AND M_元帳.振込済み = False")
                                    sb.AppendLine("  ) OR (")
                                    sb.AppendLine("    M_元帳.事業区分 = " & BusinessType.ToString)
                                    sb.AppendLine("    AND M_元帳.振込済み = False")
                                    sb.AppendLine("    AND M_元帳.借方科目 = " & rs.Fields("固定コード").Value.ToString)
                                    sb.AppendLine("  )")
                                    rsDetail = New ADODB.Recordset
                                    ' A keyset cursor with pessimistic locking lets each matching
                                    ' row be updated in place inside the open transaction.
                                    rsDetail.Open(sb.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
                                    Try
                                        Do While rsDetail.EOF = False
                                            ' Each row is flagged and saved one by one. Rows
                                            ' already flagged were excluded by the query.
                                            rsDetail.Fields("振込済み").Value = True
                                            rsDetail.Update()
                                            rsDetail.MoveNext()
                                        Loop
                                    Finally
                                        ' Closed in Finally so a failed update still releases the
                                        ' recordset before the error rolls back.
                                        rsDetail.Close()
                                    End Try
                                End If
                            Else
                                ' OtherCode is settled only when its balance is exactly 0.
                                If PubGetZandaka(OtherCode, BusinessType) = 0 Then
                                    ' Same two-sided marking as above, but keyed on OtherCode
                                    ' itself.
                                    sb = New System.Text.StringBuilder
                                    sb.AppendLine("SELECT")
                                    sb.AppendLine("  M_元帳.事業区分,")
                                    sb.AppendLine("  *")
                                    sb.AppendLine("FROM")
                                    sb.AppendLine("  M_元帳")
                                    sb.AppendLine("WHERE")
                                    sb.AppendLine("  (")
                                    sb.AppendLine("    M_元帳.事業区分 = " & BusinessType)
                                    sb.AppendLine("    AND M_元帳.貸方科目 = " & OtherCode)
                                    sb.AppendLine("    AND M_元帳.振込済み = False")
                                    sb.AppendLine("  ) OR (")
                                    sb.AppendLine("    M_元帳.事業区分 = " & BusinessType)
                                    sb.AppendLine("    AND M_元帳.振込済み = False")
                                    sb.AppendLine("    AND M_元帳.借方科目 = " & OtherCode)
                                    sb.AppendLine("  )")
                                    rsDetail2 = New ADODB.Recordset
                                    rsDetail2.Open(sb.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
                                    Try
                                        ' The EOF check is redundant with the loop condition. An
                                        ' empty result does nothing.
                                        If rsDetail2.EOF = False Then
                                            Do While rsDetail2.EOF = False
                                                rsDetail2.Fields("振込済み").Value = True
                                                rsDetail2.Update()
                                                rsDetail2.MoveNext()
                                            Loop
                                        End If
                                    Finally
                                        rsDetail2.Close()
                                    End Try
                                End If
                            End If
                            rs.MoveNext()
                            ' DoEvents runs after each candidate entry, so the window stays
                            ' responsive during a long settlement pass.
                            Application.DoEvents()
                        Loop
                    End If
                Finally
                    rs.Close()
                End Try

                'トランザクション
                DB.CommitTrans()

                ' These resets are repeated by the outer Finally, so a success ends with the same
                ' UI state as a failure.
                System.Windows.Forms.Cursor.Current = MousePoint_0
                ProgressBar1.Value = 0
                lblBarMsg.Text = ""
                Application.DoEvents()
            Catch ex As Exception
                ' After a rollback the method returns 1. That keeps ProceFlag False in
                ' comStart_Click and skips the next-year prompt.
                DB.RollbackTrans()
                ' The cursor is restored before the message box, so the error dialog does not show
                ' a busy cursor.
                System.Windows.Forms.Cursor.Current = MousePoint_0
                ' Only the exception text is shown; the full exception is not kept.
                MessageBox.Show(Me, ex.Message, "元帳転記", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' Returning 1 makes comStart_Click show the abnormal-end message.
                MoveMotocyou = 1
            Finally
                ' rsTotal is reassigned by each ADOFindFirst call, so this closes whichever
                ' recordset was returned last, after either commit or rollback.
                rsTotal.Close()
            End Try
        Catch ex As Exception
            ' Handles failures from before the totals recordset is opened, such as the S_科目登録 read
            ' or the ledger copy, and any exception thrown by the inner Finally.
            DB.RollbackTrans()
            MessageBox.Show(Me, ex.Message, "元帳転記", MessageBoxButtons.OK, MessageBoxIcon.Error)
            MoveMotocyou = 1
        Finally
            ' The outer Finally runs on every path, so the cursor, bar and label are always reset
            ' when the method returns.
            System.Windows.Forms.Cursor.Current = MousePoint_0
            ProgressBar1.Value = 0
            lblBarMsg.Text = ""
        End Try
    End Function

    '============================================================================
    '機能      : フォームの起動処理
    '
    '返り値    : なし
    '
    '機能説明  : フォームの起動処理を行う
    '
    '備考      : 
    '============================================================================
    Private Sub frmlpt_MotocyouPosting_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Appends GetKeiriName to the title each time the form loads.
        Me.Text = Me.Text & " - " & GetKeiriName()
        ' The bar starts empty each time the form loads, before any post is run.
        ProgressBar1.Value = 0
    End Sub

    '----------------------------------------------------------------------------------------------------------------------
    ' 機能.    次期繰越活動増減差額の集計
    '----------------------------------------------------------------------------------------------------------------------
    Private Sub SetJikiNozoku_TOTAL()
        ' Slots 1 to 7 hold the seven codes read below; slot 0 stays 0.
        Dim OSA(7) As Decimal
        ' OEA mirrors OSA for the 式貸方計 column, with the same slot numbering.
        Dim OEA(7) As Decimal

        Dim rs As ADODB.Recordset

        Dim sb As System.Text.StringBuilder

        sb = New System.Text.StringBuilder
        sb.AppendLine("SELECT")
        sb.AppendLine("  *")
        sb.AppendLine("FROM")
        ' Q_集計金額_当 is read with the 式借方計 and 式貸方計 columns rather than the raw T_集計 columns.
        sb.AppendLine("  Q_集計金額_当")
        sb.AppendLine("WHERE")
        sb.AppendLine("  事業区分 = " & BusinessType)
        rs = New ADODB.Recordset
        ' A client-side cursor is needed for the Optimize property set just below.
        rs.CursorLocation = CursorLocationEnum.adUseClient
        rs.Open(sb.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)

        ' Optimize builds a client-side index on 固定コード, so the repeated Filter calls below do not
        ' scan every row. It needs the client cursor set above.
        rs.Fields("固定コード").Properties("Optimize").Value = True
        Try
            rs.Filter = "固定コード = " & ClassKamoku.KAMOKU_JIGYOU.KAMOKU_SERVICE_SYUEKI
            ' A code with no row leaves its slot at 0, so it adds nothing to the totals.
            If rs.EOF = False Then
                OSA(1) = rs.Fields("式借方計").Value
                OEA(1) = rs.Fields("式貸方計").Value
            End If
            rs.Filter = "固定コード = " & ClassKamoku.KAMOKU_JIGYOU.KAMOKU_SERVICE_HIYOU
            If rs.EOF = False Then
                OSA(2) = rs.Fields("式借方計").Value
                OEA(2) = rs.Fields("式貸方計").Value
            End If
            rs.Filter = "固定コード = " & ClassKamoku.KAMOKU_JIGYOU.KAMOKU_SERVICE_GAI_SYUKEI
            If rs.EOF = False Then
                OSA(3) = rs.Fields("式借方計").Value
                OEA(3) = rs.Fields("式貸方計").Value
            End If
            rs.Filter = "固定コード = " & ClassKamoku.KAMOKU_JIGYOU.KAMOKU_SERVICE_GAI_HIYOU
            If rs.EOF = False Then
                OSA(4) = rs.Fields("式借方計").Value
                OEA(4) = rs.Fields("式貸方計").Value
            End If
            rs.Filter = "固定コード = " & ClassKamoku.KAMOKU_JIGYOU.KAMOKU_TOKUBETU_SYUKEI
            If rs.EOF = False Then
                OSA(5) = rs.Fields("式借方計").Value
                OEA(5) = rs.Fields("式貸方計").Value
            End If
            rs.Filter = "固定コード = " & ClassKamoku.KAMOKU_JIGYOU.KAMOKU_TOKUBETU_HIYOU
            If rs.EOF = False Then
                OSA(6) = rs.Fields("式借方計").Value
                OEA(6) = rs.Fields("式貸方計").Value
            End If
            ' The carried-forward code is given as a literal here, as it is in MoveMotocyou.
            rs.Filter = "固定コード = " & 980901
            If rs.EOF = False Then
                OSA(7) = rs.Fields("式借方計").Value
                OEA(7) = rs.Fields("式貸方計").Value
            End If
        Finally
            ' Closed in Finally so the recordset is released even if a filter or field read
            ' throws.
            rs.Close()
        End Try

        ' Example: debits of 10, 20, 30, 40, 50, 60 and 70 give 280.
        JikiNozoku_TOTAL_L = (OSA(1) + OSA(2)) + (OSA(3) + OSA(4)) + (OSA(5) + OSA(6)) + OSA(7)
        ' The credit total is formed the same way from OEA(1) to OEA(7).
        JikiNozoku_TOTAL_R = (OEA(1) + OEA(2)) + (OEA(3) + OEA(4)) + (OEA(5) + OEA(6)) + OEA(7)
    End Sub

    ''' <summary>
    ''' Sums all T_集計 rows of this 事業区分 whose account rolls up to KoteiCode. SUM over no rows still
    ''' returns one row of Nulls, and those become 0.
    ''' </summary>
    Sub MyGetTotalPrice(ByRef KoteiCode As Integer, ByRef RePrice_L As Decimal, ByRef RePrice_R As Decimal)
        Dim rs As ADODB.Recordset
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine("SELECT")
        sb.AppendLine("  SUM(T_集計.借方計) AS 借方計の合計,")
        sb.AppendLine("  SUM(T_集計.貸方計) AS 貸方計の合計")
        sb.AppendLine("FROM")
        ' The WHERE test on M_科目.集計先コード drops T_集計 rows with no account match, so this LEFT JOIN
        ' selects like an inner join.
        sb.AppendLine("  T_集計 LEFT JOIN M_科目 ON (T_集計.固定コード = M_科目.固定コード) AND (T_集計.事業区分 = M_科目.事業区分)")
        sb.AppendLine("WHERE")
        sb.AppendLine("  T_集計.事業区分 =" & BusinessType)
        ' KoteiCode is only read, even though it is passed ByRef.
        sb.AppendLine("  AND M_科目.集計先コード = " & KoteiCode)

        rs = New ADODB.Recordset
        rs.Open(sb.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Try
            ' An aggregate query returns a row even when nothing matches, so the Else branch is
            ' reached only if the query returns no row.
            If rs.EOF = False Then
                ' IIf turns the Null SUM of an empty match into 0. For example, no rows rolling up
                ' to the code give 0 and 0.
                RePrice_L = IIf(IsDBNull(rs.Fields("借方計の合計").Value), 0, rs.Fields("借方計の合計").Value)
                RePrice_R = IIf(IsDBNull(rs.Fields("貸方計の合計").Value), 0, rs.Fields("貸方計の合計").Value)
            Else
                RePrice_L = 0
                RePrice_R = 0
            End If
        Finally
            rs.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Writes the 990100 and 990200 rows from totals grouped by 集計先コード. MaxID is ByRef and advances
    ''' by 2 whether or not rows are added, so the caller's next ID lies beyond both.
    ''' </summary>
    Private Sub TotalSum(ByRef MaxID As Integer)
        Dim rs As ADODB.Recordset
        Dim sb As System.Text.StringBuilder
        Dim rsSub As ADODB.Recordset

        sb = New System.Text.StringBuilder
        sb.AppendLine("SELECT")
        sb.AppendLine("  M_科目.事業区分,")
        sb.AppendLine("  M_科目.集計先コード,")
        sb.AppendLine("  SUM(T_集計.借方計) AS 借方累計の合計,")
        sb.AppendLine("  SUM(T_集計.貸方計) AS 貸方累計の合計,")
        sb.AppendLine("  SUM(T_集計.内部取引_99) AS 内部取引_99の合計,")
        sb.AppendLine("  SUM(T_集計.内部取引_98) AS 内部取引_98の合計,")
        sb.AppendLine("  SUM(T_集計.内部取引_97) AS 内部取引_97の合計,")
        sb.AppendLine("  SUM(T_集計.内部取引_91) AS 内部取引_91の合計")
        sb.AppendLine("FROM")
        ' The inner join keeps only T_集計 rows with an account definition, grouped into one sum row
        ' per 集計先コード.
        sb.AppendLine("  M_科目 INNER JOIN T_集計 ON (M_科目.事業区分 = T_集計.事業区分) AND (M_科目.固定コード = T_集計.固定コード)")
        sb.AppendLine("WHERE")
        sb.AppendLine("  M_科目.事業区分 = " & BusinessType.ToString)
        sb.AppendLine("GROUP BY")
        sb.AppendLine("  M_科目.事業区分,")
        sb.AppendLine("  M_科目.集計先コード")

        rs = New ADODB.Recordset
        ' A client-side cursor is needed for the Optimize index and for repeated Filter calls on
        ' the grouped rows.
        rs.CursorLocation = CursorLocationEnum.adUseClient
        rs.Open(sb.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        ' Same client-side index as above, for the Filter calls on 集計先コード.
        rs.Fields("集計先コード").Properties("Optimize").Value = True
        Try
            ' The first of the two reserved IDs goes to the JUNSISAN_GOKEI row if it has to be
            ' added.
            MaxID = MaxID + 1

            sb = New System.Text.StringBuilder
            sb.AppendLine("SELECT")
            sb.AppendLine(" *")
            sb.AppendLine("FROM")
            sb.AppendLine("  T_集計")
            sb.AppendLine("WHERE")
            sb.AppendLine("  T_集計.事業区分 = " & BusinessType.ToString)
            sb.AppendLine("  AND T_集計.固定コード  = " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_JUNSISAN_GOKEI)
            rsSub = New ADODB.Recordset
            ' rsSub holds at most the one existing row for this code in this unit, or none, in
            ' which case it is added.
            rsSub.Open(sb.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
            Try
                If rsSub.EOF = True Then
                    rsSub.AddNew()
                    rsSub.Fields("ID").Value = MaxID
                    rsSub.Fields("固定コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_JUNSISAN_GOKEI
                    rsSub.Fields("科目コード").Value = System.DBNull.Value
                    rsSub.Fields("事業区分").Value = BusinessType
                End If

                ' Filter picks the group whose 集計先コード equals the JUNSISAN_GOKEI code. If there is
                ' none, the row keeps its existing amounts.
                rs.Filter = "集計先コード = " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_JUNSISAN_GOKEI
                If rs.EOF = False Then
                    ' The grouped sums overwrite 借方計 and 貸方計 instead of being added to them.
                    rsSub.Fields("借方計").Value = rs.Fields("借方累計の合計").Value
                    rsSub.Fields("貸方計").Value = rs.Fields("貸方累計の合計").Value
                    rsSub.Fields("内部取引_99").Value = rs.Fields("内部取引_99の合計").Value
                    rsSub.Fields("内部取引_98").Value = rs.Fields("内部取引_98の合計").Value
                    rsSub.Fields("内部取引_97").Value = rs.Fields("内部取引_97の合計").Value
                    rsSub.Fields("内部取引_91").Value = rs.Fields("内部取引_91の合計").Value
                End If
                ' Update runs even when no group matched. A newly added row is then saved with
                ' only its key fields set.
                rsSub.Update()
            Finally
                rsSub.Close()
            End Try

            ' The second reserved ID goes to the FUSAI_JUNSISAN_GOKEI row.
            MaxID = MaxID + 1

            sb = New System.Text.StringBuilder
            sb.AppendLine("SELECT")
            sb.AppendLine(" *")
            sb.AppendLine("FROM")
            sb.AppendLine("  T_集計")
            sb.AppendLine("WHERE")
            sb.AppendLine("  T_集計.事業区分 = " & BusinessType.ToString)
            sb.AppendLine("  AND T_集計.固定コード  = " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_JUNSISAN_GOKEI)
            rsSub = New ADODB.Recordset
            rsSub.Open(sb.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
            Try
                If rsSub.EOF = True Then
                    rsSub.AddNew()
                    rsSub.Fields("ID").Value = MaxID
                    rsSub.Fields("固定コード").Value = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_JUNSISAN_GOKEI
                    rsSub.Fields("科目コード").Value = System.DBNull.Value
                    rsSub.Fields("事業区分").Value = BusinessType
                End If

                rs.Filter = "集計先コード = " & ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_JUNSISAN_GOKEI
                If rs.EOF = False Then
                    ' This row takes the sums into 借方累計 and 貸方累計, while the JUNSISAN_GOKEI row
                    ' above takes them into 借方計 and 貸方計.
                    rsSub.Fields("借方累計").Value = rs.Fields("借方累計の合計").Value
                    rsSub.Fields("貸方累計").Value = rs.Fields("貸方累計の合計").Value
                    rsSub.Fields("内部取引_99").Value = rs.Fields("内部取引_99の合計").Value
                    rsSub.Fields("内部取引_98").Value = rs.Fields("内部取引_98の合計").Value
                    rsSub.Fields("内部取引_97").Value = rs.Fields("内部取引_97の合計").Value
                    rsSub.Fields("内部取引_91").Value = rs.Fields("内部取引_91の合計").Value
                End If
                ' As above, Update runs whether or not a group matched.
                rsSub.Update()
            Finally
                rsSub.Close()
            End Try
        Finally
            ' The grouped recordset is closed after both rows are written, since both use its
            ' filters.
            rs.Close()
        End Try

    End Sub

    ''' <summary>
    ''' Runs once this form is on screen, so the screen it came from is released only after the
    ''' switch is visible.
    ''' </summary>
    Private Sub frmIpt_MotocyouPosting_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' Releasing the previous screen here rather than in Load means the user never sees a
        ' moment with neither screen shown.
        PrevPageDispose(frmIpt_ShikinTotal)
    End Sub

End Class
