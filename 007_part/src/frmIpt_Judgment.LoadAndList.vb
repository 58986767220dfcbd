' Lists unregistered journal vouchers (M_仕訳伝票) for the current business type in ListView1,
' filtered by an optional date range and a status option, and manages the scrollbars of a preview
' panel. Load sets the form state, columns and date pickers, then calls ClearDenpyou, EditLook and
' DispListView. NowFormLoad is True only during Load so the date checkbox handler does not rebuild
' the list early. DispListView gets its query from BildSQLGrid and keys each row so
' ListView1_ItemClick can recover the voucher number for DispDenpyou. Closing the form sets
' RecordLock on every approved, unlocked voucher.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Partial Friend Class frmIpt_Judgment
    Inherits System.Windows.Forms.Form
	
	
    Private Sub frmIpt_Judgment_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Kept True until the end of Load; setting chkDateSet below can raise CheckStateChanged,
        ' which returns at once while this is True.
        NowFormLoad = True
        Text = Text + " - " + GetKeiriName()
        '--- フォーム変数をセット
        FormJudgment = Me
        JudgPrintOver = False
        ' 決裁
        JudgManage = False
        ' 決裁
        _optDisp_0.Checked = True
        chkDateSet.CheckState = System.Windows.Forms.CheckState.Unchecked '日付指定
        DTPicker1.Enabled = False '日付
        DTPicker2.Enabled = False '日付

        lblTitle.Text = " ｻｰﾋﾞｽ区分：【 " & GetKeiriName() & " 】"
        '--- 各欄に本日の日付を表示
        txtYear.Text = DateTime.Today.Year.ToString()
        txtMonth.Text = DateTime.Today.Month.ToString()
        txtDay.Text = DateTime.Today.Day.ToString()
        'レジストリに日付入力方式が登録されていればその方式にする
        Dim jj As Integer
        ' The stored setting defaults to "0" and is converted to Integer implicitly; any number
        ' other than 0 or 1 leaves both date-mode options as they are.
        jj = GetSetting(ExeName, "SYSTEM", "DATE_MODE", CStr(0))
        Select Case jj
            Case 0
                _optDay_0.Checked = True
            Case 1
                _optDay_1.Checked = True
        End Select

        '--- 「選択」列  
        LV_0 = ListView1.Columns.Add("", "", CInt(VB6.TwipsToPixelsX(300)))
        LV_1 = ListView1.Columns.Add("伝票番号", CInt(VB6.TwipsToPixelsX(1000)), System.Windows.Forms.HorizontalAlignment.Right)
        LV_2 = ListView1.Columns.Add("", "伝票日付", CInt(VB6.TwipsToPixelsX(1300)))
        LV_3 = ListView1.Columns.Add("状態", CInt(VB6.TwipsToPixelsX(1000)), System.Windows.Forms.HorizontalAlignment.Center)

        ListView1.View = System.Windows.Forms.View.Details
        ListView1.LabelEdit = False

        '--- 日付指定ピッカーを設定
        Dim yy As Object = Year(Today)
        Dim mm As Object = Month(Today)
        DTPicker1.Value = yy & "/" & mm & "/" & "1"
        DTPicker2.Value = yy & "/" & mm & "/" & EndMonthDay(yy.ToString & "/" & mm.ToString).Day

        ClearDenpyou()
        EditLook(True)
        '--- 伝票リストの前、後、仮、済のコントロールを設定
        DispListView()
        TargetForm = Me
        TargetForm = Nothing
        NowFormLoad = False
    End Sub


    ''' <summary>
    ''' Cancel is read and written back unchanged, so this handler never stops the close.
    ''' </summary>
    Private Sub frmIpt_Judgment_FormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
        Dim cntlock As Integer
        Dim Rs As ADODB.Recordset
        Dim strSQL As New System.Text.StringBuilder
        strSQL.AppendLine("SELECT")
        strSQL.AppendLine("  *")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine("  M_仕訳伝票")
        strSQL.AppendLine("WHERE")
        strSQL.AppendLine("  決裁日付 IS NOT NULL")
        strSQL.AppendLine("  AND RecordLock = False")

        Rs = New ADODB.Recordset
        ' The query has no 事業区分 filter, so approved rows of every business type are locked. An
        ' optimistic lock lets each row be updated in place as the forward-only cursor moves.
        Rs.Open(strSQL.ToString(), DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockOptimistic)
        Try
            If Rs.EOF = False Then
                Do Until Rs.EOF = True
                    Rs.Fields("RecordLock").Value = True
                    Rs.Update()
                    Rs.MoveNext()
                    cntlock += 1
                Loop
            End If
        Finally
            ' The recordset is closed even when an update throws; the exception still leaves the
            ' handler.
            Rs.Close()
        End Try
        eventArgs.Cancel = Cancel
    End Sub
	
    Private Sub frmIpt_Judgment_Resize(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Resize
        ' Any error jumps to the end label, and the layout is left as far as it got.
        On Error GoTo Error_unknown_Renamed
        frmSpacer.Visible = False
        Dim SC_Max As Short
        With VScroll1
            ' Sizes are compared in twips. The vertical bar appears only when PanelSheet is taller
            ' than the client area of picPreview.
            If VB6.PixelsToTwipsY(PanelSheet.Height) > VB6.PixelsToTwipsY(picPreview.ClientRectangle.Height) Then
                .Visible = True
                .Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(picPreview.ClientRectangle.Width) - VB6.PixelsToTwipsX(.Width))
                .Height = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(picPreview.ClientRectangle.Height) - 250)
                SC_Max = VB6.PixelsToTwipsY(picPreview.ClientRectangle.Height)
                ' Maximum grows by the new page size minus the old LargeChange before LargeChange
                ' is replaced. With a client height of 3000, an old LargeChange of 1000 and a
                ' Maximum of 500, the result is 2500 with LargeChange 3000. VScroll1_Change then
                ' recomputes Maximum.
                .Maximum = .Maximum + SC_Max - .LargeChange
                .LargeChange = SC_Max
                frmSpacer.Visible = True
                ' Passing 0 recomputes the range and moves PanelSheet.Top to pixel 0.
                VScroll1_Change(0)
            Else
                .Visible = False
                ' Without a bar the panel is pinned 135 twips from the top.
                PanelSheet.Top = VB6.TwipsToPixelsY(135)
            End If
        End With
        With HScroll1
            If VB6.PixelsToTwipsX(PanelSheet.Width) > VB6.PixelsToTwipsX(picPreview.ClientRectangle.Width) Then
                .Visible = True
                .Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(picPreview.ClientRectangle.Height) - VB6.PixelsToTwipsY(.Height))
                .Width = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(picPreview.ClientRectangle.Width) - 250)
                SC_Max = VB6.PixelsToTwipsX(picPreview.ClientRectangle.Width)
                .Maximum = .Maximum + SC_Max - .LargeChange
                .LargeChange = SC_Max
                frmSpacer.Visible = True
                HScroll1_Change(0)
            Else
                .Visible = False
                PanelSheet.Left = VB6.TwipsToPixelsX(135)
            End If
        End With
        ' The spacer fills the bottom-right corner, 250 twips in from each edge, which matches the
        ' 250 twips trimmed from each bar's length.
        If frmSpacer.Visible = True Then
            With frmSpacer
                .Top = VB6.TwipsToPixelsY(VB6.PixelsToTwipsY(picPreview.ClientRectangle.Height) - 250)
                .Left = VB6.TwipsToPixelsX(VB6.PixelsToTwipsX(picPreview.ClientRectangle.Width) - 250)
            End With
        End If
        Exit Sub
Error_unknown_Renamed:
	End Sub
	
	Private Sub HScroll1_Change(ByVal newScrollValue As Integer)
		HScroll1.Minimum = 135
		' The value is in twips. Maximum is the client width minus the panel width plus
		' LargeChange minus 1, and the chosen value is converted to pixels for PanelSheet.Left.
		HScroll1.Maximum = VB6.PixelsToTwipsX(picPreview.ClientRectangle.Width) - VB6.PixelsToTwipsX(PanelSheet.Width) + HScroll1.LargeChange - 1
		PanelSheet.Left = VB6.TwipsToPixelsX(newScrollValue)
	End Sub
	
    Private Sub JudgOverPrint_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles JudgOverPrint.Click
        ' 決裁済み印刷リストフラグをON
        JudgPrintOver = True
    End Sub
	
	Private Sub ListView1_ItemClick(ByVal Item As System.Windows.Forms.ListViewItem)
		Dim Cnt As String
		
		' Item names are "KEYS_" plus the voucher number (see DispListView). Mid from position 6
		' strips the five-character prefix, so "KEYS_123" gives "123".
		Cnt = VB.Mid(Item.Name, 6)
		ND_Index = Item.Index
		' A null voucher number leaves only "KEYS_", so nothing is displayed, although ND_Index is
		' still updated.
		If IsNumeric(Cnt) Then
			DispDenpyou(Cnt)
		End If
		
	End Sub
	
	Private Sub VScroll1_Change(ByVal newScrollValue As Integer)
		VScroll1.Minimum = 135
		VScroll1.Maximum = VB6.PixelsToTwipsY(picPreview.ClientRectangle.Height) - VB6.PixelsToTwipsY(PanelSheet.Height) + VScroll1.LargeChange - 1
		PanelSheet.Top = VB6.TwipsToPixelsY(newScrollValue)
	End Sub
	
    Private Sub chkDateSet_CheckStateChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles chkDateSet.CheckStateChanged
        If NowFormLoad = True Then Exit Sub
        If chkDateSet.CheckState = System.Windows.Forms.CheckState.Unchecked Then
            DTPicker1.Enabled = False
            DTPicker2.Enabled = False
        Else
            DTPicker1.Enabled = True
            DTPicker2.Enabled = True
        End If
        ' BildSQLGrid reads the checkbox, so each toggle requeries.
        DispListView()
    End Sub

    ''' <summary>
    ''' The query selects vouchers with 本登録 False for BusinessType, ordered by date and then number.
    ''' The values are concatenated into the SQL, with the dates wrapped in # delimiters.
    ''' </summary>
    Private Sub BildSQLGrid(ByRef strSQL As System.Text.StringBuilder)
        strSQL.AppendLine("SELECT")
        strSQL.AppendLine("  *")
        strSQL.AppendLine("FROM")
        strSQL.AppendLine("  M_仕訳伝票")
        strSQL.AppendLine("WHERE")
        strSQL.AppendLine("  (本登録 = False)")
        strSQL.AppendLine("  AND (事業区分 = " & BusinessType & ")")
        If chkDateSet.CheckState = System.Windows.Forms.CheckState.Checked Then
            strSQL.AppendLine("  AND (伝票日付 BETWEEN #" & DTPicker1.Value & "# And #" & DTPicker2.Value & "#)")
        End If

        ' Option 1 means no approval date and not on hold. Option 2 means on hold, whatever the
        ' approval date. If no option is checked, no status filter is added.
        If _optDisp_0.Checked = True Then
            '全て
        ElseIf _optDisp_1.Checked = True Then
            '未決裁
            strSQL.AppendLine("  AND (決裁日付 IS NULL)")
            strSQL.AppendLine("  AND (保留伝票 = False)")
        ElseIf _optDisp_2.Checked = True Then
            '保留

            strSQL.AppendLine("  AND (保留伝票 = True)")
        End If
        strSQL.AppendLine("ORDER BY")
        strSQL.AppendLine("  伝票日付,")
        strSQL.AppendLine("  伝票No")
    End Sub

	Private Sub DispListView()
		Dim i As Integer
		Dim Rs As ADODB.Recordset
		Dim def_str As String
        Dim sts As Integer
        Dim strSQL As New System.Text.StringBuilder
        BildSQLGrid(strSQL)

        ' BeginUpdate and EndUpdate sit in the outer Try, so repainting resumes even if the query
        ' fails.
        ListView1.BeginUpdate()
        Try
            '---
            'ィストビューの内容を削除
            '---
            ListView1.Items.Clear()
            i = 1
            Rs = New ADODB.Recordset
            Rs.Open(strSQL.ToString(), DB, ADODB.CursorTypeEnum.adOpenForwardOnly, ADODB.LockTypeEnum.adLockReadOnly)
            Try
                If Rs.EOF = False Then
                    '----
                    ' 表の作成
                    '----
                    Do Until Rs.EOF = True
                        ' An approval date takes precedence over the hold flag. A held voucher
                        ' that is approved therefore shows 決裁済 with image index 2.
                        If IsDBNull(Rs.Fields("決裁日付").Value) = False Then '決裁済?
                            sts = 2
                            def_str = "決裁済"
                        ElseIf Rs.Fields("保留伝票").Value = True Then   '保留?
                            sts = 1
                            def_str = "保留"
                        Else
                            sts = 0
                            def_str = "未決裁"
                        End If

                        ' Items.Add(key, text, imageIndex): the key is what ListView1_ItemClick
                        ' parses, and sts selects the status icon.
                        LI = ListView1.Items.Add("KEYS_" & Rs.Fields("伝票No").Value, "", sts)
                        '---
                        '選択項目、伝票項目を埋める
                        '---
                        If LI.SubItems.Count > 1 Then
                            LI.SubItems(1).Text = IIf(IsDBNull(Rs.Fields("伝票No").Value) = True, " ", Rs.Fields("伝票No").Value)
                        Else
                            LI.SubItems.Insert(1, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, IIf(IsDBNull(Rs.Fields("伝票No").Value) = True, " ", Rs.Fields("伝票No").Value)))
                        End If
                        If LI.SubItems.Count > 2 Then
                            LI.SubItems(2).Text = IIf(IsDBNull(Rs.Fields("伝票日付").Value) = True, " ", Rs.Fields("伝票日付").Value)
                        Else
                            LI.SubItems.Insert(2, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, IIf(IsDBNull(Rs.Fields("伝票日付").Value) = True, " ", Rs.Fields("伝票日付").Value)))
                        End If
                        If LI.SubItems.Count > 3 Then
                            LI.SubItems(3).Text = def_str
                        Else
                            LI.SubItems.Insert(3, New System.Windows.Forms.ListViewItem.ListViewSubItem(Nothing, def_str))
                        End If
                        Rs.MoveNext()
                        i += 1
                    Loop
                End If
            Finally
                Rs.Close()
            End Try
        Finally
            ListView1.EndUpdate()
        End Try
    End Sub
End Class
