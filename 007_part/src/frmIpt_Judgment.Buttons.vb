' Button handlers for a form that approves journal vouchers in M_仕訳伝票 and starts the follow-on
' processing dialogs. comAddNew_Click takes one voucher number from lblDnNumber1 and a list row
' from ND_Index. It writes the approval date and hold flag chosen by the status options, then
' updates that list row's icon and status column. comSelectJudg_Click and comSelectOut_Click set
' those inputs for each selected row and call it, with NowMultiJudg set so the form is cleared
' once after the loop rather than per row. comCheck_Click, comDiaryPrint_Click and comToroku_Click
' first query whether any approved voucher for BusinessType that is not yet fully registered (本登録
' = False) has a matching M_仕訳伝票Sub row, and open their dialog only if one exists.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports ADODB
Partial Friend Class frmIpt_Judgment
	Inherits System.Windows.Forms.Form
#Region "Windows フォーム デザイナによって生成されたコード "
#End Region 

#Region "新規伝票処理"
	
	''' <summary>
	''' Callers must set lblDnNumber1 and ND_Index first; the row at ND_Index is the one whose
	''' display is changed.
	''' </summary>
	Private Sub comAddNew_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comAddNew.Click
		Dim status_Renamed As Short
		Dim DefDate As Date
        Dim Cmd As Recordset
        Dim Sql As System.Text.StringBuilder
		
		' An empty or non-numeric voucher number exits silently; the numeric check also keeps the
		' label text usable as a bare number in the WHERE clause.
		If lblDnNumber1.Text = "" Then Exit Sub
		If Not IsNumeric(lblDnNumber1.Text) Then Exit Sub
		
        '状態チェック
        If _optStatus_0.Checked Then
            status_Renamed = 0
        ElseIf _optStatus_1.Checked Then 
            status_Renamed = 1
        ElseIf _optStatus_2.Checked Then  
            status_Renamed = 2
        End If
		
        ' 決裁日付 
        Try
            ' The date is built as "year/month/day" from three boxes and parsed for every status,
            ' so an unparseable date such as month 13 stops hold and draft changes too; nothing is
            ' written in that case.
            DefDate = Date.Parse(txtYear.Text + "/" + txtMonth.Text + "/" + txtDay.Text)
        Catch ex As Exception
            MessageBox.Show(Me, "決裁日が不正です。", "決裁処理", MessageBoxButtons.OK, MessageBoxIcon.Error)
            txtYear.Focus()
            Exit Sub
        End Try


        ' EndUpdate in the outer Finally pairs with this even when the query or update throws.
        ListView1.BeginUpdate()
        Try
            Sql = New System.Text.StringBuilder

            Sql.AppendLine("SELECT")
            Sql.AppendLine("  *")
            Sql.AppendLine("FROM")
            Sql.AppendLine("  M_仕訳伝票")
            Sql.AppendLine("WHERE")
            Sql.AppendLine("  M_仕訳伝票.伝票No = " & lblDnNumber1.Text)
            Sql.AppendLine("  AND 事業区分 = " & BusinessType.ToString)

            Cmd = New ADODB.Recordset
            ' A keyset cursor with a pessimistic lock allows the fetched row to be edited and
            ' saved in place with Update.
            Cmd.Open(Sql.ToString, DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockPessimistic)
            Try
                ' If no row matches the number and business type, nothing is written and the list
                ' row keeps its current look.
                If Not Cmd.EOF Then
                    Select Case status_Renamed
                        Case 0 '決裁
                            ' Only the date part is stored, so any time component from parsing is
                            ' dropped.
                            Cmd("決裁日付").Value = DefDate.Date
                            Cmd("保留伝票").Value = False
                            Cmd.Update()

                            ' 決裁より伝票元帳登録処理
                            JudgManage = True

                            ' Image 2 and the text in column 3 mark the row approved; when the row
                            ' has three or fewer subitems, the text is inserted at position 3,
                            ' which needs at least three existing subitems.
                            ListView1.Items(ND_Index).ImageIndex = 2
                            If ListView1.Items(ND_Index).SubItems.Count > 3 Then
                                ListView1.Items(ND_Index).SubItems(3).Text = "決裁済"
                            Else
                                ListView1.Items(ND_Index).SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, "決裁済"))
                            End If
                        Case 1 '起票  
                            ' Returning to draft clears the approval date and shows image 0.
                            Cmd("決裁日付").Value = DBNull.Value
                            Cmd("保留伝票").Value = False
                            Cmd.Update()


                            ListView1.Items(ND_Index).ImageIndex = 0
                            If ListView1.Items(ND_Index).SubItems.Count > 3 Then
                                ListView1.Items(ND_Index).SubItems(3).Text = "未決裁"
                            Else
                                ListView1.Items(ND_Index).SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, "未決裁"))
                            End If
                        Case 2 '保留
                            ' Hold also clears the approval date but sets the hold flag, shown
                            ' with image 1.
                            Cmd("決裁日付").Value = DBNull.Value
                            Cmd("保留伝票").Value = True
                            Cmd.Update()

                            ListView1.Items(ND_Index).ImageIndex = 1
                            If ListView1.Items(ND_Index).SubItems.Count > 3 Then
                                ListView1.Items(ND_Index).SubItems(3).Text = "保　留"
                            Else
                                ListView1.Items(ND_Index).SubItems.Insert(3, New ListViewItem.ListViewSubItem(Nothing, "保　留"))
                            End If
                        ' This case changes only the flags and leaves the list row as it is.
                        Case 3 '本仮登録
                            Cmd("保留伝票").Value = False
                            Cmd("本登録").Value = True
                            Cmd.Update()
                    End Select
                End If
            Finally
                ' Close runs even if Update throws, so the locked recordset is released.
                Cmd.Close()
            End Try
        Finally
            ListView1.EndUpdate()
        End Try
		
        ' During a multi-select run the caller clears the form once after its loop instead.
        If NowMultiJudg = False Then
            ClearDenpyou()
            ClearStrData()
            EditLook(True)
        End If
		
	End Sub

