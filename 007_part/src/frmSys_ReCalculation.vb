' Recalculates ledger data for the current accounting category or for every category, and can then
' refresh next year's opening balances. The execute handler builds a list of category codes. It
' then sets the shared BusinessType to each code in turn and calls ReCalculation and MibaraiHandle
' with the progress bar and month label. Those calls rely on the shared BusinessType and DB
' connection, so the handler restores BusinessType at the end and points DB back at the main file
' after any pass on the temporary one. The load handler picks the on-screen text and controls from
' MotocyouHandl.
Imports ADODB
Friend Class frmSys_ReCalculation
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Holds one element when only the current category is processed, or one per master-table row
	''' when chkAllKeiri is checked.
	''' </summary>
	Private ReCalcBusinessType() As Integer

	Private Sub comCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
    End Sub

    Private Sub comExecute_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comExecute.Click
		Dim SaveBusinessType, i As Integer
		Dim MSG_BOX As MsgBoxResult
		Dim rs As Recordset
		Dim WSQL As System.Text.StringBuilder
		
		' The loop overwrites the shared BusinessType, so the caller's value is kept here and put
		' back when the loop is done.
		SaveBusinessType = BusinessType
		
		'経理区分指定の確認
		If chkAllKeiri.CheckState = System.Windows.Forms.CheckState.Unchecked Then
			ReDim ReCalcBusinessType(0)
			ReCalcBusinessType(0) = BusinessType
			
		Else
			'経理区分の取得
            WSQL = New System.Text.StringBuilder
            WSQL.AppendLine("SELECT")
            WSQL.AppendLine("  Code,")
            WSQL.AppendLine("  区分名")
            WSQL.AppendLine("FROM")
            WSQL.AppendLine("  M_施設経理区分")
            WSQL.AppendLine("ORDER BY")
            WSQL.AppendLine("  Code")

            rs = New Recordset
            ' A keyset cursor reports a real RecordCount, which sizes the array before any row is
            ' read; read-only is enough because only codes are copied.
            rs.Open(WSQL.ToString(), DB, CursorTypeEnum.adOpenKeyset, LockTypeEnum.adLockReadOnly)
			Try
				If Not (rs.EOF) Then
					ReDim ReCalcBusinessType(rs.RecordCount - 1)
					i = 0
                    Do Until rs.EOF
                        ' A Null code is stored as 0, so rows with codes 1, 2 and Null give the
                        ' array {1, 2, 0}.
                        ReCalcBusinessType(i) = IIf(IsDBNull(rs.Fields("Code").Value) = True, 0, rs.Fields("Code").Value)

                        rs.MoveNext()
                        i = i + 1
                    Loop
				End If
			Finally
				' Finally closes the recordset even when a field read throws.
				rs.Close()
			End Try
		End If
		
		' Controls are disabled for the whole run to stop a second start; afterwards only
		' comCancel is turned back on, and setting DialogResult closes the dialog.
		comExecute.Enabled = False
		comCancel.Enabled = False
		Frame1.Enabled = False
        Cursor.Current = MousePoint_1
        ProgressBar1.Visible = True
		lblMonth.Enabled = True

        ' Each pass switches the shared BusinessType, so the label and both processing calls work
        ' on that category.
        For i = 0 To UBound(ReCalcBusinessType)
            BusinessType = ReCalcBusinessType(i)
            lblKeiriName.Text = " ｻｰﾋﾞｽ区分：【 " & GetKeiriName() & " 】"

            '再計算処理
            Call ReCalculation(ProgressBar1, lblMonth)

            ' 未払金・未収金処理
            Call MibaraiHandle(ProgressBar1, lblMonth)

            '月次データ処理
            '次年度会計用dbに切り替える場合
            If DBSelectStatus <> enumDBSelect.NextDB Then
                ' The prompt appears only outside next-year mode, when KessanFlag is set and the
                ' open connection string does not contain the temporary file name.
                If KessanFlag And (DB.ConnectionString.IndexOf(TempMdbName) = -1) Then
                    MSG_BOX = MsgBox("次年度期首残高が変化しました。次年度期首残高を更新しますか？" & vbCr & "必要なければここでする必要はありません。", MsgBoxStyle.Question + MsgBoxStyle.YesNo)
                    ' DoEvents lets the form repaint once the message box closes, before the long
                    ' update starts.
                    System.Windows.Forms.Application.DoEvents()

                    If MSG_BOX = MsgBoxResult.Yes Then
                        '次年度の'期首残高を更新処理
                        Renewal(ProgressBar1, BusinessType, mdbName, TempMdbName, lblMonth)
                        MotocyouHandl = True

                        ' After Renewal, recalculation runs a second time against the temporary
                        ' file, and then DB is reopened on mdbName. Without that reopen, later
                        ' passes and the caller would keep working on the temporary file.
                        DB.Close()
                        DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & TempMdbName)
                        Call ReCalculation(ProgressBar1, lblMonth)
                        DB.Close()
                        DBOpen(DB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdbName)
                    End If
                End If
            End If
        Next i
		
		lblMonth.Enabled = False
		ProgressBar1.Visible = False
		
		comCancel.Enabled = True
		Me.Enabled = True
        Cursor.Current = MousePoint_0
        Me.DialogResult = Windows.Forms.DialogResult.OK

        BusinessType = SaveBusinessType
	End Sub
	
	''' <summary>
	''' Closes the connection first if it is open, then reopens it on the temporary file when
	''' IsNextDB is true, or on the main file otherwise.
	''' </summary>
	Private Sub IniDBIsNext(ByVal chgDB As ADODB.Connection, ByVal mdbNm As String, ByVal tmpMdbNm As String)
		If chgDB.State = ADODB.ObjectStateEnum.adStateOpen Then
			chgDB.Close()
		End If

        If IsNextDB = True Then
            DBOpen(chgDB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & tmpMdbNm)
        Else
            DBOpen(chgDB, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mdbNm)
        End If
	End Sub
	
	''' <summary>
	''' The title and label show the current category name, and MotocyouHandl decides whether Frame1
	''' is shown with its year/month spinners set from OperateYear and OperateMonth.
	''' </summary>
	Private Sub frmSys_ReCalculation_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Me.Text = Me.Text & " - " & GetKeiriName()
        lblKeiriName.Text = "区分：【 " & GetKeiriName() & " 】"
		lblMonth.Text = ""
		
		'E3の場合
		'施設会計以外は、再計算が期首からのみ
		'施設会計の場合、月指定も可能
		If MotocyouHandl = True Then
			Label1.Text = "期首から再計算します。"
			Label2.Text = "伝票に修正を加えた場合は再計算が必要です。"
			Label3.Text = "再計算はあとからでも行えます。"
			
			Frame1.Visible = True
			Frame2.BorderStyle = System.Windows.Forms.BorderStyle.None
			UpDownYear.Text = CStr(OperateYear)
			UpDownMonth.Text = CStr(OperateMonth)
		Else
			Label1.Text = "期首から再計算します。"
			Label2.Text = "期首残高に変更があった場合は再計算が必要です。"
			Label3.Text = "再計算はあとからでも行えます。"
			Frame1.Visible = False
		End If
		
		ProgressBar1.Visible = False

        TargetForm = Me
        TargetForm = Nothing
		
		comExecute.Enabled = True
    End Sub
	
	''' <summary>
	''' Lets through only digits (48–57), Backspace (8) and '.' (46); Enter (13) moves focus with a
	''' Tab and is swallowed. Typing 'a' (97) becomes 0, so Handled is set and nothing is inserted.
	''' </summary>
	Private Sub txtMonth_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		If KeyAscii = 13 Then
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		End If
		If (48 <= KeyAscii And KeyAscii <= 57) Or KeyAscii = 8 Or KeyAscii = 46 Then
		Else
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
	''' <summary>
	''' Same key filtering as txtMonth_KeyPress.
	''' </summary>
	Private Sub txtYear_KeyPress(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyPressEventArgs)
		Dim KeyAscii As Integer = Asc(eventArgs.KeyChar)
		If KeyAscii = 13 Then
			System.Windows.Forms.SendKeys.Send("{Tab}")
			KeyAscii = 0
		End If
		If (48 <= KeyAscii And KeyAscii <= 57) Or KeyAscii = 8 Or KeyAscii = 46 Then
		Else
			KeyAscii = 0
		End If
		eventArgs.KeyChar = Chr(KeyAscii)
		If KeyAscii = 0 Then
			eventArgs.Handled = True
		End If
	End Sub
	
    ''' <summary>
    ''' Disables the year/month spinners and their unit labels and swaps the spinners' back colour;
    ''' chkAllKeiri_CheckedChanged reverses this.
    ''' </summary>
    Private Sub _optCulcMode_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UpDownYear.Enabled = False
        UpDownYear.BackColor = System.Drawing.ColorTranslator.FromOle(-2147483633)
        UpDownMonth.Enabled = False
        UpDownMonth.BackColor = System.Drawing.ColorTranslator.FromOle(-2147483633)
        _lblMonthUnit_0.Enabled = False
        _lblMonthUnit_1.Enabled = False
    End Sub
	
    Private Sub chkAllKeiri_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        UpDownYear.Enabled = True
        UpDownYear.BackColor = System.Drawing.ColorTranslator.FromOle(-2147483643)
        UpDownMonth.Enabled = True
        UpDownMonth.BackColor = System.Drawing.ColorTranslator.FromOle(-2147483643)
        _lblMonthUnit_0.Enabled = True
        _lblMonthUnit_1.Enabled = True
    End Sub
	
    ''' <summary>
    ''' When the owner is the voucher entry form, its frame is refreshed on each move so the area
    ''' the dialog uncovers is redrawn.
    ''' </summary>
    Private Sub frmSys_ReCalculation_Move(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Move
        If Me.Owner Is Nothing = False Then
            If Me.Owner.Name = "frmIpt_Denpyo" Then
                CType(Me.Owner, frmIpt_Denpyo).framDenpyou.Refresh()
            End If
        End If
    End Sub
End Class
