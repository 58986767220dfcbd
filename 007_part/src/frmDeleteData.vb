' Gives the user three ways to wipe accounting data, each behind a Yes/No confirmation and one
' database transaction. Command1 empties ten tables for every business type. comOk deletes
' journal, ledger, summary and balance rows for the current BusinessType only. Command2 keeps the
' journal rows but resets their flags, deletes ledger, summary, balance and monthly-close rows,
' then seeds one fresh M_月次締 row. Each handler commits only after all its steps succeed; on any
' exception it rolls back, re-enables the form and shows the error.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB

Partial Friend Class frmDeleteData
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Closes and disposes the form with no database work, so nothing is pending here.
    ''' </summary>
    Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
        Me.Close()
        Me.Dispose()
    End Sub

    ''' <summary>
    ''' Full reset: every DELETE below has no WHERE clause, so rows of all business types are
    ''' removed, unlike comOk and Command2.
    ''' </summary>
    Private Sub Command1_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command1.Click
        Dim Ret As System.Windows.Forms.DialogResult
        Ret = MsgBox("全てを初期化します。よろしいですか？" & vbCrLf & _
                        "全経理区分が対象になります。", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, Me.Text)
        ' The dialog offers only Yes and No, so anything other than No goes on to the deletion.
        If Ret = System.Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        ' The buttons are disabled before DoEvents so that clicks processed during the pump cannot
        ' start a second run.
        comOk.Enabled = False
        comClose.Enabled = False
        lblMsg.Visible = True
        ' Pumps the message queue once so the label repaints before the blocking database calls
        ' start.
        System.Windows.Forms.Application.DoEvents()

        ' BeginTrans runs before the Try, so the Catch can always call RollbackTrans against an
        ' open transaction.
        DB.BeginTrans()

        Try
            ' The bar runs 0 to 11: each of the ten DELETEs is preceded by a step value from 1 to
            ' 10, then 11, then it goes back to 0.
            With ProgressBar1
                .Minimum = 0
                .Maximum = 11
                .Value = 1
                Dim SQL As New System.Text.StringBuilder
                SQL.AppendLine("DELETE FROM H_残高")
                DB.Execute(SQL.ToString)

                .Value = 2
                SQL = New System.Text.StringBuilder
                SQL.AppendLine("DELETE FROM M_科目")
                DB.Execute(SQL.ToString)

                .Value = 3
                SQL = New System.Text.StringBuilder
                SQL.AppendLine("DELETE FROM M_科目金額")
                DB.Execute(SQL.ToString)

                .Value = 4
                SQL = New System.Text.StringBuilder
                SQL.AppendLine("DELETE FROM M_施設経理区分")
                DB.Execute(SQL.ToString)

                .Value = 5
                SQL = New System.Text.StringBuilder
                SQL.AppendLine("DELETE FROM M_月次締")
                DB.Execute(SQL.ToString)

                .Value = 6
                SQL = New System.Text.StringBuilder
                SQL.AppendLine("DELETE FROM T_集計")
                DB.Execute(SQL.ToString)

                .Value = 7
                SQL = New System.Text.StringBuilder
                SQL.AppendLine("DELETE FROM M_元帳")
                DB.Execute(SQL.ToString)

                .Value = 8
                SQL = New System.Text.StringBuilder
                SQL.AppendLine("DELETE FROM M_仕訳伝票")
                DB.Execute(SQL.ToString)

                .Value = 9
                SQL = New System.Text.StringBuilder
                SQL.AppendLine("DELETE FROM M_仕訳伝票Sub")
                DB.Execute(SQL.ToString)

                .Value = 10
                SQL = New System.Text.StringBuilder
                SQL.AppendLine("DELETE FROM M_予算")
                DB.Execute(SQL.ToString)

                .Value = 11

                .Value = 0
            End With

            lblMsg.Visible = False
            System.Windows.Forms.Application.DoEvents()

            ' Commit comes only after all ten deletes returned without error; a failure in any of
            ' them jumps to the Catch and nothing is kept.
            DB.CommitTrans()

            MsgBox("初期化は完了しました！", MsgBoxStyle.Information, Me.Text)
            Me.Close()
            Me.Dispose()
        Catch Ex As Exception
            ' Rolling back undoes every delete already executed in this transaction. Re-enabling
            ' the buttons lets the user retry or close, because the form stays open on failure.
            DB.RollbackTrans()
            Me.Enabled = True
            comOk.Enabled = True
            comClose.Enabled = True
            System.Windows.Forms.Cursor.Current = MousePoint_0
            System.Windows.Forms.MessageBox.Show(Me, Ex.Message, System.Windows.Forms.Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Ledger reset for the current BusinessType: journal rows in M_仕訳伝票 are kept but unflagged,
    ''' derived data is deleted and one new monthly-close row is written.
    ''' </summary>
    Private Sub Command2_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Command2.Click
        Dim Ret As System.Windows.Forms.DialogResult

        Ret = MsgBox(GetKeiriName() & " の元帳初期化を開始します。よろしいですか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, Me.Text)
        If Ret = System.Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        ' The whole form is disabled here rather than single buttons, and the Catch restores it
        ' with Me.Enabled.
        Me.Enabled = False
        DB.BeginTrans()

        Dim Rs As Recordset

        Try
            lblMsg.Visible = True
            System.Windows.Forms.Application.DoEvents()

            ProgressBar1.Minimum = 0
            ProgressBar1.Value = 0

            Dim SQL As New System.Text.StringBuilder
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  *")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_仕訳伝票")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  事業区分 = " & BusinessType.ToString)
            Rs = New Recordset
            ' A keyset cursor with pessimistic locking allows the in-place Update calls in the
            ' loop below.
            Rs.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
            Try
                If Rs.EOF <> True Then
                    ' Moving to the last row and back before reading RecordCount means the count
                    ' covers the whole set when it sizes the bar.
                    Rs.MoveLast()
                    Rs.MoveFirst()
                    ' The extra 41 covers the four deletes below at 10 each. Example: with 100
                    ' rows the maximum is 141, the loop brings the value to 100 and the deletes
                    ' bring it to 140.
                    ProgressBar1.Maximum = Rs.RecordCount + 41
                    Do Until Rs.EOF
                        ' Each journal row of this business type gets 本登録 and RecordLock set to
                        ' False and is saved before the cursor moves on.
                        Rs.Fields("本登録").Value = False
                        Rs.Fields("RecordLock").Value = False
                        Rs.Update()
                        Rs.MoveNext()
                        ProgressBar1.Value = ProgressBar1.Value + 1
                    Loop
                End If
            Finally
                ' The recordset is closed even when an Update throws. The exception then reaches
                ' the outer Catch, which rolls back.
                Rs.Close()
            End Try

            SQL = New System.Text.StringBuilder
            SQL.AppendLine("DELETE FROM T_集計")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  事業区分 = " & BusinessType.ToString)
            ' This delete and the next three are filtered on 事業区分, so other business types keep
            ' their rows.
            DB.Execute(SQL.ToString)
            ProgressBar1.Value = ProgressBar1.Value + 10

            SQL = New System.Text.StringBuilder
            SQL.AppendLine("DELETE FROM M_元帳")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  事業区分 = " & BusinessType.ToString)
            DB.Execute(SQL.ToString)
            ProgressBar1.Value = ProgressBar1.Value + 10

            SQL = New System.Text.StringBuilder
            SQL.AppendLine("DELETE FROM H_残高")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  事業区分 = " & BusinessType.ToString)
            DB.Execute(SQL.ToString)
            ProgressBar1.Value = ProgressBar1.Value + 10

            SQL = New System.Text.StringBuilder
            SQL.AppendLine("DELETE FROM M_月次締")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  事業区分 = " & BusinessType.ToString)
            ' All M_月次締 rows for this business type are gone at this point, so the row added below
            ' is the only one for it.
            DB.Execute(SQL.ToString)
            ProgressBar1.Value = ProgressBar1.Value + 10

            Dim Y As Integer
            ' Y is the fiscal start year. With OperateMonth 2 and Month(FirstDay) 4, Y is
            ' OperateYear - 1. With OperateMonth 5, Y is OperateYear.
            If OperateMonth < Month(FirstDay) Then
                Y = OperateYear - 1
            Else
                Y = OperateYear
            End If

            SQL = New System.Text.StringBuilder
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  *")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_月次締")
            SQL.AppendLine("WHERE")
            SQL.AppendLine("  事業区分 = " & BusinessType.ToString)
            Dim RsG As New Recordset
            ' This query selects only this business type's rows, which were just deleted, so the
            ' recordset serves only as a target for AddNew.
            RsG.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
            Try
                RsG.AddNew()
                ' The ID comes from GetMaxID called with the table and column names. The row then
                ' gets Year Y, Month 4, 処理フラグ False and a null 処理日.
                RsG.Fields("ID").Value = GetMaxID("M_月次締", "ID")
                RsG.Fields("事業区分").Value = BusinessType
                RsG.Fields("Year").Value = Y
                RsG.Fields("Month").Value = 4
                RsG.Fields("処理フラグ").Value = False
                RsG.Fields("処理日").Value = System.DBNull.Value
                RsG.Update()
            Finally
                RsG.Close()
            End Try

            lblMsg.Visible = False
            System.Windows.Forms.Application.DoEvents()

            ' The bar goes back to zero before the final flag update, which has no progress step
            ' of its own.
            ProgressBar1.Value = 0

            SQL = New System.Text.StringBuilder
            SQL.AppendLine("SELECT")
            SQL.AppendLine("  *")
            SQL.AppendLine("FROM")
            SQL.AppendLine("  M_施設経理区分")
            SQL.AppendLine("WHERE")
            ' M_施設経理区分 is matched on its Code column against BusinessType, not on 事業区分.
            SQL.AppendLine("  Code = " & BusinessType.ToString)
            Rs = New Recordset
            Rs.Open(SQL.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
            Try
                ' If no row matches, the flag update is skipped and the transaction still commits.
                If Rs.EOF <> True Then
                    Rs.Fields("決算処理中").Value = False
                    Rs.Update()
                End If
            Finally
                Rs.Close()
            End Try

            DB.CommitTrans()

            MsgBox("初期化は完了しました！", MsgBoxStyle.Information, Me.Text)
            Me.Close()
            Me.Dispose()
        Catch Ex As Exception
            ' Rollback also undoes the flag resets and the inserted M_月次締 row, and Me.Enabled
            ' gives control back to the user.
            DB.RollbackTrans()
            Me.Enabled = True
            System.Windows.Forms.Cursor.Current = MousePoint_0
            System.Windows.Forms.MessageBox.Show(Me, Ex.Message, System.Windows.Forms.Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Deletes the voucher data of the current BusinessType only. M_科目, M_予算 and the monthly-close
    ''' table are not touched.
    ''' </summary>
    Private Sub comOk_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comOk.Click
        Dim Ret As System.Windows.Forms.DialogResult

        Ret = MsgBox(GetKeiriName() & "の伝票を初期化します。よろしいですか？", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical, Me.Text)
        If Ret = System.Windows.Forms.DialogResult.No Then
            Exit Sub
        End If

        comOk.Enabled = False
        comClose.Enabled = False
        lblMsg.Visible = True
        System.Windows.Forms.Application.DoEvents()

        DB.BeginTrans()

        Try
            With ProgressBar1
                .Minimum = 0
                ' Five deletes use step values 1 to 5, then the bar reaches 6 and resets to 0 on
                ' success.
                .Maximum = 6
                .Value = 1

                Dim SQL As New System.Text.StringBuilder
                SQL.AppendLine("DELETE FROM T_集計")
                SQL.AppendLine("WHERE")
                ' Each of the five statements uses the same 事業区分 filter, built by concatenating
                ' BusinessType.ToString into the SQL text.
                SQL.AppendLine("  事業区分 = " & BusinessType.ToString)
                DB.Execute(SQL.ToString)

                .Value = 2
                SQL = New System.Text.StringBuilder
                SQL.AppendLine("DELETE FROM M_元帳")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  事業区分 = " & BusinessType.ToString)
                DB.Execute(SQL.ToString)

                .Value = 3
                SQL = New System.Text.StringBuilder
                SQL.AppendLine("DELETE FROM M_仕訳伝票")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  事業区分 = " & BusinessType.ToString)
                DB.Execute(SQL.ToString)

                .Value = 4
                SQL = New System.Text.StringBuilder
                SQL.AppendLine("DELETE FROM M_仕訳伝票Sub")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  事業区分 = " & BusinessType.ToString)
                DB.Execute(SQL.ToString)

                .Value = 5
                SQL = New System.Text.StringBuilder
                SQL.AppendLine("DELETE FROM H_残高")
                SQL.AppendLine("WHERE")
                SQL.AppendLine("  事業区分 = " & BusinessType.ToString)
                DB.Execute(SQL.ToString)


                .Value = 6

                .Value = 0
            End With

            lblMsg.Visible = False
            System.Windows.Forms.Application.DoEvents()

            ' Commit runs only after all five scoped deletes succeed. Otherwise the Catch rolls
            ' back and re-enables both buttons.
            DB.CommitTrans()

            MsgBox("初期化は完了しました！", MsgBoxStyle.Information, Me.Text)
            Me.Close()
            Me.Dispose()
        Catch Ex As Exception
            DB.RollbackTrans()
            Me.Enabled = True
            comOk.Enabled = True
            comClose.Enabled = True
            System.Windows.Forms.Cursor.Current = MousePoint_0
            System.Windows.Forms.MessageBox.Show(Me, Ex.Message, System.Windows.Forms.Application.ProductName, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub frmDeleteData_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' The window title gets the name from GetKeiriName appended, the same name used in the
        ' confirmation prompts of comOk and Command2.
        Me.Text = Me.Text & " - " & GetKeiriName()

        ' The progress label starts hidden. Each handler shows it only while its database work
        ' runs.
        lblMsg.Visible = False
        TargetForm = Me

        TargetForm = Nothing

    End Sub

    Private Sub frmDeleteData_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed

    End Sub
End Class