#End Region

    ''' <summary>
    ''' Selects every list row with the SelectedIndexChanged handler detached, so it does not run
    ''' once per row; it is reattached after the loop.
    ''' </summary>
    Private Sub comAllSelect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comAllSelect.Click

        Cursor = System.Windows.Forms.Cursors.WaitCursor
        ListView1.BeginUpdate()
        Try
            Dim i As Integer
            Try
                RemoveHandler ListView1.SelectedIndexChanged, AddressOf ListView1_SelectedIndexChanged
                For i = 0 To ListView1.Items.Count - 1
                    ListView1.Items(i).Selected = True
                Next i
                AddHandler ListView1.SelectedIndexChanged, AddressOf ListView1_SelectedIndexChanged
            Catch ex As Exception
                ' Any exception is only written to the console; the wait cursor and EndUpdate are
                ' still restored by the Finally.
                System.Console.Write(ex.Message)
            End Try
        Finally
            ListView1.EndUpdate()
            Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    Private Sub comCheck_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comCheck.Click
        Dim nullFlg As Boolean
        Dim Cmd As Recordset
        Dim Sql As System.Text.StringBuilder

        ' The report list is built with True before the existence check, so it runs even when no
        ' voucher qualifies.
        RptListCreate(True)


        Sql = New System.Text.StringBuilder
        Sql.AppendLine("SELECT")
        Sql.AppendLine("  M_仕訳伝票.決裁日付,")
        Sql.AppendLine("  M_仕訳伝票.本登録")
        Sql.AppendLine("FROM")
        Sql.AppendLine("  M_仕訳伝票")
        Sql.AppendLine("  INNER JOIN M_仕訳伝票Sub ON (M_仕訳伝票.事業区分 = M_仕訳伝票Sub.事業区分) AND (M_仕訳伝票.詳細コード = M_仕訳伝票Sub.伝票No)")
        Sql.AppendLine("WHERE")
        Sql.AppendLine("  M_仕訳伝票.決裁日付 IS NOT NULL")
        Sql.AppendLine("  AND M_仕訳伝票.本登録 = False")
        Sql.AppendLine("  AND M_仕訳伝票.事業区分 = " & BusinessType.ToString)

        Cmd = New Recordset
        ' A forward-only, read-only cursor is enough because only EOF is read to decide whether
        ' any voucher qualifies.
        Cmd.Open(Sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Try
            nullFlg = Cmd.EOF
        Finally
            Cmd.Close()
        End Try

        If Not nullFlg Then
            ' MotocyouStop is reset before the check dialog, and the list is reloaded after the
            ' dialog closes.
            MotocyouStop = False
            frmIpt_Check.ShowDialog(Me)
            DispListView()
        Else
            MessageBox.Show(Me, "該当する伝票はありませんでした。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    Private Sub comDiaryPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comDiaryPrint.Click
        Dim Cmd As Recordset
        Dim Sql As System.Text.StringBuilder
        Dim nullFlg As Boolean

        ' If neither date option is checked, status stays 0; the mode is saved to settings and to
        ' Date_Mode before the existence check.
        Dim status As Short
        '状態チェック
        If _optDay_0.Checked Then
            status = 0
        ElseIf _optDay_1.Checked Then  
            status = 1
        End If
        SaveSetting(ExeName, "SYSTEM", "DATE_MODE", CStr(status))
        Date_Mode = status
        BusinessName = cmbKeiriType.Text

        Sql = New System.Text.StringBuilder
        Sql.AppendLine("SELECT")
        Sql.AppendLine("  M_仕訳伝票.*,")
        Sql.AppendLine("  M_仕訳伝票Sub.*")
        Sql.AppendLine("FROM")
        Sql.AppendLine("  M_仕訳伝票")
        Sql.AppendLine("  INNER JOIN M_仕訳伝票Sub ON (M_仕訳伝票.事業区分 = M_仕訳伝票Sub.事業区分) AND (M_仕訳伝票.詳細コード = M_仕訳伝票Sub.伝票No)")
        Sql.AppendLine("WHERE")
        Sql.AppendLine("  M_仕訳伝票.決裁日付 IS NOT NULL")
        Sql.AppendLine("  AND M_仕訳伝票.事業区分 = " & BusinessType.ToString)
        ' The filter matches comCheck_Click, but all columns are selected; only EOF is used.
        Sql.AppendLine("  AND M_仕訳伝票.本登録 = False")

        Cmd = New Recordset
        Cmd.Open(Sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Try
            nullFlg = Cmd.EOF
        Finally
            Cmd.Close()
        End Try

        If Not nullFlg Then
            frmIpt_Diary.ShowDialog(Me)
            ' JudgPrintOver is set whenever the diary dialog has been shown, whatever the user did
            ' in it.
            JudgPrintOver = True
        Else
            MsgBox("該当する伝票はありませんでした。", MsgBoxStyle.Exclamation)
        End If
    End Sub

    ''' <summary>
    ''' Approves every selected row in turn by reusing comAddNew_Click with the approval option
    ''' forced on.
    ''' </summary>
    Private Sub comSelectJudg_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comSelectJudg.Click
        Dim i As Integer
        ListView1.BeginUpdate()
        Try
            NowMultiJudg = True
            For i = 0 To ListView1.Items.Count - 1
                If ListView1.Items(i).Selected = True Then
                    ' The voucher number is the item name from its sixth character on, e.g. a name
                    ' "ABCDE123" gives "123".
                    lblDnNumber1.Text = VB.Mid(ListView1.Items(i).Name, 6)
                    ND_Index = ListView1.Items(i).Index
                    _optStatus_0.Checked = True
                    comAddNew_Click(comAddNew, New System.EventArgs())
                End If
            Next
            ClearDenpyou()
            ClearStrData()
            EditLook(True)
        Finally
            ' Reset in Finally so a failure during the loop does not leave later single approvals
            ' skipping their form clearing.
            NowMultiJudg = False
            ListView1.EndUpdate()
        End Try
    End Sub

    ''' <summary>
    ''' Same loop as comSelectJudg_Click, but forces the draft option, returning selected vouchers
    ''' to unapproved.
    ''' </summary>
    Private Sub comSelectOut_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comSelectOut.Click
        Dim i As Integer
        ListView1.BeginUpdate()
        Try
            NowMultiJudg = True
            For i = 0 To ListView1.Items.Count - 1
                If ListView1.Items(i).Selected = True Then
                    lblDnNumber1.Text = VB.Mid(ListView1.Items(i).Name, 6)
                    ND_Index = ListView1.Items(i).Index
                    _optStatus_1.Checked = True
                    comAddNew_Click(comAddNew, New System.EventArgs())
                End If
            Next i
            ClearDenpyou()
            ClearStrData()
            EditLook(True)
        Finally
            NowMultiJudg = False
            ListView1.EndUpdate()
        End Try
    End Sub

    Private Sub comToroku_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comToroku.Click
        Dim Sql As System.Text.StringBuilder
        Dim Cmd As Recordset
        Dim nullFlg As Boolean
        Dim ans As System.Windows.Forms.DialogResult        

        ' Builds the report list with False, before the same qualifying-voucher check used by
        ' comCheck_Click.
        RptListCreate(False)

        Sql = New System.Text.StringBuilder
        Sql.AppendLine("SELECT")
        Sql.AppendLine("  M_仕訳伝票.決裁日付,")
        Sql.AppendLine("  M_仕訳伝票.本登録")
        Sql.AppendLine("FROM")
        Sql.AppendLine("  M_仕訳伝票")
        Sql.AppendLine("  INNER JOIN M_仕訳伝票Sub ON (M_仕訳伝票.事業区分 = M_仕訳伝票Sub.事業区分) AND (M_仕訳伝票.詳細コード = M_仕訳伝票Sub.伝票No)")
        Sql.AppendLine("WHERE")
        Sql.AppendLine("  M_仕訳伝票.決裁日付 IS NOT NULL")
        Sql.AppendLine("  AND M_仕訳伝票.本登録 = False")
        Sql.AppendLine("  AND M_仕訳伝票.事業区分 = " & BusinessType.ToString)

        Cmd = New Recordset
        Cmd.Open(Sql.ToString, DB, CursorTypeEnum.adOpenForwardOnly, LockTypeEnum.adLockReadOnly)
        Try
            nullFlg = Cmd.EOF
        Finally
            Cmd.Close()
        End Try

        If Not nullFlg Then
            ' The user is warned that posting to the ledger disables journal diary printing;
            ' answering No leaves everything unchanged.
            ans = MessageBox.Show(Me, "元帳転記を実行すると、仕訳日記帳印刷ができなくなります。" & vbCr & "元帳転記を実行しますか？", "元帳転記", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
            If ans = DialogResult.No Then Exit Sub
            MotocyouStop = False
            frmIpt_DenpyouTotal.ShowDialog(Me)
            ' The totals dialog is disposed after it closes; the voucher input is then cleared and
            ' the list reloaded.
            frmIpt_DenpyouTotal.Dispose()
            ClearDenpyou()
            DispListView()
        Else
            MessageBox.Show(Me, "該当する伝票はありませんでした。", "元帳転記", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Closes the form; no voucher state is saved here.
    ''' </summary>
    Private Sub comClose_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comClose.Click
        Me.Close()
    End Sub

End Class
