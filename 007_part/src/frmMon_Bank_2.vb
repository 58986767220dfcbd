' Creates bank-transfer journal vouchers for unpaid payables. comExecute_Click checks the typed
' transfer date, then BildDenpyou finds the payable accounts that still have transfers pending and
' writes one voucher header and one detail row for each. The transfer date decides where the
' vouchers go: the current data through DB, or the next fiscal year's file TempMdbName through a
' local connection when the date lies past the year end. All inserts of one run share a single
' transaction, so a failure on any account rolls back every voucher of that run. The three date
' boxes accept only digits, backspace and a period, and Enter moves focus on.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic
Imports VB = Microsoft.VisualBasic
Imports VB6 = Microsoft.VisualBasic.Compatibility
Friend Class frmMon_Bank_2
    Inherits System.Windows.Forms.Form
	
	Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
		Me.Close()
	End Sub
	
    ''' <summary>
    ''' Expects a valid date in the three text boxes, which comExecute_Click checks first. Reads the
    ''' shared values OperateYear, OperateMonth, BusinessType, FinalDay, DB and TempMdbName. Account
    ''' rows are always read from DB; only the voucher tables and the transaction move to Connect
    ''' when NextFlg is set.
    ''' </summary>
    Private Sub BildDenpyou()
        Dim Index As Integer
        Dim KariKamokuCode As Integer

        Dim Ansyubi As Date

        Dim Connect As ADODB.Connection
        Dim NextFlg As Boolean = False
        Dim blnContinue As Boolean
        Dim rsKamoku As ADODB.Recordset
        Dim rsDenpyou As ADODB.Recordset
        Dim rsDenpyouSub As ADODB.Recordset

        Dim KName As String
        Dim SQL As System.Text.StringBuilder
        Dim DenpyouNo As Integer

        Dim BankKariKin As Decimal
        Dim Date_Renamed As Object
        Dim iNendo As Integer

        ' CDate converts this text below for the year-end test, and the same string is assigned to
        ' 伝票日付 in each voucher header.
        Date_Renamed = txtYear.Text & "/" & txtMonth.Text & "/" & txtDay.Text

        'operatemonthが3月以外の場合は今年度にする　
        '↓20050328
        If OperateMonth < 4 Then
            iNendo = OperateYear
        Else
            iNendo = OperateYear + 1
        End If

        ProgressBar1.Minimum = 0
        ProgressBar1.Value = 0

        Connect = New ADODB.Connection


        '振込日が年度末を過ぎる場合は次年度のデータへ書き込む
        If DateDiff(DateInterval.Day, CDate(Date_Renamed), CDate(iNendo & "/" & FinalDay.Month & "/" & FinalDay.Day)) < 0 Then

            ' Connect is opened only in this case; otherwise it stays unopened and NextFlg False
            ' routes every later write to DB. Without the next year's file the method returns
            ' before touching any table.
            If System.IO.File.Exists(TempMdbName) Then
                Connect.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TempMdbName)
                NextFlg = True
            Else
                MessageBox.Show(Me, "次年度のデータが見つかりませんでした。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

        End If

        Try

            '処理内容
            '未払科目の登録内容を調べ、振込されていない未払いについて可能なら銀行振込仕訳を起こす

            SQL = New System.Text.StringBuilder
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  *")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  S_科目登録")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  Code = 1")

            rsKamoku = New ADODB.Recordset

            ' A forward-only read-only cursor is enough for this single settings row.
            rsKamoku.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)

            Try

                If rsKamoku.EOF = False Then
                    ' The target payable code comes from settings row Code = 1. A null value and a
                    ' missing row both fall back to KAMOKU_FUSAI_MIBARAI.
                    KariKamokuCode = CInt(If(IsDBNull(rsKamoku.Fields("固定コード").Value), CObj(ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_MIBARAI), rsKamoku.Fields("固定コード").Value))
                Else
                    KariKamokuCode = ClassKamoku.KAMOKU_TAISYAKU.KAMOKU_FUSAI_MIBARAI
                End If

            Finally

                rsKamoku.Close()

            End Try

            Label1.Text = "実行中．．．"

            ' Lists, for the current business type, each ledger credit account that rolls up to
            ' KariKamokuCode, still has entries with 振込済み False, and has a bank account mapped in
            ' M_振込先. M_科目_1 is the bank account's own row, joined to supply its tax class and rate
            ' for the credit side of the voucher.
            SQL = New System.Text.StringBuilder
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  M_科目.集計先コード,")
            SQL.AppendLine("  M_元帳.事業区分,")
            SQL.AppendLine("  M_科目.消費税区分,")
            SQL.AppendLine("  M_科目.税率,")
            SQL.AppendLine("  M_科目.科目名,")
            SQL.AppendLine("  Sum(M_元帳.貸方金額) AS 貸方金額の合計,")
            SQL.AppendLine("  M_元帳.貸方科目,")
            SQL.AppendLine("  M_元帳.振込済み,")
            SQL.AppendLine("  M_振込先.銀行科目コード,")
            SQL.AppendLine("  M_科目_1.消費税区分,")
            SQL.AppendLine("  M_科目_1.税率")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  ((M_科目")
            SQL.AppendLine("  INNER JOIN M_元帳 ON (M_科目.固定コード = M_元帳.貸方科目) AND (M_科目.事業区分 = M_元帳.事業区分))")
            SQL.AppendLine("  INNER JOIN M_振込先 ON (M_元帳.事業区分 = M_振込先.事業区分) AND (M_元帳.貸方科目 = M_振込先.未払科目コード))")
            SQL.AppendLine("  INNER JOIN M_科目 AS M_科目_1 ON (M_振込先.銀行科目コード = M_科目_1.固定コード) AND (M_元帳.事業区分 = M_科目_1.事業区分)")
            SQL.AppendLine("GROUP BY")
            SQL.AppendLine("  M_科目.集計先コード,")
            SQL.AppendLine("  M_元帳.事業区分,")
            SQL.AppendLine("  M_科目.消費税区分,")
            SQL.AppendLine("  M_科目.税率,")
            SQL.AppendLine("  M_科目.科目名,")
            SQL.AppendLine("  M_元帳.貸方科目,")
            SQL.AppendLine("  M_元帳.振込済み,")
            SQL.AppendLine("  M_振込先.銀行科目コード,")
            SQL.AppendLine("  M_科目_1.消費税区分,")
            SQL.AppendLine("  M_科目_1.税率")
            SQL.AppendLine("HAVING")
            SQL.AppendLine("  M_元帳.振込済み = FALSE")
            SQL.AppendLine("  AND M_振込先.銀行科目コード IS NOT NULL")
            ' BusinessType and KariKamokuCode are numeric values, concatenated straight into the
            ' SQL text.
            SQL.AppendLine("  AND M_元帳.事業区分 = " & BusinessType.ToString)
            SQL.AppendLine("  AND M_科目.集計先コード = " & KariKamokuCode.ToString)

            rsKamoku = New ADODB.Recordset

            ' A keyset cursor is used here so that RecordCount below returns a count.
            rsKamoku.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockReadOnly)

            SQL = New System.Text.StringBuilder
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  *")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_仕訳伝票")

            rsDenpyou = New ADODB.Recordset

            ' The voucher tables are opened on whichever connection will receive the vouchers,
            ' with pessimistic locking, since rows are added through these recordsets.
            If NextFlg = False Then
                rsDenpyou.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)
            Else
                rsDenpyou.Open(SQL.ToString, Connect, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)
            End If

            SQL = New System.Text.StringBuilder
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  *")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_仕訳伝票Sub")

            rsDenpyouSub = New ADODB.Recordset

            If NextFlg = False Then
                rsDenpyouSub.Open(SQL.ToString, DB, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)
            Else
                rsDenpyouSub.Open(SQL.ToString, Connect, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockPessimistic)
            End If
            Try

                '未払科目がみつかった場合
                If rsKamoku.EOF = False Then
                    ' Moving to the end and back fills in the count before the loop starts at the
                    ' first row.
                    rsKamoku.MoveLast()
                    rsKamoku.MoveFirst()

                    ' One step per account plus one, so the bar is only full once the commit sets
                    ' it to Maximum.
                    ProgressBar1.Maximum = rsKamoku.RecordCount + 1

                    blnContinue = False

                    ' The transaction runs on the same connection the voucher recordsets use, so
                    ' both header and detail inserts fall under it.
                    If NextFlg = False Then
                        DB.BeginTrans()
                    Else
                        Connect.BeginTrans()
                    End If

                    Try

                        Do Until rsKamoku.EOF = True

                            BankKariKin = 0

                            ' The voucher amount is the value PubGetZandaka returns for this row's
                            ' credit account and business type. It is used for the header total
                            ' and for both sides of the detail row.
                            BankKariKin = PubGetZandaka(rsKamoku.Fields("貸方科目").Value, BusinessType)

                            Dim strTable As String
                            Dim strField As String

                            ' Both branches pass the voucher table name first and 伝票No second;
                            ' only the variable names are swapped in the next-year branch. The
                            ' number is fetched before AddNew and reused as 詳細コード and as the
                            ' detail row's 伝票No, which ties header and detail together.
                            If NextFlg = False Then
                                strTable = "M_仕訳伝票"
                                strField = "伝票No"
                                DenpyouNo = GetMaxID_K(strTable, strField, DB)
                            Else
                                strField = "M_仕訳伝票"
                                strTable = "伝票No"
                                DenpyouNo = GetMaxID_K(strField, strTable, Connect)
                            End If

                            rsDenpyou.AddNew()

                            ' The header Code comes from GetMaxID for the current data and from
                            ' GetMaxID_K on Connect for next year's file, so each key is looked up
                            ' in the database it is written to.
                            If NextFlg = False Then
                                rsDenpyou.Fields("Code").Value = GetMaxID("M_仕訳伝票", "Code")
                            Else
                                rsDenpyou.Fields("Code").Value = GetMaxID_K("M_仕訳伝票", "Code", Connect)
                            End If
                            rsDenpyou.Fields("伝票No").Value = DenpyouNo
                            rsDenpyou.Fields("事業区分").Value = BusinessType
                            rsDenpyou.Fields("伝票日付").Value = Date_Renamed
                            rsDenpyou.Fields("金額").Value = BankKariKin
                            rsDenpyou.Fields("詳細コード").Value = DenpyouNo

                            rsDenpyou.Update()

                            '伝票Subへの書き込み

                            rsDenpyouSub.AddNew()

                            If NextFlg = False Then
                                rsDenpyouSub.Fields("Code").Value = GetMaxID_K("M_仕訳伝票Sub", "Code", DB)
                            Else
                                rsDenpyouSub.Fields("Code").Value = GetMaxID_K("M_仕訳伝票Sub", "Code", Connect)
                            End If
                            rsDenpyouSub.Fields("伝票No").Value = DenpyouNo
                            rsDenpyouSub.Fields("事業区分").Value = BusinessType
                            ' Each voucher gets exactly one detail row, numbered 1.
                            rsDenpyouSub.Fields("RowID").Value = 1

                            ' The debit side takes the payable credit account with its tax class
                            ' and rate from M_科目. The credit side below takes the mapped bank
                            ' account with those from M_科目_1. Both tax columns share a name, so
                            ' they are read by table-qualified names. Each side stores the fixed
                            ' code and KoteiToKamoku's result for it.
                            rsDenpyouSub.Fields("借方固定コード").Value = rsKamoku.Fields("貸方科目").Value
                            rsDenpyouSub.Fields("借方科目コード").Value = KoteiToKamoku((rsKamoku.Fields("貸方科目").Value))
                            rsDenpyouSub.Fields("借方税区分").Value = rsKamoku.Fields("M_科目.消費税区分").Value
                            rsDenpyouSub.Fields("借方税率").Value = rsKamoku.Fields("M_科目.税率").Value
                            rsDenpyouSub.Fields("借方金額").Value = BankKariKin

                            rsDenpyouSub.Fields("貸方固定コード").Value = rsKamoku.Fields("銀行科目コード").Value
                            rsDenpyouSub.Fields("貸方科目コード").Value = KoteiToKamoku((rsKamoku.Fields("銀行科目コード").Value))
                            rsDenpyouSub.Fields("貸方税区分").Value = rsKamoku.Fields("M_科目_1.消費税区分").Value
                            rsDenpyouSub.Fields("貸方税率").Value = rsKamoku.Fields("M_科目_1.税率").Value
                            rsDenpyouSub.Fields("貸方金額").Value = BankKariKin
                            rsDenpyouSub.Fields("摘要").Value = "振込支払"

                            rsDenpyouSub.Update()

                            ' The guard keeps Value from exceeding Maximum, which a ProgressBar
                            ' rejects with an exception.
                            If ProgressBar1.Value < ProgressBar1.Maximum Then
                                ProgressBar1.Value = ProgressBar1.Value + 1
                            End If

                            rsKamoku.MoveNext()

                        Loop

                        ' The commit comes only after every account has produced its voucher.
                        If NextFlg = False Then
                            DB.CommitTrans()
                        Else
                            Connect.CommitTrans()
                        End If

                        ProgressBar1.Value = ProgressBar1.Maximum

                        MsgBox("銀行振込の仕訳伝票を作成しました。")

                    Catch exp As Exception

                        ' Any exception inside the loop, including one from PubGetZandaka or an ID
                        ' lookup, undoes all vouchers written in this run, not only the failing
                        ' one.
                        If NextFlg = False Then
                            DB.RollbackTrans()
                        Else
                            Connect.RollbackTrans()
                        End If

                        MessageBox.Show(Me, "仕訳伝票の作成に失敗しました。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Error)

                    End Try

                Else

                    ' With no matching account the execute button is disabled; comExecute_Click
                    ' then closes the form anyway.
                    MsgBox("該当する未払い科目はみつかりませんでした。", MsgBoxStyle.Critical)
                    comExecute.Enabled = False

                End If

            Finally

                ' All three recordsets are closed whether vouchers were committed, rolled back or
                ' never started.
                rsKamoku.Close()
                rsDenpyou.Close()
                rsDenpyouSub.Close()

            End Try

        Finally

            ' Connect is closed only when it was opened here. DB is opened outside this method and
            ' is left open.
            If NextFlg = True Then
                Connect.Close()
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Validates the date before any database work, then closes the form once BildDenpyou returns.
    ''' A run therefore happens at most once per opening of the form.
    ''' </summary>
    Private Sub comExecute_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comExecute.Click

        Dim Buf As Object

        ' Lets pending window messages be processed before the database work starts.
        System.Windows.Forms.Application.DoEvents()

        ProgressBar1.Minimum = 0
        ProgressBar1.Value = 0
        Buf = txtYear.Text & "/" & txtMonth.Text & "/" & txtDay.Text

        ' IsDate tests the joined year/month/day text; for example, a month of 13 fails here and
        ' BildDenpyou is never called.
        If IsDate(Buf) = False Then
            MsgBox("銀行振込み日の指定が不正です。", MsgBoxStyle.Critical)
            ' Focus returns to the year box with its text selected, ready for retyping.
            With txtYear
                .Focus()
                .SelectionStart = 0
                .SelectionLength = Len(.Text)
            End With
            Exit Sub
        End If

        BildDenpyou()
        comExecute.Enabled = False

        ProgressBar1.Value = 0

        Me.Close()

    End Sub

	Private Sub frmMon_Bank_2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        ' Both captions show the name GetKeiriName returns.
        Me.Text = Me.Text & " - " & GetKeiriName()
        lblBusinessInfo.Text = " ｻｰﾋﾞｽ区分：【 " & GetKeiriName() & "】"
		comExecute.Enabled = True
        lblMsg.Text = "銀行振込確認を一括登録し、伝票を自動生成します。"
        Label1.Text = ""

        ' The year defaults to OperateYear. Month and day start blank, so the date check fails
        ' until both are typed.
        txtYear.Text = CStr(OperateYear)
        txtMonth.Text = ""
        txtDay.Text = ""

        TargetForm = Me '現在フォームをセット

        TargetForm = Nothing

    End Sub

	''' <summary>
	''' Enter sends Tab to move to the next control and is then dropped. Otherwise only digits 0 to
	''' 9 (codes 48 to 57), backspace (8) and period (46) get through. And binds tighter than Or, so
	''' the test reads as the digit range, or backspace, or period. Any other key becomes code 0 and
	''' is marked handled; for example, "a" (97) never reaches the box.
	''' </summary>
	Private Sub txtDay_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtDay.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = 13 Then
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		End If
		If 48 <= KeyAscii And KeyAscii <= 57 Or KeyAscii = 8 Or KeyAscii = 46 Then
		Else
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''' <summary>
	''' Same key filter as txtDay_KeyPress: Enter tabs on, and only digits, backspace and period
	''' pass.
	''' </summary>
	Private Sub txtMonth_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtMonth.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = 13 Then
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		End If
		If 48 <= KeyAscii And KeyAscii <= 57 Or KeyAscii = 8 Or KeyAscii = 46 Then
		Else
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''' <summary>
	''' Same key filter as the day and month boxes.
	''' </summary>
	Private Sub txtYear_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs) Handles txtYear.KeyPress
		Dim KeyAscii As Short = Asc(eventArgs.KeyChar)
		If KeyAscii = 13 Then
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		End If
		If 48 <= KeyAscii And KeyAscii <= 57 Or KeyAscii = 8 Or KeyAscii = 46 Then
		Else
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	Private Sub frmMon_Bank_2_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
	End Sub
End Class
